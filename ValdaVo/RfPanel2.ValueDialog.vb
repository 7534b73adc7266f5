' Handles the OK of the shared value popup, choosing the work by the action string. Parameter and
' configuration entries update the matching list view item and are saved at the end.
' Repeat-analysis actions turn the entry into a repeat count and send a preset or start command
' built from the pr_repeatData fields. The temperature actions run the calibration in order: room
' temperature, a first point near 0, a second point near 10, then certified points while the
' working temperature steps down, and finally the certificate export and upload. The steps share
' state through form fields, so each step expects the fields filled by the dialogs and steps
' before it.
Imports System.IO
Imports TeltaVan.Interfaces
Imports TeltaVan.Services
Imports System.IO.Ports
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Services
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.DALib
Imports TeltaVan.Services.Protocol
Imports System.Windows.Forms
Imports TeltaVan.Utilities
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Imports DA.MAK.Utilities
Imports DA.Licensing.RAB

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region "Eventi ucValue"

    ''' <summary>
    ''' pAction picks the branch. Every named action below ends with Exit Sub, so only the
    ''' "parameter" path and Case Else reach the final save.
    ''' </summary>
    Private Sub daqPopUpValue_OnOK(ByVal pAction As String) Handles daqPopUpValue.OnOK

        Dim lSaveRequired As Boolean
        Dim li_ret As Integer
        Dim ls_msg As String
        Dim lTempFirst As Decimal
        Dim lTempSecond As Decimal
        Dim ls_path As String
        Dim ls_calibrationpercent As String
        Dim lExportLicense As Boolean
        Dim lTempJoin As Decimal
        Dim ldt_now As System.DateTime
        Dim lIsUp As Boolean
        Dim lCurrentUp As Decimal
        Dim ls_servicedir As String
        Dim ls_servicepath As String
        Dim ls_finalpath As String
        Dim ls_lastpath As String
        Dim ls_certpath As String

        ' Cleared on every OK, before any branch can exit early.
        daqPopUpValue.FilterKeys = ""
        ' Only the three calibration point actions count as manual readings for the timestamp
        ' below.
        Select Case pAction
            Case "tempfirst", "tempsecond", "temppoint"
                'Questi aggiornamenti avvengono manuiamente
                lSaveRequired = True
            Case Else
                lSaveRequired = False
        End Select

        ' pr_lastManualValueTime moves only when a calibration point gets a non-empty numeric
        ' entry. Empty or text input leaves the previous time unchanged.
        If lSaveRequired Then
            If Not daqPopUpValue.Value = "" Then
                If IsNumeric(daqPopUpValue.Value) Then
                    pr_lastManualValueTime = Now
                End If
            End If
        End If

        ' The popup is hidden before any branch runs, because several branches open other dialogs
        ' (alerts, the calibration popup).
        prs_hideDialog(daqPopUpValue)
        ' When the popup's Action is "parameter", the pAction switch is skipped entirely and the
        ' lvParameters item keyed by DataName takes the text. A missing key changes no item, but
        ' the value is still saved at the end.
        If daqPopUpValue.Action = "parameter" Then
            If Me.lvParameters.Items(daqPopUpValue.DataName) IsNot Nothing Then
                Me.lvParameters.Items(daqPopUpValue.DataName).Text = daqPopUpValue.Value
            End If
        Else
            Select Case pAction
                Case "newsampletype"
                    ' `> ""` means non-empty. An empty entry counts as a cancel, and the
                    ' start-analysis popup comes back only if pr_startVisible says it was showing.
                    If daqPopUpValue.Value > "" Then
                        pr_editSampleType = daqPopUpValue.Value
                        daqPopUpStartAnalysis.SampleTypeText = pr_editSampleType
                        prs_editSampleType(daqPopUpStartAnalysis.AnalysisType, True)
                    Else
                        If pr_startVisible Then
                            daqPopUpStartAnalysis.Visible = True
                        End If
                    End If
                    Exit Sub
                ' This parsing repeats in each repeat action. The value must be numeric and round
                ' above 1, otherwise the count is 1. For example, "1.6" rounds to 2 and CInt gives
                ' 2, while "2.5" also gives 2 because both Math.Round and CInt round half to even.
                ' "1", "0", "abc" and "" give 1.
                Case "repeatpresetilifeanalysis"
                    'azione con numero ripetizioni analisi preset liquido + vita
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                        pr_repeatAnalysis = CInt(daqPopUpValue.Value)
                    Else
                        pr_repeatAnalysis = 1
                    End If
                    ' `Not (X = False)` is true when BEKERCLOSED is true. The warning therefore
                    ' shows whenever the dispenser is enabled, unless the beaker is closed and
                    ' pr_repeatData1 is "IST". The method does not stop here: the command below is
                    ' sent either way.
                    If pr_daqDevice.GetParameter("DISPENSERENABLED") AndAlso Not (Not pr_daqDevice.GetParameter("BEKERCLOSED") = False AndAlso pr_repeatData1 = "IST") Then
                        'manca il dispenser quindi devo avvisare
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                    End If
                    ' The command is "PRESETANALYSIS|d1|d2|d3|d4". For more than one run, "N" and
                    ' the count are glued onto the fourth field, so d4 "X" with 3 runs sends
                    ' "...|XN3". The subproject parameter is set before each send.
                    If pr_repeatAnalysis > 1 Then
                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                        prs_sendControlCommand(pr_repeatData5, "PRESETANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                    Else
                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                        prs_sendControlCommand(pr_repeatData5, "PRESETANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4, 0, 0)
                    End If
                    Exit Sub
                ' Same count parsing and command layout as the preset case, but with STARTANALYSIS
                ' and no dispenser warning.
                Case "repeatstartilifeanalysis"
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                        pr_repeatAnalysis = CInt(daqPopUpValue.Value)
                    Else
                        pr_repeatAnalysis = 1
                    End If
                    If pr_repeatAnalysis > 1 Then
                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                        prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                    Else
                        pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6)
                        prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4, 0, 0)
                    End If
                    Exit Sub
                ' This action sends no command itself. It appends "N<count>" to pr_presetSample
                ' only when the count is above 1, then shows an alert tagged Action "PRESET". Only
                ' the alert's message depends on the dispenser test.
                Case "repeatpresetanalysis" 'azione con numero ripetizioni preset liquido
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                        pr_repeatAnalysis = CInt(daqPopUpValue.Value)
                        pr_presetSample = pr_presetSample & "N" & pr_repeatAnalysis
                    Else
                        pr_repeatAnalysis = 1
                    End If
                    If pr_daqDevice.GetParameter("DISPENSERENABLED") AndAlso Not (Not pr_daqDevice.GetParameter("BEKERCLOSED") = False AndAlso pr_repeatData1 = "IST") Then
                        'manca il dispenser quindi devo avvisare
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                        Exit Sub
                    Else
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.Message = My.Resources.PI_daqSAStartMex1
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Action = "PRESET"
                        prs_showDialog(daqAlertMessage)
                        Exit Sub
                    End If
                ' prs_startAnalisi takes pr_repeatData6 as its third argument, an order that
                ' differs from the command strings above. The repeat suffix goes on the fifth
                ' argument.
                Case "repeatstartanalysis" 'azione con numero ripetizioni partenza analisi
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                        pr_repeatAnalysis = CInt(daqPopUpValue.Value)
                    Else
                        pr_repeatAnalysis = 1
                    End If
                    If pr_repeatAnalysis > 1 Then
                        prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, True)
                    Else
                        prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4, True)
                    End If
                    Exit Sub
                ' The room temperature is stored as a Decimal and then the calibration popup
                ' opens. An empty or non-numeric entry cancels the calibration by setting the
                ' license pr_tempLicenseId to "Annullato".
                Case "tempcalambiente"
                    Dim lTempFunc As New TeltaVan.Utilities.daFunctions
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                        pr_dataTempCalRoomTemperature = lTempFunc.GetCDec(daqPopUpValue.Value)
                        prs_showDialog(daqPopUpTemperatureCalibration)
                    Else
                        Call RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
                    End If
                    Exit Sub
                ' The first point targets 0. A reference reading more than 4 away is treated as an
                ' offset error and subtracted from the working temperature. For example, a set
                ' point of 0 with a reading of 5.5 gives a new set point of -5.5. Otherwise the
                ' reading is accepted and the sample and bath values are captured.
                Case "tempfirst"
                    Dim lTempFunc As New TeltaVan.Utilities.daFunctions
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                        pr_primaryFirstPointRead = lTempFunc.GetCDec(daqPopUpValue.Value)
                        If Math.Abs(pr_primaryFirstPointRead) > 4 Then
                            lTempFirst = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                            lTempFirst = lTempFirst - pr_primaryFirstPointRead
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTempFirst, True)
                            ' The new working temperature is pushed to the device right after the
                            ' parameter changes, so the bath starts moving to the corrected set
                            ' point.
                            pr_daqDevice.Write("SET&TMP")
                            pr_primaryFirstPointStart = Now
                            ' The counter drops to -2 here and the increment below leaves it at
                            ' -1, which is the same end value as the accepted branch.
                            pr_primaryFirstPointCounter = -2
                        Else
                            ' Sample, bath and time are taken at the moment of acceptance and
                            ' later saved as the first point.
                            pr_sampleFirstPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                            pr_bathFirstPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE")
                            pr_timeFirstPoint = Now
                            daqPopUpTemperatureCalibration.AutoFirstPoint = pr_primaryFirstPointRead
                            pr_primaryFirstPointCounter = -2
                            pr_primaryFirstPointSet = True

                        End If
                        pr_primaryFirstPointCounter += 1
                    End If
                    Exit Sub
                Case "tempsecond"
                    Dim lTempFunc As New TeltaVan.Utilities.daFunctions
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                        pr_primarySecondPointRead = lTempFunc.GetCDec(daqPopUpValue.Value)
                        ' The second point targets 10, so the error is the reading minus 10. A
                        ' reading of 15.2 is 5.2 off (more than 4), so the set point drops by 5.2,
                        ' for example from 10 to 4.8. A reading of 12 is 2 off and is accepted.
                        If Math.Abs(pr_primarySecondPointRead - 10) > 4 Then
                            lTempSecond = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                            lTempSecond = lTempSecond - (pr_primarySecondPointRead - 10)
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTempSecond, True)
                            pr_daqDevice.Write("SET&TMP")
                            pr_primarySecondPointStart = Now
                            pr_primarySecondPointCounter = -2
                        Else
                            pr_sampleSecondPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                            pr_bathSecondPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE")
                            pr_timeSecondPoint = Now
                            daqPopUpTemperatureCalibration.AutoSecondPoint = pr_primarySecondPointRead
                            pr_primarySecondPointCounter = -2
                            pr_primarySecondPointSet = True
                            ' Arms one stabilisation retry for the first certified point handled
                            ' by "temppoint".
                            pr_primaryJoinPointRetry = True

                            ' On acceptance, the device configuration is saved first, and its
                            ' return code is passed into SaveTemperatureCalibration. Host and MAC
                            ' are stored only when a non-empty HOST parameter exists. No file is
                            ' written if the database cannot be opened.
                            ls_path = SharedFunctions.GetDBPath()
                            If pr_dbFunc.OpenDB(ls_path) Then
                                If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST") > "" Then
                                    li_ret = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), pr_daqDevice.GetParameter("HOST"), pr_daqDevice.GetParameter("PORT"), pr_daqDevice.GetParameter("MAC"))
                                Else
                                    li_ret = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), "", pr_daqDevice.GetParameter("PORT"), "")
                                End If
                                pr_dbFunc.SaveTemperatureCalibration(pr_dataTempCalUpdate(0), pr_dataTempCalSource(4).Replace(Chr(94), vbCrLf), pr_dataTempCalCustomer, pr_dataTempCalAddress, pr_dataTempCalTechnician, pr_dataTempCalRoomTemperature, daqPopUpTemperatureCalibration.CalibrationType, pr_bathFirstPointRead, pr_sampleFirstPointRead, pr_primaryFirstPointRead, pr_timeFirstPoint, pr_bathSecondPointRead, pr_sampleSecondPointRead, pr_primarySecondPointRead, pr_timeSecondPoint, li_ret, pr_primaryCertificationMessage)
                                pr_dbFunc.CloseDB()
                                ' Files go under the KeyData subfolder when the drive has one. The
                                ' drive string is concatenated directly, so it must already end
                                ' with a path separator.
                                ls_servicedir = ""
                                If System.IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                                    ls_servicedir = "KeyData\"
                                End If
                                ' WriteAllText starts or overwrites "certdata_<id>.dat", and each
                                ' append below adds one line. The line order is the file layout:
                                ' id, source, customer, address, technician, room temperature,
                                ' calibration type, first point (bath, sample, reference, time),
                                ' second point (same four) and the certification message.
                                Call System.IO.File.WriteAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalSource(4) & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalCustomer & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAddress & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalTechnician & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalRoomTemperature & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqPopUpTemperatureCalibration.CalibrationType & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathFirstPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleFirstPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryFirstPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeFirstPoint, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathSecondPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleSecondPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primarySecondPointRead & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeSecondPoint, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                                Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_servicedir & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryCertificationMessage & vbCrLf)

                            End If
                        End If
                        ' Runs after either branch for any numeric entry, so the counter ends at
                        ' -1.
                        pr_primarySecondPointCounter += 1
                    End If
                    Exit Sub
                ' Each certified point is saved to the database and appended to certdata as a
                ' 12-line record: time, set point, bath, sample, reference reading, then the same
                ' fixed values (0.1, 0.1, 0.1, 0, 0, True) that the database call gets. The point
                ' is recorded before the retry check, so a retried point still leaves a record.
                Case "temppoint"
                    Dim lTempFunc As New TeltaVan.Utilities.daFunctions
                    If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                        pr_primaryJoinPointRead = lTempFunc.GetCDec(daqPopUpValue.Value)
                        pr_primaryJoinPointSet = True
                        lTempJoin = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
                        ' Despite its name, this variable holds the KeyData folder prefix. It is
                        ' reused in the export branch, along with ls_path set just below.
                        ls_calibrationpercent = ""
                        If System.IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                            ls_calibrationpercent = "KeyData\"
                        End If

                        ls_path = SharedFunctions.GetDBPath()
                        ldt_now = Now
                        If pr_dbFunc.OpenDB(ls_path) Then
                            pr_dbFunc.SaveTemperatureCertifiedPoint(pr_dataTempCalUpdate(0), ldt_now, lTempJoin, pr_daqDevice.GetParameter("BATHTEMPERATURE"), pr_daqDevice.GetParameter("SAMPLETEMPERATURE"), pr_primaryJoinPointRead, 0.1, 0.1, 0.1, 0, 0, True)
                            pr_dbFunc.CloseDB()
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(ldt_now, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTempJoin & vbCrLf)
                            ' Bath and sample are read from the device again here rather than
                            ' reused from the database call, so the file can differ if the device
                            ' values change in between.
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", CStr(pr_daqDevice.GetParameter("BATHTEMPERATURE")) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", CStr(pr_daqDevice.GetParameter("SAMPLETEMPERATURE")) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (pr_primaryJoinPointRead) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (0.1) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (0.1) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (0.1) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (0) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (0) & vbCrLf)
                            Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", (True) & vbCrLf)
                        End If
                        ' The probe checked depends on the calibration type: "both" and "sampl"
                        ' use the sample temperature, and "bath" uses the bath temperature. A gap
                        ' of 0.15 or more, such as sample 5.00 against a reading of 5.20, keeps
                        ' the set point and restarts pr_primaryJoinPointStart. The retry is then
                        ' disarmed, so the next reading at this set point advances whatever its
                        ' gap.
                        If pr_primaryJoinPointRetry AndAlso (daqPopUpTemperatureCalibration.CalibrationType = "both" OrElse daqPopUpTemperatureCalibration.CalibrationType = "sampl") AndAlso Math.Abs(pr_daqDevice.GetParameter("SAMPLETEMPERATURE") - pr_primaryJoinPointRead) >= 0.15 Then
                            'prepara una nuova lettura mentre la sonda si stabilizza
                            pr_primaryJoinPointStart = Now
                            pr_primaryJoinPointRetry = False
                        ElseIf pr_primaryJoinPointRetry AndAlso daqPopUpTemperatureCalibration.CalibrationType = "bath" AndAlso Math.Abs(pr_daqDevice.GetParameter("BATHTEMPERATURE") - pr_primaryJoinPointRead) >= 0.15 Then
                            pr_primaryJoinPointStart = Now
                            pr_primaryJoinPointRetry = False
                        Else
                            ' The retry is re-armed so the next set point also gets one
                            ' stabilisation retry.
                            pr_primaryJoinPointRetry = True
                            ' Steps down 1 degree at a time and writes each step to the device,
                            ' skipping every point whose CertPoint box is unchecked. Example: from
                            ' 9, with 8 and 7 unchecked and 6 checked, it writes 8, 7 and 6 and
                            ' stops at 6. There is no Case 5, so stepping always stops at 5. A
                            ' non-integer temperature such as 8.4 is rounded first and steps to 7.
                            If lTempJoin > 0 Then
                                lIsUp = True
                                ' lIsUp is cleared at the top of each pass, so only an unchecked
                                ' point in the listed cases keeps the loop going. For example,
                                ' from 4 with points 3, 2 and 1 unchecked, it writes 3, 2, 1 and
                                ' then 0, and stops at 0 through Case Else. The next reading at 0
                                ' fails the `> 0` test and goes to the export branch.
                                While lIsUp
                                    lIsUp = False
                                    lTempJoin = Math.Round(lTempJoin) - 1
                                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTempJoin, True)
                                    pr_daqDevice.Write("SET&TMP")
                                    lCurrentUp = lTempJoin
                                    ' The set point has just been rounded, so the Decimal compares
                                    ' exactly against the whole-number cases.
                                    Select Case lCurrentUp
                                        Case 9
                                            If daqPopUpTemperatureCalibration.CertPoint9 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 8
                                            If daqPopUpTemperatureCalibration.CertPoint8 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 7
                                            If daqPopUpTemperatureCalibration.CertPoint7 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 6
                                            If daqPopUpTemperatureCalibration.CertPoint6 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 4
                                            If daqPopUpTemperatureCalibration.CertPoint4 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 3
                                            If daqPopUpTemperatureCalibration.CertPoint3 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 2
                                            If daqPopUpTemperatureCalibration.CertPoint2 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case 1
                                            If daqPopUpTemperatureCalibration.CertPoint1 Then
                                                lIsUp = False
                                            Else
                                                lIsUp = True
                                            End If
                                        Case Else
                                            lIsUp = False

                                    End Select
                                End While
                            Else
                                ' Reached once the working temperature is 0 or below at the time
                                ' of a reading that passes the retry check. The calibration popup
                                ' closes and a wait-only alert stays up during the export.
                                Call prs_hideDialog(daqPopUpTemperatureCalibration)

                                daqAlertMessage.AlertEnabled = True
                                daqAlertMessage.YesNo = False
                                daqAlertMessage.OnlyWait = True
                                daqAlertMessage.Message = "Saving certification"
                                daqAlertMessage.Action = ""
                                prs_showDialog(daqAlertMessage)
                                ls_msg = ""
                                ls_servicedir = ""
                                Try
                                    ' The exported file's path is kept in ls_finalpath. ls_msg is
                                    ' then used as the certificate's file name in every copy and
                                    ' message below.
                                    ls_finalpath = mdiCheckstab.CertificationExport(pr_dataTempCalUpdate(0), pr_adminUser.Password, ls_msg)
                                    Try
                                        ' A failure in this inner block is swallowed and the
                                        ' certificate path falls back to the drive, so the export
                                        ' continues. An empty service path also falls back to the
                                        ' drive.
                                        ls_certpath = GetServicePath(ls_servicedir)
                                        ls_lastpath = ls_certpath
                                        If ls_certpath > "" Then
                                            ls_certpath = ls_certpath & "\" & ls_msg
                                            Call File.Copy(ls_finalpath, ls_certpath, True)
                                            ' A negative license id is replaced by the next free
                                            ' one, found by stepping down until no "<id>.lic"
                                            ' exists. For example, if -1 and -2 exist, the id
                                            ' becomes -3. Positive ids are left as they are.
                                            If pr_tempLicenseId < 0 Then
                                                If System.IO.Directory.Exists(ls_lastpath & "\CertData") Then
                                                    ls_lastpath = ls_lastpath & "\CertData"
                                                End If
                                                While System.IO.File.Exists(ls_lastpath & "\" & pr_tempLicenseId & ".lic")
                                                    pr_tempLicenseId -= 1
                                                End While
                                            End If
                                            Call System.IO.File.AppendAllText(ls_servicedir & "\newcert.dat", pr_dataTempCalCustomer & vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicedir & "\newcert.dat", pr_tempLicenseId & vbCrLf)
                                        Else
                                            ls_certpath = pr_dataTempCalDrive & ls_msg
                                        End If
                                    Catch ex As Exception
                                        ls_certpath = pr_dataTempCalDrive & ls_msg
                                    End Try
                                    ' The drive always gets the certificate, overwriting any
                                    ' earlier copy, plus the reference certificate under a fixed
                                    ' file name.
                                    Call File.Copy(ls_finalpath, pr_dataTempCalDrive & ls_msg, True)
                                    Call File.Copy(pr_primaryCertificationFile, pr_dataTempCalDrive & "termometercertification.pdf", True)

                                    ' Reuses the database path read in this call before the point
                                    ' was saved.
                                    If pr_dbFunc.OpenDB(ls_path) Then
                                        pr_dbFunc.SaveTemperatureCertification(pr_dataTempCalUpdate(0), pr_primaryCertificationFile, pr_dataTempCalAttached(0), ls_finalpath)
                                        pr_dbFunc.CloseDB()
                                    End If


                                    ' These lines are appended before the service folder copy
                                    ' further down, so that copy includes them.
                                    Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAttached(1) & vbCrLf)
                                    Call System.IO.File.AppendAllText(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", ls_finalpath & vbCrLf)


                                    ' Writes the service folder: a three-line info file, a
                                    ' certdata copy that overwrites, the two PDFs copied without
                                    ' overwrite, and the .lic index. File.Copy without overwrite
                                    ' throws when the target exists, which jumps to the Catch. The
                                    ' .lic lines are then never written and ls_servicepath becomes
                                    ' empty, so no sent markers are recorded later.
                                    Try
                                        ls_servicepath = GetServicePath(ls_servicedir)
                                        If ls_servicepath > "" Then
                                            If System.IO.Directory.Exists(ls_servicepath & "\CertData") Then
                                                ls_servicepath = ls_servicepath & "\CertData"
                                            End If
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\info_" & pr_tempLicenseId & ".dat", pr_daqDevice.GetParameter("SERIAL") + vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\info_" & pr_tempLicenseId & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\info_" & pr_tempLicenseId & ".dat", Format(Today, "yyyy-MM-dd") & vbCrLf)

                                            Call System.IO.File.Copy(pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", ls_servicepath & "\" & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", True)
                                            Call System.IO.File.Copy(pr_primaryCertificationFile, ls_servicepath & "\primarycert_" & pr_tempLicenseId & ".pdf")
                                            Call System.IO.File.Copy(pr_dataTempCalAttached(0), ls_servicepath & "\liquidcert_" & pr_tempLicenseId & ".pdf")

                                            ' The .lic file lists the four file names. After each
                                            ' successful upload below, a sent marker is appended
                                            ' to it.
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", ls_msg & vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "certdata_" & pr_dataTempCalUpdate(0) & ".dat" & vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "primarycert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                                            Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "liquidcert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                                        End If
                                    Catch ex As Exception
                                        ls_servicepath = ""
                                    End Try

                                    ' Uploads happen only for a positive license id. The four
                                    ' sends run in a fixed order and each is guarded by
                                    ' lExportLicense, so the first failure skips the rest. When
                                    ' lExportLicense is already false, the short-circuit falls
                                    ' into the Else branch, whose own lExportLicense check then
                                    ' writes no marker.
                                    lExportLicense = False
                                    If pr_tempLicenseId > 0 Then
                                        daqAlertMessage.SendingEmail = True
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = True
                                        daqAlertMessage.Message = "Sending certification to ElviZo server"
                                        daqAlertMessage.Action = ""
                                        prs_showDialog(daqAlertMessage)
                                        lExportLicense = True

                                        If lExportLicense AndAlso Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certpdf", pr_dataTempCalDrive & ls_msg) Then
                                            lExportLicense = False
                                        Else
                                            If ls_servicepath > "" AndAlso lExportLicense Then
                                                ' A failure to write a marker is ignored and does
                                                ' not undo the upload.
                                                Try
                                                    Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "cersent" & vbCrLf)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If

                                        If lExportLicense AndAlso Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certdata", pr_dataTempCalDrive & ls_calibrationpercent & "certdata_" & pr_dataTempCalUpdate(0) & ".dat") Then
                                            lExportLicense = False
                                        Else
                                            If ls_servicepath > "" AndAlso lExportLicense Then
                                                Try
                                                    Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "datsent" & vbCrLf)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If

                                        If lExportLicense AndAlso Not RabInfo.SendLicenseFile(pr_tempLicenseId, "temp70pdf", pr_primaryCertificationFile) Then
                                            lExportLicense = False
                                        Else
                                            If ls_servicepath > "" AndAlso lExportLicense Then
                                                Try
                                                    Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "prysent" & vbCrLf)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If

                                        If lExportLicense AndAlso Not RabInfo.SendLicenseFile(pr_tempLicenseId, "liquidpdf", pr_dataTempCalAttached(0)) Then
                                            lExportLicense = False
                                        Else
                                            If ls_servicepath > "" AndAlso lExportLicense Then
                                                Try
                                                    Call System.IO.File.AppendAllText(ls_servicepath & "\" & pr_tempLicenseId & ".lic", "liqsent" & vbCrLf)
                                                Catch ex As Exception
                                                End Try
                                            End If
                                        End If
                                        ' The license is marked "Completato" only when all four
                                        ' uploads succeed.
                                        If lExportLicense Then
                                            Call RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Completato")
                                        End If
                                    End If
                                    ' Records the drive copy as the certificate file whether or
                                    ' not the upload ran.
                                    pr_dataTempCalCertFile = pr_dataTempCalDrive & ls_msg
                                    ' Only a full upload gives the short message. Otherwise,
                                    ' including every license id of 0 or below, the message asks
                                    ' the user to send ls_certpath manually. Both end with Action
                                    ' "CERTCALOK".
                                    If lExportLicense Then
                                        daqAlertMessage.SendingEmail = False
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = False
                                        daqAlertMessage.Message = "Certification PDF saved: " & pr_dataTempCalDrive & ls_msg
                                        daqAlertMessage.Action = "CERTCALOK"
                                        prs_showDialog(daqAlertMessage)
                                    Else
                                        daqAlertMessage.SendingEmail = False
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = False
                                        daqAlertMessage.Message = "Certification PDF saved: " & pr_dataTempCalDrive & ls_msg & vbCrLf & " Please, send " & ls_certpath & " to info@vendor.example."
                                        daqAlertMessage.Action = "CERTCALOK"
                                        prs_showDialog(daqAlertMessage)
                                    End If

                                Catch ex As Exception
                                    ' An exception from the export, the drive copies or the
                                    ' database save lands here. The error alert uses the same
                                    ' Action "CERTCALOK" as success.
                                    daqAlertMessage.SendingEmail = False
                                    daqAlertMessage.AlertEnabled = True
                                    daqAlertMessage.YesNo = False
                                    daqAlertMessage.OnlyWait = False
                                    daqAlertMessage.Message = "Saving error: " & ex.Message & vbCrLf & " Please, send the hidden file c:\programdata\elvizo\valdavo\daq.mdb to info@vendor.example, by wetransfer, to generate the report."
                                    daqAlertMessage.Action = "CERTCALOK"
                                    prs_showDialog(daqAlertMessage)
                                End Try

                            End If
                        End If
                        ' Every numeric point entry leaves the counter at -1, whichever branch
                        ' ran.
                        pr_primaryJoinPointCounter = -2
                        pr_primaryJoinPointCounter += 1
                    End If
                    Exit Sub
                ' Any other action edits the lvConfiguration item keyed by DataName. A missing key
                ' changes no item.
                Case Else
                    If Me.lvConfiguration.Items(daqPopUpValue.DataName) IsNot Nothing Then
                        Me.lvConfiguration.Items(daqPopUpValue.DataName).Text = daqPopUpValue.Value
                    End If
            End Select
        End If

        ' An empty value has already replaced the list item text above, but it is not saved here.
        If daqPopUpValue.Value > "" Then
            If daqPopUpValue.Action = "parameter" Then
                Call prf_saveParameter(daqPopUpValue.DataName, daqPopUpValue.Value)
            Else
                Call prf_saveConfiguration(daqPopUpValue.DataName, daqPopUpValue.Value)
            End If
        End If
    End Sub

#End Region

End Class
