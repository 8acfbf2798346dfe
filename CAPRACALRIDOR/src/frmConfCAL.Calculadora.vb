' Event handlers of a configuration form that share module-level state. btCent lays a grid over
' the base layer's extent, with each cell a ninth of the extent wide and high. It totals a chosen
' data column per cell by element centre, then centres the view on the cell whose mean is nearest
' a typed value. The grid is cached in DivGeo, keyed by CapDiv and ColCal. The calculator handlers
' fill a frmCalCam dialog with a target table, its linked tables from ConfVinc and forbidden field
' names, then take back its Funcion text. Links and extra tables are kept in ConfVinc and
' TabVinAdi in step with the form's lists.
Imports SAIG.SAIGView
Imports WELTEZO_Aplicaciones.FFs

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Finds the grid cell whose mean value of the chosen column is nearest the value typed in
    ''' cbValProm and zooms to it; the grid is rebuilt only when the layer or the column differs
    ''' from the one it was built for.
    ''' </summary>
    Private Sub btCent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCent.Click
        Dim Resp As Integer
        Dim cnx As OleDb.OleDbConnection
        Dim i As Integer
        Dim J As Integer
        Dim cont As Integer
        Dim Lector As OleDb.OleDbDataReader
        Dim ElementoCapa As Object
        Dim UA As Single
        Dim Aux As Single
        Dim DifMin As Single
        Dim cmd As OleDb.OleDbCommand
        Dim CadCon As String
        Dim ColS As Double
        Dim X0 As Single
        Dim Y0 As Single
        Dim X1 As Single
        Dim Y1 As Single
        Dim DentroElem As Boolean

        ' With no data records there is nothing to search.
        If NumDat = 0 Then Exit Sub
        If cbValProm.Text = "" Then
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt58
            Exit Sub
        End If

        ' CapDiv and ColCal record which layer and column DivGeo was built for; they are set only
        ' after a complete build, so a refused or failed build leaves them unchanged and the
        ' question comes back on the next click.
        If CapDiv IsNot CapaBASE Or ColCal <> cbDatAnal.Text Then
            Resp = MsgBox(SAIG.modManFiles.FormatStr(My.Resources.ModVentanas.ConPlayTxt59, 50), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            ' Any answer but Yes keeps the current grid.
            If Resp <> MsgBoxResult.Yes Then Exit Sub
            WinOcupada()
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt60
            Me.Refresh()
            Erase DivGeo
            ' Each row is one cell: columns 0 to 3 hold X0, Y0, X1, Y1, column 4 the count of
            ' element centres inside it and column 5 the sum of their values; Erase first zeroes
            ' the counts and sums, which the loops below only add to.
            ReDim DivGeo(110, 5)
            Try
            If BaseMapa Then
                cmd = CapaBASE.ShapeAsoc.RecordSQL
                CadCon = cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
                cmd.CommandText = "SELECT [" & CadCon & "] FROM [" & CapaBASE.ShapeAsoc.TablaNom & "]"
            Else
                cmd = New OleDb.OleDbCommand
                cnx = New OleDb.OleDbConnection()
                ' The Jet dBASE provider takes the folder as its data source and the file's root
                ' name as the table name.
                CadCon = """" & SAIG.modManFiles.NombreDIR(BaseResul) & """"
                CadCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CadCon & ";Extended Properties=dBASE IV;User ID=Admin;Password= "
                cnx.Close()
                cnx.ConnectionString = CadCon
                cnx.Open()
                cmd.Connection = cnx
                CadCon = cbDatAnal.Items.Item(cbDatAnal.SelectedIndex)
                cmd.CommandText = "SELECT [" & CadCon & "] FROM [" & SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(BaseResul)) & "]"
            End If
            ' Records are paired with layer elements by read order: record i goes with polyline i,
            ' or with circle i when the layer has no polylines.
            Lector = cmd.ExecuteReader
            i = -1
            Do While Lector.Read()
                i = i + 1
                If CapaBASE.CapPoliLineas.Count > 0 Then
                    If i > CapaBASE.CapPoliLineas.Count Then
                        Exit Do
                    End If
                    ElementoCapa = CapaBASE.CapPoliLineas.Item(i)
                ElseIf CapaBASE.CapCirculos.Count > 0 Then
                    If i > CapaBASE.CapCirculos.Count Then
                        Exit Do
                    End If
                    ElementoCapa = CapaBASE.CapCirculos.Item(i)
                Else
                    Exit Do
                End If

                cont = -1
                ' The step is a ninth of the width, so in exact arithmetic X0 takes ten values and
                ' the last column reaches a ninth past LMaxX; LMinX 0 and LMaxX 90 give X0 = 0,
                ' 10, ..., 90. The bounds are written again for every record with the same values.
                For X0 = CapaBASE.LMinX To CapaBASE.LMaxX Step (CapaBASE.LMaxX - CapaBASE.LMinX) / 9
                    X1 = X0 + (CapaBASE.LMaxX - CapaBASE.LMinX) / 9
                    J = 0
                    ColS = 0
                    For Y0 = CapaBASE.LMinY To CapaBASE.LMaxY Step (CapaBASE.LMaxY - CapaBASE.LMinY) / 9
                        cont = cont + 1
                        Y1 = Y0 + (CapaBASE.LMaxY - CapaBASE.LMinY) / 9
                        DivGeo(cont, 0) = X0
                        DivGeo(cont, 1) = Y0
                        DivGeo(cont, 2) = X1
                        DivGeo(cont, 3) = Y1
                        ' Half-open test: a centre on a cell's left or lower edge counts in that
                        ' cell, one on its right or upper edge in the next, so no centre is
                        ' counted twice.
                        DentroElem = (X0 <= ElementoCapa.CentroX) And (Y0 <= ElementoCapa.CentroY)
                        DentroElem = DentroElem And (X1 > ElementoCapa.CentroX) And (Y1 > ElementoCapa.CentroY)
                        If DentroElem Then
                            DivGeo(cont, 4) = DivGeo(cont, 4) + 1
                            ' Item(0) is the selected column, the only one in the query.
                            DivGeo(cont, 5) = DivGeo(cont, 5) + Lector.Item(0)
                        End If
                    Next
                Next
                ' Progress fraction; the label is refreshed only after it grows by more than 2
                ' percent, e.g. NumDat 99 and i 3 give 0.03, shown as 3%.
                UA = i / (NumDat + 1)
                If UA - Aux > 0.02 Then
                    Aux = UA
                    lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt60 & " [" & Format(Aux, "0%") & "]"
                    Application.DoEvents()
                    WinOcupada()
                End If
            Loop
            ' Reached only when the whole read succeeded, so the cache key is set only for a
            ' complete grid.
            CapDiv = CapaBASE
            ColCal = cbDatAnal.Text
            Catch
                WinLibre()
                Throw
            Finally
            ' Only the dBASE path creates its own connection and command; in the BaseMapa path the
            ' command comes from the layer's shape association and is not disposed here.
            If Lector IsNot Nothing Then Lector.Close()
            If Not BaseMapa AndAlso cnx IsNot Nothing Then
                cnx.Close()
                cmd.Dispose()
                cnx.Dispose()
            End If
            End Try
            Lector = Nothing
            cmd = Nothing
            cnx = Nothing
        End If

        ' The typed value is parsed and written back, so the box shows the number actually
        ' searched for.
        UA = SAIG.modManFiles.ValNum(cbValProm.Text)
        cbValProm.Text = UA
        ' Nearest-mean search over cells holding at least one element; strict < keeps the first
        ' cell on a tie. Target 10 with cell means 8 and 11 picks the 11 cell (difference 1
        ' against 2).
        DifMin = 1.0E+20F
        cont = -1
        For J = 0 To UBound(DivGeo)
            ' A zero count skips the cell, which also avoids dividing by zero.
            If DivGeo(J, 4) Then
                Aux = DivGeo(J, 5) / DivGeo(J, 4)
                If Math.Abs(UA - Aux) < DifMin Then
                    DifMin = Math.Abs(UA - Aux)
                    cont = J
                End If
            End If
        Next
        ' cont stays -1 when no cell holds any element.
        If cont >= 0 Then
            CentrarVentana(New PointF(DivGeo(cont, 0), DivGeo(cont, 1)), New PointF(DivGeo(cont, 2), DivGeo(cont, 3)))
            CapaBASE.Visible = True
            FrmPrin.saigConPLANO.Regenerar()
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt61 & Format(DivGeo(cont, 5) / DivGeo(cont, 4), "0.00") & "]"
        Else
            lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt62
        End If
        WinLibre()
    End Sub
    'Calculos base CALCULADORA
    Private Sub btCalShape1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCalShape2.Click, btCalShape1.Click
        ' Opens the calculator for the destination table (btCalShape1) or for the grouping file's
        ' .dbf (btCalShape2), passing the tables it may read and the field names it must not
        ' assign.
        Dim Frm As New frmCalCam
        Dim TN As String
        Dim J As Integer
        Dim K As Integer
        Dim LoQue As Integer
        If sender Is btCalShape1 Then
            If cbShapeDest.SelectedIndex < 0 Then
                Beep()
                lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt68
                Exit Sub
            End If
            Frm.ModAgrupar = False
            TN = NomShaReunion
        Else
            TN = NomShaReunion2
            If TN = "" Then
                Beep()
                lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt68
                Exit Sub
            End If
            If My.Computer.FileSystem.FileExists(TN) = False Then
                Beep()
                lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt68
                Exit Sub
            End If
            ' The grouping file is checked for existence, but the .dbf with the same root is what
            ' gets read.
            TN = SAIG.modManFiles.NombreRAIZ(TN) & ".dbf"
            Frm.ModAgrupar = True
        End If
        ' The target's field names plus ID are forbidden as new names; Tablas(0).Columnas takes
        ' this array before grouping names are added, since each ReDim Preserve gives Prohibidos a
        ' new array.
        Frm.Prohibidos = ModPrincipal.NomCamposDBF(TN, True)
        ReDim Preserve Frm.Prohibidos(Frm.Prohibidos.Length)
        Frm.Prohibidos(Frm.Prohibidos.Length - 1) = "ID"
        ReDim Frm.Tablas(0)
        ' The grouping file is no source table: its ID is that of no table of the lists.
        Frm.Tablas(0).ID = IIf(Frm.ModAgrupar, -1, 0)
        Frm.Tablas(0).Nombre = UCase(TN)
        Frm.Tablas(0).Columnas = Frm.Prohibidos
        ' Each ConfVinc column is one link with its tables in rows 1 and 3; when TN is one end, K
        ' points at the other end, which is added as a table. A link with TN at both ends uses row
        ' 1.
        For J = 0 To UBound(ConfVinc, 2)
            K = -1
            If UCase(TN) = UCase(ConfVinc(1, J)) Then
                K = 3
            End If
            If UCase(TN) = UCase(ConfVinc(3, J)) Then
                K = 1
            End If
            If K >= 0 Then
                ReDim Preserve Frm.Tablas(Frm.Tablas.Length)
                ' The ID is the table's index in ArcPosPro, or else ArcPosPro.Length plus its
                ' index in TabVinAdi; with 3 primary files, the second extra table gets 4.
                For LoQue = 0 To ArcPosPro.Length - 1
                    If UCase(ArcPosPro(LoQue)) = UCase(ConfVinc(K, J)) Then
                        Frm.Tablas(Frm.Tablas.Length - 1).ID = LoQue
                        Exit For
                    End If
                Next
                ' A For loop left without Exit For ends with its counter one past the upper bound,
                ' which is how a miss is detected here.
                If LoQue > ArcPosPro.Length - 1 Then
                    For LoQue = 0 To TabVinAdi.Length - 1
                        If UCase(TabVinAdi(LoQue)) = UCase(ConfVinc(K, J)) Then
                            Frm.Tablas(Frm.Tablas.Length - 1).ID = ArcPosPro.Length + LoQue
                            Exit For
                        End If
                    Next
                End If
                Frm.Tablas(Frm.Tablas.Length - 1).Nombre = ConfVinc(K, J)
                Frm.Tablas(Frm.Tablas.Length - 1).Columnas = ModPrincipal.NomCamposDBF(Frm.Tablas(Frm.Tablas.Length - 1).Nombre, True)
            End If
        Next
        ' Tablas(0) keeps its ID unless a primary file shares its root name.
        For J = 0 To ArcPosPro.Length - 1
            If UCase(SAIG.modManFiles.NombreRAIZ(ArcPosPro(J))) = UCase(SAIG.modManFiles.NombreRAIZ(Frm.Tablas(0).Nombre)) Then
                Frm.Tablas(0).ID = J
                Exit For
            End If
        Next
        If sender Is btCalShape2 Then
            ' Names set by earlier grouping commands, the text before " =" in each list line, are
            ' forbidden too.
            For J = 0 To lbComAgrup.Items.Count - 1
                ReDim Preserve Frm.Prohibidos(Frm.Prohibidos.Length)
                Frm.Prohibidos(Frm.Prohibidos.Length - 1) = Mid(lbComAgrup.Items.Item(J), 1, InStr(lbComAgrup.Items.Item(J), " =") - 1)
            Next
            ' In grouping mode every other primary file is offered as a table, with its ArcPosPro
            ' index as ID.
            For J = 0 To ArcPosPro.Length - 1
                If UCase(SAIG.modManFiles.NombreRAIZ(ArcPosPro(J))) <> UCase(SAIG.modManFiles.NombreRAIZ(Frm.Tablas(0).Nombre)) Then
                    ReDim Preserve Frm.Tablas(Frm.Tablas.Length)
                    Frm.Tablas(Frm.Tablas.Length - 1).ID = J
                    Frm.Tablas(Frm.Tablas.Length - 1).Nombre = ArcPosPro(J)
                    Frm.Tablas(Frm.Tablas.Length - 1).Columnas = ModPrincipal.NomCamposDBF(Frm.Tablas(Frm.Tablas.Length - 1).Nombre, True)
                End If
            Next
        End If
        Frm.ShowDialog(Me)
        ' An empty Funcion means the dialog was closed without a command.
        If Frm.Funcion = "" Then
            Frm.Dispose()
            Exit Sub
        End If
        If sender Is btCalShape1 Then
            tbComando.Text = Frm.Funcion
            btAplicarFun1.Enabled = True
        Else
            ' The grouping file cannot be changed while grouping commands exist; btElimAgrup
            ' enables the button again when the list empties.
            btBusdbfPlus.Enabled = False
            btElimAgrup.Enabled = True
            lbComAgrup.Items.Add(Frm.Funcion)
            btAplicarFun2.Enabled = True
        End If
        Frm.Close()
        Frm.Dispose()
        Frm = Nothing
    End Sub

    ''' <summary>
    ''' Asks for a new link between two known tables and appends it to ConfVinc and, as a short
    ''' text, to lbRelTablas.
    ''' </summary>
    Private Sub btAgrVinc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAgrVinc.Click
        Dim Frm As New frmSelCol
        Dim Cad As String
        Dim J As Integer
        Dim GE() As String
        Frm.Left = MousePosition.X
        Frm.Top = MousePosition.Y
        Frm.cbTabla1.Items.Clear()
        Frm.cbTabla2.Items.Clear()
        ' The dialog gets a copy of ArcPosPro with the extra tables appended, so ArcPosPro itself
        ' is not enlarged.
        GE = CType(ArcPosPro.Clone, String())
        For J = 0 To TabVinAdi.Length - 1
            ReDim Preserve GE(GE.Length)
            GE(GE.Length - 1) = UCase(TabVinAdi(J))
        Next

        Frm.Tablas = GE
        AnchoCombo(Frm.cbTabla1)
        AnchoCombo(Frm.cbTabla2)
        Frm.ShowDialog(Me)
        ' An empty RelTabla means the dialog was cancelled.
        If Frm.RelTabla.Length > 0 Then
            ReDim Preserve ConfVinc(4, UBound(ConfVinc, 2) + 1)
            For J = 0 To 4
                ConfVinc(J, UBound(ConfVinc, 2)) = Frm.RelTabla(J)
            Next

            ' RelTabla(0) = "0" marks a link by position, shown as POS with only the two table
            ' names; otherwise fields are linked, shown as CAM with table!field pairs taken from
            ' rows 2 and 4.
            If Frm.RelTabla(0) = "0" Then
                Cad = "POS [" & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(1))), 15) & "];[" _
                    & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(3))), 15) & "]" & Space(10)
            Else
                Cad = "CAM [" & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(1))), 15) & "!" _
                    & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(2))), 10) & "];[" _
                    & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(3))), 15) & "!" _
                    & SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreRAIZ(SAIG.modManFiles.NombreFILE(Frm.RelTabla(4))), 10) & "]" _
                    & Space(10)
            End If
            lbRelTablas.Items.Add(Cad)
        End If
        Frm.Close()
        Frm.Dispose()
        Frm = Nothing
        If lbRelTablas.Items.Count = 0 Then
            btEliVinc.Enabled = False
        Else
            btEliVinc.Enabled = True
        End If
    End Sub

    Private Sub btEliVinc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEliVinc.Click
        Dim J, K As Integer
        Dim Ind As Integer
        If lbRelTablas.Items.Count = 0 Then
            btEliVinc.Enabled = False
            Exit Sub
        End If
        If lbRelTablas.SelectedIndex < 0 Then
            Beep()
            Exit Sub
        End If
        ' List item n is ConfVinc column n+1, because column 0 has no list entry; later columns
        ' shift left one place and the last is dropped.
        Ind = lbRelTablas.SelectedIndex + 1
        For J = Ind To UBound(ConfVinc, 2) - 1
            For K = 0 To 4
                ConfVinc(K, J) = ConfVinc(K, J + 1)
            Next
        Next
        ReDim Preserve ConfVinc(4, UBound(ConfVinc, 2) - 1)
        lbRelTablas.Items.Remove(lbRelTablas.Items.Item(lbRelTablas.SelectedIndex))
        If lbRelTablas.Items.Count = 0 Then
            btEliVinc.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' One file dialog serves both adding extra link tables, several at once, and choosing the
    ''' single grouping file.
    ''' </summary>
    Private Sub btBusdbfVin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBusdbfVin.Click, btBusdbfPlus.Click
        Dim NumAgregados As Integer
        Dim IdArch As Integer
        Dim I As Integer

        pfdVulner.CheckFileExists = True
        pfdVulner.CheckPathExists = True
        pfdVulner.AddExtension = True
        If sender Is btBusdbfVin Then
            pfdVulner.Multiselect = True
            pfdVulner.Title = My.Resources.ModVentanas.ConPlayTxt68
            pfdVulner.Filter = My.Resources.ModVentanas.ConPlayTxt67
        Else
            pfdVulner.Multiselect = False
            pfdVulner.Title = My.Resources.ModVentanas.ConPlayTxt66
            pfdVulner.Filter = My.Resources.ModVentanas.ConPlayTxt65
        End If
        If pfdVulner.ShowDialog(Me) = DialogResult.OK Then
            If sender Is btBusdbfVin Then
                NumAgregados = 0
                For IdArch = 0 To pfdVulner.FileNames.Length - 1
                    ' A chosen file is skipped when its upper-cased root name matches one already
                    ' in ArcPosPro or TabVinAdi; only new files are counted in NumAgregados.
                    For I = 0 To ArcPosPro.Length - 1
                        If (SAIG.modManFiles.NombreRAIZ(UCase(ArcPosPro(I))) = SAIG.modManFiles.NombreRAIZ(UCase(pfdVulner.FileNames(IdArch)))) Then Exit For
                    Next
                    If I > ArcPosPro.Length - 1 Then
                        For I = 0 To TabVinAdi.Length - 1
                            If (SAIG.modManFiles.NombreRAIZ(UCase(TabVinAdi(I))) = SAIG.modManFiles.NombreRAIZ(UCase(pfdVulner.FileNames(IdArch)))) Then Exit For
                        Next
                        If I > TabVinAdi.Length - 1 Then
                            ReDim Preserve TabVinAdi(TabVinAdi.Length)
                            TabVinAdi(TabVinAdi.Length - 1) = pfdVulner.FileNames(IdArch)
                            ' Each new extra table appears both in the link-table list and as a
                            ' possible destination in cbShapeDest.
                            lbArcAdi.Items.Add(UCase(SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreFILE(pfdVulner.FileNames(IdArch)), 50)))
                            cbShapeDest.Items.Add(UCase(SAIG.modManFiles.NomDirCorto(SAIG.modManFiles.NombreFILE(pfdVulner.FileNames(IdArch)), 50)))
                            NumAgregados = NumAgregados + 1
                        End If
                    End If
                Next
                If NumAgregados > 0 Then
                    lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt64 & NumAgregados & My.Resources.ModVentanas.ConPlayTxt63
                Else
                    lbMensaje.Text = My.Resources.ModVentanas.ConPlayTxt70
                End If
            Else
                ' Only the path is kept; btCalShape2 checks later that it still exists.
                NomShaReunion2 = pfdVulner.FileName
                tbShpAgrup.Text = SAIG.modManFiles.NomDirCorto(NomShaReunion2, 25)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected grouping command; once none are left, the grouping file can be chosen
    ''' again and its apply button is disabled.
    ''' </summary>
    Private Sub btElimAgrup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btElimAgrup.Click
        If lbComAgrup.SelectedIndex < 0 Then
            Exit Sub
        End If
        lbComAgrup.Items.Remove(lbComAgrup.Items.Item(lbComAgrup.SelectedIndex))
        If lbComAgrup.Items.Count = 0 Then
            btBusdbfPlus.Enabled = True
            btElimAgrup.Enabled = False
            btAplicarFun2.Enabled = False
        End If
    End Sub


End Class
