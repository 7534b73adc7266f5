' Lets the user choose an analysis type, project, sub-project, sample type and sample description,
' then checks them and raises OnStart, or raises OnCancel. Checking an analysis radio button runs
' prs_checkAnalysis, which records the type, rebinds the sample-type list, shows or hides the IPT,
' stability and calcium controls, and recomputes sample times and duration. prs_refreshSampleTypes
' fills pr_codes with the list's display texts; pbAccept_Click later checks the typed sample type
' against pr_codes. The public Enabled properties switch single analysis buttons on or off, and
' OnlyRead overrides MCLEnabled. The constructor sets the shared pr_ fields to their defaults
' before any handler reads them.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
    Partial Public Class ucDAQStartAnalysis
        Inherits System.Windows.Forms.UserControl

        Private pr_resizeSet As Boolean = False

        ''' <summary>
        ''' Setting the table stores it and rebuilds the combo right away. The getter reads the
        ''' combo's DataSource instead, so it returns whatever prf_getSampleTypesEnabled bound,
        ''' which need not be the same table that was set.
        ''' </summary>
        Public Property SampleTypesDT As DataTable
            Set(value As DataTable)
                pr_sampletypesDT = value
                prs_refreshSampleTypes()
            End Set
            Get
                Return CType(rcbSampleType.DataSource, DataTable)
            End Get
        End Property
        ''' <summary>
        ''' Rebinds the sample-type combo and copies each item's display text into pr_codes. It then
        ''' reselects the previously accepted sample type by exact text match, because rebinding
        ''' loses the selection. pr_analysisType is already set when prs_checkAnalysis calls this.
        ''' </summary>
        Private Sub prs_refreshSampleTypes()

            rcbSampleType.DataSource = prf_getSampleTypesEnabled()
            ' With zero items this creates an empty array (upper bound -1), so both loops below
            ' are skipped and the Accept check reports any typed text as undefined.
            ReDim pr_codes(rcbSampleType.Items.Count - 1)
            For I = 0 To rcbSampleType.Items.Count - 1
                pr_codes(I) = rcbSampleType.GetItemText(rcbSampleType.Items(I))
            Next
            ' The check is true for any non-empty text. With no remembered type the combo keeps
            ' whatever selection binding gave it.
            If pr_sampleTypeText > "" Then
                For I = 0 To rcbSampleType.Items.Count - 1
                    ' The first exact, case-sensitive match wins. If nothing matches,
                    ' SelectedIndex is not touched.
                    If pr_codes(I) = pr_sampleTypeText Then
                        rcbSampleType.SelectedIndex = I
                        Exit For
                    End If
                Next
            End If
        End Sub
        ''' <summary>
        ''' Pressed look for the Accept picture box. The MouseEnter/Leave/Down/Up handlers below
        ''' give both picture boxes the same cycle: WhiteSmoke when idle, Silver on hover, LightGray
        ''' while pressed.
        ''' </summary>
        Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
            pbAccept.BackColor = Color.LightGray
        End Sub
        Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
            pbAccept.BackColor = Color.Silver
        End Sub
        Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
            pbAccept.BackColor = Color.WhiteSmoke
        End Sub
        ''' <summary>
        ''' Goes back to the hover colour rather than idle, because the pointer is still over the
        ''' box when the button is released.
        ''' </summary>
        Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
            pbAccept.BackColor = Color.Silver
        End Sub
        Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
            pbCancel.BackColor = Color.LightGray
        End Sub
        Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
            pbCancel.BackColor = Color.Silver
        End Sub
        Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
            pbCancel.BackColor = Color.WhiteSmoke
        End Sub
        Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
            pbCancel.BackColor = Color.Silver
        End Sub
        ''' <summary>
        ''' Nothing is checked before cancelling; the host decides what to do with OnCancel.
        ''' </summary>
        Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
            RaiseEvent OnCancel()
        End Sub
        ''' <summary>
        ''' Checks the inputs in a fixed order: the parameters of the chosen analysis, then project,
        ''' sample type and description. At the first failure it writes rlMessage, beeps and returns
        ''' without raising OnStart. Parameters left empty or non-numeric are passed on as "", which
        ''' is not an error.
        ''' </summary>
        Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click

            Dim analysis As String
            Dim sampleTime As String = ""
            Dim sampleMemories As String = ""
            Dim sampleMCLMax As String = ""
            Dim tempInt16 As Int16
            If rrbMCL.IsChecked Then
                analysis = "MCL"
                ' The MCL maximum goes through Int32 so a value such as "90000" reaches the range
                ' test. An overflow such as "9999999999" becomes -1 and is rejected. CInt rounds
                ' fractions, so "59.6" becomes 60 and is accepted.
                If pr_sampleMCLMax > "" AndAlso IsNumeric(pr_sampleMCLMax) Then
                    Dim tmpMCL As Int32
                    Try
                        tmpMCL = CInt(pr_sampleMCLMax)
                    Catch ex As Exception
                        tmpMCL = -1
                    End Try
                    ' Allowed range is 60 to 14400 seconds inclusive. The accepted value is stored
                    ' back as whole-number text.
                    If tmpMCL < 60 OrElse tmpMCL > 14400 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(60 - 14400 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleMCLMax = CStr(tmpMCL)
                    End If
                End If
            ElseIf rrbDIT.IsChecked Then
                analysis = "DIT"
            ElseIf rrbMCO.IsChecked Then
                analysis = "MCO"
                ' Sample time goes through Int32 and then Int16. A value too large for Int16, such
                ' as "40000", throws and becomes 0, which fails the 1 to 99 check, so overflow is
                ' reported as out of range and not as a crash.
                If pr_sampleTime > "" AndAlso IsNumeric(pr_sampleTime) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleTime))
                    Catch ex As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 99 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 99 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleTime = CStr(tempInt16)
                    End If
                End If
                ' Same conversion for the memory count with the range 1 to 240. For example "240"
                ' passes and "241" is refused. tempInt16 is reused, so the sample-time value has
                ' already been copied into sampleTime.
                If pr_sampleMemories > "" AndAlso IsNumeric(pr_sampleMemories) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleMemories))
                    Catch EX As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 240 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 240 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleMemories = CStr(tempInt16)
                    End If
                End If
            ElseIf rrbIST.IsChecked Then
                ' IST uses the same sample-time and memory checks as MCO. DIT, MCC and FST take no
                ' extra parameters and only go through the shared checks below.
                analysis = "IST"
                If pr_sampleTime > "" AndAlso IsNumeric(pr_sampleTime) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleTime))
                    Catch ex As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 99 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 99 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleTime = CStr(tempInt16)
                    End If
                End If
                If pr_sampleMemories > "" AndAlso IsNumeric(pr_sampleMemories) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleMemories))
                    Catch EX As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 240 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 240 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleMemories = CStr(tempInt16)
                    End If
                End If
            ElseIf rrbMCC.IsChecked Then
                analysis = "MCC"
            ElseIf rrbFST.IsChecked Then
                analysis = "FST"
            ElseIf rrbSAT.IsChecked Then
                ' SAT uses the same two checks again. Keep the three copies in step when a range
                ' changes, because each one writes its own message text.
                analysis = "SAT"
                If pr_sampleTime > "" AndAlso IsNumeric(pr_sampleTime) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleTime))
                    Catch ex As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 99 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 99 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleTime = CStr(tempInt16)
                    End If
                End If
                If pr_sampleMemories > "" AndAlso IsNumeric(pr_sampleMemories) Then
                    Try
                        tempInt16 = CShort(CInt(pr_sampleMemories))
                    Catch EX As Exception
                        tempInt16 = 0
                    End Try
                    If tempInt16 < 1 OrElse tempInt16 > 240 Then
                        rlMessage.Text = My.Resources.PI_sendInt16ParameterText2 + "(1 - 240 sec)"
                        Beep()
                        Exit Sub
                    Else
                        sampleMemories = CStr(tempInt16)
                    End If
                End If
            Else
                ' Reached when no analysis radio button is checked, for example when all of them
                ' are disabled.
                rlMessage.Text = My.Resources.SA_rbStartClickAnalysisType
                Beep()
                Exit Sub

            End If


            ' Tests the combo's text, not its selection, so a name typed into the box counts as
            ' given.
            If rcbProject.Text = "" Then
                rlMessage.Text = My.Resources.SA_rbStartClickProjectName
                rcbProject.Focus()
                Beep()
                Exit Sub

            End If
            If rcbSampleType.Text = "" Then
                rlMessage.Text = My.Resources.SA_rbStartClickSampleType
                rcbSampleType.Focus()
                Beep()
                Exit Sub

            End If
            If rtbSample.Text = "" Then
                rlMessage.Text = My.Resources.SA_rbStartClickSampleDescription
                rtbSample.Focus()
                Beep()
                Exit Sub

            End If

            ' These are stored only after every check has passed. The next prs_refreshSampleTypes
            ' can then reselect this sample type, and the project fields keep what was last
            ' accepted.
            pr_sampleTypeText = rcbSampleType.Text
            pr_projectText = rcbProject.Text
            pr_subprojectText = rcbSubProject.Text
            ' True unless the typed sample type equals one of the texts in pr_codes, so free text
            ' typed into the combo is reported to the receiver as undefined instead of being
            ' rejected here.
            Dim undefinedSampleType As Boolean = True
            For I = 0 To pr_codes.Length - 1
                If pr_codes(I) = pr_sampleTypeText Then
                    undefinedSampleType = False
                    Exit For
                End If
            Next
            ' The argument order matters to every OnStart handler. The last argument is the MCC
            ' temperature field, which the constructor sets to 30 unless it is changed elsewhere.
            RaiseEvent OnStart(analysis, rcbProject.Text, rcbSubProject.Text, rcbSampleType.Text, rtbSample.Text, rtbIPT.Text, sampleTime, sampleMemories, sampleMCLMax, undefinedSampleType, pr_currentMCCTemperature)

        End Sub
        ''' <summary>
        ''' MCCEnabled, ISTEnabled, DITEnabled, FSTEnabled, MCOEnabled and SATEnabled read and write
        ''' the radio button's Enabled state directly, with no stored copy.
        ''' </summary>
        Public Property MCCEnabled As Boolean
            Get
                Return rrbMCC.Enabled
            End Get
            Set(value As Boolean)
                rrbMCC.Enabled = value
            End Set
        End Property
        Public Property ISTEnabled As Boolean
            Get
                Return rrbIST.Enabled
            End Get
            Set(value As Boolean)
                rrbIST.Enabled = value
            End Set
        End Property
        Public Property DITEnabled As Boolean
            Get
                Return rrbDIT.Enabled
            End Get
            Set(value As Boolean)
                rrbDIT.Enabled = value
            End Set
        End Property
        Public Property FSTEnabled As Boolean
            Get
                Return rrbFST.Enabled
            End Get
            Set(value As Boolean)
                rrbFST.Enabled = value
            End Set
        End Property
        ''' <summary>
        ''' Stores the requested MCL state in pr_mclEnabled, but while OnlyRead is true the MCL
        ''' button and the stability check box stay disabled anyway. For example, MCLEnabled=True
        ''' with OnlyRead=True gives disabled controls, and the getter still returns True.
        ''' </summary>
        Public Property MCLEnabled As Boolean
            Get
                Return pr_mclEnabled
            End Get
            Set(value As Boolean)
                pr_mclEnabled = value
                If pr_read Then
                    rrbMCL.Enabled = False
                    chkMCLEndStability.Enabled = False
                Else
                    rrbMCL.Enabled = value
                    chkMCLEndStability.Enabled = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Turning OnlyRead off restores the MCL controls from pr_mclEnabled, so the two setters
        ''' can be called in either order and reach the same state.
        ''' </summary>
        Public Property OnlyRead As Boolean
            Get
                Return pr_read
            End Get
            Set(value As Boolean)
                pr_read = value
                If pr_read Then
                    rrbMCL.Enabled = False
                    chkMCLEndStability.Enabled = False
                Else
                    rrbMCL.Enabled = pr_mclEnabled
                    chkMCLEndStability.Enabled = pr_mclEnabled
                End If
            End Set
        End Property
        Public Property MCOEnabled As Boolean
            Get
                Return rrbMCO.Enabled
            End Get
            Set(value As Boolean)
                rrbMCO.Enabled = value
            End Set
        End Property
        Public Property SATEnabled As Boolean
            Get
                Return rrbSAT.Enabled
            End Get
            Set(value As Boolean)
                rrbSAT.Enabled = value
            End Set
        End Property
        ''' <summary>
        ''' Setting False hides the IPT box and its label at once. Setting True only records the
        ''' flag; the controls become visible the next time SAT is checked in prs_checkAnalysis.
        ''' </summary>
        Public Property IPTEnabled As Boolean
            Get
                Return pr_iptEnabled
            End Get
            Set(value As Boolean)
                pr_iptEnabled = value
                If Not pr_iptEnabled Then
                    rtbIPT.Visible = False
                    rlIPT.Visible = False
                End If
            End Set
        End Property
        Public Property MCLStability As Boolean
            Get
                Return chkMCLEndStability.Checked
            End Get
            Set(value As Boolean)
                chkMCLEndStability.Checked = value
            End Set
        End Property
        ''' <summary>
        ''' The getter returns 0 for empty, non-numeric, zero or negative text, so callers never see
        ''' a negative IPT. The setter clears the box for 0 or negative values, so setting -5 and
        ''' reading back gives 0.
        ''' </summary>
        Public Property IPT As Decimal
            Get
                Dim df As New daFunctions
                If rtbIPT.Text > "" AndAlso IsNumeric(rtbIPT.Text) AndAlso df.GetCDec(rtbIPT.Text) > 0 Then
                    Return df.GetCDec(rtbIPT.Text)
                Else
                    Return 0
                End If
            End Get
            Set(value As Decimal)
                If value > 0 Then
                    rtbIPT.Text = CStr(value)
                Else
                    rtbIPT.Text = ""
                End If
            End Set
        End Property
        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            ttMain.SetToolTip(pbCancel, My.Resources.SA_ttMainSetToolTipCancel)
            ttMain.SetToolTip(pbAccept, My.Resources.SA_ttMainSetToolTipStart)
            ' Empty strings are the "nothing entered yet" state that pbAccept_Click and
            ' prs_refreshSampleTypes test with > "". Both IPT and MCL start enabled.
            pr_projectText = ""
            pr_subprojectText = ""
            pr_sampleTypeText = ""
            pr_sampleTime = ""
            pr_sampleMemories = ""
            pr_sampleMCLMax = ""
            pr_iptEnabled = True
            pr_mclEnabled = True
            pr_currentMCCTemperature = 30
            ' A working temperature of 0 keeps the MCO/MCL warning off until the value is raised
            ' above 2.
            pr_currentWorkingTemperature = 0
        End Sub
        ''' <summary>
        ''' Runs one block for each checked analysis button. Each block sets pr_analysisType before
        ''' calling the refresh routines so they see the new type, then sets which controls are
        ''' visible for that analysis. The blocks are separate Ifs, so if two buttons were checked
        ''' at once, the later block would win for the shared controls.
        ''' </summary>
        Private Sub prs_checkAnalysis()

            If rrbMCO.IsChecked Then
                pr_analysisType = "MCO"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                ' Only MCO and MCL show the working-temperature warning; above 2 shows it and
                ' anything else clears the message. The other analyses always clear rlMessage.
                If pr_currentWorkingTemperature > 2 Then
                    rlMessage.Text = My.Resources.SA_workingtempwarning
                Else
                    rlMessage.Text = ""
                End If
            End If

            If rrbMCL.IsChecked Then
                pr_analysisType = "MCL"
                prs_refreshSampleTypes()
                ' MCL is the only analysis that enables the end-stability check box. It does not
                ' check pr_read here, so OnlyRead does not stop this line.
                chkMCLEndStability.Enabled = True
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                If pr_currentWorkingTemperature > 2 Then
                    rlMessage.Text = My.Resources.SA_workingtempwarning
                Else
                    rlMessage.Text = ""
                End If
            End If

            If rrbSAT.IsChecked Then
                pr_analysisType = "SAT"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                ' SAT is the only analysis that can show the IPT input, and only while IPTEnabled
                ' is true.
                If pr_iptEnabled Then
                    rlIPT.Visible = True
                    rtbIPT.Visible = True
                Else
                    rtbIPT.Visible = False
                    rlIPT.Visible = False
                End If
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                rlMessage.Text = ""
            End If

            If rrbFST.IsChecked Then
                pr_analysisType = "FST"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                rlMessage.Text = ""
            End If

            If rrbMCC.IsChecked Then
                pr_analysisType = "MCC"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                ' The calcium group is visible only for MCC and is hidden by every other block.
                rgbCalcium.Visible = True
                rlMessage.Text = ""
            End If

            If rrbIST.IsChecked Then
                pr_analysisType = "IST"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                rlMessage.Text = ""
            End If
            If rrbDIT.IsChecked Then
                pr_analysisType = "DIT"
                prs_refreshSampleTypes()
                chkMCLEndStability.Enabled = False
                rlIPT.Visible = False
                rtbIPT.Visible = False
                prs_refreshSampleTimes()
                prs_calculateDuration()
                rlDuration.Visible = True
                rgbCalcium.Visible = False
                rlMessage.Text = ""
            End If
        End Sub
        ''' <summary>
        ''' Reacts only when a button turns On. Changing the selection raises Off for the old button
        ''' and On for the new one, so prs_checkAnalysis runs once per change. The other six toggle
        ''' handlers follow the same pattern.
        ''' </summary>
        Private Sub rrbMCO_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMCO.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        Private Sub rrbMCL_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMCL.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub

        Private Sub rrbSAT_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbSAT.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        Private Sub rrbFST_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbFST.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        Private Sub rrbMCC_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMCC.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        Private Sub rrbIST_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbIST.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        Private Sub rrbDIT_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbDIT.ToggleStateChanged
            If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
                prs_checkAnalysis()
            End If
        End Sub
        ''' <summary>
        ''' A different sample type can change the sample times, so both are recomputed without
        ''' changing the analysis type or control visibility.
        ''' </summary>
        Private Sub rcbSampleType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rcbSampleType.SelectedIndexChanged
            prs_refreshSampleTimes()
            prs_calculateDuration()
        End Sub
    End Class
End Namespace
