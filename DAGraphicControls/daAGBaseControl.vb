' Provides a base user control for the option widgets of an analysis graphic. These are two ISTC
' check boxes that act as a pair, forecast and X/Y auto-scale check boxes, a sample-type combo box
' and six graph-mode radio buttons, along with the stability limits and labels for the chosen
' sample type. Property setters change their widgets with pr_changinglayout raised, so the widget
' handlers stay quiet, and then raise the matching On...Change event themselves; the handlers turn
' user clicks into events or property calls. Setting AnalysisType decides which widgets are
' visible and may force a new GraphicMode. Changes to the analysis type, the sample-type list, the
' selection or the parameter table run prs_refreshLimits, which resets the defaults and overlays
' the matching parameter rows. Resizing goes through a daResize helper that records each widget's
' geometry on the first call and scales from it afterwards.
Imports System.ComponentModel
''' <summary>
''' The widgets used below (cbISTC4, rbCalcium and the rest) are fields of this class that the code
''' here reads and writes but does not create, so they must exist before any property setter or the
''' resize routine runs.
''' </summary>
Public Class daAGBaseControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Re-entrancy flag that is true while code is changing widgets, so every CheckedChanged and
    ''' SelectedValueChanged handler returns at once instead of raising a second event or calling
    ''' back into a setter; it is Protected, so derived controls can test it as well.
    ''' </summary>
    Protected pr_changinglayout As Boolean

    ''' <summary>
    ''' Loads the built-in limits and labels so the read-only limit properties return usable values
    ''' before any sample-type data has been supplied.
    ''' </summary>
    Public Sub New()
        Me.prs_setDefaultLimits()
    End Sub

