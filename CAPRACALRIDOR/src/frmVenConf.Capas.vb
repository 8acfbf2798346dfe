' Handles the layer, threat-grid and palette pages of the configuration window. The Configurar
' routines copy the properties of CapaEdit or GrillaEdit into the controls. The Aplicar routines
' read the controls back and write only the values that differ; when anything changed, they redraw
' the map, reload the page from the object and refresh FrmPrin's tree. VerficarPaleta gates both
' apply routines: it normalizes the palette and scale boxes with ValNum and rejects inconsistent
' ranges, leaving a message in lbMensaje. Redrawing of saigConPLANO is switched off while an apply
' writes its values and switched back on before the final redraw.
Option Explicit On
Imports WELTEZO_Capa.basGeneral
Imports WELTEZO_Amenaza.modAmenaza
Imports SAIG.SAIGView

Partial Public Class frmVenConf
    Inherits System.Windows.Forms.Form

#Region "DECLARACION DE ATRIBUTOS"

#End Region


    ''' <summary>
    ''' Lets the user pick the vulnerability file for the grid through FrmPrin's shared open dialog;
    ''' the chosen path only lands in tbAmeVul and is stored later by AplicarGRILLA.
    ''' </summary>
    Private Sub btAmeVulBus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAmeVulBus.Click
        ' Starts in the folder of the last file opened with this dialog, or in the FunVun folder
        ' under the application directory when none was opened yet.
        If FrmPrin.ofdOpenFile.FileName <> "" Then
            FrmPrin.ofdOpenFile.InitialDirectory = NombreDIR(FrmPrin.ofdOpenFile.FileName)
        Else
            FrmPrin.ofdOpenFile.InitialDirectory = DIR_APP & "\FunVun"
        End If

        ' The dialog is shared with other callers, so every option is reset here rather than
        ' relying on what a previous use left behind.
        FrmPrin.ofdOpenFile.FileName = ""
        FrmPrin.ofdOpenFile.Multiselect = False
        FrmPrin.ofdOpenFile.Title = My.Resources.ModVentanas.VenConfTxt5
        FrmPrin.ofdOpenFile.Filter = My.Resources.ModVentanas.VenConfTxt6
        FrmPrin.ofdOpenFile.CheckFileExists = True
        FrmPrin.ofdOpenFile.CheckPathExists = True
        FrmPrin.ofdOpenFile.AddExtension = True
        If FrmPrin.ofdOpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tbAmeVul.Text = FrmPrin.ofdOpenFile.FileName
        End If
    End Sub

    ''' <summary>
    ''' Reentrancy flag for the handler below: setting SelectedIndex on the other combo raises this
    ''' same event again, and without the flag that nested call would reset the first combo back to
    ''' 0.
    ''' </summary>
    Private bx As Boolean
    ''' <summary>
    ''' Border and fill field selections are kept mutually exclusive: choosing a field in one combo
    ''' resets the other to index 0, the "no field" entry. The other combos only pass through the
    ''' guards.
    ''' </summary>
    Private Sub cbShpBorde_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShpBorde.SelectedIndexChanged, cbShpFondo.SelectedIndexChanged, cbShpPosX.SelectedIndexChanged, cbShpPosY.SelectedIndexChanged, cbShpEsc.SelectedIndexChanged, cbShpTexto.SelectedIndexChanged
        If Me.AnulSel Then Exit Sub
        If bx Then Exit Sub

        bx = True

        If sender Is cbShpBorde Then cbShpFondo.SelectedIndex = 0
        If sender Is cbShpFondo Then cbShpBorde.SelectedIndex = 0

        bx = False
    End Sub

