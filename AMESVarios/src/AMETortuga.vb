' Reads and writes a hazard base set described by an XML .AME file that lists, per scenario, one
' GRN grid file for each intensity and moment. OpenRead deserializes the description into
' AMETortugaRW, builds mvarArchivos (scenario id to a table of file names), checks every listed
' file and loads scenario 1. Later queries go through ReadScenario, which loads one scenario's
' whole grid set into mvarMallas and caches it by number, so switching scenarios rereads files.
' CovertToTortuga and WriteInNewDirectory go the other way, writing grid files plus a new .AME
' description, while AddScenario and GetScenarioRW move scenarios between the XML types and the
' in-memory tables.
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports WELTEZO.RandomFunctions

''' <summary>
''' World-like base set of GRN files
''' </summary>
Public Class AMETortuga
    Inherits AMEGeneral
    Implements IAME

    '''<summary> Tabla hash con los nombres de los archivos de rejilla </summary>
    Dim mvarArchivos As New Collections.Hashtable
    ''' <summary>
    ''' Grids of the loaded scenario, indexed (intensity, moment) from 1; row and column 0 are left
    ''' empty.
    ''' </summary>
    Dim mvarMallas(,) As ModGRN

    Dim readingScenario As Integer = 1
    Public Event Avance(ByVal numEscenario As Integer)
    ''' <summary>
    ''' Shared so that the shared CovertToTortuga can raise it; carries the number of each finished
    ''' scenario.
    ''' </summary>
    Public Shared Event AvanceShared(ByVal numScenario As Integer)
    ''' <summary>
    ''' Multiplier applied to grids in ReadScenario; it starts at 1, which leaves values as read.
    ''' </summary>
    Dim mvarFactorUnidades As Double = 1


    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets shape and distribution types without a file; the metadata kept is the object returned
    ''' by newMD.SuperClon.
    ''' </summary>
    Public Sub New(ByVal newNumInt As Integer, ByVal newNumMom As Integer, ByVal newHazardType As TipoAmenaza, ByVal newRandomType As TipoDistribucion, ByVal newMD As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA)
        MyBase.New()
        mvarNumIntensities = newNumInt
        mvarNumMoments = newNumMom
        mvarHazardType = newHazardType
        mvarRandomType = newRandomType
        mvarMetaDatos = newMD.SuperClon


    End Sub
    Default Public Overrides ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As WELTEZO.FileTypes.GridHeader
        Get
            Return mvarMallas(NumIntensity, NumMoment).MyGridHeader()
        End Get
    End Property

    Public Overrides Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer, ByVal NumMoment As Integer, ByVal Posicion As Crisis.Geometry.PointType, ByVal Argumentos() As Double) As Double
        ' Loads the requested scenario on demand, so alternating scenario numbers across calls
        ' rereads the files each time.
        If NumScenario <> CurrentScenarioNumber Then ReadScenario(NumScenario)
        If mvarMallas(NumInt, NumMoment).InsideGrid(Posicion) Then
            Return mvarMallas(NumInt, NumMoment).GetZValue(Posicion)
        Else
            Return Double.NaN
        End If

    End Function

    Public Overrides Sub ReadScenario(ByVal NumScenario As Integer)
        Dim numInt, numMom As Integer
        If NumScenario = CurrentScenarioNumber Then Exit Sub
        ' Scenario numbers start at 1; 0 marks "nothing loaded" after OpenRead resets it or Close
        ' runs.
        If NumScenario < 1 Or NumScenario > mvarNumScenarios Then
            Throw New IndexOutOfRangeException("An attempt has been made to read an unexistent scenario, number " & NumScenario)
        End If
        ' Any failure is rethrown naming the file at the intensity and moment where the loop
        ' stopped. The grids already held are kept, and the current scenario number
        ' is not updated, so the next call reads the scenario again.
        Try

            Dim listaArchs(,) As String
            ' Grids go into a separate array that is swapped in only after every one has loaded.
            Dim nuevasMallas(mvarNumIntensities, mvarNumMoments) As ModGRN
            For numInt = 1 To mvarNumIntensities
                For numMom = 1 To mvarNumMoments
                    nuevasMallas(numInt, numMom) = New ModGRN()
                    listaArchs = mvarArchivos.Item(NumScenario - 1)
                    nuevasMallas(numInt, numMom).ReadGRNFromFile(GridFileName(NumScenario, numInt, numMom))
                    ' Moment 1 is always scaled; moment 2 is scaled only for Lognormal, Normal and
                    ' Gumbel, and for other distribution types it keeps the values as read.
                    Select Case numMom
                        Case 1
                            'Escalamos el momento 0
                            nuevasMallas(numInt, numMom).Escala(mvarFactorUnidades)
                        Case 2
                            Select Case mvarRandomType
                                Case TipoDistribucion.Lognormal, TipoDistribucion.Normal, TipoDistribucion.Gumbel
                                    'Escalamos la media y la desviación típica
                                    nuevasMallas(numInt, numMom).Escala(mvarFactorUnidades)
                            End Select

                    End Select
                Next numMom
            Next numInt
            mvarMallas = nuevasMallas
        Catch
            Throw New Exception("Unexpexted error reading scenario file " & GridFileName(NumScenario, numInt, numMom))
        End Try
        mvarCurrentScenarioNumber = NumScenario


    End Sub

    Public Overrides Function GetIntensityGRN(ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) As WELTEZO.FileTypes.ModGRN
        ' Same lazy load as GetIntensidad; the caller gets the cached grid object, and mvarMallas
        ' holds a new array after the next scenario change.
        If numScenario <> mvarCurrentScenarioNumber Then ReadScenario(numScenario)
        Return mvarMallas(numIntensity, numMoment)

    End Function
    Public ReadOnly Property CurrentScenario() Implements IAME.CurrentScenario
        Get
            Return mvarMallas
        End Get
    End Property

    Public Function OpenRead(ByVal Archivo As String) As Boolean Implements IAME.OpenRead


        ' A missing .AME returns False without writing the error file.
        If Not IO.File.Exists(Archivo) Then Return False

        Dim SReader As New System.IO.StreamReader(Archivo)
        Try
            Dim Xml As New Xml.Serialization.XmlSerializer(GetType(AMETortugaRW))
            Dim newRWAME As AMETortugaRW = Xml.Deserialize(SReader)
            mvarNumScenarios = newRWAME.NumScenarios
            mvarNumIntensities = newRWAME.NumIntensities
            mvarNumMoments = newRWAME.NumMoments
            mvarRandomType = newRWAME.RandomType
            mvarHazardType = newRWAME.HazardType
            mvarMetaDatos = newRWAME.METADATOS
            ' Folder of the .AME with a trailing separator, used for relative grid names: sc1.grd
            ' listed in D:\hz\set.AME becomes D:\hz\sc1.grd.
            Dim tmpPath As String = IO.Path.GetDirectoryName(Archivo) & IO.Path.DirectorySeparatorChar
            mvarArchivos.Clear()

            ReDim mvarFrecuencias(newRWAME.NumScenarios)
            ReDim mvarNombreEscenarios(newRWAME.NumScenarios)
            For Each Esc As EscenarioTortuga In newRWAME.ESCENARIOS
                ' Entries whose id is above the declared count are skipped; the id serves as both
                ' array index and hash key, so it must equal the scenario number ReadScenario and
                ' GridFileName look up.
                If Esc.id <= NumScenarios Then
                    mvarFrecuencias(Esc.id) = Esc.Frequency
                    mvarNombreEscenarios(Esc.id) = Esc.Name
                    ' Sized from the header's counts; a Malla whose ids fall outside them throws
                    ' and ends in the catch below.
                    Dim ListaArchs(NumIntensities, NumMoments) As String
                    For Each mall As Malla In Esc.Malla
                        If IO.Path.IsPathRooted(mall.fileName) Then
                            'El camino es absoluto
                            ListaArchs(mall.IDIntensidad, mall.IDMomento) = mall.fileName
                        Else
                            'El camino es relativo hay que añadirle el localizador
                            ListaArchs(mall.IDIntensidad, mall.IDMomento) = tmpPath & mall.fileName
                        End If
                    Next
                    mvarArchivos.Add(Esc.id, ListaArchs)
                End If
            Next

            'Vamos a hacer chequeo de archivos para ver si algún archivo no está
            Dim fNames As New ArrayList

            ' Every scenario, intensity and moment combination is checked, so a scenario absent
            ' from ESCENARIOS shows up as unspecified files here and not as a failure later in
            ' ReadScenario.
            For I As Integer = 1 To NumScenarios
                For J As Integer = 1 To NumIntensities
                    For K As Integer = 1 To NumMoments
                        Dim tmpFName As String = GridFileName(I, J, K)
                        If tmpFName = "" Then
                            fNames.Add(String.Format("Filename for scenario {0}, intensity {1}, moment {2} was not specified", I, J, K))
                        Else
                            If Not IO.File.Exists(tmpFName) Then
                                fNames.Add(String.Format("Filename {0} for scenario {1}, intensity {2}, moment {3} does not exist", tmpFName, I, J, K))
                            Else
                                Dim mallaTMP As New ModGRN()
                                ' Each grid is fully read once here, so opening costs one pass
                                ' over all files; ReadGRNFromFile reports problems by returning a
                                ' non-empty message.
                                Dim strError As String = mallaTMP.ReadGRNFromFile(tmpFName)
                                If strError <> "" Then
                                    fNames.Add(String.Format("Filename {0} for scenario {1}, intensity {2}, moment {3} could not be opened due to the following reason: {4}", tmpFName, I, J, K, strError))
                                End If

                            End If
                        End If
                    Next
                Next
            Next

            If fNames.Count > 0 Then
                ' All problems are collected into one file in the application folder, replacing
                ' any earlier one, before returning False.
                Dim errFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "ErrorsReadingTortuga.err")
                Dim SWriter As New IO.StreamWriter(errFilePath, False)
                For Each str As String In fNames
                    SWriter.WriteLine(str)
                Next
                SWriter.Flush()
                SWriter.Close()

                Return False
            Else

                Me.Active = True
                mvarFileName = Archivo
                ReDim mvarMallas(newRWAME.NumIntensities, newRWAME.NumMoments)
                ' Reset to 0 so ReadScenario(1) does not exit early on a number left from an
                ' earlier set.
                mvarCurrentScenarioNumber = 0
                ReadScenario(1)
                Return True
            End If
        Catch ex As Exception
            ' Exceptions from deserializing, building the tables or loading scenario 1 end here,
            ' and only their message is kept.
            Dim errFilePath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "ErrorsReadingTortuga.err")
            Dim SWriter As New IO.StreamWriter(errFilePath, False)
            SWriter.WriteLine(ex.Message)
            SWriter.Flush()
            SWriter.Close()
            Return False
        Finally
            ' Runs on every path, including both Return statements, releasing the .AME file.
            SReader.Close()
        End Try

    End Function
    Public Sub Close() Implements IAME.Close
        ' An upper bound of -1 leaves the first dimension empty, dropping all grids.
        ReDim mvarMallas(-1, 1)
        mvarArchivos.Clear()
        mvarCurrentScenarioNumber = 0

    End Sub
    ''' <summary>
    ''' Devuelve el nombre del archivo que contiene al grid correspondiente a una intensidad y momento
    ''' del escenario NumScenario
    ''' </summary>
    ''' <param name="numScenario">Número de escenario solicitado</param>
    ''' <param name="numInt">Intensidad</param>
    ''' <param name="numMom">Momento</param>
    Friend ReadOnly Property GridFileName(ByVal numScenario As Integer, ByVal numInt As Integer, ByVal numMom As Integer) As String
        Get
            ' A scenario with no entry makes the Hashtable return Nothing, and indexing that
            ' throws; this and out-of-range indexes both return an empty string, which OpenRead
            ' reports as unspecified.
            Try
                Dim lisArchivos(,) As String
                lisArchivos = mvarArchivos.Item(numScenario)
                Return lisArchivos(numInt, numMom)
            Catch
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Adds a new scenario to the baseset (must be opened for write)
    ''' </summary>
    ''' <param name="newScenario">The scenario to add</param>
    Public Sub AddScenario(ByVal newScenario As EscenarioTortuga)
        ' The new scenario takes the next number, and its file names are stored as given, without
        ' the relative-path joining OpenRead does.
        mvarNumScenarios += 1
        ReDim Preserve mvarFrecuencias(mvarNumScenarios)
        ReDim Preserve mvarNombreEscenarios(mvarNumScenarios)
        mvarFrecuencias(mvarNumScenarios) = newScenario.Frequency
        mvarNombreEscenarios(mvarNumScenarios) = newScenario.Name
        Dim ArchList(NumIntensities, mvarNumMoments) As String
        For Each M As Malla In newScenario.Malla
            ArchList(M.IDIntensidad, M.IDMomento) = M.fileName
        Next
        mvarArchivos.Add(mvarNumScenarios, ArchList)
    End Sub

    ''' <summary>
    ''' Stores an existing baseset in Tortuga format.
    ''' </summary>
    ''' <param name="Ame">The base set to be converted</param>
    ''' <param name="directory">Destination folder for the converted files</param>
    ''' <param name="baseFileName">Base file name for the .AME File</param>
    Public Shared Sub CovertToTortuga(ByVal Ame As IAME, ByVal directory As String, ByVal baseFileName As String)
        ' Each grid is pulled through GetIntensityGRN, so the source set loads every scenario in
        ' turn.
        If Not IO.Directory.Exists(directory) Then IO.Directory.CreateDirectory(directory)
        Dim newAME_FileName As String = directory & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(baseFileName) & ".AME"
        Dim newAME As New AMETortugaRW
        newAME.NumScenarios = Ame.NumScenarios
        newAME.NumIntensities = Ame.NumIntensities
        newAME.NumMoments = Ame.NumMoments
        newAME.RandomType = Ame.RandomVariableType
        newAME.HazardType = Ame.HazardType
        newAME.METADATOS = Ame.Metadata
        ReDim newAME.ESCENARIOS(Ame.NumScenarios - 1)
        Dim cont As Integer
        For K As Integer = 1 To Ame.NumScenarios
            cont = 0
            newAME.ESCENARIOS(K - 1) = New EscenarioTortuga
            newAME.ESCENARIOS(K - 1).Frequency = Ame.Frequency(K)
            newAME.ESCENARIOS(K - 1).Name = Ame.ScenarioName(K)
            newAME.ESCENARIOS(K - 1).id = K
            ' Malla entries are filled intensity-major: with 2 moments, intensity 2 moment 1 sits
            ' at index (2-1)*2+0 = 2.
            ReDim newAME.ESCENARIOS(K - 1).Malla(Ame.NumIntensities * Ame.NumMoments - 1)
            Dim fName As String
            For NumInt As Integer = 1 To Ame.NumIntensities
                For NumMom As Integer = 1 To Ame.NumMoments
                    ' Names such as SC3_I1_M2.grd are relative, so OpenRead later joins them with
                    ' the .AME folder.
                    fName = "SC" & K & "_I" & NumInt & "_M" & NumMom & ".grd"
                    Dim tmpGrid As ModGRN = Ame.GetIntensityGRN(K, NumInt, NumMom)
                    tmpGrid.WriteToFile(directory & IO.Path.DirectorySeparatorChar & fName, VersionesGRNSoportadas.V8)
                    newAME.ESCENARIOS(K - 1).Malla(cont) = New Malla
                    newAME.ESCENARIOS(K - 1).Malla(cont).fileName = fName
                    newAME.ESCENARIOS(K - 1).Malla(cont).IDIntensidad = NumInt
                    newAME.ESCENARIOS(K - 1).Malla(cont).IDMomento = NumMom
                    cont += 1
                Next
            Next
            ' Raised after each scenario's grids are written; the XML itself is saved only after
            ' the loop.
            RaiseEvent AvanceShared(K)
        Next
        Dim s As New Xml.Serialization.XmlSerializer(GetType(AMETortugaRW))
        Dim sw As New IO.StreamWriter(newAME_FileName)
        s.Serialize(sw, newAME)
        sw.Close()

    End Sub

    Public Sub WriteInNewDirectory(ByVal directory As String)
        Dim oldFileName As String = Me.FileName
        If Not IO.Directory.Exists(directory) Then IO.Directory.CreateDirectory(directory)
        Dim newAME_FileName As String = directory & IO.Path.DirectorySeparatorChar & IO.Path.GetFileNameWithoutExtension(oldFileName) & ".AME"
        ' Every file already in the target folder is deleted before copying.
        For Each oldFile As String In IO.Directory.GetFiles(directory)
            IO.File.Delete(oldFile)
        Next
        For scen As Integer = 1 To NumScenarios
            For intensity As Integer = 1 To NumIntensities
                For moment As Integer = 1 To NumMoments
                    Dim oldGRN_FileName As String = GridFileName(scen, intensity, moment)
                    ' Only the bare file name is kept, so grid names must be distinct across the
                    ' set; File.Copy without overwrite throws when the target already exists.
                    Dim newGRN_FileName As String = directory & IO.Path.DirectorySeparatorChar & IO.Path.GetFileName(oldGRN_FileName)
                    IO.File.Copy(oldGRN_FileName, newGRN_FileName)
                Next
            Next
        Next
        Dim rwTortuga As New AMETortugaRW(Me, False)
        rwTortuga.ExportToXml(newAME_FileName)
    End Sub

    Public Sub ReplaceMetadata(ByVal newMetada As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA)
        ' Keeps the object returned by SuperClon on the given metadata.
        mvarMetaDatos = newMetada.SuperClon
    End Sub

    Public Sub SetFileName(ByVal newFilename As String)
        mvarFileName = newFilename
    End Sub

    Public Function GetScenarioRW(ByVal numScenario As Integer) As EscenarioTortuga
        ' Out-of-range numbers return Nothing instead of throwing.
        If numScenario <= 0 Or numScenario > NumScenarios Then Return Nothing
        Dim newESC As New EscenarioTortuga
        newESC.Frequency = mvarFrecuencias(numScenario)
        newESC.Name = mvarNombreEscenarios(numScenario)
        ReDim newESC.Malla(NumMoments * NumIntensities - 1)
        Dim cont As Integer = 0
        For numInt As Integer = 1 To NumIntensities
            For numMom As Integer = 1 To NumMoments
                newESC.Malla(cont) = New Malla
                newESC.Malla(cont).IDIntensidad = numInt
                newESC.Malla(cont).IDMomento = numMom
                ' Names come from GridFileName, so for sets loaded by OpenRead they are already
                ' joined with the .AME folder; entries follow the same intensity-major order as
                ' CovertToTortuga.
                newESC.Malla(cont).fileName = GridFileName(numScenario, numInt, numMom)
                cont += 1
            Next
        Next
        Return newESC
    End Function

End Class
