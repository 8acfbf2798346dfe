' Exposes a map layer's display and editing settings as properties for a property grid, with
' category, name and description keys supplied through the SAIGView attributes. Most setters
' follow one pattern: store the value, raise the CamCONF and BoolSaveUndo flags, pass the value on
' to the layer's drawing objects or palettes, and redraw when the layer is visible (EsVis). The
' five data-association properties turn a column name from DatCol into an index, re-apply the data
' with AplicarDatos, and rebuild the sorted ValPos copy in their getters. The colour,
' transparency, pen and brush properties all work on the shared Broc and CapLap objects, so a
' change made through one of them shows up through the others.
Imports System.Data.OleDb
Imports WELTEZO.HazardGrid

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Capa

#Region "Escenario Variables Locales o de variables Globales"
        ''' <summary>
        ''' Posicion (en la puerta secuencial) de inicio de la informacion de la capa (incluye todos los objetos vectoriales y las PARAMETROS de la capa)
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Archivo"), _
        SAIGView.SRDescription("ProGriTxt251"), SAIGView.SRDisplayName("ProGriTxt252"), System.ComponentModel.Browsable(False)> _
        Protected Friend Property PosIniArc() As Long
            Get
                ' Plain wrapper over IniArch, the start of the layer's data in the sequential
                ' file; Browsable(False) keeps it out of the property grid.
                Return IniArch
            End Get
            Set(ByVal value As Long)
                IniArch = value
            End Set
        End Property
        ''' <summary>
        ''' Posicion (en la puerta secuencial) del fin de la informacion de la capa (incluye todos los objetos vectoriales y las PARAMETROS de la capa)
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Archivo"), _
        SAIGView.SRDescription("ProGriTxt249"), SAIGView.SRDisplayName("ProGriTxt250"), System.ComponentModel.Browsable(False)> _
        Protected Friend Property PosFinArc() As Long
            Get
                ' Plain wrapper over FinArch, which pairs with PosIniArc to mark the end of the
                ' layer's stretch of the sequential file.
                Return FinArch
            End Get
            Set(ByVal value As Long)
                FinArch = value
            End Set
        End Property


#End Region

#Region "Propiedades publicas de valor"

