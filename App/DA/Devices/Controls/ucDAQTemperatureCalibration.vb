' Runs a two-point temperature calibration panel and an automatic certification sequence, turning
' values pushed in by the host into messages, button states and events the host acts on. The host
' feeds readings through SampleTemperature and SampleStability, and each of those setters runs
' prs_check, the main place where stability, the chosen probe and the mode flags decide whether
' Accept is enabled or a waiting or join event is raised. Accept and the embedded daqValue entry
' pad turn operator input into OnFirstPoint, OnSecondPoint, OnSetTmp and OnSetSpeed, each
' range-checked first. Hosts call StartCalibration or Reset before a run, and in automatic mode
' step through WaitCertification, StartCertification, WaitMeasureCertification and
' StartMeasureCertification, which set flags, messages and buttons but raise no events. The Resize
' handler records every control's layout on its first run and rescales from that baseline
' afterwards.
Imports System.Windows.Forms
Imports TeltaVan
Namespace DA.Devices.Controls
''' <summary>
''' Every setter here touches WinForms controls directly, so a host that gets readings on another
''' thread has to marshal to the UI thread before setting SampleTemperature or SampleStability.
''' </summary>
Public Class ucDAQTemperatureCalibration
    ''' <summary>
    ''' Cleared by StartCalibration and otherwise set by the host. prs_check reads it to decide
    ''' whether a stable reading belongs to the first point (False) or the second point (True), and
    ''' to pick the status message shown while no point can be taken.
    ''' </summary>
    Public CalibrationStarted As Boolean
    ''' <summary>
    ''' Tells pbAccept_Click which point to ask for or announce. prs_check sets it False when a
    ''' stable reading counts toward the second point, and True for the first point or whenever no
    ''' point can be taken.
    ''' </summary>
    Dim pr_first As Boolean
    Dim pr_devicename As String
    ''' <summary>
    ''' Re-applied to the bath and both-probe choices by StartCalibration; setting BathEnabled to
    ''' False also forces the sample probe.
    ''' </summary>
    Dim pr_bathEnabled As Boolean = True
    ''' <summary>
    ''' False until the first Resize has recorded the baseline layout; after that each Resize
    ''' rescales instead of recording.
    ''' </summary>
    Dim pr_resizeSet As Boolean = False
    Dim pr_automatic As Boolean = False
    ''' <summary>
    ''' The value -100 marks "no point yet". It lies outside both accepted ranges (-8 to 15 and 0 to
    ''' 20), so it can never match a stored point; StartCalibration and an automatic-mode Reset
    ''' restore it.
    ''' </summary>
    Dim pr_firstPoint As Decimal = -100
    Dim pr_secondPoint As Decimal = -100
    ''' <summary>
    ''' Each flag guards a one-time raise of OnFirstPointWaiting or OnSecondPointWaiting. Once set,
    ''' further stable readings do not raise the event again until an unstable reading,
    ''' StartCalibration or an automatic Reset clears it, or prs_check clears it while handling the
    ''' other point.
    ''' </summary>
    Dim pr_firstPointWaiting As Boolean = False
    Dim pr_secondPointWaiting As Boolean = False
    ''' <summary>
    ''' In automatic mode, True hands each step to the operator: a stable reading only enables
    ''' Accept, and the waiting or join event is raised by the Accept click instead of directly by
    ''' prs_check.
    ''' </summary>
    Dim pr_shared As Boolean = False
    ''' <summary>
    ''' Set when AutoSecondPoint accepts a value. While True, prs_check takes its certification
    ''' branch and keeps showing TC_msg6, until one of the certification methods, Reset or
    ''' StartCalibration clears it.
    ''' </summary>
    Dim pr_waitingCalibrationStability As Boolean = False

    ''' <summary>
    ''' Requests sent to the host. Every event that carries a probe uses the strings CalibrationType
    ''' returns: "bath", "both" or "sampl", with "sampl" as the fallback when neither bath-based
    ''' choice is checked.
    ''' </summary>
    Public Event OnSetSpeed(ByVal pSpeed As Integer)
    Public Event OnSetTmp(ByVal pTemperature As Decimal)
    Public Event OnCancel()
    Public Event OnFirstPoint(ByVal pTemperature As Decimal, ByVal pProbe As String)
    Public Event OnSecondPoint(ByVal pTemperature As Decimal, ByVal pProbe As String)
    Public Event OnFirstPointWaiting()
    Public Event OnSecondPointWaiting()
    Public Event OnPointJoin(ByVal pProbe As String)
    Public Event OnMeasurePointJoin(ByVal pProbe As String)
    Public Event OnStartMeasureCertification()

    ''' <summary>
    ''' Automatic certification state. The four public Wait and Start methods set these as a group;
    ''' prs_check and pbAccept_Click read them to choose between doing nothing, enabling Accept, and
    ''' raising OnPointJoin, OnMeasurePointJoin or OnStartMeasureCertification.
    ''' </summary>
    Dim pr_certificationWaiting As Boolean
    Dim pr_certificationStarted As Boolean
    ''' <summary>
    ''' True means the next stable reading should raise a join event, or enable Accept in shared
    ''' mode. Raising the event clears the flag, so a run of stable readings raises it only once; an
    ''' unstable reading sets it again.
    ''' </summary>
    Dim pr_joinPointWaiting As Boolean
    Dim pr_measureCertificationWaiting As Boolean
    Dim pr_measureCertificationStarted As Boolean


    ''' <summary>
    ''' A plain flag: changing it does not update any buttons itself. The set-temperature button
    ''' follows it on the next StartCalibration, Reset or certification call, and prs_check and the
    ''' entry-pad handlers read it on every pass.
    ''' </summary>
    Public Property AutomaticCalibration() As Boolean
        Get
            Return pr_automatic
        End Get
        Set(ByVal value As Boolean)
            pr_automatic = value
        End Set
    End Property

    ''' <summary>
    ''' Only consulted in automatic mode, by prs_check.
    ''' </summary>
    Public Property SharedCalibration() As Boolean
        Get
            Return pr_shared
        End Get
        Set(ByVal value As Boolean)
            pr_shared = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the working-temperature panel directly; setting BathEnabled overwrites the
    ''' same Enabled state.
    ''' </summary>
    Public Property WorkingTempEnabled() As Boolean
        Get
            Return Me.rpWorking.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.rpWorking.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' The names "DRY" and "iDRY" relabel the bath panel and bath-probe choice from resources and
    ''' hide the speed panel. Any other name only shows the speed panel again, so the DRY captions
    ''' remain if the name changes afterwards.
    ''' </summary>
    Public Property DeviceName() As String
        Get
            Return pr_devicename
        End Get
        Set(ByVal value As String)
            pr_devicename = value
            If pr_devicename = "DRY" Or pr_devicename = "iDRY" Then
                rpBath.Text = My.Resources.DRY_rpBath
                rrbBathProbe.Text = My.Resources.DRY_rrbBathProbe
                rpSpeed.Visible = False
            Else
                rpSpeed.Visible = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' False disables the working and bath panels and the two bath-based probe choices. True
    ''' enables them again without changing which probe is selected.
    ''' </summary>
    Public Property BathEnabled() As Boolean
        Get
            Return pr_bathEnabled
        End Get
        Set(ByVal value As Boolean)
            pr_bathEnabled = value
            If pr_bathEnabled Then
                rpWorking.Enabled = True
                rpBath.Enabled = True
                rrbBathProbe.Enabled = True
                rrbBothProbes.Enabled = True
            Else
                rpWorking.Enabled = False
                rpBath.Enabled = False
                rrbBathProbe.Enabled = False
                rrbBothProbes.Enabled = False
                ' Checking the sample choice keeps CalibrationType, and the probe argument of
                ' later events, on "sampl" while the bath choices cannot be used.
                rrbSample.IsChecked = True

            End If
        End Set
    End Property

    ''' <summary>
    ''' Priority is bath, then both, then sample; with nothing checked it still returns "sampl".
    ''' </summary>
    Public ReadOnly Property CalibrationType() As String
        Get
            If rrbBathProbe.IsChecked Then
                Return "bath"
            ElseIf rrbBothProbes.IsChecked Then
                Return "both"
            Else
                Return "sampl"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the control to the start of a run: it hides the entry pad, clears the stored points
    ''' and every waiting and certification flag, unchecks all probe choices and clears
    ''' CalibrationStarted. Until the host sets CalibrationStarted again, stable readings count
    ''' toward the first point.
    ''' </summary>
    Public Sub StartCalibration()
        daqValue.Visible = False
        pr_waitingCalibrationStability = False
        pr_firstPoint = -100
        pr_secondPoint = -100
        pr_firstPointWaiting = False
        pr_secondPointWaiting = False

        ' In automatic mode the set-temperature button stays disabled; in manual mode the operator
        ' can open the pad with it.
        If pr_automatic Then
            rbSetTmp.Enabled = False
        Else
            rbSetTmp.Enabled = True
        End If
        ' With all three choices unchecked, prs_check shows TC_msg0 and keeps Accept disabled
        ' until the operator picks a probe.
        rrbBathProbe.IsChecked = False
        rrbBothProbes.IsChecked = False
        rrbSample.IsChecked = False
        ' The bath-based choices follow pr_bathEnabled; the sample choice is always enabled here.
        rrbBathProbe.Enabled = pr_bathEnabled
        rrbBothProbes.Enabled = pr_bathEnabled
        rrbSample.Enabled = True

        CalibrationStarted = False

        pr_certificationStarted = False
        pr_certificationWaiting = False
        pr_measureCertificationWaiting = False
        pr_measureCertificationStarted = False
        pr_joinPointWaiting = False

        If pr_automatic Then
            rlMessage.Text = My.Resources.TC_msg0
        Else
            rlMessage.Text = My.Resources.TC_msg0
        End If

    End Sub

    ''' <summary>
    ''' Only acts in automatic mode. It hides the pad, disables the set-temperature button, shows
    ''' TC_msg9 and enables Accept. With pr_certificationWaiting set, prs_check leaves the message
    ''' and Accept untouched, so the operator's Accept click decides what follows.
    ''' </summary>
    Public Sub WaitCertification()
        If pr_automatic Then
            daqValue.Visible = False
            rbSetTmp.Enabled = False
            pr_joinPointWaiting = True
            pr_certificationWaiting = True
            pr_certificationStarted = False
            pr_measureCertificationWaiting = False
            pr_measureCertificationStarted = False
            pr_waitingCalibrationStability = False
            pbAccept.Enabled = False

            rlMessage.Text = My.Resources.TC_msg9

            pbAccept.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only acts in automatic mode. It marks certification as running and armed for a join: Accept
    ''' is disabled and TC_msg6 shown. The next stable reading in prs_check then raises OnPointJoin,
    ''' or enables Accept when shared, since no measurement or wait flag is set.
    ''' </summary>
    Public Sub StartCertification()
        If pr_automatic Then
            daqValue.Visible = False
            rbSetTmp.Enabled = False
            pr_joinPointWaiting = True
            pr_certificationStarted = True
            pr_certificationWaiting = False
            pr_measureCertificationWaiting = False
            pr_measureCertificationStarted = False
            pr_waitingCalibrationStability = False
            pbAccept.Enabled = False
            rlMessage.Text = My.Resources.TC_msg6
        End If
    End Sub

    ''' <summary>
    ''' Only acts in automatic mode. It pauses between the point phase and the measurement phase:
    ''' TC_msg7 is shown, Accept is enabled, and prs_check does nothing while
    ''' pr_measureCertificationWaiting is set. Because pr_certificationStarted stays True, the
    ''' Accept click raises OnStartMeasureCertification.
    ''' </summary>
    Public Sub WaitMeasureCertification()
        If pr_automatic Then
            pr_joinPointWaiting = False
            pr_measureCertificationWaiting = True
            pr_measureCertificationStarted = False
            pr_certificationStarted = True
            pr_certificationWaiting = False
            pr_waitingCalibrationStability = False

            rlMessage.Text = My.Resources.TC_msg7
            pbAccept.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only acts in automatic mode. With pr_measureCertificationStarted and pr_joinPointWaiting
    ''' both set, the next stable reading raises OnMeasurePointJoin instead of OnPointJoin.
    ''' </summary>
    Public Sub StartMeasureCertification()
        If pr_automatic Then
            pbAccept.Enabled = False
            pr_measureCertificationWaiting = False
            pr_measureCertificationStarted = True
            pr_joinPointWaiting = True
            pr_certificationStarted = True
            pr_certificationWaiting = False
            pr_waitingCalibrationStability = False

            rlMessage.Text = My.Resources.TC_msg6
        End If
    End Sub

    ''' <summary>
    ''' Re-evaluates the panel after every new sample temperature or stability value. Automatic
    ''' certification states (certification running or waiting, or waiting after the second point)
    ''' take the first branch; everything else, manual mode included, takes the calibration-point
    ''' branch. It is called repeatedly, so the waiting and join flags are what stop events from
    ''' being raised more than once.
    ''' </summary>
    Private Sub prs_check()
        ' Example: once AutoSecondPoint accepts 5, pr_waitingCalibrationStability alone routes
        ' every later check into this branch, even before any certification method has run.
        If pr_automatic AndAlso (pr_certificationStarted Or pr_certificationWaiting Or pr_waitingCalibrationStability) Then
            ' While waiting for the operator's Accept after WaitCertification or
            ' WaitMeasureCertification, new readings change nothing here.
            If pr_measureCertificationWaiting = True Or pr_certificationWaiting Then

            ElseIf pr_waitingCalibrationStability Then
                ' Only the message is refreshed; stability is not acted on until a certification
                ' method clears the flag.
                rlMessage.Text = My.Resources.TC_msg6
            ElseIf pr_measureCertificationStarted Then
                ' Measurement phase: the same stability logic as the point phase below, but it
                ' raises OnMeasurePointJoin.
                If SampleStability Then
                    ' Only the first stable reading after arming acts; later stable readings find
                    ' the flag cleared and do nothing.
                    If pr_joinPointWaiting = True Then
                        If pr_shared Then
                            ' In shared mode the operator confirms, and pbAccept_Click clears the
                            ' flag and raises the join event.
                            pbAccept.Enabled = True
                        Else
                            ' The flag is cleared before the event is raised, so a handler that
                            ' pushes a new reading at once re-enters prs_check with the join
                            ' already spent and cannot raise it twice.
                            pr_joinPointWaiting = False
                            rlMessage.Text = My.Resources.TC_msg8
                            If rrbBathProbe.IsChecked Then
                                RaiseEvent OnMeasurePointJoin("bath")
                            ElseIf rrbBothProbes.IsChecked Then
                                RaiseEvent OnMeasurePointJoin("both")
                            Else
                                RaiseEvent OnMeasurePointJoin("sampl")
                            End If
                        End If
                    End If
                Else
                    rlMessage.Text = My.Resources.TC_msg6
                    ' An unstable reading re-arms the join, so the event fires again once the
                    ' sample settles.
                    pr_joinPointWaiting = True
                End If
            Else
                ' Point phase of certification: certification is running, and neither a wait
                ' state, the post-second-point state nor the measurement phase applies.
                If SampleStability Then
                    If pr_joinPointWaiting = True Then
                        If pr_shared Then
                            pbAccept.Enabled = True
                        Else
                            pr_joinPointWaiting = False
                            rlMessage.Text = My.Resources.TC_msg8
                            If rrbBathProbe.IsChecked Then
                                RaiseEvent OnPointJoin("bath")
                            ElseIf rrbBothProbes.IsChecked Then
                                RaiseEvent OnPointJoin("both")
                            Else
                                RaiseEvent OnPointJoin("sampl")
                            End If
                        End If
                    End If
                Else
                    rlMessage.Text = My.Resources.TC_msg6
                    pr_joinPointWaiting = True
                End If
            End If

        Else
            ' A point can be taken only when the sample is stable, the entry pad is closed and a
            ' probe is chosen. Example: a stable reading that arrives while the pad is open for a
            ' speed entry falls to the Else branch and disables Accept.
            If SampleStability = True And daqValue.Visible = False And (rrbBathProbe.IsChecked Or rrbBothProbes.IsChecked Or rrbSample.IsChecked) Then
                ' True treats this stable reading as the second point, False as the first.
                If CalibrationStarted Then
                    ' Only the checked probe stays enabled, so the probe cannot be changed once a
                    ' stable reading has counted toward the second point.
                    rrbBathProbe.Enabled = rrbBathProbe.IsChecked
                    rrbBothProbes.Enabled = rrbBothProbes.IsChecked
                    rrbSample.Enabled = rrbSample.IsChecked
                    ' Automatic and not shared: the waiting event is raised once and Accept stays
                    ' disabled. The other point's flag is cleared so its request can be raised
                    ' afresh later.
                    If pr_automatic Then
                        pr_firstPointWaiting = False
                        If pr_secondPointWaiting = False Then
                            If pr_shared Then
                                pbAccept.Enabled = True
                            Else
                                pbAccept.Enabled = False
                                pr_secondPointWaiting = True
                                RaiseEvent OnSecondPointWaiting()
                            End If
                        End If
                    Else
                        ' Manual mode: the operator presses Accept, which opens the entry pad for
                        ' the second point.
                        pbAccept.Enabled = True
                    End If
                    pr_first = False
                Else
                    ' Mirror of the second-point logic for the first point, raising
                    ' OnFirstPointWaiting once.
                    If pr_automatic Then
                        pr_secondPointWaiting = False
                        If pr_firstPointWaiting = False Then
                            If pr_shared Then
                                pbAccept.Enabled = True
                            Else
                                pbAccept.Enabled = False
                                pr_firstPointWaiting = True
                                RaiseEvent OnFirstPointWaiting()
                            End If
                        End If
                    Else
                        pbAccept.Enabled = True
                    End If
                    pr_first = True
                End If
            Else
                ' Leaving the stable state clears both one-time flags, so the waiting event is
                ' raised afresh when the sample settles again.
                pr_firstPointWaiting = False
                pr_secondPointWaiting = False

                ' Message priority: no probe chosen shows TC_msg0; otherwise, with the pad closed,
                ' TC_msg4 during the second point or TC_msg3 before it; with the pad open, TC_msg5
                ' during the second point or a blank message.
                If rrbBathProbe.IsChecked = False And rrbBothProbes.IsChecked = False And rrbSample.IsChecked = False Then
                    rlMessage.Text = My.Resources.TC_msg0
                    rlMessage.Visible = True
                Else
                    If daqValue.Visible = False Then
                        If CalibrationStarted Then
                            rlMessage.Text = My.Resources.TC_msg4
                            rlMessage.Visible = True
                        Else
                            rlMessage.Text = My.Resources.TC_msg3
                            rlMessage.Visible = True
                        End If
                    Else
                        If CalibrationStarted Then
                            rlMessage.Text = My.Resources.TC_msg5
                        Else
                            rlMessage.Text = ""
                        End If
                    End If
                End If
                ' Accept is never enabled while this branch applies; pr_first goes back to True
                ' and is set again by the next reading that qualifies.
                pbAccept.Enabled = False
                pr_first = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stability is kept only as the colour of the sample-temperature label: Lime means stable, any
    ''' other colour unstable, so changing that colour anywhere else changes the result. The setter
    ''' also runs prs_check, so every stability update from the host drives the panel.
    ''' </summary>
    Public Property SampleStability() As Boolean
        Get
            If Me.rlSampleTemperature.ForeColor = Color.Lime Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.rlSampleTemperature.ForeColor = Color.Lime
            Else
                Me.rlSampleTemperature.ForeColor = Color.Red
            End If
            prs_check()
        End Set
    End Property

    ''' <summary>
    ''' Display only; unlike SampleTemperature, setting it does not run prs_check.
    ''' </summary>
    Public Property BathTemperature() As String
        Get
            Return rlBathTemperature.Text
        End Get
        Set(ByVal Value As String)
            rlBathTemperature.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The text is shown as given. The setter runs prs_check, so every reading re-evaluates Accept
    ''' and the events even when stability has not changed.
    ''' </summary>
    Public Property SampleTemperature() As String
        Get
            Return rlSampleTemperature.Text
        End Get
        Set(ByVal Value As String)
            rlSampleTemperature.Text = Value
            prs_check()
        End Set
    End Property

    ''' <summary>
    ''' Display text; rbSetTmp_Click converts it to prefill the entry pad.
    ''' </summary>
    Public Property WorkingTemperature() As String
        Get
            Return rlWorkingTemperature.Text
        End Get
        Set(ByVal value As String)
            rlWorkingTemperature.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Display text; rbSpeed_Click copies it into the pad as the starting value.
    ''' </summary>
    Public Property Speed() As String
        Get
            Return rlSpeed.Text
        End Get
        Set(ByVal value As String)
            rlSpeed.Text = value
        End Set
    End Property



    Dim pr_super As Boolean
    ''' <summary>
    ''' Holds the baseline layout recorded by the first Resize; it is Nothing until then, which
    ''' pr_resizeSet guards against.
    ''' </summary>
    Dim pr_resize As Utilities.daResize
    ''' <summary>
    ''' Both modes start with the eight point checkboxes hidden. A super user gets the rcbPuntiCert
    ''' switch and every point cleared to choose from; anyone else gets no switch and every point
    ''' checked, so each CertPoint property reads True.
    ''' </summary>
    Public Property SuperUser() As Boolean
        Get
            Return pr_super
        End Get
        Set(ByVal value As Boolean)
            pr_super = value
            rcb1.Visible = False
            rcb2.Visible = False
            rcb3.Visible = False
            rcb4.Visible = False
            rcb6.Visible = False
            rcb7.Visible = False
            rcb8.Visible = False
            rcb9.Visible = False
            If pr_super Then
                rcbPuntiCert.Visible = True
                rcbPuntiCert.Checked = False
                rcb1.Checked = False
                rcb2.Checked = False
                rcb3.Checked = False
                rcb4.Checked = False
                rcb6.Checked = False
                rcb7.Checked = False
                rcb8.Checked = False
                rcb9.Checked = False
            Else
                rcbPuntiCert.Visible = False
                rcb1.Checked = True
                rcb2.Checked = True
                rcb3.Checked = True
                rcb4.Checked = True
                rcb6.Checked = True
                rcb7.Checked = True
                rcb8.Checked = True
                rcb9.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each CertPoint property reads its checkbox directly, whether or not the box is visible.
    ''' </summary>
    Public ReadOnly Property CertPoint1() As Boolean
        Get
            Return rcb1.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint2() As Boolean
        Get
            Return rcb2.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint3() As Boolean
        Get
            Return rcb3.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint4() As Boolean
        Get
            Return rcb4.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint6() As Boolean
        Get
            Return rcb6.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint7() As Boolean
        Get
            Return rcb7.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint8() As Boolean
        Get
            Return rcb8.Checked
        End Get
    End Property

    Public ReadOnly Property CertPoint9() As Boolean
        Get
            Return rcb9.Checked
        End Get
    End Property

    ''' <summary>
    ''' Automatic counterpart of the manual "first" entry: it accepts -8 to 15 inclusive, stores the
    ''' value, shows TC_msg2 and raises OnFirstPoint with the chosen probe. Example: 15 is accepted;
    ''' 15.5 beeps and shows the range message without storing anything, so the getter still returns
    ''' the previous value, -100 after a restart.
    ''' </summary>
    Public Property AutoFirstPoint() As Decimal
        Get
            Return pr_firstPoint
        End Get
        Set(ByVal Value As Decimal)
            If Value <= 15 AndAlso Value >= -8 Then
                pr_firstPoint = Value
                ' The blink timer is stopped and the label forced visible so the new message
                ' cannot be left hidden mid-blink.
                timAlert.Enabled = False
                rlMessage.Visible = True
                rlMessage.Text = My.Resources.TC_msg2

                If rrbBathProbe.IsChecked Then
                    RaiseEvent OnFirstPoint(Value, "bath")
                ElseIf rrbBothProbes.IsChecked Then
                    RaiseEvent OnFirstPoint(Value, "both")
                Else
                    RaiseEvent OnFirstPoint(Value, "sampl")
                End If

            Else
                Beep()
                timAlert.Enabled = False
                rlMessage.Visible = True
                rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accepts 0 to 20 inclusive. Besides storing the value and raising OnSecondPoint, it sets
    ''' pr_waitingCalibrationStability, which switches prs_check into its certification branch
    ''' showing TC_msg6; the manual "second" entry raises the same event without setting that flag.
    ''' </summary>
    Public Property AutoSecondPoint() As Decimal
        Get
            Return pr_secondPoint
        End Get
        Set(ByVal Value As Decimal)
            If Value <= 20 AndAlso Value >= 0 Then
                pr_secondPoint = Value
                pr_waitingCalibrationStability = True
                timAlert.Enabled = False
                rlMessage.Visible = True
                rlMessage.Text = ""
                If rrbBathProbe.IsChecked Then
                    RaiseEvent OnSecondPoint(Value, "bath")
                ElseIf rrbBothProbes.IsChecked Then
                    RaiseEvent OnSecondPoint(Value, "both")
                Else
                    RaiseEvent OnSecondPoint(Value, "sampl")
                End If
            Else
                Beep()
                timAlert.Enabled = False
                rlMessage.Visible = True
                rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp2
            End If
        End Set
    End Property

    ''' <summary>
    ''' Clears the message and passes the cancellation to the host; no internal flag is reset here.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        timAlert.Enabled = False
        rlMessage.Visible = True
        rlMessage.Text = ""
        RaiseEvent OnCancel()
    End Sub

    ''' <summary>
    ''' Opens the entry pad for a speed value. Every action button is disabled so the pad's OK or
    ''' Cancel is the only way forward; daqValue_OnOK and daqValue_OnCancel enable them again
    ''' according to DataName.
    ''' </summary>
    Private Sub rbSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSpeed.Click

        daqValue.Type = "I"
        daqValue.Title = My.Resources.PC_rbSetSpeedClick
        daqValue.Value = rlSpeed.Text
        ' DataName is the key that daqValue_OnOK and daqValue_OnCancel switch on, so it must match
        ' their Case labels exactly.
        daqValue.DataName = "setspeed"
        daqValue.Visible = True
        pbCancel.Enabled = False
        pbAccept.Enabled = False
        rbSetTmp.Enabled = False
        rbSpeed.Enabled = False


    End Sub

    ''' <summary>
    ''' Opens the entry pad for a working temperature, prefilled with the displayed working
    ''' temperature converted by daFunctions.GetCDec, and disables the action buttons until the pad
    ''' is closed.
    ''' </summary>
    Private Sub rbSetTmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSetTmp.Click
        Dim fn As New Utilities.daFunctions

        daqValue.Type = "R"
        daqValue.Title = My.Resources.TC_rbSetTmpClickWorkTem
        daqValue.Value = fn.GetCDec(rlWorkingTemperature.Text)
        daqValue.DataName = "settmp"
        daqValue.Visible = True
        pbCancel.Enabled = False
        rbSetTmp.Enabled = False
        pbAccept.Enabled = False
        rbSpeed.Enabled = False

    End Sub

    ''' <summary>
    ''' Routes the pad's OK by the DataName set when it was opened. Each case checks IsNumeric,
    ''' converts and range-checks the value; on success it restores the buttons, hides the pad and
    ''' raises the matching event, and on failure it beeps and keeps the pad open for another try.
    ''' </summary>
    Private Sub daqValue_OnOK(ByVal pAction As String) Handles daqValue.OnOK
        Dim fn As New Utilities.daFunctions
        Dim lvl As Decimal
        Select Case daqValue.DataName
            Case "settmp"
                If IsNumeric(daqValue.Value) Then
                    lvl = fn.GetCDec(daqValue.Value)
                    ' The accepted range is above -4 up to 20: -4 itself is rejected, while -3.9
                    ' and 20 are accepted. A rejection starts timAlert, so the out-of-range
                    ' message blinks until a later success or cancel stops it.
                    If lvl <= 20 AndAlso lvl > -4 Then
                        pbCancel.Enabled = True
                        ' On success the set-temperature button is enabled without checking the
                        ' mode, and Accept is left as it was for prs_check to decide.
                        rbSetTmp.Enabled = True
                        rbSpeed.Enabled = True
                        daqValue.Visible = False
                        timAlert.Enabled = False
                        rlMessage.Visible = True
                        rlMessage.Text = ""
                        RaiseEvent OnSetTmp(lvl)
                    Else
                        Beep()
                        timAlert.Enabled = True
                        rlMessage.Visible = True
                        rlMessage.Text = My.Resources.l_outofrangetemp
                    End If
                Else
                    Beep()
                    timAlert.Enabled = True
                    rlMessage.Visible = True
                    rlMessage.Text = My.Resources.l_outofrangetemp
                End If

            Case "setspeed"
                If IsNumeric(daqValue.Value) Then
                    ' Rounding comes before the range check, so a fractional entry is accepted if it
                    ' rounds into 1..100. For example "0.6" becomes 1 and is accepted, while "0.4"
                    ' becomes 0 and is rejected.
                    lvl = Math.Round(CDec(daqValue.Value))
                    ' Valid speeds are 1 to 100 after rounding. Math.Round on a Decimal rounds
                    ' halves to even, so "0.5" becomes 0 and is rejected while "1.5" becomes 2.
                    ' Success also enables Accept directly; errors leave the blink timer alone, so
                    ' the message stays steady.
                    If lvl <= 100 AndAlso lvl > 0 Then
                        pbCancel.Enabled = True
                        pbAccept.Enabled = True
                        If pr_automatic = False Then
                            rbSetTmp.Enabled = True
                        End If
                        rbSpeed.Enabled = True
                        daqValue.Visible = False
                        rlMessage.Text = ""
                        RaiseEvent OnSetSpeed(Convert.ToInt32(lvl))
                    Else
                        Beep()
                        rlMessage.Text = My.Resources.PC_daqValueOnOKSpeedOutRange
                    End If
                Else
                    Beep()
                    rlMessage.Text = My.Resources.PC_daqValueOnOKSpeedOutRange
                End If

            ' Same range as AutoFirstPoint, -8 to 15 inclusive. On success TC_msg2 is shown and
            ' OnFirstPoint carries the probe of the checked choice. Errors stop the blink timer
            ' rather than starting it.
            Case "first"
                If IsNumeric(daqValue.Value) Then
                    lvl = fn.GetCDec(daqValue.Value)
                    If lvl <= 15 AndAlso lvl >= -8 Then
                        pbCancel.Enabled = True
                        If pr_automatic = False Then
                            rbSetTmp.Enabled = True
                        End If
                        rbSpeed.Enabled = True
                        daqValue.Visible = False
                        timAlert.Enabled = False
                        rlMessage.Visible = True
                        rlMessage.Text = My.Resources.TC_msg2
                        If rrbBathProbe.IsChecked Then
                            RaiseEvent OnFirstPoint(lvl, "bath")
                        ElseIf rrbBothProbes.IsChecked Then
                            RaiseEvent OnFirstPoint(lvl, "both")
                        Else
                            RaiseEvent OnFirstPoint(lvl, "sampl")
                        End If
                    Else
                        Beep()
                        timAlert.Enabled = False
                        rlMessage.Visible = True
                        rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp
                    End If
                Else
                    Beep()
                    timAlert.Enabled = False
                    rlMessage.Visible = True
                    rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp
                End If

            ' Range 0 to 20 inclusive, matching AutoSecondPoint; on success the message is
            ' cleared.
            Case "second"
                If IsNumeric(daqValue.Value) Then
                    lvl = fn.GetCDec(daqValue.Value)
                    If lvl <= 20 AndAlso lvl >= 0 Then
                        pbCancel.Enabled = True
                        If pr_automatic = False Then
                            rbSetTmp.Enabled = True
                        End If
                        rbSpeed.Enabled = True
                        daqValue.Visible = False
                        timAlert.Enabled = False
                        rlMessage.Visible = True
                        rlMessage.Text = ""
                        If rrbBathProbe.IsChecked Then
                            RaiseEvent OnSecondPoint(lvl, "bath")
                        ElseIf rrbBothProbes.IsChecked Then
                            RaiseEvent OnSecondPoint(lvl, "both")
                        Else
                            RaiseEvent OnSecondPoint(lvl, "sampl")
                        End If
                    Else
                        Beep()
                        timAlert.Enabled = False
                        rlMessage.Visible = True
                        rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp2
                    End If
                Else
                    Beep()
                    timAlert.Enabled = False
                    rlMessage.Visible = True
                    rlMessage.Text = My.Resources.TC_rbSetTmpClickRangeTemp2
                End If
        End Select
    End Sub

    Private Sub daqValue_OnCancel(ByVal pAction As String) Handles daqValue.OnCancel

        ' Cancel closes the pad, stops any blinking and restores the buttons that opening it disabled. No value
        ' or event is sent, and Accept stays disabled until the next state check enables it.
        Select Case daqValue.DataName
            ' Only this case stops timAlert, because only a rejected set-temperature entry ever
            ' starts it.
            Case "settmp"
                timAlert.Enabled = False
                rlMessage.Visible = True
                pbCancel.Enabled = True
                rbSetTmp.Enabled = True
                rbSpeed.Enabled = True
                daqValue.Visible = False
            Case "setspeed"
                pbCancel.Enabled = True
                ' The set-temperature button comes back only in manual mode, as in daqValue_OnOK.
                If pr_automatic = False Then
                    rbSetTmp.Enabled = True
                End If
                rbSpeed.Enabled = True
                daqValue.Visible = False
            Case "first"
                pbCancel.Enabled = True
                If pr_automatic = False Then
                    rbSetTmp.Enabled = True
                End If
                rbSpeed.Enabled = True
                daqValue.Visible = False
            Case "second"
                pbCancel.Enabled = True
                If pr_automatic = False Then
                    rbSetTmp.Enabled = True
                End If
                rbSpeed.Enabled = True
                daqValue.Visible = False
        End Select

    End Sub


    ''' <summary>
    ''' The tooltip is attached after InitializeComponent because ttMain and pbCancel are created
    ''' there.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Aggiungere inizializzazioni dopo la chiamata a InitializeComponent()
        Me.ttMain.SetToolTip(pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
    End Sub


    ''' <summary>
    ''' Lighter than StartCalibration: stored points and point-waiting flags are cleared only in
    ''' automatic mode, all three probe choices are enabled whatever BathEnabled says, and
    ''' CalibrationStarted, pr_certificationWaiting and the measurement flags keep their values.
    ''' Accept ends disabled and Cancel enabled.
    ''' </summary>
    Sub Reset()
        daqValue.Visible = False
        If pr_automatic Then
            rbSetTmp.Enabled = False
            pr_firstPoint = -100
            pr_secondPoint = -100
            pr_firstPointWaiting = False
            pr_secondPointWaiting = False
        Else
            rbSetTmp.Enabled = True
        End If



        pbCancel.Enabled = True
        pbAccept.Enabled = False
        rrbBathProbe.Enabled = True
        rrbBothProbes.Enabled = True
        rrbSample.Enabled = True
        rrbBathProbe.IsChecked = False
        rrbBothProbes.IsChecked = False
        rrbSample.IsChecked = False

        pr_certificationStarted = False
        pr_joinPointWaiting = False
        pr_waitingCalibrationStability = False

    End Sub

    ''' <summary>
    ''' Blinks the message by toggling its visibility on each tick; every path that stops the timer
    ''' also sets the label visible.
    ''' </summary>
    Private Sub timAlert_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timAlert.Tick
        rlMessage.Visible = Not rlMessage.Visible
    End Sub

    ''' <summary>
    ''' In automatic mode Accept confirms whatever the current state is waiting for, and it is
    ''' disabled first so a second click cannot raise the same event again. In manual mode it opens
    ''' the entry pad for the first or second point according to pr_first.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        If pr_automatic Then
            pbAccept.Enabled = False
            ' The measurement wait is tested before the measurement run, and both before the point
            ' join. Any state with pr_certificationStarted False, including the one
            ' WaitCertification leaves, falls to the point-waiting events instead.
            If pr_certificationStarted Then
                If pr_measureCertificationWaiting Then
                    RaiseEvent OnStartMeasureCertification()
                ElseIf pr_measureCertificationStarted Then
                    pr_joinPointWaiting = False
                    rlMessage.Text = My.Resources.TC_msg8
                    If rrbBathProbe.IsChecked Then
                        RaiseEvent OnMeasurePointJoin("bath")
                    ElseIf rrbBothProbes.IsChecked Then
                        RaiseEvent OnMeasurePointJoin("both")
                    Else
                        RaiseEvent OnMeasurePointJoin("sampl")
                    End If
                Else
                    pr_joinPointWaiting = False
                    rlMessage.Text = My.Resources.TC_msg8
                    If rrbBathProbe.IsChecked Then
                        RaiseEvent OnPointJoin("bath")
                    ElseIf rrbBothProbes.IsChecked Then
                        RaiseEvent OnPointJoin("both")
                    Else
                        RaiseEvent OnPointJoin("sampl")
                    End If
                End If
            Else

                ' Shared automatic calibration arrives here after prs_check enabled Accept;
                ' setting the waiting flag stops prs_check from enabling Accept again for the same
                ' point.
                If pr_first Then
                    pr_firstPointWaiting = True
                    RaiseEvent OnFirstPointWaiting()
                Else
                    pr_secondPointWaiting = True
                    RaiseEvent OnSecondPointWaiting()
                End If
            End If
        Else
            ' The pad opens empty, and daqValue_OnOK validates the entry under DataName "first" or
            ' "second".
            If pr_first Then
                daqValue.Type = "R"
                daqValue.Title = My.Resources.TC_rbFirstPointClick
                daqValue.Value = ""
                daqValue.DataName = "first"
                daqValue.Visible = True
                rbSetTmp.Enabled = False
                rbSpeed.Enabled = False
                pbCancel.Enabled = False
                pbAccept.Enabled = False
            Else
                daqValue.Type = "R"
                daqValue.Title = My.Resources.TC_rbSecondPointClick
                daqValue.Value = ""
                daqValue.DataName = "second"
                daqValue.Visible = True
                rbSetTmp.Enabled = False
                rbSpeed.Enabled = False
                pbCancel.Enabled = False
                pbAccept.Enabled = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Accept colours: Silver on hover, LightGray while pressed, WhiteSmoke when the pointer
    ''' leaves; MouseUp returns to the hover colour.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Drawing.Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Drawing.Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Drawing.Color.Silver
    End Sub

    ''' <summary>
    ''' Cancel uses the same colour scheme as Accept.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Drawing.Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Drawing.Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Drawing.Color.Silver
    End Sub

    ''' <summary>
    ''' The first Resize records each listed control's name, font size, size and position, together
    ''' with the control's current size, as the baseline. Later Resizes ask pr_resize for each value
    ''' scaled to the new Width and Height, keyed by control name. A control added to the layout
    ''' needs both an AddControlDefaults entry and its own block of scaling lines.
    ''' </summary>
    Private Sub ucDAQTemperatureCalibration_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If pr_resizeSet Then
            rlWorkingTemperature.Top = Convert.ToInt32(pr_resize.GetTop(rlWorkingTemperature.Name, Me.Height, rlWorkingTemperature.Top))
            rlWorkingTemperature.Left = Convert.ToInt32(pr_resize.GetLeft(rlWorkingTemperature.Name, Me.Width, rlWorkingTemperature.Left))
            pr_resize.SetFontSize(rlWorkingTemperature, Convert.ToSingle(pr_resize.GetFontSize(rlWorkingTemperature.Name, Me.Width, Me.Height, rlWorkingTemperature.Font.SizeInPoints)))
            rlWorkingTemperature.Height = Convert.ToInt32(pr_resize.GetHeight(rlWorkingTemperature.Name, Me.Height, rlWorkingTemperature.Height))
            rlWorkingTemperature.Width = Convert.ToInt32(pr_resize.GetWidth(rlWorkingTemperature.Name, Me.Width, rlWorkingTemperature.Width))
            rlBathTemperature.Top = Convert.ToInt32(pr_resize.GetTop(rlBathTemperature.Name, Me.Height, rlBathTemperature.Top))
            rlBathTemperature.Left = Convert.ToInt32(pr_resize.GetLeft(rlBathTemperature.Name, Me.Width, rlBathTemperature.Left))
            pr_resize.SetFontSize(rlBathTemperature, Convert.ToSingle(pr_resize.GetFontSize(rlBathTemperature.Name, Me.Width, Me.Height, rlBathTemperature.Font.SizeInPoints)))
            rlBathTemperature.Height = Convert.ToInt32(pr_resize.GetHeight(rlBathTemperature.Name, Me.Height, rlBathTemperature.Height))
            rlBathTemperature.Width = Convert.ToInt32(pr_resize.GetWidth(rlBathTemperature.Name, Me.Width, rlBathTemperature.Width))
            rlUdm.Top = Convert.ToInt32(pr_resize.GetTop(rlUdm.Name, Me.Height, rlUdm.Top))
            rlUdm.Left = Convert.ToInt32(pr_resize.GetLeft(rlUdm.Name, Me.Width, rlUdm.Left))
            pr_resize.SetFontSize(rlUdm, Convert.ToSingle(pr_resize.GetFontSize(rlUdm.Name, Me.Width, Me.Height, rlUdm.Font.SizeInPoints)))
            rlUdm.Height = Convert.ToInt32(pr_resize.GetHeight(rlUdm.Name, Me.Height, rlUdm.Height))
            rlUdm.Width = Convert.ToInt32(pr_resize.GetWidth(rlUdm.Name, Me.Width, rlUdm.Width))
            rlUdm2.Top = Convert.ToInt32(pr_resize.GetTop(rlUdm2.Name, Me.Height, rlUdm2.Top))
            rlUdm2.Left = Convert.ToInt32(pr_resize.GetLeft(rlUdm2.Name, Me.Width, rlUdm2.Left))
            pr_resize.SetFontSize(rlUdm2, Convert.ToSingle(pr_resize.GetFontSize(rlUdm2.Name, Me.Width, Me.Height, rlUdm2.Font.SizeInPoints)))
            rlUdm2.Height = Convert.ToInt32(pr_resize.GetHeight(rlUdm2.Name, Me.Height, rlUdm2.Height))
            rlUdm2.Width = Convert.ToInt32(pr_resize.GetWidth(rlUdm2.Name, Me.Width, rlUdm2.Width))
            rlUdm3.Top = Convert.ToInt32(pr_resize.GetTop(rlUdm3.Name, Me.Height, rlUdm3.Top))
            rlUdm3.Left = Convert.ToInt32(pr_resize.GetLeft(rlUdm3.Name, Me.Width, rlUdm3.Left))
            pr_resize.SetFontSize(rlUdm3, Convert.ToSingle(pr_resize.GetFontSize(rlUdm3.Name, Me.Width, Me.Height, rlUdm3.Font.SizeInPoints)))
            rlUdm3.Height = Convert.ToInt32(pr_resize.GetHeight(rlUdm3.Name, Me.Height, rlUdm3.Height))
            rlUdm3.Width = Convert.ToInt32(pr_resize.GetWidth(rlUdm3.Name, Me.Width, rlUdm3.Width))
            rlSampleTemperature.Top = Convert.ToInt32(pr_resize.GetTop(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Top))
            rlSampleTemperature.Left = Convert.ToInt32(pr_resize.GetLeft(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Left))
            pr_resize.SetFontSize(rlSampleTemperature, Convert.ToSingle(pr_resize.GetFontSize(rlSampleTemperature.Name, Me.Width, Me.Height, rlSampleTemperature.Font.SizeInPoints)))
            rlSampleTemperature.Height = Convert.ToInt32(pr_resize.GetHeight(rlSampleTemperature.Name, Me.Height, rlSampleTemperature.Height))
            rlSampleTemperature.Width = Convert.ToInt32(pr_resize.GetWidth(rlSampleTemperature.Name, Me.Width, rlSampleTemperature.Width))
            rbSetTmp.Top = Convert.ToInt32(pr_resize.GetTop(rbSetTmp.Name, Me.Height, rbSetTmp.Top))
            rbSetTmp.Left = Convert.ToInt32(pr_resize.GetLeft(rbSetTmp.Name, Me.Width, rbSetTmp.Left))
            pr_resize.SetFontSize(rbSetTmp, Convert.ToSingle(pr_resize.GetFontSize(rbSetTmp.Name, Me.Width, Me.Height, rbSetTmp.Font.SizeInPoints)))
            rbSetTmp.Height = Convert.ToInt32(pr_resize.GetHeight(rbSetTmp.Name, Me.Height, rbSetTmp.Height))
            rbSetTmp.Width = Convert.ToInt32(pr_resize.GetWidth(rbSetTmp.Name, Me.Width, rbSetTmp.Width))
            rbSpeed.Top = Convert.ToInt32(pr_resize.GetTop(rbSpeed.Name, Me.Height, rbSpeed.Top))
            rbSpeed.Left = Convert.ToInt32(pr_resize.GetLeft(rbSpeed.Name, Me.Width, rbSpeed.Left))
            pr_resize.SetFontSize(rbSpeed, Convert.ToSingle(pr_resize.GetFontSize(rbSpeed.Name, Me.Width, Me.Height, rbSpeed.Font.SizeInPoints)))
            rbSpeed.Height = Convert.ToInt32(pr_resize.GetHeight(rbSpeed.Name, Me.Height, rbSpeed.Height))
            rbSpeed.Width = Convert.ToInt32(pr_resize.GetWidth(rbSpeed.Name, Me.Width, rbSpeed.Width))
            rpSpeed.Top = Convert.ToInt32(pr_resize.GetTop(rpSpeed.Name, Me.Height, rpSpeed.Top))
            rpSpeed.Left = Convert.ToInt32(pr_resize.GetLeft(rpSpeed.Name, Me.Width, rpSpeed.Left))
            pr_resize.SetFontSize(rpSpeed, Convert.ToSingle(pr_resize.GetFontSize(rpSpeed.Name, Me.Width, Me.Height, rpSpeed.Font.SizeInPoints)))
            rpSpeed.Height = Convert.ToInt32(pr_resize.GetHeight(rpSpeed.Name, Me.Height, rpSpeed.Height))
            rpSpeed.Width = Convert.ToInt32(pr_resize.GetWidth(rpSpeed.Name, Me.Width, rpSpeed.Width))
            rlUDMSpeed.Top = Convert.ToInt32(pr_resize.GetTop(rlUDMSpeed.Name, Me.Height, rlUDMSpeed.Top))
            rlUDMSpeed.Left = Convert.ToInt32(pr_resize.GetLeft(rlUDMSpeed.Name, Me.Width, rlUDMSpeed.Left))
            pr_resize.SetFontSize(rlUDMSpeed, Convert.ToSingle(pr_resize.GetFontSize(rlUDMSpeed.Name, Me.Width, Me.Height, rlUDMSpeed.Font.SizeInPoints)))
            rlUDMSpeed.Height = Convert.ToInt32(pr_resize.GetHeight(rlUDMSpeed.Name, Me.Height, rlUDMSpeed.Height))
            rlUDMSpeed.Width = Convert.ToInt32(pr_resize.GetWidth(rlUDMSpeed.Name, Me.Width, rlUDMSpeed.Width))
            rlSpeed.Top = Convert.ToInt32(pr_resize.GetTop(rlSpeed.Name, Me.Height, rlSpeed.Top))
            rlSpeed.Left = Convert.ToInt32(pr_resize.GetLeft(rlSpeed.Name, Me.Width, rlSpeed.Left))
            pr_resize.SetFontSize(rlSpeed, Convert.ToSingle(pr_resize.GetFontSize(rlSpeed.Name, Me.Width, Me.Height, rlSpeed.Font.SizeInPoints)))
            rlSpeed.Height = Convert.ToInt32(pr_resize.GetHeight(rlSpeed.Name, Me.Height, rlSpeed.Height))
            rlSpeed.Width = Convert.ToInt32(pr_resize.GetWidth(rlSpeed.Name, Me.Width, rlSpeed.Width))
            rpWorking.Top = Convert.ToInt32(pr_resize.GetTop(rpWorking.Name, Me.Height, rpWorking.Top))
            rpWorking.Left = Convert.ToInt32(pr_resize.GetLeft(rpWorking.Name, Me.Width, rpWorking.Left))
            pr_resize.SetFontSize(rpWorking, Convert.ToSingle(pr_resize.GetFontSize(rpWorking.Name, Me.Width, Me.Height, rpWorking.Font.SizeInPoints)))
            rpWorking.Height = Convert.ToInt32(pr_resize.GetHeight(rpWorking.Name, Me.Height, rpWorking.Height))
            rpWorking.Width = Convert.ToInt32(pr_resize.GetWidth(rpWorking.Name, Me.Width, rpWorking.Width))
            rpSample.Top = Convert.ToInt32(pr_resize.GetTop(rpSample.Name, Me.Height, rpSample.Top))
            rpSample.Left = Convert.ToInt32(pr_resize.GetLeft(rpSample.Name, Me.Width, rpSample.Left))
            pr_resize.SetFontSize(rpSample, Convert.ToSingle(pr_resize.GetFontSize(rpSample.Name, Me.Width, Me.Height, rpSample.Font.SizeInPoints)))
            rpSample.Height = Convert.ToInt32(pr_resize.GetHeight(rpSample.Name, Me.Height, rpSample.Height))
            rpSample.Width = Convert.ToInt32(pr_resize.GetWidth(rpSample.Name, Me.Width, rpSample.Width))
            rpBath.Top = Convert.ToInt32(pr_resize.GetTop(rpBath.Name, Me.Height, rpBath.Top))
            rpBath.Left = Convert.ToInt32(pr_resize.GetLeft(rpBath.Name, Me.Width, rpBath.Left))
            pr_resize.SetFontSize(rpBath, Convert.ToSingle(pr_resize.GetFontSize(rpBath.Name, Me.Width, Me.Height, rpBath.Font.SizeInPoints)))
            rpBath.Height = Convert.ToInt32(pr_resize.GetHeight(rpBath.Name, Me.Height, rpBath.Height))
            rpBath.Width = Convert.ToInt32(pr_resize.GetWidth(rpBath.Name, Me.Width, rpBath.Width))
            rpCalibration.Top = Convert.ToInt32(pr_resize.GetTop(rpCalibration.Name, Me.Height, rpCalibration.Top))
            rpCalibration.Left = Convert.ToInt32(pr_resize.GetLeft(rpCalibration.Name, Me.Width, rpCalibration.Left))
            pr_resize.SetFontSize(rpCalibration, Convert.ToSingle(pr_resize.GetFontSize(rpCalibration.Name, Me.Width, Me.Height, rpCalibration.Font.SizeInPoints)))
            rpCalibration.Height = Convert.ToInt32(pr_resize.GetHeight(rpCalibration.Name, Me.Height, rpCalibration.Height))
            rpCalibration.Width = Convert.ToInt32(pr_resize.GetWidth(rpCalibration.Name, Me.Width, rpCalibration.Width))
            ' daqValue, pbSample, pbCancel and pbAccept are moved and sized but their fonts are
            ' never rescaled; they are registered below with a font size of 0.
            daqValue.Top = Convert.ToInt32(pr_resize.GetTop(daqValue.Name, Me.Height, daqValue.Top))
            daqValue.Left = Convert.ToInt32(pr_resize.GetLeft(daqValue.Name, Me.Width, daqValue.Left))

            daqValue.Height = Convert.ToInt32(pr_resize.GetHeight(daqValue.Name, Me.Height, daqValue.Height))
            daqValue.Width = Convert.ToInt32(pr_resize.GetWidth(daqValue.Name, Me.Width, daqValue.Width))
            pbSample.Top = Convert.ToInt32(pr_resize.GetTop(pbSample.Name, Me.Height, pbSample.Top))
            pbSample.Left = Convert.ToInt32(pr_resize.GetLeft(pbSample.Name, Me.Width, pbSample.Left))

            pbSample.Height = Convert.ToInt32(pr_resize.GetHeight(pbSample.Name, Me.Height, pbSample.Height))
            pbSample.Width = Convert.ToInt32(pr_resize.GetWidth(pbSample.Name, Me.Width, pbSample.Width))
            rrbSample.Top = Convert.ToInt32(pr_resize.GetTop(rrbSample.Name, Me.Height, rrbSample.Top))
            rrbSample.Left = Convert.ToInt32(pr_resize.GetLeft(rrbSample.Name, Me.Width, rrbSample.Left))
            pr_resize.SetFontSize(rrbSample, Convert.ToSingle(pr_resize.GetFontSize(rrbSample.Name, Me.Width, Me.Height, rrbSample.Font.SizeInPoints)))
            rrbSample.Height = Convert.ToInt32(pr_resize.GetHeight(rrbSample.Name, Me.Height, rrbSample.Height))
            rrbSample.Width = Convert.ToInt32(pr_resize.GetWidth(rrbSample.Name, Me.Width, rrbSample.Width))
            rrbBathProbe.Top = Convert.ToInt32(pr_resize.GetTop(rrbBathProbe.Name, Me.Height, rrbBathProbe.Top))
            rrbBathProbe.Left = Convert.ToInt32(pr_resize.GetLeft(rrbBathProbe.Name, Me.Width, rrbBathProbe.Left))
            pr_resize.SetFontSize(rrbBathProbe, Convert.ToSingle(pr_resize.GetFontSize(rrbBathProbe.Name, Me.Width, Me.Height, rrbBathProbe.Font.SizeInPoints)))
            rrbBathProbe.Height = Convert.ToInt32(pr_resize.GetHeight(rrbBathProbe.Name, Me.Height, rrbBathProbe.Height))
            rrbBathProbe.Width = Convert.ToInt32(pr_resize.GetWidth(rrbBathProbe.Name, Me.Width, rrbBathProbe.Width))
            rrbBothProbes.Top = Convert.ToInt32(pr_resize.GetTop(rrbBothProbes.Name, Me.Height, rrbBothProbes.Top))
            rrbBothProbes.Left = Convert.ToInt32(pr_resize.GetLeft(rrbBothProbes.Name, Me.Width, rrbBothProbes.Left))
            pr_resize.SetFontSize(rrbBothProbes, Convert.ToSingle(pr_resize.GetFontSize(rrbBothProbes.Name, Me.Width, Me.Height, rrbBothProbes.Font.SizeInPoints)))
            rrbBothProbes.Height = Convert.ToInt32(pr_resize.GetHeight(rrbBothProbes.Name, Me.Height, rrbBothProbes.Height))
            rrbBothProbes.Width = Convert.ToInt32(pr_resize.GetWidth(rrbBothProbes.Name, Me.Width, rrbBothProbes.Width))
            rlMessage.Top = Convert.ToInt32(pr_resize.GetTop(rlMessage.Name, Me.Height, rlMessage.Top))
            rlMessage.Left = Convert.ToInt32(pr_resize.GetLeft(rlMessage.Name, Me.Width, rlMessage.Left))
            pr_resize.SetFontSize(rlMessage, Convert.ToSingle(pr_resize.GetFontSize(rlMessage.Name, Me.Width, Me.Height, rlMessage.Font.SizeInPoints)))
            rlMessage.Height = Convert.ToInt32(pr_resize.GetHeight(rlMessage.Name, Me.Height, rlMessage.Height))
            rlMessage.Width = Convert.ToInt32(pr_resize.GetWidth(rlMessage.Name, Me.Width, rlMessage.Width))
            pbCancel.Top = Convert.ToInt32(pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top))
            pbCancel.Left = Convert.ToInt32(pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left))

            pbCancel.Height = Convert.ToInt32(pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height))
            pbCancel.Width = Convert.ToInt32(pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width))
            pbAccept.Top = Convert.ToInt32(pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top))
            pbAccept.Left = Convert.ToInt32(pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left))

            pbAccept.Height = Convert.ToInt32(pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height))
            pbAccept.Width = Convert.ToInt32(pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width))
            rcb1.Top = Convert.ToInt32(pr_resize.GetTop(rcb1.Name, Me.Height, rcb1.Top))
            rcb1.Left = Convert.ToInt32(pr_resize.GetLeft(rcb1.Name, Me.Width, rcb1.Left))
            pr_resize.SetFontSize(rcb1, Convert.ToSingle(pr_resize.GetFontSize(rcb1.Name, Me.Width, Me.Height, rcb1.Font.SizeInPoints)))
            rcb1.Height = Convert.ToInt32(pr_resize.GetHeight(rcb1.Name, Me.Height, rcb1.Height))
            rcb1.Width = Convert.ToInt32(pr_resize.GetWidth(rcb1.Name, Me.Width, rcb1.Width))
            rcb2.Top = Convert.ToInt32(pr_resize.GetTop(rcb2.Name, Me.Height, rcb2.Top))
            rcb2.Left = Convert.ToInt32(pr_resize.GetLeft(rcb2.Name, Me.Width, rcb2.Left))
            pr_resize.SetFontSize(rcb2, Convert.ToSingle(pr_resize.GetFontSize(rcb2.Name, Me.Width, Me.Height, rcb2.Font.SizeInPoints)))
            rcb2.Height = Convert.ToInt32(pr_resize.GetHeight(rcb2.Name, Me.Height, rcb2.Height))
            rcb2.Width = Convert.ToInt32(pr_resize.GetWidth(rcb2.Name, Me.Width, rcb2.Width))
            rcb3.Top = Convert.ToInt32(pr_resize.GetTop(rcb3.Name, Me.Height, rcb3.Top))
            rcb3.Left = Convert.ToInt32(pr_resize.GetLeft(rcb3.Name, Me.Width, rcb3.Left))
            pr_resize.SetFontSize(rcb3, Convert.ToSingle(pr_resize.GetFontSize(rcb3.Name, Me.Width, Me.Height, rcb3.Font.SizeInPoints)))
            rcb3.Height = Convert.ToInt32(pr_resize.GetHeight(rcb3.Name, Me.Height, rcb3.Height))
            rcb3.Width = Convert.ToInt32(pr_resize.GetWidth(rcb3.Name, Me.Width, rcb3.Width))
            rcb4.Top = Convert.ToInt32(pr_resize.GetTop(rcb4.Name, Me.Height, rcb4.Top))
            rcb4.Left = Convert.ToInt32(pr_resize.GetLeft(rcb4.Name, Me.Width, rcb4.Left))
            pr_resize.SetFontSize(rcb4, Convert.ToSingle(pr_resize.GetFontSize(rcb4.Name, Me.Width, Me.Height, rcb4.Font.SizeInPoints)))
            rcb4.Height = Convert.ToInt32(pr_resize.GetHeight(rcb4.Name, Me.Height, rcb4.Height))
            rcb4.Width = Convert.ToInt32(pr_resize.GetWidth(rcb4.Name, Me.Width, rcb4.Width))
            rcb6.Top = Convert.ToInt32(pr_resize.GetTop(rcb6.Name, Me.Height, rcb6.Top))
            rcb6.Left = Convert.ToInt32(pr_resize.GetLeft(rcb6.Name, Me.Width, rcb6.Left))
            pr_resize.SetFontSize(rcb6, Convert.ToSingle(pr_resize.GetFontSize(rcb6.Name, Me.Width, Me.Height, rcb6.Font.SizeInPoints)))
            rcb6.Height = Convert.ToInt32(pr_resize.GetHeight(rcb6.Name, Me.Height, rcb6.Height))
            rcb6.Width = Convert.ToInt32(pr_resize.GetWidth(rcb6.Name, Me.Width, rcb6.Width))
            rcb7.Top = Convert.ToInt32(pr_resize.GetTop(rcb7.Name, Me.Height, rcb7.Top))
            rcb7.Left = Convert.ToInt32(pr_resize.GetLeft(rcb7.Name, Me.Width, rcb7.Left))
            pr_resize.SetFontSize(rcb7, Convert.ToSingle(pr_resize.GetFontSize(rcb7.Name, Me.Width, Me.Height, rcb7.Font.SizeInPoints)))
            rcb7.Height = Convert.ToInt32(pr_resize.GetHeight(rcb7.Name, Me.Height, rcb7.Height))
            rcb7.Width = Convert.ToInt32(pr_resize.GetWidth(rcb7.Name, Me.Width, rcb7.Width))
            rcb8.Top = Convert.ToInt32(pr_resize.GetTop(rcb8.Name, Me.Height, rcb8.Top))
            rcb8.Left = Convert.ToInt32(pr_resize.GetLeft(rcb8.Name, Me.Width, rcb8.Left))
            pr_resize.SetFontSize(rcb8, Convert.ToSingle(pr_resize.GetFontSize(rcb8.Name, Me.Width, Me.Height, rcb8.Font.SizeInPoints)))
            rcb8.Height = Convert.ToInt32(pr_resize.GetHeight(rcb8.Name, Me.Height, rcb8.Height))
            rcb8.Width = Convert.ToInt32(pr_resize.GetWidth(rcb8.Name, Me.Width, rcb8.Width))
            rcb9.Top = Convert.ToInt32(pr_resize.GetTop(rcb9.Name, Me.Height, rcb9.Top))
            rcb9.Left = Convert.ToInt32(pr_resize.GetLeft(rcb9.Name, Me.Width, rcb9.Left))
            pr_resize.SetFontSize(rcb9, Convert.ToSingle(pr_resize.GetFontSize(rcb9.Name, Me.Width, Me.Height, rcb9.Font.SizeInPoints)))
            rcb9.Height = Convert.ToInt32(pr_resize.GetHeight(rcb9.Name, Me.Height, rcb9.Height))
            rcb9.Width = Convert.ToInt32(pr_resize.GetWidth(rcb9.Name, Me.Width, rcb9.Width))
            rcbPuntiCert.Top = Convert.ToInt32(pr_resize.GetTop(rcbPuntiCert.Name, Me.Height, rcbPuntiCert.Top))
            rcbPuntiCert.Left = Convert.ToInt32(pr_resize.GetLeft(rcbPuntiCert.Name, Me.Width, rcbPuntiCert.Left))
            pr_resize.SetFontSize(rcbPuntiCert, Convert.ToSingle(pr_resize.GetFontSize(rcbPuntiCert.Name, Me.Width, Me.Height, rcbPuntiCert.Font.SizeInPoints)))
            rcbPuntiCert.Height = Convert.ToInt32(pr_resize.GetHeight(rcbPuntiCert.Name, Me.Height, rcbPuntiCert.Height))
            rcbPuntiCert.Width = Convert.ToInt32(pr_resize.GetWidth(rcbPuntiCert.Name, Me.Width, rcbPuntiCert.Width))

        Else
            ' The daResize instance is created with the size at this first Resize, and each
            ' control's defaults are added to it below.
            pr_resize = New Utilities.daResize(Me.Width, Me.Height)
            pr_resize.AddControlDefaults(rlWorkingTemperature.Name, rlWorkingTemperature.Font.Size, rlWorkingTemperature.Width, rlWorkingTemperature.Height, rlWorkingTemperature.Top, rlWorkingTemperature.Left)
            pr_resize.AddControlDefaults(rlSampleTemperature.Name, rlSampleTemperature.Font.Size, rlSampleTemperature.Width, rlSampleTemperature.Height, rlSampleTemperature.Top, rlSampleTemperature.Left)
            pr_resize.AddControlDefaults(rbSetTmp.Name, rbSetTmp.Font.Size, rbSetTmp.Width, rbSetTmp.Height, rbSetTmp.Top, rbSetTmp.Left)
            pr_resize.AddControlDefaults(rbSpeed.Name, rbSpeed.Font.Size, rbSpeed.Width, rbSpeed.Height, rbSpeed.Top, rbSpeed.Left)
            pr_resize.AddControlDefaults(rlSpeed.Name, rlSpeed.Font.Size, rlSpeed.Width, rlSpeed.Height, rlSpeed.Top, rlSpeed.Left)
            pr_resize.AddControlDefaults(rpSpeed.Name, rpSpeed.Font.Size, rpSpeed.Width, rpSpeed.Height, rpSpeed.Top, rpSpeed.Left)
            pr_resize.AddControlDefaults(rlUDMSpeed.Name, rlUDMSpeed.Font.Size, rlUDMSpeed.Width, rlUDMSpeed.Height, rlUDMSpeed.Top, rlUDMSpeed.Left)
            pr_resize.AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, rlMessage.Width, rlMessage.Height, rlMessage.Top, rlMessage.Left)
            pr_resize.AddControlDefaults(rpWorking.Name, rpWorking.Font.Size, rpWorking.Width, rpWorking.Height, rpWorking.Top, rpWorking.Left)
            pr_resize.AddControlDefaults(rpSample.Name, rpSample.Font.Size, rpSample.Width, rpSample.Height, rpSample.Top, rpSample.Left)
            pr_resize.AddControlDefaults(rpBath.Name, rpBath.Font.Size, rpBath.Width, rpBath.Height, rpBath.Top, rpBath.Left)
            pr_resize.AddControlDefaults(rpCalibration.Name, rpCalibration.Font.Size, rpCalibration.Width, rpCalibration.Height, rpCalibration.Top, rpCalibration.Left)
            pr_resize.AddControlDefaults(rlBathTemperature.Name, rlBathTemperature.Font.Size, rlBathTemperature.Width, rlBathTemperature.Height, rlBathTemperature.Top, rlBathTemperature.Left)
            pr_resize.AddControlDefaults(rlUdm.Name, rlUdm.Font.Size, rlUdm.Width, rlUdm.Height, rlUdm.Top, rlUdm.Left)
            pr_resize.AddControlDefaults(rlUdm2.Name, rlUdm2.Font.Size, rlUdm2.Width, rlUdm2.Height, rlUdm2.Top, rlUdm2.Left)
            pr_resize.AddControlDefaults(rlUdm3.Name, rlUdm3.Font.Size, rlUdm3.Width, rlUdm3.Height, rlUdm3.Top, rlUdm3.Left)
            pr_resize.AddControlDefaults(pbSample.Name, 0, pbSample.Width, pbSample.Height, pbSample.Top, pbSample.Left)
            pr_resize.AddControlDefaults(rrbSample.Name, rrbSample.Font.Size, rrbSample.Width, rrbSample.Height, rrbSample.Top, rrbSample.Left)
            pr_resize.AddControlDefaults(rrbBathProbe.Name, rrbBathProbe.Font.Size, rrbBathProbe.Width, rrbBathProbe.Height, rrbBathProbe.Top, rrbBathProbe.Left)
            pr_resize.AddControlDefaults(rrbBothProbes.Name, rrbBothProbes.Font.Size, rrbBothProbes.Width, rrbBothProbes.Height, rrbBothProbes.Top, rrbBothProbes.Left)
            pr_resize.AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
            pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            pr_resize.AddControlDefaults(daqValue.Name, 0, daqValue.Width, daqValue.Height, daqValue.Top, daqValue.Left)
            pr_resize.AddControlDefaults(rcb1.Name, rcb1.Font.Size, rcb1.Width, rcb1.Height, rcb1.Top, rcb1.Left)
            pr_resize.AddControlDefaults(rcb2.Name, rcb2.Font.Size, rcb2.Width, rcb2.Height, rcb2.Top, rcb2.Left)
            pr_resize.AddControlDefaults(rcb3.Name, rcb3.Font.Size, rcb3.Width, rcb3.Height, rcb3.Top, rcb3.Left)
            pr_resize.AddControlDefaults(rcb4.Name, rcb4.Font.Size, rcb4.Width, rcb4.Height, rcb4.Top, rcb4.Left)
            pr_resize.AddControlDefaults(rcb6.Name, rcb6.Font.Size, rcb6.Width, rcb6.Height, rcb6.Top, rcb6.Left)
            pr_resize.AddControlDefaults(rcb7.Name, rcb7.Font.Size, rcb7.Width, rcb7.Height, rcb7.Top, rcb7.Left)
            pr_resize.AddControlDefaults(rcb8.Name, rcb8.Font.Size, rcb8.Width, rcb8.Height, rcb8.Top, rcb8.Left)
            pr_resize.AddControlDefaults(rcb9.Name, rcb9.Font.Size, rcb9.Width, rcb9.Height, rcb9.Top, rcb9.Left)
            pr_resize.AddControlDefaults(rcbPuntiCert.Name, rcbPuntiCert.Font.Size, rcbPuntiCert.Width, rcbPuntiCert.Height, rcbPuntiCert.Top, rcbPuntiCert.Left)

            ' Set last, so the next Resize scales from the defaults just recorded.
            pr_resizeSet = True
        End If
    End Sub


    ''' <summary>
    ''' Choosing a probe only changes the message: TC_msg3 in automatic mode, TC_msg1 in manual
    ''' mode. prs_check is not called, so Accept and the waiting events update on the next
    ''' temperature or stability value.
    ''' </summary>
    Private Sub rrbBathProbe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rrbBathProbe.Click
        If pr_automatic Then
            rlMessage.Text = My.Resources.TC_msg3
        Else
            rlMessage.Text = My.Resources.TC_msg1
        End If

    End Sub

    ''' <summary>
    ''' Same message rule as the bath-probe choice.
    ''' </summary>
    Private Sub rrbBothProbes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rrbBothProbes.Click
        If pr_automatic Then
            rlMessage.Text = My.Resources.TC_msg3
        Else
            rlMessage.Text = My.Resources.TC_msg1
        End If

    End Sub

    ''' <summary>
    ''' Same message rule as the bath-probe choice.
    ''' </summary>
    Private Sub rrbSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rrbSample.Click
        If pr_automatic Then
            rlMessage.Text = My.Resources.TC_msg3
        Else
            rlMessage.Text = My.Resources.TC_msg1
        End If

    End Sub

    ''' <summary>
    ''' The point checkboxes are shown only when the switch is checked by a super user in automatic
    ''' mode; any other change hides them. Only visibility changes: the checked states, and so the
    ''' CertPoint values, stay as they were.
    ''' </summary>
    Private Sub rcbPuntiCert_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbPuntiCert.ToggleStateChanged
        If rcbPuntiCert.Checked AndAlso SuperUser AndAlso AutomaticCalibration Then
            rcb1.Visible = True
            rcb2.Visible = True
            rcb3.Visible = True
            rcb4.Visible = True
            rcb6.Visible = True
            rcb7.Visible = True
            rcb8.Visible = True
            rcb9.Visible = True
        Else
            rcb1.Visible = False
            rcb2.Visible = False
            rcb3.Visible = False
            rcb4.Visible = False
            rcb6.Visible = False
            rcb7.Visible = False
            rcb8.Visible = False
            rcb9.Visible = False
        End If
    End Sub
End Class
End Namespace
