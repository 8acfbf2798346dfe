''' <summary>
''' Dialog that steps through a set of candidate objects one at a time, highlighting the current one
''' on the map so the user can choose among them. The caller fills ObjAsoc and IntObj before showing
''' it; IntObj is the last index, not the count. ObjAct holds the current index and is the result on
''' OK. Previous and next change ObjAct, then DetEstado clamps it and updates the buttons and
''' message, and only then does ResaltarObj redraw. Cancel deselects every object.
''' </summary>
Public Class frmObjMul
    Public ObjAsoc() As Object = {}
    Public IntObj As Integer
    Public ObjAct As Integer = 0
    Private Sub Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancelar.Click
        For i = 0 To IntObj
            ObjAsoc(i).Seleccionada = SAIG.SAIGView.TipoSelección.NoSeleccionado
        Next
        Me.Close()
    End Sub
    Private Sub ObjMul_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim culture As System.Globalization.CultureInfo
        Dim culture2 As System.Globalization.CultureInfo
        Dim currentThread As System.Threading.Thread
        Dim strLang As String
        Dim ModHelp As String

        currentThread = System.Threading.Thread.CurrentThread
        culture = currentThread.CurrentCulture
        culture2 = currentThread.CurrentUICulture
        ' The first two letters of the culture tag are uppercased, so "es-CO" gives "ES" and the
        ' Spanish help file; any other language gets the English file.
        strLang = UCase(Mid$(System.Threading.Thread.CurrentThread.CurrentCulture.IetfLanguageTag, 1, 2))
        If strLang <> "ES" Then
            ModHelp = "CAPRA-GIS(EN).chm"
        Else
            ModHelp = "CAPRA-GIS.chm"
        End If
        hpAyuda.HelpNamespace = DIR_APP + "\" + ModHelp

        Call ResaltarObj()
        ' IntObj + 1 is the number of objects because the valid indices run from 0 to IntObj.
        Msg.Text = My.Resources.ModVentanas.ObjMulTxt1 & IntObj + 1
        ObjAct = 0
    End Sub
    Private Sub Anterior_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Anterior.Click
        ' This can go to -1 here; DetEstado clamps it back to 0 before ResaltarObj uses it as an
        ' index.
        ObjAct = ObjAct - 1
        Call DetEstado()
        Call ResaltarObj()
    End Sub
    Private Sub Siguiente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Siguiente.Click
        ObjAct = ObjAct + 1
        Call DetEstado()
        Call ResaltarObj()
    End Sub
    Private Sub ResaltarObj()
        For i = 0 To IntObj
            If i <> ObjAct Then
                ObjAsoc(i).Seleccionada = SAIG.SAIGView.TipoSelección.NoSeleccionado
            Else
                ObjAsoc(i).Seleccionada = SAIG.SAIGView.TipoSelección.Seleccionado
            End If
        Next
        ' After the loop, only the object at ObjAct is selected.
        FrmPrin.saigConPLANO.Regenerar()
    End Sub
    Private Sub DetEstado()
        If ObjAct <= 0 Then
            ObjAct = 0
            Anterior.Enabled = False
        ElseIf ObjAct > 0 Then
            Anterior.Enabled = True
        End If
        If ObjAct < IntObj Then
            Siguiente.Enabled = True
        ElseIf ObjAct >= IntObj Then
            ObjAct = IntObj
            Siguiente.Enabled = False
        End If
        ' The position shown is 1-based: with ObjAct 2 and IntObj 4, it shows 3 of 5.
        Msg.Text = My.Resources.ModVentanas.ObjMulTxt2 & ObjAct + 1 & My.Resources.ModVentanas.ObjMulTxt3 & IntObj + 1
    End Sub
    Private Sub Aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aceptar.Click
        ' The caller reads the chosen index from ObjAct.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub Ubicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ubicar.Click
        ' Centra la ventana en el objeto seleccionado en la lista
        Dim LimAsoc() As Single
        ReDim LimAsoc(3)
        For i = 0 To IntObj
            If i = ObjAct Then
                LimAsoc(1) = ObjAsoc(i).MinX
                LimAsoc(2) = ObjAsoc(i).MaxX
                LimAsoc(3) = ObjAsoc(i).MinY
                LimAsoc(0) = ObjAsoc(i).MaxY
                ' Bounds MinX 10, MaxX 30, MinY 5, MaxY 25 give the corner (10, 5) with width 20
                ' and height 20.
                SAIG.SAIGView.CentrarVentana(LimAsoc(1), LimAsoc(3), LimAsoc(2) - LimAsoc(1), LimAsoc(0) - LimAsoc(3))
                SAIG.SAIGView.Redibujar(True, True, True)
                Exit For
            End If
        Next
    End Sub
End Class
