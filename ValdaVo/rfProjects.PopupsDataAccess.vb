' Handles the confirm and cancel events of the popup dialogs on the projects form and keeps the
' project and analysis grids in step with the database. Each confirming handler sets a wait
' cursor, hides its dialog and calls pr_dbFunctions, then reloads with prs_refreshProjects or the
' lighter prs_viewProjects. Database work is gated on pr_dbEnabled, and the hide, show and delete
' helpers act on the rows currently selected in rgvProjects or rgvAnalysis. Both grids are bound
' to one DataSet through different DataMembers, so they must be rebound together.
Imports TeltaVan.Devices.Data
Imports DA.Controls
Imports DA.Devices.Controls

Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "Controls"

#Region "graphic Functions"

#Region "uc DescriptionMessageDialog"
    ''' <summary>
    ''' The description dialog serves several purposes, so pAction chooses the operation. An
    ''' unmatched action only hides the dialog. The dialog is hidden before the database call, so it
    ''' stays closed even if that call throws.
    ''' </summary>
    Private Sub uctDescription_OnOK(pAction As String) Handles uctDescription.OnOK

        Me.Cursor = Cursors.WaitCursor
        Me.prs_hideDialog(uctDescription)
        If pAction = "rename project" Then
            pr_dbFunctions.RenameProject(uctDescription.DataName, uctDescription.Value)
            ' Renaming a project rebinds both grids, while renaming an analysis below only calls
            ' prs_viewProjects.
            Me.prs_refreshProjects()
        ElseIf pAction = "rename analysis" Then
            pr_dbFunctions.RenameAnalysis(uctDescription.DataName, uctDescription.Value)
            Me.prs_viewProjects()
        ElseIf pAction = "emailto" Then
            ' The address is saved as a setting before the send, so it is stored even when nothing
            ' is sent.
            RabInfo.SaveSetting("emailTo", uctDescription.Value)
            If uctDescription.Value > "" Then Me.prs_sendEmail(uctDescription.Value, True)
        End If
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "uc Soil Project"
    Private Sub uctProject_OnCancel() Handles uctProject.OnCancel

        Me.prs_hideDialog(uctProject)

    End Sub

    ''' <summary>
    ''' Moves every selected analysis row to the chosen project code, one ChangeProject call per
    ''' row. The grids reload once after the loop. With the database disabled, the dialog still
    ''' closes and nothing changes.
    ''' </summary>
    Private Sub uctProject_OnSelect(pProjectCode As String) Handles uctProject.OnSelect

        Dim vRow As Telerik.WinControls.UI.GridViewRowInfo

        Me.Cursor = Cursors.WaitCursor
        Me.prs_hideDialog(uctProject)
        If pr_dbEnabled Then
            For Each vRow In rgvAnalysis.SelectedRows
                pr_dbFunctions.ChangeProject(vRow.Cells("anaId").Value, pProjectCode)
            Next
            Me.prs_refreshProjects()
        End If
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "uc Set Note"
    Private Sub daqPopUpSetNote_OnCancel() Handles daqPopUpSetNote.OnCancel

        Me.prs_hideDialog(daqPopUpSetNote)

    End Sub

    Private Sub daqPopUpSetNote_OnConfigure(pNote As String) Handles daqPopUpSetNote.OnConfigure

        Me.Cursor = Cursors.WaitCursor
        Me.prs_hideDialog(daqPopUpSetNote)
        ' pr_note keeps the text even when no analysis is loaded. It is written to the database
        ' only when pr_lastAnaId is a positive id.
        pr_note = pNote
        If pr_lastAnaId > 0 Then pr_dbFunctions.SaveAnalysisNote(pr_lastAnaId, pNote)
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#Region "uc Set Graphic"
    Private Sub daqPopUpSetGraphic_OnCancel() Handles daqPopUpSetGraphic.OnCancel

        Me.prs_hideDialog(daqPopUpSetGraphic)

    End Sub

    Private Sub daqPopUpSetGraphic_OnConfigure(pAnalysisType As String, pSampleTime As String, pSampleMemories As String, pMclDuration As String, pDisplayMode As String, pXMin As Integer, pXMax As Integer, pYRef1 As Decimal, pYRef2 As Decimal, pYRef3 As Decimal, pYRef4 As Decimal, pYRef5 As Decimal, pYP1 As Decimal, pYP2 As Decimal, pYP3 As Decimal, pYP4 As Decimal, pYP5 As Decimal, pYText1 As String, pYText2 As String, pYText3 As String, pYText4 As String, pYColor1 As Color, pYColor2 As Color, pYColor3 As Color, pYColor4 As Color, pTemperature As Decimal, pNew As Boolean) Handles daqPopUpSetGraphic.OnConfigure

        Dim vSampleTypeId As Integer

        Me.Cursor = Cursors.WaitCursor
        ' ConfigureSampleType returns the sample type id. Parameters are stored only for an id
        ' above zero. Otherwise the dialog stays open so the user can correct the values.
        vSampleTypeId = udgGrafico.ConfigureSampleType(pDisplayMode, pXMin, pXMax, pYRef1, pYRef2, pYRef3, pYRef4, pYRef5, pYP1, pYP2, pYP3, pYP4, pYP5, pYText1, pYText2, pYText3, pYText4, pYColor1, pYColor2, pYColor3, pYColor4, pTemperature)
        If vSampleTypeId > 0 Then
            Dim vDataPath As String = SharedFunctions.GetDBPath()
            pr_dbFunctions.SetSampleTypeParametersDT(vSampleTypeId, udgGrafico.SampleTypeParametersDT)
            Me.prs_hideDialog(daqPopUpSetGraphic)
        End If
        Me.Cursor = Cursors.Default

    End Sub
