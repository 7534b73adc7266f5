' Dialog for choosing how to reach a device: a manual LAN address, a serial port, or a LAN
' broadcast search. Choosing the search entry opens the broadcast channel. Its open event clears
' the device list, starts a 3-second timer and sends a search message. Each info reply is stored
' and restarts that timer. Once 3 seconds pass with no reply, the timer handler calls
' prs_checkDevices, which moves to the UI thread, parses the stored replies into a device picker
' and sends the configuration message the user chose. The mutex pr_sem guards the device list, its
' count and the timer across the broadcast, timer and UI threads.
Imports System.Threading
Imports System.Timers
Imports System.IO
Public Class RfNewPanel


    ''' <summary>
    ''' Stays Nothing when its constructor throws in prf_newBroadcast, so every close path checks
    ''' for Nothing before using it.
    ''' </summary>
    Protected WithEvents pr_broadcast As DA.Devices.Controllers.BroadcastComm
    Private pr_tracepath As String
    ''' <summary>
    ''' Created in prs_broadcastOpen and set to Nothing in prs_broadcastClose; pr_broadcast_onComm
    ''' reads Nothing as "no search countdown running".
    ''' </summary>
    Protected WithEvents pr_timer As System.Timers.Timer
    Private pr_deviceCount As Int16
    ''' <summary>
    ''' Holds up to 21 entries (indexes 0 to 20), each "senderIP&lt;payload". Only the first
    ''' pr_deviceCount slots count; the open event resets the count to 0, so old entries are
    ''' overwritten rather than cleared.
    ''' </summary>
    Private pr_deviceList(20) As String
    ''' <summary>
    ''' A Mutex is owned by the thread that waits on it, so every WaitOne here is released by the
    ''' same method on the same thread.
    ''' </summary>
    Private pr_sem As New Threading.Mutex
    ''' <summary>
    ''' Filled only from the device picker's choice; cleared on load and when the picker is
    ''' cancelled.
    ''' </summary>
    Private pr_MAC As String
    ''' <summary>
    ''' Each call opens its own listener on an hourly file named "trace" plus the yyyyMMdd.HH stamp
    ''' under pr_tracepath, then closes it so no handle stays open between calls. For example, every
    ''' call made during the 14:00 hour goes to a file ending in ".14.txt". The time, subject and
    ''' info lines are indented by 0, 1 and 2 tabs, each tagged with pTrace as the category.
    ''' </summary>
    Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
        Dim log As New TextWriterTraceListener(pr_tracepath & "\trace" & Format(Now(), "yyyyMMdd.HH") & ".txt")
        log.WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss"), pTrace)
        log.WriteLine(vbTab & pSubject, pTrace)
        log.WriteLine(vbTab & vbTab & pInfo, pTrace)
        log.WriteLine("")
        log.Close()
    End Sub
    ''' <summary>
    ''' Passes straight through to the broadcast object, so it can only be used after
    ''' prf_newBroadcast has succeeded.
    ''' </summary>
    Public Property BroadcastTraceLevel() As DA.Devices.Interfaces.ICommTrace
        Set(ByVal value As DA.Devices.Interfaces.ICommTrace)
            pr_broadcast.trace = value
        End Set
        Get
            Return pr_broadcast.trace
        End Get
    End Property
    ''' <summary>
    ''' Returns False when the constructor throws, leaving pr_broadcast Nothing, and the load
    ''' handler then leaves out the search entry. The trace path is set before the Try, so WriteLog
    ''' has a folder even on failure.
    ''' </summary>
    Protected Function prf_newBroadcast() As Boolean
        pr_tracepath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\traces")
        Try
            pr_broadcast = New DA.Devices.Controllers.BroadcastComm
        Catch ex As Exception
            Return False
        End Try
        ' Starts the channel at the lowest trace level; BroadcastTraceLevel can change it later.
        pr_broadcast.trace = DA.Devices.Interfaces.ICommTrace.TRC_NORMAL_LEVEL_0
        Return True
    End Function
    Protected Sub prs_broadcastOpen()
        ' The timer must exist before Open because pr_broadcast_onCommOpen enables it, sets its
        ' 3000 ms interval and starts it. It is created disabled so nothing fires before that.
        pr_timer = New Timers.Timer()
        pr_timer.Enabled = False
        pr_broadcast.Open()
        If pr_broadcast.isOpened Then
            WriteLog("broadcast comm", "opened", "")
        Else
            WriteLog("broadcast comm", "opening", "fail")
        End If
    End Sub
    Protected Sub prs_broadcastClose()
        ' Dropping the timer first means a reply that arrives late finds pr_timer Nothing in
        ' pr_broadcast_onComm and goes straight to prs_checkDevices instead of restarting a
        ' countdown.
        pr_timer.Stop()
        pr_timer = Nothing
        pr_broadcast.Close()
        If pr_broadcast.isOpened Then
            WriteLog("broadcast comm", "closing", "fail")
        Else
            WriteLog("broadcast comm", "closed", "")
        End If
    End Sub
    ''' <summary>
    ''' Reads one message per onComm event; a Nothing read is only logged.
    ''' </summary>
    Private Sub pr_broadcast_onComm() Handles pr_broadcast.onComm
        Dim msg As DA.Devices.Controllers.BroadcastMsg = pr_broadcast.Read()
        If msg Is Nothing Then
            WriteLog("broadcast comm", "receive", "")
        Else
            WriteLog("broadcast comm", "received from " & msg.RemoteIP, msg.MsgReceived)
            ' Only info replies are collected; every other message is logged and ignored.
            If msg.MsgReceived.StartsWith("CHECKSTAB-INFO:") Then
                pr_sem.WaitOne()
                ' Stopping here and starting again below restarts the 3-second countdown, so the
                ' list is processed 3 seconds after the last reply. Example: replies at 0 s and 2
                ' s lead to processing at about 5 s.
                If Not pr_timer Is Nothing AndAlso pr_timer.Enabled Then
                    pr_timer.Stop()
                End If
                ' Once 21 entries are stored, further replies are logged as "device list full" and
                ' dropped.
                If pr_deviceCount <= pr_deviceList.GetUpperBound(0) Then
                    ' Substring(15) drops the 15-character "CHECKSTAB-INFO:" prefix. The "<"
                    ' separates the sender IP from the payload, and prs_checkDevices splits each
                    ' entry on it.
                    pr_deviceList(pr_deviceCount) = msg.RemoteIP & "<" & msg.MsgReceived.Substring(15)
                    pr_deviceCount += 1
                    WriteLog("broadcast comm", "add device " & msg.RemoteIP, msg.MsgReceived)
                Else
                    WriteLog("broadcast comm", "device list full " & msg.RemoteIP, msg.MsgReceived)
                End If
                If Not pr_timer Is Nothing Then
                    pr_timer.Start()
                End If
                pr_sem.ReleaseMutex()
                ' Tested after the mutex is released, because prs_checkDevices takes the same
                ' mutex on the UI thread. With no timer, each reply triggers processing at once.
                If pr_timer Is Nothing Then
                    WriteLog("broadcast comm", "no timer - check devices", "")
                    prs_checkDevices()
                End If
            End If
        End If
    End Sub

    Private Sub pr_broadcast_onCommClose() Handles pr_broadcast.onCommClose
        WriteLog("broadcast comm", "closed", "")
    End Sub
    ''' <summary>
    ''' A Nothing error is logged with empty info; any other text is logged as given.
    ''' </summary>
    Private Sub pr_broadcast_onCommError(ByVal pError As String) Handles pr_broadcast.onCommError
        If Not pError Is Nothing Then
            If pError = "." Then
                WriteLog("broadcast comm", "error", ".")
            Else
                WriteLog("broadcast comm", "error", pError)
            End If
        Else
            WriteLog("broadcast comm", "error", "")
        End If
    End Sub
    ''' <summary>
    ''' The wait cursor stays until prs_checkDevices resets it. The count is reset before the search
    ''' message goes out, so replies fill the list from slot 0. The timer starts before Write, so
    ''' the first 3-second window covers early replies. pr_timer must already exist from
    ''' prs_broadcastOpen.
    ''' </summary>
    Private Sub pr_broadcast_onCommOpen() Handles pr_broadcast.onCommOpen
        Me.Cursor = Cursors.WaitCursor
        WriteLog("broadcast comm", "open event", "")
        pr_deviceCount = 0
        pr_timer.Enabled = True
        pr_timer.Interval = 3000
        pr_timer.Start()
        pr_broadcast.Write("CHECKSTAB-SEARCH", False)
    End Sub

    Private Sub pr_broadcast_onCommReset() Handles pr_broadcast.onCommReset
        WriteLog("broadcast comm", "reset event", "")
    End Sub
    ''' <summary>
    ''' Prefixes the source with a label for the trace level. Levels outside the eight listed are
    ''' not logged.
    ''' </summary>
    Private Sub pr_broadcast_onCommTrace(ByVal pTrace As DA.Devices.Interfaces.ICommTrace, ByVal pSource As String, ByVal pMsg As String) Handles pr_broadcast.onCommTrace
        Select Case pTrace
            Case DA.Devices.Interfaces.ICommTrace.TRC_NORMAL_LEVEL_0
                WriteLog("broadcast comm", "trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_LOG_LEVEL_1
                WriteLog("broadcast comm", "log trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_ERROR_LEVEL_2
                WriteLog("broadcast comm", "error trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_EVENT_LEVEL_3
                WriteLog("broadcast comm", "event trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_VIEW_LEVEL_4
                WriteLog("broadcast comm", "view trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_READ_LEVEL_5
                WriteLog("broadcast comm", "read trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_WRITE_LEVEL_6
                WriteLog("broadcast comm", "write trace - " & pSource, pMsg)
            Case DA.Devices.Interfaces.ICommTrace.TRC_DEBUG_LEVEL_7
                WriteLog("broadcast comm", "debug trace - " & pSource, pMsg)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Any entry starting with "LAN", including the search entry, reports "LAN"; others such as a
    ''' COM name come back as shown. This needs an item to be selected.
    ''' </summary>
    Public ReadOnly Property PortType() As String
        Get
            If rddlComType.Items.Item(rddlComType.SelectedIndex).Text.StartsWith("LAN") Then
                Return "LAN"
            Else
                Return rddlComType.Items.Item(rddlComType.SelectedIndex).Text
            End If
        End Get
    End Property

    Public Property IpDevice() As String
        Set(ByVal value As String)
            rtbIP.Text = value
        End Set
        Get
            Return rtbIP.Text
        End Get
    End Property


    ''' <summary>
    ''' Only the device picker sets this; no control on the form shows it.
    ''' </summary>
    Public Property DeviceMAC() As String
        Set(ByVal value As String)
            pr_MAC = value
        End Set
        Get
            Return pr_MAC
        End Get
    End Property


    Public Property DeviceName() As String
        Set(ByVal value As String)
            rtbNome.Text = value
        End Set
        Get
            Return rtbNome.Text
        End Get
    End Property


    ''' <summary>
    ''' With the traces box checked, this returns the read level (5) if debug.txt sits beside the
    ''' executable and the view level (4) if not. Unchecked, it returns the log level (1).
    ''' </summary>
    Public ReadOnly Property Trace() As Integer
        Get
            If rcbTraces.Checked = True Then
                If File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "debug.txt")) Then
                    Return DA.Devices.Interfaces.ICommTrace.TRC_READ_LEVEL_5
                Else
                    Return DA.Devices.Interfaces.ICommTrace.TRC_VIEW_LEVEL_4
                End If
            Else
                Return DA.Devices.Interfaces.ICommTrace.TRC_LOG_LEVEL_1
            End If


        End Get

    End Property

    ''' <summary>
    ''' Closes an open search so its timer is stopped before the form goes away.
    ''' </summary>
    Private Sub RfNewPanel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not pr_broadcast Is Nothing AndAlso pr_broadcast.isOpened Then
            prs_broadcastClose()
        End If

    End Sub
    Private Sub rfNewPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim com As String, intI As Integer
        Dim comPortNames() As String
        ' Cleared so a MAC from an earlier use of the form is not returned.
        pr_MAC = ""

        ' caricamento elenco delle porte seriali disponibili
        '-----------------------------------------------------
        rddlComType.Items.Add("LAN")
        ' "LAN" is added first so that index 0 is always the manual LAN entry. The selection
        ' handler and prs_checkDevices rely on that index.
        comPortNames = IO.Ports.SerialPort.GetPortNames()
        For intI = 0 To comPortNames.Length - 1
            com = comPortNames(intI)
            ' COM names longer than 5 characters keep their first 5, e.g. "COM12x" becomes
            ' "COM12". A 5-character name that does not end in a digit keeps its first 4, e.g.
            ' "COM3x" becomes "COM3".
            If com.Length > 5 AndAlso com.StartsWith("COM") Then
                rddlComType.Items.Add(com.Substring(0, 5))
            ElseIf com.Length = 5 Then
                If com.Substring(4, 1) >= "0" AndAlso com.Substring(4, 1) <= "9" Then
                    rddlComType.Items.Add(com)
                Else
                    rddlComType.Items.Add(com.Substring(0, 4))
                End If
            Else
                rddlComType.Items.Add(com)
            End If
        Next intI

        ' aggiunta nell'elenco della possibilità di inviare messaggi broadcast 
        '--------------------------------------------------------------------
        If prf_newBroadcast() Then
            ' The search entry is offered only when the broadcast object could be created, so
            ' selecting it never meets a Nothing pr_broadcast.
            rddlComType.Items.Add("LAN SEARCH (iLife, iDry, iBath)")
        End If

        ' definizione dell'elemento selezionato
        '---------------------------------------
        rddlComType.SelectedIndex = 0


    End Sub

    Private Sub pbAccept_Click(sender As System.Object, e As System.EventArgs) Handles pbAccept.Click
        ' An IP is required only when the type reports "LAN", which includes the search entry; a
        ' name is always required. The IP check runs first, so an empty IP gets focus before an
        ' empty name.
        If rtbIP.Text = "" AndAlso rddlComType.SelectedIndex >= 0 And PortType = "LAN" Then
            MsgBox(My.Resources.MB_OK_Button_Click)
            rtbIP.Focus()
        ElseIf rtbNome.Text = "" Then
            MsgBox(My.Resources.MB_OK_Button_Click2)
            rtbNome.Focus()
        Else
            ' Closes an open search before returning OK, so the timer and channel do not outlive
            ' the dialog.
            If Not pr_broadcast Is Nothing AndAlso pr_broadcast.isOpened Then
                prs_broadcastClose()
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub


    Private Sub pbCancel_Click(sender As System.Object, e As System.EventArgs) Handles pbCancel.Click
        ' Same close as on accept, so cancelling never leaves the channel or timer running.
        If Not pr_broadcast Is Nothing AndAlso pr_broadcast.isOpened Then
            prs_broadcastClose()
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        ' Tooltips are set after InitializeComponent because the buttons and ttMain are created
        ' there.
        ttMain.SetToolTip(pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)

    End Sub

    ''' <summary>
    ''' The search entry disables the IP box and opens the broadcast channel. Any other entry closes
    ''' an open search. Only index 0 (manual LAN) keeps the IP box editable; serial ports disable
    ''' it.
    ''' </summary>
    Private Sub rddlComType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles rddlComType.SelectedIndexChanged
        If rddlComType.SelectedText.StartsWith("LAN SEARCH") = True Then
            rtbIP.Enabled = False
            prs_broadcastOpen()
        Else
            If Not pr_broadcast Is Nothing AndAlso pr_broadcast.isOpened Then
                prs_broadcastClose()
            End If
            If rddlComType.SelectedIndex > 0 Then
                rtbIP.Enabled = False
            Else
                rtbIP.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, since the timer is created without a synchronizing object. The
    ''' mutex is released before prs_checkDevices because that method waits for the UI thread.
    ''' Holding it here would leave the UI thread blocked on the same mutex.
    ''' </summary>
    Private Sub pr_timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles pr_timer.Elapsed
        pr_sem.WaitOne()
        DirectCast(sender, System.Timers.Timer).Stop()
        pr_sem.ReleaseMutex()
        WriteLog("pr_timer_Elapsed", "check devices", "")
        prs_checkDevices()
    End Sub
    ''' <summary>
    ''' Lets prs_checkDevices pass itself to Invoke when called off the UI thread.
    ''' </summary>
    Delegate Sub prs_checkDevicesDelegate()

    Protected Sub prs_checkDevices()

        Dim r As Windows.Forms.DialogResult
        Dim rf As RfPanelList
        Dim kip, kdev, protoc, ktoip As String
        Dim gate As Boolean
        Dim strDev As String
        Dim sepaind, sepatype, inizind, finiind As Int16

        Dim deleg As prs_checkDevicesDelegate
        Dim ex As Exception, ind1 As Integer
        Dim appipStr As String
        Dim appsubnetStr As String
        Dim appgatewayStr As String
        Dim appsetOK As Boolean


        ' Invoke blocks the calling thread until the UI thread finishes the whole method, modal
        ' picker included. Any exception from that call is swallowed.
        If Me.InvokeRequired Then
            deleg = AddressOf prs_checkDevices
            Try
                Me.Invoke(deleg)
            Catch ex
            End Try
            Return
        Else

            ' Held for the whole UI-thread run, including the modal picker. A reply arriving
            ' meanwhile blocks the broadcast thread in pr_broadcast_onComm until one of the two
            ' releases below.
            pr_sem.WaitOne()
            If Not pr_timer Is Nothing Then
                pr_timer.Stop()
            End If
            Me.Cursor = Cursors.Default
            WriteLog("prs_checkDevices", "deviceCount", pr_deviceCount)
            ' With no replies, no picker is shown; only the selection is reset at the end.
            If pr_deviceCount > 0 Then
                rf = New RfPanelList
                Try
                    rf.ClearDevices()
                    For ind1 = 0 To pr_deviceCount - 1
                        Try
                        WriteLog("prs_checkDevices", "Device index", ind1)
                        inizind = pr_deviceList(ind1).IndexOf("<")
                        kip = pr_deviceList(ind1).Substring(0, inizind)
                        strDev = ""
                        sepatype = 3
                        gate = False
                        ' " >> " marks a gateway and is 4 characters long, so sepatype becomes 4.
                        ' Otherwise " > " (3 characters) is tried. IndexOf returns -1 when a
                        ' separator is missing, which fails the > 0 test.
                        sepaind = pr_deviceList(ind1).IndexOf(" >> ")
                        If sepaind > 0 Then
                            gate = True
                            sepatype = 4
                        Else
                            sepaind = pr_deviceList(ind1).IndexOf(" > ")
                        End If
                        If sepaind > 0 Then
                            strDev = pr_deviceList(ind1).Substring(inizind + 1, sepaind - inizind - 1)
                            ' ktoip runs from just after the separator to the next space.
                            ktoip = pr_deviceList(ind1).Substring(sepaind + sepatype, pr_deviceList(ind1).IndexOf(" ", sepaind + sepatype) - sepaind - sepatype)
                            inizind = pr_deviceList(ind1).IndexOf(" ", sepaind + sepatype)
                            ' Skips the token after ktoip, so protoc is the second token after the
                            ' address. In the example that token is "TCP".
                            inizind = pr_deviceList(ind1).IndexOf(" ", inizind + 1)
                            finiind = pr_deviceList(ind1).IndexOf(" ", inizind + 1)
                            protoc = pr_deviceList(ind1).Substring(inizind + 1, finiind - inizind - 1)
                        Else
                            ' With no separator, ktoip is the payload text up to its first space,
                            ' and no name or protocol is set.
                            ktoip = pr_deviceList(ind1).Substring(inizind + 1, pr_deviceList(ind1).IndexOf(" ", inizind) - inizind - 1)
                            protoc = ""
                        End If
                        ' kdev is always the last 4 characters of the whole entry.
                        kdev = pr_deviceList(ind1).Substring(pr_deviceList(ind1).Length - 4)
                        rf.AddDevice(ktoip, kdev, kip, strDev, protoc, gate)
                        WriteLog("prs_checkDevices", "AddDevice end index", ind1)
                        Catch ex
                            WriteLog("prs_checkDevices", "exception", ex.Message)
                        End Try
                    Next ind1
                    rf.SetFirstDevice()
                Catch ex
                    WriteLog("prs_checkDevices", "exception", ex.Message)
                End Try

                WriteLog("prs_checkDevices", "ShowDialog", "")
                rf.DeviceAction = ""
                r = rf.ShowDialog()
                ' On cancel, the IP resets to the "192.168.1." prefix and index 0 is selected,
                ' which closes the search through the selection handler. The mutex is released
                ' before the early exit, since the release at the end is skipped.
                If r = Windows.Forms.DialogResult.Cancel Then
                    WriteLog("prs_checkDevices", "ShowDialog result", "Cancel")
                    pr_MAC = ""
                    rtbIP.Text = "192.168.1."
                    rddlComType.SelectedIndex = 0
                    pr_sem.ReleaseMutex()
                    Exit Sub
                Else
                    pr_MAC = rf.DeviceMAC
                    rtbIP.Text = rf.DeviceIP
                    WriteLog("prs_checkDevices", "ShowDialog result", "OK " & pr_MAC & " " & rtbIP.Text & " " & rf.DeviceAction)
                    Select Case rf.DeviceAction
                        ' Sends the picker's command first, then picks the technician address. The
                        ' stored "TechIp" setting comes first. If it is not found, the values in
                        ' My.Settings are read and stored. If the address is still empty, fixed
                        ' defaults are stored and used.
                        Case "SAVELAN"
                            pr_broadcast.Write(rf.DeviceActionTX, False)
                            WriteLog("prs_checkDevices", "ShowDialog save lan", rf.DeviceActionTX)
                            appsetOK = False
                            appipStr = rabinfo.getSetting("TechIp", appsetOK)
                            If appsetOK = False Then
                                appsubnetStr = ""
                                appgatewayStr = ""
                                Try
                                    appipStr = My.Settings.TechIp
                                Catch ex
                                End Try
                                Try
                                    appsubnetStr = My.Settings.TechSubNet
                                Catch ex
                                End Try
                                Try
                                    appgatewayStr = My.Settings.TechGateway
                                Catch ex
                                End Try
                                rabinfo.saveSetting("TechIp", appipStr)
                                rabinfo.saveSetting("TechSubNet", appsubnetStr)
                                rabinfo.saveSetting("TechGateway", appgatewayStr)
                            End If
                            If appipStr = "" Then
                                appipStr = "192.168.1.80"
                                appsubnetStr = "255.255.255.0"
                                appgatewayStr = "192.168.1.1"
                                rabinfo.saveSetting("TechIp", "192.168.1.80")
                                rabinfo.saveSetting("TechSubNet", "255.255.255.0")
                                rabinfo.saveSetting("TechGateway", "192.168.1.1")
                            End If
                            Try
                                ' String ">" against "" is true for any non-empty address, so the
                                ' set message is sent only when an address exists.
                                If appipStr > "" Then
                                    rtbIP.Text = appipStr
                                    ' The set message joins MAC, address, subnet and gateway with
                                    ' ">" after the "CHECKSTAB-SET:" prefix.
                                    pr_broadcast.Write("CHECKSTAB-SET:>" & pr_MAC & ">" & appipStr & ">" & appsubnetStr & ">" & appgatewayStr, False)
                                    WriteLog("prs_checkDevices", "ShowDialog set tech ip", "CHECKSTAB-SET:>" & pr_MAC & ">" & appipStr & ">" & appsubnetStr & ">" & appgatewayStr)
                                    MsgBox("TECHNICIAN LAN CONFIGURATION SET - WAIT THE INSTRUMENTS REBOOT")
                                Else
                                    MsgBox("DEVICE LAN CONFIGURATION SAVED - SEARCH AGAIN TO CHANGE CONFIGURATION")
                                End If
                            Catch ex
                                MsgBox("DEVICE LAN CONFIGURATION SAVED - SEARCH AGAIN TO CHANGE CONFIGURATION")
                            End Try
                        Case "SETLAN"
                            ' Nothing is sent unless the picker supplied a non-empty gateway.
                            If rf.GatewayIP > "" Then
                                pr_broadcast.Write("CHECKSTAB-SET:>" & pr_MAC & ">" & rf.DeviceIP & ">" & rf.SubNetMask & ">" & rf.GatewayIP, False)
                                WriteLog("prs_checkDevices", "ShowDialog set ip", "CHECKSTAB-SET:>" & pr_MAC & ">" & rf.DeviceIP & ">" & rf.SubNetMask & ">" & rf.GatewayIP)
                                MsgBox("LAN CONFIGURATION SET - WAIT THE INSTRUMENTS REBOOT")
                            End If
                        Case "SETTECHLAN"
                            ' Also stores the picked values as the technician settings, which
                            ' SAVELAN later reads back. A failure to store is ignored, and the
                            ' message is still sent.
                            If rf.GatewayIP > "" Then
                                Try
                                    rabinfo.saveSetting("TechIp", rf.DeviceIP)
                                    rabinfo.saveSetting("TechSubNet", rf.SubNetMask)
                                    rabinfo.saveSetting("TechGateway", rf.GatewayIP)
                                Catch ex
                                End Try
                                pr_broadcast.Write("CHECKSTAB-SET:>" & pr_MAC & ">" & rf.DeviceIP & ">" & rf.SubNetMask & ">" & rf.GatewayIP, False)
                                WriteLog("prs_checkDevices", "ShowDialog set ip", "CHECKSTAB-SET:>" & pr_MAC & ">" & rf.DeviceIP & ">" & rf.SubNetMask & ">" & rf.GatewayIP)
                                MsgBox("LAN CONFIGURATION SET - WAIT THE INSTRUMENTS REBOOT")
                            End If
                        Case "RESTORELAN"
                            pr_broadcast.Write(rf.DeviceActionTX, False)
                            WriteLog("prs_checkDevices", "ShowDialog restore lan", rf.DeviceActionTX)
                            MsgBox("DEVICE LAN CONFIGURATION RESTORED - WAIT THE INSTRUMENTS REBOOT")
                        Case Else
                    End Select
                End If
            End If

            ' Selecting index 0 raises the selection handler, which closes the broadcast channel.
            ' For that reason every Write above must happen before this line.
            rddlComType.SelectedIndex = 0
            pr_sem.ReleaseMutex()

        End If

    End Sub

    ''' <summary>
    ''' The hover, press and leave colours for both buttons follow the same Silver, LightGray and
    ''' WhiteSmoke scheme.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
End Class
