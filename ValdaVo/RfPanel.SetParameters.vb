' Keeps three parameter list views on the form (lvParameters, lvReadOnlyPars, lvConfiguration) in
' step with the device, and checks text typed by the user before it reaches pr_daqDevice. The list
' helpers add a row keyed by the parameter name on first sight and afterwards only refresh its
' value. The "send" validators store the value with SetParameter(..., True) and then Write a
' command, while the "set" validators store with False and write nothing. Every validator clears
' or fills the RadLabel it is given and returns False on failure. prf_saveConfiguration picks the
' validator, range and command for each configuration name and checks the device's command flags
' first.
Imports System.Timers
Imports TeltaVan.Devices.Controllers
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports TeltaVan
Imports TeltaVan.Utilities

Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Adds or updates one row of lvParameters. A new row gets three columns (an empty marker cell,
    ''' the description and the value), and its style is chosen once, at creation. Later calls with
    ''' the same key change only the value column, so a changed description or style rule does not
    ''' reach an existing row.
    ''' </summary>
    Private Sub prs_setParameter(ByVal pKey As String, ByVal pDescription As String, _
                                 ByVal pValue As String)
        ' Items(key) looks the row up by its Name and gives Nothing when no row has that key.
        Dim lsvi As ListViewItem = lvParameters.Items(pKey)
        If lsvi Is Nothing Then
            ' Add(key, text, imageKey) sets the row's Name to pKey, which lets the lookup above
            ' find it on the next call.
            lsvi = lvParameters.Items.Add(pKey, "", "")
            lsvi.SubItems(0).Text = ""
            lsvi.SubItems.Add(pDescription)
            lsvi.SubItems.Add(pValue)
            ' The checks run in a fixed order: a TITLE- prefix wins over a "read only"
            ' description, and that wins over a CLICK- prefix. A key "CLICK-X" whose description
            ' contains "read only" therefore gets the blue style, not the yellow one. Contains is
            ' case-sensitive, so "Read only" does not match.
            If pKey.StartsWith("TITLE-") Then
                lsvi.Font = New Font(lvParameters.Font, FontStyle.Bold)
                lsvi.BackColor = Color.DarkGray
                ' True makes every column use the row's bold font and dark gray background.
                lsvi.UseItemStyleForSubItems = True
            Else
                If pDescription.Contains("read only") Then
                    ' False is required here, otherwise the per-column colours and fonts set below
                    ' would be ignored.
                    lsvi.UseItemStyleForSubItems = False
                    lsvi.SubItems(0).BackColor = Color.Blue
                    lsvi.SubItems(0).Text = ""
                    lsvi.SubItems(1).Font = New Font(lvParameters.Font, FontStyle.Bold)
                    lsvi.SubItems(1).ForeColor = Color.Blue
                    lsvi.SubItems(2).Font = New Font(lvParameters.Font, FontStyle.Bold)
                    lsvi.SubItems(2).ForeColor = Color.Blue
                Else
                    ' CLICK- rows show "..." on a yellow marker cell.
                    If pKey.StartsWith("CLICK-") Then
                        lsvi.UseItemStyleForSubItems = False
                        lsvi.SubItems(0).BackColor = Color.Yellow
                        lsvi.SubItems(0).ForeColor = Color.Red
                        lsvi.SubItems(0).Text = "..."
                        lsvi.SubItems(1).ForeColor = Color.Red
                    Else
                        ' Only plain editable rows get a tooltip.
                        lsvi.ToolTipText = "SET " & pDescription
                    End If
                End If
            End If
        Else
            ' On an update only the value column is rewritten.
            lsvi.SubItems(2).Text = pValue
            ' Each update of the PASSWORD row clears its marker cell again.
            If pKey = "PASSWORD" Then lsvi.SubItems(0).Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Removing a key that has no row does nothing, so callers need not check first.
    ''' </summary>
    Private Sub prs_removeConfParameter(ByVal pKey As String)
        Dim lsvi As ListViewItem

        lsvi = lvConfiguration.Items(pKey)
        If lsvi IsNot Nothing Then lsvi.Remove()
    End Sub

    Private Sub prs_removeParameter(ByVal pKey As String)
        Dim lsvi As ListViewItem

        lsvi = lvParameters.Items(pKey)
        If lsvi IsNot Nothing Then lsvi.Remove()
    End Sub

    Private Sub prs_removeReadOnlyParameter(ByVal pKey As String)
        Dim lsvi As ListViewItem

        lsvi = lvReadOnlyPars.Items(pKey)
        If lsvi IsNot Nothing Then lsvi.Remove()
    End Sub

    ''' <summary>
    ''' The read-only list has two columns: the description sits in the row's own text (column 0)
    ''' and the value in column 1.
    ''' </summary>
    Private Sub prs_setReadOnlyParameter(ByVal pKey As String, ByVal pDescription As String, _
                                         ByVal pValue As String)
        Dim lsvi As ListViewItem = lvReadOnlyPars.Items(pKey)

        If lsvi Is Nothing Then
            lsvi = lvReadOnlyPars.Items.Add(pKey, "", "")
            lsvi.SubItems(0).Text = pDescription
            lsvi.SubItems.Add(pValue)
            If pKey.StartsWith("TITLE-") Then
                ' The bold font is built from the row's own font rather than from the list's font.
                lsvi.Font = New Font(lsvi.Font, FontStyle.Bold)
                lsvi.BackColor = Color.DarkGray
                lsvi.UseItemStyleForSubItems = True
            End If
        Else
            ' Only the value changes on an update, as in prs_setParameter.
            lsvi.SubItems(1).Text = pValue
        End If
    End Sub

    ''' <summary>
    ''' Checks an integer entry against pMin..pMax, stores it and writes pCommand to the device.
    ''' Non-numeric or out-of-range text shows the range hint, and a device that is not open shows
    ''' another message. Either way nothing is stored.
    ''' </summary>
    Private Function prf_sendInt16Parameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pCommand As String, ByVal pMin As Int16, ByVal pMax As Int16, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim p As Int16

        ' AndAlso stops CDbl from running on non-numeric text. Math.Round rounds fractions instead of
        ' rejecting them, so "2.5" passes as 2. A numeric string outside the range gets the range
        ' message.
        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            ' CInt also rounds half to even, so it gives the same whole number that the range
            ' check tested, and that value fits the Int16 range.
            p = CInt(pValue)
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                ' The value is stored before the command is written.
                pr_daqDevice.SetParameter(pKey, p, True)
                pr_daqDevice.Write(pCommand)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt16ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt16ParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same checks as prf_sendInt16Parameter, but no command is written. The ISTC cases in
    ''' prf_saveConfiguration follow a success with their own control command.
    ''' </summary>
    Private Function prf_setInt16Parameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pMin As Int16, ByVal pMax As Int16, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim p As Int16

        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            p = CInt(pValue)
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                pr_daqDevice.SetParameter(pKey, p, False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt16ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt16ParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Int32 variant of the send path. The range test is done on Doubles, so limits near the Int32
    ''' bounds compare without overflow before CInt runs.
    ''' </summary>
    Private Function prf_sendInt32Parameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pCommand As String, ByVal pMin As Int32, ByVal pMax As Int32, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean

        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                pr_daqDevice.SetParameter(pKey, CInt(pValue), True)
                pr_daqDevice.Write(pCommand)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt32ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt32ParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Int32 store-only variant, with no command write.
    ''' </summary>
    Private Function prf_setInt32Parameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pMin As Int32, ByVal pMax As Int32, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean

        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                pr_daqDevice.SetParameter(pKey, CInt(pValue), False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt32ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt32ParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Decimal variant that does no rounding. The text is converted by ldaf.GetCDec and compared as
    ''' a Decimal, so with limits -1..1 "0.5" passes and "1.2" fails. Non-numeric and out-of-range
    ''' input show the same range message.
    ''' </summary>
    Private Function prf_sendDecParameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pCommand As String, ByVal pMin As Decimal, ByVal pMax As Decimal, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim ldaf As New daFunctions
        Dim p As Decimal

        If IsNumeric(pValue) Then
            p = ldaf.GetCDec(pValue)
            If p <= pMax AndAlso p >= pMin Then
                pLabel.Text = ""
                If pr_daqDevice.IsOpened() = True Then
                    pr_daqDevice.SetParameter(pKey, p, True)
                    pr_daqDevice.Write(pCommand)
                    Return True
                Else
                    pLabel.Text = My.Resources.PI_sendDecParameterText
                    Return False
                End If
            Else
                pLabel.Text = My.Resources.PI_sendDecParameterText2 & "(" & pRange & ")"
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendDecParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts text only when its length equals pLength exactly. Len gives 0 for Nothing. With
    ''' pLength 4, "AB12" passes and "AB1" shows the range hint.
    ''' </summary>
    Private Function prf_sendTextParameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pCommand As String, ByVal pLength As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        If Len(pValue) = pLength Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                pr_daqDevice.SetParameter(pKey, pValue, True)
                pr_daqDevice.Write(pCommand)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendTextParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendTextParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Store-only text variant with the same exact-length rule.
    ''' </summary>
    Private Function prf_setTextParameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pLength As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        If Len(pValue) = pLength Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened() = True Then
                pr_daqDevice.SetParameter(pKey, pValue, False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendTextParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendTextParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Store-only decimal variant. Its messages come from the PI_setDec resources rather than
    ''' PI_sendDec.
    ''' </summary>
    Private Function prf_setDecParameter(ByVal pKey As String, ByVal pValue As String, _
       ByVal pMin As Decimal, ByVal pMax As Decimal, _
       ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim ldaf As New daFunctions
        Dim p As Decimal

        If IsNumeric(pValue) Then
            p = ldaf.GetCDec(pValue)
            If p <= pMax AndAlso p >= pMin Then
                pLabel.Text = ""
                If pr_daqDevice.IsOpened() = True Then
                    pr_daqDevice.SetParameter(pKey, p, False)
                    Return True
                Else
                    pLabel.Text = My.Resources.PI_setDecParameterText
                    Return False
                End If
            Else
                pLabel.Text = My.Resources.PI_setDecParameterText2 & "(" & pRange & ")"
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_setDecParameterText2 & "(" & pRange & ")"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Applies one configuration value chosen by pName. It returns False when a command flag is
    ''' off, when validation fails, when the device is closed or when the name is unknown, and True
    ''' otherwise. The TESTMODE branch has no Return False, so it reaches the final Return True
    ''' whatever VerifyPassword or OpenDB returned.
    ''' </summary>
    Private Function prf_saveConfiguration(ByVal pName As String, ByVal pValue As String) As Boolean
        ' The flag array is read once and shared by all the IsTxCmdEnabled checks below. CType
        ' throws if the parameter does not hold an Int32 array.
        Dim lobj As Object = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
        Dim lda() As Int32 = CType(lobj, Int32())
        Dim l As String


        Select Case pName
            ' The ISTC cases store the value without a write and then send a control command built
            ' from the device model. ISTCUPTEMP and ISTCDOWNTEMP both send "PAIST2".
            Case "ISTCWAITINGTIME"
                If prf_setInt16Parameter("ISTCWAITINGTIME", pValue, 1, 60, _
                                         "1 to 60", rlConfiguration) = False Then
                    Return False
                Else
                    l = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                    prs_sendControlCommand(l, "PAIST1", 0, 0)
                End If
            Case "ISTCUPTEMP"
                If prf_setDecParameter("ISTCUPTEMP", pValue, 10, 40, _
                                       "10 to 40", rlConfiguration) = False Then
                    Return False
                Else
                    l = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                    prs_sendControlCommand(l, "PAIST2", 0, 0)
                End If
            Case "ISTCDOWNTEMP"
                If prf_setDecParameter("ISTCDOWNTEMP", pValue, -6, 6, _
                                       "-6 to 6", rlConfiguration) = False Then
                    Return False
                Else
                    l = CStr(pr_daqDevice.GetParameter("DEVICEMODEL", False))
                    prs_sendControlCommand(l, "PAIST2", 0, 0)
                End If

            Case "TESTMODE"
                ' The mode is stored only after the password check passes, and the whole device
                ' configuration is then saved to the database.
                If VerifyPassword(True, True) = True Then
                    pr_daqDevice.SetParameter("TESTMODE", pValue, False)
                    Dim lpath As String = SharedFunctions.GetDBPath()
                    If pr_dbFunc.OpenDB(lpath, "", "", "", "") = True Then
                        ' Host and MAC are saved only when a HOST parameter exists and has a
                        ' value. Otherwise empty host and MAC are passed with the same type,
                        ' connection and port.
                        If pr_daqDevice.IsParameter("HOST") AndAlso pr_daqDevice.GetParameter("HOST", False) > "" Then
                            pr_dbFunc.SaveConfiguration(pr_daqDevice, CStr(pr_daqDevice.GetParameter("DEVICETYPE", False)), _
                                                    CStr(pr_daqDevice.GetParameter("DEVICECONNECTION", False)), _
                                                    CStr(pr_daqDevice.GetParameter("HOST", False)), _
                                                    CStr(pr_daqDevice.GetParameter("PORT", False)), _
                                                    CStr(pr_daqDevice.GetParameter("MAC", False)))
                        Else
                            pr_dbFunc.SaveConfiguration(pr_daqDevice, CStr(pr_daqDevice.GetParameter("DEVICETYPE", False)), _
                                                    CStr(pr_daqDevice.GetParameter("DEVICECONNECTION", False)), _
                                                    "", CStr(pr_daqDevice.GetParameter("PORT", False)), "")
                        End If
                        ' The database is closed only inside the branch where OpenDB succeeded.
                        pr_dbFunc.CloseDB()
                    End If
                End If

            Case "SERIAL"
                ' When the command is disabled the method returns False without touching
                ' rlConfiguration, so the label keeps whatever it showed before. Every
                ' flag-checked case below does the same.
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&MAT", lda) = False Then
                    Return False
                End If
                ' The serial number must round to 1..65534 and is sent as four hex digits.
                If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= 65534 AndAlso Math.Round(CDbl(pValue)) >= 1 Then
                    Dim lsn As Int32 = CInt(pValue)
                    Dim p As String
                    rlConfiguration.Text = ""
                    If pr_daqDevice.IsOpened() = True Then
                        ' Padding with zeros and keeping the last four characters gives a fixed
                        ' width. For example, 300 gives Hex "12C", then "000012C", then "012C",
                        ' and 65534 gives "FFFE".
                        p = "0000" & Hex(lsn)
                        pr_daqDevice.SetParameter("SERIAL", _
                            p.Substring(p.Length - 4), True)
                        pr_daqDevice.Write("SET&MAT")
                    Else
                        rlConfiguration.Text = My.Resources.PI_saveConfigurationText
                        Return False
                    End If
                Else
                    rlConfiguration.Text = My.Resources.PI_saveConfigurationText1
                    Return False
                End If
            Case "CREATINGMONTH"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&MAT", lda) = False Then
                    Return False
                End If
                ' Month and year share the SET&MAT command with the serial number, so each of them
                ' is written on its own with the same command.
                If prf_sendInt16Parameter("CREATINGMONTH", pValue, "SET&MAT", _
                                          1, 12, "1 to 12", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "CREATINGYEAR"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&MAT", lda) = False Then
                    Return False
                End If
                If prf_sendInt16Parameter("CREATINGYEAR", pValue, "SET&MAT", _
                                                      1, 99, "1 to 99", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "SAMPLEPROBEBIAS"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&BSV", lda) = False Then
                    Return False
                End If
                ' Bias and slope use -32000..32767, checked on the rounded value.
                If prf_sendInt16Parameter("SAMPLEPROBEBIAS", pValue, "SET&BSV", _
                                       -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then
                    Return False
                Else

                End If

            Case "SAMPLEPROBESLOPE"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&SLV", lda) = False Then
                    Return False
                End If
                If prf_sendInt16Parameter("SAMPLEPROBESLOPE", pValue, "SET&SLV", _
                                       -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "SAMPLEPROBEOFFSET"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&OFV", lda) = False Then
                    Return False
                End If
                ' The probe offsets are decimals limited to -1..1.
                If prf_sendDecParameter("SAMPLEPROBEOFFSET", pValue, "SET&OFV", _
                                       -1, 1, "-1 to 1 °C", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "BATHPROBEBIAS"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&BSB", lda) = False Then
                    Return False
                End If
                If prf_sendInt16Parameter("BATHPROBEBIAS", pValue, "SET&BSB", _
                                       -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "BATHPROBESLOPE"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&SLB", lda) = False Then
                    Return False
                End If
                If prf_sendInt16Parameter("BATHPROBESLOPE", pValue, "SET&SLB", _
                                       -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then
                    Return False
                Else

                End If
            Case "BATHPROBEOFFSET"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&OFB", lda) = False Then
                    Return False
                End If
                If prf_sendDecParameter("BATHPROBEOFFSET", pValue, "SET&OFB", _
                                       -1, 1, "-1 to 1 °C", rlConfiguration) = False Then
                    Return False
                Else

                End If


            Case "NTCOFFSET"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&OFA", lda) = False Then
                    Return False
                End If
                ' The NTC offset allows a wider -5..5 range.
                If prf_sendDecParameter("NTCOFFSET", pValue, "SET&OFA", _
                                       -5, 5, "-5.0 to 5.0 °C", rlConfiguration) = False Then
                    Return False
                Else
                End If


            Case "CELLCONSTANT"
                If pr_daqDevice.GetProtocol().IsTxCmdEnabled("SET&CKS", lda) = False Then
                    Return False
                End If
                ' The cell constant accepts 0 to 2 inclusive. The range text is shown as given.
                If prf_sendDecParameter("CELLCONSTANT", pValue, "SET&CKS", _
                                       0, 2, "0,00 to 2,00", rlConfiguration) = False Then

                    Return False
                Else

                End If
            ' An unknown name is rejected without any label message.
            Case Else
                Return False
        End Select
        Return True

    End Function


End Class
