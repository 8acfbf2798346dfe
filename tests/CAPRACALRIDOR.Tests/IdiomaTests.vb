Imports System.Globalization
Imports System.Threading
Imports CAPRACALRIDOR
Imports CAPRACALRIDOR.ModPrincipal
Imports Xunit

''' <summary> Interfaz en inglés: la ventana principal creada con la cultura en-US, como la deja Main con LENGUAJE = en-US </summary>
Public Class IdiomaTests
    Implements IClassFixture(Of CierreVentana)

    <Fact>
    Public Sub VentanaPrincipalYMensajesEnIngles()
        Dim Previa As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-US")
        Try
            FrmPrin = New frmPrincipal
            Assert.Equal("&File", FrmPrin.mnuArchivo.Text)
            Assert.Equal("Delete results...", FrmPrin.mnuProyDES.Text)
            Assert.Equal("The language change will take effect the next time the program starts.", CAPRACALRIDOR.My.Resources.ModPrin.MsgIdioma)
        Finally
            Thread.CurrentThread.CurrentUICulture = Previa
        End Try
    End Sub
End Class
