' Loads one stored graph setting into this panel and lets the user repick its reference colours.
' SetParameter works in a fixed order. It stores the analysis type, new flag and display mode in
' fields, then calls Clear. Next it enables or disables inputs according to pReserved and fills
' the values shown in every mode. Last, the display mode changes the axis labels, fills or blanks
' the middle rows, and disables more inputs. The four colour buttons share one dialog, and the
' cancel button reports the new flag stored by the latest SetParameter call.
Imports Telerik.WinControls.UI

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

#Region "Method"
    ''' <summary>
    ''' Decimal and Integer arguments are written straight into Text properties, which relies on
    ''' implicit conversion to String. The Select Case below only ever sets Enabled to False. So a
    ''' field ends up editable only when the pReserved block enabled it and the display mode did not
    ''' disable it afterwards.
    ''' </summary>
    Public Sub SetParameter(ByVal pSampleType As String, _
                            ByVal pReserved As Boolean, _
                            ByVal pAnalysisType As String, _
                            ByVal pSampleTime As String, _
                            ByVal pSampleMemories As String, _
                            ByVal pSampleMclMax As String, _
                            ByVal pDisplayMode As String, _
                            ByVal pXMin As Integer, _
                            ByVal pXMax As Integer, _
                            ByVal pYRef1 As Decimal, _
                            ByVal pYRef2 As Decimal, _
                            ByVal pYRef3 As Decimal, _
                            ByVal pYRef4 As Decimal, _
                            ByVal pYRef5 As Decimal, _
                            ByVal pYP1 As Decimal, _
                            ByVal pYP2 As Decimal, _
                            ByVal pYP3 As Decimal, _
                            ByVal pYP4 As Decimal, _
                            ByVal pYP5 As Decimal, _
                            ByVal pYText1 As String, _
                            ByVal pYText2 As String, _
                            ByVal pYText3 As String, _
                            ByVal pYText4 As String, _
                            ByVal pYColor1 As Color, _
                            ByVal pYColor2 As Color, _
                            ByVal pYColor3 As Color, _
                            ByVal pYColor4 As Color, _
                            ByVal pTemperature As Decimal, _
                            ByVal pNew As Boolean)

        Me.pr_analysisType = pAnalysisType
        ' pbCancel_Click reads this field and passes it through OnCancel, so it must be set here
        ' before the user can cancel.
        Me.pr_new = pNew

        Me.rlMessage.Text = ""

        ' Clear runs before any control is filled, so nothing it resets can overwrite the values
        ' written further down.
        Clear()

        ' The mirror case leaves only the first and fifth reference and P rows editable. The image
        ' appears only when the sample type begins with "claristar", in any letter case, because
        ' the name is lowered before the test.
        If pReserved Then    'Se il setting è ubicato in mirror
            If pSampleType.ToLower.StartsWith("claristar") Then
                Me.pbSampleType.Image = My.Resources.claristar
            Else
                Me.pbSampleType.Image = Nothing
            End If

            Me.rtbSampleMemories.Enabled = False
            Me.rtbSampleTime.Enabled = False
            Me.rtbMCLDuration.Enabled = False
            Me.rtbYRef1.Enabled = True
            Me.rtbYRef2.Enabled = False
            Me.rtbYRef3.Enabled = False
            Me.rtbYRef4.Enabled = False
            Me.rtbYRef5.Enabled = True
            Me.rtbP1.Enabled = True
            Me.rtbP2.Enabled = False
            Me.rtbP3.Enabled = False
            Me.rtbP4.Enabled = False
            Me.rtbP5.Enabled = True
            Me.rtbTesto1.Enabled = False
            Me.rtbTesto2.Enabled = False
            Me.rtbTesto3.Enabled = False
            Me.rtbTesto4.Enabled = False
            Me.rtbTemp.Enabled = False
        Else
            ' Outside the mirror case every input starts enabled; the display-mode block may still
            ' disable some of them.
            Me.pbSampleType.Image = Nothing
            Me.rtbSampleMemories.Enabled = True
            Me.rtbSampleTime.Enabled = True
            Me.rtbMCLDuration.Enabled = True
            Me.rtbYRef1.Enabled = True
            Me.rtbYRef2.Enabled = True
            Me.rtbYRef3.Enabled = True
            Me.rtbYRef4.Enabled = True
            Me.rtbYRef5.Enabled = True
            Me.rtbP1.Enabled = True
            Me.rtbP2.Enabled = True
            Me.rtbP3.Enabled = True
            Me.rtbP4.Enabled = True
            Me.rtbP5.Enabled = True
            Me.rtbTesto1.Enabled = True
            Me.rtbTesto2.Enabled = True
            Me.rtbTesto3.Enabled = True
            Me.rtbTesto4.Enabled = True
            Me.rtbTemp.Enabled = True
        End If

        ' Only a temperature above -20 is shown; -20 itself or lower leaves the field blank.
        If pTemperature > -20 Then
            ' The Decimal is converted with the current culture, so 21.5 may appear as "21,5" on a
            ' machine that uses a comma as decimal separator.
            rtbTemp.Text = pTemperature
        Else
            rtbTemp.Text = ""
        End If

        Me.rlSampleType.Text = pSampleType

        ' These three texts are written even when the checks below hide their boxes, so hidden
        ' boxes still hold the passed values.
        Me.rtbSampleTime.Text = pSampleTime
        Me.rtbSampleMemories.Text = pSampleMemories
        Me.rtbMCLDuration.Text = pSampleMclMax
        ' A string compares greater than "" only when it is non-empty; VB treats Nothing as ""
        ' here, so Nothing also counts as missing. Both memories and time must be present to show
        ' the group. Note that rlDuration belongs to this group, not to the MCL group below.
        If pSampleMemories > "" AndAlso pSampleTime > "" Then
            Me.rlSampleMemories.Visible = True
            Me.rlSampleTime.Visible = True
            Me.rlSec.Visible = True
            Me.rlMemories.Visible = True
            Me.rlDuration.Visible = True
            Me.rtbSampleMemories.Visible = True
            Me.rtbSampleTime.Visible = True
        Else
            Me.rlSampleMemories.Visible = False
            Me.rlSampleTime.Visible = False
            Me.rlSec.Visible = False
            Me.rlMemories.Visible = False
            Me.rlDuration.Visible = False
            Me.rtbSampleMemories.Visible = False
            Me.rtbSampleTime.Visible = False
        End If

        ' The MCL group is shown or hidden on its own, whatever the memories and time values are.
        If pSampleMclMax > "" Then
            Me.rlMCLDuration.Visible = True
            Me.rlRangeMCL.Visible = True
            Me.rtbMCLDuration.Visible = True
        Else
            Me.rlMCLDuration.Visible = False
            Me.rlRangeMCL.Visible = False
            Me.rtbMCLDuration.Visible = False
        End If

        Me.rtbXMin.Text = pXMin
        Me.rtbXMax.Text = pXMax

        ' Reference rows 1 and 5 are filled in every mode; rows 2 to 4 are filled only by the
        ' display-mode cases below.
        Me.rtbYRef1.Text = pYRef1
        Me.rtbYRef5.Text = pYRef5

        ' The mode is stored even if no Case matches. An unmatched mode skips every step below, so
        ' the axis labels, P fields and colour buttons are not touched by this call.
        Me.pr_displayMode = pDisplayMode
        Select Case pDisplayMode
            ' No P values are used in this mode. The P fields are blanked and locked along with
            ' the middle reference rows and all four texts. Rows 1 and 5 keep whatever enabled
            ' state the pReserved block gave them.
            Case "MCO"

                Me.rlXMin.Text = My.Resources.SG_SetParameterMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterMAX

                Me.rtbP1.Text = ""
                Me.rtbP2.Text = ""
                Me.rtbP3.Text = ""
                Me.rtbP4.Text = ""
                Me.rtbP5.Text = ""

                Me.rtbP1.Enabled = False
                Me.rtbP2.Enabled = False
                Me.rtbP3.Enabled = False
                Me.rtbP4.Enabled = False
                Me.rtbP5.Enabled = False

                Me.rtbYRef2.Enabled = False
                Me.rtbYRef3.Enabled = False
                Me.rtbYRef4.Enabled = False

                Me.rtbTesto1.Enabled = False
                Me.rtbTesto2.Enabled = False
                Me.rtbTesto3.Enabled = False
                Me.rtbTesto4.Enabled = False
            ' The middle rows are filled from the top, as far as the texts run. Rows 1 and 5 and
            ' the first two texts are always filled.
            Case "REL"
                Me.rlXMin.Text = My.Resources.SG_SetParameterMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterMAX

                Me.rtbP1.Text = pYP1
                Me.rtbP5.Text = pYP5

                Me.rtbTesto1.Text = pYText1
                Me.rtbTesto2.Text = pYText2

                ' The first empty text decides the cut. For example, with pYText2 "A", pYText3 "B"
                ' and pYText4 "", the third branch fills YRef2, YRef3, P2 and P3, and blanks YRef4
                ' and P4.
                If pYText2 = "" Then
                    Me.rtbP2.Text = ""
                    Me.rtbP3.Text = ""
                    Me.rtbP4.Text = ""
                    Me.rtbYRef2.Text = ""
                    Me.rtbYRef3.Text = ""
                    Me.rtbYRef4.Text = ""
                    Me.rtbTesto3.Text = ""
                    Me.rtbTesto4.Text = ""
                ElseIf pYText3 = "" Then
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = ""
                    Me.rtbYRef4.Text = ""
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = ""
                    Me.rtbP4.Text = ""
                    Me.rtbTesto3.Text = ""
                    Me.rtbTesto4.Text = ""
                ElseIf pYText4 = "" Then
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = pYRef3
                    Me.rtbYRef4.Text = ""
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = pYP3
                    Me.rtbP4.Text = ""
                    Me.rtbTesto3.Text = pYText3
                    Me.rtbTesto4.Text = pYText4
                Else
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = pYRef3
                    Me.rtbYRef4.Text = pYRef4
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = pYP3
                    Me.rtbP4.Text = pYP4
                    Me.rtbTesto3.Text = pYText3
                    Me.rtbTesto4.Text = pYText4
                End If

                ' All four colour buttons take the passed colours with black text, so the colour
                ' shows as the button background. The click handlers below can change it
                ' afterwards.
                Me.rbColor1.BackColor = pYColor1
                Me.rbColor2.BackColor = pYColor2
                Me.rbColor3.BackColor = pYColor3
                Me.rbColor4.BackColor = pYColor4
                Me.rbColor1.ForeColor = Color.Black
                Me.rbColor2.ForeColor = Color.Black
                Me.rbColor3.ForeColor = Color.Black
                Me.rbColor4.ForeColor = Color.Black

            ' This mode is handled exactly like MCO: labels, blanked P fields and locked rows are
            ' the same.
            Case "MCP"
                Me.rlXMin.Text = My.Resources.SG_SetParameterMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterMAX

                Me.rtbP1.Text = ""
                Me.rtbP2.Text = ""
                Me.rtbP3.Text = ""
                Me.rtbP4.Text = ""
                Me.rtbP5.Text = ""

                Me.rtbP1.Enabled = False
                Me.rtbP2.Enabled = False
                Me.rtbP3.Enabled = False
                Me.rtbP4.Enabled = False
                Me.rtbP5.Enabled = False

                Me.rtbYRef2.Enabled = False
                Me.rtbYRef3.Enabled = False
                Me.rtbYRef4.Enabled = False

                Me.rtbTesto1.Enabled = False
                Me.rtbTesto2.Enabled = False
                Me.rtbTesto3.Enabled = False
                Me.rtbTesto4.Enabled = False
            ' This mode is handled exactly like REL, including the cascade that fills rows only as
            ' far as the texts run.
            Case "REP"
                Me.rlXMin.Text = My.Resources.SG_SetParameterMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterMAX

                Me.rtbP1.Text = pYP1
                Me.rtbP5.Text = pYP5

                Me.rtbTesto1.Text = pYText1
                Me.rtbTesto2.Text = pYText2

                If pYText2 = "" Then
                    Me.rtbP2.Text = ""
                    Me.rtbP3.Text = ""
                    Me.rtbP4.Text = ""
                    Me.rtbYRef2.Text = ""
                    Me.rtbYRef3.Text = ""
                    Me.rtbYRef4.Text = ""
                    Me.rtbTesto3.Text = ""
                    Me.rtbTesto4.Text = ""
                ElseIf pYText3 = "" Then
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = ""
                    Me.rtbYRef4.Text = ""
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = ""
                    Me.rtbP4.Text = ""
                    Me.rtbTesto3.Text = ""
                    Me.rtbTesto4.Text = ""
                ElseIf pYText4 = "" Then
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = pYRef3
                    Me.rtbYRef4.Text = ""
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = pYP3
                    Me.rtbP4.Text = ""
                    Me.rtbTesto3.Text = pYText3
                    Me.rtbTesto4.Text = pYText4
                Else
                    Me.rtbYRef2.Text = pYRef2
                    Me.rtbYRef3.Text = pYRef3
                    Me.rtbYRef4.Text = pYRef4
                    Me.rtbP2.Text = pYP2
                    Me.rtbP3.Text = pYP3
                    Me.rtbP4.Text = pYP4
                    Me.rtbTesto3.Text = pYText3
                    Me.rtbTesto4.Text = pYText4
                End If

                Me.rbColor1.BackColor = pYColor1
                Me.rbColor2.BackColor = pYColor2
                Me.rbColor3.BackColor = pYColor3
                Me.rbColor4.BackColor = pYColor4
                Me.rbColor1.ForeColor = Color.Black
                Me.rbColor2.ForeColor = Color.Black
                Me.rbColor3.ForeColor = Color.Black
                Me.rbColor4.ForeColor = Color.Black
            ' The axis labels switch to the C variants. Only reference row 2, two texts and two
            ' colours are used. Rows 3 and 4 and texts 3 and 4 are disabled, but their text is not
            ' written here. YRef2 and texts 1 and 2 keep the enabled state set by the pReserved
            ' block.
            Case "DIF"
                Me.rlXMin.Text = My.Resources.SG_SetParameterCMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterCMAX

                Me.rtbYRef2.Text = pYRef2

                Me.rtbTesto1.Text = pYText1
                Me.rtbTesto2.Text = pYText2

                Me.rbColor1.BackColor = pYColor1
                Me.rbColor2.BackColor = pYColor2
                Me.rbColor1.ForeColor = Color.Black
                Me.rbColor2.ForeColor = Color.Black

                Me.rtbYRef3.Enabled = False
                Me.rtbYRef4.Enabled = False
                Me.rtbTesto3.Enabled = False
                Me.rtbTesto4.Enabled = False

                Me.rtbP1.Text = ""
                Me.rtbP2.Text = ""
                Me.rtbP3.Text = ""
                Me.rtbP4.Text = ""
                Me.rtbP5.Text = ""

                Me.rtbP1.Enabled = False
                Me.rtbP2.Enabled = False
                Me.rtbP3.Enabled = False
                Me.rtbP4.Enabled = False
                Me.rtbP5.Enabled = False
            ' The axis labels match DIF, but only reference rows 1 and 5 stay usable. No texts or
            ' colours are written in this mode, so the colour buttons keep whatever they already
            ' showed.
            Case "SAT"
                Me.rlXMin.Text = My.Resources.SG_SetParameterCMIN
                Me.rlXMax.Text = My.Resources.SG_SetParameterCMAX

                Me.rtbYRef2.Enabled = False
                Me.rtbYRef3.Enabled = False
                Me.rtbYRef4.Enabled = False

                Me.rtbTesto1.Enabled = False
                Me.rtbTesto2.Enabled = False
                Me.rtbTesto3.Enabled = False
                Me.rtbTesto4.Enabled = False

                Me.rtbP1.Text = ""
                Me.rtbP2.Text = ""
                Me.rtbP3.Text = ""
                Me.rtbP4.Text = ""
                Me.rtbP5.Text = ""

                Me.rtbP1.Enabled = False
                Me.rtbP2.Enabled = False
                Me.rtbP3.Enabled = False
                Me.rtbP4.Enabled = False
                Me.rtbP5.Enabled = False
        End Select
    End Sub
