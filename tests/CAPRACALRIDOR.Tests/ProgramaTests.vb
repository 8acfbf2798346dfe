Imports System.IO
Imports CAPRACALRIDOR
Imports Xunit

Public Class ProgramaTests

    'Grilla Surfer binaria (DSBB) de 2 x 2 valores
    Private Shared Function GrillaPrueba(ByVal Dir As String) As String
        ' Writes a 2 x 2 grid holding 1 to 4 into the given folder and returns its path.
        Return EscribeGRD(Path.Combine(Dir, "prueba.grd"), 2, 2, {-75, -74, 4, 5, 1, 4}, {1, 2, 3, 4})
    End Function

    Private Shared Function DirPrueba() As String
        ' A unique folder per call, so tests never share files.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "capra-prueba-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Dir)
        Return Dir
    End Function

    <Fact>
    Public Sub ProyectoGuardadoSeAbreIgualYSinMapaSoloEncabezado()
        Dim Dir As String = DirPrueba()
        Dim Mapa As New SAIG.SAIGView
        Dim Proy As New ClsProyCAPRA(Mapa)
        SAIG.SAIGView.Grillas.Add(New SAIG.SAIGView.Grilla(GrillaPrueba(Dir)))
        Proy.Usuar = "ana" : Proy.Pais = "Colombia" : Proy.Descrip = "prueba"
        Proy.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo
        Proy.EvenMulti(0, 1) = 1
        Proy.NumEven = 1
        Proy.EfecSitio = New String() {"A.GRD", "A.FT"}
        Proy.MascaraCAL = "mascara.shp"
        Dim Arch As String = Path.Combine(Dir, "p.cpv")
        Assert.True(Proy.Save(Arch))
        Proy.Close()
        ' Count is -1 after Close and 0 with one grid loaded, so here it behaves as the last index
        ' and -1 means empty.
        Assert.Equal(-1, SAIG.SAIGView.Grillas.Count)

        'Sólo el encabezado: el mapa no cambia
        Dim Vista As New ClsProyCAPRA(Nothing)
        ' A project without a map, opened with False, reads only the header and leaves the grid
        ' list as it was.
        Assert.True(Vista.Open(Arch, False))
        Assert.Equal("Colombia", Vista.Pais)
        Assert.Equal(-1, SAIG.SAIGView.Grillas.Count)

        ' With True, opening reloads the saved grid into the shared list.
        Assert.True(Proy.Open(Arch, True))
        Assert.Equal(0, SAIG.SAIGView.Grillas.Count)
        Assert.Equal("ana", Proy.Usuar)
        Assert.Equal(1, Proy.EvenMulti(0, 1))
        ' Only the pair set before saving reads back as 1; pair (0, 0) reads back as 0.
        Assert.Equal(0, Proy.EvenMulti(0, 0))
        Assert.Equal(New String() {"A.GRD", "A.FT"}, Proy.EfecSitio)
        Assert.Equal("mascara.shp", Proy.MascaraCAL)
        ' Opening clears Cambios, and changing any property such as Descrip sets it again.
        Assert.False(Proy.Cambios)
        Proy.Descrip = "otra"
        Assert.True(Proy.Cambios)
        Proy.Close()
    End Sub

    <Fact>
    Public Sub ArchivoQueNoEsProyectoNoSeAbre()
        Dim Arch As String = Path.Combine(DirPrueba(), "x.cpv")
        File.WriteAllText(Arch, "no es un proyecto")
        ' Text that is not a project makes Open return False.
        Assert.False(New ClsProyCAPRA(Nothing).Open(Arch, False))
    End Sub

    <Fact>
    Public Sub ModificadoresSoloComoPalabraCompleta()
        ' PosSwitch returns the 1-based position of a whole-word, case-insensitive switch, or 0
        ' when absent. The "/r" inside "/root/r/" does not count, "/nologo" at the start gives 1,
        ' and "/r" after "/x " gives 4.
        Assert.Equal(0, ModPrincipal.PosSwitch("/root/r/proyecto.cpv", "/R"))
        Assert.Equal(1, ModPrincipal.PosSwitch("/nologo /root/p.cpv", "/NOLOGO"))
        Assert.Equal(4, ModPrincipal.PosSwitch("/x /r ""/root/a.cpr""", "/R"))
    End Sub

    'La calculadora de campos: EXP( y los nombres con E no son notación científica; 1.5E2 sí
    <Fact>
    Public Sub EvaluarDistingueExponenteDeNombres()
        Dim Err, ErrPOB As TipErrorEvaluar
        ' The last argument is the precision: equal to 12 decimal places.
        Assert.Equal(Math.E, Evaluar("EXP(1)", 0, Err), 12)
        Assert.Equal(150.0, Evaluar("1.5E2 + 1E-1 * 0", 0, Err))
        ' AREA has an E after a letter yet gives the same error as POB, which has none, so an E
        ' inside a name is not read as an exponent.
        Evaluar("AREA", 0, Err)
        Evaluar("POB", 0, ErrPOB)
        Assert.Equal(TipErrorEvaluar.Numero_Invalido, Err)
        Assert.Equal(ErrPOB, Err)
        'Con coma decimal en la cultura, PI() sigue siendo un número
        Dim Cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' es-ES uses a comma as the decimal separator, which must not affect how PI() is
        ' evaluated.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            Assert.Equal(Math.PI * 2, Evaluar("PI() * 2", 0, Err), 12)
            Assert.Equal(TipErrorEvaluar.Ninguno, Err)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Cultura
        End Try
    End Sub

    'Un error que escapa de la ventana principal (Main lo atrapa así) llega al informe
    <Fact>
    Public Sub ErrorNoControladoLlegaAlInformeDeErrores()
        Dim Texto As String = ""
        ' Every 200 ms, looks for the error report form, copies its text and closes it. The
        ' assertion after the call relies on this happening before ErrorAplicacion returns.
        Dim Cierre As New Timer With {.Interval = 200}
        AddHandler Cierre.Tick, Sub()
                                    For Each F As Form In Application.OpenForms
                                        If TypeOf F Is frmErrorProg Then
                                            Texto = CType(F, frmErrorProg).tbInfErr.Text
                                            Cierre.Stop()
                                            F.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        Cierre.Start()
        ModPrincipal.ErrorAplicacion(Nothing, New Threading.ThreadExceptionEventArgs(New InvalidOperationException("falla de prueba")))
        Assert.Contains("falla de prueba", Texto)
    End Sub

    'El programa arranca (sin presentación) con un proyecto en la línea de comando,
    'lo abre (queda en la lista de proyectos) y sigue en marcha
    <Fact>
    Public Sub ProgramaArrancaYAbreElProyectoDeLaLineaDeComando()
        Dim Dir As String = DirPrueba()
        Dim Arch As String = Path.Combine(Dir, "Inicio.cpv")
        Dim Proy As New ClsProyCAPRA(Nothing)
        Proy.Descrip = "inicio"
        Assert.True(Proy.Save(Arch))
        Dim Exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CAPRACALRIDOR.exe")
        ' Mono runs the built program with /NOLOGO and the quoted project path.
        Dim Info As New ProcessStartInfo("mono", """" & Exe & """ /NOLOGO """ & Arch & """")
        Info.UseShellExecute = False
        ' HOME points at the test folder, so the program's settings registry is created under
        ' Dir/.mono/registry, where the loop looks for it.
        Info.EnvironmentVariables("HOME") = Dir
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim Prog As Process = Process.Start(Info)
        Dim Abierto As Boolean = False
        Try
            ' Polls up to 120 times at 500 ms, about a minute. It stops early if the process exits
            ' or the project path shows up, compared in upper case, in a registry XML file.
            For Espera As Integer = 1 To 120
                Threading.Thread.Sleep(500)
                If Prog.HasExited Then Exit For
                Dim Reg As String = Path.Combine(Dir, ".mono", "registry")
                If Directory.Exists(Reg) AndAlso Directory.GetFiles(Reg, "*.xml", SearchOption.AllDirectories) _
                    .Any(Function(F) File.ReadAllText(F).ToUpper.Contains(Arch.ToUpper)) Then Abierto = True : Exit For
            Next
            Assert.False(Prog.HasExited)
            Assert.True(Abierto)
        Finally
            ' The program is killed even when an assertion fails, so no process outlives the test.
            If Not Prog.HasExited Then Prog.Kill()
        End Try
    End Sub

End Class
