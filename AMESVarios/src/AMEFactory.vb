Namespace Global.WELTEZO.HazardGrid

    ''' <summary>
    ''' Elige el lector de un fichero .AME por su contenido.
    ''' </summary>
    Public Class AMEFactory

        ''' <summary>
        ''' Devuelve el lector, sin abrir, que corresponde al fichero: un XML AMETortugaRW es un
        ''' AMETortuga; un fichero binario que empieza con el nombre de una clase de lector es de esa
        ''' clase; un texto con un título, un número y los nombres de los ficheros es un AMEAnidado;
        ''' cualquier otro, AMENormal.
        ''' </summary>
        Public Shared Function getAME(ByVal Archivo As String) As IAME
            If Not IO.File.Exists(Archivo) Then Return New AMENormal
            Dim inicio(1023) As Byte
            Dim leidos As Integer
            Using fs As New IO.FileStream(Archivo, IO.FileMode.Open, IO.FileAccess.Read)
                leidos = fs.Read(inicio, 0, inicio.Length)
            End Using
            Dim texto As String = Text.Encoding.UTF8.GetString(inicio, 0, leidos)
            If texto.Contains("<AMETortugaRW") Then Return New AMESVarios.AMETortuga

            ' un nombre de clase guardado por BinaryWriter
            Try
                Using br As New IO.BinaryReader(New IO.MemoryStream(inicio, 0, leidos))
                    Dim tipo As Type = GetType(AMEGeneral).Assembly.GetType(br.ReadString())
                    If tipo IsNot Nothing AndAlso GetType(IAME).IsAssignableFrom(tipo) AndAlso Not tipo.IsAbstract Then
                        Return CType(Activator.CreateInstance(tipo), IAME)
                    End If
                End Using
            Catch
            End Try

            ' título, número de ficheros y nombres
            Dim lineas() As String = texto.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            Dim numAMEs As Integer
            If lineas.Length >= 3 AndAlso Integer.TryParse(lineas(1).Trim(), numAMEs) AndAlso numAMEs > 0 Then
                Return New AMESVarios.AMEAnidado
            End If
            Return New AMENormal
        End Function
    End Class

End Namespace
