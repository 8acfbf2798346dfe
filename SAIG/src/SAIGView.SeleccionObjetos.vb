' Organises the layers and grids into a named group tree, redraws a rectangular part of the map,
' and finds the map objects under a point or inside a box. DistArbol rebuilds AgruOBJS from
' scratch on each call and hands each slash-separated path to the recursive DistDIR. ObjetoPunto
' is used by RedibujarSeccion: it returns the hits ordered for redrawing, and RedibujarSeccion
' repaints them layer by layer. The shared helpers rebuild Font and Color values from text in the
' forms Font.ToString and Color.ToString produce, and draw the calibration mark.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports WELTEZO.HazardGrid
Imports System.Runtime.InteropServices
Imports WELTEZO.FileTypes
Imports System.Data.OleDb
Imports System.Math
Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl
    Private u As Integer


    ''' <summary>
    ''' Walks one path such as "Riesgos/Sismo" down from UbiDir, making any missing group on the
    ''' way, and appends CapFin and/or GriFin to the last group. A node with an empty Nombre takes
    ''' the first path segment as its name and the call repeats on it. A matching node with a
    ''' remainder recurses on itself with that remainder. A node whose name differs searches its
    ''' children, or adds an empty child. Trace: a new child gets named "Riesgos", recurses with
    ''' "Sismo", gains a child named "Sismo", and the layer lands there. Names compare
    ''' case-insensitively.
    ''' </summary>
    Private Sub DistDIR(ByRef UbiDir As AsocArbol, ByVal DirecOrg As String, Optional ByRef CapFin As Capa = Nothing, Optional ByRef GriFin As Grilla = Nothing)
        Dim SubDirE As String, SubDirF As String
        Dim ObjSD As Integer

        If InStr(DirecOrg, "/") > 0 Then
            SubDirE = Mid(DirecOrg, 1, InStr(DirecOrg, "/") - 1)
            SubDirF = Mid(DirecOrg, InStr(DirecOrg, "/") + 1)
        Else
            SubDirE = DirecOrg : SubDirF = ""
        End If
        If UbiDir.Nombre = "" Then UbiDir.Nombre = SubDirE : DistDIR(UbiDir, DirecOrg, CapFin, GriFin) : Exit Sub

        If UCase(SubDirE) <> UCase(UbiDir.Nombre) Then
            ' If no child matches, the loop ends with ObjSD one past ConSubGrupos, which is the
            ' test on the next line.
            For ObjSD = 0 To UbiDir.ConSubGrupos
                If UCase(UbiDir.SubGrupos(ObjSD).Nombre) = UCase(SubDirE) Then Exit For
            Next
            If ObjSD > UbiDir.ConSubGrupos Then
                UbiDir.ConSubGrupos += 1 : ObjSD = UbiDir.ConSubGrupos
                ReDim Preserve UbiDir.SubGrupos(ObjSD)
                ' Counters of -1 mean empty lists, so the first append brings them to index 0.
                UbiDir.SubGrupos(ObjSD).ConSubGrupos = -1 : UbiDir.SubGrupos(ObjSD).ConCapas = -1
                UbiDir.SubGrupos(ObjSD).ConGrillas = -1 : UbiDir.SubGrupos(ObjSD).Nombre = ""
            End If
            DistDIR(UbiDir.SubGrupos(ObjSD), DirecOrg, CapFin, GriFin)
        ElseIf UCase(SubDirE) = UCase(UbiDir.Nombre) And SubDirF = "" Then
            If Not IsNothing(CapFin) Then
                UbiDir.ConCapas += 1
                ReDim Preserve UbiDir.Capas(UbiDir.ConCapas)
                UbiDir.Capas(UbiDir.ConCapas) = CapFin
            End If
            If Not IsNothing(GriFin) Then
                UbiDir.ConGrillas += 1
                ReDim Preserve UbiDir.Grillas(UbiDir.ConGrillas)
                UbiDir.Grillas(UbiDir.ConGrillas) = GriFin
            End If
        ElseIf UCase(SubDirE) = UCase(UbiDir.Nombre) And SubDirF <> "" Then
            DistDIR(UbiDir, SubDirF, CapFin, GriFin)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds AgruOBJS from the UbiArbol path of every layer and grid. Items with an empty path
    ''' stay at the root. Otherwise the first path segment picks or creates a top-level subgroup,
    ''' and DistDIR places the item in the rest of the path. Calling it again gives a fresh tree,
    ''' with no duplicates of earlier runs.
    ''' </summary>
    Public Sub DistArbol()
        Dim N As Integer, K As Integer, TempSD As String, NomGru As String
        AgruOBJS.ConCapas = -1 : AgruOBJS.ConGrillas = -1
        AgruOBJS.Nombre = "" : AgruOBJS.ConSubGrupos = -1
        ' Clearing the arrays along with the -1 counters keeps ReDim Preserve from carrying over
        ' entries from an earlier build.
        AgruOBJS.Grillas = Nothing : AgruOBJS.Capas = Nothing
        For N = 0 To Capas.Count
            TempSD = Capas(N).UbiArbol
            If TempSD = "" Then
                AgruOBJS.ConCapas += 1 : ReDim Preserve AgruOBJS.Capas(AgruOBJS.ConCapas)
                AgruOBJS.Capas(AgruOBJS.ConCapas) = Capas(N)
            Else
                'buscando subgrupo en el menu
                If InStr(TempSD, "/") > 0 Then
                    NomGru = Mid(TempSD, 1, InStr(TempSD, "/") - 1)
                Else
                    NomGru = TempSD
                End If
                For K = 0 To AgruOBJS.ConSubGrupos
                    If UCase(AgruOBJS.SubGrupos(K).Nombre) = UCase(NomGru) Then Exit For
                Next
                'agregando subgrupo en el menu
                If K > AgruOBJS.ConSubGrupos Then
                    AgruOBJS.ConSubGrupos += 1 : K = AgruOBJS.ConSubGrupos : ReDim Preserve AgruOBJS.SubGrupos(K)
                    AgruOBJS.SubGrupos(K).ConCapas = -1
                    AgruOBJS.SubGrupos(K).ConGrillas = -1
                    AgruOBJS.SubGrupos(K).Nombre = ""
                    AgruOBJS.SubGrupos(K).ConSubGrupos = -1
                End If
                ' The full path, including the first segment, goes to DistDIR. The new subgroup
                ' has an empty name, so DistDIR names it from that segment before going deeper.
                DistDIR(AgruOBJS.SubGrupos(K), TempSD, Capas(N), Nothing)
            End If
        Next N
        For N = 0 To Grillas.Count
            TempSD = Grillas(N).UbiArbol
            If TempSD = "" Then
                AgruOBJS.ConGrillas += 1 : ReDim Preserve AgruOBJS.Grillas(AgruOBJS.ConGrillas)
                AgruOBJS.Grillas(AgruOBJS.ConGrillas) = Grillas(N)
            Else
                'buscando subgrupo en el menu
                If InStr(TempSD, "/") > 0 Then
                    NomGru = Mid(TempSD, 1, InStr(TempSD, "/") - 1)
                Else
                    NomGru = TempSD
                End If
                For K = 0 To AgruOBJS.ConSubGrupos
                    If UCase(AgruOBJS.SubGrupos(K).Nombre) = UCase(NomGru) Then Exit For
                Next
                'agregando subgrupo en el menu
                If K > AgruOBJS.ConSubGrupos Then
                    AgruOBJS.ConSubGrupos += 1 : K = AgruOBJS.ConSubGrupos : ReDim Preserve AgruOBJS.SubGrupos(K)
                    AgruOBJS.SubGrupos(K).ConCapas = -1
                    AgruOBJS.SubGrupos(K).ConGrillas = -1
                    AgruOBJS.SubGrupos(K).Nombre = ""
                    AgruOBJS.SubGrupos(K).ConSubGrupos = -1
                End If
                DistDIR(AgruOBJS.SubGrupos(K), TempSD, Nothing, Grillas(N))
            End If
        Next N
    End Sub

    ''' <summary>
    ''' Marks the calibration point PCal with a 4-pixel red dot and a white outline, centred on its
    ''' drawing position. Any drawing error is ignored, and the pen and brush are still disposed.
    ''' </summary>
    Protected Shared Sub DibPunCal()
        Dim PenCal As Pen, BrsCal As SolidBrush
        Dim CenX0 As Single, CenY0 As Single
        PenCal = New Pen(Color.White, 1) : BrsCal = New SolidBrush(Color.Red)
        Try
            CenX0 = Geo2DibX(PCal.X) : CenY0 = Geo2DibY(PCal.Y)
            Graficos.FillEllipse(BrsCal, CenX0 - 2, CenY0 - 2, 4, 4)
            Graficos.DrawEllipse(PenCal, CenX0 - 2, CenY0 - 2, 4, 4)
        Catch ex As Exception
        End Try
        PenCal.Dispose() : BrsCal.Dispose()
    End Sub

    ''' <summary>
    ''' Repaints the geographic box X1..X2, Y1..Y2. It converts the box to drawing pixels and clears
    ''' that part to the background colour. It then redraws each object ObjetoPunto finds there, one
    ''' layer at a time in Capas.OrdenRedib order, so later layers paint over earlier ones. The
    ''' calibration mark goes on last, so it is always on top.
    ''' </summary>
    Public Sub RedibujarSeccion(ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, Optional ByVal GuardarCambios As Boolean = False)
        Dim I As Integer, N As Integer
        Dim Br As Brush = New SolidBrush(AreaPlano.BackColor)
        Dim AreaCop As Rectangle
        'redibujar area de la imagen
        AreaCop.X = Geo2DibX(X1) : AreaCop.Y = Geo2DibY(Y2)
        AreaCop.Width = Geo2DibX(X2) - AreaCop.X
        AreaCop.Height = Geo2DibY(Y1) - AreaCop.Y
        AreaPlano.Invalidate(AreaCop)
        Graficos.FillRectangle(Br, AreaCop)
        Br.Dispose()
        'redibujar objetos de la imagen
        Dim ObjVar() As Object, NumObjVar As Integer
        ObjetoPunto(X1, Y1, X2, Y2, ObjVar, NumObjVar)
        For N = 0 To Capas.Count
            For I = 0 To NumObjVar
                If Capas(Capas.OrdenRedib(N)) Is ObjVar(I).CapaPadre Then ObjVar(I).Redibujar()
            Next I
        Next N
        'dibujando punto de calibracion
        DibPunCal() : AreaPlano.Update()
        'guardando cambios
        If GuardarCambios Then ImaResp = AreaPlano.Image.Clone
    End Sub

    ''' <summary>
    ''' Reads the font name and size from text like "Name=Arial, Size=8.25,". Both values must be
    ''' followed by a comma. Trace: with "Name=" at P=1 and the comma at 11, L is 10, so Mid starts
    ''' at 6 and takes 10-5=5 characters, giving "Arial". Negrita adds bold and nothing else.
    ''' </summary>
    Protected Shared Function Str2Font(ByVal Cadena As String, Optional ByVal Negrita As Boolean = False) As Font
        Dim P As Integer, L As Integer
        Dim Fuente As String, Tam As Single, Fue As Font
        P = InStr(1, Cadena, "Name=", CompareMethod.Text) : L = InStr(P, Cadena, ",", CompareMethod.Text) - 1
        Fuente = Mid(Cadena, P + 5, L - (P + 4))
        P = InStr(1, Cadena, "Size=", CompareMethod.Text) : L = InStr(P, Cadena, ",", CompareMethod.Text) - 1
        ' Tam is a Single, so a fractional size such as 8.25 keeps its fraction.
        Tam = ValNum(Mid(Cadena, P + 5, L - (P + 4)))
        If Negrita Then
            Fue = New Font(Fuente, Tam, FontStyle.Bold)
        Else
            Fue = New Font(Fuente, Tam)
        End If
        Return Fue
    End Function


    ''' <summary>
    ''' Turns text back into a Color. Empty text gives black. Text with no "A=" is read as a named
    ''' colour between square brackets, as in "Color [Red]", through Color.FromName. Otherwise A, R
    ''' and G are each read from after their tag up to the next comma, and B is read from after its
    ''' tag to the end. Trace: in "Color [A=255, R=10, G=20, B=30]", A is the text from PosI+2 of
    ''' length LPos-PosI-2, which is "255".
    ''' </summary>
    Protected Shared Function Str2Color(ByVal Cadena As String) As Color
        If Cadena = "" Then Return Color.Black
        Dim R As Integer, G As Integer, B As Integer, A As Integer, PosI As Integer, LPos As Integer
        Dim Color1 As Color
        If InStr(Cadena, "A=", CompareMethod.Text) = 0 Then
            PosI = InStr(Cadena, "[", CompareMethod.Binary) + 1
            LPos = InStr(Cadena, "]") : Cadena = Mid(Cadena, PosI, LPos - PosI)
            Color1 = Drawing.Color.FromName(Cadena)
        Else
            PosI = InStr(Cadena, "A=", CompareMethod.Text)
            LPos = InStr(PosI, Cadena, ",", CompareMethod.Text)
            A = ValNum(Mid(Cadena, PosI + 2, LPos - PosI - 2))
            PosI = InStr(Cadena, "R=", CompareMethod.Text)
            LPos = InStr(PosI, Cadena, ",", CompareMethod.Text)
            R = ValNum(Mid(Cadena, PosI + 2, LPos - PosI - 2))
            PosI = InStr(Cadena, "G=", CompareMethod.Text)
            LPos = InStr(PosI, Cadena, ",", CompareMethod.Text)
            G = ValNum(Mid(Cadena, PosI + 2, LPos - PosI - 2))
            PosI = InStr(Cadena, "B=", CompareMethod.Text)
            B = ValNum(Mid(Cadena, PosI + 2))
            Color1 = Color.FromArgb(A, R, G, B)
        End If
        Return Color1
    End Function

    ''' <summary>
    ''' Gives the drawing box the cursor for the active command held in ComAct, after setting the
    ''' control's own cursor back to default. Commands not listed leave pbAreaGraf's cursor as it
    ''' was.
    ''' </summary>
    Public Sub ActivarCursor()
        Me.Cursor = Cursors.Default
        Select Case ComAct
            Case Comandos.MoverVenta
                pbAreaGraf.Cursor = MovVen
            Case Comandos.ZoomDinamico
                pbAreaGraf.Cursor = CurZoom
            Case Comandos.Seleccion
                pbAreaGraf.Cursor = Cursors.Hand
            Case Comandos.ZoomVentana
                pbAreaGraf.Cursor = Cursors.Cross
            Case Comandos.Ninguno
                pbAreaGraf.Cursor = CurVacio
        End Select
    End Sub

    ''' <summary>
    ''' Collects the map objects at a geographic point, when X1=X2 and Y1=Y2, or otherwise inside a
    ''' box. Results come back through Objetos and TotObj, with TotObj left at -1 when nothing is
    ''' found. Objetos is only resized when something is found. The progress message is set at the
    ''' start and cleared at the end.
    ''' </summary>
    Public Sub ObjetoPunto(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, _
                           ByRef Objetos() As Object, ByRef TotObj As Integer)
        TotObj = -1 'no se tiene ningun objeto dentro del area
        Dim AreaObj() As Single, Existe As Boolean
        Dim CapAct As Capa
        Dim Poli As Capa.PoliLinea
        Dim Circ As Capa.Circulo
        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSAIGTxt13)
        Dim I As Integer, N As Integer
        Dim OrdenObj() As Integer, TemA As Single, TemB As Object
        Dim X As Single, Y As Single, Rad As Single
        Dim MinX As Single, MinY As Single, MaxX As Single, MaxY As Single
        'decidiendo si se buscara un objeto por seleccion puntal o con cuadro
        If X2 = X1 And Y1 = Y2 Then
            X = X1 : Y = Y1
            X1 = Geo2DibX(X1) : Y1 = Geo2DibY(Y1)
            With Capas
                For I = 0 To .Count 'recorriendo capas
                    CapAct = .Item(I)
                    If CapAct.Visible And CapAct.Seleccionable Then
                        'buscando objeto interior mediante punto
                        For N = 0 To CapAct.CapPoliLineas.Count 'recorriendo polilineas
                            Poli = CapAct.CapPoliLineas.Item(N)
                            If Poli.Visible Then
                                MinX = Geo2DibX(Poli.MinX) : MaxX = Geo2DibX(Poli.MaxX)
                                MaxY = Geo2DibY(Poli.MaxY) : MinY = Geo2DibY(Poli.MinY)
                                ' The test runs Y1 between MaxY and MinY because geographic maxima
                                ' map to smaller drawing Y values.
                                Existe = (X1 >= MinX And X1 <= MaxX And Y1 >= MaxY And Y1 <= MinY)
                                If Existe Then 'existe la polilinea
                                    If DentroPolilinea(X, Y, Poli) Then
                                        TotObj += 1
                                        ReDim Preserve Objetos(TotObj), AreaObj(TotObj)
                                        Objetos(TotObj) = Poli
                                        ' Polylines are ranked by their bounding-box area, used as
                                        ' the object's size.
                                        AreaObj(TotObj) = (Poli.MaxX - Poli.MinX) * (Poli.MaxY - Poli.MinY)
                                    End If
                                End If
                            End If
                        Next N 'terminando polilineas
                        'buscando objetos interiores mediante circulos
                        For N = 0 To CapAct.CapCirculos.Count 'recorriendo circulos
                            Circ = CapAct.CapCirculos.Item(N)
                            If Circ.Visible Then
                                MinX = Geo2DibX(Circ.MinX) : MaxX = Geo2DibX(Circ.MaxX)
                                MaxY = Geo2DibY(Circ.MaxY) : MinY = Geo2DibY(Circ.MinY)
                                Existe = (X1 >= MinX And X1 <= MaxX And Y1 >= MaxY And Y1 <= MinY)
                                ' Circles are matched by bounding box alone, with no exact
                                ' distance test. Their size is PI·r², where r is half the box
                                ' width.
                                If Existe Then 'si existe el circulo
                                    TotObj += 1
                                    ReDim Preserve Objetos(TotObj), AreaObj(TotObj)
                                    Objetos(TotObj) = Circ
                                    Rad = (Circ.MaxX - Circ.MinX) / 2
                                    AreaObj(TotObj) = PI * Rad ^ 2
                                End If
                            End If
                        Next N 'terminando circulos
                    End If
                Next I 'terminando capas
            End With
        Else
            'seleccion de objeto mediante cuadro
            With Capas
                For I = 0 To .Count 'recorriendo capas
                    CapAct = .Item(I)
                    ' Box mode only needs the layer to be visible, not selectable, and overlap
                    ' with the box is left to ObjetoVisibleArea.
                    If CapAct.Visible Then
                        'buscando objeto interior mediante punto
                        For N = 0 To CapAct.CapPoliLineas.Count 'recorriendo polilineas
                            Poli = CapAct.CapPoliLineas.Item(N)
                            Existe = ObjetoVisibleArea(Poli.MinX, Poli.MinY, Poli.MaxX, Poli.MaxY,
                                                      X1, Y1, X2, Y2)
                            Existe = Existe And DentroPolilinea(X, Y, Poli)
                            If Poli.Visible And Existe Then
                                TotObj += 1
                                ReDim Preserve Objetos(TotObj), AreaObj(TotObj)
                                Objetos(TotObj) = Poli
                                AreaObj(TotObj) = (Poli.MaxX - Poli.MinX) * (Poli.MaxY - Poli.MinY)
                            End If
                        Next N 'terminando polilineas
                        'buscando objetos interiores mediante circulos
                        For N = 0 To CapAct.CapCirculos.Count 'recorriendo circulos
                            Circ = CapAct.CapCirculos.Item(N)
                            Existe = ObjetoVisibleArea(Circ.MinX, Circ.MinY, Circ.MaxX, Circ.MaxY,
                                                      X1, Y1, X2, Y2)
                            If Circ.Visible And Existe Then 'si existe el circulo
                                TotObj += 1
                                ReDim Preserve Objetos(TotObj), AreaObj(TotObj)
                                Objetos(TotObj) = Circ
                                Rad = (Circ.MaxX - Circ.MinX) / 2
                                AreaObj(TotObj) = PI * Rad ^ 2
                            End If
                        Next N 'terminando circulos
                    End If
                Next I 'terminando capas
            End With
        End If
        'ordenando los objetos segun su tamaño desde el menor al mayor
        With Capas
            ' An exchange sort puts the smallest objects first. A 2×3 polygon (area 6) goes ahead
            ' of a circle of radius 2 (area about 12.57).
            For I = 0 To TotObj
                For N = I + 1 To TotObj
                    If AreaObj(I) > AreaObj(N) Then
                        TemA = AreaObj(I) : TemB = Objetos(I)
                        AreaObj(I) = AreaObj(N) : Objetos(I) = Objetos(N)
                        AreaObj(N) = TemA : Objetos(N) = TemB
                    End If
                Next N
            Next I
            If TotObj >= 0 Then ReDim OrdenObj(TotObj)
            'obteniendo el orden de redibujo de los objetos
            For I = 0 To TotObj
                ' Each object is given the redraw position of its parent layer, found by matching
                ' the layer instance in Capas.
                CapAct = Objetos(I).CapaPadre
                For N = 0 To .Count
                    If .Item(N) Is CapAct Then OrdenObj(I) = ColeccionCapas.OrdenRedib(N) : Exit For
                Next N
            Next I
            ' A second exchange sort then orders the objects by that redraw position, highest
            ' first.
            For I = 0 To TotObj
                For N = I + 1 To TotObj
                    If OrdenObj(I) < OrdenObj(N) Then
                        TemA = OrdenObj(I) : TemB = Objetos(I)
                        OrdenObj(I) = OrdenObj(N) : Objetos(I) = Objetos(N)
                        OrdenObj(N) = CInt(TemA) : Objetos(N) = TemB
                    End If
                Next N
            Next I
        End With
        RaiseEvent MensajeProceso("")
    End Sub

    ''' <summary>
    ''' Checks the cheap bounding box first, in geographic units, and returns False for anything
    ''' outside it. Only then does it read the vertex data through LeerPuntos and pass it, together
    ''' with the box corners, to the overload that does the exact point-in-polygon test.
    ''' </summary>
    Public Shared Function DentroPolilinea(ByVal X As Single, ByVal Y As Single,
                                           ByRef Pol As Capa.PoliLinea) As Boolean
        'primero se verifica que el punto este dentro del cuadro de limites
        If X < Pol.MinX OrElse X > Pol.MaxX Then Return False
        If Y < Pol.MinY OrElse Y > Pol.MaxY Then Return False
        'hay que verificar que el punto este realmente dentro
        Dim Coor() As Integer, Vert() As Double
        Pol.LeerPuntos(Coor, Vert)
        Return DentroPolilinea(X, Y, Coor, Vert, New PointF(Pol.MinX, Pol.MinY), New PointF(Pol.MaxX, Pol.MaxY))
    End Function

End Class
