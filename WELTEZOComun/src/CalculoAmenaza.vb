Imports Crisis.Geometry

Namespace Crisis.GeneralClasses.Clases

    ''' <summary>
    ''' Malla de cálculo: Nlo x Nla nodos (desde 1) entre las longitudes Loi..Lof y las latitudes Lai..Laf.
    ''' </summary>
    Public Class MallaCalculo
        Public Nlo As Integer
        Public Nla As Integer
        Public Loi As Double
        Public Lof As Double
        Public Lai As Double
        Public Laf As Double

        Public Function LongLat(ByVal i As Integer, ByVal j As Integer) As PointType
            Dim dLo As Double = If(Nlo > 1, (Lof - Loi) / (Nlo - 1), 0)
            Dim dLa As Double = If(Nla > 1, (Laf - Lai) / (Nla - 1), 0)
            Return New PointType(Loi + (i - 1) * dLo, Lai + (j - 1) * dLa, 0)
        End Function
    End Class

End Namespace

Namespace WELTEZO.SiteEffects

    ''' <summary>
    ''' Efectos de sitio sísmicos de una zona rectangular: para cada intensidad (ordenada espectral)
    ''' una tabla de factores de amplificación según la intensidad en roca.
    ''' </summary>
    Public Class MallaEfectosSitioSismo
        Public Zona As BoundingBox
        ''' <summary> Intensidades en roca de la tabla, crecientes, desde 1 </summary>
        Public Niveles() As Double
        ''' <summary> Factores(numIntensidad, k): amplificación al nivel k </summary>
        Public Factores(,) As Double

        Public Function ContainsSite(ByVal p As PointType) As Boolean
            Return p.x >= Zona.Xmin And p.x <= Zona.Xmax And p.y >= Zona.Ymin And p.y <= Zona.Ymax
        End Function

        ''' <summary>
        ''' Factor de amplificación en el sitio p para la intensidad en roca dada de la ordenada
        ''' NumIntensidad, interpolado en la tabla (constante fuera de ella). La tabla es la misma en
        ''' toda la zona; Referencia es el índice de la primera fila de la tabla que se usa (0: todas).
        ''' </summary>
        Public Function getFTInterLevel(ByVal p As PointType, ByVal Referencia As Integer, ByVal Intensidad As Double, ByVal NumIntensidad As Integer) As Double
            Dim n As Integer = UBound(Niveles)
            Dim k As Integer = Math.Max(Referencia, 1)
            If Intensidad <= Niveles(k) Then Return Factores(NumIntensidad, k)
            If Intensidad >= Niveles(n) Then Return Factores(NumIntensidad, n)
            Do While Niveles(k + 1) < Intensidad
                k += 1
            Loop
            Dim f As Double = (Intensidad - Niveles(k)) / (Niveles(k + 1) - Niveles(k))
            Return Factores(NumIntensidad, k) + f * (Factores(NumIntensidad, k + 1) - Factores(NumIntensidad, k))
        End Function
    End Class

End Namespace

Namespace Crisis.Attenuation.Attenuation

    ''' <summary>
    ''' Niveles de intensidad 1..NA entre un mínimo y un máximo. NA es común a todas las instancias.
    ''' </summary>
    Public Class Ordenadas
        Private Shared NA As Integer = 20
        Private mvarMinimo As Double
        Private mvarMaximo As Double
        Private mvarLogaritmica As Boolean
        Private mvarUnidades As String

        Public Sub New()
        End Sub

        Public Shared Sub SetNA(ByVal n As Integer)
            NA = n
        End Sub

        ''' <summary> Fija los extremos; Escala 1 reparte los niveles en escala logarítmica, otra en lineal </summary>
        Public Sub Llena(ByVal Minimo As Double, ByVal Maximo As Double, ByVal Escala As Integer, ByVal Unidades As String)
            mvarMinimo = Minimo : mvarMaximo = Maximo
            mvarLogaritmica = (Escala = 1)
            mvarUnidades = Unidades
        End Sub

        Public Function IntensityLevel(ByVal k As Integer) As Double
            Dim f As Double = If(NA > 1, (k - 1) / (NA - 1), 0)
            If mvarLogaritmica Then Return Math.Exp(Math.Log(mvarMinimo) + f * (Math.Log(mvarMaximo) - Math.Log(mvarMinimo)))
            Return mvarMinimo + f * (mvarMaximo - mvarMinimo)
        End Function
    End Class

End Namespace

Namespace Crisis.GeneralFunctions

    Public Class Interpolation
        ''' <summary>
        ''' Sobre la curva decreciente Y(X), puntos 1..n, con X en logaritmos, devuelve el antilogaritmo
        ''' de la X en que Y vale Yv (ln Y interpolado linealmente en X). Si Yv supera a Y(1) devuelve 0;
        ''' si no llega a Y(n), Exp(X(n)). Tramo es el índice del tramo hallado; la búsqueda empieza en él.
        ''' </summary>
        Public Shared Function AInterpola(ByVal X() As Double, ByVal Y() As Double, ByVal n As Integer, ByVal Yv As Double, ByRef Tramo As Integer) As Double
            If Yv > Y(1) Then Return 0
            If Yv <= Y(n) Then Return Math.Exp(X(n))
            If Tramo < 1 Or Tramo >= n Then Tramo = 1
            Do While Y(Tramo) < Yv
                Tramo -= 1
            Loop
            Do While Y(Tramo + 1) >= Yv
                Tramo += 1
            Loop
            Dim k As Integer = Tramo
            Dim f As Double
            If Y(k + 1) > 0 Then
                f = (Math.Log(Yv) - Math.Log(Y(k))) / (Math.Log(Y(k + 1)) - Math.Log(Y(k)))
            Else
                f = (Yv - Y(k)) / (Y(k + 1) - Y(k))
            End If
            Return Math.Exp(X(k) + f * (X(k + 1) - X(k)))
        End Function
    End Class

End Namespace
