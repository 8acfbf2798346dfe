'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): the tables behind an open connection.
'  - "Extended Properties=dBASE IV": Data Source is a folder and
'    each .dbf file in it is a table named by its file's root.
'  - Otherwise (Jet OLEDB:Engine Type=5, an "Access" database):
'    Data Source is a container file holding a DataSet written as
'    XML with its schema (DataSet.WriteXml, XmlWriteMode.WriteSchema).
'    The template TmpAcc.tmd is such a file with no tables.
' Tables changed through a connection are written when it closes.
'-------------------------------------------------------------------
Imports System.IO

Namespace OleDb

  Friend Class BaseTablas

    Private Carpeta As String
    Private Archivo As String
    Private Contenedor As DataSet
    Private CambioContenedor As Boolean
    Private ReadOnly Editadas As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)

    Friend Sub New(ByVal CadenaConexion As String)
      Dim Claves As Dictionary(Of String, String) = LeerCadena(CadenaConexion)
      Dim Origen As String = ""
      Dim Extendidas As String = ""
      Claves.TryGetValue("Data Source", Origen)
      Claves.TryGetValue("Extended Properties", Extendidas)
      Origen = Ruta(Origen)
      If Origen = "" Then Throw New InvalidOperationException("The connection string names no Data Source.")
      If If(Extendidas, "").IndexOf("dBASE", StringComparison.OrdinalIgnoreCase) >= 0 Then
        If Not Directory.Exists(Origen) Then Throw New DirectoryNotFoundException("'" & Origen & "' is not a valid path.")
        Carpeta = Origen
      Else
        If Not File.Exists(Origen) Then Throw New FileNotFoundException("Could not find file '" & Origen & "'.", Origen)
        Archivo = Origen
        Contenedor = New DataSet
        Contenedor.ReadXml(Archivo, XmlReadMode.ReadSchema)
      End If
    End Sub

    ' Paths come written for Windows; here "\" becomes the host's separator.
    Friend Shared Function Ruta(ByVal Texto As String) As String
      Texto = If(Texto, "").Trim()
      If Path.DirectorySeparatorChar <> "\"c Then Texto = Texto.Replace("\"c, Path.DirectorySeparatorChar)
      Return Texto
    End Function

    ' key=value pairs split by ";"; a value may be enclosed in double quotes.
    Private Shared Function LeerCadena(ByVal Cadena As String) As Dictionary(Of String, String)
      Dim Claves As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
      For Each Parte As String In Partes(If(Cadena, ""), ";"c)
        Dim Igual As Integer = Parte.IndexOf("="c)
        If Igual <= 0 Then Continue For
        Dim Valor As String = Parte.Substring(Igual + 1).Trim()
        If Valor.Length >= 2 AndAlso Valor.StartsWith("""") AndAlso Valor.EndsWith("""") Then Valor = Valor.Substring(1, Valor.Length - 2)
        Claves(Parte.Substring(0, Igual).Trim()) = Valor
      Next
      Return Claves
    End Function

    ' Splits on Separador outside double quotes.
    Friend Shared Function Partes(ByVal Texto As String, ByVal Separador As Char) As List(Of String)
      Dim Lista As New List(Of String)
      Dim Inicio As Integer = 0
      Dim Comillas As Boolean = False
      For I As Integer = 0 To Texto.Length - 1
        If Texto(I) = """"c Then Comillas = Not Comillas
        If Texto(I) = Separador And Not Comillas Then
          Lista.Add(Texto.Substring(Inicio, I - Inicio))
          Inicio = I + 1
        End If
      Next
      Lista.Add(Texto.Substring(Inicio))
      Return Lista
    End Function

    ' The .dbf file of a table in a folder, found without regard to case; "" when there is none.
    Friend Shared Function ArchivoTabla(ByVal Dir As String, ByVal Nombre As String) As String
      For Each Arc As String In Directory.GetFiles(Dir)
        If String.Equals(Path.GetFileName(Arc), Nombre & ".dbf", StringComparison.OrdinalIgnoreCase) Then Return Arc
      Next
      Return ""
    End Function

    Private Function Existe(ByVal Nombre As String) As Boolean
      If Contenedor IsNot Nothing Then Return Contenedor.Tables.Contains(Nombre)
      Return Editadas.ContainsKey(Nombre) OrElse ArchivoTabla(Carpeta, Nombre) <> ""
    End Function

    '---------------------------------------------------------
    'Devuelve una tabla. Si Editar, los cambios que se le hagan
    'se guardan al cerrar la conexión.
    '---------------------------------------------------------
    Friend Function Tabla(ByVal Nombre As String, ByVal Editar As Boolean) As DataTable
      If Contenedor IsNot Nothing Then
        If Not Contenedor.Tables.Contains(Nombre) Then Throw New InvalidOperationException("The database engine could not find the object '" & Nombre & "'.")
        If Editar Then CambioContenedor = True
        Return Contenedor.Tables(Nombre)
      End If
      If Editadas.ContainsKey(Nombre) Then Return Editadas(Nombre)
      Dim Arc As String = ArchivoTabla(Carpeta, Nombre)
      If Arc = "" Then Throw New FileNotFoundException("The database engine could not find the object '" & Nombre & "'.", Path.Combine(Carpeta, Nombre & ".dbf"))
      Dim Leida As DataTable = ArchivoDBF.Leer(Arc, Nombre)
      If Editar Then Editadas(Nombre) = Leida
      Return Leida
    End Function

    Friend Sub Agregar(ByVal Nombre As String, ByVal Nueva As DataTable)
      If Existe(Nombre) Then Throw New InvalidOperationException("Table '" & Nombre & "' already exists.")
      Nueva.TableName = Nombre
      If Contenedor IsNot Nothing Then
        Contenedor.Tables.Add(Nueva)
        CambioContenedor = True
      Else
        Editadas(Nombre) = Nueva
      End If
    End Sub

    Friend Sub Guardar()
      If Contenedor IsNot Nothing Then
        If CambioContenedor Then Contenedor.WriteXml(Archivo, XmlWriteMode.WriteSchema)
        CambioContenedor = False
        Return
      End If
      For Each Par As KeyValuePair(Of String, DataTable) In Editadas
        Dim Arc As String = ArchivoTabla(Carpeta, Par.Key)
        If Arc = "" Then Arc = Path.Combine(Carpeta, Par.Key & ".dbf")
        ArchivoDBF.Escribir(Arc, Par.Value)
      Next
      Editadas.Clear()
    End Sub

  End Class

End Namespace
