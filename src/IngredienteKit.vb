' Defines a control that edits one ingredient line of a kit: the ingredient, its format, a
' quantity, a Base or Opcional type and an extra cost. The nested types TipoIngrediente and
' TipoFormato hold one row each of the ingredient and unit tables, and they are placed in the
' combo boxes as items. The constructor fills the ingredient combo and preselects an item.
' Selecting an ingredient rebuilds the format list from the units table kept in _unidades, then
' reselects the format id held in _formato. The public getters read the current selections for the
' container, which handles the Guardar and Borrar events and receives this control as sender.
Imports Bolitas

Public Class IngredienteKit

#Region "Clases públicas"

    ''' <summary>
    ''' Holds one row of the units table as a combo item. ToString returns the name, so the combo
    ''' shows it, while Kilos and Litros stay available to the getters.
    ''' </summary>
    Public Class TipoFormato

        Private _id As Integer = 0
        Public ReadOnly Property ID() As Integer
            Get
                Return _id
            End Get
        End Property

        Private _nombre As String = String.Empty
        Public ReadOnly Property Nombre() As String
            Get
                Return _nombre
            End Get
        End Property

        Private _kilos As Decimal = 0
        Public ReadOnly Property Kilos() As Decimal
            Get
                Return _kilos
            End Get
        End Property

        Private _litros As Decimal = 0
        Public ReadOnly Property Litros() As Decimal
            Get
                Return _litros
            End Get
        End Property

        Public Sub New(ByVal id As Integer, ByVal nombre As String, ByVal kilos As Decimal, ByVal litros As Decimal)
            _id = id
            _nombre = nombre
            _kilos = kilos
            _litros = litros
        End Sub

        Public Overrides Function ToString() As String
            Return _nombre
        End Function

    End Class

    ''' <summary>
    ''' Holds one row of the ingredients table. The format handler compares FormatoCompra with
    ''' TipoUnidadesKB members and compares Tipo with the strings "Peso" and "Volumen".
    ''' </summary>
    Public Class TipoIngrediente

        Private _id As Integer = 0
        Public ReadOnly Property ID() As Integer
            Get
                Return _id
            End Get
        End Property

        Private _formatoCompra As Integer = 0
        Public ReadOnly Property FormatoCompra() As Integer
            Get
                Return _formatoCompra
            End Get
        End Property

        Private _idFormatoVenta As Integer = 0
        Public ReadOnly Property ID_FormatoVenta() As Integer
            Get
                Return _idFormatoVenta
            End Get
        End Property

        Private _nombre As String = String.Empty
        Public ReadOnly Property Nombre() As String
            Get
                Return _nombre
            End Get
        End Property

        Private _tipo As String = String.Empty
        Public ReadOnly Property Tipo() As String
            Get
                Return _tipo
            End Get
        End Property

        Private _precio_unidad As Decimal = 0
        Public ReadOnly Property Precio_Unidad() As Decimal
            Get
                Return _precio_unidad
            End Get
        End Property

        Private _precio_litro As Decimal = 0
        Public ReadOnly Property Precio_Litro() As Decimal
            Get
                Return _precio_litro
            End Get
        End Property

        Private _precio_kilo As Decimal = 0
        Public ReadOnly Property Precio_Kilo() As Decimal
            Get
                Return _precio_kilo
            End Get
        End Property

        Public Sub New(ByVal id As Integer, ByVal idFormatoVenta As Integer, ByVal nombre As String, ByVal tipo As String, ByVal precio_unidad As Decimal, ByVal precio_litro As Decimal, ByVal precio_kilo As Decimal, ByVal FormatoCompra As Integer)
            _id = id
            _idFormatoVenta = idFormatoVenta
            _nombre = nombre
            _tipo = tipo
            _precio_unidad = precio_unidad
            _precio_litro = precio_litro
            _precio_kilo = precio_kilo
            _formatoCompra = FormatoCompra
        End Sub

        Public Overrides Function ToString() As String
            Return _nombre
        End Function

    End Class

#End Region

