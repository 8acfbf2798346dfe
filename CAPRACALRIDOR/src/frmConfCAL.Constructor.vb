'*************************************************************************************
'ARCHIVO DE CONFIGURACION DE LA CALIFICACION DEL SISTEMA DE CONTROL DE PASOS
'*************************************************************************************
Partial Public Class frmConfCAL
    Inherits System.Windows.Forms.Form

    Dim PerRET() As Double = {}
    ''' <summary>
    ''' Declared with upper bound 4, so it holds five panels, indices 0 through 4, one per stage
    ''' node added in the constructor.
    ''' </summary>
    Dim Hojas(4) As Panel
    Friend ContHOJA As Integer = 0
    Dim SetDATOS As DataSet = New DataSet
    Friend EjecCapra As Boolean = False
    Dim FormLoad As Boolean = False
    Dim ArcSal() As String = {}
    Dim ArcPosPro() As String = {}
    ''' <summary>
    ''' An upper bound of -1 gives five rows and zero columns, so the array starts empty; ReDim
    ''' Preserve can only grow the last dimension, the column count.
    ''' </summary>
    Dim ConfVinc(4, -1) As String
    Dim TabVinAdi() As String = {}

    Public Sub New()
        InitializeComponent()
        Dim etapas(4) As String
        etapas(0) = My.Resources.ModVentanas.VenCalNodNav1
        etapas(1) = My.Resources.ModVentanas.VenCalNodNav2
        etapas(2) = My.Resources.ModVentanas.VenCalNodNav3
        etapas(3) = My.Resources.ModVentanas.VenCalNodNav4
        etapas(4) = My.Resources.ModVentanas.VenCalNodNav5
        ' Every stage node starts in RoyalBlue with a regular font.
        For Cont As Integer = 0 To 4
            tvETAPA.Nodes.Add(etapas(Cont))
            tvETAPA.Nodes.Item(tvETAPA.Nodes.Count - 1).ForeColor = Color.RoyalBlue
            tvETAPA.Nodes.Item(tvETAPA.Nodes.Count - 1).NodeFont = New System.Drawing.Font(tvETAPA.Font, Drawing.FontStyle.Regular)
        Next
        ' Node 0 is then set apart in Blue and bold; its bold font is built from the last node's
        ' regular font.
        tvETAPA.Nodes.Item(0).ForeColor = Color.Blue
        tvETAPA.Nodes.Item(0).NodeFont = New System.Drawing.Font(tvETAPA.Nodes.Item(tvETAPA.Nodes.Count - 1).NodeFont, Drawing.FontStyle.Bold)
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
