' Builds and drives the calculation tree of the main form. CrearArbolProyACT first gathers
' infrastructure layers and hazard grids from SAIGView into temporary string tables. It then fills
' tvExpCal with fixed folders for configuration, hazards with their vulnerability files,
' infrastructure, site effects, calculation area and results. Node names carry the kind plus a
' selection flag or index, and tags carry a layer index, a grid index or a file path, which the
' mouse handlers read back. Choosing a calculation-area entry updates Proyecto.MascaraCAL and
' calls CrearArbolProyACT again to rebuild the tree.
Imports SAIG
Imports System.Drawing.Drawing2D
Imports WELTEZO.FileTypes
Imports WELTEZO.MetadatosCAPRA
Imports OpenFile
Imports Crisis.GeneralClasses.clsMensajes
Imports Crisis.GeneralFunctions


Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Gestión de Proyectos"
#Region "CREAR PROYECTO ACTUAL"

    ''' <summary>
    ''' Rebuilds tvExpCal from scratch from the current SAIGView layers and grids and the Proyecto
    ''' state.
    ''' </summary>
    Public Sub CrearArbolProyACT()

        Dim ArrEST(,) As String
        Dim i%, j%, NE%

        ' The tree holds the "EDICION" tag only while its nodes are being added; the tag is
        ' cleared before RedibujarArbolProyACT runs.
        tvExpCal.Tag = "EDICION"

        Dim DimARR As Integer, ArrCAP(,) As String

        ' organización de arreglos
        '   0: número de capa (organización en el SAIG)
        '   1: nombre
        '   2: número de shapes asociados
        '   3: selección para procesar

        '============= Selección y dimensión de capas de infraestructura existentes
        DimARR = -1

        ' Only layers flagged as infrastructure get a column; with none, DimARR stays at -1 and
        ' the loops over DimARR below run zero times.
        For i = 0 To SAIGView.Capas.Count
            If SAIGView.Capas(i).Infraestructura Then
                DimARR = DimARR + 1
                ' ReDim Preserve can only grow the last dimension, so rows 0 to 3 are fixed and
                ' each layer adds a column.
                ReDim Preserve ArrCAP(3, DimARR)
                ArrCAP(0, DimARR) = i
                ArrCAP(1, DimARR) = SAIGView.Capas(i).Nombre
                ' The count is stored as TotalShapes + 1 and shown in brackets after the name,
                ' e.g. TotalShapes 9 shows "[10]".
                ArrCAP(2, DimARR) = SAIGView.Capas(i).ShapeAsoc.TotalShapes + 1
                If SAIGView.Capas(i).SelRiesgo Then
                    ArrCAP(3, DimARR) = 1
                Else
                    ArrCAP(3, DimARR) = 0
                End If
            End If
        Next

        '============= Selección y dimensión de Amenazas existentes

        NE = -1

        '   4: vulnerabilidad

        For i = 0 To SAIGView.Grillas.Count
            ' Only grids of type "AME" are hazards; each column keeps the grid index, name, NumEsc
            ' + 1, the selection flag and the vulnerability file path.
            If SAIGView.Grillas(i).TipoObj = "AME" Then
                NE = NE + 1
                ReDim Preserve ArrEST(4, NE)
                ArrEST(0, NE) = i
                ArrEST(1, NE) = SAIGView.Grillas(i).Nombre
                ArrEST(2, NE) = SAIGView.Grillas(i).NumEsc + 1
                If SAIGView.Grillas(i).SelRiesgo Then
                    ArrEST(3, NE) = 1
                Else
                    ArrEST(3, NE) = 0
                End If
                ArrEST(4, NE) = SAIGView.Grillas(i).Vulnerabilidad
            End If
        Next

        tvExpCal.Nodes.Clear()

        Dim n, n1 As TreeNode

        '**********************CALCULO MULTIRIESGOS***********************
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct1)
        n.Name = "DIR_CONFIG"
        n.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag1
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        n1 = n.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct2)
        n1.Name = "MULTI-RIESGO_0"
        n1.Tag = 0
        n1.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag2

        n1 = n.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct3)
        n1.Name = "MULTI-RIESGO_1"
        n1.Tag = 1
        n1.Parent.Expand()
        n1.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag3

        ' The node is added under n1 rather than n, so MULTI-RIESGO_2 becomes the child of
        ' MULTI-RIESGO_1.
        n1 = n1.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct4)
        n1.Name = "MULTI-RIESGO_2"
        n1.Tag = 2
        n1.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag4
        n1.ImageIndex = 32
        n1.SelectedImageIndex = 32
        n1.Parent.Expand()

        '**********************DIR_AMENAZA**************************
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct5)
        n.Name = "DIR_AMENAZA"
        n.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag5
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        For i = 0 To NE
            n1 = n.Nodes.Add(ArrEST(1, i) & " [" & ArrEST(2, i) & "]")
            ' The name ends with the selection flag, giving AMENAZA_1 for a selected hazard and
            ' AMENAZA_0 otherwise; the tag is the grid index.
            n1.Name = "AMENAZA_" & ArrEST(3, i)
            n1.Tag = ArrEST(0, i)
            n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)

            ' Unselected entries get image 48 and selected ones image 47; the infrastructure loop
            ' below uses the same pair.
            If ArrEST(3, i) = "0" Then
                n1.ImageIndex = 48
                n1.SelectedImageIndex = 48
            Else
                n1.ImageIndex = 47
                n1.SelectedImageIndex = 47
            End If

            ' Only the file name is shown: "C:\d\v.fvu" gives "v.fvu".
            n1 = n1.Nodes.Add(My.Resources.ModPrin.PrinCreaProyAct6 & NombreFILE(ArrEST(4, i)))
            ' tvExpCal_MouseMove finds this child by its VULNERABILIDAD_ prefix and reads the grid
            ' index from the parent hazard's tag.
            n1.Name = "VULNERABILIDAD_" & ArrEST(0, i)
            n1.Tag = ArrEST(0, i)
            n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
            n1.ImageIndex = 32
            n1.SelectedImageIndex = 32
            n1.Parent.Expand()
        Next i
        n.Expand()
        '********************DIR_INFRAESTRUCTURA***********************
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.PrinCreaProyActTag6)
        n.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag7
        n.Name = "DIR_INFRAESTRUCTURA"
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        For i = 0 To DimARR
            n1 = n.Nodes.Add(ArrCAP(1, i) & " [" & ArrCAP(2, i) & "]")
            ' The layer name carries the selection flag in the same way, and the tag holds the
            ' layer's index in SAIGView.Capas.
            n1.Name = "INFRAESTRUCTURA_" & ArrCAP(3, i)
            n1.Tag = ArrCAP(0, i)
            n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
            If ArrCAP(3, i) = "0" Then
                n1.ImageIndex = 48
                n1.SelectedImageIndex = 48
            Else
                n1.ImageIndex = 47
                n1.SelectedImageIndex = 47
            End If
        Next
        n.Expand()
        '********EFECTOS DE SITIO*************
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.PrinCreaProyActTag6A)
        n.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag7A
        n.Name = "DIR_EFECSITIO"
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        ' UBound is -1 for an empty site-effect array, so the folder stays empty; each child's tag
        ' keeps the full path while its text shows only the file name.
        For i = 0 To UBound(Proyecto.EfecSitio)
            n1 = n.Nodes.Add(NombreFILE(Proyecto.EfecSitio(i)))
            n1.Name = "EFECSITIO_" & i
            n1.Tag = Proyecto.EfecSitio(i)
            n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
            n1.ImageIndex = 66
            n1.SelectedImageIndex = 66
        Next
        n.Expand()

        '*****************AREARECORTE******************
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.VenPrinAreCal)
        n.ToolTipText = My.Resources.ModPrin.VenPrinAreCal
        n.Name = "DIR_AREARECORTE"
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        ' The folder is always added, but its single AREARECORTE_1 child appears only when the
        ' mask file exists on disk.
        If My.Computer.FileSystem.FileExists(Proyecto.MascaraCAL) Then
            n1 = n.Nodes.Add(NombreFILE(Proyecto.MascaraCAL))
            n1.Name = "AREARECORTE_1"
            n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
            n1.ImageIndex = 66
            n1.SelectedImageIndex = 66
            n.Expand()
            '**********************************************
        End If

        '***********RESULTADOS***********
        n = tvExpCal.Nodes.Add(My.Resources.ModPrin.PrinCreaProyActTag8)
        n.Name = "DIR_RIESGO"
        n.ToolTipText = My.Resources.ModPrin.PrinCreaProyActTag9
        n.ForeColor = Color.Navy
        n.NodeFont = New Font(tvExpProy.Font, FontStyle.Bold)

        ' Result nodes are listed only when Proyecto.Totalcálculo is nonzero; otherwise the
        ' results folder stays empty.
        If Proyecto.Totalcálculo Then

            Dim Nart As TreeNode, ArrEvento$(), DBFC$()
            Dim str$, DBFCampo$
            Dim k%

            For i = 0 To DimARR

                ' Layers with no associated shape are skipped.
                If IsNothing(SAIGView.Capas(CInt(ArrCAP(0, i))).ShapeAsoc) Then Continue For

                '   Insertar el contenido de la carpeta ARCHIVO_SALIDA_CALCULO
                '   organizando los resultados
                ArrEvento = Proyecto.ArchivoSalida(SAIGView.Capas(CInt(ArrCAP(0, i))))

                For j = 0 To ArrEvento.Length - 1
                    str = NombreFILE(ArrEvento(j))
                    DBFC = NomCamposDBF(ArrEvento(j), True)
                    Nart = n.Nodes.Add(str)
                    ' Every output file of a layer shares this name, built from the layer's index,
                    ' while each node's tag keeps its own file path.
                    Nart.Name = "RESULTADOS_CAP_" & CStr(CInt(ArrCAP(0, i))) & "_COLDAT"
                    Nart.Tag = ArrEvento(j)
                    Nart.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
                    Nart.ImageIndex = 60
                    Nart.SelectedImageIndex = 60

                    ' The loop starts at index 1, so the first entry returned by NomCamposDBF is
                    ' never listed.
                    For k = 1 To DBFC.Length - 1
                        n1 = Nart.Nodes.Add(DBFC(k))

                        ' Fields of a file whose upper-cased name contains _RIESGO.DBF are marked
                        ' (TOT); fields of other files get a scenario number taken from the file
                        ' name.
                        If InStr(UCase(str), "_RIESGO.DBF") > 0 Then
                            n1.Name = Nart.Name & "_" & DBFC(k) & "(TOT)"
                        Else
                            ' Takes the text after the last space and drops its last four
                            ' characters: "Escuelas Esc 3.dbf" gives "3.dbf", then "3", which goes
                            ' through ValNum into "(ESC ...)". With no space, InStrRev returns 0
                            ' and the whole name is used.
                            DBFCampo = Mid(str, InStrRev(str, " ") + 1)
                            DBFCampo = Mid(DBFCampo, 1, Len(DBFCampo) - 4)
                            n1.Name = Nart.Name & "_" & DBFC(k) & "(ESC " & ValNum(DBFCampo) & ")"
                        End If
                        n1.Tag = DBFC(k)
                        n1.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
                        n1.ImageIndex = 66
                        n1.SelectedImageIndex = 66
                    Next
                    Nart.Collapse()
                Next j
            Next i

            '   ============ Resultados obtenidos en el cálculo ===================
            Dim cFin(,) As String, Archivo$
            ' Row 0 holds file suffixes and row 1 the matching node labels, with one column per
            ' possible output file.
            ReDim cFin(1, 4)

            cFin(0, 0) = ".pdf"
            cFin(0, 1) = "_Humana.res"
            cFin(0, 2) = "_Total.res"
            cFin(0, 3) = ".err"
            cFin(0, 4) = ".log"

            cFin(1, 0) = My.Resources.ModPrin.PrinCreaProyActTag10
            cFin(1, 1) = My.Resources.ModPrin.PrinCreaProyActTag13
            cFin(1, 2) = "PML Total"
            cFin(1, 3) = My.Resources.ModPrin.PrinCreaProyActTag11
            cFin(1, 4) = My.Resources.ModPrin.PrinCreaProyActTag12

            For i = 0 To 4
                Archivo = Proyecto.Archivo
                ' Each candidate path is what NombreRAIZ returns for the project file plus a
                ' suffix; a file that does not exist adds no node.
                Archivo = NombreRAIZ(Archivo) & cFin(0, i)
                If My.Computer.FileSystem.FileExists(Archivo) Then
                    Nart = n.Nodes.Add(cFin(1, i))
                    Nart.Name = "FILE_RESULTADOS"
                    Nart.Tag = Archivo
                    Nart.NodeFont = New Font(twExpDatos.Font, FontStyle.Regular)
                    Nart.ImageIndex = 63
                    Nart.SelectedImageIndex = 63
                    Nart.Collapse()
                End If
            Next i
        End If

        n.Expand()
        tvExpCal.Tag = ""
        RedibujarArbolProyACT()

        ' btCAPDESP is enabled only after a calculation has been done.
        If Proyecto.Totalcálculo = 0 Then btCAPDESP.Enabled = False Else btCAPDESP.Enabled = True

    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Works as a hover popup: while the pointer is over a vulnerability node whose file exists,
    ''' frmExpVul floats beside the tree showing that file, and moving elsewhere closes it.
    ''' </summary>
    Private Sub tvExpCal_MouseMove(sender As Object, e As MouseEventArgs) Handles tvExpCal.MouseMove
        ' Static flag kept across calls, so a move event that arrives while an earlier one is
        ' still running returns at once.
        Static Ocupado As Boolean = False
        Dim sArch As String, jType As Boolean
        jType = False  '(DESACTIVADO)
        If Ocupado = True Then Exit Sub
        Ocupado = True
        ' Only third-level nodes are hit-tested (root folder, then child, then grandchild), which
        ' is the level where vulnerability nodes sit under each hazard.
        For i = 0 To tvExpCal.Nodes.Count - 1
            For Each Node As TreeNode In tvExpCal.Nodes(i).Nodes
                For Each subnode As TreeNode In Node.Nodes
                    ' The hit test excludes the node's left and top edges and includes its right
                    ' and bottom edges.
                    If e.X > subnode.Bounds.X And e.X <= subnode.Bounds.X + subnode.Bounds.Width _
                    And e.Y > subnode.Bounds.Y And e.Y <= subnode.Bounds.Y + subnode.Bounds.Height _
                    And InStr(subnode.Name, "VULNERABILIDAD_") > 0 Then
                        Do
                            ' Node is the hazard node, and its tag holds the grid index, so the
                            ' path is read from the grid rather than from the node text.
                            sArch = SAIGView.Grillas(Node.Tag).Vulnerabilidad
                            If sArch = "" Then GoTo Cerrar
                            If Not My.Computer.FileSystem.FileExists(sArch) Then GoTo Cerrar

                            If IsNothing(VenExpVul) Then VenExpVul = New frmExpVul

                            ' If the same file is already showing (compared case-insensitively),
                            ' nothing is done and the busy flag is released before returning.
                            If UCase(VenExpVul.FileAct) = UCase(sArch) And VenExpVul.Visible = True Then Ocupado = False : Exit Sub

                            Dim p As System.Drawing.Point
                            p = e.Location
                            ' Places the window just right of the tree, at the node's top plus the
                            ' tree's top plus a fixed 390.
                            p.X = CInt(sender.left + sender.Width)
                            p.Y = CInt(subnode.Bounds.Top + sender.top + 390)
                            VenExpVul.StartPosition = Windows.Forms.FormStartPosition.Manual
                            VenExpVul.Location = p
                            VenExpVul.TipoFlotante()
                            ' When Open fails, scanning goes on with the next node; if no later
                            ' node matches, control reaches Cerrar and the window is closed.
                            If VenExpVul.Open(sArch) = False Then Continue For
                            If VenExpVul.Visible Then Exit Do
                            ' If Show throws, the window is closed and dropped, and the Do loop
                            ' starts again with a new frmExpVul.
                            Try
                                VenExpVul.Show(Me)
                                Exit Do
                            Catch ex As Exception
                                VenExpVul.Close()
                                VenExpVul = Nothing
                            End Try
                        Loop
                        Ocupado = False
                        Exit Sub
                    End If
                Next subnode
            Next
        Next
