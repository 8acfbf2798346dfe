Imports WELTEZO.Capra

''' <summary>
''' Ventana principal del editor: abre curvas .fvu, muestra los metadatos de la curva
''' seleccionada y abre el menú de guardar (frmGuardar).
''' </summary>
Public Class Principal

    Private Sub tsbAbrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbAbrir.Click
        ofdAbrir.FileName = ""
        If ofdAbrir.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Call AbrirCurvas(ofdAbrir.FileNames)
    End Sub

    ' Agrega las curvas de los archivos a FunVuls y selecciona la última
    Friend Sub AbrirCurvas(ByVal Archivos() As String)
        For Each Arch As String In Archivos
            Dim Item As New ItemFunVul
            Try
                Item.Funcion = VulnerabilityItem.LeeFVU(Arch)
            Catch ex As Exception
                tsslMensaje.Text = NombreFILE(Arch) & ": " & ex.Message
                Continue For
            End Try
            ReDim Preserve FunVuls(FunVuls.Length)
            FunVuls(FunVuls.Length - 1) = Item
            lbCurvas.Items.Add(NombreRAIZ(NombreFILE(Arch)))
        Next
        lbCurvas.SelectedIndex = lbCurvas.Items.Count - 1
    End Sub

    ' Cada curva de la lista con el nombre de su archivo actual (tras exportarla o guardarla con otro nombre)
    Friend Sub ActualizarNombres()
        For i As Integer = 0 To lbCurvas.Items.Count - 1
            lbCurvas.Items(i) = NombreRAIZ(NombreFILE(FunVuls(i).Funcion.FileName))
        Next
    End Sub

    Private Sub lbCurvas_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbCurvas.SelectedIndexChanged
        CurvaEdit = lbCurvas.SelectedIndex
        If CurvaEdit < 0 Then
            pgMetaDatos.SelectedObject = Nothing
        Else
            pgMetaDatos.SelectedObject = New MetaDATAVulner With {.WELTEZOCurva = FunVuls(CurvaEdit).Funcion}
        End If
    End Sub

    ' El menú de guardar se abre bajo su botón; se oculta solo al perder el foco
    Private Sub tsbGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbGuardar.Click
        frmGuardar.Location = tsHerramientas.PointToScreen(New Point(tsbGuardar.Bounds.Left, tsbGuardar.Bounds.Bottom))
        frmGuardar.Show()
        frmGuardar.Activate()
    End Sub

    ' La cubierta tapa la barra de progreso cuando no hay avance que mostrar
    Private Sub ssEstado_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles ssEstado.Layout
        pbCubreProg.Bounds = Me.RectangleToClient(ssEstado.RectangleToScreen(tspbProgreso.Bounds))
        pbCubreProg.BringToFront()
    End Sub
End Class
