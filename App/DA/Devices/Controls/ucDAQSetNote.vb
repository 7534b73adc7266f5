' A user control for editing the note of a named sample that reports the result through events.
' Callers fill it with SetSampleName and SetParameter, or empty it with Clear, then handle
' OnConfigure, which carries the text box contents when the accept picture box is clicked, or
' OnCancel. The two picture boxes act as buttons by changing back color on hover and press. The
' first Resize records the current layout in a daResize object, and each later Resize asks it for
' new positions, sizes and font sizes based on the control's current width and height.
Imports TeltaVan.Utilities

Imports Telerik.WinControls.UI

Namespace DA.Devices.Controls
Public Class ucDAQSetNote
    Public Event OnCancel()
    ''' <summary>
    ''' Carries rtbNote.Text exactly as typed, so an empty note arrives as an empty string.
    ''' </summary>
    Public Event OnConfigure(pNote As String)

#Region "Set Note"
    ''' <summary>
    ''' Empties only the note; the sample name label keeps its text.
    ''' </summary>
    Public Sub Clear()
        rtbNote.Text = ""
    End Sub
    Public Sub SetSampleName(ByVal pName As String)
        rlSampleName.Text = pName
    End Sub
    Public Sub SetParameter(ByVal pNote As String)
        rtbNote.Text = pNote
    End Sub

#End Region

#Region "Cancel Note"
    ''' <summary>
    ''' Color scheme shared by both picture boxes: LightGray while pressed, Silver while hovered and
    ''' after release, WhiteSmoke once the pointer leaves.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbAccept_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub
    ''' <summary>
    ''' Same color sequence as pbAccept, so both buttons respond alike.
    ''' </summary>
    Private Sub pbCancel_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' pr_resizeSet stays False until the first Resize has filled pr_resize; until then pr_resize
    ''' is Nothing, so the scaling branch must not run.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As daResize

    Public Sub New()
        InitializeComponent()
        ' Tooltip texts come from the project resources.
        ttMain.SetToolTip(pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.SN_ttMainSetToolTipSave)
    End Sub
    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        RaiseEvent OnConfigure(rtbNote.Text)
    End Sub
    ''' <summary>
    ''' The first Resize only records defaults and moves nothing, so whatever size the control has
    ''' at that moment becomes the baseline for all later scaling.
    ''' </summary>
    Private Sub ucDAQSetNote_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If pr_resizeSet Then
            ' Each control is looked up in pr_resize by its Name, which must match the name used
            ' when its defaults were added.
            rlNote.Top = pr_resize.GetTop(rlNote.Name, Me.Height, rlNote.Top)
            rlNote.Left = pr_resize.GetLeft(rlNote.Name, Me.Width, rlNote.Left)
            ' Only the labels and the text box get a font size step.
            pr_resize.SetFontSize(rlNote, pr_resize.GetFontSize(rlNote.Name, Me.Width, Me.Height, rlNote.Font.SizeInPoints))
            rlNote.Height = pr_resize.GetHeight(rlNote.Name, Me.Height, rlNote.Height)
            rlNote.Width = pr_resize.GetWidth(rlNote.Name, Me.Width, rlNote.Width)

            rlSampleName.Top = pr_resize.GetTop(rlSampleName.Name, Me.Height, rlSampleName.Top)
            rlSampleName.Left = pr_resize.GetLeft(rlSampleName.Name, Me.Width, rlSampleName.Left)
            pr_resize.SetFontSize(rlSampleName, pr_resize.GetFontSize(rlSampleName.Name, Me.Width, Me.Height, rlSampleName.Font.SizeInPoints))
            rlSampleName.Height = pr_resize.GetHeight(rlSampleName.Name, Me.Height, rlSampleName.Height)
            rlSampleName.Width = pr_resize.GetWidth(rlSampleName.Name, Me.Width, rlSampleName.Width)

            rtbNote.Top = pr_resize.GetTop(rtbNote.Name, Me.Height, rtbNote.Top)
            rtbNote.Left = pr_resize.GetLeft(rtbNote.Name, Me.Width, rtbNote.Left)
            pr_resize.SetFontSize(rtbNote, pr_resize.GetFontSize(rtbNote.Name, Me.Width, Me.Height, rtbNote.Font.SizeInPoints))
            rtbNote.Height = pr_resize.GetHeight(rtbNote.Name, Me.Height, rtbNote.Height)
            rtbNote.Width = pr_resize.GetWidth(rtbNote.Name, Me.Width, rtbNote.Width)

            ' The picture boxes are repositioned and resized but get no font step.
            pbCancel.Top = pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top)
            pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left)
            pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height)
            pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width)

            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
        Else
            ' The control's width and height at this first Resize are the reference size.
            pr_resize = New daResize(Me.Width, Me.Height)
            Call pr_resize.AddControlDefaults(rlNote.Name, rlNote.Font.Size, rlNote.Width, rlNote.Height, rlNote.Top, rlNote.Left)
            Call pr_resize.AddControlDefaults(rlSampleName.Name, rlSampleName.Font.Size, rlSampleName.Width, rlSampleName.Height, rlSampleName.Top, rlSampleName.Left)
            Call pr_resize.AddControlDefaults(rtbNote.Name, rtbNote.Font.Size, rtbNote.Width, rtbNote.Height, rtbNote.Top, rtbNote.Left)

            ' A font size of 0 is recorded because no font size is read for the picture boxes.
            Call pr_resize.AddControlDefaults(pbCancel.Name, 0, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
            Call pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            ' Set last, after every control's defaults are in place, so the next Resize finds all
            ' five entries.
            pr_resizeSet = True
        End If
    End Sub


#End Region

End Class
End Namespace
