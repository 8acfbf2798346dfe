Partial Class frmVenConf
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVenConf))
        Me.gbPropCAPAS = New System.Windows.Forms.GroupBox()
        Me.tcCapas = New System.Windows.Forms.TabControl()
        Me.tpBasicas = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbShpTipExpo = New System.Windows.Forms.CheckBox()
        Me.tbShpNumEnt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbShpTipo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbShpLimInf = New System.Windows.Forms.Label()
        Me.lbShpLimSup = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbShpNomFil = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.tbShpNom = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbShpIncAer = New System.Windows.Forms.CheckBox()
        Me.btShpFuen = New System.Windows.Forms.Button()
        Me.tbShpEsc = New System.Windows.Forms.TrackBar()
        Me.cbShpIncVis = New System.Windows.Forms.CheckBox()
        Me.tbShpEspLin = New System.Windows.Forms.TrackBar()
        Me.btShpLinea = New System.Windows.Forms.Button()
        Me.btShpFondo = New System.Windows.Forms.Button()
        Me.pbShpVisPre = New System.Windows.Forms.PictureBox()
        Me.tbShpTrans = New System.Windows.Forms.TrackBar()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tpDatos = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btShpImaEli = New System.Windows.Forms.Button()
        Me.pbShpImaVisPrev = New System.Windows.Forms.PictureBox()
        Me.tbShpIma = New System.Windows.Forms.TextBox()
        Me.btShpImaBus = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gbVisDatos = New System.Windows.Forms.GroupBox()
        Me.btShpActCam = New System.Windows.Forms.Button()
        Me.cbShpBorFon = New System.Windows.Forms.CheckBox()
        Me.cbShpTexto = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cbShpEsc = New System.Windows.Forms.ComboBox()
        Me.cbShpPosY = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cbShpPosX = New System.Windows.Forms.ComboBox()
        Me.cbShpFondo = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cbShpBorde = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cbShpVerID = New System.Windows.Forms.CheckBox()
        Me.cbShpVerTab = New System.Windows.Forms.CheckBox()
        Me.cbShpBusInf = New System.Windows.Forms.CheckBox()
        Me.tbShpDes = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tpPaletas = New System.Windows.Forms.TabPage()
        Me.gbConfPal1 = New System.Windows.Forms.GroupBox()
        Me.tbShpRanPal = New System.Windows.Forms.TextBox()
        Me.tbShpForPal = New System.Windows.Forms.TextBox()
        Me.btShpFuePal = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbShpVisPal = New System.Windows.Forms.CheckBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tbShpDesPal = New System.Windows.Forms.TextBox()
        Me.gbConfPal2 = New System.Windows.Forms.GroupBox()
        Me.cbShpConRan3 = New System.Windows.Forms.CheckBox()
        Me.cbShpConRan2 = New System.Windows.Forms.CheckBox()
        Me.cbShpConRan1 = New System.Windows.Forms.CheckBox()
        Me.cbShpAutoColPal = New System.Windows.Forms.ComboBox()
        Me.cbShpAutoRanPal = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tbShpMaxRanPal = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.tbShpMinRanPal = New System.Windows.Forms.TextBox()
        Me.tbShpMedRanPal = New System.Windows.Forms.TextBox()
        Me.pbShpVisPal = New System.Windows.Forms.PictureBox()
        Me.tpEscala = New System.Windows.Forms.TabPage()
        Me.gbEscCon1 = New System.Windows.Forms.GroupBox()
        Me.btEscCol = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.btEscFue = New System.Windows.Forms.Button()
        Me.cbEscVis = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.tbEscDes = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cbEscPal = New System.Windows.Forms.ComboBox()
        Me.gbEscCon2 = New System.Windows.Forms.GroupBox()
        Me.tbEscFor = New System.Windows.Forms.TextBox()
        Me.tbEscMax = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.tbEscMin = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.tbEscTotRan = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.gbPropGrillas = New System.Windows.Forms.GroupBox()
        Me.tcGrillas = New System.Windows.Forms.TabControl()
        Me.tbBasGri = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tbAMEEsp = New System.Windows.Forms.TrackBar()
        Me.tbAMEPaso = New System.Windows.Forms.TextBox()
        Me.btAMEFuen = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btAMEBorde = New System.Windows.Forms.Button()
        Me.btAMETexto = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.tbAmeDesc = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.tbAmeNom = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbAMEVis = New System.Windows.Forms.CheckBox()
        Me.tbAMECalVis = New System.Windows.Forms.TrackBar()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.tbAMEFrec = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btAmeVulBus = New System.Windows.Forms.Button()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.tbAmeVul = New System.Windows.Forms.TextBox()
        Me.tbAmeNumEsc = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbAmeTipo = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbAmeLimInf = New System.Windows.Forms.Label()
        Me.lbAmeLimSup = New System.Windows.Forms.Label()
        Me.tbAmeNomFil = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tpPalGri = New System.Windows.Forms.TabPage()
        Me.btRedib = New System.Windows.Forms.Button()
        Me.btCerrar = New System.Windows.Forms.Button()
        Me.lbMensaje = New System.Windows.Forms.Label()
        Me.cdCuaColor = New System.Windows.Forms.ColorDialog()
        Me.fdFuente = New System.Windows.Forms.FontDialog()
        Me.ttMensaje = New System.Windows.Forms.ToolTip(Me.components)
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        Me.btFindPath = New System.Windows.Forms.Button()
        Me.gbPropCAPAS.SuspendLayout()
        Me.tcCapas.SuspendLayout()
        Me.tpBasicas.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.tbShpEsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbShpEspLin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbShpVisPre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbShpTrans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpDatos.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.pbShpImaVisPrev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbVisDatos.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpPaletas.SuspendLayout()
        Me.gbConfPal1.SuspendLayout()
        Me.gbConfPal2.SuspendLayout()
        CType(Me.pbShpVisPal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpEscala.SuspendLayout()
        Me.gbEscCon1.SuspendLayout()
        Me.gbEscCon2.SuspendLayout()
        Me.gbPropGrillas.SuspendLayout()
        Me.tcGrillas.SuspendLayout()
        Me.tbBasGri.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.tbAMEEsp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.tbAMECalVis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbPropCAPAS
        '
        Me.gbPropCAPAS.Controls.Add(Me.tcCapas)
        resources.ApplyResources(Me.gbPropCAPAS, "gbPropCAPAS")
        Me.gbPropCAPAS.Name = "gbPropCAPAS"
        Me.hpAyuda.SetShowHelp(Me.gbPropCAPAS, CType(resources.GetObject("gbPropCAPAS.ShowHelp"), Boolean))
        Me.gbPropCAPAS.TabStop = False
        '
        'tcCapas
        '
        Me.tcCapas.Controls.Add(Me.tpBasicas)
        Me.tcCapas.Controls.Add(Me.tpDatos)
        Me.tcCapas.Controls.Add(Me.tpPaletas)
        Me.tcCapas.Controls.Add(Me.tpEscala)
        resources.ApplyResources(Me.tcCapas, "tcCapas")
        Me.tcCapas.Name = "tcCapas"
        Me.tcCapas.SelectedIndex = 0
        Me.hpAyuda.SetShowHelp(Me.tcCapas, CType(resources.GetObject("tcCapas.ShowHelp"), Boolean))
        '
        'tpBasicas
        '
        Me.tpBasicas.BackColor = System.Drawing.Color.Transparent
        Me.tpBasicas.Controls.Add(Me.GroupBox1)
        Me.tpBasicas.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.tpBasicas, "tpBasicas")
        Me.tpBasicas.Name = "tpBasicas"
        Me.hpAyuda.SetShowHelp(Me.tpBasicas, CType(resources.GetObject("tpBasicas.ShowHelp"), Boolean))
        Me.tpBasicas.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbShpTipExpo)
        Me.GroupBox1.Controls.Add(Me.tbShpNumEnt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.tbShpTipo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbShpLimInf)
        Me.GroupBox1.Controls.Add(Me.lbShpLimSup)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.tbShpNomFil)
        Me.GroupBox1.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.hpAyuda.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'cbShpTipExpo
        '
        resources.ApplyResources(Me.cbShpTipExpo, "cbShpTipExpo")
        Me.cbShpTipExpo.Name = "cbShpTipExpo"
        Me.hpAyuda.SetShowHelp(Me.cbShpTipExpo, CType(resources.GetObject("cbShpTipExpo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpTipExpo, resources.GetString("cbShpTipExpo.ToolTip"))
        Me.cbShpTipExpo.UseVisualStyleBackColor = True
        '
        'tbShpNumEnt
        '
        resources.ApplyResources(Me.tbShpNumEnt, "tbShpNumEnt")
        Me.tbShpNumEnt.Name = "tbShpNumEnt"
        Me.tbShpNumEnt.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbShpNumEnt, CType(resources.GetObject("tbShpNumEnt.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpNumEnt, resources.GetString("tbShpNumEnt.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.hpAyuda.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'tbShpTipo
        '
        resources.ApplyResources(Me.tbShpTipo, "tbShpTipo")
        Me.tbShpTipo.Name = "tbShpTipo"
        Me.tbShpTipo.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbShpTipo, CType(resources.GetObject("tbShpTipo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpTipo, resources.GetString("tbShpTipo.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.hpAyuda.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Red
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        Me.hpAyuda.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Red
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.hpAyuda.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'lbShpLimInf
        '
        resources.ApplyResources(Me.lbShpLimInf, "lbShpLimInf")
        Me.lbShpLimInf.Name = "lbShpLimInf"
        Me.hpAyuda.SetShowHelp(Me.lbShpLimInf, CType(resources.GetObject("lbShpLimInf.ShowHelp"), Boolean))
        '
        'lbShpLimSup
        '
        resources.ApplyResources(Me.lbShpLimSup, "lbShpLimSup")
        Me.lbShpLimSup.Name = "lbShpLimSup"
        Me.hpAyuda.SetShowHelp(Me.lbShpLimSup, CType(resources.GetObject("lbShpLimSup.ShowHelp"), Boolean))
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.hpAyuda.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'tbShpNomFil
        '
        resources.ApplyResources(Me.tbShpNomFil, "tbShpNomFil")
        Me.tbShpNomFil.Name = "tbShpNomFil"
        Me.tbShpNomFil.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbShpNomFil, CType(resources.GetObject("tbShpNomFil.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpNomFil, resources.GetString("tbShpNomFil.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hpAyuda.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.tbShpNom)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.cbShpIncAer)
        Me.GroupBox3.Controls.Add(Me.btShpFuen)
        Me.GroupBox3.Controls.Add(Me.tbShpEsc)
        Me.GroupBox3.Controls.Add(Me.cbShpIncVis)
        Me.GroupBox3.Controls.Add(Me.tbShpEspLin)
        Me.GroupBox3.Controls.Add(Me.btShpLinea)
        Me.GroupBox3.Controls.Add(Me.btShpFondo)
        Me.GroupBox3.Controls.Add(Me.pbShpVisPre)
        Me.GroupBox3.Controls.Add(Me.tbShpTrans)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label9)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.hpAyuda.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'tbShpNom
        '
        resources.ApplyResources(Me.tbShpNom, "tbShpNom")
        Me.tbShpNom.Name = "tbShpNom"
        Me.hpAyuda.SetShowHelp(Me.tbShpNom, CType(resources.GetObject("tbShpNom.ShowHelp"), Boolean))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        Me.hpAyuda.SetShowHelp(Me.Label19, CType(resources.GetObject("Label19.ShowHelp"), Boolean))
        '
        'cbShpIncAer
        '
        resources.ApplyResources(Me.cbShpIncAer, "cbShpIncAer")
        Me.cbShpIncAer.Name = "cbShpIncAer"
        Me.hpAyuda.SetShowHelp(Me.cbShpIncAer, CType(resources.GetObject("cbShpIncAer.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpIncAer, resources.GetString("cbShpIncAer.ToolTip"))
        Me.cbShpIncAer.UseVisualStyleBackColor = True
        '
        'btShpFuen
        '
        Me.btShpFuen.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btShpFuen, "btShpFuen")
        Me.btShpFuen.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btShpFuen.Name = "btShpFuen"
        Me.hpAyuda.SetShowHelp(Me.btShpFuen, CType(resources.GetObject("btShpFuen.ShowHelp"), Boolean))
        Me.btShpFuen.UseVisualStyleBackColor = False
        '
        'tbShpEsc
        '
        resources.ApplyResources(Me.tbShpEsc, "tbShpEsc")
        Me.tbShpEsc.BackColor = System.Drawing.SystemColors.Control
        Me.tbShpEsc.Maximum = 10000
        Me.tbShpEsc.Minimum = 1
        Me.tbShpEsc.Name = "tbShpEsc"
        Me.hpAyuda.SetShowHelp(Me.tbShpEsc, CType(resources.GetObject("tbShpEsc.ShowHelp"), Boolean))
        Me.tbShpEsc.Tag = "Escala: "
        Me.tbShpEsc.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ttMensaje.SetToolTip(Me.tbShpEsc, resources.GetString("tbShpEsc.ToolTip"))
        Me.tbShpEsc.Value = 1
        '
        'cbShpIncVis
        '
        resources.ApplyResources(Me.cbShpIncVis, "cbShpIncVis")
        Me.cbShpIncVis.Name = "cbShpIncVis"
        Me.hpAyuda.SetShowHelp(Me.cbShpIncVis, CType(resources.GetObject("cbShpIncVis.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpIncVis, resources.GetString("cbShpIncVis.ToolTip"))
        Me.cbShpIncVis.UseVisualStyleBackColor = True
        '
        'tbShpEspLin
        '
        resources.ApplyResources(Me.tbShpEspLin, "tbShpEspLin")
        Me.tbShpEspLin.BackColor = System.Drawing.SystemColors.Control
        Me.tbShpEspLin.Maximum = 5
        Me.tbShpEspLin.Minimum = 1
        Me.tbShpEspLin.Name = "tbShpEspLin"
        Me.hpAyuda.SetShowHelp(Me.tbShpEspLin, CType(resources.GetObject("tbShpEspLin.ShowHelp"), Boolean))
        Me.tbShpEspLin.Tag = "Espesor linea: "
        Me.tbShpEspLin.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ttMensaje.SetToolTip(Me.tbShpEspLin, resources.GetString("tbShpEspLin.ToolTip"))
        Me.tbShpEspLin.Value = 1
        '
        'btShpLinea
        '
        Me.btShpLinea.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btShpLinea, "btShpLinea")
        Me.btShpLinea.Name = "btShpLinea"
        Me.hpAyuda.SetShowHelp(Me.btShpLinea, CType(resources.GetObject("btShpLinea.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpLinea, resources.GetString("btShpLinea.ToolTip"))
        Me.btShpLinea.UseVisualStyleBackColor = False
        '
        'btShpFondo
        '
        Me.btShpFondo.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btShpFondo, "btShpFondo")
        Me.btShpFondo.Name = "btShpFondo"
        Me.hpAyuda.SetShowHelp(Me.btShpFondo, CType(resources.GetObject("btShpFondo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpFondo, resources.GetString("btShpFondo.ToolTip"))
        Me.btShpFondo.UseVisualStyleBackColor = False
        '
        'pbShpVisPre
        '
        Me.pbShpVisPre.BackColor = System.Drawing.Color.White
        Me.pbShpVisPre.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.pbShpVisPre, "pbShpVisPre")
        Me.pbShpVisPre.Name = "pbShpVisPre"
        Me.hpAyuda.SetShowHelp(Me.pbShpVisPre, CType(resources.GetObject("pbShpVisPre.ShowHelp"), Boolean))
        Me.pbShpVisPre.TabStop = False
        '
        'tbShpTrans
        '
        resources.ApplyResources(Me.tbShpTrans, "tbShpTrans")
        Me.tbShpTrans.BackColor = System.Drawing.SystemColors.Control
        Me.tbShpTrans.Maximum = 100
        Me.tbShpTrans.Name = "tbShpTrans"
        Me.hpAyuda.SetShowHelp(Me.tbShpTrans, CType(resources.GetObject("tbShpTrans.ShowHelp"), Boolean))
        Me.tbShpTrans.SmallChange = 10
        Me.tbShpTrans.Tag = "Transparencia: "
        Me.tbShpTrans.TickFrequency = 10
        Me.tbShpTrans.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ttMensaje.SetToolTip(Me.tbShpTrans, resources.GetString("tbShpTrans.ToolTip"))
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        Me.hpAyuda.SetShowHelp(Me.Label14, CType(resources.GetObject("Label14.ShowHelp"), Boolean))
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        Me.hpAyuda.SetShowHelp(Me.Label13, CType(resources.GetObject("Label13.ShowHelp"), Boolean))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.hpAyuda.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.hpAyuda.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.hpAyuda.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.hpAyuda.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'tpDatos
        '
        Me.tpDatos.BackColor = System.Drawing.Color.Transparent
        Me.tpDatos.Controls.Add(Me.GroupBox6)
        Me.tpDatos.Controls.Add(Me.gbVisDatos)
        Me.tpDatos.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.tpDatos, "tpDatos")
        Me.tpDatos.Name = "tpDatos"
        Me.hpAyuda.SetShowHelp(Me.tpDatos, CType(resources.GetObject("tpDatos.ShowHelp"), Boolean))
        Me.tpDatos.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btShpImaEli)
        Me.GroupBox6.Controls.Add(Me.pbShpImaVisPrev)
        Me.GroupBox6.Controls.Add(Me.tbShpIma)
        Me.GroupBox6.Controls.Add(Me.btShpImaBus)
        Me.GroupBox6.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.hpAyuda.SetShowHelp(Me.GroupBox6, CType(resources.GetObject("GroupBox6.ShowHelp"), Boolean))
        Me.GroupBox6.TabStop = False
        '
        'btShpImaEli
        '
        resources.ApplyResources(Me.btShpImaEli, "btShpImaEli")
        Me.btShpImaEli.Name = "btShpImaEli"
        Me.hpAyuda.SetShowHelp(Me.btShpImaEli, CType(resources.GetObject("btShpImaEli.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpImaEli, resources.GetString("btShpImaEli.ToolTip"))
        Me.btShpImaEli.UseVisualStyleBackColor = True
        '
        'pbShpImaVisPrev
        '
        Me.pbShpImaVisPrev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.pbShpImaVisPrev, "pbShpImaVisPrev")
        Me.pbShpImaVisPrev.Name = "pbShpImaVisPrev"
        Me.hpAyuda.SetShowHelp(Me.pbShpImaVisPrev, CType(resources.GetObject("pbShpImaVisPrev.ShowHelp"), Boolean))
        Me.pbShpImaVisPrev.TabStop = False
        Me.ttMensaje.SetToolTip(Me.pbShpImaVisPrev, resources.GetString("pbShpImaVisPrev.ToolTip"))
        '
        'tbShpIma
        '
        resources.ApplyResources(Me.tbShpIma, "tbShpIma")
        Me.tbShpIma.Name = "tbShpIma"
        Me.tbShpIma.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbShpIma, CType(resources.GetObject("tbShpIma.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpIma, resources.GetString("tbShpIma.ToolTip"))
        '
        'btShpImaBus
        '
        resources.ApplyResources(Me.btShpImaBus, "btShpImaBus")
        Me.btShpImaBus.Name = "btShpImaBus"
        Me.hpAyuda.SetShowHelp(Me.btShpImaBus, CType(resources.GetObject("btShpImaBus.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpImaBus, resources.GetString("btShpImaBus.ToolTip"))
        Me.btShpImaBus.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.hpAyuda.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'gbVisDatos
        '
        Me.gbVisDatos.Controls.Add(Me.btShpActCam)
        Me.gbVisDatos.Controls.Add(Me.cbShpBorFon)
        Me.gbVisDatos.Controls.Add(Me.cbShpTexto)
        Me.gbVisDatos.Controls.Add(Me.Label43)
        Me.gbVisDatos.Controls.Add(Me.cbShpEsc)
        Me.gbVisDatos.Controls.Add(Me.cbShpPosY)
        Me.gbVisDatos.Controls.Add(Me.Label42)
        Me.gbVisDatos.Controls.Add(Me.Label41)
        Me.gbVisDatos.Controls.Add(Me.Label40)
        Me.gbVisDatos.Controls.Add(Me.cbShpPosX)
        Me.gbVisDatos.Controls.Add(Me.cbShpFondo)
        Me.gbVisDatos.Controls.Add(Me.Label39)
        Me.gbVisDatos.Controls.Add(Me.Label35)
        Me.gbVisDatos.Controls.Add(Me.cbShpBorde)
        resources.ApplyResources(Me.gbVisDatos, "gbVisDatos")
        Me.gbVisDatos.Name = "gbVisDatos"
        Me.hpAyuda.SetShowHelp(Me.gbVisDatos, CType(resources.GetObject("gbVisDatos.ShowHelp"), Boolean))
        Me.gbVisDatos.TabStop = False
        '
        'btShpActCam
        '
        resources.ApplyResources(Me.btShpActCam, "btShpActCam")
        Me.btShpActCam.Name = "btShpActCam"
        Me.hpAyuda.SetShowHelp(Me.btShpActCam, CType(resources.GetObject("btShpActCam.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpActCam, resources.GetString("btShpActCam.ToolTip"))
        Me.btShpActCam.UseVisualStyleBackColor = True
        '
        'cbShpBorFon
        '
        resources.ApplyResources(Me.cbShpBorFon, "cbShpBorFon")
        Me.cbShpBorFon.Name = "cbShpBorFon"
        Me.hpAyuda.SetShowHelp(Me.cbShpBorFon, CType(resources.GetObject("cbShpBorFon.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpBorFon, resources.GetString("cbShpBorFon.ToolTip"))
        Me.cbShpBorFon.UseVisualStyleBackColor = True
        '
        'cbShpTexto
        '
        Me.cbShpTexto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpTexto, "cbShpTexto")
        Me.cbShpTexto.FormattingEnabled = True
        Me.cbShpTexto.Name = "cbShpTexto"
        Me.hpAyuda.SetShowHelp(Me.cbShpTexto, CType(resources.GetObject("cbShpTexto.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpTexto, resources.GetString("cbShpTexto.ToolTip"))
        '
        'Label43
        '
        resources.ApplyResources(Me.Label43, "Label43")
        Me.Label43.Name = "Label43"
        Me.hpAyuda.SetShowHelp(Me.Label43, CType(resources.GetObject("Label43.ShowHelp"), Boolean))
        '
        'cbShpEsc
        '
        Me.cbShpEsc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpEsc, "cbShpEsc")
        Me.cbShpEsc.FormattingEnabled = True
        Me.cbShpEsc.Name = "cbShpEsc"
        Me.hpAyuda.SetShowHelp(Me.cbShpEsc, CType(resources.GetObject("cbShpEsc.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpEsc, resources.GetString("cbShpEsc.ToolTip"))
        '
        'cbShpPosY
        '
        Me.cbShpPosY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpPosY, "cbShpPosY")
        Me.cbShpPosY.FormattingEnabled = True
        Me.cbShpPosY.Name = "cbShpPosY"
        Me.hpAyuda.SetShowHelp(Me.cbShpPosY, CType(resources.GetObject("cbShpPosY.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpPosY, resources.GetString("cbShpPosY.ToolTip"))
        '
        'Label42
        '
        resources.ApplyResources(Me.Label42, "Label42")
        Me.Label42.Name = "Label42"
        Me.hpAyuda.SetShowHelp(Me.Label42, CType(resources.GetObject("Label42.ShowHelp"), Boolean))
        '
        'Label41
        '
        resources.ApplyResources(Me.Label41, "Label41")
        Me.Label41.Name = "Label41"
        Me.hpAyuda.SetShowHelp(Me.Label41, CType(resources.GetObject("Label41.ShowHelp"), Boolean))
        '
        'Label40
        '
        resources.ApplyResources(Me.Label40, "Label40")
        Me.Label40.Name = "Label40"
        Me.hpAyuda.SetShowHelp(Me.Label40, CType(resources.GetObject("Label40.ShowHelp"), Boolean))
        '
        'cbShpPosX
        '
        Me.cbShpPosX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpPosX, "cbShpPosX")
        Me.cbShpPosX.FormattingEnabled = True
        Me.cbShpPosX.Name = "cbShpPosX"
        Me.hpAyuda.SetShowHelp(Me.cbShpPosX, CType(resources.GetObject("cbShpPosX.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpPosX, resources.GetString("cbShpPosX.ToolTip"))
        '
        'cbShpFondo
        '
        Me.cbShpFondo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpFondo, "cbShpFondo")
        Me.cbShpFondo.FormattingEnabled = True
        Me.cbShpFondo.Name = "cbShpFondo"
        Me.hpAyuda.SetShowHelp(Me.cbShpFondo, CType(resources.GetObject("cbShpFondo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpFondo, resources.GetString("cbShpFondo.ToolTip"))
        '
        'Label39
        '
        resources.ApplyResources(Me.Label39, "Label39")
        Me.Label39.Name = "Label39"
        Me.hpAyuda.SetShowHelp(Me.Label39, CType(resources.GetObject("Label39.ShowHelp"), Boolean))
        '
        'Label35
        '
        resources.ApplyResources(Me.Label35, "Label35")
        Me.Label35.Name = "Label35"
        Me.hpAyuda.SetShowHelp(Me.Label35, CType(resources.GetObject("Label35.ShowHelp"), Boolean))
        '
        'cbShpBorde
        '
        Me.cbShpBorde.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbShpBorde, "cbShpBorde")
        Me.cbShpBorde.FormattingEnabled = True
        Me.cbShpBorde.Name = "cbShpBorde"
        Me.hpAyuda.SetShowHelp(Me.cbShpBorde, CType(resources.GetObject("cbShpBorde.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpBorde, resources.GetString("cbShpBorde.ToolTip"))
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbShpVerID)
        Me.GroupBox2.Controls.Add(Me.cbShpVerTab)
        Me.GroupBox2.Controls.Add(Me.cbShpBusInf)
        Me.GroupBox2.Controls.Add(Me.tbShpDes)
        Me.GroupBox2.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.hpAyuda.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'cbShpVerID
        '
        resources.ApplyResources(Me.cbShpVerID, "cbShpVerID")
        Me.cbShpVerID.Name = "cbShpVerID"
        Me.hpAyuda.SetShowHelp(Me.cbShpVerID, CType(resources.GetObject("cbShpVerID.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpVerID, resources.GetString("cbShpVerID.ToolTip"))
        Me.cbShpVerID.UseVisualStyleBackColor = True
        '
        'cbShpVerTab
        '
        resources.ApplyResources(Me.cbShpVerTab, "cbShpVerTab")
        Me.cbShpVerTab.Name = "cbShpVerTab"
        Me.hpAyuda.SetShowHelp(Me.cbShpVerTab, CType(resources.GetObject("cbShpVerTab.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpVerTab, resources.GetString("cbShpVerTab.ToolTip"))
        Me.cbShpVerTab.UseVisualStyleBackColor = True
        '
        'cbShpBusInf
        '
        resources.ApplyResources(Me.cbShpBusInf, "cbShpBusInf")
        Me.cbShpBusInf.Name = "cbShpBusInf"
        Me.hpAyuda.SetShowHelp(Me.cbShpBusInf, CType(resources.GetObject("cbShpBusInf.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpBusInf, resources.GetString("cbShpBusInf.ToolTip"))
        Me.cbShpBusInf.UseVisualStyleBackColor = True
        '
        'tbShpDes
        '
        resources.ApplyResources(Me.tbShpDes, "tbShpDes")
        Me.tbShpDes.Name = "tbShpDes"
        Me.hpAyuda.SetShowHelp(Me.tbShpDes, CType(resources.GetObject("tbShpDes.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpDes, resources.GetString("tbShpDes.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.hpAyuda.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'tpPaletas
        '
        Me.tpPaletas.BackColor = System.Drawing.Color.Transparent
        Me.tpPaletas.Controls.Add(Me.gbConfPal1)
        Me.tpPaletas.Controls.Add(Me.gbConfPal2)
        resources.ApplyResources(Me.tpPaletas, "tpPaletas")
        Me.tpPaletas.Name = "tpPaletas"
        Me.hpAyuda.SetShowHelp(Me.tpPaletas, CType(resources.GetObject("tpPaletas.ShowHelp"), Boolean))
        Me.tpPaletas.UseVisualStyleBackColor = True
        '
        'gbConfPal1
        '
        Me.gbConfPal1.Controls.Add(Me.tbShpRanPal)
        Me.gbConfPal1.Controls.Add(Me.tbShpForPal)
        Me.gbConfPal1.Controls.Add(Me.btShpFuePal)
        Me.gbConfPal1.Controls.Add(Me.Label20)
        Me.gbConfPal1.Controls.Add(Me.Label17)
        Me.gbConfPal1.Controls.Add(Me.cbShpVisPal)
        Me.gbConfPal1.Controls.Add(Me.Label22)
        Me.gbConfPal1.Controls.Add(Me.Label21)
        Me.gbConfPal1.Controls.Add(Me.tbShpDesPal)
        resources.ApplyResources(Me.gbConfPal1, "gbConfPal1")
        Me.gbConfPal1.Name = "gbConfPal1"
        Me.hpAyuda.SetShowHelp(Me.gbConfPal1, CType(resources.GetObject("gbConfPal1.ShowHelp"), Boolean))
        Me.gbConfPal1.TabStop = False
        '
        'tbShpRanPal
        '
        resources.ApplyResources(Me.tbShpRanPal, "tbShpRanPal")
        Me.tbShpRanPal.Name = "tbShpRanPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpRanPal, CType(resources.GetObject("tbShpRanPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpRanPal, resources.GetString("tbShpRanPal.ToolTip"))
        '
        'tbShpForPal
        '
        resources.ApplyResources(Me.tbShpForPal, "tbShpForPal")
        Me.tbShpForPal.Name = "tbShpForPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpForPal, CType(resources.GetObject("tbShpForPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpForPal, resources.GetString("tbShpForPal.ToolTip"))
        '
        'btShpFuePal
        '
        Me.btShpFuePal.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btShpFuePal, "btShpFuePal")
        Me.btShpFuePal.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btShpFuePal.Name = "btShpFuePal"
        Me.hpAyuda.SetShowHelp(Me.btShpFuePal, CType(resources.GetObject("btShpFuePal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btShpFuePal, resources.GetString("btShpFuePal.ToolTip"))
        Me.btShpFuePal.UseVisualStyleBackColor = False
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        Me.hpAyuda.SetShowHelp(Me.Label20, CType(resources.GetObject("Label20.ShowHelp"), Boolean))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        Me.hpAyuda.SetShowHelp(Me.Label17, CType(resources.GetObject("Label17.ShowHelp"), Boolean))
        '
        'cbShpVisPal
        '
        resources.ApplyResources(Me.cbShpVisPal, "cbShpVisPal")
        Me.cbShpVisPal.Name = "cbShpVisPal"
        Me.hpAyuda.SetShowHelp(Me.cbShpVisPal, CType(resources.GetObject("cbShpVisPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpVisPal, resources.GetString("cbShpVisPal.ToolTip"))
        Me.cbShpVisPal.UseVisualStyleBackColor = True
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        Me.hpAyuda.SetShowHelp(Me.Label22, CType(resources.GetObject("Label22.ShowHelp"), Boolean))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        Me.hpAyuda.SetShowHelp(Me.Label21, CType(resources.GetObject("Label21.ShowHelp"), Boolean))
        '
        'tbShpDesPal
        '
        resources.ApplyResources(Me.tbShpDesPal, "tbShpDesPal")
        Me.tbShpDesPal.Name = "tbShpDesPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpDesPal, CType(resources.GetObject("tbShpDesPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpDesPal, resources.GetString("tbShpDesPal.ToolTip"))
        '
        'gbConfPal2
        '
        Me.gbConfPal2.Controls.Add(Me.cbShpConRan3)
        Me.gbConfPal2.Controls.Add(Me.cbShpConRan2)
        Me.gbConfPal2.Controls.Add(Me.cbShpConRan1)
        Me.gbConfPal2.Controls.Add(Me.cbShpAutoColPal)
        Me.gbConfPal2.Controls.Add(Me.cbShpAutoRanPal)
        Me.gbConfPal2.Controls.Add(Me.Label24)
        Me.gbConfPal2.Controls.Add(Me.tbShpMaxRanPal)
        Me.gbConfPal2.Controls.Add(Me.Label23)
        Me.gbConfPal2.Controls.Add(Me.tbShpMinRanPal)
        Me.gbConfPal2.Controls.Add(Me.tbShpMedRanPal)
        Me.gbConfPal2.Controls.Add(Me.pbShpVisPal)
        resources.ApplyResources(Me.gbConfPal2, "gbConfPal2")
        Me.gbConfPal2.Name = "gbConfPal2"
        Me.hpAyuda.SetShowHelp(Me.gbConfPal2, CType(resources.GetObject("gbConfPal2.ShowHelp"), Boolean))
        Me.gbConfPal2.TabStop = False
        '
        'cbShpConRan3
        '
        resources.ApplyResources(Me.cbShpConRan3, "cbShpConRan3")
        Me.cbShpConRan3.BackColor = System.Drawing.Color.White
        Me.cbShpConRan3.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.cbShpConRan3.FlatAppearance.BorderSize = 3
        Me.cbShpConRan3.Name = "cbShpConRan3"
        Me.hpAyuda.SetShowHelp(Me.cbShpConRan3, CType(resources.GetObject("cbShpConRan3.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpConRan3, resources.GetString("cbShpConRan3.ToolTip"))
        Me.cbShpConRan3.UseVisualStyleBackColor = False
        '
        'cbShpConRan2
        '
        resources.ApplyResources(Me.cbShpConRan2, "cbShpConRan2")
        Me.cbShpConRan2.BackColor = System.Drawing.Color.White
        Me.cbShpConRan2.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.cbShpConRan2.FlatAppearance.BorderSize = 3
        Me.cbShpConRan2.Name = "cbShpConRan2"
        Me.hpAyuda.SetShowHelp(Me.cbShpConRan2, CType(resources.GetObject("cbShpConRan2.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpConRan2, resources.GetString("cbShpConRan2.ToolTip"))
        Me.cbShpConRan2.UseVisualStyleBackColor = False
        '
        'cbShpConRan1
        '
        resources.ApplyResources(Me.cbShpConRan1, "cbShpConRan1")
        Me.cbShpConRan1.BackColor = System.Drawing.Color.White
        Me.cbShpConRan1.FlatAppearance.BorderColor = System.Drawing.Color.SteelBlue
        Me.cbShpConRan1.FlatAppearance.BorderSize = 3
        Me.cbShpConRan1.Name = "cbShpConRan1"
        Me.hpAyuda.SetShowHelp(Me.cbShpConRan1, CType(resources.GetObject("cbShpConRan1.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpConRan1, resources.GetString("cbShpConRan1.ToolTip"))
        Me.cbShpConRan1.UseVisualStyleBackColor = False
        '
        'cbShpAutoColPal
        '
        Me.cbShpAutoColPal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShpAutoColPal.FormattingEnabled = True
        Me.cbShpAutoColPal.Items.AddRange(New Object() {resources.GetString("cbShpAutoColPal.Items"), resources.GetString("cbShpAutoColPal.Items1"), resources.GetString("cbShpAutoColPal.Items2"), resources.GetString("cbShpAutoColPal.Items3"), resources.GetString("cbShpAutoColPal.Items4"), resources.GetString("cbShpAutoColPal.Items5"), resources.GetString("cbShpAutoColPal.Items6"), resources.GetString("cbShpAutoColPal.Items7"), resources.GetString("cbShpAutoColPal.Items8"), resources.GetString("cbShpAutoColPal.Items9"), resources.GetString("cbShpAutoColPal.Items10"), resources.GetString("cbShpAutoColPal.Items11"), resources.GetString("cbShpAutoColPal.Items12"), resources.GetString("cbShpAutoColPal.Items13")})
        resources.ApplyResources(Me.cbShpAutoColPal, "cbShpAutoColPal")
        Me.cbShpAutoColPal.Name = "cbShpAutoColPal"
        Me.hpAyuda.SetShowHelp(Me.cbShpAutoColPal, CType(resources.GetObject("cbShpAutoColPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpAutoColPal, resources.GetString("cbShpAutoColPal.ToolTip"))
        '
        'cbShpAutoRanPal
        '
        Me.cbShpAutoRanPal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbShpAutoRanPal.FormattingEnabled = True
        Me.cbShpAutoRanPal.Items.AddRange(New Object() {resources.GetString("cbShpAutoRanPal.Items"), resources.GetString("cbShpAutoRanPal.Items1"), resources.GetString("cbShpAutoRanPal.Items2"), resources.GetString("cbShpAutoRanPal.Items3"), resources.GetString("cbShpAutoRanPal.Items4")})
        resources.ApplyResources(Me.cbShpAutoRanPal, "cbShpAutoRanPal")
        Me.cbShpAutoRanPal.Name = "cbShpAutoRanPal"
        Me.hpAyuda.SetShowHelp(Me.cbShpAutoRanPal, CType(resources.GetObject("cbShpAutoRanPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbShpAutoRanPal, resources.GetString("cbShpAutoRanPal.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        Me.hpAyuda.SetShowHelp(Me.Label24, CType(resources.GetObject("Label24.ShowHelp"), Boolean))
        '
        'tbShpMaxRanPal
        '
        resources.ApplyResources(Me.tbShpMaxRanPal, "tbShpMaxRanPal")
        Me.tbShpMaxRanPal.Name = "tbShpMaxRanPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpMaxRanPal, CType(resources.GetObject("tbShpMaxRanPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpMaxRanPal, resources.GetString("tbShpMaxRanPal.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        Me.hpAyuda.SetShowHelp(Me.Label23, CType(resources.GetObject("Label23.ShowHelp"), Boolean))
        '
        'tbShpMinRanPal
        '
        resources.ApplyResources(Me.tbShpMinRanPal, "tbShpMinRanPal")
        Me.tbShpMinRanPal.Name = "tbShpMinRanPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpMinRanPal, CType(resources.GetObject("tbShpMinRanPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpMinRanPal, resources.GetString("tbShpMinRanPal.ToolTip"))
        '
        'tbShpMedRanPal
        '
        resources.ApplyResources(Me.tbShpMedRanPal, "tbShpMedRanPal")
        Me.tbShpMedRanPal.Name = "tbShpMedRanPal"
        Me.hpAyuda.SetShowHelp(Me.tbShpMedRanPal, CType(resources.GetObject("tbShpMedRanPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbShpMedRanPal, resources.GetString("tbShpMedRanPal.ToolTip"))
        '
        'pbShpVisPal
        '
        Me.pbShpVisPal.BackColor = System.Drawing.Color.White
        Me.pbShpVisPal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.pbShpVisPal, "pbShpVisPal")
        Me.pbShpVisPal.Name = "pbShpVisPal"
        Me.hpAyuda.SetShowHelp(Me.pbShpVisPal, CType(resources.GetObject("pbShpVisPal.ShowHelp"), Boolean))
        Me.pbShpVisPal.TabStop = False
        Me.ttMensaje.SetToolTip(Me.pbShpVisPal, resources.GetString("pbShpVisPal.ToolTip"))
        '
        'tpEscala
        '
        Me.tpEscala.Controls.Add(Me.gbEscCon1)
        Me.tpEscala.Controls.Add(Me.gbEscCon2)
        resources.ApplyResources(Me.tpEscala, "tpEscala")
        Me.tpEscala.Name = "tpEscala"
        Me.hpAyuda.SetShowHelp(Me.tpEscala, CType(resources.GetObject("tpEscala.ShowHelp"), Boolean))
        Me.tpEscala.UseVisualStyleBackColor = True
        '
        'gbEscCon1
        '
        Me.gbEscCon1.Controls.Add(Me.btEscCol)
        Me.gbEscCon1.Controls.Add(Me.Label51)
        Me.gbEscCon1.Controls.Add(Me.btEscFue)
        Me.gbEscCon1.Controls.Add(Me.cbEscVis)
        Me.gbEscCon1.Controls.Add(Me.Label48)
        Me.gbEscCon1.Controls.Add(Me.Label50)
        Me.gbEscCon1.Controls.Add(Me.tbEscDes)
        Me.gbEscCon1.Controls.Add(Me.Label45)
        Me.gbEscCon1.Controls.Add(Me.cbEscPal)
        resources.ApplyResources(Me.gbEscCon1, "gbEscCon1")
        Me.gbEscCon1.Name = "gbEscCon1"
        Me.hpAyuda.SetShowHelp(Me.gbEscCon1, CType(resources.GetObject("gbEscCon1.ShowHelp"), Boolean))
        Me.gbEscCon1.TabStop = False
        '
        'btEscCol
        '
        Me.btEscCol.BackColor = System.Drawing.Color.BlanchedAlmond
        resources.ApplyResources(Me.btEscCol, "btEscCol")
        Me.btEscCol.Name = "btEscCol"
        Me.hpAyuda.SetShowHelp(Me.btEscCol, CType(resources.GetObject("btEscCol.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btEscCol, resources.GetString("btEscCol.ToolTip"))
        Me.btEscCol.UseVisualStyleBackColor = False
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        Me.hpAyuda.SetShowHelp(Me.Label51, CType(resources.GetObject("Label51.ShowHelp"), Boolean))
        '
        'btEscFue
        '
        Me.btEscFue.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btEscFue, "btEscFue")
        Me.btEscFue.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btEscFue.Name = "btEscFue"
        Me.hpAyuda.SetShowHelp(Me.btEscFue, CType(resources.GetObject("btEscFue.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btEscFue, resources.GetString("btEscFue.ToolTip"))
        Me.btEscFue.UseVisualStyleBackColor = False
        '
        'cbEscVis
        '
        resources.ApplyResources(Me.cbEscVis, "cbEscVis")
        Me.cbEscVis.Name = "cbEscVis"
        Me.hpAyuda.SetShowHelp(Me.cbEscVis, CType(resources.GetObject("cbEscVis.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbEscVis, resources.GetString("cbEscVis.ToolTip"))
        Me.cbEscVis.UseVisualStyleBackColor = True
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        Me.hpAyuda.SetShowHelp(Me.Label48, CType(resources.GetObject("Label48.ShowHelp"), Boolean))
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        Me.hpAyuda.SetShowHelp(Me.Label50, CType(resources.GetObject("Label50.ShowHelp"), Boolean))
        '
        'tbEscDes
        '
        resources.ApplyResources(Me.tbEscDes, "tbEscDes")
        Me.tbEscDes.Name = "tbEscDes"
        Me.hpAyuda.SetShowHelp(Me.tbEscDes, CType(resources.GetObject("tbEscDes.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbEscDes, resources.GetString("tbEscDes.ToolTip"))
        '
        'Label45
        '
        resources.ApplyResources(Me.Label45, "Label45")
        Me.Label45.Name = "Label45"
        Me.hpAyuda.SetShowHelp(Me.Label45, CType(resources.GetObject("Label45.ShowHelp"), Boolean))
        '
        'cbEscPal
        '
        Me.cbEscPal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbEscPal, "cbEscPal")
        Me.cbEscPal.FormattingEnabled = True
        Me.cbEscPal.Name = "cbEscPal"
        Me.hpAyuda.SetShowHelp(Me.cbEscPal, CType(resources.GetObject("cbEscPal.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbEscPal, resources.GetString("cbEscPal.ToolTip"))
        '
        'gbEscCon2
        '
        Me.gbEscCon2.Controls.Add(Me.tbEscFor)
        Me.gbEscCon2.Controls.Add(Me.tbEscMax)
        Me.gbEscCon2.Controls.Add(Me.Label47)
        Me.gbEscCon2.Controls.Add(Me.tbEscMin)
        Me.gbEscCon2.Controls.Add(Me.Label46)
        Me.gbEscCon2.Controls.Add(Me.Label49)
        Me.gbEscCon2.Controls.Add(Me.tbEscTotRan)
        Me.gbEscCon2.Controls.Add(Me.Label44)
        resources.ApplyResources(Me.gbEscCon2, "gbEscCon2")
        Me.gbEscCon2.Name = "gbEscCon2"
        Me.hpAyuda.SetShowHelp(Me.gbEscCon2, CType(resources.GetObject("gbEscCon2.ShowHelp"), Boolean))
        Me.gbEscCon2.TabStop = False
        '
        'tbEscFor
        '
        resources.ApplyResources(Me.tbEscFor, "tbEscFor")
        Me.tbEscFor.Name = "tbEscFor"
        Me.hpAyuda.SetShowHelp(Me.tbEscFor, CType(resources.GetObject("tbEscFor.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbEscFor, resources.GetString("tbEscFor.ToolTip"))
        '
        'tbEscMax
        '
        resources.ApplyResources(Me.tbEscMax, "tbEscMax")
        Me.tbEscMax.Name = "tbEscMax"
        Me.hpAyuda.SetShowHelp(Me.tbEscMax, CType(resources.GetObject("tbEscMax.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbEscMax, resources.GetString("tbEscMax.ToolTip"))
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        Me.hpAyuda.SetShowHelp(Me.Label47, CType(resources.GetObject("Label47.ShowHelp"), Boolean))
        '
        'tbEscMin
        '
        resources.ApplyResources(Me.tbEscMin, "tbEscMin")
        Me.tbEscMin.Name = "tbEscMin"
        Me.hpAyuda.SetShowHelp(Me.tbEscMin, CType(resources.GetObject("tbEscMin.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbEscMin, resources.GetString("tbEscMin.ToolTip"))
        '
        'Label46
        '
        resources.ApplyResources(Me.Label46, "Label46")
        Me.Label46.Name = "Label46"
        Me.hpAyuda.SetShowHelp(Me.Label46, CType(resources.GetObject("Label46.ShowHelp"), Boolean))
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        Me.hpAyuda.SetShowHelp(Me.Label49, CType(resources.GetObject("Label49.ShowHelp"), Boolean))
        '
        'tbEscTotRan
        '
        resources.ApplyResources(Me.tbEscTotRan, "tbEscTotRan")
        Me.tbEscTotRan.Name = "tbEscTotRan"
        Me.hpAyuda.SetShowHelp(Me.tbEscTotRan, CType(resources.GetObject("tbEscTotRan.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbEscTotRan, resources.GetString("tbEscTotRan.ToolTip"))
        '
        'Label44
        '
        resources.ApplyResources(Me.Label44, "Label44")
        Me.Label44.Name = "Label44"
        Me.hpAyuda.SetShowHelp(Me.Label44, CType(resources.GetObject("Label44.ShowHelp"), Boolean))
        '
        'gbPropGrillas
        '
        Me.gbPropGrillas.Controls.Add(Me.tcGrillas)
        resources.ApplyResources(Me.gbPropGrillas, "gbPropGrillas")
        Me.gbPropGrillas.Name = "gbPropGrillas"
        Me.hpAyuda.SetShowHelp(Me.gbPropGrillas, CType(resources.GetObject("gbPropGrillas.ShowHelp"), Boolean))
        Me.gbPropGrillas.TabStop = False
        '
        'tcGrillas
        '
        Me.tcGrillas.Controls.Add(Me.tbBasGri)
        Me.tcGrillas.Controls.Add(Me.tpPalGri)
        resources.ApplyResources(Me.tcGrillas, "tcGrillas")
        Me.tcGrillas.Name = "tcGrillas"
        Me.tcGrillas.SelectedIndex = 0
        Me.hpAyuda.SetShowHelp(Me.tcGrillas, CType(resources.GetObject("tcGrillas.ShowHelp"), Boolean))
        '
        'tbBasGri
        '
        Me.tbBasGri.BackColor = System.Drawing.SystemColors.Control
        Me.tbBasGri.Controls.Add(Me.GroupBox4)
        Me.tbBasGri.Controls.Add(Me.GroupBox8)
        Me.tbBasGri.Controls.Add(Me.GroupBox7)
        resources.ApplyResources(Me.tbBasGri, "tbBasGri")
        Me.tbBasGri.Name = "tbBasGri"
        Me.hpAyuda.SetShowHelp(Me.tbBasGri, CType(resources.GetObject("tbBasGri.ShowHelp"), Boolean))
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.tbAMEEsp)
        Me.GroupBox4.Controls.Add(Me.tbAMEPaso)
        Me.GroupBox4.Controls.Add(Me.btAMEFuen)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.btAMEBorde)
        Me.GroupBox4.Controls.Add(Me.btAMETexto)
        Me.GroupBox4.Controls.Add(Me.Label36)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.hpAyuda.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.Label34.Name = "Label34"
        Me.hpAyuda.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        '
        'tbAMEEsp
        '
        resources.ApplyResources(Me.tbAMEEsp, "tbAMEEsp")
        Me.tbAMEEsp.BackColor = System.Drawing.SystemColors.Control
        Me.tbAMEEsp.LargeChange = 1
        Me.tbAMEEsp.Maximum = 5
        Me.tbAMEEsp.Minimum = 1
        Me.tbAMEEsp.Name = "tbAMEEsp"
        Me.hpAyuda.SetShowHelp(Me.tbAMEEsp, CType(resources.GetObject("tbAMEEsp.ShowHelp"), Boolean))
        Me.tbAMEEsp.Tag = "Transparencia: "
        Me.tbAMEEsp.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ttMensaje.SetToolTip(Me.tbAMEEsp, resources.GetString("tbAMEEsp.ToolTip"))
        Me.tbAMEEsp.Value = 1
        '
        'tbAMEPaso
        '
        resources.ApplyResources(Me.tbAMEPaso, "tbAMEPaso")
        Me.tbAMEPaso.Name = "tbAMEPaso"
        Me.hpAyuda.SetShowHelp(Me.tbAMEPaso, CType(resources.GetObject("tbAMEPaso.ShowHelp"), Boolean))
        '
        'btAMEFuen
        '
        Me.btAMEFuen.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btAMEFuen, "btAMEFuen")
        Me.btAMEFuen.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.btAMEFuen.Name = "btAMEFuen"
        Me.hpAyuda.SetShowHelp(Me.btAMEFuen, CType(resources.GetObject("btAMEFuen.ShowHelp"), Boolean))
        Me.btAMEFuen.UseVisualStyleBackColor = False
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        Me.hpAyuda.SetShowHelp(Me.Label27, CType(resources.GetObject("Label27.ShowHelp"), Boolean))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.Label32.Name = "Label32"
        Me.hpAyuda.SetShowHelp(Me.Label32, CType(resources.GetObject("Label32.ShowHelp"), Boolean))
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.Label33.Name = "Label33"
        Me.hpAyuda.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        '
        'btAMEBorde
        '
        Me.btAMEBorde.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btAMEBorde, "btAMEBorde")
        Me.btAMEBorde.Name = "btAMEBorde"
        Me.hpAyuda.SetShowHelp(Me.btAMEBorde, CType(resources.GetObject("btAMEBorde.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAMEBorde, resources.GetString("btAMEBorde.ToolTip"))
        Me.btAMEBorde.UseVisualStyleBackColor = False
        '
        'btAMETexto
        '
        Me.btAMETexto.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.btAMETexto, "btAMETexto")
        Me.btAMETexto.Name = "btAMETexto"
        Me.hpAyuda.SetShowHelp(Me.btAMETexto, CType(resources.GetObject("btAMETexto.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAMETexto, resources.GetString("btAMETexto.ToolTip"))
        Me.btAMETexto.UseVisualStyleBackColor = False
        '
        'Label36
        '
        resources.ApplyResources(Me.Label36, "Label36")
        Me.Label36.Name = "Label36"
        Me.hpAyuda.SetShowHelp(Me.Label36, CType(resources.GetObject("Label36.ShowHelp"), Boolean))
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.tbAmeDesc)
        Me.GroupBox8.Controls.Add(Me.Label38)
        Me.GroupBox8.Controls.Add(Me.tbAmeNom)
        Me.GroupBox8.Controls.Add(Me.Label30)
        Me.GroupBox8.Controls.Add(Me.Label31)
        Me.GroupBox8.Controls.Add(Me.cbAMEVis)
        Me.GroupBox8.Controls.Add(Me.tbAMECalVis)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.hpAyuda.SetShowHelp(Me.GroupBox8, CType(resources.GetObject("GroupBox8.ShowHelp"), Boolean))
        Me.GroupBox8.TabStop = False
        '
        'tbAmeDesc
        '
        resources.ApplyResources(Me.tbAmeDesc, "tbAmeDesc")
        Me.tbAmeDesc.Name = "tbAmeDesc"
        Me.hpAyuda.SetShowHelp(Me.tbAmeDesc, CType(resources.GetObject("tbAmeDesc.ShowHelp"), Boolean))
        '
        'Label38
        '
        resources.ApplyResources(Me.Label38, "Label38")
        Me.Label38.Name = "Label38"
        Me.hpAyuda.SetShowHelp(Me.Label38, CType(resources.GetObject("Label38.ShowHelp"), Boolean))
        '
        'tbAmeNom
        '
        resources.ApplyResources(Me.tbAmeNom, "tbAmeNom")
        Me.tbAmeNom.Name = "tbAmeNom"
        Me.hpAyuda.SetShowHelp(Me.tbAmeNom, CType(resources.GetObject("tbAmeNom.ShowHelp"), Boolean))
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        Me.hpAyuda.SetShowHelp(Me.Label30, CType(resources.GetObject("Label30.ShowHelp"), Boolean))
        '
        'Label31
        '
        resources.ApplyResources(Me.Label31, "Label31")
        Me.Label31.Name = "Label31"
        Me.hpAyuda.SetShowHelp(Me.Label31, CType(resources.GetObject("Label31.ShowHelp"), Boolean))
        '
        'cbAMEVis
        '
        resources.ApplyResources(Me.cbAMEVis, "cbAMEVis")
        Me.cbAMEVis.Name = "cbAMEVis"
        Me.hpAyuda.SetShowHelp(Me.cbAMEVis, CType(resources.GetObject("cbAMEVis.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.cbAMEVis, resources.GetString("cbAMEVis.ToolTip"))
        Me.cbAMEVis.UseVisualStyleBackColor = True
        '
        'tbAMECalVis
        '
        resources.ApplyResources(Me.tbAMECalVis, "tbAMECalVis")
        Me.tbAMECalVis.BackColor = System.Drawing.SystemColors.Control
        Me.tbAMECalVis.LargeChange = 1
        Me.tbAMECalVis.Maximum = 3
        Me.tbAMECalVis.Minimum = 1
        Me.tbAMECalVis.Name = "tbAMECalVis"
        Me.hpAyuda.SetShowHelp(Me.tbAMECalVis, CType(resources.GetObject("tbAMECalVis.ShowHelp"), Boolean))
        Me.tbAMECalVis.Tag = "Transparencia: "
        Me.tbAMECalVis.TickStyle = System.Windows.Forms.TickStyle.None
        Me.ttMensaje.SetToolTip(Me.tbAMECalVis, resources.GetString("tbAMECalVis.ToolTip"))
        Me.tbAMECalVis.Value = 1
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.tbAMEFrec)
        Me.GroupBox7.Controls.Add(Me.Label37)
        Me.GroupBox7.Controls.Add(Me.btAmeVulBus)
        Me.GroupBox7.Controls.Add(Me.Label26)
        Me.GroupBox7.Controls.Add(Me.tbAmeVul)
        Me.GroupBox7.Controls.Add(Me.tbAmeNumEsc)
        Me.GroupBox7.Controls.Add(Me.Label15)
        Me.GroupBox7.Controls.Add(Me.tbAmeTipo)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.Label18)
        Me.GroupBox7.Controls.Add(Me.Label25)
        Me.GroupBox7.Controls.Add(Me.lbAmeLimInf)
        Me.GroupBox7.Controls.Add(Me.lbAmeLimSup)
        Me.GroupBox7.Controls.Add(Me.tbAmeNomFil)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Controls.Add(Me.Label28)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.hpAyuda.SetShowHelp(Me.GroupBox7, CType(resources.GetObject("GroupBox7.ShowHelp"), Boolean))
        Me.GroupBox7.TabStop = False
        '
        'tbAMEFrec
        '
        resources.ApplyResources(Me.tbAMEFrec, "tbAMEFrec")
        Me.tbAMEFrec.Name = "tbAMEFrec"
        Me.tbAMEFrec.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbAMEFrec, CType(resources.GetObject("tbAMEFrec.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbAMEFrec, resources.GetString("tbAMEFrec.ToolTip"))
        '
        'Label37
        '
        resources.ApplyResources(Me.Label37, "Label37")
        Me.Label37.Name = "Label37"
        Me.hpAyuda.SetShowHelp(Me.Label37, CType(resources.GetObject("Label37.ShowHelp"), Boolean))
        '
        'btAmeVulBus
        '
        Me.btAmeVulBus.BackColor = System.Drawing.Color.White
        Me.btAmeVulBus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btAmeVulBus.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.btAmeVulBus, "btAmeVulBus")
        Me.btAmeVulBus.Name = "btAmeVulBus"
        Me.hpAyuda.SetShowHelp(Me.btAmeVulBus, CType(resources.GetObject("btAmeVulBus.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.btAmeVulBus, resources.GetString("btAmeVulBus.ToolTip"))
        Me.btAmeVulBus.UseVisualStyleBackColor = False
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.hpAyuda.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        '
        'tbAmeVul
        '
        resources.ApplyResources(Me.tbAmeVul, "tbAmeVul")
        Me.tbAmeVul.Name = "tbAmeVul"
        Me.tbAmeVul.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbAmeVul, CType(resources.GetObject("tbAmeVul.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbAmeVul, resources.GetString("tbAmeVul.ToolTip"))
        '
        'tbAmeNumEsc
        '
        resources.ApplyResources(Me.tbAmeNumEsc, "tbAmeNumEsc")
        Me.tbAmeNumEsc.Name = "tbAmeNumEsc"
        Me.tbAmeNumEsc.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbAmeNumEsc, CType(resources.GetObject("tbAmeNumEsc.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbAmeNumEsc, resources.GetString("tbAmeNumEsc.ToolTip"))
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        Me.hpAyuda.SetShowHelp(Me.Label15, CType(resources.GetObject("Label15.ShowHelp"), Boolean))
        '
        'tbAmeTipo
        '
        resources.ApplyResources(Me.tbAmeTipo, "tbAmeTipo")
        Me.tbAmeTipo.Name = "tbAmeTipo"
        Me.tbAmeTipo.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbAmeTipo, CType(resources.GetObject("tbAmeTipo.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbAmeTipo, resources.GetString("tbAmeTipo.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        Me.hpAyuda.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Red
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        Me.hpAyuda.SetShowHelp(Me.Label18, CType(resources.GetObject("Label18.ShowHelp"), Boolean))
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Red
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        Me.hpAyuda.SetShowHelp(Me.Label25, CType(resources.GetObject("Label25.ShowHelp"), Boolean))
        '
        'lbAmeLimInf
        '
        resources.ApplyResources(Me.lbAmeLimInf, "lbAmeLimInf")
        Me.lbAmeLimInf.Name = "lbAmeLimInf"
        Me.hpAyuda.SetShowHelp(Me.lbAmeLimInf, CType(resources.GetObject("lbAmeLimInf.ShowHelp"), Boolean))
        '
        'lbAmeLimSup
        '
        resources.ApplyResources(Me.lbAmeLimSup, "lbAmeLimSup")
        Me.lbAmeLimSup.Name = "lbAmeLimSup"
        Me.hpAyuda.SetShowHelp(Me.lbAmeLimSup, CType(resources.GetObject("lbAmeLimSup.ShowHelp"), Boolean))
        '
        'tbAmeNomFil
        '
        resources.ApplyResources(Me.tbAmeNomFil, "tbAmeNomFil")
        Me.tbAmeNomFil.Name = "tbAmeNomFil"
        Me.tbAmeNomFil.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.tbAmeNomFil, CType(resources.GetObject("tbAmeNomFil.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.tbAmeNomFil, resources.GetString("tbAmeNomFil.ToolTip"))
        '
        'Label29
        '
        resources.ApplyResources(Me.Label29, "Label29")
        Me.Label29.Name = "Label29"
        Me.hpAyuda.SetShowHelp(Me.Label29, CType(resources.GetObject("Label29.ShowHelp"), Boolean))
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        Me.hpAyuda.SetShowHelp(Me.Label28, CType(resources.GetObject("Label28.ShowHelp"), Boolean))
        Me.ttMensaje.SetToolTip(Me.Label28, resources.GetString("Label28.ToolTip"))
        '
        'tpPalGri
        '
        Me.tpPalGri.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.tpPalGri, "tpPalGri")
        Me.tpPalGri.Name = "tpPalGri"
        Me.hpAyuda.SetShowHelp(Me.tpPalGri, CType(resources.GetObject("tpPalGri.ShowHelp"), Boolean))
        '
        'btRedib
        '
        resources.ApplyResources(Me.btRedib, "btRedib")
        Me.btRedib.Name = "btRedib"
        Me.hpAyuda.SetShowHelp(Me.btRedib, CType(resources.GetObject("btRedib.ShowHelp"), Boolean))
        '
        'btCerrar
        '
        resources.ApplyResources(Me.btCerrar, "btCerrar")
        Me.btCerrar.Name = "btCerrar"
        Me.hpAyuda.SetShowHelp(Me.btCerrar, CType(resources.GetObject("btCerrar.ShowHelp"), Boolean))
        '
        'lbMensaje
        '
        resources.ApplyResources(Me.lbMensaje, "lbMensaje")
        Me.lbMensaje.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lbMensaje.Name = "lbMensaje"
        Me.hpAyuda.SetShowHelp(Me.lbMensaje, CType(resources.GetObject("lbMensaje.ShowHelp"), Boolean))
        '
        'cdCuaColor
        '
        Me.cdCuaColor.AnyColor = True
        Me.cdCuaColor.FullOpen = True
        '
        'fdFuente
        '
        Me.fdFuente.ShowColor = True
        '
        'ttMensaje
        '
        Me.ttMensaje.IsBalloon = True
        '
        'btFindPath
        '
        resources.ApplyResources(Me.btFindPath, "btFindPath")
        Me.btFindPath.Name = "btFindPath"
        Me.hpAyuda.SetShowHelp(Me.btFindPath, CType(resources.GetObject("btFindPath.ShowHelp"), Boolean))
        Me.btFindPath.UseVisualStyleBackColor = True
        '
        'frmVenConf
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.btFindPath)
        Me.Controls.Add(Me.btRedib)
        Me.Controls.Add(Me.btCerrar)
        Me.Controls.Add(Me.lbMensaje)
        Me.Controls.Add(Me.gbPropCAPAS)
        Me.Controls.Add(Me.gbPropGrillas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVenConf"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.gbPropCAPAS.ResumeLayout(False)
        Me.tcCapas.ResumeLayout(False)
        Me.tpBasicas.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.tbShpEsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbShpEspLin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbShpVisPre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbShpTrans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpDatos.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.pbShpImaVisPrev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbVisDatos.ResumeLayout(False)
        Me.gbVisDatos.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.tpPaletas.ResumeLayout(False)
        Me.gbConfPal1.ResumeLayout(False)
        Me.gbConfPal1.PerformLayout()
        Me.gbConfPal2.ResumeLayout(False)
        Me.gbConfPal2.PerformLayout()
        CType(Me.pbShpVisPal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpEscala.ResumeLayout(False)
        Me.gbEscCon1.ResumeLayout(False)
        Me.gbEscCon1.PerformLayout()
        Me.gbEscCon2.ResumeLayout(False)
        Me.gbEscCon2.PerformLayout()
        Me.gbPropGrillas.ResumeLayout(False)
        Me.tcGrillas.ResumeLayout(False)
        Me.tbBasGri.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.tbAMEEsp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.tbAMECalVis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
