' A save window offering two ways to write the loaded vulnerability functions: the whole FunVuls
' set as one library file, or only the curve at CurvaEdit as a single function file. It is hidden
' rather than closed, so one instance is reused. Every way out goes through CerrarVentana, which
' refreshes names on Principal, sets Tag to True and hides the form. Closing, Escape and losing
' focus all take that same route. The save handlers share sfdGuardar and update each function's
' FileName and the module-level Archivo, so later saves start from the last used paths.
Imports System.Linq

Public Class frmGuardar

#Region "<Procedimientos Auxiliares>"
    ''' <summary>
    ''' Load sets Tag back to False. Hiding instead of disposing keeps the labels and handlers wired
    ''' for the next time the window is shown.
    ''' </summary>
    Private Sub CerrarVentana()
        Principal.ActualizarNombres()
        Principal.Activate()
        Me.Tag = True
        Me.Hide()
    End Sub

    Private Sub lbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CerrarVentana()
    End Sub

    ' Guardar a archivo
    Private Sub lbBiblioDisco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbBiblioDisco.Click
        ' First asks for the library path. It then walks FunVuls and, for each function whose
        ' FileName no longer exists on disk, writes it to its own file. Only after that is the
        ' function added to the library. The library file is written only if the loop finishes
        ' without a cancel.
        Dim Bib As WELTEZO.Capra.VulnerabilidadCAPRA, nBib As String
        Dim i11 As Integer, i12 As Integer, Opcion As Integer = -1

        ' Seleccionar archivo
        sfdGuardar.FileName = ""
        sfdGuardar.Title = My.Resources.MultIdioma.String126
        sfdGuardar.Filter = My.Resources.MultIdioma.String127
        sfdGuardar.CheckPathExists = True
        sfdGuardar.AddExtension = True
        sfdGuardar.OverwritePrompt = True
        ' The dialog starts in the folder of the last saved library, but only if that file still
        ' exists.
        If Archivo <> "" Then
            If My.Computer.FileSystem.FileExists(Archivo) Then
                sfdGuardar.InitialDirectory = NombreDIR(Archivo)
            End If
        End If

        ' Creando biblioteca
        If sfdGuardar.ShowDialog(Me) = DialogResult.OK Then
            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String128 & sfdGuardar.FileName

            nBib = sfdGuardar.FileName
            Bib = New WELTEZO.Capra.VulnerabilidadCAPRA

            Principal.pbCubreProg.Visible = False
            For i11 = 0 To FunVuls.Length - 1
                ' Progress is counted before each item. With 4 functions it shows 0, 25, 50 and
                ' 75, and never reaches 100 inside the loop.
                Principal.tspbProgreso.Value = CInt(100 * i11 / FunVuls.Length)
                If Not My.Computer.FileSystem.FileExists(FunVuls(i11).Funcion.FileName) Then
                    ' Opcion starts at -1, so only the first missing file raises the Yes/No/Cancel
                    ' prompt. That answer is reused for every later missing file.
                    If Opcion = -1 Then
                        Opcion = MsgBox(FormatStr(My.Resources.MultIdioma.String129 & NombreRAIZ(NombreFILE(FunVuls(i11).Funcion.FileName)) & My.Resources.MultIdioma.String130, 50), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation, Principal.Text)
                        If Opcion = MsgBoxResult.Cancel Then
                            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String57
                            GoTo SalirDeSub
                        End If
                    End If
                    If Opcion = MsgBoxResult.Yes Then ' Cambiarlo de nombre
                        ' Builds a unique name from the file's root name. The first pass always
                        ' matches at least the function itself, so a suffix is always added. The
                        ' counter is appended to the already suffixed name: "curva" becomes
                        ' "curva1", and another clash makes it "curva12".
                        Dim Nombre As String = NombreRAIZ(NombreFILE(FunVuls(i11).Funcion.FileName))
                        Dim i As Integer, j As Integer = 1
                        Do While True
                            For i12 = 0 To FunVuls.Length - 1
                                ' Verificando la existencia del nombre
                                If UCase(Nombre) = UCase(NombreRAIZ(NombreFILE(FunVuls(i12).Funcion.FileName))) Then Exit For
                            Next i12
                            '  Verificando que el nombre no exista
                            If i12 <= FunVuls.Length - 1 Then
                                Nombre &= j
                            Else
                                Exit Do
                            End If
                            j = j + 1
                        Loop
                        ' The generated file goes in the library's folder with the .fvu extension.
                        Nombre = NombreDIR(nBib) & "\" & Nombre & ".fvu"
                        FunVuls(i11).Funcion.ExportToXml(Nombre)
                        ' Updating FileName makes the AddVulnerabilityElement call below use the
                        ' new root name as the key.
                        FunVuls(i11).Funcion.FileName = Nombre
                    ElseIf Opcion = MsgBoxResult.No Then
                        ' Each function gets its own save dialog, reusing sfdGuardar. Cancelling
                        ' any one of them abandons the whole library save.
                        sfdGuardar.FileName = ""
                        sfdGuardar.Title = My.Resources.MultIdioma.String131
                        sfdGuardar.Filter = My.Resources.MultIdioma.String132
                        sfdGuardar.CheckPathExists = True
                        sfdGuardar.AddExtension = True
                        sfdGuardar.OverwritePrompt = True
                        If sfdGuardar.ShowDialog(Me) = DialogResult.OK Then
                            FunVuls(i11).Funcion.ExportToXml(sfdGuardar.FileName)
                            FunVuls(i11).Funcion.FileName = sfdGuardar.FileName
                        Else
                            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String57
                            GoTo SalirDeSub
                        End If
                    End If
                End If
                ' Each element is keyed by its file's root name, without folder or extension.
                Bib.AddVulnerabilityElement(NombreRAIZ(NombreFILE(FunVuls(i11).Funcion.FileName)), FunVuls(i11).Funcion)
            Next i11
            Bib.ExportToXml(nBib, True)
            ' Archivo is updated only after a successful export, so a cancel leaves the previous
            ' library path in place.
            Archivo = nBib
            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String133 & nBib
        End If
