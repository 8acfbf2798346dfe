Imports System.Globalization
Imports System.IO
Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports WELTEZO.HazardGrid
Imports WELTEZO.RandomFunctions

Namespace WELTEZO.Capra

    ''' <summary>
    ''' Un cálculo de riesgo descrito por un archivo .CPR: amenazas (.AME) con su función o
    ''' biblioteca de vulnerabilidad, las temporalidades en que actúa cada amenaza y las capas de
    ''' exposición (.dbf con su .shp). ComputeRisk da las pérdidas por escenario, las curvas de
    ''' excedencia de pérdidas, las primas puras y los resultados por activo.
    ''' </summary>
    Public Class ClaseProyectoCapra

        ''' <summary> Campos que debe tener la tabla de una capa de exposición </summary>
        Public Const CampoValorFisico As String = "VALFIS"
        ''' <summary>
        ''' LeeExposicion requires this column and VALFIS to have a numeric type; a null cell is
        ''' read as 0 by Numero, so that asset adds nothing to the exposed total and yields zero
        ''' loss.
        ''' </summary>
        Public Const CampoValorHumano As String = "VALHUM"
        ''' <summary>
        ''' Only the presence of this column is checked, not its type; its trimmed text is the key
        ''' passed to the .DAT library's GetElemento, and it is ignored when the hazard uses a
        ''' single .fvu function.
        ''' </summary>
        Public Const CampoFuncion As String = "FUNVUL"
        ''' <summary> Puntos de las curvas de excedencia </summary>
        Private Const NumPuntosCurva As Integer = 50
        ''' <summary>
        ''' Subintervalos por tramo de curva al integrar sobre la intensidad incierta: uno por cada cuarto
        ''' de la dispersión, entre estos límites
        ''' </summary>
        Private Const MinSubIntervalos As Integer = 8
        ''' <summary>
        ''' The count is Ceiling(4 × segment width / dispersion), clamped to these limits: a segment
        ''' from 0.2 to 0.6 with dispersion 0.1 gives 16 subintervals, and with dispersion 1 it
        ''' gives 2, raised to 8.
        ''' </summary>
        Private Const MaxSubIntervalos As Integer = 200

        ''' <summary>
        ''' Raised with status text while hazards, layers and scenarios are processed, and once more
        ''' with the final summary line that ComputeRisk returns first.
        ''' </summary>
        Public Event Mensaje(ByVal Texto As String)
        ''' <summary>
        ''' Raised after each exposure layer as 100 × e / layers, including layers skipped because
        ''' they could not be read.
        ''' </summary>
        Public Event TerminoProcesarExposicion(ByVal AvanceEnPorcentaje As Double)
        ''' <summary>
        ''' Raised once per temporality step k as 100 × k / T, inside the loop over each layer.
        ''' </summary>
        Public Event TerminoAmenaza(ByVal AvanceEnPorcentaje As Double)
        ''' <summary>
        ''' Percentage of the scenarios of the hazards first handled in the current temporality
        ''' step; it restarts for each step and each layer.
        ''' </summary>
        Public Event TerminoEscenario(ByVal AvanceEnPorcentaje As Double)
        ''' <summary>
        ''' Carries a whole percentage while a layer's records are read, raised only when the value
        ''' changes; the shape reader's progress is forwarded through this same event.
        ''' </summary>
        Public Event TerminoLeerRegistro(ByVal AvanceEnPorcentaje As Double)
        ''' <summary>
        ''' Whole percentage of asset rows added to a results table, raised only when it changes.
        ''' </summary>
        Public Event TerminoEscribirRegistroRiesgo(ByVal AvanceEnPorcentaje As Double)

        ''' <summary>
        ''' Set only by a successful Lee; it gives the .log path and the PROYECTO entry in the
        ''' results metadata.
        ''' </summary>
        Private mvarArchivo As String = ""
        ''' <summary>
        ''' ComputeRisk refuses to run while this is False, so a project whose reading reported any
        ''' error cannot be computed.
        ''' </summary>
        Private mvarLeido As Boolean
        ''' <summary>
        ''' Filled in step with mvarVulnerabilidades: hazard number i (from 1) is at index i - 1 in
        ''' both arrays.
        ''' </summary>
        Private mvarAmenazas() As String = {}
        Private mvarVulnerabilidades() As String = {}
        ''' <summary> (amenaza, temporalidad), ambas desde 1 </summary>
        Private mvarActiva(,) As Boolean
        ''' <summary>
        ''' Between 1 and 4 after a read with marks; 1 in single-scenario mode and after Clear.
        ''' </summary>
        Private mvarNumTemporalidades As Integer = 1
        ''' <summary> 0: todos los escenarios; n: sólo el escenario n (modo de un escenario) </summary>
        Private mvarEscenario As Integer
        ''' <summary>
        ''' Paths are resolved against the .CPR folder; LeeExposicion drops the extension, so a .dbf
        ''' or a .shp path finds the same layer.
        ''' </summary>
        Private mvarExposicion() As String = {}
        ''' <summary>
        ''' Nothing until ComputeRisk ends; Clear resets it, so reading a new project discards
        ''' earlier results.
        ''' </summary>
        Private mvarResultados As ResultadosCapra

        Public Sub New()
        End Sub

        Public ReadOnly Property NumTemporalidades As Integer
            Get
                Return mvarNumTemporalidades
            End Get
        End Property

        ''' <summary>
        ''' Zero before any read and after Clear.
        ''' </summary>
        Public ReadOnly Property NumArchivosExpo As Integer
            Get
                Return mvarExposicion.Length
            End Get
        End Property

        ''' <summary> Ruta de la tabla (.dbf) de la capa de exposición i, desde 1 </summary>
        Public ReadOnly Property Exposicion(ByVal i As Integer) As String
            Get
                ' i = 0 or above the count throws, since the array is indexed from 0.
                Return mvarExposicion(i - 1)
            End Get
        End Property

        ''' <summary>
        ''' Nothing until ComputeRisk has finished once for the project read.
        ''' </summary>
        Public ReadOnly Property ResultadosRiesgo As ResultadosCapra
            Get
                Return mvarResultados
            End Get
        End Property

#Region "Lectura del .CPR"

        ''' <summary>
        ''' Lee un archivo .CPR. Devuelve sus errores: ninguno si se leyó; si no, una cabecera
        ''' seguida de un renglón por error.
        ''' </summary>
        Public Function Lee(ByVal ArchivoCpr As String) As String()
            Dim Errores As New List(Of String)
            ' Clears first so a failed read cannot leave an earlier project in place; fields
            ' filled before a failure stay, but mvarLeido stays False.
            Clear()
            Try
                ' Any exception thrown while reading (for instance an I/O error) becomes a single
                ' error line instead of escaping.
                LeeCpr(ArchivoCpr, Errores)
            Catch ex As Exception
                Errores.Add(ex.Message)
            End Try
            ' Even non-structural errors, such as a listed file that does not exist, leave the
            ' project unread.
            If Errores.Count > 0 Then
                mvarLeido = False
                ' The header is added only when there are errors, so an empty array means success.
                Errores.Insert(0, "Errores en el archivo de proyecto " & ArchivoCpr & ":")
            Else
                mvarLeido = True
                mvarArchivo = ArchivoCpr
            End If
            Return Errores.ToArray()
        End Function

        ''' <summary>
        ''' Expected layout: an "AMENAZAS n" line, n hazard paths, n vulnerability paths, the
        ''' temporality lines, then an "EXPOSICIÓN m" line and m layer paths; missing files are all
        ''' reported, while layout errors stop the read.
        ''' </summary>
        Private Sub LeeCpr(ByVal ArchivoCpr As String, ByVal Errores As List(Of String))
            ' Ruta turns backslashes into this system's separator before any file access.
            If Not File.Exists(Ruta(ArchivoCpr)) Then
                Errores.Add("No existe el archivo " & ArchivoCpr)
                Exit Sub
            End If
            Dim Carpeta As String = Path.GetDirectoryName(Path.GetFullPath(Ruta(ArchivoCpr)))
            Dim Lineas() As String = File.ReadAllLines(Ruta(ArchivoCpr), Text.Encoding.Default)
            Dim L As Integer = 0
            Dim N, M As Integer

            ' Cuenta has already recorded an error when it returns -1; a count of 0 is valid
            ' syntax and needs its own message.
            N = Cuenta(Lineas, L, "AMENAZAS", Errores)
            If N < 1 Then
                If N = 0 Then Errores.Add("El proyecto no tiene amenazas")
                Exit Sub
            End If
            L += 1
            ' Both blocks must fit: with the header at index 0 and N = 2, hazards are at indexes 1
            ' and 2 and vulnerabilities at 3 and 4, so at least 5 lines are needed.
            If Lineas.Length < L + 2 * N Then
                Errores.Add("Faltan rutas de amenazas o de vulnerabilidad")
                Exit Sub
            End If
            ReDim mvarAmenazas(N - 1)
            ReDim mvarVulnerabilidades(N - 1)
            For i As Integer = 0 To N - 1
                ' Hazard i and its vulnerability are N lines apart, so the two blocks must list
                ' them in the same order.
                mvarAmenazas(i) = RutaEn(Carpeta, Lineas(L + i))
                If Not File.Exists(mvarAmenazas(i)) Then Errores.Add("No existe el archivo de amenaza " & Lineas(L + i).Trim())
                mvarVulnerabilidades(i) = RutaEn(Carpeta, Lineas(L + N + i))
                If Not File.Exists(mvarVulnerabilidades(i)) Then
                    Errores.Add("No existe el archivo de vulnerabilidad " & Lineas(L + N + i).Trim())
                ElseIf Not {".FVU", ".DAT"}.Contains(Path.GetExtension(mvarVulnerabilidades(i)).ToUpperInvariant()) Then
                    Errores.Add("La vulnerabilidad debe ser un archivo .fvu o .DAT: " & Lineas(L + N + i).Trim())
                End If
            Next
            ' Leaves L on the first line after the vulnerability block.
            L += 2 * N

            ' Temporalidades: N renglones de marcas (cada una seguida de un espacio) o un renglón con
            ' el número del escenario que se calcula solo.
            Dim Pasos As New List(Of String)
            ' Blank lines are skipped, and the prefix EXPOSICI matches the section label with or
            ' without the accent.
            While L < Lineas.Length AndAlso Not Lineas(L).Trim().ToUpperInvariant().StartsWith("EXPOSICI")
                If Lineas(L).Trim() <> "" Then Pasos.Add(Lineas(L))
                L += 1
            End While
            Dim Esc As Integer
            ' A mark line ends in a space and a scenario line does not: with one hazard, "1 "
            ' means active in one temporality, while "1" means only scenario 1 is computed.
            If Pasos.Count = 1 AndAlso Not Pasos(0).EndsWith(" ") AndAlso Integer.TryParse(Pasos(0).Trim(), Esc) Then
                ' 0 (sin escenario): todos los escenarios en una sola temporalidad
                If Esc < 0 Then Errores.Add("Número de escenario no válido: " & Pasos(0).Trim())
                ' A negative value is stored but its error makes Lee report the project as unread.
                mvarEscenario = Esc
                mvarNumTemporalidades = 1
                ' Every hazard is made active in the single temporality.
                ReDim mvarActiva(N, 1)
                For i As Integer = 1 To N
                    mvarActiva(i, 1) = True
                Next
            ElseIf Pasos.Count <> N Then
                Errores.Add("Se esperaban " & N & " renglones de temporalidades y hay " & Pasos.Count)
                Exit Sub
            Else
                mvarEscenario = 0
                For i As Integer = 1 To N
                    ' Splitting on spaces and tabs with empty entries removed keeps the trailing
                    ' space from counting as a mark.
                    Dim Marcas() As String = Pasos(i - 1).Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
                    If i = 1 Then
                        ' The first hazard's line sets the number of temporalities; every later
                        ' line must have the same count.
                        mvarNumTemporalidades = Marcas.Length
                        If Marcas.Length < 1 Or Marcas.Length > 4 Then
                            Errores.Add("El número de temporalidades debe estar entre 1 y 4: " & Marcas.Length)
                            Exit Sub
                        End If
                        ReDim mvarActiva(N, mvarNumTemporalidades)
                    End If
                    If Marcas.Length <> mvarNumTemporalidades Then
                        Errores.Add("El renglón de temporalidades de la amenaza " & i & " tiene " & Marcas.Length & " marcas")
                        Exit Sub
                    End If
                    For t As Integer = 1 To mvarNumTemporalidades
                        Dim Valor As Double
                        ' Parsed with the invariant culture, so decimals use a dot; any nonzero
                        ' value marks activity, and "1 0 1 " makes a hazard active in
                        ' temporalities 1 and 3.
                        If Not Double.TryParse(Marcas(t - 1), NumberStyles.Float, CultureInfo.InvariantCulture, Valor) Then
                            Errores.Add("Marca de temporalidad no válida: " & Marcas(t - 1))
                            Exit Sub
                        End If
                        mvarActiva(i, t) = (Valor <> 0)
                    Next
                Next
            End If

            ' The gathering loop stops at the exposure label or at the end of the file; reaching
            ' the end means the section is absent.
            If L >= Lineas.Length Then
                Errores.Add("Falta la sección EXPOSICIÓN")
                Exit Sub
            End If
            M = Cuenta(Lineas, L, "EXPOSICI", Errores)
            If M < 0 Then Exit Sub
            ' An empty exposure list is reported but reading goes on, so the remaining layout is
            ' still checked.
            If M = 0 Then Errores.Add("El proyecto no tiene capas de exposición")
            ' The label line plus M path lines must exist after L.
            If Lineas.Length < L + 1 + M Then
                Errores.Add("Faltan rutas de exposición")
                Exit Sub
            End If
            ' With M = 0 this yields an empty array.
            ReDim mvarExposicion(M - 1)
            For i As Integer = 0 To M - 1
                mvarExposicion(i) = RutaEn(Carpeta, Lineas(L + 1 + i))
                If Not File.Exists(mvarExposicion(i)) Then Errores.Add("No existe el archivo de exposición " & Lineas(L + 1 + i).Trim())
            Next
        End Sub

        ''' <summary> El número que sigue a la etiqueta del renglón L; -1 si el renglón no es el esperado </summary>
        Private Shared Function Cuenta(ByVal Lineas() As String, ByVal L As Integer, ByVal Etiqueta As String, ByVal Errores As List(Of String)) As Integer
            Dim Valor As Integer
            ' The label is matched as a case-insensitive prefix of the trimmed line, and the count
            ' is taken from the last token.
            If L >= Lineas.Length OrElse Not Lineas(L).Trim().ToUpperInvariant().StartsWith(Etiqueta) Then
                Errores.Add("Se esperaba la sección " & Etiqueta & " en el renglón " & (L + 1))
                Return -1
            End If
            Dim Partes() As String = Lineas(L).Split(New Char() {" "c, vbTab(0)}, StringSplitOptions.RemoveEmptyEntries)
            ' "AMENAZAS 3" gives 3; "AMENAZAS" alone, a non-integer last token or a negative
            ' number such as "AMENAZAS -2" gives -1.
            If Partes.Length < 2 OrElse Not Integer.TryParse(Partes(Partes.Length - 1), Valor) OrElse Valor < 0 Then
                Errores.Add("Número no válido en el renglón " & (L + 1) & ": " & Lineas(L).Trim())
                Return -1
            End If
            Return Valor
        End Function

        ''' <summary> Ruta escrita con \ en este sistema </summary>
        Private Shared Function Ruta(ByVal Texto As String) As String
            ' On Windows the text is unchanged; elsewhere "datos\a.ame" becomes "datos/a.ame".
            If Path.DirectorySeparatorChar <> "\"c Then Texto = Texto.Replace("\"c, Path.DirectorySeparatorChar)
            Return Texto
        End Function

        ''' <summary> Ruta de un renglón; relativa a la carpeta del .CPR si no es absoluta </summary>
        Private Shared Function RutaEn(ByVal Carpeta As String, ByVal Texto As String) As String
            Texto = Ruta(Texto.Trim())
            ' A blank line stays "" and then fails the existence check; a relative path is joined
            ' to the .CPR folder.
            If Texto <> "" AndAlso Not Path.IsPathRooted(Texto) Then Texto = Path.Combine(Carpeta, Texto)
            Return Texto
        End Function

#End Region

#Region "Exposición"

        ''' <summary> Activos de una capa de exposición, en el orden de sus registros </summary>
        Private Class Activos
            ''' <summary>
            ''' The arrays and Posicion are indexed from 0 in record order, so the .dbf row and the
            ''' .shp record of an asset are paired only by position.
            ''' </summary>
            Public Cantidad As Integer
            Public ValorFis() As Double
            Public ValorHum() As Double
            Public Clave() As String
            ''' <summary>
            ''' Entries may be Nothing; ComputeRisk gives those assets no loss.
            ''' </summary>
            Public Posicion As List(Of PointType)
        End Class

        ''' <summary>
        ''' Revisa que un archivo (.shp o .dbf) sea una capa de exposición: la tabla con los campos
        ''' VALFIS y VALHUM numéricos y FUNVUL, y el .shp con un registro por renglón. Devuelve lo que
        ''' falta; vacío si es una capa de exposición.
        ''' </summary>
        Public Function ValidaArchivoExposicion(ByVal Archivo As String) As ArrayList
            ' Reads the whole layer with progress events off and keeps only the error list.
            Dim Errores As New ArrayList
            Dim Tabla As DataTable = Nothing
            LeeExposicion(Archivo, Errores, Tabla, False)
            Return Errores
        End Function

        ''' <summary> Lee una capa; Nothing (y sus errores en la lista) si no sirve </summary>
        Private Function LeeExposicion(ByVal Archivo As String, ByVal Errores As ArrayList, ByRef Tabla As DataTable, ByVal ConAvance As Boolean) As Activos
            ' The extension is dropped so that either the .dbf or the .shp path locates both
            ' files.
            Dim Raiz As String = Path.Combine(Path.GetDirectoryName(Ruta(Archivo)), Path.GetFileNameWithoutExtension(Ruta(Archivo)))
            ' BuscaArchivo tries the lowercase extension, then the uppercase one.
            Dim Dbf As String = BuscaArchivo(Raiz, ".dbf")
            Dim Shp As String = BuscaArchivo(Raiz, ".shp")
            ' ComputeRisk passes one list shared by every layer, so only errors added after this
            ' count reject the current layer.
            Dim Inicial As Integer = Errores.Count
            If Dbf = "" Then
                Errores.Add("No existe la tabla " & Raiz & ".dbf")
                Return Nothing
            End If
            Try
                Tabla = TablasDBF.Lee(Dbf)
            Catch ex As Exception
                Errores.Add("No se pudo leer la tabla " & Dbf & ": " & ex.Message)
                Return Nothing
            End Try
            ' Every field is checked before returning, so all missing or non-numeric fields are
            ' reported together.
            For Each Campo As String In {CampoValorFisico, CampoValorHumano, CampoFuncion}
                Dim Col As DataColumn = Tabla.Columns(Campo)
                If Col Is Nothing Then
                    Errores.Add("Falta el campo " & Campo & " en la tabla " & Dbf)
                ElseIf Campo <> CampoFuncion AndAlso Not EsNumerico(Col.DataType) Then
                    Errores.Add("El campo " & Campo & " de la tabla " & Dbf & " no es numérico")
                End If
            Next
            If Shp = "" Then
                Errores.Add("No existe el archivo de geometría " & Raiz & ".shp")
                Return Nothing
            End If
            ' Field errors are returned here, before any record is read.
            If Errores.Count > Inicial Then Return Nothing

            Dim A As New Activos
            A.Cantidad = Tabla.Rows.Count
            ' With zero rows these become empty arrays and the record loop does not run.
            ReDim A.ValorFis(A.Cantidad - 1)
            ReDim A.ValorHum(A.Cantidad - 1)
            ReDim A.Clave(A.Cantidad - 1)
            Dim Ultimo As Integer = -1
            For r As Integer = 0 To A.Cantidad - 1
                Dim Fila As DataRow = Tabla.Rows(r)
                A.ValorFis(r) = Numero(Fila(CampoValorFisico))
                A.ValorHum(r) = Numero(Fila(CampoValorHumano))
                A.Clave(r) = If(IsDBNull(Fila(CampoFuncion)), "", CStr(Fila(CampoFuncion)).Trim())
                If ConAvance Then
                    ' Floor of the share of records read; the loop never raises 100, which is
                    ' raised once afterwards, so 3 records raise 33, 66, then 100.
                    Dim Por As Integer = CInt(Math.Floor(100.0 * (r + 1) / A.Cantidad))
                    If Por <> Ultimo And Por < 100 Then RaiseEvent TerminoLeerRegistro(Por)
                    Ultimo = Por
                End If
            Next
            If ConAvance Then RaiseEvent TerminoLeerRegistro(100)
            Try
                If ConAvance Then
                    ' Shape reading is the last step that can fail; its progress reuses the record
                    ' event.
                    A.Posicion = UbicacionesShape.Lee(Shp, Sub(Por) RaiseEvent TerminoLeerRegistro(Por))
                Else
                    A.Posicion = UbicacionesShape.Lee(Shp, Nothing)
                End If
            Catch ex As Exception
                Errores.Add("No se pudo leer el archivo de geometría " & Shp & ": " & ex.Message)
                Return Nothing
            End Try
            ' A different record count would break the pairing by position, so the layer is
            ' rejected.
            If A.Posicion.Count <> A.Cantidad Then
                Errores.Add("El archivo " & Shp & " tiene " & A.Posicion.Count & " registros y su tabla " & A.Cantidad)
                Return Nothing
            End If
            Return A
        End Function

        ''' <summary> El archivo de la raíz con esa extensión, sin importar mayúsculas; "" si no está </summary>
        Private Shared Function BuscaArchivo(ByVal Raiz As String, ByVal Ext As String) As String
            If File.Exists(Raiz & Ext) Then Return Raiz & Ext
            If File.Exists(Raiz & Ext.ToUpperInvariant()) Then Return Raiz & Ext.ToUpperInvariant()
            Return ""
        End Function

        Private Shared Function EsNumerico(ByVal T As Type) As Boolean
            ' Only these exact types pass; any other column type, including unsigned integers,
            ' counts as non-numeric.
            Return T Is GetType(Double) Or T Is GetType(Single) Or T Is GetType(Decimal) Or T Is GetType(Integer) Or
                   T Is GetType(Long) Or T Is GetType(Short) Or T Is GetType(Byte)
        End Function

        Private Shared Function Numero(ByVal Valor As Object) As Double
            ' Null cells become 0; non-null values go through CDbl.
            If IsDBNull(Valor) OrElse Valor Is Nothing Then Return 0
            Return CDbl(Valor)
        End Function

