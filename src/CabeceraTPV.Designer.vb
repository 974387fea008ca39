<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CabeceraTPV
    Inherits System.Windows.Forms.UserControl

    'UserControl1 reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CabeceraTPV))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lbTPV = New MisControles.EtiquetaConFondo()
        Me.lbRestaurante = New MisControles.EtiquetaConFondo()
        Me.btMenuTPV = New MisControles.BotonAzul()
        Me.lbSesion = New MisControles.EtiquetaConFondoBlanco()
        Me.lbEstablecimiento = New MisControles.EtiquetaConFondoBlanco()
        Me.lbEmpresa = New MisControles.EtiquetaConFondoBlanco()
        Me.btMenuGeneral = New MisControles.BotonAzul()
        Me.cboCamarero = New MisControles.Combo()
        Me.pnlHeader.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.pnlHeader.Controls.Add(Me.SplitContainer1)
        Me.pnlHeader.Controls.Add(Me.pbLogo)
        Me.pnlHeader.Controls.Add(Me.btMenuTPV)
        Me.pnlHeader.Controls.Add(Me.lbSesion)
        Me.pnlHeader.Controls.Add(Me.lbEstablecimiento)
        Me.pnlHeader.Controls.Add(Me.lbEmpresa)
        Me.pnlHeader.Controls.Add(Me.btMenuGeneral)
        Me.pnlHeader.Controls.Add(Me.cboCamarero)
        Me.pnlHeader.Controls.Add(Me.pnlTop)
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(1024, 133)
        Me.pnlHeader.TabIndex = 54
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(205, 40)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lbTPV)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbRestaurante)
        Me.SplitContainer1.Size = New System.Drawing.Size(324, 23)
        Me.SplitContainer1.SplitterDistance = 160
        Me.SplitContainer1.TabIndex = 17
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(12, 31)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(172, 98)
        Me.pbLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbLogo.TabIndex = 7
        Me.pbLogo.TabStop = False
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.BackColor = System.Drawing.Color.White
        Me.pnlTop.Location = New System.Drawing.Point(-25, 130)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(1074, 1)
        Me.pnlTop.TabIndex = 6
        '
        'lbTPV
        '
        Me.lbTPV.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.lbTPV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTPV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbTPV.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lbTPV.ForeColor = System.Drawing.Color.White
        Me.lbTPV.Location = New System.Drawing.Point(0, 0)
        Me.lbTPV.Name = "lbTPV"
        Me.lbTPV.Size = New System.Drawing.Size(160, 23)
        Me.lbTPV.TabIndex = 8
        Me.lbTPV.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbRestaurante
        '
        Me.lbRestaurante.BackColor = System.Drawing.Color.FromArgb(CType(CType(92, Byte), Integer), CType(CType(133, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.lbRestaurante.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbRestaurante.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbRestaurante.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lbRestaurante.ForeColor = System.Drawing.Color.White
        Me.lbRestaurante.Location = New System.Drawing.Point(0, 0)
        Me.lbRestaurante.Name = "lbRestaurante"
        Me.lbRestaurante.Size = New System.Drawing.Size(160, 23)
        Me.lbRestaurante.TabIndex = 9
        Me.lbRestaurante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btMenuTPV
        '
        Me.btMenuTPV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMenuTPV.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.btMenuTPV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btMenuTPV.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btMenuTPV.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btMenuTPV.Location = New System.Drawing.Point(535, 40)
        Me.btMenuTPV.Name = "btMenuTPV"
        Me.btMenuTPV.Size = New System.Drawing.Size(135, 69)
        Me.btMenuTPV.TabIndex = 16
        Me.btMenuTPV.Text = "Menú TPV"
        Me.btMenuTPV.UseVisualStyleBackColor = False
        '
        'lbSesion
        '
        Me.lbSesion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSesion.BackColor = System.Drawing.Color.White
        Me.lbSesion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSesion.Font = New System.Drawing.Font("Segoe UI", 8.5!)
        Me.lbSesion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lbSesion.Location = New System.Drawing.Point(817, 85)
        Me.lbSesion.Name = "lbSesion"
        Me.lbSesion.Size = New System.Drawing.Size(195, 23)
        Me.lbSesion.TabIndex = 15
        Me.lbSesion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbEstablecimiento
        '
        Me.lbEstablecimiento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEstablecimiento.BackColor = System.Drawing.Color.White
        Me.lbEstablecimiento.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbEstablecimiento.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lbEstablecimiento.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lbEstablecimiento.Location = New System.Drawing.Point(817, 62)
        Me.lbEstablecimiento.Name = "lbEstablecimiento"
        Me.lbEstablecimiento.Size = New System.Drawing.Size(195, 24)
        Me.lbEstablecimiento.TabIndex = 14
        Me.lbEstablecimiento.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbEmpresa
        '
        Me.lbEmpresa.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbEmpresa.BackColor = System.Drawing.Color.White
        Me.lbEmpresa.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbEmpresa.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lbEmpresa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.lbEmpresa.Location = New System.Drawing.Point(817, 40)
        Me.lbEmpresa.Name = "lbEmpresa"
        Me.lbEmpresa.Size = New System.Drawing.Size(195, 23)
        Me.lbEmpresa.TabIndex = 13
        Me.lbEmpresa.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btMenuGeneral
        '
        Me.btMenuGeneral.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btMenuGeneral.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.btMenuGeneral.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btMenuGeneral.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btMenuGeneral.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btMenuGeneral.Location = New System.Drawing.Point(669, 40)
        Me.btMenuGeneral.Name = "btMenuGeneral"
        Me.btMenuGeneral.Size = New System.Drawing.Size(134, 69)
        Me.btMenuGeneral.TabIndex = 12
        Me.btMenuGeneral.Text = "Menú General"
        Me.btMenuGeneral.UseVisualStyleBackColor = False
        '
        'cboCamarero
        '
        Me.cboCamarero.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCamarero.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.cboCamarero.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCamarero.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboCamarero.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.cboCamarero.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.cboCamarero.FormattingEnabled = True
        Me.cboCamarero.Location = New System.Drawing.Point(205, 75)
        Me.cboCamarero.Name = "cboCamarero"
        Me.cboCamarero.Size = New System.Drawing.Size(324, 33)
        Me.cboCamarero.TabIndex = 10
        '
        'CabeceraTPV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "CabeceraTPV"
        Me.Size = New System.Drawing.Size(1024, 133)
        Me.pnlHeader.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents btMenuTPV As MisControles.BotonAzul
    Friend WithEvents lbSesion As MisControles.EtiquetaConFondoBlanco
    Friend WithEvents lbEstablecimiento As MisControles.EtiquetaConFondoBlanco
    Friend WithEvents lbEmpresa As MisControles.EtiquetaConFondoBlanco
    Friend WithEvents btMenuGeneral As MisControles.BotonAzul
    Friend WithEvents cboCamarero As MisControles.Combo
    Friend WithEvents lbRestaurante As MisControles.EtiquetaConFondo
    Friend WithEvents lbTPV As MisControles.EtiquetaConFondo
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

End Class
