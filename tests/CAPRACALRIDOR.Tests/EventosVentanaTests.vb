Imports System.IO
Imports System.Text
Imports CAPRACALRIDOR
Imports Xunit

''' <summary>
''' The main window's search, filter, statistics, overview, animation, tools, export, printing and
''' about jobs, each through the control the window joins it to.
''' </summary>
Public Class EventosVentanaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder for the shapefile, grids and project files
    ''' it writes, and Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "capra10-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Prin As frmPrincipal
    Private ReadOnly Vistos As New List(Of String)
    ''' <summary>
    ''' Polls every 150 ms for forms the window opens. Ticks still arrive while a modal dialog runs
    ''' its own message loop, so a test can answer a dialog that blocks the PerformClick call which
    ''' opened it.
    ''' </summary>
    Private WithEvents Respuesta As New Timer With {.Interval = 150}
    'Lo que hace el temporizador con cada ventana nueva (diálogo o mensaje) que encuentra
    Private Accion As Action(Of Form) = Sub(F) F.Close()

    ''' <summary>
    ''' Module globals are filled and the window is shown before the open forms are listed, so
    ''' anything open at that point, the main window included, is never passed to Accion. The aerial
    ''' view and project are then bound to the window's controls, and the responder starts last.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Dir)
        ' DIR_APP is kept without a trailing slash. The animation test later looks there for the
        ' frame files the program writes.
        ModPrincipal.DIR_APP = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        ModPrincipal.GrfTmp = Graphics.FromImage(New Bitmap(120, 120))
        ModPrincipal.PansCons = Nothing
        Prin = New frmPrincipal
        ModPrincipal.FrmPrin = Prin
        Prin.Show()
        'Las ventanas que otras pruebas dejaron abiertas no se atienden
        For Each F As Form In Application.OpenForms
            Vistos.Add(F.GetHashCode & F.Text)
        Next
        SAIG.SAIGView.VistaAerea = New SAIG.SAIGView.VisAer(Prin.pbVisAerea)
        ModPrincipal.Proyecto = New ClsProyCAPRA(Prin.saigConPLANO)
        Respuesta.Start()
    End Sub

    ''' <summary>
    ''' The timer stops first, so no tick acts on a window that is being disposed. The project is
    ''' closed while its map control still exists.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Respuesta.Stop()
        ModPrincipal.Proyecto.Close()
        'los eventos del mapa son compartidos: la ventana deja de oírlos antes de irse
        Prin.saigConPLANO = Nothing
        Prin.Dispose()
        ModPrincipal.FrmPrin = Nothing
        ModPrincipal.PansCons = Nothing
        'las tablas de la ventana se fueron con ella
        ModPrincipal.DataGrids = {} : ModPrincipal.DataGridsLoad = {} : ModPrincipal.ConDatGrid = -1
        Directory.Delete(Dir, True)
    End Sub

    Private Sub Respuesta_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Respuesta.Tick
        ' Takes a snapshot array because Accion may close forms, which would change OpenForms
        ' during the loop. Forms are keyed by hash code plus caption, and each new visible one is
        ' recorded before Accion gets it, so it is handled once.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray
            If F Is Prin Or Not F.Visible Or Vistos.Contains(F.GetHashCode & F.Text) Then Continue For
            Vistos.Add(F.GetHashCode & F.Text)
            Accion(F)
        Next
    End Sub

    'Capa de tres cuadros (NOM A, B, C; VAL 1, 2, 3) cargada en la ventana
    Private Function CargarCapa() As SAIG.SAIGView.Capa
        Dim Raiz As String = Path.Combine(Dir, "zonas")
        Dim Shp As New MemoryStream, Shx As New MemoryStream
        For Each S In {Shp, Shx}
            Dim W As New BinaryWriter(S)
            ' Writes the header's leading big-endian integer, then 20 unused bytes. BinaryWriter
            ' writes little-endian, so Grande flips only the fields the shapefile format stores
            ' big-endian.
            W.Write(Grande(9994)) : W.Write(New Byte(19) {})
            ' File length in 16-bit words: 50 for the 100-byte header, plus 68 per .shp record (an
            ' 8-byte record header and 128 bytes of content) or 4 per .shx entry. Version and
            ' shape type 5 follow, little-endian.
            W.Write(Grande(If(S Is Shp, 50 + 3 * 68, 50 + 3 * 4))) : W.Write(1000) : W.Write(5)
            ' Bounding box x 0..5, y 0..1, which covers all three squares, followed by zeroed Z
            ' and M ranges.
            For Each V In {0.0, 0.0, 5.0, 1.0, 0.0, 0.0, 0.0, 0.0} : W.Write(V) : Next
        Next
        Dim WP As New BinaryWriter(Shp), WX As New BinaryWriter(Shx)
        For i = 0 To 2
            ' Index entry: the record's offset in 16-bit words, read from the .shp position before
            ' the record is written. Byte positions 100, 236 and 372 become 50, 118 and 186. Each
            ' entry also holds a content length of 64 words.
            WX.Write(Grande(CInt(Shp.Position \ 2))) : WX.Write(Grande(64))
            WP.Write(Grande(i + 1)) : WP.Write(Grande(64)) : WP.Write(5)
            ' Square i spans x from 2i to 2i+1 and y from 0 to 1, so the squares lie at 0–1, 2–3
            ' and 4–5 with gaps between them.
            For Each V In {2.0 * i, 0.0, 2.0 * i + 1, 1.0} : WP.Write(V) : Next
            ' One part of five points, starting at point 0. The fifth point repeats the first
            ' corner to close the ring.
            WP.Write(1) : WP.Write(5) : WP.Write(0)
            For Each P In {2.0 * i, 0.0, 2.0 * i, 1.0, 2.0 * i + 1, 1.0, 2.0 * i + 1, 0.0, 2.0 * i, 0.0} : WP.Write(P) : Next
        Next
        File.WriteAllBytes(Raiz & ".shp", Shp.ToArray) : File.WriteAllBytes(Raiz & ".shx", Shx.ToArray)
        Dim D As New BinaryWriter(File.Create(Raiz & ".dbf"))
        ' Three records. The header is 97 bytes: 32, plus two 32-byte field descriptors, plus the
        ' terminator. Each record is 15 bytes: a deletion flag, 6 for NOM and 8 for VAL.
        D.Write(New Byte() {3, 100, 1, 1}) : D.Write(3) : D.Write(CShort(97)) : D.Write(CShort(15)) : D.Write(New Byte(19) {})
        For Each C In {"NOM", "VAL"}
            D.Write(Encoding.ASCII.GetBytes(C.PadRight(11, Chr(0)))) : D.Write(CByte(AscW(If(C = "NOM", "C", "N")))) : D.Write(0)
            ' NOM is 6 characters wide. VAL is 8 wide with 2 decimals.
            D.Write(New Byte() {CByte(If(C = "NOM", 6, 8)), CByte(If(C = "NOM", 0, 2))}) : D.Write(New Byte(13) {})
        Next
        D.Write(CByte(13))
        ' Each record is a blank deletion flag, the letter padded to 6, and the value formatted in
        ' invariant culture and right-aligned in 8. The first record holds A and "    1.00".
        For i = 0 To 2 : D.Write(Encoding.ASCII.GetBytes(" " & "ABC"(i) & "     " & (i + 1).ToString("0.00", Globalization.CultureInfo.InvariantCulture).PadLeft(8))) : Next
        ' The end-of-file marker is written and the stream closed, so the .dbf is complete before
        ' the layer reads it.
        D.Write(CByte(26)) : D.Close()
        'Como LoadFiles, sin pasar la ruta a mayúsculas, y con la tabla a la vista
        SAIG.SAIGView.Capas.Add(New SAIG.SAIGView.Capa(Raiz & ".shp"))
        SAIG.SAIGView.Capas(0).VerTabla = SAIG.SAIGView.SiNO.Si
        ModPrincipal.Proyecto_Abierto()
        Prin.Actual_PLANO()
        ' Centres the view on the layer's extent, 0..5 by 0..1, before the full redraw.
        SAIG.SAIGView.CentrarVentana(0, 0, 5, 1)
        SAIG.SAIGView.Redibujar(True, True, True)
        Return SAIG.SAIGView.Capas(0)
    End Function

    'Muestra el panel de herramientas que tiene el control, como al escoger su pestaña
    Private Sub Mostrar(ByVal Ctl As Control)
        ' PerformClick only clicks a visible, enabled button, so every ancestor up to the main
        ' window is shown and enabled. The control must lie inside Prin for the walk to end there.
        Do Until Ctl Is Prin
            Ctl.Visible = True : Ctl.Enabled = True : Ctl = Ctl.Parent
        Loop
    End Sub

    Private Shared Function Grande(ByVal V As Integer) As Integer
        ' Reversing the four bytes makes BinaryWriter's little-endian write put the integer on
        ' disk in big-endian order.
        Dim B As Byte() = BitConverter.GetBytes(V) : Array.Reverse(B)
        Return BitConverter.ToInt32(B, 0)
    End Function

    'Conjunto Tortuga (.AME) de 2 escenarios, 2 intensidades y 2 momentos sobre mallas de 2 x 2
    Private Function CargarAmenaza() As String
        Dim Esc As New StringBuilder
        For e = 1 To 2
            Esc.AppendFormat("<ESCENARIO id=""{0}""><Name>E{0}</Name><Frequency>0.01</Frequency>", e)
            For k = 1 To 2 : For m = 1 To 2
                    Dim Nom As String = "e" & e & "i" & k & "m" & m & ".grd"
                    Esc.AppendFormat("<Malla IDIntensidad=""{0}"" IDMomento=""{1}"">{2}</Malla>", k, m, Nom)
                    ' Values are 1..4 times e*k, so e2i2 holds 4, 8, 12 and 16. The eight grids
                    ' sit beside the set file, which names them by file name only.
                    EscribeGRD(Path.Combine(Dir, Nom), 2, 2, {0, 1, 0, 1, 1, 4}, {1 * e * k, 2 * e * k, 3 * e * k, 4 * e * k})
            Next : Next
            Esc.Append("</ESCENARIO>")
        Next
        Dim Arc As String = Path.Combine(Dir, "set.AME")
        File.WriteAllText(Arc, "<?xml version=""1.0""?><AMETortugaRW><HazardType>2</HazardType><NumIntensities>2</NumIntensities>" &
                          "<NumMoments>2</NumMoments><NumScenarios>2</NumScenarios><RandomType>1</RandomType>" &
                          "<METADATOS><Autor>prueba</Autor></METADATOS><ESCENARIOS>" & Esc.ToString & "</ESCENARIOS></AMETortugaRW>")
        'Como LoadFiles, sin pasar la ruta a mayúsculas
        SAIG.SAIGView.Grillas.Add(New SAIG.SAIGView.Grilla(Arc))
        ModPrincipal.Proyecto_Abierto()
        Return Arc
    End Function

    'Busca NOM = "a" (sin distinguir mayúsculas): selecciona el primero y avanza al siguiente; sin valor no busca
    <Fact>
    Public Sub BuscarRegistrosSeleccionaYRecorreLosHallados()
        Dim Capa = CargarCapa()
        Mostrar(Prin.btBuscar)
        Prin.cbTablasDisp1.SelectedIndex = 0
        Assert.Equal({"NOM", "VAL"}, Prin.cbParBus.Items.Cast(Of String).ToArray)
        Prin.cbParBus.SelectedItem = "VAL"
        Prin.cbComBUS.SelectedItem = Global.CAPRACALRIDOR.My.Resources.ModPrin.PrinComTit5
        ' With an empty criterion no search runs, so the next-record button stays disabled.
        Prin.txBusCri.Text = ""
        Prin.btBuscar.PerformClick()
        Assert.False(Prin.btSigReg.Enabled)
        ' Against VAL 1, 2 and 3, the criterion 2.5 with this operator matches the first two
        ' squares. The first is selected, next is enabled, and previous stays disabled at the
        ' first match.
        Prin.txBusCri.Text = "2.5"
        Prin.btBuscar.PerformClick()
        Assert.Equal(SAIG.SAIGView.TipoSelección.SeleccionadaTotal, Capa.CapPoliLineas(0).Seleccionada)
        Assert.True(Prin.btSigReg.Enabled)
        Assert.False(Prin.btAntReg.Enabled)
        ' Moving on deselects the first match. With no third match, next becomes disabled and
        ' previous enabled.
        Prin.btSigReg.PerformClick()
        Assert.Equal(SAIG.SAIGView.TipoSelección.SeleccionadaTotal, Capa.CapPoliLineas(1).Seleccionada)
        Assert.NotEqual(SAIG.SAIGView.TipoSelección.SeleccionadaTotal, Capa.CapPoliLineas(0).Seleccionada)
        Assert.False(Prin.btSigReg.Enabled)
        Assert.True(Prin.btAntReg.Enabled)
    End Sub

    'Y/O de condiciones: (VAL > 2.5) O (NOM = A) oculta sólo el cuadro B; quitar una condición y desactivar
    <Fact>
    Public Sub FiltroOcultaLosObjetosQueNoCumplenYSeDesactiva()
        Dim Capa = CargarCapa()
        Mostrar(Prin.btFilAgre) : Mostrar(Prin.btEliPar)
        Prin.cbTablasDisp3.SelectedIndex = 0
        Prin.cbParFIL.SelectedItem = "VAL" : Prin.cbOpeFIL.SelectedItem = Global.CAPRACALRIDOR.My.Resources.ModPrin.PrinComTit4
        Prin.tbValFilt.Text = "2.5"
        Prin.btFilAgre.PerformClick()
        ' The second condition is joined by the connective rbTipFil2 selects. With both
        ' conditions, only B (VAL 2, NOM B) is hidden: A passes the name test and C passes the
        ' value test.
        Prin.rbTipFil2.Checked = True
        Prin.cbParFIL.SelectedItem = "NOM" : Prin.cbOpeFIL.SelectedItem = Global.CAPRACALRIDOR.My.Resources.ModPrin.PrinComTit3
        Prin.tbValFilt.Text = "a"
        Prin.btFilAgre.PerformClick()
        Assert.Equal(2, Prin.lbFiltLista.Items.Count)
        Prin.chActFiltro.Checked = True
        Assert.Equal({False, True, False}, {0, 1, 2}.Select(Function(I) Capa.CapPoliLineas(I).Hide).ToArray)
        Prin.lbFiltLista.SelectedIndex = 1
        ' Removing the name condition leaves only the value test, so only C (VAL 3) stays shown.
        Prin.btEliPar.PerformClick()
        Assert.Equal({True, True, False}, {0, 1, 2}.Select(Function(I) Capa.CapPoliLineas(I).Hide).ToArray)
        Prin.chActFiltro.Checked = False
        Assert.Equal({False, False, False}, {0, 1, 2}.Select(Function(I) Capa.CapPoliLineas(I).Hide).ToArray)
    End Sub

    'Sólo las columnas numéricas se ofrecen; escoger una dibuja su histograma y Redibujar lo repite
    <Fact>
    Public Sub EstadisticaOfreceLasColumnasNumericasYDibujaElHistograma()
        CargarCapa()
        Mostrar(Prin.btRedGraEst)
        Prin.cbTablasDisp2.SelectedIndex = 0
        ' NOM is a character field, so only the numeric VAL column is offered.
        Assert.Equal({"VAL"}, Prin.cbVarAna.Items.Cast(Of String).ToArray)
        Prin.cbVarAna.SelectedIndex = 0
        ' Maximum 3 and mean 2 of the values 1, 2 and 3.
        Assert.Equal("3", Prin.txMaxEst.Text)
        Assert.Equal("2", Prin.txPromEst.Text)
        ' Clearing the maximum and redrawing shows that the statistics are recomputed, not kept
        ' from the text box.
        Prin.txMaxEst.Text = ""
        Prin.btRedGraEst.PerformClick()
        Assert.Equal("3", Prin.txMaxEst.Text)
        Assert.NotNull(Prin.pbGrafEst.Image)
        'Un clic en el título de la lista de tablas la recorre (aquí de una sola tabla)
        Dim Clic As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Clic.Invoke(Prin.lbTabAna, {New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0)})
        Assert.Equal(0, Prin.cbTablasDisp2.SelectedIndex)
    End Sub

    'Una herramienta de la vista aérea a la vez; ninguna al desmarcar la última
    <Fact>
    Public Sub VistaAereaUsaUnaHerramientaALaVez()
        Prin.chAerZoom.Checked = True
        Assert.Equal(SAIG.SAIGView.VisAer.ComandosAerea.ZoomVentana, SAIG.SAIGView.VistaAerea.Herramienta)
        ' The checkboxes are exclusive: checking one unchecks the other and switches the tool.
        Prin.chAerCord.Checked = True
        Assert.False(Prin.chAerZoom.Checked)
        Assert.Equal(SAIG.SAIGView.VisAer.ComandosAerea.PuntoVisual, SAIG.SAIGView.VistaAerea.Herramienta)
        Prin.chAerCord.Checked = False
        Assert.Equal(SAIG.SAIGView.VisAer.ComandosAerea.Ninguno, SAIG.SAIGView.VistaAerea.Herramienta)
        Mostrar(Prin.btRedVisAerea)
        Prin.btRedVisAerea.PerformClick()
        Assert.Equal(Global.CAPRACALRIDOR.My.Resources.ModPrin.ProyPrinTxt118, Prin.EstadoMensaje.Text)
    End Sub

    'Todos los escenarios e intensidades con el primer momento: 4 combinaciones en la ventana de animación,
    'que guarda un cuadro por combinación al reproducir
    <Fact>
    Public Sub AnimacionRecibeCadaCombinacionEscogida()
        ' An empty action leaves the animation window open so the test can drive it.
        Accion = Sub(F)
                 End Sub
        CargarAmenaza()
        Mostrar(Prin.btAniAme)
        Prin.cbArcAME.SelectedIndex = 0
        ' Empty scenario and intensity text selects all of them, while the moment is fixed to the
        ' first.
        Prin.cbEscAME.Text = ""
        Prin.cbIntAME.SelectedIndex = -1 : Prin.cbIntAME.Text = ""
        Prin.cbMomAME.SelectedIndex = 0
        Prin.btAniAme.PerformClick()
        Dim Ani As frmAniAME = Application.OpenForms.OfType(Of frmAniAME).Single
        ' Column N of CombGraf holds zero-based scenario, intensity and moment indices. The four
        ' columns are (0,0,0), (0,1,0), (1,0,0) and (1,1,0).
        Assert.Equal({0, 0, 0, 0, 1, 0, 1, 0, 0, 1, 1, 0}, Enumerable.Range(0, 4).SelectMany(Function(N) {Ani.CombGraf(0, N), Ani.CombGraf(1, N), Ani.CombGraf(2, N)}).ToArray)
        Ani.btAniPlay.PerformClick()
        Ani.btAniPause.PerformClick()
        Ani.Close()
        Dim Cuadros As String() = Directory.GetFiles(ModPrincipal.DIR_APP, "SalGraf*.tmp")
        ' Frames are deleted before the count is asserted, so a failing test leaves none behind.
        Array.ForEach(Cuadros, Sub(F) File.Delete(F))
        Assert.Equal(4, Cuadros.Length)
    End Sub

    'Agregar un vínculo, repartir las herramientas por menú, abrir el vínculo y quitar las de vulnerabilidad
    <Fact>
    Public Sub HerramientasYVinculosSeAgreganAbrenYQuitan()
        Dim Claves() As String = {"TOT_HERR_CALC", "HERR_CALC1", "HERR_CALC2", "TOT_HYPERLINK", "HYPERLINK1"}
        ' The current registry values are kept so the Finally block can restore them.
        Dim Antes() As String = Claves.Select(Function(K) GetSetting("CAPRASIG", "CONFIGURACION", K, "")).ToArray
        Dim Msj As New List(Of String)
        Try
            SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_CALC", "2")
            ' The VUL| prefix puts a tool under the vulnerability menu, with the prefix removed
            ' from its Tag. A plain path goes under the other tools menu, as the asserts check.
            SaveSetting("CAPRASIG", "CONFIGURACION", "HERR_CALC1", "VUL|/bin/true")
            SaveSetting("CAPRASIG", "CONFIGURACION", "HERR_CALC2", "/bin/cat")
            SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_HYPERLINK", "0")
            ModPrincipal.CrearConexExes()
            Assert.Equal("/bin/true", Prin.miApliVul.MenuItems.Cast(Of MenuItem).Single(Function(M) M.Name = "HERR_CALC1").Tag)
            Assert.Equal("/bin/cat", Prin.miApliOtros.MenuItems.Cast(Of MenuItem).Single(Function(M) M.Name = "HERR_CALC2").Tag)
            ' Answers the add-link dialog, the only form with exactly one text box, with the path
            ' and accepts it.
            Accion = Sub(F)
                         If F.Controls.OfType(Of TextBox).Count <> 1 Then Exit Sub
                         F.Controls.OfType(Of TextBox).Single.Text = "/bin/true"
                         F.AcceptButton.PerformClick()
                     End Sub
            Prin.miAdiHiper.PerformClick()
            Dim Vinculo As MenuItem = Prin.miHipLink.MenuItems.Cast(Of MenuItem).Single(Function(M) M.Name = "HYPERLINK1")
            Assert.Equal("/bin/true", Vinculo.Tag)
            ' From here on every message box is recorded. Opening the link must show none.
            Accion = Sub(F)
                         Msj.Add(F.Text)
                         F.Close()
                     End Sub
            ' The working directory is set to a known folder so the test can check that running
            ' the link leaves it unchanged.
            ChDir(Path.GetTempPath())
            Dim DirAct As String = CurDir()
            Vinculo.PerformClick()
            Assert.Empty(Msj)
            Assert.Equal(Global.CAPRACALRIDOR.My.Resources.ModPrin.ModPrinExt5, Prin.EstadoMensaje.Text)
            Assert.Equal(DirAct, CurDir())
            ' Removing the vulnerability tools renumbers the rest: the count becomes 1 and
            ' /bin/cat moves to HERR_CALC1.
            Prin.miElimTodVul.PerformClick()
            Assert.DoesNotContain(Prin.miApliVul.MenuItems.Cast(Of MenuItem), Function(M) M.Name Like "HERR_*")
            Assert.Equal("1", GetSetting("CAPRASIG", "CONFIGURACION", "TOT_HERR_CALC", ""))
            Assert.Equal("/bin/cat", GetSetting("CAPRASIG", "CONFIGURACION", "HERR_CALC1", ""))
        Finally
            For I As Integer = 0 To Claves.Length - 1
                ' Keys that held a value get it back. Keys that held none are deleted, ignoring
                ' the error if they do not exist.
                If Antes(I) <> "" Then SaveSetting("CAPRASIG", "CONFIGURACION", Claves(I), Antes(I)) Else Try : DeleteSetting("CAPRASIG", "CONFIGURACION", Claves(I)) : Catch : End Try
            Next
            ' Rebuilds the menus from the restored settings.
            ModPrincipal.CrearConexExes()
        End Try
    End Sub

    'La copia del proyecto abre sus capas y amenazas desde la carpeta de destino, sin los originales
    <Fact>
    Public Sub ExportarACarpetaCopiaLosArchivosYLaCopiaApuntaAEllos()
        CargarCapa()
        CargarAmenaza()
        Dim Arch As String = Path.Combine(Dir, "p.cpv"), Destino As String = Path.Combine(Dir, "copia")
        Assert.True(ModPrincipal.Proyecto.Save(Arch))
        Directory.CreateDirectory(Destino)
        Prin.fbdBuscaDirs.SelectedPath = Destino
        ' Accepts whatever dialog appears. The folder dialog already has the destination
        ' preselected.
        Accion = Sub(F) F.AcceptButton.PerformClick()
        Prin.mnuEXPPro2Dir.PerformClick()
        ' e2i2m2.grd is the last grid written, so it shows the set's grids were copied along with
        ' it.
        For Each Arc In {"p.cpv", "zonas.shp", "zonas.shx", "zonas.dbf", "set.AME", "e2i2m2.grd"}
            Assert.True(File.Exists(Path.Combine(Destino, Arc)), Arc)
        Next
        ModPrincipal.Proyecto.Close()
        ' GetFiles lists only top-level files, so the originals go and the copy folder stays.
        For Each Arc In Directory.GetFiles(Dir)
            File.Delete(Arc)
        Next
        ' True loads the layers and grids into the map as well as the header.
        Assert.True(ModPrincipal.Proyecto.Open(Path.Combine(Destino, "p.cpv"), True))
        ' Paths are compared in upper case with forward slashes, so case and separator differences
        ' do not matter.
        Assert.Equal(Path.Combine(Destino, "zonas.shp").ToUpper, SAIG.SAIGView.Capas(0).ShapeAsoc.Archivo.ToUpper.Replace("\", "/"))
        Assert.Equal(Path.Combine(Destino, "set.AME").ToUpper, SAIG.SAIGView.Grillas(0).Archivo.ToUpper.Replace("\", "/"))
    End Sub

    'La vista previa dibuja la vista del mapa en la página; sin impresora en el equipo, el aviso PrinPrinErr
    <Fact>
    Public Sub VistaPreviaDibujaElMapaEnLaPagina()
        CargarCapa()
        Dim Pagina As Bitmap = Nothing, Msj As String = ""
        ' A preview dialog's document is printed through a preview controller to capture the first
        ' page as a bitmap. A message box's text is read from the private msgbox_text field of the
        ' form type named MessageBoxForm.
        Accion = Sub(F)
                     If TypeOf F Is PrintPreviewDialog Then
                         Dim Doc = CType(F, PrintPreviewDialog).Document
                         Dim Previa As New Printing.PreviewPrintController
                         Doc.PrintController = Previa
                         Doc.Print()
                         Pagina = New Bitmap(Previa.GetPreviewPageInfo()(0).Image)
                     ElseIf F.GetType.Name = "MessageBoxForm" Then
                         Msj = F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)
                     End If
                     F.Close()
                 End Sub
        Prin.mnuImpVis.PerformClick()
        ' Without a valid printer, only the error message is expected and the test stops.
        If Not New Printing.PrinterSettings().IsValid Then
            Assert.Contains(Global.CAPRACALRIDOR.My.Resources.ModPrin.PrinPrinErr, Msj)
            Return
        End If
        ' Samples every fifth pixel. More than two distinct colours means something besides a
        ' blank page was drawn.
        Dim Colores As New HashSet(Of Integer)
        For X = 0 To Pagina.Width - 1 Step 5
            For Y = 0 To Pagina.Height - 1 Step 5
                Colores.Add(Pagina.GetPixel(X, Y).ToArgb)
            Next
        Next
        Assert.True(Colores.Count > 2)
    End Sub

    'Acerca de: la ventana de presentación con su versión y su origen
    <Fact>
    Public Sub AcercaDeMuestraVersionYOrigen()
        Dim Vistas As New List(Of Boolean)
        Accion = Sub(F)
                     Dim Ini As frmInicio = TryCast(F, frmInicio)
                     If IsNothing(Ini) Then Exit Sub
                     Vistas.Add(Ini.tbVer.Visible And Ini.tbOrigen.Visible)
                     F.Close()
                 End Sub
        Prin.mnuAcercaDe.PerformClick()
        ' Exactly one about window was seen, and it had both the version and origin boxes visible.
        Assert.Equal({True}, Vistas)
    End Sub

End Class
