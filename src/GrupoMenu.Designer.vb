<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GrupoMenu
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GrupoMenu))
        Me.trvArticulos = New System.Windows.Forms.TreeView
        Me.img = New System.Windows.Forms.ImageList(Me.components)
        Me.btPonerCategoria = New MisControles.BotonAzul
        Me.btEliminar = New MisControles.BotonGris
        Me.Etiqueta1 = New MisControles.Etiqueta
        Me.btPonerArticulo = New MisControles.BotonAzul
        Me.Etiqueta2 = New MisControles.Etiqueta
        Me.btQuitar = New MisControles.BotonAzul
        Me.txtNombreGrupo = New MisControles.CajaTexto
        Me.SuspendLayout()
        '
        'trvArticulos
        '
        Me.trvArticulos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvArticulos.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.trvArticulos.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.trvArticulos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.trvArticulos.ImageIndex = 0
        Me.trvArticulos.ImageList = Me.img
        Me.trvArticulos.Location = New System.Drawing.Point(15, 78)
        Me.trvArticulos.Name = "trvArticulos"
        Me.trvArticulos.SelectedImageIndex = 0
        Me.trvArticulos.Size = New System.Drawing.Size(194, 127)
        Me.trvArticulos.TabIndex = 49
        '
        'img
        '
        Me.img.ImageStream = CType(resources.GetObject("img.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.img.TransparentColor = System.Drawing.Color.Transparent
        Me.img.Images.SetKeyName(0, "Bullet.png")
        Me.img.Images.SetKeyName(1, "Carpeta.png")
        '
        'btPonerCategoria
        '
        Me.btPonerCategoria.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btPonerCategoria.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.btPonerCategoria.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btPonerCategoria.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btPonerCategoria.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btPonerCategoria.Location = New System.Drawing.Point(98, 211)
        Me.btPonerCategoria.Name = "btPonerCategoria"
        Me.btPonerCategoria.Size = New System.Drawing.Size(70, 40)
        Me.btPonerCategoria.TabIndex = 48
        Me.btPonerCategoria.Text = "Añadir familia"
        Me.btPonerCategoria.UseVisualStyleBackColor = False
        '
        'btEliminar
        '
        Me.btEliminar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btEliminar.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btEliminar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btEliminar.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btEliminar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btEliminar.Location = New System.Drawing.Point(15, 254)
        Me.btEliminar.Name = "btEliminar"
        Me.btEliminar.Size = New System.Drawing.Size(194, 35)
        Me.btEliminar.TabIndex = 47
        Me.btEliminar.Text = "Eliminar grupo"
        Me.btEliminar.UseVisualStyleBackColor = False
        '
        'Etiqueta1
        '
        Me.Etiqueta1.AutoSize = True
        Me.Etiqueta1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Etiqueta1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Etiqueta1.Location = New System.Drawing.Point(11, 54)
        Me.Etiqueta1.Name = "Etiqueta1"
        Me.Etiqueta1.Size = New System.Drawing.Size(174, 21)
        Me.Etiqueta1.TabIndex = 46
        Me.Etiqueta1.Text = "Artículos seleccionables"
        '
        'btPonerArticulo
        '
        Me.btPonerArticulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btPonerArticulo.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.btPonerArticulo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btPonerArticulo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btPonerArticulo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btPonerArticulo.Location = New System.Drawing.Point(15, 211)
        Me.btPonerArticulo.Name = "btPonerArticulo"
        Me.btPonerArticulo.Size = New System.Drawing.Size(77, 40)
        Me.btPonerArticulo.TabIndex = 45
        Me.btPonerArticulo.Text = "Añadir artículo"
        Me.btPonerArticulo.UseVisualStyleBackColor = False
        '
        'Etiqueta2
        '
        Me.Etiqueta2.AutoSize = True
        Me.Etiqueta2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Etiqueta2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Etiqueta2.Location = New System.Drawing.Point(11, -5)
        Me.Etiqueta2.Name = "Etiqueta2"
        Me.Etiqueta2.Size = New System.Drawing.Size(139, 21)
        Me.Etiqueta2.TabIndex = 40
        Me.Etiqueta2.Text = "Nombre del grupo"
        '
        'btQuitar
        '
        Me.btQuitar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btQuitar.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btQuitar.BackgroundImage = CType(resources.GetObject("btQuitar.BackgroundImage"), System.Drawing.Image)
        Me.btQuitar.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btQuitar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btQuitar.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btQuitar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btQuitar.Location = New System.Drawing.Point(174, 205)
        Me.btQuitar.Name = "btQuitar"
        Me.btQuitar.Size = New System.Drawing.Size(35, 52)
        Me.btQuitar.TabIndex = 44
        Me.btQuitar.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btQuitar.UseVisualStyleBackColor = False
        '
        'txtNombreGrupo
        '
        Me.txtNombreGrupo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNombreGrupo.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.txtNombreGrupo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNombreGrupo.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.txtNombreGrupo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.txtNombreGrupo.Location = New System.Drawing.Point(15, 19)
        Me.txtNombreGrupo.Margin = New System.Windows.Forms.Padding(6)
        Me.txtNombreGrupo.Name = "txtNombreGrupo"
        Me.txtNombreGrupo.Size = New System.Drawing.Size(194, 33)
        Me.txtNombreGrupo.TabIndex = 41
        '
        'GrupoMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.Controls.Add(Me.trvArticulos)
        Me.Controls.Add(Me.btPonerCategoria)
        Me.Controls.Add(Me.btEliminar)
        Me.Controls.Add(Me.Etiqueta1)
        Me.Controls.Add(Me.btPonerArticulo)
        Me.Controls.Add(Me.Etiqueta2)
        Me.Controls.Add(Me.btQuitar)
        Me.Controls.Add(Me.txtNombreGrupo)
        Me.Name = "GrupoMenu"
        Me.Size = New System.Drawing.Size(222, 289)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btPonerArticulo As MisControles.BotonAzul
    Friend WithEvents Etiqueta2 As MisControles.Etiqueta
    Friend WithEvents btQuitar As MisControles.BotonAzul
    Friend WithEvents txtNombreGrupo As MisControles.CajaTexto
    Friend WithEvents Etiqueta1 As MisControles.Etiqueta
    Friend WithEvents btEliminar As MisControles.BotonGris
    Friend WithEvents btPonerCategoria As MisControles.BotonAzul
    Friend WithEvents trvArticulos As System.Windows.Forms.TreeView
    Friend WithEvents img As System.Windows.Forms.ImageList

End Class
