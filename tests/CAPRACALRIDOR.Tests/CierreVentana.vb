Imports CAPRACALRIDOR
Imports CAPRACALRIDOR.ModPrincipal

'Al final de una clase de pruebas se libera la ventana principal, para que sus controles no queden a los finalizadores
Public Class CierreVentana
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        'los eventos del mapa son compartidos: la ventana deja de oírlos antes de irse
        If FrmPrin IsNot Nothing AndAlso Not FrmPrin.IsDisposed Then FrmPrin.saigConPLANO = Nothing : FrmPrin.Dispose()
        FrmPrin = Nothing : PansCons = Nothing
        DataGrids = {} : DataGridsLoad = {} : ConDatGrid = -1
    End Sub
End Class
