'-------------------------------------------------------------------
'Calendario que muestra una fecha del proyecto (creación, edición)
'-------------------------------------------------------------------
Public Class frmFecha
  Inherits System.Windows.Forms.Form

  Friend WithEvents mcCalendario As System.Windows.Forms.MonthCalendar
  Friend WithEvents btCerrar As System.Windows.Forms.Button

  Public Sub New()
    MyBase.New()
    Me.mcCalendario = New System.Windows.Forms.MonthCalendar
    Me.btCerrar = New System.Windows.Forms.Button
    Me.SuspendLayout()
    Me.mcCalendario.Location = New Point(0, 0)
    Me.mcCalendario.MaxSelectionCount = 1
    'En 8 puntos los números de los días caben en sus celdas (en 8,25 Mono no los dibuja)
    Me.mcCalendario.Font = New Font(Me.mcCalendario.Font.FontFamily, 8)
    Me.btCerrar.Text = "X"
    Me.btCerrar.DialogResult = DialogResult.Cancel
    Me.btCerrar.Size = New Size(24, 22)
    'Sin título: el tamaño de la ventana se calcula sin barra de título, y así el botón queda dentro
    Me.FormBorderStyle = FormBorderStyle.FixedSingle
    Me.StartPosition = FormStartPosition.Manual
    Me.ShowInTaskbar = False
    Me.ControlBox = False
    Me.Controls.Add(Me.mcCalendario)
    Me.Controls.Add(Me.btCerrar)
    Me.Name = "frmFecha"
    Me.ResumeLayout(False)
  End Sub

  Private Sub frmFecha_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ClientSize = New Size(mcCalendario.Width, mcCalendario.Height + btCerrar.Height + 4)
    btCerrar.Location = New Point(ClientSize.Width - btCerrar.Width - 2, mcCalendario.Height + 2)
  End Sub

  Private Sub btCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCerrar.Click
    Me.Close()
  End Sub

End Class
