' Wraps a hazard grid object obtained from AMEFactory and exposes it through zero-based scenario,
' intensity and moment indices, adding one to each index before every call into that object. Open
' loads the file on a worker thread while the calling thread raises Avance progress, then scans
' grid headers for overall minimum and maximum values and selects indices 0, 0, 0. LeerCabecera,
' run by Open, AplicarConf and ApuntarDatos, fetches the selected sub-grid header that the extent,
' step and range properties read, and raises CambioVisual. Matriz copies the selected intensity
' grid and records its valid-cell count and dimensions.
Imports WELTEZO.HazardGrid
Public Class clsAMEFile

    Private ObjHaz As IAME
    ''' <summary>
    ''' Current zero-based intensity, moment and scenario indices; Open and Close set all three to
    ''' -1 until a file is loaded.
    ''' </summary>
    Private IntACT As Integer
    Private MomACT As Integer
    Private EscACT As Integer
    ''' <summary>
    ''' Header of the selected sub-grid; IniX through MinDat read it directly, so it only changes
    ''' when LeerCabecera, the Escenario setter or Open's scan replaces it.
    ''' </summary>
    Private SubGrilla As WELTEZO.FileTypes.GridHeader
    Private NomFile As String
    ''' <summary>
    ''' Written by the Leyendo worker thread and polled by Open on the calling thread; LecFin marks
    ''' completion and LecOK marks success.
    ''' </summary>
    Private LecFin As Boolean
    Private LecOK As Boolean
    Private NumFil As Integer
    Private NumCol As Integer
    ''' <summary>
    ''' Overall range across scanned headers, seeded in Open with plus and minus 10^100 so the first
    ''' header always replaces both.
    ''' </summary>
    Private MaxAME As Double
    Private MinAME As Double
    ''' <summary>
    ''' Count of non-NaN cells, updated only when Matriz is read.
    ''' </summary>
    Private CelVal As Integer

    Public Sub DisplayMetadata(Optional ByVal SoloLectura As Boolean = False)
        ObjHaz.DisplayMetadata()
    End Sub
    Public ReadOnly Property TipoObj() As String
        Get
            TipoObj = "AME"
        End Get
    End Property
    Public ReadOnly Property Archivo() As String
        Get
            Archivo = ObjHaz.FileName
        End Get
    End Property
    Public ReadOnly Property CeldasValidas() As Integer
        Get
            CeldasValidas = CelVal
        End Get
    End Property
    Public ReadOnly Property Tipo() As String
        Get
            Tipo = ObjHaz.HazardType.ToString
        End Get
    End Property
    ''' <summary>
    ''' Highest valid zero-based index, not a count; for example, 5 scenarios give 4.
    ''' </summary>
    Public ReadOnly Property TotEscen() As Integer
        Get
            TotEscen = ObjHaz.NumScenarios - 1
        End Get
    End Property
    Public ReadOnly Property TotInten() As Integer
        Get
            TotInten = ObjHaz.NumIntensities - 1
        End Get
    End Property
    Public ReadOnly Property TotMomen() As Integer
        Get
            TotMomen = ObjHaz.NumMoments - 1
        End Get
    End Property
    ''' <summary>
    ''' Returns an empty string for any index outside 0..TotEscen instead of raising an error; names
    ''' are trimmed.
    ''' </summary>
    Default Public ReadOnly Property NomEscenario(ByVal Escenario As Integer) As String
        Get
            NomEscenario = ""
            If Escenario < 0 Then GoTo SalNomEscen
            If Escenario > TotEscen Then GoTo SalNomEscen
            NomEscenario = ObjHaz.ScenarioName(Escenario + 1)
            NomEscenario = Trim(NomEscenario)
