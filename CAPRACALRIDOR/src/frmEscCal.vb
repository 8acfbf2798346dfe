''' <summary>
''' Scenario picker that fills its list in timer-driven batches once Escenarios is set. It stores
''' the chosen index in Proyecto.MultiRiesgo when the user accepts or double-clicks. Each tick
''' appends up to 501 entries and shows the percentage loaded in the title. The last batch stops the
''' timer and preselects the current MultiRiesgo entry when it is in range. Accepting also disables
''' the timer before closing.
''' </summary>
Public Class frmEscCal
    Private Escen() As String

    Public WriteOnly Property Escenarios() As System.Array
        Set(ByVal Value As System.Array)
            ' Assigning a System.Array to the String() field needs a run-time conversion, so the
            ' value passed must be a String array.
            Escen = Value
            CronosLista.Enabled = True
        End Set
    End Property

    Private Sub Aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aceptar.Click
        ' SelectedIndex is -1 when nothing is selected, and that value is stored as is.
        Proyecto.MultiRiesgo = ltEscenario.SelectedIndex
        CronosLista.Enabled = False
        Me.Close()
    End Sub

    Private Sub ltEscenario_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ltEscenario.DoubleClick
        Proyecto.MultiRiesgo = ltEscenario.SelectedIndex
        CronosLista.Enabled = False
        Me.Close()
    End Sub

    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        Me.Close()
    End Sub
    Private Sub CronosLista_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CronosLista.Tick
        ' The Static local carries the index of the next scenario to load from one tick to the
        ' next.
        Static n As Integer = 0

        Dim Lon As Integer, Ind As Integer, StrElem() As String, PorcAvan As Single
        '-------------------------------------------------------
        'Estado de carga de Escenarios
        '-------------------------------------------------------
        ReDim StrElem(500)

        Lon = n + 500
        ' With 1200 scenarios, the first tick loads 0–500 and the second 501–1001. The third
        ' reaches index 1199 and trims the buffer to 198 entries, covering 1002–1199.
        For Ind = n To Lon
            StrElem(Ind - n) = Escen(Ind)
            If Ind = Escen.Length - 1 Then '<-- Final...
                CronosLista.Enabled = False
                Me.Text = My.Resources.ModVentanas.EscCalTxt1

                ' Shrinking the buffer to the entries filled on this pass keeps Nothing items out
                ' of AddRange.
                ReDim Preserve StrElem(Ind - n)

                ltEscenario.Items.AddRange(StrElem)

                ' The stored choice is applied only when it is below the item count; -1 passes the
                ' > -2 test and clears the selection, while -2 or less leaves it untouched.
                If ltEscenario.Items.Count > Proyecto.MultiRiesgo And Proyecto.MultiRiesgo > -2 Then ltEscenario.SelectedIndex = Proyecto.MultiRiesgo
                Exit Sub
            End If
        Next

        ltEscenario.Items.AddRange(StrElem)
        ltEscenario.Refresh()

        ' After a full pass the For loop leaves Ind at n + 501, so n now points to the first
        ' scenario not yet loaded.
        n = Ind

        ' Progress is the loaded count over the total: 501 of 1200 gives 0.4175, which the "0.0 %"
        ' format shows as "41.8 %".
        PorcAvan = n / Escen.Length
        Me.Text = My.Resources.ModVentanas.EscCalTxt2 & Format(PorcAvan, "0.0 %") & "]"
        Application.DoEvents()

    End Sub

    Private Sub frmEscCal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim HelpFile As String, IdiomaHelp As String
        Dim CI As System.Globalization.CultureInfo
        Dim CIU As System.Globalization.CultureInfo
        Dim ElThread As System.Threading.Thread = System.Threading.Thread.CurrentThread

        CI = ElThread.CurrentCulture
        CIU = ElThread.CurrentUICulture

        ' Any culture language other than Spanish selects the English help file.
        IdiomaHelp = UCase(Mid(ElThread.CurrentCulture.IetfLanguageTag, 1, 2))
        If IdiomaHelp <> "ES" Then
            HelpFile = "CAPRA-GIS(EN).chm"
        Else
            HelpFile = "CAPRA-GIS.chm"
        End If

        Me.hpAyuda.HelpNamespace = DIR_APP & "\" & HelpFile
    End Sub
End Class
