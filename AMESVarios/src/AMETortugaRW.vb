' Converts an in-memory AMETortuga scenario set into an XML-serializable shape, and reads or
' writes that shape as a file with XmlSerializer. The constructor copies the counts, hazard type,
' metadata and random-variable type, then builds one EscenarioTortuga per scenario. Each scenario
' holds a flat Malla array with one entry per intensity/moment pair. ImportFromXml and ExportToXml
' round-trip the whole object graph, with EscenarioTortuga and Malla giving the nested element
' layout.
Imports System.Xml.Serialization
Imports System.IO
Imports WELTEZO.MetadatosCAPRA

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
    Serializable(), _
    XmlType(AnonymousType:=True), _
    XmlRoot([Namespace]:="", IsNullable:=False), _
    System.ComponentModel.DesignerCategory("code")> _
Public Class AMETortugaRW
    Public HazardType As Integer
    Public NumIntensities As Integer
    Public NumMoments As Integer
    Public NumScenarios As Integer = 0
    Public RandomType As Integer
    Public VariableType As Integer
    Public METADATOS As New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
    ''' <summary>
    ''' Serialized as an ESCENARIOS wrapper element holding one ESCENARIO child per scenario.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("ESCENARIO", IsNullable:=False)> _
    Public ESCENARIOS() As EscenarioTortuga

    Sub New()

    End Sub

    ''' <summary>
    ''' When absolutePath is False, only the last path segment of each grid file name is stored, so
    ''' the exported file refers to grids by bare name.
    ''' </summary>
    Sub New(ByVal T As AMETortuga, ByVal absolutePath As Boolean)
        Me.NumIntensities = T.NumIntensities
        Me.NumMoments = T.NumMoments
        Me.NumScenarios = T.NumScenarios
        Me.HazardType = T.HazardType
        Me.METADATOS = New WELTEZO.MetadatosCAPRA.MetaDatosCAPRA
        Me.METADATOS = T.Metadata
        Me.RandomType = T.RandomVariableType
        ' When NumScenarios is zero, ReDim to -1 yields an empty array and the loop below does not
        ' run.
        ReDim Me.ESCENARIOS(Me.NumScenarios - 1)
        Dim j As Integer
        ' Scenario-indexed members of T are read with 1-based j, while ESCENARIOS is 0-based; id
        ' keeps the 1-based number.
        For j = 1 To Me.NumScenarios
            Me.ESCENARIOS(j - 1) = New EscenarioTortuga
            Me.ESCENARIOS(j - 1).Frequency = T.Frequency(j)
            Me.ESCENARIOS(j - 1).Name = T.ScenarioName(j)
            Me.ESCENARIOS(j - 1).id = j
            ' Grids are stored intensity-major, so index = (k-1)*NumMoments + (m-1); with 3
            ' moments, intensity 2 and moment 1 land at index 3.
            ReDim Me.ESCENARIOS(j - 1).Malla(Me.NumIntensities * Me.NumMoments - 1)
            Dim cont As Integer = 0
            For k = 1 To Me.NumIntensities
                For m = 1 To Me.NumMoments
                    Me.ESCENARIOS(j - 1).Malla(cont) = New Malla
                    If absolutePath = True Then
                        Me.ESCENARIOS(j - 1).Malla(cont).fileName = T.GridFileName(j, k, m)
                    Else
                        Me.ESCENARIOS(j - 1).Malla(cont).fileName = System.IO.Path.GetFileName(T.GridFileName(j, k, m))
                    End If
                    Me.ESCENARIOS(j - 1).Malla(cont).IDIntensidad = k
                    Me.ESCENARIOS(j - 1).Malla(cont).IDMomento = m
                    cont = cont + 1
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' The reader is closed in Finally even when deserialization fails; a missing file or malformed
    ''' XML still throws to the caller.
    ''' </summary>
    Public Shared Function ImportFromXml(ByVal fileName As String) As AMETortugaRW
        Dim reader As System.IO.StreamReader
        reader = New StreamReader(fileName)
        Try
            Dim serial As XmlSerializer = New XmlSerializer(GetType(AMETortugaRW))
            'getting data from file
            Return DirectCast(serial.Deserialize(reader), AMETortugaRW)
        Finally
            reader.Close()
        End Try
    End Function

    'Export an XmlFile to specified path
    Public Sub ExportToXml(ByVal fileName As String)

        'Initialize XmlSerializer with type of class to be serialized
        Dim serial As XmlSerializer = New XmlSerializer(GetType(AMETortugaRW))
        Dim writer As System.IO.StreamWriter
        'Serialize Class to file with a file stream;
        writer = New StreamWriter(fileName)
        serial.Serialize(writer, Me)
        writer.Close()

    End Sub

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> _
Public Class EscenarioTortuga

    Public Name As String

    Public Frequency As Double

    ''' <summary>
    ''' XmlElement on the array writes Malla elements directly inside each scenario, with no wrapper
    ''' element.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Malla")> _
    Public Malla() As Malla

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public id As Integer
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.1"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)> _
Public Class Malla

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public IDIntensidad As Integer

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public IDMomento As Integer

    ''' <summary>
    ''' XmlText puts the file name as element content, giving elements like &lt;Malla
    ''' IDIntensidad="1" IDMomento="2"&gt;name&lt;/Malla&gt;.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()> _
    Public fileName As String
End Class
