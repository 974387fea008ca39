<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Lista
    Inherits System.Windows.Forms.ListBox

    'Control overrides dispose to clean up the component list. 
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
    'It can be modified using the Windows Form Designer.   Do not modify it 
    'using the code editor. 
    <System.Diagnostics.DebuggerStepThrough()> _
    private sub InitializeComponent()
        components = new System.ComponentModel.Container()

        Me.Font = New Font("Segoe UI", 14, GraphicsUnit.Point)
        Me.BackColor = Color.FromArgb(222, 229, 239)
        Me.ForeColor = Color.FromArgb(54, 69, 88)
        Me.BorderStyle = BorderStyle.None

    end sub
End Class
