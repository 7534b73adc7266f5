' Guides the operator through checking for a primary thermometer key and a connected thermometer
' before moving on. Outside code pushes device state in through SetTermometer and resets the
' screen with Clear; both hop to the UI thread when called from another thread. The control then
' shows the matching pictures, the formatted temperature and a guidance message, and turns the
' accept button on or off. Accept raises OnNext with the flags stored by the last SetTermometer
' call, cancel raises OnCancel, and the shared checkbox raises onSharedChange. The first Resize
' records each child's starting layout, and later resizes rescale the children from that record.
Imports TeltaVan
Imports TeltaVan.Utilities
Namespace DA.Devices.Controls
Public Class ucDAQWTC2_CheckTermometer

    ''' <summary>
    ''' Evento generato quando la finestra va in cancel
    ''' </summary>
    Public Event OnCancel()

    ''' <summary>
    ''' Evento generato quando la finestra va avanti
    ''' </summary>
    Public Event OnNext(ByVal pTermometerKey As Boolean, ByVal pTermometerEnabled As Boolean)

    ''' <summary>
    ''' Raised with True when the shared checkbox is switched on and False otherwise, but not while
    ''' pr_updating is set.
    ''' </summary>
    Public Event onSharedChange(ByVal pShared As Boolean)

#Region "events"

    ''' <summary>
    ''' Key state that OnNext reports. It becomes True only in the key branch of SetTermometer and
    ''' goes back to False in Clear and in the no-key branch.
    ''' </summary>
    Private pr_termometerkey As Boolean
    ''' <summary>
    ''' Copies pTermometerEnabled only when a key is present and is forced to False otherwise, so
    ''' OnNext never reports a thermometer without a key.
    ''' </summary>
    Private pr_termometerenabled As Boolean
#End Region

#Region "methods"

    ''' <summary>
    ''' Set around changes the code itself makes to the checkbox, so the toggle handler can tell
    ''' them apart from user clicks.
    ''' </summary>
    Private pr_updating As Boolean = False

    ''' <summary>
    ''' Brings the control back to its waiting state. It also re-enables cancel, which
    ''' pbAccept_Click disables, so it must run before the control is reused for another check.
    ''' </summary>
    Public Sub Clear()

        ' Called from a worker thread, the method calls itself again through Invoke, which waits
        ' for the UI thread. Any exception from Invoke is swallowed, so the reset is then skipped
        ' without notice.
        If Me.labInfo.InvokeRequired Then
            Dim d As New ClearCallback(AddressOf Clear)
            Try
                Me.Invoke(d, New Object() {})
            Catch ex As Exception
            End Try
        Else

            Me.pbCancel.Enabled = True

            ' Accept starts disabled with the greyed image. Only SetTermometer can enable it
            ' again.
            Me.pbAccept.Image = My.Resources.OkDisabled
            Me.pbAccept.Enabled = False

            Me.pbInsertISOKey.Visible = True
            Me.pbTermometerKey.Visible = False
            Me.pbTermometer.Visible = False
            Me.rlTemperature.Visible = False
            Me.rlUdm.Visible = False

            Me.labInfo.Text = "Waiting check"

            Me.pr_termometerkey = False
            Me.pr_termometerenabled = False

            ' Setting Checked fires ToggleStateChanged. The flag makes that handler return without
            ' raising onSharedChange. The checkbox's visibility is not touched here, so once
            ' SetTermometer has shown it, it stays visible.
            Me.pr_updating = True
            Me.rcbShared.Checked = False
            Me.pr_updating = False

        End If
    End Sub
    Delegate Sub ClearCallback()

