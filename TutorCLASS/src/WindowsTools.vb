''' <summary>
''' Takes snapshots of top-level windows and exposes foreground and move helpers. ActualWIN clears
''' the public InfoWindows array and calls EnumWindows. EnumWindows then calls Listar_Ventanas once
''' per top-level window, and each call appends one DataWin. InfoWindows holds data only after
''' ActualWIN has run, and it reflects the last call.
''' </summary>
Public Class WindowsTools

#Region "Ventanas"
    ''' <summary>
    ''' Estado stays Nothing when showCmd is not 1, 2 or 3.
    ''' </summary>
    Structure DataWin

        Dim HwndWin As Integer

        Dim captionWin As String
        Dim Estado As String
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
        Dim Visible As Boolean

    End Structure
    ''' <summary>
    ''' Returning True tells EnumWindows to continue.
    ''' </summary>
    Private Delegate Function Listar_VentanasDelegate(ByVal hWnd As Integer, ByVal parametro As Integer) As Boolean

    ''' <summary>
    ''' Point and Rectangle take the places of the Win32 POINT and RECT, which have the same integer
    ''' layout.
    ''' </summary>
    Private Structure WindowPlacement
        Dim length As Integer
        Dim flags As Integer
        Dim showCmd As Integer
        Dim ptMinPosition As Point
        Dim ptMaxPosition As Point
        Dim rcNormalPosition As Rectangle
    End Structure

#End Region

#Region "Declaraciones"

    Private Declare Function DrawCaption Lib "user32" (ByVal hwnd As IntPtr, ByVal hDC As Int32, ByRef pcRect As System.Drawing.Rectangle, ByVal un As Int32) As Int32
    Private Declare Function SetRect Lib "user32" (ByRef lpRect As System.Drawing.Rectangle, ByVal X1 As Int32, ByVal Y1 As Int32, ByVal X2 As Int32, ByVal Y2 As Int32) As Int32
    Private Declare Function IsWindowVisible Lib "user32" (ByVal hwnd As IntPtr) As Int32
    Private Declare Function EnumWindows Lib "user32" (ByVal lpEnumFunc As Listar_VentanasDelegate, ByVal lParam As Integer) As Integer
    Private Declare Function GetWindowPlacement Lib "user32" (ByVal hwnd As IntPtr, ByRef lpwndpl As WindowPlacement) As Integer
    ''' <summary>
    ''' With the 256-character buffer, longer titles are cut short.
    ''' </summary>
    Private Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As IntPtr, ByVal lpString As System.Text.StringBuilder, ByVal cch As Integer) As Integer
    Private Declare Function MoveWindow Lib "user32" (ByVal hwnd As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal Ancho As Integer, ByVal Alto As Integer, ByVal Repaint As Integer) As Integer

    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function SetForegroundWindow Lib "User32" (ByVal hWnd As Integer) As Integer

#End Region

    Public InfoWindows(-1) As DataWin


    Private Function Listar_Ventanas(ByVal Handle As Integer, ByVal lParam As Integer) As Boolean

        Dim win As System.Text.StringBuilder = New System.Text.StringBuilder(256)

        ' Grows the array by one each call: with 3 entries, ReDim to upper bound 3 makes 4, and
        ' index 3 is filled.
        ReDim Preserve InfoWindows(InfoWindows.Length)
        With InfoWindows(InfoWindows.Length - 1)
            .HwndWin = Handle

            Dim largo As Integer = GetWindowText(Handle, win, win.Capacity)
            .captionWin = Replace(win.ToString, Chr(0), Nothing)

            Dim Placement As WindowPlacement
            ' Len gives the structure's size, which GetWindowPlacement requires in length before
            ' the call.
            Placement.length = Len(Placement)
            GetWindowPlacement(Handle, Placement)

            ' The values 1, 2 and 3 are SW_SHOWNORMAL, SW_SHOWMINIMIZED and SW_SHOWMAXIMIZED.
            Select Case Placement.showCmd
                Case 1
                    .Estado = "Normal"
                Case 2
                    .Estado = "Minimizado"
                Case 3
                    .Estado = "Maximizado"
            End Select

            ' The Win32 RECT fills left, top, right, bottom into X, Y, Width, Height
            .Left = Placement.rcNormalPosition.Left
            .Top = Placement.rcNormalPosition.Top
            ' Right and Bottom therefore hold edge coordinates: a window spanning x 100 to 500
            ' stores Right as 500, not 400.
            .Right = Placement.rcNormalPosition.Width
            .Bottom = Placement.rcNormalPosition.Height

            .Visible = IsWindowVisible(Handle) <> 0

        End With
        ' Every window is recorded, since enumeration is never stopped.
        Return True

    End Function


    ' Devuelve el Hwnd de la ventana en primer plano
    Public Function HwndVentanaActiva() As Integer
        Return GetForegroundWindow()
    End Function


    ' Activa la ventana en base a su Hwnd
    Public Function HwndActivarVentana(ByVal Hwnd As Integer) As Integer
        Return SetForegroundWindow(Hwnd)
    End Function

    Public Sub ActualWIN()
        ' Clearing first keeps windows from an earlier call out of the new list.
        ReDim InfoWindows(-1)
        ' EnumWindows runs the callback synchronously, so InfoWindows is complete when this line
        ' returns.
        EnumWindows(New Listar_VentanasDelegate(AddressOf Listar_Ventanas), 0)
    End Sub

    Public Function MoverVentana(ByVal Handle As Integer, ByVal Ubicacion As Rectangle) As Boolean
        ' Passing 1 as Repaint makes the window redraw; a nonzero result becomes True.
        Return CBool(MoveWindow(Handle, Ubicacion.X, Ubicacion.Y, Ubicacion.Width, Ubicacion.Height, 1))
    End Function
End Class
