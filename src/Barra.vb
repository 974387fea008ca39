''' <summary>
''' Builds a bar holding a close button and a minimize button, styled alike, and adds both to its
''' Items. Each button's click acts on the form that contains the bar, found through FindForm.
''' TextoBoton reads and writes the close button's caption by finding the item named CloseButton, so
''' it depends on the Name given in the constructor.
''' </summary>
Public Class Barra
#Region "Constructor"
    Sub New()
        MyBase.New()
        InitializeComponent()

        Dim Minimizar As New ToolStripButton()
        Dim Cerrar As New ToolStripButton()

        ' Minimizar
        Minimizar.Name = "MinimizeButton"
        Minimizar.BackColor = Color.FromArgb(42, 37, 43)
        Minimizar.ForeColor = Color.FromArgb(234, 239, 232)
        Minimizar.Text = "Minimizar"
        Minimizar.Font = New Font("Segoe UI", 11)

        ' Cerrar
        Cerrar.Name = "CloseButton"
        Cerrar.BackColor = Color.FromArgb(42, 37, 43)
        Cerrar.ForeColor = Color.FromArgb(234, 239, 232)
        Cerrar.Text = "Cerrar TPV"
        Cerrar.Font = New Font("Segoe UI", 11)

        ' Añadimos los botones a la barra
        Items.Add(Cerrar)
        ' Cerrar is added before Minimizar, so it comes first in Items.
        Items.Add(Minimizar)

        ' Añadimos los eventos de los botones
        AddHandler Minimizar.Click, AddressOf MinimizarVentana
        AddHandler Cerrar.Click, AddressOf CerrarVentana
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Both handlers need the bar to sit on a form, because they work on whatever FindForm returns.
    ''' </summary>
    Private Sub CerrarVentana()
        FindForm.Close()
    End Sub

    Private Sub MinimizarVentana()
        FindForm.WindowState = FormWindowState.Minimized
    End Sub
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Get returns the first CloseButton's text, or an empty string if none exists; Set writes
    ''' every match, and an empty value becomes "Cerrar TPV".
    ''' </summary>
    Property TextoBoton() As String
        Get
            For Each Item In Items
                If TypeOf (Item) Is ToolStripButton AndAlso CType(Item, ToolStripButton).Name = "CloseButton" Then
                    Return CType(Item, ToolStripButton).Text
                End If
            Next
            Return String.Empty
        End Get
        Set(ByVal Value As String)
            If Value = String.Empty Then Value = "Cerrar TPV"
            For Each Item In Items
                If TypeOf (Item) Is ToolStripButton AndAlso CType(Item, ToolStripButton).Name = "CloseButton" Then
                    CType(Item, ToolStripButton).Text = Value
                End If
            Next
        End Set
    End Property
#End Region
End Class
