Imports System.IO
Imports Crisis.Geometry
Imports WELTEZO.FileTypes

''' <summary> Ficheros de amenaza pequeños que hacen las pruebas </summary>
Module Ficheros

    Function Carpeta() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "hazardgrid_tests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary> Malla de nx x ny nodos en la caja dada, con valor f(x, y) </summary>
    Function Malla(ByVal nx As Integer, ByVal ny As Integer, ByVal x0 As Double, ByVal x1 As Double, ByVal y0 As Double, ByVal y1 As Double,
                   ByVal f As Func(Of Double, Double, Double)) As ModGRN
        Dim g As New ModGRN(Enumeraciones.TipoVariable.generica, nx, ny, x0, x1, y0, y1)
        For i As Integer = 1 To nx
            For j As Integer = 1 To ny
                Dim p As PointType = g.GetCoordinates(i, j)
                g.SetZValue(i, j, f(p.x, p.y))
            Next
        Next
        Return g
    End Function

    ''' <summary>
    ''' Conjunto Tortuga de 2 escenarios, 1 intensidad y 2 momentos sobre 0..2 x 0..2. Media x + y + 10 * esc,
    ''' desviación 10. Las mallas de los escenarios en la lista faltan se nombran pero no se escriben.
    ''' </summary>
    Function Tortuga(ByVal dir As String, Optional ByVal tipoAleatorio As Integer = 1, Optional ByVal faltan As Integer = 0) As String
        Dim esc As New Text.StringBuilder
        For e As Integer = 1 To 2
            esc.AppendFormat("<ESCENARIO id=""{0}""><Name>E{0}</Name><Frequency>{1}</Frequency>" &
                             "<Malla IDIntensidad=""1"" IDMomento=""1"">m{0}.grd</Malla><Malla IDIntensidad=""1"" IDMomento=""2"">d{0}.grd</Malla></ESCENARIO>", e, 0.01 * e)
            Dim ee As Integer = e
            If e <> faltan Then Malla(3, 3, 0, 2, 0, 2, Function(x, y) x + y + 10 * ee).WriteToFile(Path.Combine(dir, "m" & e & ".grd"), VersionesGRNSoportadas.V8)
            Malla(3, 3, 0, 2, 0, 2, Function(x, y) 10).WriteToFile(Path.Combine(dir, "d" & e & ".grd"), VersionesGRNSoportadas.V8)
        Next
        Dim f As String = Path.Combine(dir, "set.AME")
        File.WriteAllText(f, "<?xml version=""1.0""?><AMETortugaRW><HazardType>2</HazardType><NumIntensities>1</NumIntensities>" &
                          "<NumMoments>2</NumMoments><NumScenarios>2</NumScenarios><RandomType>" & tipoAleatorio & "</RandomType>" &
                          "<METADATOS><Autor>prueba</Autor></METADATOS><ESCENARIOS>" & esc.ToString() & "</ESCENARIOS></AMETortugaRW>")
        Return f
    End Function

    ''' <summary> AME binario simple de 1 escenario, 1 intensidad y 2 momentos con valor constante v en la caja dada </summary>
    Function Normal(ByVal f As String, ByVal v As Double, ByVal x0 As Double, ByVal x1 As Double, Optional ByVal frecuencia As Double = 0.01) As String
        Using bw As New BinaryWriter(File.Create(f))
            bw.Write("WELTEZO.HazardGrid.AMENormal")
            Dim md As New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
            md.escribirBinario(bw)
            For Each n As Integer In {1, 1, 2, 2, 0}   ' escenarios, intensidades, momentos, sismo, lognormal
                bw.Write(n)
            Next
            bw.Write("E1") : bw.Write(frecuencia)
            Malla(3, 3, x0, x1, x0, x1, Function(x, y) v).EscribirDSBB(bw)
            Malla(3, 3, x0, x1, x0, x1, Function(x, y) 0.5).EscribirDSBB(bw)
        End Using
        Return f
    End Function

End Module
