#Region "Imports"

Imports System.ComponentModel

Imports System.Drawing.Drawing2D

Imports System.Math


Imports Crisis.Geometry

Imports WELTEZO.HazardGrid

Imports WELTEZO.FileTypes


Imports WELTEZO.HazardGrid.WELTEZO_ImportFiles

Imports WELTEZO.Capra

#End Region

Partial Public Class SAIGView
	Inherits System.Windows.Forms.UserControl

	Partial Public Class Capa

		Partial Public Class PoliLinea
#Region "Funciones PoliLineas"

#Region "Variables PoliLinea"










#End Region

#Region "Exclusivos de PoliLineas"

			'Redibuja la polilinea segun las variables de control
			Public Sub Redibujar()




				Dim bandLap As Boolean 'True si hay encomendado un lapiz para dibujar
				Dim bandBro As Boolean 'True si hay encomendado un brocha para dibujar

				'variables para dibujar
				Dim EscFin As Single 'escala resultante de la conversion -mm05072009

				Dim DX As Double, DY As Double
				Dim ColorFin As Color

				Dim Parts() As Integer
				Dim PointsD() As Double
				Dim PointsF() As Point

				Dim MXME As Single, MYME As Single
				Dim puntXF As Single, puntYF As Single

				Dim T As Single, X As Single

				Dim ig As Integer, it As Integer, jk As Integer
				Dim ParNum As Integer, LimInf As Integer, LimSup As Integer

				Dim BrocTE As SolidBrush
				Dim Broc As System.Drawing.Brush
				Dim Lapiz As System.Drawing.Pen

				Dim TmpAREA As Single

				Dim posiblesHitsx() As Single
				Dim NumberPosiblesHitsx As Integer
				Dim ScreenPosition As PointF
				Dim FinSize As SizeF

				Dim XMAxM As Single, YMAxM As Single, XMinM As Single, YMinM As Single 'Graficos maximos y minimos


				EscFin = 1

				NumberPosiblesHitsx = -1

				'Marcar como no visible si no se produce redibujado correcto_29012010
				Vis = False

				'' Verifica que tenga capa asociada para dibujar
				If IsNothing(Me.Cap) Then Exit Sub

				' Shapefile shapes need ContPun >= 0; point lists need at least two points.
				If Not Me.ShapAso Is Nothing Then
					If Me.ContPun < 0 Then Exit Sub
				Else
					'Verifica que tenga puntos con que crear el grafico
					If Me.Puntos Is Nothing Then Exit Sub
					If Me.Puntos.Length <= 1 Then Exit Sub
				End If

				' No dibuja si la capa esta deshabilitada12022010
				If Me.Hid Then Exit Sub


				'Seubica por primera vez
				XMAxM = CSng(Geo2DibX(LMaxX + Me.RelX))
				' The box corners are converted to screen units with the same RelX/RelY offset
				' used for the points.
				YMAxM = CSng(Geo2DibY(LMaxY + Me.RelY))
				XMinM = CSng(Geo2DibX(LMinX + Me.RelX))
				YMinM = CSng(Geo2DibY(LMinY + Me.RelY))
				If Not SAIGView.ObjetoVisiblePantalla(XMinM, YMAxM, XMAxM, YMinM) Then Exit Sub

				Vis = True

				' Broc must hold a SolidBrush, or this cast throws. Lap must also be set,
				' because its colour is read next.
				BrocTE = CType(Me.Broc, SolidBrush)

				bandBro = BrocTE.Color.ToArgb <> Color.Transparent.ToArgb
				bandLap = Me.Lap.Color.ToArgb <> Color.Transparent.ToArgb

				'Verifica que por lo menos hay Lapiz o Brocha registrado con que dibujar
				If (Not bandBro) And (Not bandLap) Then Exit Sub

				' DX is reused to hold the screen area of the bounding box. For example, a 2x2
				' pixel box gives 4, which is at most 5, so only a diagonal is drawn.
				' Selection is not applied on this path.
				DX = XMAxM - XMinM
				DY = YMinM - YMAxM
				DX = Abs(DX * DY)

				'Estimacion si el poligono esta por debajo de los 5 pixeles
				If DX <= 5 Then
					'Esta en el limite de tamaño donde es recomendable pintar una linea que el poligono
					Graficos.DrawLine(Me.Lap, XMinM, YMAxM, XMAxM, YMinM)
					Exit Sub
				End If

				'Obtener punto medio del poligono
				MXME = (Me.LMaxX + Me.LMinX) / 2 : MYME = (Me.LMaxY + Me.LMinY) / 2

				'Obtener factor de escalamiento segun la capa que la contiene 
				If Not IsNothing(Cap) Then EscFin = Cap.EscalaGlo

				Lapiz = Me.Lap		'Por defecto va el Lapiz

				' Border selection replaces the pen and keeps the shape's own brush. Fill
				' selection forces filling with the selection brush.
				If Sel = TipoSelección.Borde Then
					Lapiz = SAIGView.LapSelec
					bandLap = True
					Broc = BrocTE
				ElseIf Sel = TipoSelección.Lleno Then
					bandBro = True
					Broc = BrocSelec
				Else
					If bandBro Then
						' The fill alpha comes from the layer, e.g. TransFondo 0.5 gives alpha
						' 128. This changes the colour of the stored brush itself, so the new
						' alpha persists between redraws.
						ColorFin = Color.FromArgb(CType(255 * (Cap.TransFondo), Integer), CType(BrocTE.Color.R, Integer), CType(BrocTE.Color.G, Integer), CType(BrocTE.Color.B, Integer))
						If BrocTE.Color <> ColorFin Then BrocTE.Color = ColorFin
						Broc = BrocTE
					End If
				End If


				' Open polylines are never filled, not even when selected with fill.
				bandBro = bandBro And Me.Cerrada

				'Verifica que por lo menos hay Lapiz o Brocha registrado con que dibujar
				If (Not bandBro) And (Not bandLap) Then Exit Sub

				'***********************************************************************************
				'a) No es un archivo SHP
				'***********************************************************************************
				If IsNothing(Me.ShapAso) Then

					PointsF = New Point(Me.Puntos.Length - 1) {}

					'Calculo de puntos en pantalla segun conv. de escalamiento
					For ig = 0 To Me.Puntos.Length - 1
						' Each vertex is scaled about the bounding-box centre before RelX/RelY
						' are added. For example, with centre 10, point 12, EscPol 1 and
						' EscFin 2, the result is (12-10)*1*2+10 = 14.
						puntXF = (Me.Puntos(ig).X - MXME) * Me.EscPol * EscFin + MXME : puntYF = (Me.Puntos(ig).Y - MYME) * Me.EscPol * EscFin + MYME
						PointsF(ig).X = CType(Geo2DibX(puntXF + Me.RelX), Integer)
						PointsF(ig).Y = CType(Geo2DibY(puntYF + Me.RelY), Integer)
					Next

					' A nonzero Suav is used as the spline tension. DrawLines and DrawCurve do
					' not join the last point back to the first.
					If (Suav <> 0) Then
						If bandBro Then Graficos.FillClosedCurve(Broc, PointsF, FillMode.Winding, Suav)
						If bandLap Then Graficos.DrawCurve(Lapiz, PointsF, Suav)
					Else
						If bandBro Then Graficos.FillPolygon(Broc, PointsF)
						If bandLap Then Graficos.DrawLines(Lapiz, PointsF)
					End If


				Else

					' b) Es un archivo SHP
					'***********************************************************************************

					'Obtener el tipo de figura a la que hace referencia
					TipSha = Me.ShapAso.PointsSHAPE(ID, PointsD, Parts)

					If TipSha = clsShapeFile.TipoShape.Null_Shape Then Exit Sub
					' Appends a closing index ContPun+1 so every part can end one before the
					' next start. For example, Parts {0,5} with ContPun 9 becomes {0,5,10},
					' which gives parts 0..4 and 5..9.
					ReDim Preserve Parts(Parts.Length)
					Parts(Parts.Length - 1) = Me.ContPun + 1

					For ParNum = 0 To Parts.Length - 2
						LimInf = Parts(ParNum)
						LimSup = Parts(ParNum + 1) - 1
						PointsF = New Point(LimSup - LimInf) {}

						'Calculo de puntos en pantalla segun conv. de escalamiento
						For it = LimInf To LimSup
							puntXF = CType(((PointsD(2 * it) - MXME) * Me.EscPol * EscFin + MXME), Single) : puntYF = CType(((PointsD((2 * it) + 1) - MYME) * Me.EscPol * EscFin + MYME), Single)
							PointsF(it - LimInf).X = CType(Geo2DibX(puntXF + Me.RelX), Integer)
							PointsF(it - LimInf).Y = CType(Geo2DibY(puntYF + Me.RelY), Integer)
						Next

						If Me.Suav <> 0 Then
							' Only the first part is filled; later parts are drawn as outlines
							' only.
							If bandBro And ParNum = 0 Then
								Graficos.FillClosedCurve(Broc, PointsF, FillMode.Winding, Me.Suav)
							End If
							If bandLap Then Graficos.DrawCurve(Lapiz, PointsF, Me.Suav)
						Else
							If bandBro And ParNum = 0 Then
								Graficos.FillPolygon(Broc, PointsF)
							End If
							If bandLap Then Graficos.DrawLines(Lapiz, PointsF)
						End If
					Next
				End If

				If Not (Cap.VerTag Or Cap.VerID) Then Exit Sub	'Para este proceso no genera Tag

				'*3eraB***********************************************************************************
				'Genera/pega etiquetas 
				'*****************************************************************************************
				'Se asigna con forme a la capa asociada.
				Dim TXTEtiq As String
				TXTEtiq = ""
				If Cap.VerTag Then TXTEtiq = Me.Tag	'muestra el tag
				' Tag then ID, e.g. "Zona[12]"; with only VerID set it is "[12]".
				If Cap.VerID Then TXTEtiq = TXTEtiq & "[" & ID & "]"	'Muestra el ID


				'*****************************************************************************
				'Condiciones para no generar la etiqueta dentro del mismo poligono
				'*****************************************************************************
				'1-Generar la etiqueta abierta para reubicarla en la parte visible del grafico

				' MMH08072010 
				'Proceso para reubicar el texto dentro del grafico cuando no son cerradas y que 
				'se dibuja fuera de la pantallao dentro del mismo poligono

				ScreenPosition.X = CSng(Geo2DibX((Me.LMaxX + Me.LMinX) / 2 + Me.RelX)) : ScreenPosition.Y = CSng(Geo2DibY((Me.LMaxY + Me.LMinY) / 2 + Me.RelY))

				' For open lines the label moves to the visible vertex nearest the box centre.
				' For shapefiles PointsF holds only the last part drawn.
				If Not Cerrada Then
					NumberPosiblesHitsx = -1
					ReDim posiblesHitsx(PointsF.Length - 1)
					'REVISION DATOS DE ENTRADA
					For jk = 0 To (PointsF.Length - 1)
						' A vertex counts as visible when it lies inside 0..AnchoGraf and
						' 0..AltoGraf, bounds included.
						If (PointsF(jk).X >= 0 And PointsF(jk).X <= SAIGView.AnchoGraf) AndAlso (PointsF(jk).Y >= 0 And PointsF(jk).Y <= SAIGView.AltoGraf) Then
							NumberPosiblesHitsx = NumberPosiblesHitsx + 1
							posiblesHitsx(NumberPosiblesHitsx) = jk
						End If
					Next jk

					' No vertex on screen means no label is drawn.
					If NumberPosiblesHitsx < 0 Then Exit Sub

					ReDim Preserve posiblesHitsx(NumberPosiblesHitsx)
					T = Single.PositiveInfinity : X = -1
					'BUSCAREMOS EL MAS CLERO CON LA AYUDA DE LA FUN. POR ELIMINACION
					For jk = 0 To NumberPosiblesHitsx
						' Squared distance is enough for finding the nearest vertex, so no
						' square root is taken.
						TmpAREA = CSng((PointsF(CInt(posiblesHitsx(jk))).X - ScreenPosition.X) ^ 2)
						TmpAREA = CSng(TmpAREA + (PointsF(CInt(posiblesHitsx(jk))).Y - ScreenPosition.Y) ^ 2)
						If T > TmpAREA Then
							X = posiblesHitsx(jk)
							T = TmpAREA
						End If
					Next
					' X holds a vertex index stored as a Single.
					ScreenPosition = PointsF(CType(X, Integer))
				End If

				FinSize = Graficos.MeasureString(TXTEtiq, Cap.Fuente)
				' Shifts the text by half its size so it is centred on the chosen point.
				ScreenPosition.X = ScreenPosition.X - FinSize.Width / 2
				ScreenPosition.Y = ScreenPosition.Y - FinSize.Height / 2

				Graficos.DrawString(TXTEtiq, Cap.Fuente, Cap.TextoBrocha, ScreenPosition)

			End Sub

			''' <summary>
			''' Draws the raw shapefile outline with the given pen: no scaling, RelX/RelY,
			''' selection, fill or label. ShapAso must be set.
			''' </summary>
			Public Sub RedibujarLimite(ByVal Lapiz As System.Drawing.Pen)

				Dim MXMax As Single, MYMax As Single
				Dim MXMin As Single, MYMin As Single
				Dim DX As Single, DY As Single
				Dim Parts() As Integer
				Dim PointsD() As Double
				Dim PuntosParte() As PointF
				Dim IdParte As Integer, it As Integer
				Dim LimInf As Integer, LimSup As Integer

				'Condiciones para "RE-DIBUJAR"
				If Me.ContPun <= 0 Then Exit Sub ' No permitira dibujar objetos que esten vacios
				' Vis follows Hid before the size and visibility checks can change it.
				Vis = Not Hid
				If Hid = True Then Exit Sub 'No dibuja lo que esta deshabilitado
				'Seubica por primera vez
				MXMax = CType(Geo2DibX(Me.LMaxX), Single) : MYMax = CType(Geo2DibY(Me.LMaxY), Single)
				MXMin = CType(Geo2DibX(Me.LMinX), Single) : MYMin = CType(Geo2DibY(Me.LMinY), Single)

				DX = MXMax - MXMin : DY = MYMin - MYMax
				' Skips shapes whose screen width or height is 4 pixels or less.
				If DX <= 4 Or DY <= 4 Then Exit Sub

				'Condicion de visibilidad
				Vis = ObjetoVisible(Me.LMaxX, Me.LMaxY, Me.LMinX, Me.LMinY)

				If Vis = False Then Exit Sub

				'Creacion temporal de puntos en Single
				ReDim PuntosParte(Me.ContPun)

				'Obtener puntos y partes
				Me.ShapAso.PointsSHAPE(Me.ID, PointsD, Parts)

				'Recorre todas las partes
				For IdParte = 0 To (Parts.Length - 1)

					LimInf = Parts(IdParte)
					' The last part ends at ContPun, since no closing index is appended here.
					If IdParte + 1 > Parts.Length - 1 Then
						LimSup = Me.ContPun
					Else
						LimSup = Parts(IdParte + 1) - 1
					End If

					' Replaces the earlier allocation with one sized for this part.
					ReDim PuntosParte(LimSup - LimInf)

					'Calcula puntos y partes
					For it = LimInf To LimSup
						PuntosParte(it - LimInf).X = CSng(Geo2DibX(PointsD(2 * it)))
						PuntosParte(it - LimInf).Y = CSng(Geo2DibY(PointsD((2 * it) + 1)))
					Next

					If Me.Suav <> 0 Then
						Graficos.DrawCurve(Lapiz, PuntosParte, Me.Suav)
					Else
						Graficos.DrawLines(Lapiz, PuntosParte)
					End If

				Next IdParte
			End Sub

			''' <summary>
			''' Lets go of the pen and brush, which are the layer's (or the shared selection ones) and
			''' stay in use by the other objects; Redibujar cannot be used afterwards.
			''' </summary>
			Public Sub Dispose()
				Lap = Nothing
				Broc = Nothing
			End Sub


			''' <summary>
			''' Writes ID and Tag, then, only for point-list shapes, the upper index followed by
			''' X,Y pairs. Readers must use the same order.
			''' </summary>
			Public Sub Save(ByVal Archivo As Integer)
				FilePut(Archivo, Me.ID)
				GuardaSTR(Archivo, Me.Tag)

				If Me.ShapAso Is Nothing Then

					Dim Cuantos As Integer

					If Me.Puntos Is Nothing Then
						Cuantos = -1
					Else
						' Upper index, not count: 3 points are written as 2, and no points as
						' -1.
						Cuantos = Me.Puntos.Length - 1
					End If

					FilePut(Archivo, Cuantos)
					For i As Integer = 0 To Cuantos
						FilePut(Archivo, Puntos(i).X)
						FilePut(Archivo, Puntos(i).Y)
					Next
				End If
			End Sub

			''' <summary>
			''' Reads what Save wrote, in the same order.
			''' </summary>
			Protected Friend Sub Open(ByVal Archivo As Integer)
				FileGet(Archivo, Me.ID)
				Me.Tag = LeerSTR(Archivo)

				If Me.ShapAso Is Nothing Then
					Dim Cuantos As Integer
					FileGet(Archivo, Cuantos)
					If Cuantos >= 0 Then ReDim Me.Puntos(Cuantos) Else Me.Puntos = Nothing
					For i As Integer = 0 To Cuantos
						FileGet(Archivo, Puntos(i).X)
						FileGet(Archivo, Puntos(i).Y)
					Next
					Me.ContPun = Cuantos
				End If
				CalLimites()
			End Sub

#End Region

#End Region
		End Class 'PoliLinea (partial)

#Region "Funciones Clase PaletaEscala"

		Partial Public Class PaletaEscala
#Region "Variables Clase PaletaEscala"
			Private TipRan As TipoEscala
			Private ColRelleno As System.Drawing.Color
			Private BroFONDO As System.Drawing.Brush
			Public GenEvento As Boolean = True

#End Region

#Region "Variables Paleta de Escala"
			Public Const Tipo As TipoDato = TipoDato.PalEscala

			Private Nom As String
			Private TagExt As String
			Public ID As String		' identificador

			Private FRM As String = "0.0"		'Formato de numero
			Private Desc As String = ""
			Private Cap As Capa
			Private WithEvents BorPal As PictureBox

			Protected Friend MaxVAL As Single 'Valor Maximo de los datos
			Protected Friend MinVAL As Single 'Valor mínimo de los datos
			Protected Friend MaxRAD As Single 'Valor Maximo en la pantalla
			Protected Friend MinRAD As Single ' Valor minimo en la pantalla

			Protected Friend MaxESC As Single ' Valor maximo de la escala
			Protected Friend MinESC As Single ' Valor minimo de la escala

			Dim NumRan As Integer = 4
			Dim Rango() As Single
			Dim Fuen As Drawing.Font
			Dim Vis As Boolean = False		'Estado de si dibuja o no

			Dim Lf As Integer
			Dim Tp As Integer
			Dim IniPos As Point
			Dim IniUbiX As Integer
			Dim IniUbiY As Integer
			'Variable para el manejo de otros elemetos
			Dim SelPAL As Boolean
#End Region


#Region "Propiedades paraclase paleta de escala"

			<SRDisplayName("ProGriTxt1"), _
			SRDescriptionAttribute("ProGriTxt96"), _
			SRCategoryAttribute("Rangos"), Browsable(True)> _
			Public Property TotalRangos() As Integer
				Get
					' NumRan stores the number of intervals, one less than the number of
					' values shown.
					Return NumRan + 1
				End Get
				Set(ByVal Value As Integer)
					' Clamps NumRan to 2..20, so the total is 3..21. For example, setting 25
					' reads back as 21.
					Value = Value - 1
					If Value > 20 Then Value = 20
					If Value < 2 Then Value = 2
					If NumRan = Value Then Exit Property
					' ReDim without Preserve clears all range values.
					NumRan = Value : ReDim Rango(NumRan)
					Redibujar()
					BoolSaveUndo = True : CamCONF = True
				End Set
			End Property
			<SRDescriptionAttribute("ProGriTxt65"), _
			Browsable(False), SRCategoryAttribute("Rangos"), SRDisplayName("Rangos")> _
			Public Property Rangos() As System.Array
				Get
					Return Rango
				End Get
				Set(ByVal Value As System.Array)
					Me.Rango = Value
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRDescriptionAttribute("ProGriTxt45"), Browsable(True), SRDisplayName("ProGriTxt44"), _
			SRCategoryAttribute("Configuracion")> _
			Public Property Nombre() As String
				Get
					Return Me.Nom
				End Get
				Set(ByVal Value As String)
					Me.Nom = Trim(Value)
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRCategoryAttribute("Rangos"), _
			SRDescriptionAttribute("ProGriTxt68"), SRDisplayName("ProGriTxt69"), Browsable(False)> _
			Public Property MaxDato() As Single
				Get
					Return MaxVAL
				End Get
				Set(ByVal Value As Single)
					' Equal bounds are rejected so the data span used by ExpRan is not zero
					' through this setter.
					If Value = MinVAL Then Exit Property
					MaxVAL = Value
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<Browsable(False), SRCategoryAttribute("Rangos"), _
			SRDescriptionAttribute("ProGriTxt66"), SRDisplayName("ProGriTxt67")> _
			Public Property MinDato() As Single
				Get
					Return MinVAL
				End Get
				Set(ByVal Value As Single)
					If Value = MaxVAL Then Exit Property
					MinVAL = Value
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRCategoryAttribute("Rangos"), _
			SRDescriptionAttribute("ProGriTxt68"), SRDisplayName("ProGriTxt69"), Browsable(True)> _
			Public Property Max() As Single
				Get
					Return MaxESC
				End Get
				Set(ByVal Value As Single)
					If Value = MaxESC Then Exit Property
					' Keeps MinESC strictly below MaxESC.
					If Value <= MinESC Then Exit Property
					MaxESC = Value
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRDescriptionAttribute("ProGriTxt66"), SRDisplayName("ProGriTxt67"), Browsable(True), _
			SRCategoryAttribute("Rangos")> _
			Public Property Min() As Single
				Get
					Return MinESC
				End Get
				Set(ByVal Value As Single)
					If Value = MinESC Then Exit Property
					' Keeps MinESC strictly below MaxESC.
					If Value >= MaxESC Then Exit Property
					MinESC = Value
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property


			<SRDescriptionAttribute("ProGriTxt47"), Browsable(True), _
			SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt46")> _
			Public Property Descripcion() As String
				Get
					Return Me.Desc
				End Get
				Set(ByVal Value As String)
					Me.Desc = Trim(Value)
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRCategoryAttribute("Configuracion"), _
			SRDescriptionAttribute("ProGriTxt95"), SRDisplayName("ProGriTxt48"), Browsable(True)> _
			Public Property Visible() As SiNO
				Get
					Return CType(Vis, SiNO)
				End Get
				Set(ByVal Value As SiNO)
					Vis = CBool(Value)
					If Vis Then
						' The panel is shown only when Redibujar reports success.
						BorPal.Visible = Redibujar()
					Else
						BorPal.Visible = False
					End If

					If BorPal.Visible Then
						' Moves the panel back inside the graph area when its right or bottom
						' edge falls outside.
						If BorPal.Left + BorPal.Width <= 0 Then BorPal.Left = 0
						If BorPal.Left + BorPal.Width >= SAIGView.AnchoGraf Then BorPal.Left = SAIGView.AnchoGraf - BorPal.Width
						If BorPal.Top + BorPal.Height >= SAIGView.AltoGraf Then BorPal.Top = SAIGView.AltoGraf - BorPal.Height
						If BorPal.Top + BorPal.Height <= 0 Then BorPal.Top = 0
					End If

					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property


			<Browsable(False), SRDescriptionAttribute("ProGriTxt50"), _
			SRDisplayName("ProGriTxt15"), SRCategoryAttribute("Configuracion")> _
			Public ReadOnly Property Imagen() As Drawing.Image
				Get
					Return Me.BorPal.Image
				End Get
			End Property

			<SRCategoryAttribute("Configuracion"), _
			SRDescriptionAttribute("ProGriTxt64"), Browsable(False), _
			SRDisplayName("ProGriTxt63")> _
			Public Property Tag() As String
				Get
					Return TagExt
				End Get
				Set(ByVal Value As String)
					TagExt = Value
					CamCONF = True
				End Set
			End Property

			<SRDisplayName("ProGriTxt51"), Browsable(True), SRCategoryAttribute("Configuracion"), _
			SRDescriptionAttribute("ProGriTxt62")> _
			Public Property Fuente() As System.Drawing.Font
				Get
					Return Fuen
				End Get
				Set(ByVal Value As System.Drawing.Font)
					Me.Fuen = Value
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			<SRDescriptionAttribute("ProGriTxt52"), Browsable(False), _
			SRCategoryAttribute("Configuracion"), SRDisplayName("ProGriTxt53")> _
			Public Property CapaAsociada() As Capa
				Get
					Return Me.Cap
				End Get
				Set(ByVal Value As Capa)
					Me.Cap = Value
					' The layer font is taken only when no font is set, so Cap must be set in
					' that case.
					If IsNothing(Fuen) Then Fuen = Cap.Fuente
					CamCONF = True
				End Set
			End Property

			<SRDisplayName("ProGriTxt13"), Browsable(True), SRCategoryAttribute("Configuracion"), _
			SRDescriptionAttribute("ProGriTxt94")> _
			Public Property Figura() As TipoEscala
				Get
					Return Me.TipRan
				End Get
				Set(ByVal Value As TipoEscala)
					Me.TipRan = Value
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property


			<Browsable(True), SRDisplayName("ProGriTxt93"), _
			SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt92")> _
			Public Property Fondo() As System.Drawing.Color
				Get
					Return ColRelleno
				End Get
				Set(ByVal Value As System.Drawing.Color)
					ColRelleno = Value
					' Disposes the previous brush before replacing it. The hatch is white over
					' ColRelleno.
					If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
					BroFONDO = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, System.Drawing.Color.White, ColRelleno)
					Redibujar()
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			'Registra la ubicacion en x de la Palete.
			<SRDisplayName("ProGriTxt23"), Browsable(True), SRCategoryAttribute("Ubicacion"), _
			SRDescriptionAttribute("ProGriTxt61")> _
			Public Property Left() As Integer
				Get
					Return Lf
				End Get
				Set(ByVal Value As Integer)
					Lf = Value
					BorPal.Left = Lf : CamCONF = True : BoolSaveUndo = True
				End Set
			End Property


			'Registra la ubicacion en y de la Palete.
			<SRCategoryAttribute("Ubicacion"), SRDisplayName("ProGriTxt29"), Browsable(True), _
			SRDescriptionAttribute("ProGriTxt60")> _
			Public Property Top() As Integer
				Get
					Return Tp
				End Get
				Set(ByVal Value As Integer)
					Tp = Value
					' Tp is kept relative to the plot area, but the control itself is offset
					' by AreaPlano.Top. Left has no such offset.
					BorPal.Top = Tp + AreaPlano.Top
					CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			'Registra el ancho del Paleta.
			<Browsable(True), SRDescriptionAttribute("ProGriTxt58"), _
			SRDisplayName("ProGriTxt59"), SRCategoryAttribute("Ubicacion")> _
			Public Property Width() As Integer
				Get
					Return BorPal.Width
				End Get
				Set(ByVal Value As Integer)
					BorPal.Width = Value : CamCONF = True : BoolSaveUndo = True
				End Set
			End Property

			'Registra el alto del Paleta.
			<SRCategoryAttribute("Ubicacion"), Browsable(True), SRDescriptionAttribute("ProGriTxt56"), _
			SRDisplayName("ProGriTxt57")> _
			Public Property Height() As Integer
				Get
					Return BorPal.Height
				End Get
				Set(ByVal Value As Integer)

					BorPal.Height = Value : CamCONF = True : BoolSaveUndo = True

				End Set
			End Property

			<SRDescriptionAttribute("ProGriTxt101"), SRCategoryAttribute("Rangos"), _
			SRDisplayName("ProGriTxt100"), Browsable(True)> _
			Public Property Formato() As String
				Get
					Return FRM
				End Get
				Set(ByVal Value As String)
					FRM = Value
					Redibujar() : CamCONF = True : BoolSaveUndo = True
				End Set
			End Property
#End Region

#Region "Funciones Propias PaletaEscala"

			Protected Friend Sub ExpRan()
				Dim PasoRango As Single
				Dim GO As Integer

				' Splits MinVAL..MaxVAL into NumRan equal steps. For example, 0..100 with
				' NumRan 4 gives 0, 25, 50, 75, 100. Rango must have NumRan+1 elements.
				Rango(NumRan) = MaxVAL
				Rango(0) = MinVAL

				PasoRango = (Rango(NumRan) - Rango(0)) / NumRan

				For GO = 1 To NumRan - 1
					Rango(GO) = PasoRango * GO + Rango(0)
				Next
			End Sub


			Public Sub Arriba()
				BorPal.BringToFront()
			End Sub

			Public Sub Abajo()
				BorPal.SendToBack()
			End Sub

#End Region


			Public Sub New()

				'Variables Generales
				TipRan = TipoEscala.Circulos

				ColRelleno = System.Drawing.Color.SandyBrown
				If Not IsNothing(BroFONDO) Then BroFONDO.Dispose()
				BroFONDO = New System.Drawing.Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, System.Drawing.Color.White, ColRelleno)

				NumRan = 4 : ReDim Rango(NumRan)

				Fuen = New Font("Arial", 7, FontStyle.Bold)

				BorPal = New PictureBox
				BorPal.Visible = False

				Lf = 5
				Tp = 5

				BorPal.Left = Lf : BorPal.Top = Tp
				BorPal.Cursor = Cursors.Hand : BorPal.Width = 200 : BorPal.Height = 68 : BorPal.BackColor = AreaPlano.BackColor
				BorPal.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
				' The bitmap is sized to the initial 200x68; later Width/Height changes do not
				' resize it.
				BorPal.Image = New Bitmap(BorPal.Width, BorPal.Height, Imaging.PixelFormat.Format24bppRgb)
				BorPal.Visible = False

				' The panel is a child control of ControlBase, drawn over the map.
				ControlBase.Controls.Add(BorPal) : BorPal.BringToFront() : ControlBase.Refresh()

			End Sub
		End Class 'PaletaEscala (partial)
#End Region

	End Class 'Capa (partial)
End Class 'SAIGView (partial)
