Option Strict Off
Option Explicit On 
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Math
Imports WELTEZO.Geodesia
Imports WELTEZO.Geodesia2D

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    '---------------------------------------------------------------------------------------------------------
    'Capa
    '---------------------------------------------------------------------------------------------------------
    Partial Public Class Capa


        '--------------------------------------------------------------------------------------
        'MANEJO de Archivos
        '--------------------------------------------------------------------------------------
        Dim OrigenDatos As String = ""    'Directorio de Fuente de Datos de la Capa 
        Dim ArcFot As String = ""         'Archivo de Fotografia Asociada
        Dim CapNam As String = My.Resources.ContRes.ContSAIGTxt27
        Dim CapDes As String = ""         'Descripción
        ''' <summary>
        ''' Stays -1 only until a constructor assigns the time-based handle.
        ''' </summary>
        Protected Friend CapaHandle As Long = -1 'Identificador Único en el tiempo
        Dim Sel As Boolean = True
        '--------------------------------------------------------------------------------------
        'PARAMETROS DE SHAPE
        '--------------------------------------------------------------------------------------
        Dim VerAerea As Boolean = True
        Dim EsVis As Boolean = True
        Dim Ocul As Boolean = False
        '--------------------------------------------------------------------------------------
        'LIMITES
        '--------------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------------
        'PARAMETROS GRAFICOS
        '--------------------------------------------------------------------------------------
        '
        'COLORES Y ASPECTO
        Dim ColRelleno As Color = Drawing.Color.Transparent
        Dim TransFondo As Single = 1
        '
        'Composición
        Public CapCirculos As New ColeccionCirculos(Me)
        Public CapPoliLineas As New ColeccionPoliLineas(Me)
        Public CapTextos As New ColeccionTextos(Me)
        Public Tag As String = ""
        Dim VerID As Boolean = False
        Dim VerTag As Boolean = False
        Dim ColTexto As Brush = New SolidBrush(Drawing.Color.Black)
        'Interrelación con la capa
        '--------------------------------------------------------------------------------------
        'ASPECTO LIGADO A UNA TABLA
        '--------------------------------------------------------------------------------------
        Dim DirUbi As String = ""
        ''' <summary>
        ''' -1 means no table field is assigned.
        ''' </summary>
        Dim IDCampoCenX As Integer = -1   'Identificador de campo longitud
        Dim IDCampoCenY As Integer = -1   'Identificador de campo Latitud
        Dim IDCampoEsc As Integer = -1   'Identificador de campo Escala
        Dim IDCampoTag As Integer = -1   'Identificador de campo TAG
        Dim IDCampoColor As Integer = -1   'Identificador de campo color
        Dim IDCampoBorde As Integer = -1   'Identificador de campo color borde
        '
        'CAMPOS DE LA TABLA
        Dim DatCol() As String = {}
        Dim DatTip() As Type = {}
        ''' <summary>
        ''' Index of the last entry in DatCol/DatTip. -1 means no usable numeric fields.
        ''' </summary>
        Dim ConDatCol As Integer = -1
        Dim TABLA_VIS As Boolean = True      'Indica si la tabla esta visible en algún formulario
        '
        '--------------------------------------------------------------------------------------
        'ASPECTO SEGÚN ESCALA/SIMBOLO
        '--------------------------------------------------------------------------------------
        Private WithEvents PalCOL As New Paleta 'Paleta puntual
        Private WithEvents PalESC As New PaletaEscala 'Paleta variable
        Dim EscGlo As Single = 1
        Dim DegCAPA As Integer = 0
        Dim RiesgoSel As Boolean = False
        '
        '
        '--------------------------------------------------------------------------------------
        'MANEJO DE BASE DE DATOS
        '--------------------------------------------------------------------------------------

        '-------------------------------------------------------------------------------------
        'INFORMACION DE RELACIÓN ENTRE ENTIDADES
        '--------------------------------------------------------------------------------------
        Dim CapCar As Boolean = True 'relación entre entidades permitida/prohibida por normativa
        ''' <summary>
        ''' Infinite sentinels until CalcularRadios has run over the objects.
        ''' </summary>
        Dim MinRAD As Single = Single.PositiveInfinity   'Radio mínimo de caracterización de la Capa
        Dim MaxRAD As Single = Single.NegativeInfinity   'Radio maxima de caracterización de la capa
        Dim TipInfra As Byte = 255
        '
        '
        '--------------------------------------------------------------------------------------
        'EVENTOS
        '--------------------------------------------------------------------------------------
        '


        '-----------------------------------------------------------------------------------------------------------
        'Constructores: Capa
        Public Sub New()
            MyBase.New()
            CapLap = New Pen(Drawing.Color.Black)
            Broc = New SolidBrush(Drawing.Color.Transparent)
            CapFuente = New Font("Arial", 10)
            CapCar = True
            'Asignación de Identificador de tiempo
            CapaHandle = (Now.ToOADate - 40177.5 + Rnd() * 10) * 10 ^ 9
        End Sub

        Public Sub New(ByVal OrigenShape As String)
            MyBase.New()
            CapLap = New Pen(Drawing.Color.Black)
            Broc = New SolidBrush(Drawing.Color.Transparent)
            CapFuente = New Font("Arial", 10)
            Shape = New clsShapeFile
            CapCar = True
            ' Asignamos una palabra por defecto
            CapNam = NombreFILE(OrigenShape)
            CapNam = VB.Mid(CapNam, 1, InStrRev(CapNam, ".") - 1)
            If Shape.Open(OrigenShape, Me) Then
                LimMinX = Shape.ShapeMIN.X
                LimMinY = Shape.ShapeMIN.Y
                LimMaxX = Shape.ShapeMAX.X
                LimMaxY = Shape.ShapeMAX.Y
                If Shape.TablaNom <> "" Then
                    SQLComan = Shape.RecordSQL
                    BaseCon = Shape.ConectorBase
                    NomTab = Shape.TablaNom
                    SETDatos = Shape.DBFDataSET
                    ActualizarCampos()
                End If
                OrigenDatos = OrigenShape
                ' Any bound beyond ±180 means the coordinates are not decimal degrees. If the
                ' user declines, the shape is closed and the layer stays empty with CapCar =
                ' False.
                If Abs(LimMaxX) > 180 Or Abs(LimMinX) > 180 Or Abs(LimMaxY) > 180 Or Abs(LimMinY) > 180 Then
                    Dim rst As Integer
                    rst = MsgBox(FormatStr(My.Resources.ContRes.ContSAIGTxt28, 50), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)
                    If rst <> MsgBoxResult.Yes Then
                        CapPoliLineas.Clear()
                        CapCirculos.Clear()
                        CapTextos.Clear()
                        Shape.Close()
                        Shape.Dispose()
                        Shape = Nothing
                        ' Asignar capa vacia
                        CapCar = False
                    End If
                End If
            Else
                MsgBox(FormatStr(My.Resources.ContRes.ContSAIGTxt29, 50), MsgBoxStyle.Exclamation)
                CapPoliLineas.Clear()
                CapCirculos.Clear()
                CapTextos.Clear()
                Shape.Close()
                Shape.Dispose()
                Shape = Nothing
            End If
            ' Runs on both the success and the failure path, so the collections always point
            ' back to this layer.
            ConfOBJETOS()
            'Asingación de Identificador Único de Capa 
            VarCapaId = IdCap
            IdCap += 1
            'Asignación de Identificador de tiempo
            CapaHandle = (Now.ToOADate - 40177.5 + Rnd() * 10) * 10 ^ 9
        End Sub

        Sub ActualizarCampos() 'cambia la lista de campos
            ConDatCol = -1
            DatCol = Nothing
            DatTip = Nothing
            If IsNothing(Shape) Then Exit Sub
            If Shape.TablaNom <> "" Then
                ' The old command, connection and dataset are disposed only when the shape now
                ' holds different instances. If the instance is the same, it is kept and not
                ' disposed.
                If SQLComan IsNot Shape.RecordSQL Then
                    SQLComan.Cancel()
                    SQLComan.Dispose()
                    SQLComan = Nothing
                End If
                SQLComan = Shape.RecordSQL
                If BaseCon IsNot Shape.ConectorBase Then
                    BaseCon.Dispose()
                    BaseCon = Nothing
                End If
                BaseCon = Shape.ConectorBase
                If SETDatos IsNot Shape.DBFDataSET Then
                    SETDatos.Dispose()
                    SETDatos = Nothing
                End If
                SETDatos = Shape.DBFDataSET
                NomTab = Shape.TablaNom
            End If
            If Not DatosAsociados Then Exit Sub 'sino hay DBF no hay nada que hacer
            ' The table is filled on demand once. If it is still empty afterwards, the field
            ' list stays empty.
            If SETDatos.Tables.Count = 0 Then Shape.LlenarTabla() 'sino hay DBF no hay nada que hacer
            If SETDatos.Tables.Count = 0 Then Exit Sub 'sino hay DBF no hay nada que hacer


            Dim DtT As Data.DataTable
            Dim CO As Boolean
            Dim N As Integer
            DtT = SETDatos.Tables(0)
            ' With no columns, DatCol and DatTip stay Nothing and ConDatCol stays -1.
            If DtT.Columns.Count = 0 Then DtT = Nothing : Exit Sub
            ReDim DatCol(DtT.Columns.Count - 1)
            ReDim DatTip(DtT.Columns.Count - 1)
            Try
                For N = 0 To DtT.Columns.Count - 1
                    ' Only value-type columns are kept, so string fields are excluded, along
                    ' with the id and visibility fields of the shape.
                    CO = DtT.Columns(N).DataType.IsValueType
                    CO = CO And DtT.Columns(N).ColumnName <> Shape.IdField
                    CO = CO And DtT.Columns(N).ColumnName <> Shape.VisField
                    If CO Then
                        ConDatCol += 1
                        DatCol(ConDatCol) = DtT.Columns(N).ColumnName
                        DatTip(ConDatCol) = DtT.Columns(N).DataType
                    End If
                Next
            Catch ex As Exception
                ' Any failure while scanning leaves the layer with no field list, the same
                ' state as having no table.
                ConDatCol = -1
                DatCol = Nothing
                DatTip = Nothing
            End Try
            ' Trims the arrays to the fields actually kept. If none were kept, they keep the
            ' full column size with empty entries, and ConDatCol = -1 is what tells callers
            ' there are none.
            If ConDatCol >= 0 Then
                ReDim Preserve DatCol(ConDatCol)
                ReDim Preserve DatTip(ConDatCol)
            End If
            DtT = Nothing
        End Sub


        Public Overloads Function ExportGRD(ByVal NomFile As String, ByVal CampsEXP() As String, ByVal newDx As Double, ByVal newDy As Double) As Boolean
            '' Descripcion: En los limites definidos de la capa y para las resoluciones definidas
            '' en las coordenadas geograficas (newDx, newDy), se generan ficheros distintos con 
            '' la estructura de GRD (diferentes campos lat,long,valor) en coordendas geográficas
            ''
            '' Encabezado grd.
            ''   Campo 1: 
            ''       4 octetos
            ''       DSBB
            ''   Campo 2:
            ''       2 octetos
            ''       Número de columnas
            ''   Campo 3:
            ''       2 octetos
            ''       Número de filas    
            ''   Campo 4:
            ''       8 octetos
            ''       Longitud (X) del límite izquierdo (W) en grados decimales.
            ''   Campo 5:
            ''       8 octetos
            ''       Longitud (X) del límite derecho (E) en grados decimales.
            ''   Campo 6:
            ''       8 octetos
            ''       Latitud (Y) del límite inferior (S) en grados decimales.
            ''   Campo 7:
            ''       8 octetos
            ''       Latitud (Y) del límite superior (N) en grados decimales.
            ''   Campo 8:
            ''       8 octetos
            ''       Valor mínimo del atributo de la matriz.
            ''   Campo 9:
            ''       8 octetos
            ''       Valor máximo del atributo de la matriz.
            '' Cuerpo del grd:
            ''   4 octetos por documento
            Dim tmpStr As String
            Dim i As Integer
            Dim FileNums() As Integer
            Dim colX As Short
            Dim colY As Short
            Dim TomFile As Object
            Dim ColP As Integer
            Dim LinP As Integer
            Dim ConFich As Integer
            Dim LinPL As PoliLinea
            Dim valMin() As Double
            Dim valMax() As Double
            '
            If newDx <= 0 Then Return False
            If newDy <= 0 Then Return False
            If IsNothing(Shape) Then Return False
            ' One .grd file is made per requested field, named NomFile[field].grd.
            If CampsEXP.Length <= 0 Then Return False
            '
            '' Generamos tantos ficheros como campos nos han definido desde la interfaz
            ' Each field keeps its own range.
            ReDim FileNums(CampsEXP.Length - 1), valMin(CampsEXP.Length - 1), valMax(CampsEXP.Length - 1)
            For ConFich = 0 To CampsEXP.Length - 1
                valMin(ConFich) = 1.0E+25 : valMax(ConFich) = -1.0E+25
                tmpStr = NomFile & "[" & CampsEXP(ConFich) & "].grd"
                FileNums(ConFich) = FreeFile()
                FileOpen(FileNums(ConFich), tmpStr, OpenMode.Binary, OpenAccess.Write)
                ' The header is written first with zero column and row counts and the starting
                ' min/max values, so the data cells begin right after it. Every field is
                ' rewritten with the real values once all cells are known.
                FilePut(FileNums(ConFich), "DSBB")
                FilePut(FileNums(ConFich), CShort(0))
                FilePut(FileNums(ConFich), CShort(0))
                FilePut(FileNums(ConFich), CDbl(LimMinX))
                FilePut(FileNums(ConFich), CDbl(LimMaxX))
                FilePut(FileNums(ConFich), CDbl(LimMinY))
                FilePut(FileNums(ConFich), CDbl(LimMaxY))
                FilePut(FileNums(ConFich), CDbl(valMin(ConFich)))
                FilePut(FileNums(ConFich), CDbl(valMax(ConFich)))
            Next
            '' ahora insertamos el resto de la cabecera
            colX = CShort((LimMaxX - LimMinX) / newDx)
            colY = CShort((LimMaxY - LimMinY) / newDy)
            'insertamos el resto del fichero
            LinP = 0
            ' The outer loop walks latitude (rows, south to north) even though its variable is
            ' named X. The inner loop walks longitude, so cells are written row by row from
            ' the south-west corner. Step accumulates in Double, so whether the last limit is
            ' reached depends on rounding.
            For X As Double = LimMinY To LimMaxY Step newDy
                ColP = 0
                For Y As Double = LimMinX To LimMaxX Step newDx
                    '' Ahora hacemos un osicionamiento inverso desde la última poligonal hacia la primera para ver en cual
                    '' encontramos el punto.
                    '' Si la encontramos grabamos y pasamos al siguiente punto del eje X
                    '' En caso de no encontrar ponemos todos los campos con cero..
                    For i = 0 To CapPoliLineas.Count
                        LinPL = CapPoliLineas.Item(i)
                        ' Longitude (Y) goes first and latitude (X) second.
                        If DentroPolilinea(Y, X, LinPL) Then
                            For ConFich = 0 To CampsEXP.Length - 1
                                ' Row i of DBFTabla is taken to belong to polyline i, so table
                                ' row order must match polyline order.
                                TomFile = Shape.DBFTabla.Rows(i).Item(CampsEXP(ConFich))
                                Dim tmpVal As Single
                                ' Null or empty attributes are written as 0 and still count
                                ' toward valMin and valMax.
                                If VarType(TomFile) = VariantType.Null Or VarType(TomFile) = VariantType.Empty Then
                                    tmpVal = 0
                                Else
                                    tmpVal = CSng(TomFile)
                                End If
                                If valMin(ConFich) > tmpVal Then valMin(ConFich) = tmpVal
                                If valMax(ConFich) < tmpVal Then valMax(ConFich) = tmpVal
                                ' Cells are 4-byte Single values, while the min/max in the
                                ' header are 8-byte Double.
                                FilePut(FileNums(ConFich), CSng(tmpVal))
                            Next
                            Exit For
                        End If
                    Next i
                    ' If the loop finishes without Exit For, i ends at Count + 1. That is how
                    ' a point outside every polyline is detected.
                    If i > CapPoliLineas.Count() Then
                        'Creamos el punto y ponemos todos los cpampos a cero
                        For ConFich = 0 To CampsEXP.Length - 1
                            Dim tmpVal As Single
                            tmpVal = 0
                            ' Zero-filled cells also take part in the range, so valMin is at
                            ' most 0 whenever any point misses all polylines.
                            If valMin(ConFich) > tmpVal Then valMin(ConFich) = tmpVal
                            If valMax(ConFich) < tmpVal Then valMax(ConFich) = tmpVal
                            FilePut(FileNums(ConFich), CSng(tmpVal))
                        Next
                    End If
                    '
                    'Aumentamos columna
                    ColP += 1
                    ' Reports progress as a percentage. Because ColP can reach colX + 1, the
                    ' value can go slightly past 100 before the next row.
                    RaiseEvent Avance(100 * (LinP + ColP / colX) / colY)
                Next Y
                LinP += 1
            Next X
            For ConFich = 0 To CampsEXP.Length - 1
                'Ya tengo la cabecera con los datos mínimos y máximos de todo el fichero
                Seek(FileNums(ConFich), 1) 'Nos posicionamos al principio del fichero grd.
                FilePut(FileNums(ConFich), "DSBB")
                ' The header takes the counted ColP and LinP, not colX and colY. A Step loop
                ' includes its end value, so a span of 20 with step 0.5 gives colX = 40 but
                ' can write 41 cells per row. ColP holds the count of the last row, and every
                ' row has the same count. The upper limits are those of the last node written.
                FilePut(FileNums(ConFich), CShort(ColP))
                FilePut(FileNums(ConFich), CShort(LinP))
                FilePut(FileNums(ConFich), CDbl(LimMinX))
                FilePut(FileNums(ConFich), CDbl(LimMinX + (ColP - 1) * newDx))
                FilePut(FileNums(ConFich), CDbl(LimMinY))
                FilePut(FileNums(ConFich), CDbl(LimMinY + (LinP - 1) * newDy))
                FilePut(FileNums(ConFich), CDbl(valMin(ConFich)))
                FilePut(FileNums(ConFich), CDbl(valMax(ConFich)))
                FileClose(FileNums(ConFich))
            Next
            Return True
        End Function

        ''' <summary>
        ''' Each bound is the object's own extent shifted by its PosRelX/PosRelY offset, across
        ''' polylines, circles and texts alike. The bounds start at ±infinity, so only the
        ''' objects visited decide them.
        ''' </summary>
        Public Sub CalLimites()
            Dim LimPos As Single
            Dim I As Integer
            LimMinX = Single.PositiveInfinity
            LimMinY = Single.PositiveInfinity
            LimMaxX = Single.NegativeInfinity
            LimMaxY = Single.NegativeInfinity
            For I = 0 To Me.CapPoliLineas.Count
                LimPos = Me.CapPoliLineas(I).MinX + Me.CapPoliLineas(I).PosRelX
                If LimMinX > LimPos Then LimMinX = LimPos
                LimPos = Me.CapPoliLineas(I).MinY + Me.CapPoliLineas(I).PosRelY
                If LimMinY > LimPos Then LimMinY = LimPos
                LimPos = Me.CapPoliLineas(I).MaxX + Me.CapPoliLineas(I).PosRelX
                If LimMaxX < LimPos Then LimMaxX = LimPos
                LimPos = Me.CapPoliLineas(I).MaxY + Me.CapPoliLineas(I).PosRelY
                If LimMaxY < LimPos Then LimMaxY = LimPos
            Next I

            For I = 0 To Me.CapCirculos.Count
                LimPos = Me.CapCirculos(I).MinX + Me.CapCirculos(I).PosRelX
                If LimMinX > LimPos Then LimMinX = LimPos
                LimPos = Me.CapCirculos(I).MinY + Me.CapCirculos(I).PosRelY
                If LimMinY > LimPos Then LimMinY = LimPos
                LimPos = Me.CapCirculos(I).MaxX + Me.CapCirculos(I).PosRelX
                If LimMaxX < LimPos Then LimMaxX = LimPos
                LimPos = Me.CapCirculos(I).MaxY + Me.CapCirculos(I).PosRelY
                If LimMaxY < LimPos Then LimMaxY = LimPos
            Next I

            For I = 0 To Me.CapTextos.Count
                If LimMinX > Me.CapTextos(I).MinX + Me.CapTextos(I).PosRelX Then LimMinX = Me.CapTextos(I).MinX + Me.CapTextos(I).PosRelX
                If LimMinY > Me.CapTextos(I).MinY + Me.CapTextos(I).PosRelY Then LimMinY = Me.CapTextos(I).MinY + Me.CapTextos(I).PosRelY
                If LimMaxX < Me.CapTextos(I).MaxX + Me.CapTextos(I).PosRelX Then LimMaxX = Me.CapTextos(I).MaxX + Me.CapTextos(I).PosRelX
                If LimMaxY < Me.CapTextos(I).MaxY + Me.CapTextos(I).PosRelY Then LimMaxY = Me.CapTextos(I).MaxY + Me.CapTextos(I).PosRelY
            Next I
        End Sub
        ''' <summary>
        ''' Clears the selection state of polylines and circles only. Texts are not touched.
        ''' </summary>
        Public Sub AnularSelección()
            Dim N As Integer
            CamCONF = True
            For N = 0 To CapPoliLineas.Count
                CapPoliLineas.Item(N).Seleccionada = TipoSelección.Ninguno
            Next
            For N = 0 To CapCirculos.Count
                CapCirculos.Item(N).Seleccionada = TipoSelección.Ninguno
            Next
            SelPol = Nothing
            BoolSaveUndo = True
        End Sub
        ' <summary>
        '  Función que lee el rango de una columna, si no es númerica intenta hacer la conversión
        '   si el dato empieza en cabeceras no numérica lo desprecia.  El valor maximo lo pasa a el tercer
        '   argumento y el mínimo al cuarto.
        ' </summary>
        ' <param name="Tabla">Tabla donde extraer valores</param>
        ' <param name="Columna">Columna donde encontrar los valores</param>
        ' <param name="Max">Valor Maximo</param>
        ' <param name="Min">Valor Minimo</param>
        Public Function LeerMAXMIN(ByRef Tabla As Data.DataTable, ByVal Columna As String, ByRef Max As Single, ByRef Min As Single) As Boolean
            Dim Fn As Integer
            Dim ValCel As Single
            Max = Single.NegativeInfinity
            Min = Single.PositiveInfinity
            Try
                For Fn = 0 To Tabla.Rows.Count - 1
                    ' DBNull cells are skipped. Strings go through ValNum, and any other type
                    ' is converted implicitly to Single.
                    If VarType(Tabla.Rows(Fn).Item(Columna)) <> VariantType.Null Then
                        If VarType(Tabla.Rows(Fn).Item(Columna)) = VariantType.String Then
                            ValCel = ValNum(CStr(Tabla.Rows(Fn).Item(Columna)))
                        Else
                            ValCel = Tabla.Rows(Fn).Item(Columna)
                        End If
                        If ValCel > Max Then Max = ValCel
                        If ValCel < Min Then Min = ValCel
                    End If
                Next Fn
                ' If every cell is null, this still returns True, with Max = -infinity and Min
                ' = +infinity.
                Return True
            Catch ex As Exception
                ' A failed conversion returns False, and Max and Min keep whatever was read up
                ' to that row.
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Puts polylines and circles back on the layer brush and texts back on the layer text
        ''' brush, dropping any per-object colours.
        ''' </summary>
        Public Sub AnularColores()
            Dim I As Integer
            CamCONF = True
            PalCOL.Visible = SiNO.No
            For I = 0 To Me.CapPoliLineas.Count
                Me.CapPoliLineas(I).Brocha = Brocha
            Next I

            For I = 0 To Me.CapCirculos.Count
                Me.CapCirculos(I).Brocha = Brocha
            Next I
            For I = 0 To Me.CapTextos.Count
                Me.CapTextos(I).Brocha = ColTexto
            Next I
            BoolSaveUndo = True
        End Sub
        ''' <summary>
        ''' Sets the back-reference on each collection and on every object in it. It must run
        ''' again whenever objects are added or the collections are replaced.
        ''' </summary>
        Protected Friend Sub ConfOBJETOS()
            Dim I As Integer
            CapPoliLineas.Cap = Me
            For I = 0 To Me.CapPoliLineas.Count
                Me.CapPoliLineas(I).CapaPadre = Me
            Next I
            CapCirculos.Cap = Me
            For I = 0 To Me.CapCirculos.Count
                Me.CapCirculos(I).CapaPadre = Me
            Next I
            CapTextos.Cap = Me
            For I = 0 To Me.CapTextos.Count
                Me.CapTextos(I).CapaPadre = Me
            Next I
        End Sub
        Protected Friend Sub CalcularRadios()
            Dim RadVar As Single
            Dim I As Integer
            MinRAD = Single.PositiveInfinity
            MaxRAD = Single.NegativeInfinity
            For I = 0 To Me.CapPoliLineas.Count
                ' The characteristic size is the mean of width and height, e.g. a 4 x 2 box
                ' gives (4 + 2) / 2 = 3.
                RadVar = (Abs(Me.CapPoliLineas(I).MaxX - Me.CapPoliLineas(I).MinX) + Abs(Me.CapPoliLineas(I).MaxY - Me.CapPoliLineas(I).MinY)) / 2
                If RadVar < Me.MinRAD Then Me.MinRAD = RadVar
                If RadVar > Me.MaxRAD Then Me.MaxRAD = RadVar
            Next
            '
            For I = 0 To Me.CapCirculos.Count
                RadVar = (Abs(Me.CapCirculos(I).MaxX - Me.CapCirculos(I).MinX) + Abs(Me.CapCirculos(I).MaxY - Me.CapCirculos(I).MinY)) / 2
                If RadVar < Me.MinRAD Then Me.MinRAD = RadVar
                If RadVar > Me.MaxRAD Then Me.MaxRAD = RadVar
            Next
            '
            For I = 0 To Me.CapTextos.Count
                Me.CapTextos(I).Brocha = ColTexto
                Me.CapTextos(I).Escala = 1
                Me.CapTextos(I).PosRelX = 0
                Me.CapTextos(I).PosRelY = 0
            Next
        End Sub
    End Class
End Class
