' Aggregates attribute values from linked shape layers onto a destination layer and stores the
' results as new numeric columns, and keeps the form's selection lists in step. The apply handler
' parses each grouping command into field references and opens the DBF table and shape file of
' every referenced layer. It assigns each linked object to the lowest-numbered destination polygon
' that contains its centroid, then computes per-polygon statistics. These statistics are
' substituted into the command's expression, which is evaluated row by row before the destination
' table is saved and all resources are released. AvanceProg drives the shared progress bar during
' those loops, and the two combo handlers set the destination file name and fill the scenario,
' intensity and moment lists of the chosen grid.
Imports SAIG
Imports OleDb

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    '========================	Evaluar Comando	=======================================
    '===================== Evaluar Funciones =================================
    '====================== Evaluar Comando de Agrupamiento ==================

    Private Sub btAplicarFun2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAplicarFun2.Click
        ' These arrays and shp are parallel and indexed like Archivos: slot 0 is the destination
        ' table and later slots are linked tables.
        Dim da() As OleDbDataAdapter
        Dim CNDat() As OleDbConnection
        Dim ds() As DataSet
        Dim Carg() As Boolean
        Dim TDV() As DataTable


        Dim TipoError2 As TipErrorEvaluar

        Dim NomFun As String, NomCmp As String
        Dim Aux As Integer, NomCol As DataColumn

        Dim shp() As clsShapeFile
        Dim NomCamp As String

        Dim EstShp As Integer
        Dim Centro As System.Drawing.PointF
        Dim Archivos() As String

        Dim iapp As Integer, jApp As Integer

        Dim cr As Integer, C1 As Integer, cont As Integer, VCampo As Double

        Dim ListaEstad As DescFuncion()
        Dim NumFun As Integer
        Dim i As Integer, AuxAcum As Double
        ' The position of each name is reused as the case selector when statistics are computed: 0
        ' average, 1 max, 2 min, 3 standard deviation, 4 sum, 5 count.
        Dim funciones() As String = {"Prom(", "Max(", "Min(", "SDev(", "Suma(", "Contar("}
        '=== CAL.NET ===

        Dim EstShpCA As Integer
        ' For each linked table, Indices maps each shape to the destination shape that contains
        ' its centroid, or -1 if none does; TotEncon is the number of assigned shapes minus one.
        Dim Inic() As PolsInc, NumCA As Integer

        Dim TabAComp As DataGrid

        ReDim shp(-1), Archivos(0)
        '============================== INICIO DE RUTINA ===========================================
        '===========================================================================================
        If Me.lbComAgrup.Items.Count = 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt79
            Exit Sub
        End If

        If Proyecto.Archivo <> "" Then Proyecto.Save(Proyecto.Archivo)

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt71
        Refresh()

        WinOcupada()

        ' The destination file always occupies slot 0, so references to its own fields resolve to
        ' IDTabla 0, and the spatial loops start linked tables at 1.
        Archivos(0) = NomShaReunion2

        ReDim ListaEstad(Me.lbComAgrup.Items.Count - 1)

        '=====================================================
        For iapp = 0 To lbComAgrup.Items.Count - 1
            jApp = 1
            ' Each bracketed reference is cut out between [ and ]. For example, with
            ' Prom([2|x!AREA]) NomCmp becomes 2|x!AREA, Campo becomes AREA and the file index is
            ' 2.
            Aux = InStr(jApp, lbComAgrup.Items.Item(iapp), "[", CompareMethod.Binary)
            ReDim ListaEstad(iapp).Campos(-1)
            While Aux > 0

                ReDim Preserve ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length)
                jApp = InStr(Aux, lbComAgrup.Items.Item(iapp), "]", CompareMethod.Binary) + 1
                NomCmp = Mid(lbComAgrup.Items.Item(iapp), Aux + 1, jApp - Aux - 2)
                ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).NomComp = "[" + NomCmp + "]"

                For NumFun = 0 To funciones.Length - 1
                    ' Compares the characters just before [ with each function name, ignoring
                    ' case; the Aux > Len test keeps Mid from starting before the text. On a match
                    ' NomComp becomes the whole call, such as Prom([2|x!AREA]), so that the later
                    ' text replacement swaps the entire call for its computed value.
                    If Aux > Len(funciones(NumFun)) AndAlso UCase(Mid(lbComAgrup.Items.Item(iapp), Aux - Len(funciones(NumFun)), Len(funciones(NumFun)))) = UCase(funciones(NumFun)) Then
                        ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).NomComp = _
                             funciones(NumFun) + ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).NomComp + ")"
                        Exit For
                    End If
                Next

                ' Campo is the text after the first !; if there is no !, InStr gives 0 and the
                ' whole text is kept.
                ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).Campo = Mid(NomCmp, InStr(NomCmp, "!") + 1)
                ' Only the part before | remains, and Val turns it into the file index.
                NomCmp = Mid(NomCmp, 1, InStr(NomCmp, "|") - 1)


                Aux = InStr(jApp, lbComAgrup.Items.Item(iapp), "[")
                NumFun = Val(NomCmp)
                ' Indices up to the last entry of ArcPosPro address that list, and higher ones
                ' continue into TabVinAdi. For example, with three ArcPosPro entries, index 4 maps
                ' to TabVinAdi(1), the same scheme cbShapeDest uses.
                If NumFun <= UBound(ArcPosPro) Then
                    NomCmp = ArcPosPro(NumFun)

                    For i = 0 To UBound(Archivos)
                        If UCase(Archivos(i)) = UCase(NomCmp) Then
                            ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).IDTabla = i
                            Exit For
                        End If
                    Next

                Else
                    NumFun = NumFun - ArcPosPro.Length
                    NomCmp = TabVinAdi(NumFun)

                    For i = 0 To UBound(Archivos)
                        If UCase(Archivos(i)) = UCase(NomCmp) Then
                            ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).IDTabla = i
                            Exit For
                        End If
                    Next

                End If

                ' When the search finds no match, i ends one past the last slot, so the file is
                ' appended and receives a new IDTabla. As a result each file appears only once in
                ' Archivos.
                If i > UBound(Archivos) Then
                    ReDim Preserve Archivos(Archivos.Length)
                    Archivos(UBound(Archivos)) = NomCmp
                    ListaEstad(iapp).Campos(ListaEstad(iapp).Campos.Length - 1).IDTabla = UBound(Archivos)
                End If

            End While
        Next

        ReDim da(UBound(Archivos)), CNDat(UBound(Archivos)), ds(UBound(Archivos)), TDV(UBound(Archivos)), Carg(UBound(Archivos))

        '======================== INICIA CICLO DE GUARDA TODAS LAS TABLAS VINCULAS EN ListasGen ============
        For Aux = 0 To UBound(Archivos)
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt72
            Refresh()

            ' Carg records which tables opened, so that cleanup releases only those slots.
            Carg(Aux) = ConectarDBF(NombreRAIZ(Archivos(Aux)) & ".dbf", CNDat(Aux), ds(Aux), da(Aux), TDV(Aux))
        Next
        '============================ FINALIZA LEER TODOS LOS SHAPES ========================
        ReDim shp(UBound(Archivos))
        For cr = 0 To UBound(Archivos)
            ' Reuses the shape object of a loaded layer whose root file name matches; C1 only runs
            ' past Count when no layer matched, and in that case the file is opened directly.
            For C1 = 0 To SAIGView.Capas.Count
                If UCase(NombreRAIZ(Archivos(cr))) = UCase(NombreRAIZ((SAIGView.Capas(C1).ShapeAsoc.Archivo))) Then
                    shp(cr) = SAIGView.Capas(C1).ShapeAsoc
                    Exit For
                End If
            Next
            If C1 > SAIGView.Capas.Count Then
                shp(cr) = New clsShapeFile
                shp(cr).Open(Archivos(cr))
            End If
        Next
        ReDim Inic(UBound(Archivos))
        ' Slot 0 is skipped because the destination is not matched against itself.
        For cr = 1 To UBound(Archivos)
            ' Indices holds TotalShapes+1 entries, matching the loops 0 To TotalShapes, so
            ' TotalShapes is the last shape index.
            ReDim Inic(cr).Indices(shp(cr).TotalShapes)
            For C1 = 0 To shp(cr).TotalShapes
                Inic(cr).Indices(C1) = -1
            Next
            Inic(cr).TotEncon = -1
        Next

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt78
        FrmPrin.pbProgreso.Value = 0
        FrmPrin.pbProgreso.Visible = True

        ' Selecciona los objetos a incluir
        NumCA = 0
        ' For each destination polygon, every still-unassigned object of every linked table is
        ' tested by its centroid.
        For EstShp = 0 To shp(0).TotalShapes
            ' Recorre todas las tablas vinculadas
            For cr = 1 To UBound(Archivos)
                ' Once TotEncon reaches TotalShapes, every shape of this table is assigned and the
                ' table is skipped for the remaining polygons.
                If Inic(cr).TotEncon < shp(cr).TotalShapes Then
                    ' Si no se ha encontrado una tabla en cada uno de los objetos, se buscan sus intersecciones
                    For C1 = 0 To shp(cr).TotalShapes
                        ' Se coloca el ciclo de recorrido de toda la tabla vinculada
                        If Inic(cr).Indices(C1) = -1 Then
                            'Si el objeto no ha sido incluido
                            Centro = shp(cr).Centroide(C1)
                            ' Only unassigned objects are tested, so an object whose centroid
                            ' falls in several polygons stays with the first polygon that
                            ' contained it.
                            If shp(0).PuntoDentro(EstShp, Centro) Then
                                Inic(cr).Indices(C1) = EstShp
                                NumCA = NumCA + 1
                                Inic(cr).TotEncon += 1
                                lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt78 + " [" + CStr(NumCA) + "]"
                            End If
                        End If
                        ' Progress follows the outer polygon index. For example, polygon 49 of 100
                        ' reports 49 percent.
                        AvanceProg((100) * (EstShp) / (shp(0).TotalShapes + 1))
                    Next
                End If
            Next
        Next

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt38

        '================= INICIA DE ASIGNAR VALOR A CADA CALCULO =================================
        For Aux = 0 To Me.lbComAgrup.Items.Count - 1
            NomFun = Mid(lbComAgrup.Items.Item(Aux), InStr(1, lbComAgrup.Items.Item(Aux), " =", CompareMethod.Binary) + 2)

            For NumFun = 0 To ListaEstad(Aux).Campos.Length - 1
                If NumFun > ListaEstad(Aux).Campos.Length - 1 Then Exit For

                For i = 0 To UBound(funciones)
                    ' A reference gets statistics for the function whose name appears in its
                    ' NomComp. References without a function keep Tipo False and are read later
                    ' from the destination row itself.
                    If InStr(UCase(ListaEstad(Aux).Campos(NumFun).NomComp), UCase(funciones(i)), CompareMethod.Binary) > 0 Then
                        cont = 0
                        ListaEstad(Aux).Campos(NumFun).Tipo = True
                        ' Estad holds one value per destination row; rows with no matched objects
                        ' keep the default 0.
                        ReDim ListaEstad(Aux).Campos(NumFun).Estad(TDV(0).Rows.Count - 1)

                        '=== CAL.NET ===
                        If Inic(ListaEstad(Aux).Campos(NumFun).IDTabla).TotEncon <> -1 Then

                            ' The destination row index is compared with the shape index stored in
                            ' Indices, so rows and shapes are taken in the same order.
                            For EstShpCA = 0 To TDV(0).Rows.Count - 1
                                Select Case i
                                    Case 1
                                        ' Max and Min start at -1e200 and 1e200, so the first
                                        ' value read replaces them.
                                        VCampo = -1.0E+200
                                    Case 2
                                        VCampo = 1.0E+200
                                    Case Else
                                        VCampo = 0.0
                                End Select
                                cont = 0
                                AuxAcum = 0
                                ' The whole linked table is scanned for every destination row, so
                                ' the cost grows with the product of both row counts.
                                For C1 = 0 To TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows.Count - 1
                                    If Inic(ListaEstad(Aux).Campos(NumFun).IDTabla).Indices(C1) = EstShpCA Then
                                        Select Case i
                                            Case 0
                                                If Not TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).IsNull(ListaEstad(Aux).Campos(NumFun).Campo) Then
                                                    VCampo += ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                                                    cont += 1
                                                End If

                                            Case 1
                                                ' For Max and Min, cont counts replacements rather
                                                ' than values; it only serves to show that some
                                                ' value was found.
                                                If VCampo < ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo)) Then
                                                    VCampo = ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                                                    cont += 1
                                                End If

                                            Case 2
                                                If VCampo > ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo)) Then
                                                    VCampo = ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                                                    cont += 1
                                                End If

                                            Case 3
                                                If Not TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).IsNull(ListaEstad(Aux).Campos(NumFun).Campo) Then
                                                    VCampo += ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                                                    cont += 1
                                                End If

                                            Case 4
                                                If Not TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).IsNull(ListaEstad(Aux).Campos(NumFun).Campo) Then
                                                    VCampo += ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                                                    cont += 1
                                                End If

                                            Case 5
                                                If Not TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).IsNull(ListaEstad(Aux).Campos(NumFun).Campo) Then
                                                    cont += 1
                                                End If

                                            Case Else

                                        End Select
                                    End If
                                Next

                                ' When cont is 0, nothing is written and the entry keeps 0.
                                If cont <> 0 Then
                                    Select Case i
                                        Case 0
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = VCampo / cont
                                        Case 1
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = VCampo
                                        Case 2
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = VCampo
                                        Case 3
                                            ' Standard deviation takes a second pass over the same
                                            ' rows and divides by n-1. For values 2, 4, 6: the
                                            ' mean is 4, the squared deviations sum to 4+0+4 = 8,
                                            ' 8/2 = 4, and the result is 2. A single value gives
                                            ' 0.
                                            If cont <> 0 Then
                                                VCampo = VCampo / cont
                                                AuxAcum = 0
                                                For C1 = 0 To TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows.Count - 1
                                                    If Inic(ListaEstad(Aux).Campos(NumFun).IDTabla).Indices(C1) = EstShpCA Then
                                                        If Not TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).IsNull(ListaEstad(Aux).Campos(NumFun).Campo) Then AuxAcum += (ValNum(TDV(ListaEstad(Aux).Campos(NumFun).IDTabla).Rows(C1).Item(ListaEstad(Aux).Campos(NumFun).Campo)) - VCampo) ^ 2
                                                    End If
                                                Next
                                                If cont > 1 Then
                                                    VCampo = Math.Sqrt(AuxAcum / (cont - 1))
                                                Else : VCampo = 0
                                                End If
                                            End If
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = VCampo
                                        Case 4
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = VCampo
                                        Case 5
                                            ListaEstad(Aux).Campos(NumFun).Estad(EstShpCA) = cont
                                        Case Else

                                    End Select
                                End If
                                AvanceProg((100) * (EstShpCA) / (TDV(0).Rows.Count))
                            Next
                        End If

                    End If

                Next

            Next

        Next
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt89

        For Aux = 0 To Me.lbComAgrup.Items.Count - 1
            ' Text left of " =" names the new column, and text after it is the expression; for
            ' example, DENS = Suma([1|x!POB]) creates column DENS.
            NomCamp = Mid(lbComAgrup.Items.Item(Aux), 1, InStr(1, lbComAgrup.Items.Item(Aux), " =", CompareMethod.Binary) - 1)
            NomFun = Mid(lbComAgrup.Items.Item(Aux), InStr(1, lbComAgrup.Items.Item(Aux), " =", CompareMethod.Binary) + 2)
            NomCol = New DataColumn(NomCamp)
            ' The column type is Double, so each evaluated result is stored as a number.
            NomCol.DataType = System.Type.GetType("System.Double")
            TDV(0).Columns.Add(NomCol)

            ' The expression template is kept in NomCamp because NomFun is rebuilt from it for
            ' every row.
            NomCamp = NomFun
            For cr = 0 To TDV(0).Rows.Count - 1
                NomFun = NomCamp
                For NumFun = 0 To ListaEstad(Aux).Campos.Length - 1
                    If ListaEstad(Aux).Campos(NumFun).Tipo Then
                        ' Each NomComp text is replaced by the computed statistic for aggregated
                        ' references, or by the value of Campo in the current destination row for
                        ' plain ones, whatever their IDTabla.
                        NomFun = BuscaReemplaza(NomFun, ListaEstad(Aux).Campos(NumFun).NomComp, ListaEstad(Aux).Campos(NumFun).Estad(cr))
                    Else
                        NomFun = BuscaReemplaza(NomFun, ListaEstad(Aux).Campos(NumFun).NomComp, TDV(0).Rows(cr).Item(ListaEstad(Aux).Campos(NumFun).Campo))
                    End If
                Next

                ' A row whose expression fails to evaluate or store is left without a value, and
                ' the loop continues with the next row.
                Try
                    VCampo = Evaluar(NomFun, 0, TipoError2, "X")
                    TDV(0).Rows(cr).BeginEdit()
                    TDV(0).Rows(cr).Item(NomCol) = VCampo
                    TDV(0).Rows(cr).EndEdit()
                Catch
                End Try

                AvanceProg((100) * (cr) / (TDV(0).Rows.Count))
            Next

        Next
        ' The edits are committed so the rows are no longer marked as modified before the table is
        ' written to DBF.
        TDV(0).AcceptChanges()
        TDV(0).DataSet.AcceptChanges()
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt76
        Refresh()


        '============================ FINALIZA EDITAR CELDAS SHAPEREFERENCIA =====================

        For C1 = 0 To SAIGView.Capas.Count
            ' Flags the loaded layer of the destination file so that its DBF is treated as
            ' changed.
            If UCase(NomShaReunion2) = UCase(SAIGView.Capas(C1).ShapeAsoc.Archivo) Then
                SAIGView.Capas(C1).ShapeAsoc.CambiosDBF = True
            End If
        Next


        TabAComp = Nothing
        ' Looks for the grid of the destination layer; if one is found, its tab is selected and
        ' the data-refresh handler is run so the new columns appear.
        For C1 = 0 To SAIGView.Capas.Count
            If UCase(NombreRAIZ(Archivos(0))) = UCase(NombreRAIZ((SAIGView.Capas(C1).ShapeAsoc.Archivo))) Then
                TabAComp = SAIGView.Capas(C1).TablaAsociada
                Exit For
            End If
        Next
        If IsNothing(TabAComp) Then
            FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ConPlayTxt77
        Else
            For C1 = 0 To FrmPrin.tabDatos.TabPages.Count - 1
                If FrmPrin.tabDatos.TabPages.Item(C1) Is TabAComp.Parent Then
                    FrmPrin.tabDatos.SelectedIndex = C1
                    Exit For
                End If
            Next
            FrmPrin.btActDat_Click(Nothing, Nothing)
        End If

        Try
            TDV(0).EndInit()
        Catch
        End Try

        ' Only slots whose table opened are released. Slot 0 first writes the updated table back
        ' to the destination DBF before its objects are closed.
        For C1 = 0 To Carg.Length - 1
            If Carg(C1) Then
                If C1 = 0 Then
                    Table2DBF(TDV(0), NombreRAIZ(NomShaReunion2) + ".DBF", True)
                End If

                shp(C1).Close()
                da(C1).Dispose()
                TDV(C1).Dispose()

                ds(C1).Dispose()
                CNDat(C1).Close()
                CNDat(C1).Dispose()
            End If
        Next
        da = Nothing
        TDV = Nothing
        ds = Nothing
        CNDat = Nothing
        Archivos = Nothing
        ListaEstad = Nothing
        shp = Nothing


        Try
            ' Finalizers are awaited and a collection is forced twice, so that objects freed by
            ' the first pass can also be reclaimed.
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
            ' no hacer nada
        End Try
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
            ' no hacer nada
        End Try


        btAplicarFun2.Enabled = False
        lbComAgrup.Items.Clear()
        FrmPrin.pbProgreso.Value = 0
        FrmPrin.pbProgreso.Visible = False
        FrmPrin.EstadoMensaje.Text = ""
        ' WinLibre ends the busy state set by WinOcupada at the start.
        WinLibre()

    End Sub
    '===================================================================================================================

    Private Sub AvanceProg(ByVal Valor As Double)
        ' Last is set on the first call and holds the Timer value, in seconds since midnight, of
        ' the most recent message pump.
        Static Last As Single = DateAndTime.Timer

        ' The value is clamped to 0..100 before it is assigned to the progress bar.
        If Valor < 0 Then Valor = 0
        If Valor > 100 Then Valor = 100

        FrmPrin.pbProgreso.Value = Valor
        ' At most every five seconds, pending window messages are processed so the form can
        ' repaint; WinOcupada is then applied again after DoEvents.
        If DateAndTime.Timer - Last > 5 Then
            System.Windows.Forms.Application.DoEvents()
            WinOcupada()
            Last = DateAndTime.Timer
        End If
    End Sub
    '=================================================================================
    Private Sub cbShapeDest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShapeDest.SelectedIndexChanged
        ' PosComp remembers the previous selection. enCambio blocks re-entry, because restoring
        ' SelectedIndex in the No branch raises this event again.
        Static PosComp As Integer = -1
        Static enCambio As Boolean = False
        Dim Resp As Integer

        If enCambio Then Exit Sub
        enCambio = True
        ' The user is asked only when a command is already typed and the selection actually
        ' changed; Yes clears the command, and No returns to the previous destination.
        If Not (Me.tbComando.Text = "") And (PosComp <> cbShapeDest.SelectedIndex) Then
            Resp = MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModVentanas.ConPlayTxt88, 50), MsgBoxStyle.Critical Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Nothing)
            If Resp = MsgBoxResult.Yes Then
                Me.tbComando.Text = ""
            Else
                Me.cbShapeDest.SelectedIndex = PosComp
            End If
        End If
        PosComp = Me.cbShapeDest.SelectedIndex
        ' Uses the same two-list mapping as the command parser, so combo indices and reference
        ' numbers name the same files.
        If Me.cbShapeDest.SelectedIndex <= UBound(ArcPosPro) Then
            NomShaReunion = ArcPosPro(Me.cbShapeDest.SelectedIndex)
        Else
            NomShaReunion = TabVinAdi(Me.cbShapeDest.SelectedIndex - ArcPosPro.Length)
        End If
        enCambio = False
    End Sub
    '******** CAL.NET ******
    Private Sub cbAmeDisp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAmeDisp.SelectedIndexChanged
        Dim CATemp As SAIG.SAIGView.Grilla
        Dim NumCifInt As String, VectorAME() As String, CadenaAME As String, NumCifAns As Single
        Dim cr As Integer

        Me.lbEscAMEs.Items.Clear()
        ' The grid is chosen by the combo's index in SAIGView.Grillas.
        CATemp = SAIG.SAIGView.Grillas(Me.cbAmeDisp.SelectedIndex)

        ReDim VectorAME(CATemp.NumEsc)
        ' Computes the number of digits for zero padding. For example, NumEsc 11 gives 12
        ' scenarios, Log10(12) is about 1.08, Fix gives 1, plus 1 equals 2 digits, so the labels
        ' run from 01 to 12.
        NumCifAns = (CATemp.NumEsc + 1)
        NumCifAns = Math.Log10(NumCifAns)
        NumCifAns = Fix(NumCifAns) + 1
        NumCifInt = New String("0"c, NumCifAns)

        For cr = 0 To CATemp.NumEsc
            CadenaAME = Format(cr + 1, NumCifInt) + " | " + CATemp.NomEscenario(cr)
            VectorAME(cr) = CadenaAME
        Next
        Me.lbEscAMEs.Items.AddRange(VectorAME)
        If Me.lbEscAMEs.Items.Count > 0 Then Me.lbEscAMEs.SelectedIndex = 0

        Me.lbEscIntAMEs.Items.Clear()
        Me.cbInten.Items.Clear()
        ' The "all intensities" entry takes index 0, so intensity k sits at index k in cbInten.
        Me.cbInten.Items.Add("Todas las intensidades")
        For cr = 0 To CATemp.NumInt
            Me.lbEscIntAMEs.Items.Add(cr + 1)
            Me.cbInten.Items.Add(cr + 1)
        Next
        If Me.lbEscIntAMEs.Items.Count > 0 Then Me.lbEscIntAMEs.SelectedIndex = 0

        Me.lbEscMomAMEs.Items.Clear()
        For cr = 0 To CATemp.NumMom
            Me.lbEscMomAMEs.Items.Add(cr + 1)
        Next
        If Me.lbEscMomAMEs.Items.Count > 0 Then Me.lbEscMomAMEs.SelectedIndex = 0

        ' Only grids of type AME enable the two export groups; any other type disables them and
        ' shows a message instead.
        If CATemp.TipoObj = "AME" Then
            Me.gbExpAme.Enabled = True
            Me.gbExpEsc.Enabled = True
            Me.lbMensaje.Text = ""
        Else
            Me.gbExpAme.Enabled = False
            Me.gbExpEsc.Enabled = False
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfExp1
        End If
        If Me.cbInten.Items.Count > 0 Then Me.cbInten.SelectedIndex = 0
    End Sub
    '============================== ACABA METODOS NUEVOS ======================================
End Class
