Imports Crisis.Geometry
Imports WELTEZO.FileTypes
Imports Crisis.Graph2
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Draws curves and colour-shaded meshes into one Bitmap. Curvas and Mallas are 1-based and slot 0
''' is never filled, so the upper bound of each array is also its count.
''' </summary>
Public Class MiniGRAPH
    'Gráfica
    ' Variables privadas para descripción de las curvas

    Private ColorFondo As Color               'color del fondo
    Private ColorEje As Color
    Private AnchoEje As Integer
    Private FmtX As String                  'formatos para escribir números
    Private FmtY As String
    Private GXlo As Double                     'variables que describen la gráfica previstas a usuario.
    Private GXhi As Double                      'Sólo se usan si el usuario solicitó que no fuera
    Private GNx As Integer                      'autoescala
    Private GYlo As Double
    Private GYhi As Double
    Private GNy As Integer

    Private tituloX As String = "" 'Título eje X
    Private tituloY As String = "" 'Título eje Y
    Private tituloGeneral As String = "" 'Título general
    Private bTituloYvertical As Boolean   'Indica si el tí­tulo del eje Y - que suele ser largo, se escribe sobre el eje (FALSE), o en vertical a su izquierda (TRUE). Por defecto vale TRUE.

    Private Curvas() As Curva 'Matriz de curvas
    Private Mallas() As Malla 'Matriz de mallas

    Private CenteredRemark As String = ""

    ''' <summary>
    ''' Grows the array by one and stores the new curve at index NumCurvas + 1. On the first call
    ''' this is index 1.
    ''' </summary>
    Public Sub AddCurva(ByVal newCurva As Curva)
        Dim naux As Integer = NumCurvas
        ReDim Preserve Curvas(naux + 1)  'Amplía matriz de curvas--> 1+ naux
        Curvas(naux + 1) = New Curva
        Curvas(naux + 1) = newCurva
    End Sub

    Public Sub AddCurva(ByVal newAncho As Integer, ByVal newColor As Color, ByVal newX() As Double, ByVal newY() As Double)
        Dim newCurva As New Curva
        newCurva.Ancho = newAncho
        newCurva.Color = newColor
        newCurva.SetValues(newX, newY, 0)
        Dim naux As Integer = NumCurvas
        ReDim Preserve Curvas(naux + 1)  'Amplía matriz de curvas--> 1+ naux
        Curvas(naux + 1) = New Curva
        Curvas(naux + 1) = newCurva
    End Sub

    Public Sub AddMalla(ByVal grd As Malla)
        Dim naux As Integer = NumMallas
        ReDim Preserve Mallas(naux + 1)  'Amplía matriz de mallas--> 1+ naux
        Mallas(naux + 1) = New Malla
        Mallas(naux + 1) = grd
    End Sub

    Public ReadOnly Property NumMallas() As Integer
        Get
            ' With no grid added the array is Nothing, and the count is 0.
            If Mallas Is Nothing Then
                Return 0
            End If

            Return UBound(Mallas)
        End Get
    End Property

    Public ReadOnly Property NumCurvas() As Integer
        Get
            If Curvas Is Nothing Then
                Return 0
            End If

            Return UBound(Curvas)
        End Get
    End Property


    ''' <summary>
    ''' Scans X of every point of every curve, with points numbered from 1. With no curves this
    ''' returns the 1E+20 start value, and Xhi returns -1E+20.
    ''' </summary>
    Public ReadOnly Property Xlo() As Double
        Get 'Calcula el valor mínimo de las coordenadas x
            Dim d As Double = 1.0E+20

            Dim nc As Integer
            For nc = 1 To NumCurvas
                Dim ncp = Curvas(nc).NumPuntos
                Dim np As Integer
                For np = 1 To ncp
                    d = Math.Min(d, Curvas(nc)(np))
                Next
            Next
            Xlo = d
        End Get
    End Property

    Public ReadOnly Property Ylo() As Double
        Get 'Calcula el valor mínimo de las coordenadas y
            Dim d As Double = 1.0E+20

            Dim nc As Integer
            For nc = 1 To NumCurvas
                Dim ncp = Curvas(nc).NumPuntos
                Dim np As Integer
                For np = 1 To ncp
                    d = Math.Min(d, Curvas(nc).Y(np))
                Next
            Next
            Ylo = d
        End Get
    End Property

    Public ReadOnly Property Xhi() As Double
        Get 'Calcula el valor máximo de las coordenadas x
            Dim d As Double = -1.0E+20

            Dim nc As Integer
            For nc = 1 To NumCurvas
                Dim ncp = Curvas(nc).NumPuntos
                Dim np As Integer
                For np = 1 To ncp
                    d = Math.Max(d, Curvas(nc)(np))
                Next
            Next
            Xhi = d
        End Get
    End Property

    Public ReadOnly Property Yhi() As Double
        Get ' Calcula el valor máximo de las coordenadas y
            Dim d As Double = -1.0E+20

            Dim nc As Integer
            For nc = 1 To NumCurvas
                Dim ncp = Curvas(nc).NumPuntos
                Dim np As Integer
                For np = 1 To ncp
                    d = Math.Max(d, Curvas(nc).Y(np))
                Next
            Next
            Yhi = d
        End Get
    End Property

    ''' <summary>
    ''' Both the curve number and the point number are 1-based. Values out of range throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property X(ByVal numcurva As Integer, ByVal index As Integer) As Double
        Get
            If numcurva < 1 Or numcurva > NumCurvas Then Throw New IndexOutOfRangeException("Se solicita valor para una curva que no existe")
            If index < 1 Or index > Curvas(numcurva).NumPuntos Then Throw New IndexOutOfRangeException("Se solicita valor para un punto que no existe")
            Return Curvas(numcurva)(index)
        End Get
    End Property

    Public ReadOnly Property Y(ByVal numcurva As Integer, ByVal index As Integer) As Double
        Get
            If numcurva < 1 Or numcurva > NumCurvas Then Throw New IndexOutOfRangeException("Se solicita valor para una curva que no existe")
            If index < 1 Or index > Curvas(numcurva).NumPuntos Then Throw New IndexOutOfRangeException("Se solicita valor para un punto que no existe")
            Return Curvas(numcurva).Y(index)
        End Get
    End Property

    Public ReadOnly Property NumPuntos(ByVal numcurva As Integer) As Integer
        Get
            If numcurva < 1 Or numcurva > NumCurvas Then Throw New IndexOutOfRangeException("Se solicita valor para una curva que no existe")
            Return Curvas(numcurva).NumPuntos
        End Get
    End Property

    'Funciones que devuelven los valores de escalas de interes, para saber cuáles y cuántas se han
    'fijado, como puede ocurrir por ejemplo si son o no las mismas en las dos curvas, para determinar
    'si su representación gráfica conjunta es razonable.
    'Tambien para ajustar curvas (con otro programa) entre un conjunto de valores medidos cuyos valores
    'límite extremos no se conocen o no pueden preestablecerse con precisión.

    Public ReadOnly Property titX() As String
        Get
            titX = tituloX
        End Get
    End Property

    Public ReadOnly Property titY() As String
        Get
            titY = tituloY
        End Get
    End Property

    Public ReadOnly Property titGral() As String
        Get
            titGral = tituloGeneral
        End Get
    End Property

    Public ReadOnly Property Curve(ByVal index As Integer) As Curva
        Get
            If index < 1 Or index > NumCurvas Then Throw New IndexOutOfRangeException("At attempt has been made to retrieve an inexistent curve")
            Return Curvas(index)
        End Get
    End Property

    Public ReadOnly Property Remark() As String
        Get
            Remark = CenteredRemark
        End Get
    End Property

    Public Sub setTituloGeneral(ByVal newTit As String)
        tituloGeneral = newTit
    End Sub

    Public Sub setColorFondo(ByVal CFondo As Color)
        ColorFondo = CFondo
    End Sub

    Public Sub setColorEje(ByVal CEje As Color)
        ColorEje = CEje
    End Sub

    Public Sub setAnchoEje(ByVal ancho As Integer)
        AnchoEje = ancho
    End Sub

    Public Sub setFmtX(ByVal fmt As String)
        FmtX = fmt
    End Sub

    Public Sub setFmtY(ByVal fmt As String)
        FmtY = fmt
    End Sub
    Public Sub New(ByVal axisWidth As Integer,
                   ByVal axisColor As Color,
                   ByVal backcolor As Color,
                   ByVal fmtX As String,
                   ByVal fmtY As String, _
                   ByVal titX As String,
                   ByVal titY As String)
        'Constructor de gráficos
        AnchoEje = axisWidth
        ColorEje = axisColor
        ColorFondo = backcolor
        Me.FmtX = fmtX
        Me.FmtY = fmtY
        tituloX = titX
        tituloY = titY
        ' Only the limits get defaults. GNx and GNy stay 0, so a fixed linear scale needs SetScale
        ' before drawing.
        GXlo = 0 : GXhi = 1 : GYlo = 0 : GYhi = 1
        bTituloYvertical = True
    End Sub

    Public Sub New()
        ColorFondo = Color.Beige
        ColorEje = Color.Black
        AnchoEje = 1
        FmtX = "#.#"
        FmtY = "#.#"
        GXlo = 0 : GXhi = 1 : GYlo = 0 : GYhi = 1
        tituloX = "X" : tituloY = "Y"
        bTituloYvertical = True
    End Sub

    ''' <summary>
    ''' Used only by axes drawn without autoscale. A log axis uses the limits but ignores Nx and Ny.
    ''' </summary>
    Public Sub SetScale(ByVal Xmin As Double, ByVal Xmax As Double, ByVal Nx As Integer, _
                        ByVal Ymin As Double, ByVal Ymax As Double, ByVal Ny As Integer)
        'Datos usados si no debe hacer autoescala
        GXlo = Xmin : GXhi = Xmax : GNx = Nx : GYlo = Ymin : GYhi = Ymax : GNy = Ny
    End Sub

    Public Sub setTitutloX(ByVal tit As String)
        tituloX = tit
    End Sub

    Public Sub setTitutloY(ByVal tit As String)
        tituloY = tit
    End Sub

    Public Sub SetRemark(ByVal remark As String)
        CenteredRemark = remark
    End Sub

    Private Function Grafica(ByVal width As Integer, ByVal height As Integer, _
                             ByVal newFont As Font, _
                             ByVal autoscaleX As Boolean, ByVal autoscaleY As Boolean, _
                             ByVal banLogX As Boolean, ByVal banLogY As Boolean) As Bitmap
        Dim Dx As Double
        Dim Dy As Double
        Dim Nx As Integer
        Dim Ny As Integer
        Dim Xlo As Double
        Dim Xhi As Double
        Dim Ylo As Double
        Dim Yhi As Double
        Dim G As Graphics 'Contexto
        Dim FF As StringFormat 'Para escribir los tí­tulos de los ejes
        Dim brush1 As Brush
        Dim PL As New PointF
        Dim pB As New PointF
        Dim Pix As New Rectangle

        Dim L As New RectangleF
        Dim P1p As New Point
        Dim P2p As New Point
        '      Define el lugar del BITMAP donde se situa la gráfica
        Dim newimage As New Bitmap(width, height)
        G = Graphics.FromImage(newimage)  'Asocia contexto al momento. En BITMAP
        G.SmoothingMode = SmoothingMode.AntiAlias

        'Dibuja marco

        G.Clear(ColorFondo)

        'Rectángulo destino de la gráfica expresado en pixels
        'Rectángulo destino de la gráfica expresado en coordenadas lógicas (escala real de los datos).
        '(estará después afinado ligeramente -lastimas- por el ELSE)

        'Calcula rango de valores a representar
        If banLogX Then
            If autoscaleX Then
                ' The locals Xlo..Yhi shadow the properties of the same names, so Me. is needed to
                ' reach the data extremes.
                Xlo = Me.Xlo
                Xhi = Me.Xhi
                LimGrafLog(Xlo, Xhi, Nx, Dx)
                ' Stored back in data units, not exponents, so a later call with fixed log scale
                ' passes them through LimGrafLog again in the same way.
                GXlo = 10 ^ Xlo
                GXhi = 10 ^ Xhi
            Else
                Xlo = GXlo
                Xhi = GXhi
                LimGrafLog(Xlo, Xhi, Nx, Dx)
            End If
        Else
            If autoscaleX Then
                Xlo = Me.Xlo
                Xhi = Me.Xhi
                LimGraf(Xlo, Xhi, Nx, Dx)
                ' Only the limits are written back. GNx keeps whatever SetScale gave it.
                GXlo = Xlo
                GXhi = Xhi
            Else
                Xlo = GXlo
                Xhi = GXhi
                Nx = GNx
                ' GNx must be at least 2, because Nx - 1 is the divisor. For 0..10 with Nx 6, Dx
                ' is 2.
                Dx = (Xhi - Xlo) / (Nx - 1)
            End If
        End If

        If banLogY Then
            If autoscaleY Then
                Ylo = Me.Ylo
                Yhi = Me.Yhi
                LimGrafLog(Ylo, Yhi, Ny, Dy)
                GYlo = 10 ^ Ylo
                GYhi = 10 ^ Yhi
            Else
                Ylo = GYlo
                Yhi = GYhi
                LimGrafLog(Ylo, Yhi, Ny, Dy)
            End If
        Else
            If autoscaleY Then
                Ylo = Me.Ylo
                Yhi = Me.Yhi
                LimGraf(Ylo, Yhi, Ny, Dy)
                GYlo = Ylo
                GYhi = Yhi
            Else
                Ylo = GYlo
                Yhi = GYhi
                ' In a single-line If, both statements after Then are conditional. 5..5 becomes
                ' 4..6, which keeps the logical height from being zero in Escala.
                If Ylo = Yhi Then Yhi = Ylo + 1 : Ylo = Ylo - 1
                Ny = GNy
                Dy = (Yhi - Ylo) / (Ny - 1)
            End If
        End If

        'Prepara escala de los ejes

        ' Consigue el rectángulo que circunscribe al mayor número.
        Dim sizen2 As SizeF = G.MeasureString(Format(If(banLogY, 10 ^ Yhi, Yhi), FmtY), newFont)
        Dim sizen1 As SizeF = G.MeasureString(Format(Xhi, FmtX), newFont)
        Dim sizeTituloX As SizeF = G.MeasureString(tituloX, newFont)
        Dim sizeTituloY As SizeF = G.MeasureString(tituloY, newFont)
        Dim sizeTituloGeneral As SizeF = G.MeasureString(tituloGeneral, newFont)


        'Modificado para controlar margenes.
        Dim bordeSegunOrilla = 20

        Dim bordeIzquierdo As Integer = 0
        Dim bordeMasAncho As Integer = CInt(sizeTituloY.Height) + 1
        Dim bordeMasEstrecho As Integer = CInt(sizen2.Width) + 1
        Dim bordeDerecho As Integer = bordeSegunOrilla
        ' The frame width is what is left after the vertical Y title column, the widest Y number
        ' (measured from Yhi only) and a 20-pixel right margin.
        Dim marcoWidth As Integer = width - bordeIzquierdo - bordeMasAncho - bordeMasEstrecho - bordeDerecho

        Dim bordeSuperior As Integer = 0
        Dim bordeVertical As Integer = CInt(sizeTituloX.Height) + 1
        Dim bordeInferior As Integer = CInt(sizen1.Height) + 1
        ' The band above the frame is at least 20 pixels and always tall enough for the main
        ' title.
        Dim bordeTranquilidad As Integer = CInt(Math.Max(bordeSegunOrilla, sizeTituloGeneral.Height) + 1)
        Dim marcoHeight As Integer = height - bordeSuperior - bordeVertical - bordeInferior - bordeTranquilidad

        '1··································; bordeTranquilidad

        '2____L'altura del marco
        '3··································; bordeVertical

        '4____L'altura del marco
        '5··································; bordeInferior
        'Rectángulo del marco de la gráfica en pixels (imprescindible para el método drawImage)

        P1p.X = bordeIzquierdo + bordeMasAncho + bordeMasEstrecho
        P1p.Y = bordeTranquilidad
        P2p.X = bordeIzquierdo + bordeMasAncho + bordeMasEstrecho + marcoWidth
        P2p.Y = bordeTranquilidad + marcoHeight
        Pix = Rectangle.FromLTRB(P1p.X, P1p.Y, P2p.X, P2p.Y)
        ' Top is Yhi and Bottom is Ylo, so the height is negative and Escala turns the Y axis
        ' upside down for pixel rows. With Pix.Top 20, Pix.Height 200, Yhi 10 and Ylo 0, the value
        ' 0 maps to 20 + (0-10)*200/(-10) = 220, the bottom of the frame.
        L = RectangleF.FromLTRB(Xlo, Yhi, Xhi, Ylo)

        Dim LapizEje As New Pen(ColorEje)
        LapizEje.Width = 1
        ' Dibuja las marcas principales del eje Y
        Dim j As Integer
        For j = 1 To Ny
            Dim y As Double = (j - 1) * Dy + Ylo
            PL = ToPointF(Xlo, y)
            pB = ToPointF(Xhi, y)

            Dim p1 As Point = Escala(PL, Pix, L)
            Dim p2 As Point = Escala(pB, Pix, L)
            G.DrawLine(LapizEje, p1, p2)
        Next j

        ' and X axis
        Dim i As Integer
        For i = 1 To Nx
            Dim x As Double = (i - 1) * Dx + Xlo

            PL = ToPointF(x, Ylo)
            pB = ToPointF(x, Yhi)

            Dim p1 As Point = Escala(PL, Pix, L)
            Dim p2 As Point = Escala(pB, Pix, L)
            G.DrawLine(LapizEje, p1, p2)
        Next i

        'Enumera las Marcas de los ejes

        'Eje X
        Dim Numero As String
        brush1 = Brushes.Black
        For i = 1 To Nx
            Dim x As Double = (i - 1) * Dx + Xlo
            PL = ToPointF(x, Ylo)  'coordenada real de la marca del número en el eje X
            Dim p1 As Point = Escala(PL, Pix, L)  'coordinada de pixels de aquella marca
            Numero = ""
            If banLogX Then
                Numero = Format(10 ^ x, FmtX)
            Else
                Numero = Format(x, FmtX)
            End If

            Dim sizen As SizeF = G.MeasureString(Numero, newFont)
            Dim backx As Single = p1.X - sizen.Width / 2
            Dim backy As Single = bordeTranquilidad + marcoHeight + bordeInferior / 2 - sizen.Height / 2
            G.DrawString(Numero, newFont, brush1, backx, backy)
        Next i

        'Eje Y
        For j = 2 To Ny
            ' The loop starts at 2, so the lowest Y gridline has no number. This leaves the
            ' lower-left corner to the first X number.
            Dim y As Double = (j - 1) * Dy + Ylo
            PL = ToPointF(Xlo, y)
            Dim p1 As Point = Escala(PL, Pix, L)
            Numero = ""
            If banLogY Then
                Numero = Format(10 ^ y, FmtY)
            Else
                Numero = Format(y, FmtY)
            End If

            Dim sizen As SizeF = G.MeasureString(Numero, newFont)
            ' The number's right edge is aligned with the left edge of the frame.
            Dim backx As Single = bordeIzquierdo + bordeMasAncho + bordeMasEstrecho - CInt(sizen.Width)
            Dim backy As Single = p1.Y - (sizen.Height / 2)
            G.DrawString(Numero, newFont, brush1, backx, backy)
        Next j

        'Tí­tulos de los ejes
        Dim sizeTitulo = G.MeasureString(tituloX, newFont)
        Dim startx As Single = (bordeIzquierdo + bordeMasAncho + bordeMasEstrecho) + (marcoWidth / 2 - sizeTitulo.Width / 2)
        Dim starty As Single = bordeTranquilidad + marcoHeight + bordeInferior - 3
        G.DrawString(tituloX, newFont, Brushes.Brown, startx, starty)

        FF = New StringFormat()
        sizeTitulo = G.MeasureString(tituloY, newFont)
        'Define posición vertical de título Y.
        'Si es vertical, es más elemental, pues se sitúa como la horizontal
        FF.FormatFlags = StringFormatFlags.DirectionRightToLeft Or StringFormatFlags.DirectionVertical

        startx = bordeIzquierdo + sizeTitulo.Height
        ' The text is rotated, so its measured width runs vertically, and subtracting half of it
        ' centres the title on the frame height.
        starty = bordeTranquilidad + marcoHeight / 2 - sizeTitulo.Width / 2
        G.DrawString(tituloY, newFont, Brushes.Brown, startx, starty, FF)

        'Título general **************
        sizeTitulo = G.MeasureString(tituloGeneral, newFont)
        'Pone el reloj en el punto P1 del bitmap. El reloj es el Rectangle.
        startx = bordeIzquierdo + bordeMasAncho + bordeMasEstrecho + (marcoWidth / 2 - sizeTitulo.Width / 2)
        starty = 2
        G.DrawString(tituloGeneral, newFont, Brushes.Brown, startx, starty)

        'Dibuja los ejes 
        LapizEje.Width = AnchoEje

        ' The frame is drawn after the 1-pixel gridlines and with the AnchoEje width, so it covers
        ' the outer gridlines.
        G.DrawRectangle(LapizEje, Pix)
        LapizEje.Dispose()

        'Dibuja curva(s)
        For i = 1 To NumCurvas
            Dim pengrafica As New Pen(Curvas(i).Color)
            pengrafica.Width = Curvas(i).Ancho
            ' On a log axis every curve point goes through Log10, so all X or Y values must be
            ' positive.
            PL = ToPointF(ValorAGraficar(Curvas(i)(1), banLogX), ValorAGraficar(Curvas(i).Y(1), banLogY))
            Dim p1 As Point = Escala(PL, Pix, L)
            If Curvas(i).NumPuntos >= 2 Then
                Dim np As Integer
                For np = 2 To Curvas(i).NumPuntos
                    pB = ToPointF(ValorAGraficar(Curvas(i)(np), banLogX), ValorAGraficar(Curvas(i).Y(np), banLogY))
                    Dim p2 As Point = Escala(pB, Pix, L)
                    G.DrawLine(pengrafica, p1, p2)
                    p1 = p2
                Next np
            Else
                ' A one-point curve has no segment to draw, so an 8-pixel circle marks it.
                Dim diameter As Integer = 8  'Para la marca de un punto aislado
                G.DrawEllipse(pengrafica, p1.X - (diameter \ 2), p1.Y - (diameter \ 2), diameter, diameter)
            End If
            pengrafica.Dispose()
        Next i

        'Dibuja mallas con una escala de color
        For i = 1 To NumMallas
            ' Meshes are painted after the curves, so filled cells hide any curve beneath them.
            ' The grid has Nx - 1 by Ny - 1 cells, and each is coloured from the Z of its
            ' lower-left node.
            For ix As Integer = 1 To Mallas(i).grd.Nx - 1
                For iy As Integer = 1 To Mallas(i).grd.Ny - 1
                    Dim p1 As Crisis.Geometry.PointType = Mallas(i).grd.GetCoordinates(ix, iy)
                    Dim p2 As New Crisis.Geometry.PointType(p1.x + Mallas(i).grd.Dx, p1.y + Mallas(i).grd.Dy, 0)

                    Dim zhi As Double = CType(Mallas(i).grd.GetZ(ix, iy), Double)
                    Dim color As Color = Mallas(i).Ce.GetColor(zhi, Mallas(i).grd.Zhi, Mallas(i).grd.Zlo)
                    brush1 = New SolidBrush(color)

                    ' Mesh coordinates skip ValorAGraficar, so on a log axis they are read as
                    ' exponents.
                    Dim pL1 As PointF = ToPointF(p1.x, p1.y)
                    Dim pL2 As PointF = ToPointF(p2.x, p2.y)
                    Dim p11 As Point = Escala(pL1, Pix, L)
                    Dim p22 As Point = Escala(pL2, Pix, L)

                    ' The upper node p22 has the smaller pixel Y because of the flipped axis, so
                    ' it gives the top edge.
                    Dim rect As Rectangle = Rectangle.FromLTRB(p11.X, p22.Y, p22.X, p11.Y)
                    G.FillRectangle(brush1, rect)
                    brush1.Dispose()
                Next iy
            Next ix
        Next i

        'Dibuja observación centrada, si la hay.
        If CenteredRemark <> "" Then
            Dim size As SizeF = G.MeasureString(CenteredRemark, newFont)
            ' Centred on the whole bitmap width, not on the frame.
            startx = (width - size.Width) / 2
            starty = bordeSuperior + bordeVertical + 10
            G.DrawString(CenteredRemark, newFont, Brushes.Red, startx, starty)
        End If

        ' Only the drawing context is released. The returned Bitmap belongs to the caller.
        G.Dispose()
        Grafica = newimage
    End Function

    Public BM As Bitmap 'Es un Bitmap. Se usa tambien BMP.BMP para llegar a él. Es muy general. Puede
    'seguir siendo llamado como BITMAP

    Public Sub DibujaEnBM(ByVal width As Integer, ByVal height As Integer, _
                          ByVal newFont As Font, _
                          ByVal autoscaleX As Boolean, ByVal autoscaleY As Boolean, _
                          Optional ByVal banlogX As Boolean = False, _
                          Optional ByVal banlogY As Boolean = False)
        BM = Grafica(width, height, newFont, autoscaleX, autoscaleY, banlogX, banlogY)
    End Sub

    Public Sub DibujaENPictureBox(ByVal P As PictureBox, ByVal autoScaleX As Boolean, _
                                  ByVal autoScaleY As Boolean, _
                                  Optional ByVal banlogX As Boolean = False, _
                                  Optional ByVal banlogY As Boolean = False)

        ' Size and font come from the PictureBox.
        DibujaEnBM(P.Width, P.Height, P.Font, autoScaleX, autoScaleY, banlogX, banlogY)
        Dim g As Graphics = P.CreateGraphics()
        ' Assigning Image lets the box repaint the chart later. The direct draw shows it at once.
        P.Image = BM
        g.DrawImage(BM, 0, 0)
        g.Dispose()
    End Sub

    Private Function ValorAGraficar(ByVal u As Double, ByVal banlog As Boolean) As Double
        If banlog Then
            ValorAGraficar = Math.Log10(u)
        Else
            ValorAGraficar = u
        End If
    End Function

    ''' <summary>
    ''' Works in decimal exponents, taking values in data units and returning whole decades. For
    ''' 3..250 this gives 0..3, with Nx 4 and Dx 1. Both limits must be positive, because Log10 of
    ''' zero or a negative value is not finite.
    ''' </summary>
    Private Sub LimGrafLog(ByRef Xmin As Double, ByRef Xmax As Double, _
                           ByRef Nx As Integer, ByRef Dx As Double)
        'Se traba con los logaritmos decimales de los valores Xmin y Xmax
        Xmax = CInt(Math.Ceiling(Math.Log10(Xmax)))
        Xmin = CInt(Int(Math.Log10(Xmin)))
        ' Data inside one decade, such as 20..50, would give 1..2. Widening to 0..2 ensures at
        ' least two decades are shown.
        If Xmin >= Xmax - 1 Then Xmin = Xmax - 2

        Nx = CInt(Xmax - Xmin + 1)
        Dx = 1
    End Sub

    'Calcula en los puntos Xminima e Xmaxima unos valores entre los que caigan puntos de Xmín a Xmáx
    'en una escala cómoda.
    'los valores Xmínima y Xmáxima disponibles previamente, ya están bien definidos, no así Nx y Dx
    'Además, amplía esos valores, de modo que creen un rectángulo redondo para las gráficas.
    'Si no hay divisores, o la escala numérica, digamos xmaxima, es δ 0, vuelve la escala trivial.
    Private Sub LimGraf(ByRef Xmin As Double, ByRef Xmax As Double, _
                        ByRef Na As Integer, ByRef Dx As Double)

        Dim A As Double 'El valor más alto (en valor absoluto) será guardado aquí.
        Dim B As Double 'El valor más bajo (en valor absoluto) será guardado aquí.
        A = Math.Abs(Xmax)
        B = Math.Abs(Xmin)
        ' After the swap, A holds the larger absolute value. This means A = 0 only when both
        ' limits are 0.
        If B > A Then
            Swap(A, B)
        End If
        Dim decimales As Integer
        Dim d As Double
        ' Both limits are 0, giving 0..1 in steps of 0.25.
        If A = 0 Then
            ' es un intervalo singular
            Xmax = B + 1
            Xmin = B
            Na = 5
            Dx = (Xmax - Xmin) / (Na - 1)

        ElseIf B = A Then
            ' es un intervalo singular
            d = Math.Max(Math.Abs(A), 0.005)
            ' Reached when |Xmin| = |Xmax|, which covers a single repeated value: 3,3 becomes 0..6
            ' in steps of 3. The 0.005 floor keeps tiny values from giving a near-empty range, so
            ' 0.002 becomes -0.003..0.007.
            Xmin = (Xmin + Xmax) / 2 - d
            Xmax = Xmin + 2 * d
            Na = 3
            Dx = (Xmax - Xmin) / (Na - 1)

            'Calcul del exponente. Es la primera fracción y se define 0.3 para
            'evitar que, p.ej., el log(0.1)=-1 no exponente de 10 con coeficiente
            'en 1-10 sea -1 (para función exponencial 0.1); se toma que es -2 (para que
            'el número que multipliquen quede entre 1 y 10.
        Else
            ' The 0.3 drops one decade when A is below 10^0.3 (about 2). For A = 1.5 the unit
            ' becomes 0.1 instead of 1. For A = 37 the unit is 10, and with Xmin 0 the result is
            ' 0..40 in steps of 10 (Na 5).
            decimales = Int(((Math.Log(A)) / (Math.Log(10))) - 0.3)
            ' Calcula Xmax
            Xmax = (Int((Xmax - 1.0E-06) / (10 ^ decimales)) + 1) * (10 ^ decimales)
            ' Calcula Xmin
            Xmin = Int(Xmin / (10 ^ decimales)) * (10 ^ decimales)
            'Calcula Dx provisional
            Dx = CSng(10 ^ decimales)
            ' Halving or doubling Dx changes Na, and Xmax is recomputed each pass, so the range
            ' can grow. For 0..1.5 the passes are Dx 0.1 (Na 16) and then 0.2 (Na 9), ending at
            ' 0..1.6.
            Do While (Not Dx = 0)
                'Calcula Na
                Na = CInt(1.001 + (Xmax - Xmin) / Dx)
                'Calcula Xmax
                Xmax = Xmin + (Na - 1) * Dx
                'Chequea
                If Na >= 5 And Na <= 11 Then
                    'Está bien
                    'es un subintervalo normal
                    Exit Do
                End If
                ' Na below 5 halves the step and Na above 11 doubles it. Na is never between 5 and
                ' 11 at this point.
                If Na < 6 Then
                    Dx = Dx / 2
                Else
                    Dx = Dx * 2
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Exchanges the two values in place through ByRef.
    ''' </summary>
    Public Shared Sub Swap(ByRef x As Double, ByRef y As Double)
        Dim z As Double
        z = x
        x = y
        y = z
    End Sub

    Private Function Escala(ByVal PL As PointF, ByVal Pix As Rectangle, _
                             ByVal Log As RectangleF) As Point
        Dim Point_Escalado As New Point
        ' A linear map from logical to pixel coordinates. Log.Width and Log.Height must not be
        ' zero.
        Point_Escalado.X = CInt(Pix.Left + (PL.X - Log.Left) * Pix.Width / Log.Width)
        Point_Escalado.Y = CInt(Pix.Top + (PL.Y - Log.Top) * Pix.Height / Log.Height)
        Escala = Point_Escalado
    End Function

    ''' <summary>
    ''' Narrows to Single, which keeps about seven significant digits.
    ''' </summary>
    Private Function ToPointF(ByVal u As Double, ByVal v As Double) As PointF
        ToPointF.X = CSng(u)
        ToPointF.Y = CSng(v)

    End Function

End Class
