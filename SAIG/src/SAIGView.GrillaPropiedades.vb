' Grid properties for the SAIGView property grid, grouped into Visualizacion, Configuracion,
' Archivo and Isolineas categories. Reads come from backing fields, from the visualization object
' ObjVis, from the palette GrillPal or from the isoline layer CapIso. Most setters store the
' value, then set BoolSaveUndo and CamCONF. Depending on what changed, they also call
' CambioGrilla(Me), CambioDIR or SAIGView.Redibujar. Several getters return a neutral value (No,
' 0, -1 or "") when ObjVis is Nothing, so the grid can be shown before a file is loaded.
Imports SAIG.TiposAuxiliares
Imports SAIG.Voronoi
Imports System.Math
Imports System.ComponentModel
Imports SAIG.Geo
Imports SAIG.SRTools

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

#Region "GRILLA"
    Partial Public Class Grilla

        ''' <summary>
        ''' Creates the palette and an isoline layer named "Isolineas" that has no associated shape.
        ''' It then derives a numeric handle from the current time plus a random offset.
        ''' </summary>
        Sub New()
            GrillPal = New Paleta
            CapIso = New Capa
            CapIso.ShapeAsoc = Nothing
            CapIso.Nombre = "Isolineas"
            ' The handle is (OADate - 40177.5 + 10*Rnd) * 1e9, converted with CLng. For example,
            ' OADate 40178.0 with Rnd 0.25 gives 0.5 + 2.5 = 3.0, which becomes 3,000,000,000. The
            ' random term lies in [0,10), so grids created at the same instant can still get
            ' different handles.
            Dim dia As Double = Now.ToOADate - 40177.5
            dia += 10 * Rnd()
            dia *= 1000000000.0#
            GrillaHandle = CLng(dia)
        End Sub

