'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): the data adapter built from a SELECT and a connection.
'-------------------------------------------------------------------
Namespace OleDb

  Public Class OleDbDataAdapter
    Implements IDisposable

    Private ReadOnly Consulta As New OleDbCommand

    Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
      Consulta.CommandText = selectCommandText
      Consulta.Connection = selectConnection
    End Sub

    ' Adds the rows of the SELECT to the table srcTable of the DataSet, making it when missing. A
    ' closed connection is opened for the call and closed again.
    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
      Dim Cerrada As Boolean = Consulta.Connection IsNot Nothing AndAlso Consulta.Connection.State = ConnectionState.Closed
      If Cerrada Then Consulta.Connection.Open()
      Try
        Dim Resultado As DataTable = Consulta.Ejecutar("Fill")
        If dataSet.Tables.Contains(srcTable) Then
          dataSet.Tables(srcTable).Merge(Resultado, True, MissingSchemaAction.Add)
        Else
          Resultado.TableName = srcTable
          dataSet.Tables.Add(Resultado)
        End If
        Return Resultado.Rows.Count
      Finally
        If Cerrada Then Consulta.Connection.Close()
      End Try
    End Function

    ' No insert, update or delete command is ever given to the adapter: a table with no pending
    ' changes writes nothing, and one with changes cannot be written.
    Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
      If Not dataSet.Tables.Contains(srcTable) Then Throw New InvalidOperationException("Update unable to find TableMapping['" & srcTable & "'] or DataTable '" & srcTable & "'.")
      If dataSet.Tables(srcTable).GetChanges() Is Nothing Then Return 0
      Throw New InvalidOperationException("Update requires a valid UpdateCommand when passed DataRow collection with modified rows.")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

  End Class

End Namespace
