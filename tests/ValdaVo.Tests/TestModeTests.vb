Imports System.Reflection
Imports Xunit

''' <summary>
''' Test mode (teston.txt beside the program, its text the test receiver's address, here this
''' machine): a device's live readings open the online graph window, where notes are added,
''' and the TEST button's list of recorded intervals opens them in the history window.
''' </summary>
<Collection("ValdaVo database")>
Public Class TestModeTests

    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Return pObject.GetType().GetProperty(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(pObject, Nothing)
    End Function

    Private Shared Sub prs_wait(ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(pSeconds)
        While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    <Fact>
    Public Sub TestModeOpensOnlineListAndHistoryWindows()
        Dim lExeDir As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        Dim lDevice As String = "TM" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim lFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo", "devices")
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        IO.File.WriteAllText(IO.Path.Combine(lExeDir, "teston.txt"), "127.0.0.1")
        IO.File.WriteAllText(IO.Path.Combine(lExeDir, "testallon.txt"), "")
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2B", "00A0B1C2D3E5", 30), Net.IPAddress.Parse("127.0.0.3"), 4883, 0, "")
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Dim lList As Form = Nothing
        Dim lTimer As New Timer With {.Interval = 200}
        Try
            lMain.Show()
            Assert.True(lMain.AddDevice("127.0.0.3", lDevice, "", -1D, -1D))
            prs_wait(60, Function() Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsOnline)().Any() AndAlso
                                    IO.Directory.GetFiles(lFolder, lDevice & " *.txt").Length > 0)
            Assert.True(Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsOnline)().Any())
            Assert.NotEmpty(IO.Directory.GetFiles(lFolder, lDevice & " *.txt"))

            ' A note for the device, given in the online window's note dialog (modal), is recorded.
            Dim lOnline = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsOnline)().First()
            Dim lNoteTimer As New Timer With {.Interval = 200}
            AddHandler lNoteTimer.Tick, Sub()
                                        Dim lNote = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceNote)().FirstOrDefault(Function(f) f.Visible)
                                        If lNote Is Nothing Then Return
                                        lNoteTimer.Stop()
                                        Dim lDevices As Telerik.WinControls.UI.RadDropDownList = prf_get(lNote, "rddlDevice")
                                        lDevices.SelectedIndex = lDevices.Items.IndexOf(lDevices.Items.First(Function(i) i.Text = lDevice))
                                        lNote.DeviceNote = "SAMPLE CHANGED"
                                        lNote.GetType().GetMethod("pbAccept_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lNote, New Object() {Nothing, EventArgs.Empty})
                                    End Sub
            lNoteTimer.Start()
            lOnline.GetType().GetMethod("rbNotes_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lOnline, New Object() {Nothing, EventArgs.Empty})
            lNoteTimer.Dispose()
            prs_wait(10, Function() IO.Directory.GetFiles(lFolder, lDevice & " *.txt").Any(Function(f) IO.File.ReadAllText(f).Contains("SAMPLE CHANGED")))
            Assert.Contains(IO.Directory.GetFiles(lFolder, lDevice & " *.txt"), Function(f) IO.File.ReadAllText(f).Contains("<%NOTE ") AndAlso IO.File.ReadAllText(f).Contains("SAMPLE CHANGED"))

            ' The list dialog is modal: it is driven as a user would, picking the device, its
            ' recorded hour, adding the interval and accepting.
            AddHandler lTimer.Tick, Sub()
                                        lList = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsList)().FirstOrDefault(Function(f) f.Visible)
                                        If lList Is Nothing Then Return
                                        lTimer.Stop()
                                        Dim lDevices As Telerik.WinControls.UI.RadDropDownList = prf_get(lList, "rddlDevice")
                                        lDevices.SelectedIndex = lDevices.Items.IndexOf(lDevices.Items.First(Function(i) i.Text = lDevice))
                                        CType(prf_get(lList, "rlcFiles"), Telerik.WinControls.UI.RadListControl).SelectedIndex = 0
                                        CType(prf_get(lList, "rbAddGraphic"), Telerik.WinControls.UI.RadButton).PerformClick()
                                        lList.GetType().GetMethod("pbAccept_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lList, New Object() {Nothing, EventArgs.Empty})
                                    End Sub
            lTimer.Start()
            CType(prf_get(prf_get(lMain, "seMainBar"), "Items"), IEnumerable).OfType(Of Telerik.WinControls.UI.CommandBarButton)().First(Function(i) i.Name = "TEST").PerformClick()
            Assert.NotNull(lList)
            Dim lHistory = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsHistory)().Last()
            Assert.Equal(1, lHistory.HistoryDeviceData.DevicesCount)
            Assert.StartsWith(lDevice & " ", lHistory.HistoryDeviceData.DeviceName(0))
            Assert.True(lHistory.HistoryDeviceData.DeviceCount(lHistory.HistoryDeviceData.DeviceName(0)) > 0)
            lHistory.Close()
        Finally
            lTimer.Dispose()
            lInstrument.Stop()
            lMain.Dispose()
            For Each f As Form In Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsOnline)().ToList()
                f.Close()
            Next
            IO.File.Delete(IO.Path.Combine(lExeDir, "teston.txt"))
            IO.File.Delete(IO.Path.Combine(lExeDir, "testallon.txt"))
            For Each f As String In IO.Directory.GetFiles(lFolder, lDevice & " *.txt")
                IO.File.Delete(f)
            Next
        End Try
    End Sub

End Class
