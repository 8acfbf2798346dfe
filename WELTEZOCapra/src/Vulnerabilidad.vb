Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq
Imports WELTEZO.HazardGrid

Namespace WELTEZO.Capra

    ''' <summary> Tipo de medida de intensidad con la que se lee una función de vulnerabilidad </summary>
    Public Enum TipoIntensidad
        Otra = 0
        Aceleracion = 1
        Velocidad = 2
        Desplazamiento = 3
        Profundidad = 4
        Espesor = 5
        Presion = 6
    End Enum

    ''' <summary> Unidad de la intensidad de una función de vulnerabilidad </summary>
    Public Enum TipoUnidad
        Otra = 0
        gal = 1
        g = 2
        cm_s = 3
        m_s = 4
        km_h = 5
        cm = 6
        m = 7
        kPa = 8
        kg_m2 = 9
    End Enum

    ''' <summary> Método con el que se obtuvo una curva de vulnerabilidad </summary>
    Public Enum TipoMetodoVul
        Otro = 0
        Analitico = 1
        Empirico = 2
        Experimental = 3
        Opinion = 4
    End Enum

    ''' <summary> Parámetros de una componente (física o humana) de la función </summary>
    Public Class ParametrosVulnerabilidad
        Public Property Method As TipoMetodoVul = TipoMetodoVul.Otro
    End Class

    ''' <summary> Metadatos de una función de vulnerabilidad </summary>
    Public Class MetaDatosVulnerabilidad
        Public Property Creator As String = ""
        Public Property CreationDate As DateTime = DateTime.Now
        Public Property IntensityType As TipoIntensidad = TipoIntensidad.Otra
        Public Property IntensityUnits As TipoUnidad = TipoUnidad.Otra
        Public Property PhysicalParameters As New ParametrosVulnerabilidad
        Public Property HumanParameters As New ParametrosVulnerabilidad
    End Class

    ''' <summary>
    ''' Una curva de vulnerabilidad: puntos (intensidad, MDR, desviación estándar del MDR), del 1 a
    ''' NumPuntos, con intensidades crecientes. Entre puntos se interpola linealmente; fuera de la
    ''' curva se toma el punto extremo.
    ''' </summary>
    Public Class CurvaVulnerabilidad
        Private mvarX() As Single = {0}
        Private mvarMDR() As Single = {0}
        Private mvarSD() As Single = {0}

        Public ReadOnly Property NumPuntos As Integer
            Get
                Return mvarX.Length - 1
            End Get
        End Property

        Public ReadOnly Property Intensity(ByVal i As Integer) As Single
            Get
                Return mvarX(i)
            End Get
        End Property

        Public ReadOnly Property MDR(ByVal i As Integer) As Single
            Get
                Return mvarMDR(i)
            End Get
        End Property

        Public ReadOnly Property StdDev(ByVal i As Integer) As Single
            Get
                Return mvarSD(i)
            End Get
        End Property

        Public ReadOnly Property Xmax As Single
            Get
                Return mvarX(NumPuntos)
            End Get
        End Property

        Public ReadOnly Property Xmin As Single
            Get
                Return mvarX(1)
            End Get
        End Property

        ''' <summary> Media y varianza más media al cuadrado del daño para una intensidad fija </summary>
        Friend Sub Evalua(ByVal x As Double, ByRef Media As Double, ByRef Cuadrado As Double)
            Dim n As Integer = NumPuntos
            Dim k As Integer
            Dim m, s As Double
            If n = 0 Then
                Media = 0 : Cuadrado = 0
                Return
            End If
            If x <= mvarX(1) Then
                m = mvarMDR(1) : s = mvarSD(1)
            ElseIf x >= mvarX(n) Then
                m = mvarMDR(n) : s = mvarSD(n)
            Else
                k = 1
                While mvarX(k + 1) < x
                    k += 1
                End While
                Dim f As Double = (x - mvarX(k)) / (mvarX(k + 1) - mvarX(k))
                m = mvarMDR(k) + f * (mvarMDR(k + 1) - mvarMDR(k))
                s = mvarSD(k) + f * (mvarSD(k + 1) - mvarSD(k))
            End If
            Media = m
            Cuadrado = s * s + m * m
        End Sub

        Friend Sub XmlLee(ByVal Nodo As XElement)
            Dim Puntos As New List(Of XElement)
            If Nodo IsNot Nothing Then Puntos.AddRange(Nodo.Elements("Punto"))
            ReDim mvarX(Puntos.Count)
            ReDim mvarMDR(Puntos.Count)
            ReDim mvarSD(Puntos.Count)
            For i As Integer = 1 To Puntos.Count
                mvarX(i) = LeeSingle(Puntos(i - 1).Attribute("Intensity"))
                mvarMDR(i) = LeeSingle(Puntos(i - 1).Attribute("MDR"))
                mvarSD(i) = LeeSingle(Puntos(i - 1).Attribute("StdDev"))
            Next
        End Sub

        Friend Function XmlEscribe(ByVal Nombre As String) As XElement
            Dim Nodo As New XElement(Nombre)
            For i As Integer = 1 To NumPuntos
                Nodo.Add(New XElement("Punto",
                                      New XAttribute("Intensity", mvarX(i).ToString("R", CultureInfo.InvariantCulture)),
                                      New XAttribute("MDR", mvarMDR(i).ToString("R", CultureInfo.InvariantCulture)),
                                      New XAttribute("StdDev", mvarSD(i).ToString("R", CultureInfo.InvariantCulture))))
            Next
            Return Nodo
        End Function

        Private Shared Function LeeSingle(ByVal A As XAttribute) As Single
            If A Is Nothing Then Return 0
            Return Single.Parse(A.Value, CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>
    ''' Una función de vulnerabilidad (archivo .fvu): curva física (daño a los bienes) y humana (daño a
    ''' los ocupantes) contra la intensidad número IntensityMeasure de la amenaza HazardType.
    ''' </summary>
    Public Class VulnerabilityItem
        Public Property FileName As String = ""
        Public Property Description As String = ""
        Public Property HazardType As TipoAmenaza
        ''' <summary> Número (desde 1) de la intensidad de la amenaza con la que se lee la curva </summary>
        Public Property IntensityMeasure As Integer = 1
        Public Property FVFisica As New CurvaVulnerabilidad
        Public Property FVHumana As New CurvaVulnerabilidad
        Public Property MetaData As New MetaDatosVulnerabilidad

        Public Sub New()
        End Sub

        ''' <summary> Lee un archivo .fvu </summary>
        Public Shared Function LeeFVU(ByVal Archivo As String) As VulnerabilityItem
            Dim Doc As XDocument
            Try
                Doc = XDocument.Load(Archivo)
            Catch ex As Xml.XmlException
                Throw New InvalidDataException("No es una función de vulnerabilidad: el archivo no es XML", ex)
            End Try
            Dim Item As VulnerabilityItem = DesdeXml(Doc.Root)
            Item.FileName = Archivo
            Return Item
        End Function

        ''' <summary> Escribe la función en un archivo .fvu </summary>
        Public Sub ExportToXml(ByVal Archivo As String)
            Dim Doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), AXml())
            Doc.Save(Archivo)
        End Sub

        Friend Shared Function DesdeXml(ByVal Raiz As XElement) As VulnerabilityItem
            Dim Item As New VulnerabilityItem
            If Raiz.Name.LocalName <> "VulnerabilityItem" Then
                Throw New InvalidDataException("No es una función de vulnerabilidad: <" & Raiz.Name.LocalName & ">")
            End If
            Item.Description = Texto(Raiz.Element("Description"))
            Item.HazardType = LeeEnum(Of TipoAmenaza)(Raiz.Element("HazardType"), Item.HazardType)
            If Raiz.Element("IntensityMeasure") IsNot Nothing Then Item.IntensityMeasure = CInt(Raiz.Element("IntensityMeasure").Value)
            Dim Meta As XElement = Raiz.Element("MetaData")
            If Meta IsNot Nothing Then
                Item.MetaData.Creator = Texto(Meta.Element("Creator"))
                If Meta.Element("CreationDate") IsNot Nothing Then
                    Item.MetaData.CreationDate = DateTime.Parse(Meta.Element("CreationDate").Value, CultureInfo.InvariantCulture)
                End If
                Item.MetaData.IntensityType = LeeEnum(Of TipoIntensidad)(Meta.Element("IntensityType"), TipoIntensidad.Otra)
                Item.MetaData.IntensityUnits = LeeEnum(Of TipoUnidad)(Meta.Element("IntensityUnits"), TipoUnidad.Otra)
                Item.MetaData.PhysicalParameters.Method = LeeEnum(Of TipoMetodoVul)(Meta.Element("PhysicalMethod"), TipoMetodoVul.Otro)
                Item.MetaData.HumanParameters.Method = LeeEnum(Of TipoMetodoVul)(Meta.Element("HumanMethod"), TipoMetodoVul.Otro)
            End If
            Item.FVFisica.XmlLee(Raiz.Element("FVFisica"))
            Item.FVHumana.XmlLee(Raiz.Element("FVHumana"))
            Return Item
        End Function

        Friend Function AXml() As XElement
            Return New XElement("VulnerabilityItem",
                New XElement("Description", Description),
                New XElement("HazardType", HazardType.ToString()),
                New XElement("IntensityMeasure", IntensityMeasure),
                New XElement("MetaData",
                    New XElement("Creator", MetaData.Creator),
                    New XElement("CreationDate", MetaData.CreationDate.ToString("s", CultureInfo.InvariantCulture)),
                    New XElement("IntensityType", MetaData.IntensityType.ToString()),
                    New XElement("IntensityUnits", MetaData.IntensityUnits.ToString()),
                    New XElement("PhysicalMethod", MetaData.PhysicalParameters.Method.ToString()),
                    New XElement("HumanMethod", MetaData.HumanParameters.Method.ToString())),
                FVFisica.XmlEscribe("FVFisica"),
                FVHumana.XmlEscribe("FVHumana"))
        End Function

        Private Shared Function Texto(ByVal E As XElement) As String
            If E Is Nothing Then Return ""
            Return E.Value
        End Function

        Private Shared Function LeeEnum(Of T As Structure)(ByVal E As XElement, ByVal Omision As T) As T
            If E Is Nothing OrElse E.Value.Trim() = "" Then Return Omision
            Return CType([Enum].Parse(GetType(T), E.Value.Trim(), True), T)
        End Function
    End Class

    ''' <summary>
    ''' Biblioteca de funciones de vulnerabilidad (archivo .DAT): una lista de claves, cada una con
    ''' el archivo .fvu de su función.
    ''' </summary>
    Public Class VulnerabilidadCAPRA
        Private mvarClaves As New List(Of String)
        Private mvarElementos As New Dictionary(Of String, VulnerabilityItem)(StringComparer.OrdinalIgnoreCase)
        Private mvarTipo As TipoAmenaza
        Private mvarTipoLeido As Boolean

        Public Sub New()
        End Sub

        Public ReadOnly Property NumTipos As Integer
            Get
                Return mvarClaves.Count
            End Get
        End Property

        Public ReadOnly Property Claves(ByVal i As Integer) As String
            Get
                Return mvarClaves(i)
            End Get
        End Property

        ''' <summary> Tipo de amenaza de la biblioteca: el que guarda el archivo, o el de su primera función </summary>
        Public ReadOnly Property HazardType As TipoAmenaza
            Get
                If Not mvarTipoLeido Then
                    For Each Clave As String In mvarClaves
                        If mvarElementos(Clave) IsNot Nothing Then Return mvarElementos(Clave).HazardType
                    Next
                End If
                Return mvarTipo
            End Get
        End Property

        ''' <summary> La función de la clave, o Nothing si no está o su archivo no se pudo leer </summary>
        Public Function GetElemento(ByVal Clave As String) As VulnerabilityItem
            Dim Item As VulnerabilityItem = Nothing
            If Clave Is Nothing Then Return Nothing
            mvarElementos.TryGetValue(Clave.Trim(), Item)
            Return Item
        End Function

        Public Sub AddVulnerabilityElement(ByVal Clave As String, ByVal Item As VulnerabilityItem)
            Clave = Clave.Trim()
            If Not mvarElementos.ContainsKey(Clave) Then mvarClaves.Add(Clave)
            mvarElementos(Clave) = Item
        End Sub

        ''' <summary>
        ''' Lee una biblioteca. Las rutas relativas se toman desde la carpeta de la biblioteca. Una
        ''' función cuyo archivo falta o no se puede leer queda con su clave y sin función.
        ''' </summary>
        Public Sub Lee(ByVal Archivo As String)
            Dim Raiz As XElement = XDocument.Load(Archivo).Root
            Dim Carpeta As String = Path.GetDirectoryName(Path.GetFullPath(Archivo))
            If Raiz.Name.LocalName <> "VulnerabilidadCAPRA" Then
                Throw New InvalidDataException("No es una biblioteca de funciones de vulnerabilidad: <" & Raiz.Name.LocalName & ">")
            End If
            mvarClaves.Clear()
            mvarElementos.Clear()
            mvarTipoLeido = Raiz.Attribute("HazardType") IsNot Nothing
            If mvarTipoLeido Then mvarTipo = CType([Enum].Parse(GetType(TipoAmenaza), Raiz.Attribute("HazardType").Value, True), TipoAmenaza)
            For Each E As XElement In Raiz.Elements("Elemento")
                Dim Ruta As String = E.Attribute("Archivo").Value.Replace("\"c, Path.DirectorySeparatorChar)
                If Not Path.IsPathRooted(Ruta) Then Ruta = Path.Combine(Carpeta, Ruta)
                Dim Item As VulnerabilityItem = Nothing
                Try
                    Item = VulnerabilityItem.LeeFVU(Ruta)
                Catch ex As Exception
                    Item = Nothing
                End Try
                AddVulnerabilityElement(E.Attribute("Clave").Value, Item)
            Next
        End Sub

        ''' <summary>
        ''' Escribe la biblioteca. Con RutasRelativas, los archivos que están en la carpeta de la
        ''' biblioteca (o debajo) se guardan relativos a ella.
        ''' </summary>
        Public Sub ExportToXml(ByVal Archivo As String, ByVal RutasRelativas As Boolean)
            Dim Carpeta As String = Path.GetDirectoryName(Path.GetFullPath(Archivo)) & Path.DirectorySeparatorChar
            Dim Raiz As New XElement("VulnerabilidadCAPRA", New XAttribute("HazardType", HazardType.ToString()))
            For Each Clave As String In mvarClaves
                Dim Ruta As String = ""
                If mvarElementos(Clave) IsNot Nothing Then Ruta = mvarElementos(Clave).FileName
                If RutasRelativas AndAlso Ruta <> "" AndAlso Path.GetFullPath(Ruta).StartsWith(Carpeta, StringComparison.OrdinalIgnoreCase) Then
                    Ruta = Path.GetFullPath(Ruta).Substring(Carpeta.Length)
                End If
                Raiz.Add(New XElement("Elemento", New XAttribute("Clave", Clave), New XAttribute("Archivo", Ruta)))
            Next
            Dim Doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), Raiz)
            Doc.Save(Archivo)
        End Sub
    End Class

End Namespace
