Imports WELTEZO.MiniGraph
Imports WELTEZO.Capra


Imports SAIG.SAIGView
Imports SAIG.SAIGRecursos
Imports SAIG.SAIGGeometry
Imports WELTEZO.FileTypes
Imports WELTEZO.GDALVB8
Imports WELTEZO.HazardGrid


Imports WELTEZO.SiteEffects
Imports WELTEZO.LossFunctions
Imports OpenFile.clsopenfile
Imports WELTEZO.MetadatosCAPRA
Imports Crisis.GeneralClasses
Imports TutorCLASS
Module ModPrincipal
  Public DIR_APP As String
  Public GrfTmp As Graphics
  Public FrmPrin As frmPrincipal
  Private FrmIni As frmInicio
  Public CapOrd() As String
  Public IndCapOrd() As Integer
  Public PansCons() As Panel
  Public TutorOBJ As Tutoring
  Public Const BAND_TUTOR = False


    Public Declare Auto Function FindWindow Lib "USER32.DLL" Alias "FindWindow" (ByVal lpClassName As String,ByVal lpWindowName As String) As IntPtr

  '----------------------------------------------------------------
  'Declaración de FUNCIONES de API para su uso en el sistema. El
  'propósito para el cual ha sido diseñada, se declara en cada una
  '----------------------------------------------------------------
  Public Declare Auto Function MoveWindow Lib "user32.dll" Alias "MoveWindow" (ByVal hWnd As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal bRepaint As Integer) As Integer
  Public WithEvents Proyecto As ClsProyCAPRA
  Public WinXPoSuper As Boolean = False
  Public DataGrids() As System.Windows.Forms.DataGrid = {}
  Public DataGridsLoad() As Boolean = {}
  Public ConDatGrid As Integer = -1

  Public CALCAPRA As Integer = 0


  '-------------------------------------------------------------------
  'Punto de entrada de la aplicación
  '-------------------------------------------------------------------
  Public Sub Main()
    ' Switches are matched without case as whole words (PosSwitch); a project path passed here
    ' keeps its own case.
    Dim Comando As String = Command()
    Dim Localidad As System.Globalization.CultureInfo
    Dim Lenguaje As System.Globalization.CultureInfo
    Dim Numero, Idioma As Integer
    Dim TolAnt As Single
    Dim Arc, Valor As String
    Dim JAut As Boolean

    Dim IdLogo As Boolean = True

    AddHandler Application.ThreadException, AddressOf ErrorAplicacion

    'prueba de sistema
    SystemCAPRA.SysCAPRA.SystemTest(My.Application)

    ' /R runs the named .CPR file in frmRunCAPRA and ends the process. Everything after "/R", with
    ' quotes removed, is taken as the path.
    If PosSwitch(Comando, "/R") > 0 Then
      'Se debe ejecutar un archivo .CPR
      Dim Arch As String
      Dim Dlg As frmRunCAPRA

      Arch = Mid(Comando, PosSwitch(Comando, "/R") + 2)
      Dlg = New frmRunCAPRA
      Arch = BuscaReemplaza(Arch, Chr(34), "")
      Arch = Trim(Arch)
      Dlg.FileCpr = Arch
      Dlg.ShowDialog()
      End
    ElseIf PosSwitch(Comando, "/NOLOGO") > 0 Then
      ' /NOLOGO is removed so the rest of the line can still be read as a project path. IdLogo =
      ' False skips the splash waits and the fade.
      Comando = Trim(Mid(Comando, 1, PosSwitch(Comando, "/NOLOGO") - 1) & Mid(Comando, PosSwitch(Comando, "/NOLOGO") + 7))
      IdLogo = False
    End If

    'definición de los PATH de inicio
    Dim pathInteros As String = My.Application.Info.DirectoryPath & "\FWTools;"

    'se recupera el valor del PATH COMPLETO
    'y se concatenan los 2 valores de los PATH
    Dim pathstring As String = pathInteros & My.Application.GetEnvironmentVariable("PATH")


    'se cambia el valor con el nuevo PATH
    Environment.SetEnvironmentVariable("PATH", pathstring)



    'Asigna el idioma y la región
    Dim Cntr As Threading.Thread = Threading.Thread.CurrentThread
    Localidad = Cntr.CurrentCulture
    Lenguaje = Cntr.CurrentUICulture
    ' The language stored under CONFIGURACION/LENGUAJE defaults to the current culture. It is
    ' applied to both culture and UI culture before the forms are created.
    Arc = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", Cntr.CurrentCulture.IetfLanguageTag)
    My.Application.ChangeCulture(Arc)
    My.Application.ChangeUICulture(Arc)
    Lenguaje = Nothing
    Cntr = Nothing
    Lenguaje = Nothing

    ' DIR_APP must be set before the worker thread starts, because ControlAsincronico launches
    ' ActCAPRA.exe from it.
    DIR_APP = NombreDIR(Application.ExecutablePath)

    WinXPoSuper = False
    If UCase(Environment.OSVersion.Platform.ToString()) = "WIN32NT" Then
      WinXPoSuper = True
      Application.EnableVisualStyles()
    End If
    FrmIni = New frmInicio
    FrmPrin = New frmPrincipal
    ' FrmPrin is assigned before the thread starts, because ControlAsincronico builds COMTools
    ' around it.
    Dim TH As New Threading.Thread(AddressOf ControlAsincronico)

    TH.Start()

    FrmPrin.mnuTutor.Visible = False
    FrmPrin.mnuRegistrarCOMs.Visible = False
    FrmPrin.tsbAsisCALC.Visible = False
    FrmPrin.MenuItem12.Visible = False
    FrmPrin.btFindPath.Visible = False
    FrmPrin.mnuVerAsisCalc.Visible = False
    'Se recupera la configuración requerida
    Idioma = GetSetting("CAPRASIG", "CONFIG", "IDIOMA", 0)

    'Inicializa la imagen temporal con un tamaño diferente de cero
    FrmPrin.PicTmp.BackgroundImage = New Bitmap(120, 120, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
    FrmPrin.mnuIdio1.Checked = False
    FrmPrin.mnuIdio2.Checked = False
    ' Any language whose tag does not begin with "EN" checks mnuIdio1.
    If UCase(Mid(Arc, 1, 2)) <> "EN" Then
      FrmPrin.mnuIdio1.Checked = True
    Else
      FrmPrin.mnuIdio2.Checked = True
    End If

    'Se inicializa la imagen temporal para graficos
    GrfTmp = Graphics.FromImage(FrmPrin.PicTmp.BackgroundImage)
    GrfTmp.Clear(FrmPrin.PicTmp.BackColor)

    'Crea los objetos generales para que no toque hacerlo a cada rato
    TutorOBJ = New Tutoring

    'Crea el arbol de archivos de la aplicación 
    FrmPrin.CrearArbolDatos()
    'Crea el arbol de archivos a analizar
    FrmPrin.CrearArbolProyectos()
    'Presenta la Ventana de Iniciación
    FrmIni.ShowInTaskbar = False
    FrmIni.Show(FrmPrin)
    FrmIni.Refresh()
    Retardo(0.1, True)
    FrmIni.Opacity = 0.9
    FrmIni.pbFondo.Image = My.Resources.Presentacion
    FrmIni.Cursor = Cursors.WaitCursor
    'Presenta la pantalla de presentación durante 7 segundos
    WinOcupada()

    ' Timer counts seconds since midnight. Taking Abs means a wait that spans midnight sees a
    ' difference near 86400 and ends instead of waiting longer.
    TolAnt = DateAndTime.Timer
    ' The splash stays 7 seconds, then another 2.5 with version and origin shown. Both waits are
    ' skipped with /NOLOGO.
    While Math.Abs(DateAndTime.Timer - TolAnt) < 7 And IdLogo = True
      Try
        FrmIni.Refresh()
        Retardo(0.1, False)
      Catch ex As Exception
      End Try
    End While

GC.WaitForPendingFinalizers()
    GC.Collect()
    System.Windows.Forms.Application.DoEvents()



    FrmIni.tbVer.Visible = True
    FrmIni.tbOrigen.Visible = True
    TolAnt = DateAndTime.Timer
    While Math.Abs(DateAndTime.Timer - TolAnt) < 2.5 And IdLogo = True
      Try
        FrmIni.Refresh()
        Retardo(0.1, True)
        FrmIni.Cursor = Cursors.WaitCursor
      Catch ex As Exception
      End Try
    End While

GC.WaitForPendingFinalizers()
    GC.Collect()
    FrmIni.Mensaje = My.Resources.ModPrin.SisIni
    FrmIni.Progreso(FrmIni.Opacity, 1 - FrmIni.Opacity)

    ' The main window stays disabled through setup and is enabled again before the modal loop.
    FrmPrin.Enabled = False
    WinOcupada()
    'Se ajusta los tamaño iniciales de los objetos SAIG
    FrmPrin.pgPropVisual.Height = FrmPrin.PanCon4.Height - FrmPrin.pgPropVisual.Top + 10

    VistaAerea = New VisAer(FrmPrin.pbVisAerea)
    ' Proyecto is declared WithEvents, so from here its events reach the Proyecto_* handlers in
    ' this module.
    Proyecto = New ClsProyCAPRA(FrmPrin.saigConPLANO)

    'establece el directorio de proyecto por defecto
    Dim DirPorDef As String
    DirPorDef = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    DirPorDef = (DirPorDef & "\Proyectos CAPRA-CALRIDOR")
    If Not My.Computer.FileSystem.DirectoryExists(DirPorDef) Then
      My.Computer.FileSystem.CreateDirectory(DirPorDef)
    End If
    'Se cargan los proyectos que se usaron más recientemente
    WinOcupada()
    FrmPrin.saigConPLANO.ZoomMaximo = 500000
    FrmPrin.saigConPLANO.ZoomMinimo = 0.00001
    ' Idioma is reused here as the 1-based index of the recent-project keys PROY1, PROY2, …. An
    ' entry is dropped when its file no longer exists or its folder equals DirPorDef. Dropping
    ' shifts every later key down by one. Idioma is then stepped back, so the same slot is checked
    ' again. For example, PROY1=A, PROY2=B (missing), PROY3=C becomes PROY1=A, PROY2=C, PROY3="".
    Idioma = 1
    'Carga el proyecto en plantillas si existe
    DirPorDef = UCase(DIR_APP & "\Plantillas")
    Do
      Arc = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & Idioma, "")
      If Arc = "" Then Exit Do
      JAut = My.Computer.FileSystem.FileExists(Arc)
      JAut = JAut And (DirPorDef <> UCase(NombreDIR(Arc)))
      If Not JAut Then
        Numero = Idioma
        Do
          Valor = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & Numero, "")
          If Valor = "" Then Exit Do
          ' Each key takes the value of the next key. The copying stops at the first empty key, so
          ' the old last entry becomes empty and the list stays without gaps.
          SaveSetting("CAPRASIG", "PROYECTOS", "PROY" & Numero, GetSetting("CAPRASIG", "PROYECTOS", "PROY" & (Numero + 1), ""))
          Numero = Numero + 1
        Loop While Valor <> ""
        Idioma = Idioma - 1
      End If
      Idioma = Idioma + 1
    Loop While Arc <> ""

    'Actualiza las configuraciones de proyectos
    CrearConexExes()

    FrmIni.Mensaje = My.Resources.ModPrin.SisConfGraf
    'Disminuye la opacidad de ventana del Inicio y visualiza la del programa
    TolAnt = FrmIni.Opacity
    FrmIni.Mensaje = My.Resources.ModPrin.SisConfGraf
    ' The fade lowers opacity by 0.008 per step. From 0.9 that is about 112 steps to reach 0.005.
    While TolAnt > 0.005 And IdLogo = True
      TolAnt = TolAnt - 0.008
      FrmIni.Progreso(TolAnt, 1 - TolAnt)

      Application.DoEvents()
      FrmIni.Cursor = Cursors.WaitCursor
    End While
    FrmIni.Close()
    FrmIni.Dispose()
    ' Proyecto_Avance and Proyecto_Mensaje test FrmIni against Nothing to choose between the
    ' splash and the main window, so it must be cleared here.
    FrmIni = Nothing

    GC.WaitForPendingFinalizers()
    GC.Collect()


    'Si existe un proyecto en la línea de comando, lo carga
    If Comando <> "" Then
      ' Whatever text remains is treated as a project file and opened only if it exists.
      Comando = BuscaReemplaza(Comando, Chr(34), "")
      If My.Computer.FileSystem.FileExists(Comando) Then
        'La ventana no se muestra antes de su ShowDialog (Mono la dejaría deshabilitada); el mapa vacío no tiene cambios
        FrmPrin.saigConPLANO.Cambios = False
        FrmPrin.ActProyectosArbol(Comando)
      End If
    End If

