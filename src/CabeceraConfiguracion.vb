''' <summary>
''' Header control that shows a title and a user name, and raises CierraTodo with its containing
''' form when the logout button is clicked. Mostrar is only stored here and has no effect in this
''' class.
''' </summary>
Public Class CabeceraConfiguracion

    Private _mostrar As Boolean = True

    Public Event CierraTodo(ByVal frm As Form)

    Public Property Titulo() As String
        Get
            Return lbTitulo.Text
        End Get
        Set(ByVal value As String)
            lbTitulo.Text = value
            ' FindForm returns Nothing until the control sits on a form, so the form caption is
            ' only synced once the control is hosted.
            If Me.FindForm IsNot Nothing Then
                Me.FindForm.Text = value
            End If
        End Set
    End Property

    Public Property Usuario() As String
        Get
            Return lbUsuario.Text
        End Get
        Set(ByVal value As String)
            lbUsuario.Text = value
        End Set
    End Property

    Public Property Mostrar() As Boolean
        Get
            Return _mostrar
        End Get
        Set(ByVal value As Boolean)
            _mostrar = value
        End Set
    End Property

    Private Sub btLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLogout.Click
        ' Handlers receive Nothing if the control is not on a form.
        RaiseEvent CierraTodo(Me.FindForm)
    End Sub
End Class
