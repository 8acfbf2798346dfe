Namespace WELTEZO.RandomFunctions

    ''' <summary> Distribución de la intensidad; se guarda como entero en los ficheros Tortuga </summary>
    Public Enum TipoDistribucion
        Lognormal = 0
        Normal = 1
        Gumbel = 2
    End Enum

    ''' <summary>
    ''' Variable aleatoria dada por su valor central (la media) y su dispersión (la desviación
    ''' típica, en las mismas unidades). Con dispersión nula es determinista.
    ''' </summary>
    Public Class VariableAleatoria
        Public Tipo As TipoDistribucion
        Public Central As Double
        Public Dispersion As Double

        Public Sub New()
        End Sub

        ''' <summary> Probabilidad de que la variable exceda x </summary>
        Public Function ProbEx(ByVal x As Double) As Double
            If Dispersion <= 0 Then Return If(Central > x, 1.0, 0.0)
            Select Case Tipo
                Case TipoDistribucion.Normal
                    Return 1 - PhiNormal((x - Central) / Dispersion)
                Case TipoDistribucion.Gumbel
                    ' Máximos de Gumbel con la media y la desviación dadas
                    Dim beta As Double = Dispersion * Math.Sqrt(6) / Math.PI
                    Dim mu As Double = Central - 0.5772156649 * beta
                    Return 1 - Math.Exp(-Math.Exp(-(x - mu) / beta))
                Case Else
                    If x <= 0 Then Return 1
                    If Central <= 0 Then Return 0
                    Dim sigma2 As Double = Math.Log(1 + (Dispersion / Central) ^ 2)
                    Dim mediaLn As Double = Math.Log(Central) - sigma2 / 2
                    Return 1 - PhiNormal((Math.Log(x) - mediaLn) / Math.Sqrt(sigma2))
            End Select
        End Function

        ''' <summary> Función de distribución normal estándar (Abramowitz y Stegun 7.1.26) </summary>
        Private Shared Function PhiNormal(ByVal z As Double) As Double
            Dim u As Double = Math.Abs(z) / Math.Sqrt(2)
            Dim t As Double = 1 / (1 + 0.3275911 * u)
            Dim erf As Double = 1 - (((((1.061405429 * t - 1.453152027) * t) + 1.421413741) * t - 0.284496736) * t + 0.254829592) * t * Math.Exp(-u * u)
            Return If(z >= 0, (1 + erf) / 2, (1 - erf) / 2)
        End Function
    End Class

End Namespace