' Both normal completion and cancel reach here. The progress bar is reset and its cover shown
' again after the window hides.
SalirDeSub:
        Bib = Nothing
        Call CerrarVentana()
        Principal.tspbProgreso.Value = 0
        Principal.pbCubreProg.Visible = True
    End Sub

    Private Sub frmGuardar_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        ' The window closes as soon as it loses focus, unless the shared NoDeactive flag is set.
        If Not NoDeactive Then
            Call CerrarVentana()
        End If
    End Sub

    Private Sub frmGuardar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The close is cancelled so the form only hides and the instance survives.
        e.Cancel = True
        Call CerrarVentana()
    End Sub

    Private Sub frmGuardar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Character code 27 is Escape.
        If Asc(e.KeyChar) = 27 Then Call CerrarVentana()
    End Sub
#End Region

#Region "<Eventos del Formulario>"
    Private Labs() As Label
    Private Sub frmGuardar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Button2.Visible = False
        Me.Tag = False

        ' The four option labels are kept together so MouseSobreLabel can recolour them as a
        ' group.
        ReDim Labs(3)
        Labs(0) = lbBiblioDisco
        Labs(1) = lbFunRed
        Labs(2) = lbBiblioRed
        Labs(3) = lbFunDisco

        Dim i As Integer
        For i = 0 To Labs.Count - 1
            AddHandler Labs(i).MouseMove, AddressOf Me.MouseSobreLabel
        Next

        ' KeyPress is hooked on controls up to three levels deep, so Escape works from most
        ' focused controls. Controls nested deeper are not hooked.
        For i = 0 To Me.Controls.Count - 1
            AddHandler Me.Controls(i).KeyPress, AddressOf Me.frmGuardar_KeyPress
            If Not IsNothing(Me.Controls(i).Controls) Then
                For j As Integer = 0 To Me.Controls(i).Controls.Count - 1
                    If Not IsNothing(Me.Controls(i).Controls(j).Controls) Then
                        For k As Integer = 0 To Me.Controls(i).Controls(j).Controls.Count - 1
                            AddHandler Me.Controls(i).Controls(j).Controls(k).KeyPress, AddressOf Me.frmGuardar_KeyPress
                        Next k
                    End If
                Next j
            End If
        Next
    End Sub

    Private TipEst As Integer
    Private HilBus As System.Threading.Thread
    ''' <summary>
    ''' Disabled labels turn grey, the label under the mouse is highlighted, and the rest use the
    ''' normal text colour. When called with Nothing as sender, no label matches, so every enabled
    ''' label is reset.
    ''' </summary>
    Private Sub MouseSobreLabel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim i As Integer
        For i = 0 To Labs.Count - 1
            If Not Labs(i).Enabled Then
                Labs(i).ForeColor = Color.FromKnownColor(KnownColor.GrayText)
            Else
                If Labs(i) Is sender Then
                    Labs(i).ForeColor = Color.FromKnownColor(KnownColor.MenuHighlight)
                Else
                    Labs(i).ForeColor = Color.FromKnownColor(KnownColor.ControlText)
                End If
            End If
        Next i
    End Sub

    Private Sub frmGuardar_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Call MouseSobreLabel(Nothing, Nothing)
    End Sub
#End Region

#Region "<Exportar curva actual>"
    ' Exportar a archivo de funcion
    Private Sub lbFunDisco_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbFunDisco.Click
        ' Verificando la curva actual
        If CurvaEdit > FunVuls.Length - 1 Or CurvaEdit < 0 Then
            ' CurvaEdit must be a valid index into FunVuls. Otherwise only a status message is
            ' shown and the window stays open.
            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String134
            Exit Sub
        End If

        ' Seleccionar archivo
        sfdGuardar.FileName = ""
        sfdGuardar.Title = My.Resources.MultIdioma.String135
        sfdGuardar.Filter = My.Resources.MultIdioma.String136
        sfdGuardar.CheckPathExists = True
        sfdGuardar.AddExtension = True
        sfdGuardar.OverwritePrompt = True

        ' The dialog is prefilled with the curve's current folder, when that folder exists, and
        ' its current file name.
        If My.Computer.FileSystem.DirectoryExists(NombreDIR(FunVuls(CurvaEdit).Funcion.FileName)) Then
            sfdGuardar.InitialDirectory = NombreDIR(FunVuls(CurvaEdit).Funcion.FileName)
        End If
        sfdGuardar.FileName = NombreFILE(FunVuls(CurvaEdit).Funcion.FileName)

        ' Creando funcion
        If sfdGuardar.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String137 & sfdGuardar.FileName

            ' FilterIndex is 1-based. The first filter writes XML through ExportToXml, and any
            ' other filter writes the text format through WriteFvuTxt.
            If sfdGuardar.FilterIndex = 1 Then
                FunVuls(CurvaEdit).Funcion.ExportToXml(sfdGuardar.FileName)
            Else
                CAPRAVul.CalcVul.WriteFvuTxt(FunVuls(CurvaEdit).Funcion, sfdGuardar.FileName)
            End If
            ' FileName follows the chosen path whichever format was written.
            FunVuls(CurvaEdit).Funcion.FileName = sfdGuardar.FileName

            Principal.tsslMensaje.Text = My.Resources.MultIdioma.String138
        End If

        Call CerrarVentana()
    End Sub
#End Region

    ''' <summary>
    ''' This button is hidden on Load. Its handler copies the window's control path to the
    ''' clipboard.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim obj As New TutorCLASS.AnimeOBJs

        obj.Ventana = Me

        Dim textPath As String = obj.PathControl()

        My.Computer.Clipboard.Clear()

        ' Clipboard errors are ignored, and the message box below still shows the path.
        Try
            My.Computer.Clipboard.SetText(textPath)
        Catch ex As Exception
        End Try

        MsgBox("Direccion del control copiada al portapapeles" & vbCrLf & textPath, MsgBoxStyle.Exclamation, Nothing)

    End Sub

End Class
