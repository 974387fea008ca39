Imports System.Reflection

Public Class PlanoTest

    ''' <summary>
    ''' forma codes in the plan table: 0 is a table, -1 a wall and 3 a stool. The value 2, used
    ''' directly below, gives a round table.
    ''' </summary>
    Private Const Mesa_ As Integer = 0, Muro As Integer = -1, Taburete As Integer = 3

    ''' <summary>
    ''' A saved plan drawn on a 500x300 panel; each row: ID (also its number), forma, Estado,
    ''' left, top, width, height, diners, then Bebidas, Entrantes, Primeros, Segundos and Postres.
    ''' </summary>
    Private Shared Function Plano(ByVal ParamArray filas()() As Object) As DataTable
        Dim tabla As New DataTable
        For Each columna In {"ID", "numero", "comensales", "Color", "forma", "GUID", "Estado", "colorFondo", "izquierda", "arriba",
                             "ancho", "alto", "pnlAncho", "pnlAlto", "Bebidas", "Entrantes", "Primeros", "Segundos", "Postres"}
            tabla.Columns.Add(columna, GetType(Object))
        Next
        For Each f In filas
            ' Course values start at index 8 and are padded with DBNull to exactly five; {…, 4, 0,
            ' 1} gives Bebidas 0, Entrantes 1 and three nulls.
            Dim platos = f.Skip(8).Concat(Enumerable.Repeat(Of Object)(DBNull.Value, 5)).Take(5)
            ' The ID doubles as the number, and the GUID is "g" plus the ID, for example "g1".
            ' Every row is saved for a 500x300 panel.
            tabla.Rows.Add({f(0), f(0), f(7), Color.Blue.ToArgb, f(1), "g" & f(0), f(2), Color.Black.ToArgb, f(3), f(4), f(5), f(6), 500, 300}.Concat(platos).ToArray())
        Next
        Return tabla
    End Function

    Private Shared Function Panel(ByVal plano As DataTable, Optional ByVal showColors As Boolean = True) As PanelContenedor
        ' The panel is twice the saved 500x300 size, so every loaded position and size doubles.
        Dim contenedor As New PanelContenedor With {.Size = New Size(1000, 600)}
        contenedor.LoadPlano(plano, True, False, showColors)
        Return contenedor
    End Function

    Private Shared Function MesaNumero(ByVal panel As PanelContenedor, ByVal numero As Integer) As Mesa
        ' Walls and stools can share a number with a table, so only table elements are matched.
        Return panel.Controls.OfType(Of Mesa).First(Function(m) m.Numero = numero AndAlso m.Tipo = Mesa.TipoElemento.Mesa)
    End Function

    Private Shared Sub Click(ByVal mesa As Mesa)
        ' Raises OnClick on the table's first child, its label.
        Raise(mesa.Controls(0), "OnClick")
    End Sub

    ''' <summary>
    ''' Opens the table's menu with a double click and chooses the item with this text.
    ''' </summary>
    Private Shared Function Menu(ByVal mesa As Mesa, ByVal texto As String) As ToolStripMenuItem
        ' A two-click mouse event opens the menu. The menu is held in a private field, so it is
        ' read by reflection to check that it is shown.
        Raise(mesa.Controls(0), "OnMouseDoubleClick", Mouse(5, 5, 2))
        Dim cms = CType(GetType(Mesa).GetField("cms", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(mesa), ContextMenuStrip)
        Assert.True(cms.Visible)
        Dim items = cms.Items.OfType(Of ToolStripMenuItem)
        ' Searches the top-level items and their direct submenus only.
        Return items.Concat(items.SelectMany(Function(i) i.DropDownItems.OfType(Of ToolStripMenuItem))).First(Function(i) i.Text = texto)
    End Function

    Private Shared Function Numero(ByVal valor As Integer) As Action(Of Form)
        ' Answers the number dialog by picking valor in its first ComboBox and pressing Aceptar.
        Return Sub(dialogo)
                   All(Of ComboBox)(dialogo)(0).SelectedItem = valor
                   Press(dialogo, "Aceptar")
               End Sub
    End Function

    <Fact>
    Public Sub LoadPlanoScalesTheSavedPlanWithColoursAndDots()
        Dim tabla = Plano({1, Mesa_, 1, 50, 40, 60, 50, 4, 0, 1}, {2, Muro, 0, 200, 10, 10, 100, 0},
                          {3, Taburete, 0, 300, 100, 10, 10, 1}, {4, 2, 2, 400, 200, 40, 40, 2, 1, 1, 1, 1, 1})
        Dim contenedor = Panel(tabla)
        Dim mesa1 = MesaNumero(contenedor, 1)
        ' Table 1, saved at 50,40 with size 60x50, doubles to 100,80 with size 120x100.
        Assert.Equal(New Rectangle(100, 80, 120, 100), mesa1.Bounds)
        Assert.Equal(Mesa.FormaElemento.Cuadrada, mesa1.Forma)
        ' Estado 1 and Estado 2 each get their own colour, checked here and for table 4.
        Assert.Equal(Color.FromArgb(82, 176, 193), mesa1.Color)
        Assert.Equal("M1" & vbCrLf & "4P", mesa1.Controls(0).Text)
        Assert.Equal({Mesa.TipoElemento.Mesa, Mesa.TipoElemento.Muro, Mesa.TipoElemento.Taburete, Mesa.TipoElemento.Mesa},
                     contenedor.Controls.OfType(Of Mesa).Select(Function(m) m.Tipo).ToArray())
        Assert.Equal(Mesa.FormaElemento.Redonda, MesaNumero(contenedor, 4).Forma)
        Assert.Equal(Color.FromArgb(210, 134, 21), MesaNumero(contenedor, 4).Color)
        ' Walls and stools carry no diners, whatever the row says.
        Assert.Equal(6, contenedor.Comensales)

        Dim pendiente = mesa1.Bolitas
        ' The dot strip sits 2 px to the right of its table.
        Assert.Equal(mesa1.Right + 2, pendiente.Left)
        ' Bebidas 0 with Entrantes 1 shows only the white dot, while table 4, with all five
        ' courses at 1, shows only green. The dots therefore do not map one to one onto the set
        ' columns.
        Assert.Equal({True, False, False, False, False, False}, {pendiente.Blanco, pendiente.Celeste, pendiente.Naranja, pendiente.Azul, pendiente.Roja, pendiente.Verde})
        Dim servida = MesaNumero(contenedor, 4).Bolitas
        Assert.Equal({False, False, False, False, False, True}, {servida.Blanco, servida.Celeste, servida.Naranja, servida.Azul, servida.Roja, servida.Verde})

        ' Reloading disposes the old tables and their dots. Without the fourth argument, table 1's
        ' colour changes and no dots are added.
        contenedor.LoadPlano(tabla, True, False)
        Assert.True(mesa1.IsDisposed AndAlso pendiente.IsDisposed)
        Assert.Equal(Color.FromArgb(0, 115, 44), MesaNumero(contenedor, 1).Color)
        Assert.Empty(contenedor.Controls.OfType(Of Bolitas.Bolitas))
    End Sub

    <Fact>
    Public Sub AddingElementsGrowsAforoAndDuplicatingStopsAtIt()
        Dim contenedor As New PanelContenedor With {.Size = New Size(1000, 600)}
        ' Adding a table raises Aforo to fit its diners, 4 here; the wall and the stool add none.
        contenedor.AddMesa(4)
        contenedor.AddMuro()
        contenedor.AddTaburete()
        Assert.Equal(4, contenedor.Aforo)
        Assert.Equal(4, contenedor.Comensales)
        Dim mesa1 = MesaNumero(contenedor, 1)
        Using form = Host(contenedor)
            ' A copy would bring the diners to 8, over the aforo of 4, so a warning is shown and
            ' nothing is added.
            Assert.Equal({"Aforo máximo superado"}, Answering(Sub() contenedor.DuplicarMesa(mesa1), AddressOf Ok))
            Assert.Equal(3, contenedor.Controls.Count)
            contenedor.Aforo = 20
            ' With room, the copy gets the next number, 2, keeps the same 4 diners and sits 5 px
            ' below the original.
            contenedor.DuplicarMesa(mesa1)
            Dim copia = MesaNumero(contenedor, 2)
            Assert.Equal(mesa1.Bottom + 5, copia.Top)
            Assert.Equal(4, copia.Comensales)
            Assert.Equal(8, contenedor.Comensales)

            ' After a deletion a new element still gets an ID no other element has.
            Dim muro = contenedor.Controls.OfType(Of Mesa).First(Function(m) m.Tipo = Mesa.TipoElemento.Muro)
            Answering(Sub() Menu(muro, "Eliminar").PerformClick(), AddressOf Yes)
            contenedor.AddMesa(2)
            Dim ids = contenedor.Controls.OfType(Of Mesa).Select(Function(m) m.ID).ToArray()
            Assert.Equal(ids.Distinct(), ids)
        End Using
    End Sub

    <Fact>
    Public Sub MesaIsDraggedResizedAndKeepsItsProportions()
        Dim contenedor As New PanelContenedor With {.Size = New Size(1000, 600)}
        contenedor.AddMesa(4)
        Dim mesa1 = MesaNumero(contenedor, 1)
        ' A new table starts at 1,1 with size 180x180.
        Assert.Equal(New Rectangle(1, 1, 180, 180), mesa1.Bounds)
        Using form = Host(contenedor)
            Dim etiqueta = mesa1.Controls(0)
            Raise(etiqueta, "OnMouseDown", Mouse(10, 10))
            ' The 2000 px drag to the right is clamped, so the table ends 3 px short of the right
            ' edge: 1000 - 180 - 3 = 817. The 50 px move down gives y 1 + 50 = 51.
            Raise(etiqueta, "OnMouseMove", Mouse(2010, 60))
            Raise(etiqueta, "OnMouseUp", Mouse(2010, 60))
            Assert.Equal(New Point(1000 - 180 - 3, 51), mesa1.Location)
            Dim forma = etiqueta.Region
            Raise(mesa1, "OnMouseDown", Mouse(90, 178))
            ' Dragging the bottom edge to y 100 leaves a height of 100.
            Raise(mesa1, "OnMouseMove", Mouse(90, 100))
            Raise(mesa1, "OnMouseUp", Mouse(90, 100))
            Assert.Equal(100, mesa1.Height)
            ' The resize gave the label a new shape and released the old one.
            Assert.Throws(Of ArgumentException)(Function() forma.Clone())
            contenedor.Width = 500
            ' Halving the panel's width scales only x and width: 817 becomes 408 and 180 becomes
            ' 90. y and height stay, since the panel's height did not change.
            Assert.Equal(New Rectangle(408, 51, 90, 100), mesa1.Bounds)
        End Using
    End Sub

    <Fact>
    Public Sub MesaMenuChangesTheTable()
        Dim contenedor = Panel(Plano({1, Mesa_, 0, 10, 10, 40, 40, 4}, {2, Mesa_, 1, 100, 10, 40, 40, 2}))
        contenedor.Aforo = 100
        Dim mesa1 = MesaNumero(contenedor, 1), mesa2 = MesaNumero(contenedor, 2)
        Dim eventos As New List(Of String)
        AddHandler mesa1.EstadoModificado, Sub(id, estado) eventos.Add(estado)
        AddHandler mesa1.MesaSeleccionada, Sub(id, guid, n, c, estado) eventos.Add("seleccionada " & guid)
        Using form = Host(contenedor)
            ' Choosing 2, already held by table 2, shows "Número ocupado". After Ok the number
            ' dialog reopens and 5 is accepted. The dialogs are listed by caption, and the number
            ' dialog's caption is empty.
            Assert.Equal({"", "Número ocupado", ""}, Answering(Sub() Menu(mesa1, "Número de mesa").PerformClick(), Numero(2), AddressOf Ok, Numero(5)))
            Assert.Equal(5, mesa1.Numero)
            ' Setting 6 diners updates the label to M5 and 6P.
            Answering(Sub() Menu(mesa1, "Número de comensales").PerformClick(), Numero(6))
            Assert.Equal("M5" & vbCrLf & "6P", mesa1.Controls(0).Text)
            Menu(mesa1, "Reservada").PerformClick()
            Assert.Equal(Color.Red, mesa1.Color)
            Menu(mesa1, "Mesa redonda").PerformClick()
            Assert.Equal(Mesa.FormaElemento.Redonda, mesa1.Forma)
            ' A plain click with no mode armed selects the table and raises MesaSeleccionada with
            ' its GUID.
            Click(mesa1)
            Answering(Sub() Menu(mesa1, "Duplicar elemento").PerformClick(), AddressOf Yes)
            ' The copy gets number 6, the next after 5, and keeps the 6 diners.
            Assert.Equal(6, MesaNumero(contenedor, 6).Comensales)
            ' Eliminar is disabled on table 2.
            Assert.False(Menu(mesa2, "Eliminar").Enabled)
            Answering(Sub() Menu(mesa1, "Eliminar").PerformClick(), AddressOf Yes)
            Assert.DoesNotContain(mesa1, contenedor.Controls.Cast(Of Control))
        End Using
        ' Only table 1's events are recorded, in the order they were raised.
        Assert.Equal({"Aforo modificado", "Aforo modificado", "Reservada", "seleccionada g1"}, eventos)
    End Sub

    <Fact>
    Public Sub TableActionsFollowTheClicks()
        ' Table 1 is Sentados (Estado 1) and table 2 is Disponible (0); tables 3 and 4 are in
        ' states 3 and 2.
        Dim contenedor = Panel(Plano({1, Mesa_, 1, 10, 10, 40, 80, 4}, {2, Mesa_, 0, 100, 10, 40, 40, 2},
                                     {3, Mesa_, 3, 200, 10, 40, 40, 2}, {4, Mesa_, 2, 300, 10, 40, 40, 2}))
        contenedor.Aforo = 100
        Dim mesas = Enumerable.Range(1, 4).Select(Function(n) MesaNumero(contenedor, n)).ToArray()
        Dim eventos As New List(Of String)
        AddHandler contenedor.ClickEnMesa, Sub(guid, n, c, estado) eventos.Add("click " & guid & " " & estado.ToString)
        AddHandler contenedor.MesaMarcadaComoDisponible, Sub(guid) eventos.Add("disponible " & guid)
        AddHandler contenedor.MesaTraspasada, Sub(origen, destino, estado) eventos.Add("traspaso " & origen & " " & destino)
        AddHandler contenedor.SaveAndReload, Sub() eventos.Add("guardar")
        Using form = Host(contenedor)
            ' With no mode armed, a click reports the table through ClickEnMesa.
            Click(mesas(0))
            contenedor.MesaDisponible()
            ' Arming a mode shows a single prompt label on the panel.
            Assert.Equal("Selecciona Mesa", contenedor.Controls.OfType(Of EtiquetaConFondoBlanco).Single().Text)
            ' Table 3 is marked available. Table 2 already is available and table 1 is still
            ' seated, so each is answered with a message instead.
            Click(mesas(2))
            contenedor.MesaDisponible()
            Assert.Equal({"Mesa disponible"}, Answering(Sub() Click(mesas(1)), AddressOf Ok))
            contenedor.MesaDisponible()
            Assert.Equal({"Mesa no finalizada"}, Answering(Sub() Click(mesas(0)), AddressOf Ok))

            contenedor.Traspaso()
            Click(mesas(0))
            ' Choosing the same table as both origin and destination is refused.
            Assert.Equal({"Error de mesa"}, Answering(Sub() Click(mesas(0)), AddressOf Ok))
            contenedor.Traspaso()
            Click(mesas(1))
            ' A transfer from table 2 to table 4 is refused as well.
            Assert.Equal({"Error de mesa"}, Answering(Sub() Click(mesas(3)), AddressOf Ok))
            contenedor.Traspaso()
            Click(mesas(0))
            ' The confirmed transfer from table 1 to table 2 moves the seating across: table 1
            ' becomes available and table 2 seated.
            Assert.Equal({"Confirmar traspaso"}, Answering(Sub() Click(mesas(1)), AddressOf Yes))
            Assert.Equal({Mesa.EstadoMesa.Disponible, Mesa.EstadoMesa.Sentados}, {mesas(0).Estado, mesas(1).Estado})

            contenedor.Unir()
            Click(mesas(3))
            ' Joining table 3 to table 4 is refused.
            Assert.Equal({"Las mesas no están disponibles"}, Answering(Sub() Click(mesas(2)), AddressOf Ok))
            contenedor.Unir()
            Click(mesas(3))
            ' Joining table 1 onto table 4 removes table 1 and adds its 4 diners to table 4's 2,
            ' giving 6.
            Answering(Sub() Click(mesas(0)), AddressOf Yes)
            Assert.DoesNotContain(mesas(0), contenedor.Controls.Cast(Of Control))
            Assert.Equal(6, mesas(3).Comensales)

            contenedor.Dividir()
            ' Dividing table 2's 2 diners leaves 1 there and creates table 5, the next number,
            ' with the other 1.
            Answering(Sub() Click(mesas(1)), AddressOf Yes)
            Assert.Equal(1, mesas(1).Comensales)
            Assert.Equal(1, MesaNumero(contenedor, 5).Comensales)
        End Using
        ' Each completed transfer, join and split raises SaveAndReload once, which gives the three
        ' "guardar" after the transfer.
        Assert.Equal({"click g1 Sentados", "disponible g3", "traspaso g1 g2", "guardar", "guardar", "guardar"}, eventos)
    End Sub

End Class
