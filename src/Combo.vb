Public Class Combo
#Region "Constructor"
    ''' <summary>
    ''' Colours, flat style and drop-down list style are set in InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region
End Class
