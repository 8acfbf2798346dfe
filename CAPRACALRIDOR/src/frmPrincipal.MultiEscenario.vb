' Drives project opening and the multi-scenario analysis toolbar of the main form. AbrirPROYECTO
' closes the current project, opens the new file, rebinds results and layers, and resets the map
' view and tool state. The file, scenario, intensity and moment combos form a cascade: choosing a
' grid by name fills the scenario list, the scenario fills the intensities, and the intensity
' fills the moments. tsbAMEAct_Click then writes the three indices into the grid and redraws. The
' shared flag AnulActGrilla is raised while combos are rebuilt or stepped, so SelectedIndexChanged
' does not apply a half-updated selection; most handlers save its previous value and restore it on
' exit.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ApplicationServices
Imports System
Imports WELTEZO_GIS_NET

Imports WELTEZO_GIS
Imports WELTEZO_GIS.clsGestorPROY
Imports WELTEZO_GIS.clsGestorPROY.clsData

Imports Crisis.GeneralClasses.clsTools
Imports Crisis.GeneralFunctions

Imports SAIG
Imports SAIG.SAIGView
Imports WELTEZO.GDALVB8
Imports WELTEZO.SiteEffects

Imports SystemCAPRA
Imports SystemCAPRA.clsAccesoRed
Imports SystemCAPRA.clsAccesoRed.DesconectarUNAWEB

Imports WELTEZO.GeneralClasses.Metadatos
Imports WELTEZO.GeneralClasses.MetadatosList
Imports WELTEZO.GeneralClasses.Metadatos.Metadatos
Imports WELTEZO.GeneralClasses.MetadatosList.MetadatosList

Imports WELTEZO.GeneralClasses.clsTextBox
Imports WELTEZO.GeneralClasses.clsComboBox
Imports WELTEZO.GeneralClasses.clsDataGridView

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "PROYECTO"

#Region "Abrir Archivos"

    ''' <summary>
    ''' Opens a project file and rebuilds the whole map state around it. With VerCambios False, both
    ''' the unsaved-changes prompts are skipped.
    ''' </summary>
    Protected Friend Sub AbrirPROYECTO(ByVal NomFile As String, Optional ByVal VerCambios As Boolean = True)
        Dim Ok As Boolean
        Dim Resp As Integer

        ' Reopening the file that is already loaded with unsaved changes asks first whether to
        ' discard them; declining keeps the current project.
        If UCase(Proyecto.Archivo) = UCase(NomFile) And VerCambios And Proyecto.Cambios Then
            Resp = MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt20, 50), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Resp <> MsgBoxResult.Yes Then
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt21
                Exit Sub
            End If
        End If

        If VerCambios Then
            ' Cancel from ProyLISTO cancels the open.
            Resp = ProyLISTO()
            If Resp = MsgBoxResult.Cancel Then Exit Sub
        End If

        WinOcupada()
        pbProgreso.Visible = True

        ' Redrawing stays off while the old project is cleared and the new one is loaded, and is
        ' turned back on only after the layer tree is rebuilt.
        saigConPLANO.HabilitarRedibujado = False

        saigConPLANO.Borrar()
        Proyecto.Close()

        Dim Nom As String = NomFile
        ' Keeps only the tail of long paths for the status bar: Mid from Len-25 leaves 26
        ' characters, so a 40-character path is shown from character 15 onward.
        If Len(Nom) > 25 Then Nom = Mid(Nom, Len(Nom) - 25)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt22 & Nom
        tabDatos.Visible = False

        ' Ok is kept until the end, so a failed open still finishes the UI reset before the error
        ' message is shown.
        Ok = Proyecto.Open(NomFile, True)

        VistaAerea.RedibujarAerea()
        saigConPLANO.HabilitarRedibujado = False

        VINCULAR_RESULTADOS()

        For i As Integer = 0 To Capas.Count
            Capas(i).AplicarDatos(True)
        Next

        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt23 & NomFile
        NomFile = NombreFILE(NomFile)
        Me.Text = "CAPRA-GIS [ " & NomFile & " ]"

        saigConPLANO.Enabled = True
        PROY_ACT = PROY_SEL

        For i As Integer = 0 To UBound(PansCons)
            PansCons(i).Enabled = True
        Next
        Me.Enabled = True

        CrearArbolProyACT()
        Actual_PLANO()
        WinPorDEFECTO(True)

        ' When the opened file is the one selected in the project list, deleting is disabled and
        ' configuring is enabled; for any other file it is the reverse.
        If PROY_SEL > 0 Then
            If UCase(Proyectos(PROY_SEL - 1)) = UCase(Proyecto.Archivo) Then
                btEliProy.Enabled = False
                btConfProy.Enabled = True
            Else
                btEliProy.Enabled = True
                btConfProy.Enabled = False
            End If
        End If

        WinLibre()
        Retardo(1, True)
        saigConPLANO.HabilitarRedibujado = True

        CrearArbolCapas()
        ' Called directly so the toolbar check marks match the view's current tool after loading.
        saigConPLANO_CambioHerramienta()
        ' After a failed open, the view falls back to the selection tool.
        If Not Ok Then
            saigConPLANO.Herramienta = Comandos.Selecg
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt24, 50), MsgBoxStyle.Critical)
        End If
        saigConPLANO.ActivarPunto = False
        ' Clearing Cambios and the undo history makes the freshly loaded state the baseline, so it
        ' does not count as an edit.
        saigConPLANO.Cambios = False
        saigConPLANO.HabilitarRedibujado = True
        saigConPLANO.Regenerar()
        saigConPLANO.DelUndo()
    End Sub

