' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.UI): the plain controls.
' Own code written from the callers in the parts; each control derives from its Windows Forms twin so that
' it shows and works; ThemeName and RootElement only hold the values the designers give them.
Imports Telerik.WinControls
Imports Telerik.WinControls.Enumerations

Namespace Telerik.WinControls.UI

    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
        ' Mono's Form drops WM_CLOSE (Close) while the form is disabled; on .NET the form closes.
        Protected Overrides Sub WndProc(ByRef m As Message)
            Dim lDisabledClose As Boolean = m.Msg = &H10 AndAlso Not Enabled
            If lDisabledClose Then Enabled = True
            MyBase.WndProc(m)
            If lDisabledClose AndAlso Not IsDisposed Then Enabled = False
        End Sub
        ' Mono's Form raises Load while it makes its window, before it records the window's thread, so until Show
        ' returns its InvokeRequired is False on every thread and its Invoke runs the call at once on the thread that
        ' asks. The form the code was written for answers from its window's thread as soon as the window exists, so a
        ' thread started in Load that updates the form through Invoke waits for the form's own thread.
        Private pr_windowThread As Threading.Thread

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            pr_windowThread = Threading.Thread.CurrentThread
            MyBase.OnHandleCreated(e)
        End Sub

        Public Shadows ReadOnly Property InvokeRequired As Boolean
            Get
                If pr_windowThread Is Nothing OrElse Not IsHandleCreated Then Return MyBase.InvokeRequired
                Return pr_windowThread IsNot Threading.Thread.CurrentThread
            End Get
        End Property

        Public Shadows Function Invoke(pMethod As [Delegate]) As Object
            If Not InvokeRequired Then Return MyBase.Invoke(pMethod)
            Return EndInvoke(BeginInvoke(pMethod))
        End Function

        Public Shadows Function Invoke(pMethod As [Delegate], ParamArray pArgs As Object()) As Object
            If Not InvokeRequired Then Return MyBase.Invoke(pMethod, pArgs)
            Return EndInvoke(BeginInvoke(pMethod, pArgs))
        End Function
    End Class

    Public Class RadLabel
        Inherits Label
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Sub New()
            AutoSize = True
        End Sub
        Public Property BorderVisible As Boolean
            Get
                Return BorderStyle <> BorderStyle.None
            End Get
            Set(value As Boolean)
                BorderStyle = If(value, BorderStyle.FixedSingle, BorderStyle.None)
            End Set
        End Property
        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property
        Public Property TextWrap As Boolean = True
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Private pr_displayStyle As DisplayStyle = DisplayStyle.ImageAndText
        Private pr_text As String = ""

        ''' <summary>DisplayStyle Image shows the image alone: the text is kept but not drawn.</summary>
        Public Property DisplayStyle As DisplayStyle
            Get
                Return pr_displayStyle
            End Get
            Set(value As DisplayStyle)
                pr_displayStyle = value
                MyBase.Text = If(value = DisplayStyle.Image, "", pr_text)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return pr_text
            End Get
            Set(value As String)
                pr_text = If(value, "")
                MyBase.Text = If(pr_displayStyle = DisplayStyle.Image, "", pr_text)
            End Set
        End Property
        Public Property ImageAlignment As ContentAlignment
            Get
                Return ImageAlign
            End Get
            Set(value As ContentAlignment)
                ImageAlign = value
            End Set
        End Property
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A text box that asks TextChanging before a change stays (Cancel puts the old text back).</summary>
    Public Class RadTextBox
        Inherits TextBox
        Implements ISupportInitialize
        Private pr_lastText As String = ""
        Private pr_reverting As Boolean
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Event TextChanging As TextChangingEventHandler
        ''' <summary>
        ''' TextChanging is raised here only once the box already holds the new text, so a handler
        ''' that reads Text sees the new value; Telerik's RadTextBox raises it before the text
        ''' changes.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If pr_reverting Then Return
            Dim w_args As New TextChangingEventArgs(pr_lastText, MyBase.Text)
            RaiseEvent TextChanging(Me, w_args)
            If w_args.Cancel Then
                pr_reverting = True
                Dim w_pos As Integer = Math.Max(0, SelectionStart - (w_args.NewValue.Length - pr_lastText.Length))
                MyBase.Text = pr_lastText
                SelectionStart = Math.Min(w_pos, pr_lastText.Length)
                pr_reverting = False
                Return
            End If
            pr_lastText = MyBase.Text
            MyBase.OnTextChanged(e)
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class StateChangedEventArgs
        Inherits EventArgs
        Public Sub New(pToggleState As ToggleState)
            ToggleState = pToggleState
        End Sub
        Public ReadOnly Property ToggleState As ToggleState
    End Class

    Public Delegate Sub StateChangedEventHandler(sender As Object, args As StateChangedEventArgs)

    Public Class RadCheckBox
        Inherits CheckBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Event ToggleStateChanged As StateChangedEventHandler
        Public Property CheckAlignment As ContentAlignment
            Get
                Return CheckAlign
            End Get
            Set(value As ContentAlignment)
                CheckAlign = value
            End Set
        End Property
        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property ToggleState As ToggleState
            Get
                Return CType(CheckState, ToggleState)
            End Get
            Set(value As ToggleState)
                CheckState = CType(value, CheckState)
            End Set
        End Property
        ' Mono's Checked setter calls only OnCheckedChanged, its CheckState setter (a click) both: either one
        ' raises ToggleStateChanged, once for each new state.
        Private pr_lastState As ToggleState
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            prs_RaiseToggleStateChanged()
        End Sub
        Protected Overrides Sub OnCheckStateChanged(e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            prs_RaiseToggleStateChanged()
        End Sub
        Private Sub prs_RaiseToggleStateChanged()
            If ToggleState = pr_lastState Then Return
            pr_lastState = ToggleState
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadRadioButton
        Inherits RadioButton
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Event ToggleStateChanged As StateChangedEventHandler
        Public Property IsChecked As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Public Property ToggleState As ToggleState
            Get
                Return If(Checked, ToggleState.On, ToggleState.Off)
            End Get
            Set(value As ToggleState)
                Checked = (value = ToggleState.On)
            End Set
        End Property
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ToggleStateChanged(Me, New StateChangedEventArgs(ToggleState))
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadPanel
        Inherits Panel
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadGroupBox
        Inherits GroupBox
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Property HeaderMargin As Padding
        Public Property EnableTheming As Boolean = True
        Public Property HeaderImageIndex As Integer = -1
        Public Property HeaderImageKey As String = ""
        Public Property FooterImageIndex As Integer = -1
        Public Property FooterImageKey As String = ""
        Public Property HeaderText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadDateTimePicker
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadTimePicker
        Inherits DateTimePicker
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Sub New()
            Format = DateTimePickerFormat.Time
            ShowUpDown = True
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A progress bar that paints its fill in the indicator's colour and shows its Text over it.</summary>
    Public Class RadProgressBar
        Inherits ProgressBar
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public ReadOnly Property ProgressBarElement As RadProgressBarElement

        Public Sub New()
            ProgressBarElement = New RadProgressBarElement(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub

        Public Property ShowProgressIndicators As Boolean

        Public Property Value1 As Integer
            Get
                Return Value
            End Get
            Set(value As Integer)
                Me.Value = Math.Max(Minimum, Math.Min(Maximum, value))
                Invalidate()
            End Set
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property

        Public Function GetChildAt(pIndex As Integer) As RadElement
            Return ProgressBarElement
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim w_rect As Rectangle = ClientRectangle
            e.Graphics.Clear(BackColor)
            Dim w_span As Integer = Maximum - Minimum
            If w_span > 0 Then
                Dim w_fill As New Rectangle(w_rect.X, w_rect.Y, CInt(w_rect.Width * (Value - Minimum) / w_span), w_rect.Height)
                Dim w_color As Color = ProgressBarElement.IndicatorElement1.BackColor
                If w_color = Control.DefaultBackColor Then w_color = SystemColors.Highlight
                Using w_brush As New SolidBrush(w_color)
                    e.Graphics.FillRectangle(w_brush, w_fill)
                End Using
            End If
            ControlPaint.DrawBorder(e.Graphics, w_rect, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            If Text <> "" Then
                TextRenderer.DrawText(e.Graphics, Text, Font, w_rect, ProgressBarElement.TextElement.ForeColor,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The bar's element: its indicator and text elements hold the colours the bar paints with.</summary>
    Public Class RadProgressBarElement
        Inherits RadItem
        Private ReadOnly pr_bar As RadProgressBar

        Friend Sub New(pBar As RadProgressBar)
            pr_bar = pBar
            Children.Add(IndicatorElement1)
            Children.Add(IndicatorElement2)
            Children.Add(TextElement)
        End Sub

        Public ReadOnly Property IndicatorElement1 As New UpperProgressIndicatorElement()
        Public ReadOnly Property IndicatorElement2 As New UpperProgressIndicatorElement()
        Public ReadOnly Property TextElement As New LightVisualElement()

        Public Property Value1 As Integer
            Get
                Return pr_bar.Value1
            End Get
            Set(value As Integer)
                pr_bar.Value1 = value
            End Set
        End Property

        Public Property ShowProgressIndicators As Boolean
            Get
                Return pr_bar.ShowProgressIndicators
            End Get
            Set(value As Boolean)
                pr_bar.ShowProgressIndicators = value
            End Set
        End Property
    End Class

    Public Class UpperProgressIndicatorElement
        Inherits LightVisualElement
    End Class

    ''' <summary>A visual element that only holds its look (colours, fills, borders).</summary>
    Public Class LightVisualElement
        Inherits RadItem
        Public Property BackColor2 As Color
        Public Property BackColor3 As Color
        Public Property BackColor4 As Color
        Public Property DrawFill As Boolean
    End Class

    ''' <summary>A bar that moves while something runs: StartWaiting/StopWaiting.</summary>
    Public Class RadWaitingBar
        Inherits ProgressBar
        Implements ISupportInitialize
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        ''' <summary>
        ''' WaitingStep is only held here and the marquee ignores it, while Telerik's RadWaitingBar
        ''' moves its indicator that many pixels at each step.
        ''' </summary>
        Public Property WaitingStep As Integer = 1
        Public Property WaitingSpeed As Integer
            Get
                Return MarqueeAnimationSpeed
            End Get
            Set(value As Integer)
                MarqueeAnimationSpeed = value
            End Set
        End Property
        Public ReadOnly Property IsWaiting As Boolean
            Get
                Return Style = ProgressBarStyle.Marquee
            End Get
        End Property
        Public Sub StartWaiting()
            Style = ProgressBarStyle.Marquee
        End Sub
        Public Sub StopWaiting()
            Style = ProgressBarStyle.Blocks
            Value = Minimum
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