#Region "Variables privadas"

    ''' <summary>
    ''' Only the parameterized constructor assigns this. cboIngredientes_SelectedIndexChanged reads
    ''' it on every ingredient change.
    ''' </summary>
    Private _unidades As DataTable

    ''' <summary>
    ''' Gives the row's position in the parent, which ParentChanged turns into a vertical offset.
    ''' </summary>
    Private _index As Integer = 0
    Private _id As Integer = 0
    Private _idIngredienteFormato As Integer = 0
    ''' <summary>
    ''' Holds the format id to reselect after the format list is rebuilt. Only the constructor
    ''' assigns it, so a format the user picks later is not stored here.
    ''' </summary>
    Private _formato As Integer = -1

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Guardar is raised only after btSave_Click passes its checks. Borrar is raised directly by
    ''' the delete button.
    ''' </summary>
    Public Event Guardar(ByVal sender As Object)
    Public Event Borrar(ByVal sender As Object)

#End Region

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The order matters here. _unidades and _formato are set before cboIngredientes.SelectedIndex,
    ''' because setting that index fires the format handler, which reads both fields.
    ''' </summary>
    Public Sub New(ByVal index As Integer, ByVal Ingredientes As DataTable, ByVal Unidades As DataTable,
                   Optional ByVal id As Integer = 0,
                   Optional ByVal Ingrediente As Integer = 0,
                   Optional ByVal IngredienteFormato As Integer = 0,
                   Optional ByVal Cantidad As String = "",
                   Optional ByVal Formato As Integer = -1,
                   Optional ByVal Tipo As Integer = 0,
                   Optional ByVal CosteAdicional As Decimal = 0.0)

        InitializeComponent()

        _unidades = Unidades
        _index = index
        _id = id
        _formato = Formato

        txtUnidades.Text = Cantidad
        ' txtImporteAdicional is filled before cboTipo gets its index. When Tipo is 1, index 0
        ' fires cboTipo_SelectedIndexChanged, which replaces this cost with 0.
        txtImporteAdicional.Text = CosteAdicional

        If Ingredientes IsNot Nothing Then

            Dim indiceFila As Integer = 0
            Dim indiceElegido As Integer = -1

            For Each row As DataRow In Ingredientes.Rows

                With row
                    Dim formatoCompra As Integer = 0

                    ' A null FormatoCompra becomes 0. The other columns are passed on without a
                    ' null check.
                    If Not IsDBNull(row("FormatoCompra")) Then
                        formatoCompra = row("FormatoCompra")
                    End If

                    cboIngredientes.Items.Add(New IngredienteKit.TipoIngrediente(.Item("id"),
                                                                          .Item("idIngredienteFormato"),
                                                                          .Item("Descripcion").ToString,
                                                                          .Item("Tipo").ToString,
                                                                          .Item("PrecioPorUnidad"),
                                                                          .Item("PrecioPorLitro"),
                                                                          .Item("PrecioPorKilo"),
                                                                          formatoCompra))

                    ' Each row is tested by ingredient id first and then by format id. The later
                    ' matching row wins: if row 2 matches by format and row 5 by id, row 5 is
                    ' selected.
                    If Ingrediente > 0 AndAlso CInt(.Item("id")) = Ingrediente Then
                        indiceElegido = indiceFila
                    ElseIf IngredienteFormato > 0 AndAlso CInt(.Item("idIngredienteFormato")) = IngredienteFormato Then
                        indiceElegido = indiceFila
                    End If

                End With

                ' Counts rows in the same order the items were added, so indiceFila equals the
                ' item's index in the combo.
                indiceFila += 1
            Next

            ' indiceElegido stays -1 when no row matched, and -1 clears the selection. The getters
            ' that cast SelectedItem without a check then throw until the user picks an ingredient.
            If indiceElegido < cboIngredientes.Items.Count Then
                cboIngredientes.SelectedIndex = indiceElegido
            End If

        End If

        cboTipo.Items.Add("Base")
        cboTipo.Items.Add("Opcional")
        ' Maps Tipo 1 to Base and 2 to Opcional. The default Tipo 0 gives index -1, which leaves
        ' no selection. A Tipo above 2 gives an index the ComboBox rejects with an exception.
        cboTipo.SelectedIndex = Tipo - 1

        ' Shows the delete button only for a line that already has a database id.
        If _id > 0 Then
            btDelete.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The setter shows the delete button whatever value it is given, so a container can assign the
    ''' new id after saving.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
            btDelete.Visible = True
        End Set
    End Property

    ''' <summary>
    ''' Returns the item's ID_FormatoVenta, which came from the idIngredienteFormato column, not
    ''' from the private field of the same name.
    ''' </summary>
    Public ReadOnly Property idIngredienteFormato() As Integer
        Get
            Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).ID_FormatoVenta
        End Get
    End Property

    Public ReadOnly Property idIngrediente() As Integer
        Get
            Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).ID
        End Get
    End Property

    Public ReadOnly Property NombreIngrediente() As String
        Get
            Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Nombre
        End Get
    End Property

    Public ReadOnly Property PrecioKilo() As Decimal
        Get
            Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Precio_Kilo
        End Get
    End Property

    Public ReadOnly Property PrecioLitro() As Decimal
        Get
            Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Precio_Litro
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other price getters, this one returns 0 when no ingredient is selected instead of
    ''' casting Nothing.
    ''' </summary>
    Public ReadOnly Property PrecioUnidad() As Decimal
        Get

            If Not cboIngredientes.SelectedItem Is Nothing Then
                Return DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Precio_Unidad
            End If

            Return 0.0

        End Get
    End Property

    ''' <summary>
    ''' IsNumeric accepts decimals, and the implicit Integer conversion rounds them to even: "2.5"
    ''' gives 2 and "3.5" gives 4. Empty or non-numeric text gives 0.
    ''' </summary>
    Public ReadOnly Property Cantidad() As Integer
        Get

            If IsNumeric(txtUnidades.Text) Then
                Return txtUnidades.Text
            End If

            Return 0

        End Get
    End Property

    ''' <summary>
    ''' Returns the units-table id of the chosen format. It casts without a check, so nothing must
    ''' be selected only when it is not called.
    ''' </summary>
    Public ReadOnly Property Formato() As Integer
        Get
            Return DirectCast(cboFormato.SelectedItem, IngredienteKit.TipoFormato).ID
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no format is selected. Litros below does the same.
    ''' </summary>
    Public ReadOnly Property Kilos() As Decimal
        Get

            If Not cboFormato.SelectedItem Is Nothing Then
                Return DirectCast(cboFormato.SelectedItem, IngredienteKit.TipoFormato).Kilos
            End If

            Return 0.0

        End Get
    End Property

    Public ReadOnly Property Litros() As Decimal
        Get

            If Not cboFormato.SelectedItem Is Nothing Then
                Return DirectCast(cboFormato.SelectedItem, IngredienteKit.TipoFormato).Litros
            End If

            Return 0.0

        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when cboTipo has no selection.
    ''' </summary>
    Public ReadOnly Property Tipo() As Integer
        Get
            Return cboTipo.SelectedIndex + 1 ' 1 Base, 2 Opcional
        End Get
    End Property

    ''' <summary>
    ''' Converts the text implicitly, so text that isn't a number fails the conversion. btSave_Click
    ''' checks IsValid before raising Guardar.
    ''' </summary>
    Public ReadOnly Property CosteAdicional() As Decimal
        Get
            Return txtImporteAdicional.Text
        End Get
    End Property

    Private Sub cboIngredientes_DropDown(sender As Object, e As EventArgs) Handles cboIngredientes.DropDown

        ' Widens the drop-down to the control's width so long ingredient names are not cut off.
        cboIngredientes.DropDownWidth = Me.Width

    End Sub

    Private Sub cboIngredientes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIngredientes.SelectedIndexChanged

        ' The list is cleared first, so formats from the previous ingredient do not pile up.
        cboFormato.Items.Clear()

        For Each row As DataRow In _unidades.Rows

            With row

                ' Fluidos is split again by Tipo, and a Tipo other than "Peso" or "Volumen" adds
                ' nothing. Fluidos with Peso and Granel1 admit the same ids (3, 6). Fluidos with
                ' Volumen and Granel2 admit 2, 5 and 7. Pieza admits only 1.
                Select Case DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).FormatoCompra

                    Case TipoUnidadesKB.Fluidos

                        If DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Tipo = "Peso" Then

                            If CInt(.Item("id")) = 3 Or CInt(.Item("id")) = 6 Then
                                cboFormato.Items.Add(New IngredienteKit.TipoFormato(.Item("id"), .Item("Formato").ToString, .Item("Kilos"), .Item("Litros")))
                            End If

                        ElseIf DirectCast(cboIngredientes.SelectedItem, IngredienteKit.TipoIngrediente).Tipo = "Volumen" Then

                            If CInt(.Item("id")) = 2 Or CInt(.Item("id")) = 5 Or CInt(.Item("id")) = 7 Then
                                cboFormato.Items.Add(New IngredienteKit.TipoFormato(.Item("id"), .Item("Formato").ToString, .Item("Kilos"), .Item("Litros")))
                            End If

                        End If

                    Case TipoUnidadesKB.Pieza

                        If CInt(.Item("id")) = 1 Then
                            cboFormato.Items.Add(New IngredienteKit.TipoFormato(.Item("id"), .Item("Formato").ToString, .Item("Kilos"), .Item("Litros")))
                        End If

                    Case TipoUnidadesKB.Granel1

                        If CInt(.Item("id")) = 3 Or CInt(.Item("id")) = 6 Then
                            cboFormato.Items.Add(New IngredienteKit.TipoFormato(.Item("id"), .Item("Formato").ToString, .Item("Kilos"), .Item("Litros")))
                        End If

                    Case TipoUnidadesKB.Granel2

                        If CInt(.Item("id")) = 2 Or CInt(.Item("id")) = 5 Or CInt(.Item("id")) = 7 Then
                            cboFormato.Items.Add(New IngredienteKit.TipoFormato(.Item("id"), .Item("Formato").ToString, .Item("Kilos"), .Item("Litros")))
                        End If

                End Select

            End With

        Next

        ' Reselects the format whose id equals _formato. With _formato 5 and a Granel2 ingredient,
        ' the items are 2, 5 and 7, so index 1 is chosen. If no item matches, the format combo
        ' stays empty until the user picks one, and Save does nothing until then.
        If cboFormato.Items.Count > 0 Then

            For i As Integer = 0 To cboFormato.Items.Count - 1
                If DirectCast(cboFormato.Items.Item(i), IngredienteKit.TipoFormato).ID = _formato Then
                    cboFormato.SelectedIndex = i
                    Exit Sub
                End If
            Next

        End If

    End Sub

    Private Sub cboTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTipo.SelectedIndexChanged
        ' Base (index 0) forces the extra cost to 0 and locks the field. Opcional unlocks it but
        ' keeps whatever it holds.
        If cboTipo.SelectedIndex = 0 Then
            txtImporteAdicional.Text = 0
            txtImporteAdicional.Enabled = False
        Else
            txtImporteAdicional.Enabled = True
        End If
    End Sub

    Private Sub btSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click

        ' All five conditions must hold. If any fails, the click does nothing and no message is
        ' shown.
        If cboIngredientes.SelectedItem IsNot Nothing AndAlso
            txtUnidades.IsValid AndAlso cboFormato.SelectedItem IsNot Nothing AndAlso cboTipo.SelectedItem IsNot Nothing AndAlso txtImporteAdicional.IsValid Then
            RaiseEvent Guardar(Me)
        End If

    End Sub

    Private Sub btDelete_Click(sender As Object, e As EventArgs) Handles btDelete.Click
        ' No confirmation is asked here. The container's Borrar handler decides what deleting
        ' means.
        RaiseEvent Borrar(Me)
    End Sub

    Private Sub IngredienteKit_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        ' Stacks the rows by index: with index 3 and a height of 30, Top is 90. The width matches
        ' the parent, and the left and right anchors keep it stretched when the parent is resized.
        If Me.Parent IsNot Nothing Then
            Me.Left = 0
            Me.Top = _index * Me.Height
            Me.Width = Me.Parent.Width
            Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        End If
    End Sub

End Class
