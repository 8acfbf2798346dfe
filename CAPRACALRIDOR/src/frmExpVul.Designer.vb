<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExpVul
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExpVul))
        Me.lvFunIndi = New System.Windows.Forms.ListView()
        Me.chID = New System.Windows.Forms.ColumnHeader()
        Me.chNombre = New System.Windows.Forms.ColumnHeader()
        Me.chTipo = New System.Windows.Forms.ColumnHeader()
        Me.chMediaFis = New System.Windows.Forms.ColumnHeader()
        Me.chDesStdFis = New System.Windows.Forms.ColumnHeader()
        Me.chMediaHum = New System.Windows.Forms.ColumnHeader()
        Me.chDesStdHum = New System.Windows.Forms.ColumnHeader()
        Me.IconHer = New System.Windows.Forms.ImageList(Me.components)
        Me.gbVistaPrev = New System.Windows.Forms.GroupBox()
        Me.lbErrorGraf = New System.Windows.Forms.Label()
        Me.rbHumana = New System.Windows.Forms.RadioButton()
        Me.rbFisica = New System.Windows.Forms.RadioButton()
        Me.btPlanPRI = New System.Windows.Forms.Button()
        Me.btPlanANT = New System.Windows.Forms.Button()
        Me.btPlanSIG = New System.Windows.Forms.Button()
        Me.btPlanULT = New System.Windows.Forms.Button()
        Me.pbVisPrevia = New System.Windows.Forms.PictureBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.gbAdiInfo = New System.Windows.Forms.GroupBox()
        Me.rtbProyPros = New System.Windows.Forms.RichTextBox()
        Me.btBuscar = New System.Windows.Forms.Button()
        Me.lbMensaje = New System.Windows.Forms.Label()
        Me.ToolTipBox = New System.Windows.Forms.ToolTip(Me.components)
        Me.pfdVulner = New System.Windows.Forms.OpenFileDialog()
        Me.TmClose = New System.Windows.Forms.Timer(Me.components)
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        Me.chInt = New System.Windows.Forms.ColumnHeader()
        Me.gbVistaPrev.SuspendLayout()
        CType(Me.pbVisPrevia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAdiInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvFunIndi
        '
        Me.lvFunIndi.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvFunIndi.AllowColumnReorder = True
        Me.lvFunIndi.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chID, Me.chInt, Me.chNombre, Me.chTipo, Me.chMediaFis, Me.chDesStdFis, Me.chMediaHum, Me.chDesStdHum})
        resources.ApplyResources(Me.lvFunIndi, "lvFunIndi")
        Me.lvFunIndi.HideSelection = False
        Me.lvFunIndi.MultiSelect = False
        Me.lvFunIndi.Name = "lvFunIndi"
        Me.lvFunIndi.SmallImageList = Me.IconHer
        Me.lvFunIndi.UseCompatibleStateImageBehavior = False
        Me.lvFunIndi.View = System.Windows.Forms.View.Details
        '
        'chID
        '
        resources.ApplyResources(Me.chID, "chID")
        '
        'chNombre
        '
        resources.ApplyResources(Me.chNombre, "chNombre")
        '
        'chTipo
        '
        resources.ApplyResources(Me.chTipo, "chTipo")
        '
        'chMediaFis
        '
        resources.ApplyResources(Me.chMediaFis, "chMediaFis")
        '
        'chDesStdFis
        '
        resources.ApplyResources(Me.chDesStdFis, "chDesStdFis")
        '
        'chMediaHum
        '
        resources.ApplyResources(Me.chMediaHum, "chMediaHum")
        '
        'chDesStdHum
        '
        resources.ApplyResources(Me.chDesStdHum, "chDesStdHum")
        '
        'IconHer
        '
        Me.IconHer.ImageStream = CType(resources.GetObject("IconHer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconHer.TransparentColor = System.Drawing.Color.Transparent
        Me.IconHer.Images.SetKeyName(0, "PrimREG.ico")
        Me.IconHer.Images.SetKeyName(1, "AntReg.ico")
        Me.IconHer.Images.SetKeyName(2, "SigReg.ico")
        Me.IconHer.Images.SetKeyName(3, "UltREG.ico")
        Me.IconHer.Images.SetKeyName(4, "OpenFile.ico")
        Me.IconHer.Images.SetKeyName(5, "FunVul.ico")
        '
        'gbVistaPrev
        '
        Me.gbVistaPrev.Controls.Add(Me.lbErrorGraf)
        Me.gbVistaPrev.Controls.Add(Me.rbHumana)
        Me.gbVistaPrev.Controls.Add(Me.rbFisica)
        Me.gbVistaPrev.Controls.Add(Me.btPlanPRI)
        Me.gbVistaPrev.Controls.Add(Me.btPlanANT)
        Me.gbVistaPrev.Controls.Add(Me.btPlanSIG)
        Me.gbVistaPrev.Controls.Add(Me.btPlanULT)
        Me.gbVistaPrev.Controls.Add(Me.pbVisPrevia)
        resources.ApplyResources(Me.gbVistaPrev, "gbVistaPrev")
        Me.gbVistaPrev.Name = "gbVistaPrev"
        Me.gbVistaPrev.TabStop = False
        '
        'lbErrorGraf
        '
        resources.ApplyResources(Me.lbErrorGraf, "lbErrorGraf")
        Me.lbErrorGraf.Name = "lbErrorGraf"
        '
        'rbHumana
        '
        resources.ApplyResources(Me.rbHumana, "rbHumana")
        Me.rbHumana.Name = "rbHumana"
        Me.rbHumana.UseVisualStyleBackColor = True
        '
        'rbFisica
        '
        resources.ApplyResources(Me.rbFisica, "rbFisica")
        Me.rbFisica.Checked = True
        Me.rbFisica.Name = "rbFisica"
        Me.rbFisica.TabStop = True
        Me.rbFisica.UseVisualStyleBackColor = True
        '
        'btPlanPRI
        '
        Me.btPlanPRI.BackColor = System.Drawing.Color.White
        Me.btPlanPRI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPlanPRI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btPlanPRI, "btPlanPRI")
        Me.btPlanPRI.ImageList = Me.IconHer
        Me.btPlanPRI.Name = "btPlanPRI"
        Me.ToolTipBox.SetToolTip(Me.btPlanPRI, resources.GetString("btPlanPRI.ToolTip"))
        Me.btPlanPRI.UseVisualStyleBackColor = False
        '
        'btPlanANT
        '
        Me.btPlanANT.BackColor = System.Drawing.Color.White
        Me.btPlanANT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPlanANT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btPlanANT, "btPlanANT")
        Me.btPlanANT.ImageList = Me.IconHer
        Me.btPlanANT.Name = "btPlanANT"
        Me.ToolTipBox.SetToolTip(Me.btPlanANT, resources.GetString("btPlanANT.ToolTip"))
        Me.btPlanANT.UseVisualStyleBackColor = False
        '
        'btPlanSIG
        '
        Me.btPlanSIG.BackColor = System.Drawing.Color.White
        Me.btPlanSIG.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPlanSIG.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btPlanSIG, "btPlanSIG")
        Me.btPlanSIG.ImageList = Me.IconHer
        Me.btPlanSIG.Name = "btPlanSIG"
        Me.ToolTipBox.SetToolTip(Me.btPlanSIG, resources.GetString("btPlanSIG.ToolTip"))
        Me.btPlanSIG.UseVisualStyleBackColor = False
        '
        'btPlanULT
        '
        Me.btPlanULT.BackColor = System.Drawing.Color.White
        Me.btPlanULT.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPlanULT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(93, Byte), Integer), CType(CType(198, Byte), Integer))
        resources.ApplyResources(Me.btPlanULT, "btPlanULT")
        Me.btPlanULT.ImageList = Me.IconHer
        Me.btPlanULT.Name = "btPlanULT"
        Me.ToolTipBox.SetToolTip(Me.btPlanULT, resources.GetString("btPlanULT.ToolTip"))
        Me.btPlanULT.UseVisualStyleBackColor = False
        '
        'pbVisPrevia
        '
        resources.ApplyResources(Me.pbVisPrevia, "pbVisPrevia")
        Me.pbVisPrevia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbVisPrevia.Name = "pbVisPrevia"
        Me.pbVisPrevia.TabStop = False
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        '
        'gbAdiInfo
        '
        Me.gbAdiInfo.Controls.Add(Me.rtbProyPros)
        resources.ApplyResources(Me.gbAdiInfo, "gbAdiInfo")
        Me.gbAdiInfo.Name = "gbAdiInfo"
        Me.gbAdiInfo.TabStop = False
        '
        'rtbProyPros
        '
        Me.rtbProyPros.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.rtbProyPros, "rtbProyPros")
        Me.rtbProyPros.ForeColor = System.Drawing.Color.Lime
        Me.rtbProyPros.Name = "rtbProyPros"
        Me.rtbProyPros.ReadOnly = True
        Me.ToolTipBox.SetToolTip(Me.rtbProyPros, resources.GetString("rtbProyPros.ToolTip"))
        '
        'btBuscar
        '
        resources.ApplyResources(Me.btBuscar, "btBuscar")
        Me.btBuscar.ImageList = Me.IconHer
        Me.btBuscar.Name = "btBuscar"
        '
        'lbMensaje
        '
        resources.ApplyResources(Me.lbMensaje, "lbMensaje")
        Me.lbMensaje.Name = "lbMensaje"
        '
        'ToolTipBox
        '
        Me.ToolTipBox.IsBalloon = True
        '
        'pfdVulner
        '
        '
        'TmClose
        '
        Me.TmClose.Interval = 5000
        '
        'chInt
        '
        resources.ApplyResources(Me.chInt, "chInt")
        '
        'frmExpVul
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lbMensaje)
        Me.Controls.Add(Me.btBuscar)
        Me.Controls.Add(Me.lvFunIndi)
        Me.Controls.Add(Me.gbAdiInfo)
        Me.Controls.Add(Me.gbVistaPrev)
        Me.Controls.Add(Me.btCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmExpVul"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.gbVistaPrev.ResumeLayout(False)
        Me.gbVistaPrev.PerformLayout()
        CType(Me.pbVisPrevia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAdiInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvFunIndi As System.Windows.Forms.ListView
    Friend WithEvents chNombre As System.Windows.Forms.ColumnHeader
    Friend WithEvents chTipo As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMediaFis As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDesStdFis As System.Windows.Forms.ColumnHeader
    Friend WithEvents gbVistaPrev As System.Windows.Forms.GroupBox
    Friend WithEvents pbVisPrevia As System.Windows.Forms.PictureBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents gbAdiInfo As System.Windows.Forms.GroupBox
    Friend WithEvents btBuscar As System.Windows.Forms.Button
    Friend WithEvents lbMensaje As System.Windows.Forms.Label
    Friend WithEvents IconHer As System.Windows.Forms.ImageList
    Friend WithEvents ToolTipBox As System.Windows.Forms.ToolTip
    Friend WithEvents btPlanPRI As System.Windows.Forms.Button
    Friend WithEvents btPlanANT As System.Windows.Forms.Button
    Friend WithEvents btPlanSIG As System.Windows.Forms.Button
    Friend WithEvents btPlanULT As System.Windows.Forms.Button
    Friend WithEvents pfdVulner As System.Windows.Forms.OpenFileDialog
    Friend WithEvents rbHumana As System.Windows.Forms.RadioButton
    Friend WithEvents rbFisica As System.Windows.Forms.RadioButton
    Friend WithEvents rtbProyPros As System.Windows.Forms.RichTextBox
    Friend WithEvents chID As System.Windows.Forms.ColumnHeader
    Friend WithEvents chMediaHum As System.Windows.Forms.ColumnHeader
    Friend WithEvents chDesStdHum As System.Windows.Forms.ColumnHeader
    Friend WithEvents TmClose As System.Windows.Forms.Timer
    Friend WithEvents lbErrorGraf As System.Windows.Forms.Label
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
    Friend WithEvents chInt As System.Windows.Forms.ColumnHeader
End Class
