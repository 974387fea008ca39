''' <summary>
''' Hosts a GrupoMenu with id 7 beside a TextBox, drives its name box, tree and buttons, and
''' collects each event with its id in one list. The name is reported when the name box loses focus,
''' so the test moves the focus away and pumps messages. The list is cleared first so that focus
''' moves made while showing the form don't count. The final check covers the whole order, after
''' deletion has taken the group off its panel.
''' </summary>
Public Class GrupoMenuTest

    <Fact>
    Public Sub GrupoMenuListsItemsAndReportsEdits()
        Dim panel As New Panel With {.Size = New Size(600, 400)}
        Dim grupo As New GrupoMenu(7)
        panel.Controls.Add(grupo)
        ' A second control to take the focus, so that the name box can lose it.
        Dim otro As New TextBox
        panel.Controls.Add(otro)
        Dim eventos As New List(Of String)
        AddHandler grupo.UpdateNombre, Sub(id, nombre) eventos.Add("nombre " & id & " " & nombre)
        AddHandler grupo.QuitaArticulo, Sub(id, articulo) eventos.Add("quita articulo " & id & " " & articulo)
        AddHandler grupo.QuitaCategoria, Sub(id, categoria) eventos.Add("quita categoria " & id & " " & categoria)
        AddHandler grupo.AddArticulo, Sub(id) eventos.Add("add articulo " & id)
        AddHandler grupo.AddCategoria, Sub(id) eventos.Add("add categoria " & id)
        AddHandler grupo.DeleteGrupo, Sub(id) eventos.Add("borra " & id)
        Using form = Host(panel)
            ' Showing the form already moves the focus that Load gave to the name.
            eventos.Clear()
            grupo.Nombre = "Postres"
            Find(Of CajaTexto)(grupo, "txtNombreGrupo").Focus()
            otro.Focus()
            ' Processes the pending focus messages so the name is reported before the tree is
            ' filled.
            Application.DoEvents()

            grupo.InsertArticulo(New Dictionary(Of Integer, String) From {{11, "Flan"}})
            grupo.InsertCategoria(New Dictionary(Of Integer, String) From {{22, "Helados"}})
            Dim arbol = Find(Of TreeView)(grupo, "trvArticulos")
            ' Articles get image 0 and categories image 1 in the same tree, in insertion order.
            Assert.Equal({0, 1}, {arbol.Nodes(0).ImageIndex, arbol.Nodes(1).ImageIndex})
            Assert.Equal("Helados", arbol.Nodes(1).Text)
            ' Removing the selected node reports its key through the event for its kind: 11 as an
            ' article, 22 as a category.
            For Each nodo As TreeNode In arbol.Nodes
                arbol.SelectedNode = nodo
                Find(Of BotonAzul)(grupo, "btQuitar").PerformClick()
            Next
            Find(Of BotonAzul)(grupo, "btPonerArticulo").PerformClick()
            Find(Of BotonAzul)(grupo, "btPonerCategoria").PerformClick()
            Find(Of BotonGris)(grupo, "btEliminar").PerformClick()
            ' Deleting takes the group off its panel.
            Assert.DoesNotContain(grupo, panel.Controls.Cast(Of Control))
        End Using
        Assert.Equal({"nombre 7 Postres", "quita articulo 7 11", "quita categoria 7 22", "add articulo 7", "add categoria 7", "borra 7"}, eventos)
    End Sub

End Class
