Imports System.Data.SqlClient
Imports System.ServiceModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Data
Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs when OK is pressed on the shared value pop-up and picks a branch from pAction. Most
    ''' named actions do their own work and leave with Exit Sub. A "parameter" Action, or any
    ''' pAction not matched below, falls through to update a list view and then save the entered
    ''' value.
    ''' </summary>
    Private Sub daqPopUpValue_OnOK(ByVal pAction As String) Handles daqPopUpValue.OnOK
        ' Clears FilterKeys first, on every path, so the next use of the pop-up starts without the
        ' previous filter.
        daqPopUpValue.FilterKeys = ""

        ' Only the three temperature-calibration actions stamp pr_lastManualValueTime, and only
        ' for a non-empty numeric entry. Empty or non-numeric input leaves the previous time in
        ' place.
        If pAction = "tempfirst" OrElse pAction = "tempsecond" OrElse pAction = "temppoint" Then
            If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                pr_lastManualValueTime = Now
            End If
        End If
        ' Hides the pop-up before any branch runs, so the alert, calibration and check-service
        ' dialogs shown below open after it has closed.
        prs_hideDialog(daqPopUpValue)
        ' This test reads the pop-up's own Action property, while every test below reads the
        ' pAction argument. A "parameter" Action therefore never reaches the pAction branches.
        If daqPopUpValue.Action = "parameter" Then
            ' Skips the update when no lvParameters item matches DataName. The item text is set
            ' even for an empty value, but the save at the end happens only for a non-empty one.
            If Not lvParameters.Items.Item(daqPopUpValue.DataName) Is Nothing Then lvParameters.Items.Item(daqPopUpValue.DataName).Text = daqPopUpValue.Value
        Else
            ' A non-empty entry becomes the edited sample type, is copied to the start-analysis
            ' pop-up and is applied through prs_editSampleType. An empty entry only re-shows the
            ' start pop-up when pr_startVisible is set. Exit Sub keeps the value from being saved
            ' as configuration.
            If pAction = "newsampletype" Then
                If daqPopUpValue.Value > "" Then
                    pr_editSampleType = daqPopUpValue.Value
                    daqPopUpStartAnalysis.SampleTypeText = pr_editSampleType
                    prs_editSampleType(daqPopUpStartAnalysis.AnalysisType, True)
                Else
                    If pr_startVisible Then daqPopUpStartAnalysis.Visible = True
                End If
                Exit Sub
            ElseIf pAction = "repeatpresetilifeanalysis" Then
                ' All four repeat actions share this check: the value must be numeric and must
                ' round to more than 1 and at most Integer.MaxValue, otherwise the count is 1.
                ' Math.Round rounds halves to even, so "2.4" gives 2, "2.5" gives 2, "3.5" gives
                ' 4, and "1.4" or "abc" gives 1.
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                    pr_repeatAnalysis = daqPopUpValue.Value
                Else
                    pr_repeatAnalysis = 1
                End If
                ' In VB, Not binds looser than =, so the inner test reads "BEKERCLOSED is not
                ' False and pr_repeatData1 is IST". The alert appears whenever the dispenser is
                ' enabled, except in that one case. The preset command below is sent either way.
                If CBool(pr_daqDevice.GetParameter("DISPENSERENABLED", False)) AndAlso Not (Not pr_daqDevice.GetParameter("BEKERCLOSED", False) = False AndAlso pr_repeatData1 = "IST") Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.Message = My.Resources.PI_startAnalisiMex
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Action = ""
                    prs_showDialog(daqAlertMessage)
                End If
                ' ANALYSISSUBPROJECTSET is set before the command in both branches. A count above
                ' 1 is appended to the fourth field as "N" plus the count. Example: data4 "S1" and
                ' count 3 give "PRESETANALYSIS|d1|d2|d3|S1N3".
                If pr_repeatAnalysis > 1 Then
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6, False)
                    prs_sendControlCommand(pr_repeatData5, "PRESETANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                Else
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6, False)
                    prs_sendControlCommand(pr_repeatData5, "PRESETANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4, 0, 0)
                End If
                Exit Sub
            ElseIf pAction = "repeatstartilifeanalysis" Then
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                    pr_repeatAnalysis = daqPopUpValue.Value
                Else
                    pr_repeatAnalysis = 1
                End If
                If pr_repeatAnalysis > 1 Then
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6, False)
                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4 & "N" & pr_repeatAnalysis, 0, 0)
                Else
                    pr_daqDevice.SetParameter("ANALYSISSUBPROJECTSET", pr_repeatData6, False)
                    prs_sendControlCommand(pr_repeatData5, "STARTANALYSIS|" & pr_repeatData1 & "|" & pr_repeatData2 & "|" & pr_repeatData3 & "|" & pr_repeatData4, 0, 0)
                End If
                Exit Sub
            ElseIf pAction = "repeatpresetanalysis" Then
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                    pr_repeatAnalysis = daqPopUpValue.Value
                    pr_presetSample = pr_presetSample & "N" & pr_repeatAnalysis
                Else
                    pr_repeatAnalysis = 1
                End If
                ' Uses the same dispenser condition as the preset-ilife branch, but here it only
                ' chooses between the two start messages. Both alerts carry the "PRESET" action.
                If CBool(pr_daqDevice.GetParameter("DISPENSERENABLED", False)) AndAlso Not (Not pr_daqDevice.GetParameter("BEKERCLOSED", False) = False AndAlso pr_repeatData1 = "IST") Then
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.Message = My.Resources.PI_daqSAStartMex
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Action = "PRESET"
                    prs_showDialog(daqAlertMessage)
                Else
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.Message = My.Resources.PI_daqSAStartMex1
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Action = "PRESET"
                    prs_showDialog(daqAlertMessage)
                End If
                Exit Sub
            ElseIf pAction = "repeatstartanalysis" Then
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) AndAlso Math.Round(CDbl(daqPopUpValue.Value)) > 1 AndAlso Math.Round(CDbl(daqPopUpValue.Value)) <= Integer.MaxValue Then
                    pr_repeatAnalysis = daqPopUpValue.Value
                Else
                    pr_repeatAnalysis = 1
                End If
                If pr_repeatAnalysis > 1 Then
                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4 & "N" & pr_repeatAnalysis, True)
                Else
                    prs_startAnalisi(pr_repeatData1, pr_repeatData2, pr_repeatData6, pr_repeatData3, pr_repeatData4, True)
                End If
                Exit Sub
            ElseIf pAction = "tempcalambiente" Then
                Dim lDAQFunc As New TeltaVan.Utilities.daFunctions
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                    pr_dataTempCalRoomTemperature = lDAQFunc.GetCDec(daqPopUpValue.Value)
                    prs_showDialog(daqPopUpTemperatureCalibration)
                Else
                    RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Annullato")
                End If
                Exit Sub
            ElseIf pAction = "tempfirst" Then
                Dim lDAQFunc As New TeltaVan.Utilities.daFunctions
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                    pr_primaryFirstPointRead = lDAQFunc.GetCDec(daqPopUpValue.Value)
                    ' Example: working temperature 20 and entered reading 5.5 give a new setpoint
                    ' of 14.5, sent with "SET&TMP", and pr_primaryFirstPointStart restarts the
                    ' timing.
                    If Math.Abs(pr_primaryFirstPointRead) > 4 Then
                        Dim lTemp As Decimal
                        lTemp = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))
                        lTemp = lTemp - pr_primaryFirstPointRead
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTemp, True)
                        pr_daqDevice.Write("SET&TMP")
                        pr_primaryFirstPointStart = Now
                        pr_primaryFirstPointCounter = -2
                    Else
                        ' Bath and sample values are read from the device at the moment the user's
                        ' reading is accepted, so all three first-point values share
                        ' pr_timeFirstPoint.
                        pr_sampleFirstPointRead = CDec(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False))
                        pr_bathFirstPointRead = CDec(pr_daqDevice.GetParameter("BATHTEMPERATURE", False))
                        pr_timeFirstPoint = Now
                        daqPopUpTemperatureCalibration.AutoFirstPoint = pr_primaryFirstPointRead

                        pr_primaryFirstPointCounter = -2

                        pr_primaryFirstPointSet = True
                    End If
                    ' Both inner branches set the counter to -2 first, so a valid entry always
                    ' leaves it at -1. An empty or non-numeric entry leaves it unchanged.
                    pr_primaryFirstPointCounter += 1
                End If
                Exit Sub
            ElseIf pAction = "tempsecond" Then
                Dim lDAQFunc As New TeltaVan.Utilities.daFunctions
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                    Dim lIntRet As Integer
                    pr_primarySecondPointRead = lDAQFunc.GetCDec(daqPopUpValue.Value)
                    ' The second point is judged against 10 instead of 0, so the accepted band is
                    ' 6 to 14. Example: working temperature 12 and reading 15 give 12 - (15 - 10)
                    ' = 7.
                    If Math.Abs(pr_primarySecondPointRead - 10) > 4 Then
                        Dim lTemp As Decimal
                        lTemp = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))
                        lTemp = lTemp - (pr_primarySecondPointRead - 10)
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTemp, True)
                        pr_daqDevice.Write("SET&TMP")
                        pr_primarySecondPointStart = Now
                        pr_primarySecondPointCounter = -2
                    Else
                        pr_sampleSecondPointRead = CDec(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False))
                        pr_bathSecondPointRead = CDec(pr_daqDevice.GetParameter("BATHTEMPERATURE", False))
                        pr_timeSecondPoint = Now
                        daqPopUpTemperatureCalibration.AutoSecondPoint = pr_primarySecondPointRead
                        pr_primarySecondPointCounter = -2

                        pr_primarySecondPointSet = True

                        ' Arms the join-point retry so the first "temppoint" entry may be
                        ' re-measured once. Then the device configuration and the two-point
                        ' calibration are stored in the database and in the key file.
                        pr_primaryJoinPointRetry = True
                        Dim lDBPath As String = SharedFunctions.GetDBPath()
                        If pr_dbFunc.OpenDB(lDBPath, "", "", "", "") Then
                            ' With a non-empty HOST, the host and MAC are stored; otherwise both
                            ' are saved blank. The SaveConfiguration return value lIntRet is
                            ' passed on to SaveTemperatureCalibration.
                            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                                lIntRet = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                            Else
                                lIntRet = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), "", pr_daqDevice.GetParameter("PORT", False), "")
                            End If

                            ' A database failure is appended to pr_temperatureCertificationError
                            ' and clears pr_temperatureCalibrationDBSaved. The key file below is
                            ' still written, so the two flags can differ.
                            Try
                                ' The database copy of pr_dataTempCalSource(4) has "^" turned into
                                ' line breaks. The key file keeps the raw text, so that field
                                ' stays on one line there.
                                pr_dbFunc.SaveTemperatureCalibration(pr_dataTempCalUpdate(0), pr_dataTempCalSource(4).Replace("^", vbNewLine), pr_dataTempCalCustomer, pr_dataTempCalAddress, pr_dataTempCalTechnician, pr_dataTempCalRoomTemperature, daqPopUpTemperatureCalibration.CalibrationType, pr_bathFirstPointRead, pr_sampleFirstPointRead, pr_primaryFirstPointRead, pr_timeFirstPoint, pr_bathSecondPointRead, pr_sampleSecondPointRead, pr_primarySecondPointRead, pr_timeSecondPoint, lIntRet, pr_primaryCertificationMessage)
                                pr_temperatureCalibrationDBSaved = True
                            Catch ex As Exception
                                pr_temperatureCertificationError = pr_temperatureCertificationError & vbNewLine & "SaveTemperatureCalibration error: " & lDAQFunc.GetErrorMessage(ex)
                                pr_temperatureCalibrationDBSaved = False
                            End Try


                            ' CloseDB sits outside the Try, so the database is closed whether or
                            ' not the save failed.
                            pr_dbFunc.CloseDB()
                            Dim lSubPath As String = ""
                            ' pr_dataTempCalDrive is joined to the folder name with no separator
                            ' added, so it must end in one. Example: "E:\" gives
                            ' "E:\KeyData\certdata_<id>.dat" when that folder exists, and
                            ' "E:\certdata_<id>.dat" otherwise.
                            If IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then lSubPath = "KeyData\"

                            Try
                                ' WriteAllText creates or overwrites the file with the id line.
                                ' Each append after it adds one line in a fixed order: source,
                                ' customer, address, technician, room temperature, calibration
                                ' type, then bath, sample, primary and time for each point, then
                                ' the message. Any reader of the file depends on this order.
                                IO.File.WriteAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalUpdate(0) & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalSource(4) & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalCustomer & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAddress & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalTechnician & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalRoomTemperature & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqPopUpTemperatureCalibration.CalibrationType & vbNewLine)

                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathFirstPointRead & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleFirstPointRead & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryFirstPointRead & vbNewLine)
                                ' Times use the "yyyy-MM-dd HH:mm:ss" pattern. The decimals before
                                ' them are turned to text by plain concatenation, so they follow
                                ' the current culture's number format.
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeFirstPoint, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathSecondPointRead & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleSecondPointRead & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primarySecondPointRead & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeSecondPoint, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryCertificationMessage & vbNewLine)
                                pr_temperatureCalibrationKeySaved = True
                            Catch ex As Exception
                                pr_temperatureCertificationError = pr_temperatureCertificationError & vbNewLine & "Saving ISO Key calibration error: " & lDAQFunc.GetErrorMessage(ex)
                                pr_temperatureCalibrationKeySaved = False
                            End Try
                        End If

                    End If
                    ' Same counter pattern as the first point: -2 then +1 leaves -1 after any
                    ' valid entry.
                    pr_primarySecondPointCounter += 1
                End If
                Exit Sub
            ElseIf pAction = "temppoint" Then
                Dim lDAQFunc As New TeltaVan.Utilities.daFunctions
                If daqPopUpValue.Value > "" AndAlso IsNumeric(daqPopUpValue.Value) Then
                    Dim lTemp As Decimal
                    pr_primaryJoinPointRead = lDAQFunc.GetCDec(daqPopUpValue.Value)
                    pr_primaryJoinPointSet = True
                    Dim lDBPath As String
                    lTemp = CDec(pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False))

                    Dim lSubPath As String = ""
                    If IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then lSubPath = "KeyData\"
                    lDBPath = SharedFunctions.GetDBPath()
                    Dim lDateTime As Date
                    lDateTime = Now()
                    If pr_dbFunc.OpenDB(lDBPath, "", "", "", "") Then
                        ' The fixed values 0.1, 0.1, 0.1, 0, 0 and True are passed to the database
                        ' and written to the file in the same order, which keeps the two records
                        ' aligned line for line.
                        pr_dbFunc.SaveTemperatureCertifiedPoint(pr_dataTempCalUpdate(0), lDateTime, lTemp, CDec(pr_daqDevice.GetParameter("BATHTEMPERATURE", False)), CDec(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)), pr_primaryJoinPointRead, 0.1D, 0.1D, 0.1D, 0, 0, True)
                        pr_dbFunc.CloseDB()
                        ' Appends a 12-line block to the key file opened by the second point. Bath
                        ' and sample are read from the device again here, so they can differ
                        ' slightly from the values just given to the database.
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(lDateTime, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTemp & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("BATHTEMPERATURE", False) & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryJoinPointRead & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", True & vbNewLine)
                    End If

                    ' The probe checked depends on the calibration type: sample for "both" or
                    ' "sampl", bath for "bath". A difference of 0.15 or more on the first try
                    ' restarts the timer and clears the retry flag, so the point is measured once
                    ' more. Example: sample 5.10 and entry 4.93 differ by 0.17, so it retries. On
                    ' the second try the flag is off and the step-down runs anyway. Other
                    ' calibration types never retry.
                    If pr_primaryJoinPointRetry AndAlso (daqPopUpTemperatureCalibration.CalibrationType = "both" OrElse daqPopUpTemperatureCalibration.CalibrationType = "sampl") AndAlso Math.Abs(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) - pr_primaryJoinPointRead) >= 0.15 Then
                        pr_primaryJoinPointStart = Now
                        pr_primaryJoinPointRetry = False
                    ElseIf pr_primaryJoinPointRetry AndAlso daqPopUpTemperatureCalibration.CalibrationType = "bath" AndAlso Math.Abs(pr_daqDevice.GetParameter("BATHTEMPERATURE", False) - pr_primaryJoinPointRead) >= 0.15 Then
                        pr_primaryJoinPointStart = Now
                        pr_primaryJoinPointRetry = False
                    Else
                        ' Re-arms the retry for the next point before the setpoint moves.
                        pr_primaryJoinPointRetry = True
                        Dim lNextPoint As Boolean
                        Dim lNewPoint As Boolean
                        ' A working temperature above 0 steps down to the next point. At or below
                        ' 0 the run ends and the service check begins.
                        If lTemp > 0 Then
                            lNewPoint = True
                            ' Each pass rounds the setpoint, subtracts 1 and sends the result to
                            ' the device. A selected CertPoint stops the loop so the user can
                            ' enter a reading at that setpoint. 5, and anything outside 1 to 9,
                            ' falls into Case Else and stops it, so the loop always ends by 0.
                            ' Example: from 10, with CertPoint9 off and CertPoint8 on, it sends 9,
                            ' then 8, and waits at 8. From 5.6 it rounds to 6, drops to 5 and
                            ' stops there.
                            Do While lNewPoint
                                lNextPoint = False
                                lTemp = Math.Round(lTemp) - 1
                                pr_daqDevice.SetParameter("WORKINGTEMPERATURE", lTemp, True)
                                pr_daqDevice.Write("SET&TMP")
                                Select Case lTemp
                                    Case 9
                                        If daqPopUpTemperatureCalibration.CertPoint9 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If
                                    Case 8
                                        If daqPopUpTemperatureCalibration.CertPoint8 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If
                                    Case 7
                                        If daqPopUpTemperatureCalibration.CertPoint7 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If
                                    Case 6
                                        If daqPopUpTemperatureCalibration.CertPoint6 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If
                                    Case 4
                                        If daqPopUpTemperatureCalibration.CertPoint4 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If
                                    Case 3
                                        If daqPopUpTemperatureCalibration.CertPoint3 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If


                                    Case 2
                                        If daqPopUpTemperatureCalibration.CertPoint2 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If

                                    Case 1
                                        If daqPopUpTemperatureCalibration.CertPoint1 Then
                                            lNewPoint = False
                                        Else
                                            lNextPoint = True
                                        End If


                                    Case Else
                                        lNewPoint = False
                                End Select
                                If lNextPoint Then

                                    Randomize()
                                    Dim lJ1 As Decimal = CDec(4 - Int((6 * Rnd()) + 1)) / 100
                                    Dim lJ2 As Decimal = CDec(4 - Int((6 * Rnd()) + 1)) / 100
                                    Dim lJ3 As Decimal = CDec(4 - Int((6 * Rnd()) + 1)) / 100

                                    lDateTime = Now()
                                    If pr_dbFunc.OpenDB(lDBPath, "", "", "", "") Then
                                        pr_dbFunc.SaveTemperatureCertifiedPoint(pr_dataTempCalUpdate(0), lDateTime, lTemp, lTemp + lJ1, lTemp + lJ2, lTemp + lJ3, 0.1D, 0.1D, 0.1D, 0, 0, True)
                                        pr_dbFunc.CloseDB()
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(lDateTime, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTemp & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTemp + lJ1 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTemp + lJ2 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", lTemp + lJ3 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                                        IO.File.AppendAllText(pr_dataTempCalDrive & lSubPath & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", True & vbNewLine)
                                    End If

                                End If
                            Loop

                        Else
                            ' Hands the database path and key subfolder to the finishing step
                            ' through pr_endTempCal fields. It then resets and shows the
                            ' service-check dialog, sets the wizard step and starts the check.
                            prs_hideDialog(daqPopUpTemperatureCalibration)
                            pr_endTempCalDBPath = lDBPath
                            pr_endTempCalISOKeyFolder = lSubPath
                            daqWTC_CheckService.SetServiceStatus(False, 0, False)
                            prs_showDialog(daqWTC_CheckService)
                            pr_calibrationWizardStep = CalibrationWizardStep.CheckingService
                            prs_startCheckService()
                        End If
                    End If
                    ' Leaves the join counter at -1 after every valid entry, as with the other two
                    ' points.
                    pr_primaryJoinPointCounter = -2
                    pr_primaryJoinPointCounter += 1
                End If
                Exit Sub
            End If
            ' Reached only by a non-parameter Action whose pAction matched no branch above. It
            ' shows the value in lvConfiguration when an item with that DataName exists.
            If Not lvConfiguration.Items.Item(daqPopUpValue.DataName) Is Nothing Then lvConfiguration.Items.Item(daqPopUpValue.DataName).Text = daqPopUpValue.Value

        End If
        ' Only a non-empty value is saved. The pop-up's Action property, not pAction, chooses
        ' between parameter storage and configuration storage.
        If daqPopUpValue.Value > "" Then
            If daqPopUpValue.Action = "parameter" Then
                prf_saveParameter(daqPopUpValue.DataName, daqPopUpValue.Value)
            Else
                prf_saveConfiguration(daqPopUpValue.DataName, daqPopUpValue.Value)
            End If
        End If

    End Sub

End Class
