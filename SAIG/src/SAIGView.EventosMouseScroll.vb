' Handles mouse, wheel, resize, timer and scrollbar events on the drawing area of a map view
' control, and writes the view state to a binary file. A press stores a base pixel in XBase/YBase
' for the active command. The release converts the base and release pixels to map units with
' Dib2GeoX/Dib2GeoY, then moves the origin, fits a window or raises a selection event. Quick
' feedback comes from clearing the Graficos surface and redrawing the cached image ImaResp shifted
' or stretched. The full redraw is deferred: VentVal is set, and the next tmEvenRed tick calls
' Redibujar. XBase and YBase equal to -1 mean no drag is pending, and EnVisDinamica blocks presses
' while a wheel zoom waits for its redraw.
Imports System.Drawing.Graphics
Imports System.Drawing.Color
Imports System.Windows.Forms.Control
Imports System.Drawing.Drawing2D
Imports System.Math
Imports Crisis.Geometry
Imports System.Drawing.Bitmap

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

#Region "Parámetros Generales de Configuración"

#End Region

#Region "Métodos de Manejo de Eventos de Mouse y barras Scroll en el Componente AreaGraf"

    ''' <summary>
    ''' Stores which button was pressed. For the measure, window-zoom, dynamic-zoom and pan
    ''' commands, the left-click pixel becomes the drag base that the mouse-up handler reads.
    ''' </summary>
    Private Sub AreaGraf_MouseDown(ByVal sender As Object, ByVal Mouse As MouseEventArgs) Handles pbAreaGraf.MouseDown
        UltimoBoton = Mouse.Button

        ' While a wheel zoom waits for its timer redraw, a press only records the button, so no
        ' drag can start from the stretched preview image.
        If EnVisDinamica Then
            Return
        End If

        ApagarMensaje()

        Select Case ComAct
            Case Comandos.MedirDistancia
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                End If
            Case Comandos.ZoomVentana
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                End If
            Case Comandos.ZoomDinamico
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                    pbAreaGraf.Cursor = CurZoom2
                    EnVisDinamica = False
                End If
            Case Comandos.MoverVenta
                If Mouse.Button = MouseButtons.Left Then
                    XBase = Mouse.X
                    YBase = Mouse.Y
                    pbAreaGraf.Cursor = MovVen2
                End If
        End Select

        ' Middle-button panning starts only from the idle or selection command, and only when no
        ' drag base is pending (both -1). The current command is kept in ComUlt so the release can
        ' restore it.
        If Mouse.Button = MouseButtons.Middle And (ComAct = Comandos.Ninguno Or ComAct = Comandos.Seleccion) Then
            If XBase < 0 And YBase < 0 Then
                ComUlt = ComAct
                XBase = Mouse.X
                YBase = Mouse.Y
                pbAreaGraf.Cursor = MovVen2
                ComAct = Comandos.MoverBotCentral

                Graficos.Clear(pbAreaGraf.BackColor)
                If Not (ImaResp Is Nothing) Then
                    ' The base was just set to the mouse position, so both offsets are zero here
                    ' and the cached image is repainted unshifted as the start of the pan preview.
                    Graficos.DrawImage(ImaResp, 0 - (XBase - Mouse.X), 0 - (YBase - Mouse.Y), AnchoImag, AltoImag)
                End If

                pbAreaGraf.Refresh()
            End If
        End If

        If ComAct <> Comandos.Seleccion Then
            pbAreaGraf.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Finishes what the press began. It fits a dragged window, ends a dynamic zoom, pans by the
    ''' drag distance, selects objects under the click or ends a middle-button pan. It then raises
    ''' CambioVentana and clears ActPCal.
    ''' </summary>
    Private Sub AreaGraf_MouseUp(ByVal sender As Object, ByVal Mouse As MouseEventArgs) Handles pbAreaGraf.MouseUp
        Dim PosCenAct As RectangleF
        Dim PosAc As PointF
        Dim PosAn As PointF
        Dim TuvCapas As Integer = -1
        Dim Resp2 As Boolean

        If EnVisDinamica And ComAct = Comandos.ZoomDinamico = False Then
            Return
        End If

        ' The modifier state must equal Shift+Control exactly, so holding Alt as well does not
        ' open the information box.
        If Mouse.Button = MouseButtons.Right And ModifierKeys = (Keys.Shift Or Keys.Control) Then
            'Si es Pulsado el boton derecho y Control+Shift 
            '  proceda a Mostrar Mensaje de Creditos
            Dim Mensaje As String
            Mensaje = "SAIG - Sistema Autónomo de Información Geográfica" & Chr(13)
            Mensaje = Mensaje & Chr(13) & "Sistema diseñado y programado por:"
            Mensaje = Mensaje & Chr(13) & "                  Andrés Felipe Rojas Mora"
            Mensaje = Mensaje & Chr(13) & "                  [autor@correo.example]"
            Mensaje = Mensaje & Chr(13) & "                  Bogotá, Colombia (2003-2009)"
            MsgBox(Mensaje, MsgBoxStyle.Information, My.Resources.ContRes.ContSAIGTxt1)
        End If

        Select Case ComAct
            Case Comandos.MedirDistancia
            Case Comandos.ZoomVentana
                If Mouse.Button = MouseButtons.Left Then

                    ' Both drag corners are turned from pixels into map units before
                    ' CentrarVentana fits the view to the rectangle they span.
                    PosAc.X = Dib2GeoX(XBase)
                    PosAc.Y = Dib2GeoY(YBase)
                    PosAn.X = Dib2GeoX(Mouse.X)
                    PosAn.Y = Dib2GeoY(Mouse.Y)

                    ' Centrar Ventana de Visualización
                    CentrarVentana(PosAc, PosAn)

                    ' Clearing the base ends the drag. A 1 ms interval with VentVal set makes the
                    ' next tmEvenRed tick redraw almost at once.
                    XBase = -1
                    YBase = -1
                    tmEvenRed.Interval = 1
                    VentVal = True
                End If
            Case Comandos.Seleccion
                ' A zero-size rectangle at the click point is passed to ObjetoPunto, which fills
                ' cObjSel and sets TuvCapas. TuvCapas stays -1 when nothing is hit, so SelObj is
                ' raised only for hits.
                Dim cPosMouse As Single = Dib2GeoX(Mouse.X)
                Dim tPosMouse As Single = Dib2GeoY(Mouse.Y)
                ' Left-click selection is skipped while ActPCal is set. The flag is cleared at the
                ' end of every release.
                If Mouse.Button = MouseButtons.Left And Not ActPCal Then
                    Dim cObjSel() As Object = Nothing
                    ObjetoPunto(cPosMouse, tPosMouse, cPosMouse, tPosMouse, cObjSel, TuvCapas)

                    If TuvCapas >= 0 Then
                        RaiseEvent SelObj(TuvCapas, cPosMouse, tPosMouse, cObjSel)
                    End If
                ElseIf Mouse.Button = MouseButtons.Right Then
                    If Not IsNothing(GrillaActiva) Then

                    End If
                End If

                pbAreaGraf.Cursor = Cursors.Hand

            Case Comandos.ZoomDinamico
                If Mouse.Button = MouseButtons.Left Then
                    pbAreaGraf.Cursor = CurZoom
                    YBase = -1
                    XBase = -1


                    ' Ends the dynamic zoom. It marks the view for undo and starts the redraw
                    ' timer at a 1 ms interval.
                    BoolSaveUndo = True
                    tmEvenRed.Interval = 1
                    VentVal = True
                    tmEvenRed.Enabled = True
                    tmEvenRed.Start()


                End If
            Case Comandos.MoverVenta
                If Mouse.Button = MouseButtons.Left Then
                    pbAreaGraf.Cursor = MovVen
                    ' The origin moves by the map-unit difference between press and release
                    ' pixels. For example, if pixel 100 maps to 500 and pixel 160 maps to 530,
                    ' dragging 60 px right lowers OrigX by 30.
                    If Not YBase = -1 And Not XBase = -1 Then

                        OrigX = OrigX + Dib2GeoX(XBase) - Dib2GeoX(Mouse.X)
                        OrigY = OrigY + Dib2GeoY(YBase) - Dib2GeoY(Mouse.Y)


                        VentVal = True
                        BoolSaveUndo = True
                    End If

                    YBase = -1
                    XBase = -1
                End If
        End Select

        ' Middle-button release ends the pan. It restores the saved command and its cursor, then
        ' applies the pan only if a base was recorded.
        If Mouse.Button = MouseButtons.Middle And ComAct = Comandos.MoverBotCentral Then
            VentVal = False
            ComAct = ComUlt
            If ComAct = Comandos.Ninguno Then
                pbAreaGraf.Cursor = CurVacio
            Else
                pbAreaGraf.Cursor = Cursors.Hand
            End If
            If Not YBase = -1 And Not XBase = -1 Then


                OrigX = OrigX + Dib2GeoX(XBase) - Dib2GeoX(Mouse.X)
                OrigY = OrigY + Dib2GeoY(YBase) - Dib2GeoY(Mouse.Y)


                ' Builds the visible map rectangle from AreaPlano's client size. X and Y come from
                ' the left column and bottom row, and the height is the top value minus the bottom
                ' one.
                PosCenAct.X = CSng(Dib2GeoX(0.0F))
                PosCenAct.Y = CSng(Dib2GeoY((AreaPlano.ClientSize).Height))
                PosCenAct.Width = CSng(Dib2GeoX((AreaPlano.ClientSize).Width) - PosCenAct.X)
                PosCenAct.Height = CSng(Dib2GeoY(0.0F) - PosCenAct.Y)
                Resp2 = PosCenAct.X <> AreaVis.X Or PosCenAct.Y <> AreaVis.Y Or PosCenAct.Width <> AreaVis.Width Or _
                        PosCenAct.Height <> AreaVis.Height

                BoolSaveUndo = True

                ' The pan redraws immediately instead of through the timer. The aerial view then
                ' receives the new visible extent.
                Redibujar(True, True, True)
                RedCoord(Nothing)


                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
                End If
            End If


            YBase = -1
            XBase = -1

        End If


        If ComAct <> Comandos.Seleccion Then
            pbAreaGraf.Focus()
        End If

        ' Raised on every release, whether or not the view actually changed.
        RaiseEvent CambioVentana()

        ActPCal = False

    End Sub

    ''' <summary>
    ''' Zooms about the view centre by AmpLoc. For a view 1000 units wide and AmpLoc 1.12, the new
    ''' width is 1120 and the left edge moves 1000*(1-1.12)/2 = -60, so the centre stays put.
    ''' </summary>
    Private Sub VistaDinamica(ByVal AmpLoc As Double, Optional ByVal ActRed As Boolean = True)
        ' AmpLoc <1 => Zoom in   (Acercar)
        ' AmpLoc >1 => Zoom Out  (Alejar) 
        ' ActRed = True    => Generar notificación a la Tabla de Redibujo para actualizar vista.
        ' ActRed = False    => No Generar notificación a la Tabla de Redibujo para actualizar vista.

        Dim NuevoX0 As Double
        Dim NuevoY0 As Double
        Dim Xf As Double
        Dim Yf As Double
        Dim DimX As Double
        Dim DimY As Double

        ' The pending redraw is cancelled and the timer is stopped so it cannot fire halfway
        ' through. The 500 ms interval delays the full redraw until wheel notches pause, so fast
        ' scrolling only repaints the preview.
        VentVal = False

        tmEvenRed.Stop()
        tmEvenRed.Enabled = False

        EditMouse = False
        tmEvenRed.Interval = 500

        ' Extents are measured before CentrarVentana changes the pixel-to-map mapping.
        DimX = Dib2GeoX(AnchoGraf) - Dib2GeoX(0)
        DimY = Dib2GeoY(0) - Dib2GeoY(AltoGraf)

        NuevoX0 = Dib2GeoX(0) + DimX * (1 - AmpLoc) / 2
        NuevoY0 = Dib2GeoY(AltoGraf) + DimY * (1 - AmpLoc) / 2

        ' Mostrar el Cambio en el área gráfica

        If Not IsNothing(ImaResp) Then
            ' FacBAS multiplies every factor since the last full redraw, which resets it to 1.
            ' That lets ImaResp be scaled against the view it was captured in. With a linear
            ' mapping, an 800 px area and FacBAS 1.25 give Xf 640 and Xp (800-640)/2 = 80,
            ' centring the shrunken image.
            FacBAS = FacBAS * AmpLoc

            Xf = Abs(Geo2DibX(DimX / FacBAS) - Geo2DibX(0))
            Yf = Abs(Geo2DibY(0) - Geo2DibY(DimY / FacBAS))

            Dim Xp As Double = -(Xf - pbAreaGraf.Width) / 2
            Dim Yp As Double = -(Yf - pbAreaGraf.Height) / 2

            Graficos.Clear(pbAreaGraf.BackColor)
            Graficos.DrawImage(ImaResp, CInt(Xp), CInt(Yp), CInt(Xf), CInt(Yf))
            pbAreaGraf.Refresh()
        End If

        ' Centrar ventana de visualización
        CentrarVentana(NuevoX0, NuevoY0, DimX * AmpLoc, DimY * AmpLoc)

        ' Notificar el cambio a la Vista Aerea
        If Not IsNothing(VistaAerea) Then
            ' Updates the aerial view's marker right away, without waiting for the full redraw.
            VistaAerea.DibAreaVis(NuevoX0, NuevoY0, NuevoX0 + DimX, NuevoY0 + DimY * AmpLoc, False)
            VistaAerea.AreaDibujo.Refresh()
        End If

        ' When ActRed is True, the 500 ms timer is restarted, so each new notch pushes the redraw
        ' further back.
        If ActRed Then
            VentVal = True
            tmEvenRed.Enabled = True
            tmEvenRed.Start()
        End If

        ' Cleared by EvenRed_Tick after the full redraw. Until then, presses on the drawing area
        ' are ignored.
        EnVisDinamica = True
    End Sub

    ''' <summary>
    ''' Ignored during a middle-button pan. The zoom factor is 1 + Delta/1000, so a notch of 120
    ''' gives 1.12 (zoom out) and -120 gives 0.88 (zoom in).
    ''' </summary>
    Private Sub AreaGraf_MouseWheel(ByVal sender As Object, ByVal Mouse As MouseEventArgs) Handles pbAreaGraf.MouseWheel
        If ComAct = Comandos.MoverBotCentral Then
            Return
        End If

        If Mouse.Delta = 0 Then
            Return
        End If

        ' Mostrar el Cambio en el área gráfica
        VistaDinamica(1 + Mouse.Delta / 1000, True)
        BoolSaveUndo = True
    End Sub

    Private Sub AreaGraf_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pbAreaGraf.Resize
        ' Skips the update while the first open form is minimized. Any error in that check, such
        ' as no open form, is swallowed and the update goes ahead.
        Try
            If Application.OpenForms.Item(0).WindowState = FormWindowState.Minimized Then
                Return
            End If
        Catch
        End Try

        ' Stores the new client size, which the pixel/map conversions use. Errors from RedCoord
        ' are swallowed.
        AltoGraf = (pbAreaGraf.ClientSize).Height
        AnchoGraf = (pbAreaGraf.ClientSize).Width

        Try
            RedCoord(Nothing) ' Dimensionamiento de AreaPlano
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' Public entry that reruns the size-change logic from outside the control.
    ''' </summary>
    Public Sub ActualizarTamaño()
        AreaGraf_SizeChanged(Nothing, Nothing)
    End Sub

    Private Sub AreaGraf_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles pbAreaGraf.SizeChanged
        ' Does nothing while hidden or while the first open form is minimized.
        If Not Visible Then Return

        Try
            If Application.OpenForms.Item(0).WindowState = FormWindowState.Minimized Then
                Return
            End If
        Catch
        End Try

        VentVal = False

        ' With VentVal cleared, this call skips the redraw branch and only resets the timer
        ' interval to 100 ms.
        EvenRed_Tick(Nothing, Nothing)
        With pbAreaGraf
            AltoGraf = (pbAreaGraf.ClientSize).Height
            AnchoGraf = (pbAreaGraf.ClientSize).Width

            ' Ajustar parámetros del ScrollBar
            ScrollVer.Maximum = CInt(1.9 * AltoGraf)
            ScrollHor.Maximum = CInt(1.9 * AnchoGraf)
            ScrollVer.LargeChange = CInt(AltoGraf / 20.0#)
            ScrollHor.LargeChange = CInt(AnchoGraf / 20.0#)
            ScrollVer.SmallChange = CInt(AltoGraf / 100.0#)
            ScrollHor.SmallChange = CInt(AnchoGraf / 100.0#)
            ScrollVer.Value = ScrollVer.Maximum / 2
            ScrollHor.Value = ScrollHor.Maximum / 2

            ' Ajustar Área de Dibujo
            If AltoGraf > 0 And AnchoGraf > 0 Then
                ' A new 24-bit bitmap replaces the picture box image, and Graficos is rebuilt on
                ' it. All drawing here goes through Graficos. The step is skipped at zero size
                ' because Bitmap rejects zero dimensions.
                .Image = New Bitmap(AnchoGraf, AltoGraf, Imaging.PixelFormat.Format24bppRgb)
                Graficos = Drawing.Graphics.FromImage(.Image)
                Graficos.Clear(.BackColor)
            End If

            ' Queues a full redraw into the new bitmap on the next timer tick.
            VentVal = True
        End With
    End Sub

    ''' <summary>
    ''' Hides the tooltip and resets its title and icon. When Desactivar is False, the polling timer
    ''' keeps running, which is how pointer movement is handled.
    ''' </summary>
    Private Sub ApagarMensaje(Optional ByVal Desactivar As Boolean = True)
        If Desactivar Then
            tmEvenInfo.Enabled = False
        End If

        Try
            ttMensaje.Hide(pbAreaGraf)
        Catch
        End Try

        ttMensaje.ToolTipTitle = ""
        ttMensaje.ToolTipIcon = ToolTipIcon.None
    End Sub

    ''' <summary>
    ''' Polls the pointer to show a hover tooltip. The Static values keep the last seen position and
    ''' the count of ticks without movement across ticks.
    ''' </summary>
    Private Sub tmEvenInfo_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmEvenInfo.Tick
        Static LastMosePos As Integer
        Static LastMosePosY As Integer
        Static NumTicks As Integer

        ' Works only in selection mode, with a non-negative stored position inside the picture box
        ' and the pointer inside this control.
        If ComAct <> Comandos.Seleccion Or LastMousePosX < 0 Or LastMousePosY < 0 Then
            ApagarMensaje()
            Exit Sub
        ElseIf ComAct = Comandos.Seleccion Then
            If LastMousePosX > pbAreaGraf.Width Or LastMousePosY > pbAreaGraf.Height Then
                ApagarMensaje()
                Exit Sub
            End If
        End If


        If PointToClient(MousePosition).X < 0 Or PointToClient(MousePosition).X > Me.Width Then
            ApagarMensaje()
            Exit Sub
        End If

        If PointToClient(MousePosition).Y < 0 Or PointToClient(MousePosition).Y > Me.Height Then
            ApagarMensaje()
            Exit Sub
        End If


        ' Movement resets NumTicks to 0, and each still tick adds one. The tooltip appears on the
        ' tick where the count is 3, then NumTicks becomes 4 so it is shown once per rest.
        If LastMousePosX = LastMosePos And LastMousePosY = LastMosePosY Then ' Si el Mouse está Quieto
            If NumTicks = 3 Then 'Si se cumple el tiempo de demora
                ' Presentar Mensaje Informativo
                ApagarMensaje()
                Dim cObjsUbi() As Object
                Dim cNumCapas As Integer
                ' A placeholder tooltip is shown first while ObjetoPunto searches. The title is
                ' padded with spaces and cut to 30 characters.
                ttMensaje.ToolTipTitle = Mid(My.Resources.ContRes.ContSAIGTxt3 & Space(50), 1, 30)
                ttMensaje.ToolTipIcon = ToolTipIcon.Info
                ttMensaje.Show(My.Resources.ContRes.ContSAIGTxt3, pbAreaGraf, LastMousePosX, LastMousePosY)

                ObjetoPunto(Dib2GeoX(LastMousePosX), Dib2GeoY(LastMousePosY), Dib2GeoX(LastMousePosX), Dib2GeoY(LastMousePosY), cObjsUbi, cNumCapas)


                ' The stored position is checked again after the search. If it no longer matches,
                ' the count restarts and the tooltip is hidden without stopping the timer.
                If LastMosePos <> LastMousePosX Or LastMosePosY <> LastMousePosY Then
                    LastMosePos = LastMousePosX
                    LastMosePosY = LastMousePosY
                    NumTicks = 0
                    Try
                        ApagarMensaje(False)
                    Catch
                    End Try
                    Return
                End If

                Dim MsgObjetos As String
                ' cNumCapas is the highest index of the hits, so the title shows cNumCapas + 1. At
                ' most five entries (indices 0 to 4) are listed before "..." is added. With
                ' cNumCapas 7, the title shows 8 and five entries appear.
                If cNumCapas >= 0 Then
                    MsgObjetos = ""

                    ttMensaje.ToolTipTitle = Mid(My.Resources.ContRes.ContSAIGTxt4 & cNumCapas + 1 & Space(50), 1, 30)

                    Dim Ind As Integer
                    For Ind = 0 To cNumCapas
                        If Ind = 5 Then
                            MsgObjetos = MsgObjetos & "..."
                            Exit For
                        End If
                        Dim MsgObjeto As String
                        MsgObjeto = ""

                        ' Each entry gives the parent layer name shortened to 15 characters and
                        ' the object id. It also gives the object's values for each of the layer's
                        ' five associated field names that is not empty.
                        Dim CapAct As Capa = CType(cObjsUbi(Ind).capapadre, Capa)

                        MsgObjeto = MsgObjeto & NomDirCorto(CapAct.Nombre, 15) & Chr(13) & Chr(10)
                        MsgObjeto = MsgObjeto & Chr(9) & "Id: " & cObjsUbi(Ind).id & Chr(13) & Chr(10)

                        Dim lFondosAsoc(4) As String
                        lFondosAsoc(0) = CapAct.FondoAsoc
                        lFondosAsoc(1) = CapAct.EscalaAsoc
                        lFondosAsoc(2) = CapAct.CenXAsoc
                        lFondosAsoc(3) = CapAct.CenYAsoc
                        lFondosAsoc(4) = CapAct.BordeAsoc

                        Dim Ind2 As Integer

                        For Ind2 = 0 To 4
                            If lFondosAsoc(Ind2) <> "" Then
                                MsgObjeto = MsgObjeto & Chr(9) & NomDirCorto(lFondosAsoc(Ind2), 15) & ": " & cObjsUbi(Ind).Datos(lFondosAsoc(Ind2)) & Chr(13) & Chr(10)
                            End If
                        Next
                        MsgObjetos = MsgObjetos & Chr(13) & Chr(10) & MsgObjeto & "     "
                    Next

                    ttMensaje.Show(MsgObjetos, pbAreaGraf, LastMousePosX, LastMousePosY)
                Else
                    ' With no hit, a resource message is shown for 3000 ms.
                    MsgObjetos = My.Resources.ContRes.ContSAIGTxt5
                    ttMensaje.Show(MsgObjetos, pbAreaGraf, LastMousePosX, LastMousePosY, 3000)
                End If

                tmEvenInfo.Enabled = True
                NumTicks = 4
            Else
                NumTicks = NumTicks + 1
            End If
        Else
            LastMosePos = LastMousePosX
            LastMosePosY = LastMousePosY
            NumTicks = 0
            Try
                ApagarMensaje(False)
            Catch
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs the deferred full redraw only when VentVal and ActivarREDIB are both set. VentVal is
    ''' cleared first so later ticks do not repeat the work.
    ''' </summary>
    Private Sub EvenRed_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmEvenRed.Tick
        Dim PosCenAct As RectangleF
        Dim Resp2 As Boolean

        If VentVal And ActivarREDIB Then
            VentVal = False

            ' Resp2 is computed before Redibujar. It compares the rectangle the current mapping
            ' shows against AreaVis, and CambioVentana is raised only when they differ.
            PosCenAct.X = CSng(Dib2GeoX(0.0F))
            PosCenAct.Y = CSng(Dib2GeoY((AreaPlano.ClientSize).Height))
            PosCenAct.Width = CSng(Dib2GeoX((AreaPlano.ClientSize).Width) - PosCenAct.X)
            PosCenAct.Height = CSng(Dib2GeoY(0.0F) - PosCenAct.Y)
            Resp2 = PosCenAct.X <> AreaVis.X Or PosCenAct.Y <> AreaVis.Y Or PosCenAct.Width <> AreaVis.Width Or _
                    PosCenAct.Height <> AreaVis.Height

            Redibujar(True, True, True)
            RedCoord(Nothing)

            If Resp2 Then
                RaiseEvent CambioVentana()
            End If

            pbAreaGraf.Focus()
            ' Recentres the scrollbars and resets FacBAS so the next preview starts from the new
            ' image. It also re-enables mouse editing and clears EnVisDinamica so presses work
            ' again.
            ScrollVer.Value = ScrollVer.Maximum / 2
            ScrollHor.Value = ScrollHor.Maximum / 2
            FacBAS = 1
            EditMouse = True
            EnVisDinamica = False
        End If
        ' The interval goes back to 100 ms whether or not a redraw happened.
        tmEvenRed.Interval = 100
    End Sub

    ''' <summary>
    ''' The Static ScrollActivo guard exists because DoEvents can dispatch another Scroll event
    ''' during this one, and such nested calls return at once.
    ''' </summary>
    Private Sub ScrollVer_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles ScrollVer.Scroll
        Static EnZoomOut As Boolean = False
        Static ScrollActivo As Boolean = False

        If Not ScrollActivo Then
            ScrollActivo = True
        Else
            Return
        End If

        Dim DesY As Integer
        Dim cXmin As Double
        Dim tYmin As Double
        Dim cXmax As Double
        Dim tYmax As Double


        ' DesY is the pixel shift from centre. With Maximum 950 and NewValue 525, DesY is 50, so
        ' the visible band runs from pixel 50 to AltoGraf+50.
        DesY = e.NewValue - ScrollVer.Maximum / 2
        Application.DoEvents()

        cXmin = Dib2GeoX(0)
        tYmin = Dib2GeoY(AltoGraf + DesY)
        cXmax = Dib2GeoX(AnchoGraf)
        tYmax = Dib2GeoY(DesY)

        ' EndScroll commits the shifted rectangle through CentrarVentana and queues the timer
        ' redraw.
        If e.Type = ScrollEventType.EndScroll Then ' Scroll finalizado
            CentrarVentana(cXmin, tYmin, Abs(cXmax - cXmin), Abs(tYmax - tYmin))
            EnZoomOut = False
            VentVal = True
        Else
            ' The first event of a drag repaints the unshifted image and calibration points and
            ' blocks the timer redraw. Later events slide ImaResp by -DesY and move the aerial
            ' view's marker.
            If EnZoomOut = False Then
                Graficos.Clear(pbAreaGraf.BackColor)
                If Not IsNothing(ImaResp) Then
                    Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                End If
                DibPunCal()
                pbAreaGraf.Refresh()
                EnZoomOut = True
                VentVal = False
            ElseIf Not IsNothing(ImaResp) And DesY <> 0 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                Graficos.DrawImage(ImaResp, 0, 0 - DesY, AnchoImag, AltoImag)
                pbAreaGraf.Refresh()


                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(cXmin, tYmin, cXmax, tYmax, False)
                    VistaAerea.AreaDibujo.Refresh()
                End If
            End If
        End If

        ScrollActivo = False
    End Sub

    ''' <summary>
    ''' Same as the vertical handler but along X. DesX shifts the band's left and right pixels, and
    ''' the cached image slides by -DesX.
    ''' </summary>
    Private Sub ScrollHor_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles ScrollHor.Scroll
        Static EnZoomOut As Boolean = False
        Static ScrollActivo As Boolean = False

        If Not ScrollActivo Then
            ScrollActivo = True
        Else
            Return
        End If

        Dim DesX As Integer
        Dim cXmin As Double
        Dim tYmin As Double
        Dim cXmax As Double
        Dim tYmax As Double


        DesX = e.NewValue - ScrollHor.Maximum / 2
        Application.DoEvents()

        cXmin = Dib2GeoX(0 + DesX)
        tYmin = Dib2GeoY(AltoGraf)
        cXmax = Dib2GeoX(AnchoGraf + DesX)
        tYmax = Dib2GeoY(0)

        If e.Type = ScrollEventType.EndScroll Then ' Scroll finalizado
            CentrarVentana(cXmin, tYmin, Abs(cXmax - cXmin), Abs(tYmax - tYmin))
            EnZoomOut = False
            VentVal = True
        Else
            If EnZoomOut = False Then
                Graficos.Clear(pbAreaGraf.BackColor)
                If Not IsNothing(ImaResp) Then
                    Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
                End If
                DibPunCal()
                pbAreaGraf.Refresh()
                EnZoomOut = True
                VentVal = False
            ElseIf Not IsNothing(ImaResp) And DesX <> 0 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                Graficos.DrawImage(ImaResp, 0 - DesX, 0, AnchoImag, AltoImag)
                pbAreaGraf.Refresh()

                If Not IsNothing(VistaAerea) Then
                    VistaAerea.DibAreaVis(cXmin, tYmin, cXmax, tYmax, False)
                    VistaAerea.AreaDibujo.Refresh()
                End If
            End If
        End If

        ScrollActivo = False
    End Sub

#End Region

    ''' <summary>
    ''' Writes the view state in binary at byte position OrgLect, counting from 1 as VB Seek does.
    ''' The fields go in order: origin and maxima, layer count and layers, grid count and grids,
    ''' scale, Z range, table flag, scale type, object layer and a marker string. Archivo and
    ''' OrigenLectura keep the path and offset.
    ''' </summary>
    Public Sub Save(ByVal NomFile As String, ByVal OrgLect As Integer)
        ' Preparar Archivos
        Dim numfile As Integer

        numfile = FreeFile()
        Archivo = NomFile
        OrigenLectura = OrgLect

        FileOpen(numfile, NomFile, OpenMode.Binary, OpenAccess.Write, OpenShare.Default)

        ' Inicializar Variables Almacenadas
        Seek(numfile, OrgLect)

        ' RecordNumber -1 writes each value at the current position, so the field order here sets
        ' the file layout any reader must follow.
        FilePut(numfile, OrigX, RecordNumber:=-1)
        FilePut(numfile, OrigY, RecordNumber:=-1)
        FilePut(numfile, MaxX, RecordNumber:=-1)
        FilePut(numfile, MaxY, RecordNumber:=-1)

        FilePut(numfile, Capas.Count, RecordNumber:=-1)

        If Capas.Count >= 0 Then
            Capas.Save(numfile)
        End If
        FilePut(numfile, Grillas.Count, RecordNumber:=-1)
        If Grillas.Count >= 0 Then
            Grillas.Save(numfile)
        End If

        FilePut(numfile, Esc, RecordNumber:=-1)
        FilePut(numfile, ZMax, RecordNumber:=-1)
        FilePut(numfile, ZMin, RecordNumber:=-1)
        FilePut(numfile, TablaAuto, RecordNumber:=-1)
        FilePut(numfile, TipEsc, RecordNumber:=-1)

        CapObjs.Save(numfile)

        GuardaSTR(numfile, "INDEX-SAIG")

        ' Index block: start and end positions for grid indices 0 through Grillas.Count and layer
        ' indices 0 through Capas.Count. Both counts and a second marker follow it.
        Dim Ind As Integer
        For Ind = 0 To Grillas.Count
            FilePut(numfile, Grillas.Item(Ind).PosIniArc, RecordNumber:=-1)
            FilePut(numfile, Grillas.Item(Ind).PosFinArc, RecordNumber:=-1)
        Next

        For Ind = 0 To Capas.Count
            FilePut(numfile, Capas.Item(Ind).PosIniArc, RecordNumber:=-1)
            FilePut(numfile, Capas.Item(Ind).PosFinArc, RecordNumber:=-1)
        Next

        FilePut(numfile, Grillas.Count, RecordNumber:=-1)
        FilePut(numfile, Capas.Count, RecordNumber:=-1)

        GuardaSTR(numfile, "INDEX-SAIG")

        ' Cerrar Archivos
        FileClose(numfile)
        ' Clears the unsaved-changes flag and sends an empty progress message.
        CamCONF = False
        RaiseEvent MensajeProceso("")
    End Sub


End Class
