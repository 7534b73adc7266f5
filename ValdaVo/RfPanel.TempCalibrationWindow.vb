' Runs a temperature calibration of the connected device, one step per call of
' SetTempCalibrationWindow, and then refreshes the calibration popup from the device parameters.
' Progress is kept in the form's pr_ fields and the popup's properties. Each phase (first point,
' second point, join points, measure join point) has its own counter, start time and Set flag. The
' If/ElseIf chain runs only the first phase whose counter is zero or more, whose Set flag is clear
' and whose wait has elapsed. A phase accepts a primary reading only after consecutive stable
' readings within 0.05 of a reference. It then writes the captured values to the database and to a
' certdata_ key file. When join-point stepping reaches zero or below, control passes to the
' service check wizard step.
Imports DA.Devices
Imports TeltaVan.Utilities
Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports DA.Devices.RadControls

Imports ValdaVo.SharedFunctions
Imports ValdaVo.SharedConstants
Imports DA.Devices.Controls
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls
Imports DA.Devices.DA_API_Functions
Imports DA.Devices.Interfaces

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
'----------------------------------------------------------------------------------------
Partial Public Class RfPanel : Inherits Telerik.WinControls.UI.RadForm

#Region " ISO Temperature calibration "
    ''' <summary>
    ''' Performs one step of the calibration state machine per call, so it must be called
    ''' repeatedly. pDeviceModel picks the extra START&amp;MOT command and which popup fields are
    ''' shown and enabled. The phases started here hand off to each other only through the shared
    ''' pr_ counters, start times and flags.
    ''' </summary>
    Private Sub SetTempCalibrationWindow(ByVal pDeviceModel As String)
        ' Used only to turn caught exceptions into text that is appended to
        ' pr_temperatureCertificationError.
        Dim tFunc As New TeltaVan.Utilities.daFunctions

        Dim tEndDBPath As String
        Dim tEndISOKeyFolder As String
        tEndISOKeyFolder = ""
        ' Key files go into a KeyData subfolder when one exists under pr_dataTempCalDrive,
        ' otherwise straight into that path. Paths are built by plain concatenation, so
        ' pr_dataTempCalDrive must already end with a separator.
        If IO.Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
            tEndISOKeyFolder = "KeyData\"
        End If

        ' Passed to prf_getPrimaryTemperature. A reading is accepted below only when this is still
        ' empty after that call.
        Dim tInstant As String
        tInstant = ""

        Dim tTemperaturePoint As TemperaturePoint
        Dim tParameter As Object
        Dim tTemperature As Decimal
        Dim tResult As Integer

        ' The command is throttled with pr_lastStartLav, so it is sent at most once every 3
        ' seconds however often this method is called.
        If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
            'Send another command bacause same device with LAV
            If DateDiff(DateInterval.Second, pr_lastStartLav, Now) >= 3 Then
                pr_lastStartLav = Now
                pr_daqDevice.Write("START&MOT")
            End If
        End If

        ' Sets the wait only when none is set yet. TermType is compared as text, so "3" gives a 5
        ' second wait and "1", or no reading at all, gives CO_MAX_RX_STATUS.
        If pr_waittime <= 0 Then
            tTemperaturePoint = prf_getPrimaryTemperature(tInstant)
            If Not tTemperaturePoint Is Nothing Then
                If tTemperaturePoint.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            Else
                pr_waittime = CO_MAX_RX_STATUS
            End If
        End If

        ' Marks automatic calibration as started once the first point is set and the device
        ' reports a working temperature of exactly 10. SampleStability here is the value stored at
        ' the end of the previous call.
        If Not daqPopUpTemperatureCalibration.CalibrationStarted AndAlso daqPopUpTemperatureCalibration.AutomaticCalibration AndAlso pr_primaryFirstPointSet AndAlso Not daqPopUpTemperatureCalibration.SampleStability Then
            tTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
            If tTemperature = 10 Then
                daqPopUpTemperatureCalibration.CalibrationStarted = True
            End If
        End If

        ' Certification runs once: the flag is cleared before the call. It needs more than 8
        ' seconds since pr_primarySecondPointEnd and a stable sample from the previous call's
        ' refresh. With SharedCalibration it waits rather than starting.
        If daqPopUpTemperatureCalibration.AutomaticCalibration AndAlso pr_primaryCertificationToSet AndAlso DateDiff(DateInterval.Second, pr_primarySecondPointEnd, Now) > 8 AndAlso daqPopUpTemperatureCalibration.SampleStability Then
            pr_primaryCertificationToSet = False
            If daqPopUpTemperatureCalibration.SharedCalibration Then
                daqPopUpTemperatureCalibration.WaitCertification()
            Else
                daqPopUpTemperatureCalibration.StartCertification()
            End If
        End If

        ' In manual mode the wait is forced to 2 seconds on every call, overriding whatever value
        ' was set just above.
        If pr_primaryManual Then
            pr_waittime = 2
        End If
        ' First-point phase. It runs while its counter is zero or more, the point is not set, and
        ' at least pr_waittime seconds have passed since pr_primaryFirstPointStart.
        If pr_primaryFirstPointCounter >= 0 AndAlso Not pr_primaryFirstPointSet AndAlso DateDiff(DateInterval.Second, pr_primaryFirstPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then
                ' Asks for a typed primary value only when the popup is closed and at least 60
                ' seconds have passed since pr_lastManualValueTime. The Return after it skips the
                ' popup refresh at the end of this method.
                If Not daqPopUpValue.Visible AndAlso DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "tempfirst"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                Return
            Else
                ' The wait is refreshed from each reading's TermType, so later steps use the
                ' current sensor's timing.
                tTemperaturePoint = prf_getPrimaryTemperature(tInstant)
                If Not tTemperaturePoint Is Nothing Then
                    If tTemperaturePoint.TermType >= "2" Then
                        pr_waittime = 5
                    Else
                        pr_waittime = CO_MAX_RX_STATUS
                    End If
                End If

                ' Unreadable, invalid, unstable or missing readings, or a filled tInstant, leave
                ' the counter unchanged, so the same step is retried on the next call.
                If tInstant = "" AndAlso Not tTemperaturePoint Is Nothing AndAlso Not tTemperaturePoint.UnreadableSample AndAlso tTemperaturePoint.ValidSample AndAlso tTemperaturePoint.StableSample Then
                    ' Counter 0 stores the reference reading. If it is more than 4 away from 0,
                    ' the working temperature is shifted by the reading and the phase stops: the
                    ' counter ends at -2 + 1 = -1. For example, working 0 and primary 5.2 send
                    ' -5.2. A reading of 2.3 instead keeps 2.3 as the reference, and the counter
                    ' becomes 1.
                    If pr_primaryFirstPointCounter = 0 Then
                        pr_primaryFirstPointRead = tTemperaturePoint.Temperature
                        If Math.Abs(tTemperaturePoint.Temperature) > 4 Then
                            tTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                            tTemperature -= tTemperaturePoint.Temperature
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", tTemperature, True)
                            pr_daqDevice.Write("SET&TMP")

                            pr_primaryFirstPointStart = Now
                            pr_primaryFirstPointCounter = -2
                        End If
                    ElseIf pr_primaryFirstPointCounter < 5 Then
                        If CDbl(pr_primaryFirstPointRead) < CDbl(tTemperaturePoint.Temperature) - 0.05 OrElse CDbl(pr_primaryFirstPointRead) > CDbl(tTemperaturePoint.Temperature) + 0.05 Then
                            pr_primaryFirstPointRead = tTemperaturePoint.Temperature
                            pr_primaryFirstPointCounter = 0
                        End If
                    Else
                        ' The sixth accepted reading is taken without a further check. Its primary
                        ' value, together with the device's sample and bath temperatures and the
                        ' time, become the first point. The counter is left at -1, and setting the
                        ' point lets the ElseIf chain move on to the second point.
                        pr_primaryFirstPointRead = tTemperaturePoint.Temperature
                        pr_sampleFirstPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                        pr_bathFirstPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE", False)
                        pr_timeFirstPoint = Now

                        daqPopUpTemperatureCalibration.AutoFirstPoint = tTemperaturePoint.Temperature
                        pr_primaryFirstPointCounter = -2
                        pr_primaryFirstPointSet = True
                    End If
                    pr_primaryFirstPointCounter += 1
                End If
            End If
        ElseIf pr_primarySecondPointCounter >= 0 AndAlso Not pr_primarySecondPointSet AndAlso DateDiff(DateInterval.Second, pr_primarySecondPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then
                If Not daqPopUpValue.Visible AndAlso DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "tempsecond"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                Return
            Else
                tTemperaturePoint = prf_getPrimaryTemperature(tInstant)
                If Not tTemperaturePoint Is Nothing Then
                    If tTemperaturePoint.TermType >= "2" Then
                        pr_waittime = 5
                    Else
                        pr_waittime = CO_MAX_RX_STATUS
                    End If
                End If

                ' Same acceptance rule as the first point.
                If tInstant = "" AndAlso Not tTemperaturePoint Is Nothing AndAlso Not tTemperaturePoint.UnreadableSample AndAlso tTemperaturePoint.ValidSample AndAlso tTemperaturePoint.StableSample Then
                    ' Same as the first point, but centred on 10. A reading of 15 is 5 away, so
                    ' the working temperature is lowered by 5 and the phase stops with its counter
                    ' at -1. A reading of 12 is only 2 away and is kept as the reference.
                    If pr_primarySecondPointCounter = 0 Then
                        pr_primarySecondPointRead = tTemperaturePoint.Temperature
                        If Math.Abs(tTemperaturePoint.Temperature - 10) > 4 Then
                            tTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                            tTemperature -= (tTemperaturePoint.Temperature - 10)
                            pr_daqDevice.SetParameter("WORKINGTEMPERATURE", tTemperature, True)
                            pr_daqDevice.Write("SET&TMP")

                            pr_primarySecondPointStart = Now
                            pr_primarySecondPointCounter = -2
                        End If
                    ElseIf pr_primarySecondPointCounter < 5 Then
                        If CDbl(pr_primarySecondPointRead) < CDbl(tTemperaturePoint.Temperature) - 0.05 OrElse CDbl(pr_primarySecondPointRead) > CDbl(tTemperaturePoint.Temperature) + 0.05 Then
                            pr_primarySecondPointRead = tTemperaturePoint.Temperature
                            pr_primarySecondPointCounter = 0
                        End If
                    Else
                        ' Unlike the first point, pr_primarySecondPointRead is not refreshed here.
                        ' It keeps the reference from the last reset, while AutoSecondPoint gets
                        ' the final reading.
                        pr_sampleSecondPointRead = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                        pr_bathSecondPointRead = pr_daqDevice.GetParameter("BATHTEMPERATURE", False)
                        pr_timeSecondPoint = Now

                        daqPopUpTemperatureCalibration.AutoSecondPoint = tTemperaturePoint.Temperature
                        pr_primarySecondPointCounter = -2
                        pr_primarySecondPointSet = True
                        ' Allows one retry at the first join point, used by the sample and bath
                        ' difference check further down.
                        pr_primaryJoinPointRetry = True

                        'Save into DB
                        tEndDBPath = GetDBPath()
                        ' If the database cannot be opened, neither the database nor the key file
                        ' is written, and the saved flags keep their previous values.
                        If pr_dbFunc.OpenDB(tEndDBPath, "", "", "", "") Then
                            ' A HOST parameter that exists and is non-empty (any non-empty string
                            ' compares greater than "") sends host and MAC. Otherwise both are
                            ' passed as empty strings. The result code is then stored with the
                            ' calibration record.
                            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                                tResult = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                            Else
                                tResult = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), "", pr_daqDevice.GetParameter("PORT", False), "")
                            End If

                            ' A failure is added to pr_temperatureCertificationError and recorded
                            ' in pr_temperatureCalibrationDBSaved instead of being thrown, so the
                            ' key file is still written.
                            Try
                                pr_dbFunc.SaveTemperatureCalibration(pr_dataTempCalUpdate(0), pr_dataTempCalSource(4).Replace("^", vbNewLine), pr_dataTempCalCustomer, pr_dataTempCalAddress, _
                                                          pr_dataTempCalTechnician, pr_dataTempCalRoomTemperature, daqPopUpTemperatureCalibration.CalibrationType, _
                                                          pr_bathFirstPointRead, pr_sampleFirstPointRead, pr_primaryFirstPointRead, pr_timeFirstPoint, _
                                                          pr_bathSecondPointRead, pr_sampleSecondPointRead, pr_primarySecondPointRead, pr_timeSecondPoint, _
                                                          tResult, pr_primaryCertificationMessage)
                                pr_temperatureCalibrationDBSaved = True
                            Catch ex As Exception
                                pr_temperatureCertificationError &= vbNewLine & "SaveTemperatureCalibration error: " & tFunc.GetErrorMessage(ex)
                                pr_temperatureCalibrationDBSaved = False
                            End Try
                            pr_dbFunc.CloseDB()

                            'Save file key
                            Try
                                ' WriteAllText creates or overwrites the file, and the appends
                                ' that follow add one value per line: 17 lines in all, in the same
                                ' order as the database call. Join points later append 11 more
                                ' lines each to this file.
                                System.IO.File.WriteAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalUpdate(0) & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalSource(4) & vbNewLine)

                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalCustomer & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAddress & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalTechnician & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalRoomTemperature & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", daqPopUpTemperatureCalibration.CalibrationType & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathFirstPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleFirstPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryFirstPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeFirstPoint, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_bathSecondPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_sampleSecondPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primarySecondPointRead & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(pr_timeSecondPoint, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                ' Line breaks in the message become "^" so that it takes exactly
                                ' one line. The source field, by contrast, is turned from "^" into
                                ' line breaks for the database only.
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_primaryCertificationMessage.Replace(vbNewLine, "^") & vbNewLine)

                                pr_temperatureCalibrationKeySaved = True
                            Catch ee As Exception
                                pr_temperatureCertificationError &= vbNewLine & "Saving ISO Key calibration error: " & tFunc.GetErrorMessage(ee)
                                pr_temperatureCalibrationKeySaved = False
                            End Try
                        End If
                    End If
                    pr_primarySecondPointCounter += 1
                End If
            End If
        ElseIf pr_primaryJoinPointCounter >= 0 AndAlso Not pr_primaryJoinPointSet AndAlso DateDiff(DateInterval.Second, pr_primaryJoinPointStart, Now) >= pr_waittime Then
            If pr_primaryManual Then
                If Not daqPopUpValue.Visible AndAlso DateDiff(DateInterval.Second, pr_lastManualValueTime, Now) >= 60 Then
                    daqPopUpValue.Value = ""
                    daqPopUpValue.Action = "temppoint"
                    daqPopUpValue.Title = "Insert the primary temperature"
                    prs_showDialog(daqPopUpValue)
                    daqPopUpValue.BringToFront()
                End If
                Return
            Else
                tTemperaturePoint = prf_getPrimaryTemperature(tInstant)
                If Not tTemperaturePoint Is Nothing Then
                    If tTemperaturePoint.TermType >= "2" Then
                        pr_waittime = 5
                    Else
                        pr_waittime = CO_MAX_RX_STATUS
                    End If
                End If

                ' Join points need only three readings: counter 0 sets the reference, counter 1
                ' must be within 0.05, and counter 2 is accepted.
                If tInstant = "" AndAlso Not tTemperaturePoint Is Nothing AndAlso Not tTemperaturePoint.UnreadableSample AndAlso tTemperaturePoint.ValidSample AndAlso tTemperaturePoint.StableSample Then
                    If pr_primaryJoinPointCounter = 0 Then
                        pr_primaryJoinPointRead = tTemperaturePoint.Temperature

                    ElseIf pr_primaryJoinPointCounter < 2 Then
                        If CDbl(pr_primaryJoinPointRead) < CDbl(tTemperaturePoint.Temperature) - 0.05 OrElse CDbl(pr_primaryJoinPointRead) > CDbl(tTemperaturePoint.Temperature) + 0.05 Then
                            pr_primaryJoinPointRead = tTemperaturePoint.Temperature
                            pr_primaryJoinPointCounter = 0
                        End If
                    Else
                        ' The working temperature read here is the value certified for this point,
                        ' before any step below changes it.
                        pr_primaryJoinPointSet = True

                        tTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)

                        'Save into DB
                        tEndDBPath = GetDBPath()
                        ' One timestamp is shared by the database record and the key file, so the
                        ' two agree.
                        Dim tJoinPointInstant As Date = Now
                        If pr_dbFunc.OpenDB(tEndDBPath, "", "", "", "") Then
                            Try
                                ' A failure is recorded in
                                ' pr_temperatureCertificationPointDBSavingError, and the key file
                                ' write and stepping still go ahead.
                                pr_dbFunc.SaveTemperatureCertifiedPoint(pr_dataTempCalUpdate(0), tJoinPointInstant, tTemperature, _
                                                                       pr_daqDevice.GetParameter("BATHTEMPERATURE", False), _
                                                                       pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False), tTemperaturePoint.Temperature, _
                                                                       0.1, 0.1, tTemperaturePoint.Incertezza, 0, 0, True)
                            Catch ex As Exception
                                pr_temperatureCertificationError &= vbNewLine & "SaveTemperatureCertifiedPoint " & CStr(tTemperature) & " error: " & tFunc.GetErrorMessage(ex)
                                pr_temperatureCertificationPointDBSavingError = True
                            End Try

                            pr_dbFunc.CloseDB()

                            'Save Key files
                            Try
                                ' Appends this point's 11 lines after the 17 written at the second
                                ' point, in the same order as the database call.
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", Format(tJoinPointInstant, "yyyy-MM-dd HH:mm:ss") & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", tTemperature & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("BATHTEMPERATURE", False) & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", tTemperaturePoint.Temperature & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0.1 & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", tTemperaturePoint.Incertezza & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", 0 & vbNewLine)
                                System.IO.File.AppendAllText(pr_dataTempCalDrive & tEndISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", True & vbNewLine)
                            Catch ex As Exception
                                pr_temperatureCertificationError &= vbNewLine & "Saving ISO Key point " & CStr(tTemperature) & " error: " & tFunc.GetErrorMessage(ex)
                                pr_temperatureCertificationPointKeySavingError = True

                            End Try

                        End If

                        ' With retry allowed, a sample or bath reading 0.15 or more from the
                        ' primary restarts the join-point start time and clears the retry flag
                        ' instead of stepping. For example, sample 10.20 against primary 10.00
                        ' differs by 0.20 and holds the step. Any other calibration type skips the
                        ' check.
                        If pr_primaryJoinPointRetry AndAlso (daqPopUpTemperatureCalibration.CalibrationType = "both" OrElse daqPopUpTemperatureCalibration.CalibrationType = "sampl") AndAlso Math.Abs(pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) - tTemperaturePoint.Temperature) >= 0.15 Then
                            pr_primaryJoinPointStart = Now
                            pr_primaryJoinPointRetry = False
                        ElseIf pr_primaryJoinPointRetry AndAlso daqPopUpTemperatureCalibration.CalibrationType = "bath" AndAlso Math.Abs(pr_daqDevice.GetParameter("BATHTEMPERATURE", False) - tTemperaturePoint.Temperature) >= 0.15 Then
                            pr_primaryJoinPointStart = Now
                            pr_primaryJoinPointRetry = False
                        Else
                            ' The point is accepted, so retry is allowed again for the next point.
                            pr_primaryJoinPointRetry = True
                            ' Each pass lowers the working temperature by one degree and sends it
                            ' to the device, stopping at the first lower value ticked as a
                            ' certification point. Intermediate values are sent as well. Any value
                            ' with no case, including 5 and 0, also ends the loop; a value with a
                            ' fraction is rounded first. For example, from 10 with only CertPoint8 and
                            ' CertPoint3 ticked, this sends 9, then stops at 8. The next point
                            ' from 8 sends 7 and 6, then stops at 5.
                            If tTemperature > 0 Then
                                Dim intercept As Boolean = True
                                Do While intercept
                                    tTemperature = Math.Round(tTemperature) - 1 'Can not be less than -1 (inf 0)
                                    pr_daqDevice.SetParameter("WORKINGTEMPERATURE", tTemperature, True)
                                    pr_daqDevice.Write("SET&TMP")
                                    Select Case tTemperature
                                        Case 9
                                            If daqPopUpTemperatureCalibration.CertPoint9 Then
                                                intercept = False
                                            End If

                                        Case 8
                                            If daqPopUpTemperatureCalibration.CertPoint8 Then
                                                intercept = False
                                            End If

                                        Case 7
                                            If daqPopUpTemperatureCalibration.CertPoint7 Then
                                                intercept = False
                                            End If

                                        Case 6
                                            If daqPopUpTemperatureCalibration.CertPoint6 Then
                                                intercept = False
                                            End If

                                        Case 4
                                            If daqPopUpTemperatureCalibration.CertPoint4 Then
                                                intercept = False
                                            End If

                                        Case 3
                                            If daqPopUpTemperatureCalibration.CertPoint3 Then
                                                intercept = False
                                            End If

                                        Case 2
                                            If daqPopUpTemperatureCalibration.CertPoint2 Then
                                                intercept = False
                                            End If

                                        Case 1
                                            If daqPopUpTemperatureCalibration.CertPoint1 Then
                                                intercept = False
                                            End If
                                        Case Else
                                            intercept = False
                                    End Select
                                Loop

                            Else
                                ' Keeps the database path and key folder for the service check
                                ' step, and shows its dialog reset to a blank status before the
                                ' check starts.
                                Me.prs_hideDialog(daqPopUpTemperatureCalibration)

                                pr_endTempCalDBPath = tEndDBPath
                                pr_endTempCalISOKeyFolder = tEndISOKeyFolder
                                daqWTC_CheckService.SetServiceStatus(False, 0, False)
                                prs_showDialog(daqWTC_CheckService)

                                pr_calibrationWizardStep = CalibrationWizardStep.CheckingService
                                prs_startCheckService()
                            End If

                        End If

                        ' Set to -2 so that the increment below leaves -1 and this phase stops
                        ' being entered.
                        pr_primaryJoinPointCounter = -2
                    End If
                    pr_primaryJoinPointCounter += 1
                End If
            End If

        ElseIf pr_primaryMeasureJoinPointCounter >= 0 AndAlso Not pr_primaryMeasureJoinPointSet AndAlso DateDiff(DateInterval.Second, pr_primaryMeasureJoinPointStart, Now) >= pr_waittime Then
            tTemperaturePoint = prf_getPrimaryTemperature(tInstant)
            If Not tTemperaturePoint Is Nothing Then
                If tTemperaturePoint.TermType >= "2" Then
                    pr_waittime = 5
                Else
                    pr_waittime = CO_MAX_RX_STATUS
                End If
            End If

            If tInstant = "" AndAlso Not tTemperaturePoint Is Nothing AndAlso Not tTemperaturePoint.UnreadableSample AndAlso tTemperaturePoint.ValidSample AndAlso tTemperaturePoint.StableSample Then
                If pr_primaryMeasureJoinPointCounter = 0 Then
                    pr_primaryMeasureJoinPointRead = tTemperaturePoint.Temperature

                ElseIf pr_primaryMeasureJoinPointCounter < 2 Then
                    If CDbl(pr_primaryMeasureJoinPointRead) < CDbl(tTemperaturePoint.Temperature) - 0.05 OrElse CDbl(pr_primaryMeasureJoinPointRead) > CDbl(tTemperaturePoint.Temperature) + 0.05 Then
                        pr_primaryMeasureJoinPointRead = tTemperaturePoint.Temperature
                        pr_primaryMeasureJoinPointCounter = 0
                    End If
                Else
                    ' After three stable readings, a working temperature of 0 is raised to 20 and
                    ' sent. Any other value closes the calibration popup, and Return skips the
                    ' refresh below.
                    pr_primaryMeasureJoinPointCounter = -2

                    tTemperature = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
                    If tTemperature = 0 Then
                        tTemperature = 20
                        pr_daqDevice.SetParameter("WORKINGTEMPERATURE", tTemperature, True)
                        pr_daqDevice.Write("SET&TMP")

                    Else
                        Me.prs_hideDialog(daqPopUpTemperatureCalibration)
                        Return
                    End If

                End If
                pr_primaryMeasureJoinPointCounter += 1
            End If
        End If

        ' The refresh below runs on every call except the ones that return early.
        daqPopUpTemperatureCalibration.SampleTemperature = rlSampleTemperature.Text

        ' This model has no bath control, so the bath fields are disabled and speed shows the
        ' fixed "888" text.
        If pDeviceModel = "Alfa 2012 WIS" Then
            daqPopUpTemperatureCalibration.BathEnabled = False
            daqPopUpTemperatureCalibration.Speed = "888"
        Else
            If pDeviceModel = "DRY" OrElse pDeviceModel = "iDRY" Then
                daqPopUpTemperatureCalibration.BathEnabled = True
                daqPopUpTemperatureCalibration.WorkingTempEnabled = True

            End If

            daqPopUpTemperatureCalibration.BathTemperature = rlBathTemperature.Text

            ' A missing value shows "8888". Otherwise one decimal is shown: 7.46 gives "7.5".
            tParameter = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
            If tParameter Is Nothing Then
                daqPopUpTemperatureCalibration.WorkingTemperature = "8888"
            Else
                daqPopUpTemperatureCalibration.WorkingTemperature = Format(tParameter, "##0.0")
            End If


            ' Speed is shown times 10 with no decimals: 1.5 gives "15". A missing value shows
            ' "888".
            tParameter = pr_daqDevice.GetParameter("BATHSPEED", False)
            If tParameter Is Nothing Then
                daqPopUpTemperatureCalibration.Speed = "888"
            Else
                daqPopUpTemperatureCalibration.Speed = Format(tParameter * 10, "##0")
            End If
        End If

        ' A missing parameter counts as not stable. The value stored here gates the start and
        ' certification checks at the top of the next call.
        tParameter = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY", False)
        If tParameter Is Nothing Then
            daqPopUpTemperatureCalibration.SampleStability = False
        ElseIf CBool(tParameter) Then
            daqPopUpTemperatureCalibration.SampleStability = True
        Else
            daqPopUpTemperatureCalibration.SampleStability = False
        End If
    End Sub

#End Region

End Class
'----------------------------------------------------------------------------------------
