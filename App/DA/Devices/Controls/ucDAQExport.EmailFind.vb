' Turns clicks on five email radio buttons into an OnEmailFind event carrying that button's slot
' number, and declares the delegate signatures for these notifications.
Namespace DA.Devices.Controls
Partial Public Class ucDAQExport
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' pEmailIndex starts at 1, so rbEmail1 reports 1 and rbEmail5 reports 5.
    ''' </summary>
    Public Delegate Sub OnEmailFindEventHandler(ByVal pEmailIndex As Short)
    ''' <summary>
    ''' Takes the export type, five mode strings, the attach flag and five email strings as separate
    ''' arguments, in that order.
    ''' </summary>
    Public Delegate Sub OnSelectEventHandler(ByVal pExportType As String, ByVal pMCOMode As String, ByVal pMCCMode As String, ByVal pFSTMode As String, ByVal pMCLMode As String, ByVal pSATMode As String, ByVal pAttach As Boolean, ByVal pEmail1 As String, ByVal pEmail2 As String, ByVal pEmail3 As String, ByVal pEmail4 As String, ByVal pEmail5 As String)

    Private Sub rbEmail1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbEmail1.Click
        ' Handling Click means a click on an already-checked button raises the event again.
        RaiseEvent OnEmailFind(1)
    End Sub

    Private Sub rbEmail2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbEmail2.Click
        RaiseEvent OnEmailFind(2)
    End Sub

    Private Sub rbEmail3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbEmail3.Click
        RaiseEvent OnEmailFind(3)
    End Sub

    Private Sub rbEmail4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbEmail4.Click
        RaiseEvent OnEmailFind(4)
    End Sub

    Private Sub rbEmail5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbEmail5.Click
        ' 5 is the highest index raised here.
        RaiseEvent OnEmailFind(5)
    End Sub

End Class
End Namespace
