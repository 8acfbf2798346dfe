Namespace WELTEZO.MetadatosCAPRA

    ''' <summary>
    ''' Metadatos de un estudio. Guarda tal cual los elementos que trae el bloque METADATOS de un
    ''' fichero Tortuga; en los ficheros binarios van como una cadena con ese XML.
    ''' </summary>
    <Serializable()>
    Public Class MetaDatosCAPRA
        <Xml.Serialization.XmlAnyElement()>
        Public Elementos() As Xml.XmlElement = {}

        Public Sub New()
        End Sub

        ''' <summary> El contenido como texto XML (vacío si no hay metadatos) </summary>
        Private Function ComoXml() As String
            Dim sb As New Text.StringBuilder
            If Elementos IsNot Nothing Then
                For Each el As Xml.XmlElement In Elementos
                    sb.Append(el.OuterXml)
                Next
            End If
            Return sb.ToString()
        End Function

        Public Sub escribirBinario(ByVal Writer As IO.BinaryWriter)
            Writer.Write(ComoXml())
        End Sub

        Public Sub leerBinario(ByVal Reader As IO.BinaryReader)
            Dim texto As String = Reader.ReadString()
            Dim doc As New Xml.XmlDocument
            doc.LoadXml("<METADATOS>" & texto & "</METADATOS>")
            Elementos = doc.DocumentElement.ChildNodes.OfType(Of Xml.XmlElement)().ToArray()
        End Sub

        ''' <summary> Copia independiente </summary>
        Public Function SuperClon() As MetaDatosCAPRA
            Dim copia As New MetaDatosCAPRA
            Dim doc As New Xml.XmlDocument
            copia.Elementos = Elementos.Select(Function(el) CType(doc.ImportNode(el, True), Xml.XmlElement)).ToArray()
            Return copia
        End Function

        ''' <summary> Líneas "nombre: valor" para mostrar </summary>
        Public Overrides Function ToString() As String
            Return String.Join(vbCrLf, Elementos.Select(Function(el) el.Name & ": " & el.InnerText))
        End Function
    End Class

End Namespace
