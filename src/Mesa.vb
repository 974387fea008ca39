' Implements a movable, resizable floor-plan element as a user control. A central label shows
' "M{number}" and "{people}P" and takes drag input, while a 6-pixel ring around it takes resize
' input. Tables also get four thin chair bars. When a drag or resize ends, the position and size
' are stored as percentages of the parent, and PadreResize reapplies them when the parent is
' resized. A context menu is built once in the constructor and opened by double-clicking the
' label. Its items carry numeric Tags that MenuChoice dispatches on. Number and diner edits go
' through a shared modal dialog whose button runs SaveValue. Events report moves, state changes,
' deletion, duplication and selection to the host.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Public Class Mesa

#Region "Declarations"
    ''' <summary>
    ''' Edge being dragged during a resize; StartResizing stores it in CurrentSide and
    ''' Mesa_MouseMove switches on it.
    ''' </summary>
    Public Enum Lado
        Arriba
        Abajo
        Izquierda
        Derecha
    End Enum

    Private Enum Lado3
        Arriba = 0
        Derecha = 1
        Abajo = 2
        Izquierda = 3
    End Enum

    ''' <summary>
    ''' Read and written only through the Estado property and the constructor; none of the menu
    ''' actions in this class change it.
    ''' </summary>
    Public Enum EstadoMesa As Integer
        Disponible = 0
        Sentados = 1
        CuentaPedida = 2
        Finalizada = 3
        ''' <summary>
        ''' The constructor and CreateMenu take the state as an Integer, and the constructor casts
        ''' it without range checks.
        ''' </summary>
        Reservada = 999
    End Enum

    Public Enum Status
        Disponible = 0
        Ocupada = 1
    End Enum

    ''' <summary>
    ''' Redonda gives lbInfo a region whose corner ellipse is the label's full size, so the label is
    ''' an ellipse; Cuadrada uses a zero-size corner, which leaves a plain rectangle.
    ''' </summary>
    Public Enum FormaElemento
        Redonda
        Cuadrada
    End Enum

    ''' <summary>
    ''' Mesa gets chair bars and the number/diners menu; Muro and Taburete are forced to the minimum
    ''' size with empty label text, which switches CreateMenu to the colour-only menu.
    ''' </summary>
    Public Enum TipoElemento
        Mesa
        Muro
        Taburete
    End Enum

    ''' <summary>
    ''' The last two arguments are the corner ellipse's width and height; the returned handle is a
    ''' GDI object that has to be freed with DeleteObject.
    ''' </summary>
    <DllImport("Gdi32.dll", EntryPoint:="CreateRoundRectRgn")>
    Private Shared Function CreateRoundRectRgn(ByVal iLeft As Integer, ByVal iTop As Integer, ByVal iRight As Integer, ByVal iBottom As Integer, ByVal iWidth As Integer, ByVal iHeight As Integer) As IntPtr
    End Function

    <DllImport("Gdi32.dll", EntryPoint:="DeleteObject")>
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function

#End Region

