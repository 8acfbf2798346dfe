''' <summary>
''' Redraws PropVisual after each property value change so the shown values stay current.
''' </summary>
Public Class frmCONFOBJ

    Private Sub PropVisual_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropVisual.PropertyValueChanged
        PropVisual.Refresh()
    End Sub
End Class
