'-------------------------------------------------------------------
'Ventana de presentación (inicio del programa y "Acerca de"):
'la imagen de fondo, el mensaje del proceso, el avance, y la versión
'y el origen que se muestran al final de la presentación
'-------------------------------------------------------------------
Public Class frmInicio
  Inherits System.Windows.Forms.Form

  Friend WithEvents pbFondo As System.Windows.Forms.PictureBox
  Friend WithEvents pbIcono As System.Windows.Forms.PictureBox
  Friend WithEvents lbMensaje As System.Windows.Forms.Label
  Friend WithEvents pbAvance As System.Windows.Forms.ProgressBar
  Friend WithEvents tbVer As System.Windows.Forms.Label
  Friend WithEvents tbOrigen As System.Windows.Forms.Label

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private Sub InitializeComponent()
    Me.pbFondo = New System.Windows.Forms.PictureBox
    Me.pbIcono = New System.Windows.Forms.PictureBox
    Me.lbMensaje = New System.Windows.Forms.Label
    Me.pbAvance = New System.Windows.Forms.ProgressBar
    Me.tbVer = New System.Windows.Forms.Label
    Me.tbOrigen = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'pbIcono
    '
    Me.pbIcono.Dock = DockStyle.Left
    Me.pbIcono.Width = 60
    Me.pbIcono.SizeMode = PictureBoxSizeMode.StretchImage
    Me.pbIcono.Image = My.Resources.IconoVertical
    '
    'pbFondo
    '
    Me.pbFondo.Dock = DockStyle.Fill
    Me.pbFondo.SizeMode = PictureBoxSizeMode.StretchImage
    Me.pbFondo.BackColor = Color.White
    Me.pbFondo.Image = My.Resources.Inicio
    '
    'tbVer
    '
    Me.tbVer.AutoSize = False
    Me.tbVer.SetBounds(70, 10, 420, 18)
    Me.tbVer.BackColor = Color.Transparent
    Me.tbVer.ForeColor = Color.Navy
    Me.tbVer.Font = New Font("Arial", 9, FontStyle.Bold)
    Me.tbVer.Text = My.Resources.ModVentanas.AcerTxt1 & " " & Application.ProductVersion
    Me.tbVer.Visible = False
    '
    'tbOrigen
    '
    Me.tbOrigen.AutoSize = False
    Me.tbOrigen.SetBounds(70, 30, 420, 36)
    Me.tbOrigen.BackColor = Color.Transparent
    Me.tbOrigen.ForeColor = Color.Navy
    Me.tbOrigen.Font = New Font("Arial", 8, FontStyle.Regular)
    Me.tbOrigen.Text = My.Resources.ModVentanas.AcerTxt2
    Me.tbOrigen.Visible = False
    '
    'lbMensaje
    '
    Me.lbMensaje.Dock = DockStyle.Bottom
    Me.lbMensaje.Height = 18
    Me.lbMensaje.BackColor = Color.White
    Me.lbMensaje.ForeColor = Color.RoyalBlue
    Me.lbMensaje.Text = My.Resources.ModVentanas.InicioTxt1
    '
    'pbAvance
    '
    Me.pbAvance.Dock = DockStyle.Bottom
    Me.pbAvance.Height = 8
    Me.pbAvance.Minimum = 0
    Me.pbAvance.Maximum = 100
    '
    'frmInicio
    '
    Me.ClientSize = New Size(500, 320)
    Me.FormBorderStyle = FormBorderStyle.None
    Me.StartPosition = FormStartPosition.CenterScreen
    Me.ShowInTaskbar = False
    Me.BackColor = Color.White
    Me.Controls.Add(Me.tbVer)
    Me.Controls.Add(Me.tbOrigen)
    Me.Controls.Add(Me.pbFondo)
    Me.Controls.Add(Me.pbIcono)
    Me.Controls.Add(Me.lbMensaje)
    Me.Controls.Add(Me.pbAvance)
    Me.tbVer.BringToFront()
    Me.tbOrigen.BringToFront()
    Me.Name = "frmInicio"
    Me.Text = "CAPRA-GIS"
    Me.ResumeLayout(False)
  End Sub

  'Texto del proceso que se está realizando
  Public Property Mensaje() As String
    Get
      Return lbMensaje.Text
    End Get
    Set(ByVal value As String)
      lbMensaje.Text = value
      ' Refresh repaints the label at once, so the new text shows even while the UI thread is busy
      ' with other work.
      lbMensaje.Refresh()
    End Set
  End Property

  '-------------------------------------------------------------------
  'Ajusta la opacidad de la ventana y el avance (fracción de 0 a 1)
  '-------------------------------------------------------------------
  Public Sub Progreso(ByVal Opacidad As Double, ByVal Fraccion As Double)
    ' Clamping keeps the bar inside its 0 to 100 range, where an out-of-range Value would throw;
    ' for example, 1.2 becomes 1, giving 100, and -0.3 becomes 0.
    If Fraccion < 0 Then Fraccion = 0
    If Fraccion > 1 Then Fraccion = 1
    If Opacidad < 0 Then Opacidad = 0
    If Opacidad > 1 Then Opacidad = 1
    ' Opacity is clamped the same way, so 0 makes the window fully transparent and 1 fully opaque.
    Me.Opacity = Opacidad
    pbAvance.Value = CInt(Fraccion * 100)
    pbAvance.Refresh()
  End Sub

End Class
