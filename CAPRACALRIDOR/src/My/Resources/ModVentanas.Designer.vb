Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class ModVentanas
        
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CAPRACALRIDOR.ModVentanas", GetType(ModVentanas).Assembly)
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
        
        Friend Shared ReadOnly Property AcerTxt1() As String
            Get
                Return ResourceManager.GetString("AcerTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AcerTxt2() As String
            Get
                Return ResourceManager.GetString("AcerTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AniTxt1() As String
            Get
                Return ResourceManager.GetString("AniTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AniTxt2() As String
            Get
                Return ResourceManager.GetString("AniTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr1() As String
            Get
                Return ResourceManager.GetString("CalCamErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr10() As String
            Get
                Return ResourceManager.GetString("CalCamErr10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr11() As String
            Get
                Return ResourceManager.GetString("CalCamErr11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr12() As String
            Get
                Return ResourceManager.GetString("CalCamErr12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr13() As String
            Get
                Return ResourceManager.GetString("CalCamErr13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr2() As String
            Get
                Return ResourceManager.GetString("CalCamErr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr3() As String
            Get
                Return ResourceManager.GetString("CalCamErr3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr4() As String
            Get
                Return ResourceManager.GetString("CalCamErr4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr5() As String
            Get
                Return ResourceManager.GetString("CalCamErr5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr6() As String
            Get
                Return ResourceManager.GetString("CalCamErr6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr7() As String
            Get
                Return ResourceManager.GetString("CalCamErr7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr8() As String
            Get
                Return ResourceManager.GetString("CalCamErr8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamErr9() As String
            Get
                Return ResourceManager.GetString("CalCamErr9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamTxt1() As String
            Get
                Return ResourceManager.GetString("CalCamTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property CalCamTxt2() As String
            Get
                Return ResourceManager.GetString("CalCamTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfActHoj1() As String
            Get
                Return ResourceManager.GetString("ConfActHoj1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfActHoj2() As String
            Get
                Return ResourceManager.GetString("ConfActHoj2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfAmeDet() As String
            Get
                Return ResourceManager.GetString("ConfAmeDet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfBusAME1() As String
            Get
                Return ResourceManager.GetString("ConfBusAME1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfBusAME2() As String
            Get
                Return ResourceManager.GetString("ConfBusAME2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfBusVul1() As String
            Get
                Return ResourceManager.GetString("ConfBusVul1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfBusVul2() As String
            Get
                Return ResourceManager.GetString("ConfBusVul2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfBusVul3() As String
            Get
                Return ResourceManager.GetString("ConfBusVul3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog1() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog10() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog11() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog2() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog3() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog4() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog5() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog6() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog7() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog8() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfCreaLog9() As String
            Get
                Return ResourceManager.GetString("ConfCreaLog9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfDelTmp() As String
            Get
                Return ResourceManager.GetString("ConfDelTmp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfForVis1() As String
            Get
                Return ResourceManager.GetString("ConfForVis1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfForVis2() As String
            Get
                Return ResourceManager.GetString("ConfForVis2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfTabTemp1() As String
            Get
                Return ResourceManager.GetString("ConfTabTemp1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfTabTemp2() As String
            Get
                Return ResourceManager.GetString("ConfTabTemp2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfTabTemp3() As String
            Get
                Return ResourceManager.GetString("ConfTabTemp3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfTabTemp4() As String
            Get
                Return ResourceManager.GetString("ConfTabTemp4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt1() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt10() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt100() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt100", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt101() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt101", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt102() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt102", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt11() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt12() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt13() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt14() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt15() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt16() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt17() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt18() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt19() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt2() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt20() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt21() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt22() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt23() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt23", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt24() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt24", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt25() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt25", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt26() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt27() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt28() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt28", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt29() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt29", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt3() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt30() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt30", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt31() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt31", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt32() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt32", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt33() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt33", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt34() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt34", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt35() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt35", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt36() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt36", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt37() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt37", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt38() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt38", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt39() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt39", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt4() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt40() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt40", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt41() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt41", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt42() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt42", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt43() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt43", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt44() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt44", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt45() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt45", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt46() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt46", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt47() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt47", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt48() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt48", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt49() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt49", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt5() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt50() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt50", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt51() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt51", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt52() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt52", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt53() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt53", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt54() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt54", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt55() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt55", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt56() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt56", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt57() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt57", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt58() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt58", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt59() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt59", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt6() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt60() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt60", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt61() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt61", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt62() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt62", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt63() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt63", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt64() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt64", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt65() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt65", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt66() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt66", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt67() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt67", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt68() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt68", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt69() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt69", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt7() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt70() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt70", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt71() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt71", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt72() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt72", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt73() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt73", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt74() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt74", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt75() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt75", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt76() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt76", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt77() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt77", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt78() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt78", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt79() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt79", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt8() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt80() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt80", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt81() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt81", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt82() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt82", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt83() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt83", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt84() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt84", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt85() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt85", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt86() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt86", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt87() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt87", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt88() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt88", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt89() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt89", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt9() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt90() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt90", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt91() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt91", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt92() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt92", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt93() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt93", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt94() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt94", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt95() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt95", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt96() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt96", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt97() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt97", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt98() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt98", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConPlayTxt99() As String
            Get
                Return ResourceManager.GetString("ConPlayTxt99", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrAcLicen() As String
            Get
                Return ResourceManager.GetString("ErrAcLicen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrProgTxt1() As String
            Get
                Return ResourceManager.GetString("ErrProgTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrProgTxt2() As String
            Get
                Return ResourceManager.GetString("ErrProgTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrProgTxt3() As String
            Get
                Return ResourceManager.GetString("ErrProgTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrProgTxt4() As String
            Get
                Return ResourceManager.GetString("ErrProgTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EscCalTxt1() As String
            Get
                Return ResourceManager.GetString("EscCalTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EscCalTxt2() As String
            Get
                Return ResourceManager.GetString("EscCalTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InicioTxt1() As String
            Get
                Return ResourceManager.GetString("InicioTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt1() As String
            Get
                Return ResourceManager.GetString("NewProyTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt10() As String
            Get
                Return ResourceManager.GetString("NewProyTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt2() As String
            Get
                Return ResourceManager.GetString("NewProyTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt3() As String
            Get
                Return ResourceManager.GetString("NewProyTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt4() As String
            Get
                Return ResourceManager.GetString("NewProyTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt5() As String
            Get
                Return ResourceManager.GetString("NewProyTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt6() As String
            Get
                Return ResourceManager.GetString("NewProyTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt7() As String
            Get
                Return ResourceManager.GetString("NewProyTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt8() As String
            Get
                Return ResourceManager.GetString("NewProyTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NewProyTxt9() As String
            Get
                Return ResourceManager.GetString("NewProyTxt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ObjMulTxt1() As String
            Get
                Return ResourceManager.GetString("ObjMulTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ObjMulTxt2() As String
            Get
                Return ResourceManager.GetString("ObjMulTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ObjMulTxt3() As String
            Get
                Return ResourceManager.GetString("ObjMulTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PropProyTxt1() As String
            Get
                Return ResourceManager.GetString("PropProyTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt1() As String
            Get
                Return ResourceManager.GetString("ResulTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt10() As String
            Get
                Return ResourceManager.GetString("ResulTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt11() As String
            Get
                Return ResourceManager.GetString("ResulTxt11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt12() As String
            Get
                Return ResourceManager.GetString("ResulTxt12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt13() As String
            Get
                Return ResourceManager.GetString("ResulTxt13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt14() As String
            Get
                Return ResourceManager.GetString("ResulTxt14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt15() As String
            Get
                Return ResourceManager.GetString("ResulTxt15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt16() As String
            Get
                Return ResourceManager.GetString("ResulTxt16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt17() As String
            Get
                Return ResourceManager.GetString("ResulTxt17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt18() As String
            Get
                Return ResourceManager.GetString("ResulTxt18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt2() As String
            Get
                Return ResourceManager.GetString("ResulTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt3() As String
            Get
                Return ResourceManager.GetString("ResulTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt4() As String
            Get
                Return ResourceManager.GetString("ResulTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt5() As String
            Get
                Return ResourceManager.GetString("ResulTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt6() As String
            Get
                Return ResourceManager.GetString("ResulTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt7() As String
            Get
                Return ResourceManager.GetString("ResulTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt8() As String
            Get
                Return ResourceManager.GetString("ResulTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ResulTxt9() As String
            Get
                Return ResourceManager.GetString("ResulTxt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelColTxt1() As String
            Get
                Return ResourceManager.GetString("SelColTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelColTxt2() As String
            Get
                Return ResourceManager.GetString("SelColTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelColTxt3() As String
            Get
                Return ResourceManager.GetString("SelColTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenCalNodNav1() As String
            Get
                Return ResourceManager.GetString("VenCalNodNav1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenCalNodNav2() As String
            Get
                Return ResourceManager.GetString("VenCalNodNav2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenCalNodNav3() As String
            Get
                Return ResourceManager.GetString("VenCalNodNav3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenCalNodNav4() As String
            Get
                Return ResourceManager.GetString("VenCalNodNav4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenCalNodNav5() As String
            Get
                Return ResourceManager.GetString("VenCalNodNav5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfExp1() As String
            Get
                Return ResourceManager.GetString("VenConfExp1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfPlay1() As String
            Get
                Return ResourceManager.GetString("VenConfPlay1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt1() As String
            Get
                Return ResourceManager.GetString("VenConfTxt1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt10() As String
            Get
                Return ResourceManager.GetString("VenConfTxt10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt11() As String
            Get
                Return ResourceManager.GetString("VenConfTxt11", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt12() As String
            Get
                Return ResourceManager.GetString("VenConfTxt12", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt13() As String
            Get
                Return ResourceManager.GetString("VenConfTxt13", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt14() As String
            Get
                Return ResourceManager.GetString("VenConfTxt14", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt15() As String
            Get
                Return ResourceManager.GetString("VenConfTxt15", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt16() As String
            Get
                Return ResourceManager.GetString("VenConfTxt16", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt17() As String
            Get
                Return ResourceManager.GetString("VenConfTxt17", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt18() As String
            Get
                Return ResourceManager.GetString("VenConfTxt18", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt19() As String
            Get
                Return ResourceManager.GetString("VenConfTxt19", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt2() As String
            Get
                Return ResourceManager.GetString("VenConfTxt2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt20() As String
            Get
                Return ResourceManager.GetString("VenConfTxt20", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt21() As String
            Get
                Return ResourceManager.GetString("VenConfTxt21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt22() As String
            Get
                Return ResourceManager.GetString("VenConfTxt22", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt3() As String
            Get
                Return ResourceManager.GetString("VenConfTxt3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt4() As String
            Get
                Return ResourceManager.GetString("VenConfTxt4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt5() As String
            Get
                Return ResourceManager.GetString("VenConfTxt5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt6() As String
            Get
                Return ResourceManager.GetString("VenConfTxt6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt7() As String
            Get
                Return ResourceManager.GetString("VenConfTxt7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt8() As String
            Get
                Return ResourceManager.GetString("VenConfTxt8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt9() As String
            Get
                Return ResourceManager.GetString("VenConfTxt9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenConfTxt9A() As String
            Get
                Return ResourceManager.GetString("VenConfTxt9A", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit1() As String
            Get
                Return ResourceManager.GetString("VenMetEdit1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit2() As String
            Get
                Return ResourceManager.GetString("VenMetEdit2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit3() As String
            Get
                Return ResourceManager.GetString("VenMetEdit3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit4() As String
            Get
                Return ResourceManager.GetString("VenMetEdit4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit5() As String
            Get
                Return ResourceManager.GetString("VenMetEdit5", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit6() As String
            Get
                Return ResourceManager.GetString("VenMetEdit6", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit7() As String
            Get
                Return ResourceManager.GetString("VenMetEdit7", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit8() As String
            Get
                Return ResourceManager.GetString("VenMetEdit8", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenMetEdit9() As String
            Get
                Return ResourceManager.GetString("VenMetEdit9", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenRunCAP1() As String
            Get
                Return ResourceManager.GetString("VenRunCAP1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenRunCAP2() As String
            Get
                Return ResourceManager.GetString("VenRunCAP2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenRunCAP3() As String
            Get
                Return ResourceManager.GetString("VenRunCAP3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenVulErr1() As String
            Get
                Return ResourceManager.GetString("VenVulErr1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenVulErr2() As String
            Get
                Return ResourceManager.GetString("VenVulErr2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property VenVulErr3() As String
            Get
                Return ResourceManager.GetString("VenVulErr3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
