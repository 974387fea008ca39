Namespace Global.Bolitas

    ''' <summary>
    ''' Purchase formats of an ingredient (its FormatoCompra). 0, a null FormatoCompra, matches none.
    ''' </summary>
    Public Enum TipoUnidadesKB
        Pieza = 1
        Fluidos = 2
        Granel1 = 3
        Granel2 = 4
    End Enum

    ''' <summary>
    ''' Narrow strip beside a table: one round dot, from the top, for each course flag that is set.
    ''' </summary>
    Public Class Bolitas
        Inherits System.Windows.Forms.UserControl

        ''' <summary>
        ''' One flag per dot colour, in the order Paint stacks them: white, light blue, orange,
        ''' blue, red, green.
        ''' </summary>
        Private _blanco, _celeste, _naranja, _azul, _roja, _verde As Boolean

        ''' <summary>
        ''' At width 10 each dot is 8 px across; double buffering keeps the repaints from
        ''' flickering.
        ''' </summary>
        Public Sub New()
            Width = 10
            DoubleBuffered = True
        End Sub

        Public Property Blanco() As Boolean
            Get
                Return _blanco
            End Get
            Set(ByVal value As Boolean)
                _blanco = value
                ' Each setter invalidates the control so that it repaints with the new set of
                ' dots.
                Invalidate()
            End Set
        End Property

        Public Property Celeste() As Boolean
            Get
                Return _celeste
            End Get
            Set(ByVal value As Boolean)
                _celeste = value
                Invalidate()
            End Set
        End Property

        Public Property Naranja() As Boolean
            Get
                Return _naranja
            End Get
            Set(ByVal value As Boolean)
                _naranja = value
                Invalidate()
            End Set
        End Property

        Public Property Azul() As Boolean
            Get
                Return _azul
            End Get
            Set(ByVal value As Boolean)
                _azul = value
                Invalidate()
            End Set
        End Property

        Public Property Roja() As Boolean
            Get
                Return _roja
            End Get
            Set(ByVal value As Boolean)
                _roja = value
                Invalidate()
            End Set
        End Property

        Public Property Verde() As Boolean
            Get
                Return _verde
            End Get
            Set(ByVal value As Boolean)
                _verde = value
                Invalidate()
            End Set
        End Property

        Private Sub Bolitas_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
            ' A one-pixel margin on each side means width 10 gives a diameter of 8.
            Dim diametro As Integer = Width - 2
            Dim arriba As Integer = 1
            Dim flags() As Boolean = {_blanco, _celeste, _naranja, _azul, _roja, _verde}
            Dim colores() As Color = {Color.White, Color.LightSkyBlue, Color.Orange, Color.Blue, Color.Red, Color.Green}
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            ' Only set flags are drawn, packed from the top with 2 px gaps and no space kept for
            ' cleared ones. With Blanco and Roja set at width 10, white sits at y 1 and red at y
            ' 11. All six dots need a height of at least 59 px, or the lower ones are cut off.
            For i As Integer = 0 To flags.Length - 1
                If flags(i) Then
                    ' Each brush is disposed as soon as its dot is filled.
                    Using pincel As New SolidBrush(colores(i))
                        e.Graphics.FillEllipse(pincel, 1, arriba, diametro, diametro)
                    End Using
                    arriba += diametro + 2
                End If
            Next
        End Sub

    End Class

End Namespace
