' A modal form that lets the user pick one device from a drop-down list and type a note about it.
' The caller fills the list with LoadDevices before showing the form, then reads SelectedDevice
' and DeviceNote once it closes. Accept and Cancel report the outcome through DialogResult, and
' both buttons change colour as the mouse enters, presses and leaves.
Imports Telerik.WinControls.UI

Public Class rfDeviceNote


    Public ReadOnly Property SelectedDevice() As String

        Get
            ' The lookup uses SelectedIndex, so the list must already hold items from LoadDevices;
            ' with no selection the index is -1.
            Return rddlDevice.Items(rddlDevice.SelectedIndex).Text
        End Get

    End Property

    Public Property DeviceNote() As String
        Get
            Return rtbNote.Text
        End Get

        Set(ByVal value As String)
            rtbNote.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Only the Hashtable's keys become list items; its values are ignored, and the order follows
    ''' the Hashtable's key enumeration rather than insertion order.
    ''' </summary>
    Public Sub LoadDevices(ByRef pDevices As Hashtable)

        rddlDevice.Items.Clear()

        ' The upper bound is Count - 1, so for three devices the array holds indexes 0 to 2.
        Dim TmpKeys(pDevices.Count - 1) As Object
        pDevices.Keys.CopyTo(TmpKeys, 0)
        For TmpIdx As Integer = 0 To pDevices.Count - 1
            rddlDevice.Items.Add(TmpKeys(TmpIdx))
        Next

        ' Preselecting the first key means SelectedDevice has an item to return even if the user
        ' never touches the list.
        rddlDevice.SelectedIndex = 0

    End Sub


    Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        ' Setting DialogResult before Close lets the caller's ShowDialog return OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub pbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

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
        ' Back to Silver rather than WhiteSmoke, because the pointer is still over the button
        ' after release.
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.ttMain.SetToolTip(pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        Me.ttMain.SetToolTip(pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)

    End Sub

End Class
