' GraphicRefresh rebuilds the chart's axis scales, unit labels and shaded Y bands from one
' configuration row, chosen by sample type, display mode and analysis type. It picks the display
' mode, builds a three-part key and looks the row up in pr_sampleTypesParametersDT. It then sets
' the X and Y ranges from that row, or from the user's limits when the scale checkboxes are
' ticked. For REL/REP and DIF it adds coloured bands between the row's thresholds. It stores the
' final Y range back into pr_minY/pr_maxY and repaints, so those fields carry state from one call
' to the next.
Imports Telerik.WinControls.RadChartElements
Imports Telerik.WinControls.UI

Partial Public Class ucDAQGrafico
    Inherits System.Windows.Forms.UserControl

#Region "Propiedades privadas"
#End Region

#Region "Metodos Privados"

#End Region

#Region "Metodos basicos"

    ''' <summary>
    ''' Zones are cleared before the two table checks, so an early exit leaves the chart with no
    ''' bands and skips the final UpdateGraphic and Refresh calls.
    ''' </summary>
    Public Sub GraphicRefresh()
        Dim measure1Y As Decimal
        Dim measure5Y As Decimal
        Dim displayMode As String
        Dim _alfa As Integer
        Dim _R As Integer
        Dim _G As Integer
        Dim _B As Integer
        Dim _string As String
        Dim _INT As Integer
        Dim _Key() As Object
        Dim sampleTypeParameter As DataRow
        Dim labelXAxis As String
        Dim labelYAxis As String
        Dim measure1X As Decimal
        Dim measure5X As Decimal
        ' In percentage mode, MCO becomes MCP and REL becomes REP; SAT and DIF keep their codes.
        ' For example, REL with PercentageMode on is handled as REP, which only changes the Y unit
        ' to "%".
        displayMode = prf_displayMode()
        If PercentageMode Then
            Select Case displayMode
                Case "MCO"
                    displayMode = "MCP"
                Case "REL"
                    displayMode = "REP"
            End Select
        End If
        ' A single alpha of 90 out of 255 is used for every band colour, so the bands are
        ' translucent over the plotted data.
        _alfa = 90
        ' Three slots (indices 0 to 2) match the three key values Rows.Find matches against the
        ' table's primary key columns, in order.
        ReDim _Key(2)
        _Key(0) = pr_typId
        _Key(1) = displayMode
        ' An explicit analysis type wins; otherwise the four MCO/REL variants fall back to "MCO"
        ' and every other mode to "SAT".
        If pr_analysisTypeDisplay > "" Then
            _Key(2) = pr_analysisTypeDisplay
        Else
            Select Case displayMode
                Case "MCO", "REL", "MCP", "REP"
                    _Key(2) = "MCO"
                Case Else
                    _Key(2) = "SAT"
            End Select
        End If

        ugGraphic.ClearZones()

        If pr_sampleTypesDT Is Nothing Then Exit Sub
        If pr_sampleTypesParametersDT Is Nothing Then Exit Sub

        ' Find returns Nothing when no row matches; the scale section is then skipped, but the
        ' chart is still updated and repainted with its previous scales.
        sampleTypeParameter = pr_sampleTypesParametersDT.Rows.Find(_Key)

        If Not sampleTypeParameter Is Nothing Then

            labelXAxis = ""
            labelYAxis = ""

            ' Only these four modes change the scales; any other value leaves both Y locals at
            ' their default 0, and that 0 is then written to pr_minY and pr_maxY.
            Select Case displayMode
                Case "MCO", "MCP"
                    measure1Y = CDec(sampleTypeParameter("Measure1"))
                    measure5Y = CDec(sampleTypeParameter("Measure5"))
                    ' The row's own ranges are kept in the pr_manual fields before any user
                    ' override, so the configured scale stays available after the checkboxes
                    ' change the displayed one.
                    pr_manualStartX = CDec(sampleTypeParameter("StartX"))
                    pr_manualEndX = CDec(sampleTypeParameter("EndX"))
                    pr_textX = "Sec"
                    pr_manualStartY = measure1Y
                    pr_manualEndY = measure5Y

                    ' The user X range is used only when it is ticked and non-empty. The step is
                    ' span divided by pr_numStepsX, e.g. 0 to 120 with 6 steps gives a tick every
                    ' 20.
                    If rcbScaleX.Checked AndAlso pr_minX < pr_maxX Then
                        ugGraphic.ChangeXScale(pr_minX, pr_maxX, (pr_maxX - pr_minX) / pr_numStepsX, "Sec")
                        measure1X = pr_minX
                        measure5X = pr_maxX
                        labelXAxis = "Sec"
                    Else
                        measure1X = CDec(sampleTypeParameter("StartX"))
                        measure5X = CDec(sampleTypeParameter("EndX"))
                        ' A zero or reversed range is widened to one unit so the span and step
                        ' stay positive; StartX 30 and EndX 30 become 30 to 31.
                        If measure1X >= measure5X Then
                            measure5X = measure1X + 1
                        End If
                        ugGraphic.ChangeXScale(measure1X, measure5X, (measure5X - measure1X) / pr_numStepsX, "Sec")
                        labelXAxis = "Sec"
                    End If


                    ' Se realiza la misma actividad que en el eje de las X
                    If rcbScaleY.Checked AndAlso pr_minY < pr_maxY Then
                        ' For MCO/MCP, a valid user Y range replaces both configured bounds,
                        ' unlike REL/REP below.
                        measure1Y = pr_minY
                        measure5Y = pr_maxY
                    End If

                    ' The same one-unit widening as for X; it applies after the override, so it
                    ' also catches equal configured bounds.
                    If measure1Y >= measure5Y Then
                        measure5Y = measure1Y + 1
                    End If

                    ' Only the unit text differs between the percentage and absolute modes; the
                    ' numeric range comes from the same row columns.
                    If displayMode = "MCP" Then
                        ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "%")
                        labelYAxis = "%"
                    Else
                        ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "µS")
                        labelYAxis = "µS"
                    End If

                    ' pr_textY keeps the unit that was applied, so other code can read the current
                    ' Y label.
                    pr_textY = labelYAxis

                Case "REL", "REP"
                    measure1Y = CDec(sampleTypeParameter("Measure1"))
                    measure5Y = CDec(sampleTypeParameter("Measure5"))
                    'Actualiza la variable pr.mantener el valor de la escala original
                    pr_manualStartY = measure1Y
                    pr_manualEndY = measure5Y
                    pr_manualStartX = CDec(sampleTypeParameter("StartX"))
                    pr_manualEndX = CDec(sampleTypeParameter("EndX"))
                    pr_textX = "Sec"

                    If rcbScaleX.Checked AndAlso pr_minX < pr_maxX Then
                        ugGraphic.ChangeXScale(pr_minX, pr_maxX, (pr_maxX - pr_minX) / pr_numStepsX, "Sec")
                        measure1X = pr_minX
                        measure5X = pr_maxX
                        labelXAxis = "Sec"
                    Else
                        measure1X = CDec(sampleTypeParameter("StartX"))
                        measure5X = CDec(sampleTypeParameter("EndX"))
                        If measure1X >= measure5X Then
                            measure5X = measure1X + 1
                        End If
                        ugGraphic.ChangeXScale(measure1X, measure5X, (measure5X - measure1X) / pr_numStepsX, "Sec")
                        labelXAxis = "Sec"
                    End If

                    ' In REL/REP the user can only raise the upper bound; the lower bound stays at
                    ' Measure1 and pr_minY is ignored. Measure5 50 with pr_maxY 80 gives an upper
                    ' bound of 80.
                    If rcbScaleY.Checked AndAlso measure5Y < pr_maxY Then
                        measure5Y = pr_maxY
                    End If

                    If measure1Y >= measure5Y Then
                        measure5Y = measure1Y + 1
                    End If

                    If displayMode = "REP" Then
                        ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "%")
                        labelYAxis = "%"
                    Else
                        ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "µS")
                        labelYAxis = "µS"
                    End If

                    pr_textY = labelYAxis

                    'Add zones
                    _INT = 255
                    ' color1 is a packed integer: the low byte is red, the next byte green, the
                    ' third blue. For 65535, R is 255, G is 65280/256 = 255 and B is 0. The masked
                    ' values are exact multiples, so the divisions lose nothing.
                    _R = (sampleTypeParameter("color1") And _INT)
                    _INT = 65280
                    _G = ((sampleTypeParameter("color1") And _INT) / 256)
                    _INT = 16711680
                    _B = ((sampleTypeParameter("color1") And _INT) / 65536)

                    ' A null caption becomes an empty band label instead of failing the string
                    ' conversion.
                    If IsDBNull(sampleTypeParameter("Text1")) Then
                        _string = ""
                    Else
                        _string = CType(sampleTypeParameter("Text1"), String)
                    End If

                    ' measure2 to measure4 are optional inner thresholds, and the first null one
                    ' closes the chain with a band up to measure5Y. For example, measure2 = 10
                    ' with measure3 null gives two bands: measure1Y to 10 in color1 and 10 to
                    ' measure5Y in color2. The outer edges follow the possibly overridden Y range,
                    ' while inner edges come straight from the row.
                    If IsDBNull(sampleTypeParameter("measure2")) Then
                        ugGraphic.AddYZone(measure1Y, measure5Y, Color.FromArgb(_alfa, _R, _G, _B), _string, False)
                    Else
                        ugGraphic.AddYZone(measure1Y, CType(sampleTypeParameter("measure2"), Decimal), Color.FromArgb(_alfa, _R, _G, _B), _string, False)

                        _INT = 255
                        _R = (sampleTypeParameter("color2") And _INT)
                        _INT = 65280
                        _G = ((sampleTypeParameter("color2") And _INT) / 256)
                        _INT = 16711680
                        _B = ((sampleTypeParameter("color2") And _INT) / 65536)

                        If IsDBNull(sampleTypeParameter("Text2")) Then
                            _string = ""
                        Else
                            _string = CType(sampleTypeParameter("Text2"), String)
                        End If

                        ' Each nesting level reads the next colour and caption only after its
                        ' lower threshold is known to exist, so at most four bands are drawn.
                        If IsDBNull(sampleTypeParameter("measure3")) Then
                            ugGraphic.AddYZone(CDec(sampleTypeParameter("measure2")), measure5Y, Color.FromArgb(_alfa, _R, _G, _B), _string, False)
                        Else
                            ugGraphic.AddYZone(CDec(sampleTypeParameter("measure2")), CDec(sampleTypeParameter("measure3")), Color.FromArgb(_alfa, _R, _G, _B), _string, False)

                            _INT = 255
                            _R = (sampleTypeParameter("color3") And _INT)
                            _INT = 65280
                            _G = ((sampleTypeParameter("color3") And _INT) / 256)
                            _INT = 16711680
                            _B = ((sampleTypeParameter("color3") And _INT) / 65536)

                            If IsDBNull(sampleTypeParameter("Text3")) Then
                                _string = ""
                            Else
                                _string = CType(sampleTypeParameter("Text3"), String)
                            End If

                            If IsDBNull(sampleTypeParameter("measure4")) Then
                                ugGraphic.AddYZone(CDec(sampleTypeParameter("measure3")), measure5Y, Color.FromArgb(_alfa, _R, _G, _B), _string, False)
                            Else
                                ugGraphic.AddYZone(CDec(sampleTypeParameter("measure3")), CDec(sampleTypeParameter("measure4")), Color.FromArgb(_alfa, _R, _G, _B), _string, False)

                                _INT = 255
                                _R = (sampleTypeParameter("color4") And _INT)
                                _INT = 65280
                                _G = ((sampleTypeParameter("color4") And _INT) / 256)
                                _INT = 16711680
                                _B = ((sampleTypeParameter("color4") And _INT) / 65536)

                                If IsDBNull(sampleTypeParameter("Text4")) Then
                                    _string = ""
                                Else
                                    _string = CType(sampleTypeParameter("Text4"), String)
                                End If

                                ' With all four thresholds present, the fourth band always runs to
                                ' the top of the Y range.
                                ugGraphic.AddYZone(CDec(sampleTypeParameter("measure4")), measure5Y, Color.FromArgb(_alfa, _R, _G, _B), _string, False)
                            End If
                        End If
                    End If


                ' SAT draws no bands.
                Case "SAT"
                    measure1Y = CDec(sampleTypeParameter("Measure1"))
                    measure5Y = CDec(sampleTypeParameter("Measure5"))
                    pr_manualStartY = measure1Y
                    pr_manualEndY = measure5Y
                    pr_manualStartX = CDec(sampleTypeParameter("StartX"))
                    pr_manualEndX = CDec(sampleTypeParameter("EndX"))
                    ' SAT and DIF plot against temperature, so their X unit is °C instead of
                    ' seconds.
                    pr_textX = "°C"

                    If rcbScaleX.Checked AndAlso pr_minX < pr_maxX Then
                        ugGraphic.ChangeXScale(pr_minX, pr_maxX, (pr_maxX - pr_minX) / pr_numStepsX, "°C")
                        measure1X = pr_minX
                        measure5X = pr_maxX
                        labelXAxis = "°C"
                    Else
                        measure1X = CDec(sampleTypeParameter("StartX"))
                        measure5X = CDec(sampleTypeParameter("EndX"))
                        If measure1X >= measure5X Then
                            measure5X = measure1X + 1
                        End If
                        ugGraphic.ChangeXScale(measure1X, measure5X, (measure5X - measure1X) / pr_numStepsX, "°C")
                        labelXAxis = "°C"
                    End If

                    ' SAT follows the MCO rule: a valid user Y range replaces both bounds.
                    If rcbScaleY.Checked AndAlso pr_minY < pr_maxY Then
                        measure1Y = pr_minY
                        measure5Y = pr_maxY
                    End If

                    If measure1Y >= measure5Y Then
                        measure5Y = measure1Y + 1
                    End If

                    ' SAT always uses µS, since percentage mode never remaps it.
                    ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "µS")
                    labelYAxis = "µS"
                    pr_textY = labelYAxis

                Case "DIF"
                    measure1Y = CDec(sampleTypeParameter("Measure1"))
                    measure5Y = CDec(sampleTypeParameter("Measure5"))
                    pr_manualStartY = measure1Y
                    pr_manualEndY = measure5Y
                    pr_manualStartX = CDec(sampleTypeParameter("StartX"))
                    pr_manualEndX = CDec(sampleTypeParameter("EndX"))
                    pr_textX = "°C"

                    If rcbScaleX.Checked AndAlso pr_minX < pr_maxX Then
                        ugGraphic.ChangeXScale(pr_minX, pr_maxX, (pr_maxX - pr_minX) / pr_numStepsX, "°C")
                        measure1X = pr_minX
                        measure5X = pr_maxX
                        labelXAxis = "°C"
                    Else
                        measure1X = CDec(sampleTypeParameter("StartX"))
                        measure5X = CDec(sampleTypeParameter("EndX"))
                        If measure1X >= measure5X Then
                            measure5X = measure1X + 1
                        End If
                        ugGraphic.ChangeXScale(measure1X, measure5X, (measure5X - measure1X) / pr_numStepsX, "°C")
                        labelXAxis = "°C"
                    End If

                    ' Se realiza la misma actividad que en el eje de las X
                    If rcbScaleY.Checked AndAlso pr_minY < measure1Y Then
                        measure1Y = pr_minY
                    End If
                    If rcbScaleY.Checked AndAlso measure5Y < pr_maxY Then
                        measure5Y = pr_maxY
                    End If

                    If measure1Y >= measure5Y Then
                        measure5Y = measure1Y + 1
                    End If

                    ugGraphic.ChangeYScale(measure1Y, measure5Y, (measure5Y - measure1Y) / pr_numStepsY, "µS")
                    labelYAxis = "µS"
                    pr_textY = labelYAxis

                    'Add zones
                    _INT = 255
                    _R = (sampleTypeParameter("color1") And _INT)
                    _INT = 65280
                    _G = ((sampleTypeParameter("color1") And _INT) / 256)
                    _INT = 16711680
                    _B = ((sampleTypeParameter("color1") And _INT) / 65536)

                    If IsDBNull(sampleTypeParameter("Text1")) Then
                        _string = ""
                    Else
                        _string = CType(sampleTypeParameter("Text1"), String)
                    End If

                    ' DIF always draws exactly two bands split at measure2, using color1/Text1
                    ' below and color2/Text2 above.
                    ugGraphic.AddYZone(measure1Y, CType(sampleTypeParameter("measure2"), Decimal), Color.FromArgb(_alfa, _R, _G, _B), _string, False)

                    _INT = 255
                    _R = (sampleTypeParameter("color2") And _INT)
                    _INT = 65280
                    _G = ((sampleTypeParameter("color2") And _INT) / 256)
                    _INT = 16711680
                    _B = ((sampleTypeParameter("color2") And _INT) / 65536)

                    If IsDBNull(sampleTypeParameter("Text2")) Then
                        _string = ""
                    Else
                        _string = CType(sampleTypeParameter("Text2"), String)
                    End If

                    ugGraphic.AddYZone(CDec(sampleTypeParameter("measure2")), measure5Y, Color.FromArgb(_alfa, _R, _G, _B), _string, False)
            End Select

            ' Writing the applied Y range back means that, while rcbScaleY is ticked, the next
            ' refresh treats these bounds as the user range.
            pr_minY = measure1Y
            pr_maxY = measure5Y
        End If

        ' This runs whether or not a row was found, so the chart redraws after ClearZones in every
        ' case past the table checks.
        ugGraphic.UpdateGraphic(True)

        Call Refresh()

    End Sub

#End Region

End Class
