' Stores, restores and edits display settings for color palettes and data-linked layers. Paleta
' writes its configuration to an open file number in a fixed field order (Save). It reads that
' order back either as a full load that rebuilds brushes and pens (Open) or as an undo restore
' that reuses the existing drawing objects (OpenUndo). Dragging the palette border moves it, and
' double-clicking opens a property dialog. Capa exposes property-grid properties backed by an
' associated shape file and its DBF dataset; most setters flag CamCONF and BoolSaveUndo and call
' SAIGView.Redibujar when the layer is visible.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports WELTEZO_GeoSAIG.HazardGrid
Imports WELTEZO.Capra
Imports System.Drawing.Imaging.ImageAttributes
Imports OleDb
Imports WELTEZO.FileTypes

Partial Public Class SAIGView
    Inherits UserControl

#Region "Paleta de color"


    Partial Public Class Paleta

#Region "Variables asociadas a la paleta"

#End Region

#Region "Maneja la posicion del borde"

        Public Delegate Sub CambioConfEventHandler()

#End Region
        ''' <summary>
        ''' Open and OpenUndo read these fields in exactly this order, so any field added, removed
        ''' or reordered here must change in all three methods. Exp and TipPal are written as
        ''' Integer and turned back into their enums with CType; colors go out as Color.ToString
        ''' text and are parsed back with Str2Color.
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            GuardaSTR(Archivo, Desc)
            GuardaSTR(Archivo, Nom)
            GuardaSTR(Archivo, FRM)
            GuardaSTR(Archivo, ID)
            FilePut(Archivo, CInt(Exp))
            FilePut(Archivo, Lf)
            FilePut(Archivo, Tp)
            FilePut(Archivo, CInt(TipPal))
            FilePut(Archivo, Vis)
            FilePut(Archivo, NumRan)
            FilePut(Archivo, Rango)
            GuardaFuente(Archivo, Fuen)
            FilePut(Archivo, MaxVAL)
            FilePut(Archivo, MinVAL)
            Dim I As Integer
            ' The loop runs 0 To NumRan inclusive, so NumRan+1 color strings are written and
            ' Brochas must hold at least that many entries; for example, NumRan = 4 writes five
            ' colors.
            For I = 0 To NumRan
                GuardaSTR(Archivo, Brochas(I).Color.ToString)
            Next
            ' TagExt follows the color strings, so a reader must consume exactly NumRan+1 colors
            ' before reaching it.
            GuardaSTR(Archivo, TagExt)
        End Sub
        ''' <summary>
        ''' TUndo keeps the range count from before the read so the method can tell afterwards
        ''' whether the number of ranges changed.
        ''' </summary>
        Protected Friend Sub OpenUndo(ByVal Archivo As Integer)
            Dim I As Integer, TUndo As Integer
            Dim NuevoCol As String, NuevoVis As Boolean
            TUndo = NumRan
            Desc = LeerSTR(Archivo)
            Nom = LeerSTR(Archivo)
            FRM = LeerSTR(Archivo)
            ID = LeerSTR(Archivo)
            Dim T As Integer
            FileGet(Archivo, T)
            Exp = CType(T, ColDist)
            FileGet(Archivo, Lf)
            FileGet(Archivo, Tp)
            ' The border control is moved to the stored position right away, not only at the next
            ' redraw.
            BorPal.Left = Lf
            BorPal.Top = Tp
            FileGet(Archivo, T)
            TipPal = CType(T, TipoPaleta)

            FileGet(Archivo, Vis)
            FileGet(Archivo, NumRan)
            ' Rango is sized to NumRan+1 elements before FileGet fills it, matching the array
            ' length Save wrote.
            ReDim Rango(NumRan)
            FileGet(Archivo, Rango)
            Fuen = LeerFuente(Archivo)
            FileGet(Archivo, MaxVAL)
            FileGet(Archivo, MinVAL)
            ' ReDim Preserve keeps the existing brush and pen objects in the lower slots. If
            ' NumRan grew, the new slots are Nothing and are created in the loop below; if it
            ' shrank, the extra slots are dropped.
            ReDim Preserve Brochas(NumRan)
            ReDim Preserve Lapices(NumRan)
            For I = 0 To NumRan
                NuevoCol = LeerSTR(Archivo)
                If IsNothing(Brochas(I)) = True Then
                    Brochas(I) = New SolidBrush(Str2Color(NuevoCol))
                End If
                If IsNothing(Lapices(I)) = True Then
                    Lapices(I) = New Pen(Brochas(I), 1)
                End If
                ' The color is assigned even to reused objects, so every slot ends up with the
                ' loaded color; each pen copies its brush color.
                Brochas(I).Color = Str2Color(NuevoCol)
                Lapices(I).Color = Brochas(I).Color
            Next
            TagExt = LeerSTR(Archivo)

            ' Vis is forced to True around RedibPaleta and then set back to the loaded value, so
            ' the redraw runs with the palette treated as visible whatever flag was read.
            NuevoVis = Vis
            Vis = True
            RedibPaleta()
            ' The layer's data is reapplied only when the restored state has a different number of
            ' ranges than before the undo.
            If TUndo <> NumRan Then
                If IsNothing(Cap) = False Then
                    Cap.AplicarDatos(False)
                ElseIf IsNothing(Gri) <> True Then

                End If
            End If
            Vis = NuevoVis
        End Sub

        ''' <summary>
        ''' Unlike OpenUndo, this method discards the current brushes and pens and builds new ones
        ''' for every range.
        ''' </summary>
        Protected Friend Sub Open(ByVal Archivo As Integer)
            Dim I As Integer
            Dim NuevoCol As String, NuevoVis As Boolean
            Desc = LeerSTR(Archivo)
            Nom = LeerSTR(Archivo)
            FRM = LeerSTR(Archivo)
            ID = LeerSTR(Archivo)
            Dim T As Integer
            FileGet(Archivo, T)
            Exp = CType(T, SAIGView.ColDist)
            FileGet(Archivo, Lf)
            FileGet(Archivo, Tp)
            BorPal.Left = Lf
            BorPal.Top = Tp
            FileGet(Archivo, T)
            TipPal = CType(T, SAIGView.TipoPaleta)

            FileGet(Archivo, Vis)
            FileGet(Archivo, NumRan)
            ReDim Rango(NumRan)
            FileGet(Archivo, Rango)
            Fuen = LeerFuente(Archivo)
            FileGet(Archivo, MaxVAL)
            FileGet(Archivo, MinVAL)
            ' LiberarBrochas runs before the plain ReDim, which replaces the arrays, so the old
            ' drawing objects are handled while they can still be reached.
            LiberarBrochas()
            ReDim Brochas(NumRan)
            ReDim Lapices(NumRan)
            For I = 0 To NumRan
                NuevoCol = LeerSTR(Archivo)

                Brochas(I) = New SolidBrush(Str2Color(NuevoCol))
                Lapices(I) = New Pen(Brochas(I), 1)
            Next
            TagExt = LeerSTR(Archivo)

            NuevoVis = Vis
            Vis = True
            RedibPaleta()
            Vis = NuevoVis
        End Sub

        ''' <summary>
        ''' Opens a modal frmCONFOBJ whose property grid edits this palette. The owner window is
        ''' found three Parent levels above AreaPlano's parent, and the form is disposed once the
        ''' dialog closes.
        ''' </summary>
        Private Sub BorPal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BorPal.DoubleClick
            Dim frmconfcap As New frmCONFOBJ
            frmconfcap.PropVisual.SelectedObject = Me
            Dim padre As Object
            padre = AreaPlano.Parent
            padre = padre.Parent
            padre = padre.Parent
            frmconfcap.ShowDialog(padre)
            frmconfcap.Dispose()
            padre = Nothing
        End Sub

        ''' <summary>
        ''' Starts a drag by recording the screen cursor position and the border's current location;
        ''' SelPAL marks that a drag is in progress.
        ''' </summary>
        Private Sub BorPal_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseDown
            IniPos = Cursor.Position
            IniUbiX = BorPal.Left
            IniUbiY = BorPal.Top
            SelPAL = True
        End Sub
        ''' <summary>
        ''' The offset comes from screen cursor positions, not e.X and e.Y, so moving the control
        ''' under the mouse does not skew later moves. Example: start cursor (100,200) with the
        ''' border at (10,20); at cursor (130,190), DifX = -30 and DifY = 10, giving Left 40 and Top
        ''' 10. AreaPlano is refreshed on every move.
        ''' </summary>
        Private Sub BorPal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseMove
            Dim DifX, DifY As Single
            Dim PosAct As New Point
            If SelPAL = True Then
                PosAct = Cursor.Position
                DifX = IniPos.X - PosAct.X
                DifY = IniPos.Y - PosAct.Y
                BorPal.Top = CInt(IniUbiY - DifY)
                BorPal.Left = CInt(IniUbiX - DifX)
                AreaPlano.Refresh()
            End If
        End Sub
        ''' <summary>
        ''' Ending the drag stores the final position in Lf and Tp, which Save writes and the
        ''' loaders apply to the border.
        ''' </summary>
        Private Sub BorPal_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BorPal.MouseUp
            SelPAL = False
            Lf = BorPal.Left
            Tp = BorPal.Top
        End Sub

    End Class

