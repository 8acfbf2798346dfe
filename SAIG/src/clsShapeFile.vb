Imports SAIG.SAIGView
Imports System.IO
Imports OleDb
Imports System.Threading


Public Class clsShapeFile

#Region "Declaraciones Privadas"
'atributos nombres de archivo
Dim IDFILE As FileStream
Dim Lector As BinaryReader
Dim NomArc As String = ""                  'Nombre del archivo
Dim FilSEL As String = ""
Dim DirNomDBF As String = ""               'Directorio de la base de datos
Dim NomDBF As String = ""                  'Nombre de la tabla
Dim EsCopia As Boolean = False
'atributos de información geometrica
Dim LongARC As Integer = 0                 'Longitud del archivo
Dim Tipo_GLOBAL As TipoShape = TipoShape.Null_Shape
Dim ShapMAX(3) As Double
Dim ShapMIN(3) As Double
Dim PosShape(,) As Double
Dim IndMaxMinShape() As Integer = New Integer() {}
Dim LimShapes() As LimShape = New LimShape() {}
Dim NumLimShap As Integer = -1
Public Tags() As Integer
Dim NumShape As Integer = -1
'atributos de manipulación de base de datos
Dim BaseCon As OleDbConnection
Dim SQLComan As OleDbCommand
Dim AdaDATOS As OleDbDataAdapter
Dim SetDATOS As DataSet
Dim NumCam As Integer
Dim TablaDatos As Boolean
Dim DBFChange As Boolean = False
Dim NomIdCOL As String = "IDSHA314"
Dim NomIdVIS As String = "VISHA314"

'estructura de las propiedades de limites
Private Structure LimShape
    Dim MaxShape As PointF
    Dim MinShape As PointF
    Dim Tipo As TipoShape
    Dim TotPun As Integer
End Structure
#End Region

#Region "Declaraciones Publicas"
'*******************************ENUMERACIONES***************************************
'enumeración de tipos de datos shape
Public Enum TipoShape As Byte
     ''' <summary>
     ''' Values are the integer type codes stored in the file header and in each record; CType maps
     ''' the code read straight onto these names.
     ''' </summary>
     Null_Shape = 0
     Point = 1
     PolyLine = 3
     Polygon = 5
     MultiPoint = 8
     PointZ = 11
     PolyLineZ = 13
     PolygonZ = 15
     MultiPointZ = 18
     PointM = 21
     PolyLineM = 23
     PolygonM = 25
     MultiPointM = 28
     MultiPatch = 31
End Enum
'*******************************EVENTOS*********************************************
Event Avance(ByVal Porc As Single)
Event FinOpen()
Event CambioOrigen()
'***************************ATRIBUTOS DE PROPIEDADES********************************
'Para conocer si hay datos asociados al archivo
ReadOnly Property DatosAsociados() As Boolean
    Get
        ' True only after an Open that found a .dbf beside the .shp, and only while the connection
        ' and command still exist.
        Return TablaDatos And Not IsNothing(SQLComan) And Not IsNothing(BaseCon)
    End Get
End Property
'obtener la longitud del archivo
ReadOnly Property LongArchivo() As Integer
    Get
        Return LongARC
    End Get
End Property
'obtener el tipo del archivo
ReadOnly Property TipoGlobal() As TipoShape
    Get
        Return Tipo_GLOBAL
    End Get
End Property

''' <summary>
''' Name of the Int32 row-ID column that LlenarTabla adds; it differs from IDSHA314 when the table
''' already has a column of that name.
''' </summary>
Protected Friend ReadOnly Property IdField() As String
    Get
        Return NomIdCOL
    End Get
End Property

Protected Friend ReadOnly Property VisField() As String
    Get
        Return NomIdVIS
    End Get
End Property


'determina sí el tipo de las capas son poligonos
ReadOnly Property TipoPoligono() As Boolean
    Get
        ' True for every type whose records have parts, polylines and MultiPatch included; point
        ' types and Null_Shape give False.
        Select Case Tipo_GLOBAL
            Case TipoShape.Null_Shape : Return False
            Case TipoShape.Point : Return False
            Case TipoShape.PolyLine : Return True
            Case TipoShape.Polygon : Return True
            Case TipoShape.MultiPoint : Return False
            Case TipoShape.PointZ : Return False
            Case TipoShape.PolyLineZ : Return True
            Case TipoShape.PolygonZ : Return True
            Case TipoShape.MultiPointZ : Return False
            Case TipoShape.PointM : Return False
            Case TipoShape.PolyLineM : Return True
            Case TipoShape.PolygonM : Return True
            Case TipoShape.MultiPointM : Return False
            Case TipoShape.MultiPatch : Return True
        End Select
    End Get
End Property
'Obtener el centroide de las figuras
Default ReadOnly Property Centroide(ByVal Indice As Integer) As PointF
    Get
        ' This is the midpoint of the bounding box, not an area centroid. A Null record or an
        ' index past the end leaves both corners at (0, 0), so the result is (0, 0).
        Dim Pcen As New PointF(0.0!, 0.0!)
        Dim PMax As PointF
        Dim PMin As PointF
        MaxMinSHAPE(Indice, PMax, PMin)
        Pcen.X = (PMax.X + PMin.X) / 2
        Pcen.Y = (PMax.Y + PMin.Y) / 2
        Return Pcen
    End Get
End Property


'obtener el nombre del archivo
ReadOnly Property Archivo() As String
    Get
        Return NomArc
    End Get
End Property
'obtener el TOTAL de shapes
ReadOnly Property TotalShapes() As Integer
    Get
        ' This is the last zero-based index, and -1 when no file is open; the record count is one
        ' more.
        Return NumShape
    End Get
End Property
'obtener el puntero de la base de datos
ReadOnly Property ConectorBase() As OleDbConnection
    Get
        Return BaseCon
    End Get
End Property
'obtener el puntero del comando de la base de datos
ReadOnly Property RecordSQL() As OleDbCommand
    Get
        Return SQLComan
    End Get
End Property
'obtener el puntero de la base de datos
ReadOnly Property AdapBase() As OleDbDataAdapter
    Get
        Return AdaDATOS
    End Get
End Property

ReadOnly Property BaseCOPIA() As Boolean
    Get

        Return EsCopia
    End Get

End Property

Property Filtro() As String
    Get
        Return FilSEL
    End Get
    Set(ByVal Value As String)
        ' The value is applied to the first table's default view using DataView RowFilter syntax.
        ' An invalid expression throws there, and the previous filter text is kept.
        If AplicarFILTRO(Value) Then
            FilSEL = Value
        End If
    End Set
End Property

'obtener la tabla de datos del DBF
ReadOnly Property DBFDataSET() As DataSet
    Get
        Return SetDATOS
    End Get
End Property
'obtener la tabla de datos del DBF
ReadOnly Property DBFTabla() As DataTable
    Get
        ' Empty until LlenarTabla has filled the DataSet.
        If IsNothing(SetDATOS) OrElse SetDATOS.Tables.Count = 0 Then Return Nothing
        Return SetDATOS.Tables(0)
    End Get
End Property

'propiedad que indica cambio de información
Property CambiosDBF() As Boolean
    Get
        Return DBFChange
    End Get
    Set(ByVal Value As Boolean)
        DBFChange = Value
    End Set
