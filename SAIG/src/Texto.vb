Imports System.Drawing, System.Math

Partial Public Class SAIGView
    Inherits UserControl

Partial Public Class Capa
    Partial Public Class Texto
        ''' <summary>
        ''' Rotation angle in degrees, counterclockwise, as the constructor's Angulo; 0 means unrotated text.
        ''' </summary>
        Private TAng As Single = 0
        Private InX As Single
        Private InY As Single
        ''' <summary>
        ''' When no font is given, the control's default font is used, and Redibujar treats its size
        ''' as the largest point size it will draw.
        ''' </summary>
        Private Fuen As Font = System.Windows.Forms.Control.DefaultFont
        Private Cadena As String = ""
        Private Alt, Anch As Single
        ''' <summary>
        ''' The three- and five-argument constructors keep this solid black brush.
        ''' </summary>
        Private Broc As Brush = New SolidBrush(Color.Black)
        Private Vis As Boolean
        Public ID As Integer = -1
        Private Hid As Boolean = False
        Private LMaxX, LMaxY As Single
        Private Lap As Pen = New Pen(Color.Black)
        Public Tag As String
        Private RelX As Single = 0, RelY As Single = 0
        '
        ''' <summary>
        ''' Crear texto
        ''' </summary>
        ''' <param name="Texto">String a mostrar</param>
        ''' <param name="PinsX">Punto de inserción del texto (X)</param>
        ''' <param name="PinsY">Punto de inserción del texto (Y)</param>
        ''' <param name="Angulo">Ángulo del texto, positivo antihorario</param>
        ''' <param name="Alto">Alto de las letras</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Texto As String, ByVal PinsX As Single, ByVal PinsY As Single, _
                       ByVal Angulo As Single, ByVal Alto As Single)
            Me.TAng = Angulo
            Me.Cadena = Texto
            Me.InX = PinsX
            Me.InY = PinsY
            Me.Alt = Alto
        End Sub
        ''' <summary>
        ''' Crear texto vacío
        ''' </summary>
        ''' <param name="PinsX">Punto de inserción del texto (X)</param>
        ''' <param name="PinsY">Punto de inserción del texto (Y)</param>
        ''' <param name="Alto">Alto de las letras</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal PinsX As Single, ByVal PinsY As Single, ByVal Alto As Single)
            Me.TAng = 0.0#
            Me.Cadena = ""
            Me.InX = PinsX
            Me.InY = PinsY
            Me.Alt = Alto
        End Sub
        ''' <summary>
        ''' Crear texto
        ''' </summary>
        ''' <param name="Texto">String a mostrar</param>
        ''' <param name="PinsX">Punto de inserción del texto (X)</param>
        ''' <param name="PinsY">Punto de inserción del texto (Y)</param>
        ''' <param name="Angulo">Ángulo del texto, positivo antihorario</param>
        ''' <param name="Alto">Alto de las letras</param>
        ''' <param name="Brocha">Brocha</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal Texto As String, ByVal PinsX As Single, ByVal PinsY As Single, _
                       ByVal Angulo As Single, ByVal Alto As Single, ByVal Brocha As Brush)
            Me.TAng = Angulo
            Me.Cadena = Texto
            Me.InX = PinsX
            Me.InY = PinsY
            Me.Alt = Alto
            Me.Broc = Brocha
        End Sub
        ''' <summary>
        ''' Capa a la que pertenece el texto
        ''' </summary>
        Public Property CapaPadre() As Capa
            Get
                Return Cap
            End Get
            Set(ByVal Value As Capa)
                Cap = Value
            End Set
        End Property
        ''' <summary>
        ''' Brocha con que se dibuja el texto
        ''' </summary>
        Public Property Brocha() As Brush
            Get
                Return Me.Broc
            End Get
            Set(ByVal Value As Brush)
                Me.Broc = Value
            End Set
        End Property
        ''' <summary>
        ''' Escala del texto
        ''' </summary>
        Public Property Escala() As Single
            Get
                Return Me.EscTxt
            End Get
            Set(ByVal Value As Single)
                ' A negative scale is stored as its absolute value and zero becomes 0.000001, so
                ' the stored scale is always positive; for example, -2 is stored as 2.
                Me.EscTxt = Math.Abs(Value)
                If Me.EscTxt = 0.0# Then
                    Me.EscTxt = 0.000001
                End If
            End Set
        End Property
        Private EscTxt As Single = 1.0#
        ''' <summary>
        ''' Posición relativa del texto, asiganada por el usuario, con respecto al centro de la capa, en coordenadas del modelo
        ''' </summary>
        Public Property PosRelX() As Single
            Get
                Return Me.RelX
            End Get
            Set(ByVal Value As Single)
                Me.RelX = Value
            End Set
        End Property
        ''' <summary>
        ''' Posición relativa del texto, asiganada por el usuario, con respecto al centro de la capa, en coordenadas del modelo
        ''' </summary>
        Public Property PosRelY() As Single
            Get
                Return Me.RelY
            End Get
            Set(ByVal Value As Single)
                Me.RelY = Value
            End Set
        End Property
        ''' <summary>
        ''' Lapiz con que se dibuja el contorno del texto
        ''' </summary>
        Public Property Lapiz() As Pen
            Get
                Return Me.Lap
            End Get
            Set(ByVal Value As Pen)
                Me.Lap = Value
            End Set
        End Property
        ''' <summary>
        ''' Altura del texto en coordenadas del modelo
        ''' </summary>
        Public Property Altura() As Single
            Get
                Return Alt
            End Get
            Set(ByVal Value As Single)
                Alt = Value
            End Set
        End Property
        ''' <summary>
        ''' Ancho del texto en coordenadas del modelo
        ''' </summary>
        Public ReadOnly Property Ancho() As Single
            Get
                Return Anch
            End Get
        End Property
        ''' <summary>
        ''' Texto en el que se muestra el objeto
        ''' </summary>
        Public Property Texto() As String
            Get
                Return Cadena
            End Get
            Set(ByVal Value As String)
                Cadena = Value
            End Set
        End Property
        ''' <summary>
        ''' Coordenada X del punto de inserción del texto
        ''' </summary>
        Public Property InserX() As Single
            Get
                Return InX
            End Get
            Set(ByVal Value As Single)
                InX = Value
            End Set
        End Property
        ''' <summary>
        ''' Coordenada Y del punto de inserción del texto
        ''' </summary>
        Public Property InserY() As Single
            Get
                Return InY
            End Get
            Set(ByVal Value As Single)
                InY = Value
            End Set
        End Property
        ''' <summary>
        ''' Coordenada X mínima del texto sin rotación
        ''' </summary>
        Public ReadOnly Property MinX() As Single
            Get
                Return InX
            End Get
        End Property
        ''' <summary>
        ''' Coordenada Y mínima del texto sin rotación
        ''' </summary>
        Public ReadOnly Property MinY() As Single
            Get
                Return InY
            End Get
        End Property
        ''' <summary>
        ''' Coordenada X máxima del texto sin rotación
        ''' </summary>
        Public ReadOnly Property MaxX() As Single
            Get
                Return LMaxX
            End Get
        End Property
        ''' <summary>
        ''' Coordenada Y máxima del texto sin rotación
        ''' </summary>
        Public ReadOnly Property MaxY() As Single
            Get
                Return LMaxY
            End Get
        End Property
        ''' <summary>
        ''' Indica si el texto está oculto
        ''' </summary>
        Public Property Hide() As Boolean
            Get
                Return Hid
            End Get
            Set(ByVal Value As Boolean)
                Hid = Value
            End Set
        End Property
        ''' <summary>
        ''' Ángulo del text
        ''' </summary>
        Public Property Ang() As Single
            Get
                Return TAng
            End Get
            Set(ByVal Value As Single)
                TAng = Value
            End Set
        End Property
        ''' <summary>
        ''' Fuente utilizada para dibujar el texto
        ''' </summary>
        Public Property Fuente() As Font
            Get
                Return Fuen
            End Get
            Set(ByVal Value As Font)
                Fuen = Value
            End Set
        End Property
        ''' <summary>
        ''' Redibuja el texto
        ''' </summary>
        Public Sub Redibujar()
            Dim V(), Tex As String, Esc As Single, B As Brush
            Dim FR As SizeF, J, Filas As Integer
            Filas = -1
            ' A hidden text returns before Vis is reset, but Visible still reports it hidden
            ' through Hid.
            If Me.Hid Then Exit Sub
            ' Vis starts false so that every early exit below leaves the text counted as not
            ' drawn.
            Me.Vis = False
            ' AltDib is the letter height Alt expressed in drawing units, taken as the gap between
            ' the drawn Y of 0 and the drawn Y of Alt.
            Dim AltDib As Single = Geo2DibY(0.0#) - Geo2DibY(Me.Alt)
            ' Letters shorter than 8 drawing units are not drawn at this zoom.
            If AltDib < 8.0# Then Exit Sub
            ' The font size is adjusted one point at a time from the configured size until one
            ' measured line matches AltDib. Growing stops once the height reaches AltDib, and
            ' shrinking stops near 6 points.
            Esc = Me.Fuen.Size
            Dim FN As New Font(Me.Fuen.Name, Esc, Me.Fuen.Style)
            FR = Graficos.MeasureString(Me.Cadena, FN)
            If FR.Height < AltDib Then
                Do While FR.Height < AltDib
                    FN.Dispose()
                    FN = New Font(Me.Fuen.Name, Esc, Me.Fuen.Style)
                    FR = Graficos.MeasureString(Me.Cadena, FN)
                    Esc += 1
                Loop
            Else
                Do While (FR.Height > AltDib) And Esc >= 6.0#
                    FN.Dispose()
                    FN = New Font(Me.Fuen.Name, Esc, Me.Fuen.Style)
                    FR = Graficos.MeasureString(Me.Cadena, FN)
                    Esc -= 1
                Loop
            End If
            ' A size under 6 points is not drawn, and the text stays not visible.
            If Esc < 6.0# Then FN.Dispose() : Exit Sub
            ' The configured font size is an upper bound, so zooming further in never enlarges the
            ' letters past Fuen.Size.
            If Esc > Me.Fuen.Size Then Esc = Me.Fuen.Size
            Tex = Cadena
            ' The two characters \P mark a line break. The comparison is binary, so a lowercase \p
            ' is not a break. For example, "Norte\PSur" gives V(0)="Norte", V(1)="Sur" and
            ' Filas=1.
            Do While InStr(Tex, "\P", CompareMethod.Binary) > 0
                Filas += 1
                ReDim Preserve V(Filas)
                V(Filas) = Mid(Tex, 1, InStr(Tex, "\P", CompareMethod.Binary) - 1)
                ' The text resumes after the two characters of the marker.
                Tex = Mid(Tex, InStr(Tex, "\P", CompareMethod.Binary) + 2)
            Loop
            ' The part after the last marker, or the whole string when there is none, becomes the
            ' last row. V therefore always holds Filas+1 rows and never fewer than one, even for
            ' an empty string.
            Filas += 1
            ReDim Preserve V(Filas)
            V(Filas) = Tex
            FN.Dispose()
            FN = New Font(Me.Fuen.Name, Esc, Me.Fuen.Style)
            ' The full string is measured. The \P markers are plain characters here, so FR.Height
            ' is one line's height and is used as the step between rows.
            FR = Graficos.MeasureString(Me.Cadena, FN)
            Dim Xs As Single = Geo2DibX(InX + RelX)
            ' Drawing starts one row above the insertion point, so the bottom of the first row
            ' sits on the insertion point and each later row is drawn one FR.Height lower.
            Dim Ys As Single = Geo2DibY(InY + RelY) - FR.Height
            ' These extents start from InX/InY and do not include RelX/RelY.
            Me.LMaxX = Me.InX + Dib2GeoX(FR.Width)
            Me.LMaxY = Me.InY + Dib2GeoY(FR.Height)
            For J = 0 To Filas
                If (Xs >= 0.0# Or Xs <= AreaPlano.Width) Then
                    If (Ys >= 0.0# Or Ys <= AreaPlano.Height) Then
                        Vis = True
                    End If
                End If
                If Vis Then
                    If Me.TAng <> 0 Then
                        If Lap.Color.ToArgb = Color.Transparent.ToArgb Then
                            B = Broc
                        Else
                            B = New SolidBrush(Lap.Color)
                        End If
                        ' The rows turn about the insertion point, TAng degrees counterclockwise.
                        Graficos.TranslateTransform(Xs, Geo2DibY(InY + RelY))
                        Graficos.RotateTransform(-Me.TAng)
                        Graficos.DrawString(V(J), FN, B, 0, Ys - Geo2DibY(InY + RelY))
                        Graficos.ResetTransform()
                        If B IsNot Broc Then B.Dispose()
                    Else
                        Graficos.DrawString(V(J), FN, Me.Broc, Xs, Ys)
                    End If
                End If
                Ys += FR.Height
            Next J
            ' Reaching this point marks the text as drawn for Visible.
            Vis = True
            ' Only the sized font created for this redraw is released here. Fuen stays with the
            ' object.
            FN.Dispose()
        End Sub
        ''' <summary>
        ''' Libera los recursos utilizados por el objeto
        ''' </summary>
        Public Sub Dispose()
            ' After Open, Fuen and Broc can be the same objects as the layer's font and brush, so
            ' those shared objects, and the control's default font, are left to their owners.
            If Fuen IsNot System.Windows.Forms.Control.DefaultFont AndAlso (Cap Is Nothing OrElse Fuen IsNot Cap.Fuente) Then Fuen.Dispose()
            If Cap Is Nothing OrElse Broc IsNot Cap.Brocha Then Broc.Dispose()
        End Sub
        ''' <summary>
        ''' Indica si es visible el objeto
        ''' </summary>
        Public ReadOnly Property Visible() As Boolean
            Get
                ' A hidden parent layer, or a layer extent outside the view, makes the text
                ' invisible whatever Vis says. Without a parent, only the text's own flags count.
                If Not IsNothing(CapaPadre) Then
                    If Not CapaPadre.Visible Then
                        Return False
                    End If
                    If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, CapaPadre.LMaxX, CapaPadre.LMaxY) Then
                        Return False
                    End If
                End If
                Return (Vis And Not Hid)
            End Get
        End Property
        ''' <summary>
        ''' Guarda el texto
        ''' </summary>
        Protected Friend Sub Save(ByVal Archivo As Integer)
            Dim B As Boolean, Ancho As Single, Tipo As Type, Str As String
            ' The record order written here must match Open field for field: ID, Tag, InX, InY,
            ' Cadena, TAng, Alt, Anch, font flag and font, brush flag, brush type name and color,
            ' pen flag, pen width and a closing string.
            FilePut(Archivo, Me.ID)
            ' StringIsFixedLength False writes the string with its length, and Open reads it back
            ' the same way.
            FilePut(Archivo, Me.Tag, , False)
            FilePut(Archivo, CSng(Me.InX))
            FilePut(Archivo, CSng(Me.InY))
            GuardaSTR(Archivo, Me.Cadena)
            FilePut(Archivo, TAng)
            FilePut(Archivo, Alt)
            FilePut(Archivo, Anch)
            ' This is a reference comparison. It is true only when the text holds the very Font
            ' object of the layer, not an equal one. Cap must be set before saving.
            B = (Me.Fuen Is Me.Cap.Fuente)
            FilePut(Archivo, B)
            ' The font is written even when it is shared, so that Open can always read it and stay
            ' aligned with the next field.
            GuardaFuente(Archivo, Me.Fuen)
            FilePut(Archivo, (Me.Cap.Brocha Is Me.Broc))
            Tipo = Me.Broc.GetType
            GuardaSTR(Archivo, Tipo.ToString)
            ' Only a SolidBrush writes its color. Other brush types write just their type name,
            ' and Open reads nothing more for them.
            Select Case Tipo.ToString
                Case "System.Drawing.SolidBrush"
                    Dim Br As SolidBrush = Me.Broc
                    GuardaSTR(Archivo, Br.Color.ToString)
            End Select
            B = (Me.Lap Is Me.Cap.Lapiz)
            Ancho = Me.Lap.Width
            FilePut(Archivo, B)
            FilePut(Archivo, Ancho)
            Str = Me.Lap.Color.ToString
            GuardaSTR(Archivo, Str)
        End Sub
        ''' <summary>
        ''' Abre el texto
        ''' </summary>
        Protected Friend Sub Open(ByVal Archivo As Integer)
            Dim B As Boolean, Ancho As Single, SRem As Single, Str As String
            FileGet(Archivo, Me.ID)
            FileGet(Archivo, Me.Tag, , False)
            ' Coordinates are read through a Single so they match the CSng values written by Save.
            FileGet(Archivo, SRem) : Me.InX = SRem
            FileGet(Archivo, SRem) : Me.InY = SRem
            Cadena = LeerSTR(Archivo)
            FileGet(Archivo, TAng)
            FileGet(Archivo, Alt)
            FileGet(Archivo, Anch)
            Dim EsPadre As Boolean
            FileGet(Archivo, EsPadre)
            ' The font is always read to advance past it in the file. When it was shared, it is
            ' then replaced by the layer's font object.
            Fuen = LeerFuente(Archivo)
            If EsPadre Then
                Fuen = Cap.Fuente
            End If
            ' EsPadre is reused here as the shared-brush flag.
            FileGet(Archivo, EsPadre)
            Str = LeerSTR(Archivo)
            ' For a brush type other than SolidBrush, Broc keeps whatever brush the object already
            ' had.
            Select Case Str
                Case "System.Drawing.SolidBrush"
                    Str = LeerSTR(Archivo)
                    If Not Broc Is Nothing Then Broc.Dispose()
                    If EsPadre Then
                        ' A shared brush is restored by reference, so later changes to the layer's
                        ' brush also reach this text.
                        Broc = Cap.Brocha
                    Else
                        Broc = New SolidBrush(Str2Color(Str))
                    End If
            End Select
            FileGet(Archivo, B)
            FileGet(Archivo, Ancho)
            Str = LeerSTR(Archivo)
            ' A shared pen is restored as the layer's pen object. Otherwise a new pen is built
            ' from the stored color text and width.
            If B Then
                Lap = Cap.Lapiz
            Else
                Lap = New Pen(Str2Color(Str), Ancho)
            End If

        End Sub
    End Class

End Class
End Class
