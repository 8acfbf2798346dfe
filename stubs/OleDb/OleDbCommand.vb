'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): the command, its "?" parameters and their types.
'-------------------------------------------------------------------
Namespace OleDb

  Public Enum OleDbType
    [Integer] = 3
    [Single] = 4
    [Double] = 5
    Currency = 6
    [Date] = 7
    [Decimal] = 14
    VarChar = 200
  End Enum

  Public Class OleDbParameter
    Public Property ParameterName() As String
    Public Property OleDbType() As OleDbType
    Public Property Size() As Integer
    Public Property Value() As Object

    ' The value converted to the parameter's type; text longer than Size is cut.
    Friend Function ValorEnlazado() As Object
      If Value Is Nothing OrElse IsDBNull(Value) Then Return DBNull.Value
      Select Case OleDbType
        Case OleDbType.Integer : Return CInt(Value)
        Case OleDbType.Single : Return CSng(Value)
        Case OleDbType.Double : Return CDbl(Value)
        Case OleDbType.Currency, OleDbType.Decimal : Return CDec(Value)
        Case OleDbType.Date : Return CDate(Value)
        Case Else
          Dim Texto As String = CStr(Value)
          If Size > 0 AndAlso Texto.Length > Size Then Texto = Texto.Substring(0, Size)
          Return Texto
      End Select
    End Function
  End Class

  Public Class OleDbParameterCollection
    Private ReadOnly Lista As New List(Of OleDbParameter)

    Public Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer) As OleDbParameter
      Dim Par As New OleDbParameter With {.ParameterName = parameterName, .OleDbType = oleDbType, .Size = size}
      Lista.Add(Par)
      Return Par
    End Function

    ''' <summary>
    ''' The real OleDbParameterCollection also has an indexer by parameter name, but this stub finds
    ''' parameters only by position.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As OleDbParameter
      Get
        Return Lista(index)
      End Get
    End Property

    Friend Function Valores() As List(Of Object)
      Return Lista.ConvertAll(Function(P) P.ValorEnlazado())
    End Function
  End Class

  Public Class OleDbCommand
    Implements IDisposable

    Private ReadOnly Pars As New OleDbParameterCollection

    Public Property Connection() As OleDbConnection
    Public Property CommandText() As String = ""

    Public ReadOnly Property Parameters() As OleDbParameterCollection
      Get
        Return Pars
      End Get
    End Property

    ' Runs the statement: a DataTable for a SELECT, the number of records for the rest.
    Friend Function Ejecutar(ByVal Metodo As String) As Object
      If Connection Is Nothing Then Throw New InvalidOperationException(Metodo & ": Connection property has not been initialized.")
      If Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException(Metodo & " requires an open and available Connection. The connection's current state is closed.")
      Return ConsultaSQL.Ejecutar(CommandText, Connection.Base, Pars.Valores())
    End Function

    Public Function ExecuteReader() As OleDbDataReader
      Dim Resultado As Object = Ejecutar("ExecuteReader")
      Return New OleDbDataReader(If(TryCast(Resultado, DataTable), New DataTable))
    End Function

    Public Function ExecuteNonQuery() As Integer
      Dim Resultado As Object = Ejecutar("ExecuteNonQuery")
      If TypeOf Resultado Is DataTable Then Return -1
      Return CInt(Resultado)
    End Function

    ' Statements are read when they run; this only checks that they can.
    Public Sub Prepare()
      If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then Throw New InvalidOperationException("Prepare requires an open and available Connection.")
    End Sub

    ' Statements run to their end before returning, so there is nothing to cancel.
    Public Sub Cancel()
    End Sub

    ''' <summary>
    ''' This Dispose does nothing, while the real OleDbCommand releases the resources it holds.
    ''' Neither one closes the connection.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

  End Class

End Namespace
