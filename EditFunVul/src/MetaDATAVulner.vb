Imports WELTEZO.Capra
Imports WELTEZO.Capra.Metodologia
Imports System.ComponentModel
Imports WELTEZO.HazardGrid


''' <summary>
''' Wraps one vulnerability curve so a property grid can show its data read-only: every visible
''' property reads from WELTEZOCurva, which must be set before the grid reads anything, as Principal
''' does when it creates this object with the selected curve. The properties fall into four
''' categories: general data, creation metadata, the human curve and the physical curve. Each
''' category, name and description on them is a resource key, and the nested attribute classes
''' replace each key with its MultIdioma text the first time the grid asks for it.
''' </summary>
Public Class MetaDATAVulner


#Region "Declaraciones"

#Region "Class Variables -> Object, Variant, Arrays"
    ''' <summary>
    ''' The only state of the object, and it is hidden from the grid itself; each visible getter
    ''' reads through it, so with it unset those getters throw, except the four X-range ones, which
    ''' return 0.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
<SRCategoryAttribute(""), SRDescriptionAttribute(""), SRDisplayName("")> _
    Public Property WELTEZOCurva As WELTEZO.Capra.VulnerabilityItem
#End Region

#End Region
#Region "Class Properties, Attributes, ..."

    ''' <summary>
    ''' The attribute arguments are keys into MultIdioma, not display text; properties with the same
    ''' category key, such as String1, are grouped under one localized heading.
    ''' </summary>
    <SRCategoryAttribute("String1")> _
    <SRDescriptionAttribute("String3")> _
    <SRDisplayName("String2")> _
    <Browsable(True)> _
    Public ReadOnly Property Descripcion As String
        Get
            Return WELTEZOCurva.Description

        End Get

    End Property
    <SRCategoryAttribute("String1")> _
    <SRDisplayName("String4")> _
    <Browsable(True)> _
    <SRDescriptionAttribute("String5")> _
    Public ReadOnly Property Nombre As String
        Get
            ' Builds the name from the file path with NombreFILE and then NombreRAIZ, the same
            ' chain Principal uses for its list entries, so the grid name matches the list.
            Return NombreRAIZ(NombreFILE(WELTEZOCurva.FileName))
        End Get
    End Property

    <SRDescriptionAttribute("String7")> _
    <Browsable(True)> _
    <SRCategoryAttribute("String1")> _
    <SRDisplayName("String6")> _
  Public ReadOnly Property Tipo As TipoAmenaza
        Get
            Return WELTEZOCurva.HazardType
        End Get
    End Property

    <SRCategoryAttribute("String1")> _
    <SRDescriptionAttribute("String9")> _
    <Browsable(True)> _
        <SRDisplayName("String8")> _
  Public ReadOnly Property MedIntesidad As Integer
        Get
            Return WELTEZOCurva.IntensityMeasure

        End Get

    End Property

    <SRDescriptionAttribute("String12")> _
    <SRCategoryAttribute("String10")> _
   <SRDisplayName("String11")> _
    <Browsable(True)> _
    Public ReadOnly Property Creador As String
        Get
            Return WELTEZOCurva.MetaData.Creator

        End Get

    End Property

    <SRDisplayName("String13")> _
    <SRCategoryAttribute("String10")> _
    <SRDescriptionAttribute("String14")> _
    <Browsable(True)> _
    Public ReadOnly Property Fecha As DateTime
        Get
            Return WELTEZOCurva.MetaData.CreationDate

        End Get
    End Property

    <SRDescriptionAttribute("String16")> _
    <SRDisplayName("String15")> _
    <SRCategoryAttribute("String10")> _
    <Browsable(True)> _
    Public ReadOnly Property TipoInt As TipoIntensidad
        Get
            Return WELTEZOCurva.MetaData.IntensityType
        End Get
    End Property
    <SRDescriptionAttribute("String18")> _
     <SRDisplayName("String17")> _
   <Browsable(True)> _
    <SRCategoryAttribute("String10")> _
    Public ReadOnly Property TipoUnid As TipoUnidad
        Get
            Return WELTEZOCurva.MetaData.IntensityUnits
        End Get
    End Property


    <SRDisplayName("String20")> _
    <Browsable(True)> _
    <SRDescriptionAttribute("String21")> _
    <SRCategoryAttribute("String19")> _
    Public ReadOnly Property HumPuntos As Integer
        Get
            ' Point count of the human curve; unlike the X-range properties below, this getter has
            ' no guard, so any exception while reading it reaches the grid.
            Return WELTEZOCurva.FVHumana.NumPuntos
        End Get
    End Property


    <SRCategoryAttribute("String19")> _
    <SRDescriptionAttribute("String23")> _
    <Browsable(True)> _
 <SRDisplayName("String22")> _
    Public ReadOnly Property HumMaxX As Double
        Get
            ' Any exception while reading the bound, including an unset WELTEZOCurva, is caught
            ' and shown as 0; a real bound of 0 looks the same in the grid.
            Try
                Return WELTEZOCurva.FVHumana.Xmax
            Catch

                Return (0)

            End Try
        End Get
    End Property
    <SRCategoryAttribute("String19")> _
    <SRDescriptionAttribute("String25")> _
    <SRDisplayName("String24")> _
    <Browsable(True)> _
    Public ReadOnly Property HumMinX As Double
        Get
            Try
                Return WELTEZOCurva.FVHumana.Xmin
            Catch

                Return (0)
            End Try

        End Get
    End Property
    <SRCategoryAttribute("String19")> _
    <Browsable(True)> _
  <SRDisplayName("String26")> _
    <SRDescriptionAttribute("String27")> _
    Public ReadOnly Property HumTipMet As TipoMetodoVul
        Get
            ' The method comes from the curve's metadata block, not from the curve object whose
            ' points and range are shown above.
            Return WELTEZOCurva.MetaData.HumanParameters.Method
        End Get
    End Property



    <Browsable(True)> _
    <SRCategoryAttribute("String28")> _
    <SRDisplayName("String29")> _
    <SRDescriptionAttribute("String30")> _
    Public ReadOnly Property FisPuntos As Integer
        Get
            Return WELTEZOCurva.FVFisica.NumPuntos
        End Get
    End Property

    <SRCategoryAttribute("String28")> _
    <Browsable(True)> _
    <SRDisplayName("String31")> _
    <SRDescriptionAttribute("String32")> _
    Public ReadOnly Property FisMaxX As Double
        Get
            Try
                Return WELTEZOCurva.FVFisica.Xmax
            Catch

                Return (0)
            End Try


        End Get
    End Property
    <SRCategoryAttribute("String28")> _
    <SRDescriptionAttribute("String34")> _
 <SRDisplayName("String33")> _
    <Browsable(True)> _
    Public ReadOnly Property FisMinX As Double
        Get
            Try
                Return WELTEZOCurva.FVFisica.Xmin
            Catch

                Return (0)

            End Try

        End Get
    End Property

    <SRDescriptionAttribute("String36")> _
    <SRDisplayName("String35")> _
    <Browsable(True)> _
    <SRCategoryAttribute("String28")> _
    Public ReadOnly Property FisTipMet As TipoMetodoVul
        Get
            Return WELTEZOCurva.MetaData.PhysicalParameters.Method

        End Get
    End Property


