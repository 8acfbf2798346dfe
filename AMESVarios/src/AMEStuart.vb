' Provides a hazard base set whose binary file holds only a header (class name, metadata, scenario
' count) and whose grids are generated in memory instead of read from disk. OpenWrite writes the
' header and keeps the stream open, AddScenario only raises the count, and Close rewinds and
' rewrites the header so the final count reaches the file. OpenRead reads that header back, fixes
' the shape to one intensity and two moments, and calls ReadScenario(1), which fills both moment
' grids over the fixed BoundsXY box. The lookup members then serve values from mvarMom whatever
' scenario or intensity number they are passed.
Imports System.IO
Imports WELTEZO.HazardGrid
Imports Crisis.Geometry
Imports WELTEZO.FileTypes


Public Class AMEStuart
    Inherits WELTEZO.HazardGrid.AMEGeneral
    Implements IAME


    ''' <summary>
    ''' Moment grids live at indexes 1 and 2 after OpenRead; element 0 is allocated but never
    ''' filled.
    ''' </summary>
    Dim mvarMom() As ModGRN
    ''' <summary>
    ''' Stays open between OpenWrite or OpenRead and Close; Close uses its CanWrite to decide
    ''' whether the header must be rewritten.
    ''' </summary>
    Dim mvarFs As FileStream

    ''' <summary>
    ''' Adds a new scenario to the baseset (must be opened for write)
    ''' </summary>
    Public Sub AddScenario()
        ' Only the in-memory count changes; it reaches the file when Close rewrites the header.
        mvarNumScenarios += 1
    End Sub

    Public Sub OpenWrite(ByVal Archivo As String)
        'Si hay que abrir el archivo en modo binario
        mvarFs = New System.IO.FileStream(Archivo, FileMode.Create, FileAccess.Write)
        Dim Writter As New System.IO.BinaryWriter(mvarFs)
        ' Header order is class name, metadata, Int32 scenario count, and OpenRead reads it back
        ' in that order.
        Writter.Write(MyClassName)
        MyBase.Metadata.escribirBinario(Writter)
        Writter.Write(mvarNumScenarios)
        mvarFileName = Archivo

    End Sub
    Public Sub Close() Implements IAME.Close
        If mvarFs.CanWrite Then
            'Ojo aqui hay que hacer el rewind del fichero mvarFS para actualizar 
            'los datos del escenario
            Dim Writter As New BinaryWriter(mvarFs)
            ' Writing the same fields from position 0 overwrites the header in place, replacing
            ' the count written at open with the value after any AddScenario calls, as long as
            ' name and metadata serialize to the same length as before.
            mvarFs.Position = 0
            Writter.Write(MyClassName)
            MyBase.Metadata.escribirBinario(Writter)
            Writter.Write(mvarNumScenarios)
        End If
        mvarFs.Close()
        mvarFileName = ""
    End Sub

    Public ReadOnly Property CurrentScenario() Implements IAME.CurrentScenario
        Get
            Return mvarMom
        End Get
    End Property

    Public Overrides Sub GetIntensityGrid(ByRef Grid(,) As Double, ByVal numScenario As Integer, ByVal numIntensity As Integer, ByVal numMoment As Integer)
        ' ReDim bounds are inclusive, so the array runs 0..Nx by 0..Ny and row and column 0 stay
        ' zero; the size comes from moment 1 and only moment numMoment is copied.
        ReDim Grid(mvarMom(1).Nx, mvarMom(1).Ny)
        Dim I As Integer, J As Integer
        For I = 1 To mvarMom(1).Nx
            For J = 1 To mvarMom(1).Ny
                Grid(I, J) = mvarMom(numMoment).GetZ(I, J)
            Next J
        Next I

    End Sub


    Public Function OpenRead(ByVal Archivo As String) As Boolean Implements IAME.OpenRead

        'Si se hay que abrir el archivo en modo binario
        mvarFs = New System.IO.FileStream(Archivo, FileMode.Open, FileAccess.Read)
        Dim Reader As New System.IO.BinaryReader(mvarFs)

        Try
            ' The class name is read only to move past it.
            Dim NombreClase As String = Reader.ReadString
            mvarMetaDatos.leerBinario(Reader)
            mvarNumScenarios = Reader.ReadInt32
        Catch
            ' Closing before rethrowing releases the file when the header cannot be parsed.
            mvarFs.Close()
            Throw
        End Try

        mvarFileName = Archivo
        ' The shape is fixed, not stored in the file: one intensity, two moments, and each
        ' scenario named by its number with frequency 0.001, e.g. scenario 3 becomes "Stuart
        ' scenario 3".
        mvarNumIntensities = 1
        mvarHazardType = HazardType.Maximum
        mvarNumMoments = 2
        ReDim mvarMom(2)
        ' Zero lets the ReadScenario(1) call below get past its early exit.
        mvarCurrentScenarioNumber = 0
        ReDim mvarFrecuencias(mvarNumScenarios)
        ReDim mvarNombreEscenarios(mvarNumScenarios)

        For I As Integer = 1 To mvarNumScenarios
            mvarNombreEscenarios(I) = "Stuart scenario " & I
            mvarFrecuencias(I) = 0.001
        Next
        ReadScenario(1)
        Return True

    End Function
    Public Overrides Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer, ByVal NumMoment As Integer, ByVal Posicion As PointType, ByVal Argumentos() As Double) As Double
        ' Points outside the moment's grid give NaN.
        If mvarMom(NumMoment).InsideGrid(Posicion) Then
            Return mvarMom(NumMoment).GetZValue(Posicion)
        Else
            Return Double.NaN
        End If

    End Function


    Default Public Overrides ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As WELTEZO.FileTypes.GridHeader
        Get
            Return mvarMom(NumMoment).MyGridHeader
        End Get
    End Property

    ''' <summary>
    ''' Reads a scenario previously to reading the first Intensity at that scenario
    ''' </summary>
    Public Overrides Sub ReadScenario(ByVal NumScenario As Integer)

        ' Asking again for the same number keeps the generated values, so they stay stable between
        ' calls for one scenario.
        If NumScenario = mvarCurrentScenarioNumber Then Exit Sub
        With BoundsXY
            mvarMom(1) = New ModGRN(4, 100, 100, .Xmin, .Xmax, .Ymin, .Ymax)
            mvarMom(2) = New ModGRN(4, 100, 100, .Xmin, .Xmax, .Ymin, .Ymax)
            For I As Integer = 1 To mvarMom(1).MyGridHeader.Nx
                For J As Integer = 1 To mvarMom(1).MyGridHeader.Ny
                    ' Moment 1 gets Rnd()*100, a value in [0, 100), and moment 2 is 0.3
                    ' everywhere; the values depend on the random sequence, not on NumScenario.
                    Dim tmpVal As Double = Math.Abs(Rnd() * 100)
                    mvarMom(1).SetZValue(I, J, tmpVal)
                    mvarMom(2).SetZValue(I, J, 0.3)
                Next J
            Next I
            mvarCurrentScenarioNumber = NumScenario
        End With
    End Sub

    Public Overrides ReadOnly Property BoundsXY() As Crisis.Geometry.BoundingBox
        Get
            ' Fixed 0..5 box on both axes, which ReadScenario uses to span both grids.
            Return New BoundingBox(0, 5, 0, 5)
        End Get
    End Property


    Public Overrides Function GetBoundsXYZ(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As WELTEZO.FileTypes.GridHeader
        Return mvarMom(NumMoment).MyGridHeader
    End Function
End Class
