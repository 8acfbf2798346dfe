' A grab-bag of helpers for files, text, number bases, combo boxes and formula evaluation.
' EliminaArchivos enumerates matches by calling DIR_SER once and then Dir$() with no arguments, so
' both share the runtime's Dir state. ArregloCodIndx uses EliminaNovalidos and ContarApariciones
' to parse index lists. AnchoTxt and AnchoCombo measure text through the same GrfTmp graphics
' object. Evaluar turns a formula into a token array, then repeatedly collapses the innermost
' parenthesised group by precedence passes, using Check to reject tokens that are not numbers.
Option Strict Off
Option Explicit On

Imports System.IO
Imports SAIG.modManFiles

Module modManFiles


    ''' <summary>
    ''' Only the characters from Path.GetInvalidPathChars are checked, so a name with a wildcard or
    ''' colon may still pass. An empty name, or any listed character found by InStr, leaves the
    ''' default False.
    ''' </summary>
    Function NomFileValido(ByVal Nombre As String) As Boolean
        Dim i As Integer, ch As Char
        If Nombre = "" Then Exit Function
        For Each ch In Path.GetInvalidPathChars
            If InStr(Nombre, ch) > 0 Then Exit Function
        Next
        Return True
    End Function

    ''' <summary>
    ''' Tests whether a file can be created by opening it for output, closing it and deleting it; it
    ''' returns True only if all three steps succeed. An existing file with this name is truncated
    ''' by the open and then removed by the delete.
    ''' </summary>
    Function FileDisponible(ByVal Nombre As String) As Boolean
        Dim Arch As Integer, ex As Exception
        If NomFileValido(Nombre) = False Then Exit Function
        'Verificar Disponibilidad
        Arch = FreeFile()
        Try
            FileOpen(Arch, Nombre, OpenMode.Output)
            FileClose(Arch)
            My.Computer.FileSystem.DeleteFile(Nombre)
            FileDisponible = True
        Catch ex
            FileDisponible = False
        End Try


    End Function

    ''' <summary>
    ''' Extensión is appended directly after the backslash, so it is a wildcard pattern such as
    ''' "*.tmp". DIR_SER starts the enumeration and each Dir$() call returns the next match.
    ''' </summary>
    Sub EliminaArchivos(ByVal Directorio As String, ByVal Extensión As String)
        Dim Tmp As String
        If Mid(Directorio, Len(Directorio), 1) <> "\" Then Directorio &= "\"
        Tmp = DIR_SER(Directorio & Extensión)
        ' The first delete that throws ends the loop silently, leaving later matches in place.
        Try
            Do Until Tmp = ""
                My.Computer.FileSystem.DeleteFile(Directorio & Tmp)
                Tmp = Dir$()
            Loop
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Returns "" instead of throwing when Dir$ rejects the pattern. The "" then ends the loop of
    ''' any caller such as EliminaArchivos.
    ''' </summary>
    Function DIR_SER(ByVal DirBUS As String, Optional ByVal Atributos As FileAttribute = vbNormal) As String
        Try
            DIR_SER = Dir$(DirBUS, Atributos)
        Catch ex As Exception
            DIR_SER = ""
        End Try
    End Function

    ''' <summary>
    ''' Parses a list such as "3-5, 4;1" into sorted, distinct integers in Indices and returns the
    ''' filtered text. Filtering keeps only digits, ",", "-" and ";" ("3-5,4;1"), so the pieces
    ''' yield 3,4,5,4,1 and, after sorting and de-duplication, 1,3,4,5. Empty input gives an empty
    ''' array.
    ''' </summary>
    Function ArregloCodIndx(ByVal Lista As String, ByRef Indices() As Integer) As String
        Dim i As Integer, j As Integer, k As Integer, I1 As Integer, I2 As Integer, Tmp As String
        Dim Aux As String, Centinela As String, Car() As String = {",", "-", ";"}
        Tmp = EliminaNovalidos(Lista, Car, True)
        Lista = BuscaReemplaza(Tmp, ",", ";") & ";"
        ' Starts with 1001 slots and grows by 1000 whenever the last slot is filled.
        ReDim Indices(1000)
        i = InStr(Lista, ";")
        j = -1
        ' A list reduced to the lone terminating ";" has length 1 and is never entered. An empty
        ' piece between two separators gives Val("") = 0 and adds a 0.
        Do While i > 0 And i <= Len(Lista) And Len(Lista) > 1

            Aux = Mid(Lista, 1, i - 1)
            If ContarApariciones(Aux, "-") = 0 Then
                j += 1
                Indices(j) = Val(Aux)
            Else
                ' The start substring still ends with "-", which Val stops at: "3-5" gives I2 = 3
                ' and I1 = 5. A reversed range such as "5-3" runs the For loop zero times and adds
                ' nothing.
                I2 = Val(Mid(Aux, 1, InStr(Aux, "-")))
                I1 = Val(Mid(Aux, InStr(Aux, "-") + 1))
                For k = I2 To I1
                    j += 1
                    Indices(j) = k
                    If j = Indices.Length - 1 Then
                        ReDim Preserve Indices(j + 1000)
                    End If
                Next
            End If

            If j = Indices.Length - 1 Then
                ReDim Preserve Indices(j + 1000)
            End If
            Lista = Mid(Lista, i + 1)
            i = InStr(Lista, ";")
        Loop
        ' Trims to the filled part before sorting, so the spare zero slots are not sorted in among
        ' the real values.
        ReDim Preserve Indices(j)
        Array.Sort(Indices)
        i = 0
        ' When two neighbours are equal, the tail is shifted left by one and both j and i are
        ' lowered. That way the same position is compared again, which removes runs of three or
        ' more equal values.
        Do While i <= j - 1
            If Indices(i) = Indices(i + 1) Then
                For k = i + 1 To j - 1
                    Indices(k) = Indices(k + 1)
                Next
                j -= 1
                i -= 1
            End If
            i += 1
        Loop

        ReDim Preserve Indices(j)
        Return Tmp
    End Function
    ''' <summary>
    ''' Keeps each character of Cadena that equals one of the Validos entries, in order. Because
    ''' single characters are compared, entries longer than one character never match.
    ''' </summary>
    Function EliminaNovalidos(ByVal Cadena As String, ByVal Validos() As String, Optional ByVal Numeros As Boolean = False) As String
        Dim i As Integer, j As Integer
        ' A missing list becomes an empty array, so with Numeros only the digits "0" to "9"
        ' survive.
        If IsNothing(Validos) Then ReDim Validos(-1)
        If Numeros = True Then
            j = Validos.Length
            ' The array is passed ByVal, so this ReDim builds a new local array and leaves the
            ' caller's list unchanged. The new upper bound j+9 gives exactly ten new slots for the
            ' digits.
            ReDim Preserve Validos(j + 9)
            For i = 0 To 9
                Validos(i + j) = CStr(i)
            Next
        End If
        Dim Retorno As String = ""
        For i = 1 To Len(Cadena)
            For j = 0 To Validos.Length - 1
                If Validos(j) = Mid(Cadena, i, 1) Then Retorno &= Mid(Cadena, i, 1) : Exit For
            Next j
        Next
        Return Retorno
    End Function
    ''' <summary>
    ''' The Single width from MeasureString is converted implicitly to Integer, which rounds it.
    ''' </summary>
    Function AnchoTxt(ByVal Texto As String, ByVal Fuente As System.Drawing.Font) As Integer
        Return GrfTmp.MeasureString(Texto, Fuente).Width
    End Function

    ''' <summary>
    ''' Counts non-overlapping occurrences, because the search resumes past each match: "aaaa" with
    ''' "aa" gives 2. An empty key gives 0.
    ''' </summary>
    Function ContarApariciones(ByVal Cadena As String, ByVal Key As String) As Integer
        Dim NumApa As Integer, i As Integer
        NumApa = 0
        If Len(Key) = 0 Then Return (NumApa)
        i = InStr(1, Cadena, Key)
        Do While i > 0 And i <= Len(Cadena)
            i += Len(Key)
            NumApa += 1
            i = InStr(i, Cadena, Key)
        Loop
        Return (NumApa)
    End Function
    ''' <summary>
    ''' Pairs the first character of Str1 with every character of Str2, then the second, and so on.
    ''' It decides at the first pair whose codes differ, returning True when Str1's character is
    ''' higher. If no pair differs, or either string is empty, the result stays False.
    ''' </summary>
    Function OrdenAlf(ByVal Str1 As String, ByVal Str2 As String) As Boolean
        Dim i As Integer, j As Integer
        For i = 1 To Len(Str1)
            For j = 1 To Len(Str2)
                If Asc(Mid(Str1, i, 1)) < Asc(Mid(Str2, j, 1)) Then OrdenAlf = False : Exit Function
                If Asc(Mid(Str1, i, 1)) > Asc(Mid(Str2, j, 1)) Then OrdenAlf = True : Exit Function
            Next
        Next
    End Function

    ''' <summary>
    ''' Sums the character codes of the upper-cased text, skipping spaces: "ab c" gives 65+66+67 =
    ''' 198.
    ''' </summary>
    Private Function SumaLetras(ByVal Texto As String) As Integer
        Dim i As Integer, t As Integer
        Texto = UCase(Texto)
        SumaLetras = 0
        For i = 1 To Len(Texto)
            If Mid(Texto, i, 1) <> " " Then SumaLetras += Asc(Mid(Texto, i, 1))
        Next
    End Function
    ''' <summary>
    ''' Formats seconds as HH:MM:SS. For 3725.6, the hours are 1, 125.6 seconds remain, the minutes
    ''' are 2 and CInt(5.6) gives 6 seconds, so the result is "01:02:06". Any conversion error
    ''' yields "".
    ''' </summary>
    Function Timer2Str(ByVal Tiempo As Single) As String
        Dim Hor As Integer, Min As Integer, Seg As Integer
        Try
            Hor = Fix(Tiempo / 3600)
            Tiempo -= Hor * 3600
            Min = Fix(Tiempo / 60)
            Seg = CInt(Tiempo - Min * 60)
            ' Rounding can reach 60 and is carried upward: 3599.7 gives 59 minutes and 60 seconds,
            ' which becomes "01:00:00".
            If Seg = 60 Then Seg = 0 : Min += 1
            If Min = 60 Then Min = 0 : Hor += 1
            Timer2Str = Format(Hor, "00") & ":" & Format(Min, "00") & ":" & Format(Seg, "00")
        Catch ex As Exception
            Timer2Str = ""
        End Try
    End Function

    ''' <summary>
    ''' Sets the drop-down width to the widest measured item text plus 30. Items that are not
    ''' strings are read late-bound through their ItemString member.
    ''' </summary>
    Sub AnchoCombo(ByVal Control As ComboBox)
        Dim Ancho As Single, TamTmp As SizeF, i As Integer, Texto As String, vt As VariantType
        Ancho = -1
        For i = 0 To Control.Items.Count - 1
            vt = VarType(Control.Items(i))
            If vt = VariantType.String Then
                Texto = CType(Control.Items(i), String)
            Else
                Texto = Control.Items(i).ItemString
            End If
            TamTmp = GrfTmp.MeasureString(Texto, Control.Font)
            If Ancho < TamTmp.Width Then Ancho = TamTmp.Width
        Next i
        ' With no items Ancho stays -1, so the width becomes 29.
        Control.DropDownWidth = Ancho + 30
    End Sub
    ''' <summary>
    ''' Busy-waits until Tiempo seconds have passed on DateAndTime.Timer, which counts seconds since
    ''' midnight. Across midnight the absolute difference is large, so the wait ends at once. With
    ''' Eventos set, WinOcupada is called on every pass.
    ''' </summary>
    Sub Retardo(ByRef Tiempo As Single, Optional ByRef Eventos As Boolean = False)
        Dim Inic As Single
        Inic = DateAndTime.Timer
        Do While Math.Abs(DateAndTime.Timer - Inic) < Tiempo
            If Eventos Then Call WinOcupada()
        Loop
    End Sub
    ''' <summary>
    ''' Meant for KeyDown: it looks for the first item that starts with the typed text, ignoring
    ''' case. For typed "ar" and item "Argentina", the text becomes "Argentina" with characters 2
    ''' onward selected, so the next keystroke replaces the completed tail.
    ''' </summary>
    Sub AutoCompletar(ByRef sender As Object, ByRef e As System.Windows.Forms.KeyEventArgs)
        ' Key values below 31 are ignored, which lets Backspace (8) and Enter (13) act normally.
        If e.KeyValue < 31 Then Exit Sub
        Dim Combo As ComboBox, Texto As String, j As Integer, Tmp As Object, Tmp2 As String
        Combo = CType(sender, ComboBox)
        Texto = Combo.Text
        For Each Tmp In Combo.Items
            If VarType(Tmp) = VariantType.String Then
                Tmp2 = CType(Tmp, String)
            Else
                Tmp2 = Tmp.ItemString
            End If
            If InStr(UCase(Tmp2), UCase(Texto)) = 1 Then
                Combo.Text = Tmp2
                Combo.SelectionStart = Len(Texto)
                Combo.SelectionLength = Len(Tmp2) - Len(Texto)
                Exit Sub
            End If
        Next

    End Sub
    ''' <summary>
    ''' Converts by taking remainders from repeated division. Remainders above 9 become letters
    ''' through Chr(RES + 55), so 10 becomes "A". For 255 in base 16, the remainder 15 gives "F" and
    ''' the quotient 15 gives another "F", so the result is "FF".
    ''' </summary>
    Public Function DEC2BAS(ByVal NUM As Integer, ByVal Base As Integer, Optional ByVal NumCAR As Integer = -1) As String
        Dim RES As Integer
        DEC2BAS = ""
        Do
            RES = NUM Mod Base
            If RES > 9 Then
                DEC2BAS = Chr(RES + 55) & DEC2BAS
            Else
                DEC2BAS = RES & DEC2BAS
            End If
            NUM = NUM \ Base
        Loop While NUM >= Base
        ' The last quotient is always prepended, even when it is zero, so a value below Base comes
        ' out with a leading "0": 5 in base 16 gives "05".
        If NUM > 9 Then
            DEC2BAS = Chr(NUM + 55) & DEC2BAS
        Else
            DEC2BAS = NUM & DEC2BAS
        End If
        ' Left-pads with zeros up to NumCAR characters: 5 in base 2 with NumCAR 8 becomes
        ' "00000101".
        If NumCAR > 0 Then
            NumCAR -= Len(DEC2BAS)
            If NumCAR > 0 Then DEC2BAS = New String("0", NumCAR) & DEC2BAS
        End If
    End Function

    ''' <summary>
    ''' Weights each character by Base raised to its distance from the right end: "1F" in base 16
    ''' gives 15*1 + 1*16 = 31.
    ''' </summary>
    Function BAS2DEC(ByVal NUM As String, ByVal Base As Integer) As Integer
        BAS2DEC = 0
        For DIG As Long = Len(NUM) To 1 Step -1
            Dim DIGX As String = Mid(NUM, DIG, 1)
            Dim VALOR As Long
            ' Any character from "A" upward counts as a letter digit, so lower-case "a" (code 97)
            ' yields 42, not 10.
            If Asc(DIGX) >= Asc("A") Then
                VALOR = Asc(DIGX) - Asc("A") + 10
            Else
                VALOR = CLng(ValNum(DIGX))
            End If
            Dim MULT As Long = CLng(Base ^ (Len(NUM) - DIG))
            VALOR = VALOR * MULT
            BAS2DEC += CInt(VALOR)
        Next
    End Function
    ''' <summary>
    ''' Converts through a decimal intermediate value; padding works as in DEC2BAS.
    ''' </summary>
    Public Function BAS2BAS(ByVal NUMORG As String, ByVal BASEORG As Integer, ByVal BASEDES As Integer, Optional ByVal NUMCARDES As Integer = -1) As String
        Dim NumDEC As Long = BAS2DEC(NUMORG, BASEORG)
        Dim RES As String = DEC2BAS(NumDEC, BASEDES, NUMCARDES)
        BAS2BAS = RES
    End Function

    ''' <summary>
    ''' Wraps each element in the separators: {"a","b"} gives "&lt;a&gt;&lt;b&gt;". If UBound fails,
    ''' for example on an unassigned array, the text built so far is returned, which is "" for that
    ''' case.
    ''' </summary>
    Function Array2Str(ByVal Entrada() As String, Optional ByVal Sep1 As String = "<", Optional ByVal Sep2 As String = ">") As String
        Dim i As Integer
        Array2Str = ""
        On Error GoTo Salir
        For i = 0 To UBound(Entrada)
            Array2Str &= Sep1 & Entrada(i) & Sep2
        Next
