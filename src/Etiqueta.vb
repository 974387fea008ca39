Public Class Etiqueta
#Region "Constructor"
    ''' <summary>
    ''' Font and light text colour are set in InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
