' Shows a waiting indicator while touches keep arriving, and hides it once five seconds pass with
' no new touch. Touch restarts a timer that Load creates, so Load must run first. The timer's
' Elapsed handler stops the indicator.
Imports System.Timers

Namespace DA.Controls
Public Class ucTouchLed
    Private WithEvents pr_timer As Timer
    Private Sub ucTouchLed_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rwbWait.Top = 0
        rwbWait.Left = 0
        rwbWait.Width = Width
        ' Height follows Width so the indicator stays square.
        rwbWait.Height = Width
        pr_timer = New Timer(5000)
        ' Raises Elapsed on the control's UI thread.
        pr_timer.SynchronizingObject = Me
        pr_timer.Enabled = False
    End Sub
    Public ReadOnly Property Touched As Boolean
        Get
            Return rwbWait.IsWaiting
        End Get

    End Property
    ''' <summary>
    ''' Stopping and then starting the timer restarts the countdown, so each touch within five
    ''' seconds delays the hiding.
    ''' </summary>
    Public Sub Touch()
        If pr_timer.Enabled Then
            pr_timer.Stop()
        End If
        Try
            If rwbWait.IsWaiting = False Then rwbWait.StartWaiting()
        Catch ex As Exception

        End Try
        Try
            pr_timer.Start()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub ucTouchLed_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        rwbWait.Width = Width
        rwbWait.Height = Width
    End Sub

    Private Sub pr_timer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles pr_timer.Elapsed
        ' Stopping the timer here makes it fire once per touch.
        If pr_timer.Enabled Then
            pr_timer.Stop()
        End If
        Try
            If rwbWait.IsWaiting Then rwbWait.StopWaiting()
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
