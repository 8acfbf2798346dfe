'-------------------------------------------------------------------
'Nuevo proyecto: pide usuario, país, descripción y el archivo .cpv;
'cierra el proyecto actual, crea el nuevo y lo guarda
'-------------------------------------------------------------------
Imports System.IO

Public Class frmNewPROY
  Inherits System.Windows.Forms.Form

  Friend WithEvents tbNomUsur As System.Windows.Forms.TextBox
  Friend WithEvents cbPais As System.Windows.Forms.ComboBox
  Friend WithEvents tbDescripcion As System.Windows.Forms.TextBox
  Friend WithEvents tbNomProy As System.Windows.Forms.TextBox
  Friend WithEvents btBusDest As System.Windows.Forms.Button
  Friend WithEvents btOK As System.Windows.Forms.Button
  Friend WithEvents btCancel As System.Windows.Forms.Button
  Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private Sub InitializeComponent()
    Dim Etiq As Label
    Dim Titulos() As String = {My.Resources.ModVentanas.NewProyTxt2, My.Resources.ModVentanas.NewProyTxt3, _
                               My.Resources.ModVentanas.NewProyTxt4, My.Resources.ModVentanas.NewProyTxt5}
    Dim I As Integer
    Me.tbNomUsur = New System.Windows.Forms.TextBox
    Me.cbPais = New System.Windows.Forms.ComboBox
    Me.tbDescripcion = New System.Windows.Forms.TextBox
    Me.tbNomProy = New System.Windows.Forms.TextBox
    Me.btBusDest = New System.Windows.Forms.Button
    Me.btOK = New System.Windows.Forms.Button
    Me.btCancel = New System.Windows.Forms.Button
    Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog
    Me.SuspendLayout()
    For I = 0 To 3
      Etiq = New Label
      Etiq.AutoSize = False
      Etiq.SetBounds(12, 15 + I * 30, 110, 20)
      Etiq.Text = Titulos(I)
      Me.Controls.Add(Etiq)
    Next
    Me.tbNomUsur.SetBounds(125, 12, 300, 20)
    Me.cbPais.SetBounds(125, 42, 300, 21)
    Me.tbDescripcion.SetBounds(125, 72, 300, 20)
    Me.tbNomProy.SetBounds(125, 102, 270, 20)
    Me.btBusDest.SetBounds(400, 101, 25, 22)
    Me.btBusDest.Text = "..."
    Me.btOK.SetBounds(244, 140, 85, 25)
    Me.btOK.Text = My.Resources.ModVentanas.NewProyTxt6
    Me.btCancel.SetBounds(340, 140, 85, 25)
    Me.btCancel.Text = My.Resources.ModVentanas.NewProyTxt7
    Me.btCancel.DialogResult = DialogResult.Cancel
    Me.sfdSaveFile.Filter = My.Resources.ModPrin.ProyPrinTxt5
    Me.sfdSaveFile.DefaultExt = "cpv"
    Me.sfdSaveFile.AddExtension = True
    Me.Controls.AddRange(New Control() {Me.tbNomUsur, Me.cbPais, Me.tbDescripcion, Me.tbNomProy, _
                                        Me.btBusDest, Me.btOK, Me.btCancel})
    Me.AcceptButton = Me.btOK
    Me.CancelButton = Me.btCancel
    Me.ClientSize = New Size(440, 178)
    Me.FormBorderStyle = FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.ShowInTaskbar = False
    Me.StartPosition = FormStartPosition.CenterParent
    Me.Text = My.Resources.ModVentanas.NewProyTxt1
    Me.Name = "frmNewPROY"
    Me.ResumeLayout(False)
  End Sub

  Private Sub frmNewPROY_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    'Los mismos países que ofrece la ventana de propiedades del proyecto
    Try
      ' A frmPropProy is created only to copy its country list, and Using disposes it. Any error
      ' is discarded, so the list stays empty and a country can still be typed into the combo box.
      Using Prop As New frmPropProy
        For Each Item As Object In Prop.cbPais.Items
          cbPais.Items.Add(Item)
        Next
      End Using
    Catch ex As Exception
    End Try
  End Sub

  Private Sub btBusDest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBusDest.Click
    sfdSaveFile.FileName = NombreFILE(tbNomProy.Text)
    If sfdSaveFile.ShowDialog(Me) = DialogResult.OK Then tbNomProy.Text = sfdSaveFile.FileName
  End Sub

  '-------------------------------------------------------------------
  'Archivo del nuevo proyecto: el escrito, o en la carpeta de proyectos
  'si sólo se dio el nombre; siempre con extensión .cpv
  '-------------------------------------------------------------------
  Protected Friend Function ArchivoDestino() As String
    ' For example, "Obra1" gives "Obra1.cpv", and then MyDocuments\Proyectos CAPRA\Obra1.cpv.
    ' "D:\x\Obra1.cpv" is returned as it is. Blank text gives "".
    Dim Arch As String = Trim(tbNomProy.Text)
    If Arch = "" Then Return ""
    ' The extension is added only when there is none, so "plan.txt" keeps ".txt".
    If Path.GetExtension(Arch) = "" Then Arch = Arch & ".cpv"
    If Path.GetDirectoryName(Arch) = "" Then
      Arch = Path.Combine(Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Proyectos CAPRA"), Arch)
    End If
    Return Arch
  End Function

  Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
    Dim Arch As String = ArchivoDestino()
    If Arch = "" Then
      MsgBox(FormatStr(My.Resources.ModVentanas.NewProyTxt8, 50), MsgBoxStyle.Exclamation)
      Exit Sub
    End If
    ' Answering No leaves the dialog open with the existing file untouched.
    If File.Exists(Arch) Then
      If MsgBox(FormatStr(My.Resources.ModVentanas.NewProyTxt9, 50), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
    End If
    ' Every path from here calls WinLibre before leaving.
    WinOcupada()
    Try
      ' Creates the project folder on first use. Errors are discarded here, and a folder that
      ' still cannot be written makes Save fail below.
      Directory.CreateDirectory(Path.GetDirectoryName(Arch))
    Catch ex As Exception
    End Try
    'El proyecto actual ya fue revisado (ProyLISTO) por quien abre la ventana
    Proyecto.Close()
    ' The fields are filled after Close and before Save, so Save writes them to Arch.
    Proyecto.Usuar = tbNomUsur.Text
    Proyecto.Pais = cbPais.Text
    Proyecto.Descrip = tbDescripcion.Text
    Proyecto.Creacion = Now
    ' On failure the dialog stays open, but the previous project is already closed.
    If Not Proyecto.Save(Arch) Then
      WinLibre()
      MsgBox(FormatStr(My.Resources.ModVentanas.NewProyTxt10, 50), MsgBoxStyle.Critical)
      Exit Sub
    End If
    If Not IsNothing(FrmPrin) Then FrmPrin.Text = "CAPRA-GIS [ " & NombreFILE(Arch) & " ]"
    WinLibre()
    ' Returns OK to the caller's ShowDialog; Cancel comes from btCancel.
    Me.DialogResult = DialogResult.OK
    Me.Close()
  End Sub

End Class
