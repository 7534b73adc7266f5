' Event handlers of the rfProjects form that link the analysis grid, the project grid and the
' udgGrafico chart control. The graphic-set button reads the chart's display mode and percentage
' flag, finds the sample type row and its parameter rows in the chart's two data tables, and fills
' daqPopUpSetGraphic through SetParameter before showing it with prs_showDialog. Grid clicks flip
' an analysis row's "graphic" cell and redraw with prs_graphicRefresh, while chart events redraw,
' clear an analysis or mark its row as plotted. Row formatting colours the saturation temperature
' cell by a stability label and takes its bold or regular font from the cache kept by prf_satFont.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient
Imports DA.Controls
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Data
Imports System.ServiceModel
Imports DA.WCFClient
Imports DA.Objects
Imports DA.Communications
Imports Telerik.WinControls

Partial Public Class rfProjects
    Inherits Telerik.WinControls.UI.RadForm

#Region "Graphic"

#Region "Graphic - Set"

    ''' <summary>
    ''' Builds the parameters for the graphic-setting pop-up from the chart's current mode. args is
    ''' the three-part key (sample type id, mode, analysis type) for
    ''' SampleTypeParametersDT.Rows.Find, and args1 is the one-part key for SampleTypeDT. Only the
    ''' modes MCO, MCP, REL, REP, SAT and DIF open the pop-up; any other mode, or a missing
    ''' parameter row, returns without showing anything.
    ''' </summary>
    Private Sub rbGraphicSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbGraphicSet.Click
        Dim a, r, g, b, mask As Integer
        Dim c1, c2, c3, c4 As Color
        Dim t As String
        Dim x1, x2, temperature As Decimal
        Dim args(2), args1(0) As Object
        Dim dr As DataRow
        Dim drG, drR As DataRow
        Dim analysisClasterize As Boolean
        Dim analysisText As String
        Dim idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour As Decimal
        Dim ClasterText1, ClasterText2, ClasterText3, ClasterText4 As String


        ' Percentage mode maps each base mode to its percentage partner and leaves other modes
        ' unchanged, e.g. DisplayMode "REL" with PercentageMode on gives t = "REP".
        t = udgGrafico.DisplayMode
        If udgGrafico.PercentageMode Then
            Select Case t
                Case "MCO"
                    t = "MCP"
                Case "REL"
                    t = "REP"
            End Select
        End If

        ' Both tables are needed for the Find lookups below, so without them the handler does
        ' nothing.
        If (udgGrafico.SampleTypeDT Is Nothing) OrElse (udgGrafico.SampleTypeParametersDT Is Nothing) Then
            Return
        End If

        ' These start at zero, and only the MCO and REL branches overwrite them, so SAT and DIF
        ' always pass zeros in the idle positions.
        idle_Temperature = 0
        idle_axOne = 0
        idle_axTwo = 0
        idle_axThree = 0
        idle_axFour = 0

        ' Alpha used for every cluster colour built below, on the 0 to 255 scale, so the colours
        ' come out partly transparent.
        a = 90
        args(0) = udgGrafico.SampleTypeId
        args1(0) = args(0)

        ' Find matches on the table's primary key and gives Nothing when no row matches. In that
        ' case the pop-up gets an empty text and a non-clustered flag. Otherwise column 1 supplies
        ' the text and column 6 the flag.
        dr = udgGrafico.SampleTypeDT.Rows.Find(args1)
        If Not dr Is Nothing Then
            analysisText = dr.Item(1)
            analysisClasterize = CBool(dr(6))
        Else
            analysisText = ""
            analysisClasterize = False
        End If
        dr = Nothing

        ' In VB string comparison, Nothing equals "", so both an empty and an unset
        ' AnalysisTypeDisplay fall to the default: "MCO" for the MCO/REL families and "SAT" for
        ' everything else.
        If udgGrafico.AnalysisTypeDisplay > "" Then
            args(2) = udgGrafico.AnalysisTypeDisplay
        Else
            Select Case t
                Case "MCO", "REL", "MCP", "REP"
                    args(2) = "MCO"
                Case Else
                    args(2) = "SAT"
            End Select
        End If

        ' args is reused, and Find reads its current contents, so changing args(1) between calls
        ' looks up two different rows. For the paired families, drR is always the base-mode row
        ' and drG the percentage row, whichever of the pair is displayed. For example, t = "REP"
        ' gives drR from "REL" and drG from "REP". Other modes fetch only their own row.
        Select Case t
            Case "REL", "REP"
                args(1) = "REL"
                drR = udgGrafico.SampleTypeParametersDT.Rows.Find(args)
                args(1) = "REP"
                drG = udgGrafico.SampleTypeParametersDT.Rows.Find(args)
            Case "MCO", "MCP"
                args(1) = "MCO"
                drR = udgGrafico.SampleTypeParametersDT.Rows.Find(args)
                args(1) = "MCP"
                drG = udgGrafico.SampleTypeParametersDT.Rows.Find(args)
            Case Else
                args(1) = t
                drR = udgGrafico.SampleTypeParametersDT.Rows.Find(args)
                drG = Nothing
        End Select

        ' Fixed value passed as the second-to-last argument in every SetParameter call below.
        temperature = -20

        If Not drR Is Nothing Then
            Select Case t
                Case "MCO", "MCP"
                    ' Measure1 goes to x2 and Measure5 to x1. They are passed on either side of
                    ' the three middle measures, which are zero here. Labels are empty and all
                    ' four colours are white.
                    x2 = drR("Measure1")
                    x1 = drR("Measure5")
                    If Not drG Is Nothing Then
                        idle_Temperature = drG("Measure1")
                        idle_axFour = drG("Measure5")
                    Else
                        idle_Temperature = 0
                        idle_axFour = 0
                    End If
                    daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", t, drR("StartX"), drR("EndX"), x2, 0, 0, 0, x1, idle_Temperature, 0, 0, 0, idle_axFour, "", "", "", "", System.Drawing.Color.White, System.Drawing.Color.White, System.Drawing.Color.White, System.Drawing.Color.White, temperature, False)
                    prs_showDialog(daqPopUpSetGraphic)
                Case "REL", "REP"
                    x2 = drR("Measure1")
                    x1 = drR("Measure5")

                    If Not drG Is Nothing Then
                        idle_Temperature = drG("Measure1")
                        idle_axFour = drG("Measure5")
                        ' drG's Measure2 to Measure4 are copied level by level only while both
                        ' rows hold a value at that level and at every earlier one. The first null
                        ' level zeros it and all later ones. For example, if Measure2 and Measure3
                        ' are present in both rows but drR.Measure4 is null, axOne and axTwo come
                        ' from drG and axThree is 0.
                        If Not IsDBNull(drR("Measure2")) AndAlso Not IsDBNull(drG("Measure2")) Then
                            If Not IsDBNull(drR("Measure3")) AndAlso Not IsDBNull(drG("Measure3")) Then
                                If Not IsDBNull(drR("Measure4")) AndAlso Not IsDBNull(drG("Measure4")) Then
                                    idle_axOne = drG("Measure2")
                                    idle_axTwo = drG("Measure3")
                                    idle_axThree = drG("Measure4")
                                Else
                                    idle_axOne = drG("Measure2")
                                    idle_axTwo = drG("Measure3")
                                    idle_axThree = 0
                                End If
                            Else
                                idle_axOne = drG("Measure2")
                                idle_axTwo = 0
                                idle_axThree = 0
                            End If
                        Else
                            idle_axOne = 0
                            idle_axTwo = 0
                            idle_axThree = 0
                        End If
                    Else
                        idle_Temperature = 0
                        idle_axOne = 0
                        idle_axTwo = 0
                        idle_axThree = 0
                        idle_axFour = 0
                    End If

                    ' color1 packs the channels with red in the low byte, green in the next and
                    ' blue in the third. For 0x336699: r = 0x99 = 153, g = 0x6600/256 = 102, b =
                    ' 0x330000/65536 = 51. The masked values are exact multiples, so CInt of the
                    ' division loses nothing. A null text becomes an empty label.
                    mask = 255
                    r = CInt(drR("color1") And mask)
                    mask = 65280
                    g = CInt((drR("color1") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color1") And mask) / 65536)
                    If IsDBNull(drR("Text1")) Then
                        ClasterText1 = ""
                    Else
                        ClasterText1 = drR("Text1")
                    End If
                    c1 = System.Drawing.Color.FromArgb(a, r, g, b)

                    mask = 255
                    r = CInt(drR("color2") And mask)
                    mask = 65280
                    g = CInt((drR("color2") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color2") And mask) / 65536)
                    If IsDBNull(drR("Text2")) Then
                        ClasterText2 = ""
                    Else
                        ClasterText2 = drR("Text2")
                    End If
                    c2 = System.Drawing.Color.FromArgb(a, r, g, b)

                    mask = 255
                    r = CInt(drR("color3") And mask)
                    mask = 65280
                    g = CInt((drR("color3") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color3") And mask) / 65536)
                    If IsDBNull(drR("Text3")) Then
                        ClasterText3 = ""
                    Else
                        ClasterText3 = drR("Text3")
                    End If
                    c3 = System.Drawing.Color.FromArgb(a, r, g, b)

                    ' All four colours are always built and passed. Only the labels below are cut
                    ' off when a measure is missing.
                    mask = 255
                    r = CInt(drR("color4") And mask)
                    mask = 65280
                    g = CInt((drR("color4") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color4") And mask) / 65536)
                    If IsDBNull(drR("Text4")) Then
                        ClasterText4 = ""
                    Else
                        ClasterText4 = drR("Text4")
                    End If
                    c4 = System.Drawing.Color.FromArgb(a, r, g, b)

                    ' The number of consecutive non-null measures in drR decides how many middle
                    ' values and labels go to the pop-up. For example, Measure2 set and Measure3
                    ' null passes Measure2, 0, 0 with labels 1 and 2. With Measure2 null, only
                    ' label 1 is passed.
                    If IsDBNull(drR("Measure2")) Then
                        daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", t, drR("StartX"), drR("EndX"), x2, 0, 0, 0, x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, ClasterText1, "", "", "", c1, c2, c3, c4, temperature, False)
                    ElseIf IsDBNull(drR("Measure3")) Then
                        daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", t, drR("StartX"), drR("EndX"), x2, drR("Measure2"), 0, 0, x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, ClasterText1, ClasterText2, "", "", c1, c2, c3, c4, temperature, False)
                    ElseIf IsDBNull(drR("Measure4")) Then
                        daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", t, drR("StartX"), drR("EndX"), x2, drR("Measure2"), drR("Measure3"), 0, x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, ClasterText1, ClasterText2, ClasterText3, "", c1, c2, c3, c4, temperature, False)
                    Else
                        daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", t, drR("StartX"), drR("EndX"), x2, drR("Measure2"), drR("Measure3"), drR("Measure4"), x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, ClasterText1, ClasterText2, ClasterText3, ClasterText4, c1, c2, c3, c4, temperature, False)
                    End If
                    prs_showDialog(daqPopUpSetGraphic)
                ' SAT passes no labels and white colours, and its idle values are still the
                ' initial zeros.
                Case "SAT"
                    x2 = drR("Measure1")
                    x1 = drR("Measure5")
                    daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", "SAT", drR("StartX"), drR("EndX"), x2, 0, 0, 0, x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, "", "", "", "", System.Drawing.Color.White, System.Drawing.Color.White, System.Drawing.Color.White, System.Drawing.Color.White, temperature, False)
                    prs_showDialog(daqPopUpSetGraphic)
                ' DIF uses two colour/label pairs and Measure2 as its only middle value. The third
                ' and fourth colours are fixed to white.
                Case "DIF"
                    x2 = drR("Measure1")
                    x1 = drR("Measure5")
                    mask = 255
                    r = CInt(drR("color1") And mask)
                    mask = 65280
                    g = CInt((drR("color1") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color1") And mask) / 65536)
                    If IsDBNull(drR("Text1")) Then
                        ClasterText1 = ""
                    Else
                        ClasterText1 = drR("Text1")
                    End If
                    c1 = System.Drawing.Color.FromArgb(a, r, g, b)

                    mask = 255
                    r = CInt(drR("color2") And mask)
                    mask = 65280
                    g = CInt((drR("color2") And mask) / 256)
                    mask = 16711680
                    b = CInt((drR("color2") And mask) / 65536)
                    If IsDBNull(drR("Text2")) Then
                        ClasterText2 = ""
                    Else
                        ClasterText2 = drR("Text2")
                    End If
                    c2 = System.Drawing.Color.FromArgb(a, r, g, b)

                    daqPopUpSetGraphic.SetParameter(analysisText, analysisClasterize, "", "", "", "", "DIF", drR("StartX"), drR("EndX"), x2, drR("Measure2"), 0, 0, x1, idle_Temperature, idle_axOne, idle_axTwo, idle_axThree, idle_axFour, ClasterText1, ClasterText2, "", "", c1, c2, System.Drawing.Color.White, System.Drawing.Color.White, temperature, False)
                    prs_showDialog(daqPopUpSetGraphic)
            End Select
        End If
    End Sub

#End Region

#End Region

#Region "Analysis"

    ''' <summary>
    ''' Reacts only to the first column of data rows; a negative RowIndex is not a data row. The new
    ''' "graphic" value is the opposite of the clicked cell's value, and the chart is then redrawn
    ''' from the grid.
    ''' </summary>
    Private Sub rgvAnalysis_CellClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles rgvAnalysis.CellClick

        If (e.RowIndex < 0) OrElse (Not (e.ColumnIndex = 0)) Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        If CBool(e.Value) Then
            e.Row.Cells("graphic").Value = False
        Else
            e.Row.Cells("graphic").Value = True
        End If
        prs_graphicRefresh()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Double-clicking any cell of a data row opens the analysis view.
    ''' </summary>
    Private Sub rgvAnalysis_CellDoubleClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles rgvAnalysis.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        prs_viewAnalysis()
        Me.Cursor = Cursors.Default

    End Sub
#End Region

    ''' <summary>
    ''' Fonts shared across RowFormatting calls. The derived bold and regular fonts are rebuilt only
    ''' when the row's base font changes, not on every formatting pass.
    ''' </summary>
    Private pr_satBaseFont As Font
    Private pr_satBoldFont As Font
    Private pr_satRegularFont As Font

    ''' <summary>
    ''' Compares the requested base font with the cached one using Equals and rebuilds both styles
    ''' on a mismatch. FontStyle.Bold returns the bold font, and any other style, Italic included,
    ''' returns the regular one.
    ''' </summary>
    Private Function prf_satFont(ByVal pBase As Font, ByVal pStyle As FontStyle) As Font
        If pr_satBaseFont Is Nothing OrElse Not pBase.Equals(pr_satBaseFont) Then
            pr_satBaseFont = pBase
            pr_satBoldFont = New Font(pBase, FontStyle.Bold)
            pr_satRegularFont = New Font(pBase, FontStyle.Regular)
        End If
        If pStyle = FontStyle.Bold Then Return pr_satBoldFont
        Return pr_satRegularFont
    End Function

    ''' <summary>
    ''' Every path assigns the cell's foreground colour, and its font when the row element has one,
    ''' so a row whose values change loses an earlier highlight. STABILE is bold dark green, RISCHIO
    ''' bold dark orange, INSTABILE bold red, and anything else regular black.
    ''' </summary>
    Private Sub rgvAnalysis_RowFormatting(ByVal sender As System.Object, ByVal e As Telerik.WinControls.UI.RowFormattingEventArgs) Handles rgvAnalysis.RowFormatting
        Dim resStab As String = ""

        If Not e.RowElement.Data Is Nothing Then
            Dim res As String
            If Not IsDBNull(e.RowElement.Data.Cells("SaturationTemperature").Value) AndAlso Not IsDBNull(e.RowElement.Data.Cells("SaturationTemperatureIPT").Value) Then
                ' Stability is asked for only when Ipt is non-null, numeric and above zero. For
                ' example, Ipt = 0 leaves resStab empty, and the cell shows regular black even
                ' though both temperatures exist.
                If Not IsDBNull(e.RowElement.Data.Cells("Ipt").Value) AndAlso IsNumeric(e.RowElement.Data.Cells("Ipt").Value) AndAlso e.RowElement.Data.Cells("Ipt").Value > 0 Then
                    res = pr_dbFunctions.GetSaturationStability(e.RowElement.Data.Cells("SaturationTemperature").Value, e.RowElement.Data.Cells("Ipt").Value, resStab)
                Else
                    resStab = ""
                End If
                Select Case resStab
                    Case "STABILE"
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Color.DarkGreen
                    Case "RISCHIO"
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Color.DarkOrange
                    Case "INSTABILE"
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Color.Red
                    Case Else
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Regular)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Color.Black
                End Select
            Else
                If Not e.RowElement.Font Is Nothing Then
                    e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Regular)
                End If
                e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Color.Black
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change of selection in the project grid reloads the project view.
    ''' </summary>
    Private Sub rgvProjects_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rgvProjects.SelectionChanged

        Me.Cursor = Cursors.WaitCursor
        prs_viewProjects()
        Me.Cursor = Cursors.Default

    End Sub

