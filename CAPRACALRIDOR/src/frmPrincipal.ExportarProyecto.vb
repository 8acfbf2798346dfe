Imports SAIG.SAIGView
Imports CAPRACALRIDOR.ModPrincipal
Imports CAPRACALRIDOR.modManFiles

Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Busqueda de registros"

    '-------------------------------------------------------------------
    'Capa cuya tabla se escogió en el combo (cbTablasDisp1, 2 o 3); el
    'índice del combo es el de DBFDataGRIDs
    '-------------------------------------------------------------------
    Private Function CapaDeTabla(ByVal Combo As ComboBox) As Capa
        Dim cont As Integer
        ' Or does not short-circuit, so both tests always run. The UBound check sits on the next
        ' line, where DBFDataGRIDs is already known not to be Nothing.
        If Combo.SelectedIndex < 0 Or IsNothing(DBFDataGRIDs) Then Return Nothing
        If Combo.SelectedIndex > UBound(DBFDataGRIDs) Then Return Nothing
        ' The loop runs from 0 to Capas.Count inclusive, the same bound used for layers elsewhere
        ' in this class. The first layer whose shape file matches the combo entry wins.
        For cont = 0 To Capas.Count
            If Not IsNothing(Capas(cont).ShapeAsoc) Then
                ' Both paths are upper-cased, so two paths that differ only in letter case count
                ' as the same table.
                If UCase(Capas(cont).ShapeAsoc.Archivo) = UCase(DBFDataGRIDs(Combo.SelectedIndex)) Then Return Capas(cont)
            End If
        Next
        Return Nothing
    End Function

    '-------------------------------------------------------------------
    'Llena el combo de campos con las columnas de la tabla de la capa
    '(sin las de identificación y visibilidad); SoloNum deja sólo las
    'numéricas
    '-------------------------------------------------------------------
    Private Sub LlenarCampos(ByVal v As Capa, ByVal Combo As ComboBox, ByVal SoloNum As Boolean)
        Dim Col As DataColumn
        Dim Tabla As DataTable
        ' The combo is emptied before the checks, so a table with no layer or no data leaves it
        ' blank instead of showing the previous layer's fields.
        Combo.Items.Clear()
        Combo.Text = ""
        If IsNothing(v) Then Exit Sub
        Tabla = v.TablaObjetos
        If IsNothing(Tabla) Then EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResCan : Exit Sub
        For Each Col In Tabla.Columns
            ' Columns whose upper-cased name starts with IDSHA314 or VISHA314 are never offered.
            If UCase(Col.ColumnName) Like "IDSHA314*" Or UCase(Col.ColumnName) Like "VISHA314*" Then Continue For
            ' TypeCode values from SByte (5) to Decimal (15) cover the integer and floating types.
            ' For example, a Double column (14) stays in the list, while Boolean (3), DateTime
            ' (16) and String (18) are skipped.
            If SoloNum And (Type.GetTypeCode(Col.DataType) < TypeCode.SByte Or Type.GetTypeCode(Col.DataType) > TypeCode.Decimal) Then Continue For
            Combo.Items.Add(Col.ColumnName)
        Next
        AnchoCombo(Combo)
    End Sub

    Private Sub cbTablasDisp1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTablasDisp1.SelectedIndexChanged
        ' This event also runs cbComBUS_SelectedIndexChanged, so choosing another table clears any
        ' earlier search results too.
        LlenarCampos(CapaDeTabla(cbTablasDisp1), cbParBus, False)
    End Sub

    'Un cambio del criterio anula la búsqueda anterior
    Private Sub cbComBUS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbComBUS.SelectedIndexChanged, cbParBus.SelectedIndexChanged, cbTablasDisp1.SelectedIndexChanged
        ' With IndResBus set to Nothing, btSigReg_Click returns at once. PosAct -1 marks that no
        ' result is being shown.
        IndResBus = Nothing
        PosAct = -1
        btAntReg.Enabled = False
        btSigReg.Enabled = False
    End Sub

    Private Sub btBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBuscar.Click
        Dim v As Capa
        Dim col As Integer

        ' The old results are dropped first, so an invalid or empty search never leaves stale
        ' results to step through.
        cbComBUS_SelectedIndexChanged(Nothing, Nothing)
        v = CapaDeTabla(cbTablasDisp1)
        If IsNothing(v) Or cbParBus.SelectedIndex < 0 Or cbComBUS.SelectedIndex < 0 Or txBusCri.Text = "" Then
            Beep() : EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResCan
            Exit Sub
        End If
        EstadoMensaje.Text = My.Resources.ModPrin.PrinBusRes
        WinOcupada()
        ' If no column has that name, IndexOf gives -1.
        col = v.TablaObjetos.Columns.IndexOf(cbParBus.Text)
        ' IdFiltroTABLE returns the indices of the matching rows. Each index is then used as the
        ' object number in UbicarRegistro.
        IndResBus = IdFiltroTABLE(v.TablaObjetos, col, cbComBUS.Text, txBusCri.Text)
        WinLibre()
        ' With no match, PosAct stays at -1 and both buttons stay disabled from the reset above.
        If IndResBus.Length = 0 Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResErr1
            Exit Sub
        End If
        PosAct = 0
        UbicarRegistro(v, IndResBus(PosAct))
        ' The back button stays disabled from the reset, since the first result is shown. Next is
        ' enabled only when at least two rows matched.
        btSigReg.Enabled = (IndResBus.Length > 1)
        EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResFin & " (" & IndResBus.Length & ")"
    End Sub

    Private Sub btSigReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSigReg.Click, btAntReg.Click
        Dim v As Capa
        v = CapaDeTabla(cbTablasDisp1)
        If IsNothing(v) Or IsNothing(IndResBus) Then Exit Sub
        If sender Is btSigReg Then PosAct += 1 Else PosAct -= 1
        ' Stepping past either end is clamped back. For example, with three results (UBound 2) and
        ' PosAct 2, Next gives 3, which is reset to 2; the message is shown and the view does not
        ' move.
        If PosAct < 0 Or PosAct > UBound(IndResBus) Then
            PosAct = Math.Max(0, Math.Min(PosAct, UBound(IndResBus)))
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt117
        Else
            UbicarRegistro(v, IndResBus(PosAct))
            If sender Is btSigReg Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt116 Else EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt115
        End If
        ' Example: at PosAct 0 of 3 results, back is disabled and next is enabled.
        btAntReg.Enabled = (PosAct > 0)
        btSigReg.Enabled = (PosAct < UBound(IndResBus))
    End Sub

    '-------------------------------------------------------------------
    'Selecciona el objeto de la fila y centra la vista en él (también
    'para btUbiReg_Click); el Id de la fila es su posición en la tabla
    '-------------------------------------------------------------------
    Private Sub UbicarRegistro(ByVal v As Capa, ByVal cap As Integer)
        Dim x1 As Single, y1 As Single, x2 As Single, y2 As Single
        ' Any earlier selection in the layer is cleared first, so only the located object stays
        ' selected.
        v.AnularSelección()
        ' The row index is tested against the polylines first and accepts values up to Count. In a
        ' layer that holds both kinds, an index in range always picks a polyline.
        If v.CapPoliLineas.Count >= cap Then
            v.CapPoliLineas(CLng(cap)).Seleccionada = SAIG.SAIGView.TipoSelección.SeleccionadaTotal
            x1 = v.CapPoliLineas(CLng(cap)).MinX
            x2 = v.CapPoliLineas(CLng(cap)).MaxX
            y1 = v.CapPoliLineas(CLng(cap)).MinY
            y2 = v.CapPoliLineas(CLng(cap)).MaxY
        ElseIf v.CapCirculos.Count >= cap Then
            v.CapCirculos(CLng(cap)).Seleccionada = SAIG.SAIGView.TipoSelección.SeleccionadaTotal
            x1 = v.CapCirculos(CLng(cap)).MinX
            x2 = v.CapCirculos(CLng(cap)).MaxX
            y1 = v.CapCirculos(CLng(cap)).MinY
            y2 = v.CapCirculos(CLng(cap)).MaxY
        Else
            ' An index beyond both collections leaves the selection cleared and the view
            ' unchanged.
            Exit Sub
        End If
        ' CentrarVentana takes the lower corner plus width and height. For example, MinX 10 and
        ' MaxX 12 give a width of 2.
        CentrarVentana(x1, y1, x2 - x1, y2 - y1)
        Redibujar(True, True, True)
    End Sub

