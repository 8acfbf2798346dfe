' Draws an overview ("aerial") map in a PictureBox and lets the user pan or zoom the main view
' from it, and also holds palette properties for range colors. VisAer keeps one Graphics,
' GrafAereo, bound to the PictureBox bitmap. That bitmap is the map area, AltGraf pixels high,
' plus a 10-pixel strip below it for coordinate text. A mouse-down stores the drag start in
' PosIniX/PosIniY, mouse-move previews the result through DibAreaVis, and mouse-up commits it
' through CentrarVentana and resets the start to -1. Paleta exposes NumRan-indexed ranges, brushes
' and pens; each setter raises the CamCONF and BoolSaveUndo flags.
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports WELTEZO.Capra

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl


    Partial Public Class VisAer

        ''' <summary>
        ''' Repaints the base plane and overlays a geographic box (PosIniX/PosIniY lower-left,
        ''' PosFinX/PosFinY upper-right) in pixel space. It then blanks the text strip and refreshes
        ''' the control. Dinamica forces the translucent box even when the box is tiny.
        ''' </summary>
        Protected Friend Sub DibAreaVis(ByVal PosIniX As Double, ByVal PosIniY As Double, _
      ByVal PosFinX As Double, ByVal PosFinY As Double, Optional ByVal Dinamica As Boolean = False)
            Dim RecDenLin As New Pen(Color.Black)
            Dim pixCant, pixAlt As Integer
            Dim Imatrx As New ColorMatrix()
            Dim sAtribImag As ImageAttributes

            ' Nothing can be drawn until a PictureBox, a base image and a positive map size exist.
            If IsNothing(ControlGraf) Then Exit Sub
            If IsNothing(PlanoAereo) Then Exit Sub
            If AltGraf <= 0 Or AncGraf <= 0 Then Exit Sub

            ' Starting from the stored PlanoAereo each call erases the box drawn by the previous
            ' call, so drags leave no trails.
            GrafAereo.Clear(ControlGraf.BackColor)
            GrafAereo.DrawImage(PlanoAereo, 0, 0)

            Dim dx1, dy1, dx2, dy2 As Double
            Dim inix, iniy As Integer

            ' The upper latitude maps to the smaller pixel Y, so dy1 comes from PosFinY and dy2
            ' from PosIniY.
            dx1 = AerGeo2DibX(PosIniX)
            dy1 = AerGeo2DibY(PosFinY)
            dx2 = AerGeo2DibX(PosFinX)
            dy2 = AerGeo2DibY(PosIniY)

            ' Clipping happens before the width is taken, so a box partly off-screen shrinks. For
            ' example dx1 = -20 and dx2 = 150 give x 0 and width 150.
            If dx1 < 0 Then dx1 = 0
            If dx2 > AncGraf Then dx2 = AncGraf
            If dy1 < 0 Then dy1 = 0
            If dy2 > AltGraf Then dy2 = AltGraf
            Dim recCua As New Rectangle(CInt(dx1), CInt(dy1), CInt(Math.Abs(dx1 - dx2)), CInt(Math.Abs(dy1 - dy2)))
            Dim BroRec As Brush = New SolidBrush(Color.FromArgb(CType(99, Byte), CType(117, Byte), CType(222, Byte)))

            ' A box larger than 8 px on both axes is shaded. Anything smaller is shown as an 8x8
            ' marker at its top-left corner so it stays visible.
            If (Math.Abs(dy1 - dy2) > 8 And Math.Abs(dx1 - dx2) > 8) Or Dinamica Then
                ' The fill goes into a scratch bitmap because DrawImage with a color matrix is how
                ' GDI+ blends the fill at partial opacity.
                Dim BmpTem As New Bitmap(Me.AncGraf, AltGraf)
                Dim PinTem As Graphics = Graphics.FromImage(BmpTem)
                PinTem.FillRectangle(BroRec, recCua)
                ' Matrix33 scales alpha, so 0.6 draws the blue fill at 60 percent opacity over the
                ' map.
                Imatrx.Matrix33 = 0.6F
                sAtribImag = New ImageAttributes()
                sAtribImag.SetColorMatrix(Imatrx)

                inix = CInt(dx1)
                iniy = CInt(dy1)
                pixCant = CInt(Math.Abs(dx1 - dx2))
                ' Source extents are capped at twice the control size as a bound on the source
                ' region requested from the scratch bitmap.
                If pixCant > 2 * AncGraf Then pixCant = 2 * AncGraf
                pixAlt = CInt(Math.Abs(dy1 - dy2))
                If pixAlt > 2 * AltGraf Then pixAlt = 2 * AltGraf

                GrafAereo.DrawImage(BmpTem, recCua, inix, iniy, pixCant, pixAlt, GraphicsUnit.Pixel, sAtribImag)
                GrafAereo.DrawRectangle(RecDenLin, recCua)

                PinTem.Dispose()
                BmpTem.Dispose()
                sAtribImag.Dispose()
            Else
                GrafAereo.FillEllipse(BroRec, CInt(dx1), CInt(dy1), 8, 8)
                GrafAereo.DrawEllipse(RecDenLin, CInt(dx1), CInt(dy1), 8, 8)
            End If

            BroRec.Dispose()
            ' The white bar over the 10-pixel strip clears the coordinate text; the next mouse
            ' move rewrites it.
            BroRec = New SolidBrush(Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte)))
            recCua = New Rectangle(0, AltGraf, AncGraf, 10)
            GrafAereo.FillRectangle(BroRec, recCua)

            RecDenLin.Dispose()
            BroRec.Dispose()
            ControlGraf.Refresh()
        End Sub

        <SRCategoryAttribute("General"), SRDescriptionAttribute("ProGriTxt38"), _
        SRDisplayName("ProGriTxt15"), Browsable(False)> _
        Public Property Imagen() As Image
            Get
                Return ControlGraf.Image
            End Get
            Set(ByVal Valor As Image)
                ControlGraf.Image = Valor
            End Set
        End Property

        ''' <summary>
        ''' Binds the control the overview draws into and sizes the drawing surface to it.
        ''' </summary>
        Public Property AreaDibujo() As PictureBox
            Get
                Return ControlGraf
            End Get
            Set(ByVal Valor As PictureBox)
                ControlGraf = Valor
                ' Ten pixels of the client height are kept below the map for the coordinate
                ' readout.
                AltGraf = ControlGraf.ClientSize.Height - 10
                AncGraf = ControlGraf.ClientSize.Width
                ' A control too small to hold the strip gets no bitmap, and DibAreaVis then exits
                ' on its own size check.
                If AltGraf > 0 And AncGraf > 0 Then
                    ControlGraf.Image = New Bitmap(AncGraf, AltGraf + 10, PixelFormat.Format24bppRgb)
                    GrafAereo = Graphics.FromImage(ControlGraf.Image)
                    GrafAereo.Clear(ControlGraf.BackColor)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Previews the pending pan or zoom during a left drag, then shows the cursor's longitude
        ''' and latitude in the bottom strip.
        ''' </summary>
        Private Sub ControlGraf_MouseMove(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) _
        Handles ControlGraf.MouseMove
            Dim Lapiz As Brush
            Dim Brocha As Brush
            Dim LonSt, LatSt As String
            Dim PosXX, PosYY As Double
            Dim PosIniXX, PosIniYY As Double
            Dim DecX, DecY As Single
            Dim DigX, DigY As Single
            Dim RecTEx As SizeF
            Dim RecBor As Rectangle

            ' Moves over the coordinate strip are ignored so they do not drive drags or overwrite
            ' the text.
            If Mouse.Y > AltGraf Then Exit Sub

            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    ' PosIniX/PosIniY of -1 mean no drag is active, so only a left drag that began
                    ' in this control is previewed.
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left And PosIniX >= 0 And PosIniY >= 0 Then
                        ' Takes the main view's current geographic extents and offsets them by the
                        ' drag distance read through the overview scale. The box drawn is where
                        ' the main view would land. With EscAer = 10, dragging from x 100 to 150
                        ' shifts it 5 units east.
                        PosXX = Dib2GeoX(0)
                        PosIniXX = Dib2GeoX(AnchoGraf)
                        PosYY = Dib2GeoY(AltoGraf)
                        PosIniYY = Dib2GeoY(0)
                        PosXX -= AerDib2GeoX(CSng(PosIniX)) - AerDib2GeoX(Mouse.X)
                        PosIniXX -= AerDib2GeoX(CSng(PosIniX)) - AerDib2GeoX(Mouse.X)
                        PosYY += AerDib2GeoX(CSng(PosIniY)) - AerDib2GeoX(Mouse.Y)
                        PosIniYY += AerDib2GeoX(CSng(PosIniY)) - AerDib2GeoX(Mouse.Y)
                        DibAreaVis(PosXX, PosYY, PosIniXX, PosIniYY)
                    End If

                Case ComandosAerea.ZoomVentana
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left And PosIniX >= 0 And PosIniY >= 0 Then
                        ' Orders the corners so the box is correct whichever way the user drags.
                        ' PosXX/PosIniXX become left/right, and PosYY/PosIniYY become the
                        ' lower/upper latitude.
                        If PosIniX > Mouse.X Then
                            PosXX = AerDib2GeoX(Mouse.X)
                        Else
                            PosXX = AerDib2GeoX(CSng(PosIniX))
                        End If
                        If PosIniX > Mouse.X Then
                            PosIniXX = AerDib2GeoX(CSng(PosIniX))
                        Else
                            PosIniXX = AerDib2GeoX(Mouse.X)
                        End If
                        If PosIniY > Mouse.Y Then
                            PosIniYY = AerDib2GeoY(Mouse.Y)
                        Else
                            PosIniYY = AerDib2GeoY(CSng(PosIniY))
                        End If
                        If PosIniY > Mouse.Y Then
                            PosYY = AerDib2GeoY(CSng(PosIniY))
                        Else
                            PosYY = AerDib2GeoY(Mouse.Y)
                        End If
                        ' Dinamica = True keeps the preview drawn even while the box is still
                        ' smaller than the marker threshold.
                        DibAreaVis(PosXX, PosYY, PosIniXX, PosIniYY, True)
                    End If
            End Select

            ' A zero geographic width would divide by zero below.
            If AerDib2GeoX(AncGraf) - AerDib2GeoX(0) = 0 Then Exit Sub
            ' Chooses the number of decimals from the visible span: 100 units divided by the span,
            ' log10 rounded, plus one, at least one. A span of 0.5 gives 200, log 2.3, 2 + 1 = 3
            ' decimals ("0.000"). A span of 1000 gives 0.1, rounds to 0, and is floored to 1
            ' decimal.
            DecX = CSng(100 / Math.Abs(AerDib2GeoX(AncGraf) - AerDib2GeoX(0)))
            DigX = CInt(Math.Log10(DecX)) + 1
            If DigX < 1 Then DigX = 1
            LonSt = "0." & New String("0"c, CInt(DigX))

            If AerDib2GeoY(AltoGraf) - AerDib2GeoY(0) = 0 Then Exit Sub

            ' Latitude decimals follow the same rule on the vertical span.
            DecY = CSng(100 / Math.Abs(AerDib2GeoY(AltoGraf) - AerDib2GeoY(0)))
            DigY = CInt(Math.Log10(DecY)) + 1
            If DigY < 1 Then DigY = 1
            LatSt = "0." & New String("0"c, CInt(DigY))

            Lapiz = New SolidBrush(Color.Black)
            Brocha = New SolidBrush(ControlGraf.BackColor)
            Dim PosGeoStr As String
            PosGeoStr = "LON: " + Format(AerDib2GeoX(Mouse.X), LonSt) + "  LAT: " + Format(AerDib2GeoY(Mouse.Y), LatSt)
            ' The measured height centres the text vertically in the 10-pixel strip below the map.
            RecTEx = GrafAereo.MeasureString(PosGeoStr, ControlGraf.Font)
            RecBor = New Rectangle(0, AltGraf, AncGraf, 10)
            GrafAereo.FillRectangle(Brocha, RecBor)

            GrafAereo.DrawString(PosGeoStr, ControlGraf.Font, Lapiz, 0, AltGraf + (10 - RecTEx.Height) / 2)
            ControlGraf.Refresh()

            Lapiz.Dispose()
            Brocha.Dispose()
        End Sub

        ''' <summary>
        ''' Records the drag start for the active tool. A right click rebuilds the layer context
        ''' menu.
        ''' </summary>
        Private Sub ControlGraf_MouseDown(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) _
        Handles ControlGraf.MouseDown
            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    ControlGraf.Cursor = MovVen2
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left Then
                        PosIniX = Mouse.X
                        PosIniY = Mouse.Y
                    End If
                Case ComandosAerea.ZoomVentana
                    ControlGraf.Cursor = Cursors.Cross
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left Then
                        PosIniX = Mouse.X
                        PosIniY = Mouse.Y
                        ' Repainting the base plane erases any box left from an earlier zoom
                        ' before a new one is drawn.
                        If Not IsNothing(PlanoAereo) Then GrafAereo.DrawImage(PlanoAereo, 0, 0)
                        ControlGraf.Refresh()
                    End If
                Case ComandosAerea.Ninguno
                    ' With no tool selected the drag start is invalidated, so move and up handlers
                    ' do nothing.
                    PosIniX = -1
                    PosIniY = -1
                    ControlGraf.Cursor = Cursors.Arrow
            End Select

            If Mouse.Button = System.Windows.Forms.MouseButtons.Right Then
                Dim CLayTem As Integer
                Dim NomEC As String

                ' The menu is cleared and rebuilt on every right click so it reflects the current
                ' layers and their flags.
                MenuConVis.Items.Clear()

                ' The first item is a disabled bold title and cannot be clicked.
                With MenuConVis.Items.Add(My.Resources.ContRes.ContSAIGTxt18)
                    .Name = "Titulo"
                    .Text = My.Resources.ContRes.ContSAIGTxt18
                    .Font = New Font(.Font, FontStyle.Bold)
                    .Enabled = False
                End With

                With MenuConVis.Items.Add("-")
                    .Name = "Sep1"
                    .Text = "-"
                End With

                ' One item per layer. Its Name is "Menu" followed by the layer index, which
                ' mnuVisAer_Click parses back, and its icon (13 or 14) shows whether the layer is
                ' drawn in the overview.
                For CLayTem = 0 To SAIGView.Capas.Count
                    NomEC = LCase(NomDirCorto(SAIGView.Capas(CLayTem).Nombre, 25))
                    ' The shortened name is lowercased, then only its first letter is capitalised.
                    NomEC = UCase(Mid(NomEC, 1, 1)) & Mid(NomEC, 2)
                    With MenuConVis.Items.Add(NomEC)
                        .Name = "Menu" + CStr(CLayTem)
                        .Text = NomEC
                        .ToolTipText = SAIGView.Capas(CLayTem).Descripcion
                        If SAIGView.Capas(CLayTem).Aerea <> SiNO.No Then
                            .ImageIndex = 13
                        Else
                            .ImageIndex = 14
                        End If
                        AddHandler .Click, AddressOf mnuVisAer_Click
                    End With
                Next
                MenuConVis.Show(System.Windows.Forms.Control.MousePosition)
            End If
        End Sub

        ''' <summary>
        ''' Toggles the clicked layer's overview flag and redraws the overview.
        ''' </summary>
        Private Sub mnuVisAer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim CapLay As Integer
            Dim TemVista As SAIGView.VisAer

            TemVista = SAIGView.VistaAerea
            ' "Menu" is four characters, so the text from position 5 on is the layer index. For
            ' example "Menu12" gives 12.
            CapLay = CInt(ValNum(Mid(CStr(sender.name), 5)))
            ' SAIGView.VistaAerea is Nothing while the flag changes and is restored afterwards.
            ' Any code reached from the Aerea setter that reads it therefore sees no overview, and
            ' the overview is redrawn once below.
            SAIGView.VistaAerea = Nothing
            SAIGView.Capas(CapLay).Aerea = Not SAIGView.Capas(CapLay).Aerea
            SAIGView.VistaAerea = TemVista

            RedibujarAerea()
        End Sub

        ''' <summary>
        ''' Commits the drag or click of the active tool by recentring the main view. VentVal is
        ''' then set, and the drag start is cleared where the tool uses one.
        ''' </summary>
        Private Sub ControlGraf_MouseUp(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) _
        Handles ControlGraf.MouseUp
            Dim Xmin, Xmax, Ymin, Ymax As Double

            Select Case ComAer
                Case ComandosAerea.MoverVenta
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left Then
                        ControlGraf.Cursor = MovVen
                        If Mouse.Button = System.Windows.Forms.MouseButtons.Left And PosIniX >= 0 And PosIniY >= 0 Then
                            ' Uses the same extents-plus-offset calculation as the move preview,
                            ' so the committed view matches the last box drawn.
                            Xmin = Dib2GeoX(0)
                            Xmax = Dib2GeoX(AnchoGraf)
                            Ymax = Dib2GeoY(AltoGraf)
                            Ymin = Dib2GeoY(0)
                            Xmin -= AerDib2GeoX(CSng(PosIniX)) - AerDib2GeoX(Mouse.X)
                            Xmax -= AerDib2GeoX(CSng(PosIniX)) - AerDib2GeoX(Mouse.X)
                            Ymax += AerDib2GeoX(CSng(PosIniY)) - AerDib2GeoX(Mouse.Y)
                            Ymin += AerDib2GeoX(CSng(PosIniY)) - AerDib2GeoX(Mouse.Y)
                            CentrarVentana(Xmin, Ymax, Math.Abs(Xmax - Xmin), Math.Abs(Ymin - Ymax))
                            VentVal = True
                        End If
                        ' The start is cleared even when no valid drag was in progress, so a later
                        ' move cannot reuse a stale origin.
                        PosIniX = -1
                        PosIniY = -1
                    End If

                Case ComandosAerea.ZoomVentana
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left Then
                        ' A drag with zero width or height is dropped without zooming.
                        ' PosIniX/PosIniY stay set in that case.
                        If PosIniX = Mouse.X Or PosIniY = Mouse.Y Then Exit Sub
                        ' Corners are ordered as in the move preview. Ymin holds the latitude of
                        ' the upper screen edge and Ymax that of the lower edge, which is what is
                        ' passed to CentrarVentana.
                        If PosIniX > Mouse.X Then
                            Xmin = AerDib2GeoX(Mouse.X)
                        Else
                            Xmin = AerDib2GeoX(CSng(PosIniX))
                        End If
                        If PosIniX > Mouse.X Then
                            Xmax = AerDib2GeoX(CSng(PosIniX))
                        Else
                            Xmax = AerDib2GeoX(Mouse.X)
                        End If
                        If PosIniY > Mouse.Y Then
                            Ymin = AerDib2GeoY(Mouse.Y)
                        Else
                            Ymin = AerDib2GeoY(CSng(PosIniY))
                        End If
                        If PosIniY > Mouse.Y Then
                            Ymax = AerDib2GeoY(CSng(PosIniY))
                        Else
                            Ymax = AerDib2GeoY(Mouse.Y)
                        End If
                        CentrarVentana(Xmin, Ymax, Math.Abs(Xmax - Xmin), Math.Abs(Ymin - Ymax))
                        VentVal = True
                        PosIniX = -1
                        PosIniY = -1
                    End If

                Case ComandosAerea.PuntoVisual
                    If Mouse.Button = System.Windows.Forms.MouseButtons.Left Then
                        ' A click builds a fixed 0.0018 by 0.0018 box centred on the clicked
                        ' point, whatever the current zoom. Its lower latitude goes in Ymax,
                        ' matching the zoom case.
                        Xmin = AerDib2GeoX(Mouse.X) - 0.0009
                        Xmax = AerDib2GeoX(Mouse.X) + 0.0009
                        Ymax = AerDib2GeoY(Mouse.Y) - 0.0009
                        Ymin = AerDib2GeoY(Mouse.Y) + 0.0009
                        CentrarVentana(Xmin, Ymax, Math.Abs(Xmax - Xmin), Math.Abs(Ymin - Ymax))
                        VentVal = True
                    End If

                Case ComandosAerea.Ninguno
                    PosIniX = -1
                    PosIniY = -1
                    ControlGraf.Cursor = Cursors.Arrow
            End Select
        End Sub

        ''' <summary>
        ''' Resizes the drawing surface to the new client area, keeping the 10-pixel strip, and
        ''' rebuilds the overview.
        ''' </summary>
        Private Sub ControlGraf_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlGraf.Resize
            AltGraf = ControlGraf.ClientSize.Height - 10
            AncGraf = ControlGraf.ClientSize.Width

            If AltGraf > 0 And AncGraf > 0 Then
                ControlGraf.Image = New Bitmap(AncGraf, AltGraf + 10, PixelFormat.Format24bppRgb)

                ' The old Graphics is disposed before a new one is bound to the new bitmap.
                If Not IsNothing(GrafAereo) Then GrafAereo.Dispose()

                GrafAereo = Graphics.FromImage(ControlGraf.Image)
                GrafAereo.Clear(ControlGraf.BackColor)
            End If
            ' CrearVisAerea runs even when the control is too small to get a new bitmap.
            CrearVisAerea()
        End Sub

        <Browsable(False), SRDisplayName("ProGriTxt31"), SRCategoryAttribute("Configuracion"), _
        SRDescriptionAttribute("ProGriTxt32")> _
        Public Property Herramienta() As ComandosAerea
            Get
                Return ComAer
            End Get
            Set(ByVal Valor As ComandosAerea)
                XBase = -1
                YBase = -1
                VentVal = False

                Select Case Valor
                    Case ComandosAerea.MoverVenta
                        ControlGraf.Cursor = MovVen
                        ComAer = Valor
                    Case ComandosAerea.ZoomVentana
                        ControlGraf.Cursor = Cursors.Cross
                        ComAer = Valor
                    Case ComandosAerea.PuntoVisual
                        ControlGraf.Cursor = Cursors.Hand
                        ComAer = Valor
                    Case ComandosAerea.Ninguno
                        ControlGraf.Cursor = Cursors.Arrow
                        ComAer = Valor
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Pixel to geographic X: pixels divided by EscAer plus the origin Orx. With EscAer = 2 and
        ''' Orx = 100, pixel 50 gives 125.
        ''' </summary>
        Private Function AerDib2GeoX(ByVal CoordX As Single) As Double
            AerDib2GeoX = CoordX / EscAer + Orx
        End Function

        Private Function AerDib2GeoY(ByVal CoordY As Single) As Double
            ' Pixel Y grows downward and latitude upward, so Y is flipped against AltGraf before
            ' scaling. Pixel AltGraf gives Ory.
            AerDib2GeoY = (AltGraf - CoordY) / EscAer + Ory
        End Function

        ''' <summary>
        ''' Inverse of AerDib2GeoX. The result is left as Double so callers can clip before
        ''' rounding.
        ''' </summary>
        Private Function AerGeo2DibX(ByVal CoordX As Double) As Double
            AerGeo2DibX = (CoordX - Orx) * EscAer
        End Function

        ''' <summary>
        ''' Inverse of AerDib2GeoY, including the flip against AltGraf.
        ''' </summary>
        Private Function AerGeo2DibY(ByVal CoordY As Double) As Double
            AerGeo2DibY = AltGraf - (CoordY - Ory) * EscAer
        End Function

        ''' <summary>
        ''' Tool codes for the overview. Ninguno (-1) means no tool, and the handlers then only
        ''' reset the drag start.
        ''' </summary>
        Public Enum ComandosAerea
            Ninguno = -1
            ZoomVentana = 1
            MoverVenta = 6
            PuntoVisual = 8
        End Enum

    End Class

    Partial Public Class Paleta

        Public Const Tipo As TipoDato = TipoDato.Paleta
        Dim Nom, TagExt As String
        Public ID As String
        Dim Cap As Capa
        Dim Gri As Grilla
        ''' <summary>
        ''' WithEvents PictureBox whose image is the rendered palette. Its position is clamped by
        ''' Visible.
        ''' </summary>
        Dim WithEvents BorPal As PictureBox
        Dim MaxVAL, MinVAL As Single
        Dim Fuen As Font
        Dim Lf, Tp As Integer
        Dim IniPos As Point
        Dim IniUbiX, IniUbiY As Integer
        Dim SelPAL As Boolean

        Public Event CambioConf As CambioConfEventHandler

        <SRCategoryAttribute("Rangos"), SRDescriptionAttribute("ProGriTxt39"), _
        Browsable(True), SRDisplayName("ProGriTxt1")> _
        Public Property TotalRangos() As Integer
            Get
                ' NumRan is the highest index in Rango, Brochas and Lapices, so the count is one
                ' more.
                Return NumRan + 1
            End Get
            Set(ByVal Valor As Integer)
                ' The count is stored as a highest index and clamped to 2..255, so the total is
                ' 3..256. For example setting 10 stores NumRan = 9.
                Valor = Valor - 1

                If Valor > 255 Then Valor = 255
                If Valor < 2 Then Valor = 2

                If NumRan = Valor Then Exit Property

                If Valor > NumRan Then
                    ' When growing, the new top slot takes the previous top range value and color.
                    ' The new pen uses the layer pen width if a layer is attached, else 1.
                    ReDim Preserve Rango(Valor), Brochas(Valor), Lapices(Valor)
                    Rango(Valor) = Rango(NumRan)
                    If IsNothing(Brochas(Valor)) Then
                        Brochas(Valor) = New SolidBrush(Brochas(NumRan).Color)
                        If Not IsNothing(Cap) Then
                            Lapices(Valor) = New Pen(Brochas(Valor), Cap.Lapiz.Width)
                        Else
                            Lapices(Valor) = New Pen(Brochas(Valor), 1)
                        End If
                    Else
                        Brochas(Valor).Color = Brochas(NumRan).Color
                        Lapices(Valor).Brush = Brochas(NumRan)
                    End If
                Else
                    ' When shrinking, the old top range and color are copied into the new top
                    ' index before truncating, so the highest range survives.
                    Rango(Valor) = Rango(NumRan)
                    Brochas(Valor).Color = Brochas(NumRan).Color
                    Lapices(Valor).Brush = Brochas(NumRan)
                    ReDim Preserve Rango(Valor), Brochas(Valor), Lapices(Valor)
                End If

                NumRan = Valor
                ' ExpCol and ExpRan run only after NumRan holds the new size.
                ExpCol()
                ExpRan()

                BoolSaveUndo = True
                ' The change event is raised only when GenEvento is set. The redraw happens either
                ' way.
                If GenEvento Then RaiseEvent CambioConf()
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        <SRCategoryAttribute("Colores"), SRDescriptionAttribute("ProGriTxt41"), _
        Browsable(False), SRDisplayName("ProGriTxt40")> _
        Default Public Property Brocha(ByVal Indice As Integer) As SolidBrush
            Get
                ' Indices outside 0..NumRan read as Nothing instead of throwing.
                If Indice >= 0 And Indice <= NumRan Then
                    Return Brochas(Indice)
                End If
                Return Nothing
            End Get
            Set(ByVal Valor As SolidBrush)
                ' An out-of-range index stores nothing, yet the change and undo flags are still
                ' raised.
                If Indice >= 0 And Indice <= NumRan Then
                    Brochas(Indice) = Valor
                End If
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        Public Property Lapiz(ByVal Indice As Integer) As Pen
            Get
                ' Same bounds rule as Brocha: out-of-range reads give Nothing.
                If Indice >= 0 And Indice <= NumRan Then
                    Return Lapices(Indice)
                End If
                Return Nothing
            End Get
            Set(ByVal Valor As Pen)
                ' Out-of-range writes are ignored, but the flags are still set.
                If Indice >= 0 And Indice <= NumRan Then
                    Lapices(Indice) = Valor
                End If
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        <Browsable(True), SRCategoryAttribute("Rangos"), SRDisplayName("ProGriTxt69"), _
        SRDescriptionAttribute("ProGriTxt68")> _
        Public Property Max() As Single
            Get
                Max = MaxVAL
            End Get
            Set(ByVal Valor As Single)
                ' Max and Min are only stored and flagged; they trigger no redraw.
                MaxVAL = Valor
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        <SRCategoryAttribute("Rangos"), SRDescriptionAttribute("ProGriTxt66"), _
        Browsable(True), SRDisplayName("ProGriTxt67")> _
        Public Property Min() As Single
            Get
                Min = MinVAL
            End Get
            Set(ByVal Valor As Single)
                MinVAL = Valor
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        <SRCategoryAttribute("Rangos"), Browsable(False), _
        SRDescriptionAttribute("ProGriTxt65"), _
        SRDisplayName("Rangos")> _
        Public Property Rangos() As System.Array
            Get
                Return Rango
            End Get
            Set(ByVal Valor As System.Array)
                ' The value must be a Single array or DirectCast throws. NumRan is not changed
                ' here, and the undo flag is not set.
                Rango = DirectCast(Valor, Single())
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt44"), _
        Browsable(True), SRDescriptionAttribute("ProGriTxt45")> _
        Public Property Nombre() As String
            Get
                Return Nom
            End Get
            Set(ByVal Valor As String)
                ' Leading and trailing spaces are removed before storing.
                Nom = Trim(Valor)
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt46"), _
        Browsable(True), SRDescriptionAttribute("ProGriTxt47")> _
        Public Property Descripcion() As String
            Get
                Return Desc
            End Get
            Set(ByVal Valor As String)
                ' Trimmed like Nombre, but only CamCONF is set, not the undo flag.
                Desc = Trim(Valor)
                CamCONF = True
            End Set
        End Property

        <Browsable(True), SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt49"), _
        SRDisplayName("ProGriTxt48")> _
        Public Property Visible() As SiNO
            Get
                ' The stored flag is converted to its integer value before the SiNO cast.
                Visible = CType(CInt(Vis), SiNO)
            End Get
            Set(ByVal Valor As SiNO)
                Vis = Valor
                BorPal.Visible = Vis
                If BorPal.Visible Then
                    ' Before redrawing, a shown palette is pulled back inside the view. With
                    ' AnchoGraf = 500, Left = 450 and Width = 100, the right edge 550 is clamped,
                    ' giving Left = 400.
                    If (BorPal.Left + BorPal.Width) <= 0 Then BorPal.Left = 0
                    If (BorPal.Left + BorPal.Width) >= AnchoGraf Then
                        BorPal.Left = AnchoGraf - BorPal.Width
                    End If
                    If (BorPal.Top + BorPal.Height) >= AltoGraf Then
                        BorPal.Top = AltoGraf - BorPal.Height
                    End If
                    If (BorPal.Top + BorPal.Height) <= 0 Then BorPal.Top = 0
                    RedibPaleta()
                Else
                    ' Hiding skips the redraw and only marks the undo state.
                    BoolSaveUndo = True
                End If
                CamCONF = True
            End Set
        End Property

        <Browsable(False), SRCategoryAttribute("Configuracion"), _
        SRDescriptionAttribute("ProGriTxt50"), SRDisplayName("ProGriTxt15")> _
        Public ReadOnly Property Imagen() As Image
            Get
                ' Gives the palette image currently shown in BorPal.
                Return BorPal.Image
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt64"), Browsable(False), _
        SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt63")> _
        Public Property Tag() As String
            Get
                Return TagExt
            End Get
            Set(ByVal Valor As String)
                ' Only marks the configuration changed; no redraw.
                TagExt = Valor
                CamCONF = True
            End Set
        End Property

        <Browsable(True), SRDisplayName("ProGriTxt51"), SRCategoryAttribute("Configuracion"), _
        SRDescriptionAttribute("ProGriTxt62")> _
        Public Property Fuente() As Font
            Get
                Return Fuen
            End Get
            Set(ByVal Valor As Font)
                ' A new font redraws the palette at once so labels use it.
                Fuen = Valor
                RedibPaleta()
                CamCONF = True
            End Set
        End Property

    End Class

End Class
