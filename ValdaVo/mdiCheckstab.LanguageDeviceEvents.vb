' Handles the main MDI form's events for choosing the interface language, tracking monitored
' devices as they switch on and off, queuing outgoing emails and exporting certificates as PDF.
' The chosen language is stored as an empty marker file in the parent folder of the application's
' common data path, and it takes effect only after a restart. Device on/off callbacks change the
' matching command-bar icon. Under pr_runningMutex they also add or remove the device's entries in
' pr_runningDevices and pr_runningDevicesData, both keyed by IP, and set pr_monitorDataModified.
' Emails are appended to pr_emailsToSend under pr_emailMutex, and the start-up helpers turn a
' stored start time into minutes and countdown text.
Imports DA.Services.Interfaces
Imports DA.Devices.Interfaces
Imports DA.Programs.Interfaces
Imports DA.Communications.Interfaces
Imports DA.Projects.Interfaces
Imports DA.Classes
Imports DAControls
Imports DAControls.DACommon.Utilities
Imports CheckStab.CheckStabMonitor.Interfaces
Imports DA.OS
Imports System.IO
Imports System.Threading
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Net.Mail
Imports System.Management
Imports System.Data.SqlClient
Imports Telerik.WinControls

Partial Public Class mdiCheckstab
    Inherits System.Windows.Forms.Form

    'Gestione spostamenti pannelli in monitoring
    'Invio email
    'Monitoraggi in corso


    Private Sub bSMTP_Click(sender As System.Object, e As System.EventArgs) Handles bSMTP.Click

        ' RfSMTP is shown modally, so the handler returns only after the dialog has closed.
        Dim mySMTPConst As New RfSMTP

        If mySMTPConst.ShowDialog() = Windows.Forms.DialogResult.Cancel Then

        Else

        End If
    End Sub

    ''' <summary>
    ''' Makes German the selected language by deleting another language's marker file and creating
    ''' deutsch.txt. The else-if chain stops at the first marker it finds, so a single click deletes
    ''' at most one other marker file.
    ''' </summary>
    Private Sub rmbiDeutsch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiDeutsch.Click

        ' While pr_loading is true, the click changes nothing on disk or in the drop-down.
        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        ' CommonAppDataPath ends in a version folder; GetDirectoryName strips that folder, so the
        ' marker sits in the product folder shared by all versions.
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        ' File.Create makes a zero-length file, or truncates an existing one. Close releases the
        ' handle at once so that a later language switch can delete the file.
        IO.File.Create(DeleteFilePath).Close()

        ' The drop-down caption and flag change at once, but the text of the rest of the interface
        ' is not reloaded here.
        ddbLingue.Text = "Deutsch"
        ddbLingue.Image = My.Resources.deutschsmall

        ' The marker is read only when the application starts, so the user is asked to restart.
        MsgBox("Reload the application, please!", vbInformation)

    End Sub

    ''' <summary>
    ''' Same steps as the German handler, with english.txt as the new marker. Markers are checked in
    ''' the order deutsch, español, francais, portugues, italiano.
    ''' </summary>
    Private Sub rmbiEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiEnglish.Click

        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
        IO.File.Create(DeleteFilePath).Close()

        ddbLingue.Text = "English"
        ddbLingue.Image = My.Resources.englishsmall

        MsgBox("Reload the application, please!", vbInformation)

    End Sub

    ''' <summary>
    ''' Same steps as the German handler, with italiano.txt as the new marker. The restart message
    ''' is in Italian.
    ''' </summary>
    Private Sub rmbiItaliano_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiItaliano.Click


        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        'delete other text files if any
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
        IO.File.Create(DeleteFilePath).Close()

        ddbLingue.Text = "Italiano"
        ddbLingue.Image = My.Resources.italianosmall

        MsgBox("Ricarica l'applicazione, per favore!", vbInformation)

    End Sub

    ''' <summary>
    ''' Same steps as the German handler, with portugues.txt as the new marker.
    ''' </summary>
    Private Sub rmbiPortugues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiPortugues.Click


        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        'delete other text files if any
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
        IO.File.Create(DeleteFilePath).Close()

        ddbLingue.Text = "Portugues"
        ddbLingue.Image = My.Resources.portuguessmall

        MsgBox("Reload the application, please!", vbInformation)

    End Sub

    ''' <summary>
    ''' Same steps as the German handler, with español.txt as the new marker. Its check order puts
    ''' francais before portugues, and the restart message is in Spanish.
    ''' </summary>
    Private Sub rmbiEspanol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiEspanol.Click

        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        'delete other text files if any
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
        IO.File.Create(DeleteFilePath).Close()

        ddbLingue.Text = "Espanol"
        ddbLingue.Image = My.Resources.españolsmall

        MsgBox("Ejecute de nuevo la aplicaciòn, por favor!", vbInformation)

    End Sub

    ''' <summary>
    ''' Same steps as the German handler, with francais.txt as the new marker.
    ''' </summary>
    Private Sub rmbiFrancais_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmbiFrancais.Click

        If pr_loading Then
            'don't do anything
            Exit Sub
        End If

        'delete other text files if any
        Dim DeleteFilePath As String

        'delete other text files if any
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "deutsch.txt")
        If IO.File.Exists(DeleteFilePath) Then
            IO.File.Delete(DeleteFilePath)
        Else
            DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "español.txt")
            If IO.File.Exists(DeleteFilePath) Then
                IO.File.Delete(DeleteFilePath)
            Else
                DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "portugues.txt")
                If IO.File.Exists(DeleteFilePath) Then
                    IO.File.Delete(DeleteFilePath)
                Else
                    DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "english.txt")
                    If IO.File.Exists(DeleteFilePath) Then
                        IO.File.Delete(DeleteFilePath)
                    Else
                        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "italiano.txt")
                        If IO.File.Exists(DeleteFilePath) Then
                            IO.File.Delete(DeleteFilePath)
                        Else
                        End If
                    End If
                End If
            End If
        End If

        'create language file
        DeleteFilePath = IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "francais.txt")
        IO.File.Create(DeleteFilePath).Close()

        ddbLingue.Text = "Francais"
        ddbLingue.Image = My.Resources.francaissmall

        MsgBox("Reload the application, please!", vbInformation)

    End Sub

    ''' <summary>
    ''' Stores a panel's position as two fields named after the device, e.g. device "P1" at top 40,
    ''' left 120 sets "P1TOP"=40 and "P1LEFT"=120.
    ''' </summary>
    Protected Sub Device_Move(ByVal pDeviceName As String, ByVal pTop As Decimal, ByVal pLeft As Decimal)
        pr_devicesPos.SetFieldValue(pDeviceName & "TOP", pTop)
        pr_devicesPos.SetFieldValue(pDeviceName & "LEFT", pLeft)
    End Sub

    ''' <summary>
    ''' Called when a device reports it is on. It switches the device's bar icon to MACCHINA_ON,
    ''' then creates or refreshes the device's monitoring record and data record, both keyed by IP.
    ''' </summary>
    Protected Sub Device_OnON(ByVal pDeviceIp As String, pDeviceSerial As String, pDeviceModel As String, pDeviceTitle As String _
                      , ByVal pDeviceData As DA.Services.Interfaces.daDeviceData)

        Dim ok As Boolean = False
        Dim barName As String
        ' pr_devices maps a device IP to the name of its command-bar item; an unknown IP leaves
        ' barName empty, and the icon search is skipped.
        If pr_devices.IsField(pDeviceIp) Then barName = pr_devices.GetFieldValue(pDeviceIp) Else barName = ""
        If barName > "" Then
            ' Visible items are searched first; the first item whose Name matches gets the icon.
            For Each itm As Telerik.WinControls.UI.RadCommandBarBaseItem In seMainBar.Items
                If itm.Name = barName Then
                    ok = True
                    itm.Image = My.Resources.MACCHINA_ON
                    Exit For
                End If
            Next
            ' Items pushed into the overflow menu are not in Items, so they are searched only when
            ' no visible item matched and the bar has overflowed.
            If Not ok AndAlso seMainBar.HasOverflowedItems Then
                For Each itm As Telerik.WinControls.UI.RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                    If itm.Name = barName Then
                        ok = True
                        itm.Image = My.Resources.MACCHINA_ON
                        Exit For
                    End If
                Next
            End If
        End If

        Dim mdata As DA.Services.Interfaces.daMonitorData

        'Aggiornamento struttura per monitoraggio
        Dim ddata As DA.Services.Interfaces.daDeviceData

        ' Both dictionaries and the modified flag are shared with other threads; the lock is held
        ' while the records are updated.
        pr_runningMutex.WaitOne()
        pr_monitorDataModified = True
        Try
            ' An existing record is reused, so repeated ON events for one IP update a single entry
            ' instead of adding duplicates.
            If pr_runningDevices.ContainsKey(pDeviceIp) Then
                mdata = pr_runningDevices(pDeviceIp)
            Else
                mdata = New DA.Services.Interfaces.daMonitorData
                pr_runningDevices.Add(pDeviceIp, mdata)
            End If

            mdata.DeviceTitle = pDeviceTitle
            mdata.DeviceIP = pDeviceIp
            mdata.DeviceModel = pDeviceModel
            mdata.DeviceSerial = pDeviceSerial

            ' swFailure keeps the result of the icon search: it is cleared when the bar item was
            ' found and holds a message when it was not.
            If ok Then
                mdata.swFailure = ""
            Else
                mdata.swFailure = "Pannello acceso non trovato sulla barra"
            End If

            'aggiornamento struttura per controllo macchine accese
            If pr_runningDevicesData.ContainsKey(pDeviceIp) Then
                ddata = pr_runningDevicesData(pDeviceIp)
            Else
                ddata = New DA.Services.Interfaces.daDeviceData
                pr_runningDevicesData.Add(pDeviceIp, ddata)
            End If

            ' Fields are copied one by one into the stored record, so the stored record is a
            ' separate object from the caller's pDeviceData.
            ddata.DeviceSerial = pDeviceSerial
            ddata.DeviceMCLCount = pDeviceData.DeviceMCLCount
            ddata.DeviceMCOCount = pDeviceData.DeviceMCOCount
            ddata.DeviceSATCount = pDeviceData.DeviceSATCount
            ddata.ProbeSerial = pDeviceData.ProbeSerial
            ddata.ProbeCalibrationDate = pDeviceData.ProbeCalibrationDate
            ddata.ProbeCalibrationEnd = pDeviceData.ProbeCalibrationEnd
            ddata.ProbeDate = pDeviceData.ProbeDate
            ddata.ProbeMCLCount = pDeviceData.ProbeMCLCount
            ddata.ProbeMCOCount = pDeviceData.ProbeMCOCount
            ddata.ProbeSATCount = pDeviceData.ProbeSATCount
            ddata.ProbeLife = pDeviceData.ProbeLife
            ddata.ProbeCalibrationValidity = pDeviceData.ProbeCalibrationValidity

        Catch ex As Exception

        End Try

        ' The Catch takes every Exception, so execution always reaches this release and the mutex
        ' is never left held by this method.
        pr_runningMutex.ReleaseMutex()

    End Sub

    Protected Sub Device_OnTestData(pDeviceIp As String, pDataType As String, pData As Object)
        ' Test data opens the online graph window, again if it was closed, and goes into it.
        If pr_devicesOnlineGraphics Is Nothing OrElse pr_devicesOnlineGraphics.IsDisposed Then
            pr_devicesOnlineGraphics = New rfDeviceGraphicsOnline
            pr_devicesOnlineGraphics.Show()
        End If
        ' Only "DATA" payloads go to the graph; any other type only makes sure the window exists.
        If pDataType = "DATA" Then pr_devicesOnlineGraphics.AddNewData(pDeviceIp, pData)
    End Sub

    ''' <summary>
    ''' Builds an EmailToSend record from the arguments and queues it; nothing is sent here.
    ''' </summary>
    Protected Sub Device_OnEmail(ByRef pSourcePanel As Object, pSubject As String, pBody As String, pAttachFiles() As String _
                               , pFromEmail As String, pFromDisplay As String, pToEmail As String, pToDisplay As String _
                               , pSmtpServer As String, pSmtpLogin As String, pSmtpPwd As String, pSmtpPort As String, pSmtpSSL As Boolean _
                               , pNotify As Boolean)

        Dim myRec As EmailToSend
        Dim ok As Boolean
        Dim i As Integer

        myRec = New EmailToSend
        myRec.SourcePanel = pSourcePanel
        myRec.Subject = pSubject
        myRec.Body = pBody
        ' With no attachments, the array still gets one empty entry, so AttachFiles is never
        ' Nothing.
        If pAttachFiles Is Nothing Then
            ReDim myRec.AttachFiles(0)
            myRec.AttachFiles(0) = ""
        Else
            ' Attachment paths are copied into a new array sized to the input, e.g. 3 paths give
            ' indexes 0 to 2.
            ReDim myRec.AttachFiles(pAttachFiles.Length - 1)
            For i = 0 To pAttachFiles.Length - 1
                myRec.AttachFiles(i) = pAttachFiles(i)
            Next
        End If
        myRec.FromEmail = pFromEmail
        myRec.FromDisplay = pFromDisplay
        myRec.ToEmail = pToEmail
        myRec.ToDisplay = pToDisplay
        myRec.SmtpServer = pSmtpServer
        myRec.SmtpLogin = pSmtpLogin
        myRec.SmtpPwd = pSmtpPwd
        myRec.SmtpPort = pSmtpPort
        myRec.SmtpSSL = pSmtpSSL
        myRec.Notify = pNotify

        ' The wait lasts until the mutex is obtained, so the record is added to pr_emailsToSend
        ' only while this thread owns the mutex.
        ok = pr_emailMutex.WaitOne()

        pr_emailsToSend.Add(myRec)

        If ok Then pr_emailMutex.ReleaseMutex()


    End Sub

    ''' <summary>
    ''' Reverse of Device_OnON: sets the bar icon to MACCHINA_OFF and drops both records for the IP.
    ''' </summary>
    Protected Sub Device_OnOFF(ByVal pDeviceIp As String)

        Dim ok As Boolean = False
        Dim barName As String
        If pr_devices.IsField(pDeviceIp) Then barName = pr_devices.GetFieldValue(pDeviceIp) Else barName = ""
        ' Same lookup as in Device_OnON: visible items first, then the overflow menu if nothing
        ' matched.
        If barName > "" Then
            ok = False
            For Each itm As Telerik.WinControls.UI.RadCommandBarBaseItem In seMainBar.Items
                If itm.Name = barName Then
                    ok = True
                    itm.Image = My.Resources.MACCHINA_OFF
                    Exit For
                End If
            Next
            If Not ok AndAlso seMainBar.HasOverflowedItems Then
                For Each itm As Telerik.WinControls.UI.RadCommandBarBaseItem In seMainBar.OverflowButton.ItemsLayout.Children
                    If itm.Name = barName Then
                        ok = True
                        itm.Image = My.Resources.MACCHINA_OFF
                        Exit For
                    End If
                Next
            End If
        End If

        ' Taken after the icon update, so only the dictionary removals run under the lock.
        pr_runningMutex.WaitOne()

        Try
            ' pr_monitorDataModified is set only when a monitoring record was actually removed; an
            ' OFF event for an unknown IP leaves it unchanged.
            If pr_runningDevices.ContainsKey(pDeviceIp) Then
                pr_monitorDataModified = True
                pr_runningDevices.Remove(pDeviceIp)
            End If
            If pr_runningDevicesData.ContainsKey(pDeviceIp) Then
                pr_runningDevicesData.Remove(pDeviceIp)
            End If
        Catch ex As Exception

        End Try

        pr_runningMutex.ReleaseMutex()

    End Sub

    ''' <summary>
    ''' Shows the projects form and routes its OnEmail events into the same queue as the device
    ''' emails.
    ''' </summary>
    Private Sub bProjects_Click(sender As System.Object, e As System.EventArgs) Handles bProjects.Click

        Me.Cursor = Cursors.WaitCursor

        ' The handler is attached only while the form has no window handle yet, which keeps
        ' repeated clicks on an already shown form from adding it again.
        If Not rfProjects.IsHandleCreated Then
            AddHandler rfProjects.OnEmail, AddressOf Device_OnEmail
        End If
        rfProjects.Show()
        rfProjects.Activate()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns minutes since midnight on a 24-hour clock, e.g. 14:35 gives 14*60+35 = 875.
    ''' </summary>
    Private Function prf_getDayMinutes(pTime As Date) As Integer

        Return CInt(Format(pTime, "HH")) * 60 + CInt(Format(pTime, "mm"))

    End Function

    ''' <summary>
    ''' Decides whether monitoring should start now, based on the start-up time that pDBFunc
    ''' returns. It returns True only on the same day with the start inside [pStartMin, pStartMax].
    ''' Otherwise it may set poutMinutes to a minute offset.
    ''' </summary>
    Private Function prf_checkStartUp(ByRef pDBFunc As TeltaVan.Devices.Data.daDAQDBSFunctions _
                                 , pAddress As String, pPort As String, pName As String, pMAC As String _
                                 , pCheckDay As String _
                                 , pDay As Short, pNextDay As Short _
                                 , pStartMin As Integer, pStartMax As Integer _
                                 , ByRef poutMinutes As Integer, ByRef poutStartMinutes As Integer) As Boolean

        Dim startTime As Date
        Dim startMinutes As Integer
        Dim retVal As Boolean = False

        ' -1 signals to the caller that no start time was found.
        poutStartMinutes = -1

        startTime = pDBFunc.GetStartUpTime(pAddress, pPort, pName, pMAC, pCheckDay)

        ' A value equal to Date.MinValue counts as no start time; the outputs then stay as set
        ' above, and the result is False.
        If IsDate(startTime) AndAlso startTime > Date.MinValue Then

            startMinutes = prf_getDayMinutes(startTime)
            poutStartMinutes = startMinutes

            ' pDay and pNextDay are day numbers; equal values mean the start is checked against
            ' the window on the same day.
            If pNextDay = pDay Then

                ' Bounds are inclusive, e.g. window 480–600 with a start at 600 (10:00) returns
                ' True.
                If startMinutes >= pStartMin AndAlso startMinutes <= pStartMax Then
                    'MONITOR IMMEDIATO
                    retVal = True
                Else
                    ' A start before the window leaves poutMinutes as the caller passed it.
                    If startMinutes < pStartMin Then
                        'lasciamo invariati i minuti mancanti
                    Else
                        ' A start after the window gives minutes past its end, e.g. start 630 and
                        ' max 600 give 30.
                        poutMinutes = startMinutes - pStartMax
                    End If
                End If

            Else

                ' Minutes from the window end on pDay to the start on pNextDay, e.g. pDay 1,
                ' pNextDay 2, max 600, start 480: 1*1440-600+480 = 1320.
                poutMinutes = (pNextDay - pDay) * 24 * 60 - pStartMax + startMinutes

            End If

        End If

        Return retVal

    End Function

    ''' <summary>
    ''' Formats a minute count as "d HH:mm", or as "HH:mm" when it is under one day.
    ''' </summary>
    Private Function prf_getCountDown(pMinutes As Integer, pNextDay As Short, pStartMinutes As Integer) As String

        Dim d As Integer
        Dim h As Integer
        Dim m As Integer

        ' Integer division splits the count, e.g. 1590 gives d=1, h=(1590-1440)\60=2, m=30, shown
        ' as "1 02:30"; 150 gives "02:30".
        d = pMinutes \ (24 * 60)
        h = (pMinutes - d * 24 * 60) \ 60
        m = pMinutes Mod 60

        If d > 0 Then
            Return d & " " & Format(h, "00") & ":" & Format(m, "00")
        Else
            Return Format(h, "00") & ":" & Format(m, "00")
        End If

    End Function

    ''' <summary>
    ''' Renders certificate report repCertTemp to PDF, writes it to the export folder and returns
    ''' the full path. The bare file name is returned through poutFileName.
    ''' </summary>
    Public Shared Function CertificationExport(pCertNumber As String, ByRef pUserPwd As String, ByRef poutFileName As String) As String

        Dim isInstance As Telerik.Reporting.InstanceReportSource
        Dim myReport As Telerik.Reporting.Report
        Dim myFile As FileStream
        Dim myPath As String
        Dim rpProc As Telerik.Reporting.Processing.ReportProcessor
        Dim bytes As Byte()

        isInstance = New Telerik.Reporting.InstanceReportSource()

        ' The report receives the certificate number and user password as report parameters named
        ' CertNumber and UserPwd.
        myReport = New repCertTemp

        isInstance.ReportDocument = myReport

        isInstance.Parameters.Add(New Telerik.Reporting.Parameter("CertNumber", pCertNumber))
        isInstance.Parameters.Add(New Telerik.Reporting.Parameter("UserPwd", pUserPwd))

        ' The export folder is created if it is missing, so the FileStream below can open a file
        ' in it.
        myPath = RabInfo.GetExportPath
        If Not Directory.Exists(myPath) Then Directory.CreateDirectory(myPath)

        ' The page settings come from the default printer. If reading them throws, the error is
        ' ignored and rendering goes on with the report's own page settings.
        Try
            Dim printerSettings As New Printing.PrinterSettings
            myReport.PageSettings = New Telerik.Reporting.Drawing.PageSettings(printerSettings.DefaultPageSettings, printerSettings)
        Catch ex As Exception

        End Try

        rpProc = New Telerik.Reporting.Processing.ReportProcessor
        ' RenderReport with format "PDF" returns the whole document in memory as a byte array.
        bytes = rpProc.RenderReport("PDF", isInstance, Nothing).DocumentBytes

        ' e.g. certificate "123" gives "Certification_N_123.pdf".
        poutFileName = "Certification_N_" & pCertNumber & ".pdf"

        myPath = myPath & "\" & poutFileName

        ' FileMode.Create overwrites an earlier export of the same certificate number.
        myFile = New FileStream(myPath, FileMode.Create)
        myFile.Write(bytes, 0, bytes.Length)
        myFile.Flush()
        myFile.Close()

        ' The caller gets the full path here and the bare file name in poutFileName.
        Return myPath

    End Function


End Class
