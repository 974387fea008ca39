''' <summary>
''' Styling and the ListBox base class are declared in the designer file.
''' </summary>
Public Class Lista
    Sub New()
        InitializeComponent()
    End Sub
End Class
