Imports System.IO
Imports Crisis.Geometry
Imports WELTEZO.Capra
Imports WELTEZO.LossFunctions
Imports Xunit

''' <summary>
''' Each test's scratch folders are kept in Carpetas. Dispose deletes each folder recursively, then
''' clears the list so that a second call finds nothing left to delete.
''' </summary>
Public Class CapraTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Dir As String In Carpetas
            Directory.Delete(Dir, True)
        Next
        Carpetas.Clear()
    End Sub

    ' Curvas: A con MDR = intensidad, B con MDR = intensidad / 2 (física); la humana la mitad
    Private Shared ReadOnly CurvaA(,) As Double = {{0, 0, 0}, {1, 1, 0.1}}
    ''' <summary>
    ''' Each row is an intensity followed by the MDR and its standard deviation at that intensity. B
    ''' reaches MDR 0.5 at intensity 1, which is half of what A reaches, and half of A's deviation.
    ''' </summary>
    Private Shared ReadOnly CurvaB(,) As Double = {{0, 0, 0}, {1, 0.5, 0.05}}
    ''' <summary>
    ''' Both libraries share this human curve. Its MDR is half the intensity and its deviation is
    ''' zero, so human losses carry no spread.
    ''' </summary>
    Private Shared ReadOnly HumanaA(,) As Double = {{0, 0, 0}, {1, 0.5, 0}}

    ''' <summary>
    ''' Biblioteca A y B, un AME de dos escenarios (frecuencias 0.1 y 0.01; medias 0.1 x y 0.05 x) y
    ''' una capa de cuatro activos: en x = 2 (valor 1000, 10 ocupantes, A), en x = 6 (2000, 20, B),
    ''' fuera de la malla a 0.3 celdas (1000, 0, A; toma el borde x = 10) y a 2 celdas (1000, 0, A; sin
    ''' intensidad).
    ''' </summary>
    Private Shared Function Proyecto(ByVal Dir As String, ByVal Pasos As String, ByVal NumAmenazas As Integer, Optional ByVal Dispersion As Double = 0) As String
        EscribeFvu(Path.Combine(Dir, "A.fvu"), "Muro A", CurvaA, HumanaA)
        EscribeFvu(Path.Combine(Dir, "B.fvu"), "Muro B", CurvaB, HumanaA)
        File.WriteAllText(Path.Combine(Dir, "bib.DAT"), "<VulnerabilidadCAPRA><Elemento Clave=""A"" Archivo=""A.fvu"" /><Elemento Clave=""B"" Archivo=""B.fvu"" /></VulnerabilidadCAPRA>")
        Dim AME As String = EscribeTortuga(Dir, {0.1, 0.01}, {0.1, 0.05}, Dispersion)
        EscribeExposicion(Path.Combine(Dir, "expo"), {New PointType(2, 5, 0), New PointType(6, 5, 0), New PointType(10.3, 5, 0), New PointType(12, 5, 0)},
                          {"VALFIS", "VALHUM", "FUNVUL"}, {New Object() {1000.0, 10.0, "A"}, New Object() {2000.0, 20.0, "B"},
                          New Object() {1000.0, 0.0, "A"}, New Object() {1000.0, 0.0, "A"}})
        Dim L As New List(Of String)
        ' Mid pads the section keyword to 24 columns, and the count is appended directly after it.
        ' The EXPOSICIÓN and MAPAS headers below use the same layout.
        L.Add(Mid("AMENAZAS" & Space(24), 1, 24) & NumAmenazas)
        ' All hazard file paths come first and then all library paths. Both lists use one entry
        ' per hazard, in the same order.
        For i As Integer = 1 To NumAmenazas : L.Add(AME) : Next
        For i As Integer = 1 To NumAmenazas : L.Add(Path.Combine(Dir, "bib.DAT")) : Next
        ' Each "|"-separated piece becomes its own step line. For example, "1 0 |1 1 " yields two
        ' lines, and the calculation test reads these as two temporalities.
        L.AddRange(Pasos.Split("|"c))
        L.Add(Mid("EXPOSICIÓN" & Space(24), 1, 24) & 1)
        L.Add(Path.Combine(Dir, "expo.dbf"))
        L.Add(Mid("MAPAS_VECTORIALES" & Space(24), 1, 24) & 0)
        L.Add(Mid("MAPAS_RASTER" & Space(24), 1, 24) & 0)
        Dim Cpr As String = Path.Combine(Dir, "proy.cpr")
        File.WriteAllText(Cpr, String.Join(vbCrLf, L) & vbCrLf)
        Return Cpr
    End Function

    <Fact>
    Public Sub FuncionYBibliotecaSeLeenEscribenYReleen()
        Dim Dir As String = Carpeta()
        ' This curve has three points, so the 1-based indexers below can reach index 3. Index 3
        ' holds MDR 0.75 and index 2 holds deviation 0.1.
        EscribeFvu(Path.Combine(Dir, "A.fvu"), "Muro A", {{0, 0, 0}, {0.5, 0.25, 0.1}, {1, 0.75, 0.2}}, HumanaA)
        File.WriteAllText(Path.Combine(Dir, "bib.DAT"), "<VulnerabilidadCAPRA><Elemento Clave=""A"" Archivo=""A.fvu"" /><Elemento Clave=""Z"" Archivo=""falta.fvu"" /></VulnerabilidadCAPRA>")

        Dim F As VulnerabilityItem = VulnerabilityItem.LeeFVU(Path.Combine(Dir, "A.fvu"))
        Assert.Equal(3, F.FVFisica.NumPuntos)
        Assert.Equal(0.75F, F.FVFisica.MDR(3))
        Assert.Equal(0.1F, F.FVFisica.StdDev(2))
        Assert.Equal(1.0F, F.FVFisica.Xmax)
        Assert.Equal(TipoIntensidad.Aceleracion, F.MetaData.IntensityType)
        Assert.Equal(TipoMetodoVul.Empirico, F.MetaData.HumanParameters.Method)

        ' Una biblioteca con una función que falta: la clave queda, sin función
        Dim Bib As New VulnerabilidadCAPRA
        ' The library keeps the key Z even though falta.fvu does not exist. It still counts two
        ' types, and GetElemento returns Nothing for Z.
        Bib.Lee(Path.Combine(Dir, "bib.DAT"))
        Assert.Equal(2, Bib.NumTipos)
        Assert.Equal("Z", Bib.Claves(1))
        Assert.Null(Bib.GetElemento("Z"))
        Assert.Equal(WELTEZO.HazardGrid.TipoAmenaza.sismo, Bib.HazardType)

        ' Como lo guarda el editor: la función en otra carpeta y la biblioteca con rutas relativas
        Dim Otra As String = Path.Combine(Dir, "otra")
        Directory.CreateDirectory(Otra)
        ' The lowercase "a" finds element "A", which shows that key lookup here does not depend on
        ' case.
        Dim G As VulnerabilityItem = Bib.GetElemento("a")
        G.ExportToXml(Path.Combine(Otra, "A2.fvu"))
        G.FileName = Path.Combine(Otra, "A2.fvu")
        CAPRAVul.CalcVul.WriteFvuTxt(G, Path.Combine(Otra, "A2.txt"))
        Dim Nueva As New VulnerabilidadCAPRA
        Nueva.AddVulnerabilityElement("A2", G)
        ' With True, the exported library refers to the function by file name relative to its own
        ' folder, as the next assertion checks.
        Nueva.ExportToXml(Path.Combine(Otra, "nueva.DAT"), True)
        Assert.Contains("Archivo=""A2.fvu""", File.ReadAllText(Path.Combine(Otra, "nueva.DAT")))

        Dim Releida As New VulnerabilidadCAPRA
        Releida.Lee(Path.Combine(Otra, "nueva.DAT"))
        Dim H As VulnerabilityItem = Releida.GetElemento("A2")
        Assert.Equal("Muro A", H.Description)
        Assert.Equal(New DateTime(2020, 3, 4, 5, 6, 7), H.MetaData.CreationDate)
        Assert.Equal(0.2F, H.FVFisica.StdDev(3))
        Assert.Equal(0.5F, H.FVHumana.MDR(2))
        Dim Texto() As String = File.ReadAllLines(Path.Combine(Otra, "A2.txt"))
        ' The fourth text line holds the physical curve header with its point count. The sixth
        ' holds the second point, written with a period as the decimal separator.
        Assert.Equal("FVFisica" & vbTab & "3", Texto(3))
        Assert.Equal("0.5" & vbTab & "0.25" & vbTab & "0.1", Texto(5))
    End Sub

    <Fact>
    Public Sub CalculoMultiamenazaDaCurvasPrimasYResultadosPorActivo()
        Dim Dir As String = Carpeta()
        ' Amenaza 1 sólo en T1; la 2 (el mismo AME) en T1 y T2
        Dim Cpr As String = Proyecto(Dir, "1 0 |1 1 ", 2)
        Dim P As New ClaseProyectoCapra
        Dim Eventos As New List(Of String)
        ' Each handler records a progress value prefixed by a letter. The exact sequence checked
        ' below fixes both the order of the phases and the percentages each one reports.
        AddHandler P.TerminoLeerRegistro, Sub(v) Eventos.Add("L" & v)
        AddHandler P.TerminoEscenario, Sub(v) Eventos.Add("E" & v)
        AddHandler P.TerminoAmenaza, Sub(v) Eventos.Add("A" & v)
        AddHandler P.TerminoEscribirRegistroRiesgo, Sub(v) Eventos.Add("W" & v)
        AddHandler P.TerminoProcesarExposicion, Sub(v) Eventos.Add("X" & v)

        Assert.Empty(P.Lee(Cpr))
        Assert.Equal(2, P.NumTemporalidades)
        ' A successful run returns exactly one entry. The missing-file test shows that a failed
        ' run returns two.
        Dim Res As ArrayList = P.ComputeRisk(0.5, 0)
        Assert.Equal(1, Res.Count)
        Assert.Equal("L25 L50 L75 L100 L60 L73 L86 L100 E25 E50 E75 E100 A50 A100 W25 W50 W75 W100 X100", String.Join(" ", Eventos))

        Dim Raiz As String = Path.Combine(Dir, "proy")
        P.ResultadosRiesgo.EscribeResultados(Raiz, ClaseDePerdida.EScenario, True)
        P.ResultadosRiesgo.EscribeResultados(Raiz, ClaseDePerdida.EEvento, True)
        Dim Primas() As Double = Nothing
        Dim R As ResultadosCapra = LeeRes(Raiz & "_Total.res", Primas)
        ' Escenario 1: 1000*0.2 + 2000*0.3 + 1000*1 = 1800; escenario 2: 1000*0.1 + 2000*0.15 + 1000*0.5
        ' = 900; por amenaza 0.1*1800 + 0.01*900 = 189. T1 tiene las dos, T2 una, el total las dos una vez.
        Assert.Equal(378.0, Primas(1), 3)
        Assert.Equal(189.0, Primas(2), 3)
        Assert.Equal(378.0, Primas(0), 3)
        ' Every scenario of both hazards causes a positive loss. The rate at the first curve point
        ' is therefore the sum of all frequencies: 2 × (0.1 + 0.01) = 0.22.
        Assert.Equal(0.22, R.PerdidaTasasFis(1, 0), 9)
        ' Abscissas must rise strictly and rates may not rise in any of the three columns.
        ' Wherever the total rate drops to a positive value, NuABeta must map that rate back to
        ' the same abscissa.
        For i As Integer = 2 To R.NumPuntosDeCurva
            Assert.True(R.PerdidaAbscisasFis(i) > R.PerdidaAbscisasFis(i - 1))
            For k As Integer = 0 To 2
                Assert.True(R.PerdidaTasasFis(i, k) <= R.PerdidaTasasFis(i - 1, k))
            Next
            If R.PerdidaTasasFis(i, 0) < R.PerdidaTasasFis(i - 1, 0) And R.PerdidaTasasFis(i, 0) > 0 Then
                Assert.Equal(R.PerdidaAbscisasFis(i), R.NuABeta(R.PerdidaTasasFis(i, 0), 0, ClaseDePerdida.Fisica), 3)
            End If
        Next
        Dim PrimasHum() As Double = Nothing
        LeeRes(Raiz & "_Humana.res", PrimasHum)
        ' 2 * (0.1 * (10*0.1 + 20*0.3) + 0.01 * (10*0.05 + 20*0.15)) = 1.47
        Assert.Equal(1.47, PrimasHum(0), 3)
        Assert.Equal(6, File.ReadAllLines(Raiz & "_Escenarios.res").Length)

        ' Por activo, en el orden de la capa: 2 * (0.1*200 + 0.01*100), 2 * (0.1*600 + 0.01*300), ...
        Dim T As DataTable = LeeTabla(Path.Combine(Dir, "expo_Riesgo.dbf"))
        Assert.Equal({42.0, 126.0, 210.0, 0.0}, T.Rows.Cast(Of DataRow).Select(Function(F) Math.Round(CDbl(F("PAEFIS")), 3)).ToArray())
        ' The second asset's 126 over its value of 2000 is 0.063, which is 63 per thousand.
        Assert.Equal(63.0, CDbl(T.Rows(1)("PAEFISMIL")), 3)
        Assert.True(File.Exists(Path.Combine(Dir, "expo_Riesgo.xml")))
        Assert.Contains("* FIN", File.ReadAllText(Path.Combine(Dir, "proy.log")))
    End Sub

    <Fact>
    Public Sub UnEscenarioDaLasPerdidasDeEseEscenarioPorActivo()
        Dim Dir As String = Carpeta()
        Dim P As New ClaseProyectoCapra
        ' Intensidad con desviación 0.02: con curvas lineales la media no cambia y la varianza del
        ' daño de B es E[(0.05 X)² + (0.5 X)²] - 0.15² = 0.2525 (0.3² + 0.02²) - 0.0225
        Assert.Empty(P.Lee(Proyecto(Dir, "2", 1, 0.02)))
        Assert.Equal(1, P.ComputeRisk(0.5, 0).Count)
        Dim T As DataTable = LeeTabla(Path.Combine(Dir, "expo_Escenario 2.dbf"))
        ' At x = 2 the scenario mean is 0.05 × 2 = 0.1. The physical losses follow as 1000 × 0.1,
        ' then 2000 × 0.15 at intensity 0.3, then 1000 × 0.5 at the border intensity 1.
        Assert.Equal(0.1, CDbl(T.Rows(0)("INTENS")), 3)
        Assert.Equal(100.0, CDbl(T.Rows(0)("PERFIS")), 1)
        Assert.Equal(300.0, CDbl(T.Rows(1)("PERFIS")), 1)
        Assert.Equal(500.0, CDbl(T.Rows(2)("PERFIS")), 1)
        Assert.Equal(0.0, CDbl(T.Rows(3)("PERFIS")))
        ' The value 0.0904 is 0.3² + 0.02², the second moment of the intensity at x = 6. The
        ' square root turns the variance into a deviation, and 2000 scales it to the asset value.
        Assert.Equal(2000 * Math.Sqrt(0.2525 * 0.0904 - 0.0225), CDbl(T.Rows(1)("DESFIS")), 1)
        Assert.False(File.Exists(Path.Combine(Dir, "expo_Riesgo.dbf")))
    End Sub

    <Fact>
    Public Sub UnArchivoQueFaltaDaSuErrorSinExcepcion()
        Dim Dir As String = Carpeta()
        Dim Cpr As String = Proyecto(Dir, "1 ", 1)
        ' The hazard file that Proyecto wrote is removed, so Lee reports it as a returned message
        ' and does not throw.
        File.Delete(Path.Combine(Dir, "sismo.AME"))
        Dim P As New ClaseProyectoCapra
        Dim Er() As String = P.Lee(Cpr)
        Assert.Equal(2, Er.Length)
        Assert.Contains("sismo.AME", Er(1))
        ' Sin proyecto leído el cálculo vuelve enseguida con su error
        Assert.Equal(2, P.ComputeRisk(0.1, 0).Count)
        ' A project file that does not exist also yields two messages and no exception.
        Assert.Equal(2, New ClaseProyectoCapra().Lee(Path.Combine(Dir, "no.cpr")).Length)
    End Sub

    <Fact>
    Public Sub ValidaLaCapaDeExposicion()
        Dim Dir As String = Carpeta()
        Proyecto(Dir, "1 ", 1)
        ' This layer has physical values and vulnerability keys but no VALHUM field.
        EscribeExposicion(Path.Combine(Dir, "sinhum"), {New PointType(1, 1, 0)}, {"VALFIS", "FUNVUL"}, {New Object() {5.0, "A"}})
        Dim P As New ClaseProyectoCapra
        ' Validation is given the .shp path, and the complete layer passes with no messages.
        Assert.Empty(P.ValidaArchivoExposicion(Path.Combine(Dir, "expo.shp")))
        Dim Er As ArrayList = P.ValidaArchivoExposicion(Path.Combine(Dir, "sinhum.shp"))
        Assert.Equal(1, Er.Count)
        Assert.Contains("VALHUM", CStr(Er(0)))
    End Sub

End Class
