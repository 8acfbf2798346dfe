' Tool window that, when closed, hides itself and passes the main-form panel named by its Tag to
' AcoplarPanel. On load, it points its help component at a Spanish or English help file.
Imports System.Globalization
Imports System.Threading

Public Class frmVenHerr
    Public OmitirCLOSE As Boolean = False

#Region "CAPA"

    Private Sub frmVenHerr_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If OmitirCLOSE = True Then Exit Sub
        ' Because Para is Static, a FormClosing raised again while docking returns at once.
        Static Para As Boolean = False
        If Para = True Then Exit Sub
        Para = True

        Dim Pane As Panel, dock1 As DockStyle
        If Me.Tag = "pnGruHer" Then
            Pane = FrmPrin.pnGruHer : dock1 = Pane.Dock
        ElseIf Me.Tag = "pnExpDat" Then
            Pane = FrmPrin.pnExpDat : dock1 = Pane.Dock
        ElseIf Me.Tag = "pnGridDat" Then
            ' The grid panel always docks at the bottom; the others keep their current Dock.
            Pane = FrmPrin.pnGridDat : dock1 = DockStyle.Bottom
        ElseIf Me.Tag = "pnAsisCALC" Then
            Pane = FrmPrin.pnAsisCALC : dock1 = Pane.Dock
        End If
        Me.Visible = False : FrmPrin.AcoplarPanel(Pane, dock1)
        Para = False
    End Sub

    Private Sub frmVenHerr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim hiloActual = Thread.CurrentThread
        Dim MiCulturaActual As CultureInfo = hiloActual.CurrentCulture
        Dim MiCulturaIU As CultureInfo = hiloActual.CurrentUICulture
        ' Only a culture whose tag starts with ES, such as es-ES, gets the Spanish file.
        Dim prov As String = UCase(Mid(hiloActual.CurrentCulture.IetfLanguageTag, 1, 2))
        Dim RU As String
        If prov <> "ES" Then RU = "CAPRA-GIS(EN).chm" Else RU = "CAPRA-GIS.chm"
        hpAyuda.HelpNamespace = DIR_APP & "\" & RU
    End Sub

#End Region
End Class
