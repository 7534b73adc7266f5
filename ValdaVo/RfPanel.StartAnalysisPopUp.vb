' Handles the events raised by the start-analysis popup on the panel form, along with the
' text-popup chain that collects temperature-calibration data. Creating or editing a sample type
' is a two-step flow. The event handler stores the popup's MCO/MCL settings in the pr_edit* fields
' and opens the password popup. prs_editSampleType later reads those fields back. OnStart saves
' the project and sub-project, then either defers the start in the pr_wait* fields or starts the
' analysis. On iLIFE and iDRY models it asks prf_preStartEvent whether to read, preset or start.
' pr_startVisible decides whether the start popup reappears after a side dialog closes.
Imports makSharedFunctionsVB70
Imports ValdaVo.makUtility
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports Telerik.Reporting.Processing

Partial Public Class RfPanel

    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Builds the sample-type parameters from the pr_edit* fields that the edit and new handlers
    ''' stored. In MCO mode the sample time must be 1–99 and the memories 1–240; in MCL mode the
    ''' duration must be 60–14400. Any value that is empty, non-numeric or out of range is replaced
    ''' by the device's current parameter. For example, a sample time of "150" fails the upper
    ''' bound, so MCOSAMPLETIME from the device is used. AndAlso short-circuits, so CInt only runs
    ''' on strings that IsNumeric accepted.
    ''' </summary>
    Private Sub prs_editSampleType(pAnalysisType As String, Optional pNew As Boolean = False)

        Dim mOSampleTime As String
        Dim mOSampleMemories As String

        If pr_editMCO Then
            If (pr_editMCOSampleTime <> "" AndAlso IsNumeric(pr_editMCOSampleTime) AndAlso (CInt(pr_editMCOSampleTime) >= 1) AndAlso (CInt(pr_editMCOSampleTime) <= 99)) Then
                mOSampleTime = pr_editMCOSampleTime
            Else
                mOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
            End If
            If (pr_editMCOSampleMemories <> "" AndAlso IsNumeric(pr_editMCOSampleMemories) AndAlso (CInt(pr_editMCOSampleMemories) >= 1) AndAlso (CInt(pr_editMCOSampleMemories) <= 240)) Then
                mOSampleMemories = pr_editMCOSampleMemories
            Else
                mOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES", False)
            End If
            ' When prf_editSampleType returns False, the start popup is shown again, but only
            ' while pr_startVisible is still True.
            If (Not prf_editSampleType(pr_editSampleType, pAnalysisType, mOSampleTime, mOSampleMemories, "", pNew)) Then
                If (pr_startVisible) Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            End If
        ElseIf pr_editMCL Then
            Dim durataMCL As String
            If (pr_editMCLDuration <> "" AndAlso IsNumeric(pr_editMCLDuration) AndAlso (CInt(pr_editMCLDuration) >= 60) AndAlso (CInt(pr_editMCLDuration) <= 14400)) Then
                durataMCL = pr_editMCLDuration
            Else
                durataMCL = pr_daqDevice.GetParameter("MCLDURATION", False)
            End If
            If Not prf_editSampleType(pr_editSampleType, pAnalysisType, "", "", durataMCL, pNew) Then
                If (pr_startVisible) Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            End If
        Else
            ' With neither MCO nor MCL selected, all three stored values are passed through
            ' unchecked.
            If Not prf_editSampleType(pr_editSampleType, pAnalysisType, pr_editMCOSampleTime, pr_editMCOSampleMemories, pr_editMCLDuration, pNew) Then
                If (pr_startVisible) Then
                    daqPopUpStartAnalysis.Visible = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Dispatches on the action string stored in the shared text popup. The popup is hidden first,
    ''' and each step reuses it by resetting Value, Action and Title before showing it again. The
    ''' next OK therefore lands in the next branch: technician or primary message, then customer,
    ''' then address, then the room-temperature value popup.
    ''' </summary>
    Private Sub daqPopUpText_OnOK(pAction As String) Handles daqPopUpText.OnOK

        daqPopUpText.FilterKeys = ""

        prs_hideDialog(daqPopUpText)
        ' A `> ""` comparison is a non-empty test; an empty sample-type name falls to the final
        ' Else and only reshows the start popup.
        If (pAction = "newsampletype") AndAlso (daqPopUpText.Value > "") Then
            pr_editSampleType = daqPopUpText.Value
            daqPopUpStartAnalysis.SampleTypeText = pr_editSampleType
            ' pNew is False here, even though the name came from the new-sample-type path.
            prs_editSampleType(daqPopUpStartAnalysis.AnalysisType, False)
        ElseIf (pAction = "tempcaltecnico") Then
            ' An empty technician name ends the chain silently, without cancelling the license.
            If (daqPopUpText.Value > "") Then
                pr_dataTempCalTechnician = daqPopUpText.Value

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalcliente"
                daqPopUpText.Title = "Insert the customer"
                prs_showDialog(daqPopUpText)
            End If
        ElseIf (pAction = "tempprimarymessage") Then
            If (daqPopUpText.Value > "") Then
                pr_primaryCertificationMessage = daqPopUpText.Value
                Dim openFileDialog As New OpenFileDialog()

                openFileDialog.Filter = "pdf files (*.pdf)|*.pdf"
                openFileDialog.Title = "Select the primary certification PDF"

                ' If the PDF selection is cancelled, the method returns with the text popup
                ' already hidden, so the customer step never opens.
                If (openFileDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    pr_primaryCertificationFile = openFileDialog.FileName
                Else
                    Return
                End If

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalcliente"
                daqPopUpText.Title = "Insert the customer"

                prs_showDialog(daqPopUpText)
            End If
        ElseIf (pAction = "tempcalcliente") Then
            ' An empty customer or address at this stage marks the temporary license with
            ' pr_tempLicenseId as "Annullato" and stops the chain.
            If (daqPopUpText.Value = "") Then

                RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
            Else
                pr_dataTempCalCustomer = daqPopUpText.Value

                daqPopUpText.Value = ""
                daqPopUpText.Action = "tempcalindirizzo"
                daqPopUpText.Title = "Insert the customer address"

                prs_showDialog(daqPopUpText)
            End If
        ElseIf (pAction = "tempcalindirizzo") Then
            If (daqPopUpText.Value = "") Then

                RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
            Else
                pr_dataTempCalAddress = daqPopUpText.Value

                ' The last step hands off to the value popup rather than the text popup, so its OK
                ' is handled by daqPopUpValue's action "tempcalambiente".
                daqPopUpValue.Value = ""
                daqPopUpValue.Action = "tempcalambiente"
                daqPopUpValue.Title = "Insert the room temperature"
                prs_showDialog(daqPopUpValue)
            End If
        Else
            If (pr_startVisible) Then
                daqPopUpStartAnalysis.Visible = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sends CLOSEW and then UNLOCK to the device, in that order. It clears pr_startVisible so that
    ''' later dialog handlers no longer reshow the start popup. It then re-arms the preset-FCO and
    ''' work-temperature flags, but only where their arming options are set.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnCancel() Handles daqPopUpStartAnalysis.OnCancel

        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        prs_sendControlCommand(deviceModel, "CLOSEW", 2, 1)
        prs_sendControlCommand(deviceModel, "UNLOCK", 2, 1)

        pr_startVisible = False
        prs_hideDialog(daqPopUpStartAnalysis)
        If (pr_presetFCO) Then
            pr_presetFCOEnabled = True
        End If
        If (pr_workTempReset) Then
            pr_workTempTriggered = True
        End If

    End Sub


    ''' <summary>
    ''' Asks a yes/no confirmation. The sample type is carried in the alert's Action string after
    ''' the "DELST " prefix, for example "DELST Rosso".
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnDeleteSampleType(pSampleType As String) Handles daqPopUpStartAnalysis.OnDeleteSampleType

        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = True
        daqAlertMessage.OnlyWait = False
        daqAlertMessage.Message = "Eliminare il tipo di vino e le analisi associate?"
        daqAlertMessage.Action = "DELST " & pSampleType

        prs_showDialog(daqAlertMessage)

    End Sub

    ''' <summary>
    ''' Stores the popup's MCO/MCL settings and the sample name for prs_editSampleType, then
    ''' replaces the start popup with a centred password prompt whose action is "editsampletype".
    ''' pr_startVisible is set True so that a failed or dismissed edit can bring the start popup
    ''' back. The centring divides by 2 into Integer properties, which VB rounds half to even: (601
    ''' − 200) / 2 = 200.5 becomes 200.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnEditSampleType(pSampleType As String, pMCOSampleTime As String, pMCOSampleMemories As String, pMCLDuration As String, pMCO As Boolean, pMCL As Boolean) Handles daqPopUpStartAnalysis.OnEditSampleType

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
        daqPopUpPassword.Top = (Me.Height - daqPopUpPassword.Height) / 2
        daqPopUpPassword.Left = (Me.Width - daqPopUpPassword.Width) / 2
        daqPopUpPassword.Visible = True
        daqPopUpPassword.SetValueFocus()

    End Sub

    ''' <summary>
    ''' Same as the edit handler, except that the sample name is cleared and the action is
    ''' "newsampletype". The name is entered later in the text popup and handled by
    ''' daqPopUpText_OnOK.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnNewSampleType(pMCOSampleTime As String, pMCOSampleMemories As String, pMCLDuration As String, pMCO As Boolean, pMCL As Boolean) Handles daqPopUpStartAnalysis.OnNewSampleType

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
        daqPopUpPassword.Top = (Me.Height - daqPopUpPassword.Height) / 2
        daqPopUpPassword.Left = (Me.Width - daqPopUpPassword.Width) / 2
        daqPopUpPassword.Visible = True
        daqPopUpPassword.SetValueFocus()

    End Sub

    ''' <summary>
    ''' Reuses an already-open database and leaves it open. Otherwise it opens the database, reads
    ''' the sub-projects and closes it again, so it only closes a connection it opened itself. If
    ''' the open fails, poutDT is Nothing.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnProjectChange(pProId As Integer, ByRef poutDT As System.Data.DataTable) Handles daqPopUpStartAnalysis.OnProjectChange

        Dim pathDB As String = GetDBPath()

        If (pr_dbFunc.IsOpened) Then
            poutDT = pr_dbFunc.GetSubProjectDT(pProId)
        Else
            If (pr_dbFunc.OpenDB(pathDB, "", "", "", "")) Then
                poutDT = pr_dbFunc.GetSubProjectDT(pProId)

                pr_dbFunc.CloseDB()
            Else
                poutDT = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs when the user confirms a start. It trims the text inputs and records the start time
    ''' unless FCO is running. It saves the project and sub-project, pushes MCC settings, and then
    ''' either defers the start for a new sample type or starts now. On iLIFE and iDRY, for anything
    ''' other than MCL or DIT, it sends a READ, PRESET or START control command.
    ''' </summary>
    Private Sub daqPopUpStartAnalysis_OnStart(pAnalysisType As String, pProjectCode As String, pSubProject As String, pSampleType As String, pSample As String, pIPT As String, pMCOSampleTime As String, pMCOSampleMemories As String, pMCLDuration As String, pNewSampleType As Boolean, pMCCTemperature As Decimal) Handles daqPopUpStartAnalysis.OnStart

        Dim mOSampleTime As String
        Dim mOSampleMemories As String
        Dim durataMCL As String
        Dim eventType As String
        Dim pathDB As String = GetDBPath()
        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        pSampleType = pSampleType.Trim()
        pProjectCode = pProjectCode.Trim()
        pSubProject = pSubProject.Trim()
        pSample = pSample.Trim()

        ' While FCO is running the start time is left unchanged. On models other than iLIFE and
        ' iDRY, an IST analysis, or a SAT analysis with a positive bottom temperature, writes STOP
        ' first and sets pr_presetFCOAfterStop to 2.
        If (pr_daqDevice.GetParameter("DEVICESTATUSSTEP", False) <> "FCORUNNING") Then

            pr_startProgress = Now()

        Else

            If (pAnalysisType = "IST") AndAlso (deviceModel <> "iLIFE") AndAlso (deviceModel <> "iDRY") Then
                pr_daqDevice.Write("STOP")
                pr_presetFCOAfterStop = 2
            ElseIf (pAnalysisType = "SAT") AndAlso (deviceModel <> "iLIFE") AndAlso (deviceModel <> "iDRY") AndAlso (pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False) > 0) Then
                pr_daqDevice.Write("STOP")
                pr_presetFCOAfterStop = 2
            End If

        End If

        pr_startVisible = False
        prs_hideDialog(daqPopUpStartAnalysis)

        If (pr_dbFunc.OpenDB(pathDB, "", "", "", "")) Then
            Dim proId As Integer = pr_dbFunc.SaveProject(pProjectCode)

            ' A sub-project is only saved when SaveProject returned a positive id and a non-empty
            ' sub-project name was given.
            If (proId > 0) AndAlso (pSubProject > "") Then

                pr_dbFunc.SaveSubProject(proId, pSubProject)
            End If

            pr_dbFunc.CloseDB()
        End If

        ' IST is excluded here, matching the STOP sent for IST above.
        If (pr_presetFCO) AndAlso (pAnalysisType <> "IST") Then
            pr_presetFCOEnabled = True
        End If

        If (pAnalysisType = "MCC") Then
            If (pr_daqDevice.IsOpened) Then
                pr_daqDevice.SetParameter("MCCTEMPERATURE", pMCCTemperature, False)
                If (deviceModel = "iLIFE") OrElse (deviceModel = "iDRY") Then
                    ' The version check compares each numeric part in turn; "4.6.0" and "4.10.0"
                    ' pass and "4.5.3" does not.
                    If daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.5.4") Then
                        ' Convert.ToInt16 on a Decimal rounds half to even, so 20.5 °C is sent as
                        ' 20 and 21.5 °C as 22.
                        prs_sendControlCommand(deviceModel, "PADMCC", Convert.ToInt16(pMCCTemperature), 0)
                    End If
                End If
            End If
        End If

        ' The three values are validated with the same ranges as prs_editSampleType, regardless of
        ' MCO or MCL. When the sample type is created, the validated values are kept in the
        ' pr_wait* fields and the start stops here, with pr_waitStart marking it as pending.
        ' Otherwise execution falls through, and the calls below receive the original untrimmed p*
        ' arguments rather than the validated ones.
        If (pNewSampleType) Then

            If (pMCOSampleTime <> "") AndAlso IsNumeric(pMCOSampleTime) AndAlso (CInt(pMCOSampleTime) >= 1) AndAlso (CInt(pMCOSampleTime) <= 99) Then
                mOSampleTime = pMCOSampleTime
            Else
                mOSampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
            End If

            If (pMCOSampleMemories <> "") AndAlso IsNumeric(pMCOSampleMemories) AndAlso (CInt(pMCOSampleMemories) >= 1) AndAlso (CInt(pMCOSampleMemories) <= 240) Then
                mOSampleMemories = pMCOSampleMemories
            Else
                mOSampleMemories = pr_daqDevice.GetParameter("MCOMEMORIES", False)
            End If

            If (pMCLDuration <> "") AndAlso IsNumeric(pMCLDuration) AndAlso (CInt(pMCLDuration) >= 60) AndAlso (CInt(pMCLDuration) <= 14400) Then
                durataMCL = pMCLDuration
            Else
                durataMCL = pr_daqDevice.GetParameter("MCLDURATION", False)
            End If

            If prf_editSampleType(pSampleType, pAnalysisType, mOSampleTime, mOSampleMemories, durataMCL, True) Then
                pr_waitStart = True
                pr_waitAnalysisType = pAnalysisType
                pr_waitProjectCode = pProjectCode
                pr_waitSubProject = pSubProject
                pr_waitSampleType = pSampleType
                pr_waitSample = pSample
                pr_waitIPT = pIPT
                pr_waitMCOSampleTime = mOSampleTime
                pr_waitMCOSampleMemories = mOSampleMemories
                pr_waitMCLDuration = durataMCL
                Return
            End If

        End If

        ' MCL and DIT on iLIFE or iDRY only get LOCKWD here. The next condition excludes them, so
        ' they reach prs_startEvent in the Else branch, as do all other models.
        If (deviceModel = "iLIFE" OrElse deviceModel = "iDRY") AndAlso (pAnalysisType = "MCL" OrElse pAnalysisType = "DIT") Then
            prs_sendControlCommand(deviceModel, "LOCKWD", 0, 4)
        End If
        If (deviceModel = "iLIFE" OrElse deviceModel = "iDRY") AndAlso (pAnalysisType <> "MCL" AndAlso pAnalysisType <> "DIT") Then


            eventType = prf_preStartEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)

            ' prf_preStartEvent returns only the three values handled here. Each command joins its
            ' fields with "|", for example "STARTANALYSIS|IST|P01|Rosso|S1". The sub-project is
            ' not in the command and is passed through the ANALYSISSUBPROJECTSET parameter
            ' instead.
            Select Case eventType
                Case "readanalysis"
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)
                    prs_sendControlCommand(deviceModel, "READANALYSIS|" + pAnalysisType + "|" + pProjectCode + "|" + pSampleType + "|" + pSample, 0, 0)
                Case "presetanalysis"
                    ' A superuser is asked for a repetition count, defaulting to 1. The arguments
                    ' are parked in pr_repeat* and nothing is sent yet; the value popup's
                    ' "repeatpresetilifeanalysis" action carries on from there.
                    If (Not pr_adminUser Is Nothing) AndAlso (pr_adminUser.Superuser) Then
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

                    Else

                        pr_repeatAnalysis = 1

                        ' The dispenser notice appears when the dispenser is enabled and either
                        ' the beaker is open or the analysis is not IST. It is informational only
                        ' (no Yes/No and an empty action), and the command is sent immediately
                        ' without waiting for it.
                        If pr_daqDevice.GetParameter("DISPENSERENABLED", False) AndAlso ((pr_daqDevice.GetParameter("BEKERCLOSED", False) = False) OrElse (pAnalysisType <> "IST")) Then
                            daqAlertMessage.AlertEnabled = False
                            daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
                            daqAlertMessage.YesNo = False
                            daqAlertMessage.OnlyWait = False
                            daqAlertMessage.Action = ""

                            prs_showDialog(daqAlertMessage)
                        End If

                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)
                        prs_sendControlCommand(deviceModel, "PRESETANALYSIS|" + pAnalysisType + "|" + pProjectCode + "|" + pSampleType + "|" + pSample, 0, 0)

                    End If
                ' Same repeat handling as preset, but without the dispenser notice.
                Case "startanalysis"
                    If (Not pr_adminUser Is Nothing) AndAlso (pr_adminUser.Superuser) Then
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
                    Else
                        pr_repeatAnalysis = 1

                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pSubProject, False)
                        prs_sendControlCommand(deviceModel, "STARTANALYSIS|" + pAnalysisType + "|" + pProjectCode + "|" + pSampleType + "|" + pSample, 0, 0)
                    End If
            End Select
        Else
            prs_startEvent(pAnalysisType, pProjectCode, pSubProject, pSampleType, pSample, pIPT, pMCOSampleTime, pMCOSampleMemories, pMCLDuration)
        End If

    End Sub

    ''' <summary>
    ''' Prepares the device for an iLIFE or iDRY start and chooses the event type. It clears the
    ''' graph and pushes MCL stability and IPT; IPT is cleared to Nothing when it is not positive.
    ''' It pushes each non-empty MCO or MCL value, writing the matching device command only while
    ''' the device is open. OnlyRead takes priority over Preset. A preset is refused for IST, and
    ''' also for SAT when the bottom temperature is above 0. For example, Preset with SAT at a
    ''' bottom temperature of 5 returns "startanalysis".
    ''' </summary>
    Function prf_preStartEvent(pAnalysisType As String, pProjectCode As String, pSubProject As String, pSampleType As String, pSample As String, pIPT As String, pMCOSampleTime As String, pMCOSampleMemories As String, pMCLDuration As String) As String

        Dim deviceModel As String = pr_daqDevice.GetParameter("DEVICEMODEL", False)

        prs_clearGraphic(pAnalysisType, pSample, pSampleType)

        pr_daqDevice.SetParameter("MCLSTABILITYEND", daqPopUpStartAnalysis.MCLStability, False)

        Dim SampleIPT As Short
        Dim cellsIPT As Short
        Dim durataMCL As Integer

        If (daqPopUpStartAnalysis.IPT > 0) Then
            pr_daqDevice.SetParameter("IPT", daqPopUpStartAnalysis.IPT, False)
        Else
            pr_daqDevice.SetParameter("IPT", Nothing, False)
        End If

        ' An empty string skips the setting, so the device keeps its current value; CInt's result
        ' is narrowed into a Short.
        If (pMCOSampleTime > "") Then
            SampleIPT = CInt(pMCOSampleTime)
            If (pr_daqDevice.IsOpened) Then
                pr_daqDevice.SetParameter("MCOSAMPLETIME", SampleIPT, True)
                pr_daqDevice.Write("SET&TMC")
            End If
        End If
        If (pMCOSampleMemories > "") Then
            cellsIPT = CInt(pMCOSampleMemories)
            If (pr_daqDevice.IsOpened) Then
                pr_daqDevice.SetParameter("MCOMEMORIES", cellsIPT, True)
                pr_daqDevice.Write("SET&MMC")
            End If
        End If

        If (pMCLDuration > "") Then
            ' The string is converted implicitly to Integer, so "600" becomes 600 before it is
            ' stored as MCLDURATION.
            durataMCL = pMCLDuration

            If (pr_daqDevice.IsOpened) Then
                pr_daqDevice.SetParameter("MCLDURATION", durataMCL, False)
                prs_sendControlCommand(deviceModel, "PADMCL", 0, 0)
            End If
        End If

        If (daqPopUpStartAnalysis.OnlyRead) Then
            Return "readanalysis"
        ElseIf (daqPopUpStartAnalysis.Preset) AndAlso (pAnalysisType <> "IST") AndAlso ((pAnalysisType <> "SAT") OrElse (pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False) <= 0)) Then
            Return "presetanalysis"
        Else
            Return "startanalysis"
        End If

    End Function


End Class