#End Region


#Region "Localized Attributes"

    ''' <summary>
    ''' Stores the resource key through the base constructor and resolves it on the first
    ''' Description read.
    ''' </summary>
    <AttributeUsage(AttributeTargets.All)> _
    Friend Class SRDescriptionAttribute
        Inherits DescriptionAttribute

        ''' <summary>
        ''' False until the first Description read; afterwards the looked-up text stays cached in
        ''' DescriptionValue and no lookup is repeated.
        ''' </summary>
        Private ps As Boolean

        Public Sub New(ByVal Description As String)
            MyBase.New(Description)
            ps = False
        End Sub

        Public Overrides ReadOnly Property Description As String
            Get
                If Not ps Then
                    ps = True
                    ' MyBase.Description still holds the key at this point, because
                    ' DescriptionValue is replaced only on the next line.
                    Dim b As String = My.Resources.MultIdioma.ResourceManager.GetString(MyBase.Description)
                    DescriptionValue = b
                End If
                Return MyBase.Description
            End Get
        End Property
    End Class

    <AttributeUsage(AttributeTargets.All)> _
    Friend NotInheritable Class SRCategoryAttribute
        Inherits CategoryAttribute

        Public Sub New(ByVal Category As String)
            MyBase.New(Category)
        End Sub

        ''' <summary>
        ''' Looks up the key held in Category in MultIdioma and returns the localized text for the
        ''' category heading; the value argument is not used.
        ''' </summary>
        Protected Overrides Function GetLocalizedString(ByVal value As String) As String
            Return My.Resources.MultIdioma.ResourceManager.GetString(Category)
        End Function
    End Class

    <AttributeUsage(AttributeTargets.All)> _
    Friend NotInheritable Class SRDisplayName
        Inherits DisplayNameAttribute

        ''' <summary>
        ''' Same one-time flag as in SRDescriptionAttribute, guarding the display-name lookup.
        ''' </summary>
        Private ps As Boolean

        Public Sub New(ByVal DisplayName As String)
            MyBase.New(DisplayName)
            ps = False
        End Sub

        Public Overrides ReadOnly Property DisplayName As String
            Get
                Dim b As String
                If Not ps Then
                    ps = True
                    ' After this, DisplayNameValue holds the looked-up text, or Nothing when
                    ' MultIdioma has no such key.
                    b = My.Resources.MultIdioma.ResourceManager.GetString(MyBase.DisplayName)
                    DisplayNameValue = b
                End If
                ' In Visual Basic, Nothing compares equal to "", so a missing resource and an
                ' empty one both show the NoNombre text instead of a blank name.
                If MyBase.DisplayName = "" Then
                    Return My.Resources.MultIdioma.NoNombre
                Else
                    Return MyBase.DisplayName
                End If
            End Get
        End Property
    End Class

#End Region


End Class
