Partial Public Class AnimeOBJs
    ''' <summary> Oculta la ventana de resalte, lo que termina su ShowDialog; desde otro hilo pasa por OcultarLocWin</summary>
    Private Sub ApagarLocWIN()
        If LocWin Is Nothing Then Exit Sub
        If LocWin.InvokeRequired Then
            LocWin.Invoke(New OcultarLocWin(AddressOf ApagarLocWIN))
            Exit Sub
        End If
        LocWin.Visible = False
    End Sub
End Class
