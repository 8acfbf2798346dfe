Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class ModPrin

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("CAPRACALRIDOR.ModPrin", GetType(ModPrin).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property DatAjun() As String
            Get
                Return ResourceManager.GetString("DatAjun", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinActVin1() As String
            Get
                Return ResourceManager.GetString("ModPrinActVin1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinActVin2() As String
            Get
                Return ResourceManager.GetString("ModPrinActVin2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinExt1() As String
            Get
                Return ResourceManager.GetString("ModPrinExt1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinExt2() As String
            Get
                Return ResourceManager.GetString("ModPrinExt2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinExt3() As String
            Get
                Return ResourceManager.GetString("ModPrinExt3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinExt4() As String
            Get
                Return ResourceManager.GetString("ModPrinExt4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinExt5() As String
            Get
                Return ResourceManager.GetString("ModPrinExt5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinTxt1() As String
            Get
                Return ResourceManager.GetString("ModPrinTxt1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinTxt2() As String
            Get
                Return ResourceManager.GetString("ModPrinTxt2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinTxt3() As String
            Get
                Return ResourceManager.GetString("ModPrinTxt3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinTxt4() As String
            Get
                Return ResourceManager.GetString("ModPrinTxt4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ModPrinTxt5() As String
            Get
                Return ResourceManager.GetString("ModPrinTxt5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property MsgIdioma() As String
            Get
                Return ResourceManager.GetString("MsgIdioma", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinActArbCap() As String
            Get
                Return ResourceManager.GetString("PrinActArbCap", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinActPlano() As String
            Get
                Return ResourceManager.GetString("PrinActPlano", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdFilErr() As String
            Get
                Return ResourceManager.GetString("PrinAdFilErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiFilCan() As String
            Get
                Return ResourceManager.GetString("PrinAdiFilCan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiFilCan2() As String
            Get
                Return ResourceManager.GetString("PrinAdiFilCan2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiFilErr1() As String
            Get
                Return ResourceManager.GetString("PrinAdiFilErr1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiFilErr2() As String
            Get
                Return ResourceManager.GetString("PrinAdiFilErr2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiFilErr3() As String
            Get
                Return ResourceManager.GetString("PrinAdiFilErr3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiShape() As String
            Get
                Return ResourceManager.GetString("PrinAdiShape", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiSit1() As String
            Get
                Return ResourceManager.GetString("PrinAdiSit1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiSit2() As String
            Get
                Return ResourceManager.GetString("PrinAdiSit2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiSit3() As String
            Get
                Return ResourceManager.GetString("PrinAdiSit3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinAdiSit4() As String
            Get
                Return ResourceManager.GetString("PrinAdiSit4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinApliAME() As String
            Get
                Return ResourceManager.GetString("PrinApliAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinBusRes() As String
            Get
                Return ResourceManager.GetString("PrinBusRes", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinBusResCan() As String
            Get
                Return ResourceManager.GetString("PrinBusResCan", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinBusResErr1() As String
            Get
                Return ResourceManager.GetString("PrinBusResErr1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinBusResFin() As String
            Get
                Return ResourceManager.GetString("PrinBusResFin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCanPros() As String
            Get
                Return ResourceManager.GetString("PrinCanPros", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinComTit1() As String
            Get
                Return ResourceManager.GetString("PrinComTit1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinComTit2() As String
            Get
                Return ResourceManager.GetString("PrinComTit2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinComTit3() As String
            Get
                Return ResourceManager.GetString("PrinComTit3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinComTit4() As String
            Get
                Return ResourceManager.GetString("PrinComTit4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinComTit5() As String
            Get
                Return ResourceManager.GetString("PrinComTit5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCopPor() As String
            Get
                Return ResourceManager.GetString("PrinCopPor", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct1() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct2() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct3() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct4() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct5() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyAct6() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyAct6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag1() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag10() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag11() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag12() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag13() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag2() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag3() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag4() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag5() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag6() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag6A() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag6A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag7() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag7A() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag7A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag8() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreaProyActTag9() As String
            Get
                Return ResourceManager.GetString("PrinCreaProyActTag9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreArbEdi() As String
            Get
                Return ResourceManager.GetString("PrinCreArbEdi", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreArbFec() As String
            Get
                Return ResourceManager.GetString("PrinCreArbFec", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreArbTot() As String
            Get
                Return ResourceManager.GetString("PrinCreArbTot", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinCreArbUsu() As String
            Get
                Return ResourceManager.GetString("PrinCreArbUsu", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinDirArb1() As String
            Get
                Return ResourceManager.GetString("PrinDirArb1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinDirArb2() As String
            Get
                Return ResourceManager.GetString("PrinDirArb2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinDirBusTit() As String
            Get
                Return ResourceManager.GetString("PrinDirBusTit", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinDirBusTit2() As String
            Get
                Return ResourceManager.GetString("PrinDirBusTit2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinDirExiste() As String
            Get
                Return ResourceManager.GetString("PrinDirExiste", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEdiObjErr() As String
            Get
                Return ResourceManager.GetString("PrinEdiObjErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliAmeErr() As String
            Get
                Return ResourceManager.GetString("PrinEliAmeErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliCapaErr() As String
            Get
                Return ResourceManager.GetString("PrinEliCapaErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliConf1() As String
            Get
                Return ResourceManager.GetString("PrinEliConf1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliConf2() As String
            Get
                Return ResourceManager.GetString("PrinEliConf2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliDirConf() As String
            Get
                Return ResourceManager.GetString("PrinEliDirConf", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliDirErr() As String
            Get
                Return ResourceManager.GetString("PrinEliDirErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliDirErr2() As String
            Get
                Return ResourceManager.GetString("PrinEliDirErr2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinEliFilErr() As String
            Get
                Return ResourceManager.GetString("PrinEliFilErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL1() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL2() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL3() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL4() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL5() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpCAL6() As String
            Get
                Return ResourceManager.GetString("PrinExpCAL6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpErr() As String
            Get
                Return ResourceManager.GetString("PrinExpErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpErr2() As String
            Get
                Return ResourceManager.GetString("PrinExpErr2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSav() As String
            Get
                Return ResourceManager.GetString("PrinExpSav", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSav2() As String
            Get
                Return ResourceManager.GetString("PrinExpSav2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSavErr() As String
            Get
                Return ResourceManager.GetString("PrinExpSavErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSavErr2() As String
            Get
                Return ResourceManager.GetString("PrinExpSavErr2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSavOK() As String
            Get
                Return ResourceManager.GetString("PrinExpSavOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpSavOK2() As String
            Get
                Return ResourceManager.GetString("PrinExpSavOK2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpZIP() As String
            Get
                Return ResourceManager.GetString("PrinExpZIP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpZIP2() As String
            Get
                Return ResourceManager.GetString("PrinExpZIP2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpZIP3() As String
            Get
                Return ResourceManager.GetString("PrinExpZIP3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinExpZIP4() As String
            Get
                Return ResourceManager.GetString("PrinExpZIP4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinHelpErr() As String
            Get
                Return ResourceManager.GetString("PrinHelpErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinObjSel() As String
            Get
                Return ResourceManager.GetString("PrinObjSel", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinObjSelOrg() As String
            Get
                Return ResourceManager.GetString("PrinObjSelOrg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinPrinErr() As String
            Get
                Return ResourceManager.GetString("PrinPrinErr", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyCarg() As String
            Get
                Return ResourceManager.GetString("PrinProyCarg", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyNom() As String
            Get
                Return ResourceManager.GetString("PrinProyNom", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyOpen1() As String
            Get
                Return ResourceManager.GetString("PrinProyOpen1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyPais() As String
            Get
                Return ResourceManager.GetString("PrinProyPais", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyPreg1() As String
            Get
                Return ResourceManager.GetString("PrinProyPreg1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinProyPreg2() As String
            Get
                Return ResourceManager.GetString("PrinProyPreg2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinRecAre1() As String
            Get
                Return ResourceManager.GetString("PrinRecAre1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinRecAre2() As String
            Get
                Return ResourceManager.GetString("PrinRecAre2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinRecAre3() As String
            Get
                Return ResourceManager.GetString("PrinRecAre3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinSitEfec1() As String
            Get
                Return ResourceManager.GetString("PrinSitEfec1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinSitEfec2() As String
            Get
                Return ResourceManager.GetString("PrinSitEfec2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinSitEfec3() As String
            Get
                Return ResourceManager.GetString("PrinSitEfec3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinSitEfec4() As String
            Get
                Return ResourceManager.GetString("PrinSitEfec4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal1() As String
            Get
                Return ResourceManager.GetString("PrinValCal1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal2() As String
            Get
                Return ResourceManager.GetString("PrinValCal2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal3() As String
            Get
                Return ResourceManager.GetString("PrinValCal3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal4() As String
            Get
                Return ResourceManager.GetString("PrinValCal4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal5() As String
            Get
                Return ResourceManager.GetString("PrinValCal5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal6() As String
            Get
                Return ResourceManager.GetString("PrinValCal6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal7() As String
            Get
                Return ResourceManager.GetString("PrinValCal7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal8() As String
            Get
                Return ResourceManager.GetString("PrinValCal8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property PrinValCal9() As String
            Get
                Return ResourceManager.GetString("PrinValCal9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyCapCloseOK() As String
            Get
                Return ResourceManager.GetString("ProyCapCloseOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyCapError1() As String
            Get
                Return ResourceManager.GetString("ProyCapError1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyCapOpenError() As String
            Get
                Return ResourceManager.GetString("ProyCapOpenError", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyCapOpenOK() As String
            Get
                Return ResourceManager.GetString("ProyCapOpenOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyOpe() As String
            Get
                Return ResourceManager.GetString("ProyOpe", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt1() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt10() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt10", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt100() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt100", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt101() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt101", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt102() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt102", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt103() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt103", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt104() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt104", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt105() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt105", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt106() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt106", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt107() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt107", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt108() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt108", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt109() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt109", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt11() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt11", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt110() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt110", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt111() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt111", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt112() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt112", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt113() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt113", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt114() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt114", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt115() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt115", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt116() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt116", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt117() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt117", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt118() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt118", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt119() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt119", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt12() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt12", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt120() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt120", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt121() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt121", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt122() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt122", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt123() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt123", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt124() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt124", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt125() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt125", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt126() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt126", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt127() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt127", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt128() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt128", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt129() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt129", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt13() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt13", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt130() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt130", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt131() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt131", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt132() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt132", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt133() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt133", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt134() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt134", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt135() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt135", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt136() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt136", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt137() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt137", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt138() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt138", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt139() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt139", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt14() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt14", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt140() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt140", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt141() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt141", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt142() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt142", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt143() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt143", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt144() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt144", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt145() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt145", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt146() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt146", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt147() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt147", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt148() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt148", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt149() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt149", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt15() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt15", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt150() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt150", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt151() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt151", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt152() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt152", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt153() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt153", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt154() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt154", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt155() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt155", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt156() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt156", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt157() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt157", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt158() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt158", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt159() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt159", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt16() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt16", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt160() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt160", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt161() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt161", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt162() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt162", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt163() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt163", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt17() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt17", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt18() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt18", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt19() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt19", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt2() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt20() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt20", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt21() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt21", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt22() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt22", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt23() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt23", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt24() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt24", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt25() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt25", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt26() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt26", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt27() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt27", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt28() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt28", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt29() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt29", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt3() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt30() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt30", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt31() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt31", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt32() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt32", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt33() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt33", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt34() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt34", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt34A() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt34A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt35() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt35", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt36() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt36", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt37() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt37", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt38() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt38", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt39() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt39", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt4() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt40() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt40", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt41() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt41", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt42() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt42", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt43() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt43", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt44() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt44", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt45() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt45", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt46() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt46", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt47() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt47", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt48() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt48", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt49() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt49", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt5() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt5", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt50() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt50", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt51() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt51", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt52() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt52", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt53() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt53", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt54() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt54", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt55() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt55", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt56() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt56", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt57() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt57", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt57A() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt57A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt58() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt58", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt59() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt59", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt6() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt6", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt60() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt60", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt61() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt61", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt62() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt62", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt63() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt63", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt64() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt64", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt65() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt65", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt66() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt66", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt67() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt67", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt68() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt68", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt69() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt69", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt7() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt7", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt70() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt70", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt71() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt71", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt72() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt72", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt73() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt73", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt74() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt74", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt75() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt75", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt76() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt76", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt77() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt77", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt78() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt78", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt79() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt79", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt8() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt8", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt80() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt80", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt81() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt81", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt82() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt82", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt83() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt83", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt84() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt84", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt85() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt85", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt86() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt86", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt87() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt87", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt88() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt88", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt89() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt89", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt9() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt9", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt90() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt90", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt91() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt91", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt92() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt92", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt93() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt93", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt94() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt94", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt95() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt95", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt96() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt96", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt97() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt97", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt98() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt98", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProyPrinTxt99() As String
            Get
                Return ResourceManager.GetString("ProyPrinTxt99", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProySav() As String
            Get
                Return ResourceManager.GetString("ProySav", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property ProySavOK() As String
            Get
                Return ResourceManager.GetString("ProySavOK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SisConfGraf() As String
            Get
                Return ResourceManager.GetString("SisConfGraf", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SisFin() As String
            Get
                Return ResourceManager.GetString("SisFin", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property SisIni() As String
            Get
                Return ResourceManager.GetString("SisIni", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinAreCal() As String
            Get
                Return ResourceManager.GetString("VenPrinAreCal", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinAreCal2() As String
            Get
                Return ResourceManager.GetString("VenPrinAreCal2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinAreCal3() As String
            Get
                Return ResourceManager.GetString("VenPrinAreCal3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinRedCap1() As String
            Get
                Return ResourceManager.GetString("VenPrinRedCap1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinTab0() As String
            Get
                Return ResourceManager.GetString("VenPrinTab0", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinTab1() As String
            Get
                Return ResourceManager.GetString("VenPrinTab1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinTab2() As String
            Get
                Return ResourceManager.GetString("VenPrinTab2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property VenPrinTab3() As String
            Get
                Return ResourceManager.GetString("VenPrinTab3", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
