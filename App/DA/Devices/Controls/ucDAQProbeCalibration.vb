' Shows one probe calibration screen and decides when the user may start it. The host pushes
' readings in through the string and Boolean properties. Setting SampleTemperature or
' SampleStability reruns prs_check, which enables the accept button only when the sample
' temperature lies inside the current limits and is marked stable. On the change from disabled to
' enabled, prs_check beeps and can raise OnStart by itself. The speed and temperature buttons open
' the daqValue entry panel, and its OnOK handler range-checks the entry before raising OnSetSpeed
' or OnSetTmp. Some state is kept in control colours rather than fields: ForeColor Lime means
' stable, and BackColor Red means the last calibration is invalid.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
''' <summary>
''' The host drives the control in one direction: it sets properties to show readings and listens
''' for the four events. Nothing here talks to a device directly, and none of the values the user
''' enters are written back into the labels.
''' </summary>
Public Class ucDAQProbeCalibration


#Region "Private enums"

#End Region

#Region "Events------------------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Raised only from daqValue_OnOK, after rounding, with a whole number from 1 through 100.
    ''' </summary>
    Public Event OnSetSpeed(ByVal pSpeed As Integer) 'Event Click button Speed

    ''' <summary>
    ''' Raised only from daqValue_OnOK, with a value strictly above -4 and at most 20.
    ''' </summary>
    Public Event OnSetTmp(ByVal pTemperature As Decimal) 'Event Click Button SetSampleTemp

    ''' <summary>
    ''' Raised only by clicking pbCancel. The control changes none of its own state besides clearing
    ''' the message.
    ''' </summary>
    Public Event OnCancel() 'Event Cancel
    ''' <summary>
    ''' Raised by clicking pbAccept, or by prs_check without a click when the automatic start box is
    ''' ticked and the accept button has just become available.
    ''' </summary>
    Public Event OnStart() 'Event Start


#End Region


#Region "Private Declarations-----------------------------------------------------------------------------------------"
    ''' <summary>
    ''' Mirrors DryDevice. Besides the limits, it selects which out-of-range message prs_check
    ''' shows.
    ''' </summary>
    Private pr_dry As Boolean = False
    ''' <summary>
    ''' Inclusive lower bound for the sample temperature in prs_check. DryDevice switches it between
    ''' -0.5 and 0.
    ''' </summary>
    Private pr_bottomlimit As Decimal = -0.5D
    ''' <summary>
    ''' Inclusive upper bound paired with pr_bottomlimit. DryDevice switches it between 0.5 and 1,
    ''' so the wet window is -0.5..0.5 and the dry window is 0..1.
    ''' </summary>
    Private pr_toplimit As Decimal = 0.5D
    Private pr_bathEnabled As Boolean = True
    ''' <summary>
    ''' Stays False until the first Resize event, which records the starting layout. Every later
    ''' Resize scales from that baseline.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Created on the first Resize and queried by control name on every later one.
    ''' </summary>
    Private pr_resize As daResize
#End Region

#Region "Public properties------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Only enables or disables the rpWorking panel. It does not rerun prs_check, so the accept
    ''' button is unaffected.
    ''' </summary>
    Public Property BathEnabled As Boolean
        Get
            Return pr_bathEnabled
        End Get
        Set(value As Boolean)
            pr_bathEnabled = value
            If pr_bathEnabled Then

                rpWorking.Enabled = True

            Else
                rpWorking.Enabled = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Switching the device type hides the speed panel and moves the acceptance window. prs_check
    ''' is not called here, so the accept button keeps its old state until SampleTemperature or
    ''' SampleStability is set again. Set this before feeding readings.
    ''' </summary>
    Public Property DryDevice As Boolean
        Get
            Return pr_dry
        End Get
        Set(value As Boolean)
            pr_dry = value
            ' Example: a reading of "0.8" passes when dry (0..1) but fails when wet (-0.5..0.5). A
            ' reading of "-0.3" passes only when wet.
            If pr_dry Then
                rpSpeed.Visible = False
                pr_bottomlimit = 0
                pr_toplimit = 1
            Else
                rpSpeed.Visible = True
                pr_bottomlimit = -0.5D
                pr_toplimit = 0.5D
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recomputes the accept button state, its colour and the message from the current sample
    ''' temperature text, its stability colour and the limits. It is called from both reading
    ''' setters and whenever the entry panel closes.
    ''' </summary>
    Private Sub prs_check()
        Dim Fun As New daFunctions
        Dim pos As Short

        ' Reloads the check box from the saved setting on every check. Assigning a different value
        ' fires CheckedChanged, which saves the setting straight back. Assigning the same value
        ' fires nothing.
        chkAutomaticStart.SuspendLayout()
        chkAutomaticStart.Checked = My.Settings.automaticstartcal
        chkAutomaticStart.ResumeLayout()

        'Controllo nuovo OK 27/02/2014
        If daqValue.Visible Then Exit Sub

        ' IsNumeric guards the conversions, so empty or non-numeric text always takes the
        ' out-of-range path. Both bounds are inclusive: with wet limits, "0.5" passes and "0.51"
        ' fails. While the entry panel is visible, the check exits before this point, so the click
        ' handlers' disabled buttons stay as they are.
        If IsNumeric(rlSampleTemperature.Text) AndAlso Fun.GetCDec(rlSampleTemperature.Text) >= pr_bottomlimit AndAlso Fun.GetCDec(rlSampleTemperature.Text) <= pr_toplimit Then
            ' Stability is read from the label colour, so it follows the last SampleStability
            ' assignment. A stable reading that is out of range still lands in the outer Else.
            If SampleStability Then
                ' This acts as a rising-edge test. The beep and the automatic OnStart happen only
                ' when the button was disabled before this call. Repeated readings while it is
                ' already enabled raise nothing. Because VisibleChanged and the entry-panel
                ' handlers disable the button first, the next good reading after them counts as a
                ' new transition.
                If Not pbAccept.Enabled Then
                    Beep()
                    If chkAutomaticStart.Checked = True Then
                        RaiseEvent OnStart()
                    End If
                End If
                rlMessage.Text = ""
                pbAccept.BackColor = Color.WhiteSmoke
                pbAccept.Enabled = True

            Else
                rlMessage.Text = ""
                pbAccept.Enabled = False
                pbAccept.BackColor = Color.Red

            End If
        Else
            ' The message is split before its first "(" so the bracketed part goes on a second
            ' line. If no "(" is found (pos is -1), or it is the first character (pos is 0), the
            ' text is shown unchanged. For a hypothetical "Out of range (x..y)", pos is 13 and the
            ' second line starts with "(".
            If pr_dry = True Then
                pos = CShort(My.Resources.PC_prsCheckTempOutRangeDry.IndexOf("("))
                If pos > 0 Then
                    rlMessage.Text = My.Resources.PC_prsCheckTempOutRangeDry.Substring(0, pos) & vbNewLine & My.Resources.PC_prsCheckTempOutRangeDry.Substring(pos)
                Else
                    rlMessage.Text = My.Resources.PC_prsCheckTempOutRangeDry
                End If

            Else
                pos = CShort(My.Resources.PC_prsCheckTempOutRange.IndexOf("("))
                If pos > 0 Then
                    rlMessage.Text = My.Resources.PC_prsCheckTempOutRange.Substring(0, pos) & vbNewLine & My.Resources.PC_prsCheckTempOutRange.Substring(pos)
                Else
                    rlMessage.Text = My.Resources.PC_prsCheckTempOutRange
                End If

            End If

            ' This runs for every out-of-range or non-numeric reading, whatever the stability, so
            ' an enabled button is withdrawn as soon as a reading leaves the window.
            pbAccept.Enabled = False
            pbAccept.BackColor = Color.Red

        End If

    End Sub


    ''' <summary>
    ''' Validity exists only as the label's back colour. The getter returns True for any colour
    ''' other than Red, including the designer colour before the setter has ever run.
    ''' </summary>
    Public Property LastCalibrationValidity As Boolean
        '_______________________________________________________________________________________________________________
        Get
            If rlLastCalibrationDate.BackColor = Color.Red Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(value As Boolean)
            If value Then
                rlLastCalibrationDate.BackColor = Color.LightGreen
            Else
                rlLastCalibrationDate.BackColor = Color.Red
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter is True only when the fore colour is exactly Lime, so an unset label reads as
    ''' unstable. The setter always reruns prs_check, even when the value has not changed.
    ''' </summary>
    Public Property SampleStability As Boolean
        '_______________________________________________________________________________________________________________
        Get
            If rlSampleTemperature.ForeColor = Color.Lime Then
                Return True

            Else
                Return False

            End If
        End Get
        Set(value As Boolean)
            ' Set SampleTemperature before SampleStability when both change. The check here uses
            ' whatever temperature text is showing at this moment.
            If value = True Then

                rlSampleTemperature.ForeColor = Color.Lime
            Else
                rlSampleTemperature.ForeColor = Color.Red
            End If

            Call prs_check()
        End Set
    End Property

    ''' <summary>
    ''' Plain text pass-through. Its validity colour is set only through LastCalibrationValidity.
    ''' </summary>
    Public Property LastCalibrationDate As String
        '_______________________________________________________________________________________________________________
        Get
            Return rlLastCalibrationDate.Text
        End Get
        Set(value As String)
            rlLastCalibrationDate.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Display only. Conductivity plays no part in prs_check.
    ''' </summary>
    Public Property SampleConductivity As String
        '_______________________________________________________________________________________________________________
        Get
            Return rlSampleConductivity.Text
        End Get
        Set(value As String)
            rlSampleConductivity.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the raw text and then reruns prs_check. The text must parse through
    ''' IsNumeric, otherwise the reading counts as out of range.
    ''' </summary>
    Public Property SampleTemperature As String
        '_______________________________________________________________________________________________________________
        Get
            Return rlSampleTemperature.Text
        End Get
        Set(value As String)
            rlSampleTemperature.Text = value
            Call prs_check()
        End Set
    End Property


    ''' <summary>
    ''' Display text. rbSetTmp_Click reads it back to seed the entry panel, and OnSetTmp does not
    ''' update it, so the host must set it after applying a new temperature.
    ''' </summary>
    Public Property WorkingTemperature As String
        '_______________________________________________________________________________________________________________
        Get
            Return rlWorkingTemperature.Text
        End Get
        Set(value As String)
            rlWorkingTemperature.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Display text. rbSpeed_Click seeds the entry panel from it, and, as with the temperature, the
    ''' host must write back any accepted speed.
    ''' </summary>
    Public Property Speed As String
        Get
            Return rlSpeed.Text
        End Get
        Set(value As String)
            rlSpeed.Text = value
        End Set
    End Property

#End Region

#Region "Private Procedures------------------------------------------------------------------------------------------"

    ''' <summary>
    ''' Opens the entry panel for speed. DataName "setspeed" is what routes the OK and Cancel
    ''' handlers. All four buttons are disabled so the panel is the only active input until it
    ''' closes.
    ''' </summary>
    Private Sub rbSpeed_Click(sender As Object, e As EventArgs) Handles rbSpeed.Click

        daqValue.Type = "I"
        daqValue.Title = My.Resources.PC_rbSetSpeedClick
        daqValue.Value = rlSpeed.Text
        daqValue.DataName = "setspeed"
        daqValue.Visible = True
        pbCancel.Enabled = False
        pbAccept.Enabled = False
        rbSetTmp.Enabled = False
        rbSpeed.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the entry panel for the working temperature, using type "R" rather than the "I" used
    ''' for speed. The label text goes through GetCDec and back to a string before it is offered as
    ''' the starting value.
    ''' </summary>
    Private Sub rbSetTmp_Click(sender As Object, e As EventArgs) Handles rbSetTmp.Click
        Dim Fun As New daFunctions
        daqValue.Type = "R"
        daqValue.Title = My.Resources.PC_rbSetTmpClickWorkTem
        daqValue.Value = CStr(Fun.GetCDec(rlWorkingTemperature.Text))
        daqValue.DataName = "settmp"
        daqValue.Visible = True
        pbCancel.Enabled = False
        pbAccept.Enabled = False
        rbSetTmp.Enabled = False
        rbSpeed.Enabled = False


    End Sub

    ''' <summary>
    ''' Validates the panel's entry by DataName. On success it restores the buttons, hides the
    ''' panel, raises the matching event and reruns prs_check. On failure it beeps and shows a
    ''' message, leaving the panel open and the buttons disabled so the user can retry or cancel.
    ''' </summary>
    Private Sub daqValue_OnOK(ByVal pAction As String) Handles daqValue.OnOK

        Dim Valore As Decimal
        Dim fun As New daFunctions

        Select Case daqValue.DataName

            Case "settmp"
                If IsNumeric(daqValue.Value) Then
                    Valore = fun.GetCDec(daqValue.Value)
                    ' The lower bound is exclusive and the upper is inclusive. "20" is accepted,
                    ' "-4" is rejected and "-3.9" is accepted.
                    If Valore <= 20 AndAlso Valore > -4 Then
                        pbCancel.Enabled = True
                        ' The accept button is disabled before prs_check runs, so prs_check sees
                        ' the disabled-to-enabled change when the reading is good. That means it
                        ' beeps, and can auto-start, after the panel closes.
                        pbAccept.Enabled = False
                        rbSetTmp.Enabled = True
                        rbSpeed.Enabled = True
                        ' The panel must be hidden before prs_check, which otherwise returns
                        ' immediately while it is visible.
                        daqValue.Visible = False
                        rlMessage.Text = ""

                        ' The event is raised before prs_check, so a handler that sets
                        ' SampleTemperature or SampleStability is already reflected when the check
                        ' runs.
                        RaiseEvent OnSetTmp(Valore)
                        Call prs_check()


                    Else
                        Beep()
                        rlMessage.Text = My.Resources.PC_daqValueOnOKTempOutRange
                    End If
                Else
                    Beep()
                    rlMessage.Text = My.Resources.PC_daqValueOnOKTempOutRange

                End If

            Case "setspeed"
                If IsNumeric(daqValue.Value) Then
                    ' Rounding comes before the range check, using half to even. "0.4" and "0.5"
                    ' become 0 and are rejected, "1.5" becomes 2, and "100.4" becomes 100 and is
                    ' accepted.
                    Valore = Math.Round(CDec(daqValue.Value))
                    ' Applies to the rounded value, so the accepted whole speeds are 1 through
                    ' 100. That range always fits the CInt conversion below.
                    If Valore <= 100 AndAlso Valore > 0 Then
                        pbCancel.Enabled = True
                        pbAccept.Enabled = False
                        rbSetTmp.Enabled = True
                        rbSpeed.Enabled = True
                        daqValue.Visible = False
                        rlMessage.Text = ""

                        ' Only the event carries the new speed. rlSpeed still shows the old value
                        ' until the host sets Speed.
                        RaiseEvent OnSetSpeed(CInt(Valore))
                        Call prs_check()

                    Else
                        Beep()
                        rlMessage.Text = My.Resources.PC_daqValueOnOKSpeedOutRange
                    End If
                Else
                    Beep()
                    rlMessage.Text = My.Resources.PC_daqValueOnOKSpeedOutRange

                End If
        End Select

    End Sub

    ''' <summary>
    ''' Closes the panel without raising any event, restoring the buttons exactly as a successful OK
    ''' would. A DataName other than the two handled here leaves the panel open.
    ''' </summary>
    Private Sub daqValue_OnCancel(ByVal pAction As String) Handles daqValue.OnCancel
        Select Case daqValue.DataName

            Case "settmp"
                pbCancel.Enabled = True
                pbAccept.Enabled = False
                rbSetTmp.Enabled = True
                rbSpeed.Enabled = True
                daqValue.Visible = False
                rlMessage.Text = ""
                ' Needed because prs_check skipped its work while the panel was open and the
                ' accept button is now disabled. It re-derives the button state from the current
                ' reading.
                Call prs_check()

            Case "setspeed"
                pbCancel.Enabled = True
                pbAccept.Enabled = False
                rbSetTmp.Enabled = True
                rbSpeed.Enabled = True
                daqValue.Visible = False
                rlMessage.Text = ""
                Call prs_check()

        End Select
    End Sub

    ''' <summary>
    ''' Saves the choice to user settings on every change. prs_check reloads it from the same
    ''' setting, so the two stay in step.
    ''' </summary>
    Private Sub chkAutomaticStart_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutomaticStart.CheckedChanged
        My.Settings.automaticstartcal = chkAutomaticStart.Checked
        My.Settings.Save()
    End Sub