#End Region

#Region "Events"
    ''' <summary>
    ''' All four colour buttons share the one dialog cdSet. Only an OK result changes the button
    ''' colour; cancelling the dialog leaves the previous colour in place.
    ''' </summary>
    Private Sub rbColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor1.Click
        If cdSet.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.rbColor1.BackColor = cdSet.Color
        End If
    End Sub

    Private Sub rbColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor2.Click
        If cdSet.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.rbColor2.BackColor = cdSet.Color
        End If
    End Sub

    Private Sub rbColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor3.Click
        If cdSet.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.rbColor3.BackColor = cdSet.Color
        End If
    End Sub

    Private Sub rbColor4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbColor4.Click
        If cdSet.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.rbColor4.BackColor = cdSet.Color
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The tooltips are attached after InitializeComponent, because ttMain, pbCancel and pbAccept
    ''' exist only once that call has built the controls. Their texts come from the resource file.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla progettazione
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ttMain.SetToolTip(pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
        Me.ttMain.SetToolTip(pbAccept, My.Resources.SG_ttMainSetToolTipConfigure)

    End Sub
    ''' <summary>
    ''' OnCancel carries the pNew value from the latest SetParameter call, so a handler can tell
    ''' whether the cancelled setting was a new one.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel(Me.pr_new)
    End Sub
End Class
End Namespace