#Region "Properties"


    ''' <summary>
    ''' Raised after the control has already removed itself from its parent's Controls.
    ''' </summary>
    Public Event MesaBorrada(ByVal id As Integer)
    ''' <summary>
    ''' Raised on every mouse release that ends a drag or a border press, even when nothing moved.
    ''' </summary>
    Public Event MesaModificada(ByVal id As Integer)
    ''' <summary>
    ''' The second argument is descriptive text such as "Reservada" or "Aforo modificado", not an
    ''' EstadoMesa value.
    ''' </summary>
    Public Event EstadoModificado(ByVal id As Integer, ByVal Estado As String)
    ''' <summary>
    ''' Only passes this instance; the subscriber is responsible for building and placing the copy.
    ''' </summary>
    Public Event DuplicarMesa(ByVal mesa As Mesa)
    ''' <summary>
    ''' Raised from a label click. A drag that ends over the label also produces a Click, so it
    ''' raises this too.
    ''' </summary>
    Public Event MesaSeleccionada(ByVal id As Integer, ByVal guid As String, ByVal Numero As Integer, ByVal Comensales As Integer, ByVal Estado As EstadoMesa)
    'Flags

    Private Const BorderSize As Integer = 6
    ''' <summary>
    ''' Lower bounds enforced by the resize code and by the constructor's size checks.
    ''' </summary>
    Private MinHeight As Integer = 14
    Private MinWidth As Integer = 14
    ''' <summary>
    ''' Set on mouse-down and cleared on mouse-up; the move handlers do nothing unless the matching
    ''' flag is set.
    ''' </summary>
    Private Resizing As Boolean = False
    Private Dragging As Boolean = False
    Private CurrentSide As Lado = Lado.Arriba
    ''' <summary>
    ''' Bounds captured by StartResizing; top and left resizing measure against them so the opposite
    ''' edge stays put.
    ''' </summary>
    Private InitialHeight As Integer = 0
    Private InitialWidth As Integer = 0
    Private InitialTop As Integer = 0
    Private InitialLeft As Integer = 0
    ''' <summary>
    ''' Mouse position inside lbInfo at the start of a drag, used as the grab offset.
    ''' </summary>
    Private PosX As Integer = 0
    Private PosY As Integer = 0

    Private CurrentShape As FormaElemento = FormaElemento.Redonda
    Private CurrentColor As Color = New Color

    Private CurrentNumber As Integer = 0
    ''' <summary>
    ''' Selects what the shared dialog edits, read by SaveValue: 1 means table number, 2 means
    ''' diners.
    ''' </summary>
    Private CurrentAction As Integer = 0
    Private CurrentPeople As Integer = 0
    Private CurrentType As TipoElemento = TipoElemento.Mesa
    Private CurrentID As Integer = 0

    'Componentes
    Private cms As New ContextMenuStrip
    Private form As New Form ''Showed when the Change Number option is choosen.
    ''' <summary>
    ''' Holds the integers 1 to 100; its selected item becomes the new value when the dialog button
    ''' is pressed.
    ''' </summary>
    Private combo As New ComboBox
    Private button As New Button

    Private _left_inicial As Integer = 0
    Private _top_inicial As Integer = 0
    Private _width_inicial As Integer = 0
    Private _height_inicial As Integer = 0
    Private _padre_height_inicial As Integer = 0
    Private _padre_width_inicial As Integer = 0
    Private _ancho_padre_original As Integer = 0
    Private _alto_padre_original As Integer = 0
    ''' <summary>
    ''' Remembered so the Resize handler can be detached from the old parent when the control is
    ''' reparented.
    ''' </summary>
    Private _padre As Control = Nothing
    'Propiedades
    Private _readOnly As Boolean = False
    ''' <summary>
    ''' Gates the Reservada and Disponible menu actions; when False they show an error box instead.
    ''' </summary>
    Private _statusesEnabled As Boolean = True

    Private _guid As String = String.Empty
    Private _estado As EstadoMesa

    ''' <summary>
    ''' Companion control kept 2 px to the right of this element with the same top and height, moved
    ''' by the drag and resize handlers.
    ''' </summary>
    Private _bolitas As Bolitas.Bolitas = Nothing 'connector points for line

    ''' <summary>
    ''' Fills the interior inside the border ring; its mouse handlers drag the element, while the
    ''' ring's events resize it.
    ''' </summary>
    Private WithEvents lbInfo As New Label
    Private WithEvents lbChairTop As New Label
    Private WithEvents lbChairBottom As New Label
    Private WithEvents lbChairLeft As New Label
    Private WithEvents lbChairRight As New Label

    ''' <summary>
    ''' Bounds as percentages of the parent, refreshed after reparenting, drags and resizes.
    ''' Example: Left 50 in a 400-wide parent gives 12.5; when the parent widens to 800, PadreResize
    ''' sets Left to 100.
    ''' </summary>
    Private PercentLeft As Double
    Private PercentTop As Double
    Private PercentWidth As Double
    Private PercentHeight As Double
#End Region
    Public Property ID() As Integer
        Get
            Return CurrentID
        End Get
        Set(ByVal value As Integer)
            CurrentID = value
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the colour only; the label is repainted at the next ResetLabel, for
    ''' example when Numero or Comensales is set.
    ''' </summary>
    Public Property Color() As Color
        Get
            Return CurrentColor
        End Get
        Set(ByVal value As Color)
            CurrentColor = value
        End Set
    End Property

    Public Property GUID() As String
        Get
            Return _guid
        End Get
        Set(ByVal value As String)
            _guid = value
        End Set
    End Property
    ''' <value>Forma del elemento</value>
    ''' <returns>Devuelve un valor de la enumeración <c>FormaElemento</c></returns>
    Public Property Forma() As FormaElemento
        Get
            Return CurrentShape
        End Get
        Set(ByVal value As FormaElemento)
            CurrentShape = value
            ' The region is built from lbInfo's current size; Mesa_Resize rebuilds it whenever the
            ' control changes size.
            If value = FormaElemento.Cuadrada Then
                SetLabelRegion(0, 0)
            Else
                SetLabelRegion(lbInfo.Width, lbInfo.Height)
            End If
        End Set
    End Property
    Public Property Numero() As Integer
        Get
            Return CurrentNumber
        End Get
        Set(ByVal value As Integer)
            ' ResetLabel rewrites the text only when it is non-empty, so walls and stools stay
            ' blank.
            CurrentNumber = value
            ResetLabel()
        End Set
    End Property
    Public Property Comensales() As Integer
        Get
            Return CurrentPeople
        End Get
        Set(ByVal value As Integer)
            CurrentPeople = value
            ResetLabel()
        End Set
    End Property
    ''' <summary>
    ''' Izquierda, Arriba, Ancho and Alto pass straight to the control's bounds without touching the
    ''' Percent fields, so the next parent resize places the element from the percentages last
    ''' computed.
    ''' </summary>
    Public Property Izquierda() As Integer
        Get
            Return Me.Left
        End Get
        Set(ByVal value As Integer)
            Me.Left = value
        End Set
    End Property

    Public Property Bolitas() As Bolitas.Bolitas
        Get
            Return _bolitas
        End Get
        Set(ByVal value As Bolitas.Bolitas)
            _bolitas = value
        End Set
    End Property
    Public Property Arriba() As Integer
        Get
            Return Me.Top
        End Get
        Set(ByVal value As Integer)
            Me.Top = value
        End Set
    End Property
    Public Property Ancho() As Integer
        Get
            Return Me.Width
        End Get
        Set(ByVal value As Integer)
            Me.Width = value
        End Set
    End Property
    Public Property Alto() As Integer
        Get
            Return Me.Height
        End Get
        Set(ByVal value As Integer)
            Me.Height = value
        End Set
    End Property
    Public ReadOnly Property Tipo() As TipoElemento
        Get
            Return CurrentType
        End Get
    End Property
    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            Return _readOnly
        End Get
    End Property
    Public ReadOnly Property AreStatusesEnabled() As Boolean
        Get
            Return _statusesEnabled
        End Get
    End Property
    ''' <summary>
    ''' Plain stored value; nothing else in the class reacts to setting it.
    ''' </summary>
    Public Property Estado() As EstadoMesa
        Get
            Return _estado
        End Get
        Set(ByVal value As EstadoMesa)
            _estado = value
        End Set
    End Property

#Region "Constructors"
    ''' <summary>
    ''' The order of steps matters. FormatLabel sets the label text, and the type branch may blank
    ''' it, before CreateMenu inspects that text. Size is applied only after Left and Top. Forma is
    ''' assigned last so the label region matches the final label size.
    ''' </summary>
    Public Sub New(ByVal Numero As Integer, ByVal Personas As Integer, ByVal Color As Color,
                   ByVal Forma As FormaElemento, ByVal Tipo As TipoElemento, ByVal GUID As String,
                   ByVal Estado As Integer, Optional ByVal ColorFondo As Color = Nothing, Optional ByVal Izquierda As Integer = 0,
                   Optional ByVal Arriba As Integer = 0, Optional ByVal Ancho As Integer = 0,
                   Optional ByVal Alto As Integer = 0, Optional ByVal ID As Integer = 0,
                   Optional ByVal AnchoPadreOriginal As Integer = 0, Optional ByVal AltoPadreOriginal As Integer = 0,
                   Optional ByVal IsReadOnly As Boolean = False, Optional ByVal AreStatusesEnabled As Boolean = True)
        InitializeComponent()
        _readOnly = IsReadOnly
        _statusesEnabled = AreStatusesEnabled
        _estado = CType(Estado, EstadoMesa)
        _ancho_padre_original = AnchoPadreOriginal
        _alto_padre_original = AltoPadreOriginal
        ' A Color parameter left as Nothing is Color.Empty, so only an explicitly passed colour
        ' replaces the back colour seen in the border ring.
        If ColorFondo <> Nothing Then Me.BackColor = ColorFondo


        ' The label size set here follows the control's current size; the later Width and Height
        ' assignments trigger Mesa_Resize, which refits it.
        FormatLabel(Numero, Color, Personas, Forma)
        _guid = GUID
        CurrentType = Tipo

        Select Case Tipo
            Case TipoElemento.Mesa
                ' Chairs are placed against the current size and re-centred by Mesa_Resize when
                ' the size changes.
                Chairs()

            Case TipoElemento.Muro
                ' Both minimums become 14. Emptying the text is what makes CreateMenu build the
                ' colour-only menu and ResetLabel leave the label blank.
                MinHeight = MinWidth
                lbInfo.Text = String.Empty
                Me.Width = MinWidth
                Me.Height = MinHeight
                CurrentPeople = 0
                CurrentNumber = 0
            Case TipoElemento.Taburete
                MinHeight = MinWidth
                lbInfo.Text = String.Empty
                Me.Width = MinWidth
                Me.Height = MinHeight
                CurrentPeople = 0
                CurrentNumber = 0
                ' Goes through the property, so ResetLabel runs; with empty text it only recolours
                ' the label.
                Comensales = 0

        End Select


        Me.ID = ID
        ' Must follow the type branch, because the menu layout depends on whether lbInfo.Text is
        ' empty.
        CreateMenu(Estado)
        PrepareForm()

        ' Coordinates are not clamped here; Mesa_ParentChanged clamps them into the parent once
        ' one is assigned.
        Me.Left = Izquierda
        Me.Top = Arriba

        ' Only sizes strictly above the minimum are applied. With the default 0 or with 14, the
        ' control keeps its current size; with 80, the width becomes 80.
        If Ancho > MinWidth Then
            Me.Width = Ancho
        Else
            Ancho = MinWidth
        End If

        If Alto > MinHeight Then
            Me.Height = Alto
        Else
            Alto = MinHeight
        End If
        ' Assigned through the property so the label region is built for the final label size.
        Me.Forma = Forma
    End Sub

    ''' <summary>
    ''' Ajusta la posición y el tamaño del elemento al asignarle un contenedor
    ''' </summary>
    Private Sub Mesa_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ParentChanged
        ' Clamps the element inside its new parent. Example: in a 400-wide parent, Left 420 with
        ' Width 60 becomes Left 340; then 340 + 60 + 3 = 403 exceeds 400, so Width becomes 57.
        If _padre IsNot Nothing Then RemoveHandler _padre.Resize, AddressOf PadreResize
        _padre = Me.Parent
        If Me.Parent IsNot Nothing Then
            If Me.Left < 1 Then Me.Left = 1
            If Me.Top < 1 Then Me.Top = 1
            If Me.Left > Me.Parent.Width Then Me.Left = Me.Parent.Width - Me.Width
            If Me.Top > Me.Parent.Height Then Me.Top = Me.Parent.Height - Me.Height
            If Me.Left + Me.Width + 3 > Me.Parent.Width Then Me.Width = Me.Parent.Width - Me.Left - 3
            If Me.Top + Me.Height + 3 > Me.Parent.Height Then Me.Height = Me.Parent.Height - Me.Top - 3
            CalculatePercents()
            ' The subscription moves from the previous parent to this one, so proportional resizing
            ' follows whichever parent the control is in.
            AddHandler Me.Parent.Resize, AddressOf PadreResize
        End If
    End Sub

    ''' <summary>
    ''' Recalcula los porcentajes del elemento
    ''' </summary>
    Private Sub CalculatePercents()

        ' VB's / produces Double percentages. Example: Height 60 in a 240-high parent gives 25.
        If (Me.Parent IsNot Nothing) Then
            PercentHeight = Me.Height * 100 / Me.Parent.Height
            PercentWidth = Me.Width * 100 / Me.Parent.Width
            PercentLeft = Me.Left * 100 / Me.Parent.Width
            PercentTop = Me.Top * 100 / Me.Parent.Height
        End If
    End Sub

