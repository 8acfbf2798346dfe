''' <summary> Tipo que soporta los segmentos desde el punto Vi hasta el punto Vj</summary>
<Serializable()> <CLSCompliant(True)> _
Public Class Segmento
    Private V1, V2 As PointType
    ''' <summary>Constructor de la clase segmento. Crea un segmento con extremos en el origen de
    ''' coordenadas base</summary>
    Sub New()
        V1 = New PointType()
        V2 = New PointType()
    End Sub
    ''' <summary>Constructor de la clase segmento. Crea el segmento desde el punto V1 hasta el punto V2 </summary>
    ''' <param name="newV1">Punto inicial del segmento</param>
    ''' <param name="newV2">Punto final del segmento</param>
    Sub New(ByVal newV1 As PointType, ByVal newV2 As PointType)
        ' Copies the points, so later changes to newV1 or newV2 do not reach the segment.
        V1 = New PointType(newV1)
        V2 = New PointType(newV2)
    End Sub

     ReadOnly Property Box() As BoundingBox
        Get
            ' Only x and y are used; z never affects the box.
            Return New BoundingBox(Math.Min(V1.x, V2.x), Math.Max(V1.x, V2.x), Math.Min(V1.y, V2.y), Math.Max(V1.y, V2.y))
        End Get
    End Property

    Public Shared Function BoundingBoxesIntersect(S1 As Segmento, S2 As Segmento) As Boolean
        Dim A As BoundingBox = S1.Box
        Dim B As BoundingBox = S2.Box
        Return A.Intersects(B)
    End Function

    ''' <summary>Devuelve los puntos interiores y de inicio de línea</summary>
    ''' <returns>Devuelve la colección de puntos {V1,V2}</returns>
   Default ReadOnly Property Vertice(ByVal Index As Int16) As PointType
        Get
            ' Indices are 1-based. The stored point itself is returned, so changing it changes the
            ' segment. Any other index gives Nothing.
            Select Case Index
                Case 1 : Return V1
                Case 2 : Return V2
                Case Else : Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>Devuelve la longitud del segmento</summary>
    ReadOnly Property Length(Optional ByVal distanciaEnGrados As Boolean = False) As Single
        Get
            ' V1 is expressed as a kilometre offset from V2. The length therefore includes the z
            ' difference, and its east-west part is measured along V2's latitude.
            If distanciaEnGrados Then
                Dim A As PointType
                'Cuando se habla en grados es por que las coordenadas de V1
                'y V2 se corresponden a las coordenadas de la Tierra, es decir, tienen
                'lectura en longitud y latitud.
                A = V1.KiloNormaliza(V2)
                Return A.Magnitud()
            Else
                'En 2 dimensiones desconoce las coordenadas de la Tierra.
                Return (V2 - V1).Magnitud
            End If
        End Get
    End Property
    ''' <summary> Fills the necessary information into Segmento </summary>
    ''' <param name="newV1">First segment vertex </param>
    ''' <param name="newV2">Second Segment vertex</param>
    ''' <remarks>Easy to program</remarks>
    Public Sub FillWithVertex(ByVal newV1 As PointType, ByVal newV2 As PointType)
        ' Copies into the existing vertex instances rather than sharing the arguments.
        V1.IgualaCon(newV1)
        V2.IgualaCon(newV2)
    End Sub

    ''' <summary>Consigue los vectores unitarios que forman la base del espacio tridimensional</summary>
    ''' <returns>Triangulo base</returns>
    Public Function SacaVectoresUnitarios() As Triangulo
        Dim A, B, C As PointType
        A = New PointType()
        B = New PointType()
        C = New PointType()
        ' C is the midpoint, and A and B are the half-vectors from it to each end, so B = -A. The
        ' third vertex is the origin.
        C = V1 + (V2 - V1) / 2
        A.IgualaCon(V1 - C)
        B.IgualaCon(V2 - C)
        Return Triangulo.LlenaConVertices(A, B, PointType.PuntoNulo)
    End Function

    ''' <summary> Convierte las coordenadas del segmento a valores nuevos a fin de realizar los cálculos necesarios. 
    ''' </summary>
    ''' <param name="P0">Punto semilla a partir del cual se va a comparar el elemento</param>
    ''' <returns>El segmento con los valores de los puntos que lo componen transformados a Kilometros</returns>
    ''' <remarks> Su valor normal es el punto KN0. Coordenadas en grados expresadas en decimales</remarks>
    Function KiloNormaliza(ByRef P0 As PointType) As Segmento
        Dim S As New Segmento()
        S.V1 = V1.KiloNormaliza(P0)
        S.V2 = V2.KiloNormaliza(P0)
        Return S
    End Function

    ''' <summary>Copia de objeto segment</summary>
    Public Sub Iguala(ByVal S As Segmento)
        V1.IgualaCon(S.V1)
        V2.IgualaCon(S.V2)
    End Sub

    ''' <summary> Calcula la distancia del segmento a un punto dado</summary>
    ''' <param name="P0">Punto hasta el cual se calcula la menor distancia al segmento</param>
    ''' <param name="PCercano">Punto que pertenece al segmento, a una distancia mínima del punto exterior P0</param>
    ''' <returns>distancia mínima del segmento al punto exterior</returns>
    Public Function MinDistToSite(ByVal P0 As PointType, ByRef PCercano As PointType) As Double
        ' R is the projection of P0 - V1 onto the segment, as a fraction of its length. Example:
        ' V1 = (0,0,0), V2 = (2,0,0) and P0 = (1,1,0) give R = 0.5, closest point (1,0,0) and
        ' distance 1.
        Dim A, B As PointType
        Dim AA, BB, CC, R, DistX1, DistX2, Distance As Double
        A = New PointType()
        B = New PointType()
        B = V2 - V1
        A = P0 - V1
        AA = B.Dot(B)
        ' PCercano must already be a point. The zero-length and endpoint branches write into it,
        ' while the interior branch replaces it with a new instance.
        If AA = 0 Then
            ''El primer y último punto son iguales.
            Distance = (P0 - V1).Magnitud
            PCercano.IgualaCon(Me.V1)
        Else
            ''Producto escalar
            BB = B.Dot(A)
            R = BB / AA
            If (R >= 0.0 And R <= 1.0) Then
                ''Se define el punto cercano en el segmento
                PCercano = Me.V1 + B * R
                Distance = (P0 - PCercano).Magnitud
                Return Distance
            Else ''En los extremos del segmento
                CC = (P0 - V1).Magnitud
                DistX1 = CC
                CC = (P0 - V2).Magnitud
                DistX2 = CC
                ' On a tie the closest point is V2.
                If DistX1 < DistX2 Then
                    PCercano.IgualaCon(Me.V1)
                    Distance = DistX1
                Else
                    PCercano.IgualaCon(Me.V2)
                    Distance = DistX2
                End If
            End If
        End If
        Return Distance
    End Function
    ''' <summary>Permite definir si el segmento enviado se cruza con el favorito</summary>
    ''' <param name="S1">Segmento Favorito</param>
    ''' <param name="S2">Segmento buscado que debe cruzarse con el favorito para ser guardado</param>
    ''' <returns>Si se cruzan o no</returns>
    ''' <remarks>
    ''' En la rutina también se comprueban cuando son exactamente iguales los dos segmentos.
    ''' El punto de intersección puede estar fuera del rango de un segmento pero en realidad dentro del rango
    ''' del otro.
    ''' </remarks>
    Public Shared Function TheseSegmentsCross(ByVal S1 As Segmento, S2 As Segmento) As Boolean
        ' Works in x and y only. Touching at an endpoint, or one segment ending on the other, is
        ' not a crossing, because ua and ub must lie strictly inside (0,1). Collinear segments
        ' count as crossing only when their boxes intersect, which is checked first.
        Dim denominator, ua, ub As Double
        Dim A, B, C, D As PointType
        'Se hace antes para salir rapido el programa
        If Not Segmento.BoundingBoxesIntersect(S1, S2) Then Return False
        A = New PointType(S1.V1.x, S1.V1.y, 0)
        B = New PointType(S1.V2.x, S1.V2.y, 0)
        C = New PointType(S2.V1.x, S2.V1.y, 0)
        D = New PointType(S2.V2.x, S2.V2.y, 0)
        denominator = ((D.y - C.y) * (B.x - A.x)) - ((D.x - C.x) * (B.y - A.y))
        ua = ((D.x - C.x) * (A.y - C.y)) - ((D.y - C.y) * (A.x - C.x))
        ub = ((B.x - A.x) * (A.y - C.y)) - ((B.y - A.y) * (A.x - C.x))

        If denominator <> 0 Then
            ua /= denominator
            ub /= denominator
            If (ua > 0 And ua < 1 And ub > 0 And ub < 1) Then
                Return True
            Else
                Return False
            End If
        ElseIf ua <> 0 Or ub <> 0 Then
            Return False ' NOT_CROSS
        Else
            Return True ' CROSS
        End If

        '  De COMPUTER GRAPHICS page 49 DECEMBER 1986
        '  The solution is really simple if you use parametric representation.
        '  Consider two segments given by
        '       P = A + (B - A)ua, Q = C + (D - C)ub.
        '  Solving
        '           x = a + (b-a)ua,  x = c + (d-c)ub,
        '           y = e + (f-e)ua,  y = g + (h-g)ub,
        '  results in
        '           ua = ( (d-c)(e-g)-(h-g)(a-c) ) / denominator,
        '           ub = ( (b-a)(e-g)-(f-e)(a-c) ) / denominator,
        '  where
        '           denominator = (h-g)(b-a)-(d-c)(f-e).
        '  When denominator <> 0,
        '       if ua and ub are in the interval (0,1), the intersection
        '       of the given line segments occurs within both segments,
        '       if ua and ub are not in the interval (0,1), the intersection
        '       occurs within the extension of at least one of the segments.
        '  In the denominator = 0,
        '       if ua and ub are anything except zero, then the lines are parallel,
        '       if ua = 0 and ub = 0, then the lines are coincident. 

    End Function


    'Divide en 4 partes iguales el segmento y le halla 5 puntos divisores.
    Public Shared Function DivideEn4(ByVal seg As Segmento) As Segmento()
        Dim P1, P2, Sumar As PointType, Ans As Segmento()
        Dim a, b, c As PointType
        ' Indices run 0 to 4. Index 0 stays Nothing, and the four quarter segments are at 1 to 4.
        ReDim Ans(4)
        P1 = New PointType(seg.V1)
        P2 = New PointType(seg.V2)
        Sumar = P2 - P1  'La suma
        a = P1 + Sumar * 0.25
        b = P1 + Sumar * 0.5
        c = P1 + Sumar * 0.75
        Ans(1) = New Segmento(P1, a)
        Ans(2) = New Segmento(a, b)
        Ans(3) = New Segmento(b, c)
        Ans(4) = New Segmento(c, P2)
        Return Ans
    End Function

    Public ReadOnly Property Centroide() As PointType
        Get
            Return (V1 + V2) * 0.5
        End Get
    End Property
End Class
