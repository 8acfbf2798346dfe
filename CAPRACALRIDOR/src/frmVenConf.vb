<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVenConf
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before anything reads a control field; every WithEvents field
    ''' below is Nothing until it has.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are touched only when disposing is True; on the finalizer path
            ' they may already have been finalized. The Nothing check covers a form whose designer
            ' code never created the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose sits in Finally so the form's window handle and base resources are
            ' still released if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbEscPal As System.Windows.Forms.ComboBox
    Friend WithEvents tbEscTotRan As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents cbEscVis As System.Windows.Forms.CheckBox
    Friend WithEvents gbEscCon1 As System.Windows.Forms.GroupBox
    Friend WithEvents tbEscFor As System.Windows.Forms.TextBox
    Friend WithEvents btEscFue As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents tbEscDes As System.Windows.Forms.TextBox
    Friend WithEvents btEscCol As System.Windows.Forms.Button
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents pbShpImaVisPrev As System.Windows.Forms.PictureBox
    Friend WithEvents btShpImaEli As System.Windows.Forms.Button
    Friend WithEvents hpAyuda As System.Windows.Forms.HelpProvider
    Friend WithEvents btFindPath As System.Windows.Forms.Button

    'PARA EDICION DE CAPAS
    Public ObjEdit As Object
    ''' <summary>
    ''' These typed fields sit next to the public ObjEdit, which is declared As Object, so whatever
    ''' the caller passes in must be cast or type-checked before it can be stored here.
    ''' </summary>
    Private GrillaEdit As SAIG.SAIGView.Grilla
    Private CapaEdit As SAIG.SAIGView.Capa
    Private PalEdit As SAIG.SAIGView.Paleta
    Private PalEsc As SAIG.SAIGView.Capa.PaletaEscala
    ''' <summary>
    ''' An Integer field starts at 0, so code that reads this before setting it gets 0.
    ''' </summary>
    Private ConVisGri As Integer
    ''' <summary>
    ''' CombDatos(5) holds six slots, indexes 0 to 5, and each stays Nothing until a ComboBox is
    ''' assigned to it, so loops over it must expect Nothing or fill all six first.
    ''' </summary>
    Private CombDatos(5) As ComboBox 'Para manipulación de las propiedades de escala
    ''' <summary>
    ''' While this is True, changes that code makes to the controls should not be handled as user
    ''' edits. Reset it to False after every such block, including when the block fails, or later
    ''' user changes are ignored too.
    ''' </summary>
    Private AnulSel As Boolean = False 'Para no generar eventos
    ''' <summary>
    ''' False, the default, means the form is adding new properties; set it to True before loading
    ''' existing ones so the two cases are not mixed up.
    ''' </summary>
    Private EnEdicion As Boolean = False 'Para saber cuándo se están editando propiedades ya existentes y cuándo se están agregando nuevas
End Class
