' Shows a message panel with an accept button, an optional NO button, an indeterminate wait bar, a
' progress bar and an email-sending wait bar, and reports the user's answer through OnOK, OnYES or
' OnNO. The properties switch which of these parts are visible, and YesNo both shows the NO button
' and decides which event the accept button raises. An optional alert beeps once from PlayBeep and
' then once per timer tick until the count runs out, the control is hidden, a button is clicked or
' the control is disposed. pr_lock and pr_stopped keep a running tick from restarting the timer
' after any of those stops. The first Resize records the child layout as a baseline, and later
' ones rescale positions, sizes and fonts from it.
Imports System.Windows.Forms
Imports Telerik.WinControls.Themes
Imports Telerik.WinControls.UI
Imports System.ComponentModel
Imports System.Resources
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
    Public Class ucMessage
        ''' <summary>
        ''' Its Elapsed handler runs on a thread-pool thread, not the UI thread, because no
        ''' SynchronizingObject is set here.
        ''' </summary>
        Protected WithEvents pr_timer As System.Timers.Timer
        Protected pr_action As String
        Protected pr_alert As Boolean
        Protected pr_beepCount, pr_timercount As Integer
        ''' <summary>
        ''' Guards pr_stopped together with every stop, restart and dispose of pr_timer, so a stop
        ''' decision and a restart never interleave.
        ''' </summary>
        Private ReadOnly pr_lock As New Object
        Private pr_stopped As Boolean


