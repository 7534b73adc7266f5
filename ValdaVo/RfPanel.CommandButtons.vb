' Handles the panel's command buttons. The graphic-settings button finds the sample-type and
' parameter rows for the chart's current display mode and loads them into the settings popup. The
' device buttons send commands to the connected device or ask for confirmation first. Scale,
' standby, defrost and reset act only while pr_daqDevice is open, and some are first checked
' against the protocol's enabled commands using the flags read from the DEVICECOMMANDFLAGS
' parameter. Confirmations reuse the single daqAlertMessage dialog: its flags and an Action string
' are set before prs_showDialog shows it.
Imports TeltaVan.Devices.Controllers

Imports System.ServiceModel


Imports DA.DAQDoctorCloudClient

Imports DA.Server.DAQCloud
Imports DA.Server.DAQCloud.Interfaces
Imports TeltaVan.Devices

Imports System.Data.SqlClient
Imports DA.DAQManager


Imports TeltaVan.Devices.Devices

Imports TeltaVan
Imports DA.DAQDoctorCloudClient.t70


Partial Public Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm


#Region " daPanel Member "


#Region "daqPanel Events"

#End Region



#End Region


#Region " daPanel Property "



#End Region

#Region " daPanel Shared "

#Region " Play"





#End Region

#Region " Set raph"

#End Region


#End Region

