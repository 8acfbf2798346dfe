' Drives a step-by-step configuration form for a risk calculation and writes its two project-side
' files. The Next and Back buttons save the step matrix before moving between sheets, and
' FormMultiTEMP shows the project's hazard-by-step matrix (Proyecto.EvenMulti) as a check grid
' that btTemp widens by one step. CrearLog writes a readable summary to "<project root>.log",
' FormateaVisual loads that log and emphasises its "* " lines, and GenerarCprFile writes the
' calculation input "<project root>.cpr". Both files are written only while Proyecto.Totalcálculo
' is 0; CrearLog also writes the log when it is missing. The methods share Proyecto, the hazard
' grids in SAIGView.Grillas, the layers in SAIGView.Capas and the DataSet SetDATOS.
Imports System.Threading
Imports SAIG
Imports WELTEZO.GDALVB8.GDALDATASET
Imports WELTEZO.Capra.LineaVida
Imports WELTEZO.Capra.Amenazas
Imports WELTEZO.Propiedades
Imports WELTEZO.LossFunctions
Imports WELTEZO.Capra.Exposicion
Imports WELTEZO.Capra.Vulnerabilidad
Imports WELTEZO.Capra.Amenazas.Deterministicas


Imports WELTEZO.Propiedades.Enumeraciones.RutinaSistema


Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

