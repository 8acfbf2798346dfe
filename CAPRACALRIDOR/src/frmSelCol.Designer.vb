<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelCol
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelCol))
        Me.rbTipVinculo1 = New System.Windows.Forms.RadioButton()
        Me.rbTipVinculo2 = New System.Windows.Forms.RadioButton()
        Me.gbTipVin = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.gbTabla1 = New System.Windows.Forms.GroupBox()
        Me.lbCamTabla1 = New System.Windows.Forms.ListBox()
        Me.cbTabla1 = New System.Windows.Forms.ComboBox()
        Me.gbTabla2 = New System.Windows.Forms.GroupBox()
        Me.lbCamTabla2 = New System.Windows.Forms.ListBox()
        Me.cbTabla2 = New System.Windows.Forms.ComboBox()
        Me.btCancelar = New System.Windows.Forms.Button()
        Me.btAceptar = New System.Windows.Forms.Button()
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        Me.gbTipVin.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTabla1.SuspendLayout()
        Me.gbTabla2.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbTipVinculo1
        '
        Me.rbTipVinculo1.Checked = True
        resources.ApplyResources(Me.rbTipVinculo1, "rbTipVinculo1")
        Me.rbTipVinculo1.Name = "rbTipVinculo1"
        Me.hpAyuda.SetShowHelp(Me.rbTipVinculo1, CType(resources.GetObject("rbTipVinculo1.ShowHelp"), Boolean))
        Me.rbTipVinculo1.TabStop = True
        Me.rbTipVinculo1.UseVisualStyleBackColor = True
        '
        'rbTipVinculo2
        '
        resources.ApplyResources(Me.rbTipVinculo2, "rbTipVinculo2")
        Me.rbTipVinculo2.Name = "rbTipVinculo2"
        Me.hpAyuda.SetShowHelp(Me.rbTipVinculo2, CType(resources.GetObject("rbTipVinculo2.ShowHelp"), Boolean))
        Me.rbTipVinculo2.UseVisualStyleBackColor = True
        '
        'gbTipVin
        '
        Me.gbTipVin.Controls.Add(Me.rbTipVinculo1)
        Me.gbTipVin.Controls.Add(Me.rbTipVinculo2)
        resources.ApplyResources(Me.gbTipVin, "gbTipVin")
        Me.gbTipVin.Name = "gbTipVin"
        Me.hpAyuda.SetShowHelp(Me.gbTipVin, CType(resources.GetObject("gbTipVin.ShowHelp"), Boolean))
        Me.gbTipVin.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.hpAyuda.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        '
        'gbTabla1
        '
        Me.gbTabla1.Controls.Add(Me.lbCamTabla1)
        Me.gbTabla1.Controls.Add(Me.cbTabla1)
        resources.ApplyResources(Me.gbTabla1, "gbTabla1")
        Me.gbTabla1.Name = "gbTabla1"
        Me.hpAyuda.SetShowHelp(Me.gbTabla1, CType(resources.GetObject("gbTabla1.ShowHelp"), Boolean))
        Me.gbTabla1.TabStop = False
        '
        'lbCamTabla1
        '
        resources.ApplyResources(Me.lbCamTabla1, "lbCamTabla1")
        Me.lbCamTabla1.FormattingEnabled = True
        Me.lbCamTabla1.Name = "lbCamTabla1"
        Me.hpAyuda.SetShowHelp(Me.lbCamTabla1, CType(resources.GetObject("lbCamTabla1.ShowHelp"), Boolean))
        '
        'cbTabla1
        '
        Me.cbTabla1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTabla1, "cbTabla1")
        Me.cbTabla1.FormattingEnabled = True
        Me.cbTabla1.Name = "cbTabla1"
        Me.hpAyuda.SetShowHelp(Me.cbTabla1, CType(resources.GetObject("cbTabla1.ShowHelp"), Boolean))
        '
        'gbTabla2
        '
        Me.gbTabla2.Controls.Add(Me.lbCamTabla2)
        Me.gbTabla2.Controls.Add(Me.cbTabla2)
        resources.ApplyResources(Me.gbTabla2, "gbTabla2")
        Me.gbTabla2.Name = "gbTabla2"
        Me.hpAyuda.SetShowHelp(Me.gbTabla2, CType(resources.GetObject("gbTabla2.ShowHelp"), Boolean))
        Me.gbTabla2.TabStop = False
        '
        'lbCamTabla2
        '
        resources.ApplyResources(Me.lbCamTabla2, "lbCamTabla2")
        Me.lbCamTabla2.FormattingEnabled = True
        Me.lbCamTabla2.Name = "lbCamTabla2"
        Me.hpAyuda.SetShowHelp(Me.lbCamTabla2, CType(resources.GetObject("lbCamTabla2.ShowHelp"), Boolean))
        '
        'cbTabla2
        '
        Me.cbTabla2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbTabla2, "cbTabla2")
        Me.cbTabla2.FormattingEnabled = True
        Me.cbTabla2.Name = "cbTabla2"
        Me.hpAyuda.SetShowHelp(Me.cbTabla2, CType(resources.GetObject("cbTabla2.ShowHelp"), Boolean))
        '
        'btCancelar
        '
        resources.ApplyResources(Me.btCancelar, "btCancelar")
        Me.btCancelar.Name = "btCancelar"
        Me.hpAyuda.SetShowHelp(Me.btCancelar, CType(resources.GetObject("btCancelar.ShowHelp"), Boolean))
        Me.btCancelar.UseVisualStyleBackColor = True
        '
        'btAceptar
        '
        resources.ApplyResources(Me.btAceptar, "btAceptar")
        Me.btAceptar.Name = "btAceptar"
        Me.hpAyuda.SetShowHelp(Me.btAceptar, CType(resources.GetObject("btAceptar.ShowHelp"), Boolean))
        Me.btAceptar.UseVisualStyleBackColor = True
        '
        'frmSelCol
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.btAceptar)
        Me.Controls.Add(Me.btCancelar)
        Me.Controls.Add(Me.gbTipVin)
        Me.Controls.Add(Me.gbTabla2)
        Me.Controls.Add(Me.gbTabla1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmSelCol"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        Me.gbTipVin.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTabla1.ResumeLayout(False)
        Me.gbTabla2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rbTipVinculo1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTipVinculo2 As System.Windows.Forms.RadioButton
    Friend WithEvents gbTipVin As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents gbTabla1 As System.Windows.Forms.GroupBox
    Friend WithEvents gbTabla2 As System.Windows.Forms.GroupBox
    Friend WithEvents cbTabla1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbTabla2 As System.Windows.Forms.ComboBox
    Friend WithEvents lbCamTabla1 As System.Windows.Forms.ListBox
    Friend WithEvents lbCamTabla2 As System.Windows.Forms.ListBox
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btAceptar As System.Windows.Forms.Button
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
End Class