#Region " Event "

    ''' <summary>
    ''' Reads the chart's display mode and finds the matching rows in the sample-type and parameter
    ''' tables. It then loads daqPopUpSetGraphic with limits, labels and colours and shows it. Only
    ''' the MCO/MCP, REL/REP, SAT and DIF modes open the popup. Any other mode, or a missing
    ''' parameter row, ends with nothing shown.
    ''' </summary>
    Private Sub rbGraphicSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGraphicSet.Click

        ' Set to 90 below for every band colour, so bands are drawn partly transparent rather than
        ' opaque (255).
        Dim alpha As Integer
        Dim red As Integer
        Dim Color1, Color2, Color3, Color4 As Color

        Dim displayMode As String

        Dim blue, mask, green As Integer

        Dim measure1, measure5 As Decimal
        ' The s/e values come from the percentage counterpart row and stay zero unless that row
        ' exists and the REL/REP branch reads them.
        Dim measure1s, measure2s, measure3s, measure4s As Decimal
        Dim measure5e As Decimal

        Dim Text1, Text2, Text3, Text4 As String

        Dim Title As String
        Dim Scale2 As Boolean

        ' key1 is a one-column key for the sample-type table. key2 is a three-part key (sample
        ' type, mode, analysis type) for the parameter table. Rows.Find needs each table's primary
        ' key to match these shapes.
        Dim key1(0) As Object
        Dim key2(2) As Object
        Dim rowParameter As DataRow
        Dim rowSampleType As DataRow


        Dim rowParameteres As DataRow

        Dim pDecim As Decimal

        displayMode = udgGrafico.DisplayMode


        ' gestion REL in analisi percentuale
        If udgGrafico.PercentageMode Then
            ' In percentage mode the absolute modes become their percentage variants, e.g. REL
            ' becomes REP. Other modes pass through unchanged.
            If displayMode = "MCO" Then
                displayMode = "MCP"
            ElseIf displayMode = "REL" Then
                displayMode = "REP"
            End If
        End If

        ' Both lookup tables must be loaded, otherwise the click is ignored.
        If udgGrafico.SampleTypeDT Is Nothing Or udgGrafico.SampleTypeParametersDT Is Nothing Then
            Exit Sub
        End If

        ' Zeroed up front because only the REL/REP branch reads them from a row. SAT and DIF pass
        ' them on as zero.
        measure1s = 0
        measure2s = 0
        measure3s = 0
        measure4s = 0
        measure5e = 0


        alpha = 90

        key2(0) = udgGrafico.SampleTypeId
        key1(0) = key2(0)

        ' Column 1 gives the popup title and column 6 its second-scale flag. An unknown sample
        ' type falls back to an empty title and no second scale.
        rowSampleType = udgGrafico.SampleTypeDT.Rows.Find(key1)
        If Not rowSampleType Is Nothing Then
            Title = rowSampleType(1)
            Scale2 = rowSampleType(6)
        Else
            Title = ""
            Scale2 = False
        End If
        rowSampleType = Nothing


        ' A non-empty analysis type is used as given. Otherwise MCO-family and REL-family modes
        ' look up rows under analysis "MCO", and all other modes under "SAT".
        If udgGrafico.AnalysisTypeDisplay > "" Then
            key2(2) = udgGrafico.AnalysisTypeDisplay
        Else

            Select Case displayMode
                Case "MCO", "REL", "MCP", "REP"
                    key2(2) = "MCO"
                Case Else
                    key2(2) = "SAT"
            End Select

        End If


        ' For the REL and MCO families both rows are fetched whichever variant is active, with
        ' key2(1) overwritten between the two Find calls. rowParameter then holds the absolute row
        ' (REL or MCO) and rowParameteres the percentage one (REP or MCP).
        Select Case displayMode
            Case "REL", "REP"
                key2(1) = "REL"
                rowParameter = udgGrafico.SampleTypeParametersDT.Rows.Find(key2)
                key2(1) = "REP"
                rowParameteres = udgGrafico.SampleTypeParametersDT.Rows.Find(key2)

            Case "MCO", "MCP"
                key2(1) = "MCO"
                rowParameter = udgGrafico.SampleTypeParametersDT.Rows.Find(key2)
                key2(1) = "MCP"
                rowParameteres = udgGrafico.SampleTypeParametersDT.Rows.Find(key2)

            ' Other modes have no percentage counterpart, so only one row is looked up.
            Case Else
                key2(1) = displayMode
                rowParameter = udgGrafico.SampleTypeParametersDT.Rows.Find(key2)
                rowParameteres = Nothing
        End Select

        ' Passed unchanged as the next-to-last argument in every popup call.
        pDecim = -20

        If Not rowParameter Is Nothing Then

            Select Case displayMode
                Case "MCO", "MCP"

                    ' These modes use only the first and last measures. The middle measures go as
                    ' 0, the labels as empty and the colours as white.
                    measure1 = rowParameter("Measure1")
                    measure5 = rowParameter("Measure5")

                    If Not rowParameteres Is Nothing Then
                        measure1s = rowParameteres("Measure1")
                        measure5e = rowParameteres("Measure5")
                    Else
                        measure1s = 0
                        measure5e = 0
                    End If


                    pr_setGraphic = True
                    ' measure1 and measure5 are the absolute limits and measure1s and measure5e
                    ' the percentage ones. StartX and EndX are taken straight from the row.
                    daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", displayMode, rowParameter("StartX"), rowParameter("EndX"), _
                                                    measure1, 0, 0, 0, measure5, measure1s, 0, 0, 0, measure5e, "", "", "", "", _
                                                    Color.White, Color.White, Color.White, Color.White, pDecim, False)
                    prs_showDialog(daqPopUpSetGraphic)

                Case "REL", "REP"

                    measure1 = rowParameter("Measure1")
                    measure5 = rowParameter("Measure5")

                    If Not rowParameteres Is Nothing Then
                        measure1s = rowParameteres("Measure1")
                        measure5e = rowParameteres("Measure5")


                        ' The null pattern of the absolute row's Measure2–4 decides how many
                        ' percentage values are read. For example, Measure2 set but Measure3 null
                        ' reads only measure2s and zeroes measure3s and measure4s. The columns are
                        ' checked in order, so a null Measure2 ignores Measure3 and Measure4 even
                        ' when they are set.
                        If IsDBNull(rowParameter("Measure2")) Then
                            measure2s = 0
                            measure3s = 0
                            measure4s = 0
                        ElseIf IsDBNull(rowParameter("Measure3")) Then ' un solo valore
                            measure2s = rowParameteres("Measure2")
                            measure3s = 0
                            measure4s = 0
                        ElseIf IsDBNull(rowParameter("Measure4")) Then ' 2 valori
                            measure2s = rowParameteres("Measure2")
                            measure3s = rowParameteres("Measure3")
                            measure4s = 0
                        Else
                            measure2s = rowParameteres("Measure2")
                            measure3s = rowParameteres("Measure3")
                            measure4s = rowParameteres("Measure4")
                        End If
                    Else
                        measure1s = 0
                        measure2s = 0
                        measure3s = 0
                        measure4s = 0
                        measure5e = 0
                    End If


                    ' Unpacks the stored colour with red in the low byte. For 1193046 (hex
                    ' 123456): red = 86 (hex 56), green = 13312/256 = 52, blue = 1179648/65536 =
                    ' 18. Masking before dividing keeps each division exact. The same unpacking
                    ' repeats for color2 to color4.
                    mask = 255
                    red = (rowParameter("color1") And mask)
                    mask = 65280
                    green = (rowParameter("color1") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color1") And mask) / 65536
                    ' A null label becomes an empty string so no DBNull reaches the label
                    ' arguments.
                    If IsDBNull(rowParameter("Text1")) Then
                        Text1 = ""
                    Else
                        Text1 = rowParameter("Text1")
                    End If
                    Color1 = Color.FromArgb(alpha, red, green, blue)

                    mask = 255
                    red = (rowParameter("color2") And mask)
                    mask = 65280
                    green = (rowParameter("color2") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color2") And mask) / 65536
                    If IsDBNull(rowParameter("Text2")) Then
                        Text2 = ""
                    Else
                        Text2 = rowParameter("Text2")
                    End If
                    Color2 = Color.FromArgb(alpha, red, green, blue)

                    mask = 255
                    red = (rowParameter("color3") And mask)
                    mask = 65280
                    green = (rowParameter("color3") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color3") And mask) / 65536
                    If IsDBNull(rowParameter("Text3")) Then
                        Text3 = ""
                    Else
                        Text3 = rowParameter("Text3")
                    End If
                    Color3 = Color.FromArgb(alpha, red, green, blue)

                    mask = 255
                    red = (rowParameter("color4") And mask)
                    mask = 65280
                    green = (rowParameter("color4") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color4") And mask) / 65536
                    If IsDBNull(rowParameter("Text4")) Then
                        Text4 = ""
                    Else
                        Text4 = rowParameter("Text4")
                    End If
                    Color4 = Color.FromArgb(alpha, red, green, blue)

                    pr_setGraphic = True
                    ' The same null cascade decides how many of Measure2–4 and Text1–4 are passed.
                    ' Unused measures go as 0 and unused labels as empty strings, while all four
                    ' colours are passed in every branch.
                    If IsDBNull(rowParameter("Measure2")) Then
                        daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", displayMode, rowParameter("StartX"), rowParameter("EndX"), _
                                                        measure1, 0, 0, 0, measure5, measure1s, measure2s, measure3s, measure4s, measure5e, Text1, "", "", "", _
                                                        Color1, Color2, Color3, Color4, pDecim, False)

                    Else
                        If IsDBNull(rowParameter("Measure3")) Then
                            daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", displayMode, rowParameter("StartX"), rowParameter("EndX"), _
                                                            measure1, rowParameter("Measure2"), 0, 0, measure5, measure1s, measure2s, measure3s, measure4s, measure5e, Text1, Text2, "", "", _
                                                            Color1, Color2, Color3, Color4, pDecim, False)
                        Else
                            If IsDBNull(rowParameter("Measure4")) Then
                                daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", displayMode, rowParameter("StartX"), rowParameter("EndX"), _
                                                                measure1, rowParameter("Measure2"), rowParameter("Measure3"), 0, measure5, measure1s, measure2s, measure3s, measure4s, measure5e, Text1, Text2, Text3, "", _
                                                                Color1, Color2, Color3, Color4, pDecim, False)
                            Else
                                daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", displayMode, rowParameter("StartX"), rowParameter("EndX"), _
                                                                measure1, rowParameter("Measure2"), rowParameter("Measure3"), rowParameter("Measure4"), measure5, measure1s, measure2s, measure3s, measure4s, measure5e, Text1, Text2, Text3, Text4, _
                                                                Color1, Color2, Color3, Color4, pDecim, False)
                            End If
                        End If
                    End If

                    ' Shown once, after whichever of the four SetParameter calls ran.
                    prs_showDialog(daqPopUpSetGraphic)

                ' SAT reads only Measure1 and Measure5. Its percentage values are still the zeros
                ' set earlier.
                Case "SAT"
                    measure1 = rowParameter("Measure1")
                    measure5 = rowParameter("Measure5")

                    pr_setGraphic = True
                    daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", "SAT", rowParameter("StartX"), rowParameter("EndX"), _
                                                    measure1, 0, 0, 0, measure5, measure1s, measure2s, measure3s, measure4s, measure5e, "", "", "", "", _
                                                    Color.White, Color.White, Color.White, Color.White, pDecim, False)
                    prs_showDialog(daqPopUpSetGraphic)

                ' DIF draws two bands: Measure2, the first two colours and the first two labels.
                ' The remaining colours are passed as white.
                Case "DIF"
                    measure1 = rowParameter("Measure1")
                    measure5 = rowParameter("Measure5")

                    mask = 255
                    red = (rowParameter("color1") And mask)
                    mask = 65280
                    green = (rowParameter("color1") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color1") And mask) / 65536
                    If IsDBNull(rowParameter("Text1")) Then
                        Text1 = ""
                    Else
                        Text1 = rowParameter("Text1")
                    End If
                    Color1 = Color.FromArgb(alpha, red, green, blue)

                    mask = 255
                    red = (rowParameter("color2") And mask)
                    mask = 65280
                    green = (rowParameter("color2") And mask) / 256
                    mask = 16711680
                    blue = (rowParameter("color2") And mask) / 65536
                    If IsDBNull(rowParameter("Text2")) Then
                        Text2 = ""
                    Else
                        Text2 = rowParameter("Text2")
                    End If
                    Color2 = Color.FromArgb(alpha, red, green, blue)

                    pr_setGraphic = True
                    daqPopUpSetGraphic.SetParameter(Title, Scale2, "", "", "", "", "DIF", rowParameter("StartX"), rowParameter("EndX"), _
                                                    measure1, rowParameter("Measure2"), 0, 0, measure5, measure1s, measure2s, measure3s, measure4s, measure5e, Text1, Text2, "", "", _
                                                    Color1, Color2, Color.White, Color.White, pDecim, False)
                    prs_showDialog(daqPopUpSetGraphic)

            End Select

        End If


    End Sub
    ''' <summary>
    ''' Parameters are disabled first on every click. While play is enabled, the click turns play
    ''' off, shows the stop icon and opens the device. Otherwise, if utlCommunication.Touched is
    ''' set, the result depends on probe position and device model. In the remaining case the panel
    ''' marks itself closing, raises OnOFF with its address and closes the device.
    ''' </summary>
    Private Sub rbOFF_Click(sender As System.Object, e As System.EventArgs) Handles rbOFF.Click

        prs_disableParameters()

        If pr_PlayEnabled Then
            pr_PlayEnabled = False
            rbOFF.Image = My.Resources._stop
            ttMain.SetToolTip(rbOFF, "OFF")
            pr_daqDevice.Open()


        Else
            If utlCommunication.Touched Then

                ' With the probe at MEASURE1 or MEASURE2, the three listed models get a yes/no
                ' question tagged "CLOSE". Any other model gets a message with no action.
                If pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE1" Or pr_daqDevice.GetParameter("PROBEPOSITION", False) = "MEASURE2" Then
                    If pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iBATH" Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.LINUX_OFFCANCEL
                        daqAlertMessage.Action = "CLOSE"
                        prs_showDialog(daqAlertMessage)
                    Else

                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = False
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.PI_rbeSwitchOnOffMex
                        daqAlertMessage.Action = ""
                        prs_showDialog(daqAlertMessage)
                    End If
                Else
                    ' With the probe elsewhere, the listed models are asked to confirm with the
                    ' action "CLOSEOFF", and any other model closes the panel at once.
                    If pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" Or pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iBATH" Then
                        daqAlertMessage.AlertEnabled = False
                        daqAlertMessage.YesNo = True
                        daqAlertMessage.OnlyWait = False
                        daqAlertMessage.Message = My.Resources.LINUX_OFF
                        daqAlertMessage.Action = "CLOSEOFF"
                        prs_showDialog(daqAlertMessage)
                    Else
                        ClosePanel()
                    End If

                End If

            Else

                ' Set before the event is raised, so pr_closing is already true while OnOFF
                ' handlers run and when the device is closed.
                pr_closing = True
                'Messaggio : OFF da macchina
                RaiseEvent OnOFF(pr_ip)

                pr_daqDevice.Close()

            End If


        End If

    End Sub

    ''' <summary>
    ''' Reset needs VerifyPassword(True, False) to pass, an open device, and RESET enabled in the
    ''' device's command flags. The click only shows a yes/no confirmation tagged "RESET" and writes
    ''' nothing to the device.
    ''' </summary>
    Private Sub rbDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefault.Click

        Dim DeviceCommandFlags() As Integer

        If Not VerifyPassword(True, False) Then
            Exit Sub
        End If

        If pr_daqDevice.IsOpened Then
            DeviceCommandFlags = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)


            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("RESET", DeviceCommandFlags) Then
                daqAlertMessage.AlertEnabled = False
                daqAlertMessage.YesNo = True
                daqAlertMessage.OnlyWait = False
                daqAlertMessage.Message = My.Resources.PI_rbDefaultClick
                daqAlertMessage.Action = "RESET"
                prs_showDialog(daqAlertMessage)

            End If

        End If
    End Sub
    ''' <summary>
    ''' Both password buttons call CheckPassword with an empty string. They differ only in the first
    ''' argument: False here, True for rbPasswdC.
    ''' </summary>
    Private Sub rbPasswd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPasswd.Click

        CheckPassword(False, "")

    End Sub
    Private Sub rbPasswdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPasswdC.Click

        CheckPassword(True, "")

    End Sub
    ''' <summary>
    ''' Clicks are ignored while the device is closed, here and for the scale-up button.
    ''' </summary>
    Private Sub rbScaleDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleDown.Click

        If pr_daqDevice.IsOpened Then pr_daqDevice.Write("SCALEDOWN")

    End Sub
    Private Sub rbScaleUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbScaleUp.Click

        If pr_daqDevice.IsOpened Then pr_daqDevice.Write("SCALEUP")

    End Sub
    ''' <summary>
    ''' Parameters are disabled even when the device is closed. If the protocol allows STANDBY, that
    ''' command is sent. Otherwise the three listed models get STYOFF and any other model gets RUN.
    ''' </summary>
    Private Sub rbStandBy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbStandBy.Click


        prs_disableParameters()

        If pr_daqDevice.IsOpened Then
            Dim DeviceCommandFlags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)

            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STANDBY", DeviceCommandFlags) Then
                pr_daqDevice.Write("STANDBY")
            Else
                Select Case pr_daqDevice.GetParameter("DEVICEMODEL", False)

                    Case "iLIFE", "iDRY", "iBATH"
                        pr_daqDevice.Write("STYOFF")
                    Case Else
                        pr_daqDevice.Write("RUN")

                End Select
            End If
        End If


    End Sub
    ''' <summary>
    ''' Sends STRDEF only when the device is open and the protocol enables it. Otherwise the click
    ''' does nothing and shows no message.
    ''' </summary>
    Private Sub rbDefrost_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefrost.Click

        If pr_daqDevice.IsOpened Then
            Dim DeviceCommandFlags() As Integer = pr_daqDevice.GetParameter("DEVICECOMMANDFLAGS", False)


            If pr_daqDevice.GetProtocol.IsTxCmdEnabled("STRDEF", DeviceCommandFlags) Then

                pr_daqDevice.Write("STRDEF")

            End If
        End If


    End Sub
#End Region


End Class
