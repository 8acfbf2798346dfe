Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente método
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.tscContFONDO = New System.Windows.Forms.ToolStripContainer()
        Me.saigConPLANO = New SAIG.SAIGView()
        Me.pnAsisCALC = New System.Windows.Forms.Panel()
        Me.bVerToolAsiCal = New System.Windows.Forms.Button()
        Me.IconHer = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pbPosActual = New System.Windows.Forms.PictureBox()
        Me.tvAsisCalc = New System.Windows.Forms.TreeView()
        Me.ilIconCalAsis = New System.Windows.Forms.ImageList(Me.components)
        Me.bVerHelpAsiCal = New System.Windows.Forms.Button()
        Me.gbDesPaso = New System.Windows.Forms.GroupBox()
        Me.rtbDesPaso = New System.Windows.Forms.RichTextBox()
        Me.btDesWIN4 = New System.Windows.Forms.Button()
        Me.IconCap = New System.Windows.Forms.ImageList(Me.components)
        Me.btCerrarWIN4 = New System.Windows.Forms.Button()
        Me.ControlWIN4 = New System.Windows.Forms.Label()
        Me.pnExpDat = New System.Windows.Forms.Panel()
        Me.btExpCar = New System.Windows.Forms.Button()
        Me.btElimCarp = New System.Windows.Forms.Button()
        Me.btRefArbolDat = New System.Windows.Forms.Button()
        Me.twExpDatos = New System.Windows.Forms.TreeView()
        Me.btBuscarDat = New System.Windows.Forms.Button()
        Me.btCargarDat = New System.Windows.Forms.Button()
        Me.btDesWIN2 = New System.Windows.Forms.Button()
        Me.btCerrarWIN2 = New System.Windows.Forms.Button()
        Me.ControlWIN2 = New System.Windows.Forms.Label()
        Me.pnGridDat = New System.Windows.Forms.Panel()
        Me.btElimCol = New System.Windows.Forms.Button()
        Me.btGuaShape = New System.Windows.Forms.Button()
        Me.btCapaColor = New System.Windows.Forms.Button()
        Me.btDesWIN3 = New System.Windows.Forms.Button()
        Me.btCerrarWIN3 = New System.Windows.Forms.Button()
        Me.ControlWIN3 = New System.Windows.Forms.PictureBox()
        Me.btActDat = New System.Windows.Forms.Button()
        Me.btAnuSelReg = New System.Windows.Forms.Button()
        Me.btUbiReg = New System.Windows.Forms.Button()
        Me.tabDatos = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grdDatos = New System.Windows.Forms.DataGrid()
        Me.pnGruHer = New System.Windows.Forms.Panel()
        Me.btFindPath = New System.Windows.Forms.Button()
        Me.btDesWIN1 = New System.Windows.Forms.Button()
        Me.btCerrarWIN1 = New System.Windows.Forms.Button()
        Me.btConANT = New System.Windows.Forms.Button()
        Me.btConSIG = New System.Windows.Forms.Button()
        Me.ControlWIN1 = New System.Windows.Forms.Label()
        Me.PicTmp = New System.Windows.Forms.PictureBox()
        Me.PanCon0 = New System.Windows.Forms.Panel()
        Me.btExpFunVun = New System.Windows.Forms.Button()
        Me.btGrafPML = New System.Windows.Forms.Button()
        Me.btCalPer = New System.Windows.Forms.Button()
        Me.btAsisCAL = New System.Windows.Forms.Button()
        Me.btConfProy = New System.Windows.Forms.Button()
        Me.btAbrirProy = New System.Windows.Forms.Button()
        Me.btAbrirRiesgo = New System.Windows.Forms.Button()
        Me.btGuardarProy = New System.Windows.Forms.Button()
        Me.btCAPDESP = New System.Windows.Forms.Button()
        Me.gbParCalc = New System.Windows.Forms.GroupBox()
        Me.tvExpCal = New System.Windows.Forms.TreeView()
        Me.gbProyDisp = New System.Windows.Forms.GroupBox()
        Me.tvExpProy = New System.Windows.Forms.TreeView()
        Me.btCarProy = New System.Windows.Forms.Button()
        Me.btEliProy = New System.Windows.Forms.Button()
        Me.btNueProy = New System.Windows.Forms.Button()
        Me.PanCon4 = New System.Windows.Forms.Panel()
        Me.btGuaImaMulPar = New System.Windows.Forms.Button()
        Me.cbVisAME2 = New System.Windows.Forms.CheckBox()
        Me.gbGrafAme = New System.Windows.Forms.GroupBox()
        Me.btAniAme = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btUbicar = New System.Windows.Forms.Button()
        Me.cbMomAMEGra = New System.Windows.Forms.CheckBox()
        Me.cbArcAME = New System.Windows.Forms.ComboBox()
        Me.btApliPunCal = New System.Windows.Forms.Button()
        Me.tbLatPunCal = New System.Windows.Forms.TextBox()
        Me.lbPRIN17 = New System.Windows.Forms.Label()
        Me.tbLonPunCal = New System.Windows.Forms.TextBox()
        Me.lbPRIN16 = New System.Windows.Forms.Label()
        Me.cbEscAME = New System.Windows.Forms.ComboBox()
        Me.cbIntAME = New System.Windows.Forms.ComboBox()
        Me.cbMomAME = New System.Windows.Forms.ComboBox()
        Me.pbGrafEspectro = New System.Windows.Forms.PictureBox()
        Me.cbEscAMEGra = New System.Windows.Forms.CheckBox()
        Me.cbIntAMEGra = New System.Windows.Forms.CheckBox()
        Me.btCopGraAme = New System.Windows.Forms.Button()
        Me.btCopDatAme = New System.Windows.Forms.Button()
        Me.TempCopy = New System.Windows.Forms.PictureBox()
        Me.PanCon1 = New System.Windows.Forms.Panel()
        Me.btConProp = New System.Windows.Forms.Button()
        Me.lblPropied = New System.Windows.Forms.Label()
        Me.btZoomCapa = New System.Windows.Forms.Button()
        Me.cbVisAME1 = New System.Windows.Forms.CheckBox()
        Me.btLoadCap = New System.Windows.Forms.Button()
        Me.btCamVisCap = New System.Windows.Forms.Button()
        Me.btCapDown = New System.Windows.Forms.Button()
        Me.btCapUp = New System.Windows.Forms.Button()
        Me.btElimCapa = New System.Windows.Forms.Button()
        Me.ArbolCapas = New System.Windows.Forms.TreeView()
        Me.gbPropVisual = New System.Windows.Forms.GroupBox()
        Me.pgPropVisual = New System.Windows.Forms.PropertyGrid()
        Me.PanCon3 = New System.Windows.Forms.Panel()
        Me.btGuaVarEst = New System.Windows.Forms.Button()
        Me.gbEstad = New System.Windows.Forms.GroupBox()
        Me.btRedGraEst = New System.Windows.Forms.Button()
        Me.cbTablasDisp2 = New System.Windows.Forms.ComboBox()
        Me.txMaxEst = New System.Windows.Forms.TextBox()
        Me.txPromEst = New System.Windows.Forms.TextBox()
        Me.lbTabAna = New System.Windows.Forms.Label()
        Me.txDesEst = New System.Windows.Forms.TextBox()
        Me.lbPRIN6 = New System.Windows.Forms.Label()
        Me.lbPRIN5 = New System.Windows.Forms.Label()
        Me.txMinEst = New System.Windows.Forms.TextBox()
        Me.lbPRIN4 = New System.Windows.Forms.Label()
        Me.lbPRIN3 = New System.Windows.Forms.Label()
        Me.cbVarAna = New System.Windows.Forms.ComboBox()
        Me.lbVarAna = New System.Windows.Forms.Label()
        Me.AutoRango = New System.Windows.Forms.CheckBox()
        Me.NumClases = New System.Windows.Forms.NumericUpDown()
        Me.pbGrafEst = New System.Windows.Forms.PictureBox()
        Me.CopDatEst = New System.Windows.Forms.Button()
        Me.CopGrafEst = New System.Windows.Forms.Button()
        Me.PanCon2 = New System.Windows.Forms.Panel()
        Me.btBuscar = New System.Windows.Forms.Button()
        Me.btSelCir = New System.Windows.Forms.Button()
        Me.btSelRec = New System.Windows.Forms.Button()
        Me.btRedVisAerea = New System.Windows.Forms.Button()
        Me.btEliPar = New System.Windows.Forms.Button()
        Me.chActFiltro = New System.Windows.Forms.CheckBox()
        Me.btSigReg = New System.Windows.Forms.Button()
        Me.btAntReg = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbFiltLista = New System.Windows.Forms.ListBox()
        Me.cbTablasDisp3 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btFilAgre = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbTipFil2 = New System.Windows.Forms.RadioButton()
        Me.rbTipFil1 = New System.Windows.Forms.RadioButton()
        Me.cbOpeFIL = New System.Windows.Forms.ComboBox()
        Me.lbOpeFIL = New System.Windows.Forms.Label()
        Me.cbParFIL = New System.Windows.Forms.ComboBox()
        Me.lbParFIL = New System.Windows.Forms.Label()
        Me.tbValFilt = New System.Windows.Forms.TextBox()
        Me.GruPar = New System.Windows.Forms.GroupBox()
        Me.cbTablasDisp1 = New System.Windows.Forms.ComboBox()
        Me.cbComBUS = New System.Windows.Forms.ComboBox()
        Me.lbComBUS = New System.Windows.Forms.Label()
        Me.cbParBus = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbParBus = New System.Windows.Forms.Label()
        Me.txBusCri = New System.Windows.Forms.TextBox()
        Me.lbCriBUS = New System.Windows.Forms.Label()
        Me.pbVisAerea = New System.Windows.Forms.PictureBox()
        Me.chAerCord = New System.Windows.Forms.CheckBox()
        Me.chAerMover = New System.Windows.Forms.CheckBox()
        Me.chAerZoom = New System.Windows.Forms.CheckBox()
        Me.pcFondHerr = New System.Windows.Forms.PictureBox()
        Me.tsHerramientas = New System.Windows.Forms.ToolStrip()
        Me.tsbMagHerr = New System.Windows.Forms.ToolStripButton()
        Me.tsbVisDat = New System.Windows.Forms.ToolStripButton()
        Me.tsbExpDat = New System.Windows.Forms.ToolStripButton()
        Me.tsbAsisCALC = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdobAplicac = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsmiAme = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRie = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiVul = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiApli = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiHyp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsAyuda = New System.Windows.Forms.ToolStrip()
        Me.tsbActual = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAyuda = New System.Windows.Forms.ToolStripButton()
        Me.tsArchivo = New System.Windows.Forms.ToolStrip()
        Me.tsbNuevoProy = New System.Windows.Forms.ToolStripButton()
        Me.tsbAbrirProy = New System.Windows.Forms.ToolStripButton()
        Me.tsbGuarProy = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAbrirFILE = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbsCopiarImag = New System.Windows.Forms.ToolStripButton()
        Me.tbsImprimir = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbDeshacer = New System.Windows.Forms.ToolStripButton()
        Me.tbsRehacer = New System.Windows.Forms.ToolStripButton()
        Me.tsVisualizacion = New System.Windows.Forms.ToolStrip()
        Me.tsbModoGraf = New System.Windows.Forms.ToolStripButton()
        Me.tsbModoInf = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbRedibujar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMedir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbZoomMAS = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomMENOS = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomDina = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomWIN = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomEXT = New System.Windows.Forms.ToolStripButton()
        Me.tsbSep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbMovWIN = New System.Windows.Forms.ToolStripButton()
        Me.tsVisualAME = New System.Windows.Forms.ToolStrip()
        Me.tsbAMEAnt = New System.Windows.Forms.ToolStripButton()
        Me.tsbAMESig = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslAmeFile = New System.Windows.Forms.ToolStripLabel()
        Me.tscAMEFile = New System.Windows.Forms.ToolStripComboBox()
        Me.tslAMEEsc = New System.Windows.Forms.ToolStripLabel()
        Me.tscAMEEsc = New System.Windows.Forms.ToolStripComboBox()
        Me.tslAMEInt = New System.Windows.Forms.ToolStripLabel()
        Me.tscAMEInt = New System.Windows.Forms.ToolStripComboBox()
        Me.tslAMEMom = New System.Windows.Forms.ToolStripLabel()
        Me.tscAMEMom = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAMEAct = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAMEBaj = New System.Windows.Forms.ToolStripButton()
        Me.tsbAMEMed = New System.Windows.Forms.ToolStripButton()
        Me.tsbAMEAlt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tstAMEPaso = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbAMElin = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslAMEPal = New System.Windows.Forms.ToolStripLabel()
        Me.tscAMEPal = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbExpEsc = New System.Windows.Forms.ToolStripButton()
        Me.tsbAMEEdit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbAMEProp = New System.Windows.Forms.ToolStripButton()
        Me.EstadoCordY = New System.Windows.Forms.StatusBarPanel()
        Me.ttMensaje = New System.Windows.Forms.ToolTip(Me.components)
        Me.sbESTADO = New System.Windows.Forms.StatusBar()
        Me.EstadoMensaje = New System.Windows.Forms.StatusBarPanel()
        Me.Monitor = New System.Windows.Forms.StatusBarPanel()
        Me.EstadoProgreso = New System.Windows.Forms.StatusBarPanel()
        Me.EstadoCordX = New System.Windows.Forms.StatusBarPanel()
        Me.cmsMenuCols = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmsEfectosSitio = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAdicionar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEliminar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEliminarTodos = New System.Windows.Forms.ToolStripMenuItem()
        Me.pbProgreso = New System.Windows.Forms.ProgressBar()
        Me.cmsMenuGuar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSoloTabla = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSoloShape = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsSHPRecor = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofdOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.ilApliExtra = New System.Windows.Forms.ImageList(Me.components)
        Me.fbdBuscaDirs = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuPrinc = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuArchivo = New System.Windows.Forms.MenuItem()
        Me.mnuAbrirFile = New System.Windows.Forms.MenuItem()
        Me.mnuSep1 = New System.Windows.Forms.MenuItem()
        Me.mnuEXPVisActual = New System.Windows.Forms.MenuItem()
        Me.mnuEXPAme = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuEXPDatActual = New System.Windows.Forms.MenuItem()
        Me.mnuEXPShaActual = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.mnuProyEjem = New System.Windows.Forms.MenuItem()
        Me.mnuSep2 = New System.Windows.Forms.MenuItem()
        Me.mnuEXPPro2zip = New System.Windows.Forms.MenuItem()
        Me.mnuEXPPro2Dir = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.mnuConfImp = New System.Windows.Forms.MenuItem()
        Me.mnuImpVis = New System.Windows.Forms.MenuItem()
        Me.MenuItem6 = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mnuIdio1 = New System.Windows.Forms.MenuItem()
        Me.mnuIdio2 = New System.Windows.Forms.MenuItem()
        Me.mnuIdio3 = New System.Windows.Forms.MenuItem()
        Me.mnuSep3 = New System.Windows.Forms.MenuItem()
        Me.mnuSalir = New System.Windows.Forms.MenuItem()
        Me.mnuProy = New System.Windows.Forms.MenuItem()
        Me.mnuNueProy = New System.Windows.Forms.MenuItem()
        Me.mnuSep4 = New System.Windows.Forms.MenuItem()
        Me.mnuAbrProy = New System.Windows.Forms.MenuItem()
        Me.mnuSep5 = New System.Windows.Forms.MenuItem()
        Me.mnuGuarProy = New System.Windows.Forms.MenuItem()
        Me.mnuGuarComo = New System.Windows.Forms.MenuItem()
        Me.mnuSep6 = New System.Windows.Forms.MenuItem()
        Me.mnuProyCONF = New System.Windows.Forms.MenuItem()
        Me.mnuSep7 = New System.Windows.Forms.MenuItem()
        Me.mnuProyDES = New System.Windows.Forms.MenuItem()
        Me.mnuProyWIZ = New System.Windows.Forms.MenuItem()
        Me.mnuSep8 = New System.Windows.Forms.MenuItem()
        Me.mnuProyCAL = New System.Windows.Forms.MenuItem()
        Me.mnuEdicion = New System.Windows.Forms.MenuItem()
        Me.mnuDes = New System.Windows.Forms.MenuItem()
        Me.mnuRea = New System.Windows.Forms.MenuItem()
        Me.mnuSep9 = New System.Windows.Forms.MenuItem()
        Me.mnuRedibujar = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.mnuMas = New System.Windows.Forms.MenuItem()
        Me.mnuMen = New System.Windows.Forms.MenuItem()
        Me.mnuDin = New System.Windows.Forms.MenuItem()
        Me.mnuVen = New System.Windows.Forms.MenuItem()
        Me.mnuExt = New System.Windows.Forms.MenuItem()
        Me.mnuSep10 = New System.Windows.Forms.MenuItem()
        Me.mnuMovVent = New System.Windows.Forms.MenuItem()
        Me.mnuSep11 = New System.Windows.Forms.MenuItem()
        Me.mnuCop = New System.Windows.Forms.MenuItem()
        Me.mnuCopIma = New System.Windows.Forms.MenuItem()
        Me.mnuHerramientas = New System.Windows.Forms.MenuItem()
        Me.mnuVerAsisCalc = New System.Windows.Forms.MenuItem()
        Me.mnuMagHer = New System.Windows.Forms.MenuItem()
        Me.mnuVerGrilla = New System.Windows.Forms.MenuItem()
        Me.mnuVerExpDat = New System.Windows.Forms.MenuItem()
        Me.mnuSep12 = New System.Windows.Forms.MenuItem()
        Me.miApliAme = New System.Windows.Forms.MenuItem()
        Me.miElimTodAme = New System.Windows.Forms.MenuItem()
        Me.miAdiAme = New System.Windows.Forms.MenuItem()
        Me.MenuItem4 = New System.Windows.Forms.MenuItem()
        Me.miApliVul = New System.Windows.Forms.MenuItem()
        Me.miElimTodVul = New System.Windows.Forms.MenuItem()
        Me.miAdiVul = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.miApliRie = New System.Windows.Forms.MenuItem()
        Me.miElimTodRie = New System.Windows.Forms.MenuItem()
        Me.miAdiRie = New System.Windows.Forms.MenuItem()
        Me.MenuItem20 = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.miApliOtros = New System.Windows.Forms.MenuItem()
        Me.miElimTodApli = New System.Windows.Forms.MenuItem()
        Me.miAdiApli = New System.Windows.Forms.MenuItem()
        Me.MenuItem5 = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.miHipLink = New System.Windows.Forms.MenuItem()
        Me.miElimTodHip = New System.Windows.Forms.MenuItem()
        Me.miAdiHiper = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.mnuAyuda = New System.Windows.Forms.MenuItem()
        Me.mnuContAyuda = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.mnuRegistrarCOMs = New System.Windows.Forms.MenuItem()
        Me.mnuTutor = New System.Windows.Forms.MenuItem()
        Me.MenuItem7 = New System.Windows.Forms.MenuItem()
        Me.mnuGenError = New System.Windows.Forms.MenuItem()
        Me.mnuSep13 = New System.Windows.Forms.MenuItem()
        Me.mnuBusACT = New System.Windows.Forms.MenuItem()
        Me.mnuSep15 = New System.Windows.Forms.MenuItem()
        Me.mnuAcercaDe = New System.Windows.Forms.MenuItem()
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        Me.tscContFONDO.ContentPanel.SuspendLayout()
        Me.tscContFONDO.TopToolStripPanel.SuspendLayout()
        Me.tscContFONDO.SuspendLayout()
        Me.pnAsisCALC.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.pbPosActual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDesPaso.SuspendLayout()
        Me.pnExpDat.SuspendLayout()
        Me.pnGridDat.SuspendLayout()
        CType(Me.ControlWIN3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDatos.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.grdDatos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnGruHer.SuspendLayout()
        CType(Me.PicTmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCon0.SuspendLayout()
        Me.gbParCalc.SuspendLayout()
        Me.gbProyDisp.SuspendLayout()
        Me.PanCon4.SuspendLayout()
        Me.gbGrafAme.SuspendLayout()
        CType(Me.pbGrafEspectro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TempCopy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCon1.SuspendLayout()
        Me.PanCon3.SuspendLayout()
        Me.gbEstad.SuspendLayout()
        CType(Me.NumClases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGrafEst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCon2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GruPar.SuspendLayout()
        CType(Me.pbVisAerea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcFondHerr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsHerramientas.SuspendLayout()
        Me.tsAyuda.SuspendLayout()
        Me.tsArchivo.SuspendLayout()
        Me.tsVisualizacion.SuspendLayout()
        Me.tsVisualAME.SuspendLayout()
        CType(Me.EstadoCordY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EstadoMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Monitor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EstadoProgreso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EstadoCordX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsEfectosSitio.SuspendLayout()
        Me.cmsMenuGuar.SuspendLayout()
        Me.cmsSHPRecor.SuspendLayout()
        Me.SuspendLayout()
        '
        'tscContFONDO
        '
        Me.tscContFONDO.BottomToolStripPanel.BackColor = System.Drawing.Color.White
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO.BottomToolStripPanel, CType(resources.GetObject("tscContFONDO.BottomToolStripPanel.ShowHelp"), Boolean))
        Me.tscContFONDO.BottomToolStripPanel.Tag = "BottomToolStripPanel"
        '
        'tscContFONDO.ContentPanel
        '
        Me.tscContFONDO.ContentPanel.BackColor = System.Drawing.SystemColors.Control
        Me.tscContFONDO.ContentPanel.Controls.Add(Me.saigConPLANO)
        Me.tscContFONDO.ContentPanel.Controls.Add(Me.pnAsisCALC)
        Me.tscContFONDO.ContentPanel.Controls.Add(Me.pnExpDat)
        Me.tscContFONDO.ContentPanel.Controls.Add(Me.pnGridDat)
        Me.tscContFONDO.ContentPanel.Controls.Add(Me.pnGruHer)
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO.ContentPanel, CType(resources.GetObject("tscContFONDO.ContentPanel.ShowHelp"), Boolean))
        resources.ApplyResources(Me.tscContFONDO.ContentPanel, "tscContFONDO.ContentPanel")
        Me.tscContFONDO.ContentPanel.Tag = "ContentPanel"
        resources.ApplyResources(Me.tscContFONDO, "tscContFONDO")
        '
        'tscContFONDO.LeftToolStripPanel
        '
        Me.tscContFONDO.LeftToolStripPanel.BackColor = System.Drawing.Color.White
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO.LeftToolStripPanel, CType(resources.GetObject("tscContFONDO.LeftToolStripPanel.ShowHelp"), Boolean))
        Me.tscContFONDO.LeftToolStripPanel.Tag = "LeftToolStripPanel"
        Me.tscContFONDO.Name = "tscContFONDO"
        '
        'tscContFONDO.RightToolStripPanel
        '
        Me.tscContFONDO.RightToolStripPanel.BackColor = System.Drawing.Color.White
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO.RightToolStripPanel, CType(resources.GetObject("tscContFONDO.RightToolStripPanel.ShowHelp"), Boolean))
        Me.tscContFONDO.RightToolStripPanel.Tag = "RightToolStripPanel"
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO, CType(resources.GetObject("tscContFONDO.ShowHelp"), Boolean))
        Me.tscContFONDO.Tag = "tscContFONDO"
        '
        'tscContFONDO.TopToolStripPanel
        '
        Me.tscContFONDO.TopToolStripPanel.BackColor = System.Drawing.Color.White
        Me.tscContFONDO.TopToolStripPanel.Controls.Add(Me.tsVisualizacion)
        Me.tscContFONDO.TopToolStripPanel.Controls.Add(Me.tsArchivo)
        Me.tscContFONDO.TopToolStripPanel.Controls.Add(Me.tsHerramientas)
        Me.tscContFONDO.TopToolStripPanel.Controls.Add(Me.tsVisualAME)
        Me.tscContFONDO.TopToolStripPanel.Controls.Add(Me.tsAyuda)
        Me.hpAyuda.SetShowHelp(Me.tscContFONDO.TopToolStripPanel, CType(resources.GetObject("tscContFONDO.TopToolStripPanel.ShowHelp"), Boolean))
        Me.tscContFONDO.TopToolStripPanel.Tag = "tspArriba"
        '
        'saigConPLANO
        '
        Me.saigConPLANO.ActivarPunto = True
        Me.saigConPLANO.BackColorPlano = System.Drawing.Color.White
        resources.ApplyResources(Me.saigConPLANO, "saigConPLANO")
        Me.saigConPLANO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.saigConPLANO.Cambios = True
        Me.saigConPLANO.Cursor = System.Windows.Forms.Cursors.Default
        Me.saigConPLANO.EscalaPlano = CType(0, SAIG.SAIGView.EscPlano)
        Me.saigConPLANO.HabilitarRedibujado = True
        Me.hpAyuda.SetHelpNavigator(Me.saigConPLANO, CType(resources.GetObject("saigConPLANO.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.saigConPLANO.Herramienta = CType(-1, SAIG.SAIGView.Comandos)
        Me.saigConPLANO.Name = "saigConPLANO"
        Me.saigConPLANO.PuntoCalculo = CType(resources.GetObject("saigConPLANO.PuntoCalculo"), System.Drawing.PointF)
        Me.hpAyuda.SetShowHelp(Me.saigConPLANO, CType(resources.GetObject("saigConPLANO.ShowHelp"), Boolean))
        Me.saigConPLANO.ZoomMaximo = 100000.0!
        Me.saigConPLANO.ZoomMinimo = 0.00001!
        '
        'pnAsisCALC
        '
        Me.pnAsisCALC.BackColor = System.Drawing.Color.White
        Me.pnAsisCALC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnAsisCALC.Controls.Add(Me.bVerToolAsiCal)
        Me.pnAsisCALC.Controls.Add(Me.GroupBox2)
        Me.pnAsisCALC.Controls.Add(Me.bVerHelpAsiCal)
        Me.pnAsisCALC.Controls.Add(Me.gbDesPaso)
        Me.pnAsisCALC.Controls.Add(Me.btDesWIN4)
        Me.pnAsisCALC.Controls.Add(Me.btCerrarWIN4)
        Me.pnAsisCALC.Controls.Add(Me.ControlWIN4)
        resources.ApplyResources(Me.pnAsisCALC, "pnAsisCALC")
        Me.pnAsisCALC.Name = "pnAsisCALC"
        Me.hpAyuda.SetShowHelp(Me.pnAsisCALC, CType(resources.GetObject("pnAsisCALC.ShowHelp"), Boolean))
        '
        'bVerToolAsiCal
        '
        resources.ApplyResources(Me.bVerToolAsiCal, "bVerToolAsiCal")
        Me.bVerToolAsiCal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bVerToolAsiCal.ImageList = Me.IconHer
        Me.bVerToolAsiCal.Name = "bVerToolAsiCal"
        Me.hpAyuda.SetShowHelp(Me.bVerToolAsiCal, CType(resources.GetObject("bVerToolAsiCal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.bVerToolAsiCal, resources.GetString("bVerToolAsiCal.ToolTip"))
        '
        'IconHer
        '
        Me.IconHer.ImageStream = CType(resources.GetObject("IconHer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconHer.TransparentColor = System.Drawing.Color.Transparent
        Me.IconHer.Images.SetKeyName(0, "Her1.ico")
        Me.IconHer.Images.SetKeyName(1, "Her2.ico")
        Me.IconHer.Images.SetKeyName(2, "Her3.ico")
        Me.IconHer.Images.SetKeyName(3, "Her4.ico")
        Me.IconHer.Images.SetKeyName(4, "Her5.ico")
        Me.IconHer.Images.SetKeyName(5, "Her6.ico")
        Me.IconHer.Images.SetKeyName(6, "Her7.ico")
        Me.IconHer.Images.SetKeyName(7, "Her8.ico")
        Me.IconHer.Images.SetKeyName(8, "Her9.ico")
        Me.IconHer.Images.SetKeyName(9, "Her10.ico")
        Me.IconHer.Images.SetKeyName(10, "Her11.ico")
        Me.IconHer.Images.SetKeyName(11, "Her12.ico")
        Me.IconHer.Images.SetKeyName(12, "Her13.ico")
        Me.IconHer.Images.SetKeyName(13, "Her14.ico")
        Me.IconHer.Images.SetKeyName(14, "Her15.ico")
        Me.IconHer.Images.SetKeyName(15, "Her16.ico")
        Me.IconHer.Images.SetKeyName(16, "Her17.ico")
        Me.IconHer.Images.SetKeyName(17, "Her18.ico")
        Me.IconHer.Images.SetKeyName(18, "Her19.ico")
        Me.IconHer.Images.SetKeyName(19, "Her20.ico")
        Me.IconHer.Images.SetKeyName(20, "Her21.ico")
        Me.IconHer.Images.SetKeyName(21, "Her22.ico")
        Me.IconHer.Images.SetKeyName(22, "Her23.ico")
        Me.IconHer.Images.SetKeyName(23, "Her24.ico")
        Me.IconHer.Images.SetKeyName(24, "Her25.ico")
        Me.IconHer.Images.SetKeyName(25, "Her26.ico")
        Me.IconHer.Images.SetKeyName(26, "Her27.ico")
        Me.IconHer.Images.SetKeyName(27, "Her28.ico")
        Me.IconHer.Images.SetKeyName(28, "Her29.ico")
        Me.IconHer.Images.SetKeyName(29, "Her30.ico")
        Me.IconHer.Images.SetKeyName(30, "Her31.ico")
        Me.IconHer.Images.SetKeyName(31, "Her32.ico")
        Me.IconHer.Images.SetKeyName(32, "Her33.ico")
        Me.IconHer.Images.SetKeyName(33, "Her34.ico")
        Me.IconHer.Images.SetKeyName(34, "Her35.ico")
        Me.IconHer.Images.SetKeyName(35, "Aer8.ico")
        Me.IconHer.Images.SetKeyName(36, "AnularSeg.ico")
        Me.IconHer.Images.SetKeyName(37, "PauseCAPRA.ico")
        Me.IconHer.Images.SetKeyName(38, "ProtCAPRA.ico")
        Me.IconHer.Images.SetKeyName(39, "RunCAPRA.ico")
        Me.IconHer.Images.SetKeyName(40, "StopCAPRA.ico")
        Me.IconHer.Images.SetKeyName(41, "CartCAPRA-menos.ico")
        Me.IconHer.Images.SetKeyName(42, "CartCAPRA-open.ico")
        Me.IconHer.Images.SetKeyName(43, "CartCAPRA-mas.ico")
        Me.IconHer.Images.SetKeyName(44, "FechaCAPRA.ico")
        Me.IconHer.Images.SetKeyName(45, "usurCAPRA.ico")
        Me.IconHer.Images.SetKeyName(46, "CartCAPRA.ico")
        Me.IconHer.Images.SetKeyName(47, "ActivadoCAPRA.ico")
        Me.IconHer.Images.SetKeyName(48, "NOActivadoCAPRA.ico")
        Me.IconHer.Images.SetKeyName(49, "AntObjeto.ico")
        Me.IconHer.Images.SetKeyName(50, "SigObjeto.ico")
        Me.IconHer.Images.SetKeyName(51, "ExpFiles.ico")
        Me.IconHer.Images.SetKeyName(52, "CartCAPRA-guardar.ico")
        Me.IconHer.Images.SetKeyName(53, "Internet.ico")
        Me.IconHer.Images.SetKeyName(54, "Calend.ico")
        Me.IconHer.Images.SetKeyName(55, "ConfProyCAP.ico")
        Me.IconHer.Images.SetKeyName(56, "MediaRES.ico")
        Me.IconHer.Images.SetKeyName(57, "AltaRES.ico")
        Me.IconHer.Images.SetKeyName(58, "BajaRES.ico")
        Me.IconHer.Images.SetKeyName(59, "Isolinea.ico")
        Me.IconHer.Images.SetKeyName(60, "Her24.ico")
        Me.IconHer.Images.SetKeyName(61, "Cap21.ico")
        Me.IconHer.Images.SetKeyName(62, "Cap22.ico")
        Me.IconHer.Images.SetKeyName(63, "Cap35.ico")
        Me.IconHer.Images.SetKeyName(64, "Comprimir.ico")
        Me.IconHer.Images.SetKeyName(65, "028.ico")
        Me.IconHer.Images.SetKeyName(66, "028a.ico")
        Me.IconHer.Images.SetKeyName(67, "Be Paint.ico")
        Me.IconHer.Images.SetKeyName(68, "Wiz3.ico")
        Me.IconHer.Images.SetKeyName(69, "SelParcial.ico")
        Me.IconHer.Images.SetKeyName(70, "ApliEXE.ico")
        Me.IconHer.Images.SetKeyName(71, "MasApliEXE.ico")
        Me.IconHer.Images.SetKeyName(72, "MasInternet.ico")
        Me.IconHer.Images.SetKeyName(73, "GFrec.ico")
        Me.IconHer.Images.SetKeyName(74, "302.ico")
        Me.IconHer.Images.SetKeyName(75, "ElimColum.ico")
        Me.IconHer.Images.SetKeyName(76, "ExportGRID.ico")
        Me.IconHer.Images.SetKeyName(77, "AMEEdit.ico")
        Me.IconHer.Images.SetKeyName(78, "google_earth-16x.ico")
        Me.IconHer.Images.SetKeyName(79, "AsisCALC.ico")
        Me.IconHer.Images.SetKeyName(80, "Tutorial.ico")
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.pbPosActual)
        Me.GroupBox2.Controls.Add(Me.tvAsisCalc)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.Highlight
        Me.GroupBox2.Name = "GroupBox2"
        Me.hpAyuda.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'pbPosActual
        '
        resources.ApplyResources(Me.pbPosActual, "pbPosActual")
        Me.pbPosActual.Name = "pbPosActual"
        Me.hpAyuda.SetShowHelp(Me.pbPosActual, CType(resources.GetObject("pbPosActual.ShowHelp"), Boolean))
        Me.pbPosActual.TabStop = False
        '
        'tvAsisCalc
        '
        resources.ApplyResources(Me.tvAsisCalc, "tvAsisCalc")
        Me.tvAsisCalc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvAsisCalc.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tvAsisCalc.HideSelection = False
        Me.tvAsisCalc.ImageList = Me.ilIconCalAsis
        Me.tvAsisCalc.Name = "tvAsisCalc"
        Me.hpAyuda.SetShowHelp(Me.tvAsisCalc, CType(resources.GetObject("tvAsisCalc.ShowHelp"), Boolean))
        Me.tvAsisCalc.ShowNodeToolTips = True
        '
        'ilIconCalAsis
        '
        Me.ilIconCalAsis.ImageStream = CType(resources.GetObject("ilIconCalAsis.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilIconCalAsis.TransparentColor = System.Drawing.Color.Transparent
        Me.ilIconCalAsis.Images.SetKeyName(0, "CartCAPRA.ico")
        Me.ilIconCalAsis.Images.SetKeyName(1, "Ok-verde.ico")
        Me.ilIconCalAsis.Images.SetKeyName(2, "PasoActual2.ico")
        Me.ilIconCalAsis.Images.SetKeyName(3, "CartCAPRA-mas.ico")
        Me.ilIconCalAsis.Images.SetKeyName(4, "CartCAPRA-open.ico")
        Me.ilIconCalAsis.Images.SetKeyName(5, "Cap16.ico")
        Me.ilIconCalAsis.Images.SetKeyName(6, "Cap18.ico")
        Me.ilIconCalAsis.Images.SetKeyName(7, "Cap20.ico")
        Me.ilIconCalAsis.Images.SetKeyName(8, "IconCPVx16.ico")
        '
        'bVerHelpAsiCal
        '
        resources.ApplyResources(Me.bVerHelpAsiCal, "bVerHelpAsiCal")
        Me.bVerHelpAsiCal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.bVerHelpAsiCal.ImageList = Me.IconHer
        Me.bVerHelpAsiCal.Name = "bVerHelpAsiCal"
        Me.hpAyuda.SetShowHelp(Me.bVerHelpAsiCal, CType(resources.GetObject("bVerHelpAsiCal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.bVerHelpAsiCal, resources.GetString("bVerHelpAsiCal.ToolTip"))
        '
        'gbDesPaso
        '
        resources.ApplyResources(Me.gbDesPaso, "gbDesPaso")
        Me.gbDesPaso.Controls.Add(Me.rtbDesPaso)
        Me.gbDesPaso.ForeColor = System.Drawing.SystemColors.Highlight
        Me.gbDesPaso.Name = "gbDesPaso"
        Me.hpAyuda.SetShowHelp(Me.gbDesPaso, CType(resources.GetObject("gbDesPaso.ShowHelp"), Boolean))
        Me.gbDesPaso.TabStop = False
        '
        'rtbDesPaso
        '
        Me.rtbDesPaso.BackColor = System.Drawing.Color.White
        Me.rtbDesPaso.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.rtbDesPaso, "rtbDesPaso")
        Me.rtbDesPaso.Name = "rtbDesPaso"
        Me.rtbDesPaso.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.rtbDesPaso, CType(resources.GetObject("rtbDesPaso.ShowHelp"), Boolean))
        '
        'btDesWIN4
        '
        resources.ApplyResources(Me.btDesWIN4, "btDesWIN4")
        Me.btDesWIN4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btDesWIN4.ImageList = Me.IconCap
        Me.btDesWIN4.Name = "btDesWIN4"
        Me.hpAyuda.SetShowHelp(Me.btDesWIN4, CType(resources.GetObject("btDesWIN4.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btDesWIN4, resources.GetString("btDesWIN4.ToolTip"))
        '
        'IconCap
        '
        Me.IconCap.ImageStream = CType(resources.GetObject("IconCap.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconCap.TransparentColor = System.Drawing.Color.Transparent
        Me.IconCap.Images.SetKeyName(0, "Cap38.ico")
        Me.IconCap.Images.SetKeyName(1, "Cap1.ico")
        Me.IconCap.Images.SetKeyName(2, "Cap2.ico")
        Me.IconCap.Images.SetKeyName(3, "Cap3.ico")
        Me.IconCap.Images.SetKeyName(4, "Cap4.ico")
        Me.IconCap.Images.SetKeyName(5, "Cap5.ico")
        Me.IconCap.Images.SetKeyName(6, "Cap6.ico")
        Me.IconCap.Images.SetKeyName(7, "Cap7.ico")
        Me.IconCap.Images.SetKeyName(8, "Cap8.ico")
        Me.IconCap.Images.SetKeyName(9, "Cap9.ico")
        Me.IconCap.Images.SetKeyName(10, "Cap10.ico")
        Me.IconCap.Images.SetKeyName(11, "Cap11.ico")
        Me.IconCap.Images.SetKeyName(12, "Cap12.ico")
        Me.IconCap.Images.SetKeyName(13, "Cap13.ico")
        Me.IconCap.Images.SetKeyName(14, "Cap14.ico")
        Me.IconCap.Images.SetKeyName(15, "Cap15.ico")
        Me.IconCap.Images.SetKeyName(16, "Cap16.ico")
        Me.IconCap.Images.SetKeyName(17, "Cap17.ico")
        Me.IconCap.Images.SetKeyName(18, "Cap18.ico")
        Me.IconCap.Images.SetKeyName(19, "Cap19.ico")
        Me.IconCap.Images.SetKeyName(20, "Cap20.ico")
        Me.IconCap.Images.SetKeyName(21, "Cap21.ico")
        Me.IconCap.Images.SetKeyName(22, "Cap22.ico")
        Me.IconCap.Images.SetKeyName(23, "Cap23.ico")
        Me.IconCap.Images.SetKeyName(24, "Cap24.ico")
        Me.IconCap.Images.SetKeyName(25, "Cap25.ico")
        Me.IconCap.Images.SetKeyName(26, "Cap26.ico")
        Me.IconCap.Images.SetKeyName(27, "Cap27.ico")
        Me.IconCap.Images.SetKeyName(28, "Cap28.ico")
        Me.IconCap.Images.SetKeyName(29, "Cap29.ico")
        Me.IconCap.Images.SetKeyName(30, "Cap30.ico")
        Me.IconCap.Images.SetKeyName(31, "Cap31.ico")
        Me.IconCap.Images.SetKeyName(32, "Cap32.ico")
        Me.IconCap.Images.SetKeyName(33, "Cap33.ico")
        Me.IconCap.Images.SetKeyName(34, "Cap34.ico")
        Me.IconCap.Images.SetKeyName(35, "Cap35.ico")
        Me.IconCap.Images.SetKeyName(36, "Cap36.ico")
        Me.IconCap.Images.SetKeyName(37, "Cap37.ico")
        Me.IconCap.Images.SetKeyName(38, "cerrarwin.ico")
        Me.IconCap.Images.SetKeyName(39, "WinAcoplar.ico")
        Me.IconCap.Images.SetKeyName(40, "SelCuadrado.ico")
        Me.IconCap.Images.SetKeyName(41, "SelCirculo.ico")
        Me.IconCap.Images.SetKeyName(42, "RedibCAPRA.ico")
        Me.IconCap.Images.SetKeyName(43, "PML.ico")
        Me.IconCap.Images.SetKeyName(44, "Cap16a.ico")
        Me.IconCap.Images.SetKeyName(45, "Cap16b.ico")
        Me.IconCap.Images.SetKeyName(46, "Cap16c.ico")
        Me.IconCap.Images.SetKeyName(47, "IconCPVx16.ico")
        Me.IconCap.Images.SetKeyName(48, "GRID.ico")
        Me.IconCap.Images.SetKeyName(49, "FunVul.ico")
        Me.IconCap.Images.SetKeyName(50, "Cap20A.ico")
        Me.IconCap.Images.SetKeyName(51, "MallaGRD.ico")
        Me.IconCap.Images.SetKeyName(52, "MallaGRD2.ico")
        '
        'btCerrarWIN4
        '
        resources.ApplyResources(Me.btCerrarWIN4, "btCerrarWIN4")
        Me.btCerrarWIN4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCerrarWIN4.ImageList = Me.IconCap
        Me.btCerrarWIN4.Name = "btCerrarWIN4"
        Me.hpAyuda.SetShowHelp(Me.btCerrarWIN4, CType(resources.GetObject("btCerrarWIN4.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCerrarWIN4, resources.GetString("btCerrarWIN4.ToolTip"))
        '
        'ControlWIN4
        '
        Me.ControlWIN4.BackColor = System.Drawing.Color.RoyalBlue
        Me.ControlWIN4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.ControlWIN4, "ControlWIN4")
        Me.ControlWIN4.ForeColor = System.Drawing.Color.White
        Me.ControlWIN4.Name = "ControlWIN4"
        Me.hpAyuda.SetShowHelp(Me.ControlWIN4, CType(resources.GetObject("ControlWIN4.ShowHelp"), Boolean))
        '
        'pnExpDat
        '
        Me.pnExpDat.BackColor = System.Drawing.Color.White
        Me.pnExpDat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnExpDat.Controls.Add(Me.btExpCar)
        Me.pnExpDat.Controls.Add(Me.btElimCarp)
        Me.pnExpDat.Controls.Add(Me.btRefArbolDat)
        Me.pnExpDat.Controls.Add(Me.twExpDatos)
        Me.pnExpDat.Controls.Add(Me.btBuscarDat)
        Me.pnExpDat.Controls.Add(Me.btCargarDat)
        Me.pnExpDat.Controls.Add(Me.btDesWIN2)
        Me.pnExpDat.Controls.Add(Me.btCerrarWIN2)
        Me.pnExpDat.Controls.Add(Me.ControlWIN2)
        resources.ApplyResources(Me.pnExpDat, "pnExpDat")
        Me.hpAyuda.SetHelpNavigator(Me.pnExpDat, CType(resources.GetObject("pnExpDat.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.pnExpDat.Name = "pnExpDat"
        Me.hpAyuda.SetShowHelp(Me.pnExpDat, CType(resources.GetObject("pnExpDat.ShowHelp"), Boolean))
        '
        'btExpCar
        '
        Me.btExpCar.BackColor = System.Drawing.Color.White
        Me.btExpCar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btExpCar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btExpCar, "btExpCar")
        Me.btExpCar.ImageList = Me.IconCap
        Me.btExpCar.Name = "btExpCar"
        Me.hpAyuda.SetShowHelp(Me.btExpCar, CType(resources.GetObject("btExpCar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btExpCar, resources.GetString("btExpCar.ToolTip"))
        Me.btExpCar.UseVisualStyleBackColor = False
        '
        'btElimCarp
        '
        Me.btElimCarp.BackColor = System.Drawing.Color.White
        Me.btElimCarp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btElimCarp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btElimCarp, "btElimCarp")
        Me.btElimCarp.ImageList = Me.IconCap
        Me.btElimCarp.Name = "btElimCarp"
        Me.hpAyuda.SetShowHelp(Me.btElimCarp, CType(resources.GetObject("btElimCarp.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btElimCarp, resources.GetString("btElimCarp.ToolTip"))
        Me.btElimCarp.UseVisualStyleBackColor = False
        '
        'btRefArbolDat
        '
        Me.btRefArbolDat.BackColor = System.Drawing.Color.White
        Me.btRefArbolDat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btRefArbolDat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btRefArbolDat, "btRefArbolDat")
        Me.btRefArbolDat.ImageList = Me.IconCap
        Me.btRefArbolDat.Name = "btRefArbolDat"
        Me.hpAyuda.SetShowHelp(Me.btRefArbolDat, CType(resources.GetObject("btRefArbolDat.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btRefArbolDat, resources.GetString("btRefArbolDat.ToolTip"))
        Me.btRefArbolDat.UseVisualStyleBackColor = False
        '
        'twExpDatos
        '
        resources.ApplyResources(Me.twExpDatos, "twExpDatos")
        Me.twExpDatos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.twExpDatos.ImageList = Me.IconCap
        Me.twExpDatos.Name = "twExpDatos"
        Me.hpAyuda.SetShowHelp(Me.twExpDatos, CType(resources.GetObject("twExpDatos.ShowHelp"), Boolean))
        Me.twExpDatos.ShowNodeToolTips = True
        '
        'btBuscarDat
        '
        Me.btBuscarDat.BackColor = System.Drawing.Color.White
        Me.btBuscarDat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btBuscarDat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btBuscarDat, "btBuscarDat")
        Me.btBuscarDat.ImageList = Me.IconCap
        Me.btBuscarDat.Name = "btBuscarDat"
        Me.hpAyuda.SetShowHelp(Me.btBuscarDat, CType(resources.GetObject("btBuscarDat.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btBuscarDat, resources.GetString("btBuscarDat.ToolTip"))
        Me.btBuscarDat.UseVisualStyleBackColor = False
        '
        'btCargarDat
        '
        Me.btCargarDat.BackColor = System.Drawing.Color.White
        Me.btCargarDat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCargarDat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btCargarDat, "btCargarDat")
        Me.btCargarDat.ImageList = Me.IconCap
        Me.btCargarDat.Name = "btCargarDat"
        Me.hpAyuda.SetShowHelp(Me.btCargarDat, CType(resources.GetObject("btCargarDat.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCargarDat, resources.GetString("btCargarDat.ToolTip"))
        Me.btCargarDat.UseVisualStyleBackColor = False
        '
        'btDesWIN2
        '
        resources.ApplyResources(Me.btDesWIN2, "btDesWIN2")
        Me.btDesWIN2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btDesWIN2.ImageList = Me.IconCap
        Me.btDesWIN2.Name = "btDesWIN2"
        Me.hpAyuda.SetShowHelp(Me.btDesWIN2, CType(resources.GetObject("btDesWIN2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btDesWIN2, resources.GetString("btDesWIN2.ToolTip"))
        '
        'btCerrarWIN2
        '
        resources.ApplyResources(Me.btCerrarWIN2, "btCerrarWIN2")
        Me.btCerrarWIN2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCerrarWIN2.ImageList = Me.IconCap
        Me.btCerrarWIN2.Name = "btCerrarWIN2"
        Me.hpAyuda.SetShowHelp(Me.btCerrarWIN2, CType(resources.GetObject("btCerrarWIN2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCerrarWIN2, resources.GetString("btCerrarWIN2.ToolTip"))
        '
        'ControlWIN2
        '
        Me.ControlWIN2.BackColor = System.Drawing.Color.RoyalBlue
        Me.ControlWIN2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.ControlWIN2, "ControlWIN2")
        Me.ControlWIN2.ForeColor = System.Drawing.Color.White
        Me.ControlWIN2.Name = "ControlWIN2"
        Me.hpAyuda.SetShowHelp(Me.ControlWIN2, CType(resources.GetObject("ControlWIN2.ShowHelp"), Boolean))
        '
        'pnGridDat
        '
        Me.pnGridDat.BackColor = System.Drawing.SystemColors.Control
        Me.pnGridDat.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnGridDat.Controls.Add(Me.btElimCol)
        Me.pnGridDat.Controls.Add(Me.btGuaShape)
        Me.pnGridDat.Controls.Add(Me.btCapaColor)
        Me.pnGridDat.Controls.Add(Me.btDesWIN3)
        Me.pnGridDat.Controls.Add(Me.btCerrarWIN3)
        Me.pnGridDat.Controls.Add(Me.ControlWIN3)
        Me.pnGridDat.Controls.Add(Me.btActDat)
        Me.pnGridDat.Controls.Add(Me.btAnuSelReg)
        Me.pnGridDat.Controls.Add(Me.btUbiReg)
        Me.pnGridDat.Controls.Add(Me.tabDatos)
        resources.ApplyResources(Me.pnGridDat, "pnGridDat")
        Me.pnGridDat.Name = "pnGridDat"
        Me.hpAyuda.SetShowHelp(Me.pnGridDat, CType(resources.GetObject("pnGridDat.ShowHelp"), Boolean))
        '
        'btElimCol
        '
        Me.btElimCol.BackColor = System.Drawing.Color.White
        Me.btElimCol.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btElimCol, "btElimCol")
        Me.btElimCol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btElimCol.ImageList = Me.IconHer
        Me.btElimCol.Name = "btElimCol"
        Me.hpAyuda.SetShowHelp(Me.btElimCol, CType(resources.GetObject("btElimCol.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btElimCol, resources.GetString("btElimCol.ToolTip"))
        Me.btElimCol.UseVisualStyleBackColor = True
        '
        'btGuaShape
        '
        Me.btGuaShape.BackColor = System.Drawing.Color.White
        Me.btGuaShape.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btGuaShape, "btGuaShape")
        Me.btGuaShape.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btGuaShape.ImageList = Me.IconHer
        Me.btGuaShape.Name = "btGuaShape"
        Me.hpAyuda.SetShowHelp(Me.btGuaShape, CType(resources.GetObject("btGuaShape.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btGuaShape, resources.GetString("btGuaShape.ToolTip"))
        Me.btGuaShape.UseVisualStyleBackColor = True
        '
        'btCapaColor
        '
        Me.btCapaColor.BackColor = System.Drawing.Color.White
        Me.btCapaColor.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCapaColor, "btCapaColor")
        Me.btCapaColor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btCapaColor.ImageList = Me.IconHer
        Me.btCapaColor.Name = "btCapaColor"
        Me.hpAyuda.SetShowHelp(Me.btCapaColor, CType(resources.GetObject("btCapaColor.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCapaColor, resources.GetString("btCapaColor.ToolTip"))
        Me.btCapaColor.UseVisualStyleBackColor = True
        '
        'btDesWIN3
        '
        Me.btDesWIN3.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btDesWIN3, "btDesWIN3")
        Me.btDesWIN3.ImageList = Me.IconCap
        Me.btDesWIN3.Name = "btDesWIN3"
        Me.hpAyuda.SetShowHelp(Me.btDesWIN3, CType(resources.GetObject("btDesWIN3.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btDesWIN3, resources.GetString("btDesWIN3.ToolTip"))
        '
        'btCerrarWIN3
        '
        Me.btCerrarWIN3.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCerrarWIN3, "btCerrarWIN3")
        Me.btCerrarWIN3.ImageList = Me.IconCap
        Me.btCerrarWIN3.Name = "btCerrarWIN3"
        Me.hpAyuda.SetShowHelp(Me.btCerrarWIN3, CType(resources.GetObject("btCerrarWIN3.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCerrarWIN3, resources.GetString("btCerrarWIN3.ToolTip"))
        '
        'ControlWIN3
        '
        Me.ControlWIN3.BackColor = System.Drawing.Color.RoyalBlue
        Me.ControlWIN3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.ControlWIN3, "ControlWIN3")
        Me.ControlWIN3.Name = "ControlWIN3"
        Me.hpAyuda.SetShowHelp(Me.ControlWIN3, CType(resources.GetObject("ControlWIN3.ShowHelp"), Boolean))
        Me.ControlWIN3.TabStop = False
        Me.ControlWIN3.Tag = "Datos adjuntos"
        '
        'btActDat
        '
        Me.btActDat.BackColor = System.Drawing.Color.White
        Me.btActDat.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btActDat, "btActDat")
        Me.btActDat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btActDat.ImageList = Me.IconCap
        Me.btActDat.Name = "btActDat"
        Me.hpAyuda.SetShowHelp(Me.btActDat, CType(resources.GetObject("btActDat.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btActDat, resources.GetString("btActDat.ToolTip"))
        Me.btActDat.UseVisualStyleBackColor = True
        '
        'btAnuSelReg
        '
        Me.btAnuSelReg.BackColor = System.Drawing.Color.White
        Me.btAnuSelReg.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btAnuSelReg, "btAnuSelReg")
        Me.btAnuSelReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btAnuSelReg.Name = "btAnuSelReg"
        Me.hpAyuda.SetShowHelp(Me.btAnuSelReg, CType(resources.GetObject("btAnuSelReg.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAnuSelReg, resources.GetString("btAnuSelReg.ToolTip"))
        Me.btAnuSelReg.UseVisualStyleBackColor = True
        '
        'btUbiReg
        '
        Me.btUbiReg.BackColor = System.Drawing.Color.White
        Me.btUbiReg.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btUbiReg, "btUbiReg")
        Me.btUbiReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btUbiReg.Name = "btUbiReg"
        Me.hpAyuda.SetShowHelp(Me.btUbiReg, CType(resources.GetObject("btUbiReg.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btUbiReg, resources.GetString("btUbiReg.ToolTip"))
        Me.btUbiReg.UseVisualStyleBackColor = True
        '
        'tabDatos
        '
        Me.tabDatos.Controls.Add(Me.TabPage1)
        resources.ApplyResources(Me.tabDatos, "tabDatos")
        Me.tabDatos.Name = "tabDatos"
        Me.tabDatos.SelectedIndex = 0
        Me.hpAyuda.SetShowHelp(Me.tabDatos, CType(resources.GetObject("tabDatos.ShowHelp"), Boolean))
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.grdDatos)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.hpAyuda.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        '
        'grdDatos
        '
        Me.grdDatos.AlternatingBackColor = System.Drawing.Color.Lavender
        resources.ApplyResources(Me.grdDatos, "grdDatos")
        Me.grdDatos.BackColor = System.Drawing.Color.WhiteSmoke
        Me.grdDatos.BackgroundColor = System.Drawing.Color.LightGray
        Me.grdDatos.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdDatos.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdDatos.CaptionVisible = False
        Me.grdDatos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.grdDatos.DataMember = My.Resources.ModPrin.ProyPrinTxt78
        Me.grdDatos.FlatMode = True
        Me.grdDatos.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdDatos.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdDatos.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdDatos.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdDatos.HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8!)
        Me.grdDatos.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdDatos.LinkColor = System.Drawing.Color.Teal
        Me.grdDatos.Name = "grdDatos"
        Me.grdDatos.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdDatos.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdDatos.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdDatos.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.hpAyuda.SetShowHelp(Me.grdDatos, CType(resources.GetObject("grdDatos.ShowHelp"), Boolean))
        '
        'pnGruHer
        '
        Me.pnGruHer.BackColor = System.Drawing.Color.White
        Me.pnGruHer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnGruHer.Controls.Add(Me.btFindPath)
        Me.pnGruHer.Controls.Add(Me.btDesWIN1)
        Me.pnGruHer.Controls.Add(Me.btCerrarWIN1)
        Me.pnGruHer.Controls.Add(Me.btConANT)
        Me.pnGruHer.Controls.Add(Me.btConSIG)
        Me.pnGruHer.Controls.Add(Me.ControlWIN1)
        Me.pnGruHer.Controls.Add(Me.PicTmp)
        Me.pnGruHer.Controls.Add(Me.PanCon0)
        Me.pnGruHer.Controls.Add(Me.PanCon4)
        Me.pnGruHer.Controls.Add(Me.PanCon1)
        Me.pnGruHer.Controls.Add(Me.PanCon3)
        Me.pnGruHer.Controls.Add(Me.PanCon2)
        Me.pnGruHer.Controls.Add(Me.pcFondHerr)
        resources.ApplyResources(Me.pnGruHer, "pnGruHer")
        Me.pnGruHer.Name = "pnGruHer"
        Me.hpAyuda.SetShowHelp(Me.pnGruHer, CType(resources.GetObject("pnGruHer.ShowHelp"), Boolean))
        '
        'btFindPath
        '
        resources.ApplyResources(Me.btFindPath, "btFindPath")
        Me.btFindPath.Name = "btFindPath"
        Me.hpAyuda.SetShowHelp(Me.btFindPath, CType(resources.GetObject("btFindPath.ShowHelp"), Boolean))
        Me.btFindPath.UseVisualStyleBackColor = True
        '
        'btDesWIN1
        '
        resources.ApplyResources(Me.btDesWIN1, "btDesWIN1")
        Me.btDesWIN1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btDesWIN1.ImageList = Me.IconCap
        Me.btDesWIN1.Name = "btDesWIN1"
        Me.hpAyuda.SetShowHelp(Me.btDesWIN1, CType(resources.GetObject("btDesWIN1.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btDesWIN1, resources.GetString("btDesWIN1.ToolTip"))
        '
        'btCerrarWIN1
        '
        resources.ApplyResources(Me.btCerrarWIN1, "btCerrarWIN1")
        Me.btCerrarWIN1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCerrarWIN1.ImageList = Me.IconCap
        Me.btCerrarWIN1.Name = "btCerrarWIN1"
        Me.hpAyuda.SetShowHelp(Me.btCerrarWIN1, CType(resources.GetObject("btCerrarWIN1.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCerrarWIN1, resources.GetString("btCerrarWIN1.ToolTip"))
        '
        'btConANT
        '
        resources.ApplyResources(Me.btConANT, "btConANT")
        Me.btConANT.BackColor = System.Drawing.Color.White
        Me.btConANT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btConANT.ImageList = Me.IconHer
        Me.btConANT.Name = "btConANT"
        Me.hpAyuda.SetShowHelp(Me.btConANT, CType(resources.GetObject("btConANT.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btConANT, resources.GetString("btConANT.ToolTip"))
        Me.btConANT.UseVisualStyleBackColor = False
        '
        'btConSIG
        '
        resources.ApplyResources(Me.btConSIG, "btConSIG")
        Me.btConSIG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btConSIG.ImageList = Me.IconHer
        Me.btConSIG.Name = "btConSIG"
        Me.hpAyuda.SetShowHelp(Me.btConSIG, CType(resources.GetObject("btConSIG.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btConSIG, resources.GetString("btConSIG.ToolTip"))
        '
        'ControlWIN1
        '
        Me.ControlWIN1.BackColor = System.Drawing.Color.RoyalBlue
        Me.ControlWIN1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.ControlWIN1, "ControlWIN1")
        Me.ControlWIN1.ForeColor = System.Drawing.Color.White
        Me.ControlWIN1.Name = "ControlWIN1"
        Me.hpAyuda.SetShowHelp(Me.ControlWIN1, CType(resources.GetObject("ControlWIN1.ShowHelp"), Boolean))
        '
        'PicTmp
        '
        Me.PicTmp.BackColor = System.Drawing.Color.White
        Me.PicTmp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.PicTmp, "PicTmp")
        Me.PicTmp.Name = "PicTmp"
        Me.hpAyuda.SetShowHelp(Me.PicTmp, CType(resources.GetObject("PicTmp.ShowHelp"), Boolean))
        Me.PicTmp.TabStop = False
        '
        'PanCon0
        '
        Me.PanCon0.BackColor = System.Drawing.Color.White
        Me.PanCon0.Controls.Add(Me.btExpFunVun)
        Me.PanCon0.Controls.Add(Me.btGrafPML)
        Me.PanCon0.Controls.Add(Me.btCalPer)
        Me.PanCon0.Controls.Add(Me.btAsisCAL)
        Me.PanCon0.Controls.Add(Me.btConfProy)
        Me.PanCon0.Controls.Add(Me.btAbrirProy)
        Me.PanCon0.Controls.Add(Me.btAbrirRiesgo)
        Me.PanCon0.Controls.Add(Me.btGuardarProy)
        Me.PanCon0.Controls.Add(Me.btCAPDESP)
        Me.PanCon0.Controls.Add(Me.gbParCalc)
        Me.PanCon0.Controls.Add(Me.gbProyDisp)
        Me.PanCon0.Controls.Add(Me.btCarProy)
        Me.PanCon0.Controls.Add(Me.btEliProy)
        Me.PanCon0.Controls.Add(Me.btNueProy)
        resources.ApplyResources(Me.PanCon0, "PanCon0")
        Me.PanCon0.Name = "PanCon0"
        Me.hpAyuda.SetShowHelp(Me.PanCon0, CType(resources.GetObject("PanCon0.ShowHelp"), Boolean))
        Me.PanCon0.Tag = "Proyecto CAPRA"
        '
        'btExpFunVun
        '
        Me.btExpFunVun.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btExpFunVun, "btExpFunVun")
        Me.btExpFunVun.ImageList = Me.IconCap
        Me.btExpFunVun.Name = "btExpFunVun"
        Me.hpAyuda.SetShowHelp(Me.btExpFunVun, CType(resources.GetObject("btExpFunVun.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btExpFunVun, resources.GetString("btExpFunVun.ToolTip"))
        '
        'btGrafPML
        '
        Me.btGrafPML.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btGrafPML, "btGrafPML")
        Me.btGrafPML.ImageList = Me.IconCap
        Me.btGrafPML.Name = "btGrafPML"
        Me.hpAyuda.SetShowHelp(Me.btGrafPML, CType(resources.GetObject("btGrafPML.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btGrafPML, resources.GetString("btGrafPML.ToolTip"))
        '
        'btCalPer
        '
        Me.btCalPer.BackColor = System.Drawing.Color.White
        Me.btCalPer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCalPer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btCalPer, "btCalPer")
        Me.btCalPer.ImageList = Me.IconHer
        Me.btCalPer.Name = "btCalPer"
        Me.hpAyuda.SetShowHelp(Me.btCalPer, CType(resources.GetObject("btCalPer.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCalPer, resources.GetString("btCalPer.ToolTip"))
        Me.btCalPer.UseVisualStyleBackColor = False
        '
        'btAsisCAL
        '
        Me.btAsisCAL.BackColor = System.Drawing.Color.White
        Me.btAsisCAL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btAsisCAL.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btAsisCAL, "btAsisCAL")
        Me.btAsisCAL.ImageList = Me.IconHer
        Me.btAsisCAL.Name = "btAsisCAL"
        Me.hpAyuda.SetShowHelp(Me.btAsisCAL, CType(resources.GetObject("btAsisCAL.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAsisCAL, resources.GetString("btAsisCAL.ToolTip"))
        Me.btAsisCAL.UseVisualStyleBackColor = False
        '
        'btConfProy
        '
        Me.btConfProy.BackColor = System.Drawing.Color.White
        Me.btConfProy.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btConfProy, "btConfProy")
        Me.btConfProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btConfProy.ImageList = Me.IconHer
        Me.btConfProy.Name = "btConfProy"
        Me.hpAyuda.SetShowHelp(Me.btConfProy, CType(resources.GetObject("btConfProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btConfProy, resources.GetString("btConfProy.ToolTip"))
        Me.btConfProy.UseVisualStyleBackColor = False
        '
        'btAbrirProy
        '
        Me.btAbrirProy.BackColor = System.Drawing.Color.White
        Me.btAbrirProy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btAbrirProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btAbrirProy, "btAbrirProy")
        Me.btAbrirProy.ImageList = Me.IconHer
        Me.btAbrirProy.Name = "btAbrirProy"
        Me.hpAyuda.SetShowHelp(Me.btAbrirProy, CType(resources.GetObject("btAbrirProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAbrirProy, resources.GetString("btAbrirProy.ToolTip"))
        Me.btAbrirProy.UseVisualStyleBackColor = False
        '
        'btAbrirRiesgo
        '
        Me.btAbrirRiesgo.BackColor = System.Drawing.Color.White
        Me.btAbrirRiesgo.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btAbrirRiesgo, "btAbrirRiesgo")
        Me.btAbrirRiesgo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btAbrirRiesgo.ImageList = Me.IconHer
        Me.btAbrirRiesgo.Name = "btAbrirRiesgo"
        Me.hpAyuda.SetShowHelp(Me.btAbrirRiesgo, CType(resources.GetObject("btAbrirRiesgo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAbrirRiesgo, resources.GetString("btAbrirRiesgo.ToolTip"))
        Me.btAbrirRiesgo.UseVisualStyleBackColor = False
        '
        'btGuardarProy
        '
        Me.btGuardarProy.BackColor = System.Drawing.Color.White
        Me.btGuardarProy.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btGuardarProy, "btGuardarProy")
        Me.btGuardarProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btGuardarProy.ImageList = Me.IconHer
        Me.btGuardarProy.Name = "btGuardarProy"
        Me.hpAyuda.SetShowHelp(Me.btGuardarProy, CType(resources.GetObject("btGuardarProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btGuardarProy, resources.GetString("btGuardarProy.ToolTip"))
        Me.btGuardarProy.UseVisualStyleBackColor = False
        '
        'btCAPDESP
        '
        Me.btCAPDESP.BackColor = System.Drawing.Color.White
        Me.btCAPDESP.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCAPDESP, "btCAPDESP")
        Me.btCAPDESP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btCAPDESP.ImageList = Me.IconHer
        Me.btCAPDESP.Name = "btCAPDESP"
        Me.hpAyuda.SetShowHelp(Me.btCAPDESP, CType(resources.GetObject("btCAPDESP.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCAPDESP, resources.GetString("btCAPDESP.ToolTip"))
        Me.btCAPDESP.UseVisualStyleBackColor = False
        '
        'gbParCalc
        '
        resources.ApplyResources(Me.gbParCalc, "gbParCalc")
        Me.gbParCalc.Controls.Add(Me.tvExpCal)
        Me.gbParCalc.Name = "gbParCalc"
        Me.hpAyuda.SetShowHelp(Me.gbParCalc, CType(resources.GetObject("gbParCalc.ShowHelp"), Boolean))
        Me.gbParCalc.TabStop = False
        '
        'tvExpCal
        '
        resources.ApplyResources(Me.tvExpCal, "tvExpCal")
        Me.tvExpCal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tvExpCal.HideSelection = False
        Me.tvExpCal.ImageList = Me.IconHer
        Me.tvExpCal.Name = "tvExpCal"
        Me.hpAyuda.SetShowHelp(Me.tvExpCal, CType(resources.GetObject("tvExpCal.ShowHelp"), Boolean))
        Me.tvExpCal.ShowNodeToolTips = True
        '
        'gbProyDisp
        '
        Me.gbProyDisp.Controls.Add(Me.tvExpProy)
        resources.ApplyResources(Me.gbProyDisp, "gbProyDisp")
        Me.gbProyDisp.Name = "gbProyDisp"
        Me.hpAyuda.SetShowHelp(Me.gbProyDisp, CType(resources.GetObject("gbProyDisp.ShowHelp"), Boolean))
        Me.gbProyDisp.TabStop = False
        '
        'tvExpProy
        '
        Me.tvExpProy.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.tvExpProy, "tvExpProy")
        Me.tvExpProy.HideSelection = False
        Me.tvExpProy.ImageList = Me.IconHer
        Me.tvExpProy.Name = "tvExpProy"
        Me.hpAyuda.SetShowHelp(Me.tvExpProy, CType(resources.GetObject("tvExpProy.ShowHelp"), Boolean))
        Me.tvExpProy.ShowNodeToolTips = True
        '
        'btCarProy
        '
        Me.btCarProy.BackColor = System.Drawing.Color.White
        Me.btCarProy.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCarProy, "btCarProy")
        Me.btCarProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btCarProy.ImageList = Me.IconHer
        Me.btCarProy.Name = "btCarProy"
        Me.hpAyuda.SetShowHelp(Me.btCarProy, CType(resources.GetObject("btCarProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCarProy, resources.GetString("btCarProy.ToolTip"))
        Me.btCarProy.UseVisualStyleBackColor = False
        '
        'btEliProy
        '
        Me.btEliProy.BackColor = System.Drawing.Color.White
        Me.btEliProy.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btEliProy, "btEliProy")
        Me.btEliProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btEliProy.ImageList = Me.IconHer
        Me.btEliProy.Name = "btEliProy"
        Me.hpAyuda.SetShowHelp(Me.btEliProy, CType(resources.GetObject("btEliProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btEliProy, resources.GetString("btEliProy.ToolTip"))
        Me.btEliProy.UseVisualStyleBackColor = False
        '
        'btNueProy
        '
        Me.btNueProy.BackColor = System.Drawing.Color.White
        Me.btNueProy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btNueProy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btNueProy, "btNueProy")
        Me.btNueProy.ImageList = Me.IconHer
        Me.btNueProy.Name = "btNueProy"
        Me.hpAyuda.SetShowHelp(Me.btNueProy, CType(resources.GetObject("btNueProy.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btNueProy, resources.GetString("btNueProy.ToolTip"))
        Me.btNueProy.UseVisualStyleBackColor = False
        '
        'PanCon4
        '
        Me.PanCon4.Controls.Add(Me.btGuaImaMulPar)
        Me.PanCon4.Controls.Add(Me.cbVisAME2)
        Me.PanCon4.Controls.Add(Me.gbGrafAme)
        Me.PanCon4.Controls.Add(Me.btCopGraAme)
        Me.PanCon4.Controls.Add(Me.btCopDatAme)
        Me.PanCon4.Controls.Add(Me.TempCopy)
        resources.ApplyResources(Me.PanCon4, "PanCon4")
        Me.PanCon4.Name = "PanCon4"
        Me.hpAyuda.SetShowHelp(Me.PanCon4, CType(resources.GetObject("PanCon4.ShowHelp"), Boolean))
        Me.PanCon4.Tag = "Visualización .AME"
        '
        'btGuaImaMulPar
        '
        Me.btGuaImaMulPar.BackColor = System.Drawing.Color.White
        Me.btGuaImaMulPar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btGuaImaMulPar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btGuaImaMulPar, "btGuaImaMulPar")
        Me.btGuaImaMulPar.ImageList = Me.IconHer
        Me.btGuaImaMulPar.Name = "btGuaImaMulPar"
        Me.hpAyuda.SetShowHelp(Me.btGuaImaMulPar, CType(resources.GetObject("btGuaImaMulPar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btGuaImaMulPar, resources.GetString("btGuaImaMulPar.ToolTip"))
        Me.btGuaImaMulPar.UseVisualStyleBackColor = True
        '
        'cbVisAME2
        '
        resources.ApplyResources(Me.cbVisAME2, "cbVisAME2")
        Me.cbVisAME2.BackColor = System.Drawing.Color.White
        Me.cbVisAME2.Checked = True
        Me.cbVisAME2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbVisAME2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVisAME2.ImageList = Me.IconHer
        Me.cbVisAME2.Name = "cbVisAME2"
        Me.hpAyuda.SetShowHelp(Me.cbVisAME2, CType(resources.GetObject("cbVisAME2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbVisAME2, resources.GetString("cbVisAME2.ToolTip"))
        Me.cbVisAME2.UseVisualStyleBackColor = False
        '
        'gbGrafAme
        '
        Me.gbGrafAme.Controls.Add(Me.btAniAme)
        Me.gbGrafAme.Controls.Add(Me.Label1)
        Me.gbGrafAme.Controls.Add(Me.btUbicar)
        Me.gbGrafAme.Controls.Add(Me.cbMomAMEGra)
        Me.gbGrafAme.Controls.Add(Me.cbArcAME)
        Me.gbGrafAme.Controls.Add(Me.btApliPunCal)
        Me.gbGrafAme.Controls.Add(Me.tbLatPunCal)
        Me.gbGrafAme.Controls.Add(Me.lbPRIN17)
        Me.gbGrafAme.Controls.Add(Me.tbLonPunCal)
        Me.gbGrafAme.Controls.Add(Me.lbPRIN16)
        Me.gbGrafAme.Controls.Add(Me.cbEscAME)
        Me.gbGrafAme.Controls.Add(Me.cbIntAME)
        Me.gbGrafAme.Controls.Add(Me.cbMomAME)
        Me.gbGrafAme.Controls.Add(Me.pbGrafEspectro)
        Me.gbGrafAme.Controls.Add(Me.cbEscAMEGra)
        Me.gbGrafAme.Controls.Add(Me.cbIntAMEGra)
        resources.ApplyResources(Me.gbGrafAme, "gbGrafAme")
        Me.gbGrafAme.Name = "gbGrafAme"
        Me.hpAyuda.SetShowHelp(Me.gbGrafAme, CType(resources.GetObject("gbGrafAme.ShowHelp"), Boolean))
        Me.gbGrafAme.TabStop = False
        '
        'btAniAme
        '
        Me.btAniAme.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btAniAme, "btAniAme")
        Me.btAniAme.Name = "btAniAme"
        Me.hpAyuda.SetShowHelp(Me.btAniAme, CType(resources.GetObject("btAniAme.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAniAme, resources.GetString("btAniAme.ToolTip"))
        Me.btAniAme.UseVisualStyleBackColor = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Name = "Label1"
        Me.hpAyuda.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'btUbicar
        '
        Me.btUbicar.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btUbicar, "btUbicar")
        Me.btUbicar.Name = "btUbicar"
        Me.hpAyuda.SetShowHelp(Me.btUbicar, CType(resources.GetObject("btUbicar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btUbicar, resources.GetString("btUbicar.ToolTip"))
        Me.btUbicar.UseVisualStyleBackColor = False
        '
        'cbMomAMEGra
        '
        resources.ApplyResources(Me.cbMomAMEGra, "cbMomAMEGra")
        Me.cbMomAMEGra.ForeColor = System.Drawing.SystemColors.Highlight
        Me.cbMomAMEGra.Name = "cbMomAMEGra"
        Me.hpAyuda.SetShowHelp(Me.cbMomAMEGra, CType(resources.GetObject("cbMomAMEGra.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbMomAMEGra, resources.GetString("cbMomAMEGra.ToolTip"))
        Me.cbMomAMEGra.UseVisualStyleBackColor = True
        '
        'cbArcAME
        '
        Me.cbArcAME.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbArcAME.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbArcAME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbArcAME, "cbArcAME")
        Me.cbArcAME.Name = "cbArcAME"
        Me.hpAyuda.SetShowHelp(Me.cbArcAME, CType(resources.GetObject("cbArcAME.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbArcAME, resources.GetString("cbArcAME.ToolTip"))
        '
        'btApliPunCal
        '
        Me.btApliPunCal.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btApliPunCal, "btApliPunCal")
        Me.btApliPunCal.Name = "btApliPunCal"
        Me.hpAyuda.SetShowHelp(Me.btApliPunCal, CType(resources.GetObject("btApliPunCal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btApliPunCal, resources.GetString("btApliPunCal.ToolTip"))
        Me.btApliPunCal.UseVisualStyleBackColor = False
        '
        'tbLatPunCal
        '
        resources.ApplyResources(Me.tbLatPunCal, "tbLatPunCal")
        Me.tbLatPunCal.Name = "tbLatPunCal"
        Me.hpAyuda.SetShowHelp(Me.tbLatPunCal, CType(resources.GetObject("tbLatPunCal.ShowHelp"), Boolean))
        '
        'lbPRIN17
        '
        resources.ApplyResources(Me.lbPRIN17, "lbPRIN17")
        Me.lbPRIN17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN17.Name = "lbPRIN17"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN17, CType(resources.GetObject("lbPRIN17.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.lbPRIN17, resources.GetString("lbPRIN17.ToolTip"))
        '
        'tbLonPunCal
        '
        resources.ApplyResources(Me.tbLonPunCal, "tbLonPunCal")
        Me.tbLonPunCal.Name = "tbLonPunCal"
        Me.hpAyuda.SetShowHelp(Me.tbLonPunCal, CType(resources.GetObject("tbLonPunCal.ShowHelp"), Boolean))
        '
        'lbPRIN16
        '
        resources.ApplyResources(Me.lbPRIN16, "lbPRIN16")
        Me.lbPRIN16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN16.Name = "lbPRIN16"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN16, CType(resources.GetObject("lbPRIN16.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.lbPRIN16, resources.GetString("lbPRIN16.ToolTip"))
        '
        'cbEscAME
        '
        Me.cbEscAME.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.cbEscAME, "cbEscAME")
        Me.cbEscAME.Name = "cbEscAME"
        Me.hpAyuda.SetShowHelp(Me.cbEscAME, CType(resources.GetObject("cbEscAME.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbEscAME, resources.GetString("cbEscAME.ToolTip"))
        '
        'cbIntAME
        '
        Me.cbIntAME.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbIntAME.Items.AddRange(New Object() {resources.GetString("cbIntAME.Items"), resources.GetString("cbIntAME.Items1")})
        resources.ApplyResources(Me.cbIntAME, "cbIntAME")
        Me.cbIntAME.Name = "cbIntAME"
        Me.hpAyuda.SetShowHelp(Me.cbIntAME, CType(resources.GetObject("cbIntAME.ShowHelp"), Boolean))
        '
        'cbMomAME
        '
        Me.cbMomAME.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbMomAME.Items.AddRange(New Object() {resources.GetString("cbMomAME.Items"), resources.GetString("cbMomAME.Items1")})
        resources.ApplyResources(Me.cbMomAME, "cbMomAME")
        Me.cbMomAME.Name = "cbMomAME"
        Me.hpAyuda.SetShowHelp(Me.cbMomAME, CType(resources.GetObject("cbMomAME.ShowHelp"), Boolean))
        '
        'pbGrafEspectro
        '
        Me.pbGrafEspectro.BackColor = System.Drawing.Color.White
        Me.pbGrafEspectro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbGrafEspectro.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.pbGrafEspectro, "pbGrafEspectro")
        Me.pbGrafEspectro.Name = "pbGrafEspectro"
        Me.hpAyuda.SetShowHelp(Me.pbGrafEspectro, CType(resources.GetObject("pbGrafEspectro.ShowHelp"), Boolean))
        Me.pbGrafEspectro.TabStop = False
        '
        'cbEscAMEGra
        '
        resources.ApplyResources(Me.cbEscAMEGra, "cbEscAMEGra")
        Me.cbEscAMEGra.Checked = True
        Me.cbEscAMEGra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbEscAMEGra.ForeColor = System.Drawing.SystemColors.Highlight
        Me.cbEscAMEGra.Name = "cbEscAMEGra"
        Me.hpAyuda.SetShowHelp(Me.cbEscAMEGra, CType(resources.GetObject("cbEscAMEGra.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbEscAMEGra, resources.GetString("cbEscAMEGra.ToolTip"))
        Me.cbEscAMEGra.UseVisualStyleBackColor = True
        '
        'cbIntAMEGra
        '
        resources.ApplyResources(Me.cbIntAMEGra, "cbIntAMEGra")
        Me.cbIntAMEGra.ForeColor = System.Drawing.SystemColors.Highlight
        Me.cbIntAMEGra.Name = "cbIntAMEGra"
        Me.hpAyuda.SetShowHelp(Me.cbIntAMEGra, CType(resources.GetObject("cbIntAMEGra.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbIntAMEGra, resources.GetString("cbIntAMEGra.ToolTip"))
        Me.cbIntAMEGra.UseVisualStyleBackColor = True
        '
        'btCopGraAme
        '
        Me.btCopGraAme.BackColor = System.Drawing.Color.White
        Me.btCopGraAme.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCopGraAme, "btCopGraAme")
        Me.btCopGraAme.ImageList = Me.IconHer
        Me.btCopGraAme.Name = "btCopGraAme"
        Me.hpAyuda.SetShowHelp(Me.btCopGraAme, CType(resources.GetObject("btCopGraAme.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCopGraAme, resources.GetString("btCopGraAme.ToolTip"))
        Me.btCopGraAme.UseVisualStyleBackColor = False
        '
        'btCopDatAme
        '
        Me.btCopDatAme.BackColor = System.Drawing.Color.White
        Me.btCopDatAme.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCopDatAme, "btCopDatAme")
        Me.btCopDatAme.ImageList = Me.IconHer
        Me.btCopDatAme.Name = "btCopDatAme"
        Me.hpAyuda.SetShowHelp(Me.btCopDatAme, CType(resources.GetObject("btCopDatAme.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCopDatAme, resources.GetString("btCopDatAme.ToolTip"))
        Me.btCopDatAme.UseVisualStyleBackColor = False
        '
        'TempCopy
        '
        Me.TempCopy.BackColor = System.Drawing.Color.White
        Me.TempCopy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.TempCopy, "TempCopy")
        Me.TempCopy.Name = "TempCopy"
        Me.hpAyuda.SetShowHelp(Me.TempCopy, CType(resources.GetObject("TempCopy.ShowHelp"), Boolean))
        Me.TempCopy.TabStop = False
        '
        'PanCon1
        '
        resources.ApplyResources(Me.PanCon1, "PanCon1")
        Me.PanCon1.Controls.Add(Me.btConProp)
        Me.PanCon1.Controls.Add(Me.lblPropied)
        Me.PanCon1.Controls.Add(Me.btZoomCapa)
        Me.PanCon1.Controls.Add(Me.cbVisAME1)
        Me.PanCon1.Controls.Add(Me.btLoadCap)
        Me.PanCon1.Controls.Add(Me.btCamVisCap)
        Me.PanCon1.Controls.Add(Me.btCapDown)
        Me.PanCon1.Controls.Add(Me.btCapUp)
        Me.PanCon1.Controls.Add(Me.btElimCapa)
        Me.PanCon1.Controls.Add(Me.ArbolCapas)
        Me.PanCon1.Controls.Add(Me.gbPropVisual)
        Me.PanCon1.Controls.Add(Me.pgPropVisual)
        Me.PanCon1.Name = "PanCon1"
        Me.hpAyuda.SetShowHelp(Me.PanCon1, CType(resources.GetObject("PanCon1.ShowHelp"), Boolean))
        Me.PanCon1.Tag = "Visualización"
        '
        'btConProp
        '
        Me.btConProp.BackColor = System.Drawing.Color.White
        Me.btConProp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btConProp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btConProp, "btConProp")
        Me.btConProp.ImageList = Me.IconCap
        Me.btConProp.Name = "btConProp"
        Me.hpAyuda.SetShowHelp(Me.btConProp, CType(resources.GetObject("btConProp.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btConProp, resources.GetString("btConProp.ToolTip"))
        Me.btConProp.UseVisualStyleBackColor = False
        '
        'lblPropied
        '
        Me.lblPropied.BackColor = System.Drawing.Color.White
        Me.lblPropied.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblPropied, "lblPropied")
        Me.lblPropied.ForeColor = System.Drawing.Color.Navy
        Me.lblPropied.Name = "lblPropied"
        Me.hpAyuda.SetShowHelp(Me.lblPropied, CType(resources.GetObject("lblPropied.ShowHelp"), Boolean))
        '
        'btZoomCapa
        '
        Me.btZoomCapa.BackColor = System.Drawing.Color.White
        Me.btZoomCapa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btZoomCapa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btZoomCapa, "btZoomCapa")
        Me.btZoomCapa.ImageList = Me.IconHer
        Me.btZoomCapa.Name = "btZoomCapa"
        Me.hpAyuda.SetShowHelp(Me.btZoomCapa, CType(resources.GetObject("btZoomCapa.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btZoomCapa, resources.GetString("btZoomCapa.ToolTip"))
        Me.btZoomCapa.UseVisualStyleBackColor = False
        '
        'cbVisAME1
        '
        resources.ApplyResources(Me.cbVisAME1, "cbVisAME1")
        Me.cbVisAME1.BackColor = System.Drawing.Color.White
        Me.cbVisAME1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVisAME1.ImageList = Me.IconHer
        Me.cbVisAME1.Name = "cbVisAME1"
        Me.hpAyuda.SetShowHelp(Me.cbVisAME1, CType(resources.GetObject("cbVisAME1.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbVisAME1, resources.GetString("cbVisAME1.ToolTip"))
        Me.cbVisAME1.UseVisualStyleBackColor = False
        '
        'btLoadCap
        '
        Me.btLoadCap.BackColor = System.Drawing.Color.White
        Me.btLoadCap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btLoadCap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btLoadCap, "btLoadCap")
        Me.btLoadCap.ImageList = Me.IconHer
        Me.btLoadCap.Name = "btLoadCap"
        Me.hpAyuda.SetShowHelp(Me.btLoadCap, CType(resources.GetObject("btLoadCap.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btLoadCap, resources.GetString("btLoadCap.ToolTip"))
        Me.btLoadCap.UseVisualStyleBackColor = False
        '
        'btCamVisCap
        '
        Me.btCamVisCap.BackColor = System.Drawing.Color.White
        Me.btCamVisCap.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCamVisCap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btCamVisCap, "btCamVisCap")
        Me.btCamVisCap.ImageList = Me.IconCap
        Me.btCamVisCap.Name = "btCamVisCap"
        Me.hpAyuda.SetShowHelp(Me.btCamVisCap, CType(resources.GetObject("btCamVisCap.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCamVisCap, resources.GetString("btCamVisCap.ToolTip"))
        Me.btCamVisCap.UseVisualStyleBackColor = False
        '
        'btCapDown
        '
        Me.btCapDown.BackColor = System.Drawing.Color.White
        Me.btCapDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCapDown.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btCapDown, "btCapDown")
        Me.btCapDown.ImageList = Me.IconCap
        Me.btCapDown.Name = "btCapDown"
        Me.hpAyuda.SetShowHelp(Me.btCapDown, CType(resources.GetObject("btCapDown.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCapDown, resources.GetString("btCapDown.ToolTip"))
        Me.btCapDown.UseVisualStyleBackColor = False
        '
        'btCapUp
        '
        Me.btCapUp.BackColor = System.Drawing.Color.White
        Me.btCapUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btCapUp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btCapUp, "btCapUp")
        Me.btCapUp.ImageList = Me.IconCap
        Me.btCapUp.Name = "btCapUp"
        Me.hpAyuda.SetShowHelp(Me.btCapUp, CType(resources.GetObject("btCapUp.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btCapUp, resources.GetString("btCapUp.ToolTip"))
        Me.btCapUp.UseVisualStyleBackColor = False
        '
        'btElimCapa
        '
        Me.btElimCapa.BackColor = System.Drawing.Color.White
        Me.btElimCapa.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btElimCapa.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btElimCapa, "btElimCapa")
        Me.btElimCapa.ImageList = Me.IconCap
        Me.btElimCapa.Name = "btElimCapa"
        Me.hpAyuda.SetShowHelp(Me.btElimCapa, CType(resources.GetObject("btElimCapa.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btElimCapa, resources.GetString("btElimCapa.ToolTip"))
        Me.btElimCapa.UseVisualStyleBackColor = False
        '
        'ArbolCapas
        '
        Me.ArbolCapas.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.ArbolCapas, "ArbolCapas")
        Me.ArbolCapas.HideSelection = False
        Me.ArbolCapas.ImageList = Me.IconCap
        Me.ArbolCapas.Name = "ArbolCapas"
        Me.hpAyuda.SetShowHelp(Me.ArbolCapas, CType(resources.GetObject("ArbolCapas.ShowHelp"), Boolean))
        Me.ArbolCapas.ShowNodeToolTips = True
        '
        'gbPropVisual
        '
        resources.ApplyResources(Me.gbPropVisual, "gbPropVisual")
        Me.gbPropVisual.Name = "gbPropVisual"
        Me.hpAyuda.SetShowHelp(Me.gbPropVisual, CType(resources.GetObject("gbPropVisual.ShowHelp"), Boolean))
        Me.gbPropVisual.TabStop = False
        '
        'pgPropVisual
        '
        resources.ApplyResources(Me.pgPropVisual, "pgPropVisual")
        Me.pgPropVisual.BackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pgPropVisual.CommandsBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pgPropVisual.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pgPropVisual.HelpBackColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pgPropVisual.LineColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.pgPropVisual.Name = "pgPropVisual"
        Me.hpAyuda.SetShowHelp(Me.pgPropVisual, CType(resources.GetObject("pgPropVisual.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.pgPropVisual, resources.GetString("pgPropVisual.ToolTip"))
        Me.pgPropVisual.ViewBackColor = System.Drawing.Color.White
        '
        'PanCon3
        '
        Me.PanCon3.Controls.Add(Me.btGuaVarEst)
        Me.PanCon3.Controls.Add(Me.gbEstad)
        Me.PanCon3.Controls.Add(Me.CopDatEst)
        Me.PanCon3.Controls.Add(Me.CopGrafEst)
        resources.ApplyResources(Me.PanCon3, "PanCon3")
        Me.PanCon3.Name = "PanCon3"
        Me.hpAyuda.SetShowHelp(Me.PanCon3, CType(resources.GetObject("PanCon3.ShowHelp"), Boolean))
        Me.PanCon3.Tag = "Estadistica"
        '
        'btGuaVarEst
        '
        Me.btGuaVarEst.BackColor = System.Drawing.Color.White
        Me.btGuaVarEst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btGuaVarEst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btGuaVarEst, "btGuaVarEst")
        Me.btGuaVarEst.ImageList = Me.IconHer
        Me.btGuaVarEst.Name = "btGuaVarEst"
        Me.hpAyuda.SetShowHelp(Me.btGuaVarEst, CType(resources.GetObject("btGuaVarEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btGuaVarEst, resources.GetString("btGuaVarEst.ToolTip"))
        Me.btGuaVarEst.UseVisualStyleBackColor = True
        '
        'gbEstad
        '
        Me.gbEstad.Controls.Add(Me.btRedGraEst)
        Me.gbEstad.Controls.Add(Me.cbTablasDisp2)
        Me.gbEstad.Controls.Add(Me.txMaxEst)
        Me.gbEstad.Controls.Add(Me.txPromEst)
        Me.gbEstad.Controls.Add(Me.lbTabAna)
        Me.gbEstad.Controls.Add(Me.txDesEst)
        Me.gbEstad.Controls.Add(Me.lbPRIN6)
        Me.gbEstad.Controls.Add(Me.lbPRIN5)
        Me.gbEstad.Controls.Add(Me.txMinEst)
        Me.gbEstad.Controls.Add(Me.lbPRIN4)
        Me.gbEstad.Controls.Add(Me.lbPRIN3)
        Me.gbEstad.Controls.Add(Me.cbVarAna)
        Me.gbEstad.Controls.Add(Me.lbVarAna)
        Me.gbEstad.Controls.Add(Me.AutoRango)
        Me.gbEstad.Controls.Add(Me.NumClases)
        Me.gbEstad.Controls.Add(Me.pbGrafEst)
        resources.ApplyResources(Me.gbEstad, "gbEstad")
        Me.gbEstad.Name = "gbEstad"
        Me.hpAyuda.SetShowHelp(Me.gbEstad, CType(resources.GetObject("gbEstad.ShowHelp"), Boolean))
        Me.gbEstad.TabStop = False
        '
        'btRedGraEst
        '
        Me.btRedGraEst.BackColor = System.Drawing.Color.White
        Me.btRedGraEst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btRedGraEst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btRedGraEst, "btRedGraEst")
        Me.btRedGraEst.ImageList = Me.IconHer
        Me.btRedGraEst.Name = "btRedGraEst"
        Me.hpAyuda.SetShowHelp(Me.btRedGraEst, CType(resources.GetObject("btRedGraEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btRedGraEst, resources.GetString("btRedGraEst.ToolTip"))
        Me.btRedGraEst.UseVisualStyleBackColor = False
        '
        'cbTablasDisp2
        '
        Me.cbTablasDisp2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTablasDisp2, "cbTablasDisp2")
        Me.cbTablasDisp2.Name = "cbTablasDisp2"
        Me.hpAyuda.SetShowHelp(Me.cbTablasDisp2, CType(resources.GetObject("cbTablasDisp2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbTablasDisp2, resources.GetString("cbTablasDisp2.ToolTip"))
        '
        'txMaxEst
        '
        resources.ApplyResources(Me.txMaxEst, "txMaxEst")
        Me.txMaxEst.Name = "txMaxEst"
        Me.txMaxEst.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.txMaxEst, CType(resources.GetObject("txMaxEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.txMaxEst, resources.GetString("txMaxEst.ToolTip"))
        '
        'txPromEst
        '
        resources.ApplyResources(Me.txPromEst, "txPromEst")
        Me.txPromEst.Name = "txPromEst"
        Me.txPromEst.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.txPromEst, CType(resources.GetObject("txPromEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.txPromEst, resources.GetString("txPromEst.ToolTip"))
        '
        'lbTabAna
        '
        Me.lbTabAna.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbTabAna, "lbTabAna")
        Me.lbTabAna.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbTabAna.Name = "lbTabAna"
        Me.hpAyuda.SetShowHelp(Me.lbTabAna, CType(resources.GetObject("lbTabAna.ShowHelp"), Boolean))
        '
        'txDesEst
        '
        resources.ApplyResources(Me.txDesEst, "txDesEst")
        Me.txDesEst.Name = "txDesEst"
        Me.txDesEst.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.txDesEst, CType(resources.GetObject("txDesEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.txDesEst, resources.GetString("txDesEst.ToolTip"))
        '
        'lbPRIN6
        '
        resources.ApplyResources(Me.lbPRIN6, "lbPRIN6")
        Me.lbPRIN6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN6.Name = "lbPRIN6"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN6, CType(resources.GetObject("lbPRIN6.ShowHelp"), Boolean))
        '
        'lbPRIN5
        '
        resources.ApplyResources(Me.lbPRIN5, "lbPRIN5")
        Me.lbPRIN5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN5.Name = "lbPRIN5"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN5, CType(resources.GetObject("lbPRIN5.ShowHelp"), Boolean))
        '
        'txMinEst
        '
        resources.ApplyResources(Me.txMinEst, "txMinEst")
        Me.txMinEst.Name = "txMinEst"
        Me.txMinEst.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.txMinEst, CType(resources.GetObject("txMinEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.txMinEst, resources.GetString("txMinEst.ToolTip"))
        '
        'lbPRIN4
        '
        resources.ApplyResources(Me.lbPRIN4, "lbPRIN4")
        Me.lbPRIN4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN4.Name = "lbPRIN4"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN4, CType(resources.GetObject("lbPRIN4.ShowHelp"), Boolean))
        '
        'lbPRIN3
        '
        resources.ApplyResources(Me.lbPRIN3, "lbPRIN3")
        Me.lbPRIN3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbPRIN3.Name = "lbPRIN3"
        Me.hpAyuda.SetShowHelp(Me.lbPRIN3, CType(resources.GetObject("lbPRIN3.ShowHelp"), Boolean))
        '
        'cbVarAna
        '
        Me.cbVarAna.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbVarAna, "cbVarAna")
        Me.cbVarAna.Name = "cbVarAna"
        Me.hpAyuda.SetShowHelp(Me.cbVarAna, CType(resources.GetObject("cbVarAna.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbVarAna, resources.GetString("cbVarAna.ToolTip"))
        '
        'lbVarAna
        '
        Me.lbVarAna.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbVarAna, "lbVarAna")
        Me.lbVarAna.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbVarAna.Name = "lbVarAna"
        Me.hpAyuda.SetShowHelp(Me.lbVarAna, CType(resources.GetObject("lbVarAna.ShowHelp"), Boolean))
        '
        'AutoRango
        '
        Me.AutoRango.Checked = True
        Me.AutoRango.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.AutoRango, "AutoRango")
        Me.AutoRango.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AutoRango.Name = "AutoRango"
        Me.hpAyuda.SetShowHelp(Me.AutoRango, CType(resources.GetObject("AutoRango.ShowHelp"), Boolean))
        '
        'NumClases
        '
        resources.ApplyResources(Me.NumClases, "NumClases")
        Me.NumClases.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumClases.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NumClases.Name = "NumClases"
        Me.hpAyuda.SetShowHelp(Me.NumClases, CType(resources.GetObject("NumClases.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.NumClases, resources.GetString("NumClases.ToolTip"))
        Me.NumClases.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'pbGrafEst
        '
        Me.pbGrafEst.BackColor = System.Drawing.Color.White
        Me.pbGrafEst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbGrafEst.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.pbGrafEst, "pbGrafEst")
        Me.pbGrafEst.Name = "pbGrafEst"
        Me.hpAyuda.SetShowHelp(Me.pbGrafEst, CType(resources.GetObject("pbGrafEst.ShowHelp"), Boolean))
        Me.pbGrafEst.TabStop = False
        Me.ttMensaje.SetToolTip(Me.pbGrafEst, resources.GetString("pbGrafEst.ToolTip"))
        '
        'CopDatEst
        '
        Me.CopDatEst.BackColor = System.Drawing.Color.White
        Me.CopDatEst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CopDatEst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.CopDatEst, "CopDatEst")
        Me.CopDatEst.ImageList = Me.IconHer
        Me.CopDatEst.Name = "CopDatEst"
        Me.hpAyuda.SetShowHelp(Me.CopDatEst, CType(resources.GetObject("CopDatEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.CopDatEst, resources.GetString("CopDatEst.ToolTip"))
        Me.CopDatEst.UseVisualStyleBackColor = False
        '
        'CopGrafEst
        '
        Me.CopGrafEst.BackColor = System.Drawing.Color.White
        Me.CopGrafEst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CopGrafEst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.CopGrafEst, "CopGrafEst")
        Me.CopGrafEst.ImageList = Me.IconHer
        Me.CopGrafEst.Name = "CopGrafEst"
        Me.hpAyuda.SetShowHelp(Me.CopGrafEst, CType(resources.GetObject("CopGrafEst.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.CopGrafEst, resources.GetString("CopGrafEst.ToolTip"))
        Me.CopGrafEst.UseVisualStyleBackColor = False
        '
        'PanCon2
        '
        Me.PanCon2.Controls.Add(Me.btBuscar)
        Me.PanCon2.Controls.Add(Me.btSelCir)
        Me.PanCon2.Controls.Add(Me.btSelRec)
        Me.PanCon2.Controls.Add(Me.btRedVisAerea)
        Me.PanCon2.Controls.Add(Me.btEliPar)
        Me.PanCon2.Controls.Add(Me.chActFiltro)
        Me.PanCon2.Controls.Add(Me.btSigReg)
        Me.PanCon2.Controls.Add(Me.btAntReg)
        Me.PanCon2.Controls.Add(Me.GroupBox1)
        Me.PanCon2.Controls.Add(Me.GruPar)
        Me.PanCon2.Controls.Add(Me.pbVisAerea)
        Me.PanCon2.Controls.Add(Me.chAerCord)
        Me.PanCon2.Controls.Add(Me.chAerMover)
        Me.PanCon2.Controls.Add(Me.chAerZoom)
        resources.ApplyResources(Me.PanCon2, "PanCon2")
        Me.PanCon2.Name = "PanCon2"
        Me.hpAyuda.SetShowHelp(Me.PanCon2, CType(resources.GetObject("PanCon2.ShowHelp"), Boolean))
        Me.PanCon2.Tag = "Busqueda"
        '
        'btBuscar
        '
        Me.btBuscar.BackColor = System.Drawing.Color.White
        Me.btBuscar.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btBuscar, "btBuscar")
        Me.btBuscar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btBuscar.ImageList = Me.IconHer
        Me.btBuscar.Name = "btBuscar"
        Me.hpAyuda.SetShowHelp(Me.btBuscar, CType(resources.GetObject("btBuscar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btBuscar, resources.GetString("btBuscar.ToolTip"))
        Me.btBuscar.UseVisualStyleBackColor = False
        '
        'btSelCir
        '
        Me.btSelCir.BackColor = System.Drawing.Color.White
        Me.btSelCir.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btSelCir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btSelCir, "btSelCir")
        Me.btSelCir.ImageList = Me.IconCap
        Me.btSelCir.Name = "btSelCir"
        Me.hpAyuda.SetShowHelp(Me.btSelCir, CType(resources.GetObject("btSelCir.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btSelCir, resources.GetString("btSelCir.ToolTip"))
        Me.btSelCir.UseVisualStyleBackColor = False
        '
        'btSelRec
        '
        Me.btSelRec.BackColor = System.Drawing.Color.White
        Me.btSelRec.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btSelRec.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btSelRec, "btSelRec")
        Me.btSelRec.ImageList = Me.IconCap
        Me.btSelRec.Name = "btSelRec"
        Me.hpAyuda.SetShowHelp(Me.btSelRec, CType(resources.GetObject("btSelRec.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btSelRec, resources.GetString("btSelRec.ToolTip"))
        Me.btSelRec.UseVisualStyleBackColor = False
        '
        'btRedVisAerea
        '
        Me.btRedVisAerea.BackColor = System.Drawing.Color.White
        Me.btRedVisAerea.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btRedVisAerea.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btRedVisAerea, "btRedVisAerea")
        Me.btRedVisAerea.ImageList = Me.IconHer
        Me.btRedVisAerea.Name = "btRedVisAerea"
        Me.hpAyuda.SetShowHelp(Me.btRedVisAerea, CType(resources.GetObject("btRedVisAerea.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btRedVisAerea, resources.GetString("btRedVisAerea.ToolTip"))
        Me.btRedVisAerea.UseVisualStyleBackColor = False
        '
        'btEliPar
        '
        Me.btEliPar.BackColor = System.Drawing.Color.White
        Me.btEliPar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btEliPar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btEliPar, "btEliPar")
        Me.btEliPar.ImageList = Me.IconCap
        Me.btEliPar.Name = "btEliPar"
        Me.hpAyuda.SetShowHelp(Me.btEliPar, CType(resources.GetObject("btEliPar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btEliPar, resources.GetString("btEliPar.ToolTip"))
        Me.btEliPar.UseVisualStyleBackColor = False
        '
        'chActFiltro
        '
        resources.ApplyResources(Me.chActFiltro, "chActFiltro")
        Me.chActFiltro.BackColor = System.Drawing.Color.White
        Me.chActFiltro.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chActFiltro.ImageList = Me.IconCap
        Me.chActFiltro.Name = "chActFiltro"
        Me.hpAyuda.SetShowHelp(Me.chActFiltro, CType(resources.GetObject("chActFiltro.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.chActFiltro, resources.GetString("chActFiltro.ToolTip"))
        Me.chActFiltro.UseVisualStyleBackColor = False
        '
        'btSigReg
        '
        Me.btSigReg.BackColor = System.Drawing.Color.White
        Me.btSigReg.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btSigReg, "btSigReg")
        Me.btSigReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btSigReg.ImageList = Me.IconHer
        Me.btSigReg.Name = "btSigReg"
        Me.hpAyuda.SetShowHelp(Me.btSigReg, CType(resources.GetObject("btSigReg.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btSigReg, resources.GetString("btSigReg.ToolTip"))
        Me.btSigReg.UseVisualStyleBackColor = False
        '
        'btAntReg
        '
        Me.btAntReg.BackColor = System.Drawing.Color.White
        Me.btAntReg.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btAntReg, "btAntReg")
        Me.btAntReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        Me.btAntReg.ImageList = Me.IconHer
        Me.btAntReg.Name = "btAntReg"
        Me.hpAyuda.SetShowHelp(Me.btAntReg, CType(resources.GetObject("btAntReg.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAntReg, resources.GetString("btAntReg.ToolTip"))
        Me.btAntReg.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lbFiltLista)
        Me.GroupBox1.Controls.Add(Me.cbTablasDisp3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.btFilAgre)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.rbTipFil2)
        Me.GroupBox1.Controls.Add(Me.rbTipFil1)
        Me.GroupBox1.Controls.Add(Me.cbOpeFIL)
        Me.GroupBox1.Controls.Add(Me.lbOpeFIL)
        Me.GroupBox1.Controls.Add(Me.cbParFIL)
        Me.GroupBox1.Controls.Add(Me.lbParFIL)
        Me.GroupBox1.Controls.Add(Me.tbValFilt)
        Me.GroupBox1.Name = "GroupBox1"
        Me.hpAyuda.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'lbFiltLista
        '
        resources.ApplyResources(Me.lbFiltLista, "lbFiltLista")
        Me.lbFiltLista.FormattingEnabled = True
        Me.lbFiltLista.Name = "lbFiltLista"
        Me.hpAyuda.SetShowHelp(Me.lbFiltLista, CType(resources.GetObject("lbFiltLista.ShowHelp"), Boolean))
        '
        'cbTablasDisp3
        '
        Me.cbTablasDisp3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTablasDisp3, "cbTablasDisp3")
        Me.cbTablasDisp3.Name = "cbTablasDisp3"
        Me.hpAyuda.SetShowHelp(Me.cbTablasDisp3, CType(resources.GetObject("cbTablasDisp3.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbTablasDisp3, resources.GetString("cbTablasDisp3.ToolTip"))
        '
        'Label5
        '
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label5.Name = "Label5"
        Me.hpAyuda.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'btFilAgre
        '
        Me.btFilAgre.BackColor = System.Drawing.Color.White
        Me.btFilAgre.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btFilAgre, "btFilAgre")
        Me.btFilAgre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.btFilAgre.Name = "btFilAgre"
        Me.hpAyuda.SetShowHelp(Me.btFilAgre, CType(resources.GetObject("btFilAgre.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btFilAgre, resources.GetString("btFilAgre.ToolTip"))
        Me.btFilAgre.UseVisualStyleBackColor = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Name = "Label3"
        Me.hpAyuda.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'rbTipFil2
        '
        resources.ApplyResources(Me.rbTipFil2, "rbTipFil2")
        Me.rbTipFil2.Name = "rbTipFil2"
        Me.hpAyuda.SetShowHelp(Me.rbTipFil2, CType(resources.GetObject("rbTipFil2.ShowHelp"), Boolean))
        Me.rbTipFil2.UseVisualStyleBackColor = True
        '
        'rbTipFil1
        '
        resources.ApplyResources(Me.rbTipFil1, "rbTipFil1")
        Me.rbTipFil1.Checked = True
        Me.rbTipFil1.Name = "rbTipFil1"
        Me.hpAyuda.SetShowHelp(Me.rbTipFil1, CType(resources.GetObject("rbTipFil1.ShowHelp"), Boolean))
        Me.rbTipFil1.TabStop = True
        Me.rbTipFil1.UseVisualStyleBackColor = True
        '
        'cbOpeFIL
        '
        resources.ApplyResources(Me.cbOpeFIL, "cbOpeFIL")
        Me.cbOpeFIL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbOpeFIL.Items.AddRange(New Object() {resources.GetString("cbOpeFIL.Items"), resources.GetString("cbOpeFIL.Items1"), resources.GetString("cbOpeFIL.Items2"), resources.GetString("cbOpeFIL.Items3"), resources.GetString("cbOpeFIL.Items4")})
        Me.cbOpeFIL.Name = "cbOpeFIL"
        Me.hpAyuda.SetShowHelp(Me.cbOpeFIL, CType(resources.GetObject("cbOpeFIL.ShowHelp"), Boolean))
        Me.cbOpeFIL.Sorted = True
        '
        'lbOpeFIL
        '
        Me.lbOpeFIL.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbOpeFIL, "lbOpeFIL")
        Me.lbOpeFIL.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbOpeFIL.Name = "lbOpeFIL"
        Me.hpAyuda.SetShowHelp(Me.lbOpeFIL, CType(resources.GetObject("lbOpeFIL.ShowHelp"), Boolean))
        '
        'cbParFIL
        '
        resources.ApplyResources(Me.cbParFIL, "cbParFIL")
        Me.cbParFIL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParFIL.Name = "cbParFIL"
        Me.hpAyuda.SetShowHelp(Me.cbParFIL, CType(resources.GetObject("cbParFIL.ShowHelp"), Boolean))
        '
        'lbParFIL
        '
        Me.lbParFIL.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbParFIL, "lbParFIL")
        Me.lbParFIL.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbParFIL.Name = "lbParFIL"
        Me.hpAyuda.SetShowHelp(Me.lbParFIL, CType(resources.GetObject("lbParFIL.ShowHelp"), Boolean))
        '
        'tbValFilt
        '
        resources.ApplyResources(Me.tbValFilt, "tbValFilt")
        Me.tbValFilt.Name = "tbValFilt"
        Me.hpAyuda.SetShowHelp(Me.tbValFilt, CType(resources.GetObject("tbValFilt.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbValFilt, resources.GetString("tbValFilt.ToolTip"))
        '
        'GruPar
        '
        Me.GruPar.Controls.Add(Me.cbTablasDisp1)
        Me.GruPar.Controls.Add(Me.cbComBUS)
        Me.GruPar.Controls.Add(Me.lbComBUS)
        Me.GruPar.Controls.Add(Me.cbParBus)
        Me.GruPar.Controls.Add(Me.Label4)
        Me.GruPar.Controls.Add(Me.lbParBus)
        Me.GruPar.Controls.Add(Me.txBusCri)
        Me.GruPar.Controls.Add(Me.lbCriBUS)
        resources.ApplyResources(Me.GruPar, "GruPar")
        Me.GruPar.Name = "GruPar"
        Me.hpAyuda.SetShowHelp(Me.GruPar, CType(resources.GetObject("GruPar.ShowHelp"), Boolean))
        Me.GruPar.TabStop = False
        '
        'cbTablasDisp1
        '
        Me.cbTablasDisp1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTablasDisp1, "cbTablasDisp1")
        Me.cbTablasDisp1.Name = "cbTablasDisp1"
        Me.hpAyuda.SetShowHelp(Me.cbTablasDisp1, CType(resources.GetObject("cbTablasDisp1.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbTablasDisp1, resources.GetString("cbTablasDisp1.ToolTip"))
        '
        'cbComBUS
        '
        resources.ApplyResources(Me.cbComBUS, "cbComBUS")
        Me.cbComBUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbComBUS.Items.AddRange(New Object() {resources.GetString("cbComBUS.Items"), resources.GetString("cbComBUS.Items1"), resources.GetString("cbComBUS.Items2"), resources.GetString("cbComBUS.Items3"), resources.GetString("cbComBUS.Items4")})
        Me.cbComBUS.Name = "cbComBUS"
        Me.hpAyuda.SetShowHelp(Me.cbComBUS, CType(resources.GetObject("cbComBUS.ShowHelp"), Boolean))
        Me.cbComBUS.Sorted = True
        '
        'lbComBUS
        '
        Me.lbComBUS.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbComBUS, "lbComBUS")
        Me.lbComBUS.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbComBUS.Name = "lbComBUS"
        Me.hpAyuda.SetShowHelp(Me.lbComBUS, CType(resources.GetObject("lbComBUS.ShowHelp"), Boolean))
        '
        'cbParBus
        '
        resources.ApplyResources(Me.cbParBus, "cbParBus")
        Me.cbParBus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParBus.Name = "cbParBus"
        Me.hpAyuda.SetShowHelp(Me.cbParBus, CType(resources.GetObject("cbParBus.ShowHelp"), Boolean))
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label4.Name = "Label4"
        Me.hpAyuda.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'lbParBus
        '
        Me.lbParBus.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbParBus, "lbParBus")
        Me.lbParBus.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbParBus.Name = "lbParBus"
        Me.hpAyuda.SetShowHelp(Me.lbParBus, CType(resources.GetObject("lbParBus.ShowHelp"), Boolean))
        '
        'txBusCri
        '
        resources.ApplyResources(Me.txBusCri, "txBusCri")
        Me.txBusCri.Name = "txBusCri"
        Me.hpAyuda.SetShowHelp(Me.txBusCri, CType(resources.GetObject("txBusCri.ShowHelp"), Boolean))
        '
        'lbCriBUS
        '
        resources.ApplyResources(Me.lbCriBUS, "lbCriBUS")
        Me.lbCriBUS.Name = "lbCriBUS"
        Me.hpAyuda.SetShowHelp(Me.lbCriBUS, CType(resources.GetObject("lbCriBUS.ShowHelp"), Boolean))
        '
        'pbVisAerea
        '
        Me.pbVisAerea.BackColor = System.Drawing.Color.White
        Me.pbVisAerea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbVisAerea.Cursor = System.Windows.Forms.Cursors.Arrow
        resources.ApplyResources(Me.pbVisAerea, "pbVisAerea")
        Me.pbVisAerea.Name = "pbVisAerea"
        Me.hpAyuda.SetShowHelp(Me.pbVisAerea, CType(resources.GetObject("pbVisAerea.ShowHelp"), Boolean))
        Me.pbVisAerea.TabStop = False
        '
        'chAerCord
        '
        resources.ApplyResources(Me.chAerCord, "chAerCord")
        Me.chAerCord.BackColor = System.Drawing.Color.White
        Me.chAerCord.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chAerCord.ImageList = Me.IconCap
        Me.chAerCord.Name = "chAerCord"
        Me.hpAyuda.SetShowHelp(Me.chAerCord, CType(resources.GetObject("chAerCord.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.chAerCord, resources.GetString("chAerCord.ToolTip"))
        Me.chAerCord.UseVisualStyleBackColor = False
        '
        'chAerMover
        '
        resources.ApplyResources(Me.chAerMover, "chAerMover")
        Me.chAerMover.BackColor = System.Drawing.Color.White
        Me.chAerMover.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chAerMover.ImageList = Me.IconCap
        Me.chAerMover.Name = "chAerMover"
        Me.hpAyuda.SetShowHelp(Me.chAerMover, CType(resources.GetObject("chAerMover.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.chAerMover, resources.GetString("chAerMover.ToolTip"))
        Me.chAerMover.UseVisualStyleBackColor = False
        '
        'chAerZoom
        '
        resources.ApplyResources(Me.chAerZoom, "chAerZoom")
        Me.chAerZoom.BackColor = System.Drawing.Color.White
        Me.chAerZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chAerZoom.ImageList = Me.IconHer
        Me.chAerZoom.Name = "chAerZoom"
        Me.hpAyuda.SetShowHelp(Me.chAerZoom, CType(resources.GetObject("chAerZoom.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.chAerZoom, resources.GetString("chAerZoom.ToolTip"))
        Me.chAerZoom.UseVisualStyleBackColor = False
        '
        'pcFondHerr
        '
        resources.ApplyResources(Me.pcFondHerr, "pcFondHerr")
        Me.pcFondHerr.Name = "pcFondHerr"
        Me.hpAyuda.SetShowHelp(Me.pcFondHerr, CType(resources.GetObject("pcFondHerr.ShowHelp"), Boolean))
        Me.pcFondHerr.TabStop = False
        '
        'tsHerramientas
        '
        Me.tsHerramientas.AllowItemReorder = True
        Me.tsHerramientas.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tsHerramientas, "tsHerramientas")
        Me.hpAyuda.SetHelpKeyword(Me.tsHerramientas, resources.GetString("tsHerramientas.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.tsHerramientas, CType(resources.GetObject("tsHerramientas.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.tsHerramientas, resources.GetString("tsHerramientas.HelpString"))
        Me.tsHerramientas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMagHerr, Me.tsbVisDat, Me.tsbExpDat, Me.tsbAsisCALC, Me.tsbSep6, Me.tsdobAplicac})
        Me.tsHerramientas.Name = "tsHerramientas"
        Me.hpAyuda.SetShowHelp(Me.tsHerramientas, CType(resources.GetObject("tsHerramientas.ShowHelp"), Boolean))
        '
        'tsbMagHerr
        '
        Me.tsbMagHerr.Checked = True
        Me.tsbMagHerr.CheckOnClick = True
        Me.tsbMagHerr.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbMagHerr.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbMagHerr, "tsbMagHerr")
        Me.tsbMagHerr.Name = "tsbMagHerr"
        '
        'tsbVisDat
        '
        Me.tsbVisDat.Checked = True
        Me.tsbVisDat.CheckOnClick = True
        Me.tsbVisDat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbVisDat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbVisDat, "tsbVisDat")
        Me.tsbVisDat.Name = "tsbVisDat"
        '
        'tsbExpDat
        '
        Me.tsbExpDat.CheckOnClick = True
        Me.tsbExpDat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbExpDat, "tsbExpDat")
        Me.tsbExpDat.Name = "tsbExpDat"
        '
        'tsbAsisCALC
        '
        Me.tsbAsisCALC.CheckOnClick = True
        Me.tsbAsisCALC.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAsisCALC, "tsbAsisCALC")
        Me.tsbAsisCALC.Name = "tsbAsisCALC"
        '
        'tsbSep6
        '
        Me.tsbSep6.Name = "tsbSep6"
        resources.ApplyResources(Me.tsbSep6, "tsbSep6")
        '
        'tsdobAplicac
        '
        Me.tsdobAplicac.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsdobAplicac.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAme, Me.tsmiRie, Me.tsmiVul, Me.ToolStripMenuItem2, Me.tsmiApli, Me.ToolStripMenuItem1, Me.tsmiHyp})
        resources.ApplyResources(Me.tsdobAplicac, "tsdobAplicac")
        Me.tsdobAplicac.Name = "tsdobAplicac"
        '
        'tsmiAme
        '
        resources.ApplyResources(Me.tsmiAme, "tsmiAme")
        Me.tsmiAme.Name = "tsmiAme"
        '
        'tsmiRie
        '
        resources.ApplyResources(Me.tsmiRie, "tsmiRie")
        Me.tsmiRie.Name = "tsmiRie"
        '
        'tsmiVul
        '
        resources.ApplyResources(Me.tsmiVul, "tsmiVul")
        Me.tsmiVul.Name = "tsmiVul"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'tsmiApli
        '
        resources.ApplyResources(Me.tsmiApli, "tsmiApli")
        Me.tsmiApli.Name = "tsmiApli"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'tsmiHyp
        '
        resources.ApplyResources(Me.tsmiHyp, "tsmiHyp")
        Me.tsmiHyp.Name = "tsmiHyp"
        '
        'tsAyuda
        '
        Me.tsAyuda.AllowItemReorder = True
        Me.tsAyuda.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tsAyuda, "tsAyuda")
        Me.hpAyuda.SetHelpKeyword(Me.tsAyuda, resources.GetString("tsAyuda.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.tsAyuda, CType(resources.GetObject("tsAyuda.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.tsAyuda, resources.GetString("tsAyuda.HelpString"))
        Me.tsAyuda.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbActual, Me.ToolStripSeparator8, Me.tsbAyuda})
        Me.tsAyuda.Name = "tsAyuda"
        Me.hpAyuda.SetShowHelp(Me.tsAyuda, CType(resources.GetObject("tsAyuda.ShowHelp"), Boolean))
        '
        'tsbActual
        '
        Me.tsbActual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbActual, "tsbActual")
        Me.tsbActual.Name = "tsbActual"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'tsbAyuda
        '
        Me.tsbAyuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAyuda, "tsbAyuda")
        Me.tsbAyuda.Name = "tsbAyuda"
        '
        'tsArchivo
        '
        Me.tsArchivo.AllowItemReorder = True
        Me.tsArchivo.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tsArchivo, "tsArchivo")
        Me.hpAyuda.SetHelpKeyword(Me.tsArchivo, resources.GetString("tsArchivo.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.tsArchivo, CType(resources.GetObject("tsArchivo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.tsArchivo, resources.GetString("tsArchivo.HelpString"))
        Me.tsArchivo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNuevoProy, Me.tsbAbrirProy, Me.tsbGuarProy, Me.tsbSep1, Me.tsbAbrirFILE, Me.tsbSep2, Me.tbsCopiarImag, Me.tbsImprimir, Me.tsbSep3, Me.tsbDeshacer, Me.tbsRehacer})
        Me.tsArchivo.Name = "tsArchivo"
        Me.hpAyuda.SetShowHelp(Me.tsArchivo, CType(resources.GetObject("tsArchivo.ShowHelp"), Boolean))
        '
        'tsbNuevoProy
        '
        Me.tsbNuevoProy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbNuevoProy, "tsbNuevoProy")
        Me.tsbNuevoProy.Name = "tsbNuevoProy"
        '
        'tsbAbrirProy
        '
        Me.tsbAbrirProy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAbrirProy, "tsbAbrirProy")
        Me.tsbAbrirProy.Name = "tsbAbrirProy"
        '
        'tsbGuarProy
        '
        Me.tsbGuarProy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbGuarProy, "tsbGuarProy")
        Me.tsbGuarProy.Name = "tsbGuarProy"
        '
        'tsbSep1
        '
        Me.tsbSep1.Name = "tsbSep1"
        resources.ApplyResources(Me.tsbSep1, "tsbSep1")
        '
        'tsbAbrirFILE
        '
        Me.tsbAbrirFILE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAbrirFILE, "tsbAbrirFILE")
        Me.tsbAbrirFILE.Name = "tsbAbrirFILE"
        '
        'tsbSep2
        '
        Me.tsbSep2.Name = "tsbSep2"
        resources.ApplyResources(Me.tsbSep2, "tsbSep2")
        '
        'tbsCopiarImag
        '
        Me.tbsCopiarImag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tbsCopiarImag, "tbsCopiarImag")
        Me.tbsCopiarImag.Name = "tbsCopiarImag"
        '
        'tbsImprimir
        '
        Me.tbsImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tbsImprimir, "tbsImprimir")
        Me.tbsImprimir.Name = "tbsImprimir"
        '
        'tsbSep3
        '
        Me.tsbSep3.Name = "tsbSep3"
        resources.ApplyResources(Me.tsbSep3, "tsbSep3")
        '
        'tsbDeshacer
        '
        Me.tsbDeshacer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbDeshacer, "tsbDeshacer")
        Me.tsbDeshacer.Name = "tsbDeshacer"
        '
        'tbsRehacer
        '
        Me.tbsRehacer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tbsRehacer, "tbsRehacer")
        Me.tbsRehacer.Name = "tbsRehacer"
        '
        'tsVisualizacion
        '
        Me.tsVisualizacion.AllowItemReorder = True
        Me.tsVisualizacion.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tsVisualizacion, "tsVisualizacion")
        Me.hpAyuda.SetHelpKeyword(Me.tsVisualizacion, resources.GetString("tsVisualizacion.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.tsVisualizacion, CType(resources.GetObject("tsVisualizacion.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.tsVisualizacion, resources.GetString("tsVisualizacion.HelpString"))
        Me.tsVisualizacion.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbModoGraf, Me.tsbModoInf, Me.tsbSep4, Me.tsbRedibujar, Me.ToolStripSeparator9, Me.tsbMedir, Me.ToolStripSeparator7, Me.tsbZoomMAS, Me.tsbZoomMENOS, Me.tsbZoomDina, Me.tsbZoomWIN, Me.tsbZoomEXT, Me.tsbSep5, Me.tsbMovWIN})
        Me.tsVisualizacion.Name = "tsVisualizacion"
        Me.hpAyuda.SetShowHelp(Me.tsVisualizacion, CType(resources.GetObject("tsVisualizacion.ShowHelp"), Boolean))
        '
        'tsbModoGraf
        '
        Me.tsbModoGraf.Checked = True
        Me.tsbModoGraf.CheckOnClick = True
        Me.tsbModoGraf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbModoGraf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbModoGraf, "tsbModoGraf")
        Me.tsbModoGraf.Name = "tsbModoGraf"
        '
        'tsbModoInf
        '
        Me.tsbModoInf.CheckOnClick = True
        Me.tsbModoInf.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbModoInf, "tsbModoInf")
        Me.tsbModoInf.Name = "tsbModoInf"
        '
        'tsbSep4
        '
        Me.tsbSep4.Name = "tsbSep4"
        resources.ApplyResources(Me.tsbSep4, "tsbSep4")
        '
        'tsbRedibujar
        '
        Me.tsbRedibujar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbRedibujar, "tsbRedibujar")
        Me.tsbRedibujar.Name = "tsbRedibujar"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'tsbMedir
        '
        Me.tsbMedir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbMedir, "tsbMedir")
        Me.tsbMedir.Name = "tsbMedir"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'tsbZoomMAS
        '
        Me.tsbZoomMAS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbZoomMAS, "tsbZoomMAS")
        Me.tsbZoomMAS.Name = "tsbZoomMAS"
        '
        'tsbZoomMENOS
        '
        Me.tsbZoomMENOS.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbZoomMENOS, "tsbZoomMENOS")
        Me.tsbZoomMENOS.Name = "tsbZoomMENOS"
        '
        'tsbZoomDina
        '
        Me.tsbZoomDina.CheckOnClick = True
        Me.tsbZoomDina.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbZoomDina, "tsbZoomDina")
        Me.tsbZoomDina.Name = "tsbZoomDina"
        '
        'tsbZoomWIN
        '
        Me.tsbZoomWIN.CheckOnClick = True
        Me.tsbZoomWIN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbZoomWIN, "tsbZoomWIN")
        Me.tsbZoomWIN.Name = "tsbZoomWIN"
        '
        'tsbZoomEXT
        '
        Me.tsbZoomEXT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbZoomEXT, "tsbZoomEXT")
        Me.tsbZoomEXT.Name = "tsbZoomEXT"
        '
        'tsbSep5
        '
        Me.tsbSep5.Name = "tsbSep5"
        resources.ApplyResources(Me.tsbSep5, "tsbSep5")
        '
        'tsbMovWIN
        '
        Me.tsbMovWIN.CheckOnClick = True
        Me.tsbMovWIN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbMovWIN, "tsbMovWIN")
        Me.tsbMovWIN.Name = "tsbMovWIN"
        '
        'tsVisualAME
        '
        Me.tsVisualAME.AllowItemReorder = True
        Me.tsVisualAME.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.tsVisualAME, "tsVisualAME")
        Me.hpAyuda.SetHelpKeyword(Me.tsVisualAME, resources.GetString("tsVisualAME.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.tsVisualAME, CType(resources.GetObject("tsVisualAME.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.tsVisualAME, resources.GetString("tsVisualAME.HelpString"))
        Me.tsVisualAME.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAMEAnt, Me.tsbAMESig, Me.ToolStripSeparator5, Me.tslAmeFile, Me.tscAMEFile, Me.tslAMEEsc, Me.tscAMEEsc, Me.tslAMEInt, Me.tscAMEInt, Me.tslAMEMom, Me.tscAMEMom, Me.ToolStripSeparator10, Me.tsbAMEAct, Me.ToolStripSeparator2, Me.tsbAMEBaj, Me.tsbAMEMed, Me.tsbAMEAlt, Me.ToolStripSeparator6, Me.tstAMEPaso, Me.tsbAMElin, Me.ToolStripSeparator4, Me.tslAMEPal, Me.tscAMEPal, Me.ToolStripSeparator1, Me.tsbExpEsc, Me.tsbAMEEdit, Me.ToolStripSeparator3, Me.tsbAMEProp})
        Me.tsVisualAME.Name = "tsVisualAME"
        Me.hpAyuda.SetShowHelp(Me.tsVisualAME, CType(resources.GetObject("tsVisualAME.ShowHelp"), Boolean))
        '
        'tsbAMEAnt
        '
        Me.tsbAMEAnt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEAnt, "tsbAMEAnt")
        Me.tsbAMEAnt.Name = "tsbAMEAnt"
        '
        'tsbAMESig
        '
        Me.tsbAMESig.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMESig, "tsbAMESig")
        Me.tsbAMESig.Name = "tsbAMESig"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'tslAmeFile
        '
        resources.ApplyResources(Me.tslAmeFile, "tslAmeFile")
        Me.tslAmeFile.ForeColor = System.Drawing.SystemColors.Highlight
        Me.tslAmeFile.Name = "tslAmeFile"
        '
        'tscAMEFile
        '
        Me.tscAMEFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.tscAMEFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.tscAMEFile, "tscAMEFile")
        Me.tscAMEFile.BackColor = System.Drawing.SystemColors.Window
        Me.tscAMEFile.DropDownWidth = 100
        Me.tscAMEFile.ForeColor = System.Drawing.Color.Black
        Me.tscAMEFile.Name = "tscAMEFile"
        Me.tscAMEFile.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'tslAMEEsc
        '
        resources.ApplyResources(Me.tslAMEEsc, "tslAMEEsc")
        Me.tslAMEEsc.ForeColor = System.Drawing.SystemColors.Highlight
        Me.tslAMEEsc.Name = "tslAMEEsc"
        '
        'tscAMEEsc
        '
        Me.tscAMEEsc.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tscAMEEsc.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.tscAMEEsc.BackColor = System.Drawing.SystemColors.Window
        Me.tscAMEEsc.Name = "tscAMEEsc"
        resources.ApplyResources(Me.tscAMEEsc, "tscAMEEsc")
        '
        'tslAMEInt
        '
        resources.ApplyResources(Me.tslAMEInt, "tslAMEInt")
        Me.tslAMEInt.ForeColor = System.Drawing.SystemColors.Highlight
        Me.tslAMEInt.Name = "tslAMEInt"
        '
        'tscAMEInt
        '
        Me.tscAMEInt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tscAMEInt.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.tscAMEInt, "tscAMEInt")
        Me.tscAMEInt.BackColor = System.Drawing.SystemColors.Window
        Me.tscAMEInt.DropDownWidth = 10
        Me.tscAMEInt.Name = "tscAMEInt"
        '
        'tslAMEMom
        '
        resources.ApplyResources(Me.tslAMEMom, "tslAMEMom")
        Me.tslAMEMom.ForeColor = System.Drawing.SystemColors.Highlight
        Me.tslAMEMom.Name = "tslAMEMom"
        '
        'tscAMEMom
        '
        Me.tscAMEMom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tscAMEMom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.tscAMEMom, "tscAMEMom")
        Me.tscAMEMom.BackColor = System.Drawing.SystemColors.Window
        Me.tscAMEMom.DropDownWidth = 50
        Me.tscAMEMom.Name = "tscAMEMom"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'tsbAMEAct
        '
        resources.ApplyResources(Me.tsbAMEAct, "tsbAMEAct")
        Me.tsbAMEAct.Name = "tsbAMEAct"
        Me.tsbAMEAct.Tag = "0"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbAMEBaj
        '
        Me.tsbAMEBaj.CheckOnClick = True
        Me.tsbAMEBaj.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEBaj, "tsbAMEBaj")
        Me.tsbAMEBaj.Name = "tsbAMEBaj"
        '
        'tsbAMEMed
        '
        Me.tsbAMEMed.CheckOnClick = True
        Me.tsbAMEMed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEMed, "tsbAMEMed")
        Me.tsbAMEMed.Name = "tsbAMEMed"
        '
        'tsbAMEAlt
        '
        Me.tsbAMEAlt.CheckOnClick = True
        Me.tsbAMEAlt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEAlt, "tsbAMEAlt")
        Me.tsbAMEAlt.Name = "tsbAMEAlt"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'tstAMEPaso
        '
        Me.tstAMEPaso.Name = "tstAMEPaso"
        resources.ApplyResources(Me.tstAMEPaso, "tstAMEPaso")
        '
        'tsbAMElin
        '
        Me.tsbAMElin.CheckOnClick = True
        Me.tsbAMElin.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMElin, "tsbAMElin")
        Me.tsbAMElin.Name = "tsbAMElin"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'tslAMEPal
        '
        resources.ApplyResources(Me.tslAMEPal, "tslAMEPal")
        Me.tslAMEPal.ForeColor = System.Drawing.SystemColors.Highlight
        Me.tslAMEPal.Name = "tslAMEPal"
        '
        'tscAMEPal
        '
        Me.tscAMEPal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tscAMEPal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        resources.ApplyResources(Me.tscAMEPal, "tscAMEPal")
        Me.tscAMEPal.BackColor = System.Drawing.SystemColors.Window
        Me.tscAMEPal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscAMEPal.DropDownWidth = 40
        Me.tscAMEPal.Items.AddRange(New Object() {resources.GetString("tscAMEPal.Items"), resources.GetString("tscAMEPal.Items1"), resources.GetString("tscAMEPal.Items2")})
        Me.tscAMEPal.Name = "tscAMEPal"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbExpEsc
        '
        Me.tsbExpEsc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbExpEsc, "tsbExpEsc")
        Me.tsbExpEsc.Name = "tsbExpEsc"
        '
        'tsbAMEEdit
        '
        Me.tsbAMEEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEEdit, "tsbAMEEdit")
        Me.tsbAMEEdit.Name = "tsbAMEEdit"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsbAMEProp
        '
        Me.tsbAMEProp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsbAMEProp, "tsbAMEProp")
        Me.tsbAMEProp.Name = "tsbAMEProp"
        '
        'EstadoCordY
        '
        resources.ApplyResources(Me.EstadoCordY, "EstadoCordY")
        '
        'sbESTADO
        '
        resources.ApplyResources(Me.sbESTADO, "sbESTADO")
        Me.sbESTADO.Name = "sbESTADO"
        Me.sbESTADO.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.EstadoMensaje, Me.Monitor, Me.EstadoProgreso, Me.EstadoCordX, Me.EstadoCordY})
        Me.hpAyuda.SetShowHelp(Me.sbESTADO, CType(resources.GetObject("sbESTADO.ShowHelp"), Boolean))
        Me.sbESTADO.ShowPanels = True
        Me.ttMensaje.SetToolTip(Me.sbESTADO, resources.GetString("sbESTADO.ToolTip"))
        '
        'EstadoMensaje
        '
        Me.EstadoMensaje.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.EstadoMensaje.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.Raised
        resources.ApplyResources(Me.EstadoMensaje, "EstadoMensaje")
        '
        'Monitor
        '
        resources.ApplyResources(Me.Monitor, "Monitor")
        '
        'EstadoProgreso
        '
        resources.ApplyResources(Me.EstadoProgreso, "EstadoProgreso")
        '
        'EstadoCordX
        '
        resources.ApplyResources(Me.EstadoCordX, "EstadoCordX")
        '
        'cmsMenuCols
        '
        resources.ApplyResources(Me.cmsMenuCols, "cmsMenuCols")
        Me.cmsMenuCols.Name = "cmsMenuComandos"
        Me.hpAyuda.SetShowHelp(Me.cmsMenuCols, CType(resources.GetObject("cmsMenuCols.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cmsMenuCols, resources.GetString("cmsMenuCols.ToolTip"))
        '
        'cmsEfectosSitio
        '
        resources.ApplyResources(Me.cmsEfectosSitio, "cmsEfectosSitio")
        Me.cmsEfectosSitio.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAdicionar, Me.tsmiEliminar, Me.tsmiSep1, Me.tsmiEliminarTodos})
        Me.cmsEfectosSitio.Name = "cmsMenuComandos"
        Me.hpAyuda.SetShowHelp(Me.cmsEfectosSitio, CType(resources.GetObject("cmsEfectosSitio.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cmsEfectosSitio, resources.GetString("cmsEfectosSitio.ToolTip"))
        '
        'tsmiAdicionar
        '
        Me.tsmiAdicionar.Name = "tsmiAdicionar"
        resources.ApplyResources(Me.tsmiAdicionar, "tsmiAdicionar")
        '
        'tsmiEliminar
        '
        Me.tsmiEliminar.Name = "tsmiEliminar"
        resources.ApplyResources(Me.tsmiEliminar, "tsmiEliminar")
        '
        'tsmiSep1
        '
        Me.tsmiSep1.Name = "tsmiSep1"
        resources.ApplyResources(Me.tsmiSep1, "tsmiSep1")
        '
        'tsmiEliminarTodos
        '
        Me.tsmiEliminarTodos.Name = "tsmiEliminarTodos"
        resources.ApplyResources(Me.tsmiEliminarTodos, "tsmiEliminarTodos")
        '
        'pbProgreso
        '
        resources.ApplyResources(Me.pbProgreso, "pbProgreso")
        Me.pbProgreso.Name = "pbProgreso"
        Me.hpAyuda.SetShowHelp(Me.pbProgreso, CType(resources.GetObject("pbProgreso.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.pbProgreso, resources.GetString("pbProgreso.ToolTip"))
        '
        'cmsMenuGuar
        '
        resources.ApplyResources(Me.cmsMenuGuar, "cmsMenuGuar")
        Me.cmsMenuGuar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSoloTabla, Me.tsmSoloShape})
        Me.cmsMenuGuar.Name = "cmsMenuComandos"
        Me.hpAyuda.SetShowHelp(Me.cmsMenuGuar, CType(resources.GetObject("cmsMenuGuar.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cmsMenuGuar, resources.GetString("cmsMenuGuar.ToolTip"))
        '
        'tsmSoloTabla
        '
        Me.tsmSoloTabla.Name = "tsmSoloTabla"
        resources.ApplyResources(Me.tsmSoloTabla, "tsmSoloTabla")
        '
        'tsmSoloShape
        '
        Me.tsmSoloShape.Name = "tsmSoloShape"
        resources.ApplyResources(Me.tsmSoloShape, "tsmSoloShape")
        '
        'cmsSHPRecor
        '
        resources.ApplyResources(Me.cmsSHPRecor, "cmsSHPRecor")
        Me.cmsSHPRecor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4})
        Me.cmsSHPRecor.Name = "cmsMenuComandos"
        Me.hpAyuda.SetShowHelp(Me.cmsSHPRecor, CType(resources.GetObject("cmsSHPRecor.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cmsSHPRecor, resources.GetString("cmsSHPRecor.ToolTip"))
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        '
        'ofdOpenFile
        '
        Me.ofdOpenFile.AutoUpgradeEnabled = False
        '
        'sfdSaveFile
        '
        Me.sfdSaveFile.CheckFileExists = False
        '
        'ilApliExtra
        '
        Me.ilApliExtra.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        resources.ApplyResources(Me.ilApliExtra, "ilApliExtra")
        Me.ilApliExtra.TransparentColor = System.Drawing.Color.Transparent
        '
        'MenuPrinc
        '
        Me.MenuPrinc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuArchivo, Me.mnuProy, Me.mnuEdicion, Me.mnuHerramientas, Me.mnuAyuda})
        '
        'mnuArchivo
        '
        Me.mnuArchivo.Index = 0
        Me.mnuArchivo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAbrirFile, Me.mnuSep1, Me.mnuEXPVisActual, Me.mnuEXPAme, Me.MenuItem3, Me.mnuEXPDatActual, Me.mnuEXPShaActual, Me.MenuItem10, Me.mnuProyEjem, Me.mnuSep2, Me.mnuEXPPro2zip, Me.mnuEXPPro2Dir, Me.MenuItem11, Me.mnuConfImp, Me.mnuImpVis, Me.MenuItem6, Me.MenuItem1, Me.mnuSep3, Me.mnuSalir})
        resources.ApplyResources(Me.mnuArchivo, "mnuArchivo")
        '
        'mnuAbrirFile
        '
        Me.mnuAbrirFile.Index = 0
        Me.mnuAbrirFile.OwnerDraw = True
        resources.ApplyResources(Me.mnuAbrirFile, "mnuAbrirFile")
        '
        'mnuSep1
        '
        Me.mnuSep1.Index = 1
        Me.mnuSep1.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep1, "mnuSep1")
        '
        'mnuEXPVisActual
        '
        Me.mnuEXPVisActual.Index = 2
        Me.mnuEXPVisActual.OwnerDraw = True
        resources.ApplyResources(Me.mnuEXPVisActual, "mnuEXPVisActual")
        '
        'mnuEXPAme
        '
        Me.mnuEXPAme.Index = 3
        resources.ApplyResources(Me.mnuEXPAme, "mnuEXPAme")
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        resources.ApplyResources(Me.MenuItem3, "MenuItem3")
        '
        'mnuEXPDatActual
        '
        Me.mnuEXPDatActual.Index = 5
        Me.mnuEXPDatActual.OwnerDraw = True
        resources.ApplyResources(Me.mnuEXPDatActual, "mnuEXPDatActual")
        '
        'mnuEXPShaActual
        '
        Me.mnuEXPShaActual.Index = 6
        resources.ApplyResources(Me.mnuEXPShaActual, "mnuEXPShaActual")
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 7
        resources.ApplyResources(Me.MenuItem10, "MenuItem10")
        '
        'mnuProyEjem
        '
        Me.mnuProyEjem.Index = 8
        resources.ApplyResources(Me.mnuProyEjem, "mnuProyEjem")
        '
        'mnuSep2
        '
        Me.mnuSep2.Index = 9
        Me.mnuSep2.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep2, "mnuSep2")
        '
        'mnuEXPPro2zip
        '
        Me.mnuEXPPro2zip.Index = 10
        Me.mnuEXPPro2zip.OwnerDraw = True
        resources.ApplyResources(Me.mnuEXPPro2zip, "mnuEXPPro2zip")
        '
        'mnuEXPPro2Dir
        '
        Me.mnuEXPPro2Dir.Index = 11
        resources.ApplyResources(Me.mnuEXPPro2Dir, "mnuEXPPro2Dir")
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 12
        resources.ApplyResources(Me.MenuItem11, "MenuItem11")
        '
        'mnuConfImp
        '
        Me.mnuConfImp.Index = 13
        Me.mnuConfImp.OwnerDraw = True
        resources.ApplyResources(Me.mnuConfImp, "mnuConfImp")
        '
        'mnuImpVis
        '
        Me.mnuImpVis.Index = 14
        Me.mnuImpVis.OwnerDraw = True
        resources.ApplyResources(Me.mnuImpVis, "mnuImpVis")
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 15
        resources.ApplyResources(Me.MenuItem6, "MenuItem6")
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 16
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuIdio1, Me.mnuIdio2, Me.mnuIdio3})
        Me.MenuItem1.OwnerDraw = True
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        '
        'mnuIdio1
        '
        Me.mnuIdio1.Checked = True
        Me.mnuIdio1.Index = 0
        Me.mnuIdio1.OwnerDraw = True
        resources.ApplyResources(Me.mnuIdio1, "mnuIdio1")
        '
        'mnuIdio2
        '
        Me.mnuIdio2.Index = 1
        Me.mnuIdio2.OwnerDraw = True
        resources.ApplyResources(Me.mnuIdio2, "mnuIdio2")
        '
        'mnuIdio3
        '
        Me.mnuIdio3.Index = 2
        Me.mnuIdio3.OwnerDraw = True
        resources.ApplyResources(Me.mnuIdio3, "mnuIdio3")
        '
        'mnuSep3
        '
        Me.mnuSep3.Index = 17
        Me.mnuSep3.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep3, "mnuSep3")
        '
        'mnuSalir
        '
        Me.mnuSalir.Index = 18
        Me.mnuSalir.OwnerDraw = True
        resources.ApplyResources(Me.mnuSalir, "mnuSalir")
        '
        'mnuProy
        '
        Me.mnuProy.Index = 1
        Me.mnuProy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNueProy, Me.mnuSep4, Me.mnuAbrProy, Me.mnuSep5, Me.mnuGuarProy, Me.mnuGuarComo, Me.mnuSep6, Me.mnuProyCONF, Me.mnuSep7, Me.mnuProyDES, Me.mnuProyWIZ, Me.mnuSep8, Me.mnuProyCAL})
        resources.ApplyResources(Me.mnuProy, "mnuProy")
        '
        'mnuNueProy
        '
        Me.mnuNueProy.Index = 0
        Me.mnuNueProy.OwnerDraw = True
        resources.ApplyResources(Me.mnuNueProy, "mnuNueProy")
        '
        'mnuSep4
        '
        Me.mnuSep4.Index = 1
        Me.mnuSep4.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep4, "mnuSep4")
        '
        'mnuAbrProy
        '
        Me.mnuAbrProy.Index = 2
        resources.ApplyResources(Me.mnuAbrProy, "mnuAbrProy")
        '
        'mnuSep5
        '
        Me.mnuSep5.Index = 3
        resources.ApplyResources(Me.mnuSep5, "mnuSep5")
        '
        'mnuGuarProy
        '
        Me.mnuGuarProy.Index = 4
        Me.mnuGuarProy.OwnerDraw = True
        resources.ApplyResources(Me.mnuGuarProy, "mnuGuarProy")
        '
        'mnuGuarComo
        '
        Me.mnuGuarComo.Index = 5
        Me.mnuGuarComo.OwnerDraw = True
        resources.ApplyResources(Me.mnuGuarComo, "mnuGuarComo")
        '
        'mnuSep6
        '
        Me.mnuSep6.Index = 6
        Me.mnuSep6.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep6, "mnuSep6")
        '
        'mnuProyCONF
        '
        resources.ApplyResources(Me.mnuProyCONF, "mnuProyCONF")
        Me.mnuProyCONF.Index = 7
        '
        'mnuSep7
        '
        Me.mnuSep7.Index = 8
        resources.ApplyResources(Me.mnuSep7, "mnuSep7")
        '
        'mnuProyDES
        '
        resources.ApplyResources(Me.mnuProyDES, "mnuProyDES")
        Me.mnuProyDES.Index = 9
        '
        'mnuProyWIZ
        '
        Me.mnuProyWIZ.Index = 10
        resources.ApplyResources(Me.mnuProyWIZ, "mnuProyWIZ")
        '
        'mnuSep8
        '
        Me.mnuSep8.Index = 11
        resources.ApplyResources(Me.mnuSep8, "mnuSep8")
        '
        'mnuProyCAL
        '
        resources.ApplyResources(Me.mnuProyCAL, "mnuProyCAL")
        Me.mnuProyCAL.Index = 12
        '
        'mnuEdicion
        '
        Me.mnuEdicion.Index = 2
        Me.mnuEdicion.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDes, Me.mnuRea, Me.mnuSep9, Me.mnuRedibujar, Me.MenuItem2, Me.mnuMas, Me.mnuMen, Me.mnuDin, Me.mnuVen, Me.mnuExt, Me.mnuSep10, Me.mnuMovVent, Me.mnuSep11, Me.mnuCop, Me.mnuCopIma})
        resources.ApplyResources(Me.mnuEdicion, "mnuEdicion")
        '
        'mnuDes
        '
        resources.ApplyResources(Me.mnuDes, "mnuDes")
        Me.mnuDes.Index = 0
        Me.mnuDes.OwnerDraw = True
        '
        'mnuRea
        '
        resources.ApplyResources(Me.mnuRea, "mnuRea")
        Me.mnuRea.Index = 1
        Me.mnuRea.OwnerDraw = True
        '
        'mnuSep9
        '
        Me.mnuSep9.Index = 2
        Me.mnuSep9.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep9, "mnuSep9")
        '
        'mnuRedibujar
        '
        Me.mnuRedibujar.Index = 3
        Me.mnuRedibujar.OwnerDraw = True
        resources.ApplyResources(Me.mnuRedibujar, "mnuRedibujar")
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        '
        'mnuMas
        '
        Me.mnuMas.Index = 5
        Me.mnuMas.OwnerDraw = True
        resources.ApplyResources(Me.mnuMas, "mnuMas")
        '
        'mnuMen
        '
        Me.mnuMen.Index = 6
        Me.mnuMen.OwnerDraw = True
        resources.ApplyResources(Me.mnuMen, "mnuMen")
        '
        'mnuDin
        '
        Me.mnuDin.Index = 7
        Me.mnuDin.OwnerDraw = True
        resources.ApplyResources(Me.mnuDin, "mnuDin")
        '
        'mnuVen
        '
        Me.mnuVen.Index = 8
        Me.mnuVen.OwnerDraw = True
        resources.ApplyResources(Me.mnuVen, "mnuVen")
        '
        'mnuExt
        '
        Me.mnuExt.Index = 9
        Me.mnuExt.OwnerDraw = True
        resources.ApplyResources(Me.mnuExt, "mnuExt")
        '
        'mnuSep10
        '
        Me.mnuSep10.Index = 10
        resources.ApplyResources(Me.mnuSep10, "mnuSep10")
        '
        'mnuMovVent
        '
        Me.mnuMovVent.Index = 11
        Me.mnuMovVent.OwnerDraw = True
        resources.ApplyResources(Me.mnuMovVent, "mnuMovVent")
        '
        'mnuSep11
        '
        Me.mnuSep11.Index = 12
        resources.ApplyResources(Me.mnuSep11, "mnuSep11")
        '
        'mnuCop
        '
        Me.mnuCop.Index = 13
        Me.mnuCop.OwnerDraw = True
        resources.ApplyResources(Me.mnuCop, "mnuCop")
        '
        'mnuCopIma
        '
        Me.mnuCopIma.Index = 14
        Me.mnuCopIma.OwnerDraw = True
        resources.ApplyResources(Me.mnuCopIma, "mnuCopIma")
        '
        'mnuHerramientas
        '
        Me.mnuHerramientas.Index = 3
        Me.mnuHerramientas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuVerAsisCalc, Me.mnuMagHer, Me.mnuVerGrilla, Me.mnuVerExpDat, Me.mnuSep12, Me.miApliAme, Me.miApliVul, Me.miApliRie, Me.MenuItem14, Me.miApliOtros, Me.MenuItem13, Me.miHipLink})
        resources.ApplyResources(Me.mnuHerramientas, "mnuHerramientas")
        '
        'mnuVerAsisCalc
        '
        Me.mnuVerAsisCalc.Index = 0
        Me.mnuVerAsisCalc.OwnerDraw = True
        Me.mnuVerAsisCalc.RadioCheck = True
        resources.ApplyResources(Me.mnuVerAsisCalc, "mnuVerAsisCalc")
        '
        'mnuMagHer
        '
        Me.mnuMagHer.Index = 1
        Me.mnuMagHer.OwnerDraw = True
        Me.mnuMagHer.RadioCheck = True
        resources.ApplyResources(Me.mnuMagHer, "mnuMagHer")
        '
        'mnuVerGrilla
        '
        Me.mnuVerGrilla.Index = 2
        Me.mnuVerGrilla.OwnerDraw = True
        Me.mnuVerGrilla.RadioCheck = True
        resources.ApplyResources(Me.mnuVerGrilla, "mnuVerGrilla")
        '
        'mnuVerExpDat
        '
        Me.mnuVerExpDat.Index = 3
        Me.mnuVerExpDat.OwnerDraw = True
        Me.mnuVerExpDat.RadioCheck = True
        resources.ApplyResources(Me.mnuVerExpDat, "mnuVerExpDat")
        '
        'mnuSep12
        '
        Me.mnuSep12.Index = 4
        resources.ApplyResources(Me.mnuSep12, "mnuSep12")
        '
        'miApliAme
        '
        Me.miApliAme.Index = 5
        Me.miApliAme.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miElimTodAme, Me.miAdiAme, Me.MenuItem4})
        resources.ApplyResources(Me.miApliAme, "miApliAme")
        '
        'miElimTodAme
        '
        Me.miElimTodAme.Index = 0
        resources.ApplyResources(Me.miElimTodAme, "miElimTodAme")
        '
        'miAdiAme
        '
        Me.miAdiAme.Index = 1
        resources.ApplyResources(Me.miAdiAme, "miAdiAme")
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        resources.ApplyResources(Me.MenuItem4, "MenuItem4")
        '
        'miApliVul
        '
        Me.miApliVul.Index = 6
        Me.miApliVul.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miElimTodVul, Me.miAdiVul, Me.MenuItem19})
        resources.ApplyResources(Me.miApliVul, "miApliVul")
        '
        'miElimTodVul
        '
        Me.miElimTodVul.Index = 0
        resources.ApplyResources(Me.miElimTodVul, "miElimTodVul")
        '
        'miAdiVul
        '
        Me.miAdiVul.Index = 1
        resources.ApplyResources(Me.miAdiVul, "miAdiVul")
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 2
        resources.ApplyResources(Me.MenuItem19, "MenuItem19")
        '
        'miApliRie
        '
        Me.miApliRie.Index = 7
        Me.miApliRie.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miElimTodRie, Me.miAdiRie, Me.MenuItem20})
        resources.ApplyResources(Me.miApliRie, "miApliRie")
        '
        'miElimTodRie
        '
        Me.miElimTodRie.Index = 0
        resources.ApplyResources(Me.miElimTodRie, "miElimTodRie")
        '
        'miAdiRie
        '
        Me.miAdiRie.Index = 1
        resources.ApplyResources(Me.miAdiRie, "miAdiRie")
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 2
        resources.ApplyResources(Me.MenuItem20, "MenuItem20")
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 8
        resources.ApplyResources(Me.MenuItem14, "MenuItem14")
        '
        'miApliOtros
        '
        Me.miApliOtros.Index = 9
        Me.miApliOtros.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miElimTodApli, Me.miAdiApli, Me.MenuItem5})
        resources.ApplyResources(Me.miApliOtros, "miApliOtros")
        '
        'miElimTodApli
        '
        Me.miElimTodApli.Index = 0
        resources.ApplyResources(Me.miElimTodApli, "miElimTodApli")
        '
        'miAdiApli
        '
        Me.miAdiApli.Index = 1
        resources.ApplyResources(Me.miAdiApli, "miAdiApli")
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        resources.ApplyResources(Me.MenuItem5, "MenuItem5")
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 10
        resources.ApplyResources(Me.MenuItem13, "MenuItem13")
        '
        'miHipLink
        '
        Me.miHipLink.Index = 11
        Me.miHipLink.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.miElimTodHip, Me.miAdiHiper, Me.MenuItem8})
        resources.ApplyResources(Me.miHipLink, "miHipLink")
        '
        'miElimTodHip
        '
        Me.miElimTodHip.Index = 0
        resources.ApplyResources(Me.miElimTodHip, "miElimTodHip")
        '
        'miAdiHiper
        '
        Me.miAdiHiper.Index = 1
        resources.ApplyResources(Me.miAdiHiper, "miAdiHiper")
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 2
        resources.ApplyResources(Me.MenuItem8, "MenuItem8")
        '
        'mnuAyuda
        '
        Me.mnuAyuda.Index = 4
        Me.mnuAyuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContAyuda, Me.MenuItem12, Me.mnuRegistrarCOMs, Me.mnuTutor, Me.MenuItem7, Me.mnuGenError, Me.mnuSep13, Me.mnuBusACT, Me.mnuSep15, Me.mnuAcercaDe})
        resources.ApplyResources(Me.mnuAyuda, "mnuAyuda")
        '
        'mnuContAyuda
        '
        Me.mnuContAyuda.Index = 0
        Me.mnuContAyuda.OwnerDraw = True
        resources.ApplyResources(Me.mnuContAyuda, "mnuContAyuda")
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        resources.ApplyResources(Me.MenuItem12, "MenuItem12")
        '
        'mnuRegistrarCOMs
        '
        Me.mnuRegistrarCOMs.Index = 2
        resources.ApplyResources(Me.mnuRegistrarCOMs, "mnuRegistrarCOMs")
        '
        'mnuTutor
        '
        Me.mnuTutor.Index = 3
        resources.ApplyResources(Me.mnuTutor, "mnuTutor")
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 4
        resources.ApplyResources(Me.MenuItem7, "MenuItem7")
        '
        'mnuGenError
        '
        Me.mnuGenError.Index = 5
        resources.ApplyResources(Me.mnuGenError, "mnuGenError")
        '
        'mnuSep13
        '
        Me.mnuSep13.Index = 6
        Me.mnuSep13.OwnerDraw = True
        resources.ApplyResources(Me.mnuSep13, "mnuSep13")
        '
        'mnuBusACT
        '
        Me.mnuBusACT.Index = 7
        resources.ApplyResources(Me.mnuBusACT, "mnuBusACT")
        '
        'mnuSep15
        '
        Me.mnuSep15.Index = 8
        resources.ApplyResources(Me.mnuSep15, "mnuSep15")
        '
        'mnuAcercaDe
        '
        Me.mnuAcercaDe.Index = 9
        Me.mnuAcercaDe.OwnerDraw = True
        resources.ApplyResources(Me.mnuAcercaDe, "mnuAcercaDe")
        '
        'hpAyuda
        '
        resources.ApplyResources(Me.hpAyuda, "hpAyuda")
        '
        'frmPrincipal
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pbProgreso)
        Me.Controls.Add(Me.tscContFONDO)
        Me.Controls.Add(Me.sbESTADO)
        Me.Menu = Me.MenuPrinc
        Me.Name = "frmPrincipal"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tscContFONDO.ContentPanel.ResumeLayout(False)
        Me.tscContFONDO.TopToolStripPanel.ResumeLayout(False)
        Me.tscContFONDO.TopToolStripPanel.PerformLayout()
        Me.tscContFONDO.ResumeLayout(False)
        Me.tscContFONDO.PerformLayout()
        Me.pnAsisCALC.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.pbPosActual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDesPaso.ResumeLayout(False)
        Me.pnExpDat.ResumeLayout(False)
        Me.pnGridDat.ResumeLayout(False)
        CType(Me.ControlWIN3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDatos.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.grdDatos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnGruHer.ResumeLayout(False)
        CType(Me.PicTmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCon0.ResumeLayout(False)
        Me.gbParCalc.ResumeLayout(False)
        Me.gbProyDisp.ResumeLayout(False)
        Me.PanCon4.ResumeLayout(False)
        Me.gbGrafAme.ResumeLayout(False)
        Me.gbGrafAme.PerformLayout()
        CType(Me.pbGrafEspectro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TempCopy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCon1.ResumeLayout(False)
        Me.PanCon3.ResumeLayout(False)
        Me.gbEstad.ResumeLayout(False)
        Me.gbEstad.PerformLayout()
        CType(Me.NumClases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGrafEst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCon2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GruPar.ResumeLayout(False)
        Me.GruPar.PerformLayout()
        CType(Me.pbVisAerea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcFondHerr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsHerramientas.ResumeLayout(False)
        Me.tsHerramientas.PerformLayout()
        Me.tsAyuda.ResumeLayout(False)
        Me.tsAyuda.PerformLayout()
        Me.tsArchivo.ResumeLayout(False)
        Me.tsArchivo.PerformLayout()
        Me.tsVisualizacion.ResumeLayout(False)
        Me.tsVisualizacion.PerformLayout()
        Me.tsVisualAME.ResumeLayout(False)
        Me.tsVisualAME.PerformLayout()
        CType(Me.EstadoCordY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EstadoMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Monitor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EstadoProgreso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EstadoCordX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsEfectosSitio.ResumeLayout(False)
        Me.cmsMenuGuar.ResumeLayout(False)
        Me.cmsSHPRecor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
