Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Namespace WELTEZO.HazardGrid

    ''' <summary>
    ''' Tipo de amenaza de un AME. Se guarda como entero en los ficheros Tortuga.
    ''' Maximum marca los conjuntos de prueba que no son de ninguna amenaza concreta.
    ''' </summary>
    Public Enum TipoAmenaza
        huracan = 0
        volcan = 1
        sismo = 2
        tsunami = 3
        Maximum = 4
    End Enum

    ''' <summary>
    ''' Lo que cada lector de AME hace a su manera: abrir, cerrar y el escenario cargado.
    ''' </summary>
    Public Interface IAMEParticular
        Function OpenRead(ByVal Archivo As String) As Boolean
        Sub Close()
        ReadOnly Property CurrentScenario() As Object
    End Interface

    ''' <summary>
    ''' Acceso común a un AME: escenarios (1..NumScenarios), intensidades (1..NumIntensities) y
    ''' momentos (1..NumMoments; el 1 es la media, el 2 la dispersión).
    ''' </summary>
    Public Interface IAMEGeneral
        Default ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader
        Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer, ByVal NumMoment As Integer, ByVal Posicion As PointType, ByVal Argumentos() As Double) As Double
        Function GetOnlyScenarioGridHeader(ByVal numScenario As Integer) As GridHeader
        Sub ReadScenario(ByVal NumScenario As Integer)
        Property Active() As Boolean
        ReadOnly Property BoundsXY() As BoundingBox
        Function ComputeHazardMaps(ByVal ComputationGrid As Crisis.GeneralClasses.Clases.MallaCalculo,
                                   ByVal NumIntensity As Integer, ByVal ReturnPeriod() As Double,
                                   ByVal NumIntensityPoints As Integer,
                                   ByVal Zini As Double, ByVal Zfin As Double,
                                   ByVal SiteEffects() As WELTEZO.SiteEffects.MallaEfectosSitioSismo) As ModGRN()
        ReadOnly Property currentScenarioFrequency() As Double
        ReadOnly Property currentScenarioName() As String
        ReadOnly Property CurrentScenarioNumber() As Integer
        Sub DisplayMetadata()
        Sub DrawBitMap(ByRef grafWELTEZO As Crisis.Graph2.GraficaWELTEZO, ByVal numEscenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer, ByVal ce As Crisis.Graph2.ColorStructure)
        Function DrawPureBitMap(ByVal width As Integer, ByVal height As Integer, ByVal zoom As BoundingBox, ByVal numEscenario As Integer, ByVal numIntensity As Integer,
                                ByVal numMoment As Integer, ByVal ce As Crisis.Graph2.ColorStructure) As Bitmap
        ReadOnly Property FileName() As String
        ReadOnly Property Frequency(ByVal index As Integer) As Double
        Function GetBoundsXYZ(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader
        Sub GetIntensityGrid(ByRef Grid As Double(,), ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer)
        Function GetIntensityGRN(ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer) As ModGRN
        ReadOnly Property HazardType() As TipoAmenaza
        ReadOnly Property Metadata() As WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        ReadOnly Property MyClassName() As String
        ReadOnly Property NumIntensities() As Integer
        ReadOnly Property NumMoments() As Integer
        ReadOnly Property NumScenarios() As Integer
        ReadOnly Property RandomVariableType() As WELTEZO.RandomFunctions.TipoDistribucion
        ReadOnly Property ScenarioName(ByVal index As Integer) As String
        Event TerminoEscenarioAmenaza(ByVal porcentaje As Double)
    End Interface

    ''' <summary>
    ''' Un AME completo: lo común y lo particular de cada lector.
    ''' </summary>
    Public Interface IAME
        Inherits IAMEGeneral, IAMEParticular
    End Interface

End Namespace
