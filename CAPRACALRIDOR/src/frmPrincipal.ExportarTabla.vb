' Exports the table shown in the selected data tab and manages that table's columns from the main
' form. Each handler starts from the selected tab page and finds its grid in DataGrids (indices 0
' to ConDatGrid), then finds the Capa in Capas whose TablaAsociada is that grid. btActDat_Click
' binds the layer's DBF table to the grid and builds its column styles. The export handlers call
' it first when the grid is hidden, then copy cell values into a temporary DataTable.
' btCapaColor_Click builds a column menu whose items run ClickCapaCol or ClickElimCol, and a
' deletion ends with ActDatGrid trimming the grid's styles.
Imports SAIG.SAIGView
Imports TutorCLASS
Imports SAIG.MODEL_MANAGEMENT
Imports SAIG.DB_ELEMENTS
Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions
Imports WELTEZO.Capra

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exports the grid as a shapefile. The attribute table is rewritten from the grid's cells, and
    ''' the geometry files are copied from the layer's own shapefile.
    ''' </summary>
    Private Sub tsmSoloShape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSoloShape.Click, mnuEXPShaActual.Click
        Dim ArchivosShape As String() = New String() {}
        Dim DGD As Integer = 0

        Dim CapActual As Capa
        Dim Columna As DataColumn
        Dim FCols() As Boolean
        Dim DRow As DataRow
        Dim TBLName As String
        Dim DGAct As DataGrid
        Dim TabCount, GidCount, ColCount, i, FColsCNT As Integer
        Dim TablaViaTemp As DataTable
        Dim FileProc As String

        'Verificar Tabla Asociada
        GidCount = DGD
        ' Linear search for the grid hosted by the selected tab page. GidCount ends past
        ' ConDatGrid when no grid matches.
        Do While GidCount <= ConDatGrid
            If Not tabDatos.TabPages(tabDatos.SelectedIndex) Is DataGrids(GidCount).Parent Then
                GidCount += 1
            Else
                DGAct = DataGrids(GidCount)
                Exit Do
            End If
        Loop
        If GidCount > ConDatGrid Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt38 : Exit Sub

        'Obtener Forma Asociada
        TabCount = 0
        ' Finds the layer that owns the grid by reference identity. CapActual is used afterwards
        ' without any check that a layer was found.
        Do While TabCount <= Capas.Count
            If Capas(TabCount).TablaAsociada Is DGAct Then
                CapActual = Capas(TabCount)
                Exit Do
            Else
                TabCount += 1
            End If
        Loop

        'Crear archivo de exportación
        sfdSaveFile.FileName = ""
        sfdSaveFile.ValidateNames = True
        sfdSaveFile.OverwritePrompt = True
        sfdSaveFile.CheckFileExists = False
        sfdSaveFile.CheckPathExists = True
        sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt39

        ' The filter is fixed to .shp. The chosen name is only used for its folder and root,
        ' because the .dbf and the copied files take their extensions separately.
        sfdSaveFile.Filter = "ESRI Shape file (*.shp)|*.shp"

        If sfdSaveFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            WinLibre() : Exit Sub
        Else
            ' FileDisponible is checked only after the dialog returns OK. On a cancel the window
            ' is released and nothing else happens.
            If Not FileDisponible(sfdSaveFile.FileName) Then
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt41
                Exit Sub
            End If
        End If

        'Crear archivo y guardar datos
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt42
        ' Lets the status text paint before the busy state and the long copy begin.
        Application.DoEvents()
        WinOcupada()
        ' A hidden grid has no bound rows and no column styles yet, so btActDat_Click binds it
        ' before any cells are read.
        If DGAct.Visible = False Then btActDat_Click(Nothing, Nothing)

        WinOcupada()
        ' The filter is emptied while the cells are read and restored afterwards to the same
        ' expression that btActDat_Click applies.
        CapActual.ShapeAsoc.Filtro = ""
        FileProc = sfdSaveFile.FileName()

        TablaViaTemp = New DataTable
        ColCount = -1
        ' FCols flags each grid column style that has a same-named column in TablaObjetos, and
        ' only those become columns of the temporary table. For example, styles [ID, VIS, TEMP]
        ' with TEMP absent give FCols = [True, True, False] and two temporary columns.
        For TabCount = 0 To DGAct.TableStyles(0).GridColumnStyles.Count - 1
            ColCount += 1
            ReDim Preserve FCols(ColCount)
            Columna = CapActual.TablaObjetos.Columns(DGAct.TableStyles(0).GridColumnStyles(TabCount).MappingName)
            If Not IsNothing(Columna) Then
                Columna = New DataColumn(Columna.ColumnName, Columna.DataType)
                TablaViaTemp.Columns.Add(Columna)
                FCols(ColCount) = True
            End If
        Next
        TabCount = -1
        ' Counts rows by reading column 0 of successive rows until the grid throws. TabCount is
        ' then the last valid row index, or -1 for an empty grid, in which case no rows are copied
        ' below.
        Try
            Do
                TabCount += 1
                TBLName = DGAct.Item(TabCount, 0)
            Loop
        Catch
            TabCount -= 1
        End Try

        For GidCount = 0 To TabCount
            DRow = TablaViaTemp.NewRow
            DRow.BeginEdit()
            FColsCNT = -1
            ' Grid column i is written to the next free temporary column only when flagged. With
            ' FCols = [True, False, True], grid columns 0 and 2 fill temporary columns 0 and 1.
            For i = 0 To ColCount
                If FCols(i) = True Then
                    FColsCNT += 1
                    DRow(FColsCNT) = DGAct.Item(GidCount, i)
                End If
            Next
            DRow.EndEdit()
            TablaViaTemp.Rows.Add(DRow)
        Next

        ' The DBF is written beside the chosen .shp with the same root name, and the final True is
        ' passed to Table2DBF.
        If ModPrincipal.Table2DBF(TablaViaTemp, NombreRAIZ(FileProc) & ".dbf", True) Then
            ReDim ArchivosShape(0)
            ' Pattern that matches every file sharing the layer shapefile's root name, whatever
            ' its extension.
            ArchivosShape(0) = NombreRAIZ(NombreFILE(CapActual.ShapeAsoc.Archivo)) & ".*"
            For Each TBLName In My.Computer.FileSystem.GetFiles(NombreDIR(CapActual.ShapeAsoc.Archivo), FileIO.SearchOption.SearchTopLevelOnly, ArchivosShape)
                ' Every sibling except the DBF is copied under the new root name with overwrite,
                ' so the exported DBF is not replaced by the original.
                If UCase(NombreEXT(TBLName)) <> "DBF" Then My.Computer.FileSystem.CopyFile(TBLName, NombreDIR(FileProc) & "\" & NombreRAIZ(NombreFILE(FileProc)) & "." & NombreEXT(TBLName), True)
            Next
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt43
            Me.Refresh()
        Else
            Beep() : EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt44
            Me.Refresh()
        End If
        ' Restores the visibility filter even when the DBF write failed.
        CapActual.ShapeAsoc.Filtro = "[" & CapActual.FieldNamVIS & "] = 1"
        TablaViaTemp.Clear() : TablaViaTemp.Dispose()

        WinLibre()
    End Sub

    ''' <summary>
    ''' Exports the grid as a DBF, CSV or MDB table. The format is chosen by the extension of the
    ''' saved file name.
    ''' </summary>
    Private Sub tsmSoloTabla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmSoloTabla.Click, mnuEXPDatActual.Click
        Dim ArchivosShape As String() = New String() {}
        Dim DGD As Integer = 0

        Dim CapActual As Capa
        Dim Columna As DataColumn
        Dim FCols() As Boolean
        Dim DRow As DataRow
        Dim CorrectoProceso As Boolean
        Dim FileProc, TBLName As String
        Dim DGAct As DataGrid
        Dim TabCount, GidCount, ColCount, i, FColsCNT As Integer
        Dim TablaViaTemp As DataTable

        'Verificar Tabla Asociada
        GidCount = DGD
        Do While GidCount <= ConDatGrid
            If Not tabDatos.TabPages(tabDatos.SelectedIndex) Is DataGrids(GidCount).Parent Then
                GidCount += 1
            Else
                DGAct = DataGrids(GidCount)
                Exit Do
            End If
        Loop
        If GidCount > ConDatGrid Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt38 : Exit Sub

        'Obtener Forma Asociada
        TabCount = 0
        Do While TabCount <= Capas.Count
            If Capas(TabCount).TablaAsociada Is DGAct Then
                CapActual = Capas(TabCount)
                Exit Do
            Else
                TabCount += 1
            End If
        Loop

        'Crear archivo de exportación
        sfdSaveFile.FileName = ""
        sfdSaveFile.ValidateNames = True
        sfdSaveFile.OverwritePrompt = True
        sfdSaveFile.CheckFileExists = False
        sfdSaveFile.CheckPathExists = True
        sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt39

        ' The dialog filter comes from resources. The extension check further down decides the
        ' format.
        sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt40

        If sfdSaveFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            WinLibre() : Exit Sub
        Else
            If Not FileDisponible(sfdSaveFile.FileName) Then
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt41
                Exit Sub
            End If
        End If

        'Crear archivo y guardar datos
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt42
        Application.DoEvents()
        WinOcupada()
        If DGAct.Visible = False Then btActDat_Click(Nothing, Nothing)

        WinOcupada()
        ' Unlike tsmSoloShape_Click, the filter is left unchanged, so the rows read are the rows
        ' the grid currently shows.
        FileProc = sfdSaveFile.FileName()

        TablaViaTemp = New DataTable
        ColCount = -1
        For TabCount = 0 To DGAct.TableStyles(0).GridColumnStyles.Count - 1
            ColCount += 1
            ReDim Preserve FCols(ColCount)
            Columna = CapActual.TablaObjetos.Columns(DGAct.TableStyles(0).GridColumnStyles(TabCount).MappingName)
            If Not IsNothing(Columna) Then
                Columna = New DataColumn(Columna.ColumnName, Columna.DataType)
                TablaViaTemp.Columns.Add(Columna)
                FCols(ColCount) = True
            End If
        Next
        TabCount = -1
        Try
            Do
                TabCount += 1
                TBLName = DGAct.Item(TabCount, 0)
            Loop
        Catch
            TabCount -= 1
        End Try

        For GidCount = 0 To TabCount
            DRow = TablaViaTemp.NewRow
            DRow.BeginEdit()
            FColsCNT = -1
            For i = 0 To ColCount
                If FCols(i) = True Then
                    FColsCNT += 1
                    DRow(FColsCNT) = DGAct.Item(GidCount, i)
                End If
            Next
            DRow.EndEdit()
            TablaViaTemp.Rows.Add(DRow)
        Next

        ' Only an upper-cased DBF, CSV or MDB extension is handled. Any other extension leaves
        ' CorrectoProceso False, and the failure message is shown.
        TBLName = NombreEXT(UCase(sfdSaveFile.FileName))
        If TBLName = "DBF" Then
            'Exportación hacia DBF
            CorrectoProceso = ModPrincipal.Table2DBF(TablaViaTemp, FileProc, False)
        ElseIf TBLName = "CSV" Then
            'Exportación hacia CSV
            CorrectoProceso = ModPrincipal.Table2TXT(TablaViaTemp, FileProc, ";"c, True, True)
        ElseIf TBLName = "MDB" Then
            'Exportación hacia ACCESS
            ReDim ArchivosShape(1)
            ' Name patterns passed to Table2MDB. They are the same patterns that btCapaColor_Click
            ' keeps out of its column menu. The MDB table is named after the file's root name.
            ArchivosShape(0) = "VISHA314*"
            ArchivosShape(1) = "IDSHA314*"
            CorrectoProceso = ModPrincipal.Table2MDB(TablaViaTemp, NombreRAIZ(NombreFILE(FileProc)), FileProc, ArchivosShape, True, Nothing)
        End If
        TablaViaTemp.Clear() : TablaViaTemp.Dispose()

        If CorrectoProceso Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt43
            Me.Refresh()
        Else
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt44
            Me.Refresh()
        End If

        WinLibre()
    End Sub

    ''' <summary>
    ''' Click handler for the deletion items of the column menu. The item's Tag carries the Capa,
    ''' and its Text is the column name.
    ''' </summary>
    Private Sub ClickElimCol(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsNothing(sender.tag) Then Exit Sub
        Dim CapActual As Capa = sender.tag
        Dim IntValue As Integer

        ' The CANCELAR item shares this handler and does nothing.
        If sender.name = "CANCELAR_CAMPO_314" Then Exit Sub
        IntValue = MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt45 & sender.text & My.Resources.ModPrin.ProyPrinTxt46, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
        ' The column is removed only after the user answers Yes.
        If IntValue <> MsgBoxResult.Yes Then Exit Sub
        WinOcupada()

        Try
            ' Removes the column from TablaObjetos by its menu text, then has ShapeAsoc accept the
            ' change. A failure beeps and sets an error message.
            CapActual.TablaObjetos.Columns.Remove(sender.text)
            CapActual.ShapeAsoc.AceptarCambios()
        Catch ex As Exception
            Beep()
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt47
        End Try
        ' The layer is marked as having DBF changes, and the grid styles are then synchronised
        ' with the dataset.
        CapActual.ShapeAsoc.CambiosDBF = True
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt48
        ' This removes the grid's column style of the removed column.
        ActDatGrid()

        ' ActDatGrid sets the busy state but does not release it, so the release happens here.
        WinLibre()
    End Sub

    ''' <summary>
    ''' Click handler for the colour items of the column menu. It sets the layer's FondoAsoc to the
    ''' chosen column name, or clears it for CANCELAR.
    ''' </summary>
    Private Sub ClickCapaCol(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsNothing(sender.tag) Then Exit Sub
        Dim CapActual As Capa = sender.tag
        If sender.name = "CANCELAR_CAMPO_314" Then
            CapActual.FondoAsoc = ""
        Else
            CapActual.FondoAsoc = sender.text
            ' The value is read back after assignment. When FondoAsoc does not keep the name, the
            ' error message is shown instead of the success message.
            If CapActual.FondoAsoc <> sender.text Then GoTo ErrTratFiel
        End If

        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt49
        Exit Sub

ErrTratFiel:

        Beep() : EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt50
    End Sub

    ''' <summary>
    ''' Builds the column context menu shared by the colour and delete buttons. The sender decides
    ''' which click handler each item gets and which columns are listed.
    ''' </summary>
    Private Sub btCapaColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCapaColor.Click, btElimCol.Click
        Dim ColorVIS As Boolean
        Dim GridIndex, GridIzqIndex, CapaViaDetailIndex As Integer
        GridIndex = tabDatos.SelectedIndex
        ' The selected tab index also indexes DataGridsLoad. Tabs beyond ConDatGrid have no grid.
        If GridIndex > ConDatGrid Then Exit Sub
        ' Loads the grid when it has not been bound yet. It is checked again because the load can
        ' exit early.
        If Not (DataGridsLoad(GridIndex)) Then
            btActDat_Click(Nothing, Nothing)
        End If

        If DataGridsLoad(GridIndex) Then
            ' When no grid matches, GridIzqIndex ends at ConDatGrid + 1, and the final error
            ' message is reached.
            For GridIzqIndex = 0 To ConDatGrid
                If DataGrids(GridIzqIndex).Parent Is tabDatos.TabPages(tabDatos.SelectedIndex) Then
                    Exit For
                End If
            Next

            If GridIzqIndex <= ConDatGrid Then
                For CapaViaDetailIndex = 0 To Capas.Count
                    If Capas(CapaViaDetailIndex).TablaAsociada Is DataGrids(GridIzqIndex) Then
                        Exit For
                    End If
                Next
                Dim ToolStrips As ToolStripItem
                cmsMenuCols.Items.Clear()
                ' Item 0 is always CANCELAR, and its fixed name is what both item handlers test
                ' for.
                ToolStrips = cmsMenuCols.Items.Add("CANCELAR")
                ToolStrips.Tag = Capas(CapaViaDetailIndex)
                ToolStrips.Name = "CANCELAR_CAMPO_314"
                If btCapaColor Is sender Then
                    AddHandler ToolStrips.Click, AddressOf ClickCapaCol
                Else
                    AddHandler ToolStrips.Click, AddressOf ClickElimCol
                End If

                ' Item 1 is fixed as well. A menu with two or fewer items has no columns to offer.
                ToolStrips = cmsMenuCols.Items.Add("-")
                If CapaViaDetailIndex <= Capas.Count Then
                    Capas(CapaViaDetailIndex).AnularColores()
                    For GridIndex = 0 To Capas(CapaViaDetailIndex).TablaObjetos.Columns.Count - 1
                        If btCapaColor Is sender Then
                            ' The colour menu lists only value-type columns, such as numbers and
                            ' dates, and never strings. The delete menu starts from every column.
                            ColorVIS = Capas(CapaViaDetailIndex).TablaObjetos.Columns(GridIndex).DataType.IsValueType
                        Else
                            ColorVIS = True
                        End If
                        ' Columns whose upper-cased names match IDSHA314* or VISHA314* are never
                        ' listed for either action.
                        ColorVIS = ColorVIS And Not UCase(Capas(CapaViaDetailIndex).TablaObjetos.Columns(GridIndex).ColumnName) Like "IDSHA314*"
                        ColorVIS = ColorVIS And Not UCase(Capas(CapaViaDetailIndex).TablaObjetos.Columns(GridIndex).ColumnName) Like "VISHA314*"
                        If ColorVIS Then
                            ToolStrips = cmsMenuCols.Items.Add(Capas(CapaViaDetailIndex).TablaObjetos.Columns(GridIndex).ColumnName)
                            ToolStrips.Tag = Capas(CapaViaDetailIndex)
                            If btCapaColor Is sender Then
                                AddHandler ToolStrips.Click, AddressOf ClickCapaCol
                            Else
                                AddHandler ToolStrips.Click, AddressOf ClickElimCol
                            End If
                        End If
                    Next
                    Dim PosActual As System.Drawing.Point
                    PosActual = System.Windows.Forms.Cursor.Position
                    ' Opens the menu 50 pixels above the cursor.
                    PosActual.Y -= 50
                    If cmsMenuCols.Items.Count <= 2 Then Beep() : EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt51 : Exit Sub
                    cmsMenuCols.Show(Me, PosActual)
                    Exit Sub
                End If
            End If
        End If
        ' Reached when the grid could not be loaded, or when no grid or layer was found for the
        ' selected tab.
        Beep() : EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt52

    End Sub

    ''' <summary>
    ''' Removes column styles of the selected layer's grid whose columns no longer exist in the DBF
    ''' dataset.
    ''' </summary>
    Public Sub ActDatGrid()
        If (tabDatos.TabPages.Count - 1) < tabDatos.SelectedIndex Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt53
            Exit Sub
        End If

        Dim FormsIndex As Integer
        Dim CapActual As Capa
        Dim TablaAsociada As DataGrid
        ' The tab page's Tag holds the layer's index in Capas.
        FormsIndex = CInt(tabDatos.TabPages(tabDatos.SelectedIndex).Tag)
        CapActual = Capas(FormsIndex)
        If IsNothing(CapActual.TablaAsociada) _
        Or Not CapActual.DatosAsociados Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt53
            Exit Sub
        End If
        ' The busy state is left set for the caller to release.
        WinOcupada()

        TablaAsociada = CapActual.TablaAsociada
        ' The styles whose column is no longer in the dataset are removed.
        For Each Estilo As DataGridColumnStyle In TablaAsociada.TableStyles(0).GridColumnStyles.Cast(Of DataGridColumnStyle).ToArray
            If Not CapActual.ShapeAsoc.DBFDataSET.Tables(0).Columns.Contains(Estilo.MappingName) Then TablaAsociada.TableStyles(0).GridColumnStyles.Remove(Estilo)
        Next
        ' The grid lays out its columns again, or it paints the old column count.
        TablaAsociada.PerformLayout()

    End Sub

    ''' <summary>
    ''' Binds the selected layer's DBF table to its grid and builds the column styles. The Id column
    ''' comes first, and the visibility column is hidden at width zero. Other handlers call it with
    ''' Nothing arguments to load a hidden grid.
    ''' </summary>
    Public Sub btActDat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btActDat.Click
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt54

        pbProgreso.Value = 0
        pbProgreso.Visible = True

        If (tabDatos.TabPages.Count - 1) < tabDatos.SelectedIndex Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt53
            Exit Sub
        End If

        Dim ID_Grid As Integer
        Dim CapActual As Capa
        Dim TablaAsociada As DataGrid
        ID_Grid = CInt(tabDatos.TabPages(tabDatos.SelectedIndex).Tag)
        ' Only an index above Capas.Count exits here.
        If ID_Grid > Capas.Count Then Exit Sub
        CapActual = Capas(ID_Grid)
        If IsNothing(CapActual.TablaAsociada) _
        Or Not CapActual.DatosAsociados Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt53
            Exit Sub
        End If
        WinOcupada()

        TablaAsociada = CapActual.TablaAsociada
        ' The grid is unbound while ActTablaVisual(True) updates the layer, then rebound to the
        ' table's DefaultView.
        TablaAsociada.DataSource = Nothing


        CapActual.ActTablaVisual(True)
        ' The filter keeps rows whose visibility field equals 1. The export of a shapefile clears
        ' and restores this same expression.
        CapActual.ShapeAsoc.Filtro = "[" & CapActual.FieldNamVIS & "] = 1"
        TablaAsociada.DataSource = CapActual.ShapeAsoc.DBFDataSET.Tables(0).DefaultView
        ' Marks the tab as loaded, so btCapaColor_Click does not reload it.
        DataGridsLoad(tabDatos.SelectedIndex) = True

        Dim TableTitle As String = CapActual.ShapeAsoc.DBFDataSET.Tables(0).TableName
        Dim FColumn As DataGridTextBoxColumn
        Dim FArray() As DataGridColumnStyle
        Dim FCount, FColInd As Integer

        ' Runs only on the first bind. The grid stays hidden while a table style mapped to the DBF
        ' table is created.
        If TablaAsociada.TableStyles.Count = 0 Then
            TablaAsociada.Visible = False
            TablaAsociada.TableStyles.Add(New DataGridTableStyle)
            IgualarGrillas(grdDatos, TablaAsociada)
            TablaAsociada.TableStyles(0).MappingName = TableTitle
            ' Expects styles named after FieldNamID and FieldNamVIS to exist once the style is
            ' mapped.
            FColumn = TablaAsociada.TableStyles(0).GridColumnStyles(CapActual.FieldNamID)
            FColumn.HeaderText = "Id"
            FColumn.Width = 50
            ReDim FArray(1)
            FArray(0) = FColumn
            FColumn = TablaAsociada.TableStyles(0).GridColumnStyles(CapActual.FieldNamVIS)
            FColumn.HeaderText = "VIS_OBJ"
            FColumn.Width = 0
            FCount = 0
            ' Rebuilds the style order with the Id style first and the rest in their existing
            ' order. For example, [NAME, ID, VIS] becomes [ID, NAME, VIS].
            For ID_Grid = 0 To TablaAsociada.TableStyles(0).GridColumnStyles.Count - 1
                If FArray(0) IsNot TablaAsociada.TableStyles(0).GridColumnStyles(ID_Grid) Then
                    FCount += 1
                    ReDim Preserve FArray(FCount)
                    FArray(FCount) = TablaAsociada.TableStyles(0).GridColumnStyles(ID_Grid)
                End If
            Next

            TablaAsociada.TableStyles(0).GridColumnStyles.Clear()
            For ID_Grid = 0 To FCount
                TablaAsociada.TableStyles(0).GridColumnStyles.Add(FArray(ID_Grid))
            Next
        End If
        ' On every bind, each dataset column without a style found by case-insensitive name gets a
        ' 75-pixel text column headed by its name. Columns added since the first bind therefore
        ' appear.
        For ID_Grid = 0 To CapActual.ShapeAsoc.DBFDataSET.Tables(0).Columns.Count - 1
            'Verificar Columnas
            For FColInd = 0 To TablaAsociada.TableStyles(0).GridColumnStyles.Count - 1
                If UCase(CapActual.ShapeAsoc.DBFDataSET.Tables(0).Columns(ID_Grid).ColumnName) = UCase(TablaAsociada.TableStyles(0).GridColumnStyles(FColInd).MappingName) Then Exit For
            Next
            If FColInd > (TablaAsociada.TableStyles(0).GridColumnStyles.Count - 1) Then
                'Columna Faltante
                FColumn = New DataGridTextBoxColumn
                FColumn.Width = 75
                FColumn.HeaderText = CapActual.ShapeAsoc.DBFDataSET.Tables(0).Columns(ID_Grid).ColumnName
                FColumn.MappingName = CapActual.ShapeAsoc.DBFDataSET.Tables(0).Columns(ID_Grid).ColumnName
                TablaAsociada.TableStyles(0).GridColumnStyles.Add(FColumn)
            Else
                FColumn = TablaAsociada.TableStyles(0).GridColumnStyles(FColInd)
            End If
            ' The visibility column is always kept at width 0. Any other column at width 0 is
            ' restored to 75.
            If FColumn.MappingName = CapActual.FieldNamVIS Then
                FColumn.Width = 0
            ElseIf FColumn.Width = 0 Then
                FColumn.Width = 75
            End If
        Next
        ' Enables the grid's first two child controls before showing it.
        TablaAsociada.Controls(0).Enabled = True
        TablaAsociada.Controls(1).Enabled = True
        TablaAsociada.Visible = True

        FColumn = Nothing
        CapActual.ActualizarCampos()
        pbProgreso.Value = 0
        pbProgreso.Visible = False

        ' Forces a collection after rebinding, and ignores any exception from it.
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try

        WinLibre()
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt55
    End Sub

End Class
