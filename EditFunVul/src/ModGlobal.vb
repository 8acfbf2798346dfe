''' <summary>
''' Variables globales del editor de funciones de vulnerabilidad.
''' </summary>
Module ModGlobal

    ''' <summary> Una curva abierta en el editor </summary>
    Public Class ItemFunVul
        Public Funcion As WELTEZO.Capra.VulnerabilityItem
    End Class

    ' Curvas abiertas
    Public FunVuls() As ItemFunVul = {}
    ' Índice en FunVuls de la curva actual (-1: ninguna)
    Public CurvaEdit As Integer = -1
    ' Archivo de la biblioteca
    Public Archivo As String = ""
    ' True mientras un cuadro de diálogo propio no debe cerrar el menú que lo abrió
    Public NoDeactive As Boolean
    ' Usuario y clave del cuadro frmUserID
    Public UserUser As String = ""
    Public PassUser As String = ""

End Module
