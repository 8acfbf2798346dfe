Imports System.IO

Namespace WELTEZO.Capra

    ''' <summary>
    ''' Lectura y escritura de tablas dBase (.dbf) por OLE DB, con la conexión de una carpeta de
    ''' tablas que usa el programa.
    ''' </summary>
    Friend Class TablasDBF

        ''' <summary>
        ''' Points the connection at the folder that holds the file. The Jet dBASE IV provider
        ''' treats each .dbf in that folder as a table named after its file. The connection comes
        ''' back open, and the caller must close it.
        ''' </summary>
        Private Shared Function Conexion(ByVal Archivo As String) As OleDb.OleDbConnection
            Dim Con As New OleDb.OleDbConnection
            Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""" & Path.GetDirectoryName(Path.GetFullPath(Archivo)) &
                                   """;Extended Properties=dBASE IV;User ID=Admin;Password= "
            Con.Open()
            Return Con
        End Function

        ''' <summary> Todos los registros de la tabla, en su orden </summary>
        Public Shared Function Lee(ByVal Archivo As String) As DataTable
            ' The table name is the file name without its extension, so "C:\datos\edificios.dbf"
            ' is read as [edificios].
            Dim Nombre As String = Path.GetFileNameWithoutExtension(Archivo)
            Dim Con As OleDb.OleDbConnection = Conexion(Archivo)
            Try
                Dim Adaptador As New OleDb.OleDbDataAdapter("SELECT * FROM [" & Nombre & "]", Con)
                Dim Datos As New DataSet
                Adaptador.Fill(Datos, Nombre)
                Return Datos.Tables(0)
            Finally
                ' Closing in Finally releases the connection even when the query or Fill fails.
                Con.Close()
            End Try
        End Function

        ''' <summary> Crea (o reemplaza) la tabla con las columnas numéricas y los renglones dados </summary>
        Public Shared Sub Escribe(ByVal Archivo As String, ByVal Tabla As DataTable)
            Dim Nombre As String = Path.GetFileNameWithoutExtension(Archivo)
            ' Deleting any existing file first keeps CREATE TABLE from meeting a table that
            ' already exists.
            If File.Exists(Archivo) Then File.Delete(Archivo)
            Dim Con As OleDb.OleDbConnection = Conexion(Archivo)
            Try
                Dim Comando As New OleDb.OleDbCommand
                Comando.Connection = Con
                ' Creates the table empty, then adds one float column per DataTable column, in
                ' column order, so the positional INSERT below lines up.
                Comando.CommandText = "CREATE TABLE [" & Nombre & "]"
                Comando.ExecuteNonQuery()
                Dim Marcas As New List(Of String)
                For Each C As DataColumn In Tabla.Columns
                    Comando.CommandText = "ALTER TABLE [" & Nombre & "] ADD [" & C.ColumnName & "] float"
                    Comando.ExecuteNonQuery()
                    Marcas.Add("?")
                Next
                Comando = New OleDb.OleDbCommand
                Comando.Connection = Con
                ' Uses one "?" per column, so three columns give "VALUES (?, ?, ?)". OLE DB binds
                ' these by position, not by name, so Parameters(c) must follow the column order.
                Comando.CommandText = "INSERT INTO [" & Nombre & "] VALUES (" & String.Join(", ", Marcas) & ")"
                For Each C As DataColumn In Tabla.Columns
                    Comando.Parameters.Add(C.ColumnName, OleDb.OleDbType.Double, 0)
                Next
                ' Reuses one command for every row and only resets the parameter values.
                For Each Fila As DataRow In Tabla.Rows
                    For c As Integer = 0 To Tabla.Columns.Count - 1
                        Comando.Parameters(c).Value = Fila(c)
                    Next
                    Comando.ExecuteNonQuery()
                Next
            Finally
                Con.Close()
            End Try
        End Sub
    End Class

End Namespace
