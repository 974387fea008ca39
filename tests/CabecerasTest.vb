''' <summary>
''' Checks the two headers once they are placed on a hosting form. The configuration header titles
''' that form, shows the user and passes the form itself with CierraTodo. The TPV header shows its
''' four names and reports user changes only while CambioAutomatico is off. It raises ToTPV or
''' ToGeneral only for the menu that is not already active. Each handler records the form it
''' receives, so a wrong sender shows up in the asserts.
''' </summary>
Public Class CabecerasTest

    <Fact>
    Public Sub CabeceraConfiguracionTitlesItsFormAndClosesAll()
        Dim cabecera As New CabeceraConfiguracion
        Using form = Host(cabecera)
            ' Titulo is set after hosting and is expected on the form's own caption, not on a
            ' label.
            cabecera.Titulo = "Configuración"
            cabecera.Usuario = "Ana"
            Assert.Equal("Configuración", form.Text)
            Assert.Equal("Ana", Find(Of Etiqueta)(cabecera, "lbUsuario").Text)
            Dim cerrado As Form = Nothing
            AddHandler cabecera.CierraTodo, Sub(f) cerrado = f
            Find(Of BotonGris)(cabecera, "btLogout").PerformClick()
            Assert.Same(form, cerrado)
        End Using
    End Sub

    <Fact>
    Public Sub CabeceraTPVShowsNamesAndReportsPicksAndMenus()
        Dim cabecera As New CabeceraTPV
        Dim panel As New Panel With {.Size = New Size(1100, 200)}
        panel.Controls.Add(cabecera)
        Using form = Host(panel)
            cabecera.NombreTPV = "Barra"
            cabecera.NombreRestaurante = "Casa Pepe"
            cabecera.NombreEmpresa = "Pepe SL"
            cabecera.Sesion = "Sesión 3"
            Assert.Equal("Barra", Find(Of EtiquetaConFondo)(cabecera, "lbTPV").Text)
            Assert.Equal("Casa Pepe", Find(Of EtiquetaConFondoBlanco)(cabecera, "lbEstablecimiento").Text)
            Assert.Equal("Pepe SL", Find(Of EtiquetaConFondoBlanco)(cabecera, "lbEmpresa").Text)
            Assert.Equal("Sesión 3", Find(Of EtiquetaConFondoBlanco)(cabecera, "lbSesion").Text)

            Dim cambios As New List(Of Object)
            ' Records the user when the sender is the host form and records the sender otherwise,
            ' so a wrong form makes the single-item check below fail.
            AddHandler cabecera.CambioDeUsuario, Sub(f, usuario) cambios.Add(If(f Is form, usuario, f))
            Dim camareros As New DataTable
            camareros.Columns.Add("ID", GetType(Integer))
            camareros.Columns.Add("Nombre", GetType(String))
            camareros.Rows.Add(1, "Ana")
            camareros.Rows.Add(2, "Luis")
            ' While CambioAutomatico is on, neither binding the table nor a new selection raises
            ' CambioDeUsuario.
            cabecera.CambioAutomatico = True
            cabecera.Usuarios.DataSource = camareros
            cabecera.Usuarios.SelectedIndex = 1
            Assert.Empty(cambios)
            cabecera.CambioAutomatico = False
            ' Once it is off, picking index 0 raises exactly one event whose user is Ana's bound
            ' row; SelectedValue is the ID and Text is the Nombre.
            cabecera.Usuarios.SelectedIndex = 0
            Assert.Equal(1, cabecera.Usuarios.SelectedValue)
            Assert.Equal("Ana", cabecera.Usuarios.Text)
            Assert.Equal("Ana", CType(Assert.Single(cambios), DataRowView)("Nombre"))

            Dim destinos As New List(Of String)
            AddHandler cabecera.ToTPV, Sub(f) destinos.Add(If(f Is form, "TPV", "otro"))
            AddHandler cabecera.ToGeneral, Sub(f) destinos.Add(If(f Is form, "General", "otro"))
            ' Setting one menu flag clears the other.
            cabecera.EsMenuTPV = True
            Assert.False(cabecera.EsMenuGeneral)
            ' While TPV is active, btMenuTPV does nothing and btMenuGeneral raises ToGeneral.
            ' After the switch to General the reverse holds, so only "General" and then "TPV" are
            ' recorded.
            Find(Of BotonAzul)(cabecera, "btMenuTPV").PerformClick()
            Find(Of BotonAzul)(cabecera, "btMenuGeneral").PerformClick()
            cabecera.EsMenuGeneral = True
            Assert.False(cabecera.EsMenuTPV)
            Find(Of BotonAzul)(cabecera, "btMenuGeneral").PerformClick()
            Find(Of BotonAzul)(cabecera, "btMenuTPV").PerformClick()
            Assert.Equal({"General", "TPV"}, destinos)
        End Using
    End Sub

End Class
