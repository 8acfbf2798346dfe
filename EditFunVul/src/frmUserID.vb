' Collects a user name and password into the shared PassUser and UserUser variables and hides the
' form instead of closing it, so it can be shown again. Connect stores the typed text, while
' Cancel and Escape clear both values. Tag is False after Load and True once the dialog is
' answered or deactivated.
Imports TutorCLASS 'Para los efectos animados

Public Class frmUserID
    Sub btConectar_Click(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles btConectar.Click
        PassUser = tbPass.Text
        UserUser = tbUser.Text

        'No como cierre con dispose
        Me.Tag = True
        Me.Hide()
    End Sub

    Sub frmUserID_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        'Está variable se usa cuando se llama al cuadro de diálogo
        ' de cambiar  de color
        If NoDeactive = False Then
            Me.Tag = True
            Me.Hide()
        End If

    End Sub

    Private Sub frmUserID_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'No como cierre con dispose
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub frmUserID_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Code 27 is Escape, which clears both values like Cancel.
        If Asc(e.KeyChar) = 27 Then

            PassUser = ""
            UserUser = ""
            Me.Tag = True
            Me.Hide()
        End If
    End Sub

    Private Sub frmUserID_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Button2.Visible = False
        'No como cierre con dispose
        Me.Tag = False

        ' Hooks only the form's controls and their direct children, so deeper nested controls do
        ' not react to Escape.
        For i = 0 To Me.Controls.Count - 1
            AddHandler Me.Controls(i).KeyPress, AddressOf frmUserID_KeyPress

            If Not IsNothing(Me.Controls(i).Controls) Then
                For j = 0 To Me.Controls(i).Controls.Count - 1
                    AddHandler Me.Controls(i).Controls(j).KeyPress, AddressOf frmUserID_KeyPress
                Next
            End If

        Next
    End Sub

    Private Sub btCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCancelar.Click
        PassUser = ""
        UserUser = ""
        Me.Tag = True
        Me.Hide()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Buscar el PATH del control
        Dim Anime As New AnimeOBJs
        Anime.Ventana = Me

        Dim MiPath As String = Anime.PathControl
        My.Computer.Clipboard.Clear()
        ' A clipboard failure is ignored and the message still shows the path.
        Try
            My.Computer.Clipboard.SetText(MiPath)
        Catch ex As Exception

        End Try


        MsgBox("Direccion del control copiada al portapapeles" & vbCrLf & MiPath, MsgBoxStyle.Exclamation)
    End Sub
End Class
