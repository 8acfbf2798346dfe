'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): the connection. See BaseTablas for what a Data Source
' is. Declared in the global namespace OleDb, which the program's
' "OleDb.OleDbConnection" (with Imports System.Data) and
' "Imports OleDb" reach.
'-------------------------------------------------------------------
Namespace OleDb

  Public Class OleDbConnection
    Implements IDisposable

    Private Cadena As String = ""
    Private Estado As ConnectionState = ConnectionState.Closed
    Friend Base As BaseTablas

    Public Property ConnectionString() As String
      Get
        Return Cadena
      End Get
      Set(ByVal Value As String)
        If Estado = ConnectionState.Open Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property while the connection is open.")
        Cadena = If(Value, "")
      End Set
    End Property

    Public ReadOnly Property State() As ConnectionState
      Get
        Return Estado
      End Get
    End Property

    Public Sub Open()
      If Estado = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
      Base = New BaseTablas(Cadena)
      Estado = ConnectionState.Open
    End Sub

    ' Writes the tables changed through this connection.
    Public Sub Close()
      If Estado = ConnectionState.Closed Then Return
      Estado = ConnectionState.Closed
      Dim Abierta As BaseTablas = Base
      Base = Nothing
      Abierta.Guardar()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Close()
    End Sub

  End Class

End Namespace
