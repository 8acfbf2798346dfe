Imports System.IO
Imports System.Text

''' <summary>
''' Writes the small shapefiles (.shp/.shx/.dbf) and Surfer grids (.grd) the tests read.
''' </summary>
Module ArchivosPrueba

    Function Carpeta() As String
        ' An 8-character GUID prefix gives each call its own folder.
        Dim C As String = Path.Combine(Path.GetTempPath(), "saigtest_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(C)
        Return C
    End Function

    ''' <summary>
    ''' Polygon shapefile (type 5), one square per entry of Cuadros (x, y, side), with a .dbf of
    ''' fields NOM (C 10) and VAL (N 8.2).
    ''' </summary>
    Sub EscribirPoligonos(ByVal Raiz As String, ByVal Cuadros As Double(,), ByVal Nombres As String(), ByVal Valores As Double())
        Dim N As Integer = Cuadros.GetLength(0)
        Dim Shp As New MemoryStream, Shx As New MemoryStream
        ' Shape type 4 + bounding box 32 + part count 4 + point count 4 + one part index 4 + 5
        ' points of 16 = 128 bytes.
        Dim Largo As Integer = 4 + 32 + 4 + 4 + 4 + 5 * 16   'bytes of each record's content
        For Each S In {Shp, Shx}
            Dim W As New BinaryWriter(S)
            ' The file code 9994 is big-endian, followed by five unused integers.
            W.Write(Grande(9994)) : For k = 1 To 5 : W.Write(0) : Next
            ' The file length is in 16-bit words. For N = 2, .shp is (100 + 2 * 136) / 2 = 186 and
            ' .shx is (100 + 16) / 2 = 58.
            W.Write(Grande(If(S Is Shp, (100 + N * (8 + Largo)) \ 2, (100 + N * 8) \ 2)))
            ' Version and shape type are little-endian, unlike the fields before them.
            W.Write(1000) : W.Write(5)
            ' The box runs from the first square's lower-left corner to the last square's
            ' upper-right corner. Callers therefore list squares from lowest to highest.
            W.Write(Cuadros(0, 0)) : W.Write(Cuadros(0, 1))
            W.Write(Cuadros(N - 1, 0) + Cuadros(N - 1, 2)) : W.Write(Cuadros(N - 1, 1) + Cuadros(N - 1, 2))
            ' The Z and M ranges are zero.
            For k = 1 To 4 : W.Write(0.0#) : Next
        Next
        Dim WP As New BinaryWriter(Shp), WX As New BinaryWriter(Shx)
        For i = 0 To N - 1
            Dim X As Double = Cuadros(i, 0), Y As Double = Cuadros(i, 1), L As Double = Cuadros(i, 2)
            ' The offset is read before the record is written, so it is where this record starts
            ' in .shp, counted in words.
            WX.Write(Grande(CInt(Shp.Position \ 2))) : WX.Write(Grande(Largo \ 2))
            WP.Write(Grande(i + 1)) : WP.Write(Grande(Largo \ 2))
            WP.Write(5) : WP.Write(X) : WP.Write(Y) : WP.Write(X + L) : WP.Write(Y + L)
            ' One part of five points, starting at point 0.
            WP.Write(1) : WP.Write(5) : WP.Write(0)
            ' Up, right, down, then back to the start: a closed clockwise ring.
            For Each P In {X, Y, X, Y + L, X + L, Y + L, X + L, Y, X, Y}
                WP.Write(P)
            Next
        Next
        File.WriteAllBytes(Raiz & ".shp", Shp.ToArray) : File.WriteAllBytes(Raiz & ".shx", Shx.ToArray)
        Dim Filas As New List(Of String())
        ' The invariant culture guarantees a decimal point, as in "3.50".
        For i = 0 To N - 1 : Filas.Add({Nombres(i), Valores(i).ToString("0.00", Globalization.CultureInfo.InvariantCulture)}) : Next
        EscribirDBF(Raiz & ".dbf", {"NOM", "VAL"}, {"C"c, "N"c}, {10, 8}, {0, 2}, Filas)
    End Sub

    Sub EscribirDBF(ByVal Archivo As String, ByVal Campos As String(), ByVal Tipos As Char(), ByVal Anchos As Integer(), ByVal Dec As Integer(), ByVal Filas As List(Of String()))
        Dim W As New BinaryWriter(File.Create(Archivo))
        ' One deletion-flag byte, then the field widths.
        Dim LargoReg As Integer = 1 + Anchos.Sum
        W.Write(CByte(3)) : W.Write(New Byte() {100, 1, 1}) : W.Write(Filas.Count)
        ' The header is 32 bytes, plus 32 per field, plus the terminator byte; 20 reserved bytes
        ' follow.
        W.Write(CShort(32 + 32 * Campos.Length + 1)) : W.Write(CShort(LargoReg)) : W.Write(New Byte(19) {})
        For c = 0 To Campos.Length - 1
            Dim Nom(10) As Byte : Encoding.ASCII.GetBytes(Campos(c)).CopyTo(Nom, 0)
            ' Each descriptor is 32 bytes: 11 for the name, 1 for the type, 4 for the address, 1
            ' for the width, 1 for the decimals and 14 reserved.
            W.Write(Nom) : W.Write(CByte(AscW(Tipos(c)))) : W.Write(0) : W.Write(CByte(Anchos(c))) : W.Write(CByte(Dec(c))) : W.Write(New Byte(13) {})
        Next
        ' Byte 13 ends the field descriptors.
        W.Write(CByte(13))
        For Each F In Filas
            ' A space marks the record as not deleted.
            W.Write(CByte(32))
            For c = 0 To Campos.Length - 1
                ' Character fields are padded on the right, numeric fields on the left.
                Dim T As String = If(Tipos(c) = "C"c, F(c).PadRight(Anchos(c)), F(c).PadLeft(Anchos(c)))
                W.Write(Encoding.ASCII.GetBytes(T))
            Next
        Next
        ' Byte 26 marks the end of the file.
        W.Write(CByte(26)) : W.Close()
    End Sub

    ''' <summary>Surfer binary grid (DSBB): Nx by Ny Singles, row by row from Ylo.</summary>
    Sub EscribirGRD(ByVal Archivo As String, ByVal Nx As Integer, ByVal Ny As Integer, ByVal Xlo As Double, ByVal Xhi As Double, ByVal Ylo As Double, ByVal Yhi As Double, ByVal Valor As Func(Of Integer, Integer, Single))
        Dim W As New BinaryWriter(File.Create(Archivo))
        Dim Zlo As Single = Single.MaxValue, Zhi As Single = Single.MinValue
        ' A first pass finds Zlo and Zhi, because the header needs them before the data.
        For j = 0 To Ny - 1 : For i = 0 To Nx - 1 : Zlo = Math.Min(Zlo, Valor(i, j)) : Zhi = Math.Max(Zhi, Valor(i, j)) : Next : Next
        W.Write(Encoding.ASCII.GetBytes("DSBB")) : W.Write(CShort(Nx)) : W.Write(CShort(Ny))
        W.Write(Xlo) : W.Write(Xhi) : W.Write(Ylo) : W.Write(Yhi) : W.Write(CDbl(Zlo)) : W.Write(CDbl(Zhi))
        ' Row j runs from Ylo upward, with i along x.
        For j = 0 To Ny - 1 : For i = 0 To Nx - 1 : W.Write(Valor(i, j)) : Next : Next
        W.Close()
    End Sub

    ''' <summary>
    ''' Tortuga hazard set (.AME) of 2 scenarios, 2 intensities and 2 moments over 0..2 x 0..2: the
    ''' mean (moment 1) is x + y + 10 * scenario + 100 * (intensity - 1), the deviation (moment 2) is 1.
    ''' </summary>
    Function EscribirAME(ByVal Dir As String) As String
        Dim Esc As New StringBuilder
        For e = 1 To 2
            Esc.AppendFormat("<ESCENARIO id=""{0}""><Name>E{0}</Name><Frequency>0.01</Frequency>", e)
            For k = 1 To 2 : For m = 1 To 2
                    ' Mo copies m for the lambda. For e = 2 and k = 2, Base = 20 + 100 = 120.
                    Dim Nom As String = "e" & e & "i" & k & "m" & m & ".grd", Base As Integer = 10 * e + 100 * (k - 1), Mo As Integer = m
                    Esc.AppendFormat("<Malla IDIntensidad=""{0}"" IDMomento=""{1}"">{2}</Malla>", k, m, Nom)
                    EscribirGRD(Path.Combine(Dir, Nom), 3, 3, 0, 2, 0, 2, Function(i, j) If(Mo = 1, CSng(i + j + Base), 1.0!))
            Next : Next
            Esc.Append("</ESCENARIO>")
        Next
        Dim Arc As String = Path.Combine(Dir, "set.AME")
        File.WriteAllText(Arc, "<?xml version=""1.0""?><AMETortugaRW><HazardType>2</HazardType><NumIntensities>2</NumIntensities>" &
                          "<NumMoments>2</NumMoments><NumScenarios>2</NumScenarios><RandomType>1</RandomType>" &
                          "<METADATOS><Autor>prueba</Autor></METADATOS><ESCENARIOS>" & Esc.ToString & "</ESCENARIOS></AMETortugaRW>")
        Return Arc
    End Function

    Private Function Grande(ByVal V As Integer) As Integer
        ' Reverses the bytes of a little-endian host integer so that it is written big-endian.
        Dim B As Byte() = BitConverter.GetBytes(V) : Array.Reverse(B)
        Return BitConverter.ToInt32(B, 0)
    End Function
End Module
