' Exposes a COM-visible object that lets outside code drive the running main window. Through it a
' caller can open a project file, animate controls on a named window, close owned windows, zoom to
' an object or a rectangle, and select an object for editing. Each public method first pumps
' pending Windows messages. When called off the UI thread, it then marshals a private worker, or
' the window's own method, through FrmPrin.Invoke using a matching delegate type; otherwise it
' calls the worker directly. Window and object names are compared without regard to case.
Imports TutorCLASS
Imports SAIG.SAIGView

''' <summary>
''' The three GUIDs fix the COM identity of the class, its interface and its events, so changing
''' them breaks clients registered against the old values.
''' </summary>
<ComClass(Tutoring.ClassId, Tutoring.InterfaceId, Tutoring.EventsId)>
Public Class Tutoring
    Implements IDisposable
    ''' <summary>
    ''' Created in the constructor with a reference to this object, and disposed in Dispose.
    ''' </summary>
    Public ClasCon As TutorCLASS.COMTools

#Region "GUID's del Tutor"
    Public Const ClassId = "3eb5faf0-6494-414e-904c-eec183f4965f"
    Public Const InterfaceId = "3c437a9e-a07a-4b6e-8112-2b945018c7bc"
    Public Const EventsId = "666b96fd-fd62-4088-a515-10a3efab1890"
#End Region

    ''' <summary>
    ''' Invoke needs a delegate whose parameter list matches the object array passed to it, so each
    ''' marshalled method has a delegate type with the same signature.
    ''' </summary>
    Public Delegate Sub TmpActiveTabTools(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TmpAddFile(ByVal Arr() As String)
    Public Delegate Function TmpCloseFile() As Boolean
    Public Delegate Sub TmpFindControls()
    Public Delegate Sub TmpOpenFile(ByVal Nom As String)
    Public Delegate Sub TmpShowBeginWIN(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TmpShowCalculationWIN(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TmpShowEditionWIN(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TmpShowPrincipalWIN()
    Public Delegate Function TmpTmpCloseWIN(ByVal Nombre As String) As Boolean
    Public Delegate Function TmpTmpEditOBJ(ByVal NameObj As String) As Boolean
    Public Delegate Function TmpTmpZoomOBJ(ByVal NameObj As String) As Boolean
    Public Delegate Function TmpTmpZoomWin(ByVal P1X As Single, ByVal P1Y As Single, ByVal P2X As Single, ByVal P2Y As Single) As Boolean

    Public Sub New()
        ' Every method dereferences FrmPrin, so construction is refused until it exists.
        If IsNothing(FrmPrin) Then
            Throw New Exception("No es posible crear el objecto sin CAPRA-CALRIDOR iniciado.")
        End If
        ' Assigns this instance to TutorOBJ before the helper is created.
        TutorOBJ = Me
        ClasCon = New TutorCLASS.COMTools(Me)
    End Sub

    Protected Sub Dispose()
        Try
            ' Errors from the helper are swallowed so that finalization is still suppressed.
            ClasCon.Dispose()
        Catch
        End Try
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The explicit interface implementation forwards to the protected Dispose.
    ''' </summary>
    Private Sub Dispose_Tutoring() Implements IDisposable.Dispose
        Dispose()
    End Sub


