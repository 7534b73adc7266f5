' Puts one USB network adapter on a 192.168.n.0/24 subnet of its own, finds devices on that subnet
' by broadcast, and gives free addresses to devices that need one. Loading the form creates the
' BroadcastComm, and Accept starts prs_search on a worker thread. prs_search reads or assigns the
' adapter's subnet, opens the broadcast on the adapter's address and polls until prs_checkDevices
' has run. The open event sends CHECKSTAB-SEARCH and starts a 3-second timer; each CHECKSTAB-INFO
' reply is stored and restarts the timer, so the check runs once replies stop for 3 seconds.
' prs_checkDevices parses the replies, sends CHECKSTAB-SET where needed and registers in-subnet
' devices with the open mdiCheckstab form. A mutex guards the timer and device arrays, which the
' timer callback, the broadcast handlers and the worker all touch, while UI updates go through
' Invoke.
Imports System.Net.NetworkInformation
Imports DA.Devices.Controllers
Imports DA.Devices.Interfaces
Imports System.Net
Imports System.Management
Imports System.Threading

Public Class rabLanWizard
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Adapter address: read from the adapter in prs_search, or set there to 192.168.&lt;n&gt;.2
    ''' when the adapter is reassigned; passed to the broadcast as its local address.
    ''' </summary>
    Private pr_IPAddress As String
    Private pr_subnetMask As String
    ''' <summary>
    ''' Empty while the adapter is reassigned through WMI, then 192.168.&lt;n&gt;.1 before the
    ''' broadcast opens.
    ''' </summary>
    Private pr_gateway As String
    Private pr_searchThread As System.Threading.Thread
    ''' <summary>
    ''' Third octet of the adapter's subnet, e.g. 7 for 192.168.7.23. Addresses are tested against
    ''' "192.168.&lt;this&gt;." including the trailing dot, so 7 does not match 192.168.70.x.
    ''' </summary>
    Private pr_ip3USB As Short
    ''' <summary>
    ''' Cleared by prs_search before the broadcast opens and set at the end of prs_checkDevices; the
    ''' worker polls it to know when to close the broadcast.
    ''' </summary>
    Private pr_reconfigured As Boolean

    ''' <summary>
    ''' WithEvents, so the onComm* handlers below follow whichever instance prf_newBroadcast
    ''' assigns.
    ''' </summary>
    Protected WithEvents pr_broadcast As BroadcastComm
    Private pr_tracepath As String
    ''' <summary>
    ''' Also WithEvents: assigning a new Timer in prs_broadcastOpen hooks pr_timer_Elapsed, and
    ''' setting it to Nothing in prs_broadcastClose unhooks it. Nothing also tells the reply handler
    ''' that the search window has ended.
    ''' </summary>
    Protected WithEvents pr_timer As Timers.Timer
    ''' <summary>
    ''' Number of replies stored, reset to 0 by the open event and kept below the array length.
    ''' </summary>
    Private pr_deviceCount As Short
    ''' <summary>
    ''' VB array bounds give 21 slots, indices 0 to 20. Each slot holds the sender's IP, a "&lt;",
    ''' then the reply text after "CHECKSTAB-INFO:".
    ''' </summary>
    Private pr_deviceList(20) As String
    ''' <summary>
    ''' Parallel to pr_deviceList by index. After the check each slot holds a kept or newly assigned
    ''' address, "" while it waits for one, or "-" for an unreadable reply.
    ''' </summary>
    Private pr_deviceIPs(20) As String
    ''' <summary>
    ''' MAC parsed from each reply, "" when the reply has no separator; it is the target of
    ''' CHECKSTAB-SET and is passed to AddDevice.
    ''' </summary>
    Private pr_deviceMACs(20) As String
    ''' <summary>
    ''' Guards pr_timer and the device arrays. The reply and timer handlers release it before
    ''' calling prs_checkDevices, which takes it for the whole check.
    ''' </summary>
    Private pr_sem As System.Threading.Mutex = New System.Threading.Mutex
    Private pr_MAC As String

    ''' <summary>
    ''' escritura del LOG
    ''' </summary>
    Protected Overloads Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
        ' A new listener per call appends to a file in pr_tracepath named "trace" plus the current
        ' day and hour (yyyyMMdd.HH), so entries roll into a new file each hour. Closing it at
        ' once flushes the entry and frees the file for the next call.
        Dim Log As New TextWriterTraceListener(pr_tracepath & "\trace" & Format(Now, "yyyyMMdd.HH") & ".txt")

        ' The two-argument WriteLine prefixes each line with pTrace as a category, so every entry
        ' is a timestamp, the subject indented one tab, the info indented two tabs, and a blank
        ' separator line.
        Log.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss"), pTrace)
        Log.WriteLine(vbTab & pSubject, pTrace)
        Log.WriteLine(vbTab & vbTab & pInfo, pTrace)
        Log.WriteLine("")
        Log.Close()
    End Sub

    ''' <summary>
    ''' Resets the wizard to its first panel and builds a new BroadcastComm at trace level 0. It
    ''' runs on load, before BroadcastTraceLevel or prs_broadcastOpen can use the instance.
    ''' </summary>
    Public Sub StartReconfigure()
        rpConnect.Visible = True
        rpConfigure.Visible = False
        prf_newBroadcast()
    End Sub

#Region "comunicación BROADCAST"

    ''' <summary>
    ''' Forwards to the BroadcastComm instance, so it works only once prf_newBroadcast has created
    ''' one.
    ''' </summary>
    Public Property BroadcastTraceLevel As ICommTrace
        Get
            BroadcastTraceLevel = pr_broadcast.trace
        End Get
        Set(ByVal value As ICommTrace)
            pr_broadcast.trace = value
        End Set
    End Property

    ''' <summary>
    ''' Points the log folder at ValdaVo\traces on the user's desktop, then builds the broadcast
    ''' object. Returns False, without setting the trace level, if the constructor throws.
    ''' </summary>
    Protected Function prf_newBroadcast() As Boolean
        pr_tracepath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\traces")
        Try
            pr_broadcast = New BroadcastComm
        Catch ex As Exception
            Return False
        End Try

        pr_broadcast.trace = ICommTrace.TRC_NORMAL_LEVEL_0
        Return True
    End Function

    ''' <summary>
    ''' The timer is created disabled before Open because the open event handler sets its interval
    ''' and starts it. The adapter's address goes in as the local-address parameter; pRed is not
    ''' read.
    ''' </summary>
    Protected Sub prs_broadcastOpen(ByVal pRed As String, ByVal pAdapterAddress As String)
        pr_timer = New Timers.Timer
        pr_timer.Enabled = False

        pr_broadcast.setParameter(ICommParameter.PAR_LOCALADDRESS, IPAddress.Parse(pAdapterAddress), False)
        pr_broadcast.Open()
        If pr_broadcast.isOpened() Then
            WriteLog("broadcast comm", "opened", "")
        Else
            WriteLog("broadcast comm", "opening", "fail")
        End If
    End Sub

    ''' <summary>
    ''' Stops and drops the timer under the mutex first, so a later reply finds Nothing and cannot
    ''' restart it. Then it closes the broadcast and logs whether it is still open.
    ''' </summary>
    Protected Sub prs_broadcastClose()
        pr_sem.WaitOne()
        pr_timer.Stop()
        pr_timer = Nothing
        pr_sem.ReleaseMutex()

        pr_broadcast.Close()
        If pr_broadcast.isOpened() Then
            WriteLog("broadcast comm", "closing", "fail")
        Else
            WriteLog("broadcast comm", "closed", "")
        End If

    End Sub

    ''' <summary>
    ''' Collects one search reply per event. Each CHECKSTAB-INFO reply stops the timer, is stored
    ''' and restarts it, so the 3-second window counts from the last reply: replies at 0.5 s and 2 s
    ''' run the check at about 5 s. Other messages are only logged.
    ''' </summary>
    Private Sub pr_broadcast_onComm() Handles pr_broadcast.onComm
        Dim vMsg As BroadcastMsg = pr_broadcast.Read()
        If vMsg Is Nothing Then
            WriteLog("broadcast comm", "receive", "")
        Else
            WriteLog("broadcast comm", "received from " & vMsg.RemoteIP, vMsg.MsgReceived)

            If vMsg.MsgReceived.StartsWith("CHECKSTAB-INFO:") Then
                pr_sem.WaitOne()
                If pr_timer IsNot Nothing Then
                    If pr_timer.Enabled Then
                        pr_timer.Stop()
                    End If
                End If

                ' The length is 21, so replies past the 21st are logged and dropped instead of
                ' overrunning the parallel arrays.
                If pr_deviceCount < pr_deviceList.Length Then
                    ' Substring(15) drops the 15-character "CHECKSTAB-INFO:" prefix, and "<"
                    ' separates the sender's IP from the payload that prs_checkDevices parses.
                    pr_deviceList(pr_deviceCount) = vMsg.RemoteIP & "<" & vMsg.MsgReceived.Substring(15)
                    pr_deviceCount += 1

                    WriteLog("broadcast comm", "add device " & vMsg.RemoteIP, vMsg.MsgReceived)
                Else
                    WriteLog("broadcast comm", "device list full - ignored " & vMsg.RemoteIP, vMsg.MsgReceived)
                End If
                If pr_timer IsNot Nothing Then
                    pr_timer.Start()
                End If
                pr_sem.ReleaseMutex()
                ' If the timer is already gone the window has closed, so this reply triggers the
                ' check at once. The mutex is released first because prs_checkDevices takes it
                ' again.
                If pr_timer Is Nothing Then
                    WriteLog("broadcast comm", "no timer - check devices", "")
                    prs_checkDevices()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires once replies have been quiet for the interval. Stopping the timer keeps it from firing
    ''' again before the check.
    ''' </summary>
    Private Sub pr_timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles pr_timer.Elapsed
        pr_sem.WaitOne()
        If pr_timer IsNot Nothing Then
            pr_timer.Stop()
        End If
        pr_sem.ReleaseMutex()
        WriteLog("pr_timer_Elapsed", "check devices", "")

        prs_checkDevices()
    End Sub

    Private Sub pr_broadcast_onCommClose() Handles pr_broadcast.onCommClose
        WriteLog("broadcast comm", "closed", "")
    End Sub

    ''' <summary>
    ''' Every branch logs the error, and a null message is logged with empty info.
    ''' </summary>
    Private Sub pr_broadcast_onCommError(pError As String) Handles pr_broadcast.onCommError
        If pError IsNot Nothing Then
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
    ''' Starts a search: clears the reply count, arms the 3-second timer, then broadcasts
    ''' CHECKSTAB-SEARCH. This relies on prs_broadcastOpen having created the timer.
    ''' </summary>
    Private Sub pr_broadcast_onCommOpen() Handles pr_broadcast.onCommOpen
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
    ''' Maps each of the eight trace levels to a label; any other value writes nothing.
    ''' </summary>
    Private Sub pr_broadcast_onCommTrace(pTrace As ICommTrace, ByVal pSource As String, ByVal pMsg As String) Handles pr_broadcast.onCommTrace
        Select Case pTrace
            Case ICommTrace.TRC_NORMAL_LEVEL_0
                WriteLog("broadcast comm", "trace - " & pSource, pMsg)
            Case ICommTrace.TRC_LOG_LEVEL_1
                WriteLog("broadcast comm", "log trace - " & pSource, pMsg)
            Case ICommTrace.TRC_ERROR_LEVEL_2
                WriteLog("broadcast comm", "error trace - " & pSource, pMsg)
            Case ICommTrace.TRC_EVENT_LEVEL_3
                WriteLog("broadcast comm", "event trace - " & pSource, pMsg)
            Case ICommTrace.TRC_VIEW_LEVEL_4
                WriteLog("broadcast comm", "view trace - " & pSource, pMsg)
            Case ICommTrace.TRC_READ_LEVEL_5
                WriteLog("broadcast comm", "read trace - " & pSource, pMsg)
            Case ICommTrace.TRC_WRITE_LEVEL_6
                WriteLog("broadcast comm", "write trace - " & pSource, pMsg)
            Case ICommTrace.TRC_DEBUG_LEVEL_7
                WriteLog("broadcast comm", "debug trace - " & pSource, pMsg)
        End Select
    End Sub

    ''' <summary>
    ''' Runs when the reply window closes and holds the mutex throughout, the two-minute wait
    ''' included. It makes three passes over the replies: parse each and decide whether its address
    ''' is kept, give free addresses to those left empty, then register in-subnet addresses with
    ''' mdiCheckstab. An exception outside the per-reply handling ends the work, but the mutex is
    ''' still released and pr_reconfigured still set.
    ''' </summary>
    Protected Sub prs_checkDevices()
        pr_sem.WaitOne()

        If pr_timer IsNot Nothing Then
            pr_timer.Stop()
        End If
        WriteLog("prs_checkDevices", "deviceCount", pr_deviceCount)

        ' With no replies only the not-found message is shown, and pr_reconfigured is still set so
        ' prs_search stops waiting.
        If pr_deviceCount > 0 Then
            Try
                Dim i As Integer
                Dim pos As Short
                Dim deviceIP As String
                Dim deviceMAC As String = ""
                ' deviceType doubles as the separator length, 3 for " > " and 4 for " >> ", and is
                ' the offset from the separator to the name.
                Dim deviceType As Short = 3
                Dim deviceName As String
                Dim deviceSI As String
                Dim deviceHasConfig As Boolean = False
                Dim pos3 As Short

                For i = 0 To pr_deviceCount - 1

                    Try
                    WriteLog("prs_checkDevices", "Device index", i)
                    pos = pr_deviceList(i).IndexOf("<")
                    deviceIP = pr_deviceList(i).Substring(0, pos)
                    deviceMAC = ""
                    deviceType = 3
                    deviceHasConfig = False
                    pos3 = pr_deviceList(i).IndexOf(" >> ")
                    ' A " >> " separator selects the 4-character offset; otherwise " > " is looked
                    ' for with offset 3.
                    If pos3 > 0 Then
                        deviceHasConfig = True
                        deviceType = 4
                    Else
                        pos3 = pr_deviceList(i).IndexOf(" > ")
                    End If

                    If pos3 > 0 Then
                        deviceMAC = pr_deviceList(i).Substring(pos + 1, pos3 - pos - 1)
                        deviceName = pr_deviceList(i).Substring(pos3 + deviceType, pr_deviceList(i).IndexOf(" ", pos3 + deviceType) - pos3 - deviceType)
                        pos = pr_deviceList(i).IndexOf(" ", pos3 + deviceType)
                        pos = pr_deviceList(i).IndexOf(" ", pos + 1)
                        pos3 = pr_deviceList(i).IndexOf(" ", pos + 1)
                        deviceSI = pr_deviceList(i).Substring(pos + 1, pos3 - pos - 1)
                    Else
                        ' An entry with no separator has no MAC and no SI. It needs a space after
                        ' the name, or Substring throws and the device is skipped.
                        deviceName = pr_deviceList(i).Substring(pos + 1, pr_deviceList(i).IndexOf(" ", pos) - pos - 1)
                        deviceSI = ""
                    End If

                    pr_deviceMACs(i) = deviceMAC

                    If rcbNewDevices.Checked = False OrElse deviceIP = "192.168.1.80" Then
                        If deviceIP.StartsWith("192.168." & pr_ip3USB & ".") Then
                            pr_deviceIPs(i) = deviceIP
                            For pos = 0 To i - 1
                                If pr_deviceIPs(pos) = deviceIP Then
                                    pr_deviceIPs(i) = ""
                                    Exit For
                                End If
                            Next
                        Else
                            pr_deviceIPs(i) = ""
                        End If
                    Else
                        pr_deviceIPs(i) = deviceIP
                    End If

                    ' A non-empty value means the address is kept, and an empty one means it will
                    ' be reassigned in the next pass.
                    If pr_deviceIPs(i) > "" Then
                        prs_display(My.Resources.LAN_DeviceFound & ": " & deviceName & " " & deviceSI & " " & My.Resources.LAN_on & " " & deviceIP & " " & My.Resources.LAN_with & " mac " & deviceMAC)
                    Else
                        prs_display(My.Resources.LAN_Reconfiguring & ": " & deviceName & " " & deviceSI & " " & My.Resources.LAN_with & " mac " & deviceMAC)
                    End If
                    Catch ex As Exception
                        WriteLog("prs_checkDevices", "exception", ex.Message)
                        ' A reply that cannot be read is skipped: an address outside the subnet is
                        ' neither reconfigured nor registered below, so no stale entry is used.
                        pr_deviceIPs(i) = "-"
                    End Try

                Next

                Dim reconfig As Boolean = False
                Dim ip0 As Short = 10
                ' Hosts are handed out from .10 upward in reply order, skipping any host another
                ' entry already holds.
                For i = 0 To pr_deviceCount - 1
                    If pr_deviceIPs(i) = "" Then
                        Dim k As Short = -1
                        ' k starts at -1 to enter the loop. A full For pass without a match leaves
                        ' k equal to pr_deviceCount and ends the Do, while a match bumps ip0 and
                        ' forces a rescan. Example: with .10 and .11 kept and two empty entries,
                        ' the first gets .12, ip0 moves to 13 and the second gets .13.
                        Do While k < pr_deviceCount
                            For k = 0 To pr_deviceCount - 1
                                If pr_deviceIPs(k) = "192.168." & pr_ip3USB & "." & ip0 Then
                                    ip0 += 1
                                    Exit For
                                End If
                            Next
                        Loop
                        deviceMAC = pr_deviceMACs(i)
                        pr_deviceIPs(i) = "192.168." & pr_ip3USB & "." & ip0
                        ' Fields are joined by ">": MAC, new IP, mask, gateway. The target is
                        ' named by its MAC, not by its current address.
                        pr_broadcast.Write("CHECKSTAB-SET:>" & deviceMAC & ">192.168." & pr_ip3USB & "." & ip0 & ">" & pr_subnetMask & ">" & pr_gateway, False)
                        prs_display(My.Resources.LAN_Reconfigured & ": IP 192.168." & pr_ip3USB & "." & ip0 & " " & My.Resources.LAN_on & " mac " & deviceMAC)
                        ip0 += 1
                        reconfig = True
                    End If
                Next

                ' Sleeps 120000 ms, two minutes, while still holding the mutex, before registering
                ' the addresses the devices were just sent.
                If reconfig Then
                    prs_display(My.Resources.LAN_Waiting)
                    Threading.Thread.Sleep(120000)
                End If

                ' The main form is found by Name among the open forms. If none is open nothing is
                ' registered, although the SET messages above were already sent.
                Dim frm As mdiCheckstab = Nothing
                For Each frm0 In Application.OpenForms()
                    If frm0.name = "mdiCheckstab" Then
                        frm = frm0
                        Exit For
                    End If
                Next
                If frm IsNot Nothing Then
                    ' Only addresses in the adapter's subnet are registered, which leaves out "-"
                    ' entries and out-of-subnet addresses kept with the box checked. The second
                    ' argument is the index plus 10 as two digits: entry 0 gives "10", entry 5
                    ' gives "15".
                    For i = 0 To pr_deviceCount - 1
                        If pr_deviceIPs(i) > "" AndAlso pr_deviceIPs(i).StartsWith("192.168." & pr_ip3USB & ".") Then
                            deviceMAC = pr_deviceMACs(i)
                            If frm.AddDevice(pr_deviceIPs(i), Format(i + 10, "00"), deviceMAC, -1D, -1D) Then
                                prs_display(My.Resources.LAN_Configured & " " & Format(i + 10, "00") & " " & My.Resources.LAN_with & " mac " & deviceMAC & " " & My.Resources.LAN_on & " " & pr_deviceIPs(i))
                            End If
                        End If
                    Next i
                End If
            Catch ex As Exception
                WriteLog("prs_checkDevices", "exception", ex.Message)
            End Try
        Else
            prs_display(My.Resources.LAN_NotFound)
        End If

        pr_sem.ReleaseMutex()
        ' Set after the mutex is released; this is the flag prs_search polls before closing the
        ' broadcast.
        pr_reconfigured = True
    End Sub