#End Region

#End Region

#Region "MAPA"

#Region "Venetana Adicional"

#Region "Analisis Multi-Escenarios"

    ''' <summary>
    ''' Opens the metadata window of the active grid and does nothing when no grid is active.
    ''' </summary>
    Private Sub tsbAMEProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAMEProp.Click
        Dim Grill As Grilla = Nothing

        Grill = saigConPLANO.GrillaActiva
        If Grill Is Nothing Then Exit Sub

        Grill.VentanaMetadatos(False)
    End Sub

    ''' <summary>
    ''' Toggles the grid step: when checked, the sanitized step text becomes Paso; when unchecked,
    ''' Paso is set to 0.
    ''' </summary>
    Private Sub tsbAMElin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAMElin.Click
        If saigConPLANO.GrillaActiva Is Nothing Then Exit Sub
        ' ValNum rewrites the box with its numeric form before the text is assigned to Paso.
        tstAMEPaso.Text = ValNum(tstAMEPaso.Text)
        If tsbAMElin.Checked Then
            saigConPLANO.GrillaActiva.Paso = tstAMEPaso.Text
        Else
            saigConPLANO.GrillaActiva.Paso = 0
        End If
    End Sub

    ''' <summary>
    ''' Enter applies the typed step. If the step button is off, it is checked and its click handler
    ''' runs, so the value is sanitized and applied there.
    ''' </summary>
    Private Sub tstAMEPaso_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstAMEPaso.KeyUp
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If saigConPLANO.GrillaActiva Is Nothing Then Exit Sub
        If tsbAMElin.Checked Then
            saigConPLANO.GrillaActiva.Paso = tstAMEPaso.Text
        Else
            tsbAMElin.Checked = True
            tsbAMElin_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Sets the drawing resolution of the first visible grid from the low, medium or high button
    ''' that raised the event.
    ''' </summary>
    Public Sub ResolucionAME(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAMEBaj.Click, tsbAMEMed.Click, tsbAMEAlt.Click
        Dim ind As Integer
        Dim CV As Integer

        WinOcupada()
        AnulActGrilla = True

        ' The search runs past Grillas.Count when no grid is visible, and that value is the
        ' not-found signal checked below.
        For ind = 0 To Grillas.Count
            If Grillas(ind).Visible Then Exit For
        Next

        If ind > Grillas.Count Then
            saigConPLANO_GrillaON(Nothing)
            AnulActGrilla = False
            Exit Sub
        End If

        ' Uses the valid-cell count when it is nonzero; otherwise it falls back to the full
        ' NumDATX by NumDATY cell count.
        If Grillas(ind).CelValidas Then
            CV = Grillas(ind).CelValidas
        Else
            CV = Grillas(ind).NumDATX
            CV *= Grillas(ind).NumDATY
        End If

        ' The refinement factor scales the grid toward about 2700 cells. For 1000 cells, 2.7
        ' rounds to 3 on assignment to the Integer. Large grids give values below 1, which are
        ' clamped to 1.
        CV = 2700 / CV
        If CV < 1 Then CV = 1

        ' Low uses no refinement with weighting 1. Medium uses the computed refinement with
        ' weighting 3. High does the same as medium and also sets RefVista.
        If sender Is tsbAMEBaj Then
            Grillas(ind).Refinado = 1
            Grillas(ind).Ponderado = 1
            Grillas(ind).RefVista = SAIGView.SiNO.No
        ElseIf sender Is tsbAMEMed Then
            Grillas(ind).Refinado = CV
            Grillas(ind).Ponderado = 3
            Grillas(ind).RefVista = SAIGView.SiNO.No
        ElseIf sender Is tsbAMEAlt Then
            Grillas(ind).Refinado = CV
            Grillas(ind).Ponderado = 3
            Grillas(ind).RefVista = SAIGView.SiNO.Si
        End If

        saigConPLANO_GrillaON(Nothing)
        AnulActGrilla = False
        WinLibre()
    End Sub

    ''' <summary>
    ''' Clicking a label steps its paired combo: the right button moves to the next item and the
    ''' left button to the previous one, wrapping at both ends.
    ''' </summary>
    Private Sub AvanzarCombo(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles tslAmeFile.MouseUp, tslAMEEsc.MouseUp, tslAMEInt.MouseUp, tslAMEMom.MouseUp, tslAMEPal.MouseUp _
    , lbParBus.MouseUp, lbComBUS.MouseUp, lbParFIL.MouseUp, lbOpeFIL.MouseUp, lbTabAna.MouseUp, lbVarAna.MouseUp

        Dim Ind As Integer
        Dim Combo As Object = Nothing

        ' am holds the label being handled, so a re-entrant call for the same sender is ignored
        ' until the step finishes.
        If am Is sender Then Exit Sub
        am = sender

        If sender Is tslAmeFile Then
            Combo = tscAMEFile
        ElseIf sender Is tslAMEEsc Then
            Combo = tscAMEEsc
        ElseIf sender Is tslAMEInt Then
            Combo = tscAMEInt
        ElseIf sender Is tslAMEMom Then
            Combo = tscAMEMom
        ElseIf sender Is tslAMEPal Then
            Combo = tscAMEPal
        ElseIf sender Is lbParBus Then
            Combo = cbParBus
        ElseIf sender Is lbComBUS Then
            Combo = cbComBUS
        ElseIf sender Is lbParFIL Then
            Combo = cbParFIL
        ElseIf sender Is lbOpeFIL Then
            Combo = cbOpeFIL
        ElseIf sender Is lbTabAna Then
            Combo = cbTablasDisp2
        ElseIf sender Is lbVarAna Then
            Combo = cbVarAna
        End If

        If Combo.Items.Count = 0 Or Not Combo.Enabled Then Exit Sub

        Ind = Combo.SelectedIndex

        If e.Button = Windows.Forms.MouseButtons.Right Then
            Ind += 1
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            Ind -= 1
        End If

        ' Wrap example: with 3 items at index 2, a right click gives 3, which becomes 0; at index
        ' 0, a left click gives -1, which becomes 2.
        If Ind > Combo.Items.Count - 1 Then
            Ind = 0
        End If

        If Ind < 0 Then
            Ind = Combo.Items.Count - 1
        End If

        Combo.SelectedIndex = Ind

        am = Nothing

    End Sub

    ''' <summary>
    ''' Fires for any of the four cascade combos. When the apply button is enabled and its Tag is 1,
    ''' the new selection is applied at once.
    ''' </summary>
    Private Sub tscAMEFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles tscAMEFile.SelectedIndexChanged, tscAMEEsc.SelectedIndexChanged, tscAMEInt.SelectedIndexChanged, tscAMEMom.SelectedIndexChanged
        If AnulActGrilla Then Exit Sub
        ActivarBotonAME()
        If tsbAMEAct.Enabled And tsbAMEAct.Tag = 1 Then
            tsbAMEAct_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the scenario list for the grid named in the file combo and reselects that grid's
    ''' current scenario.
    ''' </summary>
    Private Sub tscAMEFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAMEFile.TextChanged, tscAMEFile.SelectedIndexChanged
        Dim i As Integer
        Dim Escen As Integer
        Dim j As Integer
        Dim NOMS() As String
        Dim aa As Single
        Dim tt As Single
        Dim VT As String
        Dim ee As Integer
        Dim XX As Integer = -1
        Dim AnulAGril As Boolean

        AnulAGril = AnulActGrilla
        AnulActGrilla = True

        tscAMEEsc.Items.Clear()
        tscAMEEsc.Text = ""

        For i = 0 To Grillas.Count
            ' The empty-name check stops an empty combo text from matching an unnamed grid.
            If UCase(Grillas(i).Nombre) = UCase(tscAMEFile.Text) And Grillas(i).Nombre <> "" Then
                Exit For
            End If
        Next

        If i > Grillas.Count Then
            AnulActGrilla = AnulAGril
            Exit Sub
        End If

        Escen = Grillas(i).Escenario

        tt = DateAndTime.Timer
        ReDim NOMS(Grillas(i).NumEsc)

        ' Sets the zero-padding width from the scenario count. With NumEsc 99 there are 100
        ' scenarios, Log10 gives 2, and the width is 3, so the labels read 001 to 100.
        aa = Grillas(i).NumEsc + 1
        aa = Math.Log10(aa)
        aa = Fix(aa) + 1
        VT = New String("0"c, CInt(aa))

        Application.DoEvents()
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt26
        WinOcupada()

        For j = 0 To Grillas(i).NumEsc
            ' Real scenario names and width measurements are used only during the first 10
            ' seconds. After that, the remaining entries get a generic resource label plus their
            ' number, so large lists still finish.
            If DateAndTime.Timer - tt < 10 Then
                NOMS(j) = Format(j + 1, VT) & " | " & Grillas(i).NomEscenario(j)
                ee = AnchoTxt(NOMS(j), tscAMEFile.Font)
                If ee > XX Then
                    XX = ee
                End If
            Else
                NOMS(j) = My.Resources.ModPrin.ProyPrinTxt27 & CStr(j + 1)
            End If
        Next

        Application.DoEvents()
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt28
        WinOcupada()

        AgregarDatosList(tscAMEEsc.Items, NOMS)

        ' The dropdown is widened to the widest measured label plus 10 pixels.
        tscAMEEsc.DropDownWidth = XX + 10

        ' The scenario index read before building the list is written back, and it also chooses
        ' the combo's initial selection.
        Grillas(i).Escenario = Escen

        tscAMEEsc.SelectedIndex = Escen
        NOMS = Nothing
        ActivarBotonAME()
        AnulActGrilla = AnulAGril
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt29
        WinLibre()
    End Sub

    ''' <summary>
    ''' Rebuilds the intensity list for the named grid by probing which intensity indices the grid
    ''' accepts.
    ''' </summary>
    Private Sub tscAMEEsc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAMEEsc.TextChanged
        Dim i As Integer
        Dim Inten As Integer
        Dim XX As Integer = -1
        Dim j As Integer
        Dim ee As Integer
        Dim AnulAGril As Boolean

        AnulAGril = AnulActGrilla
        AnulActGrilla = True

        tscAMEInt.Items.Clear()
        tscAMEInt.Text = ""

        If tscAMEFile.Text = "" Then
            Exit Sub
        End If

        For i = 0 To Grillas.Count
            If UCase(Grillas(i).Nombre) = UCase(tscAMEFile.Text) Then
                Exit For
            End If
        Next

        If i > Grillas.Count Then
            AnulActGrilla = AnulAGril
            Exit Sub
        End If

        Inten = Grillas(i).Intensidad
        j = -1

        ' The probe starts at 0 and assigns each index to Intensidad. The first index the grid
        ' does not keep ends the loop, so the number of accepted indices becomes the item count.
        ' The grid's original intensity is restored afterwards.
        Do
            Grillas(i).Intensidad = j + 1
            If Grillas(i).Intensidad <> j + 1 Then Exit Do
            ' Items are shown 1-based: the entry at index k is labelled k+1.
            tscAMEInt.Items.Add(j + 2)
            ee = AnchoTxt(CStr(j + 1), tscAMEInt.Font)
            If ee > XX Then
                XX = ee
            End If
            j += 1
        Loop

        tscAMEInt.DropDownWidth = XX + 10
        Grillas(i).Intensidad = Inten
        tscAMEInt.SelectedIndex = Inten
        ActivarBotonAME()
        AnulActGrilla = AnulAGril
    End Sub

    ''' <summary>
    ''' Fills the moment list with labels 1 to NumMom+1 for the named grid and reselects its current
    ''' moment.
    ''' </summary>
    Private Sub tscAMEInt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAMEInt.TextChanged
        Dim i As Integer
        Dim Momen As Integer
        Dim XX As Integer = -1
        Dim j As Integer
        Dim NewItem() As String
        Dim ee As Integer
        Dim AnulAGril As Boolean

        tscAMEMom.Items.Clear()
        tscAMEMom.Text = ""

        If tscAMEEsc.Text = "" Then
            Exit Sub
        End If

        AnulAGril = AnulActGrilla
        AnulActGrilla = True

        For i = 0 To Grillas.Count
            If UCase(Grillas(i).Nombre) = UCase(tscAMEFile.Text) Then
                Exit For
            End If
        Next

        If i > Grillas.Count Then
            AnulActGrilla = AnulAGril
            Exit Sub
        End If

        Momen = Grillas(i).Momento

        ReDim NewItem(Grillas(i).NumMom)
        For j = 0 To Grillas(i).NumMom
            NewItem(j) = CStr(j + 1)
            ee = AnchoTxt(NewItem(j), tscAMEMom.Font)
            If ee > XX Then
                XX = ee
            End If
        Next
        tscAMEMom.Items.AddRange(NewItem)
        tscAMEMom.DropDownWidth = XX + 10
        tscAMEMom.SelectedIndex = Momen
        ActivarBotonAME()
        AnulActGrilla = AnulAGril
    End Sub

    ''' <summary>
    ''' Moment changes only refresh the apply button; the moment is the end of the cascade.
    ''' </summary>
    Private Sub tscAMEMom_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAMEMom.TextChanged
        ActivarBotonAME()
    End Sub

    ''' <summary>
    ''' Opens the calculation setup dialog on sheet 4 with the current grid, scenario, intensity and
    ''' moment preselected. The project must be saved and its file must exist.
    ''' </summary>
    Private Sub tsbExpEsc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExpEsc.Click
        Dim NumErr As Integer = 0
        Dim Mens As String = ""
        Dim Conf As frmConfCAL

        CrearArbolProyACT()

        ' Errors are numbered as they are found and shown together in one message.
        If Proyecto.Archivo = "" Then
            NumErr += 1
            Mens &= vbCrLf & "[" & NumErr & My.Resources.ModPrin.ProyPrinTxt56
        ElseIf Not My.Computer.FileSystem.FileExists(Proyecto.Archivo) Then
            NumErr += 1
            Mens &= vbCrLf & "[" & NumErr & My.Resources.ModPrin.ProyPrinTxt57
        End If

        If NumErr > 0 Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt58 & vbCrLf & Mens, 65), MsgBoxStyle.Critical)
            Exit Sub
        End If

        Conf = New frmConfCAL
        Conf.ContHOJA = 4
        ' The dialog's load routine is run directly, before the four selections are copied into
        ' its lists.
        Conf.ConfCALCAPRA_Load(Nothing, Nothing)
        Conf.cbAmeDisp.SelectedIndex = tscAMEFile.SelectedIndex
        Conf.lbEscAMEs.SelectedIndex = tscAMEEsc.SelectedIndex
        Conf.lbEscIntAMEs.SelectedIndex = tscAMEInt.SelectedIndex
        Conf.lbEscMomAMEs.SelectedIndex = tscAMEMom.SelectedIndex
        Conf.ShowDialog(Me)
        WinLibre()
    End Sub

    ''' <summary>
    ''' Starts the external AMEXploit program from the application folder, or reports it missing.
    ''' </summary>
    Private Sub tsbAMEEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAMEEdit.Click
        Dim Dir As String
        Dim MyCurDir As String

        Dir = DIR_APP & "\AMEXploit.exe"

        If Not My.Computer.FileSystem.FileExists(Dir) Then
            MsgBox(FormatStr(My.Resources.ModPrin.PrinApliAME, 50), MsgBoxStyle.Critical)
            Exit Sub
        End If

        Try
            MyCurDir = CurDir()
            ' The working directory is switched to the application folder only for the Shell call
            ' and restored afterwards.
            ChDir(DIR_APP)
            Shell(Dir, AppWinStyle.NormalFocus)
            ChDir(MyCurDir)
        Catch ex As Exception
            MsgBox(FormatStr(ex.Message, 50), MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the combo selection to a grid: the grid named in the file combo, or the active grid
    ''' when that combo is empty.
    ''' </summary>
    Private Sub tsbAMEAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAMEAct.Click
        Dim Mapear As Boolean
        Dim Grill As Grilla = Nothing
        Dim i As Integer

        Grill = saigConPLANO.GrillaActiva
        If UCase(tscAMEFile.Text) <> "" Then
            For i = 0 To Grillas.Count
                If UCase(Grillas(i).Nombre) = UCase(tscAMEFile.Text) Then Exit For
            Next
            If i > Grillas.Count Then
                EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt30
                Exit Sub
            End If
            Grill = Grillas(i)
        End If

        If Grill Is Nothing Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt30
            Exit Sub
        End If
        'Esta grilla ya está visible
        Mapear = (Grill Is saigConPLANO.GrillaActiva)
        Mapear = Mapear And Grill.Escenario = tscAMEEsc.SelectedIndex
        Mapear = Mapear And Grill.Intensidad = tscAMEInt.SelectedIndex
        Mapear = Mapear And Grill.Momento = tscAMEMom.SelectedIndex
        Mapear = Mapear And CBool(Grill.Visible)

        If Mapear Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt31
            Exit Sub
        End If

        ' Raised while the grid indices are changed, so combo events raised during the redraw do
        ' not trigger a second apply.
        AnulActGrilla = True

        Grill.Escenario = tscAMEEsc.SelectedIndex
        Grill.Intensidad = tscAMEInt.SelectedIndex
        Grill.Momento = tscAMEMom.SelectedIndex
        Grill.AplicarCambios()

        EstimarEscala()

        If Not CBool(Grill.Visible) Then
            Grill.Visible = True
        End If

        Redibujar(True, True, True)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt32
        RedibujarArbol()

        AnulActGrilla = False
    End Sub

    ''' <summary>
    ''' Changing the palette-range mode recomputes the range, and the map is redrawn unless mode 0
    ''' is selected.
    ''' </summary>
    Private Sub tscAMEPal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscAMEPal.SelectedIndexChanged
        If saigConPLANO.GrillaActiva Is Nothing Then Exit Sub
        If AnulActGrilla Then Exit Sub
        Application.DoEvents()
        WinOcupada()
        EstimarEscala()
        If tscAMEPal.SelectedIndex <> 0 And AnulActGrilla = False Then _
            Redibujar(True, True, True)
        WinLibre()
    End Sub

    ''' <summary>
    ''' Sets the end points of the active grid's palette from the range mode combo. Mode 1 uses
    ''' LMinZ and LMaxZ, mode 2 uses MinDatos and MaxDatos, and mode 0 or no selection leaves the
    ''' palette unchanged.
    ''' </summary>
    Public Sub EstimarEscala()
        Dim ind As Integer
        Dim Rango() As Single
        Dim BOOL As Boolean

        If saigConPLANO.GrillaActiva Is Nothing Then Exit Sub
        If tscAMEPal.SelectedIndex <= 0 Then Exit Sub

        Rango = saigConPLANO.GrillaActiva.Paleta.Rangos
        ' The recalculation is skipped when the palette ends already match the chosen bounds.
        BOOL = saigConPLANO.GrillaActiva.LMaxZ = Rango(UBound(Rango))
        BOOL = BOOL And saigConPLANO.GrillaActiva.LMinZ = Rango(0)
        If BOOL And tscAMEPal.SelectedIndex = 1 Then Exit Sub

        BOOL = saigConPLANO.GrillaActiva.MaxDatos = Rango(UBound(Rango))
        BOOL = BOOL And saigConPLANO.GrillaActiva.MinDatos = Rango(0)
        If BOOL And tscAMEPal.SelectedIndex = 2 Then Exit Sub

        If tscAMEPal.SelectedIndex = 2 Then
            saigConPLANO.GrillaActiva.Paleta.Rangos(saigConPLANO.GrillaActiva.Paleta.TotalRangos - 1) = saigConPLANO.GrillaActiva.MaxDatos
            saigConPLANO.GrillaActiva.Paleta.Rangos(0) = saigConPLANO.GrillaActiva.MinDatos

        ElseIf tscAMEPal.SelectedIndex = 1 Then
            saigConPLANO.GrillaActiva.Paleta.Rangos(saigConPLANO.GrillaActiva.Paleta.TotalRangos - 1) = saigConPLANO.GrillaActiva.LMaxZ
            saigConPLANO.GrillaActiva.Paleta.Rangos(0) = saigConPLANO.GrillaActiva.LMinZ

        End If

        ' Expandir_Rango is assigned while GenEvento is False, and Recalcular is then called once
        ' explicitly.
        saigConPLANO.GrillaActiva.Paleta.GenEvento = False
        saigConPLANO.GrillaActiva.Paleta.Expandir_Rango = TipoPaleta.RangCom
        saigConPLANO.GrillaActiva.Paleta.GenEvento = True
        saigConPLANO.GrillaActiva.Recalcular()

    End Sub

    ''' <summary>
    ''' Steps the scenario, intensity and moment combos like an odometer, forward or backward. The
    ''' moment changes first, and a wrap carries into the next combo.
    ''' </summary>
    Private Sub tsbAMESig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbAMEAnt.Click, tsbAMESig.Click
        Dim Seleccion(2) As Integer
        Dim Ind As Integer
        Dim Mov As Integer = -1
        Dim Combo(2) As ToolStripComboBox
        Dim Grill As Grilla = Nothing

        Grill = saigConPLANO.GrillaActiva

        tsVisualAME.Enabled = False

        If sender Is tsbAMESig Then Mov = 1
        AnulActGrilla = True

        Combo(0) = tscAMEMom
        Combo(1) = tscAMEInt
        Combo(2) = tscAMEEsc

        For i As Integer = 0 To 2
            Seleccion(i) = Combo(i).SelectedIndex
        Next

        ' Stepping stops at the first combo that does not wrap. Example going forward: a moment at
        ' its last index wraps to 0 and the intensity advances by one. If the intensity also
        ' wraps, the scenario advances.
        For i As Integer = 0 To 2
            Ind = Combo(i).SelectedIndex + Mov
            If Ind > Combo(i).Items.Count - 1 Then
                Seleccion(i) = 0
            ElseIf Ind < 0 Then
                Seleccion(i) = Combo(i).Items.Count - 1
            Else
                Seleccion(i) = Ind
                Exit For
            End If
        Next

        AnulActGrilla = True
        ' Indices are set from scenario down to moment, because changing the scenario rebuilds the
        ' intensity list and changing the intensity rebuilds the moment list before their indices
        ' are assigned.
        For i As Integer = 2 To 0 Step -1
            Combo(i).SelectedIndex = Seleccion(i)
        Next
        AnulActGrilla = False
        tsbAMEAct_Click(Nothing, Nothing)
        ActivarBotonAME()
        tsVisualAME.Enabled = True

        EstimarEscala()

        WinLibre()
    End Sub