End Property
'propiedad que obtiene el nombre de la tabla
ReadOnly Property TablaNom() As String
    Get
        Return NomDBF
    End Get
End Property

'obtener el shape Máximo
ReadOnly Property ShapeMAX() As PointF
    Get
        Return New PointF(CSng(ShapMAX(0)), CSng(ShapMAX(1)))
    End Get
End Property
'obtener el shape Minimo
ReadOnly Property ShapeMIN() As PointF
    Get
        Return New PointF(CSng(ShapMIN(0)), CSng(ShapMIN(1)))
    End Get
End Property
#End Region

''' <summary>
''' Tests whether PCen lies inside any part of record Indice by combining an angle-sum test with a
''' crossing count. Returns False for empty or malformed records, and when Escape is pressed during
''' the test.
''' </summary>
Function PuntoDentro(ByVal Indice As Integer, ByVal PCen As PointF) As Boolean
    ' Static locals keep their values between calls on the same instance.
    Static IndPre As Integer = -1
    Static PuntosShp() As Double
    Static PartesShp() As Integer
    Static PmaxShape As PointF
    Static PminShape As PointF
    Static TotPPart As Integer
    Dim ValSHAP As Double
    Dim DSoles As Boolean
    Dim Esta As Integer
    Dim I As Integer
    Dim II As Integer
    Dim InI As Integer
    Dim InF As Integer
    Dim DisSHAP As Double
    Dim TotPun As Integer
    Dim PuActiv As New PointF(PCen.X, PCen.Y)
    Dim PuntAF() As PointF
    Dim Paso As Double
    Dim ConBoard As Boolean

    ' A missing cached array forces a reload; the arrays are reloaded whenever IndPre differs from
    ' Indice.
    If IsNothing(PuntosShp) Or IsNothing(PartesShp) Then IndPre = -1
    If IndPre <> Indice Then PointsSHAPE(Indice, PuntosShp, PartesShp)
    ' MaxMinSHAPE fills its PMax argument first, so PminShape gets the maximum and PmaxShape the
    ' minimum. Only their squared difference is used, so DisSHAP is unaffected.
    If IndPre <> Indice Then MaxMinSHAPE(Indice, PminShape, PmaxShape, TotPPart)
    
    If PartesShp.Length < 1 Then Return False
    If PuntosShp.Length < 2 Then Return False

    'medir la distancia maxima del shape
    DisSHAP = (((PminShape.X - PmaxShape.X) / 250) ^ 2) + (((PminShape.Y - PmaxShape.Y) / 250) ^ 2)
    ' DisSHAP is the squared length of 1/250 of the bounding-box diagonal, and interior vertices
    ' closer than that to the last kept one are dropped. Example: a 500 × 0 box gives DisSHAP 4,
    ' which drops steps shorter than 2. TotPun is the last point index of the whole record.
    TotPun = CInt(PuntosShp.Length / 2 - 1)
    ' A sentinel equal to the point count is appended so that every part, the last included, ends
    ' at the next entry minus one. Example: parts {0, 5} with 9 points become {0, 5, 9}, giving
    ' parts 0–4 and 5–8.
    ReDim Preserve PartesShp(PartesShp.Length)
    PartesShp(PartesShp.Length - 1) = TotPun + 1
    'Extraer las partes independientes del shape
    For I = 0 To PartesShp.Length - 2
        InI = PartesShp(I)
        InF = PartesShp(I + 1) - 1
        TotPPart = InF - InI
        ' The array is sized for every vertex of the part and trimmed after thinning.
        ReDim PuntAF(TotPPart)
        Esta = 0
        II = 0
        'extraer el vector de direcciones del shape
        For J = InI To InF
            PuntAF(II).X = CSng(PuntosShp(2 * J))
            PuntAF(II).Y = CSng(PuntosShp(2 * J + 1))
            ' The first and last vertex of a part are always kept. A skipped vertex leaves II
            ' unchanged, so the next vertex overwrites its slot.
            If J < InF And II > 0 Then
                ValSHAP = (((PuntAF(II).X - PuntAF(II - 1).X) ^ 2) + _
                    ((PuntAF(II).Y - PuntAF(II - 1).Y) ^ 2))
                If ValSHAP < DisSHAP Then Continue For
            End If
            'Revisar la existencia de ciclos al pasar por el centroide
            If J = InI Then
                PuActiv = PuntAF(II)
            Else
                'verificar que el segmento actual no cruce por el centroide
                If ((PCen.Y > Math.Min(PuActiv.Y, PuntAF(II).Y)) And _
                    (PCen.Y <= Math.Max(PuActiv.Y, PuntAF(II).Y)) And _
                    (PCen.X <= Math.Max(PuActiv.X, PuntAF(II).X)) And _
                    (PCen.Y <> PuntAF(II).Y)) Then
                    Paso = (PCen.Y - PuActiv.Y) _
                        * (PuntAF(II).X - PuActiv.X) / _
                        (PuntAF(II).Y - PuActiv.Y) + PuActiv.X
                    If PCen.X = PuntAF(II).X Or PCen.X <= Paso Then
                        Esta += 1
                    End If
                End If
                PuActiv = PuntAF(II)
            End If
            ' Escape is only checked when modManFiles.Intervalo(2) returns True; pressing it ends
            ' the test with False.
            If modManFiles.Intervalo(2) Then
                If modManFiles.KeyStatus(Windows.Forms.Keys.Escape) Then
                    Return False
                End If
            End If
            II += 1
        Next
        'Elminar los vertices en la misma posición que el centroide
        II -= 1
        ReDim Preserve PuntAF(II)
        'calcular la sumatoria de angulos
        Paso = 0
        ' Each term is the angle at PCen between two vertices that follow each other in the
        ' part, with the last paired with the first, signed by the turn direction. The sum is
        ' ±2π only when the part winds around PCen.
        For J = 0 To PuntAF.Length - 1
            If J = PuntAF.Length - 1 Then II = 0 Else II = J + 1
            Paso += SAIGView.CalAngGirado(PCen, PuntAF(J), PuntAF(II))
        Next
        ' The angle test passes when the sum, rounded to five decimals, is within 0.0001 of ±2π.
        Paso = Math.Abs((2 * Math.PI) - Math.Abs(Paso))
        'Verificarmediante angulos si el punto esta dentro
        DSoles = (CSng(System.Math.Round(Paso, 5)) < 0.0001)
        'Verificar mediante lineas si el punto esta dentro
        ConBoard = ((Esta Mod 2) <> 0)
        'definir si el punto esta dentro
        If DSoles And (TotPun <= 5) Then Return True
        ' Parts are tested one at a time and the first pass returns True; no part is treated as a
        ' hole.
        If DSoles Or ConBoard Then Return True
    Next
    Return False
End Function

#Region "Métodos Publicos"
''' <summary>
''' Releases the .shp handle but keeps the record index and the bounds cache; any read that seeks
''' IDFILE needs Reactivar first.
''' </summary>
Sub Suspender()
    If Not IsNothing(Lector) Then
        Lector.Close()
        Lector = Nothing
    End If
    If Not IsNothing(IDFILE) Then
        IDFILE.Close()
        IDFILE.Dispose()
        IDFILE = Nothing
    End If
End Sub
Sub Reactivar()
    ' Reopens NomArc read-only with read sharing. The stored offsets only hold if the file has not
    ' changed in the meantime.
    IDFILE = New FileStream(NomArc, FileMode.Open, FileAccess.Read, FileShare.Read)
    Lector = New BinaryReader(IDFILE)
End Sub

'constructor de la clase
Sub New()
    ' Close runs here to put every field in its closed state, with NumShape at -1.
    Close()
End Sub
'instrucciones para abrir un origen de datos
Public Function OrigenDatos(ByVal BaseDatos As String) As Boolean
    Dim NomExt As String
    Dim BaseOrig As String = BaseDatos

    'Si el archivo de esta base no existe, salir de la función
    If Not ArchivoExiste(BaseDatos) Then Return False
    'limptar la asignación de las tablas
    If Not IsNothing(SQLComan) Then SQLComan.Dispose()
    If Not IsNothing(BaseCon) Then BaseCon.Dispose()
    If Not IsNothing(SetDATOS) Then SetDATOS.Dispose()
    If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
    ' NomSeguroDBF may return another path; EsCopia records that the table opened is not the file
    ' asked for.
    DirNomDBF = modManFiles.NomSeguroDBF(BaseDatos, False)
    If LCase(DirNomDBF) <> LCase(BaseDatos) Then
        EsCopia = True
    Else
        EsCopia = False
    End If
    ' The name below drops its last four characters, so the path is expected to end in a
    ' three-letter extension such as .dbf.
    BaseDatos = DirNomDBF
    'obtener el directorio y el nombre de la base esquesta
    DirNomDBF = NombreDIR(BaseDatos)
    'obtener el nombre del archivo
    NomDBF = NombreFILE(BaseDatos)
    'obtener el nombre del archivo sin la extensión
    NomDBF = Mid(NomDBF, 1, Len(NomDBF) - 4)
    'conectar con base de datos
    Try
        'definir el comando de la base de datos
        SQLComan = New OleDbCommand
        BaseCon = New OleDbConnection
        'armar la ruta tradicional de la base de datos
        BaseDatos = """" & DirNomDBF & """"
        'armar la ruta m`todo jet 4.0 de la base de datos
        BaseDatos = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & BaseDatos & _
            ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        'abrir la base
        BaseCon.Close()
        ' Jet's dBASE driver takes the folder as its Data Source and names each table after its
        ' file name without extension.
        BaseCon.ConnectionString = BaseDatos
        BaseCon.Open()
        'utilizar a conexión del comando de oledb
        SQLComan.Connection = BaseCon
        AdaDATOS = New OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
        SetDATOS = New DataSet
        'se define que no hay filtro
        AplicarFILTRO()
    Catch
        'Si no se encontró la base y se puede asociar la base en dbf
        NomExt = Mid(NomArc, 1, Len(NomArc) - 3) & "dbf"
        'comparar la extensión del archivo
        If UCase(NomExt) <> UCase(BaseOrig) Then
            'asociar la base de datos en dbf
            OrigenDatos(NomExt)
        End If
        Return False
    End Try
    RaiseEvent CambioOrigen()
    Return True
End Function
'Método que se usar` para meter informaci`n de otro dbf con similar ID
Function UnirTabla(ByVal BaseDatos As String, ByVal Sufijo As String, Optional ByVal ColIni As Integer = 0) As Boolean
    ' Joins by row position, not by key: row i of the other table fills row i of this one. Extra
    ' rows in the other table are ignored; if it has fewer rows, the rest keep their current
    ' values.
    Dim I As Integer
    Dim II As Integer
    Dim BaseOtrasCon As OleDbConnection
    Dim BaseOtrasAdap As OleDbDataAdapter
    Dim BaseOtrasData As DataSet
    Dim UNICOL As DataColumn
    Dim OtraCOL As DataColumn
    Dim FilOrig As DataRow
    Dim NumCamBas As Integer = -1
    'Si el archivo de esta base no existe, salir de la función
    If Not ArchivoExiste(BaseDatos) Then Return False
    ' LlenarTabla runs first so that the table and its ID and visibility columns exist before the
    ' column count is taken.
    LlenarTabla()
    If SetDATOS.Tables.Count = 0 Then Return False
    BaseDatos = modManFiles.NomSeguroDBF(BaseDatos, False)
    Dim Carpet As String = NombreDIR(BaseDatos)
    Dim Archiv As String = NombreRAIZ(NombreFILE(BaseDatos))
    BaseOtrasCon = New OleDbConnection
    Dim Conex As String = """" & Carpet & """"
    Conex = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Conex & _
        ";Extended Properties=dBASE IV;User ID=Admin;Password= "
    Try
    BaseOtrasCon.Close() : BaseOtrasCon.ConnectionString = Conex : BaseOtrasCon.Open()
    BaseOtrasAdap = New OleDbDataAdapter("SELECT * FROM [" & Archiv & "]", BaseOtrasCon)
    BaseOtrasData = New DataSet
    BaseOtrasData.Clear()
    BaseOtrasAdap.Fill(BaseOtrasData, Archiv)
    'tablas de origen
    NumCamBas = SetDATOS.Tables(0).Columns.Count
    'Iniciar el barrido de las tablas
    If BaseOtrasData.Tables(0).Columns.Count > 0 Then
        'Iniciar la comparaci`n de COLUMNAS
        For I = ColIni To BaseOtrasData.Tables(0).Columns.Count - 1
            'Asignar la variable para recorrer
            UNICOL = BaseOtrasData.Tables(0).Columns(I)
            ' New columns take the source name plus Sufijo; a name already present, compared
            ' without case, is not added again.
            OtraCOL = New DataColumn(UNICOL.ColumnName & Sufijo, UNICOL.DataType)
            'iniciar el ciclo de recorrido de la tabla ORIGINAL
            For II = 0 To SetDATOS.Tables(0).Columns.Count - 1
                If (UCase(SetDATOS.Tables(0).Columns(II).ColumnName) = UCase(OtraCOL.ColumnName)) Then Exit For
            Next
            'Si no lo encontr` vigilar el limite
            If II > (SetDATOS.Tables(0).Columns.Count - 1) Then SetDATOS.Tables(0).Columns.Add(OtraCOL)
            OtraCOL = Nothing : UNICOL = Nothing
        Next
        'Iniciar el el traslado de información
        SetDATOS.Tables(0).BeginLoadData()
        II = 0
        For Each FilOrig In SetDATOS.Tables(0).Rows
            'Verificar si se llego al FINAL de las filas
            If II > (BaseOtrasData.Tables(0).Rows.Count - 1) Then Exit For
            Dim Fila As DataRow = FilOrig
            Fila.BeginEdit()
            'Traspasar la informaci`n
            For I = NumCamBas To SetDATOS.Tables(0).Columns.Count - 1
                ' Each added column receives the source column whose name it carries before
                ' Sufijo.
                Fila(I) = BaseOtrasData.Tables(0).Rows(II)(Mid(SetDATOS.Tables(0).Columns(I).ColumnName, 1, _
                    Len(SetDATOS.Tables(0).Columns(I).ColumnName) - Len(Sufijo)))
            Next
            Fila.EndEdit()
            II += 1
        Next
        SetDATOS.Tables(0).EndLoadData()
        AceptarCambios()
    End If
    'dispose del objeto temporal modificado
    BaseOtrasData.Clear()
    BaseOtrasData.Dispose()
    BaseOtrasData = Nothing
    BaseOtrasAdap.Dispose()
    BaseOtrasAdap = Nothing
    BaseOtrasCon.Close()
    BaseOtrasCon.Dispose()
    BaseOtrasCon = Nothing
    Finally
        If Not IsNothing(BaseOtrasAdap) Then BaseOtrasAdap.Dispose()
        If Not IsNothing(BaseOtrasCon) Then BaseOtrasCon.Close() : BaseOtrasCon.Dispose()
    End Try
    Try
        GC.WaitForPendingFinalizers()
        GC.Collect()
    Catch
    End Try
    RaiseEvent CambioOrigen()
    Return True
End Function

Function Open(ByVal FileShape As String) As Boolean
    Dim Avance As Single
    Dim I As Integer
    Dim Data(3) As Byte
    Dim TotShps As Integer
    Dim PorAnt As Single
    Dim Rels As Integer  'variable que indica la ralación ARCH/SHP
    Dim CarpP As String
    Dim HiloP As Threading.Thread = System.Threading.Thread.CurrentThread
    HiloP.Priority = System.Threading.ThreadPriority.Normal
    'Variables para el control de relaciones
    TotShps = 100000
    'Si no existe el archivo se sale
    If Not ArchivoExiste(FileShape) Then Return False
    RaiseEvent Avance(0)
    'cerrar la base
    Close()
    'Leer la cantidad registros del archivo *.SHX
    CarpP = NombreRAIZ(FileShape) & ".shx"
    If ArchivoExiste(CarpP) Then
        ' The .shx index has a 100-byte header and 8 bytes per record, so this gives the last
        ' zero-based record index. Example: a 900-byte .shx holds 100 records and TotShps becomes
        ' 99.
        TotShps = CInt(FileLen(CarpP) - 100)
        TotShps = CInt(TotShps / 8 - 1)
    Else
        ' Without an .shx the arrays start at an estimate and grow inside the read loop.
        TotShps = 1000
    End If
    'Adjuntar las variables de acceso al archivo
    IDFILE = New FileStream(FileShape, FileMode.Open, FileAccess.Read, FileShare.Read)
    Lector = New BinaryReader(IDFILE)
    'revision del numero magico del archivo *.SHP
    Data = Lector.ReadBytes(4)
    ' The file code is stored big-endian; any value but 9994 closes the file and fails the open.
    If IntBIG2IntLIT(Data) <> 9994 Then
        'cerrar la formaci´n del archivo
        Close()
        Return False
    End If
    'Revision de la informaci´n no aplicable
    For I = 1 To 5
        Lector.ReadInt32()
    Next
    'Lectura de la longitud del archivo
    Data = Lector.ReadBytes(4)
    ' The header length is in 16-bit words; a value of 2000 means 4000 bytes.
    LongARC = IntBIG2IntLIT(Data)
    'Verificaci´n de la version del archivo
    If Lector.ReadInt32 <> 1000 Then
        'cerrar la formaci´n del archivo
        Close()
        Return False
    End If
    'Lectura de la informaci´n de las figuras *.SHP
    'obtencion del tipo de archivo SHP
    Tipo_GLOBAL = CType(Lector.ReadInt32, TipoShape)
    ShapMIN(0) = Lector.ReadDouble
    ShapMIN(1) = Lector.ReadDouble
    ShapMAX(0) = Lector.ReadDouble
    ShapMAX(1) = Lector.ReadDouble
    ShapMIN(2) = Lector.ReadDouble
    ShapMAX(2) = Lector.ReadDouble
    ShapMIN(3) = Lector.ReadDouble
    ShapMAX(3) = Lector.ReadDouble
    ' Row 0 holds each record's content offset and row 1 its content length. A -1 in
    ' IndMaxMinShape means the record's bounds have not been read yet.
    ReDim PosShape(1, TotShps)
    ReDim IndMaxMinShape(TotShps)
    For I = 0 To TotShps
        IndMaxMinShape(I) = -1
    Next
    'Lectura de la Informaci´n de los atributos
    I = CInt(IDFILE.Position)
    While I < IDFILE.Length
        'definir la posición
        IDFILE.Position = I
        NumShape += 1
        'checar la expansión de posiciones
        If NumShape > TotShps Then
            ' Growth adds 1.2 times the current index. Example: NumShape 1001 over TotShps 1000
            ' gives 1000 + 1201.2, stored as 2201.
            TotShps = CInt(TotShps + (1.2 * NumShape))
            ReDim Preserve PosShape(1, TotShps)
            AmpliarIndMaxMin(TotShps)
        End If
        'obtener la posición del shape
        Data = Lector.ReadBytes(4)
        PosShape(0, NumShape) = IntBIG2IntLIT(Data)
        'Calcular la posición real del archivo shp
        PosShape(0, NumShape) = I + 8
        'obtener la longitud del shape
        Data = Lector.ReadBytes(4)
        ' PosShape(1, i) holds the content length in 16-bit words, not bytes.
        PosShape(1, NumShape) = IntBIG2IntLIT(Data)
        'archivo puntero al siguente ShapeFile
        Avance = CSng(NumShape / TotShps)
        If Math.Abs(PorAnt - Avance) > 0.05 Then
            PorAnt = Avance
            ' Progress is only reported on changes over 5%, and it is scaled to 95% so that 1.0 is
            ' left for after the attribute table is prepared.
            RaiseEvent Avance(CSng(PorAnt * 0.95))
        End If
        'definir la posición del siguente shape
        I = CInt(I + (4 + PosShape(1, NumShape)) * 2)
    End While
    ' Trims the arrays so their upper bound is the last record index.
    If TotShps <> NumShape Then
        TotShps = NumShape
        ReDim Preserve PosShape(1, NumShape)
        ReDim Preserve IndMaxMinShape(TotShps)
    End If
    If Not IsNothing(SQLComan) Then SQLComan.Dispose()
    If Not IsNothing(BaseCon) Then BaseCon.Dispose()
    'Preparar el evento de carga de la base de datos
    CarpP = NombreRAIZ(FileShape) & ".dbf"
    TablaDatos = False
    If ArchivoExiste(CarpP) Then
        TablaDatos = True
        DirNomDBF = modManFiles.NomSeguroDBF(CarpP, False)
        If DirNomDBF <> CarpP Then
            EsCopia = True
        Else
            EsCopia = False
        End If
        CarpP = DirNomDBF
        DirNomDBF = NombreDIR(CarpP)
        NomDBF = NombreRAIZ(NombreFILE(CarpP))
        SQLComan = New OleDbCommand
        BaseCon = New OleDbConnection
        CarpP = """" & DirNomDBF & """"
        CarpP = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CarpP & _
            ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        BaseCon.Close()
        BaseCon.ConnectionString = CarpP
        BaseCon.Open()
        SQLComan.Connection = BaseCon
        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
        If Not IsNothing(SetDATOS) Then
            Try
                SetDATOS.Clear()
            Catch
            End Try
            SetDATOS.Dispose()
        End If
        SetDATOS = Nothing : AdaDATOS = Nothing
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
        ' Only the adapter is created here; the table is filled later by LlenarTabla.
        AdaDATOS = New OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
        SetDATOS = New DataSet
    End If
    NomArc = FileShape
    RaiseEvent Avance(1.0!)
    RaiseEvent FinOpen()
    HiloP.Priority = ThreadPriority.Normal
    HiloP = Nothing
    Return True
End Function
'abrir el archivo junto con la capa de visualización
Function Open(ByVal FileShape As String, ByRef Capa As Capa) As Boolean
    Dim Avance As Single
    Dim Esta As Integer
    Dim I As Integer
    Dim Data(3) As Byte
    Dim TotShps As Long
    Dim PorAnt As Single
    Dim Rels As Integer  'variable que indica la ralación ARCH/SHP
    Dim MaxM As PointF : Dim MinM As PointF
    Dim UltPunto As Integer = -1
    Dim CarpP As String
    Dim ShapT As TipoShape
    'Variable Para Establecer La Prioridad del Thread
    Dim HiloP As Threading.Thread = System.Threading.Thread.CurrentThread
    HiloP.Priority = System.Threading.ThreadPriority.AboveNormal
    'Si no existe el archivo se sale
    If Not ArchivoExiste(FileShape) Then Return False
    RaiseEvent Avance(0)
    'cerrar la base
    Close()
    'Leer la cantidad registros del archivo *.SHX
    CarpP = NombreRAIZ(FileShape) & ".shx"
    If ArchivoExiste(CarpP) Then
        TotShps = FileLen(CarpP) - 100
        TotShps = CLng(TotShps / 8 - 1)
    Else
        TotShps = 1000
    End If

    'Adjuntar las variables de acceso al archivo
    IDFILE = New FileStream(FileShape, FileMode.Open, FileAccess.Read, FileShare.Read)
    Lector = New BinaryReader(IDFILE)
    'revision del numero magico del archivo *.SHP
    Data = Lector.ReadBytes(4)
    If IntBIG2IntLIT(Data) <> 9994 Then
        'cerrar la formaci´n del archivo
        Close()
        Return False
    End If

    'Revision de la informaci´n no aplicable
    For I = 1 To 5
        Lector.ReadInt32()
    Next
    'Lectura de la longitud del archivo
    Data = Lector.ReadBytes(4)
    LongARC = IntBIG2IntLIT(Data)
    'Verificaci´n de la version del archivo
    If Lector.ReadInt32 <> 1000 Then
        'cerrar la formaci´n del archivo
        Close()
        Return False
    End If
    'Lectura de la informaci´n de las figuras *.SHP
    'obtencion del tipo de archivo SHP
    Tipo_GLOBAL = CType(Lector.ReadInt32, TipoShape)
    ShapMIN(0) = Lector.ReadDouble
    ShapMIN(1) = Lector.ReadDouble
    ShapMAX(0) = Lector.ReadDouble
    ShapMAX(1) = Lector.ReadDouble
    ShapMIN(2) = Lector.ReadDouble
    ShapMAX(2) = Lector.ReadDouble
    ShapMIN(3) = Lector.ReadDouble
    ShapMAX(3) = Lector.ReadDouble
    ReDim PosShape(1, TotShps)
    ReDim IndMaxMinShape(TotShps)
    For I = 0 To TotShps
        IndMaxMinShape(I) = -1
    Next
    'definir el vector grafico segun el tipo de archivo
    If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM Or Tipo_GLOBAL = TipoShape.PointZ Then
        ' The layer arrays are sized to the estimated last index and resized along with PosShape
        ' whenever it grows.
        Capa.CapCirculos.Dimensionar(TotShps)
    Else
        Capa.CapPoliLineas.Dimensionar(TotShps)
    End If
    'Lectura de la Informaci´n de los atributos
    I = CInt(IDFILE.Position)
    While I < IDFILE.Length
        'definir la posición
        IDFILE.Position = I
        NumShape += 1
        'checar la expansión de posiciones
        If NumShape > TotShps Then
            TotShps = CLng(TotShps + (1.2 * NumShape))
            ReDim Preserve PosShape(1, TotShps)
            AmpliarIndMaxMin(TotShps)
            If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM Or Tipo_GLOBAL = TipoShape.PointZ Then
                Capa.CapCirculos.Dimensionar(TotShps)
            Else
                Capa.CapPoliLineas.Dimensionar(TotShps)
            End If
        End If
        'obtener la posición del shape
        Data = Lector.ReadBytes(4)
        PosShape(0, NumShape) = IntBIG2IntLIT(Data)
        'Calcular la posición real del archivo shp
        PosShape(0, NumShape) = I + 8
        'obtener la longitud del shape
        Data = Lector.ReadBytes(4)
        PosShape(1, NumShape) = IntBIG2IntLIT(Data)
        'Armar el vector del mapa
        'Revision del tipo de capa que se esta creando
        ShapT = MaxMinSHAPE(NumShape, MaxM, MinM, UltPunto)
        If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM Or Tipo_GLOBAL = TipoShape.PointZ Then
            Capa.CapCirculos(NumShape) = New SAIGView.Capa.Circulo(Capa, NumShape, MinM, 0.001)
        Else
            Capa.CapPoliLineas(NumShape) = New SAIGView.Capa.PoliLinea(Capa, NumShape, MinM.X, MaxM.X, MinM.Y, MaxM.Y, ShapT)
            ' ContPun receives the last point index (point count minus one) from MaxMinSHAPE.
            Capa.CapPoliLineas(NumShape).ContPun = UltPunto
        End If
        Avance = CSng(NumShape / TotShps)
        If Math.Abs(PorAnt - Avance) > 0.05 Then
            PorAnt = Avance
            RaiseEvent Avance(CSng(PorAnt * 0.95))
        End If
        'definir la posición del siguente shape
        I = CInt(I + (4 + PosShape(1, NumShape)) * 2)
    End While
    'definir el vector grafico segun el tipo de archivo
    ReDim Preserve LimShapes(NumLimShap)
    If TotShps <> NumShape Then
        TotShps = NumShape
        ReDim Preserve PosShape(1, NumShape)
        If Tipo_GLOBAL = TipoShape.Point Or Tipo_GLOBAL = TipoShape.PointM Or Tipo_GLOBAL = TipoShape.PointZ Then
            Capa.CapCirculos.Dimensionar(NumShape)
        Else
            Capa.CapPoliLineas.Dimensionar(NumShape)
        End If
        ReDim Preserve IndMaxMinShape(TotShps)
    End If
    If Not IsNothing(SQLComan) Then SQLComan.Dispose()
    If Not IsNothing(BaseCon) Then BaseCon.Dispose()
    'Preparar el evento de carga de la base de datos
    CarpP = NombreRAIZ(FileShape) & ".dbf"
    TablaDatos = False
    If ArchivoExiste(CarpP) Then
        TablaDatos = True
        DirNomDBF = modManFiles.NomSeguroDBF(CarpP, False)
        If DirNomDBF <> CarpP Then
            EsCopia = True
        Else
            EsCopia = False
        End If
        CarpP = DirNomDBF
        DirNomDBF = NombreDIR(CarpP)
        NomDBF = NombreRAIZ(NombreFILE(CarpP))
        SQLComan = New OleDbCommand
        BaseCon = New OleDbConnection
        CarpP = """" & DirNomDBF & """"
        CarpP = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & CarpP & _
            ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        BaseCon.Close()
        BaseCon.ConnectionString = CarpP
        BaseCon.Open()
        SQLComan.Connection = BaseCon

        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
        If Not IsNothing(SetDATOS) Then
            Try
                SetDATOS.Clear()
            Catch
            End Try
            SetDATOS.Dispose()
        End If
        SetDATOS = Nothing : AdaDATOS = Nothing
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
        AdaDATOS = New OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
        SetDATOS = New DataSet
    End If
    NomArc = FileShape
    RaiseEvent Avance(1.0!)

    RaiseEvent FinOpen()

    HiloP.Priority = ThreadPriority.Normal
    HiloP = Nothing
    Return True
End Function
'Método que recarga la tabla del Shape
Sub Recargar()
    Dim NomArchi As String
    ' When no .dbf sits beside NomArc, TablaDatos stays False and the previous table objects are
    ' kept.
    TablaDatos = False
    NomArchi = NombreRAIZ(NomArc) & ".dbf"
    If ArchivoExiste(NomArchi) Then
        'Liberar la tabla previa
        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose() : AdaDATOS = Nothing
        If Not IsNothing(SetDATOS) Then SetDATOS.Dispose() : SetDATOS = Nothing
        If Not IsNothing(SQLComan) Then SQLComan.Cancel() : SQLComan.Dispose() : SQLComan = Nothing
        If Not IsNothing(BaseCon) Then BaseCon.Close() : BaseCon.Dispose() : BaseCon = Nothing

        TablaDatos = True
        DirNomDBF = modManFiles.NomSeguroDBF(NomArchi, True)
        If DirNomDBF <> NomArchi Then
            EsCopia = True
        Else
            EsCopia = False
        End If
        NomArchi = DirNomDBF
        DirNomDBF = NombreDIR(NomArchi)
        NomDBF = NombreRAIZ(NombreFILE(NomArchi))
        SQLComan = New OleDbCommand
        BaseCon = New OleDbConnection
        NomArchi = """" & DirNomDBF & """"
        NomArchi = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NomArchi & _
            ";Extended Properties=dBASE IV;User ID=Admin;Password= "
        BaseCon.Close()
        BaseCon.ConnectionString = NomArchi
        BaseCon.Open()
        SQLComan.Connection = BaseCon
        If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose()
        If Not IsNothing(SetDATOS) Then
            Try
                SetDATOS.Clear()
            Catch
            End Try
            SetDATOS.Dispose()
        End If
        SetDATOS = Nothing : AdaDATOS = Nothing
        Try
            GC.WaitForPendingFinalizers()
            GC.Collect()
        Catch
        End Try
        AdaDATOS = New OleDbDataAdapter("SELECT * FROM [" & NomDBF & "]", BaseCon)
        SetDATOS = New DataSet
    End If
End Sub
'instrucciones para cerrar el archivo
Sub Close()
    ' The bounds cache (LimShapes, IndMaxMinShape) survives Close; Open marks every entry as
    ' unread again before use.
    Suspender()
    If Not IsNothing(SQLComan) Then SQLComan.Dispose() : SQLComan = Nothing
    If Not IsNothing(BaseCon) Then BaseCon.Dispose() : BaseCon = Nothing
    'checar que se borre la tabla
    If Not IsNothing(SetDATOS) Then SetDATOS.Clear() : SetDATOS.Dispose() : SetDATOS = Nothing
    If Not IsNothing(AdaDATOS) Then AdaDATOS.Dispose() : AdaDATOS = Nothing
    NomArc = "" : NomDBF = "" : EsCopia = False
    PosShape = Nothing
    Tags = Nothing
    NumShape = -1
End Sub

Sub Dispose()
    Close()
    Try
        GC.Collect()
    Catch
    End Try
End Sub

'obtener el numero de puntos y los limites del Shape
Function MaxMinSHAPE(ByVal Ind As Integer, ByRef PMax As PointF, ByRef PMin As PointF, Optional ByRef TotalPun As Integer = -1) As TipoShape
    Dim Tipo As TipoShape
    'revision de limite inferior
    If Ind > NumShape Then Return TipoShape.Null_Shape
    If IsNothing(IndMaxMinShape) Then Return TipoShape.Null_Shape
    If Ind > (IndMaxMinShape.Length - 1) Then Return TipoShape.Null_Shape
    'Si el shape ya tiene asociaci´n
    If IndMaxMinShape(Ind) <> -1 Then
        TotalPun = LimShapes(IndMaxMinShape(Ind)).TotPun
        PMax = LimShapes(IndMaxMinShape(Ind)).MaxShape
        PMin = LimShapes(IndMaxMinShape(Ind)).MinShape
        Return LimShapes(IndMaxMinShape(Ind)).Tipo
    End If
    'posicionar el cursor en la posiciÛn de la figura
    With IDFILE
        'revisar si el cursor no esta en la posiciÛn deseada
        If .Position <> PosShape(0, Ind) Then
            .Position = CLng(PosShape(0, Ind))
        End If
        'obtener el numero magico del shape
        Tipo = CType(Lector.ReadInt32, TipoShape)
        'Leer la informaciÛn de la figura
        'definir la dimension segun el tipo de archivo
        If Tipo <> TipoShape.Null_Shape Then
            If Tipo = TipoShape.Point Or Tipo = TipoShape.PointZ Or Tipo = TipoShape.PointM Then
                PMax.X = CSng(Lector.ReadDouble)
                PMax.Y = CSng(Lector.ReadDouble)
                PMin.X = PMax.X
                PMin.Y = PMax.Y
                TotalPun = 0
            Else
                PMin.X = CSng(Lector.ReadDouble)
                PMin.Y = CSng(Lector.ReadDouble)
                PMax.X = CSng(Lector.ReadDouble)
                PMax.Y = CSng(Lector.ReadDouble)
                ' The part count, absent in multipoint records, is skipped; only the point count
                ' is kept.
                If Tipo <> TipoShape.MultiPoint And Tipo <> TipoShape.MultiPointZ And _
                    Tipo <> TipoShape.MultiPointM Then Lector.ReadInt32()
                TotalPun = Lector.ReadInt32()
                TotalPun -= 1
            End If
            'asociar el indice
            NumLimShap += 1
            If NumLimShap > (LimShapes.Length - 1) Then
                ' The cache grows in blocks of 2500 entries; the layer-building Open trims the
                ' spare ones after indexing.
                ReDim Preserve LimShapes(LimShapes.Length + 2500)
            End If
            IndMaxMinShape(Ind) = NumLimShap
            LimShapes(IndMaxMinShape(Ind)).TotPun = TotalPun
            LimShapes(IndMaxMinShape(Ind)).MaxShape = PMax
            LimShapes(IndMaxMinShape(Ind)).MinShape = PMin
            LimShapes(IndMaxMinShape(Ind)).Tipo = Tipo
            Return LimShapes(IndMaxMinShape(Ind)).Tipo
        Else
            Return Tipo
        End If
    End With
End Function

#Region "Metodos para Manipulacion del POINT"

'obtener las posiciones M de un MShape
Function ValoresSHAPE(ByVal Ind As Integer, ByRef ValMs() As Single) As TipoShape
    ' Returns the record's type for measured (M) types and Null_Shape otherwise; ValMs is set to
    ' Nothing.
    Dim Tipo As TipoShape
    ValMs = Nothing
    'revision de limite inferior
    If Ind > NumShape Then Return TipoShape.Null_Shape
    'posicionar el cursor en la posiciÛn de la figura
    With IDFILE
        'revisar si el cursor no esta en la posiciÛn deseada
        If .Position <> PosShape(0, Ind) Then
            .Position = CLng(PosShape(0, Ind))
        End If
        'obtener el numero magico del shape
        Tipo = CType(Lector.ReadInt32, TipoShape)
        'Revision que sean figuras con medida
        If Tipo = TipoShape.PointM Or Tipo = TipoShape.PolygonM Or _
            Tipo = TipoShape.PolyLineM Or Tipo = TipoShape.MultiPointM Then
        Else
            'Devolver que no hay info de puntos medidos para el Shape
            Tipo = TipoShape.Null_Shape
        End If
        Return Tipo
    End With
End Function
''' <summary>
''' Returns the record's type for Z types and Null_Shape otherwise; ValMs is set to Nothing.
''' </summary>
Function AlturasSHAPE(ByVal Ind As Integer, ByRef ValMs() As Single) As TipoShape
    Dim Tipo As TipoShape
    ValMs = Nothing
    'revision de limite inferior
    If Ind > NumShape Then Return TipoShape.Null_Shape
    'posicionar el cursor en la posiciÛn de la figura
    With IDFILE
        'revisar si el cursor no esta en la posiciÛn deseada
        If .Position <> PosShape(0, Ind) Then
            .Position = CLng(PosShape(0, Ind))
        End If
        'obtener el numero magico del shape
        Tipo = CType(Lector.ReadInt32, TipoShape)
        'Revision que sean figuras con medida
        If Tipo = TipoShape.PointZ Or Tipo = TipoShape.PolygonZ Or _
            Tipo = TipoShape.PolyLineZ Or Tipo = TipoShape.MultiPointZ Then
        Else
            'Devolver que no hay info de puntos medidos para el Shape
            Tipo = TipoShape.Null_Shape
        End If
        Return Tipo
    End With
