'-------------------------------------------------------------------
' Stand-in for the Jet 4.0 OLE DB provider (System.Data.OleDb on
' Windows): runs the Jet SQL the program sends, on DataTables:
'   SELECT * | [c] [AS a], ... | MAX/MIN/SUM/AVG/VAR/COUNT([c]) AS a, ...
'     [INTO [dBase IV;DATABASE=folder].[t] | [t]] FROM [t] [WHERE ...]
'   CREATE TABLE [t]
'   ALTER TABLE [t] ADD [c] datetime|varchar|real|decimal|float|money|int
'   INSERT INTO [t] [([a],...)] VALUES (?|literal, ...)
' Names in brackets may hold "]]" for "]". WHERE conditions and
' aggregates are handed to DataTable.Select and DataTable.Compute.
'-------------------------------------------------------------------
Imports System.IO
Imports System.Text

Namespace OleDb

  Friend Class ConsultaSQL

    Private Enum TipoFicha
      Nombre      ' [name] or a bare word
      Numero
      Cadena      ' 'text'
      Parametro   ' ?
      Simbolo
    End Enum

    Private Structure Ficha
      Dim Tipo As TipoFicha
      Dim Texto As String
      Dim Corchete As Boolean
    End Structure

    ' A column of the select list: Funcion is "" for a plain column.
    Private Class ColumnaSel
      Public Funcion As String = ""
      Public Columna As String
      Public Apodo As String
    End Class

    Private ReadOnly Fichas As New List(Of Ficha)
    Private Pos As Integer
    Private ReadOnly Texto As String
    Private ReadOnly Base As BaseTablas
    Private ReadOnly Valores As List(Of Object)
    Private SiguienteParam As Integer

    '---------------------------------------------------------
    'Ejecuta una sentencia. Devuelve un DataTable para SELECT
    '(sin INTO) y el número de registros afectados para el resto.
    '---------------------------------------------------------
    Friend Shared Function Ejecutar(ByVal Sentencia As String, ByVal Base As BaseTablas, ByVal Parametros As List(Of Object)) As Object
      Return New ConsultaSQL(Sentencia, Base, Parametros).Ejecutar()
    End Function

    Private Sub New(ByVal Sentencia As String, ByVal BaseDatos As BaseTablas, ByVal Parametros As List(Of Object))
      Texto = If(Sentencia, "")
      Base = BaseDatos
      Valores = Parametros
      Dividir()
    End Sub

    Private Function Falla(ByVal Mensaje As String) As Exception
      Return New InvalidOperationException(Mensaje & " (" & Texto & ")")
    End Function

    Private Sub Dividir()
      Dim I As Integer = 0
      Dim S As String = Texto
      While I < S.Length
        Dim C As Char = S(I)
        Dim F As New Ficha
        If Char.IsWhiteSpace(C) Then
          I += 1 : Continue While
        ElseIf C = "["c Then
          Dim Nom As New StringBuilder
          I += 1
          Do
            If I >= S.Length Then Throw Falla("Syntax error: missing ']'.")
            If S(I) = "]"c Then
              If I + 1 < S.Length AndAlso S(I + 1) = "]"c Then
                Nom.Append("]"c) : I += 2 : Continue Do
              End If
              I += 1 : Exit Do
            End If
            Nom.Append(S(I)) : I += 1
          Loop
          F.Tipo = TipoFicha.Nombre : F.Texto = Nom.ToString() : F.Corchete = True
        ElseIf C = "'"c Or C = """"c Then
          Dim Cad As New StringBuilder
          I += 1
          Do
            If I >= S.Length Then Throw Falla("Syntax error: unterminated string.")
            If S(I) = C Then
              If I + 1 < S.Length AndAlso S(I + 1) = C Then
                Cad.Append(C) : I += 2 : Continue Do
              End If
              I += 1 : Exit Do
            End If
            Cad.Append(S(I)) : I += 1
          Loop
          F.Tipo = TipoFicha.Cadena : F.Texto = Cad.ToString()
        ElseIf Char.IsDigit(C) Or (C = "."c AndAlso I + 1 < S.Length AndAlso Char.IsDigit(S(I + 1))) Then
          Dim Ini As Integer = I
          While I < S.Length AndAlso (Char.IsDigit(S(I)) Or S(I) = "."c)
            I += 1
          End While
          If I < S.Length AndAlso (S(I) = "e"c Or S(I) = "E"c) Then
            I += 1
            If I < S.Length AndAlso (S(I) = "+"c Or S(I) = "-"c) Then I += 1
            While I < S.Length AndAlso Char.IsDigit(S(I))
              I += 1
            End While
          End If
          F.Tipo = TipoFicha.Numero : F.Texto = S.Substring(Ini, I - Ini)
        ElseIf Char.IsLetter(C) Or C = "_"c Then
          Dim Ini As Integer = I
          While I < S.Length AndAlso (Char.IsLetterOrDigit(S(I)) Or S(I) = "_"c)
            I += 1
          End While
          F.Tipo = TipoFicha.Nombre : F.Texto = S.Substring(Ini, I - Ini)
        ElseIf C = "?"c Then
          F.Tipo = TipoFicha.Parametro : F.Texto = "?" : I += 1
        Else
          Dim Dos As String = If(I + 1 < S.Length, S.Substring(I, 2), "")
          If Dos = ">=" Or Dos = "<=" Or Dos = "<>" Then
            F.Texto = Dos : I += 2
          ElseIf "=<>(),*.+-/;".IndexOf(C) >= 0 Then
            F.Texto = C : I += 1
          Else
            Throw Falla("Syntax error: unexpected '" & C & "'.")
          End If
          F.Tipo = TipoFicha.Simbolo
        End If
        Fichas.Add(F)
      End While
      ' A final ";" ends the statement.
      If Fichas.Count > 0 AndAlso Fichas(Fichas.Count - 1).Tipo = TipoFicha.Simbolo AndAlso Fichas(Fichas.Count - 1).Texto = ";" Then Fichas.RemoveAt(Fichas.Count - 1)
    End Sub

    Private Function Fin() As Boolean
      Return Pos >= Fichas.Count
    End Function

    ' True when the next token is the keyword or symbol Palabra (a bracketed name never is).
    Private Function Es(ByVal Palabra As String) As Boolean
      If Fin() Then Return False
      Dim F As Ficha = Fichas(Pos)
      If F.Corchete Or F.Tipo = TipoFicha.Cadena Then Return False
      Return String.Equals(F.Texto, Palabra, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function Toma(ByVal Palabra As String) As Boolean
      If Not Es(Palabra) Then Return False
      Pos += 1
      Return True
    End Function

    Private Sub Espera(ByVal Palabra As String)
      If Not Toma(Palabra) Then Throw Falla("Syntax error: '" & Palabra & "' expected.")
    End Sub

    Private Function Nombre() As String
      If Fin() OrElse Fichas(Pos).Tipo <> TipoFicha.Nombre Then Throw Falla("Syntax error: a name was expected.")
      Pos += 1
      Return Fichas(Pos - 1).Texto
    End Function

    Private Function Ejecutar() As Object
      If Toma("SELECT") Then Return Seleccionar()
      If Toma("CREATE") Then
        Espera("TABLE")
        Dim Nom As String = Nombre()
        If Not Fin() Then Throw Falla("Syntax error in CREATE TABLE.")
        Base.Agregar(Nom, New DataTable)
        Return 0
      End If
      If Toma("ALTER") Then
        Espera("TABLE")
        Dim Tab As DataTable = Base.Tabla(Nombre(), True)
        Espera("ADD")
        Toma("COLUMN")
        Dim Col As New DataColumn(Nombre())
        Dim Tipo As String = Nombre().ToLowerInvariant()
        Dim Largo As Integer = 255
        If Toma("(") Then
          If Fin() Then Throw Falla("Syntax error in field definition.")
          Largo = CInt(Fichas(Pos).Texto) : Pos += 1
          Espera(")")
        End If
        If Not Fin() Then Throw Falla("Syntax error in field definition.")
        Select Case Tipo
          Case "datetime" : Col.DataType = GetType(Date)
          Case "varchar" : Col.DataType = GetType(String) : Col.MaxLength = Largo
          Case "real" : Col.DataType = GetType(Single)
          Case "decimal", "money" : Col.DataType = GetType(Decimal)
          Case "float" : Col.DataType = GetType(Double)
          Case "int" : Col.DataType = GetType(Integer)
          ' Only these type names are accepted here; Jet also takes others, such as TEXT, LONG and
          ' SHORT, and those fail in this stub with a syntax error.
          Case Else : Throw Falla("Syntax error in field definition: type '" & Tipo & "'.")
        End Select
        If Tab.Columns.Contains(Col.ColumnName) Then Throw Falla("Field '" & Col.ColumnName & "' already exists in table '" & Tab.TableName & "'.")
        Tab.Columns.Add(Col)
        Return 0
      End If
      If Toma("INSERT") Then Return Insertar()
      ' UPDATE and DELETE statements are refused with the message Jet gives for an unknown
      ' statement, though Jet itself runs them.
      Throw Falla("Invalid SQL statement; expected 'DELETE', 'INSERT', 'PROCEDURE', 'SELECT', or 'UPDATE'.")
    End Function

    Private Function Insertar() As Integer
      Espera("INTO")
      Dim Tab As DataTable = Base.Tabla(Nombre(), True)
      Dim Cols As New List(Of DataColumn)
      If Toma("(") Then
        Do
          Cols.Add(Columna(Tab, Nombre()))
        Loop While Toma(",")
        Espera(")")
      Else
        For Each Col As DataColumn In Tab.Columns
          Cols.Add(Col)
        Next
      End If
      Espera("VALUES")
      Espera("(")
      Dim Fila As DataRow = Tab.NewRow()
      For I As Integer = 0 To Cols.Count - 1
        If I > 0 Then Espera(",")
        Dim Valor As Object = Literal()
        If IsDBNull(Valor) Then
          Fila(Cols(I)) = DBNull.Value
        ElseIf Cols(I).DataType Is GetType(String) Then
          Dim Cad As String = Convert.ToString(Valor, Globalization.CultureInfo.InvariantCulture)
          If Cols(I).MaxLength > 0 AndAlso Cad.Length > Cols(I).MaxLength Then Cad = Cad.Substring(0, Cols(I).MaxLength)
          Fila(Cols(I)) = Cad
        Else
          Fila(Cols(I)) = Convert.ChangeType(Valor, Cols(I).DataType, Globalization.CultureInfo.InvariantCulture)
        End If
      Next
      Espera(")")
      If Not Fin() Then Throw Falla("Syntax error in INSERT INTO statement.")
      Tab.Rows.Add(Fila)
      Return 1
    End Function

    ' A value of VALUES (...): a parameter, a number, a string or NULL.
    Private Function Literal() As Object
      If Fin() Then Throw Falla("Syntax error: a value was expected.")
      Dim Negativo As Boolean = Toma("-")
      Dim F As Ficha = Fichas(Pos)
      Pos += 1
      Select Case F.Tipo
        Case TipoFicha.Parametro
          If SiguienteParam >= Valores.Count Then Throw Falla("No value given for one or more required parameters.")
          SiguienteParam += 1
          Dim V As Object = Valores(SiguienteParam - 1)
          Return If(V Is Nothing, DBNull.Value, V)
        Case TipoFicha.Numero
          Dim N As Double = Double.Parse(F.Texto, Globalization.CultureInfo.InvariantCulture)
          Return If(Negativo, -N, N)
        Case TipoFicha.Cadena
          Return F.Texto
      End Select
      If Not F.Corchete AndAlso String.Equals(F.Texto, "NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
      Throw Falla("Syntax error: '" & F.Texto & "' is not a value.")
    End Function

    Private Function Columna(ByVal Tab As DataTable, ByVal Nom As String) As DataColumn
      If Not Tab.Columns.Contains(Nom) Then Throw Falla("No value given for one or more required parameters: unknown field '" & Nom & "'.")
      Return Tab.Columns(Nom)
    End Function

    ' A name written for DataTable expressions, where "\" and "]" are escaped with "\".
    Private Shared Function NombreExpr(ByVal Nom As String) As String
      Return "[" & Nom.Replace("\", "\\").Replace("]", "\]") & "]"
    End Function

    Private Function Seleccionar() As Object
      Dim Lista As New List(Of ColumnaSel)
      Dim Todo As Boolean = False
      If Toma("*") Then
        Todo = True
      Else
        Do
          Dim Sel As New ColumnaSel
          If Pos + 1 < Fichas.Count AndAlso Not Fichas(Pos).Corchete AndAlso Fichas(Pos + 1).Texto = "(" AndAlso Fichas(Pos + 1).Tipo = TipoFicha.Simbolo Then
            Sel.Funcion = Nombre().ToUpperInvariant()
            If Array.IndexOf({"MAX", "MIN", "SUM", "AVG", "VAR", "COUNT"}, Sel.Funcion) < 0 Then Throw Falla("Undefined function '" & Sel.Funcion & "' in expression.")
            Espera("(")
            Sel.Columna = If(Toma("*"), "*", Nombre())
            Espera(")")
          Else
            Sel.Columna = Nombre()
          End If
          If Toma("AS") Then Sel.Apodo = Nombre()
          Lista.Add(Sel)
        Loop While Toma(",")
      End If

      Dim Destino As String = Nothing
      Dim Externa As String = Nothing
      If Toma("INTO") Then
        Destino = Nombre()
        If Toma(".") Then
          Externa = Destino
          Destino = Nombre()
        End If
      End If
      Espera("FROM")
      Dim Tab As DataTable = Base.Tabla(Nombre(), False)
      Dim Filtro As String = ""
      If Toma("WHERE") Then Filtro = Condicion()
      ' ORDER BY, GROUP BY and joins, which Jet accepts, fail in this stub: after FROM [t] they
      ' stop here, and after WHERE they are copied into the DataTable.Select filter.
      If Not Fin() Then Throw Falla("Syntax error in FROM clause.")

      Dim Resultado As DataTable
      Dim Agregados As Integer = Lista.FindAll(Function(X) X.Funcion <> "").Count
      If Agregados > 0 Then
        If Agregados < Lista.Count Then Throw Falla("You tried to execute a query that does not include the specified expression as part of an aggregate function.")
        Resultado = New DataTable(Tab.TableName)
        Dim Fila As New List(Of Object)
        For I As Integer = 0 To Lista.Count - 1
          Dim Sel As ColumnaSel = Lista(I)
          Dim Valor As Object
          If Sel.Columna = "*" Then
            If Sel.Funcion <> "COUNT" Then Throw Falla("Syntax error in '" & Sel.Funcion & "(*)'.")
            Valor = Tab.Select(Filtro).Length
          Else
            Valor = Tab.Compute(Sel.Funcion & "(" & NombreExpr(Columna(Tab, Sel.Columna).ColumnName) & ")", Filtro)
          End If
          Dim Tipo As Type = If(IsDBNull(Valor), If(Sel.Columna = "*", GetType(Integer), Tab.Columns(Sel.Columna).DataType), Valor.GetType())
          If Sel.Funcion = "VAR" Or Sel.Funcion = "AVG" Then Tipo = GetType(Double)
          If Sel.Funcion = "COUNT" Then Tipo = GetType(Integer)
          Resultado.Columns.Add(If(Sel.Apodo, "Expr" & (1000 + I)), Tipo)
          Fila.Add(Valor)
        Next
        Resultado.Rows.Add(Fila.ToArray())
      Else
        Dim Vista As New DataView(Tab, Filtro, "", DataViewRowState.CurrentRows)
        If Todo Then
          Resultado = Vista.ToTable(Tab.TableName)
        Else
          Dim Nombres As New List(Of String)
          For Each Sel As ColumnaSel In Lista
            Nombres.Add(Columna(Tab, Sel.Columna).ColumnName)
          Next
          Resultado = Vista.ToTable(Tab.TableName, False, Nombres.ToArray())
          For I As Integer = 0 To Lista.Count - 1
            If Lista(I).Apodo IsNot Nothing Then Resultado.Columns(I).ColumnName = Lista(I).Apodo
          Next
        End If
      End If
      Resultado.AcceptChanges()
      If Destino Is Nothing Then Return Resultado

      ' SELECT ... INTO: a dBase folder named in brackets, or a table of this same database.
      If Externa IsNot Nothing Then
        Dim Carpeta As String = Nothing
        Dim Clase As List(Of String) = BaseTablas.Partes(Externa, ";"c)
        If Clase(0).Trim().IndexOf("dBase", StringComparison.OrdinalIgnoreCase) <> 0 Then Throw Falla("Could not find installable ISAM.")
        For Each Parte As String In Clase
          If Parte.Trim().StartsWith("DATABASE=", StringComparison.OrdinalIgnoreCase) Then Carpeta = BaseTablas.Ruta(Parte.Trim().Substring(9).Trim(""""c))
        Next
        If Carpeta Is Nothing OrElse Not Directory.Exists(Carpeta) Then Throw New DirectoryNotFoundException("'" & Carpeta & "' is not a valid path.")
        If BaseTablas.ArchivoTabla(Carpeta, Destino) <> "" Then Throw Falla("Table '" & Destino & "' already exists.")
        ArchivoDBF.Escribir(Path.Combine(Carpeta, Destino & ".dbf"), Resultado)
      Else
        Base.Agregar(Destino, Resultado)
      End If
      Return Resultado.Rows.Count
    End Function

    ' The rest of the statement as a DataTable.Select filter: names re-escaped, the rest kept.
    Private Function Condicion() As String
      Dim Filtro As New StringBuilder
      While Not Fin()
        Dim F As Ficha = Fichas(Pos)
        Select Case F.Tipo
          Case TipoFicha.Nombre
            Filtro.Append(If(F.Corchete, NombreExpr(F.Texto), F.Texto))
          Case TipoFicha.Cadena
            Filtro.Append("'" & F.Texto.Replace("'", "''") & "'")
          Case TipoFicha.Parametro
            ' Jet binds a ? in WHERE to the next parameter, just as it does in VALUES, but this
            ' stub rejects it.
            Throw Falla("No value given for one or more required parameters.")
          Case Else
            Filtro.Append(F.Texto)
        End Select
        Filtro.Append(" "c)
        Pos += 1
      End While
      Return Filtro.ToString().Trim()
    End Function

  End Class

End Namespace
