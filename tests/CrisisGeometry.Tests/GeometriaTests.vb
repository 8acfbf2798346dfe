Imports Crisis.Geometry
Imports Xunit

Public Class GeometriaTests

    <Fact>
    Public Sub DistanciaDeUnSitioAUnTriangulo()
        ' A right triangle with legs of 4 along x and y in the plane z = 0, with vertices (0,0),
        ' (4,0) and (0,4). Both distance cases below rely on these vertices.
        Dim T As Triangulo = Triangulo.LlenaConVertices(New PointType(0, 0, 0), New PointType(4, 0, 0), New PointType(0, 4, 0))
        Dim P As New PointType()
        ' Encima de un punto interior: la distancia es la altura
        Assert.Equal(3.0, T.MinDistToSite(New PointType(1, 1, 3), P), 4)
        ' MinDistToSite writes the closest point into P. For (1, 1, 3) that point is (1, 1), so
        ' the distance of 3 is the height alone.
        Assert.Equal(1.0, P.x, 4) : Assert.Equal(1.0, P.y, 4)
        ' Fuera del triángulo: el punto más cercano está en el lado V1-V2
        P = New PointType()
        ' The site (2, -2) lies below the edge y = 0. The closest point is (2, 0), giving a
        ' distance of 2.
        Assert.Equal(2.0, T.MinDistToSite(New PointType(2, -2, 0), P), 4)
        Assert.Equal(2.0, P.x, 4) : Assert.Equal(0.0, P.y, 4)
        ' A point on an edge counts as inside. (3, 3) has x + y = 6 > 4, which puts it beyond the
        ' hypotenuse.
        Assert.True(T.InsideTriangulo(New PointType(2, 0, 0)))
        Assert.False(T.InsideTriangulo(New PointType(3, 3, 0)))
    End Sub

    <Fact>
    Public Sub CruceDeSegmentos()
        Dim Cruz As New Segmento(New PointType(0, 0, 0), New PointType(2, 2, 0))
        ' The two diagonals of the 0..2 square meet at (1, 1).
        Assert.True(Segmento.TheseSegmentsCross(Cruz, New Segmento(New PointType(0, 2, 0), New PointType(2, 0, 0))))
        ' This segment lies wholly beyond (2, 2), so the two segments do not meet.
        Assert.False(Segmento.TheseSegmentsCross(Cruz, New Segmento(New PointType(5, 5, 0), New PointType(6, 7, 0))))
        ' Tocarse en un extremo no es cruzarse
        Assert.False(Segmento.TheseSegmentsCross(Cruz, New Segmento(New PointType(2, 2, 0), New PointType(3, 0, 0))))
        ' Un segmento vertical y uno horizontal: cajas de ancho cero
        Assert.True(Segmento.TheseSegmentsCross(New Segmento(New PointType(1, 0, 0), New PointType(1, 2, 0)), New Segmento(New PointType(0, 1, 0), New PointType(2, 1, 0))))
    End Sub

    <Fact>
    Public Sub DistanciaGeodesicaYDesplazamientosEnKm()
        Dim P0 As New PointType(-74, 4, 0)
        Dim P1 As New PointType(-74, 5, 0)
        ' One degree of latitude at the same longitude is expected to be 60 nautical miles: 60 *
        ' 1.852 = 111.12 km.
        Assert.Equal(111.12, P0.DistGeo(P0, P1, 0), 1)
        ' KiloNormaliza turns the degree offset from P0 into km. Half a degree north gives 55.56.
        ' The east-west offset is only bounded between 55 and 56.
        Dim Km As PointType = New PointType(-73.5, 4.5, 0).KiloNormaliza(P0)
        Assert.True(Km.x > 55 And Km.x < 56)
        Assert.Equal(55.56, Km.y, 1)
        ' DesKiloNormaliza against the same origin P0 undoes the conversion to 3 decimals.
        Dim Vuelta As PointType = Km.DesKiloNormaliza(P0)
        Assert.Equal(-73.5, Vuelta.x, 3)
        Assert.Equal(4.5, Vuelta.y, 3)
    End Sub

    <Fact>
    Public Sub TriangulacionDeUnPoligono()
        ' Contorno de un cuadrado (A > 0 en Delaunay): 4 puntos dan 2 triángulos
        Dim xy(2, 4) As Double
        ' xy is used 1-based: row 1 holds x, row 2 holds y, and columns 1..4 are the square's
        ' corners. Index 0 is left unused.
        xy(1, 1) = 0 : xy(2, 1) = 0
        xy(1, 2) = 1 : xy(2, 2) = 0
        xy(1, 3) = 1 : xy(2, 3) = 1
        xy(1, 4) = 0 : xy(2, 4) = 1
        ' The leading 0 keeps the point list 1-based like xy.
        Dim Ixy() As Short = {0, 1, 2, 3, 4}
        ' Tri(l, k) is vertex l of triangle k. M returns how many triangles were filled.
        Dim Tri(3, 2) As Short
        Dim M As Integer
        basFuentes.Deldivide(4, Ixy, xy, M, Tri)
        Assert.Equal(2, M)
        Dim Usados As New List(Of Short)
        For k As Integer = 1 To 2
            For l As Integer = 1 To 3
                Assert.InRange(Tri(l, k), CShort(1), CShort(4))
                Usados.Add(Tri(l, k))
            Next
        Next
        ' Together the two triangles must use all four corners.
        Assert.Equal(4, Usados.Distinct().Count())
        Dim x0, y0, r2 As Double
        ' The circumcircle of (0,0), (2,0), (0,2) has its center at (1,1). r2 is the squared
        ' radius: 1 + 1 = 2.
        basFuentes.Circum(0, 0, 2, 0, 0, 2, x0, y0, r2)
        Assert.Equal(2.0, r2, 6)
    End Sub
End Class
