' Drives the configuration window for the object being edited: on load it picks the help file by
' culture, overlays the grid panel on the layer panel, fills the six-entry CombDatos array and
' then calls ConfVentana, which shows the layer or grid panel according to ObjEdit.Tipo and sets
' the shared CapaEdit, GrillaEdit, PalEdit and PalEsc. The remaining handlers edit colors, fonts,
' trackbars, palette range boxes and a background image, and most of them redraw the preview
' through RedFondoDibPrev. CombDatos must be filled before anything that repopulates the combos
' runs, which is why Load assigns it before ConfVentana.
Imports SAIG.SAIGView
Imports WELTEZO_GIS.SIGForm
Imports WELTEZO_GIS.clsFileHandler
Imports WELTEZO_GIS.GTIGeneral
Imports CARDINAL.PanningView
Imports WELTEZO_GIS.ModEstandar
Imports WELTEZO_GIS.ManFiles
Imports WELTEZO_GIS.ModGeneral
Imports WELTEZO_GIS.ModImagenExt
Imports WELTEZO_GIS.clsImagen
Imports CARDINAL.SAIGCAPRA
Imports WELTEZO_GIS.Metadatos
Imports SAIG.UtilSaig

Partial Public Class frmVenConf
    Inherits System.Windows.Forms.Form

#Region "Rutinas de inicio y eventos generales"
    'Carga los datos de la venta acerca de los letreros
    Private Sub btShpActCam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btShpActCam.Click
        Dim DatosAux() As String 'Nombres de los campos de datos asociados
        Dim CamposAux(5) As String 'Campos asociados anteriormente
        Dim i, j As Integer

        ' With no edited layer or no associated table the handler leaves the combos as they were.
        If IsNothing(CapaEdit) Then Exit Sub
        If IsNothing(CapaEdit.TablaAsociada) Then Exit Sub

        ' The visual table is refreshed only on a real click; calling the handler with Nothing as
        ' sender skips that step and only rebuilds the combos.
        If Not IsNothing(sender) Then CapaEdit.ActTablaVisual(True)
        CapaEdit.ActualizarCampos()
        DatosAux = CapaEdit.NomDatos
        ' AnulSel is raised while the combos are cleared and reselected below and is lowered at
        ' the end, so every SelectedIndex change made here happens with the flag set.
        AnulSel = True
        'Buscar los datos anteriormente asociados
        CamposAux(0) = CapaEdit.BordeAsoc
        CamposAux(1) = CapaEdit.FondoAsoc
        CamposAux(2) = CapaEdit.CenXAsoc
        CamposAux(3) = CapaEdit.CenYAsoc
        CamposAux(4) = CapaEdit.EscalaAsoc
        CamposAux(5) = CapaEdit.TextoAsoc

        For i = 0 To CombDatos.Length - 1
            CombDatos(i).Items.Clear()
            ' Index 0 is a placeholder text meaning no field, and it stays selected when no
            ' earlier field matches.
            CombDatos(i).Items.Add(My.Resources.ModVentanas.VenConfTxt1)
            CombDatos(i).Items.AddRange(DatosAux)
            CombDatos(i).SelectedIndex = 0
            ' The search starts at 1 to skip the placeholder, ignores case and stops at the first
            ' match. For example, if TextoAsoc is "nombre" and "NOMBRE" is the third field, the
            ' text combo selects index 3, because each field sits one position after its place in
            ' NomDatos.
            For j = 1 To CombDatos(i).Items.Count - 1
                If UCase(CamposAux(i)) = UCase(CombDatos(i).Items(j)) Then
                    CombDatos(i).SelectedIndex = j
                    Exit For
                End If
            Next
            AnchoCombo(CombDatos(i))
        Next

        AnulSel = False
        WinLibre()
    End Sub

    'Eventos del clic en el botón cerrar
    Private Sub btCerrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCerrar.Click
        Close()
    End Sub

    'Al cerrar el formulario restaurar el formulario principal y habilitar la barra de herramientas
    Private Sub frmVenConf_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs however the form closes, including through btCerrar, so the main form's tool group
        ' is enabled again.
        FrmPrin.pnGruHer.Enabled = True
    End Sub

    'Al cargar el formulario
    Private Sub frmVenConf_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim culturapordefecto As System.Globalization.CultureInfo
        Dim culturaactual As System.Globalization.CultureInfo
        Dim hcompchm As String
        Dim pais As String

        culturapordefecto = System.Threading.Thread.CurrentThread.CurrentCulture
        culturaactual = System.Threading.Thread.CurrentThread.CurrentUICulture
        ' Only the first two letters of the culture tag count: "es-CO" gives "ES" and the Spanish
        ' help file, while "en-US" or "pt-BR" both get the English file.
        pais = UCase(Mid(System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag, 1, 2))


        If pais <> "ES" Then
            hcompchm = "CAPRA-GIS(EN).chm"
        Else
            hcompchm = "CAPRA-GIS.chm"
        End If

        hpAyuda.HelpNamespace = DIR_APP + "\" + hcompchm
        btFindPath.Visible = False

        ' Ajusta la ventana de Propiedades de las Grillas

        Dim gbPropLin As GroupBox
        ' The grid group box is placed exactly over the layer group box, so whichever one
        ' ConfVentana makes visible appears in the same spot.
        gbPropLin = gbPropGrillas
        gbPropLin.Top = gbPropCAPAS.Top
        gbPropLin.Left = gbPropCAPAS.Left
        gbPropLin.Height = gbPropCAPAS.Height
        gbPropLin.Width = gbPropCAPAS.Width
        gbPropLin.Visible = gbPropCAPAS.Visible

        ' This order has to match the CamposAux order in btShpActCam_Click.
        CombDatos(0) = cbShpBorde
        CombDatos(1) = cbShpFondo
        CombDatos(2) = cbShpPosX
        CombDatos(3) = cbShpPosY
        CombDatos(4) = cbShpEsc
        CombDatos(5) = cbShpTexto

        ' The button icons are taken by index from the main form's IconCap image list.
        btShpImaEli.ImageList = FrmPrin.IconCap
        btShpImaEli.ImageIndex = 37
        btShpImaBus.ImageList = FrmPrin.IconCap
        btShpImaBus.ImageIndex = 16


        ' Called only after CombDatos is filled, so the configuration steps can use the combos.
        ConfVentana()
        AnchoCombo(cbShpAutoColPal)
        AnchoCombo(cbShpAutoRanPal)

    End Sub
