Imports System.IO
Imports Crisis.Geometry
Imports WELTEZO.Capra
Imports WELTEZO.FileTypes

''' <summary> Archivos pequeños de amenaza, vulnerabilidad y exposición para las pruebas </summary>
Friend Module ArchivosDePrueba

    ''' <summary>
    ''' Every folder that Carpeta makes is added here, one per call.
    ''' </summary>
    Friend Carpetas As New List(Of String)

    Function Carpeta() As String
        ' The GUID in "N" form (32 hex digits, no hyphens) gives each call its own folder under
        ' the temp path.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), "capra_prueba_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Dir)
        Carpetas.Add(Dir)
        Return Dir
    End Function

    ''' <summary> Una función .fvu; cada curva son ternas (intensidad, MDR, desviación) </summary>
    Sub EscribeFvu(ByVal Archivo As String, ByVal Descripcion As String, ByVal Fisica(,) As Double, ByVal Humana(,) As Double)
        File.WriteAllText(Archivo,
            "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf &
            "<VulnerabilityItem><Description>" & Descripcion & "</Description><HazardType>sismo</HazardType>" &
            "<IntensityMeasure>1</IntensityMeasure><MetaData><Creator>Prueba</Creator>" &
            "<CreationDate>2020-03-04T05:06:07</CreationDate><IntensityType>Aceleracion</IntensityType>" &
            "<IntensityUnits>gal</IntensityUnits><PhysicalMethod>Analitico</PhysicalMethod><HumanMethod>Empirico</HumanMethod>" &
            "</MetaData>" & Curva("FVFisica", Fisica) & Curva("FVHumana", Humana) & "</VulnerabilityItem>")
    End Sub

    Private Function Curva(ByVal Nombre As String, ByVal P(,) As Double) As String
        Dim S As String = "<" & Nombre & ">"
        For i As Integer = 0 To P.GetUpperBound(0)
            ' InvariantCulture keeps a point as the decimal separator whatever the machine's
            ' locale. Each row i of P gives one Punto, and an array with no rows leaves just the
            ' opening and closing tags.
            S &= String.Format(Globalization.CultureInfo.InvariantCulture, "<Punto Intensity=""{0}"" MDR=""{1}"" StdDev=""{2}"" />", P(i, 0), P(i, 1), P(i, 2))
        Next
        Return S & "</" & Nombre & ">"
    End Function

    ''' <summary>
    ''' Un conjunto Tortuga de una intensidad y dos momentos en 11 x 11 nodos sobre [0, 10]²: en el
    ''' escenario j la media vale Pendientes(j) * x y la dispersión Dispersion.
    ''' </summary>
    Function EscribeTortuga(ByVal Dir As String, ByVal Frecuencias() As Double, ByVal Pendientes() As Double, ByVal Dispersion As Double) As String
        Dim RW As New AMESVarios.AMETortugaRW
        RW.HazardType = WELTEZO.HazardGrid.TipoAmenaza.sismo
        RW.NumIntensities = 1
        RW.NumMoments = 2
        RW.NumScenarios = Frecuencias.Length
        RW.RandomType = WELTEZO.RandomFunctions.TipoDistribucion.Lognormal
        ReDim RW.ESCENARIOS(Frecuencias.Length - 1)
        For j As Integer = 1 To Frecuencias.Length
            Dim E As New AMESVarios.EscenarioTortuga With {.id = j, .Name = "E" & j, .Frequency = Frecuencias(j - 1)}
            ReDim E.Malla(1)
            For m As Integer = 1 To 2
                Dim G As New ModGRN(Enumeraciones.TipoVariable.generica, 11, 11, 0, 10, 0, 10)
                For x As Integer = 1 To 11
                    For y As Integer = 1 To 11
                        ' Node x = 1..11 sits at coordinate x - 1, since 11 nodes span 0..10.
                        ' Moment 1 gets the mean and moment 2 the constant dispersion; for
                        ' example, slope 2 at node 6 gives 2 * 5 = 10.
                        G.SetZValue(x, y, If(m = 1, Pendientes(j - 1) * (x - 1), Dispersion))
                    Next
                Next
                ' The grid is written into Dir, and the Malla entry keeps only its bare file name,
                ' the same folder the .AME goes to.
                G.WriteToFile(Path.Combine(Dir, "E" & j & "M" & m & ".grn"), VersionesGRNSoportadas.V8)
                E.Malla(m - 1) = New AMESVarios.Malla With {.IDIntensidad = 1, .IDMomento = m, .fileName = "E" & j & "M" & m & ".grn"}
            Next
            RW.ESCENARIOS(j - 1) = E
        Next
        Dim Archivo As String = Path.Combine(Dir, "sismo.AME")
        RW.ExportToXml(Archivo)
        Return Archivo
    End Function

    ''' <summary> Una grilla DSBB: encabezado Xlo, Xhi, Ylo, Yhi, Zlo, Zhi y Nx * Ny valores, fila a fila desde Ylo </summary>
    Function EscribeGRD(ByVal Archivo As String, ByVal Nx As Short, ByVal Ny As Short, ByVal Limites() As Double, ByVal Valores() As Single) As String
        Using Esc As New BinaryWriter(File.Create(Archivo))
            ' The char array is the 4-byte tag, then Nx and Ny as 16-bit Shorts, all
            ' little-endian. Callers must pass 6 limits and Nx * Ny values, since the arrays are
            ' written as given.
            Esc.Write("DSBB".ToCharArray) : Esc.Write(Nx) : Esc.Write(Ny)
            For Each V As Double In Limites
                Esc.Write(V)
            Next
            For Each V As Single In Valores
                Esc.Write(V)
            Next
        End Using
        Return Archivo
    End Function

    ''' <summary> Una capa de puntos: .shp y su .dbf con los campos dados </summary>
    Sub EscribeExposicion(ByVal Raiz As String, ByVal Puntos() As PointType, ByVal Campos() As String, ByVal Valores()() As Object)
        Using BW As New BinaryWriter(File.Create(Raiz & ".shp"))
            ' In the shapefile main header, the file code and the five zero words are big-endian
            ' (EnteroGrande), while the version and shape type that follow are little-endian.
            EnteroGrande(BW, 9994)
            For i As Integer = 1 To 5
                EnteroGrande(BW, 0)
            Next
            ' File length counts 16-bit words: 100 header bytes plus 28 per point (8 of record
            ' header, 20 of content). For example, 2 points give (100 + 56) \ 2 = 78.
            EnteroGrande(BW, (100 + 28 * Puntos.Length) \ 2)
            BW.Write(1000) : BW.Write(1)
            For i As Integer = 1 To 8
                BW.Write(0.0)
            Next
            For i As Integer = 0 To Puntos.Length - 1
                ' Record numbers start at 1, and the content length is 10 words: shape type (4
                ' bytes) plus x and y (8 each).
                EnteroGrande(BW, i + 1) : EnteroGrande(BW, 10)
                BW.Write(1) : BW.Write(Puntos(i).x) : BW.Write(Puntos(i).y)
            Next
        End Using
        Dim Nombre As String = Path.GetFileName(Raiz)
        Dim Con As New OleDb.OleDbConnection
        ' Jet's dBASE IV driver treats the folder as the database and each .dbf in it as a table
        ' named after the file.
        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & Path.GetDirectoryName(Raiz) & """;Extended Properties=dBASE IV;"
        Con.Open()
        Dim Com As New OleDb.OleDbCommand
        Com.Connection = Con
        ' The table is created empty and each column gets its own ALTER TABLE. FUNVUL is
        ' 10-character text and every other field is a float.
        Com.CommandText = "CREATE TABLE [" & Nombre & "]"
        Com.ExecuteNonQuery()
        For Each C As String In Campos
            Com.CommandText = "ALTER TABLE [" & Nombre & "] ADD [" & C & "] " & If(C = "FUNVUL", "varchar(10)", "float")
            Com.ExecuteNonQuery()
        Next
        ' OleDb binds ? markers by position, not by name, so each row of Valores must list its
        ' values in Campos order.
        Com.CommandText = "INSERT INTO [" & Nombre & "] VALUES (" & String.Join(", ", Campos.Select(Function(c) "?")) & ")"
        For Each C As String In Campos
            Com.Parameters.Add(C, If(C = "FUNVUL", OleDb.OleDbType.VarChar, OleDb.OleDbType.Double), 10)
        Next
        For Each Fila As Object() In Valores
            For c As Integer = 0 To Campos.Length - 1
                Com.Parameters(c).Value = Fila(c)
            Next
            Com.ExecuteNonQuery()
        Next
        Con.Close()
    End Sub

    ''' <summary> Una capa de polígonos rectangulares: .shp y su .dbf con un campo ID </summary>
    Sub EscribePoligonos(ByVal Raiz As String, ByVal Rects() As RectangleF)
        Using BW As New BinaryWriter(File.Create(Raiz & ".shp"))
            EnteroGrande(BW, 9994)
            For i As Integer = 1 To 5
                EnteroGrande(BW, 0)
            Next
            ' Each polygon record is 4 words of header plus 64 of content: type 4 bytes, box 32,
            ' counts 8, one part index 4 and five points 80.
            EnteroGrande(BW, 50 + Rects.Length * (4 + 64))
            BW.Write(1000) : BW.Write(5)
            ' Shape type 5 is polygon, and the header box is written as (0, 0)-(10, 10) whatever
            ' Rects holds.
            For Each V As Double In {0, 0, 10, 10, 0, 0, 0, 0} : BW.Write(V) : Next
            For i As Integer = 0 To Rects.Length - 1
                Dim R As RectangleF = Rects(i)
                EnteroGrande(BW, i + 1) : EnteroGrande(BW, 64)
                BW.Write(5)
                For Each V As Double In {R.Left, R.Top, R.Right, R.Bottom} : BW.Write(V) : Next
                BW.Write(1) : BW.Write(5) : BW.Write(0)
                ' The five points run (Left, Top), (Left, Bottom), (Right, Bottom), (Right, Top)
                ' and back to the first, which is clockwise with Y up.
                For Each P As PointF In {New PointF(R.Left, R.Top), New PointF(R.Left, R.Bottom), New PointF(R.Right, R.Bottom), New PointF(R.Right, R.Top), New PointF(R.Left, R.Top)}
                    BW.Write(CDbl(P.X)) : BW.Write(CDbl(P.Y))
                Next
            Next
        End Using
        ' The .dbf comes from EscribeExposicion on a _t root, which also writes a one-point
        ' _t.shp, so the polygon .shp is not overwritten. ID holds 0, 1, ... as doubles.
        EscribeExposicion(Raiz & "_t", {New PointType}, {"ID"}, Rects.Select(Function(R, i) New Object() {CDbl(i)}).ToArray)
        File.Move(Raiz & "_t.dbf", Raiz & ".dbf")
    End Sub

    ''' <summary> Los registros de una tabla .dbf </summary>
    Function LeeTabla(ByVal Archivo As String) As DataTable
        Dim Con As New OleDb.OleDbConnection
        Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & Path.GetDirectoryName(Archivo) & """;Extended Properties=dBASE IV;"
        Con.Open()
        Dim Datos As New DataSet
        Dim Adaptador As New OleDb.OleDbDataAdapter("SELECT * FROM [" & Path.GetFileNameWithoutExtension(Archivo) & "]", Con)
        Adaptador.Fill(Datos, "T")
        Con.Close()
        Return Datos.Tables(0)
    End Function

    Private Sub EnteroGrande(ByVal BW As BinaryWriter, ByVal V As Integer)
        ' Big-endian, most significant byte first: 9994 is 0x270A, written as 0, 0, 39, 10.
        BW.Write(New Byte() {CByte((V >> 24) And 255), CByte((V >> 16) And 255), CByte((V >> 8) And 255), CByte(V And 255)})
    End Sub

    ''' <summary> Lee un archivo .res como lo lee la ventana de resultados del programa </summary>
    Function LeeRes(ByVal Archivo As String, ByRef Primas() As Double) As ResultadosCapra
        Dim NV As Integer = FreeFile()
        Dim Cadena As String
        FileOpen(NV, Archivo, OpenMode.Input, OpenAccess.Read)
        Try
            Cadena = LineInput(NV)
            ' Both counts are whatever follows the first colon on the first two lines. NumPer
            ' sizes the loss rows and Primas (0..NumPer).
            Dim NumPer As Integer = CInt(Mid(Cadena, InStr(Cadena, ":") + 1))
            Cadena = LineInput(NV)
            Dim NumTemp As Integer = CInt(Mid(Cadena, InStr(Cadena, ":") + 1))
            Dim Res As New ResultadosCapra(NumPer, NumTemp)
            ReDim Primas(NumPer)
            Do
                Cadena = LineInput(NV)
            Loop Until InStr(Cadena, "Curva de pérdidas") > 0
            ' Skips one line after the Curva de pérdidas heading, then reads NumPer rows:
            ' abscissa, rate 0 and NumTemp more rates, one delimited value per Input call.
            Cadena = LineInput(NV)
            For i As Integer = 1 To NumPer
                Input(NV, Res.PerdidaAbscisasFis(i))
                Input(NV, Res.PerdidaTasasFis(i, 0))
                For k As Integer = 1 To NumTemp
                    Input(NV, Res.PerdidaTasasFis(i, k))
                Next
            Next
            Do
                Cadena = LineInput(NV)
            Loop Until InStr(Cadena, "Primas") > 0
            ' Each of the NumTemp + 1 premium blocks takes three lines, and the third carries the
            ' amount after "$". The last block goes to Primas(0), and Val reads only the leading
            ' number.
            For k As Integer = 1 To NumTemp + 1
                Cadena = LineInput(NV)
                Cadena = LineInput(NV)
                Cadena = LineInput(NV)
                Primas(If(k > NumTemp, 0, k)) = Val(Mid(Cadena, InStr(Cadena, "$") + 1))
            Next
            Return Res
        Finally
            FileClose(NV)
        End Try
    End Function

End Module
