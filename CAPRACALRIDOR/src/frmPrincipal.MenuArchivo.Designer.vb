Partial Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbEscAMEGra As System.Windows.Forms.CheckBox
    Friend WithEvents cbIntAMEGra As System.Windows.Forms.CheckBox
    Friend WithEvents btAniAme As System.Windows.Forms.Button
    Friend WithEvents btConProp As System.Windows.Forms.Button
    Friend WithEvents btGuaShape As System.Windows.Forms.Button
    Friend WithEvents btGuaImaMulPar As System.Windows.Forms.Button
    Friend WithEvents btGuaVarEst As System.Windows.Forms.Button
    Friend WithEvents btRedVisAerea As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDeshacer As System.Windows.Forms.ToolStripButton
    Friend WithEvents cbTablasDisp2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbTablasDisp1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btSelCir As System.Windows.Forms.Button
    Friend WithEvents btSelRec As System.Windows.Forms.Button
    Friend WithEvents cbTablasDisp3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btBuscar As System.Windows.Forms.Button
    Friend WithEvents lbFiltLista As System.Windows.Forms.ListBox
    Friend WithEvents btRedGraEst As System.Windows.Forms.Button
    Friend WithEvents fbdBuscaDirs As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btElimCarp As System.Windows.Forms.Button
    Friend WithEvents btExpCar As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMedir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btElimCol As System.Windows.Forms.Button
    Friend WithEvents cmsMenuCols As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmsEfectosSitio As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAdicionar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEliminar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEliminarTodos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbExpEsc As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAMEEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btExpFunVun As System.Windows.Forms.Button
    Friend WithEvents cmsMenuGuar As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmSoloTabla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSoloShape As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPrinc As System.Windows.Forms.MainMenu
    Friend WithEvents mnuArchivo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbrirFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPVisActual As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPDatActual As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPAme As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProyEjem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPPro2zip As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPPro2Dir As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuConfImp As System.Windows.Forms.MenuItem

End Class
