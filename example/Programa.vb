''' <summary>
''' A host for the controls: one form with each of them, every event they raise written to the
''' console in one line.
''' </summary>
Module Programa

    ''' <summary>
    ''' Every handler below sends its event to this one console line, so the printed order is the
    ''' order in which the events were raised.
    ''' </summary>
    Private Sub Evento(ByVal texto As String)
        Console.WriteLine(texto)
    End Sub

    ''' <summary>
    ''' Builds a table whose columns are the comma-separated names, taken as they are with no
    ''' trimming and all typed Object, and adds each array as one row with its values placed by
    ''' position; for example "ID,Nombre" with {1, "Ana"} gives one row where ID is 1 and Nombre is
    ''' "Ana".
    ''' </summary>
    Private Function Tabla(ByVal columnas As String, ByVal ParamArray filas()() As Object) As DataTable
        Dim resultado As New DataTable
        For Each columna In columnas.Split(","c)
            resultado.Columns.Add(columna, GetType(Object))
        Next
        For Each fila In filas
            resultado.Rows.Add(fila)
        Next
        Return resultado
    End Function

    Sub Main()
        Dim form As New Form With {.Text = "MisControles", .Size = New Size(1040, 720), .BackColor = Color.FromArgb(54, 69, 88)}

        Dim cabecera As New CabeceraTPV With {.Dock = DockStyle.Top}
        form.Controls.Add(cabecera)
        ' Both strips dock to the top; WinForms docks controls in reverse z-order, so the Barra
        ' added after the header takes the topmost strip and the header sits just below it.
        form.Controls.Add(New Barra With {.Dock = DockStyle.Top})
        cabecera.NombreTPV = "TPV 1"
        cabecera.NombreRestaurante = "Casa Pepe"
        cabecera.NombreEmpresa = "Pepe SL"
        cabecera.Sesion = "Sesión de hoy"
        cabecera.EsMenuTPV = True
        ' While CambioAutomatico is on, binding the user list raises no CambioDeUsuario, as
        ' CabecerasTest checks; it is switched off again so that later picks by the user are
        ' reported.
        cabecera.CambioAutomatico = True
        ' The list shows Nombre and its SelectedValue is the ID, which matches the two columns
        ' built here.
        cabecera.Usuarios.DataSource = Tabla("ID,Nombre", {1, "Ana"}, {2, "Luis"}, {3, "Marta"})
        cabecera.CambioAutomatico = False
        AddHandler cabecera.ToTPV, Sub(f) Evento("ToTPV")
        AddHandler cabecera.ToGeneral, Sub(f) Evento("ToGeneral")
        ' The user passed with the event is the bound row, a DataRowView, so the name is read by
        ' column.
        AddHandler cabecera.CambioDeUsuario, Sub(f, usuario) Evento("CambioDeUsuario " & CType(usuario, DataRowView)("Nombre"))

        ' ID, numero, comensales, Color, forma, GUID, Estado, colorFondo, izquierda, arriba, ancho, alto, pnlAncho, pnlAlto,
        ' Bebidas, Entrantes, Primeros, Segundos, Postres
        Dim fondo = Color.FromArgb(47, 46, 51).ToArgb
        ' The plan is saved at 600x380 (pnlAncho, pnlAlto), the same size as the panel below, so
        ' positions and sizes load unscaled. forma 0 is a square table, 2 a round one, -1 a wall
        ' and 3 a stool. Only tables carry diners, so the panel counts 4+2+6+2+4 = 18 against its
        ' aforo of 40. The five course columns, null, 0 or 1, set the dots beside each table.
        Dim plano = Tabla("ID,numero,comensales,Color,forma,GUID,Estado,colorFondo,izquierda,arriba,ancho,alto,pnlAncho,pnlAlto,Bebidas,Entrantes,Primeros,Segundos,Postres",
                          {1, 1, 4, 0, 0, "m1", 0, fondo, 40, 40, 90, 90, 600, 380, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value},
                          {2, 2, 2, 0, 2, "m2", 1, fondo, 180, 40, 80, 80, 600, 380, 1, 0, 0, DBNull.Value, DBNull.Value},
                          {3, 3, 6, 0, 0, "m3", 2, fondo, 320, 40, 120, 90, 600, 380, 1, 1, 1, 1, 1},
                          {4, 4, 2, 0, 2, "m4", 3, fondo, 40, 200, 80, 80, 600, 380, 1, 1, 1, 1, 1},
                          {5, 5, 4, 0, 0, "m5", 999, fondo, 180, 200, 90, 90, 600, 380, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value},
                          {6, 0, 0, Color.DarkGray.ToArgb, -1, "w6", 0, fondo, 480, 10, 15, 250, 600, 380, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value},
                          {7, 7, 1, Color.SaddleBrown.ToArgb, 3, "t7", 0, fondo, 530, 300, 25, 25, 600, 380, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value})
        Dim panel As New PanelContenedor With {.Location = New Point(10, 170), .Size = New Size(600, 380), .Aforo = 40}
        form.Controls.Add(panel)
        ' The last argument turns on the state colours and the course dots; loading with it off
        ' gives other colours and no dots, as PlanoTest shows.
        panel.LoadPlano(plano, True, False, True)
        AddHandler panel.AforoModificado, Sub() Evento("AforoModificado " & panel.Comensales)
        AddHandler panel.SaveAndReload, Sub() Evento("SaveAndReload")
        AddHandler panel.ClickEnMesa, Sub(guid, numero, comensales, estado) Evento(String.Format("ClickEnMesa {0} M{1} {2}P {3}", guid, numero, comensales, estado))
        AddHandler panel.MesaMarcadaComoDisponible, Sub(guid) Evento("MesaMarcadaComoDisponible " & guid)
        AddHandler panel.MesaTraspasada, Sub(origen, destino, estado) Evento(String.Format("MesaTraspasada {0} {1} {2}", origen, destino, estado))
        ' Each button arms one of the panel's modes, and the tables clicked next complete it: one
        ' table for Disponible, an origin and then a destination for Traspaso, and so on.
        Dim acciones As New Dictionary(Of String, Action) From {
            {"Disponible", AddressOf panel.MesaDisponible}, {"Traspaso", AddressOf panel.Traspaso},
            {"Dividir", AddressOf panel.Dividir}, {"Unir", AddressOf panel.Unir}}
        Dim izquierda As Integer = 10
        ' The buttons step 150 px from x 10 and are 140 px wide, which leaves 10 px gaps: 10, 160,
        ' 310, 460.
        For Each accion In acciones
            Dim boton As New BotonAzul With {.Text = accion.Key, .Location = New Point(izquierda, 560), .Width = 140}
            ' The lambda captures the loop variable; VB gives each For Each pass its own copy, so
            ' each button runs its own action.
            AddHandler boton.Click, Sub() accion.Value.Invoke()
            form.Controls.Add(boton)
            izquierda += 150
        Next

        ' GrupoMenu takes itself off its Panel when deleted.
        Dim grupos As New Panel With {.Location = New Point(630, 170), .Size = New Size(230, 300)}
        form.Controls.Add(grupos)
        ' The 1 passed here is the group id that every GrupoMenu event reports back.
        Dim grupo As New GrupoMenu(1) With {.Nombre = "Postres"}
        grupos.Controls.Add(grupo)
        ' Articles and categories go into the same tree and are told apart by their image index, 0
        ' and 1.
        grupo.InsertArticulo(New Dictionary(Of Integer, String) From {{11, "Flan"}, {12, "Natillas"}})
        grupo.InsertCategoria(New Dictionary(Of Integer, String) From {{21, "Helados"}})
        AddHandler grupo.UpdateNombre, Sub(id, nombre) Evento("UpdateNombre " & id & " " & nombre)
        AddHandler grupo.AddArticulo, Sub(id) Evento("AddArticulo " & id)
        AddHandler grupo.AddCategoria, Sub(id) Evento("AddCategoria " & id)
        AddHandler grupo.QuitaArticulo, Sub(id, articulo) Evento("QuitaArticulo " & id & " " & articulo)
        AddHandler grupo.QuitaCategoria, Sub(id, categoria) Evento("QuitaCategoria " & id & " " & categoria)
        AddHandler grupo.DeleteGrupo, Sub(id) Evento("DeleteGrupo " & id)

        ' FormatoCompra decides which units the kit offers. Pieza allows only id 1. Fluidos with
        ' Tipo "Volumen" allows 2, 5 and 7, the litre-based rows of the unit table below.
        Dim ingredientes = Tabla("id,idIngredienteFormato,Descripcion,Tipo,PrecioPorUnidad,PrecioPorLitro,PrecioPorKilo,FormatoCompra",
                                 {1, 101, "Huevo", "", 0.2D, 0D, 0D, Bolitas.TipoUnidadesKB.Pieza},
                                 {2, 102, "Leche", "Volumen", 0D, 0.9D, 0D, Bolitas.TipoUnidadesKB.Fluidos})
        ' Kilos and Litros give each unit's size in kilos or litres; for example Mililitro is
        ' 0.001 litres. No row has id 4.
        Dim unidades = Tabla("id,Formato,Kilos,Litros", {1, "Unidad", 0D, 0D}, {2, "Litro", 0D, 1D}, {3, "Kilo", 1D, 0D},
                             {5, "Mililitro", 0D, 0.001D}, {6, "Gramo", 0.001D, 0D}, {7, "Centilitro", 0D, 0.01D})
        Dim filas As New Panel With {.Location = New Point(10, 620), .Size = New Size(1000, 30)}
        form.Controls.Add(filas)
        ' Row index 0 puts the kit at Top 0, since Top is the index times the height. A nonzero id
        ' shows its delete button. Formato 5, Mililitro, is one of the units the Fluidos-Volumen
        ' ingredient allows.
        Dim kit As New IngredienteKit(0, ingredientes, unidades, id:=1, Ingrediente:=2, Cantidad:="250", Formato:=5, Tipo:=2, CosteAdicional:=0.5D)
        filas.Controls.Add(kit)
        ' The handler reads the kit's properties when the event fires, so it prints whatever the
        ' user has entered by then.
        AddHandler kit.Guardar, Sub(s) Evento(String.Format("Guardar {0} {1} x{2}", kit.NombreIngrediente, kit.Cantidad, kit.Formato))
        AddHandler kit.Borrar, Sub(s) Evento("Borrar " & kit.ID)

        ' Blocks until the form closes, for instance through the Barra's close button, which
        ' disposes the form.
        Application.Run(form)
    End Sub

End Module
