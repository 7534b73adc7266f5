' Keeps the list of analyses plotted in the chart and writes sample-type reference parameters into
' a shared parameters table. ConfigureSampleType finds one or two rows in
' pr_sampleTypesParametersDT by a three-part key, overwrites their measures, labels, packed colors
' and X range, commits them and refreshes the graphics. GraphicClear and GraphicAdd keep parallel
' arrays indexed 0 to pr_numAnalysis - 1: sample code, titles, sample type, analysis type, samples
' table, id and filter points. OnAnalysisClear is raised for each removed entry with a positive
' id, and OnAnalysisSet for each added one. When the list becomes empty, the X and Y range fields
' are reset to inverted start values, with the minimum above the maximum.
Imports Telerik.WinControls.UI

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

#Region "Public"


#Region "Public Functions"

    ''' <summary>
    ''' Returns pr_typId only when a reference row is found and the mode is one of the handled
    ''' cases. It returns 0 when a table is missing, when no row matches, or when the mode is found
    ''' but not handled below.
    ''' </summary>
    Public Function ConfigureSampleType(ByVal pDisplayMode As String, _
                                        ByVal pXMin As Integer, _
                                        ByVal pXMax As Integer, _
                                        ByVal pYRef1 As Decimal, _
                                        ByVal pYRef2 As Decimal, _
                                        ByVal pYRef3 As Decimal, _
                                        ByVal pYRef4 As Decimal, _
                                        ByVal pYRef5 As Decimal, _
                                        ByVal pYP1 As Decimal, _
                                        ByVal pYP2 As Decimal, _
                                        ByVal pYP3 As Decimal, _
                                        ByVal pYP4 As Decimal, _
                                        ByVal pYP5 As Decimal, _
                                        ByVal pYText1 As String, _
                                        ByVal pYText2 As String, _
                                        ByVal pYText3 As String, _
                                        ByVal pYText4 As String, _
                                        ByVal pYColor1 As System.Drawing.Color, _
                                        ByVal pYColor2 As System.Drawing.Color, _
                                        ByVal pYColor3 As System.Drawing.Color, _
                                        ByVal pYColor4 As System.Drawing.Color, _
                                        ByVal pTemperature As Decimal) As Integer
        ' The lookup key is {type id, display mode, analysis display}. Rows.Find with an object
        ' array needs the table's primary key to be exactly these three columns, in this order.
        Dim ar() As Object = New Object(2) {pr_typId, "", ""}
        Dim rowRef As DataRow = Nothing
        Dim rowP As DataRow = Nothing

        ' A non-empty pr_analysisTypeDisplay overrides the mode-derived value. Otherwise the MCO
        ' and REL families map to "MCO" and every other mode maps to "SAT". For example, "REP"
        ' with an empty display gives the key {typId, …, "MCO"}.
        If (pr_analysisTypeDisplay > "") Then
            ar(2) = pr_analysisTypeDisplay
        Else
            Select Case pDisplayMode
                Case "MCO", "REL", "MCP", "REP"
                    ar(2) = "MCO"
                Case Else
                    ar(2) = "SAT"
            End Select
        End If
        ' Exits before any edit and before the scale checkboxes are reset.
        If pr_sampleTypesDT Is Nothing OrElse pr_sampleTypesParametersDT Is Nothing Then Return 0

        Dim retSampleTypeId As Integer = 0
        ' Paired modes edit two rows. Calling with "REL" or with "REP" fetches the REL row as the
        ' reference and the REP row as rowP, so both rows are rewritten whichever member of the
        ' pair is passed. All other modes leave rowP as Nothing.
        Select Case pDisplayMode
            Case "REL", "REP"
                ar(1) = "REL"
                rowRef = pr_sampleTypesParametersDT.Rows.Find(ar)
                ar(1) = "REP"
                rowP = pr_sampleTypesParametersDT.Rows.Find(ar)
            Case "MCO", "MCP"
                ar(1) = "MCO"
                rowRef = pr_sampleTypesParametersDT.Rows.Find(ar)
                ar(1) = "MCP"
                rowP = pr_sampleTypesParametersDT.Rows.Find(ar)
            Case Else
                ar(1) = pDisplayMode
                rowRef = pr_sampleTypesParametersDT.Rows.Find(ar)
        End Select

        If Not rowP Is Nothing Then
            Select Case pDisplayMode
                Case "MCO", "MCP"
                    rowP.BeginEdit()
                    rowP("Measure1") = pYP1
                    rowP("Measure5") = pYP5
                    rowP("StartX") = pXMin
                    rowP("EndX") = pXMax
                    rowP.EndEdit()
                    ' AcceptChanges marks the row Unchanged, so these edits do not show up as
                    ' pending changes in the table, for example in GetChanges.
                    rowP.AcceptChanges()
                Case "REL", "REP"
                    Dim bValue As Integer, rValue As Integer, gValue As Integer
                    rowP.BeginEdit()
                    rowP("Measure1") = pYP1
                    rowP("Measure5") = pYP5
                    rowP("Text1") = pYText1
                    rowP("Text2") = pYText2
                    ' The first empty label among Text2 to Text4 decides how many middle series
                    ' are kept. With Text2 = "A" and Text3 = "", only Measure2 is set, and
                    ' Measure3 and Measure4 become null. A non-empty Text4 is ignored when Text3
                    ' is empty.
                    If pYText2 = "" Then
                        rowP("Measure2") = DBNull.Value
                        rowP("Measure3") = DBNull.Value
                        rowP("Measure4") = DBNull.Value
                        rowP("Text3") = ""
                        rowP("Text4") = ""
                    ElseIf pYText3 = "" Then
                        rowP("Measure2") = pYP2
                        rowP("Measure3") = DBNull.Value
                        rowP("Measure4") = DBNull.Value
                        rowP("Text3") = ""
                        rowP("Text4") = ""
                    ElseIf pYText4 = "" Then
                        rowP("Measure2") = pYP2
                        rowP("Measure3") = pYP3
                        rowP("Measure4") = DBNull.Value
                        rowP("Text3") = pYText3
                        rowP("Text4") = ""
                    Else
                        rowP("Measure2") = pYP2
                        rowP("Measure3") = pYP3
                        rowP("Measure4") = pYP4
                        rowP("Text3") = pYText3
                        rowP("Text4") = pYText4
                    End If

                    gValue = pYColor1.G
                    rValue = pYColor1.R
                    bValue = pYColor1.B
                    ' Packs the color as B*65536 + G*256 + R, which is COLORREF byte order, and
                    ' drops alpha. The Long literals keep the arithmetic in Long. For example,
                    ' R=255, G=128, B=0 gives 0 + 32768 + 255 = 33023.
                    rowP("color1") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor2.G
                    rValue = pYColor2.R
                    bValue = pYColor2.B
                    rowP("color2") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor3.G
                    rValue = pYColor3.R
                    bValue = pYColor3.B
                    rowP("color3") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor4.G
                    rValue = pYColor4.R
                    bValue = pYColor4.B
                    rowP("color4") = bValue * 65536L + gValue * 256L + rValue

                    rowP("StartX") = pXMin
                    rowP("EndX") = pXMax
                    rowP.EndEdit()
                    rowP.AcceptChanges()
            End Select
        End If

        ' Each handled case commits the row, refreshes the graphics and sets the return value. A
        ' found row with an unlisted mode changes nothing and returns 0.
        If Not rowRef Is Nothing Then
            Select Case pDisplayMode
                Case "MCO", "MCP"
                    rowRef.BeginEdit()
                    rowRef("Measure1") = pYRef1
                    rowRef("Measure5") = pYRef5
                    rowRef("StartX") = pXMin
                    rowRef("EndX") = pXMax
                    rowRef.EndEdit()
                    rowRef.AcceptChanges()
                    prs_refreshGraphics()
                    retSampleTypeId = pr_typId

                ' The reference row gets the same label cascade and colors as rowP, but takes its
                ' measures from the pYRef values instead of pYP.
                Case "REL", "REP"
                    Dim bValue As Integer, rValue As Integer, gValue As Integer
                    rowRef.BeginEdit()
                    rowRef("Measure1") = pYRef1
                    rowRef("Measure5") = pYRef5
                    rowRef("Text1") = pYText1
                    rowRef("Text2") = pYText2
                    If pYText2 = "" Then
                        rowRef("Measure2") = DBNull.Value
                        rowRef("Measure3") = DBNull.Value
                        rowRef("Measure4") = DBNull.Value
                        rowRef("Text3") = ""
                        rowRef("Text4") = ""
                    ElseIf pYText3 = "" Then
                        rowRef("Measure2") = pYRef2
                        rowRef("Measure3") = DBNull.Value
                        rowRef("Measure4") = DBNull.Value
                        rowRef("Text3") = ""
                        rowRef("Text4") = ""
                    ElseIf pYText4 = "" Then
                        rowRef("Measure2") = pYRef2
                        rowRef("Measure3") = pYRef3
                        rowRef("Measure4") = DBNull.Value
                        rowRef("Text3") = pYText3
                        rowRef("Text4") = ""
                    Else
                        rowRef("Measure2") = pYRef2
                        rowRef("Measure3") = pYRef3
                        rowRef("Measure4") = pYRef4
                        rowRef("Text3") = pYText3
                        rowRef("Text4") = pYText4
                    End If

                    gValue = pYColor1.G
                    rValue = pYColor1.R
                    bValue = pYColor1.B
                    rowRef("color1") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor2.G
                    rValue = pYColor2.R
                    bValue = pYColor2.B
                    rowRef("color2") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor3.G
                    rValue = pYColor3.R
                    bValue = pYColor3.B
                    rowRef("color3") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor4.G
                    rValue = pYColor4.R
                    bValue = pYColor4.B
                    rowRef("color4") = bValue * 65536L + gValue * 256L + rValue

                    rowRef("StartX") = pXMin
                    rowRef("EndX") = pXMax
                    rowRef.EndEdit()
                    rowRef.AcceptChanges()
                    prs_refreshGraphics()
                    retSampleTypeId = pr_typId

                ' Matches only when pDisplayMode is literally "SAT". The third key part in ar(2)
                ' may differ, since it can come from pr_analysisTypeDisplay.
                Case "SAT"
                    rowRef.BeginEdit()
                    rowRef("Measure1") = pYRef1
                    rowRef("Measure5") = pYRef5
                    rowRef("StartX") = pXMin
                    rowRef("EndX") = pXMax
                    rowRef.EndEdit()
                    rowRef.AcceptChanges()
                    prs_refreshGraphics()
                    retSampleTypeId = pr_typId

                ' DIF uses two series only. Measure3, Measure4, Text3, Text4, color3 and color4
                ' are left as they were in the row.
                Case "DIF"
                    Dim bValue As Integer, rValue As Integer, gValue As Integer
                    rowRef.BeginEdit()
                    rowRef("Measure1") = pYRef1
                    rowRef("Measure2") = pYRef2
                    rowRef("Measure5") = pYRef5
                    rowRef("Text1") = pYText1
                    rowRef("Text2") = pYText2
                    gValue = pYColor1.G
                    rValue = pYColor1.R
                    bValue = pYColor1.B
                    rowRef("color1") = bValue * 65536L + gValue * 256L + rValue

                    gValue = pYColor2.G
                    rValue = pYColor2.R
                    bValue = pYColor2.B
                    rowRef("color2") = bValue * 65536L + gValue * 256L + rValue
                    rowRef("StartX") = pXMin
                    rowRef("EndX") = pXMax
                    rowRef.EndEdit()
                    rowRef.AcceptChanges()
                    prs_refreshGraphics()
                    retSampleTypeId = pr_typId

            End Select
        End If

        ' Both scale checkboxes are unchecked on every path past the missing-table check, even
        ' when no row was found.
        Me.rcbScaleX.Checked = False
        Me.rcbScaleY.Checked = False

        Return retSampleTypeId

    End Function

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Empties the analysis list, resets the range fields and clears the chart.
    ''' </summary>
    Public Sub GraphicClear()
        Dim i As Object

        ' These start values let any real data narrow the range, because the minimum begins above
        ' the maximum.
        pr_minX = 10000
        pr_maxX = 0
        pr_minY = 80000
        pr_maxY = -80000


        For i = 0 To pr_numAnalysis - 1
            ' The event is raised before the id is zeroed, so handlers still receive the analysis
            ' id. Entries with id 0 or less get no event.
            If pr_analysisId(i) > 0 Then RaiseEvent OnAnalysisClear(pr_analysisId(i))
            pr_sampleCode(i) = ""
            pr_title(i) = ""
            pr_title2(i) = ""
            pr_sampleTypeId(i) = 0
            pr_analysisType(i) = ""
            ' Drops the reference to the samples table. The count is reset only after the loop,
            ' and the chart is cleared last.
            pr_analysisSamples(i) = Nothing
            pr_analysisId(i) = 0
            pr_analysisFilterPoints(i) = 1
        Next i
        pr_numAnalysis = 0

        ugGraphic.ClearGraphic()
    End Sub

    ''' <summary>
    ''' Appends one analysis to the list and plots it through prf_graphicAdd. If plotting fails, the
    ''' existing list is wiped and the new analysis is still stored as entry 0.
    ''' </summary>
    Public Sub GraphicAdd(ByVal pAnaId As Integer, _
                          ByVal pSampleCode As String, _
                          ByVal pTitle As String, _
                          ByVal pTitle2 As String, _
                          ByVal pSampleTypeId As Integer, _
                          ByVal pAnalysisType As String, _
                          ByVal pSamplesDT As DataTable, _
                          ByVal pFilterPointsCount As Integer, _
                          Optional ByVal pDirect As Boolean = False, _
                          Optional ByVal pMin As Integer = 0)
        Dim i As Integer, idx As Integer, title As String

        ' A repeated id is ignored silently. This includes id 0: if any stored entry already has
        ' id 0, another call with pAnaId = 0 also returns here.
        For i = 0 To pr_numAnalysis - 1
            If pr_analysisId(i) = pAnaId Then Return
        Next

        ' The range fields reset only when the list is empty, so later additions widen the range
        ' shared with earlier ones.
        If pr_numAnalysis = 0 Then
            pr_minX = 10000
            pr_maxX = 0
            pr_minY = 80000
            pr_maxY = -80000
        End If

        ' The plotted title is pTitle2 only when rcbISTC4 is visible and checked and pTitle2 is
        ' non-empty. Both titles are still stored below.
        If rcbISTC4.Visible AndAlso rcbISTC4.Checked AndAlso pTitle2 > "" Then
            title = pTitle2
        Else
            title = pTitle
        End If

        ' On failure, this clears the arrays the same way GraphicClear does, raising
        ' OnAnalysisClear first. It neither resets the range fields nor calls ClearGraphic.
        If Not prf_graphicAdd(pSampleCode, title, pSampleTypeId, pAnalysisType, pSamplesDT, pFilterPointsCount, pDirect, pMin) Then
            For i = 0 To pr_numAnalysis - 1
                If pr_analysisId(i) > 0 Then RaiseEvent OnAnalysisClear(pr_analysisId(i))
                pr_sampleCode(i) = ""
                pr_title(i) = ""
                pr_title2(i) = ""
                pr_sampleTypeId(i) = 0
                pr_analysisType(i) = ""
                pr_analysisId(i) = 0
                pr_analysisFilterPoints(i) = 1
                pr_analysisSamples(i) = Nothing
            Next i
            pr_numAnalysis = 0
        End If

        ' The new entry goes at the current count, which is 0 after the failure branch.
        idx = pr_numAnalysis
        pr_sampleCode(idx) = pSampleCode
        pr_title(idx) = pTitle
        pr_title2(idx) = pTitle2
        pr_sampleTypeId(idx) = pSampleTypeId
        pr_analysisId(idx) = pAnaId
        pr_analysisFilterPoints(idx) = pFilterPointsCount
        pr_analysisType(idx) = pAnalysisType
        pr_analysisSamples(idx) = pSamplesDT
        pr_numAnalysis += 1
        ' Only positive ids raise OnAnalysisSet, matching the clear paths. The event passes the
        ' color and opacity of the chart's last series, the one at index SeriesCount - 1.
        If pAnaId > 0 Then RaiseEvent OnAnalysisSet(pAnaId, _
                                                    ugGraphic.GraphicFunctions.SeriesColor(ugGraphic.GraphicFunctions.SeriesCount - 1), _
                                                    ugGraphic.GraphicFunctions.SeriesColorOpacity(ugGraphic.GraphicFunctions.SeriesCount - 1))
    End Sub


#End Region

#End Region

#Region "Private"

#Region "Variables"
#End Region

#End Region

#Region "Events"
#End Region

End Class
