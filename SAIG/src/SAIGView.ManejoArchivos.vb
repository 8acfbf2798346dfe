Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

#Region " Codigo generado por el Diseñador de Windows Forms "

#End Region

#Region "Propiedades Generales"
    'Variables Protegidas, esto son internas

    'Propiedades, variables para el Publico
    'Matrices
    'Variables 
    'Estas variables determinan donde se tiene que buscar los archivos
    'Version de la libreria que graba
    'Declaracion de Eventos
    '------------------------------------------------------------------------
#End Region

    ''' <summary>
    ''' The fields are read in a fixed order and must match the writer exactly: origin, max,
    ''' layers, grids, scale, Z range, TablaAuto, scale type, then CapObjs. OrgLect allows the
    ''' project to start at an offset inside a larger file.
    ''' </summary>
    Public Function Open(ByVal NomFile As String, ByVal OrgLect As Integer, ByVal Version As Single) As Boolean
        ' ENTRADA:  NomFile = Nombre del Archivo a Leer
        '           OrgLect = Origen donde se empezara a leer.
        ' SALIDA:   Valor Verdadero si pudo abrir el Archivo <falso caso contrario>
        '           Abre el Archivo Saig.lla Pasa las Capas y Grillas al Array
        Dim NumCap, NumGri, Arc As Integer
        Dim INI, FIN As Long
        Dim Colecc As New DataTable
        Arc = FreeFile()
        Try
            RedCoord(Nothing)
            ' Redrawing is held off while the collections are only partly filled. It is
            ' switched back on only after a complete read.
            HabilitarRedibujado = False
            Archivo = NomFile
            OrigenLectura = OrgLect
            VersionFile = Version
            FileOpen(Arc, NomFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            Seek(Arc, OrgLect)
            FileGet(Arc, OrigX)
            FileGet(Arc, OrigY)
            FileGet(Arc, MaxX)
            FileGet(Arc, MaxY)
            FileGet(Arc, NumCap)
            ' A negative count means the file holds no block of this kind, so nothing is read
            ' for it.
            If NumCap >= 0 Then
                Capas.Dimensionar(NumCap, False)
                If Not Capas.Open(Arc) Then FileClose(Arc) : DistArbol() : Return False
                ' Open passes the upper index, so FIN is the end of the last layer.
                ' Repositioning from the index does not depend on where Capas.Open stopped. If
                ' no index is found, reading goes on from the current position.
                If PosArchivos(TipoDato.Capa, NumCap, INI, FIN) Then Seek(Arc, FIN + 8)
            End If
            FileGet(Arc, NumCap)
            If NumCap >= 0 Then
                Grillas.Dimensionar(NumCap, False)
                If Not Grillas.Open(Arc) Then FileClose(Arc) : DistArbol() : Return False
                If PosArchivos(TipoDato.Grilla, NumCap, INI, FIN) Then Seek(Arc, FIN + 8)
            End If
            FileGet(Arc, Esc) : FileGet(Arc, ZMax) : FileGet(Arc, ZMin) : FileGet(Arc, TablaAuto)
            FileGet(Arc, NumCap)
            TipEsc = CType(NumCap, EscPlano)
            CapObjs.Open(Arc)

            'Se define el numero de la capa
            For NumCap = 0 To Capas.Count
                Capas(NumCap).VarCapaId = NumCap
            Next

            'Se define el numero de la grilla
            For NumGri = 0 To Grillas.Count
                Grillas(NumGri).VarGrillaId = NumGri
            Next

            FileClose(Arc)
            HabilitarRedibujado = True
            CamCONF = False
            VentVal = False
            DistArbol()

            'limpiar Vector de las Undos
            ReDim Undos(-1)
            'Problema con redimensionamiento de la matriz,
            'se bloquea cuando se hace undo... la undo 0 y se abre el archivo
            'sin realizar operaciones
            PosUnd = -1
            RaiseEvent MensajeProceso("")
            Open = True
        Catch ex As Exception

            If Arc <> 0 Then FileClose(Arc)
            'Elimina capas y grillas 
            For NumCap = 0 To Capas.Count
                If IsNothing(Capas(NumCap)) Then
                    Capas.Dimensionar(NumCap - 1, True)
                    Exit For
                End If
            Next
            For NumGri = 0 To Grillas.Count
                If IsNothing(Grillas(NumGri)) Then
                    Grillas.Dimensionar(NumGri - 1, True)
                    Exit For
                End If
            Next
            Open = False
        End Try
    End Function
    Protected Shared Function PosArchivos(ByVal TipObj As TipoDato, ByVal Indice As Integer, ByRef IniFil As Long, ByRef FinFil As Long) As Boolean
        ' ENTRADA:  TipObj = Tipo de objeto a buscar
        '           Indice= Numero de objeto
        ' SALIDA:   Devuelve las posiciones inicial y final
        '           Valor Verdadero si lo pudo encontrar

        Dim I, NumObjGrillas, NumObjCapas As Integer
        Dim Arc As Integer
        Dim Tamaño As Long
        Dim TextLeido As String

        If Not My.Computer.FileSystem.FileExists(Archivo) Then Return False

        Arc = FreeFile()
        Tamaño = FileLen(Archivo)
        'Abrimos para Lectura en Modo Binary
        FileOpen(Arc, Archivo, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

        ' The index sits at the end of the file. Seek is 1-based, so the last 14 bytes start
        ' at Tamaño - 13: a 4-byte length followed by the 10 characters "INDEX-SAIG", as
        ' GuardaSTR writes them.
        Seek(Arc, Tamaño - 13) 'Nos vamos al Final del Archivo, hasta atras

        Try
            TextLeido = LeerSTR(Arc) 'Leemos el Index
        Catch ex As Exception
            TextLeido = ""
        End Try
        'Validamos Index del Archivo
        If TextLeido <> "INDEX-SAIG" Then FileClose(Arc) : Return False

        ' The two Integer counts take the 8 bytes just before the marker. Grids come first,
        ' then layers.
        Seek(Arc, Tamaño - 21) 'Nos vamos al Final del Archivo, hasta atras
        'Numero de Objetos
        FileGet(Arc, NumObjGrillas) : FileGet(Arc, NumObjCapas)
        If TipObj = TipoDato.Capa Then 'Posicionamiento para Capas
            If Indice > NumObjCapas Then FileClose(Arc) : Return False
            ' Each index entry is 16 bytes: two Longs, start and end. Layer entries
            ' 0..NumObjCapas lie directly before the counts. Example: NumObjCapas = 2 and
            ' Indice = 2 gives Tamaño - 37.
            I = CInt(Tamaño - 21 - (16 * ((NumObjCapas + 1) - Indice)))
        ElseIf TipObj = TipoDato.Grilla Then 'Posicionamiento para Grillas
            If Indice > NumObjGrillas Then FileClose(Arc) : Return False
            ' Grid entries lie before all layer entries, so the whole layer block is skipped
            ' as well.
            I = CInt(Tamaño - 21 - (16 * ((NumObjCapas + 1) + (NumObjGrillas + 1) - Indice)))
        End If
        Seek(Arc, I)

        FileGet(Arc, IniFil) 'Obtenemos Inicio 
        FileGet(Arc, FinFil)
        FileClose(Arc)
        Return True
    End Function
    Public Sub Close()
        'Descarga el Area de Trabajo
        Dim RCapas, RGrillas As Integer

        EnviarMensaje(My.Resources.ContRes.ContSAIGTxt6)
        Graficos.Clear(Me.BackColor)
        EnviarMensaje(My.Resources.ContRes.ContSAIGTxt7)
        For RCapas = 0 To Capas.Count
            Capas(RCapas).Dispose()
        Next
        Capas.Clear()
        For RGrillas = 0 To Grillas.Count
            Grillas(RGrillas).Dispose()
        Next
        Grillas.Clear()
        PCal.X = -1 : PCal.Y = -1
        Try
            GrafCon.Clear(Me.BackColor)
        Catch ex As Exception

        End Try
        ImaResp = pbAreaGraf.Image

        'Limpiar la tabla
        ReDim DirBusqueda(-1)
        ' BuscarFiles is reset so the next project can prompt again after a user Cancel.
        BuscarFiles = True : BuscarLocal = False
        'Inicializar el vector de Undos
        ReDim Undos(-1)
        PosUnd = -1
        CancelarUndo = False
        RaiseEvent EventoUndo(False, False, True)
        ' The undo file lives beside the executable and is deleted together with the in-memory
        ' undo list.
        If My.Computer.FileSystem.FileExists(NombreDIR(Application.ExecutablePath) & "\Undos.tmp") Then My.Computer.FileSystem.DeleteFile(NombreDIR(Application.ExecutablePath) & "\Undos.tmp")
        ComAct = Comandos.Ninguno
        pbAreaGraf.Cursor = CurVacio

        'Redibujamos las coordenadas
        RedCoord(Nothing)
    End Sub
    Protected Shared Sub GuardaSTR(ByVal Arc As Integer, ByVal Str As String)
        ' ENTRADA:  Arc= Numero de Archivo
        '           Str = String a Agregar
        ' SALIDA:   Agrega el String al Archivo Saig
        Dim Tamaño As Integer
        If Str Is Nothing Then Str = ""
        ' The layout is an Integer length followed by the characters, which LeerSTR reads
        ' back. Nothing is written as length 0.
        Tamaño = Len(Str) : FilePut(Arc, Tamaño) : FilePut(Arc, Str)
    End Sub
    Protected Shared Function LeerFuente(ByVal Arc As Integer) As Font
        ' ENTRADA:  Arc= Numero de Archivo
        ' SALIDA:   Lee la Fuente
        Dim Bold As Integer
        'RECONSTRUYE EL TIPO DE LETRA 
        Dim Txt As String = LeerSTR(Arc)
        FileGet(Arc, Bold)
        ' Only the value 1 means bold, matching the 1/0 that GuardaFuente writes.
        If Bold = 1 Then
            LeerFuente = Str2Font(Txt, True)
        Else
            LeerFuente = Str2Font(Txt, False)
        End If
    End Function
    Protected Shared Sub GuardaFuente(ByVal Arc As Integer, ByVal Fuente As Font)
        ' ENTRADA:  Arc= Numero de Archivo
        '           Fuente = Fuente a Agregar
        ' SALIDA:   Agrega la Fuente al Archivo Saig
        GuardaSTR(Arc, Fuente.ToString)
        FilePut(Arc, If(Fuente.Bold, 1, 0))
    End Sub
    Protected Shared Function LeerSTR(ByVal Arc As Integer) As String
        ' ENTRADA:  Arc= Numero de Archivo
        ' SALIDA:   Retorna el String del Archivo Saig
        Dim Tamaño As Integer, STR As String
        Tamaño = LeerLongitudSTR(Arc)
        ' In Binary mode FileGet reads as many characters as the string already holds. The
        ' buffer must therefore be sized to the stored length first.
        STR = Space(Tamaño)
        FileGet(Arc, STR)
        If STR Is Nothing Then STR = ""
        LeerSTR = STR
    End Function
    Protected Shared Sub LeerSTR(ByVal Arc As Integer, ByRef Valor As String)
        ' ENTRADA:  Arc= Numero de Archivo
        ' SALIDA:   Retorna el String del Archivo Saig
        Dim Tamaño As Integer
        Tamaño = LeerLongitudSTR(Arc)
        Valor = Space(Tamaño)
        FileGet(Arc, Valor)
        If Valor Is Nothing Then Valor = ""
    End Sub
    Private Shared Function LeerLongitudSTR(ByVal Arc As Integer) As Integer
        ' ENTRADA:  Arc= Numero de Archivo
        ' SALIDA:   Longitud del String, limitada a lo que queda del Archivo
        Dim Tamaño As Integer
        FileGet(Arc, Tamaño)
        ' Seek is the 1-based position of the next byte, so LOF - Seek + 1 is the number of
        ' bytes left. A corrupt length throws here, and Open's Catch turns that into a False
        ' result.
        If Tamaño < 0 OrElse Tamaño > LOF(Arc) - Seek(Arc) + 1 Then Throw New System.IO.InvalidDataException()
        Return Tamaño
    End Function
#Region "Operaciones Geometricas"
    Protected Shared Sub CajaPOL(ByRef Puntos() As PointF, ByRef PMin As PointF, ByRef PMax As PointF)
        ' ENTRADA:  Puntos() = Puntos que corresponden a la Poligonal
        ' SALIDA:   PMin y PMax son las Esquinas Maximas y Minimas de una Caja Rectangular
        Dim I As Integer
        ' An empty array leaves PMin at +infinity and PMax at -infinity. Callers must check
        ' for that.
        With PMax
            .X = Single.NegativeInfinity : .Y = Single.NegativeInfinity
        End With

        With PMin
            .X = Single.PositiveInfinity : .Y = Single.PositiveInfinity
        End With

        For I = 0 To Puntos.Length - 1
            If PMax.X < Puntos(I).X Then PMax.X = Puntos(I).X
            If PMax.Y < Puntos(I).Y Then PMax.Y = Puntos(I).Y
            If PMin.X > Puntos(I).X Then PMin.X = Puntos(I).X
            If PMin.Y > Puntos(I).Y Then PMin.Y = Puntos(I).Y
        Next
    End Sub
    Protected Shared Function CentroPOL(ByRef Puntos() As PointF) As PointF
        ' ENTRADA: Puntos() = Puntos que corresponden a la Poligonal
        ' SALIDA: Centro de la Poligonal
        Dim MIN, MAX As PointF
        CajaPOL(Puntos, MIN, MAX)
        ' This is the centre of the bounding box, not the area centroid. For an empty array it
        ' is NaN.
        CentroPOL.X = (MAX.X + MIN.X) / 2 : CentroPOL.Y = (MAX.Y + MIN.Y) / 2
    End Function
    Protected Shared Sub MoverPOL(ByRef Puntos() As PointF, ByRef Origen As PointF, ByRef Destino As PointF)
        ' ENTRADA:  Puntos() = Puntos que corresponden a la Poligonal
        Dim Dx, Dy As Single
        Dx = Destino.X - Origen.X : Dy = Destino.Y - Origen.Y
        For Indice As Integer = 0 To Puntos.Length - 1
            Puntos(Indice).X += Dx : Puntos(Indice).Y += Dy
        Next
    End Sub
    Protected Shared Sub RotarPOL(ByRef Puntos() As PointF, ByRef Origen As PointF, ByVal Angulo As Single)
        Dim CambAng, Distan As Single
        For Indice As Integer = 0 To Puntos.Length - 1
            CambAng = CalAngulo(Origen, Puntos(Indice)) + Angulo
            Distan = CSng((((Puntos(Indice).X - Origen.X) ^ 2) + ((Puntos(Indice).Y - Origen.Y) ^ 2)) ^ 0.5)
            Puntos(Indice).X = Origen.X + CSng(Distan * Math.Cos(CambAng))
            Puntos(Indice).Y = Origen.Y + CSng(Distan * Math.Sin(CambAng))
        Next
    End Sub
    Protected Shared Sub EscalarPOL(ByRef Puntos() As PointF, ByRef Origen As PointF, ByVal EscX As Single, Optional ByVal EscY As Object = Nothing)
        Dim Vx, Vy As Single
        ' With EscY omitted, scaling is uniform. Example: EscX = 2, origin (1,1), point (3,1)
        ' becomes (5,1).
        If IsNothing(EscY) Then EscY = EscX
        For Indice As Integer = 0 To Puntos.Length - 1
            Vx = EscX * (Puntos(Indice).X - Origen.X) : Vy = CSng(EscY * (Puntos(Indice).Y - Origen.Y))
            Puntos(Indice).X = Origen.X + Vx : Puntos(Indice).Y = Origen.Y + Vy
        Next
    End Sub
    Protected Shared Sub PolRegular(ByRef Puntos() As PointF, ByVal Caras As Integer, ByVal Radio As Single)
        Dim Paso, Ang As Single
        ' Fewer than three sides leaves Puntos unchanged.
        If Caras < 3 Then Exit Sub
        Paso = CSng(2 * Math.PI / Caras)
        ReDim Puntos(Caras - 1)
        For Indice As Integer = 0 To Caras - 1
            ' The first vertex is at angle -π/2, that is (0,-Radio). Example: Caras = 4 and
            ' Radio = 1 give roughly (0,-1), (1,0), (0,1), (-1,0).
            Puntos(Indice).X = CSng(Radio * Math.Cos(Ang - Math.PI / 2))
            Puntos(Indice).Y = CSng(Radio * Math.Sin(Ang - Math.PI / 2))
            Ang += Paso
        Next
    End Sub
    Protected Shared Sub PolCruz(ByRef Puntos() As PointF, ByVal Ancho As Single)
        Dim d As Single
        ' The arms are d = Ancho/3 wide and reach ±3d/2 = ±Ancho/2. Example: Ancho = 6 gives
        ' arm half-width 1 and extent ±3.
        d = Ancho / 3
        ReDim Puntos(11)
        Puntos(0).X = 3 * d / 2 : Puntos(0).Y = 1 * d / 2
        Puntos(1).X = 1 * d / 2 : Puntos(1).Y = 1 * d / 2
        Puntos(2).X = 1 * d / 2 : Puntos(2).Y = 3 * d / 2
        Puntos(3).X = -1 * d / 2 : Puntos(3).Y = 3 * d / 2
        Puntos(4).X = -1 * d / 2 : Puntos(4).Y = 1 * d / 2
        Puntos(5).X = -3 * d / 2 : Puntos(5).Y = 1 * d / 2
        Puntos(6).X = -3 * d / 2 : Puntos(6).Y = -1 * d / 2
        Puntos(7).X = -1 * d / 2 : Puntos(7).Y = -1 * d / 2
        Puntos(8).X = -1 * d / 2 : Puntos(8).Y = -3 * d / 2
        Puntos(9).X = 1 * d / 2 : Puntos(9).Y = -3 * d / 2
        Puntos(10).X = 1 * d / 2 : Puntos(10).Y = -1 * d / 2
        Puntos(11).X = 3 * d / 2 : Puntos(11).Y = -1 * d / 2
    End Sub
    Protected Shared Sub PolFlecha(ByRef Puntos() As PointF, ByVal Largo As Single)
        Dim d As Single
        d = Largo / 3
        ReDim Puntos(6)
        ' Puntos(0) stays at (0,0) as the tip. The head is d/2 half-wide and the shaft d/4
        ' half-wide.
        Puntos(1).X = d / 2 : Puntos(1).Y = d
        Puntos(2).X = d / 4 : Puntos(2).Y = d
        Puntos(3).X = d / 4 : Puntos(3).Y = Largo
        Puntos(4).X = -d / 4 : Puntos(4).Y = Largo
        Puntos(5).X = -d / 4 : Puntos(5).Y = d
        Puntos(6).X = -d / 2 : Puntos(6).Y = d
        ' The shift centres the arrow vertically, so Y spans -Largo/2 to Largo/2.
        MoverPOL(Puntos, New PointF(0, Largo / 2), New PointF(0, 0))
    End Sub
#End Region
    Public Overloads Sub Refresh()
        ' Invalidate followed by Update repaints the control at once, before the picture box
        ' refreshes.
        MyBase.Invalidate() : MyBase.Update() : pbAreaGraf.Refresh()
    End Sub
#Region "Funciones Archivo"
    Protected Shared Function BuscarFile(ByVal OrigenDatos As String) As String
        Dim Ext As String
        Dim Indice As Integer
        Dim DLG As OpenFileDialog
        Dim Temp As String

        If OrigenDatos = "" Then Return OrigenDatos
        If Not BuscarLocal AndAlso My.Computer.FileSystem.FileExists(OrigenDatos) Then Return OrigenDatos

        Ext = UCase(NombreEXT(OrigenDatos))
        'la variable buscar files indica si se quiere realizar la busqueda de los archivos
        For Indice = 0 To DirBusqueda.Length - 1
            ' Each search folder is tried first directly and then through a subfolder named
            ' after the file's parent folder. For ...\zonaA\x.shp and folder F, it tries
            ' F\x.shp and then F\zonaA\x.shp.
            Temp = DirBusqueda(Indice) & "\" & NombreFILE(OrigenDatos)
            If My.Computer.FileSystem.FileExists(Temp) Then Return Temp
            Temp = NombreFILE(NombreDIR(OrigenDatos))
            Temp = DirBusqueda(Indice) & "\" & Temp & "\" & NombreFILE(OrigenDatos)
            If My.Computer.FileSystem.FileExists(Temp) Then Return Temp
        Next

        ' The prompt is reached only when the loop ran through every folder without returning.
        If Indice > DirBusqueda.Length - 1 And BuscarFiles Then
            ' The answer is compared with Yes and Cancel.
            Indice = MsgBox(FormatStr(My.Resources.ContRes.ContSAIGTxt8 & NomDirCorto(OrigenDatos, 40) & " " & My.Resources.ContRes.ContSAIGTxt9 & vbNewLine & My.Resources.ContRes.ContSAIGTxt10, 80), MsgBoxStyle.Information Or MsgBoxStyle.YesNoCancel)
            If Indice = MsgBoxResult.Yes Then
                Dim Filtro As String
                DLG = New OpenFileDialog
                With DLG
                    .CheckPathExists = True : .AddExtension = True
                    .Multiselect = False
                    If Ext = "SHP" Then
                        Filtro = "ESRI Shapefile"
                    ElseIf Ext = "AME" Then
                        Filtro = "WELTEZO Hazard file"
                    ElseIf Ext = "DAT" Then
                        Filtro = "WELTEZO vulnerability file"
                    ElseIf Ext = "GRD" Then
                        Filtro = "Golden grid file"
                    Else
                        Filtro = My.Resources.ContRes.ContSAIGTxt11
                    End If

                    ' Example: Ext "SHP" gives "ESRI Shapefile (*.shp)|*.shp".
                    Filtro = Filtro & " (*." & LCase(Ext) & ")|*." & LCase(Ext)
                    .Title = My.Resources.ContRes.ContSAIGTxt12 & NomDirCorto(OrigenDatos, 40) & "]"
                    .Filter = Filtro 'Filtro de busqueda
                    .FileName = NombreFILE(OrigenDatos)
                    If .ShowDialog() = DialogResult.OK Then
                        OrigenDatos = .FileName
                    End If

                    .Dispose()
                End With
                DLG = Nothing
            ElseIf Indice = MsgBoxResult.Cancel Then
                ' Cancel stops prompting for every later missing file until Close sets
                ' BuscarFiles back to True. A No answer returns the path unchanged.
                BuscarFiles = False
            End If
        End If

        If BuscarLocal Then If My.Computer.FileSystem.FileExists(OrigenDatos) Then Return OrigenDatos

        Return OrigenDatos
    End Function
    Protected Shared Sub CambioGrilla(ByVal GriOrg As Grilla)
        For I As Integer = 0 To Grillas.Count
            If Grillas(I) Is GriOrg Then
                ' The event is raised only for a visible grid. The loop stops at the first
                ' matching grid that is hidden.
                If Not Grillas(I).Visible Then Exit For
                RaiseEvent GrillaCAMBIO()
            End If
        Next
    End Sub
    Protected Shared Sub CambioDIR()
        RaiseEvent CambioUbicación()
    End Sub
#End Region
    ''' <summary>
    ''' Shoelace formula. The absolute value is taken of the signed total, so self-crossing
    ''' lobes with opposite winding subtract from each other. Example: square (0,0), (2,0),
    ''' (2,2), (0,2) sums to 8 and gives 4.
    ''' </summary>
    Private Function CalAreaPoligono(ByVal Puntos() As PointF) As Double
        'Calculo del area de cualquier forma sin importar que este se intercepte si mismo.
        Dim Indice As Integer
        Dim Area As Double
        Dim UltimoIndice As Integer = Puntos.Length - 1
        ' Fewer than two points returns -1 rather than an area.
        If UltimoIndice < 1 Then Return -1
        If (Puntos(0).X <> Puntos(UltimoIndice).X) Or (Puntos(0).Y <> Puntos(UltimoIndice).Y) Then 'Cerramos el poligono
            UltimoIndice += 1
            ' ReDim Preserve makes a new array bound to the local parameter, so the caller's
            ' array keeps its length.
            ReDim Preserve Puntos(UltimoIndice)
            Puntos(UltimoIndice).X = Puntos(0).X
            Puntos(UltimoIndice).Y = Puntos(0).Y
        End If
        Area = 0
        For Indice = 0 To UltimoIndice - 1
            Area += Puntos(Indice).X * Puntos(Indice + 1).Y
        Next
        For Indice = 0 To UltimoIndice - 1
            Area -= Puntos(Indice).Y * Puntos(Indice + 1).X
        Next
        CalAreaPoligono = 0.5 * Math.Abs(Area)
    End Function
    ''' <summary>
    ''' Law of cosines: the result is the angle at PC, in radians. A zero-length side next to PC
    ''' returns 0.
    ''' </summary>
    Protected Friend Shared Function CalAngTriangulo(ByVal PC As PointF, ByVal P1 As PointF, ByVal P2 As PointF) As Double
        Dim A, B, C, Coss As Double
        C = (((P1.X - P2.X) ^ 2) + ((P1.Y - P2.Y) ^ 2)) ^ 0.5
        A = (((P1.X - PC.X) ^ 2) + ((P1.Y - PC.Y) ^ 2)) ^ 0.5
        B = (((P2.X - PC.X) ^ 2) + ((P2.Y - PC.Y) ^ 2)) ^ 0.5
        If A = 0 Or B = 0 Then
            Coss = 0
        Else
            Coss = ((A ^ 2) + (B ^ 2) - (C ^ 2)) / (2 * A * B)
            Coss = Math.Acos(Coss)
        End If
        Return Coss
    End Function
    ''' <summary>
    ''' CalAngTriangulo signed by the turn from P1 to P2 around PC: negative when it is clockwise.
    ''' </summary>
    Protected Friend Shared Function CalAngGirado(ByVal PC As PointF, ByVal P1 As PointF, ByVal P2 As PointF) As Double
        CalAngGirado = CalAngTriangulo(PC, P1, P2)
        If CDbl(P1.X - PC.X) * CDbl(P2.Y - PC.Y) - CDbl(P1.Y - PC.Y) * CDbl(P2.X - PC.X) < 0 Then CalAngGirado = -CalAngGirado
    End Function
    Protected Shared Function CalAngulo(ByVal P1 As PointF, ByVal P2 As PointF) As Double
        Dim Dx, Dy, Angulo As Double
        ' Rounding to 7 decimals makes tiny float differences count as exact zero, so
        ' axis-aligned cases land in the branches below.
        Dx = Math.Round((P2.X - P1.X) * 10000000.0F, 0) / 10000000
        Dy = Math.Round((P2.Y - P1.Y) * 10000000.0F, 0) / 10000000
        Angulo = 0
        If Dx <> 0 Then Angulo = Math.Atan(Dy / Dx)
        If (Dx = 0 And Dy = 0) Then
            Angulo = 0
        ElseIf (Dx < 0 And Dy = 0) Then
            Angulo = Math.PI
        ElseIf (Dx = 0 And Dy > 0) Then
            Angulo = Math.PI / 2
        ElseIf (Dx = 0 And Dy < 0) Then
            Angulo = Math.PI * 1.5
        ElseIf Dx > 0 And Dy > 0 Then
            'Cuadrante 1 Angulo entre 0 y Pi/2
        ElseIf Dx < 0 And Dy > 0 Then
            'Cuadrante 2 Angulo entre Pi/2 y Pi
            Angulo += Math.PI
        ElseIf Dx < 0 And Dy < 0 Then
            'Cuadrante 3 Angulo entre Pi y 3Pi/2
            Angulo += Math.PI
        ElseIf Dx > 0 And Dy < 0 Then
            'Cuadrante 4 Angulo entre 3Pi/2 y 2Pi
            Angulo += Math.PI * 2
        End If
        Return Angulo
    End Function
    Protected Shared Function Str2Array(ByVal TXT As String, ByRef DATOS() As Integer) As Integer
        'Lee un Text separado por punto y coma ";" y los retorna en un array de enteros
        'retorna el indice del ultimo dato
        Dim Cont As Integer
        ' Empty text returns -1 and leaves DATOS untouched.
        If TXT = "" Then Return -1
        Cont = -1
        While InStr(TXT, ";", CompareMethod.Binary) > 0
            Cont += 1
            ReDim Preserve DATOS(Cont)
            DATOS(Cont) = CInt(ValNum(Mid(TXT, 1, InStr(TXT, ";", CompareMethod.Binary) - 1)))
            TXT = Mid(TXT, InStr(TXT, ";", CompareMethod.Binary) + 1)
        End While

        ' A trailing ";" adds no entry. "1;2;3" returns 2 with DATOS = {1,2,3}.
        If TXT <> "" Then
            Cont += 1
            ReDim Preserve DATOS(Cont)
            DATOS(Cont) = CInt(ValNum(TXT))
        End If
        Return Cont
    End Function
    Protected Shared Function Array2Str(ByRef DAT() As Integer) As String
        'Lee un array de integer y lo retorna como un String separado por punto y coma ";"
        Dim TXT As String
        On Error GoTo Final
        For I As Integer = 0 To UBound(DAT)
            TXT = TXT & ";" & CStr(DAT(I))
        Next
        ' The loop builds ";1;2", and Mid drops the leading separator to give "1;2". An error
        ' jumps past this trim and returns TXT as it stands.
        TXT = Mid(TXT, 2)
        On Error GoTo 0
Final:
        Array2Str = TXT
    End Function
End Class