#Region "PROCEDIMIENTOS CAPAS"

    ''' <summary>
    ''' EnEdicion blocks re-entry, so the nested calls made here (btShpActCam_Click,
    ''' ConfigurarPALETA, ConfigurarESCALA) and the AplicarCAPA path that calls back into this
    ''' routine do not reload the page twice.
    ''' </summary>
    Private Sub ConfigurarCAPA()
        If Me.EnEdicion = True Then Exit Sub

        Me.EnEdicion = True

        gbPropCAPAS.Text = My.Resources.ModVentanas.VenConfTxt7 & " [" & SAIG.modManFiles.NomDirCorto(CapaEdit.Nombre, 25) & "]"
        tbShpNomFil.Text = ""
        tbShpTipo.Text = ""
        tbShpNumEnt.Text = ""

        ' Without an associated shapefile the file, type and entity-count boxes stay empty.
        If Not IsNothing(CapaEdit.ShapeAsoc) Then
            tbShpNomFil.Text = CapaEdit.ShapeAsoc.Archivo
            tbShpTipo.Text = CapaEdit.ShapeAsoc.TipoGlobal.ToString
            tbShpNumEnt.Text = CapaEdit.CapPoliLineas.Count + CapaEdit.CapCirculos.Count + 2
        End If

        ' Bounds are shown as "X;Y" with four decimals, e.g. LMaxX 512.3 and LMaxY 80 give
        ' "512.3000;80.0000".
        lbShpLimSup.Text = Format(CapaEdit.LMaxX, "0.0000") & ";" & Format(CapaEdit.LMaxY, "0.0000")
        lbShpLimInf.Text = Format(CapaEdit.LMinX, "0.0000") & ";" & Format(CapaEdit.LMinY, "0.0000")

        cbShpTipExpo.Checked = CapaEdit.Infraestructura
        cbShpIncVis.Checked = CapaEdit.Visible

        btShpFuen.Font = CapaEdit.Fuente
        btShpFuen.ForeColor = CapaEdit.TextoColor
        btShpFondo.BackColor = CapaEdit.Relleno
        btShpLinea.BackColor = CapaEdit.Color
        ' Transparency is stored as a fraction and shown on a 0–100 slider: 0.35 becomes 35;
        ' AplicarCAPA divides by 100 again.
        tbShpTrans.Value = CapaEdit.Transparencia * 100
        tbShpEspLin.Value = CapaEdit.Ancho
        ' The scale is shown multiplied by 1000 (EscalaGlo 2.5 gives 2500); the maximum is raised
        ' first because assigning a Value above Maximum throws.
        If CapaEdit.EscalaGlo * 1000 > tbShpEsc.Maximum Then tbShpEsc.Maximum = CapaEdit.EscalaGlo * 1000
        tbShpEsc.Value = CapaEdit.EscalaGlo * 1000

        cbShpIncAer.Checked = CapaEdit.Aerea
        tbShpNom.Text = CapaEdit.Nombre
        tbShpDes.Text = CapaEdit.Descripcion
        tbShpIma.Text = CapaEdit.Fotos
        ' The previous preview bitmap is disposed before being replaced.
        If pbShpImaVisPrev.Image IsNot Nothing Then pbShpImaVisPrev.Image.Dispose()
        If tbShpIma.Text = "" Then
            pbShpImaVisPrev.Image = Nothing
        Else
            If My.Computer.FileSystem.FileExists(tbShpIma.Text) Then
                ' Image.FromFile keeps the file open until the image is disposed, so a Bitmap copy
                ' is kept instead and the original is released by the Using block.
                Using imgArchivo As Image = Image.FromFile(tbShpIma.Text)
                    pbShpImaVisPrev.Image = New Bitmap(imgArchivo)
                End Using
            Else
                pbShpImaVisPrev.Image = Nothing
            End If
        End If
        cbShpBusInf.Checked = CapaEdit.Seleccionable
        cbShpVerTab.Checked = CapaEdit.VerTabla

        ' The palette-visibility checkbox is enabled only when the layer has a border or fill
        ' field associated.
        If CapaEdit.BordeAsoc <> "" Or CapaEdit.FondoAsoc <> "" Then
            cbShpVisPal.Enabled = True
        Else
            cbShpVisPal.Enabled = False
        End If

        ' Runs the update handler directly with Nothing for sender and e while EnEdicion is still
        ' set.
        btShpActCam_Click(Nothing, Nothing)
        cbShpBorFon.Checked = CapaEdit.BordeFondo
        cbShpVerID.Checked = CapaEdit.Dibujar_ID

        ConfigurarPALETA()
        ConfigurarESCALA()

        EnEdicion = False
    End Sub

    Private Sub AplicarCAPA()
        Dim DESCUB As Boolean
        Dim cambio As Boolean = False
        Dim CambDesPal As Boolean

        ' The palette is validated only when the layer's colour palette is visible; on failure
        ' VerficarPaleta has already set the message, and nothing has been changed yet.
        If CapaEdit.PalCOLOR.Visible Then
            If VerficarPaleta() = False Then
                Beep()
                Exit Sub
            End If
        End If

        ' Redrawing stays off while properties are written; every exit after this point has to
        ' switch it back on, as the empty-name branch does.
        FrmPrin.saigConPLANO.HabilitarRedibujado = False

        If tbShpNom.Text = "" Then
            FrmPrin.saigConPLANO.HabilitarRedibujado = True
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt8
            Beep()
            Exit Sub
        End If

        'CAMBIO DE VISIBILIDAD
        If CapaEdit.Visible <> CInt(cbShpIncVis.Checked) Then
            CapaEdit.Visible = cbShpIncVis.Checked
            cambio = True
        End If

        'CAMBIO DE CAPA AEREA
        If CapaEdit.Aerea <> CInt(cbShpIncAer.Checked) Then
            CapaEdit.Aerea = cbShpIncAer.Checked
            cambio = True
        End If

        'CAMBIO DE FUENTE
        If CapaEdit.Fuente IsNot btShpFuen.Font Then
            CapaEdit.Fuente = btShpFuen.Font
            cambio = True
        End If

        'CAMBIO EN EL COLOR DEL TEXTO
        If CapaEdit.TextoColor <> btShpFuen.ForeColor Then
            CapaEdit.TextoColor = btShpFuen.ForeColor
            cambio = True
        End If

        'CAMBIO EN EL COLOR DE RELLENO
        If CapaEdit.Relleno <> btShpFondo.BackColor Then
            CapaEdit.Relleno = btShpFondo.BackColor
            cambio = True
        End If

        'CAMBIO EN EL COLOR DEL BORDE
        If CapaEdit.Color <> btShpLinea.BackColor Then
            CapaEdit.Color = btShpLinea.BackColor
            cambio = True
        End If

        'CAMBIO EN EL NIVEL DE TRANSPARENCIA
        If CapaEdit.Transparencia <> tbShpTrans.Value / 100 Then
            CapaEdit.Transparencia = tbShpTrans.Value / 100
            cambio = True
        End If

        'CAMBIO EN EL TAMAÑO DEL TRAZO
        If CapaEdit.Ancho <> tbShpEspLin.Value Then
            CapaEdit.Ancho = tbShpEspLin.Value
            cambio = True
        End If

        'CAMBIO EN LA ESCALA DE VISIBILIDAD
        If Fix(CapaEdit.EscalaGlo * 1000) <> tbShpEsc.Value Then
            CapaEdit.EscalaGlo = tbShpEsc.Value / 1000
            cambio = True
        End If

        'NOMBRE
        If CapaEdit.Nombre <> tbShpNom.Text Then
            CapaEdit.Nombre = tbShpNom.Text
            cambio = True
        End If

        'DESCRIPCION
        If CapaEdit.Descripcion <> tbShpDes.Text Then
            CapaEdit.Descripcion = tbShpDes.Text
            cambio = True
        End If

        'IMAGENES
        If CapaEdit.Fotos <> tbShpIma.Text Then
            CapaEdit.Fotos = tbShpIma.Text
            cambio = True
        End If

        'SELECCIONABLE
        If CapaEdit.Seleccionable <> CInt(cbShpBusInf.Checked) Then
            CapaEdit.Seleccionable = cbShpBusInf.Checked
            cambio = True
        End If

        'VER EN LA TABLA
        If CapaEdit.VerTabla <> CInt(cbShpVerTab.Checked) Then
            CapaEdit.VerTabla = cbShpVerTab.Checked
            cambio = True
            ' Changing table visibility refreshes the plan right away, before the rest of the
            ' properties are applied.
            FrmPrin.Actual_PLANO()
        End If

        'VER ETIQUETA ID
        If CapaEdit.Dibujar_ID <> CInt(cbShpVerID.Checked) Then
            CapaEdit.Dibujar_ID = cbShpVerID.Checked
            cambio = True
        End If

        '-------------------------------------------------
        'LISTAS DE SELECCION
        '-------------------------------------------------

        Dim Pos As Integer
        ' Index 0 of each of the six combos means "no field" and is stored as an empty string; any
        ' other index stores the field name shown.
        Dim DescComb As String

        ' The combo position decides the target property: 0 BordeAsoc, 1 FondoAsoc, 2 CenXAsoc, 3
        ' CenYAsoc, 4 EscalaAsoc, 5 TextoAsoc.
        For Pos = 0 To 5
            If CombDatos(Pos).SelectedIndex = 0 Then
                DescComb = ""
            Else
                DescComb = CombDatos(Pos).Text
            End If

            'SEGUN LA POSICION DE LA LISTA DE LOS COMBOS
            Select Case Pos
                Case 0 'LISTA DE VALORES DE COLOR DE FONDO
                    If CapaEdit.BordeAsoc <> DescComb Then
                        CapaEdit.BordeAsoc = DescComb
                        CambDesPal = True
                        tbShpDesPal.Text = CapaEdit.PalCOLOR.Descripcion
                    End If
                Case 1 'LISTA DE VALORES DE COLOR DE BORDE
                    If CapaEdit.FondoAsoc <> DescComb Then
                        CapaEdit.FondoAsoc = DescComb
                        CambDesPal = True
                        tbShpDesPal.Text = CapaEdit.PalCOLOR.Descripcion
                    End If
                Case 2 'LISTA DE VALORES DE EJE X PARA ETIQUETA
                    If CapaEdit.CenXAsoc <> DescComb Then
                        CapaEdit.CenXAsoc = DescComb
                        CambDesPal = True
                        tbShpDesPal.Text = CapaEdit.PalCOLOR.Descripcion
                    End If
                Case 3 'LISTA DE VALORES DE EJE Y PARA ETIQUETA
                    If CapaEdit.CenYAsoc <> DescComb Then
                        CapaEdit.CenYAsoc = DescComb
                        CambDesPal = True
                        tbShpDesPal.Text = CapaEdit.PalCOLOR.Descripcion
                    End If
                Case 4 'LISTA DE VALORES DE TAMAÑO DE ETIQUETA
                    If CapaEdit.EscalaAsoc <> DescComb Then
                        CapaEdit.EscalaAsoc = DescComb
                        CambDesPal = True
                        ' The size field feeds the scale palette, so its description box is
                        ' refreshed instead of the colour palette's.
                        tbEscDes.Text = CapaEdit.PalESCALA.Descripcion
                    End If
                Case 5 'LISTA DE VALORES TEXTUAL PARA ETIQUETA
                    If CapaEdit.TextoAsoc <> DescComb Then
                        CapaEdit.TextoAsoc = DescComb
                        CambDesPal = True
                        tbShpDesPal.Text = CapaEdit.PalCOLOR.Descripcion
                    End If
            End Select

        Next Pos
        '-------------------------------------------------
        Dim camb As Boolean

        ' AplicarPALETA reports whether the palette changed; that result is merged with the
        ' property and field changes below to decide on a redraw.
        camb = AplicarPALETA()
        AplicarESCALA()

        If CapaEdit.BordeFondo <> CInt(cbShpBorFon.Checked) Then
            CapaEdit.BordeFondo = cbShpBorFon.Checked
            cambio = True
        End If

        DESCUB = cambio Or camb Or CambDesPal
        'SI HAY CAMBIOS EN LA CAPA
        FrmPrin.saigConPLANO.HabilitarRedibujado = True
        ' After a change the map is redrawn and the page is reloaded from CapaEdit, so the
        ' controls show what was actually stored.
        If DESCUB Then
            Redibujar(True, True, True)
            ConfigurarCAPA()
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt9
            FrmPrin.RedibujarArbol()
        Else
            'SINO
            Me.lbMensaje.Text = ""
        End If
    End Sub

#End Region

#Region "PROCEDIMIENTOS GRILLAS"

    ''' <summary>
    ''' Unlike ConfigurarCAPA, this routine has no EnEdicion guard.
    ''' </summary>
    Private Sub ConfigurarGRILLA()
        gbPropGrillas.Text = My.Resources.ModVentanas.VenConfTxt10 & " [" & SAIG.modManFiles.NomDirCorto(GrillaEdit.Nombre, 25) & "]"
        tbAmeNomFil.Text = GrillaEdit.Archivo
        tbAmeTipo.Text = GrillaEdit.TipoAmenaza
        ' Shows NumEsc plus one.
        tbAmeNumEsc.Text = GrillaEdit.NumEsc + 1
        tbAmeVul.Text = GrillaEdit.Vulnerabilidad
        lbAmeLimSup.Text = Format(GrillaEdit.LMaxX, "0.0000") & ";" & Format(GrillaEdit.LMaxY, "0.0000")
        lbAmeLimInf.Text = Format(GrillaEdit.LMinX, "0.0000") & ";" & Format(GrillaEdit.LMinY, "0.0000")
        tbAMEEsp.Value = GrillaEdit.Espesor
        tbAMEPaso.Text = GrillaEdit.Paso
        btAMEBorde.BackColor = GrillaEdit.Color
        btAMETexto.BackColor = GrillaEdit.ColTexto
        tbAMEFrec.Text = GrillaEdit.Frecuencia
        btAMEFuen.Font = GrillaEdit.Textos
        tbAmeNom.Text = GrillaEdit.Nombre
        tbAmeDesc.Text = GrillaEdit.Descripcion

        ' Maps the grid's refinement settings to the three-step quality slider: 1 when Refinado
        ' and Ponderado are both 1 and RefVista is No, 3 when RefVista is -1, 2 otherwise.
        If GrillaEdit.Refinado = 1 And GrillaEdit.Ponderado = 1 And GrillaEdit.RefVista = SAIGView.SiNO.No Then
            tbAMECalVis.Value = 1
        ElseIf GrillaEdit.RefVista = -1 Then
            tbAMECalVis.Value = 3
        Else
            tbAMECalVis.Value = 2
        End If

        ' The initial slider position is saved so AplicarGRILLA can tell whether the user moved
        ' it.
        ConVisGri = tbAMECalVis.Value

        cbAMEVis.Checked = GrillaEdit.Visible
        cbShpVisPal.Enabled = True
        ConfigurarPALETA()
    End Sub

    ''' <summary>
    ''' Both checks run before redrawing is disabled, so their early exits leave the plan untouched.
    ''' </summary>
    Private Sub AplicarGRILLA()
        Dim cambio As Boolean = False
        If Me.VerficarPaleta() = False Then
            Beep()
            Exit Sub
        End If
        If Not IsNumeric(tbAMEPaso.Text) Then
            Beep()
            Exit Sub
        End If
        FrmPrin.saigConPLANO.HabilitarRedibujado = False
        If GrillaEdit.Vulnerabilidad <> tbAmeVul.Text Then
            cambio = True
            GrillaEdit.Vulnerabilidad = tbAmeVul.Text
        End If

        If GrillaEdit.Espesor <> tbAMEEsp.Value Then
            cambio = True
            GrillaEdit.Espesor = tbAMEEsp.Value
        End If

        ' Paso is compared as Double but stored as Single; the IsNumeric check above guarantees
        ' the conversion succeeds.
        If GrillaEdit.Paso <> CDbl(tbAMEPaso.Text) Then
            cambio = True
            GrillaEdit.Paso = CSng(tbAMEPaso.Text)
        End If

        If GrillaEdit.Color <> btAMEBorde.BackColor Then
            cambio = True
            GrillaEdit.Color = btAMEBorde.BackColor
        End If

        If GrillaEdit.ColTexto <> btAMETexto.BackColor Then
            cambio = True
            GrillaEdit.ColTexto = btAMETexto.BackColor
        End If

        If GrillaEdit.Textos IsNot btAMEFuen.Font Then
            cambio = True
            GrillaEdit.Textos = btAMEFuen.Font
        End If

        If GrillaEdit.Descripcion <> tbAmeDesc.Text Then
            cambio = True
            GrillaEdit.Descripcion = tbAmeDesc.Text
        End If

        If CInt(cbAMEVis.Checked) <> GrillaEdit.Visible Then
            cambio = True
            GrillaEdit.Visible = cbAMEVis.Checked
        End If

        ' A new quality level is applied by calling FrmPrin.ResolucionAME with the matching
        ' toolbar button as sender; this path does not set cambio.
        If ConVisGri <> tbAMECalVis.Value Then
            Select Case tbAMECalVis.Value
                Case 1
                    FrmPrin.ResolucionAME(FrmPrin.tsbAMEBaj, Nothing)
                Case 2
                    FrmPrin.ResolucionAME(FrmPrin.tsbAMEMed, Nothing)
                Case 3
                    FrmPrin.ResolucionAME(FrmPrin.tsbAMEAlt, Nothing)
            End Select
        End If

        ' VB's Or does not short-circuit, so AplicarPALETA runs even when cambio is already True.
        cambio = cambio Or AplicarPALETA()
        FrmPrin.saigConPLANO.HabilitarRedibujado = True

        If cambio Then
            Redibujar(True, True, True)
            ConfigurarGRILLA()
            FrmPrin.RedibujarArbol()
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt11
        Else
            Me.lbMensaje.Text = ""
        End If

    End Sub

#End Region

#Region "PROCEDIMIENTOS PALETAS"

    ''' <summary>
    ''' Besides validating, this rewrites each checked text box with its ValNum result. Disabled
    ''' range boxes skip the ordering tests, and the scale tests run only when gbEscCon2 is enabled
    ''' and the layer's scale palette is visible.
    ''' </summary>
    Private Function VerficarPaleta() As Boolean

        tbShpRanPal.Text = ValNum(tbShpRanPal.Text)

        ' The palette must have between 3 and 255 ranges inclusive.
        If ValNum(tbShpRanPal.Text) < 3 Or ValNum(tbShpRanPal.Text) > 255 Then
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt12

            Return False
        End If

        tbShpMaxRanPal.Text = ValNum(tbShpMaxRanPal.Text)
        tbShpMedRanPal.Text = ValNum(tbShpMedRanPal.Text)
        tbShpMinRanPal.Text = ValNum(tbShpMinRanPal.Text)

        ' Each pair of enabled limits must be strictly ordered, Max > Med > Min; equal values are
        ' rejected too.
        If tbShpMaxRanPal.Enabled And tbShpMedRanPal.Enabled Then
            If ValNum(tbShpMaxRanPal.Text) < ValNum(tbShpMedRanPal.Text) Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt13

                Return False
            End If

            If ValNum(tbShpMaxRanPal.Text) = ValNum(tbShpMedRanPal.Text) Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt14

                Return False
            End If

        End If

        If tbShpMedRanPal.Enabled And tbShpMinRanPal.Enabled Then
            If ValNum(tbShpMedRanPal.Text) <= ValNum(tbShpMinRanPal.Text) Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt15

                Return False
            End If
        End If

        If tbShpMaxRanPal.Enabled And tbShpMinRanPal.Enabled Then
            If ValNum(tbShpMaxRanPal.Text) <= ValNum(tbShpMinRanPal.Text) Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt16

                Return False
            End If
        End If

        Dim cont As Integer

        ' Each enabled box adds CInt(True) = -1. Only Max enabled gives -1, which is rejected. Max
        ' and Min enabled give -2 with Med disabled, which passes. Max and Med enabled give -2
        ' with Med enabled, which is rejected. None enabled gives 0, and all three give -3; both
        ' pass these checks.
        cont = CInt(tbShpMaxRanPal.Enabled) + CInt(tbShpMedRanPal.Enabled) + CInt(tbShpMinRanPal.Enabled)

        If cont = -1 Then
            Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt17

            Return False
        End If

        If cont = -2 Then
            If tbShpMedRanPal.Enabled Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt18

                Return False
            End If
        End If

        Dim TieneESC As Boolean = False
        ' When CapaEdit is Nothing, TieneESC stays False and the scale checks are skipped.
        If Not IsNothing(Me.CapaEdit) Then TieneESC = Me.CapaEdit.PalESCALA.Visible

        If Me.gbEscCon2.Enabled And TieneESC Then
            tbEscTotRan.Text = ValNum(tbEscTotRan.Text)

            ' The normalized text is compared with the number 2, so at least two scale ranges are
            ' required.
            If tbEscTotRan.Text < 2 Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt19

                Return False
            End If

            tbEscMax.Text = ValNum(tbEscMax.Text)
            tbEscMin.Text = ValNum(tbEscMin.Text)

            If ValNum(tbEscMax.Text) < ValNum(tbEscMin.Text) Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt20

                Return False
            End If

            ' After normalization the two texts are equal exactly when the values match, so a
            ' zero-width scale range is rejected.
            If tbEscMax.Text = tbEscMin.Text Then
                Me.lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt21

                Return False
            End If
        End If

        Return True
    End Function

#End Region

End Class
