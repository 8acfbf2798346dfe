'-------------------------------------------------------------------
'Stand-in for the outside control CustomControls.FormOpenFileDialog
'(an OpenFileDialog with an extra preview window beside it, on
'Windows). It is not served by any package registry: this small
'replacement keeps the members that the program calls and shows the
'plain OpenFileDialog that it holds. The add-on window place and the
'folder view mode are kept but have no effect here.
'-------------------------------------------------------------------
Imports System.Windows.Forms

Namespace CustomControls

  Namespace Controls
    'Lugar de la ventana adicional respecto al diálogo
    Public Enum AddonWindowLocation
      ParentRightTop = 0
    End Enum
  End Namespace

  Namespace OS
    'Modo de vista de la carpeta (valores de FOLDERVIEWMODE)
    Public Enum FolderViewMode
      FVM_THUMBNAIL = 5
    End Enum
  End Namespace

  Public Class FormOpenFileDialog
    Implements IDisposable

    Private DlgAbrir As New OpenFileDialog

    Public Property StartLocation As Controls.AddonWindowLocation = Controls.AddonWindowLocation.ParentRightTop
    Public Property DefaultViewMode As OS.FolderViewMode = OS.FolderViewMode.FVM_THUMBNAIL

    'El diálogo de archivos que se presenta
    Public ReadOnly Property OpenDialog As OpenFileDialog
      Get
        Return DlgAbrir
      End Get
    End Property

    Public Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
      Return DlgAbrir.ShowDialog(owner)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
      If Not IsNothing(DlgAbrir) Then DlgAbrir.Dispose()
      DlgAbrir = Nothing
    End Sub
  End Class

End Namespace
