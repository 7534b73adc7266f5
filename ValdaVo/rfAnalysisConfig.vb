' Shows one data row of device and probe details as labels, each paired with an Ok or CANCEL image
' from the project resources. A caller fills the labels through LoadConfiguration, typically
' before showing the dialog. Clicking the accept picture closes the dialog with an OK result, and
' its mouse handlers give hover and press feedback by changing its background shade.
Imports System.Windows.Forms
Public Class rfAnalysisConfig

    ''' <summary>
    ''' Each field follows the same rule: DBNull gives an empty label and CANCEL, otherwise the
    ''' value is shown with Ok. ProbeLife, ProbeCalibrated and ProbeCalibrationEnd add their own
    ''' checks.
    ''' </summary>
    Public Sub LoadConfiguration(ByRef pRow As DataRow)

        If IsDBNull(pRow.Item("DeviceSerial")) Then
            rlDeviceSerialData.Text = ""
            pbDeviceSerial.Image = My.Resources.CANCEL
        Else
            ' The stored serial is read as a hexadecimal string and shown in decimal, so "1A"
            ' displays as 26; text that is not valid hex makes Convert.ToInt32 throw.
            rlDeviceSerialData.Text = Convert.ToInt32(CStr(pRow.Item("DeviceSerial")), 16)
            pbDeviceSerial.Image = My.Resources.Ok
        End If

        If IsDBNull(pRow.Item("DeviceFirmware")) Then
            rlDeviceFirmwareData.Text = ""
            pbDeviceFirmware.Image = My.Resources.CANCEL
        Else
            rlDeviceFirmwareData.Text = pRow.Item("DeviceFirmware")
            pbDeviceFirmware.Image = My.Resources.Ok
        End If

        If IsDBNull(pRow.Item("DeviceModel")) Then
            rlDeviceTypeData.Text = ""
            pbDeviceType.Image = My.Resources.CANCEL
        Else
            rlDeviceTypeData.Text = pRow.Item("DeviceModel")
            pbDeviceType.Image = My.Resources.Ok
        End If

        If IsDBNull(pRow.Item("ProbeSerial")) Then
            rlProbeSerialData.Text = ""
            pbProbeSerial.Image = My.Resources.CANCEL
        Else
            rlProbeSerialData.Text = Convert.ToInt32(CStr(pRow.Item("ProbeSerial")), 16)
            pbProbeSerial.Image = My.Resources.Ok
        End If

        If IsDBNull(pRow.Item("ProbeLife")) Then
            rlProbeLifeData.Text = ""
            pbProbeLife.Image = My.Resources.CANCEL
        Else
            ' The stored value is shown inverted as a remaining percentage. For example, 30 shows
            ' "70 %".
            rlProbeLifeData.Text = CStr(100 - pRow.Item("ProbeLife")) & " %"
            ' At 95 or more the probe is flagged. For example, 95 shows "5 %" with CANCEL, while
            ' 94 shows "6 %" with Ok.
            If pRow.Item("ProbeLife") >= 95 Then
                pbProbeLife.Image = My.Resources.CANCEL
            Else
                pbProbeLife.Image = My.Resources.Ok
            End If
        End If

        If IsDBNull(pRow.Item("ProbeCalibrated")) Then
            rlProbeCalibratedData.Text = ""
            pbProbeCalibrated.Image = My.Resources.CANCEL
        Else
            If pRow.Item("ProbeCalibrated") Then
                rlProbeCalibratedData.Text = My.Resources.PI_si
                pbProbeCalibrated.Image = My.Resources.Ok
            Else
                rlProbeCalibratedData.Text = My.Resources.PI_no
                pbProbeCalibrated.Image = My.Resources.CANCEL
            End If
        End If

        If IsDBNull(pRow.Item("ProbeCalibrationDate")) Then
            rlCalibrationDateData.Text = ""
            pbCalibrationDate.Image = My.Resources.CANCEL
        Else
            rlCalibrationDateData.Text = pRow.Item("ProbeCalibrationDate")
            pbCalibrationDate.Image = My.Resources.Ok
        End If

        If IsDBNull(pRow.Item("ProbeCalibrationEnd")) Then
            rlCalibrationEndData.Text = ""
            pbCalibrationEnd.Image = My.Resources.CANCEL
        Else
            rlCalibrationEndData.Text = pRow.Item("ProbeCalibrationEnd")
            ' The calibration end is judged against the row's own SaveTime rather than the current
            ' clock, so a calibration that ended before the data was saved is flagged.
            If pRow.Item("ProbeCalibrationEnd") < pRow.Item("SaveTime") Then
                pbCalibrationEnd.Image = My.Resources.CANCEL
            Else
                pbCalibrationEnd.Image = My.Resources.Ok
            End If
        End If

    End Sub

#Region " Private functions "

    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click

        ' Setting DialogResult lets a caller using ShowDialog receive OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown

        pbAccept.BackColor = Color.LightGray

    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter

        pbAccept.BackColor = Color.Silver

    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave

        pbAccept.BackColor = Color.WhiteSmoke

    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp

        ' The pointer is still over the picture on release, so it returns to the hover shade
        ' rather than the idle WhiteSmoke.
        pbAccept.BackColor = Color.Silver

    End Sub

#End Region

    Public Sub New()
        MyBase.New
        InitializeComponent()

        ' InitializeComponent must run first, because it creates ttMain and pbAccept.
        ttMain.SetToolTip(pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)
    End Sub


End Class
