Imports TutorCLASS
Imports Xunit

''' <summary>
''' Builds a visible form holding a panel and a button, aims an AnimeOBJs at the button through the
''' path of their names, and runs FindControls while a one-shot timer moves the cursor. It then
''' checks the frame's width and screen centre against the button. Last, it waits at most 20 seconds
''' for FinalizaAnimacion and checks that it was raised once.
''' </summary>
Public Class ResalteTests

    <Fact>
    Public Sub FindControlsEncuentraYEnmarcaElControl()
        Using Ventana As New Form()
            Ventana.Name = "frmPrueba"
            Ventana.StartPosition = FormStartPosition.Manual
            Ventana.SetBounds(10, 10, 400, 300)
            Dim Panel As New Panel()
            Panel.Name = "pnBase"
            Panel.SetBounds(20, 20, 300, 200)
            Ventana.Controls.Add(Panel)
            Dim Boton As New Button()
            Boton.Name = "btAceptar"
            Boton.SetBounds(50, 60, 80, 30)
            Panel.Controls.Add(Boton)
            Ventana.Show()
            Application.DoEvents()

            Dim Anime As New AnimeOBJs()
            Anime.AniTime = 0.001
            Anime.Ventana = Ventana
            Anime.AddControl("pnBase.btAceptar")
            Dim Termino As Integer = 0
            AddHandler Anime.FinalizaAnimacion, Sub() Termino += 1
            ' El resalte pulsa hasta que el usuario mueve el ratón sobre él
            Cursor.Position = New Point(200, 150)
            ' A WinForms Timer ticks on the UI thread only while messages are pumped, and stopping
            ' it inside Tick keeps it to a single cursor move.
            Dim Mover As New Timer() With {.Interval = 500}
            AddHandler Mover.Tick, Sub()
                                       Mover.Stop()
                                       Cursor.Position = New Point(260, 200)
                                   End Sub
            Mover.Start()
            Anime.FindControls()
            ' El marco queda sobre el botón (centro en coordenadas de pantalla)
            Assert.True(Anime.ActualAreas())
            Assert.Equal(Boton.Width, Anime(0).Width)
            ' Integer halves of the 80 x 30 button give (40, 15), and the ±1 range below allows
            ' for rounding.
            Dim Centro As Point = Boton.PointToScreen(New Point(Boton.Width \ 2, Boton.Height \ 2))
            Assert.InRange(Anime.CentroControl(0).X, Centro.X - 1, Centro.X + 1)
            Assert.InRange(Anime.CentroControl(0).Y, Centro.Y - 1, Centro.Y + 1)
            Dim Limite As Date = Now.AddSeconds(20)
            Do While Termino = 0 And Now < Limite
                Application.DoEvents()
            Loop
            ' El fin se avisa una sola vez
            Assert.Equal(1, Termino)
        End Using
    End Sub
End Class
