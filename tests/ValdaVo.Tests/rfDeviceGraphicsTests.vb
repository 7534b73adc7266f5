Imports Xunit

''' <summary>
''' Test mode's three windows: the online graph records a device's points, the list window finds
''' that device among the recorded ones, and the history graph shows the points read back.
''' </summary>
Public Class rfDeviceGraphicsTests

    <Fact>
    Public Sub OnlinePointsAreListedAndShownInHistory()
        ' A fresh name per run, "T" plus eight hex characters, keeps this test's files apart from
        ' any other device's, so the clean-up pattern at the end matches only the files made here.
        Dim lDevice As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lTime As New Date(2024, 3, 1, 10, 15, 0)
        Dim lFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo", "devices")
        Try
            Dim lOnline As New Global.ValdaVo.rfDeviceGraphicsOnline()
            lOnline.Show()
            ' Three samples 20 s apart (seconds 0, 20 and 40) with temperatures 20.5, 21.5 and
            ' 22.5 and measures 1500, 1490 and 1480.
            For i As Integer = 0 To 2
                Dim lData As New Global.ValdaVo.SharedFunctions.TestData
                lData.SampleTime = lTime.AddSeconds(20 * i)
                lData.SampleSeconds = 20 * i
                lData.SampleTemperature = 20.5D + i
                lData.BathTemperature = -4D
                lData.SampleMeasure = 1500D - 10 * i
                lData.Status = "ANALYSIS"
                lOnline.AddNewData(lDevice, lData)
            Next
            Dim lFile As String = IO.Path.Combine(lFolder, lDevice & " 20240301.10.txt")
            Dim lWait As Date = Now.AddSeconds(10)
            ' AddNewData can return before the file holds the points, so the loop pumps window
            ' messages and polls for up to ten seconds until the file has at least three lines; on
            ' timeout it moves on and the list assertion fails instead.
            Do While Now < lWait AndAlso Not (IO.File.Exists(lFile) AndAlso IO.File.ReadAllLines(lFile).Length >= 3)
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
            lOnline.FormClose()

            Dim lList As New Global.ValdaVo.rfDeviceGraphicsList()
            lList.SetDevicesGraphicsList(New SortedList)
            lList.LoadDevices()
            ' The dropdown is a non-public property, so it is read by reflection and cast to the
            ' Telerik control to check its items.
            Dim lDevices = CType(GetType(Global.ValdaVo.rfDeviceGraphicsList).GetProperty("rddlDevice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lList, Nothing), Telerik.WinControls.UI.RadDropDownList)
            Assert.True(lDevices.Items.Contains(lDevice))

            Dim lTests As New Global.ValdaVo.daDeviceTests(False)
            ' The first argument is the name the read data are kept under, and DeviceCount and
            ' DeviceData look them up by the same string. The range runs five minutes from the
            ' first sample, so all three points fall inside it.
            Assert.True(lTests.ReadData(lDevice & " 01-03-2024 10:15", lDevice, lTime, lTime.AddMinutes(5)))
            Dim lHistory As New Global.ValdaVo.rfDeviceGraphicsHistory()
            lHistory.Show()
            lHistory.HistoryDeviceData = lTests
            Assert.Equal(3, lHistory.HistoryDeviceData.DeviceCount(lDevice & " 01-03-2024 10:15"))
            ' Index 2 is the third sample, whose measure is 1500 - 10 * 2 = 1480.
            Assert.Equal(1480D, lHistory.HistoryDeviceData.DeviceData(lDevice & " 01-03-2024 10:15", 2).SampleMeasure)
            lHistory.Close()
        Finally
            ' Runs even when an assertion fails, and deletes every file of this device whatever
            ' its suffix.
            For Each f As String In IO.Directory.GetFiles(lFolder, lDevice & " *.txt")
                IO.File.Delete(f)
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the points and marks of every series in a window's ugTemperatureData chart, so 0
    ''' means nothing is drawn yet. The chart property and the series field are both non-public, so
    ''' each is read by reflection.
    ''' </summary>
    Private Shared Function prf_points(ByVal pWindow As Form) As Integer
        Dim lChart As DA.Controls.ucGraphicXY = pWindow.GetType().GetProperty("ugTemperatureData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(pWindow, Nothing)
        Dim lSeries = CType(GetType(DA.Controls.Graphics.daBaseGraphicXY).GetField("pr_series", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lChart.GraphicFunctions), List(Of DA.Controls.Graphics.daGraphicSeries))
        Return lSeries.Sum(Function(s) s.Points.Count + s.Marks.Count)
    End Function

    ' A panel's point has no relative time (SampleSeconds -1): the online window draws it by its
    ' clock time as it comes, and the history window draws the recorded data when it opens.
    <Fact>
    Public Sub GraphsDrawTheirPoints()
        Dim lDevice As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo", "devices")
        Dim lData As New Global.ValdaVo.SharedFunctions.TestData With {.SampleTime = Now, .SampleSeconds = -1, .SampleTemperature = 20.5D, .BathTemperature = -4D, .SampleMeasure = 1500D, .Status = "ANALYSIS"}
        Try
            Dim lOnline As New Global.ValdaVo.rfDeviceGraphicsOnline()
            lOnline.Show()
            lOnline.AddNewData(lDevice, lData)
            Dim lWait As Date = Now.AddSeconds(10)
            ' The online point can be drawn after AddNewData returns, so the loop pumps messages
            ' for up to ten seconds until a point appears.
            Do While Now < lWait AndAlso prf_points(lOnline) = 0
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
            Assert.True(prf_points(lOnline) > 0, "no point online")
            lOnline.FormClose()

            Dim lTests As New Global.ValdaVo.daDeviceTests(False)
            ' Read back under the device name alone, from one minute before to one minute after
            ' the sample's clock time.
            Assert.True(lTests.ReadData(lDevice, lDevice, lData.SampleTime.AddMinutes(-1), lData.SampleTime.AddMinutes(1)))
            Dim lHistory As New Global.ValdaVo.rfDeviceGraphicsHistory()
            lHistory.Show()
            lHistory.HistoryDeviceData = lTests
            Assert.True(prf_points(lHistory) > 0, "no point in the history")
            lHistory.Close()
        Finally
            For Each f As String In IO.Directory.GetFiles(lFolder, lDevice & " *.txt")
                IO.File.Delete(f)
            Next
        End Try
    End Sub

End Class
