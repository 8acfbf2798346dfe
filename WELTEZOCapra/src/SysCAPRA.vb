Imports Microsoft.VisualBasic.ApplicationServices

Namespace SystemCAPRA

    ''' <summary>
    ''' Pruebas de sistema antes de trabajar: que la carpeta del programa exista y que cada archivo
    ''' de exposición de un cálculo exista y se pueda leer.
    ''' </summary>
    Public Class SysCAPRA
        Private Shared mvarPrueba As Boolean = True

        ''' <summary> Al arrancar: la carpeta del programa existe </summary>
        Public Shared Function SystemTest(ByVal Aplicacion As ApplicationBase) As Boolean
            mvarPrueba = IO.Directory.Exists(Aplicacion.Info.DirectoryPath)
            Return mvarPrueba
        End Function

        ''' <summary> El archivo existe y se puede abrir para leer </summary>
        Public Shared Function SystemTest(ByVal Archivo As String, ByVal Opcion As Integer) As Boolean
            Try
                Using FS As New IO.FileStream(Archivo, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
                End Using
                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary> El resultado de la prueba del arranque </summary>
        Public Shared Function VerSystemTest() As Boolean
            Return mvarPrueba
        End Function
    End Class

End Namespace
