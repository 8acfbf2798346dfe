Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

#Region "Añadido"
    Friend WithEvents ControlWIN3 As System.Windows.Forms.PictureBox
    Friend WithEvents tabDatos As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents grdDatos As System.Windows.Forms.DataGrid
    Friend WithEvents gbParCalc As System.Windows.Forms.GroupBox
    Friend WithEvents tvExpCal As System.Windows.Forms.TreeView
    Friend WithEvents IconHer As System.Windows.Forms.ImageList
    Friend WithEvents PanCon0 As System.Windows.Forms.Panel
    Friend WithEvents ttMensaje As System.Windows.Forms.ToolTip
    Friend WithEvents btConfProy As System.Windows.Forms.Button
    Friend WithEvents btAbrirProy As System.Windows.Forms.Button
    Friend WithEvents btAbrirRiesgo As System.Windows.Forms.Button
    Friend WithEvents btGuardarProy As System.Windows.Forms.Button
    Friend WithEvents btCAPDESP As System.Windows.Forms.Button
    Friend WithEvents gbProyDisp As System.Windows.Forms.GroupBox
    Friend WithEvents tvExpProy As System.Windows.Forms.TreeView
    Friend WithEvents btCarProy As System.Windows.Forms.Button
    Friend WithEvents btEliProy As System.Windows.Forms.Button
    Friend WithEvents btNueProy As System.Windows.Forms.Button
    Friend WithEvents cbParBus As System.Windows.Forms.ComboBox
    Friend WithEvents lbParBus As System.Windows.Forms.Label
    Friend WithEvents txBusCri As System.Windows.Forms.TextBox
    Friend WithEvents lbComBUS As System.Windows.Forms.Label
    Friend WithEvents cbComBUS As System.Windows.Forms.ComboBox
    Friend WithEvents rbTipFil1 As System.Windows.Forms.RadioButton
    Friend WithEvents cbOpeFIL As System.Windows.Forms.ComboBox
    Friend WithEvents lbOpeFIL As System.Windows.Forms.Label
    Friend WithEvents cbParFIL As System.Windows.Forms.ComboBox
    Friend WithEvents lbCriBUS As System.Windows.Forms.Label
    Friend WithEvents GruPar As System.Windows.Forms.GroupBox
    Friend WithEvents lbParFIL As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PanCon2 As System.Windows.Forms.Panel
    Friend WithEvents btEliPar As System.Windows.Forms.Button
    Friend WithEvents IconCap As System.Windows.Forms.ImageList
    Friend WithEvents chActFiltro As System.Windows.Forms.CheckBox
    Friend WithEvents btSigReg As System.Windows.Forms.Button
    Friend WithEvents btAntReg As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btFilAgre As System.Windows.Forms.Button
    Friend WithEvents rbTipFil2 As System.Windows.Forms.RadioButton
    Friend WithEvents tbValFilt As System.Windows.Forms.TextBox
    Friend WithEvents pbVisAerea As System.Windows.Forms.PictureBox
    Friend WithEvents chAerCord As System.Windows.Forms.CheckBox
    Friend WithEvents chAerMover As System.Windows.Forms.CheckBox
    Friend WithEvents chAerZoom As System.Windows.Forms.CheckBox
    Friend WithEvents ControlWIN1 As System.Windows.Forms.Label
    Friend WithEvents tsbSep6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PicTmp As System.Windows.Forms.PictureBox
    Friend WithEvents PanCon1 As System.Windows.Forms.Panel
    Friend WithEvents lblPropied As System.Windows.Forms.Label
    Friend WithEvents btZoomCapa As System.Windows.Forms.Button
    Friend WithEvents cbVisAME1 As System.Windows.Forms.CheckBox
#End Region
End Class
