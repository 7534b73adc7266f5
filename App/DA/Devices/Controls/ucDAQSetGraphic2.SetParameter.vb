' Loads one measurement setup into this settings control through SetParameter and lets the user
' recolor the curves or cancel. SetParameter stores the analysis type and the new flag, clears the
' message and calls Clear. It then sets which inputs are enabled from the reserved flag and shows
' or hides the sampling fields by whether their strings are empty. Last, the display mode narrows
' what stays editable and fills the reference, P and text fields. Because the mode block runs
' after the reserved block, its Enabled = False lines override the enabling done for a
' non-reserved setup.
Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl

    Private pr_resizeSet As Boolean = False

    Public Sub SetParameter(ByVal pSampleType As String, ByVal pReserved As Boolean, ByVal pAnalysisType As String, ByVal pSampleTime As String, ByVal pSampleMemories As String, _
                                   ByVal pSampleMclMax As String, ByVal pDisplayMode As String, _
                                   ByVal pXMin As Integer, ByVal pXMax As Integer, _
                                   ByVal pYRef1 As Decimal, ByVal pYRef2 As Decimal, ByVal pYRef3 As Decimal, ByVal pYRef4 As Decimal, ByVal pYRef5 As Decimal, _
                                   ByVal pYP1 As Decimal, ByVal pYP2 As Decimal, ByVal pYP3 As Decimal, ByVal pYP4 As Decimal, ByVal pYP5 As Decimal, _
                                   ByVal pYText1 As String, ByVal pYText2 As String, ByVal pYText3 As String, ByVal pYText4 As String, _
                                   ByVal pYColor1 As Color, ByVal pYColor2 As Color, ByVal pYColor3 As Color, ByVal pYColor4 As Color, _
                                   ByVal pTemperature As Decimal, ByVal pNew As Boolean)
        ' The analysis type and new flag are kept in fields for later handlers; pr_new is the
        ' value pbCancel_Click reports.
        pr_analysisType = pAnalysisType
        pr_new = pNew
        rlMessage.Text = ""
        ' Clear runs before any field is written, so the values set below are not undone by it.
        Clear()
        ' A reserved setup makes the sampling and MCL inputs, the second to fourth reference and P
        ' inputs, all four texts and the temperature read-only.
        If pReserved = True Then
            ' The check ignores case and looks only at the start: "CLARIstar Plus" lowers to
            ' "claristar plus" and gets the image, while any other sample type gets none.
            If pSampleType.ToLower.StartsWith("claristar") = True Then
                pbSampleType.Image = My.Resources.claristar
            Else
                pbSampleType.Image = Nothing
            End If
            rtbSampleMemories.Enabled = False
            rtbSampleTime.Enabled = False
            rtbMCLDuration.Enabled = False
            rtbYRef2.Enabled = False
            rtbYRef3.Enabled = False
            rtbYRef4.Enabled = False
            rtbP2.Enabled = False
            rtbP3.Enabled = False
            rtbP4.Enabled = False
            rtbTesto1.Enabled = False
            rtbTesto2.Enabled = False
            rtbTesto3.Enabled = False
            rtbTesto4.Enabled = False
            rtbTemp.Enabled = False
        Else
            ' A non-reserved setup never shows a sample type image.
            pbSampleType.Image = Nothing
            rtbSampleMemories.Enabled = True
            rtbSampleTime.Enabled = True
            rtbMCLDuration.Enabled = True
            rtbYRef2.Enabled = True
            rtbYRef3.Enabled = True
            rtbYRef4.Enabled = True
            rtbP2.Enabled = True
            rtbP3.Enabled = True
            rtbP4.Enabled = True
            rtbTesto1.Enabled = True
            rtbTesto2.Enabled = True
            rtbTesto3.Enabled = True
            rtbTesto4.Enabled = True
            rtbTemp.Enabled = True
        End If
        rlSampleType.Text = pSampleType
        rtbSampleTime.Text = pSampleTime
        rtbSampleMemories.Text = pSampleMemories
        rtbMCLDuration.Text = pSampleMclMax
        ' As in ucDAQSetGraphic, only a temperature above -20 is shown; -20 or lower leaves it blank.
        If pTemperature > -20 Then rtbTemp.Text = pTemperature
        ' For strings, > "" is True only when the string is non-empty, and VB compares a Nothing
        ' string as equal to "", so Nothing also hides. Both values must be present: memories
        ' "100" with time "" hides all seven controls.
        If pSampleMemories > "" AndAlso pSampleTime > "" Then
            rlSampleMemories.Visible = True
            rlSampleTime.Visible = True
            rlSec.Visible = True
            rlMemories.Visible = True
            rlDuration.Visible = True
            rtbSampleMemories.Visible = True
            rtbSampleTime.Visible = True
        Else
            rlSampleMemories.Visible = False
            rlSampleTime.Visible = False
            rlSec.Visible = False
            rlMemories.Visible = False
            rlDuration.Visible = False
            rtbSampleMemories.Visible = False
            rtbSampleTime.Visible = False
        End If
        ' The same non-empty test alone decides whether the MCL label, range and input are shown.
        If pSampleMclMax > "" Then
            rlMCLDuration.Visible = True
            rlRangeMCL.Visible = True
            rtbMCLDuration.Visible = True
        Else
            rlMCLDuration.Visible = False
            rlRangeMCL.Visible = False
            rtbMCLDuration.Visible = False
        End If
        pr_displayMode = pDisplayMode
        ' A mode not listed below writes no reference, P or text values and keeps the enabled
        ' states left by the reserved block.
        Select Case pDisplayMode
            ' Only the first-level inputs stay usable here: P2 to P4 are blanked, and every
            ' second-to-fourth input and all four texts are disabled. MCP does exactly the same.
            Case "MCO"
                rtbP2.Text = ""
                rtbP3.Text = ""
                rtbP4.Text = ""
                rtbP2.Enabled = False
                rtbP3.Enabled = False
                rtbP4.Enabled = False
                rtbYRef2.Enabled = False
                rtbYRef3.Enabled = False
                rtbYRef4.Enabled = False
                rtbTesto1.Enabled = False
                rtbTesto2.Enabled = False
                rtbTesto3.Enabled = False
                rtbTesto4.Enabled = False
            ' The first empty text among the second, third and fourth sets how many levels are
            ' filled. For texts "A", "B", "", "X", only level 2 is filled and "X" is dropped,
            ' because pYText3 is tested before pYText4. Decimals go into Text through VB string
            ' conversion, which follows the current culture, so 1.5 may show as "1,5".
            Case "REL"
                rtbTesto1.Text = pYText1
                rtbTesto2.Text = pYText2
                If pYText2 = "" Then
                    rtbP2.Text = ""
                    rtbP3.Text = ""
                    rtbP4.Text = ""
                    rtbYRef2.Text = ""
                    rtbYRef3.Text = ""
                    rtbYRef4.Text = ""
                    rtbTesto3.Text = ""
                    rtbTesto4.Text = ""
                ElseIf pYText3 = "" Then
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = ""
                    rtbYRef4.Text = ""
                    rtbP2.Text = pYP2
                    rtbP3.Text = ""
                    rtbP4.Text = ""
                    rtbTesto3.Text = ""
                    rtbTesto4.Text = ""
                ElseIf pYText4 = "" Then
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = pYRef3
                    rtbYRef4.Text = ""
                    rtbP2.Text = pYP2
                    rtbP3.Text = pYP3
                    rtbP4.Text = ""
                    rtbTesto3.Text = pYText3
                    rtbTesto4.Text = pYText4
                Else
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = pYRef3
                    rtbYRef4.Text = pYRef4
                    rtbP2.Text = pYP2
                    rtbP3.Text = pYP3
                    rtbP4.Text = pYP4
                    rtbTesto3.Text = pYText3
                    rtbTesto4.Text = pYText4
                End If
                ' All four colors are applied whatever number of texts was given, and black
                ' foreground keeps the button captions readable.
                rbColor1.BackColor = pYColor1
                rbColor2.BackColor = pYColor2
                rbColor3.BackColor = pYColor3
                rbColor4.BackColor = pYColor4
                rbColor1.ForeColor = Color.Black
                rbColor2.ForeColor = Color.Black
                rbColor3.ForeColor = Color.Black
                rbColor4.ForeColor = Color.Black
            Case "MCP"
                rtbP2.Text = ""
                rtbP3.Text = ""
                rtbP4.Text = ""
                rtbP2.Enabled = False
                rtbP3.Enabled = False
                rtbP4.Enabled = False
                rtbYRef2.Enabled = False
                rtbYRef3.Enabled = False
                rtbYRef4.Enabled = False
                rtbTesto1.Enabled = False
                rtbTesto2.Enabled = False
                rtbTesto3.Enabled = False
                rtbTesto4.Enabled = False
            ' REP is filled exactly as REL, level by level from the first empty text.
            Case "REP"
                rtbTesto1.Text = pYText1
                rtbTesto2.Text = pYText2
                If pYText2 = "" Then
                    rtbP2.Text = ""
                    rtbP3.Text = ""
                    rtbP4.Text = ""
                    rtbYRef2.Text = ""
                    rtbYRef3.Text = ""
                    rtbYRef4.Text = ""
                    rtbTesto3.Text = ""
                    rtbTesto4.Text = ""
                ElseIf pYText3 = "" Then
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = ""
                    rtbYRef4.Text = ""
                    rtbP2.Text = pYP2
                    rtbP3.Text = ""
                    rtbP4.Text = ""
                    rtbTesto3.Text = ""
                    rtbTesto4.Text = ""
                ElseIf pYText4 = "" Then
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = pYRef3
                    rtbYRef4.Text = ""
                    rtbP2.Text = pYP2
                    rtbP3.Text = pYP3
                    rtbP4.Text = ""
                    rtbTesto3.Text = pYText3
                    rtbTesto4.Text = pYText4
                Else
                    rtbYRef2.Text = pYRef2
                    rtbYRef3.Text = pYRef3
                    rtbYRef4.Text = pYRef4
                    rtbP2.Text = pYP2
                    rtbP3.Text = pYP3
                    rtbP4.Text = pYP4
                    rtbTesto3.Text = pYText3
                    rtbTesto4.Text = pYText4
                End If
                rbColor1.BackColor = pYColor1
                rbColor2.BackColor = pYColor2
                rbColor3.BackColor = pYColor3
                rbColor4.BackColor = pYColor4
                rbColor1.ForeColor = Color.Black
                rbColor2.ForeColor = Color.Black
                rbColor3.ForeColor = Color.Black
                rbColor4.ForeColor = Color.Black
            ' Only two curves are filled here: the second reference, two texts and two colors.
            ' Third and fourth inputs and all P fields are disabled. The fields that are filled
            ' keep whatever enabled state the reserved block gave them.
            Case "DIF"
                rtbYRef2.Text = pYRef2
                rtbTesto1.Text = pYText1
                rtbTesto2.Text = pYText2
                rbColor1.BackColor = pYColor1
                rbColor2.BackColor = pYColor2
                rbColor1.ForeColor = Color.Black
                rbColor2.ForeColor = Color.Black
                rtbYRef3.Enabled = False
                rtbYRef4.Enabled = False
                rtbTesto3.Enabled = False
                rtbTesto4.Enabled = False
                rtbP2.Text = ""
                rtbP3.Text = ""
                rtbP4.Text = ""
                rtbP2.Enabled = False
                rtbP3.Enabled = False
                rtbP4.Enabled = False
            ' Every reference, text and P input past the first is disabled. Only P2 to P4 are
            ' blanked, so the other fields keep whatever they held before, for example after
            ' Clear.
            Case "SAT"
                rtbYRef2.Enabled = False
                rtbYRef3.Enabled = False
                rtbYRef4.Enabled = False
                rtbTesto1.Enabled = False
                rtbTesto2.Enabled = False
                rtbTesto3.Enabled = False
                rtbTesto4.Enabled = False
                rtbP2.Text = ""
                rtbP3.Text = ""
                rtbP4.Text = ""
                rtbP2.Enabled = False
                rtbP3.Enabled = False
                rtbP4.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Only an OK result changes the button; a cancelled dialog leaves the color that SetParameter
    ''' assigned.
    ''' </summary>
    Private Sub rbColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor1.Click
        If cdSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rbColor1.BackColor = cdSet.Color
        End If
    End Sub

    ''' <summary>
    ''' The same cdSet dialog serves all four buttons, and each button takes the result only on OK.
    ''' </summary>
    Private Sub rbColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor2.Click
        If cdSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rbColor2.BackColor = cdSet.Color
        End If
    End Sub

    ''' <summary>
    ''' On any result other than OK, the third button keeps its current color.
    ''' </summary>
    Private Sub rbColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor3.Click
        If cdSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rbColor3.BackColor = cdSet.Color
        End If
    End Sub

    ''' <summary>
    ''' On any result other than OK, the fourth button keeps its current color.
    ''' </summary>
    Private Sub rbColor4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor4.Click
        If cdSet.ShowDialog() = Windows.Forms.DialogResult.OK Then
            rbColor4.BackColor = cdSet.Color
        End If
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The tooltips are set after InitializeComponent, because ttMain, pbCancel and pbAccept
        ' are created there. Their texts come from the project resources.
        Me.ttMain.SetToolTip(Me.pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
        Me.ttMain.SetToolTip(Me.pbAccept, My.Resources.SG_ttMainSetToolTipConfigure)
    End Sub

    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        ' The listener receives the new flag from the most recent SetParameter call, so it can
        ' tell a new setup from an existing one.
        RaiseEvent OnCancel(pr_new)
    End Sub
End Class
End Namespace
