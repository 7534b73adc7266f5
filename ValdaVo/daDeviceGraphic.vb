' Draws stored device test data on an XY chart as a one-hour window: for each device, a bath
' temperature, a sample temperature and a measure series, plus numbered note zones. The data lives
' in a daDeviceTests history. RefreshGraphic clears the chart and replays every stored point and
' note through AddGraphicPoint and prs_addGraphicNote, while AddNewData and AddNewNote store one
' item and draw only that item. The window starts at pr_startTime plus either the track bar value
' in CO_SCROLL_STEP-minute units or, when there is no track bar, the accumulated
' pr_startTimeScroll seconds. A mutex guards redraws: ChangeStartTime takes it itself, and callers
' of AddNewData can wrap it in StartNewData and EndNewData.
Imports DA.Controls

Public Class daDeviceGraphic
    Private pr_graphic As ucGraphicXY
    ''' <summary>
    ''' May be Nothing. When set, each unit of its Value moves the window start by CO_SCROLL_STEP
    ''' minutes, so Value 3 starts the window 30 minutes after pr_startTime.
    ''' </summary>
    Private pr_rtbeStartTime As Telerik.WinControls.UI.RadTrackBarElement
    Private pr_rleStartTime As Telerik.WinControls.UI.RadLabelElement
    Private pr_rddlNote As Telerik.WinControls.UI.RadDropDownList


    ''' <summary>
    ''' Width of the visible window in seconds and the X axis range; offsets above it are not drawn.
    ''' </summary>
    Private Const CO_MAX_SEC As Integer = 3600
    ''' <summary>
    ''' Minutes per track bar unit, and the step that pr_startTime is rounded down to.
    ''' </summary>
    Private Const CO_SCROLL_STEP As Integer = 10
    Private pr_devicesHistory As daDeviceTests
    Private pr_graphicsMutex As System.Threading.Mutex
    ''' <summary>
    ''' Keyed by device name plus "bath", "sample" or "measure". It is cleared on every refresh, so
    ''' the series are rebuilt together with the chart.
    ''' </summary>
    Private pr_deviceSeries As Hashtable
    Private pr_startTime As DateTime
    Private pr_graphicsPath As String
    ''' <summary>
    ''' Set to 1800 seconds (30 minutes) when an incoming point lands past the window end. This
    ''' class only sets it and resets it in the constructor.
    ''' </summary>
    Public TimeScrollRequest As Integer

    ''' <summary>
    ''' Truncates to the scroll step and drops the seconds: 14:37:52 becomes 14:30:00.
    ''' </summary>
    Private Function prf_getStartTime(ByVal pStartTime As DateTime) As DateTime
        Return New DateTime(pStartTime.Year, pStartTime.Month, pStartTime.Day, pStartTime.Hour, (pStartTime.Minute \ CO_SCROLL_STEP) * CO_SCROLL_STEP, 0)
    End Function
    ''' <summary>
    ''' Seconds added to the window start when there is no track bar; ChangeStartTime adds to it
    ''' cumulatively.
    ''' </summary>
    Private pr_startTimeScroll As Integer
    ''' <summary>
    ''' Places one sample at its offset inside the current window, creating the device's three
    ''' series on first use.
    ''' </summary>
    Public Sub AddGraphicPoint(ByVal pDevice As String, ByRef pData As SharedFunctions.TestData)
        Dim xBath As Object
        Dim xSample As Object
        Dim xMeasure As Object
        Dim xSeconds As Integer
        Dim xErr As Exception
        Try
            xBath = Nothing
            xSample = Nothing
            xMeasure = Nothing
            ' Hashtable.Item returns Nothing for a missing key, so the first point of a device
            ' creates the series. Each series is registered in the map before it is added to the
            ' chart, so later points reuse it.
            xBath = pr_deviceSeries.Item(pDevice & "bath")
            If xBath Is Nothing Then
                xBath = pr_graphic.GetNewSeries(pDevice & " BATH T.")
                pr_deviceSeries.Add(pDevice & "bath", xBath)
                pr_graphic.AddSeries(xBath)
            End If
            xSample = pr_deviceSeries.Item(pDevice & "sample")
            If xSample Is Nothing Then
                xSample = pr_graphic.GetNewSeries(pDevice & " SAMPLE T.")
                pr_deviceSeries.Add(pDevice & "sample", xSample)
                pr_graphic.AddSeries(xSample)
            End If
            xMeasure = pr_deviceSeries.Item(pDevice & "measure")
            If xMeasure Is Nothing Then
                ' The measure goes through the separate 2 methods; prs_initGraphic gives the chart
                ' a second Y scale in µS/cm.
                xMeasure = pr_graphic.GetNewSeries2(pDevice & " MEASURE")
                pr_deviceSeries.Add(pDevice & "measure", xMeasure)
                pr_graphic.AddSeries(xMeasure)
            End If
            If pr_rtbeStartTime Is Nothing Then
                If pData.SampleSeconds >= 0 Then
                    xSeconds = pData.SampleSeconds - pr_startTimeScroll
                Else
                    ' A negative SampleSeconds means the sample carries no relative time, so its
                    ' absolute SampleTime is measured from pr_startTime moved forward by
                    ' pr_startTimeScroll seconds.
                    xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Second, pr_startTimeScroll, pr_startTime), pData.SampleTime)
                End If
            Else
                If pData.SampleSeconds >= 0 Then
                    ' The window starts at Value × 600 seconds. With Value 3 and SampleSeconds
                    ' 2000, the offset is 2000 − 1800 = 200.
                    xSeconds = pData.SampleSeconds - pr_rtbeStartTime.Value * CO_SCROLL_STEP * 60
                Else
                    xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Minute, pr_rtbeStartTime.Value * CO_SCROLL_STEP, pr_startTime), pData.SampleTime)
                End If
            End If
            ' Samples before the window start are dropped without any request.
            If xSeconds >= 0 Then
                If xSeconds <= CO_MAX_SEC Then
                    ' A non-empty status turns the point into a mark that carries the status text.
                    If pData.DisplayStatus > "" Then
                        pr_graphic.AddMark(xSeconds, pData.BathTemperature, xBath, pData.DisplayStatus)
                        pr_graphic.AddMark(xSeconds, pData.SampleTemperature, xSample, pData.DisplayStatus)
                        pr_graphic.AddMark2(xSeconds, pData.SampleMeasure, xMeasure, pData.DisplayStatus)
                    Else
                        pr_graphic.AddPoint(xSeconds, pData.BathTemperature, xBath)
                        pr_graphic.AddPoint(xSeconds, pData.SampleTemperature, xSample)
                        pr_graphic.AddPoint2(xSeconds, pData.SampleMeasure, xMeasure)
                    End If
                Else
                    ' A point past the window end is not drawn. Instead, a 30-minute scroll is
                    ' requested.
                    TimeScrollRequest = 30 * 60
                End If
            End If
        Catch ex As Exception
            xErr = ex
        End Try
    End Sub
    ''' <summary>
    ''' Draws one note as zones coloured like the device's sample series and lists it in the note
    ''' drop-down. The window offset is computed the same way as for points.
    ''' </summary>
    Private Sub prs_addGraphicNote(ByVal pIndexNote As Short, ByRef pNote As SharedFunctions.TestNote)
        Dim xSample As Object
        Dim xSeconds As Integer
        Dim xOffsetY As Integer
        Dim xErr As Exception
        Try
            ' The note takes its colour from the device's sample series. If that series does not
            ' exist yet, it is created here.
            xSample = pr_deviceSeries.Item(pNote.DeviceName & "sample")
            If xSample Is Nothing Then
                xSample = pr_graphic.GetNewSeries(pNote.DeviceName & " SAMPLE T.")
                pr_deviceSeries.Add(pNote.DeviceName & "sample", xSample)
                pr_graphic.AddSeries(xSample)
            End If
            If pr_rtbeStartTime Is Nothing Then
                If pNote.NoteSeconds >= 0 Then
                    xSeconds = pNote.NoteSeconds - pr_startTimeScroll
                Else
                    xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Second, pr_startTimeScroll, pr_startTime), pNote.NoteTime)
                End If
            Else
                If pNote.NoteSeconds >= 0 Then
                    xSeconds = pNote.NoteSeconds - pr_rtbeStartTime.Value * CO_SCROLL_STEP * 60
                Else
                    xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Minute, pr_rtbeStartTime.Value * CO_SCROLL_STEP, pr_startTime), pNote.NoteTime)
                End If
            End If
            ' Unlike points, notes outside the window are simply skipped and set no scroll
            ' request.
            If xSeconds >= 0 AndAlso xSeconds <= CO_MAX_SEC Then
                ' The entry looks like "007 - name - text" for index 7. The Contains check keeps
                ' the list from getting a duplicate entry when the same note is drawn again.
                If Not pr_rddlNote.Items.Contains(Format(pIndexNote, "000") & " - " & pNote.DeviceName & " - " & pNote.Notes) Then
                    pr_rddlNote.Items.Add(Format(pIndexNote, "000") & " - " & pNote.DeviceName & " - " & pNote.Notes)
                End If
                ' Stacks notes downward from the top of the temperature scale (70): index 5 gives
                ' 65.
                xOffsetY = 70 - pIndexNote
                ' The first zone runs from the note time to one full window later and is labelled
                ' with the two-digit index, such as "05". The second zone is one second wide and
                ' unlabelled, and marks the note's exact moment.
                pr_graphic.AddZone(xSeconds, xSeconds + CO_MAX_SEC, -30, xOffsetY, xSample.Appearance.LineSeriesAppearance.Color, Format(pIndexNote, "00"), True, True)
                pr_graphic.AddZone(xSeconds, xSeconds + 1, -30, xOffsetY, xSample.Appearance.LineSeriesAppearance.Color, "", True, False)
            End If
        Catch ex As Exception
            xErr = ex
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole chart for the current window. It does not take the mutex itself;
    ''' ChangeStartTime calls it while holding the mutex.
    ''' </summary>
    Public Sub RefreshGraphic()
        Dim xDeviceName As String
        Dim xDeviceDatas() As SharedFunctions.TestData
        Dim xNote As SharedFunctions.TestNote
        Dim xSeconds As Integer
        Dim xDeviceIndex As Integer
        Dim xPointIndex As Integer
        Dim xPointCount As Integer
        Dim xNoteIndex As Integer
        Dim xNotesCount As Integer

        ' The series map must be cleared along with the chart, or AddGraphicPoint would reuse
        ' series that are no longer on it.
        pr_deviceSeries.Clear()
        pr_graphic.ClearZones()
        pr_graphic.ClearGraphic()
        pr_rddlNote.Items.Clear()
        If pr_devicesHistory Is Nothing Then
            pr_rleStartTime.Text = ""
        Else
            If pr_rtbeStartTime Is Nothing Then
                If Me.pr_devicesHistory.IsOnline Then
                    Me.pr_rleStartTime.Text = Format(DateAdd(DateInterval.Second, pr_startTimeScroll, pr_startTime), "dd-MM-yyyy HH:mm")
                Else
                    ' Offline data shows the window start as whole minutes: pr_startTimeScroll
                    ' 1250 gives "Minuti: 20" through integer division.
                    Me.pr_rleStartTime.Text = "Minuti: " & pr_startTimeScroll \ 60
                End If
            Else
                If Me.pr_devicesHistory.IsOnline Then
                    Me.pr_rleStartTime.Text = Format(DateAdd(DateInterval.Minute, pr_rtbeStartTime.Value * CO_SCROLL_STEP, pr_startTime), "dd-MM-yyyy HH:mm")
                Else
                    Me.pr_rleStartTime.Text = "Minuti: " & pr_rtbeStartTime.Value * CO_SCROLL_STEP
                End If
            End If

            ' Offsets are worked out here only to skip and stop; AddGraphicPoint computes each
            ' offset again.
            For xDeviceIndex = 0 To pr_devicesHistory.DevicesCount - 1
                xDeviceName = pr_devicesHistory.DeviceName(xDeviceIndex)
                xPointCount = pr_devicesHistory.DeviceCount(xDeviceName)
                xDeviceDatas = pr_devicesHistory.DeviceDatas(xDeviceName)
                For xPointIndex = 0 To xPointCount - 1
                    If pr_rtbeStartTime Is Nothing Then
                        If xDeviceDatas(xPointIndex).SampleSeconds >= 0 Then
                            xSeconds = xDeviceDatas(xPointIndex).SampleSeconds - pr_startTimeScroll
                        Else
                            xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Second, pr_startTimeScroll, pr_startTime), xDeviceDatas(xPointIndex).SampleTime)
                        End If
                    Else
                        If xDeviceDatas(xPointIndex).SampleSeconds >= 0 Then
                            xSeconds = xDeviceDatas(xPointIndex).SampleSeconds - pr_rtbeStartTime.Value * CO_SCROLL_STEP * 60
                        Else
                            xSeconds = DateDiff(DateInterval.Second, DateAdd(DateInterval.Minute, pr_rtbeStartTime.Value * CO_SCROLL_STEP, pr_startTime), xDeviceDatas(xPointIndex).SampleTime)
                        End If
                    End If
                    If xSeconds >= 0 Then
                        If xSeconds > CO_MAX_SEC Then
                            ' This leaves only the inner loop, so every later point of this device
                            ' is skipped even if its offset is in range, and the next device is
                            ' processed.
                            Exit For
                        End If
                        AddGraphicPoint(xDeviceName, xDeviceDatas(xPointIndex))
                    End If
                Next
            Next
            xNotesCount = pr_devicesHistory.NotesCount
            ' Notes are read from index 1 up to NotesCount. The label index comes from the note's
            ' own NoteIndex.
            For xNoteIndex = 1 To xNotesCount
                xNote = pr_devicesHistory.DeviceNote(xNoteIndex)
                prs_addGraphicNote(xNote.NoteIndex, xNote)
            Next
            ' The chart is updated once, after all points and notes have been added.
            pr_graphic.UpdateGraphic(False)
        End If
    End Sub
    ''' <summary>
    ''' This property and the ones below pass straight through to the appearance of the underlying
    ''' chart control.
    ''' </summary>
    Public Property TitleEnabled As Boolean
        Get
            Return pr_graphic.rchGraphic.ChartTitle.Appearance.Visible
        End Get
        Set(value As Boolean)
            pr_graphic.rchGraphic.ChartTitle.Appearance.Visible = value
        End Set
    End Property
    Public Property LegendEnabled As Boolean
        Get
            Return pr_graphic.rchGraphic.Legend.Appearance.Visible
        End Get
        Set(value As Boolean)
            pr_graphic.rchGraphic.Legend.Appearance.Visible = value
        End Set
    End Property
    Public Property PlotAreaTop As Telerik.Charting.Styles.Unit
        Get
            Return pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top
        End Get
        Set(value As Telerik.Charting.Styles.Unit)
            pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top = value
        End Set
    End Property
    Public Property PlotAreaBottom As Telerik.Charting.Styles.Unit
        Get
            Return pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom
        End Get
        Set(value As Telerik.Charting.Styles.Unit)
            pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom = value
        End Set
    End Property
    Public Property PlotAreaLeft As Telerik.Charting.Styles.Unit
        Get
            Return pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left
        End Get
        Set(value As Telerik.Charting.Styles.Unit)
            pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left = value
        End Set
    End Property
    Public Property PlotAreaRight As Telerik.Charting.Styles.Unit
        Get
            Return pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right
        End Get
        Set(value As Telerik.Charting.Styles.Unit)
            pr_graphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the fixed layout: no title, 10% plot margins on each side, and the legend above and
    ''' outside the plot.
    ''' </summary>
    Private Sub prs_initGraphic()
        pr_graphic.ClearGraphic()
        pr_graphic.Title = ""
        Me.TitleEnabled = False
        Me.PlotAreaTop = New Telerik.Charting.Styles.Unit("10%")
        Me.PlotAreaBottom = New Telerik.Charting.Styles.Unit("10%")
        Me.PlotAreaLeft = New Telerik.Charting.Styles.Unit("10%")
        Me.PlotAreaRight = New Telerik.Charting.Styles.Unit("10%")
        Me.LegendEnabled = True
        pr_graphic.rchGraphic.Legend.Appearance.Location = Telerik.Charting.Styles.LabelLocation.OutsidePlotArea
        pr_graphic.rchGraphic.Legend.Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Top
        ' 3600 / 12 = 300, so the X axis gets a mark every 5 minutes.
        pr_graphic.ChangeXScale(0, CO_MAX_SEC, CO_MAX_SEC / 12, "Sec")
        pr_graphic.rchGraphic.PlotArea.XAxis.AxisLabel.Visible = True
        ' This range matches the note zones, which span from −30 to 70 minus the note index.
        pr_graphic.ChangeYScale(-30, 70, 10, "C°")
        pr_graphic.rchGraphic.PlotArea.YAxis.AxisLabel.Visible = True
        pr_graphic.rchGraphic.PlotArea.YAxis.YAxisType = Telerik.Charting.ChartYAxisType.Primary
        pr_graphic.ChangeY2Scale(0, 5000, 500, "µS/cm")
        pr_graphic.rchGraphic.PlotArea.YAxis2.AxisLabel.Visible = True
        pr_graphic.rchGraphic.PlotArea.YAxis2.YAxisType = Telerik.Charting.ChartYAxisType.Secondary
        pr_graphic.UpdateGraphic(False)
    End Sub
    ''' <summary>
    ''' StartNewData and EndNewData must be paired on the same thread, because a Mutex is owned by
    ''' the thread that acquired it.
    ''' </summary>
    Public Sub StartNewData()
        Me.pr_graphicsMutex.WaitOne()
    End Sub
    Public Sub EndNewData()
        Me.pr_graphicsMutex.ReleaseMutex()
    End Sub
    ''' <summary>
    ''' HistoryDeviceData must be set first, since it is used here without a null check. What gets
    ''' drawn is the TestData returned by AddData, not pData.
    ''' </summary>
    Public Sub AddNewData(ByVal pDevice As String, ByRef pData As SharedFunctions.TestData)
        Dim xData As SharedFunctions.TestData
        xData = pr_devicesHistory.AddData(pDevice, pData, "TROVASTATO")
        AddGraphicPoint(pDevice, xData)
    End Sub
    ''' <summary>
    ''' The number that AddNote returns becomes the note's label and its vertical offset.
    ''' </summary>
    Public Sub AddNewNote(ByVal pDevice As String, ByRef pNote As SharedFunctions.TestNote)
        Dim xIndexNote As Integer
        xIndexNote = pr_devicesHistory.AddNote(pNote.DeviceName, pNote, -1)
        prs_addGraphicNote(xIndexNote, pNote)
    End Sub
    Public Property HistoryDeviceData As daDeviceTests
        Get
            Return pr_devicesHistory
        End Get
        Set(ByVal value As daDeviceTests)
            pr_devicesHistory = value
            ' Points with no relative seconds (the online ones) are placed from the scroll step
            ' before now; the data given is drawn at once.
            pr_startTime = prf_getStartTime(Now)
            ChangeStartTime(0)
        End Set
    End Property
    ''' <summary>
    ''' The label must not be Nothing, because its Text is set here. The track bar may be Nothing,
    ''' which selects the pr_startTimeScroll mode.
    ''' </summary>
    Public Sub New(ByRef pGraphic As ucGraphicXY, ByRef pRtbeStartTime As Telerik.WinControls.UI.RadTrackBarElement, ByRef pRleStartTime As Telerik.WinControls.UI.RadLabelElement, ByRef pRddlNote As Telerik.WinControls.UI.RadDropDownList)
        pr_graphic = pGraphic
        pr_rtbeStartTime = pRtbeStartTime
        pr_rleStartTime = pRleStartTime
        pr_rddlNote = pRddlNote
        pr_startTimeScroll = 0
        TimeScrollRequest = 0
        pr_devicesHistory = Nothing
        pr_graphicsMutex = New System.Threading.Mutex
        pr_deviceSeries = New Hashtable()
        pr_rleStartTime.Text = ""
        ' Makes sure a "ValdaVo\devices" folder exists on the current user's desktop.
        pr_graphicsPath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\devices")
        If Not System.IO.Directory.Exists(pr_graphicsPath) Then
            System.IO.Directory.CreateDirectory(pr_graphicsPath)
        End If
        ' This must come after pr_graphic is assigned, because it configures that chart.
        prs_initGraphic()
    End Sub
    ''' <summary>
    ''' Moves the window by pTimeScroll seconds when there is no track bar, then redraws under the
    ''' mutex. With 0, it only redraws.
    ''' </summary>
    Public Sub ChangeStartTime(Optional ByVal pTimeScroll As Integer = 0)
        Dim xMaxElapsedTime As Integer
        If pr_devicesHistory Is Nothing Then Exit Sub
        pr_graphicsMutex.WaitOne()
        ' This sum is the window start only when there is no track bar; otherwise the track bar
        ' Value decides.
        pr_startTimeScroll = pr_startTimeScroll + pTimeScroll
        xMaxElapsedTime = pr_devicesHistory.MaxElapsedTime
        ' With a track bar and no elapsed time in the history, nothing is redrawn: the mutex is
        ' released and the track bar is put back to 0 if it is above 0.
        If pr_rtbeStartTime IsNot Nothing AndAlso xMaxElapsedTime <= 0 Then
            pr_graphicsMutex.ReleaseMutex()
            If pr_rtbeStartTime.Value > 0 Then
                pr_rtbeStartTime.Value = 0
            End If
        Else
            ' The mutex is held across the redraw and released right after it.
            RefreshGraphic()
            pr_graphicsMutex.ReleaseMutex()
        End If
    End Sub
End Class