#End Region

#Region "Rutinas Generales"
    'Configura las ventanas para hacerla visible el o los tipos de objetos seleccionados
    Sub ConfVentana()
        Dim i As Integer

        ' Both panels start hidden and the scale groups disabled, so an ObjEdit that is neither a
        ' layer nor a grid leaves the window empty.
        gbPropGrillas.Visible = False
        gbPropCAPAS.Visible = False
        gbEscCon1.Enabled = False
        gbEscCon2.Enabled = False

        If ObjEdit.Tipo = TipoDato.CAPA Then
            CapaEdit = ObjEdit
            PalEdit = CapaEdit.PalCOLOR
            PalEsc = CapaEdit.PalESCALA
            gbPropCAPAS.Visible = True
            ' The two palette group boxes are shared by both panels and are moved to the third tab
            ' of the layer tabs here, or to the second tab of the grid tabs for grids.
            gbConfPal1.Parent = tcCapas.TabPages(2)
            gbConfPal2.Parent = tcCapas.TabPages(2)

            cbEscPal.Items.Clear()
            ' Six slots are filled with enum names from ESC_CONSTANTE to ESC_LOGARITMICA, which
            ' assumes those values fall within 0 to 5.
            Dim NEsc(5) As String
            For i = TipoEscala.ESC_CONSTANTE To TipoEscala.ESC_LOGARITMICA
                NEsc(i) = CType(i, TipoEscala).ToString
            Next
            cbEscPal.Items.AddRange(NEsc)

            'Asigna los valores
            ConfigurarCAPA()

            'Habilita o deshabilita los cuadros
            If CapaEdit.DatosAsociados <> TipoTabla.NOASIGNADO Then
                ' The data, palette and scale groups can be used only when the layer has
                ' associated data.
                gbVisDatos.Enabled = True
                gbConfPal1.Enabled = True
                gbConfPal2.Enabled = True
                gbEscCon1.Enabled = True
                gbEscCon2.Enabled = True
            Else
                gbVisDatos.Enabled = False
                gbConfPal1.Enabled = False
                gbConfPal2.Enabled = False
                gbEscCon1.Enabled = False
                gbEscCon2.Enabled = False
            End If

        ElseIf ObjEdit.Tipo = TipoDato.GRILLA Then
            GrillaEdit = ObjEdit
            PalEdit = GrillaEdit.Paleta
            ' Grids have no scale palette, so PalEsc is cleared so that no layer's palette is left
            ' in it.
            PalEsc = Nothing
            gbPropGrillas.Visible = True
            gbConfPal1.Parent = tcGrillas.TabPages(1)
            gbConfPal2.Parent = tcGrillas.TabPages(1)

            'Asigna los valores de las grillas
            ConfigurarGRILLA()

        End If

    End Sub

    'Rehace las capas, cuadro de propiedades CAPA
    Private Sub btRedib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRedib.Click
        ' WinOcupada and WinLibre bracket the apply step for whichever object type is being
        ' edited.
        WinOcupada()

        If ObjEdit.Tipo = TipoDato.CAPA Then
            AplicarCAPA()
        ElseIf ObjEdit.Tipo = TipoDato.GRILLA Then
            AplicarGRILLA()
        End If

        WinLibre()
    End Sub
