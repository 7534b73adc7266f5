' Handles the device commands of the MDI main form's context menus: editing a device's weekly
' start-up schedule, opening a device window with or without tracing, and deleting a device. Each
' click handler recovers its device from the clicked menu item's Name, which is a command prefix
' followed by the device name. It does this by scanning two name-valued maps: pr_devices, keyed by
' control string, and pr_macDevices, keyed by MAC key. The start handlers may re-key pr_devices
' when prf_searchIP succeeds and pr_macSearched holds a different control for the MAC key. They
' then label the matching toolbar item and call prs_startDevice, which opens one RfPanel per
' device name. Every database step is bracketed by OpenDB and CloseDB on the path from
' SharedFunctions.GetDBPath.
#Region " Imports "

Imports TeltaVan
Imports TeltaVan.Utilities
Imports DA.Devices.Controllers
Imports TeltaVan.Devices.Udm
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Edm
Imports DA.Devices.Sal.Log
Imports DA.Devices.Controllers.Udm
Imports System.Threading
Imports System.IO

#End Region

Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

#Region "Manage Menu"

    ''' <summary>
    ''' Loads the device's stored start-up time for each weekday into the rfDeviceOn dialog, writes
    ''' the edited schedule back, and then re-runs the start-up check.
    ''' </summary>
    Private Sub SetStartUpDeviceTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim w_frmSet As New rfDeviceOn

        Dim w_control As String
        Dim w_controlName As String
        Dim w_controlMac As String
        Dim w_MacName As String
        Dim w_Key As String
        Dim w_Index As Integer

        Try

            w_control = ""
            ' The first entry whose "SetStartTime" + name equals the menu item's Name wins, so
            ' when two devices share a name the lower index is used.
            For w_Index = 0 To pr_devices.FieldCount - 1
                If "SetStartTime" + pr_devices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_control = pr_devices.GetFieldKey(w_Index)
                    Exit For
                End If
            Next

            w_MacName = ""
            For w_Index = 0 To pr_macDevices.FieldCount - 1
                If "SetStartTime" + pr_macDevices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_MacName = pr_macDevices.GetFieldKey(w_Index)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any failure while scanning the maps aborts the command silently.
            Return
        End Try

        ' A match in pr_devices is required; the MAC key match is optional and stays empty when
        ' absent.
        If w_control = "" Then
            Return
        End If

        ' "SetStartTime" is 12 characters long, so this leaves the device name, e.g.
        ' "SetStartTimePress1" gives "Press1".
        w_Key = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name.Substring(12)

        ' Serial devices (e.g. "COM3" or "/dev/ttyUSB0") are stored with an empty name and the
        ' port in the MAC argument; all other controls pass the control as name and the literal
        ' "4883". DeleteDevice_Click uses the same split.
        If w_control.StartsWith("COM") OrElse w_control.StartsWith("/dev/") Then
            w_controlName = ""
            w_controlMac = w_control
        Else
            w_controlName = w_control
            w_controlMac = "4883"
        End If

        ' These defaults (current time, no days) are what the dialog shows when nothing is stored
        ' or the read fails.
        w_frmSet.Orario = Now
        w_frmSet.Lun = False
        w_frmSet.Mar = False
        w_frmSet.Mer = False
        w_frmSet.Gio = False
        w_frmSet.Ven = False
        w_frmSet.Sab = False
        w_frmSet.Dom = False

        Dim w_res As DateTime
        Dim w_dbPath As String

        w_dbPath = SharedFunctions.GetDBPath()

        Try
            If pr_dbFunctions.OpenDB(w_dbPath, "", "", "", "") Then
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Lun")
                ' A day counts as scheduled only when its time is later than Nothing
                ' (DateTime.MinValue). Each hit overwrites Orario, so later days win: with Monday
                ' 07:00 and Friday 08:30 stored, the dialog shows 08:30.
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Lun = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mar")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Mar = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mer")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Mer = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Gio")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Gio = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Ven")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Ven = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Sab")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Sab = True
                    w_frmSet.Orario = w_res
                End If
                w_res = pr_dbFunctions.GetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Dom")
                If IsDate(w_res) AndAlso w_res > Nothing Then
                    w_frmSet.Dom = True
                    w_frmSet.Orario = w_res
                End If
                pr_dbFunctions.CloseDB()
            End If
        Catch ex As Exception
            ' A read error only closes the database; the dialog still opens with whatever was
            ' loaded before the failure.
            pr_dbFunctions.CloseDB()
        End Try

        ' Cancel leaves the stored schedule untouched.
        If w_frmSet.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Return
        End If

        Try
            If pr_dbFunctions.OpenDB(w_dbPath, "", "", "", "") Then
                ' The dialog holds one time, so every checked day is saved with the same value;
                ' unchecked days are written with Nothing.
                w_res = w_frmSet.Orario
                If w_frmSet.Lun Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Lun", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Lun", Nothing)
                End If
                If w_frmSet.Mar Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mar", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mar", Nothing)
                End If
                If w_frmSet.Mer Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mer", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Mer", Nothing)
                End If
                If w_frmSet.Gio Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Gio", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Gio", Nothing)
                End If
                If w_frmSet.Ven Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Ven", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Ven", Nothing)
                End If
                If w_frmSet.Sab Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Sab", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Sab", Nothing)
                End If
                If w_frmSet.Dom Then
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Dom", w_res)
                Else
                    pr_dbFunctions.SetStartUpTime(w_controlName, w_controlMac, w_Key, w_MacName, "Dom", Nothing)
                End If
                pr_dbFunctions.CloseDB()
            End If
        Catch ex As Exception
            ' Unlike read errors, write errors are reported to the user.
            pr_dbFunctions.CloseDB()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        ' The start-up check runs at once only while the timer is enabled. The timer is stopped
        ' around the check so it cannot fire meanwhile, and it is not restarted once pr_closing is
        ' set.
        If timMain.Enabled Then
            timMain.Stop()
            prs_checkStartUps()
            If Not pr_closing Then
                timMain.Start()
            End If
        End If

    End Sub

