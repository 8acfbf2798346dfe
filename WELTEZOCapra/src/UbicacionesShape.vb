Imports System.IO
Imports Crisis.Geometry

Namespace WELTEZO.Capra

    ''' <summary>
    ''' Ubicación de cada registro del archivo .shp de una capa de exposición, en el orden de sus
    ''' registros: el punto de un registro de tipo punto (1, 11, 21); el centro del rectángulo que
    ''' encierra un registro de tipo multipunto, línea o polígono; Nothing en un registro nulo.
    ''' </summary>
    Friend Class UbicacionesShape

        ''' <summary> Lee las ubicaciones; Avance recibe el porcentaje leído del archivo </summary>
        Public Shared Function Lee(ByVal Archivo As String, ByVal Avance As Action(Of Double)) As List(Of PointType)
            Dim Lista As New List(Of PointType)
            Using FS As New FileStream(Archivo, FileMode.Open, FileAccess.Read, FileShare.Read), BR As New BinaryReader(FS)
                If FS.Length < 100 OrElse EnteroGrande(BR) <> 9994 Then Throw New InvalidDataException("No es un shapefile: " & Archivo)
                FS.Position = 100
                Dim Ultimo As Integer = -1
                While FS.Position + 8 <= FS.Length
                    EnteroGrande(BR)
                    Dim Largo As Long = 2L * EnteroGrande(BR)
                    Dim Inicio As Long = FS.Position
                    Dim Tipo As Integer = If(Largo >= 4, BR.ReadInt32(), 0)
                    Select Case Tipo
                        Case 0
                            Lista.Add(Nothing)
                        Case 1, 11, 21
                            Lista.Add(New PointType(BR.ReadDouble(), BR.ReadDouble(), 0))
                        Case 3, 5, 8, 13, 15, 18, 23, 25, 28, 31
                            Dim Xmin As Double = BR.ReadDouble(), Ymin As Double = BR.ReadDouble()
                            Dim Xmax As Double = BR.ReadDouble(), Ymax As Double = BR.ReadDouble()
                            Lista.Add(New PointType((Xmin + Xmax) / 2, (Ymin + Ymax) / 2, 0))
                        Case Else
                            Throw New InvalidDataException("Tipo de figura desconocido " & Tipo & " en " & Archivo)
                    End Select
                    FS.Position = Inicio + Largo
                    If Avance IsNot Nothing Then
                        Dim Por As Integer = CInt(Math.Floor(100.0 * FS.Position / FS.Length))
                        If Por <> Ultimo And Por < 100 Then Avance(Por)
                        Ultimo = Por
                    End If
                End While
            End Using
            If Avance IsNot Nothing Then Avance(100)
            Return Lista
        End Function

        Private Shared Function EnteroGrande(ByVal BR As BinaryReader) As Integer
            Dim B() As Byte = BR.ReadBytes(4)
            Return (CInt(B(0)) << 24) Or (CInt(B(1)) << 16) Or (CInt(B(2)) << 8) Or CInt(B(3))
        End Function
    End Class

End Namespace
