<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmErrorProg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmErrorProg))
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btEnviar = New System.Windows.Forms.Button
        Me.btContinuar = New System.Windows.Forms.Button
        Me.tbInfErr = New System.Windows.Forms.TextBox
        Me.btCerrar = New System.Windows.Forms.Button
        Me.hpAyuda = New System.Windows.Forms.HelpProvider
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label1.Name = "Label1"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Label3.Name = "Label3"
        '
        'btEnviar
        '
        resources.ApplyResources(Me.btEnviar, "btEnviar")
        Me.btEnviar.Name = "btEnviar"
        Me.btEnviar.UseVisualStyleBackColor = True
        '
        'btContinuar
        '
        resources.ApplyResources(Me.btContinuar, "btContinuar")
        Me.btContinuar.Name = "btContinuar"
        Me.btContinuar.UseVisualStyleBackColor = True
        '
        'tbInfErr
        '
        resources.ApplyResources(Me.tbInfErr, "tbInfErr")
        Me.tbInfErr.Name = "tbInfErr"
        Me.tbInfErr.ReadOnly = True
        '
        'btCerrar
        '
        resources.ApplyResources(Me.btCerrar, "btCerrar")
        Me.btCerrar.Name = "btCerrar"
        Me.btCerrar.UseVisualStyleBackColor = True
        '
        'hpAyuda
        '
        resources.ApplyResources(Me.hpAyuda, "hpAyuda")
        '
        'frmErrorProg
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btCerrar)
        Me.Controls.Add(Me.tbInfErr)
        Me.Controls.Add(Me.btContinuar)
        Me.Controls.Add(Me.btEnviar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hpAyuda.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hpAyuda.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hpAyuda.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmErrorProg"
        Me.hpAyuda.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btEnviar As System.Windows.Forms.Button
    Friend WithEvents btContinuar As System.Windows.Forms.Button
    Friend WithEvents tbInfErr As System.Windows.Forms.TextBox
    Friend WithEvents btCerrar As System.Windows.Forms.Button
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
End Class