#End Region

#Region "Filtro de capas"

    Private Sub cbTablasDisp3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTablasDisp3.SelectedIndexChanged
        LlenarCampos(CapaDeTabla(cbTablasDisp3), cbParFIL, False)
    End Sub

    'Condición: [campo] comparación valor; desde la segunda, precedida de Y / O
    Private Sub btFilAgre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFilAgre.Click
        Dim Cond As String
        If cbParFIL.SelectedIndex < 0 Or cbOpeFIL.SelectedIndex < 0 Or tbValFilt.Text = "" Then Beep() : Exit Sub
        ' Example: field POB, operator > and value 100 give "[POB] > 100". AplicarFiltro parses
        ' this exact text back, so the two formats must stay in step.
        Cond = "[" & cbParFIL.Text & "] " & cbOpeFIL.Text & " " & tbValFilt.Text
        If lbFiltLista.Items.Count > 0 Then
            ' Only the second and later conditions get the connector, taken from the radio
            ' button's own text.
            If rbTipFil2.Checked Then Cond = rbTipFil2.Text & " " & Cond Else Cond = rbTipFil1.Text & " " & Cond
        End If
        lbFiltLista.Items.Add(Cond)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt109
        ' While the filter is active, every change to the list is applied at once.
        If chActFiltro.Checked Then AplicarFiltro(True)
    End Sub

    Private Sub btEliPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEliPar.Click
        If lbFiltLista.SelectedIndex < 0 Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt110
            Exit Sub
        End If
        ' If the first condition is removed, the new first one keeps its connector. AplicarFiltro
        ' strips it when it parses the list.
        lbFiltLista.Items.RemoveAt(lbFiltLista.SelectedIndex)
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt111
        If chActFiltro.Checked Then AplicarFiltro(True)
    End Sub

    Private Sub chActFiltro_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chActFiltro.CheckedChanged
        ' Unchecking calls AplicarFiltro(False), which shows every object again.
        AplicarFiltro(chActFiltro.Checked)
    End Sub

    '-------------------------------------------------------------------
    'Oculta los objetos de la capa cuya fila no cumple las condiciones
    'de lbFiltLista (o los muestra todos con Activar = False) y deja en
    'la tabla sólo las filas visibles
    '-------------------------------------------------------------------
    Private Sub AplicarFiltro(ByVal Activar As Boolean)
        Dim v As Capa
        Dim Tabla As DataTable
        Dim Cumple() As Boolean, Cond() As Boolean
        Dim I As Integer, J As Integer, Pos As Integer
        Dim Txt As String, Ope As String, Campo As String
        Dim OpeY As Boolean

        v = CapaDeTabla(cbTablasDisp3)
        If IsNothing(v) Then Exit Sub
        Tabla = v.TablaObjetos
        If IsNothing(Tabla) Then EstadoMensaje.Text = My.Resources.ModPrin.PrinBusResCan : Exit Sub
        ' Activating with an empty list only shows a message and hides nothing.
        If Activar And lbFiltLista.Items.Count = 0 Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt108 : Exit Sub
        WinOcupada()
        ' Every row starts as passing, so with Activar False all objects are shown and the whole
        ' table is listed.
        ReDim Cumple(Tabla.Rows.Count - 1)
        For I = 0 To Tabla.Rows.Count - 1
            Cumple(I) = True
        Next
        If Activar Then
            ' Conditions are combined strictly left to right, with no precedence. For example, A,
            ' "Y B", "O C" gives (A And B) Or C when rbTipFil2's text is the one shown before C.
            For J = 0 To lbFiltLista.Items.Count - 1
                Txt = lbFiltLista.Items(J)
                OpeY = True
                If J > 0 Then
                    ' The connector is the text before the first space. Only rbTipFil2's text
                    ' means Or; any other connector means And.
                    OpeY = (Mid(Txt, 1, InStr(Txt, " ") - 1) <> rbTipFil2.Text)
                    Txt = Mid(Txt, InStr(Txt, " ") + 1)
                ElseIf Mid(Txt, 1, 1) <> "[" Then
                    Txt = Mid(Txt, InStr(Txt, " ") + 1)
                End If
                ' Example: "[POB] > 100" gives Pos 5, Campo "POB", and Txt "> 100".
                Pos = InStr(Txt, "] ")
                Campo = Mid(Txt, 2, Pos - 2)
                Txt = Mid(Txt, Pos + 2)
                Ope = ""
                For Each Com As String In cbOpeFIL.Items
                    ' The trailing space in the match keeps an operator such as "<" from matching
                    ' text that starts with "<=". When more than one item matches, the last one in
                    ' combo order is used.
                    If InStr(Txt, Com & " ") = 1 Then Ope = Com
                Next
                ReDim Cond(Tabla.Rows.Count - 1)
                For Each I In IdFiltroTABLE(Tabla, Tabla.Columns.IndexOf(Campo), Ope, Mid(Txt, Len(Ope) + 2))
                    Cond(I) = True
                Next
                For I = 0 To Tabla.Rows.Count - 1
                    If J = 0 Then
                        ' The first condition replaces the all-True start instead of being
                        ' combined with it.
                        Cumple(I) = Cond(I)
                    ElseIf OpeY Then
                        Cumple(I) = Cumple(I) And Cond(I)
                    Else
                        Cumple(I) = Cumple(I) Or Cond(I)
                    End If
                Next
            Next
        End If
        For I = 0 To Tabla.Rows.Count - 1
            If I <= v.CapPoliLineas.Count Then v.CapPoliLineas(CLng(I)).Hide = Not Cumple(I)
            If I <= v.CapCirculos.Count Then v.CapCirculos(CLng(I)).Hide = Not Cumple(I)
        Next
        Redibujar(True, True, True)
        v.ActTablaVisual(True)
        ' The table view then keeps only the rows whose visibility field equals 1.
        v.ShapeAsoc.Filtro = "[" & v.FieldNamVIS & "] = 1"
        WinLibre()
        If Activar Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt106 Else EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt107
    End Sub