#Region "Methods"
        Private Sub prs_beep()
            Beep()
            ' PlaySync blocks the calling thread until the sound ends, so a tick is never re-armed
            ' before its sound has finished.
            Using snd As IO.Stream = My.Resources.Notify, mps As New Media.SoundPlayer(snd)
                mps.PlaySync()
            End Using
        End Sub
        Private Sub OnTimedEvent(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
            ' The timer is stopped before the beep so that ticks cannot pile up during the
            ' blocking sound; if the test below fails, it stays stopped and the alert chain ends.
            pr_timer.Stop()
            ' With BeepCount = 3, PlayBeep plays beep 1 and sets the count to 1, and ticks at
            ' counts 1, 2 and 3 play beeps 2 to 4; at count 4 the test fails, so BeepCount + 1
            ' beeps are played in all. Hiding the control also ends the chain.
            If pr_timercount <= pr_beepCount AndAlso Visible Then
                prs_beep()
                SyncLock pr_lock
                    pr_timercount += 1
                    ' pr_stopped is read under the lock because a click or Dispose may have run
                    ' while the sound was playing.
                    If Not pr_stopped Then pr_timer.Start()
                End SyncLock
            End If
        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Alert is configured with the interval property
        ''' </summary>
        Public Sub PlayBeep()
            ' Only this start checks the flag, so setting AlertEnabled to False later does not end
            ' a chain that is already running.
            If pr_alert Then
                ' Starts at 1 because the beep just below is the first one counted.
                pr_timercount = 1
                ' Clears the stop flag left by an earlier click, which would otherwise keep the
                ' first tick from re-arming the timer.
                pr_stopped = False
                ' This first beep plays on the caller's thread and blocks it until the sound ends.
                prs_beep()
                pr_timer.Start()
            End If
        End Sub
        ''' <summary>
        ''' OnOK is raised by the accept button while the NO button is hidden, OnYES while it is
        ''' shown, and OnNO by the NO button.
        ''' </summary>
        Public Event OnOK()
        Public Event OnNO()
        Public Event OnYES()

        Public Property AlertEnabled() As Boolean
            Get
                Return pr_alert
            End Get
            Set(ByVal value As Boolean)
                If pr_alert = value Then
                Else
                    pr_alert = value
                End If
            End Set
        End Property
        Public Property BeepCount() As Integer
            Get
                Return pr_beepCount
            End Get
            Set(ByVal value As Integer)
                pr_beepCount = value
            End Set
        End Property
        Public Property Action() As String
            Get
                Return pr_action
            End Get
            Set(ByVal value As String)
                pr_action = value
            End Set
        End Property
        Public Property Message() As String
            Get
                Return rlMessage.Text
            End Get
            Set(ByVal value As String)
                rlMessage.Text = value
            End Set
        End Property
        ''' <summary>
        ''' Reads and writes the NO button's visibility directly. pbAccept_Click reads the same
        ''' value to choose between OnYES and OnOK.
        ''' </summary>
        Public Property YesNo() As Boolean
            Get
                Return pbCancel.Visible
            End Get
            Set(ByVal value As Boolean)
                pbCancel.Visible = value
            End Set
        End Property
        Public Property OnlyWait() As Boolean
            Get
                Return rwbWait.Visible
            End Get
            Set(ByVal value As Boolean)
                rwbWait.Visible = value
                ' The NO button is only hidden here, never shown again, so callers that turn
                ' waiting off must set YesNo again if they need it.
                If pbCancel.Visible = True AndAlso value = True Then pbCancel.Visible = Not value
                ' There is no button to answer with while waiting, which makes OnlyWait a
                ' non-interactive state.
                pbAccept.Visible = Not value
                If value Then
                    rpbProgress.Visible = False
                    rwbWait.StartWaiting()
                Else
                    rwbWait.StopWaiting()
                End If
            End Set
        End Property
        Public Property ProgressWait() As Boolean
            Get
                Return rpbProgress.Visible
            End Get
            Set(ByVal value As Boolean)
                rpbProgress.Visible = value
                ' As in OnlyWait, turning this off restores the accept button but not the NO
                ' button.
                If pbCancel.Visible = True AndAlso value = True Then pbCancel.Visible = Not value
                pbAccept.Visible = Not value
                If value Then
                    rwbWait.Visible = False
                End If
            End Set
        End Property
        Public Property ProgressValue() As Short
            Get
                Return rpbProgress.Value1
            End Get
            Set(ByVal value As Short)
                rpbProgress.Value1 = value
            End Set
        End Property
        Public Property SendingEmail() As Boolean
            Get
                Return rwbEmail.Visible
            End Get
            Set(ByVal value As Boolean)
                rwbEmail.Visible = value
                ' pbEmail is shown and hidden in step with the email wait bar.
                pbEmail.Visible = value
                pbAccept.Visible = Not value
                If value Then
                    rwbEmail.StartWaiting()
                Else
                    rwbEmail.StopWaiting()
                End If
            End Set
        End Property
#End Region
        Public Sub New()
            ' This call is required by the designer.
            pr_resizeSet = False
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            Me.ttMain.SetToolTip(Me.pbAccept, "OK")
            Me.ttMain.SetToolTip(Me.pbCancel, "NO")

            ' Sets the default delay between alert beeps to 1000 ms. AlertInterval replaces it,
            ' and the new value takes effect on the timer's next start.
            pr_timer = New System.Timers.Timer(1000)
            AddHandler pr_timer.Elapsed, AddressOf OnTimedEvent
        End Sub
        Public Property AlertInterval() As Double
            Get
                Return pr_timer.Interval
            End Get
            Set(ByVal value As Double)
                pr_timer.Interval = value
            End Set
        End Property

        ''' <summary>
        ''' False until the first Resize has stored each child's baseline layout in pr_resize.
        ''' </summary>
        Private pr_resizeSet As Boolean
        Private pr_resize As daResize
        ''' <summary>
        ''' These fonts are created by Resize and belong to this control. The designer's original
        ''' fonts are never stored here, so they are never disposed here.
        ''' </summary>
        Private pr_msgFont, pr_waitFont As Font
        Private Sub ucMessage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
            If pr_resizeSet Then
                ' Every position and size asks pr_resize for a value from the child's name, the
                ' current control size and the current value. A name that was not registered in
                ' the else branch cannot be looked up.
                rlMessage.Top = pr_resize.GetTop(rlMessage.Name, Me.Height, rlMessage.Top)
                rlMessage.Left = pr_resize.GetLeft(rlMessage.Name, Me.Width, rlMessage.Left)
                Dim oldMsgFont As Font = pr_msgFont
                pr_msgFont = New Font(rlMessage.Font.FontFamily, pr_resize.GetFontSize(rlMessage.Name, Me.Width, Me.Height, rlMessage.Font.SizeInPoints), rlMessage.Font.Style)
                rlMessage.Font = pr_msgFont
                ' The old font is disposed only after the label holds the new one, so the label
                ' never points at a disposed font.
                If oldMsgFont IsNot Nothing Then oldMsgFont.Dispose()
                rlMessage.Height = pr_resize.GetHeight(rlMessage.Name, Me.Height, rlMessage.Height)
                rlMessage.Width = pr_resize.GetWidth(rlMessage.Name, Me.Width, rlMessage.Width)
                rwbWait.Top = pr_resize.GetTop(rwbWait.Name, Me.Height, rwbWait.Top)
                rwbWait.Left = pr_resize.GetLeft(rwbWait.Name, Me.Width, rwbWait.Left)
                Dim oldWaitFont As Font = pr_waitFont
                pr_waitFont = New Font(rwbWait.Font.FontFamily, pr_resize.GetFontSize(rwbWait.Name, Me.Width, Me.Height, rwbWait.Font.SizeInPoints), rwbWait.Font.Style)
                rwbWait.Font = pr_waitFont
                If oldWaitFont IsNot Nothing Then oldWaitFont.Dispose()
                rwbWait.Height = pr_resize.GetHeight(rwbWait.Name, Me.Height, rwbWait.Height)
                rwbWait.Width = pr_resize.GetWidth(rwbWait.Name, Me.Width, rwbWait.Width)
                picAlert.Top = pr_resize.GetTop(picAlert.Name, Me.Height, picAlert.Top)
                picAlert.Left = pr_resize.GetLeft(picAlert.Name, Me.Width, picAlert.Left)
                picAlert.Height = pr_resize.GetHeight(picAlert.Name, Me.Height, picAlert.Height)
                picAlert.Width = pr_resize.GetWidth(picAlert.Name, Me.Width, picAlert.Width)
                pbCancel.Top = pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top)
                pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left)
                pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height)
                pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width)
                pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
                pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
                pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
                pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
            Else
                ' The control's size at the first Resize becomes the reference for all later
                ' scaling.
                pr_resize = New daResize(Me.Width, Me.Height)
                pr_resize.AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, rlMessage.Width, rlMessage.Height, rlMessage.Top, rlMessage.Left)
                pr_resize.AddControlDefaults(rwbWait.Name, rwbWait.Font.Size, rwbWait.Width, rwbWait.Height, rwbWait.Top, rwbWait.Left)
                ' Font size 0 is recorded for children whose text is not rescaled; the Resize
                ' branch above never asks for a font size for them.
                pr_resize.AddControlDefaults(picAlert.Name, 0, picAlert.Width, picAlert.Height, picAlert.Top, picAlert.Left)
                pr_resize.AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
                pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
                pr_resizeSet = True
            End If
        End Sub
        Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
            SyncLock pr_lock
                ' Under the lock, so a tick that is still playing sees the flag and does not start
                ' the timer again.
                pr_stopped = True
                pr_timer.Stop()
            End SyncLock
            ' Raised after the lock is released, so handlers never run while holding pr_lock.
            RaiseEvent OnNO()
        End Sub
        Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
            SyncLock pr_lock
                pr_stopped = True
                pr_timer.Stop()
            End SyncLock
            ' A visible NO button means the question is yes/no, so the same button reports YES
            ' instead of OK.
            If Me.YesNo Then
                RaiseEvent OnYES()
            Else
                RaiseEvent OnOK()
            End If
        End Sub

        ''' <summary>
        ''' Handles the control's own Disposed event, so the timer is disposed with the control.
        ''' </summary>
        Private Sub ucMessage_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
            ' Under the lock, so a tick that is still playing cannot restart the disposed timer.
            SyncLock pr_lock
                pr_stopped = True
                pr_timer.Dispose()
            End SyncLock
        End Sub
    End Class
End Namespace
