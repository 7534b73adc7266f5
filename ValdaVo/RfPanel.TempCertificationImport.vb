' Fills a probe-calibration popup from device parameters, prepares a customer certification folder
' tree beside the primary certification file, and imports a temperature certification from a
' drive's certdata file into the database. The import runs in a fixed order. It resets the shared
' pr_dataTempCal* fields, runs prf_isAutomaticCalibration and a password check, then reads the
' file. It then opens the database, saves the device configuration to get an id, and saves the
' calibration header and each certified point under that id. Finally it closes the database and,
' for some models, refreshes the certificate. prf_getTime parses the file's fixed-layout
' timestamps.
Imports DA.Devices.Controls
Imports DA.ConnectionPlugin
Imports DA.EnvEquipment.Interfaces
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.Compression
Imports DA.Font.Data
Imports DA.Utils.Remote.Client
Imports Telerik.WinControls.UI
Imports DA.[Shared].Data
Imports TeltaVan.Runner.Data
Imports Telerik.Reporting
Imports DA.Font.DeviceData
Imports DA.DevComp
Imports DA.Utilities.Data
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Utilities
Imports TeltaVan.Interfaces
Imports TeltaVan.Runner
Imports DA.Devices.Graphics
Imports DA.Devices.PortableServicesDevices
Imports DA.Devices.GraphicControls
Imports DA.Quaranor.Shared.Data
Imports DA.DevMon
Imports DA.Devices.CheckStabReports
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI.Data
Imports Telerik.WinControls.UI.Commands

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

#Region "Private Variables"

#Region "Certification"

#Region "Import"
#End Region

#End Region

#End Region

#Region "Calibration Window"

#End Region

