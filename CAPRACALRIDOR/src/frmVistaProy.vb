'-------------------------------------------------------------------
'Vista previa del proyecto: muestra su MiniVista como imagen de
'fondo junto al árbol de proyectos
'-------------------------------------------------------------------
Public Class frmVistaProy
  Inherits System.Windows.Forms.Form

  Public Sub New()
    MyBase.New()
    Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
    Me.ShowInTaskbar = False
    Me.StartPosition = FormStartPosition.Manual
    Me.BackgroundImageLayout = ImageLayout.None
    Me.ControlBox = False
    Me.Text = ""
    Me.Name = "frmVistaProy"
    Me.Size = New Size(200, 150)
  End Sub

  'No toma el foco al mostrarse
  Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
    Get
      Return True
    End Get
  End Property

End Class
