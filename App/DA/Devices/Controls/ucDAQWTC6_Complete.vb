' A Windows Forms user control that shows the outcome of a certification run. SetCertification
' takes a step number and one success flag per item, chooses which status icons and buttons are
' visible or enabled, sets each icon to an Ok or CANCEL image, and stores a certificate number and
' path. Clicking the certification picture raises OnPDFCertification with those stored values, and
' clicking the accept picture raises OnAccept, so the host form does the actual work. The first
' Resize records each child's designed geometry in a daResize object, and every later Resize
' scales the children from those records.
Imports ZENBERA.BL.Objects



Namespace DA.Devices.Controls
''' <summary>
''' The control keeps no state of its own beyond the two certificate fields and the resize fields.
''' Hosts talk to it only through SetCertification and the two events.
''' </summary>
Public Class ucDAQWTC6_Complete

    ''' <summary>
    ''' Set only on the UI-thread branch of SetCertification and read by pbCertification_Click, so a
    ''' click passes on whatever the most recent call supplied. It is Nothing until the first call.
    ''' </summary>
    Private pr_certNumber As String
    ''' <summary>
    ''' Paired with pr_certNumber and raised together with it in OnPDFCertification as the pPath
    ''' argument.
    ''' </summary>
    Private pr_certPath As String

    ''' <summary>
    ''' The steps are cumulative. Step 1 shows the DB icon, step 2 adds the ISO key icon, step 3
    ''' adds the report icon, step 4 adds the service icon, and steps 5 to 7 add the device label
    ''' and icon depending on pISeriesDevice. Certification is enabled from step 5 on, and only step
    ''' 7 enables accept. Visibility comes only from the step, while each icon's image comes only
    ''' from its flag, so the two are set independently.
    ''' </summary>
    Public Sub SetCertification(ByVal pCompleteStep As Short, ByVal pSavedToDB As Boolean, ByVal pSavedToISOKey As Boolean, ByVal pPDFSavedToISOKey As Boolean, ByVal pSentToService As Boolean, ByVal pSentToDevice As Boolean, ByVal pISeriesDevice As Boolean, ByVal pCertNumber As String, ByVal pCertPath As String, ByVal pInfo As String)
        ' Controls may only be touched on the thread that created them. A call from a worker
        ' thread re-enters this same method through Invoke with identical arguments and then takes
        ' the Else branch on the UI thread.
        If Me.labInfo.InvokeRequired Then

            ' The delegate must have exactly this method's signature. Adding a parameter means
            ' changing SetCertificationCallback at the end of the class as well.
            Dim delegado As New SetCertificationCallback(AddressOf SetCertification)
            Try
                ' Invoke blocks until the UI-thread call finishes. Any exception raised during the
                ' marshalled call, including one from the UI branch itself, is caught below and
                ' discarded, so the caller carries on without knowing.
                Me.Invoke(delegado, pCompleteStep, pSavedToDB, pSavedToISOKey, pPDFSavedToISOKey, pSentToService, pSentToDevice, pISeriesDevice, pCertNumber, pCertPath, pInfo)
            Catch ex As Exception

            End Try

        Else

            ' Example: step 4 shows the DB, ISO key, report and service icons, hides the device
            ' icon and label, and leaves both action pictures disabled.
            Select Case pCompleteStep

                Case 1
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = False
                    pbReportSavedToISOKey.Visible = False
                    pbSentToService.Visible = False
                    pbSentToDevice.Visible = False
                    labSentToDevice.Visible = False
                    pbAccept.Enabled = False

                    ' The image is swapped together with Enabled so the accept picture looks
                    ' unavailable. Every branch keeps the two in step.
                    pbAccept.Image = My.Resources.OkDisabled

                    pbCertification.Enabled = False


                Case 2
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = False
                    pbSentToService.Visible = False
                    pbSentToDevice.Visible = False
                    labSentToDevice.Visible = False
                    pbAccept.Enabled = False

                    pbAccept.Image = My.Resources.OkDisabled

                    ' In steps 1 to 4 certification stays disabled, so the stored number and path
                    ' cannot be sent yet.
                    pbCertification.Enabled = False

                Case 3
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = True
                    pbSentToService.Visible = False
                    pbSentToDevice.Visible = False
                    labSentToDevice.Visible = False
                    pbAccept.Enabled = False

                    pbAccept.Image = My.Resources.OkDisabled
                    pbCertification.Enabled = False

                Case 4
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = True
                    pbSentToService.Visible = True
                    pbSentToDevice.Visible = False
                    labSentToDevice.Visible = False
                    pbAccept.Enabled = False

                    pbAccept.Image = My.Resources.OkDisabled
                    pbCertification.Enabled = False


                Case 5
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = True
                    pbSentToService.Visible = True
                    ' In steps 5 and 6 pbSentToDevice stays hidden whatever the flag. Only the
                    ' label depends on pISeriesDevice: when it is True the label appears without
                    ' its icon.
                    If pISeriesDevice Then
                        pbSentToDevice.Visible = False
                        labSentToDevice.Visible = True
                    Else
                        pbSentToDevice.Visible = False
                        labSentToDevice.Visible = False
                    End If

                    pbAccept.Enabled = False
                    pbAccept.Image = My.Resources.OkDisabled


                    ' From step 5 on the user can ask for the certificate through
                    ' OnPDFCertification.
                    pbCertification.Enabled = True

                ' Step 6 produces exactly the same visibility and enabled state as step 5.
                Case 6
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = True
                    pbSentToService.Visible = True
                    If pISeriesDevice Then
                        pbSentToDevice.Visible = False
                        labSentToDevice.Visible = True
                    Else
                        pbSentToDevice.Visible = False
                        labSentToDevice.Visible = False
                    End If

                    pbAccept.Enabled = False
                    pbAccept.Image = My.Resources.OkDisabled


                    pbCertification.Enabled = True

                Case 7
                    pbSavedToDB.Visible = True
                    pbSavedToISOKey.Visible = True
                    pbReportSavedToISOKey.Visible = True
                    pbSentToService.Visible = True
                    ' Step 7 is the only case that shows pbSentToDevice, and only when
                    ' pISeriesDevice is True. When it is False, both the device label and the icon
                    ' stay hidden.
                    If pISeriesDevice Then
                        pbSentToDevice.Visible = True
                        labSentToDevice.Visible = True
                    Else
                        pbSentToDevice.Visible = False
                        labSentToDevice.Visible = False
                    End If

                    ' The only place accept becomes clickable, with the Ok image replacing
                    ' OkDisabled.
                    pbAccept.Enabled = True
                    pbAccept.Image = My.Resources.Ok


                    pbCertification.Enabled = True

                ' Reached for any Short outside 1 to 7, such as 0, a negative number or 8. Every
                ' icon is hidden and both actions are disabled, which resets the panel.
                Case Else
                    pbSavedToDB.Visible = False
                    pbSentToDevice.Visible = False
                    labSentToDevice.Visible = False
                    pbSavedToISOKey.Visible = False
                    pbReportSavedToISOKey.Visible = False
                    pbSentToService.Visible = False

                    pbAccept.Enabled = False
                    pbAccept.Image = My.Resources.OkDisabled

                    pbCertification.Enabled = False

            End Select

            ' The images are applied after the visibility switch and to hidden icons too, so an
            ' icon shows the right image when a later call with a higher step reveals it. A True
            ' flag gives Ok and False gives CANCEL.
            If pSavedToDB Then
                pbSavedToDB.Image = My.Resources.Ok
            Else
                pbSavedToDB.Image = My.Resources.CANCEL
            End If
            ' pbSentToDevice gets its image even in steps where it is hidden, for example every
            ' step below 7.
            If pSentToDevice Then
                pbSentToDevice.Image = My.Resources.Ok
            Else
                pbSentToDevice.Image = My.Resources.CANCEL
            End If
            If pSavedToISOKey Then
                pbSavedToISOKey.Image = My.Resources.Ok
            Else
                pbSavedToISOKey.Image = My.Resources.CANCEL
            End If

            ' pPDFSavedToISOKey drives the report icon, not a separately named PDF icon.
            If pPDFSavedToISOKey Then
                pbReportSavedToISOKey.Image = My.Resources.Ok
            Else
                pbReportSavedToISOKey.Image = My.Resources.CANCEL

            End If

            If pSentToService Then
                pbSentToService.Image = My.Resources.Ok
            Else
                pbSentToService.Image = My.Resources.CANCEL
            End If

            ' The text is replaced on every call, not appended to, so passing Nothing or an empty
            ' string clears the message.
            labInfo.Text = pInfo

            'certificación
            pr_certNumber = pCertNumber
            ' Both certificate values are stored last and only in the UI branch. A marshalled call
            ' therefore updates them on the UI thread before any later click can read them.
            pr_certPath = pCertPath

        End If
    End Sub

#Region " pbAccept "

    ''' <summary>
    ''' The four handlers give press feedback: LightGray while pressed, Silver while hovering, and
    ''' WhiteSmoke at rest.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(sender As Object, e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' On release the pointer is still over the picture, so the colour goes back to the hover shade
    ''' rather than the resting one.
    ''' </summary>
    Private Sub pbAccept_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

#End Region

#Region " pbCertification "

    ''' <summary>
    ''' Same colour scheme as pbAccept, kept separate because each handler names its own control.
    ''' </summary>
    Private Sub pbCertification_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCertification.MouseDown
        pbCertification.BackColor = Color.LightGray
    End Sub

    Private Sub pbCertification_MouseEnter(sender As Object, e As System.EventArgs) Handles pbCertification.MouseEnter
        pbCertification.BackColor = Color.Silver
    End Sub

    Private Sub pbCertification_MouseLeave(sender As Object, e As System.EventArgs) Handles pbCertification.MouseLeave
        pbCertification.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCertification_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCertification.MouseUp
        pbCertification.BackColor = Color.Silver
    End Sub

#End Region


#Region " Constructor "

    ''' <summary>
    ''' InitializeComponent must run first because it creates ttMain and pbAccept, which are used on
    ''' the next line.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Only pbAccept gets a tooltip, and its text comes from the resource string.
        ttMain.SetToolTip(Me.pbAccept, My.Resources.SN_ttMainSetToolTipSave)
    End Sub

#End Region

#Region "pbCertification "

    ''' <summary>
    ''' A disabled control receives no clicks, so after SetCertification this fires only when steps
    ''' 5 to 7 were the last ones applied. It passes the stored values unchanged, possibly Nothing.
    ''' </summary>
    Private Sub pbCertification_Click(sender As System.Object, e As System.EventArgs) Handles pbCertification.Click
        RaiseEvent OnPDFCertification(pr_certNumber, pr_certPath)
    End Sub

#End Region

#Region "pbAccept "

    ''' <summary>
    ''' Carries no data. The host must already know what is being accepted, and after
    ''' SetCertification only step 7 makes this reachable.
    ''' </summary>
    Private Sub pbAccept_Click(sender As System.Object, e As System.EventArgs) Handles pbAccept.Click
        RaiseEvent OnAccept()
    End Sub

#End Region


#Region " Events "

    ''' <summary>
    ''' Both events are raised from click handlers and therefore on the UI thread, so subscribers
    ''' may touch controls directly.
    ''' </summary>
    Public Event OnPDFCertification(pCertNumber As String, pPath As String)
    Public Event OnAccept()

    ''' <summary>
    ''' Used only to marshal SetCertification onto the UI thread.
    ''' </summary>
    Public Delegate Sub SetCertificationCallback(ByVal pCompleteStep As Short, ByVal pSavedToDB As Boolean, ByVal pSavedToISOKey As Boolean, ByVal pPDFSavedToISOKey As Boolean, ByVal pSentToService As Boolean, ByVal pSentToDevice As Boolean, ByVal pISeriesDevice As Boolean, ByVal pCertNumber As String, ByVal pCertPath As String, ByVal pInfo As String)

#End Region


#Region " Resize "

    ''' <summary>
    ''' False until the first Resize has recorded the designed geometry. It is never reset, so the
    ''' geometry is captured once per instance.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Holds the reference size and each child's default font, size and position, keyed by control
    ''' Name.
    ''' </summary>
    Private pr_resize As TeltaVan.Utilities.daResize

    ''' <summary>
    ''' The first Resize only records the defaults and moves nothing. Each later one asks pr_resize
    ''' for new values, passing the control Name, the current control size and the control's current
    ''' value. The Name must match the one registered in AddControlDefaults, and a new child needs
    ''' both a registration and a matching block here.
    ''' </summary>
    Private Sub ucDAQWTC6_Complete_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        If pr_resizeSet Then

            Me.rlTitle.Top = pr_resize.GetTop(Me.rlTitle.Name, Me.Height, Me.rlTitle.Top)
            Me.rlTitle.Left = pr_resize.GetLeft(Me.rlTitle.Name, Me.Width, Me.rlTitle.Left)
            ' The font is scaled only for rlTitle and the labels. The picture boxes are registered
            ' with font size 0 and get no SetFontSize call.
            pr_resize.SetFontSize(Me.rlTitle, pr_resize.GetFontSize(Me.rlTitle.Name, Me.Width, Me.Height, Me.rlTitle.Font.SizeInPoints))
            Me.rlTitle.Height = pr_resize.GetHeight(Me.rlTitle.Name, Me.Height, Me.rlTitle.Height)
            Me.rlTitle.Width = pr_resize.GetWidth(Me.rlTitle.Name, Me.Width, Me.rlTitle.Width)

            Me.labSavedToDB.Top = pr_resize.GetTop(Me.labSavedToDB.Name, Me.Height, Me.labSavedToDB.Top)
            Me.labSavedToDB.Left = pr_resize.GetLeft(Me.labSavedToDB.Name, Me.Width, Me.labSavedToDB.Left)
            pr_resize.SetFontSize(Me.labSavedToDB, pr_resize.GetFontSize(Me.labSavedToDB.Name, Me.Width, Me.Height, Me.labSavedToDB.Font.SizeInPoints))
            Me.labSavedToDB.Height = pr_resize.GetHeight(Me.labSavedToDB.Name, Me.Height, Me.labSavedToDB.Height)
            Me.labSavedToDB.Width = pr_resize.GetWidth(Me.labSavedToDB.Name, Me.Width, Me.labSavedToDB.Width)

            Me.pbSavedToDB.Top = pr_resize.GetTop(Me.pbSavedToDB.Name, Me.Height, Me.pbSavedToDB.Top)
            Me.pbSavedToDB.Left = pr_resize.GetLeft(Me.pbSavedToDB.Name, Me.Width, Me.pbSavedToDB.Left)
            ' pbSavedToDB.Name without Me names the same control, so the key matches its
            ' registration.
            Me.pbSavedToDB.Height = pr_resize.GetHeight(pbSavedToDB.Name, Me.Height, Me.pbSavedToDB.Height)
            Me.pbSavedToDB.Width = pr_resize.GetWidth(Me.pbSavedToDB.Name, Me.Width, Me.pbSavedToDB.Width)

            Me.labSentToDevice.Top = pr_resize.GetTop(Me.labSentToDevice.Name, Me.Height, Me.labSentToDevice.Top)
            Me.labSentToDevice.Left = pr_resize.GetLeft(Me.labSentToDevice.Name, Me.Width, Me.labSentToDevice.Left)
            pr_resize.SetFontSize(Me.labSentToDevice, pr_resize.GetFontSize(Me.labSentToDevice.Name, Me.Width, Me.Height, Me.labSentToDevice.Font.SizeInPoints))
            Me.labSentToDevice.Height = pr_resize.GetHeight(Me.labSentToDevice.Name, Me.Height, Me.labSentToDevice.Height)
            Me.labSentToDevice.Width = pr_resize.GetWidth(Me.labSentToDevice.Name, Me.Width, Me.labSentToDevice.Width)

            Me.pbSentToDevice.Top = pr_resize.GetTop(Me.pbSentToDevice.Name, Me.Height, Me.pbSentToDevice.Top)
            Me.pbSentToDevice.Left = pr_resize.GetLeft(Me.pbSentToDevice.Name, Me.Width, Me.pbSentToDevice.Left)
            Me.pbSentToDevice.Height = pr_resize.GetHeight(Me.pbSentToDevice.Name, Me.Height, Me.pbSentToDevice.Height)
            Me.pbSentToDevice.Width = pr_resize.GetWidth(Me.pbSentToDevice.Name, Me.Width, Me.pbSentToDevice.Width)

            Me.labSavedToISOKey.Top = pr_resize.GetTop(Me.labSavedToISOKey.Name, Me.Height, Me.labSavedToISOKey.Top)
            Me.labSavedToISOKey.Left = pr_resize.GetLeft(Me.labSavedToISOKey.Name, Me.Width, Me.labSavedToISOKey.Left)
            pr_resize.SetFontSize(Me.labSavedToISOKey, pr_resize.GetFontSize(Me.labSavedToISOKey.Name, Me.Width, Me.Height, Me.labSavedToISOKey.Font.SizeInPoints))
            Me.labSavedToISOKey.Height = pr_resize.GetHeight(Me.labSavedToISOKey.Name, Me.Height, Me.labSavedToISOKey.Height)
            Me.labSavedToISOKey.Width = pr_resize.GetWidth(Me.labSavedToISOKey.Name, Me.Width, Me.labSavedToISOKey.Width)

            Me.pbSavedToISOKey.Top = pr_resize.GetTop(Me.pbSavedToISOKey.Name, Me.Height, Me.pbSavedToISOKey.Top)
            Me.pbSavedToISOKey.Left = pr_resize.GetLeft(Me.pbSavedToISOKey.Name, Me.Width, Me.pbSavedToISOKey.Left)
            Me.pbSavedToISOKey.Height = pr_resize.GetHeight(Me.pbSavedToISOKey.Name, Me.Height, Me.pbSavedToISOKey.Height)
            Me.pbSavedToISOKey.Width = pr_resize.GetWidth(Me.pbSavedToISOKey.Name, Me.Width, Me.pbSavedToISOKey.Width)

            Me.labReportSavedToISOKey.Top = pr_resize.GetTop(Me.labReportSavedToISOKey.Name, Me.Height, Me.labReportSavedToISOKey.Top)
            Me.labReportSavedToISOKey.Left = pr_resize.GetLeft(Me.labReportSavedToISOKey.Name, Me.Width, Me.labReportSavedToISOKey.Left)
            pr_resize.SetFontSize(Me.labReportSavedToISOKey, pr_resize.GetFontSize(Me.labReportSavedToISOKey.Name, Me.Width, Me.Height, Me.labReportSavedToISOKey.Font.SizeInPoints))
            Me.labReportSavedToISOKey.Height = pr_resize.GetHeight(Me.labReportSavedToISOKey.Name, Me.Height, Me.labReportSavedToISOKey.Height)
            Me.labReportSavedToISOKey.Width = pr_resize.GetWidth(Me.labReportSavedToISOKey.Name, Me.Width, Me.labReportSavedToISOKey.Width)

            Me.pbReportSavedToISOKey.Top = pr_resize.GetTop(Me.pbReportSavedToISOKey.Name, Me.Height, Me.pbReportSavedToISOKey.Top)
            Me.pbReportSavedToISOKey.Left = pr_resize.GetLeft(Me.pbReportSavedToISOKey.Name, Me.Width, Me.pbReportSavedToISOKey.Left)
            Me.pbReportSavedToISOKey.Height = pr_resize.GetHeight(Me.pbReportSavedToISOKey.Name, Me.Height, Me.pbReportSavedToISOKey.Height)
            Me.pbReportSavedToISOKey.Width = pr_resize.GetWidth(Me.pbReportSavedToISOKey.Name, Me.Width, Me.pbReportSavedToISOKey.Width)

            Me.labSentToService.Top = pr_resize.GetTop(Me.labSentToService.Name, Me.Height, Me.labSentToService.Top)
            Me.labSentToService.Left = pr_resize.GetLeft(Me.labSentToService.Name, Me.Width, Me.labSentToService.Left)
            pr_resize.SetFontSize(Me.labSentToService, pr_resize.GetFontSize(Me.labSentToService.Name, Me.Width, Me.Height, Me.labSentToService.Font.SizeInPoints))
            Me.labSentToService.Height = pr_resize.GetHeight(Me.labSentToService.Name, Me.Height, Me.labSentToService.Height)
            Me.labSentToService.Width = pr_resize.GetWidth(Me.labSentToService.Name, Me.Width, Me.labSentToService.Width)

            Me.pbSentToService.Top = pr_resize.GetTop(Me.pbSentToService.Name, Me.Height, Me.pbSentToService.Top)
            Me.pbSentToService.Left = pr_resize.GetLeft(Me.pbSentToService.Name, Me.Width, Me.pbSentToService.Left)
            Me.pbSentToService.Height = pr_resize.GetHeight(Me.pbSentToService.Name, Me.Height, Me.pbSentToService.Height)
            Me.pbSentToService.Width = pr_resize.GetWidth(Me.pbSentToService.Name, Me.Width, Me.pbSentToService.Width)

            ' labInfo is scaled like the other labels, so long messages set by SetCertification
            ' wrap or clip at the scaled size.
            Me.labInfo.Top = pr_resize.GetTop(Me.labInfo.Name, Me.Height, Me.labInfo.Top)
            Me.labInfo.Left = pr_resize.GetLeft(Me.labInfo.Name, Me.Width, Me.labInfo.Left)
            pr_resize.SetFontSize(Me.labInfo, pr_resize.GetFontSize(Me.labInfo.Name, Me.Width, Me.Height, Me.labInfo.Font.SizeInPoints))
            Me.labInfo.Height = pr_resize.GetHeight(Me.labInfo.Name, Me.Height, Me.labInfo.Height)
            Me.labInfo.Width = pr_resize.GetWidth(Me.labInfo.Name, Me.Width, Me.labInfo.Width)

            Me.pbCertification.Top = pr_resize.GetTop(Me.pbCertification.Name, Me.Height, Me.pbCertification.Top)
            Me.pbCertification.Left = pr_resize.GetLeft(Me.pbCertification.Name, Me.Width, Me.pbCertification.Left)
            Me.pbCertification.Height = pr_resize.GetHeight(Me.pbCertification.Name, Me.Height, Me.pbCertification.Height)
            Me.pbCertification.Width = pr_resize.GetWidth(Me.pbCertification.Name, Me.Width, Me.pbCertification.Width)

            ' pbAccept and pbCertification get position and size only. Their images are left to
            ' the PictureBox's own sizing.
            Me.pbAccept.Top = pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top)
            Me.pbAccept.Left = pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left)
            Me.pbAccept.Height = pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height)
            Me.pbAccept.Width = pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width)


        Else

            ' The control's size at the first Resize becomes the reference that later sizes are
            ' compared against.
            pr_resize = New TeltaVan.Utilities.daResize(Me.Width, Me.Height)

            ' rlTitle is the only registered control outside the label and picture pairs.
            pr_resize.AddControlDefaults(Me.rlTitle.Name, Me.rlTitle.Font.Size, Me.rlTitle.Width, Me.rlTitle.Height, Me.rlTitle.Top, Me.rlTitle.Left)

            pr_resize.AddControlDefaults(Me.labSavedToDB.Name, Me.labSavedToDB.Font.Size, Me.labSavedToDB.Width, Me.labSavedToDB.Height, Me.labSavedToDB.Top, Me.labSavedToDB.Left)
            ' 0 marks that there is no font to scale for a picture box, which matches the missing
            ' SetFontSize calls above.
            pr_resize.AddControlDefaults(Me.pbSavedToDB.Name, 0, Me.pbSavedToDB.Width, Me.pbSavedToDB.Height, Me.pbSavedToDB.Top, Me.pbSavedToDB.Left)

            pr_resize.AddControlDefaults(Me.labSentToDevice.Name, Me.labSentToDevice.Font.Size, Me.labSentToDevice.Width, Me.labSentToDevice.Height, Me.labSentToDevice.Top, Me.labSentToDevice.Left)
            pr_resize.AddControlDefaults(Me.pbSentToDevice.Name, 0, Me.pbSentToDevice.Width, Me.pbSentToDevice.Height, Me.pbSentToDevice.Top, Me.pbSentToDevice.Left)

            pr_resize.AddControlDefaults(Me.labSavedToISOKey.Name, Me.labSavedToISOKey.Font.Size, Me.labSavedToISOKey.Width, Me.labSavedToISOKey.Height, Me.labSavedToISOKey.Top, Me.labSavedToISOKey.Left)
            pr_resize.AddControlDefaults(Me.pbSavedToISOKey.Name, 0, Me.pbSavedToISOKey.Width, Me.pbSavedToISOKey.Height, Me.pbSavedToISOKey.Top, Me.pbSavedToISOKey.Left)

            pr_resize.AddControlDefaults(Me.labReportSavedToISOKey.Name, Me.labReportSavedToISOKey.Font.Size, Me.labReportSavedToISOKey.Width, Me.labReportSavedToISOKey.Height, Me.labReportSavedToISOKey.Top, Me.labReportSavedToISOKey.Left)
            pr_resize.AddControlDefaults(Me.pbReportSavedToISOKey.Name, 0, Me.pbReportSavedToISOKey.Width, Me.pbReportSavedToISOKey.Height, Me.pbReportSavedToISOKey.Top, Me.pbReportSavedToISOKey.Left)

            pr_resize.AddControlDefaults(Me.labSentToService.Name, Me.labSentToService.Font.Size, Me.labSentToService.Width, Me.labSentToService.Height, Me.labSentToService.Top, Me.labSentToService.Left)
            pr_resize.AddControlDefaults(Me.pbSentToService.Name, 0, Me.pbSentToService.Width, Me.pbSentToService.Height, Me.pbSentToService.Top, Me.pbSentToService.Left)

            ' labInfo is registered alongside the status pairs and scaled in the same way.
            pr_resize.AddControlDefaults(Me.labInfo.Name, Me.labInfo.Font.Size, Me.labInfo.Width, Me.labInfo.Height, Me.labInfo.Top, Me.labInfo.Left)
            pr_resize.AddControlDefaults(Me.pbCertification.Name, 0, Me.pbCertification.Width, Me.pbCertification.Height, Me.pbCertification.Top, Me.pbCertification.Left)
            ' pbAccept is registered last, but the order does not matter since every lookup is by
            ' Name.
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)

            ' Set only after every control is registered, so the next Resize finds a default for
            ' each control it scales.
            pr_resizeSet = True

        End If

    End Sub

#End Region


End Class
End Namespace
