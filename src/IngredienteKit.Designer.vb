<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IngredienteKit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IngredienteKit))
        Me.pnlContainer = New System.Windows.Forms.Panel()
        Me.btDelete = New MisControles.BotonGris()
        Me.btSave = New MisControles.BotonGris()
        Me.txtImporteAdicional = New MisControles.CajaTexto()
        Me.cboTipo = New MisControles.Combo()
        Me.cboFormato = New MisControles.Combo()
        Me.txtUnidades = New MisControles.CajaTexto()
        Me.cboIngredientes = New MisControles.Combo()
        Me.Etiqueta7 = New MisControles.Etiqueta()
        Me.pnlContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlContainer
        '
        Me.pnlContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.pnlContainer.Controls.Add(Me.btDelete)
        Me.pnlContainer.Controls.Add(Me.btSave)
        Me.pnlContainer.Controls.Add(Me.txtImporteAdicional)
        Me.pnlContainer.Controls.Add(Me.cboTipo)
        Me.pnlContainer.Controls.Add(Me.cboFormato)
        Me.pnlContainer.Controls.Add(Me.txtUnidades)
        Me.pnlContainer.Controls.Add(Me.cboIngredientes)
        Me.pnlContainer.Controls.Add(Me.Etiqueta7)
        Me.pnlContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlContainer.Name = "pnlContainer"
        Me.pnlContainer.Size = New System.Drawing.Size(739, 24)
        Me.pnlContainer.TabIndex = 1
        '
        'btDelete
        '
        Me.btDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDelete.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btDelete.Image = CType(resources.GetObject("btDelete.Image"), System.Drawing.Image)
        Me.btDelete.Location = New System.Drawing.Point(706, -5)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(33, 33)
        Me.btDelete.TabIndex = 7
        Me.btDelete.UseVisualStyleBackColor = False
        Me.btDelete.Visible = False
        '
        'btSave
        '
        Me.btSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btSave.Font = New System.Drawing.Font("Segoe UI", 14.0!)
        Me.btSave.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.btSave.Image = CType(resources.GetObject("btSave.Image"), System.Drawing.Image)
        Me.btSave.Location = New System.Drawing.Point(677, 1)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(20, 20)
        Me.btSave.TabIndex = 6
        Me.btSave.UseVisualStyleBackColor = False
        '
        'txtImporteAdicional
        '
        Me.txtImporteAdicional.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImporteAdicional.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.txtImporteAdicional.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtImporteAdicional.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtImporteAdicional.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.txtImporteAdicional.Location = New System.Drawing.Point(602, 0)
        Me.txtImporteAdicional.Margin = New System.Windows.Forms.Padding(6)
        Me.txtImporteAdicional.Name = "txtImporteAdicional"
        Me.txtImporteAdicional.Size = New System.Drawing.Size(44, 23)
        Me.txtImporteAdicional.TabIndex = 4
        Me.txtImporteAdicional.Tag = "NUMBERS"
        Me.txtImporteAdicional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboTipo
        '
        Me.cboTipo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTipo.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.cboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboTipo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboTipo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.cboTipo.FormattingEnabled = True
        Me.cboTipo.Location = New System.Drawing.Point(516, 0)
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Size = New System.Drawing.Size(85, 23)
        Me.cboTipo.TabIndex = 3
        '
        'cboFormato
        '
        Me.cboFormato.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFormato.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.cboFormato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormato.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboFormato.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboFormato.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.cboFormato.FormattingEnabled = True
        Me.cboFormato.Location = New System.Drawing.Point(435, 0)
        Me.cboFormato.Name = "cboFormato"
        Me.cboFormato.Size = New System.Drawing.Size(80, 23)
        Me.cboFormato.TabIndex = 2
        '
        'txtUnidades
        '
        Me.txtUnidades.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnidades.BackColor = System.Drawing.Color.LightCoral
        Me.txtUnidades.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtUnidades.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txtUnidades.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.txtUnidades.Location = New System.Drawing.Point(392, 0)
        Me.txtUnidades.Margin = New System.Windows.Forms.Padding(6)
        Me.txtUnidades.Name = "txtUnidades"
        Me.txtUnidades.Size = New System.Drawing.Size(42, 23)
        Me.txtUnidades.TabIndex = 1
        Me.txtUnidades.Tag = "NUMBERS EMPTY"
        Me.txtUnidades.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboIngredientes
        '
        Me.cboIngredientes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboIngredientes.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.cboIngredientes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIngredientes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cboIngredientes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cboIngredientes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(88, Byte), Integer))
        Me.cboIngredientes.FormattingEnabled = True
        Me.cboIngredientes.Location = New System.Drawing.Point(3, 0)
        Me.cboIngredientes.Name = "cboIngredientes"
        Me.cboIngredientes.Size = New System.Drawing.Size(388, 23)
        Me.cboIngredientes.TabIndex = 0
        '
        'Etiqueta7
        '
        Me.Etiqueta7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Etiqueta7.AutoSize = True
        Me.Etiqueta7.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Etiqueta7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.Etiqueta7.Location = New System.Drawing.Point(644, 1)
        Me.Etiqueta7.Name = "Etiqueta7"
        Me.Etiqueta7.Size = New System.Drawing.Size(19, 21)
        Me.Etiqueta7.TabIndex = 5
        Me.Etiqueta7.Text = "€"
        '
        'IngredienteKit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlContainer)
        Me.Name = "IngredienteKit"
        Me.Size = New System.Drawing.Size(739, 24)
        Me.pnlContainer.ResumeLayout(False)
        Me.pnlContainer.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents Etiqueta7 As MisControles.Etiqueta
    Friend WithEvents txtImporteAdicional As MisControles.CajaTexto
    Friend WithEvents cboTipo As MisControles.Combo
    Friend WithEvents cboFormato As MisControles.Combo
    Friend WithEvents txtUnidades As MisControles.CajaTexto
    Friend WithEvents cboIngredientes As MisControles.Combo
    Friend WithEvents btSave As MisControles.BotonGris
    Friend WithEvents btDelete As MisControles.BotonGris

End Class
