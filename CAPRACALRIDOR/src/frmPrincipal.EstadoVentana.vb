' Event handlers and helpers of the main form that keep its controls in step with the map control
' saigConPLANO, the loaded grids and layers, and the open project. Map events update the
' coordinate readouts, the calculation point and the grid toolbar. The shared flag AnulActGrilla
' is raised while GrillaON sets that toolbar, and GrillaCAMBIO does nothing while it is raised.
' VINCULAR_RESULTADOS joins calculation output tables onto infrastructure layers, unbinding the
' data grid tied to each layer while it works. The remaining handlers toggle tool panels, reset
' search, filter and statistics controls, switch menus on or off and open the calculation, results
' and vulnerability dialogs.
#Region "Imports"

Imports CapraNET
Imports SAIG.SAIGView
Imports CAPRACALRIDOR.ModPrincipal
Imports SAIG.Funciones
Imports SAIG.Objetos
Imports System.IO.File
Imports System.Windows.Forms
Imports System.Data.Odbc
Imports System.Data.oledb


#End Region
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' X is shown as longitude and Y as latitude, rounded to four decimals, so X = -74.081236 reads
    ''' "LON(°): -74.0812".
    ''' </summary>
    Private Sub saigConPLANO_ChangeMouse(ByVal X As Single, ByVal Y As Single, ByVal Modif As Short) Handles saigConPLANO.ChangeMouse
        EstadoCordX.Text = "LON(°): " & Format(X, "0.0000")
        EstadoCordY.Text = "LAT(°): " & Format(Y, "0.0000")
    End Sub
    ''' <summary>
    ''' Copies the new calculation point to the text boxes at five decimals, then runs the apply
    ''' handler with btUbicar as sender, as if that button had been pressed.
    ''' </summary>
    Private Sub saigConPLANO_CambioPunto() Handles saigConPLANO.CambioPunto
        tbLonPunCal.Text = Format(saigConPLANO.PuntoCalculo.X, "0.00000")
        tbLatPunCal.Text = Format(saigConPLANO.PuntoCalculo.Y, "0.00000")
        EstadoMensaje.Text = ""
        btApliPunCal_Click(btUbicar, Nothing)
    End Sub

    Sub saigConPLANO_GrillaCAMBIO() Handles saigConPLANO.GrillaCAMBIO
        Dim GrillaCambio As SAIG.SAIGView.Grilla
        GrillaCambio = Nothing
        ' Ignored while GrillaON is updating the toolbar, because it raises AnulActGrilla for that
        ' time.
        If AnulActGrilla Then Exit Sub
        GrillaCambio = saigConPLANO.GrillaActiva
        ' The active grid applies its pending changes before the scale is estimated and the map
        ' and tree are redrawn.
        GrillaCambio.AplicarCambios()
        EstimarEscala()
        Redibujar(True, True, True)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt32
        RedibujarArbol()

    End Sub
    ''' <summary>
    ''' Handles both GrillaON and GrillaOFF and rebuilds toolbar state from Grillas alone;
    ''' GrillaOrigen is not read.
    ''' </summary>
    Public Sub saigConPLANO_GrillaON(ByRef GrillaOrigen As SAIG.SAIGView.Grilla) Handles saigConPLANO.GrillaOFF, saigConPLANO.GrillaON
        Dim i As Integer
        Dim TieneRango As Boolean

        ' Both exits below lower this flag again before redrawing; an early return that skipped
        ' that step would leave GrillaCAMBIO ignoring every later change.
        AnulActGrilla = True

        tscAMEFile.SelectedIndex = -1
        ' Exit For leaves i at the first visible grid. If none is visible the loop runs to the end
        ' and i becomes Grillas.Count + 1, which the test below detects.
        For i = 0 To Grillas.Count
            If Grillas(i).Visible Then
                tscAMEFile.SelectedIndex = i
                Exit For
            End If
        Next

        ' No visible grid: the display buttons are disabled and unchecked and the palette choice
        ' is cleared.
        If i > Grillas.Count Then
            tsbAMEAlt.Enabled = False
            tsbAMEBaj.Enabled = False
            tsbAMEMed.Enabled = False

            tsbAMEAlt.Checked = False
            tsbAMEBaj.Checked = False
            tsbAMEMed.Checked = False
            tscAMEPal.SelectedIndex = -1
            AnulActGrilla = False
            Redibujar(True, True, True)
            Exit Sub
        Else
            tsbAMEAlt.Enabled = True
            tsbAMEBaj.Enabled = True
            tsbAMEMed.Enabled = True
            tsVisualAME.Enabled = True

            ' The three buttons encode Ponderado and RefVista pairs: Alt is Ponderado 3 with
            ' POR_TIPO_PONDERACION, Baj is Ponderado 3 with any other view, Med is any other
            ' Ponderado with POR_TIPO_PONDERACION. Any other Ponderado with another view leaves
            ' all three unchecked.
            tsbAMEAlt.Checked = Grillas(i).Ponderado = 3 And _
                                Grillas(i).RefVista = SAIG.SAIGView.ModoDeGrillaVista.POR_TIPO_PONDERACION

            tsbAMEBaj.Checked = Grillas(i).Ponderado = 3 And Grillas(i).RefVista <> SAIG.SAIGView.ModoDeGrillaVista.POR_TIPO_PONDERACION

            tsbAMEMed.Checked = Grillas(i).Ponderado <> 3 And Grillas(i).RefVista = SAIG.SAIGView.ModoDeGrillaVista.POR_TIPO_PONDERACION

            Dim CopRango() As Single

            ' The palette choice comes from exact Single comparisons of the palette's first and
            ' last bounds. Index 1 means they equal LMinZ and LMaxZ, index 2 means they equal
            ' MinDatos and MaxDatos, otherwise 0. Rangos {0, 5, 10} with LMinZ 0 and LMaxZ 10
            ' gives 1.
            CopRango = Grillas(i).Paleta.Rangos

            TieneRango = (Grillas(i).LMaxZ = CopRango(UBound(CopRango)))
            TieneRango = TieneRango And (Grillas(i).LMinZ = CopRango(0))

            If TieneRango Then
                tscAMEPal.SelectedIndex = 1
            Else
                TieneRango = (Grillas(i).MaxDatos = CopRango(UBound(CopRango)))
                TieneRango = TieneRango And (Grillas(i).MinDatos = CopRango(0))
                If TieneRango Then
                    tscAMEPal.SelectedIndex = 2
                Else
                    tscAMEPal.SelectedIndex = 0
                End If
            End If

            RedibujarArbol()

            ' Paso is read from GrillaActiva rather than Grillas(i); a positive step checks
            ' tsbAMElin, while zero or a negative step unchecks it.
            tstAMEPaso.Text = saigConPLANO.GrillaActiva.Paso

            If saigConPLANO.GrillaActiva.Paso > 0 Then
                tsbAMElin.Checked = True
            Else
                tsbAMElin.Checked = False
            End If

            AnulActGrilla = False
            Redibujar(True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Exits at once when Proyecto.Totalcálculo is 0. Otherwise it joins every output file of each
    ''' layer that is both Infraestructura and SelRiesgo, then refreshes the map.
    ''' </summary>
    Public Sub VINCULAR_RESULTADOS()
        Dim cap As Integer, esc As Integer

        Dim u() As String, bs() As String
        Dim capl As String, ex As String

        ReDim bs(1)
        If Proyecto.Totalcálculo = 0 Then Exit Sub

        bs(0) = "_Riesgo.dbf" 'nombre tablas a buscar
        bs(1) = "_Escenario "

        ' Layer indexes run from 0 through Capas.Count inclusive.
        For cap = 0 To Capas.Count 'recorre todas las capas activas
            If Capas(cap).Infraestructura And Capas(cap).SelRiesgo Then

                'guarda una copia de las tablas

                'retira de la lista para no generar error por "Columnas ya Existen"
                Dim OrigenTabla As Object
                ' Only the first grid whose Tag equals the layer index is unbound; its source is
                ' kept in OrigenTabla and rebound after the joins.
                For esc = 0 To ConDatGrid
                    If DataGrids(esc).Tag = cap Then
                        OrigenTabla = DataGrids(esc).DataSource
                        DataGrids(esc).DataSource = Nothing
                        Exit For
                    End If
                Next


                u = Proyecto.ArchivoSalida(Capas(cap))
                For esc = 0 To u.Length - 1 'recorre todos los archivos de salida

                    'lee solo archivos de salida


                    capl = u(esc)

                    ' The match ignores case. A risk file gets "(TOT)". Any other file is named by
                    ' the text after its last space, minus its last four characters, so
                    ' "..._Escenario 3.dbf" gives "3.dbf", then "3", then "(ESC 3)" after ValNum.
                    If InStr(UCase(capl), "_RIESGO.DBF") > 0 Then
                        ex = "(TOT)"
                    Else
                        ex = Mid(capl, InStrRev(capl, " ") + 1)
                        ex = Mid(ex, 1, Len(ex) - 4)

                        ex = "(ESC " & ValNum(ex) & ")"
                    End If

                    ' Each output file is joined to the layer's shape with its suffix.
                    Capas(cap).ShapeAsoc.UnirTabla(capl, ex, 1)

                Next
                ' Fields are refreshed once, after every file of the layer has been joined.
                Capas(cap).ActualizarCampos()

                'vuelve a incluir las tablas en la grilla
                For esc = 0 To ConDatGrid
                    If DataGrids(esc).Tag = cap Then
                        DataGrids(esc).DataSource = OrigenTabla
                        Exit For
                    End If
                Next

            End If
        Next

        ' Called once after all layers are processed.
        Actual_PLANO()

    End Sub

    ''' <summary>
    ''' Rebinds a DataGrid to the same data. Its source and member are saved, both are cleared, and
    ''' finalizers and garbage collection run twice with any exception ignored. Pending messages are
    ''' then processed before the grid is rebound and updated. The source must be a DataSet or
    ''' Nothing, or CType throws.
    ''' </summary>
    Private Sub ActualGrilla(ByRef Grilla As DataGrid)
        Dim DataSou As DataSet
        Dim DataMem As String

        If IsNothing(Grilla) Then Exit Sub

        DataSou = CType(Grilla.DataSource, DataSet)
        DataMem = Grilla.DataMember

        ' The member is cleared before the source, and restored after it below.
        Grilla.DataMember = ""
        Grilla.DataSource = Nothing

        Try
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()

        Catch

        End Try

        Try
            System.GC.WaitForPendingFinalizers()
            System.GC.Collect()

        Catch

        End Try

        Application.DoEvents()
        Grilla.DataSource = DataSou
        Grilla.DataMember = DataMem
        Grilla.Update()
        DataSou = Nothing
    End Sub


    ''' <summary>
    ''' The Static flag cm stops re-entry, since setting Checked inside this handler raises
    ''' CheckedChanged again on both boxes.
    ''' </summary>
    Private Sub cbVisAME1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVisAME1.CheckedChanged, _
                                                                                                      cbVisAME2.CheckedChanged

        Static cm As Boolean
        If cm Then Exit Sub
        cm = True
        ' cbVisAME1 brings up PanCon4; the other box brings up PanCon1.
        If sender Is cbVisAME1 Then
            PanCon1.Visible = False
            PanCon4.BringToFront()
            PanCon4.Visible = True
            cbVisAME1.Checked = False
            cbVisAME2.Checked = True
        Else
            PanCon4.Visible = False
            PanCon1.BringToFront()
            PanCon1.Visible = True
            cbVisAME2.Checked = True
            cbVisAME1.Checked = False
        End If
        cm = False
    End Sub
    ''' <summary>
    ''' Clears the search, filter and statistics controls in three groups, disables record
    ''' navigation and removes the statistics chart.
    ''' </summary>
    Private Sub ResetWindow()
        cbTablasDisp1.SelectedIndex = -1
        cbParBus.SelectedIndex = -1
        cbComBUS.SelectedIndex = -1
        txBusCri.Text = ""
        btAntReg.Enabled = False
        btSigReg.Enabled = False


        cbTablasDisp3.SelectedIndex = -1
        cbParFIL.SelectedIndex = -1
        cbOpeFIL.SelectedIndex = -1
        tbValFilt.Text = ""
        rbTipFil1.Checked = True
        chActFiltro.Checked = False
        lbFiltLista.Items.Clear()

        cbTablasDisp2.SelectedIndex = -1
        cbVarAna.SelectedIndex = -1

        txMaxEst.Text = ""
        txMinEst.Text = ""
        txPromEst.Text = ""
        txDesEst.Text = ""
        pbGrafEst.Image = Nothing
    End Sub
    ''' <summary>
    ''' Called with no argument it disables the file and project menus, toolbar buttons and the map;
    ''' passing True enables them. The window is reset either way.
    ''' </summary>
    Sub WinPorDEFECTO(Optional ByVal EstadoOFF As Boolean = False)

        mnuAbrirFile.Enabled = EstadoOFF
        mnuConfImp.Enabled = EstadoOFF
        mnuImpVis.Enabled = EstadoOFF

        mnuGuarProy.Enabled = EstadoOFF
        mnuGuarComo.Enabled = EstadoOFF
        mnuProyDES.Enabled = EstadoOFF
        mnuProyCAL.Enabled = EstadoOFF
        mnuProyCONF.Enabled = EstadoOFF
        mnuProyWIZ.Enabled = EstadoOFF
        mnuEdicion.Enabled = EstadoOFF

        tsbGuarProy.Enabled = EstadoOFF
        tsbAbrirFILE.Enabled = EstadoOFF
        tbsCopiarImag.Enabled = EstadoOFF

        tbsImprimir.Enabled = EstadoOFF
        tsVisualizacion.Enabled = EstadoOFF

        btGuardarProy.Enabled = EstadoOFF
        btAbrirRiesgo.Enabled = EstadoOFF

        saigConPLANO.Enabled = EstadoOFF

        ResetWindow()
    End Sub
    ''' <summary>
    ''' The two mode buttons are exclusive: graphic mode sets tool -1 and info mode sets
    ''' Comandos.Ninguno. Both uncheck every zoom and pan button before WinLibre.
    ''' </summary>
    Private Sub tsbModoGraf_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbModoGraf.Click, _
                                                                                               tsbModoInf.Click

        If sender Is tsbModoGraf Then
            tsbModoInf.Checked = False
            saigConPLANO.Herramienta = -1
        Else
            tsbModoGraf.Checked = False
            saigConPLANO.Herramienta = Comandos.Ninguno
        End If
        tsbZoomDina.Checked = False
        tsbZoomWIN.Checked = False
        tsbZoomEXT.Checked = False
        tsbMovWIN.Checked = False
        WinLibre()

    End Sub
    ''' <summary>
    ''' Makes each toolbar button's checked state match its panel's visibility, so the panel toggles
    ''' below call it after changing visibility.
    ''' </summary>
    Private Sub ActBotonesHerra()
        tsbExpDat.Checked = pnExpDat.Visible
        tsbVisDat.Checked = pnGridDat.Visible
        tsbMagHerr.Checked = pnGruHer.Visible
        tsbAsisCALC.Checked = pnAsisCALC.Visible
        tsHerramientas.Refresh()
    End Sub
    ''' <summary>
    ''' When pnGruHer's parent is named "frmVenHerr", that whole parent is shown or hidden;
    ''' otherwise only pnAsisCALC toggles. Layout is suspended on the form and the map around the
    ''' change and resumed afterwards. The name is read late-bound through an Object.
    ''' </summary>
    Private Sub mnuVerAsisCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVerAsisCalc.Click, tsbAsisCALC.Click

        Me.SuspendLayout()
        saigConPLANO.SuspendLayout()

        Dim D As Object

        D = pnGruHer.Parent

        If D.name <> "frmVenHerr" Then
            pnAsisCALC.Visible = Not pnAsisCALC.Visible
        Else
            D.Visible = Not D.Visible
        End If

        ActBotonesHerra()

        Me.ResumeLayout(True)
        saigConPLANO.ResumeLayout(True)

    End Sub

    ''' <summary>
    ''' Same pattern for the tools panel: its parent window toggles when that is frmVenHerr,
    ''' otherwise the panel itself.
    ''' </summary>
    Private Sub mnuMagHer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbMagHerr.Click, mnuMagHer.Click

        Me.SuspendLayout()
        saigConPLANO.SuspendLayout()

        Dim D As Object

        D = pnGruHer.Parent

        If D.name <> "frmVenHerr" Then
            pnGruHer.Visible = Not pnGruHer.Visible
        Else
            D.Visible = Not D.Visible
        End If

        ActBotonesHerra()

        Me.ResumeLayout(True)
        saigConPLANO.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Same pattern for the data grid panel.
    ''' </summary>
    Private Sub mnuVerGrilla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbVisDat.Click, mnuVerGrilla.Click
        Me.SuspendLayout()
        saigConPLANO.SuspendLayout()

        Dim D As Object

        D = pnGridDat.Parent

        If D.name <> "frmVenHerr" Then
            pnGridDat.Visible = Not pnGridDat.Visible
        Else
            D.Visible = Not D.Visible
        End If

        ActBotonesHerra()

        Me.ResumeLayout(True)
        saigConPLANO.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Same pattern for the data explorer panel.
    ''' </summary>
    Private Sub mnuVerExpDat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExpDat.Click, mnuVerExpDat.Click
        Me.SuspendLayout()
        saigConPLANO.SuspendLayout()

        Dim D As Object

        D = pnExpDat.Parent

        If D.name <> "frmVenHerr" Then
            pnExpDat.Visible = Not pnExpDat.Visible
        Else
            D.Visible = Not D.Visible
        End If

        ActBotonesHerra()

        Me.ResumeLayout(True)
        saigConPLANO.ResumeLayout(True)
    End Sub

    ''' <summary>
    ''' Centres on the edited object's extent passed as origin plus width and height, so X from 10
    ''' to 12 gives width 2.
    ''' </summary>
    Private Sub btZoomCapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btZoomCapa.Click
        If IsNothing(ObjEdit) Then Exit Sub

        CentrarVentana(ObjEdit.LMinX, ObjEdit.LMinY, ObjEdit.LMaxX - ObjEdit.LMinX, ObjEdit.LMaxY - ObjEdit.LMinY)
        Redibujar(True, True, True)
    End Sub

    ''' <summary>
    ''' The dialog is modal and disposed as soon as it closes.
    ''' </summary>
    Private Sub btExpFunVun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpFunVun.Click

        Dim i As frmExpVul
        i = New frmExpVul
        i.ShowDialog(Me)
        i.Dispose()
        i = Nothing
    End Sub

    ''' <summary>
    ''' Because the checks are chained with ElseIf, at most one error is collected. A project with
    ''' no description opens the project settings instead and returns. Sender btCalPer sets
    ''' EjecCapra to True, and the project tree is rebuilt first.
    ''' </summary>
    Protected Friend Sub btAsisCAL_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAsisCAL.Click, btCalPer.Click
        Dim ErrD As Integer, err As String
        Dim i As frmConfCAL

        ErrD = 0
        err = ""

        CrearArbolProyACT()
        If Proyecto.Archivo = "" Then
            ErrD = ErrD + 1
            err = err + vbCrLf & "[" & ErrD & My.Resources.ModPrin.ProyPrinTxt56
        ElseIf Not My.Computer.FileSystem.FileExists(Proyecto.Archivo) Then
            ErrD = ErrD + 1
            err = err + vbCrLf & "[" & ErrD & My.Resources.ModPrin.ProyPrinTxt57
        ElseIf Proyecto.Descrip = "" Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt163
            Beep()

            btConfProy_Click(Nothing, Nothing)
            Exit Sub

        End If

        If ErrD > 0 Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt58 & vbCrLf & err, 65), MsgBoxStyle.Critical)
            Exit Sub
        End If

        i = New frmConfCAL()
        i.EjecCapra = sender Is btCalPer
        i.ShowDialog(Me)
        i.Dispose()
        WinLibre()
    End Sub

    ''' <summary>
    ''' Both "_Total.res" and "_Humana.res" must exist beside the project's root name. The results
    ''' window only opens when Inicia returns True.
    ''' </summary>
    Private Sub btGrafPML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGrafPML.Click
        Dim BG As String, Bh As String
        Dim Raiz As String
        If Proyecto.Totalcálculo = 0 Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt59, 50), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Raiz = NombreRAIZ(Proyecto.Archivo)
        BG = Raiz & "_Total.res"
        Bh = Raiz & "_Humana.res"

        'revisar la existencia del archivo
        If Not My.Computer.FileSystem.FileExists(BG) Or Not My.Computer.FileSystem.FileExists(Bh) Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt60, 50), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If frmResultados.Inicia(Raiz) Then
            frmResultados.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' The executable path is cut after its last backslash so ActCAPRA.exe is looked up in the
    ''' program folder. A failed Shell shows the error message.
    ''' </summary>
    Private Sub tsbActual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbActual.Click, _
                                                                                                    mnuBusACT.Click
        Dim xNomArch As String, va As String
        xNomArch = Application.ExecutablePath
        xNomArch = Mid(xNomArch, 1, InStrRev(xNomArch, "\"))

        Try
            va = xNomArch & "ActCAPRA.exe"
            Shell(va, AppWinStyle.NormalFocus, False)
        Catch
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt33, 50), MsgBoxStyle.Critical)
        End Try

    End Sub
    Private Sub tsbAyuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAyuda.Click

    End Sub

    ''' <summary>
    ''' The tab must be visible, within ConDatGrid and loaded. Its Tag gives the layer index, and
    ''' the first column of the current row gives the object id; a value that will not convert shows
    ''' a status message and stops.
    ''' </summary>
    Private Sub btUbiReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUbiReg.Click
        Dim IndPestana As Integer, y As Integer, cap As Integer
        Dim v As SAIG.SAIGView.Capa, tabb As Data.DataTable
        Dim fila As Integer


        If tabDatos.Visible = False Then Exit Sub
        IndPestana = tabDatos.SelectedIndex
        If IndPestana > ConDatGrid Then Exit Sub
        If Not DataGridsLoad(IndPestana) Then Exit Sub

        y = CInt(ValNum(CStr(tabDatos.TabPages(IndPestana).Tag)))
        If IsNothing(Capas(y).TablaAsociada) Then Exit Sub


        fila = Capas(y).TablaAsociada.CurrentCell.RowNumber
        v = Capas(y)
        tabb = v.TablaObjetos


        Try
            cap = CInt(v.TablaAsociada(fila, 0))
        Catch ex As Exception
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt37
            Exit Sub
        End Try
        ' Selects the object and centres the view on it (polylines before circles).
        UbicarRegistro(v, cap)


    End Sub

    ''' <summary>
    ''' Clears the selection on the layer tied to the selected tab and redraws the map.
    ''' </summary>
    Private Sub btAnuSelReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAnuSelReg.Click
        Dim IndPestana As Integer, y As Integer
        Dim v As SAIG.SAIGView.Capa
        Dim tabb As Data.DataTable

        If tabDatos.Visible = False Then Exit Sub
        IndPestana = tabDatos.SelectedIndex
        If IndPestana > ConDatGrid Then Exit Sub
        If Not DataGridsLoad(IndPestana) Then Exit Sub

        y = CInt(ValNum(CStr(tabDatos.TabPages(IndPestana).Tag)))

        v = Capas(y)
        tabb = v.TablaObjetos
        v.AnularSelección()

        Redibujar(True, True, True)

        tabb = Nothing

    End Sub

    ''' <summary>
    ''' The menu opens 50 pixels above the cursor, converted from screen to form coordinates.
    ''' </summary>
    Public Sub btGuaShape_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btGuaShape.Click

        Dim pos As Point
        pos = Cursor.Position
        pos.Y = pos.Y - 50
        Me.cmsMenuGuar.Show(Me, Me.PointToClient(pos))
    End Sub

End Class
