' A reusable input panel that shows a title, a subtitle and one text entry box, with accept and
' cancel buttons. The host sets Type, FilterKeys and Action, then listens for OnOK and OnCancel,
' which both hand back the Action string so one handler can serve several prompts. Keystrokes are
' screened by the blocked-key list first and then by the numeric rules for type "I" or "R". The
' first Resize event records every child's geometry as a baseline in a daResize instance, and each
' later Resize rescales the children from that baseline.
Namespace DA.Devices.Controls
Public Class ucValue

    Private pr_action As String
    Private pr_data As String
    Private pr_type As String
    ''' <summary>
    ''' Starts empty, so no key is blocked until the host supplies characters to reject.
    ''' </summary>
    Private pr_filterKeys As String = ""

    ''' <summary>
    ''' Stays False until the first Resize has recorded the baseline layout; pr_resize is only
    ''' created at that point.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As TeltaVan.Utilities.daResize

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must follow InitializeComponent, because the tooltip component and the accept
        ' button do not exist before it runs.
        Me.ttMain.SetToolTip(Me.pbAccept, "OK")
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#Region "Properties"

    Public Property FilterKeys() As String
        Get
            Return pr_filterKeys
        End Get
        Set(ByVal Value As String)
            pr_filterKeys = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return pr_type
        End Get
        Set(ByVal Value As String)
            pr_type = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Me.labTitle.Text
        End Get
        Set(ByVal Value As String)
            Me.labTitle.Text = Value
        End Set
    End Property

    Public Property SubTitle() As String
        Get
            Return Me.lbSubtitle.Text
        End Get
        Set(ByVal Value As String)
            Me.lbSubtitle.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' PasswordChar is a Char, so only the first character of the assigned string takes effect.
    ''' </summary>
    Public Property PwdChar() As String
        Get
            Return Me.rtbValue.PasswordChar
        End Get
        Set(ByVal Value As String)
            Me.rtbValue.PasswordChar = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned as is; nothing in this control reads it.
    ''' </summary>
    Public Property DataName() As String
        Get
            Return pr_data
        End Get
        Set(ByVal Value As String)
            pr_data = Value
        End Set
    End Property

    Public Property Action() As String
        Get
            Return pr_action
        End Get
        Set(ByVal Value As String)
            pr_action = Value
        End Set
    End Property

    ''' <summary>
    ''' This is the raw box text; for type "R" the decimal separator is always a comma, because of
    ''' the key handling below.
    ''' </summary>
    Public Property Value() As String
        Get
            Return Me.rtbValue.Text
        End Get
        Set(ByVal Value As String)
            Me.rtbValue.Text = Value
        End Set
    End Property

#End Region

    Public Sub SetValueFocus()
        Me.rtbValue.Focus()
    End Sub