#End Region

#End Region

#Region "SAIG"

#Region "SAIGCON"

    ''' <summary>
    ''' Syncs the toolbar with the view's current tool. All tool buttons are cleared first, then
    ''' only the matching one is checked. Graphic mode stays checked for every tool except
    ''' information mode.
    ''' </summary>
    Public Sub saigConPLANO_CambioHerramienta() Handles saigConPLANO.CambioHerramienta
        tsbModoGraf.Checked = True
        tsbModoInf.Checked = False

        tsbZoomDina.Checked = False
        tsbZoomWIN.Checked = False
        tsbZoomEXT.Checked = False
        tsbMovWIN.Checked = False
        tsbMedir.Checked = False

        Select Case saigConPLANO.Herramienta
        Case Comandos.Maneje
            tsbMovWIN.Checked = True
        Case Comandos.Inform
            tsbModoInf.Checked = True
            tsbModoGraf.Checked = False
        Case Comandos.Zoomdn
            tsbZoomDina.Checked = True
        Case Comandos.ZoomWin
            tsbZoomWIN.Checked = True
        Case Comandos.Medirn
            tsbMedir.Checked = True
        End Select

        saigConPLANO.ActivarPunto = False

        WinLibre()
    End Sub

    ''' <summary>
    ''' Any change in layer visibility refreshes the map view.
    ''' </summary>
    Private Sub saigConPLANO_CapaVisible(ByRef CapaOrigen As SAIG.SAIGView.Capa) Handles saigConPLANO.CapaVisible
        Actual_PLANO()
    End Sub

#End Region

#End Region

#End Region

End Class
