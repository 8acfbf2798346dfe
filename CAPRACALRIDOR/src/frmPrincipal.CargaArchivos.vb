' Loads map files and projects into the main form and carries out the actions of the calculation
' tree. The open buttons pass chosen shape and grid files to LoadFiles. LoadFiles adds each new
' file to the SAIG layer or grid collections and centres the view on the last one. Project files
' go to ActProyectosArbol, which records the path in the registry list, rebuilds the project tree
' and loads the project through that tree's own select and load handlers. Double-clicks in the
' calculation tree dispatch on the node name prefix to change the risk mode, toggle grids and
' layers, pick vulnerability files, open result files or assign result layers. The longer handlers
' jump to a salir label on early exit, so re-enabling and redrawing still run.
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Arreglos TreeViews Proyecto"

    ''' <summary>
    ''' Runs the action for a double-clicked calculation-tree node, chosen by the prefix of its
    ''' Name; Tag carries a grid or layer index, or the risk mode for MULTI-RIESGO nodes. The four
    ''' selection branches refuse to act while Proyecto.Totalcálculo is nonzero, and every path ends
    ''' at salir, which expands and redraws the tree.
    ''' </summary>
    Private Sub tvExpCal_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvExpCal.NodeMouseDoubleClick
        Dim venesc As frmEscCal
        Dim i As Integer
        Dim x As Integer
        Dim indGri As Integer = CInt(ValNum(e.Node.Tag))
        Dim res As Integer
        Dim NomLayer As String
        Dim NomsEsc() As String
        Dim lpunto As Point
        Dim ProcesoExterno As System.Diagnostics.Process
        Dim Ex As Exception

        If Mid(e.Node.Name, 1, 12) = "MULTI-RIESGO" Then
            If Proyecto.Totalcálculo <> 0 Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                GoTo salir
            End If

            e.Node.Expand()
            ' Tag 0 sets multi-risk mode; 1 sets SinEscenario and keeps only the first grid
            ' selected; 2 only checks that some grid is already selected.
            Select Case ValNum(e.Node.Tag)
                Case 0 : Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.MultiRiesgo
                Case 1 : Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario
                    'selecciona el primer riesgo y deselecciona los demás
                    'Seleccionar Primer Riesgo (i=0)
                    For i = 0 To SAIG.SAIGView.Grillas.Count
                        If i = 0 Then SAIG.SAIGView.Grillas(i).SelRiesgo = SAIG.SAIGView.SiNO.Sí Else SAIG.SAIGView.Grillas(i).SelRiesgo = SAIG.SAIGView.SiNO.No
                    Next
                Case 2
                    For i = 0 To SAIG.SAIGView.Grillas.Count
                        If SAIG.SAIGView.Grillas(i).SelRiesgo = SAIG.SAIGView.SiNO.Sí Then Exit For
                    Next
                    ' A For loop that finishes without Exit For leaves i at Count + 1, so i >
                    ' Count means no grid is selected and the rest is skipped; e.g. with Count 2
                    ' the loop ends with i = 3.
                    If i > SAIG.SAIGView.Grillas.Count Then GoTo salir
            End Select

            ' The scenario picker is shown only in SinEscenario mode and only for the node whose
            ' text matches the PrinCreaProyAct4 resource, ignoring case.
            If Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario And _
            (UCase(My.Resources.ModPrin.PrinCreaProyAct4) = UCase(e.Node.Text)) Then
                venesc = New frmEscCal
                For i = 0 To SAIG.SAIGView.Grillas.Count
                    If SAIG.SAIGView.Grillas(i).SelRiesgo <> SAIG.SAIGView.SiNO.No Then
                        ' Declaring with an upper bound gives NumEsc + 1 slots, each labelled with
                        ' a 1-based number and the scenario name; e.g. NumEsc 1 with scenarios A
                        ' and B gives "1|A" and "2|B".
                        Dim vecs(SAIG.SAIGView.Grillas(i).NumEsc) As String
                        For x = 0 To SAIG.SAIGView.Grillas(i).NumEsc
                            vecs(x) = CStr(x + 1) & "|" & SAIG.SAIGView.Grillas(i).NomEscenario(x)
                        Next
                        venesc.Escenarios = vecs
                        lpunto = e.Location
                        venesc.Top = lpunto.Y + CInt(sender.top) + 370 ' 370 OK abajo 350 => arriba
                        venesc.Left = lpunto.X + CInt(sender.left) + 80
                        venesc.ShowDialog(Me)
                        ' Exit For limits the picker to the first selected grid, even if several
                        ' are selected.
                        Exit For
                    End If
                Next
            End If
        ElseIf Mid(e.Node.Name, 1, 7) = "AMENAZA" Then
            If Proyecto.Totalcálculo <> 0 Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                GoTo salir
            End If
            indGri = CInt(e.Node.Tag)
            ' Only when MultiRiesgo is at or above SinEscenario is the grid toggled; when it ends
            ' up selected every other grid is cleared and the mode set to SinEscenario, so one
            ' grid at most stays selected.
            If Proyecto.MultiRiesgo >= ClsProyCAPRA.TipoRiesgo.SinEscenario Then
                SAIG.SAIGView.Grillas(indGri).SelRiesgo = Not SAIG.SAIGView.Grillas(indGri).SelRiesgo
                If SAIG.SAIGView.Grillas(indGri).SelRiesgo <> SAIG.SAIGView.SiNO.No Then
                    For i = 0 To SAIG.SAIGView.Grillas.Count
                        If i <> indGri Then SAIG.SAIGView.Grillas(i).SelRiesgo = SAIG.SAIGView.SiNO.No
                    Next i
                    Proyecto.MultiRiesgo = ClsProyCAPRA.TipoRiesgo.SinEscenario
                End If
            End If
        ElseIf Mid(e.Node.Name, 1, 15) = "INFRAESTRUCTURA" Then
            If Proyecto.Totalcálculo <> 0 Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                GoTo salir
            End If
            indGri = CInt(e.Node.Tag)
            ' Flips SelRiesgo of the layer whose index is in Tag; no other layer is changed.
            SAIG.SAIGView.Capas(indGri).SelRiesgo = Not SAIG.SAIGView.Capas(indGri).SelRiesgo
        ElseIf Mid(e.Node.Name, 1, 14) = "VULNERABILIDAD" Then
            If Proyecto.Totalcálculo <> 0 Then
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL1
                Beep()
                GoTo salir
            End If
            ' Any open VenExpVul window is closed and released before a new file is picked.
            If Not IsNothing(VenExpVul) Then
                VenExpVul.Close()
                VenExpVul = Nothing
            End If
            indGri = CInt(e.Node.Tag)
            ' The dialog starts in the folder of the grid's current vulnerability file when one is
            ' set; otherwise InitialDirectory keeps whatever value it last had.
            If SAIG.SAIGView.Grillas(indGri).Vulnerabilidad = "" Then Else ofdOpenFile.InitialDirectory = NombreDIR(SAIG.SAIGView.Grillas(indGri).Vulnerabilidad)
            ofdOpenFile.FileName = ""
            ofdOpenFile.Multiselect = False
            ofdOpenFile.Title = My.Resources.ModPrin.PrinExpCAL2
            ofdOpenFile.Filter = My.Resources.ModPrin.PrinExpCAL3
            ofdOpenFile.CheckFileExists = True
            ofdOpenFile.CheckPathExists = True
            ofdOpenFile.AddExtension = True
            res = ofdOpenFile.ShowDialog(Me)
            ' A cancelled dialog leaves both the grid's file and the node text unchanged.
            If res = DialogResult.OK Then
                SAIG.SAIGView.Grillas(indGri).Vulnerabilidad = ofdOpenFile.FileName
                e.Node.Text = "Vul: " & NombreFILE(ofdOpenFile.FileName)
            End If
        ElseIf e.Node.Name = "FILE_RESULTADOS" Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL4
            ProcesoExterno = New Process
            WinOcupada()
            Try
                ' Tag holds the path handed to Process.Start, so the shell opens it with its
                ' associated program; a failure is shown in a message box and the status bar
                ' instead of propagating.
                ProcesoExterno.Start(e.Node.Tag)
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL5
            Catch Ex
                MsgBox(FormatStr(Ex.Message, 50), MsgBoxStyle.Critical)
                EstadoMensaje.Text = My.Resources.ModPrin.PrinExpCAL6
            End Try
            ProcesoExterno.Dispose()
            WinLibre()
            Me.Enabled = True
        ElseIf Mid(e.Node.Name, 1, 10) = "RESULTADOS" Then
            ' Result nodes encode the layer index and layer name, e.g.
            ' "RESULTADOS_CAP_3_COLDAT_PAE": the text after _COLDAT_ gives "PAE", and the digits
            ' between _CAP_ and the next underscore give 3, so Capas(3).FondoAsoc becomes "PAE".
            ' Names without _COLDAT_ are ignored.
            i = InStr(e.Node.Name, "_COLDAT_")
            If i > 0 Then
                NomLayer = Mid(e.Node.Name, i + 8)
                x = InStr(e.Node.Name, "_CAP_")
                indGri = CInt(ValNum(Mid(e.Node.Name, x + 5, InStr(x + 5, e.Node.Name, "_") - (x + 5))))
                WinOcupada()
                SAIG.SAIGView.Capas(indGri).FondoAsoc = NomLayer
                WinLibre()
            End If
        End If

