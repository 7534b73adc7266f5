' Validates a parameter edited on the panel and applies it, and reports which type code a
' parameter name carries. prf_saveParameter picks a branch by parameter name. Most branches pass
' the value, its allowed range and a range label to a helper that reports success; helpers named
' with send also take a device command string, while the set helpers take none. A few names also
' send a follow-up control command, reset counters, save the configuration to the database or show
' a dialog. prf_getType returns "R" or "I" for names listed under the "configuration" or
' "parameter" action.
Imports System.ServiceModel
Imports Telerik.WinControls.UI

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns False when the device does not allow the command or a helper rejects the value, and
    ''' True otherwise; callers can use the result to tell whether the edit was kept.
    ''' </summary>
    Private Function prf_saveParameter(ByVal pName As String, ByVal pValue As String) As Boolean
        ' The command flags are read once and reused by every IsTxCmdEnabled check below. When a
        ' check fails, the branch returns False before any validation or sending.
        Dim vCommandFlags As Integer() = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
        Select Case pName
            Case "PASSWORD"
                ' The result of SetPassword is not checked, so this branch always reaches the
                ' final Return True.
                SetPassword(pValue)
            Case "WORKINGTEMPERATURE"
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&TMP", vCommandFlags) = False Then Return False
                If prf_sendDecParameter(pName, pValue, "SET&TMP", -15, 40, "-15 to 40 °C", rlParameters) = False Then Return False
            Case "BATHSPEED"
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&VLX", vCommandFlags) = False Then Return False
                ' The integer helper enforces 0 to 10, and the label text in rlParameters
                ' describes the unit to the user.
                If prf_sendInt16Parameter(pName, pValue, "SET&VLX", 0, 10, "0 to 10 %*10", rlParameters) = False Then Return False
            Case "CORRECTIONFACTOR"
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&FCO", vCommandFlags) = False Then Return False
                If prf_sendDecParameter(pName, pValue, "SET&FCO", 0.0, 9.9, "0 to 9,9 %/°C", rlParameters) = False Then Return False
            Case "MCOMEMORIES"
                ' This branch and several below skip the IsTxCmdEnabled check and go straight to
                ' the helper.
                If prf_sendInt16Parameter(pName, pValue, "SET&MMC", 1, 240, "1 to 240", rlParameters) = False Then Return False
            Case "MCOSAMPLETIME"
                If prf_sendInt16Parameter(pName, pValue, "SET&TMC", 1, 99, "1 to 99 Sec", rlParameters) = False Then Return False
            Case "MCLDURATION"
                ' The follow-up control command runs only after the local value is accepted; a
                ' rejected value returns before reaching it.
                If prf_setInt32Parameter(pName, pValue, 60, 14400, "60 to 14400 Sec", rlParameters) = False Then Return False
                Dim vDeviceModel As String = CType(pr_daqDevice.GetParameter("DEVICEMODEL", False), String)
                ' The device model is read at this point so the "PADMCL" control command is built
                ' for the connected device.
                prs_sendControlCommand(vDeviceModel, "PADMCL", 0, 0)
            Case "MCLSTABILITYTIME"
                If prf_setInt32Parameter(pName, pValue, 60, 900, "60 to 900 Sec", rlParameters) = False Then Return False
            Case "MCLSTABILITYRANGE"
                ' Stability range is checked as a decimal between 1 and 10 and is set without a
                ' device command string.
                If prf_setDecParameter(pName, pValue, 1, 10, "1 to 10 µS", rlParameters) = False Then Return False
            Case "MCLSAMPLETIME"
                If prf_setInt16Parameter(pName, pValue, 1, 60, "1 to 60 Sec", rlParameters) = False Then Return False
            Case "SATDIFLIMIT"
                If prf_sendDecParameter(pName, pValue, "SET&SCA", 0, 20, "0 to 20 µS", rlParameters) = False Then Return False
            Case "BEEPCOUNT"
                If prf_setInt32Parameter(pName, pValue, 0, 99, "0 to 99", rlParameters) = False Then Return False
            Case "STANDBYTEMPERATURE"
                If prf_sendDecParameter(pName, pValue, "SET&TSB", -10, 10, "-10 to 10 °C", rlParameters) = False Then Return False
            Case "PROBECALIBRATIONDURATION"
                If prf_setInt16Parameter(pName, pValue, 1, 180, "1 to 180", rlParameters) = False Then Return False
                Dim vDeviceModel As String = CType(pr_daqDevice.GetParameter("DEVICEMODEL", False), String)
                ' Same pattern as MCLDURATION: the value is set first, then the "PADCEL" control
                ' command is sent with the device model.
                prs_sendControlCommand(vDeviceModel, "PADCEL", 0, 0)
            Case "SAMPLEPROBEOFFSET"
                If prf_sendDecParameter(pName, pValue, "SET&OFV", -1, 1, "-1 to 1 °C", rlParameters) = False Then Return False
            Case "BATHPROBEOFFSET"
                If prf_sendDecParameter(pName, pValue, "SET&OFB", -1, 1, "-1 to 1 °C", rlParameters) = False Then Return False
            Case "NTCOFFSET"
                If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&OFA", vCommandFlags) = False Then Return False
                If prf_sendDecParameter(pName, pValue, "SET&OFA", -5, 5, "-5.0 to 5.0 °C", rlParameters) = False Then Return False
            Case "CELLSERIAL"
                ' The range 1 to 65534 keeps the serial within four hex digits (65534 gives FFFE).
                ' AndAlso makes sure the conversions run only on numeric text.
                If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= 65534 AndAlso Math.Round(CDbl(pValue)) >= 1 Then
                    ' CInt and Math.Round both round halves to even, so the integer kept here
                    ' matches the one the range check accepted.
                    Dim vSerial As Integer = CInt(pValue)
                    Dim vSerialString As String
                    rlParameters.Text = ""
                    If pr_daqDevice.IsOpened() Then
                        ' The hex text is left-padded with four zeros and the last four characters
                        ' are kept. For example, 300 gives "12C", then "000012C", then "012C".
                        vSerialString = "0000" & Hex(vSerial)
                        pr_daqDevice.SetParameter("CELLSERIAL", vSerialString.Substring(vSerialString.Length - 4), False)
                        ' The cell start time is stamped with the current local time together with
                        ' the new serial.
                        pr_daqDevice.SetParameter("CELLSTARTDATETIME", Now, False)
                        Dim vDBFilePath As String = SharedFunctions.GetDBPath()
                        ' If the database does not open, the configuration is not saved, but the
                        ' counter resets and writes below still run.
                        If pr_dbFunc.OpenDB(vDBFilePath, "", "", "", "") Then
                            ' When a HOST parameter exists and has text, the host and MAC are
                            ' stored. Otherwise empty strings go in their place and only the port
                            ' is kept.
                            If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                            Else
                                pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), "", pr_daqDevice.GetParameter("PORT", False), "")
                            End If
                            pr_dbFunc.CloseDB()
                        End If
                        ' Each analysis counter is set to zero and then followed by its own write
                        ' command, so the device and the local values are cleared in pairs.
                        pr_daqDevice.SetParameter("PROBESATANALYSISNUMBER", 0, False)
                        pr_daqDevice.Write("SET&CST")
                        pr_daqDevice.SetParameter("PROBEMCOANALYSISNUMBER", 0, False)
                        pr_daqDevice.Write("SET&CMC")
                        pr_daqDevice.SetParameter("PROBEMCLANALYSISNUMBER", 0, False)
                        pr_daqDevice.Write("SET&CML")
                        ' After the counters, the probe calibration is reset and a plain
                        ' informational dialog is shown with the "CELLCONSTANTPAR" action.
                        ResetProbeCalibration()
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.PI_saveParameterInser
                        daqAlertMessage.Action = "CELLCONSTANTPAR"
                        prs_showDialog(daqAlertMessage)
                    Else
                        ' When the device is not open, nothing is stored and the caller gets False
                        ' with an explanation in the label.
                        rlParameters.Text = My.Resources.PI_saveParameterInserText
                        Return False
                    End If
                Else
                    ' Reached for text that is not numeric or that rounds outside 1 to 65534.
                    rlParameters.Text = My.Resources.PI_saveParameterInserText1
                    Return False
                End If
            Case "CELLCONSTANT"
                If prf_sendDecParameter(pName, pValue, "SET&CKS", 0.0, 2.0, "0,00 to 2,00", rlParameters) = False Then Return False
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = False
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_saveParameterMsg
                daqAlertMessage.Action = ""
                ' The dialog is shown only after the cell constant is accepted, and its action is
                ' empty.
                prs_showDialog(daqAlertMessage)
            Case "SATURATION0FACTOR"
                ' SET&PST carries both factors, so the other one goes out as the device has it.
                pr_daqDevice.SetParameter("SATURATION4FACTOR", pr_daqDevice.GetParameter("SATURATION4FACTOR", False), True)
                If prf_sendInt16Parameter(pName, pValue, "SET&PST", 0, 100, "0 to 100 %/C", rlParameters) = False Then Return False
            Case "SATURATION4FACTOR"
                ' Mirrors the SATURATION0FACTOR branch: the other factor is written back with its
                ' current value before the edited one is sent.
                pr_daqDevice.SetParameter("SATURATION0FACTOR", pr_daqDevice.GetParameter("SATURATION0FACTOR", False), True)
                If prf_sendInt16Parameter(pName, pValue, "SET&PST", 0, 100, "0 to 100 %/C", rlParameters) = False Then Return False
            Case "CORRECTIONFACTORMIN"
                If prf_setDecParameter(pName, pValue, 0, 6, "0 to 6", rlParameters) = False Then Return False
            Case "CORRECTIONFACTORMAX"
                If prf_setDecParameter(pName, pValue, 0, 6, "0 to 6", rlParameters) = False Then Return False
            ' Names without a branch fall through and the function returns True without doing
            ' anything.
            Case Else
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Looks up a name under the given action and returns "R" or "I". Any other action, or a name
    ''' not listed under its action, gives an empty string.
    ''' </summary>
    Private Function prf_getType(ByVal pName As String, ByVal pAction As String) As String
        Dim vParamName As String
        Select Case pAction
            Case "configuration"
                vParamName = pName
                ' The two probe offsets appear under both actions with the same code "R".
                If vParamName = "SAMPLEPROBEOFFSET" Then Return "R"
                If vParamName = "BATHPROBEOFFSET" Then Return "R"
                If vParamName = "SAMPLEPROBEFIRSTCALPOINT" Then Return "R"
                If vParamName = "SAMPLEPROBESECONDCALPOINT" Then Return "R"
                If vParamName = "BATHPROBEFIRSTCALPOINT" Then Return "R"
                If vParamName = "BATHPROBESECONDCALPOINT" Then Return "R"
                If vParamName = "CREATINGMONTH" Then Return "I"
                If vParamName = "CREATINGYEAR" Then Return "I"
                If vParamName = "SAMPLEPROBEBIAS" Then Return "I"
                If vParamName = "SAMPLEPROBESLOPE" Then Return "I"
                If vParamName = "BATHPROBEBIAS" Then Return "I"
                If vParamName = "BATHPROBESLOPE" Then Return "I"
                If vParamName = "ISTCWAITINGTIME" Then Return "I"
                If vParamName = "ISTCUPTEMP" Then Return "R"
                If vParamName = "ISTCDOWNTEMP" Then Return "R"
            Case "parameter"
                vParamName = pName
                ' Checks run in order and the first match returns; names missing from this list
                ' end up at the final Return "".
                If vParamName = "BATHSPEED" Then Return "I"
                If vParamName = "WORKINGTEMPERATURE" Then Return "R"
                If vParamName = "STANDBYTEMPERATURE" Then Return "R"
                If vParamName = "CORRECTIONFACTOR" Then Return "R"
                If vParamName = "CORRECTIONFACTORMIN" Then Return "R"
                If vParamName = "CORRECTIONFACTORMAX" Then Return "R"
                If vParamName = "SATDIFLIMIT" Then Return "R"
                If vParamName = "BEEPCOUNT" Then Return "I"
                If vParamName = "CELLCONSTANT" Then Return "R"
                If vParamName = "SAMPLEPROBEOFFSET" Then Return "R"
                If vParamName = "BATHPROBEOFFSET" Then Return "R"
                If vParamName = "NTCOFFSET" Then Return "R"
                If vParamName = "SATURATION0FACTOR" Then Return "R"
                If vParamName = "MCOMEMORIES" Then Return "I"
                If vParamName = "MCOSAMPLETIME" Then Return "I"
                If vParamName = "MCLDURATION" Then Return "I"
                If vParamName = "MCLSTABILITYTIME" Then Return "I"
                If vParamName = "MCLSTABILITYRANGE" Then Return "R"
                If vParamName = "MCLSAMPLETIME" Then Return "I"
                If vParamName = "PROBECALIBRATIONDURATION" Then Return "I"
                If vParamName = "CELLSERIAL" Then Return "I"
            Case Else
                Return ""
        End Select
        ' Reached when the action is known but the name matches none of its entries.
        Return ""
    End Function

    Private Function prf_setPars(ByVal pTypId As Integer, ByVal pAnalysisType As String, _
                                 ByVal pSampleType As String, ByRef pReserved As Boolean, _
                                 ByVal pSampleTime As String, ByVal pSampleMemories As String, _
                                 ByVal pMCLDuration As String, ByVal pNew As Boolean) As Boolean
        Dim vPars(2) As Object
        Return False
    End Function

End Class