#Region "resize"
    ''' <summary>
    ''' False until the first resize call has registered all twelve widgets with pr_resize.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Helper created on the first resize call from the sender's size at that moment, together with
    ''' every widget's font size, width, height, top and left keyed by its Name.
    ''' </summary>
    Private pr_resize As TeltaVan.Utilities.daResize
    ''' <summary>
    ''' Called with the container as pSender. The first call only records baselines and moves
    ''' nothing. Every later call asks pr_resize for each widget's new top, left, font size, height
    ''' and width from pSender's current Width and Height. To take part in scaling, a widget must be
    ''' registered in the else branch and handled in the first branch, both keyed by its Name.
    ''' </summary>
    Protected Sub daAGBaseControl_Resize(ByRef pSender As UserControl)
        ' Later calls: for each widget the position is set first, then the font, then height and
        ' width; each Get call also receives the widget's current value alongside the container
        ' dimension.
        If (pr_resizeSet) Then
            Me.cbISTC4.Top = pr_resize.GetTop(Me.cbISTC4.Name, pSender.Height, Me.cbISTC4.Top)
            Me.cbISTC4.Left = pr_resize.GetLeft(Me.cbISTC4.Name, pSender.Width, Me.cbISTC4.Left)
            pr_resize.SetFontSize(Me.cbISTC4, pr_resize.GetFontSize(Me.cbISTC4.Name, pSender.Width, pSender.Height, Me.cbISTC4.Font.SizeInPoints))
            Me.cbISTC4.Height = pr_resize.GetHeight(Me.cbISTC4.Name, pSender.Height, Me.cbISTC4.Height)
            Me.cbISTC4.Width = pr_resize.GetWidth(Me.cbISTC4.Name, pSender.Width, Me.cbISTC4.Width)

            Me.cbISTC20.Top = pr_resize.GetTop(Me.cbISTC20.Name, pSender.Height, Me.cbISTC20.Top)
            Me.cbISTC20.Left = pr_resize.GetLeft(Me.cbISTC20.Name, pSender.Width, Me.cbISTC20.Left)
            pr_resize.SetFontSize(Me.cbISTC20, pr_resize.GetFontSize(Me.cbISTC20.Name, pSender.Width, pSender.Height, Me.cbISTC20.Font.SizeInPoints))
            Me.cbISTC20.Height = pr_resize.GetHeight(Me.cbISTC20.Name, pSender.Height, Me.cbISTC20.Height)
            Me.cbISTC20.Width = pr_resize.GetWidth(Me.cbISTC20.Name, pSender.Width, Me.cbISTC20.Width)

            Me.cbForecast.Top = pr_resize.GetTop(Me.cbForecast.Name, pSender.Height, Me.cbForecast.Top)
            Me.cbForecast.Left = pr_resize.GetLeft(Me.cbForecast.Name, pSender.Width, Me.cbForecast.Left)
            pr_resize.SetFontSize(Me.cbForecast, pr_resize.GetFontSize(Me.cbForecast.Name, pSender.Width, pSender.Height, Me.cbForecast.Font.SizeInPoints))
            Me.cbForecast.Height = pr_resize.GetHeight(Me.cbForecast.Name, pSender.Height, Me.cbForecast.Height)
            Me.cbForecast.Width = pr_resize.GetWidth(Me.cbForecast.Name, pSender.Width, Me.cbForecast.Width)

            Me.cbAutoScaleX.Top = pr_resize.GetTop(Me.cbAutoScaleX.Name, pSender.Height, Me.cbAutoScaleX.Top)
            Me.cbAutoScaleX.Left = pr_resize.GetLeft(Me.cbAutoScaleX.Name, pSender.Width, Me.cbAutoScaleX.Left)
            pr_resize.SetFontSize(Me.cbAutoScaleX, pr_resize.GetFontSize(Me.cbAutoScaleX.Name, pSender.Width, pSender.Height, Me.cbAutoScaleX.Font.SizeInPoints))
            Me.cbAutoScaleX.Height = pr_resize.GetHeight(Me.cbAutoScaleX.Name, pSender.Height, Me.cbAutoScaleX.Height)
            Me.cbAutoScaleX.Width = pr_resize.GetWidth(Me.cbAutoScaleX.Name, pSender.Width, Me.cbAutoScaleX.Width)


            Me.cbAutoScaleY.Top = pr_resize.GetTop(Me.cbAutoScaleY.Name, pSender.Height, Me.cbAutoScaleY.Top)
            Me.cbAutoScaleY.Left = pr_resize.GetLeft(Me.cbAutoScaleY.Name, pSender.Width, Me.cbAutoScaleY.Left)
            pr_resize.SetFontSize(Me.cbAutoScaleY, pr_resize.GetFontSize(Me.cbAutoScaleY.Name, pSender.Width, pSender.Height, Me.cbAutoScaleY.Font.SizeInPoints))
            Me.cbAutoScaleY.Height = pr_resize.GetHeight(Me.cbAutoScaleY.Name, pSender.Height, Me.cbAutoScaleY.Height)
            Me.cbAutoScaleY.Width = pr_resize.GetWidth(Me.cbAutoScaleY.Name, pSender.Width, Me.cbAutoScaleY.Width)


            Me.cbSampleTypes.Top = pr_resize.GetTop(Me.cbSampleTypes.Name, pSender.Height, Me.cbSampleTypes.Top)
            Me.cbSampleTypes.Left = pr_resize.GetLeft(Me.cbSampleTypes.Name, pSender.Width, Me.cbSampleTypes.Left)
            pr_resize.SetFontSize(Me.cbSampleTypes, pr_resize.GetFontSize(Me.cbSampleTypes.Name, pSender.Width, pSender.Height, Me.cbSampleTypes.Font.SizeInPoints))
            Me.cbSampleTypes.Height = pr_resize.GetHeight(Me.cbSampleTypes.Name, pSender.Height, Me.cbSampleTypes.Height)
            Me.cbSampleTypes.Width = pr_resize.GetWidth(Me.cbSampleTypes.Name, pSender.Width, Me.cbSampleTypes.Width)

            Me.rbDifferential.Top = pr_resize.GetTop(Me.rbDifferential.Name, pSender.Height, Me.rbDifferential.Top)
            Me.rbDifferential.Left = pr_resize.GetLeft(Me.rbDifferential.Name, pSender.Width, Me.rbDifferential.Left)
            pr_resize.SetFontSize(Me.rbDifferential, pr_resize.GetFontSize(Me.rbDifferential.Name, pSender.Width, pSender.Height, Me.rbDifferential.Font.SizeInPoints))
            Me.rbDifferential.Height = pr_resize.GetHeight(Me.rbDifferential.Name, pSender.Height, Me.rbDifferential.Height)
            Me.rbDifferential.Width = pr_resize.GetWidth(Me.rbDifferential.Name, pSender.Width, Me.rbDifferential.Width)

            Me.rbSaturation.Top = pr_resize.GetTop(Me.rbSaturation.Name, pSender.Height, Me.rbSaturation.Top)
            Me.rbSaturation.Left = pr_resize.GetLeft(Me.rbSaturation.Name, pSender.Width, Me.rbSaturation.Left)
            pr_resize.SetFontSize(Me.rbSaturation, pr_resize.GetFontSize(Me.rbSaturation.Name, pSender.Width, pSender.Height, Me.rbSaturation.Font.SizeInPoints))
            Me.rbSaturation.Height = pr_resize.GetHeight(Me.rbSaturation.Name, pSender.Height, Me.rbSaturation.Height)
            Me.rbSaturation.Width = pr_resize.GetWidth(Me.rbSaturation.Name, pSender.Width, Me.rbSaturation.Width)

            Me.rbCalcium.Top = pr_resize.GetTop(Me.rbCalcium.Name, pSender.Height, Me.rbCalcium.Top)
            Me.rbCalcium.Left = pr_resize.GetLeft(Me.rbCalcium.Name, pSender.Width, Me.rbCalcium.Left)
            pr_resize.SetFontSize(Me.rbCalcium, pr_resize.GetFontSize(Me.rbCalcium.Name, pSender.Width, pSender.Height, Me.rbCalcium.Font.SizeInPoints))
            Me.rbCalcium.Height = pr_resize.GetHeight(Me.rbCalcium.Name, pSender.Height, Me.rbCalcium.Height)
            Me.rbCalcium.Width = pr_resize.GetWidth(Me.rbCalcium.Name, pSender.Width, Me.rbCalcium.Width)

            Me.rbPercentageRelative.Top = pr_resize.GetTop(Me.rbPercentageRelative.Name, pSender.Height, Me.rbPercentageRelative.Top)
            Me.rbPercentageRelative.Left = pr_resize.GetLeft(Me.rbPercentageRelative.Name, pSender.Width, Me.rbPercentageRelative.Left)
            pr_resize.SetFontSize(Me.rbPercentageRelative, pr_resize.GetFontSize(Me.rbPercentageRelative.Name, pSender.Width, pSender.Height, Me.rbPercentageRelative.Font.SizeInPoints))
            Me.rbPercentageRelative.Height = pr_resize.GetHeight(Me.rbPercentageRelative.Name, pSender.Height, Me.rbPercentageRelative.Height)
            Me.rbPercentageRelative.Width = pr_resize.GetWidth(Me.rbPercentageRelative.Name, pSender.Width, Me.rbPercentageRelative.Width)

            Me.rbRelative.Top = pr_resize.GetTop(Me.rbRelative.Name, pSender.Height, Me.rbRelative.Top)
            Me.rbRelative.Left = pr_resize.GetLeft(Me.rbRelative.Name, pSender.Width, Me.rbRelative.Left)
            pr_resize.SetFontSize(Me.rbRelative, pr_resize.GetFontSize(Me.rbRelative.Name, pSender.Width, pSender.Height, Me.rbRelative.Font.SizeInPoints))
            Me.rbRelative.Height = pr_resize.GetHeight(Me.rbRelative.Name, pSender.Height, Me.rbRelative.Height)
            Me.rbRelative.Width = pr_resize.GetWidth(Me.rbRelative.Name, pSender.Width, Me.rbRelative.Width)

            Me.rbAbsolute.Top = pr_resize.GetTop(Me.rbAbsolute.Name, pSender.Height, Me.rbAbsolute.Top)
            Me.rbAbsolute.Left = pr_resize.GetLeft(Me.rbAbsolute.Name, pSender.Width, Me.rbAbsolute.Left)
            pr_resize.SetFontSize(Me.rbAbsolute, pr_resize.GetFontSize(Me.rbAbsolute.Name, pSender.Width, pSender.Height, Me.rbAbsolute.Font.SizeInPoints))
            Me.rbAbsolute.Height = pr_resize.GetHeight(Me.rbAbsolute.Name, pSender.Height, Me.rbAbsolute.Height)
            Me.rbAbsolute.Width = pr_resize.GetWidth(Me.rbAbsolute.Name, pSender.Width, Me.rbAbsolute.Width)


        Else
            ' First call: the container size passed here is the one the helper holds alongside the
            ' recorded widget defaults.
            pr_resize = New TeltaVan.Utilities.daResize(pSender.Width, pSender.Height)
            Call pr_resize.AddControlDefaults(Me.cbSampleTypes.Name, Me.cbSampleTypes.Font.Size, Me.cbSampleTypes.Width, Me.cbSampleTypes.Height, Me.cbSampleTypes.Top, Me.cbSampleTypes.Left)
            Call pr_resize.AddControlDefaults(Me.cbISTC4.Name, Me.cbISTC4.Font.Size, Me.cbISTC4.Width, Me.cbISTC4.Height, Me.cbISTC4.Top, Me.cbISTC4.Left)
            Call pr_resize.AddControlDefaults(Me.cbISTC20.Name, Me.cbISTC20.Font.Size, Me.cbISTC20.Width, Me.cbISTC20.Height, Me.cbISTC20.Top, Me.cbISTC20.Left)
            Call pr_resize.AddControlDefaults(Me.cbForecast.Name, Me.cbForecast.Font.Size, Me.cbForecast.Width, Me.cbForecast.Height, Me.cbForecast.Top, Me.cbForecast.Left)
            Call pr_resize.AddControlDefaults(Me.cbAutoScaleX.Name, Me.cbAutoScaleX.Font.Size, Me.cbAutoScaleX.Width, Me.cbAutoScaleX.Height, Me.cbAutoScaleX.Top, Me.cbAutoScaleX.Left)
            Call pr_resize.AddControlDefaults(Me.cbAutoScaleY.Name, Me.cbAutoScaleY.Font.Size, Me.cbAutoScaleY.Width, Me.cbAutoScaleY.Height, Me.cbAutoScaleY.Top, Me.cbAutoScaleY.Left)

            Call pr_resize.AddControlDefaults(Me.rbDifferential.Name, Me.rbDifferential.Font.Size, Me.rbDifferential.Width, Me.rbDifferential.Height, Me.rbDifferential.Top, Me.rbDifferential.Left)
            Call pr_resize.AddControlDefaults(Me.rbPercentageRelative.Name, Me.rbPercentageRelative.Font.Size, Me.rbPercentageRelative.Width, Me.rbPercentageRelative.Height, Me.rbPercentageRelative.Top, Me.rbPercentageRelative.Left)
            Call pr_resize.AddControlDefaults(Me.rbCalcium.Name, Me.rbCalcium.Font.Size, Me.rbCalcium.Width, Me.rbCalcium.Height, Me.rbCalcium.Top, Me.rbCalcium.Left)
            Call pr_resize.AddControlDefaults(Me.rbRelative.Name, Me.rbRelative.Font.Size, Me.rbRelative.Width, Me.rbRelative.Height, Me.rbRelative.Top, Me.rbRelative.Left)
            Call pr_resize.AddControlDefaults(Me.rbSaturation.Name, Me.rbSaturation.Font.Size, Me.rbSaturation.Width, Me.rbSaturation.Height, Me.rbSaturation.Top, Me.rbSaturation.Left)
            Call pr_resize.AddControlDefaults(Me.rbAbsolute.Name, Me.rbAbsolute.Font.Size, Me.rbAbsolute.Width, Me.rbAbsolute.Height, Me.rbAbsolute.Top, Me.rbAbsolute.Left)

            ' Set only after all twelve widgets are registered, so the scaling branch runs only
            ' once every name it looks up has defaults.
            pr_resizeSet = True
        End If
    End Sub
