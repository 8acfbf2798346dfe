' Handles startup, resizing, keyboard and mouse input for the pbAreaGraf drawing area of the
' SAIGView control, and relays state changes to listeners through shared events. Load applies the
' stored language and prepares a background bitmap, and size or visibility changes recompute the
' drawing area's size. Mouse moves update LastMousePosX/LastMousePosY and raise ChangeMouse, then
' act according to the command in ComAct: measuring, window zoom, panning the ImaResp image, or
' dynamic zoom. Clicks raise ClickMouse, then either open the command menu or set the calculation
' point PCal. XBase and YBase equal to -1 mean no drag origin is set.
Imports WELTEZO.GeoAdapt.CapaBase
Imports Crisis.Geometry
Imports Capra.Proyecto.Objeto.Definiciones
Imports WELTEZO.GeoAdapt.Proyeccion
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.Win32
Imports WELTEZO.FileTypes.FileMan
Imports Capra.FileMan
Imports WELTEZO.FileTypes
Imports Capra.Calculos
Imports Capra.Calculos.Laboratorio_de_datos
Imports System.Threading


Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These shared helpers only raise the matching shared events, so any subscriber sees grid,
    ''' layer, message and progress changes made from any instance.
    ''' </summary>
    Protected Friend Shared Sub GrillaApagada(ByRef GrillaOrigen As Grilla)
        RaiseEvent GrillaOFF(GrillaOrigen)
    End Sub
    Protected Shared Sub GrillaEncendida(ByRef GrillaOrigen As Grilla)
        RaiseEvent GrillaON(GrillaOrigen)
    End Sub
    Protected Shared Sub CambioCapa(ByRef CapaOrigen As Capa)
        'Si se debe redibujar la capa o esta en otro tipo de procedimientos.
        If Not ActivarREDIB Then Exit Sub
        RaiseEvent CapaVisible(CapaOrigen)
    End Sub
    Protected Shared Sub EnviarMensaje(ByVal Texto As String)
        RaiseEvent MensajeProceso(Texto)
    End Sub
    Protected Shared Sub EnviarAvance(ByVal Dato As Single)
        RaiseEvent Avance(Dato)
    End Sub

