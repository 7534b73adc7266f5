' Reads device status messages, queues them and processes them one at a time off the UI thread,
' and draws the analysis graph from the device's readings. The device's OnComm handler reads each
' status, filters it, and appends it under pr_rxStatusMutex to a fixed array that is used as a
' queue. A single background worker takes statuses from the front in arrival order and passes each
' to prs_runDeviceComm. That method sends window, parameter, history and analysis events to
' RunEventCommand on the UI thread, and sends other statuses to SetResponse or to the
' close-on-error path. pr_deviceCommRunning is shared with OnComm, which drops unlisted statuses
' while one is being processed. The graph helpers keep measure rows in DataTables keyed by counter
' and redraw at most every five seconds.
Imports Telerik
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports System.Threading
Imports System.ServiceModel
Imports ReportViewer
Imports ReportViewer.reports
Imports DA.DB
Imports makShareFunctions
Imports DA.Controls
Imports DA.Graphics
Imports DA.GraphicControls
Imports msDynamicLoad.Core.Logging
Imports telerik.reporting
Imports DA.Graphics.Chart
Imports TeltaVan.Devices.Controllers.DBSImplementations.Data

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region " Declarations "

    ' True from the moment a worker is started until it finds the queue empty. Guarded by
    ' pr_rxStatusMutex.
    Private pr_rxWorkerActive As Boolean = False

#End Region

