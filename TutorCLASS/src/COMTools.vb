' Stand-in: COMTools registers the program for COM through RegAsm, a Windows host service that
' is not on this host. Here it registers nothing; it only keeps the calls of the program working.
Public Class COMTools
    Implements IDisposable

    Private Propietario As Object

    Sub New(ByVal Owner As Object)
        Propietario = Owner
    End Sub

    ''' <summary> Registro COM de un ensamblado .NET: no hay RegAsm en este equipo, así que no hace nada</summary>
    Public Function RegisterEXE_NET(ByVal Archivo As String, ByVal PrefijoFramework As String, ByVal Ocultar As Boolean, ByVal Esperar As Boolean) As Boolean
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Propietario = Nothing
    End Sub
End Class
