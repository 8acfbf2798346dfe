Imports Crisis.Geometry

Namespace WELTEZO.FileTypes

    Public Class Enumeraciones
        ''' <summary> Qué magnitud guarda una malla </summary>
        Public Enum TipoVariable
            generica
        End Enum
    End Class

    ''' <summary>
    ''' Formatos de fichero de malla que se escriben. V8: binario "DSBB" (el mismo que abren las
    ''' capas GRD del visor).
    ''' </summary>
    Public Enum VersionesGRNSoportadas
        V8
    End Enum

    ''' <summary>
    ''' Malla regular de valores (nodos desde 1) que se lee y se escribe en ficheros binarios DSBB:
    ''' "DSBB", Nx y Ny como enteros de 16 bits, Xlo Xhi Ylo Yhi Zlo Zhi como reales de 64 bits y
    ''' luego Nx * Ny reales de 32 bits, fila a fila desde Ylo, con X variando primero.
    ''' </summary>
    <Serializable()>
    Public Class ModGRN
        Private mvarTipo As Enumeraciones.TipoVariable
        Private mvarCabecera As GridHeader
        Private mvarZ(,) As Double
        Private mvarZCambiada As Boolean

        Public Sub New()
            mvarCabecera = New GridHeader(0, 0, 0, 0, 0, 0, 0, 0)
            ReDim mvarZ(0, 0)
        End Sub

        Public Sub New(ByVal tipo As Enumeraciones.TipoVariable, ByVal cabecera As GridHeader)
            Me.New(tipo, cabecera.Nx, cabecera.Ny, cabecera.Xlo, cabecera.Xhi, cabecera.Ylo, cabecera.Yhi, cabecera.Zlo, cabecera.Zhi)
        End Sub

        Public Sub New(ByVal tipo As Enumeraciones.TipoVariable, ByVal nx As Integer, ByVal ny As Integer,
                       ByVal xlo As Double, ByVal xhi As Double, ByVal ylo As Double, ByVal yhi As Double,
                       Optional ByVal zlo As Double = 0, Optional ByVal zhi As Double = 0)
            mvarTipo = tipo
            mvarCabecera = New GridHeader(nx, ny, xlo, xhi, ylo, yhi, zlo, zhi)
            ReDim mvarZ(nx, ny)
        End Sub

        Public ReadOnly Property Nx() As Integer
            Get
                Return mvarCabecera.Nx
            End Get
        End Property

        Public ReadOnly Property Ny() As Integer
            Get
                Return mvarCabecera.Ny
            End Get
        End Property

        Public ReadOnly Property Dx() As Double
            Get
                Return mvarCabecera.Dx
            End Get
        End Property

        Public ReadOnly Property Dy() As Double
            Get
                Return mvarCabecera.Dy
            End Get
        End Property

        Public ReadOnly Property Zhi() As Double
            Get
                Return MyGridHeader.Zhi
            End Get
        End Property

        Public ReadOnly Property Zlo() As Double
            Get
                Return MyGridHeader.Zlo
            End Get
        End Property

        ''' <summary> La cabecera, con Zlo y Zhi al día con los valores puestos </summary>
        Public ReadOnly Property MyGridHeader() As GridHeader
            Get
            If mvarZCambiada Then
                Dim zMin As Double = Double.MaxValue, zMax As Double = Double.MinValue
                For i As Integer = 1 To Nx
                    For j As Integer = 1 To Ny
                        zMin = Math.Min(zMin, mvarZ(i, j))
                        zMax = Math.Max(zMax, mvarZ(i, j))
                    Next
                Next
                mvarCabecera.Zlo = zMin : mvarCabecera.Zhi = zMax
                mvarZCambiada = False
            End If
            Return mvarCabecera
            End Get
        End Property

        Public Sub SetZValue(ByVal i As Integer, ByVal j As Integer, ByVal valor As Double)
            mvarZ(i, j) = valor
            mvarZCambiada = True
        End Sub

        Public Function GetZ(ByVal i As Integer, ByVal j As Integer) As Double
            Return mvarZ(i, j)
        End Function

        Public Function InsideGrid(ByVal p As PointType) As Boolean
            Return mvarCabecera.InsideGrid(p)
        End Function

        Public Function GetCoordinates(ByVal i As Integer, ByVal j As Integer) As PointType
            Return mvarCabecera.GetCoordinates(i, j)
        End Function

        ''' <summary> Valor en un punto de la malla, interpolado entre los cuatro nodos que lo rodean </summary>
        Public Function GetZValue(ByVal p As PointType) As Double
            Dim fx As Double = 0, fy As Double = 0
            Dim i As Integer = Celda(p.x, mvarCabecera.Xlo, Dx, Nx, fx)
            Dim j As Integer = Celda(p.y, mvarCabecera.Ylo, Dy, Ny, fy)
            Dim i2 As Integer = Math.Min(i + 1, Nx), j2 As Integer = Math.Min(j + 1, Ny)
            Return (mvarZ(i, j) * (1 - fx) + mvarZ(i2, j) * fx) * (1 - fy) +
                   (mvarZ(i, j2) * (1 - fx) + mvarZ(i2, j2) * fx) * fy
        End Function

        ' Nodo inferior de la celda que contiene v y la fracción de v dentro de ella
        Private Shared Function Celda(ByVal v As Double, ByVal lo As Double, ByVal d As Double, ByVal n As Integer, ByRef f As Double) As Integer
            If d <= 0 Or n < 2 Then Return 1
            Dim t As Double = Math.Min(Math.Max((v - lo) / d, 0), n - 1)
            Dim k As Integer = Math.Min(CInt(Math.Floor(t)), n - 2)
            f = t - k
            Return k + 1
        End Function

        ''' <summary> Multiplica todos los valores por un factor </summary>
        Public Sub Escala(ByVal factor As Double)
            If factor = 1 Then Exit Sub
            For i As Integer = 1 To Nx
                For j As Integer = 1 To Ny
                    mvarZ(i, j) *= factor
                Next
            Next
            mvarZCambiada = True
        End Sub

        ''' <summary> Lee la malla de un fichero DSBB. Devuelve "" si la leyó, o el motivo por el que no </summary>
        Public Function ReadGRNFromFile(ByVal Archivo As String) As String
            Try
                Using fs As New IO.FileStream(Archivo, IO.FileMode.Open, IO.FileAccess.Read), br As New IO.BinaryReader(fs)
                    Return LeerDSBB(br)
                End Using
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ''' <summary> Lee una malla DSBB desde la posición actual del lector. Devuelve "" o el motivo del fallo </summary>
        Public Function LeerDSBB(ByVal br As IO.BinaryReader) As String
            Dim fs As IO.Stream = br.BaseStream
            If fs.Length - fs.Position < 56 OrElse New String(br.ReadChars(4)) <> "DSBB" Then Return "not a DSBB grid"
            Dim n1 As Short = br.ReadInt16(), n2 As Short = br.ReadInt16()
            If fs.Length - fs.Position < 48 + 4L * n1 * n2 Then Return "the file is shorter than its header says"
            Dim cab As New GridHeader(n1, n2, br.ReadDouble, br.ReadDouble, br.ReadDouble, br.ReadDouble, br.ReadDouble, br.ReadDouble)
            ReDim mvarZ(n1, n2)
            For j As Integer = 1 To n2
                For i As Integer = 1 To n1
                    mvarZ(i, j) = br.ReadSingle()
                Next
            Next
            mvarCabecera = cab
            mvarZCambiada = True
            Return ""
        End Function

        ''' <summary> Escribe la malla en el formato pedido (V8: DSBB) </summary>
        Public Sub WriteToFile(ByVal Archivo As String, ByVal version As VersionesGRNSoportadas)
            Using fs As New IO.FileStream(Archivo, IO.FileMode.Create, IO.FileAccess.Write), bw As New IO.BinaryWriter(fs)
                EscribirDSBB(bw)
            End Using
        End Sub

        ''' <summary> Escribe la malla como bloque DSBB en la posición actual del escritor </summary>
        Public Sub EscribirDSBB(ByVal bw As IO.BinaryWriter)
            Dim cab As GridHeader = MyGridHeader
            bw.Write("DSBB".ToCharArray())
            bw.Write(cab.Nx) : bw.Write(cab.Ny)
            bw.Write(cab.Xlo) : bw.Write(cab.Xhi) : bw.Write(cab.Ylo) : bw.Write(cab.Yhi)
            bw.Write(cab.Zlo) : bw.Write(cab.Zhi)
            For j As Integer = 1 To Ny
                For i As Integer = 1 To Nx
                    bw.Write(CSng(mvarZ(i, j)))
                Next
            Next
        End Sub
    End Class

End Namespace