#End Region

#Region "Estadística"

    Private Sub cbTablasDisp2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTablasDisp2.SelectedIndexChanged
        ' Only numeric columns are listed here, because the statistics need numbers.
        LlenarCampos(CapaDeTabla(cbTablasDisp2), cbVarAna, True)
    End Sub

    Private Sub btRedGraEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRedGraEst.Click
        ' The statistics are recomputed by calling the variable combo handler directly.
        cbVarAna_SelectedIndexChanged(Nothing, Nothing)
    End Sub

#End Region

#Region "Vista aérea"

    Private Sub btRedVisAerea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRedVisAerea.Click
        VistaAerea.CrearVisAerea()
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt118
    End Sub

    'Una sola herramienta a la vez; ninguna si todas quedan sin marcar
    Private Sub chAerCord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chAerCord.CheckedChanged, chAerMover.CheckedChanged, chAerZoom.CheckedChanged
        ' Unchecking the other boxes below raises this event again. The static flag makes those
        ' nested calls return at once.
        Static Anulado As Boolean = False
        If Anulado Then Exit Sub
        Anulado = True
        ' sender is read late bound. Only checking a box clears the others, so unchecking the
        ' active box leaves every box clear and sets the tool to Ninguno.
        If sender.Checked Then
            For Each Ch As CheckBox In New CheckBox() {chAerCord, chAerMover, chAerZoom}
                If Not Ch Is sender Then Ch.Checked = False
            Next
        End If
        ' If more than one box were checked, zoom wins over move, and move over coordinates.
        If chAerZoom.Checked Then
            VistaAerea.Herramienta = VisAer.ComandosAerea.ZoomVentana
        ElseIf chAerMover.Checked Then
            VistaAerea.Herramienta = VisAer.ComandosAerea.MoverVenta
        ElseIf chAerCord.Checked Then
            VistaAerea.Herramienta = VisAer.ComandosAerea.PuntoVisual
        Else
            VistaAerea.Herramienta = VisAer.ComandosAerea.Ninguno
        End If
        ' The message shows only when a tool is turned on.
        If sender.Checked Then EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt119
        Anulado = False
    End Sub

