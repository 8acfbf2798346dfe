' Handles the calculation-point panel of the main form: it fills the scenario list for the chosen
' hazard grid, keeps the three "graph by" checkboxes exclusive, samples the grid at one
' longitude/latitude across every requested scenario, intensity and moment, and plots the results.
' btApliPunCal_Click writes the plotted series to GrafTmp.tmp beside the executable.
' btCopDatAme_Click reads that file back to copy the chart, copy the table or save it as text. The
' two methods must agree on the file's field order, and the reader only works after a successful
' apply. Both long handlers bracket their work with WinOcupada/WinLibre.
Option Strict Off
Option Explicit On

Imports SAIG
Imports SAIG.SAIGView
Imports WELTEZO.MiniGraph
Imports WELTEZO.Capra.LayerSHALELib
Imports WELTEZO.Capra.LayerStrucLib
Imports WELTEZO.ReadWrite
Imports WELTEZO.HazardGrid
Imports WELTEZO.Capra.LayerSHALELib.LS_Declaraciones
Imports WELTEZO.Capra.LayerStrucLib.LE_Declaraciones
Imports WELTEZO.Capra.CapraMetadatos

Partial Public Class frmPrincipal
	Inherits System.Windows.Forms.Form
	
	''=========================================================
	''=========================================================
	Private Sub cbArcAME_SelectedIndexChanged(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbArcAME.SelectedIndexChanged
		' Ignored until SISINI is set, so events raised while the form is still being built do
		' nothing.
		If Not SISINI Then Exit Sub
		
		Dim Cont, Esc, R, Posic As Integer
		Dim Elements() As String
		Dim Texto, Texto2 As String
		Dim Indx As Integer
		Dim AnchoCb As Integer
		Dim AnchoElm As Integer


		ReDim Elements(-1)

		Indx = -1

		Call Refresh()
		Cls_Esc(cbEscAME)
		
		AnchoCb = 0
		
		' Grid lookup compares names case-insensitively; if no grid matches, Posic ends past Count
		' and the handler leaves with the scenario combo already cleared.
		For Posic = 0 To SAIGView.Grillas.Count
			If UCase(SAIGView.Grillas.Item(Posic).Nombre) = UCase(cbArcAME.Text) Then Exit For
		Next Posic
		
		If Posic > SAIGView.Grillas.Count Then Exit Sub


		WinOcupada()
		
		EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt61 '"Inicializando lista de escenarios ..."
		
		
		' The start time is kept as text and converted back on subtraction (Option Strict Off).
		' After 10 seconds the remaining entries get a short "Scenario N" label, without a name or
		' a width measurement.
		Texto2 = Microsoft.VisualBasic.Timer()
		
		ReDim Elements(SAIGView.Grillas.Item(Posic).NumEsc)
		AnchoElm = SAIGView.Grillas.Item(Posic).NumEsc + 1
		' Number of digits for zero padding. With NumEsc = 149 (150 scenarios), Log10(150) = 2.18
		' is stored as 2 in the Integer, then Fix + 1 gives 3, so labels read "001 | name".
		AnchoElm = Math.Log10(AnchoElm)
		AnchoElm = Fix(AnchoElm) + 1
		
		Texto = New String("0", AnchoElm)
		R = 0
		
		For Esc = 0 To SAIGView.Grillas.Item(Posic).NumEsc
			
			If (Microsoft.VisualBasic.Timer() - Texto2) < 10 Then
				
				Texto = Format((Esc + 1), New String("0", AnchoElm)) & " | " & SAIGView.Grillas.Item(Posic).Item_NomEscenario(Esc)
				
				' Indx keeps the widest label in pixels, so the dropdown can be widened to show it
				' in full (plus 10).
				Cont = AnchoTxt(Texto, tscAMEFile.Font)
				If Cont > Indx Then Indx = Cont
			Else
				Texto = My.Resources.ModPrin.ProyPrinTxt62 & Esc + 1 '"Escenario "
			End If
			Elements(Esc) = Texto
		Next Esc
		
		Call AgregarDatosList(cbEscAME.Items, Elements)
		cbEscAME.DropDownWidth = Indx + 10
		
		
		Call WinLibre()
		
		Erase Elements
	End Sub
	
	''=========================================================
	''=========================================================
	Private Sub cbArcAMEGra_CheckedChanged(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles cbMomAMEGra.CheckedChanged, cbEscAMEGra.CheckedChanged, cbIntAMEGra.CheckedChanged
		If Not SISINI Then Exit Sub
		
		Dim Combos(2) As ComboBox
		Dim Checks(2) As CheckBox

		' Static guard: changing Checked on the other boxes raises this same handler again, and
		' the flag makes those nested calls return at once.
		Static Anulado As Boolean = False
		Dim C As Integer
		Dim B As Boolean
		Dim Ind, Max As Integer
		
		Combos(0) = cbEscAME
		Combos(1) = cbIntAME
		Combos(2) = cbMomAME
		
		Checks(0) = cbEscAMEGra
		Checks(1) = cbIntAMEGra
		Checks(2) = cbMomAMEGra
		
		Ind = -1
		
		B = False
		
		If Anulado Then Exit Sub
		Anulado = True
		
		
		'---- Aseguro un check marcado ----
		
		For C = 0 To UBound(Combos)
			' When the sender was just checked, every other box is cleared, so at most one is
			' ticked. When it was unchecked, the loop stops at the first other box still checked,
			' leaving C within range.
			If CBool(sender.Checked) Then
				If Not sender Is Checks(C) Then
					Checks(C).Checked = False
				End If
			ElseIf Not sender Is Checks(C) AndAlso Checks(C).Checked Then
				Exit For
			End If
		Next
		
		'---- Aseguro una combo programable ----
		
		If Not (sender.Checked) And (C > UBound(Combos)) Then
			Checks(0).Checked = True
		End If
		Anulado = False
	End Sub
	
	''=========================================================
	''=========================================================
	Private Sub btUbicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btUbicar.Click
		' Tool -1 with ActivarPunto set makes the map wait for a click that places the calculation
		' point.
		saigConPLANO.Herramienta = 0 - 1
		saigConPLANO.ActivarPunto = True

		EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt63 '"Ahora debe ubicar un punto de calculo usando el mapa ..."
	End Sub

	''=========================================================
	''=========================================================
	Private Sub btApliPunCal_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btApliPunCal.Click

		Dim PosArch As Integer
		Dim CodigosEsc(), CodigosInt(), CodigosMom() As Integer
		Dim PorcPros, UltPorc As Single
		
		Dim Combos(2) As ComboBox
		Dim Checks(2) As CheckBox
		Dim Posic As Integer
		
		Dim TempX, TempIn, TempMo, TempY, TempP As Integer
		Dim TempVr As Double
		Dim ArPuntos(,) As Single
		Dim ArPuCalNum(,) As Integer
		
		Dim GrillaAM As Grilla
		Dim GrillaActiva As Grilla
		Dim Msj As String
		Dim TempEs, TempIntens, TempMoment As Integer
		Dim TempX2, TempIn2, TempMo2 As Integer
		Dim LonPC, LatPC As Single
		Dim ValVar As Boolean
		Dim ArchInd As Integer
		Dim MaxCodPC As Integer
		
		Dim Aux As String
		Dim NumIn As Integer
		Dim LinIn As String
		Dim Arch As Integer
		
		Dim NumMom As Integer
		Dim LinMom As String
		
		Dim CodEsc As Integer
		
		Dim CodInt() As Integer
		Dim CodAM() As Integer
		
		Combos(0) = cbEscAME
		Combos(1) = cbIntAME
		Combos(2) = cbMomAME
		
		Checks(0) = cbEscAMEGra
		Checks(1) = cbIntAMEGra
		Checks(2) = cbMomAMEGra
		
		PosArch = -1
		Msj = ""
		
		
		' Scenario codes are zero-based indexes. An empty combo means every listed scenario, and
		' text equal to the selected item means just that one. Any other text is parsed by
		' ArregloCodIndx, whose non-empty return replaces the combo text.
		If cbEscAME.Text = "" Then
			ReDim CodigosEsc(cbEscAME.Items.Count - 1)
			For CodEsc = 0 To cbEscAME.Items.Count - 1
				CodigosEsc(CodEsc) = CodEsc
			Next CodEsc
		ElseIf cbEscAME.Text = cbEscAME.SelectedItem Then
			ReDim CodigosEsc(0)
			CodigosEsc(0) = cbEscAME.SelectedIndex
		Else
			Msj = ArregloCodIndx(cbEscAME.Text, CodigosEsc)
			
			If Msj <> "" Then cbEscAME.Text = Msj
		End If
		
		' Validation problems go to a message box only when the Apply button itself raised the
		' call; any other sender gets them in the status bar.
		Dim MsjError As Boolean = (sender Is btApliPunCal)

		Msj = ""
		If cbArcAME.SelectedIndex < 0 Then Msj = My.Resources.ModPrin.ProyPrinTxt64 & vbCrLf
		If Checks(0).Checked Then '//si grafico escenario
			' Graphing by scenario needs at least one scenario code. Graphing by intensity or
			' moment needs exactly one, because the X axis then runs over the other dimension.
			If CodigosEsc.Length <= 0 Then Msj = My.Resources.ModPrin.ProyPrinTxt65 & vbCrLf
		Else
			If CodigosEsc.Length <> 1 Then Msj = My.Resources.ModPrin.ProyPrinTxt66 & vbCrLf
		End If
		
		' Only intensity (1) and moment (2) are checked here. An unchecked dimension with an empty
		' combo cannot pick a single value, and the first such gap ends the search.
		For Posic = 1 To 2
			
			If Not Checks(Posic).Checked And (Combos(Posic).Text = "") Then
				Msj = Msj & My.Resources.ModPrin.ProyPrinTxt67 ' "No se determina "
				Select Case Posic
					Case 0
						Msj = Msj & My.Resources.ModPrin.ProyPrinTxt68 & vbCrLf '" cual escenario usar."
					Case 1
						Msj = Msj & My.Resources.ModPrin.ProyPrinTxt69 & vbCrLf '" cual intensidad usar."
					Case 2
						Msj = Msj & My.Resources.ModPrin.ProyPrinTxt70 & vbCrLf '" cual momento usar."
				End Select
				Exit For
			End If
		Next Posic
		
		If Msj <> "" Then
			If MsjError Then
				MsgBox(FormatStr(My.Resources.ModPrin.ProyPrinTxt71 & vbCrLf & Msj, 50), MsgBoxStyle.Exclamation) '"No se puede graficar.")
			Else
				EstadoMensaje.Text = Msj
			End If
			Exit Sub
		End If
		
		tbLonPunCal.Text = ValNum(tbLonPunCal.Text)
		tbLatPunCal.Text = ValNum(tbLatPunCal.Text)
		
		saigConPLANO.PuntoCalculo = New PointF(tbLonPunCal.Text, tbLatPunCal.Text)
		
		For Posic = 0 To SAIGView.Grillas.Count
			If UCase(SAIGView.Grillas.Item(Posic).Nombre) = UCase(cbArcAME.Text) Then Exit For
		Next Posic
		
		If Posic > SAIGView.Grillas.Count Then
			EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt72 '"No se encontro la grilla"
			Exit Sub
		End If
		
		GrillaAM = SAIGView.Grillas.Item(Posic)
		
		' The active grid's scenario/intensity/moment are saved here and restored at SalirApli,
		' because the sampling below moves grid positions.
		GrillaActiva = saigConPLANO.GrillaActiva()
		If Not IsNothing(GrillaActiva) Then
			TempX = GrillaActiva.Escenario
			TempIntens = GrillaActiva.Intensidad
			TempMoment = GrillaActiva.Momento
		End If
		
		Enabled = False
		pbProgreso.Value = 0
		pbProgreso.Visible = True
		
		Call WinOcupada()
		
		AnulActGrilla = True
		
		MaxCodPC = -1
		ArchInd = FreeFile()

		' The previous result file is deleted first, so if this run graphs nothing the copy/save
		' buttons report that there is no data.
		Msj = NombreDIR(System.Windows.Forms.Application.ExecutablePath) & "\GrafTmp.tmp"

		If My.Computer.FileSystem.FileExists(Msj) Then
			My.Computer.FileSystem.DeleteFile(Msj)
		End If

		
		EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt73 '"Aplicando Punto de Calculo ..."
		
		ReDim ArPuntos(1, CodigosEsc.Length - 1)
		ReDim ArPuCalNum(2, CodigosEsc.Length - 1)
		
		' The loop treats CancelPros turning False between scenarios as a user cancel; the
		' DoEvents call below lets UI events run during the loop.
		CancelPros = True
		
		For TempEs = 0 To CodigosEsc.Length - 1
			
			If Not CancelPros Then
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt74 ' "Proceso cancelado por el usuario."
				GoTo SalirApli
			End If
			
			If CodigosEsc(TempEs) > GrillaAM.NumEsc Then Exit For
			
			' ProyPrinTxt75 selects only intensity 0, and ProyPrinTxt76 selects only the last one
			' (NumInt). Otherwise the list is every intensity or the parsed combo text. The grid
			' is positioned on the scenario first, so NumInt is read for that scenario.
			Select Case UCase(Combos(1).Text)
				Case My.Resources.ModPrin.ProyPrinTxt75
					ReDim CodInt(0)
					CodInt(0) = 0
				Case My.Resources.ModPrin.ProyPrinTxt76
					GrillaAM.Escenario = CodigosEsc(TempEs)
					GrillaAM.Intensidad = 0
					GrillaAM.Momento = 0
					ReDim CodInt(0)
					CodInt(0) = GrillaAM.NumInt
				Case Else
					GrillaAM.Escenario = CodigosEsc(TempEs)
					GrillaAM.Intensidad = 0
					GrillaAM.Momento = 0
					
					If cbIntAME.Text = "" Then
						ReDim CodInt(GrillaAM.NumInt)
						For NumIn = 0 To GrillaAM.NumInt
							CodInt(NumIn) = NumIn
						Next NumIn
					Else
						Aux = ArregloCodIndx(cbIntAME.Text, CodInt)
						If Aux <> "" Then cbIntAME.Text = Aux
					End If
			End Select
			
			For NumIn = 0 To CodInt.Length - 1
				
				' Moments are chosen the same way as intensities, with the grid positioned on the
				' current scenario and intensity before NumMom is read.
				Select Case UCase(Combos(2).Text)
					Case My.Resources.ModPrin.ProyPrinTxt75
						ReDim CodAM(0)
						CodAM(0) = 0
					Case My.Resources.ModPrin.ProyPrinTxt76
						GrillaAM.Escenario = CodigosEsc(TempEs)
						GrillaAM.Intensidad = CodInt(NumIn)
						GrillaAM.Momento = 0
						ReDim CodAM(0)
						CodAM(0) = GrillaAM.NumMom
					Case Else
						GrillaAM.Escenario = CodigosEsc(TempEs)
						GrillaAM.Intensidad = CodInt(NumIn)
						GrillaAM.Momento = 0
						
						If cbMomAME.Text = "" Then
							ReDim CodAM(GrillaAM.NumMom)
							For NumMom = 0 To GrillaAM.NumMom
								CodAM(NumMom) = NumMom
							Next NumMom
						Else
							Aux = ArregloCodIndx(cbMomAME.Text, CodAM)
							If Aux <> "" Then cbMomAME.Text = Aux
						End If
				End Select
				
				For NumMom = 0 To CodAM.Length - 1
					
					GrillaAM.Escenario = CodigosEsc(TempEs)
					GrillaAM.Intensidad = CodInt(NumIn)
					GrillaAM.Momento = CodAM(NumMom)
					
					' MaxCodPC advances for every combination, NaN or not, so the X value keeps
					' its place in the full sequence. If the second of three combinations is NaN,
					' the stored X values are 0 and 2.
					TempVr = GrillaAM.Valor(tbLonPunCal.Text, tbLatPunCal.Text, CodigosEsc(TempEs), CodInt(NumIn), CodAM(NumMom))
					MaxCodPC += 1
					If Not Double.IsNaN(TempVr) Then
						PosArch += 1
						' Storage grows 5000 columns at a time when full and is trimmed to PosArch
						' after the loop. Row 0/1 of ArPuntos hold X/value, and the rows of
						' ArPuCalNum hold the scenario, intensity and moment codes.
						If UBound(ArPuntos, 2) < PosArch Then
							ReDim Preserve ArPuntos(1, PosArch + 5000)
							ReDim Preserve ArPuCalNum(2, PosArch + 5000)
						End If
						ArPuntos(0, PosArch) = MaxCodPC
						ArPuntos(1, PosArch) = TempVr
						ArPuCalNum(0, PosArch) = CodigosEsc(TempEs)
						ArPuCalNum(1, PosArch) = CodInt(NumIn)
						ArPuCalNum(2, PosArch) = CodAM(NumMom)
					End If
					
				Next NumMom
			Next NumIn
			
			
			' A DoEvents/refresh happens only when progress has advanced more than one percentage
			' point since the last one; the other iterations just set the bar. With 200 scenarios
			' (0.5% each), TempEs = 3 gives 1.5 > 1 and triggers a refresh.
			If (((100 * TempEs) / CodigosEsc.Length) - UltPorc) > 1 Then
				UltPorc = (100 * TempEs) / CodigosEsc.Length
				System.Windows.Forms.Application.DoEvents()
				WinOcupada()
			Else
				pbProgreso.Value = CInt((100 * TempEs) / CodigosEsc.Length)
			End If
			
		Next TempEs
		
		' A single valid point (PosArch 0) is duplicated into a second column, so the graph and
		' the file receive two identical entries. With no points, PosArch stays -1 and the arrays
		' are trimmed to empty.
		If PosArch = 0 Then
			PosArch += 1
			ReDim Preserve ArPuntos(1, PosArch)
			ReDim Preserve ArPuCalNum(2, PosArch)
			ArPuntos(0, PosArch) = ArPuntos(0, PosArch - 1)
			ArPuntos(1, PosArch) = ArPuntos(1, PosArch - 1)
			For TempP = 0 To 2
				ArPuCalNum(TempP, PosArch) = ArPuCalNum(TempP, PosArch - 1)
			Next
		Else
			ReDim Preserve ArPuntos(1, PosArch)
			ReDim Preserve ArPuCalNum(2, PosArch)
		End If
		
		' The X-axis title comes from the first checked box: scenario, intensity or moment.
		For TempP = 0 To 2
			
			If Checks(TempP).Checked Then
				Select Case TempP
					Case 0
						Msj = My.Resources.ModPrin.ProyPrinTxt77 '"Amenzas"
						Exit For
					Case 1
						Msj = My.Resources.ModPrin.ProyPrinTxt78 '"Intensidad"
						Exit For
					Case 2
						Msj = My.Resources.ModPrin.ProyPrinTxt79 '"Momento"
						Exit For
				End Select
			End If
			
		Next TempP
		
		
		If PosArch <= 0 Then
			EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt80() ' "No hay valores para graficar."
			
			pbGrafEspectro.Image = Nothing
		Else
			
			pbGrafEspectro.Image = New Bitmap(pbGrafEspectro.Width + 5, pbGrafEspectro.Height + 5, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
			
			If GraficaXY(pbGrafEspectro.Image, New Font("Arial", 7), Msj, "Amplitud", GrillaAM.Nombre, ArPuntos, Nothing) Then
				
				' File layout: title length and chars, grid-name length and chars, longitude and
				' latitude as Single, the last column index, then both arrays. btCopDatAme_Click
				' reads the fields in exactly this order.
				FileOpen(ArchInd, NombreDIR(System.Windows.Forms.Application.ExecutablePath) & "\GrafTmp.tmp", OpenMode.Binary)
								
				FilePut(ArchInd, Len(Msj))
				FilePut(ArchInd, Msj, , False)
				
				FilePut(ArchInd, Len(GrillaAM.Nombre))
				FilePut(ArchInd, GrillaAM.Nombre, , False)
				
				FilePut(ArchInd, CSng(tbLonPunCal.Text))
				FilePut(ArchInd, CSng(tbLatPunCal.Text))
				
				FilePut(ArchInd, PosArch)
				FilePut(ArchInd, ArPuntos, , , False)
				FilePut(ArchInd, ArPuCalNum, , , False)
				
				FileClose(ArchInd)
				
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt81()
			Else
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt82()  '"No hay datos para graficar."
			End If
			
		End If
		
' Reached normally or on cancel. It restores the active grid's position and makes it visible, then
' clears AnulActGrilla and re-enables the form.
SalirApli:
		If Not IsNothing(GrillaActiva) Then
			GrillaActiva.Escenario = TempX
			GrillaActiva.Intensidad = TempIntens
			GrillaActiva.Momento = TempMoment
			If Not (GrillaActiva.Visible) Then
				GrillaActiva.Visible = SAIGView.SiNO.Si
			End If
		End If
		
		FileClose(ArchInd)
		
		GrillaAM = Nothing
		GrillaActiva = Nothing
		
		Erase ArPuntos
		Erase ArPuCalNum
		
		AnulActGrilla = False
		
		Call WinLibre()
		
		Enabled = True
	End Sub
	
	''=========================================================
	''=========================================================
	Private Sub btCopDatAme_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btCopGraAme.Click, btCopDatAme.Click, btGuaImaMulPar.Click
		
		' Static guard shared by the three buttons, so a second click while one runs is ignored.
		Static Anulado As Boolean = False
		Dim LinTit, LinIn As String
		Dim ArPuntos(,) As Single
		Dim ArPuNumero(,) As Integer
		Dim NumDatos, NuDa, ArchNum As Integer
		Dim Msj As String
		Dim LonPC, LatPC As Single
		
		ArchNum = FreeFile()
		
		Msj = NombreDIR(System.Windows.Forms.Application.ExecutablePath) & "\GrafTmp.tmp"
		If Not My.Computer.FileSystem.FileExists(Msj) Then
			EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt84 '"  No hay datos para graficar."
			Exit Sub
		End If
		
		If Anulado Then Exit Sub
		Anulado = True
		
		Call WinOcupada()
		
		FileOpen(ArchNum, Msj, OpenMode.Binary)
		
		Try
			
			' Fields are read in the order btApliPunCal_Click wrote them: first the axis title
			' into LinTit, then the grid name into Msj. NumDatos is the last column index, so each
			' array gets NumDatos + 1 columns.
			FileGet(ArchNum, NuDa)
			LinTit = Space(NuDa)
			FileGet(ArchNum, LinTit, , False)
			
			FileGet(ArchNum, NuDa)
			Msj = Space(NuDa)
			FileGet(ArchNum, Msj, , False)
			
			FileGet(ArchNum, LonPC)
			FileGet(ArchNum, LatPC)

			FileGet(ArchNum, NumDatos)
			ReDim ArPuntos(1, NumDatos)
			FileGet(ArchNum, ArPuntos, , , False)
			
			ReDim ArPuNumero(2, NumDatos)
			FileGet(ArchNum, ArPuNumero, , , False)
			
			FileClose(ArchNum)
			
		Catch
			EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt85 '"  El archivo de datos esta corrupto."
			FileClose(ArchNum)
			GoTo SalirGra
		End Try
		
		If btCopGraAme Is sender Then
			
			' The clipboard image is rendered 2 times taller and 2.5 times wider than the
			' on-screen chart, with a larger font.
			TempCopy.Height = pbGrafEspectro.Height * 2
			TempCopy.Width = pbGrafEspectro.Width * 2.5
			
			TempCopy.Image = New Bitmap(TempCopy.Width, TempCopy.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
			
			Call GraficaXY(TempCopy.Image, New Font("Arial", 10), LinTit, "Amplitud", Msj, ArPuntos, Nothing)
			
			System.Windows.Forms.Clipboard.SetDataObject(TempCopy.Image)
			EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt86 '"Grafica copiada al portapapeles."
		Else

			' Saving asks for a file and writes lines to it as they are produced. Copying builds
			' one string instead, and is refused when NumDatos exceeds 1000.
			If btGuaImaMulPar Is sender Then
				ArchNum = FreeFile()
				sfdSaveFile.FileName = ""
				sfdSaveFile.ValidateNames = True
				sfdSaveFile.CheckFileExists = False
				sfdSaveFile.CheckPathExists = True
				sfdSaveFile.Title = My.Resources.ModPrin.ProyPrinTxt87
				sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt88
				If sfdSaveFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
					GoTo SalirGra
				End If
				Microsoft.VisualBasic.FileOpen(ArchNum, sfdSaveFile.FileName, OpenMode.Output)
			ElseIf NumDatos > 1000 Then
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt89 '"No es posible copiar más de 1000 datos."
				GoTo SalirGra

			End If


			' The header names the grid from the current combo text, not from the name stored in
			' the file, followed by the point coordinates and the column titles.
			Msj = "CAPRA-GIS" & vbCrLf & My.Resources.ModPrin.ProyPrinTxt90 & vbTab & cbArcAME.Text
			Msj = Msj & vbCrLf & My.Resources.ModPrin.ProyPrinTxt91 & vbTab & CStr(LonPC)
			Msj = Msj & vbCrLf & My.Resources.ModPrin.ProyPrinTxt92 & vbTab & CStr(LatPC)

			Msj = Msj & vbCrLf & My.Resources.ModPrin.ProyPrinTxt93 & vbTab & My.Resources.ModPrin.ProyPrinTxt94 & vbTab & My.Resources.ModPrin.ProyPrinTxt95 & vbTab & My.Resources.ModPrin.ProyPrinTxt96

			If btGuaImaMulPar Is sender Then
				PrintLine(ArchNum, Msj)
			End If

			' Codes are written one-based (stored index + 1) as scenario, intensity and moment,
			' then the sampled value; the X value in ArPuntos row 0 is not written.
			For NuDa = 0 To UBound(ArPuntos, 2)
				LinIn = CStr(ArPuNumero(0, NuDa) + 1) & vbTab & CStr(ArPuNumero(1, NuDa) + 1) _
				     & vbTab & CStr(ArPuNumero(2, NuDa) + 1) & vbTab & CStr(ArPuntos(1, NuDa))

				If btGuaImaMulPar Is sender Then
					PrintLine(ArchNum, LinIn)
				Else
					Msj = Msj & vbCrLf & LinIn
				End If
			Next NuDa

			If btGuaImaMulPar Is sender Then
				FileClose(ArchNum)
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt97 '"Datos de punto de cálculo guardados."
			Else
				System.Windows.Forms.Clipboard.SetDataObject(Msj)
				EstadoMensaje.Text = My.Resources.ModPrin.ProyPrinTxt98 '"Datos de punto de cálculo copiados al portapapeles."
			End If
		End If

SalirGra:
		Anulado = False
		Call WinLibre()
	End Sub
	
End Class
