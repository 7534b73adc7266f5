' Provides one step of a dialog that reports whether a remote service is reachable. The step shows
' a status image, an info label, and Cancel/Accept buttons. Clicks are only passed on to the host
' as events. The host drives the display by calling SetServiceStatus, which may be called from any
' thread. On resize, the first Resize event records each child's geometry as the baseline in a
' daResize object, and every later Resize asks that object for new positions, sizes and title/info
' font sizes.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Public Class ucDAQWTC3_CheckService

    ''' <summary>
    ''' These are the only outputs of the control: OnCancel comes from pbCancel, OnNext from
    ''' pbAccept, and OnCheckService from clicking rbCheckService. The control performs no action of
    ''' its own for any of them.
    ''' </summary>
    Public Event OnCancel()
    Public Event OnNext()
    Public Event OnCheckService()

    ''' <summary>
    ''' Stays False until the first Resize has stored the baseline, and selects which branch of the
    ''' Resize handler runs.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As daResize
    ''' <summary>
    ''' Fonts created here for rlTitle and labInfo are kept so the previous one can be disposed on
    ''' the next resize. Both are Nothing until the first scaled font exists, so the designer's
    ''' original fonts are never disposed by this code.
    ''' </summary>
    Private pr_titleFont As Font = Nothing
    Private pr_infoFont As Font = Nothing

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        Me.ttMain.SetToolTip(Me.pbCancel, My.Resources.SN_ttMainSetToolTipCancel)

        Me.ttMain.SetToolTip(Me.pbAccept, My.Resources.SN_ttMainSetToolTipSave)

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().

    End Sub

    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub

    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        RaiseEvent OnNext()
    End Sub

    'Ridimensiona controlli in base alle dimensioni finestra
    Private Sub ucDAQWTC3_CheckService_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
        ' Whatever size the control has at its first Resize becomes the reference. Scaling
        ' therefore only happens from the second Resize onward.
        If (pr_resizeSet) Then
            ' Each call passes the control's name, the matching dimension of this control (Height
            ' for Top/Height, Width for Left/Width) and the control's current value.
            Me.rlTitle.Top = pr_resize.GetTop(Me.rlTitle.Name, Me.Height, Me.rlTitle.Top)
            Me.rlTitle.Left = pr_resize.GetLeft(Me.rlTitle.Name, Me.Width, Me.rlTitle.Left)
            ' The old font is disposed only after the label points at the new one, so the label
            ' never holds a disposed font.
            Dim oldTitleFont As Font = pr_titleFont
            ' The font size depends on both Width and Height. Family and style are kept, and only
            ' the size changes.
            pr_titleFont = New Font(Me.rlTitle.Font.FontFamily, pr_resize.GetFontSize(Me.rlTitle.Name, Me.Width, Me.Height, Me.rlTitle.Font.SizeInPoints), Me.rlTitle.Font.Style)
            Me.rlTitle.Font = pr_titleFont
            If (oldTitleFont IsNot Nothing) Then oldTitleFont.Dispose()
            Me.rlTitle.Height = pr_resize.GetHeight(Me.rlTitle.Name, Me.Height, Me.rlTitle.Height)
            Me.rlTitle.Width = pr_resize.GetWidth(Me.rlTitle.Name, Me.Width, Me.rlTitle.Width)

            Me.rbCheckService.Top = pr_resize.GetTop(Me.rbCheckService.Name, Me.Height, Me.rbCheckService.Top)
            Me.rbCheckService.Left = pr_resize.GetLeft(Me.rbCheckService.Name, Me.Width, Me.rbCheckService.Left)
            Me.rbCheckService.Height = pr_resize.GetHeight(Me.rbCheckService.Name, Me.Height, Me.rbCheckService.Height)
            Me.rbCheckService.Width = pr_resize.GetWidth(Me.rbCheckService.Name, Me.Width, Me.rbCheckService.Width)

            Me.labInfo.Top = pr_resize.GetTop(Me.labInfo.Name, Me.Height, Me.labInfo.Top)
            Me.labInfo.Left = pr_resize.GetLeft(Me.labInfo.Name, Me.Width, Me.labInfo.Left)
            Dim oldInfoFont As Font = pr_infoFont
            pr_infoFont = New Font(Me.labInfo.Font.FontFamily, pr_resize.GetFontSize(Me.labInfo.Name, Me.Width, Me.Height, Me.labInfo.Font.SizeInPoints), Me.labInfo.Font.Style)
            Me.labInfo.Font = pr_infoFont
            If (oldInfoFont IsNot Nothing) Then oldInfoFont.Dispose()
            Me.labInfo.Height = pr_resize.GetHeight(Me.labInfo.Name, Me.Height, Me.labInfo.Height)
            Me.labInfo.Width = pr_resize.GetWidth(Me.labInfo.Name, Me.Width, Me.labInfo.Width)

            Me.pbCancel.Top = pr_resize.GetTop(Me.pbCancel.Name, Me.Height, Me.pbCancel.Top)
            Me.pbCancel.Left = pr_resize.GetLeft(Me.pbCancel.Name, Me.Width, Me.pbCancel.Left)
            Me.pbCancel.Height = pr_resize.GetHeight(Me.pbCancel.Name, Me.Height, Me.pbCancel.Height)
            Me.pbCancel.Width = pr_resize.GetWidth(Me.pbCancel.Name, Me.Width, Me.pbCancel.Width)

            Me.pbAccept.Top = pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top)
            Me.pbAccept.Left = pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left)
            Me.pbAccept.Height = pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height)
            Me.pbAccept.Width = pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width)

        Else
            ' Baseline branch: records the current control size and each child's font size, width,
            ' height, top and left under its Name. Later lookups rely on those names.
            pr_resize = New daResize(Me.Width, Me.Height)

            pr_resize.AddControlDefaults(Me.rlTitle.Name, Me.rlTitle.Font.Size, Me.rlTitle.Width, Me.rlTitle.Height, Me.rlTitle.Top, Me.rlTitle.Left)
            pr_resize.AddControlDefaults(Me.labInfo.Name, Me.labInfo.Font.Size, Me.labInfo.Width, Me.labInfo.Height, Me.labInfo.Top, Me.labInfo.Left)
            ' The image and the two buttons are registered with font size 0, because their fonts
            ' are never rescaled in the branch above.
            pr_resize.AddControlDefaults(Me.rbCheckService.Name, 0, Me.rbCheckService.Width, Me.rbCheckService.Height, Me.rbCheckService.Top, Me.rbCheckService.Left)

            pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, Me.pbCancel.Width, Me.pbCancel.Height, Me.pbCancel.Top, Me.pbCancel.Left)
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)
            ' Set only after every child is registered, so later resizes find defaults for all
            ' five names.
            pr_resizeSet = True
        End If
    End Sub

    ''' <summary>
    ''' The signature matches SetServiceStatus so the method can be re-invoked on the UI thread with
    ''' the same arguments.
    ''' </summary>
    Public Delegate Sub SetServiceStatusCallback(pCheckingService As Boolean, pCheckingStatus As Int16, pServiceEnabled As Boolean)
    Public Sub SetServiceStatus(pCheckingService As Boolean, pCheckingStatus As Int16, pServiceEnabled As Boolean)
        ' A call from another thread re-runs this method through Me.Invoke, which waits for the UI
        ' thread to finish. Any exception from Invoke is swallowed, so the display is left as it
        ' was and the caller is not told.
        If Me.labInfo.InvokeRequired Then
            Dim d As New SetServiceStatusCallback(AddressOf SetServiceStatus)
            Try
                Me.Invoke(d, New Object() {pCheckingService, pCheckingStatus, pServiceEnabled})
            Catch ex As Exception
            End Try
        Else
            ' While checking, pCheckingStatus picks an image: 1 shows SERVER_OFF and 2 to 5 show
            ' SEARCH1 to SEARCH4. For example, 3 gives SERVER_SEARCH2. Any other value leaves the
            ' previous image, but the text is still set.
            If (pCheckingService) Then
                Select Case pCheckingStatus
                    Case 1
                        Me.rbCheckService.Image = My.Resources.SERVER_OFF
                    Case 2
                        Me.rbCheckService.Image = My.Resources.SERVER_SEARCH1
                    Case 3
                        Me.rbCheckService.Image = My.Resources.SERVER_SEARCH2
                    Case 4
                        Me.rbCheckService.Image = My.Resources.SERVER_SEARCH3
                    Case 5
                        Me.rbCheckService.Image = My.Resources.SERVER_SEARCH4
                End Select

                Me.labInfo.Text = "Checking connection"
            Else
                ' Once checking ends, pCheckingStatus is ignored and only pServiceEnabled chooses
                ' between the "on" image with the automatic-send message and the "off" image with
                ' the manual-send message.
                If (pServiceEnabled) Then
                    Me.rbCheckService.Image = My.Resources.SERVER_ON
                    Me.labInfo.Text = "ElviZo Service is available." & vbCrLf & "The certification will be sent automatically."
                Else
                    Me.rbCheckService.Image = My.Resources.SERVER_OFF
                    Me.labInfo.Text = "ElviZo Service is not available." & vbCrLf & "The certification must be sent manually."
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Button feedback: Enter and MouseUp set Silver, MouseDown sets LightGray, and Leave restores
    ''' WhiteSmoke. A press released over the button therefore returns to the hover colour.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(sender As Object, e As EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' Same colour sequence as pbAccept, applied to pbCancel.
    ''' </summary>
    Private Sub pbCancel_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(sender As Object, e As EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(sender As Object, e As EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' Only raises the event. Nothing changes on screen until the host calls SetServiceStatus.
    ''' </summary>
    Private Sub rbCheckService_Click(sender As Object, e As EventArgs) Handles rbCheckService.Click
        RaiseEvent OnCheckService()
    End Sub
End Class
End Namespace
