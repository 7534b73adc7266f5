' Validates values typed by the user and stores them on the pr_daqDevice, and keeps three list
' views (parameters, read-only parameters, configuration) in sync by parameter key. The "send"
' helpers store a value with True as the last SetParameter argument and then Write a device
' command; the "set" helpers pass False and write nothing. Each helper reports problems through
' the RadLabel it is given. prf_saveConfiguration routes a named configuration entry to the right
' helper, first checking the command against the DEVICECOMMANDFLAGS read once at its start. Every
' device call is skipped when the device is not open.
Imports System.Management
Imports System.ServiceModel
Imports Telerik.WinControls.UI
Imports TeltaVan.Utilities
Imports TeltaVan.Interfaces
Imports An.Common.Database.Models
Imports TeltaVan.Devices
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Protocols.HostProtocols

Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm
    '
    ' Private members
    '
    '
    ' Designer variables
    '
    '
    Private Sub prs_setParameter(ByVal pKey As String, ByVal pDescription As String, ByVal pValue As String)
        '
        ' Check parameter
        '
        Dim lvItem As ListViewItem = lvParameters.Items(pKey)
        ' Items(pKey) looks the row up by its Name, so a row is created only on the first call for
        ' a key. Description and styling are fixed at creation; later calls only refresh the
        ' value.
        If lvItem Is Nothing Then
            ' This Add overload takes key, text and image key, so pKey becomes the Name used by
            ' later lookups and removals.
            lvItem = lvParameters.Items.Add(pKey, "", "")
            '
            lvItem.SubItems(0).Text = ""
            ' Column layout is 0 = marker, 1 = description, 2 = value, which the update branch and
            ' the PASSWORD reset rely on.
            lvItem.SubItems.Add(pDescription)
            lvItem.SubItems.Add(pValue)
            '
            If pKey.StartsWith("TITLE-") Then
                lvItem.Font = New System.Drawing.Font(lvParameters.Font, FontStyle.Bold)
                lvItem.BackColor = Color.DarkGray
                ' With True the row font and colour cover every column, so the whole title row
                ' shows bold on dark gray.
                lvItem.UseItemStyleForSubItems = True
            ElseIf pDescription.Contains("read only") Then
                ' Must be False, or the per-column colours and fonts set below would be ignored in
                ' favour of the row style.
                lvItem.UseItemStyleForSubItems = False
                lvItem.SubItems(0).BackColor = Color.Blue
                lvItem.SubItems(0).Text = ""
                lvItem.SubItems(1).Font = New System.Drawing.Font(lvParameters.Font, FontStyle.Bold)
                lvItem.SubItems(1).ForeColor = Color.Blue
                lvItem.SubItems(2).Font = New System.Drawing.Font(lvParameters.Font, FontStyle.Bold)
                lvItem.SubItems(2).ForeColor = Color.Blue
            ElseIf pKey.StartsWith("CLICK-") Then
                ' As above, per-column styling only shows with this set to False; the "..." marker
                ' marks the row as clickable.
                lvItem.UseItemStyleForSubItems = False
                lvItem.SubItems(0).BackColor = Color.Yellow
                lvItem.SubItems(0).ForeColor = Color.Red
                lvItem.SubItems(0).Text = "..."
                lvItem.SubItems(1).ForeColor = Color.Red
            Else
                ' Only ordinary editable rows get a tooltip; title, read-only and clickable rows
                ' do not.
                lvItem.ToolTipText = "SET " + pDescription
            End If
        Else
            ' Only the value column changes on update, so a description passed in later calls is
            ' ignored.
            lvItem.SubItems(2).Text = pValue
            ' The PASSWORD row has its marker column cleared on every update.
            If pKey = "PASSWORD" Then lvItem.SubItems(0).Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Each remove helper does nothing when no row has the key, so callers need not check first.
    ''' </summary>
    Private Sub prs_removeConfParameter(ByVal pKey As String)
        '
        Dim lvItem As ListViewItem = lvConfiguration.Items(pKey)
        If lvItem IsNot Nothing Then lvItem.Remove()
        '
    End Sub
    Private Sub prs_removeParameter(ByVal pKey As String)
        '
        Dim lvItem As ListViewItem = lvParameters.Items(pKey)
        If lvItem IsNot Nothing Then lvItem.Remove()
        '
    End Sub
    Private Sub prs_removeReadOnlyParameter(ByVal pKey As String)
        '
        Dim lvItem As ListViewItem = lvReadOnlyPars.Items(pKey)
        If lvItem IsNot Nothing Then lvItem.Remove()
        '
    End Sub
    ''' <summary>
    ''' The read-only list has only two columns: description in column 0 and value in column 1.
    ''' </summary>
    Private Sub prs_setReadOnlyParameter(ByVal pKey As String, ByVal pDescription As String, ByVal pValue As String)
        '
        ' Check parameter
        '
        Dim lvItem As ListViewItem = lvReadOnlyPars.Items(pKey)
        If lvItem Is Nothing Then
            lvItem = lvReadOnlyPars.Items.Add(pKey, "", "")
            '
            lvItem.SubItems(0).Text = pDescription
            lvItem.SubItems.Add(pValue)
            '
            If pKey.StartsWith("TITLE-") Then
                ' The bold font here is derived from the item's own font, not from the list view's
                ' font as in prs_setParameter.
                lvItem.Font = New System.Drawing.Font(lvItem.Font, FontStyle.Bold)
                lvItem.BackColor = Color.DarkGray
                lvItem.UseItemStyleForSubItems = True
            End If
        Else
            lvItem.SubItems(1).Text = pValue
        End If
    End Sub
    ''' <summary>
    ''' Validation rounds the value before the range test, and Math.Round rounds halves to even, as
    ''' CInt does, so both agree. For example "12.5" with range 1..12 rounds to 12 and passes, and
    ''' CInt gives 12; "13.5" rounds to 14 and fails.
    ''' </summary>
    Private Function prf_sendInt16Parameter(ByVal pKey As String, ByVal pValue As String, ByVal pCommand As String, ByVal pMin As Int16, ByVal pMax As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        '
        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            Dim lValue As Int16 = CInt(pValue)
            '
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                ' The value is stored before the command is written, so Write runs after the new
                ' value is already on the device object.
                Call pr_daqDevice.SetParameter(pKey, lValue, True)
                Call pr_daqDevice.Write(pCommand)
                Return True
            Else
                ' When the device is closed, nothing is stored and the caller gets False.
                pLabel.Text = My.Resources.PI_sendInt16ParameterText
                Return False
            End If
        Else
            ' pRange is only used for this message; the real limits are pMin and pMax.
            pLabel.Text = My.Resources.PI_sendInt16ParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Same validation as prf_sendInt16Parameter, but it writes no command. prf_saveConfiguration
    ''' uses it for the ISTC entries, which follow up with a control command of their own.
    ''' </summary>
    Private Function prf_setInt16Parameter(ByVal pKey As String, ByVal pValue As String, ByVal pMin As Int16, ByVal pMax As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        '
        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            Dim lValue As Int16 = CInt(pValue)
            '
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                Call pr_daqDevice.SetParameter(pKey, lValue, False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt16ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt16ParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Int32 counterpart of the send helper, with the same rounding example; the value goes
    ''' straight from CInt into SetParameter.
    ''' </summary>
    Private Function prf_sendInt32Parameter(ByVal pKey As String, ByVal pValue As String, ByVal pCommand As String, ByVal pMin As Int32, ByVal pMax As Int32, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        '
        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            '
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                Call pr_daqDevice.SetParameter(pKey, CInt(pValue), True)
                Call pr_daqDevice.Write(pCommand)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt32ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt32ParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Int32 store-only variant: it validates as above and writes no command.
    ''' </summary>
    Private Function prf_setInt32Parameter(ByVal pKey As String, ByVal pValue As String, ByVal pMin As Int32, ByVal pMax As Int32, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        '
        If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= pMax AndAlso Math.Round(CDbl(pValue)) >= pMin Then
            '
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                Call pr_daqDevice.SetParameter(pKey, CInt(pValue), False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendInt32ParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendInt32ParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Here the range test uses the daFunctions.GetCDec result without rounding. GetCDec is reached
    ''' only after IsNumeric passes. Non-numeric and out-of-range input show the same message.
    ''' </summary>
    Private Function prf_sendDecParameter(ByVal pKey As String, ByVal pValue As String, ByVal pCommand As String, ByVal pMin As Decimal, ByVal pMax As Decimal, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim lFunc As New daFunctions
        Dim lValue As Decimal
        If IsNumeric(pValue) Then
            lValue = lFunc.GetCDec(pValue)
            If lValue <= pMax AndAlso lValue >= pMin Then
                pLabel.Text = ""
                If pr_daqDevice.IsOpened Then
                    Call pr_daqDevice.SetParameter(pKey, lValue, True)
                    Call pr_daqDevice.Write(pCommand)
                    Return True
                Else
                    pLabel.Text = My.Resources.PI_sendDecParameterText
                    Return False
                End If
            Else
                pLabel.Text = My.Resources.PI_sendDecParameterText2 + "(" + pRange + ")"
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendDecParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' The text must have exactly pLength characters, no more and no fewer. Len of Nothing is 0, so
    ''' a missing value fails unless pLength is 0.
    ''' </summary>
    Private Function prf_sendTextParameter(ByVal pKey As String, ByVal pValue As String, ByVal pCommand As String, ByVal pLength As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        If Len(pValue) = pLength Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                Call pr_daqDevice.SetParameter(pKey, pValue, True)
                Call pr_daqDevice.Write(pCommand)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendTextParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendTextParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Store-only text variant: the same length rule, with no command written.
    ''' </summary>
    Private Function prf_setTextParameter(ByVal pKey As String, ByVal pValue As String, ByVal pLength As Int16, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        If Len(pValue) = pLength Then
            pLabel.Text = ""
            If pr_daqDevice.IsOpened Then
                Call pr_daqDevice.SetParameter(pKey, pValue, False)
                Return True
            Else
                pLabel.Text = My.Resources.PI_sendTextParameterText
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_sendTextParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Decimal store-only variant with its own resource messages. Otherwise it matches
    ''' prf_sendDecParameter without the Write.
    ''' </summary>
    Private Function prf_setDecParameter(ByVal pKey As String, ByVal pValue As String, ByVal pMin As Decimal, ByVal pMax As Decimal, ByVal pRange As String, ByRef pLabel As RadLabel) As Boolean
        Dim lFunc As New daFunctions
        Dim lValue As Decimal
        If IsNumeric(pValue) Then
            lValue = lFunc.GetCDec(pValue)
            If lValue <= pMax AndAlso lValue >= pMin Then
                pLabel.Text = ""
                If pr_daqDevice.IsOpened Then
                    Call pr_daqDevice.SetParameter(pKey, lValue, False)
                    Return True
                Else
                    pLabel.Text = My.Resources.PI_setDecParameterText
                    Return False
                End If
            Else
                pLabel.Text = My.Resources.PI_setDecParameterText2 + "(" + pRange + ")"
                Return False
            End If
        Else
            pLabel.Text = My.Resources.PI_setDecParameterText2 + "(" + pRange + ")"
            Return False
        End If
    End Function
    ''' <summary>
    ''' Returns False on a disabled command, failed validation, closed device or rejected password,
    ''' and True otherwise, including for names not listed. A disabled command returns False without
    ''' touching rlConfiguration.
    ''' </summary>
    Private Function prf_saveConfiguration(ByVal pName As String, ByVal pValue As String) As Boolean
        '
        Dim lDAQFlags() As Int32 = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)
        Select Case pName
            '
            Case "ISTCWAITINGTIME"
                ' The control command is sent only if the value was accepted, because the failed
                ' check returns first.
                If prf_setInt16Parameter("ISTCWAITINGTIME", pValue, 1, 60, "1 to 60", rlConfiguration) = False Then Return False
                '
                Call prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL", False), "PAIST1", 0, 0)
            Case "ISTCUPTEMP"
                ' ISTCUPTEMP and ISTCDOWNTEMP have different ranges but both send the same PAIST2
                ' control command.
                If prf_setDecParameter("ISTCUPTEMP", pValue, 10, 40, "10 to 40", rlConfiguration) = False Then Return False
                '
                Call prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL", False), "PAIST2", 0, 0)
            Case "ISTCDOWNTEMP"
                If prf_setDecParameter("ISTCDOWNTEMP", pValue, -6, 6, "-6 to 6", rlConfiguration) = False Then Return False
                '
                Call prs_sendControlCommand(pr_daqDevice.GetParameter("DEVICEMODEL", False), "PAIST2", 0, 0)
                '
            Case "TESTMODE"
                ' TESTMODE needs a successful password check. The value is then stored with no
                ' format or range validation.
                If VerifyPassword(True, True) = True Then
                    pr_daqDevice.SetParameter("TESTMODE", pValue, False)
                    '
                    If pr_dbFunc.OpenDB(SharedFunctions.GetDBPath(), "", "", "", "") Then
                        ' IsParameter is checked first so HOST is read only when it exists.
                        ' Without a usable HOST, the save passes empty host and MAC values and
                        ' still passes PORT.
                        If pr_daqDevice.IsParameter("HOST") AndAlso (pr_daqDevice.GetParameter("HOST", False) > "") Then
                            pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), _
                                                        pr_daqDevice.GetParameter("HOST", False), pr_daqDevice.GetParameter("PORT", False), pr_daqDevice.GetParameter("MAC", False))
                        Else
                            pr_dbFunc.SaveConfiguration(pr_daqDevice, pr_daqDevice.GetParameter("DEVICETYPE", False), pr_daqDevice.GetParameter("DEVICECONNECTION", False), _
                                                        "", pr_daqDevice.GetParameter("PORT", False), "")
                        End If
                        ' CloseDB is reached only when OpenDB succeeded. If the database cannot be
                        ' opened, the mode is still set and the function returns True.
                        Call pr_dbFunc.CloseDB()
                    End If
                Else
                    Return False
                End If
                '
            Case "SERIAL"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&MAT", lDAQFlags) Then Return False
                ' The serial must round into 1..65534 before it is converted.
                If IsNumeric(pValue) AndAlso Math.Round(CDbl(pValue)) <= 65534 AndAlso Math.Round(CDbl(pValue)) >= 1 Then
                    Dim lSerialNumber As Int32 = CInt(pValue)
                    Dim lFormattedNumber As String
                    '
                    rlConfiguration.Text = ""
                    If pr_daqDevice.IsOpened Then
                        ' Zero padding plus taking the last four characters gives a fixed
                        ' four-digit hex text. For example, 300 becomes Hex "12C", then "000012C",
                        ' then "012C"; 65534 becomes "FFFE".
                        lFormattedNumber = "0000" + Hex(lSerialNumber)
                        Call pr_daqDevice.SetParameter("SERIAL", lFormattedNumber.Substring(lFormattedNumber.Length - 4), True)
                        pr_daqDevice.Write("SET&MAT")
                    Else
                        rlConfiguration.Text = My.Resources.PI_saveConfigurationText
                        Return False
                    End If
                Else
                    rlConfiguration.Text = My.Resources.PI_saveConfigurationText1
                    Return False
                End If
                '
            Case "CREATINGMONTH"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&MAT", lDAQFlags) Then Return False
                ' Manufacture month and year share the SET&MAT command with the serial number, so
                ' all three depend on the same flag.
                If prf_sendInt16Parameter("CREATINGMONTH", pValue, "SET&MAT", 1, 12, "1 to 12", rlConfiguration) = False Then Return False
                '
            Case "CREATINGYEAR"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&MAT", lDAQFlags) Then Return False
                If prf_sendInt16Parameter("CREATINGYEAR", pValue, "SET&MAT", 1, 99, "1 to 99", rlConfiguration) = False Then Return False
                '
            Case "SAMPLEPROBEBIAS"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&BSV", lDAQFlags) Then Return False
                ' Bias and slope accept -32000 to 32767 after rounding, and each uses its own
                ' command flag and write command.
                If prf_sendInt16Parameter("SAMPLEPROBEBIAS", pValue, "SET&BSV", -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then Return False
                '
            Case "SAMPLEPROBESLOPE"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&SLV", lDAQFlags) Then Return False
                If prf_sendInt16Parameter("SAMPLEPROBESLOPE", pValue, "SET&SLV", -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then Return False
                '
            Case "SAMPLEPROBEOFFSET"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&OFV", lDAQFlags) Then Return False
                ' Probe offsets are checked as decimals within ±1 with no rounding, so "1.0001" is
                ' rejected.
                If prf_sendDecParameter("SAMPLEPROBEOFFSET", pValue, "SET&OFV", -1D, 1D, "-1 to 1 °C", rlConfiguration) = False Then Return False
                '
            Case "BATHPROBEBIAS"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&BSB", lDAQFlags) Then Return False
                If prf_sendInt16Parameter("BATHPROBEBIAS", pValue, "SET&BSB", -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then Return False
                '
            Case "BATHPROBESLOPE"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&SLB", lDAQFlags) Then Return False
                If prf_sendInt16Parameter("BATHPROBESLOPE", pValue, "SET&SLB", -32000, 32767, "-32000 to 32767", rlConfiguration) = False Then Return False
                '
            Case "BATHPROBEOFFSET"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&OFB", lDAQFlags) Then Return False
                If prf_sendDecParameter("BATHPROBEOFFSET", pValue, "SET&OFB", -1D, 1D, "-1 to 1 °C", rlConfiguration) = False Then Return False
                '
            Case "NTCOFFSET"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&OFA", lDAQFlags) Then Return False
                If prf_sendDecParameter("NTCOFFSET", pValue, "SET&OFA", -5D, 5D, "-5.0 to 5.0 °C", rlConfiguration) = False Then Return False
                '
            Case "CELLCONSTANT"
                If Not pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&CKS", lDAQFlags) Then Return False
                ' The range text uses a comma as decimal separator only in the message; the check
                ' itself is 0 to 2 on the GetCDec result.
                If prf_sendDecParameter("CELLCONSTANT", pValue, "SET&CKS", 0D, 2D, "0,00 to 2,00", rlConfiguration) = False Then Return False
                '
            Case Else
                '
        End Select
        ' Names matching no case also reach here, so they report success without any device
        ' action.
        Return True
    End Function
End Class
