' Partial part of the SAIGView user control that replays saved undo states into its layers and
' grids, and draws temporary overlays on the plotting area: a translucent selection box, a
' distance ruler, a crosshair cursor and coordinate labels on the axes. The overlays share one
' pattern. Each first repaints the affected pixels from the backdrop image ImaResp onto Graficos,
' then draws the new marks. It then invalidates both the previous rectangle kept in UltArea and
' the new one, and calls Update so pbAreaGraf repaints at once. Deshacer and ReaHacer move PosUnd
' through the Undos array before RestauraUndo reads that snapshot back.
Imports System.ComponentModel

Partial Public Class SAIGView

    Inherits System.Windows.Forms.UserControl

#Region "Atributos"
    '***********************************************
    '*          VARIABLES PROTEGIDAS
    '***********************************************

    '***********************************************
    'Otras variables de acceso global

    '***********************************************
    '*          VARIABLES PRIVADAS
    '***********************************************

    Private Shared ae As Single    'cronometrador para la sincronizacion de la salida grafica

#End Region

    'Eventos especificos de la clase ventana

#Region "Region de Deshacer/Rehacer"

    ''' <summary>
    ''' Loads the snapshot at Undos(PosUnd) back into the control. Scale and origin are copied
    ''' directly, then each layer and grid whose Handle appears in the snapshot reads its own data
    ''' from the temporary file, starting at its stored offset.
    ''' </summary>
    Private Sub RestauraUndo()
        'Restaura un estado anterior
        CancelUndo = True
        ' CancelUndo stays True while the restore runs and goes back to False at the end, so it
        ' marks the span of the restore.
        Esc = Undos(PosUnd).Esc
        OrigX = Undos(PosUnd).OrgX
        OrigY = Undos(PosUnd).OrgY

        ' Any handle left open on the undo file is closed before a new one is taken.
        If NumFilUndo <> 0 Then FileClose(NumFilUndo)

        'ubicar los archivos temporales de datos de las capas  
        Dim DirArchSal As String = NombreDIR(Application.ExecutablePath)
        ' The undo data sits in a file next to the executable, so every restore reads the same
        ' Undos.tmp.
        Dim ArchData As String = DirArchSal & "\Undos.tmp"

        NumFilUndo = FreeFile()
        ' Shared access lets the file be opened even if another open handle on it exists.
        FileOpen(NumFilUndo, ArchData, OpenMode.Binary, OpenAccess.Default, OpenShare.Shared)

        'Leyendo capas e imprimiendolas      -------------
        Dim j, i As Integer
        For i = 0 To Capas.Count
            ' For each layer, the handles stored in the snapshot are searched. A layer with no
            ' matching handle is left as it is.
            For j = 0 To Undos(PosUnd).NumCap
                If Undos(PosUnd).IDCap(j) = Capas(i).Handle Then
                    ' Moves the file pointer to where this layer's data starts, so OpenUndo reads
                    ' only its own block.
                    Seek(NumFilUndo, Undos(PosUnd).IniFileCap(j))
                    ' Redrawing is switched off before each layer reads its data.
                    ActivarREDIB = False
                    Capas(i).OpenUndo(NumFilUndo)
                    ' Each layer is restored at most once, from the first matching handle.
                    Exit For
                End If
            Next
        Next

        'Leyendo grillas e imprimiendolas      -------------
        For i = 0 To Grillas.Count
            ' Grids are matched and restored with the same handle search as the layers.
            For j = 0 To Undos(PosUnd).NumGrid
                If Undos(PosUnd).IDGrid(j) = Grillas(i).Handle Then
                    Seek(NumFilUndo, Undos(PosUnd).IniFileGrid(j))
                    ActivarREDIB = False
                    Grillas(i).OpenUndo(NumFilUndo)
                    Exit For
                End If
            Next
        Next
        FileClose(NumFilUndo)

        ' The enable flags come from the position: with 3 snapshots, PosUnd 0 gives undo off and
        ' redo on, and PosUnd 2 gives undo on and redo off.
        Dim ActDeshacer As Boolean = PosUnd > 0
        Dim ActReHacer As Boolean = PosUnd <> Undos.Length - 1

        ' These flags end the restore. The window is marked as changed and redrawing is switched
        ' back on after Deshacer or ReaHacer turned it off.
        CamCONF = True
        BoolSaveUndo = False
        CancelUndo = False
        VentVal = True
        HabilitarRedibujado = True

        'Disparar el evento de cambio en los undos
        RaiseEvent EventoUndo(ActDeshacer, ActReHacer, False)

    End Sub

    ''' <summary>
    ''' Steps one snapshot back. At the oldest one, PosUnd is held at 0 and the user gets a message
    ''' instead of a restore.
    ''' </summary>
    Public Sub Deshacer()
        'Recupera el ultimo estado salvado
        PosUnd = PosUnd - 1
        If PosUnd < 0 Then
            PosUnd = 0
            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt16)
            Exit Sub
        End If
        ' Window updates and redrawing are suspended during the restore, and RestauraUndo turns
        ' them back on at its end.
        VentVal = False
        HabilitarRedibujado = False
        RestauraUndo()
    End Sub

    ''' <summary>
    ''' Steps one snapshot forward. With 3 snapshots and PosUnd 2, PosUnd becomes 3, is clamped back
    ''' to 2 and a message is shown, so nothing is restored.
    ''' </summary>
    Public Sub ReaHacer()
        'Recupera el proximo estado complemento al salvado logicamente
        PosUnd = PosUnd + 1
        If PosUnd > Undos.Length - 1 Then
            PosUnd = Undos.Length - 1
            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt17)
            Exit Sub
        End If
        VentVal = False
        HabilitarRedibujado = False
        RestauraUndo()
    End Sub

#End Region

#Region "Funciones en desarrollo"


    ''' <summary>
    ''' Draws a scale along the top and left edges of pbAreaGraf, with ticks at both ends and the
    ''' middle, each labelled with its geographic coordinate. When no image is passed, it draws on
    ''' the control's BackgroundImage. Otherwise a new bitmap is created and handed back through
    ''' ImaRed.
    ''' </summary>
    Private Sub RedCoord(Optional ByRef ImaRed As System.Drawing.Image = Nothing)
        'redibuja un area o toda la ventana con 4 coordenadas
        Dim PrimV, PrimH As Single
        Dim Lapiz As Pen = New Pen(System.Drawing.Color.FromArgb(90, 90, 90))
        Dim Cepillo As Brush = New System.Drawing.SolidBrush(Lapiz.Color)
        Dim RedimP As Boolean = False

        ' With a zero or negative drawing size there is nothing to label, so nothing is drawn.
        If AnchoGraf <= 0 Then Exit Sub
        If AltoGraf <= 0 Then Exit Sub
        If IsNothing(ImaRed) Then
            RedimP = True
        End If

        ' The number of decimals grows with the zoom. A horizontal span of 0.05 gives 1/0.05 = 20,
        ' Log10 is 1.30, which converts to 1, plus 1 gives 2, so labels use "0.00". A span of 100
        ' gives Log10 of 0.01 = -2, so -1, which is raised to the minimum of 1 decimal.
        PrimH = 1 / Math.Abs(Dib2GeoX(AnchoGraf) - Dib2GeoX(0)) 'Dibujar unidades en el no-entero inmediatamente mayor
        PrimH = CType(Math.Log10(PrimH), Integer) + 1
        If PrimH < 1 Then PrimH = 1
        ' Although named FormV, this format is built from the horizontal span and used for the X
        ' labels.
        Dim FormV As String = "0." + StrDup(CInt(PrimH), "0"c)

        PrimV = 1 / Math.Abs(Dib2GeoY(AltoGraf) - Dib2GeoY(0)) 'Dibujar unidades en el no-entero inmediatamente mayor
        PrimV = CType(Math.Log10(PrimV), Integer) + 1
        If PrimV < 1 Then PrimV = 1
        ' FormH is built from the vertical span and used for the Y labels.
        Dim FormH As String = "0." + StrDup(CInt(PrimV), "0"c)

        If RedimP Then
            Me.BackgroundImage = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format24bppRgb)
            ImaRed = Me.BackgroundImage
            GrafCon = Graphics.FromImage(ImaRed)
            GrafCon.Clear(Me.BackColor)
        Else
            ' The caller's image reference is replaced with a fresh bitmap the size of the
            ' control.
            ImaRed = New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format24bppRgb)
            GrafCon = Graphics.FromImage(ImaRed)
            GrafCon.Clear(pbAreaGraf.BackColor)
        End If

        'Coordenadas Horizontales
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left, pbAreaGraf.Top - 3, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 3)
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left, pbAreaGraf.Top - 3, pbAreaGraf.Left, pbAreaGraf.Top - 8)
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 3, pbAreaGraf.Left + AnchoGraf, pbAreaGraf.Top - 8)
        GrafCon.DrawLine(Lapiz, CInt(pbAreaGraf.Left + AnchoGraf / 2), pbAreaGraf.Top - 3, CInt(pbAreaGraf.Left + AnchoGraf / 2), pbAreaGraf.Top - 6)

        Dim Fuente As New System.Drawing.Font(Font.Name, 6)
        Dim TamTexto As SizeF
        Dim Cadena As String

        ' Each label is centred on its tick by subtracting half its measured width, and it sits 7
        ' pixels above the axis line.
        Cadena = Format(Dib2GeoX(0), FormV)  'Extremo Izquierdo
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, pbAreaGraf.Left - TamTexto.Width / 2, pbAreaGraf.Top - TamTexto.Height - 7)

        Cadena = Format(Dib2GeoX(AnchoGraf), FormV)  'Extremo Derecho
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, pbAreaGraf.Left + AnchoGraf - TamTexto.Width / 2, pbAreaGraf.Top - TamTexto.Height - 7)

        Cadena = Format(Dib2GeoX(AnchoGraf / 2), FormV)  'Media
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, pbAreaGraf.Left + AnchoGraf / 2 - TamTexto.Width / 2, pbAreaGraf.Top - TamTexto.Height - 7)

        'Coordenadas verticales
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left - 3, pbAreaGraf.Top, pbAreaGraf.Left - 3, pbAreaGraf.Top + AltoGraf)
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left - 3, pbAreaGraf.Top, pbAreaGraf.Left - 8, pbAreaGraf.Top)
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left - 3, pbAreaGraf.Top + AltoGraf, pbAreaGraf.Left - 8, pbAreaGraf.Top + AltoGraf)
        GrafCon.DrawLine(Lapiz, pbAreaGraf.Left - 3, CInt(pbAreaGraf.Top + AltoGraf / 2), pbAreaGraf.Left - 6, CInt(pbAreaGraf.Top + AltoGraf / 2))
        ' After a -90 degree rotation, a drawing point (x, y) lands on screen at (y, -x). A screen
        ' height of Top + t is therefore reached with x = -(Top + t), and y sets the screen
        ' column. The Y labels read from bottom to top beside the left axis.
        GrafCon.RotateTransform(-90)

        Cadena = Format(Dib2GeoY(0), FormH)  'Extremo Superior
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, -pbAreaGraf.Top - TamTexto.Width, pbAreaGraf.Left - 8 - TamTexto.Height)

        Cadena = Format(Dib2GeoY(AltoGraf), FormH)  'Extremo Inferior
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, -pbAreaGraf.Top - AltoGraf, pbAreaGraf.Left - 8 - TamTexto.Height)

        Cadena = Format(Dib2GeoY(AltoGraf / 2), FormH)  'Media
        TamTexto = Graficos.MeasureString(Cadena, Fuente)
        GrafCon.DrawString(Cadena, Fuente, Cepillo, -pbAreaGraf.Top - AltoGraf / 2 - TamTexto.Width / 2, pbAreaGraf.Left - 8 - TamTexto.Height)

        ' The pens, brushes, font and GrafCon are disposed only after Refresh has shown the drawn
        ' image.
        Graficos.ResetTransform()
        Refresh()
        GrafCon.Dispose()
        Lapiz.Dispose()
        Fuente.Dispose()
        Cepillo.Dispose()

    End Sub

#End Region

#Region "Funciones en desarrollo2"
    ''' <summary>
    ''' Draws the rubber-band rectangle between the drag start (XBase, YBase) and the current mouse
    ''' point. It is filled with a 30 percent opaque gradient and outlined with PenCur. Despite
    ''' their names, TopW holds the left X, Altura the top Y, Anchura the width and LeftW the
    ''' height.
    ''' </summary>
    Private Sub DibujarVentana()

        Dim ColorAttr As New System.Drawing.Imaging.ImageAttributes
        Dim Brocha As Brush = Nothing
        Dim ColorMia As System.Drawing.Imaging.ColorMatrix = New System.Drawing.Imaging.ColorMatrix()
        Dim TopW, Anchura, Altura As Single
        Dim LeftW As Integer
        ' Works for a drag in any direction. With XBase 100 and LastMousePosX 40, the difference
        ' is 60, which is positive, so the left edge is 40 and the width is 60.
        LeftW = XBase - LastMousePosX
        If LeftW > 0 Then TopW = LastMousePosX Else TopW = XBase
        Anchura = Math.Abs(LeftW)
        LeftW = YBase - LastMousePosY
        If LeftW > 0 Then Altura = LastMousePosY Else Altura = YBase
        LeftW = Math.Abs(LeftW)

        ' A drag with zero width or height draws nothing and leaves the previous overlay on
        ' screen.
        If Anchura = 0 Or LeftW = 0 Then Exit Sub
        Dim NewRect As Rectangle = New Rectangle(TopW, Altura, Anchura, LeftW)

        If Not ImaResp Is Nothing Then
            ' The backdrop is repainted first, so any earlier box is erased before the new one is
            ' drawn.
            Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)
            Dim AreDibujar As RectangleF
            Dim GrafArea As Graphics
            Dim ImagoTemp As Bitmap = New Bitmap(AnchoImag, AltoImag)
            GrafArea = Graphics.FromImage(ImagoTemp)

            AreDibujar = New RectangleF(TopW, Altura, Anchura, LeftW)
            Brocha = New System.Drawing.Drawing2D.LinearGradientBrush(AreDibujar, Color.FromArgb(214, 223, 247), Color.FromArgb(99, 117, 222), -45.0F)
            GrafArea.FillRectangle(Brocha, AreDibujar)

            ' Matrix33 scales the alpha channel, so the gradient is laid over the map at 30
            ' percent opacity.
            ColorMia.Matrix33 = 0.3
            ColorAttr.SetColorMatrix(ColorMia)

            Graficos.DrawImage(ImagoTemp, NewRect, TopW, Altura, Anchura, LeftW, GraphicsUnit.Pixel, ColorAttr)
            ImagoTemp.Dispose()
            ColorAttr.Dispose()
            GrafArea.Dispose()
        End If

        Graficos.DrawRectangle(PenCur, NewRect)
        ' The repaint area is grown by the pen width plus 5 pixels on each side, so the outline is
        ' fully covered.
        NewRect.X = NewRect.X - (PenCur.Width + 5)
        NewRect.Y = NewRect.Y - (PenCur.Width + 5)
        NewRect.Width = NewRect.Width + 2 * (PenCur.Width + 5)
        NewRect.Height = NewRect.Height + 2 * (PenCur.Width + 5)
        ' Invalidating the old area as well as the new one lets a shrinking box clear the pixels
        ' it no longer covers.
        pbAreaGraf.Invalidate(UltArea)
        pbAreaGraf.Invalidate(NewRect)
        UltArea = NewRect
        If Brocha IsNot Nothing Then Brocha.Dispose()

        DibPunCal()
        pbAreaGraf.Update()

    End Sub

    ''' <summary>
    ''' Draws the measuring line from the drag start to the mouse, with small circles at both ends
    ''' and a distance label centred on the line. The label uses geographic distance, while its
    ''' position uses pixel distance.
    ''' </summary>
    Private Sub DibujarDistancia()

        Dim ColorAttr As New System.Drawing.Imaging.ImageAttributes
        Dim TopW, Anchura, Altura As Integer
        Dim LeftW, LastAn As Single
        Dim Distancia As Double
        Dim MiRectang As New Rectangle
        Dim Cadena As String
        Dim TamTexto As SizeF

        LeftW = XBase - LastMousePosX
        If LeftW > 0 Then TopW = LastMousePosX Else TopW = XBase
        Anchura = Math.Abs(LeftW)
        LeftW = YBase - LastMousePosY
        If LeftW > 0 Then Altura = LastMousePosY Else Altura = YBase
        LeftW = Math.Abs(LeftW)

        ' The box test is shared with DibujarVentana, so a purely horizontal or vertical line
        ' exits before drawing.
        If Anchura = 0 Or LeftW = 0 Then Exit Sub
        Dim NewRect As Rectangle = New Rectangle(TopW, Altura, Anchura, LeftW)

        If Not ImaResp Is Nothing Then Graficos.DrawImage(ImaResp, 0, 0, AnchoImag, AltoImag)

        Graficos.DrawLine(PenCur, XBase, YBase, LastMousePosX, LastMousePosY)
        Graficos.DrawEllipse(PenCur, XBase - 2, YBase - 2, 4, 4)    'Punto Inicial
        Graficos.DrawEllipse(PenCur, LastMousePosX - 2, LastMousePosY - 2, 4, 4)    'Punto Final

        ' Euclidean distance in the coordinates returned by Dib2GeoX and Dib2GeoY.
        Distancia = Math.Pow(Dib2GeoX(XBase) - Dib2GeoX(LastMousePosX), 2.0)  'Distancia entre Puntos
        Distancia = Distancia + Math.Pow(Dib2GeoY(YBase) - Dib2GeoY(LastMousePosY), 2.0)
        Distancia = Math.Pow(Distancia, 0.5)
        ' Below 0.1 the label is in metres: 0.05 gives Fix(5556) = "5556 m". Otherwise it is in
        ' kilometres with one truncated decimal: 0.5 gives Fix(555.6) / 10 = "55.5 Km".
        If Distancia < 0.1 Then
            Cadena = CType(Fix(Distancia * 111120), String) + " m"
        Else
            Cadena = CType(Fix(Distancia * 1111.2) / 10, String) + " Km"
        End If
        TamTexto = Graficos.MeasureString(Cadena, pbAreaGraf.Font)
        Dim P1, P2 As PointF

        P1 = New PointF(XBase, YBase)
        P2 = New PointF(LastMousePosX, LastMousePosY)
        ' The label sits halfway along the line: half the pixel length, in the direction CalAngulo
        ' returns, which Math.Cos and Math.Sin take as radians.
        LastAn = CalAngulo(P1, P2)

        Distancia = Math.Pow(XBase - LastMousePosX, 2.0)  'Distancia entre Puntos
        Distancia = Math.Pow(Distancia + Math.Pow(YBase - LastMousePosY, 2.0), 0.5) / 2.0  'Distancia entre Puntos

        MiRectang.X = CType(XBase + Distancia * Math.Cos(LastAn) - TamTexto.Width / 2, Integer)
        MiRectang.Y = CType(YBase + Distancia * Math.Sin(LastAn) - TamTexto.Height / 2, Integer)
        MiRectang.Width = CType(TamTexto.Width, Integer)
        MiRectang.Height = CType(TamTexto.Height, Integer)
        ' The label's rectangle is filled with the background colour first, so the text stays
        ' readable over the line and the map.
        Graficos.FillRectangle(New System.Drawing.SolidBrush(pbAreaGraf.BackColor), MiRectang)
        Graficos.DrawString(Cadena, pbAreaGraf.Font, Brushes.Black, MiRectang.X, MiRectang.Y)

        ' The margin here is 20 pixels, larger than the selection box uses, so a label that sticks
        ' out past the line ends is still repainted.
        NewRect.X = CType(NewRect.X - (PenCur.Width + 20), Integer)
        NewRect.Y = CType(NewRect.Y - (PenCur.Width + 20), Integer)
        NewRect.Width = CType(NewRect.Width + 2 * (PenCur.Width + 20), Integer)
        NewRect.Height = CType(NewRect.Height + 2 * (PenCur.Width + 20), Integer)
        pbAreaGraf.Invalidate(UltArea)
        pbAreaGraf.Invalidate(NewRect)
        UltArea = NewRect
        DibPunCal()
        pbAreaGraf.Update()

    End Sub