#Region " daqDevice Communication"

    ''' <summary>
    ''' Runs on the queue worker thread, one status at a time. pr_deviceCommRunning stays True for
    ''' the whole call, so that pr_daqDevice_OnComm can drop unlisted statuses that arrive
    ''' meanwhile.
    ''' </summary>
    Private Sub prs_runDeviceComm(ByRef pStatus As TeltaVan.Devices.Data.daDAQCommStatus)
        pr_deviceCommRunning = True
        Dim anIcCommEvent As String = pStatus.GetParameter("DAQCOMMEVENT", False)
        Dim strStatus As String = pStatus.GetParameter("DAQCOMMSTATUS", False)
        Select Case anIcCommEvent
            ' Any event in this list gets its two data fields passed to RunEventCommand. An event
            ' outside the list goes straight to the status handling below.
            Case "LOCK WINDOW", "UNLOCK WINDOW", "CLOSE WINDOW", "CHECK WINDOW", "PARAMETER MCLDURATION", "PARAMETER ISTC 1", "PARAMETER ISTC 2", "PARAMETER PROBECALIBRATIONDURATION", "PARAMETER FLAGS", "HISTORY SYNC REQUEST", "ANALYSIS STARTED", "ANALYSIS STATUS"
                Dim anIcCommData1 As String = pStatus.GetParameter("DAQCOMMDATA1", False)
                Dim anIcCommData2 As String = pStatus.GetParameter("DAQCOMMDATA2", False)
                daDAQDBSFunctions.WriteLog("DEBUG", "rfPanel", "onComm " & anIcCommEvent)
                RunEventCommand(anIcCommEvent, anIcCommData1, anIcCommData2)
                ' ANALYSIS STATUS is the only listed event that also falls through to SetResponse.
                ' Every other listed event ends here. For those, an ALREADY WORKING status only
                ' sets pr_alreadyWorking, which later makes prs_refreshAnalysisGraphic show the
                ' not-available message.
                If anIcCommEvent <> "ANALYSIS STATUS" Then
                    If strStatus = "ALREADY WORKING" Then
                        pr_alreadyWorking = True
                    End If
                    pr_deviceCommRunning = False
                    Exit Sub
                End If

            Case Else
        End Select


        ' RESET ON ERROR closes the panel with a communication error. Any other status first
        ' leaves the close-on-error state and is then passed on to SetResponse.
        If strStatus = "RESET ON ERROR" Then
            prs_closeOnError("COMMUNICATION ERROR")
        Else
            prs_exitCloseOnError()
            Me.SetResponse(strStatus)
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
        ' When called from the queue worker, the method calls itself again on the UI thread
        ' through Invoke and returns. Only the UI-thread pass changes rlCommandStatus and the
        ' graph state.
        If Me.rlCommandStatus.InvokeRequired Then
            Dim d As New RunEventCommandCallback(AddressOf RunEventCommand)
            Try
                ' Invoke blocks the worker until the UI thread has finished. The worker's next
                ' status therefore cannot start before this one is shown. A failed invoke is only
                ' logged, and a failure of the log itself is swallowed.
                Me.Invoke(d, New Object() {pCommEvent, pData1, pData2})
            Catch ex As Exception
                Try
                    TeltaVan.Devices.Data.daDAQDBSFunctions.WriteLog("EXCEPTION", "rfPanel", "INVOKE RunEventCommand " & pCommEvent & ": " & ex.Message)
                Catch exlog As Exception
                End Try
            End Try
            Return
        End If

        Dim lError As Integer = 0
        Try
            ' If Touch throws, the event is dropped without any status text or log entry.
            utlCommunication.Touch()
        Catch
            Return
        End Try

        Select Case pCommEvent
            Case "LOCK WINDOW", "UNLOCK WINDOW", "CLOSE WINDOW", "CHECK WINDOW",
                 "PARAMETER MCLDURATION", "PARAMETER ISTC 1", "PARAMETER ISTC 2", "PARAMETER PROBECALIBRATIONDURATION", "PARAMETER FLAGS"
                Try
                    ' pData2 is read as hex. "0000" gives 0, which means success, and "00FF" gives
                    ' 255, which is an error. Text that is not hex, such as "ZZ", throws and
                    ' becomes -1, so it is also treated as an error.
                    lError = Convert.ToInt32(pData2, 16)
                Catch ex As Exception
                    lError = -1
                End Try
                ' Any nonzero code shows the event name followed by ERROR and the raw hex text,
                ' and logs the window as well.
                If lError <> 0 Then
                    rlCommandStatus.Text = pCommEvent & " ERROR " & pData2
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel", pCommEvent & " window " & pData1 & " error " & pData2)
                Else
                    rlCommandStatus.Text = pCommEvent
                    ' A parameter confirmed by the device is shown again with its new value.
                    If pCommEvent.StartsWith("PARAMETER") AndAlso Not pr_lockParameters Then
                        ' The refresh is skipped while pr_lockParameters is set. The device model
                        ' is read from the device parameters on each call.
                        prs_refreshParameters(CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False)))
                    End If
                End If

            Case "HISTORY SYNC REQUEST"
                ' The device asks for the history of a window: it is sent with HISTRY.
                Try
                    ' Both hex fields are sent back as decimal numbers. For example, pData1 "0A"
                    ' and pData2 "10" write "HISTRY|10&16". A field that is not hex throws before
                    ' anything is written, and only the log records it.
                    pr_daqDevice.Write("HISTRY|" & Convert.ToInt32(pData1, 16) & "&" & Convert.ToInt32(pData2, 16))
                Catch ex As Exception
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel", pCommEvent & " " & pData1 & " " & pData2 & ": " & ex.Message)
                End Try

            Case "ANALYSIS STARTED", "ANALYSIS STATUS"
                ' A reply counts as an error when pData1, after trimming and upper-casing, starts
                ' with ERR, for example " err 3". A Nothing pData1 is treated as a normal status.
                If pData1 IsNot Nothing AndAlso pData1.Trim.ToUpper.StartsWith("ERR") Then
                    rlCommandStatus.Text = pCommEvent & " " & pData1
                    daDAQDBSFunctions.WriteLog("ERROR", "rfPanel", pCommEvent & " " & pData1 & " " & pData2)
                    ' Only a failed start clears pr_startAnalysisLocked and opens the alert, as a
                    ' plain message with no Yes/No and no action. A failed ANALYSIS STATUS only
                    ' updates the label and the log.
                    If pCommEvent = "ANALYSIS STARTED" Then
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
#End Region


#Region " Gestione Finestra"

#Region " Lista Eventi da eseguiure"

    ''' <summary>
    ''' Appends a status to the queue under pr_rxStatusMutex. It releases the mutex before calling
    ''' prs_startCheckRxStatus, and it starts the worker on every path, including when the status is
    ''' dropped.
    ''' </summary>
    Private Sub prs_addRxStatus(ByRef pStatus As TeltaVan.Devices.Data.daDAQCommStatus, ByVal pInsert As Boolean)
        pr_rxStatusMutex.WaitOne()
        Dim newStatus As String
        Dim lastStatus As String
        newStatus = pStatus.GetParameter("DAQCOMMSTATUS", False)
        ' Duplicates are removed only once more than five statuses are waiting. For example, with
        ' 6 queued and the last one READING DATA, another READING DATA is dropped. With 5 or fewer
        ' queued, repeats are kept.
        If pr_rxStatusCount > 5 Then
            lastStatus = pr_rxStatus(pr_rxStatusCount - 1).GetParameter("DAQCOMMSTATUS", False)
            If newStatus = lastStatus Then
                pr_rxStatusMutex.ReleaseMutex()
                prs_startCheckRxStatus()
                Exit Sub
            End If
        End If

        ' Statuses with pInsert False are accepted only while fewer than 100 are waiting. Statuses
        ' with pInsert True may fill up to CO_MAX_RX_STATUS. When the limit is reached, the status
        ' is silently lost.
        If pr_rxStatusCount < CO_MAX_RX_STATUS AndAlso (pr_rxStatusCount < 100 OrElse pInsert) Then
            pr_rxStatus(pr_rxStatusCount) = pStatus
            pr_rxStatusCount += 1
        End If
        pr_rxStatusMutex.ReleaseMutex()
        prs_startCheckRxStatus()
    End Sub

    ''' <summary>
    ''' Worker body started by prs_startCheckRxStatus. It drains the queue front to back, calling
    ''' prs_runDeviceComm for each status, and exits once it finds the queue empty.
    ''' </summary>
    Protected Sub prs_threadCheckRxStatus()
        Dim retrieved As Boolean
        Dim status As TeltaVan.Devices.Data.daDAQCommStatus
        Dim i As Integer

        'Retrieve a status
        pr_rxStatusMutex.WaitOne()
        ' The front item is removed by shifting every later slot down by one, while the mutex is
        ' held, so producers never see a half-shifted array.
        If pr_rxStatusCount > 0 Then
            status = pr_rxStatus(0)
            For i = 0 To pr_rxStatusCount - 1
                pr_rxStatus(i) = pr_rxStatus(i + 1)
            Next
            pr_rxStatusCount -= 1
            retrieved = True
        Else
            retrieved = False
            ' The flag is cleared while the same mutex is still held as the emptiness check. A
            ' status added after this point therefore finds no active worker and starts a new one,
            ' so no status is left unprocessed.
            pr_rxWorkerActive = False
        End If
        pr_rxStatusMutex.ReleaseMutex()

        ' prs_runDeviceComm is called with the mutex released, so OnComm can keep queueing while a
        ' status is handled on the UI thread.
        While retrieved
            'Execute a status
            prs_runDeviceComm(status)

            'Retrieve a status to run
            retrieved = False
            ' The 200 ms pause after each status leaves time for the application to process the
            ' events raised by the previous one before the next one runs.
            Thread.Sleep(200) 'Devo dare il tempo che dibbano essere eseguiti gli eventi da parte dell'applicazione
            pr_rxStatusMutex.WaitOne()
            If pr_rxStatusCount > 0 Then
                status = pr_rxStatus(0)
                For i = 0 To pr_rxStatusCount - 1
                    pr_rxStatus(i) = pr_rxStatus(i + 1)
                Next
                pr_rxStatusCount -= 1
                retrieved = True
            Else
                ' Same rule as above: the worker ends and marks itself inactive in a single locked
                ' step.
                pr_rxWorkerActive = False
            End If
            pr_rxStatusMutex.ReleaseMutex()
        End While
    End Sub

    ''' <summary>
    ''' Creates a new thread for every worker run. The flag is tested and set under
    ''' pr_rxStatusMutex, so two callers cannot both start a worker.
    ''' </summary>
    Protected Sub prs_startCheckRxStatus()
        ' A new worker is started only when none is active. Statuses are therefore handled one at a
        ' time, in arrival order. The worker ends as soon as the queue is empty and is started
        ' again by the next prs_addRxStatus.
        pr_rxStatusMutex.WaitOne()
        If Not pr_rxWorkerActive Then
            pr_rxWorkerActive = True
            pr_checkRxStatusThread = New Thread(AddressOf prs_threadCheckRxStatus)
            pr_checkRxStatusThread.Start()
        End If
        pr_rxStatusMutex.ReleaseMutex()
    End Sub

