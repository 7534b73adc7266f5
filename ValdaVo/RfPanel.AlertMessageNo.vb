' Handles a "No" answer on the shared alert dialog by hiding it and then branching on the dialog's
' Action string. Depending on that action, it sends a CLOSEW control command for the device model,
' reconfigures and reshows the same dialog with a new action, writes STOP and clears the preset
' fields, or resets a truncated analysis in the database. Chained prompts work because the reshown
' dialog's new Action decides the branch that this handler takes on the next "No".
Imports DA.Devices.Controls
Imports DA.Devices.Variables
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "VARIABLES"

    ' Flags

    ' DB

#End Region

#Region "OBJECTS"

#End Region

#Region "FORM EVENTS"

    Private Sub daqAlertMessage_OnNO() Handles daqAlertMessage.OnNO

        Dim _deviceModel As String
        Dim _cmdFlags() As Integer
        Dim _dbPath As String

        _deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        ' The dialog is hidden first so that the branches below can reconfigure the same instance
        ' and show it again.
        prs_hideDialog(daqAlertMessage)

        ' Check the action
        If daqAlertMessage.Action = "START&FCO" Then
            prs_sendControlCommand(_deviceModel, "CLOSEW", 1, 0)
            If Not pr_startAnalysisChecked AndAlso Not pr_lockProbeCalibration Then
                ' Display confirmation message to start the analysis
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_daqMessageStart
                ' A "No" on this follow-up prompt comes back here and takes the REQUESTANALYSIS
                ' branch.
                daqAlertMessage.Action = "REQUESTANALYSIS"
                prs_showDialog(daqAlertMessage)
            End If

        ElseIf daqAlertMessage.Action = "STOP" Then
            Return
        ElseIf daqAlertMessage.Action = "STOPPRESET" Then
            Return
        ElseIf daqAlertMessage.Action = "CLOSEOFF" Then

            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = True
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = My.Resources.LINUX_OFFCANCEL
            ' A "No" on this prompt reaches the empty CLOSE branch, so the only effect is that the
            ' dialog is hidden.
            daqAlertMessage.Action = "CLOSE"
            prs_showDialog(daqAlertMessage)
        ElseIf daqAlertMessage.Action = "CLOSE" Then

        ElseIf daqAlertMessage.Action = "MCLEND" Then

            _cmdFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            ' STOP is sent and the preset state cleared only if the protocol allows STOP under the
            ' device's command flags; otherwise the preset is kept.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", _cmdFlags) Then
                pr_daqDevice.Write("STOP")
                pr_preset = False
                pr_presetAnalysisType = ""
                pr_presetProjectCode = ""
                pr_presetSubProject = ""
                pr_presetSampleType = ""
                pr_presetSample = ""
                pr_presetSampleTime = ""
                pr_presetSampleMemories = ""
                pr_presetSampleMclDuration = ""
            End If

        ElseIf daqAlertMessage.Action = "DITEND" Then

            _cmdFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STOP", _cmdFlags) Then
                pr_daqDevice.Write("STOP")
                pr_preset = False
                pr_presetAnalysisType = ""
                pr_presetProjectCode = ""
                pr_presetSubProject = ""
                pr_presetSampleType = ""
                pr_presetSample = ""
                pr_presetSampleTime = ""
                pr_presetSampleMemories = ""
                pr_presetSampleMclDuration = ""
            End If

        ElseIf daqAlertMessage.Action = "REQUESTANALYSIS" Then
            If pr_presetFCO Then
                pr_presetFCOEnabled = True
            End If
            prs_sendControlCommand(_deviceModel, "CLOSEW", 2, 1)
        ElseIf daqAlertMessage.Action = "ENDPROBECALIBRATION" Then
            prs_sendControlCommand(_deviceModel, "CLOSEW", 7, 0)
        ElseIf daqAlertMessage.Action.StartsWith("MCLCONTINUE_") Then
            Dim _analysisId As Integer
            ' The prefix "MCLCONTINUE_" has 12 characters, so "MCLCONTINUE_42" yields 42; a
            ' non-numeric suffix makes CInt throw.
            _analysisId = CInt(daqAlertMessage.Action.Substring(12))
            _dbPath = SharedFunctions.GetDBPath()
            ' If the database fails to open, the reset is skipped without any notice.
            If pr_dbFunc.OpenDB(_dbPath, "", "", "", "") Then
                pr_dbFunc.ResetTruncatedAnalysis(_analysisId)
                pr_dbFunc.CloseDB()
            End If
        End If
    End Sub
#End Region

End Class