#End Region

#Region "Animación de la amenaza"

    '-------------------------------------------------------------------
    'Códigos de un combo de la amenaza: vacío = todos (0 a Max), el
    'elemento escogido, Suma / Producto = el primero / el último, o la
    'lista escrita (ArregloCodIndx)
    '-------------------------------------------------------------------
    Private Function CodigosAME(ByVal Combo As ComboBox, ByVal Max As Integer) As Integer()
        Dim Cod() As Integer
        Dim I As Integer
        Dim Aux As String
        If Combo.Text = "" Then
            ' Example: an empty combo with Max 3 gives {0, 1, 2, 3}.
            ReDim Cod(Max)
            For I = 0 To Max
                Cod(I) = I
            Next
        ElseIf UCase(Combo.Text) = UCase(My.Resources.ModPrin.ProyPrinTxt75) Then
            ' The integration and moment combos hold Sum and Product as items, so their default
            ' selection, Sum, gives {0}, while Product gives {Max}.
            Cod = New Integer() {0}
        ElseIf UCase(Combo.Text) = UCase(My.Resources.ModPrin.ProyPrinTxt76) Then
            Cod = New Integer() {Max}
        ElseIf Combo Is cbEscAME And Combo.Text = Combo.SelectedItem Then
            Cod = New Integer() {Combo.SelectedIndex}
        Else
            ' Typed text goes to ArregloCodIndx, which receives Cod. A non-empty returned string
            ' replaces the combo text.
            Aux = ArregloCodIndx(Combo.Text, Cod)
            If Aux <> "" Then Combo.Text = Aux
        End If
        Return Cod
    End Function

    Private Sub btAniAme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniAme.Click
        Dim Posic As Integer, N As Integer
        Dim GrillaAM As Grilla
        Dim Comb As New List(Of Integer())

        ' When no grid has the combo's name, the loop ends with Posic at Count + 1, which the next
        ' test catches.
        For Posic = 0 To Grillas.Count
            If UCase(Grillas.Item(Posic).Nombre) = UCase(cbArcAME.Text) Then Exit For
        Next Posic
        If cbArcAME.SelectedIndex < 0 Or Posic > Grillas.Count Then
            EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt72
            Exit Sub
        End If
        GrillaAM = Grillas.Item(Posic)
        For Each Esc As Integer In CodigosAME(cbEscAME, GrillaAM.NumEsc)
            ' Exit For stops each list at the first code above the grid's count. For example,
            ' NumEsc 2 with codes {0, 1, 5, 2} keeps only 0 and 1.
            If Esc > GrillaAM.NumEsc Then Exit For
            For Each Int As Integer In CodigosAME(cbIntAME, GrillaAM.NumInt)
                If Int > GrillaAM.NumInt Then Exit For
                For Each Mom As Integer In CodigosAME(cbMomAME, GrillaAM.NumMom)
                    If Mom > GrillaAM.NumMom Then Exit For
                    ' Each entry is one (scenario, Int, Mom) triple. The three nested lists give
                    ' their full cross product.
                    Comb.Add(New Integer() {Esc, Int, Mom})
                Next
            Next
        Next
        If Comb.Count = 0 Then
            MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt71 & vbCrLf & My.Resources.ModPrin.ProyPrinTxt65, 50), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Row 0 of CombGraf holds scenarios, row 1 Int and row 2 Mom, with one column per
        ' combination.
        ReDim frmAniAME.CombGraf(2, Comb.Count - 1)
        For N = 0 To Comb.Count - 1
            frmAniAME.CombGraf(0, N) = Comb(N)(0)
            frmAniAME.CombGraf(1, N) = Comb(N)(1)
            frmAniAME.CombGraf(2, N) = Comb(N)(2)
        Next
        EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt138
        ' The animation form opens non-modal, so the main window stays usable.
        frmAniAME.Show(Me)
    End Sub

#End Region

