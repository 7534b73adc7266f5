' Declares the delegate types, a temperature sample class and enums that the form shares, copies
' limit and label settings from one graph control to another, and manages the saturation
' temperature range combo box. prs_loadSatMode must run before prs_setSatMode or the selection
' handler, because it fills the list and stores each entry's index in the pr_ fields that those
' methods compare against. Choosing an entry sends the bottom and top temperatures to the device
' and then writes SET&SMD. The other handlers show the stored ISO key text in an alert dialog and
' forward a bath speed to the device when its protocol allows that command.
Partial Public Class RfPanel2
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' pSourcePanel is passed ByRef, so a handler can reassign the caller's variable as well as use
    ''' the object.
    ''' </summary>
    Public Delegate Sub OnEmailEventHandler(ByRef pSourcePanel As Object, ByVal pSubject As String, ByVal pBody As String, ByVal pAttachFiles() As String, ByVal pFromEmail As String, ByVal pFromDisplay As String, ByVal pToEmail As String, ByVal pToDisplay As String, _
                                    ByVal pSmtpServer As String, ByVal pSmtpLogin As String, ByVal pSmtpPwd As String, ByVal pSmtpPort As String, ByVal pSmtpSSL As Boolean, ByVal pNotify As Boolean)

    ''' <summary>
    ''' pPanel is ByRef for the same reason: a handler can replace the caller's reference to the
    ''' panel.
    ''' </summary>
    Public Delegate Sub OnShowedEventHandler(ByRef pPanel As RfPanel2, ByVal pIp As String, ByVal pMAC As String, ByVal pName As String, ByVal pTrace As Integer)

    Public Delegate Sub OnONEventHandler(ByVal pDeviceIp As String, ByVal pDeviceSerial As String, ByVal pDeviceModel As String, ByVal pDeviceTitle As String, ByVal pDeviceData As DA.Services.Interfaces.daDeviceData)
    Public Delegate Sub OnOFFEventHandler(ByVal pDeviceIp As String)

    Public Delegate Sub OnDeviceMoveEventHandler(ByVal pDeviceName As String, ByVal pTop As Decimal, ByVal pLeft As Decimal)

    Public Delegate Sub OnTestDataEventHandler(ByVal pDeviceIp As String, ByVal pDataType As String, ByVal pData As Object)

    Public Delegate Sub PanelCloseCallback()
    Public Delegate Sub ShowPanelCloseCallback(ByVal pMsg As String)
    Public Delegate Sub SetResponseCallback(ByVal text As String)
    Public Delegate Sub prs_exitCloseOnErrorCallback()
    Public Delegate Sub prs_closeOnErrorCallback(ByVal pErrorMsg As String)

    Public Delegate Sub MsgServiceCallback(ByVal pAvailable As Boolean)

    Public Delegate Sub RunEventCommandCallback(ByVal pCommEvent As String, ByVal pData1 As String, ByVal pData2 As String)


    ''' <summary>
    ''' Holds one temperature sample. StableSample, ValidSample and UnreadableSample are separate
    ''' flags, so a consumer has to check each one rather than infer one from another.
    ''' </summary>
    Public Class TemperaturePoint
        Public TermType As String
        Public Incertezza As Decimal
        Public Temperature As Decimal
        Public TimeSample As DateTime
        Public StableSample As Boolean
        Public ValidSample As Boolean
        Public UnreadableSample As Boolean
    End Class

    ''' <summary>
    ''' Every step has an explicit integer value, so a stored or compared number keeps its meaning.
    ''' New steps should take new numbers rather than renumbering the existing ones.
    ''' </summary>
    Public Enum CalibrationWizardStep As Integer
        NoCalibration = 0
        CheckingIsoKey = 1
        CheckingTermometer = 2
        CheckingService = 3
        InsertCustomerData = 4
        RunCalibration = 5
        CalibrationComplete = 6
        ConnectingPt100 = 7
        SettingTemperature = 8
        CheckingPt100Temperature = 9
        ConnectingWTC1 = 10
        Setting1List = 11
    End Enum

    Private Enum PanelType As Integer
        NormalPanel = 0
        GraphicPanel = 1
        ParametersPanel = 2
        SettingsPanel = 3
    End Enum


    ''' <summary>
    ''' Copies every threshold and label text from dhcGraphic to dagGraphic. GraphicRefresh comes
    ''' last so that the redraw uses the copied values.
    ''' </summary>
    Private Sub prs_setGraphicLimits()
        dagGraphic.RelativeLowLimit = dhcGraphic.RelativeLowLimit
        dagGraphic.RelativeHighLimit = dhcGraphic.RelativeHighLimit
        dagGraphic.RelativeCriticalLimit = dhcGraphic.RelativeCriticalLimit
        dagGraphic.RelativePercentageLowLimit = dhcGraphic.RelativePercentageLowLimit
        dagGraphic.RelativePercentageHighLimit = dhcGraphic.RelativePercentageHighLimit
        dagGraphic.RelativePercentageCriticalLimit = dhcGraphic.RelativePercentageCriticalLimit
        dagGraphic.RiskText = dhcGraphic.RiskText
        dagGraphic.NotStableText = dhcGraphic.NotStableText
        dagGraphic.StableText = dhcGraphic.StableText
        dagGraphic.VeryStableText = dhcGraphic.VeryStableText
        dagGraphic.PrecipitationText = dhcGraphic.PrecipitationText
        dagGraphic.DissolutionText = dhcGraphic.DissolutionText
        dagGraphic.GraphicRefresh()
    End Sub

    ''' <summary>
    ''' Clearing first stops repeated calls from adding duplicate entries. Items.Add returns the new
    ''' entry's index, and the pr_ fields keep that index. After a clear, -4 to 20 °C gets 0 and 4
    ''' to 40 °C gets 9.
    ''' </summary>
    Private Sub prs_loadSatMode()
        Me.cbSatMode.Items.Clear()

        pr_MENO_4_20 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 20 °C")
        pr_MENO_4_32 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 32 °C")
        pr_MENO_4_44 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " -4 " & My.Resources.MSG_TO & " 44 °C")
        pr_0_24 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 24 °C")
        pr_0_36 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 36 °C")
        pr_0_48 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 0 " & My.Resources.MSG_TO & " 48 °C")
        pr_2_26 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 2 " & My.Resources.MSG_TO & " 26 °C")
        pr_2_38 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 2 " & My.Resources.MSG_TO & " 38 °C")
        pr_4_28 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 4 " & My.Resources.MSG_TO & " 28 °C")
        pr_4_40 = Me.cbSatMode.Items.Add(My.Resources.MSG_FROM & " 4 " & My.Resources.MSG_TO & " 40 °C")

        pr_2_workingtemp = 1.5D
        pr_4_workingtemp = 3.5D
    End Sub

    ''' <summary>
    ''' Maps a bottom/top pair to its list index. Any pair that is not in the list clears the
    ''' selection with -1, so bottom 2 with top 40 selects nothing. Setting SelectedIndex can raise
    ''' cbSatMode_SelectedIndexChanged, which sends the range back to the device.
    ''' </summary>
    Private Sub prs_setSatMode(ByVal pBottom As Decimal, ByVal pTop As Decimal)
        ' Select Case compares the Decimal values exactly: 4.0 matches Case 4, but 3.9 falls
        ' through to Case Else.
        Select Case pBottom
            Case -4
                Select Case pTop
                    Case 20 : Me.cbSatMode.SelectedIndex = pr_MENO_4_20
                    Case 32 : Me.cbSatMode.SelectedIndex = pr_MENO_4_32
                    Case 44 : Me.cbSatMode.SelectedIndex = pr_MENO_4_44
                    Case Else : Me.cbSatMode.SelectedIndex = -1
                End Select
            Case 0
                Select Case pTop
                    Case 24 : Me.cbSatMode.SelectedIndex = pr_0_24
                    Case 36 : Me.cbSatMode.SelectedIndex = pr_0_36
                    Case 48 : Me.cbSatMode.SelectedIndex = pr_0_48
                    Case Else : Me.cbSatMode.SelectedIndex = -1
                End Select
            Case 2
                Select Case pTop
                    Case 26 : Me.cbSatMode.SelectedIndex = pr_2_26
                    Case 38 : Me.cbSatMode.SelectedIndex = pr_2_38
                    Case Else : Me.cbSatMode.SelectedIndex = -1
                End Select
            Case 4
                Select Case pTop
                    Case 28 : Me.cbSatMode.SelectedIndex = pr_4_28
                    Case 40 : Me.cbSatMode.SelectedIndex = pr_4_40
                    Case Else : Me.cbSatMode.SelectedIndex = -1
                End Select
            Case Else
                Me.cbSatMode.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' The handler exits without sending anything when VerifyPassword(False, False) returns False.
    ''' </summary>
    Private Sub cbSatMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSatMode.SelectedIndexChanged
        If Not VerifyPassword(False, False) Then Exit Sub

        Dim wtop As Decimal
        Dim wBottom As Decimal

        ' The Case values are the indexes stored by prs_loadSatMode. Index 4, for example, matches
        ' pr_0_36 and gives bottom 0 and top 36.
        Select Case Me.cbSatMode.SelectedIndex
            Case pr_MENO_4_20
                wBottom = -4
                wtop = 20
            Case pr_MENO_4_32
                wBottom = -4
                wtop = 32
            Case pr_MENO_4_44
                wBottom = -4
                wtop = 44
            Case pr_0_24
                wBottom = 0
                wtop = 24
            Case pr_0_36
                wBottom = 0
                wtop = 36
            Case pr_0_48
                wBottom = 0
                wtop = 48
            Case pr_2_26
                wBottom = 2
                wtop = 26
            Case pr_2_38
                wBottom = 2
                wtop = 38
            Case pr_4_28
                wBottom = 4
                wtop = 28
            Case pr_4_40
                wBottom = 4
                wtop = 40
            ' Any other index without an entry falls back to the 2 to 26 °C range. For -1 (no
            ' selection) nothing is sent, so the device keeps its own limits.
            Case Else
                If Me.cbSatMode.SelectedIndex < 0 Then Exit Sub
                wBottom = 2
                wtop = 26
        End Select

        ' Parameters go out only while the device is open. Otherwise the combo box changes and the
        ' device is left as it was. Both temperatures are set before SET&SMD is written.
        If pr_daqDevice.IsOpened Then
            pr_daqDevice.SetParameter("SATURATIONBOTTOMTEMPERATURE", wBottom, True)

            pr_daqDevice.SetParameter("SATURATIONTOPTEMPERATURE", wtop, True)

            pr_daqDevice.Write("SET&SMD")
        End If
    End Sub

    Private Sub pbISOKey_Click(sender As Object, e As EventArgs) Handles pbISOKey.Click

        ' The alert shows only when the stored text compares greater than an empty string, so no
        ' dialog appears while nothing is stored.
        If pr_isokeydata > "" Then
            ' Configures the alert as a plain message with no Yes/No buttons, no wait-only mode
            ' and no action, before it is handed to prs_showDialog.
            Me.daqAlertMessage.AlertEnabled = False
            Me.daqAlertMessage.YesNo = False
            Me.daqAlertMessage.OnlyWait = False
            Me.daqAlertMessage.Message = pr_isokeydata
            Me.daqAlertMessage.Action = ""
            prs_showDialog(Me.daqAlertMessage)
        End If
    End Sub

    Private Sub daqAlertEndAnalysis_Load(sender As Object, e As EventArgs) Handles daqAlertEndAnalysis.Load

    End Sub

    ''' <summary>
    ''' Forwards the speed chosen in the temperature calibration popup to the device as the
    ''' BATHSPEED parameter.
    ''' </summary>
    Private Sub daqPopUpTemperatureCalibration_OnSetSpeed(pSpeed As Integer) Handles daqPopUpTemperatureCalibration.OnSetSpeed
        Dim wCmdEnabled() As Integer

        ' The command flags are read before IsOpened is checked. They are then used to ask the
        ' protocol whether SET&VLX may be sent.
        wCmdEnabled = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

        If pr_daqDevice.IsOpened Then
            ' The speed is sent only when the device is open and the protocol reports SET&VLX as
            ' enabled in the flags just read. If not, the request is dropped.
            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("SET&VLX", wCmdEnabled) Then
                ' pSpeed is divided by 10 before sending, so 70 becomes 7. The values 0 and 10 and
                ' the range label are passed along with the SET&VLX command name and rlParameters.
                prf_sendInt16Parameter("BATHSPEED", pSpeed / 10, "SET&VLX", 0, 10, "0 to 10 %*10", rlParameters)
            End If
        End If
    End Sub



End Class
