Imports System.Reflection
Imports Xunit

''' <summary>
''' Test mode (teston.txt beside the program, its text the test receiver's address, here this
''' machine): a device's live readings open the online graph window, where notes are added,
''' and the TEST button's list of recorded intervals opens them in the history window.
''' </summary>
<Collection("ValdaVo database")>
Public Class TestModeTests

    ''' <summary>
    ''' The folder where recorded readings are written, as text files named after the device and
    ''' followed by a space.
    ''' </summary>
    Private Shared ReadOnly pr_folder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo", "devices")

    ''' <summary>
    ''' Reads a property whether it is public or not; WithEvents controls of the dialogs are reached
    ''' this way.
    ''' </summary>
    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Return pObject.GetType().GetProperty(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(pObject, Nothing)
    End Function

    ''' <summary>The main window's online graph window, which test data opens.</summary>
    Private Shared Function prf_online(ByVal pMain As Global.ValdaVo.mdiCheckstab) As Global.ValdaVo.rfDeviceGraphicsOnline
        ' Reads the main window's private field, which stays Nothing until test data opens the
        ' online window.
        Return CType(pMain.GetType().GetField("pr_devicesOnlineGraphics", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pMain), Global.ValdaVo.rfDeviceGraphicsOnline)
    End Function

    ''' <summary>
    ''' Pumps window messages every 50 ms until pDone is true or the time is up; it does not fail by
    ''' itself, so callers assert afterwards.
    ''' </summary>
    Private Shared Sub prs_wait(ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(pSeconds)
        While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    ''' <summary>
    ''' Test mode on and a device added on the instrument: once its readings are recorded, pJob
    ''' runs with the main window and the device's name; then all is closed and removed.
    ''' </summary>
    Private Shared Sub prs_testMode(ByVal pJob As Action(Of Global.ValdaVo.mdiCheckstab, String))
        ' The flag files are written beside the running executable, which here is the test runner.
        Dim lExeDir As String = IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' The device name is unique to this run (TM plus six hex digits), so lookups by the name
        ' prefix only match this run's recordings.
        Dim lDevice As String = "TM" & Guid.NewGuid().ToString("N").Substring(0, 6)
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        ' teston.txt holds the test receiver's address; testallon.txt is written empty.
        IO.File.WriteAllText(IO.Path.Combine(lExeDir, "teston.txt"), "127.0.0.1")
        IO.File.WriteAllText(IO.Path.Combine(lExeDir, "testallon.txt"), "")
        ' The simulated instrument answers on a loopback address of its own, at port 4883.
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2B", "00A0B1C2D3E5", 30), Net.IPAddress.Parse("127.0.0.3"), 4883, 0, "")
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            ' AddDevice returns True when the instrument at that address is added under the new
            ' name.
            Assert.True(lMain.AddDevice("127.0.0.3", lDevice, "", -1D, -1D))
            ' Waits up to 60 seconds for both the online window and at least one recording of this
            ' device, so pJob always starts with readings on disk.
            prs_wait(60, Function() prf_online(lMain) IsNot Nothing AndAlso IO.Directory.GetFiles(pr_folder, lDevice & " *.txt").Length > 0)
            pJob(lMain, lDevice)
        Finally
            ' Device links are closed before the instrument stops, and the main window is disposed
            ' last.
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
            ' ToList copies the open online windows first, because closing a form removes it from
            ' OpenForms while the loop runs.
            For Each f As Form In Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsOnline)().ToList()
                f.Close()
            Next
            IO.File.Delete(IO.Path.Combine(lExeDir, "teston.txt"))
            IO.File.Delete(IO.Path.Combine(lExeDir, "testallon.txt"))
            ' Only this run's recordings are deleted, matched by the unique device-name prefix.
            For Each f As String In IO.Directory.GetFiles(pr_folder, lDevice & " *.txt")
                IO.File.Delete(f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub LiveReadingsOpenTheOnlineWindowAndAreRecorded()
        prs_testMode(Sub(pMain, pDevice)
                         ' The ?. makes the value Nothing when no online window exists, and
                         ' Assert.True fails on Nothing as well as on False.
                         Assert.True(prf_online(pMain)?.Visible)
                         Assert.NotEmpty(IO.Directory.GetFiles(pr_folder, pDevice & " *.txt"))
                     End Sub)
    End Sub

    ' A note for the device, given in the online window's note dialog (modal), is recorded.
    <Fact>
    Public Sub NoteGivenInTheOnlineWindowIsRecorded()
        prs_testMode(Sub(pMain, pDevice)
                         Dim lOnline = prf_online(pMain)
                         ' The note dialog is modal, so a timer ticking inside its message loop
                         ' fills it in and accepts it.
                         Dim lNoteTimer As New Timer With {.Interval = 200}
                         AddHandler lNoteTimer.Tick, Sub()
                                                         Dim lNote = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceNote)().FirstOrDefault(Function(f) f.Visible)
                                                         If lNote Is Nothing Then Return
                                                         lNoteTimer.Stop()
                                                         Dim lDevices As Telerik.WinControls.UI.RadDropDownList = prf_get(lNote, "rddlDevice")
                                                         ' The device is chosen by its text, so the note is
                                                         ' given for this run's device.
                                                         lDevices.SelectedIndex = lDevices.Items.IndexOf(lDevices.Items.First(Function(i) i.Text = pDevice))
                                                         lNote.DeviceNote = "SAMPLE CHANGED"
                                                         lNote.GetType().GetMethod("pbAccept_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lNote, New Object() {Nothing, EventArgs.Empty})
                                                     End Sub
                         lNoteTimer.Start()
                         ' rbNotes_Click only returns after the modal dialog is closed by the
                         ' timer.
                         lOnline.GetType().GetMethod("rbNotes_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lOnline, New Object() {Nothing, EventArgs.Empty})
                         lNoteTimer.Dispose()
                         ' Waits up to 10 seconds for the note text to reach one of the device's
                         ' files.
                         prs_wait(10, Function() IO.Directory.GetFiles(pr_folder, pDevice & " *.txt").Any(Function(f) IO.File.ReadAllText(f).Contains("SAMPLE CHANGED")))
                         ' The note text and its <%NOTE marker must be found in the same file.
                         Assert.Contains(IO.Directory.GetFiles(pr_folder, pDevice & " *.txt"), Function(f) IO.File.ReadAllText(f).Contains("<%NOTE ") AndAlso IO.File.ReadAllText(f).Contains("SAMPLE CHANGED"))
                     End Sub)
    End Sub

    ' The list dialog is modal: it is driven as a user would, picking the device, its recorded
    ' hour, adding the interval and accepting.
    <Fact>
    Public Sub TestButtonOpensTheRecordedIntervalInTheHistory()
        prs_testMode(Sub(pMain, pDevice)
                         Dim lList As Form = Nothing
                         ' The list dialog is found by the timer once it is visible; lList stays
                         ' Nothing if the dialog never opens.
                         Dim lTimer As New Timer With {.Interval = 200}
                         AddHandler lTimer.Tick, Sub()
                                                     lList = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsList)().FirstOrDefault(Function(f) f.Visible)
                                                     If lList Is Nothing Then Return
                                                     lTimer.Stop()
                                                     Dim lDevices As Telerik.WinControls.UI.RadDropDownList = prf_get(lList, "rddlDevice")
                                                     lDevices.SelectedIndex = lDevices.Items.IndexOf(lDevices.Items.First(Function(i) i.Text = pDevice))
                                                     ' Index 0 picks the first recorded file of the
                                                     ' device; clicking add puts that interval in the
                                                     ' list before accepting.
                                                     CType(prf_get(lList, "rlcFiles"), Telerik.WinControls.UI.RadListControl).SelectedIndex = 0
                                                     CType(prf_get(lList, "rbAddGraphic"), Telerik.WinControls.UI.RadButton).PerformClick()
                                                     lList.GetType().GetMethod("pbAccept_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lList, New Object() {Nothing, EventArgs.Empty})
                                                 End Sub
                         lTimer.Start()
                         ' The TEST button is found by name among the main bar's items; its click
                         ' opens the list dialog modally and returns after it is accepted.
                         CType(prf_get(prf_get(pMain, "seMainBar"), "Items"), IEnumerable).OfType(Of Telerik.WinControls.UI.CommandBarButton)().First(Function(i) i.Name = "TEST").PerformClick()
                         lTimer.Dispose()
                         ' A non-null lList shows that the modal dialog was found and driven.
                         Assert.NotNull(lList)
                         ' The last history window in OpenForms is taken to be the one the accept
                         ' just opened.
                         Dim lHistory = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceGraphicsHistory)().Last()
                         ' The history must hold exactly one device, named after this run's
                         ' device, with at least one sample in it.
                         Assert.Equal(1, lHistory.HistoryDeviceData.DevicesCount)
                         Assert.StartsWith(pDevice & " ", lHistory.HistoryDeviceData.DeviceName(0))
                         Assert.True(lHistory.HistoryDeviceData.DeviceCount(lHistory.HistoryDeviceData.DeviceName(0)) > 0)
                         lHistory.Close()
                     End Sub)
    End Sub

End Class
