' Shows a message with optional detailed text and one or two answer buttons, and can repeat an
' alert sound until the user answers. PlayBeep plays the first sound and starts a
' System.Timers.Timer. The timer's Elapsed handler plays more sounds until BeepCount is passed,
' the control is hidden or an answer arrives. That handler runs off the UI thread, so it shares
' pr_lock and pr_answered with the click handlers and Disposed; this keeps a tick from restarting
' a timer that was stopped or disposed. Child layout is scaled by pr_resize against the sizes
' captured on the first Resize.
Imports Telerik.WinControls

Namespace DA.Devices.Controls
Public Class ucErrorMessage
  Protected pr_action As String
  Protected pr_alert As Boolean
  Protected pr_beepCount As Integer
  ''' <summary>
  ''' Number of the current sound in an alert cycle; PlayBeep sets it to 1 for its own sound, and
  ''' each further sound adds one.
  ''' </summary>
  Protected pr_timercount As Integer

#Region "Events"
  Public Event OnOK()
  Public Event OnNO()
  Public Event OnYES()
#End Region


#Region "Variables"
  Private pr_resizeSet As Boolean = False
  Private pr_resize As TeltaVan.Utilities.daResize
  ''' <summary>
  ''' Set once the user answers or the control is disposed, and read under pr_lock before the timer
  ''' is restarted.
  ''' </summary>
  Private pr_answered As Boolean = False
  Private ReadOnly pr_lock As New Object
#End Region

#Region "Properties"
  Public Property DetailedErrorMessage() As String
    Get
      Return Me.rtbMsg.Text

    End Get
    Set(ByVal value As String)
      Me.rtbMsg.Text = value
    End Set
  End Property
  Public Property BeepCount() As Integer
    Get
      Return Me.pr_beepCount

    End Get
    Set(ByVal value As Integer)
      Me.pr_beepCount = value
    End Set
  End Property
  ''' <summary>
  ''' Plays the system beep, then the Notify resource. PlaySync blocks the calling thread until the
  ''' sound ends; on a tick, that thread is a timer pool thread.
  ''' </summary>
  Private Sub prs_beep()
    Beep()
    Using soundStream As System.IO.Stream = My.Resources.Notify
      Using soundPlayer As New System.Media.SoundPlayer(soundStream)
        soundPlayer.PlaySync()
      End Using
    End Using
  End Sub
  ''' <summary>
  ''' Runs on a pool thread for each tick. The timer is stopped first, so no tick fires while the
  ''' blocking sound plays, and it restarts only afterwards, so the interval counts from the end of
  ''' a sound. Example with BeepCount 3: PlayBeep plays one sound, ticks at counts 1, 2 and 3 each
  ''' play one, and the next tick finds 4 &gt; 3 and leaves the timer stopped, four sounds in all.
  ''' BeepCount 0 gives only PlayBeep's sound.
  ''' </summary>
  Private Sub OnTimedEvent(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
    'play sound
    Me.pr_timer.Stop()

    If Me.pr_timercount <= Me.pr_beepCount AndAlso Me.Visible AndAlso Not Me.pr_answered Then
      Me.prs_beep()
      Me.pr_timercount += 1
      ' Under the lock, so an answer or Dispose during the sound is not undone.
      SyncLock Me.pr_lock
        If Not Me.pr_answered Then Me.pr_timer.Start()
      End SyncLock
    End If

  End Sub
  ''' <summary>
  ''' Does nothing unless AlertEnabled is set; clears pr_answered so that a control answered before
  ''' can alert again.
  ''' </summary>
  Public Sub PlayBeep()
    If Me.pr_alert Then
      Me.pr_timercount = 1
      Me.pr_answered = False
      Me.prs_beep()
      Me.pr_timer.Start()
    End If
  End Sub

  Public Property AlertEnabled() As Boolean
    Get
      Return Me.pr_alert
    End Get
    Set(ByVal value As Boolean)
      If Me.pr_alert <> value Then
        Me.pr_alert = value
      End If
    End Set
  End Property

  Public Property Action() As String
    Get
      Return Me.pr_action
    End Get
    Set(ByVal value As String)
      Me.pr_action = value
    End Set
  End Property
  ''' <summary>
  '''  Sets the message on the control.
  ''' </summary>
  ''' <value> text to be displayed</value>
  Public Property Message() As String
    Get
      Return Me.rlMessage.Text
    End Get
    Set(ByVal Value As String)
      Me.rlMessage.Text = Value
    End Set
  End Property

  ''' <summary>
  ''' True shows the No button and makes the accept button raise OnYES instead of OnOK.
  ''' </summary>
  Public Property YesNo() As Boolean
    Get
      Return Me.pbCancel.Visible
    End Get
    Set(ByVal value As Boolean)
      Me.pbCancel.Visible = value
    End Set
  End Property


  Protected WithEvents pr_timer As System.Timers.Timer

