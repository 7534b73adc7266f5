' Timer-driven routines of the main MDI form. Each tick of timMain either toggles the colours of
' the device buttons or, on every 26th tick, checks the stored weekly schedules and starts devices
' that are due. It then sends every queued email and shows the collected results. The schedule
' check also moves stray panels back on a pool task, and it may start a background thread. That
' thread copies running-device data and sends it to the monitor service, after syncing device
' modes between the service and the local database. Shared state is guarded by pr_runningMutex
' (running devices), pr_emailMutex (email queue) and pr_broadcastMutex (pr_macSearched).
Imports System.Threading
Imports System.Net
Imports System.Net.Mail
Imports Telerik.WinControls
Imports Telerik.WinControls.UI


Imports DA.Services.Interfaces
Imports DA.Services
Imports DA.Devices


Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

#Region "Routines"
    ''' <summary>
    ''' Runs on its own thread, started by prs_checkStartUps. The shared dictionaries are only
    ''' copied while pr_runningMutex is held, so the lock is never held across database or network
    ''' calls.
    ''' </summary>
    Private Sub prs_sendMonitorDataThread()
        ' Parent folder of the common application-data path, handed to the monitor client. The
        ' variable is reused further down for the database path.
        Dim tempApp As String = System.IO.Path.GetDirectoryName(Windows.Forms.Application.CommonAppDataPath)
        Dim tempError As String = ""
        Dim tempSend As Boolean = True

        Dim tempMonitorData() As daMonitorData = Nothing
        Dim tempDevicesData() As daDeviceData = Nothing


        pr_runningMutex.WaitOne()
        If pr_runningDevices.Count > 0 Then
            ' The array is sized for every entry and Nothing entries are skipped. For example, 3
            ' entries with one Nothing leave tempCountMonitor at 2, and the ReDim Preserve below
            ' trims the array to indices 0..1.
            ReDim tempMonitorData(pr_runningDevices.Count - 1)
            Dim tempCountMonitor As Integer = 0
            For Each tempItem As daMonitorData In pr_runningDevices.Values
                If tempItem IsNot Nothing Then
                    tempMonitorData(tempCountMonitor) = New daMonitorData
                    tempMonitorData(tempCountMonitor).DeviceIP = tempItem.DeviceIP
                    tempMonitorData(tempCountMonitor).DeviceModel = tempItem.DeviceModel
                    tempMonitorData(tempCountMonitor).DeviceSerial = tempItem.DeviceSerial
                    tempMonitorData(tempCountMonitor).DeviceTitle = tempItem.DeviceTitle
                    tempCountMonitor += 1
                End If
            Next
            ' Nothing to report, so no monitor data is sent on this run, though device data may
            ' still be.
            If tempCountMonitor = 0 Then
                tempSend = False
            ElseIf tempCountMonitor < pr_runningDevices.Count Then
                ReDim Preserve tempMonitorData(tempCountMonitor - 1)
            End If
        Else
            tempSend = False
        End If

        ' Reset inside the lock, so a change recorded after this copy sets the flag again and
        ' triggers the next send.
        pr_monitorDataModified = False

        If pr_runningDevicesData.Count > 0 Then
            ReDim tempDevicesData(pr_runningDevicesData.Count - 1)
            Dim tempCountDevGen As Integer = 0
            For Each tempItem As daDeviceData In pr_runningDevicesData.Values
                If tempItem IsNot Nothing Then
                    tempDevicesData(tempCountDevGen) = New daDeviceData
                    tempDevicesData(tempCountDevGen).DeviceSerial = tempItem.DeviceSerial
                    tempDevicesData(tempCountDevGen).DeviceMCLCount = tempItem.DeviceMCLCount
                    tempDevicesData(tempCountDevGen).DeviceMCOCount = tempItem.DeviceMCOCount
                    tempDevicesData(tempCountDevGen).DeviceSATCount = tempItem.DeviceSATCount

                    tempDevicesData(tempCountDevGen).ProbeSerial = tempItem.ProbeSerial
                    tempDevicesData(tempCountDevGen).ProbeCalibrationDate = tempItem.ProbeCalibrationDate
                    tempDevicesData(tempCountDevGen).ProbeCalibrationEnd = tempItem.ProbeCalibrationEnd
                    tempDevicesData(tempCountDevGen).ProbeDate = tempItem.ProbeDate
                    tempDevicesData(tempCountDevGen).ProbeMCLCount = tempItem.ProbeMCLCount
                    tempDevicesData(tempCountDevGen).ProbeMCOCount = tempItem.ProbeMCOCount
                    tempDevicesData(tempCountDevGen).ProbeSATCount = tempItem.ProbeSATCount
                    tempDevicesData(tempCountDevGen).ProbeLife = tempItem.ProbeLife
                    tempDevicesData(tempCountDevGen).ProbeCalibrationValidity = tempItem.ProbeCalibrationValidity

                    tempCountDevGen += 1
                End If
            Next
            ' Cleared once copied, so the next run copies only the entries added after this one.
            pr_runningDevicesData.Clear()
        End If
        pr_runningMutex.ReleaseMutex()
        ' Recording the time here keeps the 10-minute test in prs_checkStartUps from relaunching
        ' this thread on every check when there is nothing to send.
        If Not tempSend Then
            pr_lastSendMonitordata = Now
        End If
        ' If the database does not open, the list stays Nothing and the mode sync below is
        ' skipped.
        Dim tempDevicesList As DataTable = Nothing
        If pr_dbFunctions.OpenDB(SharedFunctions.GetDBPath(), "", "", "", "") Then
            tempDevicesList = pr_dbFunctions.GetDevicesDT
            pr_dbFunctions.CloseDB()
        End If

        Dim tempProxy As daCheckStabMonitorClient = Nothing
        Dim tempSession As Boolean = False

        ' An exception during construction or StartSession leaves pr_lastSendMonitordata
        ' unchanged, so the next start-up check retries at once. A refused session resets the
        ' 10-minute wait instead.
        Try
            tempProxy = New daCheckStabMonitorClient(tempApp, pr_monitorServiceUrl, "valdavo", "<monitor-password>")
            If tempProxy.StartSession Then
                tempSession = True
            Else
                pr_lastSendMonitordata = Now
            End If
        Catch ex As Exception
            tempProxy = Nothing
            tempSession = False
        End Try
        Dim tempSerial As String
        Dim tempMode As String
        ' Mode sync for each serial in the local device table. TOTESTMODE is stored locally and
        ' the service is then told TESTMODE. TONORMAL is stored locally and the service mode is
        ' cleared. The service is changed only after the local write returns True, so a failed
        ' write leaves the request pending for the next run.
        If tempSession Then
            If tempDevicesList IsNot Nothing AndAlso tempDevicesList.Rows.Count > 0 Then
                For Each tempRow In tempDevicesList.Rows
                    ' Errors are swallowed per row, so one failing device does not stop the
                    ' others.
                    Try
                        tempSerial = tempRow("Serial")
                        tempMode = tempProxy.GetDeviceMode(tempSerial)
                        If tempMode = "TOTESTMODE" Then
                            Try
                                ' From here on tempApp holds the database path, not the
                                ' application-data folder.
                                tempApp = SharedFunctions.GetDBPath()
                                ' The database is opened per device and closed in Finally, even
                                ' when SetDeviceMode throws.
                                If pr_dbFunctions.OpenDB(tempApp, "", "", "", "") Then
                                    Try
                                        If pr_dbFunctions.SetDeviceMode(tempSerial, tempMode) Then
                                            tempProxy.SetDeviceMode(tempSerial, "TESTMODE")
                                        End If
                                    Finally
                                        pr_dbFunctions.CloseDB()
                                    End Try
                                End If
                            Catch ex As Exception

                            End Try
                        ElseIf tempMode = "TONORMAL" Then
                            Try
                                tempApp = SharedFunctions.GetDBPath()
                                If pr_dbFunctions.OpenDB(tempApp, "", "", "", "") Then
                                    Try
                                        If pr_dbFunctions.SetDeviceMode(tempSerial, "TONORMAL") Then
                                            tempProxy.SetDeviceMode(tempSerial, "")
                                        End If
                                    Finally
                                        pr_dbFunctions.CloseDB()
                                    End Try
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
        Else
            ' No session: the proxy is ended if it was created, and nothing is uploaded.
            If tempProxy IsNot Nothing Then
                tempProxy.EndSession()
                tempProxy = Nothing
            End If
            Exit Sub
        End If

        ' tempDevicesData is Nothing only when pr_runningDevicesData was empty at copy time, so
        ' with no monitor data either, the session just ends.
        If Not tempSend AndAlso tempDevicesData Is Nothing Then
            If tempProxy IsNot Nothing Then
                tempProxy.EndSession()
                tempProxy = Nothing
            End If
            Exit Sub
        End If

        ' Always True here, because the path without a session has already exited above.
        If tempSession Then
            If tempSend Then
                Try
                    ' The send time is updated only when SetMonitorData returns. After an
                    ' exception, tempProxy is Nothing, so each SetDeviceData call below fails and
                    ' is caught, and the final EndSession is skipped.
                    tempError = tempProxy.SetMonitorData(tempMonitorData)
                    pr_lastSendMonitordata = Now
                Catch ex As Exception
                    Try
                        tempProxy.EndSession()
                    Catch
                    End Try
                    tempProxy = Nothing
                End Try
            End If
            If tempDevicesData IsNot Nothing AndAlso tempDevicesData.Length > 0 Then
                For Each tempItem In tempDevicesData
                    ' Each item is tried separately, so a failure on one device does not stop the
                    ' rest.
                    Try
                        tempError = tempProxy.SetDeviceData(tempItem)
                    Catch ex As Exception

                    End Try
                Next
            End If
            If tempProxy IsNot Nothing Then
                tempProxy.EndSession()
                tempProxy = Nothing
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs beside the start-up check. Device panels, started by hand or by schedule at their
    ''' stored positions, are moved back inside the main window when they lie outside it; the
    ''' move is stored through the panel's Move event. Returns True when a panel was moved.
    ''' </summary>
    Private Function prf_startMoving() As Boolean
        Dim tempMoved As Boolean = False

        ' Invoke needs a window handle, so the routine gives up while the form is closing or
        ' before the handle exists.
        If pr_closing OrElse Not IsHandleCreated Then Return False
        ' Called from a pool task, so it re-runs itself on the UI thread through Invoke and
        ' returns that result. Any Invoke failure gives False.
        If InvokeRequired Then
            Try
                Return CBool(Me.Invoke(New Func(Of Boolean)(AddressOf prf_startMoving)))
            Catch ex As Exception
                Return False
            End Try
        End If

        Dim tempArea As Rectangle = Me.ClientRectangle
        For Each tempPanel As RfPanel In Me.MdiChildren.OfType(Of RfPanel)()
            ' Only panels in Normal state are checked; minimized and maximized panels keep their
            ' position.
            If tempPanel.WindowState = FormWindowState.Normal Then
                ' A panel counts as outside when its top-left corner is negative or lies more than
                ' 50 px past the right or bottom edge of the client area. With a width of 800,
                ' Left 760 (above 750) triggers the move.
                If tempPanel.Left < 0 OrElse tempPanel.Top < 0 OrElse tempPanel.Left > tempArea.Width - 50 OrElse tempPanel.Top > tempArea.Height - 50 Then
                    ' Each coordinate is clamped to 0..(area - panel size). With area width 800,
                    ' panel width 300 and Left 760, min(760, 500) gives 500. A panel wider than
                    ' the area gets 0.
                    tempPanel.Location = New Point(Math.Max(0, Math.Min(tempPanel.Left, tempArea.Width - tempPanel.Width)),
                                                   Math.Max(0, Math.Min(tempPanel.Top, tempArea.Height - tempPanel.Height)))
                    tempMoved = True
                End If
            End If
        Next
        Return tempMoved
    End Function
    Private Sub prs_checkStartUps()
        Dim tempDbPath As String = SharedFunctions.GetDBPath()
        Dim tempToday As DateTime = Now
        ' Monday counts as the first day, so the value runs from Monday = 1 to Sunday = 7.
        Dim tempWeekend As Short = DatePart(DateInterval.Weekday, tempToday, vbMonday)
        Dim tempDayMinutes As Integer = prf_getDayMinutes(tempToday)
        ' One less than the value from prf_getDayMinutes; both values are passed to
        ' prf_checkStartUp.
        Dim tempCurrentMinute As Integer = tempDayMinutes - 1
        Dim tempDeviceData As New TeltaVan.Devices.Data.daDAQDBSFunctions
        ' Fire and forget: the Boolean returned by prf_startMoving is discarded.
        Task.Factory.StartNew(AddressOf prf_startMoving)

        If pr_monitorEnabled Then
            ' The upload thread starts when at least 10 whole minutes have passed since the last
            ' send, or when the data was flagged as modified. The IsAlive test keeps it to one
            ' thread at a time.
            If DateDiff(DateInterval.Minute, pr_lastSendMonitordata, Now) >= 10 OrElse pr_monitorDataModified Then
                If pr_sendThread Is Nothing OrElse Not pr_sendThread.IsAlive Then
                    pr_sendThread = New Threading.Thread(AddressOf prs_sendMonitorDataThread)
                    pr_sendThread.Start()
                End If
            End If

        End If

        Try


            ' One database connection serves the whole device loop and is closed in Finally. Any
            ' exception ends the entire check silently.
            If tempDeviceData.OpenDB(tempDbPath, "", "", "", "") Then
                Try
                Dim tempDeviceKey As String = ""
                Dim tempSerial As String
                Dim tempCom As String
                Dim tempMac As String
                Dim tempMacFound As String
                Dim tempRadItem As RadCommandBarBaseItem = Nothing
                Dim tempFound As Boolean
                Dim tempStartUp As Boolean
                Dim tempCountDown As Integer
                Dim tempWeekDay As String
                Dim tempCurrentDay As Short
                ' pr_devices maps a key to a serial. Keys starting with COM or /dev/ get no
                ' tempCom or tempMac and pass the key itself as tempWeekDay.
                For tempCounter As Integer = 0 To pr_devices.FieldCount - 1
                    tempDeviceKey = pr_devices.GetFieldKey(tempCounter)
                    tempSerial = pr_devices.GetFieldValueByIndex(tempCounter)
                    If tempDeviceKey.StartsWith("COM") OrElse tempDeviceKey.StartsWith("/dev/") Then
                        tempCom = ""
                        tempMac = ""
                        tempWeekDay = tempDeviceKey

                    Else

                        ' For other keys, tempCom becomes the key of the first pr_macDevices entry
                        ' whose value is this serial, or stays "" if none matches.
                        tempCom = ""
                        For tempFieldCounter As Integer = 0 To pr_macDevices.FieldCount - 1
                            If pr_macDevices.GetFieldValueByIndex(tempFieldCounter) = tempSerial Then
                                tempCom = pr_macDevices.GetFieldKey(tempFieldCounter)
                                Exit For
                            End If
                        Next
                        tempMac = tempDeviceKey
                        tempWeekDay = "4883"
                    End If
                    ' An empty key is skipped.
                    If tempDeviceKey > "" Then
                        tempFound = False
                        tempRadItem = Nothing
                        tempStartUp = False
                        ' The button whose Name equals the serial is searched for first among the
                        ' visible items, then in the overflow. Only a found button whose device
                        ' prf_isRunning reports as not running goes on to the schedule check.
                        For Each tempRadItem In seMainBar.Items
                            If tempRadItem.Name = tempSerial Then
                                tempFound = True
                                If Not prf_isRunning(tempSerial) Then
                                    tempStartUp = True
                                End If
                                Exit For
                            End If
                        Next

                        If Not tempFound AndAlso seMainBar.HasOverflowedItems Then
                            For Each tempRadItem In seMainBar.OverflowButton.ItemsLayout.Children
                                If tempRadItem.Name = tempSerial Then
                                    tempFound = True
                                    If Not prf_isRunning(tempSerial) Then
                                        tempStartUp = True
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                        If tempStartUp Then
                            tempFound = False
                            Dim tempDeltaMinute As Integer = 0
                            ' Eight days are scanned, starting today, and (day - 1) Mod 7 maps
                            ' 0..6 to Lun..Dom. On a Thursday (4) the days 4..11 give Gio, Ven,
                            ' Sab, Dom, Lun, Mar, Mer and Gio again. The scan stops at the first
                            ' day where prf_checkStartUp returns True or tempDeltaMinute is above
                            ' zero after the call.
                            For tempCurrentDay = tempWeekend To tempWeekend + 7
                                Select Case (tempCurrentDay - 1) Mod 7
                                    Case 0
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Lun", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If
                                    Case 1
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Mar", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                    Case 2
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Mer", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                    Case 3
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Gio", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                    Case 4
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Ven", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                    Case 5
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Sab", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                    Case 6
                                        tempFound = prf_checkStartUp(tempDeviceData, tempMac, tempWeekDay, tempSerial, tempCom, "Dom", tempWeekend, tempCurrentDay, tempCurrentMinute _
                                                            , tempDayMinutes, tempDeltaMinute, tempCountDown)
                                        If tempFound OrElse tempDeltaMinute > 0 Then
                                            Exit For
                                        End If

                                End Select
                            Next
                            ' Before starting, a device with a tempCom key is searched through
                            ' prf_searchIP. If pr_macSearched then holds a different key for it,
                            ' pr_devices is re-keyed to that key, after dropping any entry already
                            ' under it.
                            If tempFound Then
                                If tempCom > "" Then
                                    tempMacFound = ""
                                    If prf_searchIP(tempCom) Then
                                        pr_broadcastMutex.WaitOne()
                                        ' pr_macSearched is read under pr_broadcastMutex so it is
                                        ' never read while it is being written under that lock.
                                        If pr_macSearched.IsField(tempCom) Then
                                            tempMacFound = pr_macSearched.GetFieldValue(tempCom)
                                        End If
                                        pr_broadcastMutex.ReleaseMutex()
                                        If tempMacFound > "" AndAlso tempMacFound <> tempDeviceKey Then
                                            If pr_devices.IsField(tempMacFound) Then pr_devices.RemoveField(tempMacFound)
                                            If tempDeviceKey > "" Then
                                                pr_devices.RemoveField(tempDeviceKey)
                                            End If
                                            pr_devices.SetFieldValue(tempMacFound, tempSerial)
                                            tempDeviceKey = tempMacFound
                                        End If

                                    End If

                                End If
                                prs_startDevice(tempRadItem, tempDeviceKey, tempSerial, tempCom, False, True)
                            Else
                                ' A pending start: the text shows the serial plus the countdown,
                                ' and the green/blue swap here matches the one prs_checkDisplay
                                ' makes on the other ticks, so the button keeps blinking.
                                If tempDeltaMinute > 0 Then
                                    tempRadItem.Text = tempSerial & " - " & prf_getCountDown(tempDeltaMinute, tempCurrentDay, tempCountDown)
                                    If tempRadItem.ForeColor = Color.Green Then
                                        tempRadItem.Image = My.Resources.MACCHINA_ON
                                        tempRadItem.ForeColor = Color.Blue
                                    Else
                                        tempRadItem.ForeColor = Color.Green
                                        tempRadItem.Image = My.Resources.MACCHINA_OFF
                                    End If
                                Else
                                    ' Black is left alone by prs_checkDisplay, so resetting to
                                    ' black stops the blinking.
                                    tempRadItem.Text = tempSerial
                                    tempRadItem.ForeColor = Color.Black
                                    tempRadItem.Image = My.Resources.MACCHINA_OFF
                                End If
                            End If
                        End If
                    End If
                Next
                Finally
                    tempDeviceData.CloseDB()
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Runs on the ticks without a start-up check. Every green button turns blue with the ON image
    ''' and every blue one turns green with the OFF image; buttons of other colours are untouched.
    ''' </summary>
    Private Sub prs_checkDisplay()
        Dim tempRadItem As RadCommandBarBaseItem = Nothing

        For Each tempRadItem In seMainBar.Items
            If tempRadItem.ForeColor = Color.Green Then
                tempRadItem.ForeColor = Color.Blue
                tempRadItem.Image = My.Resources.MACCHINA_ON
            ElseIf tempRadItem.ForeColor = Color.Blue Then
                tempRadItem.ForeColor = Color.Green
                tempRadItem.Image = My.Resources.MACCHINA_OFF
            End If
        Next
        ' Overflowed buttons live in a separate collection, so they are toggled the same way.
        If seMainBar.HasOverflowedItems Then

            For Each tempRadItem In seMainBar.OverflowButton.ItemsLayout.Children
                If tempRadItem.ForeColor = Color.Green Then
                    tempRadItem.ForeColor = Color.Blue
                    tempRadItem.Image = My.Resources.MACCHINA_ON
                ElseIf tempRadItem.ForeColor = Color.Blue Then
                    tempRadItem.ForeColor = Color.Green
                    tempRadItem.Image = My.Resources.MACCHINA_OFF
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns "" on success or the exception message if the addresses, the attachments or the
    ''' SMTP send fail.
    ''' </summary>
    Public Shared Function SendEmail(ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String,
                              ByVal pFromEmail As String, ByVal pFromDisplay As String,
                              ByVal pToEmail As String, ByVal pToDisplay As String,
                              ByVal pSmtpServer As String, ByVal pSmtpLogin As String, ByVal pSmtpPwd As String,
                              ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean) As String

        Dim tempMessage As Mail.MailMessage = Nothing
        Try
        ' A malformed address makes MailAddress throw, and the message of that exception is
        ' returned.
        Dim tempFrom As New MailAddress(pFromEmail, pFromDisplay, System.Text.Encoding.UTF8)
        Dim tempTo As New MailAddress(pToEmail, pToDisplay, System.Text.Encoding.UTF8)

        tempMessage = New Mail.MailMessage(tempFrom, tempTo)
        tempMessage.IsBodyHtml = True
        tempMessage.Body = pBody
        tempMessage.Subject = pSubject
        tempMessage.BodyEncoding = System.Text.Encoding.UTF8
        tempMessage.SubjectEncoding = System.Text.Encoding.UTF8

        If pAttachFiles IsNot Nothing Then
            For Each file As String In pAttachFiles
                ' Empty paths are skipped. A path that cannot be opened makes the Attachment
                ' constructor throw, and that message is returned.
                If file > "" Then
                    Dim attachment As System.Net.Mail.Attachment
                    attachment = New System.Net.Mail.Attachment(file)
                    tempMessage.Attachments.Add(attachment)
                End If
            Next
        End If

            ' pSmtpPort is a String passed where the constructor takes an Integer port, so it is
            ' converted implicitly. A non-numeric value throws, and that message is returned.
            Using tempSmtp As New Net.Mail.SmtpClient(pSmtpServer, pSmtpPort)
            ' Credentials are set only when a login is given; otherwise none are assigned.
            If pSmtpLogin > "" Then
                tempSmtp.Credentials = New NetworkCredential(pSmtpLogin, pSmtpPwd)
            End If
            tempSmtp.EnableSsl = pSmtpSSL
            tempSmtp.Send(tempMessage)
            End Using
        Catch ex As Exception
            Return ex.Message
        Finally
            ' Disposing the message also disposes its attachments, releasing the attached files on
            ' success and on failure.
            If tempMessage IsNot Nothing Then tempMessage.Dispose()
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Empties the whole queue in one call, one email per pass. Each email is taken under
    ''' pr_emailMutex, but the SMTP send happens after the lock is released, so code adding to the
    ''' queue is not blocked during a send. Called from the timer tick, so sending runs on the
    ''' form's thread.
    ''' </summary>
    Private Sub prs_sendNextEmail(ByRef poutMsgSent As String, ByRef poutMsgError As String)
        Dim tempError As String
        Dim tempEmail As EmailToSend
        Dim tempLockAlreadyTaken As Boolean
        Dim tempContinue As Boolean = True
        Dim tempError1 As String = ""
        Dim tempError2 As String = ""
        Do While tempContinue
            tempContinue = False
            ' Waits until the mutex is obtained, so the queue is never read while a record is added.
            tempLockAlreadyTaken = pr_emailMutex.WaitOne()
            ' The entry at index 1 is read and removed while the lock is held, so no two callers
            ' can take the same email.
            If pr_emailsToSend.Count > 0 Then
                tempEmail = pr_emailsToSend.Item(1)
                pr_emailsToSend.Remove(1)
                tempContinue = True
            End If
            ' The mutex is released only if WaitOne reported that it was acquired.
            If tempLockAlreadyTaken Then
                pr_emailMutex.ReleaseMutex()
            End If
            If tempContinue Then
                tempError = SendEmail(tempEmail.Subject, tempEmail.Body, tempEmail.AttachFiles, tempEmail.FromEmail, tempEmail.FromDisplay, tempEmail.ToEmail, tempEmail.ToDisplay,
                      tempEmail.SmtpServer, tempEmail.SmtpLogin, tempEmail.SmtpPwd, tempEmail.SmtpPort, tempEmail.SmtpSSL)
                ' The panel that queued the email, if any, is told about the outcome whether or
                ' not Notify is set.
                If tempEmail.SourcePanel IsNot Nothing Then
                    If tempError > "" Then
                        tempEmail.SourcePanel.EmailError(tempEmail.Subject, tempEmail.ToEmail, tempError)
                    Else
                        tempEmail.SourcePanel.EmailSent(tempEmail.Subject, tempEmail.ToEmail)
                    End If
                End If
                ' Only Notify emails feed the summaries, one line each. For example, "Report" sent
                ' and "Alarm" failing give "Report sent to ..." in the sent text and "Alarm -
                ' failure sending email: ..." in the error text.
                If tempEmail.Notify Then
                    If tempError > "" Then
                        If tempError2 > "" Then tempError2 &= vbNewLine
                        tempError2 &= tempEmail.Subject & " - failure sending email: " & tempError
                    Else
                        If tempError1 > "" Then tempError1 &= vbNewLine
                        tempError1 &= tempEmail.Subject & " sent to " & tempEmail.ToEmail
                    End If
                End If

            End If
        Loop
        poutMsgError = tempError2
        poutMsgSent = tempError1

    End Sub
