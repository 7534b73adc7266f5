' A user control for one step of a flow that shows whether a key is inserted, used or registered,
' and lets the user accept or cancel. Outside code drives its display through Clear and SetISOKey,
' which both move themselves onto the UI thread with Invoke when called from another thread. The
' control answers by raising OnCancel, or OnNext with the registered flag stored by the last Clear
' or SetISOKey. The first Resize records each child's geometry in a daResize, and later resizes
' recompute the children's layout from it.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Public Class ucDAQWTC1_CheckISOKey
    ''' <summary>
    ''' Nothing until the first Resize, so pr_resizeSet must be checked before any use.
    ''' </summary>
    Private pr_resize As daResize
    Private pr_resizeSet As Boolean = False
    Delegate Sub ClearCallback()
    Sub Clear()
        ' When this is true, Me.Invoke re-runs Clear on the UI thread and blocks until it
        ' finishes, and that second call takes the Else branch.
        If Me.labInfo.InvokeRequired Then
            Dim _d As New ClearCallback(AddressOf Clear)
            ' Exceptions from Invoke are caught and ignored, so if marshalling fails the display
            ' stays as it was and the caller is not told.
            Try
                Me.Invoke(_d, New Object() {})
            Catch _ex As Exception
            End Try
        Else
            ' Restores the starting state: Cancel usable, insert prompt shown, key picture hidden,
            ' and Accept disabled with its disabled image.
            pbCancel.Enabled = True
            pbInsertISOKey.Visible = True
            pbISOKey.Visible = False
            pbAccept.Enabled = False
            pbAccept.Image = My.Resources.OkDisabled
            labInfo.Text = "Waiting check"
            ' Without this reset, OnNext could pass on the registered status of a key from an
            ' earlier call.
            pr_registeredKey = False
        End If
    End Sub

    Delegate Sub SetISOKeyCallback(ByVal pInsertedKey As Boolean, ByVal pUsedKey As Boolean, ByVal pKeyText As String, ByVal pKeyInfo As String, ByVal pRegisteredKey As Boolean)
    ''' <summary>
    ''' pKeyInfo replaces labInfo's text in both branches, while pKeyText is used only when a key is
    ''' inserted.
    ''' </summary>
    Sub SetISOKey(ByVal pInsertedKey As Boolean, ByVal pUsedKey As Boolean, ByVal pKeyText As String, ByVal pKeyInfo As String, ByVal pRegisteredKey As Boolean)
        If Me.labInfo.InvokeRequired Then
            Dim _d As New SetISOKeyCallback(AddressOf SetISOKey)
            Try
                Me.Invoke(_d, New Object() {pInsertedKey, pUsedKey, pKeyText, pKeyInfo, pRegisteredKey})
            Catch _ex As Exception
            End Try
        Else
            pbInsertISOKey.Visible = False
            If (pInsertedKey) Then
                ' Accept stays blocked only for a key that is used and not registered. For
                ' example, used=True and registered=True shows the inserted image with Accept
                ' enabled, while used=True and registered=False shows the used image with Accept
                ' disabled.
                If pUsedKey And Not pRegisteredKey Then
                    pbISOKey.Image = My.Resources.chiavetta_usata
                    pbAccept.Enabled = False
                    pbAccept.Image = My.Resources.OkDisabled
                Else
                    pbISOKey.Image = My.Resources.chiavetta_inserita
                    pbAccept.Enabled = True
                    pbAccept.Image = My.Resources.Ok
                End If
                pbISOKey.Text = pKeyText
                pbISOKey.Visible = True
            Else
                ' With no key inserted, this matches Clear except that Cancel's state is left as
                ' it is.
                pbISOKey.Visible = False
                pbAccept.Enabled = False
                pbAccept.Image = My.Resources.OkDisabled
                pbInsertISOKey.Visible = True
            End If
            labInfo.Text = pKeyInfo
            ' Stored even when no key is inserted, and handed out later by pbAccept_Click.
            pr_registeredKey = pRegisteredKey
        End If
    End Sub

    ''' <summary>
    ''' The tooltips are set after InitializeComponent because ttMain and the buttons only exist
    ''' once it has run.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le opportune istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.SN_ttMainSetToolTipSave)

    End Sub
    Private pr_registeredKey As Boolean
#Region "Eventi di pressione pulsanti"

    Public Event OnCancel()
    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub

    Public Event OnNext(pRegisteredKey As Boolean)
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        ' Both buttons are disabled before the event is raised, so repeated clicks cannot raise
        ' OnNext twice. Only Clear re-enables Cancel.
        pbCancel.Enabled = False
        pbAccept.Enabled = False
        RaiseEvent OnNext(pr_registeredKey)
    End Sub

