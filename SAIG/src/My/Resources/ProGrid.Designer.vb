Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ProGrid
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SAIG.ProGrid", GetType(ProGrid).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Archivo.
        '''</summary>
        Friend Shared ReadOnly Property Archivo() As String
            Get
                Return ResourceManager.GetString("Archivo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visualización.
        '''</summary>
        Friend Shared ReadOnly Property CatVisual() As String
            Get
                Return ResourceManager.GetString("CatVisual", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Configuración.
        '''</summary>
        Friend Shared ReadOnly Property Configuracion() As String
            Get
                Return ResourceManager.GetString("Configuracion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuentes de Datos Sociodemográficos.
        '''</summary>
        Friend Shared ReadOnly Property Datasoc() As String
            Get
                Return ResourceManager.GetString("Datasoc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Estos Datos no son editables.
        '''</summary>
        Friend Shared ReadOnly Property Edicion() As String
            Get
                Return ResourceManager.GetString("Edicion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to General.
        '''</summary>
        Friend Shared ReadOnly Property General() As String
            Get
                Return ResourceManager.GetString("General", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Isolineas.
        '''</summary>
        Friend Shared ReadOnly Property Isolineas() As String
            Get
                Return ResourceManager.GetString("Isolineas", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Límites.
        '''</summary>
        Friend Shared ReadOnly Property Limites() As String
            Get
                Return ResourceManager.GetString("Limites", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nombre.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt1() As String
            Get
                Return ResourceManager.GetString("ProGriTxt1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Opacity.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt10() As String
            Get
                Return ResourceManager.GetString("ProGriTxt10", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt100() As String
            Get
                Return ResourceManager.GetString("ProGriTxt100", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt101() As String
            Get
                Return ResourceManager.GetString("ProGriTxt101", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt102() As String
            Get
                Return ResourceManager.GetString("ProGriTxt102", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt103() As String
            Get
                Return ResourceManager.GetString("ProGriTxt103", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt104() As String
            Get
                Return ResourceManager.GetString("ProGriTxt104", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt105() As String
            Get
                Return ResourceManager.GetString("ProGriTxt105", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt106() As String
            Get
                Return ResourceManager.GetString("ProGriTxt106", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt11() As String
            Get
                Return ResourceManager.GetString("ProGriTxt11", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Grilla.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt12() As String
            Get
                Return ResourceManager.GetString("ProGriTxt12", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Altura.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt13() As String
            Get
                Return ResourceManager.GetString("ProGriTxt13", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Máximo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt14() As String
            Get
                Return ResourceManager.GetString("ProGriTxt14", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Promedio.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt15() As String
            Get
                Return ResourceManager.GetString("ProGriTxt15", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Intervalos.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt16() As String
            Get
                Return ResourceManager.GetString("ProGriTxt16", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valor.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt17() As String
            Get
                Return ResourceManager.GetString("ProGriTxt17", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Etiqueta.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt171() As String
            Get
                Return ResourceManager.GetString("ProGriTxt171", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt172() As String
            Get
                Return ResourceManager.GetString("ProGriTxt172", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt173() As String
            Get
                Return ResourceManager.GetString("ProGriTxt173", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Contorno.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt174() As String
            Get
                Return ResourceManager.GetString("ProGriTxt174", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt175() As String
            Get
                Return ResourceManager.GetString("ProGriTxt175", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt176() As String
            Get
                Return ResourceManager.GetString("ProGriTxt176", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt176A() As String
            Get
                Return ResourceManager.GetString("ProGriTxt176A", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Grosor.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt177() As String
            Get
                Return ResourceManager.GetString("ProGriTxt177", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Grosor .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt177A() As String
            Get
                Return ResourceManager.GetString("ProGriTxt177A", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Relleno.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt179() As String
            Get
                Return ResourceManager.GetString("ProGriTxt179", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cota.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt18() As String
            Get
                Return ResourceManager.GetString("ProGriTxt18", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt180() As String
            Get
                Return ResourceManager.GetString("ProGriTxt180", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt181() As String
            Get
                Return ResourceManager.GetString("ProGriTxt181", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt182() As String
            Get
                Return ResourceManager.GetString("ProGriTxt182", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt183() As String
            Get
                Return ResourceManager.GetString("ProGriTxt183", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt184() As String
            Get
                Return ResourceManager.GetString("ProGriTxt184", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Título.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt185() As String
            Get
                Return ResourceManager.GetString("ProGriTxt185", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nota.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt186() As String
            Get
                Return ResourceManager.GetString("ProGriTxt186", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt187() As String
            Get
                Return ResourceManager.GetString("ProGriTxt187", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt188() As String
            Get
                Return ResourceManager.GetString("ProGriTxt188", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt189() As String
            Get
                Return ResourceManager.GetString("ProGriTxt189", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt19() As String
            Get
                Return ResourceManager.GetString("ProGriTxt19", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt190() As String
            Get
                Return ResourceManager.GetString("ProGriTxt190", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt191() As String
            Get
                Return ResourceManager.GetString("ProGriTxt191", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt192() As String
            Get
                Return ResourceManager.GetString("ProGriTxt192", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt193() As String
            Get
                Return ResourceManager.GetString("ProGriTxt193", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt194() As String
            Get
                Return ResourceManager.GetString("ProGriTxt194", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt195() As String
            Get
                Return ResourceManager.GetString("ProGriTxt195", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt196() As String
            Get
                Return ResourceManager.GetString("ProGriTxt196", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt197() As String
            Get
                Return ResourceManager.GetString("ProGriTxt197", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt198() As String
            Get
                Return ResourceManager.GetString("ProGriTxt198", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt199() As String
            Get
                Return ResourceManager.GetString("ProGriTxt199", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Estado.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt2() As String
            Get
                Return ResourceManager.GetString("ProGriTxt2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt20() As String
            Get
                Return ResourceManager.GetString("ProGriTxt20", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt200() As String
            Get
                Return ResourceManager.GetString("ProGriTxt200", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt201() As String
            Get
                Return ResourceManager.GetString("ProGriTxt201", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt202() As String
            Get
                Return ResourceManager.GetString("ProGriTxt202", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt203() As String
            Get
                Return ResourceManager.GetString("ProGriTxt203", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt204() As String
            Get
                Return ResourceManager.GetString("ProGriTxt204", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt205() As String
            Get
                Return ResourceManager.GetString("ProGriTxt205", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt206() As String
            Get
                Return ResourceManager.GetString("ProGriTxt206", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt207() As String
            Get
                Return ResourceManager.GetString("ProGriTxt207", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt208() As String
            Get
                Return ResourceManager.GetString("ProGriTxt208", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt209() As String
            Get
                Return ResourceManager.GetString("ProGriTxt209", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alias.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt21() As String
            Get
                Return ResourceManager.GetString("ProGriTxt21", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt210() As String
            Get
                Return ResourceManager.GetString("ProGriTxt210", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt211() As String
            Get
                Return ResourceManager.GetString("ProGriTxt211", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt212() As String
            Get
                Return ResourceManager.GetString("ProGriTxt212", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt213() As String
            Get
                Return ResourceManager.GetString("ProGriTxt213", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt214() As String
            Get
                Return ResourceManager.GetString("ProGriTxt214", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt215() As String
            Get
                Return ResourceManager.GetString("ProGriTxt215", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt216() As String
            Get
                Return ResourceManager.GetString("ProGriTxt216", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt217() As String
            Get
                Return ResourceManager.GetString("ProGriTxt217", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt218() As String
            Get
                Return ResourceManager.GetString("ProGriTxt218", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt219() As String
            Get
                Return ResourceManager.GetString("ProGriTxt219", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt22() As String
            Get
                Return ResourceManager.GetString("ProGriTxt22", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt220() As String
            Get
                Return ResourceManager.GetString("ProGriTxt220", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt221() As String
            Get
                Return ResourceManager.GetString("ProGriTxt221", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt222() As String
            Get
                Return ResourceManager.GetString("ProGriTxt222", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt223() As String
            Get
                Return ResourceManager.GetString("ProGriTxt223", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt224() As String
            Get
                Return ResourceManager.GetString("ProGriTxt224", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt225() As String
            Get
                Return ResourceManager.GetString("ProGriTxt225", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt226() As String
            Get
                Return ResourceManager.GetString("ProGriTxt226", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt227() As String
            Get
                Return ResourceManager.GetString("ProGriTxt227", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt228() As String
            Get
                Return ResourceManager.GetString("ProGriTxt228", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt229() As String
            Get
                Return ResourceManager.GetString("ProGriTxt229", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt23() As String
            Get
                Return ResourceManager.GetString("ProGriTxt23", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt230() As String
            Get
                Return ResourceManager.GetString("ProGriTxt230", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt231() As String
            Get
                Return ResourceManager.GetString("ProGriTxt231", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt232() As String
            Get
                Return ResourceManager.GetString("ProGriTxt232", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt233() As String
            Get
                Return ResourceManager.GetString("ProGriTxt233", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt234() As String
            Get
                Return ResourceManager.GetString("ProGriTxt234", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt235() As String
            Get
                Return ResourceManager.GetString("ProGriTxt235", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt236() As String
            Get
                Return ResourceManager.GetString("ProGriTxt236", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt237() As String
            Get
                Return ResourceManager.GetString("ProGriTxt237", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt238() As String
            Get
                Return ResourceManager.GetString("ProGriTxt238", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt239() As String
            Get
                Return ResourceManager.GetString("ProGriTxt239", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt24() As String
            Get
                Return ResourceManager.GetString("ProGriTxt24", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt240() As String
            Get
                Return ResourceManager.GetString("ProGriTxt240", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt241() As String
            Get
                Return ResourceManager.GetString("ProGriTxt241", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt242() As String
            Get
                Return ResourceManager.GetString("ProGriTxt242", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt243() As String
            Get
                Return ResourceManager.GetString("ProGriTxt243", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt244() As String
            Get
                Return ResourceManager.GetString("ProGriTxt244", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt245() As String
            Get
                Return ResourceManager.GetString("ProGriTxt245", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt247() As String
            Get
                Return ResourceManager.GetString("ProGriTxt247", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt248() As String
            Get
                Return ResourceManager.GetString("ProGriTxt248", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt249() As String
            Get
                Return ResourceManager.GetString("ProGriTxt249", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt25() As String
            Get
                Return ResourceManager.GetString("ProGriTxt25", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt250() As String
            Get
                Return ResourceManager.GetString("ProGriTxt250", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt251() As String
            Get
                Return ResourceManager.GetString("ProGriTxt251", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt252() As String
            Get
                Return ResourceManager.GetString("ProGriTxt252", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt253() As String
            Get
                Return ResourceManager.GetString("ProGriTxt253", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt254() As String
            Get
                Return ResourceManager.GetString("ProGriTxt254", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt255() As String
            Get
                Return ResourceManager.GetString("ProGriTxt255", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt256() As String
            Get
                Return ResourceManager.GetString("ProGriTxt256", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt257() As String
            Get
                Return ResourceManager.GetString("ProGriTxt257", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt258() As String
            Get
                Return ResourceManager.GetString("ProGriTxt258", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt259() As String
            Get
                Return ResourceManager.GetString("ProGriTxt259", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Medida.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt26() As String
            Get
                Return ResourceManager.GetString("ProGriTxt26", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt260() As String
            Get
                Return ResourceManager.GetString("ProGriTxt260", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt261() As String
            Get
                Return ResourceManager.GetString("ProGriTxt261", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt262() As String
            Get
                Return ResourceManager.GetString("ProGriTxt262", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt263() As String
            Get
                Return ResourceManager.GetString("ProGriTxt263", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt264() As String
            Get
                Return ResourceManager.GetString("ProGriTxt264", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt265() As String
            Get
                Return ResourceManager.GetString("ProGriTxt265", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt266() As String
            Get
                Return ResourceManager.GetString("ProGriTxt266", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt267() As String
            Get
                Return ResourceManager.GetString("ProGriTxt267", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt268() As String
            Get
                Return ResourceManager.GetString("ProGriTxt268", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt269() As String
            Get
                Return ResourceManager.GetString("ProGriTxt269", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Autor.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt27() As String
            Get
                Return ResourceManager.GetString("ProGriTxt27", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt270() As String
            Get
                Return ResourceManager.GetString("ProGriTxt270", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt271() As String
            Get
                Return ResourceManager.GetString("ProGriTxt271", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt272() As String
            Get
                Return ResourceManager.GetString("ProGriTxt272", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt273() As String
            Get
                Return ResourceManager.GetString("ProGriTxt273", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fecha.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt275() As String
            Get
                Return ResourceManager.GetString("ProGriTxt275", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt276() As String
            Get
                Return ResourceManager.GetString("ProGriTxt276", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt277() As String
            Get
                Return ResourceManager.GetString("ProGriTxt277", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt278() As String
            Get
                Return ResourceManager.GetString("ProGriTxt278", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Contorno.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt279() As String
            Get
                Return ResourceManager.GetString("ProGriTxt279", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt28() As String
            Get
                Return ResourceManager.GetString("ProGriTxt28", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt280() As String
            Get
                Return ResourceManager.GetString("ProGriTxt280", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Miniatura.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt282() As String
            Get
                Return ResourceManager.GetString("ProGriTxt282", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt283() As String
            Get
                Return ResourceManager.GetString("ProGriTxt283", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rango.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt284() As String
            Get
                Return ResourceManager.GetString("ProGriTxt284", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt285() As String
            Get
                Return ResourceManager.GetString("ProGriTxt285", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt286() As String
            Get
                Return ResourceManager.GetString("ProGriTxt286", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Contorno.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt287() As String
            Get
                Return ResourceManager.GetString("ProGriTxt287", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Grosor.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt288() As String
            Get
                Return ResourceManager.GetString("ProGriTxt288", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Grosor .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt289() As String
            Get
                Return ResourceManager.GetString("ProGriTxt289", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sombra.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt29() As String
            Get
                Return ResourceManager.GetString("ProGriTxt29", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt290() As String
            Get
                Return ResourceManager.GetString("ProGriTxt290", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt291() As String
            Get
                Return ResourceManager.GetString("ProGriTxt291", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt292() As String
            Get
                Return ResourceManager.GetString("ProGriTxt292", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt293() As String
            Get
                Return ResourceManager.GetString("ProGriTxt293", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt294() As String
            Get
                Return ResourceManager.GetString("ProGriTxt294", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt295() As String
            Get
                Return ResourceManager.GetString("ProGriTxt295", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Leyenda.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt296() As String
            Get
                Return ResourceManager.GetString("ProGriTxt296", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt297() As String
            Get
                Return ResourceManager.GetString("ProGriTxt297", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Regla.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt298() As String
            Get
                Return ResourceManager.GetString("ProGriTxt298", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt299() As String
            Get
                Return ResourceManager.GetString("ProGriTxt299", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Archivo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt3() As String
            Get
                Return ResourceManager.GetString("ProGriTxt3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Marca de Agua.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt30() As String
            Get
                Return ResourceManager.GetString("ProGriTxt30", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt300() As String
            Get
                Return ResourceManager.GetString("ProGriTxt300", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Intervalos.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt31() As String
            Get
                Return ResourceManager.GetString("ProGriTxt31", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Intervalos .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt31A() As String
            Get
                Return ResourceManager.GetString("ProGriTxt31A", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valor.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt32() As String
            Get
                Return ResourceManager.GetString("ProGriTxt32", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valor .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt32A() As String
            Get
                Return ResourceManager.GetString("ProGriTxt32A", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Eje.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt33() As String
            Get
                Return ResourceManager.GetString("ProGriTxt33", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nombre.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt34() As String
            Get
                Return ResourceManager.GetString("ProGriTxt34", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt35() As String
            Get
                Return ResourceManager.GetString("ProGriTxt35", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Título.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt36() As String
            Get
                Return ResourceManager.GetString("ProGriTxt36", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Título.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt38() As String
            Get
                Return ResourceManager.GetString("ProGriTxt38", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt39() As String
            Get
                Return ResourceManager.GetString("ProGriTxt39", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt4() As String
            Get
                Return ResourceManager.GetString("ProGriTxt4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt40() As String
            Get
                Return ResourceManager.GetString("ProGriTxt40", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt41() As String
            Get
                Return ResourceManager.GetString("ProGriTxt41", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt42() As String
            Get
                Return ResourceManager.GetString("ProGriTxt42", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt43() As String
            Get
                Return ResourceManager.GetString("ProGriTxt43", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt44() As String
            Get
                Return ResourceManager.GetString("ProGriTxt44", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt45() As String
            Get
                Return ResourceManager.GetString("ProGriTxt45", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt46() As String
            Get
                Return ResourceManager.GetString("ProGriTxt46", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Darle formato a todos los elementos.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt47() As String
            Get
                Return ResourceManager.GetString("ProGriTxt47", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Exportar.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt48() As String
            Get
                Return ResourceManager.GetString("ProGriTxt48", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Selección.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt49() As String
            Get
                Return ResourceManager.GetString("ProGriTxt49", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt5() As String
            Get
                Return ResourceManager.GetString("ProGriTxt5", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alto.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt50() As String
            Get
                Return ResourceManager.GetString("ProGriTxt50", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Predeterminado.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt51() As String
            Get
                Return ResourceManager.GetString("ProGriTxt51", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ancho.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt52() As String
            Get
                Return ResourceManager.GetString("ProGriTxt52", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Predeterminado.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt53() As String
            Get
                Return ResourceManager.GetString("ProGriTxt53", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alto.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt54() As String
            Get
                Return ResourceManager.GetString("ProGriTxt54", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ancho.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt55() As String
            Get
                Return ResourceManager.GetString("ProGriTxt55", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Etiquetas.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt56() As String
            Get
                Return ResourceManager.GetString("ProGriTxt56", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Escala.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt57() As String
            Get
                Return ResourceManager.GetString("ProGriTxt57", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt58() As String
            Get
                Return ResourceManager.GetString("ProGriTxt58", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reporte.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt59() As String
            Get
                Return ResourceManager.GetString("ProGriTxt59", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alias.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt6() As String
            Get
                Return ResourceManager.GetString("ProGriTxt6", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt60() As String
            Get
                Return ResourceManager.GetString("ProGriTxt60", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Extensiones.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt61() As String
            Get
                Return ResourceManager.GetString("ProGriTxt61", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Plantillas.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt62() As String
            Get
                Return ResourceManager.GetString("ProGriTxt62", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Intervalos.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt63() As String
            Get
                Return ResourceManager.GetString("ProGriTxt63", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Categorías.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt64() As String
            Get
                Return ResourceManager.GetString("ProGriTxt64", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Evaluación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt65() As String
            Get
                Return ResourceManager.GetString("ProGriTxt65", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Propiedades.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt66() As String
            Get
                Return ResourceManager.GetString("ProGriTxt66", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Comando.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt67() As String
            Get
                Return ResourceManager.GetString("ProGriTxt67", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Distancia.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt68() As String
            Get
                Return ResourceManager.GetString("ProGriTxt68", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Área.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt69() As String
            Get
                Return ResourceManager.GetString("ProGriTxt69", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nombre.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt7() As String
            Get
                Return ResourceManager.GetString("ProGriTxt7", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Puntos.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt70() As String
            Get
                Return ResourceManager.GetString("ProGriTxt70", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt701() As String
            Get
                Return ResourceManager.GetString("ProGriTxt701", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Etiqueta.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt71() As String
            Get
                Return ResourceManager.GetString("ProGriTxt71", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt711() As String
            Get
                Return ResourceManager.GetString("ProGriTxt711", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt72() As String
            Get
                Return ResourceManager.GetString("ProGriTxt72", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Alineación.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt721() As String
            Get
                Return ResourceManager.GetString("ProGriTxt721", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt73() As String
            Get
                Return ResourceManager.GetString("ProGriTxt73", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt731() As String
            Get
                Return ResourceManager.GetString("ProGriTxt731", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt74() As String
            Get
                Return ResourceManager.GetString("ProGriTxt74", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt741() As String
            Get
                Return ResourceManager.GetString("ProGriTxt741", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt75() As String
            Get
                Return ResourceManager.GetString("ProGriTxt75", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Patrón.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt751() As String
            Get
                Return ResourceManager.GetString("ProGriTxt751", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt76() As String
            Get
                Return ResourceManager.GetString("ProGriTxt76", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valores .
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt761() As String
            Get
                Return ResourceManager.GetString("ProGriTxt761", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt77() As String
            Get
                Return ResourceManager.GetString("ProGriTxt77", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valores.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt771() As String
            Get
                Return ResourceManager.GetString("ProGriTxt771", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt78() As String
            Get
                Return ResourceManager.GetString("ProGriTxt78", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Geométrico.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt79() As String
            Get
                Return ResourceManager.GetString("ProGriTxt79", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Medida.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt8() As String
            Get
                Return ResourceManager.GetString("ProGriTxt8", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt80() As String
            Get
                Return ResourceManager.GetString("ProGriTxt80", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Vacío.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt81() As String
            Get
                Return ResourceManager.GetString("ProGriTxt81", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to info-tooltip@.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt82() As String
            Get
                Return ResourceManager.GetString("ProGriTxt82", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt84() As String
            Get
                Return ResourceManager.GetString("ProGriTxt84", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to tipo_stilo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt85() As String
            Get
                Return ResourceManager.GetString("ProGriTxt85", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt86() As String
            Get
                Return ResourceManager.GetString("ProGriTxt86", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt87() As String
            Get
                Return ResourceManager.GetString("ProGriTxt87", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt88() As String
            Get
                Return ResourceManager.GetString("ProGriTxt88", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Descripción.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt89() As String
            Get
                Return ResourceManager.GetString("ProGriTxt89", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Código.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt9() As String
            Get
                Return ResourceManager.GetString("ProGriTxt9", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Información.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt90() As String
            Get
                Return ResourceManager.GetString("ProGriTxt90", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt91() As String
            Get
                Return ResourceManager.GetString("ProGriTxt91", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tipo Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt92() As String
            Get
                Return ResourceManager.GetString("ProGriTxt92", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Peso Fuente.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt93() As String
            Get
                Return ResourceManager.GetString("ProGriTxt93", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tamaño.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt94() As String
            Get
                Return ResourceManager.GetString("ProGriTxt94", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Opacity.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt95() As String
            Get
                Return ResourceManager.GetString("ProGriTxt95", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sombra.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt96() As String
            Get
                Return ResourceManager.GetString("ProGriTxt96", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Activo.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt97() As String
            Get
                Return ResourceManager.GetString("ProGriTxt97", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Color.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt98() As String
            Get
                Return ResourceManager.GetString("ProGriTxt98", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property ProGriTxt99() As String
            Get
                Return ResourceManager.GetString("ProGriTxt99", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rangos.
        '''</summary>
        Friend Shared ReadOnly Property Rangos() As String
            Get
                Return ResourceManager.GetString("Rangos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ubicación.
        '''</summary>
        Friend Shared ReadOnly Property Ubicacion() As String
            Get
                Return ResourceManager.GetString("Ubicacion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visible.
        '''</summary>
        Friend Shared ReadOnly Property Visible() As String
            Get
                Return ResourceManager.GetString("Visible", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Datos a Visualizar.
        '''</summary>
        Friend Shared ReadOnly Property VisualDatos() As String
            Get
                Return ResourceManager.GetString("VisualDatos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Visualización Gráfica.
        '''</summary>
        Friend Shared ReadOnly Property Visualizacion() As String
            Get
                Return ResourceManager.GetString("Visualizacion", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
