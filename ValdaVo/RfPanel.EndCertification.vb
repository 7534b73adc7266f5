' These routines belong to the main panel form. The first finishes a temperature certification: it
' exports the certificate PDF, copies it and its supporting files to the local drive and to a
' service folder, records it in the database, and uploads the files in a fixed order. The upload
' order is tracked by marker lines in a per-license `.lic` manifest. The second routine refreshes
' the probe calibration label and the cell-life bar from device parameters, the third clears those
' calibration parameters, and the last reloads a stored analysis into the device and sends it the
' commands to resume the run. All of them read and write parameters through the shared
' `pr_daqDevice`, and they report progress through the shared `daqAlertMessage` dialog.
Option Strict Off

Imports System.Data.SqlClient
Imports System.IO
Imports DA.Controllers.Controls.Rab

Imports DA.Translator
Imports DA.Charts
Imports DA.Devices
Imports DA.Forms
Imports DA.Charts.Studio
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Services.Clients.Helpers
Imports TeltaVan.Services.Interfaces
Imports TeltaVan.Windows.Forms
Imports TeltaVan.Interfaces
Imports TeltaVan.Data
Imports DA.Data
Imports DA.Abilities.Security.Interfaces
Imports DA.Log
Imports TeltaVan.Exceptions
Imports TeltaVan.Devices.Enums
Imports TeltaVan.Services.Clients
Imports TeltaVan.Security
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports TeltaVan.ServiceModel
Imports DA.Security.Common.Cryptography
Imports TeltaVan.Windows.Forms.Grid
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Docking
Imports TeltaVan.Devices

Imports System.Threading.Thread
Imports DA.Test.Benchmark
Imports DA.Devices.Controllers
Imports DA.CheckStab.Devices
Imports DA.CheckStab.Devices.Controllers
Imports DA.CheckStab.Devices.Data
Imports DevExpress.XtraEditors

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet

Imports System.Management

