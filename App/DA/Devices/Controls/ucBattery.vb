Namespace DA.Devices.Controls
''' <summary>
''' Battery gauge of the device panels: a battery outline filled to BatteryValue percent (0, 25,
''' 50, 75 or 100), red when empty, green otherwise; Charging draws a bolt over it and Charged a
''' full gauge in green.
''' </summary>
Public Class ucBattery
    Inherits System.Windows.Forms.UserControl

    Private pr_batteryValue As Integer = 0
    Private pr_charged As Boolean = False
    Private pr_charging As Boolean = False

    Public Sub New()
        ' Double buffering avoids flicker, and ResizeRedraw repaints the whole gauge on every size
        ' change, since all of it scales with the size.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Me.BackColor = Color.Transparent
        Me.Name = "ucBattery"
        Me.Size = New System.Drawing.Size(150, 48)
    End Sub

    Public Property BatteryValue() As Integer
        Get
            Return pr_batteryValue
        End Get
        Set(ByVal value As Integer)
            ' Each setter repaints. The value is not clamped here, but values over 100 draw a full
            ' gauge.
            pr_batteryValue = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Charged() As Boolean
        Get
            Return pr_charged
        End Get
        Set(ByVal value As Boolean)
            pr_charged = value
            Me.Invalidate()
        End Set
    End Property

    Public Property Charging() As Boolean
        Get
            Return pr_charging
        End Get
        Set(ByVal value As Boolean)
            pr_charging = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' At the default 150 by 48, the tip is 12 wide and the body is 135 by 45.
        Dim vTip As Integer = Math.Max(3, Me.Width \ 12)
        Dim vBody As New Rectangle(1, 1, Math.Max(4, Me.Width - vTip - 3), Math.Max(4, Me.Height - 3))
        ' Charged overrides the value, so a charged battery always shows full and green.
        Dim vValue As Integer = If(pr_charged, 100, pr_batteryValue)
        Dim vFillColor As Color = If(vValue = 0, Color.Red, Color.Lime)

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Using vPen As New Pen(Me.ForeColor, 2), vBrush As New SolidBrush(vFillColor), vTipBrush As New SolidBrush(Me.ForeColor)
            e.Graphics.DrawRectangle(vPen, vBody)
            ' The tip is a half-height block centred on the body's right edge.
            e.Graphics.FillRectangle(vTipBrush, vBody.Right, vBody.Top + vBody.Height \ 4, vTip, vBody.Height \ 2)
            If vValue = 0 Then
                ' An empty battery shows a thin red strip.
                e.Graphics.FillRectangle(vBrush, vBody.Left + 3, vBody.Top + 3, Math.Max(2, vBody.Width \ 20), vBody.Height - 5)
            Else
                ' The fill width is the inner width times the percentage: at 50 percent, (135 − 5)
                ' × 0.5 = 65 pixels.
                e.Graphics.FillRectangle(vBrush, vBody.Left + 3, vBody.Top + 3, CInt((vBody.Width - 5) * Math.Min(vValue, 100) / 100), vBody.Height - 5)
            End If
        End Using
        If pr_charging Then
            Dim vCx As Integer = vBody.Left + vBody.Width \ 2
            Dim vH As Integer = vBody.Height
            ' Six points form the zig-zag, scaled by the body height and centred horizontally. At
            ' 45 high it runs from (75, 3) down to (61, 44) around centre 68.
            Dim vBolt() As Point = {New Point(vCx + vH \ 6, vBody.Top + 2), New Point(vCx - vH \ 5, vBody.Top + vH \ 2 + 1), _
                                    New Point(vCx, vBody.Top + vH \ 2 + 1), New Point(vCx - vH \ 6, vBody.Bottom - 2), _
                                    New Point(vCx + vH \ 5, vBody.Top + vH \ 2 - 1), New Point(vCx, vBody.Top + vH \ 2 - 1)}
            e.Graphics.FillPolygon(Brushes.Yellow, vBolt)
            e.Graphics.DrawPolygon(Pens.Black, vBolt)
        End If
    End Sub

End Class
End Namespace