#End Region

#Region "Devices"

    ''' <summary>
    ''' Tests whether an MDI child's title begins with the device name followed by a space. The
    ''' space stops "Press1" from matching a window titled "Press10 ...".
    ''' </summary>
    Private Function prf_isRunning(ByVal pName As String) As Boolean

        Dim w_Form As System.Windows.Forms.Form

        For Each w_Form In Me.MdiChildren
            If w_Form.Text.StartsWith(pName + " ") Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' Opens a new RfPanel child for the device unless one is already open under that name. The
    ''' toolbar item pItem is dereferenced, so it must not be Nothing.
    ''' </summary>
    Private Sub prs_startDevice(ByRef pItem As Telerik.WinControls.UI.RadCommandBarBaseItem, ByVal pIP As String, ByVal pName As String, ByVal pMAC As String, ByVal pTraceOn As Boolean, ByVal pAutomaticStart As Boolean)

        Dim w_panel As RfPanel
        Dim w_traceLevel As Integer

        If prf_isRunning(pName) Then
            MsgBox(My.Resources.MB_startTraceDevice, MsgBoxStyle.Exclamation)
        Else
            ' With the "magic" module enabled, only one child window may exist; further starts
            ' return without a message.
            If RabInfo.IsModuleEnabled("magic") AndAlso MdiChildren.Count() > 0 Then
                Return
            End If

            ' The toolbar item is relabelled and given the on/off image before the window opens.
            pItem.Text = pName
            pItem.ForeColor = Color.Black
            pItem.Image = My.Resources.MACCHINA_ONOFF

            w_panel = New RfPanel
            w_panel.MdiParent = Me
            m_ChildFormNumber += 1
            ' Placeholder title numbered by m_ChildFormNumber; the real data reaches the panel
            ' through SetShowingData below.
            w_panel.Text = "Window " & m_ChildFormNumber
            AddHandler w_panel.OnShowed, AddressOf Device_OnShowed

            Try
                ' Tracing gives level 4, or 5 when a file named debug.txt sits next to the
                ' executable; without tracing the level is 2.
                If pTraceOn Then
                    If File.Exists(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "debug.txt")) Then
                        w_traceLevel = 5
                    Else
                        w_traceLevel = 4
                    End If
                Else
                    w_traceLevel = 2
                End If
            Catch ex As Exception
                ' If locating debug.txt throws, the level falls back to 4.
                w_traceLevel = 4
            End Try

            w_panel.SetShowingData(pIP, pName, pMAC, w_traceLevel, pAutomaticStart)
            w_panel.Show()
        End If

    End Sub

    ' Manage Menu

    Private Sub StartTraceDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim w_control As String
        Dim w_name As String
        Dim w_Index As Integer
        Dim w_macKey As String

        ' Same lookup as the other handlers, with the MU_addDevice5 resource as prefix; the name
        ' is also captured to find the toolbar item and to label the window.
        Try
            w_name = ""
            w_control = ""
            For w_Index = 0 To pr_devices.FieldCount - 1
                If My.Resources.MU_addDevice5 + pr_devices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_control = pr_devices.GetFieldKey(w_Index)
                    w_name = pr_devices.GetFieldValueByIndex(w_Index)
                    Exit For
                End If
            Next

            w_macKey = ""
            For w_Index = 0 To pr_macDevices.FieldCount - 1
                If My.Resources.MU_addDevice5 + pr_macDevices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_macKey = pr_macDevices.GetFieldKey(w_Index)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Return
        End Try

        If w_macKey > "" Then
            Dim w_app As String

            w_app = ""
            If prf_searchIP(w_macKey) Then
                ' pr_macSearched is read only while holding pr_broadcastMutex.
                pr_broadcastMutex.WaitOne()
                If pr_macSearched.IsField(w_macKey) Then w_app = pr_macSearched.GetFieldValue(w_macKey)
                pr_broadcastMutex.ReleaseMutex()
                If w_app > "" AndAlso w_app <> w_control Then
                    If pr_devices.IsField(w_app) Then pr_devices.RemoveField(w_app)
                    If w_control > "" Then pr_devices.RemoveField(w_control)
                    pr_devices.SetFieldValue(w_app, w_name)
                    w_control = w_app
                End If
            End If
        End If

        ' A device with neither a pr_devices entry nor a searched address cannot be started.
        If w_control = "" Then Return

        Dim w_radItem As Telerik.WinControls.UI.RadCommandBarBaseItem
        w_radItem = Nothing
        Dim w_found As Boolean
        w_found = False

        ' The toolbar item with the device's name gets the control string as its tooltip, prefixed
        ' by the MAC key and a space when one exists.
        For Each w_radItem In seMainBar.Items
            If w_radItem.Name = w_name Then
                w_found = True
                w_radItem.ToolTipText = w_control
                If w_macKey > "" Then w_radItem.ToolTipText = w_macKey + " " + w_radItem.ToolTipText
                Exit For
            End If
        Next

        ' Items pushed into the overflow menu are not in seMainBar.Items, so they are searched
        ' separately.
        If Not w_found AndAlso seMainBar.HasOverflowedItems Then
            For Each w_item As Telerik.WinControls.RadElement In seMainBar.OverflowButton.ItemsLayout.Children
                w_radItem = w_item
                If w_radItem.Name = w_name Then
                    w_found = True
                    w_radItem.ToolTipText = w_control
                    If w_macKey > "" Then w_radItem.ToolTipText = w_macKey + " " + w_radItem.ToolTipText
                    Exit For
                End If
            Next
        End If

        ' Trace is on and automatic start is off.
        prs_startDevice(w_radItem, w_control, w_name, w_macKey, True, False)

    End Sub

    ''' <summary>
    ''' Identical to StartTraceDevice_Click except for the MU_addDevice2 prefix, the wait for
    ''' pr_broadcast, and tracing off.
    ''' </summary>
    Private Sub StartDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim w_control As String
        Dim w_name As String = ""
        Dim w_Index As Integer
        Dim w_macKey As String

        Try
            w_control = ""
            For w_Index = 0 To pr_devices.FieldCount - 1
                If My.Resources.MU_addDevice2 + pr_devices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_control = pr_devices.GetFieldKey(w_Index)
                    w_name = pr_devices.GetFieldValueByIndex(w_Index)
                    Exit For
                End If
            Next

            w_macKey = ""
            For w_Index = 0 To pr_macDevices.FieldCount - 1
                If My.Resources.MU_addDevice2 + pr_macDevices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_macKey = pr_macDevices.GetFieldKey(w_Index)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Return
        End Try

        If w_macKey > "" Then
            Dim w_app As String

            w_app = ""
            If prf_searchIP(w_macKey) Then
                pr_broadcastMutex.WaitOne()
                ' While still holding the mutex, polls every 100 ms until pr_broadcast is Nothing
                ' before reading pr_macSearched.
                Do While pr_broadcast IsNot Nothing
                    Thread.Sleep(100)
                Loop
                If pr_macSearched.IsField(w_macKey) Then w_app = pr_macSearched.GetFieldValue(w_macKey)
                pr_broadcastMutex.ReleaseMutex()
                If w_app > "" AndAlso w_app <> w_control Then
                    If pr_devices.IsField(w_app) Then pr_devices.RemoveField(w_app)
                    If w_control > "" Then pr_devices.RemoveField(w_control)
                    pr_devices.SetFieldValue(w_app, w_name)
                    w_control = w_app
                End If
            End If
        End If

        If w_control = "" Then Return

        Dim w_radItem As Telerik.WinControls.UI.RadCommandBarBaseItem
        w_radItem = Nothing
        Dim w_found As Boolean
        w_found = False

        For Each w_radItem In seMainBar.Items
            If w_radItem.Name = w_name Then
                w_found = True
                w_radItem.ToolTipText = w_control
                If w_macKey > "" Then w_radItem.ToolTipText = w_macKey + " " + w_radItem.ToolTipText
                Exit For
            End If
        Next

        If Not w_found AndAlso seMainBar.HasOverflowedItems Then
            For Each w_item As Telerik.WinControls.RadElement In seMainBar.OverflowButton.ItemsLayout.Children
                w_radItem = w_item
                If w_radItem.Name = w_name Then
                    w_found = True
                    w_radItem.ToolTipText = w_control
                    If w_macKey > "" Then w_radItem.ToolTipText = w_macKey + " " + w_radItem.ToolTipText
                    Exit For
                End If
            Next
        End If

        ' Trace is off and automatic start is off.
        prs_startDevice(w_radItem, w_control, w_name, w_macKey, False, False)

    End Sub

    ''' <summary>
    ''' Deletes the device from the database and removes its toolbar item, after refusing when the
    ''' device's window is open and asking for confirmation.
    ''' </summary>
    Private Sub DeleteDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim w_Index As Integer
        Dim w_MacIndex As Integer
        Dim w_control As String = ""
        Dim w_macKey As String = ""

        Try

            For w_Index = 0 To pr_devices.FieldCount - 1
                If My.Resources.MU_addDevice11 + pr_devices.GetFieldValueByIndex(w_Index) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_control = pr_devices.GetFieldKey(w_Index)
                    Exit For
                End If
            Next

            For w_MacIndex = 0 To pr_macDevices.FieldCount - 1
                If My.Resources.MU_addDevice11 + pr_macDevices.GetFieldValueByIndex(w_MacIndex) = DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name Then
                    w_macKey = pr_macDevices.GetFieldKey(w_MacIndex)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Return
        End Try

        ' Without a pr_devices match there is nothing to delete.
        If w_control = "" Then Return

        Dim w_Form As System.Windows.Forms.Form
        Dim w_Text As String
        Dim w_Pos As Integer

        ' w_Index still holds the matched index because the scan left it with Exit For. Titles are
        ' compared up to " (", so a window titled "Press1 (x)" counts as "Press1".
        For Each w_Form In Me.MdiChildren

            w_Text = w_Form.Text
            w_Pos = w_Text.IndexOf(" (")
            If w_Pos >= 0 Then w_Text = w_Text.Substring(0, w_Pos)
            If w_Text = pr_devices.GetFieldValueByIndex(w_Index) Then
                MsgBox(My.Resources.MB_deleteDevice, MsgBoxStyle.Exclamation)
                Exit Sub
            End If

        Next

        ' Only an explicit Yes continues.
        If MsgBox(My.Resources.MB_deleteDevice1, MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub

        Try
            Dim w_dbPath As String

            w_dbPath = SharedFunctions.GetDBPath()
            If pr_dbFunctions.OpenDB(w_dbPath, "", "", "", "") Then
                If w_control.StartsWith("COM") OrElse w_control.StartsWith("/dev/") Then
                    ' The device name passed here is the menu item's Name with the MU_addDevice11
                    ' prefix cut off.
                    pr_dbFunctions.RemoveDevice("", w_control, DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name.Substring(My.Resources.MU_addDevice11.Length), "")
                Else
                    pr_dbFunctions.RemoveDevice(w_control, "4883", DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Name.Substring(My.Resources.MU_addDevice11.Length), w_macKey)
                End If
                pr_dbFunctions.CloseDB()
            End If
            ' This removal sits outside the OpenDB check, so the toolbar item is removed even when
            ' the database could not be opened. The menu item's Owner is the toolbar item it
            ' belongs to.
            seMainBar.Items.Remove(DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Owner)
            If seMainBar.HasOverflowedItems Then
                ' An item shown in the overflow menu is also removed from the overflow layout.
                seMainBar.OverflowButton.ItemsLayout.Children.Remove(DirectCast(sender, Telerik.WinControls.UI.RadMenuItem).Owner)
            End If
        Catch ex As Exception
            ' Any failure closes the database and shows the message; toolbar removal may then not
            ' have happened.
            pr_dbFunctions.CloseDB()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

#End Region

End Class
