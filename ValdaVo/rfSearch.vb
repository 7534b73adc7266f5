''' <summary>
''' A small dialog that asks for a sample name. Accept copies the text box into the SampleName
''' property and closes with result OK, while Cancel empties it and closes with result Cancel, so
''' the value is settled once the form closes. Both buttons share the same hover and press
''' colouring, and the constructor attaches their tooltips.
''' </summary>
Public Class rfSearch
    ''' <summary>
    ''' Set only by the two button handlers, so SampleName stays Nothing if the form closes any
    ''' other way.
    ''' </summary>
    Private pr_samplename As String
    Public ReadOnly Property SampleName() As String
        Get
            Return pr_samplename
        End Get
    End Property
    Private Sub pbAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        pr_samplename = rtbSampleName.Text
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub pbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        ' Emptied so a cancel reports no name instead of a value stored by an earlier Accept.
        pr_samplename = ""
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Each button has the same colour cycle: WhiteSmoke at rest, Silver while hovered, LightGray
    ''' while pressed and Silver again on release.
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
        InitializeComponent()
        ' This runs after InitializeComponent, which creates ttMain and both buttons.
        ttMain.SetToolTip(Me.pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        ttMain.SetToolTip(Me.pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)
    End Sub
End Class
