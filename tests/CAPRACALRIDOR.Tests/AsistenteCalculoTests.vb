Imports System.IO
Imports System.Reflection
Imports CAPRACALRIDOR
Imports Crisis.Geometry
Imports SAIG
Imports Xunit

'El asistente de cálculo frmConfCAL, manejado por sus eventos sobre un proyecto pequeño:
'dos amenazas sísmicas (dos escenarios en [0, 10]²), una función de vulnerabilidad y una
'capa de exposición de puntos
Public Class AsistenteCalculoTests
    Implements IDisposable

    Private Dir As String
    Private Wiz As frmConfCAL

    Private CarpAnt As Integer = ArchivosDePrueba.Carpetas.Count

    'Una ventana principal propia, GrfTmp y Proyecto como los deja Main
    Private Function Preparar(ByVal NumAme As Integer, Optional ByVal NumPuntos As Integer = 3) As frmConfCAL
        DIR_APP = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        GrfTmp = Graphics.FromImage(New Bitmap(120, 120))
        PansCons = Nothing
        FrmPrin = New frmPrincipal
        FrmPrin.Show()
        SAIGView.VistaAerea = New SAIGView.VisAer(FrmPrin.pbVisAerea)
        Proyecto = New ClsProyCAPRA(FrmPrin.saigConPLANO)
        Dir = ArchivosDePrueba.Carpeta()
        Dim Fvu As String = Path.Combine(Dir, "f.fvu")
        ArchivosDePrueba.EscribeFvu(Fvu, "f", New Double(,) {{0, 0, 0}, {100, 1, 0}}, New Double(,) {{0, 0, 0}, {100, 0.1, 0}})
        For K As Integer = 1 To NumAme
            Dim Sub1 As String = Path.Combine(Dir, "A" & K)
            Directory.CreateDirectory(Sub1)
            Dim G As New SAIGView.Grilla(ArchivosDePrueba.EscribeTortuga(Sub1, {0.01, 0.02}, {K, 2 * K}, 0))
            SAIGView.Grillas.Add(G)
            G.Vulnerabilidad = Fvu
            G.SelRiesgo = SAIGView.SiNO.Si
            Proyecto.EvenMulti(K - 1, 0) = 1
        Next
        Dim Pts(NumPuntos - 1) As PointType, Vals(NumPuntos - 1)() As Object
        For I As Integer = 0 To NumPuntos - 1
            Pts(I) = New PointType(1 + (I Mod 9), 1 + ((I \ 9) Mod 9), 0)
            Vals(I) = New Object() {2.0 * (I + 1), 1.0, "A"}
        Next
        ArchivosDePrueba.EscribeExposicion(Path.Combine(Dir, "edif"), Pts, {"VALFIS", "VALHUM", "FUNVUL"}, Vals)
        Dim C As New SAIGView.Capa(Path.Combine(Dir, "edif.shp"))
        SAIGView.Capas.Add(C)
        C.SelRiesgo = SAIGView.SiNO.Si
        Proyecto.Descrip = "prueba"
        Assert.True(Proyecto.Save(Path.Combine(Dir, "p.cpv")))
        Wiz = New frmConfCAL
        Wiz.Show()
        Application.DoEvents()
        Return Wiz
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not IsNothing(Wiz) Then Wiz.Close() : Wiz.Dispose()
        Proyecto.Cambios = False : Proyecto.Close()
        'Suelta los eventos compartidos del mapa, que si no seguirían llegando a esta ventana
        FrmPrin.saigConPLANO = Nothing
        FrmPrin.Dispose()
        FrmPrin = Nothing
        PansCons = Nothing
        For I As Integer = ArchivosDePrueba.Carpetas.Count - 1 To CarpAnt Step -1
            Directory.Delete(ArchivosDePrueba.Carpetas(I), True) : ArchivosDePrueba.Carpetas.RemoveAt(I)
        Next
    End Sub

    Private Shared Sub Llama(ByVal F As Object, ByVal Nombre As String, Optional ByVal Ctl As Object = Nothing, Optional ByVal E As EventArgs = Nothing)
        F.GetType.GetMethod(Nombre, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F, New Object() {Ctl, If(E, EventArgs.Empty)})
    End Sub

    Private Shared Function Campo(ByVal F As Object, ByVal Nombre As String) As Object
        Return F.GetType.GetField(Nombre, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)
    End Function

    Private Shared Sub Esperar(ByVal Hasta As Func(Of Boolean), Optional ByVal Seg As Integer = 60)
        Dim T0 As Date = Now
        Do While Not Hasta() And (Now - T0).TotalSeconds < Seg
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    'Acepta el diálogo de carpeta de salida (ya apunta a DirSalida) desde un temporizador
    Private Shared Function AceptarCarpeta() As Timer
        Dim T As New Timer With {.Interval = 300}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If Not TypeOf F Is frmConfCAL AndAlso Not TypeOf F Is frmPrincipal AndAlso F.Visible AndAlso Not IsNothing(F.AcceptButton) Then
                                       F.AcceptButton.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    Private Function FinDelCalculo() As Boolean
        Return Not Wiz.tmFinCal.Enabled
    End Function

    'Multirriesgo de dos pasos; el .CPR lleva la matriz puesta en la tabla
    <Fact>
    Public Sub CalculoMultirriesgoHastaElFinConPausa()
        Preparar(2, 2000)
        Assert.Equal(1, Wiz.clbInfraestructura.Items.Count)
        Assert.True(Wiz.clbInfraestructura.GetItemChecked(0))
        Llama(Wiz, "btTemp_Click")
        Dim Tabla As DataTable = CType(Campo(Wiz, "SetDATOS"), DataSet).Tables(0)
        'La primera amenaza no está en ningún paso: el .CPR lleva sólo la fila de la segunda
        Tabla.Rows(0)("T01") = False : Tabla.Rows(0)("T02") = False
        Tabla.Rows(1)("T01") = False : Tabla.Rows(1)("T02") = True
        Llama(Wiz, "btSiguiente_Click")
        Assert.Equal(1, Wiz.ContHOJA)
        Assert.True(Wiz.pnPaso2.Visible)

        Llama(Wiz, "btCAPPLAY_Click")
        Llama(Wiz, "btCAPPAUSE_Click")
        Dim Hilo As Threading.Thread = Campo(Wiz, "PROSCalc")
        'Suspend vuelve antes de que el hilo se detenga (SuspendRequested)
        Esperar(Function() Hilo.ThreadState = Threading.ThreadState.Suspended, 10)
        Assert.Equal(Threading.ThreadState.Suspended, Hilo.ThreadState)
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt3, Wiz.lbMensaje.Text)
        Llama(Wiz, "btCAPPAUSE_Click")
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt2, Wiz.lbMensaje.Text)
        Esperar(AddressOf FinDelCalculo)

        Dim Cpr() As String = File.ReadAllLines(Path.Combine(Dir, "p.cpr"))
        Assert.Equal("AMENAZAS" & Space(16) & "1", Cpr(0))
        Assert.Equal("0 1 ", Cpr(3))
        Assert.True(File.Exists(Path.Combine(Dir, "p.log")))
        Assert.True(File.Exists(Path.Combine(Dir, "p_Total.res")))
        Assert.True(File.Exists(Path.Combine(Dir, "edif_Riesgo.dbf")))
        Assert.True(Proyecto.Totalcálculo > 0)
        Assert.Equal(100, Wiz.pbProgreso1.Value)
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt5, Wiz.lbMensaje.Text)
        Assert.Equal(1, Wiz.cbArcResul.Items.Count)
        'Con resultados no se vuelve a calcular
        Llama(Wiz, "btCAPPLAY_Click")
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt14, Wiz.lbMensaje.Text)
    End Sub

    'Detener el cálculo no deja resultados
    <Fact>
    Public Sub CalculoDetenidoNoDejaResultados()
        Preparar(1, 2000)
        Llama(Wiz, "btCAPPLAY_Click")
        Llama(Wiz, "btCAPPAUSE_Click")
        Dim Hilo As Threading.Thread = Campo(Wiz, "PROSCalc")
        Assert.True(Hilo.IsAlive)
        Llama(Wiz, "btCAPSTOP_Click")
        Esperar(AddressOf FinDelCalculo)
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt4, Wiz.lbMensaje.Text)
        Assert.Equal(0.0, Proyecto.Totalcálculo)
        Assert.False(File.Exists(Path.Combine(Dir, "p_Total.res")))
    End Sub

    'Un escenario de una amenaza
    <Fact>
    Public Sub CalculoDeUnEscenario()
        Preparar(2)
        Wiz.rbTipoAnal1.Checked = True
        Assert.Equal(2, Wiz.cbAmeDeter.Items.Count)
        Wiz.cbAmeDeter.SelectedIndex = 1
        Assert.Equal(SAIGView.SiNO.No, SAIGView.Grillas(0).SelRiesgo)
        Assert.Equal(2, Wiz.lbEscenario.Items.Count)
        Wiz.lbEscenario.SelectedIndex = 1
        Assert.Equal(1, Proyecto.MultiRiesgo)
        Llama(Wiz, "btSiguiente_Click")
        Llama(Wiz, "btCAPPLAY_Click")
        Esperar(AddressOf FinDelCalculo)
        Dim Cpr() As String = File.ReadAllLines(Path.Combine(Dir, "p.cpr"))
        Assert.Equal("AMENAZAS" & Space(16) & "1", Cpr(0))
        Assert.Equal("2", Cpr(3))
        Assert.True(Proyecto.Totalcálculo > 0)
        Assert.True(File.Exists(Path.Combine(Dir, "edif_Escenario 2.dbf")))
    End Sub

    'Estadísticas de un campo de resultados (desviación estándar de la muestra); un mínimo
    'de tres decimales queda dentro de la primera clase
    <Fact>
    Public Sub EstadisticasDeUnCampoDeResultados()
        Preparar(1)
        Wiz.Close()
        ArchivosDePrueba.EscribeExposicion(Path.Combine(Dir, "edif_Riesgo"), {New PointType(1, 1, 0), New PointType(2, 2, 0), New PointType(3, 3, 0), New PointType(4, 4, 0)},
                                           {"PAEFIS"}, {New Object() {2.006}, New Object() {4.0}, New Object() {6.0}, New Object() {8.0}})
        Wiz = New frmConfCAL With {.ContHOJA = 2}
        Wiz.Show()
        Assert.Equal(1, Wiz.cbArcResul.Items.Count)
        Wiz.cbArcResul.SelectedIndex = 0
        Assert.Contains("PAEFIS", Wiz.cbDatAnal.Items.Cast(Of String))
        Wiz.cbDatAnal.SelectedItem = "PAEFIS"
        Assert.Equal(8.0, CDbl(Wiz.tbMax.Text))
        Assert.Equal(2.006, CDbl(Wiz.tbMin.Text))
        Assert.Equal(5.0, CDbl(Wiz.tbProm.Text))
        Assert.Equal(Math.Round(Math.Sqrt(20 / 3), 2), CDbl(Wiz.tbDesSt.Text))
        Dim Frecs(,) As Single = Campo(Wiz, "Frecs")
        Dim Suma As Double = 0
        For I As Integer = 0 To Frecs.GetUpperBound(1)
            Suma += Frecs(2, I)
        Next
        Assert.Equal(CInt(Wiz.nudNumClases.Value), Frecs.GetUpperBound(1) + 1)
        Assert.Equal(1.0, Suma, 4)
    End Sub

    'Calculadora de campos (SDev es la desviación, no la varianza; un nombre corto deja
    'el primer "[" cerca del comienzo) y agrupación espacial en una capa de polígonos
    <Fact>
    Public Sub CalculadoraDeCamposYAgrupacion()
        Preparar(1)
        Wiz.cbShapeDest.SelectedIndex = 0
        Wiz.tbComando.Text = "VF2 = [0|EDIF.DBF!VALFIS] * 2 + SDev([0|EDIF.DBF!VALFIS])"
        Llama(Wiz, "btAplicarFun1_Click")
        'La capa está abierta: la columna nueva queda en su tabla (se escribe al guardar la capa)
        Dim T As DataTable = SAIGView.Capas(0).TablaObjetos
        Assert.True(SAIGView.Capas(0).ShapeAsoc.CambiosDBF)
        Assert.Equal({6.0, 10.0, 14.0}, T.Rows.Cast(Of DataRow).Select(Function(R) CDbl(R("VF2"))).ToArray)
        'Una tabla añadida sin vínculo con la capa no detiene la fórmula (la fórmula lee
        'la tabla por su nombre en mayúsculas: aquí, relativo a la carpeta actual)
        ArchivosDePrueba.EscribeExposicion(Path.Combine(Dir, "otra"), {New PointType(1, 1, 0)}, {"X"}, {New Object() {5.0}})
        File.Move(Path.Combine(Dir, "otra.dbf"), Path.Combine(Dir, "OTRA.DBF"))
        Wiz.GetType.GetField("TabVinAdi", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Wiz, {"OTRA.DBF"})
        Wiz.tbComando.Text = "VF3 = [1|OTRA!X] + 1"
        Environment.CurrentDirectory = Dir
        Try
            Llama(Wiz, "btAplicarFun1_Click")
        Finally
            Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        End Try
        Assert.True(SAIGView.Capas(0).TablaObjetos.Columns.Contains("VF3"))

        Dim Pol As String = Path.Combine(Dir, "zonas")
        EscribePoligonos(Pol, {New RectangleF(0, 0, 2.5, 10), New RectangleF(2.5, 0, 7.5, 10)})
        Wiz.GetType.GetField("NomShaReunion2", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Wiz, Pol & ".shp")
        Wiz.lbComAgrup.Items.Add("TOT = Suma([0|EDIF.DBF!VALFIS])")
        Wiz.lbComAgrup.Items.Add("N = [0|ZONAS!ID] + 1")
        Wiz.lbComAgrup.Items.Add("DS = SDev([0|EDIF.DBF!VALFIS])")
        Llama(Wiz, "btAplicarFun2_Click")
        T = ArchivosDePrueba.LeeTabla(Pol & ".dbf")
        Assert.Equal({6.0, 6.0}, T.Rows.Cast(Of DataRow).Select(Function(R) CDbl(R("TOT"))).ToArray)
        Assert.Equal({1.0, 2.0}, T.Rows.Cast(Of DataRow).Select(Function(R) CDbl(R("N"))).ToArray)
        'Con un solo punto en la zona no hay desviación
        Assert.Equal(Math.Sqrt(2), CDbl(T.Rows(0)("DS")), 4)
        Assert.Equal(0.0, CDbl(T.Rows(1)("DS")))
    End Sub

    'Mapas de amenaza de dos periodos, un escenario y un campo de una capa a grillas;
    'cada archivo se abre como grilla del mapa
    <Fact>
    Public Sub ExportacionesSeAbrenComoGrillas()
        Preparar(1)
        Wiz.ContHOJA = 4
        Llama(Wiz, "btSiguiente_Click")
        Wiz.cbAmeDisp.SelectedIndex = 0
        For I As Integer = 0 To Wiz.clbPer.Items.Count - 1
            Wiz.clbPer.SetItemChecked(I, I < 2)
        Next
        Wiz.cbUseGra2.Checked = True
        Assert.Equal("Grilla X(°):", Wiz.lbGrillaX2.Text)
        Wiz.tbDelX2.Text = "1" : Wiz.tbDelY2.Text = "1"
        Dim T As Timer = AceptarCarpeta()
        Llama(Wiz, "btIniExpor_Click")
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt96, Wiz.lbMensaje.Text)
        Wiz.cbUseGra3.Checked = True
        Wiz.tbDelX3.Text = "1" : Wiz.tbDelY3.Text = "1"
        Wiz.lbEscAMEs.SelectedIndex = 1
        Llama(Wiz, "btIniExpESC_Click")
        Wiz.rbPanCon2.Checked = True
        Assert.True(Wiz.pnExpShape.Visible)
        Wiz.cbSHP2GRD.SelectedIndex = 0
        Wiz.clbCamposGRD.SetItemChecked(Wiz.clbCamposGRD.Items.IndexOf("VALFIS"), True)
        Wiz.cbUseGra1.Checked = True
        Wiz.tbDelX1.Text = "1" : Wiz.tbDelY1.Text = "1"
        Llama(Wiz, "btIniSHP2GRD_Click")
        T.Stop()
        For Each Arch As String In {"sismo_T50_I1.grd", "sismo_T100_I1.grd", "sismo_E2_I1_M1.grd", "edif[VALFIS].grd"}
            Assert.True(File.Exists(Path.Combine(Dir, Arch)), Arch)
            Assert.NotEqual("", New SAIGView.Grilla(Path.Combine(Dir, Arch)).Archivo)
        Next
    End Sub

    'Lo que el asistente revisa antes de calcular y al agregar un periodo de retorno;
    'un clic en la lista de capas la quita del cálculo aunque la lista cambie luego su casilla
    '(Mono, en el elemento ya elegido), y la lista Destino la sigue sin guardar la fórmula
    'escrita para la lista anterior
    <Fact>
    Public Sub ErroresQueRevisaElAsistente()
        Preparar(1)
        Wiz.GetType.GetField("TabVinAdi", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Wiz, {Path.Combine(Dir, "otra.dbf")})
        Wiz.cbShapeDest.SelectedIndex = 0
        Wiz.tbComando.Text = "T1 = [0|EDIF!VALFIS]"
        Wiz.clbInfraestructura.SelectedIndex = 0
        Dim Clic As MethodInfo = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Clic.Invoke(Wiz.clbInfraestructura, {EventArgs.Empty})
        Wiz.clbInfraestructura.SetItemChecked(0, True)
        Assert.Equal(SAIGView.SiNO.No, SAIGView.Capas(0).SelRiesgo)
        Assert.False(Wiz.clbInfraestructura.GetItemChecked(0))
        Assert.Equal({"OTRA.DBF"}, Wiz.cbShapeDest.Items.Cast(Of String).ToArray)
        Wiz.cbShapeDest.SelectedIndex = 0
        Assert.Equal("", Wiz.tbComando.Text)
        Assert.False(Wiz.btAplicarFun1.Enabled)
        Llama(Wiz, "btCAPPLAY_Click")
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt11, Wiz.lbMensaje.Text)
        Clic.Invoke(Wiz.clbInfraestructura, {EventArgs.Empty})
        Assert.True(Wiz.clbInfraestructura.GetItemChecked(0))
        Assert.Equal("EDIF.DBF", Wiz.cbShapeDest.Items(0))
        SAIGView.Grillas(0).Vulnerabilidad = ""
        Llama(Wiz, "btCAPPLAY_Click")
        Assert.StartsWith(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt12, Wiz.lbMensaje.Text)
        Assert.False(File.Exists(Path.Combine(Dir, "p.cpr")))

        Dim N As Integer = Wiz.clbPer.Items.Count
        Wiz.tbNewRet.Text = ""
        Llama(Wiz, "tbNewRet_KeyUp", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt13, Wiz.lbMensaje.Text)
        Wiz.tbNewRet.Text = "250"
        Llama(Wiz, "tbNewRet_KeyUp", Nothing, New KeyEventArgs(Keys.Enter))
        Assert.Equal(N + 1, Wiz.clbPer.Items.Count)
    End Sub


    'Aplica Accion al primer diálogo modal que se abra (mensaje, visor o calculadora) y se detiene
    Private Shared Function Contestar(ByVal Accion As Action(Of Form)) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim F As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(X) X.Modal AndAlso X.Visible)
                               If F Is Nothing Then Exit Sub
                               T.Stop()
                               Accion(F)
                           End Sub
        T.Start()
        Return T
    End Function

    Private Shared Sub PulsarSi(ByVal F As Form)
        F.Controls.OfType(Of Button).First(Function(B) B.Text.Contains("Yes")).PerformClick()
    End Sub

    'Calcula el único escenario 2 de la primera amenaza y espera el fin
    Private Sub CalcularEscenario()
        Wiz.rbTipoAnal1.Checked = True
        Wiz.cbAmeDeter.SelectedIndex = 0
        Wiz.lbEscenario.SelectedIndex = 1
        Llama(Wiz, "btCAPPLAY_Click")
        Esperar(AddressOf FinDelCalculo)
    End Sub

    'En el modo probabilístico calcula la amenaza activa en un paso de la matriz aunque
    'nada la haya seleccionado, y no calcula si ninguna amenaza está activa
    <Fact>
    Public Sub ProbabilisticoCalculaLasAmenazasActivasEnLaMatriz()
        Preparar(1)
        SAIGView.Grillas(0).SelRiesgo = SAIGView.SiNO.No
        Dim Tabla As DataTable = CType(Campo(Wiz, "SetDATOS"), DataSet).Tables(0)
        Tabla.Rows(0)("T01") = False
        Llama(Wiz, "btCAPPLAY_Click")
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt15, Wiz.lbMensaje.Text)
        Assert.False(File.Exists(Path.Combine(Dir, "p.cpr")))
        Tabla.Rows(0)("T01") = True
        Llama(Wiz, "btCAPPLAY_Click")
        Esperar(AddressOf FinDelCalculo)
        Assert.Equal("1 ", File.ReadAllLines(Path.Combine(Dir, "p.cpr"))(3))
        Assert.True(Proyecto.Totalcálculo > 0)
    End Sub

    '"+" muestra la caja del periodo nuevo y agrega lo escrito en ella
    <Fact>
    Public Sub AgregarMuestraLaCajaDelPeriodo()
        Preparar(1)
        Wiz.ContHOJA = 4
        Llama(Wiz, "btSiguiente_Click")
        Assert.False(Wiz.tbNewRet.Visible)
        Llama(Wiz, "btAgregar_Click", Wiz.btAgregar)
        Assert.True(Wiz.tbNewRet.Visible)
        Assert.Same(Wiz.tbNewRet, Wiz.ActiveControl)
        Wiz.tbNewRet.Text = "500"
        Llama(Wiz, "btAgregar_Click", Wiz.btAgregar)
        Assert.Contains("500", Wiz.clbPer.Items.Cast(Of String))
    End Sub

    'Cada botón abre la vulnerabilidad de la amenaza de su panel, y el visor se
    'cierra con su botón
    <Fact>
    Public Sub CadaBotonAbreLaVulnerabilidadDeSuPanel()
        Preparar(2)
        Dim Fvu As String = SAIGView.Grillas(0).Vulnerabilidad, Otra As String = Path.Combine(Dir, "g.fvu")
        File.Copy(Fvu, Otra)
        SAIGView.Grillas(1).Vulnerabilidad = Otra
        Wiz.rbTipoAnal1.Checked = True
        Wiz.cbAmeDeter.SelectedIndex = 1
        Dim Abiertos As New List(Of String)
        For Each B As Button In {Wiz.btExpFunVun2, Wiz.btExpFunVun1}
            Contestar(Sub(F)
                          Abiertos.Add(CType(F, frmExpVul).FileAct)
                          CType(F, frmExpVul).btCancel.PerformClick()
                      End Sub)
            Llama(Wiz, "btExpFunVun1_Click", B)
        Next
        Assert.Equal({Otra, Fvu}, Abiertos.ToArray)
    End Sub

    'La bitácora de un escenario dice lo calculado, en su orden
    <Fact>
    Public Sub BitacoraDeUnEscenario()
        Preparar(1, 12)
        CalcularEscenario()
        Dim L() As String = File.ReadAllLines(Path.Combine(Dir, "p.log")).Where(Function(X) X.Trim <> "").ToArray
        Dim Linea = Function(Inicio As String) Array.FindIndex(L, Function(X) X.StartsWith(Inicio))
        Assert.DoesNotContain(L, Function(X) X.Contains("multiamenaza"))
        Assert.Contains(Format(Now, "dd/MM/yy"), L(Linea("Fecha del cálculo:")))
        Assert.EndsWith("| 12", L(Linea("edif.shp")).TrimEnd)
        Dim Ame As Integer = Linea(Path.GetFileName(SAIGView.Grillas(0).Archivo))
        Assert.True(Linea("Archivos de amenaza") < Ame And Ame < Linea("f.fvu"))
        Assert.Equal("2. " & SAIGView.Grillas(0).NomEscenario(1), L(Linea("Escenario") + 1))
        'Tras la bitácora del asistente el cálculo agrega la suya
        Assert.Equal("Fin de la bitácora.", L(Linea("* CALCULO") - 1))
    End Sub

    'Al terminar muestra la fecha de inicio y los tiempos
    <Fact>
    Public Sub TiemposDelCalculo()
        Preparar(1)
        Wiz.ContHOJA = 1
        Llama(Wiz, "btSiguiente_Click")
        Llama(Wiz, "btCAPPLAY_Click")
        Esperar(AddressOf FinDelCalculo)
        Assert.StartsWith(Format(Now, "dd/MM/yy"), Wiz.lbFecIni.Text)
        For Each L As Label In {Wiz.lbFecIni, Wiz.lbTieTot, Wiz.lbTieAct}
            Assert.Matches("\d\d:\d\d:\d\d", L.Text)
            Assert.True(Tinta(L) > 0, L.Name)
        Next
    End Sub

    'Puntos oscuros del control dibujado (Mono no dibuja el texto que no cabe)
    Private Shared Function Tinta(ByVal C As Control) As Integer
        Dim Bm As New Bitmap(C.Width, C.Height)
        C.DrawToBitmap(Bm, New Rectangle(Point.Empty, C.Size))
        Return Enumerable.Range(0, C.Width * C.Height).Count(Function(K) Bm.GetPixel(K Mod C.Width, K \ C.Width).GetBrightness < 0.5)
    End Function

    'Al abrir el asistente la matriz muestra marcado el paso activo de la primera fila
    <Fact>
    Public Sub MatrizMuestraElPasoActivo()
        Preparar(1)
        Dim Marcado As Integer = Tinta(Wiz.dgTempor)
        CType(Campo(Wiz, "SetDATOS"), DataSet).Tables(0).Rows(0)("T01") = False
        Assert.True(Marcado > Tinta(Wiz.dgTempor))
    End Sub

    'El mensaje entero queda en la ayuda emergente y en la etiqueta, que no tapa "Anterior"
    <Fact>
    Public Sub MensajeEnteroYAnteriorLegible()
        Preparar(1)
        Llama(Wiz, "btRemFile_Click")
        Dim Msg As String = CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt27
        Assert.Equal(Msg, Wiz.TtMensaje.GetToolTip(Wiz.lbMensaje))
        Msg = CAPRACALRIDOR.My.Resources.ModVentanas.ConPlayTxt11
        Assert.True(TextRenderer.MeasureText(Msg, Wiz.lbMensaje.Font, New Size(Wiz.lbMensaje.Width, 0), TextFormatFlags.WordBreak).Height <= Wiz.lbMensaje.Height)
        Assert.False(Wiz.lbMensaje.Bounds.IntersectsWith(Wiz.btAnterior.Bounds))
        Dim ConTexto As Integer = Tinta(Wiz.btAnterior)
        Wiz.btAnterior.Text = ""
        Assert.True(ConTexto > Tinta(Wiz.btAnterior))
    End Sub

    'Los controles del posproceso se usan: la calculadora da la fórmula que se aplica,
    'y los vínculos abren su diálogo
    <Fact>
    Public Sub PosprocesoUsable()
        Preparar(1)
        Assert.True(Wiz.cbShapeDest.Enabled And Wiz.btCalShape1.Enabled And Wiz.btAgrVinc.Enabled)
        Dim Abierto As Form = Nothing
        Contestar(Sub(F)
                      Abierto = F
                      CType(F, frmSelCol).btCancelar.PerformClick()
                  End Sub)
        Llama(Wiz, "btAgrVinc_Click", Wiz.btAgrVinc)
        Assert.IsType(Of frmSelCol)(Abierto)
        Assert.Equal(0, Wiz.lbRelTablas.Items.Count)
    End Sub

    'OK de la calculadora deja la fórmula y el asistente sigue atendiendo
    <Fact>
    Public Sub CalculadoraDevuelveLaFormulaYLiberaElAsistente()
        Preparar(1)
        Wiz.cbShapeDest.SelectedIndex = 0
        Contestar(Sub(F)
                      With CType(F, frmCalCam)
                          .tbNomCampo.Text = "doble"
                          .tbExpresion.Text = .TextoCampo(0, "VALFIS") & " * 2"
                          .btOK.PerformClick()
                      End With
                  End Sub)
        Llama(Wiz, "btCalShape1_Click", Wiz.btCalShape1)
        Assert.Equal("DOBLE = [0|EDIF!VALFIS] * 2", Wiz.tbComando.Text)
        Assert.True(Wiz.btAplicarFun1.Enabled)
        Assert.True(Wiz.Enabled And FrmPrin.Enabled)
    End Sub

    'Pausar y Detener se pueden usar mientras corre el cálculo
    <Fact>
    Public Sub PausarYDetenerMientrasCalcula()
        Preparar(1, 2000)
        Assert.False(Wiz.btCAPPAUSE.Enabled Or Wiz.btCAPSTOP.Enabled)
        Llama(Wiz, "btCAPPLAY_Click")
        Assert.True(Wiz.btCAPPAUSE.Enabled And Wiz.btCAPSTOP.Enabled)
        Esperar(AddressOf FinDelCalculo)
        Assert.False(Wiz.btCAPPAUSE.Enabled Or Wiz.btCAPSTOP.Enabled)
    End Sub

    'La agrupación ve los campos de la exposición y suma VALFIS por polígono
    <Fact>
    Public Sub AgrupacionConLaCalculadora()
        Preparar(1, 12)
        Dim Pol As String = Path.Combine(Dir, "zonas")
        EscribePoligonos(Pol, {New RectangleF(0, 0, 2.5, 10), New RectangleF(2.5, 0, 7.5, 10)})
        Wiz.GetType.GetField("NomShaReunion2", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Wiz, Pol & ".shp")
        Dim Tablas() As frmCalCam.TablaCalc = Nothing
        Contestar(Sub(F)
                      With CType(F, frmCalCam)
                          Tablas = .Tablas
                          .cbFuncion.SelectedIndex = 4
                          .tbNomCampo.Text = "SUMVF"
                          .tbExpresion.Text = .TextoCampo(1, "VALFIS")
                          .btOK.PerformClick()
                      End With
                  End Sub)
        Llama(Wiz, "btCalShape1_Click", Wiz.btCalShape2)
        Assert.Contains("VALFIS", Tablas(1).Columnas)
        Assert.NotEqual(Tablas(0).ID, Tablas(1).ID)
        Llama(Wiz, "btAplicarFun2_Click")
        Dim T As DataTable = ArchivosDePrueba.LeeTabla(Pol & ".dbf")
        Assert.Equal({48.0, 108.0}, T.Rows.Cast(Of DataRow).Select(Function(R) CDbl(R("SUMVF"))).ToArray)
    End Sub

    '"Rehacer bitácora" tras un cálculo rehace y muestra la bitácora
    <Fact>
    Public Sub RehacerBitacoraTrasElCalculo()
        Preparar(1)
        CalcularEscenario()
        Llama(Wiz, "btResLog_Click")
        Assert.Contains("* FIN", Wiz.rtbProyPros.Text)
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModVentanas.ConfForVis2, Wiz.lbMensaje.Text)
        'Una amenaza sin función de vulnerabilidad: la bitácora se rehace igual, hasta su fin
        File.Delete(Path.Combine(Dir, "p.log"))
        SAIGView.Grillas(0).Vulnerabilidad = ""
        Llama(Wiz, "btResLog_Click")
        Assert.Contains(CAPRACALRIDOR.My.Resources.ModVentanas.ConfCreaLog10, Wiz.rtbProyPros.Text)
    End Sub

    'Reiniciar borra todo lo que escribió el cálculo
    <Fact>
    Public Sub ReiniciarBorraLosArchivosDelCalculo()
        Preparar(1)
        CalcularEscenario()
        Assert.True(File.Exists(Path.Combine(Dir, "p_Escenarios.res")))
        Contestar(AddressOf PulsarSi)
        Llama(Wiz, "btReiniciar_Click", Wiz.btReiniciar)
        Assert.Equal(0.0, Proyecto.Totalcálculo)
        Assert.Equal({"A1", "edif.dbf", "edif.shp", "f.fvu", "p.cpv"}, Directory.GetFileSystemEntries(Dir).Select(AddressOf Path.GetFileName).OrderBy(Function(X) X, StringComparer.Ordinal).ToArray)
    End Sub

    'Al terminar el cálculo los resultados se unen a la capa, y colorear por uno de
    'ellos desde el árbol del proyecto pinta los puntos con su clase
    <Fact>
    Public Sub ColorearPorResultadosTrasElCalculo()
        Preparar(1)
        CalcularEscenario()
        Dim C As SAIGView.Capa = SAIGView.Capas(0)
        Dim Nodo As New TreeNode("PERFIS") With {.Name = "RESULTADOS_CAP_0_COLDAT_PERFIS(ESC 2)", .Tag = "PERFIS"}
        FrmPrin.GetType.GetMethod("tvExpCal_NodeMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(FrmPrin, {FrmPrin.tvExpCal, New TreeNodeMouseClickEventArgs(Nodo, MouseButtons.Left, 2, 0, 0)})
        Assert.Equal("PERFIS(ESC 2)", C.FondoAsoc)
        FrmPrin.saigConPLANO.Herramienta = SAIGView.Comandos.ZoomTotal
        SAIGView.Grillas(0).Visible = False
        SAIGView.Redibujar(True, True, True)
        Dim Img As New Bitmap(FrmPrin.saigConPLANO.Imagen(False, False))
        Dim Punto As Color = Img.GetPixel(CInt(SAIGView.Geo2DibX(1)), CInt(SAIGView.Geo2DibY(1)))
        Assert.Equal(CType(C.CapCirculos(0).Brocha, SolidBrush).Color.ToArgb, Punto.ToArgb)
    End Sub

End Class
