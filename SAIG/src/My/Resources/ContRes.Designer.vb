Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ContRes
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SAIG.ContRes", GetType(ContRes).Assembly)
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
        
        Friend Shared ReadOnly Property ConfPalTxt1() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt10() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt2() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt3() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt4() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt5() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt6() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt7() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt8() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfPalTxt9() As String
            Get
                Return ResourceManager.GetString("ConfPalTxt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt1() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt10() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt11() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt12() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt13() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt14() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt15() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt16() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt17() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt18() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt19() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt2() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt20() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt21() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt22() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt23() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt24() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt25() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt26() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt27() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt28() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt29() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt3() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt30() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt31() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt32() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt33() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt34() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt35() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt36() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt37() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt38() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt39() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt4() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt40() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt41() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt42() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt43() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt44() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt45() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt46() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt46", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt5() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt6() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt7() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt8() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ContSAIGTxt9() As String
            Get
                Return ResourceManager.GetString("ContSAIGTxt9", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
