' Draws a room plan of Mesa elements (tables, walls and stools) inside a panel. The plan is either
' rebuilt from DataTable rows, scaled to the panel's current size, or extended one element at a
' time while it is being designed. A click on a table reaches MesaSeleccionada, which reads the
' pending action in Accion. With no action pending it raises ClickEnMesa; otherwise it finishes
' the step begun by MesaDisponible, Traspaso, Dividir or Unir, each of which first shows a prompt
' through ShowLabel. Two-step actions keep the first table's GUID in MesaParaTraspasar or
' MesaParaUnir between clicks, and final steps reset Accion to Nada whatever their outcome. Seat
' changes are announced with AforoModificado, and confirmed transfers, splits and joins raise
' SaveAndReload.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data

Public Class PanelContenedor
    ''' <summary>
    ''' Fixed colours for the table states, used when LoadPlano colours tables by Estado and
    ''' whenever a table is created or reset as available.
    ''' </summary>
    Private Class Colores
        Public ReadOnly Property MesaReservada As Color
            Get
                Return Color.FromArgb(133, 29, 28)
            End Get
        End Property
        Public ReadOnly Property MesaDisponible As Color
            Get
                Return Color.FromArgb(0, 115, 44)
            End Get
        End Property
        Public ReadOnly Property SentadosEnMesa As Color
            Get
                Return Color.FromArgb(82, 176, 193)
            End Get
        End Property
        Public ReadOnly Property CuentaPedida As Color
            Get
                Return Color.FromArgb(210, 134, 21)
            End Get
        End Property
        Public ReadOnly Property MesaFinalizada As Color
            Get
                Return Color.FromArgb(190, 193, 191)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Mesa, Muro and Taburete each hold the element of that kind created most recently; the
    ''' handlers for every element are attached with AddHandler as it is created.
    ''' </summary>
    Private WithEvents Mesa As Mesa = Nothing
    Private WithEvents Muro As Mesa = Nothing
    Private WithEvents Taburete As Mesa = Nothing

    ''' <summary>
    ''' Seat capacity of the room. DuplicarMesa refuses copies that would exceed it, while AddMesa
    ''' raises it to fit the new table.
    ''' </summary>
    Private _aforo As Integer = 0
    Private lbSeleccionaMesa As EtiquetaConFondoBlanco = Nothing
    ''' <summary>
    ''' Pending action: decides what the next table click means. The _From/_To pairs are the first
    ''' and second click of a two-table action.
    ''' </summary>
    Private Enum Esperando
        Nada = 0
        MesaDisponible = 1
        MesaDividir = 2
        MesaUnir_From = 3
        MesaUnir_To = 4
        Traspaso_From = 5
        Traspaso_To = 6
    End Enum
    Private Accion As Esperando = Esperando.Nada
    ''' <summary>
    ''' GUID of the first table chosen in a join, kept between the two clicks and cleared when the
    ''' action ends.
    ''' </summary>
    Private MesaParaUnir As String = String.Empty
    ''' <summary>
    ''' GUID of the origin table chosen in a transfer, kept between the two clicks and cleared when
    ''' the action ends.
    ''' </summary>
    Private MesaParaTraspasar As String = String.Empty

    Public Event AforoModificado()
    Public Event SaveAndReload()
    Public Event ClickEnMesa(ByVal guid As String, ByVal numero As Integer, ByVal comensales As Integer, ByVal estado As Mesa.EstadoMesa)
    Public Event MesaMarcadaComoDisponible(ByVal Mesa As String)
    Public Event MesaTraspasada(ByVal origen As String, ByVal destino As String, ByVal estado As Integer)

    Public Property Aforo() As Integer
        Get
            Return _aforo
        End Get
        Set(ByVal value As Integer)
            _aforo = value
        End Set
    End Property

    ''' <summary>
    ''' Sums the diners of every element except walls, so stools count too. DuplicarMesa checks this
    ''' sum against _aforo, and AddMesa uses it to grow _aforo.
    ''' </summary>
    Public ReadOnly Property Comensales() As Integer
        Get
            Dim NumComens As Integer = 0
            For Each ctr As Control In Controls
                If TypeOf (ctr) Is Mesa AndAlso CType(ctr, Mesa).Tipo <> Mesa.TipoElemento.Muro Then
                    NumComens = NumComens + CType(ctr, Mesa).Comensales
                End If
            Next
            Return NumComens
        End Get
    End Property

    ''' <summary>
    ''' Replaces any earlier prompt with a new one and lays it over the plan. Only one prompt label
    ''' exists at a time.
    ''' </summary>
    Private Sub ShowLabel(ByVal Caption As String)
        If (lbSeleccionaMesa IsNot Nothing) Then
            If (Me.Controls.Contains(lbSeleccionaMesa)) Then
                Me.Controls.Remove(lbSeleccionaMesa)
            End If
            lbSeleccionaMesa.Dispose()
            lbSeleccionaMesa = Nothing
        End If
        lbSeleccionaMesa = New EtiquetaConFondoBlanco
        lbSeleccionaMesa.BackColor = Color.White
        lbSeleccionaMesa.BorderStyle = BorderStyle.FixedSingle
        lbSeleccionaMesa.Font = New Drawing.Font("Segoe UI", 12)
        lbSeleccionaMesa.ForeColor = Color.FromArgb(54, 69, 88)
        lbSeleccionaMesa.Name = "lbSeleccionaMesa"
        lbSeleccionaMesa.Size = New System.Drawing.Size(230, 41)
        lbSeleccionaMesa.TabIndex = 0
        lbSeleccionaMesa.Text = Caption
        lbSeleccionaMesa.TextAlign = ContentAlignment.MiddleCenter

        ' Anchor is cleared while Top and Left are computed. It is then set to Left, Right and
        ' Bottom so the prompt keeps its distance from the bottom and sides when the panel
        ' resizes.
        lbSeleccionaMesa.Anchor = AnchorStyles.None
        ' The label sits one and a half label heights above the panel bottom and is centred
        ' horizontally. For a 800x600 panel: Top = CInt(600 - 61.5) = 538 and Left = 400 - 115 =
        ' 285.
        lbSeleccionaMesa.Top = CInt(Me.Height - lbSeleccionaMesa.Height * 1.5)
        lbSeleccionaMesa.Left = CInt(Me.Width / 2 - lbSeleccionaMesa.Width / 2)
        lbSeleccionaMesa.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
        lbSeleccionaMesa.Visible = True
        Me.Controls.Add(lbSeleccionaMesa)
        lbSeleccionaMesa.BringToFront()
    End Sub

    ''' <summary>
    ''' Starts the "mark as available" action; the next table click is handled in MesaSeleccionada.
    ''' </summary>
    Public Sub MesaDisponible()
        ShowLabel("Selecciona Mesa")
        Accion = Esperando.MesaDisponible
    End Sub

    ''' <summary>
    ''' First step of a transfer: the next click picks the origin table, and MesaSeleccionada then
    ''' calls Traspaso2 itself.
    ''' </summary>
    Public Sub Traspaso()
        ShowLabel("Selecciona Mesa de Origen")
        Accion = Esperando.Traspaso_From
    End Sub
    ''' <summary>
    ''' Second step of a transfer, called from MesaSeleccionada once an origin table has been
    ''' stored.
    ''' </summary>
    Public Sub Traspaso2()
        ShowLabel("Selecciona Mesa de Destino")
        Accion = Esperando.Traspaso_To
    End Sub
    ''' <summary>
    ''' Starts a split; the next clicked table is divided and the host is asked to save and reload.
    ''' </summary>
    Public Sub Dividir()
        ShowLabel("Selecciona Mesa")
        Accion = Esperando.MesaDividir
    End Sub
    ''' <summary>
    ''' First step of a join: the next click picks the first table, and MesaSeleccionada then calls
    ''' Unir2 itself.
    ''' </summary>
    Public Sub Unir()
        ShowLabel("Selecciona Mesa 1")
        Accion = Esperando.MesaUnir_From
    End Sub
    Public Sub Unir2()
        ShowLabel("Selecciona Mesa 2")
        Accion = Esperando.MesaUnir_To
    End Sub

    ''' <summary>
    ''' Each row gives an element's position and size in the pixels of the panel it was designed on
    ''' (pnlAncho x pnlAlto). These are turned into percentages and then into pixels of this panel.
    ''' Column forma selects the kind: -1 is a wall, 3 is a stool, and any other value is a table.
    ''' Within the shape argument, forma 1 or less gives a square and anything higher a round
    ''' element. Only tables receive the MesaSeleccionada handler, so only tables respond to clicks
    ''' and actions.
    ''' </summary>
    Public Sub LoadPlano(ByVal plano As DataTable, ByVal _statusesEnabled As Boolean, ByVal _readOnly As Boolean, Optional ByVal showColors As Boolean = False)
        ' Removes and disposes every element, dot and prompt label; the plan is rebuilt entirely
        ' from the rows.
        For c As Integer = Me.Controls.Count - 1 To 0 Step -1
            ' Runs from the last index down because disposing a child control removes it from
            ' Controls, which would shift the indices of a forward loop.
            Me.Controls(c).Dispose()
        Next
        Me.Controls.Clear()
        Dim RelAlto As Double = 0
        Dim RelAncho As Double = 0
        Dim RelArriba As Double = 0
        Dim RelIzquierda As Double = 0
        Dim Alto, Ancho, Izquierda, Arriba As Integer
        Dim tipo As Mesa.TipoElemento
        Dim id As Integer
        For i = 0 To plano.Rows.Count - 1
            'Usar Anchura, Arriba e izquierda relativos.
            RelAncho = CInt(plano.Rows(i)("ancho")) * 100 / CInt(plano.Rows(i)("pnlAncho"))
            RelIzquierda = CInt(plano.Rows(i)("izquierda")) * 100 / CInt(plano.Rows(i)("pnlAncho"))
            RelAlto = CInt(plano.Rows(i)("alto")) * 100 / CInt(plano.Rows(i)("pnlAlto"))
            RelArriba = CInt(plano.Rows(i)("arriba")) * 100 / CInt(plano.Rows(i)("pnlAlto"))
            Arriba = CInt(RelArriba * Me.Height / 100)
            Izquierda = CInt(RelIzquierda * Me.Width / 100)
            Alto = CInt(RelAlto * Me.Height / 100)
            Ancho = CInt(RelAncho * Me.Width / 100)
            tipo = Mesa.TipoElemento.Mesa
            id = CInt(plano.Rows(i)("ID").ToString)
            ' Walls and stools keep the colour stored in the row; only tables are recoloured
            ' below.
            If CInt(plano.Rows(i)("forma").ToString) = -1 Then
                tipo = Mesa.TipoElemento.Muro
                Muro = New Mesa(CInt(plano.Rows(i)("numero").ToString), CInt(plano.Rows(i)("comensales").ToString), Color.FromArgb(CInt(plano.Rows(i)("Color").ToString)), IIf(CInt(plano.Rows(i)("forma").ToString) <= 1, Mesa.FormaElemento.Cuadrada, Mesa.FormaElemento.Redonda), tipo, plano.Rows(i)("GUID").ToString, CInt(plano.Rows(i)("Estado")), Color.FromArgb(CInt(plano.Rows(i)("colorFondo").ToString)), Izquierda, Arriba, Ancho, Alto, id, CInt(plano.Rows(i)("pnlAncho").ToString), CInt(plano.Rows(i)("pnlAlto").ToString), _readOnly, _statusesEnabled)
                AddHandler Muro.MesaBorrada, AddressOf MesaBorrada
                AddHandler Muro.EstadoModificado, AddressOf EstadoModificado
                AddHandler Muro.DuplicarMesa, AddressOf DuplicarMesa
                Me.Controls.Add(Muro)
            ElseIf CInt(plano.Rows(i)("forma").ToString) = 3 Then ' Taburete
                tipo = Mesa.TipoElemento.Taburete
                Taburete = New Mesa(CInt(plano.Rows(i)("numero").ToString), CInt(plano.Rows(i)("comensales").ToString), Color.FromArgb(CInt(plano.Rows(i)("Color").ToString)), IIf(CInt(plano.Rows(i)("forma").ToString) <= 1, Mesa.FormaElemento.Cuadrada, Mesa.FormaElemento.Redonda), tipo, plano.Rows(i)("GUID").ToString, CInt(plano.Rows(i)("Estado")), Color.FromArgb(CInt(plano.Rows(i)("colorFondo").ToString)), Izquierda, Arriba, Ancho, Alto, id, CInt(plano.Rows(i)("pnlAncho").ToString), CInt(plano.Rows(i)("pnlAlto").ToString), _readOnly, _statusesEnabled)
                AddHandler Taburete.MesaBorrada, AddressOf MesaBorrada
                AddHandler Taburete.EstadoModificado, AddressOf EstadoModificado
                AddHandler Taburete.DuplicarMesa, AddressOf DuplicarMesa
                Me.Controls.Add(Taburete)
            Else
                ' Mesa
                Dim theColors As Colores = New Colores
                Dim colorMesa As Color = Color.FromArgb(CInt(plano.Rows(i)("Color").ToString))
                ' With showColors the table colour follows Estado, and a state outside the five
                ' cases keeps the row's Color. Without showColors every table is drawn in the
                ' available colour.
                If (showColors = True) Then
                    Select Case CInt(plano.Rows(i)("Estado"))
                        Case Mesa.EstadoMesa.Reservada
                            colorMesa = theColors.MesaReservada
                        Case Mesa.EstadoMesa.Disponible
                            colorMesa = theColors.MesaDisponible
                        Case Mesa.EstadoMesa.Sentados
                            colorMesa = theColors.SentadosEnMesa
                        Case Mesa.EstadoMesa.CuentaPedida
                            colorMesa = theColors.CuentaPedida
                        Case Mesa.EstadoMesa.Finalizada
                            colorMesa = theColors.MesaFinalizada
                    End Select
                Else
                    colorMesa = theColors.MesaDisponible
                End If

                tipo = Mesa.TipoElemento.Mesa
                Me.Mesa = New Mesa(CInt(plano.Rows(i)("numero").ToString), CInt(plano.Rows(i)("comensales").ToString), colorMesa, IIf(CInt(plano.Rows(i)("forma").ToString) <= 1, Mesa.FormaElemento.Cuadrada, Mesa.FormaElemento.Redonda), tipo, plano.Rows(i)("GUID").ToString, CInt(plano.Rows(i)("Estado")), Color.FromArgb(CInt(plano.Rows(i)("colorFondo").ToString)), Izquierda, Arriba, Ancho, Alto, id, CInt(plano.Rows(i)("pnlAncho").ToString), CInt(plano.Rows(i)("pnlAlto").ToString), _readOnly, _statusesEnabled)
                AddHandler Me.Mesa.MesaBorrada, AddressOf MesaBorrada
                AddHandler Me.Mesa.EstadoModificado, AddressOf EstadoModificado
                AddHandler Me.Mesa.DuplicarMesa, AddressOf DuplicarMesa
                AddHandler Me.Mesa.MesaSeleccionada, AddressOf MesaSeleccionada
                Me.Controls.Add(Me.Mesa)

                ' Course indicator dots are shown only together with state colours. They are
                ' placed 2 pixels to the right of the table, at the same top and height, and
                ' linked to the table through its Bolitas property.
                If (showColors = True) Then
                    Dim bolita As Bolitas.Bolitas = New Bolitas.Bolitas
                    bolita.Left = Me.Mesa.Right + 2
                    bolita.Top = Me.Mesa.Top
                    bolita.Height = Me.Mesa.Height
                    Me.Mesa.Bolitas = bolita
                    Me.Controls.Add(bolita)
                    ' Pongo todas las bolitas en blanco
                    Dim algunaBolita As Boolean = False
                    Dim todasVerdes As Boolean = True
                    ' Each course column (Bebidas, Entrantes, Primeros, Segundos, Postres) works
                    ' the same way. DBNull leaves its dot untouched; a value equal to Disponible
                    ' turns the dot's flag on and rules out Verde; any other value turns the flag
                    ' off.
                    If (Not IsDBNull(plano.Rows(i)("Bebidas"))) Then
                        algunaBolita = True
                        If (CInt(plano.Rows(i)("Bebidas")) = Mesa.EstadoMesa.Disponible) Then
                            Me.Mesa.Bolitas.Blanco = True
                            todasVerdes = False
                        Else
                            Me.Mesa.Bolitas.Blanco = False
                        End If
                    End If
                    If (Not IsDBNull(plano.Rows(i)("Entrantes"))) Then
                        algunaBolita = True
                        If (CInt(plano.Rows(i)("Entrantes")) = Mesa.EstadoMesa.Disponible) Then
                            Me.Mesa.Bolitas.Celeste = True
                            todasVerdes = False
                        Else
                            Me.Mesa.Bolitas.Celeste = False
                        End If
                    End If
                    If (Not IsDBNull(plano.Rows(i)("Primeros"))) Then
                        algunaBolita = True
                        If (CInt(plano.Rows(i)("Primeros")) = Mesa.EstadoMesa.Disponible) Then
                            Me.Mesa.Bolitas.Naranja = True
                            todasVerdes = False
                        Else
                            Me.Mesa.Bolitas.Naranja = False
                        End If
                    End If
                    If (Not IsDBNull(plano.Rows(i)("Segundos"))) Then
                        algunaBolita = True
                        If (CInt(plano.Rows(i)("Segundos")) = Mesa.EstadoMesa.Disponible) Then
                            Me.Mesa.Bolitas.Azul = True
                            todasVerdes = False
                        Else
                            Me.Mesa.Bolitas.Azul = False
                        End If
                    End If
                    If (Not IsDBNull(plano.Rows(i)("Postres"))) Then
                        algunaBolita = True
                        If (CInt(plano.Rows(i)("Postres")) = Mesa.EstadoMesa.Disponible) Then
                            Me.Mesa.Bolitas.Roja = True
                            todasVerdes = False
                        Else
                            Me.Mesa.Bolitas.Roja = False
                        End If
                    End If
                    ' Verde is on only when at least one course has a value and none of them is
                    ' Disponible. Example: Bebidas and Postres set to other states and the rest
                    ' DBNull give Blanco and Roja off and Verde on. If every course is DBNull,
                    ' Verde is off.
                    If (algunaBolita = True AndAlso todasVerdes = True) Then
                        Me.Mesa.Bolitas.Verde = True
                    Else
                        Me.Mesa.Bolitas.Verde = False
                    End If
                End If

            End If

        Next
        ' Raised once after the whole plan is built, not once per row.
        RaiseEvent AforoModificado()
    End Sub
    ''' <summary>
    ''' Both handlers ignore their arguments and only tell listeners to recompute seat totals.
    ''' </summary>
    Private Sub MesaBorrada(ByVal id As Integer)
        RaiseEvent AforoModificado()
    End Sub
    Private Sub EstadoModificado(ByVal id As Integer, ByVal Estado As String)
        RaiseEvent AforoModificado()
    End Sub
    ''' <summary>
    ''' Copies an element just below the original. A table copy may take a different diner count
    ''' through NuevosComensales, where -1 means keep the original's count. Numbering and IDs depend
    ''' on what is already on the panel.
    ''' </summary>
    Public Sub DuplicarMesa(ByVal Elemento As Mesa, Optional ByVal NuevosComensales As Integer = -1)
        Dim myLeft As Integer = Elemento.Left
        ' The copy goes 5 pixels below the original and is pushed up if it would overflow the
        ' bottom. Example: panel height 600, original Top 450, Height 100 gives 555; 555 + 100 >
        ' 600, so Top becomes 500.
        Dim myTop As Integer = Elemento.Top + Elemento.Height + 5
        If (myTop + Elemento.Height > Me.Height) Then
            myTop = Me.Height - Elemento.Height
        End If
        Dim Comensales As Integer
        If (NuevosComensales = -1) Then
            Comensales = Elemento.Comensales
        Else
            Comensales = NuevosComensales
        End If
        ' Compares the seats already placed plus the copy's seats with _aforo. When that is
        ' exceeded nothing is added and AforoModificado is not raised.
        If (Me.Comensales + Comensales > _aforo) Then
            MessageBox.Show("No se puede superar el aforo máximo de la sala al diseñar el plano", "Aforo máximo superado", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Select Case Elemento.Tipo
            Case Mesa.TipoElemento.Mesa
                ' Devolvemos el ID
                Dim nuevoID As Integer = SiguienteID()
                ' The table number is one above the highest table number. The ID is one above the
                ' highest ID of all elements, walls and stools included. Example: tables 1, 2 and 7
                ' and one wall, with IDs 1 to 4, give number 8 and ID 5.
                Dim maximoNumero As Integer = 0
                For Each c As Control In Me.Controls
                    If (TypeOf (c) Is Mesa AndAlso CType(c, Mesa).Tipo = Mesa.TipoElemento.Mesa) Then
                        If (CType(c, Mesa).Numero > maximoNumero) Then
                            maximoNumero = CType(c, Mesa).Numero
                        End If
                    End If
                Next
                maximoNumero = maximoNumero + 1
                Dim theColors As Colores = New Colores
                ' The copy starts with no GUID, state Disponible and the available colour, and uses
                ' the current panel size as its reference size.
                Me.Mesa = New Mesa(maximoNumero, Comensales, theColors.MesaDisponible, Elemento.Forma, Mesa.TipoElemento.Mesa, String.Empty, Mesa.EstadoMesa.Disponible, Me.BackColor, myLeft, myTop, Elemento.Ancho, Elemento.Alto, nuevoID, Me.Width, Me.Height, Elemento.IsReadOnly, Elemento.AreStatusesEnabled)
                AddHandler Me.Mesa.MesaBorrada, AddressOf MesaBorrada
                AddHandler Me.Mesa.EstadoModificado, AddressOf EstadoModificado
                AddHandler Me.Mesa.DuplicarMesa, AddressOf DuplicarMesa
                AddHandler Me.Mesa.MesaSeleccionada, AddressOf MesaSeleccionada
                Me.Controls.Add(Me.Mesa)
                Me.Mesa.BringToFront()
            ' A wall copy always gets number 0, no diners, read-only False and statuses enabled
            ' True, whatever the original had.
            Case Mesa.TipoElemento.Muro
                Dim nuevoID As Integer = SiguienteID()
                Muro = New Mesa(0, 0, Elemento.Color, Mesa.FormaElemento.Cuadrada, Mesa.TipoElemento.Muro, String.Empty, Elemento.Estado, Me.BackColor, myLeft, myTop, Elemento.Ancho, Elemento.Alto, nuevoID, Me.Width, Me.Height, False, True)
                AddHandler Muro.MesaBorrada, AddressOf MesaBorrada
                AddHandler Muro.EstadoModificado, AddressOf EstadoModificado
                AddHandler Muro.DuplicarMesa, AddressOf DuplicarMesa
                Me.Controls.Add(Muro)
                Muro.BringToFront()
            Case Mesa.TipoElemento.Taburete
                ' The stool number is one more than the count of tables and stools on the panel.
                ' Example: 3 tables and 2 stools give number 6. The copy takes the original's
                ' diners, not NuevosComensales.
                Dim nuevoNumero As Integer = 1
                Dim nuevoID As Integer = SiguienteID()
                For Each c As Control In Me.Controls
                    If (TypeOf (c) Is Mesa AndAlso CType(c, Mesa).Tipo <> Mesa.TipoElemento.Muro) Then
                        nuevoNumero = nuevoNumero + 1
                    End If
                Next
                Taburete = New Mesa(nuevoNumero, Elemento.Comensales, Elemento.Color, Mesa.FormaElemento.Redonda, Mesa.TipoElemento.Taburete, String.Empty, Elemento.Estado, Me.BackColor, myLeft, myTop, Elemento.Ancho, Elemento.Alto, nuevoID, Me.Width, Me.Height, Elemento.IsReadOnly, Elemento.AreStatusesEnabled)
                AddHandler Taburete.MesaBorrada, AddressOf MesaBorrada
                AddHandler Taburete.EstadoModificado, AddressOf EstadoModificado
                AddHandler Taburete.DuplicarMesa, AddressOf DuplicarMesa
                Me.Controls.Add(Taburete)
                Taburete.BringToFront()
        End Select
        ' Reached only when a copy was added, so listeners recompute seats after the new element
        ' is in place.
        RaiseEvent AforoModificado()
    End Sub
    ''' <summary>
    ''' Adds a dark grey wall in the top-left corner, 3% of the width wide and 30% of the height
    ''' tall. On a 1000x600 panel that is 30x180. AforoModificado is not raised.
    ''' </summary>
    Public Sub AddMuro()
        Dim nuevoID As Integer = SiguienteID()
        Muro = New Mesa(0, 0, Color.DarkGray, Mesa.FormaElemento.Cuadrada, Mesa.TipoElemento.Muro, String.Empty, Mesa.EstadoMesa.Disponible, Me.BackColor, 0, 0, CInt(3 * Me.Width / 100), CInt(30 * Me.Height / 100), nuevoID, Me.Width, Me.Height, False, True)
        AddHandler Muro.MesaBorrada, AddressOf MesaBorrada
        AddHandler Muro.EstadoModificado, AddressOf EstadoModificado
        AddHandler Muro.DuplicarMesa, AddressOf DuplicarMesa
        Me.Controls.Add(Muro)
        Muro.BringToFront()
    End Sub
    ''' <summary>
    ''' Unlike DuplicarMesa, this never refuses a table: it raises _aforo just enough to hold it.
    ''' Example: _aforo 20, current seats 18, PersonasMesa 4 gives _aforo 22.
    ''' </summary>
    Public Sub AddMesa(ByVal PersonasMesa As Integer)
        If (_aforo < Comensales + PersonasMesa) Then
            _aforo = Comensales + PersonasMesa
        End If
        ' The number is one more than the count of tables and stools, and the table is a square
        ' measuring 30% of the panel height on each side (180x180 on a 600-high panel). Read-only
        ' and statuses are both False.
        Dim nuevoNumero As Integer = 1
        Dim nuevoID As Integer = SiguienteID()
        For Each c As Control In Me.Controls
            If (TypeOf (c) Is Mesa AndAlso CType(c, Mesa).Tipo <> Mesa.TipoElemento.Muro) Then
                nuevoNumero = nuevoNumero + 1
            End If
        Next
        Dim theColors As Colores = New Colores
        Me.Mesa = New Mesa(nuevoNumero, PersonasMesa, theColors.MesaDisponible, Mesa.FormaElemento.Cuadrada, Mesa.TipoElemento.Mesa, String.Empty, Mesa.EstadoMesa.Disponible, Me.BackColor, 0, 0, CInt(30 * Me.Height / 100), CInt(30 * Me.Height / 100), nuevoID, Me.Width, Me.Height, False, False)
        AddHandler Me.Mesa.MesaBorrada, AddressOf MesaBorrada
        AddHandler Me.Mesa.EstadoModificado, AddressOf EstadoModificado
        AddHandler Me.Mesa.DuplicarMesa, AddressOf DuplicarMesa
        AddHandler Me.Mesa.MesaSeleccionada, AddressOf MesaSeleccionada
        Me.Controls.Add(Me.Mesa)
        Me.Mesa.BringToFront()
        RaiseEvent AforoModificado()
    End Sub
    ''' <summary>
    ''' Adds a saddle-brown round stool in the top-left corner, numbered like AddMesa as one more
    ''' than the count of tables and stools.
    ''' </summary>
    Public Sub AddTaburete()
        Dim nuevoNumero As Integer = 1
        Dim nuevoID As Integer = SiguienteID()
        For Each c As Control In Me.Controls
            If (TypeOf (c) Is Mesa AndAlso CType(c, Mesa).Tipo <> Mesa.TipoElemento.Muro) Then
                nuevoNumero = nuevoNumero + 1
            End If
        Next
        ' The stool is given one diner, which the Mesa constructor sets back to 0 for stools. Its
        ' size is 3% of the width both ways.
        Taburete = New Mesa(nuevoNumero, 1, Color.SaddleBrown, Mesa.FormaElemento.Redonda, Mesa.TipoElemento.Taburete, String.Empty, Mesa.EstadoMesa.Disponible, Me.BackColor, 0, 0, CInt(3 * Me.Width / 100), CInt(3 * Me.Width / 100), nuevoID, Me.Width, Me.Height, False, False)
        AddHandler Taburete.MesaBorrada, AddressOf MesaBorrada
        AddHandler Taburete.EstadoModificado, AddressOf EstadoModificado
        AddHandler Taburete.DuplicarMesa, AddressOf DuplicarMesa
        Me.Controls.Add(Taburete)
        Taburete.BringToFront()
        RaiseEvent AforoModificado()
    End Sub

    ''' <summary>
    ''' One above the highest ID of all elements, walls and stools included, so a new element never
    ''' repeats an ID, even after a deletion.
    ''' </summary>
    Private Function SiguienteID() As Integer
        ' Starts at 1, so an empty panel gives ID 1; IDs 3 and 9 on the panel give 10.
        Dim nuevoID As Integer = 1
        For Each c As Control In Me.Controls
            If (TypeOf (c) Is Mesa) Then
                nuevoID = Math.Max(nuevoID, CType(c, Mesa).ID + 1)
            End If
        Next
        Return nuevoID
    End Function

    ''' <summary>
    ''' Looks only at tables, never walls or stools, and returns the first match or Nothing. With a
    ''' non-empty GUID it matches by GUID and ignores id; otherwise it matches by ID. Callers
    ''' searching by GUID pass Nothing for id.
    ''' </summary>
    Private Function GetMesa(ByVal id As Integer, Optional ByVal GUID As String = "") As Mesa
        Dim Res As Mesa = Nothing
        For Each ctl As Control In Me.Controls
            If (String.IsNullOrEmpty(GUID)) Then
                If (TypeOf (ctl) Is Mesa AndAlso CType(ctl, Mesa).Tipo = Mesa.TipoElemento.Mesa AndAlso CType(ctl, Mesa).ID = id) Then
                    Res = CType(ctl, Mesa)
                    Exit For
                End If
            Else
                If (TypeOf (ctl) Is Mesa AndAlso CType(ctl, Mesa).Tipo = Mesa.TipoElemento.Mesa AndAlso CType(ctl, Mesa).GUID = GUID) Then
                    Res = CType(ctl, Mesa)
                    Exit For
                End If
            End If
        Next
        Return Res
    End Function

    ''' <summary>
    ''' Hides and disposes the prompt; ShowLabel builds a new one next time.
    ''' </summary>
    Private Sub HideLabel()
        If (lbSeleccionaMesa IsNot Nothing) Then
            lbSeleccionaMesa.Visible = False
            lbSeleccionaMesa.Dispose()
            lbSeleccionaMesa = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Handler for a table click, reached only for tables because only they get this handler. The
    ''' id is used to look the table up again on the panel; guid, Numero, Comensales and Estado are
    ''' forwarded only when no action is pending.
    ''' </summary>
    Private Sub MesaSeleccionada(ByVal id As Integer, ByVal guid As String, ByVal Numero As Integer, ByVal Comensales As Integer, ByVal Estado As Mesa.EstadoMesa)

        Select Case Accion
            ' Only a Finalizada table is reported through MesaMarcadaComoDisponible, and its state
            ' is not changed here; listeners act on the GUID. Any other state only shows a
            ' warning.
            Case Esperando.MesaDisponible
                Dim mesaElegida As Mesa = GetMesa(id)
                If (mesaElegida IsNot Nothing) Then
                    If (mesaElegida.Estado = Mesa.EstadoMesa.Finalizada) Then
                        RaiseEvent MesaMarcadaComoDisponible(guid)
                    Else
                        If (mesaElegida.Estado = Mesa.EstadoMesa.Disponible) Then
                            MessageBox.Show("Esta mesa ya está disponible", "Mesa disponible", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            MessageBox.Show("Para poder poner una mesa como disponible, debe estar finalizada", "Mesa no finalizada", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                End If
                HideLabel()
                Accion = Esperando.Nada
                MesaParaUnir = String.Empty
                MesaParaTraspasar = String.Empty
            ' If the clicked table is not found, Accion stays at Traspaso_From and the prompt
            ' stays up, so the next click tries again.
            Case Esperando.Traspaso_From
                ' Selecciona Mesa de Origen

                Dim mesaOrigen As Mesa = GetMesa(id)
                If (mesaOrigen IsNot Nothing) Then
                    MesaParaTraspasar = mesaOrigen.GUID
                    Traspaso2()
                End If
                MesaParaUnir = String.Empty
            Case Esperando.Traspaso_To
                ' Selecciona Mesa de Destino
                Dim mesa2 As Mesa = GetMesa(id)
                If (mesa2 IsNot Nothing) Then
                    ' The origin is looked up by the GUID stored on the first click, so it is
                    ' found again even if IDs were compared differently.
                    Dim mesa1 As Mesa = GetMesa(Nothing, MesaParaTraspasar)
                    If (mesa1 IsNot Nothing) Then
                        ' Hay que comprobar que sean distintas.
                        If (mesa1.ID <> mesa2.ID) Then
                            ' A transfer needs an occupied origin (neither Disponible nor
                            ' Finalizada) and a Disponible destination; the two error branches
                            ' below explain which side failed. A Yes on the confirmation applies
                            ' the transfer on screen and then asks the host to save and reload.
                            If (mesa1.Estado <> Mesa.EstadoMesa.Disponible AndAlso mesa1.Estado <> Mesa.EstadoMesa.Finalizada AndAlso mesa2.Estado = Mesa.EstadoMesa.Disponible) Then
                                If (MessageBox.Show(String.Format("¿Confirma que desea traspasar la cuenta de la mesa {0} a la mesa {1}?", mesa1.Numero, mesa2.Numero), "Confirmar traspaso", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                                    Me.TraspasaMesa(mesa1, mesa2)
                                    ShowLabel("Guardando. Espere...")
                                    RaiseEvent SaveAndReload()
                                End If
                            Else
                                If (mesa1.Estado = Mesa.EstadoMesa.Disponible OrElse mesa1.Estado = Mesa.EstadoMesa.Finalizada) Then
                                    MessageBox.Show("Sólo se puede traspasar una mesa que no esté disponible o finalizada", "Error de mesa", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    If (mesa2.Estado <> Mesa.EstadoMesa.Disponible) Then
                                        MessageBox.Show("Sólo se puede traspasar a una mesa disponible", "La mesa de destino no está disponible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            End If
                        Else
                            MessageBox.Show("La mesa de destino tiene que ser distinta a la de origen", "Error de mesa", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If
                ' Whatever happened above, including a missing table or a No, the transfer ends
                ' here and both stored GUIDs are cleared.
                Accion = Esperando.Nada
                HideLabel()
                MesaParaUnir = String.Empty
                MesaParaTraspasar = String.Empty
            Case Esperando.MesaDividir
                ' Selecciona Mesa Dividir
                Dim mesaElegida As Mesa = GetMesa(id)
                If (mesaElegida IsNot Nothing) Then
                    mesaElegida.Divide()
                    ShowLabel("Guardando. Espere...")
                    RaiseEvent SaveAndReload()
                End If
                ' Acción Nada
                Accion = Esperando.Nada
                HideLabel()
                MesaParaUnir = String.Empty
                MesaParaTraspasar = String.Empty
            ' Stores the first table's GUID and moves straight on to asking for the second; an
            ' unfound table leaves the action waiting at this step.
            Case Esperando.MesaUnir_From
                ' Selecciona Mesa para unir 1
                Dim mesaElegida As Mesa = GetMesa(id)
                If (mesaElegida IsNot Nothing) Then
                    MesaParaUnir = mesaElegida.GUID
                    Unir2()
                End If
                MesaParaTraspasar = String.Empty
            Case Esperando.MesaUnir_To

                ' Selecciona Mesa para unir 2
                Dim Mesa2 As Mesa = GetMesa(id)
                If (Mesa2 IsNot Nothing) Then
                    Dim Mesa1 As Mesa = GetMesa(Nothing, MesaParaUnir)
                    If (Mesa1 IsNot Nothing) Then
                        ' Hay que comprobar que sean distintas.
                        If (Mesa1.ID <> Mesa2.ID) Then
                            ' Al menos una de las dos mesas debe estar disponible.
                            If (Mesa1.Estado = Mesa.EstadoMesa.Disponible OrElse Mesa2.Estado = Mesa.EstadoMesa.Disponible) Then
                                If (MessageBox.Show(String.Format("¿Confirma que desea unir las mesas {0} y {1} y formar una mesa de {2} comensales?", Mesa1.Numero, Mesa2.Numero, Mesa1.Comensales + Mesa2.Comensales), "Confirmar unión", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
                                    UneMesas(Mesa1, Mesa2)
                                    ShowLabel("Guardando. Espere...")
                                    RaiseEvent SaveAndReload()
                                End If
                            Else
                                MessageBox.Show("Al menos una de las dos mesas debe estar disponible", "Las mesas no están disponibles", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            MessageBox.Show("Tiene que seleccionar dos mesas distintas", "Error de mesa", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                End If
                ' Acción Nada
                Accion = Esperando.Nada
                HideLabel()
                MesaParaUnir = String.Empty
                MesaParaTraspasar = String.Empty
            ' Nada, or any other value, passes the click on to listeners with the table's data.
            Case Else
                ' Se hará lo necesario para clickar la mesa.
                RaiseEvent ClickEnMesa(guid, Numero, Comensales, Estado)
        End Select

    End Sub
    ''' <summary>
    ''' The available table is absorbed into the other one; if both are available, mesa1 is absorbed
    ''' into mesa2. The kept table adds the other's diners and grows by half the other's width and
    ''' height. It also shifts left and up by a quarter of them, so it grows evenly around its
    ''' centre. The absorbed table is removed and disposed. Example: mesa2 100x80 at (200,150)
    ''' joined with mesa1 60x40 becomes 130x100 at (185,140).
    ''' </summary>
    Private Sub UneMesas(ByVal mesa1 As Mesa, ByVal mesa2 As Mesa)
        If (mesa1.Estado = Mesa.EstadoMesa.Disponible) Then
            mesa2.Comensales = mesa2.Comensales + mesa1.Comensales
            mesa2.Width = CInt(mesa2.Width + mesa1.Width / 2)
            mesa2.Height = CInt(mesa2.Height + mesa1.Height / 2)
            mesa2.Left = CInt(mesa2.Left - mesa1.Width / 4)
            mesa2.Top = CInt(mesa2.Top - mesa1.Height / 4)
            Me.Controls.Remove(mesa1)
            mesa1.Dispose()
        Else
            If (mesa2.Estado = Mesa.EstadoMesa.Disponible) Then
                mesa1.Comensales = mesa1.Comensales + mesa2.Comensales
                mesa1.Width = CInt(mesa1.Width + mesa2.Width / 2)
                mesa1.Height = CInt(mesa1.Height + mesa2.Height / 2)
                mesa1.Left = CInt(mesa1.Left - mesa2.Width / 4)
                mesa1.Top = CInt(mesa1.Top - mesa2.Height / 4)
                Me.Controls.Remove(mesa2)
                mesa2.Dispose()
            Else
                ' Repeats the caller's check that at least one table is available; when neither
                ' is, both tables are left untouched.
                MessageBox.Show("Al menos una de las dos mesas debe estar disponible", "Las mesas no están disponibles", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the account on screen: the destination takes the origin's state and colour, and the
    ''' origin becomes Disponible with the available colour. The caller's state checks are repeated
    ''' here, and nothing changes if they fail.
    ''' </summary>
    Private Sub TraspasaMesa(ByVal mesa_origen As Mesa, ByVal mesa_destino As Mesa)
        If (mesa_origen.Estado <> Mesa.EstadoMesa.Disponible AndAlso mesa_origen.Estado <> Mesa.EstadoMesa.Finalizada) Then
            If (mesa_destino.Estado = Mesa.EstadoMesa.Disponible) Then
                mesa_destino.Estado = mesa_origen.Estado
                mesa_destino.Color = mesa_origen.Color
                mesa_origen.Estado = Mesa.EstadoMesa.Disponible
                Dim c As New Colores
                mesa_origen.Color = c.MesaDisponible
                ' estado is the state the destination took over from the origin.
                RaiseEvent MesaTraspasada(mesa_origen.GUID, mesa_destino.GUID, mesa_destino.Estado)
            Else
                MessageBox.Show("La mesa de destino debe estar disponible", "Error de mesa", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("La mesa de origen no puede estar disponible o finalizada", "Error de mesa", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
