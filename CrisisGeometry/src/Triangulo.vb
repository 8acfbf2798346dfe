''' <summary> Clase triángulo. Tiene como base una cara triangular con vértices V1 V2 y V3</summary>
<Serializable()> <CLSCompliant(True)> _
Partial Public Class Triangulo
    Private V1, V2, V3 As PointType
    ''' <summary>Constructor de la clase triángulo. Inicializa las variables para que se  nulas</summary>
    Sub New()
        V1 = New PointType()
        V2 = New PointType()
        V3 = New PointType()
    End Sub

    ''' <summary>Devuelve los puntos interiores y de inicio de línea</summary>
    ''' <returns>Devuelve la colección de 3 puntos de V1, V2 y V3</returns>
    Default Public ReadOnly Property Vertice(ByVal Index As Int16) As PointType
        Get
            ' Indices are 1-based. The stored point itself is returned, so changing it changes the
            ' triangle. Other indices give Nothing.
            Select Case Index
                Case 1 : Return V1
                Case 2 : Return V2
                Case 3 : Return V3
                Case Else : Return Nothing
            End Select
        End Get
    End Property

    Public ReadOnly Property Centroide() As PointType
        Get
            Return (V1 + V2 + V3) / 3
        End Get
    End Property
    ''' <summary>Devuelve el area del triangulo</summary>
    ''' <param name="CoordenadasEnGrados">Se toman las coordenadas en grados o en kilómetros</param>
    ''' <remarks>Se utiliza cuando se toman las coordenadas latitud, longitud en grados</remarks>
    ReadOnly Property Area(Optional ByVal CoordenadasEnGrados As Boolean = False) As Single
        Get
            If CoordenadasEnGrados Then
                Dim Tnormalizado As New Triangulo()
                ' In degree mode the vertices become kilometre offsets from V1, so the area is in
                ' square kilometres.
                Tnormalizado.Iguala(Me.KiloNormalizaTriangulo(V1))
                Return ((Tnormalizado.V2 - Tnormalizado.V1) & (Tnormalizado.V3 - Tnormalizado.V1)).Magnitud / 2
            Else
                ' Half the cross-product magnitude, measured in 3D. Example: (0,0,0), (1,0,0) and
                ' (0,1,0) give 0.5.
                Return ((V2 - V1) & (V3 - V1)).Magnitud / 2
            End If
        End Get
    End Property
    ''' <summary>Crea el triangulo a partir de los vertices enviados</summary>
    Public Shared Function LlenaConVertices(ByVal newV1 As PointType, ByVal newV2 As PointType, _
        ByVal newV3 As PointType) As Triangulo
        Dim T As New Triangulo()
        T.V1.IgualaCon(newV1)
        T.V2.IgualaCon(newV2)
        T.V3.IgualaCon(newV3)
        Return T
    End Function

    'Divide en 4 partes iguales el Triángulo.
    Public Function DivideEn4() As Triangulo()
        Dim a, b, c As PointType
        ' Indices run 0 to 4 and index 0 stays Nothing. Ans(2) is the middle triangle, and each
        ' piece has a quarter of the area.
        Dim Ans(4) As Triangulo
        a = New PointType
        b = New PointType
        c = New PointType
        a = (V1 + V2) / 2
        b = (V2 + V3) / 2
        c = (V1 + V3) / 2
        Ans(1) = LlenaConVertices(V1, a, c)
        Ans(2) = LlenaConVertices(a, b, c)
        Ans(3) = LlenaConVertices(a, V2, b)
        Ans(4) = LlenaConVertices(b, V3, c)
        Return Ans
    End Function

    '''<summary>Devuelve la distancia de minimo acercamiento desde el punto dado hasta el 
    ''' triángulo; además trae el punto perteneciente al triángulo que cumple
    ''' con la menor distancia al punto semilla dado</summary>
    ''' <param name="PSitio">Punto semilla</param>
    ''' <param name="Pcloser">Punto del triángulo más cercano al punto semilla</param>
    ''' <returns>Distancia al Sitio</returns>
    ''' <remarks></remarks>
    Public Function MinDistToSite(ByVal PSitio As PointType, ByRef Pcloser As PointType) As Double
        ' Moves to a frame centred on the centroid whose third axis is the triangle's normal, so
        ' the triangle lies in that frame's z = 0 plane.
        Dim Pcentro, p, o, W As PointType
        Dim TH As New Triangulo()
        Dim P1 As PointType
        P1 = New PointType()
        W = New PointType()
        Dim DistToVer As Double
        Dim Trot As Triangulo
        Dim X1, X2, X3 As PointType
        Dim V, Pg As PointType
        Pcentro = New PointType()
        p = New PointType()
        o = New PointType()
        V = New PointType()
        '(1) rota los puntos del triángulo al centro
        TH = SacaVectoresUnitarios() 'Pasa a coordenadas internas del triángulo
        Pcentro = Me.Centroide
        'Pasa el sitio a las coordenadas internas del triángulo
        V = PSitio - Pcentro
        X1 = V1 - Pcentro
        X2 = V2 - Pcentro
        X3 = V3 - Pcentro
        ' Rota el punto V en el sistema generado por TH
        P1 = V.Rota(TH.V1, TH.V2, TH.V3)
        X1 = X1.Rota(TH.V1, TH.V2, TH.V3)
        X2 = X2.Rota(TH.V1, TH.V2, TH.V3)
        X3 = X3.Rota(TH.V1, TH.V2, TH.V3)
        ' When P1 falls inside, dropping its z projects the site onto the triangle's plane.
        Trot = LlenaConVertices(X1, X2, X3)
        'Genera triángulo llenándolo con vértices
        If Trot.InsideTriangulo(P1) Then
            'El punto cayó dentro del triángulo
            Pg = New PointType(P1.x, P1.y, 0)
            'Devuelve las coordenadas internas a las externas
            Pcloser = Pg.AntiRota(TH.V1, TH.V2, TH.V3)
            Pcloser = Pcloser + Pcentro
            Return (Pcloser - PSitio).Magnitud
        Else '-- Se halla el punto mas cercano a los 3 lados
            Dim S1, S2, S3 As Double
            S1 = PSitio.MinDistToSegment(New Segmento(V1, V2), p)
            'Retorna a p el punto mas cercano al PSitio
            S2 = PSitio.MinDistToSegment(New Segmento(V2, V3), o)
            S3 = PSitio.MinDistToSegment(New Segmento(V3, V1), W)
            ' Pcloser must already be a point, because this branch writes into it, while the
            ' inside branch replaces it. Ties favour edge V1–V2, then V2–V3.
            Pcloser.IgualaCon(p) : DistToVer = S1
            If S2 < DistToVer Then Pcloser.IgualaCon(o) : DistToVer = S2
            If S3 < DistToVer Then Pcloser.IgualaCon(W) : DistToVer = S3
        End If
        Return DistToVer
    End Function
    ''' <summary> Produce los tres vectores que definen un sistema de coordenadas normalizados para el triángulo, con
    ''' bases en cada uno de los lados del triángulo generado </summary>
    ''' <returns> Triángulo convertido a coordenadas que forman un sistema canónico</returns>
    ''' <remarks> Pasa el triángulo a puntos internos de la coordenada básica natural del espacio tridimensional
    ''' los dos vectores obtenidos (e1 y e2) se hallan utilizando Productos vectoriales y descomposición del eje
    ''' coordenado en el sistema original del triángulo
    ''' Un primer vector (e1) se toma desde el centroide del triángulo hasta el vértice 2 del triángulo
    ''' El segundo vector (e2) se obtiene del producto vectorial entre el vector normal del sistema al plano
    ''' del triángulo (e3) y el vector definido desde el centro del sistema (centroide) hasta el Vértice 2, 
    ''' coincidente con el primer vector (e1)
    ''' </remarks>
    Public Function SacaVectoresUnitarios() As Triangulo
        ' e1 points from the centroid to V2, e3 is the normal V1Cen × V2Cen, and e2 = e3 × e1 lies
        ' in the plane, giving a right-handed orthonormal frame. Collinear or coincident vertices
        ' give a zero normal and NaN axes.
        Dim S1, a As PointType
        Dim vecNormal, V1Cen, V2Cen As PointType
        Dim e1, e2, e3 As PointType
        S1 = New PointType() : a = New PointType()
        e1 = New PointType(): e2 = New PointType(): e3 = New PointType()
        a.IgualaCon(Me.Centroide) 'el centroide es igual al centro del triángulo
        V1Cen = V1 - a : V2Cen = V2 - a   'Los vectores del centro el triángulo
        S1 = V1Cen & V2Cen  'El primer Vector normal
        vecNormal = S1 & V2Cen  'Vector en el plano del triángulo, perpendicular a V2Cen
        e1 = V2Cen.Normaliza 'Se toma como base para hallar los otros el que va del centro al vértice 2
        e2 = vecNormal.Normaliza  'Segundo eje, en el plano del triángulo
        e3 = S1.Normaliza  'La normal al triángulo se toma como tercer eje de coordenadas
        Return LlenaConVertices(e1, e2, e3)  'El triángulo con los vectores unitarios
    End Function

    Public Function SacaVectoresSegmento() As Triangulo
        Dim A, B, C As PointType
        A = New PointType()
        B = New PointType()
        C = New PointType()
        ' Uses V1 and V2 only; V3 plays no part.
        C = V1 + (V2 - V1) / 2
        A.IgualaCon(V1 - C)
        B.IgualaCon(V2 - C)
        Return LlenaConVertices(A, B, PointType.PuntoNulo)
    End Function

    'Convierte las coordenadas en grados de un triángulo en coordenadas
    'en kilómetros.    
    Public Function KiloNormalizaTriangulo(ByRef P0 As PointType) As Triangulo
        Dim T0 As New Triangulo()
        T0.V1 = V1.KiloNormaliza(P0)
        T0.V2 = V2.KiloNormaliza(P0)
        T0.V3 = V3.KiloNormaliza(P0)
        Return T0
    End Function

    ''' <summary>Copia un triángulo.</summary>
    ''' <param name="T">Triángulo desde el cual se copian los valores</param>
    ''' <remarks>El triángulo resultante es nuevo, independiente del anterior, no comparten
    ''' ni dirección de memoria ni puntero en ninguna variable</remarks>
    Public Sub Iguala(ByVal T As Triangulo)
        V1.IgualaCon(T.V1)
        V2.IgualaCon(T.V2)
        V3.IgualaCon(T.V3)
    End Sub

    'Interpola la coordenada z del plano del triángulo en el punto (x, y)
    Public Function CalculaH(ByVal x As Double, ByVal y As Double) As Double
        ' Height of the plane through the three vertices at (x, y). cv weights V2 and cu weights
        ' V3. Example: V1 = (0,0,0), V2 = (1,0,10) and V3 = (0,1,20) at (0.5, 0.5) give cv = 0.5,
        ' cu = 0.5 and a height of 15.
        Dim X21, X31, Y21, Y31, Z21, z31, X1Y, Y1x, cu, cv As Double

        X21 = V2.x - V1.x
        X31 = V3.x - V1.x
        Y21 = V2.y - V1.y
        Y31 = V3.y - V1.y
        Z21 = V2.z - V1.z
        z31 = V3.z - V1.z
        X1Y = x - V1.x
        Y1x = y - V1.y

        cu = X21 * Y31 - X31 * Y21
        If cu <> 0.0 Then
            cv = (X1Y * Y31 - Y1x * X31) / cu
            cu = (-X1Y * Y21 + Y1x * X21) / cu
            Return V1.z + cv * Z21 + cu * z31
        End If
        ' Returned when the vertices are collinear in x and y, so that no plane over (x, y)
        ' exists.
        Return -1000
    End Function
End Class
