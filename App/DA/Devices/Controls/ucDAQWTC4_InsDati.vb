' Provides a data-entry panel that a host form fills, clears and listens to, for a customer, an
' address, a technician and a room temperature. Clear and SetData can be called from any thread,
' because they move themselves onto the control's UI thread before touching the text boxes.
' Clicking the accept picture box checks the four fields in a fixed order and shows the first
' problem in labInfo. Only when every check passes does it raise OnConfigure with trimmed values,
' while the cancel picture box raises OnCancel. The first Resize event records every child
' control's layout in pr_resize as a baseline, and each later Resize event asks pr_resize for new
' positions, sizes and font sizes.
Imports TeltaVan.Utilities

Namespace DA.Devices.Controls
Public Class ucDAQWTC4_InsDati

#Region " Define control events "

    ''' <summary>
    ''' Raised by pbCancel_Click with no validation and no clearing of the fields, so the host
    ''' decides what cancelling means.
    ''' </summary>
    Public Event OnCancel()
    ''' <summary>
    ''' Raised only from pbAccept_Click after all checks pass, so every argument arrives trimmed and
    ''' non-empty. pRoomTemperature has passed IsNumeric but is still text, so the handler must
    ''' convert it itself.
    ''' </summary>
    Public Event OnConfigure(pCustomer As String, pAddress As String, pTechnician As String, pRoomTemperature As String)

#End Region


#Region " Clear "

    ''' <summary>
    ''' Has Clear's exact parameterless signature, so Clear can hand itself to Invoke when it is
    ''' called off the UI thread.
    ''' </summary>
    Public Delegate Sub ClearCallback()

    ''' <summary>
    ''' Uses labInfo's InvokeRequired as the thread test for the whole control, since all the text
    ''' boxes it writes live on the same UI thread as labInfo.
    ''' </summary>
    Public Sub Clear()

        'recupero del campo di testo dal contenitore, bisogna essere sicuri
        'di recuperare la casella proveniente dal form che lo ha invocato
        If Me.labInfo.InvokeRequired Then
            Dim d As New ClearCallback(AddressOf Clear)
            Try
                ' Invoke waits until Clear runs again on the UI thread. There InvokeRequired is
                ' False, so the Else branch does the actual clearing. The empty array matches the
                ' delegate's zero parameters.
                Me.Invoke(d, New Object() {})
            Catch ex As Exception

            End Try

        Else

            Me.rtbCustomer.Text = ""
            Me.rtbAddress.Text = ""
            Me.rtbTechnician.Text = ""
            Me.rtbRoomTemperature.Text = ""
            ' Clear also empties labInfo, unlike SetData, so it is the way to drop a leftover
            ' validation message.
            Me.labInfo.Text = ""

        End If

    End Sub

#End Region

#Region " SetData "

    ''' <summary>
    ''' Must stay parameter-for-parameter identical to SetData, because Invoke calls SetData through
    ''' this delegate.
    ''' </summary>
    Public Delegate Sub SetDataCallback(pCustomer As String, pAddress As String, pTechnician As String, pRoomTemperature As String)

    Public Sub SetData(pCustomer As String, pAddress As String, pTechnician As String, pRoomTemperature As String)
        'recupero del campo di testo dal contenitore, bisogna essere sicuri
        'di recuperare la casella proveniente dal form che lo ha invocato
        If Me.labInfo.InvokeRequired Then
            Dim d As New SetDataCallback(AddressOf SetData)
            Try
                ' The array order must match SetData's parameters (customer, address, technician,
                ' room temperature), or the values land in the wrong boxes on the UI thread.
                Me.Invoke(d, New Object() {pCustomer, pAddress, pTechnician, pRoomTemperature})
            Catch ex As Exception

            End Try

        Else

            ' The values go in untrimmed and labInfo is left as it was, so an earlier validation
            ' message stays visible until Clear runs or another accept attempt rewrites it.
            Me.rtbCustomer.Text = pCustomer
            Me.rtbAddress.Text = pAddress
            Me.rtbTechnician.Text = pTechnician
            Me.rtbRoomTemperature.Text = pRoomTemperature

        End If

    End Sub

#End Region

#Region " PictureBox: pbAccept_MouseDown, pbAccept_MouseEnter, pbAccept_MouseLeave, pbAccept_MouseUp "

    ''' <summary>
    ''' The four handlers give press feedback. Enter turns the box Silver and Down turns it
    ''' LightGray. Up returns it to Silver because the pointer is still over it, and Leave restores
    ''' the resting WhiteSmoke.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        Me.pbAccept.BackColor = Color.LightGray

    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As System.EventArgs) Handles pbAccept.MouseEnter
        Me.pbAccept.BackColor = Color.Silver

    End Sub

    Private Sub pbAccept_MouseLeave(sender As Object, e As System.EventArgs) Handles pbAccept.MouseLeave
        Me.pbAccept.BackColor = Color.WhiteSmoke

    End Sub

    Private Sub pbAccept_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        Me.pbAccept.BackColor = Color.Silver

    End Sub

#End Region

#Region " PictureBox: pbCancel_MouseDown, pbCancel_MouseEnter, pbCancel_MouseLeave, pbCancel_MouseUp "

    ''' <summary>
    ''' pbCancel uses the same color cycle as pbAccept, so change both regions together to keep the
    ''' two buttons consistent.
    ''' </summary>
    Private Sub pbCancel_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        Me.pbCancel.BackColor = Color.LightGray

    End Sub

    Private Sub pbCancel_MouseEnter(sender As Object, e As System.EventArgs) Handles pbCancel.MouseEnter
        Me.pbCancel.BackColor = Color.Silver

    End Sub

    Private Sub pbCancel_MouseLeave(sender As Object, e As System.EventArgs) Handles pbCancel.MouseLeave
        Me.pbCancel.BackColor = Color.WhiteSmoke

    End Sub

    Private Sub pbCancel_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        Me.pbCancel.BackColor = Color.Silver

    End Sub

#End Region

#Region " Init and Tooltips "

    ''' <summary>
    ''' The tooltips can only be set after InitializeComponent, because ttMain and both picture
    ''' boxes are created there. The tooltip texts come from the project resources.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ttMain.SetToolTip(Me.pbCancel, My.Resources.SN_ttMainSetToolTipCancel)
        Me.ttMain.SetToolTip(Me.pbAccept, My.Resources.SN_ttMainSetToolTipSave)

    End Sub

