Option Strict On
Option Explicit On

'ROUTINE CIRCUM TAKES THREE POINT LOCATIONS
'AND RETURNS THE POINT EQUIDISTANT (FROM THE THREE OTHER POINTS)
'AS WELL AS THE RADIUS SQUARED

Public Module basFuentes

    ''' <summary>
    ''' Solves the two perpendicular-bisector equations for the circle through the three points.
    ''' When the points are collinear or two coincide, x0, y0 and rsq keep the value -999. A real
    ''' rsq is a sum of squares and can never take that value, and Delaunay tests for it.
    ''' </summary>
    Public Sub Circum(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, _
        ByRef x3 As Double, ByRef y3 As Double, ByRef x0 As Double, ByRef y0 As Double, ByRef rsq As Double)

        Dim YDIFF21 As Double, YDIFF32 As Double, XDIFF32 As Double, XDIFF21 As Double, DET As Double
        Dim XSUM13 As Double, XSUM21 As Double, YSUM32 As Double, YSUM21 As Double, SUMPRD32 As Double, SUMPRD21 As Double

        Const BIG As Double = -999

        x0 = BIG
        y0 = BIG
        rsq = BIG
        XSUM13 = (x1 + x3) / 2
        YSUM32 = (y1 + y3) / 2
        XDIFF32 = x3 - x1
        YDIFF32 = y3 - y1
        XSUM21 = (x1 + x2) / 2
        YSUM21 = (y1 + y2) / 2
        XDIFF21 = x2 - x1
        YDIFF21 = y2 - y1
        ' Cross product of the edges 1→3 and 1→2, which is twice the signed triangle area; it is
        ' exactly zero only for collinear or coincident points.
        DET = XDIFF32 * YDIFF21 - XDIFF21 * YDIFF32

        If DET = 0 Then Exit Sub

        'DET IS NONZERO FOR VALID POINT SET

        SUMPRD32 = YSUM32 * YDIFF32 + XSUM13 * XDIFF32
        SUMPRD21 = YSUM21 * YDIFF21 + XSUM21 * XDIFF21

        'SOLVE SIMULTANEOUS EQNS FOR X0 AND Y0
        'BY VIRTUE OF CONSTRUCTION, SOLUTION
        'IS EQUIDISTANT FROM THREE POINTS

        Dim C As Double, W As Double, Z As Double

        ' Cramer's rule. Example: (0,0), (2,0), (0,2) give DET = -4 and SUMPRD32 = SUMPRD21 = 2,
        ' so x0 = 1, y0 = 1 and rsq = 2.
        W = SUMPRD32 * YDIFF21
        Z = SUMPRD21 * YDIFF32
        x0 = (W - Z) / DET
        C = SUMPRD32 * XDIFF21
        W = SUMPRD21 * XDIFF32
        y0 = -(C - W) / DET

        'CALCULATE THE RADIUS SQUARED--OPTIONAL

        Dim DX1 As Double, DY1 As Double

        DX1 = x1 - x0 : DY1 = y1 - y0
        rsq = DX1 * DX1 + DY1 * DY1

    End Sub

    Friend Sub Delaunay(ByRef N As Integer, ByRef Ixy() As Short, _
        ByRef xy(,) As Double, ByRef J1 As Short, ByRef J2 As Short, _
        ByRef J3 As Short, ByRef Idel As Short)

        'Sub DELAUNAY CHECKS THE CIRCLE THROUGH THE
        'THREE MESH POINTS J1, J2, J3, WHICH ARE IN RIGHT HANDED ORDER AND ARE THE
        'POINT NUMBERS IN THE ARRAYS XY AND IXY.

        'IDEL=1 if no other point lies inside the circle
        'IDEL=3 if another point lies inside the circle
        'IDEL=4 if J1,J2,J3 lie on a line
        'IDEL=5 if J3,J2,J1 in counterclock wise order

        Dim X1 As Double, Y1 As Double, X2 As Double, Y2 As Double
        Dim X3 As Double, Y3 As Double, X0 As Double, Y0 As Double, RSQ As Double
        Dim A As Double, C As Double, D As Double, E As Double
        Dim G As Double, H As Double, I As Double
        Dim J As Integer, K As Integer, DX As Double, DY As Double, RSQTMP As Double
        Dim DXA As Double, DXB As Double, DXC As Double
        Dim DYA As Double, DYB As Double, DYC As Double
        Dim SUM1 As Double, SUM2 As Double, SUM3 As Double


        X1 = xy(1, J1)
        X2 = xy(1, J2)
        X3 = xy(1, J3)
        Y1 = xy(2, J1)
        Y2 = xy(2, J2)
        Y3 = xy(2, J3)

        D = X3 - X2
        E = X1 - X3
        C = X2 - X1
        DXC = X3 + X2
        DXA = X1 + X3
        DXB = X2 + X1
        H = Y3 - Y2
        I = Y1 - Y3
        G = Y2 - Y1
        DYC = Y3 + Y2
        DYA = Y1 + Y3
        DYB = Y2 + Y1
        SUM1 = D * DYC - H * DXC
        SUM2 = E * DYA - I * DXA
        SUM3 = C * DYB - G * DXB
        ' A is the signed area of J1, J2, J3, since SUM1 + SUM2 + SUM3 is minus four times it.
        ' Example: (0,0), (1,0), (0,1) give sums -2, 0, 0, so A = 0.5. Only a positive A goes on
        ' to the circle test.
        A = -(SUM1 + SUM2 + SUM3) / 4

        If A < 0 Then Idel = 5
        If A = 0 Then Idel = 4
        If A > 0 Then Idel = 3

        Circum(X1, Y1, X2, Y2, X3, Y3, X0, Y0, RSQ)

        'DEGENERATE CASES
        If Idel > 3 Then Exit Sub
        If RSQ = -999 Then Exit Sub

        ' Triangle vertices are recognised by their coordinates, so any listed point lying exactly
        ' on one of them is skipped as well. A point exactly on the circle does not count as
        ' inside.
        For J = 1 To N
            ' Ixy holds point numbers that index the second dimension of xy; row 1 is x and row 2
            ' is y.
            K = Ixy(J)
            If xy(1, K) = xy(1, J1) And xy(2, K) = xy(2, J1) Then GoTo Next_J
            If xy(1, K) = xy(1, J2) And xy(2, K) = xy(2, J2) Then GoTo Next_J
            If xy(1, K) = xy(1, J3) And xy(2, K) = xy(2, J3) Then GoTo Next_J
            DX = xy(1, K) - X0
            DY = xy(2, K) - Y0
            RSQTMP = DX * DX + DY * DY
            If RSQTMP < RSQ Then GoTo Inside
            If RSQTMP = RSQ Then Idel = 2
Next_J:
        Next J

        Idel = 1
        Exit Sub

Inside:
        Idel = 3

    End Sub

    '  PROGRAM TO DO DELAUNAY DIVISIONS OF MESH INTO TRIANGLES 'IXY3'
    Public Sub Deldivide(ByRef N As Short, ByRef Ixy() As Short, _
        ByRef xy(,) As Double, ByRef m As Integer, ByRef ixy3(,) As Short)

        '  M is the number of topology triangles found
        '  N is the number of geometry points found
        '  Ixy(J) is a list of point numbers.
        '  Ixy3(L,M) is the list of triangles in which M is the number
        '     of the triangle, and L is 1 to 3 for the 3 vertices, giving
        '     the point numbers taken from the Ixy() array.
        '  The outer perimeter is in Ixy(J) where J = 1 to N where the order of
        '     the points is clockwise.

        Dim J As Integer

        ' Each pass cuts one triangle and shortens the list by one, so N points give N - 2
        ' triangles and ixy3 needs columns 1 to N - 2.
        m = 0 : J = N

        Do While J >= 3
            m += 1
            ' (J) passes a copy, so Delsplit's own decrement of N does not reach J; the loop
            ' decrements J itself.
            Delsplit((J), Ixy, xy, ixy3, m)
            J -= 1
        Loop

    End Sub

    '  PROGRAM TO SEEK DELAUNAY SPLITS
    Friend Sub Delsplit(ByRef N As Integer, ByRef Ixy() As Short, ByRef xy(,) As Double, _
        ByRef ixy3(,) As Short, ByRef Ncol As Integer)

        Dim NI As Short, NJ As Short, NK As Short, Idel As Short
        Dim Ii As Integer, Jj As Integer, Kk As Integer, J As Integer

        ' With three points left, they form the last triangle and the list is emptied.
        If N = 3 Then
            ixy3(1, Ncol) = Ixy(1)
            ixy3(2, Ncol) = Ixy(2)
            ixy3(3, Ncol) = Ixy(3)
            Ixy(1) = 0 : Ixy(2) = 0 : Ixy(3) = 0
            N = 0
            Exit Sub
        Else
            For Jj = 1 To N
                ' Neighbours wrap around the closed perimeter: for Jj = 1 the previous point is N,
                ' and for Jj = N the next point is 1.
                Ii = Jj - 1
                If Ii <= 0 Then Ii += N
                Kk = Jj + 1
                If Kk > N Then Kk -= N
                NI = Ixy(Ii) : NJ = Ixy(Jj) : NK = Ixy(Kk)
                Call Delaunay(N, Ixy, xy, NI, NJ, NK, Idel)

                ' Only the first acceptable vertex is cut per call. Removing entry Jj shifts the
                ' later entries down and zeroes the freed last slot, so Ixy stays packed in 1 to N
                ' - 1.
                If Idel = 1 Or Idel = 2 Then
                    ixy3(1, Ncol) = Ixy(Ii)
                    ixy3(2, Ncol) = Ixy(Jj)
                    ixy3(3, Ncol) = Ixy(Kk)
                    For J = Jj To N - 1
                        Ixy(J) = Ixy(J + 1)
                    Next J
                    Ixy(N) = 0
                    N = N - 1
                    Exit Sub
                End If
            Next Jj

        End If

    End Sub

End Module
