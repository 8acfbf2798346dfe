' Draws, exports and saves a grid layer nested in SAIGView. RefinarVista repaints visible cells
' pixel by pixel from bilinearly interpolated corner values. It paints only pixels whose colour
' class differs from the cell's class in MatCOL, and it stops on cancel, on Escape or after two
' seconds. ExportGRD switches ObjVis to another Escenario, Intensidad and Momento, samples it on a
' new step into a binary file, then restores it. SaveUndo/OpenUndo and Save write fields to an
' already open file number in sequence, so each reader must consume them in exactly the written
' order.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports WELTEZO.Capra.Funciones
Imports WELTEZO.FileTypes
Imports WELTEZO.Capra.Constantes
Imports WELTEZO.Geo
Imports Crisis.Geometry
Imports WELTEZO.Capra.Consola


Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Grilla



        ''' <summary>
        ''' Refines cells listed in CelCAM whose indices fall in the window IniX..FInX, IniY..FInY.
        ''' W and H are the pixel size of one cell, and AncX and AncY are its size in map units;
        ''' PasoX and PasoY are not read. Nothing is drawn unless VistaRef is set and W or H is at
        ''' least 4.
        ''' </summary>
        Private Sub RefinarVista(ByRef W As Single, ByRef H As Single, ByRef AncX As Single, ByRef AncY As Single, ByRef PasoX As Single, ByRef PasoY As Single, ByRef IniX As Single, ByRef IniY As Single, ByRef FInX As Single, ByRef FInY As Single)


            Dim rc As Rectangle
            Dim DatosReg() As Single
            Dim Dato As Integer
            Dim i As Integer
            Dim NvoRango As Boolean = True
            Dim EnRango As Boolean
            Dim AreaR As Single
            Dim Escala As Single
            Dim F As Integer
            Dim IniF As Integer
            Dim FinF As Integer
            Dim BY As Integer
            Dim cx As Single
            Dim a As Single
            Dim b As Single
            Dim cy As Single
            Dim Valor As Single
            Dim Color As Byte
            Dim FLy() As Single
            Dim FHy() As Single
            Dim Rangos() As Single

            rc = New Rectangle(0, 0, 1, 1)
            DatosReg = New Single(3) {}
            Escala = 1
            ' AreaR holds the Timer reading in seconds at the start and is the reference for the
            ' two-second budget checked in the inner loop.
            AreaR = DateAndTime.Timer
            If Not VistaRef Then Exit Sub
            If Not (W >= 4 Or H >= 4) Then Exit Sub
            Rangos = GrillPal.Rangos
            ' n is the highest index of the range limits, so a pixel's class runs from 0 to n and
            ' FLy/FHy hold one span per class.
            Dim n As Byte = UBound(Rangos)
            ReDim FLy(n)
            ReDim FHy(n)

            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt40 & ObjVis.NomEscenario(ObjVis.Escenario))

            ' Widens the window by one cell on each side, never below 0 or beyond NumDX/NumDY, so
            ' cells at the edges are refined too.
            If IniX - 1 >= 0 Then IniX = IniX - 1
            If FInX + 1 <= NumDX Then FInX = FInX + 1
            If IniY - 1 >= 0 Then IniY = IniY - 1
            If FInY + 1 <= NumDY Then FInY = FInY + 1

            For Dato = 0 To TotCAM
                If CancelRedraw Then Exit For
                If KeyStatus(Keys.Escape) Then Exit For
                ' Progress is a fraction from 0 to just under 1; for example, Dato 50 with TotCAM
                ' 99 gives 0.5.
                EnviarAvance(Dato / (TotCAM + 1))

                EnRango = CelCAM(0, Dato) >= IniX
                EnRango = EnRango And CelCAM(0, Dato) <= FInX
                EnRango = EnRango And CelCAM(1, Dato) >= IniY
                EnRango = EnRango And CelCAM(1, Dato) <= FInY
                If Not EnRango Then Continue For

                ' Determina los valores de los vértices de la celda

                DatosReg(0) = Datos(CelCAM(0, Dato), CelCAM(1, Dato))
                ' Corners come from the cell's column and row and from the next column and row, so
                ' Datos must have indices one beyond every listed cell.
                DatosReg(1) = Datos(CelCAM(0, Dato) + 1, CelCAM(1, Dato))
                DatosReg(2) = Datos(CelCAM(0, Dato) + 1, CelCAM(1, Dato) + 1)
                DatosReg(3) = Datos(CelCAM(0, Dato), CelCAM(1, Dato) + 1)
                For i = 0 To 3
                    ' A cell with any NaN corner cannot be interpolated, so the code jumps to the
                    ' end of the Dato loop and skips it.
                    If Double.IsNaN(DatosReg(i)) Then GoTo SsIg
                Next i

                ' The cell's drawing origin is offset by -0.5 cell in X and +0.5 cell in Y before
                ' Geo2DibX/Geo2DibY convert it.
                cx = ObjVis.IniX + (CelCAM(0, Dato) - 0.5) * AncX
                cx = Geo2DibX(cx)
                cy = ObjVis.IniY + (CelCAM(1, Dato) + 0.5) * AncY
                cy = Geo2DibY(cy)
                rc.Width = Escala

                IniF = 0
                FinF = W
                If cx + IniF < 0 Then IniF = cx
                ' Clips the right end so that rc.X = cx + F does not pass AreaPlano.Width.
                If cx + FinF > AreaPlano.Width Then FinF = AreaPlano.Width - cx

                For F = IniF To FinF Step Escala
                    If CancelRedraw Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For
                    ' a maps the pixel column to -1 at F=0 and +1 at F=W; for example, W=8 and F=2
                    ' give a=-0.5.
                    a = (F - W / 2) / (W / 2)
                    rc.X = cx + F
                    ' FLy/FHy are reset only on the first column and after a column that found a
                    ' differing class, so untouched spans keep their sentinels.
                    If NvoRango Then
                        NvoRango = False
                        For i = 0 To n
                            FLy(i) = -1E+15!
                            FHy(i) = 1E+15!
                        Next i
                    End If

                    For BY = 0 To H Step Escala
                        If CancelRedraw Then Exit For
                        If KeyStatus(Keys.Escape) Then Exit For

                        b = (BY - H / 2) / (H / 2)

                        ' Bilinear interpolation: at a=-1,b=-1 the result is DatosReg(3), at
                        ' a=1,b=1 it is DatosReg(1), and at the centre it is the mean of the four
                        ' corners, so corners 0,4,8,4 give 4.
                        Valor = (1 - a) * (1 - b) / 4 * DatosReg(3) + ((1 + a) * (1 - b) / 4 * DatosReg(2))
                        Valor = Valor + (1 + a) * (1 + b) / 4 * DatosReg(1) + ((1 - a) * (1 + b) / 4 * DatosReg(0))

                        ' Classifies against ascending limits: with Rangos 0,10,20, Valor -5 gives
                        ' 0 and 15 gives 1, while 25 finds no match and leaves Color at n=2.
                        If Valor <= Rangos(0) Then
                            Color = 0
                        Else
                            For Color = 0 To n - 1
                                If Valor > Rangos(Color) And Valor <= Rangos(Color + 1) Then Exit For
                            Next Color
                        End If

                        ' For each class that differs from the cell's stored class, the lowest
                        ' (FHy) and highest (FLy) pixel row in this column are kept, so the column
                        ' is drawn as one vertical strip per class.
                        If MatCOL(CelCAM(0, Dato), CelCAM(1, Dato)) <> Color Then
                            NvoRango = True

                            If FLy(Color) < BY Then FLy(Color) = BY
                            If FHy(Color) > BY Then FHy(Color) = BY
                        End If

                        ' Once more than two seconds have passed since the start, the whole
                        ' refinement ends and the remaining cells are left unrefined.
                        If DateAndTime.Timer - AreaR > 2 Then
                            Exit Sub
                        End If
                    Next BY

                    If NvoRango Then
                        For i = 0 To n
                            ' Strip height is the bottom row minus the top row; classes still
                            ' holding -1E15 and 1E15 give a negative height and are not drawn.
                            Valor = FLy(i) - FHy(i)
                            If Valor > 0 Then
                                b = cy + FHy(i)
                                ' Strips that start at or below the bottom of AreaPlano are not
                                ' drawn.
                                If b < AreaPlano.Height Then

                                    rc.Y = b
                                    rc.Height = Valor
                                    Graficos.FillRectangle(GrillPal(i), rc)

                                End If
                            End If
                        Next i
                    End If
                Next F
