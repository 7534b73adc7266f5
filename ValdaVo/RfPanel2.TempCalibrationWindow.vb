' Runs one step of a temperature calibration in the RfPanel2 form. It nudges the motor on dry
' models, picks a wait time from the primary thermometer type, then advances at most one phase of
' a state machine kept in form fields: first point, second point, join points, then measure join
' point. Each phase waits pr_waittime seconds after its start time, then either prompts for a
' value in manual mode or takes primary readings until a run of them stays within 0.05 degrees,
' and then moves the device setpoint, records values, or both. Points are saved through pr_dbFunc
' and mirrored line by line into a certdata file, and the last join point exports, copies and
' uploads the certificate. The method ends by refreshing the popup's temperature, setpoint, speed
' and stability fields, and the stability flag it sets there is what the automatic checks near the
' top read on the next call.
Imports Telerik.WinControls.Data
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations

Imports System.IO
Imports System.IO.Ports

Imports DA.BaseClass
Imports DA.BaseObjects
Imports DA.Tools
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports DA.Devices.Controls
Imports DA.Graphics
Imports makSharedFunctions

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Each call does a bounded amount of work and keeps all progress in form fields, so the
    ''' calibration moves forward only across successive calls. pDeviceModel chooses whether the
    ''' motor is nudged and which popup fields are filled at the end.
    ''' </summary>
    Private Sub SetTempCalibrationWindow(ByVal pDeviceModel As String)
        Dim iDBPath As String
        Dim strSample As String
        Dim daqTermPrimary As TemperaturePoint
        Dim objWorking As Object
        Dim decWork As Decimal

        Dim dbUpdate As Integer
        Dim datProc As DateTime

        Dim blnDone As Boolean
        Dim servicefile, filename, filepath, filedir As String
        Dim blnSend As Boolean
        Dim resMessage As String

        ' Every certdata file path below is built as pr_dataTempCalDrive & dirdata & name, so the
        ' files go into the KeyData subfolder when it exists and into the drive root otherwise.
        Dim dirdata As String = ""
        If IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
            dirdata = "KeyData\"
        End If

        strSample = ""
        ' On the two dry models, "START&MOT" is re-sent at most once every 3 seconds, timed from
        ' pr_lastStartLav, so frequent calls do not flood the device.
        If pDeviceModel = "DRY" Or pDeviceModel = "iDRY" Then
            If DateDiff(DateInterval.Second, pr_lastStartLav, Now) >= 3 Then
                pr_lastStartLav = Now
                pr_daqDevice.Write("START&MOT")
            End If
        End If

        ' The wait is recomputed here only while it is zero or negative; once set, the phase
        ' branches below refresh it after each primary reading.
        If pr_waittime <= 0 Then
            daqTermPrimary = prf_getPrimaryTemperature(strSample)
            If Not daqTermPrimary Is Nothing Then
                ' TermType is compared as text, so any type that sorts at or after "2" gets a
                ' 5-second wait and every other type, or a missing thermometer, gets
                ' CO_MAX_RX_STATUS.
                If daqTermPrimary.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            Else
                pr_waittime = CO_MAX_RX_STATUS
            End If
        End If

        ' In automatic mode, after the first point is recorded and while the sample is not yet
        ' stable, the calibration is marked started only when the device setpoint reads exactly
        ' 10.0, which is the target used by the second point below.
        If Not daqPopUpTemperatureCalibration.CalibrationStarted And daqPopUpTemperatureCalibration.AutomaticCalibration And pr_primaryFirstPointSet And Not daqPopUpTemperatureCalibration.SampleStability Then
            decWork = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
            If decWork = 10.0 Then
                daqPopUpTemperatureCalibration.CalibrationStarted = True
            End If
        End If

        ' The certification runs once: the flag is cleared first, and it fires only after more
        ' than 8 seconds have passed since pr_primarySecondPointEnd with the sample stable.
        If daqPopUpTemperatureCalibration.AutomaticCalibration And pr_primaryCertificationToSet And DateDiff(DateInterval.Second, pr_primarySecondPointEnd, Now) > 8 And daqPopUpTemperatureCalibration.SampleStability Then
            'primary calibration
            pr_primaryCertificationToSet = False
            ' A shared calibration waits for certification instead of starting it directly.
            If daqPopUpTemperatureCalibration.SharedCalibration Then
                daqPopUpTemperatureCalibration.WaitCertification()
            Else
                daqPopUpTemperatureCalibration.StartCertification()
            End If
        End If

        ' Manual mode overrides the wait with 2 seconds on every call, and the manual branches
        ' below exit before they could recompute it.
        If pr_primaryManual Then
            pr_waittime = 2
        End If

        ' The phases are an ElseIf chain, so one call handles only the earliest phase whose
        ' counter is non-negative, whose Set flag is false and whose start time is at least
        ' pr_waittime seconds old. A counter of -1 or less parks a phase.
        If pr_primaryFirstPointCounter >= 0 And Not pr_primaryFirstPointSet And DateDiff(DateInterval.Second, pr_primaryFirstPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then
                ' The input popup is raised only when it is hidden and at least 60 seconds have
                ' passed since pr_lastManualValueTime, so it is not reopened while the operator is
                ' typing.
                If daqPopUpValue.Visible = False And DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    ' Each manual phase sets its own Action tag ("tempfirst", "tempsecond",
                    ' "temppoint") on the shared input popup.
                    daqPopUpValue.Action = "tempfirst"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                ' Leaving here also skips the popup refresh at the end of the method for this
                ' call.
                Exit Sub
            End If

            ' The primary reading is used below only when strSample is still empty after this call
            ' and the thermometer reports a readable, valid and stable sample.
            daqTermPrimary = prf_getPrimaryTemperature(strSample)
            If Not daqTermPrimary Is Nothing Then
                If daqTermPrimary.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            End If

            If strSample = "" AndAlso Not daqTermPrimary Is Nothing AndAlso Not daqTermPrimary.UnreadableSample AndAlso daqTermPrimary.ValidSample AndAlso daqTermPrimary.StableSample Then
                'SET SAMPLE TEMPERATURE
                If pr_primaryFirstPointCounter = 0 Then
                    ' On the first stable reading, a primary more than 4 degrees from 0 makes the
                    ' setpoint shift by that error. Within 4 degrees, the reading becomes the
                    ' reference for the stability run.
                    pr_primaryFirstPointRead = daqTermPrimary.Temperature
                    If Math.Abs(daqTermPrimary.Temperature) > 4 Then
                        decWork = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                        ' Example: with the setpoint at 2 and the primary reading 6.5, the new
                        ' setpoint is 2 - 6.5 = -4.5, which is then stored on the device and sent
                        ' with "SET&TMP".
                        decWork -= daqTermPrimary.Temperature
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", decWork, True)
                        pr_daqDevice.Write("SET&TMP")
                        ' After a setpoint change the start time is reset and the counter ends at
                        ' -1 after the increment below, which parks this phase.
                        pr_primaryFirstPointStart = Now
                        pr_primaryFirstPointCounter = -2
                    End If
                ElseIf pr_primaryFirstPointCounter < 5 Then
                    ' Each later reading must stay within ±0.05 of the reference. On drift the
                    ' reading becomes the new reference and the counter resets to 0, which the
                    ' increment turns into 1, so the 4-degree check is not repeated.
                    If pr_primaryFirstPointRead < daqTermPrimary.Temperature - 0.05 OrElse pr_primaryFirstPointRead > daqTermPrimary.Temperature + 0.05 Then
                        pr_primaryFirstPointRead = daqTermPrimary.Temperature
                        pr_primaryFirstPointCounter = 0
                    End If
                Else
                    ' The counter reaches 5 only after readings at counts 0 to 4 all pass, so this
                    ' capture is the sixth stable reading in a row. It stores the primary, sample
                    ' and bath values and the time for the later certificate save.
                    pr_primaryFirstPointRead = daqTermPrimary.Temperature
                    pr_sampleFirstPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                    pr_bathFirstPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE", False)
                    pr_timeFirstPoint = Now
                    daqPopUpTemperatureCalibration.AutoFirstPoint = daqTermPrimary.Temperature
                    ' -2 plus the increment below leaves -1, and with pr_primaryFirstPointSet now
                    ' true the ElseIf chain moves on to the second point.
                    pr_primaryFirstPointCounter = -2
                    pr_primaryFirstPointSet = True
                End If
                ' Runs after every accepted reading, including the reset paths, which is why
                ' resets use 0 and -2.
                pr_primaryFirstPointCounter += 1
            End If
        ElseIf pr_primarySecondPointCounter >= 0 And Not pr_primarySecondPointSet And DateDiff(DateInterval.Second, pr_primarySecondPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then

                ' Same manual prompt as the first point, tagged for the second point.
                If daqPopUpValue.Visible = False And DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "tempsecond"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                Exit Sub
            End If

            ' Reading and wait-time logic repeat the first-point steps.
            daqTermPrimary = prf_getPrimaryTemperature(strSample)
            If Not daqTermPrimary Is Nothing Then
                If daqTermPrimary.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            End If

            If strSample = "" AndAlso Not daqTermPrimary Is Nothing AndAlso Not daqTermPrimary.UnreadableSample AndAlso daqTermPrimary.ValidSample AndAlso daqTermPrimary.StableSample Then
                'SET SAMPLE TEMPERATURE
                If pr_primarySecondPointCounter = 0 Then
                    pr_primarySecondPointRead = daqTermPrimary.Temperature
                    ' The second point targets 10 degrees. Example: with the primary at 15.3, the
                    ' error is 5.3, which exceeds 4, so the setpoint drops by 5.3 and the phase
                    ' parks with counter -1.
                    If Math.Abs(daqTermPrimary.Temperature - 10) > 4 Then
                        decWork = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                        decWork -= (daqTermPrimary.Temperature - 10)
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", decWork, True)
                        pr_daqDevice.Write("SET&TMP")
                        pr_primarySecondPointStart = Now
                        pr_primarySecondPointCounter = -2
                    End If
                ElseIf pr_primarySecondPointCounter < 5 Then
                    ' Same ±0.05 stability run as the first point, capturing on the sixth
                    ' consecutive stable reading.
                    If pr_primarySecondPointRead < daqTermPrimary.Temperature - 0.05 OrElse pr_primarySecondPointRead > daqTermPrimary.Temperature + 0.05 Then
                        pr_primarySecondPointRead = daqTermPrimary.Temperature
                        pr_primarySecondPointCounter = 0
                    End If
                Else
                    ' pr_primarySecondPointRead is not refreshed here, so the saved primary value
                    ' is the reference taken when the current stability run began.
                    pr_sampleSecondPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                    pr_bathSecondPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE", False)
                    pr_timeSecondPoint = Now
                    daqPopUpTemperatureCalibration.AutoSecondPoint = daqTermPrimary.Temperature
                    pr_primarySecondPointCounter = -2
                    pr_primarySecondPointSet = True

                    ' Arms the single re-measure allowance that the join-point branch checks and
                    ' clears.
                    pr_primaryJoinPointRetry = True

                    iDBPath = SharedFunctions.GetDBPath()

                    ' Configuration, calibration and certdata file are all written only when the
                    ' database opens; on failure this point is still marked set but nothing is
                    ' saved.
                    If pr_dbFunc.OpenDB(iDBPath, "", "", "", "") Then
                        ' Host and MAC are passed only when a HOST parameter exists with non-empty
                        ' text; otherwise both are saved empty and only the type, connection and
                        ' port are kept.
                        If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                            dbUpdate = pr_dbFunc.SaveConfiguration(pr_daqDevice,
                                                                   pr_daqDevice.GetParameter("DEVICETYPE", False),
                                                                   pr_daqDevice.GetParameter("DEVICECONNECTION", False),
                                                                   pr_daqDevice.GetParameter("HOST", False),
                                                                   pr_daqDevice.GetParameter("PORT", False),
                                                                   pr_daqDevice.GetParameter("MAC", False))
                        Else
                            dbUpdate = pr_dbFunc.SaveConfiguration(pr_daqDevice,
                                                                   pr_daqDevice.GetParameter("DEVICETYPE", False),
                                                                   pr_daqDevice.GetParameter("DEVICECONNECTION", False),
                                                                   "",
                                                                   pr_daqDevice.GetParameter("PORT", False),
                                                                   "")
                        End If

                        ' The source text keeps line breaks as "^" in memory; the database gets
                        ' real line breaks while the certdata file below keeps the "^" form.
                        pr_dbFunc.SaveTemperatureCalibration(pr_dataTempCalUpdate(0),
                                                             pr_dataTempCalSource(4).Replace("^", vbCrLf),
                                                             pr_dataTempCalCustomer,
                                                             pr_dataTempCalAddress,
                                                             pr_dataTempCalTechnician,
                                                             pr_dataTempCalRoomTemperature,
                                                             daqPopUpTemperatureCalibration.CalibrationType,
                                                             pr_bathFirstPointRead,
                                                             pr_sampleFirstPointRead,
                                                             pr_primaryFirstPointRead,
                                                             pr_timeFirstPoint,
                                                             pr_bathSecondPointRead,
                                                             pr_sampleSecondPointRead,
                                                             pr_primarySecondPointRead,
                                                             pr_timeSecondPoint,
                                                             dbUpdate,
                                                             pr_primaryCertificationMessage)
                        pr_dbFunc.CloseDB()
                        ' WriteAllText starts a fresh certdata file named after the update id, so
                        ' a rerun with the same id overwrites the earlier one. The appends that
                        ' follow write one field per line in the same order as the database
                        ' arguments, which later readers of the file depend on.
                        IO.File.WriteAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalSource(4) & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalCustomer & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAddress & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalTechnician & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalRoomTemperature & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqPopUpTemperatureCalibration.CalibrationType & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathFirstPointRead & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleFirstPointRead & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryFirstPointRead & vbCrLf)
                        ' Times use the fixed yyyy-MM-dd HH:mm:ss pattern so the file text does
                        ' not depend on the machine's culture.
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeFirstPoint, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathSecondPointRead & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleSecondPointRead & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primarySecondPointRead & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeSecondPoint, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                        ' Line breaks in the certification message become "^" so the message
                        ' occupies exactly one line of the file.
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryCertificationMessage.Replace(vbCrLf, "^") & vbCrLf)

                    End If
                End If
                ' Same increment rule as the first point: -2 becomes -1 after a capture.
                pr_primarySecondPointCounter += 1
            End If
        ElseIf pr_primaryJoinPointCounter >= 0 And Not pr_primaryJoinPointSet And DateDiff(DateInterval.Second, pr_primaryJoinPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then

                ' Same manual prompt again, tagged for a join point.
                If daqPopUpValue.Visible = False And DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "temppoint"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                Exit Sub
            End If

            daqTermPrimary = prf_getPrimaryTemperature(strSample)
            If Not daqTermPrimary Is Nothing Then
                If daqTermPrimary.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            End If

            ' Join points need a shorter run: a reference at count 0, one in-band check at count
            ' 1, and capture at count 2, so three stable readings in a row.
            If strSample = "" AndAlso Not daqTermPrimary Is Nothing AndAlso Not daqTermPrimary.UnreadableSample AndAlso daqTermPrimary.ValidSample AndAlso daqTermPrimary.StableSample Then
                'SET SAMPLE TEMPERATURE
                If pr_primaryJoinPointCounter = 0 Then
                    pr_primaryJoinPointRead = daqTermPrimary.Temperature
                ElseIf pr_primaryJoinPointCounter < 2 Then
                    If pr_primaryJoinPointRead < daqTermPrimary.Temperature - 0.05 OrElse pr_primaryJoinPointRead > daqTermPrimary.Temperature + 0.05 Then
                        pr_primaryJoinPointRead = daqTermPrimary.Temperature
                        pr_primaryJoinPointCounter = 0
                    End If
                Else
                    ' The point is marked set before saving, so a database failure does not cause
                    ' a re-measure from this branch.
                    pr_primaryJoinPointSet = True
                    ' decWork holds the current setpoint; it is saved with the point and is the
                    ' starting value for the step-down below.
                    decWork = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)

                    iDBPath = SharedFunctions.GetDBPath()

                    ' One timestamp is taken so the database row and the file line match.
                    datProc = Now
                    If pr_dbFunc.OpenDB(iDBPath, "", "", "", "") Then
                        ' The fixed 0.1, 0.1, 0, 0 and 1 arguments are written to the file in the
                        ' same order below.
                        pr_dbFunc.SaveTemperatureCertifiedPoint(pr_dataTempCalUpdate(0),
                                                                datProc,
                                                                decWork,
                                                                pr_daqDevice.GetParameter("BATHTEMPERATURE", False),
                                                                pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False),
                                                                daqTermPrimary.Temperature,
                                                                0.1, 0.1, daqTermPrimary.Incertezza,
                                                                0, 0, 1)
                        pr_dbFunc.CloseDB()

                        ' Each certified point adds 11 lines to the certdata file, the last being
                        ' True where the database got 1; as with the second point, nothing is
                        ' written if the database fails to open.
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(datProc, "yyyy-MM-dd HH:mm:ss") & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", decWork & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("BATHTEMPERATURE", False) & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqTermPrimary.Temperature & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqTermPrimary.Incertezza & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbCrLf)
                        IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", True & vbCrLf)
                    End If

                    ' For sample or "both" calibrations, a device sample reading 0.15 degrees or
                    ' more from the primary uses the single allowance: the join timer restarts and
                    ' the flag clears, and the setpoint is not stepped this time.
                    If pr_primaryJoinPointRetry AndAlso (daqPopUpTemperatureCalibration.CalibrationType = "both" OrElse daqPopUpTemperatureCalibration.CalibrationType = "sampl") AndAlso Math.Abs(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) - daqTermPrimary.Temperature) >= 0.15 Then
                        pr_primaryJoinPointStart = Now
                        pr_primaryJoinPointRetry = False
                    Else

                        ' The same allowance applies to bath calibrations, compared against the
                        ' device bath temperature.
                        If pr_primaryJoinPointRetry AndAlso daqPopUpTemperatureCalibration.CalibrationType = "bath" AndAlso Math.Abs(pr_daqDevice.GetParameter("BATHTEMPERATURE", False) - daqTermPrimary.Temperature) >= 0.15 Then
                            pr_primaryJoinPointStart = Now
                            pr_primaryJoinPointRetry = False
                        Else

                            ' Re-arms the allowance for the next join point once this one is
                            ' accepted or the allowance is spent.
                            pr_primaryJoinPointRetry = True

                            ' While the setpoint is above zero, it steps down 1 degree at a time,
                            ' and each step is sent to the device. It stops at a ticked CertPoint
                            ' value or at any value not listed in the Select. Because 5 is not
                            ' listed, 5 and 0 are always check points. A non-integer setpoint such
                            ' as 10.3 is rounded first and steps to 9. Starting from 10 with only
                            ' CertPoint7 and CertPoint3 ticked, the later points are 7, 5, 3 and
                            ' 0.
                            If decWork > 0.0 Then
                                ' blnDone stays true only while the new setpoint is a listed value
                                ' whose CertPoint box is unticked.
                                blnDone = True
                                Do While blnDone

                                    ' Math.Round on a Decimal rounds halves to even, so 9.5 gives
                                    ' 10 and steps to 9, while 8.5 gives 8 and steps to 7; a
                                    ' setpoint of 0.4 rounds to 0 and steps to -1, which the Case
                                    ' Else stops on.
                                    decWork = Math.Round(decWork) - 1
                                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", decWork, True)
                                    pr_daqDevice.Write("SET&TMP")

                                    Select Case decWork
                                        Case 9
                                            If daqPopUpTemperatureCalibration.CertPoint9 Then
                                                blnDone = False
                                            End If
                                        Case 8
                                            If daqPopUpTemperatureCalibration.CertPoint8 Then
                                                blnDone = False
                                            End If
                                        Case 7
                                            If daqPopUpTemperatureCalibration.CertPoint7 Then
                                                blnDone = False
                                            End If
                                        Case 6
                                            If daqPopUpTemperatureCalibration.CertPoint6 Then
                                                blnDone = False
                                            End If
                                        Case 4
                                            If daqPopUpTemperatureCalibration.CertPoint4 Then
                                                blnDone = False
                                            End If
                                        Case 3
                                            If daqPopUpTemperatureCalibration.CertPoint3 Then
                                                blnDone = False
                                            End If
                                        Case 2
                                            If daqPopUpTemperatureCalibration.CertPoint2 Then
                                                blnDone = False
                                            End If
                                        Case 1
                                            If daqPopUpTemperatureCalibration.CertPoint1 Then
                                                blnDone = False
                                            End If
                                        Case Else
                                            blnDone = False
                                    End Select
                                Loop
                            Else
                                ' A setpoint of zero or below ends the point sequence. The
                                ' calibration popup closes and a wait-only alert stays up while
                                ' the certificate is exported and distributed.
                                prs_hideDialog(daqPopUpTemperatureCalibration)

                                daqAlertMessage.AlertEnabled = True
                                daqAlertMessage.YesNo = False
                                daqAlertMessage.OnlyWait = True
                                daqAlertMessage.Message = "Saving certification"
                                daqAlertMessage.Action = ""
                                prs_showDialog(daqAlertMessage)

                                ' filename is passed to GetServicePath and is later used as a
                                ' folder for newcert.dat.
                                filename = ""
                                blnSend = False
                                resMessage = ""
                                Try
                                    ' CertificationExport returns the exported file path and fills
                                    ' resMessage, which is then used as the certificate's file
                                    ' name for every copy below.
                                    filepath = mdiCheckstab.CertificationExport(pr_dataTempCalUpdate(0), pr_adminUser.Password, resMessage)
                                    Try
                                        ' The service folder copy is best effort: an empty service
                                        ' path or any error here only sets servicefile to the
                                        ' drive copy's name, which the final alert shows.
                                        servicefile = GetServicePath(filename)
                                        filedir = servicefile
                                        If servicefile > "" Then
                                            servicefile = servicefile & "\" & resMessage
                                            File.Copy(filepath, servicefile, True)

                                            ' A negative license id is moved down until no
                                            ' <id>.lic file exists in the service folder (or its
                                            ' CertData subfolder), which gives this certificate an
                                            ' id not used by an earlier run.
                                            If pr_tempLicenseId < 0 Then

                                                If IO.Directory.Exists(filedir & "\CertData") Then
                                                    filedir = filedir & "\CertData"
                                                End If

                                                Do While File.Exists(filedir & "\" & pr_tempLicenseId & ".lic")
                                                    pr_tempLicenseId = pr_tempLicenseId - 1
                                                Loop

                                            End If

                                            File.AppendAllText(filename & "\newcert.dat", pr_dataTempCalCustomer & vbCrLf)
                                            File.AppendAllText(filename & "\newcert.dat", pr_tempLicenseId & vbCrLf)

                                        Else
                                            servicefile = pr_dataTempCalDrive & resMessage
                                        End If
                                    Catch ex As Exception
                                        servicefile = pr_dataTempCalDrive & resMessage
                                    End Try
                                    ' The drive copy and the fixed-name primary certificate copy
                                    ' sit in the outer Try, so a failure here goes straight to the
                                    ' "Saving error" alert.
                                    File.Copy(filepath, pr_dataTempCalDrive & resMessage, True)
                                    File.Copy(pr_primaryCertificationFile, pr_dataTempCalDrive & "termometercertification.pdf", True)

                                    ' The certification record is saved only if the database
                                    ' opens, but the certdata lines below are appended either way.
                                    If pr_dbFunc.OpenDB(iDBPath, "", "", "", "") Then
                                        pr_dbFunc.SaveTemperatureCertification(pr_dataTempCalUpdate(0), pr_primaryCertificationFile, pr_dataTempCalAttached(0), filepath)
                                        pr_dbFunc.CloseDB()
                                    End If

                                    ' These two lines are appended before the certdata file is
                                    ' copied to the service folder below, so the copy includes
                                    ' them.
                                    IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAttached(1) & vbCrLf)
                                    IO.File.AppendAllText(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", filepath & vbCrLf)

                                    Try
                                        ' Writes an info file, copies the data and both PDFs, and
                                        ' writes a .lic manifest listing the file names. Any
                                        ' failure clears filedir, which stops the "sent" markers
                                        ' from being written later.
                                        filedir = GetServicePath(filename)
                                        If filedir > "" Then

                                            If IO.Directory.Exists(filedir & "\CertData") Then
                                                filedir = filedir & "\CertData"
                                            End If

                                            File.AppendAllText(filedir & "\info_" & pr_tempLicenseId & ".dat", pr_daqDevice.GetParameter("SERIAL", False) + vbCrLf)
                                            File.AppendAllText(filedir & "\info_" & pr_tempLicenseId & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                                            File.AppendAllText(filedir & "\info_" & pr_tempLicenseId & ".dat", Format(Today, "yyyy-MM-dd") & vbCrLf)
                                            File.Copy(pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", filedir & "\certdata_" & pr_dataTempCalUpdate(0) & ".dat", True)
                                            ' These two copies do not overwrite, so an existing
                                            ' PDF with the same id throws; the Catch then clears
                                            ' filedir and the manifest lines after it are not
                                            ' written.
                                            File.Copy(pr_primaryCertificationFile, filedir & "\primarycert_" & pr_tempLicenseId & ".pdf")
                                            File.Copy(pr_dataTempCalAttached(0), filedir & "\liquidcert_" & pr_tempLicenseId & ".pdf")
                                            File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", resMessage & vbCrLf)
                                            File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "certdata_" & pr_dataTempCalUpdate(0) & ".dat" & vbCrLf)
                                            File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "primarycert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                                            File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "liquidcert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                                        End If
                                    Catch ex As Exception
                                        filedir = ""
                                    End Try

                                    ' Upload happens only for a positive license id; zero or
                                    ' negative ids leave blnSend false, so the final alert asks
                                    ' for the file to be sent by hand.
                                    If pr_tempLicenseId > 0 Then
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = True
                                        daqAlertMessage.SendingEmail = True
                                        daqAlertMessage.Message = "Sending certification to ElviZo server"
                                        daqAlertMessage.Action = ""
                                        prs_showDialog(daqAlertMessage)

                                        blnSend = True

                                        If blnSend Then
                                            ' Four uploads run in a fixed order: certificate PDF,
                                            ' certdata file, primary certificate, attached PDF.
                                            ' The first failure stops the rest. After each
                                            ' success, a marker is appended to the manifest when
                                            ' filedir is set; errors writing the marker are
                                            ' ignored.
                                            If Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certpdf", pr_dataTempCalDrive & resMessage) Then
                                                blnSend = False
                                            Else
                                                If filedir > "" AndAlso blnSend Then
                                                    Try
                                                        File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "cersent" + vbCrLf)
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If

                                        If blnSend Then
                                            If Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certdata", pr_dataTempCalDrive & dirdata & "certdata_" & pr_dataTempCalUpdate(0) & ".dat") Then
                                                blnSend = False
                                            Else
                                                If filedir > "" AndAlso blnSend Then
                                                    Try
                                                        File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "datsent" + vbCrLf)
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If

                                        If blnSend Then
                                            If Not RabInfo.SendLicenseFile(pr_tempLicenseId, "temp70pdf", pr_primaryCertificationFile) Then
                                                blnSend = False
                                            Else
                                                If filedir > "" AndAlso blnSend Then
                                                    Try
                                                        File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "prysent" + vbCrLf)
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If

                                        If blnSend Then
                                            If Not RabInfo.SendLicenseFile(pr_tempLicenseId, "liquidpdf", pr_dataTempCalAttached(0)) Then
                                                blnSend = False
                                            Else
                                                If filedir > "" AndAlso blnSend Then
                                                    Try
                                                        File.AppendAllText(filedir & "\" & pr_tempLicenseId & ".lic", "liqsent" + vbCrLf)
                                                    Catch ex As Exception

                                                    End Try
                                                End If
                                            End If
                                        End If

                                        ' The license status changes only after all four uploads
                                        ' succeed.
                                        If blnSend Then
                                            RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Completato")
                                        End If

                                    End If

                                    ' The drive copy path is recorded whether or not the upload
                                    ' ran.
                                    pr_dataTempCalCertFile = pr_dataTempCalDrive & resMessage

                                    ' Both outcomes show a closable alert with Action "CERTCALOK".
                                    ' The failure text names servicefile, which is either the
                                    ' service folder copy or the drive copy.
                                    If blnSend Then
                                        daqAlertMessage.SendingEmail = False
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = False
                                        daqAlertMessage.Message = "Certification PDF saved: " & pr_dataTempCalDrive & resMessage
                                        daqAlertMessage.Action = "CERTCALOK"
                                        prs_showDialog(daqAlertMessage)
                                    Else
                                        daqAlertMessage.SendingEmail = False
                                        daqAlertMessage.AlertEnabled = True
                                        daqAlertMessage.YesNo = False
                                        daqAlertMessage.OnlyWait = False
                                        daqAlertMessage.Message = "Certification PDF saved: " & pr_dataTempCalDrive & resMessage &
                                            ControlChars.CrLf & " Please, send " & servicefile & " to info@vendor.example."
                                        daqAlertMessage.Action = "CERTCALOK"
                                        prs_showDialog(daqAlertMessage)
                                    End If
                                Catch ex As Exception
                                    ' Any error from the export or the drive copies ends here; the
                                    ' service folder and upload steps have their own handlers.
                                    daqAlertMessage.SendingEmail = False
                                    daqAlertMessage.AlertEnabled = True
                                    daqAlertMessage.YesNo = False
                                    daqAlertMessage.OnlyWait = False
                                    daqAlertMessage.Message = "Saving error: " & ex.Message & ControlChars.CrLf & " Please, send the hidden file c:\programdata\elvizo\valdavo\daq.mdb to info@vendor.example, by wetransfer, to generate the report."
                                    daqAlertMessage.Action = "CERTCALOK"
                                    prs_showDialog(daqAlertMessage)
                                End Try
                            End If
                        End If
                    End If

                    ' Ends at -1 after the increment, parking the join phase whichever path was
                    ' taken above.
                    pr_primaryJoinPointCounter = -2
                End If
                pr_primaryJoinPointCounter += 1
            End If
        ElseIf pr_primaryMeasureJoinPointCounter >= 0 And Not pr_primaryMeasureJoinPointSet And DateDiff(DateInterval.Second, pr_primaryMeasureJoinPointStart, Now) >= pr_waittime Then

            ' The measure join phase has no manual prompt and uses the same three-reading
            ' stability run as the join points.
            daqTermPrimary = prf_getPrimaryTemperature(strSample)
            If Not daqTermPrimary Is Nothing Then
                If daqTermPrimary.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            End If

            If strSample = "" AndAlso Not daqTermPrimary Is Nothing AndAlso Not daqTermPrimary.UnreadableSample AndAlso daqTermPrimary.ValidSample AndAlso daqTermPrimary.StableSample Then
                'SET SAMPLE TEMPERATURE
                If pr_primaryMeasureJoinPointCounter = 0 Then
                    pr_primaryMeasureJoinPointRead = daqTermPrimary.Temperature
                ElseIf pr_primaryMeasureJoinPointCounter < 2 Then
                    If pr_primaryMeasureJoinPointRead < daqTermPrimary.Temperature - 0.05 OrElse pr_primaryMeasureJoinPointRead > daqTermPrimary.Temperature + 0.05 Then
                        pr_primaryMeasureJoinPointRead = daqTermPrimary.Temperature
                        pr_primaryMeasureJoinPointCounter = 0
                    End If
                Else
                    ' Parked here first so that either outcome below leaves the phase inactive.
                    pr_primaryMeasureJoinPointCounter = -2
                    decWork = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)

                    ' A setpoint of exactly 0 is raised to 20 and sent; any other setpoint closes
                    ' the calibration popup instead.
                    If decWork = 0.0 Then
                        decWork = 20.0
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", decWork, True)
                        pr_daqDevice.Write("SET&TMP")
                    Else
                        prs_hideDialog(daqPopUpTemperatureCalibration)
                        ' Leaving here skips the increment, so the counter stays at -2, and the
                        ' popup refresh below is also skipped.
                        Exit Sub
                    End If
                End If
                pr_primaryMeasureJoinPointCounter += 1
            End If
        End If

        ' From here every call that reaches this point refreshes the calibration popup's displayed
        ' values.
        daqPopUpTemperatureCalibration.SampleTemperature = rlSampleTemperature.Text

        ' This model shows no bath, and its speed field gets the fixed text "888"; the
        ' working-temperature field is not updated for it.
        If pDeviceModel = "Alfa 2012 WIS" Then
            daqPopUpTemperatureCalibration.BathEnabled = False
            daqPopUpTemperatureCalibration.Speed = "888"
        Else
            ' Only the two dry models enable the bath and working-temperature fields; other models
            ' keep whatever enable state the popup already has.
            If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                daqPopUpTemperatureCalibration.BathEnabled = True
                daqPopUpTemperatureCalibration.WorkingTempEnabled = True
            End If
            daqPopUpTemperatureCalibration.BathTemperature = rlBathTemperature.Text

            ' A missing setpoint shows "8888". Otherwise "##0.0" keeps one decimal and a leading
            ' zero, so 10 shows "10.0" and 0 shows "0.0".
            objWorking = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
            If objWorking Is Nothing Then
                daqPopUpTemperatureCalibration.WorkingTemperature = "8888"
            Else
                daqPopUpTemperatureCalibration.WorkingTemperature = Format(objWorking, "##0.0")
            End If

            objWorking = pr_daqDevice.GetParameter("BATHSPEED", False)
            If objWorking Is Nothing Then
                daqPopUpTemperatureCalibration.Speed = "888"
            Else
                ' Bath speed is shown times 10 with no decimals, so a stored 1.2 shows as "12"; a
                ' missing value shows "888".
                daqPopUpTemperatureCalibration.Speed = Format(objWorking * 10, "##0")
            End If
        End If
        ' A missing stability parameter counts as unstable. The result is what the automatic-start
        ' and certification checks at the top read on the next call.
        objWorking = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY", False)
        If objWorking Is Nothing Then
            daqPopUpTemperatureCalibration.SampleStability = False
        Else
            If objWorking Then
                daqPopUpTemperatureCalibration.SampleStability = True
            Else
                daqPopUpTemperatureCalibration.SampleStability = False
            End If
        End If

    End Sub

End Class
