' Turns a gridded data matrix into coloured rectangles on the map. Recalcular fills Datos from
' ObjVis.Matriz, enlarging it by NivRef and smoothing it over NivPon neighbours, then calls
' CalcularFondo. CalcularFondo maps each value to a palette class in MatCOL and lists in CelCAM
' the cells whose 2×2 block mixes classes. Redibujar reruns that chain only when NivPon, NivRef,
' scenario, intensity or moment changed since its last call, then paints the visible part of
' MatCOL with GrillPal brushes. All of them share Datos, MatCOL, CelCAM, TotCAM and the bounds
' NumDX and NumDY, so Datos must be filled before CalcularFondo runs.
Option Strict Off
Option Explicit On

Partial Public Class SAIGView
    Inherits UserControl

    Partial Public Class Grilla

        ''' <summary>
        ''' Rebuilds Datos and then MatCOL and CelCAM for the current scenario. Progress goes from 0
        ''' to 0.5 during loading, then up to 0.95 while smoothing.
        ''' </summary>
        Public Sub Recalcular()
            Dim i, j As Integer
            Dim CantX, CantY As Integer 'cant. ptos en x, en y
            Dim CI, CJ As Integer
            Dim Suma As Double
            Dim Fil, Col As Integer
            Dim Mat(,) As Double
            Dim Dentro As Boolean

            If ObjVis.Archivo = "" Then
                Exit Sub
            End If

            ' The raised priority is set back to Normal on both later exits, the missing-matrix
            ' one and the normal end; the empty-file exit comes before the change.
            Dim ThCr As Threading.Thread
            ThCr = Threading.Thread.CurrentThread
            ThCr.Priority = Threading.ThreadPriority.AboveNormal

            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt38 & ObjVis.NomEscenario(ObjVis.Escenario))
            EnviarAvance(0)
            EnviarAvance(0.01)

            ObjVis.AplicarConf()

            'obtiene matriz de datos
            If NivRef > 1 Then
                'si hay escala de referencia hay que desintegrarla
                Mat = ObjVis.Matriz
                If Mat Is Nothing Then
                    ThCr.Priority = Threading.ThreadPriority.Normal
                    Exit Sub
                End If

                ' Each source cell becomes a block of NivRef+1 by NivRef+1 entries. With NivRef=2
                ' and ColsDat=3, NumDX=6, so i takes 0, 2, 4 and 6 and CantX runs 0..3; the block
                ' for i=0 fills rows 0..2 and the block for i=2 fills rows 2..4.
                NumDX = ObjVis.ColsDat * NivRef
                NumDY = ObjVis.FilsDat * NivRef

                ReDim Datos(NumDX, NumDY)
                CantX = -1
                For i = 0 To NumDX Step NivRef
                    CantX += 1
                    CantY = -1
                    For j = 0 To NumDY Step NivRef
                        CantY += 1
                        For Fil = i To i + NivRef
                            If Fil > NumDX Then
                                Exit For
                            End If
                            For Col = j To j + NivRef
                                If Col > NumDY Then
                                    Exit For
                                End If
                                ' Neighbouring blocks share their edge row and column, so the
                                ' later block's value overwrites the shared edge.
                                Datos(Fil, Col) = Mat(CantX, CantY)
                            Next
                        Next
                    Next
                Next
            Else
                NumDX = ObjVis.ColsDat - 1
                NumDY = ObjVis.FilsDat - 1
                Datos = ObjVis.Matriz
            End If

            ' From here on both branches use the bounds ColsDat*NivRef and FilsDat*NivRef, which
            ' CalcularFondo uses for MatCOL.
            NumDX = ObjVis.ColsDat * NivRef
            NumDY = ObjVis.FilsDat * NivRef

            EnviarAvance(0.5)

            If NivPon > 1 Then
                'suaviza los datos
                Dim Cnt As Single
                Dim IntZ As Integer
                ' Each non-NaN cell becomes the mean of the non-NaN cells in a (2*NivPon+1)-square
                ' window clipped to the grid, e.g. 5×5 for NivPon=2. The averaging is done in
                ' place, so cells later in the scan average values that were already smoothed. NaN
                ' cells stay NaN.
                For i = 0 To NumDX
                    Cnt = 0.5 + 0.45 * i / NumDX
                    EnviarAvance(Cnt)
                    For j = 0 To NumDY
                        If Not Double.IsNaN(Datos(i, j)) Then
                            Suma = 0
                            IntZ = 0
                            For CI = i - NivPon To i + NivPon
                                For CJ = j - NivPon To j + NivPon
                                    Dentro = CI >= 0 And CI <= NumDX
                                    Dentro = Dentro And CJ >= 0 And CJ <= NumDY
                                    If Dentro Then
                                        If Not Double.IsNaN(Datos(CI, CJ)) Then
                                            Suma += Datos(CI, CJ)
                                            IntZ += 1
                                        End If
                                    End If
                                Next
                            Next
                            ' The centre cell is itself non-NaN, so IntZ is at least 1 here.
                            If IntZ > 0 Then
                                Datos(i, j) = Suma / IntZ
                            End If
                        End If
                    Next
                Next
            End If

            Mat = Nothing

            CalcularFondo()

            ThCr.Priority = Threading.ThreadPriority.Normal
            ThCr = Nothing
        End Sub

        ''' <summary>
        ''' Draws the grid if it is visible. It recalculates first only when the parameters it
        ''' depends on changed, then paints every TamX-th column and TamY-th row of the visible
        ''' range and hands the sizes it used to RefinarVista.
        ''' </summary>
        Public Sub Redibujar()
            Dim PtoCX, PtoCY As Integer
            Dim TamX, TamY As Single 'tamaño del cuadrado
            Dim DIniX, DIniY As Double
            Dim IniX, IniY, FinX, FinY As Double
            Dim EspX, EspY As Single
            Dim Rect As New Rectangle(0, 0, 1, 1)
            Dim Cont As Single 'total movido
            Dim PntI, PntJ As Double 'punto comienzo de barra, realmente
            Dim Rec As Boolean

            ' VB keeps Static locals of an instance method per instance. The value -1 makes the
            ' first call always recalculate, unless a tracked value is itself -1.
            Static NivPonAnt As Integer = -1
            Static NivRefAnt As Integer = -1
            Static EscAnt As Integer = -1
            Static MomeAnt As Integer = -1
            Static IntenAnt As Integer = -1

            If Not Vis Then
                GrillPal.Visible = SiNO.No
            End If
            If Not Vis Then
                Exit Sub
            End If

            If ArcGrilla = "" Then
                Exit Sub
            End If

            If IsNothing(ObjVis) Then
                Exit Sub
            End If

            If Not ObjetoVisible(ObjVis.IniX, ObjVis.IniY, ObjVis.FinX, ObjVis.FinY) Then
                'fuera de zona visible: no hay que hacer nada
                Exit Sub
            End If

            ' These are recorded even when Recalcular exits early, so a missing file or matrix is
            ' not retried until one of them changes.
            Rec = NivPonAnt = NivPon And NivRefAnt = NivRef
            Rec = Rec And EscAnt = ObjVis.Escenario
            Rec = Rec And IntenAnt = ObjVis.Intensidad And MomeAnt = ObjVis.Momento
            If Not Rec Then
                Recalcular()
                NivPonAnt = NivPon
                NivRefAnt = NivRef
                EscAnt = ObjVis.Escenario
                IntenAnt = ObjVis.Intensidad
                MomeAnt = ObjVis.Momento
            End If

            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt39 & ObjVis.NomEscenario(ObjVis.Escenario))
            EnviarAvance(0)

            NumDX = ObjVis.ColsDat * NivRef
            NumDY = ObjVis.FilsDat * NivRef

            'determina si al calcular tamaños los mismos coinciden con los existentes
            EspX = (Geo2DibX(ObjVis.FinX) - Geo2DibX(ObjVis.IniX)) / NumDX
            EspY = (Geo2DibY(ObjVis.IniY) - Geo2DibY(ObjVis.FinY)) / NumDY
            ' EspX and EspY are the pixel sizes of one data cell. Below 4 px, drawing switches to
            ' 4 px rectangles and a step of TamX cells: 1000 columns across 500 px give EspX=0.5,
            ' so TamX=8 and EspX=4.
            TamX = 1
            If EspX < 4 Then
                TamX = 4 / EspX
                EspX = 4
            End If
            TamY = 1
            If EspY < 4 Then
                TamY = 4 / EspY
                EspY = 4
            End If

            ' DIniX and DIniY are the geographic sizes of one cell. An empty or inverted extent
            ' gives a value of zero or less and ends the drawing.
            DIniX = (ObjVis.FinX - ObjVis.IniX) / NumDX
            DIniY = (ObjVis.FinY - ObjVis.IniY) / NumDY

            If DIniX <= 0 Or DIniY <= 0 Then
                Exit Sub
            End If

            ' These are the cell indexes at the screen edges. Y uses Height for its start because
            ' screen Y grows downward while geographic Y grows upward.
            IniX = CInt((Dib2GeoX(0) - ObjVis.IniX) / DIniX)
            FinX = CInt((Dib2GeoX(AreaPlano.Width) - ObjVis.IniX) / DIniX)
            IniY = CInt((Dib2GeoY(AreaPlano.Height) - ObjVis.IniY) / DIniY)
            FinY = CInt((Dib2GeoY(0) - ObjVis.IniY) / DIniY)

            ' Sizes are rounded up and steps rounded down, so every rectangle is at least as wide
            ' as the step and leaves no gap. For example 4/1.5=2.67 becomes a step of 2 with 4 px
            ' rectangles; the start indexes are floored and the end indexes are ceiled.
            If CInt(EspX) < EspX Then
                EspX = CInt(EspX) + 1
            Else
                EspX = CInt(EspX)
            End If
            If CInt(EspY) < EspY Then
                EspY = CInt(EspY) + 1
            Else
                EspY = CInt(EspY)
            End If
            If CInt(TamY) > TamY Then
                TamY = CInt(TamY) - 1
            Else
                TamY = CInt(TamY)
            End If
            If CInt(TamX) > TamX Then
                TamX = CInt(TamX) - 1
            Else
                TamX = CInt(TamX)
            End If
            If CInt(IniX) > IniX Then
                IniX = CInt(IniX) - 1
            Else
                IniX = CInt(IniX)
            End If
            If CInt(IniY) > IniY Then
                IniY = CInt(IniY) - 1
            Else
                IniY = CInt(IniY)
            End If
            If CInt(FinX) < FinX Then
                FinX = CInt(FinX) + 1
            Else
                FinX = CInt(FinX)
            End If
            If CInt(FinY) < FinY Then
                FinY = CInt(FinY) + 1
            Else
                FinY = CInt(FinY)
            End If
            If TamX < 1 Then
                TamX = 1
            End If
            If TamY < 1 Then
                TamY = 1
            End If

            FinX = FinX + 1 'le pongo 1 de mas porque en la prox instruc. le sumo 1 6/5/04
            FinY = FinY + 1 'le agrego uno para que agarre desde la primera linea dibujada

            ' Clamping keeps the loops inside 0..NumDX and 0..NumDY, the bounds of MatCOL.
            If IniX < 0 Then
                IniX = 0
            End If
            If FinX > NumDX Then
                FinX = NumDX
            End If
            If IniY < 0 Then
                IniY = 0
            End If
            If FinY > NumDY Then
                FinY = NumDY
            End If

            Rect.Width = EspX
            Rect.Height = EspY

            ' Progress is the share of the visible columns already drawn.
            For PtoCX = IniX To FinX Step TamX

                'informa avance del redibujado del objeto
                Cont = FinX - IniX
                If Cont > 0 Then
                    EnviarAvance((PtoCX - IniX) / Cont)
                End If

                ' Grid nodes sit at cell centres, so the rectangle's left edge is half a cell
                ' before the node.
                PntI = ObjVis.IniX + (PtoCX - 0.5) * DIniX
                PntI = Geo2DibX(PntI)

                For PtoCY = IniY To FinY Step TamY
                    ' Cells of class -1 hold no data (NaN) and are left undrawn.
                    If MatCOL(PtoCX, PtoCY) >= 0 Then

                        ' Here +0.5 gives the cell's upper geographic edge, which becomes the
                        ' rectangle's top on screen.
                        PntJ = ObjVis.IniY + (PtoCY + 0.5) * DIniY
                        PntJ = Geo2DibY(PntJ)

                        Rect.X = PntI
                        Rect.Y = PntJ
                        Graficos.FillRectangle(GrillPal(MatCOL(PtoCX, PtoCY)), Rect)
                    End If
                Next

                ' Cancellation is checked only between columns, so a column already started is
                ' always finished.
                If CancelRedraw Then
                    Exit For
                End If
                If KeyStatus(Keys.Escape) Then
                    Exit For
                End If

            Next

            ' The palette is shown only after drawing ends or is cancelled. Showing it is no change
            ' of the map.
            Dim CamAnt As Boolean = CamCONF
            GrillPal.Visible = SiNO.Si
            CamCONF = CamAnt
            ' The final rounded sizes, steps and clamped index range go to RefinarVista.
            RefinarVista(EspX, EspY, DIniX, DIniY, TamX, TamY, IniX, IniY, FinX, FinY)
        End Sub

        ''' <summary>
        ''' Fills MatCOL with a palette class for each value of Datos, then records in CelCAM and
        ''' TotCAM the cells where neighbouring classes differ.
        ''' </summary>
        Private Sub CalcularFondo()
            Dim PtoCY, PtoCX, NumSupYX, NUMSUPTD As Integer
            Dim Igual As Boolean
            ReDim MatCOL(NumDX, NumDY)
            Dim RC() As Single = DirectCast(GrillPal.Rangos, Single())

            'arma matriz de colores:
            Dim Cnt As Integer
            Cnt = UBound(RC)
            For PtoCX = 0 To NumDX
                For PtoCY = 0 To NumDY
                    If Double.IsNaN(Datos(PtoCX, PtoCY)) Then
                        MatCOL(PtoCX, PtoCY) = -1
                    Else
                        ' Class k means RC(k) < value <= RC(k+1), and values at or below RC(0)
                        ' also get class 0. With RC = {0, 10, 20}: -3 and 5 give class 0, 15 gives
                        ' 1, and 25 gives 2.
                        If Datos(PtoCX, PtoCY) <= RC(0) Then
                            NumSupYX = 0
                        Else
                            For NUMSUPTD = 0 To Cnt - 1
                                If Datos(PtoCX, PtoCY) > RC(NUMSUPTD) And _
                                    Datos(PtoCX, PtoCY) <= RC(NUMSUPTD + 1) Then _
                                    Exit For
                            Next
                            ' If no interval matched, the For loop leaves NUMSUPTD at Cnt, the top
                            ' class.
                            NumSupYX = NUMSUPTD
                        End If
                        MatCOL(PtoCX, PtoCY) = CShort(NumSupYX) 'almacena indicación de color del rectángulo
                    End If
                Next
            Next

            'arma matriz de transición:
            TotCAM = -1
            ' Capacity starts at half the cells plus two and grows by 20% when exceeded. CelCAM
            ' row 0 holds the X index of each entry and row 1 its Y index.
            ReDim CelCAM(1, 0.5 * NumDX * NumDY + 1)
            For PtoCX = 0 To NumDX - 1
                For PtoCY = 0 To NumDY - 1
                    ' A 2×2 block counts only if all four cells have data and their classes are
                    ' not all the same; it is stored under its lower corner (PtoCX, PtoCY).
                    If MatCOL(PtoCX, PtoCY) <> -1 AndAlso _
                        MatCOL(PtoCX + 1, PtoCY) <> -1 AndAlso _
                        MatCOL(PtoCX + 1, PtoCY + 1) <> -1 AndAlso _
                        MatCOL(PtoCX, PtoCY + 1) <> -1 Then

                        Igual = MatCOL(PtoCX, PtoCY) = MatCOL(PtoCX + 1, PtoCY)
                        Igual = Igual And MatCOL(PtoCX, PtoCY) = MatCOL(PtoCX + 1, PtoCY + 1)
                        Igual = Igual And MatCOL(PtoCX, PtoCY) = MatCOL(PtoCX, PtoCY + 1)
                        If Not Igual Then
                            TotCAM += 1
                            If TotCAM > UBound(CelCAM, 2) Then
                                ReDim Preserve CelCAM(1, TotCAM * 1.2 + 1)
                            End If
                            CelCAM(0, TotCAM) = PtoCX
                            CelCAM(1, TotCAM) = PtoCY
                        End If
                    End If
                Next
            Next
            ' The array is trimmed to TotCAM+1 entries. When no block qualifies, TotCAM stays -1
            ' and the list has no entries.
            ReDim Preserve CelCAM(1, TotCAM)
        End Sub
    End Class

End Class
