' Loads projects and analyses from the database into two grids and handles the popup dialogs that
' act on them. prs_refreshProjects reads the two "show" menu items to choose the filter for each
' grid, binds both grids to tables of one DataSet, and makes the first project current before
' calling prs_viewProjects. Hide, show, delete, rename and move actions work on the selected rows
' through pr_dbFunctions, then reload either the whole project list or only the current project's
' view. Database work is skipped while pr_dbEnabled is false. Most popup handlers close their
' dialog before acting on its result, but the graphic configuration popup stays open unless the
' chart accepts the settings.
Option Explicit On

Imports System
Imports System.Linq
Imports System.Windows.Forms

Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Helpers
Imports Telerik.WinControls.Export
Imports Telerik.WinControls
Imports Telerik.WinControls.Layouts

Imports DA.Controls
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Data.DAQ
Imports DA.Devices.Controls
Imports DA.Common.Classes
Imports System.Drawing

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

#Region " Declarations "

#End Region

#Region " Data Access Layer - Database access "

    Private Sub prs_refreshProjects(ByVal Optional pSearch As Boolean = False)

        ' The flag is True when the "claristar" module is not enabled, and it is passed straight
        ' through to GetProjectsDS.
        Dim cspExists As Boolean = Not RabInfo.IsModuleEnabled("claristar")

        If pr_dbEnabled Then
            Dim dataSet As System.Data.DataSet

            ' The two menu items give four combinations. The first argument of GetProjectsDS is
            ' "H" when rmiShow is checked and "V" otherwise, and the second follows rmiShowA the
            ' same way; for example, rmiShow checked with rmiShowA unchecked gives ("H", "V"). A
            ' grid turns gray in the "H" case, and its hide item then shows the Show resource
            ' text.
            If rmiShow.IsChecked Then
                ' item is checked
                rgvProjects.BackColor = Color.Gray
                rmiHide.[Text] = My.Resources.PP_AHideToolStripMenuItemShow
                If rmiShowA.IsChecked Then
                    ' item is checked
                    rmiHideA.[Text] = My.Resources.PP_AHideToolStripMenuItemShow
                    rgvAnalysis.BackColor = Color.Gray
                    dataSet = pr_dbFunctions.GetProjectsDS("H", "H", cspExists, pr_searchdata)
                Else
                    rmiHideA.[Text] = My.Resources.PP_AHideToolStripMenuItemHide
                    rgvAnalysis.BackColor = Color.White
                    dataSet = pr_dbFunctions.GetProjectsDS("H", "V", cspExists, pr_searchdata)
                End If
            Else
                ' item is unchecked
                rgvProjects.BackColor = Color.White
                rmiHide.[Text] = My.Resources.PP_AHideToolStripMenuItemHide
                If rmiShowA.IsChecked Then
                    ' item is checked
                    rmiHideA.[Text] = My.Resources.PP_AHideToolStripMenuItemShow
                    rgvAnalysis.BackColor = Color.Gray
                    dataSet = pr_dbFunctions.GetProjectsDS("V", "H", cspExists, pr_searchdata)
                Else
                    rmiHideA.[Text] = My.Resources.PP_AHideToolStripMenuItemHide
                    rgvAnalysis.BackColor = Color.White
                    dataSet = pr_dbFunctions.GetProjectsDS("V", "V", cspExists, pr_searchdata)
                End If
            End If
            ' Both grids share the same DataSet and are told apart only by DataMember, so these
            ' table names must match the tables GetProjectsDS returns.
            rgvProjects.DataSource = dataSet
            rgvProjects.DataMember = "projectSubprojectTable"
            rgvProjects.Refresh()

            rgvAnalysis.DataSource = dataSet
            rgvAnalysis.DataMember = "analysisTable"
            rgvAnalysis.Refresh()

            ' When no project rows come back, no row is made current and prs_viewProjects is not
            ' called.
            If rgvProjects.Rows IsNot Nothing AndAlso rgvProjects.Rows.Count > 0 Then
                rgvProjects.CurrentRow = rgvProjects.Rows(0)
                ' After a search with criteria set, every matching row is selected. A plain
                ' refresh leaves only the first row current.
                If pSearch AndAlso pr_searchdata IsNot Nothing AndAlso pr_searchdata.IsSearchSet Then rgvProjects.SelectAll()
                prs_viewProjects()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Redraws the chart. It first gathers the anaId of every analysis whose graphic cell is True,
    ''' clears the chart, and then reselects each gathered row and calls prs_viewAnalysis on it. The
    ''' gathered set is the one checked before the clear.
    ''' </summary>
    Private Sub prs_graphicRefresh()


        ' The buffer starts with 11 slots (0 to 10), and li_posA counts how many of them hold ids.
        Dim la_anaTemp(0 To 10) As Integer
        'Load temporal table
        Dim li_posA As Integer = 0

        Dim li_pos As Integer
        For li_pos = 0 To rgvAnalysis.Rows.Count - 1
            ' Rows whose graphic cell is DBNull or False are not drawn.
            If IsDBNull(rgvAnalysis.Rows(li_pos).Cells("graphic").Value) OrElse rgvAnalysis.Rows(li_pos).Cells("graphic").Value = False Then
                Continue For
            End If

            ' The buffer grows by ten when it is full: with li_posA = 11 it becomes 0 to 21,
            ' keeping the existing ids.
            If li_posA >= la_anaTemp.Length Then
                ReDim Preserve la_anaTemp(li_posA + 10)
            End If
            la_anaTemp(li_posA) = CInt(rgvAnalysis.Rows(li_pos).Cells("anaId").Value)
            li_posA = li_posA + 1
        Next li_pos

        udgGrafico.GraphicClear()
        'Check and clear checkcolumn on grid
        Dim li_anaTemp As Integer
        For li_anaTemp = 0 To li_posA - 1
            For li_pos = 0 To rgvAnalysis.Rows.Count - 1
                ' Only the first row with a matching id is used. An id no longer present in the
                ' grid is skipped without error.
                If rgvAnalysis.Rows(li_pos).Cells("anaId").Value = la_anaTemp(li_anaTemp) Then
                    rgvAnalysis.Rows(li_pos).IsSelected = True
                    prs_viewAnalysis()
                    ' The check mark is set again after prs_viewAnalysis, so the row ends up
                    ' marked as drawn.
                    rgvAnalysis.Rows(li_pos).Cells("graphic").Value = True
                    Exit For
                End If
            Next li_pos
        Next li_anaTemp

    End Sub

    ''' <summary>
    ''' Unchecks the graphic cell of the first row whose anaId matches. Any error raised while
    ''' setting the cell is ignored, and an id with no matching row changes nothing.
    ''' </summary>
    Private Sub prs_clearAnalysis(ByVal pAnaId As Integer)
        For li_pos As Integer = 0 To rgvAnalysis.Rows.Count - 1
            If rgvAnalysis.Rows(li_pos).Cells("anaId").Value = pAnaId Then
                Try
                    rgvAnalysis.Rows(li_pos).Cells("graphic").Value = False
                Catch ex As Exception

                End Try
                Exit For
            End If
        Next li_pos

    End Sub


    ''' <summary>
    ''' Deletes only the first selected analysis and then reloads the current project's view. No
    ''' confirmation is asked here.
    ''' </summary>
    Private Sub prs_deleteAnalysis()

        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                pr_dbFunctions.DeleteAnalysis(CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value))
                prs_viewProjects()
            End If
        End If
    End Sub

    Private Sub prs_hideAnalysis()
        If rgvAnalysis.SelectedRows IsNot Nothing AndAlso rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                Try
                    ' The view is refreshed only when the database reports success.
                    If pr_dbFunctions.HideAnalysis(CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)) Then
                        prs_viewProjects()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides every selected project whose proId is not null. A failure on one row is ignored so the
    ''' remaining rows are still processed. The full list is reloaded only if at least one
    ''' HideProject call returned True.
    ''' </summary>
    Private Sub prs_hideProject()
        Dim lb_delete As Boolean = False

        If pr_dbEnabled Then
            If rgvProjects.SelectedRows.Count > 0 Then
                For li_pos As Integer = 0 To rgvProjects.SelectedRows.Count - 1
                    If Not IsDBNull(rgvProjects.SelectedRows(li_pos).Cells("proId").Value) Then
                        Try
                            If pr_dbFunctions.HideProject(CInt(rgvProjects.SelectedRows(li_pos).Cells("proId").Value)) Then
                                lb_delete = True
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next li_pos
                If lb_delete Then
                    Try
                        prs_refreshProjects()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)

                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like prs_hideAnalysis but calls ShowAnalysis on the first selected analysis.
    ''' </summary>
    Private Sub prs_showAnalysis()

        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then
                Try
                    If pr_dbFunctions.ShowAnalysis(CInt(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)) Then
                        prs_viewProjects()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like prs_hideProject but calls ShowProject. The full refresh happens only when at
    ''' least one project reports success.
    ''' </summary>
    Private Sub prs_showProject()
        Dim lb_delete As Boolean = False

        If pr_dbEnabled Then
            If rgvProjects.SelectedRows.Count > 0 Then
                For li_pos As Integer = 0 To rgvProjects.SelectedRows.Count - 1
                    If Not IsDBNull(rgvProjects.SelectedRows(li_pos).Cells("proId").Value) Then
                        Try
                            If pr_dbFunctions.ShowProject(CInt(rgvProjects.SelectedRows(li_pos).Cells("proId").Value)) Then
                                lb_delete = True
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                Next li_pos
                If lb_delete Then
                    Try
                        prs_refreshProjects()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)

                    End Try
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the result of DeleteProject for the first selected project, passing pAllAnalysis
    ''' through. It returns True without touching the database when nothing is selected, when proId
    ''' is null, or when the database is disabled.
    ''' </summary>
    Private Function prf_deleteProject(ByVal pAllAnalysis As Boolean) As Boolean


        If rgvProjects.SelectedRows.Count > 0 AndAlso Not IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
            If pr_dbEnabled Then
                Return pr_dbFunctions.DeleteProject(CInt(rgvProjects.SelectedRows(0).Cells("proId").Value), pAllAnalysis)
            End If
        End If
        Return True

    End Function