#End Region

#Region "Estructura para objetos vinculados con datos externos"

    Partial Public Class Capa
        Protected Friend ConObjs As Integer
        Protected Friend ToTObjs As Integer

        Public Const Tipo As TipoDato = TipoDato.Capa


        Private IniArch As Long, FinArch As Long
        Protected Friend VarCapaId As Integer

        ''' <summary>
        ''' The associated shape file; the properties below return No, an empty string or Nothing
        ''' when it is not set.
        ''' </summary>
        Private WithEvents Shape As clsShapeFile

        'Creada para volver compatible la visualizacion de datos del SAIG con CAPRA
        Protected Friend SelPol As Object


        Private BorFon As Boolean
        Private LimMinX As Single, LimMinY As Single, LimMaxX As Single, LimMaxY As Single
        Private CapFuente As Font, Broc As Brush
        Private CapLap As Pen

        'Variables que guardan información respecto de una variable tag


        Protected Shared IdCap As Integer = 0

        Private NewIma As Bitmap

        Private GrillaDatos As DataGrid

        'Variables que guardan PALETAS


        'Variables tipo base datos
        Private BaseCon As OleDbConnection
        Private SQLComan As OleDbCommand
        Private SETDatos As DataSet
        Private NomTab As String
        'Variables usadas para cargar capas CRISIS

        Public Event Avance As AvanceEventHandler

        ''' <summary>
        ''' The result is cached in TipInfra: 255 means not checked yet, 1 means the data source
        ''' passed ValidaArchivoExposicion with no errors, and 0 means it failed. Shape is suspended
        ''' during validation and reactivated on both the success path and the error path.
        ''' </summary>
        <SRCategoryAttribute("Configuracion"), Browsable(True), SRDescriptionAttribute("ProGriTxt103"), SRDisplayName("ProGriTxt102")> _
        Public ReadOnly Property Infraestructura() As SiNO
            Get
                If IsNothing(Shape) Then
                    Return SiNO.No
                End If
                Dim Proyecto As ClaseProyectoCapra
                Try
                    Proyecto = New ClaseProyectoCapra
                    If TipInfra = 255 Then
                        Shape.Suspender()
                        ' TipInfra is reset to 0 before validating, so a validation error leaves a
                        ' cached No and later reads do not validate again.
                        TipInfra = 0
                        Try
                            Dim Errores As ArrayList = Proyecto.ValidaArchivoExposicion(OrigenDatos)
                            If Errores.Count = 0 Then
                                TipInfra = 1
                            End If
                        Catch ex As Exception
                            Proyecto.Clear()
                            Proyecto.Close()
                            Proyecto = Nothing
                            Shape.Reactivar()
                            Return SiNO.No
                        End Try
                        Proyecto.Clear()
                        Proyecto.Close()
                        Proyecto = Nothing
                        Shape.Reactivar()
                    End If
                    If TipInfra = 0 Then
                        Return SiNO.No
                    End If
                    Return SiNO.Si
                Catch ex As Exception
                    Return SiNO.No
                End Try
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt104"), Browsable(False), SRCategoryAttribute("Configuracion"), SRDisplayName("Cargado")> _
        Public ReadOnly Property Cargado() As SiNO
            Get
                ' Booleans are converted to SiNO through CInt, which gives -1 for True and 0 for
                ' False; the same pattern recurs in the properties below.
                Return CType(CInt(CapCar), SiNO)
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt106"), SRDisplayName("ProGriTxt105"), Browsable(False), SRCategoryAttribute("VisualDatos")> _
        Public ReadOnly Property NomDatos() As String()
            Get
                ' Each read trims DatCol to ConDatCol+1 entries, the index of the last valid
                ' column name plus one, and returns that array. A ConDatCol of -1 yields an empty
                ' array.
                ReDim Preserve DatCol(ConDatCol)
                Return DatCol
            End Get
        End Property

        <Browsable(False), SRCategoryAttribute("Configuracion"), SRDescriptionAttribute("ProGriTxt90"), SRDisplayName("ProGriTxt91")> _
        Public Property SelRiesgo() As SiNO
            Get
                Return CType(CInt(RiesgoSel), SiNO)
            End Get
            Set(ByVal value As SiNO)
                ' CamCONF marks the configuration as changed. Unlike Ocultar, this setter does not
                ' set BoolSaveUndo, so changing it does not request an undo snapshot.
                CamCONF = True
                RiesgoSel = CBool(value)
            End Set
        End Property

        <Browsable(False), SRDisplayName("ProGriTxt89"), SRDescriptionAttribute("ProGriTxt88"), SRCategoryAttribute("Configuracion")> _
        Public Property Ocultar() As SiNO
            Get
                Return CType(CInt(Ocul), SiNO)
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                Ocul = CBool(value)
                BoolSaveUndo = True
            End Set
        End Property

        <SRCategoryAttribute("Configuracion"), Browsable(False), SRDisplayName("ProGriTxt87"), SRDescriptionAttribute("ProGriTxt86")> _
        Public ReadOnly Property ID() As Integer
            Get
                Return VarCapaId
            End Get
        End Property

        <Browsable(False), SRDisplayName("ProGriTxt87"), SRDescriptionAttribute("ProGriTxt86"), SRCategoryAttribute("Configuracion")> _
        Public ReadOnly Property Handle() As Long
            Get
                Return CapaHandle
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt84"), SRCategoryAttribute("VisualDatos"), SRDisplayName("ProGriTxt85"), Browsable(False)> _
        Public Property BordeFondo() As SiNO
            Get
                Return CType(CInt(BorFon), SiNO)
            End Get
            Set(ByVal value As SiNO)
                ' The data is reapplied before the redraw so the border setting takes effect in
                ' what is drawn.
                BorFon = CBool(value)
                AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then
                    SAIGView.Redibujar(True, True, True)
                End If
            End Set
        End Property

        <SRCategoryAttribute("Datasoc"), Browsable(False), SRDescriptionAttribute("ProGriTxt79"), SRDisplayName("ProGriTxt80")> _
        Public ReadOnly Property NomTabla() As String
            Get
                Return NomTab
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt81"), Browsable(False), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt82")> _
        Public Property ShapeAsoc() As clsShapeFile
            Get
                Return Shape
            End Get
            Set(ByVal value As clsShapeFile)
                CamCONF = True
                Shape = value
            End Set
        End Property

        <Browsable(True), SRDisplayName("ProGriTxt78"), SRDescriptionAttribute("ProGriTxt771"), SRCategoryAttribute("Datasoc")> _
        Public ReadOnly Property DatosShape() As String
            Get
                If IsNothing(Shape) Then
                    Return ""
                End If
                Return Shape.Archivo
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt761"), Browsable(True), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt77")> _
        Public ReadOnly Property DatosAsociados() As SiNO
            Get
                If IsNothing(Shape) Then
                    Return SiNO.No
                End If
                Return CType(CInt(Shape.DatosAsociados), SiNO)
            End Get
        End Property

        <SRDisplayName("ProGriTxt76"), SRCategoryAttribute("Datasoc"), Browsable(False), SRDescriptionAttribute("ProGriTxt751")> _
        Public ReadOnly Property PalCOLOR() As Paleta
            Get
                Return PalCOL
            End Get
        End Property

        <SRDescriptionAttribute("ProGriTxt741"), Browsable(False), SRCategoryAttribute("Datasoc"), SRDisplayName("ProGriTxt75")> _
        Public ReadOnly Property PalESCALA() As PaletaEscala
            Get
                Return PalESC
            End Get
        End Property

        <SRDisplayName("ProGriTxt74"), SRDescriptionAttribute("ProGriTxt731"), Browsable(False), SRCategoryAttribute("Datasoc")> _
        Public ReadOnly Property TablaObjetos() As DataTable
            Get
                If IsNothing(Shape) Then
                    Return Nothing
                End If
                ' Returns the first table of the DBF dataset. If there is none yet, LlenarTabla is
                ' called once to fill it, and Nothing is returned if there is still no table.
                If Shape.DBFDataSET.Tables.Count > 0 Then
                    Return Shape.DBFDataSET.Tables(0)
                End If
                Shape.LlenarTabla()
                If Shape.DBFDataSET.Tables.Count > 0 Then
                    Return Shape.DBFDataSET.Tables(0)
                End If
                Return Nothing
            End Get
        End Property

        <Browsable(False), SRCategoryAttribute("Datasoc"), SRDescriptionAttribute("ProGriTxt721"), SRDisplayName("ProGriTxt73")> _
        Public Property TablaAsociada() As DataGrid
            Get
                Return GrillaDatos
            End Get
            Set(ByVal value As DataGrid)
                CamCONF = True
                ' Assigning the same grid again returns early without rebinding, and assigning
                ' Nothing only clears the reference. Binding errors, such as Shape being Nothing,
                ' are swallowed and leave the grid unbound.
                If GrillaDatos Is value Then
                    Exit Property
                End If
                GrillaDatos = value
                If IsNothing(GrillaDatos) Then
                    Exit Property
                End If
                Try
                    GrillaDatos.DataSource = Shape.DBFDataSET
                    GrillaDatos.DataMember = Shape.TablaNom
                Catch ex As Exception
                End Try
            End Set
        End Property

        <SRCategoryAttribute("Datasoc"), SRDescriptionAttribute("Imagen de fondo asociada"), SRDisplayName("ProGriTxt72"), Browsable(True)> _
        Public Property Fotos() As String
            Get
                Return ArcFot
            End Get
            Set(ByVal value As String)
                CamCONF = True
                ArcFot = value
                ' ArcFot always takes the new value first. An empty value disposes the current
                ' image; a path to a file that does not exist leaves the current image unchanged.
                If ArcFot = "" Then
                    If IsNothing(NewIma) = False Then
                        NewIma.Dispose()
                        NewIma = Nothing
                        Exit Property
                    End If
                Else
                    If My.Computer.FileSystem.FileExists(ArcFot) = False Then
                        Exit Property
                    End If
                    If IsNothing(NewIma) = False Then
                        NewIma.Dispose()
                        NewIma = Nothing
                    End If
                    ' With TransFondo equal to 1, the image is used as loaded, without per-pixel
                    ' processing, and the setter exits before the redraw below.
                    If TransFondo = 1 Then
                        NewIma = CType(Image.FromFile(ArcFot), Bitmap)
                        Exit Property
                    End If
                    Dim Alfa As Integer
                    Dim ImaOrig As Bitmap = CType(Image.FromFile(ArcFot), Bitmap)
                    NewIma = New Bitmap(ImaOrig.Width, ImaOrig.Height)
                    ' The alpha is the fraction scaled to 0 to 255; for example, TransFondo 0.5
                    ' gives CInt(127.5) = 128.
                    Alfa = CInt(255 * TransFondo)
                    Dim X, Y As Integer
                    Dim ColPix As Color
                    For X = 0 To ImaOrig.Width - 1
                        For Y = 0 To ImaOrig.Height - 1
                            ColPix = ImaOrig.GetPixel(X, Y)
                            ' Pixels that match the plot area's background color are skipped. They
                            ' keep the new bitmap's initial transparent value, so the background
                            ' shows through there.
                            If ColPix.ToArgb <> AreaPlano.BackColor.ToArgb Then
                                ColPix = Color.FromArgb(Alfa, ColPix.R, ColPix.G, ColPix.B)
                                NewIma.SetPixel(X, Y, ColPix)
                            End If
                        Next
                    Next
                    ' Image.FromFile keeps the source file locked until the image is disposed, so
                    ' the original is released once it has been copied.
                    ImaOrig.Dispose()
                    ImaOrig = Nothing
                    BoolSaveUndo = True
                    If EsVis = True Then
                        SAIGView.Redibujar(True, True, True)
                    End If
                End If
            End Set
        End Property

        <SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt701"), SRDisplayName("ProGriTxt71"), Browsable(True)> _
        Public Property Dibujar_ID() As SiNO
            Get
                Return CType(CInt(VerID), SiNO)
            End Get
            Set(ByVal value As SiNO)
                ' An unchanged value returns at once, so no change flag, undo snapshot or redraw
                ' is triggered.
                If CInt(VerID) = CInt(value) Then
                    Exit Property
                End If
                VerID = CBool(value)
                CamCONF = True
                BoolSaveUndo = True
                If EsVis = True Then
                    SAIGView.Redibujar(True, True, True)
                End If
            End Set
        End Property

        <SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt300"), SRDisplayName("ProGriTxt70"), Browsable(True)> _
        Public Property Dibujar_TAG() As SiNO
            Get
                Return CType(CInt(VerTag), SiNO)
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                VerTag = CBool(value)
                ' The data is reapplied because whether tag values are drawn depends on it, and
                ' the layer is then redrawn if visible.
                AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then
                    SAIGView.Redibujar(True, True, True)
                End If
            End Set
        End Property

        <SRDisplayName("ProGriTxt299"), SRDescriptionAttribute("ProGriTxt298"), SRCategoryAttribute("VisualDatos"), Browsable(True)> _
        Public Property VerTabla() As SiNO
            Get
                ' The two flags are combined with a bitwise And on their CInt values (-1 And -1
                ' gives -1), so the table reads as shown only when both TABLA_VIS and Visible are
                ' True.
                Return CType(CInt(TABLA_VIS) And CInt(Visible), SiNO)
            End Get
            Set(ByVal value As SiNO)
                CamCONF = True
                BoolSaveUndo = True
                TABLA_VIS = CBool(value)
            End Set
        End Property

        <SRCategoryAttribute("VisualDatos"), SRDescriptionAttribute("ProGriTxt296"), SRDisplayName("ProGriTxt297"), Browsable(True), TypeConverterAttribute(GetType(ValExpandibles))> _
        Public Property CenXAsoc() As String
            Get
                ' Every read rebuilds ValPos as a sorted copy of the first ConDatCol+1 column
                ' names, a side effect of the getter. The returned name comes from the unsorted
                ' DatCol at IDCampoCenX, and an out-of-range index returns an empty string.
                ValPos = Nothing
                If DatCol Is Nothing Then
                    Return ""
                End If
                If ConDatCol < 0 Then
                    Return ""
                End If
                ReDim ValPos(ConDatCol)
                Dim I As Integer
                For I = 0 To ConDatCol
                    ValPos(I) = DatCol(I)
                Next
                Array.Sort(ValPos)
                If IDCampoCenX < 0 Or IDCampoCenX > DatCol.Length - 1 Then
                    Return ""
                End If
                Return DatCol(IDCampoCenX)
            End Get
            Set(ByVal value As String)
                ' The match ignores case and the first match wins; for example, "x" matches "X" at
                ' index 2, setting IDCampoCenX to 2. If nothing matches, the index stays -1 and
                ' the getter returns an empty string. The data is then reapplied, an undo snapshot
                ' is requested, and the layer is redrawn if visible.
                IDCampoCenX = -1
                Dim I As Integer
                For I = 0 To ConDatCol
                    If UCase(DatCol(I)) = UCase(value) Then
                        IDCampoCenX = I
                        Exit For
                    End If
                Next
                AplicarDatos(True)
                BoolSaveUndo = True
                If EsVis = True Then
                    SAIGView.Redibujar(True, True, True)
                End If
            End Set
        End Property

    End Class

#End Region

End Class
