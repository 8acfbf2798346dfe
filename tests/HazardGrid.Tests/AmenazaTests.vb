Imports System.IO
Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports AMESVarios
Imports Xunit

Public Class AmenazaTests

    <Fact>
    Public Sub LeeUnConjuntoTortuga()
        Dim T As New AMETortuga
        ' Tortuga writes a two-scenario set in a fresh folder, with 3 x 3 grids over 0..2.
        Assert.True(T.OpenRead(Tortuga(Carpeta())))
        Assert.Equal(2, T.NumScenarios)
        ' Scenario e has frequency 0.01 * e and name "E" & e.
        Assert.Equal(0.02, T.Frequency(2))
        Assert.Equal("E2", T.ScenarioName(2))
        Assert.Equal(TipoAmenaza.sismo, T.HazardType)
        ' Element 0 of the metadata is the Autor node written by Tortuga.
        Assert.Equal("prueba", T.Metadata.Elementos(0).InnerText)
        ' media interpolada entre nodos y desviación
        Assert.Equal(21.5, T.GetIntensidad(2, 1, 1, New PointType(0.5, 1, 0), Nothing), 4)
        Assert.Equal(10.0, T.GetIntensidad(2, 1, 2, New PointType(0.5, 1, 0), Nothing), 4)
        ' Reading scenario 2 made it the current scenario, hence its frequency of 0.02.
        Assert.Equal(0.02, T.currentScenarioFrequency)
        Assert.Equal(2.0, T.BoundsXY.Xmax)
        ' x = 3 lies outside the 0..2 grids, so the result is NaN.
        Assert.True(Double.IsNaN(T.GetIntensidad(2, 1, 1, New PointType(3, 1, 0), Nothing)))
        ' cerrar y volver a abrir el mismo objeto carga de nuevo el escenario 1
        T.ReadScenario(1)
        T.Close()
        Assert.True(T.OpenRead(T.FileName))
        ' The reloaded scenario 1 grid peaks at its corner (2, 2): 2 + 2 + 10 = 14.
        Assert.Equal(14.0, T(1, 1).Zhi, 4)
    End Sub

    <Fact>
    Public Sub UnaMallaQueFaltaHaceFallarLaApertura()
        Dim errores As String = Path.Combine(New ApplicationServices.ApplicationBase().Info.DirectoryPath, "ErrorsReadingTortuga.err")
        ' faltan:=2 names m2.grd in the set but never writes it.
        Assert.False(New AMETortuga().OpenRead(Tortuga(Carpeta(), faltan:=2)))
        Assert.Contains("m2.grd for scenario 2, intensity 1, moment 1 does not exist", File.ReadAllText(errores))
    End Sub

    <Fact>
    Public Sub ConjuntoAnidado()
        Dim dir As String = Carpeta()
        ' The master is 1 over 0..4, the fine grid is 5 over 1..2, and fuera is 5 over 3..6, which
        ' reaches past the master.
        Normal(Path.Combine(dir, "maestro.AME"), 1, 0, 4)
        Normal(Path.Combine(dir, "fino.AME"), 5, 1, 2)
        Normal(Path.Combine(dir, "fuera.AME"), 5, 3, 6)
        ' A nested set file is the word Anidado, the member count, then the member files with the
        ' master first.
        File.WriteAllText(Path.Combine(dir, "bien.AME"), "Anidado" & vbCrLf & "2" & vbCrLf & "maestro.AME" & vbCrLf & "fino.AME" & vbCrLf)
        File.WriteAllText(Path.Combine(dir, "mal.AME"), "Anidado" & vbCrLf & "2" & vbCrLf & "maestro.AME" & vbCrLf & "fuera.AME" & vbCrLf)
        Dim A As IAME = AMEFactory.getAME(Path.Combine(dir, "bien.AME"))
        Assert.IsType(Of AMEAnidado)(A)
        Assert.True(A.OpenRead(Path.Combine(dir, "bien.AME")))
        ' el secundario manda donde tiene datos; el maestro en el resto
        Assert.Equal(5.0, A.GetIntensidad(1, 1, 1, New PointType(1.5, 1.5, 0), Nothing), 4)
        Assert.Equal(1.0, A.GetIntensidad(1, 1, 1, New PointType(3, 3, 0), Nothing), 4)
        ' un secundario que se sale del maestro no es compatible
        Assert.False(New AMEAnidado().OpenRead(Path.Combine(dir, "mal.AME")))
    End Sub

    <Fact>
    Public Sub LaFabricaEligeElLectorPorElContenido()
        Dim dir As String = Carpeta()
        ' Normal writes a mean grid of 7 and a second-moment grid of 0.5.
        Dim N As IAME = AMEFactory.getAME(Normal(Path.Combine(dir, "n.AME"), 7, 0, 2))
        Assert.IsType(Of AMENormal)(N)
        Assert.True(N.OpenRead(Path.Combine(dir, "n.AME")))
        Assert.Equal(7.0, N.GetIntensidad(1, 1, 1, New PointType(1, 1, 0), Nothing), 4)
        Assert.Equal(0.5, N.GetIntensidad(1, 1, 2, New PointType(1, 1, 0), Nothing), 4)

        Dim S As New AMEStuart
        ' A Stuart set with two empty scenarios is written and read back. Its value at (2, 2) is
        ' only checked to lie within 0..100.
        S.OpenWrite(Path.Combine(dir, "s.AME"))
        S.AddScenario() : S.AddScenario()
        S.Close()
        Dim L As IAME = AMEFactory.getAME(Path.Combine(dir, "s.AME"))
        Assert.IsType(Of AMEStuart)(L)
        Assert.True(L.OpenRead(Path.Combine(dir, "s.AME")))
        Assert.Equal(2, L.NumScenarios)
        Assert.InRange(L.GetIntensidad(1, 1, 1, New PointType(2, 2, 0), Nothing), 0, 100)
        Assert.IsType(Of AMETortuga)(AMEFactory.getAME(Tortuga(dir)))
    End Sub

    <Fact>
    Public Sub MapasDeAmenazaParaPeriodosDeRetorno()
        Dim T As New AMETortuga
        Assert.True(T.OpenRead(Tortuga(Carpeta())))
        ' A 2 x 2 grid over 0..1: node (1, 1) is at (0, 0) and node (2, 2) is at (1, 1).
        Dim malla As New Crisis.GeneralClasses.Clases.MallaCalculo With {.Nlo = 2, .Nla = 2, .Loi = 0, .Lof = 1, .Lai = 0, .Laf = 1}
        ' En (0, 0): escenario 1 normal(10, 10) con frecuencia 0.01, escenario 2 normal(20, 10) con 0.02.
        Dim mapas() As ModGRN = T.ComputeHazardMaps(malla, 1, {0, 10, 200, 1000}, 60, 1, 30, Nothing)
        ' Tasa(I) = 0.01 * P(N(10, 10) > I) + 0.02 * P(N(20, 10) > I): vale 0.005 en I = 27.40 y 0.001 en I = 36.64
        Assert.Equal(0.0, mapas(1).GetZ(1, 1))             ' 0.1 al año no se alcanza (0.028 en el nivel más bajo)
        ' The maps follow the 1-based period list. Map 2 is 200 years, a rate of 0.005, near
        ' 27.40. Map 3 is 1000 years, a rate of 0.001, near 36.64.
        Assert.InRange(mapas(2).GetZ(1, 1), 26.9, 27.9)
        Assert.InRange(mapas(3).GetZ(1, 1), 36.0, 37.3)
        ' At (1, 1) both means are 2 higher, so the same return period gives a higher intensity.
        Assert.True(mapas(2).GetZ(2, 2) > mapas(2).GetZ(1, 1))
    End Sub

    <Fact>
    Public Sub ConvierteATortugaYLoLeeDeNuevo()
        Dim dir As String = Carpeta()
        Dim N As IAME = New AMENormal
        Assert.True(N.OpenRead(Normal(Path.Combine(dir, "n.AME"), 7, 0, 2, 0.03)))
        ' The converted set is read back from conv.AME in the target folder, keeping the frequency
        ' of 0.03 and the value of 7.
        AMETortuga.CovertToTortuga(N, Path.Combine(dir, "conv"), "conv.txt")
        Dim T As New AMETortuga
        Assert.True(T.OpenRead(Path.Combine(dir, "conv", "conv.AME")))
        Assert.Equal(0.03, T.Frequency(1))
        Assert.Equal(7.0, T.GetIntensidad(1, 1, 1, New PointType(0.3, 1.7, 0), Nothing), 4)

        ' The set copied to another folder still reads its second moment of 0.5.
        T.WriteInNewDirectory(Path.Combine(dir, "copia"))
        Dim C As New AMETortuga
        Assert.True(C.OpenRead(Path.Combine(dir, "copia", "conv.AME")))
        Assert.Equal(0.5, C.GetIntensidad(1, 1, 2, New PointType(1, 1, 0), Nothing), 4)
    End Sub

    <Fact>
    Public Sub DibujaUnEscenario()
        Dim T As New AMETortuga
        Assert.True(T.OpenRead(Tortuga(Carpeta())))
        Dim ce As New Crisis.Graph2.ColorStructure
        ' La caja va de -1 a 3: fuera de la malla (0..2) queda el fondo blanco
        Dim bm As Bitmap = T.DrawPureBitMap(40, 40, New BoundingBox(-1, 3, -1, 3), 1, 1, 1, ce)
        Assert.Equal(40, bm.Width)
        Assert.Equal(Color.White.ToArgb(), bm.GetPixel(2, 2).ToArgb())
        ' junto al mínimo, abajo a la izquierda, casi azul; junto al máximo, arriba a la derecha, casi rojo
        Dim bajo As Color = bm.GetPixel(10, 29), alto As Color = bm.GetPixel(29, 10)
        Assert.True(bajo.B = 255 And bajo.R = 0 And bajo.G < 40, bajo.ToString())
        Assert.True(alto.R = 255 And alto.B = 0 And alto.G < 40, alto.ToString())
    End Sub

    <Fact>
    Public Sub MiniGraphDibujaUnaCurvaDePerdidas()
        ' The arrays are used 1-based. y = 1000 / i falls from 1000 to 20.
        Dim x(50), y(50) As Double
        For i As Integer = 1 To 50
            x(i) = i : y(i) = 1000 / i
        Next
        For Each logaritmica As Boolean In {False, True}
            Dim Mg As New WELTEZO.MiniGraph.MiniGRAPH
            Mg.setColorFondo(Color.White)
            Mg.AddCurva(2, Color.Red, x, y)
            ' Each pass uses the same flag for both axes, first linear and then logarithmic.
            Mg.DibujaEnBM(300, 200, New Font(FontFamily.GenericSansSerif, 8), True, True, logaritmica, logaritmica)
            Assert.Equal(50, Mg.Curve(1).NumPuntos)
            Dim rojos As Integer = 0
            For i As Integer = 0 To 299
                For j As Integer = 0 To 199
                    If Mg.BM.GetPixel(i, j).ToArgb() = Color.Red.ToArgb() Then rojos += 1
                Next
            Next
            ' In either scale, the red curve must cover more than 100 pixels.
            Assert.True(rojos > 100, "pixels rojos: " & rojos)
        Next
    End Sub

End Class