SalNomEscen:
        End Get
    End Property
    Public ReadOnly Property FrecEscenario() As Double
        Get
            ' Uses the wrapped object's own current scenario number, which follows the last
            ' ReadScenario call rather than EscACT directly.
            FrecEscenario = CType(ObjHaz, IAMEGeneral).Frequency(ObjHaz.CurrentScenarioNumber)
        End Get
    End Property
    Public Property Escenario() As Integer
        Get
            Escenario = EscACT
        End Get
        Set(ByVal EscenAsig As Integer)
            If EscenAsig < 0 Then Exit Property
            If EscenAsig > TotEscen Then Exit Property
            EscACT = EscenAsig
            ' The scenario must be read before its header can be fetched. The two reassignments
            ' below pass the current values, so those setters return early.
            ObjHaz.ReadScenario(EscACT + 1)
            Intensidad = IntACT
            Momento = MomACT
            ' A failing header fetch is ignored and the previous SubGrilla is kept; NumFil and
            ' NumCol are not refreshed here, and CambioVisual is not raised.
            Try
                SubGrilla = ObjHaz.CurrentScenarioGridHeader(IntACT + 1, MomACT + 1)
            Catch
            End Try
        End Set
    End Property
    Public Property Intensidad() As Integer
        Get
            Intensidad = IntACT
        End Get
        Set(ByVal IntenAsig As Integer)
            ' Out-of-range values are ignored silently. No header is reread here; ApuntarDatos or
            ' LeerCabecera does that.
            If IntACT = IntenAsig Then Exit Property
            If IntenAsig < 0 Then Exit Property
            If IntenAsig > TotInten Then Exit Property
            IntACT = IntenAsig
        End Set
    End Property
    Public Property Momento() As Integer
        Get
            Momento = MomACT
        End Get
        Set(ByVal Mom As Integer)
            If MomACT = Mom Then Exit Property
            If Mom < 0 Then Exit Property
            If Mom > TotMomen Then Exit Property
            MomACT = Mom
        End Set
    End Property
    Public ReadOnly Property ColsDat() As Integer
        Get
            ' ColsDat returns NumFil (Nx - 1) and FilsDat returns NumCol (Ny - 1), so each is the
            ' number of intervals between grid nodes along X and Y respectively.
            ColsDat = NumFil
        End Get
    End Property
    Public ReadOnly Property FilsDat() As Integer
        Get
            FilsDat = NumCol
        End Get
    End Property
    Public ReadOnly Property IniX() As Double
        Get
            IniX = SubGrilla.Xlo
        End Get
    End Property
    Public ReadOnly Property IniY() As Double
        Get
            IniY = SubGrilla.Ylo
        End Get
    End Property
    Public ReadOnly Property FinX() As Double
        Get
            FinX = SubGrilla.Xhi
        End Get
    End Property
    Public ReadOnly Property FinY() As Double
        Get
            FinY = SubGrilla.Yhi
        End Get
    End Property
    Public ReadOnly Property PasoX() As Double
        Get
            ' Node spacing, for example Xlo 0, Xhi 100 and Nx 11 give (100 - 0) / 10 = 10.
            PasoX = (FinX - IniX) / ColsDat
        End Get
    End Property
    Public ReadOnly Property PasoY() As Double
        Get
            PasoY = (FinY - IniY) / FilsDat
        End Get
    End Property
    Public ReadOnly Property MaxDat() As Double
        Get
            MaxDat = SubGrilla.Zhi
        End Get
    End Property
    Public ReadOnly Property MinDat() As Double
        Get
            MinDat = SubGrilla.Zlo
        End Get
    End Property
    Public ReadOnly Property Matriz() As Array
        Get
            Dim MatrizVals(,) As Double
            Dim VecAux(0, 0) As Double
            Dim I As Integer, J As Integer
            If Not ArchivoExiste(Archivo) Then Return Nothing
            ' The grid arrives indexed from 1, so row 0 and column 0 of VecAux are skipped and
            ' each cell moves down one index in MatrizVals.
            ObjHaz.GetIntensityGrid(VecAux, Escenario + 1, Intensidad + 1, Momento + 1)
            ReDim MatrizVals(UBound(VecAux, 1) - 1, UBound(VecAux, 2) - 1)
            CelVal = 0
            For I = 0 To UBound(VecAux, 1) - 1
                For J = 0 To UBound(VecAux, 2) - 1
                    MatrizVals(I, J) = VecAux(I + 1, J + 1)
                    If Not Double.IsNaN(MatrizVals(I, J)) Then CelVal += 1
                Next J
            Next I
            ' Overwrites the dimensions taken from the header with those of the returned grid.
            NumFil = UBound(MatrizVals, 1)
            NumCol = UBound(MatrizVals, 2)
            Matriz = MatrizVals
        End Get
    End Property
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double) As Double
        Get

            Dim p As Crisis.Geometry.PointType
            p = New Crisis.Geometry.PointType(PunX, PunY, 0)
            ' The point is built with z = 0; this overload uses the current indices, while the
            ' next takes explicit zero-based ones without range checks.
            Valor = ObjHaz.GetIntensidad(Me.Escenario + 1, Me.Intensidad + 1, Me.Momento + 1, p, Nothing)
        End Get
    End Property
    Public ReadOnly Property Valor(ByVal PunX As Double, ByVal PunY As Double, ByVal Esc As Integer, ByVal Int As Integer, ByVal Mom As Integer) As Double
        Get
            Dim p As Crisis.Geometry.PointType
            p = New Crisis.Geometry.PointType(PunX, PunY, 0)
            Valor = ObjHaz.GetIntensidad(Esc + 1, Int + 1, Mom + 1, p, Nothing)
        End Get
    End Property
    Public ReadOnly Property MaximoAme() As Double
        Get
            MaximoAme = MaxAME
        End Get
    End Property
    Public ReadOnly Property MinimoAme() As Double
        Get
            MinimoAme = MinAME
        End Get
    End Property

    Public Sub AplicarConf()
        LeerCabecera()
    End Sub
    ''' <summary>
    ''' Any out-of-range index leaves all three indices and the header unchanged.
    ''' </summary>
    Public Sub ApuntarDatos(ByVal Escenario As Integer, ByVal Intensidad As Integer, ByVal Momento As Integer)
        If Momento < 0 Then Exit Sub
        If Momento > TotMomen Then Exit Sub
        If Intensidad < 0 Then Exit Sub
        If Intensidad > TotInten Then Exit Sub
        If Escenario < 0 Then Exit Sub
        If Escenario > TotEscen Then Exit Sub
        EscACT = Escenario
        IntACT = Intensidad
        MomACT = Momento
        LeerCabecera()
    End Sub
    Public Event Avance(ByVal Porc As Single)
    Public Event CambioVisual()

    Sub New()
        ' ObjHaz is still unassigned here, so the resulting exception in Close is swallowed by its
        ' Try.
        Close()
    End Sub
    Private Sub Leyendo()
        LecFin = False
        LecOK = False

        Try
            ObjHaz = AMEFactory.getAME(NomFile)
            ' On any exception LecOK stays False, and LecFin is still set afterwards so Open's
            ' wait loop ends.
            LecOK = CType(ObjHaz, IAMEParticular).OpenRead(NomFile)
        Catch ex As Exception
            MsgBox(FormatStr(ex.Message, 50), MsgBoxStyle.Critical Or MsgBoxStyle.SystemModal, "WELTEZO.HazardGrid")
        End Try

        LecFin = True
    End Sub
    Public Function Open(ByVal Archivo As String) As Boolean
        Dim nn As Integer, j As Integer, k As Integer
        Dim T1 As Single, TT As Single, Porc As Single
        Dim LecOKTot As Boolean
        Dim thRead As System.Threading.Thread

        EscACT = -1
        IntACT = -1
        MomACT = -1

        RaiseEvent Avance(0)
        LecOKTot = False
        If Not ArchivoExiste(Archivo) Then Return False
        NomFile = Archivo
        LecFin = False
        thRead = New System.Threading.Thread(AddressOf Leyendo)
        thRead.Priority = Threading.ThreadPriority.Normal
        thRead.Start()
        T1 = Microsoft.VisualBasic.Timer
        ' Busy-waits for the worker, raising Avance every half second with a value that grows by
        ' 0.1 and wraps to 0 once it exceeds 1.
        Do While Not LecFin
            If Microsoft.VisualBasic.Timer - T1 > 0.5 Then
                Porc = Porc + 0.1
                If Porc > 1 Then Porc = 0
                T1 = CSng(Microsoft.VisualBasic.Timer)
                RaiseEvent Avance(Porc)
            End If
        Loop
        LecOKTot = LecOK
        ' Returns False when the worker reported failure, leaving indices at -1.
        If Not LecOK Then Exit Function
        MinAME = 10 ^ 100
        MaxAME = -10 ^ 100
        If Not ArchivoExiste(Archivo) Then Return LecOKTot
        T1 = CSng(Microsoft.VisualBasic.Timer)
        TT = T1
        For nn = 0 To ObjHaz.NumScenarios - 1
            ObjHaz.ReadScenario(nn + 1)
            For j = 0 To ObjHaz.NumIntensities - 1
                For k = 0 To ObjHaz.NumMoments - 1
                    SubGrilla = ObjHaz.CurrentScenarioGridHeader(j + 1, k + 1)
                    If SubGrilla.Zlo < MinAME Then MinAME = SubGrilla.Zlo
                    If SubGrilla.Zhi > MaxAME Then MaxAME = SubGrilla.Zhi
                Next
            Next
            ' DoEvents keeps the interface responsive during the scan, and progress is the
            ' fraction of scenarios passed.
            If Microsoft.VisualBasic.Timer - T1 > 0.5 Then
                T1 = CSng(Microsoft.VisualBasic.Timer)
                System.Windows.Forms.Application.DoEvents()
                Porc = CSng(nn / ObjHaz.NumScenarios)
                RaiseEvent Avance(Porc)
            End If
            ' Every 10 seconds the index jumps ahead by an eighth of the scenario count, so later
            ' scenarios are sampled; with 81 scenarios it advances 10, plus 1 from Next.
            If Microsoft.VisualBasic.Timer - TT > 10 Then
                nn = CInt(nn + (ObjHaz.NumScenarios - 1) / 8)
                TT = CSng(Microsoft.VisualBasic.Timer)
            End If
        Next
        EscACT = 0
        IntACT = 0
        MomACT = 0
        LeerCabecera()
        Return LecOKTot
    End Function
    Public Sub Close()
        EscACT = -1
        IntACT = -1
        MomACT = -1
        Try
            CType(ObjHaz, IAMEParticular).Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub Dispose()
        Me.Close()
        Try
            System.GC.Collect()
        Catch
        End Try
    End Sub
    Public Sub LeerCabecera()
        ' Exits silently when no existing file is set, leaving header and dimensions as they were.
        If Not ArchivoExiste(NomFile) Then Exit Sub
        ObjHaz.ReadScenario(EscACT + 1)
        SubGrilla = ObjHaz.CurrentScenarioGridHeader(IntACT + 1, MomACT + 1)
        NumFil = SubGrilla.Nx - 1
        NumCol = SubGrilla.Ny - 1
        RaiseEvent CambioVisual()
    End Sub
    Protected Function ArchivoExiste(ByVal Archivo As String) As Boolean
        Try
            ' An empty name or any exception from the file check yields False.
            If Archivo = "" Then
                Return False
            End If
            Return My.Computer.FileSystem.FileExists(Archivo)
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
