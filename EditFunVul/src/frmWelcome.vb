''' <summary>
''' Empty form class with no code of its own.
''' </summary>
Public Class frmWelcome
End Class