#End Region

#Region "Cálculo"

        ''' <summary> Una amenaza abierta con su vulnerabilidad y lo acumulado por escenario </summary>
        Private Class AmenazaCalculo
            ''' <summary>
            ''' Hazard number from 1, used as the row of mvarActiva.
            ''' </summary>
            Public Numero As Integer
            Public AME As IAME
            ''' <summary>
            ''' Exactly one of Funcion and Biblioteca is set, chosen by the vulnerability file's
            ''' extension.
            ''' </summary>
            Public Funcion As VulnerabilityItem
            Public Biblioteca As VulnerabilidadCAPRA
            Public Escenarios As New List(Of Integer)
            ''' <summary>
            ''' Keyed by scenario number; each entry collects the losses of every exposure layer.
            ''' </summary>
            Public Perdidas As New Dictionary(Of Integer, PerdidaEscenario)
        End Class

        ''' <summary>
        ''' Calcula el riesgo del proyecto leído. Parametro es la tolerancia, en celdas de la malla de
        ''' amenaza, con la que un activo que queda fuera de la malla toma el valor de su borde; Opcion
        ''' es 0. Devuelve un mensaje de resumen seguido de los errores encontrados (más de una
        ''' entrada: hubo errores).
        ''' </summary>
        Public Function ComputeRisk(ByVal Parametro As Single, ByVal Opcion As Integer) As ArrayList
            Dim Errores As New ArrayList
            Dim T As Integer = mvarNumTemporalidades
            If Not mvarLeido Then
                Errores.Add("Cálculo no realizado")
                Errores.Add("No se ha leído un archivo de proyecto")
                Return Errores
            End If
            Dim Log As New List(Of String)
            Log.Add("* CALCULO " & Format(Now, "dd/MM/yyyy HH:mm:ss"))

            ' Amenazas y vulnerabilidades
            Dim Amenazas As New List(Of AmenazaCalculo)
            ' A hazard inactive in all temporalities is never opened and contributes nothing.
            For i As Integer = 1 To mvarAmenazas.Length
                Dim Usada As Boolean = False
                For k As Integer = 1 To T
                    If mvarActiva(i, k) Then Usada = True
                Next
                If Not Usada Then Continue For
                RaiseEvent Mensaje("Abriendo " & Path.GetFileName(mvarAmenazas(i - 1)))
                Dim AC As New AmenazaCalculo
                AC.Numero = i
                Try
                    AC.AME = AMEFactory.getAME(mvarAmenazas(i - 1))
                    ' A False from OpenRead and an exception are both treated as a hazard that
                    ' could not be opened.
                    If Not AC.AME.OpenRead(mvarAmenazas(i - 1)) Then AC.AME = Nothing
                Catch ex As Exception
                    AC.AME = Nothing
                End Try
                If AC.AME Is Nothing Then
                    Errores.Add("No se pudo abrir la amenaza " & mvarAmenazas(i - 1))
                    Continue For
                End If
                Try
                    ' A .DAT library is searched by each asset's FUNVUL key; a .fvu function
                    ' applies to every asset.
                    If Path.GetExtension(mvarVulnerabilidades(i - 1)).ToUpperInvariant() = ".DAT" Then
                        AC.Biblioteca = New VulnerabilidadCAPRA
                        AC.Biblioteca.Lee(mvarVulnerabilidades(i - 1))
                    Else
                        AC.Funcion = VulnerabilityItem.LeeFVU(mvarVulnerabilidades(i - 1))
                    End If
                Catch ex As Exception
                    Errores.Add("No se pudo leer la vulnerabilidad " & mvarVulnerabilidades(i - 1) & ": " & ex.Message)
                    ' Closed here because a hazard that is not added to Amenazas is not closed at
                    ' the end.
                    AC.AME.Close()
                    Continue For
                End Try
                If mvarEscenario > 0 Then
                    ' In single-scenario mode a hazard lacking that scenario is dropped with an
                    ' error, while the others go on.
                    If mvarEscenario > AC.AME.NumScenarios Then
                        Errores.Add("La amenaza " & mvarAmenazas(i - 1) & " no tiene el escenario " & mvarEscenario)
                        AC.AME.Close()
                        Continue For
                    End If
                    AC.Escenarios.Add(mvarEscenario)
                Else
                    For j As Integer = 1 To AC.AME.NumScenarios
                        AC.Escenarios.Add(j)
                    Next
                End If
                For Each j As Integer In AC.Escenarios
                    ' One PerdidaEscenario per hazard and scenario is made before any layer is
                    ' read, so every layer adds into the same object.
                    Dim PE As New PerdidaEscenario
                    PE.Amenaza = i
                    PE.Escenario = j
                    PE.Frecuencia = AC.AME.Frequency(j)
                    PE.Nombre = AC.AME.ScenarioName(j)
                    AC.Perdidas(j) = PE
                Next
                Log.Add("Amenaza " & i & ": " & mvarAmenazas(i - 1) & " (" & AC.Escenarios.Count & " escenarios), vulnerabilidad " & mvarVulnerabilidades(i - 1))
                Amenazas.Add(AC)
            Next

            ' Exposed totals across all layers that could be read; they set the fallback curve
            ' range in Curvas.
            Dim ValorFis As Double = 0, ValorHum As Double = 0
            ' One variable is shared by all hazards; its distribution type is reset for each
            ' hazard before use.
            Dim Variable As New VariableAleatoria

            For e As Integer = 1 To mvarExposicion.Length
                RaiseEvent Mensaje("Leyendo " & Path.GetFileName(mvarExposicion(e - 1)))
                Dim Tabla As DataTable = Nothing
                ' Reading errors land in the returned list; the layer is then skipped but still
                ' counts for progress.
                Dim A As Activos = LeeExposicion(mvarExposicion(e - 1), Errores, Tabla, True)
                If A Is Nothing Then
                    RaiseEvent TerminoProcesarExposicion(100.0 * e / mvarExposicion.Length)
                    Continue For
                End If
                Log.Add("Exposición " & e & ": " & mvarExposicion(e - 1) & " (" & A.Cantidad & " activos)")
                For r As Integer = 0 To A.Cantidad - 1
                    ValorFis += A.ValorFis(r)
                    ValorHum += A.ValorHum(r)
                Next

                ' Por activo: pérdida anual esperada, o media y varianza del escenario calculado solo
                Dim PaeFis(A.Cantidad - 1), PaeHum(A.Cantidad - 1) As Double
                Dim MedFis(A.Cantidad - 1), VarFis(A.Cantidad - 1), MedHum(A.Cantidad - 1), VarHum(A.Cantidad - 1), Intens(A.Cantidad - 1) As Double
                ' Marks assets whose intensity has already been stored, so Intens keeps the first
                ' value found.
                Dim IntensLeida(A.Cantidad - 1) As Boolean
                ' A hazard active in several temporalities is computed only in the first step
                ' where it is active, so its losses are not counted twice per layer.
                Dim Hecha As New HashSet(Of Integer)
                ' Holds hazard|key pairs already reported, so a missing library key gives one
                ' error per layer and hazard.
                Dim SinFuncion As New HashSet(Of String)

                For k As Integer = 1 To T
                    Dim DelPaso As New List(Of AmenazaCalculo)
                    Dim Total As Integer = 0
                    For Each AC As AmenazaCalculo In Amenazas
                        If mvarActiva(AC.Numero, k) AndAlso Not Hecha.Contains(AC.Numero) Then
                            DelPaso.Add(AC)
                            Total += AC.Escenarios.Count
                        End If
                    Next
                    Dim Hechos As Integer = 0
                    For Each AC As AmenazaCalculo In DelPaso
                        Hecha.Add(AC.Numero)
                        Variable.Tipo = AC.AME.RandomVariableType
                        ' La función de cada activo y la intensidad con la que se lee
                        Dim Funciones(A.Cantidad - 1) As VulnerabilityItem
                        For r As Integer = 0 To A.Cantidad - 1
                            If AC.Funcion IsNot Nothing Then
                                Funciones(r) = AC.Funcion
                            Else
                                Funciones(r) = AC.Biblioteca.GetElemento(A.Clave(r))
                                ' HashSet.Add returns False for a pair already reported, which
                                ' suppresses the repeat message.
                                If Funciones(r) Is Nothing AndAlso SinFuncion.Add(AC.Numero & "|" & A.Clave(r)) Then
                                    Errores.Add("La biblioteca " & mvarVulnerabilidades(AC.Numero - 1) & " no tiene la función '" & A.Clave(r) &
                                                "' (registro " & (r + 1) & " de " & mvarExposicion(e - 1) & " y otros con la misma clave)")
                                End If
                            End If
                        Next
                        For Each j As Integer In AC.Escenarios
                            RaiseEvent Mensaje("Amenaza " & AC.Numero & ", escenario " & j)
                            Dim PE As PerdidaEscenario = AC.Perdidas(j)
                            For r As Integer = 0 To A.Cantidad - 1
                                ' Assets with no function or no geometry are skipped and add no
                                ' loss.
                                If Funciones(r) Is Nothing OrElse A.Posicion(r) Is Nothing Then Continue For
                                Dim NumInt As Integer = Funciones(r).IntensityMeasure
                                ' An intensity measure outside the hazard's range falls back to
                                ' measure 1.
                                If NumInt < 1 Or NumInt > AC.AME.NumIntensities Then NumInt = 1
                                ' IntensidadEn fills Variable with the mean and dispersion at the
                                ' asset; False means no intensity there, so no damage.
                                If Not IntensidadEn(AC.AME, j, NumInt, A.Posicion(r), Parametro, Variable) Then Continue For
                                If Not IntensLeida(r) Then
                                    ' In single-scenario mode this is the mean intensity of that
                                    ' scenario from the first hazard reaching the asset.
                                    Intens(r) = Variable.Central
                                    IntensLeida(r) = True
                                End If
                                Dim mF, sF, mH, sH As Double
                                ' mF and mH are the expected damage ratios; sF and sH are the
                                ' expected squared ratios.
                                DanoEsperado(Funciones(r).FVFisica, Variable, mF, sF)
                                DanoEsperado(Funciones(r).FVHumana, Variable, mH, sH)
                                Dim LF As Double = A.ValorFis(r) * mF
                                ' Variance is value² × (E[g²] − E[g]²), floored at 0 against
                                ' rounding: value 1000, mF 0.2, sF 0.05 gives 1e6 × 0.01 = 10000,
                                ' a deviation of 100.
                                Dim VF As Double = A.ValorFis(r) ^ 2 * Math.Max(sF - mF * mF, 0)
                                Dim LH As Double = A.ValorHum(r) * mH
                                Dim VH As Double = A.ValorHum(r) ^ 2 * Math.Max(sH - mH * mH, 0)
                                ' Scenario variances are plain sums over assets, so asset losses
                                ' are combined as if independent.
                                PE.MediaFis += LF : PE.VarFis += VF
                                PE.MediaHum += LH : PE.VarHum += VH
                                PaeFis(r) += PE.Frecuencia * LF
                                PaeHum(r) += PE.Frecuencia * LH
                                MedFis(r) += LF : VarFis(r) += VF
                                MedHum(r) += LH : VarHum(r) += VH
                            Next
                            Hechos += 1
                            ' Total counts only the scenarios of this step's hazards, so the
                            ' percentage reaches 100 at the end of each step.
                            RaiseEvent TerminoEscenario(100.0 * Hechos / Total)
                        Next
                    Next
                    RaiseEvent TerminoAmenaza(100.0 * k / T)
                Next

                ' Resultados por activo
                RaiseEvent Mensaje("Escribiendo resultados de " & Path.GetFileName(mvarExposicion(e - 1)))
                Try
                    ' A write failure is recorded and the remaining layers are still computed.
                    EscribeResultadosActivos(mvarExposicion(e - 1), A, PaeFis, PaeHum, MedFis, VarFis, MedHum, VarHum, Intens)
                Catch ex As Exception
                    Errores.Add("No se pudieron escribir los resultados de " & mvarExposicion(e - 1) & ": " & ex.Message)
                End Try
                RaiseEvent TerminoProcesarExposicion(100.0 * e / mvarExposicion.Length)
            Next

            ' Only hazards in Amenazas are open at this point; the others were closed when they
            ' were dropped.
            For Each AC As AmenazaCalculo In Amenazas
                AC.AME.Close()
            Next

            mvarResultados = Curvas(Amenazas, ValorFis, ValorHum)
            Log.Add("* RESULTADOS")
            Log.Add("Valor expuesto: " & mvarResultados.ValorFis.ToString(CultureInfo.InvariantCulture) & ", ocupantes: " & mvarResultados.ValorHum.ToString(CultureInfo.InvariantCulture))
            ' Column 0 is the total over all temporalities, followed by one line per temporality.
            For k As Integer = 0 To T
                Log.Add(If(k = 0, "Total", "Temporalidad " & k) & ": pérdida anual esperada física " & mvarResultados.PrimaFis(k).ToString(CultureInfo.InvariantCulture) &
                        ", humana " & mvarResultados.PrimaHum(k).ToString(CultureInfo.InvariantCulture))
            Next
            For i As Integer = 0 To Errores.Count - 1
                Log.Add("Error: " & Errores(i))
            Next
            Log.Add("* FIN " & Format(Now, "dd/MM/yyyy HH:mm:ss"))
            ' EscribeLog ignores its own errors, so a log failure cannot stop the results from
            ' being returned.
            EscribeLog(Log)

            ' The summary goes first, so a list with more than one entry means errors were found.
            Errores.Insert(0, "Cálculo terminado: pérdida anual esperada física " & mvarResultados.PrimaFis(0).ToString(CultureInfo.InvariantCulture) &
                              ", humana " & mvarResultados.PrimaHum(0).ToString(CultureInfo.InvariantCulture))
            RaiseEvent Mensaje(CStr(Errores(0)))
            Return Errores
        End Function

        ''' <summary>
        ''' Media (Central) y dispersión de la intensidad en el activo; Falso si no hay intensidad
        ''' (fuera de la malla más allá de la tolerancia, o cero).
        ''' </summary>
        Private Shared Function IntensidadEn(ByVal AME As IAME, ByVal Esc As Integer, ByVal NumInt As Integer, ByVal P As PointType,
                                             ByVal Tolerancia As Single, ByVal Variable As VariableAleatoria) As Boolean
            ' Moment 1 of the grid is the mean intensity; NaN means the point is outside the grid.
            Dim Media As Double = AME.GetIntensidad(Esc, NumInt, 1, P, Nothing)
            If Double.IsNaN(Media) Then
                Dim Cab As GridHeader = AME(NumInt, 1)
                ' Clamps the point into the grid's bounding box, giving the nearest grid point.
                Dim Q As New PointType(Math.Min(Math.Max(P.x, Cab.Xlo), Cab.Xhi), Math.Min(Math.Max(P.y, Cab.Ylo), Cab.Yhi), 0)
                Dim Celda As Double = Math.Max(Cab.Dx, Cab.Dy)
                ' The border value is used only within Tolerancia × the larger cell size: with
                ' cells of 0.01 and tolerance 2, up to 0.02 outside; a tolerance of 0 rejects any
                ' point outside.
                If Math.Sqrt((P.x - Q.x) ^ 2 + (P.y - Q.y) ^ 2) > Tolerancia * Celda Then Return False
                P = Q
                Media = AME.GetIntensidad(Esc, NumInt, 1, P, Nothing)
            End If
            ' A zero or negative mean intensity is treated as no intensity, so no damage is added.
            If Double.IsNaN(Media) OrElse Media <= 0 Then Return False
            Variable.Central = Media
            Variable.Dispersion = 0
            ' The second moment, when the hazard has one, is the dispersion; NaN falls back to 0,
            ' which makes DanoEsperado use the mean alone.
            If AME.NumMoments >= 2 Then
                Variable.Dispersion = AME.GetIntensidad(Esc, NumInt, 2, P, Nothing)
                If Double.IsNaN(Variable.Dispersion) Then Variable.Dispersion = 0
            End If
            Return True
        End Function

        ''' <summary>
        ''' Media del daño (Media) y media de su cuadrado (Cuadrado) para la intensidad incierta:
        ''' E[g(X)] = g(x1) + suma sobre la curva de (g(b) - g(a)) P(X > (a + b) / 2).
        ''' </summary>
        Friend Shared Sub DanoEsperado(ByVal Curva As CurvaVulnerabilidad, ByVal X As VariableAleatoria, ByRef Media As Double, ByRef Cuadrado As Double)
            ' With no dispersion, or a curve of one point, the damage is the curve evaluated at
            ' the mean intensity.
            If X.Dispersion <= 0 Or Curva.NumPuntos < 2 Then
                Curva.Evalua(X.Central, Media, Cuadrado)
                Exit Sub
            End If
            Dim ga, gb, ha, hb As Double
            ' Starts from the curve value at its lowest intensity; beyond its last point the curve
            ' adds nothing more.
            Curva.Evalua(Curva.Intensity(1), Media, Cuadrado)
            For k As Integer = 1 To Curva.NumPuntos - 1
                Dim x0 As Double = Curva.Intensity(k), x1 As Double = Curva.Intensity(k + 1)
                ' A segment of width 0.3 with dispersion 0.01 would need 120 subintervals; wider
                ' segments or smaller dispersions are capped at 200.
                Dim n As Integer = CInt(Math.Min(MaxSubIntervalos, Math.Max(MinSubIntervalos, Math.Ceiling(4 * (x1 - x0) / X.Dispersion))))
                For s As Integer = 0 To n - 1
                    Dim a As Double = x0 + (x1 - x0) * s / n
                    Dim b As Double = x0 + (x1 - x0) * (s + 1) / n
                    Curva.Evalua(a, ga, ha)
                    Curva.Evalua(b, gb, hb)
                    ' Each subinterval's rise in damage is weighted by the chance that the
                    ' intensity exceeds the subinterval's midpoint.
                    Dim Pe As Double = X.ProbEx((a + b) / 2)
                    Media += (gb - ga) * Pe
                    Cuadrado += (hb - ha) * Pe
                Next
            Next
        End Sub

        ''' <summary> Curvas de excedencia y primas de las amenazas calculadas </summary>
        Private Function Curvas(ByVal Amenazas As List(Of AmenazaCalculo), ByVal ValorFis As Double, ByVal ValorHum As Double) As ResultadosCapra
            Dim T As Integer = mvarNumTemporalidades
            ' Tables are indexed by curve point from 1 to NumPuntosCurva and by temporality from 0
            ' to T, with column 0 for the total.
            Dim R As New ResultadosCapra(NumPuntosCurva, T)
            R.ValorFis = ValorFis
            R.ValorHum = ValorHum
            Dim MaxFis As Double = 0, MaxHum As Double = 0
            For Each AC As AmenazaCalculo In Amenazas
                For Each PE As PerdidaEscenario In AC.Perdidas.Values
                    ' Scenarios are listed by hazard, in the order their scenarios were added.
                    R.Escenarios.Add(PE)
                    ' Each scenario's reach is its mean plus five deviations; the largest one sets
                    ' the top of the curve.
                    MaxFis = Math.Max(MaxFis, PE.MediaFis + 5 * Math.Sqrt(PE.VarFis))
                    MaxHum = Math.Max(MaxHum, PE.MediaHum + 5 * Math.Sqrt(PE.VarHum))
                Next
            Next
            Abscisas(R.PerdidaAbscisasFis, MaxFis, ValorFis)
            Abscisas(R.PerdidaAbscisasHum, MaxHum, ValorHum)
            Dim L As New VariableAleatoria
            ' Each scenario's loss is treated as lognormal with its computed mean and variance.
            L.Tipo = TipoDistribucion.Lognormal
            For Each AC As AmenazaCalculo In Amenazas
                For k As Integer = 0 To T
                    ' La columna 0 reúne las amenazas activas en alguna temporalidad
                    If k > 0 AndAlso Not mvarActiva(AC.Numero, k) Then Continue For
                    For Each PE As PerdidaEscenario In AC.Perdidas.Values
                        ' The premium is the sum of frequency × mean loss: frequency 0.01 and a
                        ' mean of 5000 add 50.
                        R.PrimaFis(k) += PE.Frecuencia * PE.MediaFis
                        R.PrimaHum(k) += PE.Frecuencia * PE.MediaHum
                        For i As Integer = 1 To NumPuntosCurva
                            ' The exceedance rate at each loss level is the sum of frequency ×
                            ' probability that the scenario's loss exceeds that level.
                            R.PerdidaTasasFis(i, k) += PE.Frecuencia * ProbExcede(L, PE.MediaFis, PE.VarFis, R.PerdidaAbscisasFis(i))
                            R.PerdidaTasasHum(i, k) += PE.Frecuencia * ProbExcede(L, PE.MediaHum, PE.VarHum, R.PerdidaAbscisasHum(i))
                        Next
                    Next
                Next
            Next
            Return R
        End Function

        ''' <summary>
        ''' Pérdidas de la curva: 0 y luego NumPuntosCurva - 1 valores en escala logarítmica desde
        ''' Maximo / 10^4 hasta Maximo (la mayor media más cinco desviaciones de un escenario; el valor
        ''' expuesto, o 1, si no hubo pérdidas).
        ''' </summary>
        Private Shared Sub Abscisas(ByVal P() As Double, ByVal Maximo As Double, ByVal Valor As Double)
            ' With no loss in any scenario the range falls back to the exposed value, or to 1 when
            ' nothing is exposed.
            If Maximo <= 0 Then Maximo = If(Valor > 0, Valor, 1)
            ' Points are used from index 1 to N, so index 0 stays unused.
            Dim N As Integer = P.Length - 1
            P(1) = 0
            For i As Integer = 2 To N
                ' Index 2 gets Maximo × 10^-4 and index N gets Maximo: with Maximo 1e6 and N = 50,
                ' the points run from 100 up to 1e6.
                P(i) = Maximo * 10 ^ (-4.0 * (N - i) / (N - 2))
            Next
        End Sub

        ''' <summary> Probabilidad de que una pérdida lognormal de esa media y varianza exceda p </summary>
        Private Shared Function ProbExcede(ByVal L As VariableAleatoria, ByVal Media As Double, ByVal Varianza As Double, ByVal p As Double) As Double
            ' A scenario with no mean loss exceeds no level, which also avoids a lognormal with a
            ' zero mean.
            If Media <= 0 Then Return 0
            L.Central = Media
            L.Dispersion = Math.Sqrt(Varianza)
            Return L.ProbEx(p)
        End Function

        Private Sub EscribeLog(ByVal Log As List(Of String))
            ' The log sits next to the .CPR with a .log extension; each run is appended after the
            ' previous ones.
            Dim Archivo As String = Path.ChangeExtension(Ruta(mvarArchivo), ".log")
            Dim NV As Integer = FreeFile()
            Try
                ' Any error while writing is ignored, and the Finally block still closes the file
                ' number.
                FileOpen(NV, Archivo, OpenMode.Append)
                For Each Linea As String In Log
                    PrintLine(NV, Linea)
                Next
            Catch
            Finally
                FileClose(NV)
            End Try
        End Sub

        ''' <summary>
        ''' Escribe la tabla de resultados de una capa, un renglón por activo en el orden del .shp, y
        ''' su archivo de metadatos .xml: raiz_Riesgo (todas las temporalidades) o raiz_Escenario n.
        ''' </summary>
        Private Sub EscribeResultadosActivos(ByVal Exposicion As String, ByVal A As Activos, ByVal PaeFis() As Double, ByVal PaeHum() As Double,
                                             ByVal MedFis() As Double, ByVal VarFis() As Double, ByVal MedHum() As Double, ByVal VarHum() As Double,
                                             ByVal Intens() As Double)
            Dim Raiz As String = Path.Combine(Path.GetDirectoryName(Ruta(Exposicion)), Path.GetFileNameWithoutExtension(Ruta(Exposicion)))
            Dim Tabla As New DataTable
            Dim Campos As New List(Of String())
            ' The mode decides both the file suffix and the fields: annual expected losses for all
            ' scenarios, scenario means and deviations for a single one.
            If mvarEscenario = 0 Then
                Raiz &= "_Riesgo"
                Campos.Add({"ID", "Número del activo en la capa"})
                Campos.Add({"VALFIS", "Valor físico expuesto"})
                Campos.Add({"VALHUM", "Ocupantes"})
                Campos.Add({"PAEFIS", "Pérdida anual esperada física"})
                Campos.Add({"PAEFISMIL", "Pérdida anual esperada física al millar del valor"})
                Campos.Add({"PAEHUM", "Pérdida anual esperada humana"})
            Else
                Raiz &= "_Escenario " & mvarEscenario
                Campos.Add({"ID", "Número del activo en la capa"})
                Campos.Add({"VALFIS", "Valor físico expuesto"})
                Campos.Add({"VALHUM", "Ocupantes"})
                Campos.Add({"INTENS", "Intensidad media en el activo"})
                Campos.Add({"PERFIS", "Pérdida física media del escenario"})
                Campos.Add({"DESFIS", "Desviación estándar de la pérdida física"})
                Campos.Add({"PERHUM", "Pérdida humana media del escenario"})
                Campos.Add({"DESHUM", "Desviación estándar de la pérdida humana"})
            End If
            For Each C As String() In Campos
                ' Every column, ID included, is stored as Double.
                Tabla.Columns.Add(C(0), GetType(Double))
            Next
            Dim Ultimo As Integer = -1
            For r As Integer = 0 To A.Cantidad - 1
                If mvarEscenario = 0 Then
                    ' PAEFISMIL is per thousand of value: a value of 50000 with a PAE of 100 gives
                    ' 2; assets with no value get 0.
                    Tabla.Rows.Add(r + 1, A.ValorFis(r), A.ValorHum(r), PaeFis(r),
                                   If(A.ValorFis(r) > 0, 1000 * PaeFis(r) / A.ValorFis(r), 0), PaeHum(r))
                Else
                    ' Deviations are the square roots of the summed variances from the
                    ' computation.
                    Tabla.Rows.Add(r + 1, A.ValorFis(r), A.ValorHum(r), Intens(r), MedFis(r), Math.Sqrt(VarFis(r)), MedHum(r), Math.Sqrt(VarHum(r)))
                End If
                Dim Por As Integer = CInt(Math.Floor(100.0 * (r + 1) / A.Cantidad))
                If Por <> Ultimo Then RaiseEvent TerminoEscribirRegistroRiesgo(Por)
                Ultimo = Por
            Next
            TablasDBF.Escribe(Raiz & ".dbf", Tabla)

            ' The metadata records the project, the layer, the table, the mode, the time and the
            ' row count, followed by each field's description.
            Dim Meta As New XElement("RESULTADOS",
                New XElement("GENERAL",
                    New XElement("PROYECTO", mvarArchivo),
                    New XElement("EXPOSICION", Exposicion),
                    New XElement("TABLA", Raiz & ".dbf"),
                    New XElement("CALCULO", If(mvarEscenario = 0, "Riesgo", "Escenario " & mvarEscenario)),
                    New XElement("FECHA", Format(Now, "dd/MM/yyyy HH:mm:ss")),
                    New XElement("REGISTROS", A.Cantidad)))
            Dim XCampos As New XElement("CAMPOS")
            For Each C As String() In Campos
                XCampos.Add(New XElement(C(0), C(1)))
            Next
            Meta.Add(XCampos)
            ' Saved beside the table with the same root, overwriting an earlier file of that name.
            Meta.Save(Raiz & ".xml")
        End Sub

#End Region

        ''' <summary> Olvida el proyecto leído y sus resultados </summary>
        Public Sub Clear()
            ' Resets every project field, so ComputeRisk refuses to run until Lee succeeds again.
            mvarLeido = False
            mvarArchivo = ""
            mvarAmenazas = New String() {}
            mvarVulnerabilidades = New String() {}
            mvarExposicion = New String() {}
            mvarActiva = Nothing
            mvarNumTemporalidades = 1
            mvarEscenario = 0
            mvarResultados = Nothing
        End Sub

        ''' <summary> Deja el objeto sin archivos ni resultados </summary>
        Public Sub Close()
            ' Same as Clear; no file is held open between calls.
            Clear()
        End Sub

    End Class

End Namespace
