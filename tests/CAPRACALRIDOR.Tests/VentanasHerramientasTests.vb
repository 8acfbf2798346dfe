Imports System.IO
Imports Crisis.Geometry
Imports CAPRACALRIDOR
Imports CAPRACALRIDOR.ModPrincipal
Imports Xunit

''' <summary> Cálculo por lotes (/R), visor de curvas y ventanas de herramientas </summary>
Public Class VentanasHerramientasTests
    Implements IDisposable, IClassFixture(Of CierreVentana)

    Private Shared ReadOnly CurvaA(,) As Double = {{0, 0, 0}, {1, 1, 0.1}}
    Private CarpAnt As Integer = Carpetas.Count

    ''' <summary> Las ventanas usan la principal (FrmPrin, GrfTmp, Proyecto) como la deja Main </summary>
    Public Sub New()
        If FrmPrin Is Nothing OrElse FrmPrin.IsDisposed Then
            DIR_APP = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
            FrmPrin = New frmPrincipal
            FrmPrin.PicTmp.BackgroundImage = New Bitmap(120, 120, Imaging.PixelFormat.Format24bppRgb)
            GrfTmp = Graphics.FromImage(FrmPrin.PicTmp.BackgroundImage)
            TutorOBJ = New Tutoring
            FrmPrin.CrearArbolDatos()
            FrmPrin.CrearArbolProyectos()
            SAIG.SAIGView.VistaAerea = New SAIG.SAIGView.VisAer(FrmPrin.pbVisAerea)
            Proyecto = New ClsProyCAPRA(FrmPrin.saigConPLANO)
            FrmPrin.Show()
        End If
        If GrfTmp Is Nothing Then GrfTmp = Graphics.FromImage(New Bitmap(120, 120))
        If Proyecto Is Nothing Then Proyecto = New ClsProyCAPRA(FrmPrin.saigConPLANO)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Proyecto.Cambios = False : Proyecto.Close()
        For i As Integer = Carpetas.Count - 1 To CarpAnt Step -1
            Directory.Delete(Carpetas(i), True) : Carpetas.RemoveAt(i)
        Next
    End Sub

    Private Shared Sub Espera(ByVal Hasta As Func(Of Boolean))
        For i As Integer = 1 To 100
            Application.DoEvents()
            If Hasta() Then Exit Sub
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary> Un .cpr de una amenaza (dos escenarios), la función A y dos activos </summary>
    Private Shared Function ProyectoCpr(ByVal Dir As String) As String
        EscribeFvu(Path.Combine(Dir, "A.fvu"), "Muro A", CurvaA, CurvaA)
        EscribeTortuga(Dir, {0.1, 0.01}, {0.1, 0.05}, 0.02)
        EscribeExposicion(Path.Combine(Dir, "expo"), {New PointType(2, 5, 0), New PointType(6, 5, 0)},
                          {"VALFIS", "VALHUM", "FUNVUL"}, {New Object() {1000.0, 10.0, "A"}, New Object() {2000.0, 20.0, "A"}})
        Dim Cpr As String = Path.Combine(Dir, "proy.cpr")
        File.WriteAllText(Cpr, Mid("AMENAZAS" & Space(24), 1, 24) & "1" & vbCrLf & "sismo.AME" & vbCrLf & "A.fvu" & vbCrLf & "1 " & vbCrLf &
                          Mid("EXPOSICIÓN" & Space(24), 1, 24) & "1" & vbCrLf & "expo.dbf" & vbCrLf &
                          "MAPAS_VECTORIALES       0" & vbCrLf & "MAPAS_RASTER            0" & vbCrLf)
        Return Cpr
    End Function

    ''' <summary> Arranca el programa con /R y espera a que termine o a que aparezca Esperado </summary>
    Private Shared Function CorreLote(ByVal Cpr As String, ByVal Esperado As String) As Process
        Dim Exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CAPRACALRIDOR.exe")
        Dim Info As New ProcessStartInfo("mono", """" & Exe & """ /R """ & Cpr & """")
        Info.UseShellExecute = False
        Info.EnvironmentVariables("HOME") = Path.GetDirectoryName(Cpr)
        Info.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim Prog As Process = Process.Start(Info)
        For Espera As Integer = 1 To 240
            If Prog.WaitForExit(500) OrElse File.Exists(Esperado) Then Exit For
        Next
        Return Prog
    End Function

    '/R calcula el .cpr, escribe los resultados y el programa termina solo
    <Fact>
    Public Sub LoteCalculaEscribeResultadosYTermina()
        Dim Dir As String = Carpeta()
        Dim Cpr As String = ProyectoCpr(Dir)
        Dim Prog As Process = CorreLote(Cpr, "")
        Try
            Assert.True(Prog.HasExited)
            Assert.True(File.Exists(Path.Combine(Dir, "proy_Total.res")))
            Assert.True(File.Exists(Path.Combine(Dir, "proy_Escenarios.res")))
            Assert.False(File.Exists(Path.Combine(Dir, "proy.err")))
            Dim Riesgo As DataTable = LeeTabla(Path.Combine(Dir, "expo_Riesgo.dbf"))
            Assert.Equal(2, Riesgo.Rows.Count)
            Assert.True(CDbl(Riesgo.Rows(1)("PAEFIS")) > CDbl(Riesgo.Rows(0)("PAEFIS")))
        Finally
            If Not Prog.HasExited Then Prog.Kill()
        End Try
    End Sub

    'Una amenaza que no se puede abrir (le falta una malla) deja su .err
    <Fact>
    Public Sub LoteConAmenazaQueFaltaDejaSuErr()
        Dim Dir As String = Carpeta()
        Dim Cpr As String = ProyectoCpr(Dir)
        File.Delete(Path.Combine(Dir, "E1M1.grn"))
        Dim Prog As Process = CorreLote(Cpr, Path.Combine(Dir, "proy.err"))
        Try
            Threading.Thread.Sleep(500)
            Assert.Contains("sismo.AME", File.ReadAllText(Path.Combine(Dir, "proy.err")))
        Finally
            If Not Prog.HasExited Then Prog.Kill()
        End Try
    End Sub

    'El visor lee los .res del cálculo, dibuja la curva y muestra la prima física o humana
    <Fact>
    Public Sub VisorDeCurvasLeeLosResYMuestraLaPrima()
        Dim Dir As String = Carpeta()
        Dim Cpr As New WELTEZO.Capra.ClaseProyectoCapra
        Assert.Empty(Cpr.Lee(ProyectoCpr(Dir)))
        Cpr.ComputeRisk(0.5, 0)
        Dim Raiz As String = Path.Combine(Dir, "proy")
        Cpr.ResultadosRiesgo.EscribeResultados(Raiz, WELTEZO.LossFunctions.ClaseDePerdida.EEvento, True)
        Dim Fis(), Hum() As Double
        LeeRes(Raiz & "_Total.res", Fis) : LeeRes(Raiz & "_Humana.res", Hum)
        Using F As New frmResultados
            F.Show()
            Assert.True(F.Inicia(Raiz))
            Assert.Equal(2, F.ComboAmenaza.Items.Count)
            Assert.NotNull(F.picRes.Image)
            Assert.Equal(Format(Fis(0), "currency"), F.txtPrima.Text)
            F.chkHumanas.Checked = True
            Assert.Equal(Format(Hum(0), "currency"), F.txtPrima.Text)
        End Using
    End Sub

    'El escenario elegido en la lista pasa al proyecto y se vuelve a marcar al abrirla otra vez
    <Fact>
    Public Sub SelectorDeEscenariosGuardaElElegido()
        Dim Antes As Integer = Proyecto.MultiRiesgo
        Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario
        For Vez As Integer = 1 To 2
            Using E As New frmEscCal
                E.Escenarios = New String() {"1|Uno", "2|Dos", "3|Tres"}
                E.Show()
                Espera(Function() E.ltEscenario.Items.Count = 3)
                If Vez = 2 Then Assert.Equal(1, E.ltEscenario.SelectedIndex) : Exit For
                E.ltEscenario.SelectedIndex = 1
                E.Aceptar.PerformClick()
            End Using
            Assert.Equal(1, Proyecto.MultiRiesgo)
        Next
        Proyecto.MultiRiesgo = Antes
    End Sub

    'La biblioteca .DAT se lista con sus curvas, se recorre y se grafica; un .DAT vacío da su error
    <Fact>
    Public Sub ExploradorDeVulnerabilidadListaYRecorreLaBiblioteca()
        Dim Dir As String = Carpeta()
        EscribeFvu(Path.Combine(Dir, "A.fvu"), "Muro A", {{0, 0, 0}, {0.5, 0.3, 0.1}, {1, 1, 0.1}}, CurvaA)
        EscribeFvu(Path.Combine(Dir, "B.fvu"), "Muro B", CurvaA, CurvaA)
        File.WriteAllText(Path.Combine(Dir, "bib.DAT"), "<VulnerabilidadCAPRA><Elemento Clave=""A"" Archivo=""A.fvu"" /><Elemento Clave=""B"" Archivo=""B.fvu"" /></VulnerabilidadCAPRA>")
        File.WriteAllText(Path.Combine(Dir, "vacio.DAT"), "")
        Using V As New frmExpVul
            ' Como la vista flotante de frmPrincipal, bajo el puntero (si no, se cierra sola)
            V.StartPosition = FormStartPosition.Manual
            V.Location = Cursor.Position - New Size(20, 20)
            V.TipoFlotante()
            V.Show()
            Assert.True(V.Open(Path.Combine(Dir, "bib.DAT")))
            Assert.Equal({"A", "1", "A", "Muro A", Format(0.35, "0.000")}, V.lvFunIndi.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(5).Select(Function(S) S.Text))
            Assert.Contains("Creador: Prueba", V.rtbProyPros.Text)
            ' The human curve of two points has its deviation too (the weighted variance is not divided by the point count)
            Assert.Equal(Format(0, "0.000"), V.lvFunIndi.Items(0).SubItems(7).Text)
            V.btPlanULT.PerformClick()
            Assert.True(V.lvFunIndi.Items(1).Selected)
            Assert.False(V.lbErrorGraf.Visible)
            ' Un .DAT que no se puede leer deja la lista vacía y el aviso en la ventana
            Assert.True(V.Open(Path.Combine(Dir, "vacio.DAT")))
            Assert.Equal(0, V.lvFunIndi.Items.Count)
            Assert.True(V.lbErrorGraf.Visible)
            Assert.Equal(Global.CAPRACALRIDOR.My.Resources.ModVentanas.VenVulErr2, V.lbErrorGraf.Text)
        End Using
    End Sub

    'Propiedades de la capa: nombre, campos para los símbolos y colores propios de la paleta
    <Fact>
    Public Sub PropiedadesDeCapaConColoresPropios()
        Dim Dir As String = Carpeta()
        EscribeExposicion(Path.Combine(Dir, "expo"), {New PointType(2, 5, 0), New PointType(6, 5, 0)},
                          {"VALFIS", "VALHUM", "FUNVUL"}, {New Object() {1000.0, 10.0, "A"}, New Object() {2000.0, 20.0, "A"}})
        Dim Cap As New SAIG.SAIGView.Capa(Path.Combine(Dir, "expo.shp"))
        SAIG.SAIGView.Capas.Add(Cap)
        Cap.TablaAsociada = New DataGrid
        Using C As New frmVenConf
            C.ObjEdit = Cap
            C.Show()
            Assert.Equal("expo", C.tbShpNom.Text)
            C.btShpActCam.PerformClick()
            Assert.Contains("VALFIS", C.cbShpTexto.Items.Cast(Of Object).Select(Function(X) CStr(X)))
            C.cbShpConRan1.Checked = True : C.cbShpConRan2.Checked = True : C.cbShpConRan3.Checked = True
            C.tbShpMaxRanPal.Text = "3" : C.tbShpMedRanPal.Text = "2" : C.tbShpMinRanPal.Text = "1"
            C.cbShpConRan1.BackColor = Color.Magenta
            ' Antes AutoColor quedaba en -2 y el combo recibía SelectedIndex -3 (excepción)
            C.btRedib.PerformClick()
            Assert.Equal(Color.Magenta.ToArgb, Cap.PalCOLOR.Brocha(Cap.PalCOLOR.TotalRangos - 1).Color.ToArgb)
            Assert.Equal(0, C.cbShpAutoColPal.SelectedIndex)
        End Using
    End Sub

    'Grilla: máximo igual al medio se rechaza con su propio mensaje (antes nunca aparecía)
    <Fact>
    Public Sub PropiedadesDeGrillaMaximoIgualAlMedio()
        Dim Dir As String = Carpeta()
        Dim Arch As String = EscribeGRD(Path.Combine(Dir, "malla.grd"), 2, 2, {0, 10, 0, 10, 1, 4}, {1, 2, 3, 4})
        Dim Gri As New SAIG.SAIGView.Grilla(Arch)
        SAIG.SAIGView.Grillas.Add(Gri)
        Using C As New frmVenConf
            C.ObjEdit = Gri
            C.Show()
            Assert.Equal(Arch, C.tbAmeNomFil.Text)
            C.cbShpConRan1.Checked = True : C.cbShpConRan2.Checked = True
            C.tbShpMaxRanPal.Text = "2" : C.tbShpMedRanPal.Text = "2"
            C.btRedib.PerformClick()
            Assert.Equal(Global.CAPRACALRIDOR.My.Resources.ModVentanas.VenConfTxt14, C.lbMensaje.Text)
        End Using
    End Sub

    'El editor de metadatos muestra los campos, guarda el cambio y se cierra sin error
    <Fact>
    Public Sub EditorDeMetadatosGuardaYCierra()
        Dim Arch As String = Path.Combine(Carpeta(), "expo_Riesgo.xml")
        File.WriteAllText(Arch, "<RESULTADOS><GENERAL><Titulo>Prueba</Titulo><Autor>ana</Autor></GENERAL><CAMPOS><ID>Id</ID></CAMPOS></RESULTADOS>")
        Dim M As New frmMetEdit
        M.Show()
        M.Archivo = Arch
        Assert.Equal({"GENERAL", "CAMPOS"}, M.tvXmlNodes.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(N) N.Text))
        M.tvXmlNodes.SelectedNode = M.tvXmlNodes.Nodes(0).Nodes(0)
        Dim Campo As TextBox = M.pConExt.Controls(0).Controls.OfType(Of TextBox).First(Function(T) CStr(T.Tag) = "Titulo")
        Campo.Text = "Nuevo"
        Assert.True(M.btAplicar.Enabled)
        M.btAplicar.PerformClick()
        Assert.Contains("<Titulo>Nuevo</Titulo>", File.ReadAllText(Arch))
        M.Close()
        Assert.True(M.IsDisposed)
    End Sub

    Public Class ObjetoPrueba
        Public Seleccionada As SAIG.SAIGView.TipoSelección
        Public MinX As Single = 1, MaxX As Single = 3, MinY As Single = 1, MaxY As Single = 3
    End Class

    'Varios objetos bajo el clic: anterior/siguiente resaltan uno a la vez sin salirse de la lista
    <Fact>
    Public Sub VariosObjetosSeRecorrenYResaltan()
        Dim Objs() As ObjetoPrueba = {New ObjetoPrueba, New ObjetoPrueba, New ObjetoPrueba}
        Using O As New frmObjMul
            O.ObjAsoc = Objs
            O.IntObj = 2
            O.Show()
            Assert.Equal(SAIG.SAIGView.TipoSelección.Seleccionado, Objs(0).Seleccionada)
            For i As Integer = 1 To 3 : O.Siguiente.PerformClick() : Next
            Assert.Equal(2, O.ObjAct)
            Assert.False(O.Siguiente.Enabled)
            O.Anterior.PerformClick()
            O.Ubicar.PerformClick()
            Assert.Equal(1, O.ObjAct)
            Assert.Equal({0, 1, 0}, Objs.Select(Function(X) CInt(X.Seleccionada)))
        End Using
    End Sub

    'Carga la capa, abre sus propiedades como el botón Propiedades y pone su fondo por el campo VALFIS
    Private Shared Function FondoPorVALFIS(ByVal Arch As String, ByRef Cap As SAIG.SAIGView.Capa) As frmVenConf
        FrmPrin.LoadFiles({Arch})
        Cap = SAIG.SAIGView.Capas(SAIG.SAIGView.Capas.Count)
        FrmPrin.ObjEdit = Cap
        FrmPrin.btConProp_Click(FrmPrin.btConProp, EventArgs.Empty)
        Dim C As frmVenConf = Application.OpenForms.OfType(Of frmVenConf).First
        C.btShpActCam.PerformClick()
        C.cbShpFondo.SelectedIndex = C.cbShpFondo.Items.IndexOf("VALFIS")
        Return C
    End Function

    '15.9 Propiedades de la capa: el fondo por un campo con un esquema de colores pinta cada objeto con el color de su valor
    <Fact>
    Public Sub CapaColoreadaPorUnCampoConEsquema()
        Dim Dir As String = Carpeta()
        EscribeExposicion(Path.Combine(Dir, "expo"), {New PointType(2, 5, 0), New PointType(6, 5, 0)},
                          {"VALFIS", "VALHUM", "FUNVUL"}, {New Object() {1000.0, 10.0, "A"}, New Object() {2000.0, 20.0, "A"}})
        Dim Cap As SAIG.SAIGView.Capa = Nothing
        Using C As frmVenConf = FondoPorVALFIS(Path.Combine(Dir, "expo.shp"), Cap)
            C.cbShpAutoColPal.SelectedIndex = SAIG.SAIGView.ColDist.Rojo_Azul - 1
            C.btRedib.PerformClick()
            Assert.Equal(SAIG.SAIGView.ColDist.Rojo_Azul, Cap.PalCOLOR.AutoColor)
            'el menor valor toma el azul del esquema, el mayor un rojo
            Assert.Equal(Color.FromArgb(0, 0, 255).ToArgb, CType(Cap.CapCirculos(0).Brocha, SolidBrush).Color.ToArgb)
            Assert.True(CType(Cap.CapCirculos(1).Brocha, SolidBrush).Color.R > 200)
        End Using
    End Sub

    'Propiedades de la capa cargada: cuatro rangos recolorean cada objeto por su valor y el medio escrito queda como límite medio
    <Fact>
    Public Sub CapaCargadaConCuatroRangos()
        Dim Cap As SAIG.SAIGView.Capa = Nothing
        Using C As frmVenConf = FondoPorVALFIS(VentanaPrincipalTests.Capa(Carpeta()), Cap)
            C.btRedib.PerformClick()
            C.tbShpRanPal.Text = "4"
            C.cbShpConRan1.Checked = True : C.cbShpConRan2.Checked = True : C.cbShpConRan3.Checked = True
            C.tbShpMaxRanPal.Text = "2000" : C.tbShpMedRanPal.Text = "1500" : C.tbShpMinRanPal.Text = "1000"
            C.cbShpConRan1.BackColor = Color.Red : C.cbShpConRan3.BackColor = Color.Cyan
            C.btRedib.PerformClick()
            Assert.Equal("1500", C.tbShpMedRanPal.Text)
            Assert.Equal(Cap.PalCOLOR.Brocha(2).Color.ToArgb, CType(Cap.CapCirculos(1).Brocha, SolidBrush).Color.ToArgb)
        End Using
    End Sub

    '15.10 Propiedades de la grilla: seis rangos entre 0, 150 y 300 terminan en el máximo escrito
    <Fact>
    Public Sub GrillaConRangosParesTerminaEnElMaximo()
        Dim Arch As String = EscribeGRD(Path.Combine(Carpeta(), "malla.grd"), 2, 2, {0, 10, 0, 10, 0, 300}, {0, 100, 200, 300})
        FrmPrin.LoadFiles({Arch})
        Dim Gri As SAIG.SAIGView.Grilla = SAIG.SAIGView.Grillas(SAIG.SAIGView.Grillas.Count)
        FrmPrin.ObjEdit = Gri
        FrmPrin.btConProp_Click(FrmPrin.btConProp, EventArgs.Empty)
        Using C As frmVenConf = Application.OpenForms.OfType(Of frmVenConf).First
            C.cbShpAutoRanPal.SelectedIndex = 0
            C.tbShpRanPal.Text = "6"
            C.cbShpConRan1.Checked = True : C.cbShpConRan2.Checked = True : C.cbShpConRan3.Checked = True
            C.tbShpMaxRanPal.Text = "300" : C.tbShpMedRanPal.Text = "150" : C.tbShpMinRanPal.Text = "0"
            C.btRedib.PerformClick()
            Assert.Equal({0.0F, 75.0F, 150.0F, 200.0F, 250.0F, 300.0F}, Enumerable.Range(0, 6).Select(Function(i) Gri.Paleta.Rangos(i)))
        End Using
    End Sub

End Class
