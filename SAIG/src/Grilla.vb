Imports System.ComponentModel

Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

    Partial Public Class Grilla


#Region "Declaraciones"

        Protected Friend VarGrillaId As Long = -1
        ''' <summary>
        ''' Stays -1 only until the constructor runs, which always replaces it.
        ''' </summary>
        Protected Friend GrillaHandle As Long = -1
        Friend WithEvents GrillPal As Paleta = New Paleta

#Region "Variables de la grilla"

        Private IniArch As Long
        'Dirección de la ubicación del principio de la definición de la 
        'grilla en la lista de capas del Área del plano    

        Private FinArch As Long
        'Dirección de la ubicación del fin de la definición de la 
        'grilla en la lista de capas del Área del plano

        Private GriNam As String = ""
        'Nombre de la grilla dentro de la lista de capas del Área del plano
        'Por ejemplo el nombre de la Grilla asociada. Bd_IGN_D1.GRD1, La 
        'grilla del Mapa Base de elevaciones D1 del IGN

        Private GriDes As String = ""
        'Descripción detallada de la capa. Dos Renglones como Maximo
        'Inicialmente se llena al crear la capa con la descripción que tenga
        'en la base de la grilla asociada.

        Private Vis As Boolean = True
        'Estado de la grilla: Verdadero = Visible en el área del plano
        '                     Falso = Oculta en la áreadel plano
        Private DirUbi As String = ""
        'Directorio donde fue ubicado el archivo base de la grilla cuando
        'es cargada a SAIG en forma independiente o como parte de un archivo
        'Capas de SAIG

        Public Tag As String = ""
        'Etiqueta para guardar información extra de la Grilla

        Public NivPon As Integer = 1
        'Numero de intervalos en que se subdivide la poligonal principal para 
        'obtener la poligonal ponderada (Curva b-spline)

        Public NivRef As Integer = 1
        'Numero de intervalos en que se subdivide la poligonal principal para 
        ' obtener la poligonal de referencia

        Private CambiosGrilla As Boolean = False
        'Almacena el estado de la capa ante los cambios realizados en las variables
        'que afectan el redibujo y asi poder restaurar estados

        Private ArcGrilla As String = ""
        'Directorio y nombre del archivo base asociado a la grilla
        'Default = nombre por registro del ultimo archivo asociado
        'Ej: C:\Grillas\Bd_IGN_Dem1.BIG

        Private Datos(,) As Double
        'Arreglo con los Datos de la grilla

        Private TotCAM As Integer = -1
        ''' <summary>
        ''' Datos must reach index NumDX in the first dimension and NumDY in the second.
        ''' </summary>
        Private NumDX, NumDY As Integer

        Private VistaRef As Boolean = False
        Private RiesgoSel As Boolean = False

        'Variables de Componentes de la grilla
        Private VulAsoc As String = "" 'Vulnerabilidad Asociada
        Private WithEvents Ame As clsAMEFile
        Private WithEvents Grd As clsGRDFile
        ''' <summary>
        ''' Holds whichever reader was created. As Object, its members are resolved at run time.
        ''' </summary>
        Private WithEvents ObjVis As Object

#End Region

#Region "Vistas de la grilla"

        ''' <summary>
        ''' Cleared and refilled on every isoline recalculation.
        ''' </summary>
        Private CapIso As Capa
        'Poligonal que representa las Isolineas del grilla        

        Private TextoColor As Color = Color.Black
        ''' <summary>
        ''' Zero means no isolines are computed.
        ''' </summary>
        Private PasIso As Single
        'Paso de isolineas

#End Region

#Region "Variables para etiqueta"

        Private TransFondo As Single = 1

        ''' <summary>
        ''' Format of each polyline's level label in Tag.
        ''' </summary>
        Private IsolForText As String = "0.00"

#End Region

