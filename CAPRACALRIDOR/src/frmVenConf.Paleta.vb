' Edits a palette (PalEdit) and a scale (PalEsc) through this configuration form, and copies a
' control path to the clipboard. ConfigurarPALETA loads the palette into the controls and redraws
' both previews through RedFondoDibPrev. AplicarPALETA writes the controls back: it recalculates
' range limits and end colours, refreshes the linked layer or grid, and then calls
' ConfigurarPALETA so the form shows what the palette now holds. PalEdit.GenEvento stays off for
' the whole apply. ConfigurarESCALA and AplicarESCALA do the same load-and-write for the scale.
Partial Public Class frmVenConf
    Inherits System.Windows.Forms.Form

    '############################
    '##  EVENTOS DEL FORMULARIO  ##
    '############################

    Private Sub btFindPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFindPath.Click
        Dim elCom As New TutorCLASS.AnimeOBJs
        elCom.Ventana = Me
        ' The path text comes from an AnimeOBJs object bound to this form through Ventana, and the
        ' message repeats it.
        Dim elPath As String = elCom.PathControl
        My.Computer.Clipboard.SetText(elPath)
        MsgBox("Direccion del control copiada al portapapeles" & Chr(13) & Chr(10) & elPath, MsgBoxStyle.Exclamation)
    End Sub

