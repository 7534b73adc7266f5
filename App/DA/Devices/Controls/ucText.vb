' A text-entry user control with a title label, an input box and an accept button. Pressing Enter
' in the box or clicking the button raises OnOK with the Action string. Characters listed in
' FilterKeys are dropped before they reach the box. The first Resize event records the size and
' position of every child in a daResize object, and each later Resize repositions and rescales the
' children from that record.
Imports TeltaVan.Utilities
Namespace DA.Devices.Controls
Public Class ucText
    Private pr_action As String
    Private pr_data As String
    Private pr_filterKeys As String = ""
    ''' <summary>
    ''' The handler receives pr_action rather than the sender, so one handler can serve several
    ''' instances and tell them apart by their Action value.
    ''' </summary>
    Public Event OnOK(ByVal pAction As String)

    ''' <summary>
    ''' Stays False until the first Resize has stored the baseline geometry in pr_resize; pr_resize
    ''' is Nothing before then.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As daResize

#Region "Properties"
    Public Property FilterKeys() As String
        Get
            Return pr_filterKeys
        End Get
        Set(ByVal value As String)
            pr_filterKeys = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return labTitle.Text
        End Get
        Set(ByVal value As String)
            labTitle.Text = value
        End Set
    End Property
    Public Property PwdChar() As String
        Get
            Return rtbValue.PasswordChar
        End Get
        Set(value As String)
            rtbValue.PasswordChar = value
        End Set
    End Property
    Public Property DataName() As String
        Get
            Return pr_data
        End Get
        Set(ByVal value As String)
            pr_data = value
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
    Public Property Value() As String
        Get
            Return rtbValue.Text
        End Get
        Set(ByVal value As String)
            rtbValue.Text = value
        End Set
    End Property
#End Region

    Public Sub SetValueFocus()
        rtbValue.Focus()
    End Sub

    Private Sub rtbValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbValue.KeyPress
        ' The filter is tested before the Enter check, so a FilterKeys string that contains a
        ' carriage return swallows Enter and stops OnOK from firing.
        If pr_filterKeys.Contains(e.KeyChar) Then
            e.Handled = True
        ElseIf e.KeyChar = Chr(13) Then
            RaiseEvent OnOK(pr_action)
        End If
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ttMain.SetToolTip(pbAccept, "OK")

    End Sub

    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        RaiseEvent OnOK(pr_action)
    End Sub

    ''' <summary>
    ''' The button's colour tracks the pointer: Silver on hover, LightGray while pressed, Silver
    ''' again on release because the pointer is still over it, and WhiteSmoke once it leaves.
    ''' </summary>
    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub ucText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' On every Resize after the first, each child's value is worked out from its recorded
        ' default and the control's new width and height.
        If pr_resizeSet Then
            labTitle.Top = pr_resize.GetTop(labTitle.Name, Me.Height, labTitle.Top)
            labTitle.Left = pr_resize.GetLeft(labTitle.Name, Me.Width, labTitle.Left)
            ' Sizes are narrowed with CShort, which throws an overflow error above 32767 pixels.
            pr_resize.SetFontSize(labTitle, pr_resize.GetFontSize(labTitle.Name, CShort(Me.Width), CShort(Me.Height), labTitle.Font.SizeInPoints))
            rtbValue.Top = pr_resize.GetTop(rtbValue.Name, Me.Height, rtbValue.Top)
            rtbValue.Left = pr_resize.GetLeft(rtbValue.Name, Me.Width, rtbValue.Left)
            pr_resize.SetFontSize(rtbValue, pr_resize.GetFontSize(rtbValue.Name, CShort(Me.Width), CShort(Me.Height), rtbValue.Font.SizeInPoints))
            rtbValue.Height = pr_resize.GetHeight(rtbValue.Name, Me.Height, rtbValue.Height)
            rtbValue.Width = pr_resize.GetWidth(rtbValue.Name, Me.Width, rtbValue.Width)
            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
        Else
            ' The first Resize moves nothing; it only stores the current layout as the baseline.
            ' The label is stored with zero width and height and the button with zero font size,
            ' matching the properties that the other branch leaves untouched for each of them.
            pr_resize = New daResize(CShort(Me.Width), CShort(Me.Height))
            pr_resize.AddControlDefaults(labTitle.Name, labTitle.Font.Size, 0, 0, labTitle.Top, labTitle.Left)
            pr_resize.AddControlDefaults(rtbValue.Name, rtbValue.Font.Size, rtbValue.Width, rtbValue.Height, rtbValue.Top, rtbValue.Left)
            pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            pr_resizeSet = True
        End If
    End Sub
End Class
End Namespace
