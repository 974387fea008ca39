<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Combo
    Inherits System.Windows.Forms.ComboBox

    'ComboBox overrides dispose to clean up the component list.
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

    'Personalizacion del diseñador
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Font = New Font("Segoe UI", 14)
        BackColor = Color.FromArgb(222, 229, 239)
        ForeColor = Color.FromArgb(54, 69, 88)
        FlatStyle = FlatStyle.Flat
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

End Class
