' Registers devices as dropdown buttons on the form's main command bar and handles two command
' clicks. prs_addDevice keeps three lookup tables in step: pr_devices maps an IP or port to a
' device name, pr_macDevices maps a MAC to a name, and pr_devicesPos holds a name-plus-TOP/LEFT
' position. It also builds each device's button, whose menu is wired to the start, trace,
' start-time, optional test and delete handlers. When an IP comes back under a different name, the
' user is asked first; the old table entries, toolbar buttons and database record are then dropped
' before the new name is registered. Device_Click forwards a button click to the button's first
' menu entry, and DeviceTEST_Click opens a history graph for intervals picked in a dialog.
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports TeltaVan.Utilities
Imports System.ComponentModel
Imports TeltaVan.Utilities.DateTimeFunctions
Imports System.IO.Ports
Imports DA.Communications
Imports TeltaVan.Devices.Data
Imports TeltaVan
Imports DA.Graphics
Imports DA.MacchinaDaq.Services
Imports DA.MacchinaDaq.Communications
Imports DA.Tools
Imports DA.Graphics.Data
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Electric
Imports DA.MacchinaDaq.DeviceControls

Partial Class mdiCheckstab
    Inherits System.Windows.Forms.Form

#Region "private var"


#End Region
#Region "Private SUB"

    ''' <summary>
    ''' Adds or re-adds a device to the toolbar. pIP may be a network address or a serial port name,
    ''' and pName becomes both the button's Name and the key prefix for its stored position. An IP
    ''' with no stored name skips every check and goes straight to registration at the end. An IP
    ''' already stored under pName only recreates a missing button. An IP stored under another name
    ''' needs the user's consent; declining leaves everything untouched.
    ''' </summary>
    Private Sub prs_addDevice(pIP As String, pName As String, pMAC As String, pTop As Decimal, pLeft As Decimal)

        Dim wExist As Boolean
        Dim wOldDevName As String
        Dim wOldIP As String
        Dim wItem1 As CommandBarDropDownButton
        Dim wRadMenuElement As RadMenuItem
        Dim wItem As RadMenuItem
        ' A non-empty wOldDevName means the IP is already registered. Comparing it with pName
        ' decides between the "same device" path and the "replace" path.
        If pr_devices.IsField(pIP) Then
            wOldDevName = CStr(pr_devices.GetFieldValue(pIP))
        Else
            wOldDevName = ""
        End If
        'se l'IP è già inserito
        If wOldDevName > "" Then
            'controllo se è lo stesso ip
            If wOldDevName = pName Then
                ' Same IP and same name: if a button with this name is already on the bar, or in
                ' its overflow area, there is nothing to do. Both places are checked because items
                ' that do not fit are listed under the overflow button.
                For Each barElement As RadCommandBarBaseItem In seMainBar.Items
                    If barElement.Name = pName Then Exit Sub
                Next
                If seMainBar.HasOverflowedItems Then
                    For Each barElement As RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                        If barElement.Name = pName Then Exit Sub
                    Next
                End If

                ' The button is missing, so it is rebuilt exactly as in the final block. The
                ' tables and stored position are not rewritten on this path, because the method
                ' exits at the end of the block.
                wItem1 = New CommandBarDropDownButton

                wItem1.DisplayName = pName
                wItem1.Name = pName
                wItem1.Text = pName
                wItem1.ToolTipText = pIP
                ' With a MAC the tooltip reads "MAC IP"; without one it is just the IP.
                If pMAC > "" Then wItem1.ToolTipText = pMAC + " " + wItem1.ToolTipText

                wItem1.Image = My.Resources.MACCHINA_OFF
                wItem1.ImageAlignment = ContentAlignment.BottomCenter
                wItem1.TextAlignment = ContentAlignment.TopCenter
                wItem1.TextImageRelation = TextImageRelation.TextAboveImage
                wItem1.DrawText = True




                ' Each menu entry's Name joins a resource prefix with pName, so entries from
                ' different devices get distinct names on the same bar.
                wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice1)
                wRadMenuElement.Name = My.Resources.MU_addDevice2 & pName
                If pMAC > "" Then
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice3 & " " & pMAC
                Else
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice3 & " " & pIP
                End If
                AddHandler wRadMenuElement.Click, AddressOf StartDevice_Click
                wItem1.Items.Add(wRadMenuElement)

                wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice4)
                wRadMenuElement.Name = My.Resources.MU_addDevice5 & pName
                If pMAC > "" Then
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice6 & " " & pMAC
                Else
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice6 & " " & pIP
                End If
                AddHandler wRadMenuElement.Click, AddressOf StartTraceDevice_Click
                wItem1.Items.Add(wRadMenuElement)

                wRadMenuElement = New RadMenuItem(My.Resources.MU_addDeviceTime)
                wRadMenuElement.Name = "SetStartTime" & pName
                wRadMenuElement.ToolTipText = My.Resources.MU_addDeviceTime
                AddHandler wRadMenuElement.Click, AddressOf SetStartUpDeviceTime_Click
                wItem1.Items.Add(wRadMenuElement)

                ' The checkable TEST ON entry is added only when prf_isTestEnabled returns True at
                ' the moment the button is built. It is not added later if testing becomes enabled
                ' afterwards.
                If prf_isTestEnabled() = True Then
                    wRadMenuElement = New RadMenuItem("TEST ON")
                    wRadMenuElement.Name = "TEST ON" & pName
                    wRadMenuElement.ToolTipText = "TEST ON " & pIP
                    wRadMenuElement.CheckOnClick = True
                    AddHandler wRadMenuElement.Click, AddressOf TestDevice_Click
                    wItem1.Items.Add(wRadMenuElement)
                End If


                ' The delete entry sits in a nested submenu rather than directly in the dropdown.
                wItem = New RadMenuItem(My.Resources.MU_addDevice7)
                wItem.Name = My.Resources.MU_addDevice8 & pName
                If pMAC > "" Then
                    wItem.ToolTipText = My.Resources.MU_addDevice9 & " " & pMAC
                Else
                    wItem.ToolTipText = My.Resources.MU_addDevice9 & " " & pIP
                End If

                wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice10)
                wRadMenuElement.Name = My.Resources.MU_addDevice11 & pName
                If pMAC > "" Then
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice12 & " " & pMAC
                Else
                    wRadMenuElement.ToolTipText = My.Resources.MU_addDevice12 & " " & pIP
                End If
                AddHandler wRadMenuElement.Click, AddressOf DeleteDevice_Click
                wItem.Items.Add(wRadMenuElement)

                wItem1.Items.Add(wItem)
                seMainBar.Items.Add(wItem1)

                ' Clicking the button body itself is routed to Device_Click, which selects the
                ' first menu entry added above.
                AddHandler wItem1.Click, AddressOf Device_Click


                ' Leaving here skips the table updates at the end, so the existing IP-to-name
                ' entry and the stored position stay as they were.
                Exit Sub
            Else
                ' A serial port (a COM name or a /dev/ path) and a network address get different
                ' confirmation messages and different database removal arguments. The clean-up
                ' steps in between are the same.
                If pIP.StartsWith("COM") OrElse pIP.StartsWith("/dev/") Then
                    If MsgBox(My.Resources.MB_addDevice1 & " " & wOldDevName & " " & My.Resources.MB_addDevice2, vbQuestion + vbYesNo) = vbYes Then
                        ' wOldIP receives the name currently stored for this IP, not an address.
                        ' The button search below therefore looks for the old device's button by
                        ' that name.
                        If pr_devices.IsField(pIP) Then
                            wOldIP = CStr(pr_devices.GetFieldValue(pIP))
                            pr_devices.RemoveField(pIP)
                        Else
                            wOldIP = ""
                        End If
                        If pMAC > "" Then
                            If pr_macDevices.IsField(pMAC) Then
                                pr_macDevices.RemoveField(pMAC)
                            End If
                        End If
                        'rimuovo fisicamente dalla finestra
                        If wOldIP > "" Then
                            ' wExist tracks whether the button was found among the visible items.
                            ' The overflow area is searched only when it was not. Exit For stops
                            ' at the first match, so the collection is not enumerated again after
                            ' Remove changes it.
                            wExist = False
                            For Each barElement As RadCommandBarBaseItem In seMainBar.Items
                                If barElement.Name = wOldIP Then
                                    wExist = True
                                    seMainBar.Items.Remove(barElement)
                                    Exit For
                                End If
                            Next
                            If Not wExist AndAlso seMainBar.HasOverflowedItems Then
                                For Each barElement As RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                                    If barElement.Name = wOldIP Then
                                        seMainBar.OverflowButton.ItemsLayout.Children.Remove(barElement)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        ' Any existing button carrying the new name is also removed, so the final
                        ' block does not add a second button with the same Name.
                        wExist = False
                        For Each barElement As RadCommandBarBaseItem In seMainBar.Items
                            If barElement.Name = pName Then
                                wExist = True
                                seMainBar.Items.Remove(barElement)
                                Exit For
                            End If
                        Next
                        If Not wExist AndAlso seMainBar.HasOverflowedItems Then
                            For Each barElement As RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                                If barElement.Name = pName Then
                                    seMainBar.OverflowButton.ItemsLayout.Children.Remove(barElement)
                                    Exit For
                                End If
                            Next
                        End If
                        ' Errors while opening the database or removing the record are shown to the user,
                        ' and the lists and toolbar keep the changes made above whatever happens
                        ' here.
                        Try
                            Dim wFileDBS As String
                            wFileDBS = GetDBPath()
                            If pr_dbFunctions.OpenDB(wFileDBS, "", "", "", "") Then
                                Try
                                    ' For a serial port only the port and the old device name are
                                    ' passed to the database removal. The new name and MAC are
                                    ' passed as empty strings.
                                    pr_dbFunctions.RemoveDevice("", pIP, wOldDevName, "")
                                Finally
                                    pr_dbFunctions.CloseDB()
                                End Try
                            Else
                                MsgBox(Replace(My.Resources.MB_DBPathError, "$path$", wFileDBS), vbExclamation)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbExclamation)
                        End Try

                    Else
                        ' Declining the prompt returns before any table or toolbar change, so the
                        ' old registration stays in place.
                        Return
                    End If
                Else
                    If MsgBox(My.Resources.MB_addDevice3 & " " & wOldDevName & " " & My.Resources.MB_addDevice4, vbQuestion + vbYesNo) = vbYes Then
                        ' Same clean-up as the serial-port branch. Here wOldIP again holds the
                        ' stored old device name, read before the entry is removed.
                        If pr_devices.IsField(pIP) Then
                            wOldIP = CStr(pr_devices.GetFieldValue(pIP))
                            pr_devices.RemoveField(pIP)
                        Else
                            wOldIP = ""
                        End If
                        If pMAC > "" Then
                            If pr_macDevices.IsField(pMAC) Then
                                pr_macDevices.RemoveField(pMAC)
                            End If
                        End If
                        'rimuovo fisicamente dalla finestra

                        wExist = False
                        If wOldIP > "" Then
                            For Each barElement As RadCommandBarBaseItem In seMainBar.Items
                                If barElement.Name = wOldIP Then
                                    wExist = True
                                    seMainBar.Items.Remove(barElement)
                                    Exit For
                                End If
                            Next
                            If Not wExist AndAlso seMainBar.HasOverflowedItems Then
                                For Each barElement As RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                                    If barElement.Name = wOldIP Then
                                        seMainBar.OverflowButton.ItemsLayout.Children.Remove(barElement)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        wExist = False
                        For Each barElement As RadCommandBarBaseItem In seMainBar.Items
                            If barElement.Name = pName Then
                                wExist = True
                                seMainBar.Items.Remove(barElement)
                                Exit For
                            End If
                        Next
                        If Not wExist AndAlso seMainBar.HasOverflowedItems Then
                            For Each barElement As RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                                If barElement.Name = pName Then
                                    seMainBar.OverflowButton.ItemsLayout.Children.Remove(barElement)
                                    Exit For
                                End If
                            Next
                        End If
                        ' Errors are handled the same way as in the serial-port branch: the
                        ' database is closed in Finally whenever OpenDB succeeded, and messages
                        ' are only shown to the user.
                        Try
                            Dim wFileDBS As String
                            wFileDBS = GetDBPath()
                            If pr_dbFunctions.OpenDB(wFileDBS, "", "", "", "") Then
                                Try
                                    ' For a network device the new name, IP, old stored name and
                                    ' MAC are all passed to the database removal.
                                    pr_dbFunctions.RemoveDevice(pName, pIP, wOldIP, pMAC)
                                Finally
                                    pr_dbFunctions.CloseDB()
                                End Try
                            Else
                                MsgBox(Replace(My.Resources.MB_DBPathError, "$path$", wFileDBS), vbExclamation)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbExclamation)
                        End Try

                    Else
                        Return
                    End If
                End If
            End If

        End If
        ' Reached for a new IP, or after a confirmed replacement. SetFieldValue stores pIP→pName,
        ' and when a MAC is given also pMAC→pName, so either key leads to the same device name.
        pr_devices.SetFieldValue(pIP, pName)
        If pMAC > "" Then
            pr_macDevices.SetFieldValue(pMAC, pName)
        End If

        ' Positions are keyed by name plus a suffix. A device named N stores its coordinates under
        ' "NTOP" and "NLEFT", so two devices sharing a name share one position.
        pr_devicesPos.SetFieldValue(pName & "TOP", pTop)
        pr_devicesPos.SetFieldValue(pName & "LEFT", pLeft)

        ' Builds the same button as the same-name path above: name, IP/MAC tooltip, off image and
        ' text above the image.
        wItem1 = New CommandBarDropDownButton

        wItem1.DisplayName = pName
        wItem1.Name = pName
        wItem1.Text = pName
        wItem1.ToolTipText = pIP
        If pMAC > "" Then wItem1.ToolTipText = pMAC + " " + wItem1.ToolTipText

        wItem1.Image = My.Resources.MACCHINA_OFF
        wItem1.ImageAlignment = ContentAlignment.BottomCenter
        wItem1.TextAlignment = ContentAlignment.TopCenter
        wItem1.TextImageRelation = TextImageRelation.TextAboveImage
        wItem1.DrawText = True

        ' Menu order is start, trace, start time, optional TEST ON, then the delete submenu.
        ' Device_Click depends on the start entry staying at index 0.
        wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice1)
        wRadMenuElement.Name = My.Resources.MU_addDevice2 & pName
        If pMAC > "" Then
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice3 & " " & pMAC
        Else
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice3 & " " & pIP
        End If
        AddHandler wRadMenuElement.Click, AddressOf StartDevice_Click
        wItem1.Items.Add(wRadMenuElement)

        wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice4)
        wRadMenuElement.Name = My.Resources.MU_addDevice5 & pName
        If pMAC > "" Then
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice6 & " " & pMAC
        Else
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice6 & " " & pIP
        End If
        AddHandler wRadMenuElement.Click, AddressOf StartTraceDevice_Click
        wItem1.Items.Add(wRadMenuElement)

        wRadMenuElement = New RadMenuItem(My.Resources.MU_addDeviceTime)
        wRadMenuElement.Name = "SetStartTime" & pName
        wRadMenuElement.ToolTipText = My.Resources.MU_addDeviceTime
        AddHandler wRadMenuElement.Click, AddressOf SetStartUpDeviceTime_Click
        wItem1.Items.Add(wRadMenuElement)

        If prf_isTestEnabled() Then
            wRadMenuElement = New RadMenuItem("TEST ON")
            wRadMenuElement.Name = "TEST ON" & pName
            wRadMenuElement.ToolTipText = "TEST ON " & pIP
            wRadMenuElement.CheckOnClick = True
            AddHandler wRadMenuElement.Click, AddressOf TestDevice_Click
            wItem1.Items.Add(wRadMenuElement)
        End If


        ' The outer entry only groups the delete command, which is wired to DeleteDevice_Click.
        wItem = New RadMenuItem(My.Resources.MU_addDevice7)
        wItem.Name = My.Resources.MU_addDevice8 & pName
        If pMAC > "" Then
            wItem.ToolTipText = My.Resources.MU_addDevice9 & " " & pMAC
        Else
            wItem.ToolTipText = My.Resources.MU_addDevice9 & " " & pIP
        End If

        wRadMenuElement = New RadMenuItem(My.Resources.MU_addDevice10)
        wRadMenuElement.Name = My.Resources.MU_addDevice11 & pName
        If pMAC > "" Then
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice12 & " " & pMAC
        Else
            wRadMenuElement.ToolTipText = My.Resources.MU_addDevice12 & " " & pIP
        End If
        AddHandler wRadMenuElement.Click, AddressOf DeleteDevice_Click
        wItem.Items.Add(wRadMenuElement)

        wItem1.Items.Add(wItem)

        ' The button is added at the end of the bar's Items. When space runs out it shows up under
        ' the overflow button, which is why the searches above also look there.
        seMainBar.Items.Add(wItem1)

        AddHandler wItem1.Click, AddressOf Device_Click


    End Sub


#End Region
#Region "CommandSUB"

    ''' <summary>
    ''' Shows the interval picker for pr_devicesHistoryList and, on OK, opens a history graph
    ''' window. Readings are loaded only when the picker reports a change; otherwise the graph gets
    ''' the newly constructed daDeviceTests without any ReadData call.
    ''' </summary>
    Private Sub DeviceTEST_Click(sender As System.Object, e As System.EventArgs)
        Dim wDeviceHistoryTest As New daDeviceTests(False)

        ' rfDeviceGraphicsList is used as a shared form instance and receives the same list
        ' object. After the dialog closes, the loop reads the intervals back from
        ' pr_devicesHistoryList itself.
        rfDeviceGraphicsList.SetDevicesGraphicsList(pr_devicesHistoryList)
        rfDeviceGraphicsList.LoadDevices()
        If rfDeviceGraphicsList.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim wKey As String
            Dim wTestInterval As TestInterval
            ' Clear runs before the loop, so a series list is built only from the intervals
            ' present after the dialog.
            If rfDeviceGraphicsList.Changed Then
                wDeviceHistoryTest.Clear()

                For wInd As Integer = 0 To pr_devicesHistoryList.Count - 1
                    wKey = CStr(pr_devicesHistoryList.GetKey(wInd))
                    wTestInterval = CType(pr_devicesHistoryList.Item(wKey), TestInterval)
                    ' Each interval is read as one series. Its label is the device name, the start
                    ' as day-month-year hours:minutes, a dash, and the end as hours:minutes only,
                    ' so the end date does not appear in the label.
                    wDeviceHistoryTest.ReadData(wTestInterval.DeviceName & " " & Format(wTestInterval.StartTime, "dd-MM-yyyy HH:mm") & _
                                                    " - " & Format(wTestInterval.EndTime, "HH:mm"), wTestInterval.DeviceName, wTestInterval.StartTime, wTestInterval.EndTime)
                Next

            End If


            ' A new history window is created on each OK, and its data is assigned through
            ' HistoryDeviceData after Show.
            Dim wHistoryGraph As New rfDeviceGraphicsHistory
            wHistoryGraph.Show()
            wHistoryGraph.HistoryDeviceData = wDeviceHistoryTest

        End If


    End Sub

    Private Sub Device_Click(sender As System.Object, e As System.EventArgs)
        ' Items(0) is the start entry, the first one added in prs_addDevice, so clicking a device
        ' button selects its start command. The cast assumes this handler is attached only to
        ' CommandBarDropDownButton instances.
        CType(sender, CommandBarDropDownButton).Items(0).Select()
    End Sub

#End Region

End Class