#Region "Red de Nodos"

    ''' <summary>
    ''' The matrix is saved before ContHOJA moves, so GuardarMatriz runs while the current sheet is
    ''' still the one on screen; Actualizar_Hoja then shows the sheet for the new ContHOJA.
    ''' </summary>
    Private Sub btSiguiente_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSiguiente.Click
        'Se guarda la información ingresada hasta el momento
        GuardarMatriz()
        'Siguiente Hoja - Paso         
        ContHOJA += 1
        Me.Actualizar_Hoja()
        Me.tvETAPA.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' Mirror of btSiguiente_Click: same save-first order, stepping ContHOJA back by one.
    ''' </summary>
    Private Sub btAnterior_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAnterior.Click
        'Se guarda la información ingresada hasta el momento
        GuardarMatriz()
        'Anterior Hoja - Paso
        ContHOJA -= 1
        Me.Actualizar_Hoja()
        Me.tvETAPA.SelectedNode = Nothing
    End Sub

    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Stops any calculation thread still held in PROSCalc, then has the main form rebuild and
    ''' redraw its project tree.
    ''' </summary>
    Private Sub ConfCALCAPRA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(PROSCalc) Then
            ' Thread.Abort on a suspended thread throws ThreadStateException instead of aborting
            ' it, so a suspended thread is resumed first.
            If PROSCalc.ThreadState = Threading.ThreadState.Suspended Then
                PROSCalc.Resume()
            End If
            PROSCalc.Abort()
            PROSCalc = Nothing
        End If
        ' The main form's project tree is rebuilt on every close, whether or not a calculation
        ' ran.
        FrmPrin.CrearArbolProyACT()
        FrmPrin.RedibujarArbolProyACT()
        'ESTO VA A PERMITIR LIBERAR RECURSOS
        Try
            ' Waiting for finalizers and then collecting, done twice, lets the second pass reclaim
            ' objects whose finalizers only ran after the first collection; each pass swallows its
            ' own errors.
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()
        Catch
        End Try

        Try
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()
        Catch
        End Try
    End Sub

#End Region


#Region "Multiriesgo"

    ''' <summary>
    ''' Rebuilds table 0 of SetDATOS from Proyecto.EvenMulti and binds it to dgTempor: one row per
    ''' hazard grid, a read-only name and vulnerability column, and one Boolean column per step.
    ''' With NumEven = 2 the step columns are T01, T02 and T03, because the loops run from 0 to
    ''' NumEven inclusive.
    ''' </summary>
    Private Sub FormMultiTEMP()
        Dim DataColumna As DataColumn
        Dim NewRow As DataRow
        Dim I, J As Integer

        ' Any earlier table is dropped, so all edits must already be in EvenMulti (GuardarMatriz)
        ' before this runs, as btTemp_Click does.
        If SetDATOS.Tables.Count > 0 Then SetDATOS.Tables.Clear()
        SetDATOS.Clear()
        SetDATOS.Tables.Add(My.Resources.ModVentanas.ConfTabTemp1) 'ESCENARIOS
        ' New rows are blocked in the bound view, so the grid cannot add hazards; rows come only
        ' from SAIGView.Grillas.
        SetDATOS.Tables(0).DefaultView.AllowNew = False

        DataColumna = New DataColumn(My.Resources.ModVentanas.ConfTabTemp2) 'EVENTO
        DataColumna.DataType = System.Type.GetType("System.String")
        SetDATOS.Tables(0).Columns.Add(DataColumna)

        DataColumna = New DataColumn(My.Resources.ModVentanas.ConfTabTemp3) 'VULNERABILIDAD
        DataColumna.DataType = System.Type.GetType("System.String")
        SetDATOS.Tables(0).Columns.Add(DataColumna)

        'Graba todos los Eventos
        For I = 0 To Proyecto.NumEven
            ' Format(I + 1, "00") pads to two digits (I = 0 gives "T01"); GuardarMatriz,
            ' btTemp_Click and CrearLog use the same "T" & two-digit naming.
            DataColumna = New DataColumn("T" & Format(I + 1, "00"))
            DataColumna.DataType = System.Type.GetType("System.Boolean")
            SetDATOS.Tables(0).Columns.Add(DataColumna)
        Next

        'Certificar que todas las Amenazas Estén aquí
        For I = 0 To SAIGView.Grillas.Count
            ' Only hazard grids become rows; EvenMulti is read by the grid's position in Grillas,
            ' as GuardarMatriz, btTemp and GenerarCprFile use it.
            If SAIGView.Grillas.Item(I).TipoObj = "AME" Then
                NewRow = SetDATOS.Tables(0).NewRow
                NewRow(My.Resources.ModVentanas.ConfTabTemp2) = SAIGView.Grillas.Item(I).Nombre
                NewRow(My.Resources.ModVentanas.ConfTabTemp3) = NomDirCorto(SAIGView.Grillas.Item(I).Vulnerabilidad, 27)
                For J = 0 To Proyecto.NumEven 'Actuaizar Información
                    ' Any nonzero entry counts as checked; only 0 is unchecked.
                    If Proyecto.EvenMulti(I, J) = 0 Then
                        NewRow("T" & Format(J + 1, "00")) = False
                    Else
                        NewRow("T" & Format(J + 1, "00")) = True
                    End If
                Next

                SetDATOS.Tables(0).Rows.Add(NewRow)
            End If
        Next

        'LLenar el GRID
        dgTempor.TableStyles.Clear()
        ' The style's MappingName must equal the table name for the DataGrid to apply it to the
        ' bound table.
        dgTempor.TableStyles.Add(New DataGridTableStyle With {.MappingName = My.Resources.ModVentanas.ConfTabTemp1})

        dgTempor.AllowDrop = False
        dgTempor.TableStyles(0).MappingName = My.Resources.ModVentanas.ConfTabTemp1
        dgTempor.DataSource = SetDATOS.Tables(0)
        IgualarGrillas(FrmPrin.grdDatos, dgTempor)
        dgTempor.TableStyles(0).AllowSorting = False
        dgTempor.AllowDrop = False

        'Ajuste con los nombres de las columnas
        Dim DataCol As DataGridTextBoxColumn = dgTempor.TableStyles(0).GridColumnStyles(My.Resources.ModVentanas.ConfTabTemp2)
        ' The style's column collection is looked up by the resource column names, so those names
        ' must match the DataColumn names added above.
        DataCol.Width = 100
        DataCol.ReadOnly = True

        DataCol = dgTempor.TableStyles(0).GridColumnStyles(My.Resources.ModVentanas.ConfTabTemp3)
        DataCol.Width = 150
        DataCol.ReadOnly = True
        DataCol.NullText = My.Resources.ModVentanas.ConfTabTemp4

        'Graba todos los Eventos
        For I = 0 To Proyecto.NumEven
            dgTempor.TableStyles(0).GridColumnStyles("T" & Format(I + 1, "00")).Width = 30
            ' Mono's check column starts as if row 0 were being edited and draws that cell empty;
            ' ending that edit draws the value.
            If SetDATOS.Tables(0).Rows.Count > 0 Then dgTempor.EndEdit(dgTempor.TableStyles(0).GridColumnStyles("T" & Format(I + 1, "00")), 0, True)
        Next
        ' The grid's first two child controls are enabled explicitly after rebinding.
        dgTempor.Controls(0).Enabled = True
        dgTempor.Controls(1).Enabled = True

        DataCol = Nothing
        DataColumna = Nothing
        NewRow = Nothing


    End Sub


#End Region

#Region "Procesamiento_"

    ''' <summary>
    ''' Writes the readable calculation log next to the project file: a header with date and
    ''' observation, a table of selected exposure layers, then either the hazard-by-step matrix
    ''' (multi-hazard) or the single selected hazard with its scenario. The file is opened for
    ''' Output, so an existing log is replaced.
    ''' </summary>
    Private Sub CrearLog()
        Dim MiLog As Integer
        Dim NomLOG As String
        Dim ObjInf As System.IO.FileInfo
        Dim I, dia, k As Integer
        Dim TamFila(), [LONG] As Integer
        Dim TitCol() As String

        NomLOG = NombreRAIZ(Proyecto.Archivo) & ".log"

        ' A calculation already counted in Totalcálculo keeps its log unless that file has been
        ' deleted.
        If Proyecto.Totalcálculo = 0 Or (Not My.Computer.FileSystem.FileExists(NomLOG)) Then
            MiLog = FreeFile()
            FileOpen(MiLog, NomLOG, OpenMode.Output)

            PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog1) 'L1
            PrintLine(MiLog, "")

            NomLOG = My.Resources.ModVentanas.ConfCreaLog2 'L12

            'OBSERVACION
            If Proyecto.MultiRiesgo < 0 Then
                ' NomLOG is reused as a line buffer; in multi-hazard mode the observation line
                ' carries the number of steps, NumEven + 1.
                NomLOG = My.Resources.ModVentanas.ConfCreaLog3 & Proyecto.NumEven + 1 & ")"
            End If

            PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog4 & " " & UCase(Format(Now, "dd/MM/yy hh:mm:ss tt"))) 'L3.1
            PrintLine(MiLog, NomLOG)
            PrintLine(MiLog, "")
            PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog5) 'L5

            'Permite definir el formato de la tabla
            ReDim TitCol(2)
            ReDim TamFila(2)
            ' 59 dashes equal the width of a row from FilaTabla with widths 25, 18 and 10: 25 + 18
            ' + 10 plus two " | " separators of 3.
            NomLOG = New String("-", 59)
            PrintLine(MiLog, NomLOG)

            TitCol(0) = My.Resources.ModVentanas.ConfCreaLog6 'ARCHIVOS INFRAESTR.
            TamFila(0) = 25

            TitCol(1) = My.Resources.ModVentanas.ConfCreaLog7 'ULTIMA MODIF.
            TamFila(1) = 18

            TitCol(2) = My.Resources.ModVentanas.ConfCreaLog8 'UBICACIONES
            TamFila(2) = 10

            PrintLine(MiLog, FilaTabla(TitCol, TamFila))
            NomLOG = New String("-", 59)
            PrintLine(MiLog, NomLOG)

            For I = 0 To SAIGView.Capas.Count
                ' A layer is listed when the bitwise And of its Infraestructura and SelRiesgo
                ' values is nonzero, the same test GenerarCprFile uses to list exposure files.
                If CBool(SAIGView.Capas.Item(I).Infraestructura And SAIGView.Capas.Item(I).SelRiesgo) Then
                    TitCol(0) = NomDirCorto(NombreFILE(SAIGView.Capas.Item(I).ShapeAsoc.Archivo), 25)
                    ObjInf = My.Computer.FileSystem.GetFileInfo(SAIGView.Capas.Item(I).ShapeAsoc.Archivo)
                    TitCol(1) = Format(ObjInf.LastWriteTime, "dd/MM/yy hh:mm:ss")
                    ' Locations are polylines plus circles of the layer; each Count is the last index.
                    TitCol(2) = SAIGView.Capas.Item(I).CapPoliLineas.Count + SAIGView.Capas.Item(I).CapCirculos.Count + 2
                    PrintLine(MiLog, FilaTabla(TitCol, TamFila))
                End If
            Next

            NomLOG = New String("-", 59)
            PrintLine(MiLog, NomLOG)
            PrintLine(MiLog, "")
            'FIN EXPOSICION 

            If Proyecto.MultiRiesgo < 0 Then

                'MULTIRIESGO
                PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog9) 'L19

                ' Two file columns plus one 3-wide column per step; with NumEven = 1 there are 4
                ' columns and a row is 25 + 18 + 3 + 3 + 3 × 3 = 58 characters.
                ReDim TitCol(1 + Proyecto.NumEven + 1)
                ReDim TamFila(1 + Proyecto.NumEven + 1)

                TitCol(0) = My.Resources.ModVentanas.ConfCreaLog6 'ARCHIVOS AMENAZAS
                TamFila(0) = 25

                TitCol(1) = My.Resources.ModVentanas.ConfCreaLog7 'ULTIMA MODIF.
                TamFila(1) = 18

                For dia = 0 To Proyecto.NumEven
                    TitCol(dia + 2) = "T" & Format(dia + 1, "00")
                    TamFila(dia + 2) = 3
                Next

                ' The ruler length is taken from the built header row, so it follows the number of
                ' steps without a separate formula.
                NomLOG = FilaTabla(TitCol, TamFila) 'Aproximación para determinación del ancho
                [LONG] = Len(NomLOG)
                NomLOG = New String("-", [LONG])
                PrintLine(MiLog, NomLOG)
                PrintLine(MiLog, FilaTabla(TitCol, TamFila))
                NomLOG = New String("-", [LONG])
                PrintLine(MiLog, NomLOG)

                For dia = 0 To SAIGView.Grillas.Count
                    ' Every grid is listed here, not only those of type "AME" or marked SelRiesgo.
                    TitCol(0) = NomDirCorto(NombreFILE(SAIGView.Grillas.Item(dia).Archivo), 25)
                    ObjInf = My.Computer.FileSystem.GetFileInfo(SAIGView.Grillas.Item(dia).Archivo)
                    TitCol(1) = Format(ObjInf.LastWriteTime, "dd/MM/yy hh:mm:ss")
                    ' A step is marked " X " where EvenMulti is nonzero and left blank (padded by
                    ' FilaTabla) where it is 0.
                    For k = 0 To Proyecto.NumEven
                        TitCol(k + 2) = ""
                        If Proyecto.EvenMulti(dia, k) <> 0 Then
                            TitCol(k + 2) = " X "
                        End If
                    Next
                    PrintLine(MiLog, FilaTabla(TitCol, TamFila))

                    'VULNERABILIDAD
                    If SAIGView.Grillas.Item(dia).Vulnerabilidad <> "" Then
                        TitCol(0) = NomDirCorto(NombreFILE(SAIGView.Grillas.Item(dia).Vulnerabilidad), 25)
                        ObjInf = My.Computer.FileSystem.GetFileInfo(SAIGView.Grillas.Item(dia).Vulnerabilidad)
                        TitCol(1) = Format(ObjInf.LastWriteTime, "dd/MM/yy hh:mm:ss")
                        PrintLine(MiLog, FilaTabla(TitCol, TamFila))
                    End If

                    NomLOG = New String("-", [LONG])
                    PrintLine(MiLog, NomLOG)
                Next

            Else

                'DETERMINISTICO
                PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog9) 'L19

                ReDim TitCol(1)
                ReDim TamFila(1)

                TitCol(0) = My.Resources.ModVentanas.ConfCreaLog6 'ARCHIVOS AMENAZAS
                TamFila(0) = 25

                TitCol(1) = My.Resources.ModVentanas.ConfCreaLog7 'ULTIMA MODIF.
                TamFila(1) = 18

                NomLOG = FilaTabla(TitCol, TamFila) 'Aproximación para determinación del ancho
                [LONG] = Len(NomLOG)
                NomLOG = New String("-", [LONG])
                PrintLine(MiLog, NomLOG)
                PrintLine(MiLog, FilaTabla(TitCol, TamFila))
                NomLOG = New String("-", [LONG])
                PrintLine(MiLog, NomLOG)

                ' Only the first grid with SelRiesgo set is logged; Exit For ends the search after
                ' its scenario block.
                For dia = 0 To SAIGView.Grillas.Count
                    If CBool(SAIGView.Grillas.Item(dia).SelRiesgo) Then
                        TitCol(0) = NomDirCorto(NombreFILE(SAIGView.Grillas.Item(dia).Archivo), 25)
                        ObjInf = My.Computer.FileSystem.GetFileInfo(SAIGView.Grillas.Item(dia).Archivo)
                        TitCol(1) = Format(ObjInf.LastWriteTime, "dd/MM/yy hh:mm:ss")
                        PrintLine(MiLog, FilaTabla(TitCol, TamFila))

                        If SAIGView.Grillas.Item(dia).Vulnerabilidad <> "" Then
                            TitCol(0) = NomDirCorto(NombreFILE(SAIGView.Grillas.Item(dia).Vulnerabilidad), 25)
                            ObjInf = My.Computer.FileSystem.GetFileInfo(SAIGView.Grillas.Item(dia).Vulnerabilidad)
                            TitCol(1) = Format(ObjInf.LastWriteTime, "dd/MM/yy hh:mm:ss")
                            PrintLine(MiLog, FilaTabla(TitCol, TamFila))
                        End If

                        NomLOG = New String("-", [LONG])
                        PrintLine(MiLog, NomLOG)

                        'Escenarios
                        PrintLine(MiLog, "")
                        PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog11)
                        ' MultiRiesgo holds the 0-based scenario index here, printed 1-based:
                        ' index 0 appears as "1. " and the grid's first scenario name.
                        PrintLine(MiLog, CInt(Proyecto.MultiRiesgo) + 1 & ". " & SAIGView.Grillas.Item(dia).NomEscenario(CInt(Proyecto.MultiRiesgo)))
                        Exit For
                    End If
                Next

            End If

            PrintLine(MiLog, "")
            PrintLine(MiLog, My.Resources.ModVentanas.ConfCreaLog10)
            FileClose(MiLog)

        End If

    End Sub

    ''' <summary>
    ''' Builds one fixed-width log row: each cell is padded with spaces or cut to its width, and
    ''' cells are joined by " | ". Example: {"AB", "C"} with widths {3, 2} gives "AB  | C ".
    ''' </summary>
    Private Function FilaTabla(ByVal Cadenas() As String, ByVal Ancho() As Integer) As String
        Dim Salida As String
        Dim J As Integer

        Salida = ""
        For J = 0 To UBound(Cadenas)
            ' Appending Space(width) before taking the first width characters both pads short text
            ' and truncates long text.
            Salida = Salida & Mid(Cadenas(J) & Space(Ancho(J)), 1, Ancho(J)) & " | "
        Next J
        ' Drops the separator left after the last cell.
        FilaTabla = Mid(Salida, 1, Len(Salida) - 3)

    End Function

    ''' <summary>
    ''' Shows the log in rtbProyPros and enlarges and bolds every line that starts with "* ", then
    ''' reports in lbMensaje whether a log exists.
    ''' </summary>
    Private Sub FormateaVisual()
        Dim Archivo As String
        Dim BUSC As Integer
        Dim SELPOS As Integer

        Me.Cursor = Cursors.WaitCursor

        Archivo = NombreRAIZ(Proyecto.Archivo) & ".log"

        If Not My.Computer.FileSystem.FileExists(Archivo) Then
            lbMensaje.Text = My.Resources.ModVentanas.ConfForVis1 'Proceso todavia no iniciado 
        Else

            ' DoEvents here and in the loop lets the form repaint while a long log is loaded and
            ' formatted.
            System.Windows.Forms.Application.DoEvents()

            rtbProyPros.LoadFile(Archivo, RichTextBoxStreamType.PlainText)

            ' The search pattern includes the preceding LF, so a "* " at the very start of the
            ' text is not matched.
            Archivo = vbLf & "* "
            BUSC = 1

            ' The loop stops when no further pattern is found or the search position is within 3
            ' characters of the end.
            Do While InStr(BUSC, rtbProyPros.Text, Archivo) > 0 And BUSC < Len(rtbProyPros.Text) - 3

                System.Windows.Forms.Application.DoEvents()

                ' InStr is 1-based and finds the LF, so BUSC - 1 is the 0-based index of the "*"
                ' and the selection ends before the line's own LF (at the end of the text on the
                ' last line): a selection into the next line leaves Mono's RichTextBox without caret.
                BUSC = InStr(BUSC, rtbProyPros.Text, Archivo) + 1

                SELPOS = InStr(BUSC, rtbProyPros.Text, vbLf)
                If SELPOS = 0 Then SELPOS = Len(rtbProyPros.Text) + 1

                rtbProyPros.SelectionStart = BUSC - 1
                rtbProyPros.SelectionLength = SELPOS - BUSC
                rtbProyPros.SelectionFont = New System.Drawing.Font(rtbProyPros.Font.FontFamily, rtbProyPros.Font.Size + 2, FontStyle.Bold)

                ' Moving past "* " plus one character means the next search cannot find the same
                ' line again.
                BUSC += 3

            Loop

            lbMensaje.Text = My.Resources.ModVentanas.ConfForVis2 'CAPRA ha finalizado el cálculo
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes the .cpr calculation input and returns its path (also kept in ArchSAL), or "" without
    ''' writing anything when Totalcálculo is nonzero. Sections in order: hazard count, hazard
    ''' files, vulnerability files in the same order, the step matrix or scenario number, exposure
    ''' .dbf files, then two map sections.
    ''' </summary>
    Private Function GenerarCprFile() As String
        Dim MiCPR As Integer
        Dim LISTA_Amenaza(,) As String
        Dim NumAme, NumVul, na As Integer
        Dim EtiAo As String

        'El archivo existe
        If Proyecto.Totalcálculo <> 0 Then
            Return ""
        End If

        ArchSAL = NombreRAIZ(Proyecto.Archivo) & ".cpr"
        MiCPR = FreeFile()
        FileOpen(MiCPR, ArchSAL, OpenMode.Output)
        ' The function result is set as soon as the file is opened; the rest of the method only
        ' writes to it.
        GenerarCprFile = ArchSAL

        NumAme = -1
        For na = 0 To SAIGView.Grillas.Count
            If CBool(SAIGView.Grillas(na).SelRiesgo) Then
                NumAme += 1
                ' ReDim Preserve may only grow the last dimension, so hazards are stored as
                ' columns: row 0 is the grid file and row 1 its vulnerability file.
                ReDim Preserve LISTA_Amenaza(1, NumAme)
                LISTA_Amenaza(0, NumAme) = SAIGView.Grillas(na).Archivo
                LISTA_Amenaza(1, NumAme) = SAIGView.Grillas(na).Vulnerabilidad
            End If
        Next na

        NumVul = NumAme + 1
        ' Labels are padded to 24 characters before the count; with 3 selected grids the line is
        ' "AMENAZAS", 16 spaces and "3". With none selected the count is 0 and the list loops do
        ' not run.
        EtiAo = Mid("AMENAZAS" & Space(24), 1, 24) & NumVul
        PrintLine(MiCPR, EtiAo)

        'Impresión APROX amenazas
        For na = 0 To NumAme
            PrintLine(MiCPR, LISTA_Amenaza(0, na))
        Next

        'Impresión APROX vulnerabilidad
        For na = 0 To NumAme
            PrintLine(MiCPR, LISTA_Amenaza(1, na))
        Next

        'Tipo de Multiriesgo
        If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
            'La información de la Curva de Reparto
            For NumAme = 0 To SAIGView.Grillas.Count
                If Not CBool(SAIGView.Grillas(NumAme).SelRiesgo) Then Continue For
                For na = 0 To Proyecto.NumEven
                    ' One line per selected grid with one value per step, each followed by a
                    ' space, in the same grid order as the file lists above.
                    Print(MiCPR, Proyecto.EvenMulti(NumAme, na) & " ")
                Next
                Print(MiCPR, vbCrLf)
            Next
        Else
            ' Without multi-hazard a single line with the 1-based number of the chosen scenario takes
            ' the place of the step matrix.
            PrintLine(MiCPR, CStr(CInt(Proyecto.MultiRiesgo) + 1))
        End If

        'Exposición
        NumAme = -1
        ' Erase resets the array to Nothing, so the next ReDim Preserve can start with a first
        ' dimension of 0 to 0; preserving the earlier 0 to 1 shape while changing it would fail.
        Erase LISTA_Amenaza
        For na = 0 To SAIGView.Capas.Count
            If CBool(SAIGView.Capas.Item(na).Infraestructura And SAIGView.Capas.Item(na).SelRiesgo) Then
                NumAme += 1
                ReDim Preserve LISTA_Amenaza(0, NumAme)
                ' The exposure entry is the layer's shape file root with ".dbf", not the shape
                ' file itself.
                LISTA_Amenaza(0, NumAme) = NombreRAIZ(SAIGView.Capas.Item(na).ShapeAsoc.Archivo) & ".dbf"
            End If
        Next na

        NumVul = NumAme + 1
        EtiAo = Mid("EXPOSICIÓN" & Space(24), 1, 24) & NumVul
        PrintLine(MiCPR, EtiAo)

        For na = 0 To NumVul - 1
            PrintLine(MiCPR, LISTA_Amenaza(0, na))
        Next

        'MAPAS_VECTORIALES
        NumAme = 0
        ReDim LISTA_Amenaza(0, 50) 'Tamaño máximo 50 capas
        For na = 0 To SAIGView.Capas.Count
            If Not (SAIGView.Capas.Item(na).Infraestructura And SAIGView.Capas.Item(na).SelRiesgo) Then
                LISTA_Amenaza(0, na) = SAIGView.Capas.Item(na).ShapeAsoc.Archivo
                NumAme += 1
            End If
        Next na
        ' Both map sections are written with a count of 0 and no entries.
        EtiAo = Mid("MAPAS_VECTORIALES" & Space(24), 1, 24) & 0
        PrintLine(MiCPR, EtiAo)

        'MAPAS_RASTER
        EtiAo = Mid("MAPAS_RASTER" & Space(24), 1, 24) & 0
        PrintLine(MiCPR, EtiAo)

        Erase LISTA_Amenaza
        FileClose(MiCPR)

    End Function


#End Region

#Region "Eventos"

    ''' <summary>
    ''' Both radio buttons share this handler, so one switch raises two events (one button
    ''' unchecked, one checked). The static TipoAnt holds the mode last applied (False for
    ''' deterministic, True for probabilistic) and makes the second event of the pair return at
    ''' once.
    ''' </summary>
    Private Sub rbTipoAnal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTipoAnal1.CheckedChanged, rbTipoAnal2.CheckedChanged
        Static TipoAnt As Boolean = False
        Dim i As Integer
        Dim Pos As Integer 'Amenaza que intervienen en el cálculo

        ' Because TipoAnt starts False, a deterministic event before any switch to probabilistic
        ' returns without filling the deterministic controls.
        If rbTipoAnal1.Checked Then
            'Determinístico
            If Not TipoAnt Then Exit Sub
            TipoAnt = False

            gbProbal.Visible = False
            gbDeterm.Visible = True
            If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
                Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario
            End If

            Pos = -1
            cbAmeDeter.Items.Clear()
            tbFileVul.Text = ""
            lbEscenario.Items.Clear()

            ' The hazard combo is refilled with every grid of type "AME", in Grillas order.
            For i = 0 To SAIGView.Grillas.Count
                If SAIGView.Grillas.Item(i).TipoObj = "AME" Then
                    cbAmeDeter.Items.Add(SAIGView.Grillas.Item(i).Nombre)
                    If CBool(SAIGView.Grillas.Item(i).SelRiesgo) Then
                        Pos = i
                    End If
                End If
            Next i

            Call AnchoCombo(cbAmeDeter)
        Else
            'Probabilístico
            If TipoAnt Then Exit Sub
            TipoAnt = True

            gbProbal.Visible = True
            gbDeterm.Visible = False

            If Proyecto.MultiRiesgo <> ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
                Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo
            End If
        End If

    End Sub


    ''' <summary>
    ''' Adds one step column, all unchecked, then saves and rebuilds the grid. With NumEven = 2 the
    ''' loop runs once with i = 3 and adds "T04".
    ''' </summary>
    Private Sub btTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btTemp.Click
        Dim NewCol As DataColumn
        Dim i, j As Integer

        For i = Proyecto.NumEven + 1 To Proyecto.NumEven + 1
            NewCol = New DataColumn("T" & Format(i + 1, "00"))
            NewCol.DataType = System.Type.GetType("System.Boolean")
            SetDATOS.Tables(0).Columns.Add(NewCol)
            SetDATOS.Tables(0).AcceptChanges()

            'Actualizar Información
            For j = 0 To SetDATOS.Tables(0).Rows.Count - 1
                SetDATOS.Tables(0).Rows(j).Item(NewCol) = False
                ' EvenMulti is indexed through IndiceAME(j) because table rows hold only hazard
                ' grids, while EvenMulti rows follow positions in Grillas.
                Proyecto.EvenMulti(IndiceAME(j), i) = 0
            Next j
        Next i
        ' NumEven grows only after the new column and matrix entries exist, so GuardarMatriz and
        ' FormMultiTEMP both see the new step.
        Proyecto.NumEven += 1
        Me.GuardarMatriz()
        Me.FormMultiTEMP()

    End Sub

#End Region
End Class
