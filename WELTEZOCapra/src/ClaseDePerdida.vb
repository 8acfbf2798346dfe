Namespace WELTEZO.LossFunctions

    ''' <summary>
    ''' Clase de pérdida: Fisica (bienes) y Humana (ocupantes) eligen la curva de resultados;
    ''' EScenario y EEvento eligen qué escribe ResultadosCapra.EscribeResultados (la tabla de
    ''' pérdidas por escenario, o las curvas y primas por temporalidad).
    ''' </summary>
    Public Enum ClaseDePerdida
        Fisica = 0
        Humana = 1
        EScenario = 2
        EEvento = 3
    End Enum

End Namespace