#Region "Herramientas externas y vínculos"

    '-------------------------------------------------------------------
    'Agrega una herramienta (o un vínculo) a la lista guardada que lee
    'CrearConexExes: CONFIGURACION\TOT_<prefijo> y <prefijo><n>; las de
    'vulnerabilidad y riesgo llevan delante su grupo (VUL| o RIE|)
    '-------------------------------------------------------------------
    Private Sub miAdiAme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miAdiAme.Click, miAdiVul.Click, miAdiRie.Click, miAdiApli.Click, miAdiHiper.Click
        Dim Pref As String, Valor As String
        Dim Total As Integer

        If sender Is miAdiHiper Then
            Pref = "HYPERLINK"
            Valor = Trim(InputBox(miHipLink.Text, miHipLink.Text, "http://"))
            ' An empty answer, or the untouched default text, cancels the addition.
            If Valor = "" Or Valor = "http://" Then Exit Sub
        Else
            ' The vulnerability, risk and application menus all share the HERR_CALC list. The VUL|
            ' and RIE| tags added below keep them apart.
            If sender Is miAdiAme Then Pref = "HERR_AMEN" Else Pref = "HERR_CALC"
            ofdOpenFile.FileName = ""
            ofdOpenFile.Multiselect = False
            ' sender.Parent is read late bound, and its text becomes the dialog title.
            ofdOpenFile.Title = sender.Parent.Text
            ofdOpenFile.Filter = "*.exe|*.exe|*.*|*.*"
            ofdOpenFile.CheckFileExists = True
            If ofdOpenFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Valor = ofdOpenFile.FileName
            If sender Is miAdiVul Then Valor = "VUL|" & Valor
            If sender Is miAdiRie Then Valor = "RIE|" & Valor
        End If
        EstadoMensaje.Text = My.Resources.ModPrin.ModPrinActVin1
        ' A missing total reads as 0, so the first entry is numbered 1. Example: with
        ' TOT_HERR_AMEN at 3, the new value goes to HERR_AMEN4 and the total becomes 4.
        Total = Val(GetSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, "0")) + 1
        SaveSetting("CAPRASIG", "CONFIGURACION", Pref & Total, Valor)
        SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, Total)
        ' The menus are rebuilt from the saved settings so the new entry appears.
        CrearConexExes()
        EstadoMensaje.Text = My.Resources.ModPrin.ModPrinActVin2
    End Sub

    'Quita todas las entradas de un menú, en el menú y en la lista guardada
    Private Sub miElimTodAme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miElimTodAme.Click, miElimTodVul.Click, miElimTodRie.Click, miElimTodApli.Click, miElimTodHip.Click
        Dim Pref As String, Grupo As String = "", Valor As String
        Dim Quedan As New List(Of String)
        Dim I As Integer

        If sender Is miElimTodAme Then
            Pref = "HERR_AMEN"
        ElseIf sender Is miElimTodHip Then
            Pref = "HYPERLINK"
        Else
            Pref = "HERR_CALC"
            If sender Is miElimTodVul Then Grupo = "VUL|"
            If sender Is miElimTodRie Then Grupo = "RIE|"
        End If
        For I = 1 To Val(GetSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, "0"))
            Valor = GetSetting("CAPRASIG", "CONFIGURACION", Pref & I, "")
            ' Each stored entry is blanked first. The survivors are written back renumbered below.
            SaveSetting("CAPRASIG", "CONFIGURACION", Pref & I, "")
            If Valor = "" Then Continue For
            ' Tools from the threat list and hyperlinks are all removed, since nothing is kept for
            ' them.
            If Pref <> "HERR_CALC" Then Continue For
            ' The applications menu, with no group, keeps only the VUL| and RIE| entries and drops
            ' the untagged ones.
            If Grupo = "" And (Valor Like "VUL|*" Or Valor Like "RIE|*") Then Quedan.Add(Valor)
            ' A vulnerability or risk menu drops its own group and keeps the untagged entries and
            ' the other group.
            If Grupo <> "" And Not Valor Like Grupo & "*" Then Quedan.Add(Valor)
        Next
        For I = 1 To Quedan.Count
            ' Example: HERR_CALC1 "VUL|a", 2 "b" and 3 "RIE|c", cleared from the vulnerability
            ' menu, become HERR_CALC1 "b" and 2 "RIE|c", with a total of 2.
            SaveSetting("CAPRASIG", "CONFIGURACION", Pref & I, Quedan(I - 1))
        Next
        SaveSetting("CAPRASIG", "CONFIGURACION", "TOT_" & Pref, Quedan.Count)
        CrearConexExes()
        EstadoMensaje.Text = My.Resources.ModPrin.ModPrinActVin2
    End Sub

#End Region

