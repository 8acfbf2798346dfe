''' <summary> Clase punto</summary>
<Serializable()> <CLSCompliant(True)> _
Public Class PointType
    ''' <summary> Coordenada X</summary>
    Public x As Double
    ''' <summary> Coordenada Y</summary>
    Public y As Double
    ''' <summary> Coordenada Z</summary>
    Public z As Double
    ''' <summary> Constructor de la clase punto. Crea un punto en el origen de coordenadas</summary>
    Sub New()
        x = 0 : y = 0 : z = 0
    End Sub
    ''' <summary> Constructor de la clase punto. Crea un punto en las coordenadas definidas</summary>
    Sub New(ByVal xx As Double, ByVal yy As Double, ByVal zz As Double)
        x = xx : y = yy : z = zz
    End Sub
    ''' <summary>Constructor de la clase punto. Crea un punto copia del objeto recibido</summary>
    Sub New(ByVal newPunto As PointType)
        ' Copies the coordinates, so the new point shares no instance with newPunto.
        Me.IgualaCon(newPunto)
    End Sub
    ''' <summary> Crea un punto en el origen del sistema de coordenadas </summary>
    ''' <returns>Punto con coordenadas nulas</returns>
    Public Shared Function PuntoNulo() As PointType
        Return New PointType(0, 0, 0)
    End Function
    ''' <summary> Operador sobrecargado para sumar puntos </summary>
    ''' <param name="P1">Primer sumando</param>
    ''' <param name="P2">Segundo sumando</param>
    ''' <returns>Punto cuyas coordenadas son la suma de las coordenadas de los puntos sumandos</returns>
    Public Shared Operator +(ByVal P1 As PointType, ByVal P2 As PointType) As PointType
        Dim P3 As New PointType
        P3.x = P1.x + P2.x
        P3.y = P1.y + P2.y
        P3.z = P1.z + P2.z
        Return P3
    End Operator
    ''' <summary> Operador sobrecargado para restar puntos </summary>
    ''' <param name="P1">Termino mayor</param>
    ''' <param name="P2">Termino menor</param>
    ''' <returns>Punto cuyas coordenadas son la diferencia de las coordenadas de los puntos</returns>
    Public Shared Operator -(ByVal P1 As PointType, ByVal P2 As PointType) As PointType
        Dim P3 As New PointType
        P3.x = P1.x - P2.x
        P3.y = P1.y - P2.y
        P3.z = P1.z - P2.z
        Return P3
    End Operator
    ''' <summary> Operador sobrecargado para multiplicar puntos por escalares </summary>
    ''' <param name="P">punto factor</param>
    ''' <param name="u">valor factor</param>
    ''' <returns>Punto multiplicado por un escalar</returns>
    Public Shared Operator *(ByVal P As PointType, ByVal u As Double) As PointType
        Dim P3 As New PointType
        P3.x = P.x * u
        P3.y = P.y * u
        P3.z = P.z * u
        Return P3
    End Operator
    ''' <summary> Operador sobrecargado para dividir puntos por escalares </summary>
    ''' <param name="P">punto dividendo</param>
    ''' <param name="u">valor divisor</param>
    ''' <returns>Punto dividido por un escalar</returns>
    Public Shared Operator /(ByVal P As PointType, ByVal u As Single) As PointType
        ' The divisor is Single; a zero divisor gives infinite or NaN coordinates rather than an
        ' exception.
        Dim P3 As New PointType
        P3.x = P.x / u
        P3.y = P.y / u
        P3.z = P.z / u
        Return P3
    End Operator
    ''' <summary> Operador sobrecargado que suministra el producto vectorial de dos puntos.</summary>
    Public Shared Operator &(ByVal P1 As PointType, ByVal P2 As PointType) As PointType
        ' Cross product. Order matters: P2 & P1 is the negation of P1 & P2.
        Dim P3 As New PointType
        P3.x = (P1.y * P2.z) - (P1.z * P2.y)
        P3.y = -((P1.x * P2.z) - (P1.z * P2.x))
        P3.z = (P1.x * P2.y) - (P1.y * P2.x)
        Return P3
    End Operator
    ''' <summary> Operador sobrecargado para comparar las coordenadas de dos puntos </summary>
    ''' <param name="P1">primer término por comparar</param>
    ''' <param name="P2">segundo término por comparar</param>
    ''' <returns>Verdad si las coordenadas son iguales, Falso en caso contrario</returns>
    Public Shared Operator =(ByVal P1 As PointType, ByVal P2 As PointType) As Boolean
        ' Exact comparison with no tolerance. Both operands must be non-Nothing, since their
        ' fields are read directly.
        If P1.x = P2.x And P1.y = P2.y And P1.z = P2.z Then Return True Else Return False
    End Operator
    ''' <summary> Operador sobrecargado para comparar las coordenadas de dos puntos </summary>
    ''' <param name="P1">primer término por comparar</param>
    ''' <param name="P2">segundo término por comparar</param>
    ''' <returns>Verdad si al menos una de las coordenadas  no son iguales, Falso en caso dado contrario</returns>
    Public Shared Operator <>(ByVal P1 As PointType, ByVal P2 As PointType) As Boolean
        If P1.x <> P2.x Or P1.y <> P2.y Or P1.z <> P2.z Then Return True Else Return False
    End Operator

   ''' <summary>
   ''' Returns this point as a signed kilometre offset from P0, with x as longitude and y as
   ''' latitude in degrees. The east-west part is measured along P0's latitude and the north-south
   ''' part along P0's longitude. z is only subtracted, so it must already be in kilometres.
   ''' </summary>
   Public Function KiloNormaliza(ByRef P0 As PointType) As PointType
        'Convierte las coordenadas en grados del punto y el KN0 en kilómetros
        'Necesario para poder compararlos
        Dim P00 As New PointType(x, P0.y, 0)
        Dim PK0 As New PointType(P0.x, y, 0)
        Dim Kx, Ky, Kz As Double
        Kx = Me.DistGeo(P00, P0, 0) * Math.Sign(x - P0.x) 'Hay que tener en cuenta el signo
        ' Example: a point one degree north of P0 gives Ky = 60 × 1.852 = 111.12 km.
        Ky = Me.DistGeo(PK0, P0, 0) * Math.Sign(y - P0.y) 'Hay que tener en cuenta el signo
        Kz = z - P0.z
        Return New PointType(Kx, Ky, Kz)
    End Function
    ''' <summary>
    ''' Inverts KiloNormaliza by iteration. Me holds kilometre offsets and PBase the origin in
    ''' degrees; the result is the position in degrees whose offset from PBase lies within errorr km
    ''' of Me.
    ''' </summary>
    Public Function DesKiloNormaliza(ByVal PBase As PointType) As PointType
        'Convierte las coordenadas en kilómetros del punto a coordenadas en grados
        'Necesario para poder compararlos
        Dim Pres, PRes2 As New PointType
        Dim dist As Single
        Dim errorr As Double
        Dim anx, any, Kx, Ky As Double
        Dim i As Integer
        errorr = 0.0005 '0.0005 km
        Pres.z = z + PBase.z
        ' Starting guess in kilometres per degree, close to the 111.12 km of one degree of
        ' latitude.
        Kx = 111 : Ky = 111
        i = 0
        Do
            anx = x / Kx
            any = y / Ky
            Pres.x = PBase.x + anx
            Pres.y = PBase.y + any
            PRes2 = Pres.KiloNormaliza(PBase)
            dist = (Me - PRes2).Magnitud
            If dist < errorr Then Exit Do
            ' Rescales each factor by the ratio of measured to wanted kilometres, so an overshoot
            ' raises the factor and shrinks the next step. A zero component needs no factor,
            ' because its offset is already 0.
            If x <> 0 Then Kx = Kx * PRes2.x / x
            If y <> 0 Then Ky = Ky * PRes2.y / y
            i += 1
            ' The number of passes is not capped; instead the tolerance is loosened by 20% after
            ' every 11 unsuccessful passes.
            If i > 10 Then
                errorr *= 1.2
                i = 0
            End If
        Loop
        Return Pres
    End Function

    ''' <summary>
    ''' Calcula la distancia real entre dos puntos teniendo en cuenta siempre que las coordenadas estan en grados y en profundidad en kilómetros
    ''' </summary>
    ''' <param name="P0">Punto desde el cual calcula la distancia (latitud-km, longitud-grados)</param>
    ''' <param name="P1">Punto hasta el cual calcula la distancia (latitud-km, longitud-grados)</param>
    ''' <param name="H">Distancia en Profundidad, que es la misma diferencia de altura H</param>
    ''' <returns>Distancia geodésica en el globo terráqueo</returns>
    ''' <remarks>Su valor normal es el punto KN0. Coordenadas en grados expresadas en decimales</remarks>
    Function DistGeo(ByRef P0 As PointType, ByRef P1 As PointType, ByRef H As Single) As Single
        ' Spherical distance in kilometres between P0 and P1, with x as longitude and y as
        ' latitude in degrees, combined with H in quadrature. Intermediate values are rounded to
        ' Single.
        Dim A, B, C, D, E, F As Double
        Dim i, J, k, l As Double
        'Constantes de programación
        Const PI As Single = 3.1415927F
        Const ERR As Double = 0.00001
        'Fórmula utilizada para el cálculo:
        '  Punto 1 (lat=f1, long=L1) y punto 2 (lat=f2, long=L2)
        '  Latitud norte positiva y sur negativa; longitud este positiva y oeste negativa
        '  A=(90-f2)*PI/180
        '  D=(90-f1)*PI/180
        '  F=(L1-L2)*PI/180
        '  B=ArcTan(Cos((D-A)/2)/Cos((D+A)/2)/Tan(F/2))
        '  C=ArcTan(Sin((D-A)/2)/Sin((D+A)/2)/Tan(F/2))
        '  El arco entre los puntos es 2*ArcTan(Tan((D-A)/2)*Sin(B)/Sin(C)), en grados;
        '  cada minuto de arco equivale a 1.852 km.

        i = P0.y  'Lat1
        J = P1.y  'Lat2
        k = P0.x  'Long1
        l = P1.x  'Long2
        'Cálculo de distancias en grados
        'Para evitar posible división por cero
        If (i = J) And (k = l) Then
            ' Identical positions would make Tan(F/2) zero and the formula would divide by it.
            DistGeo = Math.Abs(H)
            Exit Function
        End If
        'Para que no salgan idénticos
        If Math.Abs(i - J) < ERR Then i = J + ERR
        If Math.Abs(k - l) < ERR Then k = l + ERR
        A = (90 - J) * PI / 180
        D = (90 - i) * PI / 180
        F = (k - l) * PI / 180
        B = CSng(Math.Atan(Math.Cos((D - A) / 2) / Math.Cos((D + A) / 2) / Math.Tan(F / 2)))
        C = CSng(Math.Atan(Math.Sin((D - A) / 2) / Math.Sin((D + A) / 2) / Math.Tan(F / 2)))
        E = CSng(Math.Tan((D - A) / 2) * Math.Sin(B) / Math.Sin(C))
        E = CSng(Math.Atan(E) * 2 * 180 / PI)
        ' One minute of arc is taken as 1.852 km, so one degree is 111.12 km. The square on the
        ' next line discards any sign of E.
        E = CSng(E * 60 * 1.852)
        'Cálculo de distancias sumándole la diferencia de alturas
        DistGeo = CSng(Math.Sqrt(Math.Pow(E, 2) + Math.Pow(H, 2)))
    End Function

    ''' <summary>Calcula la distancia euklidea del punto hasta el origen de coordenadas</summary>
    ''' <returns>Normal o Magnitud del punto</returns>
    Public Function Magnitud() As Single
        Return CSng(Math.Sqrt(x * x + y * y + z * z))
    End Function

     '''<summary>Distancia en XY</summary>
    Public Function DistanceXY() As Single
        Return CSng(Math.Sqrt(x * x + y * y))
    End Function

    ''' <summary>Rota el punto desde el origen natural hasta el origen representado por la base de vectores</summary>
    Public Function Rota(ByRef e1 As PointType, ByRef e2 As PointType, ByRef e3 As PointType) As PointType
        ' Projects onto e1, e2 and e3. The result gives coordinates in that basis only when the
        ' three vectors are orthonormal.
        Return New PointType(Dot(e1), Dot(e2), Dot(e3))
    End Function

    ''' <summary>Desrota el punto. Trae las coordenadas del punto que estaban descritas en una base cualquiera
    ''' a las coordenadas naturales del espacio de trabajo, donde la base es la canónica</summary>
    Public Function AntiRota(ByRef e1 As PointType, ByRef e2 As PointType, ByRef e3 As PointType) As PointType
        ' Multiplies by the transpose of the basis, which undoes Rota only for an orthonormal
        ' basis.
        Dim S, C, Q As PointType
        S = New PointType(e1.x, e2.x, e3.x)
        C = New PointType(e1.y, e2.y, e3.y)
        Q = New PointType(e1.z, e2.z, e3.z)
        Return New PointType(Me.Dot(S), Me.Dot(C), Me.Dot(Q))
    End Function

    ''' <summary>Devuelve el punto normalizado</summary>
    Function Normaliza() As PointType
        ' A zero-length point gives NaN coordinates.
        Return Me / Magnitud()
    End Function

    ''' <summary>Devuelve el producto escalar por el punto P1</summary>
    Function Dot(ByRef p1 As PointType) As Double
        Return p1.x * x + p1.y * y + p1.z * z
    End Function

    ''' <summary>Va al grano. Si P es el punto te deja el punto con los mismos valores</summary>
    Public Sub IgualaCon(ByRef P As PointType)
        'Este método garantiza la copia objetiva (copia por valor) y no por referencia del punto P
        x = P.x
        y = P.y
        z = P.z
    End Sub
    ''' <summary> Consigue los 3 vectores unitarios que forman la base del espacio tridimensional. El tercer vector es
    ''' el que se utiliza como normal para el ejercicio</summary>
    ''' <returns></returns>
    ''' <remarks> Es un caso especial del triángulo, en donde los tres puntos coinciden en uno solo</remarks>
    Public Function GetUnitVectorsFromNormal() As Triangulo
        ' Builds an orthonormal frame whose third axis is this vector; a zero vector is taken as
        ' +z.
        Dim NnormReal, e1, e2 As PointType
        NnormReal = New PointType(Me)
        If NnormReal.x = 0 And NnormReal.y = 0 And NnormReal.z = 0 Then NnormReal.z = 1
        e1 = New PointType()
        ' e1 is made perpendicular to the normal by solving for its component along a nonzero axis
        ' of the normal. Example: the normal (0,0,1) gives e1 = (1,1,0) and e2 = (-1,1,0).
        If NnormReal.z <> 0 Then
            e1.x = 1 : e1.y = 1 : e1.z = -(e1.x * NnormReal.x + e1.y * NnormReal.y) / NnormReal.z
        ElseIf NnormReal.y <> 0 Then
            e1.x = 1 : e1.z = 1 : e1.y = -(e1.x * NnormReal.x + e1.z * NnormReal.z) / NnormReal.y
        Else
            e1.y = 1 : e1.z = 1 : e1.x = -(e1.y * NnormReal.y + e1.z * NnormReal.z) / NnormReal.x
        End If
        e2 = NnormReal & e1
        Return Triangulo.LlenaConVertices(e1.Normaliza, e2.Normaliza, NnormReal.Normaliza)
    End Function
    ''' <summary> Calcula el area de un elipse, o parte del elipse (un sector) dependiendo de las coordenadas del punto.
    ''' La implementación asume que las coordenadas tienen significado polar, entonces el ángulo respecto al origen que
    ''' tenga el punto, se convierte en un barrido angular que encierra las coordenadas que están dentro de dicho arco
    ''' en coordenadas polares</summary>
    ''' <param name="origin">Punto de origen para la coordenada polar</param>
    ''' <param name="eta"> Relación entre los ejes (Radio Mayor/Radio Menor) </param>
    ''' <param name="angleRad">Angulo de rotación del elipse, en radianes, teniendo en cuenta que 90-angleRad
    ''' es el arranque sobre el que abre la excentricidad respecto al origen natural de coordenadas</param>
    ''' <returns> Area que encierra el elipse desde el origen</returns>
    ''' <remarks></remarks>
    Public Function AreaElipse(origin As PointType, eta As Double, angleRad As Double) As Double
        ' origin is in degrees, and this point becomes a kilometre offset from it. The result is
        ' π·eta·H²·(sin²θ + cos²θ/eta²); with eta = 1 it is πH² whatever the angle.
        Dim p As PointType = KiloNormaliza(origin)
        Dim H As Double            'Altura del triangulo (es lo mismo que el radio del circulo)
        H = p.Magnitud
        If H = 0 Then Return 0
        Dim theta As Double
        theta = Math.Atan2(p.y, p.x) - angleRad 'Angulo desde el arco del elipse hasta el punto dado
        'Se ha parametrizado el elipse para calcular su area a partir del centro hasta un punto dado. Ese punto es el origen
        Return Math.PI * eta * H ^ 2 * (Math.Sin(theta) ^ 2 + (Math.Cos(theta) ^ 2 / eta ^ 2))
    End Function
    ''' <summary> Distancia mínima del punto a un segmento; PCercano recibe el punto del segmento más cercano</summary>
    Public Function MinDistToSegment(ByVal S As Segmento, ByRef PCercano As PointType) As Double
        Return S.MinDistToSite(Me, PCercano)
    End Function
End Class
