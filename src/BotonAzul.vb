''' <summary>
''' Switches its background between grey and light tones as it is disabled or enabled.
''' </summary>
Public Class BotonAzul
#Region "Constructor"
    Sub New()
        InitializeComponent()
    End Sub
#End Region
#Region "Métodos"
    ''' <summary>
    ''' Runs on each EnabledChanged, so the colour follows every Enabled change.
    ''' </summary>
    Private Sub EnableDisable(ByVal sender As Object, ByVal e As EventArgs) Handles Me.EnabledChanged
        If Not Enabled Then
            ' Desactivado
            BackColor = Color.FromArgb(134, 134, 134)
        Else
            ' Activado
            BackColor = Color.FromArgb(222, 229, 239)
        End If
    End Sub
#End Region
End Class
