Imports Bolitas

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CabeceraConfiguracion
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CabeceraConfiguracion))
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.gbLogout = New System.Windows.Forms.GroupBox()
        Me.lbTitulo = New System.Windows.Forms.Label()
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.lbUsuario = New MisControles.Etiqueta()
        Me.btLogout = New MisControles.BotonGris()
        Me.pnlHeader.SuspendLayout()
        Me.gbLogout.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.Controls.Add(Me.gbLogout)
        Me.pnlHeader.Controls.Add(Me.lbTitulo)
        Me.pnlHeader.Controls.Add(Me.pbLogo)
        Me.pnlHeader.Controls.Add(Me.pnlTop)
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(1024, 133)
        Me.pnlHeader.TabIndex = 9
        '
        'gbLogout
        '
        Me.gbLogout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLogout.BackColor = System.Drawing.Color.Transparent
        Me.gbLogout.Controls.Add(Me.lbUsuario)
        Me.gbLogout.Controls.Add(Me.btLogout)
        Me.gbLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbLogout.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.gbLogout.ForeColor = System.Drawing.Color.White
        Me.gbLogout.Location = New System.Drawing.Point(761, 3)
        Me.gbLogout.Name = "gbLogout"
        Me.gbLogout.Size = New System.Drawing.Size(251, 114)
        Me.gbLogout.TabIndex = 9
        Me.gbLogout.TabStop = False
        '
        'lbTitulo
        '
        Me.lbTitulo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbTitulo.BackColor = System.Drawing.Color.Transparent
        Me.lbTitulo.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.lbTitulo.ForeColor = System.Drawing.Color.White
        Me.lbTitulo.Location = New System.Drawing.Point(190, 3)
        Me.lbTitulo.Name = "lbTitulo"
        Me.lbTitulo.Size = New System.Drawing.Size(565, 124)
        Me.lbTitulo.TabIndex = 8
        Me.lbTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbLogo
        '
        Me.pbLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbLogo.Image = CType(resources.GetObject("pbLogo.Image"), System.Drawing.Image)
        Me.pbLogo.Location = New System.Drawing.Point(12, 17)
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
        'lbUsuario
        '
        Me.lbUsuario.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.lbUsuario.ForeColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lbUsuario.Location = New System.Drawing.Point(6, 20)
        Me.lbUsuario.Name = "lbUsuario"
        Me.lbUsuario.Size = New System.Drawing.Size(239, 32)
        Me.lbUsuario.TabIndex = 12
        Me.lbUsuario.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btLogout
        '
        Me.btLogout.BackColor = System.Drawing.Color.FromArgb(CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(178, Byte), Integer))
        Me.btLogout.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btLogout.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btLogout.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btLogout.Location = New System.Drawing.Point(71, 58)
        Me.btLogout.Name = "btLogout"
        Me.btLogout.Size = New System.Drawing.Size(109, 35)
        Me.btLogout.TabIndex = 11
        Me.btLogout.Text = "Salir"
        Me.btLogout.UseVisualStyleBackColor = False
        '
        'CabeceraConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "CabeceraConfiguracion"
        Me.Size = New System.Drawing.Size(1024, 133)
        Me.pnlHeader.ResumeLayout(False)
        Me.gbLogout.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents gbLogout As System.Windows.Forms.GroupBox
    Friend WithEvents lbUsuario As Global.MisControles.Etiqueta
    Friend WithEvents btLogout As Global.MisControles.BotonGris
    Friend WithEvents lbTitulo As System.Windows.Forms.Label
    Friend WithEvents pbLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTop As System.Windows.Forms.Panel

End Class
