Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class Resource
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("OfficeToolbar.Resource", GetType(Resource).Assembly)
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
        
        Friend Shared ReadOnly Property BL_BL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_BL_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BL_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_BS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_BS_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_BS_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_LL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_LL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_LL_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_LL_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_LS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_LS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_LS_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_LS_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_RL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_RL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_RL_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_RL_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_RS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_RS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_RS_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_RS_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_TL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_TL", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_TL_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_TL_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_TS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_TS", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BL_TS_G() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BL_TS_G", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property cutline() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cutline", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_Already() As String
            Get
                Return ResourceManager.GetString("ERR_Already", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_AppSettingChange() As String
            Get
                Return ResourceManager.GetString("ERR_AppSettingChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_AppSettingChangeExcel() As String
            Get
                Return ResourceManager.GetString("ERR_AppSettingChangeExcel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_AppSettingChangeExcel2007() As String
            Get
                Return ResourceManager.GetString("ERR_AppSettingChangeExcel2007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_AppSettingChangePPT() As String
            Get
                Return ResourceManager.GetString("ERR_AppSettingChangePPT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CannontChangeBinding() As String
            Get
                Return ResourceManager.GetString("ERR_CannontChangeBinding", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CannotBootProgram() As String
            Get
                Return ResourceManager.GetString("ERR_CannotBootProgram", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CanNotCreatePaperSize() As String
            Get
                Return ResourceManager.GetString("ERR_CanNotCreatePaperSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CanNotPrintMaxSize() As String
            Get
                Return ResourceManager.GetString("ERR_CanNotPrintMaxSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CanNotPrintMinSize() As String
            Get
                Return ResourceManager.GetString("ERR_CanNotPrintMinSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CanNotPrintSheet() As String
            Get
                Return ResourceManager.GetString("ERR_CanNotPrintSheet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_CanNotSetBinding() As String
            Get
                Return ResourceManager.GetString("ERR_CanNotSetBinding", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_Critical() As String
            Get
                Return ResourceManager.GetString("ERR_Critical", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_DataFull() As String
            Get
                Return ResourceManager.GetString("ERR_DataFull", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_ExcelBigData() As String
            Get
                Return ResourceManager.GetString("ERR_ExcelBigData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_ExcelMultiSheetSelected() As String
            Get
                Return ResourceManager.GetString("ERR_ExcelMultiSheetSelected", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_ExcelSmallData() As String
            Get
                Return ResourceManager.GetString("ERR_ExcelSmallData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_InvalidValue() As String
            Get
                Return ResourceManager.GetString("ERR_InvalidValue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_iPFPrinterNotFound() As String
            Get
                Return ResourceManager.GetString("ERR_iPFPrinterNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_LocaleMisMatch() As String
            Get
                Return ResourceManager.GetString("ERR_LocaleMisMatch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_NoName() As String
            Get
                Return ResourceManager.GetString("ERR_NoName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_NoRegisteredSettings() As String
            Get
                Return ResourceManager.GetString("ERR_NoRegisteredSettings", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_OrientationChange() As String
            Get
                Return ResourceManager.GetString("ERR_OrientationChange", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_PlugInAddPrinterNotFound() As String
            Get
                Return ResourceManager.GetString("ERR_PlugInAddPrinterNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_PrinterNotFound() As String
            Get
                Return ResourceManager.GetString("ERR_PrinterNotFound", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_PrinterRecovery() As String
            Get
                Return ResourceManager.GetString("ERR_PrinterRecovery", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_ProhibitedChar() As String
            Get
                Return ResourceManager.GetString("ERR_ProhibitedChar", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_RollPaperDisabled() As String
            Get
                Return ResourceManager.GetString("ERR_RollPaperDisabled", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_SameName() As String
            Get
                Return ResourceManager.GetString("ERR_SameName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_SandBox() As String
            Get
                Return ResourceManager.GetString("ERR_SandBox", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_SelectPrintRage() As String
            Get
                Return ResourceManager.GetString("ERR_SelectPrintRage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_ShortHeight() As String
            Get
                Return ResourceManager.GetString("ERR_ShortHeight", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_SoftwareBroken() As String
            Get
                Return ResourceManager.GetString("ERR_SoftwareBroken", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_TooLongForNUP() As String
            Get
                Return ResourceManager.GetString("ERR_TooLongForNUP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_TooLongRollLen() As String
            Get
                Return ResourceManager.GetString("ERR_TooLongRollLen", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_UDPRecoverFailed() As String
            Get
                Return ResourceManager.GetString("ERR_UDPRecoverFailed", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_UnKnownData() As String
            Get
                Return ResourceManager.GetString("ERR_UnKnownData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_UnKnownData_Retry() As String
            Get
                Return ResourceManager.GetString("ERR_UnKnownData_Retry", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_VerySmallScale() As String
            Get
                Return ResourceManager.GetString("ERR_VerySmallScale", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_WD_NotEvenlySpacedTextColumns() As String
            Get
                Return ResourceManager.GetString("ERR_WD_NotEvenlySpacedTextColumns", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_WD_NotEvenlySpacedTextColumns2007() As String
            Get
                Return ResourceManager.GetString("ERR_WD_NotEvenlySpacedTextColumns2007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_XL_AW1HZero() As String
            Get
                Return ResourceManager.GetString("ERR_XL_AW1HZero", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ERR_XL_AW1HZero_Retry() As String
            Get
                Return ResourceManager.GetString("ERR_XL_AW1HZero_Retry", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HelpFileName() As String
            Get
                Return ResourceManager.GetString("HelpFileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property IMG_Mesh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMG_Mesh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property NoMarginInfo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoMarginInfo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_bigger_c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_bigger_c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_bigger_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_bigger_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_bigger_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_bigger_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_bigger_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_bigger_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_smaller_c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_smaller_c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_smaller_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_smaller_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_smaller_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_smaller_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property prt_btn_smaller_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("prt_btn_smaller_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_0() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_0", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_0_m() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_0_m", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_0_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_0_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_180", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_180_m() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_180_m", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_180_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_180_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_270() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_270", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_270_m() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_270_m", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_270_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_270_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_90() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_90", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_90_m() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_90_m", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Prt_Pv_R_90_s() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Prt_Pv_R_90_s", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_16up_l_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_16up_l_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_16up_l_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_16up_l_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_16up_p_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_16up_p_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_16up_p_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_16up_p_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_2up_l() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_2up_l", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_2up_p() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_2up_p", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_4up_l_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_4up_l_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_4up_l_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_4up_l_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_4up_p_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_4up_p_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_4up_p_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_4up_p_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_6up_l_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_6up_l_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_6up_l_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_6up_l_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_6up_p_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_6up_p_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_6up_p_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_6up_p_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_8up_l_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_8up_l_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_8up_l_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_8up_l_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_8up_p_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_8up_p_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_8up_p_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_8up_p_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_9up_l_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_9up_l_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_9up_l_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_9up_l_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_9up_p_lt_b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_9up_p_lt_b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property pv_9up_p_lt_r() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pv_9up_p_lt_r", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCST_LargePrint_Text() As String
            Get
                Return ResourceManager.GetString("RCST_LargePrint_Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_16upLUD() As String
            Get
                Return ResourceManager.GetString("RCSTR_16upLUD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_16upLUR() As String
            Get
                Return ResourceManager.GetString("RCSTR_16upLUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_2up() As String
            Get
                Return ResourceManager.GetString("RCSTR_2up", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_4upLUD() As String
            Get
                Return ResourceManager.GetString("RCSTR_4upLUD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_4upLUR() As String
            Get
                Return ResourceManager.GetString("RCSTR_4upLUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_6upLUD() As String
            Get
                Return ResourceManager.GetString("RCSTR_6upLUD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_6upLUR() As String
            Get
                Return ResourceManager.GetString("RCSTR_6upLUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_8upLUD() As String
            Get
                Return ResourceManager.GetString("RCSTR_8upLUD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_8upLUR() As String
            Get
                Return ResourceManager.GetString("RCSTR_8upLUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_9upLUD() As String
            Get
                Return ResourceManager.GetString("RCSTR_9upLUD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_9upLUR() As String
            Get
                Return ResourceManager.GetString("RCSTR_9upLUR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Auto() As String
            Get
                Return ResourceManager.GetString("RCSTR_Auto", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BackBtnText() As String
            Get
                Return ResourceManager.GetString("RCSTR_BackBtnText", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Bottom_L() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Bottom_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Bottom_P() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Bottom_P", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Left_L() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Left_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Left_P() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Left_P", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Right_L() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Right_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Right_P() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Right_P", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Top_L() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Top_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Binding_Top_P() As String
            Get
                Return ResourceManager.GetString("RCSTR_Binding_Top_P", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_BannerDescription() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_BannerDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_Info_L() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_Info_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_Info_P() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_Info_P", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_InfoMsg() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_InfoMsg", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_MenuInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_MenuInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_ScrollDescription() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_ScrollDescription", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_TitleBanner() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_TitleBanner", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_TitleBar_Title() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_TitleBar_Title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_TitleMenu() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_TitleMenu", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_BW_TitleScroll() As String
            Get
                Return ResourceManager.GetString("RCSTR_BW_TitleScroll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_COM_MenuInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_COM_MenuInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_DraftPrintOff() As String
            Get
                Return ResourceManager.GetString("RCSTR_DraftPrintOff", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_DraftPrintOn() As String
            Get
                Return ResourceManager.GetString("RCSTR_DraftPrintOn", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Error() As String
            Get
                Return ResourceManager.GetString("RCSTR_Error", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_HM_EnvSet() As String
            Get
                Return ResourceManager.GetString("RCSTR_HM_EnvSet", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_HM_Help() As String
            Get
                Return ResourceManager.GetString("RCSTR_HM_Help", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_HM_Version() As String
            Get
                Return ResourceManager.GetString("RCSTR_HM_Version", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_ImageSizeUnit() As String
            Get
                Return ResourceManager.GetString("RCSTR_ImageSizeUnit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_INFO_NoHeaderFoolter() As String
            Get
                Return ResourceManager.GetString("RCSTR_INFO_NoHeaderFoolter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Information() As String
            Get
                Return ResourceManager.GetString("RCSTR_Information", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_MsgDlgNeverShow() As String
            Get
                Return ResourceManager.GetString("RCSTR_MsgDlgNeverShow", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_NotPublicPageSize() As String
            Get
                Return ResourceManager.GetString("RCSTR_NotPublicPageSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_NotPublicPageSize2007() As String
            Get
                Return ResourceManager.GetString("RCSTR_NotPublicPageSize2007", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeAll() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeAll", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeAllPPT() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeAllPPT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeCurrent() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeCurrent", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeCurrentPPT() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeCurrentPPT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeSpecified() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeSpecified", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PrintRangeSpecifiedPPT() As String
            Get
                Return ResourceManager.GetString("RCSTR_PrintRangeSpecifiedPPT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_Date() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_Date", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_DraftPrint() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_DraftPrint", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_Driver() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_Driver", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_FileName() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_FileName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_ImageSize() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_ImageSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_Layout() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_Layout", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_MediaType() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_MediaType", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_OutputSize() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_OutputSize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_RollWidth() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_RollWidth", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PS_ITEM_Saturation() As String
            Get
                Return ResourceManager.GetString("RCSTR_PS_ITEM_Saturation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_AllPrintInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_AllPrintInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_DeleteConfirm() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_DeleteConfirm", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_FullBleedInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_FullBleedInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_FullBleedPrintPhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_FullBleedPrintPhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_LargePrintInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_LargePrintInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_LargePrintPhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_LargePrintPhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_LayoutPrintInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_LayoutPrintInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_LayoutPrintPhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_LayoutPrintPhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_PresetPrintInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_PresetPrintInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_PresetPrintPhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_PresetPrintPhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_PrintMenuPhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_PrintMenuPhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_PrintPagePhaseInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_PrintPagePhaseInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_SelectPrintInfo() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_SelectPrintInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_TitlePhase1() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_TitlePhase1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_TitlePhase2() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_TitlePhase2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_PW_TitlePhase3() As String
            Get
                Return ResourceManager.GetString("RCSTR_PW_TitlePhase3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_RBN_BtnName_PrintWiz() As String
            Get
                Return ResourceManager.GetString("RCSTR_RBN_BtnName_PrintWiz", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Rotation0() As String
            Get
                Return ResourceManager.GetString("RCSTR_Rotation0", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Rotation180() As String
            Get
                Return ResourceManager.GetString("RCSTR_Rotation180", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Rotation270() As String
            Get
                Return ResourceManager.GetString("RCSTR_Rotation270", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Rotation90() As String
            Get
                Return ResourceManager.GetString("RCSTR_Rotation90", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_SelectOne() As String
            Get
                Return ResourceManager.GetString("RCSTR_SelectOne", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_SplashDesc() As String
            Get
                Return ResourceManager.GetString("RCSTR_SplashDesc", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BootButton() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BootButton", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BootButtonToolTip() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BootButtonToolTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BtnName_BannerWiz() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BtnName_BannerWiz", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BtnName_No() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BtnName_No", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BtnName_PrintWiz() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BtnName_PrintWiz", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BtnName_Yes() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BtnName_Yes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BunnerPrintButtonTip() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BunnerPrintButtonTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_BunnerPrintButtonTip_BS() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_BunnerPrintButtonTip_BS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_CmbItem_SearchPrinter() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_CmbItem_SearchPrinter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_IPFMenu() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_IPFMenu", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_PrintButtonTip() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_PrintButtonTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_PrinterCombo() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_PrinterCombo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_TB_PrintersTip() As String
            Get
                Return ResourceManager.GetString("RCSTR_TB_PrintersTip", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Unit_inch() As String
            Get
                Return ResourceManager.GetString("RCSTR_Unit_inch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Unit_mm() As String
            Get
                Return ResourceManager.GetString("RCSTR_Unit_mm", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_UnitFmt_inch() As String
            Get
                Return ResourceManager.GetString("RCSTR_UnitFmt_inch", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_UnitFmt_mm() As String
            Get
                Return ResourceManager.GetString("RCSTR_UnitFmt_mm", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_UseGraphData() As String
            Get
                Return ResourceManager.GetString("RCSTR_UseGraphData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_UseManualPageBreaks() As String
            Get
                Return ResourceManager.GetString("RCSTR_UseManualPageBreaks", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_UsePrintRage() As String
            Get
                Return ResourceManager.GetString("RCSTR_UsePrintRage", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_BannerWiz() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_BannerWiz", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_Finalize() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_Finalize", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_Preview() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_Preview", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_PrintWiz() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_PrintWiz", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_Ribbon() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_Ribbon", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Wait_Toolbar() As String
            Get
                Return ResourceManager.GetString("RCSTR_Wait_Toolbar", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RCSTR_Warning() As String
            Get
                Return ResourceManager.GetString("RCSTR_Warning", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RibbonCustomUI() As String
            Get
                Return ResourceManager.GetString("RibbonCustomUI", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property RibbonImg() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RibbonImg", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_l_Bottom() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_l_Bottom", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_l_Mid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_l_Mid", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_l_Top() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_l_Top", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_p_Left() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_p_Left", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_p_Mid() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_p_Mid", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_p_Right() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_p_Right", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ro_x_Paper() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ro_x_Paper", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property splash2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("splash2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_help_big_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_help_big_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_help_big_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_help_big_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_help_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_help_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_help_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_help_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_help_mask() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_help_mask", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tb_Btn_Print_big_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tb_Btn_Print_big_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tb_Btn_Print_big_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tb_Btn_Print_big_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tb_Btn_Print_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tb_Btn_Print_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tb_Btn_Print_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tb_Btn_Print_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Tb_Btn_Print_mask() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Tb_Btn_Print_mask", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_wizard_big_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_wizard_big_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_wizard_big_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_wizard_big_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_wizard_d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_wizard_d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_wizard_e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_wizard_e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property tb_btn_wizard_mask() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tb_btn_wizard_mask", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TitleBar_Title() As String
            Get
                Return ResourceManager.GetString("TitleBar_Title", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolbarImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ToolbarImage", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
