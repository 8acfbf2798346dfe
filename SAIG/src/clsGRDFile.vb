''' <summary>
''' Reads a binary grid file tagged DSBB, made of a 56-byte header (node counts, X, Y and value
''' ranges) followed by one 4-byte float per node, stored row after row. Open must be called first:
''' it checks the signature on a worker thread while raising Avance progress ticks, then
''' LeerCabecera fills the header fields that every other member reads. Matriz loads the whole grid
''' into a Double array, while Valor seeks straight to the one node nearest a point, and neither
''' keeps the file open between calls. The scenario, intensity and moment members return fixed
''' single-layer answers and ignore any value they are given.
''' </summary>
Public Class clsGRDFile
    '
    '   "Golden Graphic Software, Inc *.grd
    '   DSBB...DCOL.DROW.DSTART.DX.DSTART.DY.DSCALE.DUNDEF.Real*4...
    '
    Private NomFile As String
    ''' <summary>
    ''' Completion flag for the signature check. Leyendo sets it on the worker thread and Open polls
    ''' it in a busy loop, so Leyendo has to set it to True on every path or Open never returns.
    ''' </summary>
    Private LecFin As Boolean
    ''' <summary>
    ''' Result of the signature check, read by Open only after LecFin turns True.
    ''' </summary>
    Private LecOK As Boolean
    ''' <summary>
    ''' Highest row index, one less than the row count in the header; loops run from 0 to this value
    ''' inclusive.
    ''' </summary>
    Private NumFil As Integer
    Private NumCol As Integer
    Private MaxGRDX As Double
    Private MinGRDX As Double
    Private MaxGRDY As Double
    Private MinGRDY As Double
    Private MaxGRD As Double
    Private MinGRD As Double
    ''' <summary>
    ''' Count of cells read by the last Matriz call, so it stays 0 until Matriz runs.
    ''' </summary>
    Private CelVal As Integer
    '
    Public Event Avance(ByVal Porc As Single)
    Public Event CambioVisual()
    '
    Public ReadOnly Property TipoObj() As String
        Get
            Return "GRD"
        End Get
    End Property
    '
    Public ReadOnly Property Archivo() As String
        Get
            Return NomFile
        End Get
    End Property
    '
    Public ReadOnly Property CeldasValidas() As Integer
        Get
            Return CelVal
        End Get
    End Property
    '
    ' Descripción de la grilla
    '
    Public ReadOnly Property Tipo() As String
        Get
            Return "Golden grid file"
        End Get
    End Property

    Public ReadOnly Property TotEscen() As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TotInten() As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property TotMomen() As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The grid has only one scenario, so the index is ignored and the file name's root is
    ''' returned.
    ''' </summary>
    Public ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
        Get
            Return modManFiles.NombreRAIZ(modManFiles.NombreFILE(NomFile))
        End Get
    End Property

    Public ReadOnly Property FrecEscenario() As Double
        Get
            Return -1
        End Get
    End Property

    Public Property Escenario() As Integer
        Get
            Return 0
        End Get
        Set(ByVal NumEsc As Integer)
        End Set
    End Property

    Public Property Intensidad() As Integer
        Get
            Return 0
        End Get
        Set(ByVal NumIntens As Integer)
        End Set
    End Property

    Public Property Momento() As Integer
        Get
            Return 0
        End Get
        Set(ByVal NumMom As Integer)
        End Set
    End Property

    Public ReadOnly Property ColsDat() As Integer
        Get
            Return NumCol
        End Get
    End Property

    Public ReadOnly Property FilsDat() As Integer
        Get
            Return NumFil
        End Get
    End Property

    Public ReadOnly Property IniX() As Double
        Get
            Return MinGRDX
        End Get
    End Property

    Public ReadOnly Property IniY() As Double
        Get
            Return MinGRDY
        End Get
    End Property

    Public ReadOnly Property FinX() As Double
        Get
            Return MaxGRDX
        End Get
    End Property

    Public ReadOnly Property FinY() As Double
        Get
            Return MaxGRDY
        End Get
    End Property

    ''' <summary>
    ''' Spacing between nodes, which is why it divides by the highest index and not the node count:
    ''' 11 columns spanning X 0 to 100 give NumCol 10 and a step of 10.
    ''' </summary>
    Public ReadOnly Property PasoX() As Double
        Get
            Return (FinX - IniX) / ColsDat
        End Get
    End Property

    Public ReadOnly Property PasoY() As Double
        Get
            Return (FinY - IniY) / FilsDat
        End Get
    End Property

    Public ReadOnly Property MaxDat() As Double
        Get
            Return MaxGRD
        End Get
    End Property

    Public ReadOnly Property MinDat() As Double
        Get
            Return MinGRD
        End Get
    End Property

    ''' <summary>
    ''' Checks that the header sizes fit the file before reading anything, then reads every node
    ''' into Datos(column, row), so element (0,0) holds the first value stored after the header.
    ''' </summary>
    Public ReadOnly Property Matriz() As System.Array
        Get
            ' Devuelve las alturas del mapa
            Dim Datos(,) As Double
            Dim f, c As Integer
            Dim pvar As Single
            Dim NumArch As Integer
            '
            If Not ArchivoExiste(Archivo) Then Return Nothing
            '
            ' Las dimensiones de la cabecera deben corresponder al tamaño del archivo
            If NumCol < 0 OrElse NumFil < 0 Then Return Nothing
            ' The 56 header bytes plus four bytes per node; for an 11 by 11 grid that is 56 +
            ' 121*4 = 540 bytes at minimum.
            If FileLen(NomFile) < 56 + CLng(NumCol + 1) * CLng(NumFil + 1) * Len(pvar) Then Return Nothing
            ReDim Datos(NumCol, NumFil)
            '
            ' Abre el archivo
            '

            NumArch = FreeFile()
            FileOpen(NumArch, NomFile, OpenMode.Binary)
            ' Positions are 1-based, so 57 is the first byte after the 56-byte header.
            Seek(NumArch, 57)
            '
            ' Lee los datos
            '
            CelVal = 0
            For f = 0 To NumFil
                For c = 0 To NumCol
                    FileGet(NumArch, pvar)
                    Datos(c, f) = pvar
                    ' Counts every cell, with no test on the value, so after a full read it equals
                    ' (NumCol+1)*(NumFil+1).
                    CelVal += 1

                Next c
            Next f
            ' La  matriz se recibe de izquierda a derecha y de arriba abajo
            '
            ' Cierra el archivo
            FileClose(NumArch)
            Return Datos
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored value of the grid node closest to the point, with no interpolation, or
    ''' NaN when the point lies outside the header's X/Y range or the file is gone.
    ''' </summary>
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double) As Double
        Get
            Dim DisX As Double
            Dim DisY As Double
            Dim PosX As Long
            Dim PosY As Long
            Dim dvar As Double
            Dim Dist As Double
            Dim menor As Double
            Dim DisXL As Long
            Dim DisYL As Long
            Dim FileNum As Integer
            Dim XG(1, 3) As Long

            menor = 1.0E+25
            '
            If PunX > MaxGRDX Then Return Double.NaN
            If PunX < MinGRDX Then Return Double.NaN
            If PunY > MaxGRDY Then Return Double.NaN
            If PunY < MinGRDY Then Return Double.NaN
            '
            If Not ArchivoExiste(Archivo) Then Return Double.NaN

            Dim pvar As Single
            ' Fractional node indices: with MinX 0 and PasoX 10, PunX 37 gives DisX 3.7.
            DisX = (PunX - MinGRDX) / PasoX
            DisY = (PunY - MinGRDY) / PasoY
            ' Rounds the fractional index down. An exact node index is kept as is.
            PosX = Int(DisX)
            PosY = Int(DisY)
            ' A point exactly on the upper edge gives an index equal to the highest index;
            ' clamping it keeps PosX+1 and PosY+1 inside the grid, and the corner search still
            ' picks the edge node.
            If PosY >= NumFil Then PosY = NumFil - 1
            If PosX >= NumCol Then PosX = NumCol - 1
            '
            ' Armo coordenadas de los 4 puntos posibles
            XG(0, 0) = PosX
            XG(1, 0) = PosY
            XG(0, 1) = PosX + 1
            XG(1, 1) = PosY
            XG(0, 2) = PosX
            XG(1, 2) = PosY + 1
            XG(0, 3) = PosX + 1
            XG(1, 3) = PosY + 1
            '
            DisXL = PosX
            DisYL = PosY
            '
            For PosX = 0 To 3
                ' Squared distance in index units. For DisX 3.7 and DisY 2.2 the four corners
                ' score 0.53, 0.13, 1.13 and 0.73, so node (4,2) is chosen.
                Dist = (DisX - XG(0, PosX)) ^ 2 + (DisY - XG(1, PosX)) ^ 2
                ' The strict comparison keeps the earlier corner on a tie, in the order listed in
                ' XG.
                If Dist < menor Then
                    menor = Dist
                    DisXL = XG(0, PosX)
                    DisYL = XG(1, PosX)

                End If
            Next PosX
            ' PosX is reused as a scratch variable here: first it holds the value size, then the
            ' byte position.
            FileNum = FreeFile()
            FileOpen(FileNum, NomFile, OpenMode.Binary)
            PosX = Len(pvar)
            ' Desplazamiento para leer el dato.
            PosX = CLng(57 + (DisXL + DisYL * (NumCol + 1)) * PosX)
            ' Row-major offset; for node (4,2) with NumCol 10 the position is 57 + (4 + 2*11)*4 =
            ' 161.
            Seek(FileNum, PosX)
            FileGet(FileNum, pvar)
            ' Cerradura
            FileClose(FileNum)
            Return pvar
        End Get
    End Property

    ''' <summary>
    ''' Extra indices are ignored because the grid has only one layer.
    ''' </summary>
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double, ByVal Esc As Integer, ByVal Int As Integer, ByVal Mom As Integer) As Double
        Get
            Return Me.Valor(PunX, PunY)
        End Get
    End Property

    ''' <summary>
    ''' Comes from the header's value range and is not computed from the data read.
    ''' </summary>
    Public ReadOnly Property MaximoAme() As Double
        Get
            Return MaxGRD
        End Get
    End Property

    Public ReadOnly Property MinimoAme() As Double
        Get
            Return MinGRD
        End Get
    End Property

    Public Sub AplicarConf()
        '
    End Sub

    Public Sub ApuntarDatos(ByVal Escenario As Integer, ByVal Intensidad As Integer, ByVal Momento As Integer)
        '
    End Sub

    Public Sub New()
        ' Close is empty, so building the object leaves every field at its default until Open
        ' runs.
        Close()
    End Sub
    '
    Private Sub Leyendo()
        'Lee la cabecera
        '
        Dim TipoArch As String
        Dim NumArch As Integer
        '
        TipoArch = Space(4)
        LecFin = False
        NumArch = FreeFile()
        Try
            FileOpen(NumArch, NomFile, OpenMode.Binary)
            ' The string was pre-sized to four characters, so this reads exactly the four
            ' signature bytes.
            FileGet(NumArch, TipoArch, , False)
            If TipoArch = "DSBB" Then
                LecOK = True
            Else
                MsgBox(FormatStr("The file Golden grd with format not recognized", 50), vbCritical, _
                    "Grilla GRD")
                LecOK = False
            End If
        Catch excep As Exception
            MsgBox(FormatStr(excep.Message, 50), vbCritical + vbSystemModal, _
                "Grilla GRD")
            LecOK = False
        End Try
        FileClose(NumArch)
        ' Set after the close and outside the Try, so it runs on success, on a wrong signature and
        ' after a caught exception alike.
        LecFin = True
    End Sub

    Public Function Open(ByVal Archivo As String) As Boolean
        ' Lee la cabecera y los datos mínimos
        ' para seleccionar.
        Dim t1 As Single
        Dim Progreso As Single
        Dim th As System.Threading.Thread

        ' Avance reports a value between 0 and 1; after this first tick it only cycles during the
        ' wait and is not tied to real progress.
        RaiseEvent Avance(0)
        '
        Open = False
        If Not ArchivoExiste(Archivo) Then Return False
        NomFile = Archivo
        '
        th = New System.Threading.Thread(AddressOf Leyendo)
        th.Priority = System.Threading.ThreadPriority.Normal
        LecFin = False
        th.Start()
        t1 = DateAndTime.Timer
        '
        While LecFin = False
            ' DateAndTime.Timer counts seconds, so a tick is raised about every half second,
            ' adding 0.1 and wrapping to 0 after passing 1.
            If DateAndTime.Timer - t1 > 0.5 Then
                Progreso += 0.1
                If Progreso > 1 Then Progreso = 0
                t1 = DateAndTime.Timer
                RaiseEvent Avance(Progreso)
            End If
        End While
        Open = LecOK
        If Not LecOK Then Exit Function
        ' Runs only after the signature has passed, so the header fields are never filled from a
        ' file with a different format.
        LeerCabecera()
        Return Open
    End Function
    '
    Public Sub Close()
    End Sub
    '
    Public Sub Dispose()
        Me.Close()
        Try
            GC.Collect()
        Catch
            ' Do nothing
        End Try
    End Sub
    '
    Public Sub LeerCabecera()
        Dim NumArch As Integer
        Dim BufCab As Short
        Dim BufDou As Double
        '
        'Verifica si el archivo existe
        If Not ArchivoExiste(Archivo) Then Exit Sub

        NumArch = FreeFile()
        FileOpen(NumArch, NomFile, OpenMode.Binary)

        ' Skips the four signature bytes; two 16-bit counts follow, then six Doubles filling bytes
        ' 9 to 56.
        Seek(NumArch, 5)
        ' Número de columnas (primer y segundo byte)
        FileGet(NumArch, BufCab)
        ' Stored as highest index (count minus 1), the form that Matriz, Valor and PasoX all
        ' expect.
        NumCol = BufCab - 1
        FileGet(NumArch, BufCab)
        NumFil = BufCab - 1
        FileGet(NumArch, BufDou)
        MinGRDX = BufDou ' OK
        FileGet(NumArch, BufDou)
        MaxGRDX = BufDou
        FileGet(NumArch, BufDou)
        MinGRDY = BufDou ' Ok
        FileGet(NumArch, BufDou)
        MaxGRDY = BufDou
        FileGet(NumArch, BufDou)
        MinGRD = BufDou ' Ok
        FileGet(NumArch, BufDou)
        MaxGRD = BufDou

        FileClose(NumArch)

    End Sub
    '
    ' Verifica si existe el archivo
    '
    Protected Function ArchivoExiste(ByVal Archivo As String) As Boolean
        Try
            ' Empty names and any exception from the file system both count as a missing file.
            If Archivo = "" Then Return False
            Return My.Computer.FileSystem.FileExists(Archivo)
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
