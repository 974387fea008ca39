Public Class EtiquetaConFondoBlanco
#Region "Constructor"
    ''' <summary>
    ''' White background, dark centred text and border are set in InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
