' Finishes a temperature certification in stages, each a method that reports progress through
' daqWTC_Complete.SetCertification and leaves pr_tempCertificationCompleteStep set to the number
' of the stage that follows. Step 1 reports the save results and moves to 3. Step 3 exports the
' certificate, copies it to the service folder and the key drive, records file paths in the
' database and a certdata file, then moves to 4. Step 4 writes license files, sends four files in
' order and reports, then moves to 5. Step 5 starts a device upload (stage 6) or ends at 7; all
' stages share state through the class's pr_ fields.
Imports System.Runtime.CompilerServices
Imports Telerik.WinControls.UI
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports Telerik.ReportViewer.WinForms
Imports System.IO
Imports System.IO.Compression
Imports ValdaVo.RabInfo
Imports ValdaVo.mdiJalroRio

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


#Region "End temperature calibration"

    ' service


    Private Sub prs_endTemperatureCertification_step1()
        ' The progress report below carries stage 2, but the method leaves stage 3 so the export
        ' step runs next.
        pr_tempCertificationCompleteStep = 2

        ' Each of the two save flags is True only when its saved flag is set and its point-saving
        ' error flag is not. CStr(CInt(...)) turns the update id into integer text, so a value
        ' that is not numeric throws here.
        daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, False, False, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), "", "Saving certification")
        pr_tempCertificationCompleteStep = 3

    End Sub


    ''' <summary>
    ''' Exports the certificate and spreads copies of it and its related files over the service
    ''' folder, the key drive and the database. Failures after the export are caught and only change
    ''' which path or flag is recorded.
    ''' </summary>
    Private Sub prs_endTemperatureCertification_step3()
        Dim tRes As String = ""
        ' These results are reset first, so a failure later in this step never leaves values from
        ' an earlier run.
        pr_endTempCalFile = ""
        pr_endTempCalSent = False
        Dim cCertExportFile As String = ""
        pr_savedPDFToISOKey = False
        Try

            ' Later code uses pr_endTempCalFile as the exported certificate's file name and
            ' cCertExportFile as its full path.
            cCertExportFile = mdiCheckstab.CertificationExport(pr_dataTempCalUpdate(0), pr_adminUser.Password, pr_endTempCalFile)
        Catch ex As Exception

            ' An export failure jumps straight to the final stage 7 and reports the message. None
            ' of the copies, database writes or sends are attempted.
            pr_tempCertificationCompleteStep = 7

            daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, False, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), "", "Exporting certification error: " & ex.Message)
            Exit Sub
        End Try

        ' copy cert file in the temperature sensor service certdata folder

        Try
            ' tRes is passed in and is later used as the folder for newcert.dat. An exception
            ' anywhere in this block falls back to the key-drive path.
            pr_certservicepath = GetServicePath(tRes)
            pr_dataservicepath = pr_certservicepath
            ' String comparison with "" is True for any non-empty path.
            If pr_certservicepath > "" Then
                pr_certservicepath = pr_certservicepath & "\" & pr_endTempCalFile
                File.Copy(cCertExportFile, pr_certservicepath, True)
                ' A negative license id is a local one. It is lowered until no "<id>.lic" exists
                ' in the data folder, for example starting at -1 with -1.lic and -2.lic present
                ' gives -3.
                If pr_tempLicenseId < 0 Then
                    If Directory.Exists(pr_dataservicepath & "\CertData") Then
                        ' The CertData subfolder is used when present, otherwise the service
                        ' folder itself.
                        pr_dataservicepath = pr_dataservicepath & "\CertData"
                    End If
                    While File.Exists(pr_dataservicepath & "\" & CStr(pr_tempLicenseId) & ".lic")
                        pr_tempLicenseId = pr_tempLicenseId - 1
                    End While
                End If
                ' newcert.dat gets two lines per certificate, the customer and then the chosen
                ' license id.
                File.AppendAllText(tRes & "\newcert.dat", pr_dataTempCalCustomer & vbCrLf)
                File.AppendAllText(tRes & "\newcert.dat", CStr(pr_tempLicenseId) & vbCrLf)

            Else
                ' With no service path, pr_certservicepath points at the copy on the key drive.
                ' The closing messages ask the user to send this file.
                pr_certservicepath = pr_dataTempCalDrive & pr_endTempCalFile
            End If
        Catch ex As Exception
            pr_certservicepath = pr_dataTempCalDrive & pr_endTempCalFile
        End Try

        ' save cert file and primary cert file in the iso key 

        Try
            ' pr_dataTempCalDrive is joined without a separator, so it must already end with one.
            ' Both copies overwrite existing files, and a failure in either clears
            ' pr_savedPDFToISOKey.
            File.Copy(cCertExportFile, pr_dataTempCalDrive & pr_endTempCalFile, True)
            File.Copy(pr_primaryCertificationFile, pr_dataTempCalDrive & "termometercertification.pdf", True)
            pr_savedPDFToISOKey = True

        Catch ex As Exception
            pr_savedPDFToISOKey = False
        End Try

        ' Reported with stage 3 still set, since the stage is only advanced at the end of this
        ' method.
        daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, False, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), "", "Sending certification to ElviZo")

        ' save liquid certication file path and temperature certification file path into the db

        If pr_dbFunc.OpenDB(pr_endTempCalDBPath, "", "", "", "") Then

            ' A failed save is ignored. Because the catch is inside the If, CloseDB still runs
            ' after it.
            Try
                pr_dbFunc.SaveTemperatureCertification(pr_dataTempCalUpdate(0), pr_primaryCertificationFile, pr_dataTempCalAttached(0), cCertExportFile)
            Catch ex As Exception
            End Try

            pr_dbFunc.CloseDB()
        End If
        ' save temp certification file path and liquid certification file path into ISO key

        Try

            ' The certdata file gets the second attached path and then the exported certificate
            ' path, one per line. Appending to an existing file adds lines rather than replacing
            ' it.
            File.AppendAllText(pr_dataTempCalDrive & pr_endTempCalISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", pr_dataTempCalAttached(1) & vbCrLf)
            File.AppendAllText(pr_dataTempCalDrive & pr_endTempCalISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", cCertExportFile & vbCrLf)

        Catch ex As Exception

        End Try


        'faccio in modo che il servizio sia pronto a entrare nelle sue cartelle
        Try
            ' The path is read again because the block above may have added \CertData to
            ' pr_dataservicepath. Step 4 adds the subfolder again itself, and an empty value makes
            ' step 4 skip its license-folder writes.
            pr_dataservicepath = GetServicePath(tRes)
        Catch ex As Exception
            pr_dataservicepath = ""
        End Try


        pr_tempCertificationCompleteStep = 4

    End Sub


    ''' <summary>
    ''' Writes the license folder files, then sends the certificate files and reports whether
    ''' sending worked. Sending runs only when the license id is positive.
    ''' </summary>
    Private Sub prs_endTemperatureCertification_step4()


        ' Any failure in the license-folder writes clears pr_dataservicepath, so no "sent" markers
        ' are appended later.
        Try


            ' An empty path skips all license-folder writes.
            If pr_dataservicepath > "" Then
                If Directory.Exists(pr_dataservicepath & "\CertData") Then
                    pr_dataservicepath = pr_dataservicepath & "\CertData"
                End If
                ' save extra data about certification in license folder
                File.AppendAllText(pr_dataservicepath & "\info_" & CStr(pr_tempLicenseId) & ".dat", pr_daqDevice.GetParameter("SERIAL", False) + vbCrLf)
                ' The info file holds three lines: the device serial, the update id and today's
                ' date in yyyy-MM-dd form.
                File.AppendAllText(pr_dataservicepath & "\info_" & CStr(pr_tempLicenseId) & ".dat", pr_dataTempCalUpdate(0) & vbCrLf)
                File.AppendAllText(pr_dataservicepath & "\info_" & CStr(pr_tempLicenseId) & ".dat", Format(Today(), "yyyy-MM-dd") & vbCrLf)

                ' The certdata file built on the key drive in step 3 is copied here, overwriting
                ' any existing copy.
                File.Copy(pr_dataTempCalDrive & pr_endTempCalISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat",
                          pr_dataservicepath & "\certdata_" & pr_dataTempCalUpdate(0) & ".dat", True)
                ' These two copies do not overwrite. If the target already exists they throw, and
                ' the catch clears pr_dataservicepath.
                File.Copy(pr_primaryCertificationFile, pr_dataservicepath & "\primarycert_" & pr_tempLicenseId & ".pdf")
                File.Copy(pr_dataTempCalAttached(0), pr_dataservicepath & "\liquidcert_" & pr_tempLicenseId & ".pdf")
                ' The .lic file lists the four file names belonging to this license id, one per
                ' line.
                File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", pr_endTempCalFile + vbCrLf)
                File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "certdata_" & pr_dataTempCalUpdate(0) & ".dat" + vbCrLf)
                File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "primarycert_" & pr_tempLicenseId & ".pdf" + vbCrLf)
                File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "liquidcert_" & pr_tempLicenseId & ".pdf" + vbCrLf)

            End If
        Catch ex As Exception
            ' Cleared so that the marker appends below are skipped.
            pr_dataservicepath = ""
        End Try
        ' Zero or a negative local id never sends, so pr_endTempCalSent keeps the False set in
        ' step 3.
        If pr_tempLicenseId > 0 Then
            ' The four sends form a chain: each is tried only while every earlier one succeeded.
            ' Each success appends its own marker line to the .lic file.
            pr_endTempCalSent = True

            ' When this send fails the flag turns False. Later Else branches still run, but their
            ' flag check stops any marker from being appended.
            If pr_endTempCalSent AndAlso Not (SendLicenseFile(pr_tempLicenseId, "certpdf", pr_dataTempCalDrive & pr_endTempCalFile)) Then
                pr_endTempCalSent = False
            Else
                If pr_dataservicepath > "" AndAlso pr_endTempCalSent Then
                    Try
                        File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "cersent" + vbCrLf)
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' Sends the certdata file from the key drive, the same file copied into the license
            ' folder above.
            If pr_endTempCalSent AndAlso Not (SendLicenseFile(pr_tempLicenseId, "certdata", pr_dataTempCalDrive & pr_endTempCalISOKeyFolder & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")) Then
                pr_endTempCalSent = False
            Else
                If pr_dataservicepath > "" AndAlso pr_endTempCalSent Then
                    Try
                        File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "datsent" + vbCrLf)
                    Catch ex As Exception

                    End Try
                End If
            End If

            If pr_endTempCalSent AndAlso Not (SendLicenseFile(pr_tempLicenseId, "temp70pdf", pr_primaryCertificationFile)) Then
                pr_endTempCalSent = False
            Else
                If pr_dataservicepath > "" AndAlso pr_endTempCalSent Then
                    Try
                        File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "prysent" + vbCrLf)
                    Catch ex As Exception

                    End Try
                End If
            End If
            If pr_endTempCalSent AndAlso Not (SendLicenseFile(pr_tempLicenseId, "liquidpdf", pr_dataTempCalAttached(0))) Then
                pr_endTempCalSent = False
            Else
                If pr_dataservicepath > "" AndAlso pr_endTempCalSent Then
                    Try
                        File.AppendAllText(pr_dataservicepath & "\" & pr_tempLicenseId & ".lic", "liqsent" + vbCrLf)
                    Catch ex As Exception

                    End Try
                End If
            End If
            ' The license status changes only when all four sends succeeded.
            If pr_endTempCalSent Then
                ChangeLicenseStatus(pr_tempLicenseId, "Completato")

            End If



        End If

        ' pr_dataTempCalCertFile always points at the key-drive copy, whether or not sending
        ' worked.
        pr_dataTempCalCertFile = pr_dataTempCalDrive & pr_endTempCalFile

        Dim cDeviceModel As String = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))

        ' Four messages cover sent or not sent, and whether the device is one of the three listed
        ' models. Those models also get the note that the certificate goes to the device next.
        If pr_endTempCalSent Then

            If cDeviceModel = "iDRY" OrElse
                cDeviceModel = "iLIFE" OrElse
                cDeviceModel = "iBATH" Then


                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & "Sending certification to device.")


            Else
                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile)
            End If
        Else
            ' When sending failed, the message asks the user to send pr_certservicepath by hand.
            ' That is the service-folder copy, or the key-drive copy when no service path was
            ' found.
            If cDeviceModel = "iDRY" OrElse
               cDeviceModel = "iLIFE" OrElse
               cDeviceModel = "iBATH" Then
                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & " Please, send " & pr_certservicepath & " to info@support.example." & vbCrLf & "Sending certification to device.")

            Else
                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & " Please, send " & pr_certservicepath & " to info@support.example.")

            End If
        End If

        ' Step 5 decides between a device upload and the end.
        pr_tempCertificationCompleteStep = 5


    End Sub


    ''' <summary>
    ''' For the three listed models with a positive license id, starts the certdata upload to the
    ''' device and leaves stage 6. Every other case ends at stage 7 with a final report.
    ''' </summary>
    Private Sub prs_endTemperatureCertification_step5()

        Dim cDeviceModel As String = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))

        If cDeviceModel = "iDRY" OrElse
               cDeviceModel = "iLIFE" OrElse
               cDeviceModel = "iBATH" Then


            ' A zero or negative local id has no certdata to upload, so it ends at stage 7.
            If pr_tempLicenseId > 0 Then

                pr_fileUploading = "CERTXT"
                ' The upload path points into KeyData when that folder exists on the drive,
                ' otherwise at the drive root.
                If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
                    pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "KeyData\certdata_" & pr_dataTempCalUpdate(0) & ".dat", False)

                Else

                    pr_daqDevice.SetParameter("UPLOADPATH", pr_dataTempCalDrive & "certdata_" & pr_dataTempCalUpdate(0) & ".dat", False)
                End If

                ' UPLOADPATH must be set before the CERTXT command is written. pr_uploading and
                ' pr_fileUploading mark the upload in progress.
                pr_daqDevice.Write("CERTXT")
                pr_uploading = True
                pr_tempCertificationCompleteStep = 6

                If pr_endTempCalSent Then
                    ' The seventh argument is True in both upload branches. The other-model branch
                    ' below passes False.
                    daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, True, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & "Sending certification to device.")

                Else
                    daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, True, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & " Please, send " & pr_certservicepath & " to info@support.example." & vbCrLf & "Sending certification to device.")


                End If

            Else
                ' No upload, so the certification ends here. The message still depends on whether
                ' sending worked.
                pr_tempCertificationCompleteStep = 7

                If pr_endTempCalSent Then
                    daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, True, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile)
                Else
                    daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, True, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & " Please, send " & pr_certservicepath & " to info@support.example.")

                End If
            End If

        Else
            ' Models outside the three listed always end at stage 7 without an upload.
            pr_tempCertificationCompleteStep = 7
            If pr_endTempCalSent Then
                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile)

            Else
                daqWTC_Complete.SetCertification(pr_tempCertificationCompleteStep, pr_temperatureCertificationPointDBSavingError = False AndAlso pr_temperatureCalibrationDBSaved = True, pr_temperatureCertificationPointKeySavingError = False AndAlso pr_temperatureCalibrationKeySaved = True, pr_savedPDFToISOKey, pr_endTempCalSent, False, False, CStr(CInt(pr_dataTempCalUpdate(0))), pr_dataTempCalDrive & pr_endTempCalFile, "Certification PDF saved: " & pr_dataTempCalDrive & pr_endTempCalFile & vbCrLf & " Please, send " & pr_certservicepath & " to info@support.example.")


            End If
        End If
    End Sub

#End Region
End Class