#Region "Temperature Certification"


    ''' <summary>
    ''' Each missing device parameter becomes a placeholder string or Nothing, so the popup can tell
    ''' "unknown" from a real value. For model "Alfa 2012 WIS" the bath is disabled and
    ''' WorkingTemperature is not assigned at all, so it keeps whatever value the popup already
    ''' held.
    ''' </summary>
    Private Sub SetCalibrationWindow(pDeviceModel As String)
        Dim lData As Object
        lData = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME")
        If lData Is Nothing Then
            daqPopUpProbeCalibration.LastCalibrationDate = ""
        Else
            daqPopUpProbeCalibration.LastCalibrationDate = CType(lData, String)
        End If
        lData = pr_daqDevice.GetParameter("PROBECALIBRATIONOK")
        If lData Is Nothing Then
            daqPopUpProbeCalibration.LastCalibrationValidity = Nothing
        Else
            daqPopUpProbeCalibration.LastCalibrationValidity = CType(lData, Boolean)
        End If
        daqPopUpProbeCalibration.SampleConductivity = rlSampleConductivity.Text
        daqPopUpProbeCalibration.SampleTemperature = rlSampleTemperature.Text


        If pDeviceModel = "Alfa 2012 WIS" Then
            daqPopUpProbeCalibration.BathEnabled = False
            daqPopUpProbeCalibration.Speed = "888"
        Else
            lData = pr_daqDevice.GetParameter("WORKINGTEMPERATURE")
            If lData Is Nothing Then
                daqPopUpProbeCalibration.WorkingTemperature = "8888"
            Else
                ' Formats with one decimal place, so a working temperature of 37 is shown as
                ' "37.0".
                daqPopUpProbeCalibration.WorkingTemperature = Format(lData, "##0.0")
            End If
            lData = pr_daqDevice.GetParameter("BATHSPEED")
            If lData Is Nothing Then
                daqPopUpProbeCalibration.Speed = "888"
            Else
                ' The bath speed is scaled by ten and shown as a whole number, so 1.5 becomes
                ' "15".
                daqPopUpProbeCalibration.Speed = Format(lData * 10, "##0")
            End If
        End If
        ' Stability is tri-state: Nothing when the device does not report it, otherwise True or
        ' False from CBool.
        lData = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY")
        If lData Is Nothing Then
            daqPopUpProbeCalibration.SampleStability = Nothing
        Else
            If CBool(lData) Then
                daqPopUpProbeCalibration.SampleStability = True
            Else
                daqPopUpProbeCalibration.SampleStability = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the customer's folder under CustomerCertifications, and puts that root folder in
    ''' poutCertPath. Both stay empty when the primary certification file is missing or the root
    ''' cannot be created. If creating the customer folder fails, the result stays at the root, and
    ''' CertData is then checked under the root.
    ''' </summary>
    Private Function GetServicePath(ByRef poutCertPath As String) As String
        Dim lServicePath As String = ""
        poutCertPath = ""
        Try
            If File.Exists(pr_primaryCertificationFile) Then
                ' Keeps everything before the last backslash, i.e. the file's directory:
                ' "C:\Data\cert.dat" gives "C:\Data". A path with no backslash makes Substring
                ' throw, and the outer Catch then returns "".
                lServicePath = pr_primaryCertificationFile.Substring(0, pr_primaryCertificationFile.LastIndexOf("\"))
                lServicePath &= "\CustomerCertifications"

                If Not Directory.Exists(lServicePath) Then
                    Try
                        Directory.CreateDirectory(lServicePath)
                    Catch ex As Exception
                        Return ""
                    End Try
                End If

                ' poutCertPath is set only once the root folder is known to exist.
                poutCertPath = lServicePath

                If Not Directory.Exists(lServicePath & "\" & pr_dataTempCalCustomer) Then
                    Try
                        Directory.CreateDirectory(lServicePath & "\" & pr_dataTempCalCustomer)
                        lServicePath = lServicePath & "\" & pr_dataTempCalCustomer
                    Catch ex As Exception

                    End Try
                Else
                    lServicePath = lServicePath & "\" & pr_dataTempCalCustomer
                End If


                ' The CertData folder is hidden only when it is created here; a folder that
                ' already exists keeps its attributes.
                If Not Directory.Exists(lServicePath & "\CertData") Then
                    Try
                        Directory.CreateDirectory(lServicePath & "\CertData")
                        SetHiddenDirectory(lServicePath & "\CertData")
                    Catch ex As Exception

                    End Try
                End If

            End If
        Catch ex As Exception
            lServicePath = ""
        End Try
        Return lServicePath
    End Function

    Private Sub SetHiddenDirectory(ByVal pPath As String)
        Dim attribute As System.IO.FileAttributes = System.IO.File.GetAttributes(pPath)
        ' The bit test skips a needless write, and the Or keeps every other attribute already set.
        If (attribute And IO.FileAttributes.Hidden) <> IO.FileAttributes.Hidden Then
            System.IO.File.SetAttributes(pPath, attribute Or IO.FileAttributes.Hidden)
        End If
    End Sub

    ''' <summary>
    ''' Reads the fields at fixed positions: year 0-3, month 5-6, day 8-9, hour 11-12, minute 14-15,
    ''' second 17-18. The characters at 4, 7, 10, 13 and 16 are separators and are ignored. A string
    ''' shorter than 19 characters, or one with non-digits in those places, throws.
    ''' </summary>
    Private Function prf_getTime(pTime As String) As DateTime
        Return New DateTime(CInt(pTime.Substring(0, 4)),
                            CInt(pTime.Substring(5, 2)),
                            CInt(pTime.Substring(8, 2)),
                            CInt(pTime.Substring(11, 2)),
                            CInt(pTime.Substring(14, 2)),
                            CInt(pTime.Substring(17, 2)))
    End Function


    ''' <summary>
    ''' Declared without a return type, it returns True only when the certification was written to
    ''' the database, and False on every early exit.
    ''' </summary>
    Private Function prf_importTempCertification()
        Dim lFunctions As New daFunctions
        Dim lPath As String
        Dim lPathKey As String
        Dim lDeviceModel As String
        Dim lCertData() As String = Nothing
        Dim lIdx As Integer
        Dim lDevice As String = ""
        ' These shared fields are cleared so that values from an earlier import cannot leak in
        ' before prf_isAutomaticCalibration is given them.
        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing
        Dim lWarnedHaspParam As Boolean = False
        If Not prf_isAutomaticCalibration(False, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, lWarnedHaspParam, True) Then
            Return False
        End If

        ' When the third update entry is "nuovo", nothing is imported.
        If pr_dataTempCalUpdate(2) = "nuovo" Then
            Return False
        End If
        If Not VerifyPassword(True, False) Then
            Return False
        End If

        lPathKey = ""
        ' The certdata file may sit either in a KeyData subfolder or at the drive root; its name
        ' is built from the first update entry.
        If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then
            lPathKey = "KeyData\"
        End If

        If File.Exists(pr_dataTempCalDrive & lPathKey & "certdata_" & pr_dataTempCalUpdate(0) & ".dat") Then
            lCertData = File.ReadAllLines(pr_dataTempCalDrive & lPathKey & "certdata_" & pr_dataTempCalUpdate(0) & ".dat")
        End If


        ' A missing or empty file skips the database work and falls through to False.
        If Not lCertData Is Nothing AndAlso lCertData.Length > 0 Then
            lPath = SharedFunctions.GetDBPath()
            If pr_dbFunc.OpenDB(lPath) Then
                Try
                    Dim lId As Integer
                    ' A non-empty HOST selects a network configuration with host and MAC;
                    ' otherwise those two are saved blank. The returned id links the calibration
                    ' to that configuration.
                    If (pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST") > "") Then
                        lId = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), pr_daqDevice.GetParameter("HOST"), pr_daqDevice.GetParameter("PORT"), pr_daqDevice.GetParameter("MAC"))
                    Else
                        lId = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE"), pr_daqDevice.GetParameter("DEVICECONNECTION"), "", pr_daqDevice.GetParameter("PORT"), "")
                    End If

                    pr_dbFunc.SaveTemperatureCalibration(lCertData(0), lCertData(1).Replace("^", vbCrLf), lCertData(2),
                                                         lCertData(3), lCertData(4), lFunctions.GetCDec(lCertData(5)),
                                                         lCertData(6), lFunctions.GetCDec(lCertData(7)),
                                                         lFunctions.GetCDec(lCertData(8)), lFunctions.GetCDec(lCertData(9)),
                                                         prf_getTime(lCertData(10)), lFunctions.GetCDec(lCertData(11)), lFunctions.GetCDec(lCertData(12)),
                                                         lFunctions.GetCDec(lCertData(13)), prf_getTime(lCertData(14)), lId, lCertData(15).Replace("^", vbCrLf))

                    For lIdx = 16 To lCertData.Length - 3 Step 11
                        pr_dbFunc.SaveTemperatureCertifiedPoint(lCertData(0), prf_getTime(lCertData(lIdx)), lFunctions.GetCDec(lCertData(lIdx + 1)), lFunctions.GetCDec(lCertData(lIdx + 2)), lFunctions.GetCDec(lCertData(lIdx + 3)),
                                                                lFunctions.GetCDec(lCertData(lIdx + 4)), lFunctions.GetCDec(lCertData(lIdx + 5)),
                                                                lFunctions.GetCDec(lCertData(lIdx + 6)), lFunctions.GetCDec(lCertData(lIdx + 7)),
                                                                0, 0, True)
                    Next lIdx
                Finally
                    ' Finally closes the database even when a save or a parse throws; the
                    ' exception still propagates to the caller.
                    pr_dbFunc.CloseDB()
                End Try
                lDeviceModel = pr_daqDevice.GetParameter("DEVICEMODEL")

                ' Only these three models refresh the certificate after the import.
                If lDeviceModel = "iLIFE" OrElse lDeviceModel = "iDRY" OrElse lDeviceModel = "iBATH" Then
                    prs_updateTempCertificate()
                End If
                Return True
            End If
        End If

        ' Reached when the file is missing or empty, or when the database cannot be opened.
        Return False

    End Function

#End Region

End Class
