Imports Xunit

''' <summary>
''' Test mode's three windows: the online graph records a device's points, the list window finds
''' that device among the recorded ones, and the history graph shows the points read back.
''' </summary>
Public Class rfDeviceGraphicsTests

    <Fact>
    Public Sub OnlinePointsAreListedAndShownInHistory()
        Dim lDevice As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim lTime As New Date(2024, 3, 1, 10, 15, 0)
        Dim lFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo", "devices")
        Try
            Dim lOnline As New Global.ValdaVo.rfDeviceGraphicsOnline()
            lOnline.Show()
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
            Do While Now < lWait AndAlso Not (IO.File.Exists(lFile) AndAlso IO.File.ReadAllLines(lFile).Length >= 3)
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
            lOnline.FormClose()

            Dim lList As New Global.ValdaVo.rfDeviceGraphicsList()
            lList.SetDevicesGraphicsList(New SortedList)
            lList.LoadDevices()
            Dim lDevices = CType(GetType(Global.ValdaVo.rfDeviceGraphicsList).GetProperty("rddlDevice", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lList, Nothing), Telerik.WinControls.UI.RadDropDownList)
            Assert.True(lDevices.Items.Contains(lDevice))

            Dim lTests As New Global.ValdaVo.daDeviceTests(False)
            Assert.True(lTests.ReadData(lDevice & " 01-03-2024 10:15", lDevice, lTime, lTime.AddMinutes(5)))
            Dim lHistory As New Global.ValdaVo.rfDeviceGraphicsHistory()
            lHistory.Show()
            lHistory.HistoryDeviceData = lTests
            Assert.Equal(3, lHistory.HistoryDeviceData.DeviceCount(lDevice & " 01-03-2024 10:15"))
            Assert.Equal(1480D, lHistory.HistoryDeviceData.DeviceData(lDevice & " 01-03-2024 10:15", 2).SampleMeasure)
            lHistory.Close()
        Finally
            For Each f As String In IO.Directory.GetFiles(lFolder, lDevice & " *.txt")
                IO.File.Delete(f)
            Next
        End Try
    End Sub

End Class