#Region "Caracteristicas de corte"

        ''' <summary>
        ''' Read-only view of SelPol, typed as Object and hidden from the grid.
        ''' </summary>
        <SAIGView.SRCategory("Edicion"), _
        SAIGView.SRDescription("ProGriTxt284"), SAIGView.SRDisplayName("ProGriTxt285"), System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property PolSel() As Object
            Get
                Return SelPol
            End Get
        End Property

        ''' <summary>
        ''' Column that supplies the label text. The getter first rebuilds ValPos as a sorted copy
        ''' of the first ConDatCol+1 names in DatCol, then returns the name at IDCampoTag. It
        ''' returns empty when there are no columns or when the index is -1 or past the end of
        ''' DatCol. The setter matches with UCase, so "name" and "NAME" pick the same column; no
        ''' match leaves IDCampoTag at -1, which the getter reports as empty.
        ''' </summary>
        <SAIGView.SRCategory("VisualDatos"), _
         SAIGView.SRDescription("ProGriTxt294"), SAIGView.SRDisplayName("ProGriTxt295"), System.ComponentModel.Browsable(True), _
                System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property TextoAsoc() As String
            Get
                ' ValPos is cleared first, so it stays Nothing when either early return below
                ' fires.
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                ' Sorting works on the copy, so DatCol keeps its order and the stored column
                ' indexes stay valid.
                Array.Sort(ValPos)
                If IDCampoTag < 0 Or IDCampoTag > DatCol.Length - 1 Then Return ""
                Return DatCol(IDCampoTag)
            End Get
            Set(ByVal value As String)
                ' The index is reset before the search, so a name that is not found clears the
                ' association instead of keeping the old column.
                IDCampoTag = -1
                For I = 0 To ConDatCol
                    If UCase(DatCol(I)) = UCase(value) Then IDCampoTag = I : Exit For
                Next
                ' The column data is re-applied to the layer before the undo flag and the redraw,
                ' so the redraw shows the new association.
                AplicarDatos(True)
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as TextoAsoc, for the column that gives the Y centre, indexed by
        ''' IDCampoCenY.
        ''' </summary>
        <SAIGView.SRCategory("VisualDatos"), _
        SAIGView.SRDescription("ProGriTxt292"), SAIGView.SRDisplayName("ProGriTxt293"), System.ComponentModel.Browsable(True), _
        System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property CenYAsoc() As String
            Get
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                Array.Sort(ValPos)
                If IDCampoCenY < 0 Or IDCampoCenY > DatCol.Length - 1 Then Return ""
                Return DatCol(IDCampoCenY)
            End Get
            Set(ByVal value As String)
                IDCampoCenY = -1
                For I = 0 To ConDatCol
                    If UCase(DatCol(I)) = UCase(value) Then IDCampoCenY = I : Exit For
                Next
                AplicarDatos(True)
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Column that gives the scale values, indexed by IDCampoEsc; unlike the other
        ''' associations, its setter also switches the scale palette PalESC on or off.
        ''' </summary>
        <SAIGView.SRCategory("VisualDatos"), _
        SAIGView.SRDescription("ProGriTxt290"), SAIGView.SRDisplayName("ProGriTxt291"), System.ComponentModel.Browsable(True), _
         System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property EscalaAsoc() As String
            Get
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                Array.Sort(ValPos)
                If IDCampoEsc < 0 Or IDCampoEsc > DatCol.Length - 1 Then Return ""
                Return DatCol(IDCampoEsc)
            End Get
            Set(ByVal value As String)
                IDCampoEsc = -1
                ' The loop variable is declared outside the loop so that its value after the loop
                ' shows whether a match was found.
                Dim i As Integer
                For i = 0 To ConDatCol
                    If UCase(DatCol(i)) = UCase(value) Then
                        IDCampoEsc = i : Exit For
                    End If
                Next
                ' Exit For leaves i on the match; with no match the loop ends with i = ConDatCol +
                ' 1. Example: with ConDatCol = 3 and no match, i is 4, so PalESC is hidden.
                If i > ConDatCol Then PalESC.Visible = SiNO.No Else PalESC.Visible = SiNO.Si
                AplicarDatos(True)
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Column that drives the outline colour, indexed by IDCampoBorde.
        ''' </summary>
        <SAIGView.SRCategory("VisualDatos"), _
        SAIGView.SRDescription("ProGriTxt288"), SAIGView.SRDisplayName("ProGriTxt289"), System.ComponentModel.Browsable(True), _
                                System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property BordeAsoc() As String
            Get
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                Array.Sort(ValPos)
                If IDCampoBorde < 0 Or IDCampoBorde > DatCol.Length - 1 Then Return ""
                Return DatCol(IDCampoBorde)
            End Get
            Set(ByVal value As String)
                IDCampoBorde = -1
                For I = 0 To ConDatCol
                    If UCase(DatCol(I)) = UCase(value) Then IDCampoBorde = I : Exit For
                Next
                ' Border and fill associations exclude each other: choosing a border column drops
                ' any fill column, and FondoAsoc does the reverse.
                If IDCampoBorde >= 0 Then IDCampoColor = -1
                AplicarDatos(True)
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Column that drives the fill colour, indexed by IDCampoColor.
        ''' </summary>
        <SAIGView.SRCategory("VisualDatos"), _
        SAIGView.SRDescription("ProGriTxt286"), SAIGView.SRDisplayName("ProGriTxt287"), System.ComponentModel.Browsable(True), _
         System.ComponentModel.TypeConverter(GetType(ValExpandibles))> _
        Public Property FondoAsoc() As String
            Get
                ValPos = Nothing
                If DatCol Is Nothing Then Return ""
                If ConDatCol < 0 Then Return ""
                ReDim ValPos(ConDatCol)
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                Array.Sort(ValPos)
                If IDCampoColor < 0 Or IDCampoColor > DatCol.Length - 1 Then Return ""
                Return DatCol(IDCampoColor)
            End Get
            Set(ByVal value As String)
                IDCampoColor = -1
                ' With no columns, the setter leaves IDCampoColor at -1 and returns before
                ' AplicarDatos, the undo flag and the redraw; the other association setters have
                ' no such early exit.
                If ConDatCol < 0 Then Exit Property
                For I = 0 To ConDatCol
                    If UCase(DatCol(I)) = UCase(value) Then IDCampoColor = I : Exit For
                Next
                ' Mirror of the rule in BordeAsoc: a found fill column clears the border column.
                If IDCampoColor >= 0 Then IDCampoBorde = -1
                AplicarDatos(True)
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
#End Region

