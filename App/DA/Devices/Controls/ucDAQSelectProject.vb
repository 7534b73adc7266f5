' A user control where the user picks a project from a combo box or types one in, then confirms
' with pbAccept or backs out with pbCancel; the parent learns the outcome only through the
' OnSelect and OnCancel events. The remembered text in pr_projectText keeps the combo's selection
' consistent whether ProjectText or ProjectsDT is set first. The first Resize event records every
' child control's layout as a baseline, and each later Resize scales positions, sizes and
' label/combo fonts from that baseline.
Namespace DA.Devices.Controls
Public Class ucDAQSelectProject

#Region " CONTROL EVENTS "

    Public Event OnCancel()
    ''' <summary>
    ''' Carries the combo's Text, which can be a typed name that matches no list item.
    ''' </summary>
    Public Event OnSelect(ByVal pProjectCode As String)

#End Region

#Region "PROPERTIES"

    ''' <summary>
    ''' Shared by the ProjectText setter, the ProjectsDT setter and pbAccept_Click; the constructor
    ''' starts it as "".
    ''' </summary>
    Protected pr_projectText As String
    Public Property ProjectText() As String
        Get
            ProjectText = pr_projectText
        End Get
        Set(ByVal pValue As String)
            ' Compared with the remembered value, not the combo, so assigning the same value again
            ' leaves any unaccepted typing in the combo untouched.
            If pValue <> pr_projectText Then
                ' Cleared first so a failed lookup never leaves an earlier item selected.
                rcbProject.SelectedIndex = -1
                If pValue > "" Then
                    ' Linear search on displayed item text; with duplicates the first match wins.
                    For i = 0 To rcbProject.Items.Count - 1
                        If rcbProject.GetItemText(rcbProject.Items(i)) = pValue Then
                            rcbProject.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    ' No item matched, so show the value as free text, e.g. "X" missing from the
                    ' list leaves SelectedIndex at -1 and Text "X".
                    If rcbProject.SelectedIndex = -1 Then
                        rcbProject.Text = pValue
                    End If
                Else
                    rcbProject.Text = pValue
                End If
                ' Remembered even when no item matched, so a later ProjectsDT assignment can still
                ' select it.
                pr_projectText = pValue
            End If
        End Set
    End Property

    Public Property ProjectsDT() As DataTable
        Get
            ProjectsDT = rcbProject.DataSource
        End Get
        Set(ByVal pValue As DataTable)
            ' Rebinding replaces the items, so the remembered text is looked up again; unlike the
            ' ProjectText setter, a miss does not write the text into the combo.
            rcbProject.DataSource = pValue
            If pr_projectText > "" Then
                For i = 0 To rcbProject.Items.Count - 1
                    If rcbProject.GetItemText(rcbProject.Items(i)) = pr_projectText Then
                        rcbProject.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        End Set
    End Property
#End Region

#Region "PRIVATE"

    ''' <summary>
    ''' Stays False until the first Resize has captured the baseline layout.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As TeltaVan.Utilities.daResize

#End Region

    ''' <summary>
    ''' Tooltip texts come from resources; the message label starts blank until a failed accept.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rlMessage.Text = ""
        ttMain.SetToolTip(pbCancel, My.Resources.SP_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.SP_ttMainSetToolTipStart)
        pr_projectText = ""


    End Sub

    ''' <summary>
    ''' Only signals the parent; the combo and remembered text are left as they are.
    ''' </summary>
    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub

    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        ' Empty text is refused with a message, focus and beep, and no event is raised.
        If rcbProject.Text = "" Then
            rlMessage.Text = My.Resources.SP_rbStartProjectName
            rcbProject.Focus()
            Beep()
            Exit Sub
        End If
        ' Remembered before raising OnSelect so that a handler reassigning ProjectText with the
        ' same value changes nothing.
        pr_projectText = rcbProject.Text
        RaiseEvent OnSelect(rcbProject.Text)
    End Sub

#Region "COLOR CHANGES"

    ''' <summary>
    ''' Pressed shows LightGray, hovering Silver, leaving WhiteSmoke; MouseUp returns to the hover
    ''' colour because the pointer is still over the button.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub


    Private Sub pbCancel_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub

#End Region

    ''' <summary>
    ''' Every control is looked up by its Name, so a renamed control must use the same Name here and
    ''' in AddControlDefaults.
    ''' </summary>
    Private Sub ucDAQSelectProject_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If pr_resizeSet Then
            rcbProject.Top = pr_resize.GetTop(rcbProject.Name, Me.Height, rcbProject.Top)
            rcbProject.Left = pr_resize.GetLeft(rcbProject.Name, Me.Width, rcbProject.Left)
            ' Fonts are scaled only for the combo and labels; the two buttons have no font entry.
            pr_resize.SetFontSize(rcbProject, pr_resize.GetFontSize(rcbProject.Name, Me.Width, Me.Height, rcbProject.Font.SizeInPoints))
            rcbProject.Height = pr_resize.GetHeight(rcbProject.Name, Me.Height, rcbProject.Height)
            rcbProject.Width = pr_resize.GetWidth(rcbProject.Name, Me.Width, rcbProject.Width)

            rlMessage.Top = pr_resize.GetTop(rlMessage.Name, Me.Height, rlMessage.Top)
            rlMessage.Left = pr_resize.GetLeft(rlMessage.Name, Me.Width, rlMessage.Left)
            pr_resize.SetFontSize(rlMessage, pr_resize.GetFontSize(rlMessage.Name, Me.Width, Me.Height, rlMessage.Font.SizeInPoints))
            rlMessage.Height = pr_resize.GetHeight(rlMessage.Name, Me.Height, rlMessage.Height)
            rlMessage.Width = pr_resize.GetWidth(rlMessage.Name, Me.Width, rlMessage.Width)

            rlProjectL.Top = pr_resize.GetTop(rlProjectL.Name, Me.Height, rlProjectL.Top)
            rlProjectL.Left = pr_resize.GetLeft(rlProjectL.Name, Me.Width, rlProjectL.Left)
            pr_resize.SetFontSize(rlProjectL, pr_resize.GetFontSize(rlProjectL.Name, Me.Width, Me.Height, rlProjectL.Font.SizeInPoints))
            rlProjectL.Height = pr_resize.GetHeight(rlProjectL.Name, Me.Height, rlProjectL.Height)
            rlProjectL.Width = pr_resize.GetWidth(rlProjectL.Name, Me.Width, rlProjectL.Width)

            pbCancel.Top = pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top)
            pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left)
            pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height)
            pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width)

            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
        Else
            ' The first call uses the current size as the baseline and does no scaling itself.
            pr_resize = New TeltaVan.Utilities.daResize(Me.Width, Me.Height)
            pr_resize.AddControlDefaults(rcbProject.Name, rcbProject.Font.Size, rcbProject.Width, rcbProject.Height, rcbProject.Top, rcbProject.Left)
            pr_resize.AddControlDefaults(rlProjectL.Name, rlProjectL.Font.Size, rlProjectL.Width, rlProjectL.Height, rlProjectL.Top, rlProjectL.Left)
            pr_resize.AddControlDefaults(rlMessage.Name, rlMessage.Font.Size, rlMessage.Width, rlMessage.Height, rlMessage.Top, rlMessage.Left)
            ' A font size of 0 is registered for the buttons, which never have their font
            ' rescaled.
            pr_resize.AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
            pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            ' Later Resize events take the scaling branch above.
            pr_resizeSet = True
        End If
        
    End Sub
End Class
End Namespace
