' Connects the map control saigConPLANO to the main form and maintains the layer tree ArbolCapas.
' Map events drive the form: undo state turns toolbar and menu items on or off, and location
' changes or unsaved edits rebuild the tree. Progress and message events update the status bar,
' and clicking map objects selects the matching row in the layer's data grid. CrearArbolCapas
' builds the tree from the control's group structure, tagging nodes DIR_, CAPA_<id>, GRILLA_<id>
' or META1/META2 plus the layer tag; RedArbolRec then sets icons, tooltips and metadata children
' from current state. Selecting a node loads its layer or grid into the property grid, and
' double-click or Enter toggles visibility or opens a metadata editor.
#Region "Imports"

Imports WELTEZO_GIS
Imports SAIG
Imports WELTEZO_GIS.WELTEZO_GIS_Main
Imports Crisis.GeneralFunctions
Imports OpenSoftware.DBF

#End Region 'Imports

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Private f As Boolean
    ''' <summary>
    ''' Row index in the layer's data grid of the last row whose first column matched the clicked
    ''' object's ID.
    ''' </summary>
    Private q As Integer
    Private u As Microsoft.VisualBasic.CompilerServices.StaticLocalInitFlag

#Region "Eventos DE saigConPLANO"

    Private Sub saigConPLANO_EventoUndo(ByVal Deshacer As Boolean, ByVal Rehacer As Boolean, ByVal Guardado As Boolean) Handles saigConPLANO.EventoUndo
        tsbDeshacer.Enabled = Deshacer
        mnuDes.Enabled = Deshacer
        tbsRehacer.Enabled = Rehacer
        mnuRea.Enabled = Rehacer
        ' A change that has just been saved does not alter layers, so the tree and plane refresh
        ' are skipped.
        If Guardado Then Exit Sub

        ' Each refresh has its own Try so that a failure while rebuilding the tree does not stop
        ' Actual_PLANO from running.
        Try
            CrearArbolCapas()
        Catch
        End Try

        Try
            Actual_PLANO()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' TotalObj = 0 means one object was hit and sits at IdObj(0); otherwise the user picks one
    ''' from a list. The chosen object becomes the only selection in its layer, and its row is then
    ''' selected in the layer's grid.
    ''' </summary>
    Private Sub saigConPLANO_SelObj(ByVal TotalObj As Integer, ByVal X As Single, ByVal Y As Single, ByRef IdObj() As Object) Handles saigConPLANO.SelObj
        Dim I As Integer
        Dim IND As Integer
        Dim CapInd As saigView.Capa
        Dim TablaCapa As DataGrid
        Dim frm As frmObjMul
        Dim C1 As Integer
        Dim IdObj2 As Integer
        Dim LI As Integer


        Dim PosMouse As Drawing.Point

        Dim Pestana As TabPage


        LI = 0
        WinOcupada()
        ' The form stays disabled until one of the exit paths re-enables it; every path, including
        ' the Catch, restores Enabled, the progress bar and WinLibre.
        Me.Enabled = False
        Try
            EstadoMensaje.Text = My.Resources.ModPrin.PrinBusRes
            pbProgreso.Visible = True

            If TotalObj = 0 Then
                'Se ha seleccionado tan solo un objeto 
                LI = 0
            Else
                'Hay mas de un objeto asociado al punto seleccionado
                frm = New frmObjMul
                frm.ObjAsoc = IdObj
                frm.IntObj = TotalObj

                ' The chooser dialog opens at the current mouse position, next to the clicked
                ' point.
                PosMouse = MousePosition
                frm.Top = PosMouse.Y
                frm.Left = PosMouse.X

                ' OK gives the chosen object index (ObjAct); any other result abandons the search.
                LI = If(frm.ShowDialog(FrmPrin) = DialogResult.OK, frm.ObjAct, -1)
                frm.Close()
                frm.Dispose()
                ' Leaving the Try here skips the grid search and falls through to the common
                ' finish after End Try.
                If LI < 0 Or LI > TotalObj Then Exit Try
            End If

            CapInd = IdObj(LI).CapaPadre
            CapInd.AnularSelección()
            ' Selection in the parent layer is cleared first, so only the chosen object ends up
            ' marked.
            IdObj(LI).Seleccionada = saigView.TipoSelección.Inicio
            IdObj2 = IdObj(LI).ID

            TablaCapa = CapInd.TablaAsociada
            If IsNothing(TablaCapa) Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResCan
                pbProgreso.Visible = False
                Me.Enabled = True
                WinLibre()
                Exit Sub
            End If

            'Busco el tabpage que contiene a este TableGrid
            For Each Pestana In tabDatos.TabPages
                If TablaCapa.Parent Is Pestana Then
                    tabDatos.SelectedTab = Pestana
                    btActDat_Click(Nothing, Nothing)

                    GoTo CalculosTablaGrid
                End If
            Next

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'No he encontrado una base de datos asociada a esa capa
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            saigView.Redibujar(True, True, True)
            EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResErr1
            pbProgreso.Visible = False
            Me.Enabled = True
            WinLibre()
            Exit Sub


' Reached only by the GoTo above, once the tab holding the grid has been selected and refreshed.
CalculosTablaGrid:
            WinOcupada()
            TablaCapa.CurrentRowIndex = 1
            TablaCapa.Select(1)
            ' The row count comes from the grid's binding manager for its DataSource and
            ' DataMember, not from the grid itself.
            C1 = TablaCapa.BindingContext.Item(TablaCapa.DataSource, TablaCapa.DataMember).Count
            For IND = 0 To C1 - 1
                ' Column 0 of the grid is compared with the object's ID; the matching row is
                ' selected and every other row unselected.
                If (IdObj2 = TablaCapa(IND, 0)) Then
                    TablaCapa.CurrentRowIndex = IND
                    TablaCapa.Select(IND)
                    q = IND
                Else
                    TablaCapa.UnSelect(IND)
                End If
                ' Progress is the share of rows scanned, e.g. row 50 of 200 rows gives 100 * 50 /
                ' 200 = 25.
                pbProgreso.Value = 100 * (IND) / C1
            Next

        Catch ex As Exception
            EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResCan
            pbProgreso.Visible = False
            Me.Enabled = True
            WinLibre()
            Exit Sub
        End Try

        saigView.Redibujar(True, True, True)
        EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResFin
        pbProgreso.Visible = False
        Me.Enabled = True
        WinLibre()

    End Sub

    Private Sub saigConPLANO_CambioVentana() Handles saigConPLANO.CambioVentana
        WinLibre()
    End Sub

    Private Sub saigConPLANO_CambioUbicación() Handles saigConPLANO.CambioUbicación
        Try
            CrearArbolCapas()
        Catch
        End Try

        Try
            Proyecto_Abierto()
        Catch
        End Try

        Try
            Actual_PLANO()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Last progress percentage at which Application.DoEvents ran, used to throttle message
    ''' pumping.
    ''' </summary>
    Private k As Integer

    Private Sub saigConPLANO_Avance(ByVal Valor As Single) Handles saigConPLANO.Avance
        ' Valor is a fraction; it is scaled to percent, clamped to 0..100 and truncated, e.g.
        ' 0.437 gives 43.
        Dim v As Single = Valor * 100

        If v > 100 Then v = 100
        If v < 0 Then v = 0

        v = Fix(v)

        pbProgreso.Value = v

        ' Messages are pumped only after a move of at least 10 points, e.g. with k = 30 a value of
        ' 38 does nothing while 41 pumps and sets k to 41.
        If Math.Abs(v - k) >= 10 Then
            k = v
            Application.DoEvents()
        End If

        ' The bar hides itself on reaching 100 and reappears on any later lower value.
        If v = 100 Then
            pbProgreso.Visible = False
        Else
            If Not pbProgreso.Visible Then pbProgreso.Visible = True
        End If

    End Sub

    Private Sub saigConPLANO_MensajeProceso(ByVal Texto As String) Handles saigConPLANO.MensajeProceso
        EstadoMensaje.Text = Texto
    End Sub

#End Region ' Eventos de saigConPLANO

#Region "Arbol de Capas"

    ''' <summary>
    ''' Rutina general para redibujar el arbol del proyecto
    ''' </summary>
    Public Sub RedibujarArbol()
        RedArbolRec(ArbolCapas.Nodes)
    End Sub

    ''' <summary>
    ''' Rutina que redibuja el arbol mediante llamadas recursivas
    ''' </summary>
    ''' <param name="NodBASE">Nodo base de la llamada recursiva</param>
    Private Sub RedArbolRec(ByVal NodBASE As System.Windows.Forms.TreeNodeCollection)
        Dim I As Integer
        Dim j As Integer
        Dim T As Integer
        Dim A As System.Windows.Forms.TreeNode
        Dim B As System.Windows.Forms.TreeNode
        Dim IND1 As Integer = -1
        Dim IND2 As Integer = -1
        Dim PathMeta As String
        Dim CapInd As saigView.Capa

        For I = 0 To NodBASE.Count - 1
            A = NodBASE(I)

            ' Resets any red highlight; AfterSelect paints the selected node red again after
            ' calling this.
            A.ForeColor = System.Drawing.Color.Black
            If (InStr(A.Tag, "GRILLA_") = 1) Then
                ' The number after the 7-character "GRILLA_" prefix is used directly as an index
                ' into saigView.Grillas.
                j = Mid(A.Tag, 8)
                ' An out-of-range index leaves the whole call, so later siblings at this level are
                ' not restyled.
                If j > saigView.Grillas.Count Then Exit Sub
                ' Grids of type "AME" use one pair of visible/hidden icons; other grids use a
                ' different pair.
                If saigView.Grillas(j).TipoObj = "AME" Then
                    If saigView.Grillas(j).Visible Then
                        A.ImageIndex = 18
                        A.SelectedImageIndex = 18
                    Else
                        A.ImageIndex = 17
                        A.SelectedImageIndex = 17
                    End If
                Else
                    If saigView.Grillas(j).Visible Then
                        A.ImageIndex = 51
                        A.SelectedImageIndex = 51
                    Else
                        A.ImageIndex = 52
                        A.SelectedImageIndex = 52
                    End If
                End If
                A.ToolTipText = saigView.Grillas(j).Descripcion
            ElseIf InStr(A.Tag, "CAPA_") = 1 Then
                ' The number after the 5-character "CAPA_" prefix is used directly as an index
                ' into saigView.Capas.
                j = Mid(A.Tag, 6)
                If j > saigView.Capas.Count Then Exit Sub
                ' Visible layers get one of two icons depending on Infraestructura; hidden layers
                ' share a single icon.
                If saigView.Capas(j).Visible Then
                    If saigView.Capas(j).Infraestructura Then
                        A.ImageIndex = 50
                        A.SelectedImageIndex = 50
                    Else
                        A.ImageIndex = 20
                        A.SelectedImageIndex = 20
                    End If
                Else
                    A.ImageIndex = 19
                    A.SelectedImageIndex = 19
                End If
                A.ToolTipText = saigView.Capas(j).Descripcion

                ' Look for existing metadata children so redraws do not add duplicates; each layer
                ' starts with none found, so no index is kept from the previous layer.
                IND1 = -1 : IND2 = -1
                For T = 0 To A.Nodes.Count - 1
                    If A.Nodes(T).Tag = "META1" & A.Tag Then
                        IND1 = T
                    ElseIf A.Nodes(T).Tag = "META2" & A.Tag Then
                        IND2 = T
                    End If
                Next

                'El Nivel ha de tener un nivel de metadatos entre sub-niveles
                If Not IsNothing(saigView.Capas(j).ShapeAsoc) Then
                    ' The "Metadatos" child (META1) exists exactly when an .xml file sits next to
                    ' the layer's associated shape file; it is added or removed to match.
                    If My.Computer.FileSystem.FileExists(NombreRAIZ(saigView.Capas(j).ShapeAsoc.Archivo) & ".xml") Then
                        If IND1 < 0 Then
                            B = A.Nodes.Add("Metadatos")
                            B.Tag = "META1" & A.Tag
                            B.ImageIndex = 35
                            B.SelectedImageIndex = 35
                        End If
                    Else
                        If IND1 >= 0 Then
                            If A.Nodes.Count > 0 Then
                                A.Nodes(IND1).Remove()
                            End If
                            ' META1 is added before META2, so removing it shifts the results
                            ' node's index down by one.
                            IND2 -= 1
                        End If
                    End If

                    'Preparo la ruta del Archivo de Restultados por si exite
                    PathMeta = NombreRAIZ(saigView.Capas(j).ShapeAsoc.Archivo)
                    If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo Then
                        PathMeta = PathMeta & "_Riesgo.xml"
                    Else
                        PathMeta = PathMeta & "_Escenario " & Proyecto.MultiRiesgo + 1 & ".xml"
                    End If
                End If

                ' Without any calculation in the project, no results node is kept, even if a
                ' matching file exists.
                If Proyecto.Totalcálculo = 0 Then PathMeta = ""

                If PathMeta <> "" And My.Computer.FileSystem.FileExists(PathMeta) Then
                    If IND2 < 0 Then
                        B = A.Nodes.Add(My.Resources.ModPrin.VenPrinRedCap1)
                        B.Tag = "META2" & A.Tag
                        B.ImageIndex = 35
                        B.SelectedImageIndex = 35
                    End If
                Else
                    If IND2 >= 0 Then
                        A.Nodes(IND2).Remove()
                    End If
                End If

            ElseIf InStr(A.Tag, "DIR_") > 0 Then
                ' Folder icons follow the expanded state, so this needs rerunning after expand or
                ' collapse.
                If A.IsExpanded Then
                    A.ImageIndex = 16
                    A.SelectedImageIndex = 16
                Else
                    A.ImageIndex = 15
                    A.SelectedImageIndex = 15
                End If
            End If

            For j = 0 To A.Nodes.Count - 1
                RedArbolRec(A.Nodes)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Crea un arbol para las capas en general
    ''' </summary>
    Public Sub CrearArbolCapas()
        Dim A As Integer
        Dim X As Integer

        ' The selection is dropped first: removing the selected node would select the next one,
        ' whose tag may name a layer that is gone.
        ArbolCapas.SelectedNode = Nothing
        ArbolCapas.Nodes.Clear()

        saigConPLANO.DistArbol()

        ' ConSubGrupos is used as an inclusive upper bound, here and in CrearArbolRec.
        For A = 0 To saigConPLANO.CapaEst.ConSubGrupos
            CrearArbolRec(saigConPLANO.CapaEst.SubGrupos(A), ArbolCapas.Nodes)
        Next

        ' The TreeView itself is passed as the parent; CreaArbolLoc accesses it late bound, and a
        ' TreeView, like a TreeNode, has Nodes and ExpandAll.
        CreaArbolLoc(saigConPLANO.CapaEst, ArbolCapas)

        cbEscAME.Items.Clear()

        ' Icons, tooltips and metadata children are only set by this pass, so new nodes look plain
        ' until it runs.
        RedibujarArbol()

        If ArbolCapas.Nodes.Count > 0 Then ArbolCapas.Nodes(0).ExpandAll()

        ' With the tree rebuilt there is no selection, so the property grid and up/down buttons
        ' are reset.
        pgPropVisual.Enabled = False
        pgPropVisual.SelectedObject = Nothing
        btCapDown.Enabled = False
        btCapUp.Enabled = False
    End Sub

    ''' <summary>
    ''' Handles both expand and collapse, because folder icons and the selected node's highlight
    ''' must be redrawn either way.
    ''' </summary>
    Private Sub ArbolCapas_AfterCollapse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ArbolCapas.AfterExpand, ArbolCapas.AfterCollapse
        ArbolCapas_AfterSelect(sender, Nothing)
        RedibujarArbol()
    End Sub

    Private Sub ArbolCapas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArbolCapas.DoubleClick
        Dim frmProp As frmMetEdit
        Dim PathsFiles() As String
        Dim CapInd As saigView.Capa
        Dim GriInd As saigView.Grilla
        Dim TV As Boolean
        Dim I As Integer
        Dim j As Integer
        Dim T As Integer
        Dim ndSel As System.Windows.Forms.TreeNode

        TV = True

        If ArbolCapas.SelectedNode Is Nothing Then Exit Sub
        ArbolCapas_AfterSelect(sender, Nothing)

        ndSel = ArbolCapas.SelectedNode

        ' Metadata nodes open the editor: the fifth tag character picks the file (2 = results
        ' file, otherwise the shape's .xml), and the parent layer node's tag gives the layer ID.
        If (InStr(ndSel.Tag, "META") = 1) Then
            frmProp = New frmMetEdit
            T = Mid(ndSel.Tag, 5, 1)
            ndSel = ndSel.Parent
            I = Mid(ndSel.Tag, 6)

            ' Layers are searched here by ID rather than used as indexes as in AfterSelect.
            For j = 0 To saigView.Capas.Count
                If saigView.Capas(j).ID = I Then
                    CapInd = saigView.Capas(j)

                    If T = 2 Then
                        'Se trata del archvio de Resultados
                        PathsFiles = Proyecto.ArchivoSalida(CapInd)
                        For I = 0 To PathsFiles.Length - 1
                            ' In multirisk mode the "_riesgo." output is edited; otherwise the
                            ' output whose name holds "_escenario N" for the current scenario,
                            ' both compared in lower case.
                            If (InStr(PathsFiles(I).ToLower, "_riesgo.") > 0) And (Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.Multiriesgo) Then
                                'Archivo para Multirriesgo
                                frmProp.Archivo = NombreRAIZ(PathsFiles(I)) & ".xml"
                                Exit For
                            ElseIf (InStr(PathsFiles(I).ToLower, "_escenario " & Proyecto.MultiRiesgo + 1) > 0) Then
                                'Archivo para Escenarios
                                frmProp.Archivo = NombreRAIZ(PathsFiles(I)) & ".xml"
                                Exit For
                            End If
                        Next
                    Else
                        frmProp.Archivo = NombreRAIZ(CapInd.ShapeAsoc.Archivo) & ".xml"
                    End If

                    Exit For
                End If
            Next

            frmProp.ShowDialog()
            Exit Sub
        End If

        If InStr(ndSel.Tag, "DIR_") = 1 Then
            'Se trata de un directorio
            Exit Sub
        End If

        Me.Enabled = False
        WinOcupada()

        If InStr(ndSel.Tag, "GRILLA_") = 1 Then
            I = Mid(ndSel.Tag, 8)
            For j = 0 To saigView.Grillas.Count
                If saigView.Grillas(j).ID = I Then
                    GriInd = saigView.Grillas(j)
                    ' Xor True flips visibility, so double-click switches a grid between shown and
                    ' hidden.
                    GriInd.Visible = GriInd.Visible Xor True
                    RedibujarArbol()
                    Exit For
                End If
            Next

            ' When no ID matched, the For loop ended with j = Count + 1, so this test means
            ' nothing was toggled and the map redraw is skipped.
            If j > saigView.Grillas.Count Then TV = 0
        ElseIf InStr(ndSel.Tag, "CAPA_") = 1 Then
            I = Mid(ndSel.Tag, 6)
            For j = 0 To saigView.Capas.Count
                If saigView.Capas(j).ID = I Then
                    CapInd = saigView.Capas(j)
                    CapInd.Visible = CapInd.Visible Xor True
                    RedibujarArbol()
                    Exit For
                End If
            Next

            ' Same no-match test as for grids, using the layer count.
            If j > saigView.Capas.Count Then TV = 0
        Else
            TV = 0
        End If

        ' TV is False after an assignment of 0, so the map is redrawn only when a layer or grid
        ' was actually toggled.
        If TV Then saigView.Redibujar(True, True, True)

        WinLibre()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Permide seleccionar la fila sobre la que hice "click" con el mouse
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ArbolCapas_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ArbolCapas.AfterSelect
        Dim I As Integer
        Dim ndSel As System.Windows.Forms.TreeNode

        ' Layer order buttons are disabled up front and re-enabled only when a layer node is
        ' selected.
        btCapDown.Enabled = False
        btCapUp.Enabled = False
        If ArbolCapas.SelectedNode Is Nothing Then Exit Sub

        ndSel = ArbolCapas.SelectedNode

        ' Restyling the tree first resets every node to black, so only the current selection ends
        ' up red.
        RedArbolRec(ArbolCapas.Nodes)

        If InStr(ndSel.Tag, "DIR_") = 1 Or InStr(ndSel.Tag, "META") = 1 Then
            pgPropVisual.Enabled = False
            pgPropVisual.SelectedObject = Nothing

            Exit Sub
        End If

        ndSel.ForeColor = System.Drawing.Color.Red

        If InStr(ndSel.Tag, "GRILLA_") = 1 Then
            I = Mid(ndSel.Tag, 8)
            ' Unlike the double-click handler, the number in the tag is used directly as an index,
            ' not searched by ID.
            ObjEdit = saigView.Grillas(I)
        ElseIf InStr(ndSel.Tag, "CAPA_") = 1 Then
            I = Mid(ndSel.Tag, 6)
            ObjEdit = saigView.Capas(I)

            btCapDown.Enabled = True
            btCapUp.Enabled = True
        Else
            ObjEdit = Nothing
        End If


        Me.Cursor = Cursors.WaitCursor
        WinOcupada()

        If Not IsNothing(ObjEdit) Then
            pgPropVisual.Enabled = True
            pgPropVisual.SelectedObject = ObjEdit
            ' The label shows the selected object's name in upper case, shortened to 10 characters
            ' by NomDirCorto.
            lblPropied.Text = My.Resources.ModPrin.PrinObjSel & NomDirCorto(UCase(ObjEdit.nombre), 10)
        Else
            pgPropVisual.Enabled = False
            pgPropVisual.SelectedObject = Nothing
            lblPropied.Text = My.Resources.ModPrin.PrinObjSelOrg
            btCapDown.Enabled = False
            btCapUp.Enabled = False
        End If

        Me.Cursor = Cursors.Default
        WinLibre()
    End Sub

    ''' <summary>
    ''' Adds a folder node tagged "DIR_" for the group, fills it with the group's layers and grids,
    ''' then recurses into its subgroups, so within a folder, layers come first, then grids, then
    ''' subfolders.
    ''' </summary>
    Private Sub CrearArbolRec(ByRef Arbol As SAIG.SAIGView.AsocArbol, ByRef NodBASE As System.Windows.Forms.TreeNodeCollection)
        Dim I As Integer
        Dim NombreDir As String
        Dim NodLoc As System.Windows.Forms.TreeNode

        If IsNothing(NodBASE) Then Exit Sub

        NombreDir = Arbol.Nombre
        ' Groups without a name get a default folder label from resources.
        If NombreDir = "" Then NombreDir = My.Resources.ModPrin.PrinActArbCap

        NodLoc = NodBASE.Add(NombreDir)
        NodLoc.Name = "DIR_"
        NodLoc.Tag = "DIR_"

        CreaArbolLoc(Arbol, NodLoc)

        For I = 0 To Arbol.ConSubGrupos
            CrearArbolRec(Arbol.SubGrupos(I), NodLoc.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' NodLoc is late bound so one routine serves both a TreeNode and the TreeView root; node names
    ''' are shortened to 28 characters, and Tag and Name both carry the prefix plus the ID.
    ''' </summary>
    Private Sub CreaArbolLoc(ByRef Arbol As SAIG.SAIGView.AsocArbol, ByRef NodLoc As Object)
        Dim j As Integer
        Dim I As Integer
        Dim E As Exception
        Dim A As System.Windows.Forms.TreeNode

        'Creo el arbol para cada uno de las capas
        For I = 0 To Arbol.ConCapas
            A = NodLoc.Nodes.Add(NomDirCorto(Arbol.Capas(I).Nombre, 28))
            A.Tag = "CAPA_" & Arbol.Capas(I).ID
            A.Name = "CAPA_" & Arbol.Capas(I).ID
        Next

        'Creo el arbol para cada uno de las Grillas
        For I = 0 To Arbol.ConGrillas
            A = NodLoc.Nodes.Add(NomDirCorto(Arbol.Grillas(I).Nombre, 28))
            A.Tag = "GRILLA_" & Arbol.Grillas(I).ID
            A.Name = "GRILLA_" & Arbol.Grillas(I).ID
        Next

        ' Expansion failures on the late-bound parent are ignored so tree building still
        ' completes.
        Try
            NodLoc.ExpandAll()
        Catch E
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the tree; each one runs only if the matching button is enabled, so it
    ''' obeys the same rules as the toolbar.
    ''' </summary>
    Private Sub ArbolCapas_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ArbolCapas.KeyUp
        Select Case e.KeyCode
            Case Keys.Space
                If pnGruHer.Enabled Then btConProp_Click(Nothing, Nothing)
            Case Keys.Enter
                ' Enter behaves like a double-click: it toggles visibility or opens metadata.
                ArbolCapas_DoubleClick(ArbolCapas.SelectedNode, Nothing)
            Case Keys.Z
                If btZoomCapa.Enabled Then btZoomCapa_Click(btZoomCapa, Nothing)
            Case Keys.Delete
                If btElimCapa.Enabled Then btElimCapa_Click(Nothing, Nothing)
            Case Keys.Insert
                If btLoadCap.Enabled Then btLoadCap_Click(btLoadCap, Nothing)
        End Select

        ' Keypad plus and minus move the layer; both go to btCapUp_Click with the pressed button
        ' as sender, and checking btCapUp for both suffices since AfterSelect enables the two
        ' buttons together.
        Select Case e.KeyValue
            Case Keys.Add
                If btCapUp.Enabled Then btCapUp_Click(btCapUp, Nothing)
            Case Keys.Subtract
                If btCapUp.Enabled Then btCapUp_Click(btCapDown, Nothing)
        End Select
    End Sub

#End Region ' Arbol de Capas

End Class
