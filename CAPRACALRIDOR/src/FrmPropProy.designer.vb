<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropProy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPropProy))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbNomProy = New System.Windows.Forms.TextBox()
        Me.tbDescripcion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbPais = New System.Windows.Forms.ComboBox()
        Me.tbNomUsur = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.hpAyuda = New System.Windows.Forms.HelpProvider()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.CAPRACALRIDOR.My.Resources.Resources.EjemMapa2
        Me.PictureBox1.Image = Global.CAPRACALRIDOR.My.Resources.Resources.ProgCalculo2
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.hpAyuda.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        '
        'tbNomProy
        '
        resources.ApplyResources(Me.tbNomProy, "tbNomProy")
        Me.tbNomProy.Name = "tbNomProy"
        Me.hpAyuda.SetShowHelp(Me.tbNomProy, CType(resources.GetObject("tbNomProy.ShowHelp"), Boolean))
        '
        'tbDescripcion
        '
        resources.ApplyResources(Me.tbDescripcion, "tbDescripcion")
        Me.tbDescripcion.Name = "tbDescripcion"
        Me.hpAyuda.SetShowHelp(Me.tbDescripcion, CType(resources.GetObject("tbDescripcion.ShowHelp"), Boolean))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.hpAyuda.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cbPais
        '
        resources.ApplyResources(Me.cbPais, "cbPais")
        Me.cbPais.FormattingEnabled = True
        Me.cbPais.Items.AddRange(New Object() {resources.GetString("cbPais.Items"), resources.GetString("cbPais.Items1")})
        Me.cbPais.Name = "cbPais"
        Me.hpAyuda.SetShowHelp(Me.cbPais, CType(resources.GetObject("cbPais.ShowHelp"), Boolean))
        '
        'tbNomUsur
        '
        resources.ApplyResources(Me.tbNomUsur, "tbNomUsur")
        Me.tbNomUsur.Name = "tbNomUsur"
        Me.hpAyuda.SetShowHelp(Me.tbNomUsur, CType(resources.GetObject("tbNomUsur.ShowHelp"), Boolean))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.hpAyuda.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hpAyuda.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'UsernameLabel
        '
        resources.ApplyResources(Me.UsernameLabel, "UsernameLabel")
        Me.UsernameLabel.Name = "UsernameLabel"
        Me.hpAyuda.SetShowHelp(Me.UsernameLabel, CType(resources.GetObject("UsernameLabel.ShowHelp"), Boolean))
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btCancel, "btCancel")
        Me.btCancel.Name = "btCancel"
        Me.hpAyuda.SetShowHelp(Me.btCancel, CType(resources.GetObject("btCancel.ShowHelp"), Boolean))
        '
        'btOK
        '
        resources.ApplyResources(Me.btOK, "btOK")
        Me.btOK.Name = "btOK"
        Me.hpAyuda.SetShowHelp(Me.btOK, CType(resources.GetObject("btOK.ShowHelp"), Boolean))
        '
        'frmPropProy
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbDescripcion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.tbNomProy)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.cbPais)
        Me.Controls.Add(Me.tbNomUsur)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPropProy"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowInTaskbar = False
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tbNomProy As System.Windows.Forms.TextBox
    Friend WithEvents tbDescripcion As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbPais As System.Windows.Forms.ComboBox
    Friend WithEvents tbNomUsur As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider

End Class
