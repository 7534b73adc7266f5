' Runs the start-analysis dialog flow of the acquisition form. It covers creating and editing
' sample types behind a password popup, a chain of text prompts that gathers calibration data,
' cancelling, loading subprojects and launching an analysis. The start dialog's events copy their
' arguments into shared form fields: pr_edit* for sample-type edits, pr_wait* for a start that
' waits on a new sample type, and pr_repeat* for superuser repeat runs. pr_startVisible records
' whether failed or unrecognised steps should show the start dialog again. For iLIFE and iDRY
' devices (except MCL), OnStart asks prf_preStartEvent to push settings to the device and choose
' the control command; everything else goes to prs_startEvent.
Imports Telerik.WinControls.UI

Partial Public Class RfPanel2
    Inherits RadForm

    ''' <summary>
    ''' Applies the sample-type edit stored in the pr_edit* fields. MCO takes precedence: when
    ''' pr_editMCO is set, only the MCO values are checked and the duration is passed as "", even if
    ''' pr_editMCL is also set. Each value is kept only if it is numeric and in range; otherwise the
    ''' device's stored parameter is used. For example, an MCO sample time of "120" is outside 1–99,
    ''' so MCOSAMPLETIME from the device is sent instead.
    ''' </summary>
    Private Sub prs_editSampleType(ByVal pAnalysisType As String, Optional pNew As Boolean = False)
        Dim result As Boolean
        Dim mOSampleTime As String
        Dim mOSampleMemories As String
        Dim mCLDuration As String

        If pr_editMCO Then
            ' AndAlso short-circuits, so CInt only runs on a non-empty numeric string. An empty
            ' string fails the > "" test and goes straight to the device default.
            If pr_editMCOSampleTime > "" AndAlso IsNumeric(pr_editMCOSampleTime) AndAlso CInt(pr_editMCOSampleTime) >= 1 AndAlso CInt(pr_editMCOSampleTime) <= 99 Then
                mOSampleTime = pr_editMCOSampleTime
            Else
                mOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
            End If

            If pr_editMCOSampleMemories > "" AndAlso IsNumeric(pr_editMCOSampleMemories) AndAlso CInt(pr_editMCOSampleMemories) >= 1 AndAlso CInt(pr_editMCOSampleMemories) <= 240 Then
                mOSampleMemories = pr_editMCOSampleMemories
            Else
                mOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES", False)
            End If

            ' MCO sample types carry no duration, so "" is passed for it.
            result = prf_editSampleType(pr_editSampleType, pAnalysisType, mOSampleTime, mOSampleMemories, "", pNew)

            ' On failure, the start dialog is shown again only if it was hidden for this edit, so
            ' the user returns to where they started.
            If Not result Then
                If pr_startVisible Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            End If
        Else
            If pr_editMCL Then
                ' The duration must fall between 60 and 14400; a value such as "30" falls back to
                ' MCLDURATION from the device.
                If pr_editMCLDuration > "" AndAlso IsNumeric(pr_editMCLDuration) AndAlso CInt(pr_editMCLDuration) >= 60 AndAlso CInt(pr_editMCLDuration) <= 14400 Then
                    mCLDuration = pr_editMCLDuration
                Else
                    mCLDuration = pr_daqDevice.GetParameter("MCLDURATION", False)
                End If

                result = prf_editSampleType(pr_editSampleType, pAnalysisType, "", "", mCLDuration, pNew)

                If Not result Then
                    If pr_startVisible Then
                        daqPopUpStartAnalysis.Visible = True
                    End If
                End If
            Else
                ' With neither flag set, the stored strings are passed through unchecked.
                result = prf_editSampleType(pr_editSampleType, pAnalysisType, pr_editMCOSampleTime, pr_editMCOSampleMemories, pr_editMCLDuration, pNew)

                If Not result Then
                    If pr_startVisible Then
                        daqPopUpStartAnalysis.Visible = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on the action stored in the shared text popup. One popup instance serves a chain
    ''' of prompts: tempcaltecnico or tempprimarymessage, then tempcalcliente, then
    ''' tempcalindirizzo, then the value popup for the room temperature. Each step resets Value,
    ''' Action and Title before showing the popup again.
    ''' </summary>
    Private Sub daqPopUpText_OnOK(ByVal pAction As String) Handles daqPopUpText.OnOK
        Dim openFile As OpenFileDialog

        ' Clears the key filter before hiding, so the next prompt shown on this popup does not
        ' inherit it.
        daqPopUpText.FilterKeys = ""
        prs_hideDialog(Me.daqPopUpText)

        ' An empty name fails this test, and no other action matches "newsampletype", so control
        ' reaches the final Else, which just shows the start dialog again.
        If pAction = "newsampletype" AndAlso daqPopUpText.Value > "" Then
            pr_editSampleType = daqPopUpText.Value
            daqPopUpStartAnalysis.SampleTypeText = pr_editSampleType

            Call prs_editSampleType(daqPopUpStartAnalysis.AnalysisType, False)
        ElseIf pAction = "tempcaltecnico" Then
            ' If no technician is entered, nothing further happens: the popup stays hidden and the
            ' chain stops here.
            If daqPopUpText.Value > "" Then
                pr_dataTempCalTechnician = daqPopUpText.Value

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalcliente"
                daqPopUpText.Title = "Insert the customer"
                prs_showDialog(daqPopUpText)
            End If
        ElseIf pAction = "tempprimarymessage" Then
            If daqPopUpText.Value > "" Then
                pr_primaryCertificationMessage = daqPopUpText.Value

                openFile = New OpenFileDialog()
                openFile.Filter = "pdf files (*.pdf)|*.pdf"
                openFile.Title = "Select the primary certification PDF"

                ' Cancelling the file picker ends the chain. The message stored just above is
                ' kept, but no customer prompt follows.
                If openFile.ShowDialog() = DialogResult.OK Then
                    pr_primaryCertificationFile = openFile.FileName
                Else
                    Return
                End If

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalcliente"
                daqPopUpText.Title = "Insert the customer"
                prs_showDialog(daqPopUpText)
            End If
        ElseIf pAction = "tempcalcliente" Then
            ' An empty customer abandons the calibration: the license held in pr_tempLicenseId is
            ' set to "Annullato" and no further prompt appears.
            If daqPopUpText.Value = "" Then
                RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")

                Return
            Else
                pr_dataTempCalCustomer = daqPopUpText.Value

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalindirizzo"
                daqPopUpText.Title = "Insert the customer address"
                prs_showDialog(daqPopUpText)
            End If
        ElseIf pAction = "tempcalindirizzo" Then
            If daqPopUpText.Value = "" Then
                RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")

                Return
            Else
                pr_dataTempCalAddress = daqPopUpText.Value

                ' Switches to the value popup for the room temperature; its own handler continues
                ' the chain under the action "tempcalambiente".
                daqPopUpValue.Value = ""
                daqPopUpValue.Action = "tempcalambiente"
                daqPopUpValue.Title = "Insert the room temperature"
                prs_showDialog(daqPopUpValue)
            End If
        Else
            ' Any unrecognised action falls back to showing the start dialog again, but only if it
            ' was visible before this popup.
            If pr_startVisible Then
                daqPopUpStartAnalysis.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling sends CLOSEW and then UNLOCK to the device, each with the arguments 2 and 1. It
    ''' clears pr_startVisible so later popup handlers stop showing the dialog again, and re-enables
    ''' the preset FCO and work-temperature triggers when those modes are active.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnCancel() Handles daqPopUpStartAnalysis.OnCancel
        Dim deviceModel As String

        deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
        Call prs_sendControlCommand(deviceModel, "CLOSEW", 2, 1)
        Call prs_sendControlCommand(deviceModel, "UNLOCK", 2, 1)

        pr_startVisible = False

        prs_hideDialog(Me.daqPopUpStartAnalysis)

        If pr_presetFCO Then
            pr_presetFCOEnabled = True
        End If

        If pr_workTempReset Then
            pr_workTempTriggered = True
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation before deleting. The sample type travels inside Action after the
    ''' "DELST " prefix, so the handler for the answer can recover which type to delete.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnDeleteSampleType(ByVal pSampleType As String) Handles daqPopUpStartAnalysis.OnDeleteSampleType
        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = True
        daqAlertMessage.OnlyWait = False
        daqAlertMessage.Message = "Eliminare il tipo di vino e le analisi associate?"
        daqAlertMessage.Action = "DELST " & pSampleType

        prs_showDialog(daqAlertMessage)
    End Sub

    ''' <summary>
    ''' Saves the edit request in the pr_edit* fields and sets pr_startVisible, so the failure paths
    ''' of prs_editSampleType show the start dialog again. It then hides the start dialog and
    ''' centres the password popup. For example, a form 600 high and a popup 200 high give Top =
    ''' 200.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnEditSampleType(ByVal pSampleType As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLDuration As String, ByVal pMCO As Boolean, ByVal pMCL As Boolean) Handles daqPopUpStartAnalysis.OnEditSampleType
        pr_editMCL = pMCL
        pr_editMCLDuration = pMCLDuration
        pr_editMCO = pMCO
        pr_editMCOSampleMemories = pMCOSampleMemories
        pr_editMCOSampleTime = pMCOSampleTime
        pr_editSampleType = pSampleType
        pr_startVisible = True

        daqPopUpStartAnalysis.Visible = False

        daqPopUpPassword.Action = "editsampletype"
        daqPopUpPassword.Value = ""
        daqPopUpPassword.Title = "Password"
        daqPopUpPassword.DataName = "pwd"
        daqPopUpPassword.Top = CInt((Me.Height - daqPopUpPassword.Height) / 2)
        daqPopUpPassword.Left = CInt((Me.Width - daqPopUpPassword.Width) / 2)
        daqPopUpPassword.Visible = True
        daqPopUpPassword.SetValueFocus()
    End Sub

    ''' <summary>
    ''' Same as an edit, except the sample type name is cleared. The name is supplied later by the
    ''' "newsampletype" branch of daqPopUpText_OnOK.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnNewSampleType(ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLDuration As String, ByVal pMCO As Boolean, ByVal pMCL As Boolean) Handles daqPopUpStartAnalysis.OnNewSampleType
        pr_editMCL = pMCL
        pr_editMCLDuration = pMCLDuration
        pr_editMCO = pMCO
        pr_editMCOSampleMemories = pMCOSampleMemories
        pr_editMCOSampleTime = pMCOSampleTime
        pr_editSampleType = ""
        pr_startVisible = True

        daqPopUpStartAnalysis.Visible = False

        daqPopUpPassword.Action = "newsampletype"
        daqPopUpPassword.Value = ""
        daqPopUpPassword.Title = "Password"
        daqPopUpPassword.DataName = "pwd"
        daqPopUpPassword.Top = CInt((Me.Height - daqPopUpPassword.Height) / 2)
        daqPopUpPassword.Left = CInt((Me.Width - daqPopUpPassword.Width) / 2)
        daqPopUpPassword.Visible = True
        daqPopUpPassword.SetValueFocus()
    End Sub

    ''' <summary>
    ''' Fills poutDT with the subprojects of pProId. A database that is already open is reused and
    ''' left open. Otherwise it is opened, queried and closed again. If opening fails, poutDT is
    ''' Nothing, which the caller must handle.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnProjectChange(ByVal pProId As Integer, ByRef poutDT As DataTable) Handles daqPopUpStartAnalysis.OnProjectChange
        Dim dbsPath As String

        dbsPath = SharedFunctions.GetDBPath()
        If pr_dbFunc.IsOpened() Then
            poutDT = pr_dbFunc.GetSubProjectDT(pProId)
        Else
            If pr_dbFunc.OpenDB(dbsPath, "", "", "", "") Then
                poutDT = pr_dbFunc.GetSubProjectDT(pProId)

                pr_dbFunc.CloseDB()
            Else
                poutDT = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts an analysis from the dialog's choices. It trims the text inputs, records the start
    ''' time or stops a running FCO step, and saves the project and subproject. It applies the MCC
    ''' temperature, may create a new sample type and defer the start, then either sends an
    ''' iLIFE/iDRY control command or calls prs_startEvent.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnStart(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pIPT As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLDuration As String, ByVal pNewSampleType As Boolean, ByVal pMCCTemperature As Decimal) Handles daqPopUpStartAnalysis.OnStart
        Dim idProject As Integer
        Dim dbsPath As String
        Dim deviceModel As String
        Dim strMCOTime As String
        Dim strMCOMemories As String
        Dim strMCLDuration As String
        Dim eventCode As String

        dbsPath = SharedFunctions.GetDBPath()
        deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        pSampleType = pSampleType.Trim()
        pProjectCode = pProjectCode.Trim()
        pSubProject = pSubProject.Trim()
        pSample = pSample.Trim()

        ' Outside the FCORUNNING step, only the start time is recorded. During FCO, an IST on
        ' models other than iLIFE/iDRY stops the device and sets pr_presetFCOAfterStop to 2.
        If pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING" Then
            pr_startProgress = Now
        Else
            If pAnalysisType = "IST" AndAlso deviceModel <> "iLIFE" AndAlso deviceModel <> "iDRY" Then
                Call pr_daqDevice.Write("STOP")

                pr_presetFCOAfterStop = 2
            End If
        End If

        pr_startVisible = False

        prs_hideDialog(Me.daqPopUpStartAnalysis)

        ' A subproject is saved only when the project id is positive and a name was given. If the
        ' database cannot be opened, saving is skipped silently and the start goes on.
        If pr_dbFunc.OpenDB(dbsPath, "", "", "", "") Then
            idProject = pr_dbFunc.SaveProject(pProjectCode)

            If idProject > 0 AndAlso pSubProject > "" Then
                Call pr_dbFunc.SaveSubProject(idProject, pSubProject)
            End If

            pr_dbFunc.CloseDB()
        End If

        ' IST is excluded here, so the preset FCO stays disabled after an IST start.
        If pr_presetFCO AndAlso pAnalysisType <> "IST" Then
            pr_presetFCOEnabled = True
        End If

        If pAnalysisType = "MCC" Then
            If pr_daqDevice.IsOpened() Then
                pr_daqDevice.SetParameter("MCCTEMPERATURE", pMCCTemperature, False)

                If deviceModel = "iLIFE" OrElse deviceModel = "iDRY" Then
                    ' PADMCC is sent only when the device version is at least 4.5.4. CShort rounds
                    ' the temperature, so 20.6 is sent as 21.
                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.5.4") Then
                        Call prs_sendControlCommand(deviceModel, "PADMCC", CShort(pMCCTemperature), 0)
                    End If
                End If
            End If
        End If

        ' A new sample type is checked again with the same ranges used in prs_editSampleType. If
        ' it is created, the whole request is parked in pr_wait* with the checked values, and the
        ' method returns without starting. If creation fails, execution falls through and starts
        ' with the original parameters.
        If pNewSampleType Then
            If pMCOSampleTime > "" AndAlso IsNumeric(pMCOSampleTime) AndAlso CInt(pMCOSampleTime) >= 1 AndAlso CInt(pMCOSampleTime) <= 99 Then
                strMCOTime = pMCOSampleTime
            Else
                strMCOTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
            End If

            If pMCOSampleMemories > "" AndAlso IsNumeric(pMCOSampleMemories) AndAlso CInt(pMCOSampleMemories) >= 1 AndAlso CInt(pMCOSampleMemories) <= 240 Then
                strMCOMemories = pMCOSampleMemories
            Else
                strMCOMemories = pr_daqDevice.GetParameter("MCOMEMORIES", False)
            End If

            If pMCLDuration > "" AndAlso IsNumeric(pMCLDuration) AndAlso CInt(pMCLDuration) >= 60 AndAlso CInt(pMCLDuration) <= 14400 Then
                strMCLDuration = pMCLDuration
            Else
                strMCLDuration = pr_daqDevice.GetParameter("MCLDURATION", False)
            End If

            If prf_editSampleType(pSampleType, pAnalysisType, strMCOTime, strMCOMemories, strMCLDuration, True) Then
                pr_waitStart = True
                pr_waitAnalysisType = pAnalysisType
                pr_waitProjectCode = pProjectCode
                pr_waitSubProject = pSubProject
                pr_waitSampleType = pSampleType
                pr_waitSample = pSample
                pr_waitIPT = pIPT
                pr_waitMCOSampleTime = strMCOTime
                pr_waitMCOSampleMemories = strMCOMemories
                pr_waitMCLDuration = strMCLDuration

                Return
            End If
        End If

        ' For MCL on iLIFE/iDRY, LOCKWD is sent first. The next condition excludes MCL, so that
        ' path then goes to prs_startEvent.
        If (deviceModel = "iLIFE" OrElse deviceModel = "iDRY") AndAlso pAnalysisType = "MCL" Then
            Call prs_sendControlCommand(deviceModel, "LOCKWD", 0, 4)
        End If

        If (deviceModel = "iLIFE" OrElse deviceModel = "iDRY") AndAlso pAnalysisType <> "MCL" Then
            ' Receives the raw MCO/MCL strings, not the checked strMCO* copies, which are only set
            ' for new sample types.
            eventCode = prf_preStartEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)

            Select Case eventCode
                Case "readanalysis"
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)

                    prs_sendControlCommand(deviceModel, "READANALYSIS|" & pAnalysisType & "|" & pProjectCode & "|" & pSampleType & "|" & pSample, 0, 0)
                Case "presetanalysis"
                    ' A superuser is asked for a repeat count instead. The command parts are
                    ' stashed in pr_repeatData1 to pr_repeatData6 and pr_repeatType, and the
                    ' method returns before anything is sent to the device.
                    If Not pr_adminUser Is Nothing AndAlso pr_adminUser.Superuser Then
                        pr_repeatData5 = deviceModel
                        pr_repeatType = "presetilifeanalysis"
                        pr_repeatData1 = pAnalysisType
                        pr_repeatData2 = pProjectCode
                        pr_repeatData3 = pSampleType
                        pr_repeatData4 = pSample
                        pr_repeatData6 = pSubProject

                        daqPopUpValue.Action = "repeatpresetilifeanalysis"
                        daqPopUpValue.Type = "I"
                        daqPopUpValue.Title = "Numero di ripetizioni"
                        daqPopUpValue.Value = "1"
                        prs_showDialog(daqPopUpValue)
                        daqPopUpValue.SetValueFocus()

                        Return
                    End If

                    ' A non-superuser always gets a single run.
                    pr_repeatAnalysis = 1
                    ' The start notice is shown when the dispenser is enabled and either the
                    ' beaker is not closed or the analysis is not IST. Only an IST with a closed
                    ' beaker skips it.
                    If pr_daqDevice.GetParameter("DISPENSERENABLED", False) AndAlso (pr_daqDevice.GetParameter("BEKERCLOSED", False) = False OrElse pAnalysisType <> "IST") Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                    End If

                    ' The subproject is set as a parameter because the command string carries only
                    ' type, project, sample type and sample.
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)

                    prs_sendControlCommand(deviceModel, "PRESETANALYSIS|" & pAnalysisType & "|" & pProjectCode & "|" & pSampleType & "|" & pSample, 0, 0)
                Case "startanalysis"
                    If Not pr_adminUser Is Nothing AndAlso pr_adminUser.Superuser Then
                        pr_repeatData5 = deviceModel
                        pr_repeatType = "startilifeanalysis"
                        pr_repeatData1 = pAnalysisType
                        pr_repeatData2 = pProjectCode
                        pr_repeatData3 = pSampleType
                        pr_repeatData4 = pSample
                        pr_repeatData6 = pSubProject

                        daqPopUpValue.Action = "repeatstartilifeanalysis"
                        daqPopUpValue.Type = "I"
                        daqPopUpValue.Title = "Numero di ripetizioni"
                        daqPopUpValue.Value = "1"
                        prs_showDialog(daqPopUpValue)
                        daqPopUpValue.SetValueFocus()

                        Return
                    End If

                    pr_repeatAnalysis = 1
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)

                    prs_sendControlCommand(deviceModel, "STARTANALYSIS|" & pAnalysisType & "|" & pProjectCode & "|" & pSampleType & "|" & pSample, 0, 0)
            End Select
        Else
            Call prs_startEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)
        End If
    End Sub

    ''' <summary>
    ''' Prepares an iLIFE/iDRY start. It clears the graph and pushes the MCL stability, the IPT and
    ''' any given MCO/MCL settings to the device. It then returns "readanalysis", "presetanalysis"
    ''' or "startanalysis" for OnStart to map to a control command.
    ''' </summary>
    Public Function prf_preStartEvent(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pIPT As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLDuration As String) As String
        Dim deviceModel As String
        Dim mcoSampleTime As Short
        Dim mcoMemories As Short
        Dim mclDuration As Integer

        deviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        prs_clearGraphic(pAnalysisType, pSample, pSampleType)

        pr_daqDevice.SetParameter("MCLSTABILITYEND", Me.daqPopUpStartAnalysis.MCLStability, False)

        ' A non-positive IPT clears the parameter by setting it to Nothing, rather than sending
        ' zero.
        If Me.daqPopUpStartAnalysis.IPT > 0 Then
            pr_daqDevice.SetParameter("IPT", Me.daqPopUpStartAnalysis.IPT, False)
        Else
            pr_daqDevice.SetParameter("IPT", Nothing, False)
        End If

        ' An empty string means leave the device setting unchanged. Otherwise the value is
        ' converted and stored in a Short, then written with SET&TMC only when the device
        ' connection is open.
        If pMCOSampleTime > "" Then
            mcoSampleTime = CInt(pMCOSampleTime)

            If pr_daqDevice.IsOpened() Then
                pr_daqDevice.SetParameter("MCOSAMPLETIME", mcoSampleTime, True)
                pr_daqDevice.Write("SET&TMC")
            End If
        End If

        ' Same pattern for the memories count, written with SET&MMC.
        If pMCOSampleMemories > "" Then
            mcoMemories = CInt(pMCOSampleMemories)

            If pr_daqDevice.IsOpened() Then
                pr_daqDevice.SetParameter("MCOMEMORIES", mcoMemories, True)
                pr_daqDevice.Write("SET&MMC")
            End If
        End If

        ' The duration goes through the PADMCL control command instead of a direct Write.
        If pMCLDuration > "" Then
            mclDuration = CInt(pMCLDuration)

            If pr_daqDevice.IsOpened() Then
                pr_daqDevice.SetParameter("MCLDURATION", mclDuration, False)

                prs_sendControlCommand(deviceModel, "PADMCL", 0, 0)
            End If
        End If

        ' OnlyRead takes priority over Preset, and Preset is ignored for IST. For example, Preset
        ' set with IST returns "startanalysis".
        If Me.daqPopUpStartAnalysis.OnlyRead Then
            Return "readanalysis"
        ElseIf Me.daqPopUpStartAnalysis.Preset AndAlso pAnalysisType <> "IST" Then
            Return "presetanalysis"
        Else
            Return "startanalysis"
        End If
    End Function

End Class
