Imports CAPRA_CALRIDOR.GeneralFunctions
Imports CAPRA_CALRIDOR.GeneralClasses
Imports System.Data.OleDb
Imports WELTEZO.Capra
Imports WELTEZO.HazardGrid
Imports WELTEZO.MiniGraph
Imports WELTEZO.SiteEffects
Imports WELTEZO.GDALVB.VB6
Imports WELTEZO.LossFunctions
Imports Crisis.GeneralFunctions

Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Arrays declared here without bounds (CampsEXP, PerRET, ExtForSal, Hojas, ArcSal, ArcPosPro,
    ''' ConfVinc, TabVinAdi) stay Nothing until a ReDim or assignment gives them storage. Reading or
    ''' indexing one first throws NullReferenceException, and UBound of Nothing fails as well.
    ''' </summary>
    Private CampsEXP() As String
    Private Cancelar As Boolean
    Private Finalizado As Boolean
    Private NumInt As Integer
    Private newDx As Double
    Private AMEIndx As Integer
    Private ESCIndx As Integer
    Private INTIndx As Integer
    Private MOMIndx As Integer
    Private newDy As Double
    Private NPunt As Integer
    Private PorINT As Single
    Private MensajeFinal As String
    Private DirSalida As String
    Private ExtForSal(,) As String
    Private ExtSelForSal As String
    Private ExtFile As String
    ''' <summary>
    ''' Windows Forms controls may only be touched from the thread that created them. Work running
    ''' on this thread must marshal every update of labels, progress bars or lists back through
    ''' Invoke or BeginInvoke.
    ''' </summary>
    Private HiloExportacion As System.Threading.Thread 'Este es el hilo secundario que se va a crear para el proceso de expandir las amenazas y las exposiciones
    ''' <summary>
    ''' Private Const, so its value can only be referenced within this class, and changing it needs
    ''' only this class to be rebuilt.
    ''' </summary>
    Private Const MaxHojas As Integer = 4
    Private BandACT As Boolean
    ''' <summary>
    ''' Public Const: the compiler copies the value 0.5 into every caller that references it. Any
    ''' other assembly using ParBus keeps the old value until it is recompiled.
    ''' </summary>
    Public Const ParBus As Single = 0.5F
    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles Cpr clause are attached to whichever
    ''' object is currently assigned. Assigning a new instance moves the handlers to it, and setting
    ''' Nothing detaches them.
    ''' </summary>
    Private WithEvents Cpr As WELTEZO.Capra.ClaseProyectoCapra
    Private ArchSAL As String
    Private TotEXP As Integer
    Private TotAME As Integer
    Private TotESC As Integer
    Private PorEXP As Single
    Private PorAME As Single
    Private PorESC As Single
    ''' <summary>
    ''' Same cross-thread rule as HiloExportacion: code run on this thread must not read or write form
    ''' controls directly.
    ''' </summary>
    Private PROSCalc As System.Threading.Thread
    ''' <summary>
    ''' A Date field starts at DateTime.MinValue until assigned. An elapsed time computed against it
    ''' before assignment gives a huge span instead of an error.
    ''' </summary>
    Private TNuevo As Date
    ''' <summary>
    ''' Public and writable from outside the form, so its value can change without passing through
    ''' any method here.
    ''' </summary>
    Public ErrCAL As Boolean
    Private BaseResul As String
    Private BaseORG As String

    'Esta son las propiedades necesarias para determinar el rango de colores del mapa
    Private NumDat As Integer   'Número de datos que contiene el arreglo 2D
    ''' <summary>
    ''' Elements of a new Single array start at zero. Under this convention, every entry of a
    ''' freshly sized Frecs counts as anomalous until set to one.
    ''' </summary>
    Private Frecs(,) As Single   'Arreglo 2D de ceros y unos que indican valores anómalos (ceros) y normales (unos)
    Private DivGeo(,) As Single  'Arreglo 2D con valores discretizados asociados a las frecuencias y extremos
    Private BaseMapa As Boolean
    Private CapaBASE As SAIG.SAIGView.Capa  'GRILLA DE ENTRADA
    Private ColCal As String
    Private CapDiv As SAIG.SAIGView.Capa    'Grilla de rangos de colores
    ''' <summary>
    ''' Single fields default to zero. Until assigned, MaxDat and MinDat both read 0, giving an
    ''' empty value range.
    ''' </summary>
    Private MaxDat As Single    'Máxima resolución en el mapa
    Private MinDat As Single    'Mínima resolución encontrada en el mapa

    Private NomShaReunion As String
    Private NomShaReunion2 As String

    Friend WithEvents cbForExpor As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents gbEfecSit As System.Windows.Forms.GroupBox
    Friend WithEvents btEliminar As System.Windows.Forms.Button
    Friend WithEvents btRemFile As System.Windows.Forms.Button
    Friend WithEvents btAddFile As System.Windows.Forms.Button
    Friend WithEvents lbEfecFiles As System.Windows.Forms.ListBox
    Friend WithEvents gbExpAme As System.Windows.Forms.GroupBox
    Friend WithEvents cbAmeDisp As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents gbSHPRaster As System.Windows.Forms.GroupBox
    Friend WithEvents tbDelX1 As System.Windows.Forms.TextBox
    Friend WithEvents lbGrillaY1 As System.Windows.Forms.Label
    Friend WithEvents tbDelY1 As System.Windows.Forms.TextBox
    Friend WithEvents lbGrillaX1 As System.Windows.Forms.Label
    Friend WithEvents btIniSHP2GRD As System.Windows.Forms.Button
    Friend WithEvents cbSHP2GRD As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents cbUseGra1 As System.Windows.Forms.CheckBox
    Friend WithEvents gbExpEsc As System.Windows.Forms.GroupBox
    Friend WithEvents btIniExpESC As System.Windows.Forms.Button
    Friend WithEvents lbEscIntAMEs As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnExpAme As System.Windows.Forms.Panel
    Friend WithEvents pnExpShape As System.Windows.Forms.Panel
    Friend WithEvents rbPanCon2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPanCon1 As System.Windows.Forms.RadioButton
    Friend WithEvents lbEscMomAMEs As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbEscAMEs As System.Windows.Forms.ListBox
    Friend WithEvents ilExpLabel As System.Windows.Forms.ImageList
    Friend WithEvents tbDelY3 As System.Windows.Forms.TextBox
    Friend WithEvents tbDelX3 As System.Windows.Forms.TextBox
    Friend WithEvents lbGrillaX3 As System.Windows.Forms.Label
    Friend WithEvents cbUseGra3 As System.Windows.Forms.CheckBox
    Friend WithEvents lbGrillaY3 As System.Windows.Forms.Label
    Friend WithEvents cbUseGra2 As System.Windows.Forms.CheckBox
    Friend WithEvents rbNomEsc As System.Windows.Forms.RadioButton
    Friend WithEvents ilImaEsc As System.Windows.Forms.ImageList
    Friend WithEvents btExpFunVun1 As System.Windows.Forms.Button
    Friend WithEvents btExpFunVun2 As System.Windows.Forms.Button
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
    Friend WithEvents tmCronACT As System.Windows.Forms.Timer

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btCancelar As System.Windows.Forms.Button
    Friend WithEvents lbMensaje As System.Windows.Forms.Label
    Friend WithEvents btSiguiente As System.Windows.Forms.Button
    Friend WithEvents Iconos As System.Windows.Forms.ImageList
    Friend WithEvents pArbolNod As System.Windows.Forms.Panel
    Friend WithEvents pnPaso1 As System.Windows.Forms.Panel
    Friend WithEvents btAnterior As System.Windows.Forms.Button
    Friend WithEvents btFindPath As System.Windows.Forms.Button

End Class
