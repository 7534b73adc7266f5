Imports DA.Devices.Controls
Imports Telerik.WinControls.UI
Imports Xunit

Public Class ValueTests

    ''' <summary>
    ''' Keys typed into the value pop-up: "I" takes digits and the minus, "R" also one decimal
    ''' separator (a point becomes a comma), FilterKeys are refused whatever the type, and Enter
    ''' confirms like OK.
    ''' </summary>
    <Theory>
    <InlineData("I", "", "12", "5"c, False, "5")>
    <InlineData("I", "", "12", "a"c, True, "a")>
    <InlineData("R", "", "12", "."c, False, ",")>
    <InlineData("R", "", "1,2", "."c, True, ".")>
    <InlineData("I", "7", "12", "7"c, True, "7")>
    Public Sub Typing_FiltersKeysByType(ByVal pType As String, ByVal pFilter As String, ByVal pValue As String, ByVal pKey As Char, ByVal pRefused As Boolean, ByVal pTyped As String)
        Dim vPopUp As New ucValue()
        vPopUp.Type = pType
        vPopUp.FilterKeys = pFilter
        vPopUp.Value = pValue
        Dim vArgs As KeyPressEventArgs = KeyPress(Ctl(Of RadTextBox)(vPopUp, "rtbValue"), pKey)
        Assert.Equal(pRefused, vArgs.Handled)
        Assert.Equal(pTyped, CStr(vArgs.KeyChar))
    End Sub

    <Fact>
    Public Sub Typing_MinusClearsTheValueAndEnterConfirms()
        Dim vPopUp As New ucValue()
        vPopUp.Type = "R"
        vPopUp.Action = "TEMP"
        vPopUp.Value = "12,5"
        Dim vAction As String = Nothing
        AddHandler vPopUp.OnOK, Sub(pAction) vAction = pAction
        Dim vBox As RadTextBox = Ctl(Of RadTextBox)(vPopUp, "rtbValue")
        KeyPress(vBox, "-"c)
        Assert.Equal("", vPopUp.Value)
        KeyPress(vBox, Chr(13))
        Assert.Equal("TEMP", vAction)
    End Sub

    ''' <summary>
    ''' The probe calibration's value pad: while it is open a ready reading does not enable Start,
    ''' and closing it with OK leaves Start disabled while the sample is not ready.
    ''' </summary>
    <Fact>
    Public Sub ProbeCalibrationPad_KeepsStartBlockedUntilTheSampleIsReady()
        Dim vPopUp As New ucDAQProbeCalibration()
        Dim vForm As Form = Host(vPopUp)
        Try
            vPopUp.SampleStability = True
            vPopUp.SampleTemperature = "5"
            Click(Ctl(Of RadButton)(vPopUp, "rbSpeed"))
            vPopUp.SampleTemperature = "0"
            Assert.False(Ctl(Of PictureBox)(vPopUp, "pbAccept").Enabled)
            vPopUp.SampleTemperature = "5"
            Dim vPad As ucValue = Ctl(Of ucValue)(vPopUp, "daqValue")
            vPad.Value = "50"
            Click(Ctl(Of PictureBox)(vPad, "pbAccept"))
            Assert.False(vPad.Visible)
            Assert.False(Ctl(Of PictureBox)(vPopUp, "pbAccept").Enabled)
        Finally
            vForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A new temperature calibration frees the probe choice that the second point locked.
    ''' </summary>
    <Fact>
    Public Sub TemperatureCalibrationStart_FreesTheProbeChoice()
        Dim vPopUp As New ucDAQTemperatureCalibration()
        Dim vForm As Form = Host(vPopUp)
        Try
            vPopUp.CalibrationStarted = True
            Ctl(Of RadRadioButton)(vPopUp, "rrbSample").IsChecked = True
            vPopUp.SampleStability = True
            Assert.False(Ctl(Of RadRadioButton)(vPopUp, "rrbBathProbe").Enabled)
            vPopUp.StartCalibration()
            Assert.True(Ctl(Of RadRadioButton)(vPopUp, "rrbBathProbe").Enabled)
            Assert.True(Ctl(Of RadRadioButton)(vPopUp, "rrbBothProbes").Enabled)
        Finally
            vForm.Dispose()
        End Try
    End Sub

End Class
