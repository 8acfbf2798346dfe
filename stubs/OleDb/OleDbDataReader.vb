'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): a forward-only reader over the rows a SELECT returned.
'-------------------------------------------------------------------
Namespace OleDb

  ''' <summary>
  ''' Unlike the real OleDbDataReader, this stub does not implement IDisposable and has no Dispose,
  ''' so it cannot be used in a Using block.
  ''' </summary>
  Public Class OleDbDataReader

    Private ReadOnly Lector As DataTableReader

    Friend Sub New(ByVal Resultado As DataTable)
      Lector = Resultado.CreateDataReader()
    End Sub

    Public Function Read() As Boolean
      Return Lector.Read()
    End Function

    Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
      Get
        Return Lector.GetValue(ordinal)
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As Object
      Get
        Return Lector.GetValue(Lector.GetOrdinal(name))
      End Get
    End Property

    Public ReadOnly Property FieldCount() As Integer
      Get
        Return Lector.FieldCount
      End Get
    End Property

    Public Function GetName(ByVal ordinal As Integer) As String
      Return Lector.GetName(ordinal)
    End Function

    Public Function GetFieldType(ByVal ordinal As Integer) As Type
      Return Lector.GetFieldType(ordinal)
    End Function

    Public Function GetValue(ByVal ordinal As Integer) As Object
      Return Lector.GetValue(ordinal)
    End Function

    Public Sub Close()
      Lector.Close()
    End Sub

  End Class

End Namespace
