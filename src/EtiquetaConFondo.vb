Public Class EtiquetaConFondo
#Region "Constructor"
    ''' <summary>
    ''' Blue background, white centred text and border are set in InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
