' Event handlers for the project form, most of which hand work to helper routines and show a wait
' cursor while they run. The graphic-settings button reads udgGrafico's sample type id, display
' mode and percentage flag, finds the matching rows in its two lookup tables, scales and unpacks
' their values, passes them to daqPopUpSetGraphic and shows it. Clicks on the analysis grid either
' toggle a row's graphic flag and redraw, or open the analysis view. Row formatting colours the
' saturation temperature cell by a stability result, reusing fonts cached in three form fields.
' Events raised by udgGrafico clear an analysis, warn, or redraw.
Option Explicit On

Imports System.ServiceModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Telerik.WinControls.UI

Imports DA
Imports TeltaVan.Devices.Data
Imports DA.Config
Imports DA.Constants
Imports DA.Util
Imports DA.Controls
Imports DA.Devices.Controls
Imports DA.Enumerates
Imports DA.Devices.Util
Imports DA.Messages
Imports DA.Devices

Partial Public Class rfProjects2
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds the full argument list for daqPopUpSetGraphic.SetParameter and shows it. No dialog
    ''' opens when a lookup table is missing, when no parameter row matches, or when the display
    ''' mode is not one of MCO, MCP, REL, REP, SAT or DIF.
    ''' </summary>
    Private Sub rbGraphicSet_Click(sender As System.Object, e As System.EventArgs) Handles rbGraphicSet.Click

        Dim pMeasure5C As Decimal
        Dim pColor1 As Drawing.Color
        Dim pColor2 As Drawing.Color
        Dim pColor3 As Drawing.Color
        Dim pColor4 As Drawing.Color
        Dim pDisplayMode As String
        Dim pGraphicRow As DataRow
        Dim pGraphicRow2 As DataRow
        Dim pColorR As Integer
        Dim pColorG As Integer
        Dim pColorB As Integer
        Dim pPrimaryKey(2) As Object
        Dim pKeyFind(0) As Object
        Dim pLeText1 As String
        Dim pLeText2 As String
        Dim pLeText3 As String
        Dim pLeText4 As String

        ' With percentage mode on, MCO becomes MCP and REL becomes REP, and every other mode is
        ' left as it is, so later steps only test the six mode strings.
        pDisplayMode = udgGrafico.DisplayMode
        If udgGrafico.PercentageMode = True Then
            If pDisplayMode = "MCO" Then
                pDisplayMode = "MCP"
            ElseIf pDisplayMode = "REL" Then
                pDisplayMode = "REP"
            End If
        End If


        ' Both tables must be loaded before any lookup; if either is Nothing the handler returns
        ' without any message.
        If udgGrafico.SampleTypeDT Is Nothing OrElse udgGrafico.SampleTypeParametersDT Is Nothing Then Exit Sub

        Dim pMeasure1L As Decimal = 0
        Dim pMeasure2L As Decimal = 0
        Dim pMeasure3L As Decimal = 0
        Dim pMeasure4L As Decimal = 0
        Dim pMeasure5L As Decimal = 0
        ' Alpha 90 out of 255 is applied to every legend colour built below, in the REL/REP and
        ' DIF branches.
        Dim pAlphaL As Integer = 90

        Dim pSampleTypeName As String
        Dim pFlagSimplified As Boolean

        ' The key order is sample type id, display mode, analysis type, and it must match the
        ' order of the primary key columns of SampleTypeParametersDT, since Rows.Find with an
        ' array matches values to key columns by position.
        pPrimaryKey(0) = udgGrafico.SampleTypeId
        pKeyFind(0) = pPrimaryKey(0)

        ' Rows.Find needs a primary key on SampleTypeDT and returns Nothing when no row matches.
        pGraphicRow = udgGrafico.SampleTypeDT.Rows.Find(pKeyFind)
        If Not pGraphicRow Is Nothing Then
            ' Item(1) and Item(6) are read by column position, so reordering the table's columns
            ' changes what is read here. When no row is found, the name is empty and the flag is
            ' False.
            pSampleTypeName = pGraphicRow.Item(1)
            pFlagSimplified = pGraphicRow.Item(6)
        Else
            pSampleTypeName = ""
            pFlagSimplified = False
        End If
        pGraphicRow = Nothing

        ' A string compared with > "" is true for any non-empty value. Without an explicit
        ' analysis type, the MCO and REL families use "MCO" and every other mode uses "SAT". For
        ' example, mode REP with no AnalysisTypeDisplay gives key(2) = "MCO".
        If udgGrafico.AnalysisTypeDisplay > "" Then
            pPrimaryKey(2) = udgGrafico.AnalysisTypeDisplay
        Else
            Select Case pDisplayMode
                Case "MCO", "REL", "MCP", "REP"
                    pPrimaryKey(2) = "MCO"
                Case Else
                    pPrimaryKey(2) = "SAT"
            End Select
        End If


        ' For a paired mode both rows are fetched, whichever one is displayed. pGraphicRow always
        ' holds the plain row (REL or MCO) and pGraphicRow2 the percentage row. For example, mode
        ' MCP with id 7 finds (7, MCO, MCO) and then (7, MCP, MCO). Other modes fetch one row and
        ' clear pGraphicRow2.
        Select Case pDisplayMode
            Case "REL", "REP"
                pPrimaryKey(1) = "REL"
                pGraphicRow = udgGrafico.SampleTypeParametersDT.Rows.Find(pPrimaryKey)
                pPrimaryKey(1) = "REP"
                pGraphicRow2 = udgGrafico.SampleTypeParametersDT.Rows.Find(pPrimaryKey)
            Case "MCO", "MCP"
                pPrimaryKey(1) = "MCO"
                pGraphicRow = udgGrafico.SampleTypeParametersDT.Rows.Find(pPrimaryKey)
                pPrimaryKey(1) = "MCP"
                pGraphicRow2 = udgGrafico.SampleTypeParametersDT.Rows.Find(pPrimaryKey)
            Case Else
                pPrimaryKey(1) = pDisplayMode
                pGraphicRow = udgGrafico.SampleTypeParametersDT.Rows.Find(pPrimaryKey)
                pGraphicRow2 = Nothing
        End Select

        Dim pTemperature As Decimal
        Dim pBag As Decimal
        ' The same -20.0 is passed as the temperature argument of every SetParameter call below.
        pTemperature = -20.0

        If Not pGraphicRow Is Nothing Then

            Select Case pDisplayMode
                Case "MCO", "MCP"
                    ' In the MCO family only Measure1 and Measure5 are used, each divided by 1.92,
                    ' so a stored 96 becomes 50. Both are read with no DBNull check, so they must
                    ' hold numbers. A missing percentage row leaves the companion values at zero.
                    pBag = pGraphicRow.Item("Measure1") / 1.92
                    pMeasure5C = pGraphicRow.Item("Measure5") / 1.92

                    If Not pGraphicRow2 Is Nothing Then
                        pMeasure1L = pGraphicRow2.Item("Measure1") / 1.92
                        pMeasure5L = pGraphicRow2.Item("Measure5") / 1.92
                    Else
                        pMeasure1L = 0
                        pMeasure5L = 0
                    End If

                    ' Argument order: name, simplified flag, four empty strings, mode, StartX,
                    ' EndX, five base measures, five companion measures, four legend texts, four
                    ' colours, temperature, False. Here measures 2 to 4 are zero, texts are empty
                    ' and colours are white.
                    daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", pDisplayMode, _
                                                    pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, 0, 0, 0, pMeasure5C, _
                                                    pMeasure1L, 0, 0, 0, pMeasure5L, "", "", "", "", Drawing.Color.White, Drawing.Color.White, Drawing.Color.White, Drawing.Color.White, pTemperature, False)
                    prs_showDialog(daqPopUpSetGraphic)

                Case "REL", "REP"
                    ' The REL family scales by 1.92 as MCO does, but also carries up to four
                    ' bands, each with its own text and colour.
                    pBag = pGraphicRow.Item("Measure1") / 1.92
                    pMeasure5C = pGraphicRow.Item("Measure5") / 1.92

                    If Not pGraphicRow2 Is Nothing Then
                        pMeasure1L = pGraphicRow2.Item("Measure1") / 1.92
                        pMeasure5L = pGraphicRow2.Item("Measure5") / 1.92
                        ' Companion measures 2 to 4 are taken only up to the first index where
                        ' either row holds DBNull, and the rest are zero. For example, if the
                        ' plain row's Measure3 is null, only companion Measure2 is passed, even if
                        ' the percentage row has Measure3 and Measure4.
                        If IsDBNull(pGraphicRow.Item("Measure2")) OrElse IsDBNull(pGraphicRow2.Item("Measure2")) Then
                            pMeasure2L = 0
                            pMeasure3L = 0
                            pMeasure4L = 0
                        ElseIf IsDBNull(pGraphicRow.Item("Measure3")) OrElse IsDBNull(pGraphicRow2.Item("Measure3")) Then
                            pMeasure2L = pGraphicRow2.Item("Measure2") / 1.92
                            pMeasure3L = 0
                            pMeasure4L = 0
                        ElseIf IsDBNull(pGraphicRow.Item("Measure4")) OrElse IsDBNull(pGraphicRow2.Item("Measure4")) Then
                            pMeasure2L = pGraphicRow2.Item("Measure2") / 1.92
                            pMeasure3L = pGraphicRow2.Item("Measure3") / 1.92
                            pMeasure4L = 0
                        Else
                            pMeasure2L = pGraphicRow2.Item("Measure2") / 1.92
                            pMeasure3L = pGraphicRow2.Item("Measure3") / 1.92
                            pMeasure4L = pGraphicRow2.Item("Measure4") / 1.92
                        End If
                    Else
                        pMeasure1L = 0
                        pMeasure2L = 0
                        pMeasure3L = 0
                        pMeasure4L = 0
                        pMeasure5L = 0
                    End If

                    ' color1 packs red in the low byte, green in the second byte and blue in the
                    ' third. pColorB serves first as the mask and then as the blue result. For
                    ' example, &HFF8040 gives R 64, G 128, B 255. Each masked value is an exact
                    ' multiple of its divisor, so the division assigned to Integer loses nothing.
                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color1") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color1") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color1") And pColorB) / &H10000

                    ' A null legend text becomes an empty string, so the string variable always
                    ' holds a value.
                    If IsDBNull(pGraphicRow.Item("Text1")) Then
                        pLeText1 = ""
                    Else
                        pLeText1 = pGraphicRow.Item("Text1")
                    End If

                    pColor1 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    ' color2 to color4 are unpacked in the same way as color1. These columns are
                    ' masked without a DBNull check, so they must hold numbers even when their
                    ' band is unused.
                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color2") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color2") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color2") And pColorB) / &H10000

                    If IsDBNull(pGraphicRow.Item("Text2")) Then
                        pLeText2 = ""
                    Else
                        pLeText2 = pGraphicRow.Item("Text2")
                    End If

                    pColor2 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color3") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color3") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color3") And pColorB) / &H10000

                    If IsDBNull(pGraphicRow.Item("Text3")) Then
                        pLeText3 = ""
                    Else
                        pLeText3 = pGraphicRow.Item("Text3")
                    End If

                    pColor3 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color4") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color4") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color4") And pColorB) / &H10000

                    If IsDBNull(pGraphicRow.Item("Text4")) Then
                        pLeText4 = ""
                    Else
                        pLeText4 = pGraphicRow.Item("Text4")
                    End If

                    pColor4 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    ' The number of bands passed follows the first null among Measure2, Measure3
                    ' and Measure4 of the plain row. For example, a null Measure4 passes scaled
                    ' Measure2 and Measure3 and texts 1 to 3, and leaves the fourth text empty.
                    ' All four colours are passed in every case, and text 1 is passed even when
                    ' Measure2 is null.
                    If IsDBNull(pGraphicRow.Item("Measure2")) Then
                        daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", pDisplayMode, _
                                                        pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, _
                                                        0, 0, 0, pMeasure5C, _
                                                        pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, _
                                                        pLeText1, "", "", "", pColor1, _
                                                        pColor2, pColor3, pColor4, pTemperature, False)
                    ElseIf IsDBNull(pGraphicRow.Item("Measure3")) Then
                        daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", pDisplayMode, _
                                                        pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, _
                                                        pGraphicRow.Item("Measure2") / 1.92, 0, 0, pMeasure5C, _
                                                        pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, _
                                                        pLeText1, pLeText2, "", "", pColor1, _
                                                        pColor2, pColor3, pColor4, pTemperature, False)
                    ElseIf IsDBNull(pGraphicRow.Item("Measure4")) Then
                        daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", pDisplayMode, _
                                                        pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, _
                                                        pGraphicRow.Item("Measure2") / 1.92, pGraphicRow.Item("Measure3") / 1.92, 0, pMeasure5C, _
                                                        pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, _
                                                        pLeText1, pLeText2, pLeText3, "", pColor1, _
                                                        pColor2, pColor3, pColor4, pTemperature, False)
                    Else
                        daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", pDisplayMode, _
                                                        pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, _
                                                        pGraphicRow.Item("Measure2") / 1.92, pGraphicRow.Item("Measure3") / 1.92, pGraphicRow.Item("Measure4") / 1.92, pMeasure5C, _
                                                        pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, _
                                                        pLeText1, pLeText2, pLeText3, pLeText4, pColor1, _
                                                        pColor2, pColor3, pColor4, pTemperature, False)
                    End If
                    prs_showDialog(daqPopUpSetGraphic)

                ' SAT values are passed unscaled. pGraphicRow2 is Nothing for this mode, so all
                ' companion measures are still at their initial zero.
                Case "SAT"
                    pBag = pGraphicRow.Item("Measure1")
                    pMeasure5C = pGraphicRow.Item("Measure5")

                    daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", "SAT", _
                                                    pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, 0, 0, 0, pMeasure5C, _
                                                    pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, "", "", "", "", Drawing.Color.White, Drawing.Color.White, Drawing.Color.White, Drawing.Color.White, pTemperature, False)
                    prs_showDialog(daqPopUpSetGraphic)

                ' DIF passes raw Measure1, Measure2 and Measure5 with two legend texts and
                ' colours. The other two colours are white, and Measure2 is read without a DBNull
                ' check.
                Case "DIF"
                    pBag = pGraphicRow.Item("Measure1")
                    pMeasure5C = pGraphicRow.Item("Measure5")

                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color1") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color1") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color1") And pColorB) / &H10000

                    If IsDBNull(pGraphicRow.Item("Text1")) Then
                        pLeText1 = ""
                    Else
                        pLeText1 = pGraphicRow.Item("Text1")
                    End If

                    pColor1 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    pColorB = &HFF
                    pColorR = (pGraphicRow.Item("color2") And pColorB)
                    pColorB = &HFF00
                    pColorG = (pGraphicRow.Item("color2") And pColorB) / &H100
                    pColorB = &HFF0000
                    pColorB = (pGraphicRow.Item("color2") And pColorB) / &H10000

                    If IsDBNull(pGraphicRow.Item("Text2")) Then
                        pLeText2 = ""
                    Else
                        pLeText2 = pGraphicRow.Item("Text2")
                    End If

                    pColor2 = Drawing.Color.FromArgb(pAlphaL, pColorR, pColorG, pColorB)

                    daqPopUpSetGraphic.SetParameter(pSampleTypeName, pFlagSimplified, "", "", "", "", "DIF", _
                                                    pGraphicRow.Item("StartX"), pGraphicRow.Item("EndX"), pBag, pGraphicRow.Item("Measure2"), 0, 0, pMeasure5C, _
                                                    pMeasure1L, pMeasure2L, pMeasure3L, pMeasure4L, pMeasure5L, pLeText1, pLeText2, "", "", pColor1, pColor2, Drawing.Color.White, Drawing.Color.White, pTemperature, False)
                    prs_showDialog(daqPopUpSetGraphic)

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Only data rows in column 0 react; header and filter rows have a negative RowIndex.
    ''' </summary>
    Private Sub rgvAnalysis_CellClick(sender As System.Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles rgvAnalysis.CellClick

        If e.RowIndex < 0 OrElse e.ColumnIndex <> 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        'graphic column
        If CBool(e.Value) Then
            ' The new value is the opposite of e.Value as supplied by the event, not of a fresh
            ' read of the cell. The redraw that follows uses the updated flags.
            e.Row.Cells("graphic").Value = False
        Else
            e.Row.Cells("graphic").Value = True
        End If

        prs_graphicRefresh()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' A double-click on any cell of a data row opens the analysis view. Which analysis it shows is
    ''' left to prs_viewAnalysis.
    ''' </summary>
    Private Sub rgvAnalysis_CellDoubleClick(sender As System.Object, e As Telerik.WinControls.UI.GridViewCellEventArgs) Handles rgvAnalysis.CellDoubleClick

        If e.RowIndex < 0 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        prs_viewAnalysis()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Bold and regular fonts derived from a base font, kept so that formatting each row does not
    ''' create new Font objects. pr_satBaseFont records which base font they were made from.
    ''' </summary>
    Private pr_satBaseFont As Drawing.Font
    Private pr_satBoldFont As Drawing.Font
    Private pr_satRegularFont As Drawing.Font

    ''' <summary>
    ''' Rebuilds both cached fonts only when the base font is first seen or differs by Equals. For
    ''' example, a row using the same font as the previous row gets the cached bold instance back.
    ''' Any style other than Bold returns the regular font.
    ''' </summary>
    Private Function prf_satFont(pBase As Drawing.Font, pStyle As FontStyle) As Drawing.Font
        If pr_satBaseFont Is Nothing OrElse Not pBase.Equals(pr_satBaseFont) Then
            pr_satBaseFont = pBase
            pr_satBoldFont = New Drawing.Font(pBase, FontStyle.Bold)
            pr_satRegularFont = New Drawing.Font(pBase, FontStyle.Regular)
        End If
        If pStyle = FontStyle.Bold Then Return pr_satBoldFont
        Return pr_satRegularFont
    End Function

    ''' <summary>
    ''' Styles only the SaturationTemperature cell of the row's data. The Select reads pTestRes
    ''' after the GetSaturationStability call, not its return value pRes1, so the colour depends on
    ''' that last argument.
    ''' </summary>
    Private Sub rgvAnalysis_RowFormatting(sender As System.Object, e As Telerik.WinControls.UI.RowFormattingEventArgs) Handles rgvAnalysis.RowFormatting

        Dim pTestRes As String = ""
        Dim pRes1 As String
        Dim pRes2 As String

        If Not e.RowElement.Data Is Nothing Then
            'SATURATION STABILITY
            If Not IsDBNull(e.RowElement.Data.Cells("SaturationTemperature").Value) AndAlso _
                Not IsDBNull(e.RowElement.Data.Cells("SaturationTemperatureIPT").Value) Then
                ' The DBNull and IsNumeric checks come first so the late-bound > 0 comparison
                ' never sees a null or text value. A missing, non-numeric or non-positive Ipt
                ' leaves pTestRes empty, which leads to the plain black style.
                If Not IsDBNull(e.RowElement.Data.Cells("Ipt").Value) AndAlso IsNumeric(e.RowElement.Data.Cells("Ipt").Value) AndAlso e.RowElement.Data.Cells("Ipt").Value > 0 Then
                    pRes1 = pr_dbFunctions.GetSaturationStability(e.RowElement.Data.Cells("SaturationTemperature").Value, e.RowElement.Data.Cells("Ipt").Value, pTestRes)
                Else
                    pTestRes = ""
                End If
                pRes2 = pTestRes

                ' Three results are recognised: STABILE is dark green, RISCHIO dark orange and
                ' INSTABILE red, all bold. Any other text resets the cell to black regular, so a
                ' cell styled earlier keeps no stale colour once its values change.
                Select Case pRes2
                    Case "STABILE"
                        ' A bold font is applied only when the row element already has a font to
                        ' base it on. Otherwise only the colour changes.
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Drawing.Color.DarkGreen
                    Case "RISCHIO"
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Drawing.Color.DarkOrange
                    Case "INSTABILE"
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Bold)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Drawing.Color.Red
                    Case Else
                        If Not e.RowElement.Font Is Nothing Then
                            e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Regular)
                        End If
                        e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Drawing.Color.Black
                End Select

            Else
                ' If either saturation column is null, the cell gets the same plain black style as
                ' an unrecognised result.
                If Not e.RowElement.Font Is Nothing Then
                    e.RowElement.Data.Cells("SaturationTemperature").Style.Font = prf_satFont(e.RowElement.Font, FontStyle.Regular)
                End If
                e.RowElement.Data.Cells("SaturationTemperature").Style.ForeColor = Drawing.Color.Black
            End If

        End If

    End Sub

    ''' <summary>
    ''' Every change of selection in the project grid reloads the project view through
    ''' prs_viewProjects.
    ''' </summary>
    Private Sub rgvProjects_SelectionChanged(sender As System.Object, e As System.EventArgs) Handles rgvProjects.SelectionChanged

        Me.Cursor = Cursors.WaitCursor

        prs_viewProjects()

        Me.Cursor = Cursors.Default

    End Sub