#End Region

#Region " PictureBox: pbCancel_Click, pbAccept_Click "

    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so only one message shows at a
    ''' time. For example, with customer "  " and address "" the label reads "Insert the customer",
    ''' and the address message appears only after a customer is typed.
    ''' </summary>
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        'controlli dati configurazione
        If Trim(Me.rtbCustomer.Text) = "" Then
            Me.labInfo.Text = "Insert the customer"
            Exit Sub
        ElseIf Trim(Me.rtbAddress.Text) = "" Then
            Me.labInfo.Text = "Insert the customer address"
            Exit Sub
        ElseIf Trim(Me.rtbTechnician.Text) = "" Then
            ' Unlike the other messages, this one tells the user to cancel rather than type, so
            ' the technician box is expected to be filled through SetData rather than typed in.
            Me.labInfo.Text = "Cancel and enter the technician password"
            Exit Sub
        ElseIf Trim(Me.rtbRoomTemperature.Text) = "" OrElse Not IsNumeric(Me.rtbRoomTemperature.Text) Then
            Me.labInfo.Text = "Insert a correct room temperature"
            Exit Sub
        End If

        'configurazione strumento
        RaiseEvent OnConfigure(Trim(Me.rtbCustomer.Text), Trim(Me.rtbAddress.Text), Trim(Me.rtbTechnician.Text), Trim(Me.rtbRoomTemperature.Text))

    End Sub

#End Region

#Region " Resize control "

    ''' <summary>
    ''' Stays False until the first Resize event has stored the baseline and is never reset, so the
    ''' baseline is captured only once.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    ''' <summary>
    ''' Holds the baseline keyed by each control's Name string, so the names used when registering
    ''' and when querying must match.
    ''' </summary>
    Private pr_resize As daResize

    Private Sub ucDAQWTC4_InsDati_Resize(sender As System.Object, e As System.EventArgs) Handles MyBase.Resize

        ' Every Resize after the first lands here. Each resized control follows the same order:
        ' Top, Left, font, Height, Width. Each value is computed from the current width or height
        ' of this control and the child's current value for that property.
        If pr_resizeSet Then

            'resize tutti controlli

            'testi
            Me.rlTitle.Top = pr_resize.GetTop(Me.rlTitle.Name, Me.Height, Me.rlTitle.Top)
            Me.rlTitle.Left = pr_resize.GetLeft(Me.rlTitle.Name, Me.Width, Me.rlTitle.Left)
            ' Font size is the only lookup that receives both the current width and the current
            ' height, together with the font's SizeInPoints. The result is applied through
            ' pr_resize.SetFontSize rather than by assigning Font directly.
            pr_resize.SetFontSize(Me.rlTitle, pr_resize.GetFontSize(Me.rlTitle.Name, Me.Width, Me.Height, Me.rlTitle.Font.SizeInPoints))
            Me.rlTitle.Height = pr_resize.GetHeight(Me.rlTitle.Name, Me.Height, Me.rlTitle.Height)
            Me.rlTitle.Width = pr_resize.GetWidth(Me.rlTitle.Name, Me.Width, Me.rlTitle.Width)

            Me.rlCustomer.Top = pr_resize.GetTop(Me.rlCustomer.Name, Me.Height, Me.rlCustomer.Top)
            Me.rlCustomer.Left = pr_resize.GetLeft(Me.rlCustomer.Name, Me.Width, Me.rlCustomer.Left)
            pr_resize.SetFontSize(Me.rlCustomer, pr_resize.GetFontSize(Me.rlCustomer.Name, Me.Width, Me.Height, Me.rlCustomer.Font.SizeInPoints))
            Me.rlCustomer.Height = pr_resize.GetHeight(Me.rlCustomer.Name, Me.Height, Me.rlCustomer.Height)
            Me.rlCustomer.Width = pr_resize.GetWidth(Me.rlCustomer.Name, Me.Width, Me.rlCustomer.Width)

            Me.rtbCustomer.Top = pr_resize.GetTop(Me.rtbCustomer.Name, Me.Height, Me.rtbCustomer.Top)
            Me.rtbCustomer.Left = pr_resize.GetLeft(Me.rtbCustomer.Name, Me.Width, Me.rtbCustomer.Left)
            pr_resize.SetFontSize(Me.rtbCustomer, pr_resize.GetFontSize(Me.rtbCustomer.Name, Me.Width, Me.Height, Me.rtbCustomer.Font.SizeInPoints))
            Me.rtbCustomer.Height = pr_resize.GetHeight(Me.rtbCustomer.Name, Me.Height, Me.rtbCustomer.Height)
            Me.rtbCustomer.Width = pr_resize.GetWidth(Me.rtbCustomer.Name, Me.Width, Me.rtbCustomer.Width)

            Me.rlAddress.Top = pr_resize.GetTop(Me.rlAddress.Name, Me.Height, Me.rlAddress.Top)
            Me.rlAddress.Left = pr_resize.GetLeft(Me.rlAddress.Name, Me.Width, Me.rlAddress.Left)
            pr_resize.SetFontSize(Me.rlAddress, pr_resize.GetFontSize(Me.rlAddress.Name, Me.Width, Me.Height, Me.rlAddress.Font.SizeInPoints))
            Me.rlAddress.Height = pr_resize.GetHeight(Me.rlAddress.Name, Me.Height, Me.rlAddress.Height)
            Me.rlAddress.Width = pr_resize.GetWidth(Me.rlAddress.Name, Me.Width, Me.rlAddress.Width)

            Me.rtbAddress.Top = pr_resize.GetTop(Me.rtbAddress.Name, Me.Height, Me.rtbAddress.Top)
            Me.rtbAddress.Left = pr_resize.GetLeft(Me.rtbAddress.Name, Me.Width, Me.rtbAddress.Left)
            pr_resize.SetFontSize(Me.rtbAddress, pr_resize.GetFontSize(Me.rtbAddress.Name, Me.Width, Me.Height, Me.rtbAddress.Font.SizeInPoints))
            Me.rtbAddress.Height = pr_resize.GetHeight(Me.rtbAddress.Name, Me.Height, Me.rtbAddress.Height)
            Me.rtbAddress.Width = pr_resize.GetWidth(Me.rtbAddress.Name, Me.Width, Me.rtbAddress.Width)

            Me.rlTechnician.Top = pr_resize.GetTop(Me.rlTechnician.Name, Me.Height, Me.rlTechnician.Top)
            Me.rlTechnician.Left = pr_resize.GetLeft(Me.rlTechnician.Name, Me.Width, Me.rlTechnician.Left)
            pr_resize.SetFontSize(Me.rlTechnician, pr_resize.GetFontSize(Me.rlTechnician.Name, Me.Width, Me.Height, Me.rlTechnician.Font.SizeInPoints))
            Me.rlTechnician.Height = pr_resize.GetHeight(Me.rlTechnician.Name, Me.Height, Me.rlTechnician.Height)
            Me.rlTechnician.Width = pr_resize.GetWidth(Me.rlTechnician.Name, Me.Width, Me.rlTechnician.Width)

            Me.rtbTechnician.Top = pr_resize.GetTop(Me.rtbTechnician.Name, Me.Height, Me.rtbTechnician.Top)
            Me.rtbTechnician.Left = pr_resize.GetLeft(Me.rtbTechnician.Name, Me.Width, Me.rtbTechnician.Left)
            pr_resize.SetFontSize(Me.rtbTechnician, pr_resize.GetFontSize(Me.rtbTechnician.Name, Me.Width, Me.Height, Me.rtbTechnician.Font.SizeInPoints))
            Me.rtbTechnician.Height = pr_resize.GetHeight(Me.rtbTechnician.Name, Me.Height, Me.rtbTechnician.Height)
            Me.rtbTechnician.Width = pr_resize.GetWidth(Me.rtbTechnician.Name, Me.Width, Me.rtbTechnician.Width)

            Me.rlRoomTemperature.Top = pr_resize.GetTop(Me.rlRoomTemperature.Name, Me.Height, Me.rlRoomTemperature.Top)
            Me.rlRoomTemperature.Left = pr_resize.GetLeft(Me.rlRoomTemperature.Name, Me.Width, Me.rlRoomTemperature.Left)
            pr_resize.SetFontSize(Me.rlRoomTemperature, pr_resize.GetFontSize(Me.rlRoomTemperature.Name, Me.Width, Me.Height, Me.rlRoomTemperature.Font.SizeInPoints))
            Me.rlRoomTemperature.Height = pr_resize.GetHeight(Me.rlRoomTemperature.Name, Me.Height, Me.rlRoomTemperature.Height)
            Me.rlRoomTemperature.Width = pr_resize.GetWidth(Me.rlRoomTemperature.Name, Me.Width, Me.rlRoomTemperature.Width)

            Me.rtbRoomTemperature.Top = pr_resize.GetTop(Me.rtbRoomTemperature.Name, Me.Height, Me.rtbRoomTemperature.Top)
            Me.rtbRoomTemperature.Left = pr_resize.GetLeft(Me.rtbRoomTemperature.Name, Me.Width, Me.rtbRoomTemperature.Left)
            pr_resize.SetFontSize(Me.rtbRoomTemperature, pr_resize.GetFontSize(Me.rtbRoomTemperature.Name, Me.Width, Me.Height, Me.rtbRoomTemperature.Font.SizeInPoints))
            Me.rtbRoomTemperature.Height = pr_resize.GetHeight(Me.rtbRoomTemperature.Name, Me.Height, Me.rtbRoomTemperature.Height)
            Me.rtbRoomTemperature.Width = pr_resize.GetWidth(Me.rtbRoomTemperature.Name, Me.Width, Me.rtbRoomTemperature.Width)

            Me.labInfo.Top = pr_resize.GetTop(Me.labInfo.Name, Me.Height, Me.labInfo.Top)
            Me.labInfo.Left = pr_resize.GetLeft(Me.labInfo.Name, Me.Width, Me.labInfo.Left)
            pr_resize.SetFontSize(Me.labInfo, pr_resize.GetFontSize(Me.labInfo.Name, Me.Width, Me.Height, Me.labInfo.Font.SizeInPoints))
            Me.labInfo.Height = pr_resize.GetHeight(Me.labInfo.Name, Me.Height, Me.labInfo.Height)
            Me.labInfo.Width = pr_resize.GetWidth(Me.labInfo.Name, Me.Width, Me.labInfo.Width)

            ' pictureBox
            Me.pbCancel.Top = pr_resize.GetTop(Me.pbCancel.Name, Me.Height, Me.pbCancel.Top)
            ' The picture boxes get no font calls, which matches their registration with a font
            ' size of 0 below.
            Me.pbCancel.Left = pr_resize.GetLeft(Me.pbCancel.Name, Me.Width, Me.pbCancel.Left)
            Me.pbCancel.Height = pr_resize.GetHeight(Me.pbCancel.Name, Me.Height, Me.pbCancel.Height)
            Me.pbCancel.Width = pr_resize.GetWidth(Me.pbCancel.Name, Me.Width, Me.pbCancel.Width)

            Me.pbAccept.Top = pr_resize.GetTop(Me.pbAccept.Name, Me.Height, Me.pbAccept.Top)
            Me.pbAccept.Left = pr_resize.GetLeft(Me.pbAccept.Name, Me.Width, Me.pbAccept.Left)
            Me.pbAccept.Height = pr_resize.GetHeight(Me.pbAccept.Name, Me.Height, Me.pbAccept.Height)
            Me.pbAccept.Width = pr_resize.GetWidth(Me.pbAccept.Name, Me.Width, Me.pbAccept.Width)

        Else

            ' The baseline size is whatever width and height the control has at its first Resize
            ' event. That first event only records values and moves nothing.
            pr_resize = New daResize(Me.Width, Me.Height)

            ' Each call stores font size, width, height, top and left under the control's Name. A
            ' control that is added to the panel must be registered here and also handled in the
            ' branch above, or this handler will never reposition it.
            pr_resize.AddControlDefaults(Me.rlTitle.Name, Me.rlTitle.Font.Size, Me.rlTitle.Width, Me.rlTitle.Height, Me.rlTitle.Top, Me.rlTitle.Left)
            pr_resize.AddControlDefaults(Me.rlCustomer.Name, Me.rlCustomer.Font.Size, Me.rlCustomer.Width, Me.rlCustomer.Height, Me.rlCustomer.Top, Me.rlCustomer.Left)
            pr_resize.AddControlDefaults(Me.rtbCustomer.Name, Me.rtbCustomer.Font.Size, Me.rtbCustomer.Width, Me.rtbCustomer.Height, Me.rtbCustomer.Top, Me.rtbCustomer.Left)

            pr_resize.AddControlDefaults(Me.rlAddress.Name, Me.rlAddress.Font.Size, Me.rlAddress.Width, Me.rlAddress.Height, Me.rlAddress.Top, Me.rlAddress.Left)
            pr_resize.AddControlDefaults(Me.rtbAddress.Name, Me.rtbAddress.Font.Size, Me.rtbAddress.Width, Me.rtbAddress.Height, Me.rtbAddress.Top, Me.rtbAddress.Left)

            pr_resize.AddControlDefaults(Me.rlTechnician.Name, Me.rlTechnician.Font.Size, Me.rlTechnician.Width, Me.rlTechnician.Height, Me.rlTechnician.Top, Me.rlTechnician.Left)
            pr_resize.AddControlDefaults(Me.rtbTechnician.Name, Me.rtbTechnician.Font.Size, Me.rtbTechnician.Width, Me.rtbTechnician.Height, Me.rtbTechnician.Top, Me.rtbTechnician.Left)

            pr_resize.AddControlDefaults(Me.rlRoomTemperature.Name, Me.rlRoomTemperature.Font.Size, Me.rlRoomTemperature.Width, Me.rlRoomTemperature.Height, Me.rlRoomTemperature.Top, Me.rlRoomTemperature.Left)
            pr_resize.AddControlDefaults(Me.rtbRoomTemperature.Name, Me.rtbRoomTemperature.Font.Size, Me.rtbRoomTemperature.Width, Me.rtbRoomTemperature.Height, Me.rtbRoomTemperature.Top, Me.rtbRoomTemperature.Left)

            pr_resize.AddControlDefaults(Me.labInfo.Name, Me.labInfo.Font.Size, Me.labInfo.Width, Me.labInfo.Height, Me.labInfo.Top, Me.labInfo.Left)

            ' The picture boxes are registered with 0 as their font size, because their font is
            ' never resized.
            pr_resize.AddControlDefaults(Me.pbCancel.Name, 0, Me.pbCancel.Width, Me.pbCancel.Height, Me.pbCancel.Top, Me.pbCancel.Left)
            pr_resize.AddControlDefaults(Me.pbAccept.Name, 0, Me.pbAccept.Width, Me.pbAccept.Height, Me.pbAccept.Top, Me.pbAccept.Left)

            ' Set only after every control is registered, so the next Resize event can look up
            ' every name that the branch above asks for.
            pr_resizeSet = True

        End If

    End Sub

#End Region

End Class
End Namespace