GC.WaitForPendingFinalizers()
    GC.Collect()
    If FrmPrin.Enabled = False Then FrmPrin.Enabled = True
    FrmPrin.saigConPLANO.Enabled = True
    FrmPrin.saigConPLANO.Cambios = False
    ' The main window is not shown until the worker thread sets FinalAsincro.
    While FinalAsincro = False
      Application.DoEvents()
    End While
    WinLibre()
    ' The main window is reopened modally for as long as FrmPrin is not Nothing. An exception
    ' escaping the dialog is reported and the window is shown again.
    While Not IsNothing(FrmPrin)
      FrmPrin.Enabled = True
      FrmPrin.saigConPLANO.Herramienta = -1
      WinLibre()
      FrmPrin.Actual_PLANO()
      FrmPrin.CrearArbolCapas()

      FrmPrin.saigConPLANO.HabilitarRedibujado = True
      Try
        ' ShowDialog throws on a form that is already visible, so the form is hidden first.
        If FrmPrin.Visible Then FrmPrin.Visible = False
        FrmPrin.ShowDialog()
      Catch ex As Exception
        ErrorAplicacion(FrmPrin, New System.Threading.ThreadExceptionEventArgs(ex))
      End Try
    End While
    'Busca archivos temporales y los suprime
    EliminaArchivos(DIR_APP, "*.tmp")
    EliminaArchivos(DIR_APP, "*.old")
    EliminaArchivos(DIR_APP, "*.ol2")
    EliminaArchivos(My.Computer.FileSystem.SpecialDirectories.Temp & "\CapraTmp", "*.*")
    End
  End Sub

  '-------------------------------------------------------------------
  'Posición de un modificador (/R, /NOLOGO) en la línea de comando,
  'sin distinguir mayúsculas, sólo como palabra completa (no dentro
  'de una ruta). Devuelve 0 si no está
  '-------------------------------------------------------------------
  Public Function PosSwitch(ByVal Comando As String, ByVal Modif As String) As Integer
    Dim Pos As Integer = InStr(1, Comando, Modif, CompareMethod.Text)
    Dim Sig As String
    While Pos > 0
      Sig = Mid(Comando, Pos + Len(Modif), 1)
      If (Pos = 1 OrElse Mid(Comando, Pos - 1, 1) = " ") And (Sig = "" Or Sig = " " Or Sig = Chr(34)) Then Return Pos
      Pos = InStr(Pos + 1, Comando, Modif, CompareMethod.Text)
    End While
    Return 0
  End Function

  '-------------------------------------------------------------------
  'Control de errores NO CONTROLADOS ocurrido en la aplicación. Todos
  'aquellos NO ATRAPADOS aparecerán en este punto
  '-------------------------------------------------------------------
  Public Sub ErrorAplicacion(ByVal sender As Object, ByVal t As System.Threading.ThreadExceptionEventArgs)
    ' The report lists culture, input language, product version, the message, the open project
    ' file when there is one, and the stack trace.
    Dim FrmErr As frmErrorProg
    Dim StrErr As String
    FrmErr = New frmErrorProg
    ' The busy cursor is reset first so the error dialog can be used.
    Application.UseWaitCursor = False
    Cursor.Current = Cursors.Default
    'Decodifica el mensaje de Error ocurrido en el sistema
    'Busca información del Cultivo y Región
    StrErr = My.Resources.ModPrin.ModPrinTxt1 & vbTab & Application.CurrentCulture.ToString & vbCrLf
    StrErr = StrErr & vbTab & vbTab & Application.CurrentInputLanguage.ToString & vbCrLf
    StrErr = StrErr & My.Resources.ModPrin.ModPrinTxt2 & vbTab & Application.ProductVersion & vbCrLf
    StrErr = StrErr & My.Resources.ModPrin.ModPrinTxt3 & vbTab & t.Exception.Message & vbCrLf
    ' Proyecto is Nothing when the error happens before it is created in Main.
    If Not IsNothing(Proyecto) Then
      StrErr = StrErr & My.Resources.ModPrin.ModPrinTxt4 & vbTab & Proyecto.Archivo & vbCrLf
    End If
    StrErr = StrErr & My.Resources.ModPrin.ModPrinTxt5 & vbCrLf & t.Exception.StackTrace & vbCrLf
    FrmErr.tbInfErr.Text = StrErr
    FrmErr.ShowDialog()
    ' After the report, the main window is restored to the same state the Main loop sets before
    ' each ShowDialog.
    If Not IsNothing(FrmPrin) Then
      FrmPrin.Enabled = True
      FrmPrin.saigConPLANO.Herramienta = -1
      WinLibre()
      FrmPrin.Actual_PLANO()
      FrmPrin.CrearArbolCapas()
      FrmPrin.saigConPLANO.HabilitarRedibujado = True
    End If
  End Sub
    '-------------------------------------------------------------------
    'Registra los objetos COM para el Sistema o revisa si tuvo éxito
    'Lleva un proceso paralelo que con sus resultados y si no están
    'disponibles los objetos COM revisa si es necesario actualizarlos
    '-------------------------------------------------------------------
    Private FinalAsincro As Boolean
  ''' <summary>
  ''' Runs on the worker thread started by Main. The results of each call are discarded and every
  ''' exception is ignored, so FinalAsincro is always set and Main's wait ends.
  ''' </summary>
  Public Sub ControlAsincronico()
    Dim OBJCOM As COMTools
    OBJCOM = New COMTools(FrmPrin)
    FinalAsincro = False
    Try
      WELTEZO.HazardGrid.AMEFactory.getAME("NomFile")
    Catch ex As Exception
    End Try
    Dim ProCAPRA As ClaseProyectoCapra
    ProCAPRA = New ClaseProyectoCapra
    Try
      ProCAPRA.ComputeRisk(0.1, 0)
    Catch ex As Exception
    End Try
    ProCAPRA = Nothing
    GC.WaitForPendingFinalizers()
    GC.Collect()
    Try
      ' ActCAPRA.exe is started with NOMSG and without taking focus. A failure to start it is
      ' ignored.
      Shell(DIR_APP & "\ActCAPRA.exe NOMSG", vbNormalNoFocus)
    Catch ex As Exception
    End Try
    FinalAsincro = True
  End Sub

  '--------------------------------------------------------------------
  'Válida si se puede activar el botón de creación de los archivos AME
  '--------------------------------------------------------------------
  Public Sub ActivarBotonAME()
    Dim DATS(3) As ToolStripComboBox
    Dim I As Integer

    DATS(0) = FrmPrin.tscAMEFile
    DATS(1) = FrmPrin.tscAMEEsc
    DATS(2) = FrmPrin.tscAMEInt
    DATS(3) = FrmPrin.tscAMEMom


    FrmPrin.tsbAMEAct.Enabled = False
    FrmPrin.tsbAMEAnt.Enabled = False
    FrmPrin.tsbAMESig.Enabled = False
    FrmPrin.tsbAMEProp.Enabled = False
    FrmPrin.tsbAMEBaj.Enabled = False
    FrmPrin.tsbAMEMed.Enabled = False
    FrmPrin.tsbAMEAlt.Enabled = False
    FrmPrin.tscAMEPal.Enabled = False
    FrmPrin.tsbAMEEdit.Enabled = False
    FrmPrin.tsbExpEsc.Enabled = False
    FrmPrin.tsbAMElin.Enabled = False

    ' The AME buttons, disabled above, are enabled only when every combo's text matches its
    ' selected item, ignoring case.
    For I = 0 To UBound(DATS)
      If UCase(DATS(I).SelectedItem) <> UCase(DATS(I).Text) Then Exit Sub
    Next

    FrmPrin.tsbAMEAct.Enabled = True
    FrmPrin.tsbAMEAnt.Enabled = True
    FrmPrin.tsbAMESig.Enabled = True
    FrmPrin.tsbAMEProp.Enabled = True
    FrmPrin.tsbAMEBaj.Enabled = True
    FrmPrin.tsbAMEMed.Enabled = True
    FrmPrin.tsbAMEAlt.Enabled = True
    FrmPrin.tscAMEPal.Enabled = True
    FrmPrin.tsbAMEEdit.Enabled = True
    FrmPrin.tsbExpEsc.Enabled = True
    FrmPrin.tsbAMElin.Enabled = True


  End Sub

  '-------------------------------------------------------------------
  'Procesa las herramientas externas de TOOLs y de HIPERVINCULOS
  'Solicita también los parámetros que se requieran
  '-------------------------------------------------------------------
  Private Sub ExecutarExtras(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim Pref As String
    Dim I As Integer
    Dim Param As String
    ' The sender's name must start with one of these prefixes. Its Tag holds the path or URL to
    ' open.
    Dim NOMHerr() As String = {"HERR_CALC", "HERR_AMEN", "HYPERLINK"}
    Dim DirAct As String
    Dim ProUtil As Process
    Dim TabEst As Integer
    ProUtil = New Process

    Param = sender.tag
    WinOcupada()
    FrmPrin.EstadoMensaje.Text = My.Resources.ModPrin.ModPrinExt1

    'Identifica la aplicación
    For I = 0 To UBound(NOMHerr)
      If InStr(sender.name, NOMHerr(I)) = 1 Then
        Pref = NOMHerr(I)
        Exit For
      End If
    Next
    If Pref = "HYPERLINK" Then
      Try

        'Funcionará como un botón de HIPERVINCULO
        DirAct = CurDir()
        If My.Computer.FileSystem.DirectoryExists(NombreDIR(Param)) Then ChDir(NombreDIR(Param))
        Process.Start(Param)
        ProUtil.Refresh()
        ChDir(DirAct)
      Catch Ex As Exception
        ' Each error path restores the cursor before leaving, because the normal exit below is
        ' skipped.
        MsgBox(FormatStr(My.Resources.ModPrin.ModPrinExt2 & Ex.Message, 50), MsgBoxStyle.Exclamation)
        FrmPrin.EstadoMensaje.Text = ""
        WinLibre()
        Exit Sub
      End Try

      'Se libera el proceso
      ProUtil = Nothing
    Else
      ' A tool entry is started only when its file exists. Otherwise the user is offered removal
      ' of the entry from the stored list.
      If My.Computer.FileSystem.FileExists(sender.tag) Then
        Try
          Process.Start(Param)
          ProUtil.Refresh()
        Catch ex As Exception
          MsgBox(FormatStr(My.Resources.ModPrin.ModPrinExt3 & vbCrLf & ex.Message, 50), MsgBoxStyle.Exclamation)
          FrmPrin.EstadoMensaje.Text = ""
          WinLibre()
          Exit Sub
        End Try
      Else
        'Averigua si se trata de recupera archivos recientes
        I = MsgBox(FormatStr(My.Resources.ModPrin.ModPrinExt4, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If I = MsgBoxResult.Yes Then
          'Borra la entrada
          I = Mid(sender.name, Len(Pref) + 1)
          ' Entries from the removed one up to TOT_ each take the next entry's value, and then the
          ' count drops by one. For example, with TOT_=4, removing 2 gives 2←3, 3←4, 4←5 (empty),
          ' then slot 5 is cleared and TOT_ becomes 3.
          For TabEst = I To GetSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, 0)
            SaveSetting("CAPRASIG", "CONFIGURACION", Pref & TabEst, GetSetting("CAPRASIG", "CONFIGURACION", Pref & (TabEst + 1), ""))
          Next
          SaveSetting("CAPRASIG", "CONFIGURACION", Pref & TabEst, "")
          SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, GetSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, 0) - 1)
          'Actualiza el Menú
          CrearConexExes()
        End If
      End If
    End If
    WinLibre()
    FrmPrin.EstadoMensaje.Text = My.Resources.ModPrin.ModPrinExt5
  End Sub

  '-------------------------------------------------------------------
  'Crea los menús de herramientas externas y de HIPERVINCULOS a partir
  'de las entradas guardadas (CONFIGURACION\TOT_<prefijo> y
  '<prefijo><n>); cada entrada se atiende con ExecutarExtras
  '-------------------------------------------------------------------
  Public Sub CrearConexExes()
    Dim Prefijos() As String = {"HERR_AMEN", "HERR_CALC", "HYPERLINK"}
    Dim Menus() As MenuItem = {FrmPrin.miApliAme, FrmPrin.miApliOtros, FrmPrin.miHipLink}
    'Las herramientas de vulnerabilidad y de riesgo son de cálculo, guardadas con su grupo delante
    Dim Grupos() As String = {"VUL|", "RIE|"}
    Dim MenusGrupo() As MenuItem = {FrmPrin.miApliVul, FrmPrin.miApliRie}
    'La lista "Aplicaciones" de la barra lleva las mismas entradas, en el mismo orden de menús
    Dim Tiras() As ToolStripMenuItem = {FrmPrin.tsmiAme, FrmPrin.tsmiApli, FrmPrin.tsmiHyp}
    Dim TirasGrupo() As ToolStripMenuItem = {FrmPrin.tsmiVul, FrmPrin.tsmiRie}
    Dim Tira As ToolStripMenuItem
    Dim G, I, J, Total As Integer
    Dim Valor As String
    Dim Item As MenuItem
    Dim Menu As MenuItem

    'Quita las entradas anteriores; las fijas del menú se conservan
    For Each Menu In Menus.Concat(MenusGrupo)
      For I = Menu.MenuItems.Count - 1 To 0 Step -1
        Item = Menu.MenuItems(I)
        If InStr(Item.Name, "HERR_") = 1 Or InStr(Item.Name, "HYPERLINK") = 1 Then
          If FrmPrin.ilApliExtra.Images.ContainsKey(Item.Name) Then FrmPrin.ilApliExtra.Images.RemoveByKey(Item.Name)
          Menu.MenuItems.RemoveAt(I)
        End If
      Next
    Next
    For Each Tira In Tiras.Concat(TirasGrupo)
      Tira.DropDownItems.Clear()
    Next
    For G = 0 To UBound(Prefijos)
      Total = Val(GetSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Prefijos(G), "0"))
      For I = 1 To Total
        Valor = GetSetting("CAPRASIG", "CONFIGURACION", Prefijos(G) & I, "")
        If Valor = "" Then Continue For
        Menu = Menus(G) : Tira = Tiras(G)
        For J = 0 To UBound(Grupos)
          If Prefijos(G) = "HERR_CALC" And InStr(Valor, Grupos(J)) = 1 Then Menu = MenusGrupo(J) : Tira = TirasGrupo(J) : Valor = Mid(Valor, Len(Grupos(J)) + 1)
        Next
        If Prefijos(G) = "HYPERLINK" Then
          Item = New MenuItem(Valor)
        Else
          Item = New MenuItem(NombreRAIZ(NombreFILE(Valor)))
          Try
            FrmPrin.ilApliExtra.Images.Add(Prefijos(G) & I, Icon.ExtractAssociatedIcon(Valor).ToBitmap)
          Catch ex As Exception
          End Try
        End If
        Item.Name = Prefijos(G) & I
        Item.Tag = Valor
        AddHandler Item.Click, AddressOf ExecutarExtras
        'Con la ventana ya cargada, el dibujo propio se asigna aquí (antes lo hace frmPrincipal_Load)
        If FrmPrin.IsHandleCreated Then
          Item.OwnerDraw = True
          AddHandler Item.DrawItem, AddressOf FrmPrin.Menus_DrawItem
          AddHandler Item.MeasureItem, AddressOf FrmPrin.Menus_MeasureItem
        End If
        Menu.MenuItems.Add(Item)
        With Tira.DropDownItems.Add(Item.Text, If(FrmPrin.ilApliExtra.Images.ContainsKey(Item.Name), FrmPrin.ilApliExtra.Images(Item.Name), Nothing), AddressOf ExecutarExtras)
          .Name = Item.Name
          .Tag = Valor
        End With
      Next
    Next
  End Sub

  '-----------------------
  'Válida una dirección URL
  '-----------------------
  Public Function Validate_url(ByVal sData As String) As Boolean
    Dim regEx As Object

    Try
      'Make sure there is a value
      If sData = "" Then
        Validate_url = False
      Else
        'Instantiate regular expression object
        regEx = CreateObject("VBScript.RegExp")
        'Set pattern
        With regEx
          'Visual Basic RegExp Pattern. This will require escape characters "\" for special characters.
          .Pattern = "^(ht|f)tp(s?)\:\/\/[0-9a-zA-Z]([-.\w]*[0-9a-zA-Z])*(:[0-9]*)*(\/?)([a-zA-Z0-9\-\.\?\,\'\/\\\+&%\$#_]*)?$"
          .IgnoreCase = True
          .Global = True
        End With

        'Return test boolean response
        Validate_url = regEx.Test(sData)
      End If
    Catch ex As Exception
      Validate_url = False
    End Try
  End Function

  '-----------------------------------------------------------
  ' Checks that a Network Connection & Connection to a URL
  ' exists.
  '   [In]    URL to test
  '   [Returns]   TRUE if connection exists
  '-----------------------------------------------------------
  Public Function CheckConnection(ByVal sUrl As String) As Boolean
    Dim lStatus As Integer

    ' Check if the Network Connection exists
    Try
      ' Passes in the URL, the flag that forces the connection and a reserved value.
      lStatus = InternetCheckConnection(sUrl, 1, 0)

      CheckConnection = Not (lStatus = 0)

    Catch ex As Exception
      ' error accesing the site so no connection
      CheckConnection = False

    End Try
  End Function
  Private Declare Function InternetCheckConnection Lib "wininet.dll" Alias "InternetCheckConnectionA" (ByVal lpszUrl As String, ByVal dwFlags As Integer, ByVal dwReserved As Integer) As Integer


  '-------------------------------------------------------------------
  'Busca en el nodo de un ARBOL el texto del nombre seleccionado
  '-------------------------------------------------------------------
  Public Function BuscaNodoNombre(ByRef Arbol As System.Windows.Forms.TreeNodeCollection, ByVal Nombre As String) As System.Windows.Forms.TreeNode
    Dim Nod As System.Windows.Forms.TreeNode
    Dim NodS As System.Windows.Forms.TreeNode
    For Each Nod In Arbol
      ' Matches on the node Name, not its Text, ignoring case, and searches depth first. The first
      ' match in that order is returned, or Nothing.
      If UCase(Nod.Name) = UCase(Nombre) Then
        Return Nod
      End If
      If Nod.Nodes.Count > 0 Then
        NodS = BuscaNodoNombre(Nod.Nodes, Nombre)
        If Not NodS Is Nothing Then Return NodS
      End If
    Next
    Return Nothing
  End Function

  '-------------------------------------------------------------------
  'Define el puntero como un Puntero ocupado y acciones anexas
  '-------------------------------------------------------------------
  Public Sub WinOcupada()
    Application.UseWaitCursor = True
    Cursor.Current = Cursors.WaitCursor

    ' Any failure touching FrmPrin is ignored, so this can run before the main window is fully
    ' built.
    Try
      FrmPrin.Cursor = Cursors.WaitCursor
      FrmPrin.saigConPLANO.Enabled = False
      FrmPrin.saigConPLANO.UseWaitCursor = True
      FrmPrin.pbProgreso.Visible = True
    Catch ex As Exception
    End Try
  End Sub

  '-------------------------------------------------------------------
  'Restaura el puntero y acciones anexas
  '-------------------------------------------------------------------
  Public Sub WinLibre()
    Dim ListCtrls As Object() = {}
    Dim I As Integer

    Try
      Application.UseWaitCursor = False
      Cursor.Current = Cursors.Default
    Catch ex As Exception
    End Try
    Try
      'Si se ha inicializado el sistema, ejecuta
      If FrmPrin.SISINI Then
        ListCtrls = {FrmPrin.tsHerramientas, FrmPrin.tsVisualAME, FrmPrin.tsAyuda, FrmPrin.tsArchivo, FrmPrin.tsVisualizacion}
        FrmPrin.RedibTABS(FrmPrin.ConAct, True)
      End If
      FrmPrin.Cursor = Cursors.Default
      FrmPrin.saigConPLANO.UseWaitCursor = False
      FrmPrin.saigConPLANO.Enabled = True
      FrmPrin.saigConPLANO.ActivarCursor()
      FrmPrin.saigConPLANO.Enabled = True
      FrmPrin.saigConPLANO.HabilitarRedibujado = True
      For I = 0 To UBound(ListCtrls)
        ListCtrls(I).Cursor = Cursors.Default
      Next
      FrmPrin.pbProgreso.Visible = False
    Catch ex As Exception
    End Try
  End Sub

  '-------------------------------------------------------------------
  'Agrega elementos a una lista
  '-------------------------------------------------------------------
  Public Sub AgregarDatosList(ByVal Lista As System.Windows.Forms.ComboBox.ObjectCollection, ByVal Datos() As String)
    Dim DatT(999) As String
    Dim I, J As Integer

    J = 0
    ' Items go in by blocks of 1000, with DoEvents between blocks. For example, 2500 items go in
    ' as 1000, 1000 and then 500, the last block trimmed by ReDim Preserve. An empty Datos adds
    ' nothing.
    Do While J <= Datos.Length - 1
      For I = 0 To 999
        DatT(I) = Datos(J)
        J = J + 1
        If J > Datos.Length - 1 Then
          ReDim Preserve DatT(I)
          Lista.AddRange(DatT)

          Exit Do
        End If
      Next
      Lista.AddRange(DatT)
      ' Progress shows the share added so far: 40 after the first block of 2500.
      FrmPrin.pbProgreso.Value = 100 * J / Datos.Length
      Application.DoEvents()
      ' The wait cursor is set again after DoEvents.
      WinOcupada()
    Loop
  End Sub

  '------------------------------------------------------------------
  'Exporta una tabla al formato de texto
  '------------------------------------------------------------------
  Public Function Table2TXT(ByVal dt As DataTable, ByVal fileName As String, ByVal separatorChar As Char, ByVal hdr As Boolean, ByVal textDelimiter As Boolean) As Boolean

    ' Bad arguments throw instead of returning False.
    If (fileName = String.Empty OrElse dt Is Nothing) Then
      Throw New ArgumentException("Argumentos no válidos.")
    End If
    Dim StWr As System.IO.StreamWriter


    Try
      Dim numberOfColumns, numberOfRows As Integer
      Dim row As System.Data.DataRow
      Dim column As System.Data.DataColumn
      Dim line As String
      numberOfColumns = 0
      numberOfRows = 0
      line = String.Empty
      FrmPrin.EstadoMensaje.Text = "Exportando datos a formato plano"
      ' Writes in the system ANSI code page and replaces any existing file.
      StWr = New System.IO.StreamWriter(fileName, False, System.Text.Encoding.Default)
      ' Se exportan primero los nombres de las columnas
      If hdr = True Then
        For Each column In dt.Columns
          If textDelimiter Then
            line = line & Chr(34) & column.ColumnName & Chr(34) & separatorChar
          Else
            line = line & column.ColumnName & separatorChar
          End If
        Next
        ' The trailing separator is removed. With no columns the line is empty, Remove throws, and
        ' the function returns False.
        StWr.WriteLine(line.Remove(line.Length - 1, 1))
        line = String.Empty
      End If
      FrmPrin.pbProgreso.Visible = True
      ' Se exportan los valores de campo en las filas
      For Each row In dt.Rows
        For Each column In dt.Columns
          ' With textDelimiter, only string columns are quoted in rows, while every header name is
          ' quoted.
          If column.DataType Is Type.GetType("System.String") And textDelimiter = True Then
            line = line & Chr(34) & row.Item(numberOfColumns).ToString & Chr(34) & separatorChar
          Else
            line = line & row.Item(numberOfColumns).ToString & separatorChar
          End If
          numberOfColumns = numberOfColumns + 1
        Next
        StWr.WriteLine(line.Remove(line.Length - 1, 1))
        line = String.Empty
        numberOfColumns = 0
        numberOfRows = numberOfRows + 1
        FrmPrin.pbProgreso.Value = 100 * numberOfRows / dt.Rows.Count
      Next
      StWr.Close()
      Table2TXT = True
    Catch ex As Exception
      Table2TXT = False
    Finally
      If Not StWr Is Nothing Then StWr.Close()
      StWr = Nothing
    End Try
  End Function


  '-------------------------------------------------------------------
  'Imprime (Exporta) un DataTable a un archivo .DBF
  'incluye el uso de un archivo plantilla, que adecua los tipos de
  'representación de datos que incluye
  'El archivo TMPL es un archivo mdb que contiene una única tabla
  'de la cual HEREDA los formatos de las columnas
  '-------------------------------------------------------------------
  Public Function Table2DBF(ByRef Tabla As DataTable, ByVal Archivo As String, Optional ByVal ExclCols As Boolean = True) As Boolean
    Dim NomTMPL As String
    Dim TEMf As String
    Dim HDF As String
    Dim TMPf As String
    Dim CamExc() As String
    Dim I As Integer
    Dim NOM As String

    TEMf = My.Computer.FileSystem.GetTempFileName
    CamExc = {}
    'Limpia la tabla de datos
    Try
      ' AcceptChanges removes rows marked deleted, whose values could not be read during export. A
      ' table without a DataSet throws here, and that is ignored.
      Tabla.AcceptChanges()
      Tabla.DataSet.AcceptChanges()
    Catch ex As Exception
    End Try
    '---------------------------------------------------------------
    'Define los campos que se van a excluir de las tablas generadas
    '     ExclCols[SHA314]*
    'Define campos que contienen REF_TOT y REF_ESC
    '
    'Los campos REF_TOT son aquellos que terminan con el string (TOT)
    'Los que terminan en (ESC XX) son datos de los RESULTADOS
    '----------------------------------------------------------------
    If ExclCols Then
      ' These are Like patterns for Table2MDB. Result columns are appended: names ending in
      ' "(TOT)" and names with "(ESC " after the first character.
      CamExc = {"VISHA314*", "IDSHA314*"}
      For I = 0 To Tabla.Columns.Count - 1
        ' "(TOT)" must be the last five characters. For example, "LOSS(TOT)" has length 9 and
        ' InStrRev returns 5 = 9 − 4.
        If InStrRev(Tabla.Columns(I).ColumnName, "(TOT)") > 0 And InStrRev(Tabla.Columns(I).ColumnName, "(TOT)") = Len(Tabla.Columns(I).ColumnName) - 4 Then
          ReDim Preserve CamExc(UBound(CamExc) + 1)
          CamExc(UBound(CamExc)) = Tabla.Columns(I).ColumnName
        End If
        ' Greater than 1, so a name that starts with "(ESC " is still exported.
        If InStr(Tabla.Columns(I).ColumnName, "(ESC ") > 1 Then
          ReDim Preserve CamExc(UBound(CamExc) + 1)
          CamExc(UBound(CamExc)) = Tabla.Columns(I).ColumnName
        End If
      Next
    End If
    'Envía a MDB y copia a DBF
    NOM = NombreRAIZ(NombreFILE(Archivo))
    ' A column width of 10 keeps field names within the dBase IV limit of 10 characters.
    If Table2MDB(Tabla, NOM, TEMf, CamExc, True, 10) Then
      HDF = My.Computer.FileSystem.GetTempFileName
      If MDB2DBF(TEMf, NOM, HDF) Then
        NOM = NombreRAIZ(Archivo) & ".DBF"
        ' Where file names keep their case, the table already there under another case is the
        ' one replaced (a layer's .dbf), not a second file beside it.
        For Each F As String In IO.Directory.GetFiles(NombreDIR(NOM))
          If UCase(F) = UCase(NOM) Then NOM = F
        Next
        ' CopyFile without overwrite throws when the target exists, so the old file is deleted
        ' first.
        If My.Computer.FileSystem.FileExists(NOM) Then My.Computer.FileSystem.DeleteFile(NOM)
        My.Computer.FileSystem.CopyFile(HDF, NOM)
        BorrarTemporal(HDF)
      Else
        BorrarTemporal(HDF)
        BorrarTemporal(TEMf)
        Return False
      End If
    Else
      BorrarTemporal(TEMf)
      Return False
    End If
    BorrarTemporal(TEMf)
    Return True
  End Function
    '-------------------------------------------------------------------
    'Convierte un archivo MDB a un archivo DBF
    '
    '-------------------------------------------------------------------
  Public Function MDB2DBF(ByVal MBD As String, ByVal TablaMBD As String, ByVal DBF As String) As Boolean
    Dim cn As OleDb.OleDbConnection = New OleDb.OleDbConnection()
    Dim cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()
    Dim ConDBF As String
    Dim TempDir As String
    Dim TempNom As String
    Dim TempFil As String
    Dim RegAf As Integer


    If Not My.Computer.FileSystem.FileExists(MBD) Then Return False
    ' The destination is deleted first because the final CopyFile does not overwrite. A
    ' destination that cannot be deleted returns False.
    If My.Computer.FileSystem.FileExists(DBF) Then
      Try
        My.Computer.FileSystem.DeleteFile(DBF)
      Catch ex As Exception
        Return False
      End Try
    End If

    Dim PAT2 As String
    ConDBF = Chr(34) & MBD & Chr(34)
    PAT2 = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:"
    PAT2 = PAT2 & "Database Password=;Data Source=" & ConDBF
    PAT2 = PAT2 & ";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider="
    PAT2 = PAT2 & """Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;"
    PAT2 = PAT2 & "Mode=ReadWrite;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
    cn.ConnectionString = PAT2
    Try
      cn.Open()
      TempDir = My.Computer.FileSystem.GetTempFileName
      TempNom = NombreRAIZ(NombreFILE(TempDir))
      TempDir = NombreDIR(TempDir)
      ' With the dBase IV ISAM, the bracketed DATABASE is a folder and the table name becomes the
      ' file name, so this creates TempNom.dbf inside TempDir.
      PAT2 = "SELECT * INTO [dBase IV;DATABASE=" & TempDir & "].[" & TempNom & "] FROM [" & TablaMBD & "]"
      cmd.Connection = cn
      cmd.CommandText = PAT2
      RegAf = cmd.ExecuteNonQuery

    Catch ex As Exception
      cn.Close()
      cmd.Cancel()
      cn.Dispose()
      cmd.Dispose()
      cn = Nothing
      cmd = Nothing
      Return False
    End Try
    ' The connection is closed before the copy, so Jet no longer holds the new dBase file.
    cn.Close()
    cmd.Cancel()
    cn.Dispose()
    cmd.Dispose()
    cn = Nothing
    cmd = Nothing
    'Copia a la localidad final
    My.Computer.FileSystem.CopyFile(TempDir & "\" & TempNom & ".dbf", DBF)
    Return True
  End Function


  '-------------------------------------------------------------------
  'Imprime (Exporta) un DataTable a un archivo de Access
  'incluye el uso de un archivo plantilla, que adecua los tipos de
  'representación de datos que incluye
  'El archivo TMPL es un archivo mdb que contiene una única tabla
  'de la cual HEREDA los formatos de las columnas
  '-------------------------------------------------------------------
  Public Function Table2MDB(ByRef Tabla As DataTable, ByVal NomTabla As String, ByVal Archivo As String, ByVal CamposExcluir() As String, Optional ByVal SobreEscribir As Boolean = True, Optional ByVal AnchoCOL As Object = Nothing) As Boolean
    Dim TMPi As String
    Dim I, J As Integer
    Dim cn As OleDb.OleDbConnection
    Dim cmd As OleDb.OleDbCommand
    Dim TMPL As OleDb.OleDbType() = {}
    Dim ExpoCol() As Boolean
    Dim NomCol As String
    Dim TipCol() As String = {}
    Dim QrN, CamNue As String
    Dim Dato As Object
    Dim TExt As String
    Dim TMPf As String
    Dim NumReg, TOT As Integer
    Dim TolAnt As Single
    Dim TEMPS() As String = {" ", "_", "-", "(", ")", ".", ",", ";"}

    'Primero copia el archivo TEMPLATE que siempre debe existir
    If Not FileDisponible(Archivo) Then Return False
    ' The template TmpAcc.tmd in DIR_APP must exist. When SobreEscribir is False and the file
    ' already exists, the table is added to that database, and an existing table name makes CREATE
    ' TABLE throw to the caller.
    If SobreEscribir = True Or My.Computer.FileSystem.FileExists(Archivo) = False Then
      If My.Computer.FileSystem.FileExists(Archivo) Then My.Computer.FileSystem.DeleteFile(Archivo)
      My.Computer.FileSystem.CopyFile(DIR_APP & "\TmpAcc.tmd", Archivo)
    End If
    If NomTabla = "" Then NomTabla = "TABLA1"


    Dim PAT2 As String
    TMPf = Chr(34) & Archivo & Chr(34)
    PAT2 = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:"
    PAT2 = PAT2 & "Database Password=;Data Source=" & TMPf
    PAT2 = PAT2 & ";Password=;Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider="
    PAT2 = PAT2 & """Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;Extended Properties=;"
    PAT2 = PAT2 & "Mode=ReadWrite;Jet OLEDB:New Database Password=;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False"
    cmd = New OleDb.OleDbCommand
    cn = New OleDb.OleDbConnection
    cn.Close()
    cn.ConnectionString = PAT2
    cn.Open()
    cmd.Connection = cn
    ' The table is created with no columns. Each exported column is then added with its own ALTER
    ' TABLE.
    cmd.CommandText = "CREATE TABLE [" & NomTabla & "]"
    EjecutarComando(cn, cmd)
    FrmPrin.EstadoMensaje.Text = "Exportando campos.."
    FrmPrin.Refresh()
    'Busca el número de registros de la Tabla de datos
    Try
      Tabla.AcceptChanges()
      Tabla.DataSet.AcceptChanges()
    Catch ex As Exception
    End Try
    NumReg = Tabla.Rows.Count
    ' An empty table still leaves the created, columnless table in the file and returns True.
    If NumReg <= 0 Then
      FrmPrin.EstadoMensaje.Text = "No existen campos a exportar. Proceso cancelado"
      cn.Close()
      cmd.Cancel()
      cn.Dispose()
      cmd.Dispose()
      Return True
    End If
    ' ExpoCol marks which source columns are written. A column matching any exclusion pattern
    ' skips both the ALTER TABLE and its parameter.
    ReDim Preserve ExpoCol(Tabla.Columns.Count - 1)
    'Revisa la tabla de datos y define los campos a exportar
    NomCol = "INSERT INTO [" & NomTabla & "] ("
    TExt = " VALUES ("
    For I = 0 To Tabla.Columns.Count - 1
      QrN = Tabla.Columns(I).ColumnName
      ExpoCol(I) = True
      For J = 0 To CamposExcluir.Length - 1
        ' The patterns use VB Like wildcards, matched case-insensitively. "VISHA314*" matches any
        ' name starting with VISHA314.
        If UCase(QrN) Like UCase(CamposExcluir(J)) Then ExpoCol(I) = False : GoTo SCP
      Next
      If Not IsNothing(AnchoCOL) Then
        J = 0
        ' Names longer than AnchoCOL lose one separator kind at a time, and only then are
        ' truncated. For example, with width 10, "VALOR_EXPUESTO" loses "_" to become
        ' "VALOREXPUESTO" (13 chars) and is then cut to "VALOREXPUE".
        While Len(QrN) > AnchoCOL And J <= TEMPS.Length - 1
          QrN = BuscaReemplaza(QrN, TEMPS(J), "")
          J = J + 1
        End While
        If Len(QrN) > AnchoCOL Then QrN = Mid(QrN, 1, AnchoCOL)
        'Revisa que no haya nombres de campos repetidos luego de las truncaciones
        For J = 0 To TipCol.Length - 1
          TOT = 0
          While UCase(QrN) = UCase(TipCol(J)) And CARADIVAL(TOT) <> ""
            QrN = Mid(QrN, 1, AnchoCOL - 1) & CARADIVAL(TOT)
            TOT = TOT + 1
          End While
        Next
      End If
      'Prepara el Campo de inserción de datos
      ReDim Preserve TMPL(TMPL.Length)
      ReDim Preserve TipCol(TipCol.Length)
      TipCol(TipCol.Length - 1) = QrN
      NomCol = NomCol & "[" & QrN & "],"
      TExt = TExt & "?,"
      'Crea los campos con el tipo correcto
      TMPf = "ALTER TABLE [" & NomTabla & "] ADD [" & QrN & "]"
      J = 0

      ' The column type comes from the first value that is not null, scanning down from row 0. A
      ' column holding only nulls ends on DBNull and so is created as int.
      Do
        Dato = Tabla.Rows(J).Item(I)
        J = J + 1
      Loop While VarType(Dato) = VariantType.Empty Or VarType(Dato) = VariantType.Null And J <= NumReg - 1
      ' Date, string, single, decimal, double and currency map to Jet types. Every other type,
      ' including integers, longs, bytes and booleans, becomes int.
      If VarType(Dato) = VariantType.Date Then
        TMPf = TMPf & " datetime"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Date
      ElseIf VarType(Dato) = VariantType.Char Or VarType(Dato) = VariantType.String Then
        TMPf = TMPf & " varchar"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.VarChar
      ElseIf VarType(Dato) = VariantType.Single Then
        TMPf = TMPf & " real"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Single
      ElseIf VarType(Dato) = VariantType.Decimal Then
        TMPf = TMPf & " decimal"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Decimal
      ElseIf VarType(Dato) = VariantType.Double Then
        TMPf = TMPf & " float"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Double
      ElseIf VarType(Dato) = VariantType.Currency Then
        TMPf = TMPf & " money"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Currency
      Else
        TMPf = TMPf & " int"
        TMPL(TMPL.Length - 1) = OleDb.OleDbType.Integer
      End If
      cmd.CommandText = TMPf
      EjecutarComando(cn, cmd)
