<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGuardar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGuardar))
        Me.lbBiblioDisco = New System.Windows.Forms.Label()
        Me.lbFunRed = New System.Windows.Forms.Label()
        Me.lbSeparador = New System.Windows.Forms.Label()
        Me.gbItems = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbBiblioRed = New System.Windows.Forms.Label()
        Me.lbFunDisco = New System.Windows.Forms.Label()
        Me.imIconos = New System.Windows.Forms.ImageList(Me.components)
        Me.sfdGuardar = New System.Windows.Forms.SaveFileDialog()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.gbItems.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbBiblioDisco
        '
        Me.lbBiblioDisco.BackColor = System.Drawing.SystemColors.Control
        Me.lbBiblioDisco.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbBiblioDisco, "lbBiblioDisco")
        Me.lbBiblioDisco.Name = "lbBiblioDisco"
        '
        'lbFunRed
        '
        Me.lbFunRed.BackColor = System.Drawing.SystemColors.Control
        Me.lbFunRed.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbFunRed, "lbFunRed")
        Me.lbFunRed.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbFunRed.Name = "lbFunRed"
        '
        'lbSeparador
        '
        Me.lbSeparador.BackColor = System.Drawing.SystemColors.Control
        Me.lbSeparador.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lbSeparador, "lbSeparador")
        Me.lbSeparador.Name = "lbSeparador"
        '
        'gbItems
        '
        Me.gbItems.BackColor = System.Drawing.SystemColors.Control
        Me.gbItems.Controls.Add(Me.Label3)
        Me.gbItems.Controls.Add(Me.lbBiblioDisco)
        Me.gbItems.Controls.Add(Me.lbSeparador)
        Me.gbItems.Controls.Add(Me.lbBiblioRed)
        Me.gbItems.Controls.Add(Me.lbFunDisco)
        Me.gbItems.Controls.Add(Me.lbFunRed)
        resources.ApplyResources(Me.gbItems, "gbItems")
        Me.gbItems.Name = "gbItems"
        Me.gbItems.TabStop = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lbBiblioRed
        '
        Me.lbBiblioRed.BackColor = System.Drawing.SystemColors.Control
        Me.lbBiblioRed.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbBiblioRed, "lbBiblioRed")
        Me.lbBiblioRed.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lbBiblioRed.Name = "lbBiblioRed"
        '
        'lbFunDisco
        '
        Me.lbFunDisco.BackColor = System.Drawing.SystemColors.Control
        Me.lbFunDisco.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lbFunDisco, "lbFunDisco")
        Me.lbFunDisco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFunDisco.Name = "lbFunDisco"
        '
        'imIconos
        '
        Me.imIconos.ImageStream = CType(resources.GetObject("imIconos.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imIconos.TransparentColor = System.Drawing.Color.Transparent
        Me.imIconos.Images.SetKeyName(0, "RunCAPRA.ico")
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmGuardar
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.gbItems)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmGuardar"
        Me.Opacity = 0.9R
        Me.ShowInTaskbar = False
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.gbItems.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbBiblioDisco As System.Windows.Forms.Label
    Friend WithEvents lbFunRed As System.Windows.Forms.Label
    Friend WithEvents lbSeparador As System.Windows.Forms.Label
    Friend WithEvents gbItems As System.Windows.Forms.GroupBox
    Friend WithEvents imIconos As System.Windows.Forms.ImageList
    Friend WithEvents lbBiblioRed As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lbFunDisco As System.Windows.Forms.Label
    Friend WithEvents sfdGuardar As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
