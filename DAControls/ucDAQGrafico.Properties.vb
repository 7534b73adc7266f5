' Exposes the chart control's options as properties that read and write its Telerik controls and
' the embedded ugGraphic chart, and drives axis scaling and sample-type selection. Display modes
' are four radio buttons mapped to the codes "MCO", "REL", "SAT" and "DIF", and only REL may keep
' the percentage box checked. prs_scaleXY takes each axis range from either the automatic fields
' or the manual fields, pushes both into ugGraphic and then redraws. Sample-type changes store the
' id in pr_typId and call GraphicRefresh, and rebinding the sample-type list keeps the current
' selection while pr_noTypeRefresh is raised.
Imports System.ComponentModel
Imports System.Drawing
Imports Telerik.WinControls.UI
Imports System.Windows.Forms

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

    Public WithEvents ugGraphic As DA.Controls.ucGraphicXY

    ''' <summary>
    ''' The getter reads only rcbISTC20, while the setter shows or hides both ISTC checkboxes
    ''' together.
    ''' </summary>
    Public Property ISTCDisplay() As Boolean
        Get
            ISTCDisplay = Me.rcbISTC20.Visible
        End Get
        Set(value As Boolean)
            Me.rcbISTC20.Visible = value
            Me.rcbISTC4.Visible = value
        End Set
    End Property

    Public Property DisplayForecast() As Boolean
        Get
            DisplayForecast = Me.rcbForecast.Checked
        End Get
        Set(value As Boolean)
            Me.rcbForecast.Checked = value
        End Set
    End Property

    Public Property HeaderVisible() As Boolean
        Get
            Return Me.rpHeader.Visible
        End Get
        Set(value As Boolean)
            Me.rpHeader.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Only Bottom counts as down. The setter switches only between Right and Bottom, so any other
    ''' dock style is left unchanged and no resize runs.
    ''' </summary>
    Public Property HeaderDown() As Boolean
        Get
            Return (Me.rpHeader.Dock = DockStyle.Bottom)
        End Get
        Set(value As Boolean)
            If value Then
                If Me.rpHeader.Dock = DockStyle.Right Then
                    Me.rpHeader.Dock = DockStyle.Bottom
                    ' The layout helper is called only when the dock actually changes, so repeated
                    ' sets with the same value do no work.
                    prs_resizeBottom()
                End If
            Else
                If Me.rpHeader.Dock = DockStyle.Bottom Then
                    Me.rpHeader.Dock = DockStyle.Right
                    prs_resizeRight()
                End If
            End If
        End Set
    End Property

    Public Property TitleEnabled() As Boolean
        Get
            TitleEnabled = Me.ugGraphic.rchGraphic.ChartTitle.Appearance.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.ugGraphic.rchGraphic.ChartTitle.Appearance.Visible = value
        End Set
    End Property

    Public Property LegendEnabled() As Boolean
        Get
            LegendEnabled = Me.ugGraphic.rchGraphic.Legend.Appearance.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.ugGraphic.rchGraphic.Legend.Appearance.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' The margin units pass straight through to the chart's plot area; the other three margin
    ''' properties follow the same pattern.
    ''' </summary>
    Public Property PlotAreaTop() As Telerik.Charting.Styles.Unit
        Get
            PlotAreaTop = Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Top = value
        End Set
    End Property

    Public Property PlotAreaBottom() As Telerik.Charting.Styles.Unit
        Get
            PlotAreaBottom = Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Bottom = value
        End Set
    End Property

    Public Property PlotAreaLeft() As Telerik.Charting.Styles.Unit
        Get
            PlotAreaLeft = Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Left = value
        End Set
    End Property

    Public Property PlotAreaRight() As Telerik.Charting.Styles.Unit
        Get
            PlotAreaRight = Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right
        End Get
        Set(ByVal value As Telerik.Charting.Styles.Unit)
            Me.ugGraphic.rchGraphic.PlotArea.Appearance.Dimensions.Margins.Right = value
        End Set
    End Property

    ''' <summary>
    ''' These read-only flags mirror the checkboxes that prs_scaleXY consults to choose between
    ''' automatic and manual ranges.
    ''' </summary>
    Public ReadOnly Property AutomaticScaleX() As Boolean
        Get
            AutomaticScaleX = Me.rcbScaleX.Checked
        End Get
    End Property

    Public ReadOnly Property AutomaticScaleY() As Boolean
        Get
            AutomaticScaleY = Me.rcbScaleY.Checked
        End Get
    End Property

    ''' <summary>
    ''' Each set saves the value to the application settings immediately. GraphicType writes rcbPerc
    ''' directly and bypasses this persistence.
    ''' </summary>
    Public Property PercentageMode() As Boolean
        Get
            PercentageMode = Me.rcbPerc.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.rcbPerc.Checked = value
            My.Settings.percentuale = (value)
            My.Settings.Save()
        End Set
    End Property

    ''' <summary>
    ''' A new list is built on each read from the first pr_numAnalysis slots, skipping ids that are
    ''' zero or negative. For example, slots {5, 0, 7} with a count of 3 give {5, 7}.
    ''' </summary>
    Public ReadOnly Property AnalysisIds() As ArrayList
        Get
            Dim _ids As New ArrayList
            For i = 0 To pr_numAnalysis - 1
                If pr_analysisId(i) > 0 Then
                    _ids.Add(pr_analysisId(i))
                End If
            Next
            Return _ids
        End Get
    End Property

    Public ReadOnly Property AnalysisTypeDisplay() As String
        Get
            AnalysisTypeDisplay = Me.pr_analysisTypeDisplay
        End Get
    End Property

    Public ReadOnly Property SampleTypeId() As Integer
        Get
            Return Me.pr_typId
        End Get
    End Property

    Public Property SampleTypeParametersDT() As DataTable
        Get
            Return Me.pr_sampleTypesParametersDT
        End Get
        Set(ByVal value As DataTable)
            Me.pr_sampleTypesParametersDT = value
        End Set
    End Property

    Public Property SampleTypeDT() As DataTable
        Get
            Return Me.pr_sampleTypesDT
        End Get
        Set(ByVal value As DataTable)
            ' When an item is selected, its value is remembered and put back after the data source
            ' is replaced, with pr_noTypeRefresh held True for the whole rebinding.
            If Me.rddlSampleType.SelectedValue IsNot Nothing Then
                Dim sel_item = Me.rddlSampleType.SelectedValue
                pr_noTypeRefresh = True
                Me.pr_sampleTypesDT = value
                Me.rddlSampleType.DataSource = value
                Me.rddlSampleType.SelectedValue = sel_item
                pr_noTypeRefresh = False
            Else
                Me.pr_sampleTypesDT = value
                Me.rddlSampleType.DataSource = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The buttons are tested in a fixed order. If none is checked, Relative is checked as a side
    ''' effect, so a valid code is always returned.
    ''' </summary>
    Protected Function prf_displayMode() As String
        If Me.rrbMinicontact.IsChecked Then Return "MCO"
        If Me.rrbRelative.IsChecked Then Return "REL"
        If Me.rrbSaturation.IsChecked Then Return "SAT"
        If Me.rrbDifferential.IsChecked Then Return "DIF"
        Me.rrbRelative.IsChecked = True
        Return "REL"
    End Function

    ''' <summary>
    ''' The setter acts only when the target button is not already checked. It then clears the
    ''' percentage box for MCO, SAT and DIF, or restores pr_perc for REL. Unknown codes are ignored.
    ''' </summary>
    Public Property GraphicType() As String
        Get
            Return prf_displayMode()
        End Get
        Set(ByVal value As String)
            Select Case value
                Case "MCO"
                    If Not rrbMinicontact.IsChecked Then
                        Me.rrbMinicontact.IsChecked = True
                        Me.rcbPerc.Checked = False
                    End If
                Case "REL"
                    If Not rrbRelative.IsChecked Then
                        Me.rrbRelative.IsChecked = True
                        Me.rcbPerc.Checked = pr_perc
                    End If
                Case "SAT"
                    If Not rrbSaturation.IsChecked Then
                        Me.rrbSaturation.IsChecked = True
                        Me.rcbPerc.Checked = False
                    End If
                Case "DIF"
                    If Not rrbDifferential.IsChecked Then
                        Me.rrbDifferential.IsChecked = True
                        Me.rcbPerc.Checked = False
                    End If
            End Select

        End Set
    End Property

    ''' <summary>
    ''' pDirect forces the automatic X range even when rcbScaleX is unchecked. The Y axis always
    ''' follows rcbScaleY on its own.
    ''' </summary>
    Private Sub prs_scaleXY(ByVal pDirect As Boolean)

        ' Scaling is skipped unless both axis titles are non-empty. A title that is Nothing
        ' compares equal to "" and also skips.
        If pr_textX > "" AndAlso pr_textY > "" Then

            If rcbScaleX.Checked OrElse pDirect Then
                ' An empty or inverted range is widened in the field itself to min+1, so the step
                ' is always positive. For example, min 3, max 3 and 4 steps give max 4 and a step
                ' of 0.25.
                If pr_minX >= pr_maxX Then pr_maxX = pr_minX + 1
                ugGraphic.ChangeXScale(pr_minX, pr_maxX, (pr_maxX - pr_minX) / pr_numStepsX, pr_textX)
                If rcbScaleY.Checked Then
                    If pr_minY >= pr_maxY Then pr_maxY = pr_minY + 1
                    ugGraphic.ChangeYScale(pr_minY, pr_maxY, (pr_maxY - pr_minY) / pr_numStepsY, pr_textY)
                Else
                    If pr_manualStartY >= pr_manualEndY Then pr_manualEndY = pr_manualStartY + 1
                    ugGraphic.ChangeYScale(pr_manualStartY, pr_manualEndY, (pr_manualEndY - pr_manualStartY) / pr_numStepsY, pr_textY)
                End If
            Else
                ' Manual X bounds get the same widening and are stored back, so the adjusted end
                ' value persists for later calls.
                If pr_manualStartX >= pr_manualEndX Then pr_manualEndX = pr_manualStartX + 1
                ugGraphic.ChangeXScale(pr_manualStartX, pr_manualEndX, (pr_manualEndX - pr_manualStartX) / pr_numStepsX, pr_textX)
                If rcbScaleY.Checked Then
                    If pr_minY >= pr_maxY Then pr_maxY = pr_minY + 1
                    ugGraphic.ChangeYScale(pr_minY, pr_maxY, (pr_maxY - pr_minY) / pr_numStepsY, pr_textY)
                Else
                    If pr_manualStartY >= pr_manualEndY Then pr_manualEndY = pr_manualStartY + 1
                    ugGraphic.ChangeYScale(pr_manualStartY, pr_manualEndY, (pr_manualEndY - pr_manualStartY) / pr_numStepsY, pr_textY)
                End If
            End If

            ' The chart is redrawn only once, after both scales have been set.
            ugGraphic.UpdateGraphic(True)
        End If

    End Sub