#Region "Caracteristicas de Edicion"

        ''' <summary>
        ''' Devuelve el nombre del atributo usado como ID de los elementos de la capa
        ''' </summary>
        ''' 
        Public ReadOnly Property FieldNamID() As String
            Get
                ' Without a Shape object, the layer reports no ID attribute.
                If IsNothing(Shape) Then Return ""
                Return Shape.IdField
            End Get
        End Property
        ''' <summary>
        ''' Devuelve el nombre del atributo usado como VIS de los elementos de la capa (Determinan si debe ser visible)
        ''' </summary>
        ''' 
        Public ReadOnly Property FieldNamVIS() As String
            Get
                ' Same fallback as FieldNamID: empty when Shape is Nothing.
                If IsNothing(Shape) Then Return ""
                Return Shape.VisField
            End Get
        End Property
        ''' <summary>
        ''' Determina si la capa se puede seleccionar o no
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Edicion"), System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt282"), SAIGView.SRDisplayName("ProGriTxt283")> _
        Public Property Seleccionable() As SiNO
            Get
                Return Sel
            End Get
            Set(ByVal value As SiNO)
                ' Only stores the value and raises the flags; no redraw follows.
                CamCONF = True
                Sel = value
                BoolSaveUndo = True

            End Set
        End Property
        ''' <summary>
        ''' Determina si los objetos de la capa va a aparecer en el grafico de la vista aerea
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Edicion"), SAIGView.SRDescription("ProGriTxt279"), SAIGView.SRDisplayName("ProGriTxt280"), System.ComponentModel.Browsable(True)> _
        Public Property Aerea() As SiNO
            Get
                Return VerAerea
            End Get
            Set(ByVal value As SiNO)
                VerAerea = value
                BoolSaveUndo = True
                ' The aerial view is refreshed right away when one exists, because whether the
                ' layer appears there depends on this flag.
                If Not IsNothing(VistaAerea) Then VistaAerea.RedibujarAerea()
                CamCONF = True
            End Set
        End Property
        ''' <summary>
        ''' Contiene el nombre de la capa
        ''' </summary>
        <SAIGView.SRCategory("Edicion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt44"), SAIGView.SRDescription("ProGriTxt278")> _
        Public Property Nombre() As String
            Get
                Return CapNam
            End Get
            Set(ByVal value As String)
                CamCONF = True
                BoolSaveUndo = True
                ' The old name inside the palette description is replaced before CapNam is
                ' overwritten, because BUSCAREEMPLAZA needs the old name to find it; swapping
                ' these lines would search for the new name instead.
                PalCOL.Descripcion = BUSCAREEMPLAZA(PalCOL.Descripcion, CapNam, value)
                CapNam = value
                PalCOL.Nombre = CapNam
                ' CambioDIR runs only after both CapNam and the palette name hold the new value.
                CambioDIR()
            End Set
        End Property
        ''' <summary>
        ''' Contiene la descripcion de la capa
        ''' </summary>
        <SAIGView.SRCategory("Edicion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt46"), SAIGView.SRDescription("ProGriTxt277")> _
        Public Property Descripcion() As String
            Get
                Return CapDes
            End Get
            Set(ByVal value As String)
                CamCONF = True
                CapDes = value
                BoolSaveUndo = True

            End Set
        End Property

#End Region

