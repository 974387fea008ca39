''' <summary>
''' Control whose constructor only runs InitializeComponent, adding no behavior.
''' </summary>
Public Class Imagen

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

End Class
