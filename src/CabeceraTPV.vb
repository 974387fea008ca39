''' <summary>
''' Header control for a point-of-sale screen that shows terminal, restaurant, company and session
''' names in labels, marks which of two menu buttons is active, and raises events so the host form
''' can switch views or react to a new user chosen in the combo. The menu state lives only in the
''' buttons' colors, which the EsMenu getters read back. The _cambioAutomatico flag silences
''' CambioDeUsuario while code, not the user, changes the combo. Each event passes the form that
''' contains the header, from FindForm.
''' </summary>
Public Class CabeceraTPV

    Public Event ToTPV(ByVal frm As Form)
    Public Event ToGeneral(ByVal frm As Form)
    Public Event ToZonas(ByVal frm As Form)
    Public Event CambioDeUsuario(ByVal frm As Form, ByVal NuevoUsuario As Object)

    ''' <summary>
    ''' While True, selection changes in cboCamarero raise no CambioDeUsuario; Load sets it around
    ''' its binding setup, and callers can set it through CambioAutomatico while filling or
    ''' selecting items from code.
    ''' </summary>
    Private _cambioAutomatico As Boolean = False

    Private Sub CabeceraTPV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        _cambioAutomatico = True

        cboCamarero.ValueMember = "ID"
        cboCamarero.DisplayMember = "Nombre"

        _cambioAutomatico = False

    End Sub

    Public Property CambioAutomatico() As Boolean
        Get
            Return _cambioAutomatico
        End Get

        Set(ByVal value As Boolean)
            _cambioAutomatico = value
        End Set
    End Property


    Public Property NombreTPV() As String
        Get
            Return lbTPV.Text
        End Get
        Set(ByVal NuevoValor As String)
            lbTPV.Text = NuevoValor
        End Set
    End Property

    Public Property NombreRestaurante() As String
        Get
            Return lbRestaurante.Text
        End Get
        Set(ByVal NuevoValor As String)
            lbRestaurante.Text = NuevoValor
            ' The restaurant name is shown in two labels, but the getter reads only lbRestaurante.
            lbEstablecimiento.Text = NuevoValor
        End Set
    End Property

    Public Property NombreEmpresa() As String
        Get
            Return lbEmpresa.Text
        End Get
        Set(ByVal NuevoValor As String)
            lbEmpresa.Text = NuevoValor
        End Set
    End Property

    Public Property Sesion() As String
        Get
            Return lbSesion.Text
        End Get
        Set(ByVal NuevoValor As String)
            lbSesion.Text = NuevoValor
        End Set
    End Property

    Public Property Usuarios() As Combo
        Get
            Return cboCamarero
        End Get
        Set(ByVal value As Combo)
            ' The new combo takes the old one's place on the header, and assigning the WithEvents
            ' field moves the SelectedIndexChanged handler to it.
            value.Bounds = cboCamarero.Bounds
            pnlHeader.Controls.Remove(cboCamarero)
            pnlHeader.Controls.Add(value)
            cboCamarero = value
        End Set
    End Property

    Public Property EsMenuTPV() As Boolean
        Get
            ' The getter compares the back color with the highlight color, so both setter branches
            ' and this check must keep using the same color values.
            If btMenuTPV.BackColor = Color.FromArgb(92, 133, 166) Then

                Return True

            Else

                Return False

            End If
        End Get
        Set(ByVal NuevoValor As Boolean)
            ' True highlights this button and dims btMenuGeneral; False only dims this button, so
            ' both buttons can end up dimmed.
            If NuevoValor Then

                btMenuTPV.BackColor = Color.FromArgb(92, 133, 166)
                btMenuTPV.ForeColor = Color.White
                btMenuGeneral.BackColor = Color.FromArgb(222, 229, 239)
                btMenuGeneral.ForeColor = Color.FromArgb(54, 69, 88)

            Else
                btMenuTPV.BackColor = Color.FromArgb(222, 229, 239)
                btMenuTPV.ForeColor = Color.FromArgb(54, 69, 88)
            End If
        End Set
    End Property

    Public Property EsMenuGeneral() As Boolean
        Get
            If btMenuGeneral.BackColor = Color.FromArgb(92, 133, 166) Then

                Return True

            Else

                Return False

            End If
        End Get
        Set(ByVal NuevoValor As Boolean)
            If NuevoValor Then

                btMenuGeneral.BackColor = Color.FromArgb(92, 133, 166)
                btMenuGeneral.ForeColor = Color.White
                btMenuTPV.BackColor = Color.FromArgb(222, 229, 239)
                btMenuTPV.ForeColor = Color.FromArgb(54, 69, 88)

            Else
                btMenuGeneral.BackColor = Color.FromArgb(222, 229, 239)
                btMenuGeneral.ForeColor = Color.FromArgb(54, 69, 88)
            End If
        End Set
    End Property

    Private Sub btMenuTPV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMenuTPV.Click
        ' A click on the already highlighted menu raises nothing, and a click never recolors the
        ' buttons, so the host must set EsMenuTPV or EsMenuGeneral after handling ToTPV.
        If Not Me.EsMenuTPV Then
            RaiseEvent ToTPV(Me.FindForm)
        End If
    End Sub

    Private Sub btMenuGeneral_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMenuGeneral.Click
        ' Same rule as the TPV button: no event if already active, no recoloring here.
        If Not Me.EsMenuGeneral Then
            RaiseEvent ToGeneral(Me.FindForm)
        End If
    End Sub

    Private Sub cboCamarero_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCamarero.SelectedIndexChanged

        If Not _cambioAutomatico Then
            ' When the selection is cleared, for example to index -1, SelectedItem is Nothing and
            ' no user change is reported.
            If Not cboCamarero.SelectedItem Is Nothing Then
                RaiseEvent CambioDeUsuario(Me.FindForm, cboCamarero.SelectedItem)
            End If
        End If

    End Sub
End Class
