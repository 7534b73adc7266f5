' Keeps a small set of sample analyses, each a table of measurement rows, and plots them on a
' supplied XY chart object in one of six display modes: MCO, MCP, REL, REP, SAT or DIF.
' AnalysisAdd first calls SetGraphic, which uses the analysis type to decide which chart kinds are
' allowed and to move the current mode off a kind that is no longer allowed, and then stores the
' analysis in the next slot of a set of parallel arrays. Whenever the mode, the sample type or the
' leading analysis type changes, prs_setGraphicParameters looks up axis ranges, units, title and
' coloured Y zones in the parameters table and sets pr_changed. SetDisplay then pushes those
' scales and zones to the chart, optionally replacing the ranges with the range of the data, and
' DisplayAllAnalysis draws every analysis as smoothed series. pr_changed and pr_sampleTypeConflict
' stay set until the caller acknowledges a redraw with GraphicRefreshed.
Imports DA.Controls.Graphics

''' <summary>
''' The per-analysis arrays are parallel: index i in each of them describes the same analysis, and
''' only the slots below pr_numAnalysis hold live data.
''' </summary>
Public Class daDAQGraphics
    ''' <summary>
    ''' Used as the ReDim upper bound, so every per-analysis array has 17 slots (0 to 16).
    ''' AnalysisAdd writes at index pr_numAnalysis with no check, so callers must clear before
    ''' adding an eighteenth analysis.
    ''' </summary>
    Const CO_MAX_ANALYSIS As Integer = 16
    '-----> Property per il controllo dei SERIES

    Public Property LegendPosition() As Integer
        Get
            ' No legend state is kept here; the value is read from and written to the chart
            ' object, so the constructor must have stored that object before this is used.
            Return pr_graphicFunctions.LegendPosition
        End Get
        Set(ByVal value As Integer)
            pr_graphicFunctions.LegendPosition = value
        End Set
    End Property

    'numero di analisi da visualizzare
    Protected pr_numAnalysis
    ''' <summary>
    ''' Sample code per analysis; DisplayAnalysis shortens it with AdjustText to name the series in
    ''' the legend.
    ''' </summary>
    Protected pr_sampleCode() As String
    ''' <summary>
    ''' Stored by AnalysisAdd and reset by AnalysisClear.
    ''' </summary>
    Protected pr_title() As String
    ''' <summary>
    ''' Sample type id per analysis, as given to AnalysisAdd.
    ''' </summary>
    Protected pr_sampleTypeId() As Integer
    ''' <summary>
    ''' Analysis type per analysis; the entry at index 0 is what prf_getAnalysisType returns, so the
    ''' first analysis decides which parameter row is used.
    ''' </summary>
    Protected pr_analysisType() As String
    ''' <summary>
    ''' Row tables read by prs_checkAutomatic and DisplayAnalysis through the columns MCMeasure,
    ''' InKHTMeasure, OutKHTMeasure, temperature, SampleTime and sequence.
    ''' </summary>
    Protected pr_analysisSamples() As DataTable
    ''' <summary>
    ''' Smoothing window size per analysis, held as text. AnalysisAdd stores the integer it
    ''' receives, AnalysisClear stores 1, and DisplayAllAnalysis converts it back when it passes it
    ''' to DisplayAnalysis.
    ''' </summary>
    Protected pr_analysisFilterPoints() As String


    ''' <summary>
    ''' Analysis type that the current parameters were looked up with. SetGraphic, GraphicType and
    ''' AnalysisAdd compare it with prf_getAnalysisType to decide whether a reload is due.
    ''' </summary>
    Protected pr_analysisTypeDisplay As String
    ''' <summary>
    ''' Only tested for Nothing in prs_setGraphicParameters; while it is Nothing, no parameters are
    ''' ever loaded.
    ''' </summary>
    Protected pr_sampleTypesDT As DataTable
    ''' <summary>
    ''' Must carry a three-column primary key (sample type id, display mode, analysis type) for the
    ''' Rows.Find in prs_setGraphicParameters, and the columns Measure1 to Measure5, StartX, EndX,
    ''' color1 to color4 and Text1 to Text4.
    ''' </summary>
    Protected pr_sampleTypesParametersDT As DataTable
    '-----> Property per il controllo della GRIGLIA

    'asse Y
    Protected pr_graphicFunctions As DA.Controls.Graphics.daBaseGraphicXY
    ''' <summary>
    ''' Y range, either loaded from Measure1 and Measure5 of the parameter row or replaced by the
    ''' data range in SetDisplay when AutomaticY is on.
    ''' </summary>
    Protected pr_minY As Decimal
    Protected pr_maxY As Decimal
    ''' <summary>
    ''' Spacing between Y grid lines, always derived as (max - min) / pr_numStepsY.
    ''' </summary>
    Protected pr_stepY As Decimal
    ''' <summary>
    ''' Number of Y grid intervals: 5 from the constructor, or whatever setNumSteps derives from the
    ''' control height.
    ''' </summary>
    Protected pr_numStepsY As Short
    ''' <summary>
    ''' Y unit label passed to ChangeYScale: "%" for MCP and REP, and "µS" for the other modes.
    ''' </summary>
    Protected pr_udmY As String

    'asse X
    Protected pr_minX As Decimal
    ''' <summary>
    ''' X range: seconds or sequence numbers for the time-based modes, and temperature for SAT and
    ''' DIF.
    ''' </summary>
    Protected pr_maxX As Decimal
    Protected pr_stepX As Decimal
    Protected pr_numStepsX As Short
    ''' <summary>
    ''' X unit label: "Sec" for the time-based modes and "°C" for SAT and DIF.
    ''' </summary>
    Protected pr_udmX As String

    'zone colorate nel grafico
    Protected pr_zonesCount As Short
    ''' <summary>
    ''' Zone arrays have six slots and are read from 0 to pr_zonesCount - 1; the most any mode fills
    ''' is four (REL and REP).
    ''' </summary>
    Protected pr_zoneMinY() As Decimal
    Protected pr_zoneMaxY() As Decimal
    Protected pr_zoneColor() As Color
    Protected pr_zoneText() As String
    ''' <summary>
    ''' Set whenever the display parameters are reloaded; it stays True until GraphicRefreshed.
    ''' </summary>
    Protected pr_changed As Boolean
    ''' <summary>
    ''' When this is set, SetGraphic leaves pr_displaySampleTypeId at the earlier sample type.
    ''' </summary>
    Protected pr_sampleTypeConflict As Boolean 'TRUE se è stata aggiunta una analisi con un sampleType diverso da quello già presente

    ''' <summary>
    ''' Strict thresholds on the control width: 1200 gives 10 intervals, 1000 or 500 give 5, and 300
    ''' gives 2.
    ''' </summary>
    Public Shared Function getNumStepsX(ByVal pWidth As Integer) As Short

        If pWidth > 1000 Then
            Return 10
        End If

        If pWidth > 300 Then
            Return 5
        End If

        Return 2

    End Function

    ''' <summary>
    ''' Strict thresholds on the control height: 300 gives 10 intervals, 250 or 150 give 5, and 100
    ''' gives 2.
    ''' </summary>
    Public Shared Function getNumStepsY(ByVal pHeight As Integer) As Short

        If pHeight > 250 Then
            Return 10
        End If

        If pHeight > 100 Then
            Return 5
        End If

        Return 2
    End Function

    ''' <summary>
    ''' The steps are divided into the spans when parameters load and again in SetDisplay. For an
    ''' axis that is not automatic and already has a positive step, a later call changes nothing
    ''' until the next parameter load.
    ''' </summary>
    Public Sub setNumSteps(ByVal pWidth As Integer, ByVal pHeight As Integer)
        pr_numStepsX = getNumStepsX(pWidth)
        pr_numStepsY = getNumStepsY(pHeight)

    End Sub



    ''' <summary>
    ''' Fits a legend label into about pMaxChars characters. With the defaults 10 and 20, a
    ''' 25-character text with a space at index 12 becomes 12 characters, a line break and the last
    ''' 12 characters. With no space from index 10 to 20 it becomes the first 20 characters plus
    ''' "...". pText must not be Nothing.
    ''' </summary>
    Public Shared Function AdjustText(ByVal pText As String, Optional ByVal pMinChars As Short = 10, Optional ByVal pMaxChars As Short = 20) As String
        Dim pos As Short
        If pText.Length > pMaxChars Then
            ' The break point is the first space at or after pMinChars, so the first line is never
            ' shorter than pMinChars.
            pos = pText.IndexOf(" ", pMinChars)
            Dim rv As String
            ' A space past pMaxChars, or none at all (IndexOf gives -1), leaves no usable break,
            ' so the text is cut at pMaxChars.
            If pos > pMaxChars OrElse pos < pMinChars Then
                rv = pText.Substring(0, pMaxChars) & "..."
            Else
                ' A text longer than twice pMaxChars gets a second line capped at pMaxChars
                ' characters plus "...". For a 50-character text with a space at 15, that is
                ' characters 0 to 14, a break, and characters 16 to 35 followed by "...".
                If pText.Length > pMaxChars * 2 Then
                    rv = pText.Substring(0, pos) & ChrW(13) & ChrW(10)
                    rv = rv & pText.Substring(pos + 1, pMaxChars) & "..."
                Else
                    ' A text up to twice pMaxChars keeps everything after the space on the second
                    ' line.
                    rv = pText.Substring(0, pos) & ChrW(13) & ChrW(10)
                    rv = rv & pText.Substring(pos + 1)
                End If
            End If
            Return rv
        End If

        Return pText

    End Function

    ''' <summary>
    ''' When True, SetDisplay replaces the loaded X range with the range that prs_checkAutomatic
    ''' finds in the analyses.
    ''' </summary>
    Public Property AutomaticX() As Boolean
        Get
            Return pr_automaticX
        End Get
        Set(ByVal value As Boolean)
            pr_automaticX = value
        End Set
    End Property

    ''' <summary>
    ''' When True, SetDisplay replaces the loaded Y range with the data range for the current mode.
    ''' </summary>
    Public Property AutomaticY() As Boolean
        Get
            Return pr_automaticY
        End Get
        Set(ByVal value As Boolean)
            pr_automaticY = value
        End Set
    End Property

    ''' <summary>
    ''' Lookup table for prs_setGraphicParameters. Setting it does not reload parameters by itself;
    ''' the next change of mode, sample type or analysis type does.
    ''' </summary>
    Public Property SampleTypeParametersDT() As DataTable
        Get
            Return Me.pr_sampleTypesParametersDT
        End Get
        Set(ByVal value As DataTable)
            Me.pr_sampleTypesParametersDT = value
        End Set
    End Property

    Public Property SampleTypeDT() As DataTable
        Get
            Return Me.pr_sampleTypesDT
        End Get
        Set(ByVal value As DataTable)
            Me.pr_sampleTypesDT = value
        End Set
    End Property

    ''' <summary>
    ''' Given the type of an analysis about to be added, sets which of the four chart kinds are
    ''' enabled and moves the mode off one that has just been disabled. With no mode chosen yet it
    ''' picks a default. It then settles the sample type and reloads parameters if anything relevant
    ''' changed.
    ''' </summary>
    Public Sub SetGraphic(ByVal pAnalysisType As String, ByVal pSampleTypeId As Integer)
        Dim doUpdate As Boolean = False
        Select Case pAnalysisType
            ' These types allow only the minicontact and relative kinds. A current SAT or DIF mode
            ' moves to REP or REL depending on percent mode.
            Case "MCO", "FST", "IST"
                'abbiamo uno standard o delle formule termiche... sono possibili il grafico "minicontact" e
                'il grafico "relative" senza percentuale
                If Me.pr_displayMode = "SAT" Or Me.pr_displayMode = "DIF" Then
                    doUpdate = True
                    'toggle del grafico se in precedenza era stata visualizzata saturation
                    If pr_percMode Then
                        pr_displayMode = "REP"
                    Else
                        pr_displayMode = "REL"
                    End If
                End If

                pr_minicontactGraphicEnabled = True
                pr_relativeGraphicEnabled = True
                pr_saturationGraphicEnabled = False
                pr_differentialGraphicEnabled = False
                ' A new instance starts with pr_displayMode Nothing, which compares equal to "",
                ' so the first analysis picks its default mode here.
                If pr_displayMode = "" Then
                    If pr_percMode Then
                        pr_displayMode = "REP"
                    Else
                        pr_displayMode = "REL"
                    End If
                End If
            ' For MCC, SAT or DIF always falls back to REL, and the default is REL, even in
            ' percent mode; PercentageMode likewise refuses MCP and REP while MCC is loaded.
            Case "MCC"
                'abbiamo un calcio, è possibile solo il grafico "relativo" a 4 fasce
                If pr_displayMode = "SAT" Or Me.pr_displayMode = "DIF" Then
                    doUpdate = True
                    pr_displayMode = "REL"
                End If

                pr_minicontactGraphicEnabled = True
                pr_relativeGraphicEnabled = True
                pr_saturationGraphicEnabled = False
                pr_differentialGraphicEnabled = False
                If pr_displayMode = "" Then
                    pr_displayMode = "REL"
                End If

            ' With no analyses loaded, every kind is enabled. Otherwise, if the current mode is
            ' MCO, REL, MCP, REP or DIF, the earlier analyses are kept and only saturation is
            ' disabled; the differential flag keeps its earlier value.
            Case "SAT"
                'abbiamo uno saturation club, sono possibili tutti i grafici

                pr_minicontactGraphicEnabled = True
                pr_relativeGraphicEnabled = True
                'il caso di sopra viene gestito diversamente se si tratta dell'analisi principale (eUI_FORMMODE=0) o se si tratta
                'di una media ponderata
                If Me.pr_numAnalysis = 0 Then
                    pr_saturationGraphicEnabled = True
                    pr_differentialGraphicEnabled = True
                Else
                    If pr_displayMode = "MCO" Or pr_displayMode = "REL" Or _
                       pr_displayMode = "MCP" Or pr_displayMode = "REP" Or pr_displayMode = "DIF" Then
                        'i dati associati ad altri sample type vengono visualizzati solo nel grafico Relative (percentuale o meno)
                        pr_saturationGraphicEnabled = False

                    Else
                        ' Here the mode is SAT or not chosen yet, so all earlier analyses are
                        ' dropped. After AnalysisAdd stores the new one it is the only analysis,
                        ' at index 0.
                        doUpdate = True
                        AnalysisClear()
                    End If
                End If
                ' A saturation analysis defaults to the SAT chart.
                If pr_displayMode = "" Then
                    pr_displayMode = "SAT"
                End If
            ' Slurry types are handled like the MCO group: minicontact and relative only, with SAT
            ' or DIF falling back to REP or REL.
            Case "MCL", "DIT"
                'abbiamo degli slurry, i grafici possibili sono "minicontact" e "relative con o senza percentuale"
                pr_minicontactGraphicEnabled = True
                pr_relativeGraphicEnabled = True
                If Me.pr_displayMode = "SAT" Or Me.pr_displayMode = "DIF" Then
                    doUpdate = True
                    If pr_percMode Then
                        pr_displayMode = "REP"
                    Else
                        pr_displayMode = "REL"
                    End If
                End If

                pr_saturationGraphicEnabled = False
                pr_differentialGraphicEnabled = False
                If pr_displayMode = "" Then
                    If pr_percMode Then
                        pr_displayMode = "REP"
                    Else
                        pr_displayMode = "REL"
                    End If

                End If
        End Select
        ' The first analysis (including one added right after the SAT branch cleared the list)
        ' adopts its sample type for the display. A later analysis with another sample type only
        ' raises the conflict flag, and the parameters stay keyed on the earlier type.
        If pSampleTypeId <> pr_displaySampleTypeId Then
            If Me.pr_numAnalysis = 0 Then
                pr_displaySampleTypeId = pSampleTypeId
                doUpdate = True
            Else
                pr_sampleTypeConflict = True
            End If
        End If
        ' During AnalysisAdd the new analysis is not stored yet, so for a first analysis
        ' prf_getAnalysisType still gives the mode-based default here, not pAnalysisType.
        If doUpdate Or prf_getAnalysisType() <> pr_analysisTypeDisplay Then
            pr_changed = True
            prs_setGraphicParameters()
        End If
    End Sub

    ''' <summary>
    ''' Lets the caller poll whether the scales, zones or title changed since its last
    ''' GraphicRefreshed call.
    ''' </summary>
    Public ReadOnly Property GraphicDisplayChanged() As Boolean
        Get
            'rende la reference al grafico della visualizzazione, in modo da verificare eventuali cambiamenti rispetto all'ultima.
            Return Me.pr_changed

        End Get
    End Property

    ''' <summary>
    ''' True after an analysis with a sample type different from the displayed one was added;
    ''' GraphicRefreshed clears it.
    ''' </summary>
    Public Property SampleTypeConflict() As Boolean
        Get
            Return pr_sampleTypeConflict
        End Get
        Set(ByVal value As Boolean)
            pr_sampleTypeConflict = value
        End Set
    End Property


    ''' <summary>
    ''' To be called once the caller has redrawn, so that the next mode or parameter change is
    ''' reported again through both flags.
    ''' </summary>
    Public Sub GraphicRefreshed()
        Me.pr_changed = False
        Me.pr_sampleTypeConflict = False
    End Sub


    ''' <summary>
    ''' Percent mode selects MCP instead of MCO and REP instead of REL, unless the leading analysis
    ''' type is MCC.
    ''' </summary>
    Protected pr_percMode As Boolean
    Protected pr_automaticX As Boolean
    Protected pr_automaticY As Boolean

    ''' <summary>
    ''' Setting switches between the plain and percent variant of the current mode and reloads
    ''' parameters. In SAT, DIF or with no mode, only the flag is stored, and GraphicType or
    ''' SetGraphic applies it later.
    ''' </summary>
    Public Property PercentageMode() As Boolean
        Get
            Return Me.pr_percMode
        End Get
        Set(ByVal value As Boolean)
            ' Only an actual change of the flag does anything, so re-setting the same value never
            ' forces a reload.
            If Me.pr_percMode <> value Then
                'cambia lo "state" della modalità percentuale
                pr_percMode = value
                Select Case pr_displayMode
                    Case "MCO"
                        'è stato selezionato il grafico simile al "minicontact" senza percentuale...
                        If value Then
                            'cambio solo se AL MOMENTO non stiamo visualizzando il calcio (non sarebbe possibile visualizzare la
                            'percentuale)
                            If pr_analysisTypeDisplay <> "MCC" Then
                                pr_displayMode = "MCP"
                                pr_changed = True
                                prs_setGraphicParameters()
                            End If
                        End If
                    Case "REL"
                        'è stato selezionato il grafico "relativo" senza percentuale...
                        If value Then
                            'cambio solo se AL MOMENTO non stiamo visualizzando il calcio (non sarebbe possibile visualizzare la
                            'percentuale)
                            If pr_analysisTypeDisplay <> "MCC" Then
                                pr_displayMode = "REP"
                                pr_changed = True
                                prs_setGraphicParameters()
                            End If
                        End If
                    Case "MCP"
                        ' Leaving percent mode, or finding MCC loaded, returns to MCO and forces
                        ' the flag back to False, so MCC never keeps a percent flag together with
                        ' a percent mode.
                        If value = False Or pr_analysisTypeDisplay = "MCC" Then
                            pr_percMode = False
                            pr_displayMode = "MCO"
                            pr_changed = True
                            prs_setGraphicParameters()
                        End If
                    Case "REP"
                        ' Same rule for the relative pair: REP drops back to REL and the flag is
                        ' forced to False.
                        If value = False Or pr_analysisTypeDisplay = "MCC" Then
                            pr_percMode = False
                            pr_displayMode = "REL"
                            pr_changed = True
                            prs_setGraphicParameters()
                        End If
                End Select

            End If
        End Set
    End Property

    ''' <summary>
    ''' Get folds MCP into MCO and REP into REL, so callers see four kinds. Set maps a kind to its
    ''' percent variant when needed and switches only if that kind is enabled and either the mode or
    ''' the leading analysis type differs. Other values are ignored.
    ''' </summary>
    Public Property GraphicType() As String
        Get
            Select Case pr_displayMode
                Case "MCP"
                    Return "MCO"
                Case "REP"
                    Return "REL"
                Case Else
                    Return pr_displayMode
            End Select
        End Get
        Set(ByVal value As String)

            Dim chartname As String
            Select Case value
                Case "MCO"
                    ' With percent mode on, a first analysis of type MCO gives MCP, while a first
                    ' analysis of type MCC gives plain MCO.
                    If pr_percMode AndAlso prf_getAnalysisType() <> "MCC" Then
                        chartname = "MCP"
                    Else
                        chartname = "MCO"
                    End If

                    ' Re-selecting the current kind still reloads when the leading analysis type
                    ' has changed since the last load, for example after AnalysisClear.
                    If pr_minicontactGraphicEnabled And
                      (pr_displayMode <> chartname _
                      Or prf_getAnalysisType() <> pr_analysisTypeDisplay) Then
                        pr_displayMode = chartname
                        pr_changed = True
                        Me.prs_setGraphicParameters()
                    End If
                Case "REL"
                    If pr_percMode AndAlso prf_getAnalysisType() <> "MCC" Then
                        chartname = "REP"
                    Else
                        chartname = "REL"
                    End If

                    If pr_relativeGraphicEnabled And
                      (pr_displayMode <> chartname _
                      Or prf_getAnalysisType() <> pr_analysisTypeDisplay) Then
                        pr_displayMode = chartname
                        pr_changed = True
                        Me.prs_setGraphicParameters()
                    End If

                Case "SAT"
                    If pr_saturationGraphicEnabled And
                      (pr_displayMode <> "SAT" _
                      Or prf_getAnalysisType() <> pr_analysisTypeDisplay) Then
                        pr_displayMode = "SAT"
                        pr_changed = True
                        Me.prs_setGraphicParameters()
                    End If

                Case "DIF"
                    If pr_differentialGraphicEnabled And
                      (pr_displayMode <> "DIF" _
                      Or prf_getAnalysisType() <> pr_analysisTypeDisplay) Then
                        pr_displayMode = "DIF"
                        pr_changed = True
                        Me.prs_setGraphicParameters()
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' First part of the parameter lookup key; it is changed by SetGraphic for a first analysis and
    ''' by GraphicSampleTypeId.
    ''' </summary>
    Protected pr_displaySampleTypeId As Integer
    ''' <summary>
    ''' Second part of the lookup key. It holds MCO, MCP, REL, REP, SAT or DIF, and stays Nothing
    ''' until SetGraphic or GraphicType assigns a mode.
    ''' </summary>
    Protected pr_displayMode As String
    Protected pr_saturationGraphicEnabled As Boolean
    Protected pr_differentialGraphicEnabled As Boolean
    Protected pr_minicontactGraphicEnabled As Boolean
    Protected pr_relativeGraphicEnabled As Boolean
    Public ReadOnly Property SaturationGraphicEnabled() As Boolean
        Get
            Return Me.pr_saturationGraphicEnabled
        End Get

    End Property

    Public ReadOnly Property DifferentialGraphicEnabled() As Boolean
        Get
            Return Me.pr_differentialGraphicEnabled
        End Get

    End Property

    Public ReadOnly Property MinicontactGraphicEnabled() As Boolean
        Get
            Return Me.pr_minicontactGraphicEnabled
        End Get

    End Property

    Public ReadOnly Property RelativeGraphicEnabled() As Boolean
        Get
            Return Me.pr_relativeGraphicEnabled
        End Get

    End Property

    ''' <summary>
    ''' Reloads the parameter row for another sample type without touching the loaded analyses; the
    ''' flag is set only on a real change.
    ''' </summary>
    Public Property GraphicSampleTypeId() As Integer
        Get
            Return Me.pr_displaySampleTypeId
        End Get
        Set(ByVal value As Integer)
            'da utilizzare per scorrere le yes/no dei vari sampleTypeId contemplati...
            If Me.pr_displaySampleTypeId <> value Then
                Me.pr_displaySampleTypeId = value
                Me.pr_changed = True
                Me.prs_setGraphicParameters()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Resets the used slots and the count. The arrays keep their size, and the enabled flags, mode
    ''' and loaded parameters stay as they were.
    ''' </summary>
    Sub AnalysisClear()

        Dim i
        For i = 0 To pr_numAnalysis - 1
            pr_sampleCode(i) = ""
            pr_title(i) = ""
            pr_sampleTypeId(i) = 0
            pr_analysisType(i) = ""
            pr_analysisFilterPoints(i) = 1
            pr_analysisSamples(i) = Nothing
        Next i
        pr_numAnalysis = 0
    End Sub

    ''' <summary>
    ''' Scans one analysis table and overwrites pr_minX/pr_maxX and pr_minY/pr_maxY with its range
    ''' for the given mode, but only for the axes marked automatic. SetDisplay merges these
    ''' per-table results across all analyses. Both steps are recomputed at the end, for
    ''' non-automatic axes too.
    ''' </summary>
    Protected Sub prs_checkAutomatic(ByVal pDisplayMode As String, ByVal pSamplesDT As DataTable)

        Dim firstMCMeasure As Decimal
        ' Starting from 10000 and 0 means the scanned minimum can only fall from 10000 and the
        ' maximum can only rise from 0.
        If pr_automaticX Then
            pr_minX = 10000
            pr_maxX = 0
        End If

        If pr_automaticY Then
            ' Y starts from 80000 and -80000, so the first real value replaces each bound.
            pr_minY = 80000
            pr_maxY = -80000
        End If
        ' The relative modes measure against the raw MCMeasure of the first row, which is also the
        ' baseline DisplayAnalysis uses; the percent modes divide by it.
        If (pDisplayMode = "REL" Or pDisplayMode = "MCP" Or pDisplayMode = "REP") AndAlso pSamplesDT.Rows.Count > 0 Then
            firstMCMeasure = pSamplesDT.Rows(0).Item("MCMeasure")
        End If

        Dim startTime As Date
        Dim i As Integer
        ' A usable SampleTime on the first row that is later than the fixed cutoff in this test
        ' makes X the seconds elapsed since that first row; otherwise X is the sequence column.
        ' DisplayAnalysis makes the same choice, so the range matches what is plotted.
        If pSamplesDT.Rows.Count > 0 AndAlso Not IsDBNull(pSamplesDT.Rows(0).Item("SampleTime")) AndAlso _
           pSamplesDT.Rows(0).Item("SampleTime") > #10/1/2008# Then

            startTime = pSamplesDT.Rows(0).Item("SampleTime")
            For i = 0 To pSamplesDT.Rows.Count - 1
                If pr_automaticX Then

                    Select Case pDisplayMode
                        Case "MCO", "REL", "MCP", "REP"
                            ' A row 90 seconds after the first gives X 90, so the first row is
                            ' always at X 0.
                            If pr_minX > DateDiff(DateInterval.Second, startTime, pSamplesDT.Rows(i).Item("SampleTime")) Then
                                pr_minX = DateDiff(DateInterval.Second, startTime, pSamplesDT.Rows(i).Item("SampleTime"))
                            End If
                            If pr_maxX < DateDiff(DateInterval.Second, startTime, pSamplesDT.Rows(i).Item("SampleTime")) Then
                                pr_maxX = DateDiff(DateInterval.Second, startTime, pSamplesDT.Rows(i).Item("SampleTime"))
                            End If
                        ' SAT and DIF plot against temperature whichever time source exists.
                        Case "SAT", "DIF"
                            If pr_minX > pSamplesDT.Rows(i).Item("temperature") Then
                                pr_minX = pSamplesDT.Rows(i).Item("temperature")
                            End If
                            If pr_maxX < pSamplesDT.Rows(i).Item("temperature") Then
                                pr_maxX = pSamplesDT.Rows(i).Item("temperature")
                            End If
                    End Select
                End If
                If pr_automaticY Then
                    Select Case pDisplayMode
                        Case "MCO"
                            If pr_minY > pSamplesDT.Rows(i).Item("MCMeasure") Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_maxY < pSamplesDT.Rows(i).Item("MCMeasure") Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                        ' REL is the change from the first row: with a first MCMeasure of 400, a
                        ' row of 460 gives 60.
                        Case "REL"
                            If pr_minY > (pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure) Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure
                            End If
                        ' MCP is the percentage of the first row: 460 * 100 / 400 = 115.
                        Case "MCP"
                            If pr_minY > ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) Then
                                pr_minY = ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure)
                            End If
                            If pr_maxY < ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) Then
                                pr_maxY = ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure)
                            End If
                        ' REP is the percentage change: 115 - 100 = 15.
                        Case "REP"
                            If pr_minY > (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100) Then
                                pr_minY = (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100)
                            End If
                            If pr_maxY < (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100) Then
                                pr_maxY = (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100)
                            End If
                        ' The SAT range has to cover all three curves plotted in that mode, so
                        ' MCMeasure, InKHTMeasure and OutKHTMeasure each widen it.
                        Case "SAT"
                            If pr_minY > (pSamplesDT.Rows(i).Item("MCMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("MCMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_minY > (pSamplesDT.Rows(i).Item("InKHTMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("InKHTMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("InKHTMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("InKHTMeasure")
                            End If
                            If pr_minY > (pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("OutKHTMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("OutKHTMeasure")
                            End If
                        ' DIF plots InKHTMeasure minus OutKHTMeasure, so the range is taken over
                        ' that difference: 30 in and 22 out give 8.
                        Case "DIF"
                            If pr_minY > (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_minY = (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure"))
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_maxY = (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure"))
                            End If
                    End Select

                End If
            Next i
        Else
            ' This is the same scan with the sequence column as X, used when the table has no
            ' usable SampleTime.
            For i = 0 To pSamplesDT.Rows.Count - 1
                If pr_automaticX Then

                    Select Case pDisplayMode
                        Case "MCO", "REL", "MCP", "REP"
                            ' The sequence value is read as an Integer, and the range is taken
                            ' over those row numbers.
                            Dim sequence As Integer = pSamplesDT.Rows(i).Item("sequence")
                            If pr_minX > sequence Then
                                pr_minX = sequence
                            End If
                            If pr_maxX < sequence Then
                                pr_maxX = sequence
                            End If
                        Case "SAT", "DIF"
                            If pr_minX > pSamplesDT.Rows(i).Item("temperature") Then
                                pr_minX = pSamplesDT.Rows(i).Item("temperature")
                            End If
                            If pr_maxX < pSamplesDT.Rows(i).Item("temperature") Then
                                pr_maxX = pSamplesDT.Rows(i).Item("temperature")
                            End If
                    End Select
                End If
                If pr_automaticY Then
                    Select Case pDisplayMode
                        Case "MCO"
                            If pr_minY > pSamplesDT.Rows(i).Item("MCMeasure") Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_maxY < pSamplesDT.Rows(i).Item("MCMeasure") Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                        Case "REL"
                            If pr_minY > (pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure) Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure") - firstMCMeasure
                            End If
                        Case "MCP"
                            If pr_minY > ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) Then
                                pr_minY = ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure)
                            End If
                            If pr_maxY < ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) Then
                                pr_maxY = ((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure)
                            End If
                        Case "REP"
                            If pr_minY > (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100) Then
                                pr_minY = (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100)
                            End If
                            If pr_maxY < (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100) Then
                                pr_maxY = (((pSamplesDT.Rows(i).Item("MCMeasure") * 100) / firstMCMeasure) - 100)
                            End If
                        Case "SAT"
                            If pr_minY > (pSamplesDT.Rows(i).Item("MCMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("MCMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("MCMeasure")
                            End If
                            If pr_minY > (pSamplesDT.Rows(i).Item("InKHTMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("InKHTMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("InKHTMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("InKHTMeasure")
                            End If
                            If pr_minY > (pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_minY = pSamplesDT.Rows(i).Item("OutKHTMeasure")
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_maxY = pSamplesDT.Rows(i).Item("OutKHTMeasure")
                            End If
                        Case "DIF"
                            If pr_minY > (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_minY = (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure"))
                            End If
                            If pr_maxY < (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure")) Then
                                pr_maxY = (pSamplesDT.Rows(i).Item("InKHTMeasure") - pSamplesDT.Rows(i).Item("OutKHTMeasure"))
                            End If
                    End Select
                End If
            Next
        End If

        ' With a range of 0 to 300 and 5 steps, the X grid step is 60. A degenerate range gives 0
        ' here, which SetDisplay repairs.
        pr_stepX = (pr_maxX - pr_minX) / pr_numStepsX
        pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
    End Sub
    ''' <summary>
    ''' Returns the slot index of the new analysis. SetGraphic runs first because in SAT mode it may
    ''' clear the list, which makes the new analysis land at index 0.
    ''' </summary>
    Public Function AnalysisAdd(ByVal pSampleCode As String, ByVal pTitle As String, ByVal pSampleTypeId As Integer, _
                               ByVal pAnalysisType As String, ByVal pSamplesDT As DataTable, ByVal pFilterPointsCount As Integer) As Integer

        'setta le impostazioni del grafico a seconda delle impostazioni
        SetGraphic(pAnalysisType, pSampleTypeId)

        ' The analysis goes into the first free slot; there is no capacity check against the array
        ' size.
        pr_sampleCode(pr_numAnalysis) = pSampleCode
        pr_title(pr_numAnalysis) = pTitle
        pr_sampleTypeId(pr_numAnalysis) = pSampleTypeId
        pr_analysisType(pr_numAnalysis) = pAnalysisType
        pr_analysisSamples(pr_numAnalysis) = pSamplesDT
        pr_analysisFilterPoints(pr_numAnalysis) = pFilterPointsCount

        pr_numAnalysis += 1
        ' The first analysis is stored only after SetGraphic, so its parameters are loaded here.
        If pr_numAnalysis = 1 AndAlso prf_getAnalysisType() <> pr_analysisTypeDisplay Then
            pr_changed = True
            prs_setGraphicParameters()
        End If
        ' The second analysis added to an empty list returns 1.
        Return pr_numAnalysis - 1

    End Function

    ''' <summary>
    ''' Third part of the lookup key. It is the type of the first stored analysis, or with none
    ''' loaded, "MCO" for the four time-based modes and "SAT" for SAT, DIF or no mode.
    ''' </summary>
    Protected Function prf_getAnalysisType() As String

        If pr_numAnalysis > 0 Then
            Return pr_analysisType(0)
        Else
            Select Case pr_displayMode
                Case "MCO", "REL", "MCP", "REP"
                    Return "MCO"
                Case Else
                    Return "SAT"
            End Select
        End If

    End Function
    ''' <summary>
    ''' Reloads scales, units, title and zones from the parameter row matching the current sample
    ''' type, mode and analysis type. pr_analysisTypeDisplay is updated before the early exits, so a
    ''' missing table or row leaves the previous settings in place and does not prompt a retry on
    ''' the next comparison.
    ''' </summary>
    Protected Sub prs_setGraphicParameters()
        Dim findKey(2) As Object
        ' Zone fills use alpha 120 out of 255, which keeps them translucent so the series drawn
        ' over them remain visible.
        Dim alpha As Integer = 120
        findKey(0) = Me.pr_displaySampleTypeId
        findKey(1) = Me.pr_displayMode
        findKey(2) = prf_getAnalysisType()

        Me.pr_analysisTypeDisplay = findKey(2)
        If Me.pr_sampleTypesDT Is Nothing Then
            Exit Sub
        End If
        If pr_sampleTypesParametersDT Is Nothing Then
            Exit Sub
        End If
        Dim x As System.Data.DataRow
        ' Find matches the three key values in order against the table's primary key; a table
        ' without a primary key makes Find throw.
        x = pr_sampleTypesParametersDT.Rows.Find(findKey)
        If x Is Nothing Then
            Exit Sub
        End If
        Dim t As String

        ' A mode that is still Nothing matches no case, so only the stored analysis type changes.
        Select Case pr_displayMode
            ' The minicontact charts take their ranges from the row and draw no zones; the title
            ' depends on whether the leading type is MCC.
            Case "MCO", "MCP"
                pr_minY = x.Item("Measure1")
                pr_maxY = x.Item("Measure5")
                pr_minX = x.Item("StartX")
                pr_maxX = x.Item("EndX")
                ' StartX 0, EndX 600 and 5 steps give a grid step of 120 seconds.
                pr_stepX = (x.Item("EndX") - x.Item("StartX")) / pr_numStepsX
                pr_udmX = "Sec"
                pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
                If pr_displayMode = "MCP" Then
                    pr_udmY = "%"
                Else
                    pr_udmY = "µS"
                End If

                pr_zonesCount = 0

                If findKey(2) = "MCC" Then
                    pr_graphicFunctions.Title = "Calcium"
                Else
                    pr_graphicFunctions.Title = "Minicontact"
                End If

            ' The relative charts get up to four bands separated by measure1 to measure4. The
            ' first null boundary ends the chain, and the last band then reaches measure5. With
            ' measure1 0, measure2 10 and measure3 null, the bands are 0 to 10 and 10 to measure5,
            ' so the count is 2.
            Case "REL", "REP"

                pr_minY = x.Item("Measure1")
                pr_maxY = x.Item("Measure5")
                pr_minX = x.Item("StartX")
                pr_maxX = x.Item("EndX")
                pr_stepX = (x.Item("EndX") - x.Item("StartX")) / pr_numStepsX
                pr_udmX = "Sec"
                pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
                If pr_displayMode = "REP" Then
                    pr_udmY = "%"
                Else
                    pr_udmY = "µS"
                End If
                Dim ri As Integer
                Dim gi As Integer
                Dim bi As Integer
                Dim ti As Integer
                ti = 255
                ' The colour integer packs red in the low byte, green in the second byte and blue
                ' in the third. For &H0080FF that gives red 255, green &H8000 / 256 = 128 and blue
                ' 0. The division is exact because the mask leaves only multiples of the divisor.
                ri = (x.Item("color1") And ti)
                ti = &HFF00
                gi = (x.Item("color1") And ti) / 256L
                ti = &HFF0000
                bi = (x.Item("color1") And ti) / 65536L
                If IsDBNull(x.Item("Text1")) Then
                    t = ""
                Else
                    t = CType(x.Item("Text1"), String)
                End If
                Me.pr_zoneMinY(0) = x.Item("measure1")
                Me.pr_zoneColor(0) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                Me.pr_zoneText(0) = t
                Me.pr_zonesCount = 1
                ' A null measure2 means a single band running from measure1 to measure5.
                If IsDBNull(x.Item("measure2")) Then
                    Me.pr_zoneMaxY(0) = x.Item("measure5")
                Else
                    'le misure di fascia In e Out
                    Me.pr_zoneMaxY(0) = x.Item("measure2")

                    ti = 255
                    ri = (x.Item("color2") And ti)
                    ti = &HFF00
                    gi = (x.Item("color2") And ti) / 256L
                    ti = &HFF0000
                    bi = (x.Item("color2") And ti) / 65536L
                    If IsDBNull(x.Item("Text2")) Then
                        t = ""
                    Else
                        t = CType(x.Item("Text2"), String)
                    End If

                    Me.pr_zoneMinY(1) = x.Item("measure2")
                    Me.pr_zoneColor(1) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                    Me.pr_zoneText(1) = t
                    Me.pr_zonesCount += 1

                    ' Each further band is added only when its upper boundary exists; otherwise
                    ' the current band is closed at measure5.
                    If IsDBNull(x.Item("measure3")) Then
                        Me.pr_zoneMaxY(1) = x.Item("measure5")
                    Else
                        'le misure di fascia In e Out
                        Me.pr_zoneMaxY(1) = x.Item("measure3")

                        ti = 255
                        ri = (x.Item("color3") And ti)
                        ti = &HFF00
                        gi = (x.Item("color3") And ti) / 256L
                        ti = &HFF0000
                        bi = (x.Item("color3") And ti) / 65536L
                        If IsDBNull(x.Item("Text3")) Then
                            t = ""
                        Else
                            t = CType(x.Item("Text3"), String)
                        End If

                        Me.pr_zoneMinY(2) = x.Item("measure3")
                        Me.pr_zoneColor(2) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                        Me.pr_zoneText(2) = t
                        Me.pr_zonesCount += 1

                        ' The fourth band, when present, always ends at measure5.
                        If IsDBNull(x.Item("measure4")) Then
                            Me.pr_zoneMaxY(2) = x.Item("measure5")
                        Else
                            'le misure di fascia In e Out
                            Me.pr_zoneMaxY(2) = x.Item("measure4")

                            ti = 255
                            ri = (x.Item("color4") And ti)
                            ti = &HFF00
                            gi = (x.Item("color4") And ti) / 256L
                            ti = &HFF0000
                            bi = (x.Item("color4") And ti) / 65536L
                            If IsDBNull(x.Item("Text4")) Then
                                t = ""
                            Else
                                t = CType(x.Item("Text4"), String)
                            End If

                            Me.pr_zoneMinY(3) = x.Item("measure4")
                            Me.pr_zoneMaxY(3) = x.Item("measure5")
                            Me.pr_zoneColor(3) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                            Me.pr_zoneText(3) = t
                            Me.pr_zonesCount += 1

                        End If
                    End If
                End If

                If findKey(2) = "MCC" Then
                    Me.pr_graphicFunctions.Title = "Calcium Relative"
                Else
                    Me.pr_graphicFunctions.Title = "Minicontact Relative"
                End If
            ' Saturation plots against temperature in °C and draws no zones.
            Case "SAT"

                pr_minY = x.Item("Measure1")
                pr_maxY = x.Item("Measure5")
                pr_minX = x.Item("StartX")
                pr_maxX = x.Item("EndX")
                pr_stepX = (x.Item("EndX") - x.Item("StartX")) / pr_numStepsX
                pr_udmX = "°C"
                pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
                pr_udmY = "µS"
                pr_zonesCount = 0
                Me.pr_graphicFunctions.Title = "Saturation"

            ' The differential chart always draws exactly two bands, measure1 to measure2 and
            ' measure2 to measure5, so here measure2 must be filled in the parameter row.
            Case "DIF"

                pr_minY = x.Item("Measure1")
                pr_maxY = x.Item("Measure5")
                pr_minX = x.Item("StartX")
                pr_maxX = x.Item("EndX")
                pr_stepX = (x.Item("EndX") - x.Item("StartX")) / Me.pr_numStepsX
                pr_udmX = "°C"
                pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
                pr_udmY = "µS"
                Dim ri As Integer
                Dim gi As Integer
                Dim bi As Integer
                Dim ti As Integer
                ti = 255
                ri = (x.Item("color1") And ti)
                ti = &HFF00
                gi = (x.Item("color1") And ti) / 256L
                ti = &HFF0000
                bi = (x.Item("color1") And ti) / 65536L
                Dim t1 As String
                If IsDBNull(x.Item("Text1")) Then
                    t1 = ""
                Else
                    t1 = CType(x.Item("Text1"), String)
                End If
                Me.pr_zoneMinY(0) = x.Item("measure1")
                Me.pr_zoneMaxY(0) = x.Item("measure2")
                Me.pr_zoneColor(0) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                Me.pr_zoneText(0) = t1
                ti = 255
                ri = (x.Item("color2") And ti)
                ti = &HFF00
                gi = (x.Item("color2") And ti) / 256L
                ti = &HFF0000
                bi = (x.Item("color2") And ti) / 65536L

                If IsDBNull(x.Item("Text2")) Then
                    t = ""
                Else
                    t = CType(x.Item("Text2"), String)
                End If

                Me.pr_zoneMinY(1) = x.Item("measure2")
                Me.pr_zoneMaxY(1) = x.Item("measure5")
                Me.pr_zoneColor(1) = System.Drawing.Color.FromArgb(alpha, ri, gi, bi)
                Me.pr_zoneText(1) = t
                Me.pr_zonesCount = 2

                Me.pr_graphicFunctions.Title = "Saturation Differential"
        End Select


    End Sub

    ''' <summary>
    ''' Clears the chart and pushes the current X and Y scales and zones to it, first replacing the
    ''' ranges of automatic axes with the range across all analyses. Degenerate ranges are widened
    ''' to a span of 1.
    ''' </summary>
    Public Sub SetDisplay()

        'Setta i parametri in base a cosa dobbiamo visualizzare
        Dim j
        Dim i As Integer
        ' Each prs_checkAutomatic call overwrites the range fields, so the running extremes are
        ' kept in locals. They start from the same values as prs_checkAutomatic, so a result never
        ' exceeds them.
        If Me.pr_automaticX OrElse Me.pr_automaticY Then
            Dim loX As Decimal = 10000
            Dim hiX As Decimal = 0
            Dim loY As Decimal = 80000
            Dim hiY As Decimal = -80000
            For j = 0 To pr_numAnalysis - 1
                Me.prs_checkAutomatic(pr_displayMode, pr_analysisSamples(j))
                ' For a non-automatic axis, prs_checkAutomatic leaves the loaded range alone, so
                ' these merged values are not applied; only its step is recomputed.
                loX = Math.Min(loX, pr_minX)
                hiX = Math.Max(hiX, pr_maxX)
                loY = Math.Min(loY, pr_minY)
                hiY = Math.Max(hiY, pr_maxY)
            Next
            ' With no analyses the loop does nothing, and the loaded parameter values are used as
            ' they are.
            If pr_numAnalysis > 0 Then
                If pr_automaticX Then
                    pr_minX = loX
                    pr_maxX = hiX
                    pr_stepX = (pr_maxX - pr_minX) / pr_numStepsX
                End If
                If pr_automaticY Then
                    pr_minY = loY
                    pr_maxY = hiY
                    pr_stepY = (pr_maxY - pr_minY) / pr_numStepsY
                End If
            End If

        End If

        Me.pr_graphicFunctions.ClearGraphic()
        Me.pr_graphicFunctions.ClearZones()

        ' All X values equal, for example every time 0, give the range 0 to 1.
        If pr_minX >= pr_maxX Then
            pr_maxX = pr_minX + 1 'se abbiamo tutti tempi a 0 facciamo la rappresentazione in pseudoSecondi
        End If
        ' A step of 0 comes from a range that was empty before widening: for 0 to 1 with 5 steps
        ' it becomes 0.2.
        If pr_stepX <= 0 Then
            pr_stepX = (pr_maxX - pr_minX) / Me.pr_numStepsX
        End If

        Me.pr_graphicFunctions.ChangeXScale(pr_minX, pr_maxX, pr_stepX, pr_udmX)


        ' In MCO, a flat series of 400 gives the range 400 to 401.
        If pr_minY >= pr_maxY Then
            pr_maxY = pr_minY + 1
        End If
        If pr_stepY <= 0 Then
            pr_stepY = (pr_maxY - pr_minY) / Me.pr_numStepsY
        End If
        Me.pr_graphicFunctions.ChangeYScale(pr_minY, pr_maxY, pr_stepY, pr_udmY)

        ' Zones are added after the scales, using the bands loaded by prs_setGraphicParameters for
        ' the current mode.
        For i = 0 To Me.pr_zonesCount - 1
            Me.pr_graphicFunctions.AddYZone(pr_zoneMinY(i), pr_zoneMaxY(i), pr_zoneColor(i), pr_zoneText(i), False)
        Next i

    End Sub

    ''' <summary>
    ''' Clears the chart and plots every loaded analysis, each with the smoothing window stored for
    ''' it at AnalysisAdd.
    ''' </summary>
    Public Sub DisplayAllAnalysis()
        Me.pr_graphicFunctions.ClearGraphic()
        Dim i
        For i = 0 To pr_numAnalysis - 1
            Me.DisplayAnalysis(i, pr_analysisFilterPoints(i))
        Next i
    End Sub
    ''' <summary>
    ''' Collects the values of pField around row pIndex for a moving average. The half-width is the
    ''' (array length - 1) \ 2, so a 5-slot array takes rows pIndex-2 to pIndex+2; for pIndex 10 that is
    ''' rows 8 to 12. The number of values actually stored goes to poutPointsCount.
    ''' </summary>
    Public Shared Sub GetFilteringPoints(ByRef pDT As DataTable, ByRef poutPointsCount As Integer, ByRef poutPoints() As Decimal, _
                                         ByVal pIndex As Integer, ByVal pField As String, ByVal pFC As Decimal)

        ' An array shorter than 3 slots holds no window, so the raw value of the row is returned
        ' alone; DisplayAnalysis hands over a 2-slot array for small window sizes.
        If poutPoints.Length < 3 Then
            poutPointsCount = 1
            ' Each value is divided by pFC; DisplayAnalysis always passes 1, so values arrive
            ' unscaled.
            poutPoints(0) = pDT.Rows(pIndex).Item(pField) / pFC
            Exit Sub
        End If
        poutPointsCount = 0
        'la dimensione dell'array viene utilizzata per trovare il punto centrale
        Dim points As Integer = (poutPoints.Length - 1) \ 2
        Dim i As Integer
        ' Row 0 is never averaged. The curve therefore starts at the raw first reading, which also
        ' equals the baseline used by REL, MCP and REP, so those curves start at exactly 0, 100
        ' and 0.
        If pIndex = 0 Then
            poutPointsCount = 1
            poutPoints(0) = pDT.Rows(0).Item(pField) / pFC
            Exit Sub
        End If

        ' Near the start the window shrinks on both sides to stay centred: pIndex 1 with
        ' half-width 2 takes rows 0 to 2, which is 3 values.
        If pIndex - points < 0 Then
            points = pIndex
        End If

        ' Near the end, rows past the last are skipped, so the window becomes one-sided: in a
        ' 20-row table, pIndex 19 with half-width 2 takes rows 17 to 19, which is 3 values.
        For i = pIndex - points To pIndex + points
            If i >= 0 And i < pDT.Rows.Count Then
                poutPoints(poutPointsCount) = pDT.Rows(i).Item(pField) / pFC
                poutPointsCount += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the mean of the first pCount values, so 10, 12 and 14 give 12; a count of zero or
    ''' less gives 0.
    ''' </summary>
    Public Shared Function FilterPoints(ByVal pPoints() As Decimal, ByVal pCount As Integer) As Decimal
        If pCount <= 0 Then
            Return 0
        End If

        Dim returnValue As Decimal
        returnValue = 0
        Dim i As Integer
        Try
            For i = 0 To pCount - 1
                returnValue += pPoints(i)
            Next
        Catch ex As Exception
            ' Any exception while summing makes the function return the element at pCount - 1
            ' instead of an average.
            Return pPoints(pCount - 1)

        End Try
        Return returnValue / pCount
    End Function
    ''' <summary>
    ''' Builds the series for one analysis in the current mode, fills them with smoothed points and
    ''' hands them to the chart. An index outside the loaded range is ignored.
    ''' </summary>
    Public Sub DisplayAnalysis(ByVal pIndex As Short, ByVal pFilterPointsCount As Integer)

        If pIndex < 0 Or pIndex >= Me.pr_numAnalysis Then
            Exit Sub
        End If

        Dim startTime As Date
        Dim firstMCMeasure As Decimal
        Dim MCM As Decimal
        Dim InKHT As Decimal
        Dim OutKHT As Decimal
        Dim pointsArray() As Decimal
        Dim pointsCount As Integer

        Dim serieMC
        Dim serieIn
        Dim serieOut

        Dim mode As String
        mode = Me.pr_displayMode

        If mode = "SAT" Then

            ' SAT draws three series per analysis, each named with a prefix and the sample code;
            ' the other modes draw only one.
            serieMC = pr_graphicFunctions.GetNewSeries(AdjustText("(MCO)" & Me.pr_sampleCode(pIndex)))
            serieIn = pr_graphicFunctions.GetNewSeries(AdjustText("(With KHT)" & Me.pr_sampleCode(pIndex)))
            serieOut = pr_graphicFunctions.GetNewSeries(AdjustText("(Without KHT)" & Me.pr_sampleCode(pIndex)))
        Else

            serieMC = pr_graphicFunctions.GetNewSeries(AdjustText(Me.pr_sampleCode(pIndex)))
            serieIn = Nothing
            serieOut = Nothing
        End If

        ' The baseline is the raw first MCMeasure, which matches the unsmoothed value that
        ' GetFilteringPoints returns for row 0.
        If (mode = "REL" Or mode = "REP" Or mode = "MCP") AndAlso Me.pr_analysisSamples(pIndex).Rows.Count > 0 Then
            firstMCMeasure = Me.pr_analysisSamples(pIndex).Rows(0).Item("MCMeasure")
        End If
        'dichiara l'array di “filtro”
        ReDim pointsArray(10)

        ' Below 3 the array gets 2 slots, which means no smoothing. Otherwise it gets
        ' pFilterPointsCount + 1 slots, so the half-width is pFilterPointsCount \ 2: both 4 and 5
        ' give half-width 2, a window of up to 5 rows.
        If pFilterPointsCount < 3 Then
            ReDim pointsArray(1)
        Else
            ReDim pointsArray(pFilterPointsCount)
        End If

        ' A coefficient of 1 leaves the measurements unscaled inside GetFilteringPoints.
        Dim filterCoeficient As Decimal
        filterCoeficient = 1
        Dim i As Integer

        ' This is the same SampleTime test as in prs_checkAutomatic, so automatic X ranges and
        ' plotted X values use the same source.
        If pr_analysisSamples(pIndex).Rows.Count > 0 AndAlso Not IsDBNull(pr_analysisSamples(pIndex).Rows(0).Item("SampleTime")) AndAlso _
        pr_analysisSamples(pIndex).Rows(0).Item("SampleTime") > #10/1/2008# Then

            startTime = pr_analysisSamples(pIndex).Rows(0).Item("SampleTime")
            For i = 0 To pr_analysisSamples(pIndex).Rows.Count - 1
                ' MCMeasure is smoothed for every mode, including DIF, where it is not plotted.
                GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "MCMeasure", filterCoeficient)
                MCM = FilterPoints(pointsArray, pointsCount)

                Select Case mode

                    Case "MCO"

                        pr_graphicFunctions.AddPoint(DateDiff(DateInterval.Second, startTime, pr_analysisSamples(pIndex).Rows(i).Item("SampleTime")), MCM, serieMC)

                    Case "REL"

                        ' With a baseline of 400 and a smoothed value of 460, the point is plotted
                        ' at 60.
                        pr_graphicFunctions.AddPoint(DateDiff(DateInterval.Second, startTime, pr_analysisSamples(pIndex).Rows(i).Item("SampleTime")), MCM - firstMCMeasure, serieMC)

                    Case "MCP"


                        pr_graphicFunctions.AddPoint(DateDiff(DateInterval.Second, startTime, pr_analysisSamples(pIndex).Rows(i).Item("SampleTime")), MCM * 100 / firstMCMeasure, serieMC)

                    Case "REP"
                        pr_graphicFunctions.AddPoint(DateDiff(DateInterval.Second, startTime, pr_analysisSamples(pIndex).Rows(i).Item("SampleTime")), (MCM * 100 / firstMCMeasure) - 100, serieMC)

                    Case "SAT"

                        ' pointsArray and pointsCount are shared by each GetFilteringPoints call,
                        ' so each smoothed value must be taken before the next field is collected.
                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "InKHTMeasure", filterCoeficient)
                        InKHT = FilterPoints(pointsArray, pointsCount)
                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "OutKHTMeasure", filterCoeficient)
                        OutKHT = FilterPoints(pointsArray, pointsCount)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), MCM, serieMC)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), InKHT, serieIn)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), OutKHT, serieOut)

                    Case "DIF"

                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "InKHTMeasure", filterCoeficient)
                        InKHT = FilterPoints(pointsArray, pointsCount)
                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "OutKHTMeasure", filterCoeficient)
                        OutKHT = FilterPoints(pointsArray, pointsCount)

                        ' The differential series is the smoothed InKHTMeasure minus the smoothed
                        ' OutKHTMeasure, plotted against temperature.
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), (InKHT - OutKHT), serieMC)


                End Select
            Next i
        Else
            ' Without a usable SampleTime the time-based modes use the sequence column as X; SAT
            ' and DIF still use temperature.
            For i = 0 To pr_analysisSamples(pIndex).Rows.Count - 1
                GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "MCMeasure", filterCoeficient)
                MCM = FilterPoints(pointsArray, pointsCount)

                Select Case mode

                    Case "MCO"

                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("sequence"), MCM, serieMC)

                    Case "REL"

                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("sequence"), MCM - firstMCMeasure, serieMC)

                    Case "MCP"


                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("sequence"), MCM * 100 / firstMCMeasure, serieMC)

                    Case "REP"
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("sequence"), (MCM * 100 / firstMCMeasure) - 100, serieMC)

                    Case "SAT"

                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "InKHTMeasure", filterCoeficient)
                        InKHT = FilterPoints(pointsArray, pointsCount)
                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "OutKHTMeasure", filterCoeficient)
                        OutKHT = FilterPoints(pointsArray, pointsCount)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), MCM, serieMC)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), InKHT, serieIn)
                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), OutKHT, serieOut)

                    Case "DIF"

                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "InKHTMeasure", filterCoeficient)
                        InKHT = FilterPoints(pointsArray, pointsCount)
                        GetFilteringPoints(pr_analysisSamples(pIndex), pointsCount, pointsArray, i, "OutKHTMeasure", filterCoeficient)
                        OutKHT = FilterPoints(pointsArray, pointsCount)

                        pr_graphicFunctions.AddPoint(pr_analysisSamples(pIndex).Rows(i).Item("temperature"), (InKHT - OutKHT), serieMC)


                End Select
            Next i
        End If

        ' Series reach the chart only after all their points are added; SAT adds its two KHT
        ' series as well.
        pr_graphicFunctions.AddSeries(serieMC)

        If mode = "SAT" Then
            pr_graphicFunctions.AddSeries(serieIn)
            pr_graphicFunctions.AddSeries(serieOut)
        End If
        ' Each call redraws the chart, so DisplayAllAnalysis triggers one redraw per analysis.
        Me.pr_graphicFunctions.UpdateGraphic(True)

    End Sub


    ''' <summary>
    ''' Stores the chart object that every drawing call goes through and sizes the arrays. Both axes
    ''' start non-automatic with 5 intervals, and the mode stays Nothing until the first SetGraphic
    ''' or GraphicType call.
    ''' </summary>
    Public Sub New(ByRef pGraphic As DA.Controls.Graphics.daBaseGraphicXY)
        MyBase.New()


        ' ReDim takes an upper bound, so each per-analysis array gets CO_MAX_ANALYSIS + 1 slots.
        ReDim pr_sampleCode(CO_MAX_ANALYSIS)
        ReDim pr_title(CO_MAX_ANALYSIS)
        ReDim pr_sampleTypeId(CO_MAX_ANALYSIS)
        ReDim pr_analysisType(CO_MAX_ANALYSIS)
        ReDim pr_analysisSamples(CO_MAX_ANALYSIS)
        ReDim pr_analysisFilterPoints(CO_MAX_ANALYSIS)

        ' Six zone slots, of which REL and REP use up to four and DIF uses two.
        ReDim pr_zoneMinY(5)
        ReDim pr_zoneMaxY(5)
        ReDim pr_zoneColor(5)
        ReDim pr_zoneText(5)

        pr_automaticX = False
        pr_automaticY = False

        pr_numStepsX = 5
        pr_numStepsY = 5

        ' Only the reference is kept, so later changes to the chart object made elsewhere are seen
        ' here too.
        pr_graphicFunctions = pGraphic


    End Sub


End Class