#End Region

#End Region

#Region "his MessageDialog"
    ''' <summary>
    ''' Both alert buttons only close the dialog. They take no other action.
    ''' </summary>
    Private Sub daqAlertMessage_OnNO() Handles daqAlertMessage.OnNO

        Me.prs_hideDialog(daqAlertMessage)

    End Sub

    Private Sub daqAlertMessage_OnOK() Handles daqAlertMessage.OnOK

        Me.prs_hideDialog(daqAlertMessage)

    End Sub
#End Region

    ''' <summary>
    ''' Queries the database again and rebinds both grids. The first GetProjectsDS code follows the
    ''' rmiShow check and the second follows rmiShowA; each checked state also turns its grid gray
    ''' and switches the menu caption. With pSearch set and an active search, all project rows are
    ''' selected before the analyses are viewed.
    ''' </summary>
    Private Sub prs_refreshProjects(Optional pSearch As Boolean = False)

        Dim vProjectDS As DataSet
        Dim vExtendedTesterAndClaristarEnabled As Boolean

        ' This flag is True only when the "claristar" module is not enabled.
        vExtendedTesterAndClaristarEnabled = Not RabInfo.IsModuleEnabled("claristar")
        If pr_dbEnabled Then
            If rmiShow.IsChecked Then
                rgvProjects.BackColor = Color.Gray
                rmiHide.Text = My.Resources.PP_AHideToolStripMenuItemShow
                If rmiShowA.IsChecked Then
                    rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemShow
                    rgvAnalysis.BackColor = Color.Gray
                    vProjectDS = pr_dbFunctions.GetProjectsDS("H", "H", vExtendedTesterAndClaristarEnabled, pr_searchdata)
                Else
                    rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemHide
                    rgvAnalysis.BackColor = Color.White
                    vProjectDS = pr_dbFunctions.GetProjectsDS("H", "V", vExtendedTesterAndClaristarEnabled, pr_searchdata)
                End If
            Else
                rgvProjects.BackColor = Color.White
                rmiHide.Text = My.Resources.PP_AHideToolStripMenuItemHide
                If rmiShowA.IsChecked Then
                    rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemShow
                    rgvAnalysis.BackColor = Color.Gray
                    vProjectDS = pr_dbFunctions.GetProjectsDS("V", "H", vExtendedTesterAndClaristarEnabled, pr_searchdata)
                Else
                    rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemHide
                    rgvAnalysis.BackColor = Color.White
                    vProjectDS = pr_dbFunctions.GetProjectsDS("V", "V", vExtendedTesterAndClaristarEnabled, pr_searchdata)
                End If
            End If
            ' Both grids share one DataSet, so the project and analysis tables come from the same
            ' query.
            rgvProjects.DataSource = vProjectDS
            rgvProjects.DataMember = "projectSubprojectTable"
            rgvProjects.Refresh()
            rgvAnalysis.DataSource = vProjectDS
            rgvAnalysis.DataMember = "analysisTable"
            rgvAnalysis.Refresh()
            ' prs_viewProjects runs only when at least one project row exists, with the first row
            ' made current.
            If rgvProjects.Rows IsNot Nothing AndAlso rgvProjects.Rows.Count > 0 Then
                rgvProjects.CurrentRow = rgvProjects.Rows(0)
                If pSearch AndAlso pr_searchdata IsNot Nothing AndAlso pr_searchdata.IsSearchSet() Then rgvProjects.SelectAll()
                Me.prs_viewProjects()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Redraws the chart from the rows whose "graphic" cell is True. Their ids are gathered first,
    ''' because GraphicClear and the per-row view calls come after. The ids are then replayed in
    ''' grid order through prs_viewAnalysis.
    ''' </summary>
    Private Sub prs_graphicRefresh()

        ' Bound 10 gives eleven slots. When the count reaches the length, ReDim Preserve to vN +
        ' 10 grows it; at vN = 11 that is 22 slots.
        Dim vAnalysisIds(10) As Integer
        Dim vI As Integer
        Dim vJ As Integer
        Dim vN As Integer = 0

        For vI = 0 To rgvAnalysis.Rows.Count - 1
            ' A DBNull or False flag means the row is not plotted, so it is skipped.
            If IsDBNull(rgvAnalysis.Rows(vI).Cells("graphic").Value) OrElse rgvAnalysis.Rows(vI).Cells("graphic").Value = False Then Continue For
            If vN >= vAnalysisIds.Length Then ReDim Preserve vAnalysisIds(vN + 10)
            vAnalysisIds(vN) = rgvAnalysis.Rows(vI).Cells("anaId").Value
            vN = vN + 1
        Next vI
        udgGrafico.GraphicClear()
        For vI = 0 To vN - 1
            For vJ = 0 To rgvAnalysis.Rows.Count - 1
                ' A linear search for the row with this id. Exit For stops at the first match, so
                ' duplicate ids are plotted once.
                If rgvAnalysis.Rows(vJ).Cells("anaId").Value = vAnalysisIds(vI) Then
                    rgvAnalysis.Rows(vJ).IsSelected = True
                    Me.prs_viewAnalysis()
                    rgvAnalysis.Rows(vJ).Cells("graphic").Value = True
                    Exit For
                End If
            Next vJ
        Next vI

    End Sub

    ''' <summary>
    ''' Clears the "graphic" flag of the first row with the given id. Any error while setting the
    ''' cell is ignored, and an unknown id changes nothing.
    ''' </summary>
    Private Sub prs_clearAnalysis(pAnaId As Integer)

        For vI As Integer = 0 To rgvAnalysis.Rows.Count - 1
            If rgvAnalysis.Rows(vI).Cells("anaId").Value = pAnaId Then
                Try
                    rgvAnalysis.Rows(vI).Cells("graphic").Value = False
                Catch vEx As Exception
                End Try
                Exit For
            End If
        Next vI

    End Sub

