' Converts between map coordinates and pixels of the shared AreaPlano bitmap, tests whether points
' and boxes fall inside polygons or the view, recentres and rescales the view, redraws the map
' with a scale bar, and records undo snapshots. All of it shares class-level state: Esc is pixels
' per map unit, OrigX is the map X at the left edge, OrigY is the map Y at the bottom edge, and
' AltoGraf/AnchoGraf hold the bitmap size that VerificarArea sets when it replaces the bitmap.
' CentrarVentana only changes Esc and the origin and sets BoolSaveUndo. The next Redibujar then
' calls GuardaUndo, repaints, copies the image into ImaResp and stores the visible map rectangle
' in AreaVis. Regenerar compares that stored rectangle against the current view to detect a
' change. Undo snapshots are written to a temporary file and located through offsets kept in
' Undos.
Imports System.Drawing.Imaging
Imports WELTEZO_Aplicaciones.FuncionesCapas
Imports WELTEZO_Aplicaciones.ManejoFiles
Imports Crisis20.Geometria
Imports WELTEZO_Aplicaciones.ClasesDeSeguridad
Imports System.io

Partial Public Class SAIGView

    Inherits System.Windows.Forms.UserControl


    '-------------*Variables miembro

    'Memorizan estados usados por las funciones: "Desbloquear" y "Bloquear" vistas
    'Zoom Máximo y Mínimo
    '---Variables de control para la funcion de VueltaAtras (Undo)

    'Colecciones

    'Objetos Graficos

    'Edscala del Mapa

    'Tamaño de la Imagen

    'Información espacial

    'Eventos

    Public Shared Function DentroPolilinea(ByVal X As Single, ByVal Y As Single, ByVal Partes() As Integer, ByVal Puntos() As Double, ByVal PMax As PointF, ByVal PMin As PointF) As Boolean
        'Verificar si las cordenadas dadas en pantalla pertenecen a una polilinea
        Dim PosPunt As PointF = New PointF(X, Y)
        ' Each part is tested two ways, by counting ray crossings (J) and by summing turning
        ' angles (Temp2). The first part that passes either test returns True. Pressing Escape
        ' during the scan returns False.
        Dim CoordP() As PointF
        Dim PMenAct As PointF = New PointF(X, Y)
        Dim I, J, Z As Integer
        Dim K As Integer
        Dim Temp As Integer
        Dim Temp2 As Double

        'Verificar consistencia
        If Partes.Length < 1 Then Return False
        ' Fewer than two doubles means not even one vertex, so there is nothing to enclose the
        ' point.
        If Puntos.Length < 2 Then Return False

        'Variables de control y calculo de la máxima distancia que debe existir entre los puntos
        Dim vDistAux As Double
        ' This is a squared distance, so it compares directly with vDistAux. Example: with a box
        ' of 1000 by 500, MaxDist is 1² + 0.5² = 1.25, so kept vertices lie at least about 1.118
        ' units apart.
        Dim MaxDist As Double = (((PMax.X - PMin.X) / 1000) ^ 2) + (((PMax.Y - PMin.Y) / 1000) ^ 2)

        'Variables de control
        Dim NumPart As Integer = (Puntos.Length / 2) - 1
        ' A sentinel equal to the vertex count is appended so each part ends one before the next
        ' start. Example: 10 doubles are 5 vertices, so {0, 3} becomes {0, 3, 5} and the parts
        ' cover 0..2 and 3..4. Partes is ByVal and ReDim Preserve builds a new array, so the
        ' caller's array keeps its length.
        ReDim Preserve Partes(0 To (Partes.Length))
        Partes(Partes.Length - 1) = NumPart + 1
        'Verificar cada una de las partes
        For I = 0 To Partes.Length - 2
            Temp = Partes(I)
            ' Z is the index of the part's last vertex.
            Z = Partes(I + 1) - 1
            'Definir arreglos a utilizar
            K = Z - Temp
            ' CoordP is sized for every vertex of the part and trimmed after thinning.
            ReDim CoordP(0 To K)
            J = 0
            K = 0
            'Obtensión de coordenadas
            For Temp = Temp To Z
                CoordP(K).X = Puntos((2 * Temp))
                CoordP(K).Y = Puntos((2 * Temp + 1))
                ' The first and last vertices are always kept. A skipped vertex leaves K
                ' unchanged, so the next vertex overwrites that slot.
                If Temp < Z And K > 0 Then
                    vDistAux = (CoordP(K).X - CoordP(K - 1).X) ^ 2 + (CoordP(K).Y - CoordP(K - 1).Y) ^ 2
                    If vDistAux < MaxDist Then Continue For 'No se toman puntos a menos de 'MaxDist'
                End If
                ' The part's first vertex only seeds PosPunt; no edge exists yet.
                If Temp = Partes(I) Then
                    PosPunt = CoordP(K)
                Else
                    'Intersección con la parte super//ior de la poli
                    If PMenAct.Y > Math.Min(PosPunt.Y, CoordP(K).Y) AndAlso PMenAct.Y <= Math.Max(PosPunt.Y, CoordP(K).Y) AndAlso PMenAct.X <= Math.Max(PosPunt.X, CoordP(K).X) AndAlso PMenAct.Y <> CoordP(K).Y Then
                        ' The guard makes the edge's end Y values differ, so this division never
                        ' divides by zero. x_inter is where the edge meets the horizontal line
                        ' through the point. An odd number of edges lying at or right of the point
                        ' means the point is inside.
                        Dim x_inter As Double = (PMenAct.Y - PosPunt.Y) * (CoordP(K).X - PosPunt.X) / (CoordP(K).Y - PosPunt.Y) + PosPunt.X
                        If PMenAct.X = CoordP(K).X Or PMenAct.X <= x_inter Then
                            J = J + 1
                        End If
                    End If
                    PosPunt = CoordP(K)
                End If
                ' Escape is polled only when Intervalo(2) reports true, and it aborts the whole
                ' test.
                If Intervalo(2) Then If KeyStatus(Keys.Escape) Then Return False
                K = K + 1
            Next
            ' After the loop, K is one past the last stored vertex, so stepping back gives the
            ' upper bound for trimming.
            K = K - 1
            'Dimensionar Area a Utilizar
            ReDim Preserve CoordP(0 To K)
            'Sumatoria de los ángulos
            Temp2 = 0
            For Temp = 0 To CoordP.Length - 1
                ' The last vertex pairs with the first, which closes the ring around the point.
                If Temp = CoordP.Length - 1 Then Z = 0 Else Z = Temp + 1
                Temp2 = Temp2 + CalAngGirado(PMenAct, CoordP(Temp), CoordP(Z))
            Next
            ' Signed by the turn direction, the angles between consecutive vertices in ring order
            ' add up to ±2π when the point is enclosed. A result rounding below 0.0001 counts as
            ' inside.
            Temp2 = Math.Abs(((2) * Math.PI) - Math.Abs(Temp2))
            Dim Estado1, Estado2 As Boolean
            ' Estado1 is the angle-sum test and Estado2 is the odd crossing count.
            Estado1 = CSng(Math.Round(Temp2, 5)) < 0.0001
            Estado2 = Not ((J Mod 2) = 0)
            If Estado1 And NumPart <= 5 Then
                Return True
            End If
            ' A part passing neither test falls through to the next part.
            If Estado1 Or Estado2 Then
                Return True
            End If
        Next
        ' No part enclosed the point.
        Return False
    End Function
    ''' <summary>
    ''' Works on boxes already in the same units. The object box is expanded into corners ordered
    ''' (min, min), (max, min), (max, max), (min, max), with row 0 holding X and row 1 holding Y.
    ''' The box is visible if it covers the window, has a corner inside the window, or crosses the
    ''' window along one axis. All comparisons are inclusive, so boxes that only touch count as
    ''' visible.
    ''' </summary>
    Protected Shared Function ObjetoVisibleArea(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single, ByVal BX1 As Single, ByVal BY1 As Single, ByVal BX2 As Single, ByVal BY2 As Single) As Boolean
        Dim CooObjeto(1, 3) As Single
        Dim PosA As Integer
        Dim Visible As Boolean

        ' Whatever order X1/X2 and Y1/Y2 arrive in, corner 0 takes the smaller of each.
        If X2 < X1 Then
            CooObjeto(0, 0) = X2
        Else
            CooObjeto(0, 0) = X1
        End If

        If Y2 < Y1 Then
            CooObjeto(1, 0) = Y2
        Else
            CooObjeto(1, 0) = Y1
        End If

        ' The other corners are built from corner 0 plus the absolute extents.
        CooObjeto(0, 1) = CooObjeto(0, 0) + Math.Abs((X2 - X1))
        CooObjeto(1, 1) = CooObjeto(1, 0)

        CooObjeto(0, 2) = CooObjeto(0, 1)
        CooObjeto(1, 2) = CooObjeto(1, 1) + Math.Abs((Y2 - Y1))

        CooObjeto(0, 3) = CooObjeto(0, 0)
        CooObjeto(1, 3) = CooObjeto(1, 2)

        'Invertir cordenadas "x" si es que es necesario
        Dim SwapC As Single
        ' The window bounds are swapped into min/max order the same way, so the later tests can
        ' rely on BX1 <= BX2 and BY1 <= BY2.
        If BX2 < BX1 Then
            SwapC = BX1
            BX1 = BX2
            BX2 = SwapC
        End If

        'Invertir cordenadas "y" si es que es necesario
        If BY2 < BY1 Then
            SwapC = BY1
            BY1 = BY2
            BY2 = SwapC
        End If

        Visible = False

        'El objeto abarca la región de vision (Esquina superior izdq.)
        Visible = CooObjeto(0, 0) <= BX1 And CooObjeto(1, 0) <= BY1
        Visible = Visible And CooObjeto(0, 2) >= BX2 And CooObjeto(1, 2) >= BY2
        If Visible Then Return True

        ' The object is visible if any of its four corners lies inside or on the window border.
        For PosA = 0 To 3
            If CooObjeto(0, PosA) >= BX1 And CooObjeto(0, PosA) <= BX2 Then
                If CooObjeto(1, PosA) >= BY1 And CooObjeto(1, PosA) <= BY2 Then
                    Return True
                End If
            End If
        Next PosA

        'Las coordenadas Y0 y Y1 abarcan la coordeadas Y en Y1 y Y2
        If CooObjeto(1, 0) <= BY1 And CooObjeto(1, 2) >= BY2 Then
            ' If the object spans the window vertically, corner 0 (min X) or corner 2 (max X)
            ' inside the window's X range means overlap. Example: object (0,0)-(10,10) and window
            ' (10,5)-(20,8) match here through corner 2 at X = 10.
            For PosA = 0 To 2 Step 2
                If CooObjeto(0, PosA) >= BX1 And CooObjeto(0, PosA) <= BX2 Then
                    Return True
                End If
            Next
        End If

        'Las cordenadas X0 y X1 abarcan la cordenada X1 y X2
        If CooObjeto(0, 3) <= BX1 And CooObjeto(0, 1) >= BX2 Then
            ' This is the horizontal counterpart, checking the min Y and max Y corners against the
            ' window's Y range.
            For PosA = 0 To 2 Step 2
                If CooObjeto(1, PosA) >= BY1 And CooObjeto(1, PosA) <= BY2 Then
                    Return True
                End If
            Next
        End If
        ' Reaching here means no case matched, and Visible is still False.
        Return Visible
    End Function
    ''' <summary>
    ''' Same test as ObjetoVisibleArea, but the box is given in map coordinates and the window is
    ''' the bitmap, from 0 to AnchoGraf and from 0 to AltoGraf.
    ''' </summary>
    Protected Shared Function ObjetoVisible(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As Boolean

        Dim CooObjeto(1, 3) As Single
        Dim PosA As Integer
        Dim Visible As Boolean

        ' Geo2DibY flips the axis, so a map box's Y order reverses in pixels; the min/max
        ' normalisation below handles that.
        X1 = Geo2DibX(X1)
        Y1 = Geo2DibY(Y1)
        X2 = Geo2DibX(X2)
        Y2 = Geo2DibY(Y2)

        If X2 < X1 Then
            CooObjeto(0, 0) = X2
        Else
            CooObjeto(0, 0) = X1
        End If

        If Y2 < Y1 Then
            CooObjeto(1, 0) = Y2
        Else
            CooObjeto(1, 0) = Y1
        End If

        CooObjeto(0, 1) = CooObjeto(0, 0) + Math.Abs((X2 - X1))
        CooObjeto(1, 1) = CooObjeto(1, 0)

        CooObjeto(0, 2) = CooObjeto(0, 1)
        CooObjeto(1, 2) = CooObjeto(1, 1) + Math.Abs((Y2 - Y1))

        CooObjeto(0, 3) = CooObjeto(0, 0)
        CooObjeto(1, 3) = CooObjeto(1, 2)
        Visible = False

        'El objeto abarca la región de vision (Esquina superior izdq.)
        Visible = CooObjeto(0, 0) <= 0 And CooObjeto(1, 0) <= 0
        Visible = Visible And CooObjeto(0, 2) >= AnchoGraf And CooObjeto(1, 2) >= AltoGraf
        If Visible Then Return True

        For PosA = 0 To 3
            If CooObjeto(0, PosA) >= 0 And CooObjeto(0, PosA) <= AnchoGraf Then
                If CooObjeto(1, PosA) >= 0 And CooObjeto(1, PosA) <= AltoGraf Then
                    Return True
                End If
            End If
        Next PosA

        'Las coordenadas Y0 y Y1 abarcan la coordeadas Y en Y1 y Y2
        If CooObjeto(1, 0) <= 0 And CooObjeto(1, 2) >= AltoGraf Then
            For PosA = 0 To 2 Step 2
                If CooObjeto(0, PosA) >= 0 And CooObjeto(0, PosA) <= AnchoGraf Then
                    Return True
                End If
            Next
        End If

        'Las cordenadas X0 y X1 abarcan la cordenada X1 y X2
        If CooObjeto(0, 3) <= 0 And CooObjeto(0, 1) >= AnchoGraf Then
            For PosA = 0 To 2 Step 2
                If CooObjeto(1, PosA) >= 0 And CooObjeto(1, PosA) <= AltoGraf Then
                    Return True
                End If
            Next
        End If
        Return Visible
    End Function

    ''' <summary>
    ''' Same test as ObjetoVisible, for a box already in pixel coordinates, so no conversion is
    ''' done.
    ''' </summary>
    Protected Shared Function ObjetoVisiblePantalla(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single) As Boolean
        Dim CooObjeto(1, 3) As Single
        Dim PosA As Integer
        Dim Visible As Boolean
        If X2 < X1 Then
            CooObjeto(0, 0) = X2
        Else
            CooObjeto(0, 0) = X1
        End If

        If Y2 < Y1 Then
            CooObjeto(1, 0) = Y2
        Else
            CooObjeto(1, 0) = Y1
        End If

        CooObjeto(0, 1) = CooObjeto(0, 0) + Math.Abs((X2 - X1))
        CooObjeto(1, 1) = CooObjeto(1, 0)

        CooObjeto(0, 2) = CooObjeto(0, 1)
        CooObjeto(1, 2) = CooObjeto(1, 1) + Math.Abs((Y2 - Y1))

        CooObjeto(0, 3) = CooObjeto(0, 0)
        CooObjeto(1, 3) = CooObjeto(1, 2)
        Visible = False

        'El objeto abarca la región de vision (Esquina superior izdq.)
        Visible = CooObjeto(0, 0) <= 0 And CooObjeto(1, 0) <= 0
        Visible = Visible And CooObjeto(0, 2) >= AnchoGraf And CooObjeto(1, 2) >= AltoGraf
        If Visible Then Return True

        For PosA = 0 To 3
            If CooObjeto(0, PosA) >= 0 And CooObjeto(0, PosA) <= AnchoGraf Then
                If CooObjeto(1, PosA) >= 0 And CooObjeto(1, PosA) <= AltoGraf Then
                    Return True
                End If
            End If
        Next PosA

        'Las coordenadas Y0 y Y1 abarcan la coordeadas Y en Y1 y Y2
        If CooObjeto(1, 0) <= 0 And CooObjeto(1, 2) >= AltoGraf Then
            For PosA = 0 To 2 Step 2
                If CooObjeto(0, PosA) >= 0 And CooObjeto(0, PosA) <= AnchoGraf Then
                    Return True
                End If
            Next
        End If

        'Las cordenadas X0 y X1 abarcan la cordenada X1 y X2
        If CooObjeto(0, 3) <= 0 And CooObjeto(0, 1) >= AnchoGraf Then
            For PosA = 0 To 2 Step 2
                If CooObjeto(1, PosA) >= 0 And CooObjeto(1, PosA) <= AltoGraf Then
                    Return True
                End If
            Next
        End If

        Return Visible
    End Function
    ''' <summary>
    ''' Zooms and pans so the rectangle spanned by two map points fills the view, then marks the
    ''' change for undo. It does not redraw.
    ''' </summary>
    Public Shared Sub CentrarVentana(ByVal P1 As PointF, ByVal P2 As PointF)
        'Centra la ventana
        Dim Ancho As Single
        Dim Alto As Single

        'Calcular posiciones del punto inferior derecho
        Ancho = P1.X - P2.X
        Alto = P1.Y - P2.Y

        Dim X2, Y2, CDX, CDY, Esc2 As Double
        Dim CVX, CVY As Double
        Dim CGX, CGY As Single
        ' CGX/CGY become the rectangle's min corner, and Ancho/Alto are made positive.
        If Ancho > 0 Then
            CGX = P2.X
        Else
            CGX = P1.X
            Ancho = -1 * Ancho
        End If
        If Alto > 0 Then
            CGY = P2.Y
        Else
            CGY = P1.Y
            Alto = -1 * Alto
        End If
        ' Both differences reduce to size times the current Esc, which gives the rectangle's size
        ' in pixels.
        X2 = (Geo2DibX(Ancho) - Geo2DibX(0))
        Y2 = (Geo2DibY(0) - Geo2DibY(Alto))
        Esc2 = X2 / AnchoGraf
        If Esc2 < Y2 / AltoGraf Then Esc2 = Y2 / AltoGraf
        ' The larger pixel-to-view ratio decides the zoom, so the whole rectangle fits. Example: a
        ' 800×600 view at Esc 2 and a 1000×300 rectangle give ratios 2.5 and 1. Esc becomes 0.8,
        ' and the rectangle becomes 800×240 px.
        Esc /= Esc2
        If Esc > ZMax Then Esc = ZMax
        If Esc < ZMin Then Esc = ZMin

        ' These are the view's width and height in map units at the new Esc; in the example above,
        ' 1000 by 750.
        X2 = Math.Abs(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
        Y2 = Math.Abs(Dib2GeoY(AltoGraf) - Dib2GeoY(0))

        CDX = CGX + Ancho / 2
        CDY = Alto / 2 + CGY

        ' The view centre comes from OrigX being the left edge and OrigY the bottom edge.
        CVX = OrigX + X2 / 2
        CVY = OrigY + Y2 / 2

        ' Shifting the origin by the gap between the two centres puts the rectangle's centre in
        ' the middle of the view.
        OrigX = OrigX - (CVX - CDX)
        OrigY = OrigY - (CVY - CDY)

        ' BoolSaveUndo makes the next Redibujar call GuardaUndo before drawing.
        CamCONF = True
        BoolSaveUndo = True

    End Sub
    ''' <summary>
    ''' Same as the two-point overload, with X,Y taken as the rectangle's min corner. Ancho and Alto
    ''' are used as given, with no sign correction.
    ''' </summary>
    Public Shared Sub CentrarVentana(ByVal X As Double, ByVal Y As Double, ByVal Ancho As Double, ByVal Alto As Double)
        'Centra la ventana
        'Calcular posiciones del punto inferior derecho

        Dim X2, Y2, CDX, CDY, Esc2 As Double
        Dim CGX, CGY As Double
        X2 = (Geo2DibX(Ancho) - Geo2DibX(0))
        Y2 = (Geo2DibY(0) - Geo2DibY(Alto))
        Esc2 = X2 / AnchoGraf
        If Esc2 < Y2 / AltoGraf Then Esc2 = Y2 / AltoGraf
        Esc /= Esc2
        If Esc > ZMax Then Esc = ZMax
        If Esc < ZMin Then Esc = ZMin

        X2 = Math.Abs(Dib2GeoX(AnchoGraf) - Dib2GeoX(0))
        Y2 = Math.Abs(Dib2GeoY(AltoGraf) - Dib2GeoY(0))

        CDX = X + Ancho / 2
        CDY = Y + Alto / 2

        CGX = OrigX + X2 / 2
        CGY = OrigY + Y2 / 2

        OrigX = OrigX - (CGX - CDX)
        OrigY = OrigY - (CGY - CDY)

        CamCONF = True
        BoolSaveUndo = True
    End Sub
    ''' <summary>
    ''' Matches the drawing surface to the picture box's current client size. A zero width or height
    ''' keeps the old bitmap.
    ''' </summary>
    Public Sub VerificarArea()
        Dim DiarioImagen As PictureBox
        DiarioImagen = SAIGView.AreaPlano

        AltoGraf = DiarioImagen.ClientSize.Height
        AnchoGraf = DiarioImagen.ClientSize.Width


        If AltoGraf > 0 And AnchoGraf > 0 Then
            Dim ImagenAnt As Image = DiarioImagen.Image
            Dim GraficosAnt As Graphics = Graficos
            ' The new bitmap and Graphics are installed before the old ones are disposed, so the
            ' picture box never holds a disposed image.
            DiarioImagen.Image = New Bitmap(AnchoGraf, AltoGraf, PixelFormat.Format24bppRgb)
            Graficos = Graphics.FromImage(DiarioImagen.Image)
            If GraficosAnt IsNot Nothing Then GraficosAnt.Dispose()
            If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
            Graficos.Clear(DiarioImagen.BackColor)
        End If
        ' VentVal is set True even when the size was zero; Redibujar clears it.
        VentVal = True

    End Sub

    ''' <summary>
    ''' Full redraw that also raises CambioVentana when the visible map rectangle differs from the
    ''' last one Redibujar stored.
    ''' </summary>
    Public Sub Regenerar()

        CancelRedraw = False
        ' Redibujar draws its cursor lines at these positions, and -1 keeps the lines just outside
        ' the bitmap.
        LastMousePosY = -1
        LastMousePosX = -1

        AreaPlano.Enabled = False

        ' This must be computed before Redibujar, because Redibujar overwrites AreaVis with the
        ' new rectangle.
        Dim QTotalCalc As RectangleF
        QTotalCalc.X = Dib2GeoX(0)
        QTotalCalc.Y = Dib2GeoY(AreaPlano.ClientSize.Height)
        QTotalCalc.Width = Dib2GeoX(AreaPlano.ClientSize.Width) - QTotalCalc.X
        QTotalCalc.Height = Dib2GeoY(0) - QTotalCalc.Y

        Dim CambioEscala As Boolean = Not (QTotalCalc.X = AreaVis.X) Or Not (QTotalCalc.Y = AreaVis.Y) Or Not (QTotalCalc.Width = AreaVis.Width) Or Not (QTotalCalc.Height = AreaVis.Height)
        Redibujar()
        RedCoord(Nothing)
        DibPunCal()

        If CambioEscala Then RaiseEvent CambioVentana()

        AreaPlano.Enabled = True


    End Sub
    ''' <summary>
    ''' ImaResp is set to a copy of the blank image, matching what Redibujar stores after drawing.
    ''' </summary>
    Public Sub Borrar()
        Graficos.Clear(AreaPlano.BackColor)
        ImaResp = AreaPlano.Image.Clone
        AreaPlano.Refresh()
    End Sub


    ''' <summary>
    ''' Redraws grids, layers and the scale bar onto the shared Graphics, then snapshots the image,
    ''' draws the cursor and stores the visible map rectangle in AreaVis.
    ''' </summary>
    Public Shared Sub Redibujar(Optional ByVal IcluirGrillas As Boolean = True, Optional ByVal IcluirEscala As Boolean = True, Optional ByVal IncluirVisAerea As Boolean = True)
        Dim brush As System.Drawing.Brush = System.Drawing.Brushes.White
        Dim BrushT As System.Drawing.Brush = System.Drawing.Brushes.Black

        Dim FontEscala As New Font("Arial", 8)
        Dim SizeMarca As New SizeF

        Dim EscalaBarra() As Single = {1, 2, 2.5, 5, 7.5}
        Dim DistanciaEscala As Double
        Dim LargoBarra As Long
        Dim PosA, PosB, PosR As Integer

        'Revisar si se permite redimensionar
        CancelRedraw = False
        ' The font is created before these guards, so each early exit must dispose it.
        If Not ActivarREDIB Then
            FontEscala.Dispose()
            Exit Sub
        End If
        If NoRedibujar Then
            FontEscala.Dispose()
            Exit Sub
        End If

        VentVal = False

        ' A pending view change from CentrarVentana is saved as an undo entry before the bitmap is
        ' repainted.
        If BoolSaveUndo Then GuardaUndo()
        BoolSaveUndo = False

        ' These settings apply to whichever thread calls Redibujar, usually the UI thread.
        Dim t1 As Threading.Thread
        t1 = Threading.Thread.CurrentThread
        t1.IsBackground = False
        t1.Priority = Threading.ThreadPriority.Normal

        RaiseEvent MensajeProceso(My.Resources.ContRes.ContSAIGTxt14)

        Graficos.Clear(AreaPlano.BackColor)
        EnVisDinamica = False
        AreaPlano.Enabled = False
        ' Grids are drawn first, then layers over them, then the grids' RedibIso output over the
        ' layers.
        If IcluirGrillas Then Grillas.Redibujar()
        Capas.Redibujar()
        If IcluirGrillas Then
            ' The loop runs from 0 to Count inclusive, the same indexing GuardaUndo uses for Capas
            ' and Grillas.
            For PosA = 0 To Grillas.Count
                Grillas.Item(PosA).RedibIso()
            Next
        End If
        CronosActual(True)
        If IcluirEscala Then
            'Grafica los separadores (2)
            If TipEsc = EscPlano.Grados Then
                ' DistanciaEscala is pixels per map unit. In Grados mode it is divided by 111120
                ' before the candidates are sized.
                DistanciaEscala = ((Geo2DibX(1) - Geo2DibX(0)) / 111120)
            Else
                DistanciaEscala = (Geo2DibX(1) - Geo2DibX(0))
            End If

            ' Candidates run from 7.5×10^8 down to 1, and the first one shorter than 60 px is
            ' drawn, which is the largest such length. If even 1 unit is 60 px or more, no bar is
            ' drawn.
            For PosB = 8 To 0 Step -1
                For PosA = UBound(EscalaBarra) To 0 Step -1
                    ' LargoBarra is scaled to pixels and only then rounded to whole pixels. Example:
                    ' at 0.01 px per metre, 5 × 10^3 gives 5000 m and 50 px. That is the first
                    ' candidate under 60 px, since 7500 m would give 75 px. The labels then read
                    ' 0, 5 and "10 Km".
                    LargoBarra = (10 ^ PosB) * EscalaBarra(PosA) * DistanciaEscala 'LargoBarra = Distancia en pixeles para la barra
                    If LargoBarra < 60 Then
                        SizeMarca = Graficos.MeasureString("999", FontEscala) '+2
                        ' The white box behind the bar fits two bar segments plus margins, and it
                        ' is anchored 20 px from the right edge and above the bottom edge.
                        Graficos.FillRectangle(brush, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 23) - 2, AreaPlano.ClientSize.Height - 28 - SizeMarca.Height, ((2 * LargoBarra) + 22), 21 + SizeMarca.Height)
                        Graficos.DrawRectangle(Pens.Black, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 23) - 2, AreaPlano.ClientSize.Height - 28 - SizeMarca.Height, ((2 * LargoBarra) + 22), 21 + SizeMarca.Height)
                        Using FontNota As New Font("Arial", 7)
                            Graficos.DrawString(My.Resources.ContRes.ContSAIGTxt15, FontNota, BrushT, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 23), AreaPlano.ClientSize.Height - 26 + 7)
                        End Using
                        ' The right segment is filled black and the left one white. Tick lines
                        ' mark 0, one segment and two segments.
                        Graficos.FillRectangle(BrushT, AreaPlano.ClientSize.Width - (LargoBarra + 20), AreaPlano.ClientSize.Height - 26, LargoBarra, 6)
                        Graficos.FillRectangle(brush, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 20), AreaPlano.ClientSize.Height - 26, LargoBarra, 6)
                        Graficos.DrawLine(Pens.Black, AreaPlano.ClientSize.Width - (LargoBarra + 20), AreaPlano.ClientSize.Height - 26, AreaPlano.ClientSize.Width - (LargoBarra + 20), AreaPlano.ClientSize.Height - 28)
                        Graficos.DrawLine(Pens.Black, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 20), AreaPlano.ClientSize.Height - 26, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 20), AreaPlano.ClientSize.Height - 28)
                        Graficos.DrawLine(Pens.Black, AreaPlano.ClientSize.Width - 20, AreaPlano.ClientSize.Height - 26, AreaPlano.ClientSize.Width - 20, AreaPlano.ClientSize.Height - 28)
                        Graficos.DrawRectangle(Pens.Black, AreaPlano.ClientSize.Width - ((2 * LargoBarra) + 20), AreaPlano.ClientSize.Height - 26, (2 * LargoBarra), 6)
                        ' DistanciaEscala is reused here for the label value. This is safe only
                        ' because the loop exits right after.
                        DistanciaEscala = (10 ^ PosB) * EscalaBarra(PosA)
                        'Marcar la escala
                        Dim Etiq As String
                        If DistanciaEscala >= 1000 Then
                            DistanciaEscala = DistanciaEscala / 1000
                            Etiq = " Km"
                        Else
                            DistanciaEscala = DistanciaEscala
                            Etiq = " m"
                        End If
                        Dim EtRot As String
                        For PosR = 0 To 2
                            If PosR = 2 Then
                                EtRot = (DistanciaEscala * PosR) & Etiq
                            Else
                                EtRot = DistanciaEscala * PosR
                            End If
                            SizeMarca = Graficos.MeasureString(EtRot, FontEscala)
                            Graficos.DrawString(EtRot, FontEscala, BrushT, AreaPlano.ClientSize.Width - (((2 * LargoBarra) + 20) - ((PosR) * LargoBarra)) - (SizeMarca.Width / 2), AreaPlano.ClientSize.Height - 28 - SizeMarca.Height)
                        Next
                        Exit For
                    End If
                Next PosA
                ' PosA ends at -1 only when the inner loop ran out without a candidate, so any
                ' other value means the bar was drawn.
                If PosA <> -1 Then Exit For
            Next PosB
        End If

        AreaPlano.Refresh()
        ' The copy is taken before the cursor box and crosshair are drawn, so ImaResp never
        ' contains them.
        ImaResp = AreaPlano.Image.Clone

        DibPunCal()
        AnchoImag = AreaPlano.Image.Width
        AltoImag = AreaPlano.Image.Height
        If ComAct = Comandos.Ninguno Then
            Dim Cuadro As Rectangle = New Rectangle(LastMousePosX - CurMir / 2, LastMousePosY - CurMir / 2, CurMir, CurMir)
            Graficos.DrawRectangle(PenCur, Cuadro)
            Graficos.DrawLine(PenCur, 0, LastMousePosY, AreaPlano.ClientSize.Width, LastMousePosY)
            Graficos.DrawLine(PenCur, LastMousePosX, 0, LastMousePosX, AreaPlano.ClientSize.Height)
            AreaPlano.Refresh()
        End If

        ' These are the map coordinates of the bitmap's bottom-left corner and its extent.
        ' Regenerar compares against them.
        AreaVis.X = Dib2GeoX(0)
        AreaVis.Y = Dib2GeoY(AreaPlano.ClientSize.Height)
        AreaVis.Width = Dib2GeoX(AreaPlano.ClientSize.Width) - (AreaVis.X)
        AreaVis.Height = Dib2GeoY(0) - (AreaVis.Y)
        If Not IsNothing(VistaAerea) And IncluirVisAerea Then VistaAerea.RedibujarSeccionAerea()

        RaiseEvent MensajeProceso("")
        RaiseEvent Avance(100)
        AreaPlano.Enabled = True
        t1.Priority = Threading.ThreadPriority.Normal
        t1 = Nothing
        FontEscala.Dispose()
        RaiseEvent CambioVentana()
    End Sub
    ''' <summary>
    ''' Pixel X to map X. When Esc is 0 the value passes through unchanged.
    ''' </summary>
    Public Shared Function Dib2GeoX(ByVal CoordX As Single) As Double


        If Esc = 0 Then Return CoordX

        Return (CoordX / Esc) + OrigX


    End Function
    ''' <summary>
    ''' Pixel rows grow downward, so Y is measured from the bottom. Example: AltoGraf 600, Esc 2 and
    ''' OrigY 100 map pixel 600 to 100 and pixel 0 to 400.
    ''' </summary>
    Public Shared Function Dib2GeoY(ByVal CoordY As Single) As Double
        If Esc = 0 Then Return CoordY
        Return ((AltoGraf - CoordY) / Esc + OrigY)
    End Function
    ''' <summary>
    ''' This is the inverse of Dib2GeoX. There is no zero guard, so Esc = 0 sends every X to pixel
    ''' 0.
    ''' </summary>
    Public Shared Function Geo2DibX(ByVal CoordX As Double) As Double
        Return ((CoordX - OrigX) * Esc)
    End Function
    ''' <summary>
    ''' This is the inverse of Dib2GeoY: AltoGraf − ((AltoGraf − y)/Esc)·Esc gives back y.
    ''' </summary>
    Public Shared Function Geo2DibY(ByVal CoordY As Double) As Double
        Return (AltoGraf - ((CoordY - OrigY) * Esc))
    End Function
    ''' <summary>
    ''' Empties the history and stores the current state as entry 0, unless CancelUndo blocks
    ''' GuardaUndo, in which case the history stays empty.
    ''' </summary>
    Public Sub DelUndo()
        PosUnd = -1
        ReDim Undos(0 To -1)
        GuardaUndo()
    End Sub
    Public Shared Sub GuardaUndo()
        If CancelUndo Then Exit Sub 'Permite bloquear la accion de GuardarUndo
        PosUnd = PosUnd + 1
        ' Resizing to end at PosUnd drops any entries past it that were kept for redo.
        ReDim Preserve Undos(0 To PosUnd)
        Undos(PosUnd).NumCap = Capas.Count
        Undos(PosUnd).NumGrid = Grillas.Count

        ' Arrays are sized 0 To Count, one slot per index the loops below visit.
        ReDim Undos(PosUnd).IDCap(0 To Capas.Count)
        ReDim Undos(PosUnd).IniFileCap(0 To Capas.Count)

        ReDim Undos(PosUnd).IDGrid(0 To Grillas.Count)
        ReDim Undos(PosUnd).IniFileGrid(0 To Grillas.Count)

        'Guardar propiedades espaciales
        Undos(PosUnd).Esc = Esc
        Undos(PosUnd).OrgX = OrigX
        Undos(PosUnd).OrgY = OrigY

        Dim BolUndo, BolRedo As Boolean
        Dim PosC As Integer

        ' Any file number still held from an earlier call is closed before a new one is taken.
        If NumFilUndo <> 0 Then FileClose(NumFilUndo)

        ' The snapshot file Undos.tmp sits under the path NombreDIR returns for the executable,
        ' and every entry shares this one file.
        Dim NomFilUndo As String = NombreDIR(Application.ExecutablePath) & "\Undos.tmp"
        NumFilUndo = FreeFile()
        FileOpen(NumFilUndo, NomFilUndo, OpenMode.Binary, OpenAccess.Default, OpenShare.Shared, -1)
        ' Writing starts at the previous entry's end, so data of dropped redo entries gets
        ' overwritten.
        If PosUnd > 0 Then Seek(NumFilUndo, Undos(PosUnd - 1).FinFile)
        Undos(PosUnd).IniFile = Seek(NumFilUndo)

        ' Each layer's handle is stored with the file offset where its SaveUndo data begins.
        For PosC = 0 To Capas.Count
            Undos(PosUnd).IDCap(PosC) = Capas(PosC).Handle
            Undos(PosUnd).IniFileCap(PosC) = Seek(NumFilUndo)
            Capas(PosC).SaveUndo(NumFilUndo)
        Next

        For PosC = 0 To Grillas.Count
            Undos(PosUnd).IDGrid(PosC) = Grillas(PosC).Handle
            Undos(PosUnd).IniFileGrid(PosC) = Seek(NumFilUndo)
            Grillas(PosC).SaveUndo(NumFilUndo)
        Next

        ' FinFile marks where the next entry will start writing.
        Undos(PosUnd).FinFile = Seek(NumFilUndo)

        FileClose(NumFilUndo)

        BoolSaveUndo = False
        BolUndo = PosUnd > 0
        ' Undos was just resized to end at PosUnd, so BolRedo comes out False and only BolUndo can
        ' be True.
        BolRedo = PosUnd <> Undos.Length - 1
        RaiseEvent EventoUndo(BolUndo, BolRedo, True)
    End Sub

End Class
