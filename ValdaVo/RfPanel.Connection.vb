' Opens and keeps the link between this panel form and one data acquisition device, and handles
' failures and closure of that link. The transport is TCP or a serial port, chosen from the
' address text. Connect saves its arguments in the pr_last* fields, loads the certification and
' result tables, configures pr_daqDevice through SetParameter and opens it. The error paths in
' Connect, prs_closeOnError and ShowPanelClose all reuse those fields to reconnect. During an
' automatic start, pr_panelAutomaticStartErrors allows one retry; otherwise the operator answers a
' COMFATAL dialog. The device's OnClose handler reads pr_closeOnError and pr_remoteclose to decide
' whether a close is ignored, reported, or turned into an OnOFF event and a form close.
Imports System.Net.Mail
Imports System.IO
Imports System.Threading
Imports RabInfo
Imports Telerik.WinControls.UI
Imports DA.Devices.Graphics
Imports Telerik.WinControls
Imports System.Data.OleDb
Imports TeltaVan.Utilities
Imports DA.Communications

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private members"

    'DAQ Device

#End Region

#Region "Controls"

#End Region

    ''' <summary>
    ''' Kept with the other pr_last* values so every retry path can call Connect again with the MAC
    ''' of the last attempt.
    ''' </summary>
    Private pr_lastMAC As String

