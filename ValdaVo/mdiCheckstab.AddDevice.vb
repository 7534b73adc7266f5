' Manages device panels for the main MDI window. It finds a device's IP from its MAC through a
' broadcast exchange, opens one RfPanel child per device and puts back each panel's saved screen
' position. It also adds a test button and a thermometer label to the command bar. An IP search
' runs as a chain: prf_searchIP takes pr_broadcastMutex and opens the channel, onCommOpen arms a
' timeout and sends the request, and onComm stores a matching reply. A match, the timeout or an
' error all lead to prs_closeBroadcast, and onCommClose releases the mutex. Panels come from the
' Add Device button or from AddDevice, which can be called from any thread, and both finish setup
' in Device_OnShowed.
Imports System.ServiceModel
Imports DA.Devices
Imports DA.Devices.Controllers

Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared fields, so every instance of this form uses one service object and one thermometer
    ''' label and separator.
    ''' </summary>
    Public Shared Temp70Service As New daTemp70Service
    Public Shared TermometerItem As New Telerik.WinControls.UI.CommandBarLabel
    Public Shared TermometerSep As New Telerik.WinControls.UI.CommandBarSeparator

    ''' <summary>
    ''' Created on demand by prf_searchIP and set to Nothing in onCommClose, so each search gets a
    ''' new channel.
    ''' </summary>
    Protected WithEvents pr_broadcast As BroadcastComm
    ''' <summary>
    ''' Limits how long a search waits for a reply; prs_closeBroadcast discards it and prf_searchIP
    ''' creates a new one.
    ''' </summary>
    Protected WithEvents pr_timer As Timers.Timer