Imports Telerik.WinControls.UI
Imports System.Deployment.Application
Imports TeltaVan.Services.Clients.Rab
Imports DA.Charts.Studio.Rab
Imports TeltaVan
Imports System.Runtime.Serialization.Formatters.Binary
Imports TeltaVan.Enums
Imports DA.Data.Rab
Imports DA.Windows.Forms

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs in this order: export, then local and service copies, then the database save, then the
    ''' service manifest, then the uploads, then the final message. Any exception from the export,
    ''' the local copies or the database save is caught by the outer handler, which replaces the
    ''' success message with a saving-error message. Failures in the service-folder blocks are
    ''' caught locally, so the local save still completes.
    ''' </summary>
    Private Sub prs_endTemperatureCertification(ByVal pDBPath As String, ByVal pISOKeyFolder As String)
        ' A wait-only message with no action is shown first, so the user sees progress while the
        ' export and the file copies run.
        daqAlertMessage.AlertEnabled = True
        daqAlertMessage.YesNo = False
        daqAlertMessage.OnlyWait = True
        daqAlertMessage.Message = "Saving certification"
        daqAlertMessage.Action = ""
        Call Me.prs_showDialog(daqAlertMessage)

        Dim licPath As String
        licPath = ""
        Dim licSentOk As Boolean = False
        Dim filePDFName As String = ""
        Try
            ' Returns the full path of the exported PDF. `filePDFName` starts empty, and after
            ' this call every copy below uses it as the bare file name.
            Dim pdfFile As String = mdiCheckstab.CertificationExport(pr_dataTempCalUpdate(0), pr_adminUser.Password, filePDFName)

            Dim mainServicePath As String
            Dim clientLicPath As String
            Try
                ' `licPath` is passed in empty. The `newcert.dat` append below uses it as it
                ' stands after this call. An empty result means there is no service folder, and
                ' the PDF location falls back to the certification drive.
                clientLicPath = GetServicePath(licPath)
                mainServicePath = clientLicPath

                ' Comparing with "" is true for any non-empty string, so this branch runs only
                ' when a service path was found.
                If clientLicPath > "" Then
                    clientLicPath += "\" + filePDFName
                    System.IO.File.Copy(pdfFile, clientLicPath, True)

                    ' A negative license id is local-only. The loop steps it down until no
                    ' `<id>.lic` exists in the service folder, or in its CertData subfolder when
                    ' present. For example, if -1.lic and -2.lic already exist, an id of -1
                    ' becomes -3.
                    If pr_tempLicenseId < 0 Then
                        If System.IO.Directory.Exists(mainServicePath & "\CertData") Then mainServicePath += "\CertData"
                        While System.IO.File.Exists(mainServicePath & "\" & pr_tempLicenseId & ".lic")
                            pr_tempLicenseId -= 1
                        End While
                    End If

                    ' Each certification adds two lines to `newcert.dat`: the customer, then the
                    ' license id that was just chosen.
                    System.IO.File.AppendAllText(licPath & "\newcert.dat", pr_dataTempCalCustomer & vbNewLine)
                    System.IO.File.AppendAllText(licPath & "\newcert.dat", pr_tempLicenseId & vbNewLine)
                Else
                    clientLicPath = pr_dataTempCalDrive & filePDFName
                End If
            Catch ex As Exception
                ' Any failure while copying to the service folder only redirects `clientLicPath`
                ' to the local drive. That path is what the final message asks the user to send.
                clientLicPath = pr_dataTempCalDrive & filePDFName
            End Try

            ' The local copy of the PDF is always written, overwriting any earlier file. Later
            ' steps and the uploads read this copy.
            System.IO.File.Copy(pdfFile, pr_dataTempCalDrive & filePDFName, True)

            ' The primary certificate is copied under one fixed name, so each certification
            ' overwrites the previous one.
            System.IO.File.Copy(pr_primaryCertificationFile, pr_dataTempCalDrive & "termometercertification.pdf", True)

            ' If the database cannot be opened, the save is skipped silently and the remaining
            ' steps still run.
            If pr_dbFunc.OpenDB(pDBPath, "", "", "", "") Then
                pr_dbFunc.SaveTemperatureCertification(pr_dataTempCalUpdate(0), pr_primaryCertificationFile, pr_dataTempCalAttached(0), pdfFile)
                pr_dbFunc.CloseDB()
            End If

            ' The certdata file is keyed by the first update value. It is appended, not
            ' overwritten, so repeating the certification for the same key adds more lines.
            System.IO.File.AppendAllText(pr_dataTempCalDrive & pISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAttached(1) & vbCrLf)
            System.IO.File.AppendAllText(pr_dataTempCalDrive & pISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pdfFile & vbCrLf)

            Try
                ' The service path is looked up again because `mainServicePath` may have been
                ' changed to its CertData subfolder above, or left unassigned if the lookup
                ' failed.
                mainServicePath = GetServicePath(licPath)
                If mainServicePath > "" Then
                    If System.IO.Directory.Exists(mainServicePath & "\CertData") Then mainServicePath += "\CertData"
                    ' The info file holds three lines: the device serial, the certification key,
                    ' and today's date in year-month-day form.
                    System.IO.File.AppendAllText(mainServicePath & "\info_" & pr_tempLicenseId & ".dat", pr_daqDevice.GetParameter("SERIAL", False) + vbCrLf)
                    System.IO.File.AppendAllText(mainServicePath & "\info_" & pr_tempLicenseId & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                    System.IO.File.AppendAllText(mainServicePath & "\info_" & pr_tempLicenseId & ".dat", Format(Today, "yyyy-MM-dd") & vbCrLf)

                    System.IO.File.Copy(pr_dataTempCalDrive & pISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", mainServicePath & "\certdata_" & pr_dataTempCalUpdate(0) & ".dat", True)
                    ' These two copies pass no overwrite flag, so they throw if the target already
                    ' exists. The catch then clears `mainServicePath`, and no "sent" markers are
                    ' written later.
                    System.IO.File.Copy(pr_primaryCertificationFile, mainServicePath & "\primarycert_" & pr_tempLicenseId & ".pdf")
                    System.IO.File.Copy(pr_dataTempCalAttached(0), mainServicePath & "\liquidcert_" & pr_tempLicenseId & ".pdf")

                    ' The `.lic` manifest lists the four files of this certification. The upload
                    ' steps below append one marker line per file that was sent.
                    System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", filePDFName & vbCrLf)
                    System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "certdata_" & pr_dataTempCalUpdate(0) & ".dat" & vbCrLf)
                    System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "primarycert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                    System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "liquidcert_" & pr_tempLicenseId & ".pdf" & vbCrLf)
                End If
            Catch ex As Exception
                ' An empty `mainServicePath` is the flag that stops all later manifest writes.
                mainServicePath = ""
            End Try

            ' Only positive license ids are uploaded. For zero or negative ids `licSentOk` stays
            ' False, so the user always gets the manual-send message.
            If pr_tempLicenseId > 0 Then
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = True
                daqAlertMessage.SendingEmail = True
                daqAlertMessage.Message = "Sending certification to ElviZo server"
                daqAlertMessage.Action = ""
                Call Me.prs_showDialog(daqAlertMessage)

                licSentOk = True

                ' The four uploads form a chain: once one fails, `licSentOk` is False and the
                ' `OrElse` short-circuit skips every later send. Manifest markers therefore record
                ' how far the chain got, in order: cersent, datsent, prysent, liqsent.
                If Not licSentOk OrElse Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certpdf", pr_dataTempCalDrive & filePDFName) Then licSentOk = False
                If mainServicePath > "" AndAlso licSentOk Then
                    ' Marker write errors are ignored, so a lost marker never fails the upload
                    ' chain.
                    Try
                        System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "cersent" & vbCrLf)
                    Catch ex As Exception
                    End Try
                End If

                If licSentOk Then
                    ' Sends the same certdata file that was built under `pISOKeyFolder` on the
                    ' local drive, not the copy in the service folder.
                    If Not RabInfo.SendLicenseFile(pr_tempLicenseId, "certdata", (pr_dataTempCalDrive & pISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")) Then licSentOk = False
                    If mainServicePath > "" AndAlso licSentOk Then
                        Try
                            System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "datsent" & vbCrLf)
                        Catch ex As Exception
                        End Try
                    End If
                End If

                ' The primary certificate is sent from its original path, not from the renamed
                ' copy on the drive.
                If Not licSentOk OrElse Not RabInfo.SendLicenseFile(pr_tempLicenseId, "temp70pdf", pr_primaryCertificationFile) Then licSentOk = False
                If mainServicePath > "" AndAlso licSentOk Then
                    Try
                        System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "prysent" & vbCrLf)
                    Catch ex As Exception
                    End Try
                End If

                If Not licSentOk OrElse Not RabInfo.SendLicenseFile(pr_tempLicenseId, "liquidpdf", pr_dataTempCalAttached(0)) Then licSentOk = False
                If mainServicePath > "" AndAlso licSentOk Then
                    Try
                        System.IO.File.AppendAllText(mainServicePath & "\" & pr_tempLicenseId & ".lic", "liqsent" & vbCrLf)
                    Catch ex As Exception
                    End Try
                End If

                ' The license status changes only after all four files have been sent
                ' successfully.
                If licSentOk Then
                    RabInfo.ChangeLicenseStatus(pr_tempLicenseId, "Completato")
                End If
            End If
            ' Records the local PDF path whatever the upload outcome was, so other code on this
            ' form can find the file.
            pr_dataTempCalCertFile = pr_dataTempCalDrive & filePDFName

            If licSentOk Then
                daqAlertMessage.SendingEmail = False
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = "Certification PDF saved: " + pr_dataTempCalDrive & filePDFName
                daqAlertMessage.Action = "CERTCALOK"
                Me.prs_showDialog(daqAlertMessage)
            Else
                daqAlertMessage.SendingEmail = False
                daqAlertMessage.AlertEnabled = True
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                ' `clientLicPath` is either the service-folder copy or the local copy, depending
                ' on whether the service copy succeeded.
                daqAlertMessage.Message = "Certification PDF saved: " + pr_dataTempCalDrive & filePDFName + vbCrLf + " Please, send " + clientLicPath + " to info@vendor.example."
                daqAlertMessage.Action = "CERTCALOK"
                Me.prs_showDialog(daqAlertMessage)

            End If

        Catch ex As Exception
            daqAlertMessage.SendingEmail = False
            daqAlertMessage.AlertEnabled = True
            daqAlertMessage.YesNo = False
            daqAlertMessage.OnlyWait = False
            ' This message is reached only through the outer catch, so it reports whichever
            ' exception stopped the export, the local copies or the database save.
            daqAlertMessage.Message = "Saving error: " + ex.Message + vbCrLf + " Please, send the hidden file c:\programdata\elvizo\valdavo\daq.mdb to info@vendor.example, by wetransfer, to generate the report."
            daqAlertMessage.Action = "CERTCALOK"
            Me.prs_showDialog(daqAlertMessage)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the calibration label text, the probe-life bar and the label colours. The colour
    ''' branches toggle the foreground on each call, so calling this repeatedly makes the label
    ''' blink.
    ''' </summary>
    Private Sub CheckCalibration()
        Dim wMin As Integer
        Dim wRes As Object
        wRes = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME", False)
        ' With no calibration date the label text is cleared. The end-date step below can still
        ' append a range.
        If wRes Is Nothing Then
            rlCalibrationMsg.Text = ""
        Else
            ' Both sides are fixed-width digit strings, so string order matches date order. A date
            ' of 15 June 2000 gives "20000615", which is at or below the bound, so the probe shows
            ' as uncalibrated.
            If Format(wRes, "yyyyMMdd") <= "20010101" Then
                rlCalibrationMsg.Text = My.Resources.PI_Uncalibred
            Else
                rlCalibrationMsg.Text = Format(wRes, "dd/MM/yyyy")
            End If
        End If

        ' `wOk` stays True unless a valid end date lies after today. So True means the end date is
        ' missing, ancient, or already reached.
        Dim wOk As Boolean
        wOk = True

        wRes = pr_daqDevice.GetParameter("PROBECALIBRATIONENDTIME", False)
        ' End dates on or before 1 Jan 2009 are treated as unset, and no range is appended.
        If wRes IsNot Nothing AndAlso wRes > New Date(2009, 1, 1) Then
            rlCalibrationMsg.Text += " TO " & Format(wRes, "dd/MM/yyyy")
            If wRes > Date.Today Then
                wOk = False
            End If
        End If

        ' iLIFE and iDRY devices at series version 4.3.5 or later report remaining life directly.
        ' Other devices report a used percentage, which is inverted below.
        If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") AndAlso daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "4.3.5") Then
            wMin = pr_daqDevice.GetParameter("ISERIESLIFE", False)
            ' A negative life value leaves the bar at whatever it showed before.
            If wMin >= 0 Then
                rpbProbeLife.Value1 = wMin
            End If
        Else
            ' For example, a CELLLIFEPERC of 85 gives a bar value of 15, which falls in the red
            ' band.
            rpbProbeLife.Value1 = 100 - pr_daqDevice.GetParameter("CELLLIFEPERC", False)
        End If

        ' The text is cleared first, so only the band at or below zero shows "CHANGE CELL".
        rpbProbeLife.Text = ""
        ' There are four bands: at or below 0 is red with text, at or below 20 is red, at or below
        ' 40 is yellow, and above 40 is green. The bounds are checked in this order, so each value
        ' matches exactly one band.
        If rpbProbeLife.Value1 <= 0 Then
            Me.rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(179, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(74, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(76, Byte), Integer))
            rpbProbeLife.Text = "CHANGE CELL"
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ElseIf rpbProbeLife.Value1 <= 20 Then
            Me.rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(164, Byte), Integer), CType(CType(179, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(45, Byte), Integer), CType(CType(74, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(76, Byte), Integer))
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        ElseIf rpbProbeLife.Value1 <= 40 Then
            Me.rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(179, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(74, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = System.Drawing.Color.FromArgb(CType(CType(213, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(76, Byte), Integer))
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Else
            Me.rpbProbeLife.ProgressBarElement.IndicatorElement1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor2 = System.Drawing.Color.FromArgb(CType(CType(164, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(179, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor3 = System.Drawing.Color.FromArgb(CType(CType(45, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(74, Byte), Integer))
            CType(Me.rpbProbeLife.ProgressBarElement.IndicatorElement1, Telerik.WinControls.UI.LightVisualElement).BackColor4 = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(76, Byte), Integer))
            rpbProbeLife.ProgressBarElement.TextElement.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        End If

        wRes = pr_daqDevice.GetParameter("PROBECALIBRATIONOK", False)
        ' Calibration not OK, or not reported: the red label blinks by swapping between red and
        ' transparent text on a transparent background.
        If wRes Is Nothing OrElse wRes = False Then
            rlCalibrationMsg.BackColor = Color.Transparent
            If rlCalibrationMsg.ForeColor = Color.Red Then
                rlCalibrationMsg.ForeColor = Color.Transparent
            Else
                rlCalibrationMsg.ForeColor = Color.Red
            End If
        Else
            ' Calibration is OK and the end date is not in the future: the label blinks orange-red
            ' and black.
            If wOk Then
                ' A transparent background means the previous call was not in this state. So the
                ' reminder appears only on entering the state, because the background is set to
                ' orange-red right after.
                If rlCalibrationMsg.BackColor = Color.Transparent Then
                    ' The reminder is skipped while a dialog whose action starts with MCLCONTINUE
                    ' is visible, so it does not replace that prompt.
                    If Not daqAlertMessage.Visible OrElse Not (daqAlertMessage.Action.StartsWith("MCLCONTINUE")) Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.PI_RememberProbe
                        daqAlertMessage.Action = "TO-CALIBRATE"
                        Me.prs_showDialog(daqAlertMessage)
                    End If
                End If
                rlCalibrationMsg.BackColor = Color.OrangeRed
                If rlCalibrationMsg.ForeColor = Color.Black Then
                    rlCalibrationMsg.ForeColor = Color.OrangeRed
                Else
                    rlCalibrationMsg.ForeColor = Color.Black
                End If
            Else
                ' Calibration is OK with a future end date, so the label shows in steady black on
                ' a transparent background.
                rlCalibrationMsg.BackColor = Color.Transparent
                rlCalibrationMsg.ForeColor = Color.Black
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clears the calibration state on the device. On the next refresh the label is empty, the
    ''' probe shows as not calibrated, and the bar for non-iSeries devices reads 100 minus 0, which
    ''' is 100.
    ''' </summary>
    Private Sub ResetProbeCalibration()
        pr_daqDevice.SetParameter("PROBECALIBRATIONDATETIME", Nothing, False)
        pr_daqDevice.SetParameter("PROBECALIBRATIONENDTIME", Nothing, False)
        pr_daqDevice.SetParameter("CELLLIFEPERC", 0, False)
        pr_daqDevice.SetParameter("PROBECALIBRATIONOK", False, False)
    End Sub

    ''' <summary>
    ''' Returns True only if the analysis loaded and every resume step ran without throwing. If the
    ''' database cannot be opened, it returns False and sends nothing to the device.
    ''' </summary>
    Private Function prf_restartMCL(ByVal pAnaId As Integer) As Boolean
        Dim wDBPath As String
        wDBPath = SharedFunctions.GetDBPath()
        Dim wOk As Boolean
        wOk = False
        If pr_dbFunc.OpenDB(wDBPath, "", "", "", "") Then
            Try
                ' A load exception counts as a failed load. The database is closed in every case
                ' before any device command is sent.
                wOk = pr_dbFunc.LoadAnalysis(pr_daqDevice, pAnaId)
            Catch ex As Exception
            End Try
            pr_dbFunc.CloseDB()
            Try
                If wOk Then
                    ' Restores the run start time from the loaded analysis, so that elapsed
                    ' progress can be measured against the original start.
                    pr_startProgress = CDate(pr_daqDevice.GetParameter("ANALYSISSTARTDATETIME", False))
                    Dim pType As String
                    pType = pr_daqDevice.GetParameter("ANALYSISTYPE", False)
                    ' Clears the duration-end flag that was loaded with the analysis, so the
                    ' resumed run is not treated as already finished.
                    pr_daqDevice.SetParameter("MCLDURATIONEND", False, False)
                    ' DIT runs use a fixed progress maximum of 14400. Other runs use the stored
                    ' MCLDURATION.
                    If pType = "DIT" Then
                        rpbProgress.Maximum = 14400
                    Else
                        rpbProgress.Maximum = pr_daqDevice.GetParameter("MCLDURATION", False)
                    End If
                    rpbProgress.Value1 = 0
                    rpbProgress.Visible = True
                    udgGrafico.GraphicType = "REL"
                    ' For runs without the correction factor, the current factor is kept in
                    ' `pr_mclFC` and the device is set to 0 before SET&FCO is written. Other code
                    ' can restore the factor from that field.
                    If Not pr_daqDevice.GetParameter("MCLWITHFC", False) Then
                        pr_mclFC = pr_daqDevice.GetParameter("CORRECTIONFACTOR", False)
                        pr_daqDevice.SetParameter("CORRECTIONFACTOR", 0, True)
                        pr_daqDevice.Write("SET&FCO")
                    End If
                    If pr_daqDevice.GetParameter("MCLWITHAUTOSCALE", False) Then
                        pr_daqDevice.Write("SCALEDOWN")
                    End If
                    Dim wDevModel As String
                    wDevModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                    ' Only iLIFE and iDRY devices get the LOCKWD control command before the reset
                    ' command.
                    If wDevModel = "iLIFE" OrElse wDevModel = "iDRY" Then prs_sendControlCommand(wDevModel, "LOCKWD", 0, 4)
                    ' The reset command is sent last, after the device has been configured for the
                    ' resumed run.
                    If pType = "DIT" Then
                        pr_daqDevice.Write("DITRES")
                    Else
                        pr_daqDevice.Write("MCLRES")
                    End If
                End If
            Catch ex As Exception
                ' An exception here may come after some device commands were already sent, and the
                ' function still returns False.
                wOk = False
            End Try
        End If
        Return wOk
    End Function
End Class