salir:
        e.Node.ExpandAll()
        RedibujarArbolProyACT()
    End Sub
#End Region

    ''' <summary>
    ''' Adds shape layers (SHP) and hazard grids (AME, GRD), skipping any file already loaded.
    ''' Duplicate checks ignore case.
    ''' </summary>
    Protected Friend Sub LoadFiles(ByVal Archivos() As String)
        Dim Cap As SAIG.SAIGView.Capa
        Dim Gri As SAIG.SAIGView.Grilla
        Dim i As Integer
        Dim j As Integer
        Dim NombreA As String
        Dim Extencion As String
        Dim exc As Exception

        ' Each path is handled in turn, and other extensions are ignored without a message. An
        ' empty path jumps straight to salir, skipping the remaining files, the tree rebuild and
        ' the view centring.
        For j = 0 To Archivos.Length - 1
            WinOcupada()
            NombreA = Archivos(j)
            ' Extencion first holds the name after the last backslash, used only in the status
            ' message, and is then overwritten with the upper-cased text after the last dot.
            Extencion = Mid(NombreA, InStrRev(NombreA, "\") + 1)
            If NombreA = "" Then
                GoTo salir
            End If
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt12 & Extencion & "]"
            Extencion = UCase(Mid(NombreA, InStrRev(NombreA, ".") + 1))
            If Extencion = "SHP" Then
                ' Only layers that have a ShapeAsoc are compared; ending the loop with i > Count
                ' means no match, so the file is new.
                For i = 0 To SAIG.SAIGView.Capas.Count
                    If IsNothing(SAIG.SAIGView.Capas(i).ShapeAsoc) = False Then
                        If UCase(SAIG.SAIGView.Capas(i).ShapeAsoc.Archivo) = _
                          UCase(NombreA) Then Exit For
                    End If
                Next
                If i > SAIG.SAIGView.Capas.Count Then
                    Cap = New SAIG.SAIGView.Capa(NombreA)
                    SAIG.SAIGView.Capas.Add(Cap)
                    WinOcupada()
                    Proyecto_Abierto()
                Else
                    EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt13
                End If
            ElseIf Extencion = "AME" Or Extencion = "GRD" Then
                For i = 0 To SAIG.SAIGView.Grillas.Count
                    If UCase(SAIG.SAIGView.Grillas(i).Archivo) = UCase(NombreA) Then Exit For
                Next
                If i > SAIG.SAIGView.Grillas.Count Then
                    WinOcupada()
                    Gri = New SAIG.SAIGView.Grilla(NombreA)
                    ' An empty Archivo after construction is treated as a failed load: it is
                    ' reported and not added, though Gri still refers to it when the view is
                    ' centred below.
                    If Gri.Archivo = "" Then
                        MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt14 & NombreA & My.Resources.ModPrin.ProyPrinTxt15, 50), MsgBoxStyle.Critical)
                    Else
                        'Coloca en Falso = 0 todos los Planos
                        For i = 0 To SAIG.SAIGView.Grillas.Count
                            ' Every grid already loaded is hidden before the new one is added.
                            SAIG.SAIGView.Grillas(i).Visible = SAIG.SAIGView.SiNO.No
                        Next
                        SAIG.SAIGView.Grillas.Add(Gri)
                        Gri.Paleta.Expandir_Rango = SAIG.SAIGView.TipoPaleta.Parcial
                        Gri.Recalcular()
                        Proyecto_Abierto()
                    End If
                Else
                    EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt16
                End If
            End If
        Next j
        ' The project tree, map plane and layer tree are rebuilt once, after all files are
        ' processed.
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt17
        CrearArbolProyACT()
        Actual_PLANO()
        CrearArbolCapas()
        saigConPLANO.HabilitarRedibujado = True

        ' The view is centred on the last grid constructed, else on the last shape layer, using
        ' its minimum corner plus width and height (e.g. LMinX 100 and LMaxX 250 give width 150).
        ' If centring or redrawing throws, or nothing was created, the tool falls back to dynamic
        ' zoom.
        If IsNothing(Gri) = False Then
            Try
                SAIG.SAIGView.CentrarVentana(Gri.LMinX, Gri.LMinY, (Gri.LMaxX - Gri.LMinX), (Gri.LMaxY - Gri.LMinY))
                SAIG.SAIGView.Redibujar(True, True, True)
            Catch exc
                saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomDinamico
            End Try
        ElseIf IsNothing(Cap) = False Then
            Try
                SAIG.SAIGView.CentrarVentana((Cap.LMinX), (Cap.LMinY), (Cap.LMaxX - Cap.LMinX), (Cap.LMaxY - Cap.LMinY))
                SAIG.SAIGView.Redibujar(True, True, True)
            Catch exc
                saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomDinamico
            End Try
        Else : saigConPLANO.Herramienta = SAIG.SAIGView.Comandos.ZoomDinamico
        End If