#End Region
#Region "ucDAQWTC1_CheckISOKey"

    ''' <summary>
    ''' The buttons give visual feedback: Silver on hover and on release, LightGray while pressed,
    ''' WhiteSmoke after the pointer leaves. pbCancel's handlers below do the same.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(sender As Object, e As EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseDown(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(sender As Object, e As EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(sender As Object, e As EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = Color.Silver
    End Sub
#End Region

    Private Sub ucDAQWTC1_CheckISOKey_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        ' Each later resize passes the control's current Width or Height and the child's current
        ' value to pr_resize for each of the six children.
        If pr_resizeSet Then
            rlTitle.Top = pr_resize.GetTop(rlTitle.Name, Me.Height, rlTitle.Top)
            rlTitle.Left = pr_resize.GetLeft(rlTitle.Name, Me.Width, rlTitle.Left)
            ' Only rlTitle and labInfo get a font size, since the picture boxes were registered
            ' without one.
            pr_resize.SetFontSize(rlTitle, pr_resize.GetFontSize(rlTitle.Name, Me.Width, Me.Height, rlTitle.Font.SizeInPoints))
            rlTitle.Height = pr_resize.GetHeight(rlTitle.Name, Me.Height, rlTitle.Height)
            rlTitle.Width = pr_resize.GetWidth(rlTitle.Name, Me.Width, rlTitle.Width)

            pbInsertISOKey.Top = pr_resize.GetTop(pbInsertISOKey.Name, Me.Height, pbInsertISOKey.Top)
            pbInsertISOKey.Left = pr_resize.GetLeft(pbInsertISOKey.Name, Me.Width, pbInsertISOKey.Left)
            pbInsertISOKey.Height = pr_resize.GetHeight(pbInsertISOKey.Name, Me.Height, pbInsertISOKey.Height)
            pbInsertISOKey.Width = pr_resize.GetWidth(pbInsertISOKey.Name, Me.Width, pbInsertISOKey.Width)

            pbISOKey.Top = pr_resize.GetTop(pbISOKey.Name, Me.Height, pbISOKey.Top)
            pbISOKey.Left = pr_resize.GetLeft(pbISOKey.Name, Me.Width, pbISOKey.Left)
            pbISOKey.Height = pr_resize.GetHeight(pbISOKey.Name, Me.Height, pbISOKey.Height)
            pbISOKey.Width = pr_resize.GetWidth(pbISOKey.Name, Me.Width, pbISOKey.Width)

            labInfo.Top = pr_resize.GetTop(labInfo.Name, Me.Height, labInfo.Top)
            labInfo.Left = pr_resize.GetLeft(labInfo.Name, Me.Width, labInfo.Left)
            pr_resize.SetFontSize(labInfo, pr_resize.GetFontSize(labInfo.Name, Me.Width, Me.Height, labInfo.Font.SizeInPoints))
            labInfo.Height = pr_resize.GetHeight(labInfo.Name, Me.Height, labInfo.Height)
            labInfo.Width = pr_resize.GetWidth(labInfo.Name, Me.Width, labInfo.Width)

            pbCancel.Top = pr_resize.GetTop(pbCancel.Name, Me.Height, pbCancel.Top)
            pbCancel.Left = pr_resize.GetLeft(pbCancel.Name, Me.Width, pbCancel.Left)
            pbCancel.Height = pr_resize.GetHeight(pbCancel.Name, Me.Height, pbCancel.Height)
            pbCancel.Width = pr_resize.GetWidth(pbCancel.Name, Me.Width, pbCancel.Width)

            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)

        Else
            ' The first Resize only records state and moves nothing, so the control's size at that
            ' moment becomes the reference for all later layouts.
            pr_resize = New daResize(Me.Width, Me.Height)
            pr_resize.AddControlDefaults(rlTitle.Name, rlTitle.Font.Size, rlTitle.Width, rlTitle.Height, rlTitle.Top, rlTitle.Left)
            pr_resize.AddControlDefaults(labInfo.Name, labInfo.Font.Size, labInfo.Width, labInfo.Height, labInfo.Top, labInfo.Left)
            ' The picture boxes are registered with Nothing as their font size, and the other
            ' branch never sets their fonts.
            pr_resize.AddControlDefaults(pbInsertISOKey.Name, Nothing, pbInsertISOKey.Width, pbInsertISOKey.Height, pbInsertISOKey.Top, pbInsertISOKey.Left)
            pr_resize.AddControlDefaults(pbISOKey.Name, Nothing, pbISOKey.Width, pbISOKey.Height, pbISOKey.Top, pbISOKey.Left)
            pr_resize.AddControlDefaults(pbCancel.Name, Nothing, pbCancel.Width, pbCancel.Height, pbCancel.Top, pbCancel.Left)
            pr_resize.AddControlDefaults(pbAccept.Name, Nothing, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            pr_resizeSet = True
        End If
    End Sub

End Class
End Namespace
