' Defines a Windows Forms UserControl that hosts a white picture box as its drawing area, with
' horizontal and vertical scroll bars, a context menu of commands, two timers, a balloon tooltip
' and an icon list. The constructor sets up class-wide drawing state: layer and grid collections,
' selection brush and pen, an empty undo array and a scale of 1. It then builds the child controls
' and publishes the picture box, the backup image and the control itself into Shared fields.
' Almost every field and event is Shared, so all instances share one drawing area, one undo stack
' and one scale, and the last constructed instance replaces the references.
Imports System.Drawing.Imaging
Imports WELTEZO.Capra.ToolGeneral
Imports Crisis
Imports Crisis.Geometry
Imports WELTEZO.Capra
Imports System.Math
Imports System.Text
Imports System.Drawing.Drawing2D
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SAIGView
    Inherits System.Windows.Forms.UserControl

#Region " Código generado por el Diseñador de Windows Forms "

    'UserControl1 reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the component container
        ' throws; the container is disposed only when disposing is True.
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Other code in the assembly can reach this timer; its interval is 250 ms but it starts
    ''' disabled, whereas tmEvenRed starts enabled.
    ''' </summary>
    Protected Friend WithEvents tmEvenInfo As System.Windows.Forms.Timer
    Private WithEvents ScrollVer As System.Windows.Forms.VScrollBar
    Private WithEvents ScrollHor As System.Windows.Forms.HScrollBar
    ''' <summary>
    ''' The constructor copies this picture box into the Shared AreaPlano, so code outside the
    ''' instance draws through that field.
    ''' </summary>
    Private WithEvents pbAreaGraf As System.Windows.Forms.PictureBox
    Private WithEvents cmsMenuComandos As System.Windows.Forms.ContextMenuStrip
    Private WithEvents tmEvenRed As System.Windows.Forms.Timer
    Private WithEvents ttMensaje As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The constructor takes menu icons from this list by position, so reordering its images
    ''' changes which icon each menu item shows.
    ''' </summary>
    Private WithEvents IconHer As System.Windows.Forms.ImageList
    Private WithEvents mnuDes As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuRea As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuMas As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuMen As System.Windows.Forms.ToolStripMenuItem

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SAIGView))
        Me.ScrollHor = New System.Windows.Forms.HScrollBar()
        Me.ScrollVer = New System.Windows.Forms.VScrollBar()
        Me.tmEvenRed = New System.Windows.Forms.Timer(Me.components)
        Me.pbAreaGraf = New System.Windows.Forms.PictureBox()
        Me.cmsMenuComandos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRedibujar = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuModGraf = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuModSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRea = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMedirDis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMovVent = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCopIma = New System.Windows.Forms.ToolStripMenuItem()
        Me.IconHer = New System.Windows.Forms.ImageList(Me.components)
        Me.ttMensaje = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmEvenInfo = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pbAreaGraf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsMenuComandos.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScrollHor
        '
        resources.ApplyResources(Me.ScrollHor, "ScrollHor")
        Me.ScrollHor.Name = "ScrollHor"
        Me.ttMensaje.SetToolTip(Me.ScrollHor, resources.GetString("ScrollHor.ToolTip"))
        '
        'ScrollVer
        '
        resources.ApplyResources(Me.ScrollVer, "ScrollVer")
        Me.ScrollVer.Name = "ScrollVer"
        Me.ttMensaje.SetToolTip(Me.ScrollVer, resources.GetString("ScrollVer.ToolTip"))
        '
        'tmEvenRed
        '
        Me.tmEvenRed.Enabled = True
        '
        'pbAreaGraf
        '
        Me.pbAreaGraf.BackColor = System.Drawing.Color.White
        Me.pbAreaGraf.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.pbAreaGraf, "pbAreaGraf")
        Me.pbAreaGraf.Name = "pbAreaGraf"
        Me.pbAreaGraf.TabStop = False
        '
        'cmsMenuComandos
        '
        Me.cmsMenuComandos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCan, Me.mnuSep5, Me.mnuRedibujar, Me.ToolStripMenuItem1, Me.mnuModGraf, Me.mnuModSel, Me.mnuSep4, Me.mnuDes, Me.mnuRea, Me.ToolStripMenuItem2, Me.mnuMedirDis, Me.ToolStripMenuItem3, Me.mnuMas, Me.mnuMen, Me.mnuDin, Me.mnuVen, Me.mnuExt, Me.mnuSep2, Me.mnuMovVent, Me.mnuSep3, Me.mnuCopIma})
        Me.cmsMenuComandos.Name = "cmsMenuComandos"
        resources.ApplyResources(Me.cmsMenuComandos, "cmsMenuComandos")
        '
        'mnuCan
        '
        resources.ApplyResources(Me.mnuCan, "mnuCan")
        Me.mnuCan.Name = "mnuCan"
        '
        'mnuSep5
        '
        Me.mnuSep5.Name = "mnuSep5"
        resources.ApplyResources(Me.mnuSep5, "mnuSep5")
        '
        'mnuRedibujar
        '
        Me.mnuRedibujar.Name = "mnuRedibujar"
        resources.ApplyResources(Me.mnuRedibujar, "mnuRedibujar")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'mnuModGraf
        '
        Me.mnuModGraf.Checked = True
        Me.mnuModGraf.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuModGraf.Name = "mnuModGraf"
        resources.ApplyResources(Me.mnuModGraf, "mnuModGraf")
        '
        'mnuModSel
        '
        Me.mnuModSel.Name = "mnuModSel"
        resources.ApplyResources(Me.mnuModSel, "mnuModSel")
        '
        'mnuSep4
        '
        Me.mnuSep4.Name = "mnuSep4"
        resources.ApplyResources(Me.mnuSep4, "mnuSep4")
        '
        'mnuDes
        '
        resources.ApplyResources(Me.mnuDes, "mnuDes")
        Me.mnuDes.Name = "mnuDes"
        '
        'mnuRea
        '
        resources.ApplyResources(Me.mnuRea, "mnuRea")
        Me.mnuRea.Name = "mnuRea"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'mnuMedirDis
        '
        Me.mnuMedirDis.Name = "mnuMedirDis"
        resources.ApplyResources(Me.mnuMedirDis, "mnuMedirDis")
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        '
        'mnuMas
        '
        resources.ApplyResources(Me.mnuMas, "mnuMas")
        Me.mnuMas.Name = "mnuMas"
        '
        'mnuMen
        '
        resources.ApplyResources(Me.mnuMen, "mnuMen")
        Me.mnuMen.Name = "mnuMen"
        '
        'mnuDin
        '
        resources.ApplyResources(Me.mnuDin, "mnuDin")
        Me.mnuDin.Name = "mnuDin"
        '
        'mnuVen
        '
        resources.ApplyResources(Me.mnuVen, "mnuVen")
        Me.mnuVen.Name = "mnuVen"
        '
        'mnuExt
        '
        resources.ApplyResources(Me.mnuExt, "mnuExt")
        Me.mnuExt.Name = "mnuExt"
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        resources.ApplyResources(Me.mnuSep2, "mnuSep2")
        '
        'mnuMovVent
        '
        resources.ApplyResources(Me.mnuMovVent, "mnuMovVent")
        Me.mnuMovVent.Name = "mnuMovVent"
        '
        'mnuSep3
        '
        Me.mnuSep3.Name = "mnuSep3"
        resources.ApplyResources(Me.mnuSep3, "mnuSep3")
        '
        'mnuCopIma
        '
        resources.ApplyResources(Me.mnuCopIma, "mnuCopIma")
        Me.mnuCopIma.Name = "mnuCopIma"
        '
        'IconHer
        '
        Me.IconHer.ImageStream = CType(resources.GetObject("IconHer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IconHer.TransparentColor = System.Drawing.Color.Transparent
        Me.IconHer.Images.SetKeyName(0, "Her10.ico")
        Me.IconHer.Images.SetKeyName(1, "Her9.ico")
        Me.IconHer.Images.SetKeyName(2, "Her7.ico")
        Me.IconHer.Images.SetKeyName(3, "Her8.ico")
        Me.IconHer.Images.SetKeyName(4, "Her11.ico")
        Me.IconHer.Images.SetKeyName(5, "Her12.ico")
        Me.IconHer.Images.SetKeyName(6, "Her13.ico")
        Me.IconHer.Images.SetKeyName(7, "Her14.ico")
        Me.IconHer.Images.SetKeyName(8, "Her15.ico")
        Me.IconHer.Images.SetKeyName(9, "Her17.ico")
        Me.IconHer.Images.SetKeyName(10, "Her4.ico")
        Me.IconHer.Images.SetKeyName(11, "Be Paint.ico")
        Me.IconHer.Images.SetKeyName(12, "302.ico")
        Me.IconHer.Images.SetKeyName(13, "Cap20.ico")
        Me.IconHer.Images.SetKeyName(14, "Cap19.ico")
        Me.IconHer.Images.SetKeyName(15, "Cap17.ico")
        Me.IconHer.Images.SetKeyName(16, "Cap18.ico")
        '
        'ttMensaje
        '
        Me.ttMensaje.IsBalloon = True
        Me.ttMensaje.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'tmEvenInfo
        '
        Me.tmEvenInfo.Interval = 250
        '
        'SAIGView
        '
        Me.Controls.Add(Me.ScrollHor)
        Me.Controls.Add(Me.ScrollVer)
        Me.Controls.Add(Me.pbAreaGraf)
        Me.Name = "SAIGView"
        resources.ApplyResources(Me, "$this")
        CType(Me.pbAreaGraf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsMenuComandos.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    ''' <summary>
    ''' The Shared fields are assigned before InitializeComponent, but AreaPlano must wait until
    ''' after it, because pbAreaGraf is Nothing until InitializeComponent creates it.
    ''' </summary>
    Public Sub New()
        ' Shared state read by the drawing, selection and undo code before anything else sets it.
        Capas = New ColeccionCapas : Grillas = New ColeccionGrillas
        attr = New ImageAttributes
        PenCur = New Pen(Color.Gray) With {.DashStyle = DashStyle.Dash}
        ' Alpha 128 gives a half-transparent cyan fill for selections, paired with a 2-pixel cyan
        ' outline pen.
        BrocSelec = New SolidBrush(Color.FromArgb(128, Color.Cyan))
        LapSelec = New Pen(Color.Cyan, 2)
        ' ReDim to -1 leaves a zero-length undo array, and PosUnd = -1 marks that no undo entry
        ' exists yet.
        ReDim Undos(-1) : PosUnd = -1 : Esc = 1
        InitializeComponent()
        AreaPlano = pbAreaGraf
        ' Copies the reference ImaResp holds at this moment; a later assignment to ImaResp does
        ' not update RespaldoPlano.
        RespaldoPlano = ImaResp
        ' Because ControlBase is Shared, a second SAIGView overwrites it and the most recently
        ' constructed control becomes the one referenced.
        ControlBase = Me
        ' Each construction replaces the shared extra-objects layer with a new, empty one.
        CapObjs = New Capa()
        CapObjs.Nombre = "Objetos adicionales"
        ' The cursors are read as manifest resources located relative to this type's namespace.
        CurVacio = New Cursor(Me.GetType(), "Vacio.cur")
        CurZoom = New Cursor(Me.GetType(), "ZoomDina2.cur")
        CurZoom2 = New Cursor(Me.GetType(), "ZoomDina.cur")
        MovVen = New Cursor(Me.GetType(), "MoverVentana.cur")
        MovVen2 = New Cursor(Me.GetType(), "MoverVentana2.cur")
        ' Images 0 to 12 are mapped one by one onto menu items; the index order must match the
        ' order of SetKeyName in InitializeComponent.
        mnuModSel.Image = IconHer.Images(0)
        mnuModGraf.Image = IconHer.Images(1)
        mnuDes.Image = IconHer.Images(2)
        mnuRea.Image = IconHer.Images(3)
        mnuMas.Image = IconHer.Images(4)
        mnuMen.Image = IconHer.Images(5)
        mnuDin.Image = IconHer.Images(6)
        mnuVen.Image = IconHer.Images(7)
        mnuExt.Image = IconHer.Images(8)
        mnuMovVent.Image = IconHer.Images(9)
        mnuCopIma.Image = IconHer.Images(10)
        mnuRedibujar.Image = IconHer.Images(11)
        mnuMedirDis.Image = IconHer.Images(12)
        ' The search directory list is reset to a single entry: the folder NombreDIR derives from
        ' the executable's path.
        ReDim DirBusqueda(0)
        DirBusqueda(0) = NombreDIR(Application.ExecutablePath)
        Iconos = IconHer
    End Sub

#Region "Constantes"
    'Esta constante indica que tan cerca se tienen que sobreponer 2 rectangulos para ser considerados como adyacentes
    Private Const TMP_ESP_RED As Single = 1
    Private Const OCULTA_EXP As Boolean = False


#End Region

#Region "Variables y Constantes Comunes"
    ''' <summary>
    ''' Public constant field names, readable by callers without an instance.
    ''' </summary>
    Public Const FieldNamID As String = "IDSHA314"
    Public Const FieldNamVIS As String = "VISHA314"

    ''' <summary>
    ''' These are Shared, so each holds one value for the class rather than one per control.
    ''' </summary>
    Protected Friend Shared AreaPlano As PictureBox
    Protected Friend Shared Iconos As ImageList
    Protected Friend Shared RespaldoPlano As Image
    Protected Friend Shared ControlBase As UserControl
    Protected Friend Shared ValPos As String()
    Protected Friend Shared CapObjs As Capa
    Protected Friend Shared EnVisDinamica As Boolean
    Protected Friend Shared attr As ImageAttributes
    Public Shared NoRedibujar As Boolean
    Protected Friend Shared CancelRedraw As Boolean
    Private Shared CurVacio As Cursor
    Protected Shared BoolSaveUndo As Boolean

    Private Shared CurZoom, CurZoom2, MovVen, MovVen2 As Cursor
    Protected Shared ComAct, ComUlt As Comandos
    Protected Shared VentVal As Boolean
    Protected Shared CamCONF As Boolean
    Protected Shared EditMouse As Boolean
    Protected Shared GrafCon As System.Drawing.Graphics
    Protected Shared RegProh() As System.Drawing.Region
    Protected Shared ConRegProh As Integer
    Protected Shared MaxRegProhY, MaxRegProhX As Single
    Protected Shared ZMax, ZMin As Single
    Protected Shared PosUnd As Integer
    Protected Friend Shared CancelUndo As Boolean
    Protected Shared Undos() As VenVis
    Protected Shared CancelarUndo As Boolean
    Protected Shared NumFilUndo As Integer
    Protected Shared ActivarREDIB As Boolean

#End Region

#Region "Variables y Constantes Independientes para cada instancia."

    ''' <summary>
    ''' Despite the region title, these collections are Shared and are recreated by every
    ''' constructor call, discarding the previous contents.
    ''' </summary>
    Public Shared Capas As ColeccionCapas
    Public Shared Grillas As ColeccionGrillas
    Public Shared VistaAerea As VisAer
    Protected Friend Shared UltArea As Rectangle
    Protected Friend Shared UltimoBoton As MouseButtons

    Protected Friend Shared ImaResp As Image
    Protected Friend Shared PenCur As Pen
    '************************************************************
    'Global en DataARGIS.bas
    '************************************************************
    Protected Friend Shared LastMousePosX As Integer
    Protected Friend Shared LastMousePosY As Integer
    Protected Friend Shared CurMir As Integer
    'Global en propGraficas.bas
    '*************************************************************************
    Protected Friend Shared AltoGraf As Integer             'Alto del área de grafico
    Protected Friend Shared AnchoGraf As Integer            'Ancho del área de grafico
    Protected Friend Shared AltoImag As Integer             'Alto del área de imagen
    Protected Friend Shared AnchoImag As Integer            'Ancho del área de imagen
    ''' <summary>
    ''' Starts at 1 in the constructor.
    ''' </summary>
    Protected Friend Shared Esc As Double                   'Escala para el area de grafico
    Protected Friend Shared OrigY As Double                 'Origen de la coordenada 0 en el eje Y (en la ventana)
    Protected Friend Shared OrigX As Double                 'Origen de la coordenada 0 en el eje X (en la ventana)
    Protected Friend Shared Graficos As Graphics
    Protected Friend Shared XBase, YBase As Integer
    Protected Friend Shared FacBAS As Double
    Protected Friend Shared PCal As PointF
    ''' <summary>
    ''' Unlike the Shared PCal, this flag belongs to each instance and starts False.
    ''' </summary>
    Private ActPCal As Boolean = False

    Protected Friend Shared TablaAuto As Boolean
    Protected Friend Shared AreaVis As RectangleF
    Protected Shared TipEsc As EscPlano

    Private AgruOBJS As AsocArbol
    ''' <summary>
    ''' Starts at -1 for every instance.
    ''' </summary>
    Private ConGrup As Integer = -1


    Protected Friend Shared BrocSelec As Brush
    Protected Friend Shared LapSelec As Pen
    Protected Friend Shared Archivo As String 'Tiene el nombre de archivo asociado
    Protected Friend Shared OrigenLectura As Long
    Public Shared BuscarLocal As Boolean
    Public Shared DirBusqueda() As String
    Protected Shared BuscarFiles As Boolean
    Protected Shared VersionFile As Single
#End Region


#Region "Declaracion de eventos a instancia"

    ''' <summary>
    ''' Events are Shared, so a handler is attached to the class, and raising one from any instance
    ''' reaches every subscriber.
    ''' </summary>
    Public Shared Event ChangeMouse As ChangeMouseEventHandler
    Public Shared Event SelObj As SelObjEventHandler
    Public Shared Event EventoUndo As EventoUndoEventHandler
    Public Shared Event Avance As AvanceEventHandler
    Public Shared Event MensajeProceso As MensajeProcesoEventHandler
    Public Shared Event ClickMouse As ClickMouseEventHandler
    Public Shared Event CambioVentana As CambioVentanaEventHandler
    Public Shared Event CapaVisible As CapaVisibleEventHandler
    Public Shared Event CambioPunto As CambioPuntoEventHandler    'Señal de cambio de punto (interfaces)
    Public Shared Event CambioHerramienta As CambioHerramientaEventHandler    'Señal de Cambio de herramienta (interfaces)
    Public Shared Event GrillaCAMBIO As GrillaCAMBIOEventHandler             'Informacion de la grilla ha cambiado
    Public Shared Event GrillaOFF As GrillaOFFEventHandler                'Grillas apagadas
    Public Shared Event GrillaON As GrillaONEventHandler                 'Grillas activadas
    Public Shared Event CambioUbicación As CambioUbicaciónEventHandler



#End Region

    ''' <summary>
    ''' These menu items are created in InitializeComponent and added to cmsMenuComandos in a fixed
    ''' order, with separators between groups.
    ''' </summary>
    Private WithEvents mnuDin As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuVen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuExt As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuMovVent As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSep3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuCan As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSep4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuSep5 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuModSel As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuModGraf As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuRedibujar As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuMedirDis As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuCopIma As System.Windows.Forms.ToolStripMenuItem

End Class
