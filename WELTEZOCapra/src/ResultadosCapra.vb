Imports System.Globalization
Imports WELTEZO.LossFunctions

Namespace WELTEZO.Capra

    ''' <summary>
    ''' Curvas de excedencia de pérdidas de un cálculo: para cada pérdida PerdidaAbscisasFis(i)
    ''' (i = 1..NumPuntosDeCurva, crecientes), su tasa anual de excedencia PerdidaTasasFis(i, k) en
    ''' la temporalidad k (1..NumTemporalidades) y en el conjunto de todas (k = 0). El cálculo
    ''' llena además la curva humana, las primas puras y la tabla de pérdidas por escenario.
    ''' </summary>
    Public Class ResultadosCapra
        Public PerdidaAbscisasFis() As Double
        Public PerdidaTasasFis(,) As Double
        Friend PerdidaAbscisasHum() As Double
        Friend PerdidaTasasHum(,) As Double
        ''' <summary> Pérdida anual esperada (prima pura) por temporalidad; 0 es el conjunto </summary>
        Friend PrimaFis() As Double
        Friend PrimaHum() As Double
        Friend ValorFis As Double
        Friend ValorHum As Double
        Friend Escenarios As New List(Of PerdidaEscenario)

        Private mvarNumPuntos As Integer
        Private mvarNumTemporalidades As Integer

        Public Sub New(ByVal NumPuntos As Integer, ByVal NumTemporalidades As Integer)
            mvarNumPuntos = NumPuntos
            mvarNumTemporalidades = NumTemporalidades
            ReDim PerdidaAbscisasFis(NumPuntos)
            ReDim PerdidaTasasFis(NumPuntos, NumTemporalidades)
            ReDim PerdidaAbscisasHum(NumPuntos)
            ReDim PerdidaTasasHum(NumPuntos, NumTemporalidades)
            ReDim PrimaFis(NumTemporalidades)
            ReDim PrimaHum(NumTemporalidades)
        End Sub

        Public ReadOnly Property NumPuntosDeCurva As Integer
            Get
                Return mvarNumPuntos
            End Get
        End Property

        Public ReadOnly Property NumTemporalidades As Integer
            Get
                Return mvarNumTemporalidades
            End Get
        End Property

        ''' <summary>
        ''' La pérdida cuya tasa anual de excedencia es Nu en la temporalidad dada (0: el conjunto):
        ''' interpolada linealmente en el logaritmo de la tasa entre los puntos de la curva; 0 si Nu
        ''' pasa la tasa del primer punto y la última pérdida si Nu queda bajo la del último.
        ''' </summary>
        Public Function NuABeta(ByVal Nu As Double, ByVal Temporalidad As Integer, ByVal Clase As ClaseDePerdida) As Double
            Dim P() As Double = PerdidaAbscisasFis
            Dim T(,) As Double = PerdidaTasasFis
            If Clase = ClaseDePerdida.Humana Then
                P = PerdidaAbscisasHum
                T = PerdidaTasasHum
            End If
            Dim N As Integer = mvarNumPuntos
            If N = 0 Then Return 0
            If Nu > T(1, Temporalidad) Then Return 0
            For i As Integer = 1 To N - 1
                Dim r0 As Double = T(i, Temporalidad)
                Dim r1 As Double = T(i + 1, Temporalidad)
                If Nu <= r0 And Nu > r1 Then
                    If r1 > 0 And Nu > 0 Then
                        Return P(i) + (P(i + 1) - P(i)) * (Math.Log(r0) - Math.Log(Nu)) / (Math.Log(r0) - Math.Log(r1))
                    Else
                        Return P(i) + (P(i + 1) - P(i)) * (r0 - Nu) / (r0 - r1)
                    End If
                End If
            Next
            Return P(N)
        End Function

        ''' <summary>
        ''' Escribe los resultados junto a Raiz: EEvento las curvas y primas de las dos clases
        ''' (Raiz_Total.res la física, Raiz_Humana.res la humana), Fisica o Humana sólo la suya,
        ''' EScenario la tabla de pérdidas por escenario (Raiz_Escenarios.res). Sin Sobrescribir, un
        ''' archivo que ya existe se deja como está.
        ''' </summary>
        Public Sub EscribeResultados(ByVal Raiz As String, ByVal Modo As ClaseDePerdida, ByVal Sobrescribir As Boolean)
            Select Case Modo
                Case ClaseDePerdida.Fisica
                    EscribeCurva(Raiz & "_Total.res", Sobrescribir, "física", ValorFis, PerdidaAbscisasFis, PerdidaTasasFis, PrimaFis)
                Case ClaseDePerdida.Humana
                    EscribeCurva(Raiz & "_Humana.res", Sobrescribir, "humana", ValorHum, PerdidaAbscisasHum, PerdidaTasasHum, PrimaHum)
                Case ClaseDePerdida.EEvento
                    EscribeCurva(Raiz & "_Total.res", Sobrescribir, "física", ValorFis, PerdidaAbscisasFis, PerdidaTasasFis, PrimaFis)
                    EscribeCurva(Raiz & "_Humana.res", Sobrescribir, "humana", ValorHum, PerdidaAbscisasHum, PerdidaTasasHum, PrimaHum)
                Case ClaseDePerdida.EScenario
                    EscribeEscenarios(Raiz & "_Escenarios.res", Sobrescribir)
            End Select
        End Sub

        Private Sub EscribeCurva(ByVal Archivo As String, ByVal Sobrescribir As Boolean, ByVal Clase As String, ByVal Valor As Double,
                                 ByVal P() As Double, ByVal T(,) As Double, ByVal Prima() As Double)
            If Not Sobrescribir AndAlso IO.File.Exists(Archivo) Then Exit Sub
            Dim NV As Integer = FreeFile()
            Dim Linea As String
            FileOpen(NV, Archivo, OpenMode.Output)
            Try
                PrintLine(NV, "Numero de puntos de la curva:" & mvarNumPuntos)
                PrintLine(NV, "Numero de temporalidades:" & mvarNumTemporalidades)
                PrintLine(NV, "Perdida " & Clase & ", valor expuesto " & Num(Valor))
                PrintLine(NV, "")
                PrintLine(NV, "Curva de pérdidas")
                Linea = "Perdida Tasa_total"
                For k As Integer = 1 To mvarNumTemporalidades
                    Linea &= " Tasa_T" & k
                Next
                PrintLine(NV, Linea)
                For i As Integer = 1 To mvarNumPuntos
                    Linea = Num(P(i)) & " " & Num(T(i, 0))
                    For k As Integer = 1 To mvarNumTemporalidades
                        Linea &= " " & Num(T(i, k))
                    Next
                    PrintLine(NV, Linea)
                Next
                PrintLine(NV, "")
                PrintLine(NV, "Primas")
                For k As Integer = 1 To mvarNumTemporalidades
                    PrintLine(NV, "")
                    PrintLine(NV, "Temporalidad " & k)
                    PrintLine(NV, "Perdida anual esperada: $" & Num(Prima(k)))
                Next
                PrintLine(NV, "")
                PrintLine(NV, "Total")
                PrintLine(NV, "Perdida anual esperada: $" & Num(Prima(0)))
            Finally
                FileClose(NV)
            End Try
        End Sub

        Private Sub EscribeEscenarios(ByVal Archivo As String, ByVal Sobrescribir As Boolean)
            If Not Sobrescribir AndAlso IO.File.Exists(Archivo) Then Exit Sub
            Dim NV As Integer = FreeFile()
            FileOpen(NV, Archivo, OpenMode.Output)
            Try
                PrintLine(NV, "Perdidas por escenario")
                PrintLine(NV, String.Join(vbTab, "Amenaza", "Escenario", "Frecuencia", "Perdida_fisica", "Desv_fisica", "Perdida_humana", "Desv_humana", "Nombre"))
                For Each E As PerdidaEscenario In Escenarios
                    PrintLine(NV, String.Join(vbTab, E.Amenaza, E.Escenario, Num(E.Frecuencia), Num(E.MediaFis), Num(Math.Sqrt(E.VarFis)),
                                              Num(E.MediaHum), Num(Math.Sqrt(E.VarHum)), E.Nombre))
                Next
            Finally
                FileClose(NV)
            End Try
        End Sub

        Private Shared Function Num(ByVal x As Double) As String
            Return x.ToString("R", CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary> Pérdida de la cartera en un escenario de una amenaza: media y varianza </summary>
    Friend Class PerdidaEscenario
        Public Amenaza As Integer
        Public Escenario As Integer
        Public Nombre As String
        Public Frecuencia As Double
        Public MediaFis As Double
        Public VarFis As Double
        Public MediaHum As Double
        Public VarHum As Double
    End Class

End Namespace