#Region "inicio"


    ''' <summary>
    ''' Escape only sets CancelRedraw; stopping a redraw is left to code that checks that flag.
    ''' </summary>
    Private Sub SAIGView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp, pbAreaGraf.KeyUp
        If e.KeyCode = Keys.Escape Then
            CancelRedraw = True
        End If
    End Sub

    Private Sub SAIGPlano_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim X As Single
        Dim Y As Single
        ' Converts control coordinates to pbAreaGraf coordinates; a move on the control outside
        ' the drawing area's bounds hides the message via ApagarMensaje.
        X = e.X - Me.pbAreaGraf.Left
        Y = e.Y - Me.pbAreaGraf.Top
        If Y < 0 Or X < 0 Or Y > Me.pbAreaGraf.Height Or X > Me.pbAreaGraf.Width Then
            Call ApagarMensaje(True)
        End If
    End Sub

    Private Sub SAIGPlano_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim orig_cult, orig_uicult As Globalization.CultureInfo
        With System.Threading.Thread.CurrentThread
            orig_cult = .CurrentCulture
            orig_uicult = .CurrentUICulture
            ' GetSetting reads the language tag from the Visual Basic application registry area,
            ' falling back to the current culture's IETF tag when none is stored.
            Dim lenguaje As String = GetSetting("CAPRASIG", "CONFIGURACION", "LENGUAJE", .CurrentCulture.IetfLanguageTag)

            My.Application.ChangeCulture(lenguaje)
            My.Application.ChangeUICulture(lenguaje)
            orig_uicult = Nothing
        End With
        orig_uicult = Nothing

        ' The background is a 24-bit bitmap the size of the control, cleared to BackColor through
        ' GrafCon, before the drawing area is sized for the first time.
        Me.BackgroundImage = New System.Drawing.Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format24bppRgb)
        GrafCon = Graphics.FromImage(Me.BackgroundImage)
        GrafCon.Clear(Me.BackColor)

        Call AreaGraf_SizeChanged(Nothing, Nothing)

    End Sub

    Private Sub SAIGView_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' OpenForms(0) throws when no form is open; the empty Catch lets resizing go on in
            ' that case, while a minimized main form skips it.
            If Application.OpenForms(0).WindowState = FormWindowState.Minimized Then Exit Sub
        Catch

        End Try

        ' The result is converted to Integer with round-half-to-even, e.g. a client width of 800
        ' and a 17-pixel scrollbar give 800 - 42.5 - 3 = 754.5, stored as 754.
        pbAreaGraf.Width = Me.ClientSize.Width - 2.5 * ScrollVer.Width - 3
        pbAreaGraf.Height = Me.ClientSize.Height - 2.5 * ScrollHor.Height - 1
        Call RedCoord()
    End Sub

    Private Sub ctrSAIGPlano_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Call AreaGraf_SizeChanged(Nothing, Nothing)
    End Sub


#End Region

#Region "Area de grafico"

    Private Sub AreaGraf_Click(ByVal sender As Object, ByVal Mouse As System.EventArgs) Handles pbAreaGraf.Click
        Using Lapiz As New Pen(Drawing.Color.Red, 2), Brocha As New SolidBrush(Drawing.Color.Black)
        Dim Punto As New Drawing.Point(0, 0)
        Dim X As Double
        ' The ring radius starts at 40 pixels and shrinks by 0.8 per frame while it is at least 2,
        ' giving 48 rings.
        Static VelCalcPunto As Single = -0.8
        Static InitCirc As Integer = 40

        RaiseEvent ClickMouse(Dib2GeoX(LastMousePosX), Dib2GeoY(LastMousePosY), UltimoBoton)

        ' A right click in any mode but Seleccion shows the command menu with the current command
        ' checked; undo is enabled when PosUnd > 0 and redo when PosUnd is not the last index of
        ' Undos, e.g. with 5 entries and PosUnd = 4 redo is disabled.
        If UltimoBoton = Windows.Forms.MouseButtons.Right And ComAct <> Comandos.Seleccion Then
            mnuDin.Checked = False
            mnuVen.Checked = False
            mnuMovVent.Checked = False
            mnuModSel.Checked = False
            mnuModGraf.Checked = False
            mnuMedirDis.Checked = False
            Dim DesHab As Boolean = PosUnd > 0
            Dim RehHab As Boolean = PosUnd <> Undos.Length - 1
            mnuDes.Enabled = DesHab
            mnuRea.Enabled = RehHab

            Select Case ComAct
                Case Comandos.Seleccion
                    mnuModSel.Checked = True
                Case Comandos.MoverVenta
                    mnuMovVent.Checked = True
                Case Comandos.Ninguno
                    mnuModGraf.Checked = True
                Case Comandos.ZoomVentana
                    mnuVen.Checked = True
                Case Comandos.ZoomDinamico
                    mnuDin.Checked = True
                Case Comandos.MedirDistancia
                    mnuMedirDis.Checked = True
            End Select
            cmsMenuComandos.Show(Me, New Drawing.Point(LastMousePosX + 24, LastMousePosY + 24))
            Exit Sub
        End If

        ' Without ActPCal, the point is only set by a right click in Seleccion mode where the
        ' active grid returns a non-NaN value at that position.
        If Not ActPCal Then
            If ComAct <> Comandos.Seleccion Then Exit Sub
            If UltimoBoton <> Windows.Forms.MouseButtons.Right Then Exit Sub
            If IsNothing(GrillaActiva) Then Exit Sub
            X = GrillaActiva(Dib2GeoX(LastMousePosX), Dib2GeoY(LastMousePosY))
            If Double.IsNaN(X) Then Exit Sub
        End If


        PCal.X = Dib2GeoX(LastMousePosX)
        PCal.Y = Dib2GeoY(LastMousePosY)
        Lapiz.Width = 1
        Lapiz.Color = Drawing.Color.Black
        X = InitCirc
        While X >= 2
            ' Each ring is shown by refreshing AreaPlano and then covered by redrawing ImaResp at
            ' the origin, so only one ring is visible per frame.
            Graficos.DrawEllipse(Lapiz, CInt(LastMousePosX - X), CInt(LastMousePosY - X), CInt(2 * X), CInt(2 * X))
            AreaPlano.Refresh()
            Graficos.DrawImage(ImaResp, Punto)
            X = X + VelCalcPunto
            Call Retardo(0.001, False)
        End While
        Call DibPunCal()
        RaiseEvent CambioPunto()
        AreaPlano.Refresh()
        End Using

    End Sub

    Private Sub AreaGraf_MouseMove(ByVal sender As Object, ByVal Mouse As System.Windows.Forms.MouseEventArgs) Handles pbAreaGraf.MouseMove

        Dim Boton As Short


        ' Modifier key flags start at &H10000, so integer division yields 1 for Shift, 2 for
        ' Control, 4 for Alt and their sums for combinations, e.g. Shift+Control gives 3.
        Boton = System.Windows.Forms.Control.ModifierKeys \ &H10000

        If Not Enabled Then Exit Sub
        If NoRedibujar Then Exit Sub


        Dim X1, Y1, X2, Y2 As Double
        Dim UltX As Integer = LastMousePosX
        Dim UltY As Integer = LastMousePosY
        ' Repeated events at the same position are ignored; UltX and UltY keep the previous
        ' position for RefrescarVentana.
        If LastMousePosX = Mouse.X And LastMousePosY = Mouse.Y Then Exit Sub
        LastMousePosX = Mouse.X
        LastMousePosY = Mouse.Y

        If ComAct = Comandos.Ninguno Then
            RefrescarVentana(UltX, UltY)
        End If

        RaiseEvent ChangeMouse(Dib2GeoX(LastMousePosX), Dib2GeoY(LastMousePosY), Boton)

        Select Case ComAct
            Case Comandos.MedirDistancia
                If XBase <> -1 And YBase <> -1 And Mouse.Button = Windows.Forms.MouseButtons.Left Then
                    DibujarDistancia()
                End If

            Case Comandos.ZoomVentana
                If XBase <> -1 And YBase <> -1 And Mouse.Button = Windows.Forms.MouseButtons.Left Then
                    DibujarVentana()
                End If

            Case Comandos.MoverVenta
                If XBase <> -1 And YBase <> -1 And Mouse.Button = Windows.Forms.MouseButtons.Left Then
                    Graficos.Clear(pbAreaGraf.BackColor)
                    If Not ImaResp Is Nothing Then
                        ' Panning redraws ImaResp shifted by the drag distance, e.g. base
                        ' (100,100) and mouse (130,90) move it 30 right and 10 up.
                        Graficos.DrawImage(ImaResp, 0 - (XBase - Mouse.X), 0 - (YBase - Mouse.Y), AnchoImag, AltoImag)
                    End If

                    ' These give the visible window in pixels after the drag: with the example
                    ' above, X1 = -30, Y2 = 10, X2 = AnchoGraf - 30 and Y1 = AltoGraf + 10, sent
                    ' to the aerial view.
                    X1 = XBase - Mouse.X
                    Y2 = YBase - Mouse.Y
                    X2 = X1 + AnchoGraf
                    Y1 = AltoGraf + Y2
                    If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(X1), Dib2GeoY(Y1), Dib2GeoX(X2), Dib2GeoY(Y2), False)
                    pbAreaGraf.Refresh()
                End If

            Case Comandos.ZoomDinamico
                If Mouse.Button = Windows.Forms.MouseButtons.Left Then
                    If YBase >= 0 And XBase >= 0 Then
                        X1 = YBase - Mouse.Y
                        ' The zoom factor depends on the vertical drag: with AltoGraf = 500,
                        ' dragging up 100 pixels gives 1 + 0.05 * 100 / 500 = 1.01; dragging down
                        ' gives a factor below 1.
                        X1 = 1 + 0.05 * X1 / AltoGraf
                        Call VistaDinamica(X1, False)
                    End If
                End If

            Case Comandos.Seleccion

                ' In selection mode a move only starts the tmEvenInfo timer if it is stopped.
                If tmEvenInfo.Enabled = False Then
                    tmEvenInfo.Enabled = True
                End If
        End Select

        ' Middle-button panning repeats the MoverVenta drawing, but only in MoverBotCentral mode
        ' and regardless of the Select Case above.
        If Mouse.Button = Windows.Forms.MouseButtons.Middle And ComAct = Comandos.MoverBotCentral Then
            If XBase <> -1 And YBase <> -1 Then
                Graficos.Clear(pbAreaGraf.BackColor)
                If Not ImaResp Is Nothing Then
                    Graficos.DrawImage(ImaResp, 0 - (XBase - Mouse.X), 0 - (YBase - Mouse.Y), AnchoImag, AltoImag)
                End If

                X1 = XBase - Mouse.X
                Y2 = YBase - Mouse.Y
                X2 = X1 + AnchoGraf
                Y1 = AltoGraf + Y2
                If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(X1), Dib2GeoY(Y1), Dib2GeoX(X2), Dib2GeoY(Y2), False)
                pbAreaGraf.Refresh()
            End If
        End If

    End Sub

#End Region

End Class
