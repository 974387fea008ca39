''' <summary>
''' Checks the look each themed control gets from its constructor, and that BotonAzul greys when
''' disabled. It also checks that Barra's button text falls back to "Cerrar TPV" and that its
''' buttons minimize and close the hosting form. Finally it checks how CajaTexto validates by the
''' words in its Tag. Claro and Oscuro are the light and dark theme colours the asserts compare
''' against.
''' </summary>
Public Class ControlesTest

    Private ReadOnly Claro As Color = Color.FromArgb(222, 229, 239)
    Private ReadOnly Oscuro As Color = Color.FromArgb(54, 69, 88)

    <Fact>
    Public Sub ThemedControlsShowTheirLook()
        Dim agrupador As New Agrupador
        Assert.Equal(FlatStyle.Flat, agrupador.FlatStyle)
        Assert.Equal(Claro, agrupador.ForeColor)
        Dim gris As New BotonGris
        Assert.Equal(Color.FromArgb(178, 178, 178), gris.BackColor)
        Assert.Equal(35, gris.Height)
        Assert.Equal(PictureBoxSizeMode.Zoom, New Imagen().SizeMode)
        Dim lista As New Lista
        Assert.Equal(Claro, lista.BackColor)
        Assert.Equal(BorderStyle.None, lista.BorderStyle)
        Dim etiqueta As New Etiqueta
        Assert.Equal(12.0F, etiqueta.Font.Size)
        Assert.Equal(Claro, etiqueta.ForeColor)
        Dim conFondo As New EtiquetaConFondo
        Assert.Equal(Color.FromArgb(92, 133, 166), conFondo.BackColor)
        Assert.Equal(Color.White, conFondo.ForeColor)
        Assert.Equal(ContentAlignment.MiddleCenter, conFondo.TextAlign)
        Dim blanco As New EtiquetaConFondoBlanco
        Assert.Equal(Color.White, blanco.BackColor)
        Assert.Equal(Oscuro, blanco.ForeColor)
        Assert.Equal(BorderStyle.FixedSingle, blanco.BorderStyle)
        Dim combo As New Combo
        Assert.Equal(ComboBoxStyle.DropDownList, combo.DropDownStyle)
        Assert.Equal(FlatStyle.Flat, combo.FlatStyle)
        Assert.Equal(Claro, combo.BackColor)
        Dim caja As New CajaTexto
        Assert.Equal(BorderStyle.None, caja.BorderStyle)
        Assert.Equal(14.0F, caja.Font.Size)
    End Sub

    <Fact>
    Public Sub BotonAzulGreysWhenDisabled()
        Dim boton As New BotonAzul
        boton.Enabled = False
        ' Disabling switches the colour to grey and enabling restores the light colour, so the
        ' colour follows Enabled both ways.
        Assert.Equal(Color.FromArgb(134, 134, 134), boton.BackColor)
        boton.Enabled = True
        Assert.Equal(Claro, boton.BackColor)
    End Sub

    <Fact>
    Public Sub BarraRenamesAndClosesItsForm()
        Dim barra As New Barra
        barra.TextoBoton = "Salir"
        Assert.Equal("Salir", barra.TextoBoton)
        ' An empty text is not kept; the getter reports the default "Cerrar TPV".
        barra.TextoBoton = String.Empty
        Assert.Equal("Cerrar TPV", barra.TextoBoton)
        ' Without a window manager Xvfb cannot iconify a shown window: minimize before it shows.
        Dim form As New Form
        form.Controls.Add(barra)
        ' The minimize item sets the parent form's WindowState. The close item, once the form is
        ' shown, leaves the form disposed.
        CType(barra.Items("MinimizeButton"), ToolStripButton).PerformClick()
        Assert.Equal(FormWindowState.Minimized, form.WindowState)
        form.Show()
        CType(barra.Items("CloseButton"), ToolStripButton).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub CajaTextoChecksWhatItsTagNames()
        ' Both checks apply here. "12" passes, "doce" fails NUMBERS, and an empty text passes
        ' NUMBERS but fails EMPTY. Each text change reruns the validation that sets BackColor.
        Dim caja As New CajaTexto With {.Tag = "NUMBERS EMPTY"}
        caja.Text = "12"
        Assert.True(caja.IsValid)
        Assert.Equal(Claro, caja.BackColor)
        caja.Text = "doce"
        Assert.False(caja.IsValid)
        Assert.Equal(Color.LightCoral, caja.BackColor)
        caja.Text = String.Empty
        Assert.False(caja.IsValid)
        ' Changing Tag does not recolour the box; IsValid is worked out when it is read, so the
        ' colour stays LightCoral until the text changes again.
        caja.Tag = "NUMBERS"
        Assert.True(caja.IsValid)
        ' With no Tag, CStr gives an empty string whose split matches neither check, so any text
        ' is valid and the next text change restores the light colour.
        caja.Tag = Nothing
        caja.Text = "doce"
        Assert.True(caja.IsValid)
        Assert.Equal(Claro, caja.BackColor)
    End Sub

End Class