#Region "Events"


    ''' <summary>
    ''' Raised both by Enter in the entry box and by a click on the accept button, each time
    ''' carrying the current Action.
    ''' </summary>
    Public Event OnOK(ByVal pAction As String)

    Private Sub rtbValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rtbValue.KeyPress
        ' The blocked list is checked before anything else, so a character listed here is
        ' swallowed even if it is Enter or backspace.
        If Me.pr_filterKeys.Contains(e.KeyChar) Then
            e.Handled = True
        Else
            ' Enter raises OnOK without setting Handled. Backspace (Chr(8)) skips the type rules
            ' so deleting still works in numeric modes.
            If e.KeyChar = Chr(13) Then
                RaiseEvent OnOK(Me.pr_action)
            ElseIf e.KeyChar = Chr(8) Then
            Else
                Select Case Me.pr_type
                    Case "I"
                        ' The separate "0" test plus the "1"–"9" range admits exactly the digits
                        ' 0–9, plus the minus sign.
                        If (Not e.KeyChar = "0") AndAlso (e.KeyChar < "1" Or e.KeyChar > "9") AndAlso Not e.KeyChar = "-" Then
                            e.Handled = True
                        Else
                            ' A minus wipes the box before the key is inserted, so typing "-" over
                            ' "42" leaves just "-", a fresh negative entry.
                            If e.KeyChar = "-" Then
                                Me.rtbValue.Text = ""
                            End If
                        End If
                    Case "R"
                        ' Same digit and minus rules as "I", with "." and "," also admitted as
                        ' decimal separators.
                        If (Not e.KeyChar = "0") AndAlso (e.KeyChar < "1" Or e.KeyChar > "9") AndAlso Not e.KeyChar = "-" AndAlso Not e.KeyChar = "," AndAlso Not e.KeyChar = "." Then
                            e.Handled = True
                        Else
                            If e.KeyChar = "." OrElse e.KeyChar = "," Then
                                ' Either separator is stored as a comma, so checking for a comma
                                ' finds one typed as "." too: "3" then "." gives "3,", and a
                                ' following "," or "." is rejected.
                                If ((Me.rtbValue.Text.IndexOf(",")) >= 0) Then ' Only allow one decimal separator
                                    e.Handled = True
                                Else
                                    e.KeyChar = ","
                                End If
                            ElseIf e.KeyChar = "-" Then
                                ' As in the integer case, a minus restarts the entry, which also
                                ' removes any earlier separator.
                                Me.rtbValue.Text = ""
                            End If
                        End If
                    ' Any other type value accepts every key that is not in the blocked list.
                    Case Else
                        'nothing
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancel reports the same Action string that OnOK would, so the host can tell which prompt was
    ''' dismissed.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel(Me.Action)
    End Sub

    Public Event OnCancel(ByVal pAction As String)

    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        RaiseEvent OnOK(Me.Action)
    End Sub

    ''' <summary>
    ''' The accept button shows three shades: WhiteSmoke at rest, Silver under the pointer and after
    ''' release, and LightGray while pressed.
    ''' </summary>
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
    ''' <summary>
    ''' The cancel button uses the same three-shade scheme as the accept button.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = Color.LightGray

    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = Color.Silver
    End Sub


#End Region

    ''' <summary>
    ''' The first call only records the baseline, and every later call rescales from it, so the
    ''' geometry present at the first Resize sets all later proportions.
    ''' </summary>
    Private Sub ucValue_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.pr_resizeSet Then
            'resize
            Me.labTitle.Top = pr_resize.GetTop(Me.labTitle.Name, Me.Height, Me.labTitle.Top)
            Me.labTitle.Left = pr_resize.GetLeft(Me.labTitle.Name, Me.Width, Me.labTitle.Left)
            ' Font is rescaled before height and width are set; each getter is given the control's
            ' name, the panel's current size and the control's present value.
            pr_resize.SetFontSize(Me.labTitle, pr_resize.GetFontSize(Me.labTitle.Name, Me.Width, Me.Height, Me.labTitle.Font.SizeInPoints))
            Me.labTitle.Height = pr_resize.GetHeight(Me.labTitle.Name, Me.Height, Me.labTitle.Height)
            Me.labTitle.Width = pr_resize.GetWidth(Me.labTitle.Name, Me.Width, Me.labTitle.Width)

            ' The subtitle gets a new position and font, but its size is never set here, matching
            ' the zero width and height it was registered with.
            Me.lbSubtitle.Top = pr_resize.GetTop(Me.lbSubtitle.Name, Me.Height, Me.lbSubtitle.Top)
            Me.lbSubtitle.Left = pr_resize.GetLeft(Me.lbSubtitle.Name, Me.Width, Me.lbSubtitle.Left)
            pr_resize.SetFontSize(Me.lbSubtitle, pr_resize.GetFontSize(Me.lbSubtitle.Name, Me.Width, Me.Height, Me.lbSubtitle.Font.SizeInPoints))

            Me.rtbValue.Top = pr_resize.GetTop(Me.rtbValue.Name, Me.Height, Me.rtbValue.Top)
            Me.rtbValue.Left = pr_resize.GetLeft(Me.rtbValue.Name, Me.Width, Me.rtbValue.Left)
            pr_resize.SetFontSize(Me.rtbValue, pr_resize.GetFontSize(Me.rtbValue.Name, Me.Width, Me.Height, Me.rtbValue.Font.SizeInPoints))
            Me.rtbValue.Height = pr_resize.GetHeight(Me.rtbValue.Name, Me.Height, Me.rtbValue.Height)
            Me.rtbValue.Width = pr_resize.GetWidth(Me.rtbValue.Name, Me.Width, Me.rtbValue.Width)

            ' The buttons are moved and resized, but no font scaling is applied to them, matching
            ' their zero font size at registration.
            Me.pbCancel.Top = pr_resize.GetTop(Me.pbCancel.Name, Me.Height, Me.pbCancel.Top)
            Me.pbCancel.Left = pr_resize.GetLeft(Me.pbCancel.Name, Me.Width, Me.pbCancel.Left)
            Me.pbCancel.Height = pr_resize.GetHeight(Me.pbCancel.Name, Me.Height, Me.pbCancel.Height)
            Me.pbCancel.Width = pr_resize.GetWidth(Me.pbCancel.Name, Me.Width, Me.pbCancel.Width)

            Me.pbAccept.Top = pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top)
            Me.pbAccept.Left = pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left)
            Me.pbAccept.Height = pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height)
            Me.pbAccept.Width = pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width)

        Else
            'setup
            pr_resize = New TeltaVan.Utilities.daResize(Me.Width, Me.Height)

            pr_resize.AddControlDefaults(Me.labTitle.Name, Me.labTitle.Font.Size, Me.labTitle.Width, Me.labTitle.Height, Me.labTitle.Top, Me.labTitle.Left)
            ' Zero width and height are registered for the subtitle; the resize branch never sets
            ' its size.
            pr_resize.AddControlDefaults(Me.lbSubtitle.Name, Me.lbSubtitle.Font.Size, 0, 0, Me.lbSubtitle.Top, Me.lbSubtitle.Left)
            pr_resize.AddControlDefaults(Me.rtbValue.Name, Me.rtbValue.Font.Size, Me.rtbValue.Width, Me.rtbValue.Height, Me.rtbValue.Top, Me.rtbValue.Left)
            ' Font size 0 is registered for both buttons, which never have a font size applied.
            pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, Me.pbCancel.Width, Me.pbCancel.Height, Me.pbCancel.Top, Me.pbCancel.Left)
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)

            ' Setting the flag makes this setup run only once, so every later Resize takes the
            ' scaling branch.
            Me.pr_resizeSet = True
        End If
    End Sub
End Class
End Namespace