#End Region

#Region "Drag Events"


    ''' <summary>
    ''' BringToFront keeps the dragged element drawn above its siblings; e.X and e.Y are in lbInfo
    ''' coordinates.
    ''' </summary>
    Private Sub lbInfo_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Not _readOnly Then

            Me.BringToFront()
            Dragging = True
            PosX = e.X
            PosY = e.Y
        End If
    End Sub

    Private Sub lbInfo_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Not (_readOnly) Then
            Me.Cursor = Cursors.Hand
            If Dragging Then

                ' Posicion actual, menos la diferencia entre la posicion del mouse y la posicion inicial del control
                ' (para mantener la posicion relativa del mouse con respecto al control)
                Dim l As Integer = Me.Location.X + (e.X - PosX)
                ' Keeps at least 1 px from the parent's left and top and 3 px from its right and
                ' bottom. Example: parent 500 wide, Width 80, computed l 430 gives 430 + 80 + 3 =
                ' 513, so l becomes 417. Because the label moves with the control, e.X - PosX is
                ' the step since the last move.
                If l < 1 Then
                    l = 1
                ElseIf l + Me.Width + 3 > Me.Parent.Width Then
                    l = Me.Parent.Width - Me.Width - 3
                End If
                Dim t As Integer = Me.Location.Y + (e.Y - PosY)
                If t < 1 Then
                    t = 1
                ElseIf t + Me.Height + 3 > Me.Parent.Height Then
                    t = Me.Parent.Height - Me.Height - 3
                End If

                Me.Location = New Point(l, t)
                ' Keeps the companion control attached during the drag.
                If Bolitas IsNot Nothing Then
                    Bolitas.Left = Me.Right + 2
                    Bolitas.Top = Me.Top
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputing the percentages here makes later parent resizes keep the element where it was
    ''' dropped.
    ''' </summary>
    Private Sub lbInfo_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Not (_readOnly) Then

            Dragging = False
            _left_inicial = Me.Left
            _top_inicial = Me.Top
            CalculatePercents()
            RaiseEvent MesaModificada(CurrentID)
        End If
    End Sub

    ''' <summary>
    ''' The menu opens at the click point, expressed in lbInfo coordinates.
    ''' </summary>
    Private Sub lbInfo_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If Not (_readOnly) Then
            cms.Show(lbInfo, e.Location)
        End If
    End Sub

#End Region

#Region "Resize Events"

    Private Sub Mesa_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Empiezo el Resize de acuerdo a lo que haya de donde hice click

        If Not (_readOnly) Then

            ' lbInfo sits BorderSize (6 px) inside the control (see FormatLabel). Only this ring
            ' reaches the control's own mouse events, so the ring resizes and the label drags.
            ' Top and bottom are tested first, so a corner click resizes vertically.
            If e.Y < BorderSize Then
                StartResizing(Lado.Arriba)
            ElseIf e.Y > Me.Height - BorderSize Then
                StartResizing(Lado.Abajo)
            ElseIf e.X < BorderSize Then
                StartResizing(Lado.Izquierda)
            ElseIf e.X > Me.Width - BorderSize Then
                StartResizing(Lado.Derecha)
            End If
        End If
    End Sub

    Private Sub Mesa_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Not (_readOnly) Then
            ' Converts the mouse position to parent coordinates, because the control itself moves
            ' while its top or left edge is being dragged.
            Dim CurrentY As Integer = e.Y + Me.Top
            Dim CurrentX As Integer = e.X + Me.Left


            If Resizing Then
                ' Si estoy redimensionando el UserControl
                ' Calculo las nuevas medidas en cada lado de acuerdo a donde se está moviendo el mouse


                Select Case CurrentSide


                    Case Lado.Arriba

                        ' Top follows the mouse within 1 and InitialTop + InitialHeight -
                        ' MinHeight, so the bottom edge stays fixed. Example: InitialTop 100,
                        ' InitialHeight 60, MinHeight 14 gives a range of 1 to 146; mouse at 120
                        ' gives Top 120 and height 60 - 20 = 40.
                        If CurrentY >= 1 AndAlso CurrentY <= InitialTop + (InitialHeight - MinHeight) Then
                            ' Si esta por debajo del borde superior menos el alto mínimo
                            Me.Top = CurrentY
                        Else
                            If CurrentY < 1 Then
                                Me.Top = 1
                            ElseIf CurrentY > InitialTop + (InitialHeight - MinHeight) Then
                                Me.Top = InitialTop + (InitialHeight - MinHeight)
                            End If
                        End If

                        Dim nuevoAlto As Integer = InitialHeight - (Me.Top - InitialTop)
                        ' The height is applied only if it stays at or above the minimum and does
                        ' not pass the parent's bottom edge.
                        If nuevoAlto >= MinHeight AndAlso nuevoAlto <= Me.Parent.Height - Me.Top Then
                            ' Si en alto nuevo es mayor o igual al mínimo y no sobrepasa hacia abajo el alto del parent, asigno
                            Me.Height = nuevoAlto
                        End If

                    Case Lado.Izquierda

                        ' Mirrors the top-edge case horizontally, keeping the right edge at
                        ' InitialLeft + InitialWidth.
                        If CurrentX >= 1 AndAlso CurrentX <= InitialLeft + (InitialWidth - MinWidth) Then
                            Me.Left = CurrentX
                        Else
                            If CurrentX < 1 Then
                                Me.Left = 1
                            ElseIf CurrentX > InitialLeft + (InitialWidth - MinWidth) Then
                                Me.Left = InitialLeft + (InitialWidth - MinWidth)
                            End If
                        End If

                        Dim nuevoAncho As Integer = InitialWidth - (Me.Left - InitialLeft)
                        If nuevoAncho >= MinWidth AndAlso nuevoAncho <= Me.Parent.Width - Me.Left Then
                            Me.Width = nuevoAncho
                        End If

                    Case Lado.Derecha
                        ' The expression reduces to e.X: with the left edge fixed, the new width
                        ' is the mouse's x inside the control. Example: e.X 90 gives width 90 if
                        ' that fits within parent width - Left - 3.
                        Dim nuevoAncho = InitialWidth + (e.X - InitialWidth)

                        If nuevoAncho >= MinWidth AndAlso nuevoAncho <= Me.Parent.Width - Me.Left - 3 Then
                            Me.Width = nuevoAncho
                        Else
                            If nuevoAncho < MinWidth Then
                                Me.Width = MinWidth
                            ElseIf nuevoAncho > Me.Parent.Width - Me.Left Then
                                Me.Width = Me.Parent.Width - Me.Left - 3
                            End If
                        End If

                    Case Lado.Abajo
                        ' Reduces to e.Y, the mouse's y inside the control, since the top edge is
                        ' fixed.
                        Dim nuevoAlto As Integer = InitialHeight + (e.Y - InitialHeight)
                        If nuevoAlto >= MinHeight AndAlso nuevoAlto <= Me.Parent.Height - Me.Top - 3 Then
                            Me.Height = nuevoAlto
                        Else
                            If nuevoAlto < MinHeight Then
                                Me.Height = MinHeight
                            ElseIf nuevoAlto > Me.Parent.Height - Me.Top Then
                                Me.Height = Me.Parent.Height - Me.Top - 3
                            End If
                        End If
                End Select
            Else
                ' Si no estoy redimensionando el UserControl, cambio el cursor cuando esta por los bordes
                ' El botón no se acciona si se apoya el mouse y luego se arrastra

                Me.Cursor = Cursors.Hand

                ' The horizontal test runs second, so in a corner the cursor ends up as SizeWE.
                If e.Y < BorderSize OrElse e.Y > Me.Height - BorderSize Then
                    Me.Cursor = Cursors.SizeNS
                End If

                If e.X < BorderSize OrElse e.X > Me.Width - BorderSize Then
                    Me.Cursor = Cursors.SizeWE
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' The region is a fixed pixel shape, so it is rebuilt for the new label size. Chair sizes come
    ''' from / and are converted to Integer. Example: label width 88 gives chair width 29, and 100 /
    ''' 2 - 14.5 = 35.5 rounds to 36.
    ''' </summary>
    Private Sub Mesa_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        With lbInfo
            .Height = Me.Height - 2 * BorderSize
            .Width = Me.Width - 2 * BorderSize
            If CurrentShape = FormaElemento.Redonda Then
                SetLabelRegion(.Width, .Height)
            Else
                SetLabelRegion(0, 0)
            End If

            .Font = New Font("Sans Serif", 8, FontStyle.Regular)
        End With

        With lbChairTop
            .Width = lbInfo.Width / 3
            .Left = Me.Width / 2 - lbChairTop.Width / 2
        End With

        With lbChairBottom
            .Width = lbInfo.Width / 3
            .Top = (Me.Height) - lbChairBottom.Height
            .Left = Me.Width / 2 - lbChairBottom.Width / 2
        End With

        With lbChairLeft
            .Height = lbInfo.Height / 3
            .Top = Me.Height / 2 - lbChairLeft.Height / 2
        End With
        With lbChairRight
            .Height = lbInfo.Height / 3
            .Top = Me.Height / 2 - lbChairRight.Height / 2
            .Left = Me.Width - lbChairRight.Width
        End With
        ' Keeps the companion control beside the element and the same height.
        If Bolitas IsNot Nothing Then
            Bolitas.Top = Me.Top
            Bolitas.Left = Me.Right + 2
            Bolitas.Height = Me.Height
        End If
    End Sub

    ''' <summary>
    ''' Only clicks on the border ring reach this handler; the label has its own. It runs after any
    ''' ring press, so percentages and MesaModificada are refreshed even without a real resize.
    ''' </summary>
    Private Sub Mesa_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not (_readOnly) Then
            Resizing = False
            CurrentSide = Lado.Arriba
            _width_inicial = Me.Width
            _height_inicial = Me.Height
            CalculatePercents()
            RaiseEvent MesaModificada(CurrentID)
        End If

    End Sub


