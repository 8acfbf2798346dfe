' Computes a new numeric column for the main layer's attribute table from a formula in tbComando,
' written as "Name = expression", where field tokens in square brackets may be wrapped in Prom,
' Max, Min, SDev, Suma or Contar. The handler first parses the tokens into CamposAgr and collects
' the tables they come from. It then opens each table through ConectarDBF and uses ConfVinc to
' find how each secondary table links to the main one. Aggregate tokens are folded into constants
' once; then, for each main row, the remaining tokens are replaced with row values and the
' resulting text is passed to Evaluar. Finally the main table is written back to its DBF, the
' matching layer is flagged and its data tab refreshed, and all connections are released.
Imports OleDb
Imports SAIG

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WinOcupada near the start and WinLibre at the very end bracket the whole run, which happens
    ''' synchronously inside this click.
    ''' </summary>
    Private Sub btAplicarFun1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAplicarFun1.Click
        Dim Tabs() As DataTable
        Dim I, IPos As Integer
        Dim Datasets() As DataSet
        Dim AdaptadoresDBF() As OleDbDataAdapter
        Dim conX2s() As OleDbConnection
        Dim ErrorEvaluacion As TipErrorEvaluar
        Dim CampoNuevo As DataColumn
        ' Holds table names, not field names. Entry 0 is always the main table NomShaReunion, and
        ' other tables are appended in the order they are first referenced; row 1 of CamposAgr
        ' indexes into this array.
        Dim NomCampos(0) As String
        Dim NomCampVar As String
        Dim Numreg As Integer
        ' Flags, per token and per row of that token's table, the related rows already paired with
        ' a main row, so each related row is used at most once.
        Dim VecTrabCampo(,) As Boolean
        Dim TextoComXY As String
        ' One column per bracket token, six rows: 0 the exact text to replace (with the function
        ' wrapper if any), 1 the NomCampos index, 2 the field name, 3 and 4 the ConfVinc rows
        ' naming the token's table and the main table, 5 the ConfVinc column of the link. It
        ' starts with zero columns.
        Dim CamposAgr(5, -1) As String
        Dim ValorF As Double
        Dim VecControl() As Boolean
        Dim Contador As Integer
        Dim I1, I2 As Integer
        Dim ValEvaluar, ValCod As String
        ' The position in this array is the Select Case index used for the aggregate below.
        Dim Nomfuncion() As String = {"Prom(", "Max(", "Min(", "SDev(", "Suma(", "Contar("}
        Dim condicion As String
        Dim Grid_Datos As System.Windows.Forms.DataGrid


        ' The project is saved before the table is modified.
        If Proyecto.Archivo <> "" Then
            Proyecto.Save(Proyecto.Archivo)
        End If

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt71
        Me.Refresh()
        WinOcupada()

        I = 1
        ' Compare mode 0 makes the search for brackets binary.
        IPos = InStr(I, tbComando.Text, "[", 0)
        NomCampos(0) = NomShaReunion

        While IPos > 0
            ReDim Preserve CamposAgr(5, UBound(CamposAgr, 2) + 1)


            I = InStr(IPos, tbComando.Text, "]", 0) + 1

            ' Captura el nombre del campo quitando los elementos adicionales (rutas, funciones, etc)
            TextoComXY = Mid(tbComando.Text, IPos + 1, I - IPos - 2)

            ' Identifica si se está aplicando una función a la variable
            CamposAgr(0, UBound(CamposAgr, 2)) = "[" & TextoComXY & "]"
            For I1 = 0 To Nomfuncion.Length - 1
                ' A function applies only when its name and parenthesis sit right before the
                ' bracket. For "X = Prom([2|a!PH])" the "[" is at 10, and Mid(text, 5, 5) is
                ' "Prom(", so the token becomes "Prom([2|a!PH])". The match ignores case, but the
                ' stored wrapper uses the array's spelling.
                If IPos > Len(Nomfuncion(I1)) AndAlso UCase(Mid(tbComando.Text, IPos - Len(Nomfuncion(I1)), Len(Nomfuncion(I1)))) = UCase(Nomfuncion(I1)) Then
                    CamposAgr(0, UBound(CamposAgr, 2)) = Nomfuncion(I1) & CamposAgr(0, UBound(CamposAgr, 2)) & ")"
                    Exit For
                End If
            Next

            ' Extrae el nombre del campo (Quitando el path si lo hay)
            CamposAgr(1, UBound(CamposAgr, 2)) = ""
            ' Without a "!", InStr gives 0 and the whole inner text is taken as the field name.
            CamposAgr(2, UBound(CamposAgr, 2)) = Mid(TextoComXY, InStr(TextoComXY, "!") + 1)
            ' The text before "|" is the table number: "2|a!PH" gives field PH and number 2.
            TextoComXY = Mid(TextoComXY, 1, InStr(TextoComXY, "|") - 1)

            ' Identifica el número de la tabla del campo y saca su nombre
            IPos = InStr(I, tbComando.Text, "[", 0)
            ' Val reads leading digits, so text with no leading number gives 0 and maps to the
            ' main table.
            I1 = Val(TextoComXY)

            If I1 = 0 Then
                CamposAgr(1, UBound(CamposAgr, 2)) = 0
                I = 0
            ElseIf I1 <= ArcPosPro.Length - 1 Then
                NomCampVar = UCase(ArcPosPro(I1))
                For I = 0 To NomCampos.Length - 1
                    If UCase(NomCampos(I)) = NomCampVar Then
                        CamposAgr(1, UBound(CamposAgr, 2)) = I
                        Exit For
                    End If
                Next
            Else
                ' Numbers past the end of ArcPosPro continue into TabVinAdi: with three entries in
                ' ArcPosPro, number 4 selects TabVinAdi(1).
                I1 = I1 - ArcPosPro.Length
                NomCampVar = UCase(TabVinAdi(I1))
                For I = 0 To NomCampos.Length - 1
                    If UCase(NomCampos(I)) = NomCampVar Then
                        CamposAgr(1, UBound(CamposAgr, 2)) = I
                        Exit For
                    End If
                Next
            End If

            If I > NomCampos.Length - 1 Then
                ReDim Preserve NomCampos(NomCampos.Length)
                NomCampos(NomCampos.Length - 1) = NomCampVar
                CamposAgr(1, UBound(CamposAgr, 2)) = NomCampos.Length - 1

            End If

        End While

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt72
        Me.Refresh()

        ' These arrays run parallel to NomCampos. VecControl records which tables ConectarDBF
        ' opened, and only those are saved and released at the end.
        ReDim VecControl(NomCampos.Length - 1)
        ReDim conX2s(NomCampos.Length - 1)
        ReDim Datasets(NomCampos.Length - 1)
        ReDim AdaptadoresDBF(NomCampos.Length - 1)
        ReDim Tabs(NomCampos.Length - 1)

        For I = 0 To NomCampos.Length - 1
            VecControl(I) = ConectarDBF(NomCampos(I), conX2s(I), Datasets(I), AdaptadoresDBF(I), Tabs(I))
        Next

        ' Identificar si la tabla asociada tiene el campo

        TextoComXY = Mid(tbComando.Text, 1, InStr(1, tbComando.Text, " =") - 1)

        ' When no column matches, IPos ends past the last column, which the next test reads as
        ' "not found".
        For IPos = 0 To (Tabs(0).Columns.Count - 1)
            If UCase(TextoComXY) = UCase(Tabs(0).Columns(IPos).ColumnName) Then
                Exit For
            End If
        Next

        ' If the column already exists, nothing is computed, but the cleanup after this block
        ' still runs.
        If IPos <= Tabs(0).Columns.Count - 1 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt73
        Else

            ' The +2 skips the space and the equals sign, so condicion holds only the expression.
            condicion = Trim(Mid(tbComando.Text, InStr(1, tbComando.Text, " =") + 2))
            ' Crear el campo en la tabla
            CampoNuevo = New DataColumn(TextoComXY)
            CampoNuevo.DataType = Type.GetType("System.Double")
            Tabs(0).Columns.Add(CampoNuevo)

            FrmPrin.pbProgreso.Value = 0
            FrmPrin.pbProgreso.Visible = True
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt74
            Me.Refresh()


            Me.Cursor = Cursors.WaitCursor

            ' The second dimension is only a starting size; it is grown per row below when a
            ' related table has more rows.
            ReDim VecTrabCampo(UBound(Tabs), 100000)

            For IPos = 0 To UBound(CamposAgr, 2)

                CamposAgr(3, IPos) = -1
                CamposAgr(4, IPos) = -1
                CamposAgr(5, IPos) = -1

                ' Main-table tokens need no link because they are read from the same row.
                If CamposAgr(1, IPos) <> 0 Then


                    ' Rows 1 and 3 of ConfVinc name the tables at each link's two ends. The first
                    ' link joining the token's table with the main table wins; when both ends name
                    ' the same table, the row-3 test overrides the row-1 result.
                    For I = 0 To UBound(ConfVinc, 2)

                        I1 = -1
                        I2 = -1

                        ' Identifica los extremos de la relación 

                        If UCase(ConfVinc(1, I)) = UCase(NomCampos(CamposAgr(1, IPos))) Then
                            I2 = 1
                        End If

                        If UCase(ConfVinc(3, I)) = UCase(NomCampos(CamposAgr(1, IPos))) Then
                            I2 = 3
                        End If


                        If UCase(ConfVinc(1, I)) = UCase(NomCampos(0)) Then
                            I1 = 1
                        End If

                        If UCase(ConfVinc(3, I)) = UCase(NomCampos(0)) Then
                            I1 = 3
                        End If


                        If I2 > 0 And I1 > 0 Then
                            CamposAgr(3, IPos) = I2
                            CamposAgr(4, IPos) = I1
                            CamposAgr(5, IPos) = I
                            Exit For
                        End If

                    Next

                End If

            Next

            For IPos = 0 To UBound(CamposAgr, 2)
                ' The For upper bound is fixed when the loop starts, while folding shrinks
                ' CamposAgr, so this guard stops IPos from running past the shortened array.
                If IPos > UBound(CamposAgr, 2) Then
                    Exit For
                End If
                For I1 = 0 To UBound(Nomfuncion, 1)
                    If InStr(UCase(CamposAgr(0, IPos)), UCase(Nomfuncion(I1))) > 0 Then

                        Numreg = 0
                        Select Case I1
                            Case 0
                                ValorF = 0
                                ' Every aggregate runs over all non-null rows of the token's whole
                                ' table, not over linked rows only; Numreg counts the contributing
                                ' values.
                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        ValorF = ValorF + ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos))))
                                        Numreg = Numreg + 1
                                    End If
                                Next
                                ' Nulls are skipped, so the values 3, 5 and null average to 8 / 2
                                ' = 4; with no values, Numreg stays 0 and the token is not folded.
                                If Numreg <> 0 Then
                                    ValorF = ValorF / Numreg
                                End If

                            Case 1
                                ' Numreg here counts only improvements of the running maximum,
                                ' which becomes nonzero as soon as any value exceeds the start.
                                ValorF = -1.0E+200

                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        If ValorF < ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos)))) Then
                                            ValorF = ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos))))
                                            Numreg = Numreg + 1
                                        End If
                                    End If
                                Next

                            Case 2
                                ' This mirrors Max, starting from a very large value and counting
                                ' only improvements.
                                ValorF = 1.0E+200

                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        If ValorF > ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos)))) Then
                                            ValorF = ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos))))
                                            Numreg = Numreg + 1
                                        End If
                                    End If
                                Next

                            Case 3
                                ValorF = 0
                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        ValorF = ValorF + ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos))))
                                        Numreg = Numreg + 1
                                    End If
                                Next
                                ' A second pass over the same rows sums squared deviations from
                                ' the mean now held in ValorF.
                                If Numreg <> 0 Then
                                    ValorF = ValorF / Numreg
                                    Dim SumaCuadrados As Double = 0
                                    For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                        If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                            SumaCuadrados = SumaCuadrados + ((ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos)))) - ValorF) ^ 2)
                                        End If
                                    Next
                                    ' For example, values 2, 4, 6 give mean 4 and squared
                                    ' deviations summing to 8, so the result is Sqrt(8 / 2) = 2. With a
                                    ' single value, Numreg is reset to 0 and the token is not
                                    ' folded.
                                    If Numreg > 1 Then
                                        ValorF = Math.Sqrt(SumaCuadrados / (Numreg - 1))
                                    Else
                                        Numreg = 0
                                    End If

                                End If

                            ' If every value is null, Numreg stays 0, so the token stays in the
                            ' expression instead of being replaced by 0.
                            Case 4
                                ValorF = 0
                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        ValorF = ValorF + ValNum(CStr(Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos))))
                                        Numreg = Numreg + 1
                                    End If
                                Next

                            ' Contar of an all-null field is likewise not replaced by 0, because
                            ' Numreg stays 0.
                            Case 5
                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    If Not Tabs(CamposAgr(1, IPos)).Rows(Contador).IsNull(CamposAgr(2, IPos)) Then
                                        Numreg = Numreg + 1
                                    End If
                                Next
                                ValorF = Numreg

                        End Select

                        If Numreg <> 0 Then
                            ' This replaces the whole wrapped token with the constant in an
                            ' uppercased condicion, so the expression is uppercase from here on.
                            ' It then shifts the later columns left and shrinks CamposAgr, so the
                            ' per-row loop no longer sees this token.
                            condicion = BuscaReemplaza(UCase(condicion), UCase(CamposAgr(0, IPos)), CStr(ValorF))
                            For I2 = IPos To UBound(CamposAgr, 2) - 1
                                For I = 0 To 5
                                    CamposAgr(I, I2) = CamposAgr(I, I2 + 1)
                                Next
                            Next
                            ReDim Preserve CamposAgr(5, UBound(CamposAgr, 2) - 1)
                            Exit For
                        End If
                    End If
                Next

            Next


            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt75
            Me.Refresh()

            ' Each main row gets its own evaluation of the expression.
            For I = 0 To Tabs(0).Rows.Count - 1

                Try
                    ' Errors from BeginEdit and EndEdit are ignored.
                    Tabs(0).Rows(I).BeginEdit()
                Catch

                End Try

                ' Each row starts from a fresh copy of the expression that already contains the
                ' folded constants.
                TextoComXY = condicion


                For IPos = 0 To UBound(CamposAgr, 2)
                    ' ReDim Preserve can only resize the last dimension, which here is the row
                    ' index of the related table.
                    If Tabs(CamposAgr(1, IPos)).Rows.Count > UBound(VecTrabCampo, 2) Then
                        ReDim Preserve VecTrabCampo(UBound(Tabs), UBound(VecTrabCampo, 2) + Tabs(CamposAgr(1, IPos)).Rows.Count + 1)
                    End If

                    ' Main-table tokens take their value from the current row I.
                    If CamposAgr(1, IPos) = 0 Then
                        'campos 
                        TextoComXY = BuscaReemplaza(TextoComXY, CamposAgr(0, IPos), Tabs(CamposAgr(1, IPos)).Rows(I)(CamposAgr(2, IPos)))

                    Else


                        ' Numreg is reused as the ConfVinc column of the link; it is -1 when no
                        ' link was found, and the AndAlso below then avoids reading ConfVinc with
                        ' it.
                        I2 = CamposAgr(3, IPos)
                        I1 = CamposAgr(4, IPos)
                        Numreg = CamposAgr(5, IPos)


                        ' ***********All**************

                        If Numreg >= 0 AndAlso ConfVinc(0, Numreg) = 0 Then
                            If I < Tabs(CamposAgr(1, IPos)).Rows.Count Then
                                TextoComXY = BuscaReemplaza(TextoComXY, CamposAgr(0, IPos), Tabs(CamposAgr(1, IPos)).Rows(I)(CamposAgr(2, IPos)))
                            End If
                        Else

                            ' Otherwise this is a key join: rows I1+1 and I2+1 of ConfVinc name
                            ' the key fields on the main and related sides, and their values are
                            ' compared in uppercase.
                            If I2 > 0 And I1 > 0 Then

                                ValCod = UCase(Tabs(0).Rows(I)(ConfVinc(I1 + 1, Numreg)))

                                For Contador = 0 To Tabs(CamposAgr(1, IPos)).Rows.Count - 1
                                    ' The first unused related row with an equal key fills the
                                    ' token and is flagged. If two main rows share key K, the
                                    ' first takes the first related row with K and the second
                                    ' takes the next one; a main row with no unused match keeps
                                    ' the token text.
                                    If VecTrabCampo(IPos, Contador) = False Then
                                        ValEvaluar = UCase(Tabs(CamposAgr(1, IPos)).Rows(Contador)(ConfVinc(I2 + 1, Numreg)))

                                        If ValCod = ValEvaluar Then
                                            VecTrabCampo(IPos, Contador) = True
                                            TextoComXY = BuscaReemplaza(TextoComXY, CamposAgr(0, IPos), Tabs(CamposAgr(1, IPos)).Rows(Contador)(CamposAgr(2, IPos)))
                                            Exit For

                                        End If

                                    End If
                                Next
                            End If
                        End If
                    End If
                Next

                Try
                    ' If evaluation or assignment fails, the error is swallowed and that row's new
                    ' cell is left without a value.
                    ValorF = Evaluar(TextoComXY, 0.0#, ErrorEvaluacion, "X")
                    Tabs(0).Rows(I)(CampoNuevo) = ValorF

                Catch

                End Try

                ' Progress is the row index as a percentage, so row 50 of 200 gives 25.
                AvanceProg(100 * I / Tabs(0).Rows.Count)

                Try
                    Tabs(0).Rows(I).EndEdit()
                Catch

                End Try

            Next

            ' AcceptChanges marks every row as unchanged.
            Tabs(0).AcceptChanges()
            Tabs(0).DataSet.AcceptChanges()

            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt76
            Me.Refresh()

            ' Layers whose shape file shares the main table's root name are flagged as having
            ' changed attribute data.
            For IPos = 0 To SAIGView.Capas.Count
                If UCase(NombreRAIZ(NomShaReunion)) = UCase(NombreRAIZ(SAIGView.Capas.Item(IPos).ShapeAsoc.Archivo)) Then
                    SAIGView.Capas.Item(IPos).ShapeAsoc.CambiosDBF = True
                End If
            Next


            Tabs(0).AcceptChanges()
            Tabs(0).DataSet.AcceptChanges()

            Grid_Datos = Nothing

            ' This finds the grid shown for the main table's layer, if one is loaded.
            For IPos = 0 To SAIGView.Capas.Count
                If UCase(NombreRAIZ(NomCampos(0))) = UCase(NombreRAIZ(SAIGView.Capas.Item(IPos).ShapeAsoc.Archivo)) Then
                    Grid_Datos = SAIGView.Capas.Item(IPos).TablaAsociada
                    Exit For
                End If
            Next


            If IsNothing(Grid_Datos) Then
                FrmPrin.EstadoMensaje.Text = My.Resources.ModVentanas.ConPlayTxt77
            Else
                ':::::::::  ACTIVA FICHA DE DATOS Y RESALTA LO SELECCIONADO ::::::::::
                For IPos = 0 To FrmPrin.tabDatos.TabPages.Count - 1
                    ' The tab page holding that grid is selected, and btActDat_Click then
                    ' refreshes its data.
                    If FrmPrin.tabDatos.TabPages.Item(IPos) Is Grid_Datos.Parent Then
                        FrmPrin.tabDatos.SelectedIndex = IPos
                        Exit For
                    End If
                Next
                FrmPrin.btActDat_Click(Nothing, Nothing)
            End If
        End If

        ' Errors from EndInit are ignored.
        Try
            Tabs(0).EndInit()
        Catch
        End Try

        ' Only tables that ConectarDBF opened are touched. The main table is written to a DBF
        ' named from NomShaReunion's root before it is disposed, and this also happens when the
        ' column already existed.
        For IPos = 0 To VecControl.Length - 1
            If VecControl(IPos) Then
                If IPos = 0 Then
                    Table2DBF(Tabs(0), NombreRAIZ(NomShaReunion) & ".DBF", True)
                End If
                AdaptadoresDBF(IPos).Dispose()
                Tabs(IPos).Dispose()
                Datasets(IPos).Dispose()
                conX2s(IPos).Close()
                conX2s(IPos).Dispose()
            End If
        Next

        ' References are dropped before the two collection passes that follow.
        AdaptadoresDBF = Nothing
        Tabs = Nothing
        Datasets = Nothing
        conX2s = Nothing
        VecTrabCampo = Nothing
        NomCampos = Nothing
        CamposAgr = Nothing
        Grid_Datos = Nothing
        CampoNuevo = Nothing

        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch

        End Try
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch

        End Try


        ' The button is disabled after a run, the progress and status bar are reset, and WinLibre
        ' ends the busy state.
        btAplicarFun1.Enabled = False

        FrmPrin.pbProgreso.Value = 0
        FrmPrin.pbProgreso.Visible = False
        FrmPrin.EstadoMensaje.Text = ""
        WinLibre()

    End Sub

End Class