#Region "Comm"

    ''' <summary>
    ''' Any exception from setup or Open lands in the single Catch. A retry calls Connect
    ''' recursively with the stored pr_last* values, so a retry that fails again re-enters this
    ''' Catch with pr_panelAutomaticStartErrors already above zero, and it then closes the form
    ''' instead of recursing further.
    ''' </summary>
    Public Sub Connect(pDeviceIp As String, pName As String, pMAC As String, pTop As Decimal, pLeft As Decimal, Optional pTraceLevel As Integer = 0)

        ' Used only to format the exception text in the Catch.
        Dim sharedF As New daFunctions
        'Carica i parametri fisici
        Me.prs_loadSatMode()
        ' Stored before the Try so the retry branches here, in prs_closeOnError and in
        ' ShowPanelClose can repeat this exact call.
        Me.pr_lastDeviceIp = pDeviceIp
        Me.pr_lastName = pName
        Me.pr_lastMAC = pMAC
        Me.pr_lastTop = pTop
        Me.pr_lastLeft = pLeft
        Me.pr_lastTraceLevel = pTraceLevel
        'imposta le variabili a false
        Me.pr_idle = False
        Me.pr_closing = False
        'imposta i parametri necessari al collegamento al device
        Me.pr_ip = pDeviceIp


        ' Provisional title, replaced once the connection string is built; it stays if setup fails
        ' before that point.
        Me.Text = pName

        Try
            Me.DeviceName = pName
            Me.DeviceTop = pTop
            Me.DeviceLeft = pLeft

            Dim ip As String
            Dim port As String 'con seriale conterrà il numero di porta
            Dim stringa As String
            Dim tipo As String
            ' Fallback title prefix, used when DeviceName is empty.
            Dim tipodevice As String = "LIFE ON "


            'variabili da mantenere per tutta la vita del programma
            Me.pr_acceptStateMod = False
            Me.pr_sended = False
            Me.labAdminUser.Text = ""
            Me.labAbilitazioni.Text = ""
            Me.pr_adminUser = Nothing
            Me.pr_password = ""
            Me.pr_pwdCPass = False
            Me.pr_pwdPass = False
            'Azzera la stringa Dati da Trattare
            Me.utlCommunication.Touch()
            'Azzera e imposta la progress bar
            Me.pr_progressCount = 0
            ' The progress bar restarts at 0 of 10 on every connection attempt.
            Me.rpbProgress.Maximum = 10
            Me.rpbProgress.Value1 = 0

            'Imposta la classe per controllare il device
            Me.pr_daqDevice = New TeltaVan.Devices.Controllers.daDAQDevice
            'recupera il il path dei database
            Dim pathDB As String = SharedFunctions.GetDBPath

            Me.pr_resultdt = Nothing
            'recupera il database dei risultati
            Me.pr_dbFunc = New TeltaVan.Devices.Data.daDAQDBSFunctions
            Dim risultatimomentanei As String = SharedFunctions.GetDBPath
            Me.pr_certificati = Nothing
            ' If OpenDB returns False, pr_certificati stays Nothing and the purge below is
            ' skipped.
            Dim alertStart As Boolean = Me.pr_dbFunc.OpenDB(risultatimomentanei)
            If alertStart Then
                Me.pr_certificati = Me.pr_dbFunc.GetCertification("")
                Me.pr_dbFunc.CloseDB()
                'Elimina risultati momentanei piu vecchi di 1 anno
                Dim filtro = "crt_data < #" & Format(DateAdd(DateInterval.Year, -1, Today), "yyyy-MM-dd") & "#"
                Dim rows() As DataRow = Me.pr_certificati.Select(filtro)
                For Each row As DataRow In rows
                    ' Delete marks each matching row as deleted in the in-memory table; the
                    ' database was already closed above.
                    row.Delete()
                Next

            End If

            ' With the magic module enabled, AreaEnabled is turned off before the results table is
            ' read.
            If RabInfo.IsModuleEnabled("magic") Then
                Me.pr_dbFunc.AreaEnabled = False
            End If

            ' If this open fails, pr_resultdt keeps the Nothing assigned earlier.
            alertStart = Me.pr_dbFunc.OpenDB(pathDB)
            If alertStart Then
                Me.pr_resultdt = Me.pr_dbFunc.GetResultsDT
                Me.pr_dbFunc.CloseDB()
            End If

            'imposta la tracciabilità del device
            Me.pr_daqDevice.TracePath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\traces")

            ' controllo se il percorso delle tracce non esiste lo creo
            If Not System.IO.Directory.Exists(Me.pr_daqDevice.TracePath) Then
                ' Creates the traces folder under the user's Desktop when it is missing.
                MkDir(Me.pr_daqDevice.TracePath)
            End If

            ' The trace level comes from the caller and defaults to 0.
            Me.pr_daqDevice.Trace = pTraceLevel

            'carica i parametri
            Me.pr_daqDevice.SetParameter("DBSERVER", pathDB)

            'Tutti i tipi di device Life sono riconosciuti
            Me.pr_daqDevice.SetParameter("DEVICETYPE", "daDAQLife")


            'se la connessione è lanlife
            If pDeviceIp.StartsWith("COM") OrElse pDeviceIp.StartsWith("/dev/") Then
                tipo = "SERIAL"

            Else
                tipo = "LAN"
            End If

            'switch sulla connessione del device
            Select Case tipo
                Case "LAN"
                    Me.pr_daqDevice.SetParameter("DEVICECONNECTION", "LAN")
                    ip = pDeviceIp
                    ' LAN always uses the fixed port 4883, so stringa becomes, for example, "LAN
                    ' host:4883 ".
                    port = "4883"
                    'stabilisci l'intestazione dei dati in funzione della connessione
                    stringa = "LAN " & ip & ":" & port & " "

                    'imposta i parametri della connessione LAN
                    Me.pr_daqDevice.SetParameter("HOST", ip)
                    Me.pr_daqDevice.SetParameter("PORT", port)
                    Me.pr_daqDevice.SetParameter("MAC", pMAC)
                    Me.pr_daqDevice.SetParameter("PROTOCOL", System.Net.Sockets.ProtocolType.Tcp)

                Case "SERIAL"
                    Me.pr_daqDevice.SetParameter("DEVICECONNECTION", "SERIAL")
                    ' For serial, the whole address is the port name, with fixed settings of 9600
                    ' baud, 8 data bits, no parity and one stop bit; a carriage return ends each
                    ' received frame.
                    port = pDeviceIp
                    stringa = "SERIAL " & port & " "

                    'imposta i parametri della connessione SERIAL
                    Me.pr_daqDevice.SetParameter("PORT", port)
                    Me.pr_daqDevice.SetParameter("BAUD", BaudRateEnum.BaudRate_9600)
                    Me.pr_daqDevice.SetParameter("PARITY", System.IO.Ports.Parity.None)
                    Me.pr_daqDevice.SetParameter("SIZE", DataBitsEnum.Eight)
                    Me.pr_daqDevice.SetParameter("STOPBITS", System.IO.Ports.StopBits.One)
                    Me.pr_daqDevice.SetParameter("RXENDCHARS", ControlChars.Cr)

                Case Else
                    Exit Sub
            End Select

            ' Both module flags are passed whatever the transport.
            Me.pr_daqDevice.SetParameter("MAGICENABLED", RabInfo.IsModuleEnabled("magic"))

            Me.pr_daqDevice.SetParameter("CLARISTARENABLED", RabInfo.IsModuleEnabled("claristar"))

            'recupera il nome del device, se non c'è chiede all'operatore di inserirlo
            If Me.pr_deviceName = "" AndAlso Not Me.pr_daqDevice Is Nothing AndAlso Me.pr_daqDevice.isParameter("DEVICENAME") Then
                Me.pr_deviceName = Me.pr_daqDevice.GetParameter("DEVICENAME")
            End If

            ' The comparison with "" is true for any non-empty name.
            If Me.pr_deviceName > "" AndAlso Not Me.pr_daqDevice Is Nothing AndAlso Me.pr_daqDevice.isParameter("DEVICENAME") Then
                Me.pr_daqDevice.SetParameter("DEVICENAME", Me.pr_deviceName)
            End If
            'aggiungo ala descrizione artigianale del device la versione del software
            Me.pr_daqDevice.SetParameter("NETINFO", Application.ProductVersion)

            ' pr_title keeps only the connection part, for example "SERIAL COM3 ".
            Me.pr_title = stringa
            'imposta il titolo della finestra
            If Me.DeviceName > "" Then
                ' Gives a title such as "Lab1 ON LAN host:4883 ".
                Me.Text = Me.DeviceName & " ON " & stringa
            Else
                Me.Text = tipodevice & " ON " & stringa
            End If

            'La ACCESSIBILITA' dell'oggetto Panello
            Me.Enabled = True

            ' SETDBPARS and SWVERSION are set only after Open succeeds, because an exception from
            ' Open skips them.
            Me.pr_daqDevice.Open()
            Me.pr_daqDevice.SetParameter("SETDBPARS", "")
            Me.pr_daqDevice.SetParameter("SWVERSION", Application.ProductVersion)

        Catch ex As Exception
            ' The serial or LAN choice changes only the message wording; the LAN messages also
            ' include the MAC.
            If pDeviceIp.StartsWith("COM") OrElse pDeviceIp.StartsWith("/dev/") Then
                If pr_panelAutomaticStart Then
                    ' An automatic start gets one retry. The first failure (counter 0) raises the
                    ' counter to 1 and retries. A failure with the counter above 0 turns automatic
                    ' start off, sends a notification, and closes the device and the form.
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False

                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf & sharedF.GetErrorMessage(ex))

                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        pr_panelAutomaticStartErrors = pr_panelAutomaticStartErrors + 1
                        Me.pr_alertWaiting = True
                        Me.daqAlertMessage.AlertEnabled = True
                        Me.daqAlertMessage.YesNo = False
                        Me.daqAlertMessage.OnlyWait = True
                        Me.daqAlertMessage.Message = My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf & "trying to connect again"
                        Me.daqAlertMessage.Action = ""

                        ' A wait-only alert is shown before the retry, with no yes/no choice.
                        Me.prs_showDialog(Me.daqAlertMessage)


                        ' A device that still reports open is reset in place. Otherwise Connect
                        ' runs again and may come back to this Catch with the counter at 1.
                        If Me.pr_daqDevice.isOpened Then
                            Me.pr_daqDevice.ConnectionReset()

                        Else
                            Me.Connect(Me.pr_lastDeviceIp, Me.pr_lastName, Me.pr_lastMAC, Me.pr_lastTop, Me.pr_lastLeft, Me.pr_lastTraceLevel)

                        End If
                    End If
                Else
                    ' Manual start: a yes/no dialog beeps 3 times with an AlertInterval of 5000
                    ' between repeats. The COMFATAL action lets prs_exitCloseOnError find and hide
                    ' this dialog later.
                    Me.daqErrorMessage.BeepCount = 3
                    Me.daqErrorMessage.AlertInterval = 5000
                    Me.daqErrorMessage.AlertEnabled = True
                    Me.daqErrorMessage.YesNo = True
                    Me.daqErrorMessage.Message = My.Resources.MB_connect & " " & pName & " " & My.Resources.MB_connect2 & " " & pDeviceIp & vbCrLf & vbCrLf & "Do yo want try again ?"
                    Me.daqErrorMessage.DetailedErrorMessage = "Error Message: " & sharedF.GetErrorMessage(ex)
                    Me.daqErrorMessage.Action = "COMFATAL"
                    Me.prs_showDialog(Me.daqErrorMessage)

                    Me.daqErrorMessage.PlayBeep()
                End If
            Else
                ' Same one-retry pattern as the serial branch, with the LAN wording.
                If pr_panelAutomaticStart Then
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False

                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf & sharedF.GetErrorMessage(ex))

                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        pr_panelAutomaticStartErrors = pr_panelAutomaticStartErrors + 1
                        Me.pr_alertWaiting = True
                        Me.daqAlertMessage.AlertEnabled = True
                        Me.daqAlertMessage.YesNo = False
                        Me.daqAlertMessage.OnlyWait = True
                        Me.daqAlertMessage.Message = My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf & "trying to connect again"
                        Me.daqAlertMessage.Action = ""

                        Me.prs_showDialog(Me.daqAlertMessage)

                        If Me.pr_daqDevice.isOpened Then
                            Me.pr_daqDevice.ConnectionReset()

                        Else
                            Me.Connect(Me.pr_lastDeviceIp, Me.pr_lastName, Me.pr_lastMAC, Me.pr_lastTop, Me.pr_lastLeft, Me.pr_lastTraceLevel)

                        End If
                    End If
                Else
                    Me.daqErrorMessage.BeepCount = 3
                    Me.daqErrorMessage.AlertInterval = 5000
                    Me.daqErrorMessage.AlertEnabled = True
                    Me.daqErrorMessage.YesNo = True
                    Me.daqErrorMessage.Message = My.Resources.MB_connect3 & " " & pName & " " & pMAC & " " & My.Resources.MB_connect4 & " " & pDeviceIp & vbCrLf & vbCrLf & "Do yo want try again ?"
                    Me.daqErrorMessage.DetailedErrorMessage = "Error Message: " & sharedF.GetErrorMessage(ex)
                    Me.daqErrorMessage.Action = "COMFATAL"
                    Me.prs_showDialog(Me.daqErrorMessage)
                    Me.daqErrorMessage.PlayBeep()
                End If
            End If

        End Try


    End Sub

    ''' <summary>
    ''' pr_closing is set and the form disabled before the device is closed.
    ''' </summary>
    Public Sub ClosePanel()

        Me.pr_closing = True
        Me.Enabled = False
        Me.pr_daqDevice.Close()

    End Sub

    ''' <summary>
    ''' Forwards every argument to the OnEmail handlers, with a final False. The return is always
    ''' True, so the handlers report nothing back through it.
    ''' </summary>
    Public Function SendEmail(pSubject As String, pBody As String, pAttachFiles() As String, pFromEmail As String, pFromDisplay As String, pToEmail As String, pToDisplay As String, pSmtpServer As String, pSmtpLogin As String, pSmtpPwd As String, pSmtpPort As String, pSmtpSSL As Boolean) As Boolean

        RaiseEvent OnEmail(Me, pSubject, pBody, pAttachFiles, pFromEmail, pFromDisplay, pToEmail, pToDisplay, pSmtpServer, pSmtpLogin, pSmtpPwd, pSmtpPort, pSmtpSSL, False)
        Return True

    End Function

    Private Delegate Sub prs_exitCloseOnErrorCallback()
    ''' <summary>
    ''' Hides the error dialog only when it is visible and still carries the COMFATAL action, so the
    ''' dialog shown for another action is left alone.
    ''' </summary>
    Private Sub prs_exitCloseOnError()

        If Me.InvokeRequired Then
            Dim d As New prs_exitCloseOnErrorCallback(AddressOf prs_exitCloseOnError)
            Try
                ' Invoke blocks until the UI thread has run the call. Any exception from it, such
                ' as on a disposed form, is dropped.
                Me.Invoke(d, New Object() {})
            Catch ex As Exception
            End Try

        Else
            If (Me.daqErrorMessage.Visible AndAlso Me.daqErrorMessage.Action = "COMFATAL") Then
                Me.prs_hideDialog(Me.daqErrorMessage)
            End If

        End If

    End Sub
    Private Delegate Sub prs_closeOnErrorCallback(pErrorMsg As String)
    ''' <summary>
    ''' Handles a failure reported after connecting. It uses the same retry and dialog logic as the
    ''' Catch in Connect, but builds the messages from pr_ip and pr_deviceName with pErrorMsg as the
    ''' detail, and its LAN messages carry no MAC.
    ''' </summary>
    Private Sub prs_closeOnError(pErrorMsg As String)

        If Me.InvokeRequired Then
            Dim d As New prs_closeOnErrorCallback(AddressOf prs_closeOnError)
            Try
                Me.Invoke(d, New Object() {pErrorMsg})
            Catch ex As Exception
            End Try

        Else
            Dim sharedF As New daFunctions
            ' Set only with the close below, so pr_daqDevice_OnClose ignores the OnClose it
            ' raises. An open link is kept for a reset, and its later close is handled as usual.
            If Not pr_daqDevice.isOpened Then
                Me.pr_closeOnError = True
                Me.pr_daqDevice.Close()
            End If

            ' pr_ip holds the address passed to the last Connect.
            If Me.pr_ip.StartsWith("COM") OrElse Me.pr_ip.StartsWith("/dev/") Then
                If pr_panelAutomaticStart Then
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False

                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect & " " & pr_deviceName & " " & My.Resources.MB_connect2 & " " & pr_ip & vbCrLf & vbCrLf & pErrorMsg)

                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        pr_panelAutomaticStartErrors = pr_panelAutomaticStartErrors + 1
                        Me.pr_alertWaiting = True
                        Me.daqAlertMessage.AlertEnabled = True
                        Me.daqAlertMessage.YesNo = False
                        Me.daqAlertMessage.OnlyWait = True
                        Me.daqAlertMessage.Message = My.Resources.MB_connect & " " & pr_deviceName & " " & My.Resources.MB_connect2 & " " & pr_ip & vbCrLf & vbCrLf & "trying to connect again"
                        Me.daqAlertMessage.Action = ""

                        Me.prs_showDialog(Me.daqAlertMessage)

                        ' A link left open above is reset; a closed one is rebuilt by Connect from
                        ' the stored arguments.
                        If Me.pr_daqDevice.isOpened Then
                            Me.pr_daqDevice.ConnectionReset()

                        Else
                            Me.Connect(Me.pr_lastDeviceIp, Me.pr_lastName, Me.pr_lastMAC, Me.pr_lastTop, Me.pr_lastLeft, Me.pr_lastTraceLevel)

                        End If
                    End If
                Else
                    Me.daqErrorMessage.BeepCount = 3 'ripetizione messaggio
                    Me.daqErrorMessage.AlertInterval = 5000 'ripetizione messaggio
                    Me.daqErrorMessage.AlertEnabled = True 'ripetizione messaggio
                    Me.daqErrorMessage.YesNo = True 'messaggio di conferma
                    Me.daqErrorMessage.Message = My.Resources.MB_connect & " " & pr_deviceName & " " & My.Resources.MB_connect2 & " " & pr_ip & vbCrLf & vbCrLf & "Do yo want try again ?"

                    ' The detail here is the caller's raw text, without the "Error Message:"
                    ' prefix that Connect adds.
                    Me.daqErrorMessage.DetailedErrorMessage = pErrorMsg

                    Me.daqErrorMessage.Action = "COMFATAL"
                    Me.prs_showDialog(Me.daqErrorMessage)

                    Me.daqErrorMessage.PlayBeep()
                End If

            Else
                If pr_panelAutomaticStart Then
                    If pr_panelAutomaticStartErrors > 0 Then
                        pr_panelAutomaticStart = False

                        prs_sendNotify("ValdaVo device error", My.Resources.MB_connect3 & " " & pr_deviceName & " " & My.Resources.MB_connect4 & " " & pr_ip & vbCrLf & vbCrLf & pErrorMsg)

                        Me.pr_daqDevice.Close()
                        Me.pr_closing = True
                        Me.Close()
                    Else
                        pr_panelAutomaticStartErrors = pr_panelAutomaticStartErrors + 1
                        Me.pr_alertWaiting = True
                        Me.daqAlertMessage.AlertEnabled = True
                        Me.daqAlertMessage.YesNo = False
                        Me.daqAlertMessage.OnlyWait = True
                        Me.daqAlertMessage.Message = My.Resources.MB_connect3 & " " & pr_deviceName & " " & My.Resources.MB_connect4 & " " & pr_ip & vbCrLf & vbCrLf & "trying to connect again"
                        Me.daqAlertMessage.Action = ""

                        Me.prs_showDialog(Me.daqAlertMessage)

                        If Me.pr_daqDevice.isOpened Then
                            Me.pr_daqDevice.ConnectionReset()

                        Else
                            Me.Connect(Me.pr_lastDeviceIp, Me.pr_lastName, Me.pr_lastMAC, Me.pr_lastTop, Me.pr_lastLeft, Me.pr_lastTraceLevel)

                        End If
                    End If
                Else
                    Me.daqErrorMessage.BeepCount = 3
                    Me.daqErrorMessage.AlertInterval = 5000 'ripetizione messaggio
                    Me.daqErrorMessage.AlertEnabled = True 'ripetizione messaggio
                    Me.daqErrorMessage.YesNo = True
                    Me.daqErrorMessage.Message = My.Resources.MB_connect3 & " " & pr_deviceName & " " & My.Resources.MB_connect4 & " " & pr_ip & vbCrLf & vbCrLf & "Do yo want try again ?"
                    Me.daqErrorMessage.DetailedErrorMessage = pErrorMsg
                    Me.daqErrorMessage.Action = "COMFATAL"
                    Me.prs_showDialog(Me.daqErrorMessage)

                    Me.daqErrorMessage.PlayBeep()
                End If
            End If
        End If

    End Sub