#End Region

#Region "Funciones Varias"
    ''' <summary>
    ''' Moves the crosshair cursor. X and Y give the previous position. The full-height and
    ''' full-width strips through it, and a CurMir-sized square around it, are restored from
    ''' ImaResp. The lines and the square are then drawn at LastMousePosX and LastMousePosY.
    ''' </summary>
    Private Sub RefrescarVentana(ByVal X As Integer, ByVal Y As Integer)
        ' Does nothing unless mouse editing is on.
        If Not EditMouse Then Exit Sub
        ' Each strip is 2 times (5 + pen width) thick. With a 1-pixel pen it is 12 pixels, centred
        ' on the line.
        Dim UltPos As Integer = 5
        Dim VOr, VAV As Rectangle
        VOr.X = CType(X - (UltPos + PenCur.Width), Integer)
        VOr.Width = CType(2 * (UltPos + PenCur.Width), Integer)
        VOr.Y = 0
        VOr.Height = AltoGraf
        VAV.X = 0
        VAV.Width = AnchoGraf
        VAV.Y = CType(Y - (UltPos + PenCur.Width), Integer)
        VAV.Height = CType(2 * (UltPos + PenCur.Width), Integer)

        If Not ImaResp Is Nothing Then
            Graficos.DrawImage(ImaResp, VOr, VOr, GraphicsUnit.Pixel)
            Graficos.DrawImage(ImaResp, VAV, VAV, GraphicsUnit.Pixel)

            Dim VentAntPos As New Rectangle(X - CurMir, Y - CurMir, 2 * CurMir, 2 * CurMir)
            Graficos.DrawImage(ImaResp, VentAntPos, VentAntPos, GraphicsUnit.Pixel)
            pbAreaGraf.Invalidate(VentAntPos)
        Else
            ' Without a backdrop the whole area is cleared to the background colour, so only the
            ' new crosshair remains.
            Graficos.Clear(pbAreaGraf.BackColor)
        End If

        Dim VentanaROJA As New Rectangle(CType(LastMousePosX - CurMir / 2, Integer), CType(LastMousePosY - CurMir / 2, Integer), CurMir, CurMir)
        Graficos.DrawRectangle(PenCur, VentanaROJA)
        Graficos.DrawLine(PenCur, 0, LastMousePosY, AnchoGraf, LastMousePosY)
        Graficos.DrawLine(PenCur, LastMousePosX, 0, LastMousePosX, AltoGraf)

        pbAreaGraf.Invalidate(VOr)
        pbAreaGraf.Invalidate(VAV)

        ' The same rectangle is reused to invalidate the new vertical strip, and then the new
        ' horizontal strip.
        VentanaROJA.X = CType(LastMousePosX - (UltPos + PenCur.Width), Integer)
        VentanaROJA.Width = CType(2 * (UltPos + PenCur.Width), Integer)
        VentanaROJA.Y = 0
        VentanaROJA.Height = AltoGraf
        pbAreaGraf.Invalidate(VentanaROJA)

        VentanaROJA.X = 0
        VentanaROJA.Width = AnchoGraf
        VentanaROJA.Y = CType(LastMousePosY - (UltPos + PenCur.Width), Integer)
        VentanaROJA.Height = CType(2 * (UltPos + PenCur.Width), Integer)
        DibPunCal()
        pbAreaGraf.Invalidate(VentanaROJA)
        pbAreaGraf.Update()

    End Sub

    ''' <summary>
    ''' Replaces every occurrence of Key with Sal, searching from the start again after each
    ''' replacement. The text resumes one character past the match, so with the default arguments
    ''' "1,5,2" becomes "1.5.2".
    ''' </summary>
    Protected Shared Function BUSCAREEMPLAZA(ByVal Cadena As String, Optional ByVal Key As String = ",", Optional ByVal Sal As String = ".") As String
        Dim VarBusc As Long
        VarBusc = InStr(1, Cadena, Key)
        While VarBusc > 0
            Cadena = Mid(Cadena, 1, VarBusc - 1) + Sal + Mid(Cadena, VarBusc + 1)
            VarBusc = InStr(1, Cadena, Key)
        End While
        Return Cadena
    End Function

    'Funcion de Sicronizacion de la salida grafica
    Protected Shared Sub CronosActual(Optional ByVal RedAhora As Boolean = False)
        'Actualizar Cronometrador
        If DateAndTime.Timer - ae > 1 Or RedAhora Then
            ' Repaints AreaPlano at most once per second, using DateAndTime.Timer seconds, unless
            ' RedAhora forces it. The timestamp is shared by all instances.
            AreaPlano.Refresh()
            ' DoEvents handles pending window messages so the refresh is shown during long drawing
            ' loops.
            Application.DoEvents()  'Reduce el tiempo requerido para refrescar
            ' ae holds the time of the last forced refresh, which the one-second check compares
            ' against.
            ae = DateAndTime.Timer
        End If
    End Sub