#Region "Graphic"
    ''' <summary>
    ''' Clears the analysis whose id the chart reports.
    ''' </summary>
    Private Sub udgGrafico_OnAnalysisClear(ByVal pAnaId As Integer) Handles udgGrafico.OnAnalysisClear

        Me.Cursor = Cursors.WaitCursor
        prs_clearAnalysis(pAnaId)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows a plain warning with no yes/no choice and no follow-up action.
    ''' </summary>
    Private Sub udgGrafico_OnTypeWarning() Handles udgGrafico.OnTypeWarning

        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = False
        daqAlertMessage.Message = "WARNING! SAMPLE TYPE OR ANALYSIS TYPE ARE DIFFERENT."
        daqAlertMessage.Action = ""
        prs_showDialog(daqAlertMessage)
    End Sub

    ''' <summary>
    ''' Turning extrapolation on and turning it off both lead to the same redraw.
    ''' </summary>
    Private Sub udgGrafico_OnExtrapolationOff() Handles udgGrafico.OnExtrapolationOff

        Me.Cursor = Cursors.WaitCursor
        prs_graphicRefresh()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub udgGrafico_OnExtrapolationOn() Handles udgGrafico.OnExtrapolationOn

        Me.Cursor = Cursors.WaitCursor
        prs_graphicRefresh()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Leaving percentage mode just redraws the chart.
    ''' </summary>
    Private Sub udgGrafico_OnPercOff() Handles udgGrafico.OnPercOff

        Me.Cursor = Cursors.WaitCursor
        prs_graphicRefresh()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' When the selected analysis is of type "MCC", percentage mode is switched back off without a
    ''' redraw. If no row is selected, SelectedRows(0) throws, the type becomes "", and the chart is
    ''' redrawn as for any other type.
    ''' </summary>
    Private Sub udgGrafico_OnPercOn() Handles udgGrafico.OnPercOn
        Dim t As String

        Try
            t = rgvAnalysis.SelectedRows(0).Cells("Type").Value
        Catch ex As Exception
            t = ""
        End Try
        If t = "MCC" Then
            udgGrafico.PercentageMode = False
        Else
            Me.Cursor = Cursors.WaitCursor
            prs_graphicRefresh()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Marks the first grid row whose anaId matches as plotted and stops there. With no match the
    ''' grid is unchanged, and no redraw is triggered from here.
    ''' </summary>
    Private Sub udgGrafico_OnAnalysisSet(ByVal pAnaId As Integer, ByVal pColor As System.Drawing.Color, ByVal pColorOpacity As Byte) Handles udgGrafico.OnAnalysisSet

        Me.Cursor = Cursors.WaitCursor

        For i1 As Integer = 0 To rgvAnalysis.Rows.Count - 1
            If rgvAnalysis.Rows(i1).Cells("anaId").Value = pAnaId Then
                rgvAnalysis.Rows(i1).Cells("graphic").Value = True
                Exit For
            End If
        Next

        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Cancelling the description dialog only hides it.
    ''' </summary>
    Private Sub uctDescription_OnCancel(ByVal pAction As String) Handles uctDescription.OnCancel

        prs_hideDialog(uctDescription)

    End Sub

#End Region
End Class
