Imports Crisis.Geometry
Imports WELTEZO.FileTypes

Namespace Global.WELTEZO.HazardGrid

    ''' <summary>
    ''' Lector del AME binario simple (el de cada fichero de un conjunto anidado). Formato, con los
    ''' tipos de BinaryWriter: el nombre de la clase (cadena), el bloque binario de los metadatos,
    ''' NumScenarios, NumIntensities, NumMoments, HazardType y RandomType (Int32), y por cada escenario
    ''' su nombre (cadena), su frecuencia (Double) y, intensidad por intensidad y momento por momento,
    ''' una malla DSBB completa.
    ''' </summary>
    Public Class AMENormal
        Inherits AMEGeneral
        Implements IAME

        ''' <summary> Posición en el fichero de cada escenario, desde 1 </summary>
        Private mvarPosiciones() As Long
        ''' <summary> Mallas del escenario actual, (intensidad, momento) desde 1 </summary>
        Private mvarMallas(,) As ModGRN

        Public Function OpenRead(ByVal Archivo As String) As Boolean Implements IAMEParticular.OpenRead
            If Not IO.File.Exists(Archivo) Then Return False
            Try
                Using fs As New IO.FileStream(Archivo, IO.FileMode.Open, IO.FileAccess.Read), br As New IO.BinaryReader(fs)
                    br.ReadString() ' nombre de la clase
                    mvarMetaDatos.leerBinario(br)
                    mvarNumScenarios = br.ReadInt32()
                    mvarNumIntensities = br.ReadInt32()
                    mvarNumMoments = br.ReadInt32()
                    mvarHazardType = CType(br.ReadInt32(), TipoAmenaza)
                    mvarRandomType = CType(br.ReadInt32(), WELTEZO.RandomFunctions.TipoDistribucion)
                    ReDim mvarPosiciones(mvarNumScenarios)
                    ReDim mvarFrecuencias(mvarNumScenarios)
                    ReDim mvarNombreEscenarios(mvarNumScenarios)
                    For esc As Integer = 1 To mvarNumScenarios
                        mvarPosiciones(esc) = fs.Position
                        mvarNombreEscenarios(esc) = br.ReadString()
                        mvarFrecuencias(esc) = br.ReadDouble()
                        ' se saltan las mallas: 4 + 2 + 2 + 6 * 8 bytes de cabecera y Nx * Ny reales
                        For k As Integer = 1 To mvarNumIntensities * mvarNumMoments
                            fs.Seek(4, IO.SeekOrigin.Current)
                            Dim nx As Short = br.ReadInt16(), ny As Short = br.ReadInt16()
                            fs.Seek(48 + 4L * nx * ny, IO.SeekOrigin.Current)
                        Next
                    Next
                    If fs.Position > fs.Length Then Return False
                End Using
            Catch
                Return False
            End Try
            mvarFileName = Archivo
            mvarCurrentScenarioNumber = 0
            ReDim mvarMallas(mvarNumIntensities, mvarNumMoments)
            ReadScenario(1)
            Active = True
            Return True
        End Function

        Public Sub Close() Implements IAMEParticular.Close
            mvarMallas = Nothing
            mvarCurrentScenarioNumber = 0
            mvarFileName = ""
            Active = False
        End Sub

        Public ReadOnly Property CurrentScenario() As Object Implements IAMEParticular.CurrentScenario
            Get
                Return mvarMallas
            End Get
        End Property

        Default Public Overrides ReadOnly Property CurrentScenarioGridHeader(ByVal NumIntensity As Integer, ByVal NumMoment As Integer) As GridHeader
            Get
                Return mvarMallas(NumIntensity, NumMoment).MyGridHeader
            End Get
        End Property

        Public Overrides Function GetIntensidad(ByVal NumScenario As Integer, ByVal NumInt As Integer, ByVal NumMoment As Integer, ByVal Posicion As PointType, ByVal Argumentos() As Double) As Double
            If NumScenario <> mvarCurrentScenarioNumber Then ReadScenario(NumScenario)
            If mvarMallas(NumInt, NumMoment).InsideGrid(Posicion) Then Return mvarMallas(NumInt, NumMoment).GetZValue(Posicion)
            Return Double.NaN
        End Function

        Public Overrides Sub ReadScenario(ByVal NumScenario As Integer)
            If NumScenario = mvarCurrentScenarioNumber Then Exit Sub
            If NumScenario < 1 Or NumScenario > mvarNumScenarios Then
                Throw New IndexOutOfRangeException("An attempt has been made to read an unexistent scenario, number " & NumScenario)
            End If
            Using fs As New IO.FileStream(mvarFileName, IO.FileMode.Open, IO.FileAccess.Read), br As New IO.BinaryReader(fs)
                fs.Position = mvarPosiciones(NumScenario)
                br.ReadString() : br.ReadDouble()
                For numInt As Integer = 1 To mvarNumIntensities
                    For numMom As Integer = 1 To mvarNumMoments
                        mvarMallas(numInt, numMom) = New ModGRN()
                        Dim strError As String = mvarMallas(numInt, numMom).LeerDSBB(br)
                        If strError <> "" Then Throw New Exception("Error reading scenario " & NumScenario & " of " & mvarFileName & ": " & strError)
                    Next
                Next
            End Using
            mvarCurrentScenarioNumber = NumScenario
        End Sub
    End Class

End Namespace