#End Region 'Comm

#Region "Closing"

    'chiusura obbligata, non deve rilanciare la notifica OnOff
    Private Delegate Sub PanelCloseCallback()
    ''' <summary>
    ''' Closes the form on the UI thread. If Close throws, pr_panelclose is set instead and the
    ''' exception is discarded.
    ''' </summary>
    Private Sub PanelClose()

        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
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
                pr_panelclose = True
            End Try

        End If

    End Sub
    Private Delegate Sub ShowPanelCloseCallback(pMsg As String)
    ''' <summary>
    ''' Reports pMsg as the reason the device went off. During an automatic start it follows the
    ''' same one-retry rule as the connect errors. Otherwise it shows one non-repeating alert with
    ''' the PANELCLOSE action, and nothing is closed or reconnected here.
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
                If pr_panelAutomaticStartErrors > 0 Then
                    pr_panelAutomaticStart = False

                    ' The notification body is pMsg alone.
                    prs_sendNotify("ValdaVo device error", pMsg)

                    Me.pr_daqDevice.Close()
                    Me.pr_closing = True
                    Me.Close()
                Else
                    pr_panelAutomaticStartErrors = pr_panelAutomaticStartErrors + 1
                    Me.pr_alertWaiting = True
                    Me.daqAlertMessage.AlertEnabled = True
                    Me.daqAlertMessage.YesNo = False
                    Me.daqAlertMessage.OnlyWait = True
                    Me.daqAlertMessage.Message = pMsg
                    Me.daqAlertMessage.Action = ""
                    Me.prs_showDialog(Me.daqAlertMessage)

                    If Me.pr_daqDevice.isOpened Then
                        Me.pr_daqDevice.ConnectionReset()

                    Else
                        Me.Connect(Me.pr_lastDeviceIp, Me.pr_lastName, Me.pr_lastMAC, Me.pr_lastTop, Me.pr_lastLeft, Me.pr_lastTraceLevel)

                    End If
                End If
            Else
                Me.daqAlertMessage.AlertEnabled = False
                Me.daqAlertMessage.YesNo = False
                Me.daqAlertMessage.OnlyWait = False
                Me.daqAlertMessage.Message = pMsg
                Me.daqAlertMessage.Action = "PANELCLOSE"
                Me.prs_showDialog(Me.daqAlertMessage)

            End If

        End If

    End Sub

    ''' <summary>
    ''' A close started by prs_closeOnError is swallowed once. A remote close shows a message chosen
    ''' from the transmit error counts. Any other close raises OnOFF with the address and closes the
    ''' form.
    ''' </summary>
    Private Sub pr_daqDevice_OnClose() Handles pr_daqDevice.OnClose
        Dim pkts As Integer
        Dim pktserrors As Integer

        'impedisce che quando il device viene chiuso dall'errore, esso
        'possa rilanciare la chiusura in quanto già chiuso
        If Me.pr_closeOnError Then
            ' The flag is consumed, so only the next OnClose after it was set is ignored.
            Me.pr_closeOnError = False
        Else
            ' Marks the panel as closing for every close that error handling did not start.
            Me.pr_closing = True

            If Me.pr_remoteclose Then
                'Se il device ha chiuso per interruzione della connessione ( di rete ) 
                'Deve essere indicato altrimenti il device ConnectionReset attende
                'la risposta di qualcosa che non c'è più

                pkts = Me.pr_daqDevice.GetParameter("DEVICETX")
                pktserrors = Me.pr_daqDevice.GetParameter("TXERRORS")

                ' The error message needs more than 2 errors and more than one error per 100000
                ' sent packets. For example, 3 errors in 200000 packets give 300000/200000 = 1.5,
                ' so the error message; 3 in 400000 give 0.75, so the plain message. With pkts at
                ' 0, VB's / returns Double Infinity, which also selects the error message.
                If (pktserrors > 2) Then
                    If ((100000 * pktserrors) / pkts) > 1 Then
                        ShowPanelClose(My.Resources.LINUX_DEVICEOFF_ERROR)
                    Else
                        ShowPanelClose(My.Resources.LINUX_DEVICEOFF)
                    End If
                Else
                    ShowPanelClose(My.Resources.LINUX_DEVICEOFF)

                End If

            Else
                ' OnOFF is raised here before PanelClose, which raises nothing itself.
                RaiseEvent OnOFF(Me.pr_ip)
                Me.PanelClose() 'chiude volontariamente , non deve rilanciare la notifica OnOFF
            End If
        End If

    End Sub

#End Region 'Closing




End Class
