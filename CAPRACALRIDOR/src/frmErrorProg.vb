''' <summary>
''' Error dialog that lets the user continue, quit the application, or report the error. Reporting
''' writes the error text in tbInfErr to CapraGIS.log in the application folder, then opens a mailto
''' link carrying a subject, a body and the log path as an attachment parameter. Closing the whole
''' program depends on the module-level FrmPrin and its ProyLISTO state. On load, the help provider
''' is pointed at a Spanish or English help file according to the current culture's language.
''' </summary>
Public Class frmErrorProg

    Private Const SW_SHOWNORMAL As Integer = 1
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long

    Private Sub btContinuar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btContinuar.Click
        Me.Close()
    End Sub

    Private Sub btEnviar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnviar.Click
        Dim NumFil1 As Integer, SparaEmail As String

        'Se crea el archivo de Error.

        NumFil1 = FreeFile()
        ' OpenMode.Output truncates any earlier log, so each report holds only the current error
        ' text.
        FileOpen(NumFil1, DIR_APP & "\CapraGIS.log", OpenMode.Output)
        PrintLine(NumFil1, tbInfErr.Text)
        FileClose(NumFil1)

        ' The mail body is the resource text with the application folder placed between its two
        ' parts.
        SparaEmail = My.Resources.ModVentanas.ErrProgTxt1 & DIR_APP & My.Resources.ModVentanas.ErrProgTxt2

        ' A False return means launching the mailto link threw; in that case the dialog stays open
        ' and shows the warning, while success closes it.
        If Enviarmail("errores@soporte.example", My.Resources.ModVentanas.ErrProgTxt3, SparaEmail, DIR_APP & "\CapraGIS.log") = False Then
            MsgBox(FormatStr(My.Resources.ModVentanas.ErrProgTxt4, 50), MsgBoxStyle.Exclamation)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a mailto URI by appending each non-empty part with a leading '&amp;'. Example:
    ''' address x and subject "A b" give "&amp;Subject=A%20b", which becomes
    ''' "mailto:x?Subject=A%20b". Returns True only if Process.Start did not throw.
    ''' </summary>
    Function Enviarmail(ByVal Direc As String, ByVal Asunto As String, ByVal Mensaje As String, Optional ByVal Archivo As String = "") As Boolean
        Dim VarMail As String, Resultado As Boolean
        Dim EM As String

        Resultado = False
        VarMail = ""

        ' If Direc is empty, EM stays Nothing, and the concatenation below turns it into just
        ' "mailto:".
        If Len(Direc) > 0 Then
            EM = Direc
        End If

        If Len(Asunto) > 0 Then
            VarMail = VarMail & "&Subject=" & Uri.EscapeDataString(Asunto)
        End If

        If Len(Mensaje) > 0 Then
            VarMail = VarMail & "&Body=" & Uri.EscapeDataString(Mensaje)
        End If

        If Len(Archivo) > 0 Then
            ' The quotes are added after escaping, so they reach the URI unencoded around the
            ' escaped path.
            VarMail = VarMail & "&attachment='" & Uri.EscapeDataString(Archivo) & "'"
        End If

        EM = "mailto:" & EM
        ' The Mid assignment replaces the first character in place, turning the leading '&' into
        ' the query separator '?'.
        If Len(VarMail) <> 0 Then Mid(VarMail, 1, 1) = "?"
        EM = EM & VarMail

        ' EM always starts with "mailto:" here, so its length is non-zero and the launch is always
        ' attempted.
        If Len(EM) Then
            Try
                Application.DoEvents()
                ' Any exception from starting the URI is turned into a False result rather than
                ' propagated.
                System.Diagnostics.Process.Start(EM)
                Application.DoEvents()
                Resultado = True
            Catch ex As Exception
                Resultado = False
            End Try
        End If

        EM = Nothing
        VarMail = Nothing

        Return Resultado
    End Function


    Private Sub btCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCerrar.Click

        ' With FrmPrin present, the program ends unless ProyLISTO equals MsgBoxResult.Cancel, in
        ' which case the dialog stays open. With no FrmPrin it ends at once. End stops the process
        ' without raising form closing events.
        If Not IsNothing(FrmPrin) Then
            If FrmPrin.ProyLISTO <> MsgBoxResult.Cancel Then
                End
            End If
        Else
            End
        End If

    End Sub

    Private Sub frmErrorProg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim HelpFile As String, IdiomaHelp As String
        Dim CI As System.Globalization.CultureInfo
        Dim CIU As System.Globalization.CultureInfo
        Dim ElThread As System.Threading.Thread = System.Threading.Thread.CurrentThread

        CI = ElThread.CurrentCulture
        CIU = ElThread.CurrentUICulture

        ' The upper-cased first two letters of the IETF tag pick the help file: "es-CO" gives "ES"
        ' and the Spanish file, and any other language gives the English one.
        IdiomaHelp = UCase(Mid(ElThread.CurrentCulture.IetfLanguageTag, 1, 2))
        If IdiomaHelp <> "ES" Then
            HelpFile = "CAPRA-GIS(EN).chm"
        Else
            HelpFile = "CAPRA-GIS.chm"
        End If

        Me.hpAyuda.HelpNamespace = DIR_APP & "\" & HelpFile
    End Sub
End Class
