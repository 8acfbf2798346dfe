' Handles the main window's lifecycle events and the state they share with the rest of the form.
' On load it picks Spanish or English help and tutor files from the thread culture, sets print
' margins, makes the sub-menus owner-drawn, fills the AME combo boxes and places the progress bar.
' Once the window is shown it clears the change flag and may open the new-project handler. The
' other handlers gate the CancelPros flag on Escape, ask ProyLISTO before closing and refresh the
' toolbars when the form is re-enabled.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports SAIGUC
Imports Microsoft.Win32

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private WithEvents ppd As New PrintPreviewDialog
    ''' <summary>
    ''' Its default page settings are set once in frmPrincipal_Load.
    ''' </summary>
    Private WithEvents pdoc As New Printing.PrintDocument

    Private Sub frmPrincipal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' While CancelPros is True, only Escape followed by a Yes answer clears it; any other key
        ' or a No answer leaves the flag set.
        If CancelPros = True Then
            If e.KeyCode = Keys.Escape Then
                Dim valRes As Integer
                valRes = MsgBox(FormatStr(My.Resources.ModPrin.PrinCanPros, 50), MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation)
                If valRes <> vbYes Then
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            CancelPros = False
        End If
    End Sub

    Friend Sub frmPrincipal_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        saigConPLANO.Cambios = False
        saigConPLANO_EventoUndo(False, False, True)

        ' The WinINI registry value defaults to False when absent; the new-project handler runs
        ' only when it is True, the form is enabled and PROY_ACT is -1.
        If CBool(GetSetting("CAPRASIG", "CONFIGURACION", "WinINI", CStr(False))) = True And Me.Enabled = True Then
            If PROY_ACT = -1 Then
                tsbNuevoProy_Click(Nothing, Nothing)
            End If
        End If

    End Sub

    Private Sub frmPrincipal_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim valRes As Integer

        valRes = ProyLISTO()
        ' Any answer other than Yes or No, such as Cancel, keeps the window open; otherwise the
        ' global FrmPrin reference is hidden and released.
        If valRes <> vbYes And valRes <> vbNo Then
            e.Cancel = True
        Else
            FrmPrin.Visible = False
            FrmPrin = Nothing
        End If
    End Sub

    Private Sub frmPrincipal_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        Dim TSLocal(4) As ToolStrip
        Dim i As Integer

        If Me.Enabled = False Then
            Exit Sub
        End If

        TSLocal(0) = tsHerramientas
        TSLocal(1) = tsVisualAME
        TSLocal(2) = tsAyuda
        TSLocal(3) = tsVisualizacion
        TSLocal(4) = tsArchivo

        ' Each of the five toolbars, indices 0 to 4, is redrawn after the form becomes enabled
        ' again.
        For i = 0 To UBound(TSLocal)
            TSLocal(i).Refresh()
        Next i

        If Me.Enabled Then
            WinLibre()
        Else
            WinOcupada()
        End If
    End Sub

    Friend Sub frmPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer, J As Integer
        Dim K As Integer
        Dim wCult As Globalization.CultureInfo
        Dim wUICult As Globalization.CultureInfo
        Dim cthr As System.Threading.Thread
        Dim Idioma As String
        Dim Sufijo As String

        cthr = Threading.Thread.CurrentThread
        wCult = cthr.CurrentCulture
        wUICult = cthr.CurrentUICulture

        'Verifica si es para versión en Español o en Inglés
        Sufijo = UCase(Mid(cthr.CurrentCulture.IetfLanguageTag, 1, 2))
        ' Uses the first two letters of the culture tag in upper case, so "es-CO" gives "ES" and
        ' loads the Spanish help, while "en-US" gives "EN" and loads the English files.
        Select Case Sufijo
            Case "ES" 'Español
                Idioma = "CAPRA-GIS.chm"
                mnuTutor.Tag = "Tutor CAPRA-GIS.chm"
            Case Else 'Ingles
                Idioma = "CAPRA-GIS(EN).chm"
                mnuTutor.Tag = "Tutor CAPRA-GIS(EN).chm"
        End Select

        hpAyuda.HelpNamespace = DIR_APP & "\" & Idioma 'Archivo de ayuda CAPRA-SIG indexado
        ' The tag first holds only the tutor file name and is then prefixed with DIR_APP to form
        ' an absolute path.
        mnuTutor.Tag = DIR_APP & "\" & mnuTutor.Tag 'Ruta absoluta del tutor

        'Define la configuración por defecto del documento de impresión
        ' Without any printer on the host the page settings throw (InvalidPrinterException); the
        ' window then loads with the document's own defaults.
        Try
        With pdoc.DefaultPageSettings
            .Landscape = False
            ' PrintDocument margins are in hundredths of an inch, so 40 means 0.4 inch on every
            ' side.
            .Margins.Left = 40
            .Margins.Top = 40
            .Margins.Bottom = 40
            .Margins.Right = 40
        End With
        Catch ex As Printing.InvalidPrinterException
        End Try

        'Ajusta los Menús (Color)
        CrearListaEjemplos()

        ' Only the second and third menu levels become owner-drawn and share the Menus_DrawItem
        ' and Menus_MeasureItem handlers; top-level items keep the default drawing.
        For I = 0 To MenuPrinc.MenuItems.Count - 1
            For J = 0 To MenuPrinc.MenuItems.Item(I).MenuItems.Count - 1
                MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).OwnerDraw = True
                AddHandler MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).DrawItem, AddressOf Menus_DrawItem
                AddHandler MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).MeasureItem, AddressOf Menus_MeasureItem

                For K = 0 To MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).MenuItems.Count - 1
                    MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).MenuItems.Item(K).OwnerDraw = True
                    AddHandler MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).MenuItems.Item(K).DrawItem, AddressOf Menus_DrawItem
                    AddHandler MenuPrinc.MenuItems.Item(I).MenuItems.Item(J).MenuItems.Item(K).MeasureItem, AddressOf Menus_MeasureItem

                Next K
            Next J
        Next I

        ' This first placement is overwritten by the OS-dependent offsets set further down.
        pbProgreso.Left = Me.Width - 374
        pbProgreso.Top = Me.Height - 72

        'Coloca el título del mini informe BUS analisis actual
        RedibTABS(ConAct, True)

        'Coloca los tipos de integración para AME
        cbIntAME.Items.Clear()
        cbIntAME.Items.Add(My.Resources.ModPrin.ProyPrinTxt75)  'Suma
        cbIntAME.Items.Add(My.Resources.ModPrin.ProyPrinTxt76)  'Producto
        cbIntAME.SelectedIndex = 0

        cbMomAME.Items.Clear()
        cbMomAME.Items.Add(My.Resources.ModPrin.ProyPrinTxt75)  'Suma
        cbMomAME.Items.Add(My.Resources.ModPrin.ProyPrinTxt76)  'Producto
        cbMomAME.SelectedIndex = 0

        'Trae la barra de progreso al frente
        pbProgreso.BringToFront()

        ' Val reads the leading number of the OS version string, so "6.1.7601" gives 6.1, which
        ' uses the 77 and 380 offsets, while "6.0.6002" gives 6, which uses 71 and 374.
        If Val(My.Computer.Info.OSVersion) > 6 Then
            pbProgreso.Top = Me.Height - 77
            pbProgreso.Left = Me.Width - 380
        Else
            pbProgreso.Top = Me.Height - 71
            pbProgreso.Left = Me.Width - 374
        End If

        ' Anchoring after positioning keeps the bar at the same distance from the bottom-right
        ' corner when the window is resized.
        pbProgreso.Anchor = (AnchorStyles.Bottom Or AnchorStyles.Right)


    End Sub

End Class
