Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ValdaVo.Resources", GetType(Resources).Assembly)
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
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stop", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ALRT_Conductivity() As String
            Get
                Return ResourceManager.GetString("ALRT_Conductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ALRT_MCLINTERRUPT() As String
            Get
                Return ResourceManager.GetString("ALRT_MCLINTERRUPT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property autoList() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("autoList", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bluetooth() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bluetooth", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bluetooth1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("bluetooth1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CANCEL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property checkstab_instruments() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("checkstab instruments", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chiavetta_inserita() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chiavetta_inserita", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chiavetta_usata() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chiavetta_usata", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Configura_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Configura_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property connect_toNetwork() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("connect_toNetwork", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property connect_toNetwork1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("connect_toNetwork1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property csv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("csv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property deutsch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("deutsch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property deutschsmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("deutschsmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_BathProbeBias() As String
            Get
                Return ResourceManager.GetString("DRY_PI_BathProbeBias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_BathProbeOffset() As String
            Get
                Return ResourceManager.GetString("DRY_PI_BathProbeOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_BathProbeSlope() As String
            Get
                Return ResourceManager.GetString("DRY_PI_BathProbeSlope", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_FirstBathPP() As String
            Get
                Return ResourceManager.GetString("DRY_PI_FirstBathPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_OffsetBathTemp() As String
            Get
                Return ResourceManager.GetString("DRY_PI_OffsetBathTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_PI_SecondBathPP() As String
            Get
                Return ResourceManager.GetString("DRY_PI_SecondBathPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_rpBathText() As String
            Get
                Return ResourceManager.GetString("DRY_rpBathText", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EMAIL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EMAIL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EMAIL_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EMAIL.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property english() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("english", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property englishsmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("englishsmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property español() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("español", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property españolsmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("españolsmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Firma___CARLOTTA_MAGHERINI() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Firma___SIGNER_01", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Firma___JIM_KAUFMAN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Firma___SIGNER_02", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Firma___WILL_REED() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Firma___SIGNER_03", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property firma_dalvonix_faulk() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("firma_dalvonix_signer04", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property firma_dalvonix_lempek() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("firma_dalvonix_signer05", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Firma_Joel_Donoso() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Firma_Signer_06", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property firma_ron() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("firma_signer07", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property francais() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("francais", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property francaissmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("francaissmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property G_rbLogoClickLogoFilter() As String
            Get
                Return ResourceManager.GetString("G_rbLogoClickLogoFilter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property G_rbLogoClickMsgBox() As String
            Get
                Return ResourceManager.GetString("G_rbLogoClickMsgBox", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Grafico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Grafico", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ico_termometro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ico_termometro", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ilife() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ilife", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property INFO() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property INFO1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property INFO2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property INFO3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Intestazione_Carta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Intestazione_Carta", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property italiano() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("italiano", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property italianosmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("italianosmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LAN_AdapterConfigured() As String
            Get
                Return ResourceManager.GetString("LAN_AdapterConfigured", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_AdapterConfigured2() As String
            Get
                Return ResourceManager.GetString("LAN_AdapterConfigured2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_AdapterConfiguring() As String
            Get
                Return ResourceManager.GetString("LAN_AdapterConfiguring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Administrator() As String
            Get
                Return ResourceManager.GetString("LAN_Administrator", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Changing() As String
            Get
                Return ResourceManager.GetString("LAN_Changing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_CheckingAdapter() As String
            Get
                Return ResourceManager.GetString("LAN_CheckingAdapter", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_CheckingSubNet() As String
            Get
                Return ResourceManager.GetString("LAN_CheckingSubNet", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Configured() As String
            Get
                Return ResourceManager.GetString("LAN_Configured", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_DeviceFound() As String
            Get
                Return ResourceManager.GetString("LAN_DeviceFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Done() As String
            Get
                Return ResourceManager.GetString("LAN_Done", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Duplicated() As String
            Get
                Return ResourceManager.GetString("LAN_Duplicated", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_ExceptionConfiguring() As String
            Get
                Return ResourceManager.GetString("LAN_ExceptionConfiguring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_NotFound() As String
            Get
                Return ResourceManager.GetString("LAN_NotFound", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_on() As String
            Get
                Return ResourceManager.GetString("LAN_on", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Reconfigured() As String
            Get
                Return ResourceManager.GetString("LAN_Reconfigured", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Reconfiguring() As String
            Get
                Return ResourceManager.GetString("LAN_Reconfiguring", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Searching() As String
            Get
                Return ResourceManager.GetString("LAN_Searching", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_Waiting() As String
            Get
                Return ResourceManager.GetString("LAN_Waiting", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LAN_with() As String
            Get
                Return ResourceManager.GetString("LAN_with", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LINUX_DEVICEOFF() As String
            Get
                Return ResourceManager.GetString("LINUX_DEVICEOFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LINUX_DEVICEOFF_ERROR() As String
            Get
                Return ResourceManager.GetString("LINUX_DEVICEOFF_ERROR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LINUX_OFF() As String
            Get
                Return ResourceManager.GetString("LINUX_OFF", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LINUX_OFFCANCEL() As String
            Get
                Return ResourceManager.GetString("LINUX_OFFCANCEL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2016() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2016", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2017() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2017", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2018() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2018", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2019() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2019", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2020", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2021() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2021", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2022() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2022", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2023() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2023", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2024() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2024", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2025() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2025", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2026() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2026", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2027() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2027", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2028() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2028", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2029() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2029", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Logo_Certificazione_ISO_2030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Logo_Certificazione_ISO_2030", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LogoCheckStab_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LogoCheckStab.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MACCHINA_OFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MACCHINA-OFF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MACCHINA_ON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MACCHINA-ON", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MACCHINA_ONOFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MACCHINA_ONOFF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property MB_addDevice1() As String
            Get
                Return ResourceManager.GetString("MB_addDevice1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_addDevice2() As String
            Get
                Return ResourceManager.GetString("MB_addDevice2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_addDevice3() As String
            Get
                Return ResourceManager.GetString("MB_addDevice3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_addDevice4() As String
            Get
                Return ResourceManager.GetString("MB_addDevice4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_ConfirmLargeUpgrade() As String
            Get
                Return ResourceManager.GetString("MB_ConfirmLargeUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_connect() As String
            Get
                Return ResourceManager.GetString("MB_connect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_connect2() As String
            Get
                Return ResourceManager.GetString("MB_connect2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_connect3() As String
            Get
                Return ResourceManager.GetString("MB_connect3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_connect4() As String
            Get
                Return ResourceManager.GetString("MB_connect4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_DBPathError() As String
            Get
                Return ResourceManager.GetString("MB_DBPathError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_DBWriteError() As String
            Get
                Return ResourceManager.GetString("MB_DBWriteError", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_deleteDevice() As String
            Get
                Return ResourceManager.GetString("MB_deleteDevice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_deleteDevice1() As String
            Get
                Return ResourceManager.GetString("MB_deleteDevice1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_deviceDblClick() As String
            Get
                Return ResourceManager.GetString("MB_deviceDblClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_formClosing() As String
            Get
                Return ResourceManager.GetString("MB_formClosing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_NeedUpgrade() As String
            Get
                Return ResourceManager.GetString("MB_NeedUpgrade", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_OK_Button_Click() As String
            Get
                Return ResourceManager.GetString("MB_OK_Button_Click", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_OK_Button_Click2() As String
            Get
                Return ResourceManager.GetString("MB_OK_Button_Click2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_startDevice() As String
            Get
                Return ResourceManager.GetString("MB_startDevice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_startTraceDevice() As String
            Get
                Return ResourceManager.GetString("MB_startTraceDevice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MB_UpgradingDevice() As String
            Get
                Return ResourceManager.GetString("MB_UpgradingDevice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_FROM() As String
            Get
                Return ResourceManager.GetString("MSG_FROM", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MSG_TO() As String
            Get
                Return ResourceManager.GetString("MSG_TO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice1() As String
            Get
                Return ResourceManager.GetString("MU_addDevice1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice10() As String
            Get
                Return ResourceManager.GetString("MU_addDevice10", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice11() As String
            Get
                Return ResourceManager.GetString("MU_addDevice11", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice12() As String
            Get
                Return ResourceManager.GetString("MU_addDevice12", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice2() As String
            Get
                Return ResourceManager.GetString("MU_addDevice2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice3() As String
            Get
                Return ResourceManager.GetString("MU_addDevice3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice4() As String
            Get
                Return ResourceManager.GetString("MU_addDevice4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice5() As String
            Get
                Return ResourceManager.GetString("MU_addDevice5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice6() As String
            Get
                Return ResourceManager.GetString("MU_addDevice6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice7() As String
            Get
                Return ResourceManager.GetString("MU_addDevice7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice8() As String
            Get
                Return ResourceManager.GetString("MU_addDevice8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDevice9() As String
            Get
                Return ResourceManager.GetString("MU_addDevice9", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MU_addDeviceTime() As String
            Get
                Return ResourceManager.GetString("MU_addDeviceTime", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Network_Drive() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Network_Drive", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Network_Drive_online() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Network_Drive_online", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NP_ttMainSetToolTipCancel() As String
            Get
                Return ResourceManager.GetString("NP_ttMainSetToolTipCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NP_ttMainSetToolTipConfigure() As String
            Get
                Return ResourceManager.GetString("NP_ttMainSetToolTipConfigure", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ok", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PAR_FACTOR() As String
            Get
                Return ResourceManager.GetString("PAR_FACTOR", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_LOGDATA() As String
            Get
                Return ResourceManager.GetString("PAR_LOGDATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_MCL() As String
            Get
                Return ResourceManager.GetString("PAR_MCL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_MCO() As String
            Get
                Return ResourceManager.GetString("PAR_MCO", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_PROBEDATA() As String
            Get
                Return ResourceManager.GetString("PAR_PROBEDATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_PROBES() As String
            Get
                Return ResourceManager.GetString("PAR_PROBES", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_PT100() As String
            Get
                Return ResourceManager.GetString("PAR_PT100", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_ROOMDATA() As String
            Get
                Return ResourceManager.GetString("PAR_ROOMDATA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_SAT() As String
            Get
                Return ResourceManager.GetString("PAR_SAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PAR_SERVICE() As String
            Get
                Return ResourceManager.GetString("PAR_SERVICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pause() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pause", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PI_AnalysisComplete() As String
            Get
                Return ResourceManager.GetString("PI_AnalysisComplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_AnalysisNotComplete() As String
            Get
                Return ResourceManager.GetString("PI_AnalysisNotComplete", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_BathProbeBias() As String
            Get
                Return ResourceManager.GetString("PI_BathProbeBias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_BathProbeOffset() As String
            Get
                Return ResourceManager.GetString("PI_BathProbeOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_BathProbeSlope() As String
            Get
                Return ResourceManager.GetString("PI_BathProbeSlope", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_BathSpeed() As String
            Get
                Return ResourceManager.GetString("PI_BathSpeed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_BeepCount() As String
            Get
                Return ResourceManager.GetString("PI_BeepCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CalculateCorrect() As String
            Get
                Return ResourceManager.GetString("PI_CalculateCorrect", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CalibrationFailed() As String
            Get
                Return ResourceManager.GetString("PI_CalibrationFailed", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CalibrationParam() As String
            Get
                Return ResourceManager.GetString("PI_CalibrationParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CalibrationSaved() As String
            Get
                Return ResourceManager.GetString("PI_CalibrationSaved", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CalibrationValidDay() As String
            Get
                Return ResourceManager.GetString("PI_CalibrationValidDay", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CellConst() As String
            Get
                Return ResourceManager.GetString("PI_CellConst", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CellInsertDate() As String
            Get
                Return ResourceManager.GetString("PI_CellInsertDate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CellLife() As String
            Get
                Return ResourceManager.GetString("PI_CellLife", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CellSerialIns() As String
            Get
                Return ResourceManager.GetString("PI_CellSerialIns", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CellSerialSub() As String
            Get
                Return ResourceManager.GetString("PI_CellSerialSub", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CondCellParam() As String
            Get
                Return ResourceManager.GetString("PI_CondCellParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ConductivityCellParam() As String
            Get
                Return ResourceManager.GetString("PI_ConductivityCellParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ConductivityEvalSAT() As String
            Get
                Return ResourceManager.GetString("PI_ConductivityEvalSAT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CorrectionFactor() As String
            Get
                Return ResourceManager.GetString("PI_CorrectionFactor", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CorrectionFactorMAX() As String
            Get
                Return ResourceManager.GetString("PI_CorrectionFactorMAX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_CorrectionFactorMIN() As String
            Get
                Return ResourceManager.GetString("PI_CorrectionFactorMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_Current() As String
            Get
                Return ResourceManager.GetString("PI_Current", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqGraphicEmptyMessage() As String
            Get
                Return ResourceManager.GetString("PI_daqGraphicEmptyMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqGraphicGraphicAdd00() As String
            Get
                Return ResourceManager.GetString("PI_daqGraphicGraphicAdd00", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqGraphicGraphicSimb1() As String
            Get
                Return ResourceManager.GetString("PI_daqGraphicGraphicSimb1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqGraphicGraphicSimb2() As String
            Get
                Return ResourceManager.GetString("PI_daqGraphicGraphicSimb2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqMessageStart() As String
            Get
                Return ResourceManager.GetString("PI_daqMessageStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqSAStartMex() As String
            Get
                Return ResourceManager.GetString("PI_daqSAStartMex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_daqSAStartMex1() As String
            Get
                Return ResourceManager.GetString("PI_daqSAStartMex1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_DeviceLongMiniAnalysis() As String
            Get
                Return ResourceManager.GetString("PI_DeviceLongMiniAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_DeviceMinicontactAnalysis() As String
            Get
                Return ResourceManager.GetString("PI_DeviceMinicontactAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_DeviceSatAnaly() As String
            Get
                Return ResourceManager.GetString("PI_DeviceSatAnaly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_FirstBathPP() As String
            Get
                Return ResourceManager.GetString("PI_FirstBathPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_FirstSamplePP() As String
            Get
                Return ResourceManager.GetString("PI_FirstSamplePP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_Forecast() As String
            Get
                Return ResourceManager.GetString("PI_Forecast", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_GeneralParam() As String
            Get
                Return ResourceManager.GetString("PI_GeneralParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_LOG() As String
            Get
                Return ResourceManager.GetString("PI_LOG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_LongMinicontactConductivity() As String
            Get
                Return ResourceManager.GetString("PI_LongMinicontactConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_LongMinicontactMax() As String
            Get
                Return ResourceManager.GetString("PI_LongMinicontactMax", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_LongMinicontactMinSample() As String
            Get
                Return ResourceManager.GetString("PI_LongMinicontactMinSample", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_LongMinicontactStability() As String
            Get
                Return ResourceManager.GetString("PI_LongMinicontactStability", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_MCCRUNNING() As String
            Get
                Return ResourceManager.GetString("PI_MCCRUNNING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_MCORUNNING() As String
            Get
                Return ResourceManager.GetString("PI_MCORUNNING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_MinicontactMem() As String
            Get
                Return ResourceManager.GetString("PI_MinicontactMem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_MinicontactSample() As String
            Get
                Return ResourceManager.GetString("PI_MinicontactSample", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_MonthBuilt() As String
            Get
                Return ResourceManager.GetString("PI_MonthBuilt", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_NCToffset() As String
            Get
                Return ResourceManager.GetString("PI_NCToffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_NewPass() As String
            Get
                Return ResourceManager.GetString("PI_NewPass", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_no() As String
            Get
                Return ResourceManager.GetString("PI_no", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_NoDispenser() As String
            Get
                Return ResourceManager.GetString("PI_NoDispenser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_OffsetBathTemp() As String
            Get
                Return ResourceManager.GetString("PI_OffsetBathTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_OffsetSampleTemp() As String
            Get
                Return ResourceManager.GetString("PI_OffsetSampleTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ProbeLogMiniAnal() As String
            Get
                Return ResourceManager.GetString("PI_ProbeLogMiniAnal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ProbeMiniAnaly() As String
            Get
                Return ResourceManager.GetString("PI_ProbeMiniAnaly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ProbeSatAnaly() As String
            Get
                Return ResourceManager.GetString("PI_ProbeSatAnaly", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ProbesParam() As String
            Get
                Return ResourceManager.GetString("PI_ProbesParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_PwrSaturation() As String
            Get
                Return ResourceManager.GetString("PI_PwrSaturation", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_rbCounterReset() As String
            Get
                Return ResourceManager.GetString("PI_rbCounterReset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_rbDefaultClick() As String
            Get
                Return ResourceManager.GetString("PI_rbDefaultClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_rbeStartStopAnalysisStartA() As String
            Get
                Return ResourceManager.GetString("PI_rbeStartStopAnalysisStartA", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_rbeSwitchOnOffMex() As String
            Get
                Return ResourceManager.GetString("PI_rbeSwitchOnOffMex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_RememberProbe() As String
            Get
                Return ResourceManager.GetString("PI_RememberProbe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_rlLiquidLevelLow() As String
            Get
                Return ResourceManager.GetString("PI_rlLiquidLevelLow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_RoomTemp() As String
            Get
                Return ResourceManager.GetString("PI_RoomTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SampleProbeBias() As String
            Get
                Return ResourceManager.GetString("PI_SampleProbeBias", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SampleProbeOffset() As String
            Get
                Return ResourceManager.GetString("PI_SampleProbeOffset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SampleProbeSlope() As String
            Get
                Return ResourceManager.GetString("PI_SampleProbeSlope", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveConfigurationText() As String
            Get
                Return ResourceManager.GetString("PI_saveConfigurationText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveConfigurationText1() As String
            Get
                Return ResourceManager.GetString("PI_saveConfigurationText1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveParameterInser() As String
            Get
                Return ResourceManager.GetString("PI_saveParameterInser", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveParameterInserText() As String
            Get
                Return ResourceManager.GetString("PI_saveParameterInserText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveParameterInserText1() As String
            Get
                Return ResourceManager.GetString("PI_saveParameterInserText1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_saveParameterMsg() As String
            Get
                Return ResourceManager.GetString("PI_saveParameterMsg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SCount() As String
            Get
                Return ResourceManager.GetString("PI_SCount", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SecondBathPP() As String
            Get
                Return ResourceManager.GetString("PI_SecondBathPP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SecondSamplePP() As String
            Get
                Return ResourceManager.GetString("PI_SecondSamplePP", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendDecParameterText() As String
            Get
                Return ResourceManager.GetString("PI_sendDecParameterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendDecParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_sendDecParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendInt16ParameterText() As String
            Get
                Return ResourceManager.GetString("PI_sendInt16ParameterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendInt16ParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_sendInt16ParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendInt32ParameterText() As String
            Get
                Return ResourceManager.GetString("PI_sendInt32ParameterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendInt32ParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_sendInt32ParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendTextParameterText() As String
            Get
                Return ResourceManager.GetString("PI_sendTextParameterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendTextParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_sendTextParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_Serial() As String
            Get
                Return ResourceManager.GetString("PI_Serial", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_setDecParameterText() As String
            Get
                Return ResourceManager.GetString("PI_setDecParameterText", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_setDecParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_setDecParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_si() As String
            Get
                Return ResourceManager.GetString("PI_si", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_StandByTemp() As String
            Get
                Return ResourceManager.GetString("PI_StandByTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_startAnalisiMex() As String
            Get
                Return ResourceManager.GetString("PI_startAnalisiMex", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_StartAnalysis() As String
            Get
                Return ResourceManager.GetString("PI_StartAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SystemMathAbsInvPrec() As String
            Get
                Return ResourceManager.GetString("PI_SystemMathAbsInvPrec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_SystemMathAbsLowPrec() As String
            Get
                Return ResourceManager.GetString("PI_SystemMathAbsLowPrec", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_TempProbParam() As String
            Get
                Return ResourceManager.GetString("PI_TempProbParam", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ugGraphicEmptyMessage() As String
            Get
                Return ResourceManager.GetString("PI_ugGraphicEmptyMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_ugGraphicNotAvailableMessage() As String
            Get
                Return ResourceManager.GetString("PI_ugGraphicNotAvailableMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_Uncalibred() As String
            Get
                Return ResourceManager.GetString("PI_Uncalibred", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_WaitingStability() As String
            Get
                Return ResourceManager.GetString("PI_WaitingStability", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_WorkingParameters() As String
            Get
                Return ResourceManager.GetString("PI_WorkingParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_WorkingTemp() As String
            Get
                Return ResourceManager.GetString("PI_WorkingTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_WURDING() As String
            Get
                Return ResourceManager.GetString("PI_WURDING", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_YearBuilt() As String
            Get
                Return ResourceManager.GetString("PI_YearBuilt", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PiePagina_Carta() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PiePagina_Carta", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property play() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("play", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property portugues() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("portugues", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property portuguessmall() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("portuguessmall", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PP_AHideToolStripMenuItemHide() As String
            Get
                Return ResourceManager.GetString("PP_AHideToolStripMenuItemHide", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_AHideToolStripMenuItemShow() As String
            Get
                Return ResourceManager.GetString("PP_AHideToolStripMenuItemShow", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_LOG() As String
            Get
                Return ResourceManager.GetString("PP_LOG", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_MsgBoxDeleteAnalysis() As String
            Get
                Return ResourceManager.GetString("PP_MsgBoxDeleteAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_MsgBoxDeleteProject() As String
            Get
                Return ResourceManager.GetString("PP_MsgBoxDeleteProject", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_MsgBoxDeleteProjectAnalysis() As String
            Get
                Return ResourceManager.GetString("PP_MsgBoxDeleteProjectAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_MsgBoxDeleteProjectAnalysisConf() As String
            Get
                Return ResourceManager.GetString("PP_MsgBoxDeleteProjectAnalysisConf", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_SystemMathAbsLowInvaFore() As String
            Get
                Return ResourceManager.GetString("PP_SystemMathAbsLowInvaFore", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PP_SystemMathAbsLowPrec() As String
            Get
                Return ResourceManager.GetString("PP_SystemMathAbsLowPrec", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refresh", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property REP_CALIBRATIONREPORTTITLE() As String
            Get
                Return ResourceManager.GetString("REP_CALIBRATIONREPORTTITLE", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property REP_CELLREPORTTITLE() As String
            Get
                Return ResourceManager.GetString("REP_CELLREPORTTITLE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property restore() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("restore", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property save_small() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("save_small", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SEARCH_BIG() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SEARCH_BIG", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SEARCH_BIG_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SEARCH_BIG.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SEARCH_BIG1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SEARCH_BIG1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_OFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_OFF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_ON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_ON", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_SEARCH1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_SEARCH2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_SEARCH3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SERVER_SEARCH4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2016() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2016", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2017() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2017", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2018() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2018", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2019() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2019", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2020() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2020", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2021() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2021", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2022() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2022", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2023() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2023", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2024() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2024", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2025() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2025", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2026() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2026", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2027() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2027", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2028() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2028", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2029() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2029", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sfondo_certificazione_ISO_2030() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("sfondo_certificazione_ISO_2030", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sig_Brady_Miller() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sig_Signer_08", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Damiano1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer09", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Domenico() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Fernando() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Giovanni() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Katia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer13", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Leonardo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer14", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Marco() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sign_Raffaele() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sign_Signer16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Splash_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Splash.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property StartStopPause_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("StartStopPause.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property StopConfirm() As String
            Get
                Return ResourceManager.GetString("StopConfirm", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property switch() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("switch", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property termometro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("termometro", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tplink_adapter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("tplink adapter", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TT_AddDevice() As String
            Get
                Return ResourceManager.GetString("TT_AddDevice", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_AnalysisNotes() As String
            Get
                Return ResourceManager.GetString("TT_AnalysisNotes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_AnalysisReportPreview() As String
            Get
                Return ResourceManager.GetString("TT_AnalysisReportPreview", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ArrangeWindows() As String
            Get
                Return ResourceManager.GetString("TT_ArrangeWindows", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_CalibrateProbe() As String
            Get
                Return ResourceManager.GetString("TT_CalibrateProbe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ClearGraphic() As String
            Get
                Return ResourceManager.GetString("TT_ClearGraphic", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ControlPanel() As String
            Get
                Return ResourceManager.GetString("TT_ControlPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_CounterReset() As String
            Get
                Return ResourceManager.GetString("TT_CounterReset", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Default() As String
            Get
                Return ResourceManager.GetString("TT_Default", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_EmailConfiguration() As String
            Get
                Return ResourceManager.GetString("TT_EmailConfiguration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ExportAnalysisCSV() As String
            Get
                Return ResourceManager.GetString("TT_ExportAnalysisCSV", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ExportParameters() As String
            Get
                Return ResourceManager.GetString("TT_ExportParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_GraphicPanel() As String
            Get
                Return ResourceManager.GetString("TT_GraphicPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_GraphicParameters() As String
            Get
                Return ResourceManager.GetString("TT_GraphicParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_GraphicView() As String
            Get
                Return ResourceManager.GetString("TT_GraphicView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Notes() As String
            Get
                Return ResourceManager.GetString("TT_Notes", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Off() As String
            Get
                Return ResourceManager.GetString("TT_Off", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ParametersPanel() As String
            Get
                Return ResourceManager.GetString("TT_ParametersPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Passwd() As String
            Get
                Return ResourceManager.GetString("TT_Passwd", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Projects() As String
            Get
                Return ResourceManager.GetString("TT_Projects", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ProjectsView() As String
            Get
                Return ResourceManager.GetString("TT_ProjectsView", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ReadAnalysis() As String
            Get
                Return ResourceManager.GetString("TT_ReadAnalysis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_Report() As String
            Get
                Return ResourceManager.GetString("TT_Report", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ReportSelected() As String
            Get
                Return ResourceManager.GetString("TT_ReportSelected", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ScaleDown() As String
            Get
                Return ResourceManager.GetString("TT_ScaleDown", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_ScaleUp() As String
            Get
                Return ResourceManager.GetString("TT_ScaleUp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_SelectLogoImage() As String
            Get
                Return ResourceManager.GetString("TT_SelectLogoImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_SendAnalysisReport() As String
            Get
                Return ResourceManager.GetString("TT_SendAnalysisReport", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_SetGraphicParameters() As String
            Get
                Return ResourceManager.GetString("TT_SetGraphicParameters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_SettingsPanel() As String
            Get
                Return ResourceManager.GetString("TT_SettingsPanel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_StandBy() As String
            Get
                Return ResourceManager.GetString("TT_StandBy", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TT_TemperatureCalibration() As String
            Get
                Return ResourceManager.GetString("TT_TemperatureCalibration", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vino() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vino", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property VINO_Black_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("VINO Black.fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property vino1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("vino1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