#End Region

    ''' <summary>
    ''' The tooltips are assigned after InitializeComponent because the buttons and ttMain exist
    ''' only once it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ttMain.SetToolTip(pbCancel, My.Resources.PC_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.PC_ttMainSetToolTipStart)
    End Sub

    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        rlMessage.Text = ""
        RaiseEvent OnCancel()
    End Sub

    ''' <summary>
    ''' Clears any message and raises OnStart. The button is enabled only when prs_check accepted
    ''' the reading, so a manual start follows the same rule as an automatic one.
    ''' </summary>
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        rlMessage.Text = ""
        RaiseEvent OnStart()
    End Sub

    ''' <summary>
    ''' The hover and press colours sit on top of the WhiteSmoke and Red set by prs_check, which
    ''' tell the user whether the button is available.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' Leaving the button restores WhiteSmoke, the colour prs_check uses for the enabled state.
    ''' </summary>
    Private Sub pbAccept_MouseLeave(sender As Object, e As EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The Cancel button follows the same hover and press colour scheme as the accept button.
    ''' </summary>
    Private Sub pbCancel_MouseDown(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(sender As Object, e As EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(sender As Object, e As EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The first Resize event records every listed control's size, position and font against the
    ''' current control size. Each later event asks pr_resize for new values from the control name
    ''' and the current width and height. The control must reach its design size before the first
    ''' Resize, because whatever layout exists then becomes the baseline.
    ''' </summary>
    Private Sub ucDAQProbeCalibration_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        If pr_resizeSet Then
            ' Each control gets its top and left first, then its font, then its height and width.
            ' Top and height scale from the control's height, left and width from its width, and
            ' the font uses both.
            rlLastCalibrationDate.Top = CInt(pr_resize.GetTop(rlLastCalibrationDate.Name, CShort(Me.Height), rlLastCalibrationDate.Top))
            rlLastCalibrationDate.Left = CInt(pr_resize.GetLeft(rlLastCalibrationDate.Name, CShort(Me.Width), rlLastCalibrationDate.Left))
            pr_resize.SetFontSize(rlLastCalibrationDate, CSng(pr_resize.GetFontSize(rlLastCalibrationDate.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlLastCalibrationDate.Font.SizeInPoints))))
            rlLastCalibrationDate.Height = CInt(pr_resize.GetHeight(rlLastCalibrationDate.Name, CShort(Me.Height), rlLastCalibrationDate.Height))
            rlLastCalibrationDate.Width = CInt(pr_resize.GetWidth(rlLastCalibrationDate.Name, CShort(Me.Width), rlLastCalibrationDate.Width))

            rlWorkingTemperature.Top = CInt(pr_resize.GetTop(rlWorkingTemperature.Name, CShort(Me.Height), rlWorkingTemperature.Top))
            rlWorkingTemperature.Left = CInt(pr_resize.GetLeft(rlWorkingTemperature.Name, CShort(Me.Width), rlWorkingTemperature.Left))
            pr_resize.SetFontSize(rlWorkingTemperature, CSng(pr_resize.GetFontSize(rlWorkingTemperature.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlWorkingTemperature.Font.SizeInPoints))))
            rlWorkingTemperature.Height = CInt(pr_resize.GetHeight(rlWorkingTemperature.Name, CShort(Me.Height), rlWorkingTemperature.Height))
            rlWorkingTemperature.Width = CInt(pr_resize.GetWidth(rlWorkingTemperature.Name, CShort(Me.Width), rlWorkingTemperature.Width))

            rlUdm.Top = CInt(pr_resize.GetTop(rlUdm.Name, CShort(Me.Height), rlUdm.Top))
            rlUdm.Left = CInt(pr_resize.GetLeft(rlUdm.Name, CShort(Me.Width), rlUdm.Left))
            pr_resize.SetFontSize(rlUdm, CSng(pr_resize.GetFontSize(rlUdm.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm.Font.SizeInPoints))))
            rlUdm.Height = CInt(pr_resize.GetHeight(rlUdm.Name, CShort(Me.Height), rlUdm.Height))
            rlUdm.Width = CInt(pr_resize.GetWidth(rlUdm.Name, CShort(Me.Width), rlUdm.Width))

            rlUdm1.Top = CInt(pr_resize.GetTop(rlUdm1.Name, CShort(Me.Height), rlUdm1.Top))
            rlUdm1.Left = CInt(pr_resize.GetLeft(rlUdm1.Name, CShort(Me.Width), rlUdm1.Left))
            pr_resize.SetFontSize(rlUdm1, CSng(pr_resize.GetFontSize(rlUdm1.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm1.Font.SizeInPoints))))
            rlUdm1.Height = CInt(pr_resize.GetHeight(rlUdm1.Name, CShort(Me.Height), rlUdm1.Height))
            rlUdm1.Width = CInt(pr_resize.GetWidth(rlUdm1.Name, CShort(Me.Width), rlUdm1.Width))

            rlUdm2.Top = CInt(pr_resize.GetTop(rlUdm2.Name, CShort(Me.Height), rlUdm2.Top))
            rlUdm2.Left = CInt(pr_resize.GetLeft(rlUdm2.Name, CShort(Me.Width), rlUdm2.Left))
            pr_resize.SetFontSize(rlUdm2, CSng(pr_resize.GetFontSize(rlUdm2.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm2.Font.SizeInPoints))))
            rlUdm2.Height = CInt(pr_resize.GetHeight(rlUdm2.Name, CShort(Me.Height), rlUdm2.Height))
            rlUdm2.Width = CInt(pr_resize.GetWidth(rlUdm2.Name, CShort(Me.Width), rlUdm2.Width))

            rlUdm3.Top = CInt(pr_resize.GetTop(rlUdm3.Name, CShort(Me.Height), rlUdm3.Top))
            rlUdm3.Left = CInt(pr_resize.GetLeft(rlUdm3.Name, CShort(Me.Width), rlUdm3.Left))
            pr_resize.SetFontSize(rlUdm3, CSng(pr_resize.GetFontSize(rlUdm3.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm3.Font.SizeInPoints))))
            rlUdm3.Height = CInt(pr_resize.GetHeight(rlUdm3.Name, CShort(Me.Height), rlUdm3.Height))
            rlUdm3.Width = CInt(pr_resize.GetWidth(rlUdm3.Name, CShort(Me.Width), rlUdm3.Width))

            rlUdm4.Top = CInt(pr_resize.GetTop(rlUdm4.Name, CShort(Me.Height), rlUdm4.Top))
            rlUdm4.Left = CInt(pr_resize.GetLeft(rlUdm4.Name, CShort(Me.Width), rlUdm4.Left))
            pr_resize.SetFontSize(rlUdm4, CSng(pr_resize.GetFontSize(rlUdm4.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUdm4.Font.SizeInPoints))))
            rlUdm4.Height = CInt(pr_resize.GetHeight(rlUdm4.Name, CShort(Me.Height), rlUdm4.Height))
            rlUdm4.Width = CInt(pr_resize.GetWidth(rlUdm4.Name, CShort(Me.Width), rlUdm4.Width))

            rlSampleTemperature.Top = CInt(pr_resize.GetTop(rlSampleTemperature.Name, CShort(Me.Height), rlSampleTemperature.Top))
            rlSampleTemperature.Left = CInt(pr_resize.GetLeft(rlSampleTemperature.Name, CShort(Me.Width), rlSampleTemperature.Left))
            pr_resize.SetFontSize(rlSampleTemperature, CSng(pr_resize.GetFontSize(rlSampleTemperature.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlSampleTemperature.Font.SizeInPoints))))
            rlSampleTemperature.Height = CInt(pr_resize.GetHeight(rlSampleTemperature.Name, CShort(Me.Height), rlSampleTemperature.Height))
            rlSampleTemperature.Width = CInt(pr_resize.GetWidth(rlSampleTemperature.Name, CShort(Me.Width), rlSampleTemperature.Width))

            rlSampleConductivity.Top = CInt(pr_resize.GetTop(rlSampleConductivity.Name, CShort(Me.Height), rlSampleConductivity.Top))
            rlSampleConductivity.Left = CInt(pr_resize.GetLeft(rlSampleConductivity.Name, CShort(Me.Width), rlSampleConductivity.Left))
            pr_resize.SetFontSize(rlSampleConductivity, CSng(pr_resize.GetFontSize(rlSampleConductivity.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlSampleConductivity.Font.SizeInPoints))))
            rlSampleConductivity.Height = CInt(pr_resize.GetHeight(rlSampleConductivity.Name, CShort(Me.Height), rlSampleConductivity.Height))
            rlSampleConductivity.Width = CInt(pr_resize.GetWidth(rlSampleConductivity.Name, CShort(Me.Width), rlSampleConductivity.Width))

            rbSetTmp.Top = CInt(pr_resize.GetTop(rbSetTmp.Name, CShort(Me.Height), rbSetTmp.Top))
            rbSetTmp.Left = CInt(pr_resize.GetLeft(rbSetTmp.Name, CShort(Me.Width), rbSetTmp.Left))
            pr_resize.SetFontSize(rbSetTmp, CSng(pr_resize.GetFontSize(rbSetTmp.Name, CShort(Me.Width), CShort(Me.Height), CDec(rbSetTmp.Font.SizeInPoints))))
            rbSetTmp.Height = CInt(pr_resize.GetHeight(rbSetTmp.Name, CShort(Me.Height), rbSetTmp.Height))
            rbSetTmp.Width = CInt(pr_resize.GetWidth(rbSetTmp.Name, CShort(Me.Width), rbSetTmp.Width))

            rbSpeed.Top = CInt(pr_resize.GetTop(rbSpeed.Name, CShort(Me.Height), rbSpeed.Top))
            rbSpeed.Left = CInt(pr_resize.GetLeft(rbSpeed.Name, CShort(Me.Width), rbSpeed.Left))
            pr_resize.SetFontSize(rbSpeed, CSng(pr_resize.GetFontSize(rbSpeed.Name, CShort(Me.Width), CShort(Me.Height), CDec(rbSpeed.Font.SizeInPoints))))
            rbSpeed.Height = CInt(pr_resize.GetHeight(rbSpeed.Name, CShort(Me.Height), rbSpeed.Height))
            rbSpeed.Width = CInt(pr_resize.GetWidth(rbSpeed.Name, CShort(Me.Width), rbSpeed.Width))

            rlMessage.Top = CInt(pr_resize.GetTop(rlMessage.Name, CShort(Me.Height), rlMessage.Top))
            rlMessage.Left = CInt(pr_resize.GetLeft(rlMessage.Name, CShort(Me.Width), rlMessage.Left))
            pr_resize.SetFontSize(rlMessage, CSng(pr_resize.GetFontSize(rlMessage.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlMessage.Font.SizeInPoints))))
            rlMessage.Height = CInt(pr_resize.GetHeight(rlMessage.Name, CShort(Me.Height), rlMessage.Height))
            rlMessage.Width = CInt(pr_resize.GetWidth(rlMessage.Name, CShort(Me.Width), rlMessage.Width))

            rpLast.Top = CInt(pr_resize.GetTop(rpLast.Name, CShort(Me.Height), rpLast.Top))
            rpLast.Left = CInt(pr_resize.GetLeft(rpLast.Name, CShort(Me.Width), rpLast.Left))
            pr_resize.SetFontSize(rpLast, CSng(pr_resize.GetFontSize(rpLast.Name, CShort(Me.Width), CShort(Me.Height), CDec(rpLast.Font.SizeInPoints))))
            rpLast.Height = CInt(pr_resize.GetHeight(rpLast.Name, CShort(Me.Height), rpLast.Height))
            rpLast.Width = CInt(pr_resize.GetWidth(rpLast.Name, CShort(Me.Width), rpLast.Width))

            rpWorking.Top = CInt(pr_resize.GetTop(rpWorking.Name, CShort(Me.Height), rpWorking.Top))
            rpWorking.Left = CInt(pr_resize.GetLeft(rpWorking.Name, CShort(Me.Width), rpWorking.Left))
            pr_resize.SetFontSize(rpWorking, CSng(pr_resize.GetFontSize(rpWorking.Name, CShort(Me.Width), CShort(Me.Height), CDec(rpWorking.Font.SizeInPoints))))
            rpWorking.Height = CInt(pr_resize.GetHeight(rpWorking.Name, CShort(Me.Height), rpWorking.Height))
            rpWorking.Width = CInt(pr_resize.GetWidth(rpWorking.Name, CShort(Me.Width), rpWorking.Width))

            rpSpeed.Top = CInt(pr_resize.GetTop(rpSpeed.Name, CShort(Me.Height), rpSpeed.Top))
            rpSpeed.Left = CInt(pr_resize.GetLeft(rpSpeed.Name, CShort(Me.Width), rpSpeed.Left))
            pr_resize.SetFontSize(rpSpeed, CSng(pr_resize.GetFontSize(rpSpeed.Name, CShort(Me.Width), CShort(Me.Height), CDec(rpSpeed.Font.SizeInPoints))))
            rpSpeed.Height = CInt(pr_resize.GetHeight(rpSpeed.Name, CShort(Me.Height), rpSpeed.Height))
            rpSpeed.Width = CInt(pr_resize.GetWidth(rpSpeed.Name, CShort(Me.Width), rpSpeed.Width))

            rlUDMSpeed.Top = CInt(pr_resize.GetTop(rlUDMSpeed.Name, CShort(Me.Height), rlUDMSpeed.Top))
            rlUDMSpeed.Left = CInt(pr_resize.GetLeft(rlUDMSpeed.Name, CShort(Me.Width), rlUDMSpeed.Left))
            pr_resize.SetFontSize(rlUDMSpeed, CSng(pr_resize.GetFontSize(rlUDMSpeed.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlUDMSpeed.Font.SizeInPoints))))
            rlUDMSpeed.Height = CInt(pr_resize.GetHeight(rlUDMSpeed.Name, CShort(Me.Height), rlUDMSpeed.Height))
            rlUDMSpeed.Width = CInt(pr_resize.GetWidth(rlUDMSpeed.Name, CShort(Me.Width), rlUDMSpeed.Width))

            rlSpeed.Top = CInt(pr_resize.GetTop(rlSpeed.Name, CShort(Me.Height), rlSpeed.Top))
            rlSpeed.Left = CInt(pr_resize.GetLeft(rlSpeed.Name, CShort(Me.Width), rlSpeed.Left))
            pr_resize.SetFontSize(rlSpeed, CSng(pr_resize.GetFontSize(rlSpeed.Name, CShort(Me.Width), CShort(Me.Height), CDec(rlSpeed.Font.SizeInPoints))))
            rlSpeed.Height = CInt(pr_resize.GetHeight(rlSpeed.Name, CShort(Me.Height), rlSpeed.Height))
            rlSpeed.Width = CInt(pr_resize.GetWidth(rlSpeed.Name, CShort(Me.Width), rlSpeed.Width))

            rpSample.Top = CInt(pr_resize.GetTop(rpSample.Name, CShort(Me.Height), rpSample.Top))
            rpSample.Left = CInt(pr_resize.GetLeft(rpSample.Name, CShort(Me.Width), rpSample.Left))
            pr_resize.SetFontSize(rpSample, CSng(pr_resize.GetFontSize(rpSample.Name, CShort(Me.Width), CShort(Me.Height), CDec(rpSample.Font.SizeInPoints))))
            rpSample.Height = CInt(pr_resize.GetHeight(rpSample.Name, CShort(Me.Height), rpSample.Height))
            rpSample.Width = CInt(pr_resize.GetWidth(rpSample.Name, CShort(Me.Width), rpSample.Width))

            ' daqValue, pbSample, pbCancel and pbAccept are moved and sized but get no font
            ' scaling. Of these, only the three pb buttons are registered below, each with a font
            ' size of 0.
            daqValue.Top = CInt(pr_resize.GetTop(daqValue.Name, CShort(Me.Height), daqValue.Top))
            daqValue.Left = CInt(pr_resize.GetLeft(daqValue.Name, CShort(Me.Width), daqValue.Left))
            daqValue.Height = CInt(pr_resize.GetHeight(daqValue.Name, CShort(Me.Height), daqValue.Height))
            daqValue.Width = CInt(pr_resize.GetWidth(daqValue.Name, CShort(Me.Width), daqValue.Width))

            pbSample.Top = CInt(pr_resize.GetTop(pbSample.Name, CShort(Me.Height), pbSample.Top))
            pbSample.Left = CInt(pr_resize.GetLeft(pbSample.Name, CShort(Me.Width), pbSample.Left))
            pbSample.Height = CInt(pr_resize.GetHeight(pbSample.Name, CShort(Me.Height), pbSample.Height))
            pbSample.Width = CInt(pr_resize.GetWidth(pbSample.Name, CShort(Me.Width), pbSample.Width))

            pbCancel.Top = CInt(pr_resize.GetTop(pbCancel.Name, CShort(Me.Height), pbCancel.Top))
            pbCancel.Left = CInt(pr_resize.GetLeft(pbCancel.Name, CShort(Me.Width), pbCancel.Left))
            pbCancel.Height = CInt(pr_resize.GetHeight(pbCancel.Name, CShort(Me.Height), pbCancel.Height))
            pbCancel.Width = CInt(pr_resize.GetWidth(pbCancel.Name, CShort(Me.Width), pbCancel.Width))

            pbAccept.Top = CInt(pr_resize.GetTop(pbAccept.Name, CShort(Me.Height), pbAccept.Top))
            pbAccept.Left = CInt(pr_resize.GetLeft(pbAccept.Name, CShort(Me.Width), pbAccept.Left))
            pbAccept.Height = CInt(pr_resize.GetHeight(pbAccept.Name, CShort(Me.Height), pbAccept.Height))
            pbAccept.Width = CInt(pr_resize.GetWidth(pbAccept.Name, CShort(Me.Width), pbAccept.Width))

            chkAutomaticStart.Top = CInt(pr_resize.GetTop(chkAutomaticStart.Name, CShort(Me.Height), chkAutomaticStart.Top))
            chkAutomaticStart.Left = CInt(pr_resize.GetLeft(chkAutomaticStart.Name, CShort(Me.Width), chkAutomaticStart.Left))
            pr_resize.SetFontSize(chkAutomaticStart, CSng(pr_resize.GetFontSize(chkAutomaticStart.Name, CShort(Me.Width), CShort(Me.Height), CDec(chkAutomaticStart.Font.SizeInPoints))))
            chkAutomaticStart.Height = CInt(pr_resize.GetHeight(chkAutomaticStart.Name, CShort(Me.Height), chkAutomaticStart.Height))
            chkAutomaticStart.Width = CInt(pr_resize.GetWidth(chkAutomaticStart.Name, CShort(Me.Width), chkAutomaticStart.Width))

        Else
            ' Baseline capture: the current control size is the reference. All dimensions are
            ' passed as Short, and only the controls registered here have defaults recorded.
            pr_resize = New daResize(CShort(Me.Width), CShort(Me.Height))
            pr_resize.AddControlDefaults(rlLastCalibrationDate.Name, CDec(rlLastCalibrationDate.Font.Size), CShort(rlLastCalibrationDate.Width), CShort(rlLastCalibrationDate.Height), CShort(rlLastCalibrationDate.Top), CShort(rlLastCalibrationDate.Left))
            pr_resize.AddControlDefaults(rlWorkingTemperature.Name, CDec(rlWorkingTemperature.Font.Size), CShort(rlWorkingTemperature.Width), CShort(rlWorkingTemperature.Height), CShort(rlWorkingTemperature.Top), CShort(rlWorkingTemperature.Left))
            pr_resize.AddControlDefaults(rlSampleTemperature.Name, CDec(rlSampleTemperature.Font.Size), CShort(rlSampleTemperature.Width), CShort(rlSampleTemperature.Height), CShort(rlSampleTemperature.Top), CShort(rlSampleTemperature.Left))
            pr_resize.AddControlDefaults(rlSampleConductivity.Name, CDec(rlSampleConductivity.Font.Size), CShort(rlSampleConductivity.Width), CShort(rlSampleConductivity.Height), CShort(rlSampleConductivity.Top), CShort(rlSampleConductivity.Left))
            pr_resize.AddControlDefaults(rbSetTmp.Name, CDec(rbSetTmp.Font.Size), CShort(rbSetTmp.Width), CShort(rbSetTmp.Height), CShort(rbSetTmp.Top), CShort(rbSetTmp.Left))
            pr_resize.AddControlDefaults(rbSpeed.Name, CDec(rbSpeed.Font.Size), CShort(rbSpeed.Width), CShort(rbSpeed.Height), CShort(rbSpeed.Top), CShort(rbSpeed.Left))
            pr_resize.AddControlDefaults(rlSpeed.Name, CDec(rlSpeed.Font.Size), CShort(rlSpeed.Width), CShort(rlSpeed.Height), CShort(rlSpeed.Top), CShort(rlSpeed.Left))
            pr_resize.AddControlDefaults(rpSpeed.Name, CDec(rpSpeed.Font.Size), CShort(rpSpeed.Width), CShort(rpSpeed.Height), CShort(rpSpeed.Top), CShort(rpSpeed.Left))
            pr_resize.AddControlDefaults(rlUDMSpeed.Name, CDec(rlUDMSpeed.Font.Size), CShort(rlUDMSpeed.Width), CShort(rlUDMSpeed.Height), CShort(rlUDMSpeed.Top), CShort(rlUDMSpeed.Left))
            pr_resize.AddControlDefaults(rlMessage.Name, CDec(rlMessage.Font.Size), CShort(rlMessage.Width), CShort(rlMessage.Height), CShort(rlMessage.Top), CShort(rlMessage.Left))
            pr_resize.AddControlDefaults(rpLast.Name, CDec(rpLast.Font.Size), CShort(rpLast.Width), CShort(rpLast.Height), CShort(rpLast.Top), CShort(rpLast.Left))
            pr_resize.AddControlDefaults(rpWorking.Name, CDec(rpWorking.Font.Size), CShort(rpWorking.Width), CShort(rpWorking.Height), CShort(rpWorking.Top), CShort(rpWorking.Left))
            pr_resize.AddControlDefaults(rpSample.Name, CDec(rpSample.Font.Size), CShort(rpSample.Width), CShort(rpSample.Height), CShort(rpSample.Top), CShort(rpSample.Left))
            pr_resize.AddControlDefaults(rlUdm.Name, CDec(rlUdm.Font.Size), CShort(rlUdm.Width), CShort(rlUdm.Height), CShort(rlUdm.Top), CShort(rlUdm.Left))
            pr_resize.AddControlDefaults(rlUdm1.Name, CDec(rlUdm1.Font.Size), CShort(rlUdm1.Width), CShort(rlUdm1.Height), CShort(rlUdm1.Top), CShort(rlUdm1.Left))
            pr_resize.AddControlDefaults(rlUdm2.Name, CDec(rlUdm2.Font.Size), CShort(rlUdm2.Width), CShort(rlUdm2.Height), CShort(rlUdm2.Top), CShort(rlUdm2.Left))
            pr_resize.AddControlDefaults(rlUdm3.Name, CDec(rlUdm3.Font.Size), CShort(rlUdm3.Width), CShort(rlUdm3.Height), CShort(rlUdm3.Top), CShort(rlUdm3.Left))
            pr_resize.AddControlDefaults(rlUdm4.Name, CDec(rlUdm4.Font.Size), CShort(rlUdm4.Width), CShort(rlUdm4.Height), CShort(rlUdm4.Top), CShort(rlUdm4.Left))
            ' The three pb buttons are registered with a font size of 0, and the scaling branch
            ' above never calls SetFontSize for them.
            pr_resize.AddControlDefaults(pbSample.Name, 0D, CShort(pbSample.Width), CShort(pbSample.Height), CShort(pbSample.Top), CShort(pbSample.Left))
            pr_resize.AddControlDefaults(pbCancel.Name, 0D, CShort(pbCancel.Width), CShort(pbCancel.Height), CShort(pbCancel.Top), CShort(pbCancel.Left))
            pr_resize.AddControlDefaults(pbAccept.Name, 0D, CShort(pbAccept.Width), CShort(pbAccept.Height), CShort(pbAccept.Top), CShort(pbAccept.Left))
            pr_resize.AddControlDefaults(chkAutomaticStart.Name, CDec(chkAutomaticStart.Font.Size), CShort(chkAutomaticStart.Width), CShort(chkAutomaticStart.Height), CShort(chkAutomaticStart.Top), CShort(chkAutomaticStart.Left))

            ' Set only after every control is registered, so the scaling branch never runs against
            ' a partly filled baseline.
            pr_resizeSet = True
        End If

    End Sub

    ''' <summary>
    ''' Each time the control is shown, the accept button starts disabled. The next in-range, stable
    ''' reading is then treated as a fresh transition in prs_check, with a beep and a possible
    ''' automatic start.
    ''' </summary>
    Private Sub ucDAQProbeCalibration_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            pbAccept.Enabled = False

        End If

    End Sub
End Class
End Namespace
