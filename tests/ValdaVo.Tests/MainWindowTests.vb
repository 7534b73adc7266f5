Imports System.Reflection
Imports Xunit

''' <summary>
''' The program's start and its instrument job: the main window opens with its toolbar and the
''' info window, and a device added by IP or by serial port opens its panel, connects to the instrument on this
''' machine (127.0.0.2, on the program's port 4883) and shows its live status.
''' </summary>
<Collection("ValdaVo database")>
Public Class MainWindowTests

    ''' <summary>
    ''' Looks up a property first and then a field, public or not, so tests can read the window's
    ''' private controls and state. If neither exists, GetField returns Nothing and GetValue throws.
    ''' </summary>
    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Dim lProperty As PropertyInfo = pObject.GetType().GetProperty(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If lProperty IsNot Nothing Then Return lProperty.GetValue(pObject, Nothing)
        Return pObject.GetType().GetField(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(pObject)
    End Function

    ''' <summary>
    ''' The marker file sits in the parent of the common application data folder. The tests write an
    ''' empty one before starting the window so the info window does not show, and delete it to let
    ''' it show.
    ''' </summary>
    Private Shared Function prf_noShowInfo() As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt")
    End Function

    ''' <summary>
    ''' Pumps Windows messages with DoEvents while it polls, so forms and timers keep running during
    ''' the wait. It returns quietly when the time runs out, so callers assert after it.
    ''' </summary>
    Private Shared Sub prs_wait(ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean))
        Dim lEnd As Date = Now.AddSeconds(pSeconds)
        While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    <Fact>
    Public Sub StartOpensToolbarAndInfoWindow()
        TestDatabase.CreateDatabase()
        If IO.File.Exists(prf_noShowInfo()) Then IO.File.Delete(prf_noShowInfo())
        Dim lInfoShown As Boolean = False
        ' Ticks run only while messages are pumped. So that lInfoShown is already True when Show
        ' returns, the info window must appear and be closed by a tick during Show.
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    ' The snapshot is taken because closing a form changes
                                    ' Application.OpenForms during the loop.
                                    For Each lForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If TypeOf lForm Is Global.ValdaVo.RabInfo AndAlso lForm.Visible Then
                                            lInfoShown = True
                                            lForm.Close()
                                        End If
                                    Next
                                End Sub
        lTimer.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            lTimer.Stop()
            Assert.True(lInfoShown)
            Dim lNames As New List(Of String)
            For Each lItem As Object In CType(prf_get(prf_get(lMain, "seMainBar"), "Items"), IEnumerable)
                lNames.Add(CStr(prf_get(lItem, "Name")))
            Next
            ' The six names must all be present on the toolbar, and other items may be there too.
            Assert.Subset(New HashSet(Of String)(lNames), New HashSet(Of String)({"ddbLingue", "bProjects", "bAddDevice", "bSMTP", "bArrange", "bInfo"}))
        Finally
            lTimer.Dispose()
            lMain.Dispose()
        End Try
    End Sub

    ' A stored device deleted from its button's menu (confirmed) leaves the database and the toolbar.
    <Fact>
    Public Sub DeletedDeviceLeavesTheToolbar()
        ' The device row goes into the fresh database before the window starts, so the window
        ' builds a LAB9 button from it at startup.
        Dim lDB As String = TestDatabase.CreateDatabase()
        Using lConn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            lConn.Open()
            Using lCmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO device (dev_matricola, dev_porta, dev_ip, dev_nome) VALUES ('1A2B', '4883', @ip, 'LAB9')", lConn)
                lCmd.Parameters.AddWithValue("@ip", "127.0.0.9")
                lCmd.ExecuteNonQuery()
            End Using
        End Using
        IO.File.WriteAllText(prf_noShowInfo(), "")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            Dim lItems As IEnumerable = CType(prf_get(prf_get(lMain, "seMainBar"), "Items"), IEnumerable)
            ' Single fails the test unless exactly one LAB9 button exists.
            Dim lButton = lItems.OfType(Of Telerik.WinControls.UI.CommandBarDropDownButton)().Single(Function(b) b.Name = "LAB9")
            ' Delete sits in the button menu's one sub-menu.
            Dim lDelete = lButton.Items.OfType(Of Telerik.WinControls.UI.RadMenuItem)().SelectMany(Function(m) m.Items).Single()
            rfProjectsCommandsTests.prs_answering(DialogResult.Yes, Sub() lDelete.PerformClick())
            Using lConn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
                lConn.Open()
                Using lCmd As New Mono.Data.Sqlite.SqliteCommand("SELECT count(*) FROM device", lConn)
                    Assert.Equal(0L, CLng(lCmd.ExecuteScalar()))
                End Using
            End Using
            ' lItems is enumerated again after the deletion, so this checks the toolbar as it now
            ' is.
            Assert.DoesNotContain(lItems.OfType(Of Telerik.WinControls.RadItem)(), Function(b) b.Name = "LAB9")
        Finally
            lMain.Dispose()
        End Try
    End Sub

    ' The Info window's "Send monitor data to assistance", unticked and ticked again, is what the
    ' next start finds.
    <Fact>
    Public Sub MonitorChoiceSurvivesRestart()
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(prf_noShowInfo(), "")
        Dim lMain As Global.ValdaVo.mdiCheckstab = Nothing
        ' Two passes, unticked and then ticked, show the stored choice follows the checkbox both
        ' ways. Each pass closes the window, then checks a fresh window.
        For Each lSend As Boolean In {False, True}
            Dim lTimer As New Timer With {.Interval = 200}
            AddHandler lTimer.Tick, Sub()
                                        Dim lInfo = Application.OpenForms.OfType(Of Global.ValdaVo.RabInfo)().FirstOrDefault(Function(f) f.Visible)
                                        If lInfo Is Nothing Then Return
                                        ' Stopping first makes the tick act only once, even if
                                        ' Close lets further ticks run.
                                        lTimer.Stop()
                                        CType(prf_get(lInfo, "cbSendMonitorData"), CheckBox).Checked = lSend
                                        lInfo.Close()
                                    End Sub
            lMain = New Global.ValdaVo.mdiCheckstab
            Try
                lMain.Show()
                lTimer.Start()
                prf_get(lMain, "bInfo").PerformClick()
            Finally
                lTimer.Dispose()
                lMain.Dispose()
            End Try
            lMain = New Global.ValdaVo.mdiCheckstab
            Try
                lMain.Show()
                ' pr_monitorEnabled of the new window must equal what the previous window stored.
                Assert.Equal(lSend, CBool(prf_get(lMain, "pr_monitorEnabled")))
            Finally
                lMain.Dispose()
            End Try
        Next
    End Sub

    ' A queued e-mail whose attachment file is gone, or whose recipient is no e-mail address, comes
    ' back as an error, and the main timer (blink, schedules, e-mails) keeps running.
    <Theory>
    <InlineData(True, "boss@example.org")>
    <InlineData(False, "boss")>
    Public Sub UnsendableEmailKeepsMainTimerRunning(ByVal pMissingAttachment As Boolean, ByVal pTo As String)
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(prf_noShowInfo(), "")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            ' With a missing attachment, the path is a new random .pdf that does not exist.
            ' Otherwise the attachment is "" and the fault is the recipient "boss", which has no
            ' @.
            Dim lAttach As String = If(pMissingAttachment, IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf"), "")
            lMain.GetType().GetMethod("Device_OnEmail", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lMain, New Object() {Nothing, "Report", "Body", New String() {lAttach}, "lab@example.org", "Lab", pTo, "Boss", "127.0.0.1", "", "", "25", False, False})
            ' One tick is run by hand. Afterwards the timer must still be enabled and the queued
            ' e-mail must have left pr_emailsToSend even though it could not be sent.
            lMain.GetType().GetMethod("timMain_Tick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lMain, New Object() {Nothing, EventArgs.Empty})
            Assert.True(CType(prf_get(lMain, "timMain"), Timer).Enabled)
            Assert.Equal(0, CType(prf_get(lMain, "pr_emailsToSend"), Collection).Count)
        Finally
            lMain.Dispose()
        End Try
    End Sub

    ' By serial port: a socat pseudo-terminal pair, the program on one end (/dev/pts/N, as Mono
    ' names a port) and the instrument on the other.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub DeviceAddedConnectsAndShowsLiveStatus(ByVal pBySerial As Boolean)
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(prf_noShowInfo(), "")
        Dim lAddress As String = "127.0.0.2"
        Dim lInstrumentEnd As String = ""
        Dim lSocat As Process = Nothing
        If pBySerial Then
            ' socat links two raw pseudo-terminals to paths in the temp folder. The test waits up
            ' to 10 seconds for both links to appear.
            Dim lProgramEnd As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            lInstrumentEnd = lProgramEnd & "-instrument"
            lSocat = Process.Start("socat", "pty,raw,echo=0,link=" & lProgramEnd & " pty,raw,echo=0,link=" & lInstrumentEnd)
            prs_wait(10, Function() IO.File.Exists(lProgramEnd) AndAlso IO.File.Exists(lInstrumentEnd))
            ' readlink turns the program's link into the real /dev/pts path, which is used as the
            ' address of the added device.
            Dim lReadlink As New ProcessStartInfo("readlink", lProgramEnd) With {.UseShellExecute = False, .RedirectStandardOutput = True}
            lAddress = Process.Start(lReadlink).StandardOutput.ReadToEnd().Trim()
        End If
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2B", "00A0B1C2D3E4", 30), Net.IPAddress.Parse("127.0.0.2"), 4883, 0, lInstrumentEnd)
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            Assert.True(lMain.AddDevice(lAddress, "LAB1", "", -1D, -1D))
            Dim lNames As New List(Of String)
            For Each lItem As Object In CType(prf_get(prf_get(lMain, "seMainBar"), "Items"), IEnumerable)
                lNames.Add(CStr(prf_get(lItem, "Name")))
            Next
            Assert.Contains("LAB1", lNames)

            Dim lPanel As Global.ValdaVo.RfPanel = Nothing
            ' Waits up to 60 seconds for a panel whose command status is OK. Because prs_wait
            ' gives no error on timeout, the asserts that follow decide.
            prs_wait(60, Function()
                             lPanel = lMain.MdiChildren.OfType(Of Global.ValdaVo.RfPanel)().FirstOrDefault()
                             Return lPanel IsNot Nothing AndAlso CStr(prf_get(prf_get(lPanel, "rlCommandStatus"), "Text")) = "OK"
                         End Function)
            Assert.NotNull(lPanel)
            Assert.Equal("OK", CStr(prf_get(prf_get(lPanel, "rlCommandStatus"), "Text")))
            ' The instrument's conductivity and sample temperature reach the panel.
            Assert.NotEqual("8888", CStr(prf_get(prf_get(lPanel, "rlSampleConductivity"), "Text")))
            Assert.NotEqual("8888", CStr(prf_get(prf_get(lPanel, "rlSampleTemperature"), "Text")))
            If pBySerial Then
                ' The line hangs up (the other end gone): the link is closed, not polled on.
                Dim lDevice As Object = prf_get(lPanel, "pr_daqDevice")
                ' Killing socat closes both terminals, so the program's port loses its other end.
                lSocat.Kill()
                prs_wait(10, Function() Not lDevice.IsOpened())
                Assert.False(lDevice.IsOpened())
            End If
        Finally
            ' The device links are closed before the instrument stops and the window is disposed.
            ' socat is killed only if it is still running, because the serial branch may already
            ' have killed it.
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
            If lSocat IsNot Nothing AndAlso Not lSocat.HasExited Then lSocat.Kill()
        End Try
    End Sub

End Class
