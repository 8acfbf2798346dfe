' Handles the main form's list of site-effect files, the ordering and deletion of map layers and
' grids, and the tabs of attribute tables under the map. Added site-effect files go into
' Proyecto.EfecSitio, and the user may also load each one as a grid into SAIGView.Grillas.
' Actual_PLANO rebuilds one tab and one DataGrid per layer that shows a table, keyed by layer
' index through the Tag values. Layer deletion and the redraw command call it after changing the
' layers. The handlers share the Proyecto object, the SAIGView collections and the form arrays
' DataGrids, CapOrd and IndCapOrd, and many bracket their work between WinOcupada and WinLibre.
Imports SAIG

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "EfectoSitio"

    ''' <summary>
    ''' Adds the chosen site-effect files to the project and may load each one as a grid. A file is
    ''' accepted only when files with the same root name and the extensions .grd and .ft both exist.
    ''' A file already in the list, compared without regard to case, is skipped with no question.
    ''' </summary>
    Public Sub tsmiAdicionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAdicionar.Click
        Dim i, j, gk As Integer
        Dim MFile As String
        Dim bufGrilla As SAIGView.Grilla
        ' -10 matches no MsgBox result, so the question is asked for the first new file.
        Dim ResMGrilla As Integer = -10

        ofdOpenFile.FileName = ""
        ofdOpenFile.Multiselect = True
        ofdOpenFile.Title = My.Resources.ModPrin.PrinSitEfec1 '"Search Site Effects Data File"
        ofdOpenFile.Filter = My.Resources.ModPrin.PrinSitEfec2 '"Amplifications (*.grd)|*.grd"
        ofdOpenFile.CheckFileExists = True
        ofdOpenFile.CheckPathExists = True
        ofdOpenFile.AddExtension = True

        If (ofdOpenFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK) Then Exit Sub
        ' Paired with WinLibre at the end of the method; both exits before this point happen
        ' before it is called.
        WinOcupada()

        For i = 0 To ofdOpenFile.FileNames.Length - 1
            MFile = NombreRAIZ(ofdOpenFile.FileNames(i))

            If (My.Computer.FileSystem.FileExists(MFile & ".grd") And My.Computer.FileSystem.FileExists(MFile & ".ft")) = False Then

                MsgBox(FormatStr(My.Resources.ModPrin.PrinAdiSit1 & vbNewLine & NomDirCorto(MFile, 50) & vbNewLine & My.Resources.ModPrin.PrinAdiSit2, 50), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Else
                MFile = MFile & ".grd"

                ' The loop leaves j at Length when nothing matches. For example, with two entries
                ' and no match, j is 2, the array grows to indexes 0 to 2, and the file goes into
                ' index 2.
                For j = 0 To Proyecto.EfecSitio.Length - 1
                    If UCase(Proyecto.EfecSitio(j)) = UCase(ofdOpenFile.FileNames(i)) Then Exit For
                Next
                If j > Proyecto.EfecSitio.Length - 1 Then
                    ReDim Preserve Proyecto.EfecSitio(Proyecto.EfecSitio.Length)
                    Proyecto.EfecSitio(Proyecto.EfecSitio.Length - 1) = ofdOpenFile.FileNames(i)

                    ' Cancel skips the grid question for this and every later file.
                    If ResMGrilla <> vbCancel Then
                        ' Like the other loops over SAIG collections in this form, this one runs
                        ' up to Count inclusive, so gk past Count means no loaded grid has this
                        ' file name.
                        For gk = 0 To SAIGView.Grillas.Count
                            If UCase(SAIGView.Grillas(gk).Archivo) = UCase(MFile) Then Exit For
                        Next
                        If gk > SAIGView.Grillas.Count Then

                            ResMGrilla = MsgBox(FormatStr(My.Resources.ModPrin.PrinAdiSit3 & vbNewLine & My.Resources.ModPrin.PrinAdiSit4, 50), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
                            ' Only Yes loads the grid; No only skips this file, while Cancel is
                            ' kept in ResMGrilla and stops the question for later files.
                            If ResMGrilla = vbYes Then
                                bufGrilla = New SAIGView.Grilla(MFile)
                                ' A grid whose Archivo comes back empty is treated as a failed
                                ' load and is not added.
                                If bufGrilla.Archivo = "" Then
                                    MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt14 & MFile & My.Resources.ModPrin.ProyPrinTxt15, 50), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                                Else
                                    ' Every grid already loaded is hidden first, so the new grid
                                    ' is the only visible one.
                                    For gk = 0 To SAIGView.Grillas.Count
                                        SAIGView.Grillas(gk).Visible = SAIGView.SiNO.NO
                                    Next
                                    SAIGView.Grillas.Add(bufGrilla)
                                    bufGrilla.Paleta.Expandir_Rango = SAIGView.TipoPaleta.Min_Max
                                    bufGrilla.Recalcular()
                                    Proyecto_Abierto()
                                End If
                            End If
                        Else
                            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt16
                        End If
                    End If
                    ' Any answer other than Cancel is reset to No, which still lets the question
                    ' come up for the next new file.
                    If ResMGrilla <> vbCancel Then ResMGrilla = vbNo
                End If
            End If
        Next

        ' Both trees are rebuilt once, after all the files, whether or not any were added.
        CrearArbolProyACT()
        CrearArbolCapas()
        WinLibre()
    End Sub

    ''' <summary>
    ''' Removes the site-effect file of the selected tree node from the project list after a Yes.
    ''' Only the first entry that matches, ignoring case, is removed. The tree is rebuilt even when
    ''' no entry matches.
    ''' </summary>
    Private Sub tsmiEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEliminar.Click
        If tvExpCal.SelectedNode Is Nothing Then Exit Sub

        Dim i, j As Integer
        ' The node's Tag holds the file path, which is compared with the entries in EfecSitio.
        Dim FileDel As String = tvExpCal.SelectedNode.Tag
        i = MsgBox(FormatStr(My.Resources.ModPrin.PrinSitEfec4, 50), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)
        If i <> vbYes Then
            Exit Sub
        End If

        For j = 0 To Proyecto.EfecSitio.Length - 1
            If UCase(Proyecto.EfecSitio(j)) = UCase(FileDel) Then
                ' Each later entry moves down one place. For example, removing index 0 of three
                ' copies index 1 to 0 and index 2 to 1, and then the ReDim keeps indexes 0 to 1.
                For i = j To Proyecto.EfecSitio.Length - 2
                    Proyecto.EfecSitio(i) = Proyecto.EfecSitio(i + 1)
                Next
                ReDim Preserve Proyecto.EfecSitio(Proyecto.EfecSitio.Length - 2)
                Exit For
            End If
        Next

        CrearArbolProyACT()
    End Sub

    Private Sub tsmiEliminarTodos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEliminarTodos.Click
        Dim i As Integer = MsgBox(FormatStr(My.Resources.ModPrin.PrinSitEfec3, 50), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)

        If i <> vbYes Then
            Exit Sub
        End If

        ' ReDim to -1 leaves an empty array rather than Nothing, so the Length checks in the add
        ' and remove handlers still work.
        ReDim Proyecto.EfecSitio(-1)
        CrearArbolProyACT()
    End Sub

