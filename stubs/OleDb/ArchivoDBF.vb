'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): reader and writer of dBase III/IV tables (.dbf).
' A .dbf is a 32-byte header, 32-byte field descriptors ended by
' 0x0D, then fixed-width text records, each led by a deleted flag.
'-------------------------------------------------------------------
Imports System.IO
Imports System.Text
Imports System.Globalization

Namespace OleDb

  Friend Module ArchivoDBF

    ' Extended properties that keep a field's dBase definition on its DataColumn, so a table read
    ' here is written back with the same field types and widths.
    Friend Const PropTipo As String = "DBF.Tipo"
    Friend Const PropLargo As String = "DBF.Largo"
    Friend Const PropDecimales As String = "DBF.Decimales"

    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ' The language driver byte (offset 29) names the code page of the text fields.
    Private Function Codificacion(ByVal IdIdioma As Byte) As Encoding
      Dim Pagina As Integer
      Select Case IdIdioma
        Case &H1 : Pagina = 437
        Case &H2 : Pagina = 850
        Case Else : Pagina = 1252
      End Select
      Try
        Return Encoding.GetEncoding(Pagina)
      Catch
        Return Encoding.GetEncoding(28591)
      End Try
    End Function

    '---------------------------------------------------------
    'Lee un archivo dBase en una tabla de datos. Los registros
    'marcados como borrados no se leen.
    '---------------------------------------------------------
    Friend Function Leer(ByVal Ruta As String, ByVal Nombre As String) As DataTable
      Dim Datos() As Byte = File.ReadAllBytes(Ruta)
      If Datos.Length < 32 Then Throw New InvalidDataException("'" & Ruta & "' is not a dBase table.")
      Dim NumReg As Integer = BitConverter.ToInt32(Datos, 4)
      Dim LarCab As Integer = BitConverter.ToUInt16(Datos, 8)
      Dim LarReg As Integer = BitConverter.ToUInt16(Datos, 10)
      Dim Cod As Encoding = Codificacion(Datos(29))
      Dim Tabla As New DataTable(Nombre)
      Dim Tipos As New List(Of Char)
      Dim Largos As New List(Of Integer)
      Dim P As Integer = 32
      Dim Suma As Integer = 1

      While P + 32 <= Datos.Length And P < LarCab
        If Datos(P) = &HD Then Exit While
        Dim Fin As Integer = Array.IndexOf(Datos, CByte(0), P, 11)
        If Fin < 0 Then Fin = P + 11
        Dim NomCam As String = Cod.GetString(Datos, P, Fin - P).Trim()
        Dim Tipo As Char = Char.ToUpperInvariant(ChrW(Datos(P + 11)))
        Dim Largo As Integer = Datos(P + 16)
        Dim Deci As Integer = Datos(P + 17)
        Dim Col As New DataColumn(NomCam)
        Select Case Tipo
          Case "N"c, "F"c : Col.DataType = GetType(Double)
          Case "D"c : Col.DataType = GetType(Date)
          Case "L"c : Col.DataType = GetType(Boolean)
          ' A memo field (M), like any type not named above, comes back as the field's own bytes
          ' as text, which for a memo is its block number, since this stub never opens the .dbt
          ' file; Jet returns the memo text itself.
          Case Else : Col.DataType = GetType(String)
        End Select
        Col.ExtendedProperties(PropTipo) = Tipo
        Col.ExtendedProperties(PropLargo) = Largo
        Col.ExtendedProperties(PropDecimales) = Deci
        Tabla.Columns.Add(Col)
        Tipos.Add(Tipo)
        Largos.Add(Largo)
        Suma += Largo
        P += 32
      End While
      If LarReg <= 0 Then LarReg = Suma
      If LarCab + CLng(NumReg) * LarReg > Datos.Length Then NumReg = Math.Max(0, (Datos.Length - LarCab) \ LarReg)

      Dim Valores(Tabla.Columns.Count - 1) As Object
      Tabla.BeginLoadData()
      For I As Integer = 0 To NumReg - 1
        Dim Ini As Integer = LarCab + I * LarReg
        If Datos(Ini) = &H2A Then Continue For
        Dim Pos As Integer = Ini + 1
        For C As Integer = 0 To Tipos.Count - 1
          Valores(C) = Campo(Datos, Pos, Largos(C), Tipos(C), Cod)
          Pos += Largos(C)
        Next
        Tabla.LoadDataRow(Valores, True)
      Next
      Tabla.EndLoadData()
      Tabla.AcceptChanges()
      Return Tabla
    End Function

    Private Function Campo(ByVal Datos() As Byte, ByVal Pos As Integer, ByVal Largo As Integer, ByVal Tipo As Char, ByVal Cod As Encoding) As Object
      Dim Texto As String
      Select Case Tipo
        Case "N"c, "F"c
          Texto = Encoding.ASCII.GetString(Datos, Pos, Largo).Trim()
          Dim Num As Double
          If Texto <> "" AndAlso Double.TryParse(Texto, NumberStyles.Float, Inv, Num) Then Return Num
          Return DBNull.Value
        Case "D"c
          Texto = Encoding.ASCII.GetString(Datos, Pos, Largo).Trim()
          Dim Fecha As Date
          If Date.TryParseExact(Texto, "yyyyMMdd", Inv, DateTimeStyles.None, Fecha) Then Return Fecha
          Return DBNull.Value
        Case "L"c
          Select Case ChrW(Datos(Pos))
            Case "T"c, "t"c, "Y"c, "y"c : Return True
            Case "F"c, "f"c, "N"c, "n"c : Return False
            Case Else : Return DBNull.Value
          End Select
        Case Else
          Return Cod.GetString(Datos, Pos, Largo).TrimEnd(" "c, ChrW(0))
      End Select
    End Function

    '---------------------------------------------------------
    'Escribe una tabla de datos en un archivo dBase IV. Los
    'nombres de campo se cortan a 10 caracteres.
    '---------------------------------------------------------
    Friend Sub Escribir(ByVal Ruta As String, ByVal Tabla As DataTable)
      Dim Cod As Encoding = Codificacion(&H57)
      Dim Filas As New List(Of DataRow)
      For Each Fila As DataRow In Tabla.Rows
        If Fila.RowState <> DataRowState.Deleted Then Filas.Add(Fila)
      Next
      Dim NumCol As Integer = Tabla.Columns.Count
      Dim Nombres(NumCol - 1)() As Byte
      Dim Tipos(NumCol - 1) As Char
      Dim Largos(NumCol - 1) As Integer
      Dim Decis(NumCol - 1) As Integer
      Dim Usados As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
      Dim LarReg As Integer = 1

      For C As Integer = 0 To NumCol - 1
        Nombres(C) = NombreCampo(Tabla.Columns(C).ColumnName, Usados, Cod)
        Definir(Tabla.Columns(C), Filas, Cod, Tipos(C), Largos(C), Decis(C))
        LarReg += Largos(C)
      Next

      Using Flujo As New FileStream(Ruta, FileMode.Create, FileAccess.Write), Esc As New BinaryWriter(Flujo)
        Dim Hoy As Date = Date.Today
        Esc.Write(CByte(&H3))
        Esc.Write(CByte(Hoy.Year - 1900)) : Esc.Write(CByte(Hoy.Month)) : Esc.Write(CByte(Hoy.Day))
        Esc.Write(Filas.Count)
        Esc.Write(CUShort(32 + 32 * NumCol + 1))
        Esc.Write(CUShort(LarReg))
        Dim Reserva(19) As Byte
        Reserva(17) = &H57
        Esc.Write(Reserva)
        For C As Integer = 0 To NumCol - 1
          Dim Desc(31) As Byte
          Array.Copy(Nombres(C), Desc, Nombres(C).Length)
          Desc(11) = AscW(Tipos(C))
          Desc(16) = CByte(Largos(C))
          Desc(17) = CByte(Decis(C))
          Esc.Write(Desc)
        Next
        Esc.Write(CByte(&HD))
        Dim Registro(LarReg - 1) As Byte
        For Each Fila As DataRow In Filas
          For I As Integer = 0 To LarReg - 1 : Registro(I) = &H20 : Next
          Dim Pos As Integer = 1
          For C As Integer = 0 To NumCol - 1
            Dim Texto() As Byte = TextoCampo(Fila(C), Tipos(C), Largos(C), Decis(C), Cod)
            Array.Copy(Texto, 0, Registro, Pos, Math.Min(Texto.Length, Largos(C)))
            Pos += Largos(C)
          Next
          Esc.Write(Registro)
        Next
        Esc.Write(CByte(&H1A))
      End Using
    End Sub

    ' A name cut to 10 bytes that is already taken gets its last characters replaced by a number.
    Private Function NombreCampo(ByVal Nombre As String, ByVal Usados As HashSet(Of String), ByVal Cod As Encoding) As Byte()
      Dim Base As String = Nombre
      While Cod.GetByteCount(Base) > 10
        Base = Base.Substring(0, Base.Length - 1)
      End While
      Dim Final As String = Base
      Dim N As Integer = 0
      While Usados.Contains(Final)
        N += 1
        Dim Suf As String = N.ToString(Inv)
        Final = Base.Substring(0, Math.Min(Base.Length, 10 - Suf.Length)) & Suf
      End While
      Usados.Add(Final)
      Return Cod.GetBytes(Final)
    End Function

    Private Function EsEntero(ByVal T As Type) As Boolean
      Return T Is GetType(Byte) Or T Is GetType(SByte) Or T Is GetType(Short) Or T Is GetType(Integer) Or
             T Is GetType(Long) Or T Is GetType(UShort) Or T Is GetType(UInteger) Or T Is GetType(ULong)
    End Function

    ' Field type, width and decimals: those the column was read with when they still hold its
    ' values, otherwise the smallest that hold them (numbers up to 10 decimals, text up to 254).
    Private Sub Definir(ByVal Col As DataColumn, ByVal Filas As List(Of DataRow), ByVal Cod As Encoding,
                        ByRef Tipo As Char, ByRef Largo As Integer, ByRef Deci As Integer)
      Dim T As Type = Col.DataType
      Dim Orig As Boolean = Col.ExtendedProperties.ContainsKey(PropTipo)
      If T Is GetType(Date) Then
        Tipo = "D"c : Largo = 8 : Deci = 0
      ElseIf T Is GetType(Boolean) Then
        Tipo = "L"c : Largo = 1 : Deci = 0
      ElseIf EsEntero(T) Or T Is GetType(Single) Or T Is GetType(Double) Or T Is GetType(Decimal) Then
        Dim Ent As Integer = 1, Dec As Integer = 0, Hay As Boolean = False
        For Each Fila As DataRow In Filas
          If IsDBNull(Fila(Col)) Then Continue For
          Hay = True
          Dim Texto As String = String.Format(Inv, "{0:0.##########}", Fila(Col))
          Dim Punto As Integer = Texto.IndexOf("."c)
          Ent = Math.Max(Ent, If(Punto < 0, Texto.Length, Punto))
          If Punto >= 0 Then Dec = Math.Max(Dec, Texto.Length - Punto - 1)
        Next
        Tipo = "N"c
        If Orig AndAlso "NF".Contains(CChar(Col.ExtendedProperties(PropTipo))) Then
          Tipo = Col.ExtendedProperties(PropTipo)
          Deci = Col.ExtendedProperties(PropDecimales)
          Largo = Math.Max(CInt(Col.ExtendedProperties(PropLargo)), Ent + If(Deci > 0, Deci + 1, 0))
        ElseIf Not Hay Then
          Largo = If(EsEntero(T), 11, 20) : Deci = If(EsEntero(T), 0, 6)
        Else
          Deci = If(EsEntero(T), 0, Math.Min(Dec, Math.Max(0, 20 - Ent - 1)))
          Largo = Ent + If(Deci > 0, Deci + 1, 0)
        End If
      Else
        Dim Mayor As Integer = 1
        For Each Fila As DataRow In Filas
          If Not IsDBNull(Fila(Col)) Then Mayor = Math.Max(Mayor, Cod.GetByteCount(Convert.ToString(Fila(Col), Inv)))
        Next
        Tipo = "C"c : Deci = 0
        If Orig AndAlso CChar(Col.ExtendedProperties(PropTipo)) = "C"c Then Mayor = Math.Max(Mayor, CInt(Col.ExtendedProperties(PropLargo)))
        Largo = Math.Min(254, Mayor)
      End If
      Largo = Math.Min(255, Math.Max(1, Largo))
    End Sub

    Private Function TextoCampo(ByVal Valor As Object, ByVal Tipo As Char, ByVal Largo As Integer, ByVal Deci As Integer, ByVal Cod As Encoding) As Byte()
      If IsDBNull(Valor) Or Valor Is Nothing Then
        If Tipo = "L"c Then Return Encoding.ASCII.GetBytes("?")
        Return New Byte() {}
      End If
      Select Case Tipo
        Case "D"c
          Return Encoding.ASCII.GetBytes(CDate(Valor).ToString("yyyyMMdd", Inv))
        Case "L"c
          Return Encoding.ASCII.GetBytes(If(CBool(Valor), "T", "F"))
        Case "N"c, "F"c
          Dim Texto As String = String.Format(Inv, "{0:F" & Deci & "}", Valor)
          If Texto.Length > Largo Then Texto = New String("*"c, Largo)
          Return Encoding.ASCII.GetBytes(Texto.PadLeft(Largo))
        Case Else
          Return Cod.GetBytes(Convert.ToString(Valor, Inv))
      End Select
    End Function

  End Module

End Namespace