End Function

''' <summary>
''' Reads the X, Y coordinates of record Ind into Puntos as X0, Y0, X1, Y1…, with Partes holding the
''' index of each part's first point. Z and M values are not read, and MultiPatch returns its type
''' with empty arrays. Invalid counts or part indexes return Null_Shape with empty arrays.
''' </summary>
Function PointsSHAPE(ByVal Ind As Integer, ByRef Puntos() As Double, _
            ByRef Partes() As Integer) As TipoShape
    Static NumShPre As Integer = -2
    Dim Tipo As TipoShape 'Tipo de Figura
    Dim TipShape As Integer
    Dim J As Integer 'contador
    Dim TotPar As Integer  'numero de partes
    Dim TotPun As Integer  'numero de puntos en total
    Dim NumPar As Long
    Dim NumPun As Long
    ' The arrays start empty so every early return hands back empty arrays.
    ReDim Partes(-1) : ReDim Puntos(-1)
    'revision de limite inferior
    If Ind > NumShape Then Return TipoShape.Null_Shape
    'Ir a la posici´n de la lectura del shape
    If IDFILE.Position <> PosShape(0, Ind) Then
        IDFILE.Position = CLng(PosShape(0, Ind))
    End If
    NumShPre = Ind
    'obtener el tipo del objeto
    Tipo = CType(Lector.ReadInt32, TipoShape)
    Select Case Tipo
        Case TipoShape.Null_Shape
            Return Tipo
        Case TipoShape.Point
            TipShape = 0
        Case TipoShape.PolyLine
            TipShape = 1
        Case TipoShape.Polygon
            TipShape = 1
        Case TipoShape.MultiPoint
            TipShape = 2
        Case TipoShape.PointZ
            TipShape = 0
        Case TipoShape.PolyLineZ
            TipShape = 1
        Case TipoShape.PolygonZ
            TipShape = 1
        Case TipoShape.MultiPointZ
            TipShape = 2
        Case TipoShape.PointM
            TipShape = 0
        Case TipoShape.PolyLineM
            TipShape = 1
        Case TipoShape.PolygonM
            TipShape = 1
        Case TipoShape.MultiPointM
            TipShape = 2
        Case TipoShape.MultiPatch
            TipShape = 3
    End Select
    'dimensionar el tamaño del shape
    Select Case TipShape
        Case 0
            ' Point types give a single part starting at 0.
            ReDim Puntos(1) : ReDim Partes(0)
            Puntos(0) = Lector.ReadDouble
            Puntos(1) = Lector.ReadDouble
        Case 1
            'Lectura de la información encabezado "SHP"
            Lector.ReadBytes(32)
            NumPar = Lector.ReadInt32
            NumPun = Lector.ReadInt32
            ' Before allocating, the counts are checked against the bytes left in the file: 4
            ' bytes per part index and 16 per X, Y pair. Example: 2 parts and 10 points need 168
            ' bytes.
            If NumPar < 0 Or NumPun < 0 Or _
                (NumPar * 4 + NumPun * 16) > (IDFILE.Length - IDFILE.Position) Then
                Return TipoShape.Null_Shape
            End If
            TotPar = CInt(NumPar - 1)
            TotPun = CInt(NumPun - 1)
            ReDim Puntos(2 * TotPun + 1) : ReDim Partes(TotPar)
            'Lectura de las partes
            For J = 0 To TotPar
                Partes(J) = Lector.ReadInt32
                ' Part starts must lie between 0 and the point count and must never decrease.
                If Partes(J) < 0 Or Partes(J) > TotPun + 1 Or _
                    (J > 0 AndAlso Partes(J) < Partes(J - 1)) Then
                    ReDim Partes(-1) : ReDim Puntos(-1)
                    Return TipoShape.Null_Shape
                End If
            Next
            'Lectura de Los puntos del archivo
            For J = 0 To (2 * TotPun + 1)
                Puntos(J) = Lector.ReadDouble
            Next
        Case 2
            ' Multipoint records have no part list; a single part entry at 0 is returned.
            ReDim Partes(0)
            'Lectura de la información encabezado "SHP"
            For J = 0 To 3
                Lector.ReadDouble()
            Next J
            NumPun = Lector.ReadInt32
            If NumPun < 0 Or (NumPun * 16) > (IDFILE.Length - IDFILE.Position) Then
                ReDim Partes(-1)
                Return TipoShape.Null_Shape
            End If
            TotPun = CInt(NumPun - 1)
            ReDim Puntos(2 * TotPun + 1)
            'Lectura de Los puntos del archivo
            For J = 0 To (2 * TotPun + 1)
                Puntos(J) = Lector.ReadDouble
            Next
        Case 3
    End Select
    ' For a record holding only X, Y data, reading the next 8-byte header leaves the stream at the
    ' next record's content, so a sequential read needs no seek. The last record has no header
    ' after it.
    If Ind <> NumShape Then
        Lector.ReadInt32() : Lector.ReadInt32()
    End If
    Return Tipo
End Function

#End Region

#Region "Métodos para la Manipulacion del DBF"
'instrucciones para aplicar filtro de archivo
Private Function AplicarFILTRO(Optional ByVal NewFilt As String = "") As Boolean
    Dim ViewSHP As DataView
    Dim Error1 As Boolean = False 'bandera de error
    ' Fills the table on first use; an empty filter shows every row.
    If SetDATOS.Tables.Count = 0 Then LlenarTabla()
    ViewSHP = SetDATOS.Tables(0).DefaultView
    ViewSHP.RowFilter = NewFilt
    Return True
End Function
'instrucciones para activar la tabla de datos
Sub LlenarTabla()
    Dim COLID As DataColumn
    Dim II As Integer
    Dim NewNomId As String
    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
    ' Runs once per DataSet, since later calls return here, so the helper columns are only added
    ' once.
    If SetDATOS.Tables.Count > 0 Then Exit Sub
    SetDATOS.Clear()
    Try
        GC.WaitForPendingFinalizers()
        GC.Collect()
    Catch
    End Try
    
    AdaDATOS.Fill(SetDATOS, NomDBF)
    II = 0
    ' Picks an ID column name that no existing column has, compared without case, by appending
    ' CARADIVAL(II). After 50 attempts NomIdCOL itself is replaced by the last candidate and the
    ' count restarts.
    NewNomId = NomIdCOL
Nomb1:
    For I As Integer = 0 To SetDATOS.Tables(0).Columns.Count - 1
        If UCase(SetDATOS.Tables(0).Columns(I).ColumnName) = UCase(NewNomId) Then GoTo Nomb2
    Next
    GoTo Nomb3
Nomb2:
    NewNomId = NomIdCOL + CARADIVAL(II)
    II += 1
    If II > 50 Then
        'salio perdedor
        II = 0
        NomIdCOL = NewNomId
    End If
    GoTo Nomb1
Nomb3:
    NomIdCOL = NewNomId

    'crear la columna del ID
    COLID = New DataColumn(NomIdCOL)
    COLID.DataType = Type.GetType("System.Int32")
    SetDATOS.Tables(0).Columns.Add(COLID)
    'Llenar la información de los Id
    For I As Integer = 0 To SetDATOS.Tables(0).Rows.Count - 1
        ' Each ID is the row's position in load order, which the shapefile format ties to the
        ' record index of the same shape.
        SetDATOS.Tables(0).Rows(I)(COLID) = I
    Next

    'Preparar el nombre de la columna que ira en clasificación de los datos
    II = 0
    ' The visibility column name is chosen by the loop below, which builds its candidates from
    ' NomIdCOL.
    NewNomId = NomIdVIS
NombS1:
    For I As Integer = 0 To SetDATOS.Tables(0).Columns.Count - 1
        If UCase(SetDATOS.Tables(0).Columns(I).ColumnName) = UCase(NewNomId) Then GoTo NombS2
    Next
    GoTo NombS3
NombS2:
    NewNomId = NomIdCOL & CARADIVAL(II)
    II += 1
    If II > 50 Then
        'salio perdedor
        II = 0
        NomIdVIS = NewNomId
    End If
    II += 1
    GoTo NombS1
NombS3:
    NomIdVIS = NewNomId
    COLID = New DataColumn(NomIdVIS)
    COLID.DataType = Type.GetType("System.Int16")
    COLID.DefaultValue = True
    SetDATOS.Tables(0).Columns.Add(COLID)
    'Aceptar los cambios con si misma
    AceptarCambios()
End Sub
'instrucciones para aceptar los cambios
Sub AceptarCambios()
    ' AcceptChanges runs before Update, so the adapter finds no added, changed or deleted rows and
    ' writes nothing. Added columns and values stay in the DataSet only.
    SetDATOS.Tables(0).AcceptChanges()
    SetDATOS.AcceptChanges()
    AdaDATOS.Update(SetDATOS, NomDBF)
    Try
        GC.WaitForPendingFinalizers()
        GC.Collect()
    Catch
    End Try
End Sub
#End Region

#End Region

#Region "Métodos Privados"
''' <summary>
''' Shoelace area of the ring, closing it by appending the first point when needed; fewer than two
''' points return -1. Since the array is passed ByVal, ReDim Preserve makes a new local array and
''' the caller's array keeps its length. Example: (0,0), (1,0), (1,1), (0,1) give 0.5 × |2 − 0| = 1.
''' </summary>
Private Function CalAreaPoligono(ByVal Puntos() As PointF) As Double
    Dim I As Integer
    Dim TotPun As Integer
    Dim AreaSum As Double
    'revise si el poligono se cerró
    TotPun = Puntos.Length - 1
    If TotPun < 1 Then Return -1
    If (Puntos(0).X <> Puntos(TotPun).X) Or (Puntos(0).Y <> Puntos(TotPun).Y) Then
        TotPun += 1
        ReDim Preserve Puntos(TotPun)
        Puntos(TotPun).X = Puntos(0).X
        Puntos(TotPun).Y = Puntos(0).Y
    End If
    AreaSum = 0
    'acumular los datos cuenta x
    For I = 0 To TotPun - 1
        AreaSum += (Puntos(I).X * Puntos(I + 1).Y)
    Next
    'restar los datos cuenta y
    For I = 0 To TotPun - 1
        AreaSum -= (Puntos(I).Y * Puntos(I + 1).X)
    Next
    'devolver el resultado
    Return 0.5 * Math.Abs(AreaSum)