#Region "PROPIEDADES"


        ''' <summary>
        ''' Getter: No without ObjVis; otherwise Yes only when Vis is set and a file name is
        ''' present. The setter also drives the palette and the on/off notifications.
        ''' </summary>
        <SRCategory("Visualizacion"), Browsable(True), SRDescription("ProGriTxt221"), SRDisplayName("Visible")> _
        Public Property Visible() As SiNO
            Get
                If IsNothing(ObjVis) Then Return SiNO.No
                Return Vis And ObjVis.Archivo <> ""
            End Get
            Set(ByVal VV As SiNO)
                ' The Static flag is per instance. While a set on this grid is running, any nested
                ' Visible set on the same grid, for example one triggered by Hide or
                ' GrillaEncendida, is ignored.
                Static EnCambio As Boolean = False
                If IsNothing(ObjVis) Then Exit Property

                ' Without a loaded file the grid is forced hidden. This path returns before
                ' touching the palette, the undo flag or CamCONF.
                If ObjVis.Archivo = "" Then
                    Vis = False
                    Exit Property
                End If

                If EnCambio Then Exit Property
                EnCambio = True
                BoolSaveUndo = True
                ' Vis and the palette's visibility follow the requested value together, so showing
                ' the grid also shows its palette.
                Vis = (VV <> SiNO.No)
                GrillPal.Visible = VV
                Dim i As Integer
                ' Showing this grid hides each other entry of Grillas through Hide(False) before
                ' GrillaEncendida is raised. Hiding only raises GrillaApagada and leaves other
                ' grids untouched.
                If VV Then
                    For i = 0 To Grillas.Count
                        If Grillas(i) IsNot Me Then
                            Grillas(i).Hide(False)
                        End If
                    Next
                    Call GrillaEncendida(Me)
                Else
                    Call GrillaApagada(Me)
                End If
                ' The guard is cleared before CamCONF is set, so later sets are accepted again.
                EnCambio = False

                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' The palette is shown only while the grid itself is visible. For example, with Vis False
        ''' a request for Yes still stores No, because value And Vis evaluates to false.
        ''' </summary>
        <Browsable(True), SRCategory("Visualizacion"), SRDescription("ProGriTxt220"), SRDisplayName("ProGriTxt267")> _
        Public Property VerPaleta() As SiNO
            Get
                Return GrillPal.Visible
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                BoolSaveUndo = True
                GrillPal.Visible = (value And Vis)
            End Set
        End Property

        ''' <summary>
        ''' Renaming marks the grid as changed and calls CambioDIR, in addition to setting the undo
        ''' and configuration flags.
        ''' </summary>
        <SRCategory("Configuracion"), SRDescription("ProGriTxt219"), Browsable(True), SRDisplayName("ProGriTxt44")> _
        Public Property Nombre() As String
            Get
                Return GriNam
            End Get
            Set(ByVal value As String)
                GriNam = value
                BoolSaveUndo = True
                Call CambioDIR()
                CambiosGrilla = True
                CamCONF = True
            End Set
        End Property
        ''' <summary>
        ''' Does nothing when there is no Ame object; otherwise it passes the read-only flag through
        ''' to the metadata display.
        ''' </summary>
        Public Sub VentanaMetadatos(Optional ByVal SoloLectura As Boolean = False)
            If IsNothing(Ame) Then Exit Sub
            Ame.DisplayMetadata(SoloLectura)
        End Sub
        ''' <summary>
        ''' Unlike Nombre, this setter does not call CambioDIR, but it does mark the grid as
        ''' changed.
        ''' </summary>
        <Browsable(True), SRCategory("Configuracion"), SRDisplayName("ProGriTxt46"), SRDescription("ProGriTxt218")> _
        Public Property Descripcion() As String
            Get
                Return GriDes
            End Get
            Set(ByVal value As String)
                GriDes = value
                CambiosGrilla = True
                'NO CAMBIAR EL NOMBRE
                BoolSaveUndo = True
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Changing the location calls CambioDIR like Nombre does, but does not set CambiosGrilla.
        ''' </summary>
        <SRCategory("Configuracion"), SRDisplayName("Ubicacion"), Browsable(True), SRDescription("ProGriTxt254")> _
        Public Property UbiArbol() As String
            Get
                Return DirUbi
            End Get
            Set(ByVal value As String)
                DirUbi = value
                Call CambioDIR()
                BoolSaveUndo = True
                CamCONF = True
            End Set
        End Property


        ''' <summary>
        ''' Hidden from the property grid and set only through code.
        ''' </summary>
        <SRCategory("Configuracion"), SRDisplayName("ProGriTxt262"), Browsable(False), SRDescription("ProGriTxt261")> _
        Public Property Transparencia() As Single
            Get
                Return TransFondo
            End Get
            Set(ByVal value As Single)
                ' The value is clamped to [0,1]. For example, 1.7 becomes 1 and -0.2 becomes 0.
                If value > 1 Then value = 1
                If value < 0 Then value = 0
                ' Setting the current value again returns here with no redraw and no undo flag.
                If TransFondo = value Then Exit Property
                CamCONF = True
                TransFondo = value
                Dim i As Integer
                For i = 0 To GrillPal.TotalRangos - 1
                    Dim COLI As SolidBrush = GrillPal(i)
                    ' Alpha is 255 * TransFondo, with the RGB channels kept. For example, 0.5
                    ' gives 127.5, which the implicit Integer conversion rounds to 128. Each brush
                    ' is written back through the palette indexer.
                    COLI.Color = Color.FromArgb(255 * TransFondo, COLI.Color.R, COLI.Color.G, COLI.Color.B)
                    GrillPal(i) = COLI
                Next
                BoolSaveUndo = True
                ' Redraws all layers and then pumps the message queue so the new transparency is
                ' painted right away.
                SAIGView.Redibujar(True)
                Application.DoEvents()
            End Set
        End Property

        <SRCategory("Configuracion"), SRDisplayName("ProGriTxt216"), Browsable(False), SRDescription("ProGriTxt217")> _
        Public ReadOnly Property Archivo() As String
            Get
                Return ArcGrilla
            End Get
        End Property

        <Browsable(False), SRCategory("Configuracion"), SRDescription("Se han hecho cambios sobre la grilla actual."), SRDisplayName("ProGriTxt33")> _
        Public ReadOnly Property Cambios() As SiNO
            Get
                Return CambiosGrilla
            End Get
        End Property

        'BLOQUE PONDERADO
        <SRDisplayName("ProGriTxt215"), SRCategory("Configuracion"), SRDescription("ProGriTxt214"), Browsable(False)> _
        Public ReadOnly Property CelValidas() As Integer
            Get
                ' Reports 0 both when no visualization object exists and when it has no file.
                If IsNothing(ObjVis) Then Return 0
                If ObjVis.Archivo = "" Then Return 0
                Return ObjVis.CeldasValidas
            End Get
        End Property
        ''' <summary>
        ''' Values of zero or below are stored as 1, so -3 becomes 1. CambioGrilla(Me) runs on every
        ''' set, even when the level does not change.
        ''' </summary>
        <SRCategory("Configuracion"), SRDescription("ProGriTxt212"), SRDisplayName("ProGriTxt213"), Browsable(True)> _
        Public Property Ponderado() As Integer
            Get
                Return NivPon
            End Get
            Set(ByVal NewCantNivel As Integer)
                If NewCantNivel <= 0 Then NewCantNivel = 1
                NivPon = NewCantNivel
                BoolSaveUndo = True
                CambiosGrilla = True
                Call CambioGrilla(Me)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Same rules as Ponderado: non-positive input becomes 1 and CambioGrilla(Me) runs on every
        ''' set.
        ''' </summary>
        <SRDisplayName("ProGriTxt211"), SRDescription("ProGriTxt210"), SRCategory("Configuracion"), Browsable(True)> _
        Public Property Refinado() As Integer
            Get
                Return NivRef
            End Get
            Set(ByVal newvalue As Integer)
                If newvalue <= 0 Then newvalue = 1
                NivRef = newvalue
                BoolSaveUndo = True
                CambiosGrilla = True
                Call CambioGrilla(Me)
                CamCONF = True
            End Set
        End Property

        'BLOQUE CONTENIDO EN EL ARCHIVO
        <SRDisplayName("ProGriTxt209"), SRCategory("Configuracion"), Browsable(True), SRDescription("ProGriTxt208")> _
        Public ReadOnly Property NumEsc() As Integer
            Get
                ' Returns -1 rather than 0 without ObjVis, which sets "no data" apart from a
                ' loaded file's count.
                If IsNothing(ObjVis) Then Return -1
                Return ObjVis.TotEscen
            End Get
        End Property

        ''' <summary>
        ''' TipoAmenaza, NumMom and NumInt read ObjVis directly, with no Nothing check.
        ''' </summary>
        <Browsable(True), SRCategory("Configuracion"), SRDescription("ProGriTxt206"), SRDisplayName("ProGriTxt207")> _
        Public ReadOnly Property TipoAmenaza() As String
            Get
                Return ObjVis.Tipo
            End Get
        End Property

        <Browsable(True), SRCategory("Configuracion"), SRDescription("ProGriTxt204"), SRDisplayName("ProGriTxt205")> _
        Public ReadOnly Property NumMom() As Integer
            Get
                Return ObjVis.TotMomen
            End Get
        End Property

        <Browsable(True), SRCategory("Configuracion"), SRDescription("ProGriTxt202"), SRDisplayName("ProGriTxt203")> _
        Public ReadOnly Property NumInt() As Integer
            Get
                Return ObjVis.TotInten
            End Get
        End Property

        ''' <summary>
        ''' Default property, so a grid can be read as g(x, y). This overload passes only the
        ''' position to ObjVis.Valor.
        ''' </summary>
        <SRCategory("Configuracion"), SRDescription("ProGriTxt200"), SRDisplayName("ProGriTxt201"), Browsable(False)> _
        Default Public ReadOnly Property Valor(ByVal PosX As Single, ByVal PosY As Single) As Double
            Get
                Return ObjVis.Valor(PosX, PosY)
            End Get
        End Property

        ''' <summary>
        ''' Overload that also passes the scenario, intensity and moment indices to ObjVis.Valor.
        ''' </summary>
        <SRCategory("Configuracion"), SRDisplayName("ProGriTxt201"), Browsable(False), SRDescription("ProGriTxt200")> _
        Default Public ReadOnly Property Valor(ByVal PosX As Single, ByVal PosY As Single, ByVal Esc As Integer, ByVal Int As Integer, ByVal Mom As Integer) As Double
            Get
                Return ObjVis.Valor(PosX, PosY, Esc, Int, Mom)
            End Get
        End Property

        'VARIOS
        <SRDisplayName("ProGriTxt199"), SRCategory("Archivo"), Browsable(False), SRDescription("ProGriTxt198")> _
        Public ReadOnly Property InicioArchivo() As Long
            Get
                Return IniArch
            End Get
        End Property
        <Browsable(False), SRDisplayName("ProGriTxt197"), SRDescription("ProGriTxt196"), SRCategory("Archivo")> _
        Public ReadOnly Property FinalArchivo() As Long
            Get
                Return FinArch
            End Get
        End Property

        ''' <summary>
        ''' Stores the associated vulnerability name without redrawing or marking the grid as
        ''' changed.
        ''' </summary>
        <SRDescription("ProGriTxt194"), SRDisplayName("ProGriTxt195"), Browsable(False), SRCategory("Archivo")> _
        Public Property Vulnerabilidad() As String
            Get
                Return VulAsoc
            End Get
            Set(ByVal value As String)
                VulAsoc = value
                BoolSaveUndo = True
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Changing the reference view redraws with all three Redibujar flags set.
        ''' </summary>
        <Browsable(True), SRDescription("ProGriTxt192"), SRDisplayName("ProGriTxt193"), SRCategory("Visualizacion")> _
        Public Property RefVista() As SiNO
            Get
                Return VistaRef
            End Get
            Set(ByVal value As SiNO)
                VistaRef = value
                BoolSaveUndo = True
                Call SAIGView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property
        ''' <summary>
        ''' Returns "" when there is no visualization object; otherwise the scenario index goes
        ''' straight to ObjVis.
        ''' </summary>
        ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
            Get
                If IsNothing(ObjVis) Then Return ""
                Return ObjVis.NomEscenario(Escenario)
            End Get
        End Property
        ''' <summary>
        ''' Forwards to NomEscenario with the same index.
        ''' </summary>
        ReadOnly Property Item_NomEscenario(ByVal Escenario As Integer) As String
            Get
                Return NomEscenario(Escenario)
            End Get
        End Property

        ''' <summary>
        ''' Returns 0 when there is no visualization object.
        ''' </summary>
        <SRDescription("ProGriTxt188"), SRDisplayName("ProGriTxt189"), Browsable(True), SRCategory("Visualizacion")> _
        Public ReadOnly Property Frecuencia() As Single
            Get
                If IsNothing(ObjVis) Then Return 0
                Return ObjVis.FrecEscenario
            End Get
        End Property

        ''' <summary>
        ''' The setter returns early on an unchanged value. Otherwise the new intensity is stored on
        ''' ObjVis before ActNomPal rebuilds the palette description, and CambioGrilla(Me) follows.
        ''' </summary>
        <SRCategory("Visualizacion"), SRDescription("ProGriTxt186"), SRDisplayName("ProGriTxt187"), Browsable(True)> _
        Public Property Intensidad() As Integer
            Get
                If IsNothing(ObjVis) Then Return 0
                Return ObjVis.Intensidad
            End Get
            Set(ByVal value As Integer)
                If ObjVis.Intensidad = value Then Exit Property
                ObjVis.Intensidad = value
                BoolSaveUndo = True
                GrillPal.Descripcion = ActNomPal()
                Call CambioGrilla(Me)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Same sequence as Intensidad for the moment index: compare, store on ObjVis, refresh the
        ''' palette description, call CambioGrilla.
        ''' </summary>
        <SRCategory("Visualizacion"), SRDisplayName("ProGriTxt185"), SRDescription("ProGriTxt184"), Browsable(True)> _
        Public Property Momento() As Integer
            Get
                Return ObjVis.Momento
            End Get
            Set(ByVal value As Integer)
                If ObjVis.Momento = value Then Exit Property
                ObjVis.Momento = value
                BoolSaveUndo = True
                GrillPal.Descripcion = ActNomPal()
                Call CambioGrilla(Me)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Same sequence as Intensidad for the scenario index, except that the undo flag is set
        ''' before the value is stored.
        ''' </summary>
        <SRCategory("Visualizacion"), SRDisplayName("ProGriTxt183"), SRDescription("ProGriTxt182"), Browsable(True)> _
        Public Property Escenario() As Integer
            Get
                If IsNothing(ObjVis) Then Return 0
                Return ObjVis.Escenario
            End Get
            Set(ByVal value As Integer)
                If ObjVis.Escenario = value Then Exit Property
                BoolSaveUndo = True
                ObjVis.Escenario = value
                GrillPal.Descripcion = ActNomPal()
                Call CambioGrilla(Me)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Changing the palette's automatic color distribution sets CamCONF only. It sets no undo
        ''' flag and calls no redraw.
        ''' </summary>
        <SRCategory("Visualizacion"), SRDisplayName("ProGriTxt181"), SRDescription("ProGriTxt180"), Browsable(True)> _
        Public Property ColPal() As ColDist
            Get
                Return GrillPal.AutoColor
            End Get
            Set(ByVal value As ColDist)
                GrillPal.AutoColor = value
                CamCONF = True
            End Set
        End Property

        <Browsable(False), SRCategory("Visualizacion"), SRDisplayName("ProGriTxt181"), SRDescription("ProGriTxt179")> _
        ReadOnly Property Paleta() As Paleta
            Get
                Return GrillPal
            End Get
        End Property

#End Region

#Region "ISOLINEAS"

        ''' <summary>
        ''' The step is stored as an absolute value, so -5 becomes 5. A step of 0 clears the isoline
        ''' polylines and turns isolines off. Any other step rebuilds them with RecalISOlineas. Both
        ''' paths redraw.
        ''' </summary>
        <SRDescription("ProGriTxt176"), SRDisplayName("ProGriTxt177"), Browsable(True), SRCategory("Isolineas")> _
        Public Property Paso() As Single
            Get
                Return PasIso
            End Get
            Set(ByVal value As Single)
                value = Abs(value)
                PasIso = value
                BoolSaveUndo = True
                If value = 0 Then
                    CapIso.CapPoliLineas.Clear()
                    Call SAIGView.Redibujar(True, True, True)
                Else
                    Call RecalISOlineas()
                    Call SAIGView.Redibujar(True, True, True)
                End If
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' The text format is ignored while the step is 0. When a step is set, each change rebuilds
        ''' and redraws the isolines.
        ''' </summary>
        <SRDescription("ProGriTxt176A"), SRDisplayName("ProGriTxt177A"), Browsable(True), SRCategory("Isolineas")> _
        Public Property ForTextIsol() As String
            Get
                Return IsolForText
            End Get
            Set(ByVal value As String)
                If PasIso = 0 Then Exit Property
                IsolForText = value
                BoolSaveUndo = True
                Call RecalISOlineas()
                SAIGView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property


        ''' <summary>
        ''' ActivarREDIB is saved and cleared while the layer's text color is assigned. It is then
        ''' restored before the single explicit Redibujar call.
        ''' </summary>
        <SRCategory("Isolineas"), SRDisplayName("ProGriTxt258"), Browsable(True), SRDescription("ProGriTxt175")> _
        Public Property ColTexto() As Color
            Get
                Return CapIso.TextoColor
            End Get
            Set(ByVal value As Color)
                Dim estado As Boolean = ActivarREDIB
                ActivarREDIB = False
                CapIso.TextoColor = value
                BoolSaveUndo = True
                ActivarREDIB = estado
                SAIGView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Updates both the layer color and the color of the brush returned by CapIso.Brocha. This
        ''' setter does not call Redibujar.
        ''' </summary>
        <Browsable(True), SRCategory("Isolineas"), SRDisplayName("ProGriTxt174"), SRDescription("ProGriTxt173")> _
        Public Property Color() As Color
            Get
                Return CapIso.Color
            End Get
            'COLOR PARA LA GRILLA
            Set(ByVal value As Color)
                CapIso.Color = value
                Dim cita As SolidBrush = CapIso.Brocha
                cita.Color = value
                CamCONF = True
                BoolSaveUndo = True
            End Set
        End Property

        ''' <summary>
        ''' The getter converts the pen's Single width to Integer with VB rounding, so 2.5 reads
        ''' back as 2. The setter redraws after changing the width.
        ''' </summary>
        <SRDisplayName("ProGriTxt59"), Browsable(True), SRDescription("ProGriTxt172"), SRCategory("Isolineas")> _
        Public Property Espesor() As Integer
            Get
                Return CapIso.Lapiz.Width
            End Get
            Set(ByVal value As Integer)
                CapIso.Lapiz.Width = value
                BoolSaveUndo = True
                SAIGView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as ColTexto: ActivarREDIB is cleared while the font is assigned, restored,
        ''' and then followed by one explicit redraw.
        ''' </summary>
        <Browsable(True), SRCategory("Isolineas"), SRDisplayName("ProGriTxt51"), SRDescription("ProGriTxt171")> _
        Public Property Textos() As Font
            Get
                Return CapIso.Fuente
            End Get
            Set(ByVal value As Font)
                Dim estado As Boolean = ActivarREDIB
                ActivarREDIB = False
                CapIso.Fuente = value
                BoolSaveUndo = True
                ActivarREDIB = estado
                Call SAIGView.Redibujar(True, True, True)
                CamCONF = True
            End Set
        End Property


#End Region

    End Class

#End Region

End Class