#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Da formato al label que representa a la mesa
    ''' </summary>
    ''' <param name="Number">El numero de mesa o taburete</param>
    ''' <param name="Color">El color de la mesa</param>
    ''' <param name="People">La cantidad de personas en la mesa</param>
    ''' <param name="Shape">La forma del elemento</param>
    Private Sub FormatLabel(ByVal Number As Integer, ByVal Color As Color, ByVal People As Integer, ByVal Shape As FormaElemento)

        ' Runs only once, from the constructor, so each label handler is attached a single time.
        CurrentShape = Shape
        CurrentColor = Color
        CurrentNumber = Number
        CurrentPeople = People

        With lbInfo
            .Location = New Point(BorderSize, BorderSize)
            .AutoSize = False
            .BackColor = Color
            ' CInt widens the first byte so the sum is computed as Integer. Example: colour (200,
            ' 200, 50) averages 150, which is above 128, so the text is black.
            If (CInt(.BackColor.R) + .BackColor.G + .BackColor.B) / 3 > 128 Then
                .ForeColor = Drawing.Color.Black
            Else
                .ForeColor = Drawing.Color.White
            End If

            .Height = Me.Height - 2 * BorderSize
            .Width = Me.Width - 2 * BorderSize

            If CurrentShape = FormaElemento.Redonda Then
                SetLabelRegion(.Width, .Height)
            End If
            .TextAlign = ContentAlignment.MiddleCenter

            .Font = New Font("Sans Serif", 8, FontStyle.Regular)
            ' vbCrLf goes in slot 2, so number 5 and 4 diners give "M5" on the first line and "4P"
            ' on the second.
            .Text = String.Format("M{0}{2}{1}P", Number, People, vbCrLf)
            AddHandler .MouseDown, AddressOf lbInfo_MouseDown
            AddHandler .MouseMove, AddressOf lbInfo_MouseMove
            AddHandler .MouseUp, AddressOf lbInfo_MouseUp
            AddHandler .MouseDoubleClick, AddressOf lbInfo_MouseDoubleClick
        End With


        Me.Controls.Add(lbInfo)
    End Sub

    ''' <summary>
    ''' Gives lbInfo a rectangle of its own size with corners rounded by an ellipse of the given
    ''' size. The Gdi32 handle is deleted once the Region has copied it, and the region replaced
    ''' is disposed.
    ''' </summary>
    Private Sub SetLabelRegion(ByVal EllipseWidth As Integer, ByVal EllipseHeight As Integer)
        Dim hRgn As IntPtr = CreateRoundRectRgn(0, 0, lbInfo.Width, lbInfo.Height, EllipseWidth, EllipseHeight)
        Dim previous As Region = lbInfo.Region
        lbInfo.Region = Region.FromHrgn(hRgn)
        DeleteObject(hRgn)
        If previous IsNot Nothing Then previous.Dispose()
    End Sub

    ''' <summary>
    ''' Dibuja las sillas del elemento
    ''' </summary>
    Private Sub Chairs()

        ' Draws 3 px bars of one third of the label size, centred on each side; Mesa_Resize later
        ' re-centres them.
        With lbChairTop
            .Enabled = False
            .Cursor = Cursors.Default
            .BackColor = CurrentColor
            .Width = lbInfo.Width / 3
            .Height = 3
            .Top = 0
            .Left = Me.Width / 2 - lbChairTop.Width / 2
        End With

        With lbChairBottom
            .Enabled = False
            .Cursor = Cursors.Default
            .BackColor = CurrentColor
            .Width = lbInfo.Width / 3
            .Height = 3
            .Top = (Me.Height) - lbChairBottom.Height
            .Left = Me.Width / 2 - lbChairBottom.Width / 2
        End With

        With lbChairLeft
            .Enabled = False
            .Cursor = Cursors.Default
            .BackColor = CurrentColor
            .Width = 3
            .Height = lbInfo.Width / 3
            .Top = Me.Height / 2 - lbChairLeft.Height / 2
            .Left = 0
        End With

        With lbChairRight
            .Enabled = False
            .Cursor = Cursors.Default
            .BackColor = CurrentColor
            .Width = 3
            .Height = lbInfo.Width / 3
            .Top = Me.Height / 2 - lbChairRight.Height / 2
            .Left = Me.Width - lbChairRight.Width
        End With
        Me.Controls.Add(lbChairTop)
        Me.Controls.Add(lbChairBottom)
        Me.Controls.Add(lbChairLeft)
        Me.Controls.Add(lbChairRight)
    End Sub

    ''' <summary>
    ''' Inicia el redimensionado desde el lado indicado
    ''' </summary>
    ''' <param name="Side">El lado desde el que se redimensiona</param>
    Private Sub StartResizing(ByVal Side As Lado)
        ' Captures the bounds that Mesa_MouseMove measures against until Mesa_MouseUp clears
        ' Resizing.
        Resizing = True
        InitialHeight = Me.Height
        InitialWidth = Me.Width
        InitialLeft = Me.Left
        InitialTop = Me.Top
        CurrentSide = Side
    End Sub

    ''' <summary>
    ''' Genera el menú de opciones disponibles
    ''' </summary>
    Private Sub CreateMenu(ByVal Estado As Integer)

        ' Non-empty label text, which means a table, gives the number, diners, state and shape
        ' items; blank text gives only the colour item. MenuChoice dispatches on each item's Tag.
        cms.ShowImageMargin = False
        If Not String.IsNullOrEmpty(lbInfo.Text) Then

            Dim cambiarnumero = cms.Items.Add("Número de mesa")
            cambiarnumero.Tag = 1 'Number
            AddHandler cambiarnumero.Click, AddressOf MenuChoice

            Dim CambiarClientes = cms.Items.Add("Número de comensales")
            CambiarClientes.Tag = 2 'People
            AddHandler CambiarClientes.Click, AddressOf MenuChoice

            Dim MenuEstado As ToolStripMenuItem = CType(cms.Items.Add("Estado"), ToolStripMenuItem)

            Dim reservada = MenuEstado.DropDownItems.Add("Reservada")
            reservada.BackColor = Color.Red
            reservada.ForeColor = Color.White

            reservada.Tag = 8
            AddHandler reservada.Click, AddressOf MenuChoice


            Dim Forma As ToolStripMenuItem = CType(cms.Items.Add("Forma"), ToolStripMenuItem)

            Dim Cuadrada = Forma.DropDownItems.Add("Mesa cuadrada")
            Cuadrada.Tag = 4
            AddHandler Cuadrada.Click, AddressOf MenuChoice

            Dim Redonda = Forma.DropDownItems.Add("Mesa redonda")
            Redonda.Tag = 5
            AddHandler Redonda.Click, AddressOf MenuChoice
        Else
            ' The enum name lowercased gives the item text, for example "Color del muro".
            Dim ColorElemento = cms.Items.Add(String.Format("Color del {0}", CurrentType.ToString.ToLower))
            ColorElemento.Tag = 3
            AddHandler ColorElemento.Click, AddressOf MenuChoice
        End If


        Dim separator As New ToolStripSeparator
        cms.Items.Add(separator)

        Dim duplicar = cms.Items.Add("Duplicar elemento")
        duplicar.Tag = 14 'Duplicate
        AddHandler duplicar.Click, AddressOf MenuChoice

        Dim separator3 As New ToolStripSeparator
        cms.Items.Add(separator3)




        Dim Eliminar = cms.Items.Add("Eliminar")
        ' Delete stays enabled only for Disponible and Finalizada. Sentados, CuentaPedida and
        ' Reservada disable it. The menu is built once here, so setting Estado later does not
        ' change this.
        If Not Estado = EstadoMesa.Disponible And Not Estado = EstadoMesa.Finalizada Then
            'Como no se puede acceder al estado, para que no borre las mesas ocupadas hice que esto solo pase si la mesa esta disponible o terminada
            Eliminar.Enabled = False
        End If
        ' Tags are Integers here, but MenuChoice compares them as strings.
        Eliminar.Tag = 7 'Delete
        AddHandler Eliminar.Click, AddressOf MenuChoice

    End Sub


    ''' <summary>
    ''' Define el tamaño del formulario que se muestra para elegir el número de mesa, 
    ''' cliente o tababurete. Crea todos los controles
    ''' </summary>
    Private Sub PrepareForm()

        ' A borderless 400×300 dialog centred on screen, reused for every number and diners edit;
        ' SaveValue closes it after a save.
        form.Width = 400
        form.Height = 300
        form.StartPosition = FormStartPosition.CenterScreen
        form.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' ComboBox"
        For i As Integer = 1 To 100
            ' Items are boxed Integers, so MenuChoice can preselect the current value by assigning
            ' it to SelectedItem.
            combo.Items.Add(i)
        Next
        combo.Width = 300
        combo.Top = 100
        combo.Left = 50
        combo.Font = New Font("Sans Serif", 20, FontStyle.Regular)
        ' DropDownList forbids typing, so SelectedItem is a listed number or Nothing, which CType
        ' turns into 0.
        combo.DropDownStyle = ComboBoxStyle.DropDownList
        form.Controls.Add(combo)

        ' Button
        button.Text = "Aceptar"
        button.Width = 200
        button.Height = 60
        button.Top = 160
        button.Left = 100
        button.Font = New Font("Sans Serif", 16, FontStyle.Regular)
        AddHandler button.Click, AddressOf SaveValue
        form.Controls.Add(button)
    End Sub

    ''' <summary>
    ''' Genera el evento de guardado luego de elegir un nuevo valor de personas, número de mesa o color.
    ''' </summary>
    Private Sub SaveValue(ByVal sender As Object, ByVal e As EventArgs)
        ' Evento del combo elegido o definitivamente guardado
        Select Case CurrentAction
            ' Rejects a number already used by a sibling element and leaves the dialog open. The
            ' "<> CurrentNumber" test lets the element keep its own number. Example: own 3 with a
            ' sibling at 5; choosing 5 warns, choosing 3 passes.
            Case 1 ' Es un número de mesa
                If Me.Parent IsNot Nothing AndAlso TypeOf Me.Parent Is PanelContenedor Then
                    For Each who As Control In Me.Parent.Controls
                        If TypeOf who Is Mesa Then
                            If (CType(who, Mesa).Numero = CType(combo.SelectedItem, Integer) AndAlso CType(who, Mesa).Numero <> CurrentNumber) Then
                                MessageBox.Show("El número seleccionado ya está ocupado", "Número ocupado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                        End If
                    Next
                End If
                CurrentNumber = CType(combo.SelectedItem, Integer)

            Case 2 ' Es una cantidad de clientes
                Dim comensales As Integer
                Dim aforo As Integer

                ' The new diner count is applied only when the parent is a PanelContenedor;
                ' otherwise the label and the event below still run.
                If Me.Parent IsNot Nothing AndAlso TypeOf Me.Parent Is PanelContenedor Then

                    aforo = CType(Me.Parent, PanelContenedor).Aforo
                    comensales = CType(Me.Parent, PanelContenedor).Comensales
                    CurrentPeople = CType(combo.SelectedItem, Integer)
                End If


        End Select

        ResetLabel()
        ' Raised for both number and diner edits, with the same text.
        RaiseEvent EstadoModificado(ID, "Aforo modificado")


        form.Close()
    End Sub

    ''' <summary>
    ''' Restea el label de acuerdo a los datos ingresados
    ''' </summary>
    Private Sub ResetLabel()

        ' Blank text marks a wall or stool, so only the colours are refreshed for those.
        If Not String.IsNullOrEmpty(lbInfo.Text) Then
            lbInfo.Text = String.Format("M{0}{2}{1}P", CurrentNumber, CurrentPeople, vbCrLf)
        End If

        lbInfo.BackColor = CurrentColor
        'To set Forecolor visible
        If (CInt(lbInfo.BackColor.R) + lbInfo.BackColor.G + lbInfo.BackColor.B) / 3 > 128 Then
            lbInfo.ForeColor = Drawing.Color.Black
        Else
            lbInfo.ForeColor = Drawing.Color.White
        End If
    End Sub

    ''' <summary>
    ''' Recalcula el tamaño de la mesa en caso de modificación en la ventana
    ''' </summary>
    Private Sub PadreResize(ByVal sender As Object, ByVal e As EventArgs)
        ' The percentages are not recomputed here, so repeated parent resizes always scale from
        ' the last user-made placement instead of compounding rounding. Example: PercentWidth 20
        ' in a 650-wide parent gives Width 130.
        If Me.Parent IsNot Nothing Then
            Me.Left = CInt(Math.Round(PercentLeft * Me.Parent.Width / 100, 0))
            Me.Width = CInt(Math.Round(PercentWidth * Me.Parent.Width / 100, 0))
            Me.Top = CInt(Math.Round(PercentTop * Me.Parent.Height / 100, 0))
            Me.Height = CInt(Math.Round(PercentHeight * Me.Parent.Height / 100, 0))

            ' Trims the size so rounding cannot push the element past the parent's right or bottom
            ' edge.
            If (Me.Left + Me.Width > Me.Parent.Width) Then
                Me.Width = Me.Parent.Width - Me.Left
            End If
            If (Me.Top + Me.Height > Me.Parent.Height) Then
                Me.Height = Me.Parent.Height - Me.Top
            End If
        End If
    End Sub

    Private Sub lbInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbInfo.Click
        RaiseEvent MesaSeleccionada(ID, GUID, Numero, Comensales, Estado)

    End Sub


#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Si la mesa tiene 2 o más clientes, la Divide. Si son 2, genera dos de 1. Si son 3, una de 1 y otra de 2 y así.
    ''' </summary>
    Public Sub Divide()

        ' Expects the parent to be a PanelContenedor, since the cast is direct. 0 is even and also
        ' takes this branch. Example: 6 diners leaves this table with 3, and Height 60 becomes 25.
        If Comensales Mod 2 = 0 Then
            Dim Respuesta As Boolean = MessageBox.Show(String.Format("¿Confirma que desea dividir la mesa {0} y generar dos mesas de {1} comensales?", Numero, Comensales / 2), "Confirmar división", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes
            If Respuesta Then
                Comensales = CInt(Comensales / 2)
                Me.Height = CInt(Me.Height / 2 - 5)
                CType(Me.Parent, PanelContenedor).DuplicarMesa(Me, -1)
            End If
        Else
            ' For odd counts this table keeps (n - 1) / 2 diners and the copy is requested with
            ' one more. Example: 7 keeps 3 and passes 4.
            Dim Respuesta As Boolean = MessageBox.Show(String.Format("¿Confirma que desea dividir la mesa {0} y generar una mesa de {1} comensales y otra de {2}?", Numero, CInt((Comensales - 1) / 2), CInt((Comensales - 1) / 2) + 1), "Confirmar división", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes
            If Respuesta Then
                Comensales = CInt((Comensales - 1) / 2)
                Me.Height = CInt(Me.Height / 2 - 5)
                CType(Me.Parent, PanelContenedor).DuplicarMesa(Me, Comensales + 1)
            End If
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Every handler attached by CreateMenu points here; the branch is chosen from the clicked
    ''' item's Tag text.
    ''' </summary>
    Private Sub MenuChoice(ByVal sender As Object, ByVal e As EventArgs)
        Dim option_selected As String = CType(sender, ToolStripMenuItem).Tag.ToString

        If option_selected = "1" Then 'Change desk number
            CurrentAction = 1
            ' Preselects the current value so the dialog opens on it.
            combo.SelectedItem = CurrentNumber
            form.ShowDialog()
        ElseIf option_selected = "2" Then 'Change number of clients
            CurrentAction = 2
            combo.SelectedItem = CurrentPeople
            form.ShowDialog()
        ElseIf option_selected = "3" Then 'Change color
            ' Restricts the colour dialog to its basic palette and starts it on the current
            ' colour.
            cdColors.AllowFullOpen = False
            cdColors.ShowHelp = False

            cdColors.Color = CurrentColor

            If cdColors.ShowDialog = Windows.Forms.DialogResult.OK Then
                CurrentColor = cdColors.Color
                ResetLabel()
            End If
        ElseIf option_selected = "4" Then 'Setting shape to SQUARE
            ' CurrentShape is stored so Mesa_Resize keeps this shape on later resizes; no event is
            ' raised.
            SetLabelRegion(0, 0)
            CurrentShape = FormaElemento.Cuadrada

        ElseIf option_selected = "5" Then 'Setting shape to CIRCLE
            With lbInfo
                SetLabelRegion(.Width, .Height)
                CurrentShape = FormaElemento.Redonda
            End With

        ElseIf option_selected = "7" Then 'Delete
            ' The control removes itself first; the event still reports this instance's ID.
            If MessageBox.Show("¿Seguro que desea eliminar este elemento?", "Eliminar", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Me.Parent.Controls.Remove(Me)
                RaiseEvent MesaBorrada(ID)
            End If
        ElseIf option_selected = "8" Then 'reservada
            ' Recolours and reports the state but leaves the Estado property unchanged.
            If _statusesEnabled = True Then
                CurrentColor = Color.Red
                RaiseEvent EstadoModificado(ID, "Reservada")
                ResetLabel()
            Else
                MessageBox.Show("Función no disponible en esta sección", "Operación no disponible", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        ElseIf option_selected = "9" Then 'disponible
            If _statusesEnabled = True Then
                CurrentColor = Color.Green
                RaiseEvent EstadoModificado(ID, "Disponible")
                ResetLabel()
            Else
                MessageBox.Show("Función no disponible en esta sección", "Operación no disponible", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        ElseIf option_selected = "10" Then 'pendiente de adjudicacion
            CurrentColor = Color.Violet
            RaiseEvent EstadoModificado(ID, "Pendiente de adjudicación")
            ResetLabel()
        ElseIf option_selected = "11" Then 'en espera
            CurrentColor = Color.Yellow
            RaiseEvent EstadoModificado(ID, "En espera")
            ResetLabel()
        ElseIf option_selected = "14" Then 'Duplicate
            ' Only asks for confirmation; the copy itself is left to the DuplicarMesa subscriber.
            Dim Respuesta As Boolean = MessageBox.Show("¿Desea hacer una copia exacta de este elemento?", "Copiar elemento", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes
            If Respuesta Then
                RaiseEvent DuplicarMesa(Me)
            End If
        End If
    End Sub


End Class
