<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mesa
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cdColors = New System.Windows.Forms.ColorDialog()
        Me.SuspendLayout()
        '
        'Mesa
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Name = "Mesa"
        Me.Size = New System.Drawing.Size(40, 40)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cdColors As System.Windows.Forms.ColorDialog

End Class
