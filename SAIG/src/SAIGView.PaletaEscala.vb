' Builds a per-layer scale legend as a bitmap of graduated symbols on the movable control BorPal,
' and keeps two growable object collections for a layer. Redibujar maps the legend's value range
' to pixel sizes, draws the symbols, swaps the image into BorPal and keeps the control inside
' AreaPlano. The mouse handlers drag the control, and MouseUp stores its position in Lf/Tp for
' Save and SaveUndo. Each writer has a reader that must consume the same fields in the same order.
' In both collections each element's ID equals its array index, and Add and Remove keep it that
' way.
Option Strict Off
Option Explicit On

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Capa


        Partial Public Class PaletaEscala
            'Formato de Paleta por Capa

            Public Function Redibujar() As Boolean
                ' Pens.Black is a shared stock pen, so the cleanup at the end disposes only the
                ' Graphics and never this pen.
                Dim PenBorPAL As Pen = Pens.Black

                ' These checks return False without touching BorPal; the MaxVAL = MinVAL check
                ' prevents a division by zero when Escala is computed.
                If Vis = False Then Redibujar = False : Exit Function
                If IsNothing(Cap) Then Redibujar = False : Exit Function
                If MaxVAL = MinVAL Then Redibujar = False : Exit Function

                ' Attaching the control to AreaPlano makes the Left/Top clamping further down
                ' refer to that area's size.
                BorPal.Parent = AreaPlano

                'Calculo de la escala con la que se va a dibujar
                Dim Escala As Single, EsqX As Single
                ' The value-to-radius map is linear (radius = Escala * value + EsqX), so MinVAL
                ' maps to MinRAD and MaxVAL to MaxRAD; e.g. values 0..100 and radii 2..22 give
                ' Escala 0.2, EsqX 2, and a value of 50 gives 12.
                Escala = (MaxRAD - MinRAD) / (MaxVAL - MinVAL)
                EsqX = MinRAD - Escala * MinVAL

                Dim HrR() As Single, HrE() As Single
                Dim IncrEsc As Single, CurEsc As Single
                Dim i As Integer
                Dim Pol() As PointF, PolCajaMin, PolCajaMax As PointF
                Dim SizeT As SizeF, Txt As String
                Dim PX, PY As Single
                Dim Dx As Single, Dy As Single
                Dim Ancho, Alto As Integer

                Dim FinY As Single, FinX As Single
                Dim tBMP As Bitmap
                Dim tGR As Graphics

                ' NumRan intervals give NumRan + 1 breakpoints; e.g. MinESC 10, MaxESC 50, NumRan
                ' 4 gives IncrEsc 10 and HrE = 10, 20, 30, 40, 50.
                IncrEsc = (MaxESC - MinESC) / NumRan
                CurEsc = MinESC
                ReDim HrR(NumRan)
                ReDim HrE(NumRan)
                For i = 0 To NumRan
                    HrE(i) = i * IncrEsc + CurEsc
                    HrR(i) = HrE(i) * Escala + EsqX
                Next

                ' This text height is still in SizeT when FinY is set for the first drawn symbol,
                ' so it reserves room for the description line.
                SizeT = Graficos.MeasureString(My.Resources.ContRes.ContSAIGTxt25, Fuen)
                'Calculo del Alto del Grafico de la Paleta
                Alto = 4
                For i = 0 To NumRan
                    ' The radius in map units becomes a pixel length by measuring from
                    ' Geo2DibY(0). Abs keeps the length positive whichever way the drawing Y axis
                    ' runs.
                    HrR(i) = System.Math.Abs(Geo2DibY(HrR(i)) - Geo2DibY(0.0#))
                    ' Alto starts at 4 and adds each symbol size plus 4 px of spacing. Assigning
                    ' into the Integer can throw on huge or invalid values, and the Try skips that
                    ' entry instead of failing.
                    Try : Alto += HrR(i) + 4 : Catch : End Try
                Next
                ' Ancho is the last breakpoint's pixel size plus the text height and a 4 px
                ' margin.
                Ancho = HrR(NumRan) + SizeT.Height + 4

                ' A legend wider than a third of the plotting area, or shorter than 100 px, is
                ' replaced by a fixed 104x50 box with a centred resource message. E.g. sizes 10,
                ' 20, 30, 40, 50 give Alto = 4 + 150 + 20 = 174, which an area 600 px wide (limit
                ' 200) draws normally.
                If Alto > (AreaPlano.Width / 3) Or Alto < 100 Then
                    BorPal.Width = 104 : BorPal.Height = 50
                    tBMP = New Bitmap(BorPal.Width, BorPal.Height, Imaging.PixelFormat.Format24bppRgb)
                    tGR = Graphics.FromImage(tBMP)
                    tGR.Clear(BorPal.BackColor)
                    SizeT = tGR.MeasureString(My.Resources.ContRes.ContSAIGTxt26, Fuen)
                    PX = (BorPal.Width - SizeT.Width) / 2
                    PY = (BorPal.Height - SizeT.Height) / 2
                    tGR.DrawString(My.Resources.ContRes.ContSAIGTxt26, Fuen, System.Drawing.Brushes.Black, PX, PY)
                Else
                    ' Symbols are laid out in a row, so the summed sizes (Alto) set the bitmap
                    ' width and Ancho sets its height. The factor 1.2 leaves spare room.
                    tBMP = New Bitmap(1.2 * Alto, 1.2 * Ancho, Imaging.PixelFormat.Format24bppRgb)
                    tGR = Graphics.FromImage(tBMP)
                    tGR.Clear(BorPal.BackColor)

                    Dx = 2
                    ' Entries are drawn from the largest breakpoint to the smallest, left to
                    ' right. Entries under 2 px are skipped and take no horizontal space.
                    For i = NumRan To 0 Step -1
                        If HrR(i) < 2 Then Continue For
                        ' Each shape receives HrR(i) as its size: regular polygons get half of it,
                        ' crosses and arrows the full value, and some shapes are rotated about
                        ' (0,0) before they are placed.
                        Select Case Me.TipRan
                            Case TipoEscala.Circulos : PolRegular(Pol, 360, HrR(i) / 2.0#)
                            Case TipoEscala.Cruces : PolCruz(Pol, HrR(i))
                            Case TipoEscala.Cuadrados : PolRegular(Pol, 4, HrR(i) / 2.0#)
                            Case TipoEscala.Flechas : PolFlecha(Pol, HrR(i)) : RotarPOL(Pol, New PointF(0, 0), Math.PI / 3)
                            Case TipoEscala.Triangulos : PolRegular(Pol, 3, HrR(i) / 2.0#) : RotarPOL(Pol, New PointF(0, 0), Math.PI)
                            Case TipoEscala.Pentagono : PolRegular(Pol, 5, HrR(i) / 2.0#) : RotarPOL(Pol, New PointF(0, 0), Math.PI)
                        End Select
                        ' The shape's bounding box gives its width for the horizontal advance and,
                        ' for the first entry, the row's height.
                        CajaPOL(Pol, PolCajaMin, PolCajaMax)
                        If (i = NumRan) Then
                            ' PY is set only from the first (largest) entry, so every symbol and
                            ' label shares one centre line, and FinY fixes the legend height.
                            PY = (PolCajaMax.Y - PolCajaMin.Y) / 2 + 3
                            FinY = PolCajaMax.Y - PolCajaMin.Y + SizeT.Height + 4
                        End If
                        ' Dx advances half the width plus 5 px so it sits on the symbol's centre;
                        ' the other half is added after drawing. E.g. widths 50 then 40 give
                        ' centres 32 and 82, and Dx ends at 102.
                        Dx += (PolCajaMax.X - PolCajaMin.X) / 2 + 5
                        ' MoverPOL is given the origin and (Dx, PY) to place the shape at the
                        ' current slot in the row.
                        MoverPOL(Pol, New PointF(0, 0), New PointF(Dx, PY))
                        tGR.FillPolygon(Me.BroFONDO, Pol)
                        tGR.DrawPolygon(PenBorPAL, Pol)
                        ' Each label is the breakpoint value formatted with FRM and centred on its
                        ' symbol.
                        Txt = Format(HrE(i), FRM)
                        SizeT = Graficos.MeasureString(Txt, Fuen)
                        tGR.DrawString(Txt, Fuen, System.Drawing.Brushes.Black, Dx - SizeT.Width / 2, PY - SizeT.Height / 2)
                        Dx += (PolCajaMax.X - PolCajaMin.X) / 2
                    Next

                    ' The control is sized to the drawn content, not to the bitmap, so the extra
                    ' bitmap area stays outside the visible part.
                    BorPal.Width = (Dx + 10) : BorPal.Height = FinY
                    SizeT = tGR.MeasureString(Trim(Desc), Fuen)
                    ' The description is placed against the bottom-right corner, using its
                    ' measured size.
                    Dx = BorPal.Width - SizeT.Width
                    PY = BorPal.Height - (SizeT.Height + 2)
                    tGR.DrawString(Desc, Fuen, System.Drawing.Brushes.Black, Dx, PY)
                End If
                ' The old image is disposed only after the new one is assigned, and only when it
                ' is a different object, so the image on screen is never disposed.
                Dim tViejaImg As Image = BorPal.Image
                BorPal.Image = tBMP
                If Not IsNothing(tViejaImg) AndAlso Not tViejaImg Is tBMP Then tViejaImg.Dispose()

                ' Negative positions clamp to 0. A control past the right or bottom edge is pulled
                ' back so it fits with a 4 px margin; e.g. area width 600, Left 650 and control
                ' width 120 give Left 476.
                If BorPal.Left < 0 Then BorPal.Left = 0
                If BorPal.Top < 0 Then BorPal.Top = 0
                If BorPal.Left > AreaPlano.Width Then BorPal.Left = AreaPlano.Width - (BorPal.Width + 4)
                If BorPal.Top > AreaPlano.Height Then BorPal.Top = AreaPlano.Height - (BorPal.Height + 4)

                BorPal.Refresh()
                ' The bitmap now belongs to BorPal and is disposed on the next redraw; only the
                ' Graphics is disposed here.
                tBMP = Nothing
                tGR.Dispose()
                tGR = Nothing
                Redibujar = True
            End Function

            ''' <summary>
            ''' Hides and disposes the legend control and drops the Rango array.
            ''' </summary>
            Public Sub Dispose()
                If Not IsNothing(BorPal) Then
                    BorPal.Visible = False
                    BorPal.Dispose()
                End If
                Rango = Nothing
            End Sub

            ''' <summary>
            ''' Fields are written in a fixed order that OpenUndo reads back one for one. The colour
            ''' is stored as its ToString text and parsed back with Str2Color.
            ''' </summary>
            Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
                GuardaSTR(Archivo, Desc)
                GuardaSTR(Archivo, Nom)
                GuardaSTR(Archivo, FRM)
                GuardaSTR(Archivo, ID)
                FilePut(Archivo, Lf)
                FilePut(Archivo, Tp)
                FilePut(Archivo, TipRan)
                FilePut(Archivo, Vis)
                FilePut(Archivo, NumRan)
                ' Rango is written once here but twice by Save, so undo data and project data have
                ' different layouts and each must be read by its own reader.
                FilePut(Archivo, Rango)
                GuardaFuente(Archivo, Fuen)
                FilePut(Archivo, MaxESC)
                FilePut(Archivo, MinESC)
                GuardaSTR(Archivo, TagExt)
                GuardaSTR(Archivo, ColRelleno.ToString)
            End Sub
            Protected Friend Sub OpenUndo(ByVal Archivo As Integer)
                Desc = LeerSTR(Archivo)
                Nom = LeerSTR(Archivo)
                FRM = LeerSTR(Archivo)
                ID = LeerSTR(Archivo)
                FileGet(Archivo, Lf)
                FileGet(Archivo, Tp)
                ' The stored position is applied to the control as soon as it is read.
                BorPal.Left = Lf
                BorPal.Top = Tp
                Dim tTipoRan As Integer
                ' The scale type is read into an Integer and cast back to TipoEscala.
                FileGet(Archivo, tTipoRan)
                TipRan = CType(tTipoRan, TipoEscala)
                FileGet(Archivo, Vis)
                FileGet(Archivo, NumRan)
                ' Rango is resized to NumRan + 1 elements before FileGet, so the array read
                ' matches the count just loaded.
                ReDim Rango(NumRan)
                FileGet(Archivo, Rango)
                Fuen = LeerFuente(Archivo)
                FileGet(Archivo, MaxESC)
                FileGet(Archivo, MinESC)
                TagExt = LeerSTR(Archivo)
                Dim tColor As String = LeerSTR(Archivo)
                ColRelleno = Str2Color(tColor)
                ' The previous brush is disposed before it is replaced. Redibujar fills every
                ' symbol with this white hatch over the fill colour.
                If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                BroFONDO = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.White, ColRelleno)
                ' Vis is forced True so Redibujar does not exit early; the bitmap is rebuilt even
                ' for a hidden legend, and Vis is then restored.
                Dim ViejoVis As Boolean = Vis
                Vis = True
                Redibujar()
                Vis = ViejoVis
            End Sub

            Protected Friend Sub Save(ByVal Archivo As Integer)
                GuardaSTR(Archivo, Desc)
                GuardaSTR(Archivo, Nom)
                GuardaSTR(Archivo, FRM)
                GuardaSTR(Archivo, ID)
                FilePut(Archivo, Lf)
                FilePut(Archivo, Tp)
                FilePut(Archivo, TipRan)
                FilePut(Archivo, Vis)
                FilePut(Archivo, NumRan)
                ' Rango is written twice, and Open reads it twice at the same point to keep the
                ' following fields aligned.
                FilePut(Archivo, Rango) 'Rangos de la Escala de Radios
                FilePut(Archivo, Rango)
                GuardaFuente(Archivo, Fuen)
                FilePut(Archivo, MaxESC)
                FilePut(Archivo, MinESC)
                GuardaSTR(Archivo, TagExt)
                GuardaSTR(Archivo, ColRelleno.ToString)
            End Sub
            Protected Friend Sub Open(ByVal Archivo As Integer)
                Desc = LeerSTR(Archivo)
                Nom = LeerSTR(Archivo)
                FRM = LeerSTR(Archivo)
                ID = LeerSTR(Archivo)
                FileGet(Archivo, Lf)
                FileGet(Archivo, Tp)
                BorPal.Left = Lf
                BorPal.Top = Tp
                Dim tTipoRan As Integer
                FileGet(Archivo, tTipoRan)
                TipRan = CType(tTipoRan, TipoEscala)
                FileGet(Archivo, Vis)
                FileGet(Archivo, NumRan)
                ReDim Rango(NumRan)
                FileGet(Archivo, Rango) 'Rangos de la Escala de Radios
                ' The second read overwrites the first one; both reads are needed to move past
                ' both stored copies.
                FileGet(Archivo, Rango)
                Fuen = LeerFuente(Archivo)
                FileGet(Archivo, MaxESC)
                FileGet(Archivo, MinESC)
                TagExt = LeerSTR(Archivo)
                Dim tColor As String = LeerSTR(Archivo)
                ColRelleno = Str2Color(tColor)
                If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
                BroFONDO = New Drawing2D.HatchBrush(Drawing2D.HatchStyle.BackwardDiagonal, Color.White, ColRelleno)
                Dim ViejoVis As Boolean = Vis
                Vis = True
                Redibujar()
                Vis = ViejoVis
            End Sub

            ''' <summary>
            ''' Double-clicking opens the property dialog on this legend, owned by the third
            ''' ancestor of AreaPlano, and disposes the dialog once it closes.
            ''' </summary>
            Private Sub BorPal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorPal.DoubleClick
                Dim ventana As New frmCONFOBJ
                ventana.PropVisual.SelectedObject = Me
                Dim PadreAreaPlano As Object = AreaPlano.Parent
                PadreAreaPlano = PadreAreaPlano.Parent
                PadreAreaPlano = PadreAreaPlano.Parent
                ventana.ShowDialog(PadreAreaPlano)
                ventana.Dispose()
                PadreAreaPlano = Nothing
            End Sub

            ''' <summary>
            ''' Records the screen cursor position and the control's start position, and sets SelPAL
            ''' to begin a drag.
            ''' </summary>
            Private Sub BorPal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseDown
                IniPos = Cursor.Position
                IniUbiX = BorPal.Left
                IniUbiY = BorPal.Top
                SelPAL = True
            End Sub

            ''' <summary>
            ''' The control moves by the cursor's screen delta, which does not depend on the
            ''' control's own coordinates. E.g. a start at (300,200) with the control at (50,40) and
            ''' the cursor now at (310,215) gives Left 60, Top 55.
            ''' </summary>
            Private Sub BorPal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseMove
                If SelPAL = False Then Exit Sub
                Dim Dif As Point
                Dim X, Y As Single
                Dif = Cursor.Position
                X = IniPos.X - Dif.X : Y = IniPos.Y - Dif.Y
                BorPal.Top = IniUbiY - Y
                BorPal.Left = IniUbiX - X
                ' Repaints the plotting area behind the moved control.
                AreaPlano.Refresh()
            End Sub
            ''' <summary>
            ''' Ends the drag and stores the new position in Lf/Tp, which Save and SaveUndo write.
            ''' </summary>
            Private Sub BorPal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseUp
                SelPAL = False
                Lf = BorPal.Left
                Tp = BorPal.Top
            End Sub
        End Class

        ''' <summary>
        ''' A growable array of Circulo objects in which each element's ID equals its index. Count
        ''' returns the upper bound (Length - 1) or -1, so loops run 0 To Count.
        ''' </summary>
        Public Class ColeccionCirculos
            Protected ACirculos() As Circulo
            Protected Friend Cap As Capa

            Public ReadOnly Property Count() As Integer
                Get
                    If Not IsNothing(ACirculos) Then : Return ACirculos.Length - 1 : Else : Return -1 : End If
                End Get
            End Property

            ''' <summary>
            ''' Stamps the new element's ID with its index and returns Count, which is that index.
            ''' ReDim Preserve copies the array on each call.
            ''' </summary>
            Public Function Add(ByVal Cir As Circulo) As Integer
                If ACirculos Is Nothing Then
                    ReDim ACirculos(0)
                    ACirculos(0) = Cir : ACirculos(0).ID = 0
                Else
                    Dim UpBound As Integer = ACirculos.GetUpperBound(0)
                    ReDim Preserve ACirculos(UpBound + 1)
                    ACirculos(UpBound + 1) = Cir : ACirculos(UpBound + 1).ID = UpBound + 1
                End If
                Return Count
            End Function

            ''' <summary>
            ''' Drops the references without calling Dispose on the elements, unlike Dispose, Remove
            ''' and RemoveAt.
            ''' </summary>
            Public Sub Clear()
                If Not IsNothing(ACirculos) Then
                    Array.Clear(ACirculos, 0, ACirculos.Length)
                    ACirculos = Nothing
                End If
            End Sub

            ''' <summary>
            ''' Total is an upper bound: -1 gives an empty array and lower values are clamped to -1.
            ''' Existing elements are kept, new slots are Nothing, and no IDs are assigned.
            ''' </summary>
            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve ACirculos(Total)
            End Sub

            ''' <summary>
            ''' Direct positional access through GetValue/SetValue; an out-of-range index throws.
            ''' </summary>
            Default Public Property Item(ByVal Index As Long) As Circulo
                Get
                    Dim Var As Object = ACirculos.GetValue(Index)
                    Item = Var
                End Get
                Set(ByVal Value As Circulo)
                    ACirculos.SetValue(Value, Index)
                End Set
            End Property

            ''' <summary>
            ''' Linear search by ID that returns the first match or Nothing. The setter does nothing
            ''' when no element has that ID.
            ''' </summary>
            Public Property ItemID(ByVal IDBusca As Integer) As Circulo
                Get
                    If Not IsNothing(ACirculos) Then
                        Dim i As Integer
                        For i = 0 To ACirculos.Length - 1
                            If ACirculos(i).ID = IDBusca Then ItemID = ACirculos(i) : Exit Property
                        Next i
                    End If
                    Return Nothing
                End Get
                Set(ByVal Value As Circulo)
                    If Not IsNothing(ACirculos) Then
                        Dim i As Integer
                        For i = 0 To ACirculos.Length - 1
                            If ACirculos(i).ID = IDBusca Then ACirculos(i) = Value : Exit Property
                        Next i
                    End If
                End Set
            End Property


            ''' <summary>
            ''' Finds the element by reference, disposes it, shifts later elements left and
            ''' renumbers their IDs, then shrinks the array. E.g. removing index 1 of 4 moves items
            ''' 2 and 3 to 1 and 2.
            ''' </summary>
            Public Sub Remove(ByRef Value As Grilla)
                Dim i As Integer, FindInd As Integer = -1

                If IsNothing(ACirculos) Then Exit Sub
                If IsNothing(Value) Then Exit Sub

                For i = 0 To ACirculos.Length - 1
                    If ACirculos(i) Is Value Then FindInd = i : Exit For
                Next i
                If FindInd < 0 Then Exit Sub

                ACirculos(FindInd).Dispose()
                ACirculos(FindInd) = Nothing
                For i = FindInd To ACirculos.Length - 2
                    ACirculos(i) = ACirculos(i + 1)
                    ACirculos(i).ID = i
                Next i
                ACirculos(ACirculos.Length - 1) = Nothing
                ' Removing the last element sets the array to Nothing, so Count returns -1.
                If ACirculos.Length - 2 >= 0 Then : ReDim Preserve ACirculos(ACirculos.Length - 2) : Else : ACirculos = Nothing : End If
            End Sub

            ''' <summary>
            ''' Same shift-and-renumber as Remove, but by position; negative or too-large indices
            ''' are ignored.
            ''' </summary>
            Public Sub RemoveAt(ByVal Index As Integer)
                If IsNothing(ACirculos) Then Exit Sub
                If Index < 0 Then Exit Sub
                If Index > ACirculos.Length - 1 Then Exit Sub
                ACirculos(Index).Dispose()
                ACirculos(Index) = Nothing
                For i As Integer = Index To ACirculos.Length - 2
                    ACirculos(i) = ACirculos(i + 1)
                    ACirculos(i).ID = i
                Next i
                ACirculos(ACirculos.Length - 1) = Nothing
                If ACirculos.Length - 2 >= 0 Then : ReDim Preserve ACirculos(ACirculos.Length - 2) : Else : ACirculos = Nothing : End If
            End Sub

            ''' <summary>
            ''' Redraws each circle and advances the layer counter ConObjs against ToTObjs + 1.
            ''' Progress is sent only after a rise of more than 5%; e.g. with ToTObjs 199 and
            ''' ConObjs starting at 0, the first report comes at the 11th object (0.055).
            ''' </summary>
            Public Sub Redibujar()
                Dim i As Long = 0
                Dim Av, AvA As Single
                For i = 0 To Count
                    ACirculos(i).Redibujar()
                    Call CronosActual(False)
                    Cap.ConObjs += 1
                    Av = Cap.ConObjs / (Cap.ToTObjs + 1)
                    If Av - AvA > 0.05 Then
                        EnviarAvance(Av) : AvA = Av
                    End If
                    ' The loop stops after the current object when a redraw cancel is flagged or
                    ' Escape is held.
                    If CancelRedraw = True Then Exit For
                    If KeyStatus(Keys.Escape) Then Exit For
                Next
            End Sub

            ''' <summary>
            ''' Disposes every element and then releases the array.
            ''' </summary>
            Public Sub Dispose()
                If IsNothing(ACirculos) Then Exit Sub
                For i As Integer = 0 To UBound(ACirculos)
                    ACirculos(i).Dispose()
                Next i
                ACirculos = Nothing
            End Sub

            ''' <summary>
            ''' Writes the upper bound first, then each element in order, reporting progress after
            ''' each rise of more than 2.5%.
            ''' </summary>
            Protected Friend Sub Save(ByVal Archivo As Integer)
                If Not IsNothing(Cap) Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt22)

                Dim i As Integer, CurAv, Av As Single
                Dim Tot As Integer = Count
                FilePut(Archivo, Tot)
                CurAv = 0
                For i = 0 To Tot
                    If (i / (Tot + 1) - CurAv) > 0.025 Then CurAv = i / (Tot + 1) : EnviarAvance(CurAv)
                    ACirculos(i).Save(Archivo)
                Next i
            End Sub
            ''' <summary>
            ''' Tot is the stored upper bound. The array is resized to it only when the layer's
            ''' Shape is Nothing. Otherwise the current size is kept, and only slots up to Tot are
            ''' read from the file.
            ''' </summary>
            Protected Friend Sub Open(ByVal Archivo As Integer)
                If Not Cap.Ocultar Then EnviarMensaje(Cap.Nombre & My.Resources.ContRes.ContSAIGTxt22)
                Dim Tot As Integer, Av, AvA As Single
                Dim UbiC As New PointF(0, 0)
                Dim i As Integer
                FileGet(Archivo, Tot)
                If IsNothing(Cap.Shape) Then Call Dimensionar(Tot)
                For i = 0 To ACirculos.Length - 1
                    Av = i / (Tot + 1)
                    If Av - AvA > 0.025 Then AvA = Av : EnviarAvance(AvA)
                    ' Empty slots get a new Circulo at (0,0), and every element is linked to this
                    ' layer through CapaPadre.
                    If IsNothing(ACirculos(i)) Then ACirculos(i) = New Circulo(Cap, i, UbiC, 0.001)
                    ACirculos(i).CapaPadre = Cap
                    If i <= Tot Then Call ACirculos(i).Open(Archivo)
                Next i
            End Sub
            ''' <summary>
            ''' Starts with a zero-length array rather than Nothing, so Count is -1 and the first
            ''' Add grows the array to index 0.
            ''' </summary>
            Public Sub New(ByVal CapObj As Capa)
                ReDim ACirculos(-1)
                Cap = CapObj
            End Sub
        End Class

        Partial Public Class ColeccionPoliLineas
            Protected APoliLineas() As PoliLinea
            Protected Friend Cap As Capa

            ''' <summary>
            ''' Same index-equals-ID scheme as ColeccionCirculos, here for PoliLinea objects.
            ''' </summary>
            Public Sub New(ByVal CapObj As Capa)
                ReDim APoliLineas(-1)
                Cap = CapObj
            End Sub

            Public ReadOnly Property Count() As Integer
                Get
                    If Not IsNothing(APoliLineas) Then : Return APoliLineas.Length - 1 : Else : Return -1 : End If
                End Get
            End Property

            ''' <summary>
            ''' Pol is passed ByRef but only read. The returned Count is the new element's index.
            ''' </summary>
            Public Function Add(ByRef Pol As PoliLinea) As Integer
                If APoliLineas Is Nothing Then
                    ReDim APoliLineas(0)
                    APoliLineas(0) = Pol : APoliLineas(0).ID = 0
                Else
                    Dim UpBound As Integer = APoliLineas.GetUpperBound(0)
                    ReDim Preserve APoliLineas(UpBound + 1)
                    APoliLineas(UpBound + 1) = Pol : APoliLineas(UpBound + 1).ID = UpBound + 1
                End If
                Return Count
            End Function

            Public Sub Clear()
                If Not IsNothing(APoliLineas) Then
                    Array.Clear(APoliLineas, 0, APoliLineas.Length)
                    APoliLineas = Nothing
                End If
            End Sub

            Public Sub Dimensionar(ByVal Total As Long)
                If Total < -1 Then Total = -1
                ReDim Preserve APoliLineas(Total)
            End Sub

            ''' <summary>
            ''' Positional access without bounds checks; an out-of-range index throws.
            ''' </summary>
            Default Public Property Item(ByVal Index As Long) As PoliLinea
                Get
                    Dim Var As Object = APoliLineas.GetValue(Index)
                    Item = Var
                End Get
                Set(ByVal Value As PoliLinea)
                    APoliLineas.SetValue(Value, Index)
                End Set
            End Property

            ''' <summary>
            ''' Linear search by ID that returns Nothing when no match is found; the setter ignores
            ''' unknown IDs.
            ''' </summary>
            Public Property ItemID(ByVal IDBusca As Integer) As PoliLinea
                Get
                    If Not IsNothing(APoliLineas) Then
                        Dim i As Integer
                        For i = 0 To APoliLineas.Length - 1
                            If APoliLineas(i).ID = IDBusca Then ItemID = APoliLineas(i) : Exit Property
                        Next i
                    End If
                    Return Nothing
                End Get
                Set(ByVal Value As PoliLinea)
                    If Not IsNothing(APoliLineas) Then
                        Dim i As Integer
                        For i = 0 To APoliLineas.Length - 1
                            If APoliLineas(i).ID = IDBusca Then APoliLineas(i) = Value : Exit Property
                        Next i
                    End If
                End Set
            End Property
        End Class
    End Class

End Class
