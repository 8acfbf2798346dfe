' Declares the main window's designer-managed controls and the form-level state it keeps. These
' are classic menu items, tool-strip items, a help provider, and a panel with a tree, rich text
' box, progress bar and buttons, plus fields for the project list, selection indices, an editable
' object, drawing state and grid names. Nothing here runs on its own, and every field holds its
' type's default (Nothing, 0 or False) until assigned. Because the class is Partial, these
' declarations merge with any other declaration of frmPrincipal into one type.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Threading
Imports System.Windows.Forms

Imports WELTEZO_AInetworks
Imports WELTEZO_AIShapeOperations
Imports WELTEZO_AITablesOperations
Imports WELTEZO_AISIGI
Imports CAPRA_Core_Library
Imports CAPRA_Core_Library.Dictionaries
Imports CAPRA_Core_Library.Counters
Imports SpecialTables
Imports SpecialTables.OpenFileExeMod

Imports WELTEZO.Capra.Connections

Imports WELTEZO.Capra.F00_GeneralGIS
Imports WELTEZO.Capra.SaveProject
Imports WELTEZO.Capra.ImportData
Imports WELTEZO.Capra.F01_Hazard_Data
Imports WELTEZO.Capra.F02_Exposure_Data
Imports WELTEZO.Capra.F03_Vulnerability_Data
Imports WELTEZO.Capra.F04_CostBenefit_Data
Imports WELTEZO.Capra.F05_Calc_Data
Imports WELTEZO.Capra.F09_VisRes_Data
Imports WELTEZO.Capra.F06_Results

Imports WELTEZO.Capra.F01_Hazard
Imports WELTEZO.Capra.F02_Exposure
Imports WELTEZO.Capra.F03_Vulnerability
Imports WELTEZO.Capra.F04_CostBenefit
Imports WELTEZO.Capra.F05_Calc
Imports WELTEZO.Capra.F06_Results_Stochastic
Imports WELTEZO.Capra.F06_Results_Deterministic
Imports WELTEZO.Capra.F06_Results_Scenario
Imports WELTEZO.Capra.F09_VisRes

Imports WELTEZO.Capra.PopUpForm
Imports WELTEZO.Capra.PopUpFormSelectCapa
Imports WELTEZO.Capra.PopUpFormResults_SHP

Imports WELTEZO.Capra.Utilities.ClaseMATH
Imports WELTEZO.Capra.Utilities.Configuration
Imports WELTEZO.Capra.Utilities.BusinessLayer
Imports WELTEZO.Capra.Utilities.DBBusinessLayer
Imports WELTEZO.Capra.Utilities.ClaseFinal
Imports WELTEZO.Capra.Utilities.FuncionesComp
Imports WELTEZO.Capra.Utilities.Utilidades

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPrincipal
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Menu Principal"
#End Region

    ''' <summary>
    ''' Each WithEvents field lets methods attach to the control's events with Handles clauses.
    ''' Assigning a new control to the field moves those handlers to it, and setting it to Nothing
    ''' detaches them.
    ''' </summary>
    Friend WithEvents mnuSep13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBusACT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSep15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAcercaDe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenError As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEXPShaActual As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' These ToolStripMenuItem and ToolStripSeparator fields belong to the ToolStrip model, apart
    ''' from the MenuItem fields above. They can be hosted by a ToolStrip-based menu such as a
    ''' ContextMenuStrip, not by a MainMenu or ContextMenu.
    ''' </summary>
    Friend WithEvents tsmiAme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRie As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiVul As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiApli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiHyp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents miApliVul As System.Windows.Forms.MenuItem
    Friend WithEvents miElimTodVul As System.Windows.Forms.MenuItem
    Friend WithEvents miAdiVul As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents miApliRie As System.Windows.Forms.MenuItem
    Friend WithEvents miElimTodRie As System.Windows.Forms.MenuItem
    Friend WithEvents miAdiRie As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' A HelpProvider answers F1 for a control only after help text, a keyword or a namespace has
    ''' been set for that control on the provider.
    ''' </summary>
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuVerAsisCalc As System.Windows.Forms.MenuItem
    Friend WithEvents pnAsisCALC As System.Windows.Forms.Panel
    Friend WithEvents btDesWIN4 As System.Windows.Forms.Button
    Friend WithEvents btCerrarWIN4 As System.Windows.Forms.Button
    Friend WithEvents ControlWIN4 As System.Windows.Forms.Label
    Friend WithEvents tsbAsisCALC As System.Windows.Forms.ToolStripButton
    Friend WithEvents rtbDesPaso As System.Windows.Forms.RichTextBox
    Friend WithEvents gbDesPaso As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Value must stay between Minimum and Maximum; setting it outside that range raises
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents pbProgreso As System.Windows.Forms.ProgressBar
    Friend WithEvents bVerHelpAsiCal As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pbPosActual As System.Windows.Forms.PictureBox
    Friend WithEvents tvAsisCalc As System.Windows.Forms.TreeView
    Friend WithEvents bVerToolAsiCal As System.Windows.Forms.Button
    ''' <summary>
    ''' Images in an ImageList are referenced by index or key. A TreeView using it picks each node's
    ''' icon from ImageIndex or ImageKey, so reordering the images changes which icon a node shows.
    ''' </summary>
    Friend WithEvents ilIconCalAsis As System.Windows.Forms.ImageList
    Friend WithEvents cmsSHPRecor As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRegistrarCOMs As System.Windows.Forms.MenuItem
    Friend WithEvents btFindPath As System.Windows.Forms.Button
    Friend WithEvents mnuTutor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem

    Public VenExpVul As frmExpVul
    ''' <summary>
    ''' Boolean fields start as False, so SISINI, NoMoveMouse, AnulActGrilla and CancelPros all read
    ''' False until set.
    ''' </summary>
    Public SISINI As Boolean

#Region "Variables de la printpreview"
#End Region

#Region "Objetos Editables"
    ''' <summary>
    ''' Typed as Object so it can hold an instance of any type; using its members needs a cast or
    ''' late binding, and a wrong type shows up only at run time.
    ''' </summary>
    Public ObjEdit As Object
#End Region

    Public ConAct As Integer
    ''' <summary>
    ''' A Graphics wraps an unmanaged GDI+ handle, so one held in a field stays allocated until
    ''' Dispose is called.
    ''' </summary>
    Private GrafTABS As System.Drawing.Graphics
    Private PosLef As Integer
    ''' <summary>
    ''' Arrays declared without bounds, like this one and the ones below, are Nothing until ReDim or
    ''' assignment, so reading Length or an element first throws NullReferenceException.
    ''' </summary>
    Private PosUbiY() As Integer

    Private NoMoveMouse As Boolean

    ' Posición del proyecto Actual
    Public PROY_SEL As Integer 'Proyecto seleccionado activo
    ''' <summary>
    ''' Both indices are 0 until set, and 0 is also the index of the first element of Proyectos once
    ''' it is filled.
    ''' </summary>
    Public PROY_ACT As Integer 'Proyecto actual
    Public Proyectos() As String 'Vector de proyectos

    Private AnulActGrilla As Boolean

    'Proceso de atención de problemas...
    Private CancelPros As Boolean
    Private IndResBus() As Integer

    Private PosAct As Integer

#Region "DataGrid"

#Region "Variables DataGrid"

    Private DBFDataGRIDs() As String

#End Region

#End Region

End Class