#End Region

#Region "Capas"

    ''' <summary>
    ''' Serves both buttons and tells them apart by sender. It acts only when the object being
    ''' edited is a layer, then redraws and returns focus to the layer tree.
    ''' </summary>
    Private Sub btCapUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCapUp.Click, btCapDown.Click
        If Me.ObjEdit Is Nothing Then Exit Sub
        If Me.ObjEdit.Tipo <> SAIGView.TipoDato.Capa Then Exit Sub
        If sender Is btCapUp Then
            SAIGView.Capas.AlFrente(Me.ObjEdit)
        End If

        If sender Is btCapDown Then
            SAIGView.Capas.AlFondo(Me.ObjEdit)
        End If

        SAIGView.Redibujar(True, True, True)
        Me.ArbolCapas.Focus()
    End Sub

#End Region

#Region "PLANO"

    ''' <summary>
    ''' Asks whether to save a changed project and returns the answer. Yes means the caller may go
    ''' on: there were no changes or the save succeeded. A failed save returns No. When the name
    ''' chosen in Save As is still not valid, it returns Cancel. A No or Cancel from the user is
    ''' returned unchanged.
    ''' </summary>
    Public Function ProyLISTO() As MsgBoxResult
        Dim MsgProy As String
        Dim Resp As MsgBoxResult
        If Proyecto.Cambios = False Then Return MsgBoxResult.Yes
        MsgProy = NombreFILE(Proyecto.Archivo)
        If MsgProy = "" Then
            MsgProy = My.Resources.ModPrin.PrinProyNom
        End If
        Resp = MsgBox(FormatStr(My.Resources.ModPrin.PrinProyPreg1 & MsgProy & My.Resources.ModPrin.PrinProyPreg2, 50), MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel)
        Select Case Resp
            Case MsgBoxResult.Yes
                If NomFileValido(Proyecto.Archivo) = True Then
                    If Proyecto.Save(Proyecto.Archivo) Then
                        Return MsgBoxResult.Yes
                    Else
                        Return MsgBoxResult.No
                    End If
                Else
                    ' With no valid file name yet, Save As is opened. If a valid name results, the
                    ' method falls through and returns the user's Yes.
                    mnuGuarComo_Click(Nothing, Nothing)
                    If NomFileValido(Proyecto.Archivo) = False Then Return MsgBoxResult.Cancel
                End If
        End Select
        Return Resp
    End Function

    ''' <summary>
    ''' Rebuilds the tabs of attribute tables. Each layer that has a shape with a table name, and
    ''' whose table is shown, gets one tab and one DataGrid, ordered by OrdenAlf on the layer names.
    ''' Grids and tabs are reused by position or by Tag, grids for layers no longer listed are
    ''' disposed, and extra tabs are removed.
    ''' </summary>
    Public Sub Actual_PLANO()
        Dim i, j, z As Integer
        Dim k As Integer = -1      'Contador del número de capas atributo
        Dim temp As String
        WinOcupada()
        pbProgreso.Visible = True
        EstadoMensaje.Text = My.Resources.ModPrin.PrinActPlano ' "Actualizando PLANO..."
        tabDatos.Visible = False
        pnGridDat.Refresh()

        ' Layers that do not qualify lose their TablaAsociada. Those that do are listed by name in
        ' CapOrd, with the layer index at the same position in IndCapOrd.
        For i = 0 To SAIGView.Capas.Count
            If Not IsNothing(SAIGView.Capas(i).ShapeAsoc) Then
                If Not SAIGView.Capas(i).ShapeAsoc.TablaNom = "" And SAIGView.Capas(i).VerTabla Then
                    k = k + 1
                    ReDim Preserve CapOrd(k)
                    ReDim Preserve IndCapOrd(k)
                    IndCapOrd(k) = i
                    CapOrd(k) = SAIGView.Capas(i).Nombre
                Else
                    SAIGView.Capas(i).TablaAsociada = Nothing
                End If
            Else
                SAIGView.Capas(i).TablaAsociada = Nothing
            End If
        Next

        ' Exchange sort. Both arrays are swapped together, so each name keeps its layer index.
        For i = 0 To k
            For j = i + 1 To k
                If OrdenAlf(CapOrd(i), CapOrd(j)) Then
                    temp = CapOrd(i)
                    CapOrd(i) = CapOrd(j)
                    CapOrd(j) = temp
                    z = IndCapOrd(i)
                    IndCapOrd(i) = IndCapOrd(j)
                    IndCapOrd(j) = z
                End If
            Next
        Next


        Dim TP As TabPage
        Dim buf As DataGrid

        ' Tab i is reused if it exists, otherwise a new one is added. Its Tag is set to the layer
        ' index, which later ties it to its grid.
        For i = 0 To k
            If i <= tabDatos.TabPages.Count - 1 Then
                TP = tabDatos.TabPages(i)
            Else
                TP = New TabPage
                tabDatos.TabPages.Add(TP)
            End If
            TP.Tag = IndCapOrd(i)
            TP.Text = NomDirCorto(CapOrd(i), 25)
            ' ConDatGrid is the last used index of DataGrids (-1 when there are none). A grid
            ' whose Tag equals the layer index is reused.
            For j = 0 To ConDatGrid
                If ValNum(DataGrids(j).Tag) = ValNum(TP.Tag) Then Exit For
            Next

            If j <= ConDatGrid Then
                buf = DataGrids(j)
            Else
                ConDatGrid += 1
                ' When the count has dropped to -1, the array is not trimmed below, so it can
                ' still hold disposed grids. When the first grid is made again, the array is
                ' cleared so ReDim Preserve starts from one fresh slot.
                If ConDatGrid = 0 Then
                    DataGrids = Nothing
                End If
                ReDim Preserve DataGrids(ConDatGrid)
                ' A new grid starts hidden, so its window is not made before its tab has one.
                buf = New DataGrid With {.Visible = False}
                DataGrids(ConDatGrid) = buf
            End If

            buf.Parent = TP
            buf.CaptionText = SAIGView.Capas(IndCapOrd(i)).Descripcion
            buf.Tag = TP.Tag

            ' The layer keeps a reference to its grid in TablaAsociada.
            SAIGView.Capas(IndCapOrd(i)).TablaAsociada = buf

            ' Percent of the layers done so far. With four tables (k = 3) it shows 0, 25, 50 and
            ' 75.
            pbProgreso.Value = (100 * i) / (k + 1)
        Next

        ' Reallocated without Preserve, so its earlier contents are lost. It is sized before the
        ' pruning below lowers ConDatGrid.
        ReDim DataGridsLoad(ConDatGrid)
        ' Walks backwards so that moving later grids down one place never skips a grid not yet
        ' checked. A grid is disposed when its Tag matches none of the listed layer indexes.
        For j = ConDatGrid To 0 Step -1
            For i = 0 To k
                If ValNum(DataGrids(j).Tag) = IndCapOrd(i) Then Exit For
            Next
            If i > k Then
                'EliminoGrilla
                buf = DataGrids(j)
                For z = j To ConDatGrid - 1
                    DataGrids(z) = DataGrids(z + 1)
                Next
                ConDatGrid -= 1
                buf.DataSource = Nothing
                buf.Width = 10
                buf.Height = 10
                buf.Visible = False
                buf.Dispose()
            End If
        Next


        ' Drops the duplicate last slots left by the shifting. At -1 the trim is skipped, and the
        ' loops below do not run.
        If ConDatGrid >= 0 Then
            ReDim Preserve DataGrids(ConDatGrid)
        End If

        ' Removes trailing tabs until there is one per listed layer. For example, 5 tabs with k =
        ' 2 removes the last two.
        Do While k + 1 <> tabDatos.TabPages.Count And k + 1 >= 0 And tabDatos.TabPages.Count > 0
            TP = tabDatos.TabPages(tabDatos.TabPages.Count - 1)
            tabDatos.TabPages.RemoveAt(tabDatos.TabPages.Count - 1)
            TP.Dispose()
        Loop

        cbTablasDisp1.Items.Clear()
        cbTablasDisp2.Items.Clear()
        cbTablasDisp3.Items.Clear()
        ' The three combos and DBFDataGRIDs are filled together below, one entry per placed grid
        ' in DataGrids order, so the same position in each refers to the same table.
        ReDim DBFDataGRIDs(-1)

        ' Each grid is first parked hidden on the panel, and only grids whose Tag matches a tab
        ' are placed in it again. A grid stays hidden until its table is loaded (btActDat_Click).
        For i = 0 To ConDatGrid
            DataGrids(i).Parent = pnGridDat
            DataGrids(i).Visible = False
            DataGrids(i).Enabled = False
            DataGrids(i).AllowNavigation = False
            For Each TP In tabDatos.TabPages
                If ValNum(DataGrids(i).Tag) = ValNum(TP.Tag) Then
                    ' Anchoring is turned off while the grid is placed and sized, then set to all
                    ' four sides so the grid follows the tab's size. The size is taken from the
                    ' tabs' page area, since a tab added in this call has no size yet.
                    DataGrids(i).Anchor = AnchorStyles.None
                    DataGrids(i).Top = 5
                    DataGrids(i).Left = 5
                    DataGrids(i).Width = tabDatos.DisplayRectangle.Width - 10
                    DataGrids(i).Height = tabDatos.DisplayRectangle.Height - 10
                    DataGrids(i).Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
                    DataGrids(i).ReadOnly = True
                    DataGrids(i).Parent = TP
                    DataGrids(i).Enabled = True
                    DataGrids(i).AllowNavigation = True
                    DataGrids(i).Parent = TP
                    cbTablasDisp1.Items.Add(TP.Text)
                    cbTablasDisp2.Items.Add(TP.Text)
                    cbTablasDisp3.Items.Add(TP.Text)
                    ReDim Preserve DBFDataGRIDs(DBFDataGRIDs.Length)
                    ' The grid's Tag is the layer index, so this stores the file of that layer's
                    ' shape.
                    DBFDataGRIDs(DBFDataGRIDs.Length - 1) = SAIGView.Capas.Item(DataGrids(i).Tag).ShapeAsoc.Archivo
                    Exit For
                End If
            Next
        Next

        AnchoCombo(cbTablasDisp1)
        AnchoCombo(cbTablasDisp2)
        AnchoCombo(cbTablasDisp3)

        ' The tabs are shown only when at least one grid remains.
        If ConDatGrid >= 0 Then
            tabDatos.Visible = True
        Else
            tabDatos.Visible = False
        End If

        grdDatos.Visible = False
        WinLibre()
    End Sub

    ''' <summary>
    ''' Opens the settings window for the object being edited, modeless and owned by this form,
    ''' after disabling the tool panel. With nothing selected, it only writes a message to the
    ''' status bar.
    ''' </summary>
    Protected Friend Sub btConProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConProp.Click
        If IsNothing(Me.ObjEdit) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinEdiObjErr ' "Objeto a Editar no definido"
            Exit Sub
        End If
        pnGruHer.Enabled = False
        Dim VC As New frmVenConf()
        VC.ObjEdit = Me.ObjEdit
        VC.Show(Me)
    End Sub

    ''' <summary>
    ''' Deletes the selected layer or grid after a Yes. Once a calculation exists (Totalcálculo not
    ''' 0), a layer marked both as infrastructure and SelRiesgo, or a grid marked SelRiesgo, cannot
    ''' be deleted.
    ''' </summary>
    Private Sub btElimCapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btElimCapa.Click
        Dim i As Integer
        Dim vist As Boolean
        Dim CapVis As Boolean

        If IsNothing(Me.ObjEdit) Then Exit Sub

        If Proyecto.Totalcálculo <> 0 Then
            If Me.ObjEdit.Tipo = SAIGView.TipoDato.Capa Then
                With CType(Me.ObjEdit, SAIGView.Capa)
                    If .Infraestructura And .SelRiesgo Then
                        MsgBox(FormatStr(My.Resources.ModPrin.PrinEliCapaErr, 50), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End With
            ElseIf Me.ObjEdit.Tipo = SAIGView.TipoDato.Grilla Then
                If CType(Me.ObjEdit, SAIGView.Grilla).SelRiesgo Then
                    MsgBox(FormatStr(My.Resources.ModPrin.PrinEliAmeErr, 50), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            End If
        End If

        i = MsgBox(FormatStr(My.Resources.ModPrin.PrinEliConf1 & Me.ObjEdit.nombre & My.Resources.ModPrin.PrinEliConf2, 50), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
        If i <> vbYes Then Exit Sub

        ' Visibility is read before removal, so the map is redrawn only when the deleted object
        ' was on screen.
        vist = Me.ObjEdit.visible

        If Me.ObjEdit.Tipo = SAIGView.TipoDato.Capa Then
            With CType(Me.ObjEdit, SAIGView.Capa)
                CapVis = False
                SAIGView.Capas.Remove(CType(Me.ObjEdit, SAIGView.Capa))
            End With
        ElseIf Me.ObjEdit.Tipo = SAIGView.TipoDato.Grilla Then
            With CType(Me.ObjEdit, SAIGView.Grilla)
                ' After a grid is removed, Proyecto_Abierto is called again, as it is after a grid
                ' is added.
                SAIGView.Grillas.Remove(CType(Me.ObjEdit, SAIGView.Grilla))
                Proyecto_Abierto()
            End With
        Else
            ' Other object types leave the method without changes, even after the user said Yes.
            Exit Sub
        End If

        CrearArbolCapas()
        ' Rebuilds the tabs so that the table grid of a removed layer is disposed.
        Actual_PLANO()
        pgPropVisual.Enabled = False
        pgPropVisual.SelectedObject = Nothing
        ' Nothing is selected after the deletion, so the property grid and the order buttons are
        ' cleared and disabled.
        btCapDown.Enabled = False
        btCapUp.Enabled = False

        If vist = True Then
            SAIGView.Redibujar(True, True, True)
        End If

        CrearArbolProyACT()
        SAIGView.VistaAerea.RedibujarAerea()
    End Sub

    ''' <summary>
    ''' Each rebuild step is in its own Try with an empty Catch, so a failure in one step neither
    ''' stops the others nor the map regeneration that follows.
    ''' </summary>
    Private Sub tsbRedibujar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRedibujar.Click, mnuRedibujar.Click
        WinOcupada()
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
        saigConPLANO.HabilitarRedibujado = True
        saigConPLANO.Regenerar()
        WinLibre()
    End Sub

    Private Sub tsbMedir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMedir.Click
        ' Sets the map control's current tool to measuring.
        saigConPLANO.Herramienta = SAIGView.Comandos.Medir
    End Sub


#End Region

    Private Sub btCamVisCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCamVisCap.Click
        Dim i As Integer

        ' Inverts each layer on its own, so mixed states stay mixed. For example, 2 visible layers
        ' out of 3 become 1 visible.
        For i = 0 To SAIGView.Capas.Count
            SAIGView.Capas(i).Visible = Not SAIGView.Capas(i).Visible
        Next
        RedibujarArbol()
        SAIGView.Redibujar(True, True, True)
    End Sub


End Class
