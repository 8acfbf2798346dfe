Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsbZoomWIN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbZoomEXT As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMovWIN As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsAyuda As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbAyuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbActual As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsArchivo As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNuevoProy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbAbrirProy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbGuarProy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbAbrirFILE As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbsCopiarImag As System.Windows.Forms.ToolStripButton
    Friend WithEvents EstadoCordY As System.Windows.Forms.StatusBarPanel ' panel de coordenadas Y del mouse
    Friend WithEvents sbESTADO As System.Windows.Forms.StatusBar ' barra de estado
    Friend WithEvents EstadoMensaje As System.Windows.Forms.StatusBarPanel ' mensaje de la barra de estado
    Friend WithEvents Monitor As System.Windows.Forms.StatusBarPanel ' datos a monitorear
    Friend WithEvents EstadoProgreso As System.Windows.Forms.StatusBarPanel ' estado de progreso durante los procesos
    Friend WithEvents EstadoCordX As System.Windows.Forms.StatusBarPanel ' panel de coordenadas X del mouse
    Friend WithEvents ofdOpenFile As System.Windows.Forms.OpenFileDialog ' dialogo abrir archivo
    Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog ' dialogo salvar archivo
    Friend WithEvents saigConPLANO As SAIG.SAIGView 'Control de visualizacion de mapas

    Public Sub New()

        ' Necesario para el diseñador de Windows Forms
        InitializeComponent()

        ' Agregue cualquier inicializacion después de llamar a InitializeComponent()
        Dim x As Integer, y As Integer = 0
        Me.SuspendLayout()
        pnGruHer.Width = 290
        pcFondHerr.Top = 0 : pcFondHerr.Left = 0
        pcFondHerr.Top = 0 : pcFondHerr.Left = 0
        'Con el fin de poder pasar estos paneles a las otras ventanas hay
        ReDim PansCons(3)    'que crear un array de tipo Panel y dimensionarlo solo se puede DIM arrays con las      nuevas versiones VB 2005                                                                         'de VB Este es el numero de paneles de contenidos de este array
        PansCons(0) = Me.PanCon1 'estos son los nombres de los paneles
        PansCons(1) = Me.PanCon2
        PansCons(2) = Me.PanCon3
        PansCons(3) = Me.PanCon0
        For x = 0 To UBound(PansCons)
            PansCons(x).Enabled = True
            PansCons(x).AutoScroll = True
            PansCons(x).Parent = pnGruHer
            PansCons(x).Visible = False
            PansCons(x).Top = 38
            PansCons(x).Left = 31
            PansCons(x).Height = pnGruHer.Height - (PansCons(x).Top + 35)
            PansCons(x).Width = 250
            PansCons(x).Anchor = (AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom)
            Select Case x
                Case 0
                    PansCons(x).Tag = My.Resources.ModPrin.VenPrinTab0
                Case 1
                    PansCons(x).Tag = My.Resources.ModPrin.VenPrinTab1
                Case 2
                    PansCons(x).Tag = My.Resources.ModPrin.VenPrinTab2
                Case 3
                    PansCons(x).Tag = My.Resources.ModPrin.VenPrinTab3
            End Select
        Next
        ControlWIN3.Tag = My.Resources.ModPrin.DatAjun
        PanCon4.Anchor = AnchorStyles.None
        PanCon4.AutoScroll = True
        PanCon4.Parent = pnGruHer
        PanCon4.Visible = False
        PanCon4.Top = 38
        PanCon4.Left = 31
        PanCon4.Height = pnGruHer.Height - (PanCon4.Top + 35)
        PanCon4.Width = 244
        PanCon4.Anchor = (AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom)
        PosLef = PansCons(1).Left
        '***** imágenes de las herramientas
        'barra de archivo
        tsArchivo.Items(0).Image = IconHer.Images(43) 'nuevo proyecto
        tsArchivo.Items(2).Image = IconHer.Images(52) ' guardar proyecto
        tsArchivo.Items(1).Image = IconHer.Images(42) ' abrir proyecto
        tsArchivo.Items(4).Image = IconHer.Images(31) ' abrir archivo
        tsArchivo.Items(6).Image = IconHer.Images(3) ' info
        tsArchivo.Items(7).Image = IconHer.Images(5) ' imprimir
        tsArchivo.Items(9).Image = IconHer.Images(6) ' captura cartel
        tsArchivo.Items(10).Image = IconHer.Images(7) ' carteles
        'barra de visualización
        tsVisualizacion.Items(0).Image = IconHer.Images(8) 'zoom ventana
        tsVisualizacion.Items(1).Image = IconHer.Images(9) 'zoom extensión
        tsVisualizacion.Items(3).Image = IconHer.Images(67) 'zoom extensión
        tsVisualizacion.Items(5).Image = IconHer.Images(74) 'zoom extensión
        tsVisualizacion.Items(7).Image = IconHer.Images(10) 'anterior actual
        tsVisualizacion.Items(8).Image = IconHer.Images(11) 'siguiente
        tsVisualizacion.Items(9).Image = IconHer.Images(12) 'actual
        tsVisualizacion.Items(10).Image = IconHer.Images(13) 'raiz
        tsVisualizacion.Items(11).Image = IconHer.Images(14) 'borrar lista
        tsVisualizacion.Items(13).Image = IconHer.Images(16) 'borrar lista
        'barra de Herramientas
        tsHerramientas.Items(0).Image = IconHer.Images(26) 'calculadora
        tsHerramientas.Items(1).Image = IconHer.Images(32) 'opciones
        tsHerramientas.Items(2).Image = IconHer.Images(51) 'personalizar
        tsHerramientas.Items(3).Image = IconHer.Images(79) 'ventana resultados

        'barra de Ayuda
        tsAyuda.Items(0).Image = IconHer.Images(53) 'ayuda
        tsAyuda.Items(2).Image = IconHer.Images(15) ' web

        'imagenes tbsVisualAME
        tsbAMEAlt.Image = IconHer.Images(57)
        tsbAMEMed.Image = IconHer.Images(56)
        tsbAMEBaj.Image = IconHer.Images(58)
        tsbAMElin.Image = IconHer.Images(59)
        tsbAMEProp.Image = IconHer.Images(32)
        tsbAMEAct.Image = IconHer.Images(35)
        tsbAMEAnt.Image = IconCap.Images(11)
        tsbAMESig.Image = IconCap.Images(12)
        tsbAMEEdit.Image = IconHer.Images(77)
        tsbExpEsc.Image = IconHer.Images(76)
        'cambiar la ubicación para el manejo de la ventana 
        'del explorador de resultados muy elegnate
        tsVisualizacion.Left = 10000 'no se mueve o
        tsHerramientas.Left = 10000 'se pierde en la barra
        tsAyuda.Left = 10000 'de tareas
        '********* Lo botones del nuevo tollbar
        ' requiere configurar las imagenes de usuario
        tsArchivo.Left = 0
        tsArchivo.Top = 0
        tsVisualizacion.Left = tsArchivo.Width + tsArchivo.Left
        tsVisualizacion.Top = 0
        tsHerramientas.Left = tsVisualizacion.Width + tsVisualizacion.Left
        tsHerramientas.Top = 0
        tsAyuda.Left = tsHerramientas.Width + tsHerramientas.Left
        tsAyuda.Top = 0
        tsVisualAME.Left = 0
        'poner el tamaño de los botones y la pantalla por defecto
        WinPorDEFECTO(True)
        btnConSIG_Click(0, Nothing)
        sbESTADO.SendToBack()
        Me.ResumeLayout()
        SISINI = True 'indicador de sistema iniciado
    End Sub
    Friend WithEvents tsbRedibujar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btCapaColor As System.Windows.Forms.Button
    Friend WithEvents gbPropVisual As System.Windows.Forms.GroupBox
    Friend WithEvents btAsisCAL As System.Windows.Forms.Button
    Friend WithEvents tsdobAplicac As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btCalPer As System.Windows.Forms.Button
    Friend WithEvents btGrafPML As System.Windows.Forms.Button
    Friend WithEvents btUbicar As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ilApliExtra As System.Windows.Forms.ImageList
    Friend WithEvents cbMomAMEGra As System.Windows.Forms.CheckBox

End Class
