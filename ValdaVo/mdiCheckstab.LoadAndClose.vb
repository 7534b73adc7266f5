' Startup and shutdown for the main MDI window. On load, the configuration steps run in a fixed
' order, and each step has its own Try block, so one failure is logged and shown without stopping
' the later steps. Loading sets the UI culture from marker files, creates the device collections,
' restores devices from the database and starts timMain. Closing reverses part of this: it saves
' the toolbar order to the same database, stops the timer and stops the temperature service.
' TestDevice_Click links a device's test menu item to its open child window and to the stored test
' flag.
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Imports TeltaVan.Devices.Data
Imports TeltaVan.Utilities

Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

    '
    ' collection delle mac scoperte
    '
    '
    '
    ' collezione delle posizioni
    '
    '
    ' gestione database
    '
    '
    ' variabile di sessione per gestire lo stato del test
    '
    '
    ' funzione di delegazione per testare tutte le porte
    '

    Private Sub TestDevice_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' After the search loop, i still holds the index of the matched device and is reused below
        ' to find its window. A failed search leaves testname empty and the method returns before
        ' i is used.
        Dim i As Integer
        Dim fname As String
        Dim testname As String = ""
        Try
            '
            ' recupera il device
            '

            For i = 0 To Me.pr_devices.FieldCount - 1
                ' Menu items are named "TEST ON" followed by the device's field value. For
                ' example, a device whose value is "Probe A" matches the item named "TEST ONProbe
                ' A". The key at that index becomes testname.
                If "TEST ON" + Me.pr_devices.GetFieldValueByIndex(i) = DirectCast(sender, RadMenuItem).Name Then
                    testname = Me.pr_devices.GetFieldKey(i)
                    Exit For
                End If
            Next

        Catch ex As Exception
            ' Any exception while resolving the sender, such as a sender that is not a
            ' RadMenuItem, silently ignores the click.
            Return
        End Try

        If testname = "" Then
            Return
        End If

        '
        ' recupera le funzioni attive
        '
        For Each f As Form In Me.MdiChildren

            ' Child window titles can carry a suffix starting with " (". For example, "Probe A
            ' (COM3)" is cut to "Probe A" so it can be compared with the device's field value.
            fname = f.Text
            Dim j As Integer = fname.IndexOf(" (")
            If j >= 0 Then
                fname = fname.Substring(0, j)
            End If

            ' Only the first child window whose trimmed title matches gets the new test state,
            ' because the loop exits there.
            If fname = Me.pr_devices.GetFieldValueByIndex(i) Then

                TryCast(f, RfPanel).DeviceTest = (DirectCast(sender, RadMenuItem).ToggleState = Enumerations.ToggleState.On)

                Exit For

            End If


        Next

        ' The toggle state is also recorded under the device key with "teston" appended. This runs
        ' even when no matching window is open, so the setting is kept either way.
        Me.pr_devicetestdef(testname + "teston") = DirectCast(sender, RadMenuItem).ToggleState = Enumerations.ToggleState.On

    End Sub
    Private Sub mdiCheckstab_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The confirmation prompt appears only when the user closes the window and child windows
        ' are open. Other close reasons, or an empty workspace, skip straight to shutdown.
        If e.CloseReason = CloseReason.UserClosing Then
            If Me.MdiChildren.Count > 0 Then
                ' Answering No cancels the close. In that case the shutdown block below is skipped
                ' and everything keeps running.
                Dim ret As Boolean = MsgBox(My.Resources.MB_formClosing, MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.No
                If ret Then e.Cancel = True
            End If

        End If
        ' Shutdown runs only once the close is certain. Icon positions are saved first, then
        ' pr_closing is set before the timer and the temperature service are stopped.
        If e.Cancel = False Then
            Me.prs_saveDeviceIconPositions()
            Me.pr_closing = True
            Me.timMain.Stop()
            Temp70Service.StopService()
        End If
    End Sub
    ''' <summary>
    ''' The counter starts at 0 and is shared by both loops, so positions are numbered from 1
    ''' without gaps across the two groups.
    ''' </summary>
    Private Sub prs_saveDeviceIconPositions()
        Dim i As Short = 0
        '
        If Me.pr_dbFunctions.OpenDB(SharedFunctions.GetDBPath, "", "", "", "") Then
            '
            For Each b As Telerik.WinControls.UI.RadCommandBarBaseItem In Me.seMainBar.Items

                ' Visible bar items are numbered in their current order. With three visible items
                ' they get positions 1, 2 and 3.
                i += 1
                Me.pr_dbFunctions.SaveDevicePosition(b.Name, i)

            Next
            '
            If Me.seMainBar.HasOverflowedItems Then
                ' Items pushed into the overflow menu continue the same sequence. Two overflow
                ' items after three visible ones get positions 4 and 5, so they stay behind the
                ' visible items.
                For Each c As Telerik.WinControls.RadElement In Me.seMainBar.OverflowButton.ItemsLayout.Children

                    i += 1
                    Me.pr_dbFunctions.SaveDevicePosition(c.Name, i)

                Next
            End If
            '
            Me.pr_dbFunctions.CloseDB()
        End If
        '
    End Sub
    ''' <summary>
    ''' Writes a marker line for a module into pPath. If the file already exists, the line is
    ''' appended after a carriage return.
    ''' </summary>
    Private Sub SetModulesConfig(ByVal pPath As String, ByVal pModule As String)

        Dim mymd5 As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create
        ' The hash input is the module name with "attivabile" appended, encoded as UTF-16. The
        ' 16-byte MD5 digest is then turned back into a string of 8 UTF-16 characters and written
        ' as-is.
        Dim data As Byte() = mymd5.ComputeHash(System.Text.Encoding.Unicode.GetBytes(pModule & "attivabile"))
        Dim ris As String = System.Text.Encoding.Unicode.GetString(data)
        Dim old As String
        '
        If System.IO.File.Exists(pPath) Then
            '
            old = System.IO.File.ReadAllText(pPath)
            ris = old & ControlChars.Cr & ris
        End If
        ' WriteAllText replaces the file, so the older content is kept only through the
        ' concatenation above.
        System.IO.File.WriteAllText(pPath, ris)
        '
    End Sub

    Private Sub mdiCheckstab_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' imposta lo stato iniziale
        '
        Dim fpath As String = ""
        Try
            ' The start log lives in a folder on the user's desktop, and the folder is created on
            ' demand.
            fpath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo")
            If Not System.IO.Directory.Exists(fpath) Then System.IO.Directory.CreateDirectory(fpath)

            fpath = fpath & "\startlog.txt"
            ' The log is truncated at each start. If the folder or file cannot be written, fpath
            ' is reset to empty.
            System.IO.File.WriteAllText(fpath, "Starting " & Now.ToString & ControlChars.NewLine)

        Catch ex As Exception
            ' An empty fpath turns off every later log line, because each write is guarded by
            ' fpath > "", which is true only for a non-empty path.
            fpath = ""
        End Try

        Dim ipinternalserver As String
        Dim ipserver As String

        Try
            ' These two server addresses are used later in step 4 to build the monitor service
            ' URL.
            ipinternalserver = RabInfo.GetIPInternalServer
            ipserver = RabInfo.GetIPServer()
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 0: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 0: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 1 passed" & ControlChars.NewLine)
            daDAQDBSFunctions.TracePath = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\traces")
            ' Tracing is turned on only when a file named debug.txt sits next to the executable.
            daDAQDBSFunctions.Trace = System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "debug.txt"))

        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 1a: " & ex.Message & ControlChars.NewLine)
        End Try

        Dim issFile As String = ""
        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 2 passed" & ControlChars.NewLine)
            RabInfo.ISSMsgShow = True
            ' The config file is placed in the parent of CommonAppDataPath, which drops that
            ' path's version segment. The marker files below use the same folder.
            issFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "config.dat")
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 1: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 1: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 3 passed" & ControlChars.NewLine)

            ' The module marker file is created only the first time, when config.dat is missing.
            If Not System.IO.File.Exists(issFile) Then Me.SetModulesConfig(issFile, "iss")
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 2: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 2: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 4 passed" & ControlChars.NewLine)

            ' pr_loading stays True until step 14. The mutexes and the e-mail queue are created
            ' here, before any later step or the timer can use them.
            Me.pr_loading = True
            '
            Me.pr_closing = False
            '
            Me.pr_emailsToSend = New Collection
            Me.pr_emailMutex = New Threading.Mutex
            Me.pr_runningMutex = New Threading.Mutex

            Me.pr_monitorDataModified = False
            Me.pr_lastSendMonitordata = Now()
            '
            Dim afile As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "reteinterna.txt")

            ' The presence of reteinterna.txt selects the internal server address for the monitor
            ' endpoint. Without it, the public server address is used.
            If System.IO.File.Exists(afile) Then
                Me.pr_monitorServiceUrl = "net.tcp://" & ipinternalserver & ":80/daCheckStabMonitorService"
            Else

                Me.pr_monitorServiceUrl = "net.tcp://" & ipserver & ":80/daCheckStabMonitorService"
            End If

            Me.pr_monitorEnabled = False

            afile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noassistance.txt")

            ' A noassistance.txt marker turns the monitor off. Otherwise it is on.
            If System.IO.File.Exists(afile) Then
                Me.pr_monitorEnabled = False
            Else
                Me.pr_monitorEnabled = True
            End If
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 3: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 3: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 5 passed" & ControlChars.NewLine)
            ' impostazione della lingua a livello macchina
            '
            Dim localeFile As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")

            ' Marker files are checked in a fixed order: French, German, Spanish, Portuguese,
            ' Italian, then English. The first file found wins. If none is found, the thread keeps
            ' the culture it started with.
            If System.IO.File.Exists(localeFile) Then
                ' imposta il francese
                Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("fr")
            Else
                localeFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")

                If System.IO.File.Exists(localeFile) Then
                    Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("de")
                Else
                    localeFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")

                    If System.IO.File.Exists(localeFile) Then
                        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("es")
                    Else
                        localeFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")

                        If System.IO.File.Exists(localeFile) Then
                            Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("pt")
                        Else
                            localeFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")

                            If System.IO.File.Exists(localeFile) Then
                                Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("it")
                            Else
                                localeFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")

                                If System.IO.File.Exists(localeFile) Then
                                    ' An empty culture name gives the invariant culture. Its
                                    ' two-letter code is "iv", so step 7 falls through to the
                                    ' English label.
                                    Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' Timer and link threads (and, under Mono, what they Invoke on this thread) take the default.
            System.Globalization.CultureInfo.DefaultThreadCurrentUICulture = Threading.Thread.CurrentThread.CurrentUICulture

        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 4: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 4: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 6 passed" & ControlChars.NewLine)
            '
            ' menu a comparsa con descression
            '
            Me.bProjects.ToolTipText = My.Resources.TT_Projects
            Me.bAddDevice.ToolTipText = My.Resources.TT_AddDevice
            Me.bArrange.ToolTipText = My.Resources.TT_ArrangeWindows
            Me.bSMTP.ToolTipText = My.Resources.TT_EmailConfiguration
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 5: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 5: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try
        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 7 passed" & ControlChars.NewLine)

            ' The label follows whatever culture ended up on the thread. Any language other than
            ' the five listed, including one inherited from the system, is shown as English.
            Dim ll As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

            Select Case ll
                Case "fr"
                    Me.ddbLingue.Text = "Francais"
                    Me.ddbLingue.Image = My.Resources.francaissmall
                Case "de"
                    Me.ddbLingue.Text = "Deutsch"
                    Me.ddbLingue.Image = My.Resources.deutschsmall
                Case "es"
                    Me.ddbLingue.Text = "Español"
                    Me.ddbLingue.Image = My.Resources.españolsmall
                Case "pt"
                    Me.ddbLingue.Text = "Portugues"
                    Me.ddbLingue.Image = My.Resources.portuguessmall
                Case "it"
                    Me.ddbLingue.Text = "Italiano"
                    Me.ddbLingue.Image = My.Resources.italianosmall
                Case Else
                    Me.ddbLingue.Text = "English"
                    Me.ddbLingue.Image = My.Resources.englishsmall
            End Select

        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 6: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 6: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try
        '
        Dim strdbpath As String = ""
        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 8 passed" & ControlChars.NewLine)
            ' An empty database path ends loading here. The later steps, including clearing
            ' pr_loading and starting timMain, do not run.
            strdbpath = SharedFunctions.GetDBPath()
            If strdbpath = "" Then
                Return
            End If
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 7: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 7: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try
        '
        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 9 passed" & ControlChars.NewLine)
            Me.pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions
            Dim writeError As Boolean = False
            ' writeError separates two failures. True shows the message about installing the
            ' database engine. False shows the resource message, with $path$ replaced by the
            ' database path. Either way, loading stops.
            If Not Me.pr_dbFunctions.IsWritableDB(strdbpath, "", "", "", "", writeError) Then
                If writeError Then
                    MsgBox("Attention! Install the AccessDatabaseEngine.", MsgBoxStyle.Critical, "ValdaVo")
                Else
                    MsgBox(Replace(My.Resources.MB_DBWriteError, "$path$", strdbpath), MsgBoxStyle.Critical, "ValdaVo")
                End If
                Return

            End If
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 8: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 8: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 10 passed" & ControlChars.NewLine)
            ' inserisce la gestione della temperatura
            '
            Me.prs_addTermometer()
            ' The shared-thermometer host opens only when its licence check lets it.
            Temp70Service.StartService(Application.StartupPath)
            ' The test button is added only when prf_isTestEnabled allows it. The thermometer is
            ' added before the temperature service starts.
            If Me.prf_isTestEnabled() Then Me.prs_addTestButton()


        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 9: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 9: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 11 passed" & ControlChars.NewLine)
            ' Hides the overflow menu entry that would let users add or remove bar buttons.
            Me.seMainBar.OverflowButton.AddRemoveButtonsMenuItem.Visibility = Telerik.WinControls.ElementVisibility.Collapsed
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 10: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 10: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 12 passed" & ControlChars.NewLine)
            '
            Me.Text = "ValdaVo " & Application.ProductVersion
            '
            ' inizializzazioni
            '
            Me.pr_devices = New daCollection
            ' pr_devices is limited to 50 fields and pr_devicesPos to 100.
            Me.pr_macDevices = New daCollection
            Me.pr_macSearched = New daCollection
            Me.pr_devicesPos = New daCollection
            '
            Me.pr_devices.MaxFields = 50
            Me.pr_devicesPos.MaxFields = 100
            '
            If RabInfo.IsModuleEnabled("magic") Then Me.pr_dbFunctions.AreaEnabled = False
            '
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 11a: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 11a: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

        Dim dt As DataTable
        Dim x As DataRow
        '
        Dim iconTop, iconLeft As Decimal

        Dim defname As String
        Try
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 13 passed" & ControlChars.NewLine)
            '
            ' aggiunta dei devices dal DB
            '
            If Me.pr_dbFunctions.OpenDB(strdbpath, "", "", "", "") Then
                ' Each device row is turned into a bar icon through prs_addDevice.
                dt = Me.pr_dbFunctions.GetDevicesDT()
                For Each x In dt.Rows

                    ' A NULL Top or Left is passed as -1, so prs_addDevice receives a value even
                    ' for rows with no stored position.
                    If Not IsDBNull(x("Top")) Then
                        iconTop = x("Top")
                    Else
                        iconTop = -1
                    End If

                    If Not IsDBNull(x("Left")) Then
                        iconLeft = x("Left")
                    Else
                        iconLeft = -1
                    End If

                    ' A row with an Address takes precedence over its Port. Its MAC, when present,
                    ' is passed as the third argument. A missing Name is passed as an empty
                    ' string.
                    If Not x.IsNull("Address") Then
                        defname = ""
                        If Not x.IsNull("MAC") Then defname = x("MAC")

                        If x.IsNull("Name") Then
                            ' default
                            Me.prs_addDevice(x("Address"), "", defname, iconTop, iconLeft)
                        Else
                            '
                            Me.prs_addDevice(x("Address"), x("Name"), defname, iconTop, iconLeft)
                            '
                        End If
                    ElseIf Not x.IsNull("Port") Then
                        ' Port-based rows get an empty third argument. Rows with neither Address
                        ' nor Port are skipped.
                        If x.IsNull("Name") Then
                            Me.prs_addDevice(x("Port"), "", "", iconTop, iconLeft)
                        Else

                            Me.prs_addDevice(x("Port"), x("Name"), "", iconTop, iconLeft)
                        End If

                    End If


                Next
                ' The database is closed only when the loop finishes without an exception.
                Me.pr_dbFunctions.CloseDB()
            End If
        Catch ex As Exception
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 11: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 11: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try
        '
        Try
            ' pr_loading is cleared before prs_checkStartUps runs. pr_timerCount is set to 1
            ' before timMain starts.
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Step 14 passed" & ControlChars.NewLine)
            ' caricamento terminato
            '
            Me.pr_loading = False
            '
            ' compila il menu degli sviluppi
            '
            Me.prs_checkStartUps()
            '
            Me.pr_timerCount = 1
            Me.timMain.Start()
            '
            Dim nf As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt")
            ' A noshowinfo.txt marker stops the info window from opening on start. Otherwise
            ' ShowOnStart is set and bInfo is clicked to open it right away.
            If IO.File.Exists(nf) Then
                My.Forms.RabInfo.ShowOnStart = False
            Else
                My.Forms.RabInfo.ShowOnStart = True
                Me.bInfo.PerformClick()
            End If

            ' The "Started" line is written only if this last step completes without an exception.
            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Started" & ControlChars.NewLine)

        Catch ex As Exception

            If fpath > "" Then System.IO.File.AppendAllText(fpath, "Configuration error 12: " & ex.Message & ControlChars.NewLine)
            MsgBox("Configuration error 12: " & ex.Message, MsgBoxStyle.Critical, "Exception")
        End Try

    End Sub

End Class