' Target of the NaN skip, which moves on to the next cell.
SsIg:
            Next Dato

        End Sub
        ''' <summary>
        ''' Prepara una Grilla para exportar a formato: "Decision Sciences Benchmark Binary"
        ''' </summary>
        ''' <param name="NomFile">Nombre del archivo de destino</param>
        ''' <param name="NewDx">Tamaño de celda eje X a exportar</param>
        ''' <param name="NewDy">Tamaño de celda eje Y a exportar</param>
        ''' <remarks>
        ''' Cadena: DSBB
        ''' Num de Columnas: integer 16bits postivo
        ''' Num de FIlas:  integer 16bits postivo
        ''' Left    lat/long minima (posición absoluta) 64 bits
        ''' Right    lat/long maxima (posición absoluta) 64 bits
        ''' Lower   lat/long minima (posición absoluta) 64 bits
        ''' Upper   lat/long maxima (posición absoluta) 64 bits
        ''' Valor mínimo    64 bits
        ''' Valor máximo    64 bits
        ''' Luego viene la matriz con los valores facilmente interpretables
        ''' </remarks>
        Public Function ExportGRD(ByVal NomFile As String _
            , ByVal NewEsc As Integer _
            , ByVal NewInt As Integer _
            , ByVal NewMom As Integer _
            , ByVal newDx As Double _
            , ByVal newDy As Double) As Boolean


            Dim FileNum As Integer
            Dim ValMinGrilla As Double = 1.0E+25
            Dim ValMaxGrilla As Double = -1.0E+25
            Dim CooX As Double
            Dim CooY As Double
            Dim nx As Short
            Dim ny As Short
            Dim OrigenEsc As Integer
            Dim OrigenInt As Integer
            Dim OrigenMom As Integer
            Dim ValSng As Single
            Dim i As Integer
            Dim j As Integer


            ' ObjVis is switched so that ObjVis.Valor samples the requested case; the outer
            ' Finally restores the original values even if writing fails.
            OrigenEsc = ObjVis.Escenario
            ObjVis.Escenario = NewEsc
            OrigenMom = ObjVis.Momento
            ObjVis.Momento = NewMom
            OrigenInt = ObjVis.Intensidad
            ObjVis.Intensidad = NewInt

            Try
            FileNum = FreeFile()
            FileOpen(FileNum, NomFile, OpenMode.Binary, OpenAccess.Write)
            Try
            ' Writes a provisional header with the same layout as the final one, with i and j
            ' still 0 and min/max at their starting sentinels. This reserves exactly the bytes
            ' that the rewrite below overwrites.
            FilePut(FileNum, "DSBB")

            FilePut(FileNum, CShort(i))   ' i = numero de columnas
            FilePut(FileNum, CShort(j))   ' j = numero de lineas
            FilePut(FileNum, CDbl(ObjVis.IniX))     ' x minimo
            FilePut(FileNum, CDbl(ObjVis.FinX))     ' x maximo
            FilePut(FileNum, CDbl(ObjVis.IniY))     ' y minimo
            FilePut(FileNum, CDbl(ObjVis.FinY))     ' y maximo
            FilePut(FileNum, CDbl(ValMinGrilla))  ' Valor minimo de la GRD
            FilePut(FileNum, CDbl(ValMaxGrilla))  ' Valor maximo de la GRD

            ' nx and ny only scale the progress report; a 100-unit span with step 10 gives 10. A
            ' zero step makes the Short conversion throw, and both Finally blocks then close the
            ' file and restore ObjVis.
            nx = (ObjVis.FinX - ObjVis.IniX) / newDx
            ny = (ObjVis.FinY - ObjVis.IniY) / newDy

            j = 0
            ' Values are written row by row from IniY, each row from IniX to FinX with both ends
            ' inclusive, so i ends as the samples per row and j as the row count.
            For CooY = ObjVis.IniY To ObjVis.FinY Step newDy
                i = 0
                For CooX = ObjVis.IniX To ObjVis.FinX Step newDx
                    ValSng = ObjVis.Valor(CooX, CooY)
                    If ValMinGrilla > ValSng Then ValMinGrilla = ValSng
                    If ValMaxGrilla < ValSng Then ValMaxGrilla = ValSng
                    FilePut(FileNum, ValSng)
                    i = i + 1
                    ' Percentage of rows done plus the fraction of the current row; for example,
                    ' nx=10, ny=5, j=2 and i=5 give 50.
                    RaiseEvent Avance(100 * (j + i / nx) / ny)
                Next CooX
                j = j + 1
            Next CooY

            ' Returns to the first byte (positions are 1-based) to overwrite the provisional
            ' header with the real counts and the observed min and max.
            Seek(FileNum, 1)

            FilePut(FileNum, "DSBB")

            FilePut(FileNum, CShort(i))   ' i = numero de columnas
            FilePut(FileNum, CShort(j))   ' j = numero de lineas
            FilePut(FileNum, CDbl(ObjVis.IniX))     ' x minimo
            FilePut(FileNum, CDbl(ObjVis.FinX))     ' x maximo
            FilePut(FileNum, CDbl(ObjVis.IniY))     ' y minimo
            FilePut(FileNum, CDbl(ObjVis.FinY))     ' y maximo
            FilePut(FileNum, CDbl(ValMinGrilla))  ' Valor minimo de la GRD
            FilePut(FileNum, CDbl(ValMaxGrilla))  ' Valor maximo de la GRD

            Finally
            FileClose(FileNum)
            End Try
            Finally
            ObjVis.Escenario = OrigenEsc
            ObjVis.Momento = OrigenMom
            ObjVis.Intensidad = OrigenInt
            End Try

            ' True is returned only after the whole file is written; any exception propagates once
            ' the Finally blocks have run.
            Return True

        End Function


        ''' <summary>
        ''' Forwards the Avance percentage from both Ame and Grd to EnviarAvance unchanged.
        ''' </summary>
        Private Sub Ame_Avance(ByVal Porc As Single) Handles Ame.Avance, Grd.Avance

            EnviarAvance(Porc)

        End Sub

        ''' <summary>
        ''' Writes undo state in a fixed sequence that OpenUndo reads back in the same order, so
        ''' changing one requires changing the other.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)

            GuardaSTR(Archivo, GriNam)
            GuardaSTR(Archivo, GriDes)
            FilePut(Archivo, GrillaHandle)
            GuardaSTR(Archivo, DirUbi)
            GuardaSTR(Archivo, Tag)
            GuardaSTR(Archivo, Unidades)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NivPon)
            FilePut(Archivo, NivRef)
            FilePut(Archivo, VistaRef)
            ' Three Integer zeros keep the layout unchanged when there is no ObjVis.
            If IsNothing(ObjVis) Then
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
            Else
                FilePut(Archivo, CInt(ObjVis.Escenario))
                FilePut(Archivo, CInt(ObjVis.Intensidad))
                FilePut(Archivo, CInt(ObjVis.Momento))
            End If
            FilePut(Archivo, PasIso)
            CapIso.SaveUndo(Archivo)
            GrillPal.SaveUndo(Archivo)

        End Sub

        Protected Friend Sub OpenUndo(ByVal Archivo As Integer)

            Dim i As Integer
            ' Iso keeps the step from before reading so that the restored value can be compared
            ' with it below.
            Dim Iso As Integer = PasIso

            LeerSTR(Archivo, GriNam)
            LeerSTR(Archivo, GriDes)
            FileGet(Archivo, GrillaHandle)
            LeerSTR(Archivo, DirUbi)
            LeerSTR(Archivo, Tag)
            LeerSTR(Archivo, Unidades)
            FileGet(Archivo, Vis)
            FileGet(Archivo, NivPon)
            FileGet(Archivo, NivRef)
            FileGet(Archivo, VistaRef)
            ' Without an ObjVis, the three values are read into i only to move past them.
            If IsNothing(ObjVis) Then
                FileGet(Archivo, i)
                FileGet(Archivo, i)
                FileGet(Archivo, i)
            Else
                FileGet(Archivo, i)
                ObjVis.Escenario = i
                FileGet(Archivo, i)
                ObjVis.Intensidad = i
                FileGet(Archivo, i)
                ObjVis.Momento = i
            End If
            FileGet(Archivo, PasIso)
            CapIso.OpenUndo(Archivo)
            ' Paso is assigned only when the restored step differs; CapIso is read before this and
            ' GrillPal after, matching SaveUndo.
            If Iso <> PasIso Then Paso = PasIso
            GrillPal.OpenUndo(Archivo)

        End Sub

        ''' <summary>
        ''' Writes the grid record for the project file in a different order from SaveUndo (GrillPal
        ''' before PasIso, plus ArcGrilla, NumDX, NumDY, RiesgoSel and VulAsoc), so its reader must
        ''' follow this sequence.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)

            ' IniArch records the file position where this record starts.
            IniArch = Seek(Archivo)
            GuardaSTR(Archivo, ArcGrilla)
            GuardaSTR(Archivo, GriNam)
            GuardaSTR(Archivo, GriDes)
            ' The grid id is stored as text through GuardaSTR.
            GuardaSTR(Archivo, CStr(VarGrillaId))
            GuardaSTR(Archivo, DirUbi)
            GuardaSTR(Archivo, Tag)
            GuardaSTR(Archivo, Unidades)
            FilePut(Archivo, Vis)
            FilePut(Archivo, NivPon)
            FilePut(Archivo, NivRef)
            FilePut(Archivo, NumDX)
            FilePut(Archivo, NumDY)
            FilePut(Archivo, VistaRef)
            FilePut(Archivo, RiesgoSel)
            GuardaSTR(Archivo, VulAsoc)
            If IsNothing(ObjVis) Then
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
                FilePut(Archivo, 0)
            Else
                FilePut(Archivo, CInt(ObjVis.Escenario))
                FilePut(Archivo, CInt(ObjVis.Intensidad))
                FilePut(Archivo, CInt(ObjVis.Momento))
            End If
            GrillPal.Save(Archivo)
            FilePut(Archivo, PasIso)
            CapIso.Save(Archivo)
            ' The record ends with its start position, then FinArch, which is the position right
            ' after IniArch, where FinArch itself is written.
            FilePut(Archivo, IniArch)
            FinArch = Seek(Archivo)
            FilePut(Archivo, FinArch)

        End Sub

    End Class
End Class