#Region " GRAPHIC EVENTS HANDLING "

    ''' <summary>
    ''' The id supplied by udgGrafico is passed on unchanged to prs_clearAnalysis.
    ''' </summary>
    Private Sub udgGrafico_OnAnalysisClear(pAnaId As Integer) Handles udgGrafico.OnAnalysisClear

        Me.Cursor = Cursors.WaitCursor

        prs_clearAnalysis(pAnaId)

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Every property this handler relies on is set before the dialog is shown, so values left on
    ''' daqAlertMessage by an earlier show do not carry into this warning. With YesNo False and an
    ''' empty Action, the dialog only informs.
    ''' </summary>
    Private Sub udgGrafico_OnTypeWarning() Handles udgGrafico.OnTypeWarning

        daqAlertMessage.AlertEnabled = False
        daqAlertMessage.YesNo = False
        daqAlertMessage.Message = "WARNING! SAMPLE TYPE OR ANALYSIS TYPE ARE DIFFERENT."
        daqAlertMessage.Action = ""
        prs_showDialog(daqAlertMessage)

    End Sub

    ''' <summary>
    ''' Turning extrapolation off redraws the graphic the same way as a grid toggle, through
    ''' prs_graphicRefresh.
    ''' </summary>
    Private Sub udgGrafico_OnExtrapolationOff() Handles udgGrafico.OnExtrapolationOff

        Me.Cursor = Cursors.WaitCursor

        prs_graphicRefresh()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Turning extrapolation on uses the same full redraw as turning it off.
    ''' </summary>
    Private Sub udgGrafico_OnExtrapolationOn() Handles udgGrafico.OnExtrapolationOn

        Me.Cursor = Cursors.WaitCursor

        prs_graphicRefresh()

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Leaving percentage mode redraws the graphic. The next settings dialog then uses the plain
    ''' MCO or REL mode again.
    ''' </summary>
    Private Sub udgGrafico_OnPercOff() Handles udgGrafico.OnPercOff

        Me.Cursor = Cursors.WaitCursor

        prs_graphicRefresh()

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
