Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Etiqueta que AvanzarCombo está atendiendo (evita volver a entrar)
    Private am As Object

    '-------------------------------------------------------------------
    'Dibuja el resalte de la pestaña Pest en GrafTABS: la franja de color
    'a la izquierda de la pestaña cubre la fracción Frac de su altura
    '(1 = pestaña activa, 0 = sin resalte)
    '-------------------------------------------------------------------
    Private Sub DibPorcTAB(ByVal Frac As Single, ByVal Pest As Integer, ByVal Redibujar As Boolean)
        Dim Rect As Rectangle
        Dim Alto, Lleno As Integer
        If IsNothing(GrafTABS) Or IsNothing(PosUbiY) Then Exit Sub
        If Pest < 0 Or Pest + 1 > UBound(PosUbiY) Then Exit Sub
        If Frac < 0 Then Frac = 0
        If Frac > 1 Then Frac = 1
        Alto = PosUbiY(Pest + 1) - PosUbiY(Pest) - 4
        If Alto <= 0 Then Exit Sub
        Lleno = CInt(Alto * Frac)
        Rect = New Rectangle(PosLef - 22, PosUbiY(Pest) + 1, 4, Alto)
        GrafTABS.FillRectangle(Brushes.White, Rect)
        If Lleno > 0 Then
            Rect.Height = Lleno
            Using Fondo As New Drawing2D.LinearGradientBrush(New Rectangle(Rect.X, Rect.Y, Rect.Width, Alto), Color.DarkOrange, Color.White, Drawing2D.LinearGradientMode.Horizontal)
                GrafTABS.FillRectangle(Fondo, Rect)
            End Using
        End If
        If Redibujar Then pcFondHerr.Refresh()
    End Sub

    'Limpia la lista de escenarios de la amenaza
    Private Sub Cls_Esc(ByVal Combo As ComboBox)
        Combo.Items.Clear()
        Combo.SelectedIndex = -1
        Combo.Text = ""
    End Sub

End Class