End Function
'Grows the bounds index to Total; the new entries are marked as not read yet (-1)
Private Sub AmpliarIndMaxMin(ByVal Total As Integer)
    Dim IndAnt As Integer = IndMaxMinShape.Length
    ReDim Preserve IndMaxMinShape(Total)
    For K As Integer = IndAnt To Total
        IndMaxMinShape(K) = -1
    Next
End Sub

Protected Function ArchivoExiste(ByVal ArcBus As String) As Boolean

    'Si el archivo de esta base no existe, salir de la función
    Dim NumArch As Integer = -1
    ' Opening and closing the file shows it can be read as well as found; any failure returns
    ' False.
    Try
        If ArcBus = "" Then
            Return False
        End If
        If My.Computer.FileSystem.FileExists(ArcBus) Then
            NumArch = FreeFile()
            FileOpen(NumArch, ArcBus, OpenMode.Input)
            FileClose(NumArch)
            Return True
        End If
    Catch ex As Exception
        If NumArch > 0 Then FileClose(NumArch)
    End Try
    Return False
End Function
''' <summary>
''' Reads the bytes as a big-endian integer, first byte most significant. Example: bytes 0, 0, 39,
''' 10 give 39 × 256 + 10 = 9994, the value the file header must start with.
''' </summary>
Protected Function IntBIG2IntLIT(ByVal DatOrg() As Byte) As Integer
    Dim K As Integer
    IntBIG2IntLIT = 0
    For I As Integer = 0 To DatOrg.Length - 1
        K = (DatOrg.Length - (I + 1)) * 8
        K = CInt(2 ^ K)
        IntBIG2IntLIT += CInt(DatOrg(I) * K)
    Next
End Function
#End Region

End Class