#End Region


  Public Sub New()
    MyBase.New()
    Me.InitializeComponent()
    Me.ttMain.SetToolTip(Me.pbAccept, "OK")
    Me.ttMain.SetToolTip(Me.pbCancel, "NO")
    ' Interval is in milliseconds and AlertInterval can change it later; the timer is not started
    ' here.
    Me.pr_timer = New System.Timers.Timer(1000)
    AddHandler Me.pr_timer.Elapsed, AddressOf OnTimedEvent
  End Sub


  ''' <summary>
  ''' Milliseconds between the end of one sound and the next. System.Timers.Timer rejects zero or
  ''' less with an ArgumentException.
  ''' </summary>
  Public Property AlertInterval() As Double
    Get
      Return Me.pr_timer.Interval
    End Get
    Set(ByVal value As Double)
      Me.pr_timer.Interval = value

    End Set
  End Property
  ''' <summary>
  ''' The first Resize only records the control's size and each child's font, size and position as
  ''' defaults, and changes nothing. Each later Resize asks pr_resize for every child's bounds from
  ''' the current width and height. The picture and buttons are recorded with font size 0 and get no
  ''' font scaling. The Short casts throw OverflowException for values above 32767.
  ''' </summary>
  Private Sub ucErrorMessage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    If Me.pr_resizeSet Then
      Me.rlMessage.Top = CType(pr_resize.GetTop(Me.rlMessage.Name, Me.Height, Me.rlMessage.Top), Integer)
      Me.rlMessage.Left = CType(pr_resize.GetLeft(Me.rlMessage.Name, Me.Width, Me.rlMessage.Left), Integer)
      pr_resize.SetFontSize(Me.rlMessage, CType(pr_resize.GetFontSize(Me.rlMessage.Name, Me.Width, Me.Height, Me.rlMessage.Font.SizeInPoints), Single))
      Me.rlMessage.Height = CType(pr_resize.GetHeight(Me.rlMessage.Name, Me.Height, Me.rlMessage.Height), Integer)
      Me.rlMessage.Width = CType(pr_resize.GetWidth(Me.rlMessage.Name, Me.Width, Me.rlMessage.Width), Integer)

      Me.rtbMsg.Top = CType(pr_resize.GetTop(Me.rtbMsg.Name, Me.Height, Me.rtbMsg.Top), Integer)
      Me.rtbMsg.Left = CType(pr_resize.GetLeft(Me.rtbMsg.Name, Me.Width, Me.rtbMsg.Left), Integer)
      pr_resize.SetFontSize(Me.rtbMsg, CType(pr_resize.GetFontSize(Me.rtbMsg.Name, Me.Width, Me.Height, Me.rtbMsg.Font.SizeInPoints), Single))
      Me.rtbMsg.Height = CType(pr_resize.GetHeight(Me.rtbMsg.Name, Me.Height, Me.rtbMsg.Height), Integer)
      Me.rtbMsg.Width = CType(pr_resize.GetWidth(Me.rtbMsg.Name, Me.Width, Me.rtbMsg.Width), Integer)

      Me.picAlert.Top = CType(pr_resize.GetTop(Me.picAlert.Name, Me.Height, Me.picAlert.Top), Integer)
      Me.picAlert.Left = CType(pr_resize.GetLeft(Me.picAlert.Name, Me.Width, Me.picAlert.Left), Integer)
      Me.picAlert.Height = CType(pr_resize.GetHeight(Me.picAlert.Name, Me.Height, Me.picAlert.Height), Integer)
      Me.picAlert.Width = CType(pr_resize.GetWidth(Me.picAlert.Name, Me.Width, Me.picAlert.Width), Integer)

      Me.pbCancel.Top = CType(pr_resize.GetTop(Me.pbCancel.Name, Me.Height, Me.pbCancel.Top), Integer)
      Me.pbCancel.Left = CType(pr_resize.GetLeft(Me.pbCancel.Name, Me.Width, Me.pbCancel.Left), Integer)
      Me.pbCancel.Height = CType(pr_resize.GetHeight(Me.pbCancel.Name, Me.Height, Me.pbCancel.Height), Integer)
      Me.pbCancel.Width = CType(pr_resize.GetWidth(Me.pbCancel.Name, Me.Width, Me.pbCancel.Width), Integer)

      Me.pbAccept.Top = CType(pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top), Integer)
      Me.pbAccept.Left = CType(pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left), Integer)
      Me.pbAccept.Height = CType(pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height), Integer)
      Me.pbAccept.Width = CType(pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width), Integer)
    Else
      pr_resize = New TeltaVan.Utilities.daResize(CType(Me.Width, Short), CType(Me.Height, Short))
      pr_resize.AddControlDefaults(Me.rlMessage.Name, CType(Me.rlMessage.Font.Size, Decimal), CType(Me.rlMessage.Width, Short), CType(Me.rlMessage.Height, Short), CType(Me.rlMessage.Top, Short), CType(Me.rlMessage.Left, Short))
      pr_resize.AddControlDefaults(Me.rtbMsg.Name, CType(Me.rtbMsg.Font.Size, Decimal), CType(Me.rtbMsg.Width, Short), CType(Me.rtbMsg.Height, Short), CType(Me.rtbMsg.Top, Short), CType(Me.rtbMsg.Left, Short))
      pr_resize.AddControlDefaults(Me.picAlert.Name, 0, CType(Me.picAlert.Width, Short), CType(Me.picAlert.Height, Short), CType(Me.picAlert.Top, Short), CType(Me.picAlert.Left, Short))
      pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, CType(Me.pbCancel.Width, Short), CType(Me.pbCancel.Height, Short), CType(Me.pbCancel.Top, Short), CType(Me.pbCancel.Left, Short))
      pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, CType(Me.pbAccept.Width, Short), CType(Me.pbAccept.Height, Short), CType(Me.pbAccept.Top, Short), CType(Me.pbAccept.Left, Short))
      pr_resizeSet = True
    End If
  End Sub
  ''' <summary>
  ''' Marks the answer and stops the timer under pr_lock before raising the event. A tick already
  ''' playing a sound then sees pr_answered and does not restart the timer.
  ''' </summary>
  Private Sub pbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.Click
    SyncLock Me.pr_lock
      Me.pr_answered = True
      Me.pr_timer.Stop()
    End SyncLock
    RaiseEvent OnNO()
  End Sub

  Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.Click
    SyncLock Me.pr_lock
      Me.pr_answered = True
      Me.pr_timer.Stop()
    End SyncLock
    ' The visibility of pbCancel decides whether this click counts as Yes or OK.
    If Me.YesNo Then
      RaiseEvent OnYES()
    Else
      RaiseEvent OnOK()
    End If
  End Sub

  ''' <summary>
  ''' Disposes the timer under pr_lock and sets pr_answered, so a tick still inside its handler will
  ''' not call Start on the disposed timer.
  ''' </summary>
  Private Sub ucErrorMessage_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    SyncLock Me.pr_lock
      Me.pr_answered = True
      Me.pr_timer.Dispose()
    End SyncLock
  End Sub
End Class
End Namespace
