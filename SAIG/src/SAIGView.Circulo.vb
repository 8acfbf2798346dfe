' Loads, orders, draws and releases a map layer (Capa) of SAIGView, and defines the circle objects
' it holds. Open reads the layer's settings and its child collections from an open file in one
' fixed sequence. It can also attach a shape file, whose table fills the layer's data fields.
' Redibujar paints the background image, circles, polylines, texts and the two palettes, in that
' order, converting map coordinates to screen ones through Geo2DibX and Geo2DibY. ActTablaVisual
' copies each object's on-screen visibility back into the shape's table, using the row position as
' the object index. A Circulo keeps its centre, radius and scales, derives its bounds from these
' and the layer's global scale, and draws itself with either the layer's pen and brush or its own.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports SAIG.ConstantesSAIG
Imports SAIG.modManFiles
Imports CrisisGeometry
Imports CapraToolKit

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Capa

        'Cuando se carga una capa con formato nuevo (Version 2) y Fotos<>"" , carga las imag/fotos si las hubiera
        Protected Friend Function Open(ByVal Archivo As Integer) As Boolean
            ' SinErr becomes True only when every read in the Try block finishes, and it is the
            ' function's result. Reads above the Try are outside its handler, so their exceptions
            ' reach the caller.
            Dim SinErr As Boolean = False
            ' IniArch first records where this layer's record starts; the stored start and end
            ' positions read near the end overwrite it.
            IniArch = Seek(Archivo)
            OrigenDatos = LeerSTR(Archivo)
            ' Any shape from an earlier load is closed before the new source is resolved, so the
            ' layer never holds two open shapes.
            If Not IsNothing(Shape) Then Shape.Close() : Shape = Nothing
            ' An empty result from BuscarFile means there is no data source: the layer loads with
            ' no shape and no table, and its LimMin/LimMax fields are not touched.
            OrigenDatos = BuscarFile(OrigenDatos)
            If OrigenDatos <> "" Then
                Shape = New clsShapeFile : EnviarMensaje(My.Resources.ContRes.ContSAIGTxt34 & NomDirCorto(OrigenDatos, 25))
                If Shape.Open(OrigenDatos, Me) Then
                    ' Table fields are copied only when the shape has a table name;
                    ' ActualizarCampos then rebuilds the field list from them.
                    If Shape.TablaNom <> "" Then
                        BaseCon = Shape.ConectorBase
                        SQLComan = Shape.RecordSQL
                        NomTab = Shape.TablaNom
                        SETDatos = Shape.DBFDataSET
                        ActualizarCampos()
                    End If
                    LimMinX = Shape.ShapeMIN.X
                    LimMinY = Shape.ShapeMIN.Y
                    LimMaxX = Shape.ShapeMAX.X
                    LimMaxY = Shape.ShapeMAX.Y
                Else
                    ' A shape that fails to open is discarded, so Shape being Nothing afterwards
                    ' means the layer has no data source.
                    Shape.Close() : Shape = Nothing
                End If
            End If
            ' From here each value is read in the same order it was written. Adding or moving a
            ' field needs the same change on the writing side, or every later read shifts.
            CapNam = LeerSTR(Archivo)
            PalCOL.Nombre = CapNam
            CapDes = LeerSTR(Archivo) : VarCapaId = CInt(LeerSTR(Archivo))
            FileGet(Archivo, EsVis)
            FileGet(Archivo, Ocul)
            If Not Ocul Then EnviarMensaje(My.Resources.ContRes.ContSAIGTxt35 & NomDirCorto(CapNam, 50)) Else EnviarMensaje("")
            FileGet(Archivo, VerAerea)
            CapFuente = LeerFuente(Archivo)
            Dim Tipo As String = LeerSTR(Archivo)
            ' Only a SolidBrush type name is recognised; its colour string follows the type name
            ' in the file.
            Select Case Tipo
                Case "System.Drawing.SolidBrush" : Tipo = LeerSTR(Archivo) : Broc = New System.Drawing.SolidBrush(Str2Color(Tipo))
            End Select
            Dim Ancho As Single : FileGet(Archivo, Ancho)
            CapLap.Width = Ancho : Tipo = LeerSTR(Archivo) : CapLap.Color = Str2Color(Tipo)
            ' ColTexto must already hold a SolidBrush, because its colour is set through a direct
            ' cast.
            Tipo = LeerSTR(Archivo) : DirectCast(ColTexto, System.Drawing.SolidBrush).Color = Str2Color(Tipo)
            ' The back-references are set before each child's Open so that children can consult
            ' the layer while reading; Circulo.Open uses Cap.Lapiz when Cap is set. They are
            ' assigned again after each Open.
            FileGet(Archivo, Sel) : CapPoliLineas.Cap = Me
            CapTextos.Cap = Me : PalCOL.CapaAsociada = Me : PalESC.CapaAsociada = Me : CapCirculos.Cap = Me
            Try
                CapPoliLineas.Open(Archivo) : CapPoliLineas.Cap = Me
                CapTextos.Open(Archivo) : CapTextos.Cap = Me
                PalCOL.Open(Archivo) : PalCOL.CapaAsociada = Me
                PalESC.Open(Archivo) : PalESC.CapaAsociada = Me
                ' A layer saved as not visible hides both palettes as soon as they are loaded.
                If Not EsVis Then PalCOL.Visible = SiNO.No
                If Not EsVis Then PalESC.Visible = SiNO.No
                CapCirculos.Open(Archivo) : CapCirculos.Cap = Me 'Los circulos
                CalLimites()
                ArcFot = LeerSTR(Archivo) 'Arch Fotos
                ArcFot = BuscarFile(ArcFot)
                FileGet(Archivo, EscGlo) 'Escala Global
                FileGet(Archivo, TABLA_VIS) 'TABLA_VIS
                DirUbi = LeerSTR(Archivo)
                FileGet(Archivo, DegCAPA) 'Grado transparencia capas
                FileGet(Archivo, RiesgoSel)
                FileGet(Archivo, VerID)
                FileGet(Archivo, VerTag)
                FileGet(Archivo, TransFondo) 'Ocul cap
                FileGet(Archivo, IDCampoCenX)
                FileGet(Archivo, IDCampoCenY)
                FileGet(Archivo, IDCampoEsc)
                FileGet(Archivo, IDCampoColor)
                FileGet(Archivo, IDCampoTag)
                ' Files of version 2 or later carry two extra fields, IDCampoBorde and BorFon;
                ' older files end before them.
                If VersionFile > 1 Then
                    FileGet(Archivo, IDCampoBorde)
                    FileGet(Archivo, BorFon)
                End If
                ' The stored start and end positions replace the Seek value taken at the start of
                ' the function.
                FileGet(Archivo, IniArch) : FileGet(Archivo, FinArch)
                PalCOL.Visible = SiNO.No : PalESC.Visible = SiNO.No
                Fotos = ArcFot
                SinErr = True
            Catch ex As System.Exception
                ' After a read failure, the polyline and text collections are reset with
                ' Dimensionar(-1), while circles and palettes keep whatever they read.
                CapPoliLineas.Dimensionar(-1) : CapTextos.Dimensionar(-1)
                If Not SinErr Then
                    MsgBox(FormatStr(My.Resources.ContRes.ContSAIGTxt36 & NomDirCorto(CapNam, 20) & My.Resources.ContRes.ContSAIGTxt37, 50), CType(MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, MsgBoxStyle))
                End If
                SinErr = False
            End Try
            Return SinErr
        End Function
        ''' <summary>
        ''' Sorts polylines and then circles in place by descending area, so index 0 holds the
        ''' largest. Count works as the last index: the loops run from 0 To Count, and a Count of -1
        ''' runs no pass.
        ''' </summary>
        Public Sub OrdenRedibujado()
            Dim Area() As Single , TempPoli As PoliLinea
            Dim I, J As Long , TempArea As Single
            If CapPoliLineas.Count >= 0 Then ReDim Area(CapPoliLineas.Count)
            For I = 0 To CapPoliLineas.Count
                ' A polyline's area is the area of its bounding box, not the area it actually
                ' encloses.
                Area(I) = (CapPoliLineas.Item(I).MaxX - CapPoliLineas.Item(I).MinX) * (CapPoliLineas.Item(I).MaxY - CapPoliLineas.Item(I).MinY)
            Next
            ' Each pass swaps any later, larger item into position I, moving the area together
            ' with its object. For areas 4, 9, 1: when I=0, 9 is swapped in, giving 9, 4, 1; no
            ' later swap happens.
            For I = 0 To CapPoliLineas.Count
                For J = I + 1 To CapPoliLineas.Count
                    If Area(I) < Area(J) Then
                        TempArea = Area(I) : TempPoli = CapPoliLineas.Item(I)
                        Area(I) = Area(J) : CapPoliLineas.Item(I) = CapPoliLineas.Item(J)
                        Area(J) = TempArea : CapPoliLineas.Item(J) = TempPoli
                    End If
                Next
            Next
            Dim TempCir As Circulo
            If CapCirculos.Count >= 0 Then ReDim Area(CapCirculos.Count)
            For I = 0 To CapCirculos.Count
                ' Circle area uses the raw radius, so EscCir and the layer scale do not affect the
                ' order; a radius of 2 gives about 12.57.
                Area(I) = Math.PI * Math.Pow(CapCirculos.Item(I).Radio, 2)
            Next
            For I = 0 To CapCirculos.Count
                For J = I + 1 To CapCirculos.Count
                    If Area(I) < Area(J) Then
                        TempArea = Area(I) : TempCir = CapCirculos.Item(I)
                        Area(I) = Area(J) : CapCirculos.Item(I) = CapCirculos.Item(J)
                        Area(J) = TempArea : CapCirculos.Item(J) = TempCir
                    End If
                Next
            Next
        End Sub
        ''' <summary>
        ''' Stretches the background image NewIma over the layer limits. Screen Y grows downward, so
        ''' LMaxY gives the top edge Yi and LMinY the bottom edge Yf.
        ''' </summary>
        Protected Friend Sub DibujarFondo()
            If IsNothing(NewIma) Then Exit Sub
            Dim Xi, Xf, Yi, Yf As Single
            Xf = Geo2DibX(LMaxX) : Yi = Geo2DibY(LMaxY)
            Xi = Geo2DibX(LMinX) : Yf = Geo2DibY(LMinY)
            Dim RectF As Rectangle
            Dim Vis As Boolean = ObjetoVisiblePantalla(Xi, Yi, Xf, Yf)
            ' Drawing is skipped for an off-screen layer only when CapCar is set.
            If Not Vis And CapCar Then Exit Sub
            ' Rectangle holds Integers, so the Single screen coordinates are rounded when
            ' assigned.
            RectF.X = Xi : RectF.Y = Yi
            RectF.Width = Xf - Xi : RectF.Height = Yf - Yi
            ' The whole source image, in pixels, is drawn through the image attributes in attr.
            Graficos.DrawImage(NewIma, RectF, 0, 0, NewIma.Width, NewIma.Height, GraphicsUnit.Pixel, attr)
        End Sub
        Public Sub Redibujar()
            If Not Visible Then Exit Sub
            Dim Xa, Xi, Ya, Yf As Single
            Xa = Geo2DibX(LMaxX) : Ya = Geo2DibY(LMaxY)
            Xi = Geo2DibX(LMinX) : Yf = Geo2DibY(LMinY)
            Dim W, H As Single
            W = Xa - Xi : H = Yf - Ya
            Dim Vis As Boolean = ObjetoVisiblePantalla(Xi, Ya, Xa, Yf)
            ' With CapCar set, a layer not marked visible also hides its palettes.
            If Not EsVis And CapCar Then PalCOL.Visible = SiNO.No
            If Not EsVis And CapCar Then PalESC.Visible = SiNO.No
            If Not Vis And CapCar Then Exit Sub
            ' ToTObjs and ConObjs form a progress count over all the layer's objects, and it is
            ' reset on each redraw.
            ToTObjs = CapCirculos.Count + CapPoliLineas.Count + CapTextos.Count
            ConObjs = 0
            ' The background is drawn first so that the objects paint over it.
            DibujarFondo()
            ' An exception in any child redraw ends the rest of this layer's drawing without a
            ' message.
            Try
                CapCirculos.Redibujar() : CapPoliLineas.Redibujar()
                CapTextos.Redibujar() : PalCOL.RedibPaleta()
                PalESC.Redibujar()
            Catch
            End Try
        End Sub
        'Actualiza los datos con los del wizard
        Public Sub ActTablaVisual(Optional ByVal SoloVisibles As Boolean = True)
            ' Only layers with associated data are synchronised; if the shape's dataset has no
            ' tables yet, its table is filled first.
            If Not DatosAsociados Then Exit Sub
            If ShapeAsoc.DBFDataSET.Tables.Count = 0 Then ShapeAsoc.LlenarTabla()
            Dim ProgAct As Single
            Dim Prog As Single
            Dim DBFTabla As DataTable = ShapeAsoc.DBFTabla
            Dim IDXFil, J As Integer
            ' Finds the column whose caption equals the shape's visibility field, scanning from
            ' the last column. When nothing matches, the loop ends with J = -1 and nothing
            ' changes.
            For J = DBFTabla.Columns.Count - 1 To 0 Step -1
                If DBFTabla.Columns.Item(J).Caption = Shape.VisField Then Exit For
            Next
            If J < 0 Then Exit Sub
            IDXFil = 0
            ' Row N is paired by position with circle N and polyline N, and rows beyond both
            ' counts are left alone. When both objects exist at the same index, the polyline is
            ' checked second and its state decides the value.
            For Each Fila As DataRow In DBFTabla.Rows
                If IDXFil <= CapCirculos.Count Then
                    ' When SoloVisibles is False, every paired row is set to 1. Otherwise a row is
                    ' written only when its 0/1 value disagrees with the object's Visible, which
                    ' reflects the last redraw.
                    If Not SoloVisibles Then
                        Fila.BeginEdit() : Fila.Item(J) = 1 : Fila.EndEdit()
                    Else
                        If (CapCirculos.Item(IDXFil).Visible And Fila.Item(J) = 0) Then
                            Fila.BeginEdit() : Fila.Item(J) = 1 : Fila.EndEdit()
                        ElseIf Not CapCirculos.Item(IDXFil).Visible And Fila.Item(J) = 1 Then
                            Fila.BeginEdit() : Fila.Item(J) = 0 : Fila.EndEdit()
                        End If
                    End If
                End If
                If IDXFil <= CapPoliLineas.Count Then
                    If Not SoloVisibles Then
                        Fila.BeginEdit() : Fila.Item(J) = 1 : Fila.EndEdit()
                    Else
                        If CapPoliLineas(IDXFil).Visible And Fila.Item(J) = 0 Then
                            Fila.BeginEdit() : Fila.Item(J) = 1 : Fila.EndEdit()
                        ElseIf Not CapPoliLineas(IDXFil).Visible And Fila.Item(J) = 1 Then
                            Fila.BeginEdit() : Fila.Item(J) = 0 : Fila.EndEdit()
                        End If
                    End If
                End If
                IDXFil += 1
                ' With 100 rows, after row 6 Prog is 6/101, about 0.059. That is more than 0.05
                ' above the last report, so it is sent and becomes the new baseline.
                Prog = IDXFil / (DBFTabla.Rows.Count + 1)
                If Prog - ProgAct > 0.05 Then EnviarAvance(Prog) : ProgAct = Prog
            Next
            ' Edits are committed to the shape's table once, after all rows are processed.
            ShapeAsoc.AceptarCambios()
        End Sub
        'Libera los objetos de memoria
        Public Sub Dispose()
            CapNam = ""
            CapDes = "" : IniArch = -1 : FinArch = -1
            VarCapaId = -1 : CapaHandle = -1 : EsVis = False
            Broc.Dispose() : CapLap.Dispose() : CapPoliLineas.Dispose()
            CapTextos.Dispose() : PalCOLOR.Dispose() : PalESC.Dispose()
            If Not IsNothing(GrillaDatos) Then GrillaDatos.DataSource = Nothing
            If Not IsNothing(Shape) Then Shape.Close() : Shape.Dispose()
            Try
                ' Pending finalizers run before Collect, and any exception from either call is
                ' ignored.
                System.GC.WaitForPendingFinalizers()
                System.GC.Collect()
            Catch
            End Try
            IdCap = 0
        End Sub

        ''' <summary>
        ''' Passes the shape's progress value on to the layer's own progress report.
        ''' </summary>
        Private Sub Shape_Avance(ByVal Porc As Single) Handles Shape.Avance
            EnviarAvance(Porc)
        End Sub
        ''' <summary>
        ''' When the shape switches data source, the old command, connection, table name and dataset
        ''' are dropped and collected before the new ones are taken, and then the field list is
        ''' rebuilt.
        ''' </summary>
        Private Sub Shape_CambioOrigen() Handles Shape.CambioOrigen
            SQLComan = Nothing : BaseCon = Nothing : NomTab = Nothing : SETDatos = Nothing
            Try
                System.GC.WaitForPendingFinalizers()
                System.GC.Collect()
            Catch
            End Try
            SQLComan = Shape.RecordSQL
            BaseCon = Shape.ConectorBase
            NomTab = Shape.TablaNom
            SETDatos = Shape.DBFDataSET
            ActualizarCampos()
        End Sub
        Private Sub PalCOL_CambioConf() Handles PalCOL.CambioConf
            ' A palette configuration change acts only when the palette's GenEvento is set; it
            ' then reapplies the data and redraws the whole view.
            If Not PalCOL.GenEvento Then Exit Sub
            AplicarDatos(False)
            SAIGView.Redibujar(True, True, True)
        End Sub
        'Circulo 
        'graficamente Ruedas, pozos , etc.
        Public Class Circulo
            ''' <summary>
            ''' CenX, CenY and Rad are in map units; the drawn extent also depends on EscCir,
            ''' RelX/RelY and the layer's EscalaGlo.
            ''' </summary>
            Private CenX, CenY, Rad As Single
            Private Lap As System.Drawing.Pen
            Private Broc As System.Drawing.Brush
            Private Vis As Boolean
            ''' <summary>
            ''' Hid keeps the circle from drawing until it is cleared. Vis is set by each Redibujar
            ''' to whether the circle last reached the screen.
            ''' </summary>
            Private Cap As SAIGView.Capa , Hid As Boolean
            Public ID As Integer = -1, Tag As String = ""
            Public Const Tipo As TipoDato = TipoDato.Circulo
            ''' <summary>
            ''' EscCir is a per-circle size multiplier, and the Escala setter keeps it above zero.
            ''' </summary>
            Private EscCir As Single = 1
            Private Sel As TipoSelección
            ''' <summary>
            ''' RelX and RelY shift the circle's bounds and drawing without changing the stored
            ''' centre.
            ''' </summary>
            Private RelX As Single = 0
            Private RelY As Single = 0
            ''' <summary>
            ''' Takes the layer's pen and brush, so they are shared with the layer.
            ''' </summary>
            Public Sub New(ByRef CapaOrg As Capa, ByVal IdCIR As Integer, ByVal Cen As System.Drawing.PointF, _
                           ByVal CirRadio As Single)
                ID = IdCIR : Cap = CapaOrg : Lap = CapaOrg.Lapiz
                Broc = CapaOrg.Broc : CenY = Cen.Y : CenX = Cen.X : Rad = CirRadio
            End Sub
            ''' <summary>
            ''' Uses its own pen together with the layer's brush.
            ''' </summary>
            Public Sub New(ByRef CapaOrg As Capa, ByVal IdCIR As Integer, ByVal Cen As System.Drawing.PointF, _
                           ByVal CirRadio As Single, ByVal Lapiz As System.Drawing.Pen)
                ID = IdCIR : Cap = CapaOrg : Lap = Lapiz : Broc = CapaOrg.Broc : CenY = Cen.Y
                CenX = Cen.X : Rad = CirRadio
            End Sub
            ''' <summary>
            ''' Uses its own brush and leaves the pen unset.
            ''' </summary>
            Public Sub New(ByRef CapaOrg As Capa, ByVal IdCIR As Integer, ByVal Cen As System.Drawing.PointF, _
                           ByVal CirRadio As Single, ByVal CirBrocha As System.Drawing.Brush)
                ID = IdCIR : Cap = CapaOrg : Broc = CirBrocha
                CenY = Cen.Y : CenX = Cen.X : Rad = CirRadio
            End Sub
            Public Property PosRelX() As Single
                Get
                    Return RelX
                End Get
                Set(ByVal value As Single)
                    RelX = value
                End Set
            End Property
            Public Property PosRelY() As Single
                Get
                    Return RelY
                End Get
                Set(ByVal value As Single)
                    RelY = value
                End Set
            End Property
            Public Property CapaPadre() As Capa
                Get
                    Return Cap
                End Get
                Set(ByVal Valor As Capa)
                    Cap = Valor
                End Set
            End Property
            Public Property Brocha() As System.Drawing.Brush
                Get
                    Return Broc
                End Get
                Set(ByVal Valor As System.Drawing.Brush)
                    Broc = Valor
                End Set
            End Property
            Public Property Lapiz() As System.Drawing.Pen
                Get
                    Return Lap
                End Get
                Set(ByVal Valor As System.Drawing.Pen)
                    Lap = Valor
                End Set
            End Property
            Public Property Centro() As System.Drawing.PointF
                Get
                    Dim P As System.Drawing.PointF
                    P.X = CenX : P.Y = CenY : Return P
                End Get
                Set(ByVal Valor As System.Drawing.PointF)
                    CenX = Valor.X : CenY = Valor.Y
                End Set
            End Property
            Public ReadOnly Property MaxY() As Single
                Get
                    Dim Ra As Single
                    ' With CenY 50, RelY 0, Rad 2, EscCir 1.5 and EscalaGlo 2, Ra is 6, so MaxY is
                    ' 56 and MinY is 44.
                    Ra = EscCir * Rad : Ra *= Cap.EscalaGlo
                    Return CenY + RelY + Ra
                End Get
            End Property
            Public ReadOnly Property MinY() As Single
                Get
                    Dim Ra As Single
                    Ra = EscCir * Rad : Ra *= Cap.EscalaGlo
                    Return CenY + RelY - Ra
                End Get
            End Property
            Public ReadOnly Property MaxX() As Single
                Get
                    Dim Ra As Single
                    Ra = EscCir * Rad : Ra *= Cap.EscalaGlo
                    Return CenX + RelX + Ra
                End Get
            End Property
            Public ReadOnly Property MinX() As Single
                Get
                    Dim Ra As Single
                    Ra = EscCir * Rad : Ra *= Cap.EscalaGlo
                    Return CenX + RelX - Ra
                End Get
            End Property
            Public Property Seleccionada() As TipoSelección
                Get
                    Return Sel
                End Get
                Set(ByVal value As TipoSelección)
                    ' Selecting stores this ID in the layer's SelPol. Clearing resets SelPol to -1
                    ' only if it still points to this circle, so clearing one circle never removes
                    ' another's selection.
                    If value <> TipoSelección.Ninguno Then
                        Cap.SelPol = ID
                    Else
                        If Cap.SelPol = ID Then Cap.SelPol = -1
                    End If
                    Sel = value
                End Set
            End Property
            Public Property Hide() As Boolean
                Get
                    Return Hid
                End Get
                Set(ByVal Valor As Boolean)
                    Hid = Valor
                End Set
            End Property
            Public Property CentroX() As Single
                Get
                    Return CenX
                End Get
                Set(ByVal Valor As Single)
                    CenX = Valor
                End Set
            End Property
            Public Property CentroY() As Single
                Get
                    Return CenY
                End Get
                Set(ByVal Valor As Single)
                    CenY = Valor
                End Set
            End Property
            Public Property Radio() As Single
                Get
                    Return Rad
                End Get
                Set(ByVal Valor As Single)
                    Rad = Valor
                End Set
            End Property
            Public Property Escala() As Single
                Get
                    Return EscCir
                End Get
                Set(ByVal value As Single)
                    ' Negative scales are made positive and zero becomes 0.000001, so the bounds
                    ' never collapse to a point; for example, -2 is stored as 2.
                    EscCir = Math.Abs(value) : If EscCir = 0 Then EscCir = 0.000001
                End Set
            End Property
            ''' <summary>
            ''' Reads the fields in exactly the order Save writes them.
            ''' </summary>
            Public Sub Open(ByVal Archivo As Integer)
                FileGet(Archivo, ID) : LeerSTR(Archivo, Tag)
                FileGet(Archivo, CenX) : FileGet(Archivo, CenY) : FileGet(Archivo, Rad)
                FileGet(Archivo, Hid) : FileGet(Archivo, Vis) : FileGet(Archivo, EscCir)
                Dim LapAsociado As Boolean : FileGet(Archivo, LapAsociado)
                ' When the flag is True, no pen data follows and Lap is left as it was.
                If Not LapAsociado Then
                    Dim Ancho As Single : FileGet(Archivo, Ancho)
                    Dim StrLap As String = LeerSTR(Archivo)
                    ' Width and colour are always read to keep the file position, but when a layer
                    ' is attached its pen is used instead of them.
                    If Not IsNothing(Cap) Then
                        Lap = Cap.Lapiz
                    Else
                        Lap = New System.Drawing.Pen(Str2Color(StrLap), Ancho)
                    End If
                End If
            End Sub
            Public Sub Save(ByVal Archivo As Integer)
                FilePut(Archivo, ID) : GuardaSTR(Archivo, Tag)
                FilePut(Archivo, CenX) : FilePut(Archivo, CenY) : FilePut(Archivo, Rad)
                FilePut(Archivo, Hid) : FilePut(Archivo, Vis) : FilePut(Archivo, EscCir)
                ' The flag compares object identity, so a separate pen with the same colour and
                ' width still counts as the circle's own and is saved.
                Dim LapAsociado As Boolean = (Cap.Lapiz Is Lap)
                FilePut(Archivo, LapAsociado)
                If Not LapAsociado Then
                    FilePut(Archivo, CType(Lap.Width, Single))
                    GuardaSTR(Archivo, Lap.Color.ToString)
                End If
            End Sub
            ''' <summary>
            ''' Returns column Col from the layer's object table, at the row whose index equals ID.
            ''' Any failure, including a missing column, an out-of-range row or a value that cannot
            ''' become a String, yields "".
            ''' </summary>
            Public Overloads Function Datos(ByVal Col As String) As String
                Dim Que As String = ""
                Try
                    Que = Cap.TablaObjetos.Rows.Item(ID).Item(Col)
                Catch
                End Try
                Return Que
            End Function
            Public Sub Redibujar()
                ' Vis is cleared first and set only when the circle reaches the screen, so Visible
                ' reports the outcome of the latest draw.
                Vis = False : If IsNothing(Cap) Then Exit Sub
                If Hid Then Exit Sub
                Dim Xa, Xi, Ya, Yf As Single
                Dim Rad As Single = EscCir * Me.Rad : Rad *= Cap.EscalaGlo
                ' Screen Y is inverted: MaxY maps to the top, Ya, and MinY to the bottom, Yf.
                Xa = Geo2DibX(MaxX) : Xi = Geo2DibX(MinX)
                Ya = Geo2DibY(MaxY) : Yf = Geo2DibY(MinY)
                If Not ObjetoVisiblePantalla(Xi, Yf, Xa, Ya) Then Exit Sub
                Vis = True
                Dim W, H As Single
                W = (Xa - Xi) : H = (Yf - Ya)
                ' Width and height are averaged so the circle stays round when the two axes scale
                ' differently; W 10 and H 12 give an 11 by 11 square.
                W = (W + H) / 2 : H = W
                Dim RectF As Rectangle
                RectF.X = Xi : RectF.Y = Ya
                RectF.Width = W : RectF.Height = H
                If RectF.Width <= 0 Then RectF.Width = 1
                If RectF.Height <= 0 Then RectF.Height = 1
                Dim SizeF As Drawing.SizeF
                ' The brush must be a SolidBrush, because its colour is read and changed directly.
                Dim BRx As SolidBrush = Me.Broc
                Dim Relleno As Boolean = BRx.Color.ToArgb <> Color.Transparent.ToArgb
                Dim ConBorde As Boolean = Lap.Color.ToArgb <> Color.Transparent.ToArgb
                ' A fill and border that are both fully transparent leave nothing to draw.
                If Not (Relleno Or ConBorde) Then Exit Sub
                Dim Lpz As Pen = Lap
                Dim Broc As Drawing.Brush
                ' Selection overrides the normal style: Borde forces the selection pen as the
                ' border, and Lleno forces the selection brush as the fill.
                If Sel = TipoSelección.Borde Then
                    Lpz = LapSelec : ConBorde = True
                ElseIf Sel = TipoSelección.Lleno Then
                    Relleno = True : Broc = BrocSelec
                Else
                    If Relleno Then
                        Dim ColorBRx As Color
                        ' Fill alpha comes from the layer's TransFondo; 0.5 gives CInt(127.5) =
                        ' 128. The colour is written into the brush itself, which may be the
                        ' layer's shared brush, and only when it differs.
                        ColorBRx = Color.FromArgb(CInt(255 * (Cap.TransFondo)), BRx.Color.R, BRx.Color.G, BRx.Color.B)
                        If BRx.Color <> ColorBRx Then BRx.Color = ColorBRx
                        Broc = BRx
                    End If
                End If
                If Relleno Then Graficos.FillEllipse(Broc, RectF)
                ' A point is too small to show its fill: its dot takes the fill's colour.
                If Relleno And Sel <> TipoSelección.Borde And W <= 2 Then Lpz = New Pen(Broc)
                If ConBorde Then Graficos.DrawEllipse(Lpz, RectF)
                ' A label is drawn only when the layer shows tags or IDs.
                If Not Cap.VerTag And Not Cap.VerID Then Exit Sub
                Dim St As String = ""
                If Cap.VerTag Then St = Tag
                ' With both enabled, Tag "P1" and ID 7 give "P1[7]".
                If Cap.VerID Then St &= "[" & CStr(ID) & "]"
                SizeF = Graficos.MeasureString(St, Cap.Fuente)
                Dim PuI As System.Drawing.PointF
                ' The label is centred on the circle's screen rectangle by subtracting half its
                ' measured size.
                PuI.X = (Xa + Xi) / 2 - SizeF.Width / 2
                PuI.Y = (Ya + Yf) / 2 - SizeF.Height / 2
                Graficos.DrawString(St, Cap.Fuente, Cap.TextoBrocha, PuI)
            End Sub
            Public Sub Dispose()
                ' Lap and Broc may be the layer's own pen and brush, still in use by the other
                ' objects, so they are only let go.
                Lap = Nothing
                Broc = Nothing
            End Sub

            Public ReadOnly Property Visible() As Boolean
                Get
                    ' A hidden parent layer, or layer limits lying off screen, make the circle
                    ' report not visible. Otherwise the result is the last draw's Vis, unless Hid
                    ' is set.
                    If Not IsNothing(CapaPadre) Then
                        If Not CapaPadre.Visible Then Return False
                        If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, CapaPadre.LMaxX, CapaPadre.LMaxY) Then Return False
                    End If
                    Return Vis And Not Hid
                End Get
            End Property
        End Class
        'Fin Circulo
        'Texto 
        Partial Public Class Texto
            Private Cap As SAIGView.Capa
            Public Const Tipo As TipoDato = TipoDato.Texto

            ''' <summary>
            ''' A new Texto starts with a black brush and pen, angle 0, an empty string at 0,0 and
            ''' Alt 1.
            ''' </summary>
            Public Sub New()
                Broc = New SolidBrush(Color.Black)
                Lap = New Pen(Color.Black)
                TAng = 0
                Cadena = ""
                InX = 0
                InY = 0
                Alt = 1
            End Sub
        End Class
        'Fin Texto

    End Class

End Class