#End Region

    Public Delegate Sub prs_displayDelegate(ByVal pMessage As String, ByVal pAlert As Boolean)
    ''' <summary>
    ''' Callable from any thread: off the UI thread it re-invokes itself through Invoke. Each new
    ''' line goes on top with an HH:mm:ss.ff stamp, so the label reads newest first, and pAlert
    ''' sends the line to labError instead.
    ''' </summary>
    Private Sub prs_display(ByVal pMessage As String, Optional ByVal pAlert As Boolean = False)
        If labDisplay.InvokeRequired Then
            Dim d As New prs_displayDelegate(AddressOf prs_display)
            Try
                Invoke(d, New Object() {pMessage, pAlert})
            Catch ex As Exception
                'para controlar el cierre del programa
            End Try
        Else
            If pAlert Then
                labError.Text = Format(Now(), "HH:mm:ss.ff") & " - " & pMessage & vbCrLf & labError.Text
            Else
                labDisplay.Text = Format(Now(), "HH:mm:ss.ff") & " - " & pMessage & vbCrLf & labDisplay.Text
            End If
        End If
    End Sub

    Public Delegate Sub prs_enableDelegate()
    ''' <summary>
    ''' Re-enables the two buttons that pbAccept_Click disabled, marshalled to the UI thread the
    ''' same way as prs_display.
    ''' </summary>
    Private Sub prs_enable()
        If Me.InvokeRequired Then
            Dim d As New prs_enableDelegate(AddressOf prs_enable)
            Try
                Invoke(d, New Object() {})
            Catch ex As Exception
                'para controlar el cierre del programa
            End Try
        Else
            pbExit.Enabled = True
            pbAccept.Enabled = True
            pbExit.Focus()
        End If
    End Sub

    ''' <summary>
    ''' True when any network interface's description starts with the same adapter prefix that
    ''' prs_search uses to pick the adapter.
    ''' </summary>
    Public Shared Function IsTPLinkInstalled() As Boolean

        Dim ni As NetworkInterface
        For Each ni In NetworkInterface.GetAllNetworkInterfaces
            If ni.Description.StartsWith("TP-LINK Gigabit Ethernet USB Adapter") Then
                Return True
            End If
        Next ni
        Return False
    End Function

    ''' <summary>
    ''' Worker-thread body started by Accept. Picks the subnet in three steps: take the adapter's
    ''' current 192.168.x.y/24 address, drop it if another interface shares that subnet, and
    ''' otherwise find an unused 192.168.n and set the adapter to .2 on it through WMI. With a
    ''' subnet it opens the broadcast and waits for the device check, then shows Done and re-enables
    ''' the buttons.
    ''' </summary>
    Private Sub prs_search()
        Dim ip3USB As Short = -1
        Dim ips As Short

        prs_display(My.Resources.LAN_CheckingAdapter & " TP-LINK Gigabit Ethernet USB Adapter")
        Dim ni As NetworkInterface
        Dim deviceIP As String
        Dim deviceMask As String

        ' Only the first matching adapter is examined; the outer Exit For runs whether or not it
        ' had a usable address.
        For Each ni In NetworkInterface.GetAllNetworkInterfaces
            If ni.Description.StartsWith("TP-LINK Gigabit Ethernet USB Adapter") Then
                deviceIP = ""
                deviceMask = ""
                Try
                    Dim ipList As UnicastIPAddressInformationCollection = ni.GetIPProperties.UnicastAddresses
                    Dim ip As UnicastIPAddressInformation
                    For Each ip In ipList
                        If ip.Address.ToString > "" AndAlso ip.Address.ToString.IndexOf(".") > 0 AndAlso ip.IPv4Mask.ToString > "" Then
                            deviceIP = ip.Address.ToString
                            deviceMask = ip.IPv4Mask.ToString
                            If deviceIP > "" AndAlso deviceIP.StartsWith("192.168.") AndAlso deviceMask = "255.255.255.0" Then
                                Try
                                    Dim t() As String
                                    t = deviceIP.Split(".")
                                    ip3USB = CInt(t(2))
                                    pr_IPAddress = deviceIP
                                    prs_display(My.Resources.LAN_AdapterConfigured & " IP: " & deviceIP & " " & My.Resources.LAN_with & " SubNet Mask: " & deviceMask)
                                    Exit For
                                Catch ex As Exception
                                    ip3USB = -1
                                End Try
                            End If
                        End If
                    Next ip
                Catch ex As Exception
                    ip3USB = -1
                End Try
                Exit For
            End If
        Next ni

        ' Another interface with an address starting "192.168.<n>." would share the subnet; this
        ' is shown in both labels, and ip3USB is reset so a new subnet is chosen below.
        If ip3USB >= 0 Then
            prs_display(My.Resources.LAN_CheckingSubNet)
            For Each ni In NetworkInterface.GetAllNetworkInterfaces
                If Not ni.Description.StartsWith("TP-LINK Gigabit Ethernet USB Adapter") Then
                    deviceIP = ""
                    deviceMask = ""
                    Try
                        Dim ipList As UnicastIPAddressInformationCollection = ni.GetIPProperties.UnicastAddresses
                        Dim ip As UnicastIPAddressInformation
                        For Each ip In ipList
                            If ip.Address.ToString > "" AndAlso ip.Address.ToString.IndexOf(".") > 0 AndAlso ip.IPv4Mask.ToString > "" Then
                                deviceIP = ip.Address.ToString
                                deviceMask = ip.IPv4Mask.ToString
                                If deviceIP > "" Then
                                    If deviceIP.StartsWith("192.168." & ip3USB & ".") Then
                                        prs_display(My.Resources.LAN_Duplicated)
                                        prs_display(My.Resources.LAN_Duplicated, True)
                                        ip3USB = -1
                                        Exit For
                                    End If
                                End If
                            End If
                        Next ip
                    Catch ex As Exception

                    End Try
                    If ip3USB < 0 Then
                        Exit For
                    End If
                End If
            Next
        End If

        ' A value of -1 here means the adapter had no usable address, shared its subnet, or could
        ' not be read.
        pr_subnetMask = "255.255.255.0"
        If ip3USB < 0 Then
            prs_display(My.Resources.LAN_Changing)
            ips = 0
            Dim isBusyIP As Boolean = True

            Do While isBusyIP
                isBusyIP = False
                For Each ni In NetworkInterface.GetAllNetworkInterfaces
                    If ni.Description.StartsWith("TP-LINK Gigabit Ethernet USB Adapter") Then
                        Continue For
                    End If

                    deviceIP = ""
                    deviceMask = ""
                    Try
                        Dim ips0 As UnicastIPAddressInformationCollection = ni.GetIPProperties.UnicastAddresses
                        Dim ip0 As UnicastIPAddressInformation
                        For Each ip0 In ips0
                            If ip0.Address.ToString > "" AndAlso ip0.Address.ToString.IndexOf(".") > 0 AndAlso ip0.IPv4Mask.ToString > "" Then
                                deviceIP = ip0.Address.ToString
                                deviceMask = ip0.IPv4Mask.ToString
                                If deviceIP > "" AndAlso deviceIP.StartsWith("192.168." & ips & ".") Then
                                    ips += 1
                                    isBusyIP = True
                                    Exit For
                                End If
                            End If
                        Next ip0
                    Catch ex As Exception

                    End Try
                    If isBusyIP Then
                        Exit For
                    End If
                Next
            Loop

            ' Changing the adapter needs administrator rights. Without them an alert is shown,
            ' ip3USB stays -1 and the search is skipped.
            If My.User.IsInRole(ApplicationServices.BuiltInRole.Administrator) Then
                pr_IPAddress = "192.168." & ips & ".2"
                pr_gateway = ""

                prs_display(My.Resources.LAN_AdapterConfiguring & " " & pr_IPAddress)
                ' Only the first WMI adapter whose Description has the prefix is changed.
                ' EnableStatic gets the .2 address and mask, and SetGateways gets an empty gateway
                ' with metric 1. ip3USB takes the new subnet once both calls return without
                ' throwing.
                Dim mc As New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
                Dim moc As Management.ManagementObjectCollection = mc.GetInstances()

                For Each mo As Management.ManagementObject In moc
                    If Not CType(mo("Description"), String).StartsWith("TP-LINK Gigabit Ethernet USB Adapter") Then
                        Continue For
                    End If

                    Try
                        ' Declaramos las variables necesarias utilizando los objetos ManagementBaseObject
                        Dim objMethodParams As ManagementBaseObject = Nothing, objMethodParams2 As ManagementBaseObject = Nothing, objOutParams As ManagementBaseObject = Nothing
                        objMethodParams = mo.GetMethodParameters("EnableStatic")
                        objMethodParams2 = mo.GetMethodParameters("SetGateways")
                        objMethodParams2.Item("DefaultIPGateway") = New String() {pr_gateway} ' Definimos los parametros del método
                        objMethodParams2.Item("GatewayCostMetric") = New Integer() {1}
                        objMethodParams.Item("IPAddress") = New String() {pr_IPAddress}
                        objMethodParams.Item("SubnetMask") = New String() {pr_subnetMask}

                        objOutParams = mo.InvokeMethod("EnableStatic", objMethodParams, Nothing) ' Ejecutamos los métodos
                        objOutParams = mo.InvokeMethod("SetGateways", objMethodParams2, Nothing)

                        ip3USB = ips
                    Catch ex As Exception
                        prs_display(My.Resources.LAN_ExceptionConfiguring & " TP-LINK Gigabit Ethernet USB Adapter: " & ex.Message, True)
                    End Try
                    Exit For
                Next

                If ip3USB >= 0 Then
                    prs_display("TP-LINK Gigabit Ethernet USB Adapter " & My.Resources.LAN_AdapterConfigured2)
                End If
            Else
                prs_display(My.Resources.LAN_Administrator & " TP-LINK Gigabit Ethernet USB Adapter", True)
            End If
        End If

        If ip3USB >= 0 Then
            prs_display(My.Resources.LAN_Searching)

            ' The gateway is set before the broadcast opens, so the SET messages send .1 as the
            ' gateway. An adapter configured here stays at .2 with an empty gateway.
            ips = ip3USB
            pr_gateway = "192.168." & ips & ".1"
            ' pr_ip3USB and the cleared flag must be in place before prs_broadcastOpen, since the
            ' open event starts the search whose check reads the first and sets the second.
            pr_ip3USB = ip3USB
            pr_reconfigured = False

            prs_broadcastOpen("192.168." & ips & ".255", pr_IPAddress)
            ' Only prs_checkDevices sets pr_reconfigured, so while the broadcast is open this
            ' thread waits until the device check has run at least once.
            Do While Not pr_reconfigured AndAlso pr_broadcast.isOpened()
                Threading.Thread.Sleep(500)
            Loop

            ' se espera 2 segs para asegurarse que las IPs han tenido tiempo de ser configuradas
            Threading.Thread.Sleep(2000)

            ' Reached after the device check has run, or the broadcast has closed, plus the
            ' 2-second pause.
            prs_broadcastClose()
        End If

        prs_display(My.Resources.LAN_Done)
        prs_enable()

    End Sub

    ''' <summary>
    ''' Disables Exit and Accept for the run, and prs_enable turns them back on at the end of
    ''' prs_search. Running the search on its own thread leaves the UI thread free to serve the
    ''' Invoke calls from prs_display during the waits.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        pbExit.Enabled = False
        pbAccept.Enabled = False
        pr_searchThread = New Threading.Thread(AddressOf prs_search)
        pr_searchThread.Start()
    End Sub

    ''' <summary>
    ''' All three buttons share one scheme: Silver under the pointer, LightGray while pressed,
    ''' Silver again on release, WhiteSmoke when the pointer leaves.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = System.Drawing.Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = System.Drawing.Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = System.Drawing.Color.Silver
    End Sub

    ''' <summary>
    ''' Closes the form; pbAccept_Click leaves Cancel enabled, unlike Exit.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        Me.Close()
    End Sub

    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = System.Drawing.Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = System.Drawing.Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = System.Drawing.Color.Silver
    End Sub

    ''' <summary>
    ''' Moves from the connect panel to the configure panel, the reverse of what StartReconfigure
    ''' shows.
    ''' </summary>
    Private Sub pbConnected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbConnected.Click
        rpConnect.Visible = False
        rpConfigure.Visible = True
    End Sub

    Private Sub pbConnected_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbConnected.MouseDown
        Me.pbConnected.BackColor = System.Drawing.Color.LightGray
    End Sub

    Private Sub pbConnected_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbConnected.MouseEnter
        Me.pbConnected.BackColor = System.Drawing.Color.Silver
    End Sub

    Private Sub pbConnected_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbConnected.MouseLeave
        Me.pbConnected.BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbConnected_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbConnected.MouseUp
        Me.pbConnected.BackColor = System.Drawing.Color.Silver
    End Sub

    Private Sub pbExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbExit.Click
        Me.Close()
    End Sub

    Private Sub pbExit_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbExit.MouseDown
        Me.pbExit.BackColor = System.Drawing.Color.LightGray
    End Sub

    Private Sub pbExit_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbExit.MouseEnter
        Me.pbExit.BackColor = System.Drawing.Color.Silver
    End Sub

    Private Sub pbExit_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbExit.MouseLeave
        Me.pbExit.BackColor = System.Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbExit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbExit.MouseUp
        Me.pbExit.BackColor = System.Drawing.Color.Silver
    End Sub

    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Each load resets to the connect panel and builds a fresh BroadcastComm through
    ''' StartReconfigure.
    ''' </summary>
    Private Sub rabLanWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        StartReconfigure()
    End Sub
End Class