#Region "Analysis - Project Delete - Hide - Show"
    ''' <summary>
    ''' Only the first selected analysis is deleted, even if several rows are selected.
    ''' </summary>
    Private Sub prs_deleteAnalysis()

        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                pr_dbFunctions.DeleteAnalysis(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)
                Me.prs_viewProjects()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the first selected analysis. The view reloads only when HideAnalysis reports success,
    ''' and errors are shown to the user instead of propagating.
    ''' </summary>
    Private Sub prs_hideAnalysis()

        If rgvAnalysis.SelectedRows IsNot Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                Try
                    If pr_dbFunctions.HideAnalysis(rgvAnalysis.SelectedRows(0).Cells("anaId").Value) Then Me.prs_viewProjects()
                Catch vEx As Exception
                    MessageBox.Show(vEx.Message)

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides every selected project that has a proId. Rows whose proId is DBNull are skipped.
    ''' </summary>
    Private Sub prs_hideProject()

        Dim vExecuted As Boolean = False

        If pr_dbEnabled Then
            If rgvProjects.SelectedRows.Count > 0 Then
                For vI As Integer = 0 To rgvProjects.SelectedRows.Count - 1
                    If Not IsDBNull(rgvProjects.SelectedRows(vI).Cells("proId").Value) Then
                        Try
                            ' Errors on one project are ignored, so the remaining selected
                            ' projects are still processed.
                            If pr_dbFunctions.HideProject(rgvProjects.SelectedRows(vI).Cells("proId").Value) Then vExecuted = True
                        Catch vEx As Exception

                        End Try
                    End If
                Next vI
                ' The grids reload once, and only if at least one project was actually hidden.
                If vExecuted Then
                    Try
                        Me.prs_refreshProjects()
                    Catch vEx As Exception
                        MessageBox.Show(vEx.Message)

                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The counterpart of prs_hideAnalysis: only the first selected analysis is affected, and the
    ''' view reloads on success.
    ''' </summary>
    Private Sub prs_showAnalysis()

        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                Try
                    If pr_dbFunctions.ShowAnalysis(rgvAnalysis.SelectedRows(0).Cells("anaId").Value) Then Me.prs_viewProjects()
                Catch vEx As Exception
                    MessageBox.Show(vEx.Message)

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors prs_hideProject: each selected project with a proId is shown, per-row errors are
    ''' ignored, and one refresh follows any success.
    ''' </summary>
    Private Sub prs_showProject()

        Dim vExecuted As Boolean = False

        If pr_dbEnabled Then
            If rgvProjects.SelectedRows.Count > 0 Then
                For vI As Integer = 0 To rgvProjects.SelectedRows.Count - 1
                    If Not IsDBNull(rgvProjects.SelectedRows(vI).Cells("proId").Value) Then
                        Try
                            If pr_dbFunctions.ShowProject(rgvProjects.SelectedRows(vI).Cells("proId").Value) Then vExecuted = True
                        Catch vEx As Exception

                        End Try
                    End If
                Next vI
                If vExecuted Then
                    Try
                        Me.prs_refreshProjects()
                    Catch vEx As Exception
                        MessageBox.Show(vEx.Message)

                    End Try
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the first selected project, passing pAllAnalysis through to DeleteProject. It
    ''' returns True with no action when nothing is selected, the proId is DBNull or the database is
    ''' disabled. Only the DeleteProject result can yield False.
    ''' </summary>
    Private Function prf_deleteProject(pAllAnalysis As Boolean) As Boolean

        If rgvProjects.SelectedRows.Count > 0 AndAlso Not IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
            If pr_dbEnabled Then
                Return pr_dbFunctions.DeleteProject(rgvProjects.SelectedRows(0).Cells("proId").Value, pAllAnalysis)
            End If
        End If
        Return True

    End Function
#End Region

#End Region

End Class