#End Region

#Region "Handles"
    ''' <summary>
    ''' The timer is stopped first so a long tick (database, network, SMTP) cannot overlap the next
    ''' one.
    ''' </summary>
    Private Sub timMain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timMain.Tick
        Dim tempMsgSent As String = ""
        Dim tempMsgError As String = ""
        timMain.Stop()
        ' The start-up check runs when the count exceeds 25. It is reset to 0 and then incremented
        ' to 1, so ticks 1..25 toggle the display and tick 26 runs the check: one check per 26
        ' ticks.
        If pr_timerCount > 25 Then
            pr_timerCount = 0
            prs_checkStartUps()
        Else
            prs_checkDisplay()
        End If
        pr_timerCount += 1

        prs_sendNextEmail(tempMsgSent, tempMsgError)
        ' Restarted before the message boxes, so ticks keep firing while a box is open. Once the
        ' form is closing, the timer stays stopped.
        If Not pr_closing Then
            timMain.Start()
        End If
        If tempMsgSent > "" Then
            MsgBox(tempMsgSent, MsgBoxStyle.Information, "Information message")
        End If
        If tempMsgError > "" Then
            MsgBox(tempMsgError, MsgBoxStyle.Critical, "Error message")
        End If

    End Sub


    ''' <summary>
    ''' The dialog gets the current monitor flag, and whatever it holds after ShowDialog returns is
    ''' taken back, whichever way it was closed.
    ''' </summary>
    Private Sub bInfo_Click(sender As Object, e As EventArgs) Handles bInfo.Click
        RabInfo.SendMonitorData = pr_monitorEnabled
        RabInfo.ShowDialog()
        pr_monitorEnabled = RabInfo.SendMonitorData
    End Sub

#End Region


End Class