#Region "Métodos del Objeto"

    ''' <summary>
    ''' Returns False only when the file is found neither as given nor in any search directory.
    ''' Otherwise it returns True without checking whether the project actually loaded.
    ''' </summary>
    Public Function OpenFile(ByVal FileName As String) As Boolean
        If Not My.Computer.FileSystem.FileExists(FileName) Then
            Dim Tmp1 As Integer
            ' The loop keeps going after a match. For example, if plan.x is missing as given but
            ' exists in DirBusqueda(1), FileName becomes that directory plus "\plan.x".
            For Tmp1 = 0 To DirBusqueda.Count - 1
                If My.Computer.FileSystem.FileExists(DirBusqueda(Tmp1) & "\" & NombreFILE(FileName)) Then
                    FileName = DirBusqueda(Tmp1) & "\" & NombreFILE(FileName)
                End If
            Next
            If Not My.Computer.FileSystem.FileExists(FileName) Then
                Return False
            End If
        End If
        ' Lets queued UI messages run before the call is marshalled.
        System.Windows.Forms.Application.DoEvents()

        If FrmPrin.InvokeRequired Then
            Dim MtOBJ As New TmpOpenFile(AddressOf FrmPrin.AbrirPROYECTO)
            FrmPrin.Invoke(MtOBJ, New Object() {FileName})
            ' Returns here so AbrirPROYECTO does not run a second time on the calling thread.
            Return True
        End If

        FrmPrin.AbrirPROYECTO(FileName)
        Return True
    End Function

    ''' <summary>
    ''' Returns False, before any control search, when no window matches: neither FrmPrin nor any of
    ''' its owned forms.
    ''' </summary>
    Public Function AnimateControl(ByVal WinClassNAME As String, ByVal Name() As Object) As Boolean
        Dim AnimeClass As New TutorCLASS.AnimeOBJs
        Dim Tmp1 As Integer
        For Tmp1 = 0 To Name.Length - 1
            AnimeClass.AddControl(Name(Tmp1))
        Next

        If UCase(WinClassNAME) = UCase(FrmPrin.Name) Then
            AnimeClass.Ventana = FrmPrin
        Else
            For Tmp1 = 0 To FrmPrin.OwnedForms.Count - 1
                If UCase(WinClassNAME) = UCase(FrmPrin.OwnedForms(Tmp1).Name) Then
                    AnimeClass.Ventana = FrmPrin.OwnedForms(Tmp1)
                    Exit For
                End If
            Next
        End If

        If IsNothing(AnimeClass.Ventana) Then
            Return False
        End If

        System.Windows.Forms.Application.DoEvents()

        If AnimeClass.Ventana.InvokeRequired Then
            Dim MtOBJ As New TmpFindControls(AddressOf AnimeClass.FindControls)
            AnimeClass.Ventana.Invoke(MtOBJ)
        Else
            AnimeClass.FindControls()
        End If
        Return True
    End Function

    Public Function CloseWIN(ByVal Nombre As String) As Boolean
        System.Windows.Forms.Application.DoEvents()

        If FrmPrin.InvokeRequired Then
            Dim MtOBJ As New TmpTmpCloseWIN(AddressOf TmpCloseWIN)
            ' Invoke returns Object, and the Return converts it to Boolean.
            Return FrmPrin.Invoke(MtOBJ, New Object() {Nombre})
        Else
            Return TmpCloseWIN(Nombre)
        End If
    End Function

    ''' <summary>
    ''' Closes the first owned form whose name matches. FrmPrin itself is never closed here.
    ''' </summary>
    Private Function TmpCloseWIN(ByVal Nombre As String) As Boolean
        Dim Tmp1 As Integer
        For Tmp1 = 0 To FrmPrin.OwnedForms.Count - 1
            If UCase(FrmPrin.OwnedForms(Tmp1).Name) = UCase(Nombre) Then
                FrmPrin.OwnedForms(Tmp1).Close()
                Return True
            End If
        Next
        Return False
    End Function

    Private Function TmpZoomOBJ(ByVal NameObj As String) As Boolean
        ' The name is looked up first in Capas, then by Nombre in Grillas.
        Dim Obj1 As Object = Capas(NameObj)
        If IsNothing(Obj1) Then Obj1 = Enumerable.Range(0, Grillas.Count + 1).Select(Function(G) Grillas(G)).FirstOrDefault(Function(G) LCase(G.Nombre) = LCase(NameObj))
        If IsNothing(Obj1) Then Return False
        ' Bounds become left, top, width and height. For example, LMinX 10 and LMaxX 50 give a
        ' width of 40.
        CentrarVentana(Obj1.LMinX, Obj1.LMinY, Obj1.LMaxX - Obj1.LMinX, Obj1.LMaxY - Obj1.LMinY)
        Redibujar(True, True)
        Return True
    End Function

    Public Function ZoomOBJ(ByVal NameObj As String) As Boolean
        System.Windows.Forms.Application.DoEvents()
        If FrmPrin.InvokeRequired Then
            Dim MtOBJ As New TmpTmpZoomOBJ(AddressOf TmpZoomOBJ)
            Return FrmPrin.Invoke(MtOBJ, New Object() {NameObj})
        Else
            Return TmpZoomOBJ(NameObj)
        End If
    End Function

    Private Function TmpZoomWin(ByVal P1X As Single, ByVal P1Y As Single, ByVal P2X As Single, ByVal P2Y As Single) As Boolean
        Dim P1 As New PointF
        P1.X = P1X
        P1.Y = P1Y
        Dim P2 As New PointF
        P2.X = P2X
        P2.Y = P2Y
        Dim Recta As New RectangleF
        ' Normalizes two corners into one rectangle. For example, (5,8) and (2,3) give X 2, Y 3,
        ' width 3 and height 5.
        If P1.X < P2.X Then
            Recta.X = P1.X
        Else
            Recta.X = P2.X
        End If
        If P1.Y < P2.Y Then
            Recta.Y = P1.Y
        Else
            Recta.Y = P2.Y
        End If
        Recta.Width = Math.Abs(P1.X - P2.X)
        Recta.Height = Math.Abs(P1.Y - P2.Y)
        CentrarVentana(Recta.X, Recta.Y, Recta.Width, Recta.Height)
        Redibujar(True, True)
        ' Returns True even for a zero-size rectangle.
        Return True
    End Function

    Public Function ZoomWin(ByVal P1X As Single, ByVal P1Y As Single, ByVal P2X As Single, ByVal P2Y As Single) As Boolean
        System.Windows.Forms.Application.DoEvents()
        If FrmPrin.InvokeRequired Then
            Dim MtOBJ As New TmpTmpZoomWin(AddressOf TmpZoomWin)
            Return FrmPrin.Invoke(MtOBJ, New Object() {P1X, P1Y, P2X, P2Y})
        Else
            Return TmpZoomWin(P1X, P1Y, P2X, P2Y)
        End If
    End Function

    Private Function TmpEditOBJ(ByVal NameObj As String) As Boolean
        Dim Obj1 As Object = Capas(NameObj)
        If IsNothing(Obj1) Then Obj1 = Enumerable.Range(0, Grillas.Count + 1).Select(Function(G) Grillas(G)).FirstOrDefault(Function(G) LCase(G.Nombre) = LCase(NameObj))
        If IsNothing(Obj1) Then Return False
        ' Only records the object and enables the btConProp button; the view is not redrawn here.
        FrmPrin.ObjEdit = Obj1
        FrmPrin.btConProp.Enabled = True
        Return True
    End Function

    Public Function EditOBJ(ByVal NameObj As String) As Boolean
        System.Windows.Forms.Application.DoEvents()
        If FrmPrin.InvokeRequired Then
            Dim MtOBJ As New TmpTmpEditOBJ(AddressOf TmpEditOBJ)
            Return FrmPrin.Invoke(MtOBJ, New Object() {NameObj})
        Else
            Return TmpEditOBJ(NameObj)
        End If
    End Function

#End Region

End Class
