' Partial definition of the chart user control that sets up its chart, rearranges its option
' controls on resize, and cycles the chart legend's position. On the first Resize it records two
' layouts of the header controls in pr_resize and pr_resize2: one with rpHeader docked at the
' bottom, one with it docked at the right. Every later Resize applies one of them through
' HeaderDown. After any resize it recomputes the axis step counts from the chart's size and raises
' OnResizeRefresh when they change. The legend button cycles through four positions and a hidden
' state, then redraws the chart.
Imports TeltaVan.Utilities
Imports Telerik.WinControls

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

    ''' <summary>
    ''' Per-analysis slots share CO_MAX_ANALYSIS as their VB upper bound, so each array holds
    ''' CO_MAX_ANALYSIS + 1 entries (indexes 0 to CO_MAX_ANALYSIS) and one index addresses the same
    ''' analysis in all of them.
    ''' </summary>
    Protected pr_analysisId(CO_MAX_ANALYSIS) As Integer
    Protected pr_analysisFilterPoints(CO_MAX_ANALYSIS) As Integer
    Protected pr_sampleCode(CO_MAX_ANALYSIS) As String
    Protected pr_title(CO_MAX_ANALYSIS) As String
    Protected pr_title2(CO_MAX_ANALYSIS) As String
    Protected pr_sampleTypeId(CO_MAX_ANALYSIS) As Integer
    Protected pr_analysisType(CO_MAX_ANALYSIS) As String
    Protected pr_analysisSamples(CO_MAX_ANALYSIS) As DataTable
    ''' <summary>
    ''' Starting step counts of 5 are the baseline that the first Resize compares against, so
    ''' OnResizeRefresh fires then only if the computed counts differ from 5.
    ''' </summary>
    Protected pr_numStepsX As Int16 = 5
    Protected pr_numStepsY As Int16 = 5

    ''' <summary>
    ''' Handler signatures for the control's events; the set handler passes the analysis id with its
    ''' colour and a byte opacity.
    ''' </summary>
    Public Delegate Sub OnAnalysisClearEventHandler(pAnaId As Integer)
    Public Delegate Sub OnAnalysisSetEventHandler(pAnaId As Integer, pColor As System.Drawing.Color, pColorOpacity As Byte)
    Public Delegate Sub OnExtrapolationOffEventHandler()
    Public Delegate Sub OnExtrapolationOnEventHandler()
    Public Delegate Sub OnPercOffEventHandler()
    Public Delegate Sub OnPercOnEventHandler()
    Public Delegate Sub OnResizeRefreshEventHandler()
    Public Delegate Sub OnTypeWarningEventHandler()

    ''' <summary>
    ''' Stays False until the first Resize has recorded both layouts, so that recording happens only
    ''' once.
    ''' </summary>
    Private pr_resizeSet As Boolean = False

#End Region

#Region "Designer"

#End Region

    Public Sub New()
        InitializeComponent()
        ' InitializeComponent must run first because it creates ugGraphic and its chart.
        ugGraphic.EmptyMessage = My.Resources.G_ugGraphicEmptyMessage
        ' Builds a new font from the current title font, keeping its family and size and switching
        ' only the style to bold.
        ugGraphic.rchGraphic.ChartTitle.TextBlock.Appearance.TextProperties.Font = New System.Drawing.Font(ugGraphic.rchGraphic.ChartTitle.TextBlock.Appearance.TextProperties.Font, System.Drawing.FontStyle.Bold)
    End Sub

#Region "Custom Resizing"

    Private Sub ucDAQGrafico_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize

        If pr_resizeSet Then
            ' Chooses which recorded layout to apply, bottom header or right header.
            If Me.HeaderDown Then
                prs_resizeBottom()
            Else
                prs_resizeRight()
            End If
        Else
            ' First layout: the designer positions as they stand, with the name, font size, width,
            ' height, top and left of each control; rpHeader is given no font, a height of 0 and
            ' -1 for top and left.
            pr_resize = New daResize(Me.Width, Me.Height)

            pr_resize.AddControlDefaults(rpHeader.Name, Nothing, rpHeader.Width, 0, -1, -1)

            pr_resize.AddControlDefaults(rddlSampleType.Name, rddlSampleType.Font.Size,
                                         rddlSampleType.Width, rddlSampleType.Height,
                                         rddlSampleType.Top, rddlSampleType.Left)

            pr_resize.AddControlDefaults(btnMoveLegend.Name, btnMoveLegend.Font.Size,
                                         btnMoveLegend.Width, btnMoveLegend.Height,
                                         btnMoveLegend.Top, btnMoveLegend.Left)

            pr_resize.AddControlDefaults(rcbISTC4.Name, rcbISTC4.Font.Size,
                                         rcbISTC4.Width, rcbISTC4.Height,
                                         rcbISTC4.Top, rcbISTC4.Left)

            pr_resize.AddControlDefaults(rcbISTC20.Name, rcbISTC20.Font.Size,
                                         rcbISTC20.Width, rcbISTC20.Height,
                                         rcbISTC20.Top, rcbISTC20.Left)

            pr_resize.AddControlDefaults(rcbForecast.Name, rcbForecast.Font.Size,
                                         rcbForecast.Width, rcbForecast.Height,
                                         rcbForecast.Top, rcbForecast.Left)

            pr_resize.AddControlDefaults(rcbScaleX.Name, rcbScaleX.Font.Size,
                                         rcbScaleX.Width, rcbScaleX.Height,
                                         rcbScaleX.Top, rcbScaleX.Left)

            pr_resize.AddControlDefaults(rcbScaleY.Name, rcbScaleY.Font.Size,
                                         rcbScaleY.Width, rcbScaleY.Height,
                                         rcbScaleY.Top, rcbScaleY.Left)

            pr_resize.AddControlDefaults(rcbPerc.Name, rcbPerc.Font.Size,
                                         rcbPerc.Width, rcbPerc.Height,
                                         rcbPerc.Top, rcbPerc.Left)

            pr_resize.AddControlDefaults(rrbDifferential.Name, rrbDifferential.Font.Size,
                                         rrbDifferential.Width, rrbDifferential.Height,
                                         rrbDifferential.Top, rrbDifferential.Left)

            pr_resize.AddControlDefaults(rrbRelative.Name, rrbRelative.Font.Size,
                                         rrbRelative.Width, rrbRelative.Height,
                                         rrbRelative.Top, rrbRelative.Left)

            pr_resize.AddControlDefaults(rrbSaturation.Name, rrbSaturation.Font.Size,
                                         rrbSaturation.Width, rrbSaturation.Height,
                                         rrbSaturation.Top, rrbSaturation.Left)

            pr_resize.AddControlDefaults(rrbMinicontact.Name, rrbMinicontact.Font.Size,
                                         rrbMinicontact.Width, rrbMinicontact.Height,
                                         rrbMinicontact.Top, rrbMinicontact.Left)

            ' Second layout: the controls are first moved into compact rows, then recorded while
            ' rpHeader is docked at the bottom.
            pr_resize2 = New daResize(Me.Width, Me.Height)

            ' Order matters: rcbScaleX and rddlSampleType copy the designer slots of rrbRelative
            ' and rrbSaturation before those two buttons are moved.
            rcbScaleX.Top = rrbRelative.Top
            rcbScaleX.Left = rrbRelative.Left

            rddlSampleType.Top = rrbSaturation.Top
            rddlSampleType.Left = rrbSaturation.Left
            rddlSampleType.Width = 600

            ' The radio buttons line up on rrbMinicontact's row at 120-pixel steps. For example,
            ' with rrbMinicontact.Left = 10, rrbRelative goes to 130, rrbSaturation to 250 and
            ' rrbDifferential to 370.
            rrbRelative.Top = rrbMinicontact.Top
            rrbRelative.Left = rrbMinicontact.Left + 120
            rrbSaturation.Top = rrbMinicontact.Top
            rrbSaturation.Left = rrbMinicontact.Left + 240
            rrbDifferential.Top = rrbMinicontact.Top
            rrbDifferential.Left = rrbMinicontact.Left + 360

            ' The check boxes share rcbScaleX's row, aligned under the radio buttons. Continuing
            ' the example, rcbScaleY goes to 130, rcbPerc to 250, rcbForecast to 370, rcbISTC20 to
            ' 490 and rcbISTC4 to 550.
            rcbScaleY.Top = rcbScaleX.Top
            rcbScaleY.Left = rrbRelative.Left

            rcbPerc.Top = rcbScaleX.Top
            rcbPerc.Left = rrbSaturation.Left
            rcbForecast.Top = rcbScaleX.Top
            rcbForecast.Left = rrbDifferential.Left
            rcbISTC20.Top = rcbScaleX.Top
            rcbISTC20.Left = rrbDifferential.Left + 120
            rcbISTC4.Top = rcbScaleX.Top
            rcbISTC4.Left = rrbDifferential.Left + 180

            ' With the same numbers, btnMoveLegend sits on the radio row at 480.
            btnMoveLegend.Top = rrbMinicontact.Top
            btnMoveLegend.Left = rrbDifferential.Left + 110

            ' rpHeader is docked at the bottom only while pr_resize2 records its values.
            rpHeader.Dock = DockStyle.Bottom

            pr_resize2.AddControlDefaults(rddlSampleType.Name, rddlSampleType.Font.Size,
                                         rddlSampleType.Width, rddlSampleType.Height,
                                         rddlSampleType.Top, rddlSampleType.Left)

            pr_resize2.AddControlDefaults(btnMoveLegend.Name, btnMoveLegend.Font.Size,
                                         btnMoveLegend.Width, btnMoveLegend.Height,
                                         btnMoveLegend.Top, btnMoveLegend.Left)

            pr_resize2.AddControlDefaults(rcbISTC4.Name, rcbISTC4.Font.Size,
                                         rcbISTC4.Width, rcbISTC4.Height,
                                         rcbISTC4.Top, rcbISTC4.Left)

            pr_resize2.AddControlDefaults(rcbISTC20.Name, rcbISTC20.Font.Size,
                                         rcbISTC20.Width, rcbISTC20.Height,
                                         rcbISTC20.Top, rcbISTC20.Left)

            pr_resize2.AddControlDefaults(rcbForecast.Name, rcbForecast.Font.Size,
                                         rcbForecast.Width, rcbForecast.Height,
                                         rcbForecast.Top, rcbForecast.Left)

            pr_resize2.AddControlDefaults(rcbScaleX.Name, rcbScaleX.Font.Size,
                                         rcbScaleX.Width, rcbScaleX.Height,
                                         rcbScaleX.Top, rcbScaleX.Left)

            pr_resize2.AddControlDefaults(rcbScaleY.Name, rcbScaleY.Font.Size,
                                         rcbScaleY.Width, rcbScaleY.Height,
                                         rcbScaleY.Top, rcbScaleY.Left)

            pr_resize2.AddControlDefaults(rcbPerc.Name, rcbPerc.Font.Size,
                                         rcbPerc.Width, rcbPerc.Height,
                                         rcbPerc.Top, rcbPerc.Left)

            pr_resize2.AddControlDefaults(rrbDifferential.Name, rrbDifferential.Font.Size,
                                         rrbDifferential.Width, rrbDifferential.Height,
                                         rrbDifferential.Top, rrbDifferential.Left)

            pr_resize2.AddControlDefaults(rrbRelative.Name, rrbRelative.Font.Size,
                                         rrbRelative.Width, rrbRelative.Height,
                                         rrbRelative.Top, rrbRelative.Left)

            pr_resize2.AddControlDefaults(rrbSaturation.Name, rrbSaturation.Font.Size,
                                         rrbSaturation.Width, rrbSaturation.Height,
                                         rrbSaturation.Top, rrbSaturation.Left)

            pr_resize2.AddControlDefaults(rrbMinicontact.Name, rrbMinicontact.Font.Size,
                                         rrbMinicontact.Width, rrbMinicontact.Height,
                                         rrbMinicontact.Top, rrbMinicontact.Left)

            ' The first pass always ends with the header docked at the right and the right layout
            ' applied, whatever HeaderDown holds.
            rpHeader.Dock = DockStyle.Right

            prs_resizeRight()

            pr_resizeSet = True
        End If

        ' Keeps the previous counts so a refresh is raised only when the chart size actually
        ' changes the number of axis steps, not on every pixel of resizing.
        Dim currNumStepsX As Int16 = pr_numStepsX
        Dim currNumStepsY As Int16 = pr_numStepsY
        ' The counts are derived from ugGraphic's width and height after the layout above has been
        ' applied.
        pr_numStepsX = daDAQGraphics.getNumStepsX(ugGraphic.Width)
        pr_numStepsY = daDAQGraphics.getNumStepsY(ugGraphic.Height)
        If (currNumStepsX <> pr_numStepsX) OrElse (currNumStepsY <> pr_numStepsY) Then
            RaiseEvent OnResizeRefresh()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each click moves a visible legend one step through the cycle Left, TopLeft, Top, Right. From
    ''' Right it goes back to Left and is hidden. A hidden legend is shown again at the position it
    ''' already has. Any other position matches no branch and stays as it is.
    ''' </summary>
    Private Sub btnMoveLegend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveLegend.Click
        If Me.ugGraphic.rchGraphic.Legend.Visible Then
            If CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Left Then
                CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.TopLeft
            ElseIf CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.TopLeft Then
                CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Top
            ElseIf CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Top Then
                CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Right
            ElseIf CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Right Then
                CType(Me.ugGraphic.rchGraphic.Legend, Telerik.Charting.ExtendedLabel).Appearance.Position.AlignedPosition = Telerik.Charting.Styles.AlignedPositions.Left
                ' Hiding happens together with the reset to Left, so the next click shows the
                ' legend again at Left.
                Me.ugGraphic.rchGraphic.Legend.Visible = False
            End If
        Else
            Me.ugGraphic.rchGraphic.Legend.Visible = True
        End If

        ' Runs after every branch, so the chart is redrawn even when the position did not change.
        Me.prs_refreshGraphics()
    End Sub

End Class
