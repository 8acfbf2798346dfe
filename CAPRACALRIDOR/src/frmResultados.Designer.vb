<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmResultados
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Label1 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim Label5 As System.Windows.Forms.Label
        Dim Label6 As System.Windows.Forms.Label
        Dim Label7 As System.Windows.Forms.Label
        Dim Label8 As System.Windows.Forms.Label
        Dim Label9 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResultados))
        Me.picRes = New System.Windows.Forms.PictureBox()
        Me.txtPrima = New System.Windows.Forms.TextBox()
        Me.ComboAmenaza = New System.Windows.Forms.ComboBox()
        Me.txtTrMax = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.tbFacPer = New System.Windows.Forms.TrackBar()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btCerrar = New System.Windows.Forms.Button()
        Me.TtMensaje = New System.Windows.Forms.ToolTip(Me.components)
        Me.btGuaIma = New System.Windows.Forms.Button()
        Me.Iconos = New System.Windows.Forms.ImageList(Me.components)
        Me.btCopGrafEst = New System.Windows.Forms.Button()
        Me.btCopDatEst = New System.Windows.Forms.Button()
        Me.chkFisicas = New System.Windows.Forms.RadioButton()
        Me.chkHumanas = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        Label1 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        Label5 = New System.Windows.Forms.Label()
        Label6 = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        Label8 = New System.Windows.Forms.Label()
        Label9 = New System.Windows.Forms.Label()
        CType(Me.picRes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.tbFacPer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'label1
        '
        resources.ApplyResources(Label1, "label1")
        Label1.Name = "label1"
        Me.hpAyuda.SetShowHelp(Label1, CType(resources.GetObject("label1.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Label3, "Label3")
        Label3.Name = "Label3"
        Me.hpAyuda.SetShowHelp(Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Label4
        '
        resources.ApplyResources(Label4, "Label4")
        Label4.Name = "Label4"
        Me.hpAyuda.SetShowHelp(Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Label5, "Label5")
        Label5.Name = "Label5"
        Me.hpAyuda.SetShowHelp(Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'Label6
        '
        resources.ApplyResources(Label6, "Label6")
        Label6.Name = "Label6"
        Me.hpAyuda.SetShowHelp(Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'Label7
        '
        resources.ApplyResources(Label7, "Label7")
        Label7.Name = "Label7"
        Me.hpAyuda.SetShowHelp(Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'Label8
        '
        resources.ApplyResources(Label8, "Label8")
        Label8.Name = "Label8"
        Me.hpAyuda.SetShowHelp(Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Label9, "Label9")
        Label9.Name = "Label9"
        Me.hpAyuda.SetShowHelp(Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'picRes
        '
        resources.ApplyResources(Me.picRes, "picRes")
        Me.picRes.BackColor = System.Drawing.Color.White
        Me.picRes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picRes.Name = "picRes"
        Me.hpAyuda.SetShowHelp(Me.picRes, CType(resources.GetObject("picRes.ShowHelp"), Boolean))
        Me.picRes.TabStop = False
        Me.TtMensaje.SetToolTip(Me.picRes, resources.GetString("picRes.ToolTip"))
        '
        'txtPrima
        '
        resources.ApplyResources(Me.txtPrima, "txtPrima")
        Me.txtPrima.Name = "txtPrima"
        Me.txtPrima.ReadOnly = True
        Me.hpAyuda.SetShowHelp(Me.txtPrima, CType(resources.GetObject("txtPrima.ShowHelp"), Boolean))
        '
        'ComboAmenaza
        '
        Me.ComboAmenaza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAmenaza.FormattingEnabled = True
        Me.hpAyuda.SetHelpKeyword(Me.ComboAmenaza, resources.GetString("ComboAmenaza.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.ComboAmenaza, CType(resources.GetObject("ComboAmenaza.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.ComboAmenaza, resources.GetString("ComboAmenaza.HelpString"))
        resources.ApplyResources(Me.ComboAmenaza, "ComboAmenaza")
        Me.ComboAmenaza.Name = "ComboAmenaza"
        Me.hpAyuda.SetShowHelp(Me.ComboAmenaza, CType(resources.GetObject("ComboAmenaza.ShowHelp"), Boolean))
        '
        'txtTrMax
        '
        resources.ApplyResources(Me.txtTrMax, "txtTrMax")
        Me.txtTrMax.Name = "txtTrMax"
        Me.hpAyuda.SetShowHelp(Me.txtTrMax, CType(resources.GetObject("txtTrMax.ShowHelp"), Boolean))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Label9)
        Me.GroupBox1.Controls.Add(Me.ComboAmenaza)
        Me.GroupBox1.Controls.Add(Label3)
        Me.GroupBox1.Controls.Add(Label8)
        Me.GroupBox1.Controls.Add(Label7)
        Me.GroupBox1.Controls.Add(Label6)
        Me.GroupBox1.Controls.Add(Me.tbFacPer)
        Me.GroupBox1.Controls.Add(Label4)
        Me.GroupBox1.Controls.Add(Me.txtTrMax)
        Me.GroupBox1.Controls.Add(Label5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.hpAyuda.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'tbFacPer
        '
        Me.tbFacPer.BackColor = System.Drawing.Color.White
        Me.tbFacPer.LargeChange = 1
        resources.ApplyResources(Me.tbFacPer, "tbFacPer")
        Me.tbFacPer.Maximum = 4
        Me.tbFacPer.Minimum = 1
        Me.tbFacPer.Name = "tbFacPer"
        Me.hpAyuda.SetShowHelp(Me.tbFacPer, CType(resources.GetObject("tbFacPer.ShowHelp"), Boolean))
        Me.tbFacPer.Value = 1
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Label1)
        Me.GroupBox2.Controls.Add(Me.txtPrima)
        Me.GroupBox2.Name = "GroupBox2"
        Me.hpAyuda.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'btCerrar
        '
        resources.ApplyResources(Me.btCerrar, "btCerrar")
        Me.hpAyuda.SetHelpKeyword(Me.btCerrar, resources.GetString("btCerrar.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me.btCerrar, CType(resources.GetObject("btCerrar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me.btCerrar, resources.GetString("btCerrar.HelpString"))
        Me.btCerrar.Name = "btCerrar"
        Me.hpAyuda.SetShowHelp(Me.btCerrar, CType(resources.GetObject("btCerrar.ShowHelp"), Boolean))
        Me.TtMensaje.SetToolTip(Me.btCerrar, resources.GetString("btCerrar.ToolTip"))
        Me.TtMensaje.IsBalloon = True
        Me.TtMensaje.ShowAlways = True
        '
        'btGuaIma
        '
        Me.btGuaIma.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btGuaIma, "btGuaIma")
        Me.btGuaIma.ImageList = Me.Iconos
        Me.btGuaIma.Name = "btGuaIma"
        Me.hpAyuda.SetShowHelp(Me.btGuaIma, CType(resources.GetObject("btGuaIma.ShowHelp"), Boolean))
        Me.TtMensaje.SetToolTip(Me.btGuaIma, resources.GetString("btGuaIma.ToolTip"))
        '
        'Iconos
        '
        Me.Iconos.ImageStream = CType(resources.GetObject("Iconos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Iconos.TransparentColor = System.Drawing.Color.Transparent
        Me.Iconos.Images.SetKeyName(0, "Her5.ico")
        Me.Iconos.Images.SetKeyName(1, "Her4.ico")
        Me.Iconos.Images.SetKeyName(2, "Her2.ico")
        '
        'btCopGrafEst
        '
        Me.btCopGrafEst.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCopGrafEst, "btCopGrafEst")
        Me.btCopGrafEst.ImageList = Me.Iconos
        Me.btCopGrafEst.Name = "btCopGrafEst"
        Me.hpAyuda.SetShowHelp(Me.btCopGrafEst, CType(resources.GetObject("btCopGrafEst.ShowHelp"), Boolean))
        Me.TtMensaje.SetToolTip(Me.btCopGrafEst, resources.GetString("btCopGrafEst.ToolTip"))
        '
        'btCopDatEst
        '
        Me.btCopDatEst.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btCopDatEst, "btCopDatEst")
        Me.btCopDatEst.ImageList = Me.Iconos
        Me.btCopDatEst.Name = "btCopDatEst"
        Me.hpAyuda.SetShowHelp(Me.btCopDatEst, CType(resources.GetObject("btCopDatEst.ShowHelp"), Boolean))
        Me.TtMensaje.SetToolTip(Me.btCopDatEst, resources.GetString("btCopDatEst.ToolTip"))
        '
        'chkFisicas
        '
        resources.ApplyResources(Me.chkFisicas, "chkFisicas")
        Me.chkFisicas.Checked = True
        Me.chkFisicas.Name = "chkFisicas"
        Me.hpAyuda.SetShowHelp(Me.chkFisicas, CType(resources.GetObject("chkFisicas.ShowHelp"), Boolean))
        Me.chkFisicas.TabStop = True
        Me.chkFisicas.UseVisualStyleBackColor = True
        '
        'chkHumanas
        '
        resources.ApplyResources(Me.chkHumanas, "chkHumanas")
        Me.chkHumanas.Name = "chkHumanas"
        Me.hpAyuda.SetShowHelp(Me.chkHumanas, CType(resources.GetObject("chkHumanas.ShowHelp"), Boolean))
        Me.chkHumanas.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkFisicas)
        Me.GroupBox3.Controls.Add(Me.chkHumanas)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.hpAyuda.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'frmResultados
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btGuaIma)
        Me.Controls.Add(Me.btCopGrafEst)
        Me.Controls.Add(Me.btCopDatEst)
        Me.Controls.Add(Me.btCerrar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.picRes)
        Me.Controls.Add(Me.GroupBox3)
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmResultados"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        CType(Me.picRes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.tbFacPer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picRes As System.Windows.Forms.PictureBox
    Friend WithEvents txtPrima As System.Windows.Forms.TextBox
    Friend WithEvents ComboAmenaza As System.Windows.Forms.ComboBox
    Friend WithEvents txtTrMax As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbFacPer As System.Windows.Forms.TrackBar
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btCerrar As System.Windows.Forms.Button
    Friend WithEvents TtMensaje As System.Windows.Forms.ToolTip
    Friend WithEvents btGuaIma As System.Windows.Forms.Button
    Friend WithEvents btCopGrafEst As System.Windows.Forms.Button
    Friend WithEvents btCopDatEst As System.Windows.Forms.Button
    Friend WithEvents Iconos As System.Windows.Forms.ImageList
    Friend WithEvents chkFisicas As System.Windows.Forms.RadioButton
    Friend WithEvents chkHumanas As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider

End Class
