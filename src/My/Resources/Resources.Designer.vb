Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("BatteryImpedanceMeterApplication.Resources", GetType(Resources).Assembly)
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
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property AbortMeas() As String
            Get
                Return ResourceManager.GetString("AbortMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Allparaoff() As String
            Get
                Return ResourceManager.GetString("Allparaoff", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BatteryImpedanceMeter() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("BatteryImpedanceMeter", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property CantsetLog1() As String
            Get
                Return ResourceManager.GetString("CantsetLog1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CantsetLog2() As String
            Get
                Return ResourceManager.GetString("CantsetLog2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cantsetpara1() As String
            Get
                Return ResourceManager.GetString("Cantsetpara1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Cantsetpara2() As String
            Get
                Return ResourceManager.GetString("Cantsetpara2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinear() As String
            Get
                Return ResourceManager.GetString("ChangeLinear", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinear1() As String
            Get
                Return ResourceManager.GetString("ChangeLinear1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinear2() As String
            Get
                Return ResourceManager.GetString("ChangeLinear2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinear3() As String
            Get
                Return ResourceManager.GetString("ChangeLinear3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinear4() As String
            Get
                Return ResourceManager.GetString("ChangeLinear4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeLinearX() As String
            Get
                Return ResourceManager.GetString("ChangeLinearX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeSweepListCheckedUpdate() As String
            Get
                Return ResourceManager.GetString("ChangeSweepListCheckedUpdate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ChangeSweepListUpdate() As String
            Get
                Return ResourceManager.GetString("ChangeSweepListUpdate", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CheckExcel() As String
            Get
                Return ResourceManager.GetString("CheckExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErr1() As String
            Get
                Return ResourceManager.GetString("ConnectErr1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErr2() As String
            Get
                Return ResourceManager.GetString("ConnectErr2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErr3() As String
            Get
                Return ResourceManager.GetString("ConnectErr3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErrGPIB() As String
            Get
                Return ResourceManager.GetString("ConnectErrGPIB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErrLAN() As String
            Get
                Return ResourceManager.GetString("ConnectErrLAN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErrRs() As String
            Get
                Return ResourceManager.GetString("ConnectErrRs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectErrUSB() As String
            Get
                Return ResourceManager.GetString("ConnectErrUSB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ConnectModel() As String
            Get
                Return ResourceManager.GetString("ConnectModel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CtrlTextSave_Graph() As String
            Get
                Return ResourceManager.GetString("CtrlTextSave_Graph", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CtrlTextSave_List() As String
            Get
                Return ResourceManager.GetString("CtrlTextSave_List", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CtrlTextSaveAll_Graph() As String
            Get
                Return ResourceManager.GetString("CtrlTextSaveAll_Graph", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CtrlTextSaveAll_List() As String
            Get
                Return ResourceManager.GetString("CtrlTextSaveAll_List", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Current() As String
            Get
                Return ResourceManager.GetString("Current", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DescriptionFolderBrowser() As String
            Get
                Return ResourceManager.GetString("DescriptionFolderBrowser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EndMeas() As String
            Get
                Return ResourceManager.GetString("EndMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurPH() As String
            Get
                Return ResourceManager.GetString("ErrAccurPH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurR() As String
            Get
                Return ResourceManager.GetString("ErrAccurR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurTemp() As String
            Get
                Return ResourceManager.GetString("ErrAccurTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurV() As String
            Get
                Return ResourceManager.GetString("ErrAccurV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurX() As String
            Get
                Return ResourceManager.GetString("ErrAccurX", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAccurZ() As String
            Get
                Return ResourceManager.GetString("ErrAccurZ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAnalModeChange() As String
            Get
                Return ResourceManager.GetString("ErrAnalModeChange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAnySetting() As String
            Get
                Return ResourceManager.GetString("ErrAnySetting", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrAverage() As String
            Get
                Return ResourceManager.GetString("ErrAverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrCannotRestoreFile() As String
            Get
                Return ResourceManager.GetString("ErrCannotRestoreFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrCC() As String
            Get
                Return ResourceManager.GetString("ErrCC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrConvToPara() As String
            Get
                Return ResourceManager.GetString("ErrConvToPara", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrConvToZPH() As String
            Get
                Return ResourceManager.GetString("ErrConvToZPH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrCountvalue() As String
            Get
                Return ResourceManager.GetString("ErrCountvalue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrCV() As String
            Get
                Return ResourceManager.GetString("ErrCV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrExcel() As String
            Get
                Return ResourceManager.GetString("ErrExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFileName255() As String
            Get
                Return ResourceManager.GetString("ErrFileName255", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFileName31() As String
            Get
                Return ResourceManager.GetString("ErrFileName31", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFileWrite() As String
            Get
                Return ResourceManager.GetString("ErrFileWrite", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFolder() As String
            Get
                Return ResourceManager.GetString("ErrFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFreq() As String
            Get
                Return ResourceManager.GetString("ErrFreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrFreqOrRange() As String
            Get
                Return ResourceManager.GetString("ErrFreqOrRange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetac() As String
            Get
                Return ResourceManager.GetString("ErrGetac", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacautorange() As String
            Get
                Return ResourceManager.GetString("ErrGetacautorange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacaverage() As String
            Get
                Return ResourceManager.GetString("ErrGetacaverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaccc() As String
            Get
                Return ResourceManager.GetString("ErrGetaccc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaccv() As String
            Get
                Return ResourceManager.GetString("ErrGetaccv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaclimit() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimitcc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaclimitv() As String
            Get
                Return ResourceManager.GetString("ErrGetaclimitv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetaclowz() As String
            Get
                Return ResourceManager.GetString("ErrGetaclowz", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacrange() As String
            Get
                Return ResourceManager.GetString("ErrGetacrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacspeed() As String
            Get
                Return ResourceManager.GetString("ErrGetacspeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetactrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetactrigdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetAcTrigSync() As String
            Get
                Return ResourceManager.GetString("ErrGetAcTrigSync", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacv() As String
            Get
                Return ResourceManager.GetString("ErrGetacv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetacwave() As String
            Get
                Return ResourceManager.GetString("ErrGetacwave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetAdjDelay() As String
            Get
                Return ResourceManager.GetString("ErrGetAdjDelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetContinuous() As String
            Get
                Return ResourceManager.GetString("ErrGetContinuous", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdc() As String
            Get
                Return ResourceManager.GetString("ErrGetdc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcadjust() As String
            Get
                Return ResourceManager.GetString("ErrGetdcadjust", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcautorange() As String
            Get
                Return ResourceManager.GetString("ErrGetdcautorange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcaverage() As String
            Get
                Return ResourceManager.GetString("ErrGetdcaverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcbias() As String
            Get
                Return ResourceManager.GetString("ErrGetdcbias", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcbiaslevel() As String
            Get
                Return ResourceManager.GetString("ErrGetdcbiaslevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdccc() As String
            Get
                Return ResourceManager.GetString("ErrGetdccc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdccv() As String
            Get
                Return ResourceManager.GetString("ErrGetdccv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetDcDelay() As String
            Get
                Return ResourceManager.GetString("ErrGetDcDelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdclimit() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimitcc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdclimitv() As String
            Get
                Return ResourceManager.GetString("ErrGetdclimitv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdclowz() As String
            Get
                Return ResourceManager.GetString("ErrGetdclowz", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcrange() As String
            Get
                Return ResourceManager.GetString("ErrGetdcrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcspeed() As String
            Get
                Return ResourceManager.GetString("ErrGetdcspeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdctrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetdctrigdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetdcv() As String
            Get
                Return ResourceManager.GetString("ErrGetdcv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetfreq() As String
            Get
                Return ResourceManager.GetString("ErrGetfreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetfunction() As String
            Get
                Return ResourceManager.GetString("ErrGetfunction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetgraphcolor1() As String
            Get
                Return ResourceManager.GetString("ErrGetgraphcolor1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetgraphcolor2() As String
            Get
                Return ResourceManager.GetString("ErrGetgraphcolor2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetgraphcolor3() As String
            Get
                Return ResourceManager.GetString("ErrGetgraphcolor3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetgraphcolor4() As String
            Get
                Return ResourceManager.GetString("ErrGetgraphcolor4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetLineFreq() As String
            Get
                Return ResourceManager.GetString("ErrGetLineFreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetpara1() As String
            Get
                Return ResourceManager.GetString("ErrGetpara1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetpara2() As String
            Get
                Return ResourceManager.GetString("ErrGetpara2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetpara3() As String
            Get
                Return ResourceManager.GetString("ErrGetpara3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetpara4() As String
            Get
                Return ResourceManager.GetString("ErrGetpara4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetrange() As String
            Get
                Return ResourceManager.GetString("ErrGetrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetRetdata() As String
            Get
                Return ResourceManager.GetString("ErrGetRetdata", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsegmentsweep() As String
            Get
                Return ResourceManager.GetString("ErrGetsegmentsweep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsweepdraw() As String
            Get
                Return ResourceManager.GetString("ErrGetsweepdraw", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsweepmainsource() As String
            Get
                Return ResourceManager.GetString("ErrGetsweepmainsource", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsweeppoint() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeppoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsweeppointdelay() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeppointdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetsweeptrig() As String
            Get
                Return ResourceManager.GetString("ErrGetsweeptrig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetTempAdj() As String
            Get
                Return ResourceManager.GetString("ErrGetTempAdj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetTempBase() As String
            Get
                Return ResourceManager.GetString("ErrGetTempBase", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetTempCoe() As String
            Get
                Return ResourceManager.GetString("ErrGetTempCoe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGetTempPara() As String
            Get
                Return ResourceManager.GetString("ErrGetTempPara", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrGettrig() As String
            Get
                Return ResourceManager.GetString("ErrGettrig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrI() As String
            Get
                Return ResourceManager.GetString("ErrI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrInvalidFunction() As String
            Get
                Return ResourceManager.GetString("ErrInvalidFunction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrInvalidvalue() As String
            Get
                Return ResourceManager.GetString("ErrInvalidvalue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrMRFreq() As String
            Get
                Return ResourceManager.GetString("ErrMRFreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrMRLev() As String
            Get
                Return ResourceManager.GetString("ErrMRLev", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrP() As String
            Get
                Return ResourceManager.GetString("ErrP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrPdfOpen() As String
            Get
                Return ResourceManager.GetString("ErrPdfOpen", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrPort() As String
            Get
                Return ResourceManager.GetString("ErrPort", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrPortCloseExit() As String
            Get
                Return ResourceManager.GetString("ErrPortCloseExit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrQuery() As String
            Get
                Return ResourceManager.GetString("ErrQuery", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetac() As String
            Get
                Return ResourceManager.GetString("ErrSetac", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacautorange() As String
            Get
                Return ResourceManager.GetString("ErrSetacautorange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacaverage() As String
            Get
                Return ResourceManager.GetString("ErrSetacaverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaccc() As String
            Get
                Return ResourceManager.GetString("ErrSetaccc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaccv() As String
            Get
                Return ResourceManager.GetString("ErrSetaccv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaclimit() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimitcc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaclimitv() As String
            Get
                Return ResourceManager.GetString("ErrSetaclimitv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetaclowz() As String
            Get
                Return ResourceManager.GetString("ErrSetaclowz", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacrange() As String
            Get
                Return ResourceManager.GetString("ErrSetacrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacspeed() As String
            Get
                Return ResourceManager.GetString("ErrSetacspeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetactrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetactrigdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetAcTrigSync() As String
            Get
                Return ResourceManager.GetString("ErrSetAcTrigSync", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacv() As String
            Get
                Return ResourceManager.GetString("ErrSetacv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetacwave() As String
            Get
                Return ResourceManager.GetString("ErrSetacwave", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetAdjDelay() As String
            Get
                Return ResourceManager.GetString("ErrSetAdjDelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetContinuous() As String
            Get
                Return ResourceManager.GetString("ErrSetContinuous", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdataformat() As String
            Get
                Return ResourceManager.GetString("ErrSetdataformat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdc() As String
            Get
                Return ResourceManager.GetString("ErrSetdc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcadjust() As String
            Get
                Return ResourceManager.GetString("ErrSetdcadjust", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcautorange() As String
            Get
                Return ResourceManager.GetString("ErrSetdcautorange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcaverage() As String
            Get
                Return ResourceManager.GetString("ErrSetdcaverage", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcbias() As String
            Get
                Return ResourceManager.GetString("ErrSetdcbias", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcbiaslevel() As String
            Get
                Return ResourceManager.GetString("ErrSetdcbiaslevel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdccc() As String
            Get
                Return ResourceManager.GetString("ErrSetdccc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdccv() As String
            Get
                Return ResourceManager.GetString("ErrSetdccv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetDcDelay() As String
            Get
                Return ResourceManager.GetString("ErrSetDcDelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdclimit() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimit", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdclimitcc() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimitcc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdclimitv() As String
            Get
                Return ResourceManager.GetString("ErrSetdclimitv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdclowz() As String
            Get
                Return ResourceManager.GetString("ErrSetdclowz", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcrange() As String
            Get
                Return ResourceManager.GetString("ErrSetdcrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcspeed() As String
            Get
                Return ResourceManager.GetString("ErrSetdcspeed", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdctrigdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetdctrigdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetdcv() As String
            Get
                Return ResourceManager.GetString("ErrSetdcv", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetfreq() As String
            Get
                Return ResourceManager.GetString("ErrSetfreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetfunction() As String
            Get
                Return ResourceManager.GetString("ErrSetfunction", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetheader() As String
            Get
                Return ResourceManager.GetString("ErrSetheader", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetLineFreq() As String
            Get
                Return ResourceManager.GetString("ErrSetLineFreq", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetlongformat() As String
            Get
                Return ResourceManager.GetString("ErrSetlongformat", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetmeasitem() As String
            Get
                Return ResourceManager.GetString("ErrSetmeasitem", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetmeasvalid() As String
            Get
                Return ResourceManager.GetString("ErrSetmeasvalid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetmode() As String
            Get
                Return ResourceManager.GetString("ErrSetmode", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetpara1() As String
            Get
                Return ResourceManager.GetString("ErrSetpara1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetpara2() As String
            Get
                Return ResourceManager.GetString("ErrSetpara2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetpara3() As String
            Get
                Return ResourceManager.GetString("ErrSetpara3", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetpara4() As String
            Get
                Return ResourceManager.GetString("ErrSetpara4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetrange() As String
            Get
                Return ResourceManager.GetString("ErrSetrange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetRetdata() As String
            Get
                Return ResourceManager.GetString("ErrSetRetdata", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsegmentsweep() As String
            Get
                Return ResourceManager.GetString("ErrSetsegmentsweep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweepdraw() As String
            Get
                Return ResourceManager.GetString("ErrSetsweepdraw", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweepmainsource() As String
            Get
                Return ResourceManager.GetString("ErrSetsweepmainsource", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweepnum() As String
            Get
                Return ResourceManager.GetString("ErrSetsweepnum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweeppoint() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeppoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweeppointdelay() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeppointdelay", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetsweeptrig() As String
            Get
                Return ResourceManager.GetString("ErrSetsweeptrig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetTempAdj() As String
            Get
                Return ResourceManager.GetString("ErrSetTempAdj", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetTempBase() As String
            Get
                Return ResourceManager.GetString("ErrSetTempBase", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetTempCoe() As String
            Get
                Return ResourceManager.GetString("ErrSetTempCoe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSetTempPara() As String
            Get
                Return ResourceManager.GetString("ErrSetTempPara", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSettingCorruption() As String
            Get
                Return ResourceManager.GetString("ErrSettingCorruption", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrSettrig() As String
            Get
                Return ResourceManager.GetString("ErrSettrig", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrStartStop() As String
            Get
                Return ResourceManager.GetString("ErrStartStop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrStartvalue() As String
            Get
                Return ResourceManager.GetString("ErrStartvalue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrStopvalue() As String
            Get
                Return ResourceManager.GetString("ErrStopvalue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrV() As String
            Get
                Return ResourceManager.GetString("ErrV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ExitMeas() As String
            Get
                Return ResourceManager.GetString("ExitMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileErrCloseSameFile() As String
            Get
                Return ResourceManager.GetString("FileErrCloseSameFile", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FileName() As String
            Get
                Return ResourceManager.GetString("FileName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Frequency() As String
            Get
                Return ResourceManager.GetString("Frequency", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FuncForceChange() As String
            Get
                Return ResourceManager.GetString("FuncForceChange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GetPicture() As String
            Get
                Return ResourceManager.GetString("GetPicture", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property brilavel_logo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("brilavel_logo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property InvalidSweepPoint() As String
            Get
                Return ResourceManager.GetString("InvalidSweepPoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LangChange() As String
            Get
                Return ResourceManager.GetString("LangChange", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LANInvalidIPAddress() As String
            Get
                Return ResourceManager.GetString("LANInvalidIPAddress", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LANInvalidPortNumber() As String
            Get
                Return ResourceManager.GetString("LANInvalidPortNumber", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModeErr() As String
            Get
                Return ResourceManager.GetString("ModeErr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModelName() As String
            Get
                Return ResourceManager.GetString("ModelName", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MsgFileComplete() As String
            Get
                Return ResourceManager.GetString("MsgFileComplete", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MsgFiles() As String
            Get
                Return ResourceManager.GetString("MsgFiles", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property MsgFolder() As String
            Get
                Return ResourceManager.GetString("MsgFolder", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParaCalc() As String
            Get
                Return ResourceManager.GetString("ParaCalc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParaMeas() As String
            Get
                Return ResourceManager.GetString("ParaMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Parameter() As String
            Get
                Return ResourceManager.GetString("Parameter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PointErr() As String
            Get
                Return ResourceManager.GetString("PointErr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Power() As String
            Get
                Return ResourceManager.GetString("Power", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Reset_Info() As String
            Get
                Return ResourceManager.GetString("Reset_Info", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Reset_NG() As String
            Get
                Return ResourceManager.GetString("Reset_NG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Reset_Question() As String
            Get
                Return ResourceManager.GetString("Reset_Question", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Reset_Reset() As String
            Get
                Return ResourceManager.GetString("Reset_Reset", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Saveas() As String
            Get
                Return ResourceManager.GetString("Saveas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StartMeas() As String
            Get
                Return ResourceManager.GetString("StartMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property StopMeas() As String
            Get
                Return ResourceManager.GetString("StopMeas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepCenter() As String
            Get
                Return ResourceManager.GetString("SweepCenter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepEnd() As String
            Get
                Return ResourceManager.GetString("SweepEnd", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepInterval() As String
            Get
                Return ResourceManager.GetString("SweepInterval", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepPoint() As String
            Get
                Return ResourceManager.GetString("SweepPoint", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepPointStart() As String
            Get
                Return ResourceManager.GetString("SweepPointStart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepPointStop() As String
            Get
                Return ResourceManager.GetString("SweepPointStop", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepSpan() As String
            Get
                Return ResourceManager.GetString("SweepSpan", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepStart() As String
            Get
                Return ResourceManager.GetString("SweepStart", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SweepStep() As String
            Get
                Return ResourceManager.GetString("SweepStep", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Timeout() As String
            Get
                Return ResourceManager.GetString("Timeout", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TitleFolderBrowser() As String
            Get
                Return ResourceManager.GetString("TitleFolderBrowser", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Voltage() As String
            Get
                Return ResourceManager.GetString("Voltage", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
