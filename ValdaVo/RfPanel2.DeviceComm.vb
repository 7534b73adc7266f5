' Receives status messages from the acquisition device, queues them and handles them one at a time
' on a worker thread, updating the panel's status label, dialogs and live analysis graph.
' pr_daqDevice_OnComm reads each message and passes it to prs_addRxStatus, which appends it to the
' shared pr_rxStatus array under pr_rxStatusMutex and makes sure a worker is running.
' prs_threadCheckRxStatus drains that array in arrival order, with a 200 ms pause between
' messages, handing each to prs_runDeviceComm. Window, parameter, history and analysis events go
' to RunEventCommand on the UI thread; other statuses go to SetResponse or the close-on-error
' path. The graph routines keep the first measure and a sample table per analysis in fields and
' redraw at most every five seconds.
Imports System
Imports System.Data
Imports DA.DB
Imports DA.Specimen.Controls
Imports DA.Utility.Functions
Imports DA.DB.Res
Imports TeltaVan
Imports System.IO.Ports
Imports System.Threading
Imports TeltaVan.Services
Imports DA.Communications
Imports Microsoft.Reporting.WinForms
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Enumerators
Imports TeltaVan.Devices.Exceptions
Imports TeltaVan.Devices.Interfaces
Imports Telerik.Reporting
Imports DA.GraphicControls



Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

#Region " DECLARES "

#End Region

