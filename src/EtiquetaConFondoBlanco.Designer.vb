<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EtiquetaConFondoBlanco
    Inherits System.Windows.Forms.Label

    'Label overrides dispose to clean up the component list.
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
        Font = New Font("Segoe UI", 12)
        BackColor = Color.White
        ForeColor = Color.FromArgb(54, 69, 88)
        BorderStyle = BorderStyle.FixedSingle
        TextAlign = ContentAlignment.MiddleCenter
    End Sub

End Class
