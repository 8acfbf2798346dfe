'*************************************************************************************
'EVENTOS DEL ASISTENTE: NAVEGACIÓN, CONFIGURACIÓN (PASO 1), CÁLCULO (PASO 2),
'OPCIONES Y EXPORTACIONES (PASOS 4 Y 5)
'*************************************************************************************
Imports System.Threading
Imports SAIG
Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    'Kilómetros de un grado, para pasar los pasos de las grillas a grados
    Private Const KmGrado As Double = 111.32

#Region "Navegación"

    Private Sub ConfCALCAPRA_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        'Desde btCalPer el asistente va al paso 2 y arranca el cálculo
        If Not EjecCapra Then Exit Sub
        ' ContHOJA = 1 selects the calculation step before Actualizar_Hoja redraws. The play
        ' handler then runs its usual checks, so a failed check leaves the wizard on that step
        ' with the message shown.
        ContHOJA = 1
        Actualizar_Hoja()
        btCAPPLAY_Click(btCAPPLAY, e)
    End Sub

    ''' <summary>
    ''' Negative indexes are ignored. GuardarMatriz runs before ContHOJA changes, so edits on the
    ''' step being left are stored before Actualizar_Hoja redraws for the new one. Both tree
    ''' handlers below go through here.
    ''' </summary>
    Private Sub IrAHoja(ByVal Hoja As Integer)
        If Hoja < 0 Then Exit Sub
        GuardarMatriz()
        ContHOJA = Hoja
        Actualizar_Hoja()
    End Sub

    'El mensaje entero se lee en la ayuda emergente de la etiqueta
    Private Sub lbMensaje_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbMensaje.TextChanged
        TtMensaje.SetToolTip(lbMensaje, lbMensaje.Text)
    End Sub

    Private Sub tvETAPA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvETAPA.Click
        ' SelectedNode can be Nothing, for example on a click over an empty part of the tree, so
        ' it is tested before its Index is read.
        If Not IsNothing(tvETAPA.SelectedNode) Then IrAHoja(tvETAPA.SelectedNode.Index)
    End Sub

    Private Sub tvETAPA_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvETAPA.NodeMouseClick, tvETAPA.NodeMouseDoubleClick
        IrAHoja(e.Node.Index)
    End Sub

#End Region

#Region "Paso 1: configuración"

    'Índice en SAIGView.Grillas de la K-ésima grilla de amenaza (filas del
    'DataGrid y elementos de cbAmeDeter siguen ese orden)
    Private Function IndiceAME(ByVal K As Integer) As Integer
        ' Walks the grids and counts only those of type AME, returning the absolute index of the
        ' K-th one (zero-based). Example: with grid types AME, X, AME, K = 1 skips the first AME
        ' (K becomes 0), passes X and returns 2. A negative K, such as SelectedIndex -1 with
        ' nothing selected, never reaches 0, so the loop ends and -1 is returned. Every caller
        ' tests for that value.
        Dim I As Integer
        For I = 0 To SAIGView.Grillas.Count
            If SAIGView.Grillas(I).TipoObj = "AME" Then
                If K = 0 Then Return I
                K -= 1
            End If
        Next
        Return -1
    End Function

    'Índice en SAIGView.Capas del K-ésimo elemento de clbInfraestructura
    Private Function IndiceInfra(ByVal K As Integer) As Integer
        ' Layers without ShapeAsoc are skipped before the Infraestructura test. The count
        ' therefore runs only over layers that have a shape and are marked as infrastructure. It
        ' returns -1 for a negative K or for one beyond the matches.
        Dim I As Integer
        For I = 0 To SAIGView.Capas.Count
            If IsNothing(SAIGView.Capas(I).ShapeAsoc) Then Continue For
            If SAIGView.Capas(I).Infraestructura Then
                If K = 0 Then Return I
                K -= 1
            End If
        Next
        Return -1
    End Function

    'Índice en SAIGView.Capas del K-ésimo elemento de cbSHP2GRD
    Private Function IndiceShape(ByVal K As Integer) As Integer
        ' Counts like IndiceInfra but without the Infraestructura filter: every layer with
        ' ShapeAsoc counts. For layers [with shape, without, with], K = 1 returns 2.
        Dim I As Integer
        For I = 0 To SAIGView.Capas.Count
            If IsNothing(SAIGView.Capas(I).ShapeAsoc) Then Continue For
            If K = 0 Then Return I
            K -= 1
        Next
        Return -1
    End Function

    'Un clic en la lista elige o quita la capa del cálculo (SelRiesgo)
    Private Sub clbInfraestructura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbInfraestructura.Click
        ' A click on empty space gives SelectedIndex -1, which maps to -1 and ends the handler.
        Dim I As Integer = IndiceInfra(clbInfraestructura.SelectedIndex)
        If I < 0 Then Exit Sub
        With SAIGView.Capas(I)
            ' SelRiesgo is toggled before SetItemChecked. That call raises ItemCheck, whose
            ' handler copies SelRiesgo into the new state, so the value must already be the new
            ' one. Any value other than Si becomes Si.
            .SelRiesgo = IIf(.SelRiesgo = SAIGView.SiNO.Si, SAIGView.SiNO.No, SAIGView.SiNO.Si)
            clbInfraestructura.SetItemChecked(clbInfraestructura.SelectedIndex, .SelRiesgo = SAIGView.SiNO.Si)
        End With
        LlenarDestinos()
    End Sub

    'La casilla muestra siempre SelRiesgo, también cuando la lista la cambia por sí sola
    '(tras el clic en el elemento ya elegido, o con la barra espaciadora)
    Private Sub clbInfraestructura_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles clbInfraestructura.ItemCheck
        Dim I As Integer = IndiceInfra(e.Index)
        If I < 0 Then Exit Sub
        ' Whatever state the list proposed, NewValue is replaced by the stored SelRiesgo, so the
        ' checkbox cannot disagree with the layer. The toggle itself happens only in the Click
        ' handler.
        e.NewValue = IIf(SAIGView.Capas(I).SelRiesgo = SAIGView.SiNO.Si, CheckState.Checked, CheckState.Unchecked)
    End Sub

    Private Sub cbAmeDeter_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAmeDeter.SelectedIndexChanged
        Dim I, Sel As Integer
        ' The combo's items follow IndiceAME's count of AME grids, so its position maps straight
        ' to a grid index.
        Sel = IndiceAME(cbAmeDeter.SelectedIndex)
        If Sel < 0 Then Exit Sub
        'En el cálculo determinístico sólo interviene la amenaza elegida
        For I = 0 To SAIGView.Grillas.Count
            If SAIGView.Grillas(I).TipoObj = "AME" Then
                ' Every AME grid is written: Sel gets Si and all others get No, so a previous
                ' choice is cleared.
                SAIGView.Grillas(I).SelRiesgo = IIf(I = Sel, SAIGView.SiNO.Si, SAIGView.SiNO.No)
            End If
        Next
        lbEscenario.Items.Clear()
        ' The loop runs 0 To NumEsc, so NumEsc + 1 escenario names are listed for the chosen grid.
        For I = 0 To SAIGView.Grillas(Sel).NumEsc
            lbEscenario.Items.Add(SAIGView.Grillas(Sel).NomEscenario(I))
        Next
        tbFileVul.Text = SAIGView.Grillas(Sel).Vulnerabilidad
    End Sub

    Private Sub lbEscenario_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbEscenario.SelectedIndexChanged
        If lbEscenario.SelectedIndex < 0 Then Exit Sub
        ' Only a real selection is stored. Clearing the list (-1) keeps the previous MultiRiesgo.
        Proyecto.MultiRiesgo = lbEscenario.SelectedIndex
    End Sub

    'Pide un archivo de vulnerabilidad; "" si se cancela
    Private Function BuscaVulnerabilidad(ByVal Actual As String) As String
        ' FileName is cleared so the dialog does not propose the previous pick. When a current
        ' file is given, the dialog opens in its folder.
        pfdVulner.FileName = ""
        If Actual <> "" Then pfdVulner.InitialDirectory = NombreDIR(Actual)
        pfdVulner.Multiselect = False
        pfdVulner.CheckFileExists = True
        pfdVulner.CheckPathExists = True
        pfdVulner.Title = My.Resources.ModVentanas.ConfBusAME1
        pfdVulner.Filter = My.Resources.ModVentanas.ConfBusAME2
        ' On cancel an empty string is returned. Callers test for it and keep the stored
        ' vulnerability file unchanged.
        If pfdVulner.ShowDialog(Me) <> DialogResult.OK Then Return ""
        Return pfdVulner.FileName
    End Function

    Private Sub bFileAme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bFileAme.Click
        ' Acts on the AME grid chosen in the deterministic combo. With none chosen, it shows a
        ' message and stops.
        Dim Sel As Integer = IndiceAME(cbAmeDeter.SelectedIndex)
        Dim Arch As String
        If Sel < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt93
            Exit Sub
        End If
        Arch = BuscaVulnerabilidad(SAIGView.Grillas(Sel).Vulnerabilidad)
        If Arch = "" Then Exit Sub
        SAIGView.Grillas(Sel).Vulnerabilidad = Arch
        tbFileVul.Text = Arch
    End Sub

    Private Sub bVulner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bVulner.Click
        ' The current row of dgTempor maps to an AME grid through IndiceAME, the same way the
        ' combo does.
        Dim Sel As Integer = IndiceAME(dgTempor.CurrentRowIndex)
        Dim Arch As String
        If Sel < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt93
            Exit Sub
        End If
        Arch = BuscaVulnerabilidad(SAIGView.Grillas(Sel).Vulnerabilidad)
        If Arch = "" Then Exit Sub
        ' GuardarMatriz runs before the path changes and before FormMultiTEMP rebuilds the table.
        ' This is the same order used before the other table changes in this file.
        GuardarMatriz()
        SAIGView.Grillas(Sel).Vulnerabilidad = Arch
        FormMultiTEMP()
    End Sub

    Private Sub btDelTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btDelTemp.Click
        Dim I As Integer
        'Queda siempre un paso
        If Proyecto.NumEven < 1 Then Exit Sub
        If MsgBox(FormatStr(My.Resources.ModVentanas.ConfDelTmp, 50), MsgBoxStyle.Question Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        GuardarMatriz()
        ' Only the last step can go: its column NumEven is zeroed for every grid, then NumEven
        ' drops by one. Steps in the middle are never removed.
        For I = 0 To SAIGView.Grillas.Count
            Proyecto.EvenMulti(I, Proyecto.NumEven) = 0
        Next
        Proyecto.NumEven -= 1
        FormMultiTEMP()
    End Sub

    Private Sub LlenarEfectos()
        lbEfecFiles.Items.Clear()
        For Each Arc As String In Proyecto.EfecSitio
            lbEfecFiles.Items.Add(NomDirCorto(Arc, 50))
        Next
    End Sub

    Private Sub btAddFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAddFile.Click
        ' The main form's menu handler does the adding. The list is then refilled to show whatever
        ' that handler left in Proyecto.EfecSitio.
        FrmPrin.tsmiAdicionar_Click(sender, e)
        LlenarEfectos()
    End Sub

    Private Sub btRemFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRemFile.Click
        Dim I As Integer, J As Integer = lbEfecFiles.SelectedIndex
        If J < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt27
            Exit Sub
        End If
        If MsgBox(FormatStr(My.Resources.ModPrin.PrinSitEfec4, 50), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' Elements after J shift one place left, then ReDim Preserve drops the last slot. Example:
        ' with four files and J = 1, elements 2 and 3 move to 1 and 2, and indexes 0 to 2 are
        ' kept.
        For I = J To Proyecto.EfecSitio.Length - 2
            Proyecto.EfecSitio(I) = Proyecto.EfecSitio(I + 1)
        Next
        ReDim Preserve Proyecto.EfecSitio(Proyecto.EfecSitio.Length - 2)
        LlenarEfectos()
    End Sub

    Private Sub btEliminar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btEliminar.Click
        ' With no files, the confirmation is not even shown.
        If Proyecto.EfecSitio.Length = 0 Then Exit Sub
        If MsgBox(FormatStr(My.Resources.ModPrin.PrinSitEfec3, 50), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' ReDim to -1 leaves an empty array rather than Nothing, so Length and For Each keep
        ' working on it.
        ReDim Proyecto.EfecSitio(-1)
        LlenarEfectos()
    End Sub

    Private Sub btBuscRecor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btBuscRecor.Click, btElimRecor.Click
        ' A throwaway menu item carries the command in its Tag, BUSCAR or ELIM depending on the
        ' button pressed, so the main form's icon handler can be reused. The box then shows the
        ' resulting Proyecto.MascaraCAL.
        Dim Orden As New ToolStripMenuItem
        Orden.Tag = IIf(sender Is btBuscRecor, "BUSCAR", "ELIM")
        FrmPrin.SeleccionICONO_Click(Orden, e)
        tbSHPRecor.Text = NomDirCorto(Proyecto.MascaraCAL, 50)
    End Sub

    Private Sub btExpFunVun1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExpFunVun1.Click, btExpFunVun2.Click
        Dim Arch As String = ""
        Dim Sel As Integer
        Dim Frm As frmExpVul
        ' The second button belongs to the deterministic combo and the first to the temporal
        ' table's current row. Both resolve through IndiceAME.
        If sender Is btExpFunVun2 Then
            Sel = IndiceAME(cbAmeDeter.SelectedIndex)
        Else
            Sel = IndiceAME(dgTempor.CurrentRowIndex)
        End If
        If Sel >= 0 Then Arch = SAIGView.Grillas(Sel).Vulnerabilidad
        ' When Sel is negative, Arch is never given a grid's path, so the FileExists test reports
        ' both no selection and a missing file with one message.
        If Not My.Computer.FileSystem.FileExists(Arch) Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt27
            Exit Sub
        End If
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt26
        Frm = New frmExpVul
        ' The dialog opens only when Open accepts the file, and the form is disposed in either
        ' case.
        If Frm.Open(Arch) Then Frm.ShowDialog(Me)
        Frm.Dispose()
    End Sub

#End Region

#Region "Paso 2: cálculo"

    'Revisa lo que necesita el cálculo; devuelve el mensaje del primer error o ""
    Private Function RevisarCalculo() As String
        ' The checks run in a fixed order and stop at the first failure. First, at least one layer
        ' must have a shape and be both infrastructure and selected. Then every selected AME grid
        ' must have an existing vulnerability file. Finally, at least one AME grid must be
        ' selected. The caller shows the returned text as it is.
        Dim I As Integer, Hay As Boolean = False
        For I = 0 To SAIGView.Capas.Count
            If IsNothing(SAIGView.Capas(I).ShapeAsoc) Then Continue For
            If SAIGView.Capas(I).Infraestructura And SAIGView.Capas(I).SelRiesgo Then Hay = True
        Next
        If Not Hay Then Return My.Resources.ModVentanas.ConPlayTxt11
        Hay = False
        For I = 0 To SAIGView.Grillas.Count
            ' A grid is skipped unless it is of type AME and its SelRiesgo converts to True.
            If SAIGView.Grillas(I).TipoObj <> "AME" Or Not CBool(SAIGView.Grillas(I).SelRiesgo) Then Continue For
            Hay = True
            If Not My.Computer.FileSystem.FileExists(SAIGView.Grillas(I).Vulnerabilidad) Then
                ' The grid's name is appended so the message says which vulnerability file is
                ' missing.
                Return My.Resources.ModVentanas.ConPlayTxt12 & SAIGView.Grillas(I).Nombre
            End If
        Next
        If Not Hay Then Return My.Resources.ModVentanas.ConPlayTxt15
        Return ""
    End Function

    Private Sub btCAPPLAY_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCAPPLAY.Click
        Dim Er() As String
        Dim Mens As String

        'En pausa: se continúa
        If Not IsNothing(PROSCalc) Then
            If PROSCalc.ThreadState = ThreadState.Suspended Then
                PROSCalc.Resume()
                tmCronACT.Start()
                lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt2
                Exit Sub
            End If
            ' A press while the thread is running does nothing, so only one PROSCalc thread exists
            ' at a time.
            If PROSCalc.IsAlive Then Exit Sub
        End If
        ' A nonzero Totalcálculo holds the seconds of the last run, meaning results exist.
        ' btReiniciar must bring it back to 0 before a new run.
        If Proyecto.Totalcálculo <> 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt14
            Exit Sub
        End If
        ' GuardarMatriz runs before RevisarCalculo, following the file's pattern of storing the
        ' table before reading the grids.
        GuardarMatriz()
        Mens = RevisarCalculo()
        If Mens <> "" Then
            lbMensaje.Text = Mens
            Beep()
            Exit Sub
        End If

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt1
        Me.Refresh()
        ' Cpr.Lee below reads ArchSAL, so these preparation steps run first, on the UI thread,
        ' before any worker exists.
        CrearLog()
        GenerarCprFile()

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt7
        Cpr = New WELTEZO.Capra.ClaseProyectoCapra
        Try
            ' Lee returns a list of error lines. An exception is turned into the same shape, a
            ' two-element array, so one branch handles both.
            Er = Cpr.Lee(ArchSAL)
        Catch ex As Exception
            Er = New String() {My.Resources.ModVentanas.ConPlayTxt10, ex.Message}
        End Try
        ' Any error line stops here, before a thread is created: the lines go to rtbProyPros,
        ' ErrCAL is set and Cpr is released.
        If Er.Length > 0 Then
            Mens = My.Resources.ModVentanas.ConPlayTxt6
            For Each L As String In Er
                Mens &= vbCrLf & L
            Next
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt6
            rtbProyPros.Text = Mens
            ErrCAL = True
            Cpr = Nothing
            Exit Sub
        End If

        ' These totals and the Por* fields feed AvanceTotal. They are reset because they still
        ' hold the previous run's values.
        TotAME = Cpr.NumTemporalidades
        TotEXP = Cpr.NumArchivosExpo
        PorEXP = 0 : PorAME = 0 : PorESC = 0
        pbProgreso1.Value = 0
        pbProgreso2.Value = 0
        Cancelar = False
        Finalizado = False
        ErrCAL = False
        MensajeFinal = ""
        ' TNuevo is the start time used by tmCronACT for the clocks and by tmFinCal for the stored
        ' elapsed time.
        TNuevo = Now
        lbFecIni.Text = UCase(Format(TNuevo, "dd/MM/yy hh:mm:ss tt"))
        lbTieTot.Text = Timer2Str(0)
        lbTieAct.Text = Timer2Str(0)
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt2

        ' The calculation runs on PROSCalc. tmFinCal polls for its end on the UI thread, while
        ' tmCronACT updates the clocks.
        PROSCalc = New Thread(AddressOf Calcular)
        PROSCalc.Start()
        btCAPPAUSE.Enabled = True
        btCAPSTOP.Enabled = True
        tmCronACT.Start()
        tmFinCal.Start()
    End Sub

    'Hilo PROSCalc: el cálculo del riesgo
    Private Sub Calcular()
        ' Runs on PROSCalc. It only sets the shared fields ErrCAL, MensajeFinal, Cancelar and
        ' Finalizado, and reports progress through Cpr's events, which reach the window through
        ' the Pon* methods. On Abort, the ThreadAbortException is raised again at the end of its
        ' Catch, so Finalizado = True is not reached and tmFinCal reports a cancellation.
        Dim Res As ArrayList
        Try
            Res = Cpr.ComputeRisk(ParBus, 0)
            ' More than one returned line counts as an error: one line leaves ErrCAL False, two
            ' set it. All lines are joined into MensajeFinal, which tmFinCal writes to the .err
            ' file.
            ErrCAL = Res.Count > 1
            MensajeFinal = ""
            For Each L As Object In Res
                MensajeFinal &= L & vbCrLf
            Next
        Catch ex As ThreadAbortException
            Cancelar = True
        Catch ex As Exception
            ErrCAL = True
            MensajeFinal = My.Resources.ModVentanas.ConPlayTxt8 & vbCrLf & ex.Message
        End Try
        Finalizado = True
    End Sub

    Private Sub btCAPPAUSE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCAPPAUSE.Click
        If IsNothing(PROSCalc) Then Exit Sub
        ' One button toggles both ways. A suspended thread resumes and its clock restarts; a live
        ' thread is suspended and the clock stops. The tooltip swaps between its two texts.
        If PROSCalc.ThreadState = ThreadState.Suspended Then
            PROSCalc.Resume()
            tmCronACT.Start()
            TtMensaje.SetToolTip(btCAPPAUSE, My.Resources.ModVentanas.ConPlayTxt22)
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt2
        ElseIf PROSCalc.IsAlive Then
            PROSCalc.Suspend()
            tmCronACT.Stop()
            TtMensaje.SetToolTip(btCAPPAUSE, My.Resources.ModVentanas.ConPlayTxt23)
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt3
        End If
    End Sub

    Private Sub btCAPSTOP_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCAPSTOP.Click
        If IsNothing(PROSCalc) Then Exit Sub
        If Not PROSCalc.IsAlive Then Exit Sub
        ' Cancelar is set first so tmFinCal reports a cancellation. Abort throws on a suspended
        ' thread, hence the Resume before it. Join waits at most five seconds, and tmFinCal still
        ' does the clean-up once IsAlive turns False.
        Cancelar = True
        If PROSCalc.ThreadState = ThreadState.Suspended Then PROSCalc.Resume()
        PROSCalc.Abort()
        PROSCalc.Join(5000)
    End Sub

    Private Sub btReiniciar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReiniciar.Click
        ' Refused while a calculation thread is alive. The main form's handler decides whether
        ' results are discarded; this form's display is cleared only when Totalcálculo ends at 0.
        If Not IsNothing(PROSCalc) Then
            If PROSCalc.IsAlive Then Exit Sub
        End If
        FrmPrin.btCAPDESP_Click(sender, e)
        If Proyecto.Totalcálculo = 0 Then
            rtbProyPros.Clear()
            pbProgreso1.Value = 0
            pbProgreso2.Value = 0
            LlenarResultados()
        End If
    End Sub

    'Archivos de resultados del paso 3
    Private Sub LlenarResultados()
        Dim I As Integer
        ArcSal = Proyecto.ArchivoSalida(Nothing)
        cbArcResul.Items.Clear()
        For I = 0 To ArcSal.Length - 1
            cbArcResul.Items.Add(NomDirCorto(NombreFILE(ArcSal(I)), 50))
        Next
        cbArcResul.Enabled = cbArcResul.Items.Count > 0
    End Sub

    Private Sub tmFinCal_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmFinCal.Tick
        Dim FR As String, FE As String
        Dim NF As Integer
        ' Polls for PROSCalc's end. Once the thread is gone, it stops both timers, disables pause
        ' and stop, and drops the thread.
        If IsNothing(PROSCalc) Then tmFinCal.Stop() : Exit Sub
        If PROSCalc.IsAlive Then Exit Sub
        tmFinCal.Stop()
        tmCronACT.Stop()
        btCAPPAUSE.Enabled = False
        btCAPSTOP.Enabled = False
        PROSCalc = Nothing
        ' Only a run that reached Finalizado without Cancelar is treated as complete. An aborted
        ' run leaves Finalizado False and ends here.
        If Cancelar Or Not Finalizado Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt4
            Exit Sub
        End If

        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt9
        ' DoEvents lets the label repaint before the long writes that follow on the UI thread.
        Application.DoEvents()
        FR = NombreRAIZ(ArchSAL)
        ' Results are written under the root name of ArchSAL twice, once with EScenario and once
        ' with EEvento.
        Cpr.ResultadosRiesgo.EscribeResultados(FR, WELTEZO.LossFunctions.ClaseDePerdida.EScenario, True)
        Cpr.ResultadosRiesgo.EscribeResultados(FR, WELTEZO.LossFunctions.ClaseDePerdida.EEvento, True)
        'Segundos que tomó el cálculo (distinto de cero: hay resultados)
        Proyecto.Totalcálculo = Math.Max((Now - TNuevo).TotalSeconds, 0.001)
        ' The project is saved only when it already has a file name.
        If Proyecto.Archivo <> "" Then Proyecto.Save(Proyecto.Archivo)
        'Las tablas de resultados se unen a sus capas, como al abrir el proyecto
        FrmPrin.VINCULAR_RESULTADOS()
        pbProgreso1.Value = 100
        pbProgreso2.Value = 100
        lbTieTot.Text = Timer2Str(Proyecto.Totalcálculo)
        lbTieAct.Text = Timer2Str(0)

        If ErrCAL Then
            ' The error lines go to the result root with .err appended. FE is set only here and is
            ' reused in the message below, which is shown only when ErrCAL is set.
            FE = FR & ".err"
            NF = FreeFile()
            FileOpen(NF, FE, OpenMode.Output)
            PrintLine(NF, My.Resources.ModVentanas.ConPlayTxt8)
            Print(NF, MensajeFinal)
            FileClose(NF)
        End If
        FormateaVisual()
        LlenarResultados()
        If ErrCAL Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt19 & NomDirCorto(FE, 40) & "]"
        Else
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt5
        End If
        ' Cpr is released only after EscribeResultados has used its ResultadosRiesgo.
        Cpr = Nothing
    End Sub

    Private Sub tmCronACT_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmCronACT.Tick
        ' JB and CorE are Static, so they persist across ticks.
        Static JB As Single = 0
        Static CorE As Integer = 1
        Dim TT As Single = (Now - TNuevo).TotalSeconds
        lbTieTot.Text = Timer2Str(TT)
        'Tiempo restante: el transcurrido por punto de avance por lo que falta,
        'promediado cada cinco estimaciones
        If pbProgreso1.Value <> 0 Then JB += (TT / pbProgreso1.Value) * (101 - pbProgreso1.Value)
        If CorE >= 5 Then
            lbTieAct.Text = Timer2Str(JB / CorE)
            CorE = 1
            JB = 0
        End If
        CorE += 1
    End Sub

    'Actualizaciones pedidas desde el hilo del cálculo
    Private Sub PonMensaje(ByVal Text As String)
        ' Called on PROSCalc through Cpr's events. BeginInvoke posts the call to the UI thread
        ' without waiting, and the delegate calls this same method, which then takes the Else
        ' branch.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetMensajeAtras(AddressOf PonMensaje), Text)
        Else
            lbMensaje.Text = Text
        End If
    End Sub

    Private Sub PonAvance(ByVal Avan As Single)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetAvanceAtras(AddressOf PonAvance), Avan)
        Else
            ' Clamped to 0..100 so an out-of-range percentage never reaches the bar.
            pbProgreso2.Value = Math.Max(0, Math.Min(100, Avan))
        End If
    End Sub

    Private Sub PonTiempo(ByVal Text As String)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetTiempoAtras(AddressOf PonTiempo), Text)
        Else
            lbTieAct.Text = Text
        End If
    End Sub

    Private Sub PonAvanceTotal(ByVal Avan As Single)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetAvanceTotalAtras(AddressOf PonAvanceTotal), Avan)
        Else
            ' Fix truncates after clamping: 99.7 shows as 99.
            pbProgreso1.Value = Fix(Math.Max(0, Math.Min(100, Avan)))
        End If
    End Sub

    'Avance total: escenario dentro de amenaza dentro de exposición
    Private Sub AvanceTotal()
        ' Nests the three levels. Scenario progress is divided among the hazards and added to
        ' hazard progress, and that sum is divided among the exposure files and added to exposure
        ' progress. Example: TotAME 4, TotEXP 2, PorESC 50, PorAME 25, PorEXP 50 gives 50/4 + 25 =
        ' 37.5, then 37.5/2 + 50 = 68.75. Max(…, 1) avoids dividing by zero.
        Dim Cab As Single = PorESC / Math.Max(TotAME, 1) + PorAME
        PonAvanceTotal(Cab / Math.Max(TotEXP, 1) + PorEXP)
    End Sub

    Private Sub Cpr_Mensaje(ByVal Texto As String) Handles Cpr.Mensaje
        ' Cpr's events are raised on PROSCalc, so this handler and those below go through the Pon*
        ' methods instead of touching controls.
        PonMensaje(Texto)
    End Sub

    Private Sub Cpr_TerminoProcesarExposicion(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoProcesarExposicion
        ' A finished exposure resets the lower levels to 0 and clears BandACT, so reading progress
        ' can drive the current bar again.
        PorEXP = AvanceEnPorcentaje
        BandACT = False
        PorAME = 0
        PorESC = 0
        AvanceTotal()
    End Sub

    Private Sub Cpr_TerminoAmenaza(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoAmenaza
        PorAME = AvanceEnPorcentaje
        PorESC = 0
        AvanceTotal()
    End Sub

    Private Sub Cpr_TerminoEscenario(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoEscenario
        PorESC = AvanceEnPorcentaje
        PonAvance(AvanceEnPorcentaje)
        AvanceTotal()
        ' After a scenario, BandACT stays set, so TerminoLeerRegistro no longer moves the current
        ' bar until the next exposure clears it.
        BandACT = True
    End Sub

    Private Sub Cpr_TerminoLeerRegistro(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoLeerRegistro
        ' AcumAv is Static. While BandACT is False, each reading that reports 100 is counted; on
        ' the second, the count resets and BandACT is set.
        Static AcumAv As Byte = 0
        'Fuera de un escenario, la segunda lectura que llega a 100 deja de mover la barra actual
        If Not BandACT And AvanceEnPorcentaje = 100 Then AcumAv += 1
        If AcumAv = 2 Then
            AcumAv = 0
            BandACT = True
        End If
        If BandACT Then Exit Sub
        PonAvance(AvanceEnPorcentaje)
    End Sub

    Private Sub Cpr_TerminoEscribirRegistroRiesgo(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoEscribirRegistroRiesgo
        PonAvance(AvanceEnPorcentaje)
    End Sub

#End Region

#Region "Pasos 4 y 5: opciones"

    Private Sub btAgregar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAgregar.Click
        Dim Per As Double = ValNum(tbNewRet.Text)
        'Sin periodo escrito el botón muestra la caja; Enter en ella lo agrega
        If sender Is btAgregar And Trim(tbNewRet.Text) = "" Then
            tbNewRet.Show()
            tbNewRet.Focus()
            Exit Sub
        End If
        ' From Enter in the box, empty text reaches this check and gives the error message. Zero
        ' or negative periods are refused as well.
        If Trim(tbNewRet.Text) = "" Or Per <= 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt13
            Beep()
            Exit Sub
        End If
        ' Duplicates are found by exact Double equality on the parsed value.
        If Array.IndexOf(PerRET, Per) >= 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt16
            Exit Sub
        End If
        ' PerRET grows by one and the new period is appended. It also appears checked in clbPer,
        ' from which btIniExpor rebuilds PerRET.
        ReDim Preserve PerRET(PerRET.Length)
        PerRET(PerRET.Length - 1) = Per
        clbPer.Items.Add(CStr(Per), True)
        tbNewRet.Text = ""
    End Sub

    Private Sub tbNewRet_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbNewRet.KeyUp
        ' The box is the sender, so empty text gives the error message instead of just showing the
        ' box again.
        If e.KeyCode = Keys.Enter Then btAgregar_Click(sender, e)
    End Sub

    Private Sub btTodos1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btTodos1.Click, btTodos2.Click
        ' The first button of each pair acts on the field list and the second on the period list;
        ' the invert handler below uses the same choice.
        Dim Lista As CheckedListBox = IIf(sender Is btTodos1, clbCamposGRD, clbPer)
        For I As Integer = 0 To Lista.Items.Count - 1
            Lista.SetItemChecked(I, True)
        Next
    End Sub

    Private Sub btInvertir1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btInvertir1.Click, btInvertir2.Click
        Dim Lista As CheckedListBox = IIf(sender Is btInvertir1, clbCamposGRD, clbPer)
        For I As Integer = 0 To Lista.Items.Count - 1
            Lista.SetItemChecked(I, Not Lista.GetItemChecked(I))
        Next
    End Sub

    Private Sub cbForExpor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbForExpor.SelectedIndexChanged
        If cbForExpor.SelectedIndex < 0 Then Exit Sub
        ' The choice is kept in ExtSelForSal and copied into ExtFile when the map or escenario
        ' export starts.
        ExtSelForSal = ExtForSal(1, cbForExpor.SelectedIndex)
    End Sub

    Private Sub cbSHP2GRD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSHP2GRD.SelectedIndexChanged
        Dim I As Integer = IndiceShape(cbSHP2GRD.SelectedIndex)
        ' The field list is cleared even with no valid layer, so fields from a previously chosen
        ' layer do not remain.
        clbCamposGRD.Items.Clear()
        If I < 0 Then Exit Sub
        ' Field names come from the .dbf built from NombreRAIZ of the layer's shape path.
        For Each Campo As String In NomCamposDBF(NombreRAIZ(SAIGView.Capas(I).ShapeAsoc.Archivo) & ".dbf", True)
            clbCamposGRD.Items.Add(Campo)
        Next
    End Sub

    Private Sub cbUseGra1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUseGra1.CheckedChanged, cbUseGra2.CheckedChanged, cbUseGra3.CheckedChanged
        ' sender is an Object, so Checked is resolved at run time. Only the unit in the labels
        ' changes; PasoGrados does the conversion.
        Dim Uni As String = IIf(sender.Checked, "(°):", "(Km):")
        If sender Is cbUseGra1 Then
            lbGrillaX1.Text = "Grilla X" & Uni : lbGrillaY1.Text = "Grilla Y" & Uni
        ElseIf sender Is cbUseGra2 Then
            lbGrillaX2.Text = "Grilla X" & Uni : lbGrillaY2.Text = "Grilla Y" & Uni
        Else
            lbGrillaX3.Text = "Grilla X" & Uni : lbGrillaY3.Text = "Grilla Y" & Uni
        End If
    End Sub

    Private Sub rbPanCon1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbPanCon1.CheckedChanged, rbPanCon2.CheckedChanged
        pnExpAme.Visible = rbPanCon1.Checked
        pnExpShape.Visible = rbPanCon2.Checked
    End Sub

#End Region

#Region "Paso 5: exportaciones"

    'Paso de grilla en grados (la caja está en km salvo que se usen grados)
    Private Function PasoGrados(ByVal Caja As TextBox, ByVal Grados As CheckBox) As Double
        ' A value in km is divided by KmGrado: 5 km gives 5 / 111.32 ≈ 0.0449°. With the box
        ' checked, the value passes unchanged.
        Dim V As Double = ValNum(Caja.Text)
        If Not Grados.Checked Then V /= KmGrado
        Return V
    End Function

    'Carpeta de salida de las exportaciones
    Private Function ElegirSalida() As Boolean
        ' The first time, the project's folder is proposed; later, the last chosen folder is.
        ' Cancel returns False and callers stop the export.
        If DirSalida = "" Then DirSalida = NombreDIR(Proyecto.Archivo)
        fbdBuscaDestino.SelectedPath = DirSalida
        If fbdBuscaDestino.ShowDialog(Me) <> DialogResult.OK Then Return False
        DirSalida = fbdBuscaDestino.SelectedPath
        Return True
    End Function

    'Corre una exportación en el hilo HiloExportacion y espera su fin atendiendo la ventana
    Private Sub CorrerExportacion(ByVal Trabajo As ThreadStart)
        ' The shared flags are reset, then the job runs on a background thread. This call waits in
        ' a DoEvents loop, so the window keeps repainting and AvanceExp's posted calls run, while
        ' the caller stays blocked until the job ends.
        Cancelar = False
        Finalizado = False
        ErrCAL = False
        PorINT = 0
        MensajeFinal = ""
        WinOcupada()
        lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt90
        HiloExportacion = New Thread(Trabajo)
        HiloExportacion.IsBackground = True
        HiloExportacion.Start()
        Do While HiloExportacion.IsAlive
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        HiloExportacion = Nothing
        FrmPrin.pbProgreso.Value = 0
        ' A job that sets ErrCAL without a message shows only the error prefix.
        If ErrCAL Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt92 & " " & MensajeFinal
        Else
            lbMensaje.Text = MensajeFinal
        End If
        WinLibre()
    End Sub

    Private Sub AvanceExp(ByVal Avan As Single)
        If Me.InvokeRequired Then
            Me.BeginInvoke(New SetAvanceAtras(AddressOf AvanceExp), Avan)
        Else
            ' Drives the main form's progress bar, which CorrerExportacion puts back to 0
            ' afterwards.
            FrmPrin.pbProgreso.Value = Math.Max(0, Math.Min(100, Avan))
        End If
    End Sub

    Private Sub btIniExpor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIniExpor.Click
        Dim I As Integer
        If cbAmeDisp.SelectedIndex < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt93
            Exit Sub
        End If
        ' PerRET is rebuilt from the checked periods only, replacing what btAgregar built. At
        ' least one must be checked.
        ReDim PerRET(-1)
        For I = 0 To clbPer.Items.Count - 1
            If clbPer.GetItemChecked(I) Then
                ReDim Preserve PerRET(PerRET.Length)
                PerRET(PerRET.Length - 1) = ValNum(clbPer.Items(I))
            End If
        Next
        If PerRET.Length = 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt18
            Exit Sub
        End If
        AMEIndx = cbAmeDisp.SelectedIndex
        ' Index 0 of cbInten means all intensities (see ExportarMapas). With no selection, 0 is
        ' used.
        INTIndx = Math.Max(cbInten.SelectedIndex, 0)
        ' Fewer than 2 points falls back to 10.
        NPunt = ValNum(udPuntos.Text)
        If NPunt < 2 Then NPunt = 10
        ' The steps are converted to degrees here, and all parameters pass through fields, since
        ' ThreadStart takes no arguments.
        newDx = PasoGrados(tbDelX2, cbUseGra2)
        newDy = PasoGrados(tbDelY2, cbUseGra2)
        ExtFile = ExtSelForSal
        If Not ElegirSalida() Then Exit Sub
        CorrerExportacion(AddressOf ExportarMapas)
    End Sub

    'Hilo HiloExportacion: mapas de amenaza para los periodos de retorno elegidos
    Private Sub ExportarMapas()
        Dim Ame As IAME
        Dim Malla As New Crisis.GeneralClasses.Clases.MallaCalculo
        Dim Cab As GridHeader
        Dim Mapas() As ModGRN
        Dim Periodos(PerRET.Length) As Double
        Dim I, K, IntIni, IntFin As Integer
        Dim Zini, Zfin As Double
        Dim Nombre As String = NombreRAIZ(NombreFILE(SAIGView.Grillas(AMEIndx).Archivo))
        Try
            Ame = AMEFactory.getAME(SAIGView.Grillas(AMEIndx).Archivo)
            ' A failed open throws with the shortened file name as the message, and the Catch
            ' turns it into MensajeFinal with ErrCAL set.
            If Not Ame.OpenRead(SAIGView.Grillas(AMEIndx).Archivo) Then Throw New Exception(NomDirCorto(SAIGView.Grillas(AMEIndx).Archivo, 40))
            NumInt = Ame.NumIntensities
            'Los periodos y los mapas van desde el índice 1
            Array.Copy(PerRET, 0, Periodos, 1, PerRET.Length)
            'cbInten: 0 todas las intensidades, k la intensidad k
            If INTIndx = 0 Then IntIni = 1 : IntFin = NumInt Else IntIni = INTIndx : IntFin = INTIndx
            For K = IntIni To IntFin
                Cab = Ame.GetBoundsXYZ(K, 1)
                Malla.Loi = Cab.Xlo : Malla.Lof = Cab.Xhi
                Malla.Lai = Cab.Ylo : Malla.Laf = Cab.Yhi
                ' The mesh covers intensity K's bounds. Each axis gets span/step truncated plus
                ' one nodes, at least 2. Example: a span of 1.0° with a step of 0.3° gives
                ' Fix(3.33) + 1 = 4 nodes.
                Malla.Nlo = Math.Max(2, CInt(Fix((Cab.Xhi - Cab.Xlo) / newDx)) + 1)
                Malla.Nla = Math.Max(2, CInt(Fix((Cab.Yhi - Cab.Ylo) / newDy)) + 1)
                Zfin = Cab.Zhi
                ' The lower intensity limit is kept positive: when Zlo is not above 0, Zhi/1000 is
                ' used, so Zhi 500 gives 0.5.
                Zini = IIf(Cab.Zlo > 0, Cab.Zlo, Zfin / 1000)
                Mapas = Ame.ComputeHazardMaps(Malla, K, Periodos, NPunt, Zini, Zfin, Nothing)
                For I = 1 To PerRET.Length
                    ' One file is written per period and intensity, named
                    ' root_T<period>_I<intensity>.<ext>, with V8 of VersionesGRNSoportadas.
                    Mapas(I).WriteToFile(System.IO.Path.Combine(DirSalida, Nombre & "_T" & Periodos(I) & "_I" & K & "." & ExtFile), VersionesGRNSoportadas.V8)
                    ' Progress counts the intensities already done plus the fraction of periods in
                    ' the current one. Example: intensities 1 to 3, K = 2, second of four periods:
                    ' 100 × (1 + 0.5) / 3 = 50.
                    PorINT = 100 * ((K - IntIni) + I / PerRET.Length) / (IntFin - IntIni + 1)
                    AvanceExp(PorINT)
                Next
            Next
            Ame.Close()
            MensajeFinal = My.Resources.ModVentanas.ConPlayTxt96
        Catch ex As Exception
            ErrCAL = True
            MensajeFinal = ex.Message
        End Try
        Finalizado = True
    End Sub

    Private Sub btIniExpESC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIniExpESC.Click
        If cbAmeDisp.SelectedIndex < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt93
            Exit Sub
        End If
        If lbEscAMEs.SelectedIndex < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt94
            Exit Sub
        End If
        AMEIndx = cbAmeDisp.SelectedIndex
        ESCIndx = lbEscAMEs.SelectedIndex
        ' The intensity and moment lists fall back to index 0 with no selection; only the
        ' escenario must be chosen.
        INTIndx = Math.Max(lbEscIntAMEs.SelectedIndex, 0)
        MOMIndx = Math.Max(lbEscMomAMEs.SelectedIndex, 0)
        newDx = PasoGrados(tbDelX3, cbUseGra3)
        newDy = PasoGrados(tbDelY3, cbUseGra3)
        ExtFile = ExtSelForSal
        If Not ElegirSalida() Then Exit Sub
        CorrerExportacion(AddressOf ExportarEscenario)
    End Sub

    'Hilo HiloExportacion: un escenario, intensidad y momento de la amenaza en una grilla
    Private Sub ExportarEscenario()
        Dim G As SAIGView.Grilla = SAIGView.Grillas(AMEIndx)
        ' Indexes are zero-based but one-based in the file name: escenario 0, intensity 0, moment
        ' 2 gives root_E1_I1_M3.<ext>.
        Dim Arch As String = System.IO.Path.Combine(DirSalida, NombreRAIZ(NombreFILE(G.Archivo)) & "_E" & (ESCIndx + 1) & "_I" & (INTIndx + 1) & "_M" & (MOMIndx + 1) & "." & ExtFile)
        Try
            If G.ExportGRD(Arch, ESCIndx, INTIndx, MOMIndx, newDx, newDy) Then
                MensajeFinal = My.Resources.ModVentanas.ConPlayTxt95
            Else
                ' A False return sets ErrCAL but leaves MensajeFinal empty, so only the error
                ' prefix is shown.
                ErrCAL = True
            End If
        Catch ex As Exception
            ErrCAL = True
            MensajeFinal = ex.Message
        End Try
        ' The bar jumps to 100 at the end whatever the outcome; this job reports no finer
        ' progress.
        AvanceExp(100)
        Finalizado = True
    End Sub

    Private Sub btIniSHP2GRD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIniSHP2GRD.Click
        Dim I As Integer
        ' Here AMEIndx holds a layer index from IndiceShape, not a grid index, and ExportarCampos
        ' reads it from SAIGView.Capas.
        AMEIndx = IndiceShape(cbSHP2GRD.SelectedIndex)
        If AMEIndx < 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt68
            Exit Sub
        End If
        ' CampsEXP is rebuilt from the checked fields in list order, and at least one is required.
        ReDim CampsEXP(-1)
        For I = 0 To clbCamposGRD.Items.Count - 1
            If clbCamposGRD.GetItemChecked(I) Then
                ReDim Preserve CampsEXP(CampsEXP.Length)
                CampsEXP(CampsEXP.Length - 1) = clbCamposGRD.Items(I)
            End If
        Next
        If CampsEXP.Length = 0 Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt17
            Exit Sub
        End If
        newDx = PasoGrados(tbDelX1, cbUseGra1)
        newDy = PasoGrados(tbDelY1, cbUseGra1)
        If Not ElegirSalida() Then Exit Sub
        CorrerExportacion(AddressOf ExportarCampos)
    End Sub

    'Hilo HiloExportacion: los campos elegidos de la capa, cada uno en una grilla
    Private Sub ExportarCampos()
        Dim C As SAIGView.Capa = SAIGView.Capas(AMEIndx)
        Try
            ' C.ExportGRD receives a base path without an extension, the chosen field names and
            ' the steps in degrees. Success sets the message; a False return only sets ErrCAL.
            If C.ExportGRD(System.IO.Path.Combine(DirSalida, NombreRAIZ(NombreFILE(C.ShapeAsoc.Archivo))), CampsEXP, newDx, newDy) Then
                MensajeFinal = My.Resources.ModVentanas.ConPlayTxt91
            Else
                ErrCAL = True
            End If
        Catch ex As Exception
            ErrCAL = True
            MensajeFinal = ex.Message
        End Try
        ' As in ExportarEscenario, progress goes straight to 100 once ExportGRD returns or throws.
        AvanceExp(100)
        Finalizado = True
    End Sub

#End Region

End Class