#Region "Sample Type Selection"

    ''' <summary>
    ''' A refresh happens only when the id changes. The dropdown selection is not touched here,
    ''' unlike in SetSampleType.
    ''' </summary>
    Public Sub SelectSampleType(ByVal pTypeId As Integer)
        If pTypeId <> pr_typId Then
            pr_typId = pTypeId
            GraphicRefresh()
        End If
    End Sub

    ''' <summary>
    ''' The dropdown items are scanned for a matching value. With no match nothing changes. With a
    ''' match the item is selected, the id and analysis type are stored, and the chart refreshes
    ''' even if the id is unchanged.
    ''' </summary>
    Public Sub SetSampleType(ByVal pId As Integer, ByVal pAnalysisType As String)
        For i As Integer = 0 To rddlSampleType.Items.Count - 1 Step 1
            Dim item As RadListDataItem = rddlSampleType.Items(i)
            If item.Value = pId Then
                rddlSampleType.SelectedIndex = i
                pr_typId = pId
                pr_analysisTypeDisplay = pAnalysisType
                GraphicRefresh()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' The warning is raised at most once while pr_warning stays True. It fires when either the id
    ''' or the analysis type differs from the current selection.
    ''' </summary>
    Private Sub CheckSampleType(ByVal pId As Integer, ByVal pAnalysisType As String)
        If Not pr_warning Then
            If pId <> pr_typId Or pAnalysisType <> pr_analysisTypeDisplay Then
                pr_warning = True
                RaiseEvent OnTypeWarning()
            End If
        End If
    End Sub

#End Region


#Region "routines"

    ''' <summary>
    ''' This returns the same code as the GraphicType getter, including checking Relative when no
    ''' mode button is checked.
    ''' </summary>
    Public Function DisplayMode() As String
        DisplayMode = prf_displayMode()
    End Function

#End Region

End Class
