Imports System.Drawing, System.Math
Partial Public Class SAIGView
    Inherits UserControl

Partial Public Class Capa
    Partial Public Class PoliLinea
#Region "Declaraciones de miembros"
        ''' <summary>
        ''' A polyline either reads its points from the layer's shape file (ShapAso set) or keeps
        ''' its own edited Puntos. Add, Remove, InsertTo and the Punto setter do nothing in the
        ''' shape-file case.
        ''' </summary>
        Private Suav As Single = 0.0#
        Private Cap As Capa = Nothing
        Private Sel As TipoSelección
        Private Cerrada As Boolean
        Private Lap As Pen
        Private Broc As Brush
        Public ID As Integer = -1
        Public Tag As String
        Private LMaxX, LMinX As Single
        Private LMaxY, LMinY As Single
        Private Hid As Boolean = False
        Public Const Tipo As TipoDato = TipoDato.PoliLinea
        Private Vis As Boolean
        Private EscPol As Single = 1.0#
        ''' <summary>
        ''' Index of the last point, with -1 meaning no points. For shape-backed polylines,
        ''' MaxMinSHAPE sets it.
        ''' </summary>
        Protected Friend ContPun As Integer = -1
        Private TipSha As clsShapeFile.TipoShape
        Private ShapAso As clsShapeFile
        Private Puntos() As PointF
        Private RelX As Single = 0.0#, RelY As Single = 0.0#
#End Region
        ''' <summary>
        ''' Constructor de la clase polilinea, busca asociar la POli a un Shape para eficiencia en el uso de memoria
        ''' </summary>
        ''' <param name="CapaOrg"></param>
        ''' <param name="IdPOL"></param>
        Public Sub New(ByRef CapaOrg As SAIGView.Capa, ByVal IdPOL As Integer)
            Cap = CapaOrg
            Lap = Cap.Lapiz
            Broc = Cap.Brocha
            Me.ID = IdPOL
            Me.ShapAso = Cap.ShapeAsoc
            If Not IsNothing(Me.ShapAso) Then
                Dim ptMax, ptMin As PointF
                ' MaxMinSHAPE fills the bounds and ContPun through its ByRef arguments and returns
                ' the shape type.
                Me.TipSha = Me.ShapAso.MaxMinSHAPE(IdPOL, ptMax, ptMin, Me.ContPun)
                ' Polygon, PolygonZ, PolygonM and MultiPatch are closed. Any type not listed
                ' leaves Cerrada at False.
                Select Case Me.TipSha
                    Case clsShapeFile.TipoShape.PolyLine : Cerrada = False
                    Case clsShapeFile.TipoShape.Polygon : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineZ : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonZ : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineM : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonM : Cerrada = True
                    Case clsShapeFile.TipoShape.MultiPatch : Cerrada = True
                End Select
                Me.LMaxY = ptMax.Y : Me.LMaxX = ptMax.X : Me.LMinY = ptMin.Y : Me.LMinX = ptMin.X
            End If

        End Sub
        ''' <summary>
        ''' Constructor de la clase polilinea para puntos editados que no requiere asociar la poli  a un Shape
        ''' </summary>
        ''' <param name="CapaOrg"></param>
        Public Sub New(ByRef CapaOrg As SAIGView.Capa)
            Cap = CapaOrg
            Lap = Cap.Lapiz
            Broc = Cap.Brocha
            ' No ID is given, so it stays -1. If the layer has a shape file, the edit methods
            ' ignore this polyline's points.
            Me.ShapAso = Cap.ShapeAsoc
        End Sub
        ''' <summary>
        ''' Constructor de la clase polilinea para puntos que quiere forza su asociación a un SHape
        ''' </summary>
        ''' <param name="CapaOrg">Capa a la que pertenece la polilinea</param>
        ''' <param name="IdPOL">Código identificador de la polilinea(ID)</param>
        ''' <param name="MinX">Menor X de la polilinea</param>
        ''' <param name="MaxX">Mayor X de la polilinea</param>
        ''' <param name="MinY">Menor Y de la polilinea</param>
        ''' <param name="MaxY">Mayor Y de la polilinea</param>
        ''' <param name="Tipo">Tipo de la polilínea</param>
        Public Sub New(ByRef CapaOrg As SAIGView.Capa, ByVal IdPOL As Integer, _
                       ByVal MinX As Single, ByVal MaxX As Single, ByVal MinY As Single, ByVal MaxY As Single, ByVal Tipo As clsShapeFile.TipoShape)
            Me.ID = IdPOL
            Me.Cap = CapaOrg
            Me.Lap = Me.Cap.Lapiz
            Broc = Cap.Brocha
            Me.ShapAso = Cap.ShapeAsoc
            Me.TipSha = Tipo
            Select Case Me.TipSha
                Case clsShapeFile.TipoShape.PolyLine : Cerrada = False
                Case clsShapeFile.TipoShape.Polygon : Cerrada = True
                Case clsShapeFile.TipoShape.PolyLineZ : Cerrada = False
                Case clsShapeFile.TipoShape.PolygonZ : Cerrada = True
                Case clsShapeFile.TipoShape.PolyLineM : Cerrada = False
                Case clsShapeFile.TipoShape.PolygonM : Cerrada = True
                Case clsShapeFile.TipoShape.MultiPatch : Cerrada = True
            End Select
            Me.LMaxY = MaxY : Me.LMaxX = MaxX : Me.LMinY = MinY : Me.LMinX = MinX
        End Sub
        ''' <summary>
        ''' Escala de la polilinea
        ''' </summary>
        Public Property Escala() As Single
            Get
                Return Me.EscPol
            End Get
            Set(ByVal Value As Single)
                ' As with text, the stored scale is always positive: a negative value is stored as
                ' its absolute value and zero becomes 0.000001.
                Me.EscPol = Math.Abs(Value)
                If Me.EscPol = 0.0# Then
                    Me.EscPol = 0.000001
                End If
            End Set
        End Property
        ''' <summary>
        ''' Suavizado de la Polilínea
        ''' </summary>
        Public Property Suavizado() As Single
            Get
                Return Suav
            End Get
            Set(ByVal Value As Single)
                Suav = Value
            End Set
        End Property
        ''' <summary>
        ''' PunsPol is returned flat as x0, y0, x1, y1 and so on. Own points form a single part
        ''' starting at index 0. For example, 3 points give TotalPuntos=2 and six values, and no
        ''' points give an empty array.
        ''' </summary>
        Public Sub LeerPuntos(ByRef Partes() As Integer, ByRef PunsPol() As Double)
            Dim Con As Integer
            If IsNothing(Me.ShapAso) Then
                Dim I As Integer
                ReDim Partes(0)
                ReDim PunsPol(2 * TotalPuntos + 1)
                Con = -1
                For I = 0 To TotalPuntos
                    Con += 1 : PunsPol(Con) = Puntos(I).X
                    Con += 1 : PunsPol(Con) = Puntos(I).Y
                Next
            Else
                Me.ShapAso.PointsSHAPE(Me.ID, PunsPol, Partes)
            End If
        End Sub
        ''' <summary>
        ''' Objeto asociado a la Polilinea
        ''' </summary>
        ''' <value>Objeto asociado</value>
        ''' <remarks></remarks>
        Public Property CapaPadre() As Capa
            Get
                Return Me.Cap
            End Get
            Set(ByVal Value As Capa)
                Me.Cap = Value
            End Set
        End Property
        ''' <summary>
        ''' Estado de seleción de la polilinea
        ''' </summary>
        Public Property Seleccionada() As TipoSelección
            Get
                Return Me.Sel
            End Get
            Set(ByVal Value As TipoSelección)
                ' The layer tracks one selected ID in SelPol. Clearing resets SelPol only if it
                ' still points to this polyline. Any other value makes this the layer's selected
                ' polyline without changing the Sel of the one selected before. Cap must be set.
                If Value = TipoSelección.Ninguno Then
                    If Me.Cap.SelPol = Me.ID Then
                        Me.Cap.SelPol = -1
                    End If
                Else
                    Me.Cap.SelPol = Me.ID
                End If
                Me.Sel = Value
            End Set
        End Property
        ''' <summary>
        ''' Index of the last point, not the count; -1 means there are no points.
        ''' </summary>
        Public ReadOnly Property TotalPuntos() As Integer
            Get
                If Me.ShapAso Is Nothing Then
                    If Me.Puntos Is Nothing Then
                        Return -1
                    Else
                        Return Me.Puntos.Length - 1
                    End If
                Else
                    Return Me.ContPun
                End If

            End Get
        End Property
        ''' <summary>
        ''' Lapiz con que se dibuja el contorno de la Polilinea
        ''' </summary>
        Public Property Lapiz() As Pen
            Get
                Return Lap
            End Get
            Set(ByVal Value As Pen)
                Lap = Value
            End Set
        End Property
        ''' <summary>
        ''' Brocha con que se dibuja el contorno de la Polilinea
        ''' </summary>
        Public Property Brocha() As Brush
            Get
                Return Broc
            End Get
            Set(ByVal Value As Brush)
                Broc = Value
            End Set
        End Property
        ''' <summary>
        ''' Posición relativa de la Polilinea, asiganada por el usuario, con respecto al centro de la capa, en coordenadas del modelo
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
        ''' Posición relativa de la Polilinea, asiganada por el usuario, con respecto al centro de la capa, en coordenadas del modelo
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
        ''' Punto ennésimo del objeto
        ''' </summary>
        Default Public Property Punto(ByVal Indice As Long) As PointF
            Get
                Dim Pun As PointF
                If Me.ShapAso Is Nothing Then
                    ' An index past the end returns the default point (0,0) instead of failing.
                    If Indice <= Me.TotalPuntos Then Return Me.Puntos(Indice)
                Else
                    If Me.ContPun >= 0 Then
                        Dim PunsPol() As Double, Partes() As Integer
                        ' Each read loads the whole point list of this shape again, so reading
                        ' every point this way costs one full load per point.
                        Me.ShapAso.PointsSHAPE(Me.ID, PunsPol, Partes)
                        If Indice <= Me.ContPun Then
                            Pun.X = PunsPol(2 * Indice) : Pun.Y = PunsPol(2 * Indice + 1)
                        End If
                    End If
                End If
                Return Pun
            End Get
            Set(ByVal Value As PointF)
                ' Writes are ignored for shape-backed polylines and for indexes past the end.
                If Not Me.ShapAso Is Nothing Then Exit Property
                If Indice > Me.Puntos.Length - 1 Then Exit Property
                Me.Puntos(Indice) = Value
            End Set
        End Property
        ''' <summary>
        ''' Puntos del objeto
        ''' </summary>
        Public ReadOnly Property PuntosExt() As PointF()
            Get
                If Me.ShapAso Is Nothing Then
                    ' The array itself is returned, so changes made by the caller change this
                    ' polyline without updating its bounds.
                    Return Me.Puntos
                Else
                    If Me.ContPun < 0 Then
                        Return Nothing
                    Else
                        Dim PunsPol() As Double, Partes() As Integer, I, Hasta As Integer
                        ' The array has ContPun+1 entries. Entries that are not filled below stay
                        ' at (0,0).
                        Dim PunsAux(Me.ContPun) As PointF
                        Me.ShapAso.PointsSHAPE(Me.ID, PunsPol, Partes)
                        If Partes.Length > 1 Then
                            Hasta = Partes(1) - 1
                        Else
                            Hasta = Me.ContPun
                        End If
                        For I = 0 To Hasta
                            PunsAux(I).X = PunsPol(2 * I) : PunsAux(I).Y = PunsPol(2 * I + 1)
                        Next
                        Return PunsAux
                    End If
                End If
            End Get
        End Property
        ''' <summary>
        ''' Añade un punto al final de la cadena de puntos del objeto
        ''' </summary>
        Public Sub Add(ByVal Punto As PointF)
            If Not IsNothing(Me.ShapAso) Then
                Exit Sub
            End If
            Dim Cont As Integer
            If IsNothing(Me.Puntos) Then
                Cont = 0
            Else
                Cont = Me.Puntos.Length
            End If
            ' ReDim Preserve copies the whole array, so each Add costs time proportional to the
            ' current point count.
            ReDim Preserve Me.Puntos(Cont)
            With Me.Puntos(Me.Puntos.Length - 1)
                .X = Punto.X
                .Y = Punto.Y
            End With
            ' The first point sets the bounds; later points only widen them.
            If Cont = 0 Then
                Me.LMinX = Punto.X : Me.LMaxX = Punto.X : Me.LMinY = Punto.Y : Me.LMaxY = Punto.Y
            End If
            If Punto.X < Me.LMinX Then Me.LMinX = Punto.X
            If Punto.X > Me.LMaxX Then Me.LMaxX = Punto.X
            If Punto.Y < Me.LMinY Then Me.LMinY = Punto.Y
            If Punto.Y > Me.LMaxY Then Me.LMaxY = Punto.Y
        End Sub
        ''' <summary>
        ''' Elimina el punto del indice
        ''' </summary>
        ''' <param name="Indice"></param>
        Public Sub Remove(ByVal Indice As Integer)
            If Not IsNothing(Me.ShapAso) Then
                Exit Sub
            End If
            If IsNothing(Me.Puntos) Then Exit Sub
            Dim J As Integer
            ' Later points shift down one place. The bounds are not recomputed, so CalLimites must
            ' be called if the removed point was on the edge.
            For J = Indice To Me.Puntos.Length - 2
                Me.Puntos(J).X = Me.Puntos(J + 1).X : Me.Puntos(J).Y = Me.Puntos(J + 1).Y
            Next J
            If Me.Puntos.Length - 2 >= 0 Then
                ReDim Preserve Me.Puntos(Me.Puntos.Length - 2)
            Else
                ' Removing the only point leaves Puntos as Nothing, so TotalPuntos returns -1.
                Erase Puntos : Me.Puntos = Nothing
            End If
        End Sub
        ''' <summary>
        ''' Inserta el punto Punto en Indice
        ''' </summary>
        ''' <param name="Indice"></param>
        ''' <param name="Punto"></param>
        Public Sub InsertTo(ByVal Indice As Integer, ByVal Punto As PointF)
            If Not IsNothing(Me.ShapAso) Then
                Exit Sub
            End If
            ' InsertTo never adds a first point; use Add for that. Indice equal to the current
            ' count appends at the end. The bounds are not updated.
            If IsNothing(Me.Puntos) Then Exit Sub
            ReDim Preserve Me.Puntos(Me.Puntos.Length)
            Dim J As Integer
            For J = Me.Puntos.Length - 1 To Indice + 1 Step -1
                Me.Puntos(J).X = Me.Puntos(J - 1).X
                Me.Puntos(J).Y = Me.Puntos(J - 1).Y
            Next J
            Me.Puntos(Indice) = Punto
        End Sub
        ''' <summary>
        ''' Indica si la Polilinea está oculta
        ''' </summary>
        Public Property Hide() As Boolean
            Get
                Return Me.Hid
            End Get
            Set(ByVal Value As Boolean)
                Me.Hid = Value
            End Set
        End Property
        ''' <summary>
        ''' Coordenada X mínima de la Polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property MinX() As Single
            Get
                ' The bound is scaled about the unscaled centre by EscPol and then by the layer's
                ' EscGlo, so the centre stays fixed. For example, with LMinX=0, LMaxX=10, EscPol=2
                ' and EscGlo=1, the result is (0-5)*2+5 = -5.
                Dim Res As Single = (Me.LMinX - Me.CentroX) * Me.EscPol
                If Not IsNothing(Cap) Then
                    Res *= Me.Cap.EscGlo
                End If
                Res += Me.CentroX
                Return Res
            End Get
        End Property
        ''' <summary>
        ''' Coordenada Y mínima de la Polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property MinY() As Single
            Get
                Dim Res As Single = (Me.LMinY - Me.CentroY) * Me.EscPol
                If Not IsNothing(Cap) Then
                    Res *= Me.Cap.EscGlo
                End If
                Res += Me.CentroY
                Return Res
            End Get
        End Property
        ''' <summary>
        ''' Coordenada X máxima de la Polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property MaxX() As Single
            Get
                Dim Res As Single = (Me.LMaxX - Me.CentroX) * Me.EscPol
                If Not IsNothing(Cap) Then
                    Res *= Me.Cap.EscGlo
                End If
                Res += Me.CentroX
                Return Res
            End Get
        End Property
        ''' <summary>
        ''' Coordenada Y máxima de la Polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property MaxY() As Single
            Get
                Dim Res As Single = (Me.LMaxY - Me.CentroY) * Me.EscPol
                If Not IsNothing(Cap) Then
                    Res *= Me.Cap.EscGlo
                End If
                Res += Me.CentroY
                Return Res
            End Get
        End Property
        ''' <summary>
        ''' Coordenada X del centro de la Polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property CentroX() As Single
            Get
                Return (Me.LMaxX + Me.LMinX) / 2.0#
            End Get
        End Property
        ''' <summary>
        ''' Coordenada Y del centro de la polilínea en el modelo
        ''' </summary>
        Public ReadOnly Property CentroY() As Single
            Get
                Return (Me.LMaxY + Me.LMinY) / 2.0#
            End Get
        End Property
        ''' <summary>
        ''' Indica si es visible la polilínea
        ''' </summary>
        Public ReadOnly Property Visible() As Boolean
            Get
                If Not IsNothing(CapaPadre) Then
                    If Not CapaPadre.Visible Then
                        Return False
                    End If
                    If Not ObjetoVisible(CapaPadre.LMinX, CapaPadre.LMinY, CapaPadre.LMaxX, CapaPadre.LMaxY) Then
                        Return False
                    End If
                End If
                Return (Me.Vis And Not Me.Hid)
            End Get
        End Property
        Protected Friend Sub CalLimites()
            If Not IsNothing(Me.ShapAso) Then
                Dim ptMax, ptMin As PointF
                Me.TipSha = Me.ShapAso.MaxMinSHAPE(Me.ID, ptMax, ptMin, Me.ContPun)
                Select Case Me.TipSha
                    Case clsShapeFile.TipoShape.PolyLine : Cerrada = False
                    Case clsShapeFile.TipoShape.Polygon : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineZ : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonZ : Cerrada = True
                    Case clsShapeFile.TipoShape.PolyLineM : Cerrada = False
                    Case clsShapeFile.TipoShape.PolygonM : Cerrada = True
                    Case clsShapeFile.TipoShape.MultiPatch : Cerrada = True
                End Select
                Me.LMaxY = ptMax.Y : Me.LMaxX = ptMax.X : Me.LMinY = ptMin.Y : Me.LMinX = ptMin.X
            Else
                Dim Ind As Integer
                ' Starting from the infinities lets the first point set every bound.
                Me.LMaxY = Single.NegativeInfinity : Me.LMaxX = Single.NegativeInfinity
                Me.LMinY = Single.PositiveInfinity : Me.LMinX = Single.PositiveInfinity
                ' The loop runs over every point of Puntos.
                ' With no points, the bounds stay at the infinities.
                For Ind = 0 To Me.TotalPuntos
                    If Me.LMaxY < Me.Puntos(Ind).Y Then Me.LMaxY = Me.Puntos(Ind).Y
                    If Me.LMinY > Me.Puntos(Ind).Y Then Me.LMinY = Me.Puntos(Ind).Y
                    If Me.LMaxX < Me.Puntos(Ind).X Then Me.LMaxX = Me.Puntos(Ind).X
                    If Me.LMinX > Me.Puntos(Ind).X Then Me.LMinX = Me.Puntos(Ind).X
                Next
            End If
        End Sub
        Public Function Datos(ByVal Col As String) As String
            Dim St As String = ""
            Try
                ' The row index is the polyline's ID. Any failure, such as a missing table, row or
                ' column or a null value that cannot convert, returns an empty string.
                St = Cap.TablaObjetos.Rows(ID)(Col)
            Catch
            End Try
            Return St

        End Function
    End Class
End Class
End Class
