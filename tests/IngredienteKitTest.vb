Imports Bolitas

Public Class IngredienteKitTest

    ''' <summary>
    ''' One ingredient a row: id, its FormatoCompra and Tipo.
    ''' </summary>
    Private Shared Function Ingredientes(ByVal ParamArray filas()() As Object) As DataTable
        Dim tabla As New DataTable
        For Each columna In {"id", "idIngredienteFormato", "Descripcion", "Tipo", "PrecioPorUnidad", "PrecioPorLitro", "PrecioPorKilo", "FormatoCompra"}
            tabla.Columns.Add(columna)
        Next
        ' Every column except FormatoCompra is untyped. FormatoCompra is Integer, so a DBNull row
        ' gives an ingredient with no purchase format.
        tabla.Columns("FormatoCompra").DataType = GetType(Integer)
        For Each fila In filas
            ' Each given row is id, FormatoCompra and Tipo, and the rest is derived.
            ' idIngredienteFormato is 100 + id, so ingredient 2 gets 102, and the three prices are
            ' fixed.
            tabla.Rows.Add(fila(0), 100 + fila(0), "Ingrediente " & fila(0), fila(2), 1, 2, 3, fila(1))
        Next
        Return tabla
    End Function

    Private Shared Function Unidades() As DataTable
        Dim tabla As New DataTable
        For Each columna In {"id", "Formato", "Kilos", "Litros"}
            tabla.Columns.Add(columna)
        Next
        ' Units 1 to 7 all exist here, so any filtering seen in the combo comes from the
        ' ingredient, not from the table.
        For id As Integer = 1 To 7
            tabla.Rows.Add(id, "Formato " & id, id, id)
        Next
        Return tabla
    End Function

    Private Shared Function Formatos(ByVal kit As IngredienteKit) As Integer()
        Return Find(Of Combo)(kit, "cboFormato").Items.Cast(Of IngredienteKit.TipoFormato).Select(Function(f) f.ID).ToArray()
    End Function

    <Fact>
    Public Sub OffersTheFormatsThatFormatoCompraAllows()
        Dim tabla = Ingredientes({1, TipoUnidadesKB.Pieza, ""}, {2, TipoUnidadesKB.Granel1, ""}, {3, TipoUnidadesKB.Granel2, ""},
                                 {4, TipoUnidadesKB.Fluidos, "Peso"}, {5, TipoUnidadesKB.Fluidos, "Volumen"}, {6, DBNull.Value, ""})
        ' Expected unit ids per ingredient: Pieza gives 1. Granel1, or Fluidos with Tipo "Peso",
        ' gives 3 and 6. Granel2, or Fluidos with "Volumen", gives 2, 5 and 7. A null
        ' FormatoCompra gives none.
        Dim esperados = {({1}), ({3, 6}), ({2, 5, 7}), ({3, 6}), ({2, 5, 7}), (New Integer() {})}
        For id As Integer = 1 To 6
            Assert.Equal(esperados(id - 1), Formatos(New IngredienteKit(0, tabla, Unidades(), Ingrediente:=id)))
        Next
    End Sub

    <Fact>
    Public Sub RowPreselectsSavesOnlyWhenValidAndDeletesWhenSaved()
        Dim tabla = Ingredientes({1, TipoUnidadesKB.Pieza, ""}, {2, TipoUnidadesKB.Granel1, ""})
        ' Row index 2 and IngredienteFormato 102 pick ingredient 2 (102 = 100 + 2) and place the
        ' kit at Top 2 times its height.
        Dim kit As New IngredienteKit(2, tabla, Unidades(), id:=9, IngredienteFormato:=102, Formato:=6, Tipo:=2, CosteAdicional:=1.5D)
        Dim panel As New Panel With {.Width = 800}
        panel.Controls.Add(kit)
        Assert.Equal(2 * kit.Height, kit.Top)
        Dim eventos As New List(Of String)
        AddHandler kit.Guardar, Sub(s) eventos.Add("guardar")
        AddHandler kit.Borrar, Sub(s) eventos.Add("borrar")
        Using form = Host(panel)
            Assert.Equal(2, kit.idIngrediente)
            Assert.Equal(6, kit.Formato)
            Assert.Equal(2, kit.Tipo)
            Assert.Equal(1.5D, kit.CosteAdicional)
            Dim guardar = Find(Of BotonGris)(kit, "btSave")
            Dim unidades = Find(Of CajaTexto)(kit, "txtUnidades")
            ' Saving with an empty quantity and then with "tres" raises nothing; only the numeric
            ' "3" is saved.
            guardar.PerformClick()
            unidades.Text = "tres"
            guardar.PerformClick()
            Assert.Empty(eventos)
            unidades.Text = "3"
            guardar.PerformClick()
            Assert.Equal({"guardar"}, eventos)

            ' Choosing the first Tipo clears the additional cost to 0 and disables its box.
            Find(Of Combo)(kit, "cboTipo").SelectedIndex = 0
            Assert.Equal(0D, kit.CosteAdicional)
            Assert.False(Find(Of CajaTexto)(kit, "txtImporteAdicional").Enabled)

            Dim borrar = Find(Of BotonGris)(kit, "btDelete")
            ' With id 9 the delete button shows; a kit built without an id hides it.
            Assert.True(borrar.Visible)
            borrar.PerformClick()
            Assert.Equal({"guardar", "borrar"}, eventos)
        End Using
        Assert.False(Find(Of BotonGris)(New IngredienteKit(0, tabla, Unidades()), "btDelete").Visible)
    End Sub

End Class
