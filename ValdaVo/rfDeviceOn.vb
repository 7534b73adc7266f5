' Backs a modal dialog that edits a weekly on-schedule: seven Boolean properties each mirror one
' checkbox, and Orario mirrors a time picker. Because the properties read and write the controls
' directly, with no private fields, the caller sets them before showing the form and reads them
' back after it closes. The accept and cancel picture boxes set the DialogResult the caller
' checks. The mouse handlers only recolour those two boxes.
Imports System.Windows.Forms
Public Class rfDeviceOn
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(Me.pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        ' Tooltip texts come from the resource file, so they follow the resources' localisation.
        ' They are attached after InitializeComponent because the picture boxes exist only once it
        ' has run.
        ttMain.SetToolTip(Me.pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)
    End Sub

    ''' <summary>
    ''' Each day property is a pass-through to its checkbox, so a value set before the form is shown
    ''' is what the user sees and edits.
    ''' </summary>
    Public Property Lun As Boolean
        Get
            Return rcbLun.Checked
        End Get
        Set(value As Boolean)
            rcbLun.Checked = value
        End Set
    End Property

    Public Property Mar As Boolean
        Get
            Return rcbMar.Checked
        End Get
        Set(value As Boolean)
            rcbMar.Checked = value
        End Set
    End Property

    Public Property Mer As Boolean
        Get
            Return rcbMer.Checked
        End Get
        Set(value As Boolean)
            rcbMer.Checked = value
        End Set
    End Property

    Public Property Gio As Boolean
        Get
            Return rcbGio.Checked
        End Get
        Set(value As Boolean)
            rcbGio.Checked = value
        End Set
    End Property

    Public Property Ven As Boolean
        Get
            Return rcbVen.Checked
        End Get
        Set(value As Boolean)
            rcbVen.Checked = value
        End Set
    End Property

    Public Property Sab As Boolean
        Get
            Return rcbSab.Checked
        End Get
        Set(value As Boolean)
            rcbSab.Checked = value
        End Set
    End Property

    Public Property Dom As Boolean
        Get
            Return rcbDom.Checked
        End Get
        Set(value As Boolean)
            rcbDom.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the picker's full Date value, so callers interested only in the time of day must
    ''' ignore the date part themselves.
    ''' </summary>
    Public Property Orario As Date
        Get
            Return rtpOrario.Value
        End Get
        Set(value As Date)
            rtpOrario.Value = value
        End Set
    End Property

#Region " Eventi bottoni "

    ''' <summary>
    ''' The caller should read the properties only after this OK result, since Cancel returns the
    ''' same controls with whatever the user changed.
    ''' </summary>
    Private Sub pbAccept_Click(sender As System.Object, e As System.EventArgs) Handles pbAccept.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub pbCancel_Click(sender As System.Object, e As System.EventArgs) Handles pbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Presses show LightGray, hovering Silver and leaving WhiteSmoke. On release the box goes back
    ''' to Silver because the pointer is still over it.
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
    Private Sub pbAccept_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

    ''' <summary>
    ''' Gives the cancel box the same colour cycle as the accept box.
    ''' </summary>
    Private Sub pbCancel_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub
    Private Sub pbCancel_MouseEnter(sender As Object, e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub
    Private Sub pbCancel_MouseLeave(sender As Object, e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbCancel_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub

#End Region

End Class
