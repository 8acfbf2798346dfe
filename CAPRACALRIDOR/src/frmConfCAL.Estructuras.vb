' Declares private record structures that frmConfCAL uses to describe function fields, arrays of
' statistic values and sets of found indices. It also has a handler that hands this form to an
' AnimeOBJs helper, reads back a control path and copies it to the clipboard.
Imports WELTEZO.MetadatosCAPRA
Imports TutorCLASS

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Groups the field descriptors of one function; Campos stays Nothing until it is sized with
    ''' ReDim.
    ''' </summary>
    Private Structure DescFuncion
        Dim Campos() As CamposFunciones
    End Structure
    Private Structure CamposFunciones
        Dim NomComp As String
        Dim IDTabla As Integer
        Dim Campo As String
        Dim Tipo As Boolean 'False Categorîco, if True Numerico
        ''' <summary>
        ''' Estad is an open array that is Nothing until ReDim'ed, so readers must check it before
        ''' indexing.
        ''' </summary>
        Dim Estad() As Double
    End Structure

    Private Structure EstdVals
        Dim Valores() As Double
    End Structure

    Private Structure PolsInc
        Dim Indices() As Integer
        Dim TotEncon As Integer
    End Structure

    Private Sub btFindPath_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        '*** Permite determinar la ruta en el Árbol de control de un objeto para poder ejecutar un control remoto

        Dim Anime As New AnimeOBJs, RutaControl As String

        ' The form is handed to the helper before PathControl is read.
        Anime.Ventana = Me
        RutaControl = Anime.PathControl

        ' VB string comparison treats Nothing as equal to "", so both a Nothing and an empty
        ' result go to the not-found message, and Clipboard.SetText, which rejects empty text, is
        ' never reached with one.
        If RutaControl <> "" Then
            My.Computer.Clipboard.SetText(RutaControl)
            MsgBox("Direccion del control copiada al portapapeles" & vbCrLf & RutaControl, MsgBoxStyle.Exclamation)
        Else
            MsgBox("Objecto no encontrado!!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Delegate Sub SetMensajeAtras(ByVal Text As String)
    Private Delegate Sub SetAvanceAtras(ByVal Avan As Single)
    Private Delegate Sub SetTiempoAtras(ByVal Text As String)
    Private Delegate Sub SetAvanceTotalAtras(ByVal Avan As Single)

End Class
