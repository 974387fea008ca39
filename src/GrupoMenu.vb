''' <summary>
''' A user control for one menu group, identified by the integer id given to its constructor, with
''' an editable name and a tree of articles and categories. Its buttons and the name box only raise
''' events that carry that id; removing the control from its panel is the only change it makes
''' itself. Items reach the tree only through InsertArticulo and InsertCategoria. Each node is
''' tagged with an Articulo holding the item id, and btQuitar_Click reads that tag back, using the
''' node's image index to tell the two kinds apart.
''' </summary>
Public Class GrupoMenu

    Private _id As Integer = -1

    Public Sub New(ByVal id As Integer)
        MyBase.New()
        InitializeComponent()
        _id = id
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return _id
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the text box directly, with no backing field; setting it does not raise
    ''' UpdateNombre.
    ''' </summary>
    Public Property Nombre() As String
        Get
            Return txtNombreGrupo.Text
        End Get
        Set(ByVal value As String)
            txtNombreGrupo.Text = value
        End Set
    End Property

#Region "EVENTOS"
    Public Event DeleteGrupo(ByVal id As Integer)
    Public Event AddArticulo(ByVal id As Integer)
    Public Event AddCategoria(ByVal id As Integer)
    Public Event UpdateNombre(ByVal id As Integer, ByVal NuevoNombre As String)
    Public Event QuitaArticulo(ByVal id As Integer, ByVal articulo As Integer)
    Public Event QuitaCategoria(ByVal id As Integer, ByVal categoria As Integer)
#End Region

    ''' <summary>
    ''' Producto que se puede seleccionar
    ''' </summary>
    Private Class Articulo
        Private _id As Integer = 0
        Private _nombre As String = String.Empty
        Public Sub New(ByVal id As Integer, ByVal nombre As String)
            MyBase.New()
            _id = id
            _nombre = nombre
        End Sub
        ''' <summary>
        ''' Gives the display name, so the object shows its name wherever it is converted to text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _nombre
        End Function
        Public Property ID() As Integer
            Get
                Return _id
            End Get
            Set(ByVal value As Integer)
                _id = value
            End Set
        End Property
        Public Property Nombre() As String
            Get
                Return _nombre
            End Get
            Set(ByVal value As String)
                _nombre = value
            End Set
        End Property
    End Class

    Private Sub btEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEliminar.Click
        ' The control leaves its parent panel before DeleteGrupo is raised, so handlers run with
        ' it already detached.
        With CType(Me.Parent, Panel)
            .Controls.Remove(Me)
        End With
        RaiseEvent DeleteGrupo(_id)
    End Sub

    Private Sub GrupoMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Focusing and selecting all text lets the user type over the current name right away.
        txtNombreGrupo.Focus()
        txtNombreGrupo.SelectAll()
    End Sub

    Private Sub btPonerArticulo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPonerArticulo.Click
        RaiseEvent AddArticulo(_id)
    End Sub

    Private Sub btPonerCategoria_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPonerCategoria.Click
        RaiseEvent AddCategoria(_id)
    End Sub

    ''' <summary>
    ''' Each key becomes a root node with image 0 named "Articulo" plus the id, for example key 7
    ''' gives "Articulo7". ContainsKey skips ids already shown, so repeated calls add no duplicates;
    ''' an empty dictionary adds nothing.
    ''' </summary>
    Public Sub InsertArticulo(ByVal iArticulo As Dictionary(Of Integer, String))
        Dim articulo As Articulo
        For Each i As Integer In iArticulo.Keys
            articulo = New Articulo(i, iArticulo(i))
            Dim node As New TreeNode(iArticulo(i), 0, 0)
            node.Name = "Articulo" & i
            node.Tag = articulo
            If Not trvArticulos.Nodes.ContainsKey(node.Name) Then
                trvArticulos.Nodes.Add(node)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same as InsertArticulo but with image 1 and the "Categoria" prefix, so article 7 and
    ''' category 7 can both appear. The tag still uses the Articulo class.
    ''' </summary>
    Public Sub InsertCategoria(ByVal iCategoria As Dictionary(Of Integer, String))
        Dim articulo As Articulo
        For Each i As Integer In iCategoria.Keys
            articulo = New Articulo(i, iCategoria(i))
            Dim node As New TreeNode(iCategoria(i), 1, 1)
            node.Name = "Categoria" & i
            node.Tag = articulo
            If Not trvArticulos.Nodes.ContainsKey(node.Name) Then
                trvArticulos.Nodes.Add(node)
            End If
        Next
    End Sub

    Private Sub txtNombreGrupo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombreGrupo.LostFocus
        ' Raised on every loss of focus, even if the text did not change.
        RaiseEvent UpdateNombre(_id, txtNombreGrupo.Text)
    End Sub

    ''' <summary>
    ''' Elimina un articulo del grupo de articulos elegibles para un producto
    ''' de un menu
    ''' </summary>
    Private Sub btQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btQuitar.Click
        ' With no node selected, nothing is raised. The tree itself is not changed here; only the
        ' event is raised.
        If trvArticulos.SelectedNode IsNot Nothing Then
            ' Image index 0 is set only by InsertArticulo; any other index is treated as a
            ' category.
            If trvArticulos.SelectedNode.ImageIndex = 0 Then
                'Es un Articulo
                RaiseEvent QuitaArticulo(_id, CType(trvArticulos.SelectedNode.Tag, Articulo).ID)
            Else
                'Es una categoria
                RaiseEvent QuitaCategoria(_id, CType(trvArticulos.SelectedNode.Tag, Articulo).ID)
            End If
        End If
    End Sub
End Class
