' Path, text, number and timing helpers, plus a cache of temporary .dbf copies and a tracker of
' which keys are down. The path helpers split a name at its last "\" or "/" and its last ".", and
' NomDirCorto and NomSeguroDBF build on them. NomSeguroDBF and Intervalo keep their state in
' Static locals, so every caller in the process shares the same cache and the same clock.
' KeyStatus reads a FiltroTeclas instance that records key messages only after it has registered
' itself with the application, so a key pressed before that is not known.
Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' File, name and text helpers shared by the map control and the programs that use it.
''' </summary>
Public Module modManFiles

    ''' <summary>
    ''' When the mouse buttons are swapped, the physical button is queried so the caller gets the
    ''' logical one. A key counts as down from its key-down message to its key-up message.
    ''' </summary>
    Function KeyStatus(ByVal Key As Keys) As Boolean
        If Key = Keys.LButton AndAlso My.Computer.Mouse.ButtonsSwapped Then
            Key = Keys.RButton
        ElseIf Key = Keys.RButton AndAlso My.Computer.Mouse.ButtonsSwapped Then
            Key = Keys.LButton
        End If
        ' A key released while another application had focus never sends its key-up here, so it
        ' stays marked down.
        Return Teclas.Abajo(Key)
    End Function
    ''' <summary>
    ''' Maps 0–9 to "0"–"9" and 10–35 to "A"–"Z"; for example, 12 gives Chr(67) = "C". A value of 61
    ''' or more gives Nothing.
    ''' </summary>
    Function CARADIVAL(ByVal Num As Integer) As Char
        If Num < 10 Then
            CARADIVAL = Chr(48 + Num)
        ElseIf Num >= 10 And Num < 36 Then
            CARADIVAL = Chr(55 + Num)
        ElseIf Num >= 36 And Num < 61 Then
            CARADIVAL = Chr(72 + Num)
        Else
            CARADIVAL = Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns a temporary .dbf copy of Original, or "" if it does not exist. A cached copy is
    ''' reused while the original's path (ignoring case) and last write time both match.
    ''' With Recargar a new copy is made even then.
    ''' </summary>
    Function NomSeguroDBF(ByVal Original As String, Optional ByVal Recargar As Boolean = False) As String
        Dim i As Integer, FTmp As String, Info As FileInfo
        ' The first index is the row: 0 holds the original path, 1 the copy path and 2 the
        ' original's last write time as an OLE date. The second bound starts at -1, so the cache
        ' starts empty.
        Static IFic(2, -1) As String

        If Not My.Computer.FileSystem.FileExists(Original) Then Return ""
        FTmp = ""
        Dim Ext As String = NombreFILE(Original)
        If Len(Ext) > 12 Or InStr(Ext, " ") > 0 Or True Then
            Info = My.Computer.FileSystem.GetFileInfo(Original)
            For i = 0 To UBound(IFic, 2)
                If UCase(IFic(0, i)) = UCase(Original) Then
                    ' The time is compared as text. It was stored as a Double in a String slot,
                    ' and both sides go through the same culture conversion, so an unchanged file
                    ' compares equal.
                    If UCase(IFic(2, i)) = UCase(Info.LastWriteTime.ToOADate) And Not Recargar Then
                        Return IFic(1, i)
                    End If
                End If
            Next
            ' The loop has found nothing to return, so a new column is appended even when one for
            ' the same path exists. After a Recargar, a call without it still meets the older
            ' column first and returns its copy if the time matches.
            If i > UBound(IFic, 2) Then
                'Copia archivo si perder tiempo, en directorio Temporal deL SO
                Ext = My.Computer.FileSystem.SpecialDirectories.Temp & "\CapraTmp"
                If Not My.Computer.FileSystem.DirectoryExists(Ext) Then
                    Try
                        My.Computer.FileSystem.CreateDirectory(Ext)
                    Catch
                    End Try
                End If
                ' The name is the current time to hundredths of a second inside CapraTmp. While
                ' that name is taken the code waits 0.1 s, and then it formats the name again from
                ' the new time.
                While My.Computer.FileSystem.FileExists(Ext & "\" & Format(Now, "HHmmssff") & ".dbf")
                    Retardo(0.1)
                End While
                Ext &= "\" & Format(Now, "HHmmssff") & ".dbf"
                My.Computer.FileSystem.CopyFile(Original, Ext)
                'Agrega registro al arreglo de Seguimiento de arhivos Copiados
                Info = My.Computer.FileSystem.GetFileInfo(Original)
                Dim C As Integer = UBound(IFic, 2) + 1
                ReDim Preserve IFic(2, C)
                IFic(0, C) = Original
                IFic(1, C) = Ext
                IFic(2, C) = Info.LastWriteTime.ToOADate
                Return Ext
            End If
        Else
            Return Original
        End If
        Return FTmp
    End Function
    ''' <summary>
    ''' Shortens a path for display to about MaxCar characters. The tail is kept by whole folders,
    ''' and the start of the path is cut behind "...".
    ''' </summary>
    Function NomDirCorto(ByVal Nombre As String, Optional ByVal MaxCar As Integer = 25) As String
        Dim PI As Integer, PF As Integer, NInic As String
        Dim Inic() As String = {}
        If Len(Nombre) <= MaxCar Then NomDirCorto = Nombre : Exit Function
        Nombre = BuscaReemplaza(Nombre, " ", "")
        NomDirCorto = Nombre
        ReDim Inic(-1)
        PI = InStr(1, Nombre, "\")
        PF = 0
        Do While PI > 0
            ReDim Preserve Inic(Inic.Length)
            Inic(Inic.Length - 1) = Mid(Nombre, PF + 1, PI - PF - 1)
            PF = PI
            PI = InStr(PI + 1, Nombre, "\")
        Loop
        If Inic.Length = 0 Then
            ' Without any "\" the middle is cut. With MaxCar 25 it keeps the first CInt(22/2) = 11
            ' characters, then "..", then the last 12, which makes 25.
            NomDirCorto = Mid(Nombre, 1, CInt((MaxCar - 3) / 2)) & ".."
            NomDirCorto &= Mid(Nombre, Len(Nombre) - (MaxCar - Len(NomDirCorto)) + 1)
            Exit Function
        End If
        NomDirCorto = ""
        ReDim Preserve Inic(Inic.Length)
        Inic(Inic.Length - 1) = NombreFILE(Nombre)
        NomDirCorto = ""
        For PI = Inic.Length - 1 To 0 Step -1
            ' Folders are added from the file name backwards while the tail stays under 70% of
            ' MaxCar, so with 25 it must stay under 17.5 characters.
            If Len(NomDirCorto & "\" & Inic(PI)) < MaxCar * 0.7 Then
                NomDirCorto = "\" & Inic(PI) & NomDirCorto
            Else
                ' When fewer than 3 characters would be left for the head, 5 are dropped from the
                ' tail.
                If (MaxCar - Len(NomDirCorto) - 3) < 3 Then NomDirCorto = Mid(NomDirCorto, 1, Len(NomDirCorto) - 5)
                If NomDirCorto <> "" Then
                    NomDirCorto = Mid(Nombre, 1, MaxCar - Len(NomDirCorto) - 3) & "..." & NomDirCorto
                    Exit For
                Else
                    NomDirCorto = Mid(Nombre, 1, CInt((MaxCar - 3) / 2)) & "..."
                    NomDirCorto &= Mid(Nombre, Len(Nombre) - (MaxCar - Len(NomDirCorto)) + 1)
                    Exit For
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Removes the text after the last dot. If a separator comes after that dot, for example
    ''' "C:\a.b\c", the dot belongs to a folder and the name is returned whole.
    ''' </summary>
    Function NombreRAIZ(ByVal Archivo As String) As String
        Dim PI As Integer, PF As Integer
        PI = InStrRev(Archivo, ".")
        If PI > 0 Then
            NombreRAIZ = Mid(Archivo, 1, PI - 1)
        Else
            NombreRAIZ = Archivo
        End If
        PF = Math.Max(InStrRev(Archivo, "\"), InStrRev(Archivo, "/"))
        If PF > PI Then NombreRAIZ = Archivo
    End Function
    ''' <summary>
    ''' Without a separator the whole input comes back, not "".
    ''' </summary>
    Function NombreDIR(ByVal Archivo As String) As String
        Dim PI As Integer
        PI = Math.Max(InStrRev(Archivo, "\"), InStrRev(Archivo, "/"))
        If PI > 0 Then
            NombreDIR = Mid(Archivo, 1, PI - 1)
        Else
            NombreDIR = Archivo
        End If
    End Function
    Function NombreFILE(ByVal Archivo As String) As String
        Dim PI As Integer
        PI = Math.Max(InStrRev(Archivo, "\"), InStrRev(Archivo, "/"))
        If PI > 0 Then
            NombreFILE = Mid(Archivo, PI + 1)
        Else
            NombreFILE = Archivo
        End If
    End Function
    ''' <summary>
    ''' Without a dot the whole input comes back. The dot is not checked against separators, so
    ''' "a.b\c" gives "b\c".
    ''' </summary>
    Function NombreEXT(ByVal Archivo As String) As String
        Dim PI As Integer
        PI = InStrRev(Archivo, ".")
        If PI > 0 Then
            NombreEXT = Mid(Archivo, PI + 1)
        Else
            NombreEXT = Archivo
        End If
    End Function
    Function BuscaReemplaza(ByVal Cadena As String, Optional ByVal Key As String = ",", Optional ByVal Sal As String = ".") As String
        Dim PI As Integer
        ' When Key equals Sal, each replacement would be found again and the loop would not end.
        If Key = Sal Then Return Cadena
        Do While InStr(1, Cadena, Key) > 0
            PI = InStr(1, Cadena, Key)
            Cadena = Mid(Cadena, 1, PI - 1) & Sal & Mid(Cadena, PI + Len(Key))
        Loop
        Return Cadena
    End Function
    ''' <summary>
    ''' Wraps text near AnchoMax. An existing CRLF is used if it falls within AnchoMax+5; otherwise
    ''' the text breaks at the first space at or after AnchoMax. Once no space is left, the rest is
    ''' appended as it stands.
    ''' </summary>
    Function FormatStr(ByVal Texto As String, Optional ByVal AnchoMax As Integer = 50) As String
        Dim Tmp As String, PI As Integer
        FormatStr = ""
        Do While Len(Texto) > 0
            PI = InStr(Texto, vbCrLf)
            If InStr(Texto, " ") = 0 Then Exit Do
            If PI > 0 And PI <= (AnchoMax + 5) Then
                ' PI+1 characters include both characters of the CRLF.
                FormatStr &= Mid(Texto, 1, PI + 1)
                Texto = Mid(Texto, PI + 2)
            Else
                PI = InStr(AnchoMax, Texto, " ")
                If PI = 0 Then Exit Do
                FormatStr &= Mid(Texto, 1, PI - 1) & vbCrLf
                Texto = Mid(Texto, PI + 1)
            End If
        Loop
        FormatStr &= Texto
    End Function
    ''' <summary>
    ''' Strips the culture's group separators and currency symbol and turns its decimal separator
    ''' and ";" into ".", because Val reads only ".". Under en-US, "$1,234.50" becomes "1234.50",
    ''' which gives 1234.5.
    ''' </summary>
    Function ValNum(ByVal Texto As String) As Double
        Dim i As Integer, Car As String
        Car = Application.CurrentCulture.NumberFormat.CurrencyGroupSeparator
        If Car <> "." Then Texto = BuscaReemplaza(Texto, Car, "")
        Car = Application.CurrentCulture.NumberFormat.CurrencySymbol
        Texto = BuscaReemplaza(Texto, Car, "")
        Car = Application.CurrentCulture.NumberFormat.NumberGroupSeparator
        If Car <> "." Then Texto = BuscaReemplaza(Texto, Car, "")
        Car = Application.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Texto = BuscaReemplaza(Texto, Car, ".")
        Texto = BuscaReemplaza(Texto, ";", ".")
        Try
            ValNum = Val(Texto)
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Every caller shares one TimerANT, so True comes back at most once per Tiempo seconds
    ''' process-wide.
    ''' </summary>
    Function Intervalo(ByVal Tiempo As Single) As Boolean
        Static TimerANT As Single
        Intervalo = False
        If DateAndTime.Timer - TimerANT > Tiempo Then TimerANT = CSng(DateAndTime.Timer) : Intervalo = True
    End Function

    ''' <summary>
    ''' Waits Tiempo seconds; with Eventos the pending window messages are handled meanwhile.
    ''' </summary>
    Sub Retardo(ByRef Tiempo As Single, Optional ByRef Eventos As Boolean = False)
        Dim Inic As Single
        Inic = DateAndTime.Timer
        ' Math.Abs makes the wait end even if Timer wraps back to 0 at midnight.
        Do While Math.Abs(DateAndTime.Timer - Inic) < Tiempo
            If Eventos Then Application.DoEvents()
        Loop
    End Sub

    Private ReadOnly Teclas As New FiltroTeclas

    ''' <summary>
    ''' Keeps which keys are down from the key messages the application receives, since this host
    ''' has no user32 to ask.
    ''' </summary>
    Private Class FiltroTeclas
        Implements IMessageFilter
        ''' <summary>
        ''' Both the filter and Abajo lock the set, so KeyStatus may be called from a thread other
        ''' than the one running the message loop.
        ''' </summary>
        Private ReadOnly Pulsadas As New HashSet(Of Keys)

        Sub New()
            Application.AddMessageFilter(Me)
        End Sub

        Function Abajo(ByVal Key As Keys) As Boolean
            SyncLock Pulsadas
                Return Pulsadas.Contains(Key)
            End SyncLock
        End Function

        Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            ' The low 16 bits of wParam carry the virtual key code.
            Dim Key As Keys = CType(m.WParam.ToInt64 And &HFFFF, Keys)
            SyncLock Pulsadas
                Select Case m.Msg
                    Case &H100, &H104 : Pulsadas.Add(Key)     'WM_KEYDOWN, WM_SYSKEYDOWN
                    Case &H101, &H105 : Pulsadas.Remove(Key)  'WM_KEYUP, WM_SYSKEYUP
                End Select
            End SyncLock
            ' Returning False lets every message go on to its window; the filter only watches.
            Return False
        End Function
    End Class
End Module
