' Shows the results of a run in a window. Inicia reads two .res text files built from one base
' path, one for the physical class and one for the human class, into ResultadosCapra objects and
' premium arrays, then fills the selector and picks a starting scale. Dibuja runs whenever the
' selector, scale trackbar, class checkboxes, picture size or the Enter key in txtTrMax changes
' something, and rebuilds a MiniGRAPH of 50 points from Tm = 1 up to the typed maximum. The
' Cargando flag keeps drawing idle until Inicia has loaded both files. ValEsc and TexEje, set by
' tbFacPer_ValueChanged, scale the y values and label the y axis. The buttons copy the current
' .res text or the drawn graph to the clipboard, or copy the .res file to a path the user picks.
Imports WELTEZO.Capra
Imports WELTEZO.MiniGraph
Imports WELTEZO.LossFunctions


Public Class frmResultados

    ''' <summary>
    ''' Filled by LeeArchivoRes from the _Total.res file; its NumTemporalidades also bounds the
    ''' curve loop in Dibuja.
    ''' </summary>
    Private ResFis As ResultadosCapra
    ''' <summary>
    ''' Filled from the file named after ClaseDePerdida.Humana.
    ''' </summary>
    Private ResHum As ResultadosCapra
    ''' <summary>
    ''' Rebuilt on every Dibuja; picRes_Paint draws nothing while it or its BM is Nothing.
    ''' </summary>
    Private Mg As MiniGRAPH
    ''' <summary>
    ''' Index 0 holds the premium read last in the file, and indices 1 to NumTemporalidades hold one
    ''' premium each, matching the selector index used in Dibuja.
    ''' </summary>
    Private PrimaFisica() As Double
    Private PrimaHumana() As Double
    ''' <summary>
    ''' Starts True, so Dibuja and the Enter handler do nothing until Inicia has read both files.
    ''' </summary>
    Private Cargando As Boolean = True
    ''' <summary>
    ''' Divisor for plotted values: 1, 1e3, 1e6 or 1e9 for trackbar positions 1 to 4. TexEje holds
    ''' the matching unit text for the y title and is empty at position 1.
    ''' </summary>
    Private ValEsc As Double = 1.0#
    Private TexEje As String
    ''' <summary>
    ''' Base path given to Inicia; the copy and save buttons append _Total.res or _Humana.res to it.
    ''' </summary>
    Private NomFilPros As String


    ''' <summary>
    ''' Returns False as soon as either file fails to load, and by then LeeArchivoRes has already
    ''' closed the form. Both branches list entry 0 for column 0 plus one entry per temporality,
    ''' then derive the starting scale from the last curve abscissa.
    ''' </summary>
    Public Function Inicia(ByVal ArchivoBase As String) As Boolean

        If Not LeeArchivoRes(ArchivoBase, ClaseDePerdida.Fisica, ResFis, PrimaFisica) Then Return False
        If Not LeeArchivoRes(ArchivoBase, ClaseDePerdida.Humana, ResHum, PrimaHumana) Then Return False

        Dim MaxPer As Integer
        Dim PerTMax As Double
        If Me.chkFisicas.Checked Then
            ComboAmenaza.Items.Clear()
            ComboAmenaza.Items.Add(My.Resources.ModVentanas.ResulTxt1)
            For i As Integer = 1 To ResFis.NumTemporalidades
                ComboAmenaza.Items.Add(My.Resources.ModVentanas.ResulTxt2 & " " & i)
            Next

            PerTMax = ResFis.PerdidaAbscisasFis(ResFis.NumPuntosDeCurva)
            ' Rounds the base-1000 logarithm of the largest abscissa and subtracts 2, then clamps
            ' the result to 1..4. For example, 1e12 gives 4 - 2 = 2 (thousands), 1e9 gives 1, and
            ' 1e21 gives 5, which is clamped to 4.
            MaxPer = CInt(Math.Log(PerTMax) / Math.Log(1000)) - 2
            MaxPer = Math.Min(MaxPer, 4)
            MaxPer = Math.Max(MaxPer, 1)


            ' Cargando stops Dibuja from drawing on this trackbar change. Items.Clear left the
            ' selection at -1, so setting SelectedIndex to 0 afterwards raises the change that
            ' draws the first graph.
            Cargando = True
            tbFacPer.Value = MaxPer
            Cargando = False
            ComboAmenaza.SelectedIndex = 0
        Else
            ComboAmenaza.Items.Clear()
            ComboAmenaza.Items.Add(My.Resources.ModVentanas.ResulTxt1)
            For i As Integer = 1 To ResHum.NumTemporalidades
                ComboAmenaza.Items.Add(My.Resources.ModVentanas.ResulTxt2 & i)
            Next

            PerTMax = ResHum.PerdidaAbscisasFis(ResHum.NumPuntosDeCurva)
            MaxPer = CInt(Math.Log(PerTMax) / Math.Log(1000)) - 2
            MaxPer = Math.Min(MaxPer, 4)
            MaxPer = Math.Max(MaxPer, 1)


            Cargando = True
            tbFacPer.Value = MaxPer
            Cargando = False
            ComboAmenaza.SelectedIndex = 0

        End If

        Me.Text = My.Resources.ModVentanas.ResulTxt3 & NomDirCorto(ArchivoBase, 50)
        NomFilPros = ArchivoBase


        Return True

    End Function

    ''' <summary>
    ''' Opens &lt;base&gt;_Total.res for the physical class, otherwise &lt;base&gt;_&lt;class
    ''' name&gt;.res. The first two lines hold counts after a colon. Any open, read or parse error,
    ''' including reaching the end while scanning for a header, lands in Catch, which closes the
    ''' file, reports the error, clears the title, closes the form and returns False.
    ''' </summary>
    Private Function LeeArchivoRes(ByVal archivoBase As String, ByVal clase As ClaseDePerdida, _
                                   ByRef Res As ResultadosCapra, ByRef Primas() As Double) As Boolean
        Dim NV As Integer
        Dim NumPer As Integer
        Dim NumTemp As Integer
        Dim Cadena As String = ""
        Dim archivo As String
        Dim i As Integer
        Dim k As Integer

        NV = FreeFile()

        archivo = archivoBase & "_" & If(clase = ClaseDePerdida.Fisica, "Total", clase.ToString()) & ".res"

        Try
            FileOpen(NV, archivo, OpenMode.Input, OpenAccess.Read)
            'Primas para tasas fisicas
            Cadena = LineInput(NV)
            NumPer = CInt(Mid(Cadena, InStr(Cadena, ":") + 1))
            Cadena = LineInput(NV)
            NumTemp = CInt(Mid(Cadena, InStr(Cadena, ":") + 1))

            'Lee las primas
            Res = New ResultadosCapra(NumPer, NumTemp)
            ReDim Primas(NumPer)


ScanTasasFis:     Cadena = LineInput(NV) 'Lee hasta que encuentre la cabecera y comnece a leer tasas
            If Not (InStr(Cadena, "Curva de pérdidas") > 0) Then GoTo ScanTasasFis
            ' Discards the line right after the header before the numeric fields start.
            Cadena = LineInput(NV)

            '---Lee tasas fisicas
            For i = 1 To Res.NumPuntosDeCurva
                ' Each curve row gives the abscissa, the value for column 0, then one value per
                ' temporality in columns 1..NumTemporalidades, read as delimited fields.
                Input(NV, Res.PerdidaAbscisasFis(i))
                Input(NV, Res.PerdidaTasasFis(i, 0))
                For k = 1 To Res.NumTemporalidades
                    Input(NV, Res.PerdidaTasasFis(i, k))
                Next
            Next


            '---Lee primas fisicas
ScanPrimaFis:     Cadena = LineInput(NV) 'Lee hasta que encuentre la cabecera y comnece a leer tasas
            If Not InStr(Cadena, "Primas") > 0 Then GoTo ScanPrimaFis
            ' Each temporality's amount is on the third line of its three-line block and is parsed
            ' after the "$". The final block gives the amount stored at index 0.
            For k = 1 To Res.NumTemporalidades
                Cadena = LineInput(NV)
                Cadena = LineInput(NV)
                Cadena = LineInput(NV)
                Primas(k) = ValNum(Mid(Cadena, InStr(Cadena, "$") + 1))
            Next
            Cadena = LineInput(NV)
            Cadena = LineInput(NV)
            Cadena = LineInput(NV)
            Primas(0) = ValNum(Mid(Cadena, InStr(Cadena, "$") + 1))

            FileClose(NV)
            Return True
        Catch ex As Exception
            FileClose(NV)
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Resources.ModVentanas.ResulTxt6)
            Me.Text = ""
            Me.Close()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Serves every control that changes the graph. It builds a new MiniGRAPH each time, so nothing
    ''' from an earlier draw carries over.
    ''' </summary>
    Private Sub Dibuja(ByVal sender As Object, ByVal e As EventArgs) Handles ComboAmenaza.SelectedIndexChanged, tbFacPer.ValueChanged, chkHumanas.CheckedChanged, chkFisicas.CheckedChanged

        If Cargando Then Exit Sub
        Dim col() As Color = {Color.Red, Color.Blue, Color.DarkGreen, Color.Magenta, Color.Gold}

        Mg = New MiniGRAPH
        Mg.setAnchoEje(2)
        Mg.setColorEje(Color.Chocolate)
        Mg.setColorFondo(picRes.BackColor)
        Mg.setTitutloX(My.Resources.ModVentanas.ResulTxt7)
        ' Called directly so ValEsc and TexEje match the trackbar even if this handler runs before
        ' tbFacPer_ValueChanged for the same ValueChanged event.
        tbFacPer_ValueChanged(Nothing, Nothing)
        If (TexEje <> "") Then
            Mg.setTitutloY(My.Resources.ModVentanas.ResulTxt8 & " (" & TexEje & ")")
        Else
            Mg.setTitutloY(My.Resources.ModVentanas.ResulTxt8)
        End If


        Mg.setFmtX("0")
        Mg.setFmtY("0")

        'Calcula la curva media ponderada
        Dim k As Integer = ComboAmenaza.SelectedIndex
        ' Selector entry 0 draws column 0 plus every temporality: with 3 temporalities, cont runs
        ' 0..3 and four curves are drawn. Entry k draws only column k.
        Dim kIni As Integer = IIf(k = 0, 0, k)
        Dim kFin As Integer = IIf(k = 0, ResFis.NumTemporalidades, k)

        Dim NumPar As Integer = 50
        Dim TrMin As Double = 1.0#
        ' txtTrMax must hold a number, or nothing is drawn.
        Dim TrMax As Double
        If Not Double.TryParse(txtTrMax.Text, TrMax) Then Exit Sub
        Dim LogTrMinRes, LogTrMaxRes, DeltaLogTmRes As Double

        LogTrMaxRes = TrMax
        LogTrMinRes = TrMin
        ' Despite the Log names, Tm is spaced linearly. With TrMax 1000 the step is 999/49 ≈
        ' 20.39, giving 1, 21.39, …, 1000 over 50 points.
        DeltaLogTmRes = (LogTrMaxRes - LogTrMinRes) / (NumPar - 1)

        Dim Perd() As Double
        Dim Esp() As Double
        Dim Tm As Double
        Dim cont As Integer
        Dim tip As Integer


        For cont = kIni To kFin
            ' ReDim gives indices 0..NumPar; index 0 of both arrays is never set and stays 0.
            ReDim Perd(NumPar)
            ReDim Esp(NumPar)

            For i As Integer = 1 To NumPar
                Tm = LogTrMinRes + (i - 1) * DeltaLogTmRes
                If chkFisicas.Checked Then
                    ' Each y value is NuABeta at 1/Tm for column cont, divided by ValEsc; Perd
                    ' holds the matching x values Tm.
                    Esp(i) = ResFis.NuABeta(1 / Tm, cont, ClaseDePerdida.Fisica) / ValEsc
                Else
                    Esp(i) = ResHum.NuABeta(1 / Tm, cont, ClaseDePerdida.Fisica) / ValEsc
                End If
                Perd(i) = Tm
            Next

            ' Column 0 is added as type 2 and each temporality as type 1, each in col(cont).
            tip = IIf(cont = 0, 2, 1)
            Mg.AddCurva(tip, col(cont), Perd, Esp)
        Next
        Mg.DibujaENPictureBox(Me.picRes, True, True, False, False)
        If chkFisicas.Checked Then
            ' The premium shown uses the same index k as the selector, so entry 0 shows the amount
            ' read last from the file.
            txtPrima.Text = Format(PrimaFisica(k), "currency")
        Else
            txtPrima.Text = Format(PrimaHumana(k), "currency")
        End If

    End Sub


    Private Sub picRes_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picRes.Paint
        If Me.Mg Is Nothing OrElse Me.Mg.BM Is Nothing Then Exit Sub
        ' Copies only the invalidated region from the last drawn bitmap.
        e.Graphics.DrawImage(Me.Mg.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
    End Sub

    ''' <summary>
    ''' On Enter, empty, non-numeric or non-positive text becomes 10, and values above 1000000
    ''' become 1000000 (for example -5 gives 10 and 2e6 gives 1000000). Other values stay as typed,
    ''' then the graph is redrawn.
    ''' </summary>
    Private Sub txtTrMax_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTrMax.KeyDown
        If Cargando Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            Dim Val As Double
            If Not Double.TryParse(Me.txtTrMax.Text, Val) Then Val = 0.0#
            If Val <= 0.0# Then
                Me.txtTrMax.Text = "10"
            End If
            If Val > 1000000 Then
                Me.txtTrMax.Text = "1000000"
            End If
            Me.Dibuja("Desde keydown", New EventArgs)
        End If
    End Sub

    Private Sub btSiguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCerrar.Click
        Me.Close()
    End Sub

    Private Sub tbFacPer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbFacPer.ValueChanged


        ' Positions outside 1 to 4 leave ValEsc and TexEje unchanged.
        Select Case tbFacPer.Value
            Case 1
                Me.ValEsc = 1.0#
                Me.TexEje = ""
            Case 2
                Me.ValEsc = 1000.0#
                Me.TexEje = My.Resources.ModVentanas.ResulTxt9
            Case 3
                Me.ValEsc = 1000000.0#
                Me.TexEje = My.Resources.ModVentanas.ResulTxt10
            Case 4
                Me.ValEsc = 1000000000.0#
                Me.TexEje = My.Resources.ModVentanas.ResulTxt11
        End Select

    End Sub

    Private Sub picRes_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles picRes.SizeChanged
        ' Rebuilds the graph after a resize; while Cargando is True this does nothing.
        Me.Dibuja(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Puts the full text of the current class's .res file on the clipboard. Each line is prefixed
    ''' with CRLF, and Mid(…, 3) drops the leading CRLF. Any failure to open, read or copy shows the
    ''' failure message, and FileClose runs after the Try in both cases.
    ''' </summary>
    Private Sub btCopDatEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopDatEst.Click
        Dim NV As Integer
        Dim Cadena As String
        Dim Archivo As String

        If Me.chkFisicas.Checked Then
            Archivo = Me.NomFilPros + "_Total.res"
        Else
            Archivo = Me.NomFilPros + "_Humana.res"
        End If

        NV = FreeFile()

        Try
            FileOpen(NV, Archivo, OpenMode.Input, OpenAccess.Read)
            Cadena = ""
            While Not EOF(NV)
                Archivo = LineInput(NV)
                Cadena = Cadena + vbCrLf + Archivo
            End While
            Cadena = Mid(Cadena, 3)
            Clipboard.SetText(Cadena)
            FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ResulTxt12
        Catch ex As Exception
            FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ResulTxt13
        End Try
        FileClose(NV)

    End Sub

    ''' <summary>
    ''' Despite its name, copies the current class's .res file to a path chosen in the main form's
    ''' save dialog.
    ''' </summary>
    Private Sub btGuaIma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGuaIma.Click
        Dim Resp As Integer
        Dim NomRes As String
        Dim NomAux As String


        If Me.chkFisicas.Checked Then
            NomAux = Me.NomFilPros + "_Total.res"
        Else
            NomAux = Me.NomFilPros + "_Humana.res"
        End If

        Try
            FrmPrin.sfdSaveFile.FileName = ""
            FrmPrin.sfdSaveFile.ValidateNames = True
            FrmPrin.sfdSaveFile.CheckFileExists = False
            FrmPrin.sfdSaveFile.CheckPathExists = True
            FrmPrin.sfdSaveFile.Title = My.Resources.ModVentanas.ResulTxt14
            FrmPrin.sfdSaveFile.Filter = My.Resources.ModVentanas.ResulTxt15

            Resp = FrmPrin.sfdSaveFile.ShowDialog()
            NomRes = FrmPrin.sfdSaveFile.FileName

            ' Any answer but OK leaves without copying.
            If Resp <> DialogResult.OK Then Exit Sub
            ' Deletes an existing target first, because CopyFile without the overwrite flag throws
            ' when the destination exists.
            If My.Computer.FileSystem.FileExists(NomRes) Then
                My.Computer.FileSystem.DeleteFile(NomRes) 'Sinó el borra el archivo.
            End If
            My.Computer.FileSystem.CopyFile(NomAux, NomRes)
            FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ResulTxt16
        Catch ex As Exception
            FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ResulTxt17
        End Try
    End Sub

    Private Sub btCopGrafEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopGrafEst.Click
        Dim BM As Bitmap
        ' Renders the picture box as currently drawn into a 24-bit bitmap of its size for the
        ' clipboard.
        BM = New Bitmap(picRes.Width, picRes.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Me.picRes.DrawToBitmap(BM, New Rectangle(0, 0, Me.picRes.Width, Me.picRes.Height))
        Clipboard.SetDataObject(BM)
        BM = Nothing
        FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ResulTxt18
    End Sub

    Private Sub frmResultados_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim objCultInfo, objCultInfoUI As Globalization.CultureInfo
        With Threading.Thread.CurrentThread
            objCultInfo = .CurrentCulture
            objCultInfoUI = .CurrentUICulture
        End With

        ' Takes the first two letters of the culture tag in upper case. Only ES selects the
        ' Spanish help file; every other language gets the English one.
        Dim Loc As String = UCase(Mid(Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag, 1, 2)) 'El lenguaje origen coge las 2 primeras letras del lenguaje original
        Dim ArcAyu As String
        If Loc <> "ES" Then
            ArcAyu = "CAPRA-GIS(EN).chm"
        Else
            ArcAyu = "CAPRA-GIS.chm"
        End If

        hpAyuda.HelpNamespace = DIR_APP & "\" & ArcAyu

        ' Sets ValEsc and TexEje from the trackbar's initial position before anything is drawn.
        tbFacPer_ValueChanged(Nothing, Nothing)

    End Sub

End Class