#Region "IpSearch"
    ''' <summary>
    ''' Timeout path: no matching reply arrived within the 2000 ms set in onCommOpen, so the search
    ''' ends with no entry for the MAC in pr_macSearched.
    ''' </summary>
    Private Sub pr_timer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles pr_timer.Elapsed
        Me.pr_timer.Stop()
        Me.prs_closeBroadcast()
    End Sub

    ''' <summary>
    ''' Starts a search and returns as soon as Open has been called, not when the IP is found; a
    ''' result appears later in pr_macSearched under the MAC. The mutex stays held until
    ''' onCommClose, so a second call waits until the previous search has closed. It returns False
    ''' only when the channel cannot be constructed.
    ''' </summary>
    Private Function prf_searchIP(pMAC As String) As Boolean
        Me.pr_broadcastMutex.WaitOne()

        ' Removes an older result first, so a caller that checks for the key sees only an answer
        ' to this search.
        If Me.pr_macSearched.IsField(pMAC) Then
            Me.pr_macSearched.RemoveField(pMAC)
        End If

        Me.pr_macSearch = pMAC

        If Me.pr_broadcast Is Nothing Then
            Try
                Me.pr_broadcast = New BroadcastComm
            Catch ex As Exception
                Me.pr_broadcastMutex.ReleaseMutex()
                Return False
            End Try
            Me.pr_broadcast.trace = Interfaces.ICommTrace.TRC_NORMAL_LEVEL_0
        End If

        If Me.pr_timer Is Nothing Then
            Me.pr_timer = New Timers.Timer
        End If
        ' Kept off until onCommOpen arms it, so the timeout is counted from the moment the channel
        ' is open.
        Me.pr_timer.Enabled = False

        Me.pr_broadcast.Open()
        If Me.pr_broadcast.isOpened Then
        Else

        End If
        Return True
    End Function

    ''' <summary>
    ''' Reply handler. A reply is "CHECKSTAB-MAC:" followed by a MAC, and that prefix is 14
    ''' characters long, so "CHECKSTAB-MAC:00-11" gives "00-11". The match is exact and
    ''' case-sensitive. Replies for other MACs are ignored and the search goes on until the timeout.
    ''' Any exception is swallowed.
    ''' </summary>
    Private Sub pr_broadcast_onComm() Handles pr_broadcast.onComm
        Dim msg As DA.Devices.Controllers.BroadcastMsg
        Try
            msg = Me.pr_broadcast.Read
            If msg Is Nothing Then
                Return
            End If
            If msg.MsgReceived.StartsWith("CHECKSTAB-MAC:") Then
                If Me.pr_macSearch = msg.MsgReceived.Substring(14) Then
                    ' Stops the timer first so that Elapsed does not close the channel a second
                    ' time.
                    If Me.pr_timer.Enabled Then Me.pr_timer.Stop()
                    ' The sender's address becomes the result, stored under the searched MAC.
                    Me.pr_macSearched.SetFieldValue(Me.pr_macSearch, msg.RemoteIP)
                    Me.prs_closeBroadcast()
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every search ends here. It releases the mutex taken in prf_searchIP and clears the channel
    ''' so the next search builds a new one. A failed release is swallowed, and the reference is
    ''' still cleared.
    ''' </summary>
    Private Sub pr_broadcast_onCommClose() Handles pr_broadcast.onCommClose
        Try
            Me.pr_broadcastMutex.ReleaseMutex()
        Catch ex As Exception
        End Try

        Me.pr_broadcast = Nothing
    End Sub

    ''' <summary>
    ''' Whatever the error text, the search is ended.
    ''' </summary>
    Private Sub pr_broadcast_onCommError(pError As String) Handles pr_broadcast.onCommError
        If pError IsNot Nothing Then
            If pError = "." Then
            Else
            End If
        Else
        End If
        Me.prs_closeBroadcast()
    End Sub

    ''' <summary>
    ''' Close path shared by the timeout, a match and an error. The timer is dropped so prf_searchIP
    ''' creates a fresh one, and any exception here is swallowed.
    ''' </summary>
    Private Sub prs_closeBroadcast()
        Try
            Me.pr_timer.Stop()
            Me.pr_timer = Nothing
            Me.pr_broadcast.Close()
            If Me.pr_broadcast.isOpened Then
            Else
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Arms a 2000 ms timeout and then broadcasts "CHECKSTAB-IPSEARCH-" plus the MAC.
    ''' </summary>
    Private Sub pr_broadcast_onCommOpen() Handles pr_broadcast.onCommOpen
        Me.pr_timer.Interval = 2000
        Me.pr_timer.Enabled = True
        Me.pr_timer.Start()
        Me.pr_broadcast.Write("CHECKSTAB-IPSEARCH-" & Me.pr_macSearch, False)
    End Sub

    Private Sub pr_broadcast_onCommReset() Handles pr_broadcast.onCommReset
    End Sub

    Private Sub pr_broadcast_onCommTrace(pTrace As Interfaces.ICommTrace, pSource As String, pMsg As String) Handles pr_broadcast.onCommTrace
        Select Case pTrace
            Case Interfaces.ICommTrace.TRC_NORMAL_LEVEL_0
            Case Interfaces.ICommTrace.TRC_LOG_LEVEL_1
            Case Interfaces.ICommTrace.TRC_ERROR_LEVEL_2
            Case Interfaces.ICommTrace.TRC_EVENT_LEVEL_3
            Case Interfaces.ICommTrace.TRC_VIEW_LEVEL_4
            Case Interfaces.ICommTrace.TRC_READ_LEVEL_5
            Case Interfaces.ICommTrace.TRC_WRITE_LEVEL_6
            Case Interfaces.ICommTrace.TRC_DEBUG_LEVEL_7
        End Select
    End Sub

#End Region


    ''' <summary>
    ''' Test mode is on when teston.txt exists next to the executable. Each call also sets TestIP to
    ''' the file's trimmed text, and blank text becomes 127.0.0.1.
    ''' </summary>
    Private Function prf_isTestEnabled() As Boolean

        If IO.File.Exists(IO.Path.Combine( _
            IO.Path.GetDirectoryName(Application.ExecutablePath), "teston.txt")) Then
            TestIP = IO.File.ReadAllText(IO.Path.Combine( _
                    IO.Path.GetDirectoryName(Application.ExecutablePath), "teston.txt"))
            TestIP = TestIP.Trim
            If TestIP = "" Then
                TestIP = "127.0.0.1"
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The presence of testallon.txt forces test mode on every panel; Device_OnShowed checks it
    ''' only when teston.txt is present.
    ''' </summary>
    Private Function prf_isTestAllEnabled() As Boolean
        If IO.File.Exists(IO.Path.Combine( _
           IO.Path.GetDirectoryName(Application.ExecutablePath), "testallon.txt")) Then
            Return True
        End If
        Return False
    End Function
    Private Sub bArrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bArrange.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' When the "magic" module is enabled and at least one child window is open, the click does
    ''' nothing. Otherwise a dialog gathers the device, and Cancel returns with no changes. For a
    ''' "LAN" port the IP and MAC come from the dialog; for any other port type, the port type
    ''' string itself is passed where the IP goes.
    ''' </summary>
    Private Sub bAddDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAddDevice.Click
        Dim lrfPanel As RfPanel
        Dim lsIP As String
        Dim lsDeviceName As String
        Dim lsMAC As String = ""
        Dim lButton As Telerik.WinControls.UI.RadCommandBarBaseItem
        Dim llFound As Boolean = False
        Dim lsPortType As String
        Dim llINF As Boolean
        Dim lrfNewPanel As RfNewPanel
        Dim lResult As DialogResult
        Dim llTrace As Integer
        If RabInfo.IsModuleEnabled("magic") AndAlso Me.MdiChildren.Count > 0 Then
            llINF = 1
        End If
        If llINF Then
        Else
            lrfNewPanel = New RfNewPanel
            lResult = lrfNewPanel.ShowDialog()
            If lResult = Windows.Forms.DialogResult.Cancel Then
                Return
            End If
            lsMAC = ""
            lsPortType = lrfNewPanel.PortType
            If lsPortType = "LAN" Then
                lsIP = lrfNewPanel.IpDevice
                lsMAC = lrfNewPanel.DeviceMAC
            Else
                lsIP = lsPortType
            End If
            lsDeviceName = lrfNewPanel.DeviceName
            llTrace = lrfNewPanel.Trace
            lrfNewPanel.Close()
            Me.prs_addDevice(lsIP, lsDeviceName, lsMAC, -1, -1)
            ' Any non-empty name compares greater than "". The matching toolbar button gets the
            ' on/off image, and the overflow menu is searched only when the visible bar has no
            ' match.
            If lsDeviceName > "" Then
                For Each lButton In Me.seMainBar.Items
                    If lButton.Name = lsDeviceName Then
                        llFound = True
                        lButton.Image = My.Resources.MACCHINA_ONOFF
                        Exit For

                    End If
                Next
                If Not llFound AndAlso Me.seMainBar.HasOverflowedItems Then
                    For Each lButton In Me.seMainBar.OverflowButton.ItemsLayout.Children
                        If lButton.Name = lsDeviceName Then
                            llFound = True
                            lButton.Image = My.Resources.MACCHINA_ONOFF
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Each panel gets a running window number. OnShowed is wired before Show so that
            ' Device_OnShowed can finish setup once the panel is displayed.
            lrfPanel = New RfPanel
            lrfPanel.MdiParent = Me
            m_ChildFormNumber = m_ChildFormNumber + 1
            lrfPanel.Text = "Window " & m_ChildFormNumber
            AddHandler lrfPanel.OnShowed, AddressOf Device_OnShowed
            lrfPanel.SetShowingData(lsIP, lsDeviceName, lsMAC, llTrace, False)
            lrfPanel.Show()

        End If
    End Sub

    ''' <summary>
    ''' Puts back the position saved under name &amp; "TOP" and name &amp; "LEFT". A missing entry
    ''' gives -1, which keeps the form's own placement. The actual position is then saved back, so a
    ''' first-time panel shown at Top 40 stores 40 and passes 40 to Connect. It wires the panel's
    ''' events and sets its test flag. If Connect throws, the panel is closed.
    ''' </summary>
    Public Sub Device_OnShowed(ByRef pPanel As RfPanel, ByVal pIp As String, ByVal pMAC As String, ByVal pName As String, ByVal pTrace As Integer)
        Dim ldTop As Decimal
        Dim ldLeft As Decimal
        Dim lo As Object

        If Me.pr_devicesPos.IsField(pName & "TOP") Then
            ldTop = Me.pr_devicesPos.GetFieldValue(pName & "TOP")
            ldLeft = Me.pr_devicesPos.GetFieldValue(pName & "LEFT")

        Else
            ldTop = -1
            ldLeft = -1
        End If

        If ldTop >= 0 Then pPanel.Top = ldTop
        If ldLeft >= 0 Then pPanel.Left = ldLeft
        ldTop = pPanel.Top
        ldLeft = pPanel.Left
        ' Positions are stored as Object; reading a value back converts it to Decimal again.
        lo = ldTop
        Me.pr_devicesPos.SetFieldValue(pName & "TOP", lo)
        ldTop = lo
        lo = ldLeft
        Me.pr_devicesPos.SetFieldValue(pName & "LEFT", lo)
        ldLeft = lo

        AddHandler pPanel.OnDeviceMove, AddressOf Device_Move
        AddHandler pPanel.OnON, AddressOf Device_OnON
        AddHandler pPanel.OnOFF, AddressOf Device_OnOFF
        AddHandler pPanel.OnEmail, AddressOf Device_OnEmail
        ' The test handler and DeviceTest are set only in test mode. testallon.txt turns testing
        ' on for all panels; otherwise a panel is tested only when pr_devicetestdef has the key IP
        ' & "teston" and its value is True.
        If prf_isTestEnabled() Then
            AddHandler pPanel.OnTestData, AddressOf Device_OnTestData
            If prf_isTestAllEnabled() Then
                pPanel.DeviceTest = True
            Else
                If Me.pr_devicetestdef.ContainsKey(pIp & "teston") AndAlso Me.pr_devicetestdef.Item(pIp & "teston") Then
                    pPanel.DeviceTest = True
                Else
                    pPanel.DeviceTest = False
                End If
            End If
        End If
        Try
            pPanel.Connect(pIp, pName, pMAC, ldTop, ldLeft, pTrace)
        Catch ex As Exception
            pPanel.ClosePanel()
        End Try

    End Sub

    ''' <summary>
    ''' Adds the TEST button, which is handled by DeviceTEST_Click, and then a separator after it.
    ''' </summary>
    Private Sub prs_addTestButton()
        Dim lSep As New Telerik.WinControls.UI.CommandBarSeparator
        lSep.Name = "septest"
        lSep.DisplayName = "Sep4"

        Dim lButton As New Telerik.WinControls.UI.CommandBarButton
        lButton.Name = "TEST"
        lButton.Text = "TEST"
        lButton.DisplayName = "Test"

        lButton.Image = My.Resources.play
        lButton.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
        lButton.TextAlignment = System.Drawing.ContentAlignment.TopCenter
        lButton.TextImageRelation = Windows.Forms.TextImageRelation.TextAboveImage
        lButton.DrawText = True
        seMainBar.Items.Add(lButton)
        AddHandler lButton.Click, AddressOf DeviceTEST_Click
        seMainBar.Items.Add(lSep)
    End Sub

    ''' <summary>
    ''' Makes the label bold at the current size and unit. The label and its separator start hidden
    ''' until other code changes their Visibility.
    ''' </summary>
    Private Sub prs_addTermometer()

        Dim lnFontSize As Single
        lnFontSize = TermometerItem.Font.Size
        TermometerItem.Font = New Font(TermometerItem.Font.Name, lnFontSize, FontStyle.Bold, TermometerItem.Font.Unit)
        TermometerItem.Name = "TERMOMETER"
        TermometerItem.Text = ""
        TermometerItem.DisplayName = "Termometer"
        TermometerItem.Image = My.Resources.ico_termometro
        TermometerItem.ImageAlignment = System.Drawing.ContentAlignment.BottomCenter
        TermometerItem.TextAlignment = System.Drawing.ContentAlignment.TopCenter
        TermometerItem.TextImageRelation = Windows.Forms.TextImageRelation.ImageAboveText
        TermometerItem.DrawText = True
        TermometerItem.Visibility = Telerik.WinControls.ElementVisibility.Hidden
        TermometerSep.Visibility = Telerik.WinControls.ElementVisibility.Hidden

        seMainBar.Items.Add(TermometerItem)
        TermometerSep.Name = "septermometer"
        TermometerSep.DisplayName = "Sep3"
        seMainBar.Items.Add(TermometerSep)
    End Sub

    ''' <summary>
    ''' Matches AddDevice's signature, so the call can be sent to the UI thread through Invoke.
    ''' </summary>
    Delegate Function AddDeviceDelegate(ByVal pIP As String, _
                                        ByVal pName As String, _
                            ByVal pMAC As String, _
                            ByVal pTop As Decimal, _
                            ByVal pLeft As Decimal) As Boolean
    ''' <summary>
    ''' Can be called from any thread; off the UI thread it re-runs itself through Invoke. It
    ''' returns False when the IP is already in pr_devices, and also when Invoke throws, because the
    ''' function's default value is returned. Otherwise it adds the device, opens its panel and
    ''' returns True.
    ''' </summary>
    Public Function AddDevice(ByVal pIP As String, _
                            ByVal pName As String, _
                            ByVal pMAC As String, _
                            ByVal pTop As Decimal, _
                            ByVal pLeft As Decimal) As Boolean
        If InvokeRequired Then
            Dim lrc As AddDeviceDelegate = New AddDeviceDelegate(AddressOf AddDevice)
            Try
                Return Me.Invoke(lrc, New Object() {pIP, pName, pMAC, pTop, pLeft})
            Catch

            End Try
        Else
            If Me.pr_devices.IsField(pIP) Then
                Return False
            Else
                prs_addDevice(pIP, pName, pMAC, pTop, pLeft)
                Me.prs_clickStartDevice(pIP, pName, pMAC, pTop, pLeft)
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Opens a panel like the dialog path does, but with trace fixed at 1. pTop and pLeft are not
    ''' used for placement here; the position comes from pr_devicesPos in Device_OnShowed.
    ''' </summary>
    Private Sub prs_clickStartDevice(ByVal pIP As String, _
                            ByVal pName As String, _
                            ByVal pMAC As String, _
                            ByVal pTop As Decimal, _
                            ByVal pLeft As Decimal)

        Dim lrfPanel As RfPanel

        Dim lButton As Telerik.WinControls.UI.RadCommandBarBaseItem
        Dim llFound As Boolean = False

        If pName > "" Then
            For Each lButton In Me.seMainBar.Items
                If lButton.Name = pName Then
                    llFound = True
                    lButton.Image = My.Resources.MACCHINA_ONOFF
                    Exit For

                End If
            Next
            If Not llFound AndAlso Me.seMainBar.HasOverflowedItems Then
                For Each lButton In Me.seMainBar.OverflowButton.ItemsLayout.Children
                    If lButton.Name = pName Then
                        llFound = True
                        lButton.Image = My.Resources.MACCHINA_ONOFF
                        Exit For
                    End If
                Next
            End If
        End If

        lrfPanel = New RfPanel
        lrfPanel.MdiParent = Me
        m_ChildFormNumber = m_ChildFormNumber + 1
        lrfPanel.Text = "Window " & m_ChildFormNumber
        AddHandler lrfPanel.OnShowed, AddressOf Device_OnShowed
        lrfPanel.SetShowingData(pIP, pName, pMAC, 1, False)
        lrfPanel.Show()
    End Sub

End Class