#Region "Caracteristicas de Visualizacion"
        ''' <summary>
        ''' Contiene el grado de veces que se aplica degradacion de color al dibujar la capa
        ''' </summary>

        <SAIGView.SRCategory("Visualizacion"), SAIGView.SRDescription("ProGriTxt275"), SAIGView.SRDisplayName("ProGriTxt276"), System.ComponentModel.Browsable(True)> _
        Public Property Degradar() As Integer
            Get
                Return DegCAPA
            End Get
            Set(ByVal value As Integer)
                CamCONF = True
                ' The count is stored as given, with no range check, and then drives a redraw if
                ' the layer is visible.
                DegCAPA = value

                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        ''' Global scale factor of the layer. The setter takes the absolute value and replaces zero
        ''' with 0.000001, so -2 becomes 2 and 0 becomes 0.000001, and the stored factor is never
        ''' zero or negative. It then recomputes the limits and the radii and passes MaxRAD and
        ''' MinRAD to PalESC before ExpRan, so the scale palette is rebuilt from fresh radii.
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), SAIGView.SRDescription("ProGriTxt272"), SAIGView.SRDisplayName("ProGriTxt273"), System.ComponentModel.Browsable(True)> _
        Public Property EscalaGlo() As Single
            Get
                Return EscGlo
            End Get
            Set(ByVal value As Single)
                CamCONF = True
                EscGlo = Math.Abs(value)
                If EscGlo = 0 Then EscGlo = 0.000001
                CalLimites()
                CalcularRadios()
                PalESC.MaxRAD = MaxRAD
                PalESC.MinRAD = MinRAD
                ' PalESC gets this layer as its CapaAsociada before ExpRan runs.
                PalESC.CapaAsociada = Me
                PalESC.ExpRan()
                BoolSaveUndo = True
                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property

        ''' <summary>
        '''   Contiene la fuente con la cual se van a mostrar los textos
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), SAIGView.SRDescription("ProGriTxt271"), SAIGView.SRDisplayName("ProGriTxt51"), System.ComponentModel.Browsable(True)> _
        Public Property Fuente() As Font
            Get
                Return CapFuente
            End Get
            Set(ByVal value As Font)
                ' K is the ratio of the new font size to the old one, used to rescale each text's
                ' height so labels keep their proportion; for example, going from 10 to 15 points
                ' gives K = 1.5, and a height of 4 becomes 6. With no previous font, K stays 1.
                Dim K As Single = 1
                ' The old font is disposed only after its Size has been read for K.
                If Not CapFuente Is Nothing Then K = value.Size / CapFuente.Size : CapFuente.Dispose()
                CapFuente = value
                For I = 0 To CapTextos.Count
                    CapTextos(I).Fuente = value
                    CapTextos(I).Altura = CapTextos(I).Altura * K
                Next
                CamCONF = True
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property

#Region "Pluma"
        ''' <summary>
        '''   Contiene el ancho del lapiz con el cual se dibujan los objetos de la capa
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), SAIGView.SRDescription("ProGriTxt270"), SAIGView.SRDisplayName("ProGriTxt59"), System.ComponentModel.Browsable(True)> _
        Public Property Ancho() As Single
            Get
                Return CapLap.Width
            End Get
            Set(ByVal value As Single)
                CamCONF = True
                ' The layer pen and every palette range pen, indexes 0 to TotalRangos - 1, get the
                ' same width.
                CapLap.Width = value
                For I = 0 To ((PalCOL.TotalRangos - 1))
                    PalCOL.Lapiz(I).Width = value
                Next
                BoolSaveUndo = True

                ' This redraw runs whether or not the layer is visible, unlike most setters here.
                SAIGView.Redibujar(True, True, True)

                ' Redraws the aerial view's visible-area frame from the current drawing corners
                ' converted to geographic coordinates: X from 0 to AnchoGraf, and Y from AltoGraf
                ' down to 0.
                If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property

        ''' <summary>
        ''' Determina si la escala es visible o no... Tambien si hay informacion de escala
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt268"), SAIGView.SRDisplayName("ProGriTxt269")> _
        Public Property VerEscala() As SiNO
            Get
                ' Reads PalESC.Visible directly.
                Return PalESC.Visible
            End Get
            Set(ByVal value As SiNO)

                CamCONF = True
                BoolSaveUndo = True

                ' Without a scale column (IDCampoEsc < 0), the request is overridden to No, so the
                ' scale palette stays hidden.
                If IDCampoEsc < 0 Then value = SiNO.No
                PalESC.Visible = value
            End Set
        End Property
        ''' <summary>
        ''' Determina si la paleta de color es visible o no
        ''' Tambien revisa si hay informacion para visualizar
        ''' </summary>
        ''' 
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt266"), SAIGView.SRDisplayName("ProGriTxt267")> _
        Public Property VerPaleta() As SiNO
            Get
                Return PalCOL.Visible
            End Get
            Set(ByVal value As SiNO)

                CamCONF = True
                BoolSaveUndo = True

                ' Forced to No unless a fill column or a border column is associated.
                If IDCampoColor < 0 And IDCampoBorde < 0 Then value = SiNO.No
                PalCOL.Visible = value
            End Set
        End Property
        ''' <summary>
        ''' Contiene el color de relleno de los poligonos asociados a la capa
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt265"), SAIGView.SRDescription("ProGriTxt711")> _
        Public Property Relleno() As Color
            Get
                ' The brush type is found from its ToString text; for a SolidBrush, the fill
                ' colour is its Color.
                Dim I As String = Broc.ToString
                If InStr(I, "SolidBrush") > 0 Then
                    Dim K As SolidBrush = Broc
                    Return K.Color
                End If

                ' Other brush types have no single colour, so the default Color, with every
                ' component zero, is returned.
                Dim R As Color

                Return R
            End Get
            Set(ByVal value As Color)

                CamCONF = True

                ' Opaque colours get alpha 255 * TransFondo, so transparency 0.5 gives 127.5,
                ' stored as alpha 128; Color.Transparent is stored untouched and stays fully
                ' clear.
                If value <> Color.Transparent Then
                    ColRelleno = Color.FromArgb(255 * TransFondo, CType(value.R, Integer), CType(value.G, Integer), CType(value.B, Integer))
                Else
                    ColRelleno = value
                End If
                Dim I As String = Broc.ToString
                ' Only a SolidBrush is recoloured, and it is changed in place, so every object
                ' holding Broc picks up the new colour.
                If InStr(I, "SolidBrush") > 0 Then
                    Dim T As SolidBrush = Broc
                    T.Color = ColRelleno
                End If
                BoolSaveUndo = True
                If EsVis Then
                    SAIGView.Redibujar(True, True, True)
                    ' DoEvents pumps pending window messages right after the redraw and before the
                    ' aerial view is updated.
                    Application.DoEvents()

                End If
                If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
        ''' <summary>
        ''' Contiene el color del contorno de los objetos vectoriales asociados a la capa
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt264"), SAIGView.SRDescription("ProGriTxt263")> _
        Public Property Color() As Color
            Get
                Return CapLap.Color
            End Get
            Set(ByVal value As Color)
                CamCONF = True
                ' The shared pen is recoloured in place, so polylines and circles holding CapLap
                ' change too; the redraw here runs whether or not the layer is visible.
                CapLap.Color = value
                BoolSaveUndo = True

                SAIGView.Redibujar(True, True, True)
                Application.DoEvents()
                If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
        ''' <summary>
        ''' Contiene la transparencia de los poligonos asociados a la capa
        ''' Valores de entre 0:completamente transparente --- 1: completamente opaco
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt262"), SAIGView.SRDescription("ProGriTxt261")> _
        Public Property Transparencia() As Single
            Get
                Return (TransFondo)
            End Get
            Set(ByVal value As Single)
                ' Clamped to 0..1: for example, 1.4 becomes 1 and -0.2 becomes 0.
                If (value > 1) Then value = 1
                If (value < 0) Then value = 0
                CamCONF = True
                TransFondo = value
                ' Rebuilds the fill colour with the new alpha and the same RGB; transparency 0.25
                ' gives 63.75, stored as alpha 64.
                ColRelleno = Color.FromArgb(CType((255 * TransFondo), Integer), CType(ColRelleno.R, Integer), CType(ColRelleno.G, Integer), CType(ColRelleno.B, Integer))
                Dim Tipo As String = Broc.ToString
                ' As in Relleno, only a SolidBrush takes the new colour, and the change is made in
                ' place on Broc.
                If InStr(Tipo, "SolidBrush") > 0 Then
                    Dim Salida As System.Drawing.SolidBrush = Broc
                    Salida.Color = ColRelleno
                End If
                Fotos = ArcFot
                BoolSaveUndo = True

                If EsVis Then
                    SAIGView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
                If Not IsNothing(VistaAerea) Then VistaAerea.DibAreaVis(Dib2GeoX(0), Dib2GeoY(AltoGraf), Dib2GeoX(AnchoGraf), Dib2GeoY(0), False)
            End Set
        End Property
#End Region

        ''' <summary>
        '''   Contiene la brocha con la que se dibujan los textos
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(False), SAIGView.SRDisplayName("ProGriTxt260"), SAIGView.SRDescription("ProGriTxt259")> _
        Public Property TextoBrocha() As SolidBrush
            Get
                Return ColTexto
            End Get
            Set(ByVal value As SolidBrush)
                CamCONF = True
                ColTexto = value
                BoolSaveUndo = True

                If EsVis Then
                    SAIGView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
            End Set
        End Property

        ''' <summary>
        '''   Contiene el color de los textos
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDisplayName("ProGriTxt258"), SAIGView.SRDescription("ProGriTxt257")> _
        Public Property TextoColor() As Color
            Get
                ' ColTexto must hold a SolidBrush here, since it is cast to one before its colour
                ' is read.
                Dim K As SolidBrush = ColTexto
                Return K.Color
            End Get
            Set(ByVal value As Color)
                CamCONF = True
                Dim K As SolidBrush = ColTexto
                ' The brush is recoloured in place, so TextoBrocha returns the same object with
                ' the new colour.
                K.Color = value
                BoolSaveUndo = True

                If EsVis Then
                    SAIGView.Redibujar(True, True, True)
                    Application.DoEvents()
                End If
            End Set
        End Property

#End Region

        ''' <summary>
        '''   Contiene el lapiz de contorno de los poligonos
        ''' </summary>
        <System.ComponentModel.Browsable(False), SAIGView.SRDescription("ProGriTxt256"), SAIGView.SRCategory("Visualizacion"), SAIGView.SRDisplayName("ProGriTxt42")> _
        Public Property Lapiz() As Pen
            Get
                Return CapLap
            End Get
            Set(ByVal value As Pen)
                ' The previous pen is disposed, then the new one is stored and handed to the
                ' polylines and circles, so the objects stop referring to the old pen.
                If Not CapLap Is Nothing Then CapLap.Dispose()
                CapLap = value
                For I = 0 To CapPoliLineas.Count
                    CapPoliLineas(I).Lapiz = value
                Next
                For I = 0 To CapCirculos.Count
                    CapCirculos(I).Lapiz = value
                Next
                CamCONF = True
                BoolSaveUndo = True

                If EsVis Then SAIGView.Redibujar(True, True, True)
            End Set
        End Property
        ''' <summary>
        '''   Contiene la brocha de relleno de los objetos vectoriales
        ''' </summary>
        <System.ComponentModel.Browsable(False), SAIGView.SRDescription("ProGriTxt255"), SAIGView.SRCategory("Visualizacion"), SAIGView.SRDisplayName("ProGriTxt40")> _
        Public Property Brocha() As Brush
            Get
                Return Broc
            End Get
            Set(ByVal value As Brush)
                ' The previous brush is disposed, then the new one goes to the polylines, texts
                ' and circles; this setter does not redraw.
                If Not Broc Is Nothing Then Broc.Dispose()
                CamCONF = True
                Broc = value
                For I = 0 To CapPoliLineas.Count
                    CapPoliLineas(I).Brocha = value
                Next
                For I = 0 To CapTextos.Count
                    CapTextos(I).Brocha = value
                Next
                For I = 0 To CapCirculos.Count
                    CapCirculos(I).Brocha = value
                Next
                BoolSaveUndo = True
            End Set
        End Property

        ''' <summary>
        ''' Location of the layer in the tree; changing it calls CambioDIR, just as renaming does.
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt254"), SAIGView.SRDisplayName("Ubicacion")> _
        Public Property UbiArbol() As String
            Get
                Return DirUbi
            End Get
            Set(ByVal value As String)
                CamCONF = True
                BoolSaveUndo = True
                DirUbi = value
                CambioDIR()
            End Set
        End Property
        ''' <summary>
        '''   Determina el estado de visibilidad
        ''' </summary>
        <SAIGView.SRCategory("Visualizacion"), System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt253"), SAIGView.SRDisplayName("ProGriTxt48")> _
        Public Property Visible() As SiNO
            Get
                ' True only when EsVis and CapCar are both true and, if a Shape exists, its
                ' Archivo is not empty.
                Dim T = EsVis And CapCar
                If Not Shape Is Nothing Then T = T And Not (Shape.Archivo = "")
                Return T
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                ' A Shape with an empty file name forces the layer hidden and skips the rest of
                ' the setter, including CambioCapa.
                If Not Shape Is Nothing AndAlso Shape.Archivo = "" Then EsVis = False : Exit Property

                ' The previous state is kept so that CambioCapa fires only on a real change, not
                ' when the same value is set again.
                Dim Ante As Boolean = EsVis
                EsVis = value
                If value Then
                    ' On showing, the colour palette follows whether a fill or border column is
                    ' set, and PalESC takes the visibility that its Redibujar returns.
                    If FondoAsoc <> "" Or BordeAsoc <> "" Then
                        PalCOLOR.Visible = SiNO.Si
                    Else
                        PalCOLOR.Visible = SiNO.No
                    End If

                    PalESC.Visible = PalESC.Redibujar()
                Else
                    ' Hiding the layer hides both palettes.
                    PalCOLOR.Visible = SiNO.No
                    PalESC.Visible = SiNO.No
                End If

                BoolSaveUndo = True

                If Ante <> EsVis Then CambioCapa(Me)
            End Set
        End Property

