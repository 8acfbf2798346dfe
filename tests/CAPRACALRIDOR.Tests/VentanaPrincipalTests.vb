Imports System.IO
Imports Crisis.Geometry
Imports CAPRACALRIDOR
Imports CAPRACALRIDOR.ModPrincipal
Imports Xunit

''' <summary> Trabajos de la ventana principal: proyectos, datos, capas, mapa, tabla, cálculo, amenaza, ventana, tutor </summary>
Public Class VentanaPrincipalTests
    Implements IDisposable, IClassFixture(Of CierreVentana)

    Private Shared Mia As frmPrincipal
    Private Shared MiProyecto As ClsProyCAPRA

    ''' <summary> La ventana principal como la deja Main antes de mostrarla, sin proyecto ni capas </summary>
    Friend Shared Function Ventana() As frmPrincipal
        If Mia Is Nothing OrElse Mia.IsDisposed OrElse FrmPrin IsNot Mia Then
            'como Main, un error que escapa de un evento no cierra las ventanas
            If Mia Is Nothing Then AddHandler Application.ThreadException, Sub(o, e) Console.WriteLine(e.Exception)
            DIR_APP = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
            'una ventana que otra prueba dejó deja de oír los eventos compartidos del mapa y se libera
            If FrmPrin IsNot Nothing AndAlso FrmPrin IsNot Mia AndAlso Not FrmPrin.IsDisposed Then FrmPrin.saigConPLANO = Nothing : FrmPrin.Dispose()
            PansCons = Nothing
            FrmPrin = New frmPrincipal
            Mia = FrmPrin
            FrmPrin.PicTmp.BackgroundImage = New Bitmap(120, 120, Imaging.PixelFormat.Format24bppRgb)
            GrfTmp = Graphics.FromImage(FrmPrin.PicTmp.BackgroundImage)
            TutorOBJ = New Tutoring
            FrmPrin.CrearArbolDatos()
            FrmPrin.CrearArbolProyectos()
            SAIG.SAIGView.VistaAerea = New SAIG.SAIGView.VisAer(FrmPrin.pbVisAerea)
            FrmPrin.Show()
        End If
        If Proyecto Is Nothing OrElse Proyecto IsNot MiProyecto Then Proyecto = New ClsProyCAPRA(FrmPrin.saigConPLANO) : MiProyecto = Proyecto
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Proyecto.Close()
        FrmPrin.saigConPLANO.Borrar()
        FrmPrin.Enabled = True
        Application.DoEvents()
        Return FrmPrin
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Proyecto IsNot Nothing AndAlso FrmPrin IsNot Nothing Then Proyecto.Cambios = False : Proyecto.Close()
    End Sub

    ''' <summary> Responde los mensajes y diálogos que se abran (pulsa el botón Texto o el primero) y guarda lo que decían </summary>
    Friend Shared Function Responder(ByVal Textos As List(Of String), Optional ByVal Boton As String = "") As Timer
        Dim T As New Timer With {.Interval = 150}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   If F.Modal AndAlso F.GetType.Assembly IsNot GetType(frmPrincipal).Assembly Then
                                       Dim Bts = F.Controls.OfType(Of Button)().ToList()
                                       Dim Campo = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                       Textos.Add(If(Campo Is Nothing, F.Text, CStr(Campo.GetValue(F))))
                                       Dim B As Button = Bts.FirstOrDefault(Function(X) Boton <> "" AndAlso X.Text.Contains(Boton))
                                       If B Is Nothing Then B = Bts.FirstOrDefault()
                                       If B IsNot Nothing Then B.PerformClick() Else F.Close()
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary> Una grilla DSBB de 3 x 3 sobre [0, 10]² con valores 1..9 </summary>
    Private Shared Function Grilla(ByVal Dir As String) As String
        Return EscribeGRD(Path.Combine(Dir, "malla.grd"), 3, 3, {0, 10, 0, 10, 1, 9}, {1, 2, 3, 4, 5, 6, 7, 8, 9})
    End Function

    ''' <summary> Una capa de exposición de dos puntos </summary>
    Friend Shared Function Capa(ByVal Dir As String, Optional ByVal Nombre As String = "expo") As String
        EscribeExposicion(Path.Combine(Dir, Nombre), {New PointType(2, 5, 0), New PointType(6, 5, 0)},
                          {"VALFIS", "VALHUM", "FUNVUL"}, {New Object() {1000.0, 10.0, "A"}, New Object() {2000.0, 20.0, "A"}})
        Return Path.Combine(Dir, Nombre & ".shp")
    End Function

    'Archivos de datos: .shp y .grd se cargan como capa y grilla y los paneles de consulta se activan
    <Fact>
    Public Sub CargarArchivosDeDatosActivaLosPaneles()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        For Each P As Panel In PansCons
            P.Enabled = False
        Next
        Dim Shp As String = Capa(Dir)
        F.LoadFiles({Shp, Grilla(Dir)})
        Assert.Equal(0, SAIG.SAIGView.Capas.Count)
        Assert.Equal(0, SAIG.SAIGView.Grillas.Count)
        Assert.True(PansCons.All(Function(P) P.Enabled))
        'el mismo archivo no se carga dos veces
        F.LoadFiles({Shp})
        Assert.Equal(0, SAIG.SAIGView.Capas.Count)
        'explorador de datos: una carpeta de la lista (como la deja btBuscarDat) y un archivo cargado desde ella
        Dim Total As String = GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", "0")
        SaveSetting("CAPRASIG", "DIR_LOC", "UBI" & CInt(Total) + 1, Dir)
        SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", CInt(Total) + 1)
        Try
            InvocaPrivado(F, "btRefArbolDat_Click", F.btRefArbolDat, EventArgs.Empty)
            Dim Nodo As TreeNode = F.twExpDatos.Nodes.Cast(Of TreeNode).First(Function(N) CStr(N.Tag) = Dir).Nodes.Cast(Of TreeNode).SelectMany(Function(N) N.Nodes.Cast(Of TreeNode)).First(Function(N) CStr(N.Tag).EndsWith("malla.grd"))
            F.twExpDatos.SelectedNode = Nodo
            InvocaPrivado(F, "btExpCar_Click", F.btExpCar, EventArgs.Empty) 'explorer.exe no está: la ventana sigue
            Proyecto.Close()
            InvocaPrivado(F, "btCargarDat_Click", F.btCargarDat, EventArgs.Empty)
            Assert.Equal(0, SAIG.SAIGView.Grillas.Count)
            Assert.Equal(-1, SAIG.SAIGView.Capas.Count)
        Finally
            SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", Total)
        End Try
    End Sub

    'Proyectos: abrir desde la lista de recientes, guardar, y abrir un ejemplo del menú
    <Fact>
    Public Sub ProyectoSeAbreGuardaYSeAbreUnEjemplo()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        Dim Arch As String = Path.Combine(Dir, "Proy9.cpv")
        Dim P As New ClsProyCAPRA(New SAIG.SAIGView) With {.Pais = "Pais9", .Descrip = "uno"}
        Assert.True(P.Save(Arch))
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos)
        Try
            F.ActProyectosArbol(Arch)
            Assert.Equal(Arch, Proyecto.Archivo)
            Assert.Contains(F.tvExpProy.Nodes.Cast(Of TreeNode).SelectMany(Function(N) N.Nodes.Cast(Of TreeNode)), Function(N) N.Text = "Proy9.cpv")
            'el nodo de la fecha de creación abre el calendario en ese día
            Dim Dia As Date
            Dim Cal As New Timer With {.Interval = 150}
            AddHandler Cal.Tick, Sub()
                                     For Each Fe As frmFecha In Application.OpenForms.OfType(Of frmFecha).ToList
                                         Cal.Stop() : Dia = Fe.mcCalendario.SelectionStart : Fe.btCerrar.PerformClick() : Fe.Close()
                                     Next
                                 End Sub
            Cal.Start()
            Dim Fecha As TreeNode = F.tvExpProy.Nodes.Cast(Of TreeNode).SelectMany(Function(N) N.Nodes.Cast(Of TreeNode)).First(Function(N) N.Text = "Proy9.cpv").Nodes.Cast(Of TreeNode).First(Function(N) N.Name.EndsWith("_FECH_CREA"))
            InvocaPrivado(F, "tvExpProy_NodeMouseDoubleClick", F.tvExpProy, New TreeNodeMouseClickEventArgs(Fecha, MouseButtons.Left, 2, 0, 0))
            Cal.Stop()
            Assert.Equal(P.Creacion.Date, Dia.Date)
            Proyecto.Descrip = "dos"
            F.mnuGuarProy.PerformClick()
            Dim Leido As New ClsProyCAPRA(Nothing)
            Assert.True(Leido.Open(Arch, False))
            Assert.Equal("dos", Leido.Descrip)
            Dim Ej As String = Path.Combine(SAIG.modManFiles.NombreDIR(Application.ExecutablePath), "Ejemplos", "Ej9")
            Directory.CreateDirectory(Ej)
            Assert.True(P.Save(Path.Combine(Ej, "Ej9.cpv")))
            F.mnuProyEjem.MenuItems.Clear()
            F.CrearListaEjemplos()
            Proyecto.Cambios = False
            F.mnuProyEjem.MenuItems.Cast(Of MenuItem).First(Function(M) M.Text = "Ej9").PerformClick()
            Assert.Equal("Ej9.cpv", SAIG.modManFiles.NombreFILE(Proyecto.Archivo))
        Finally
            T.Stop()
            If Directory.Exists(Path.Combine(SAIG.modManFiles.NombreDIR(Application.ExecutablePath), "Ejemplos")) Then Directory.Delete(Path.Combine(SAIG.modManFiles.NombreDIR(Application.ExecutablePath), "Ejemplos"), True)
        End Try
        Assert.Empty(Textos)
    End Sub

    'Capas: doble clic sobre el nodo de una capa cambia la visibilidad de esa capa
    <Fact>
    Public Sub DobleClicEnElArbolCambiaLaVisibilidadDeLaCapa()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir, "a"), Capa(Dir, "b")})
        Dim B As SAIG.SAIGView.Capa = SAIG.SAIGView.Capas(1)
        Dim Antes As Integer = B.Visible
        F.ArbolCapas.SelectedNode = BuscaNodoTag(F.ArbolCapas.Nodes, "CAPA_" & B.ID)
        InvocaPrivado(F, "ArbolCapas_DoubleClick", F.ArbolCapas, EventArgs.Empty)
        Assert.NotEqual(Antes, CInt(B.Visible))
        Assert.Equal(Antes, CInt(SAIG.SAIGView.Capas(0).Visible))
    End Sub

    Private Shared Function BuscaNodoTag(ByVal Nodos As TreeNodeCollection, ByVal Tag As String) As TreeNode
        For Each N As TreeNode In Nodos
            If CStr(N.Tag) = Tag Then Return N
            Dim H As TreeNode = BuscaNodoTag(N.Nodes, Tag)
            If H IsNot Nothing Then Return H
        Next
        Return Nothing
    End Function

    Private Shared Sub InvocaPrivado(ByVal F As Object, ByVal Nombre As String, ParamArray Args() As Object)
        F.GetType().GetMethod(Nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(F, Args)
    End Sub

    'Mapa: un clic sobre seis objetos abre la lista; elegir el sexto lo selecciona (antes DialogResult 8 fallaba)
    <Fact>
    Public Sub ClicSobreVariosObjetosSeleccionaElElegido()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        EscribeExposicion(Path.Combine(Dir, "seis"), Enumerable.Range(1, 6).Select(Function(i) New PointType(i, 5, 0)).ToArray,
                          {"VALFIS"}, Enumerable.Range(1, 6).Select(Function(i) New Object() {i * 10.0}).ToArray)
        F.LoadFiles({Path.Combine(Dir, "seis.shp")})
        F.mnuExt.PerformClick()
        F.tsbZoomMAS.PerformClick()
        F.mnuRedibujar.PerformClick()
        SAIG.SAIGView.Capas(0).VerTabla = SAIG.SAIGView.SiNO.Sí 'en la cuadrícula de propiedades
        F.Actual_PLANO()
        Dim Circ = SAIG.SAIGView.Capas(0).CapCirculos
        Dim Objs() As Object = Enumerable.Range(0, Circ.Count + 1).Select(Function(i) CObj(Circ(i))).Where(Function(O) O IsNot Nothing).ToArray
        Assert.Equal(6, Objs.Length)
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               Dim L As frmObjMul = Application.OpenForms.OfType(Of frmObjMul).FirstOrDefault
                               If L Is Nothing Then Exit Sub
                               T.Stop()
                               For i As Integer = 1 To 5
                                   L.Siguiente.PerformClick()
                               Next
                               L.Aceptar.PerformClick()
                           End Sub
        T.Start()
        InvocaPrivado(F, "saigConPLANO_SelObj", 5, 6.0F, 5.0F, Objs)
        T.Stop()
        Assert.Equal(SAIG.SAIGView.TipoSelección.Inicio, Objs(5).Seleccionada)
    End Sub

    ''' <summary> Contesta el diálogo de archivo que se abra con el nombre dado (cuadro de nombre editable y botón Guardar/Abrir) </summary>
    Friend Shared Function ResponderArchivo(ByVal Archivo As String) As Timer
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms
                                   Dim Nombre As ComboBox = F.Controls.OfType(Of ComboBox).FirstOrDefault(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown)
                                   If F.Modal AndAlso Nombre IsNot Nothing Then
                                       T.Stop()
                                       Nombre.Text = Archivo
                                       F.Controls.OfType(Of Button).First(Function(B) B.Text.Contains("Save") OrElse B.Text.Contains("Open")).PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        T.Start()
        Return T
    End Function

    'Tabla de atributos: Guardar... recién cargada la capa (sin Actualizar) carga la tabla en su pestaña y la exporta a .csv
    <Fact>
    Public Sub TablaDeLaCapaSeExportaACsv()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir)})
        SAIG.SAIGView.Capas(0).VerTabla = SAIG.SAIGView.SiNO.Sí 'en la cuadrícula de propiedades
        F.Actual_PLANO()
        F.tabDatos.SelectedIndex = 0
        Dim Csv As String = Path.Combine(Dir, "tabla.csv")
        Dim T As Timer = ResponderArchivo(Csv)
        F.tsmSoloTabla.PerformClick()
        T.Stop()
        Dim Lineas() As String = File.ReadAllLines(Csv)
        Assert.Equal(3, Lineas.Length)
        Assert.Contains("VALFIS", Lineas(0))
        Assert.Contains("2000", Lineas(2))
    End Sub

    'Tabla de atributos: Guardar... como shape (con su .prj), dos veces al mismo nombre; la segunda se confirma y reemplaza
    <Fact>
    Public Sub CapaSeExportaAShapeSobreUnoExistente()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir)})
        File.WriteAllText(Path.Combine(Dir, "expo.prj"), "GEOGCS[""WGS 84""]")
        SAIG.SAIGView.Capas(0).VerTabla = SAIG.SAIGView.SiNO.Sí
        F.Actual_PLANO()
        F.tabDatos.SelectedIndex = 0
        Dim Shp As String = Path.Combine(Dir, "copia.shp")
        Dim Si As New Timer With {.Interval = 200}
        AddHandler Si.Tick, Sub()
                                For Each M As Form In Application.OpenForms
                                    Dim B As Button = M.Controls.OfType(Of Button).FirstOrDefault(Function(X) X.Text = "OK")
                                    If M.Modal AndAlso B IsNot Nothing Then B.PerformClick() : Exit For
                                Next
                            End Sub
        Si.Start()
        For Vez As Integer = 1 To 2
            Dim T As Timer = ResponderArchivo(Shp)
            F.tsmSoloShape.PerformClick()
            T.Stop()
        Next
        Si.Stop()
        F.saigConPLANO.Select() 'el foco deja la tabla, como con un clic en el mapa
        Assert.Equal(File.ReadAllBytes(Path.Combine(Dir, "expo.shp")), File.ReadAllBytes(Shp))
        Assert.Equal("GEOGCS[""WGS 84""]", File.ReadAllText(Path.Combine(Dir, "copia.prj")))
        Assert.Equal(2, LeeTabla(Path.Combine(Dir, "copia.dbf")).Rows.Count)
        Assert.Equal(Global.CAPRACALRIDOR.My.Resources.ModPrin.ProyPrinTxt43, F.EstadoMensaje.Text)
    End Sub

    Private Shared Sub DobleClicCalculo(ByVal F As frmPrincipal, ByVal Nombre As String)
        Dim N As TreeNode = F.tvExpCal.Nodes.Cast(Of TreeNode).SelectMany(Function(D) D.Nodes.Cast(Of TreeNode).Concat(D.Nodes.Cast(Of TreeNode).SelectMany(Function(H) H.Nodes.Cast(Of TreeNode)))).Concat(F.tvExpCal.Nodes.Cast(Of TreeNode)).First(Function(X) X.Name.StartsWith(Nombre))
        InvocaPrivado(F, "tvExpCal_NodeMouseDoubleClick", F.tvExpCal, New TreeNodeMouseClickEventArgs(N, MouseButtons.Left, 2, 0, 0))
    End Sub

    'Árbol de cálculo: modo multi-amenaza, amenaza y exposición se eligen con doble clic; un resultado colorea la capa
    <Fact>
    Public Sub ArbolDeCalculoEligeModoAmenazaYExposicion()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir), EscribeTortuga(Dir, {0.1}, {0.1}, 0.02)})
        F.CrearArbolProyACT()
        DobleClicCalculo(F, "MULTI-RIESGO_1") 'sin escenario: queda elegida la primera amenaza
        Assert.Equal(ClsProyCAPRA.TipoRiesgo.SinEscenario, Proyecto.MultiRiesgo)
        Assert.True(CBool(SAIG.SAIGView.Grillas(0).SelRiesgo))
        DobleClicCalculo(F, "AMENAZA_")
        Assert.False(CBool(SAIG.SAIGView.Grillas(0).SelRiesgo))
        Dim Antes As Integer = SAIG.SAIGView.Capas(0).SelRiesgo
        DobleClicCalculo(F, "INFRAESTRUCTURA_")
        Assert.NotEqual(Antes, CInt(SAIG.SAIGView.Capas(0).SelRiesgo))
        Dim R As New TreeNode With {.Name = "RESULTADOS_CAP_0_COLDAT_VALFIS"}
        F.tvExpCal.Nodes.Add(R)
        DobleClicCalculo(F, R.Name)
        Assert.Equal("VALFIS", SAIG.SAIGView.Capas(0).FondoAsoc)
    End Sub

    'Descartar resultados con una capa sin shape cargada: pregunta, borra los resultados y deja el proyecto sin cálculo
    <Fact>
    Public Sub DescartarResultadosConCapaSinShape()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        Dim Arch As String = Path.Combine(Dir, "calc.cpv")
        SAIG.SAIGView.Capas.Add(New SAIG.SAIGView.Capa())
        Assert.True(Proyecto.Save(Arch))
        File.WriteAllText(Path.Combine(Dir, "calc_Total.res"), "")
        Proyecto.Totalcálculo = 1
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos, "Yes")
        F.mnuProyDES.PerformClick()
        T.Stop()
        Assert.Single(Textos)
        Assert.Equal(0, Proyecto.Totalcálculo)
        Assert.False(File.Exists(Path.Combine(Dir, "calc_Total.res")))
    End Sub

    'Vista de amenaza: el conjunto se carga, se elige escenario y se ajusta la paleta a los datos de la grilla activa
    <Fact>
    Public Sub AmenazaEscenarioYPaleta()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Grilla(Dir), EscribeTortuga(Dir, {0.1, 0.01}, {0.1, 0.05}, 0.02)})
        Dim G As SAIG.SAIGView.Grilla = F.saigConPLANO.GrillaActiva
        Assert.Same(SAIG.SAIGView.Grillas(1), G)
        F.tscAMEFile.SelectedIndex = 0
        F.tscAMEFile.SelectedIndex = 1
        Assert.Equal(2, F.tscAMEEsc.Items.Count)
        Assert.NotEqual(0, F.tscAMEInt.Items.Count)
        Assert.NotEqual(0, F.tscAMEMom.Items.Count)
        F.tscAMEEsc.SelectedIndex = 1
        F.tsbAMEAct.PerformClick()
        Assert.Equal(1, G.Escenario)
        F.tscAMEPal.SelectedIndex = 2
        Assert.Equal(G.MinDatos, G.Paleta.Rangos(0))
        Assert.Equal(G.MaxDatos, G.Paleta.Rangos(G.Paleta.TotalRangos - 1))
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos)
        F.tsbAMEEdit.PerformClick() 'AMEXploit.exe no está: lo dice
        T.Stop()
        Assert.Single(Textos)
    End Sub

    'Análisis en un punto: la intensidad media de cada escenario en las coordenadas escritas, graficada y copiada
    <Fact>
    Public Sub AnalisisEnUnPuntoGraficaLosEscenarios()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({EscribeTortuga(Dir, {0.1, 0.01}, {0.1, 0.05}, 0.02)})
        F.cbArcAME.SelectedIndex = 0
        Assert.Equal(2, F.cbEscAME.Items.Count)
        F.cbEscAMEGra.Checked = True
        F.cbIntAME.Text = "0"
        F.cbMomAME.Text = "0"
        F.tbLonPunCal.Text = "5"
        F.tbLatPunCal.Text = "5"
        InvocaPrivado(F, "btApliPunCal_Click", F.btApliPunCal, EventArgs.Empty)
        Assert.Equal(CAPRACALRIDOR.My.Resources.ModPrin.ProyPrinTxt81, F.EstadoMensaje.Text)
        Assert.NotNull(F.pbGrafEspectro.Image)
        InvocaPrivado(F, "btCopDatAme_Click", F.btCopDatAme, EventArgs.Empty)
        Dim Datos As String = Clipboard.GetText()
        Assert.Contains("0.5", Datos.Replace(",", "."))
        Assert.Contains("0.25", Datos.Replace(",", "."))
        'Un solo escenario: el punto se repite con sus códigos
        F.cbEscAME.SelectedIndex = 1
        InvocaPrivado(F, "btApliPunCal_Click", F.btApliPunCal, EventArgs.Empty)
        InvocaPrivado(F, "btCopDatAme_Click", F.btCopDatAme, EventArgs.Empty)
        Dim Filas() As String = Clipboard.GetText().Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal(Filas(Filas.Length - 2), Filas(Filas.Length - 1))
        Assert.StartsWith("2" & vbTab & "1" & vbTab & "1" & vbTab, Filas(Filas.Length - 1))
    End Sub

    'Ventana: el panel de herramientas se desacopla en su ventana y vuelve; el idioma queda en el registro
    <Fact>
    Public Sub PanelSeDesacoplaYVuelveEIdiomaQuedaGuardado()
        Dim F As frmPrincipal = Ventana()
        F.btDesWIN1.PerformClick()
        Assert.IsType(Of frmVenHerr)(F.pnGruHer.Parent)
        F.btDesWIN1.PerformClick()
        Assert.Same(F.tscContFONDO.ContentPanel, F.pnGruHer.Parent)
        Dim Antes As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", "")
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos)
        Try
            F.mnuIdio2.PerformClick()
            Assert.StartsWith("en", GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", ""))
        Finally
            T.Stop()
            If Antes = "" Then DeleteSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE") Else SaveSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", Antes)
        End Try
        Assert.Single(Textos)
    End Sub

    'Amenaza: al cargar un archivo de amenaza su lista de escenarios se llena sin elegirlo en la barra
    <Fact>
    Public Sub CargarAmenazaLlenaLosEscenarios()
        Dim F As frmPrincipal = Ventana()
        F.LoadFiles({EscribeTortuga(Carpeta(), {0.1, 0.01}, {0.1, 0.05}, 0.02)})
        Assert.Equal(2, F.tscAMEEsc.Items.Count)
        Assert.NotEqual(0, F.tscAMEInt.Items.Count)
        Assert.NotEqual(0, F.tscAMEMom.Items.Count)
    End Sub

    'Tutor: sus llamadas públicas trabajan sobre la ventana, también desde otro hilo
    <Fact>
    Public Sub TutorAmpliaEditaYCierraPorNombre()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Grilla(Dir)})
        Assert.True(TutorOBJ.ZoomOBJ("MALLA"))
        Assert.True(TutorOBJ.EditOBJ("malla"))
        Assert.Same(SAIG.SAIGView.Grillas(0), F.ObjEdit)
        Assert.False(TutorOBJ.ZoomOBJ("otra"))
        F.btDesWIN1.PerformClick()
        Dim Nombre As String = F.OwnedForms.OfType(Of frmVenHerr).First.Name
        Dim Hilo As Task(Of Boolean()) = Task.Run(Function() New Boolean() {TutorOBJ.ZoomWin(0, 0, 10, 10), TutorOBJ.EditOBJ("malla")})
        While Not Hilo.IsCompleted
            Application.DoEvents()
        End While
        Assert.Equal(New Boolean() {True, True}, Hilo.Result)
        Assert.True(TutorOBJ.CloseWIN(Nombre))
        Dim Arch As String = Path.Combine(Dir, "Tutor.cpv")
        Assert.True(New ClsProyCAPRA(New SAIG.SAIGView).Save(Arch))
        Proyecto.Cambios = False
        Dim Abre As Task(Of Boolean) = Task.Run(Function() TutorOBJ.OpenFile(Arch))
        While Not Abre.IsCompleted
            Application.DoEvents()
        End While
        Assert.True(Abre.Result)
        Assert.Equal(Arch, Proyecto.Archivo)
    End Sub

    '15.2 Quitar columna con la tabla a la vista: sale su estilo, quedan los demás y la tabla se guarda entera
    <Fact>
    Public Sub QuitarColumnaQuitaSuEstiloDeLaGrilla()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir)})
        SAIG.SAIGView.Capas(0).VerTabla = SAIG.SAIGView.SiNO.Sí
        F.Actual_PLANO()
        F.tabDatos.SelectedIndex = 0
        F.btActDat_Click(F.btActDat, EventArgs.Empty)
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos, "Yes")
        F.btElimCol.PerformClick()
        F.cmsMenuCols.Items.Cast(Of ToolStripItem).First(Function(I) I.Text = "VALHUM").PerformClick()
        T.Stop()
        Dim Estilos = SAIG.SAIGView.Capas(0).TablaAsociada.TableStyles(0).GridColumnStyles.Cast(Of DataGridColumnStyle).Select(Function(S) S.MappingName).ToList
        Assert.DoesNotContain("VALHUM", Estilos)
        Assert.Contains("FUNVUL", Estilos)
        Dim G As DataGrid = SAIG.SAIGView.Capas(0).TablaAsociada
        G.DrawToBitmap(New Bitmap(G.Width, G.Height), New Rectangle(0, 0, G.Width, G.Height)) 'pinta sus encabezados sin error
        Dim Csv As String = Path.Combine(Dir, "tabla.csv")
        T = ResponderArchivo(Csv)
        F.tsmSoloTabla.PerformClick()
        T.Stop()
        Assert.Equal(3, File.ReadAllLines(Csv).Length)
    End Sub

    '15.6 Escenarios del archivo de amenaza: número con ceros, " | " y su nombre
    <Fact>
    Public Sub EscenariosDelArchivoDeAmenazaConSuNumero()
        Dim F As frmPrincipal = Ventana()
        F.LoadFiles({EscribeTortuga(Carpeta(), {0.1, 0.01}, {0.1, 0.05}, 0.02)})
        F.cbArcAME.SelectedIndex = 0
        Assert.Equal({"1 | E1", "2 | E2"}, F.cbEscAME.Items.Cast(Of Object).Select(Function(X) CStr(X)))
    End Sub

    '15.7 y 15.8 Explorador de datos: lista el .AME en mayúsculas; quitar la única carpeta deja la lista vacía y la siguiente se ve
    <Fact>
    Public Sub ExploradorListaAmeYQuitaLaUltimaCarpeta()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        EscribeTortuga(Dir, {0.1}, {0.1}, 0.02)
        Dim Total As String = GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", "0")
        SaveSetting("CAPRASIG", "DIR_LOC", "UBI1", Dir)
        SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", "1")
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos, "Yes")
        Try
            F.CrearArbolDatos()
            Dim Ame As TreeNode = BuscaNodoTag(F.twExpDatos.Nodes, Path.Combine(Dir, "sismo.AME"))
            Assert.NotNull(Ame)
            F.twExpDatos.Nodes(0).ExpandAll()
            F.twExpDatos.SelectedNode = Ame 'quitar carpeta desde un archivo suyo
            InvocaPrivado(F, "btElimCarp_Click", F.btElimCarp, EventArgs.Empty)
            Assert.Equal(0, F.twExpDatos.Nodes.Count)
            InvocaPrivado(F, "btElimCarp_Click", F.btElimCarp, EventArgs.Empty)
            Assert.Single(Textos)
            Assert.Equal(CAPRACALRIDOR.My.Resources.ModPrin.PrinEliDirErr, F.EstadoMensaje.Text)
            Assert.Equal("0", GetSetting("CAPRASIG", "DIR_LOC", "TOTAL", ""))
        Finally
            T.Stop()
            SaveSetting("CAPRASIG", "DIR_LOC", "TOTAL", Total)
        End Try
    End Sub

    '15.12 Barra "Aplicaciones": las herramientas guardadas aparecen en sus listas y se atienden como las del menú
    <Fact>
    Public Sub BarraDeAplicacionesTieneLasHerramientas()
        Dim F As frmPrincipal = Ventana()
        Dim Falta As String = Path.Combine(Carpeta(), "amenex.exe")
        SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_AMEN", "1")
        SaveSetting("CAPRASIG", "CONFIGURACION", "HERR_AMEN1", Falta)
        SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_CALC", "1")
        SaveSetting("CAPRASIG", "CONFIGURACION", "HERR_CALC1", "VUL|" & Falta)
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos, "No")
        Try
            CrearConexExes()
            Assert.Equal({"amenex"}, F.tsmiAme.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text))
            Assert.Equal({"amenex"}, F.tsmiVul.DropDownItems.Cast(Of ToolStripItem).Select(Function(I) I.Text))
            F.tsmiAme.DropDownItems(0).PerformClick() 'el archivo no está: pregunta si se quita la entrada
            Assert.Single(Textos)
        Finally
            T.Stop()
            DeleteSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_AMEN")
            DeleteSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_CALC")
            CrearConexExes()
        End Try
    End Sub

    '15.14 Árbol de capas: con resultados de una capa y luego descartados se redibuja sin error
    <Fact>
    Public Sub ArbolDeCapasSeRedibujaTrasDescartarResultados()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        File.WriteAllText(Path.Combine(Dir, "a_Riesgo.xml"), "<RESULTADOS/>")
        Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo
        Proyecto.Totalcálculo = 1
        F.LoadFiles({Capa(Dir, "a"), Capa(Dir, "b")})
        F.RedibujarArbol()
        Assert.NotNull(BuscaNodoTag(F.ArbolCapas.Nodes, "META2CAPA_" & SAIG.SAIGView.Capas(0).ID))
        Proyecto.Totalcálculo = 0
        F.RedibujarArbol()
        Assert.Null(BuscaNodoTag(F.ArbolCapas.Nodes, "META2CAPA_" & SAIG.SAIGView.Capas(0).ID))
    End Sub

    '15.13 Explorador de datos: cerrar su ventana flotante lo devuelve en su orden de acople; su X apaga el botón de la barra
    <Fact>
    Public Sub ExploradorVuelveEnSuOrdenYSuXApagaElBoton()
        Dim F As frmPrincipal = Ventana()
        Dim Panel As Control = F.tscContFONDO.ContentPanel
        If Not F.pnExpDat.Visible Then F.mnuVerExpDat.PerformClick()
        Dim Orden = Panel.Controls.Cast(Of Control).ToList
        Dim Lugar As Integer = F.btCerrarWIN2.Left
        F.btDesWIN2.PerformClick() : F.btDesWIN2.PerformClick() 'fuera y de vuelta con ^: sus botones no se corren
        F.btDesWIN2.PerformClick()
        Assert.IsType(Of frmVenHerr)(F.pnExpDat.Parent)
        F.OwnedForms.OfType(Of frmVenHerr).First.Close()
        Assert.Equal(Orden, Panel.Controls.Cast(Of Control).ToList)
        Assert.Equal(Lugar, F.btCerrarWIN2.Left)
        Assert.True(F.tsbExpDat.Checked)
        F.btCerrarWIN2.PerformClick()
        Assert.False(F.tsbExpDat.Checked)
    End Sub

    '15.15 Capas: quitar (Sí) una capa que no es la última la quita sin la ventana de error; queda la otra
    <Fact>
    Public Sub QuitarUnaCapaQueNoEsLaUltima()
        Dim F As frmPrincipal = Ventana()
        Dim Dir As String = Carpeta()
        F.LoadFiles({Capa(Dir, "a"), Capa(Dir, "b")})
        F.ArbolCapas.SelectedNode = BuscaNodoTag(F.ArbolCapas.Nodes, "CAPA_0")
        Dim Textos As New List(Of String)
        Dim T As Timer = Responder(Textos)
        Try
            F.btElimCapa.PerformClick()
        Finally
            T.Stop()
        End Try
        Assert.Single(Textos)
        Assert.Equal(0, SAIG.SAIGView.Capas.Count)
        Assert.Equal("b", SAIG.SAIGView.Capas(0).Nombre)
    End Sub

End Class
