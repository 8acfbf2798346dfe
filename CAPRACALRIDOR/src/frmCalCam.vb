'-------------------------------------------------------------------
'Calculadora de campos del asistente de cálculo: arma la fórmula
'"NUEVO = expresión" con los campos [id|tabla!campo] de las tablas
'disponibles. En modo de agrupación cada campo va dentro de una de
'las funciones Prom, Max, Min, SDev, Suma o Contar
'-------------------------------------------------------------------
Public Class frmCalCam
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' One table that formulas may use. ID is written into each field token, and Validar accepts a
  ''' token only if its ID matches some entry. Columnas fills the field list and may be Nothing,
  ''' which leaves that list empty.
  ''' </summary>
  Public Structure TablaCalc
    Public ID As Integer
    Public Nombre As String
    Public Columnas() As String
  End Structure

  ''' <summary>
  ''' When True, every field token must sit inside one of the NomFunciones calls, and the function
  ''' list is enabled at Load. When False, no token may be wrapped. It is read at Load, so set it
  ''' before showing the dialog.
  ''' </summary>
  Public ModAgrupar As Boolean = False
  'Nombres que no puede tomar el nuevo campo
  Public Prohibidos() As String = {}
  ''' <summary>
  ''' Load adds one combo item per entry in this order. Code that takes cbTabla.SelectedIndex as an
  ''' index into Tablas relies on that match.
  ''' </summary>
  Public Tablas() As TablaCalc = {}
  'Resultado: "NUEVO = expresión", vacío si se canceló
  Public Funcion As String = ""

  ''' <summary>
  ''' Each name carries its opening parenthesis. cbFuncion lists the same names in the same order,
  ''' so its SelectedIndex picks the prefix that TextoCampo adds.
  ''' </summary>
  Private ReadOnly NomFunciones() As String = {"Prom(", "Max(", "Min(", "SDev(", "Suma(", "Contar("}

  Friend WithEvents tbNomCampo As System.Windows.Forms.TextBox
  Friend WithEvents cbTabla As System.Windows.Forms.ComboBox
  Friend WithEvents lbColumnas As System.Windows.Forms.ListBox
  Friend WithEvents cbFuncion As System.Windows.Forms.ComboBox
  Friend WithEvents tbExpresion As System.Windows.Forms.TextBox
  Friend WithEvents btOK As System.Windows.Forms.Button
  Friend WithEvents btCancel As System.Windows.Forms.Button
  Private pnOperadores As FlowLayoutPanel

  Public Sub New()
    MyBase.New()
    Dim Etiq As Label
    Dim Oper As Button
    tbNomCampo = New TextBox : cbTabla = New ComboBox : lbColumnas = New ListBox
    cbFuncion = New ComboBox : tbExpresion = New TextBox : btOK = New Button : btCancel = New Button
    pnOperadores = New FlowLayoutPanel
    Me.SuspendLayout()
    Etiq = New Label : Etiq.SetBounds(10, 12, 90, 20) : Etiq.Text = My.Resources.ModVentanas.CalCamTxt2
    Me.Controls.Add(Etiq)
    tbNomCampo.SetBounds(100, 10, 120, 20)
    ' The same 10-character limit that Validar checks again on the trimmed name.
    tbNomCampo.MaxLength = 10
    Etiq = New Label : Etiq.SetBounds(230, 12, 20, 20) : Etiq.Text = "="
    Me.Controls.Add(Etiq)
    cbTabla.SetBounds(10, 40, 250, 21)
    cbTabla.DropDownStyle = ComboBoxStyle.DropDownList
    lbColumnas.SetBounds(10, 68, 250, 150)
    cbFuncion.SetBounds(270, 40, 110, 21)
    cbFuncion.DropDownStyle = ComboBoxStyle.DropDownList
    For Each F As String In NomFunciones
      ' Drops the trailing "(", so "Prom(" is shown as "Prom".
      cbFuncion.Items.Add(Mid(F, 1, Len(F) - 1))
    Next
    ' Keeps cbFuncion.SelectedIndex from ever being -1 when TextoCampo indexes NomFunciones.
    cbFuncion.SelectedIndex = 0
    pnOperadores.SetBounds(270, 68, 110, 150)
    For Each Op As String In New String() {"+", "-", "*", "/", "^", "(", ")", "LN(", "LOG(", "EXP(", "SIN("}
      ' Tag holds the exact text to insert. "LN(" inserts only the opening part, and the user
      ' types the closing ")".
      Oper = New Button : Oper.Text = Op : Oper.Size = New Size(48, 23) : Oper.Margin = New Padding(1) : Oper.Tag = Op
      AddHandler Oper.Click, AddressOf Operador_Click
      pnOperadores.Controls.Add(Oper)
    Next
    tbExpresion.SetBounds(10, 228, 370, 60)
    tbExpresion.Multiline = True
    btOK.SetBounds(200, 298, 85, 25) : btOK.Text = "OK"
    btCancel.SetBounds(295, 298, 85, 25) : btCancel.Text = "Cancel"
    ' Clicking closes the dialog with Cancel. btCancel_Click also clears Funcion.
    btCancel.DialogResult = DialogResult.Cancel
    Me.Controls.AddRange(New Control() {tbNomCampo, cbTabla, lbColumnas, cbFuncion, pnOperadores, tbExpresion, btOK, btCancel})
    Me.AcceptButton = btOK
    Me.CancelButton = btCancel
    Me.ClientSize = New Size(390, 333)
    Me.FormBorderStyle = FormBorderStyle.FixedDialog
    Me.MaximizeBox = False : Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = FormStartPosition.CenterParent
    Me.Text = My.Resources.ModVentanas.CalCamTxt1
    Me.Name = "frmCalCam"
    Me.ResumeLayout(False)
  End Sub

  Private Sub frmCalCam_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Cleared on every load, so a reused instance closed without OK returns "". Only btOK_Click
    ' ever fills Funcion.
    Funcion = ""
    cbTabla.Items.Clear()
    For I As Integer = 0 To Tablas.Length - 1
      cbTabla.Items.Add(Tablas(I).ID & " | " & NombreFILE(Tablas(I).Nombre))
    Next
    ' Raises cbTabla_SelectedIndexChanged, which fills the fields of the first table. With no
    ' tables, the list stays empty.
    If cbTabla.Items.Count > 0 Then cbTabla.SelectedIndex = 0
    cbFuncion.Enabled = ModAgrupar
  End Sub

  Private Sub cbTabla_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTabla.SelectedIndexChanged
    lbColumnas.Items.Clear()
    If cbTabla.SelectedIndex < 0 Then Exit Sub
    If IsNothing(Tablas(cbTabla.SelectedIndex).Columnas) Then Exit Sub
    For Each Col As String In Tablas(cbTabla.SelectedIndex).Columnas
      lbColumnas.Items.Add(Col)
    Next
  End Sub

  'Campo de una tabla como lo leen las fórmulas: [id|tabla!campo]
  Protected Friend Function TextoCampo(ByVal Tabla As Integer, ByVal Campo As String) As String
    ' With ID 3, a reduced file name "x" and field "Alt", this gives "[3|x!Alt]".
    Dim Cad As String = "[" & Tablas(Tabla).ID & "|" & NombreRAIZ(NombreFILE(Tablas(Tabla).Nombre)) & "!" & Campo & "]"
    ' With Prom selected, "[3|x!Alt]" becomes "Prom([3|x!Alt])". This is the wrapped form that
    ' Validar requires in grouping mode.
    If ModAgrupar Then Cad = NomFunciones(cbFuncion.SelectedIndex) & Cad & ")"
    Return Cad
  End Function

  Private Sub lbColumnas_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbColumnas.DoubleClick
    If lbColumnas.SelectedIndex < 0 Or cbTabla.SelectedIndex < 0 Then Exit Sub
    Insertar(TextoCampo(cbTabla.SelectedIndex, lbColumnas.SelectedItem))
  End Sub

  Private Sub Operador_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Insertar(sender.Tag)
  End Sub

  Private Sub Insertar(ByVal Texto As String)
    ' Saved before the replacement, because SelectedText replaces the current selection. With the
    ' caret at 5, inserting "+" moves it to 6.
    Dim Pos As Integer = tbExpresion.SelectionStart
    tbExpresion.SelectedText = Texto
    tbExpresion.SelectionStart = Pos + Len(Texto)
    ' Focus returns to the expression, so typing continues after a button or double-click.
    tbExpresion.Focus()
  End Sub

  '-------------------------------------------------------------------
  'Revisa nombre y expresión. Devuelve "" si la fórmula es válida o el
  'mensaje del error
  '-------------------------------------------------------------------
  Protected Friend Function Validar(ByVal Nombre As String, ByVal Expresion As String) As String
    Dim I, PosIni, PosFin As Integer
    Dim Token, IdTab, Prueba As String
    Dim ConFuncion As Boolean
    Dim ErrEval As TipErrorEvaluar

    Nombre = Trim(Nombre)
    If Nombre = "" Then Return My.Resources.ModVentanas.CalCamErr1
    If Len(Nombre) > 10 Then Return My.Resources.ModVentanas.CalCamErr2
    ' With this and the loop below, the name must start with a letter and hold only letters,
    ' digits or "_". "Alt_2" passes, and "2Alt" fails with error 3.
    If Not (Nombre Like "[A-Za-z]*") Then Return My.Resources.ModVentanas.CalCamErr3
    For I = 1 To Len(Nombre)
      If Not (Mid(Nombre, I, 1) Like "[A-Za-z0-9_]") Then Return My.Resources.ModVentanas.CalCamErr3
    Next
    If Not IsNothing(Prohibidos) Then
      For I = 0 To Prohibidos.Length - 1
        ' Case-insensitive, so "alt" is rejected when "ALT" is forbidden.
        If UCase(Prohibidos(I)) = UCase(Nombre) Then Return My.Resources.ModVentanas.CalCamErr4
      Next
    End If
    If Trim(Expresion) = "" Then Return My.Resources.ModVentanas.CalCamErr5

    'Cada campo se cambia por un valor para revisar la expresión
    Prueba = Expresion
    ' Each pass replaces the first remaining token with "1", so the loop ends once no "[" is left.
    PosIni = InStr(Prueba, "[")
    While PosIni > 0
      ' The search starts at the "[", so it finds the "]" that closes this token.
      PosFin = InStr(PosIni, Prueba, "]")
      If PosFin = 0 Then Return My.Resources.ModVentanas.CalCamErr10
      Token = Mid(Prueba, PosIni + 1, PosFin - PosIni - 1)
      If InStr(Token, "|") = 0 Or InStr(Token, "!") = 0 Then Return My.Resources.ModVentanas.CalCamErr11
      IdTab = Mid(Token, 1, InStr(Token, "|") - 1)
      ' The text before "|" must be numeric and equal to the ID of some entry in Tablas.
      If Not IsNumeric(IdTab) OrElse Not Tablas.Any(Function(T) T.ID = CInt(IdTab)) Then Return My.Resources.ModVentanas.CalCamErr11
      ConFuncion = False
      For Each F As String In NomFunciones
        ' Looks at the text just before "[" for each prefix, ignoring case, and requires ")" right
        ' after "]". For "Suma([3|x!Alt])", PosIni moves back 5 and PosFin forward 1, so the whole
        ' call gets replaced.
        If PosIni > Len(F) AndAlso UCase(Mid(Prueba, PosIni - Len(F), Len(F))) = UCase(F) Then
          If Mid(Prueba, PosFin + 1, 1) <> ")" Then Return My.Resources.ModVentanas.CalCamErr8
          PosIni = PosIni - Len(F) : PosFin = PosFin + 1 : ConFuncion = True
          Exit For
        End If
      Next
      If ModAgrupar And Not ConFuncion Then Return My.Resources.ModVentanas.CalCamErr12
      If Not ModAgrupar And ConFuncion Then Return My.Resources.ModVentanas.CalCamErr13
      ' "Prom([3|x!Alt])*2" becomes "1*2". Only the syntax is then checked.
      Prueba = Mid(Prueba, 1, PosIni - 1) & "1" & Mid(Prueba, PosFin + 1)
      PosIni = InStr(Prueba, "[")
    End While
    ' A "]" left with no "[" before it is unbalanced.
    If InStr(Prueba, "]") > 0 Then Return My.Resources.ModVentanas.CalCamErr10

    ' Only the error kind is used, and the computed value is ignored. Any ErrEval value not listed
    ' below counts as valid.
    Evaluar(Prueba, 0, ErrEval, "X")
    Select Case ErrEval
      Case TipErrorEvaluar.Numero_Invalido : Return My.Resources.ModVentanas.CalCamErr6
      Case TipErrorEvaluar.Termino_No_Identificado : Return My.Resources.ModVentanas.CalCamErr7
      Case TipErrorEvaluar.Parentesis_no_Cerrados : Return My.Resources.ModVentanas.CalCamErr8
      Case TipErrorEvaluar.Tipo_Dato_No_Identificado : Return My.Resources.ModVentanas.CalCamErr9
    End Select
    Return ""
  End Function

  Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
    Dim Msg As String = Validar(tbNomCampo.Text, tbExpresion.Text)
    If Msg <> "" Then
      MsgBox(FormatStr(Msg, 50), MsgBoxStyle.Exclamation)
      Exit Sub
    End If
    ' The name is trimmed and uppercased, so " alt" with "2*x" gives "ALT = 2*x". The caller
    ' splits the result at " =".
    Funcion = UCase(Trim(tbNomCampo.Text)) & " = " & Trim(tbExpresion.Text)
    ' Setting DialogResult closes the modal dialog. On a validation failure the sub returns before
    ' this, so the dialog stays open.
    Me.DialogResult = DialogResult.OK
  End Sub

  Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
    Funcion = ""
    Me.DialogResult = DialogResult.Cancel
  End Sub

End Class
