' Shows live device samples and notes in a chart form that other threads feed while the screen
' keeps redrawing. Producers call AddNewData and AddNewNote, which copy each item into growable
' buffers guarded by one mutex. A one-second System.Timers.Timer drains those buffers in
' prs_loadBuffer and passes the batch to daDeviceGraphic between StartNewData and EndNewData.
' Repaints, time scrolling and closing are sent to the UI thread through Invoke with the delegates
' below. The public properties read and write the chart's appearance directly and keep no state of
' their own.
Imports System
Imports System.Timers

Public Class rfDeviceGraphicsOnline
    Private pr_deviceGraphic As daDeviceGraphic
    Private pr_devicesOnline As New daDeviceTests(True)
    ''' <summary>
    ''' These delegates let a method call itself again on the UI thread through Me.Invoke when it is
    ''' reached from the timer or another thread.
    ''' </summary>
    Public Delegate Sub prs_updateGraphicCallback()
    Public Delegate Sub FormCloseCallback()
    Public Delegate Sub prs_changeStartTimeCallback(ByVal pTimeScroll As Integer)
    ''' <summary>
    ''' Guards both buffers and both counters; every reader and writer of those fields holds it.
    ''' </summary>
    Private pr_deviceOnlineMutex As New Threading.Mutex
    ''' <summary>
    ''' The handler is attached with AddHandler in the constructor, not with a Handles clause.
    ''' </summary>
    Private WithEvents pr_graphicsTimer As System.Timers.Timer
    ''' <summary>
    ''' Number of pending samples, which is also the next free slot; it goes back to 0 each time
    ''' prs_loadBuffer drains the buffer.
    ''' </summary>
    Private pr_onlineBufferIndex As Int16
    ''' <summary>
    ''' Parallel to pr_onlineDataBuffer: slot i holds the device name for sample i, so both arrays
    ''' are always resized together.
    ''' </summary>
    Private pr_onlineDeviceBuffer(100) As String
    Private pr_onlineDataBuffer(100) As SharedFunctions.TestData
    ''' <summary>
    ''' Number of pending notes in pr_onlineNoteBuffer, reset to 0 when the notes are drained.
    ''' </summary>
    Private pr_onlineNoteBufferIndex As Int16
    Private pr_onlineNoteBuffer(10) As SharedFunctions.TestNote


    ''' <summary>
    ''' Drops the sample without error if the mutex cannot be taken within 100 ms, so a busy drain
    ''' never blocks the caller for long.
    ''' </summary>
    Public Sub AddNewData(ByVal pDevice As String, ByRef pData As SharedFunctions.TestData)
        If Not pr_deviceOnlineMutex.WaitOne(100) Then
            Exit Sub
        End If

        ' Grows both arrays by 100 slots when full: the initial 101 slots (0 to 100) become 202
        ' once the index reaches 101.
        If pr_onlineBufferIndex >= pr_onlineDataBuffer.Length Then
            ReDim Preserve pr_onlineDataBuffer(pr_onlineBufferIndex + 100)
            ReDim Preserve pr_onlineDeviceBuffer(pr_onlineBufferIndex + 100)
        End If
        ' Copies the sample field by field into a new entry, so later changes to pData by the
        ' caller do not alter the buffered value.
        pr_onlineDataBuffer(pr_onlineBufferIndex) = New SharedFunctions.TestData
        pr_onlineDataBuffer(pr_onlineBufferIndex).BathTemperature = pData.BathTemperature
        pr_onlineDataBuffer(pr_onlineBufferIndex).SampleMeasure = pData.SampleMeasure
        pr_onlineDataBuffer(pr_onlineBufferIndex).SampleTemperature = pData.SampleTemperature
        pr_onlineDataBuffer(pr_onlineBufferIndex).SampleTime = pData.SampleTime
        pr_onlineDataBuffer(pr_onlineBufferIndex).Status = pData.Status
        pr_onlineDataBuffer(pr_onlineBufferIndex).DisplayStatus = pData.DisplayStatus
        pr_onlineDataBuffer(pr_onlineBufferIndex).SampleSeconds = pData.SampleSeconds
        pr_onlineDeviceBuffer(pr_onlineBufferIndex) = pDevice
        pr_onlineBufferIndex = pr_onlineBufferIndex + 1
        pr_deviceOnlineMutex.ReleaseMutex()
    End Sub

    Public Sub AddNewNote(ByRef pNote As SharedFunctions.TestNote)
        ' Unlike AddNewData this waits without a timeout, so a note is never dropped but the
        ' caller can block.
        pr_deviceOnlineMutex.WaitOne()
        ' Grows in steps of 10: the initial 11 slots become 22 once the index reaches 11.
        If pr_onlineNoteBufferIndex >= pr_onlineNoteBuffer.Length Then
            ReDim Preserve pr_onlineNoteBuffer(pr_onlineNoteBufferIndex + 10)
        End If
        pr_onlineNoteBuffer(pr_onlineNoteBufferIndex) = New SharedFunctions.TestNote
        pr_onlineNoteBuffer(pr_onlineNoteBufferIndex).DeviceName = pNote.DeviceName
        pr_onlineNoteBuffer(pr_onlineNoteBufferIndex).NoteTime = pNote.NoteTime
        pr_onlineNoteBuffer(pr_onlineNoteBufferIndex).NoteSeconds = pNote.NoteSeconds
        pr_onlineNoteBuffer(pr_onlineNoteBufferIndex).Notes = pNote.Notes
        pr_onlineNoteBufferIndex = pr_onlineNoteBufferIndex + 1
        pr_deviceOnlineMutex.ReleaseMutex()
    End Sub

    ''' <summary>
    ''' Runs on the timer thread and moves everything buffered since the last tick into the chart.
    ''' </summary>
    Private Sub prs_loadBuffer()
        Dim lastDataIndex As Int16
        Dim lastNoteIndex As Int16
        Dim lastDevice(1) As String
        Dim lastData(1) As SharedFunctions.TestData
        Dim lastNote(1) As SharedFunctions.TestNote
        Dim i As Integer
        ' If the mutex is busy for 10 ms this tick is skipped; the buffered items stay and are
        ' picked up on a later tick.
        If Not pr_deviceOnlineMutex.WaitOne(10) Then
            Exit Sub
        End If
        Try
            lastDataIndex = 0
            lastNoteIndex = 0
            If pr_onlineBufferIndex > 0 Then
                lastDataIndex = pr_onlineBufferIndex
                ' Snapshots the pending samples into local arrays so the mutex can be released
                ' before the slower chart work starts.
                ReDim lastData(pr_onlineBufferIndex)
                ReDim lastDevice(pr_onlineBufferIndex)
                For i = 0 To pr_onlineBufferIndex - 1
                    lastData(i) = New SharedFunctions.TestData
                    lastData(i).BathTemperature = pr_onlineDataBuffer(i).BathTemperature
                    lastData(i).SampleMeasure = pr_onlineDataBuffer(i).SampleMeasure
                    lastData(i).SampleTemperature = pr_onlineDataBuffer(i).SampleTemperature
                    lastData(i).SampleTime = pr_onlineDataBuffer(i).SampleTime
                    lastData(i).Status = pr_onlineDataBuffer(i).Status
                    lastData(i).DisplayStatus = pr_onlineDataBuffer(i).DisplayStatus
                    lastData(i).SampleSeconds = pr_onlineDataBuffer(i).SampleSeconds
                    lastDevice(i) = pr_onlineDeviceBuffer(i)
                Next
                ' Resetting the counter empties the buffer, so producers start again from slot 0.
                pr_onlineBufferIndex = 0
            End If
        Catch ex As Exception
            ' On any copy error the pending samples are discarded and nothing from this batch is
            ' drawn.
            pr_onlineBufferIndex = 0
            lastDataIndex = 0
        End Try
        Try
            If pr_onlineNoteBufferIndex > 0 Then
                lastNoteIndex = pr_onlineNoteBufferIndex
                ReDim lastNote(pr_onlineNoteBufferIndex)
                For i = 0 To pr_onlineNoteBufferIndex - 1
                    lastNote(i) = New SharedFunctions.TestNote
                    lastNote(i).DeviceName = pr_onlineNoteBuffer(i).DeviceName
                    lastNote(i).NoteTime = pr_onlineNoteBuffer(i).NoteTime
                    lastNote(i).NoteSeconds = pr_onlineNoteBuffer(i).NoteSeconds
                    lastNote(i).Notes = pr_onlineNoteBuffer(i).Notes
                Next
                pr_onlineNoteBufferIndex = 0
            End If
        Catch ex As Exception
            pr_onlineNoteBufferIndex = 0
            lastNoteIndex = 0
        End Try
        ' Released before the chart calls, so producers are not blocked while the graph is built
        ' and repainted.
        pr_deviceOnlineMutex.ReleaseMutex()
        ' The batch is always bracketed by StartNewData and EndNewData, even when it is empty or
        ' adding fails.
        pr_deviceGraphic.StartNewData()
        Try
            For i = 0 To lastDataIndex - 1
                pr_deviceGraphic.AddNewData(lastDevice(i), lastData(i))
            Next
            For i = 0 To lastNoteIndex - 1
                pr_deviceGraphic.AddNewNote(lastNote(i).DeviceName, lastNote(i))
            Next
            ' Repaints only when at least one sample or note was added in this batch.
            If lastDataIndex > 0 Or lastNoteIndex > 0 Then
                prs_updateGraphic()
            End If
        Catch ex As Exception
            lastDataIndex = 0
            lastNoteIndex = 0
        End Try

        pr_deviceGraphic.EndNewData()
    End Sub

    ''' <summary>
    ''' Marshals the repaint to the UI thread when called from the timer thread; any exception from
    ''' Invoke is ignored.
    ''' </summary>
    Private Sub prs_updateGraphic()
        If ugTemperatureData.InvokeRequired Then
            Dim d As New prs_updateGraphicCallback(AddressOf prs_updateGraphic)
            Try
                Me.Invoke(d, New Object() {})
            Catch ex As Exception

            End Try
        Else
            Me.ugTemperatureData.UpdateGraphic(False)
        End If
    End Sub

    ''' <summary>
    ''' Lets code on any thread close the form by sending the Close call to the UI thread.
    ''' </summary>
    Public Sub FormClose()
        If Me.InvokeRequired Then
            Dim d As New FormCloseCallback(AddressOf FormClose)
            Try
                Me.Invoke(d, New Object() {})
            Catch ex As Exception

            End Try
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped during the drain so ticks cannot overlap, then restarted, which puts
    ''' one second between the end of one pass and the next.
    ''' </summary>
    Protected Sub pr_graphicsTimer_Elapsed(ByVal source As Object, ByVal e As ElapsedEventArgs)
        If pr_graphicsTimer.Enabled Then
            pr_graphicsTimer.Stop()
        End If
        prs_loadBuffer()
        ' Only a positive scroll request is applied, and it is cleared afterwards so it runs just
        ' once.
        If pr_deviceGraphic.TimeScrollRequest > 0 Then
            prs_changeStartTime(pr_deviceGraphic.TimeScrollRequest)
            pr_deviceGraphic.TimeScrollRequest = 0
        End If
        pr_graphicsTimer.Start()
    End Sub

    ''' <summary>
    ''' This and the following properties read and write the Telerik chart inside ugTemperatureData
    ''' directly.
    ''' </summary>
    Public Property TitleEnabled() As Boolean
        Get
            Return ugTemperatureData.rchGraphic.ChartTitle.Appearance.Visible
        End Get
        Set(ByVal value As Boolean)
            ugTemperatureData.rchGraphic.ChartTitle.Appearance.Visible = value
        End Set
    End Property
    Public Property LegendEnabled() As Boolean
        Get
            Return ugTemperatureData.rchGraphic.Legend.Appearance.Visible
        End Get
        Set(ByVal value As Boolean)
            ugTemperatureData.rchGraphic.Legend.Appearance.Visible = value
        End Set
    End Property
    Public Property PlotAreaTop() As Telerik.Charting.Styles.Unit
        Get
            Return ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top = value
        End Set
    End Property
    Public Property PlotAreaBottom() As Telerik.Charting.Styles.Unit
        Get
            Return ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom = value
        End Set
    End Property
    Public Property PlotAreaLeft() As Telerik.Charting.Styles.Unit
        Get
            Return ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left = value
        End Set
    End Property
    Public Property PlotAreaRight() As Telerik.Charting.Styles.Unit
        Get
            Return ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            ugTemperatureData.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right = value
        End Set
    End Property
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        Me.Cursor = Cursors.WaitCursor
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        pr_deviceGraphic = New daDeviceGraphic(Me.ugTemperatureData, Nothing, rleStartTime, rddlNote)

        ' The online test object supplies the device data the graphic draws, and rbNotes_Click
        ' reads its device list.
        pr_deviceGraphic.HistoryDeviceData = pr_devicesOnline
        ' Created disabled with a 1000 ms interval and started only at the end, after the graphic
        ' and handler are in place.
        pr_graphicsTimer = New System.Timers.Timer(1000)
        pr_graphicsTimer.Enabled = False
        AddHandler pr_graphicsTimer.Elapsed, AddressOf pr_graphicsTimer_Elapsed
        Me.Cursor = Cursors.Default
        pr_graphicsTimer.Start()
    End Sub

    Private Sub rbNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbNotes.Click
        ' The note time is taken at the click, before the dialog opens, not when the user confirms
        ' it.
        Dim lastTime As DateTime = Now
        Dim note As SharedFunctions.TestNote
        ' The mutex is held only while the device list is loaded, not while the modal dialog is
        ' open.
        pr_deviceOnlineMutex.WaitOne()
        rfDeviceNote.LoadDevices(pr_devicesOnline.Devices)
        pr_deviceOnlineMutex.ReleaseMutex()
        If rfDeviceNote.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' A note is queued only when both a device and a note text are non-empty; otherwise
            ' the dialog result is ignored.
            If rfDeviceNote.SelectedDevice > "" AndAlso rfDeviceNote.DeviceNote > "" Then
                note = New SharedFunctions.TestNote
                note.DeviceName = rfDeviceNote.SelectedDevice
                note.NoteTime = lastTime
                note.NoteSeconds = -1
                note.Notes = rfDeviceNote.DeviceNote
                AddNewNote(note)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called from the timer thread; it calls itself again through Invoke with the same scroll
    ''' value so ChangeStartTime runs on the UI thread, with a wait cursor while it works.
    ''' </summary>
    Private Sub prs_changeStartTime(ByVal pTimeScroll As Integer)
        If Me.ugTemperatureData.InvokeRequired Then
            Dim d As New prs_changeStartTimeCallback(AddressOf prs_changeStartTime)
            Try
                Me.Invoke(d, New Object() {pTimeScroll})
            Catch ex As Exception

            End Try
        Else
            Me.Cursor = Cursors.WaitCursor
            pr_deviceGraphic.ChangeStartTime(pTimeScroll)
            Me.Cursor = Cursors.Default
        End If
    End Sub

End Class
