' Lists the analyses of the selected projects, builds extrapolated sample tables from measurement
' rows, and handles the project and analysis menu commands. prs_viewProjects collects project ids
' from rgvProjects and rebinds rgvAnalysis, taking its colours and flag from rmiShowA. Both
' extrapolation functions follow the same path: find the first MCMeasure below the first reading,
' copy the rows up to that drop, fit a log curve to the rows from the drop onward, and append
' curve points every 10 seconds. Each stores the fitted function in pr_function. The rename and
' change-project commands go through prs_showDialog with uctDescription or uctProject, and most
' other handlers wrap their work in a wait cursor.
Imports DA.Controls
Imports TeltaVan.Maths
Imports TeltaVan.Devices.Data
Imports DA.Data
Imports DA.Devices.Controls
Imports DA.Devices.Core
Imports DA.Devices.Graphics
Imports Telerik.WinControls
Imports Telerik.WinControls.UI


Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

#Region " Declarations "

#End Region

#Region " Procedures and Functions "

    ''' <summary>
    ''' Rebinds rgvAnalysis to the ids from rgvProjects. When pr_dbEnabled is False the grid keeps
    ''' its old data, but the current-row and refresh steps at the end still run.
    ''' </summary>
    Private Sub prs_viewProjects()

        ' Holds one element that stays 0 when no usable proId is found, because integer arrays
        ' start zeroed.
        Dim _projects(0) As Integer

        ' Nothing fills this array, so every query receives a single 0 here.
        Dim _analysis(0) As Integer

        ' "H" when rmiShowA is checked and "V" otherwise; it is sent to the query together with
        ' the grey or white background and the matching rmiHideA caption.
        Dim _Value As String

        Dim _RGB As Color

        If pr_dbEnabled Then

            ' Clears the chart first, so a graph drawn for the previous selection is not left
            ' beside the new analysis list.
            udgGrafico.GraphicClear()

            udgGrafico.ISTCDisplay = False

            If rmiShowA.IsChecked Then
                rgvAnalysis.BackColor = Color.Gray
                rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemShow
                _Value = "H"
            Else

                rgvAnalysis.BackColor = Color.White
                rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemHide
                _Value = "V"
            End If

            ' Three cases. With no selection the current row is used, with one selection that row
            ' is used, and with several selections every selected row is read.
            If rgvProjects.SelectedRows.Count = 0 Then
                If rgvProjects.CurrentRow IsNot Nothing AndAlso Not IsDBNull(rgvProjects.CurrentRow.Cells("proId").Value) Then
                    _projects(0) = CInt(rgvProjects.CurrentRow.Cells("proId").Value)
                End If
                rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(_projects, _analysis, _Value, pr_searchdata)
            ElseIf rgvProjects.SelectedRows.Count = 1 Then
                If IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
                    rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(_projects, _analysis, _Value, pr_searchdata)
                Else
                    _projects(0) = CInt(rgvProjects.SelectedRows(0).Cells("proId").Value)
                    rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(_projects, _analysis, _Value, pr_searchdata)
                End If
            Else
                ' ReDim without Preserve gives a zeroed array sized to the selection. A row with a
                ' null proId leaves 0 at its position; for example, three selected rows with a
                ' null middle id send {id1, 0, id3}.
                ReDim _projects(rgvProjects.SelectedRows.Count - 1)
                For _Index As Integer = 0 To rgvProjects.SelectedRows.Count - 1
                    If Not IsDBNull(rgvProjects.SelectedRows(_Index).Cells("proId").Value) Then
                        _projects(_Index) = CInt(rgvProjects.SelectedRows(_Index).Cells("proId").Value)
                    End If
                Next
                rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(_projects, _analysis, _Value, pr_searchdata)
            End If

        End If

        ' Makes the first child row current after the rebind. The count check keeps an empty grid
        ' from indexing ChildRows(0).
        If rgvAnalysis.RowCount > 0 AndAlso rgvAnalysis.ChildRows.Count > 0 Then
            rgvAnalysis.CurrentRow = rgvAnalysis.ChildRows(0)
        End If
        rgvAnalysis.Refresh()

    End Sub

    ''' <summary>
    ''' Returns the measured rows up to the first drop, then further measured rows while they stay
    ''' more than 3 away from the fitted log curve, then curve values every 10 seconds. Each x is
    ''' measured in seconds from the first sample.
    ''' </summary>
    Private Function prf_extrapolation(ByVal pSamplesDT As DataTable, ByVal pLastTime As Integer) As DataTable

        Dim _Index As Integer

        Dim _TableDT As DataTable

        Dim _LastIndex As Integer

        Dim _Extrapolation As daExtrapolation

        Dim _Samples As daSamples

        Dim _SamplesMining As daSamplesMining

        Dim _LastReal As Integer

        Dim _TimeDif As Integer

        Dim _Valid As Boolean

        ' Holds one value per column for LoadDataRow. Only slot 1 (elapsed seconds) and slot 3
        ' (measure) carry data; the other slots are 0 or DBNull.
        Dim newrow(7) As Object

        Dim _TimeOne As Integer

        Dim _ValueTwo As Decimal

        Dim _ValueOne As Decimal

        _TableDT = pr_dbFunctions.NewAnalysisSampleDT()
        _SamplesMining = New daSamplesMining
        _Samples = New daSamples

        _LastReal = 0
        ' _LastReal becomes the first index after 0 whose MCMeasure is lower than row 0's. That
        ' row and every later row are added to _Samples with x in seconds since the drop row.
        ' Example: measures 20, 22, 18, 17 give _LastReal = 2 and points (0, 18) and (t3 − t2,
        ' 17). With no drop, _LastReal stays 0 and _Samples stays empty.
        _LastIndex = pSamplesDT.Rows.Count - 1
        For _Index = 0 To _LastIndex

            If _LastReal = 0 And _Index > 0 Then
                If pSamplesDT.Rows(0)("MCMeasure") > pSamplesDT.Rows(_Index)("MCMeasure") Then
                    _LastReal = _Index
                End If
            End If

            If _LastReal > 0 Then
                _Samples.AddPoint(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(_LastReal)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)), CDbl(pSamplesDT.Rows(_Index)("MCMeasure")))
            End If

        Next

        ' Copies rows 0 through _LastReal as measured points, so only row 0 is copied when no drop
        ' exists. A row whose conversion throws is skipped by the empty Catch.
        For _Index = 0 To _LastReal

            Try

                _ValueTwo = CDec(pSamplesDT.Rows(_Index)("MCMeasure"))
                _TimeOne = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)))

                newrow(0) = 0
                newrow(1) = _TimeOne
                newrow(2) = 0
                newrow(3) = _ValueTwo
                newrow(4) = DBNull.Value
                newrow(5) = DBNull.Value
                newrow(6) = DBNull.Value
                newrow(7) = DBNull.Value
                _TableDT.LoadDataRow(newrow, True)

            Catch ex As Exception

            End Try

        Next

        If _LastReal > 0 Then

            _Valid = False

            Try
                ' If Calculate throws or reports an invalid result, the raw samples are fitted
                ' unchanged. Otherwise _Samples is replaced by SampleY at each whole x from StartX
                ' to EndX, because the For loop steps by 1.
                _SamplesMining.Calculate(_Samples, 2, 95)
                _Valid = _SamplesMining.Valid
            Catch ex As Exception

            End Try

            If _Valid Then

                _Samples.Clear()
                For _X As Double = _SamplesMining.StartX To _SamplesMining.EndX
                    Try
                        _Samples.AddPoint(_X, _SamplesMining.SampleY(_X))
                    Catch ex As Exception

                    End Try
                Next

            End If

            _Extrapolation = New daExtrapolation

            ' Fits a "log" curve to _Samples. Its x axis is seconds since the drop row.
            pr_function = _Extrapolation.GetFunction(_Samples, "log")

            ' Seconds from row 0 to the drop row. This offset converts curve x values into table x
            ' values and back.
            _TimeDif = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_LastReal)("SampleTime"), Date)))

            ' The row after the first drop, or the drop itself when it is the last row.
            _Index = Math.Min(_LastReal + 1, _LastIndex)

            _TimeOne = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)))
            _ValueOne = CDec(pSamplesDT.Rows(_Index)("MCMeasure"))

            ' The curve is compared with the measurement at the same instant, shifted into curve
            ' time. If GetY fails, the curve value becomes 0.
            Try
                _ValueTwo = CDec(_Extrapolation.GetY("log", _TimeOne - _TimeDif))
            Catch ex As Exception
                _ValueTwo = 0
            End Try


            ' Measured rows are written while they differ from the curve by more than 3 either
            ' way. Example: measured 15 against curve 19 differs by 4, so the row is written and
            ' the next row is read; measured 17.5 against 18 ends the loop. The row that ends the
            ' loop is not written, and the last row is never written here because the loop
            ' requires _Index < _LastIndex.
            While (_ValueOne + 3 < _ValueTwo Or _ValueOne - 3 > _ValueTwo) And _Index < _LastIndex

                Try

                    newrow(0) = 0
                    newrow(1) = _TimeOne
                    newrow(2) = 0
                    newrow(3) = _ValueOne
                    newrow(4) = DBNull.Value
                    newrow(5) = DBNull.Value
                    newrow(6) = DBNull.Value
                    newrow(7) = DBNull.Value
                    _TableDT.LoadDataRow(newrow, True)

                    _Index += 1

                    _TimeOne = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)))
                    _ValueOne = CDec(pSamplesDT.Rows(_Index)("MCMeasure"))

                    Try
                        _ValueTwo = CDec(_Extrapolation.GetY("log", _TimeOne - _TimeDif))
                    Catch ex As Exception
                        _ValueTwo = 0
                    End Try

                Catch ex As Exception

                End Try


            End While

            ' Converts the stopping row's time back to curve x. Example: a drop at 600 s and a
            ' stop row at 900 s give curve x = 300, 310, … 14400, written as table x = 900, 910, …
            ' 15000. A start beyond 14400 writes no curve rows.
            _Index = _TimeOne - _TimeDif

            For _TimeOne = _Index To 14400 Step 10

                Try
                    ' A point is skipped if GetY or the decimal conversion throws.
                    _ValueTwo = CDec(_Extrapolation.GetY("log", _TimeOne))

                    newrow(0) = 0
                    newrow(1) = _TimeOne + _TimeDif
                    newrow(2) = 0
                    newrow(3) = _ValueTwo
                    newrow(4) = DBNull.Value
                    newrow(5) = DBNull.Value
                    newrow(6) = DBNull.Value
                    newrow(7) = DBNull.Value
                    _TableDT.LoadDataRow(newrow, True)

                Catch ex As Exception

                End Try

            Next

        End If

        Return _TableDT

    End Function

    ''' <summary>
    ''' Scans and copies rows the same way as prf_extrapolation, but fits daLogExtrapolation
    ''' directly to the raw samples, with no smoothing and no comparison of measured values against
    ''' the curve. When FunctionValidated is False, only the measured rows up to the drop are
    ''' returned and pr_function keeps its earlier value.
    ''' </summary>
    Private Function prf_newExtrapolation(ByVal pSamplesDT As DataTable, ByVal pLastTime As Integer) As DataTable

        Dim _Index As Integer

        Dim _TableDT As DataTable

        Dim _LastIndex As Integer

        Dim _logExtrapolation As TeltaVan.Maths.daLogExtrapolation

        Dim _Samples As TeltaVan.Maths.daSamples

        Dim _LastReal As Integer

        Dim _TimeOne As Integer

        Dim _Valid As Boolean

        Dim newrow(7) As Object

        Dim _TimeTwo As Integer

        Dim _ValueOne As Decimal

        _TableDT = pr_dbFunctions.NewAnalysisSampleDT()

        _Samples = New TeltaVan.Maths.daSamples

        _LastReal = 0
        _LastIndex = pSamplesDT.Rows.Count - 1
        For _Index = 0 To _LastIndex

            If _LastReal = 0 And _Index > 0 Then
                If pSamplesDT.Rows(0)("MCMeasure") > pSamplesDT.Rows(_Index)("MCMeasure") Then
                    _LastReal = _Index
                End If
            End If

            If _LastReal > 0 Then
                _Samples.AddPoint(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(_LastReal)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)), CDbl(pSamplesDT.Rows(_Index)("MCMeasure")))
            End If

        Next

        For _Index = 0 To _LastReal

            Try

                _ValueOne = CDec(pSamplesDT.Rows(_Index)("MCMeasure"))
                _TimeTwo = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)))

                newrow(0) = 0
                newrow(1) = _TimeTwo
                newrow(2) = 0
                newrow(3) = _ValueOne
                newrow(4) = DBNull.Value
                newrow(5) = DBNull.Value
                newrow(6) = DBNull.Value
                newrow(7) = DBNull.Value
                _TableDT.LoadDataRow(newrow, True)

            Catch ex As Exception

            End Try

        Next

        If _LastReal > 0 Then

            _Valid = False

            _logExtrapolation = New daLogExtrapolation

            ' Passes 80 to the coefficient fit, where the other method passes 2 and 95 to
            ' Calculate.
            _logExtrapolation.CalculateCoefficients(_Samples, 80)

            If _logExtrapolation.FunctionValidated Then

                pr_function = _logExtrapolation.GetFunction()

                'Desde la muestra real hasta el primer estable se imprimen los estables estimados
                _TimeOne = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_LastReal)("SampleTime"), Date)))

                ' The curve starts at the row after the drop. Example: a drop at 600 s and the
                ' next row at 660 s give curve x = 60, 70, … 14400, written as table x = 660, 670,
                ' … 15000.
                _Index = _LastReal + 1

                _TimeTwo = CInt(DateDiff(DateInterval.Second, CType(pSamplesDT.Rows(0)("SampleTime"), Date), CType(pSamplesDT.Rows(_Index)("SampleTime"), Date)))

                _Index = _TimeTwo - _TimeOne

                For _TimeTwo = _Index To 14400 Step 10

                    Try

                        _ValueOne = CDec(_logExtrapolation.GetY(_TimeTwo))

                        newrow(0) = 0
                        newrow(1) = _TimeTwo + _TimeOne
                        newrow(2) = 0
                        newrow(3) = _ValueOne
                        newrow(4) = DBNull.Value
                        newrow(5) = DBNull.Value
                        newrow(6) = DBNull.Value
                        newrow(7) = DBNull.Value
                        _TableDT.LoadDataRow(newrow, True)

                    Catch ex As Exception

                    End Try

                Next

            End If

        End If

        Return _TableDT

    End Function

#End Region


#Region "Menu / Options"

    ''' <summary>
    ''' Opens uctDescription with the first selected project's Code as the value and its proId as
    ''' DataName, under the action "rename project". Nothing happens when the proId is null or the
    ''' database is disabled.
    ''' </summary>
    Private Sub rmiRename_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiRename.Click

        If rgvProjects.SelectedRows.Count > 0 AndAlso Not IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
            If pr_dbEnabled Then

                uctDescription.Type = "T"
                uctDescription.Title = "Rename Project"
                uctDescription.SubTitle = ""
                uctDescription.Value = CStr(rgvProjects.SelectedRows(0).Cells("Code").Value)
                uctDescription.Action = "rename project"
                uctDescription.DataName = CStr(rgvProjects.SelectedRows(0).Cells("proId").Value)

                prs_showDialog(uctDescription)

                ' Focus is set only after prs_showDialog has shown the control.
                uctDescription.SetValueFocus()


            End If
        End If

    End Sub

    ''' <summary>
    ''' Branches on rmiShow.IsChecked rather than on this item's own state: it shows the project
    ''' when that item is checked and hides it otherwise.
    ''' </summary>
    Private Sub rmiHide_Click(sender As Object, e As EventArgs) Handles rmiHide.Click

        Me.Cursor = Cursors.WaitCursor

        If rmiShow.IsChecked Then
            prs_showProject()
        Else
            prs_hideProject()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub rmiShow_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiShow.Click

        Me.Cursor = Cursors.WaitCursor

        ' Reloads the project list with False, the same call used by rmiRefresh.
        prs_refreshProjects(False)


        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then tries prf_deleteProject(False). A False result leads to two more
    ''' confirmations before prf_deleteProject(True) is tried. The list is refreshed only after a
    ''' delete that returns True.
    ''' </summary>
    Private Sub rmiDelete_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiDelete.Click

        Dim xContinueProcessOK As Boolean


        If MsgBox(My.Resources.PP_MsgBoxDeleteProject, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            xContinueProcessOK = prf_deleteProject(False)

            If xContinueProcessOK Then
                prs_refreshProjects(False)

            Else

                ' Restores the normal cursor so the extra confirmation boxes are not shown under a
                ' wait cursor.
                Me.Cursor = Cursors.Default

                If MsgBox(My.Resources.PP_MsgBoxDeleteProjectAnalysis, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                    If MsgBox(My.Resources.PP_MsgBoxDeleteProjectAnalysisConf, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                        Me.Cursor = Cursors.WaitCursor

                        xContinueProcessOK = prf_deleteProject(True)

                        If xContinueProcessOK Then
                            prs_refreshProjects(False)
                        End If
                    End If

                End If

            End If

            ' Resets the cursor on every path once the first prompt has been answered Yes,
            ' including when a later prompt is declined.
            Me.Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Works like the project rename, using the first selected analysis's Description and anaId
    ''' under the action "rename analysis".
    ''' </summary>
    Private Sub rmiRenameA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiRenameA.Click
        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then

                uctDescription.Type = "T"
                uctDescription.SubTitle = ""
                uctDescription.Title = "Rename Analysis Sample"
                uctDescription.Value = CStr(rgvAnalysis.SelectedRows(0).Cells("Description").Value)
                uctDescription.Action = "rename analysis"
                uctDescription.DataName = CStr(rgvAnalysis.SelectedRows(0).Cells("anaId").Value)
                Me.prs_showDialog(Me.uctDescription)
                uctDescription.SetValueFocus()
            End If
        End If
    End Sub

    Private Sub rmiViewA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiViewA.Click

        Me.Cursor = Cursors.WaitCursor

        prs_viewAnalysis()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears only the chart; both grids keep their rows and selection.
    ''' </summary>
    Private Sub rmiClearA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiClearA.Click

        Me.Cursor = Cursors.WaitCursor

        udgGrafico.GraphicClear()
        udgGrafico.ISTCDisplay = False


        Me.Cursor = Cursors.Default

    End Sub

    Private Sub rmiShowA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiShowA.Click

        Me.Cursor = Cursors.WaitCursor

        ' prs_viewProjects reads rmiShowA.IsChecked, so this rebind picks up the item's new state
        ' for its colours and query flag.
        prs_viewProjects()

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub rmiHideA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiHideA.Click

        Me.Cursor = Cursors.WaitCursor

        ' Uses the same pattern as rmiHide: it shows the analysis when rmiShowA is checked and
        ' hides it otherwise.
        If rmiShowA.IsChecked Then
            prs_showAnalysis()
        Else
            prs_hideAnalysis()
        End If

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Unlike a project delete, an analysis delete has a single confirmation and no retry.
    ''' </summary>
    Private Sub rmiDeleteA_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiDeleteA.Click

        If MsgBox(My.Resources.PP_MsgBoxDeleteAnalysis, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            prs_deleteAnalysis()

            Me.Cursor = Cursors.Default

        End If

    End Sub

    Private Sub rmiChangeProject_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiChangeProject.Click

        If rgvAnalysis.SelectedRows.Count > 0 Then
            If pr_dbEnabled Then

                ' Loads the project list with an empty filter string and preselects the
                ' projectCode of the first selected analysis.
                uctProject.ProjectsDT = pr_dbFunctions.GetProjectDT("")
                uctProject.ProjectText = CStr(rgvAnalysis.SelectedRows(0).Cells("projectCode").Value)
                Me.prs_showDialog(uctProject)

            End If
        End If


    End Sub

    Private Sub rmiRefresh_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles rmiRefresh.Click

        Me.Cursor = Cursors.WaitCursor

        prs_refreshProjects(False)

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