' Reached when the pointer is over no usable vulnerability node: any open popup is closed and
' released.
Cerrar:
        If Not IsNothing(VenExpVul) Then VenExpVul.Close() : VenExpVul = Nothing
        Ocupado = False

    End Sub

    Private Sub tvExpCal_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles tvExpCal.NodeMouseClick

        Dim i As Integer, tsmiICO As ToolStripMenuItem

        ' InStr matches both the DIR_EFECSITIO folder and its EFECSITIO_n children; once a
        ' calculation exists, the list is locked and the click only gives a status message and a
        ' beep.
        If InStr(e.Node.Name, "EFECSITIO") > 0 Then
            If Proyecto.Totalcálculo Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                Exit Sub
            End If
            ' Delete-all is enabled only when the list has entries, and single delete only on a
            ' child, not on the folder whose name starts with DIR.
            If UBound(Proyecto.EfecSitio) < 0 Then
                tsmiEliminarTodos.Enabled = False
            Else
                tsmiEliminarTodos.Enabled = True
            End If
            If Mid(e.Node.Name, 1, 3) = "DIR" Then
                tsmiEliminar.Enabled = False
            Else
                tsmiEliminar.Enabled = True
            End If
            cmsEfectosSitio.Show(New Point(MousePosition.X, MousePosition.Y))
        ElseIf InStr(e.Node.Name, "AREARECORTE") > 0 Then
            If Proyecto.Totalcálculo Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                Exit Sub
            End If
            ' The menu is rebuilt on each click: one item per layer with a shapefile, tagged CAPA_
            ' plus the layer index, then a separator, a browse item and a remove item.
            cmsSHPRecor.Items.Clear()

            For i = 0 To SAIGView.Capas.Count
                If Not IsNothing(SAIGView.Capas(i).ShapeAsoc) Then
                    cmsSHPRecor.Items.Add(NombreFILE(NomDirCorto(SAIGView.Capas(i).ShapeAsoc.Archivo, 50)))

                    tsmiICO = cmsSHPRecor.Items(cmsSHPRecor.Items.Count - 1)
                    tsmiICO.CheckOnClick = False
                    tsmiICO.Tag = "CAPA_" & i
                    ' The layer already used as the mask, compared case-insensitively, is checked
                    ' and retagged ACTUAL.
                    If UCase(SAIGView.Capas(i).ShapeAsoc.Archivo) = UCase(Proyecto.MascaraCAL) Then
                        tsmiICO.Checked = True
                        tsmiICO.Tag = "ACTUAL"
                    End If

                    AddHandler tsmiICO.Click, AddressOf SeleccionICONO_Click
                End If
            Next
            cmsSHPRecor.Items.Add("-")
            cmsSHPRecor.Items.Add(My.Resources.ModPrin.VenPrinAreCal2)

            tsmiICO = cmsSHPRecor.Items(cmsSHPRecor.Items.Count - 1)
            tsmiICO.Tag = "BUSCAR"
            AddHandler tsmiICO.Click, AddressOf SeleccionICONO_Click

            cmsSHPRecor.Items.Add(My.Resources.ModPrin.VenPrinAreCal3)
            tsmiICO = cmsSHPRecor.Items(cmsSHPRecor.Items.Count - 1)
            tsmiICO.Tag = "ELIMINAR"
            ' Removing is enabled only when the current mask file exists.
            tsmiICO.Enabled = My.Computer.FileSystem.FileExists(Proyecto.MascaraCAL)
            AddHandler tsmiICO.Click, AddressOf SeleccionICONO_Click

            cmsSHPRecor.Show(New Point(MousePosition.X, MousePosition.Y))
        End If

    End Sub

    ''' <summary>
    ''' Handles every item of the calculation-area menu, choosing by the first four characters of
    ''' the item's tag, then rebuilds the tree.
    ''' </summary>
    Friend Sub SeleccionICONO_Click(sender As Object, e As EventArgs)
        Dim j As Integer, sFile As String, cap As SAIGView.Capa
        Dim sTag$

        sTag = Mid$(sender.tag, 1, 4)
        If sTag = "CAPA" Then
            ' For a tag such as "CAPA_12", Mid from position 6 gives "12", so that layer's
            ' shapefile becomes the mask.
            Proyecto.MascaraCAL = SAIGView.Capas(CInt(Mid$(sender.tag, 6))).ShapeAsoc.Archivo
        ElseIf sTag = "ACTUA" Then
        ElseIf sTag = "BUSC" Then
            '  ============= Selección del AREA_CALCULO

            ofdOpenFile.FileName = ""
            ofdOpenFile.Multiselect = False
            ofdOpenFile.Title = My.Resources.ModPrin.PrinRecAre1
            ofdOpenFile.Filter = My.Resources.ModPrin.PrinRecAre3
            ofdOpenFile.CheckFileExists = True
            ofdOpenFile.CheckPathExists = True
            ofdOpenFile.AddExtension = True
            ' Cancelling the dialog leaves both the mask and the tree unchanged.
            If ofdOpenFile.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            sFile = ofdOpenFile.FileNames(0)

            ' Looks for a loaded layer whose file is the chosen one; if none matches, the loop
            ' ends with j one past Capas.Count.
            For j = 0 To SAIGView.Capas.Count
                If Not IsNothing(SAIGView.Capas(j).ShapeAsoc) Then
                    If UCase(SAIGView.Capas(j).ShapeAsoc.Archivo) = UCase(sFile) Then Exit For
                End If
            Next

            ' The mask is set before the question below, so it changes whether or not the file is
            ' also added as a layer.
            Proyecto.MascaraCAL = sFile

            If j > SAIGView.Capas.Count Then
                ' j is reused here to hold the message box answer.
                j = MsgBox(FormatStr(My.Resources.ModPrin.PrinRecAre2, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                If j = MsgBoxResult.Yes Then
                    ' On Yes, the file is loaded as a new SAIGView layer, and the project and
                    ' layer tree are refreshed before the calculation tree is rebuilt.
                    cap = New SAIGView.Capa(sFile)
                    SAIGView.Capas.Add(cap)
                    WinOcupada()
                    Proyecto_Abierto()
                    CrearArbolCapas()
                End If
            End If

        ElseIf sTag = "ELIM" Then
            Proyecto.MascaraCAL = ""
        Else
            ' A tag that matches none of the branches returns without rebuilding the tree.
            Exit Sub
        End If

        ' Rebuilds the whole calculation tree, so the area folder shows the new mask.
        CrearArbolProyACT()
        '  =================== FIN SELECCIÓN ÁREA RECORTE
    End Sub
End Class
