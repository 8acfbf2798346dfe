Partial Public Class Triangulo
    ''' <summary> Verdad si el punto cae dentro del triángulo en el plano X-Y (el borde cuenta como dentro)</summary>
    Public Function InsideTriangulo(ByVal P As PointType) As Boolean
        Dim d1, d2, d3 As Double
        d1 = (P.x - V2.x) * (V1.y - V2.y) - (V1.x - V2.x) * (P.y - V2.y)
        d2 = (P.x - V3.x) * (V2.y - V3.y) - (V2.x - V3.x) * (P.y - V3.y)
        d3 = (P.x - V1.x) * (V3.y - V1.y) - (V3.x - V1.x) * (P.y - V1.y)
        Return Not ((d1 < 0 Or d2 < 0 Or d3 < 0) And (d1 > 0 Or d2 > 0 Or d3 > 0))
    End Function
End Class