#End Region

#Region " ON COMM"

    ''' <summary>
    ''' Reads one status from the device and decides whether to queue it. updateStatus becomes the
    ''' pInsert argument of prs_addRxStatus, letting the statuses it marks go past the 100-item
    ''' limit.
    ''' </summary>
    Private Sub pr_daqDevice_OnComm() Handles pr_daqDevice.OnComm
        'Lettura eventi attivati dal Device
        Dim strCommEvent As String
        Dim strCommStatus As String
        Dim updateStatus As Boolean = False
        Dim rx As Object = pr_daqDevice.Read
        If rx IsNot Nothing Then
            Dim status As TeltaVan.Devices.Data.daDAQCommStatus = rx
            strCommEvent = status.GetParameter("DAQCOMMEVENT", False)
            strCommStatus = status.GetParameter("DAQCOMMSTATUS", False)


            ' Window, parameter, history and analysis-start events are logged and always queued
            ' with insert allowed.
            Select Case strCommEvent
                Case "LOCK WINDOW", "UNLOCK WINDOW", "CLOSE WINDOW", "CHECK WINDOW", "PARAMETER MCLDURATION", "PARAMETER ISTC 1", "PARAMETER ISTC 2", "PARAMETER PROBECALIBRATIONDURATION", "PARAMETER FLAGS", "HISTORY SYNC REQUEST", "ANALYSIS STARTED"
                    daDAQDBSFunctions.WriteLog("ONCOMM",
                     "pr_daqDevice onComm DAQCOMMEVENT " & strCommEvent & " DAQCOMMSTATUS " & strCommStatus, pr_ip)
                    updateStatus = True

                Case "ANALYSIS STATUS"

                    ' ANALYSIS STATUS is queued without logging and without insert, so it is
                    ' subject to the 100-item cap and to duplicate removal.
                    GoTo manageMCO
                Case Else


                    ' For other events the decision depends on the status. The listed statuses are
                    ' logged and queued with insert allowed. PWR ON and PWR ON SYNCRONIZING are
                    ' queued quietly, without insert.
                    Select Case strCommStatus
                        Case "OFF", "READING DATA",
                          "ALREADY WORKING", "CALIBRATION SAVED",
                          "ANALYSIS SAVED", "ANALYSIS NOT SAVED",
                          "PROBE INSERTED",
                          "DEVICE RESET",
                          "SENDING DEVICE UPGRADE", "UPGRADING"
                            daDAQDBSFunctions.WriteLog("ONCOMM",
                                                       "pr_daqDevice onComm DAQCOMMSTATUS " & strCommStatus, pr_ip)
                            updateStatus = True

                        Case "PWR ON", "PWR ON SYNCRONIZING"

                        Case Else
                            ' Any other status, RESET ON ERROR included, is discarded when it
                            ' arrives while prs_runDeviceComm is busy. Otherwise it is queued
                            ' without insert.
                            If pr_deviceCommRunning Then
                                Exit Sub
                            End If
                    End Select
            End Select
manageMCO:
            ' Every path that reaches this label queues the status. Only the early Exit Sub above
            ' skips it.
            prs_addRxStatus(status, updateStatus)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shows a user control as a dialog centered on the form. Nothing is shown when the control is
    ''' Nothing or the panel has no ParentForm.
    ''' </summary>
    Protected Sub prs_showDialog(ByRef pUC As System.Windows.Forms.UserControl)
        daDAQDBSFunctions.WriteLog("DEBUG", "rfPanel SHOWING DIALOG", If(pUC Is Nothing, "", pUC.Name))
        If pUC Is Nothing OrElse Me.ParentForm Is Nothing Then
            Exit Sub
        End If
        ' A control that is already visible is only re-centered, and not while the form is
        ' minimized.
        If pUC.Visible Then
            If Not Me.WindowState = FormWindowState.Minimized Then
                pUC.Top = (Me.Height - pUC.Height) / 2
                pUC.Left = (Me.Width - pUC.Width) / 2
            End If
        Else
            ' A hidden control first restores a minimized form, so the centering uses the real
            ' size. For example, a 600-high form and a 200-high control give Top 200.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If

            pUC.Top = (Me.Height - pUC.Height) / 2
            pUC.Left = (Me.Width - pUC.Width) / 2
            daDAQDBSFunctions.WriteLog("DEBUG", "rfPanel SHOW DIALOG", pUC.Name)
            pUC.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Hides the control and logs the action. A Nothing or already hidden control is ignored, so
    ''' repeated calls are harmless.
    ''' </summary>
    Protected Sub prs_hideDialog(ByRef pUC As System.Windows.Forms.UserControl)
        If pUC Is Nothing OrElse Not pUC.Visible Then
            Exit Sub
        End If
        daDAQDBSFunctions.WriteLog("DEBUG", "rfPanel HIDE DIALOG", pUC.Name)
        pUC.Visible = False
    End Sub


#End Region

#Region " Grafico"


#Region " Declarations"
    ''' <summary>
    ''' Resets the graph to an empty relative (REL) view without ISTC display, then, if the database
    ''' opens, draws a single starting point for the given sample. It replaces pr_dtSamples with a
    ''' new one-row table.
    ''' </summary>
    Private Sub prs_clearGraphic(ByVal pAnalysisType As String, ByVal pSample As String, ByVal pSampleType As String)
        Dim showIst As Boolean
        Dim data(7) As Object
        Dim retValue As Boolean
        Dim databasePath As String

        ' When the claristar module is enabled, the sample-type list is loaded with showIst False.
        showIst = Not RabInfo.IsModuleEnabled("claristar")
        udgGrafico.SampleTypeDT = pr_dbFunc.GetSampleTypesDT(showIst)
        udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
        udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_daqGraphicEmptyMessage
        udgGrafico.GraphicClear()
        udgGrafico.GraphicType = "REL"
        udgGrafico.ISTCDisplay = False

        databasePath = SharedFunctions.GetDBPath()
        retValue = pr_dbFunc.OpenDB(databasePath, "", "", "", "")
        ' If the database cannot be opened, the graph stays cleared and shows only the empty
        ' message, and pr_dtSamples is left unchanged.
        If retValue Then
            pr_dtSamples = pr_dbFunc.NewAnalysisSampleDT()
            ' The starting row uses key 0,0. It holds the current sample temperature in columns 2
            ' and 6, the current measure in column 3, zeros in columns 4 and 5, and the current
            ' time.
            data(0) = 0
            data(1) = 0
            data(2) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
            data(3) = pr_daqDevice.GetParameter("MEASURE", False)
            data(4) = 0
            data(5) = 0
            data(6) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
            data(7) = Now
            pr_dtSamples.LoadDataRow(data, True)
            udgGrafico.GraphicAdd(0, _
                                  pSample, _
                                  pSample, _
                                  "", _
                                  pr_dbFunc.GetSampleTypeId(pSampleType), _
                                  pAnalysisType, _
                                  pr_dtSamples, _
                                  pr_filterPointsCount, _
                                  False, _
                                  0)
            pr_dbFunc.CloseDB()
        End If

    End Sub

    ''' <summary>
    ''' Adds the device's current reading to the analysis graph. pCounter gives the x value and
    ''' pStatusStep selects the saturation or relative path. The first call of each path sets the
    ''' path up. Later calls add rows and redraw at most every five seconds.
    ''' </summary>
    Private Sub prs_refreshAnalysisGraphic(ByVal pCounter As Integer, ByVal pStatusStep As String)
        Dim databasePath As String, retValue As Boolean, showIst As Boolean
        Dim delta As Decimal, percentual As Decimal


        Dim data(7) As Object
        Dim index(1) As Object
        Dim scale As String, deltaIst As Decimal
        showIst = Not RabInfo.IsModuleEnabled("claristar")
        ' Once the device has reported ALREADY WORKING, the graph only shows the not-available
        ' message and no readings are added.
        If pr_alreadyWorking Then
            udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_ugGraphicNotAvailableMessage
            udgGrafico.GraphicClear()
        Else
            scale = pr_daqDevice.GetParameter("MEASURESCALE", False)
            If scale Is Nothing Then
                scale = "###0"
            ElseIf InStr(scale, ".") > 0 Then
                scale = "###0.0"
            Else
                scale = "###0"
            End If

            ' The saturation steps are drawn only while the sample temperature lies between the
            ' saturation bottom and top temperatures, inclusive. Outside that range the call does
            ' nothing.
            If pStatusStep = "SATDOWNMEM" OrElse pStatusStep = "SATUPMEM" Then
                If pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) >= pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False) AndAlso _
                    pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False) <= pr_daqDevice.GetParameter("SATURATIONTOPTEMPERATURE", False) Then
                    ' The setup runs only while the saturation baseline is zero or below. It
                    ' captures the analysis id, starting measure, sample time, description and
                    ' types, and starts a new pr_dtSamplesSat. Later calls reuse these values.
                    If pr_startMeasureSat <= 0 Then
                        databasePath = SharedFunctions.GetDBPath()
                        retValue = pr_dbFunc.OpenDB(databasePath, "", "", "", "")
                        If retValue Then
                            pr_anaId = pr_daqDevice.GetParameter("ANALYSISID", False)
                            pr_startMeasureSat = pr_daqDevice.GetParameter("MEASURE", False)
                            pr_lastMeasureTime = Now
                            pr_sampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
                            pr_sampleCode = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                            pr_tipoAnalisi = pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                            pr_tipoCampione = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                            pr_sampleTypeId = pr_dbFunc.GetSampleTypeId(pr_tipoCampione)
                            Me.udgGrafico.SampleTypeDT = pr_dbFunc.GetSampleTypesDT(showIst)
                            Me.udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                            udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_ugGraphicEmptyMessage
                            Me.udgGrafico.GraphicClear()
                            Me.udgGrafico.GraphicType = "SAT"
                            Me.udgGrafico.ISTCDisplay = False
                            pr_dtSamplesSat = pr_dbFunc.NewAnalysisSampleDT()
                            pr_dbFunc.CloseDB()
                        End If
                    Else
                        Me.udgGrafico.GraphicType = "SAT"
                    End If

                    ' For SAT analyses the x value is the raw counter. Otherwise it is counter
                    ' times sample time, so counter 12 with sample time 5 gives 60.
                    data(0) = 0
                    If pr_tipoAnalisi = "SAT" Then
                        data(1) = pCounter
                    Else
                        data(1) = pCounter * pr_sampleTime
                    End If
                    data(2) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                    data(3) = pr_daqDevice.GetParameter("MEASURE", False)
                    ' SATDOWNMEM copies the measure into column 5, while SATUPMEM copies it into
                    ' column 4. The other of the two columns gets 0.
                    If pStatusStep = "SATDOWNMEM" Then
                        data(4) = 0
                        data(5) = data(3)
                    Else
                        data(4) = data(3)
                        data(5) = 0
                    End If
                    data(6) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                    data(7) = Now
                    index(0) = data(0)
                    index(1) = data(1)

                    ' Rows are keyed by columns 0 and 1. A repeated counter finds an existing row
                    ' and is skipped. The table is Nothing if setup could not open the database.
                    If pr_dtSamplesSat IsNot Nothing AndAlso pr_dtSamplesSat.Rows.Find(index) Is Nothing Then
                        pr_dtSamplesSat.LoadDataRow(data, True)
                        ' The graph is rebuilt from the whole table only when at least five
                        ' seconds have passed since the last redraw or setup. Rows received in
                        ' between are kept and appear on the next redraw.
                        If DateDiff(DateInterval.Second, pr_lastMeasureTime, Now) >= 5 Then
                            pr_lastMeasureTime = Now
                            udgGrafico.GraphicClear()
                            delta = pr_startMeasureSat - data(3)
                            percentual = Math.Abs(delta * 100 / pr_startMeasureSat)

                            Me.udgGrafico.GraphicAdd(pr_anaId, _
                                       pr_sampleCode, _
                                       pr_tipoAnalisi, _
                                       "", _
                                       pr_sampleTypeId, _
                                       pr_tipoAnalisi, _
                                       pr_dtSamplesSat, _
                                       pr_filterPointsCount, _
                                       True, _
                                       pr_daqDevice.GetParameter("SATURATIONBOTTOMTEMPERATURE", False))
                        End If
                    End If
                End If
            Else

                ' Same baseline rule as the saturation path, but it uses pr_startMeasure and
                ' pr_dtSamples. The view is set to REL, with ISTC display only for IST analyses.
                If pr_startMeasure <= 0 Then
                    databasePath = SharedFunctions.GetDBPath()
                    retValue = pr_dbFunc.OpenDB(databasePath, "", "", "", "")
                    If retValue Then
                        pr_anaId = pr_daqDevice.GetParameter("ANALYSISID", False)
                        pr_startMeasure = pr_daqDevice.GetParameter("MEASURE", False)
                        pr_lastMeasureTime = Now
                        pr_sampleTime = pr_daqDevice.GetParameter("MCOSAMPLETIME", False)
                        pr_sampleCode = pr_daqDevice.GetParameter("ANALYSISDESCRIPTION", False)
                        pr_tipoAnalisi = pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                        pr_tipoCampione = pr_daqDevice.GetParameter("SAMPLETYPE", False)
                        pr_sampleTypeId = pr_dbFunc.GetSampleTypeId(pr_tipoCampione)
                        Me.udgGrafico.SampleTypeDT = pr_dbFunc.GetSampleTypesDT(showIst)
                        Me.udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                        udgGrafico.ugGraphic.EmptyMessage = My.Resources.PI_ugGraphicEmptyMessage
                        Me.udgGrafico.GraphicClear()
                        Me.udgGrafico.GraphicType = "REL"
                        ' ISTC display is on only when the analysis type is IST.
                        Me.udgGrafico.ISTCDisplay = (pr_tipoAnalisi = "IST")
                        pr_dtSamples = pr_dbFunc.NewAnalysisSampleDT()
                        pr_dbFunc.CloseDB()
                    End If
                End If
                data(0) = 0
                If pr_tipoAnalisi = "SAT" Then
                    data(1) = pCounter
                Else
                    data(1) = pCounter * pr_sampleTime
                End If
                data(2) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                data(3) = pr_daqDevice.GetParameter("MEASURE", False)
                data(4) = 0
                data(5) = 0
                data(6) = pr_daqDevice.GetParameter("SAMPLETEMPERATURE", False)
                data(7) = Now
                index(0) = data(0)
                index(1) = data(1)

                ' Same key check as above. Columns 4 and 5 stay zero on this path.
                If pr_dtSamples IsNot Nothing AndAlso pr_dtSamples.Rows.Find(index) Is Nothing Then
                    pr_dtSamples.LoadDataRow(data, True)
                    ' The same five-second redraw rule applies here, and the graph is rebuilt from
                    ' every row collected so far.
                    If DateDiff(DateInterval.Second, pr_lastMeasureTime, Now) >= 5 Then
                        pr_lastMeasureTime = Now
                        udgGrafico.GraphicClear()
                        ' The delta is the starting measure minus the current one, and the
                        ' percentage is its absolute value against the start. For example, start
                        ' 1000 and now 950 give 50.0 µS and 5.0%.
                        delta = pr_startMeasure - data(3)
                        percentual = Math.Abs(delta * 100 / pr_startMeasure)
                        ' For IST the second label shows half the difference: with the same
                        ' numbers, 500 - 475 gives 25.0 µS. It is drawn with a filter point count
                        ' of 1, while other types use pr_filterPointsCount and an empty second
                        ' label.
                        If pr_tipoAnalisi = "IST" Then
                            deltaIst = pr_startMeasure / 2 - data(3) / 2

                            Me.udgGrafico.GraphicAdd(pr_anaId, _
                                       pr_sampleCode, _
                                       pr_tipoAnalisi & "   " & Format(delta, "##0.0") & " µS " & Format(percentual, "#0.0") & "%", _
                                       pr_tipoAnalisi & "   " & Format(deltaIst, "##0.0") & " µS " & Format(percentual, "#0.0") & "%", _
                                       pr_sampleTypeId, _
                                       pr_tipoAnalisi, _
                                       pr_dtSamples, _
                                       1, _
                                       True, _
                                       0)
                        Else

                            Me.udgGrafico.GraphicAdd(pr_anaId, _
                                      pr_sampleCode, _
                                      pr_tipoAnalisi & "   " & Format(delta, "##0.0") & " µS " & Format(percentual, "#0.0") & "%", _
                                      "", _
                                      pr_sampleTypeId, _
                                      pr_tipoAnalisi, _
                                      pr_dtSamples, _
                                      pr_filterPointsCount, _
                                      True, _
                                      0)
                        End If
                    End If
                End If
            End If
        End If

    End Sub
#End Region

#End Region

#Region " Interfaccia Grafica"
#End Region
End Class