#End Region

#Region "properties"
    ''' <summary>
    ''' Carries the new ISTC4 state; it is also raised when the ISTC pair becomes visible again,
    ''' with cbISTC4's current state.
    ''' </summary>
    Public Event OnISTCChange(ByVal pISTC4 As Boolean)
    ''' <summary>
    ''' cbISTC4 and cbISTC20 act as a pair with exactly one checked after any set: True checks
    ''' cbISTC4 and clears cbISTC20, and False does the reverse. The getter reports False while
    ''' cbISTC4 does not exist.
    ''' </summary>
    Public Property ISTC4() As Boolean
        Get
            If (Me.cbISTC4 Is Nothing) Then Return False
            Return Me.cbISTC4.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Compared before either box is touched, so assigning the current value again swaps
            ' nothing visible and raises no event.
            Dim wChanged As Boolean = (value <> Me.cbISTC4.Checked)
            ' Raised around both assignments so the two CheckedChanged handlers below do not
            ' re-enter this setter while the pair is being swapped.
            Me.pr_changinglayout = True
            If (value) Then
                Me.cbISTC20.Checked = False
                Me.cbISTC4.Checked = True
            Else
                Me.cbISTC20.Checked = True
                Me.cbISTC4.Checked = False
            End If
            Me.pr_changinglayout = False
            If (wChanged) Then
                RaiseEvent OnISTCChange(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shows or hides both ISTC boxes together; the reported visibility follows cbISTC4.
    ''' </summary>
    Public Property ISTCVisible() As Boolean
        Get
            If (Me.cbISTC4 Is Nothing) Then Return False
            Return Me.cbISTC4.Visible
        End Get
        Set(ByVal value As Boolean)
            Dim wChanged As Boolean = (value <> Me.cbISTC4.Visible)
            Me.pr_changinglayout = True
            If (value) Then
                Me.cbISTC20.Visible = True
                Me.cbISTC4.Visible = True
            Else
                Me.cbISTC20.Visible = False
                Me.cbISTC4.Visible = False
            End If
            Me.pr_changinglayout = False
            ' Only a change from hidden to visible raises OnISTCChange, passing the checked state
            ' kept while hidden, so listeners pick the ISTC option back up; hiding the pair is
            ' silent.
            If (wChanged AndAlso Me.cbISTC4.Visible) Then
                RaiseEvent OnISTCChange(Me.cbISTC4.Checked)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User changes to cbISTC20 go through ISTC4 with the opposite value, so cbISTC4 becomes its
    ''' complement. Example: the user checks cbISTC20 while cbISTC4 is checked; ISTC4 = False still
    ''' sees cbISTC4 as True, so it clears cbISTC4 and raises OnISTCChange(False).
    ''' </summary>
    Private Sub cbISTC20_CheckedChanged(sender As Object, e As EventArgs) Handles cbISTC20.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        Me.ISTC4 = Not cbISTC20.Checked
    End Sub
    ''' <summary>
    ''' User changes to cbISTC4 go through the ISTC4 setter so that cbISTC20 is set to the opposite
    ''' state.
    ''' </summary>
    Private Sub cbISTC4_CheckedChanged(sender As Object, e As EventArgs) Handles cbISTC4.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        Me.ISTC4 = cbISTC4.Checked
    End Sub

    ''' <summary>
    ''' Raised by the AutoScaleX setter when the value changes, and by the check box handler on each
    ''' user toggle.
    ''' </summary>
    Public Event OnAutoScaleXChange(ByVal pValue As Boolean)
    Public Property AutoScaleX() As Boolean
        Get
            If (Me.cbAutoScaleX Is Nothing) Then Return False
            Return Me.cbAutoScaleX.Checked
        End Get
        Set(ByVal value As Boolean)
            Dim wChanged As Boolean = (value <> Me.cbAutoScaleX.Checked)
            Me.pr_changinglayout = True
            Me.cbAutoScaleX.Checked = value
            Me.pr_changinglayout = False
            If (wChanged) Then
                RaiseEvent OnAutoScaleXChange(value)
            End If
        End Set
    End Property
    Public Event OnAutoScaleYChange(ByVal pValue As Boolean)
    Public Property AutoScaleY() As Boolean
        Get
            If (Me.cbAutoScaleY Is Nothing) Then Return False
            Return Me.cbAutoScaleY.Checked
        End Get
        Set(ByVal value As Boolean)
            Dim wChanged As Boolean = (value <> Me.cbAutoScaleY.Checked)
            Me.pr_changinglayout = True
            Me.cbAutoScaleY.Checked = value
            Me.pr_changinglayout = False
            If (wChanged) Then
                RaiseEvent OnAutoScaleYChange(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User toggles are reported directly with the box's new state; setter-driven changes are
    ''' skipped here because the setter raises the event itself, so each change produces one event.
    ''' </summary>
    Private Sub cbAutoScaleX_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoScaleX.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        RaiseEvent OnAutoScaleXChange(cbAutoScaleX.Checked)
    End Sub

    Private Sub cbAutoScaleY_CheckedChanged(sender As Object, e As EventArgs) Handles cbAutoScaleY.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        RaiseEvent OnAutoScaleYChange(cbAutoScaleY.Checked)
    End Sub
    ''' <summary>
    ''' Carries the selected graph type, whether it comes from the GraphicMode setter or from the
    ''' user picking a radio button.
    ''' </summary>
    Public Event OnGraphicModeChange(ByVal pGraphicMode As daAnalysisGraphic.GraphicType)
    ''' <summary>
    ''' Maps the six radio buttons to GraphicType values; rbAbsolute stands for
    ''' GraphicType.Minicontact.
    ''' </summary>
    Public Property GraphicMode() As daAnalysisGraphic.GraphicType
        Get
            ' Buttons are tested in a fixed order and the first checked one wins; when none is
            ' checked or the buttons do not exist, the result falls back to Relative.
            If (Me.rbAbsolute IsNot Nothing AndAlso Me.rbAbsolute.Checked) Then Return daAnalysisGraphic.GraphicType.Minicontact
            If (Me.rbRelative IsNot Nothing AndAlso Me.rbRelative.Checked) Then Return daAnalysisGraphic.GraphicType.Relative
            If (Me.rbPercentageRelative IsNot Nothing AndAlso Me.rbPercentageRelative.Checked) Then Return daAnalysisGraphic.GraphicType.PercentageRelative
            If (Me.rbSaturation IsNot Nothing AndAlso Me.rbSaturation.Checked) Then Return daAnalysisGraphic.GraphicType.Saturation
            If (Me.rbDifferential IsNot Nothing AndAlso Me.rbDifferential.Checked) Then Return daAnalysisGraphic.GraphicType.Differential
            If (Me.rbCalcium IsNot Nothing AndAlso Me.rbCalcium.Checked) Then Return daAnalysisGraphic.GraphicType.Calcium

            Return daAnalysisGraphic.GraphicType.Relative
        End Get
        Set(ByVal value As daAnalysisGraphic.GraphicType)
            ' Computed through the getter before any button changes, so a request equal to the
            ' reported mode raises no event. Example: no button is checked and Relative is
            ' requested; the getter already reports Relative, so rbRelative is checked silently.
            Dim wChanged As Boolean = (value <> Me.GraphicMode)
            Me.pr_changinglayout = True
            ' Only the six listed types map to a button; any other value leaves every radio button
            ' unchanged.
            Select Case value
                Case daAnalysisGraphic.GraphicType.Calcium
                    Me.rbCalcium.Checked = True
                Case daAnalysisGraphic.GraphicType.Differential
                    Me.rbDifferential.Checked = True
                Case daAnalysisGraphic.GraphicType.Minicontact
                    Me.rbAbsolute.Checked = True
                Case daAnalysisGraphic.GraphicType.PercentageRelative
                    Me.rbPercentageRelative.Checked = True
                Case daAnalysisGraphic.GraphicType.Relative
                    Me.rbRelative.Checked = True
                Case daAnalysisGraphic.GraphicType.Saturation
                    Me.rbSaturation.Checked = True
            End Select
            Me.pr_changinglayout = False
            If (wChanged) Then
                RaiseEvent OnGraphicModeChange(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raised at the end of every accepted AnalysisType change, after visibility, GraphicMode and
    ''' the limits have been updated.
    ''' </summary>
    Public Event OnAnalysisTypeChange(ByVal pAnalysisType As daAnalysisGraphic.AnalysisType)
    ''' <summary>
    ''' Starts as None, so the first real assignment takes the branch that sets radio-button
    ''' visibility in every case.
    ''' </summary>
    Dim pr_analysisType As daAnalysisGraphic.AnalysisType = daAnalysisGraphic.AnalysisType.None
    ''' <summary>
    ''' Configures the widgets for an analysis: which radio buttons and ISTC boxes are visible and
    ''' which graph modes are allowed. OnISTCChange and OnGraphicModeChange may be raised from
    ''' inside the Select. After that the limits are refreshed, and OnAnalysisTypeChange is raised
    ''' last.
    ''' </summary>
    Public Property AnalysisType() As daAnalysisGraphic.AnalysisType
        Get
            Return pr_analysisType
        End Get
        Set(ByVal value As daAnalysisGraphic.AnalysisType)
            ' Assigning the current type does nothing and raises no event.
            If (pr_analysisType = value) Then Return


            Select Case value
                ' Calcium shows only rbCalcium, hides the ISTC pair and forces the Calcium graph,
                ' which raises OnGraphicModeChange when the mode was different.
                Case daAnalysisGraphic.AnalysisType.Calcium
                    If (pr_analysisType <> value) Then
                        Me.rbAbsolute.Visible = False
                        Me.rbRelative.Visible = False
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = False
                        Me.rbCalcium.Visible = True
                        Me.ISTCVisible = False
                        Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium
                    End If
                ' FastSaturation, ISTC, MCOForecast, Minicontact and DIT form one group with the
                ' same buttons (Absolute, Relative, PercentageRelative); they differ only in
                ' whether the ISTC pair is visible, which each case sets unconditionally.
                Case daAnalysisGraphic.AnalysisType.FastSaturation
                    Me.ISTCVisible = False
                    ' Buttons are reset only when arriving from outside the group, for example
                    ' from None, Calcium or Saturation; moving between group members leaves the
                    ' buttons and the mode as they are.
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.FastSaturation _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.MCOForecast _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.DIT _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.Minicontact _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.ISTC) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        ' A mode whose button has just been hidden is moved to PercentageRelative.
                        ' Example: going from Saturation with Differential selected to DIT hides
                        ' rbDifferential, so GraphicMode becomes PercentageRelative and
                        ' OnGraphicModeChange(PercentageRelative) fires before
                        ' OnAnalysisTypeChange(DIT).
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Differential OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
                        End If
                    End If
                Case daAnalysisGraphic.AnalysisType.ISTC
                    ' The only group member that shows the ISTC pair; showing it after it was
                    ' hidden raises OnISTCChange with the kept ISTC4 state.
                    Me.ISTCVisible = True
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.FastSaturation _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.MCOForecast _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.DIT _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.Minicontact _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.ISTC) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Differential OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
                        End If
                    End If
                Case daAnalysisGraphic.AnalysisType.MCOForecast
                    Me.ISTCVisible = False
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.FastSaturation _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.MCOForecast _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.DIT _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.Minicontact _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.ISTC) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Differential OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
                        End If
                    End If
                Case daAnalysisGraphic.AnalysisType.Minicontact
                    Me.ISTCVisible = False
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.FastSaturation _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.MCOForecast _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.DIT _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.Minicontact _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.ISTC) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Differential OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
                        End If
                    End If
                Case daAnalysisGraphic.AnalysisType.DIT
                    Me.ISTCVisible = False
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.FastSaturation _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.MCOForecast _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.DIT _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.Minicontact _
                    AndAlso pr_analysisType <> daAnalysisGraphic.AnalysisType.ISTC) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = False
                        Me.rbSaturation.Visible = False
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Differential OrElse _
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.PercentageRelative
                        End If
                    End If
                ' Saturation shows all five non-Calcium buttons, so only a Calcium mode has to
                ' move, and it goes to Saturation rather than PercentageRelative.
                Case daAnalysisGraphic.AnalysisType.Saturation
                    Me.ISTCVisible = False
                    If (pr_analysisType <> daAnalysisGraphic.AnalysisType.Saturation) Then
                        Me.rbAbsolute.Visible = True
                        Me.rbRelative.Visible = True
                        Me.rbDifferential.Visible = True
                        Me.rbSaturation.Visible = True
                        Me.rbPercentageRelative.Visible = True
                        Me.rbCalcium.Visible = False
                        If (Me.GraphicMode = daAnalysisGraphic.GraphicType.Calcium) Then
                            Me.GraphicMode = daAnalysisGraphic.GraphicType.Saturation
                        End If
                    End If
            End Select
            ' Stored after the Select because every branch compares against the previous type, and
            ' before prs_refreshLimits because that method reads AnalysisType to choose its lookup
            ' key. Types with no case, such as None, are stored without touching the widgets.
            pr_analysisType = value
            Me.prs_refreshLimits()
            RaiseEvent OnAnalysisTypeChange(pr_analysisType)
        End Set
    End Property
    ''' <summary>
    ''' RadioButton raises CheckedChanged both on the button being cleared and on the one being
    ''' selected; the Checked = False guard limits each user selection to one OnGraphicModeChange,
    ''' from the newly selected button.
    ''' </summary>
    Private Sub rbAbsolute_CheckedChanged(sender As Object, e As EventArgs) Handles rbAbsolute.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbAbsolute.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.Minicontact)
    End Sub
    ''' <summary>
    ''' Same pattern as rbAbsolute; each handler reports the GraphicType that its button stands for.
    ''' </summary>
    Private Sub rbCalcium_CheckedChanged(sender As Object, e As EventArgs) Handles rbCalcium.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbCalcium.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.Calcium)
    End Sub

    Private Sub rbDifferential_CheckedChanged(sender As Object, e As EventArgs) Handles rbDifferential.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbDifferential.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.Differential)
    End Sub

    Private Sub rbPercentageRelative_CheckedChanged(sender As Object, e As EventArgs) Handles rbPercentageRelative.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbPercentageRelative.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.PercentageRelative)
    End Sub

    Private Sub rbRelative_CheckedChanged(sender As Object, e As EventArgs) Handles rbRelative.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbRelative.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.Relative)
    End Sub

    Private Sub rbSaturation_CheckedChanged(sender As Object, e As EventArgs) Handles rbSaturation.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        If (rbSaturation.Checked = False) Then Return
        RaiseEvent OnGraphicModeChange(daAnalysisGraphic.GraphicType.Saturation)
    End Sub

    Public Event OnForecastChange(ByVal pValue As Boolean)
    ''' <summary>
    ''' Reads False whenever the forecast box is hidden, even if it is still checked, so a hidden
    ''' forecast option does not count as on.
    ''' </summary>
    Public Property Forecast() As Boolean
        Get
            If (Me.cbForecast Is Nothing OrElse Me.cbForecast.Visible = False) Then Return False

            Return Me.cbForecast.Checked
        End Get
        Set(ByVal value As Boolean)
            Dim wChanged As Boolean = (value <> Me.cbForecast.Checked)
            Me.pr_changinglayout = True
            Me.cbForecast.Checked = value
            Me.pr_changinglayout = False
            If (wChanged) Then
                RaiseEvent OnForecastChange(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' User toggles are reported straight away; setter changes are skipped here because the setter
    ''' raises the event itself.
    ''' </summary>
    Private Sub cbForecast_CheckedChanged(sender As Object, e As EventArgs) Handles cbForecast.CheckedChanged
        If (Me.pr_changinglayout) Then Return
        RaiseEvent OnForecastChange(cbForecast.Checked)
    End Sub
    ''' <summary>
    ''' Shows or hides the forecast box; becoming visible raises OnForecastChange with the box's
    ''' kept checked state, because Forecast then stops returning False and returns that state.
    ''' </summary>
    Public Property ForecastVisible() As Boolean
        Get
            If (Me.cbForecast Is Nothing) Then Return False
            Return Me.cbForecast.Visible
        End Get
        Set(ByVal value As Boolean)
            Dim wChanged As Boolean = (value <> Me.cbForecast.Visible)
            Me.pr_changinglayout = True
            Me.cbForecast.Visible = value
            Me.pr_changinglayout = False
            If (wChanged AndAlso Me.cbForecast.Visible) Then
                RaiseEvent OnForecastChange(Me.cbForecast.Checked)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Raised after the sample-type list is replaced or another sample type is selected, each time
    ''' after the limits are refreshed.
    ''' </summary>
    Public Event OnSampleTypeChange()
    ''' <summary>
    ''' Table bound to cbSampleTypes; it must have a typId column for the value and a Code column
    ''' for the displayed text.
    ''' </summary>
    Dim pr_sampletypes As DataTable = Nothing
    ''' <summary>
    ''' Rebinds the combo box to a new table. This is done with pr_changinglayout raised because
    ''' assigning DataSource and SelectedValue can fire SelectedValueChanged, and the handler would
    ''' refresh and raise an event at each step; the refresh and the event happen once, at the end.
    ''' </summary>
    Public Property SampleTypes() As DataTable
        Get
            Return pr_sampletypes
        End Get
        Set(ByVal value As DataTable)
            ' A previous selection exists, so its typId is kept and reassigned after rebinding, so
            ' that replacing the list tries to keep the chosen sample type.
            If (Me.cbSampleTypes.SelectedValue IsNot Nothing) Then
                Dim wOldVal As Object = Me.cbSampleTypes.SelectedValue
                Me.pr_changinglayout = True
                pr_sampletypes = value
                Me.cbSampleTypes.DataSource = value
                Me.cbSampleTypes.ValueMember = "typId"
                Me.cbSampleTypes.DisplayMember = "Code"
                Me.cbSampleTypes.SelectedValue = wOldVal
                Me.pr_changinglayout = False
            Else
                Me.pr_changinglayout = True
                pr_sampletypes = value
                Me.cbSampleTypes.DataSource = value
                Me.cbSampleTypes.ValueMember = "typId"
                Me.cbSampleTypes.DisplayMember = "Code"
                Me.pr_changinglayout = False
            End If
            ' Runs even when value is Nothing; the refresh then keeps the built-in defaults.
            Me.prs_refreshLimits()
            RaiseEvent OnSampleTypeChange()
        End Set
    End Property
    ''' <summary>
    ''' The selected sample type's typId, or 0 when nothing is selected or the combo box does not
    ''' exist.
    ''' </summary>
    Public Property SampleTypeID() As Integer
        Get
            If (Me.cbSampleTypes IsNot Nothing AndAlso Me.cbSampleTypes.SelectedValue IsNot Nothing) Then
                Return CType(Me.cbSampleTypes.SelectedValue, Integer)
            End If
            Return 0
        End Get
        Set(ByVal value As Integer)
            If (Me.cbSampleTypes IsNot Nothing) Then
                ' Without a bound list there is nothing to select, so the request is dropped
                ' silently.
                If (Me.cbSampleTypes.DataSource Is Nothing) Then Return
                ' Reselecting the current id is a no-op, so no refresh and no event follow.
                If (Me.cbSampleTypes.SelectedValue IsNot Nothing AndAlso CInt(Me.cbSampleTypes.SelectedValue) = value) Then Return
                ' Assigned with pr_changinglayout false, so SelectedValueChanged runs the handler
                ' below, which refreshes the limits and raises OnSampleTypeChange.
                Me.cbSampleTypes.SelectedValue = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Covers user selections and SampleTypeID assignments alike; the rebinding in SampleTypes is
    ''' filtered out by the flag.
    ''' </summary>
    Private Sub cbSampleTypes_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbSampleTypes.SelectedValueChanged
        If (Me.pr_changinglayout) Then Return
        Me.prs_refreshLimits()
        RaiseEvent OnSampleTypeChange()
    End Sub
    ''' <summary>
    ''' Parameter rows read by prs_refreshLimits; Rows.Find with a three-value key needs this
    ''' table's primary key to be (sample type id, section code, analysis code) in that order.
    ''' </summary>
    Dim pr_sampletypeParameters As DataTable = Nothing
    Public Property SampleTypeParameters() As DataTable
        Get
            Return pr_sampletypeParameters
        End Get
        Set(value As DataTable)
            ' Replacing the parameters refreshes the limits but raises no event, so a listener
            ' that draws with the limits has to read them again itself.
            pr_sampletypeParameters = value
            Me.prs_refreshLimits()
        End Set
    End Property
    ''' <summary>
    ''' Relative-graph limits loaded from REL rows; the defaults -30 low, -60 high and -70 critical
    ''' give Low &gt; High &gt; Critical, and prs_refreshLimits restores that order after loading.
    ''' </summary>
    Dim pr_YRELLowLimit As Decimal
    Dim pr_YRELHighLimit As Decimal
    Dim pr_YRELCriticalLimit As Decimal
    ''' <summary>
    ''' Percentage-relative limits loaded from REP rows, with defaults -2, -3 and -4 in the same
    ''' descending order.
    ''' </summary>
    Dim pr_YPRELLowLimit As Decimal
    Dim pr_YPRELHighLimit As Decimal
    Dim pr_YPRELCriticalLimit As Decimal
    ''' <summary>
    ''' Stability band labels, which both REL and REP rows can overwrite.
    ''' </summary>
    Dim pr_verystable As String
    Dim pr_stable As String
    Dim pr_risk As String
    Dim pr_notStable As String
    ''' <summary>
    ''' Labels for the two zones of the differential graph, loaded from DIF rows.
    ''' </summary>
    Dim pr_YDIFDissolution As String
    Dim pr_YDIFPrecipitation As String

    ''' <summary>
    ''' Restores the built-in limits and Italian labels; the constructor and every refresh call it
    ''' first, so nothing from the previous sample type survives a lookup that finds no row.
    ''' </summary>
    Private Sub prs_setDefaultLimits()
        Me.pr_YRELLowLimit = -30
        Me.pr_YRELHighLimit = -60
        Me.pr_YRELCriticalLimit = -70
        Me.pr_YPRELLowLimit = -2
        Me.pr_YPRELHighLimit = -3
        Me.pr_YPRELCriticalLimit = -4

        Me.pr_verystable = "Molto Stabile"
        Me.pr_stable = "Stabile"
        Me.pr_risk = "A Rischio"
        Me.pr_notStable = "Non stabile"
        Me.pr_YDIFDissolution = "Zona di dissoluzione"
        Me.pr_YDIFPrecipitation = "Zona di precipitazione"

    End Sub
    Private Sub prs_refreshLimits()
        ' Lookup key: slot 0 is the selected typId, slot 1 the section code (REP, REL or DIF) and
        ' slot 2 the analysis code; only slot 1 changes between the three lookups.
        Dim wKey(2) As Object
        Me.prs_setDefaultLimits()
        ' Any missing input, whether either table or the selection, leaves the defaults in place.
        If (Me.pr_sampletypes Is Nothing) Then Exit Sub
        If (Me.pr_sampletypeParameters Is Nothing) Then Exit Sub
        If (Me.cbSampleTypes.SelectedValue Is Nothing) Then Exit Sub

        wKey(0) = CInt(Me.cbSampleTypes.SelectedValue)
        wKey(1) = "REP"
        ' A Calcium analysis keeps the defaults; None and any other unlisted type fall to Case
        ' Else and read the MCO rows, like Minicontact.
        Select Case AnalysisType
            Case daAnalysisGraphic.AnalysisType.Calcium
                Exit Sub
            Case daAnalysisGraphic.AnalysisType.FastSaturation
                wKey(2) = "FST"
            Case daAnalysisGraphic.AnalysisType.ISTC
                wKey(2) = "IST"
            Case daAnalysisGraphic.AnalysisType.DIT
                wKey(2) = "DIT"
            Case daAnalysisGraphic.AnalysisType.MCOForecast
                wKey(2) = "MCL"
            Case daAnalysisGraphic.AnalysisType.Minicontact
                wKey(2) = "MCO"
            Case daAnalysisGraphic.AnalysisType.Saturation
                wKey(2) = "SAT"
            Case Else
                wKey(2) = "MCO"
        End Select

        Dim wRows As DataRow
        ' Rows.Find returns Nothing when no row matches, which keeps the current values, and
        ' throws if the table has no primary key.
        wRows = Me.pr_sampletypeParameters.Rows.Find(wKey)
        ' REP row: Text1 to Text4 are the labels from not stable to very stable, and measure2 to
        ' measure4 are the critical, high and low percentage limits; DBNull columns keep their
        ' default.
        If (wRows IsNot Nothing) Then
            If (Not IsDBNull(wRows("Text1"))) Then pr_notStable = CType(wRows("Text1"), String)
            If (Not IsDBNull(wRows("Text2"))) Then pr_risk = CType(wRows("Text2"), String)
            If (Not IsDBNull(wRows("Text3"))) Then pr_stable = CType(wRows("Text3"), String)
            If (Not IsDBNull(wRows("Text4"))) Then pr_verystable = CType(wRows("Text4"), String)
            If (Not IsDBNull(wRows("measure2"))) Then pr_YPRELCriticalLimit = CType(wRows("measure2"), Decimal)
            If (Not IsDBNull(wRows("measure3"))) Then pr_YPRELHighLimit = CType(wRows("measure3"), Decimal)
            If (Not IsDBNull(wRows("measure4"))) Then pr_YPRELLowLimit = CType(wRows("measure4"), Decimal)
            ' Forces Critical < High < Low with a gap of at least 1. Example: measure2 = -4 and
            ' measure3 = -5 give High = -3, and if measure4 was -3 then Low becomes -2; values
            ' already in order are kept.
            If (pr_YPRELHighLimit <= pr_YPRELCriticalLimit) Then pr_YPRELHighLimit = pr_YPRELCriticalLimit + 1
            If (pr_YPRELLowLimit <= pr_YPRELHighLimit) Then pr_YPRELLowLimit = pr_YPRELHighLimit + 1
        End If
        ' The REL row is read after REP, so when both exist its labels replace the ones just taken
        ' from REP; its measures feed the relative limits.
        wKey(1) = "REL"
        wRows = Me.pr_sampletypeParameters.Rows.Find(wKey)
        If (wRows IsNot Nothing) Then
            If (Not IsDBNull(wRows("Text1"))) Then pr_notStable = CType(wRows("Text1"), String)
            If (Not IsDBNull(wRows("Text2"))) Then pr_risk = CType(wRows("Text2"), String)
            If (Not IsDBNull(wRows("Text3"))) Then pr_stable = CType(wRows("Text3"), String)
            If (Not IsDBNull(wRows("Text4"))) Then pr_verystable = CType(wRows("Text4"), String)
            If (Not IsDBNull(wRows("measure2"))) Then pr_YRELCriticalLimit = CType(wRows("measure2"), Decimal)
            If (Not IsDBNull(wRows("measure3"))) Then pr_YRELHighLimit = CType(wRows("measure3"), Decimal)
            If (Not IsDBNull(wRows("measure4"))) Then pr_YRELLowLimit = CType(wRows("measure4"), Decimal)

            ' The same ordering repair as for the percentage limits, applied to the relative ones.
            If (pr_YRELHighLimit <= pr_YRELCriticalLimit) Then pr_YRELHighLimit = pr_YRELCriticalLimit + 1
            If (pr_YRELLowLimit <= pr_YRELHighLimit) Then pr_YRELLowLimit = pr_YRELHighLimit + 1
        End If
        ' DIF row: only labels are read, with Text1 as the precipitation zone and Text2 as the
        ' dissolution zone.
        wKey(1) = "DIF"
        wRows = Me.pr_sampletypeParameters.Rows.Find(wKey)
        If (wRows IsNot Nothing) Then
            If (Not IsDBNull(wRows("Text1"))) Then pr_YDIFPrecipitation = CType(wRows("Text1"), String)
            If (Not IsDBNull(wRows("Text2"))) Then pr_YDIFDissolution = CType(wRows("Text2"), String)
        End If

    End Sub
    ''' <summary>
    ''' gets the low limit for minicontact and relational analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativeLowLimit() As Decimal
        Get

            ' Always greater than RelativeHighLimit: the defaults satisfy this, and the clamp
            ' restores it after a REL row is loaded.
            Return Me.pr_YRELLowLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the high limit for minicontact and relational analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativeHighLimit() As Decimal
        Get

            Return Me.pr_YRELHighLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the critical limit for minicontact and relational analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativeCriticalLimit() As Decimal
        Get

            ' The refresh clamps do not move this value; it is either measure2 of the REL row or
            ' the default -70.
            Return Me.pr_YRELCriticalLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the low limit for minicontact and relational percentage analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativePercentageLowLimit() As Decimal
        Get

            ' Greater than RelativePercentageHighLimit after every refresh, because of the clamp
            ' applied to the REP row.
            Return Me.pr_YPRELLowLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the high limit for minicontact and relational percentage analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativePercentageHighLimit() As Decimal
        Get
            Return Me.pr_YPRELHighLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the critical limit for minicontact and relational percentage analysis
    ''' </summary>
    ''' <value>decimal</value>
    ''' <returns>decimal</returns>
    Public ReadOnly Property RelativePercentageCriticalLimit() As Decimal
        Get
            Return Me.pr_YPRELCriticalLimit
        End Get
    End Property
    ''' <summary>
    ''' gets the very stable text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property VeryStableText() As String
        Get

            ' Text4 of the REL row if present, otherwise of the REP row, otherwise the default.
            Return Me.pr_verystable
        End Get
    End Property
    ''' <summary>
    ''' gets the stable text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property StableText() As String
        Get
            Return Me.pr_stable
        End Get
    End Property
    ''' <summary>
    ''' gets the 'risk' text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property RiskText() As String
        Get
            Return Me.pr_risk
        End Get
    End Property
    ''' <summary>
    ''' gets the 'not stable' text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property NotStableText() As String
        Get
            ' Text1 of the REL row if present, otherwise of the REP row, otherwise the default.
            Return Me.pr_notStable
        End Get
    End Property
    ''' <summary>
    ''' gets the 'dissolution' text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property DissolutionText() As String
        Get
            ' Text2 of the DIF row when one is found, otherwise the default.
            Return Me.pr_YDIFDissolution
        End Get
    End Property
    ''' <summary>
    ''' gets the 'precipitation' text
    ''' </summary>
    ''' <value>string</value>
    ''' <returns>string</returns>
    Public ReadOnly Property PrecipitationText() As String
        Get
            ' Text1 of the DIF row when one is found, otherwise the default.
            Return Me.pr_YDIFPrecipitation
        End Get
    End Property

#End Region
End Class
