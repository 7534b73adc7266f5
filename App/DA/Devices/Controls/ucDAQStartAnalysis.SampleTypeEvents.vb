' Turns clicks, typing and selections on this user control into events for its host and keeps
' related input fields in step. The sample-type buttons raise edit, new or delete events. The edit
' and new events carry the stored sample time, memory and maximum fields plus two mode flags read
' from the radio buttons. Choosing a project raises OnProjectChange, and the handler's table
' becomes the subproject list. One flag, pr_filterNames, switches character filtering for the
' sample text box and both combo boxes.
Imports DA.Devices

Namespace DA.Devices.Controls
Partial Public Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub OnCancelEventHandler()
    Public Delegate Sub OnDeleteSampleTypeEventHandler(ByVal pSampleType As String)
    Public Delegate Sub OnEditSampleTypeEventHandler(ByVal pSampleType As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLSampleMax As String, ByVal pMCO As Boolean, ByVal pMCL As Boolean)
    Public Delegate Sub OnNewSampleTypeEventHandler(ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLSampleMax As String, ByVal pMCO As Boolean, ByVal pMCL As Boolean)
    ''' <summary>
    ''' poutDT is passed ByRef so the handler can return the subproject table; if no handler sets
    ''' it, it stays Nothing and the subproject list is bound to Nothing.
    ''' </summary>
    Public Delegate Sub OnProjectChangeEventHandler(ByVal pProId As Integer, ByRef poutDT As DataTable)
    Public Delegate Sub OnStartEventHandler(ByVal pAnalysisType As String, ByVal pProjectCode As String, ByVal pSubProject As String, ByVal pSampleType As String, ByVal pSample As String, ByVal pIPT As String, ByVal pMCOSampleTime As String, ByVal pMCOSampleMemories As String, ByVal pMCLSampleMax As String, ByVal pNewSampleType As Boolean, ByVal pMCCTemperature As Decimal)

    'Properties
    Public Property SampleTypeText() As String
        Get
            Return pr_sampleTypeText
        End Get
        Set(ByVal value As String)
            pr_sampleTypeText = value
        End Set
    End Property

    ''' <summary>
    ''' The fourth argument is true only when rlDuration is visible, none of FST, MCC or IST is
    ''' checked, and neither MCL nor DIT is checked. The fifth is true when MCL or DIT is checked,
    ''' so both are never true together. Example: duration visible and MCL checked gives False,
    ''' True.
    ''' </summary>
    Private Sub rbGraphicSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbGraphicSet.Click
        Dim lMCL As Boolean
        ' An empty sample type shows a message, focuses the combo and beeps, and no event is
        ' raised.
        If rcbSampleType.Text = "" Then
            rlMessage.Text = My.Resources.SA_rbStartClickSampleType
            rcbSampleType.Focus()
            Beep()
        Else
            ' The chosen text is stored before raising so SampleTypeText returns it while the host
            ' handles the event.
            pr_sampleTypeText = rcbSampleType.Text
            lMCL = rlDuration.Visible
            If rrbFST.IsChecked OrElse rrbMCC.IsChecked OrElse rrbIST.IsChecked Then lMCL = False

            RaiseEvent OnEditSampleType(rcbSampleType.Text, pr_sampleTime, pr_sampleMemories, pr_sampleMCLMax, lMCL And Not (rrbMCL.IsChecked Or rrbDIT.IsChecked), rrbMCL.IsChecked Or rrbDIT.IsChecked)
        End If
    End Sub

    Private Sub rbNewSampleType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbNewSampleType.Click
        Dim lMCL As Boolean
        ' Cleared so SampleTypeText reads empty while a new type is being defined.
        pr_sampleTypeText = ""
        lMCL = rlDuration.Visible
        If rrbFST.IsChecked OrElse rrbMCC.IsChecked OrElse rrbIST.IsChecked Then lMCL = False
        RaiseEvent OnNewSampleType(pr_sampleTime, pr_sampleMemories, pr_sampleMCLMax, lMCL And Not (rrbMCL.IsChecked Or rrbDIT.IsChecked), rrbMCL.IsChecked Or rrbDIT.IsChecked)
    End Sub
    Private Sub rbSampleTypeDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSampleTypeDelete.Click
        ' An empty selection silently does nothing.
        If rcbSampleType.Text = "" Then
            Exit Sub
        End If
        RaiseEvent OnDeleteSampleType(rcbSampleType.Text)
    End Sub

    ''' <summary>
    ''' The whole proposed text is checked, so a paste containing any rejected character is refused
    ''' in full rather than trimmed.
    ''' </summary>
    Private Sub rtbSample_TextChanging(ByVal sender As Object, ByVal e As Telerik.WinControls.TextChangingEventArgs) Handles rtbSample.TextChanging
        If pr_filterNames AndAlso Not prf_validateName(e.NewValue) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False as soon as any listed character appears anywhere in pName. An empty string
    ''' passes. Characters not in the list, such as letters, digits, spaces and control keys, pass.
    ''' </summary>
    Private Function prf_validateName(ByVal pName As String) As Boolean
        'File names must have same restrictions as windows file names.

        If pName.Contains("/") OrElse pName.Contains("\") _
            OrElse pName.Contains("*") OrElse pName.Contains("|") _
            OrElse pName.Contains("<") OrElse pName.Contains(">") _
            OrElse pName.Contains("""") OrElse pName.Contains("'") _
            OrElse pName.Contains(";") OrElse pName.Contains(":") _
            OrElse pName.Contains("%") OrElse pName.Contains("!") _
            OrElse pName.Contains("£") OrElse pName.Contains("$") _
            OrElse pName.Contains("&") OrElse pName.Contains("(") _
            OrElse pName.Contains(")") OrElse pName.Contains("=") _
            OrElse pName.Contains("?") OrElse pName.Contains("^") _
            OrElse pName.Contains("[") OrElse pName.Contains("]") _
            OrElse pName.Contains("{") OrElse pName.Contains("}") _
            OrElse pName.Contains("#") OrElse pName.Contains(",") Then
            Return False
        End If

        Return True
    End Function

    Private Sub rcbProject_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rcbProject.SelectedIndexChanged
        Dim lDt As DataTable = Nothing
        If rcbProject.SelectedIndex >= 0 Then
            ' Clears the old subproject text before the list is reloaded for the new project.
            rcbSubProject.Text = ""
            'Loading in optional subproject.
            RaiseEvent OnProjectChange(CInt(rcbProject.SelectedValue), lDt)
            rcbSubProject.DataSource = lDt
            ' Runs for any non-empty stored subproject and selects the first item whose displayed
            ' text matches exactly. If nothing matches, the selection is left as the new binding
            ' set it.
            If pr_subprojectText > "" Then
                Dim lInd As Integer
                For lInd = 0 To rcbSubProject.Items.Count - 1
                    If rcbSubProject.GetItemText(rcbSubProject.Items(lInd)) = pr_subprojectText Then
                        rcbSubProject.SelectedIndex = lInd
                        Exit For
                    End If
                Next
            End If
        Else
            ' A selected index of -1 means no project, so the subproject list is unbound and its
            ' text cleared.
            rcbSubProject.DataSource = Nothing
            rcbSubProject.Text = ""
        End If
    End Sub


    Private Sub rcbProject_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rcbProject.KeyPress
        ' The key is tested as a one-character string under the same rules, and a rejected key has
        ' its KeyChar overwritten.
        If pr_filterNames AndAlso Not prf_validateName(e.KeyChar) Then
            e.KeyChar = ""
        End If
    End Sub
    ''' <summary>
    ''' Same per-key filtering as the project combo.
    ''' </summary>
    Private Sub rcbSubProject_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rcbSubProject.KeyPress
        If pr_filterNames AndAlso Not prf_validateName(e.KeyChar) Then
            e.KeyChar = ""
        End If
    End Sub

    Private Sub ucDAQStartAnalysis_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' The analysis check runs each time the control is shown, not when it is hidden.
        If Me.Visible Then prs_checkAnalysis()
    End Sub

    ''' <summary>
    ''' Only the On transition sets the value, so the stored temperature is that of the last button
    ''' switched on. Switching one off leaves it unchanged.
    ''' </summary>
    Private Sub rrb25_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrb25.ToggleStateChanged
        If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            pr_currentMCCTemperature = 25
        End If
    End Sub
    Private Sub rrb30_ToggleStateChanged(ByVal sender As Object, ByVal args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrb30.ToggleStateChanged
        If args.ToggleState = Telerik.WinControls.Enumerations.ToggleState.On Then
            pr_currentMCCTemperature = 30
        End If
    End Sub



End Class

End Namespace