#End Region


        Public Sub New(ByVal ArcASOC As String)
            'Constructor
            GrillPal = New Paleta
            CapIso = New Capa
            CapIso.ShapeAsoc = Nothing
            CapIso.Nombre = "Isolineas"

            ' UCase makes the extension check case-insensitive; only AME and GRD files create a
            ' reader.
            If UCase(NombreEXT(ArcASOC)) = "AME" Then
                Ame = New clsAMEFile
                ObjVis = Ame

            ElseIf UCase(NombreEXT(ArcASOC)) = "GRD" Then
                Grd = New clsGRDFile
                ObjVis = Grd

            End If

            If ObjVis IsNot Nothing AndAlso ObjVis.Open(ArcASOC) Then
                GriNam = NombreRAIZ(NombreFILE(ObjVis.Archivo))
                GrillPal.Nombre = GriNam
                ArcGrilla = ArcASOC
                ObjVis.ApuntarDatos(0, 0, 0)
                GrillPal.GrillaAsociada = Me
                GrillPal.Expandir_Rango = TipoPaleta.Lineal_Máximo_Mínimo
            End If

            'Para el Handle
            Dim RN As Double = Now.ToOADate - CDbl(40177.5)
            RN = (RN + 10 * Rnd()) * CDbl(1000000000)
            ' Set whether or not the file opened.
            GrillaHandle = RN

        End Sub

        Protected Sub Hide(ByVal Estado As Boolean)
            'Oculta o Hace visible la poligonal

            Vis = Estado
            ' Keeps the palette visibility in step with Vis.
            GrillPal.Visible = Estado
            AreaPlano.Refresh()

        End Sub

        ''' <summary>
        ''' Hidden grids are not redrawn.
        ''' </summary>
        Protected Friend Sub RedibIso()
            'Redibuja las isolineas

            If Vis Then CapIso.Redibujar()

        End Sub

        ''' <summary>
        ''' Order matters: configuration, recalculation, isolines. CamCONF is raised only after all
        ''' three finish.
        ''' </summary>
        Public Sub AplicarCambios()
            'Recalcula las isolineas de la grilla.

            ObjVis.AplicarConf()

            Recalcular()

            RecalISOlineas()

            CamCONF = True

        End Sub

        Public Sub RecalISOlineas()
            'Calcula las isolineas de la grilla que está seleccionada para su edición

            Dim X, Y, Max, Diag, Rec1, Rec As Single
            Dim DY, DX As Single
            Dim i, j, k, Z, Graficos_Isolinea As Integer
            Dim Cor As PointF
            Dim EnLista As Boolean
            Dim r As Integer
            Dim VecCoord(,) As PointF
            Dim DatIso(), DisMin(), DisMA() As Single
            Dim VecCAM() As Integer
            Dim Pol As Capa.PoliLinea, Pol1 As Capa.PoliLinea
            Dim PosDon As Integer 'Posición del nuevo punto
            Dim TCor() As PointF 'Temporales para almacenar Coordenadas
            Dim X1 As Single
            Dim NumP As Integer
            Dim NumVec As Integer 'Número de puntos vecinos para el suavizado

            ' Saved here and restored at the end, whatever this method leaves in it.
            Dim Tempo As Boolean = ActivarREDIB

            If PasIso = 0 Then
                Exit Sub
            End If

            Dim ThisThread As System.Threading.Thread = System.Threading.Thread.CurrentThread()
            ThisThread.Priority = System.Threading.ThreadPriority.AboveNormal

            CapIso.CapPoliLineas.Clear()

            'Dx es la distancia ENTRE dos columnas
            '       dy es la distancia entre dos filas.
            DX = (ObjVis.FinX - ObjVis.IniX) / (NumDX + 1)
            DY = (ObjVis.FinY - ObjVis.IniY) / (NumDY + 1)

            X1 = CInt((Dib2GeoX(0) - ObjVis.IniX) / DX)

            ' This is a squared distance, compared against the squared sums in Rec1 below. With DX
            ' = DY = 10 it is 400, so points up to 20 units apart count as adjacent.
            Diag = 2 * (DY ^ 2 + DX ^ 2)

            k = -1

            ' PasIso of zero returns before this loop, because a For with Step 0 never ends. One
            ' entry k is built per contour level from MinDat up to MaxDat.
            For Max = ObjVis.MinDat To ObjVis.MaxDat Step PasIso

                If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                    GoTo Fin_isolineas
                End If

                k = k + 1
                ' Preserve can only grow the last dimension, which is why the level index k is the
                ' second subscript. Each level has room for every cell centre both scans can reach.
                ReDim Preserve VecCoord((NumDX + 1) * (NumDY + 1), k)
                ReDim Preserve VecCAM(k), DatIso(k)

                VecCAM(k) = -1
                DatIso(k) = Max

                ReDim Preserve DisMA(k), DisMin(k)
                DisMA(k) = Single.PositiveInfinity
                DisMin(k) = Single.PositiveInfinity

                For i = 0 To NumDX
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    X = (i + 0.5) * DX + ObjVis.IniX

                    For j = 0 To NumDY - 1
                        If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                            GoTo Fin_isolineas
                        End If

                        Y = (j + 0.5) * DY + ObjVis.IniY

                        ' Strict comparisons, so a cell value exactly equal to the level is not a
                        ' crossing. Datos must span 0..NumDX by 0..NumDY, since j + 1 and i + 1
                        ' reach those bounds.
                        EnLista = (Datos(i, j) < Max And Datos(i, j + 1) > Max) Or _
                        (Datos(i, j) > Max And Datos(i, j + 1) < Max)

                        If EnLista Then
                            VecCAM(k) += 1
                            VecCoord(VecCAM(k), k).X = X
                            VecCoord(VecCAM(k), k).Y = Y

                            ' DisMA and DisMin hold the smallest X and the smallest Y of this
                            ' level's points. Together they form the corner the ordering pass
                            ' measures from.
                            If DisMA(k) > X Then DisMA(k) = X
                            If DisMin(k) > Y Then DisMin(k) = Y

                        End If
                    Next j
                Next i

                For j = 0 To NumDY
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    Y = (j + 0.5) * DY + ObjVis.IniY

                    For i = 0 To NumDX - 1
                        If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                            GoTo Fin_isolineas
                        End If

                        X = (i + 0.5) * DX + ObjVis.IniX
                        EnLista = (Datos(i, j) < Max And Datos(i + 1, j) > Max) Or _
                                (Datos(i, j) > Max And Datos(i + 1, j) < Max)

                        ' Both scans place a point at the centre of cell (i, j), so a cell already
                        ' added by the vertical scan is skipped here.
                        For r = 0 To VecCAM(k)
                            If VecCoord(r, k).X = X Then
                                If VecCoord(r, k).Y = Y Then EnLista = False
                            End If
                        Next r

                        If EnLista Then
                            VecCAM(k) += 1
                            VecCoord(VecCAM(k), k).X = X
                            VecCoord(VecCAM(k), k).Y = Y
                            If DisMA(k) > X Then DisMA(k) = X
                            If DisMin(k) > Y Then DisMin(k) = Y
                        End If
                    Next i
                Next j

            Next Max
            Graficos_Isolinea = 0

            ' The upper bound is read once, before k is reused as the counter, so this visits
            ' every level built above. When MinDat is above MaxDat, k stays -1 and nothing runs.
            For k = 0 To k
                If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                    GoTo Fin_isolineas
                End If

                'Acondiciona la lista 
                For i = 0 To VecCAM(k) - 1
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    Rec1 = (VecCoord(i, k).X - DisMA(k)) ^ 2

                    Rec1 += (VecCoord(i, k).Y - DisMin(k)) ^ 2

                    For j = i + 1 To VecCAM(k)
                        Rec = (VecCoord(j, k).X - DisMA(k)) ^ 2
                        Rec += (VecCoord(j, k).Y - DisMin(k)) ^ 2

                        If Rec1 > Rec Then
                            Cor = VecCoord(i, k)
                            VecCoord(i, k) = VecCoord(j, k)
                            VecCoord(j, k) = Cor
                            Rec1 = Rec
                        End If
                    Next j

                Next i

                ' Greedy chaining: the nearest remaining point is moved to i + 1. Ties keep the
                ' earlier index, so the corner ordering above decides them.
                For i = 0 To VecCAM(k) - 1
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    Rec1 = (VecCoord(i, k).X - VecCoord(i + 1, k).X) ^ 2
                    Rec1 += (VecCoord(i, k).Y - VecCoord(i + 1, k).Y) ^ 2
                    PosDon = i + 1 'Selecciona el punto mas cercano, y establece la posición del punto a permutar

                    For j = i + 2 To VecCAM(k) 'Hay que permutar la primera posicion de la lista VecCord()
                        Rec = (VecCoord(i, k).X - VecCoord(j, k).X) ^ 2
                        Rec += (VecCoord(i, k).Y - VecCoord(j, k).Y) ^ 2

                        If Rec1 > Rec Then
                            PosDon = j
                            Rec1 = Rec
                        End If
                    Next j

                    Cor = VecCoord(i + 1, k)
                    VecCoord(i + 1, k) = VecCoord(PosDon, k)
                    VecCoord(PosDon, k) = Cor

                    'Termina de acondicionar los datos en la lista

                Next i

                For i = 0 To VecCAM(k)
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If
                    X = VecCoord(i, k).X
                    Y = VecCoord(i, k).Y

                    EnLista = False

                    ' A point joins the first polyline of this level whose last point lies within
                    ' Diag. Only polylines from Graficos_Isolinea on belong to the current level.
                    For r = Graficos_Isolinea To CapIso.CapPoliLineas.Count
                        Pol = CapIso.CapPoliLineas.Item(r)

                        Rec1 = (X - Pol.Punto(Pol.TotalPuntos).X) ^ 2
                        Rec1 += (Y - Pol.Punto(Pol.TotalPuntos).Y) ^ 2

                        If Rec1 <= Diag Then

                            Pol.Add(New PointF(X, Y))

                            EnLista = True
                            Exit For
                        End If
                    Next r

                    If EnLista = False Then
                        'Si la isolinea no esta en la lista la agrega suponiendo ES EL INICIO DE UNA NUEVA ISOLINEA

                        Pol = New Capa.PoliLinea(CapIso, DatIso(k))
                        Pol.Tag = Format(DatIso(k), IsolForText)

                        Pol.Add(New PointF(X, Y))

                        CapIso.CapPoliLineas.Add(Pol)
                    End If

                    Pol.ID = DatIso(k)
                Next i

                'Compone las poligonales
                'Organiza las poligonales en un aregla 

                i = Graficos_Isolinea
                ' Count is checked again on every pass because RemoveAt shrinks the list while
                ' joining.
                Do While i <= CapIso.CapPoliLineas.Count

                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    Pol = CapIso.CapPoliLineas.Item(i)

                    For r = i + 1 To CapIso.CapPoliLineas.Count

                        Pol1 = CapIso.CapPoliLineas.Item(r)
                        Rec1 = (Pol.Punto(0).X - Pol1.Punto(0).X) ^ 2
                        Rec1 += (Pol.Punto(0).Y - Pol1.Punto(0).Y) ^ 2

                        If Rec1 <= Diag Then
                            ' Each point of Pol1 is inserted at the front in turn, so Pol1 ends up
                            ' reversed and its start meets the start of Pol.
                            For j = 0 To Pol1.TotalPuntos

                                Pol.Add(New PointF(0, 0))

                                For Z = Pol.TotalPuntos To 1 Step -1
                                    Pol.Punto(Z) = Pol.Punto(Z - 1)
                                Next Z

                                Pol.Punto(0) = Pol1.Punto(j)

                            Next j
                            CapIso.CapPoliLineas.RemoveAt(r)

                            Exit For

                        Else

                            Rec1 = (Pol.Punto(0).X - Pol1.Punto(Pol1.TotalPuntos).X) ^ 2
                            Rec1 += (Pol.Punto(0).Y - Pol1.Punto(Pol1.TotalPuntos).Y) ^ 2

                            If Rec1 <= Diag Then

                                For j = 0 To Pol.TotalPuntos
                                    Pol1.Add(Pol.Punto(j))
                                Next j

                                ' Here Pol itself is removed, so the scan starts again from this
                                ' level's first polyline; i += 1 brings it back to
                                ' Graficos_Isolinea.
                                CapIso.CapPoliLineas.RemoveAt(i)
                                i = Graficos_Isolinea - 1

                                Exit For

                            Else

                                Rec1 = (Pol.Punto(Pol.TotalPuntos).X - Pol1.Punto(0).X) ^ 2
                                Rec1 += (Pol.Punto(Pol.TotalPuntos).Y - Pol1.Punto(0).Y) ^ 2

                                If Rec1 <= Diag Then

                                    For j = 0 To Pol1.TotalPuntos
                                        Pol.Add(Pol1.Punto(j))
                                    Next j

                                    CapIso.CapPoliLineas.RemoveAt(r)
                                    Exit For

                                Else
                                    Rec1 = (Pol.Punto(Pol.TotalPuntos).X - Pol1.Punto(Pol1.TotalPuntos).X) ^ 2
                                    Rec1 += (Pol.Punto(Pol.TotalPuntos).Y - Pol1.Punto(Pol1.TotalPuntos).Y) ^ 2
                                    If Rec1 <= Diag Then

                                        ' The two ends meet, so Pol1 is appended in reverse order.
                                        For j = Pol1.TotalPuntos To 0 Step -1
                                            Pol.Add(Pol1.Punto(j))
                                        Next j

                                        CapIso.CapPoliLineas.RemoveAt(r)

                                        Exit For
                                    End If

                                End If

                            End If

                        End If
                    Next r

                    i += 1
                Loop

                'Particiona las Poligonales

                For i = Graficos_Isolinea To CapIso.CapPoliLineas.Count
                    If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                        GoTo Fin_isolineas
                    End If

                    Pol = CapIso.CapPoliLineas.Item(i)

                    ReDim TCor(Pol.TotalPuntos)

                    ' The window covers NumVec neighbours on each side. With a last index of 100,
                    ' NumVec is 5, so up to 11 points are averaged.
                    NumVec = Pol.TotalPuntos * (1 / 20)

                    If NumVec < 1 Then
                        NumVec = 1
                    End If

                    For Z = 0 To Pol.TotalPuntos
                        If KeyStatus(System.Windows.Forms.Keys.Escape) Then
                            GoTo Fin_isolineas
                        End If

                        Dim x4, y4 As Single
                        x4 = 0
                        y4 = 0
                        NumP = 0
                        For j = -1 * NumVec To NumVec
                            r = -1
                            If (j + Z >= 0) And (j + Z <= Pol.TotalPuntos) Then
                                r = j + Z
                            Else
                                ' Rec1 still holds the last distance computed before this point.
                                ' Only when it is within Diag does the window wrap around the
                                ' ends; otherwise the average uses fewer points.
                                If Rec1 <= Diag Then

                                    If (Z + j) < 0 Then
                                        r = Pol.TotalPuntos + (Z + j)
                                    ElseIf (Z + j) > (Pol.TotalPuntos - 1) Then
                                        r = j + Z - Pol.TotalPuntos
                                    End If

                                End If
                            End If

                            If r >= 0 Then
                                x4 += Pol.Punto(r).X
                                y4 += Pol.Punto(r).Y
                                NumP += 1
                            End If
                        Next j
                        If NumP > 0 Then
                            ' The averages go into TCor, so every point is smoothed from the
                            ' unsmoothed coordinates.
                            TCor(Z) = New PointF(x4 / NumP, y4 / NumP)
                        Else
                            TCor(Z) = Pol.Punto(Z)
                        End If
                    Next Z

                    For Z = 0 To TCor.Length - 1
                        If Pol.TotalPuntos < Z Then
                            Pol.Add(TCor(Z))
                        Else
                            Pol.Punto(Z) = TCor(Z)
                        End If
                    Next Z

                    ' Appending a copy of the first point closes the polyline under the same Rec1
                    ' test used for wrapping.
                    If Rec1 <= Diag Then
                        Pol.Add(New PointF(Pol.Punto(0).X, Pol.Punto(0).Y))
                    End If

                    If Pol.TotalPuntos < 10 Then
                        Pol.Suavizado = 1
                    End If

                Next i

                ' Later levels start after this index, so polylines already built are never merged
                ' or smoothed again.
                Graficos_Isolinea = CapIso.CapPoliLineas.Count + 1

            Next k

' Reached both on completion and on Escape. After Escape, CapIso keeps the polylines built so far.
Fin_Isolineas:
            VecCAM = Nothing
            VecCoord = Nothing
            DatIso = Nothing
            DisMA = Nothing : DisMin = Nothing
            TCor = Nothing

            CapIso.CalLimites()
            CapIso.Dibujar_ID = SiNO.No
            CapIso.Dibujar_TAG = SiNO.Si

            ' Undoes the raised priority set before the scan.
            ThisThread.Priority = System.Threading.ThreadPriority.Normal
            ThisThread = Nothing

            ' Restores the value saved in Tempo at entry.
            ActivarREDIB = Tempo

        End Sub

        Private Function RegLineal(ByVal X1 As Single, ByVal X2 As Single, ByVal Y1 As Single, ByVal Y2 As Single, ByVal X As Single) As Single
            'Calcula el punto esctrapolado de la recta que pasa por P1(X1,Y1) y P2(X2,Y2)

            Dim m As Single 'pendiente
            Dim b As Single 'punto de interseccion

            m = X2 - X1

            ' A vertical line (X1 = X2) returns Y2 instead of dividing by zero. P1(0,0), P2(2,4)
            ' and X = 3 give 6.
            If m = 0 Then
                Return Y2
            Else
                m = (Y2 - Y1) / m
                b = Y1 - m * X1
                Return (X * m + b)
            End If

        End Function

        Private Function ActNomPal() As String
            'Actualiza los parámetros del no e la paleta

            ActNomPal = ObjVis.NomEscenario(ObjVis.Escenario)

            ' + binds tighter than &, so the 1-based numbers are added before joining. Scenario
            ' "S", Intensidad 0, Momento 2 and FrecEscenario 0.05 give "S_Int:1_Mom:3_Frec:0.050".
            ActNomPal = ActNomPal & "_Int:" & ObjVis.Intensidad + 1 & _
                        "_Mom:" & ObjVis.Momento + 1 & "_Frec:" & Format(ObjVis.FrecEscenario, "0.000")

        End Function

#Region " Propiedades "

#Region "Archivo"

        <SRDescription("Dirección de ubicación inicial de la definición de archivo para la capa"), _
         Browsable(False), _
         SRCategory("Archivo"), _
         SRDisplayName("")> _
        Protected Friend Property PosIniArc() As Long
            Get
                Return IniArch
            End Get

            Set(ByVal Valor As Long)
                IniArch = Valor
            End Set
        End Property

        <SRCategory("Archivo"), _
         SRDescription("Dirección de ubicación final de la definición de archivo para la capa"), _
         SRDisplayName(""), _
         Browsable(False)> _
        Protected Friend Property PosFinArc() As Long
            Get
                Return FinArch
            End Get

            Set(ByVal Valor As Long)
                FinArch = Valor
            End Set
        End Property

#End Region

#End Region

    End Class

End Class
