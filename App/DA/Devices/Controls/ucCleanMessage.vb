' A message panel with an alert picture, a message label, a detail text box shown on demand, and
' accept and info picture buttons that get tooltips at construction. Its first Resize stores every
' child's size and position as the baseline in a daResize object, and each later Resize asks that
' object for new bounds and font sizes based on the panel's current size. Clicking accept hides
' the panel and raises OnOK; clicking info reveals the detail box. Both buttons change background
' color with mouse state.
Imports TeltaVan.Utilities
Imports System.ComponentModel

Namespace DA.Devices.Controls
Public Class ucCleanMessage

#Region " Private Declarations "
    ''' <summary>
    ''' Raised after the panel has hidden itself on accept; it carries no data, so handlers must
    ''' read whatever they need from their own state.
    ''' </summary>
    Public Event OnOK()

    ''' <summary>
    ''' Stays False until the first Resize has recorded the baseline layout; after that it is never
    ''' reset, so the baseline is captured only once per instance.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Holds the baseline sizes recorded on the first Resize; it is Nothing until then.
    ''' </summary>
    Private pr_resize As daResize
#End Region

#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ttMain.SetToolTip(pbAccept, My.Resources.CM_ucCleanMessage)
        ttMain.SetToolTip(pbInfo, My.Resources.CM_ucCleanMessageInfo)

    End Sub
#End Region

#Region " Events "

    Private Sub ucCleanMessage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The branch order matters: the Get calls below need the defaults stored in the Else
        ' branch, so the very first Resize only records the layout as it stands and moves nothing.
        If pr_resizeSet = True Then
            'restore positions and widths/heights
            picAlert.Top = pr_resize.GetTop(picAlert.Name, Me.Height, picAlert.Top)
            picAlert.Left = pr_resize.GetLeft(picAlert.Name, Me.Width, picAlert.Left)
            picAlert.Height = pr_resize.GetHeight(picAlert.Name, Me.Height, picAlert.Height)
            picAlert.Width = pr_resize.GetWidth(picAlert.Name, Me.Width, picAlert.Width)
            rlMsg.Top = pr_resize.GetTop(rlMsg.Name, Me.Height, rlMsg.Top)
            rlMsg.Left = pr_resize.GetLeft(rlMsg.Name, Me.Width, rlMsg.Left)
            rlMsg.Height = pr_resize.GetHeight(rlMsg.Name, Me.Height, rlMsg.Height)
            rlMsg.Width = pr_resize.GetWidth(rlMsg.Name, Me.Width, rlMsg.Width)
            ' The label's font is recomputed from its recorded size for the current width and
            ' height, so text grows and shrinks with the panel.
            pr_resize.SetFontSize(rlMsg, pr_resize.GetFontSize(rlMsg.Name, Me.Width, Me.Height, rlMsg.Font.SizeInPoints))
            ' Only height, width and font are applied to the detail box; its Top and Left are
            ' never changed here, matching the -1 position stored for it below.
            rtbMsg.Height = pr_resize.GetHeight(rtbMsg.Name, Me.Height, rtbMsg.Height)
            rtbMsg.Width = pr_resize.GetWidth(rtbMsg.Name, Me.Width, rtbMsg.Width)
            pr_resize.SetFontSize(rtbMsg, pr_resize.GetFontSize(rtbMsg.Name, Me.Width, Me.Height, rtbMsg.Font.SizeInPoints))
            pbInfo.Top = pr_resize.GetTop(pbInfo.Name, Me.Height, pbInfo.Top)
            pbInfo.Left = pr_resize.GetLeft(pbInfo.Name, Me.Width, pbInfo.Left)
            pbInfo.Height = pr_resize.GetHeight(pbInfo.Name, Me.Height, pbInfo.Height)
            pbInfo.Width = pr_resize.GetWidth(pbInfo.Name, Me.Width, pbInfo.Width)
            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)
        Else
            'set all the defaults for resize
            pr_resize = New daResize(CShort(Me.Width), CShort(Me.Height))
            ' Font size 0 is stored for the picture controls because their fonts are never resized
            ' in the branch above.
            pr_resize.AddControlDefaults(picAlert.Name, 0, CShort(picAlert.Width), CShort(picAlert.Height), CShort(picAlert.Top), CShort(picAlert.Left))
            pr_resize.AddControlDefaults(rlMsg.Name, rlMsg.Font.Size, CShort(rlMsg.Width), CShort(rlMsg.Height), CShort(rlMsg.Top), CShort(rlMsg.Left))
            ' The detail box gets -1 for top and left, since only its size is restored on later
            ' resizes.
            pr_resize.AddControlDefaults(rtbMsg.Name, rtbMsg.Font.Size, CShort(rtbMsg.Width), CShort(rtbMsg.Height), CShort(-1), CShort(-1))
            pr_resize.AddControlDefaults(pbInfo.Name, 0, CShort(pbInfo.Width), CShort(pbInfo.Height), CShort(pbInfo.Top), CShort(pbInfo.Left))
            pr_resize.AddControlDefaults(pbAccept.Name, 0, CShort(pbAccept.Width), CShort(pbAccept.Height), CShort(pbAccept.Top), CShort(pbAccept.Left))
            'set this up so it doesn't set the defaults every resize
            pr_resizeSet = True
        End If
    End Sub

    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        ' The panel hides before OnOK is raised, so handlers already see it invisible.
        Me.Visible = False
        'fire the event back to caller that we are done and no longer need the page (if deleting)
        RaiseEvent OnOK()
    End Sub

    Private Sub pbInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbInfo.Click
        ' The info button can only show the detail box; hiding it again goes through InfoVisible.
        rtbMsg.Visible = True
    End Sub

    ''' <summary>
    ''' Lets the owner show or hide the detail box directly, for example to reset it before reuse.
    ''' </summary>
    Public Property InfoVisible() As Boolean
        Set(ByVal value As Boolean)
            rtbMsg.Visible = value
        End Set
        Get
            Return rtbMsg.Visible
        End Get
    End Property

    ''' <summary>
    ''' Accept button feedback: hover sets Silver, pressing sets LightGray, releasing returns to
    ''' Silver, and leaving restores WhiteSmoke.
    ''' </summary>
    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' The info button follows the same color scheme as the accept button.
    ''' </summary>
    Private Sub pbInfo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbInfo.MouseDown
        pbInfo.BackColor = Color.LightGray
    End Sub

    Private Sub pbInfo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbInfo.MouseEnter
        pbInfo.BackColor = Color.Silver
    End Sub

    Private Sub pbInfo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbInfo.MouseLeave
        pbInfo.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbInfo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbInfo.MouseUp
        pbInfo.BackColor = Color.Silver
    End Sub

#End Region

End Class
End Namespace
