Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the project's resources (My/Resources.resx).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("App.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property CA_rlDisplayL() As String
            Get
                Return ResourceManager.GetString("CA_rlDisplayL", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CA_rlDisplayL_ISTC() As String
            Get
                Return ResourceManager.GetString("CA_rlDisplayL_ISTC", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CA_ttMainSetToolTipAccept() As String
            Get
                Return ResourceManager.GetString("CA_ttMainSetToolTipAccept", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CF_ttMainSetToolTipAccept() As String
            Get
                Return ResourceManager.GetString("CF_ttMainSetToolTipAccept", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CF_ttMainSetToolTipRefuse() As String
            Get
                Return ResourceManager.GetString("CF_ttMainSetToolTipRefuse", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CM_ucCleanMessage() As String
            Get
                Return ResourceManager.GetString("CM_ucCleanMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CM_ucCleanMessageInfo() As String
            Get
                Return ResourceManager.GetString("CM_ucCleanMessageInfo", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_rpBath() As String
            Get
                Return ResourceManager.GetString("DRY_rpBath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DRY_rrbBathProbe() As String
            Get
                Return ResourceManager.GetString("DRY_rrbBathProbe", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property E_ttMainSetToolTipStart() As String
            Get
                Return ResourceManager.GetString("E_ttMainSetToolTipStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_daqValueOnOKSpeedOutRange() As String
            Get
                Return ResourceManager.GetString("PC_daqValueOnOKSpeedOutRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_daqValueOnOKTempOutRange() As String
            Get
                Return ResourceManager.GetString("PC_daqValueOnOKTempOutRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_prsCheckTempOutRange() As String
            Get
                Return ResourceManager.GetString("PC_prsCheckTempOutRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_prsCheckTempOutRangeDry() As String
            Get
                Return ResourceManager.GetString("PC_prsCheckTempOutRangeDry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_rbSetSpeedClick() As String
            Get
                Return ResourceManager.GetString("PC_rbSetSpeedClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_rbSetTmpClickWorkTem() As String
            Get
                Return ResourceManager.GetString("PC_rbSetTmpClickWorkTem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_ttMainSetToolTipCancel() As String
            Get
                Return ResourceManager.GetString("PC_ttMainSetToolTipCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PC_ttMainSetToolTipStart() As String
            Get
                Return ResourceManager.GetString("PC_ttMainSetToolTipStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PI_sendInt16ParameterText2() As String
            Get
                Return ResourceManager.GetString("PI_sendInt16ParameterText2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_rbStartClickAnalysisType() As String
            Get
                Return ResourceManager.GetString("SA_rbStartClickAnalysisType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_rbStartClickProjectName() As String
            Get
                Return ResourceManager.GetString("SA_rbStartClickProjectName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_rbStartClickSampleDescription() As String
            Get
                Return ResourceManager.GetString("SA_rbStartClickSampleDescription", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_rbStartClickSampleType() As String
            Get
                Return ResourceManager.GetString("SA_rbStartClickSampleType", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_ttMainSetToolTipCancel() As String
            Get
                Return ResourceManager.GetString("SA_ttMainSetToolTipCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_ttMainSetToolTipStart() As String
            Get
                Return ResourceManager.GetString("SA_ttMainSetToolTipStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SA_workingtempwarning() As String
            Get
                Return ResourceManager.GetString("SA_workingtempwarning", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_SetParameterCMAX() As String
            Get
                Return ResourceManager.GetString("SG_SetParameterCMAX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_SetParameterCMIN() As String
            Get
                Return ResourceManager.GetString("SG_SetParameterCMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_SetParameterMAX() As String
            Get
                Return ResourceManager.GetString("SG_SetParameterMAX", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_SetParameterMIN() As String
            Get
                Return ResourceManager.GetString("SG_SetParameterMIN", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeFirstRange() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeFirstRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeRangeConductivity() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeRangeConductivity", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeRangeTemperature() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeRangeTemperature", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeRangeTimeAxis() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeRangeTimeAxis", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeValueReference2() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeValueReference2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeValueReference3() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeValueReference3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_displaymodeValueReference4() As String
            Get
                Return ResourceManager.GetString("SG_displaymodeValueReference4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_ttMainSetToolTipConfigure() As String
            Get
                Return ResourceManager.GetString("SG_ttMainSetToolTipConfigure", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SG_workingRange() As String
            Get
                Return ResourceManager.GetString("SG_workingRange", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SN_ttMainSetToolTipCancel() As String
            Get
                Return ResourceManager.GetString("SN_ttMainSetToolTipCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SN_ttMainSetToolTipSave() As String
            Get
                Return ResourceManager.GetString("SN_ttMainSetToolTipSave", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SP_rbStartProjectName() As String
            Get
                Return ResourceManager.GetString("SP_rbStartProjectName", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SP_ttMainSetToolTipCancel() As String
            Get
                Return ResourceManager.GetString("SP_ttMainSetToolTipCancel", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SP_ttMainSetToolTipStart() As String
            Get
                Return ResourceManager.GetString("SP_ttMainSetToolTipStart", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg0() As String
            Get
                Return ResourceManager.GetString("TC_msg0", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg1() As String
            Get
                Return ResourceManager.GetString("TC_msg1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg2() As String
            Get
                Return ResourceManager.GetString("TC_msg2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg3() As String
            Get
                Return ResourceManager.GetString("TC_msg3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg4() As String
            Get
                Return ResourceManager.GetString("TC_msg4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg5() As String
            Get
                Return ResourceManager.GetString("TC_msg5", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg6() As String
            Get
                Return ResourceManager.GetString("TC_msg6", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg7() As String
            Get
                Return ResourceManager.GetString("TC_msg7", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg8() As String
            Get
                Return ResourceManager.GetString("TC_msg8", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_msg9() As String
            Get
                Return ResourceManager.GetString("TC_msg9", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_rbFirstPointClick() As String
            Get
                Return ResourceManager.GetString("TC_rbFirstPointClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_rbSecondPointClick() As String
            Get
                Return ResourceManager.GetString("TC_rbSecondPointClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_rbSetTmpClickRangeTemp() As String
            Get
                Return ResourceManager.GetString("TC_rbSetTmpClickRangeTemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_rbSetTmpClickRangeTemp2() As String
            Get
                Return ResourceManager.GetString("TC_rbSetTmpClickRangeTemp2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TC_rbSetTmpClickWorkTem() As String
            Get
                Return ResourceManager.GetString("TC_rbSetTmpClickWorkTem", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property l_outofrangetemp() As String
            Get
                Return ResourceManager.GetString("l_outofrangetemp", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CANCEL() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DELETE_btn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_btn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EMAIL_fw() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EMAIL_fw", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NEW_btn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NEW_btn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Ok", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OkDisabled() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OkDisabled", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Pdf() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Pdf", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_OFF() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_OFF", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_ON() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_ON", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_SEARCH1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_SEARCH2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_SEARCH3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH3", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SERVER_SEARCH4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SERVER_SEARCH4", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Xls() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Xls", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property chiavetta_inserita() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chiavetta_inserita", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property chiavetta_usata() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("chiavetta_usata", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property claristar() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("claristar", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property csv() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("csv", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property insertflashkey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("insertflashkey", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property pdf1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pdf1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property termometro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("termometro", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Notify() As System.IO.Stream
            Get
                Return New System.IO.MemoryStream(CType(ResourceManager.GetObject("Notify", resourceCulture), Byte()))
            End Get
        End Property
    End Module
End Namespace
