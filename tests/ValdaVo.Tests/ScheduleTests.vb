Imports System.Reflection
Imports Xunit

''' <summary>
''' The weekly switch-on schedule: a time set for today in the device's start-time dialog is
''' stored, and the main window's start-up check opens the device's panel and connects it.
''' </summary>
<Collection("ValdaVo database")>
Public Class ScheduleTests

    <Fact>
    Public Sub ScheduledTimeSwitchesPanelOn()
        Dim lDB As String = TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        ' A device known from an earlier run: the toolbar lists it at start, not running.
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO device (dev_matricola, dev_porta, dev_ip, dev_tipo, dev_nome, dev_ordine) VALUES ('1A2C', '4883', '127.0.0.4', '6', 'OVEN4', 1)", conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' A simulated instrument listens on the device's stored address and port, so the panel
        ' opened by the schedule has something to connect to.
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2C", "00A0B1C2D3E6", 30), Net.IPAddress.Parse("127.0.0.4"), 4883, 0, "")
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Dim lTimer As New Timer With {.Interval = 200}
        Try
            lMain.Show()
            ' At start no panel is open yet: the device is only listed in the toolbar.
            Assert.Empty(lMain.MdiChildren)
            ' The dialog is modal: today's day is ticked with the time now, and accepted.
            AddHandler lTimer.Tick, Sub()
                                        Dim lSet = Application.OpenForms.OfType(Of Global.ValdaVo.rfDeviceOn)().FirstOrDefault(Function(f) f.Visible)
                                        If lSet Is Nothing Then Return
                                        lTimer.Stop()
                                        ' The seven property names are taken in order with Monday
                                        ' first; DatePart then gives 1 to 7, so on a Wednesday it
                                        ' returns 3 and index 2 picks the third name.
                                        CallByName(lSet, {"Lun", "Mar", "Mer", "Gio", "Ven", "Sab", "Dom"}(DatePart(DateInterval.Weekday, Now, FirstDayOfWeek.Monday) - 1), CallType.Let, True)
                                        ' Setting the time to now makes today's schedule due at
                                        ' once.
                                        lSet.Orario = Now
                                        lSet.GetType().GetMethod("pbAccept_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lSet, New Object() {Nothing, EventArgs.Empty})
                                    End Sub
            lTimer.Start()
            Dim lBar As Object = lMain.GetType().GetProperty("seMainBar", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(lMain, Nothing)
            ' The device's drop-down button in the main bar carries the device's name, and its
            ' SetStartTime item opens the start-time dialog.
            Dim lButton = CType(lBar.Items, IEnumerable).OfType(Of Telerik.WinControls.UI.CommandBarDropDownButton)().First(Function(b) b.Name = "OVEN4")
            ' PerformClick blocks while the modal dialog is open; the timer's Tick runs inside the
            ' dialog's message loop and accepts it.
            lButton.Items.OfType(Of Telerik.WinControls.UI.RadMenuItem)().First(Function(i) i.Name = "SetStartTimeOVEN4").PerformClick()

            Dim lPanel As Global.ValdaVo.RfPanel = Nothing
            Dim lEnd As Date = Now.AddSeconds(60)
            ' Polls for up to 60 seconds, pumping messages, until a panel whose caption starts
            ' with the device name and ON is open.
            Do While Now < lEnd AndAlso (lPanel Is Nothing OrElse Not lPanel.Text.StartsWith("OVEN4 ON "))
                lPanel = lMain.MdiChildren.OfType(Of Global.ValdaVo.RfPanel)().FirstOrDefault()
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
            Assert.NotNull(lPanel)
            Assert.StartsWith("OVEN4 ON ", lPanel.Text)
        Finally
            lTimer.Dispose()
            ' Device links are closed before the simulated instrument stops and the window is
            ' disposed.
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

End Class