#Region " RX STATUS SAVE MECHANISM "


    ''' <summary>
    ''' Runs on the queue worker for one dequeued message. Window, parameter, history and ANALYSIS
    ''' STARTED events end after RunEventCommand. ANALYSIS STATUS and every unlisted event fall
    ''' through to the final step, where their DAQCOMMSTATUS is either treated as a reset or passed
    ''' to SetResponse. pr_deviceCommRunning is cleared on both exits.
    ''' </summary>
    Private Sub prs_runDeviceComm(ByRef pStatus As daDAQCommStatus)
        Dim eventCommand As String
        Dim dataCommand1 As String
        Dim dataCommand2 As String

        ' Set before any work, so that pr_daqDevice_OnComm discards statuses it does not recognise
        ' while this message is being handled, instead of queuing them.
        pr_deviceCommRunning = True

        eventCommand = pStatus.GetParameter("DAQCOMMEVENT")
        Dim coCommStatus As String = pStatus.GetParameter("DAQCOMMSTATUS")

        Select Case eventCommand
            '##################################################
            ' COMMANDS OF NO INTEREST FOR GUI CMD
            Case "LOCK WINDOW",
                "UNLOCK WINDOW",
                "CLOSE WINDOW",
                "CHECK WINDOW",
                "PARAMETER MCLDURATION",
                "PARAMETER ISTC 1",
                "PARAMETER ISTC 2",
                "PARAMETER PROBECALIBRATIONDURATION",
                "PARAMETER FLAGS",
                "HISTORY SYNC REQUEST",
                "ANALYSIS STARTED",
                "ANALYSIS STATUS"

                ' ANALYSIS STATUS: va usato solo per la DAQCOMMSTATUS = "ALREADY WORKING"
                ' COMMANDS TO INTERPRET
                dataCommand1 = pStatus.GetParameter("DAQCOMMDATA1")
                dataCommand2 = pStatus.GetParameter("DAQCOMMDATA2")

                daDAQDBSFunctions.WriteLog("DEBUG", "rfPanel", "onComm " & eventCommand)

                ' RunEventCommand re-issues itself through Invoke, so this call blocks the worker
                ' until the UI thread has updated the label and any dialog.
                RunEventCommand(eventCommand, dataCommand1, dataCommand2)
                ' ANALYSIS STATUS is the only listed event that continues to SetResponse. The
                ' others stop here, first recording an ALREADY WORKING status in
                ' pr_alreadyWorking, which makes prs_refreshAnalysisGraphic clear the graph and
                ' skip plotting.
                If eventCommand <> "ANALYSIS STATUS" Then
                    If coCommStatus = "ALREADY WORKING" Then pr_alreadyWorking = True
                    pr_deviceCommRunning = False
                    Exit Sub
                End If
            Case Else

        End Select
        ' Unlock the application from the rx command (otherwise we have to give TX but if no RX the app can lock itself)
        If coCommStatus = "RESET ON ERROR" Then
            ' A RESET ON ERROR status takes the close-on-error path and is not passed to
            ' SetResponse. Any other status first calls prs_exitCloseOnError and then SetResponse
            ' with the status text.
            prs_closeOnError("COMMUNICATION ERROR")
        Else
            prs_exitCloseOnError()
            SetResponse(coCommStatus)
        End If
        pr_deviceCommRunning = False
    End Sub

    ''' <summary>
    ''' Handles the device's answer to a window, parameter, history or analysis command. For the
    ''' window and parameter events pData1 is the window and pData2 the error code (hex, "0000"
    ''' when done); for the analysis events pData1 is Running or the error and pData2 the values.
    ''' Like SetResponse it runs on the UI thread.
    ''' </summary>
    Private Sub RunEventCommand(ByVal pCommEvent As String, ByVal pData1 As String, ByVal pData2 As String)
        ' When called from the queue worker, the call is repeated on the UI thread through Invoke
        ' and this invocation returns. An exception from Invoke is only logged, and a failure of
        ' the log itself is ignored, so the worker carries on.
        If Me.rlCommandStatus.InvokeRequired Then
            Dim d As New RunEventCommandCallback(AddressOf RunEventCommand)
            Try
                Me.Invoke(d, New Object() {pCommEvent, pData1, pData2})
            Catch ex As Exception
                Try
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("EXCEPTION", "rfPanel2", "INVOKE RunEventCommand " & pCommEvent & ": " & ex.Message)
                Catch exlog As Exception
                End Try
            End Try
            Return
        End If

        Dim lError As Integer = 0
        Try
            ' If utlCommunication.Touch throws, the event is ignored entirely: no label update, no
            ' log line and no history write.
            utlCommunication.Touch()
        Catch
            Return
        End Try

        Select Case pCommEvent
            Case "LOCK WINDOW", "UNLOCK WINDOW", "CLOSE WINDOW", "CHECK WINDOW",
                 "PARAMETER MCLDURATION", "PARAMETER ISTC 1", "PARAMETER ISTC 2", "PARAMETER PROBECALIBRATIONDURATION", "PARAMETER FLAGS"
                Try
                    ' The error code is hex: "0000" gives 0 and success, while "001A" gives 26 and
                    ' an error. Text that cannot be parsed as hex becomes -1 and so also counts as
                    ' an error.
                    lError = Convert.ToInt32(pData2, 16)
                Catch ex As Exception
                    lError = -1
                End Try
                If lError <> 0 Then
                    rlCommandStatus.Text = pCommEvent & " ERROR " & pData2
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel2", pCommEvent & " window " & pData1 & " error " & pData2)
                Else
                    rlCommandStatus.Text = pCommEvent
                    ' A parameter confirmed by the device is shown again with its new value.
                    If pCommEvent.StartsWith("PARAMETER") AndAlso Not pr_lockParameters Then
                        prs_refreshParameters(CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False)))
                    End If
                End If

            Case "HISTORY SYNC REQUEST"
                ' The device asks for the history of a window: it is sent with HISTRY.
                Try
                    ' Both values arrive as hex and are sent as decimal: pData1 "0A" and pData2
                    ' "1F" write "HISTRY|10&31". A parse or write failure is only logged, and no
                    ' reply is sent.
                    pr_daqDevice.Write("HISTRY|" & Convert.ToInt32(pData1, 16) & "&" & Convert.ToInt32(pData2, 16))
                Catch ex As Exception
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel2", pCommEvent & " " & pData1 & " " & pData2 & ": " & ex.Message)
                End Try

            Case "ANALYSIS STARTED", "ANALYSIS STATUS"
                ' An error is recognised by pData1 starting with ERR after trimming, in any letter
                ' case, for example " err 3". A Nothing pData1 counts as success.
                If pData1 IsNot Nothing AndAlso pData1.Trim.ToUpper.StartsWith("ERR") Then
                    rlCommandStatus.Text = pCommEvent & " " & pData1
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel2", pCommEvent & " " & pData1 & " " & pData2)
                    If pCommEvent = "ANALYSIS STARTED" Then
                        ' Only a failed start releases pr_startAnalysisLocked and raises the
                        ' alert; a failed ANALYSIS STATUS updates just the label and the log.
                        pr_startAnalysisLocked = False
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = "Attention! The analysis did not start: " & pData1 & " " & pData2
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                    End If
                Else
                    rlCommandStatus.Text = pCommEvent
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Appends one received status to the shared queue under pr_rxStatusMutex, then makes sure the
    ''' worker is running. pInsert is the saveStatus flag from pr_daqDevice_OnComm: once 100 entries
    ''' are waiting, only flagged statuses are still accepted, and nothing is added at
    ''' CO_MAX_RX_STATUS. A rejected status is dropped without notice.
    ''' </summary>
    Private Sub prs_addRxStatus(ByRef pStatus As daDAQCommStatus, ByVal pInsert As Boolean)
        Dim statusName As String
        Dim lastStatus As String
        pr_rxStatusMutex.WaitOne()
        statusName = pStatus.GetParameter("DAQCOMMSTATUS")
        ' With more than five entries queued, a status whose DAQCOMMSTATUS equals that of the
        ' newest queued entry is dropped as a repeat. The mutex is released on this path too, so
        ' every WaitOne is matched.
        If pr_rxStatusCount > 5 Then
            ' check ripetizione
            lastStatus = pr_rxStatus(pr_rxStatusCount - 1).GetParameter("DAQCOMMSTATUS")
            If statusName = lastStatus Then
                pr_rxStatusMutex.ReleaseMutex()
                prs_startCheckRxStatus()
                Exit Sub
            End If
        End If
        ' Example: with 120 entries queued, an unflagged status is rejected, while a flagged one
        ' is still appended as long as CO_MAX_RX_STATUS is above 120.
        If pr_rxStatusCount < CO_MAX_RX_STATUS AndAlso (pr_rxStatusCount < 100 OrElse pInsert) Then
            pr_rxStatus(pr_rxStatusCount) = pStatus
            pr_rxStatusCount += 1
        End If
        pr_rxStatusMutex.ReleaseMutex()
        prs_startCheckRxStatus()
    End Sub

    ''' <summary>
    ''' Worker loop. Under the mutex it takes the head of the queue, handles it with the mutex
    ''' released, waits 200 ms and repeats. When it finds the queue empty, it sets
    ''' pr_checkRxStatusThread to Nothing while still holding the mutex, so prs_startCheckRxStatus
    ''' starts a new worker for any status added afterwards.
    ''' </summary>
    Protected Sub prs_threadCheckRxStatus()
        Dim indx As Integer
        Dim [resume] As Boolean
        Dim status As daDAQCommStatus

        pr_rxStatusMutex.WaitOne()
        If pr_rxStatusCount > 0 Then
            status = pr_rxStatus(0)
            ' Dequeues by moving each remaining entry one place toward index 0, which keeps
            ' arrival order. With three entries, items 1 and 2 become items 0 and 1.
            For indx = 0 To pr_rxStatusCount - 1
                pr_rxStatus(indx) = pr_rxStatus(indx + 1)
            Next
            pr_rxStatusCount -= 1
            [resume] = True
        Else
            [resume] = False
            pr_checkRxStatusThread = Nothing
        End If
        pr_rxStatusMutex.ReleaseMutex()
        While [resume]
            ' The message is handled outside the mutex, so OnComm can keep queuing statuses
            ' meanwhile.
            prs_runDeviceComm(status)
            [resume] = False
            Thread.Sleep(200)
            pr_rxStatusMutex.WaitOne()
            If pr_rxStatusCount > 0 Then
                status = pr_rxStatus(0)
                For indx = 0 To pr_rxStatusCount - 1
                    pr_rxStatus(indx) = pr_rxStatus(indx + 1)
                Next
                pr_rxStatusCount -= 1
                [resume] = True
            Else
                pr_checkRxStatusThread = Nothing
            End If
            pr_rxStatusMutex.ReleaseMutex()
        End While
        [resume] = False
    End Sub

    ''' <summary>
    ''' Starts a worker only when none is recorded or the recorded one has ended, so one thread at a
    ''' time drains the queue. The check takes the same mutex that the worker holds when it clears
    ''' the field.
    ''' </summary>
    Protected Sub prs_startCheckRxStatus()
        pr_rxStatusMutex.WaitOne()
        If pr_checkRxStatusThread Is Nothing OrElse Not pr_checkRxStatusThread.IsAlive Then
            pr_checkRxStatusThread = New System.Threading.Thread(AddressOf prs_threadCheckRxStatus)
            pr_checkRxStatusThread.Start()
        End If
        pr_rxStatusMutex.ReleaseMutex()
    End Sub

#End Region

#Region "Analysis Functions"
    ' for device communication
    Private Sub pr_daqDevice_OnComm() Handles pr_daqDevice.OnComm
        Dim eventCommand As String
        Dim saveStatus As Boolean
        Dim commStatus As String
        Dim coCommStatus As Object
        Dim status As daDAQCommStatus

        saveStatus = False
        ' Read returns the pending message as an object; when it is Nothing, the event is ignored.
        ' This handler only decides whether a message is queued and with which flag, leaving the
        ' handling to the worker.
        coCommStatus = pr_daqDevice.Read
        If Not coCommStatus Is Nothing Then
            status = CType(coCommStatus, daDAQCommStatus)
            eventCommand = status.GetParameter("DAQCOMMEVENT")
            commStatus = status.GetParameter("DAQCOMMSTATUS")
            Select Case eventCommand
                '##################################################
                ' COMMANDS OF NO INTEREST FOR GUI CMD
                Case "LOCK WINDOW",
                    "UNLOCK WINDOW",
                    "CLOSE WINDOW",
                    "CHECK WINDOW",
                    "PARAMETER MCLDURATION",
                    "PARAMETER ISTC 1",
                    "PARAMETER ISTC 2",
                    "PARAMETER PROBECALIBRATIONDURATION",
                    "PARAMETER FLAGS",
                    "HISTORY SYNC REQUEST",
                    "ANALYSIS STARTED"
                    ' 95 ANALYSIS STATUS: va usato solo per la DAQCOMMSTATUS = "ALREADY WORKING"
                    ' COMMANDS TO INTERPRET
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ONCOMM", "pr_daqDevice onComm DAQCOMMEVENT " & eventCommand & " DAQCOMMSTATUS " & commStatus, pr_ip)
                    ' Listed events are logged and queued with the save flag, so they are accepted
                    ' even when 100 entries are already waiting.
                    saveStatus = True
                ' ANALYSIS STATUS is queued without the flag and without a log line, whatever its
                ' status.
                Case "ANALYSIS STATUS"
                Case Else
                    ' For other events, DAQCOMMSTATUS decides. Listed statuses are logged and
                    ' flagged, and PWR ON statuses are queued unflagged. Anything else is dropped
                    ' if a message is being handled at that moment, and queued unflagged
                    ' otherwise.
                    Select Case commStatus
                        '##################################################
                        ' COMMANDS OF NO INTEREST FOR GUI statusname
                        ' ALREADY WORKING: abbiamo il comando SYNC REQUESTED quindi è inserito in coda
                        Case "OFF",
                            "READING DATA",
                            "ALREADY WORKING",
                            "CALIBRATION SAVED",
                            "ANALYSIS SAVED",
                            "ANALYSIS NOT SAVED",
                            "PROBE INSERTED",
                            "DEVICE RESET",
                            "SENDING DEVICE UPGRADE",
                            "UPGRADING"
                            TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("ONCOMM", "pr_daqDevice onComm DAQCOMMSTATUS " & commStatus, pr_ip)
                            saveStatus = True
                        Case "PWR ON",
                            "PWR ON SYNCRONIZING"
                            ' merita attenzione da gestire 
                        Case Else
                            If pr_deviceCommRunning Then Exit Sub
                    End Select
                    ' commands for status information 
            End Select
            prs_addRxStatus(status, saveStatus)
        End If
    End Sub

    ''' <summary>
    ''' Centres the user control inside the form and shows it. A hidden control first restores a
    ''' minimized form; a visible control is only re-centred, and is left in place while the form is
    ''' minimized. Nothing happens when the control is Nothing or ParentForm is Nothing. The centre
    ''' uses / and is stored in an integer property: a height of 600 with a 201 control gives 199.5,
    ''' rounded to 200.
    ''' </summary>
    Protected Overloads Sub prs_showDialog(ByRef pUC As System.Windows.Forms.UserControl)
        If pUC Is Nothing OrElse Me.ParentForm Is Nothing Then
            Exit Sub
        End If
        If pUC.Visible Then
            If Me.WindowState <> FormWindowState.Minimized Then
                pUC.Top = (Me.Height - pUC.Height) / 2
                pUC.Left = (Me.Width - pUC.Width) / 2
            End If
        Else
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If
            pUC.Top = (Me.Height - pUC.Height) / 2
            pUC.Left = (Me.Width - pUC.Width) / 2
            pUC.Visible = True
        End If
    End Sub

    Protected Overloads Sub prs_hideDialog(ByRef pUC As System.Windows.Forms.UserControl)
        If pUC Is Nothing OrElse Not pUC.Visible Then
            Exit Sub
        End If
        pUC.Visible = False
    End Sub

    ''' <summary>
    ''' Empties the analysis graph and reloads dhcGraphic's reference data for the given analysis
    ''' and sample type. noMcl is True when the claristar module is disabled and is passed to
    ''' GetSampleTypesDT. If the database cannot be opened, only the clear and the analysis type are
    ''' applied.
    ''' </summary>
    Private Sub prs_clearGraphic(ByVal pAnalysisType As String, ByVal pSample As String, ByVal pSampleType As String)
        Dim propVal(7) As Object
        Dim sDBPath As String
        Dim noMcl As Boolean
        Dim sampleTypeId As Integer

        sDBPath = SharedFunctions.GetDBPath
        noMcl = Not RabInfo.IsModuleEnabled("claristar")

        ' reset dei grafici
        dagGraphic.AnalysisClear()
        dhcGraphic.AnalysisType = prf_getAnalysisGraphicType(pAnalysisType, True)
        If pr_dbFunc.OpenDB(sDBPath, "", "", "", "") Then
            dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
            dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(noMcl)
            ' SampleTypeID changes only for a non-empty sample type that resolves to an id above
            ' zero; otherwise the previous selection stays.
            If pSampleType > "" Then
                sampleTypeId = pr_dbFunc.GetSampleTypeId(pSampleType)
                If sampleTypeId > 0 Then dhcGraphic.SampleTypeID = sampleTypeId
            End If
            pr_dbFunc.CloseDB()
        End If

    End Sub

    ''' <summary>
    ''' Adds the current device reading as one point of the live curve. pCounter is the sample
    ''' index, and pStatusStep selects the saturation path (SATDOWNMEM, SATUPMEM) or the plain
    ''' measuring path. Each path keeps its own start measure and sample table, filled from the
    ''' device and the database on the first point, that is, while its start measure is not above
    ''' zero.
    ''' </summary>
    Private Sub prs_refreshAnalysisGraphic(ByVal pCounter As Integer, ByVal pStatusStep As String)
        Dim msg As String
        Dim coMsg As Object
        Dim propVal(1) As Object
        Dim propVal2(7) As Object
        Dim coDelta As Decimal
        Dim coDeltapercent As Decimal
        Dim coIstValue As Decimal
        Dim sDBPath As String
        Dim noMcl As Boolean

        noMcl = Not RabInfo.IsModuleEnabled("claristar")

        ' While the device has reported ALREADY WORKING, nothing is plotted and the graph stays
        ' empty.
        If pr_alreadyWorking Then
            dagGraphic.AnalysisClear()
            Exit Sub
        End If
        ' update del messaggio di stato


        coMsg = pr_daqDevice.GetParameter("MEASURESCALE")
        If coMsg Is Nothing Then
            msg = "###0"
        Else
            If InStr(coMsg, ".") > 0 Then
                msg = "###0.0"
            Else
                msg = "###0"
            End If
        End If


        If pStatusStep = "SATDOWNMEM" OrElse pStatusStep = "SATUPMEM" Then
            ' Saturation points are taken only while the sample temperature lies between the
            ' saturation bottom and top temperatures, both bounds included; outside that range the
            ' call does nothing.
            If pr_daqDevice.GetParameter("SAMPLETEMPERATURE") >= pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE") AndAlso _
            pr_daqDevice.GetParameter("SAMPLETEMPERATURE") <= pr_daqDevice.GetParameter("SATURATIONTOPTEMPERATURE") Then

                ' On the first point of a saturation run, the analysis id, start measure, sample
                ' time, analysis type and sample type are captured and a fresh sample table is
                ' created. Later points switch the graph to curve mode.
                If pr_startMeasureSat <= 0 Then
                    sDBPath = SharedFunctions.GetDBPath
                    If pr_dbFunc.OpenDB(sDBPath, "", "", "", "") Then
                        pr_anaId = pr_daqDevice.GetParameter("ANALYSISID")
                        pr_startMeasureSat = pr_daqDevice.GetParameter("MEASURE")
                        pr_lastMeasureTime = Now
                        pr_sampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                        pr_sampleCode = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION")
                        pr_tipoAnalisi = pr_daqDevice.GetParameter("ANALYSISTYPE")
                        pr_tipoCampione = pr_daqDevice.GetParameter("SAMPLETYPE")
                        pr_sampleTypeId = pr_dbFunc.GetSampleTypeId(pr_tipoCampione)
                        dagGraphic.AnalysisClear()
                        dhcGraphic.AnalysisType = prf_getAnalysisGraphicType(pr_tipoAnalisi, True)
                        dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
                        dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(noMcl)

                        pr_dtSamplesSat = pr_dbFunc.NewAnalysisSampleDT

                        pr_dbFunc.CloseDB()
                    End If
                Else
                    dagGraphic.GraphicMode = daAnalysisGraphic.GraphicType.Curve
                End If
                propVal2(0) = 0
                ' The x value is the counter itself for SAT, otherwise the counter times the
                ' sample time: counter 12 with a sample time of 5 gives 60.
                If pr_tipoAnalisi = "SAT" Then
                    propVal2(1) = pCounter
                Else
                    propVal2(1) = pCounter * pr_sampleTime
                End If
                propVal2(2) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                propVal2(3) = pr_daqDevice.GetParameter("MEASURE")
                ' The reading goes into column 5 on the way down and column 4 on the way up, with
                ' the other column set to 0, so the table keeps both halves apart.
                If pStatusStep = "SATDOWNMEM" Then
                    ' salita in saturazione

                    propVal2(4) = 0
                    propVal2(5) = propVal2(3)
                Else
                    propVal2(4) = propVal2(3)
                    propVal2(5) = 0
                End If



                propVal2(6) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
                propVal2(7) = Now

                propVal(0) = propVal2(0)
                propVal(1) = propVal2(1)
                ' The first two columns form the lookup key, so a second call with the same
                ' counter adds no row. A new row redraws the graph only if at least 5 seconds have
                ' passed since the last redraw.
                If pr_dtSamplesSat IsNot Nothing AndAlso pr_dtSamplesSat.Rows.Find(propVal) Is Nothing Then
                    pr_dtSamplesSat.LoadDataRow(propVal2, True)
                    If DateDiff(DateInterval.Second, pr_lastMeasureTime, Now) >= 5 Then
                        pr_lastMeasureTime = Now
                        dagGraphic.AnalysisClear()
                        coDelta = pr_startMeasureSat - propVal2(3)
                        coDeltapercent = Math.Abs((coDelta * 100) / pr_startMeasureSat)

                        dagGraphic.AddAnalysis(pr_anaId, pr_sampleCode, daAnalysisGraphic.AnalysisType.Saturation, pr_dtSamplesSat)
                    End If

                End If
            End If
        Else
            ' First point of a non-saturation run: the same initialisation, but into
            ' pr_startMeasure and pr_dtSamples.
            If pr_startMeasure <= 0 Then
                sDBPath = SharedFunctions.GetDBPath
                If pr_dbFunc.OpenDB(sDBPath, "", "", "", "") Then
                    pr_anaId = pr_daqDevice.GetParameter("ANALYSISID")
                    pr_startMeasure = pr_daqDevice.GetParameter("MEASURE")
                    pr_lastMeasureTime = Now
                    pr_sampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME")
                    pr_sampleCode = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION")
                    pr_tipoAnalisi = pr_daqDevice.GetParameter("ANALYSISTYPE")
                    pr_tipoCampione = pr_daqDevice.GetParameter("SAMPLETYPE")
                    pr_sampleTypeId = pr_dbFunc.GetSampleTypeId(pr_tipoCampione)
                    dagGraphic.AnalysisClear()
                    dhcGraphic.AnalysisType = prf_getAnalysisGraphicType(pr_tipoAnalisi, True)
                    dhcGraphic.SampleTypeParameters = pr_dbFunc.GetSampleTypeParametersDT(0)
                    dhcGraphic.SampleTypes = pr_dbFunc.GetSampleTypesDT(noMcl)

                    pr_dtSamples = pr_dbFunc.NewAnalysisSampleDT

                    pr_dbFunc.CloseDB()
                End If
            End If
            propVal2(0) = 0
            If pr_tipoAnalisi = "SAT" Then
                propVal2(1) = pCounter
            Else
                propVal2(1) = pCounter * pr_sampleTime
            End If
            propVal2(2) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
            propVal2(3) = pr_daqDevice.GetParameter("MEASURE")
            propVal2(4) = 0
            propVal2(5) = 0
            propVal2(6) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE")
            propVal2(7) = Now

            propVal(0) = propVal2(0)
            propVal(1) = propVal2(1)
            If pr_dtSamples.Rows.Find(propVal) Is Nothing Then
                pr_dtSamples.LoadDataRow(propVal2, True)
                If DateDiff(DateInterval.Second, pr_lastMeasureTime, Now) >= 5 Then
                    pr_lastMeasureTime = Now
                    dagGraphic.AnalysisClear()
                    ' Delta and percentage are taken from the first reading. A start of 1200 and a
                    ' current reading of 1140 give a delta of 60 and 5.0 %, shown as "MCO   60.0
                    ' µS 5.0%".
                    coDelta = pr_startMeasure - propVal2(3)
                    coDeltapercent = Math.Abs((coDelta * 100) / pr_startMeasure)

                    If pr_tipoAnalisi = "IST" Then
                        ' For IST the half difference is also computed (30 in the example above)
                        ' and replaces the delta in the title when dagGraphic.ISTC4 is set.
                        coIstValue = (pr_startMeasure / 2) - (propVal2(3) / 2)
                        dagGraphic.AddAnalysis(pr_anaId, pr_sampleCode, daAnalysisGraphic.AnalysisType.IST, pr_dtSamples)
                        If dagGraphic.ISTC4 Then
                            dagGraphic.GraphicTitle = pr_tipoAnalisi & "   " & Format(coIstValue, "##0.0") & " µS " & Format(coDeltapercent, "#0.0") & "%"
                        Else
                            dagGraphic.GraphicTitle = pr_tipoAnalisi & "   " & Format(coDelta, "##0.0") & " µS " & Format(coDeltapercent, "#0.0") & "%"
                        End If
                    Else
                        ' The curve uses the non-forecast mapping, so MCL is drawn as MCO, while
                        ' dhcGraphic received the forecast mapping when the run was set up.
                        dagGraphic.AddAnalysis(pr_anaId, pr_sampleCode, prf_getAnalysisGraphicType(pr_tipoAnalisi, False), pr_dtSamples)
                        dagGraphic.GraphicTitle = pr_tipoAnalisi & "   " & Format(coDelta, "##0.0") & " µS " & Format(coDeltapercent, "#0.0") & "%"
                    End If
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Maps the analysis code to the graph's type. pForecast matters only for MCL, which becomes
    ''' MCL with it and MCO without it; an unknown code or Nothing falls back to MCO.
    ''' </summary>
    Private Function prf_getAnalysisGraphicType(ByVal pAnalysisType As String, ByVal pForecast As Boolean) As DA.GraphicControls.daAnalysisGraphic.AnalysisType
        Select Case pAnalysisType
            Case "SAT"
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.Saturation
            Case "MCO"
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.MCO
            Case "MCC"
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.MCC
            Case "FST"
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.FST
            Case "MCL"
                If pForecast Then
                    Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.MCL
                Else
                    Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.MCO
                End If
            Case "IST"
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.IST
            Case Else
                Return DA.GraphicControls.daAnalysisGraphic.AnalysisType.MCO
        End Select

    End Function

#End Region

End Class
