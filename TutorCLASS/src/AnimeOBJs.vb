' Highlights named controls of a host form by covering it with a borderless form that shows a
' screenshot of the host, with pulsing gradient boxes over each control. It also lets the user
' click on such a screenshot to get the clicked control's dotted name path. Names gathered by
' AddControl are resolved by CalcAreas through the recursive SearchObject walk into rectangles
' relative to the host's top-left. AnimarUbic then captures the screen and starts a thread that
' marshals AnimarCuadros onto LocWin's thread, where it loops while CanAni stays true. Clicks,
' closing, host activation or a cursor move of more than 3 pixels all go through Cancel, which
' clears CanAni and aborts the thread.
Imports System.Threading

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class AnimeOBJs
    ''' <summary>
    ''' Keeps the pulse loop in AnimarCuadros running; Cancel clears it, and the mouse-move check
    ''' only acts while it is set.
    ''' </summary>
    Private CanAni As Boolean
    ''' <summary>
    ''' LastCursor is the client cursor position when the pulse starts, the reference for the
    ''' 3-pixel move test; LastClick holds client coordinates of the last press or release on
    ''' LocWin, which PathControl turns into screen coordinates.
    ''' </summary>
    Private LastCursor, LastClick As Point
    ''' <summary>
    ''' Unmarked copy of the overlay background, redrawn every frame to erase the previous frame's
    ''' boxes.
    ''' </summary>
    Private Fondo As Image
    ''' <summary>
    ''' Rectangles relative to VenPrin's Left/Top, index-aligned with the names passed to CalcAreas
    ''' and with Centros; AnimarCuadros reshapes them in place, so they match control bounds again
    ''' only after CalcAreas runs.
    ''' </summary>
    Private Areas() As Rectangle = New Rectangle() {}
    Private Nombres() As String = New String() {}
    Private Centros() As Point = New Point() {}
    ''' <summary>
    ''' Type names listed here make NombreItems return no children, so searches do not descend into
    ''' those objects.
    ''' </summary>
    Private NomAnular() As String
    Private VenPrin As Windows.Forms.Form
    ''' <summary>
    ''' End colour of the gradient during the shrinking intro frames.
    ''' </summary>
    Private ColRes As Color = Color.FromArgb(180, 255, 255, 55)
    ''' <summary>
    ''' Delay handed to Retardo between animation frames, exposed as AniTime.
    ''' </summary>
    Private TRet As Single = 0.05
    Private LocWin As Windows.Forms.Form
    Private HiloAnime As Thread
    Private ObjCapScr As New ScreenCapture
    Private TieMou As Single = 0.05

    ''' <summary>
    ''' Builds the overlay form once; manual start position and no border let it be laid exactly
    ''' over VenPrin's bounds, and its mouse and closing events all end the highlight.
    ''' </summary>
    Sub New()
        LocWin = New Windows.Forms.Form
        With LocWin
            .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            .ShowInTaskbar = False
            .ShowIcon = False
            .MinimizeBox = False
            .MaximizeBox = False
            .FormBorderStyle = Windows.Forms.FormBorderStyle.None
        End With
        AddHandler LocWin.FormClosing, AddressOf AniTutor_FormClosing
        AddHandler LocWin.MouseUp, AddressOf AniTutor_MouseUp
        AddHandler LocWin.MouseDown, AddressOf AniTutor_MouseDown
        AddHandler LocWin.MouseMove, AddressOf AniTutor_MouseMove
    End Sub

    ''' <summary>
    ''' Default property, so obj(i) gives area i; an out-of-range index falls through and yields an
    ''' empty Rectangle.
    ''' </summary>
    Default Public ReadOnly Property LimiteControl(ByVal Index As Integer) As Rectangle
        Get
            If Index >= 0 AndAlso Index <= UBound(Areas) Then
                Return Areas(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Bounds are checked against Areas, which CalcAreas always resizes together with Centros.
    ''' </summary>
    Public ReadOnly Property CentroControl(ByVal Index As Integer) As Point
        Get
            If Index >= 0 AndAlso Index <= UBound(Areas) Then
                Return Centros(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Appends the name only when the loop ran past the last entry without a match; ReDim Preserve
    ''' grows the array by one, e.g. length 2 becomes indices 0 to 2 with the new name at 2.
    ''' </summary>
    Public Sub AddControl(ByVal Nombre As String)
        Dim Ind As Integer

        For Ind = 0 To Nombres.Length - 1
            If UCase(Nombre) = Nombres(Ind) Then Exit For
        Next

        If Ind > Nombres.Length - 1 Then
            ReDim Preserve Nombres(Nombres.Length)
            Nombres(Nombres.Length - 1) = Nombre
        End If
    End Sub

    Public Sub ClearControl()
        ' An upper bound of -1 leaves a zero-length array, so the next AddControl stores at index
        ' 0; Areas and Centros are left as they are.
        ReDim Nombres(-1)
    End Sub

    Public Sub FindControls()
        ' Stops any running animation before a new capture and thread are started.
        Cancel()
        AnimarUbic(Nombres)
    End Sub

    Public Property Ventana() As Windows.Forms.Form
        Get
            Return VenPrin
        End Get
        Set(ByVal Value As Windows.Forms.Form)
            VenPrin = Value
            ' Bringing the host form forward cancels a running highlight.
            AddHandler VenPrin.Activated, AddressOf VenPrin_Activate
        End Set
    End Property

    Public Property AniTime() As Single
        Get
            Return TRet
        End Get
        Set(ByVal Value As Single)
            TRet = Value
        End Set
    End Property

    ''' <summary>
    ''' Matches Name or Tag case-insensitively against every direct child first, then recurses into
    ''' each child in collection order, so a shallower match wins over a deeper one; returns Nothing
    ''' when nothing matches. Relies on late binding.
    ''' </summary>
    Public Function SearchObject(ByVal ArrBASE As Object, ByVal Nombre As String) As Object
        Dim i As Integer

        Dim TmpArr() As Object, TmpElem As Object
        Dim TmpObj As Object = Nothing

        'Continuar Busqueda
        TmpArr = NombreItems(ArrBASE)
        For i = 0 To UBound(TmpArr)
            If UCase(TmpArr(i).Name) = UCase(Nombre) Then Return TmpArr(i)
            If UCase(TmpArr(i).Tag) = UCase(Nombre) Then Return TmpArr(i)
        Next

        ' True whenever the first loop ran to completion, including an empty array where UBound is
        ' -1 and i is 0.
        If i > UBound(TmpArr) Then
            For i = 0 To UBound(TmpArr)
                TmpElem = SearchObject(TmpArr(i), Nombre)
                If Not IsNothing(TmpElem) Then Return TmpElem
            Next
        End If

        'NO ENCONTRO NADA
        Return TmpObj
    End Function

    ''' <summary>
    ''' Returns the first visible child, in collection order, whose bounds contain the screen point,
    ''' with all four edges inclusive; only when none matches does it recurse into each child.
    ''' Children with neither Parent nor Owner are never matched at this level.
    ''' </summary>
    Public Function SearchObjectPoint(ByVal ArrBASE As Object, ByVal PunIN As Point) As Object
        Dim i As Integer

        Dim TmpArr() As Object, TmpElem As Object
        Dim TmpRect As Rectangle
        Dim TmpObj As Object = Nothing

        'Continuar Busqueda
        TmpArr = NombreItems(ArrBASE)
        For i = 0 To UBound(TmpArr)
            If TmpArr(i).Visible Then
                TmpRect = BordeControl(TmpArr(i))
                TmpElem = ParentControl(TmpArr(i))
                If Not IsNothing(TmpElem) Then
                    ' Child bounds are relative to the parent, so the parent converts them to
                    ' screen coordinates before comparing with the screen point.
                    TmpRect = CType(TmpElem.RectangleToScreen(TmpRect), Rectangle)
                    If PunIN.X >= TmpRect.Left And PunIN.X <= TmpRect.Right Then
                        If PunIN.Y >= TmpRect.Top And PunIN.Y <= TmpRect.Bottom Then
                            Return TmpArr(i)
                        End If
                    End If
                End If
                TmpElem = Nothing
            End If
        Next

        If i > UBound(TmpArr) Then
            For i = 0 To UBound(TmpArr)
                TmpElem = SearchObjectPoint(TmpArr(i), PunIN)
                If Not IsNothing(TmpElem) Then Return TmpElem
            Next
        End If

        'NO ENCONTRO NADA
        Return TmpObj
    End Function

    Private Sub AniTutor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Closing is refused so the same LocWin is reused; the captured background is released
        ' instead.
        e.Cancel = True
        ApagarLocWIN()
        LocWin.BackgroundImage = Nothing
        If Not IsNothing(Fondo) Then Fondo.Dispose()
        Fondo = Nothing
    End Sub

    Private Sub VenPrin_Activate(ByVal sender As System.Object, ByVal e As Object)
        Cancel()
    End Sub

    Private Sub AniTutor_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Stored in LocWin client coordinates; PathControl reads it after ShowDialog returns.
        LastClick.X = e.X
        LastClick.Y = e.Y
        Cancel()
    End Sub

    Private Sub AniTutor_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        LastClick.X = e.X
        LastClick.Y = e.Y
        Cancel()
    End Sub

    ''' <summary>
    ''' Also called from the animation loop with Nothing arguments, which is why it reads
    ''' Cursor.Position instead of e. Positions outside the window are ignored. E.g. with LastCursor
    ''' (100,100), a cursor at (104,100) cancels, while (103,103) does not.
    ''' </summary>
    Private Sub AniTutor_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim PosX As Point

        If Not CanAni Then Exit Sub

        PosX = Cursor.Position
        PosX = LocWin.PointToClient(PosX)

        If PosX.X < 0 Or PosX.Y < 0 Then Exit Sub
        If PosX.X > LocWin.Width Or PosX.Y > LocWin.Height Then Exit Sub

        If Math.Abs(PosX.X - LastCursor.X) > 3 Or Math.Abs(PosX.Y - LastCursor.Y) > 3 Then Cancel()
    End Sub

    ''' <summary>
    ''' Clears CanAni first so the pulse loop exits at its next check, then lets pending messages
    ''' run before the thread is dealt with.
    ''' </summary>
    Public Sub Cancel()
        Dim TmRt As Single = 0.1
        Dim DoEv As Boolean = True

        CanAni = False

        Retardo(TmRt, DoEv)
        Application.DoEvents()

        If Not IsNothing(HiloAnime) Then
            ' A suspended thread is resumed first because it cannot be aborted while suspended.
            If HiloAnime.ThreadState = ThreadState.Suspended Then HiloAnime.Resume()
            HiloAnime.Abort()
            HiloAnime = Nothing
        End If

        ApagarLocWIN()
    End Sub

    ''' <summary>
    ''' Tries the late-bound Left/Top/Width/Height, then Bounds; if both fail, the result is an
    ''' empty rectangle. Coordinates are relative to the object's parent.
    ''' </summary>
    Private Function BordeControl(ByVal Objeto As Object) As Rectangle
        Dim TmpR1, TmpR2 As Rectangle

        Try
            TmpR2.X = CInt(Objeto.Left)
            TmpR2.Y = CInt(Objeto.Top)
            TmpR2.Width = CInt(Objeto.Width)
            TmpR2.Height = CInt(Objeto.Height)
            TmpR1 = TmpR2
            Return TmpR1
        Catch
        End Try

        Try
            TmpR1 = Objeto.Bounds
        Catch
        End Try

        Return TmpR1
    End Function

    ''' <summary>
    ''' Parent is tried before Owner; Nothing comes back when the object has neither member.
    ''' </summary>
    Private Function ParentControl(ByVal Objeto As Object) As Object
        Try
            Return Objeto.parent
        Catch
        End Try
        Try
            Return Objeto.owner
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Children come from Items when Items(0).Name can be read, so an empty Items collection falls
    ''' through to Controls; otherwise from Controls, or an empty array when neither works.
    ''' </summary>
    Private Function NombreItems(ByVal ObjBASE As Object) As Object()
        Dim ArrObjs(-1) As Object
        Dim i As Integer
        Dim TmpTxt As String

        TmpTxt = ObjBASE.GetType.Name
        If Not NomAnular Is Nothing Then
            For i = 0 To NomAnular.Length - 1
                If UCase(NomAnular(i)) = UCase(TmpTxt) Then Return ArrObjs
            Next
        End If

        i = -1
        Try
            TmpTxt = ObjBASE.Items(0).Name
            ReDim ArrObjs(ObjBASE.Items.Count - 1)
            For i = 0 To ObjBASE.Items.Count - 1
                ArrObjs(i) = ObjBASE.Items(i)
            Next
            Return ArrObjs
        Catch
        End Try

        ' Discards a partly filled array left by a failure inside the Items branch.
        ReDim ArrObjs(-1)

        Try
            ReDim ArrObjs(ObjBASE.Controls.Count - 1)
            For i = 0 To ObjBASE.Controls.Count - 1
                ArrObjs(i) = ObjBASE.Controls(i)
            Next
            Return ArrObjs
        Catch
        End Try

        ReDim ArrObjs(-1)
        Return ArrObjs
    End Function

    ''' <summary>
    ''' Tr1 grows each area by 25 per side as the repaint region, and Areas grows by 20. E.g. area
    ''' (100,50,80,30) gives Tr1 (75,25,130,80) and Areas (80,30,120,70). The 11 intro frames draw
    ''' boxes 120, 116, ... 80 wide and shrink once more after each, so the pulse draws
    ''' (102,52,76,26), 2 pixels inside the control.
    ''' </summary>
    Private Sub AnimarCuadros()
        Dim Tr1() As Rectangle, Tg As Graphics, Lg As LinearGradientBrush = Nothing
        Dim StyleCaje As New Pen(Color.Black, 3)
        Dim V1, V2, V3, V4, V5, V6, V7, V8 As Integer

        If IsNothing(Areas) Then Exit Sub

        CanAni = True

        ReDim Tr1(UBound(Areas))
        For V1 = 0 To UBound(Areas)
            Tr1(V1).Width = Areas(V1).Width + 50
            Tr1(V1).Height = Areas(V1).Height + 50
            Tr1(V1).X = Areas(V1).X - CInt(25)
            Tr1(V1).Y = Areas(V1).Y - CInt(25)

            Areas(V1).Width += 40
            Areas(V1).Height += 40
            Areas(V1).X -= 20
            Areas(V1).Y -= 20
        Next

        If Not IsNothing(LocWin.BackgroundImage) Then
            Tg = Graphics.FromImage(LocWin.BackgroundImage)

            For V1 = 0 To 10
                Tg.DrawImage(Fondo, 0, 0)
                For V4 = 0 To UBound(Areas)
                    ' Tr1 is 50 larger than the original area, so this skips names CalcAreas could
                    ' not resolve, which kept a zero size.
                    If Tr1(V4).Width > 50 And Tr1(V4).Height > 50 Then
                        LocWin.Invalidate(Tr1(V4))
                        If Not IsNothing(Lg) Then Lg.Dispose()
                        Lg = New LinearGradientBrush(Areas(V4), Color.FromArgb(80, 255, 255, 255), ColRes, 45)
                        Tg.FillRectangle(Lg, Areas(V4))
                        Tg.DrawRectangle(StyleCaje, Areas(V4))

                        With Areas(V4)
                            .X += 2
                            .Y += 2
                            .Width -= 4
                            .Height -= 4
                        End With
                    End If
                Next
                LocWin.Update()
                Retardo(TRet, False)
            Next

            LastCursor = LocWin.PointToClient(Cursor.Position)

            '--> INICIAR EFECTO <--

            V6 = 80
            V5 = 180
            V3 = 45
            V2 = 255
            V1 = 55
            V4 = 1
            V8 = 1
            Try
                Do While CanAni
                    Tg.DrawImage(Fondo, 0, 0)
                    For V7 = 0 To UBound(Areas)
                        If Tr1(V7).Width > 50 And Tr1(V7).Height > 50 Then
                            LocWin.Invalidate(Tr1(V7))
                            If Not IsNothing(Lg) Then Lg.Dispose()
                            Lg = New LinearGradientBrush(Areas(V7), Color.FromArgb(V6, 255, 255, V2), Color.FromArgb(V5, 255, 255, V1), V3)
                            Tg.FillRectangle(Lg, Areas(V7))
                            Tg.DrawRectangle(StyleCaje, Areas(V7))
                        End If
                    Next
                    LocWin.Update()

                    V2 -= V4 * 20
                    V1 += V4 * 20
                    V6 = CInt((V4 * 10) + (V6))
                    V5 = CInt((V4 * -10) + (V5))

                    If V8 >= 10 Then
                        V8 = 1
                        If V4 = -1 Then
                            V4 = 1
                        Else
                            V4 = -1
                        End If
                    End If
                    V8 += 1

                    Retardo(TRet, True)
                    ' Polls the cursor every frame so a move still stops the pulse while this loop
                    ' holds LocWin's thread.
                    AniTutor_MouseMove(Nothing, Nothing)
                Loop
            Catch
            End Try
        End If

        ' Reached after a cancel, after an exception inside the loop, or when LocWin has no
        ' background; FinalizaAnimacion is raised in every case.
        CanAni = False
        ApagarLocWIN()
        RaiseEvent FinalizaAnimacion()
    End Sub

    ''' <summary>
    ''' Shows the host's screenshot modally with an instruction text; after the dialog ends, it
    ''' walks down the control tree under the click point one level at a time. Each level adds its
    ''' Name, or its Tag when Name is empty, giving e.g. "Form1.Panel1.Button1". Returns an empty
    ''' string without a host form.
    ''' </summary>
    Public Function PathControl() As String
        Dim TGraf As Graphics
        Dim PuntEjec As Object, TmpBol As Boolean

        PathControl = ""
        If IsNothing(VenPrin) Then Exit Function

        ' A minimized host would not appear in the capture, so it is restored first.
        If VenPrin.WindowState = FormWindowState.Minimized Then
            VenPrin.WindowState = FormWindowState.Normal
            Application.DoEvents()
        End If

        With VenPrin
            LocWin.Top = .Top
            LocWin.Left = .Left
            LocWin.Width = .Width
            LocWin.Height = .Height
            LocWin.WindowState = .WindowState
        End With

        TmpBol = VenPrin.TopMost
        ' The host is made topmost only for the capture so nothing covers it, and its previous
        ' setting is restored afterwards.
        VenPrin.TopMost = True
        LocWin.Visible = False
        VenPrin.Refresh()

        ' Windows major version 6 and above, and other systems, copy the screen. Older Windows
        ' versions take the capture through a keystroke and the clipboard.
        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major >= 6 Then
            Fondo = ObjCapScr.CaptureScreen
        Else
            Fondo = ObjCapScr.CaptureScreenXP
        End If

        VenPrin.TopMost = TmpBol

        LocWin.BackgroundImage = New Bitmap(LocWin.Width, LocWin.Height, PixelFormat.Format24bppRgb)

        TGraf = Graphics.FromImage(LocWin.BackgroundImage)
        ' The negative offset puts the host's top-left screen pixel at the overlay's (0,0).
        TGraf.DrawImage(Fondo, -LocWin.Left, -LocWin.Top)
        TGraf.DrawString("HAGA CLICK SOBRE EL ELEMENTO QUE ESTA BUSCANDO, PARA CONTINUAR!!", New Font(LocWin.Font.Name, 24, FontStyle.Bold), Brushes.Black, New PointF(0, LocWin.Height / 2))
        TGraf.Dispose()
        TGraf = Nothing

        Fondo = CType(LocWin.BackgroundImage.Clone, Image)

        LocWin.ShowDialog(VenPrin)

        ' LastClick was set by the mouse handlers while the dialog was open.
        LastClick = LocWin.PointToScreen(LastClick)
        PuntEjec = SearchObjectPoint(VenPrin, LastClick)
        While Not IsNothing(PuntEjec)
            If PuntEjec.name = "" Then
                PathControl &= "." & PuntEjec.Tag
            Else
                PathControl &= "." & PuntEjec.Name
            End If
            PuntEjec = SearchObjectPoint(PuntEjec, LastClick)
        End While
        PathControl = VenPrin.Name & PathControl
    End Function

    ''' <summary>
    ''' Recomputes the areas of the stored names without capturing or animating; True when at least
    ''' one name was found.
    ''' </summary>
    Public Function ActualAreas() As Boolean
        Return CalcAreas(Nombres)
    End Function

    ''' <summary>
    ''' Each dotted name is searched segment by segment, and each segment is searched recursively
    ''' below the previous match, so segments need not be direct children. A name that is not found
    ''' keeps a zero area, and its centre becomes VenPrin's Left/Top.
    ''' </summary>
    Private Function CalcAreas(ByVal NomUbic() As String) As Boolean
        Dim TmpStr As String, TmpObj As Object, ScrPunX, ScrPunY As Integer, BasPunX As New Point
        Dim TmpBol As Boolean = False

        CalcAreas = False

        If IsNothing(NomUbic) Then Exit Function
        If UBound(NomUbic) < 0 Then Exit Function
        If IsNothing(VenPrin) Then Exit Function

        ReDim Areas(UBound(NomUbic))
        ReDim Centros(UBound(NomUbic))

        BasPunX = VenPrin.PointToScreen(BasPunX)
        BasPunX.X = VenPrin.Left - BasPunX.X
        BasPunX.Y = VenPrin.Top - BasPunX.Y

        For V1 As Integer = 0 To UBound(NomUbic)
            Areas(V1).X = 0
            Areas(V1).Y = 0
            Areas(V1).Width = 0
            Areas(V1).Height = 0

            TmpStr = NomUbic(V1)

            TmpObj = VenPrin
            'Buscar el objeto existente
            While InStr(TmpStr, ".") > 0 And Not IsNothing(TmpObj)
                TmpObj = SearchObject(TmpObj, Mid(TmpStr, 1, (InStr(TmpStr, ".") - 1)))
                TmpStr = Mid(TmpStr, InStr(TmpStr, ".") + 1)
            End While
            If Not IsNothing(TmpObj) Then TmpObj = SearchObject(TmpObj, TmpStr)

            If Not IsNothing(TmpObj) Then
                Areas(V1).Width = CInt(TmpObj.Width)
                Areas(V1).Height = CInt(TmpObj.Height)

                'Locacion absoluta del objeto
                Dim SumX, SumY As Integer, BasPun As New Point
                SumX = 0
                SumY = 0
                ' Objects without PointToScreen add their own Left/Top to the offset, and the
                ' search climbs to their parent until an object can convert the accumulated offset
                ' to screen coordinates.
                While 1 = 1
                    Try
                        BasPun = TmpObj.PointToScreen(New Point(SumX, SumY))
                        Exit While
                    Catch Expr As Exception
                        SumX += BordeControl(TmpObj).Left
                        SumY += BordeControl(TmpObj).Top
                        TmpObj = ParentControl(TmpObj)
                    End Try
                End While

                ScrPunX = BasPun.X
                ScrPunY = BasPun.Y

                Areas(V1).X = ScrPunX - VenPrin.Left
                Areas(V1).Y = ScrPunY - VenPrin.Top

                TmpBol = True
            End If

            ' Centres are in screen coordinates, e.g. Left 200, area X 30 and width 80 give 200 +
            ' 30 + 40 = 270; CInt rounds halves to even, so 270.5 becomes 270.
            Centros(V1).X = CInt(VenPrin.Left + (Areas(V1).X + (Areas(V1).Width / 2)))
            Centros(V1).Y = CInt(VenPrin.Top + (Areas(V1).Y + (Areas(V1).Height / 2)))
        Next

        CalcAreas = TmpBol
    End Function

    ''' <summary>
    ''' Does the same capture as PathControl but without text, and only when at least one name
    ''' resolves. The overlay is shown modelessly, and any earlier animation thread is stopped
    ''' before a new one starts.
    ''' </summary>
    Private Sub AnimarUbic(ByVal NomUbic() As String)
        Dim TmpBol As Boolean
        Dim TGraf As Graphics
        Dim TmpR1 As Rectangle

        TmpBol = CalcAreas(NomUbic)

        If TmpBol = False Then Exit Sub

        TmpR1 = VenPrin.Bounds

        With VenPrin
            LocWin.Top = .Top
            LocWin.Left = .Left
            LocWin.Width = .Width
            LocWin.Height = .Height
            LocWin.WindowState = .WindowState
        End With

        TmpBol = VenPrin.TopMost
        VenPrin.TopMost = True
        LocWin.Visible = False
        VenPrin.Refresh()

        If Environment.OSVersion.Platform <> PlatformID.Win32NT OrElse Environment.OSVersion.Version.Major >= 6 Then
            Fondo = ObjCapScr.CaptureScreen
        Else
            Fondo = ObjCapScr.CaptureScreenXP
        End If
        VenPrin.TopMost = TmpBol

        LocWin.BackgroundImage = New Bitmap(LocWin.Width, LocWin.Height, PixelFormat.Format24bppRgb)

        TGraf = Graphics.FromImage(LocWin.BackgroundImage)
        TGraf.DrawImage(Fondo, -LocWin.Left, -LocWin.Top)
        TGraf.Dispose()
        TGraf = Nothing

        Fondo = CType(LocWin.BackgroundImage.Clone, Image)

        LocWin.Visible = True
        LocWin.Activate()

        If Not IsNothing(HiloAnime) Then
            If HiloAnime.ThreadState = ThreadState.Suspended Then HiloAnime.Resume()
            HiloAnime.Abort()
            HiloAnime = Nothing
        End If

        HiloAnime = New Thread(AddressOf TmpAnimarCuadros)
        HiloAnime.Priority = ThreadPriority.AboveNormal
        HiloAnime.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. LocWin belongs to the UI thread, so Invoke runs AnimarCuadros
    ''' there while this thread waits, and an exception from Invoke, such as an abort, is swallowed.
    ''' </summary>
    Private Sub TmpAnimarCuadros()
        If LocWin Is Nothing Then Exit Sub
        Application.DoEvents()
        If LocWin.InvokeRequired Then
            Try
                LocWin.Invoke(New TmpTmpAnimarCuadros(AddressOf AnimarCuadros))
            Catch
            End Try
            Exit Sub
        End If
        AnimarCuadros()
    End Sub

#Region "Clase Interna"
    Private Class ScreenCapture

        ''' <summary>
        ''' The bitmap spans from screen (0,0) to the virtual screen's right and bottom edges, so
        ''' its pixel coordinates equal screen coordinates, as the drawing offsets in PathControl
        ''' and AnimarUbic assume.
        ''' </summary>
        Public Function CaptureScreen() As System.Drawing.Image
            Dim Pantalla As Rectangle = SystemInformation.VirtualScreen
            Dim img As New Bitmap(Pantalla.Right, Pantalla.Bottom)
            Using g As Graphics = Graphics.FromImage(img)
                g.CopyFromScreen(0, 0, 0, 0, img.Size)
            End Using
            Return img
        End Function

        ''' <summary>
        ''' The caller's clipboard contents are saved, the clipboard is cleared so only the new
        ''' print-screen bitmap is read back, and the saved contents are put back; returns Nothing
        ''' if no bitmap arrives.
        ''' </summary>
        Public Function CaptureScreenXP() As System.Drawing.Image
            Dim TmpDatOb As DataObject, TmpPic As Image

            TmpDatOb = CType(My.Computer.Clipboard.GetDataObject(), DataObject)
            My.Computer.Clipboard.Clear()
            Application.DoEvents()
            SendKeys.SendWait("^{PRTSC}")
            TmpPic = CType(My.Computer.Clipboard.GetData(DataFormats.Bitmap), Image)
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetDataObject(TmpDatOb)

            Return TmpPic
        End Function

        ''' <summary>
        ''' Copies the whole window, frame included, into a compatible bitmap. The old object is
        ''' selected back before the memory DC is deleted, and the managed image is created before
        ''' DeleteObject frees the GDI bitmap.
        ''' </summary>
        Public Function CaptureWindow(ByVal handle As IntPtr) As System.Drawing.Image
            Dim hdcSrc As IntPtr = User32.GetWindowDC(handle)
            Dim hdcDest As IntPtr, hBitmap As IntPtr, hOld As IntPtr
            Dim r As New User32.RECT()
            User32.GetWindowRect(handle, r)
            Dim width As Integer = r.right - r.left
            Dim height As Integer = r.bottom - r.top
            hdcDest = GDI32.CreateCompatibleDC(hdcSrc)
            hBitmap = GDI32.CreateCompatibleBitmap(hdcSrc, width, height)
            hOld = GDI32.SelectObject(hdcDest, hBitmap)
            GDI32.BitBlt(hdcDest, 0, 0, width, height, hdcSrc, 0, 0, GDI32.SRCCOPY)
            GDI32.SelectObject(hdcDest, hOld)
            GDI32.DeleteDC(hdcDest)
            User32.ReleaseDC(handle, hdcSrc)

            Dim img As Image = System.Drawing.Image.FromHbitmap(hBitmap)
            GDI32.DeleteObject(hBitmap)
            Return img
        End Function

        Private Class GDI32
            Public Const SRCCOPY As Integer = &HCC0020

            Public Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As Integer, ByVal nIndex As Integer) As Integer
            Public Declare Function CreateDC Lib "gdi32" Alias "CreateDCA" (ByVal lpDriverName As String, ByVal lpDeviceName As String, ByVal lpOutput As String, ByVal lpInitData As String) As Integer

            Public Declare Function BitBlt Lib "gdi32" (ByVal hObject As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hObjectSource As IntPtr, ByVal nXSrc As Integer, ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
            Public Declare Function CreateCompatibleBitmap Lib "gdi32" (ByVal hDC As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
            Public Declare Function CreateCompatibleDC Lib "gdi32" (ByVal hDC As IntPtr) As IntPtr
            Public Declare Function DeleteDC Lib "gdi32" (ByVal hDC As IntPtr) As Boolean
            Public Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
            Public Declare Function SelectObject Lib "gdi32" (ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
            Public Declare Function DeleteDC Lib "GDI32" (ByVal hDC As Integer) As Integer
        End Class

        Private Class User32
            Public Declare Function GetDesktopWindow Lib "user32" () As IntPtr
            Public Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
            Public Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As IntPtr

            Public Declare Function GetWindowRect Lib "user32" (ByVal hWnd As IntPtr, ByRef rect As RECT) As IntPtr
            <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
            Public Structure RECT
                Public left As Integer
                Public top As Integer
                Public right As Integer
                Public bottom As Integer
            End Structure
        End Class
    End Class
#End Region

    ''' <summary>
    ''' Raised when AnimarCuadros ends, whether the pulse was cancelled or never started.
    ''' </summary>
    Public Event FinalizaAnimacion()
    Private Delegate Sub OcultarLocWin()
    ''' <summary>
    ''' Delegate used by TmpAnimarCuadros to invoke AnimarCuadros on LocWin's thread.
    ''' </summary>
    Public Delegate Sub TmpTmpAnimarCuadros()
End Class
