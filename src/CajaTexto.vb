Public Class CajaTexto
#Region "Constructor"
    ''' <summary>
    ''' Colours, font and borderless style are set in InitializeComponent.
    ''' </summary>
    Sub New()
        InitializeComponent()
    End Sub
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Each word of Tag names a check: NUMBERS, any text must be numeric; EMPTY, the text must
    ''' not be empty. No Tag is always valid.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            For Each check As String In Split(CStr(Tag))
                If check = "NUMBERS" AndAlso Text <> String.Empty AndAlso Not IsNumeric(Text) Then Return False
                If check = "EMPTY" AndAlso Text = String.Empty Then Return False
            Next
            Return True
        End Get
    End Property
#End Region

#Region "Métodos"
    Private Sub Validar(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged
        If IsValid Then
            BackColor = Color.FromArgb(222, 229, 239)
        Else
            BackColor = Color.LightCoral
        End If
    End Sub
#End Region
End Class
