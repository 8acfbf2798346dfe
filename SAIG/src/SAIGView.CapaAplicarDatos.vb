' Pushes values from the layer's data table onto its drawn figures and saves or restores the
' layer's settings. AplicarDatos resets every polyline, circle and text, then takes each linked
' field in turn (centre X, centre Y, scale, fill colour, tag, border colour). It reads the
' column's range and maps each row onto one figure by position, setting its offset, scale, tag or
' palette colour. The color (PalCOL) and scale (PalESC) palettes are set up from those ranges.
' SaveUndo/OpenUndo and Save write and read fields in a fixed order that both sides must match
' exactly.
Imports SAIG.modSQL
Imports SAIG.SAIGSQL
Imports OleDb
Imports SAIG.modManFiles
Imports SAIG.Semaforo
Imports System.Runtime.InteropServices

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl
    Partial Public Class Capa
#Region "Funciones y subrutinas"
#Region "Asignar Valores de Tabla a la Capa Grafica"
        ''' <summary>
        ''' Returns True only when it gets through every field; an early exit or a rejected
        ''' re-entrant call leaves the default False. CamPalFondo False keeps the colour palette's
        ''' current Max/Min instead of resetting them to the data range.
        ''' </summary>
        Public Function AplicarDatos(Optional ByVal CamPalFondo As Boolean = True) As Boolean
            ' Static flag shared by all calls on this instance; a call made while one is running,
            ' such as one raised from a palette update, returns at once.
            Static AplicandoDat As Boolean = False

            If AplicandoDat Then Exit Function
            AplicandoDat = True
            Dim Anterior As Boolean = False
            Try
            ' Palette events stay off while many palette properties change; the Finally block
            ' turns them back on.
            PalCOL.GenEvento = False
            PalESC.GenEvento = False

            ' Jumping to Salir still runs the Finally block, so the palettes and the redraw flag
            ' are restored even on these early exits.
            If IsNothing(SQLComan) Then
                 GoTo Salir
            End If
            If NomTab = "" Then
                 GoTo Salir
            End If

            CamCONF = True
            EnviarMensaje(My.Resources.ContRes.ContSAIGTxt30)
            ' Automatic redraw is held off during the whole pass and restored to this saved value
            ' in Finally.
            Anterior = ActivarREDIB
            ActivarREDIB = False

                ' Clears earlier results (offsets, scale, colours) so that fields no longer linked
                ' leave figures at the layer defaults.
                For i = 0 To CapPoliLineas.Count
                    CapPoliLineas.Item(i).Brocha = Brocha
                    CapPoliLineas.Item(i).Escala = 1
                    CapPoliLineas.Item(i).PosRelX = 0
                    CapPoliLineas.Item(i).PosRelY = 0
                    CapPoliLineas.Item(i).Lapiz = Lapiz
                Next

                For i = 0 To CapCirculos.Count
                    CapCirculos.Item(i).Brocha = Brocha
                    CapCirculos.Item(i).Escala = 1
                    CapCirculos.Item(i).PosRelX = 0
                    CapCirculos.Item(i).PosRelY = 0
                    CapCirculos.Item(i).Lapiz = Lapiz
                Next

                ' Texts take the text colour brush and have no pen to reset.
                For i = 0 To CapTextos.Count
                    CapTextos.Item(i).Brocha = ColTexto
                    CapTextos.Item(i).Escala = 1
                    CapTextos.Item(i).PosRelX = 0
                    CapTextos.Item(i).PosRelY = 0
                Next

                Dibujar_TAG = SiNO.No

                ' And binds tighter than Or, so this reads (no colour field and no border field)
                ' or layer hidden.
                If IDCampoColor < 0 And IDCampoBorde < 0 Or Not EsVis Then PalCOL.Visible = SiNO.No
                If IDCampoEsc < 0 Or Not EsVis Then PalESC.Visible = SiNO.No
                Dim ValMax As Single
                Dim ValMin As Single
                Dim Iz As Integer
                ' Each pass handles one linked field: 0 centre X, 1 centre Y, 2 scale, 3 fill
                ' colour, 4 tag, 5 border colour; a negative field id means not linked.
                For Ij As Integer = 0 To 5
                    Select Case Ij
                        Case 0
                            Iz = IDCampoCenX
                        Case 1
                            Iz = IDCampoCenY
                        Case 2
                            Iz = IDCampoEsc
                        Case 3
                            Iz = IDCampoColor
                        Case 4
                            Iz = IDCampoTag
                        Case 5
                            Iz = IDCampoBorde
                    End Select

                    If Iz >= 0 Then
                        ' A field id beyond the known columns causes the table and field list to
                        ' be reloaded once; if it is still out of range the field is skipped.
                        If Iz > ConDatCol Then
                            Shape.LlenarTabla()
                            ActualizarCampos()
                            If Iz > ConDatCol Then GoTo Sig
                        End If
                        ' Non-numeric columns give no range, so they apply nothing; for fill or
                        ' border colour they also hide the colour palette.
                        If Not DatTip(Iz).IsValueType Then
                            If Ij = 3 Or Ij = 5 Then PalCOL.Visible = SiNO.No
                        Else
                            ' Fills ValMax and ValMin from the column; if that fails the field is
                            ' skipped.
                            If Not LeerMAXMIN(SETDatos.Tables(0), DatCol(Iz), ValMax, ValMin) Then GoTo Sig

                            Dim l As Integer
                            ' Iz turns from a field-list index into the matching column position
                            ' in the dataset, matched without regard to case; with no match it
                            ' keeps the field-list index.
                            For l = 0 To SETDatos.Tables(0).Columns.Count - 1
                                If UCase(DatCol(Iz)) = UCase(SETDatos.Tables(0).Columns.Item(l).ColumnName) Then
                                    Iz = l
                                    Exit For
                                End If
                            Next

                            Dim numInt As Integer
                            Dim ValRangos() As Single
                            Dim NumRangos As Single

                            '/////////////// ASIGNAR DATOS DE LA PALETA DE COLORES ////////////////
                            If Ij = 3 Or Ij = 5 Then 'Paleta usada para el color de Objetos
                                ' Each palette pen takes the brush of the same index and the
                                ' layer's line width, so borders and fills in one range share a
                                ' colour.
                                PalCOL.CapaAsociada = Me
                                numInt = PalCOL.TotalRangos - 1
                                For l = 0 To numInt
                                    PalCOL.Lapiz(l).Brush = PalCOL.Brocha(l)
                                    PalCOL.Lapiz(l).Width = Ancho
                                Next
                                If CamPalFondo Then
                                    PalCOL.Max = ValMax
                                    PalCOL.Min = ValMin
                                    PalCOL.Expandir_Rango = TipoPaleta.Lineal_Máximo_Mínimo
                                End If
                                PalCOL.Nombre = CapNam
                                PalCOL.Descripcion = My.Resources.ContRes.ContSAIGTxt31 & NomDirCorto(CapNam, 10) & My.Resources.ContRes.ContSAIGTxt32 & NomDirCorto(UCase(SETDatos.Tables(0).Columns(Iz).ColumnName), 10)
                                PalCOL.RedibPaleta()
                                If EsVis Then PalCOL.Visible = SiNO.Si
                                ' ValRangos holds the range bounds used for the per-row lookup
                                ' below.
                                ValRangos = PalCOL.Rangos
                                NumRangos = PalCOL.TotalRangos - 1
                            End If
                            '/////////////////////////////////////////////////////

                            For n = 0 To SETDatos.Tables(0).Rows.Count - 1
                                Dim Fig As Object

                                ' Rows map to figures in order: polylines first, then circles,
                                ' then texts. With CapPoliLineas.Count = 2 and CapCirculos.Count =
                                ' 1, rows 0–2 are polylines, rows 3–4 circles (n − 3), and rows 5
                                ' and up texts (n − 5).
                                If n <= CapPoliLineas.Count Then
                                    Fig = CapPoliLineas.Item(n)
                                ElseIf (n - (CapPoliLineas.Count + 1)) <= CapCirculos.Count And n >= 0 Then
                                    Fig = CapCirculos.Item(n - (CapPoliLineas.Count + 1))
                                ElseIf (n - (CapPoliLineas.Count + CapCirculos.Count + 2)) <= CapTextos.Count And n >= 0 Then
                                    Fig = CapTextos.Item(n - (CapPoliLineas.Count + CapCirculos.Count + 2))
                                End If

                                ' A null cell leaves that figure as it was reset above.
                                If Not VarType(SETDatos.Tables(0).Rows(n).Item(Iz)) = VariantType.Null Then
                                    Dim temp As Single = SETDatos.Tables(0).Rows(n).Item(Iz)
                                    Dim j As Single


                                    '//////////////////////////////////////////////////////////
                                    Select Case Ij
                                        Case 0
                                            ' Stores the offset from the figure's own centre: MinX
                                            ' 10, MaxX 30 and a value of 50 give PosRelX 30, so
                                            ' the centre (20) plus 30 lands at 50.
                                            Fig.PosRelX = temp - (Fig.MaxX + Fig.MinX) / 2
                                        Case 1
                                            Fig.PosRelY = temp - (Fig.MaxY + Fig.MinY) / 2
                                        Case 2
                                            ' Also tracks the smallest and largest figure
                                            ' half-extent in MinRAD/MaxRAD, later handed to the
                                            ' scale palette.
                                            Fig.Escala = temp
                                            Dim Radio As Single = (Math.Abs(Fig.MaxX - Fig.MinX) + Math.Abs(Fig.MaxY - Fig.MinY)) / 2
                                            If Radio < MinRAD Then MinRAD = Radio
                                            If Radio > MaxRAD Then MaxRAD = Radio
                                        Case 4
                                            Fig.Tag = temp
                                        Case Else
                                            ' Picks the range index: at or below the first bound
                                            ' gives 0; otherwise the first j with ValRangos(j) <
                                            ' value ≤ ValRangos(j+1). Bounds 0, 10, 20 and a value
                                            ' of 15 give j = 1. A value above all bounds leaves j
                                            ' at NumRangos once the loop ends.
                                            If temp <= (ValRangos(0)) Then
                                                j = 0
                                            Else
                                                For j = 0 To NumRangos - 1
                                                    If (temp > (ValRangos(j)) And temp <= (ValRangos(j + 1))) Then
                                                        Exit For
                                                    End If
                                                Next
                                            End If
                                    End Select

                                    ' With BorFon set, fill and border both take the palette
                                    ' colour, whichever of the two fields drives it.
                                    If Ij = 3 Then
                                        Fig.Brocha = PalCOL.Brocha(j)
                                        If BorFon = True Then Fig.Lapiz = PalCOL.Lapiz(j)
                                    ElseIf Ij = 5 Then
                                        Fig.Lapiz = PalCOL.Lapiz(j)
                                        If BorFon = True Then Fig.Brocha = PalCOL.Brocha(j)
                                    End If


                                End If
                            Next
                        End If
                    End If
Sig:
                    ' Sig is reached both normally and from skipped fields, so the tag flag and
                    ' the scale palette are set up whenever their field is linked.
                    If IDCampoTag >= 0 And Ij = 4 Then Dibujar_TAG = SiNO.Si
                    If IDCampoEsc >= 0 And Ij = 2 Then
                        ' Widens a zero-width scale range: 5 and 5 give a Max of 5.5; 0 and 0 give
                        ' a Max of 1.
                        If ValMax = ValMin Then
                            If Not ValMax = 0 Then
                                ValMax = ValMax + 0.1 * Math.Abs(ValMax)
                            Else
                                ValMax = 1
                            End If
                        End If
                        PalESC.CapaAsociada = Me
                        PalESC.MaxDato = ValMax
                        PalESC.MinDato = ValMin
                        ' The palette's display limits are replaced by the data range only while
                        ' they are still equal (unset).
                        If PalESC.Max = PalESC.Min Then
                            PalESC.Max = ValMax
                            PalESC.Min = ValMin
                        End If
                        PalESC.MaxRAD = MaxRAD
                        PalESC.MinRAD = MinRAD
                        PalESC.ExpRan()
                        If EsVis Then PalCOL.Visible = SiNO.Si
                        PalESC.Descripcion = My.Resources.ContRes.ContSAIGTxt31 & NomDirCorto(CapNam, 10) & My.Resources.ContRes.ContSAIGTxt33 & NomDirCorto(DatCol(IDCampoEsc), 10)
                        PalESC.Nombre = CapNam
                        PalESC.Redibujar()
                    End If
                Next
                AplicarDatos = True

' Target of the early exits; falls straight into Finally.
Salir:
            Finally
            Try
                ' Errors from forcing garbage collection are ignored so that the restore steps
                ' below always run.
                System.GC.WaitForPendingFinalizers()
                System.GC.Collect()
            Catch
            End Try

            CalLimites()
            ' Visibility is recomputed from the linked fields, overriding whatever the loop set.
            PalCOL.Visible = (IDCampoColor >= 0 Or IDCampoBorde >= 0) And EsVis
            PalESC.Visible = (IDCampoEsc >= 0) And EsVis
            PalCOL.GenEvento = True
            PalESC.GenEvento = True

            EnviarMensaje("")
            ' Clears the re-entry guard last so that a new call can start.
            AplicandoDat = False
            ActivarREDIB = Anterior
            End Try


        End Function
#End Region

#Region "Manejo de Undo Redo"
        ''' <summary>
        ''' Writes the layer settings for undo. OpenUndo reads them back in exactly this order, so
        ''' any field added or moved here must change there too.
        ''' </summary>
        Protected Friend Sub SaveUndo(ByVal Archivo As Integer)
            GuardaSTR(Archivo, CapNam)
            GuardaSTR(Archivo, CapDes)
            GuardaSTR(Archivo, CapaHandle)
            FilePut(Archivo, EsVis)
            FilePut(Archivo, Ocul)
            FilePut(Archivo, VerAerea)
            GuardaFuente(Archivo, CapFuente)
            Dim tipo As Type
            ' The brush type name is always written; the colour follows only for a SolidBrush,
            ' which is the only case OpenUndo reads a colour for.
            tipo = Broc.GetType
            GuardaSTR(Archivo, tipo.ToString)
            Select Case tipo.ToString
                Case "System.Drawing.SolidBrush"
                    Dim Bro As System.Drawing.SolidBrush
                    Bro = Broc
                    GuardaSTR(Archivo, Bro.Color.ToString)
            End Select
            FilePut(Archivo, CapLap.Width)
            GuardaSTR(Archivo, CapLap.Color.ToString)
            Dim BroTex As System.Drawing.SolidBrush
            ' The text colour is cast to SolidBrush, so any other brush type throws here.
            BroTex = ColTexto
            GuardaSTR(Archivo, BroTex.Color.ToString)
            FilePut(Archivo, Sel)
            GuardaSTR(Archivo, ArcFot)
            FilePut(Archivo, EscGlo)
            FilePut(Archivo, TABLA_VIS)
            GuardaSTR(Archivo, DirUbi)
            FilePut(Archivo, DegCAPA)
            FilePut(Archivo, RiesgoSel)
            FilePut(Archivo, VerID)
            FilePut(Archivo, VerTag)
            FilePut(Archivo, TransFondo)
            FilePut(Archivo, IDCampoCenX)
            FilePut(Archivo, IDCampoCenY)
            FilePut(Archivo, IDCampoEsc)
            FilePut(Archivo, IDCampoColor)
            FilePut(Archivo, IDCampoTag)
            FilePut(Archivo, IDCampoBorde)
            FilePut(Archivo, BorFon)
            ' The colour palette writes its own undo data last; OpenUndo reads it in the same
            ' place.
            PalCOL.SaveUndo(Archivo)
        End Sub

        ''' <summary>
        ''' Full save: like SaveUndo, but it starts with the data source, writes VarCapaId instead
        ''' of CapaHandle, and puts the polylines, texts, both palettes and circles between Sel and
        ''' the photo file.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            ' Records where this layer's block starts in the open file number.
            IniArch = Seek(Archivo)
            GuardaSTR(Archivo, OrigenDatos)
            GuardaSTR(Archivo, CapNam)
            GuardaSTR(Archivo, CapDes)
            GuardaSTR(Archivo, VarCapaId)
            FilePut(Archivo, EsVis)
            FilePut(Archivo, Ocul)
            FilePut(Archivo, VerAerea)
            GuardaFuente(Archivo, CapFuente)
            Dim tipo As Type
            tipo = Broc.GetType
            GuardaSTR(Archivo, tipo.ToString)
            Select Case tipo.ToString
                Case "System.Drawing.SolidBrush"
                    Dim Bro As System.Drawing.SolidBrush
                    Bro = Broc
                    GuardaSTR(Archivo, Bro.Color.ToString)
            End Select
            FilePut(Archivo, CapLap.Width)
            GuardaSTR(Archivo, CapLap.Color.ToString)
            Dim BroTex As System.Drawing.SolidBrush
            BroTex = ColTexto
            GuardaSTR(Archivo, BroTex.Color.ToString)
            FilePut(Archivo, Sel)
            CapPoliLineas.Save(Archivo)
            CapTextos.Save(Archivo)
            PalCOL.Save(Archivo)
            PalESC.Save(Archivo)
            CapCirculos.Save(Archivo)
            GuardaSTR(Archivo, ArcFot)
            FilePut(Archivo, EscGlo)
            FilePut(Archivo, TABLA_VIS)
            GuardaSTR(Archivo, DirUbi)
            FilePut(Archivo, DegCAPA)
            FilePut(Archivo, RiesgoSel)
            FilePut(Archivo, VerID)
            FilePut(Archivo, VerTag)
            FilePut(Archivo, TransFondo)
            FilePut(Archivo, IDCampoCenX)
            FilePut(Archivo, IDCampoCenY)
            FilePut(Archivo, IDCampoEsc)
            FilePut(Archivo, IDCampoColor)
            FilePut(Archivo, IDCampoTag)
            FilePut(Archivo, IDCampoBorde)
            FilePut(Archivo, BorFon)
            ' Writes the start position, then FinArch, which is the position where FinArch itself
            ' is written.
            FilePut(Archivo, IniArch)
            FinArch = Seek(Archivo)
            FilePut(Archivo, FinArch)
        End Sub

        ''' <summary>
        ''' Opens a reader over every column of the layer's table using the shared command; any
        ''' error returns Nothing, which callers have to check.
        ''' </summary>
        Protected Function ConecBas() As OleDbDataReader
            Try
                ' Closing brackets in the table name are doubled so the name stays a single
                ' bracketed identifier: a]b becomes [a]]b].
                SQLComan.CommandText = "SELECT * FROM [" & Replace(NomTab, "]", "]]") & "]"
                ConecBas = SQLComan.ExecuteReader
            Catch
                ConecBas = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Restores the state written by SaveUndo, in the same order. Setting-backed values are
        ''' saved first and compared after reading, so their property setters run only for values
        ''' that changed.
        ''' </summary>
        Protected Friend Function OpenUndo(ByVal Archivo As Integer) As Boolean
            Dim CargAjust As Boolean = False
            Dim ArcFAux As String = ArcFot
            Dim Dat1 As String, Dat2 As System.Drawing.SolidBrush, Dat3 As Single
            Dim BacTrans As Single = TransFondo
            ' Backups of the field ids are held as strings; the comparisons below convert them
            ' back through Visual Basic's implicit conversion.
            Dim BacCenX As String = IDCampoCenX
            Dim BacCenY As String = IDCampoCenY
            Dim BacEsc As String = IDCampoEsc
            Dim BacCol As String = IDCampoColor
            Dim BacTag As String = IDCampoTag
            Dim BacBor As String = IDCampoBorde
            Dim BacTagBor As Boolean = BorFon
            CapNam = LeerSTR(Archivo)
            PalCOL.Nombre = CapNam
            CapDes = LeerSTR(Archivo)
            CapaHandle = LeerSTR(Archivo)
            FileGet(Archivo, EsVis)
            FileGet(Archivo, Ocul)
            FileGet(Archivo, VerAerea)
            CapFuente = LeerFuente(Archivo)
            Dat1 = LeerSTR(Archivo)
            ' Only a SolidBrush record has a colour to read; for any other type name the current
            ' fill brush is kept.
            Select Case Dat1
                Case "System.Drawing.SolidBrush"
                    Dat1 = LeerSTR(Archivo)
                    Broc = New System.Drawing.SolidBrush(Str2Color(Dat1))
            End Select
            FileGet(Archivo, Dat3)
            CapLap.Width = Dat3
            Dat1 = LeerSTR(Archivo)
            CapLap.Color = Str2Color(Dat1)
            Dat1 = LeerSTR(Archivo)
            ' Changes the colour of the existing text brush object rather than creating a new one.
            Dat2 = ColTexto
            Dat2.Color = Str2Color(Dat1)
            FileGet(Archivo, Sel)
            ArcFot = LeerSTR(Archivo)
            ' The stored photo path is passed through BuscarFile before use.
            ArcFot = BuscarFile(ArcFot)
            FileGet(Archivo, EscGlo)
            FileGet(Archivo, TABLA_VIS)
            DirUbi = LeerSTR(Archivo)
            FileGet(Archivo, DegCAPA)
            FileGet(Archivo, RiesgoSel)
            FileGet(Archivo, VerID)
            FileGet(Archivo, VerTag)
            FileGet(Archivo, TransFondo)
            FileGet(Archivo, IDCampoCenX)
            FileGet(Archivo, IDCampoCenY)
            FileGet(Archivo, IDCampoEsc)
            FileGet(Archivo, IDCampoColor)
            FileGet(Archivo, IDCampoTag)
            FileGet(Archivo, IDCampoBorde)
            FileGet(Archivo, BorFon)
            ' Assigning the properties, not just the fields, runs their setters for the changed
            ' values.
            If Not BacTagBor = BorFon Then BordeFondo = BorFon
            If Not ArcFAux = ArcFot Then Fotos = ArcFot
            If Not BacTrans = TransFondo Then Transparencia = TransFondo
            Dim AuxB As String

            ' A field id that cannot be looked up, such as an unlinked negative id, yields an
            ' empty field name.
            Try
                AuxB = DatCol(IDCampoCenX)
            Catch
                AuxB = ""
            End Try

            ' Each linked-field property is reassigned by column name only when its id changed.
            If Not BacCenX = IDCampoCenX Then CenXAsoc = AuxB
            Try
                AuxB = DatCol(IDCampoCenY)
            Catch
                AuxB = ""
            End Try

            If Not BacCenY = IDCampoCenY Then CenYAsoc = AuxB

            Try
                AuxB = DatCol(IDCampoEsc)
            Catch
                AuxB = ""
            End Try

            If Not BacEsc = IDCampoEsc Then EscalaAsoc = AuxB

            Try
                AuxB = DatCol(IDCampoColor)
            Catch
                AuxB = ""
            End Try

            If Not BacCol = IDCampoColor Then FondoAsoc = AuxB

            Try
                AuxB = DatCol(IDCampoTag)
            Catch
                AuxB = ""
            End Try

            If Not BacTag = IDCampoTag Then TextoAsoc = AuxB

            Try
                AuxB = DatCol(IDCampoBorde)
            Catch
                AuxB = ""
            End Try

            If Not BacBor = IDCampoBorde Then BordeAsoc = AuxB

            ' The colour palette reads its own undo data last, matching where SaveUndo wrote it.
            PalCOL.OpenUndo(Archivo)
        End Function
#End Region

#End Region

    End Class

End Class
