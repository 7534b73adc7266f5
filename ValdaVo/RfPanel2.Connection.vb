' Manages this panel's link to a data-acquisition device. Connect saves its arguments so any retry
' can replay them, loads certification and result tables from the database, then builds and opens
' a fresh device object set up for a serial port or for LAN. Failures raised in Connect and
' failures reported through prs_closeOnError follow the same policy. In automatic-start mode the
' first failure shows a waiting alert and retries once by resetting or reconnecting. A second
' failure turns automatic start off, emails a notice and closes the form; outside that mode a
' yes/no dialog tagged COMFATAL appears, which prs_exitCloseOnError can later hide. The
' pr_closeOnError and pr_closing flags carry state between these paths and the device's OnClose
' handler, and entry points called from other threads marshal onto the UI thread with Invoke
' first.
Imports TeltaVan.Utilities
Imports DA
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Classes
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Net.Mail
Imports TeltaVan.Devices.Data
Imports System.Net.Sockets
Imports Telerik.WinControls.UI
Imports RabInfo
Imports makShareFunctions


Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' MAC from the last Connect call, kept with the other pr_last fields so every retry path can
    ''' call Connect again with the same values.
    ''' </summary>
    Private pr_lastMAC As String

    ''' <summary>
    ''' Any exception from setup or Open is handled in the Catch block below and never rethrown, so
    ''' callers get no failure signal from this method itself; the outcome shows up only as a
    ''' dialog, a retry or a closed form.
    ''' </summary>
    Public Sub Connect(pDeviceIp As String, pName As String, pMAC As String, ByVal pTop As Decimal, ByVal pLeft As Decimal,
                       Optional pTraceLevel As Integer = 0)
        Dim mydev As String
        Dim mypar As String
        Dim myip As String
        Dim UC As UserControl
        Dim mytitle As String

        Dim func As New daFunctions
        prs_loadSatMode()
        Me.pr_lastDeviceIp = pDeviceIp
        Me.pr_lastName = pName
        Me.pr_lastMAC = pMAC
        Me.pr_lastTop = pTop
        Me.pr_lastLeft = pLeft
        Me.pr_lastTraceLevel = pTraceLevel
        ' Cleared on every connect, so a panel reconnected after the OnClose handler set
        ' pr_closing starts out as not closing.
        Me.pr_idle = False
        Me.pr_closing = False

        pr_ip = pDeviceIp
        Me.Text = pName

        Try
            Me.DeviceName = pName
            Me.DeviceTop = pTop
            Me.DeviceLeft = pLeft
            ' Each connection starts logged out: no admin user, empty password and both password
            ' checks unset.
            pr_acceptStateMod = False
            pr_sended = False
            Me.labAdminUser.Text = ""
            Me.labAbilitazioni.Text = ""
            Me.pr_adminUser = Nothing
            Me.pr_password = ""
            Me.pr_pwdCPass = False
            Me.pr_pwdPass = False
            Me.utlCommunication.Touch()

            ' Progress restarts from 0 on a scale of 10.
            Me.pr_progressCount = 0
            Me.rpbProgress.Maximum = 10
            Me.rpbProgress.Value1 = 0

            ' A new device object is built on every call, so a retry never reuses a failed
            ' instance; because the handler below binds to this field with Handles, assigning a
            ' new instance moves the OnClose wiring to it.
            Me.pr_daqDevice = New TeltaVan.Devices.Controllers.daDAQDevice

            Dim dbpath = GetDBPath()

            Me.pr_resultdt = Nothing
            Me.pr_dbFunc = New TeltaVan.Devices.Data.daDAQDBSFunctions

            Dim sPath As String = GetDBPath()
            Me.pr_certificati = Nothing
            ' The certification table stays in memory after the database is closed; if the open
            ' fails, pr_certificati stays Nothing and the pruning is skipped.
            Dim res As Boolean = Me.pr_dbFunc.OpenDB(sPath, "", "", "", "")
            If res Then
                Me.pr_certificati = Me.pr_dbFunc.GetCertification("")
                Me.pr_dbFunc.CloseDB()
                ' DateAdd takes one year off today and Format writes it as a #yyyy-MM-dd# literal,
                ' so a row dated exactly one year ago survives and only earlier rows are selected.
                Dim StrSql As String = "crt_data < #" & Format(Microsoft.VisualBasic.DateAdd(DateInterval.Year, -1, Today), "yyyy-MM-dd") & "#"
                Dim myrows() As DataRow = Me.pr_certificati.Select(StrSql)
                For Each MyRow As DataRow In myrows
                    ' Delete only marks each row as Deleted inside the DataTable; nothing here
                    ' writes that change back to the database.
                    MyRow.Delete()
                Next

            End If
            ' AreaEnabled is set on the shared pr_dbFunc before the second open and stays set for
            ' its later opens as well.
            If RabInfo.IsModuleEnabled("magic") Then Me.pr_dbFunc.AreaEnabled = False
            ' The results table is left Nothing if this open fails.
            res = Me.pr_dbFunc.OpenDB(dbpath, "", "", "", "")
            If res Then
                Me.pr_resultdt = Me.pr_dbFunc.GetResultsDT
                Me.pr_dbFunc.CloseDB()
            End If

            ' Traces go under ValdaVo\traces on the user's desktop, and the folder is created
            ' before the trace level is applied.
            Me.pr_daqDevice.TracePath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\traces")

            If Not System.IO.Directory.Exists(Me.pr_daqDevice.TracePath) Then
                MkDir(Me.pr_daqDevice.TracePath)
            End If
            Me.pr_daqDevice.Trace = pTraceLevel

            Me.pr_daqDevice.SetParameter("DBSERVER", dbpath, False)
            Me.pr_daqDevice.SetParameter("DEVICETYPE", "daDAQLife", False)
            mydev = "LIFE ON "


            ' Only the prefix of the address picks the transport, e.g. "COM3" gives SERIAL with
            ' the title "SERIAL COM3 ".
            Dim mycon As String
            ' A value beginning with "COM" (or "/dev/", Mono's names) is taken as a serial port name. Anything else is a LAN
            ' host, always on port 4883.
            If pDeviceIp.StartsWith("COM") OrElse pDeviceIp.StartsWith("/dev/") Then
                mycon = "SERIAL"
            Else
                mycon = "LAN"
            End If
            Select Case mycon
                Case "LAN"
                    Me.pr_daqDevice.SetParameter("DEVICECONNECTION", "LAN", False)
                    myip = pDeviceIp
                    mypar = "4883"
                    mytitle = "LAN " & myip & ":" & mypar & " "
                    Me.pr_daqDevice.SetParameter("HOST", myip, False)
                    Me.pr_daqDevice.SetParameter("PORT", mypar, False)
                    ' The MAC is handed to the device only for LAN links; serial links ignore it.
                    Me.pr_daqDevice.SetParameter("MAC", pMAC, False)
                    Me.pr_daqDevice.SetParameter("PROTOCOL", ProtocolType.Tcp, False)
                Case "SERIAL"
                    Me.pr_daqDevice.SetParameter("DEVICECONNECTION", "SERIAL", False)
                    mypar = pDeviceIp
                    mytitle = "SERIAL " & mypar & " "
                    ' Programmazione della porta
                    Me.pr_daqDevice.SetParameter("PORT", mypar, False)
                    ' Fixed line settings of 9600 baud, 8 data bits, no parity and one stop bit,
                    ' with a carriage return marking the end of each received message.
                    Me.pr_daqDevice.SetParameter("BAUD", 9600, False)
                    Me.pr_daqDevice.SetParameter("PARITY", System.IO.Ports.Parity.None, False)
                    Me.pr_daqDevice.SetParameter("SIZE", 8, False)
                    Me.pr_daqDevice.SetParameter("STOPBITS", System.IO.Ports.StopBits.One, False)
                    Me.pr_daqDevice.SetParameter("RXENDCHARS", ControlChars.Cr, False)
                Case Else
                    Return
            End Select

            Me.pr_daqDevice.SetParameter("SWVERSION", System.Windows.Forms.Application.ProductVersion, False)
            Me.pr_daqDevice.SetParameter("MAGICENABLED", RabInfo.IsModuleEnabled("magic"), False)
            Me.pr_daqDevice.SetParameter("CLARISTARENABLED", RabInfo.IsModuleEnabled("claristar"), False)

            ' If the panel has no name yet, it is read from the device; the next statement then
            ' pushes any non-empty name, including one just read, back to the device.
            If Me.pr_deviceName = "" AndAlso Me.pr_daqDevice IsNot Nothing AndAlso Me.pr_daqDevice.IsParameter("DEVICENAME") Then _
                Me.pr_deviceName = CStr(Me.pr_daqDevice.GetParameter("DEVICENAME", False))
            If Me.pr_deviceName > "" AndAlso Me.pr_daqDevice IsNot Nothing AndAlso Me.pr_daqDevice.IsParameter("DEVICENAME") Then _
                Me.pr_daqDevice.SetParameter("DEVICENAME", Me.pr_deviceName, False)
            Me.pr_daqDevice.SetParameter("NETINFO", System.Windows.Forms.Application.ProductVersion, False)
            Me.pr_title = mytitle
            ' DeviceName was set from pName above, so for example pName "Lab1" on COM3 gives the
            ' caption "Lab1 ON SERIAL COM3 ".
            If Me.DeviceName > "" Then
                Me.Text = Me.DeviceName & " ON " & mytitle
            Else
                Me.Text = mydev & " ON " & mytitle
            End If


            Me.Enabled = True
            ' The form is enabled before Open, and SETDBPARS is sent only if Open returned without
            ' throwing.
            Me.pr_daqDevice.Open()

            Me.pr_daqDevice.SetParameter("SETDBPARS", "", False)

        Catch ex As Exception
            ' The serial and LAN branches differ only in their resource strings; the LAN message
            ' also includes the MAC.
            If pDeviceIp.StartsWith("COM") OrElse pDeviceIp.StartsWith("/dev/") Then
                If pr_panelAutomaticStart Then
                    ' Connect never resets the error counter, so when the retry below fails again
                    ' it lands here, notifies and closes; each failure chain therefore gets at
                    ' most one automatic retry.
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False
                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   func.GetErrorMessage(ex))
                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        Me.pr_panelAutomaticStartErrors += 1
                        pr_alertWaiting = True
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   "trying to connect again"
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                        ' If Open succeeded and a later step threw, the open link is reset instead
                        ' of building a new device.
                        If Me.pr_daqDevice.IsOpened Then
                            Me.pr_daqDevice.ConnectionReset()
                        Else
                            Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastMAC, pr_lastTop, pr_lastLeft, pr_lastTraceLevel)
                        End If
                    End If
                Else
                    ' Manual mode asks the user whether to try again; the COMFATAL action is the
                    ' tag that prs_exitCloseOnError looks for before hiding this dialog.
                    daqErrorMessage.BeepCount = 3
                    daqErrorMessage.AlertInterval = 5000
                    daqErrorMessage.AlertEnabled = True
                    daqErrorMessage.YesNo = True
                    daqErrorMessage.Message = My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   "Do yo want try again ?"

                    daqErrorMessage.DetailedErrorMessage = "Error Message: " & func.GetErrorMessage(ex)
                    daqErrorMessage.Action = "COMFATAL"
                    prs_showDialog(daqErrorMessage)
                    daqErrorMessage.PlayBeep()
                End If
            Else
                ' The LAN failure path applies the same one-retry rule as the serial branch above.
                If pr_panelAutomaticStart Then
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False
                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   func.GetErrorMessage(ex))
                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        Me.pr_panelAutomaticStartErrors += 1
                        pr_alertWaiting = True
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   "trying to connect again"
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                        If Me.pr_daqDevice.IsOpened Then
                            Me.pr_daqDevice.ConnectionReset()
                        Else
                            Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastMAC, pr_lastTop, pr_lastLeft, pr_lastTraceLevel)
                        End If
                    End If
                Else
                    daqErrorMessage.BeepCount = 3
                    daqErrorMessage.AlertInterval = 5000
                    daqErrorMessage.AlertEnabled = True
                    daqErrorMessage.YesNo = True
                    daqErrorMessage.Message = My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf &
                                   "Do yo want try again ?"
                    daqErrorMessage.DetailedErrorMessage = "Error Message: " & func.GetErrorMessage(ex)
                    daqErrorMessage.Action = "COMFATAL"
                    prs_showDialog(daqErrorMessage)
                    daqErrorMessage.PlayBeep()
                End If
            End If

        End Try


    End Sub
    ''' <summary>
    ''' Tries the configured database first, then a fixed fallback path; if neither opens, or any
    ''' SMTP setting read back is empty, nothing is sent and no error is raised.
    ''' </summary>
    Private Sub prs_sendNotify(pSubject As String, pMessage As String)
        Dim myFromEmail As String = ""
        Dim mysmtpServer As String = ""
        Dim mysmtpLogin As String = ""
        Dim mysmtpPwd As String = ""
        Dim mysmtpPort As Short = 25
        Dim mysmtpSSL As Boolean = False
        Dim myEmail As String = ""

        ' Flag kept as a string: it starts as "False", assigning True turns it into "True", and
        ' CBool reads it back.
        Dim istab As String = CStr(False)
        Dim isopen As Boolean = Me.pr_dbFunc.OpenDB(GetDBPath, "", "", "", "")
        If isopen Then
            istab = True
        Else
            isopen = Me.pr_dbFunc.OpenDB("E:\DA\ValdaVo\daq.mdb", "", "", "", "")
            If isopen Then
                istab = True
            End If
        End If
        If CBool(istab) Then
            ' The database is closed again before any mail goes out, so sending never holds it
            ' open.
            Me.pr_dbFunc.LoadSMTP(myFromEmail, mysmtpServer, mysmtpLogin, mysmtpPwd, mysmtpPort, mysmtpSSL, myEmail)
            Me.pr_dbFunc.CloseDB()
            ' Every setting except SSL must be present and the port must be above zero; SSL may be
            ' either value.
            If myFromEmail > "" AndAlso mysmtpServer > "" AndAlso mysmtpLogin > "" AndAlso mysmtpPwd > "" AndAlso mysmtpPort > 0 AndAlso myEmail > "" Then
                Me.pr_endAnalysisSentEmails = False
                ' Counts each notification handed on for sending and clears the end-of-analysis
                ' flag.
                Me.pr_sentEmails += 1
                ' The sender address doubles as its display name, and so does the recipient; no
                ' attachments are passed.
                Me.SendEmail(pSubject, pMessage, Nothing, myFromEmail, myFromEmail, myEmail, myEmail,
                            mysmtpServer, mysmtpLogin, mysmtpPwd, CStr(mysmtpPort), mysmtpSSL)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marks the panel as closing, blocks input and closes the device link; the form itself is not
    ''' closed here.
    ''' </summary>
    Public Sub ClosePanel()
        Me.pr_closing = True
        Me.Enabled = False
        Me.pr_daqDevice.Close()
    End Sub

    ''' <summary>
    ''' Sends nothing itself: it raises OnEmail with every argument plus a False flag and returns
    ''' True whatever the handler does.
    ''' </summary>
    Public Function SendEmail(pSubject As String, pBody As String, pAttachFiles() As String,
                               pFromEmail As String, pFromDisplay As String, pToEmail As String, pToDisplay As String,
                               pSmtpServer As String, pSmtpLogin As String, pSmtpPwd As String, pSmtpPort As String,
                                pSmtpSSL As Boolean) As Boolean
        RaiseEvent OnEmail(Me, pSubject, pBody, pAttachFiles, pFromEmail, pFromDisplay, pToEmail, pToDisplay,
                           pSmtpServer, pSmtpLogin, pSmtpPwd, pSmtpPort, pSmtpSSL, False)

        Return True
    End Function

    ''' <summary>
    ''' Called from any thread; the failure of Invoke is swallowed, so a call that cannot be
    ''' marshalled does nothing.
    ''' </summary>
    Private Sub prs_exitCloseOnError()
        If Me.InvokeRequired Then
            Dim d As New prs_exitCloseOnErrorCallback(AddressOf prs_exitCloseOnError)
            Try
                Me.Invoke(d, New Object() {})
            Catch ex As Exception

            End Try
        Else
            ' Only the connection-error dialog tagged COMFATAL is hidden; the same dialog shown
            ' for any other action stays up.
            If Me.daqErrorMessage.Visible AndAlso Me.daqErrorMessage.Action = "COMFATAL" Then
                prs_hideDialog(daqErrorMessage)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same retry-or-notify policy as Connect's Catch block, but takes the device name
    ''' and address saved from the last connection and gets the error text from the caller.
    ''' </summary>
    Private Sub prs_closeOnError(pErrorMsg As String)
        If Me.InvokeRequired Then
            Dim d As New prs_closeOnErrorCallback(AddressOf prs_closeOnError)
            Try
                Me.Invoke(d, New Object() {pErrorMsg})
            Catch ex As Exception

            End Try
        Else
            Dim func As New daFunctions
            ' Set only with the close below, so the OnClose handler returns early instead of treating
            ' it as a normal shutdown. An open link is kept for a reset, and its later close is
            ' handled as usual.
            If Me.pr_daqDevice.IsOpened = False Then
                Me.pr_closeOnError = True
                Me.pr_daqDevice.Close()
            End If
            ' As in Connect, a COM or /dev/ prefix selects the serial messages and anything else
            ' the LAN ones.
            If Me.pr_ip.StartsWith("COM") OrElse Me.pr_ip.StartsWith("/dev/") Then
                If pr_panelAutomaticStart Then
                    ' Connect does not reset this counter, so a second reported error after one
                    ' retry notifies and closes instead of retrying again.
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False
                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect & " " & Me.pr_deviceName & " " & My.Resources.MB_connect2 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                                   pErrorMsg)
                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        Me.pr_panelAutomaticStartErrors += 1
                        pr_alertWaiting = True
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = My.Resources.MB_connect & " " & Me.pr_deviceName & " " & My.Resources.MB_connect2 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                                   "trying to connect again"
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                        If Me.pr_daqDevice.IsOpened Then
                            Me.pr_daqDevice.ConnectionReset()
                        Else
                            ' Reconnecting builds a fresh device object and replays the saved
                            ' connection arguments.
                            Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastMAC, pr_lastTop, pr_lastLeft, pr_lastTraceLevel)
                        End If
                    End If
                Else
                    ' Without automatic start, the yes/no dialog is shown with the caller's error
                    ' text as the details.
                    daqErrorMessage.BeepCount = 3
                    daqErrorMessage.AlertInterval = 5000
                    daqErrorMessage.AlertEnabled = True
                    daqErrorMessage.YesNo = True
                    daqErrorMessage.Message = My.Resources.MB_connect & " " & Me.pr_deviceName & " " & My.Resources.MB_connect2 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                               "Do yo want try again ?"
                    daqErrorMessage.DetailedErrorMessage = pErrorMsg
                    daqErrorMessage.Action = "COMFATAL"
                    prs_showDialog(daqErrorMessage)
                    daqErrorMessage.PlayBeep()
                End If
            Else
                ' The LAN branch applies the same one-retry rule as the serial branch above.
                If pr_panelAutomaticStart Then
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False
                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect3 & " " & Me.pr_deviceName & " " & My.Resources.MB_connect4 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                                   pErrorMsg)
                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        Me.pr_panelAutomaticStartErrors += 1
                        pr_alertWaiting = True
                        daqAlertMessage.AlertEnabled = True
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = True
                        daqAlertMessage.Message = My.Resources.MB_connect3 & " " & Me.pr_deviceName & " " & My.Resources.MB_connect4 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                                   "trying to connect again"
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                        If Me.pr_daqDevice.IsOpened Then
                            Me.pr_daqDevice.ConnectionReset()
                        Else
                            Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastMAC, pr_lastTop, pr_lastLeft, pr_lastTraceLevel)
                        End If
                    End If
                Else
                    daqErrorMessage.BeepCount = 3
                    daqErrorMessage.AlertInterval = 5000
                    daqErrorMessage.AlertEnabled = True
                    daqErrorMessage.YesNo = True
                    daqErrorMessage.Message = My.Resources.MB_connect3 & " " & Me.pr_deviceName & " " & My.Resources.MB_connect4 & " " & Me.pr_ip & vbCrLf & vbCrLf &
                               "Do yo want try again ?"
                    daqErrorMessage.DetailedErrorMessage = pErrorMsg
                    daqErrorMessage.Action = "COMFATAL"
                    prs_showDialog(daqErrorMessage)
                    daqErrorMessage.PlayBeep()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marshals onto the UI thread; if Close itself throws, pr_panelclose records the failure
    ''' instead of letting it propagate.
    ''' </summary>
    Private Sub PanelClose()
        If Me.InvokeRequired Then
            Dim d As New PanelCloseCallback(AddressOf PanelClose)
            Try
                Me.Invoke(d, New Object() {})
            Catch ex As Exception

            End Try
        Else
            Try
                Me.Close()

            Catch ex As Exception
                Me.pr_panelclose = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' In automatic-start mode both branches return, so the plain PANELCLOSE alert at the end is
    ''' shown only outside that mode.
    ''' </summary>
    Private Sub ShowPanelClose(pMsg As String)
        If Me.InvokeRequired Then
            Dim d As New ShowPanelCloseCallback(AddressOf ShowPanelClose)
            Try
                Me.Invoke(d, New Object() {pMsg})
            Catch ex As Exception

            End Try
        Else
            If pr_panelAutomaticStart Then
                ' A second failure ends automatic start and emails the message before the form
                ' closes.
                If pr_panelAutomaticStartErrors > 0 Then
                    pr_panelAutomaticStart = False
                    prs_sendNotify("ValdaVo device error", pMsg)
                    Me.pr_daqDevice.Close()
                    Me.pr_closing = True
                    Me.Close()
                    Return
                Else
                    ' The first failure shows the message as a non-waiting PANELCLOSE alert and
                    ' retries once, by resetting an open link or reconnecting.
                    Me.pr_panelAutomaticStartErrors += 1
                    daqAlertMessage.AlertEnabled = False
                    daqAlertMessage.YesNo = False
                    daqAlertMessage.OnlyWait = False
                    daqAlertMessage.Message = pMsg
                    daqAlertMessage.Action = "PANELCLOSE"
                    prs_showDialog(daqAlertMessage)

                    If Me.pr_daqDevice.IsOpened Then
                        Me.pr_daqDevice.ConnectionReset()
                    Else
                        Me.Connect(pr_lastDeviceIp, pr_lastName, pr_lastMAC, pr_lastTop, pr_lastLeft, pr_lastTraceLevel)
                    End If
                    Return
                End If
            End If

            daqAlertMessage.AlertEnabled = False
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            daqAlertMessage.Message = pMsg
            daqAlertMessage.Action = "PANELCLOSE"
            prs_showDialog(daqAlertMessage)
        End If
    End Sub
    ''' <summary>
    ''' Runs whenever the device link closes; a close started by prs_closeOnError is consumed here
    ''' once, by clearing the flag and returning before pr_closing is set.
    ''' </summary>
    Private Sub pr_daqDevice_OnClose() Handles pr_daqDevice.OnClose
        If Me.pr_closeOnError Then
            Me.pr_closeOnError = False
            Return
        End If
        Me.pr_closing = True


        ' A remote close shows an alert instead of closing the form straight away.
        If Me.pr_remoteclose Then
            Dim devtx As Integer = CInt(pr_daqDevice.GetParameter("DEVICETX", False))

            Dim devtxerr As Integer = CInt(pr_daqDevice.GetParameter("TXERRORS", False))
            ' The error variant needs more than 2 errors and more than 1 error per 100,000
            ' transmissions; for example, 3 errors over 50,000 gives 6. The / operator yields a
            ' Double, so zero transmissions gives infinity rather than an exception.
            If devtxerr > 2 AndAlso (100000 * devtxerr / devtx) > 1 Then
                ShowPanelClose(My.Resources.LINUX_DEVICEOFF_ERROR)
            Else
                ShowPanelClose(My.Resources.LINUX_DEVICEOFF)
            End If
        Else
            ' A local close reports the device address through OnOFF, then closes the form on the
            ' UI thread.
            RaiseEvent OnOFF(Me.pr_ip)
            PanelClose()
        End If

    End Sub

End Class
