' Saves one named setting from the panel. prf_saveParameter picks a branch by parameter name. Some
' branches first check that the device protocol allows the matching transmit command under the
' device's command flags. Each branch then passes the text value, its bounds, a range caption and
' the rlParameters label to a helper. The helper either sends the value with a command code or
' stores it without one. CELLSERIAL has its own sequence of device, database and dialog steps.
' prf_getType maps a name and an action to a type letter.
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Interfaces
Imports TeltaVan.Devices.Data
Imports DA.Devices.Controls
Imports DA.Devices.Graphics
Imports DA.Communications.Protocols
Imports Telerik.WinControls.UI

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only when the name matches a branch and every check and helper call in that
    ''' branch succeeds. A helper returning False, or a disabled command, ends the call with False
    ''' at once. Nothing after that point in the branch runs, so trailing commands such as PADMCL
    ''' are not sent.
    ''' </summary>
    Private Function prf_saveParameter(ByVal pName As String, ByVal pValue As String) As Boolean
        ' The flags are fetched for every name, including names that never use them. Only
        ' WORKINGTEMPERATURE, BATHSPEED, CORRECTIONFACTOR and NTCOFFSET pass them to
        ' IsTxCmdEnabled.
        Dim rControlFlags As Integer() = CType(pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False), Integer())
        Dim rConnectionToDB As Boolean
        Dim rModel As String
        Dim rCommand As String
        Dim rValue As String
        Dim rInt As Integer
        Dim dbRel As String

        Select Case pName
            Case "PASSWORD"
                Me.SetPassword(pValue)
            Case "WORKINGTEMPERATURE"
                ' When the protocol reports SET&TMP as disabled for these flags, the value is
                ' neither range-checked nor sent.
                If Not pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&TMP", rControlFlags) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                ' The send helpers take a command code between the value and the bounds. The set
                ' helpers used elsewhere take no command code. Here the bounds are -15 and 40,
                ' matching the caption.
                If Not Me.prf_sendDecParameter("WORKINGTEMPERATURE", pValue, "SET&TMP", -15, 40, "-15 to 40 °C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "BATHSPEED"
                If Not pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&VLX", rControlFlags) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                ' The bounds 0 and 10 follow the "%*10" caption, so the user enters the speed in
                ' that unit.
                If Not Me.prf_sendInt16Parameter("BATHSPEED", pValue, "SET&VLX", 0, 10, "0 to 10 %*10", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "CORRECTIONFACTOR"
                If Not pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&FCO", rControlFlags) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                ' 9.9D is a Decimal literal, so the upper bound is exact rather than a binary
                ' Double.
                If Not Me.prf_sendDecParameter("CORRECTIONFACTOR", pValue, "SET&FCO", 0, 9.9D, "0 to 9,9 %/°C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "MCOMEMORIES"
                ' Unlike BATHSPEED, this branch has no IsTxCmdEnabled check, so SET&MMC goes to
                ' the helper whatever the flags say.
                If Not Me.prf_sendInt16Parameter("MCOMEMORIES", pValue, "SET&MMC", 1, 240, "1 to 240", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "MCOSAMPLETIME"
                If Not Me.prf_sendInt16Parameter("MCOSAMPLETIME", pValue, "SET&TMC", 1, 99, "1 to 99 Sec", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "MCLDURATION"
                ' The duration is handled by a set helper with no command code. The device is then
                ' notified separately through the PADMCL control command below.
                If Not Me.prf_setInt32Parameter("MCLDURATION", pValue, 60, 14400, "60 to 14400 Sec", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                ' The model text is passed to prs_sendControlCommand together with the command
                ' name and two zero arguments.
                rModel = CStr(Me.pr_daqDevice.GetParameter("DEVICEMODEL", False))
                Me.prs_sendControlCommand(rModel, "PADMCL", 0, 0)
            Case "MCLSTABILITYTIME"
                If Not Me.prf_setInt32Parameter("MCLSTABILITYTIME", pValue, 60, 900, "60 to 900 Sec", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "MCLSTABILITYRANGE"
                ' The range is 1 to 10 µS, held as a decimal value.
                If Not Me.prf_setDecParameter("MCLSTABILITYRANGE", pValue, 1, 10, "1 to 10 µS", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "MCLSAMPLETIME"
                If Not Me.prf_setInt16Parameter("MCLSAMPLETIME", pValue, 1, 60, "1 to 60 Sec", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "SATDIFLIMIT"
                If Not Me.prf_sendDecParameter("SATDIFLIMIT", pValue, "SET&SCA", 0, 20, "0 to 20 µS", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "BEEPCOUNT"
                ' A beep count of zero is accepted, unlike most counters here, which start at 1.
                If Not Me.prf_setInt32Parameter("BEEPCOUNT", pValue, 0, 99, "0 to 99", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "STANDBYTEMPERATURE"
                If Not Me.prf_sendDecParameter("STANDBYTEMPERATURE", pValue, "SET&TSB", -10, 10, "-10 to 10 °C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "PROBECALIBRATIONDURATION"
                If Not Me.prf_setInt16Parameter("PROBECALIBRATIONDURATION", pValue, 1, 180, "1 to 180", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                rModel = CStr(Me.pr_daqDevice.GetParameter("DEVICEMODEL", False))
                ' This follows the same pattern as MCLDURATION: the value is stored first, and
                ' PADCEL is sent only after the store succeeds.
                Me.prs_sendControlCommand(rModel, "PADCEL", 0, 0)
            Case "SAMPLEPROBEOFFSET"
                If Not Me.prf_sendDecParameter("SAMPLEPROBEOFFSET", pValue, "SET&OFV", -1, 1, "-1 to 1 °C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "BATHPROBEOFFSET"
                If Not Me.prf_sendDecParameter("BATHPROBEOFFSET", pValue, "SET&OFB", -1, 1, "-1 to 1 °C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "NTCOFFSET"
                If Not pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&OFA", rControlFlags) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                If Not Me.prf_sendDecParameter("NTCOFFSET", pValue, "SET&OFA", -5, 5, "-5.0 to 5.0 °C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "CELLSERIAL"
                ' AndAlso makes CDbl run only after IsNumeric passes. The 1 to 65534 range keeps
                ' the value within four hex digits.
                If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= 65534 AndAlso Math.Round(CDbl(pValue)) >= 1 Then
                    ' CInt and Math.Round both round half to even, so the accepted value and the
                    ' stored value agree. "65534.4" passes the check and becomes 65534. "0.5"
                    ' rounds to 0 and is rejected.
                    rInt = CInt(pValue)
                    Me.rlParameters.Text = ""
                    If (Me.pr_daqDevice.IsOpened()) Then
                        ' The value is left-padded with zeros and then cut to its last four
                        ' characters. For example, 255 gives "FF", then "0000FF", then "00FF".
                        ' 65534 gives "FFFE", then "0000FFFE", then "FFFE".
                        rValue = "0000" & Hex(rInt)
                        Me.pr_daqDevice.SetParameter("CELLSERIAL", rValue.Substring(rValue.Length - 4), False)

                        ' A new serial restarts the cell's start timestamp at the current local
                        ' time.
                        Me.pr_daqDevice.SetParameter("CELLSTARTDATETIME", Now(), False)

                        dbRel = SharedFunctions.GetDBPath()
                        ' The configuration is saved only if the database opens. If it does not
                        ' open, the save and CloseDB are skipped, but the counter resets and the
                        ' dialog below still run.
                        rConnectionToDB = Me.pr_dbFunc.OpenDB(dbRel, "", "", "", "")
                        If rConnectionToDB Then
                            ' A HOST entry that compares greater than the empty string sends host,
                            ' port and MAC along with the configuration. Otherwise only type,
                            ' connection and port are sent, with host and MAC blank.
                            If Me.pr_daqDevice.IsParameter("HOST") AndAlso Me.pr_daqDevice.GetParameter("HOST", False) > "" Then
                                Me.pr_dbFunc.SaveConfiguration(Me.pr_daqDevice, CType(Me.pr_daqDevice.GetParameter("DEVICETYPE", False), String),
                                                               CType(Me.pr_daqDevice.GetParameter("DEVICECONNECTION", False), String), CType(Me.pr_daqDevice.GetParameter("HOST", False), String), CType(Me.pr_daqDevice.GetParameter("PORT", False), String), CType(Me.pr_daqDevice.GetParameter("MAC", False), String))
                            Else
                                Me.pr_dbFunc.SaveConfiguration(Me.pr_daqDevice, CType(Me.pr_daqDevice.GetParameter("DEVICETYPE", False), String),
                                                               CType(Me.pr_daqDevice.GetParameter("DEVICECONNECTION", False), String), "", CType(Me.pr_daqDevice.GetParameter("PORT", False), String), "")
                            End If
                            ' CloseDB runs only on the branch where OpenDB returned True.
                            Me.pr_dbFunc.CloseDB()
                        End If
                        ' Each of the three analysis counters is zeroed locally and then followed
                        ' by its own device write: SET&CST, SET&CMC and SET&CML.
                        Me.pr_daqDevice.SetParameter("PROBESATANALYSISNUMBER", 0, False)
                        Me.pr_daqDevice.Write("SET&CST")
                        Me.pr_daqDevice.SetParameter("PROBEMCOANALYSISNUMBER", 0, False)
                        Me.pr_daqDevice.Write("SET&CMC")
                        Me.pr_daqDevice.SetParameter("PROBEMCLANALYSISNUMBER", 0, False)
                        Me.pr_daqDevice.Write("SET&CML")

                        ' The probe calibration is reset after the counters, whenever the serial
                        ' changes while the device is open.
                        Call Me.ResetProbeCalibration()

                        Me.daqAlertMessage.AlertEnabled = False
                        Me.daqAlertMessage.YesNo = False
                        Me.daqAlertMessage.OnlyWait = False
                        ' The action tag is "CELLCONSTANTPAR". The CELLCONSTANT branch below sets
                        ' an empty action instead.
                        Me.daqAlertMessage.Message = My.Resources.PI_saveParameterInser
                        Me.daqAlertMessage.Action = "CELLCONSTANTPAR"
                        Me.prs_showDialog(Me.daqAlertMessage)
                    Else
                        ' When the device is closed, nothing is stored, no timestamp is set and no
                        ' command is written.
                        Me.rlParameters.Text = My.Resources.PI_saveParameterInserText
                        prf_saveParameter = False
                        Exit Function
                    End If
                Else
                    ' This message covers both a non-numeric entry and a value outside 1 to 65534.
                    Me.rlParameters.Text = My.Resources.PI_saveParameterInserText1
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "CELLCONSTANT"
                ' The cell constant is sent with SET&CKS, bounded between 0 and 2. A confirmation
                ' dialog is shown only after the send succeeds.
                If Not Me.prf_sendDecParameter("CELLCONSTANT", pValue, "SET&CKS", 0, 2, "0,00 to 2,00", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
                Me.daqAlertMessage.AlertEnabled = False
                Me.daqAlertMessage.YesNo = False
                Me.daqAlertMessage.OnlyWait = False
                Me.daqAlertMessage.Message = My.Resources.PI_saveParameterMsg
                Me.daqAlertMessage.Action = ""
                Me.prs_showDialog(Me.daqAlertMessage)
            Case "SATURATION0FACTOR"
                ' SET&PST carries both factors, so the other one goes out as the device has it.
                Me.pr_daqDevice.SetParameter("SATURATION4FACTOR", Me.pr_daqDevice.GetParameter("SATURATION4FACTOR", False), True)
                If Not Me.prf_sendInt16Parameter("SATURATION0FACTOR", pValue, "SET&PST", 0, 100, "0 to 100 %/C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "SATURATION4FACTOR"
                ' This mirrors SATURATION0FACTOR. The zero factor is re-set from its current value
                ' with the last argument True before SET&PST goes out.
                Me.pr_daqDevice.SetParameter("SATURATION0FACTOR", Me.pr_daqDevice.GetParameter("SATURATION0FACTOR", False), True)
                If Not Me.prf_sendInt16Parameter("SATURATION4FACTOR", pValue, "SET&PST", 0, 100, "0 to 100 %/C", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "CORRECTIONFACTORMIN"
                ' The minimum and maximum are each checked only against 0 to 6, not against each
                ' other. A minimum above the maximum is therefore accepted.
                If Not Me.prf_setDecParameter("CORRECTIONFACTORMIN", pValue, 0.0, 6.0, "0 to 6", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case "CORRECTIONFACTORMAX"
                If Not Me.prf_setDecParameter("CORRECTIONFACTORMAX", pValue, 0.0, 6.0, "0 to 6", Me.rlParameters) Then
                    prf_saveParameter = False
                    Exit Function
                End If
            Case Else
                ' No assignment happens before the exit, so an unknown name returns the Boolean
                ' default of False without touching the device or the label.
                Exit Function
        End Select
        ' This line is reached by PASSWORD unconditionally, and by every other matched branch
        ' whose checks all passed.
        prf_saveParameter = True
    End Function

    ''' <summary>
    ''' Returns "R" or "I" for names recognised under the "configuration" or "parameter" action, and
    ''' an empty string otherwise. The same name can be classified differently under each action.
    ''' </summary>
    Private Function prf_getType(ByVal pName As String, ByVal pAction As String) As String

        Select Case pAction
            Case "configuration"
                Select Case pName
                    ' The probe offsets appear here and again under "parameter", and both lists
                    ' classify them as "R".
                    Case "SAMPLEPROBEOFFSET", "BATHPROBEOFFSET", "SAMPLEPROBEFIRSTCALPOINT", "SAMPLEPROBESECONDCALPOINT", "BATHPROBEFIRSTCALPOINT", "BATHPROBESECONDCALPOINT"
                        Return "R"
                    Case "CREATINGMONTH", "CREATINGYEAR", "SAMPLEPROBEBIAS", "SAMPLEPROBESLOPE", "BATHPROBEBIAS", "BATHPROBESLOPE", "ISTCWAITINGTIME"
                        Return "I"
                    Case "ISTCUPTEMP", "ISTCDOWNTEMP"
                        Return "R"
                    Case Else
                        Return ""
                End Select
            Case "parameter"
                Select Case pName
                    Case "BATHSPEED"
                        Return "I"
                    Case "WORKINGTEMPERATURE", "STANDBYTEMPERATURE", "CORRECTIONFACTOR", "CORRECTIONFACTORMIN", "CORRECTIONFACTORMAX", "SATDIFLIMIT"
                        Return "R"
                    Case "BEEPCOUNT"
                        Return "I"
                    ' SATURATION0FACTOR is listed as "R", but SATURATION4FACTOR and PASSWORD fall
                    ' through to an empty string.
                    Case "CELLCONSTANT", "SAMPLEPROBEOFFSET", "BATHPROBEOFFSET", "NTCOFFSET", "SATURATION0FACTOR"
                        Return "R"
                    Case "MCOMEMORIES", "MCOSAMPLETIME", "MCLDURATION", "MCLSTABILITYTIME"
                        Return "I"
                    Case "MCLSTABILITYRANGE"
                        Return "R"
                    ' CELLSERIAL is classed as "I", the same class as the other integer entries,
                    ' even though prf_saveParameter stores it as four hex characters.
                    Case "MCLSAMPLETIME", "PROBECALIBRATIONDURATION", "CELLSERIAL"
                        Return "I"
                    Case Else
                        Return ""
                End Select
            ' Any action other than the two literal strings gives an empty result, whatever the
            ' name.
            Case Else
                Return ""
        End Select

    End Function

End Class
