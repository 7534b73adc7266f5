' A user control that repeats an audible alert until the user presses the accept button, then
' raises OnAccept. PlayBeep plays the first sound and starts a timer; each tick stops the timer,
' plays again while the control is visible and not accepted, and then restarts it. The accepted
' flag and each timer restart share one lock, so a click or disposal cannot be undone by a tick
' that is still playing. The first Resize records layout defaults in a daResize object, and later
' resizes scale the picture, label and button from them.
Option Explicit On
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Public Class ucDAQContinueAnalysis
    Public Event OnAccept()
    ''' <summary>
    ''' Stays False until the first Resize has stored the layout defaults.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As daResize
    ''' <summary>
    ''' No SynchronizingObject is set, so Elapsed runs on a thread-pool thread rather than the UI
    ''' thread.
    ''' </summary>
    Protected WithEvents pr_timer As System.Timers.Timer
    Protected pr_alert As Boolean
    Protected pr_beepCount As Integer
    ''' <summary>
    ''' Set to 1 by PlayBeep and incremented on each repeated beep, so it counts the sounds in the
    ''' current alert.
    ''' </summary>
    Protected pr_timercount As Integer
    Protected pr_istcMessage As Boolean
    Private pr_accepted As Boolean = False
    Private ReadOnly pr_timerLock As New Object()
    ''' <summary>
    ''' Holds the font this control made for the label, so it can be disposed when it is replaced.
    ''' </summary>
    Private pr_displayFont As Font

#Region " Properties & Functions"
    Public Property BeepCount() As Integer
        Get
            Return pr_beepCount
        End Get
        Set(ByVal value As Integer)
            pr_beepCount = value
        End Set
    End Property
    Public Property IstcMessage() As Boolean
        Get
            Return pr_istcMessage
        End Get
        Set(ByVal value As Boolean)
            pr_istcMessage = value
            If value Then
                Me.rlDisplayL.Text = My.Resources.CA_rlDisplayL_ISTC
            Else
                Me.rlDisplayL.Text = My.Resources.CA_rlDisplayL
            End If
        End Set
    End Property
    ''' <summary>
    ''' PlaySync blocks the calling thread until the sound ends, so the next interval is counted
    ''' from the end of the sound.
    ''' </summary>
    Private Sub prs_beep()
        'system sound
        Beep()
        'custom sound
        Using stream As IO.Stream = My.Resources.Notify
            Using player As New Media.SoundPlayer(stream)
                player.PlaySync()
            End Using
        End Using
    End Sub

    Private Sub OnTimedEvent(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' Stopping first keeps ticks from piling up while the sound plays.
        pr_timer.Stop()
        ' Once the control is hidden, no restart happens, and beeping stays off until PlayBeep is
        ' called again.
        If Me.Visible AndAlso Not pr_accepted Then
            prs_beep()
            pr_timercount = pr_timercount + 1
            ' The accepted flag is checked again because a click may have arrived while the sound
            ' was playing.
            SyncLock pr_timerLock
                If Not pr_accepted Then pr_timer.Start()
            End SyncLock
        End If
    End Sub
    Public Sub PlayBeep()
        ' With alerts disabled, the call does nothing.
        If pr_alert Then
            pr_timercount = 1
            ' Clears any earlier accept so that it cannot silence the new alert.
            pr_accepted = False
            Me.prs_beep()
            SyncLock pr_timerLock
                If Not pr_accepted Then pr_timer.Start()
            End SyncLock
        End If
    End Sub

    Public Property AlertEnabled As Boolean
        Get
            Return pr_alert
        End Get
        Set(ByVal value As Boolean)
            If pr_alert <> value Then
                pr_alert = value
            End If

        End Set
    End Property
    Public Sub New()
        InitializeComponent()
        ttMain.SetToolTip(Me.pbAccept, My.Resources.CA_ttMainSetToolTipAccept)
        ' Default interval of 1000 ms, changeable through AlertInterval; with a half-second sound,
        ' beeps come about every 1.5 s.
        pr_timer = New System.Timers.Timer(1000)
        AddHandler pr_timer.Elapsed, AddressOf OnTimedEvent
    End Sub
    Public Property AlertInterval() As Double
        Get
            Return pr_timer.Interval
        End Get
        Set(ByVal Value As Double)
            pr_timer.Interval = Value
        End Set
    End Property

#End Region

#Region "Button clicks"
    Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        ' The flag and the stop are set together under the lock, so a tick in progress sees the
        ' flag and does not restart the timer.
        SyncLock pr_timerLock
            pr_accepted = True
            pr_timer.Stop()
        End SyncLock
        ' Raised outside the lock, so handlers do not run while holding it.
        RaiseEvent OnAccept()
    End Sub

    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub ucDAQContinueAnalysis_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The first call only records defaults and moves nothing; later calls scale from those
        ' defaults.
        If pr_resizeSet Then
            Me.picAlert.Top = Me.pr_resize.GetTop(Me.picAlert.Name, Me.Height, Me.picAlert.Top)
            Me.picAlert.Left = Me.pr_resize.GetLeft(Me.picAlert.Name, Me.Width, Me.picAlert.Left)
            Me.picAlert.Height = Me.pr_resize.GetHeight(Me.picAlert.Name, Me.Height, Me.picAlert.Height)
            Me.picAlert.Width = Me.pr_resize.GetWidth(Me.picAlert.Name, Me.Width, Me.picAlert.Width)
            Me.rlDisplayL.Top = Me.pr_resize.GetTop(Me.rlDisplayL.Name, Me.Height, Me.rlDisplayL.Top)
            Me.rlDisplayL.Left = Me.pr_resize.GetLeft(Me.rlDisplayL.Name, Me.Width, Me.rlDisplayL.Left)
            Dim oldFont As Font = pr_displayFont
            ' The label never holds a disposed font because the new font is assigned before the
            ' old one is disposed. The designer's original font is never disposed here, since
            ' oldFont is Nothing on the first pass.
            pr_displayFont = New Font(Me.rlDisplayL.Font.FontFamily, Me.pr_resize.GetFontSize(Me.rlDisplayL.Name, Me.Width, Me.Height, Me.rlDisplayL.Font.SizeInPoints), Me.rlDisplayL.Font.Style)
            Me.rlDisplayL.Font = pr_displayFont
            If oldFont IsNot Nothing Then oldFont.Dispose()
            Me.pbAccept.Top = Me.pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top)
            Me.pbAccept.Left = Me.pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left)
            Me.pbAccept.Height = Me.pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height)
            Me.pbAccept.Width = Me.pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width)

        Else
            pr_resize = New daResize(Me.Width, Me.Height)
            With Me
                Call pr_resize.AddControlDefaults(Me.picAlert.Name, 0, Me.picAlert.Width, Me.picAlert.Height, Me.picAlert.Top, Me.picAlert.Left)
                ' The label is registered with its font size and zero width and height, so only
                ' its position and font scale.
                Call pr_resize.AddControlDefaults(Me.rlDisplayL.Name, Me.rlDisplayL.Font.Size, 0, 0, Me.rlDisplayL.Top, Me.rlDisplayL.Left)
                Call pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)
                pr_resizeSet = True
            End With
        End If

    End Sub

    Private Sub ucDAQContinueAnalysis_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Under the lock, so a tick that is still playing cannot restart the disposed timer.
        SyncLock pr_timerLock
            pr_accepted = True
            pr_timer.Dispose()
        End SyncLock
    End Sub
#End Region
End Class
End Namespace
