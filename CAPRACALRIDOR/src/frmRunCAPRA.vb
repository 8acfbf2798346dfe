' Runs one risk computation for a project file and shows its progress on this form, then ends the
' application. A one-shot timer tick reads the project, runs the risk computation synchronously
' and writes the scenario and event results. Project events report progress at three nested
' levels: exposure, then threat, then scenario. Each event stores its level's percentage in shared
' fields, which feed the overall bar, while record events drive the second bar. EvenAct refreshes
' the elapsed and estimated times and pumps messages so the form repaints during the computation.
Imports System.Threading
Imports WELTEZO.Capra
Imports SystemCAPRA

Public Class frmRunCAPRA
    Public FileCpr As String
    Private WithEvents Cpr As ClaseProyectoCapra
    Public Const ParBus As Single = 0.5
    Private TNuevo As Date

    ''' <summary>
    ''' Counts from the loaded project, used as divisors when nesting lower-level progress into the
    ''' overall bar.
    ''' </summary>
    Private TotEXP As Integer
    Private TotAME As Integer
    Private TotESC As Integer

    ''' <summary>
    ''' Latest percentage reported at each level; finishing a higher level resets the levels below
    ''' it to zero.
    ''' </summary>
    Private PorEXP As Single
    Private PorAME As Single
    Private PorESC As Single

    ''' <summary>
    ''' While True, record-reading progress no longer moves the second bar.
    ''' </summary>
    Private BandACT As Boolean

    ''' <summary>
    ''' Set once results are written, so closing the form no longer asks for confirmation.
    ''' </summary>
    Private FinalCalc As Boolean = False

    Private Sub IniCAL_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles IniCAL.Tick
        ' Disabled first so the whole run happens on a single tick.
        IniCAL.Enabled = False
        If Not My.Computer.FileSystem.FileExists(FileCpr) Then
            MsgBox(FormatStr(My.Resources.ModVentanas.VenRunCAP1, 50), MsgBoxStyle.Critical)
            End
        End If

        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try

        SysCAPRA.VerSystemTest()

        TNuevo = Now
        Cpr = New ClaseProyectoCapra
        Dim Res As Collections.ArrayList
        Dim Er() As String = Nothing
        Try
            Er = Cpr.Lee(FileCpr)
        Catch EX As Exception
            MsgBox(FormatStr(My.Resources.ModVentanas.ConPlayTxt10 _
                           & vbCrLf & EX.Message, 50), MsgBoxStyle.Information Or MsgBoxStyle.SystemModal)
            End
        End Try

        ' Only an error array of more than one element aborts; an array of zero or one element
        ' lets the run continue.
        If Er.Length > 1 Then
            Dim ST As String = My.Resources.ModVentanas.ConPlayTxt6
            For I As Integer = 0 To Er.Length - 1
                ST = ST & vbCrLf & Er(I)
            Next
            MsgBox(FormatStr(ST, 100), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal)
            End
        End If

        TotAME = Cpr.NumTemporalidades
        TotEXP = Cpr.NumArchivosExpo

        PorEXP = 0
        PorAME = 0
        PorESC = 0

        lbFecIni.Text = UCase(Format(TNuevo, "dd/MM/yy hh:mm:ss tt"))
        lbTieTot.Text = Timer2Str(0) 'Tiempo Total 
        lbTieAct.Text = Timer2Str(0) 'Tiempo Actual

        For i As Integer = 1 To Cpr.NumArchivosExpo
            SysCAPRA.SystemTest(Cpr.Exposicion(i), 0)
        Next
        Me.Visible = True
        Me.TopMost = True

        ' Returns a list of messages; the error file below is written only when the list holds
        ' more than one entry.
        Res = Cpr.ComputeRisk(0.5, 0)

        Dim FR As String = NombreRAIZ(FileCpr)
        lbMensaje.Text = My.Resources.ModVentanas.VenRunCAP2
        Application.DoEvents()
        Cpr.ResultadosRiesgo.EscribeResultados(FR, WELTEZO.LossFunctions.ClaseDePerdida.EScenario, True)
        Cpr.ResultadosRiesgo.EscribeResultados(FR, WELTEZO.LossFunctions.ClaseDePerdida.EEvento, True)
        lbTieAct.Text = Timer2Str(0) 'Tiempo Actual

        FinalCalc = True

        'escribir errores
        Try
            If Res.Count > 1 Then
                Dim FR1 As Integer = FreeFile()
                ' Replaces the last three characters of the path, so "proj.cpr" becomes
                ' "proj.err".
                Dim ff As String = Mid(FileCpr, 1, Len(FileCpr) - 3) & "err"
                FileOpen(FR1, ff, OpenMode.Output)
                PrintLine(FR1, My.Resources.ModVentanas.ConPlayTxt8)
                For I As Integer = 0 To Res.Count - 1
                    PrintLine(FR1, Res(I))
                Next
                FileClose(FR1)
                MsgBox(FormatStr(My.Resources.ModVentanas.VenRunCAP3 & ff & "].", 50), MsgBoxStyle.Critical)
            End If
        Catch
        End Try

        End
    End Sub

    Private Sub Cpr_Mensaje(ByVal Texto As String) Handles Cpr.Mensaje
        lbMensaje.Text = Texto
    End Sub

    Private Sub Cpr_TerminoProcesarExposicion(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoProcesarExposicion
        PorEXP = AvanceEnPorcentaje
        BandACT = False
        PorAME = 0
        PorESC = 0
        ActualProgTotal(PorEXP)
    End Sub

    Private Sub Cpr_TerminoAmenaza(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoAmenaza
        PorAME = AvanceEnPorcentaje
        PorESC = 0
        ActualProgTotal(PorAME)
    End Sub

    Private Sub Cpr_TerminoEscenario(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoEscenario
        PorESC = AvanceEnPorcentaje
        ActualAvance(AvanceEnPorcentaje)
        ActualProgTotal(PorESC)
        BandACT = True
    End Sub

    Private Sub Cpr_TerminoLeerRegistro(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoLeerRegistro
        ' Counts 100% reads while reading progress is still shown; the second such read hides
        ' reading progress again until the next exposure resets BandACT.
        Static AcumAv As Byte = 0
        If Not BandACT And AvanceEnPorcentaje = 100 Then
            AcumAv += 1
        End If

        If AcumAv = 2 Then
            AcumAv = 0
            BandACT = True
        End If

        If BandACT Then Exit Sub
        ActualAvance(AvanceEnPorcentaje)
    End Sub

    Private Sub Cpr_TerminoEscribirRegistroRiesgo(ByVal AvanceEnPorcentaje As Double) Handles Cpr.TerminoEscribirRegistroRiesgo
        ActualAvance(AvanceEnPorcentaje)
    End Sub

    'Determina el progreso Actual Y Resto
    Private Sub ActualAvance(ByVal Avance As Single)
        If Avance > 100 Then Avance = 100
        pbProgreso2.Value = Avance
        EvenAct()
    End Sub

    Private Sub ActualProgTotal(ByVal Avance As Single)
        If Avance > 100 Then Avance = 100
        ' Example: with TotEXP=2, TotAME=4, PorEXP=50, PorAME=25 and PorESC=50, Cab is
        ' 50/4+25=37.5, Ava is 37.5/2+50=68.75, and Fix shows 68.
        Dim Cab As Single = PorESC / TotAME + PorAME
        Dim Ava As Double = (Cab / TotEXP + PorEXP)
        If Ava > 100 Then Ava = 100
        pbProgreso1.Value = Fix(Ava)
        EvenAct()
    End Sub

    Private Sub frmRunCAPRA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If FinalCalc Then Exit Sub
        Dim Resp As Integer = MsgBox(FormatStr(My.Resources.ModVentanas.ConPlayTxt21, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical)
        ' Any answer other than Yes cancels the close; Yes ends the whole application mid-run.
        If Resp <> vbYes Then e.Cancel = True : Exit Sub
        End
    End Sub

#Region "MISCELANEOS"

    Sub EvenAct()
        ' Statics persist across calls, so updates are throttled to about once per second.
        Static T0 As Single = DateAndTime.Timer
        Static JB As Single = 0
        Static CorE As Integer = 1
        Dim T0E As Single

        Dim DT As Single = Math.Abs(DateAndTime.Timer - T0)
        If DT < 1 Then Exit Sub

        ' OADate values count days, so multiplying by 24, 60 and 60 gives elapsed seconds.
        Dim TT As Single = Now.ToOADate - TNuevo.ToOADate
        TT = TT * 24
        TT = TT * 60
        TT = TT * 60
        lbTieTot.Text = Timer2Str(TT)

        ' Projects the remaining time from the percentage done. Example: TT=60 and a bar at 20 add
        ' 60/20*81=243 seconds.
        If pbProgreso1.Value <> 0 Then JB += (TT / pbProgreso1.Value) * (101 - pbProgreso1.Value)

        ' Shows the average of the last five estimates, because CorE reaches 5 after five samples
        ' and returns to 1 after the reset and the increment below.
        If CorE >= 5 Then
            T0E = JB / CorE
            lbTieAct.Text = Timer2Str(T0E)
            CorE = 0
            JB = 0
        End If

        T0 = DateAndTime.Timer
        ' The computation runs on this thread, so pumping messages here is what lets the labels
        ' and bars repaint.
        Application.DoEvents()

        CorE += 1
    End Sub

    Private Sub frmRunCAPRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CThread As System.Threading.Thread = System.Threading.Thread.CurrentThread
        Dim CA As System.Globalization.CultureInfo = CThread.CurrentCulture
        Dim CU As System.Globalization.CultureInfo = CThread.CurrentUICulture

        ' Only the first two letters of the culture tag are compared: "ES" selects the Spanish
        ' help file, and every other culture gets the English one.
        Dim Len As String = UCase(Mid(CThread.CurrentCulture.IetfLanguageTag, 1, 2))
        Dim RUTAL As String
        If Len <> "ES" Then
            RUTAL = "CAPRA-GIS(EN).chm"
        Else
            RUTAL = "CAPRA-GIS.chm"
        End If

        hpAyuda.HelpNamespace = DIR_APP & "\" & RUTAL
    End Sub

#End Region

End Class
