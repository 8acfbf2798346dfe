''' <summary>
''' Lets the user pick two of the tables given in Tablas and how to link them, then returns the
''' choice in RelTabla. Tablas must be set before the form is shown, because showing it fills both
''' combo boxes from that array. Choosing a table loads its field names into the matching list box
''' and keeps them in NomCam1 or NomCam2. Accepting writes RelTabla as five strings: a link flag,
''' then the table and field for each side.
''' </summary>
Public Class frmSelCol
    ''' <summary>
    ''' Starts with no elements, so after a cancel the caller finds it empty unless an earlier
    ''' accept on the same instance filled it.
    ''' </summary>
    Public RelTabla() As String = {}
    Public Tablas() As String
    ''' <summary>
    ''' The list boxes show shortened names, so the accept handler uses the list position to look up
    ''' the full field name in these arrays.
    ''' </summary>
    Dim NomCam1(), NomCam2() As String

    Private Sub btCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        ' The dialog result ends ShowDialog; the caller can still read RelTabla.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Handles both radio buttons. The second option clears and disables the field lists, so no
    ''' field link can stay selected.
    ''' </summary>
    Private Sub rbTipVinculo1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbTipVinculo1.Click, rbTipVinculo2.Click
        If rbTipVinculo1.Checked Then
            lbCamTabla1.Enabled = True
            lbCamTabla2.Enabled = True
        Else
            lbCamTabla1.SelectedIndex = -1
            lbCamTabla1.Enabled = False
            lbCamTabla2.SelectedIndex = -1
            lbCamTabla2.Enabled = False
        End If
    End Sub

    Private Sub cbTabla1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTabla1.SelectedIndexChanged, cbTabla2.SelectedIndexChanged
        Dim NomCam() As String = {}
        Dim lbCamTabla As ListBox
        Dim i As Integer

        ' A cleared combo reports -1, and returning here keeps Tablas from being indexed with it.
        If sender.selectedindex < 0 Then Exit Sub

        If sender Is cbTabla1 Then
            lbCamTabla = lbCamTabla1
        Else
            lbCamTabla = lbCamTabla2
        End If

        ' Combo positions match Tablas positions because the visibility handler adds the items in
        ' Tablas order.
        NomCam = NomCamposDBF(Tablas(sender.selectedindex), False)

        lbCamTabla.Items.Clear()
        For i = 0 To NomCam.Length - 1
            lbCamTabla.Items.Add(NomDirCorto(NomCam(i), 25))
        Next

        If sender Is cbTabla1 Then
            NomCam1 = NomCam
        Else
            NomCam2 = NomCam
        End If
    End Sub

    Private Sub btAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        If cbTabla1.SelectedIndex < 0 Or cbTabla2.SelectedIndex < 0 Then
            MsgBox(FormatStr(My.Resources.ModVentanas.SelColTxt1, 50), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Compares positions, so a table cannot be linked to itself.
        If cbTabla1.SelectedIndex = cbTabla2.SelectedIndex Then
            MsgBox(FormatStr(My.Resources.ModVentanas.SelColTxt2, 50), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If rbTipVinculo1.Checked Then
            If lbCamTabla1.SelectedIndex < 0 Or lbCamTabla2.SelectedIndex < 0 Then
                MsgBox(FormatStr(My.Resources.ModVentanas.SelColTxt3, 50), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ReDim RelTabla(4)
            ' Flag 1 marks a field link. It is stored as the text "1" because RelTabla holds
            ' strings.
            RelTabla(0) = 1
            RelTabla(1) = Tablas(cbTabla1.SelectedIndex)
            RelTabla(2) = NomCam1(lbCamTabla1.SelectedIndex)

            RelTabla(3) = Tablas(cbTabla2.SelectedIndex)
            RelTabla(4) = NomCam2(lbCamTabla2.SelectedIndex)
        Else
            ReDim RelTabla(4)
            RelTabla(0) = 0
            RelTabla(1) = Tablas(cbTabla1.SelectedIndex)
            RelTabla(2) = ""
            RelTabla(3) = Tablas(cbTabla2.SelectedIndex)
            RelTabla(4) = ""
        End If

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmSelCol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cultureActual As System.Globalization.CultureInfo
        Dim cultureActualUI As System.Globalization.CultureInfo
        Dim currentThread As System.Threading.Thread = System.Threading.Thread.CurrentThread

        cultureActual = currentThread.CurrentCulture
        cultureActualUI = currentThread.CurrentUICulture
        Dim leng As String = UCase(Mid(currentThread.CurrentCulture.IetfLanguageTag, 1, 2))
        Dim nomayuda As String
        If leng <> "ES" Then
            nomayuda = "CAPRA-GIS(EN).chm"
        Else
            nomayuda = "CAPRA-GIS.chm"
        End If
        ' The two-letter culture code picks the help file: "es-ES" gives "ES" and the Spanish
        ' file, and any other language gives the English one.
        hpAyuda.HelpNamespace = DIR_APP & "\" & nomayuda
    End Sub

    Private Sub frmSelCol_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Runs on every show, so a changed Tablas is reloaded each time. Hiding the form does
        ' nothing.
        If Not Me.Visible Then Exit Sub

        cbTabla1.Items.Clear()
        cbTabla2.Items.Clear()

        Dim i As Integer
        Dim nomtabla As String
        For i = 0 To Tablas.Length - 1
            nomtabla = NomDirCorto(NombreRAIZ(NombreFILE(Tablas(i))), 25)
            cbTabla1.Items.Add(UCase(nomtabla))
            cbTabla2.Items.Add(UCase(nomtabla))
        Next
        AnchoCombo(cbTabla1)
        AnchoCombo(cbTabla2)
    End Sub
End Class
