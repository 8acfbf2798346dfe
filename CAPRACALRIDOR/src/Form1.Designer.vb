<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Iconos As System.Windows.Forms.ImageList
    Friend WithEvents tbNewRet As System.Windows.Forms.TextBox
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
    Friend WithEvents TtMensaje As System.Windows.Forms.ToolTip
    Friend WithEvents cbUseGra2 As System.Windows.Forms.CheckBox
    Friend WithEvents btTodos2 As System.Windows.Forms.Button
    Friend WithEvents IconHer As System.Windows.Forms.ImageList
    Friend WithEvents btIniExpor As System.Windows.Forms.Button
    Friend WithEvents rbPanCon2 As System.Windows.Forms.RadioButton
    Friend WithEvents ilExpLabel As System.Windows.Forms.ImageList
    Friend WithEvents btAgregar As System.Windows.Forms.Button
    Friend WithEvents btInvertir2 As System.Windows.Forms.Button
    Friend WithEvents gbRetornos As System.Windows.Forms.GroupBox
    Friend WithEvents clbPer As System.Windows.Forms.CheckedListBox
    Friend WithEvents cbForExpor As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cbInten As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents udPuntos As System.Windows.Forms.DomainUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tbDelY2 As System.Windows.Forms.TextBox
    Friend WithEvents gbExpAme As System.Windows.Forms.GroupBox
    Friend WithEvents lbGrillaY2 As System.Windows.Forms.Label
    Friend WithEvents lbGrillaX2 As System.Windows.Forms.Label
    Friend WithEvents tbDelX2 As System.Windows.Forms.TextBox
    Friend WithEvents btCalShape2 As System.Windows.Forms.Button
    Friend WithEvents pnExpAme As System.Windows.Forms.Panel
    Friend WithEvents gbExpEsc As System.Windows.Forms.GroupBox
    Friend WithEvents btIniExpESC As System.Windows.Forms.Button
    Friend WithEvents tbDelY3 As System.Windows.Forms.TextBox
    Friend WithEvents tbDelX3 As System.Windows.Forms.TextBox
    Friend WithEvents lbGrillaX3 As System.Windows.Forms.Label
    Friend WithEvents cbUseGra3 As System.Windows.Forms.CheckBox
    Friend WithEvents lbGrillaY3 As System.Windows.Forms.Label
    Friend WithEvents lbEscAMEs As System.Windows.Forms.ListBox
    Friend WithEvents lbEscMomAMEs As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbEscIntAMEs As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents rbNomEsc As System.Windows.Forms.RadioButton
    Friend WithEvents ilImaEsc As System.Windows.Forms.ImageList
    Friend WithEvents cbAmeDisp As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents lbComAgrup As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents tbComando As System.Windows.Forms.TextBox
    Friend WithEvents btEliVinc As System.Windows.Forms.Button
    Friend WithEvents btCalShape1 As System.Windows.Forms.Button
    Friend WithEvents btAgrVinc As System.Windows.Forms.Button
    Friend WithEvents btAplicarFun1 As System.Windows.Forms.Button
    Friend WithEvents lbRelTablas As System.Windows.Forms.ListBox
    Friend WithEvents cbShapeDest As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tbShpAgrup As System.Windows.Forms.TextBox
    Friend WithEvents btBusdbfPlus As System.Windows.Forms.Button
    Friend WithEvents lbArcAdi As System.Windows.Forms.ListBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents btAplicarFun2 As System.Windows.Forms.Button
    Friend WithEvents pnPaso5 As System.Windows.Forms.Panel
    Friend WithEvents rbPanCon1 As System.Windows.Forms.RadioButton
    Friend WithEvents pnExpShape As System.Windows.Forms.Panel
    Friend WithEvents gbSHPRaster As System.Windows.Forms.GroupBox
    Friend WithEvents tbDelY1 As System.Windows.Forms.TextBox
    Friend WithEvents tbDelX1 As System.Windows.Forms.TextBox
    Friend WithEvents btIniSHP2GRD As System.Windows.Forms.Button
    Friend WithEvents lbGrillaX1 As System.Windows.Forms.Label
    Friend WithEvents cbUseGra1 As System.Windows.Forms.CheckBox
    Friend WithEvents lbGrillaY1 As System.Windows.Forms.Label
    Friend WithEvents cbSHP2GRD As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents gbAmenazas As System.Windows.Forms.GroupBox
    Friend WithEvents btTodos1 As System.Windows.Forms.Button
    Friend WithEvents btInvertir1 As System.Windows.Forms.Button
    Friend WithEvents clbCamposGRD As System.Windows.Forms.CheckedListBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents pfdVulner As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btAnterior As System.Windows.Forms.Button
    Friend WithEvents sfdImagen As System.Windows.Forms.SaveFileDialog
    Friend WithEvents fbdBuscaDestino As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btSiguiente As System.Windows.Forms.Button
    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents btElimAgrup As System.Windows.Forms.Button
    Friend WithEvents gbAgruObj As System.Windows.Forms.GroupBox
    Friend WithEvents btExpFunVun1 As System.Windows.Forms.Button
    Friend WithEvents btBusdbfVin As System.Windows.Forms.Button
    Friend WithEvents bVulner As System.Windows.Forms.Button
    Friend WithEvents dgTempor As System.Windows.Forms.DataGrid
    Friend WithEvents btDelTemp As System.Windows.Forms.Button
    Friend WithEvents btExpFunVun2 As System.Windows.Forms.Button
    Friend WithEvents gbProbal As System.Windows.Forms.GroupBox
    Friend WithEvents btTemp As System.Windows.Forms.Button
    Friend WithEvents tbFileVul As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btResLog As System.Windows.Forms.Button
    Friend WithEvents pnPaso2 As System.Windows.Forms.Panel
    Friend WithEvents btVerLog As System.Windows.Forms.Button
    Friend WithEvents pbProgreso2 As System.Windows.Forms.ProgressBar
    Friend WithEvents pbProgreso1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btReiniciar As System.Windows.Forms.Button
    Friend WithEvents rtbProyPros As System.Windows.Forms.RichTextBox
    Friend WithEvents btCAPPAUSE As System.Windows.Forms.Button
    Friend WithEvents btCAPSTOP As System.Windows.Forms.Button
    Friend WithEvents btCAPPLAY As System.Windows.Forms.Button
    Friend WithEvents gbProTot As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbFecIni As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lbTieTot As System.Windows.Forms.Label
    Friend WithEvents lbTieAct As System.Windows.Forms.Label
    Friend WithEvents bFileAme As System.Windows.Forms.Button
    Friend WithEvents gbEfecSit As System.Windows.Forms.GroupBox
    Friend WithEvents btEliminar As System.Windows.Forms.Button
    Friend WithEvents btRemFile As System.Windows.Forms.Button
    Friend WithEvents btAddFile As System.Windows.Forms.Button
    Friend WithEvents lbEfecFiles As System.Windows.Forms.ListBox
    Friend WithEvents gbDeterm As System.Windows.Forms.GroupBox
    Friend WithEvents lbEscenario As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbAmeDeter As System.Windows.Forms.ComboBox
    Friend WithEvents pnPaso1 As System.Windows.Forms.Panel
    Friend WithEvents gbTipoAnal As System.Windows.Forms.GroupBox
    Friend WithEvents rbTipoAnal2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbTipoAnal1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents clbInfraestructura As System.Windows.Forms.CheckedListBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbMensaje As System.Windows.Forms.Label
    Friend WithEvents pArbolNod As System.Windows.Forms.Panel
    Friend WithEvents tvETAPA As System.Windows.Forms.TreeView
    Friend WithEvents tbDesSt As System.Windows.Forms.TextBox
    Friend WithEvents tbProm As System.Windows.Forms.TextBox
    Friend WithEvents gbFigura As System.Windows.Forms.GroupBox
    Friend WithEvents btGuaIma As System.Windows.Forms.Button
    Friend WithEvents btRedGraf As System.Windows.Forms.Button
    Friend WithEvents nudNumClases As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbAutoRango As System.Windows.Forms.CheckBox
    Friend WithEvents btCopGrafEst As System.Windows.Forms.Button
    Friend WithEvents btCopDatEst As System.Windows.Forms.Button
    Friend WithEvents pbGrafEst As System.Windows.Forms.PictureBox
    Friend WithEvents tbMin As System.Windows.Forms.TextBox
    Friend WithEvents tbMax As System.Windows.Forms.TextBox
    Friend WithEvents btCent As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btRegen As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents pnPaso4 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cbArcResul As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbValProm As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents gbComVisual As System.Windows.Forms.GroupBox
    Friend WithEvents btExten As System.Windows.Forms.Button
    Friend WithEvents pnPaso3 As System.Windows.Forms.Panel
    Friend WithEvents btDesCal As System.Windows.Forms.Button
    Friend WithEvents btRecFrec As System.Windows.Forms.Button
    Friend WithEvents cbDatAnal As System.Windows.Forms.ComboBox
    Friend WithEvents btGrafPML As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents tmFinCal As System.Windows.Forms.Timer
    Friend WithEvents tmCronACT As System.Windows.Forms.Timer

End Class