#Region "Limites"
        ''' <summary>
        '''   Limite minimo en X de la capa (en coordenadas geograficas)
        ''' </summary>
        <System.ComponentModel.Browsable(True), SAIGView.SRDescription("ProGriTxt247"), SAIGView.SRCategory("Limites"), SAIGView.SRDisplayName("ProGriTxt248")> _
        Public ReadOnly Property LMinX() As Single
            Get
                ' The four limit properties are read-only, so the bounds change only through the
                ' fields LimMinX, LimMinY, LimMaxX and LimMaxY.
                Return LimMinX
            End Get
        End Property
        ''' <summary>
        '''   Limite minimo en Y de la capa (en coordenadas geograficas)
        ''' </summary>
        <System.ComponentModel.Browsable(True), SAIGView.SRCategory("Limites"), SAIGView.SRDescription("ProGriTxt244"), SAIGView.SRDisplayName("ProGriTxt245")> _
        Public ReadOnly Property LMinY() As Single
            Get
                Return LimMinY
            End Get
        End Property
        ''' <summary>
        '''   Limite maximo en X de la capa (en coordenadas geograficas)
        ''' </summary>
        <System.ComponentModel.Browsable(True), SAIGView.SRCategory("Limites"), SAIGView.SRDescription("ProGriTxt242"), SAIGView.SRDisplayName("ProGriTxt243")> _
        Public ReadOnly Property LMaxX() As Single
            Get
                Return LimMaxX
            End Get
        End Property
        ''' <summary>
        '''   Limite maximo en Y de la capa (en coordenadas geograficas)
        ''' </summary>
        <System.ComponentModel.Browsable(True), SAIGView.SRCategory("Limites"), SAIGView.SRDescription("ProGriTxt240"), SAIGView.SRDisplayName("ProGriTxt241")> _
        Public ReadOnly Property LMaxY() As Single
            Get
                Return LimMaxY
            End Get
        End Property
#End Region
#End Region
    End Class

End Class
