''' <summary>
''' Initializes its components on construction and adds no behaviour of its own.
''' </summary>
Public Class BotonGris
#Region "Constructor"
    Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
