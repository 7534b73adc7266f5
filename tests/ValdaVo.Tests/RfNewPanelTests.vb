Imports System.Reflection
Imports Xunit

''' <summary>
''' The Add Device window's LAN search: the instrument on this machine (127.0.0.5, the search sent
''' there through BROADCAST_ADDRESS) answers, its list dialog (RfPanelList) offers it, and the
''' device picked is added by the main window, or gets its LAN settings from the list dialog.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfNewPanelTests

    Private Const CO_MAC As String = "00A0B1C2D3E8"

    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Return pObject.GetType().GetProperty(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(pObject, Nothing)
    End Function

    Private Shared Sub prs_click(ByVal pForm As Form, ByVal pHandler As String)
        pForm.GetType().GetMethod(pHandler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pForm, New Object() {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function prf_visible(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>
    ''' Runs pAction (which opens the modal Add Device window) while a timer plays the user: it
    ''' picks the LAN search entry, hands the list dialog to pList once, then names the device
    ''' and accepts. Message boxes are answered OK.
    ''' </summary>
    Private Shared Sub prs_search(ByVal pList As Action(Of Global.ValdaVo.RfPanelList), ByVal pAction As Action)
        Dim lSearched As Boolean = False
        Dim lListed As Boolean = False
        Dim lTimer As New Timer With {.Interval = 200}
        AddHandler lTimer.Tick, Sub()
                                    For Each lBox As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name.Contains("MessageBox")).ToList()
                                        lBox.DialogResult = DialogResult.OK
                                    Next
                                    Dim lList = prf_visible(Of Global.ValdaVo.RfPanelList)()
                                    If lList IsNot Nothing Then
                                        If Not lListed Then
                                            lListed = True
                                            pList(lList)
                                        End If
                                        Return
                                    End If
                                    Dim lNew = prf_visible(Of Global.ValdaVo.RfNewPanel)()
                                    If lNew Is Nothing Then Return
                                    Dim lTypes As Telerik.WinControls.UI.RadDropDownList = prf_get(lNew, "rddlComType")
                                    If Not lSearched Then
                                        lSearched = True
                                        lTypes.SelectedIndex = lTypes.Items.IndexOf(lTypes.Items.First(Function(i) i.Text.StartsWith("LAN SEARCH")))
                                    ElseIf lListed AndAlso lTypes.SelectedIndex = 0 Then
                                        lNew.DeviceName = "LAN5"
                                        prs_click(lNew, "pbAccept_Click")
                                    End If
                                End Sub
        Dim lAddress As String = Environment.GetEnvironmentVariable("BROADCAST_ADDRESS")
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.5")
        lTimer.Start()
        Try
            pAction()
        Finally
            lTimer.Dispose()
            Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", lAddress)
        End Try
        Assert.True(lListed, "the LAN search listed no device")
    End Sub

    <Fact>
    Public Sub LanSearchFindsInstrumentAndMainWindowAddsIt()
        Dim lDB As String = TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2D", CO_MAC, 30), Net.IPAddress.Parse("127.0.0.5"), 4883, 51024, "")
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            ' The listed device is accepted as it is: its address and MAC come back to the window.
            prs_search(Sub(l) prs_click(l, "pbAccept_Click"),
                       Sub() lMain.GetType().GetMethod("bAddDevice_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lMain, New Object() {Nothing, EventArgs.Empty}))
            Dim lButton = CType(prf_get(prf_get(lMain, "seMainBar"), "Items"), IEnumerable).OfType(Of Telerik.WinControls.UI.RadCommandBarBaseItem)().FirstOrDefault(Function(i) i.Name = "LAN5")
            Assert.NotNull(lButton)
            Assert.Equal(CO_MAC & " 127.0.0.5", lButton.ToolTipText)
            ' Once connected, the program saves the device with its address and MAC.
            Dim lCount As Long = 0
            Dim lEnd As Date = Now.AddSeconds(60)
            While Now < lEnd AndAlso lCount = 0
                Application.DoEvents()
                Threading.Thread.Sleep(100)
                Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lDB)
                    conn.Open()
                    Using cmd As New Mono.Data.Sqlite.SqliteCommand("SELECT count(*) FROM device WHERE dev_ip = '127.0.0.5' AND dev_mac = @mac", conn)
                        cmd.Parameters.AddWithValue("@mac", CO_MAC)
                        lCount = CLng(cmd.ExecuteScalar())
                    End Using
                End Using
            End While
            Assert.Equal(1L, lCount)
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' SETLAN: new settings typed in the list dialog reach the instrument. The technician path
    ''' (password, SETTECHLAN, SAVELAN, RESTORELAN) opens only for an administrator of the licence
    ''' data, which the licence service refuses: a password leaves the dialog as it was.
    ''' </summary>
    <Fact>
    Public Sub ListDialogSetsInstrumentLanAndRefusesTechnicianPassword()
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2D", CO_MAC, 30), Net.IPAddress.Parse("127.0.0.5"), 0, 51024, "")
        lInstrument.Start()
        Dim lNew As New Global.ValdaVo.RfNewPanel
        Dim lRefused As Boolean = False
        Try
            prs_search(Sub(l)
                           prs_click(l, "rbService_Click")
                           CType(prf_get(l, "rtbPassword"), Control).Text = "1234"
                           lRefused = l.Visible AndAlso l.DeviceAction = ""
                           prs_click(l, "rbIPSet_Click")
                           l.DeviceIP = "10.1.2.20"
                           l.SubNetMask = "255.255.255.0"
                           l.GatewayIP = "10.1.2.1"
                           prs_click(l, "pbAccept_Click")
                       End Sub,
                       Sub() lNew.ShowDialog())
            Assert.True(lRefused)
            Assert.Equal("10.1.2.20 255.255.255.0 10.1.2.1", lInstrument.Device.LanSettings)
        Finally
            lInstrument.Stop()
            lNew.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The list dialog offers the LAN settings from firmware 1.4.8 on and the technician's service
    ''' from 2.1.0 on, comparing versions part by part as numbers.
    ''' </summary>
    <Theory>
    <InlineData("1.10.0", True, False)>
    <InlineData("10.0.0", True, True)>
    Public Sub ListDialogButtonsFollowTheFirmwareVersion(ByVal pVersion As String, ByVal pIPSet As Boolean, ByVal pService As Boolean)
        Using lList As New Global.ValdaVo.RfPanelList
            lList.Show()
            lList.AddDevice("iLIFE", "0001", "127.0.0.5", CO_MAC, pVersion, False)
            lList.SetFirstDevice()
            Assert.Equal(pIPSet, CType(prf_get(lList, "rbIPSet"), Control).Visible)
            Assert.Equal(pService, CType(prf_get(lList, "rbService"), Control).Visible)
        End Using
    End Sub

End Class