#End Region

    ''' <summary>
    ''' Picks one of several screens. With key and thermometer, accept is enabled. With key but no
    ''' thermometer, or with no key, pNextEnabled decides whether the operator may go on manually.
    ''' For example, (True, False, _, _, False, _) leaves accept disabled and asks for the
    ''' thermometer.
    ''' </summary>
    Public Sub SetTermometer(ByVal pKeyEnabled As Boolean, ByVal pTermometerEnabled As Boolean, ByVal pTemperature As Decimal, ByVal pStable As Boolean, ByVal pNextEnabled As Boolean, ByVal pSharedEnabled As Boolean)
        If Me.labInfo.InvokeRequired Then
            Dim d As New SetTermometerCallback(AddressOf SetTermometer)
            Try
                ' The argument array must follow the order of SetTermometerCallback's parameters,
                ' because Invoke passes them by position.
                Me.Invoke(d, New Object() {pKeyEnabled, pTermometerEnabled, pTemperature, pStable, pNextEnabled, pSharedEnabled})
            Catch ex As Exception
            End Try
        Else
            ' The shared checkbox is only ever shown here, never hidden.
            If pSharedEnabled Then
                Me.rcbShared.Visible = True
            End If
            Me.pbInsertISOKey.Visible = False
            If pKeyEnabled Then
                Me.pbTermometerKey.Image = My.Resources.chiavetta_inserita
                Me.pbTermometerKey.Visible = True
                If pTermometerEnabled Then
                    Me.pbTermometer.Visible = True
                    ' Always shows two decimals with at least one integer digit: 21.4 becomes
                    ' "21.40" and 0.5 becomes "0.50".
                    Me.rlTemperature.Text = Format(pTemperature, "####0.00")
                    ' The colour only shows whether the reading is stable. Accept is enabled below
                    ' whatever the stability.
                    If pStable Then
                        Me.rlTemperature.ForeColor = Color.Green
                    Else
                        Me.rlTemperature.ForeColor = Color.Red
                    End If
                    ' With a thermometer present, accept is enabled whatever pNextEnabled says.
                    Me.pbAccept.Enabled = True
                    Me.pbAccept.Image = My.Resources.Ok
                    labInfo.Text = "Primary termometer detected." & vbCrLf & "You can procede."
                    Me.rlTemperature.Visible = True
                    Me.rlUdm.Visible = True
                Else
                    Me.pbTermometer.Visible = False
                    Me.rlTemperature.Visible = False
                    Me.rlUdm.Visible = False
                    ' pNextEnabled lets the operator go on without the thermometer, and only the
                    ' message and the accept button change.
                    If pNextEnabled Then
                        labInfo.Text = "Termometer key detected." & vbCrLf & "No primary termometer." & vbCrLf & "You can procede manually or " & vbCrLf & "connect the termometer."
                        Me.pbAccept.Enabled = True
                        Me.pbAccept.Image = My.Resources.Ok
                    Else
                        labInfo.Text = "Termometer key detected." & vbCrLf & "Connect the primary termometer."
                        Me.pbAccept.Enabled = False
                        Me.pbAccept.Image = My.Resources.OkDisabled
                    End If
                End If
                ' Stores the flags that pbAccept_Click later passes to OnNext.
                pr_termometerenabled = pTermometerEnabled
                pr_termometerkey = True
            Else
                ' Back to the insert-key picture. Any thermometer or temperature display from an
                ' earlier call is hidden.
                Me.pbInsertISOKey.Visible = True
                Me.pbTermometerKey.Visible = False
                Me.pbTermometer.Visible = False
                Me.rlTemperature.Visible = False
                Me.rlUdm.Visible = False
                If pNextEnabled Then
                    labInfo.Text = "No key and no primary termometer." & vbCrLf & "You can procede manually or " & vbCrLf & "insert  the primary termometer key."
                    Me.pbAccept.Enabled = True
                    Me.pbAccept.Image = My.Resources.Ok
                Else
                    labInfo.Text = "Insert the primary termometer key."
                    Me.pbAccept.Enabled = False
                    Me.pbAccept.Image = My.Resources.OkDisabled
                End If
                ' pTermometerEnabled is ignored in this branch, because a thermometer is never
                ' recorded without a key.
                pr_termometerenabled = False
                pr_termometerkey = False
            End If
        End If
    End Sub
    Delegate Sub SetTermometerCallback(ByVal pKeyEnabled As Boolean, ByVal pTermometerEnabled As Boolean, ByVal pTemperature As Decimal, ByVal pStable As Boolean, ByVal pNextEnabled As Boolean, ByVal pSharedEnabled As Boolean)

    ''' <summary>
    ''' ToggleState.On maps to True. Off and any other state map to False.
    ''' </summary>
    Private Sub rcbShared_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rcbShared.ToggleStateChanged
        If pr_updating Then Exit Sub
        RaiseEvent onSharedChange(args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On)
    End Sub

#Region "gestione mouse over"
    ''' <summary>
    ''' Hover feedback shared by both buttons: LightGray while pressed, Silver while hovered or
    ''' after release, WhiteSmoke after the pointer leaves.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(sender As Object, e As EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbAccept_MouseLeave(sender As Object, e As EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseDown(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(sender As Object, e As EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseLeave(sender As Object, e As EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
#End Region


    ''' <summary>
    ''' The tooltips are set after InitializeComponent, because ttMain and the buttons only exist
    ''' from then on. Their texts come from the project resources.
    ''' </summary>
    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(pbCancel, My.Resources.SN_ttMainSetToolTipCancel)

        ttMain.SetToolTip(pbAccept, My.Resources.SN_ttMainSetToolTipSave)

    End Sub

    ''' <summary>
    ''' Stays False until the first Resize has stored the reference layout. It decides which branch
    ''' of the Resize handler runs.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Holds the reference size and each control's starting layout. It is Nothing until the first
    ''' Resize event.
    ''' </summary>
    Dim pr_resize As daResize

    ''' <summary>
    ''' Unlike accept, cancel leaves both buttons enabled.
    ''' </summary>
    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub

    ''' <summary>
    ''' Disabling both buttons stops a second click from raising OnNext again. Cancel comes back
    ''' only through Clear, and accept through Clear or SetTermometer.
    ''' </summary>
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        Me.pbCancel.Enabled = False
        Me.pbAccept.Enabled = False
        ' If SetTermometer has not run since Clear, both flags are False.
        RaiseEvent OnNext(pr_termometerkey, pr_termometerenabled)
    End Sub
    ''' <summary>
    ''' The first Resize moves nothing: it takes the current layout as the reference. Each later
    ''' Resize recomputes every child from that reference and the new size.
    ''' </summary>
    Private Sub ucDAQWTC2_CheckTermometer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If pr_resizeSet Then
            ' Each control is looked up by its Name, so every control handled here must have been
            ' registered under that same name in the Else branch.
            Me.rlTitle.Top = pr_resize.GetTop(Me.rlTitle.Name, Me.Height, Me.rlTitle.Top)
            Me.rlTitle.Left = pr_resize.GetLeft(Me.rlTitle.Name, Me.Width, Me.rlTitle.Left)
            ' Only the text controls get a new font size. The picture boxes get position and size
            ' only.
            pr_resize.SetFontSize(Me.rlTitle, pr_resize.GetFontSize(Me.rlTitle.Name, Me.Width, Me.Height, Me.rlTitle.Font.SizeInPoints))
            Me.rlTitle.Height = pr_resize.GetHeight(Me.rlTitle.Name, Me.Height, Me.rlTitle.Height)
            Me.rlTitle.Width = pr_resize.GetWidth(Me.rlTitle.Name, Me.Width, Me.rlTitle.Width)

            Me.rcbShared.Top = pr_resize.GetTop(Me.rcbShared.Name, Me.Height, Me.rcbShared.Top)
            Me.rcbShared.Left = pr_resize.GetLeft(Me.rcbShared.Name, Me.Width, Me.rcbShared.Left)
            pr_resize.SetFontSize(Me.rcbShared, pr_resize.GetFontSize(Me.rcbShared.Name, Me.Width, Me.Height, Me.rcbShared.Font.SizeInPoints))
            Me.rcbShared.Height = pr_resize.GetHeight(Me.rcbShared.Name, Me.Height, Me.rcbShared.Height)
            Me.rcbShared.Width = pr_resize.GetWidth(Me.rcbShared.Name, Me.Width, Me.rcbShared.Width)

            Me.pbInsertISOKey.Top = pr_resize.GetTop(Me.pbInsertISOKey.Name, Me.Height, Me.pbInsertISOKey.Top)
            Me.pbInsertISOKey.Left = pr_resize.GetLeft(Me.pbInsertISOKey.Name, Me.Width, Me.pbInsertISOKey.Left)
            Me.pbInsertISOKey.Height = pr_resize.GetHeight(Me.pbInsertISOKey.Name, Me.Height, Me.pbInsertISOKey.Height)
            Me.pbInsertISOKey.Width = pr_resize.GetWidth(Me.pbInsertISOKey.Name, Me.Width, Me.pbInsertISOKey.Width)

            Me.pbTermometerKey.Top = pr_resize.GetTop(Me.pbTermometerKey.Name, Me.Height, Me.pbTermometerKey.Top)
            Me.pbTermometerKey.Left = pr_resize.GetLeft(Me.pbTermometerKey.Name, Me.Width, Me.pbTermometerKey.Left)
            Me.pbTermometerKey.Height = pr_resize.GetHeight(Me.pbTermometerKey.Name, Me.Height, Me.pbTermometerKey.Height)
            Me.pbTermometerKey.Width = pr_resize.GetWidth(Me.pbTermometerKey.Name, Me.Width, Me.pbTermometerKey.Width)

            Me.pbTermometer.Top = pr_resize.GetTop(Me.pbTermometer.Name, Me.Height, Me.pbTermometer.Top)
            Me.pbTermometer.Left = pr_resize.GetLeft(Me.pbTermometer.Name, Me.Width, Me.pbTermometer.Left)
            Me.pbTermometer.Height = pr_resize.GetHeight(Me.pbTermometer.Name, Me.Height, Me.pbTermometer.Height)
            Me.pbTermometer.Width = pr_resize.GetWidth(Me.pbTermometer.Name, Me.Width, Me.pbTermometer.Width)

            Me.rlTemperature.Top = pr_resize.GetTop(Me.rlTemperature.Name, Me.Height, Me.rlTemperature.Top)
            Me.rlTemperature.Left = pr_resize.GetLeft(Me.rlTemperature.Name, Me.Width, Me.rlTemperature.Left)
            pr_resize.SetFontSize(Me.rlTemperature, pr_resize.GetFontSize(Me.rlTemperature.Name, Me.Width, Me.Height, Me.rlTemperature.Font.SizeInPoints))
            Me.rlTemperature.Height = pr_resize.GetHeight(Me.rlTemperature.Name, Me.Height, Me.rlTemperature.Height)
            Me.rlTemperature.Width = pr_resize.GetWidth(Me.rlTemperature.Name, Me.Width, Me.rlTemperature.Width)

            Me.rlUdm.Top = pr_resize.GetTop(Me.rlUdm.Name, Me.Height, Me.rlUdm.Top)
            Me.rlUdm.Left = pr_resize.GetLeft(Me.rlUdm.Name, Me.Width, Me.rlUdm.Left)
            pr_resize.SetFontSize(Me.rlUdm, pr_resize.GetFontSize(Me.rlUdm.Name, Me.Width, Me.Height, Me.rlUdm.Font.SizeInPoints))
            Me.rlUdm.Height = pr_resize.GetHeight(Me.rlUdm.Name, Me.Height, Me.rlUdm.Height)
            Me.rlUdm.Width = pr_resize.GetWidth(Me.rlUdm.Name, Me.Width, Me.rlUdm.Width)

            Me.labInfo.Top = pr_resize.GetTop(Me.labInfo.Name, Me.Height, Me.labInfo.Top)
            Me.labInfo.Left = pr_resize.GetLeft(Me.labInfo.Name, Me.Width, Me.labInfo.Left)
            pr_resize.SetFontSize(Me.labInfo, pr_resize.GetFontSize(Me.labInfo.Name, Me.Width, Me.Height, Me.labInfo.Font.SizeInPoints))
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
            ' The current width and height become the reference size for all later rescaling.
            pr_resize = New daResize(Me.Width, Me.Height)

            pr_resize.AddControlDefaults(Me.rlTitle.Name, Me.rlTitle.Font.Size, Me.rlTitle.Width, Me.rlTitle.Height, Me.rlTitle.Top, Me.rlTitle.Left)
            pr_resize.AddControlDefaults(Me.rcbShared.Name, Me.rcbShared.Font.Size, Me.rcbShared.Width, Me.rcbShared.Height, Me.rcbShared.Top, Me.rcbShared.Left)

            pr_resize.AddControlDefaults(Me.rlTemperature.Name, Me.rlTemperature.Font.Size, Me.rlTemperature.Width, Me.rlTemperature.Height, Me.rlTemperature.Top, Me.rlTemperature.Left)
            pr_resize.AddControlDefaults(Me.rlUdm.Name, Me.rlUdm.Font.Size, Me.rlUdm.Width, Me.rlUdm.Height, Me.rlUdm.Top, Me.rlUdm.Left)
            pr_resize.AddControlDefaults(Me.labInfo.Name, Me.labInfo.Font.Size, Me.labInfo.Width, Me.labInfo.Height, Me.labInfo.Top, Me.labInfo.Left)

            ' Picture boxes are registered with font size 0, since their font is never rescaled.
            pr_resize.AddControlDefaults(Me.pbInsertISOKey.Name, 0, Me.pbInsertISOKey.Width, Me.pbInsertISOKey.Height, Me.pbInsertISOKey.Top, Me.pbInsertISOKey.Left)
            pr_resize.AddControlDefaults(Me.pbTermometerKey.Name, 0, Me.pbTermometerKey.Width, Me.pbTermometerKey.Height, Me.pbTermometerKey.Top, Me.pbTermometerKey.Left)
            pr_resize.AddControlDefaults(Me.pbTermometer.Name, 0, Me.pbTermometer.Width, Me.pbTermometer.Height, Me.pbTermometer.Top, Me.pbTermometer.Left)

            pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, Me.pbCancel.Width, Me.pbCancel.Height, Me.pbCancel.Top, Me.pbCancel.Left)
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)

            ' Set only after every control is registered, so a later Resize never looks up a
            ' control that has no stored defaults.
            pr_resizeSet = True
        End If
    End Sub

End Class
End Namespace
