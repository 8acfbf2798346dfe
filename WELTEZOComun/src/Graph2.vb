Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Namespace Crisis.Graph2

    ''' <summary>
    ''' Un bitmap de Width x Height pixels que representa el rectángulo lógico Zoom (Y hacia arriba).
    ''' </summary>
    Public Class GraficaWELTEZO
        Public BM As Bitmap
        Public Zoom As BoundingBox
        Public Fuente As Font
        Public EscalaPixels As Rectangle

        Public Sub New(ByVal zoom As BoundingBox, ByVal width As Integer, ByVal height As Integer, ByVal fondo As Color, ByVal fuente As Font)
            Me.Zoom = zoom
            Me.Fuente = fuente
            EscalaPixels = New Rectangle(0, 0, width, height)
            BM = New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(BM)
                g.Clear(fondo)
            End Using
        End Sub

        ''' <summary> X lógica del centro de la columna de pixels i (desde 0) </summary>
        Public Function PixToLogX(ByVal i As Integer) As Double
            Return Zoom.Xmin + (i + 0.5) * (Zoom.Xmax - Zoom.Xmin) / EscalaPixels.Width
        End Function

        ''' <summary> Y lógica del centro de la fila de pixels j (desde 0, de arriba abajo) </summary>
        Public Function PixToLogY(ByVal j As Integer) As Double
            Return Zoom.Ymax - (j + 0.5) * (Zoom.Ymax - Zoom.Ymin) / EscalaPixels.Height
        End Function
    End Class

    ''' <summary>
    ''' Escala de colores: reparte los colores de Colores a lo largo del intervalo Zlo..Zhi.
    ''' </summary>
    Public Class ColorStructure
        Public Colores() As Color = {Color.Blue, Color.Cyan, Color.Lime, Color.Yellow, Color.Red}

        Public Function GetColor(ByVal valor As Double, ByVal zhi As Double, ByVal zlo As Double) As Color
            Dim t As Double = 0
            If zhi > zlo Then t = Math.Min(Math.Max((valor - zlo) / (zhi - zlo), 0), 1)
            Dim pos As Double = t * (Colores.Length - 1)
            Dim k As Integer = Math.Min(CInt(Math.Floor(pos)), Colores.Length - 2)
            Dim f As Double = pos - k
            Dim c1 As Color = Colores(k), c2 As Color = Colores(k + 1)
            Return Color.FromArgb(CInt(c1.R + (CInt(c2.R) - c1.R) * f), CInt(c1.G + (CInt(c2.G) - c1.G) * f), CInt(c1.B + (CInt(c2.B) - c1.B) * f))
        End Function
    End Class

    ''' <summary> Curva de puntos (X, Y) numerados desde 1 </summary>
    Public Class Curva
        Public Ancho As Integer = 1
        Public Color As Color = Color.Black
        Private mvarX() As Double = {0}
        Private mvarY() As Double = {0}

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Toma los puntos 1..n de los vectores (la posición 0 no se usa); n = 0 toma hasta el final.
        ''' </summary>
        Public Sub SetValues(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer)
            If n <= 0 Then n = Math.Min(UBound(x), UBound(y))
            ReDim mvarX(n) : ReDim mvarY(n)
            Array.Copy(x, mvarX, n + 1)
            Array.Copy(y, mvarY, n + 1)
        End Sub

        Public ReadOnly Property NumPuntos() As Integer
            Get
                Return UBound(mvarX)
            End Get
        End Property

        Default Public ReadOnly Property X(ByVal i As Integer) As Double
            Get
                Return mvarX(i)
            End Get
        End Property

        Public ReadOnly Property Y(ByVal i As Integer) As Double
            Get
                Return mvarY(i)
            End Get
        End Property
    End Class

    ''' <summary> Malla que se dibuja coloreada con la escala Ce </summary>
    Public Class Malla
        Public grd As ModGRN
        Public Ce As New ColorStructure
    End Class

End Namespace
