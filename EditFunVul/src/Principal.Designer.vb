<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Principal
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tsHerramientas = New System.Windows.Forms.ToolStrip()
        Me.tsbAbrir = New System.Windows.Forms.ToolStripButton()
        Me.tsbGuardar = New System.Windows.Forms.ToolStripButton()
        Me.lbCurvas = New System.Windows.Forms.ListBox()
        Me.pgMetaDatos = New System.Windows.Forms.PropertyGrid()
        Me.ssEstado = New System.Windows.Forms.StatusStrip()
        Me.tsslMensaje = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspbProgreso = New System.Windows.Forms.ToolStripProgressBar()
        Me.pbCubreProg = New System.Windows.Forms.PictureBox()
        Me.ofdAbrir = New System.Windows.Forms.OpenFileDialog()
        Me.tsHerramientas.SuspendLayout()
        Me.ssEstado.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsHerramientas
        '
        Me.tsHerramientas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAbrir, Me.tsbGuardar})
        Me.tsHerramientas.Name = "tsHerramientas"
        '
        'tsbAbrir
        '
        Me.tsbAbrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbAbrir.Name = "tsbAbrir"
        Me.tsbAbrir.Text = "&Abrir curvas..."
        '
        'tsbGuardar
        '
        Me.tsbGuardar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbGuardar.Name = "tsbGuardar"
        Me.tsbGuardar.Text = "&Guardar"
        '
        'lbCurvas
        '
        Me.lbCurvas.Dock = System.Windows.Forms.DockStyle.Left
        Me.lbCurvas.IntegralHeight = False
        Me.lbCurvas.Name = "lbCurvas"
        Me.lbCurvas.Size = New System.Drawing.Size(180, 400)
        Me.lbCurvas.TabIndex = 0
        '
        'pgMetaDatos
        '
        Me.pgMetaDatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgMetaDatos.Name = "pgMetaDatos"
        Me.pgMetaDatos.TabIndex = 1
        Me.pgMetaDatos.ToolbarVisible = False
        '
        'ssEstado
        '
        Me.ssEstado.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslMensaje, Me.tspbProgreso})
        Me.ssEstado.Name = "ssEstado"
        '
        'tsslMensaje
        '
        Me.tsslMensaje.Name = "tsslMensaje"
        Me.tsslMensaje.Spring = True
        Me.tsslMensaje.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspbProgreso
        '
        Me.tspbProgreso.Name = "tspbProgreso"
        Me.tspbProgreso.Size = New System.Drawing.Size(150, 16)
        '
        'pbCubreProg
        '
        Me.pbCubreProg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCubreProg.BackColor = System.Drawing.SystemColors.Control
        Me.pbCubreProg.Name = "pbCubreProg"
        Me.pbCubreProg.TabStop = False
        '
        'ofdAbrir
        '
        Me.ofdAbrir.Filter = "Funciones de vulnerabilidad (*.fvu)|*.fvu"
        Me.ofdAbrir.Multiselect = True
        Me.ofdAbrir.Title = "Abrir funciones de vulnerabilidad"
        '
        'Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 460)
        Me.Controls.Add(Me.pgMetaDatos)
        Me.Controls.Add(Me.lbCurvas)
        Me.Controls.Add(Me.tsHerramientas)
        Me.Controls.Add(Me.ssEstado)
        Me.Controls.Add(Me.pbCubreProg)
        Me.Name = "Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Editor de funciones de vulnerabilidad"
        Me.tsHerramientas.ResumeLayout(False)
        Me.tsHerramientas.PerformLayout()
        Me.ssEstado.ResumeLayout(False)
        Me.ssEstado.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsHerramientas As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAbrir As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGuardar As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbCurvas As System.Windows.Forms.ListBox
    Friend WithEvents pgMetaDatos As System.Windows.Forms.PropertyGrid
    Friend WithEvents ssEstado As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslMensaje As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbProgreso As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents pbCubreProg As System.Windows.Forms.PictureBox
    Friend WithEvents ofdAbrir As System.Windows.Forms.OpenFileDialog
End Class
