' Handles the confirm event of the graph-settings popup and the cancel event of the value popup on
' the panel form. In set-graphic mode the popup values become a sample type that is stored in the
' database at once. Otherwise they are written into rows of udgGrafico.SampleTypeParametersDT, and
' that table is then saved whole through pr_dbFunc. Each database write opens the connection and
' closes it again around itself. The shared flags pr_setGraphic, pr_startVisible and pr_waitStart
' choose the path; pr_waitStart holds a deferred analysis start, which runs only after the
' settings are stored and is then cleared.
Imports DA.Devices
Imports DA.Controls
Imports DA.ServiceModel
Imports DA.Devices.Algorithm
Imports DA.Devices.Controls
Imports TeltaVan.Devices.Algorithm
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Declarations
Imports System.ServiceModel
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Class RfPanel
    Inherits Telerik.WinControls.UI.RadForm

    ' Proprietà

    Private Sub daqPopUpSetGraphic_OnConfigure(ByVal pAnalysisType As String, pSampleTime As String, ByVal pSampleMemories As String, pSampleMclMax As String, ByVal pDisplayMode As String, ByVal pXMin As Integer, pXMax As Integer,
                         pYRef1 As Decimal, pYRef2 As Decimal, pYRef3 As Decimal, pYRef4 As Decimal, pYRef5 As Decimal, pYP1 As Decimal, pYP2 As Decimal, pYP3 As Decimal, pYP4 As Decimal, pYP5 As Decimal,
                         pYText1 As String, pYText2 As String, pYText3 As String, pYText4 As String, pYColor1 As Drawing.Color, pYColor2 As Drawing.Color,
                         pYColor3 As Drawing.Color, pYColor4 As Drawing.Color, ByVal pTemperature As Decimal, ByVal pNew As Boolean) Handles daqPopUpSetGraphic.OnConfigure
        '---------------------------------------------------------------------------------------------
        ' Configurazione grafico
        ' Input:   pAnalysisType (RUN/REL/REP/MCO)
        '          pSampleTime (DUR)         pSampleMemories (MDR - REL)    pSampleMclMax (MDR - MCL)
        '          pDisplayMode (RUN/REL/REP/MCO/MCP)
        '          pYText1 ... pYText4, pYRef1 ... pYRef4, pYP1 ... pYP4
        '          pYColor1 ... pYColor4

        Dim vFIXPath As String = SharedFunctions.GetDBPath

        ' Set only when a sample-type save actually reached the database. For a configuration that
        ' is not new, this decides whether the reload command is sent to the device at the end.
        Dim vTriggerReload As Boolean = False

        'Scrittura grafico nel DB
        If pr_setGraphic Then
            Dim vSampleTypeId As Integer
            ' ConfigureSampleType builds a sample type from the popup values and returns its id.
            ' An id of zero or less counts as failure: nothing is written and the popup stays
            ' open, but the handler still exits.
            vSampleTypeId = udgGrafico.ConfigureSampleType(pDisplayMode, pXMin, pXMax, pYRef1, pYRef2, pYRef3, pYRef4, pYRef5, pYP1, pYP2, pYP3, pYP4, pYP5, pYText1, pYText2, pYText3, pYText4, pYColor1, pYColor2, pYColor3, pYColor4, pTemperature)
            If vSampleTypeId > 0 Then
                If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                    ' The table is stored under the id just returned, unlike the paths below,
                    ' which store it under pr_tipId.
                    pr_dbFunc.SetSampleTypeParametersDT(vSampleTypeId, udgGrafico.SampleTypeParametersDT)
                    pr_dbFunc.CloseDB()
                End If
                prs_hideDialog(daqPopUpSetGraphic)
            End If
            ' Leaves in every set-graphic case, so no row editing, device sync or deferred start
            ' happens in this mode.
            Exit Sub
        End If

        '----------------------------
        'SetGraphic associato ad uno start override oppure estende lo start in caso di cicli
        '   --> Salvataggio su DB 

        Dim vArg(2) As Object
        ' True when the "claristar" module is not enabled. It is passed unchanged to
        ' GetSampleTypesDT.
        Dim vMClosed As Boolean = Not RabInfo.IsModuleEnabled("claristar")
        ' vArg is the key for Rows.Find in the order (tip id, display mode, family), so the
        ' table's primary key must have these three columns in this order. Family is "MCO" for
        ' MCO, REL, MCP and REP and "SAT" for all other modes, so "DIF" gives the key (pr_tipId,
        ' "DIF", "SAT").
        vArg(0) = pr_tipId
        Select Case pDisplayMode
            Case "MCO", "REL", "MCP", "REP"
                vArg(2) = "MCO"
            Case Else
                vArg(2) = "SAT"
        End Select

        ' Sample time, memories and MCL max are stored only while the start-analysis popup is in
        ' use.
        If pr_startVisible Then
            'SAMPLE TIME

            If pSampleMemories > "" OrElse pSampleTime > "" Then
                If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                    ' Time and memories are saved together with -1 in the MCL slot. The next block
                    ' does the reverse, passing -1 for time and memories, so each save touches
                    ' only the values the user filled in.
                    pr_dbFunc.SaveSampleType(pr_editSampleType, pAnalysisType, pSampleTime, pSampleMemories, -1)
                    daqPopUpStartAnalysis.MCOSampleMemories = pSampleMemories
                    daqPopUpStartAnalysis.MCOSampleTime = pSampleTime
                    ' Both the start popup's tables and the graph's table are reloaded from the
                    ' same open connection, so all of them show the row just saved.
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(vMClosed)
                    udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    pr_dbFunc.CloseDB()
                    vTriggerReload = True
                End If
            End If

            'SAMPLE MCL MAX
            If pSampleMclMax > "" Then
                If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                    pr_dbFunc.SaveSampleType(pr_editSampleType, pAnalysisType, -1, -1, pSampleMclMax)
                    daqPopUpStartAnalysis.MCLSampleMax = pSampleMclMax
                    daqPopUpStartAnalysis.AnalysisTypeSampleTypeDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    daqPopUpStartAnalysis.SampleTypesDT = pr_dbFunc.GetSampleTypesDT(vMClosed)
                    udgGrafico.SampleTypeParametersDT = pr_dbFunc.GetSampleTypeParametersDT(0)
                    pr_dbFunc.CloseDB()
                    vTriggerReload = True
                End If
            End If


            ' Shows the start-analysis popup again once its values are refreshed.
            daqPopUpStartAnalysis.Visible = True


        End If

        ' From here on the set-graphic popup is hidden on every remaining path.
        prs_hideDialog(daqPopUpSetGraphic)

        ' With no parameter table there are no rows to edit. The pending start still runs, but no
        ' database write or device sync happens on this path.
        If udgGrafico.SampleTypeParametersDT Is Nothing Then
            If pr_waitStart Then
                prs_startEvent(pr_waitAnalysisType, pr_waitProjectCode, pr_waitSubProject, pr_waitSampleType, pr_waitSample, pr_waitIPT, pSampleTime, pSampleMemories, pSampleMclMax)
            End If
            pr_waitStart = False
            Exit Sub
        End If
        'Scrittura SetGraphic nel DB
        Dim vSelTableRow As DataRow
        ' vRowPrb is assigned only for the REL/REP and MCO/MCP pairs and stays Nothing for any
        ' other mode, so the second-row block is skipped. Find also returns Nothing when no row
        ' matches the key.
        Dim vRowPrb As DataRow

        Select Case pDisplayMode

            ' Either mode of a pair edits both rows. For example, "REP" finds the Ref row by
            ' (pr_tipId, "REL", "MCO") and the probe row by (pr_tipId, "REP", "MCO").
            Case "REL", "REP"
                vArg(1) = "REL"
                vSelTableRow = udgGrafico.SampleTypeParametersDT.Rows.Find(vArg)
                vArg(1) = "REP"
                vRowPrb = udgGrafico.SampleTypeParametersDT.Rows.Find(vArg)
            Case "MCO", "MCP"
                vArg(1) = "MCO"
                vSelTableRow = udgGrafico.SampleTypeParametersDT.Rows.Find(vArg)
                vArg(1) = "MCP"
                vRowPrb = udgGrafico.SampleTypeParametersDT.Rows.Find(vArg)
            Case Else
                vArg(1) = pDisplayMode
                vSelTableRow = udgGrafico.SampleTypeParametersDT.Rows.Find(vArg)
        End Select

        'sample grafici (2-MCO-PRB),(2-MCO-REF)
        If vRowPrb IsNot Nothing Then
            Select Case pDisplayMode
                Case "MCO", "MCP"
                    ' For the MCO pair the probe row gets only the outer measures 1 and 5 from the
                    ' P values, plus the X range.
                    vRowPrb.BeginEdit()
                    vRowPrb("Measure1") = pYP1
                    vRowPrb("Measure5") = pYP5
                    vRowPrb("StartX") = pXMin
                    vRowPrb("EndX") = pXMax
                    vRowPrb.EndEdit()
                    vRowPrb.AcceptChanges()

                Case "REL", "REP"
                    vRowPrb.BeginEdit()
                    vRowPrb("Measure1") = pYP1
                    vRowPrb("Measure5") = pYP5
                    vRowPrb("Text1") = pYText1
                    vRowPrb("Text2") = pYText2

                    ' The texts are taken in order, and the first empty one cuts off itself and
                    ' every later series. For example, Text2 "B" with Text3 "" keeps Measure2 =
                    ' pYP2 but sets Measure3 and Measure4 to DBNull and Text3 and Text4 to "".
                    If pYText2 = "" Then
                        vRowPrb("Measure2") = DBNull.Value
                        vRowPrb("Measure3") = DBNull.Value
                        vRowPrb("Measure4") = DBNull.Value
                        vRowPrb("Text3") = ""
                        vRowPrb("Text4") = ""
                    ElseIf pYText3 = "" Then
                        vRowPrb("Measure2") = pYP2
                        vRowPrb("Measure3") = DBNull.Value
                        vRowPrb("Measure4") = DBNull.Value
                        vRowPrb("Text3") = ""
                        vRowPrb("Text4") = ""
                    ElseIf pYText4 = "" Then
                        vRowPrb("Measure2") = pYP2
                        vRowPrb("Measure3") = pYP3
                        vRowPrb("Measure4") = DBNull.Value
                        vRowPrb("Text3") = pYText3
                        vRowPrb("Text4") = ""
                    Else
                        vRowPrb("Measure2") = pYP2
                        vRowPrb("Measure3") = pYP3
                        vRowPrb("Measure4") = pYP4
                        vRowPrb("Text3") = pYText3
                        vRowPrb("Text4") = pYText4
                    End If
                    Dim vGreen, vRed, vBlue As Integer

                    vGreen = pYColor1.G
                    vRed = pYColor1.R
                    vBlue = pYColor1.B
                    ' The colour is packed as blue*65536 + green*256 + red, the same byte order as
                    ' a Win32 COLORREF. Pure red (255,0,0) gives 255, and pure blue (0,0,255)
                    ' gives 16711680. The Long literals keep the product out of Integer
                    ' arithmetic.
                    vRowPrb("color1") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor2.G
                    vRed = pYColor2.R
                    vBlue = pYColor2.B
                    vRowPrb("color2") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor3.G
                    vRed = pYColor3.R
                    vBlue = pYColor3.B
                    vRowPrb("color3") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor4.G
                    vRed = pYColor4.R
                    vBlue = pYColor4.B
                    vRowPrb("color4") = vBlue * 65536L + vGreen * 256L + vRed
                    vRowPrb("StartX") = pXMin
                    vRowPrb("EndX") = pXMax
                    vRowPrb.EndEdit()
                    ' AcceptChanges leaves the row Unchanged. This row is not saved here; it
                    ' reaches the database only with the whole table in the vSelTableRow branch
                    ' below.
                    vRowPrb.AcceptChanges()

            End Select

        End If


        ' If the main row is not found, nothing is written to the database, and any probe-row
        ' edits above stay in memory only.
        If vSelTableRow IsNot Nothing Then
            Select Case pDisplayMode

                Case "MCO", "MCP"

                    'sample grafici (2-MCo-REP),(2-MCp-REF)

                    vSelTableRow.BeginEdit()
                    vSelTableRow("Measure1") = pYRef1
                    vSelTableRow("Measure5") = pYRef5
                    vSelTableRow("StartX") = pXMin
                    vSelTableRow("EndX") = pXMax
                    vSelTableRow.EndEdit()
                    vSelTableRow.AcceptChanges()

                    ' The whole parameter table, including the probe row edited above, is saved
                    ' under pr_tipId.
                    If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                        pr_dbFunc.SetSampleTypeParametersDT(pr_tipId, udgGrafico.SampleTypeParametersDT)
                        pr_dbFunc.CloseDB()
                    End If

                Case "REL", "REP"


                    'sample grafici (2,REL,REP)
                    vSelTableRow.BeginEdit()
                    vSelTableRow("Measure1") = pYRef1
                    vSelTableRow("Measure5") = pYRef5
                    vSelTableRow("Text1") = pYText1
                    vSelTableRow("Text2") = pYText2

                    ' This is the same cascade as for the probe row, but it uses the Ref values
                    ' instead of the P values.
                    If pYText2 = "" Then
                        vSelTableRow("Measure2") = DBNull.Value
                        vSelTableRow("Measure3") = DBNull.Value
                        vSelTableRow("Measure4") = DBNull.Value
                        vSelTableRow("Text3") = ""
                        vSelTableRow("Text4") = ""
                    ElseIf pYText3 = "" Then
                        vSelTableRow("Measure2") = pYRef2
                        vSelTableRow("Measure3") = DBNull.Value
                        vSelTableRow("Measure4") = DBNull.Value
                        vSelTableRow("Text3") = ""
                        vSelTableRow("Text4") = ""
                    ElseIf pYText4 = "" Then
                        vSelTableRow("Measure2") = pYRef2
                        vSelTableRow("Measure3") = pYRef3
                        vSelTableRow("Measure4") = DBNull.Value
                        vSelTableRow("Text3") = pYText3
                        vSelTableRow("Text4") = ""
                    Else
                        vSelTableRow("Measure2") = pYRef2
                        vSelTableRow("Measure3") = pYRef3
                        vSelTableRow("Measure4") = pYRef4
                        vSelTableRow("Text3") = pYText3
                        vSelTableRow("Text4") = pYText4
                    End If


                    Dim vGreen, vRed, vBlue As Integer

                    vGreen = pYColor1.G
                    vRed = pYColor1.R
                    vBlue = pYColor1.B
                    vSelTableRow("color1") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor2.G
                    vRed = pYColor2.R
                    vBlue = pYColor2.B
                    vSelTableRow("color2") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor3.G
                    vRed = pYColor3.R
                    vBlue = pYColor3.B
                    vSelTableRow("color3") = vBlue * 65536L + vGreen * 256L + vRed
                    vGreen = pYColor4.G
                    vRed = pYColor4.R
                    vBlue = pYColor4.B
                    vSelTableRow("color4") = vBlue * 65536L + vGreen * 256L + vRed
                    vSelTableRow("StartX") = pXMin
                    vSelTableRow("EndX") = pXMax
                    vSelTableRow.EndEdit()
                    vSelTableRow.AcceptChanges()


                    If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                        pr_dbFunc.SetSampleTypeParametersDT(pr_tipId, udgGrafico.SampleTypeParametersDT)
                        pr_dbFunc.CloseDB()
                    End If


                ' Key (pr_tipId, "SAT", "SAT"). Only measures 1 and 5 and the X range change.
                ' Other display modes can find a row through the "SAT" family, but they match no
                ' Case, so nothing is changed or saved.
                Case "SAT"
                    'sample grafici (2-X-SAT)
                    vSelTableRow.BeginEdit()
                    vSelTableRow("Measure1") = pYRef1
                    vSelTableRow("Measure5") = pYRef5
                    vSelTableRow("StartX") = pXMin
                    vSelTableRow("EndX") = pXMax
                    vSelTableRow.EndEdit()
                    vSelTableRow.AcceptChanges()
                    If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                        pr_dbFunc.SetSampleTypeParametersDT(pr_tipId, udgGrafico.SampleTypeParametersDT)
                        pr_dbFunc.CloseDB()
                    End If

                    'DIF
                Case "DIF"
                    ' DIF keeps two series only. Measure3 and Measure4, Text3 and Text4, and
                    ' colours 3 and 4 are left as stored.
                    vSelTableRow.BeginEdit()
                    vSelTableRow("Measure1") = pYRef1
                    vSelTableRow("Measure2") = pYRef2

                    vSelTableRow("Measure5") = pYRef5
                    vSelTableRow("Text1") = pYText1
                    vSelTableRow("Text2") = pYText2

                    Dim vGreen, vRed, vBlue As Integer


                    vGreen = pYColor1.G
                    vRed = pYColor1.R
                    vBlue = pYColor1.B
                    vSelTableRow("color1") = vBlue * 65536L + vGreen * 256L + vRed

                    vGreen = pYColor2.G
                    vRed = pYColor2.R
                    vBlue = pYColor2.B
                    vSelTableRow("color2") = vBlue * 65536L + vGreen * 256L + vRed

                    vSelTableRow("StartX") = pXMin
                    vSelTableRow("EndX") = pXMax
                    vSelTableRow.EndEdit()
                    vSelTableRow.AcceptChanges()
                    If pr_dbFunc.OpenDB(vFIXPath, "", "", "", "") Then
                        pr_dbFunc.SetSampleTypeParametersDT(pr_tipId, udgGrafico.SampleTypeParametersDT)
                        pr_dbFunc.CloseDB()
                    End If


            End Select
        End If


        ' The firmware version is compared component by component as a number when it parses as a
        ' version, otherwise as a string. Only iLIFE and iDRY devices at or above it are told to resynchronise.
        If (pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iLIFE" OrElse pr_daqDevice.GetParameter("DEVICEMODEL", False) = "iDRY") AndAlso
           daDAQConfiguration.VersionAtLeast(pr_daqDevice.GetParameter("ISERIESVER", False), "1.3.5") Then
            ' A new configuration always sends the first command. An existing one sends the reload
            ' command only when a sample-type save happened above.
            If pNew Then
                pr_daqDevice.Write("SYNCRO|4&0")
            Else
                If vTriggerReload Then
                    pr_daqDevice.Write("SYNCRO|11&0")
                End If
            End If
        End If

        ' The deferred start gets this popup's sample values and runs only after the rows are
        ' stored. Clearing the flag makes it run once.
        If pr_waitStart Then prs_startEvent(pr_waitAnalysisType, pr_waitProjectCode, pr_waitSubProject, pr_waitSampleType, pr_waitSample, pr_waitIPT, pSampleTime, pSampleMemories, pSampleMclMax)
        pr_waitStart = False

    End Sub


    ''' <summary>
    ''' Clears the popup's key filter before hiding it. When the cancel came from the
    ''' new-sample-type action while the start-analysis popup is in use, that popup is shown again.
    ''' </summary>
    Private Sub daqPopUpValue_OnCancel(ByVal pAction As String) Handles daqPopUpValue.OnCancel
        '--------------------------------------------------------------
        daqPopUpValue.FilterKeys = ""
        prs_hideDialog(daqPopUpValue)
        If pAction = "newsampletype" Then
            If pr_startVisible Then
                daqPopUpStartAnalysis.Visible = True
            End If
        End If
    End Sub

End Class
