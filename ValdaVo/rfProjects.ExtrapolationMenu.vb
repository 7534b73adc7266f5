' Drives the project and analysis grids of the project form and builds extrapolated measurement
' curves for the chart. Selections in the projects grid become parallel arrays of project and
' group ids, which are passed to the database layer to refill the analysis grid. The two
' extrapolation functions copy measured samples up to the first reading that falls below the first
' one. From that point they fit a log curve, store the fitted function in the shared pr_function
' field, and append predicted rows every 10 seconds up to 14400 seconds past the drop. The
' remaining menu handlers confirm with the user, then show the shared description or project
' dialogs or call the form's own refresh, hide and delete routines.
Option Strict Off
Imports DA
Imports TeltaVan.Maths
Imports TeltaVan.Devices.Functions
Imports TeltaVan.Devices.Data
Imports DA.Temp70

Partial Public Class rfProjects
  Inherits Telerik.WinControls.UI.RadForm

#Region "Projects and Analysis"

  ''' <summary>
  ''' Queries the database only when pr_dbEnabled is set, but the analysis grid's current row is
  ''' reset and the grid is repainted either way.
  ''' </summary>
  Private Sub prs_viewProjects()
    Dim R As Integer
    ' Both arrays start as a single zero, so with no usable selection the query gets project 0 and
    ' group 0.
    Dim vGroup() As Integer = {0}
    Dim vProject() As Integer = {0}
    Dim vSelectionType As String
    Dim vException As Exception
    Dim vColor As Color

    If pr_dbEnabled Then
      udgGrafico.GraphicClear()
      udgGrafico.ISTCDisplay = False
      ' A checked rmiShowA selects type "H" with a gray grid and the "show" caption on rmiHideA;
      ' otherwise type "V" with a white grid and the "hide" caption.
      If rmiShowA.IsChecked Then
        rgvAnalysis.BackColor = Color.Gray
        rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemShow
        vSelectionType = "H"
      Else
        rgvAnalysis.BackColor = Color.White
        rmiHideA.Text = My.Resources.PP_AHideToolStripMenuItemHide
        vSelectionType = "V"
      End If
      ' With no row selected, the current row's proId is used. A null or non-positive value falls
      ' back to reading the same cell again, and any conversion error leaves project 0. The group
      ' stays 0 in this case.
      If rgvProjects.SelectedRows.Count = 0 Then
        If rgvProjects.CurrentRow IsNot Nothing Then
          If Not IsDBNull(rgvProjects.CurrentRow.Cells("proId").Value) AndAlso rgvProjects.CurrentRow.Cells("proId").Value > 0 Then
            vProject(0) = CInt(rgvProjects.CurrentRow.Cells("proId").Value)
          Else
            Try
              vProject(0) = CType(rgvProjects.Rows(rgvProjects.CurrentRow.Index).Cells("proId").Value, Integer)
            Catch vException
              vProject(0) = 0
            End Try
          End If
        End If
        rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(vProject, vGroup, vSelectionType, pr_searchdata)
      ElseIf rgvProjects.SelectedRows.Count = 1 Then
        ' A single row with a positive sprId is a group row: its id goes in vGroup and vProject
        ' stays 0. Otherwise the row's proId is used, or 0 when it is null.
        If IsDBNull(rgvProjects.SelectedRows(0).Cells("sprId").Value) OrElse rgvProjects.SelectedRows(0).Cells("sprId").Value <= 0 Then
          If IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
            rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(vProject, vGroup, vSelectionType, pr_searchdata)
          Else
            vProject(0) = CType(rgvProjects.SelectedRows(0).Cells("proId").Value, Integer)
            rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(vProject, vGroup, vSelectionType, pr_searchdata)
          End If
        Else
          vGroup(0) = CType(rgvProjects.SelectedRows(0).Cells("sprId").Value, Integer)
          rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(vProject, vGroup, vSelectionType, pr_searchdata)
        End If
      Else
        ' Several rows give parallel arrays of the selection size. Each position holds either a
        ' project id or a group id, with the other set to 0. For example, selecting project 5 and
        ' then group 7 gives vProject {5,0} and vGroup {0,7}.
        ReDim vProject(0 To rgvProjects.SelectedRows.Count - 1)
        ReDim vGroup(0 To rgvProjects.SelectedRows.Count - 1)
        For R = 0 To rgvProjects.SelectedRows.Count - 1
          If IsDBNull(rgvProjects.SelectedRows(R).Cells("sprId").Value) OrElse rgvProjects.SelectedRows(R).Cells("sprId").Value <= 0 Then
            If IsDBNull(rgvProjects.SelectedRows(R).Cells("proId").Value) Then
              vProject(R) = 0
              vGroup(R) = 0
            Else
              vProject(R) = CType(rgvProjects.SelectedRows(R).Cells("proId").Value, Integer)
              vGroup(R) = 0
            End If
          Else
            vProject(R) = 0
            vGroup(R) = CType(rgvProjects.SelectedRows(R).Cells("sprId").Value, Integer)
          End If
        Next
        rgvAnalysis.DataSource = pr_dbFunctions.GetAnalysisByProjectsDT(vProject, vGroup, vSelectionType, pr_searchdata)
      End If
    End If

    ' Moves the current row to the first child row so that a current row exists after the data
    ' source is replaced.
    If rgvAnalysis.RowCount > 0 AndAlso rgvAnalysis.ChildRows.Count > 0 Then
      rgvAnalysis.CurrentRow = rgvAnalysis.ChildRows(0)
    End If
    rgvAnalysis.Refresh()

  End Sub

  ''' <summary>
  ''' Returns a new analysis sample table: the measured rows up to the first drop, then rows from a
  ''' log fit. When no reading falls below the first, only the first row is returned. An empty input
  ''' yields an empty table, because the failing read is caught.
  ''' </summary>
  Private Function prf_extrapolation(ByVal pSamplesDT As DataTable, ByVal pLastTime As Integer) As DataTable
    Dim vSamplesDT As DataTable
    Dim vRows() As Object
    Dim vInitIndex As Integer
    Dim vEndIndex As Integer
    Dim vSamples As daSamples
    Dim vSamplesMining As daSamplesMining
    Dim vter As Integer
    Dim vMaxIndex As Integer
    Dim vLastTime As Integer
    Dim vValue As Decimal
    Dim vPreviousValue As Decimal
    Dim vException As Exception
    Dim vResult As Boolean
    Dim vd As Double
    Dim vEndXD As Double
    Dim vStartXD As Double

    vSamplesDT = pr_dbFunctions.NewAnalysisSampleDT()
    ReDim vRows(7)
    vSamplesMining = New daSamplesMining()
    vSamples = New TeltaVan.Maths.daSamples()

    vInitIndex = 0
    vEndIndex = pSamplesDT.Rows.Count - 1

    ' vInitIndex becomes the first index after 0 whose MCMeasure is below row 0's. That row and
    ' every later one go into vSamples with x in seconds since the drop row. For example, 20, 21,
    ' 19, 18 at 0, 10, 20, 30 s gives vInitIndex 2 and the points (0,19) and (10,18).
    For vter = 0 To vEndIndex
      If vInitIndex = 0 And vter > 0 Then
        If pSamplesDT.Rows(0)("MCMeasure") > pSamplesDT.Rows(vter)("MCMeasure") Then
          vInitIndex = vter
        End If
      End If
      If vInitIndex > 0 Then
        vSamples.AddPoint(DateDiff(DateInterval.Second, pSamplesDT.Rows(vInitIndex)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime")), pSamplesDT.Rows(vter)("MCMeasure"))
      End If
    Next

    ' Copies rows 0 through vInitIndex unchanged. Column 1 holds the seconds since the first
    ' sample, column 3 the measure, and the columns after it are null. A row that fails to load is
    ' skipped.
    For vter = 0 To vInitIndex
      Try
        vValue = pSamplesDT.Rows(vter)("MCMeasure")
        vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
        vRows(0) = 0
        vRows(1) = vLastTime
        vRows(2) = 0
        vRows(3) = vValue
        vRows(4) = DBNull.Value
        vRows(5) = DBNull.Value
        vRows(6) = DBNull.Value
        vRows(7) = DBNull.Value
        vSamplesDT.LoadDataRow(vRows, True)
      Catch vException
      End Try
    Next

    If vInitIndex > 0 Then
      vResult = False
      Try
        ' When the mining result is valid, the raw points are replaced by its SampleY values at
        ' each whole x from StartX to EndX. Otherwise the raw points are fitted as they are.
        vSamplesMining.Calculate(vSamples, 2, 95)
        vResult = vSamplesMining.Valid
      Catch vException
      End Try
      If vResult Then
        vSamples.Clear()
        For vd = vSamplesMining.StartX To vSamplesMining.EndX
          Try
            vSamples.AddPoint(vd, vSamplesMining.SampleY(vd))
          Catch vException
          End Try
        Next
      End If

      Dim vExtrapolation As daExtrapolation

      vExtrapolation = New daExtrapolation()
      ' The fitted function is kept in the form's pr_function, so later code sees the function of
      ' the last extrapolation run.
      pr_function = vExtrapolation.GetFunction(vSamples, "log")

      ' vLastTime is the drop row's offset, which is x = 0 of the fitted curve. Comparison starts
      ' at the next row, clamped to the last row.
      vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vInitIndex)("SampleTime"))
      vter = Math.Min(vInitIndex + 1, vEndIndex)
      vMaxIndex = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
      vPreviousValue = pSamplesDT.Rows(vter)("MCMeasure")
      Try
        vValue = vExtrapolation.GetY("log", vMaxIndex - vLastTime)
      Catch vException
        vValue = 0
      End Try
      ' While a measured value differs from the curve at the same relative time by more than 3
      ' (for example, measured 15 against fitted 19), and rows remain, the measured row is output
      ' and the next row is tested. The row where the two first agree is not written; the curve
      ' starts at its time. A failing GetY gives 0, which keeps the walk going unless the measure
      ' is within 3 of zero.
      While ((vPreviousValue + 3) < vValue Or (vPreviousValue - 3) > vValue) And vter < vEndIndex
        Try
          vRows(0) = 0
          vRows(1) = vMaxIndex
          vRows(2) = 0
          vRows(3) = vPreviousValue
          vRows(4) = DBNull.Value
          vRows(5) = DBNull.Value
          vRows(6) = DBNull.Value
          vRows(7) = DBNull.Value
          vSamplesDT.LoadDataRow(vRows, True)
          vter = vter + 1
          vMaxIndex = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
          vPreviousValue = pSamplesDT.Rows(vter)("MCMeasure")
          Try
            vValue = vExtrapolation.GetY("log", vMaxIndex - vLastTime)
          Catch vException
            vValue = 0
          End Try
        Catch vException
        End Try
      End While

      ' The walk's end is converted to curve time. For example, with vLastTime 20 and vMaxIndex
      ' 50, curve x runs 30, 40, …, up to at most 14400, and rows are written at times 50, 60, and
      ' so on. When the start already exceeds 14400, no predicted rows are added.
      vMaxIndex = vMaxIndex - vLastTime
      For vter = vMaxIndex To 14400 Step 10
        Try
          vValue = vExtrapolation.GetY("log", vter)
          vRows(0) = 0
          vRows(1) = vter + vLastTime
          vRows(2) = 0
          vRows(3) = vValue
          vRows(4) = DBNull.Value
          vRows(5) = DBNull.Value
          vRows(6) = DBNull.Value
          vRows(7) = DBNull.Value
          vSamplesDT.LoadDataRow(vRows, True)
        Catch vException
        End Try
      Next

    End If
    prf_extrapolation = vSamplesDT
  End Function

  ''' <summary>
  ''' Shares the measured prefix with prf_extrapolation but fits through daLogExtrapolation with 80
  ''' passed to CalculateCoefficients, and skips the comparison walk. Predicted rows start at the
  ''' time of the row after the drop. When the fit is not validated, only the measured prefix is
  ''' returned and pr_function keeps its previous value.
  ''' </summary>
  Private Function prf_newExtrapolation(ByVal pSamplesDT As DataTable, ByVal pLastTime As Integer) As DataTable
    Dim vSamplesDT As DataTable
    Dim vRows() As Object
    Dim vInitIndex As Integer
    Dim vEndIndex As Integer
    Dim vSamples As daSamples
    Dim vter As Integer
    Dim vMaxIndex As Integer
    Dim vLastTime As Integer
    Dim vValue As Decimal
    Dim vException As Exception

    vSamplesDT = pr_dbFunctions.NewAnalysisSampleDT()
    ReDim vRows(7)
    vSamples = New TeltaVan.Maths.daSamples()

    vInitIndex = 0
    vEndIndex = pSamplesDT.Rows.Count - 1

    For vter = 0 To vEndIndex
      If vInitIndex = 0 And vter > 0 Then
        If pSamplesDT.Rows(0)("MCMeasure") > pSamplesDT.Rows(vter)("MCMeasure") Then
          vInitIndex = vter
        End If
      End If
      If vInitIndex > 0 Then
        vSamples.AddPoint(DateDiff(DateInterval.Second, pSamplesDT.Rows(vInitIndex)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime")), pSamplesDT.Rows(vter)("MCMeasure"))
      End If
    Next

    For vter = 0 To vInitIndex
      Try
        vValue = pSamplesDT.Rows(vter)("MCMeasure")
        vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
        vRows(0) = 0
        vRows(1) = vLastTime
        vRows(2) = 0
        vRows(3) = vValue
        vRows(4) = DBNull.Value
        vRows(5) = DBNull.Value
        vRows(6) = DBNull.Value
        vRows(7) = DBNull.Value
        vSamplesDT.LoadDataRow(vRows, True)
      Catch vException
      End Try
    Next

    If vInitIndex > 0 Then
      Dim vResult As Boolean
      Dim vLogExtrapolation As daLogExtrapolation

      vResult = False
      vLogExtrapolation = New daLogExtrapolation()
      vLogExtrapolation.CalculateCoefficients(vSamples, 80)
      If vLogExtrapolation.FunctionValidated Then
        pr_function = vLogExtrapolation.GetFunction()
        vLastTime = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vInitIndex)("SampleTime"))
        vter = vInitIndex + 1
        vMaxIndex = DateDiff(DateInterval.Second, pSamplesDT.Rows(0)("SampleTime"), pSamplesDT.Rows(vter)("SampleTime"))
        vMaxIndex = vMaxIndex - vLastTime
        For vter = vMaxIndex To 14400 Step 10
          Try
            vValue = vLogExtrapolation.GetY(vter)
            vRows(0) = 0
            vRows(1) = vter + vLastTime
            vRows(2) = 0
            vRows(3) = vValue
            vRows(4) = DBNull.Value
            vRows(5) = DBNull.Value
            vRows(6) = DBNull.Value
            vRows(7) = DBNull.Value
            vSamplesDT.LoadDataRow(vRows, True)
          Catch vException
          End Try
        Next
      End If
    End If
    prf_newExtrapolation = vSamplesDT
  End Function

  Private Sub rmiRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rmiRename.Click
    ' Needs a selected row with a proId. The dialog is prefilled with the project's Code and
    ' receives the proId as DataName and "rename project" as its action.
    If rgvProjects.SelectedRows.Count() > 0 AndAlso Not IsDBNull(rgvProjects.SelectedRows(0).Cells("proId").Value) Then
      If pr_dbEnabled Then
        uctDescription.Type = "T"
        uctDescription.Title = "Rename Project"
        uctDescription.SubTitle = ""
        uctDescription.Value = rgvProjects.SelectedRows(0).Cells("Code").Value
        uctDescription.Action = "rename project"
        uctDescription.DataName = rgvProjects.SelectedRows(0).Cells("proId").Value
        prs_showDialog(uctDescription)
        uctDescription.SetValueFocus()
      End If
    End If
  End Sub

  Private Sub rmiHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmiHide.Click
    Cursor = Cursors.WaitCursor
    ' One menu item toggles both ways, depending on whether rmiShow is checked.
    If rmiShow.IsChecked Then
      prs_showProject()
    Else
      prs_hideProject()
    End If
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmiShow.Click
    Cursor = Cursors.WaitCursor
    prs_refreshProjects(False)
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiDelete_Click(sender As System.Object, e As System.EventArgs) Handles rmiDelete.Click
    Dim vResult As Boolean
    ' prf_deleteProject(False) is tried first. Only when it returns False are two further Yes
    ' answers required before prf_deleteProject(True). The grid is refreshed only after a
    ' successful delete.
    vResult = MsgBox(My.Resources.PP_MsgBoxDeleteProject, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes
    If vResult Then
      Cursor = Cursors.WaitCursor
      vResult = prf_deleteProject(False)
      If vResult Then
        prs_refreshProjects(False)
      Else
        ' The wait cursor is cleared before the follow-up prompts so that the message boxes show a
        ' normal pointer.
        Cursor = Cursors.Default
        vResult = MsgBox(My.Resources.PP_MsgBoxDeleteProjectAnalysis, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes
        If vResult Then
          vResult = MsgBox(My.Resources.PP_MsgBoxDeleteProjectAnalysisConf, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes
          If vResult Then
            Cursor = Cursors.WaitCursor
            vResult = prf_deleteProject(True)
            If vResult Then
              prs_refreshProjects(False)
            End If
          End If
        End If
      End If
      Cursor = Cursors.Default
    End If
  End Sub

  Private Sub rmiRenameA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rmiRenameA.Click
    ' Uses the first selected analysis row's Description as the starting text and its anaId as
    ' DataName, with the action "rename analysis".
    If rgvAnalysis.SelectedRows.Count > 0 Then
      If pr_dbEnabled Then
        uctDescription.Type = "T"
        uctDescription.SubTitle = ""
        uctDescription.Title = "Rename Analysis Sample"
        uctDescription.Value = rgvAnalysis.SelectedRows(0).Cells("Description").Value
        uctDescription.Action = "rename analysis"
        uctDescription.DataName = rgvAnalysis.SelectedRows(0).Cells("anaId").Value
        prs_showDialog(uctDescription)
        uctDescription.SetValueFocus()
      End If
    End If
  End Sub

  Private Sub rmiViewA_Click(sender As System.Object, e As System.EventArgs) Handles rmiViewA.Click
    Cursor = Cursors.WaitCursor
    prs_viewAnalysis()
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiClearA_Click(sender As System.Object, e As System.EventArgs) Handles rmiClearA.Click
    Cursor = Cursors.WaitCursor
    ' Clears only the chart and its ISTC display; the grids keep their data.
    udgGrafico.GraphicClear()
    udgGrafico.ISTCDisplay = False
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiShowA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rmiShowA.Click
    Cursor = Cursors.WaitCursor
    ' Reloads the analysis grid, whose selection type follows the current checked state of
    ' rmiShowA.
    prs_viewProjects()
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiHideA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rmiHideA.Click
    Cursor = Cursors.WaitCursor
    ' Like rmiHide, this item either shows or hides depending on rmiShowA's check state.
    If rmiShowA.IsChecked Then
      prs_showAnalysis()
    Else
      prs_hideAnalysis()
    End If
    Cursor = Cursors.Default
  End Sub

  Private Sub rmiDeleteA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rmiDeleteA.Click
    ' Deletes only after a single Yes answer.
    If MsgBox(My.Resources.PP_MsgBoxDeleteAnalysis, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
      Cursor = Cursors.WaitCursor
      prs_deleteAnalysis()
      Cursor = Cursors.Default
    End If
  End Sub

  Private Sub rmiChangeProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rmiChangeProject.Click
    If rgvAnalysis.SelectedRows.Count > 0 Then
      If pr_dbEnabled Then
        ' Gives the project dialog the project list and the first selected analysis's projectCode
        ' as its initial text.
        uctProject.ProjectsDT = pr_dbFunctions.GetProjectDT("")
        uctProject.ProjectText = rgvAnalysis.SelectedRows(0).Cells("projectCode").Value
        prs_showDialog(uctProject)
      End If
    End If
  End Sub

  Private Sub rmiRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rmiRefresh.Click
    ' Calls prs_refreshProjects(False), the same call rmiShow makes.
    Cursor = Cursors.WaitCursor
    prs_refreshProjects(False)
    Cursor = Cursors.Default
  End Sub
#End Region
End Class
