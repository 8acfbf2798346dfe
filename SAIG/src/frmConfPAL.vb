''' <summary>
''' Manual palette: the value and colour of each range of PalAsoc are written by hand.
''' Opened by Paleta when Expandir_Rango or AutoColor is set to Manual.
''' </summary>
Public Class frmConfPAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads Rangos, TotalRangos and Brocha from
    ''' it and fails on Nothing.
    ''' </summary>
    Public PalAsoc As SAIGView.Paleta

    Friend WithEvents dgRangos As New DataGridView
    Friend WithEvents btAceptar As New Button
    Friend WithEvents btCancelar As New Button
    Friend lbAyuda As New Label
    Friend lbNombre As New Label
    Friend WithEvents cdColor As New ColorDialog

    Public Sub New()
        Me.Text = My.Resources.ContRes.ConfPalTxt1
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ShowInTaskbar = False
        Me.ClientSize = New Size(320, 360)
        lbNombre.SetBounds(8, 8, 304, 18)
        dgRangos.SetBounds(8, 30, 304, 250)
        dgRangos.AllowUserToAddRows = False
        dgRangos.AllowUserToDeleteRows = False
        dgRangos.RowHeadersVisible = False
        dgRangos.Columns.Add("Rango", My.Resources.ContRes.ConfPalTxt2)
        dgRangos.Columns.Add("Valor", My.Resources.ContRes.ConfPalTxt3)
        dgRangos.Columns.Add("Color", My.Resources.ContRes.ConfPalTxt4)
        ' Range number and colour cells are read-only, so only the value is typed; colours change
        ' only through the double-click dialog.
        dgRangos.Columns(0).ReadOnly = True
        dgRangos.Columns(2).ReadOnly = True
        lbAyuda.SetBounds(8, 284, 304, 34)
        lbAyuda.Text = My.Resources.ContRes.ConfPalTxt5
        btAceptar.SetBounds(156, 326, 75, 25)
        btAceptar.Text = My.Resources.ContRes.ConfPalTxt6
        btCancelar.SetBounds(237, 326, 75, 25)
        btCancelar.Text = My.Resources.ContRes.ConfPalTxt7
        ' Cancel closes the form without touching the palette. Accept has no DialogResult of its
        ' own, so the form stays open until its handler passes validation.
        btCancelar.DialogResult = DialogResult.Cancel
        Me.AcceptButton = btAceptar
        Me.CancelButton = btCancelar
        Me.Controls.AddRange(New Control() {lbNombre, dgRangos, lbAyuda, btAceptar, btCancelar})
    End Sub

    Private Sub frmConfPAL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Rangos must hold at least TotalRangos values, since the loop below indexes it up to
        ' TotalRangos - 1.
        Dim i As Integer, Valores As Single() = PalAsoc.Rangos
        lbNombre.Text = My.Resources.ContRes.ConfPalTxt9 & " " & PalAsoc.Nombre & "   " & _
                        My.Resources.ContRes.ConfPalTxt10 & " " & PalAsoc.TotalRangos
        For i = 0 To PalAsoc.TotalRangos - 1
            ' Row i matches range i, and the first column shows it 1-based. The colour cell has no
            ' text; its back colour shows the brush colour.
            dgRangos.Rows.Add(i + 1, Valores(i), "")
            dgRangos.Rows(i).Cells(2).Style.BackColor = PalAsoc.Brocha(i).Color
        Next
    End Sub

    Private Sub dgRangos_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgRangos.CellDoubleClick
        ' The header row has RowIndex -1 and is skipped.
        If e.RowIndex < 0 Or e.ColumnIndex <> 2 Then Exit Sub
        ' The dialog starts on the current colour; on cancel the cell keeps it.
        cdColor.Color = dgRangos.Rows(e.RowIndex).Cells(2).Style.BackColor
        If cdColor.ShowDialog(Me) = DialogResult.OK Then
            dgRangos.Rows(e.RowIndex).Cells(2).Style.BackColor = cdColor.Color
        End If
    End Sub

    ''' <summary>
    ''' Writes the values and colours into the palette. Setting AutoColor to Libre keeps every
    ''' colour and makes the palette redraw and tell its layer or grid of the change.
    ''' </summary>
    Private Sub btAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAceptar.Click
        Dim i As Integer, Valores(PalAsoc.TotalRangos - 1) As Single, Col As Color
        For i = 0 To Valores.Length - 1
            ' Every row is checked before anything is written, so a bad value leaves the palette
            ' unchanged. The message gives the 1-based row.
            If Not IsNumeric(dgRangos.Rows(i).Cells(1).Value) Then
                MsgBox(My.Resources.ContRes.ConfPalTxt8 & " " & (i + 1), MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' ValNum turns the culture's decimal separator into a point, so "1,5" under a comma
            ' culture becomes 1.5.
            Valores(i) = CSng(modManFiles.ValNum(CStr(dgRangos.Rows(i).Cells(1).Value)))
        Next
        For i = 0 To Valores.Length - 1
            Col = dgRangos.Rows(i).Cells(2).Style.BackColor
            PalAsoc.Brocha(i).Color = Col
            PalAsoc.Lapiz(i).Color = Col
        Next
        ' Rangos is set before AutoColor, so the redraw that AutoColor starts already sees the new
        ' values.
        PalAsoc.Rangos = Valores
        PalAsoc.AutoColor = SAIGView.ColDist.Libre
        ' Setting DialogResult closes the modal form.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
