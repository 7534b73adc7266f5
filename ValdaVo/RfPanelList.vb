' A device-picker dialog. The caller fills the drop-down with ClearDevices, AddDevice and
' SetFirstDevice, shows the form, and after it closes reads DialogResult, DeviceAction,
' DeviceActionTX and the three address properties. Each list item has two strings: its display
' text holds the optional MAC, type, a second word and the decimal ID, and its colon-separated
' value holds the hex ID, the IP and the saved-Ethernet flag. The Device* properties parse those
' strings back out. Selecting a device copies its IP into rtbIP and shows or hides the IP-set and
' service buttons by version. Accept, Cancel, Restore and the password box then settle on an
' action code (SETLAN, SETTECHLAN, SAVELAN, RESTORELAN or empty) and close the form.
Option Strict Off
Option Explicit On
Imports System.Net.NetworkInformation

Public Class RfPanelList
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Backing fields for DeviceAction and DeviceActionTX. ClearDevices empties both, and the
    ''' handlers set them just before closing, so they are only meaningful to the caller after the
    ''' dialog returns.
    ''' </summary>
    Private pr_action As String
    Private pr_tx As String

    ''' <summary>
    ''' Reads the hex ID from the selected item's value, which AddDevice builds as "ID:IP:flag", so
    ''' the text before the first colon is the ID. With nothing selected the result is an empty
    ''' string.
    ''' </summary>
    Public ReadOnly Property DeviceID() As String
        Get
            Dim iid As Short
            Dim strID As String = ""

            If Me.rddlDevice.SelectedIndex >= 0 Then
                strID = Me.rddlDevice.Items(Me.rddlDevice.SelectedIndex).Value
                iid = strID.IndexOf(" > ")
                If iid > 0 Then
                    strID = strID.Substring(iid + 3, strID.IndexOf(":", iid))
                Else
                    strID = strID.Substring(0, strID.IndexOf(":"))
                End If
            End If
            ' An ID made only of decimal digits is read as a decimal number and rewritten as four
            ' hex digits: "0012" becomes 12, then "0000C", then "000C". An ID with hex letters,
            ' such as "00A1", fails IsNumeric and is returned as stored.
            If strID > "" AndAlso IsNumeric(strID) Then
                strID = "0000" & Hex(CInt(strID))
                strID = strID.Substring(strID.Length - 4)
            End If
            Return strID
        End Get
    End Property

    ''' <summary>
    ''' True only when the selected value splits on ":" into exactly three parts and the third is
    ''' "true" in any case, which matches CStr(True) = "True" from AddDevice. An IP containing
    ''' colons yields more than three parts and therefore False.
    ''' </summary>
    Public ReadOnly Property DeviceETHSaved() As Boolean
        Get
            Dim iid As Short
            Dim lista() As String
            Dim strID As String = ""

            If Me.rddlDevice.SelectedIndex >= 0 Then
                strID = Me.rddlDevice.Items(Me.rddlDevice.SelectedIndex).Value
                iid = strID.IndexOf(" > ")
                If iid > 0 Then
                    Return False
                Else
                    lista = strID.Split(":"c)
                    If lista.Length = 3 Then
                        If lista(2).ToLower = "true" Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the display text before " &gt; ", which AddDevice inserts only when a MAC was given.
    ''' An item added without a MAC gives an empty string, and so does no selection.
    ''' </summary>
    Public ReadOnly Property DeviceMAC() As String
        Get
            Dim iid As Short
            Dim strID As String = ""

            If Me.rddlDevice.SelectedIndex >= 0 Then
                strID = Me.rddlDevice.Items(Me.rddlDevice.SelectedIndex).Text
                iid = strID.IndexOf(" > ")
                If iid > 0 Then
                    strID = strID.Substring(0, iid)
                Else
                    strID = ""
                End If
            End If
            Return strID
        End Get
    End Property

    Public ReadOnly Property DeviceVersion() As String
        Get
            Dim iid As Short
            Dim strID As String = ""

            If Me.rddlDevice.SelectedIndex >= 0 Then
                strID = Me.rddlDevice.Items(Me.rddlDevice.SelectedIndex).Text
                iid = strID.IndexOf(" > ")
                If iid > 0 Then
                    strID = strID.Substring(iid + 3)

                    iid = strID.IndexOf(" ")
                    If iid > 0 Then
                        strID = strID.Substring(iid + 1)
                        iid = strID.IndexOf(" ")
                        If iid > 0 Then
                            strID = strID.Substring(0, iid)
                        Else
                            strID = ""
                        End If
                    Else
                        strID = ""
                    End If
                Else
                    strID = ""
                End If
            End If
            Return strID
        End Get
    End Property

    Public Property DeviceAction() As String
        Get
            Return pr_action
        End Get
        Set(ByVal value As String)
            pr_action = value
        End Set
    End Property

    Public Property DeviceActionTX() As String
        Get
            Return pr_tx
        End Get
        Set(ByVal value As String)
            pr_tx = value
        End Set
    End Property

    ''' <summary>
    ''' These three properties pass the text boxes straight through with no checking. Only
    ''' pbAccept_Click validates the typed values.
    ''' </summary>
    Public Property DeviceIP() As String
        Get
            Return Me.rtbIP.Text
        End Get
        Set(ByVal value As String)
            Me.rtbIP.Text = value
        End Set
    End Property

    Public Property GatewayIP() As String
        Get
            Return Me.rtbGateway.Text
        End Get
        Set(ByVal value As String)
            Me.rtbGateway.Text = value
        End Set
    End Property

    Public Property SubNetMask() As String
        Get
            Return Me.rtbNetMask.Text
        End Get
        Set(ByVal value As String)
            Me.rtbNetMask.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Collapses the address and password editors and empties the list. rbIPSet and rbService are
    ''' left as they are because the selection handler sets their visibility.
    ''' </summary>
    Public Sub ClearDevices()
        pr_action = ""
        pr_tx = ""
        Me.rlIP.Visible = False
        Me.rlGateway.Visible = False
        Me.rlNetMask.Visible = False
        Me.rtbIP.Visible = False
        Me.rtbGateway.Visible = False
        Me.rtbNetMask.Visible = False
        Me.rbRestore.Visible = False
        Me.rlPassword.Visible = False
        Me.rtbPassword.Visible = False
        Me.rddlDevice.Items.Clear()
    End Sub

    ''' <summary>
    ''' pDeviceID must be hex text, since Convert.ToInt32 with base 16 throws on anything else. It
    ''' is shown in decimal, so "00A1" displays as 161. The value keeps the original hex string
    ''' followed by the IP and the flag.
    ''' </summary>
    Public Sub AddDevice(ByVal pDeviceType As String, ByVal pDeviceID As String, ByVal pDeviceIP As String, ByVal pDeviceMAC As String, ByVal pDeviceSerial As String, ByVal pDeviceETHSaved As Boolean)
        Dim ll As Telerik.WinControls.UI.RadListDataItem
        ' The " > " separator is the marker that DeviceMAC, DeviceVersion and the selection
        ' handler look for, so it is only added when a MAC exists.
        If pDeviceMAC > "" Then
            pDeviceMAC = pDeviceMAC & " > "
        End If
        ll = New Telerik.WinControls.UI.RadListDataItem(pDeviceMAC & pDeviceType & " " & pDeviceSerial & " " & CStr(Convert.ToInt32(pDeviceID, 16)) & " on " & pDeviceIP, pDeviceID & ":" & pDeviceIP & ":" & CStr(pDeviceETHSaved))
        Me.rddlDevice.Items.Add(ll)
    End Sub

    ''' <summary>
    ''' Prefills gateway and mask from the first local adapter with a gateway, discarding the local
    ''' IP, and ignores any failure in that lookup. Then it selects the first item.
    ''' </summary>
    Public Sub SetFirstDevice()
        Dim ip As String
        Dim gateway As String
        Dim mask As String

        Try
            Me.rtbGateway.Text = ""
            Me.rtbIP.Text = ""
            Me.rtbNetMask.Text = ""
            ip = ""
            gateway = ""
            mask = ""
            GetNetworkInformation(ip, gateway, mask)
            Me.rtbGateway.Text = gateway
            Me.rtbNetMask.Text = mask
        Catch ex As Exception
        End Try
        ' Selecting last keeps any device IP that the selection handler writes into rtbIP from
        ' being blanked by the clearing above.
        Me.rddlDevice.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Scans the local adapters in enumeration order and stops at the first one that reports a
    ''' non-empty gateway address. From that adapter it takes the first unicast address written with
    ''' a "." and having a non-empty IPv4 mask.
    ''' </summary>
    Public Sub GetNetworkInformation(ByRef poutIP As String, ByRef poutGateway As String, ByRef poutSubNetMask As String)
        Dim strResult As String = ""
        Dim strGateway As String = ""
        Dim strMask As String = ""
        Dim network As System.Net.NetworkInformation.NetworkInterface
        Dim networks As System.Net.NetworkInformation.NetworkInterface()

        networks = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        For Each network In networks
            ' Resetting at the top of each pass means an exception partway through an adapter
            ' cannot leave a half-filled gateway that ends the outer loop's search.
            Try
                strResult = ""
                strGateway = ""
                strMask = ""
                For Each o As Net.NetworkInformation.GatewayIPAddressInformation In network.GetIPProperties.GatewayAddresses
                    Try
                        strGateway = o.Address.ToString
                    Catch ex As Exception
                        strGateway = ""
                    End Try
                    If strGateway > "" Then Exit For
                Next
                If strGateway > "" Then
                    Dim collection As System.Net.NetworkInformation.UnicastIPAddressInformationCollection = network.GetIPProperties.UnicastAddresses
                    For Each uniCast As System.Net.NetworkInformation.UnicastIPAddressInformation In collection
                        ' The "." test keeps only dotted IPv4-form addresses, so IPv6 entries on
                        ' the same adapter are skipped.
                        If uniCast.Address.ToString > "" AndAlso uniCast.Address.ToString.IndexOf(".") > 0 AndAlso uniCast.IPv4Mask.ToString > "" Then
                            strResult = uniCast.Address.ToString
                            strMask = uniCast.IPv4Mask.ToString
                            Exit For
                        End If
                    Next
                    ' The search ends at the first adapter with a gateway even if no IPv4 address
                    ' matched, in which case poutIP receives an empty string.
                    Exit For
                End If
            Catch ex As Exception
            End Try
        Next
        ' When no adapter has a gateway, the ByRef arguments keep whatever values the caller
        ' passed in.
        If strGateway > "" Then
            poutIP = strResult
            poutGateway = strGateway
            poutSubNetMask = strMask
        End If
    End Sub

    ''' <summary>
    ''' In edit mode, all three boxes must be filled and the mask must be one of two values. The IP
    ''' then has to share the gateway's network prefix, compared as text up to the second or third
    ''' dot. In list mode, Accept either opens the editors or closes with an empty action.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        Dim user As RabInfo.AdminUser
        Dim i As Integer
        Dim subnet As String

        If Me.rtbGateway.Visible Then
            If Me.rtbGateway.Text > "" AndAlso Me.rtbNetMask.Text > "" AndAlso Me.rtbIP.Text > "" Then
                If Me.rtbNetMask.Text = "255.255.0.0" Then
                    i = Me.rtbGateway.Text.IndexOf(".")
                    If i > 0 Then
                        i = Me.rtbGateway.Text.IndexOf(".", i + 1)
                        If i > 0 Then
                            subnet = Me.rtbGateway.Text.Substring(0, i)
                            i = Me.rtbIP.Text.IndexOf(".")
                            If i > 0 Then
                                i = Me.rtbIP.Text.IndexOf(".", i + 1)
                                If i > 0 Then
                                    If subnet = Me.rtbIP.Text.Substring(0, i) Then
                                        ' The password box is visible only on the service path. A
                                        ' password that resolves to a named admin user upgrades
                                        ' the action to SETTECHLAN, while anything else falls back
                                        ' to a plain SETLAN.
                                        If Me.rtbPassword.Visible Then
                                            user = RabInfo.GetAdminUser(rtbPassword.Text)
                                            If Not user Is Nothing AndAlso user.UserName > "" Then
                                                Me.DeviceAction = "SETTECHLAN"
                                            Else
                                                Me.DeviceAction = "SETLAN"
                                            End If
                                        Else
                                            Me.DeviceAction = "SETLAN"
                                        End If
                                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                                        Me.Close()
                                    End If
                                End If
                            End If
                        End If
                    End If
                ElseIf Me.rtbNetMask.Text = "255.255.255.0" Then
                    i = Me.rtbGateway.Text.IndexOf(".")
                    If i > 0 Then
                        i = Me.rtbGateway.Text.IndexOf(".", i + 1)
                        If i > 0 Then
                            i = Me.rtbGateway.Text.IndexOf(".", i + 1)
                            If i > 0 Then
                                subnet = Me.rtbGateway.Text.Substring(0, i)
                                i = Me.rtbIP.Text.IndexOf(".")
                                If i > 0 Then
                                    i = Me.rtbIP.Text.IndexOf(".", i + 1)
                                    If i > 0 Then
                                        i = Me.rtbIP.Text.IndexOf(".", i + 1)
                                        If i > 0 Then
                                            If subnet = Me.rtbIP.Text.Substring(0, i) Then
                                                If Me.rtbPassword.Visible Then
                                                    user = RabInfo.GetAdminUser(rtbPassword.Text)
                                                    If Not user Is Nothing AndAlso user.UserName > "" Then
                                                        Me.DeviceAction = "SETTECHLAN"
                                                    Else
                                                        Me.DeviceAction = "SETLAN"
                                                    End If
                                                Else
                                                    Me.DeviceAction = "SETLAN"
                                                End If
                                                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                                                Me.Close()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Runs after the /24 branch whether or not it matched. On a mismatch it leaves
                    ' the dialog open with the IP box focused.
                    Me.rtbIP.Focus()
                Else
                    Me.rtbNetMask.Focus()
                End If
            Else
                Me.rtbIP.Focus()
            End If
        Else
            ' rtbIP is filled by the selection handler even while hidden, so an empty box means
            ' the selected device has no usable IP. The editors are revealed so one can be typed
            ' in.
            If Me.rtbIP.Text = "" AndAlso Me.rddlDevice.SelectedIndex >= 0 Then
                Me.rlIP.Visible = True
                Me.rlGateway.Visible = True
                Me.rlNetMask.Visible = True
                Me.rtbIP.Visible = True
                Me.rtbGateway.Visible = True
                Me.rtbNetMask.Visible = True
                MsgBox(My.Resources.MB_OK_Button_Click)
                Me.rtbIP.Focus()
            Else
                ' Closing here returns OK with an empty DeviceAction, which tells the caller a
                ' device was chosen but no LAN change was requested.
                Me.rtbGateway.Text = ""
                Me.DeviceAction = ""
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancel works in two steps. In edit mode it only collapses the editors back to the list, and
    ''' a second press closes the dialog with Cancel.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        If Me.rtbGateway.Visible Then
            Me.rlIP.Visible = False
            Me.rlGateway.Visible = False
            Me.rlNetMask.Visible = False
            Me.rtbIP.Visible = False
            Me.rtbGateway.Visible = False
            Me.rtbNetMask.Visible = False
            Me.rbRestore.Visible = False
            Me.rlPassword.Visible = False
            Me.rtbPassword.Visible = False
        Else
            Me.rtbGateway.Text = ""
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The eight mouse handlers give both picture buttons a hover, press and release colour cycle.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = Color.Silver

    End Sub
    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = Color.Silver

    End Sub
    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The tooltips are attached after InitializeComponent because the buttons and the tooltip
    ''' component exist only once it has run.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ttMain.SetToolTip(Me.pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        Me.ttMain.SetToolTip(Me.pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)
    End Sub

    ''' <summary>
    ''' Every selection first hides all editors and rbService. It then reloads rtbIP from the item's
    ''' value and decides which buttons to show from DeviceVersion.
    ''' </summary>
    Private Sub rddlDevice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles rddlDevice.SelectedIndexChanged
        Dim iid As Short
        Dim leg() As String
        Dim strID As String = ""

        Me.rlIP.Visible = False
        Me.rlGateway.Visible = False
        Me.rlNetMask.Visible = False
        Me.rtbIP.Visible = False
        Me.rtbGateway.Visible = False
        Me.rtbNetMask.Visible = False
        Me.rbService.Visible = False
        Me.rbRestore.Visible = False
        Me.rlPassword.Visible = False
        Me.rtbPassword.Visible = False
        If e.Position >= 0 Then
            strID = Me.rddlDevice.Items(e.Position).Value
            iid = strID.IndexOf(" > ")
            If iid > 0 Then
                Me.rtbIP.Text = strID.Substring(strID.IndexOf(":", iid) + 1)
            Else
                leg = strID.Split(":"c)
                If leg.Length = 3 Then
                    Me.rtbIP.Text = leg(1)
                Else
                    Me.rtbIP.Text = strID.Substring(strID.IndexOf(":") + 1)
                End If
            End If
        End If
        ' Versions are compared part by part as numbers, so "1.10.0" ranks above "1.4.8".
        ' An empty version, as for a unit listed without a MAC, hides both buttons.
        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(Me.DeviceVersion, "1.4.8") Then
            Me.rbIPSet.Visible = True
            If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(Me.DeviceVersion, "2.1.0") Then
                Me.rbService.Visible = True
            Else
                Me.rbService.Visible = False
            End If
        Else
            Me.rbIPSet.Visible = False
            Me.rbService.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the plain edit path. The password box is hidden here, so a matching Accept produces
    ''' SETLAN, never SETTECHLAN.
    ''' </summary>
    Private Sub rbIPSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIPSet.Click
        Me.rlIP.Visible = True
        Me.rlGateway.Visible = True
        Me.rlNetMask.Visible = True
        Me.rtbIP.Visible = True
        Me.rtbGateway.Visible = True
        Me.rtbNetMask.Visible = True
        Me.rbRestore.Visible = False
        Me.rlPassword.Visible = False
        Me.rtbPassword.Visible = False
    End Sub

    ''' <summary>
    ''' Only reveals the password box. Everything that follows is driven by rtbPassword_TextChanged
    ''' as text is typed.
    ''' </summary>
    Private Sub rbService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbService.Click
        Me.rtbPassword.Visible = True
        Me.rlPassword.Visible = True
    End Sub

    ''' <summary>
    ''' rbRestore becomes visible only after a valid password on a device whose Ethernet settings
    ''' are saved. With no MAC on the item, the TX string ends right after ":&gt;".
    ''' </summary>
    Private Sub rbRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRestore.Click
        Me.DeviceAction = "RESTORELAN"
        Me.DeviceActionTX = "CHECKSTAB-RESTORELAN:>" & Me.DeviceMAC
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every keystroke and checks the text against the admin users each time. The first
    ''' text that resolves to a named user takes effect at once, and any other text collapses the
    ''' editors again.
    ''' </summary>
    Private Sub rtbPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rtbPassword.TextChanged
        Dim user As RabInfo.AdminUser

        user = RabInfo.GetAdminUser(rtbPassword.Text)
        If Not user Is Nothing AndAlso user.UserName > "" Then
            Dim i As Boolean
            Dim ip As String
            Dim subnet As String
            Dim gateway As String
            If Me.DeviceETHSaved Then
                Me.rlIP.Visible = True
                Me.rlGateway.Visible = True
                Me.rlNetMask.Visible = True
                Me.rtbIP.Visible = True
                Me.rtbGateway.Visible = True
                Me.rtbNetMask.Visible = True
                Me.rbRestore.Visible = True
                ' i starts False and is passed to GetSetting. If it is still False afterwards, the
                ' three tech values are seeded from My.Settings, each read guarded on its own so a
                ' failing one stays empty, and then saved back through SaveSetting.
                i = False
                ip = RabInfo.GetSetting("TechIp", i)
                If Not i Then
                    subnet = ""
                    gateway = ""
                    Try
                        ip = My.Settings.TechIp
                    Catch ex As Exception
                    End Try
                    Try
                        subnet = My.Settings.TechSubNet
                    Catch ex As Exception
                    End Try
                    Try
                        gateway = My.Settings.TechGateway
                    Catch ex As Exception
                    End Try
                    RabInfo.SaveSetting("TechIp", ip)
                    RabInfo.SaveSetting("TechSubNet", subnet)
                    RabInfo.SaveSetting("TechGateway", gateway)
                End If
                ' The subnet and gateway are loaded only when a tech IP exists, so an empty IP
                ' leaves whatever the boxes already held.
                If ip > "" Then
                    subnet = RabInfo.GetSetting("TechSubNet", i)
                    gateway = RabInfo.GetSetting("TechGateway", i)
                    Me.rtbIP.Text = ip
                    Me.rtbNetMask.Text = subnet
                    Me.rtbGateway.Text = gateway
                End If
            Else
                ' On a device without saved Ethernet settings, a valid password alone closes the
                ' dialog with SAVELAN. No address editing is offered in that case.
                Me.DeviceAction = "SAVELAN"
                Me.DeviceActionTX = "CHECKSTAB-SAVELAN:>" & Me.DeviceMAC
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            ' Hides the restore button and all address editors.
            Me.rbRestore.Visible = False
            Me.rlIP.Visible = False
            Me.rlGateway.Visible = False
            Me.rlNetMask.Visible = False
            Me.rtbIP.Visible = False
            Me.rtbGateway.Visible = False
            Me.rtbNetMask.Visible = False
        End If
    End Sub
End Class
