' Fills a probe-calibration popup from device parameters, builds a customer certification folder
' tree next to the primary certification file, and imports a temperature certification from a key
' file into the database. prf_importTempCertification is the main path. It resets the shared
' pr_dataTempCal fields, passes them to prf_isAutomaticCalibration and checks the password. It
' then reads certdata_<id>.dat line by line and saves the device configuration, the calibration
' header and the certified points, always closing the database afterwards. Timestamps in that file
' are parsed by character position through prf_getTime.
#Region "Imports"

Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Xml.XmlNode
Imports System.Xml.XmlDocument
Imports TeltaVan.Utilities
Imports System.IO
Imports DA.DAC.Dictionary

#End Region ' Imports

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm


#Region "Declarations"
#End Region ' Declarations

#Region "Declarations Buttons"
#End Region

#Region "Declarations functions"

    ''' <summary>
    ''' Each parameter that GetParameter returns as Nothing falls back to a fixed value, so the
    ''' popup is always fully set. For the "Alfa 2012 WIS" model the bath is disabled and the
    ''' working temperature is not read.
    ''' </summary>
    Private Sub SetCalibrationWindow(ByVal pDeviceModel As String)
        Dim vTmp

        vTmp = pr_daqDevice.GetParameter("PROBECALIBRATIONDATETIME", False)
        If vTmp Is Nothing Then
            daqPopUpProbeCalibration.LastCalibrationDate = ""
        Else
            daqPopUpProbeCalibration.LastCalibrationDate = vTmp
        End If

        vTmp = pr_daqDevice.GetParameter("PROBECALIBRATIONOK", False)
        If vTmp Is Nothing Then
            daqPopUpProbeCalibration.LastCalibrationValidity = False
        Else
            ' Any non-Nothing value is converted with CBool, so a value that cannot be converted
            ' throws here.
            daqPopUpProbeCalibration.LastCalibrationValidity = CBool(vTmp)
        End If

        daqPopUpProbeCalibration.SampleConductivity = rlSampleConductivity.Text
        daqPopUpProbeCalibration.SampleTemperature = rlSampleTemperature.Text

        ' The comparison is an exact, case-sensitive string match on the model passed in.
        If pDeviceModel = "Alfa 2012 WIS" Then
            daqPopUpProbeCalibration.BathEnabled = False
            daqPopUpProbeCalibration.Speed = "888"
        Else
            vTmp = pr_daqDevice.GetParameter("WORKINGTEMPERATURE", False)
            If vTmp Is Nothing Then
                daqPopUpProbeCalibration.WorkingTemperature = "8888"
            Else
                daqPopUpProbeCalibration.WorkingTemperature = Format(vTmp, "##0.0")
            End If

            vTmp = pr_daqDevice.GetParameter("BATHSPEED", False)
            If vTmp Is Nothing Then
                daqPopUpProbeCalibration.Speed = "888"
            Else
                ' The bath speed is scaled by 10 and shown without decimals, so a stored 1.5 is
                ' displayed as "15".
                daqPopUpProbeCalibration.Speed = Format(vTmp * 10, "##0")
            End If
        End If


        vTmp = pr_daqDevice.GetParameter("SAMPLETEMPERATURESTABILITY", False)
        If vTmp Is Nothing Then
            daqPopUpProbeCalibration.SampleStability = False
        Else
            ' vTmp is tested through implicit Boolean conversion of whatever the device returned.
            If vTmp Then
                daqPopUpProbeCalibration.SampleStability = True
            Else
                daqPopUpProbeCalibration.SampleStability = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns "" when the primary file is missing, when CustomerCertifications cannot be created,
    ''' or on any error. For a primary file D\cert.xml and customer C, poutCertPath becomes
    ''' D\CustomerCertifications and the result is D\CustomerCertifications\C. If the customer
    ''' folder cannot be created, the root folder is returned instead.
    ''' </summary>
    Private Function GetServicePath(ByRef poutCertPath As String) As String
        Dim outPath As String = ""

        poutCertPath = ""

        Try
            If File.Exists(pr_primaryCertificationFile) Then
                ' The folder is taken up to the last backslash; a path with no backslash makes
                ' Substring throw, and the outer Catch turns that into "".
                outPath = pr_primaryCertificationFile.Substring(0, pr_primaryCertificationFile.LastIndexOf("\"))
                outPath = outPath & "\" & "CustomerCertifications"
                If Not Directory.Exists(outPath) Then
                    Try
                        Directory.CreateDirectory(outPath)
                    Catch ex As Exception
                        Return ""
                    End Try
                End If

                poutCertPath = outPath

                If Not Directory.Exists(outPath & "\" & pr_dataTempCalCustomer) Then
                    Try
                        Directory.CreateDirectory(outPath & "\" & pr_dataTempCalCustomer)
                        outPath = outPath & "\" & pr_dataTempCalCustomer
                    Catch ex As Exception

                    End Try
                Else
                    outPath = outPath & "\" & pr_dataTempCalCustomer
                End If

                ' CertData goes under whichever outPath was reached, and it is marked hidden only
                ' when it is newly created here.
                If Not Directory.Exists(outPath & "\" & "CertData") Then
                    Try
                        Directory.CreateDirectory(outPath & "\" & "CertData")
                        SetHiddenDirectory(outPath & "\" & "CertData")
                    Catch ex As Exception

                    End Try

                End If
            End If

        Catch ex As Exception
            ' poutCertPath may already hold the root folder when this Catch runs.
            outPath = ""
        End Try


        Return outPath
    End Function

    ''' <summary>
    ''' ORs the Hidden bit into the existing attributes so the other flags are kept, and writes only
    ''' when the bit is not already set.
    ''' </summary>
    Private Sub SetHiddenDirectory(ByVal pPath As String)
        Dim vAttr As System.IO.FileAttributes = System.IO.File.GetAttributes(pPath)
        If (vAttr And System.IO.FileAttributes.Hidden) <> System.IO.FileAttributes.Hidden Then
            System.IO.File.SetAttributes(pPath, vAttr Or System.IO.FileAttributes.Hidden)
        End If
    End Sub

    ''' <summary>
    ''' Reads fixed positions: year at 0–3, month at 5–6, day at 8–9, hour at 11–12, minute at 14–15
    ''' and second at 17–18. Separator characters are ignored, and a string shorter than 19
    ''' characters throws.
    ''' </summary>
    Private Function prf_getTime(ByVal pTime As String) As DateTime
        Return New Date(CInt(pTime.Substring(0, 4)), CInt(pTime.Substring(5, 2)), CInt(pTime.Substring(8, 2)), CInt(pTime.Substring(11, 2)), CInt(pTime.Substring(14, 2)), CInt(pTime.Substring(17, 2)))


    End Function

    ''' <summary>
    ''' Returns False when calibration is not automatic, when the update is marked "nuovo", when the
    ''' password fails, when the key file is missing or empty, or when the database does not open.
    ''' Exceptions raised while saving are not caught and reach the caller.
    ''' </summary>
    Private Function prf_importTempCertification()
        Dim vStatus As Boolean
        Dim vdbPath As String
        Dim vDeviceModel As String
        Dim vDeviceFolder As String
        Dim vfun As New TeltaVan.Utilities.daFunctions
        Dim vData() As String = Nothing
        Dim vPointField As Integer
        Dim vStatusId As Integer
        Dim vFirstPointField As Integer
        Dim amatbP As Boolean


        pr_dataTempCalSource = Nothing
        pr_dataTempCalUpdate = Nothing
        pr_dataTempCalFile = ""
        pr_dataTempCalDrive = ""
        pr_dataTempCalAttached = Nothing

        If Me.prf_isAutomaticCalibration(False, pr_dataTempCalSource, pr_dataTempCalUpdate, pr_dataTempCalFile, pr_dataTempCalDrive, pr_dataTempCalAttached, amatbP, True) Then
            If pr_dataTempCalUpdate(2) = "nuovo" Then
                Return False
            End If
            If Not VerifyPassword(True, False) Then
                Return False
            End If
        Else
            Return False
        End If

        Dim vUpdateKeyIsPresent As String
        Dim vKeyFile() As String

        vUpdateKeyIsPresent = ""
        ' The key file is looked for in the KeyData subfolder when that folder exists, otherwise
        ' directly on the drive. The drive string is joined without a separator, so it must
        ' already end with one.
        If Directory.Exists(pr_dataTempCalDrive & "KeyData") Then vUpdateKeyIsPresent = "KeyData\"

        vKeyFile = {pr_dataTempCalDrive, vUpdateKeyIsPresent, "certdata_", pr_dataTempCalUpdate(0), ".dat"}

        If File.Exists(String.Join("", vKeyFile)) Then
            vKeyFile = {pr_dataTempCalDrive, vUpdateKeyIsPresent, "certdata_", pr_dataTempCalUpdate(0), ".dat"}
            vData = File.ReadAllLines(String.Join("", vKeyFile))
        Else
            Return False
        End If

        ' Each line of the key file is one field.
        If Not vData Is Nothing AndAlso vData.Length > 0 Then
            vdbPath = SharedFunctions.GetDBPath()
            If pr_dbFunc.OpenDB(vdbPath, "", "", "", "") Then
                Try

                ' Host and MAC are saved only when HOST exists and is non-empty. The status id
                ' returned links the calibration record to this configuration.
                If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                    vStatusId = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False),
                                                            pr_daqDevice.GetParameter("DEVICECONNECTION", False),
                                                            pr_daqDevice.GetParameter("HOST", False),
                                                            pr_daqDevice.GetParameter("PORT", False),
                                                            pr_daqDevice.GetParameter("MAC", False))
                Else
                    vStatusId = pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False),
                                                            pr_daqDevice.GetParameter("DEVICECONNECTION", False),
                                                            "",
                                                            pr_daqDevice.GetParameter("PORT", False),
                                                            "")
                End If

                pr_dbFunc.SaveTemperatureCalibration(vData(0), vData(1).Replace("^", vbCrLf), vData(2), vData(3), vData(4), vfun.GetCDec(vData(5)), vData(6),
                                                     vfun.GetCDec(vData(7)), vfun.GetCDec(vData(8)), vfun.GetCDec(vData(9)), prf_getTime(vData(10)),
                                                     vfun.GetCDec(vData(11)), vfun.GetCDec(vData(12)), vfun.GetCDec(vData(13)), prf_getTime(vData(14)), vStatusId,
                                                     vData(15).Replace("^", vbCrLf))

                ' Points follow in groups of 11 lines, of which only the first 8 are stored. With
                ' 16 header lines and two points (38 lines), the loop runs for 16 and 27 and stops
                ' because 38 exceeds 35.
                vFirstPointField = 16
                For vPointField = vFirstPointField To vData.Length - 3 Step 11
                    pr_dbFunc.SaveTemperatureCertifiedPoint(vData(0), prf_getTime(vData(vPointField)), vfun.GetCDec(vData(vPointField + 1)), vfun.GetCDec(vData(vPointField + 2)),
                                                             vfun.GetCDec(vData(vPointField + 3)), vfun.GetCDec(vData(vPointField + 4)), vfun.GetCDec(vData(vPointField + 5)),
                                                             vfun.GetCDec(vData(vPointField + 6)), vfun.GetCDec(vData(vPointField + 7)), 0, 0, True)

                Next


                Finally
                    ' The database is closed even when a save throws.
                    pr_dbFunc.CloseDB()
                End Try

                ' The certificate update runs after the database is closed, and only for these
                ' three models.
                vDeviceModel = pr_daqDevice.GetParameter("DEVICEMODEL", False)
                If vDeviceModel = "iLIFE" OrElse vDeviceModel = "iDRY" OrElse vDeviceModel = "iBATH" Then
                    prs_updateTempCertificate()
                End If

                ' True is returned only after every record has been saved.
                Return True


            End If

        End If
        Return False

    End Function

#End Region




End Class
