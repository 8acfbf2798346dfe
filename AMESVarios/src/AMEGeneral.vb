Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Namespace Global.WELTEZO.HazardGrid

    ''' <summary>
    ''' Base de los lectores de AME: guarda lo que todos leen (conteos, frecuencias y nombres de los
    ''' escenarios desde 1, metadatos, tipos) y hace lo que no depende del formato del fichero. Los
    ''' cálculos sobre las mallas (mallas completas, límites, mapas de amenaza, dibujo) son los de
    ''' AMEAnidado, hechos sobre este AME solo.
    ''' </summary>
    Public MustInherit Class AMEGeneral
        Implements IAMEGeneral

        ''' <summary>
        ''' The subclass reader fills the counts when it opens a file. AMENormal reads them from the
        ''' file header. Every property below only returns them.
        ''' </summary>
        Protected mvarNumScenarios As Integer
        Protected mvarNumIntensities As Integer
        Protected mvarNumMoments As Integer
        ''' <summary> 0 mientras no se ha leído ningún escenario </summary>
        Protected mvarCurrentScenarioNumber As Integer
        ''' <summary>
        ''' Stays empty until a reader opens a file. AMENormal clears it again on Close.
        ''' </summary>
        Protected mvarFileName As String = ""
        Protected mvarMetaDatos As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        Protected mvarHazardType As TipoAmenaza
        Protected mvarRandomType As WELTEZO.RandomFunctions.TipoDistribucion
        ''' <summary>
        ''' Frequencies and scenario names are indexed from 1, so a scenario number can be used
        ''' directly as the index. AMENormal sizes these arrays to NumScenarios + 1 and leaves slot
        ''' 0 unfilled.
        ''' </summary>
        Protected mvarFrecuencias() As Double
        Protected mvarNombreEscenarios() As String
        Private mvarActive As Boolean
        ''' <summary>
        ''' Created the first time it is needed, then reused by every grid-level method below, so
        ''' one wrapper serves this AME for its whole life.
        ''' </summary>
        Private mvarComoAnidado As AMESVarios.AMEAnidado

        ''' <summary>
        ''' Raised only by relaying the wrapper's own event, as wired in ComoAnidado.
        ''' </summary>
        Public Event TerminoEscenarioAmenaza(ByVal porcentaje As Double) Implements IAMEGeneral.TerminoEscenarioAmenaza

        Public Sub New()
            ' Created here so that readers can fill it while reading a file. AMENormal calls
            ' leerBinario on this object.
            mvarMetaDatos = New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        End Sub

        ''' <summary>
        ''' Each file format supplies these three members. GetOnlyScenarioGridHeader below is built
        ''' from ReadScenario and this indexer.
        ''' </summary>
        Default Public MustOverride ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader Implements IAMEGeneral.CurrentScenarioGridHeader
        Public MustOverride Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer, ByVal NumMoment As Integer, ByVal Posicion As PointType, ByVal Argumentos() As Double) As Double Implements IAMEGeneral.GetIntensidad
        Public MustOverride Sub ReadScenario(ByVal NumScenario As Integer) Implements IAMEGeneral.ReadScenario

        ''' <summary> Este AME visto como un conjunto anidado de un solo fichero </summary>
        Private ReadOnly Property ComoAnidado() As AMESVarios.AMEAnidado
            Get
                ' The handler is attached only when the wrapper is created, so each progress event
                ' reaches listeners once.
                If mvarComoAnidado Is Nothing Then
                    mvarComoAnidado = New AMESVarios.AMEAnidado(Me)
                    ' Progress raised by the wrapper is re-raised as this object's own event, so
                    ' callers subscribe here and never see the wrapper.
                    AddHandler mvarComoAnidado.TerminoEscenarioAmenaza, Sub(p) RaiseEvent TerminoEscenarioAmenaza(p)
                End If
                Return mvarComoAnidado
            End Get
        End Property

        Public Overridable Function GetOnlyScenarioGridHeader(ByVal numScenario As Integer) As GridHeader Implements IAMEGeneral.GetOnlyScenarioGridHeader
            ' Reading changes the current scenario as a side effect. Later calls to
            ' currentScenarioName and currentScenarioFrequency then refer to numScenario.
            ReadScenario(numScenario)
            ' Returns only the header for intensity 1, moment 1.
            Return CurrentScenarioGridHeader(1, 1)
        End Function

        Public Property Active() As Boolean Implements IAMEGeneral.Active
            Get
                Return mvarActive
            End Get
            Set(ByVal value As Boolean)
                mvarActive = value
            End Set
        End Property

        ''' <summary> Rectángulo que cubren las mallas de la intensidad 1, momento 1, en todos los escenarios </summary>
        Public Overridable ReadOnly Property BoundsXY() As BoundingBox Implements IAMEGeneral.BoundsXY
            Get
                ' Goes through the overridable GetBoundsXYZ, so a subclass that overrides it also
                ' changes BoundsXY.
                Return GetBoundsXYZ(1, 1).ToBoundingBox()
            End Get
        End Property

        Public Overridable Function GetBoundsXYZ(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader Implements IAMEGeneral.GetBoundsXYZ
            ' The wrapper does the work on this single AME, as do the four methods that follow.
            Return ComoAnidado.GetBoundsXYZ(NumIntensity, NumMoment)
        End Function

        Public Overridable Sub GetIntensityGrid(ByRef Grid(,) As Double, ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) Implements IAMEGeneral.GetIntensityGrid
            ComoAnidado.GetIntensityGrid(Grid, numScenario, numIntensity, numMoment)
        End Sub

        Public Overridable Function GetIntensityGRN(ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) As ModGRN Implements IAMEGeneral.GetIntensityGRN
            Return ComoAnidado.GetIntensityGRN(numScenario, numIntensity, numMoment)
        End Function

        Public Function ComputeHazardMaps(ByVal ComputationGrid As Crisis.GeneralClasses.Clases.MallaCalculo, ByVal NumIntensity As Integer, ByVal ReturnPeriod() As Double,
                                          ByVal NumIntensityPoints As Integer, ByVal Zini As Double, ByVal Zfin As Double,
                                          ByVal SiteEffects() As WELTEZO.SiteEffects.MallaEfectosSitioSismo) As ModGRN() Implements IAMEGeneral.ComputeHazardMaps
            Return ComoAnidado.ComputeHazardMaps(ComputationGrid, NumIntensity, ReturnPeriod, NumIntensityPoints, Zini, Zfin, SiteEffects)
        End Function

        Public Sub DrawBitMap(ByRef grafWELTEZO As Crisis.Graph2.GraficaWELTEZO, ByVal numEscenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer, ByVal ce As Crisis.Graph2.ColorStructure) Implements IAMEGeneral.DrawBitMap
            ComoAnidado.DrawBitMap(grafWELTEZO, numEscenario, numIntensity, numMoment, ce)
        End Sub

        Public Function DrawPureBitMap(ByVal width As Integer, ByVal height As Integer, ByVal zoom As BoundingBox, ByVal numEscenario As Integer, ByVal numIntensity As Integer,
                                       ByVal numMoment As Integer, ByVal ce As Crisis.Graph2.ColorStructure) As Bitmap Implements IAMEGeneral.DrawPureBitMap
            Return ComoAnidado.DrawPureBitMap(width, height, zoom, numEscenario, numIntensity, numMoment, ce)
        End Function

        Public ReadOnly Property currentScenarioFrequency() As Double Implements IAMEGeneral.currentScenarioFrequency
            Get
                ' Before any scenario has been read, the index is 0. In AMENormal that is the
                ' unfilled slot, so the result is 0.
                Return mvarFrecuencias(mvarCurrentScenarioNumber)
            End Get
        End Property

        Public ReadOnly Property currentScenarioName() As String Implements IAMEGeneral.currentScenarioName
            Get
                Return mvarNombreEscenarios(mvarCurrentScenarioNumber)
            End Get
        End Property

        Public ReadOnly Property CurrentScenarioNumber() As Integer Implements IAMEGeneral.CurrentScenarioNumber
            Get
                Return mvarCurrentScenarioNumber
            End Get
        End Property

        Public Sub DisplayMetadata() Implements IAMEGeneral.DisplayMetadata
            ' Shows a modal box titled with the file name, which blocks the calling thread until
            ' it is closed.
            MsgBox(mvarMetaDatos.ToString(), MsgBoxStyle.Information, FileName)
        End Sub

        Public ReadOnly Property FileName() As String Implements IAMEGeneral.FileName
            Get
                Return mvarFileName
            End Get
        End Property

        Public ReadOnly Property Frequency(ByVal index As Integer) As Double Implements IAMEGeneral.Frequency
            Get
                ' index is 1-based. A value above NumScenarios throws IndexOutOfRangeException.
                Return mvarFrecuencias(index)
            End Get
        End Property

        Public ReadOnly Property HazardType() As TipoAmenaza Implements IAMEGeneral.HazardType
            Get
                Return mvarHazardType
            End Get
        End Property

        Public ReadOnly Property Metadata() As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA Implements IAMEGeneral.Metadata
            Get
                Return mvarMetaDatos
            End Get
        End Property

        ''' <summary> Nombre completo de la clase; los ficheros binarios empiezan con él </summary>
        Public ReadOnly Property MyClassName() As String Implements IAMEGeneral.MyClassName
            Get
                ' Unless a subclass overrides ToString, this gives the full type name. AMEFactory
                ' reads that name back from a binary file to pick which reader class to create.
                Return Me.ToString()
            End Get
        End Property

        Public ReadOnly Property NumIntensities() As Integer Implements IAMEGeneral.NumIntensities
            Get
                Return mvarNumIntensities
            End Get
        End Property

        Public ReadOnly Property NumMoments() As Integer Implements IAMEGeneral.NumMoments
            Get
                Return mvarNumMoments
            End Get
        End Property

        Public ReadOnly Property NumScenarios() As Integer Implements IAMEGeneral.NumScenarios
            Get
                Return mvarNumScenarios
            End Get
        End Property

        Public ReadOnly Property RandomVariableType() As WELTEZO.RandomFunctions.TipoDistribucion Implements IAMEGeneral.RandomVariableType
            Get
                Return mvarRandomType
            End Get
        End Property

        Public ReadOnly Property ScenarioName(ByVal index As Integer) As String Implements IAMEGeneral.ScenarioName
            Get
                ' Same indexing as Frequency: index 1 is the first scenario.
                Return mvarNombreEscenarios(index)
            End Get
        End Property
    End Class

End Namespace
