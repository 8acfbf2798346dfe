Imports System.Globalization
Imports System.IO
Imports WELTEZO.Capra

Namespace CAPRAVul

    ''' <summary> Cálculos y exportaciones de funciones de vulnerabilidad </summary>
    Public Class CalcVul

        ''' <summary>
        ''' Exporta una función como texto: la descripción, el tipo de amenaza, la medida de
        ''' intensidad y, para cada curva (física y humana), una línea con su número de puntos seguida
        ''' de una línea "intensidad MDR desviación" por punto, separadas por tabuladores.
        ''' </summary>
        Public Shared Sub WriteFvuTxt(ByVal Item As VulnerabilityItem, ByVal Archivo As String)
            Using SW As New StreamWriter(Archivo, False, New Text.UTF8Encoding(False))
                SW.WriteLine(Item.Description)
                SW.WriteLine("HazardType" & vbTab & Item.HazardType.ToString())
                SW.WriteLine("IntensityMeasure" & vbTab & Item.IntensityMeasure)
                EscribeCurva(SW, "FVFisica", Item.FVFisica)
                EscribeCurva(SW, "FVHumana", Item.FVHumana)
            End Using
        End Sub

        Private Shared Sub EscribeCurva(ByVal SW As StreamWriter, ByVal Nombre As String, ByVal Curva As CurvaVulnerabilidad)
            SW.WriteLine(Nombre & vbTab & Curva.NumPuntos)
            For i As Integer = 1 To Curva.NumPuntos
                SW.WriteLine(String.Join(vbTab, Curva.Intensity(i).ToString("R", CultureInfo.InvariantCulture),
                                         Curva.MDR(i).ToString("R", CultureInfo.InvariantCulture),
                                         Curva.StdDev(i).ToString("R", CultureInfo.InvariantCulture)))
            Next
        End Sub
    End Class

End Namespace
