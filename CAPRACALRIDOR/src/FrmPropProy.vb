' Dialog for viewing and editing the shared Proyecto object's properties: loading fills the fields
' and picks a help file by language, and OK copies three fields back, saves, refreshes the main
' form's project tree and calls WinLibre.
Imports System.Globalization
Imports System.Threading
Imports CAPRACALRIDOR.ModPrincipal


Public Class frmPropProy

    ''' <summary>
    ''' Closes without copying any field into Proyecto.
    ''' </summary>
    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub frmPropProy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim imiCulturaActual As CultureInfo, imiCultureUI As CultureInfo, imiCulture As Thread
        Dim strAyuda As String, strNomEspecias As String, strIdioma As String
        imiCulture = Thread.CurrentThread
        imiCulturaActual = imiCulture.CurrentCulture
        imiCultureUI = imiCulture.CurrentUICulture
        ' E.g. "es-CO" gives "ES" and the Spanish help file; any other language gets the English
        ' one.
        strIdioma = UCase(Mid(imiCulture.CurrentCulture.IetfLanguageTag, 1, 2))
        If strIdioma <> "ES" Then
            strNomEspecias = "CAPRA-GIS(EN).chm"
        Else
            strNomEspecias = "CAPRA-GIS.chm"
        End If

        hpAyuda.HelpNamespace = DIR_APP & "\" & strNomEspecias

        strAyuda = Proyecto.Archivo
        ' An empty Archivo shows a resource placeholder instead of a blank name.
        If strAyuda = "" Then strAyuda = My.Resources.ModVentanas.PropProyTxt1
        tbNomProy.Text = strAyuda
        tbNomUsur.Text = Proyecto.Usuar
        cbPais.Text = Proyecto.Pais
        tbDescripcion.Text = Proyecto.Descrip
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        Proyecto.Usuar = tbNomUsur.Text
        Proyecto.Pais = cbPais.Text
        Proyecto.Descrip = tbDescripcion.Text
        ' The name box is never read back, so saving reuses the existing Archivo path.
        Proyecto.Save(Proyecto.Archivo)
        FrmPrin.CrearArbolProyectos()
        WinLibre()
        Me.Close()
    End Sub
End Class
