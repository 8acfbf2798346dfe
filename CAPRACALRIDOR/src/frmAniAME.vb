' Renders every Escenario-Intensidad-Momento combination of the selected grid once, saving each
' drawn map as a temporary image file, then replays those files as an animation on the main form's
' map control. Play runs the rendering pass only the first time, then starts the timer. The timer
' ticks and every navigation button move between frames by adjusting ConAct and handing off to the
' Next handler. Stop, form closing and the render loop share the Cancelar flag, and a close
' requested during rendering is held back until the loop ends.
Imports System.Globalization
Imports System.Threading

Public Class frmAniAME

    ''' <summary>
    ''' Row 0 holds the scenario, row 1 the intensity and row 2 the moment; each column is one
    ''' animation frame.
    ''' </summary>
    Public CombGraf(,) As Integer 'Combinaciones de Momento-Escenario-Intensidad yá ordenadas
    ''' <summary>
    ''' Index of the frame on screen; the Next handler increments it before use, so callers set it
    ''' one below the frame they want.
    ''' </summary>
    Dim ConAct As Integer = 0
    ''' <summary>
    ''' Index of the last frame actually rendered, which stays below the last column if rendering
    ''' was stopped early.
    ''' </summary>
    Dim TotCom As Integer 'Combinacion q ha y q graficar
    Dim BAND As Boolean = False 'Para indicar si se está corriendo o no la animación
    Dim Cancelar As Boolean = False 'Para verificar si se ha cancelado la animación
    Dim Renderizando As Boolean = False 'Indica si se están generando las gráficas
    Dim CierrePendiente As Boolean = False 'Indica si se pidió cerrar mientras se generaban las gráficas
    Public BanAni As Boolean = False 'Indica si se regresa a reanudar la animación circular


    Private Sub tbVelAniAme_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbVelAniAme.Scroll
        TtMensaje.SetToolTip(tbVelAniAme, tbVelAniAme.Value & " ms")
        ' The slider value, in milliseconds, becomes the delay between frames.
        tmTieAni.Interval = tbVelAniAme.Value
    End Sub
    Private Sub tmTieAni_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmTieAni.Tick
        Call btAniSig_Click(Nothing, Nothing)
    End Sub
    Private Sub btAniPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniPause.Click
        tmTieAni.Enabled = False
        btAniPlay.Enabled = True
        btAniPause.Enabled = False
    End Sub
    Private Sub btAniUlt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniUlt.Click
        ' One less than the last column, so the Next handler's increment lands on the last frame.
        ConAct = UBound(CombGraf, 2) - 1
        Call btAniSig_Click(Nothing, Nothing)
    End Sub
    Private Sub btAniIni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniIni.Click
        ' Minus one, so the Next handler's increment shows frame 0.
        ConAct = -1
        Call btAniSig_Click(Nothing, Nothing)
    End Sub
    Private Sub btAniAtras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniAtras.Click
        ' Going back two and then forward one gives the previous frame, e.g. 5 becomes 4.
        ConAct = ConAct - 2
        Call btAniSig_Click(Nothing, Nothing)
    End Sub
    Private Sub btAniStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniStop.Click
        ' Only raises the flag; the render loop checks it before each frame and clears it when it
        ' stops.
        Cancelar = True
    End Sub
    Private Sub btAniPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniPlay.Click
        Dim A As Integer
        Dim Gr As SAIG.SAIGView.Grilla

        btAniStop.Enabled = True
        btAniPlay.Enabled = False
        ' Frames are rendered only on the first play; later plays, including a resume from
        ' Activated, just restart the timer over the saved files.
        If Not BAND Then
            BAND = True
            For A = 0 To SAIG.SAIGView.Grillas.Count
                ' Case-insensitive match against the grid name chosen in the main form's combo.
                If UCase(SAIG.SAIGView.Grillas(A).Nombre) = UCase(FrmPrin.cbArcAME.Text) Then
                    Gr = SAIG.SAIGView.Grillas(A)
                    Exit For
                End If
            Next A
            ' Starts at -1 so that, after each saved frame, it equals that frame's index.
            TotCom = -1
            Renderizando = True
            For A = 0 To UBound(CombGraf, 2)
                If Cancelar Then
                    ' Clearing the flag also releases the wait loop in FormClosing.
                    Cancelar = False
                    Exit For
                End If
                Gr.Escenario = CombGraf(0, A)
                Gr.Intensidad = CombGraf(1, A)
                Gr.Momento = CombGraf(2, A)
                Gr.AplicarCambios()
                FrmPrin.EstimarEscala()
                'la siguente linea hace que el SAIG pinte cada Grilla en diferentes momentos
                If Gr.Visible = SAIG.SAIGView.SiNO.No Then Gr.Visible = SAIG.SAIGView.SiNO.Si
                SAIG.SAIGView.Redibujar(True, False, False)
                'Se almacena en Disco Cada Grafica
                FrmPrin.saigConPLANO.Picture(True).Save(IO.Path.Combine(DIR_APP, "SalGraf" & A & ".tmp"))
                ' E.g. A = 4 with 10 columns shows frame 5 and 4/10, formatted as 40.00 %.
                lbMensaje.Text = My.Resources.ModVentanas.AniTxt1 & " " & A + 1 & " (" & Format((A / (UBound(CombGraf, 2) + 1)), "0.00 % )")
                Call Retardo(0.05, True)
                TotCom = TotCom + 1
            Next A
            Renderizando = False
        End If

        tmTieAni.Enabled = True 'se activa la Animacion en LARGO

        btAniPause.Enabled = True
        btAniSig.Enabled = True
        btAniUlt.Enabled = True
        btAniStop.Enabled = False
        WinLibre()
        ' Carries out a close that was requested during rendering, now that Renderizando is False.
        If CierrePendiente Then Close()
    End Sub

    Private Sub btAniSig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAniSig.Click
        ConAct = ConAct + 1
        ' Moving past the last rendered frame wraps to 0, e.g. with TotCom 9, ConAct 10 becomes 0,
        ' which makes the animation loop.
        If ConAct > TotCom Then
            btAniUlt.Enabled = False
            btAniSig.Enabled = False
            ConAct = 0
        End If
        If ConAct < TotCom Then
            btAniUlt.Enabled = True
            btAniSig.Enabled = True
        End If
        If ConAct > 0 Then
            btAniIni.Enabled = True
            btAniAtras.Enabled = True
        End If
        If ConAct = 0 Then
            btAniIni.Enabled = False
            btAniAtras.Enabled = False
        End If
        If ConAct = TotCom Then
            btAniUlt.Enabled = False
            btAniSig.Enabled = False
        End If
        ' If the file is missing, the previous picture stays on screen.
        If My.Computer.FileSystem.FileExists(DIR_APP & "\SalGraf" & ConAct & ".tmp") Then
            FrmPrin.saigConPLANO.Picture(False) = Image.FromFile(IO.Path.Combine(DIR_APP, "SalGraf" & ConAct & ".tmp"))
            FrmPrin.saigConPLANO.Refresh()
        End If ' Exist File            
        ' Indices are shown 1-based.
        lbMensaje.Text = My.Resources.ModVentanas.AniTxt2 & CombGraf(0, ConAct) + 1 & " Int: " & CombGraf(1, ConAct) + 1 & " Mom: " & CombGraf(2, ConAct) + 1
    End Sub

    Private Sub frmAniAME_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If BanAni Then
            ' One-shot flag, cleared before calling Play. Play then skips rendering because BAND
            ' is already set.
            BanAni = False
            Call btAniPlay_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub frmAniAME_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmTieAni.Enabled = False
        Cancelar = True
        ' The close is refused while rendering; Play closes the form once its loop finishes.
        If Renderizando Then e.Cancel = True : CierrePendiente = True
        ' When not rendering, Cancelar stays True, so this loop does not run.
        While Cancelar = False
            Call Retardo(0.1, True)
        End While
    End Sub

    Private Sub frmAniAME_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MiCultura As CultureInfo
        Dim MiCultGUI As CultureInfo
        Dim MiHilo As Thread
        Dim Culture As String
        Dim CaprahlpFileName As String

        MiHilo = Thread.CurrentThread
        MiCultura = MiHilo.CurrentCulture
        MiCultGUI = MiHilo.CurrentUICulture

        ' The first two letters of the tag, e.g. "es-CO" gives "ES"; any other language gets the
        ' English help file.
        Culture = UCase(Mid(MiHilo.CurrentCulture.IetfLanguageTag, 1, 2))

        If Culture <> "ES" Then
            CaprahlpFileName = "CAPRA-GIS(EN).chm"
        Else
            CaprahlpFileName = "CAPRA-GIS.chm"
        End If

        hpAyuda.HelpNamespace = DIR_APP & "\" & CaprahlpFileName

    End Sub
End Class
