Option Strict On
Option Explicit On

Imports WELTEZO.HazardGrid
Imports WELTEZO.FileTypes
Imports Crisis.Geometry
Imports System.Drawing

''' <summary>
''' clase AMEAnidado. Hereda de la interfaz IAME. Es una clase que proporciona una 
''' capa de compatibilidad para soportar AMEs cuya extensión es *.ame__
''' </summary>
''' <remarks></remarks>
Public Class AMEAnidado
    Implements IAME

#Region "Campos internos"
    Private mvarSubAmes() As AMEGeneral
    Private mvarActive As Boolean
    Private mvarFileName As String
#End Region

#Region "Constructores/destructores"
    Sub New()
    End Sub

    ' Un AME solo visto como conjunto anidado: AMEGeneral hace con él sus cálculos sobre las mallas.
    Friend Sub New(ByVal ame As AMEGeneral)
        mvarSubAmes = New AMEGeneral() {ame}
    End Sub
#End Region

#Region "Métodos"

    ''' <summary>
    ''' EscenarioActual. Lee la cabecera del grid para el escenario NumScenario
    ''' </summary>
    ''' <param name="NumIntensity">Número de intensidad</param>
    ''' <param name="NumMoment">Número de momento </param>
    ''' <returns>Devuelve cabecera del grid</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader Implements IAME.CurrentScenarioGridHeader
        Get
            ' The header comes from the master only, and GetIntensityGrid and Dibuja take their
            ' geometry from it.
            Return mvarSubAmes(0).CurrentScenarioGridHeader(NumIntensity, NumMoment)
        End Get
    End Property

    ''' <summary>
    ''' GetIntensidad. Obtiene el valor de la intensidad
    ''' </summary>
    ''' <param name="NumScenario">Número de escenario</param>
    ''' <param name="NumInt">Número de intensidad</param>
    ''' <param name="NumMoment">Número de momento </param>
    ''' <param name="Posicion">Posición (longitud y latitud)</param>
    ''' <param name="Argumentos">Argumentos </param>
    ''' <returns>Devuelve la intensidad</returns>
    ''' <remarks></remarks>
    Public Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer,
                                  ByVal NumMoment As Integer, ByVal Posicion As PointType, ByVal Argumentos() As Double) As Double Implements IAME.GetIntensidad
        ' Secondaries are tried in file order from index 1 upward. The first one with data for
        ' this intensity and moment whose grid contains the point supplies the value. The master
        ' at index 0 answers only points that no secondary covers.
        Dim J As Integer
        ' si el primer ame solo contribuye con valor 0, podemos ignorarlos en el cálculo

        For J = 1 To Me.NumSubAMEs() ' procedemos en orden de prioridad decreciente
            ' Each sub-AME keeps its own current scenario, so it is re-read only when it differs.
            ' The master's scenario number says nothing about where the secondaries stand.
            If NumScenario <> mvarSubAmes(J).CurrentScenarioNumber Then mvarSubAmes(J).ReadScenario(NumScenario)
            ' A sub-grid whose header has Zhi of zero or less counts as empty and is skipped even
            ' when it covers the point.
            If TieneInfoAME(mvarSubAmes(J), NumInt, NumMoment) Then
                If mvarSubAmes(J).CurrentScenarioGridHeader(NumInt, NumMoment).InsideGrid(Posicion) Then
                    ' Argumentos is never passed on; sub-AMEs always receive Nothing.
                    Return mvarSubAmes(J).GetIntensidad(NumScenario, NumInt, NumMoment, Posicion, Nothing) ' si la posición está dentro del grid
                End If
            End If
        Next
        ' si llegamos a este punto, es que no ha pillado el punto nadie

        Return mvarSubAmes(0).GetIntensidad(NumScenario, NumInt, NumMoment, Posicion, Nothing)
    End Function
    ''' <summary>
    ''' GetOnlyScenarioGridHeader. Lee la cabecera del grid sin leer el escenario
    ''' </summary>
    ''' <param name="numScenario">Número de escenario</param>
    ''' <returns>Devuelve la cabecera del grid</returns>
    ''' <remarks></remarks>
    Public Function GetOnlyScenarioGridHeader(ByVal numScenario As Integer) As GridHeader Implements IAME.GetOnlyScenarioGridHeader
        Return Me.mvarSubAmes(0).GetOnlyScenarioGridHeader(numScenario)        ' tomamos la cabecera del maestro
    End Function
    ''' <summary>
    ''' ReadScenario. Lee la cabecera del grid
    ''' </summary>
    ''' <param name="NumScenario">Número de escenario</param>
    ''' <remarks></remarks>
    Public Sub ReadScenario(ByVal NumScenario As Integer) Implements IAME.ReadScenario

        ' ejemplo ejecutado por el AME ANIDADO
        Dim ame As AMEGeneral
        For Each ame In Me.mvarSubAmes
            ame.ReadScenario(NumScenario)
        Next ame

    End Sub
    ''' <summary>
    ''' Close. Cierra la fuente
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Close() Implements IAME.Close
        Dim ame As AMENormal

        For Each ame In Me.mvarSubAmes
            ' Slots whose file failed to open in OpenRead stay Nothing, hence the check.
            If Not ame Is Nothing Then ame.Close()
        Next ame

        ' An empty array is left rather than Nothing, so NumSubAmes yields -1 instead of 0 after
        ' closing.
        Me.mvarSubAmes = New AMENormal() {} ' destruimos el vector
        mvarFileName = "" ' ningún fichero
    End Sub
    ''' <summary>
    ''' EscenarioActual. Lee la cabecera del grid de todos los escenarios
    ''' </summary>
    ''' <returns>Devuelve la cabecera del grid</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CurrentScenario() As Object Implements IAME.CurrentScenario
        Get
            ' pasamos a un hashtable
            Dim salida As New Hashtable
            Dim J As Integer
            For J = 0 To Me.NumSubAMEs()

                ' Keys are sub-AME indexes, with 0 for the master. Only files with data for
                ' intensity 1, moment 1 are added, so keys may have gaps.
                If TieneInfoAME(Me.mvarSubAmes(J), 1, 1) Then salida.Add(J, DirectCast(Me.mvarSubAmes(J), IAMEParticular).CurrentScenario)

            Next J

            Return salida
        End Get

    End Property
    ''' <summary>
    ''' OpenRead. Abre un fichero para leer
    ''' </summary>
    ''' <param name="Archivo">Nombre de archivo</param>
    ''' <returns>Devuelve valores lógicos, falso si:
    '''1- El fichero no existe. 
    '''2- Los ficheros no son AMEs normales o sus estudios no son compatibles
    ''' </returns>
    ''' <remarks></remarks>
    Public Function OpenRead(ByVal Archivo As String) As Boolean Implements IAME.OpenRead
        Dim filetitle1 As String
        Dim NumAMEs As Integer
        Dim NumFil As Integer
        Dim DirFich As String
        Dim Fich As String
        Dim I As Integer
        Dim ame As AMENormal
        Dim cargadaAme As Boolean

        If Not IO.File.Exists(Archivo) Then Return False ' nada que hacer
        ' abrimos el fichero para leer, obtenemos el#identificador libre
        NumFil = FreeFile()
        FileSystem.FileOpen(NumFil, Archivo,
            OpenMode.Input, OpenAccess.Read, OpenShare.Default)
        Try

        ' calculamos el path del directorio
        DirFich = IO.Path.GetDirectoryName(Archivo)

        ' si el formato es correcto la primera línea es el nombre
        filetitle1 = LineInput(NumFil)

        ' La segunda línea el número de AMEs
        Input(NumFil, NumAMEs)

        ' Expected layout is a title line that is not used, a line with the count, then one file
        ' name per line with the master first.
        ReDim mvarSubAmes(NumAMEs - 1)
        cargadaAme = True ' Suponemos que va bien
        ' seguidamente leemos los nombres de archivo, el primero es el maestro, los restantes son secundarios

        For I = 1 To NumAMEs

            Fich = LineInput(NumFil)

            ' calculamos el path completo
            If IO.Path.IsPathRooted(Fich) Then ' ya es un path completo, no necesitamos hacer nada
            Else
                ' Relative names are resolved against the folder of the nested file, not the
                ' working directory.
                Fich = DirFich + IO.Path.DirectorySeparatorChar + Fich
            End If

            ame = New AMENormal
            ' Every listed file is still attempted after a failure, but a single failure makes the
            ' whole open fail.
            If Not ame.OpenRead(Fich) Then
                cargadaAme = False ' no se cargó un ame del proyecto
            Else
                mvarSubAmes(I - 1) = ame
            End If
        Next I
        Catch
            FileSystem.FileClose(NumFil)
            Throw
        End Try

        Dim arrFiles(0) As Integer
        arrFiles(0) = NumFil
        ' The list file is closed before the result is examined, so its handle is released on both
        ' the failure and the success path.
        FileSystem.FileClose(arrFiles)
        If Not cargadaAme Then
            Me.Close()
            Return False ' ese proyecto no entraba en la región de estudio
        End If

        ' verificamos con los demás ames no importados
        For I = 1 To NumAMEs - 1
            ' Each secondary is checked against the master only, not against the other
            ' secondaries. The check reads every scenario on both files, so they end on the last
            ' scenario; GetIntensidad re-reads as needed.
            If Not AMESSonCompatibles(CType(mvarSubAmes(0), AMENormal), CType(mvarSubAmes(I), AMENormal)) Then
                Close()
                Return False ' ficheros no compatibles
            End If
        Next I

        ' Active and FileName are set only after every file has opened and passed the
        ' compatibility check.
        mvarActive = True
        mvarFileName = Archivo
        Return True
    End Function
    ''' <summary>
    ''' Active. Devuelve el valor lógico
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Active() As Boolean Implements IAME.Active
        Get
            Return mvarActive
        End Get
        Set(ByVal value As Boolean)
            mvarActive = value
        End Set
    End Property
    ''' <summary>
    ''' BoundsXY. Devuelve los límites del grid
    ''' </summary>
    ''' <returns>Devuelve los límites del grid</returns>
    ''' <remarks>Es el máximo</remarks>
    Public ReadOnly Property BoundsXY() As BoundingBox Implements IAME.BoundsXY
        Get
            ' These are the master's bounds; compatible secondaries always lie within them.
            Return Me.mvarSubAmes(0).BoundsXY
        End Get
    End Property
    ''' <summary>
    ''' ComputeHazardMaps. Calcula el mapa de amenaza. Tiene en cuenta los efectos de sitio
    ''' </summary>
    ''' <param name="ComputationGrid">Grid donde se calcula el mapa</param>
    ''' <param name="NumIntensity">Número de intensidad</param>
    ''' <param name="ReturnPeriod">Periodo de retorno</param>
    ''' <param name="NumIntensityPoints">Número de los puntos de las intensidades</param>
    ''' <param name="Zini">Punto inicial</param>
    ''' <param name="Zfin">Punto final</param>
    ''' <param name="SiteEffects">Efectos de sitio</param>
    ''' <returns>Devuelve un vector de ficheros de tipo GRN __ .grn__ </returns>
    ''' <remarks>
    ''' Para cada escenario el mapa de amenaza en cada punto del grid es obtenido por:
        '''** El cálculo de probabilidad de excedencia del escenario, usando las intensidades 
        '''del escenario y modelos de vulnerabilidad en cada punto del grid
        '''** Multiplicando esta probabilidad del escenario con la frecuencia de awenast escenario
        '''* Para cada escenario el mapa de amenaza en cada punto del grid es obtenido por:
        '''* El cálculo de la probabilidad de excedencia del escenario, usando intensidades 
        '''del escenario y modelos de vulnerabilidad en cada punto del grid 
        '''* Multiplicando esta probabilidad del escenario con las frecuencias del escenario. 
        '''Estos valores son acumulados en cada escenario, provocando el mapa de amenaza </remarks>
    Public Function ComputeHazardMaps(ByVal ComputationGrid As Crisis.GeneralClasses.Clases.MallaCalculo,
                                      ByVal NumIntensity As Integer, ByVal ReturnPeriod() As Double,
                                      ByVal NumIntensityPoints As Integer,
                                      ByVal Zini As Double, ByVal Zfin As Double,
                                      ByVal SiteEffects() As WELTEZO.SiteEffects.MallaEfectosSitioSismo) As ModGRN() Implements IAME.ComputeHazardMaps

        Dim SiteEffectsDefined As Boolean ' Determina si se introducen o no los efectos de sitio
        SiteEffectsDefined = True


        ' SiteEffects is read from index 1, so an array with only index 0 counts as having no site
        ' effects.
        If SiteEffects Is Nothing Then     ' Si no se introducen, no nos hacen falta
            SiteEffectsDefined = False
        ElseIf UBound(SiteEffects) <= 0 Then
            SiteEffectsDefined = False
        Else
            ' si no es nada de lo anterior,entrarán
            SiteEffectsDefined = True
        End If


        ' array para las intensidades correspondientes
        ' probabilidad de excedencia del escenario con las intensidades del escenario
        Dim probEscenario(NumIntensityPoints) As Double
        Dim intensities(NumIntensityPoints) As Double
        Dim currentProb As Double
        Dim AmenazaTotal(,,) As Double
        Dim intensidadesEscenario As Crisis.Attenuation.Attenuation.Ordenadas
        Dim Zmax, Zmin As Double
        Dim i, j, k As Integer
        Dim llamadasResI As Integer
        Dim escActual As Integer
        Dim bbox As BoundingBox
        Dim coordenada As PointType
        Dim varale As WELTEZO.RandomFunctions.VariableAleatoria
        Dim nivelIntensidad As Double
        Dim factorIntensity As Double

        Dim maxNumIntensity, maxGrabGrid As Integer

        intensidadesEscenario = New Crisis.Attenuation.Attenuation.Ordenadas()
        ReDim AmenazaTotal(ComputationGrid.Nlo, ComputationGrid.Nla, NumIntensityPoints)
        Array.Clear(AmenazaTotal, 0, AmenazaTotal.Length)
        ' ReturnPeriod is also read from index 1; a UBound of 0 or less returns Nothing.
        maxNumIntensity = UBound(ReturnPeriod)
        If maxNumIntensity <= 0 Then Return Nothing ' no hay periodos de retorno
        If Zfin <= 0 Then Return Nothing
        ' Zmax is one decade above Zfin's rounded power of ten. CInt rounds, so Zfin = 350 gives
        ' log10 of 2.54, rounded to 3, and Zmax = 10000.
        Zmax = 10 ^ (CInt(Math.Log10(Zfin)) + 1)

        ' Zmin is one decade below Zini, so Zini = 5 gives 10^(1-1) = 1. With Zini of zero or less
        ' it is four decades below Zmax, which is 1 for Zmax = 10000. Both branches keep the range
        ' above zero.
        Zmin = Zini
        If Zmin <= 0 Then
            Zmin = Zmax / 10000
        Else
            Zmin = 10 ^ (CInt(Math.Log10(Zini)) - 1)
        End If


        intensidadesEscenario.Llena(Zmin, Zmax, 1, "Nothing")        ' matriz donde multiplicaremos las probabilidades de excedencia con la zona que prospecta

        Crisis.Attenuation.Attenuation.Ordenadas.SetNA(NumIntensityPoints)
        bbox = New BoundingBox(ComputationGrid.Loi, ComputationGrid.Lof, ComputationGrid.Lai, ComputationGrid.Laf)
        coordenada = New PointType

        varale = New WELTEZO.RandomFunctions.VariableAleatoria
        varale.Tipo = Me.RandomVariableType


        For escActual = 1 To NumScenarios
            ReadScenario(escActual)


            ' Only the master header for moment 1 is tested. Because the compatibility check keeps
            ' every sub-grid inside the master, a scenario that misses the master cannot reach the
            ' grid through a sub-grid.
            If bbox.Intersects(CurrentScenarioGridHeader(NumIntensity, 1).ToBoundingBox()) Then

                For i = 1 To ComputationGrid.Nlo
                    For j = 1 To ComputationGrid.Nla


                        coordenada = ComputationGrid.LongLat(i, j)


                        ' Moment 1 serves as the mean and moment 2 as the dispersion. Points with
                        ' a mean of zero or less add nothing and are skipped before the dispersion
                        ' is read.
                        varale.Central = GetIntensidad(escActual, NumIntensity, 1, coordenada, Nothing)    ' obtenemos el valor medio

                        If varale.Central > 0 Then
                            varale.Dispersion = GetIntensidad(escActual, NumIntensity, 2, coordenada, Nothing)

                            If Me.HazardType = TipoAmenaza.sismo And SiteEffectsDefined Then
                                factorIntensity = 1
                                ' The first site-effects grid that contains the point wins. Its
                                ' factor is derived from intensity 1, moment 1 at that point and
                                ' scales only the mean; the dispersion stays as read.
                                For k = 1 To UBound(SiteEffects)
                                    ' buscamos en qué sitio está el punto
                                    If SiteEffects(k).ContainsSite(coordenada) Then
                                        Dim varlAux As WELTEZO.RandomFunctions.VariableAleatoria
                                        varlAux = New WELTEZO.RandomFunctions.VariableAleatoria
                                        varlAux.Central = GetIntensidad(escActual, 1, 1, coordenada, Nothing)
                                        factorIntensity = SiteEffects(k).getFTInterLevel(coordenada, 0, varlAux.Central, NumIntensity)
                                        varale.Central *= factorIntensity
                                        Exit For
                                    End If
                                Next k 'intentamos buscar en qué punto está el site
                            End If

                            ' limitamos inferiormente el punto desde el cual evaluamos
                            For k = 1 To NumIntensityPoints ' vamos a asignar no la intensidad media al evento, si no su distribución
                                nivelIntensidad = intensidadesEscenario.IntensityLevel(k)
                                ' Each scenario adds its exceedance probability times its
                                ' frequency. The frequency is the master's, which the
                                ' compatibility check makes equal across files.
                                AmenazaTotal(i, j, k) = AmenazaTotal(i, j, k) + varale.ProbEx(nivelIntensidad) * Me.currentScenarioFrequency
                            Next k ' Cada punto
                        End If
                    Next j
                Next i ' cada punto del grid
            End If
            ' Progress is a percentage after each scenario, so scenario 25 of 200 gives 12.5.
            RaiseEvent TerminoEscenarioAmenaza(CDbl((escActual / NumScenarios)) * 100)
        Next escActual   ' Para todos los escenarios

        ' si llegamos hasta aquí, hemos calculado los valores en cada punto del grid de la probabilidad de excedencia del 
        ' para las intensidades 1...
        Dim Mapas(maxNumIntensity) As ModGRN


        For k = 1 To maxNumIntensity
            ' Periods of zero or less leave their slot Nothing, and slot 0 is never filled, so
            ' callers must check each entry.
            If ReturnPeriod(k) > 0 Then
                Mapas(k) = New ModGRN(Enumeraciones.TipoVariable.generica, ComputationGrid.Nlo, ComputationGrid.Nla,
                     ComputationGrid.Loi, ComputationGrid.Lof, ComputationGrid.Lai, ComputationGrid.Laf, 0, 0)

                For i = 1 To ComputationGrid.Nlo
                    For j = 1 To ComputationGrid.Nla

                        ' probabilidad de excedencia calculada durante las frecuencias

                        For maxGrabGrid = 1 To NumIntensityPoints
                            ' The levels and their logarithms are the same at every point; they
                            ' are rebuilt here per point.
                            probEscenario(maxGrabGrid) = AmenazaTotal(i, j, maxGrabGrid)
                            intensities(maxGrabGrid) = Math.Log(intensidadesEscenario.IntensityLevel(maxGrabGrid))
                        Next maxGrabGrid

                        ' The accumulated curve is looked up at the rate 1/ReturnPeriod(k) against
                        ' the natural log of the intensity levels, so 475 years gives about
                        ' 0.0021.
                        currentProb = Crisis.GeneralFunctions.Interpolation.AInterpola(intensities, probEscenario, NumIntensityPoints, 1 / ReturnPeriod(k), llamadasResI)
                        Mapas(k).SetZValue(i, j, currentProb)

                    Next j
                Next i
            Else
                ' si el periodo de retorno es menor de 0 , no metemos en el vector
                Mapas(k) = Nothing
            End If
        Next k
        Return Mapas
    End Function
    Public ReadOnly Property currentScenarioFrequency() As Double Implements IAME.currentScenarioFrequency
        Get
            ' Frequency, scenario names and counts here and below come from the master; the
            ' compatibility check in OpenRead makes them equal in every file.
            Return mvarSubAmes(0).currentScenarioFrequency
        End Get
    End Property
    Public ReadOnly Property currentScenarioName() As String Implements IAME.currentScenarioName
        Get
            Return mvarSubAmes(0).currentScenarioName
        End Get
    End Property

    Public ReadOnly Property CurrentScenarioNumber() As Integer Implements IAME.CurrentScenarioNumber
        Get
            Return mvarSubAmes(0).CurrentScenarioNumber
        End Get
    End Property

    Public Sub DisplayMetadata() Implements IAME.DisplayMetadata
        mvarSubAmes(0).DisplayMetadata()

    End Sub
    Public Sub DrawBitMap(ByRef grafWELTEZO As Crisis.Graph2.GraficaWELTEZO, numEscenario As Integer, numIntensity As Integer, numMoment As Integer, ce As Crisis.Graph2.ColorStructure) Implements IAME.DrawBitMap
        ' This compares against the master's scenario number; GetIntensidad still re-reads any
        ' secondary that is on another scenario.
        If numEscenario <> CurrentScenarioNumber Then ReadScenario(numEscenario)
        Dibuja(grafWELTEZO, numEscenario, numIntensity, numMoment, ce, 0)

    End Sub
    Public Function DrawPureBitMap(ByVal width As Integer, ByVal height As Integer, ByVal zoom As Crisis.Geometry.BoundingBox, numEscenario As Integer, numIntensity As Integer,
                                   numMoment As Integer, ce As Crisis.Graph2.ColorStructure) As Bitmap Implements IAME.DrawPureBitMap
        Dim salida As Crisis.Graph2.GraficaWELTEZO
        If numEscenario <> CurrentScenarioNumber Then ReadScenario(numEscenario)
        ' The bitmap is width by height pixels on a white background, covering the logical extent
        ' zoom.
        salida = New Crisis.Graph2.GraficaWELTEZO(zoom, width, height, Color.White, New Font(FontFamily.GenericSansSerif, 8, FontStyle.Regular, GraphicsUnit.Point))
        Me.Dibuja(salida, numEscenario, numIntensity, numMoment, ce, 0)
        Return salida.BM
    End Function
    Public ReadOnly Property FileName() As String Implements IAME.FileName
        Get
            Return mvarFileName
        End Get
    End Property
    Public ReadOnly Property Frequency(ByVal index As Integer) As Double Implements IAME.Frequency
        Get
            Return Me.mvarSubAmes(0).Frequency(index)
        End Get
    End Property

    ''' <summary>
    ''' Lee los valores de la cabecera del ame(únicamente en el grid)
    ''' </summary>
    ''' <param name="NumIntensity"></param>
    ''' <param name="NumMoment"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBoundsXYZ(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As WELTEZO.FileTypes.GridHeader Implements IAME.GetBoundsXYZ
        ' quardamos el escenario actual
        Dim EscActual As Integer = CurrentScenarioNumber

        ' Sentinels of plus and minus 1e20 let the first real header win every Min and Max. If no
        ' sub-AME has data in any scenario, they come back unchanged with NX and NY at 0.
        Dim Xlo, Xhi,
        Ylo, Yhi,
        Zlo, Zhi As Double
        Dim NX, NY As Short
        Dim EscAme As Integer
        Xlo = 1.0E+20
        Xhi = -1.0E+20
        Ylo = 1.0E+20
        Yhi = -1.0E+20

        Zlo = 1.0E+20
        Zhi = -1.0E+20

        NY = 0 'NY
        NX = 0
        ' Every scenario is read on every sub-AME. The progress event is the one ComputeHazardMaps
        ' also raises.
        For EscAme = 1 To NumScenarios()
            ReadScenario(EscAme)
            Dim J As Integer
            For J = 0 To NumSubAMEs()
                If TieneInfoAME(mvarSubAmes(J), NumIntensity, NumMoment) Then
                    Dim cab As GridHeader = mvarSubAmes(J).CurrentScenarioGridHeader(NumIntensity, NumMoment)
                    Xlo = Math.Min(Xlo, cab.Xlo)
                    Ylo = Math.Min(Ylo, cab.Ylo)

                    Xhi = Math.Max(Xhi, cab.Xhi)
                    Yhi = Math.Max(Yhi, cab.Yhi)

                    Zlo = Math.Min(Zlo, cab.Zlo)
                    Zhi = Math.Max(Zhi, cab.Zhi)
                    ' NX and NY are the largest counts seen in any single header, not counts
                    ' matched to the combined extent.
                    NX = Math.Max(NX, cab.Nx)
                    NY = Math.Max(NY, cab.Ny)
                End If

            Next
            RaiseEvent TerminoEscenarioAmenaza(CDbl((EscAme / NumScenarios)) * 100)
        Next ' todos los ames     

        ' Restores the scenario that was current on entry, since the loop leaves the last one
        ' loaded.
        ReadScenario(EscActual) ' reponemos el escenario original
        Dim cabecera As GridHeader = New GridHeader(NX, NY, Xlo, Xhi, Ylo, Yhi, Zlo, Zhi)

        Return cabecera
    End Function
    '''''' <summary>
    '''''' Devuelve un grid de intensidad para un escenario
    '''''' </summary>
    '''''' <param name="Grid">Matriz de doubles en la que se almacenarán los valores</param>
    '''''' <param name="numScenario">Identifica el escenario (entre 1 y NumScenario)</param>
    '''''' <param name="numIntensity">Identifica la intensidad (Normalmente entre 1 y NumIntensities())</param>
    '''''' <param name="numMoment">Identifica el momento estadístico (media o desviación)</param>
    '''''' <remarks></remarks>

    Public Sub GetIntensityGrid(ByRef Grid As Double(,), ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) Implements IAME.GetIntensityGrid
        If numScenario <> CurrentScenarioNumber Then ReadScenario(numScenario)
        ' The grid takes the master header's size and node spacing. Sub-grid values appear only
        ' where master nodes fall inside them, so detail between master nodes is not sampled.
        Dim cabecera As GridHeader = Me.CurrentScenarioGridHeader(numIntensity, numMoment)
        ' Index 0 in both directions stays at zero, and values start at 1.
        ReDim Grid(cabecera.Nx, cabecera.Ny)
        Dim i, J As Integer
        Dim coord As PointType
        For i = 1 To cabecera.Nx
            For J = 1 To cabecera.Ny
                coord = cabecera.GetCoordinates(i, J)
                Grid(i, J) = Me.GetIntensidad(numScenario, numIntensity, numMoment, coord, Nothing)
            Next J
        Next i
    End Sub
    ''' <summary>
    ''' Devuelve un grid de intensidad en formato GRN para un escenario
    ''' </summary>
    ''' <param name="numScenario">Identifica el escenario (entre 1 y NumScenario)</param>
    ''' <param name="numIntensity">Identifica la intensidad (Normalmente entre 1 y NumIntensities())</param>
    ''' <param name="numMoment">Identifica el momento estadístico (media o desviación)</param>
    ''' <returns>ModGRN</returns>
    ''' <remarks></remarks>
    Public Function GetIntensityGRN(ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) As ModGRN Implements IAME.GetIntensityGRN
        If numScenario <> CurrentScenarioNumber Then ReadScenario(numScenario)
        Dim GRN As ModGRN
        GRN = New ModGRN(Enumeraciones.TipoVariable.generica, CurrentScenarioGridHeader(numIntensity, numMoment))
        Dim Grid(,) As Double
        ' Placeholder only; GetIntensityGrid redimensions the array through ByRef.
        ReDim Grid(0, 0)
        GetIntensityGrid(Grid, numScenario, numIntensity, numMoment)
        Dim i, J As Integer
        For i = 1 To GRN.Nx
            For J = 1 To GRN.Ny
                GRN.SetZValue(i, J, Grid(i, J))
            Next J
        Next i
        Return GRN
    End Function
    ''' <summary>
    ''' Devuelve el tipo de amenaza (Tipos posibles:¨"huracan","volcan","sismo","tsunami". También podría ser un ame definido por el usuario)
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property HazardType() As TipoAmenaza Implements IAME.HazardType
        Get
            Return mvarSubAmes(0).HazardType
        End Get
    End Property


    ''' <summary>
    ''' Metaatos del estudio
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Metadata As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA Implements IAME.Metadata
        Get
            Return mvarSubAmes(0).Metadata
        End Get
    End Property

    Public ReadOnly Property MyClassName() As String Implements IAME.MyClassName
        Get
            Return Me.ToString()
        End Get
    End Property

    Public ReadOnly Property NumIntensities() As Integer Implements IAME.NumIntensities
        Get
            Return mvarSubAmes(0).NumIntensities
        End Get
    End Property

    Public ReadOnly Property NumMoments() As Integer Implements IAME.NumMoments
        Get
            Return mvarSubAmes(0).NumMoments
        End Get
    End Property

    Public ReadOnly Property NumScenarios() As Integer Implements IAME.NumScenarios
        Get
            Return mvarSubAmes(0).NumScenarios
        End Get
    End Property

    Public ReadOnly Property RandomVariableType() As WELTEZO.RandomFunctions.TipoDistribucion Implements IAME.RandomVariableType
        Get
            Return mvarSubAmes(0).RandomVariableType
        End Get
    End Property

    Public ReadOnly Property ScenarioName(ByVal index As Integer) As String Implements IAME.ScenarioName
        Get
            Return Me.mvarSubAmes(0).ScenarioName(index)
        End Get
    End Property


#End Region

#Region "Métodos Privados"

    ''' <summary>
    ''' AMESSonCompatibles. Determina si dos ames son compatibles
    ''' </summary>
    ''' <param name="ameMaestro"></param>
    ''' <param name="ame2"></param>
    ''' <returns>Devuelve valor lógico</returns>
    ''' <remarks></remarks>
    Private Shared Function AMESSonCompatibles(ByVal ameMaestro As AMENormal, ByVal ame2 As AMENormal) As Boolean
        ' Counts and hazard type are compared first because they need no scenario reads. The
        ' master-delegating properties of this class depend on these rules holding.
        Dim I, J, K As Integer


        ' criterios en orden de disposición probable

        If DirectCast(ameMaestro, AMEGeneral).NumScenarios <> DirectCast(ame2, AMEGeneral).NumScenarios Then Return False
        If DirectCast(ameMaestro, AMEGeneral).NumIntensities <> DirectCast(ame2, AMEGeneral).NumIntensities Then Return False
        If DirectCast(ameMaestro, AMEGeneral).NumMoments <> DirectCast(ame2, AMEGeneral).NumMoments Then Return False

        If DirectCast(ameMaestro, AMEGeneral).HazardType <> DirectCast(ame2, AMEGeneral).HazardType Then Return False
        ' para todos los escenarios
        For I = 1 To DirectCast(ameMaestro, AMEGeneral).NumScenarios()

            ameMaestro.ReadScenario(I)
            ame2.ReadScenario(I)

            ' Frequencies are compared with exact Double equality, so values that differ only by
            ' rounding fail the check.
            If DirectCast(ameMaestro, AMEGeneral).Frequency(I) <> DirectCast(ame2, AMEGeneral).Frequency(I) Then Return False
            If DirectCast(ameMaestro, AMEGeneral).ScenarioName(I) <> DirectCast(ame2, AMEGeneral).ScenarioName(I) Then Return False


            ' para todos los momentos e intensidades
            For J = 1 To DirectCast(ameMaestro, AMEGeneral).NumIntensities
                For K = 1 To DirectCast(ameMaestro, AMEGeneral).NumMoments()
                    ' Containment is required only for sub-grids holding data for this intensity
                    ' and moment; empty ones may lie anywhere.
                    If TieneInfoAME(ame2, J, K) Then


                        Dim cabecera2 As GridHeader = ame2.CurrentScenarioGridHeader(J, K)
                        Dim cabeceraM As GridHeader = ameMaestro.CurrentScenarioGridHeader(J, K)

                        ' verificamos que cabeceraM contenga integramente cabecera 2

                        If cabeceraM.Xlo > cabecera2.Xlo Then Return False
                        If cabeceraM.Xhi < cabecera2.Xhi Then Return False
                        If cabeceraM.Ylo > cabecera2.Ylo Then Return False
                        If cabeceraM.Yhi < cabecera2.Yhi Then Return False

                        ' no hace falta comparar el zlo o zhi, unos almacenan la media (Zhi) y otros la desviación (Zlo)

                    End If
                Next K
            Next J
        Next I
        Return True
    End Function

    Private Function NumSubAmes() As Integer
        If mvarSubAmes Is Nothing Then Return 0
        ' Returns the highest index, not the count. With a master and two secondaries this is 2,
        ' so "0 To" loops visit every file and "1 To" loops visit only the secondaries. After
        ' Close the array is empty and UBound gives -1, so neither kind of loop runs.
        Return UBound(mvarSubAmes)
    End Function

    Private Shared Function TieneInfoAME(ByVal ame As AMEGeneral, ByVal numIntensity As Integer, ByVal numMoment As Integer) As Boolean
        ' Zhi above zero is the only sign of data used in this class; a grid whose maximum is zero
        ' or negative is treated as absent.
        If ame.CurrentScenarioGridHeader(numIntensity, numMoment).Zhi > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    '''<summary>
    ''' Dibuja. Método privado para pintar un escenario en un bitmap (GraficaWELTEZO)
    ''' </summary>
    '''<remarks></remarks>
    Private Sub Dibuja(ByRef graf As Crisis.Graph2.GraficaWELTEZO, ByVal numScenario As Integer, ByVal numInt As Integer,
                       ByVal numMoment As Integer, ByVal colStruc As Crisis.Graph2.ColorStructure, ByVal blending As Byte)

        Dim i As Integer, j As Integer
        Dim r, g, b As Integer

        Dim coord As Crisis.Geometry.PointType
        coord = New Crisis.Geometry.PointType
        Dim valor As Double
        Dim col As Color
        Dim colBase As Color
        Dim cab As GridHeader
        ' The colour scale always uses the master header's Zlo and Zhi, so sub-grid values are
        ' coloured on the master's scale.
        cab = Me.CurrentScenarioGridHeader(numInt, numMoment)

        ' comprobamos si el bitmap está creado
        If graf.BM Is Nothing Then
            ' A bitmap at the scale's pixel size is created only when none exists, so an existing
            ' bitmap is drawn over.
            graf.BM = New Bitmap(graf.EscalaPixels.Width, graf.EscalaPixels.Height)
        End If

        For i = 0 To graf.EscalaPixels.Width - 1 ' recorremos el bitmap
            For j = 0 To graf.EscalaPixels.Height - 1

                coord.x = graf.PixToLogX(i)
                coord.y = graf.PixToLogY(j)

                valor = Me.GetIntensidad(numScenario, numInt, numMoment, coord, Nothing)

                ' Pixels whose value is NaN keep their existing colour.
                If Not Double.IsNaN(valor) Then
                    col = colStruc.GetColor(valor, cab.Zhi, cab.Zlo)
                    If blending > 0 Then

                        colBase = graf.BM.GetPixel(i, j)

                        ' Integer mix weighted by blending out of 255. Blending 128 with new red
                        ' 200 over base red 100 gives 200*128\255 = 100 plus 100*127\255 = 49, so
                        ' 149. At 0 the new colour simply replaces the pixel, which is what both
                        ' public drawing methods request.
                        r = (CInt(col.R) * blending \ 255 + colBase.R * (255 - blending) \ 255)
                        g = (CInt(col.G) * blending \ 255 + colBase.G * (255 - blending) \ 255)
                        b = (CInt(col.B) * blending \ 255 + colBase.B * (255 - blending) \ 255)


                        col = Color.FromArgb(col.A, r, g, b)

                    End If
                    graf.BM.SetPixel(i, j, col)
                End If
            Next j
        Next i

    End Sub

#End Region

#Region "Eventos públicos"
    Public Event TerminoEscenarioAmenaza(ByVal porcentaje As Double) Implements IAMEGeneral.TerminoEscenarioAmenaza

#End Region

End Class