' Reached both after the loop and from an empty path; re-enables the form, panels and map,
' refreshes the aerial view and clears the busy state.
salir:
        Me.Enabled = True
        saigConPLANO.HabilitarRedibujado = True
        Me.Activate()
        If (SAIG.SAIGView.Capas.Count >= 0 Or SAIG.SAIGView.Grillas.Count >= 0) Then
            For i = 0 To UBound(PansCons)
                PansCons(i).Enabled = True
            Next
        End If
        pbProgreso.Visible = False
        saigConPLANO.Enabled = True
        SAIG.SAIGView.VistaAerea.RedibujarAerea()
        WinLibre()
    End Sub


    ''' <summary>
    ''' Shared handler for six buttons and menu items. The sender decides between the multi-file
    ''' dialog, whose files go to LoadFiles, and the project dialog, whose file goes to
    ''' ActProyectosArbol. The form and map stay disabled while the dialogs are open.
    ''' </summary>
    Private Sub btLoadCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btAbrirRiesgo.Click, btLoadCap.Click, mnuAbrirFile.Click, _
    tsbAbrirFILE.Click, btAbrirProy.Click, tsbAbrirProy.Click
        Dim i As Integer
        Dim NomP As String
        Dim folderOpenDialog As New CustomControls.FormOpenFileDialog

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        saigConPLANO.Enabled = False
        Me.Enabled = False
        pbProgreso.Value = 0
        pbProgreso.Visible = True
        ofdOpenFile.Multiselect = False
        ofdOpenFile.FileName = ""
        ofdOpenFile.AutoUpgradeEnabled = True
        ' Redrawing stays off until the salir block turns it back on.
        saigConPLANO.HabilitarRedibujado = False

        If sender Is btLoadCap Or sender Is mnuAbrirFile Or sender Is tsbAbrirFILE Or sender Is btAbrirRiesgo Then
            ofdOpenFile.Multiselect = True
            ofdOpenFile.Title = My.Resources.ModPrin.ProyPrinTxt9
            ofdOpenFile.Filter = My.Resources.ModPrin.ProyPrinTxt8
        ElseIf sender Is btAbrirProy Or sender Is tsbAbrirProy Then
            'Todo para abrir un proyecto
            folderOpenDialog.StartLocation = CustomControls.Controls.AddonWindowLocation.ParentRightTop
            folderOpenDialog.DefaultViewMode = CustomControls.OS.FolderViewMode.FVM_THUMBNAIL

            ' Dir returns a non-empty name only when the folder exists, so the dialog opens in My
            ' Documents\Proyectos CAPRA if present, else in My Documents.
            If Dir(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA", vbDirectory) <> "" Then
                'En mis documentos
                folderOpenDialog.OpenDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\Proyectos CAPRA"
            Else
                folderOpenDialog.OpenDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            End If
            folderOpenDialog.OpenDialog.AddExtension = True
            folderOpenDialog.OpenDialog.AutoUpgradeEnabled = False
            folderOpenDialog.OpenDialog.Filter = My.Resources.ModPrin.ProyPrinTxt10
            folderOpenDialog.OpenDialog.Title = My.Resources.ModPrin.ProyPrinTxt11
            folderOpenDialog.OpenDialog.Multiselect = False
            folderOpenDialog.OpenDialog.CheckFileExists = True
            folderOpenDialog.OpenDialog.CheckPathExists = True
            folderOpenDialog.OpenDialog.AddExtension = True
            If folderOpenDialog.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then GoTo salir
            Me.Activate()
            NomP = folderOpenDialog.OpenDialog.FileName
            ' Disposing and clearing the dialog here keeps the salir block from disposing it a
            ' second time.
            folderOpenDialog.Dispose()
            folderOpenDialog = Nothing
            If NomP = "" Then GoTo salir
            If ActProyectosArbol(NomP) Then saigConPLANO.HabilitarRedibujado = True
            ' The project path skips LoadFiles by jumping to salir.
            GoTo salir
        ElseIf sender Is btBuscarDat Then
            ofdOpenFile.Multiselect = True
            ofdOpenFile.Title = My.Resources.ModPrin.ProyPrinTxt9
            ofdOpenFile.Filter = My.Resources.ModPrin.ProyPrinTxt8
        End If

        ofdOpenFile.CheckFileExists = True
        ofdOpenFile.CheckPathExists = True
        ofdOpenFile.AddExtension = True
        ' The dialog result is not checked: after Cancel, FileNames still holds the empty name set
        ' above, which LoadFiles treats as its stop case.
        ofdOpenFile.ShowDialog(Me)
        Me.Activate()
        LoadFiles(ofdOpenFile.FileNames)
salir:
        If Not IsNothing(folderOpenDialog) Then folderOpenDialog.Dispose()
        Me.Enabled = True
        saigConPLANO.HabilitarRedibujado = True

        Me.Activate()
        If (SAIG.SAIGView.Capas.Count >= 0 Or SAIG.SAIGView.Grillas.Count >= 0) Then
            For i = 0 To UBound(PansCons)
                PansCons(i).Enabled = True
            Next
        End If
        pbProgreso.Visible = False
        saigConPLANO.Enabled = True
        SAIG.SAIGView.VistaAerea.RedibujarAerea()
        WinLibre()
    End Sub

#Region "Controlar Proyectos"
    ''' <summary>
    ''' Records NomArc in the recent-project list, rebuilds the project tree and loads the project
    ''' through its node. Returns True when the node was found and loaded; otherwise it shows a
    ''' status message and returns False.
    ''' </summary>
    Public Function ActProyectosArbol(ByVal NomArc As String) As Boolean
        Dim i As Integer
        Dim NomP As String
        Dim NomA As String
        Dim nod As TreeNode
        Dim evTv As TreeViewEventArgs

        saigConPLANO.HabilitarRedibujado = False
        NomA = NombreFILE(NomArc)
        WinOcupada()
        'Cargar Archivos
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt18 & NomA & "]"
        ' Registry values PROY1, PROY2 and so on are scanned, ignoring case, until one equals the
        ' path or is empty. The path is then written to that key, so an existing entry is
        ' rewritten in place; e.g. with PROY1 and PROY2 set, a new path goes to PROY3.
        i = 1
        While True
            NomP = UCase(GetSetting("CAPRASIG", "PROYECTOS", "PROY" & i, ""))
            If NomP = UCase(NomArc) Then Exit While
            If NomP = "" Then Exit While
            i = i + 1
        End While
        SaveSetting("CAPRASIG", "PROYECTOS", "PROY" & i, NomArc)
        CrearArbolProyectos()
        'CargaProyecto
        Application.DoEvents()
        ' If no entry of Proyectos matches, i ends equal to Proyectos.Length.
        For i = 0 To Proyectos.Length - 1
            If Proyectos(i) = NomArc Then Exit For
        Next
        ' Addition binds tighter than &, so index 2 gives the node name "PROY_3"; node numbers are
        ' 1-based.
        nod = BuscaNodoNombre(tvExpProy.Nodes, "PROY_" & i + 1)
        If IsNothing(nod) = False Then
            nod.Expand()
            evTv = New TreeViewEventArgs(nod)
            ' The tree's select handler and the load button handler are called directly, with a
            ' built event argument and Nothing senders, to reproduce selecting the node and
            ' pressing load.
            tvExpProy_AfterSelect(Nothing, evTv)
            btCarProy_Click(Nothing, Nothing)
            ActProyectosArbol = True
        Else
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt19 & SAIG.modManFiles.NomDirCorto(NomArc, 50)
            ActProyectosArbol = False
        End If
        WinLibre()
        saigConPLANO.HabilitarRedibujado = True
    End Function

    ''' <summary>
    ''' Returns False and changes nothing when ProyLISTO answers Cancel. Otherwise it closes the
    ''' project, installs a fresh ClsProyCAPRA bound to the map control, resets the trees, views and
    ''' title, and returns True. All resets go through FrmPrin rather than Me.
    ''' </summary>
    Protected Friend Function CerrarPROYECTO() As Boolean
        Dim res As MsgBoxResult

        res = ProyLISTO()
        If res = MsgBoxResult.Cancel Then
            CerrarPROYECTO = False
            Exit Function
        End If

        FrmPrin.Activate()
        Application.DoEvents()

        Proyecto.Close()
        Proyecto = New ClsProyCAPRA
        Proyecto.SAIG_ASOC = FrmPrin.saigConPLANO

        Proyecto.Descrip = ""
        Proyecto.Pais = ""
        Proyecto.Usuar = ""
        SAIG.SAIGView.Redibujar(True, True, True)
        FrmPrin.PROY_ACT = -1
        FrmPrin.CrearArbolProyACT()
        FrmPrin.Actual_PLANO()
        FrmPrin.WinPorDEFECTO(True)
        FrmPrin.saigConPLANO.HabilitarRedibujado = True
        FrmPrin.CrearArbolCapas()
        SAIG.SAIGView.VistaAerea.CrearVisAerea()
        FrmPrin.saigConPLANO.VerificarArea()
        FrmPrin.Text = "CAPRA-GIS"

        FrmPrin.saigConPLANO_CambioHerramienta()
        ' Clears the aerial preview image left from the closed project.
        BorrarImagen(FrmPrin.pbVisAerea.Image)
        Return True
    End Function
#End Region

End Class