#End Region

#Region "Rutinas para la ventana Arrow"

    'Seleccionar color de Fondo de la Escala Grafica del Arrow
    Private Sub btShpFondo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShpLinea.Click, btShpFondo.Click, btAMEBorde.Click, btAMETexto.Click, btEscCol.Click
        ' One handler serves five buttons: each button's BackColor holds the chosen color, the
        ' dialog opens on it, and Cancel changes nothing.
        cdCuaColor.SolidColorOnly = False
        cdCuaColor.AllowFullOpen = True
        cdCuaColor.Color = sender.backcolor
        If cdCuaColor.ShowDialog = Windows.Forms.DialogResult.OK Then
            sender.backcolor = cdCuaColor.Color
            RedFondoDibPrev()
        End If
    End Sub

    'Selecccionar la Fuente y color de fuente de la Escala del Arrow
    Private Sub btShpFuen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShpFuen.Click, btShpFuePal.Click, btAMEFuen.Click, btEscFue.Click
        ' Only btShpFuen shows and stores a font color; the other buttons keep just the chosen
        ' font.
        If sender Is btShpFuen Then
            fdFuente.ShowColor = True
        Else
            fdFuente.ShowColor = False
        End If
        fdFuente.Font = sender.font
        fdFuente.Color = sender.forecolor
        If fdFuente.ShowDialog = Windows.Forms.DialogResult.OK Then
            sender.font = fdFuente.Font
            If sender Is btShpFuen Then
                sender.forecolor = fdFuente.Color
            End If
            RedFondoDibPrev()
        End If
    End Sub

    'Selecciona el nivel de Transparencia
    Private Sub tbShpTrans_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbShpEspLin.Scroll, tbShpTrans.Scroll, tbShpEsc.Scroll, tbAMECalVis.Scroll, tbAMEEsp.Scroll
        ' The tooltip joins the trackbar's Tag to a formatted value: transparency 40 gives "40%"
        ' and scale 150 gives 1.5. For tbAMECalVis and tbAMEEsp no branch matches and CadMens
        ' stays Nothing, yet the preview is still redrawn.
        Dim CadMens As String

        If sender Is tbShpTrans Then
            CadMens = sender.tag & sender.value & "%"
        End If
        If sender Is tbShpEsc Then
            CadMens = sender.tag & (sender.value / 100)
        End If
        If sender Is tbShpEspLin Then
            CadMens = sender.tag & sender.value
        End If

        ttMensaje.SetToolTip(sender, CadMens)

        RedFondoDibPrev()
    End Sub

    'Redibuja el control de la paleta a partir del color que selecciono en el diálogo de color
    Private Sub cbShpConRan1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cbShpConRan1.MouseUp, cbShpConRan3.MouseUp, cbShpConRan2.MouseUp
        ' Only a right click on a checked range box opens the color dialog; a left click just
        ' toggles the box.
        If IsNothing(PalEdit) Then Exit Sub
        If Not sender.Checked Then Exit Sub
        If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub

        cdCuaColor.Color = sender.backcolor
        If sender Is cbShpConRan1 Or sender Is cbShpConRan2 Or sender Is cbShpConRan3 Then
            If sender.checked Then
                If cdCuaColor.ShowDialog = Windows.Forms.DialogResult.OK Then
                    sender.backcolor = cdCuaColor.Color
                End If
            End If
        Else
            If cdCuaColor.ShowDialog = Windows.Forms.DialogResult.OK Then
                sender.backcolor = cdCuaColor.Color
            End If
        End If

        ' Setting the checked, pressed and hover colors to BackColor keeps the chosen color
        ' visible in every state, and this runs even when the dialog was cancelled.
        sender.FlatAppearance.CheckedBackColor = sender.BackColor
        sender.FlatAppearance.MouseDownBackColor = sender.BackColor
        sender.FlatAppearance.MouseOverBackColor = sender.BackColor
    End Sub

    'Actualiza el contorno del Control de la Paleta de color para indicar que el mismo está seleccionado
    Private Sub cbShpConRan1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShpConRan1.CheckedChanged, cbShpConRan3.CheckedChanged, cbShpConRan2.CheckedChanged
        Dim TotRan As Integer
        Dim CB As CheckBox

        CB = sender
        If IsNothing(PalEdit) Then Exit Sub
        ' TotRan is the last brush index. The top box shows that brush, the bottom box brush 0 and
        ' the middle box the one at TotRan / 2; with 10 ranges these are 9, 0 and 9/2.
        TotRan = PalEdit.TotalRangos - 1

        If CB.Checked = True Then
            CB.FlatAppearance.BorderColor = Color.Black
            CB.FlatAppearance.BorderSize = 1
            If CB Is cbShpConRan1 Then
                CB.BackColor = (PalEdit.Brocha(TotRan)).Color
                tbShpMaxRanPal.Enabled = True

            ElseIf CB Is cbShpConRan2 Then
                CB.BackColor = (PalEdit.Brocha(TotRan / 2)).Color
                tbShpMedRanPal.Enabled = True

            ElseIf CB Is cbShpConRan3 Then
                CB.BackColor = (PalEdit.Brocha(0)).Color
                tbShpMinRanPal.Enabled = True

            End If

        Else
            ' An unchecked box shows a thick steel-blue border on white and disables its matching
            ' min, mid or max trackbar.
            CB.FlatAppearance.BorderColor = Color.SteelBlue
            CB.FlatAppearance.BorderSize = 3
            CB.BackColor = Color.White

            If CB Is cbShpConRan1 Then
                tbShpMaxRanPal.Enabled = False

            ElseIf CB Is cbShpConRan2 Then
                tbShpMedRanPal.Enabled = False

            ElseIf CB Is cbShpConRan3 Then
                tbShpMinRanPal.Enabled = False

            End If

        End If

        ' Applies the same fixed-color rule as in the MouseUp handler to the state set just above.
        CB.FlatAppearance.CheckedBackColor = CB.BackColor
        CB.FlatAppearance.MouseDownBackColor = CB.BackColor
        CB.FlatAppearance.MouseOverBackColor = CB.BackColor

    End Sub


    'Deselecciona el otro Combo utilizado
    Private Sub cbShpAutoColPal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShpAutoRanPal.SelectedIndexChanged, cbShpAutoColPal.SelectedIndexChanged
        ' Choosing a real entry (index above 0) in either automatic palette combo unchecks all
        ' three manual range boxes. Through CheckedChanged this whitens them and disables their
        ' trackbars, so automatic and manual settings exclude each other.
        If sender.SelectedIndex > 0 Then
            cbShpConRan1.Checked = False
            cbShpConRan2.Checked = False
            cbShpConRan3.Checked = False
        End If
    End Sub


    'Busca una imagen para ponerla de fondo 
    Private Sub btShpImaBus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShpImaBus.Click
        ' The main form's shared OpenFileDialog is reset on every use, because other callers may
        ' have left other settings on it.
        FrmPrin.ofdOpenFile.FileName = ""
        FrmPrin.ofdOpenFile.Multiselect = False
        FrmPrin.ofdOpenFile.Title = My.Resources.ModVentanas.VenConfTxt2
        FrmPrin.ofdOpenFile.Filter = My.Resources.ModVentanas.VenConfTxt3
        FrmPrin.ofdOpenFile.CheckFileExists = True
        FrmPrin.ofdOpenFile.CheckPathExists = True
        FrmPrin.ofdOpenFile.AddExtension = True
        If FrmPrin.ofdOpenFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            tbShpIma.Text = FrmPrin.ofdOpenFile.FileName
            Try
                ' The old image is disposed only after the new one loads. If loading fails, the
                ' path is cleared, a message is shown and the earlier preview stays.
                Dim ImaAnt As Image = pbShpImaVisPrev.Image
                pbShpImaVisPrev.Image = Image.FromFile(tbShpIma.Text)
                If Not IsNothing(ImaAnt) Then ImaAnt.Dispose()
            Catch ex As Exception
                tbShpIma.Text = ""
                lbMensaje.Text = My.Resources.ModVentanas.VenConfTxt4
            End Try
        End If
    End Sub

    'Borra el archivo actual
    Private Sub btShpImaEli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShpImaEli.Click
        tbShpIma.Text = ""
        ' The image is detached from the picture box before it is disposed, so the control never
        ' holds a disposed image.
        Dim ImaAnt As Image = pbShpImaVisPrev.Image
        pbShpImaVisPrev.Image = Nothing
        If Not IsNothing(ImaAnt) Then ImaAnt.Dispose()
    End Sub

#End Region


End Class