#Region "Exportar el proyecto"

    '-------------------------------------------------------------------
    'Copia el proyecto y todos los archivos que usa a la carpeta Destino;
    'la copia del proyecto apunta a las copias (o a la carpeta Ubicacion,
    'donde quedarán). Devuelve los archivos copiados (el proyecto
    'primero) o Nothing si falla
    '-------------------------------------------------------------------
    Private Function ExportarProyecto(ByVal Destino As String, Optional ByVal Ubicacion As String = "") As String()
        Dim Archivos As New List(Of String)
        ' Keys are the paths the project file stores. Values are filled with their new locations
        ' once the copying has succeeded.
        Dim Nuevos As New Dictionary(Of String, String)
        Dim I As Integer
        Dim Arc As String, Dir As String
        Dim Copia As String
        Dim Datos() As Byte
        Dim EfecOrg() As String, MascOrg As String
        Dim Cambiado As Boolean

        If IsNothing(Proyecto) Then Return Nothing
        If Proyecto.Archivo = "" Then Return Nothing
        If Ubicacion = "" Then Ubicacion = Destino
        EstadoMensaje.Text = My.Resources.ModPrin.PrinExpSav2
        'Capas, máscara y resultados de cada capa con sus compañeros
        For I = 0 To Capas.Count
            If Not IsNothing(Capas(I).ShapeAsoc) Then
                ' Only the shape path goes into Nuevos, since the project stores it. Output files
                ' and their .xml files are only copied.
                Nuevos(Capas(I).ShapeAsoc.Archivo) = ""
                For Each Arc In Proyecto.ArchivoSalida(Capas(I))
                    Archivos.Add(Arc) : Archivos.Add(NombreRAIZ(Arc) & ".xml")
                Next
            End If
        Next
        If Proyecto.MascaraCAL <> "" Then Nuevos(Proyecto.MascaraCAL) = ""
        For Each Arc In New List(Of String)(Nuevos.Keys)
            For Each Dir In New String() {".shp", ".shx", ".dbf", ".xml"}
                ' Each shape or mask path brings the four files that share its root.
                Archivos.Add(NombreRAIZ(Arc) & Dir)
            Next
        Next
        'Mallas, amenazas (con las mallas que nombran), vulnerabilidad y efectos de sitio
        For I = 0 To Grillas.Count
            Nuevos(Grillas(I).Archivo) = ""
            If Grillas(I).Vulnerabilidad <> "" Then Nuevos(Grillas(I).Vulnerabilidad) = ""
        Next
        For Each Arc In Proyecto.EfecSitio
            Nuevos(Arc) = ""
        Next
        For Each Arc In New List(Of String)(Nuevos.Keys)
            Archivos.Add(Arc)
            'Archivos que nombra un índice XML (.AME, .DAT) con ruta relativa
            If Not My.Computer.FileSystem.FileExists(Arc) Or Not (UCase(NombreEXT(Arc)) = "AME" Or UCase(NombreEXT(Arc)) = "DAT") Then Continue For
            ' Each match fills one of the two groups, either the text of a Malla element or an
            ' Archivo attribute, so joining them gives the path.
            For Each Ref As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(Arc), "(?:<Malla[^>]*>([^<]+)</Malla>|Archivo=""([^""]+)"")")
                Dir = Ref.Groups(1).Value & Ref.Groups(2).Value
                ' Relative paths are resolved against the index file's folder, and rooted ones are
                ' skipped. Example: <Malla>m.grd</Malla> in a file in folder P adds P\m.grd.
                If Not IO.Path.IsPathRooted(Dir) Then Archivos.Add(NombreDIR(Arc) & "\" & Dir)
            Next
        Next
        For Each Arc In New String() {"_Total.res", "_Humana.res", "_Escenarios.res"}
            Archivos.Add(NombreRAIZ(Proyecto.Archivo) & Arc)
        Next

        Try
            If Not My.Computer.FileSystem.DirectoryExists(Destino) Then My.Computer.FileSystem.CreateDirectory(Destino)
            ' The list is walked backwards, so RemoveAt does not shift entries that have not been
            ' visited. Missing files are dropped without a message.
            For I = Archivos.Count - 1 To 0 Step -1
                Arc = Archivos(I)
                If Not My.Computer.FileSystem.FileExists(Arc) Then Archivos.RemoveAt(I) : Continue For
                Copia = Destino & "\" & NombreFILE(Arc)
                My.Computer.FileSystem.CopyFile(Arc, Copia, True)
                ' Each entry is replaced by its copy's path, so the result lists the copies.
                ' Same-named files land on one name, since only the file name is kept.
                Archivos(I) = Copia
            Next
            ' The keys are copied to a list first, so assigning values inside the loop does not
            ' disturb the enumeration.
            For Each Arc In New List(Of String)(Nuevos.Keys)
                ' Example: Ubicacion "D:\Exp" and key "C:\Datos\m.shp" give "D:\Exp\m.shp". Every
                ' EfecSitio entry has a key here, so the lookup below cannot miss.
                Nuevos(Arc) = Ubicacion & "\" & NombreFILE(Arc)
            Next

            'El proyecto se escribe con las rutas nuevas
            Copia = Destino & "\" & NombreFILE(Proyecto.Archivo)
            Arc = Proyecto.Archivo
            EfecOrg = Proyecto.EfecSitio
            MascOrg = Proyecto.MascaraCAL
            Cambiado = Proyecto.Cambios
            Proyecto.EfecSitio = EfecOrg.Select(Function(A) Nuevos(A)).ToArray
            If MascOrg <> "" Then Proyecto.MascaraCAL = Nuevos(MascOrg)
            Try
                ' Save runs with the new paths in place. Even this Return passes through Finally,
                ' so the open project gets its own paths back whatever happens.
                If Not Proyecto.Save(Copia, True) Then Return Nothing
            Finally
                ' Archivo is restored as well, in case saving to Copia changed it.
                Proyecto.Archivo = Arc
                Proyecto.EfecSitio = EfecOrg
                Proyecto.MascaraCAL = MascOrg
                'El proyecto abierto sigue con sus cambios sin guardar, si los tenía
                Proyecto.Cambios = Cambiado
            End Try
            Datos = IO.File.ReadAllBytes(Copia)
            ' The saved bytes are reread, and the Int32 at byte 4 is passed to RutasMapa as the
            ' start of the map block.
            IO.File.WriteAllBytes(Copia, RutasMapa(Datos, BitConverter.ToInt32(Datos, 4), Nuevos))
            ' The project copy goes first in the result.
            Archivos.Insert(0, Copia)
        Catch ex As Exception
            ' Any failure shows a message and returns Nothing. Files already copied stay in
            ' Destino.
            MsgBox(FormatStr(My.Resources.ModPrin.PrinExpSavErr2 & vbCrLf & ex.Message, 50), MsgBoxStyle.Exclamation)
            Return Nothing
        End Try
        Return Archivos.ToArray
    End Function

    '-------------------------------------------------------------------
    'Cambia en el bloque del mapa (desde Inicio) cada ruta guardada
    '(longitud Integer y caracteres) por la nueva, y corre las
    'posiciones del índice final (Long, base 1) de grillas y capas y
    'las que cada capa y grilla guarda al final de su registro
    '-------------------------------------------------------------------
    Private Function RutasMapa(ByVal Datos() As Byte, ByVal Inicio As Integer, ByVal Nuevos As Dictionary(Of String, String)) As Byte()
        ' Keyed by byte offset, so changes are applied in file order. Each value pairs the old
        ' byte length with the replacement bytes.
        Dim Cambios As New SortedDictionary(Of Integer, KeyValuePair(Of Integer, Byte()))
        Dim Salida As New IO.MemoryStream
        Dim Cod As System.Text.Encoding = System.Text.Encoding.Default
        Dim I As Integer, J As Integer, Pos As Integer, NumPos As Integer
        Dim Busca() As Byte, Nuevo() As Byte
        Dim Valor As Long, Corr As Long

        For Each Par As KeyValuePair(Of String, String) In Nuevos
            If Par.Key = "" Or Par.Value = "" Then Continue For
            ' Example: "a.shp" is searched as 05 00 00 00 followed by its five characters, 9 bytes
            ' in all. Len counts characters, which equals bytes only for single-byte code pages.
            Busca = BitConverter.GetBytes(Len(Par.Key)).Concat(Cod.GetBytes(Par.Key)).ToArray
            Nuevo = BitConverter.GetBytes(Len(Par.Value)).Concat(Cod.GetBytes(Par.Value)).ToArray
            ' The search starts at Inicio, so bytes before the map block are never changed. Every
            ' occurrence is recorded.
            For I = Inicio To Datos.Length - Busca.Length
                For J = 0 To Busca.Length - 1
                    If Datos(I + J) <> Busca(J) Then Exit For
                Next
                If J = Busca.Length Then Cambios(I) = New KeyValuePair(Of Integer, Byte())(Busca.Length, Nuevo)
            Next
        Next
        Pos = 0
        For Each Cam In Cambios
            ' Example: a 9-byte match at 100 with a 14-byte replacement copies bytes 0–99, writes
            ' the 14 new bytes and resumes reading at 109.
            Salida.Write(Datos, Pos, Cam.Key - Pos)
            Salida.Write(Cam.Value.Value, 0, Cam.Value.Value.Length)
            Pos = Cam.Key + Cam.Value.Key
        Next
        Salida.Write(Datos, Pos, Datos.Length - Pos)
        Datos = Salida.ToArray
        'Índice: pares de posiciones, los dos totales y la marca (14 bytes)
        NumPos = 2 * (BitConverter.ToInt32(Datos, Datos.Length - 22) + BitConverter.ToInt32(Datos, Datos.Length - 18) + 2)
        For I = Datos.Length - 22 - 8 * NumPos To Datos.Length - 30 Step 8
            Valor = BitConverter.ToInt64(Datos, I)
            Corr = 0
            For Each Cam In Cambios
                ' Stored positions are 1-based, so the offset is Valor - 1. Every change that
                ' starts before it adds its growth. Example: Valor 501 with one change at 100 that
                ' grew by 5 becomes 506.
                If Cam.Key < Valor - 1 Then Corr += Cam.Value.Value.Length - Cam.Value.Key
            Next
            BitConverter.GetBytes(Valor + Corr).CopyTo(Datos, I)
            'Par (inicio, fin): el registro termina con los dos; el lector busca el siguiente desde el fin
            If (Datos.Length - 22 - I) Mod 16 = 8 Then Array.Copy(Datos, I - 8, Datos, Valor + Corr - 9, 16)
        Next
        Return Datos
    End Function

    Private Sub mnuEXPPro2Dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEXPPro2Dir.Click
        fbdBuscaDirs.Description = My.Resources.ModPrin.PrinDirBusTit2
        If fbdBuscaDirs.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        EstadoMensaje.Text = My.Resources.ModPrin.PrinExpSav
        WinOcupada()
        ' Ubicacion is left empty, so the copied project points into the chosen folder itself.
        If IsNothing(ExportarProyecto(fbdBuscaDirs.SelectedPath)) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpSavErr
        Else
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpSavOK
        End If
        WinLibre()
    End Sub

    Private Sub mnuEXPPro2zip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEXPPro2zip.Click
        Dim Temp As String
        Dim Archivos() As String

        sfdSaveFile.FileName = NombreRAIZ(NombreFILE(Proyecto.Archivo)) & ".zip"
        sfdSaveFile.Filter = My.Resources.ModPrin.PrinExpZIP4
        sfdSaveFile.CheckFileExists = False
        If sfdSaveFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
        WinOcupada()
        ' The GUID in "N" format gives each export its own 32-digit temporary folder.
        Temp = My.Computer.FileSystem.SpecialDirectories.Temp & "\CapraTmp\" & Guid.NewGuid.ToString("N")
        'El proyecto comprimido apunta a la carpeta del mismo nombre junto al .zip
        Archivos = ExportarProyecto(Temp, NombreRAIZ(sfdSaveFile.FileName))
        If IsNothing(Archivos) Then
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpZIP3
            WinLibre()
            Exit Sub
        End If
        EstadoMensaje.Text = My.Resources.ModPrin.PrinExpZIP
        Try
            ' CreateFromDirectory fails when the target exists, so an earlier archive is deleted
            ' first.
            If My.Computer.FileSystem.FileExists(sfdSaveFile.FileName) Then My.Computer.FileSystem.DeleteFile(sfdSaveFile.FileName)
            ' Entries are relative to Temp, so the files sit at the archive root.
            IO.Compression.ZipFile.CreateFromDirectory(Temp, sfdSaveFile.FileName)
            ' The temporary folder is removed only after the archive has been written.
            My.Computer.FileSystem.DeleteDirectory(Temp, FileIO.DeleteDirectoryOption.DeleteAllContents)
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpZIP2
        Catch ex As Exception
            MsgBox(FormatStr(My.Resources.ModPrin.PrinExpZIP3 & vbCrLf & ex.Message, 50), MsgBoxStyle.Exclamation)
            EstadoMensaje.Text = My.Resources.ModPrin.PrinExpErr
        End Try
        WinLibre()
    End Sub

#End Region

#Region "Impresión"

    Private Sub mnuConfImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfImp.Click
        Dim psd As New PageSetupDialog
        ' The dialog edits pdoc's settings, so the chosen page setup is also used by the preview
        ' and printing.
        psd.Document = pdoc
        Try
            psd.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(FormatStr(My.Resources.ModPrin.PrinPrinErr & vbCrLf & ex.Message, 50), MsgBoxStyle.Exclamation)
        End Try
        psd.Dispose()
    End Sub

    Private Sub mnuImpVis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImpVis.Click, tbsImprimir.Click
        ppd.Document = pdoc
        Try
            'Sin impresora no hay página que mostrar
            If Not pdoc.PrinterSettings.IsValid Then Throw New Printing.InvalidPrinterException(pdoc.PrinterSettings)
            ppd.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(FormatStr(My.Resources.ModPrin.PrinPrinErr & vbCrLf & ex.Message, 50), MsgBoxStyle.Exclamation)
        End Try
    End Sub

    'Dibuja la vista actual del mapa dentro de los márgenes, sin deformarla
    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdoc.PrintPage
        Dim Ima As Image = saigConPLANO.Imagen
        Dim Rec As Rectangle = e.MarginBounds
        Dim Esc As Single
        If IsNothing(Ima) Then Exit Sub
        ' Example: margins of 750×1000 and an image of 1500×1000 give min(0.5, 1.0) = 0.5, so the
        ' image is drawn at 750×500 from the top-left margin corner.
        Esc = Math.Min(Rec.Width / Ima.Width, Rec.Height / Ima.Height)
        e.Graphics.DrawImage(Ima, Rec.Left, Rec.Top, Ima.Width * Esc, Ima.Height * Esc)
        e.HasMorePages = False
    End Sub

    'La página sale con la orientación elegida: en horizontal se imprime sobre el papel girado, porque
    'la vista previa de Mono arma la hoja con el papel sin mirar la orientación
    Private Sub pdoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles pdoc.QueryPageSettings
        If Not e.PageSettings.Landscape Then Exit Sub
        ' Example: a Letter sheet of 850×1100 hundredths of an inch becomes a portrait sheet of
        ' 1100×850.
        e.PageSettings.PaperSize = New Printing.PaperSize(e.PageSettings.PaperSize.PaperName, e.PageSettings.PaperSize.Height, e.PageSettings.PaperSize.Width)
        e.PageSettings.Landscape = False
    End Sub

#End Region

#Region "Acerca de"

    Private Sub mnuAcercaDe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAcercaDe.Click
        Dim VenIni As New frmInicio
        VenIni.pbFondo.Image = My.Resources.Presentacion
        VenIni.tbVer.Visible = True
        VenIni.tbOrigen.Visible = True
        VenIni.Mensaje = ""
        VenIni.Progreso(1, 1)
        ' Clicking the picture closes the window, through CerrarAcercaDe.
        AddHandler VenIni.pbFondo.Click, AddressOf CerrarAcercaDe
        VenIni.ShowDialog(Me)
        VenIni.Dispose()
    End Sub

    'Un clic cierra la ventana de presentación
    Private Sub CerrarAcercaDe(ByVal sender As Object, ByVal e As System.EventArgs)
        ' FindForm returns the window that holds the clicked picture.
        CType(sender, Control).FindForm.Close()
    End Sub

#End Region

End Class