Salir:
    End Function
    ''' <summary>
    ''' Reverses Array2Str. With different separators, each text between a Sep1 and the first
    ''' following Sep2 becomes an element, and text outside them is dropped. With equal separators
    ''' the string is split on that separator: "a,b" gives {"a","b"}. Empty input gives an empty
    ''' array.
    ''' </summary>
    Function Str2Array(ByVal Cadena As String, Optional ByVal Sep1 As String = "<", Optional ByVal Sep2 As String = ">") As String()
        Dim P1 As Integer, P2 As Integer, Cont As Integer
        Dim Salida(-1) As String
        Cont = -1
        If Len(Cadena) = 0 Then Return Salida
        ' With equal separators a missing trailing separator is added, so the last piece is still
        ' captured.
        If Mid(Cadena, Len(Cadena), 1) <> Sep1 And Sep1 = Sep2 Then Cadena &= Sep1
        Do While InStr(1, Cadena, Sep1) > 0
            ' The +1 and the -2 below step over a one-character separator.
            P1 = InStr(1, Cadena, Sep1) + 1
            If Sep1 = Sep2 Then
                P2 = InStr(P1, Cadena, Sep2)
                If P2 = 0 Then P2 = Len(Cadena)
            Else
                P2 = InStr(1, Cadena, Sep2)
            End If
            If P1 > 0 And P2 > 0 Then
                Cont += 1
                ReDim Preserve Salida(Cont)
                If Sep1 <> Sep2 Then
                    Salida(Cont) = Mid(Cadena, P1, P2 - P1)
                    Cadena = Mid(Cadena, P2 + 1)
                Else
                    Salida(Cont) = Mid(Cadena, 1, P1 - 2)
                    Cadena = Mid(Cadena, P1)
                End If
            Else
                Exit Do
            End If
        Loop
        Return Salida
    End Function

    ''' <summary>
    ''' Error codes set in Evaluar's ErrorInfo. ErrorInfo can also receive a runtime Err.Number
    ''' outside this list.
    ''' </summary>
    Public Enum TipErrorEvaluar As Short
        Ninguno = 0
        Numero_Invalido = -1
        Termino_No_Identificado = -2
        Parentesis_no_Cerrados = -3
        Tipo_Dato_No_Identificado = -4
    End Enum

    ''' <summary>
    ''' Returns the value of Code with VarInd replaced by X, setting ErrorInfo on failure. On an
    ''' error the return value is 0, or -1 for a number with two dots, and both can also be real
    ''' results, so callers must check ErrorInfo.
    ''' </summary>
    Function Evaluar(ByVal Code As String, ByVal X As Double, ByRef ErrorInfo As TipErrorEvaluar, Optional ByVal VarInd As String = "X") As Double
        Dim Expr(1000) As String, F As Integer, C As Integer, Car As String, Stack As Boolean, Tmp As Integer
        Dim IP As Short, FP As Short, Exp As Short, C2 As Short, Nivel As Short, Ret As Short

        ErrorInfo = TipErrorEvaluar.Ninguno
        ' The outer parentheses make the whole formula one group, so the reduction loop ends with
        ' a single token. They also guarantee that no "E" stands at either end, which keeps the
        ' Mid lookups around it in range.
        Code = UCase("(" & Code & ")")

        Code = BuscaReemplaza(Code, "PI()", Math.PI)
        Code = BuscaReemplaza(Code, "RND()", Rnd())
        ' Numbers put in as text (PI(), RND(), field values) carry the culture's decimal
        ' separator, which the tokenizer below only knows as ".".
        Code = BuscaReemplaza(Code, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".")
        ' Rewrites scientific notation into plain operators, e.g. "1.5E-3" becomes
        ' "1.5*(10^(-3))". A sign is accepted only directly after the E; an E that does not follow
        ' a number's digit and lead an exponent belongs to a name (EXP, AREA).
        Tmp = InStr(Code, "E")
        Do While Tmp > 0
            If Not Mid(Code, Tmp - 1, 1) Like "[0-9.]" Or Not Mid(Code, Tmp + 1, 1) Like "[-+0-9]" Then Tmp = InStr(Tmp + 1, Code, "E") : Continue Do
            ' Collects the exponent's digits up to the first other character, which always exists
            ' because of the closing ")". For "(2.5E3)", "E3" is replaced and the text becomes
            ' "(2.5*(10^(3)))".
            For F = Tmp + 1 To Len(Code)
                Car = Mid(Code, F, 1)
                Stack = Car = "+" And F = Tmp + 1
                Stack = Stack Or (Car = "-" And F = Tmp + 1)
                Stack = Stack Or (Asc(Car) >= Asc("0") And Asc(Car) <= Asc("9"))
                If Stack = False Then
                    Exp = CShort(Mid(Code, Tmp + 1, F - 1 - Tmp))
                    Code = BuscaReemplaza(Code, Mid(Code, Tmp, F - Tmp), "*(10^(" & Exp & "))")
                    Exit For
                End If
            Next
            Tmp = InStr(Tmp + 1, Code, "E")
        Loop

        '***PASO 1: CODIFICAR EXPRESION
        C2 = 1 : C = 1
        ' Each token takes one slot of Expr, starting at 1. Slot 0 stays empty and acts as the
        ' "previous token" when the first token is examined.
        Do
            Car = Mid(Code, C, 1)
            Select Case Car
                Case "A" To "Z"
                    Do While Car Like "[A-Z]"
                        Expr(C2) &= Car
                        C += 1 : Car = Mid(Code, C, 1)
                    Loop
                    ' The word is compared against upper-cased text, so VarInd must be given in
                    ' upper case. Other words, such as SIN or MOD, remain as tokens.
                    If Expr(C2) = VarInd Then Expr(C2) = X
                    C2 += 1
                Case "0" To "9", "."
                    Exp = 0
                    Do While Car Like "[0-9.]"
                        ' A second decimal point stops evaluation and returns ErrorInfo itself
                        ' (-1) as the result.
                        If Car = "." Then Exp += 1 : If Exp > 1 Then ErrorInfo = TipErrorEvaluar.Numero_Invalido : Return ErrorInfo
                        Expr(C2) &= Car
                        C += 1 : Car = Mid(Code, C, 1)
                    Loop
                    Expr(C2) = CStr(ValNum(Expr(C2)))
                    C2 += 1
                Case "^", "*", "/", "(", ")"
                    Expr(C2) = Car
                    If Expr(C2) = "(" Then Nivel += 1
                    If Expr(C2) = ")" Then Nivel -= 1
                    C += 1 : C2 += 1
                Case "-"
                    ' A minus after an operator, "(" or MOD is unary and becomes NEG: "2*-3"
                    ' tokenizes as 2 * NEG 3.
                    If Expr(C2 - 1) = "+" Or Expr(C2 - 1) = "-" Or Expr(C2 - 1) = "^" Or Expr(C2 - 1) = "*" Or Expr(C2 - 1) = "/" _
                                        Or Expr(C2 - 1) = "(" Or Expr(C2 - 1) = "MOD" Then Expr(C2) = "NEG" Else Expr(C2) = "-"
                    C += 1 : C2 += 1
                Case "+"
                    ' A unary plus is dropped entirely, and C2 only advances for a binary one.
                    If Expr(C2 - 1) <> "+" And Expr(C2 - 1) <> "-" And Expr(C2 - 1) <> "^" And Expr(C2 - 1) <> "*" And Expr(C2 - 1) <> "/" _
                                        And Expr(C2 - 1) <> "(" And Expr(C2 - 1) <> "MOD" Then Expr(C2) = "+" : C2 += 1
                    C += 1
                Case " "
                    C += 1
                Case Else
                    ErrorInfo = TipErrorEvaluar.Termino_No_Identificado
                    GoTo Salir
            End Select
        Loop Until C > Len(Code)
        ' Nivel counts "(" minus ")". Any imbalance returns 0 with Parentesis_no_Cerrados.
        If Nivel <> 0 Then ErrorInfo = TipErrorEvaluar.Parentesis_no_Cerrados : Exit Function
        C = C2 - 1

        '***PASO 2 Evaluar Expresion
        Do
            ' FP ends at the last "(" before the first ")", which is the innermost group.
            For F = 1 To C
                If Expr(F) = "(" Then FP = F
                If Expr(F) = ")" Then IP = F : Exit For
            Next

            ' Passes follow precedence: functions, then ^, NEG, * and /, MOD, and finally + and -.
            ' Because ^ runs before NEG, "-2^2" gives -4, and each pass works left to right, so
            ' "2^3^2" gives 64.
            For Paso As Short = 1 To 6
                C2 = FP
                Do
                    Ret = 0
                    Select Case Paso
                        Case 1
                            ' A function token is applied to the single number after it, which is
                            ' what its argument group has already collapsed to: "SIN(0)" becomes
                            ' SIN 0 and then 0.
                            If Expr(C2) = "SIN" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Sin(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "COS" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Cos(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "TAN" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Tan(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "ASIN" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Asin(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "ACOS" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Acos(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "ATAN" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Atan(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "EXP" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Exp(Expr(C2 + 1)) : Ret = 1
                            ' LN rejects only negatives, as Tipo_Dato_No_Identificado, while LOG
                            ' also rejects zero, as Numero_Invalido.
                            If Expr(C2) = "LN" Then If Check(Expr(C2 + 1)) Or CDbl(Expr(C2 + 1)) < 0 Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Log(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "LOG" Then
                                If Check(Expr(C2 + 1)) Then
                                    ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir
                                ElseIf CDbl(Expr(C2 + 1)) <= 0 Then
                                    ErrorInfo = TipErrorEvaluar.Numero_Invalido : GoTo Salir
                                Else
                                    Expr(C2) = Math.Log10(Expr(C2 + 1)) : Ret = 1
                                End If
                            End If
                            If Expr(C2) = "RND" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Rnd(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "SGN" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Sign(CDbl(Expr(C2 + 1))) : Ret = 1
                            If Expr(C2) = "SQR" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Sqrt(Expr(C2 + 1)) : Ret = 1
                            If Expr(C2) = "INT" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Int(CDbl(Expr(C2 + 1))) : Ret = 1
                            If Expr(C2) = "ABS" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = Math.Abs(CDbl(Expr(C2 + 1))) : Ret = 1

                        Case 2

                            If Expr(C2) = "^" Then
                                If Expr(C2 + 1) = "NEG" Then
                                    If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 2)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir
                                    Else
                                        ' "2^-3" is handled here as Pow(2, -3). The NEG token and
                                        ' its operand are removed together, three slots in all.
                                        Expr(C2 - 1) = Math.Pow(Expr(C2 - 1), -Expr(C2 + 2)) : Ret = 3
                                    End If
                                Else
                                    If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then
                                        ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir
                                    Else
                                        Expr(C2 - 1) = Math.Pow(Expr(C2 - 1), Expr(C2 + 1)) : Ret = 2
                                    End If
                                End If
                            End If

                        Case 3
                            If Expr(C2) = "NEG" Then If Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2) = -Expr(C2 + 1) : Ret = 1

                        Case 4
                            If Expr(C2) = "*" Then If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2 - 1) = Expr(C2 - 1) * Expr(C2 + 1) : Ret = 2
                            If Expr(C2) = "/" Then If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2 - 1) = Expr(C2 - 1) / Expr(C2 + 1) : Ret = 2

                        Case 5
                            If Expr(C2) = "MOD" Then If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2 - 1) = Expr(C2 - 1) Mod Expr(C2 + 1) : Ret = 2

                        Case 6
                            If Expr(C2) = "+" Then If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2 - 1) = ValNum(Expr(C2 - 1)) + ValNum(Expr(C2 + 1)) : Ret = 2
                            If Expr(C2) = "-" Then If Check(Expr(C2 - 1)) Or Check(Expr(C2 + 1)) Then ErrorInfo = TipErrorEvaluar.Tipo_Dato_No_Identificado : GoTo Salir Else Expr(C2 - 1) = Expr(C2 - 1) - Expr(C2 + 1) : Ret = 2
                    End Select

                    ' Ret is the number of tokens removed. For 1, a prefix result replaces the
                    ' operator and its operand is removed. For 2, the result is written into the
                    ' left operand and the operator and right operand are removed. Shifting the
                    ' tail and lowering C, IP and C2 keep the positions consistent.
                    If Ret <> 0 Then
                        If Ret = 1 Then Tmp = C2 + 1
                        If Ret = 2 Or Ret = 3 Then Tmp = C2

                        For Exp = Tmp To C : Expr(Exp) = Expr(Exp + Ret) : Next
                        C -= Ret : IP -= Ret : C2 -= Ret
                    End If
                    ' After a binary reduction, C2 lands back on the result slot, so chains such
                    ' as "a*b*c" are reduced completely in the same pass.
                    C2 += 1
                    ' If the Err object holds an error, a non-numeric current token is set to 0
                    ' and the error number is passed on through ErrorInfo.
                    If Err.Number <> 0 Then
                        If Check(Expr(C2)) Then Expr(C2) = 0
                        ErrorInfo = Err.Number : Err.Clear()
                    End If
                Loop Until C2 > IP
            Next

            ' A fully reduced group is exactly "(", number, ")". Anything else, such as "(2 3)",
            ' is reported as Numero_Invalido.
            If IP - FP > 2 Or Check(Expr(FP + 1)) Then ErrorInfo = TipErrorEvaluar.Numero_Invalido : GoTo Salir
            ' The value replaces the "(" and the remaining two slots are shifted away, which
            ' exposes the enclosing group for the next round.
            Expr(FP) = Expr(FP + 1)
            For Exp = FP + 1 To C : Expr(Exp) = Expr(Exp + 2) : Next
            C -= 2
        Loop Until C <= 1
        Return Expr(1)
Salir:
    End Function

    ''' <summary>
    ''' The result is inverted: True means the text does not convert to a Double under the current
    ''' culture.
    ''' </summary>
    Function Check(ByVal TestData As String) As Boolean
        Dim Tmp As Double
        Try
            Tmp = CDbl(TestData)
            Check = False
        Catch ex As Exception
            Check = True
        End Try
    End Function
End Module