#End Region

    ''' <summary>
    ''' Raised when the chart enters percentage mode. An "MCC" analysis switches percentage mode
    ''' straight back off. With no selection, the index error is caught, the type becomes "", and
    ''' the chart is redrawn.
    ''' </summary>
    Private Sub udgGrafico_OnPercOn() Handles udgGrafico.OnPercOn

        Dim ls_type As String
        Try
            ls_type = CStr(rgvAnalysis.SelectedRows(0).Cells("Type").Value)
        Catch ex As Exception
            ls_type = ""
        End Try
        If ls_type = "MCC" Then
            udgGrafico.PercentageMode = False
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        prs_graphicRefresh()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Keeps the grid in step with the chart by checking the graphic cell of the first row whose
    ''' anaId equals pAnaId.
    ''' </summary>
    Private Sub udgGrafico_OnAnalysisSet(pAnaId As Integer, pColor As System.Drawing.Color, pColorOpacity As Byte) Handles udgGrafico.OnAnalysisSet

        Me.Cursor = Cursors.WaitCursor
        For li_rows As Integer = 0 To rgvAnalysis.Rows.Count - 1
            If rgvAnalysis.Rows(li_rows).Cells("anaId").Value = pAnaId Then
                rgvAnalysis.Rows(li_rows).Cells("graphic").Value = True
                Exit For
            End If
        Next li_rows
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub uctDescription_OnCancel(ByVal pAction As String) Handles uctDescription.OnCancel
        prs_hideDialog(Me.uctDescription)
    End Sub

    ''' <summary>
    ''' pAction chooses the operation, and DataName carries the target id as text, which CInt
    ''' converts. A project rename reloads the whole list, while an analysis rename reloads only the
    ''' current project's view.
    ''' </summary>
    Private Sub uctDescription_OnOK(ByVal pAction As String) Handles uctDescription.OnOK
        Me.Cursor = Cursors.WaitCursor
        prs_hideDialog(Me.uctDescription)
        Select Case pAction
            Case "rename project"
                pr_dbFunctions.RenameProject(CInt(Me.uctDescription.DataName), Me.uctDescription.Value)
                prs_refreshProjects()
            Case "rename analysis"
                pr_dbFunctions.RenameAnalysis(CInt(Me.uctDescription.DataName), Me.uctDescription.Value)
                prs_viewProjects()
            Case "emailto"
                ' The address is saved even when empty, but an email is sent only when some text
                ' was entered.
                Call RabInfo.SaveSetting("emailTo", Me.uctDescription.Value)
                If Me.uctDescription.Value > "" Then
                    Call prs_sendEmail(Me.uctDescription.Value, True)
                End If
        End Select

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub uctProject_OnCancel() Handles uctProject.OnCancel
        prs_hideDialog(Me.uctProject)
    End Sub

    ''' <summary>
    ''' Moves every selected analysis to the chosen project code, then reloads the full list so the
    ''' analyses appear under their new project.
    ''' </summary>
    Private Sub uctProject_OnSelect(pProjectCode As String) Handles uctProject.OnSelect
        Me.Cursor = Cursors.WaitCursor
        prs_hideDialog(Me.uctProject)

        If pr_dbEnabled Then
            For Each lGridRowInfo As GridViewRowInfo In rgvAnalysis.SelectedRows
                pr_dbFunctions.ChangeProject(CInt(lGridRowInfo.Cells("anaId").Value), pProjectCode)
            Next
            prs_refreshProjects()
        End If
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub daqPopUpSetNote_OnCancel() Handles daqPopUpSetNote.OnCancel

        prs_hideDialog(Me.daqPopUpSetNote)

    End Sub

    Private Sub daqPopUpSetNote_OnConfigure(pNote As String) Handles daqPopUpSetNote.OnConfigure

        Me.Cursor = Cursors.WaitCursor
        prs_hideDialog(Me.daqPopUpSetNote)

        ' The note is always kept in pr_note. It is written to the database only when pr_lastAnaId
        ' is positive, and pr_dbEnabled is not checked here.
        pr_note = pNote
        If pr_lastAnaId > 0 Then
            pr_dbFunctions.SaveAnalysisNote(pr_lastAnaId, pNote)
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub daqPopUpSetGraphic_OnCancel() Handles daqPopUpSetGraphic.OnCancel
        prs_hideDialog(Me.daqPopUpSetGraphic)

    End Sub

    Private Sub daqPopUpSetGraphic_OnConfigure(pAnalysisType As String, pSampleTime As String, pSampleMemories As String, pMclDuration As String, _
                                               pDisplayMode As String, pXMin As Integer, pXMax As Integer, _
                                               pYRef1 As Decimal, pYRef2 As Decimal, pYRef3 As Decimal, pYRef4 As Decimal, pYRef5 As Decimal, _
                                               pYP1 As Decimal, pYP2 As Decimal, pYP3 As Decimal, pYP4 As Decimal, pYP5 As Decimal, _
                                               pYText1 As String, pYText2 As String, pYText3 As String, pYText4 As String, _
                                               pYColor1 As Color, pYColor2 As Color, pYColor3 As Color, pYColor4 As Color, pTemperature As Decimal, pNew As Boolean) Handles daqPopUpSetGraphic.OnConfigure

        Me.Cursor = Cursors.WaitCursor
        ' ConfigureSampleType returns a sample type index. A positive index means the chart
        ' accepted the settings, so its parameter table is stored under that index and the dialog
        ' is closed. Otherwise the dialog stays open.
        Dim li_idx As Integer = udgGrafico.ConfigureSampleType(pDisplayMode, pXMin, pXMax, pYRef1, pYRef2, pYRef3, pYRef4, pYRef5, pYP1, pYP2, pYP3, pYP4, pYP5, pYText1, pYText2, pYText3, pYText4, _
                                                            pYColor1, pYColor2, pYColor3, pYColor4, pTemperature)
        If li_idx > 0 Then
            Dim ls_dbName As String = GetDBPath()

            pr_dbFunctions.SetSampleTypeParametersDT(li_idx, udgGrafico.SampleTypeParametersDT)
            Call prs_hideDialog(Me.daqPopUpSetGraphic)
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Both alert buttons only close the alert, so No and OK have the same effect.
    ''' </summary>
    Private Sub daqAlertMessage_OnNO() Handles daqAlertMessage.OnNO

        prs_hideDialog(Me.daqAlertMessage)

    End Sub

    Private Sub daqAlertMessage_OnOK() Handles daqAlertMessage.OnOK

        prs_hideDialog(Me.daqAlertMessage)

    End Sub

End Class
