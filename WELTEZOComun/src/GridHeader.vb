Imports Crisis.Geometry

Namespace WELTEZO.FileTypes

    ''' <summary>
    ''' Cabecera de una malla regular: Nx por Ny nodos numerados desde 1, el nodo (1, 1) en
    ''' (Xlo, Ylo) y el (Nx, Ny) en (Xhi, Yhi); Zlo y Zhi son el menor y el mayor valor.
    ''' Un Zhi de cero o menos se toma como malla sin datos.
    ''' </summary>
    <Serializable()>
    Public Class GridHeader
        Public Nx As Short
        Public Ny As Short
        Public Xlo As Double
        Public Xhi As Double
        Public Ylo As Double
        Public Yhi As Double
        Public Zlo As Double
        Public Zhi As Double

        Public Sub New(ByVal NX As Integer, ByVal NY As Integer, ByVal Xlo As Double, ByVal Xhi As Double,
                       ByVal Ylo As Double, ByVal Yhi As Double, ByVal Zlo As Double, ByVal Zhi As Double)
            Me.Nx = CShort(NX) : Me.Ny = CShort(NY)
            Me.Xlo = Xlo : Me.Xhi = Xhi : Me.Ylo = Ylo : Me.Yhi = Yhi
            Me.Zlo = Zlo : Me.Zhi = Zhi
        End Sub

        ''' <summary> Separación entre nodos en X </summary>
        Public ReadOnly Property Dx() As Double
            Get
                If Nx < 2 Then Return 0
                Return (Xhi - Xlo) / (Nx - 1)
            End Get
        End Property

        ''' <summary> Separación entre nodos en Y </summary>
        Public ReadOnly Property Dy() As Double
            Get
                If Ny < 2 Then Return 0
                Return (Yhi - Ylo) / (Ny - 1)
            End Get
        End Property

        ''' <summary> Verdad si el punto cae dentro del rectángulo de la malla (bordes incluidos) </summary>
        Public Function InsideGrid(ByVal p As PointType) As Boolean
            Return p.x >= Xlo And p.x <= Xhi And p.y >= Ylo And p.y <= Yhi
        End Function

        Public Function ToBoundingBox() As BoundingBox
            Return New BoundingBox(Xlo, Xhi, Ylo, Yhi)
        End Function

        ''' <summary> Coordenadas del nodo (i, j), ambos desde 1 </summary>
        Public Function GetCoordinates(ByVal i As Integer, ByVal j As Integer) As PointType
            Return New PointType(Xlo + (i - 1) * Dx, Ylo + (j - 1) * Dy, 0)
        End Function
    End Class

End Namespace