#End Region

#Region "Propiedades Protegidas"

    ''' <summary>
    ''' Returns the first grid, in index order, whose Visible flag is set, or Nothing when none is
    ''' visible.
    ''' </summary>
    <SRCategory("CatVisual"), SRDisplayName("ProGriTxt1"), SRDescription("ProGriTxt2"), Browsable(False)> _
   Public ReadOnly Property GrillaActiva() As Grilla
        Get
            Dim i As Integer
            For i = 0 To Grillas.Count
                If Grillas(i).Visible Then Return Grillas(i)
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Besides changing the colour, the setter makes that exact colour transparent in attr's colour
    ''' key. Images drawn through attr then let the background show through.
    ''' </summary>
    <SRCategory("CatVisual"), Browsable(True), SRDisplayName("ProGriTxt3"), SRDescription("ProGriTxt4")> _
    Public Property BackColorPlano() As System.Drawing.Color
        'Color de fondo de la ventana
        Get
            Return Me.pbAreaGraf.BackColor
        End Get
        Set(ByVal ValNuevo As System.Drawing.Color)
            Me.pbAreaGraf.BackColor = ValNuevo
            CamCONF = True
            attr.SetColorKey(pbAreaGraf.BackColor, pbAreaGraf.BackColor)
        End Set
    End Property

    ''' <summary>
    ''' Gives callers the tree stored in AgruOBJS directly.
    ''' </summary>
    <SRCategory("CatVisual"), SRDisplayName("ProGriTxt5"), SRDescription("ProGriTxt6"), Browsable(False)> _
    Public ReadOnly Property CapaEst() As AsocArbol
        Get
            Return Me.AgruOBJS 'Objetos presentes en la ventana
        End Get
    End Property

    <SRCategory("CatVisual"), SRDisplayName("ProGriTxt7"), SRDescription("ProGriTxt8"), Browsable(False)> _
    Public ReadOnly Property TotalArbol() As Integer
        Get
            Return Me.ConGrup 'Contador de grupos para la identificacion de objetos
        End Get
    End Property

    ''' <summary>
    ''' Setting the point marks the configuration as changed. ActivarPunto's setter only stores its
    ''' flag.
    ''' </summary>
    <SRCategory("CatVisual"), SRDisplayName("ProGriTxt9"), SRDescription("ProGriTxt10"), Browsable(False)> _
    Public Property PuntoCalculo() As PointF
        Get
            Return PCal
        End Get
        Set(ByVal value As PointF)
            PCal = value
            CamCONF = True
        End Set
    End Property

    <SRCategory("CatVisual"), SRDisplayName("ProGriTxt11"), SRDescription("ProGriTxt12"), Browsable(False)> _
    Public Property ActivarPunto() As Boolean
        Get
            Return ActPCal
        End Get
        Set(ByVal value As Boolean)
            ActPCal = value
        End Set
    End Property

    ''' <summary>
    ''' The getter builds a 24-bit copy of the map from ImaResp, or from AreaPlano's image when
    ''' there is no backdrop, on the background colour. When PalVisibles is true, the active grid's
    ''' palette and each visible layer colour palette are drawn on top with a black border.
    ''' </summary>
    <SRCategory("General"), SRDisplayName("ProGriTxt13"), SRDescription("ProGriTxt14"), Browsable(False)> Public Property Picture(Optional ByVal PalVisibles As Boolean = True) As Image
        Get
            Dim Pluma As New Pen(System.Drawing.Color.White, 1)
            Dim Imagoscopio As Bitmap
            Dim j As Integer
            Dim GrafTemp As Graphics
            Dim ImaRef As Image

            ' The source is cloned, so drawing onto the result leaves the on-screen images
            ' unchanged.
            If IsNothing(ImaResp) Then
                ImaRef = AreaPlano.Image.Clone
            Else
                ImaRef = ImaResp.Clone
            End If

            Imagoscopio = New Bitmap(ImaRef.Width, ImaRef.Height, Imaging.PixelFormat.Format24bppRgb)
            GrafTemp = Graphics.FromImage(Imagoscopio)
            GrafTemp.Clear(pbAreaGraf.BackColor)
            GrafTemp.DrawImage(ImaRef, 0, 0)
            Pluma.Color = Color.FromArgb(200, 200, 200)
            Pluma.Color = Color.White
            Dim Dest As New Rectangle
            Dim MiRes As New Rectangle
            Dim MGrill As Grilla


            If PalVisibles Then
                MGrill = GrillaActiva
                If Not IsNothing(MGrill) Then
                    ' The grid palette uses its own Left and Top, while the layer palettes below
                    ' are shifted by pbAreaGraf's position.
                    Dest.X = MGrill.GrillPal.Left
                    Dest.Y = MGrill.GrillPal.Top
                    Dest.Height = MGrill.GrillPal.Height
                    Dest.Width = MGrill.GrillPal.Width
                    MiRes.X = 0
                    MiRes.Y = 0
                    MiRes.Height = Dest.Height
                    MiRes.Width = Dest.Width
                    GrafTemp.DrawImage(MGrill.GrillPal.Imagen, Dest, MiRes, GraphicsUnit.Pixel)
                    GrafTemp.DrawRectangle(New Pen(System.Drawing.Color.Black), Dest)
                End If

                For j = 0 To Capas.Count
                    ' A palette is drawn when its Visible value converts to a nonzero integer.
                    If CType(Capas(j).PalCOLOR.Visible, Integer) Then
                        Dest.X = Capas(j).PalCOLOR.Left + pbAreaGraf.Left
                        Dest.Y = Capas(j).PalCOLOR.Top + pbAreaGraf.Top
                        Dest.Height = Capas(j).PalCOLOR.Height
                        Dest.Width = Capas(j).PalCOLOR.Width
                        MiRes.X = 0
                        MiRes.Y = 0
                        MiRes.Height = Dest.Height
                        MiRes.Width = Dest.Width
                        GrafTemp.DrawImage(Capas(j).PalCOLOR.Imagen, Dest, MiRes, GraphicsUnit.Pixel)
                        GrafTemp.DrawRectangle(New Pen(System.Drawing.Color.Black), Dest)
                    End If
                Next
            End If

            Return Imagoscopio
        End Get
        Set(ByVal Value As Image)
            Dim j As Integer
            ' With PalVisibles false, every layer's colour and scale palettes and every grid
            ' palette are hidden before the image is drawn.
            If Not PalVisibles Then
                For j = 0 To Capas.Count
                    Capas(j).PalCOLOR.Visible = SiNO.No
                    Capas(j).PalESCALA.Visible = SiNO.No
                Next
                For j = 0 To Grillas.Count
                    Grillas(j).Paleta.Visible = SiNO.No
                Next
            End If

            ' The assigned image is drawn at the top-left corner over the current Graficos
            ' contents and shown at once by Refresh.
            Graficos.DrawImage(Value, New PointF(0.0!, 0.0!))
            pbAreaGraf.Refresh()
        End Set
    End Property

#End Region

End Class
