' Computes descriptive statistics and a relative-frequency histogram for one numeric column of the
' attribute table tied to a map layer, and lets the user copy or save the result. Selecting a
' variable runs the whole calculation, draws the chart and writes the class matrix, the chart
' title and the four extents of saigConPLANO to EstTmp.tmp beside the executable. The copy and
' save handler does not recompute; it reads that file back, so it only works after a calculation
' whose write succeeded, as recorded in the shared flag EstTmpFallo. The class-count controls
' re-run the calculation by calling the selection handler directly.
Imports CAPRACALRIDOR.ModPrincipal
Imports CAPRACALRIDOR.modManFiles
Imports System.Math
Imports CAPRA.ClsFunCAPRA

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"
    ''' <summary>
    ''' Set when writing the temporary statistics file fails; the copy and save handler refuses to
    ''' read the file while it is True.
    ''' </summary>
    Private EstTmpFallo As Boolean
#End Region

#Region "Posterior a carga de la plantilla"

    ''' <summary>
    ''' Rebuilds everything on each call: finds the grid, extracts the column, computes statistics
    ''' and fills mat (row 0 lower limit, row 1 upper limit, row 2 relative frequency), then draws
    ''' and persists it. The class-count handlers call it with Nothing arguments, so it must not
    ''' rely on sender or e.
    ''' </summary>
    Private Sub cbVarAna_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbVarAna.SelectedIndexChanged
        Static MostMsgGridDB As Boolean
        Dim capact As SAIG.SAIGView.Capa, x As Integer, dg As DataGrid
        Dim mat(,) As Single
        Dim valores() As Double
        Dim cont As Integer, VA As Integer, Max As Single = Single.NegativeInfinity, Min As Single = Single.PositiveInfinity, ZZ As Integer
        Dim Rango As Single
        Dim ByI As Integer
        Dim nom As String
        Dim prom As Double, des As Double

        ' The previous chart bitmap is disposed before being dropped and all result boxes are
        ' cleared, so an early exit leaves no stale figures on screen.
        If pbGrafEst.Image IsNot Nothing Then pbGrafEst.Image.Dispose()
        pbGrafEst.Image = Nothing
        txMaxEst.Text = ""
        txMinEst.Text = ""
        txPromEst.Text = ""
        txDesEst.Text = ""

        If cbVarAna.SelectedIndex < 0 Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt144
            Exit Sub
        End If

        capact = Nothing
        '-----------------
        'Ve cual tabla es la activa o la que se seleccionó para la variable de analisis
        For cont = 0 To SAIG.SAIGView.Capas.Count
            If Not IsNothing(SAIG.SAIGView.Capas(cont).ShapeAsoc) Then
                If UCase(SAIG.SAIGView.Capas(cont).ShapeAsoc.Archivo) = UCase(DBFDataGRIDs(cbTablasDisp2.SelectedIndex)) Then
                    capact = SAIG.SAIGView.Capas(cont)
                    Exit For
                End If
            End If
        Next

        If IsNothing(capact) Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt144
            Exit Sub
        End If

        dg = capact.TablaAsociada

        WinOcupada()
        '----------------
        'Selecciona en el tabControl el dg que se esta trabajando
        For x = 0 To tabDatos.TabPages.Count - 1
            If tabDatos.TabPages.Item(x) Is dg.Parent Then
                tabDatos.SelectedIndex = x
                Exit For
            End If
        Next

        ' MostMsgGridDB is Static, so it survives between calls; pressing Cancel (MsgBox result 2)
        ' suppresses this notice for the rest of the session.
        If Not MostMsgGridDB Then
            VA = MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt145, 50), vbInformation Or vbOKCancel)
            If VA = 2 Then MostMsgGridDB = True
        End If

        btActDat_Click(Nothing, Nothing)

        '------------------
        'copia a Array normal
        cont = NumFilas(dg)
        ReDim valores(0 To cont)

        If cont < 0 Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt146
        Else

            '--- Ve en cual columna esta la variable de analisis seleccionada
            VA = -1
            For x = 0 To dg.TableStyles(0).GridColumnStyles.Count - 1
                If cbVarAna.Text = dg.TableStyles(0).GridColumnStyles.Item(x).HeaderText Then
                    For ByI = 0 To cont - 1
                        ' Null cells are skipped, so they count neither toward the statistics nor
                        ' toward the histogram total.
                        If VarType(dg.Item(ByI, x)) <> vbNull Then
                            valores(VA + 1) = dg.Item(ByI, x)
                            VA += 1
                        End If
                    Next
                    Exit For
                End If
            Next

            ReDim Preserve valores(0 To VA)

            '-----------------
            'Grafico
            prom = 0
            ' Max and Min start at the infinities so the first value always replaces them.
            For ByI = 0 To valores.Length - 1
                If Max < valores(ByI) Then Max = valores(ByI)
                If Min > valores(ByI) Then Min = valores(ByI)
                prom += valores(ByI)
            Next

            ' Sample variance (divided by n - 1) is only computed for more than three
            ' values.
            If valores.Length > 0 Then prom = prom / valores.Length
            If valores.Length > 3 Then
                des = 0
                For ByI = 0 To valores.Length - 1
                    des = des + ((valores(ByI) - prom) ^ 2)
                Next
                des = des / (valores.Length - 1)
            End If

            txMaxEst.Text = Math.Round(Max, 2)
            txMinEst.Text = Math.Round(Min, 2)
            txPromEst.Text = Math.Round(prom, 2)
            ' The square root turns the variance into the standard deviation; with three or fewer
            ' values des was never computed, stays 0, and the box shows 0.
            txDesEst.Text = Math.Round(des ^ 0.5, 2)

            pbGrafEst.Image = New Bitmap(pbGrafEst.Width + 5, pbGrafEst.Height + 5, Imaging.PixelFormat.Format24bppRgb)

            ' Sturges' rule: assigning to Integer rounds, e.g. 100 values give 1 + 3.3 × 2 = 7.6,
            ' stored as 8, then clamped between 2 and NumClases.Maximum. Setting NumClases.Value
            ' raises ValueChanged, whose handler returns at once because AutoRango is checked.
            If AutoRango.Checked Then
                'Calcula el # de clases recomendado
                ByI = 1 + 3.3 * Log10(Math.Max(valores.Length, 1))
                If ByI > NumClases.Maximum Then ByI = NumClases.Maximum
                If ByI < 2 Then ByI = 2
                NumClases.Value = ByI
            End If

            ReDim mat(0 To 2, 0 To NumClases.Value - 1)

            ' Widens the limits by 10% of their magnitude so the extremes fall inside the
            ' classes. Classes are open below and closed above (> lower, <= upper), so the minimum
            ' must lie strictly above the first lower limit. E.g. Min=10, Max=50 gives about 9 and
            ' 55.
            Min = Min - Math.Abs(Min) * 0.1 - 0.0000000001
            Max = Max + Math.Abs(Max) * 0.1 + 0.0000000001

            ' Equal-width classes; e.g. limits 9 and 55 with 4 classes give width 11.5 and classes
            ' 9–20.5, 20.5–32, 32–43.5, 43.5–55.
            Rango = (Max - Min) / NumClases.Value

            Dim RangoI As Single
            RangoI = Min

            For ByI = 0 To NumClases.Value - 1
                mat(0, ByI) = RangoI
                RangoI += Rango
                ' The last upper limit is set to Max exactly instead of the accumulated sum, so
                ' Single rounding in repeated additions cannot leave the largest value above the
                ' final class.
                If ByI = NumClases.Value - 1 Then
                    RangoI = Max
                End If
                mat(1, ByI) = RangoI
                mat(2, ByI) = 0


                ' Classes do not overlap, so each value is counted at most once and ZZ ends up as
                ' the number of values placed in some class.
                For VA = 0 To valores.Length - 1
                    If valores(VA) > mat(0, ByI) And valores(VA) <= mat(1, ByI) Then
                        mat(2, ByI) += 1
                        ZZ += 1
                    End If
                Next
            Next

            'Asigna valores a la tercera dimension
            If ZZ <> 0 Then
                ' Dividing by ZZ turns counts into fractions that sum to 1; when nothing was
                ' counted the row stays at zero.
                For ByI = 0 To NumClases.Value - 1
                    mat(2, ByI) = mat(2, ByI) / ZZ
                Next
            End If
            '----------------
            nom = NomDirCorto(cbTablasDisp2.Text, 15) & "[" & NomDirCorto(cbVarAna.Text, 10) & "]"

            ' nom, built just above from the shortened table and variable names, is both the chart
            ' title and the first item of the temporary file.
            Using fnt As New Font("Arial", 7, FontStyle.Regular)
                GraficaFrecuencias(pbGrafEst.Image, fnt, nom, mat)
            End Using

            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt147


            '----------
            'Guardar en archivo temporal
            Dim arch As String
            arch = NombreDIR(Application.ExecutablePath) & "\EstTmp.tmp"

            x = FreeFile()
            ' A write error marks the temporary file as unusable, so the reader reports it as
            ' missing.
            Try
                ' Layout: length of nom, nom, the upper class index, the 3 × N Single matrix, then
                ' MinX, MinY, MaxX, MaxY. CopDatEst_Click reads these in the same order and sizes
                ' its buffers from the two leading integers, so any change must be made in both
                ' places.
                FileOpen(x, arch, OpenMode.Binary)
                FilePut(x, Len(nom))
                FilePut(x, nom)
                FilePut(x, CInt(NumClases.Value - 1))
                FilePut(x, mat)

                FilePut(x, saigConPLANO.MinX)
                FilePut(x, saigConPLANO.MinY)
                FilePut(x, saigConPLANO.MaxX)
                FilePut(x, saigConPLANO.MaxY)
                EstTmpFallo = False
            Catch
                EstTmpFallo = True
            End Try
            ' Runs after the Try whether or not writing failed.
            FileClose(x)
            '----------
        End If

        valores = Nothing
        mat = Nothing
        ' Pairs with WinOcupada; the early exits above return before WinOcupada is called, so they
        ' need no release.
        WinLibre()
    End Sub

    ''' <summary>
    ''' Turning auto mode off only enables the spinner and keeps the current result; turning it on
    ''' recalculates so the recommended class count is applied.
    ''' </summary>
    Private Sub AutoRango_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRango.CheckedChanged
        NumClases.Enabled = Not AutoRango.Checked
        If Not AutoRango.Checked Then Exit Sub
        cbVarAna_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' In auto mode the calculation itself sets NumClases.Value; returning here keeps that change
    ''' from starting a second, nested calculation.
    ''' </summary>
    Private Sub NumClases_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumClases.ValueChanged
        If AutoRango.Checked Then Exit Sub
        cbVarAna_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' One handler serves three buttons, told apart by sender: CopGrafEst copies a redrawn chart
    ''' image, btGuaVarEst writes the class table to a chosen text file, and any other sender copies
    ''' that table to the clipboard as text.
    ''' </summary>
    Private Sub CopDatEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopDatEst.Click, CopGrafEst.Click, btGuaVarEst.Click
        ' EstaBus is Static and blocks re-entry while a copy or save runs; every path after it is
        ' set reaches Terminar, which clears it.
        Static EstaBus As Boolean = False
        Dim tam As Integer
        Dim Nom As String
        Dim nf As Integer
        Dim DatosMat(,) As Single
        Dim MinX As Single, MaxX As Single, MinY As Single, MaxY As Single
        Dim tx As String

        nf = FreeFile()

        Dim arch As String = NombreDIR(Application.ExecutablePath) & "\EstTmp.tmp"
        If EstTmpFallo OrElse Not My.Computer.FileSystem.FileExists(arch) Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt148
            Exit Sub
        End If

        If EstaBus Then Exit Sub
        EstaBus = True

        WinOcupada()

        FileOpen(nf, arch, OpenMode.Binary)
        Try
            FileGet(nf, tam)
            Nom = Space(tam)
            FileGet(nf, Nom)
            FileGet(nf, tam)
            ' tam now holds the stored upper class index, so the matrix gets the same 3 × (tam +
            ' 1) shape it was written with.
            ReDim DatosMat(0 To 2, 0 To tam)
            FileGet(nf, DatosMat)

            FileGet(nf, MinX)
            FileGet(nf, MinY)
            FileGet(nf, MaxX)
            FileGet(nf, MaxY)
            FileClose(nf)
        Catch
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt149
            FileClose(nf)
            GoTo Terminar
        End Try

        '--------------

        If CopGrafEst Is sender Then

            ' The chart is redrawn from the stored matrix at three times the width and twice the
            ' height of the on-screen box, with a 10-point font instead of 7.
            TempCopy.Height = pbGrafEst.Height * 2
            TempCopy.Width = pbGrafEst.Width * 3
            TempCopy.Image = New Bitmap(TempCopy.Width, TempCopy.Height, Imaging.PixelFormat.Format24bppRgb)

            GraficaFrecuencias(TempCopy.Image, New Font("Arial", 10, FontStyle.Regular), Nom, DatosMat)

            Clipboard.SetDataObject(TempCopy.Image)
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt150
        Else
            If btGuaVarEst Is sender Then
                ' A new file number is taken because the one used for reading was closed.
                nf = FreeFile()
                '------------
                sfdSaveFile.FileName = ""
                sfdSaveFile.ValidateNames = True
                sfdSaveFile.CheckFileExists = False
                sfdSaveFile.CheckPathExists = True
                sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt151
                sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt152

                If sfdSaveFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    GoTo Terminar
                End If
                FileOpen(nf, sfdSaveFile.FileName, OpenMode.Output)
                '-------------
            End If

            tx = "CAPRA-GIS"
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt153 & vbTab & Nom
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt154 & vbTab & MinX
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt155 & vbTab & MinY
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt156 & vbTab & MaxX
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt157 & vbTab & MaxY
            tx &= vbCrLf & My.Resources.ModPrin.ProyPrinTxt158 & vbTab & My.Resources.ModPrin.ProyPrinTxt159 & vbTab & My.Resources.ModPrin.ProyPrinTxt160

            ' One tab-separated line per class: lower limit, upper limit and relative frequency.
            For ByI As Integer = 0 To UBound(DatosMat, 2)
                tx &= vbCrLf & DatosMat(0, ByI) & vbTab & DatosMat(1, ByI) & vbTab & DatosMat(2, ByI)
            Next

            If btGuaVarEst Is sender Then
                PrintLine(nf, tx)
                FileClose(nf)
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt161
            Else
                Clipboard.SetDataObject(tx)
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt162
            End If
        End If


Terminar:

        EstaBus = False

        WinLibre()
    End Sub

    ''' <summary>
    ''' Throws unconditionally and does not catch, so the exception goes to whatever handles
    ''' unhandled errors in the application.
    ''' </summary>
    Private Sub mnuGenError_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGenError.Click
        Throw New System.ArgumentException("Visualización del reporte de errores")
    End Sub

    ''' <summary>
    ''' The string returned by PathControl for this form is placed on the clipboard and shown in a
    ''' message box.
    ''' </summary>
    Private Sub btFindPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindPath.Click
        Dim AX As New TutorCLASS.AnimeOBJs
        AX.Ventana = Me

        Dim st As String = AX.PathControl()

        My.Computer.Clipboard.SetText(st)
        MsgBox("Direccion del control copiada al portapapeles" & vbCrLf & st, vbExclamation)
    End Sub

#End Region

End Class