SCP:
    Next
    'Arma las sentencias SQL
    NomCol = Mid(NomCol, 1, Len(NomCol) - 1)
    TExt = Mid(TExt, 1, Len(TExt) - 1)
    'Termina las sentencias
    NomCol = NomCol & ") " & TExt & ")"
    cmd.CommandText = NomCol
    'Barre los parámetros a utilizar
    For I = 0 To TipCol.Length - 1
      ' Every parameter is declared with size 255 whatever its type. The names are the possibly
      ' shortened column names.
      cmd.Parameters.Add(TipCol(I), TMPL(I), 255)
    Next
    'Prepara la Transferencia de datos
    cmd.Prepare()
    FrmPrin.pbProgreso.Visible = True
    FrmPrin.pbProgreso.Value = 0
    TolAnt = DateAndTime.Timer
    'Termina la creación de la tabla
    For I = 0 To NumReg - 1
      J = 0
      'Localiza los campos
      For TOT = 0 To Tabla.Columns.Count - 1
        If ExpoCol(TOT) Then
          cmd.Parameters(J).Value = Tabla.Rows(I).Item(TOT)
          J = J + 1
        End If
      Next
      cmd.ExecuteNonQuery()
      ' Progress here only reaches 80.
      FrmPrin.pbProgreso.Value = 80 * I / NumReg
      ' DoEvents runs at most once every 3 seconds, so the per-row insert cost stays low while the
      ' window still repaints.
      If DateAndTime.Timer - TolAnt > 3 Then
        Application.DoEvents()
        WinOcupada()
        TolAnt = DateAndTime.Timer
      End If
    Next I

    cmd.Cancel()
    cn.Close()
    cn.Dispose()
    cmd.Dispose()
    'Garbage Collector se despeja
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    Return True
  End Function

  Private Sub EjecutarComando(ByVal cn As OleDb.OleDbConnection, ByVal cmd As OleDb.OleDbCommand)
    Try
      cmd.ExecuteNonQuery()
    Catch ex As Exception
      cn.Close()
      cn.Dispose()
      cmd.Dispose()
      Throw
    End Try
  End Sub

  Private Sub BorrarTemporal(ByVal Archivo As String)
    Try
      If My.Computer.FileSystem.FileExists(Archivo) Then My.Computer.FileSystem.DeleteFile(Archivo)
    Catch ex As Exception
    End Try
  End Sub

  '---------------------------------------------------------
  'Utilidades para CALCAPRA
  '---------------------------------------------------------
  '---------------------------------------------------------
  'Cuenta el número de filas que existen en una grilla
  '---------------------------------------------------------
  Public Function NumFilas(ByVal Data As System.Windows.Forms.DataGrid) As Integer
    Dim NumCar As Integer
    Dim I As Integer
    Dim Dato As Object

    NumCar = 0
    Do
      Try
        ' Probes row indexes in column 0 until one throws. For example, 5 rows give 5. A grid
        ' where row 0 fails gives −1.
        Dato = Data.Item(NumCar, 0)
        'Mono no falla al leer después de la última fila
        If NumCar >= Data.BindingContext(Data.DataSource, Data.DataMember).Count Then Throw New IndexOutOfRangeException
      Catch Ex As Exception
        If NumCar = 0 Then NumCar = -1
        I = NumCar
        Exit Do
      End Try
      NumCar = NumCar + 1
    Loop
    NumFilas = I
  End Function

  '---------------------------------------------------------
  'Indica si una cadena es un número
  '---------------------------------------------------------
  Public Function Esnumerico(ByVal Obj As Object) As Boolean
    Dim Dato As Single
    If VarType(Obj) = VariantType.Byte Then Return True
    If VarType(Obj) = VariantType.Currency Then Return True
    ' Dates count as numeric. Strings count only when ValNum's result compares equal to them.
    ' Booleans and Nothing do not.
    If VarType(Obj) = VariantType.Date Then Return True
    If VarType(Obj) = VariantType.Decimal Then Return True
    If VarType(Obj) = VariantType.Double Then Return True
    If VarType(Obj) = VariantType.Integer Then Return True
    If VarType(Obj) = VariantType.Long Then Return True
    If VarType(Obj) = VariantType.Short Then Return True
    If VarType(Obj) = VariantType.Single Then Return True

    If VarType(Obj) = VariantType.String Then
      Try
        If ValNum(Obj) = Obj Then
          Return True
        End If
      Catch ex As Exception
        Return False
      End Try
    End If

    Return False
  End Function

  '---------------------------------------------------------
  'Obtiene los valores de un campo de un DBF o de un
  'Arcview Shape
  '---------------------------------------------------------
  Public Function ValoresDBF(ByVal Archivo As String, ByVal Campo As String) As Double()
    Dim MDB As OleDb.OleDbConnection = Nothing
    Dim MDE As OleDb.OleDbCommand
    Dim MDR As OleDb.OleDbDataReader
    Dim HDF As String
    Dim DIRBDF, NommDBE As String
    Dim MDBT As Boolean
    Dim I As Integer
    Dim Valores() As Double = {}

    If Not My.Computer.FileSystem.FileExists(Archivo) Then Return Valores
    'Verifica si está incluido en los shape-files existentes
    HDF = NombreRAIZ(Archivo) & ".shp"
    ' Capas.Count is used as the last valid index throughout this module. The loop leaves I =
    ' Count + 1 when no layer's shapefile matches.
    For I = 0 To Capas.Count
      If Not IsNothing(Capas(I).ShapeAsoc) Then
        If UCase(Capas(I).ShapeAsoc.Archivo) = UCase(HDF) Then Exit For
      End If
    Next
    If I > Capas.Count Then
      'No lo encontró y crea la conexión
      Archivo = NomSeguroDBF(Archivo)
      DIRBDF = NombreDIR(Archivo)
      NommDBE = NombreRAIZ(NombreFILE(Archivo))
      MDE = New OleDb.OleDbCommand
      MDB = New OleDb.OleDbConnection
      HDF = Chr(34) & DIRBDF & Chr(34)
      ' For Jet dBase IV the Data Source is the folder, and each .dbf file in it is a table named
      ' by its base name.
      HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
      MDB.Close()
      MDB.ConnectionString = HDF
      MDB.Open()
      MDE.Connection = MDB
      MDBT = True
    Else
      ' The layer's own command is reused. MDBT stays False, so it is not disposed here because
      ' the layer still owns it.
      MDE = Capas(I).ShapeAsoc.RecordSQL
      NommDBE = Capas(I).ShapeAsoc.TablaNom
      MDBT = False
    End If
    HDF = "SELECT [" & Campo & "] FROM [" & NommDBE & "]"
    MDE.CommandText = HDF
    'Carga de los valores del campo
    MDR = MDE.ExecuteReader
    I = -1
    ' The buffer starts with 1001 slots and grows by half when full. With 1001 slots the new upper
    ' bound is CInt(1501.5) = 1502.
    ReDim Valores(1000)
    While MDR.Read
      I = I + 1
      Valores(I) = MDR.GetValue(0)
      If I >= Valores.Length - 1 Then ReDim Preserve Valores(CInt(1.5 * Valores.Length))
    End While
    ReDim Preserve Valores(I)
    MDR.Close()
    MDR = Nothing
    If MDBT Then
      MDB.Close()
      MDE.Cancel()
      MDB.Dispose()
      MDE.Dispose()
    End If
    MDB = Nothing
    MDE = Nothing
    Return Valores
  End Function

  '---------------------------------------------------------
  'Obtiene los índices de los registros de un DBF o de un
  'Arcview Shape que cumplen con un filtro sobre un campo
  '---------------------------------------------------------
  Public Function IdFiltroDBF(ByVal Archivo As String, ByVal Campo As String, ByVal Comando As String, ByVal ValFiltro As String) As Integer()
    Dim MDB As OleDb.OleDbConnection = Nothing
    Dim MDE As OleDb.OleDbCommand
    Dim MDR As OleDb.OleDbDataReader
    Dim HDF As String
    Dim DIRBDF, NommDBE As String
    Dim MDBT As Boolean
    Dim I, NumId As Integer
    Dim Dato As Object
    Dim Ids() As Integer = {}

    If Not My.Computer.FileSystem.FileExists(Archivo) Then Return Ids
    'Verifica si está incluido en los shape-files existentes
    HDF = NombreRAIZ(Archivo) & ".shp"
    For I = 0 To Capas.Count
      If Not IsNothing(Capas(I).ShapeAsoc) Then
        If UCase(Capas(I).ShapeAsoc.Archivo) = UCase(HDF) Then Exit For
      End If
    Next
    If I > Capas.Count Then
      'No lo encontró y crea la conexión
      Archivo = NomSeguroDBF(Archivo)
      DIRBDF = NombreDIR(Archivo)
      NommDBE = NombreRAIZ(NombreFILE(Archivo))
      MDE = New OleDb.OleDbCommand
      MDB = New OleDb.OleDbConnection
      HDF = Chr(34) & DIRBDF & Chr(34)
      HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
      MDB.Close()
      MDB.ConnectionString = HDF
      MDB.Open()
      MDE.Connection = MDB
      MDBT = True
    Else
      MDE = Capas(I).ShapeAsoc.RecordSQL
      NommDBE = Capas(I).ShapeAsoc.TablaNom
      MDBT = False
    End If
    HDF = "SELECT [" & Campo & "] FROM [" & NommDBE & "]"
    MDE.CommandText = HDF
    ' Both the command and the filter are uppercased, as are string values, so every comparison
    ' ignores case.
    Comando = UCase(Comando)
    ValFiltro = UCase(ValFiltro)
    MDR = MDE.ExecuteReader
    I = -1
    NumId = -1
    ReDim Ids(1000)
    While MDR.Read
      I = I + 1
      Dato = MDR.GetValue(0)
      If VarType(Dato) = VariantType.String Then Dato = UCase(Dato)
      ' The operation is picked by matching the command against the localized titles
      ' PrinComTit1..5: Like, not equal, equal, greater and less. A command matching none selects
      ' no records.
      Select Case Comando
        Case UCase(My.Resources.ModPrin.PrinComTit1)
          If Dato Like ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit2)
          If Dato <> ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit3)
          If Dato = ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit4)
          ' For greater and less, records whose value is not numeric never match.
          If Esnumerico(Dato) Then
            If CSng(Dato) > CSng(ValFiltro) Then
              NumId = NumId + 1
              Ids(NumId) = I
            End If
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit5)
          If Esnumerico(Dato) Then
            If CSng(Dato) < CSng(ValFiltro) Then
              NumId = NumId + 1
              Ids(NumId) = I
            End If
          End If
      End Select
      If NumId >= Ids.Length - 1 Then ReDim Preserve Ids(CInt(1.5 * Ids.Length))
    End While
    ' No matches leave NumId at −1, which gives an empty array.
    ReDim Preserve Ids(NumId)
    MDR.Close()
    MDR = Nothing
    If MDBT Then
      MDB.Close()
      MDE.Cancel()
      MDB.Dispose()
      MDE.Dispose()
    End If
    MDB = Nothing
    MDE = Nothing
    Return Ids
  End Function

  '---------------------------------------------------------
  'Obtiene los índices de las filas de una tabla que cumplen
  'con un filtro sobre una columna
  '---------------------------------------------------------
  Public Function IdFiltroTABLE(ByVal Origen As DataTable, ByVal ColId As Integer, ByVal Comando As String, ByVal ValFiltro As String) As Integer()
    Dim I, NumId As Integer
    Dim Dato As Object
    Dim Ids() As Integer = {}

    Comando = UCase(Comando)
    ValFiltro = UCase(ValFiltro)
    ' A column index past the last column returns an empty array.
    If ColId > Origen.Columns.Count - 1 Then Return Ids
    ' The buffer is sized for every row up front, so it never grows inside the loop.
    ReDim Ids(Origen.Rows.Count)
    NumId = -1
    For I = 0 To Origen.Rows.Count - 1
      Dato = Origen.Rows(I).Item(ColId)
      If VarType(Dato) = VariantType.String Then Dato = UCase(Dato)
      Select Case UCase(Comando)
        Case UCase(My.Resources.ModPrin.PrinComTit1)
          If Dato Like ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit2)
          If Dato <> ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit3)
          If Dato = ValFiltro Then
            NumId = NumId + 1
            Ids(NumId) = I
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit4)
          If Esnumerico(Dato) Then
            If ValNum(Dato) > ValNum(ValFiltro) Then
              NumId = NumId + 1
              Ids(NumId) = I
            End If
          End If
        Case UCase(My.Resources.ModPrin.PrinComTit5)
          If Esnumerico(Dato) Then
            If ValNum(Dato) < ValNum(ValFiltro) Then
              NumId = NumId + 1
              Ids(NumId) = I
            End If
          End If
      End Select
    Next
    ReDim Preserve Ids(NumId)
    Return Ids
  End Function

  '---------------------------------------------------------
  'Lee todos los datos numéricos de un DBF y los nombres de
  'sus columnas. Retorna el índice de la última columna
  '---------------------------------------------------------
  Public Function LeerDatos(ByVal NomBase As String, ByRef Datos(,) As Single, ByRef NomCOL() As String) As Integer
    Dim AdapDATOS As OleDb.OleDbDataAdapter
    Dim BaseCon As OleDb.OleDbConnection
    Dim DIRBDF As String
    Dim MDBT As Boolean = False
    Dim I, J As Integer
    Dim NumCol As Integer = -1
    Dim NommDBE, HDF, SQL As String
    Dim TablaDatos As DataTable
    Dim DatSET As DataSet

    NomBase = NomSeguroDBF(NomBase)
    DIRBDF = NombreDIR(NomBase)
    NommDBE = NombreRAIZ(NombreFILE(NomBase))
    BaseCon = New OleDb.OleDbConnection
    HDF = Chr(34) & DIRBDF & Chr(34)
    HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
    BaseCon.Close()
    BaseCon.ConnectionString = HDF
    BaseCon.Open()
    SQL = "SELECT * FROM [" & NommDBE & "]"
    AdapDATOS = New OleDb.OleDbDataAdapter(SQL, BaseCon)
    DatSET = New DataSet
    AdapDATOS.Fill(DatSET, NommDBE)
    TablaDatos = DatSET.Tables(0)
    NumCol = TablaDatos.Columns.Count - 1
    ' A table with columns but no rows leaves Datos and NomCOL unchanged, yet the last column
    ' index is still returned. Callers must not take a value of 0 or more to mean data was read.
    If NumCol >= 0 And TablaDatos.Rows.Count - 1 >= 0 Then
      ReDim NomCOL(NumCol)
      ReDim Datos(NumCol, TablaDatos.Rows.Count - 1)
      For I = 0 To NumCol
        NomCOL(I) = TablaDatos.Columns(I).ColumnName
        For J = 0 To TablaDatos.Rows.Count - 1
          ' Every column goes through ValNum, whatever its field type.
          Datos(I, J) = ValNum(TablaDatos.Rows(J).Item(I))
        Next
      Next
    End If
    DatSET.Clear()
    DatSET.Dispose()
    AdapDATOS.Dispose()
    TablaDatos.Dispose()
    BaseCon.Close()
    BaseCon.Dispose()
    BaseCon = Nothing
    DatSET = Nothing
    AdapDATOS = Nothing
    TablaDatos = Nothing
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    If MDBT Then My.Computer.FileSystem.DeleteFile(DIRBDF & "\" & NommDBE & ".dbf")
    Return NumCol
  End Function

  '----------------------------------------------------------------
  'Copia las propiedades de un DataGrid a otro
  '----------------------------------------------------------------
  Public Sub IgualarGrillas(ByRef Origen As DataGrid, ByRef Destino As DataGrid)
    Dim I, J, V As Integer

    ' Destino must already have a TableStyles(0). The grid-level colours, fonts and header
    ' settings of Origen go into that style.
    If Origen Is Destino Then Exit Sub
    With Origen
      Destino.AllowDrop = .AllowDrop
      Destino.AllowNavigation = .AllowNavigation
      Destino.AllowSorting = .AllowSorting
      Destino.Anchor = .Anchor
      Destino.TableStyles(0).AlternatingBackColor = .AlternatingBackColor
      Destino.TableStyles(0).BackColor = .BackColor
      Destino.BackgroundColor = .BackgroundColor
      Destino.BackgroundImage = .BackgroundImage
      Destino.BorderStyle = .BorderStyle
      Destino.CaptionBackColor = .CaptionBackColor
      Destino.CaptionFont = .CaptionFont
      Destino.CaptionForeColor = .CaptionForeColor
      Destino.CaptionText = .CaptionText
      Destino.CaptionVisible = .CaptionVisible
      Destino.CausesValidation = .CausesValidation
      Destino.TableStyles(0).ColumnHeadersVisible = .ColumnHeadersVisible
      Destino.ContextMenu = .ContextMenu
      Destino.FlatMode = .FlatMode
      Destino.Font = .Font
      Destino.TableStyles(0).ForeColor = .ForeColor
      Destino.TableStyles(0).GridLineColor = .GridLineColor
      Destino.TableStyles(0).GridLineStyle = .GridLineStyle
      Destino.TableStyles(0).HeaderBackColor = .HeaderBackColor
      Destino.TableStyles(0).HeaderForeColor = .HeaderForeColor
      Destino.TableStyles(0).HeaderFont = .HeaderFont
      Destino.TableStyles(0).LinkColor = .LinkColor
      Destino.ParentRowsBackColor = .ParentRowsBackColor
      Destino.ParentRowsForeColor = .ParentRowsForeColor
      Destino.ParentRowsVisible = .ParentRowsVisible

      Destino.TableStyles(0).PreferredColumnWidth = .PreferredColumnWidth
      Destino.TableStyles(0).ReadOnly = .ReadOnly
      Destino.RightToLeft = .RightToLeft
      Destino.TableStyles(0).RowHeadersVisible = .RowHeadersVisible
      Destino.TableStyles(0).RowHeaderWidth = .RowHeaderWidth
      Destino.TableStyles(0).SelectionBackColor = .SelectionBackColor
      Destino.SelectionForeColor = .SelectionForeColor
    End With
  End Sub

  '---------------------------------------------------------
  'Genera la conexión con la base de datos requerida
  '---------------------------------------------------------
  Public Function ConectarDBF(ByVal Archivo As String, ByRef BaseCon As OleDb.OleDbConnection, ByRef DatSET As DataSet, ByRef AdapDATOS As OleDb.OleDbDataAdapter, ByRef TablaDatos As DataTable) As Boolean
    Dim HDF As String
    Dim ConDBF As String
    Dim MDB As Boolean
    Dim DIRBDF, NommDBE As String
    Dim IdAma As Integer

    'Si el archivo no existe, regresa
    If Not My.Computer.FileSystem.FileExists(Archivo) Then Return False

    'Verifica si está incluido en los shape-files existentes
    HDF = NombreRAIZ(Archivo) & ".shp"
    For IdAma = 0 To Capas.Count
      If Not IsNothing(Capas(IdAma).ShapeAsoc) Then
        If UCase(Capas(IdAma).ShapeAsoc.Archivo) = UCase(HDF) Then Exit For
      End If
    Next

    ' The return value tells the caller who owns the objects. True means this call opened its own
    ' connection, adapter and DataSet, and the caller must close them. False means they belong to
    ' an open layer and must stay alive. False is also returned when the file does not exist.
    If IdAma > Capas.Count Then
      'El documento puede estar. Lo adiciona
      Archivo = NomSeguroDBF(Archivo)
      DIRBDF = NombreDIR(Archivo)
      NommDBE = NombreRAIZ(NombreFILE(Archivo))
      'Crea la conexión a la base de datos Creada
      BaseCon = New OleDb.OleDbConnection
      HDF = Chr(34) & DIRBDF & Chr(34)
      HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF
      HDF = HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
      If Not IsNothing(BaseCon) Then BaseCon.Close()
      BaseCon.ConnectionString = HDF
      BaseCon.Open()
      ' The adapter and DataSet passed in are disposed and replaced by new ones.
      If Not IsNothing(AdapDATOS) Then AdapDATOS.Dispose()
      If Not IsNothing(DatSET) Then
        Try
          DatSET.Clear()
        Catch ex As Exception
        End Try
        DatSET.Dispose()
      End If
      DatSET = Nothing
      AdapDATOS = Nothing
      Try
        GC.WaitForPendingFinalizers()
        GC.Collect()
      Catch ex As Exception
      End Try

      AdapDATOS = New OleDb.OleDbDataAdapter("SELECT * FROM [" & NommDBE & "]", BaseCon)
      DatSET = New DataSet
      DatSET.Clear()
      AdapDATOS.Fill(DatSET, NommDBE)
      'Recupera la tabla
      TablaDatos = DatSET.Tables(0)
      MDB = True
    Else
      'El Shape file es un archivo existente entonces lo copia directamente
      BaseCon = Capas(IdAma).ShapeAsoc.ConectorBase
      DatSET = Capas(IdAma).ShapeAsoc.DBFDataSET
      AdapDATOS = Capas(IdAma).ShapeAsoc.AdapBase
      TablaDatos = Capas(IdAma).TablaObjetos
      MDB = False
    End If
    Return MDB
  End Function


  '---------------------------------------------------------
  'Obtiene los NOMBRES de los campos de un DBF o uno de
  'Arcview
  '-----------------------------------------------------
  Public Function NomCamposDBF(ByVal Archivo As String, Optional ByVal Numericos As Boolean = True) As String()
    Dim HDF As String
    Dim ConDBF As String
    Dim MDB As OleDb.OleDbConnection = Nothing
    Dim MDE As OleDb.OleDbCommand = Nothing
    Dim MDR As OleDb.OleDbDataReader
    Dim RECT As DataTable
    Dim TMed As Double
    Dim Datos() As Object
    Dim DATT() As Date
    Dim CadT As String
    Dim I As Integer
    Dim MDBT As Boolean
    Dim DIRBDF, NommDBE As String
    Dim IdFor As Integer
    Dim DatFin() As String = {}


    If Not My.Computer.FileSystem.FileExists(Archivo) Then Return DatFin
    'Verifica si está incluido en los shape-files existentes
    HDF = NombreRAIZ(Archivo) & ".shp"
    For I = 0 To Capas.Count
      If Not IsNothing(Capas(I).ShapeAsoc) Then
        If UCase(Capas(I).ShapeAsoc.Archivo) = UCase(HDF) Then Exit For
      End If
    Next
    If I <= Capas.Count Then GoTo ENCOMB
    'No lo encontró y lo crea
    Archivo = NomSeguroDBF(Archivo)
    DIRBDF = NombreDIR(Archivo)
    NommDBE = NombreRAIZ(NombreFILE(Archivo))
    MDE = New OleDb.OleDbCommand
    MDB = New OleDb.OleDbConnection
    HDF = Chr(34) & DIRBDF & Chr(34)
    HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF
    HDF = HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
    MDB.Close()
    MDB.ConnectionString = HDF
    MDB.Open()
    MDE.Connection = MDB
    MDBT = True
NONM:
    HDF = "SELECT * FROM [" & NommDBE & "]"

    MDE.CommandText = HDF
    'Carga de la tabla de datos
    MDR = MDE.ExecuteReader
    IdFor = -1
    For I = 0 To MDR.FieldCount - 1
      ' Numericos keeps fields of any value type, so dates and booleans are listed along with
      ' numbers. Names are returned uppercased.
      If MDR.GetFieldType(I).IsValueType Or Numericos = False Then
        IdFor = IdFor + 1
        ReDim Preserve DatFin(IdFor)
        DatFin(IdFor) = UCase(MDR.GetName(I))
      End If
    Next
    MDR.Close()
    MDR = Nothing
    GoTo SININ
ENCOMB:
    MDBT = False
    RECT = Capas(I).ShapeAsoc.DBFTabla
    ' A matched layer without a loaded table falls back to reading the schema through the layer's
    ' command, which is not disposed because MDBT is False.
    If IsNothing(RECT) Then
      MDE = Capas(I).ShapeAsoc.RecordSQL
      NommDBE = Capas(I).ShapeAsoc.TablaNom
      GoTo NONM
    End If
    'Encontró el arcview shape
    'campos numerico
    IdFor = -1
    For I = 0 To RECT.Columns.Count - 1
      If RECT.Columns.Item(I).DataType.IsValueType Or Numericos = False Then
        IdFor = IdFor + 1
        ReDim Preserve DatFin(IdFor)
        DatFin(IdFor) = UCase(RECT.Columns.Item(I).ColumnName)
      End If
    Next
    RECT = Nothing
SININ:
    If MDBT Then
      MDB.Close()
      MDE.Cancel()
      MDB.Dispose()
      MDE.Dispose()
    End If
    MDB = Nothing
    MDE = Nothing
    Return DatFin
  End Function
    '-------------------------------------------------------------------
    'Sobre un archivo DBF o un Arcview Shape, hace una sumatoria de los
    'campos que se definen en Campos
    '-------------------------------------------------------------------
  Public Function CamposDBFSum(ByVal Archivo As String, ByVal Campos() As String) As Single()
        Dim HDF As String
        Dim ConDBF As String
        Dim MDB As OleDb.OleDbConnection
        Dim MDE As OleDb.OleDbCommand
        Dim MDR As OleDb.OleDbDataReader
        Dim TMed As Double
        Dim Datos() As Object
        Dim DATT() As Date
        Dim CadT As String
        Dim I As Integer
        Dim MDBT As Boolean
        Dim DIRBDF, NommDBE As String
        Dim IdAma As Integer


        ' An empty Campos returns Nothing, not an empty array.
        If Campos.Length < 1 Then Exit Function
        'Primero recupera las rutas y directorios del archivo
        'Crea los objetos que se van a usar para recuperar la información
        HDF = Mid(Archivo, 1, Len(Archivo) - 3) & "dbf"
        ReDim CamposDBFSum(Campos.Length - 1)
        ' Sumas refers to the same array as the return value, so filling Sumas fills the result. A
        ' missing .dbf returns that array with every sum 0.
        Dim Sumas() As Single = CamposDBFSum
        If Not My.Computer.FileSystem.FileExists(HDF) Then Exit Function
        DIRBDF = Mid(Archivo, 1, InStrRev(Archivo, "\") - 1)
        NommDBE = Mid(Archivo, InStrRev(Archivo, "\") + 1)
        NommDBE = Mid(NommDBE, 1, Len(NommDBE) - 4)
        MDBT = False
        ' Base names longer than 8 characters or with spaces are read from a copy in CapraTmp. The
        ' copy's name is an 8-digit clock stamp, for example 14053327 at 14:05:33.27, and it is
        ' deleted after the sums.
        If Len(NommDBE) > 8 Or InStr(NommDBE, " ") > 0 Then
            'La tabla debe convertirse en una TEMPORAL, por incompatibilidades, previas
            DIRBDF = My.Computer.FileSystem.SpecialDirectories.Temp & "\CapraTmp"
            Try
                My.Computer.FileSystem.CreateDirectory(DIRBDF)
            Catch ex As Exception
            End Try
            NommDBE = Format(Now, "HHmmssff")
            FileCopy(HDF, DIRBDF & "\" & NommDBE & ".dbf")
            MDBT = True
        End If
        MDE = New OleDb.OleDbCommand
        MDB = New OleDb.OleDbConnection
        HDF = Chr(34) & DIRBDF & Chr(34)
        HDF = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & HDF
        HDF = HDF & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        MDB.Close()
        MDB.ConnectionString = HDF
        MDB.Open()
        MDE.Connection = MDB
        For IdAma = 0 To Campos.Length - 1
            ' Each field gets its own SUM query. A query that returns no row leaves that sum at 0.
            HDF = "SELECT Sum([" & Campos(IdAma) & "]) AS [SUMATOT] FROM [" & NommDBE & "]"
            MDE.CommandText = HDF
            'Carga de la tabla de datos
            MDR = MDE.ExecuteReader
            If MDR.Read AndAlso Not IsDBNull(MDR.GetValue(0)) Then
                Sumas(IdAma) = MDR.GetValue(0)
            Else
                Sumas(IdAma) = 0
            End If
            MDR.Close()
        Next
        MDB.Close()
        MDE.Cancel()
        MDB.Dispose()
        MDE.Dispose()
        'Ajusta si se eliminó el archivo temporal
        If MDBT Then My.Computer.FileSystem.DeleteFile(DIRBDF & "\" & NommDBE & ".dbf")
    End Function

  '-----------------------------------------------------------------
  'Procedimiento de ERROR utilizado en el OBJETO PROYECTO CAPRA
  '-----------------------------------------------------------------
  Private Sub Proyecto_Abriendo() Handles Proyecto.Abriendo
    FrmPrin.saigConPLANO.Herramienta = 1
  End Sub

  ''' <summary>
  ''' Porcentaje is a fraction. It is scaled to 0–100 and clamped, so 0.253 shows as 25.3.
  ''' </summary>
  Private Sub Proyecto_Avance(ByVal Porcentaje As Single) Handles Proyecto.Avance
    Static TActual As Integer
    Dim TolAnt As Single
    TolAnt = Porcentaje * 100
    If TolAnt > 100 Then TolAnt = 100
    If TolAnt < 0 Then TolAnt = 0
    ' TActual keeps the last value between calls, so the busy state is set again only after a
    ' change of more than 1 point.
    If Math.Abs(TolAnt - TActual) > 1 Then
      TActual = TolAnt
      WinOcupada()
    End If
    ' While the splash exists, progress goes to it, or is dropped if it is hidden. After startup
    ' it goes to the main progress bar.
    If Not IsNothing(FrmIni) Then
      If FrmIni.Visible Then FrmIni.Progreso(1, TolAnt / 100)
    Else
      FrmPrin.pbProgreso.Value = TolAnt
    End If
  End Sub
  Private Sub Proyecto_Mensaje(ByVal Texto As String) Handles Proyecto.Mensaje
    FrmPrin.EstadoMensaje.Text = Texto
    If Not IsNothing(FrmIni) Then
      If FrmIni.Visible Then FrmIni.Mensaje = Texto
    Else
      FrmPrin.EstadoMensaje.Text = Texto
    End If

  End Sub
  Public Sub Proyecto_Abierto() Handles Proyecto.Abierto
    Dim NOMCap, NommArc, LDS As String
    Dim Ordi, I, J, AnchoDrop As Integer

    LDS = ""
    AnchoDrop = -1

    FrmPrin.tsVisualAME.Enabled = False
    FrmPrin.tscAMEFile.Items.Clear()
    FrmPrin.cbArcAME.Items.Clear()
    FrmPrin.tscAMEFile.Text = ""

    'Busca si existe una grilla para visualizacion
    If Grillas.Count < 0 Then Exit Sub
    For Ordi = 0 To Grillas.Count
      LDS = Grillas(Ordi).Nombre
      FrmPrin.tscAMEFile.Items.Add(LDS)
      FrmPrin.cbArcAME.Items.Add(LDS)
      J = AnchoTxt(LDS, FrmPrin.tscAMEFile.Font)
      If J > AnchoDrop Then AnchoDrop = J
    Next
    ' Both lists open 10 pixels wider than the widest grid name.
    FrmPrin.tscAMEFile.DropDownWidth = AnchoDrop + 10
    FrmPrin.cbArcAME.DropDownWidth = AnchoDrop + 10

    'Busca el último archivo adicionado al proyecto
    J = -1

    ' The first visible grid is selected. When none is visible, Ordi ends past the last index and
    ' the grid switch is skipped.
    For Ordi = 0 To Grillas.Count
      If CBool(Grillas(Ordi).Visible) Then
        FrmPrin.tscAMEFile.SelectedIndex = Ordi
        J = Ordi

        Exit For
      End If
    Next
    FrmPrin.saigConPLANO.Herramienta = -1
    'Apaga la grilla
    If Ordi <= Grillas.Count Then FrmPrin.saigConPLANO_GrillaON(FrmPrin.saigConPLANO.GrillaActiva)

    FrmPrin.tsbAMEAct.tag = 1
    'Activa la grilla del último proyecto adicionado
    FrmPrin.saigConPLANO.Herramienta = -1

End Sub


  Private Sub Proyecto_Guardado() Handles Proyecto.Guardado
    Dim NARCH As String
    Dim I As Integer

    ' The project path is stored in the first empty PROYn slot. A path already in the
    ' list exits before the trees are rebuilt.
    I = 1
    Do
      NARCH = GetSetting("CAPRASIG", "PROYECTOS", "PROY" & I, "")
      If NARCH = "" Then
        SaveSetting("CAPRASIG", "PROYECTOS", "PROY" & I, Proyecto.Archivo)
        Exit Do
      End If
      If UCase(NARCH) = UCase(Proyecto.Archivo) Then
        Exit Sub
      End If
      I = I + 1
    Loop While NARCH <> ""
    'Crea el arbol
    FrmPrin.CrearArbolProyectos()
    FrmPrin.CrearArbolProyACT()
    FrmPrin.WinPorDEFECTO(True)
    FrmPrin.btEliProy.Enabled = False
    FrmPrin.saigConPLANO.Enabled = True
    ' PansCons must already be filled. UBound of an unassigned array throws.
    For I = 0 To UBound(PansCons)
      PansCons(I).Enabled = True
    Next
  End Sub
  Private Sub Proyecto_Cerrado() Handles Proyecto.Cerrado
    Dim NAA As String
    FrmPrin.saigConPLANO.Borrar()
    FrmPrin.tsbAMEAct.Tag = 0

    With FrmPrin
      BorrarImagen(.pbGrafEspectro.Image)
      .cbArcAME.Items.Clear()
      .cbArcAME.SelectedIndex = -1
      .cbEscAME.Items.Clear()
      .cbEscAME.SelectedIndex = -1
      .cbIntAME.SelectedIndex = 0
      .cbIntAME.SelectedIndex = 0
      .cbMomAME.SelectedIndex = 0
      .tbLatPunCal.Text = "0.0"
      .tbLonPunCal.Text = "0.0"
    End With
    FrmPrin.ObjEdit = Nothing
    ' The temporary chart image lives next to the executable and is removed on close.
    NAA = NombreDIR(Application.ExecutablePath) & "\GrafTmp.tmp"
    If My.Computer.FileSystem.FileExists(NAA) Then My.Computer.FileSystem.DeleteFile(NAA)
  End Sub


#Region "Funciones para Análisis"
  '------------------------------------------------------------
  'Indica si un RECTANGULO se encuentra contenido dentro de 
  'otro EXTERNO
  'REcExt > es el rectángulo externo
  'RecInt > es el rectángulo interno
  'Total asume que todos los puntos de RecInt > RecExt
  'False indica que al menos 2 puntos >+RecInt > que RecExt
  '------------------------------------------------------------
  Public Function RectInRect(ByRef RecExt As System.Drawing.RectangleF, ByRef RecInt As  System.Drawing.RectangleF, Optional ByVal Total As Boolean = True) As Boolean
    Dim PT() As  System.Drawing.PointF
    Dim I, Tot As Integer
    ReDim PT(3)
    PT(0).X = RecInt.X
    PT(0).Y = RecInt.Y
    PT(1).X = RecInt.X + RecInt.Width
    PT(1).Y = RecInt.Y
    PT(2).X = RecInt.X + RecInt.Width
    PT(2).Y = RecInt.Y + RecInt.Height
    PT(3).X = RecInt.X
    PT(3).Y = RecInt.Y + RecInt.Height
    ' With Total, all four corners of RecInt must lie inside RecExt, edges inclusive. Otherwise
    ' two corners are enough. For example, RecExt (0,0,10,10) and RecInt (8,2,4,4) have corners
    ' (8,2) and (8,6) inside, which gives True only when Total is False.
    If Total Then
      'Identifica si son todos los puntos
      RectInRect = True
      For I = 0 To 3
        RectInRect = RectInRect And RecExt.X <= PT(I).X And RecExt.X + RecExt.Width >= PT(I).X
        RectInRect = RectInRect And RecExt.Y <= PT(I).Y And RecExt.Y + RecExt.Height >= PT(I).Y
      Next
    Else
      'Revisa si más de 2
      RectInRect = False
      Tot = 0
      For I = 0 To 3
        RectInRect = RecExt.X <= PT(I).X And RecExt.X + RecExt.Width >= PT(I).X
        RectInRect = RectInRect And RecExt.Y <= PT(I).Y And RecExt.Y + RecExt.Height >= PT(I).Y
        If RectInRect Then Tot = Tot + 1
      Next
      ' With Total off, the count of corners inside decides the result. The last corner's test is
      ' not what is returned.
      Return Tot >= 2
    End If
    Return RectInRect
  End Function

  '------------------------------------------------------------
  'Indica si una Polilínea es interior a otra
  'PunBase > es un arreglo de puntos que define una polilínea
  'PunPrueba > es un arreglo de puntos a investigar
  'EL PASO permite que al revisar los puntos PRUEBA no se revisen
  'todos. EL PASO nos dice el número de puntos que saltará para
  'analizar
  '------------------------------------------------------------
  Public Function PolInterno(ByRef PunBase() As Double, ByRef RecBas As  System.Drawing.RectangleF, ByRef PunPrueba() As Double, ByRef RecPru As  System.Drawing.RectangleF, Optional ByVal Paso As Integer = 1) As Boolean
    Dim I, Tot As Integer
    Dim PT(3) As Boolean
    'Revisar si los rectangulos de bounding coinciden
    If Not RectInRect(RecBas, RecPru, True) Then Return False
    'Estudia la ubicación de los puntos del rectángulo del polígono de prueba
    PT(0) = DentroPolilinea(PunBase, RecPru.X, RecPru.Y)
    PT(1) = DentroPolilinea(PunBase, RecPru.X + RecPru.Width, RecPru.Y)
    PT(2) = DentroPolilinea(PunBase, RecPru.X + RecPru.Width, RecPru.Y + RecPru.Height)
    PT(3) = DentroPolilinea(PunBase, RecPru.X, RecPru.Y + RecPru.Height)
    'Si todos los puntos son interiores retorna verdadero enseguida
    Tot = True
    For I = 0 To 3
      Tot = Tot And PT(I)
    Next
    If Tot Then Return True
    'Si tres puntos son exteriores, asume que todo está por fuera
    Tot = 0
    For I = 0 To 3
      If PT(I) Then Tot = Tot + 1
    Next
    If Tot < 2 Then Return False
    'Si uno de los vértices se encuentra fuera retorna FALSO
    For I = 0 To PunPrueba.Length - 1 Step 2 * Paso
      If Not DentroPolilinea(PunBase, PunPrueba(I), PunPrueba(I + 1)) Then Return False
    Next
    'Si llega a este punto TOTOSO SI ES INTERIOR
    Return True
  End Function

  '------------------------------------------------------------
  'Indica si el punto P está dentro del polígono PO
  '------------------------------------------------------------
  Public Function DentroPolilinea(ByRef Puntos() As Double, ByVal X1 As Single, ByVal Y1 As Single) As Boolean
    Static NumVert As Integer
    ' Point-in-polygon by angle sum. Puntos holds flattened x,y pairs. The signed angles the point
    ' subtends between neighbouring vertices in ring order are added, wrapping from the last back to
    ' the first. The point counts as inside only when the absolute total is within 1e-6 of 2π.
    ' Fewer than two doubles gives False.
    Dim SumaAng As Double
    Dim PP As  System.Drawing.PointF
    Dim P() As  System.Drawing.PointF
    Dim AngT As Double
    Dim I, J As Integer
    PP = New  System.Drawing.PointF(X1, Y1)

    If Puntos.Length < 2 Then Return False

    'El último equivale al primer punto
    NumVert = Puntos.Length / 2 - 1

    ReDim P(NumVert)
    'Coloca los puntos en el esquema requerido  System.Drawing.PointF
    For I = 0 To NumVert
      P(I).X = Puntos(2 * I)
      P(I).Y = Puntos(2 * I + 1)
    Next
    'Estudia el ángulo y la localidad relativa de los puntos
    SumaAng = 0
    For I = 0 To NumVert
      ' The last vertex pairs with the first one, which closes the ring around the point.
      If I = P.Length - 1 Then J = 0 Else J = I + 1
      AngT = CalAngTriangulo(PP, P(I), P(J))
      If CDbl(P(I).X - PP.X) * CDbl(P(J).Y - PP.Y) - CDbl(P(I).Y - PP.Y) * CDbl(P(J).X - PP.X) < 0 Then AngT = -AngT
      SumaAng = SumaAng + AngT
    Next
    SumaAng = Math.Abs(2 * Math.PI - Math.Abs(SumaAng))
    P = Nothing

    'Si es una practicamente 2*P SI está dentro del polígono
    If SumaAng < 0.000001 Then Return True
    Return False
  End Function


  '-----------------------------------------------------------------------
  'Dados 3 puntos en el espacio localiza el ángulo definido por esto
  '-----------------------------------------------------------------------
  Private Function CalAngTriangulo(ByVal PC As  System.Drawing.PointF, ByVal P1 As  System.Drawing.PointF, ByVal P2 As  System.Drawing.PointF) As Double
    Dim ParA, PAC, PBC As Double
    Dim AngT As Double

    ' Law of cosines gives the angle at PC: acos((PAC² + PBC² − ParA²) / (2·PAC·PBC)). For
    ' example, PC (0,0), P1 (1,0) and P2 (0,1) give (1 + 1 − 2) / 2 = 0, so the angle is π/2.
    ParA = (P1.X - P2.X) ^ 2 + (P1.Y - P2.Y) ^ 2
    ParA = ParA ^ 0.5
    PAC = (P1.X - PC.X) ^ 2 + (P1.Y - PC.Y) ^ 2
    PAC = PAC ^ 0.5
    PBC = (P2.X - PC.X) ^ 2 + (P2.Y - PC.Y) ^ 2
    PBC = PBC ^ 0.5
    'Si la distancia de PAC o PBC es cero, angulo es 0
    If PAC = 0 Or PBC = 0 Then
      AngT = 0
    Else
      AngT = ((PAC) ^ 2 + (PBC ^ 2) - ParA ^ 2) / (2 * PAC * PBC)
      AngT = Math.Acos(AngT)
    End If
    Return AngT
  End Function
#End Region

  '-------------------------------------------------------------------
  'Adiciona una GRAFICA DE Frecuencias a una imagen o gráfico
  '-------------------------------------------------------------------
  Public Function GraficaFrecuencias(ByVal Destino As Image, ByVal Fuente As Font, ByVal Titulo As String, ByVal Datos(,) As Single) As Boolean
    Dim TipoL As Integer
    Dim GrafDat As Graphics
    Dim ALTHOR As Single 'Altura horizontal de las barras
    Dim ALTVERT As Single 'Altura VERTICAL de las barras
    Dim AnchDat As Integer 'Ancho de cada uno de los datos
    Dim VALText, NomText As String
    Dim ValMed As Single 'Valor medio de cada intervalo
    Dim TEXTO, TEXTO2 As  System.Drawing.SizeF 'Tamaño del TEXTO X en la gráfica
    Dim DEPTEXTVERT As Integer 'Profundidad del eje Y de texto
    Dim AnchTEXTO As Integer 'Ancho del eje X
    Dim PinTIT As  System.Drawing.Pen
    Dim BrushText As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Dim PinEJ As New System.Drawing.Pen(System.Drawing.Color.FromArgb(200, 200, 200))
    Dim I As Single
    Dim TOT As Integer
    Dim COORD As  System.Drawing.Rectangle
    Dim VERTEXT As Boolean 'Orientación del texto en el eje X
    Dim XP, Adic As Single 'POSICIONES LONGITUDINA y factor de ampliaciçon por el generador de PDF
    Dim AnchGraf, AltGraf As Integer

    'Define la orientación eje-texto
    VERTEXT = False

    'Define el total de datos que se van a tratar
    TOT = UBound(Datos, 2) + 1

    'Inicializa la imagen y las herramientas gráficas
    BorrarImagen(Destino)
    ' Destino must not use an indexed pixel format, because Graphics.FromImage throws for those.
    GrafDat = Graphics.FromImage(Destino)

    TEXTO2 = GrafDat.MeasureString("1.00", Fuente)
    'Busca el ancho de los textos
    AnchTEXTO = TEXTO2.Width + 2
    'Define la profundidad del eje de datos y el ancho del eje de valores

    DEPTEXTVERT = 0.04 * Destino.Height
    'Ancho del gráfico
    AnchGraf = 0.95 * Destino.Width
    'Alto del grafico
    AltGraf = Destino.Height - (TEXTO2.Height * 2.5 + 4)
    'Ancho de la imagen comprobada la imagen
    AnchDat = (AnchGraf - AnchTEXTO) / TOT
    For XP = 0 To TOT - 1
      ValMed = (Datos(1, XP) + Datos(0, XP)) / 2
      If Math.Abs(ValMed) < 1 Then
        VALText = Format(ValMed, "0.00")
      ElseIf Math.Abs(ValMed) < 10 Then
        VALText = Format(ValMed, "0.0")
      ElseIf Math.Abs(ValMed) > 9999.9 Then
        VALText = Format(ValMed, "0.0E0")
      Else
        VALText = Format(ValMed, "0")
      End If
      TEXTO = GrafDat.MeasureString(VALText, Fuente)
      ' If any label is wider than 80% of a slot, every label is drawn rotated −90°, and the plot
      ' gets a taller bottom margin.
      If TEXTO.Width > AnchDat * 0.8 Then
        VERTEXT = True
        Exit For
      End If
    Next
    If VERTEXT Then
      'Ajusta el eje X
      AltGraf = Destino.Height - (TEXTO.Height * 2 + 2)
    End If
    'Altura de la grafica
    ALTVERT = AltGraf - DEPTEXTVERT

    'recuadro de la grafica
    GrafDat.DrawRectangle(PinEJ, AnchTEXTO, DEPTEXTVERT, AnchGraf - AnchTEXTO, AltGraf - DEPTEXTVERT)
    'Los ejes los va a construir de 0 a 1
    For I = 0 To 1 Step 0.2
      GrafDat.DrawLine(PinEJ, AnchTEXTO, AltGraf - I * ALTVERT, AnchGraf, AltGraf - I * ALTVERT)
      VALText = Format(I, "0.00")
      TEXTO = GrafDat.MeasureString(VALText, Fuente)
      GrafDat.DrawString(VALText, Fuente, BrushText, AnchTEXTO - TEXTO.Width - 1, AltGraf - I * ALTVERT - TEXTO.Height / 2)
    Next

    PinEJ.Color =  System.Drawing.Color.Black

    For I = 0 To TOT - 1
      BrushText.Color =  System.Drawing.Color.FromArgb(198, 210, 248)
      COORD.X = CInt(I * AnchDat + 0.1 * AnchDat + AnchTEXTO)
      COORD.Y = AltGraf - ALTVERT * Datos(2, I)
      COORD.Width = CInt(AnchDat * 0.8)
      COORD.Height = AltGraf - COORD.Y
      GrafDat.FillRectangle(BrushText, COORD)
      GrafDat.DrawRectangle(PinEJ, COORD)
      'Define el texto
      ValMed = (Datos(1, I) + Datos(0, I)) / 2
      If Math.Abs(ValMed) < 1 Then
        VALText = Format(ValMed, "0.00")
      ElseIf Math.Abs(ValMed) < 10 Then
        VALText = Format(ValMed, "0.0")
      ElseIf Math.Abs(ValMed) > 9999.9 Then
        VALText = Format(ValMed, "0.0E0")
      Else
        VALText = Format(ValMed, "0")
      End If
      TEXTO = GrafDat.MeasureString(VALText, Fuente)
      'Coloca el texto debajo
      BrushText.Color =  System.Drawing.Color.Black
      If Not VERTEXT Then
        GrafDat.DrawString(VALText, Fuente, BrushText, COORD.X + AnchDat * 0.4 - TEXTO.Width / 2, AltGraf + 1)
      Else
        GrafDat.TranslateTransform(COORD.X + AnchDat * 0.4 - TEXTO.Height / 2, AltGraf)
        GrafDat.RotateTransform(-90)
        GrafDat.DrawString(VALText, Fuente, BrushText, 0, 0)
        GrafDat.ResetTransform()
      End If
    Next
    'Hace el recuadro gordo
    PinEJ.Color =  System.Drawing.Color.Black
    PinEJ.Width = 2
    GrafDat.DrawLine(PinEJ, AnchTEXTO, DEPTEXTVERT, AnchTEXTO, AltGraf)
    GrafDat.DrawLine(PinEJ, AnchTEXTO, AltGraf, AnchGraf, AltGraf)
    'Coloca el Texto
    Fuente = New  System.Drawing.Font(Fuente.Name, CSng(Fuente.Size * 1.1), FontStyle.Bold)
    VALText = Titulo
    TEXTO = GrafDat.MeasureString(VALText, Fuente)
    BrushText.Color =  System.Drawing.Color.Black

    ' With horizontal labels, the title goes one text line lower, below them.
    If VERTEXT Then Adic = 0 Else Adic = 1
    GrafDat.DrawString(VALText, Fuente, BrushText, ((AnchGraf - AnchTEXTO) - TEXTO.Width) / 2 + AnchTEXTO, AltGraf + Adic * TEXTO.Height + 1)

    'Libera el objeto de trabajo
    GrafDat.Dispose()
    PinEJ.Dispose()
    BrushText.Dispose()
    Fuente.Dispose()
    TEXTO = Nothing

    'Garbage Collector se despeja
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try

    Return True
  End Function

  '-------------------------------------------------------------------
  'Borra el Contenido de una imagen
  '-------------------------------------------------------------------
  Public Sub BorrarImagen(ByVal Destino As Image)
    Dim GrafDat As Graphics = Nothing
    If Destino Is Nothing Then Exit Sub
    Try
      GrafDat = Graphics.FromImage(Destino)
      GrafDat.Clear(Color.White)
    Catch ex As Exception
    End Try
    Try
      GrafDat.Dispose()
    Catch ex As Exception
    End Try

  End Sub

  '-------------------------------------------------------------------
  'Función que construye y examina archivos de gráficos
  '-------------------------------------------------------------------
  Public Function GraficaXY(ByVal Destino As Image, ByVal Fuente As Font, ByVal NomEjeX As String, ByVal NomEjeY As String, ByVal Titulo As String, ByRef Datos(,) As Single, Optional ByVal MaxEscY As Object = Nothing) As Boolean
    Dim TipoL As Integer
    Dim GrafDat As Graphics
    Dim ALTHOR As Single 'Número de divisiones de los ejes
    Dim ALTVERT As Single 'Altura VERTICAL de las barras
    Dim AnchDat As Integer 'Ancho de cada uno de los datos
    Dim TENY As Double 'Factor de escala del eje Y
    Dim TENX As Double 'Factor de escala del eje X
    Dim VALText, NomText As String
    Dim NomTextY As String 'Formato de los valores del eje Y
    Dim TEXTO, TEXTO2 As  System.Drawing.SizeF 'Tamaño del TEXTO X en la gráfica
    Dim DEPTEXTVERT As Integer 'Profundidad del eje Y de texto
    Dim AnchTEXTO As Integer 'Ancho del eje X
    Dim PinTIT As  System.Drawing.Pen
    Dim BrushText As New System.Drawing.SolidBrush(System.Drawing.Color.Black)
    Dim PinEJ As New System.Drawing.Pen(System.Drawing.Color.FromArgb(200, 200, 200))
    Dim I As Single
    Dim TOT As Integer
    Dim COORD As  System.Drawing.Rectangle
    Dim VERTEXT As Boolean 'Orientación del texto en el eje X
    Dim PtsCur() As  System.Drawing.PointF ' Puntos de construcción de la curva
    Dim MaxVY, MaxVX, MinVY, MinVX As Single 'Máximos y mínimos valores a ubicar
    Dim XP, YP, TALF, AJE, VALE As Single
    Dim AnchGraf, AltGraf As Integer
    Dim MAXX As Integer = -1
    Dim MAXY As Integer = -1
    Dim MINX As Integer
    Dim MINY As Integer

    'Inicializa algunas variables
    MaxVY = Single.NegativeInfinity
    MinVY = Single.PositiveInfinity
    MaxVX = Single.NegativeInfinity
    MinVX = Single.PositiveInfinity

    'Inicializa la imagen y las herramientas gráficas
    BorrarImagen(Destino)
    GrafDat = Graphics.FromImage(Destino)
    TEXTO2 = GrafDat.MeasureString("1.00", Fuente)
    'Busca los valores máximos y mínimos
    TOT = UBound(Datos, 2)
    ' TOT is the upper index, so at least two points are required. With fewer the image has
    ' already been cleared and False is returned.
    If TOT < 1 Then
      GrafDat.Dispose()
      PinEJ.Dispose()
      BrushText.Dispose()
      Return False
    End If
    For I = 0 To TOT
      If MaxVY < Datos(1, I) Then MaxVY = Datos(1, I)
      If MinVY > Datos(1, I) Then MinVY = Datos(1, I)
      If MaxVX < Datos(0, I) Then MaxVX = Datos(0, I)
      If MinVX > Datos(0, I) Then MinVX = Datos(0, I)
    Next

    'Identifica si lso puntos son iguales
    If MaxVY = MinVY And MaxVY <> 0 Then
      MaxVY = MaxVY + (MaxVY / 100)
    ElseIf MaxVY = MinVY And MaxVY = 0 Then
      MaxVY = 1
    End If
    If MaxVX = MinVX And MaxVX <> 0 Then
      MaxVX = MaxVX + (MaxVX / 100)
    ElseIf MaxVX = MinVX And MaxVX = 0 Then
      MaxVX = 1
    End If

    ' The maximum gets 5% headroom and the minimum is scaled by 0.8, before any MaxEscY override
    ' replaces the Y maximum.
    MaxVX = MaxVX * 1.05
    MaxVY = MaxVY * 1.05


    MinVX = MinVX * 0.8
    MinVY = MinVY * 0.8

    'Revisa si se asignó valor máximo del eje Y
    If Not IsNothing(MaxEscY) Then MaxVY = CSng(MaxEscY)

    If Math.Abs(MaxVX) < 0.1 Then
      NomText = "0.0E0"
    ElseIf Math.Abs(MaxVX) <= 9.999 Then
      NomText = "0.0"
    ElseIf Math.Abs(MaxVX) > 9999.9 Then
      NomText = "0.0E0"
    ElseIf Math.Abs(MaxVX) > 99999.9 Then
      NomText = "0.00E0"
    Else
      NomText = "0"
    End If
    TEXTO2 = GrafDat.MeasureString(Format(MaxVX, NomText), Fuente)
    MAXX = CInt(TEXTO2.Width)
    TEXTO2 = GrafDat.MeasureString(Format(MinVX, NomText), Fuente)
    If MAXX < TEXTO2.Width Then MAXX = CInt(TEXTO2.Width)
    MAXX = MAXX + 4

    If Math.Abs(MaxVY) < 0.1 Then
      NomTextY = "0.0E0"
    ElseIf Math.Abs(MaxVY) <= 9.999 Then
      NomTextY = "0.0"
    ElseIf Math.Abs(MaxVY) > 9999.9 Then
      NomTextY = "0.0E0"
    ElseIf Math.Abs(MaxVY) > 99999.9 Then
      NomTextY = "0.00E0"
    Else
      NomTextY = "0"
    End If
    TEXTO2 = GrafDat.MeasureString(Format(MaxVY, NomTextY), Fuente)
    MAXY = CInt(TEXTO2.Width)
    TEXTO2 = GrafDat.MeasureString(Format(MinVY, NomTextY), Fuente)
    If MAXY < TEXTO2.Width Then MAXY = CInt(TEXTO2.Width)
    'Es la posición de menor valor en Y
    MAXY = CInt(MAXY + 1)
    'Revisa si Y realmente toca el eje de Y
    MINY = CInt(MAXY + 1.2 * TEXTO2.Height + 2)
    'Define la profundidad del eje de datos y el ancho del eje de valores
    MINX = CInt(1.1 * TEXTO2.Height + 2)
    'Aquí define el ancho máximo y lo define de acuerdo
    'Ancho del gráfico
    AnchGraf = 0.95 * Destino.Width
    'Alto del grafico
    AltGraf = Destino.Height - (TEXTO2.Height * 3 + 4)

    'Define el factor de escala
    TENX = (AnchGraf - MINY) / (MaxVX - MinVX)
    TENY = (AltGraf - MINX) / (MaxVY - MinVY)

    ReDim PtsCur(TOT)
    For I = 0 To TOT
      PtsCur(I).X = (Datos(0, I) - MinVX) * TENX + MINY
      PtsCur(I).Y = AltGraf - ((Datos(1, I) - MinVY) * TENY)
    Next

    PinEJ.Width = 1
    PinEJ.Color =  System.Drawing.Color.Red
    GrafDat.DrawCurve(PinEJ, PtsCur)
    PinEJ.Color =  System.Drawing.Color.Black
    ' Point markers are drawn only for up to 30 points.
    If TOT < 30 Then
      For I = 0 To TOT
        GrafDat.DrawEllipse(PinEJ, PtsCur(I).X - 2, PtsCur(I).Y - 2, 4, 4)
      Next
    End If
    ' Painting white over everything outside the plot rectangle hides any part of the curve that
    ' falls outside it.
    BrushText.Color =  System.Drawing.Color.White
    GrafDat.FillRectangle(BrushText, -10, 0, Destino.Width + 10, MINX)
    GrafDat.FillRectangle(BrushText, -10, AltGraf, Destino.Width + 10, Destino.Height + 10)
    GrafDat.FillRectangle(BrushText, -10, MINX, MINY, Destino.Height + 10)
    GrafDat.FillRectangle(BrushText, AnchGraf, -10, Destino.Width + 10, Destino.Height + 10)

    'Comentarios en el eje X
    BrushText.Color =  System.Drawing.Color.Black
    ALTHOR = CInt(AnchGraf - MINY) / MAXX
    AJE = 0
    ' X labels are spaced one label width (MAXX) apart, so about ALTHOR of them fit across the
    ' plot.
    For VALE = 0 To TOT Step TOT / ALTHOR
      XP = AJE * MAXX / TENX + MinVX
      VALText = Format(XP, NomText)
      TEXTO = GrafDat.MeasureString(VALText, Fuente)
      GrafDat.DrawLine(PinEJ, CInt(MINY + (XP - MinVX) * TENX), AltGraf, CInt(MINY + (XP - MinVX) * TENX), AltGraf + 2)
      GrafDat.DrawString(VALText, Fuente, BrushText, MINY + (XP - MinVX) * TENX - TEXTO.Width / 2, AltGraf + 4)
      AJE = AJE + 1
    Next
    'Comentarios en el eje Y
    ALTHOR = CInt(AltGraf - MINX) / (TEXTO.Height + 2)
    ' Y labels are spaced one text height plus 2 px apart and split the Y range evenly.
    For VALE = 0 To TOT Step TOT / ALTHOR
      YP = VALE * (MaxVY - MinVY) / TOT + MinVY
      VALText = Format(YP, NomTextY)
      TEXTO = GrafDat.MeasureString(VALText, Fuente)
      GrafDat.DrawLine(PinEJ, MINY, CInt(AltGraf - (YP - MinVY) * TENY), MINY - 4, CInt(AltGraf - (YP - MinVY) * TENY))
      GrafDat.DrawString(VALText, Fuente, BrushText, CInt(MINY - 4) - TEXTO.Width, AltGraf - ((YP - MinVY) * TENY) - TEXTO.Height / 2)
    Next


    GrafDat.DrawRectangle(PinEJ, MINY, MINX, AnchGraf - MINY, AltGraf - MINX)
    PinEJ.Color =  System.Drawing.Color.Black
    'Hace el recuadro gordo
    PinEJ.Width = 2
    GrafDat.DrawLine(PinEJ, MINY, MINX, MINY, AltGraf)
    GrafDat.DrawLine(PinEJ, MINY, AltGraf, AnchGraf, AltGraf)

    'Coloca los textos de los ejes X,Y
    VALText = NomEjeX
    TEXTO = GrafDat.MeasureString(VALText, Fuente)
    BrushText.Color =  System.Drawing.Color.Black
    GrafDat.DrawString(VALText, Fuente, BrushText, ((AnchGraf - MINY) - TEXTO.Width) / 2 + MINY, Destino.Height - 2 * TEXTO.Height)
    VALText = NomEjeY
    TEXTO = GrafDat.MeasureString(VALText, Fuente)
    BrushText.Color =  System.Drawing.Color.Black

    ' The Y axis title is drawn rotated −90° at the left edge, centred on the plot height.
    GrafDat.TranslateTransform(0, (MINX + AltGraf) / 2 + TEXTO.Width / 2)
    GrafDat.RotateTransform(-90)
    GrafDat.DrawString(VALText, Fuente, BrushText, 0, 0)
    GrafDat.ResetTransform()

    'Coloca el Texto
    Fuente = New  System.Drawing.Font(Fuente.Name, CSng(Fuente.Size * 1.1), FontStyle.Bold)
    VALText = Titulo
    TEXTO = GrafDat.MeasureString(VALText, Fuente)
    BrushText.Color =  System.Drawing.Color.Black
    GrafDat.DrawString(VALText, Fuente, BrushText, (Destino.Width - TEXTO.Width) / 2, 1)

    'Libera el objeto de trabajo
    GrafDat.Dispose()
    PinEJ.Dispose()
    BrushText.Dispose()
    TEXTO2 = Nothing
    GrafDat = Nothing
    PinEJ = Nothing
    BrushText = Nothing


    'Garbage Collector se despeja
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    Try
      GC.WaitForPendingFinalizers()
      GC.Collect()
    Catch ex As Exception
    End Try
    Return True
  End Function
End Module