#Region "PALETA"

    ''' <summary>
    ''' Returns True when the range count, range mode, limits, colours or colour mode changed.
    ''' Changes to description, font, format or visibility alone return False.
    ''' </summary>
    Private Function AplicarPALETA() As Boolean
        Dim tOri, temp As Single, tDes As Integer
        ' conRan starts at -1 and gains one per enabled limit box, so a value of 1 means exactly
        ' two boxes are in use.
        Dim Dentro As Integer, cambForma, cambColor As Boolean, anch(2), bajo(2) As Single, tMax As Integer, conRan As Integer = -1
        Dim hecho As Boolean = False

        PalEdit.GenEvento = False
        cambForma = False : cambColor = False
        ' tMax is read before the range count may change below, so the limit and colour checks
        ' compare against the palette as it was.
        tMax = PalEdit.TotalRangos - 1 : conRan = -1

        '---Valores originales---
        If tbShpMaxRanPal.Enabled = True Then
            conRan = conRan + 1
            If CSng(tbShpMaxRanPal.Text) <> PalEdit.Rangos(tMax) Then cambForma = True
            If cbShpConRan1.BackColor <> PalEdit.Brocha(tMax).Color Then cambColor = True
        End If
        If tbShpMedRanPal.Enabled = True Then
            conRan = conRan + 1
            ' Integer tMax / 2 gives a Double that becomes an index by round-half-to-even, the
            ' same index ConfigurarPALETA reads, so an unedited value compares equal.
            If CSng(tbShpMedRanPal.Text) <> PalEdit.Rangos(tMax / 2) Then cambForma = True
            If cbShpConRan2.BackColor <> PalEdit.Brocha(tMax / 2).Color Then cambColor = True
        End If
        If tbShpMinRanPal.Enabled = True Then
            conRan = conRan + 1
            If CSng(tbShpMinRanPal.Text) <> PalEdit.Rangos(0) Then cambForma = True
            If cbShpConRan3.BackColor <> PalEdit.Brocha(0).Color Then cambColor = True
        End If
        ' A new range count re-applies the linked layer, or recalculates the grid when there is no
        ' layer; only one of them is refreshed here.
        If PalEdit.TotalRangos <> tbShpRanPal.Text Then
            PalEdit.TotalRangos = tbShpRanPal.Text
            hecho = True
            If Not IsNothing(PalEdit.CapaAsociada) Then
                PalEdit.CapaAsociada.AplicarDatos(False)
            ElseIf Not IsNothing(PalEdit.GrillaAsociada) Then
                PalEdit.GrillaAsociada.Recalcular()
            End If
        End If

        'Recalcular las formas
        If cambForma = True Then
            Dentro = 0
            ' Each pass stores a step width anch and a base bajo: pass 0 runs from medium to
            ' maximum, pass 1 from minimum to medium, and pass 2 from minimum to maximum. With 10
            ' ranges and limits 100, 50, 0, this gives anch(0)=10 from 50, anch(1)=12.5 from 0 and
            ' anch(2)≈11.1 from 0.
            Do
                tDes = PalEdit.TotalRangos - 1
                Select Case Dentro
                    Case 0
                        ' The steps are split as the ranges are below, at the medium's index tDes / 2
                        ' rounded half to even: 9 steps give 5 above the medium and 4 below it.
                        tOri = ValNum(tbShpMaxRanPal.Text) : temp = ValNum(tbShpMedRanPal.Text) : tDes = tDes - CInt(tDes / 2)
                    Case 1
                        tOri = ValNum(tbShpMedRanPal.Text) : temp = ValNum(tbShpMinRanPal.Text) : tDes = CInt(tDes / 2)
                    Case 2
                        tOri = ValNum(tbShpMaxRanPal.Text) : temp = ValNum(tbShpMinRanPal.Text)
                End Select
                anch(Dentro) = (tOri - temp) / tDes
                bajo(Dentro) = temp
                Dentro = Dentro + 1
            Loop While Dentro <= 2
            ' Combo index 2 only sets mode 3 and writes no limits.
            If cbShpAutoRanPal.SelectedIndex = 2 Then
                PalEdit.Expandir_Rango = 3
            Else
                For Dentro = 0 To PalEdit.TotalRangos - 1
                    Select Case cbShpAutoRanPal.SelectedIndex
                        Case 0
                            ' With two limit boxes in use, the ranges form one straight line from
                            ' the minimum. For example, 11.1×9 gives 100 for range 9.
                            If conRan = 1 Then
                                PalEdit.Rangos(Dentro) = anch(2) * Dentro + bajo(2)
                            Else
                                ' Otherwise, ranges below the medium index climb from the minimum
                                ' and the rest climb from the medium. With the numbers above,
                                ' range 3 is 37.5, range 4 is 50 and range 9 is 10×5+50=100.
                                If Dentro < CInt((PalEdit.TotalRangos - 1) / 2) Then
                                    PalEdit.Rangos(Dentro) = anch(1) * Dentro + bajo(1)
                                Else
                                    PalEdit.Rangos(Dentro) = anch(0) * (Dentro - CInt((PalEdit.TotalRangos - 1) / 2)) + bajo(0)
                                End If
                            End If
                        Case 1
                            If conRan = 1 Then
                                PalEdit.Rangos(Dentro) = anch(2) * Dentro + bajo(2)
                            Else
                                If Dentro < CInt((PalEdit.TotalRangos - 1) / 2) Then
                                    PalEdit.Rangos(Dentro) = anch(1) * Dentro + bajo(1)
                                Else
                                    PalEdit.Rangos(Dentro) = anch(0) * (Dentro - CInt((PalEdit.TotalRangos - 1) / 2)) + bajo(0)
                                End If
                            End If
                        ' Indexes 3 and 4 write only the two end limits and leave the loop at
                        ' once.
                        Case 3
                            PalEdit.Rangos(PalEdit.TotalRangos - 1) = tbShpMaxRanPal.Text
                            PalEdit.Rangos(0) = tbShpMinRanPal.Text
                            Exit For
                        Case 4
                            PalEdit.Rangos(PalEdit.TotalRangos - 1) = tbShpMaxRanPal.Text
                            PalEdit.Rangos(0) = tbShpMinRanPal.Text
                            Exit For
                    End Select
                Next
                ' A loop that ran to the end leaves Dentro equal to TotalRangos, so indexes 0, 1
                ' and any unlisted index set mode 1. An Exit For leaves Dentro at 0 and keeps the
                ' mode.
                If Dentro > (PalEdit.TotalRangos - 1) Then PalEdit.Expandir_Rango = 1
            End If
        ElseIf PalEdit.Expandir_Rango <> cbShpAutoRanPal.SelectedIndex + 1 Then
            PalEdit.Expandir_Rango = cbShpAutoRanPal.SelectedIndex + 1 : hecho = True
        End If

        'Cambiar los colores
        If cambColor = True Then
            ' The middle brush uses the count possibly changed above, with the same half-to-even
            ' rounding as the ranges.
            PalEdit.Brocha(PalEdit.TotalRangos - 1).Color = cbShpConRan1.BackColor
            PalEdit.Brocha((PalEdit.TotalRangos - 1) / 2).Color = cbShpConRan2.BackColor
            PalEdit.Brocha(0).Color = cbShpConRan3.BackColor
            ' Hand-picked colours are spread between the end colours (and the middle one when the
            ' three limits are in use); the palette then reads as Libre, the combo's first entry.
            If tbShpMaxRanPal.Enabled = True And tbShpMinRanPal.Enabled = True And tbShpMedRanPal.Enabled = True Then
                PalEdit.AutoColor = SAIGView.ColDist.Inter_2C_M
            Else
                PalEdit.AutoColor = SAIGView.ColDist.Inter_2C
            End If
        ElseIf PalEdit.AutoColor <> cbShpAutoColPal.SelectedIndex + 1 Then
            PalEdit.AutoColor = cbShpAutoColPal.SelectedIndex + 1 : hecho = True
        End If

        ' These updates do not set hecho. The font is compared by reference, and visibility is
        ' written only while its checkbox is enabled.
        If PalEdit.Descripcion <> tbShpDesPal.Text Then PalEdit.Descripcion = tbShpDesPal.Text
        If PalEdit.Fuente IsNot btShpFuePal.Font Then PalEdit.Fuente = btShpFuePal.Font
        If PalEdit.Formato <> tbShpForPal.Text Then PalEdit.Formato = tbShpForPal.Text
        If cbShpVisPal.Enabled = True AndAlso PalEdit.Visible <> cbShpVisPal.Checked Then PalEdit.Visible = cbShpVisPal.Checked

        If cambForma = True Then
            If Not IsNothing(PalEdit.GrillaAsociada) Then
                PalEdit.GrillaAsociada.Recalcular()
            End If
            If Not IsNothing(PalEdit.CapaAsociada) Then
                PalEdit.CapaAsociada.AplicarDatos(False)
            End If
        End If

        hecho = hecho Or cambForma Or cambColor
        If PalEdit.Visible And Not hecho Then PalEdit.RedibPaleta()
        ' Reloading the controls from the palette makes the boxes show the stored values;
        ' GenEvento is turned back on only after that reload.
        ConfigurarPALETA()
        PalEdit.GenEvento = True

        Return hecho
    End Function

    ''' <summary>
    ''' Builds both previews on fresh 24-bit bitmaps: a sample shape of the edited layer, and a
    ''' strip of palette colours with its limit labels.
    ''' </summary>
    Private Sub RedFondoDibPrev()
        Dim dib As Graphics, RESTOr As Integer, ple As New Pen(Color.Black)
        Dim SisDib As New System.Drawing.SolidBrush(Color.Black)
        Dim EspRan, yRan As Single, TamFue As SizeF, p() As PointF, naR As Rectangle, pHa As Brush
        pHa = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, Color.Black, Color.Yellow)

        pbShpVisPre.Image = New Bitmap(pbShpVisPre.Width, pbShpVisPre.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        pbShpVisPal.Image = New Bitmap(pbShpVisPal.Width, pbShpVisPal.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)


        dib = Graphics.FromImage(pbShpVisPre.Image)
        dib.Clear(pbShpVisPre.BackColor)
        If Not IsNothing(CapaEdit) Then
            ' The hatch shows through the fill, whose alpha is the transparency bar scaled from
            ' 0–100 to 0–255 (40 gives 102). Without a layer, the preview is only cleared.
            dib.FillRectangle(pHa, 0, 0, pbShpVisPre.Width, pbShpVisPre.Height)
            SisDib.Color = Color.FromArgb(255 * tbShpTrans.Value / 100, btShpFondo.BackColor) : ple.Color = btShpLinea.BackColor : ple.Width = tbShpEspLin.Value
            If CapaEdit.CapPoliLineas.Count <= 0 Then
                ' A layer with no polylines gets a centred circle three quarters of the box width
                ' across.
                naR = New Rectangle(0, 0, pbShpVisPre.Width * 0.75, pbShpVisPre.Width * 0.75) : naR.X = (pbShpVisPre.Width - naR.Width) / 2 : naR.Y = (pbShpVisPre.Height - naR.Height) / 2
                dib.FillEllipse(SisDib, naR)
                dib.DrawEllipse(ple, naR)
            Else
                ' Points 0 to TotalPuntos of the first polyline are centred on their bounding box,
                ' then scaled by half the extent into 0..size−5. With width 105, MinX maps to 0
                ' and MaxX to 100. Y is not flipped.
                ReDim p(CapaEdit.CapPoliLineas.Item(0).TotalPuntos)
                For RESTOr = 0 To CapaEdit.CapPoliLineas.Item(0).TotalPuntos
                    p(RESTOr) = CapaEdit.CapPoliLineas.Item(0).Punto(RESTOr)
                Next
                EspRan = (CapaEdit.CapPoliLineas.Item(0).MaxX + CapaEdit.CapPoliLineas.Item(0).MinX) / 2
                yRan = (CapaEdit.CapPoliLineas.Item(0).MaxY + CapaEdit.CapPoliLineas.Item(0).MinY) / 2
                For RESTOr = 0 To CapaEdit.CapPoliLineas.Item(0).TotalPuntos
                    p(RESTOr).X = p(RESTOr).X - EspRan : p(RESTOr).Y = p(RESTOr).Y - yRan
                Next
                EspRan = (CapaEdit.CapPoliLineas.Item(0).MaxX - CapaEdit.CapPoliLineas.Item(0).MinX) / 2
                yRan = (CapaEdit.CapPoliLineas.Item(0).MaxY - CapaEdit.CapPoliLineas.Item(0).MinY) / 2
                For RESTOr = 0 To CapaEdit.CapPoliLineas.Item(0).TotalPuntos
                    p(RESTOr).X = 0.5 * (pbShpVisPre.Width - 5) * (p(RESTOr).X / EspRan) + 0.5 * (pbShpVisPre.Width - 5) : p(RESTOr).Y = 0.5 * (pbShpVisPre.Height - 5) * (p(RESTOr).Y / yRan) + 0.5 * (pbShpVisPre.Height - 5)
                Next
                dib.FillPolygon(SisDib, p) : dib.DrawPolygon(ple, p)
            End If
            SisDib.Color = btShpFuen.ForeColor : TamFue = dib.MeasureString("TEXTO", btShpFuen.Font)
            dib.DrawString("TEXTO", btShpFuen.Font, SisDib, (pbShpVisPre.Width - TamFue.Width) / 2 + 3, (pbShpVisPre.Height - TamFue.Height) / 2 + 1)
        End If
        pbShpVisPre.Refresh()
        dib.Dispose() : dib = Nothing

        dib = Graphics.FromImage(pbShpVisPal.Image)
        dib.Clear(pbShpVisPal.BackColor)
        ' Bands fill 7/8 of the height from H/16−2, one per range and at least 1 pixel high.
        ' Height 160 with 10 ranges gives 14-pixel bands from y=8.
        naR.Width = pbShpVisPal.Width / 3 : naR.X = 5
        EspRan = 7 * pbShpVisPal.Height / 8 / PalEdit.TotalRangos : If CInt(EspRan) > 0 Then naR.Height = EspRan Else naR.Height = 1
        yRan = pbShpVisPal.Height / 16 - 2
        ' Drawing runs from the last range down to range 0, so the highest range sits on top, with
        ' alpha forced to 255. The Rectangle holds integers, so positions are rounded.
        For RESTOr = PalEdit.TotalRangos - 1 To 0 Step -1
            naR.Y = yRan : SisDib.Color = Color.FromArgb(255, PalEdit.Brocha(RESTOr).Color) : dib.FillRectangle(SisDib, naR) : yRan += EspRan
        Next
        naR.Y = pbShpVisPal.Height / 16 - 2 : naR.Height = 7 * pbShpVisPal.Height / 8 : dib.DrawRectangle(Pens.Black, naR)
        ' The labels sit at the strip's top, middle and bottom edges, each centred on the height
        ' measured for the maximum label.
        SisDib.Color = Color.Black : TamFue = dib.MeasureString(Format(tbShpMaxRanPal.Text, tbShpForPal.Text), btShpFuePal.Font)
        dib.DrawString(Format(ValNum(tbShpMaxRanPal.Text), tbShpForPal.Text), btShpFuePal.Font, SisDib, naR.X + naR.Width + 2, naR.Y - TamFue.Height / 2)
        dib.DrawString(Format(ValNum(tbShpMedRanPal.Text), tbShpForPal.Text), btShpFuePal.Font, SisDib, naR.X + naR.Width + 2, naR.Y + naR.Height / 2 - TamFue.Height / 2)
        dib.DrawString(Format(ValNum(tbShpMinRanPal.Text), tbShpForPal.Text), btShpFuePal.Font, SisDib, naR.X + naR.Width + 2, naR.Y + naR.Height - TamFue.Height / 2)
        pbShpVisPal.Refresh()
        SisDib.Dispose() : SisDib = Nothing : dib.Dispose() : dib = Nothing
    End Sub

    Private Sub ConfigurarPALETA()

        cbShpAutoColPal.SelectedIndex = PalEdit.AutoColor - 1
        cbShpAutoRanPal.SelectedIndex = PalEdit.Expandir_Rango - 1

        Dim ultR As Integer = PalEdit.TotalRangos - 1
        ' The medium box uses the same ultR / 2 rounding as AplicarPALETA; for example, 10 ranges
        ' give index 4.
        tbShpMaxRanPal.Text = PalEdit.Rangos(ultR) : tbShpMedRanPal.Text = PalEdit.Rangos(ultR / 2) : tbShpMinRanPal.Text = PalEdit.Rangos(0) : tbShpRanPal.Text = ultR + 1
        tbShpDesPal.Text = PalEdit.Descripcion : btShpFuePal.Font = PalEdit.Fuente : btShpFuePal.ForeColor = Color.Black
        tbShpForPal.Text = PalEdit.Formato : cbShpVisPal.Checked = PalEdit.Visible And cbShpVisPal.Enabled
        RedFondoDibPrev()
    End Sub

#End Region

#Region "ESCALA"
    Private Sub ConfigurarESCALA()
        ' Unlike the palette, Figura maps straight to the zero-based combo index.
        If IsNothing(PalEsc) Then Exit Sub
        cbEscPal.SelectedIndex = PalEsc.Figura
        tbEscDes.Text = PalEsc.Descripcion : btEscFue.Font = PalEsc.Fuente : btEscCol.BackColor = PalEsc.Fondo : cbEscVis.Checked = (PalEsc.Visible)
        tbEscTotRan.Text = PalEsc.TotalRangos : tbEscMax.Text = PalEsc.Max : tbEscMin.Text = PalEsc.Min
        tbEscFor.Text = PalEsc.Formato
        gbEscCon1.Enabled = True
        gbEscCon2.Enabled = True
    End Sub

    Private Sub AplicarESCALA()
        If IsNothing(PalEsc) Then Exit Sub
        Dim st As Boolean
        ' Each differing value is copied and marks st, with the font compared by reference.
        ' Redibujar runs once, and only if anything changed.
        If cbEscPal.SelectedIndex <> PalEsc.Figura Then PalEsc.Figura = cbEscPal.SelectedIndex : st = True
        If tbEscDes.Text <> PalEsc.Descripcion Then PalEsc.Descripcion = tbEscDes.Text : st = True
        If btEscFue.Font IsNot PalEsc.Fuente Then PalEsc.Fuente = btEscFue.Font : st = True
        If btEscCol.BackColor <> PalEsc.Fondo Then PalEsc.Fondo = btEscCol.BackColor : st = True
        If cbEscVis.Checked <> PalEsc.Visible Then PalEsc.Visible = cbEscVis.Checked : st = True
        If tbEscMax.Text <> PalEsc.Max Then PalEsc.Max = tbEscMax.Text : st = True
        If tbEscMin.Text <> PalEsc.Min Then PalEsc.Min = tbEscMin.Text : st = True
        If tbEscTotRan.Text <> PalEsc.TotalRangos Then PalEsc.TotalRangos = tbEscTotRan.Text : st = True
        If tbEscFor.Text <> PalEsc.Formato Then PalEsc.Formato = tbEscFor.Text : st = True
        If st = True Then PalEsc.Redibujar()
    End Sub


#End Region


End Class
