' Stand-in for the laboratory instrument (not the maker's firmware): the device state and the
' replies to the requests that TeltaVan's daDAQRainbowBase.GetTxMsg builds, in the frames its
' parsers read. Written from those callers only. The links (TCP, serial, UDP) are in
' daInstrumentLinks.vb.

Public Class daInstrument

    ' Job word bits of the status frame.
    Public Const JOB_FCORUNNING As Integer = 1
    Public Const JOB_FCOWAITING As Integer = 2
    Public Const JOB_MCORUNNING As Integer = 4
    Public Const JOB_SATUPNOMEM As Integer = 8
    Public Const JOB_CALRUNNING As Integer = 256
    Public Const JOB_LAVRUNNING As Integer = 512
    Public Const JOB_SATAUTOEXIT As Integer = 8192
    Public Const JOB_STABLE As Integer = 16384
    Public Const JOB_CALIBRATED As Integer = 32768

    ' Status byte bits.
    Private Const ST_COOLER As Integer = 1
    Private Const ST_HEATER As Integer = 2
    Private Const ST_MEASURE1 As Integer = 4
    Private Const ST_PAUSE As Integer = 16
    Private Const ST_CLEANING As Integer = 32
    ' Set while the liquid level is right (the parsers read it inverted); on Alfa 2012 WIS it
    ' means charging, on DRY/iDRY lamp failure, so there it stays clear.
    Private Const ST_LEVELOK As Integer = 64
    Private Const ST_STANDBY As Integer = 128

    Private pr_lock As New Object
    Private pr_clock As Stopwatch = Stopwatch.StartNew()
    Private pr_lastTick As Double

    Private pr_model As String
    Private pr_version As Integer
    Private pr_revision As Integer
    Private pr_serial As String
    Private pr_mac As String
    Private pr_id As String
    Private pr_jobSeconds As Double

    Private pr_on As Boolean
    ' Where the operator put the probe: MEASURE (in the sample), PAUSE (rest) or CLEAN.
    Private pr_probe As String = "MEASURE"
    Private pr_standby As Boolean
    Private pr_defrost As Boolean
    Private pr_job As Integer
    Private pr_jobName As String = ""
    ' The analysis under way from its first start to the end of its measuring part (a SAT
    ' saturates, then measures as SAT).
    Private pr_analysisName As String = ""
    Private pr_charged As Boolean
    Private pr_fcoPrevious As String = ""
    Private pr_jobEnd As Double
    Private pr_jobStartMeasure As Decimal
    Private pr_measure As Decimal = 50D
    Private pr_sampleT As Decimal = 20D
    Private pr_counter As Integer
    Private pr_settings As New Dictionary(Of String, String)
    Private pr_deviceName As String = ""
    Private pr_syncItems As Integer
    Private pr_lastAnalysis As String = ""
    Private pr_lastStart As Decimal
    Private pr_lastEnd As Decimal
    Private pr_lastSamples As New List(Of Decimal)
    ' iLIFE/iDRY: the analysis the program handed over (STARTANALYSIS: type, project, sample
    ' type, sample), the analyses its history holds not yet read (window 5) and the event frame
    ' sent in place of the next status; the history request follows the status that shows the
    ' analysis ended.
    Private pr_analysis() As String
    Private pr_analysisStart As Date
    Private pr_history As New List(Of String)
    Private pr_event As String = ""
    Private pr_eventAfterStatus As String = ""

    ' LAN settings the search messages change.
    Private pr_lanSaved As Boolean
    Private pr_lanSettings As String = ""

    Public Sub New(ByVal pModel As String, ByVal pSerial As String, ByVal pMac As String, ByVal pJobSeconds As Double)
        pr_model = pModel
        pr_version = 4
        pr_revision = 30
        pr_serial = pSerial
        pr_mac = pMac
        pr_id = "0001"
        pr_jobSeconds = pJobSeconds
        ' Stored settings: the two hex fields of each SETxxx/CALIxx frame.
        pr_settings("SETTMP") = "00FA0000"
        pr_settings("SETTSB") = "00C80000"
        pr_settings("SETCKS") = "01F40000"
        pr_settings("SETSCA") = "00050000"
        pr_settings("SETFLG") = "00000000"
        pr_settings("SETVLX") = "00030000"
        pr_settings("SETMMC") = "00780000"
        pr_settings("SETTMC") = "000A0000"
        pr_settings("SETSMD") = "000001E0"
        pr_settings("SETPST") = "00000000"
        pr_settings("SETFCO") = "000A0000"
        pr_settings("SETCEL") = "C1010C19"
        pr_settings("SETMAT") = pSerial & "0C19"
        pr_settings("PADMCL") = "003C0000"
        pr_settings("PADMCC") = "00000000"
        pr_settings("PADCEL") = "001E0000"
        pr_settings("PAIST1") = "00010005"
        pr_settings("PAIST2") = "00320014"
        pr_settings("PAFLAG") = "01000000"
        pr_settings("GETCOL") = "3366CC"
    End Sub

    Public ReadOnly Property Mac As String
        Get
            Return pr_mac
        End Get
    End Property

    Public ReadOnly Property IsOn As Boolean
        Get
            SyncLock pr_lock
                Return pr_on
            End SyncLock
        End Get
    End Property

    Public ReadOnly Property JobName As String
        Get
            SyncLock pr_lock
                prs_advance()
                Return pr_jobName
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' The probe's position, moved by the operator's hand: MEASURE, PAUSE or CLEAN.
    ''' </summary>
    Public Property Probe As String
        Get
            SyncLock pr_lock
                Return pr_probe
            End SyncLock
        End Get
        Set(ByVal value As String)
            SyncLock pr_lock
                pr_probe = value.ToUpperInvariant()
                Console.WriteLine("instrument: probe {0}", pr_probe)
            End SyncLock
        End Set
    End Property

    Public ReadOnly Property LanSettings As String
        Get
            Return pr_lanSettings
        End Get
    End Property

#Region "time"

    ''' <summary>
    ''' Moves the device on to the present: the sample temperature towards the set point, the
    ''' measure falling while a job runs, the job ending when its time is over.
    ''' </summary>
    Private Sub prs_advance()
        Dim vNow As Double = pr_clock.Elapsed.TotalSeconds
        Dim vDt As Decimal = CDec(vNow - pr_lastTick)
        pr_lastTick = vNow
        If Not pr_on Then Return

        Dim vSet As Decimal = prf_signed(pr_settings("SETTMP").Substring(0, 4)) / 10D
        If pr_standby Then vSet = prf_signed(pr_settings("SETTSB").Substring(0, 4)) / 10D
        Dim vStep As Decimal = 0.5D * vDt
        If Math.Abs(pr_sampleT - vSet) <= vStep Then
            pr_sampleT = vSet
        ElseIf pr_sampleT < vSet Then
            pr_sampleT += vStep
        Else
            pr_sampleT -= vStep
        End If

        If pr_job <> 0 AndAlso (pr_job And JOB_FCOWAITING) = 0 Then
            ' A running analysis: the measure falls, one sample a second is kept.
            Dim vElapsed As Double = Math.Min(vNow, pr_jobEnd) - (pr_jobEnd - pr_jobSeconds)
            While pr_lastSamples.Count < Math.Floor(vElapsed) AndAlso pr_lastSamples.Count < 99
                pr_lastSamples.Add(prf_jobMeasure(pr_lastSamples.Count + 1))
            End While
            pr_measure = prf_jobMeasure(vElapsed)
            If vNow >= pr_jobEnd Then prs_endJob()
        Else
            ' At rest the measure drifts a little.
            pr_measure = 50D + CDec(Math.Round(Math.Sin(vNow / 5.0) * 0.5, 1))
        End If
    End Sub

    Private Function prf_jobMeasure(ByVal pSeconds As Double) As Decimal
        Return Math.Round(Math.Max(pr_jobStartMeasure - 10D, pr_jobStartMeasure - CDec(0.3 * pSeconds)), 1)
    End Function

    Private Sub prs_startJob(ByVal pName As String, ByVal pBit As Integer)
        pr_charged = False
        pr_jobName = pName
        pr_job = pBit
        pr_jobStartMeasure = pr_measure
        pr_jobEnd = pr_clock.Elapsed.TotalSeconds + pr_jobSeconds
        pr_lastSamples.Clear()
        Console.WriteLine("instrument: {0} started", pName)
    End Sub

    Private Sub prs_endJob()
        If pr_job = JOB_FCORUNNING Then
            ' The factor found (the measure's fall over the run, %/1.5) is shown in the status and
            ' waits for ACTFCO (kept) or RFUFCO (the previous one back).
            pr_fcoPrevious = pr_settings("SETFCO")
            pr_settings("SETFCO") = prf_hex4(CInt(Math.Min(99D, Math.Max(1D, Math.Round((pr_jobStartMeasure - pr_measure) / 1.5D * 10D))))) & "0000"
            pr_job = JOB_FCOWAITING
            Return
        End If
        pr_counter += 1
        pr_lastAnalysis = pr_jobName
        If pr_jobName <> "SAT" OrElse pr_job <> JOB_SATUPNOMEM Then pr_analysisName = ""
        pr_lastStart = pr_jobStartMeasure
        pr_lastEnd = pr_measure
        Console.WriteLine("instrument: {0} ended ({1} -> {2})", pr_jobName, pr_lastStart, pr_lastEnd)
        If pr_analysis IsNot Nothing Then
            ' The analysis goes into the history, and the program is asked to read it.
            pr_history.Add(prf_historyRecord())
            pr_analysis = Nothing
            pr_eventAfterStatus = "PADHIS" & prf_hex4(5) & prf_hex4(0) & "A0"
        End If
        pr_job = 0
        pr_jobName = ""
    End Sub

    ''' <summary>
    ''' STARTANALYSIS|type|project|sample type|sample|...: the device runs the analysis by itself
    ''' and answers it with STRANA (RUN, or ERR while another job runs) in place of the next status.
    ''' </summary>
    Private Sub prs_startAnalysis(ByVal pFields() As String)
        If pr_job <> 0 OrElse pFields.Length < 5 Then
            pr_event = "STRANA*ERR*WORKING*"
            Return
        End If
        prs_startJob(pFields(1), IIf(pFields(1) = "SAT", JOB_SATUPNOMEM, JOB_MCORUNNING))
        pr_analysis = pFields
        pr_analysisStart = Now
        pr_event = "STRANA*RUN*" & prf_text(pr_sampleT) & "," & prf_text(pr_sampleT - 2D) & "*"
    End Sub

    Private Sub prs_stopJob()
        If pr_job <> 0 Then Console.WriteLine("instrument: {0} stopped", pr_jobName)
        pr_analysis = Nothing
        pr_analysisName = ""
        pr_charged = False
        pr_job = 0
        pr_jobName = ""
    End Sub

#End Region

#Region "frames"

    Private Shared Function prf_signed(ByVal pHex As String) As Integer
        Return CInt(Convert.ToInt16(pHex, 16))
    End Function

    Private Shared Function prf_hex4(ByVal pValue As Integer) As String
        Return (pValue And &HFFFF).ToString("X4")
    End Function

    Private Shared Function prf_hex2(ByVal pValue As Integer) As String
        Return (pValue And &HFF).ToString("X2")
    End Function

    ''' <summary>
    ''' The 48-character status frame under the code given, A or N at 46.
    ''' </summary>
    Private Function prf_statusFrame(ByVal pCode As String, Optional ByVal pAck As String = "A") As String
        prs_advance()
        Dim vByte As Integer = 0
        Dim vSet As Decimal = prf_signed(pr_settings("SETTMP").Substring(0, 4)) / 10D
        If pr_on Then
            If pr_sampleT > vSet Then vByte = vByte Or ST_COOLER
            If pr_sampleT < vSet Then vByte = vByte Or ST_HEATER
            Select Case pr_probe
                Case "PAUSE" : vByte = vByte Or ST_PAUSE
                Case "CLEAN" : vByte = vByte Or ST_CLEANING
                Case Else : vByte = vByte Or ST_MEASURE1
            End Select
        Else
            vByte = vByte Or ST_PAUSE
        End If
        If pr_model <> "4" AndAlso pr_model <> "7" AndAlso pr_model <> "9" Then vByte = vByte Or ST_LEVELOK
        If pr_standby Then vByte = vByte Or ST_STANDBY
        If pr_defrost OrElse pr_jobName = "LAV" Then vByte = vByte Or ST_CLEANING
        Dim vJob As Integer = pr_job Or JOB_CALIBRATED
        If pr_on AndAlso pr_sampleT = vSet Then vJob = vJob Or JOB_STABLE
        ' The saturation's automatic exit, as SETFLG last set it (its first field).
        If prf_signed(pr_settings("SETFLG").Substring(0, 4)) <> 0 Then vJob = vJob Or JOB_SATAUTOEXIT
        ' The sample counter: the samples taken so far while a job runs, else the analyses done.
        Dim vCounter As Integer = If(pr_job <> 0, pr_lastSamples.Count, pr_counter)
        Return pCode.PadRight(6).Substring(0, 6) & "00" & "00" & prf_hex2(vByte) & prf_hex4(vJob) & "00" & _
               prf_hex4(CInt(pr_measure * 10D)) & prf_hex4(CInt(pr_sampleT * 100D)) & prf_hex4(CInt((pr_sampleT - 2D) * 100D)) & _
               prf_hex4(CInt(vSet * 10D)) & pr_settings("SETFCO").Substring(0, 4) & prf_hex4(vCounter) & prf_hex4(220) & pAck & "0"
    End Function

    Private Shared Function prf_text(ByVal pValue As Decimal) As String
        Return pValue.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' An analysis of the history (window 5): HISDAT*key*type*project*sample type*sample*start*end*
    ''' factor*start measure*end measure*precipitation*saturation temp*sample time s*sample temp*
    ''' samples (MC, "/" between them)*, times as yyyyMMddHHmmss.
    ''' </summary>
    Private Function prf_historyRecord() As String
        Dim vSamples As New List(Of String)
        For Each vSample In pr_lastSamples
            vSamples.Add(prf_text(vSample))
        Next
        Return "HISDAT*" & pr_counter.ToString("000000") & "*" & pr_analysis(1) & "*" & pr_analysis(2) & "*" & pr_analysis(3) & "*" & pr_analysis(4) & "*" & _
               pr_analysisStart.ToString("yyyyMMddHHmmss") & "*" & Now.ToString("yyyyMMddHHmmss") & "*" & _
               prf_text(Convert.ToInt32(pr_settings("SETFCO").Substring(0, 4), 16) / 10D) & "*" & prf_text(pr_lastStart) & "*" & prf_text(pr_lastEnd) & "*" & _
               prf_text(pr_lastStart - pr_lastEnd) & "*" & prf_text(pr_sampleT) & "*1*" & prf_text(pr_sampleT) & "*" & String.Join("/", vSamples) & "*"
    End Function

    Private Function prf_readstFrame() As String
        Return "READST" & "00" & (pr_version And 15).ToString("X1") & prf_hex2(pr_revision) & pr_serial & "19" & "0C" & pr_model & _
               "0000" & "0100" & "0000" & "0000" & "0100" & "0000" & "00" & "A0"
    End Function

    Private Function prf_analysisType() As String
        Select Case pr_lastAnalysis
            Case "MCO" : Return "00"
            Case "MCC" : Return "02"
            Case "FST" : Return "05"
            Case "IST" : Return "06"
            Case Else : Return "01"
        End Select
    End Function

    ''' <summary>
    ''' READAN: the last analysis and one data line for each of its samples.
    ''' </summary>
    Private Function prf_readanFrames() As String
        Dim vCount As Integer = Math.Min(pr_lastSamples.Count, 99)
        If pr_lastAnalysis = "" Then vCount = 0
        Dim vType As String = prf_analysisType()
        Dim vOut As New StringBuilder
        vOut.Append("READAN" & prf_hex2(vCount) & "00" & vType & "00000000" & pr_settings("SETFCO").Substring(0, 4) & "00" & _
                    prf_hex4(CInt(pr_lastStart * 10D)) & prf_hex4(CInt(pr_lastEnd * 10D)) & prf_hex4(CInt((pr_lastStart - pr_lastEnd) * 10D)) & _
                    prf_hex4(CInt(pr_sampleT * 100D)) & prf_hex4(1) & "A0" & vbCr)
        For i As Integer = 0 To vCount - 1
            Dim vLine As String = "READAD" & prf_hex2(i + 1) & vType & "00" & prf_hex4(CInt(pr_lastSamples(i) * 10D)) & _
                                  prf_hex4(CInt(pr_sampleT * 100D)) & "0000" & "00" & prf_hex4(0) & prf_hex4(0) & prf_hex4(CInt(pr_sampleT * 100D))
            vOut.Append(vLine.PadRight(46, "0"c) & "A0" & vbCr)
        Next
        Return vOut.ToString()
    End Function

    ''' <summary>
    ''' HISTRY: the echo of the window asked for, then its records (none kept here but the
    ''' analyses of window 5 not yet read, which are read with it), ended by the 999999 key.
    ''' </summary>
    Private Function prf_historyFrames(ByVal pWindow As String, ByVal pObject As String) As String
        Dim vOut As New StringBuilder
        vOut.Append("HISTRY" & pWindow & pObject & "A0" & vbCr)
        If Convert.ToInt32(pWindow, 16) = 5 Then
            For Each vRecord In pr_history
                vOut.Append(vRecord & vbCr)
            Next
            pr_history.Clear()
        End If
        vOut.Append("HISDAT*999999*END*" & vbCr)
        Return vOut.ToString()
    End Function

#End Region

#Region "requests"

    ''' <summary>
    ''' The reply to one CR-ended request line (without its CR), CR-ended lines, or "" for none.
    ''' </summary>
    Public Function Reply(ByVal pLine As String) As String
        SyncLock pr_lock
            Return prf_reply(pLine)
        End SyncLock
    End Function

    Private Function prf_reply(ByVal pLine As String) As String
        If pLine.StartsWith("SETTIME ") Then
            Return "SETTIME OK" & vbCr
        ElseIf pLine.StartsWith("SETDEV ") Then
            pr_deviceName = pLine.Substring(7)
            Return "SETDEV OK" & vbCr
        ElseIf pLine.StartsWith("SETNET ") Then
            Return "SETNET OK" & vbCr
        ElseIf pLine.StartsWith("SYNCRO") Then
            pr_syncItems += 1
            Return pLine.Split("|"c)(0) & "*OK*" & vbCr
        ElseIf pLine.StartsWith("STARTANALYSIS|") Then
            prs_startAnalysis(pLine.Split("|"c))
            Return prf_statusFrame("READMS") & vbCr
        ElseIf pLine.StartsWith("READANALYSIS|") OrElse pLine.StartsWith("PRESETANALYSIS|") Then
            Return prf_statusFrame("READMS") & vbCr
        End If
        If pLine.Length < 8 Then Return ""

        Dim vCode As String = pLine.Substring(0, 6)
        If pLine.Length >= 15 Then
            ' code + two 4-hex fields + [W|R] + station
            Return prf_fieldRequest(vCode, pLine.Substring(6, 4), pLine.Substring(10, 4), IIf(pLine.Length >= 16, pLine.Substring(14, 1), ""))
        End If

        ' code + W + station
        Select Case vCode
            Case "READMS"
                prs_advance()
                If pr_event > "" Then
                    Dim vEvent As String = pr_event
                    pr_event = ""
                    Return vEvent & vbCr
                End If
                Dim vStatus As String = prf_statusFrame("READMS")
                pr_event = pr_eventAfterStatus
                pr_eventAfterStatus = ""
                Return vStatus & vbCr
            Case "READST"
                Return prf_readstFrame() & vbCr
            Case "READAN"
                Return prf_readanFrames()
            Case "GETCOL"
                Return "GETCOL" & pr_settings("GETCOL") & vbCr
            Case "TURNON"
                If Not pr_on Then Console.WriteLine("instrument: on")
                pr_on = True
                pr_standby = False
                Return prf_statusFrame("TURNON") & vbCr
            Case "END-ON"
                Return prf_statusFrame("END-ON") & vbCr
            Case "TURNOF"
                prs_stopJob()
                pr_on = False
                pr_standby = False
                Console.WriteLine("instrument: off")
                Return prf_statusFrame("TURNOF") & vbCr
            Case "STBYON"
                prs_stopJob()
                pr_standby = True
                Console.WriteLine("instrument: standby")
                Return prf_statusFrame("STBYON") & vbCr
            Case "STYOFF"
                pr_standby = False
                Return prf_statusFrame("STYOFF") & vbCr
            Case "STRDEF"
                pr_defrost = Not pr_defrost
                Return prf_statusFrame("STRDEF") & vbCr
            Case "STPANA"
                prs_stopJob()
                Return prf_statusFrame("STPANA") & vbCr
            Case "RESETV"
                prs_stopJob()
                pr_defrost = False
                Return prf_statusFrame("RESETV") & vbCr
            Case "STRFCO"
                prs_startJob("FCO", JOB_FCORUNNING)
            Case "ACTFCO", "RFUFCO"
                If pr_job = JOB_FCOWAITING Then
                    If vCode = "ACTFCO" Then pr_counter += 1 Else pr_settings("SETFCO") = pr_fcoPrevious
                    pr_job = 0
                    pr_jobName = ""
                End If
            Case "STRMCO", "STRMCC", "STRFST", "STRIS2", "STRIS4"
                ' The first start charges the sample out and waits for the operator's
                ' confirmation; the start sent after it measures.
                If pr_job = 0 Then
                    If pr_analysisName = "" Then pr_analysisName = IIf(vCode.StartsWith("STRIS"), "IST", vCode.Substring(3))
                    If pr_charged Then
                        prs_startJob(pr_analysisName, JOB_MCORUNNING)
                    Else
                        pr_charged = True
                        Console.WriteLine("instrument: sample charged out")
                    End If
                End If
            Case "STRSAT"
                pr_analysisName = "SAT"
                prs_startJob("SAT", JOB_SATUPNOMEM)
            Case "STRDOS"
                ' The doser starts the measuring part of the analysis that waits for it.
                If pr_job = 0 Then prs_startJob(IIf(pr_analysisName > "", pr_analysisName, "MCO"), JOB_MCORUNNING) Else pr_jobEnd = pr_clock.Elapsed.TotalSeconds + pr_jobSeconds
            Case "STRTAR"
                prs_startJob("CAL", JOB_CALRUNNING)
            Case "STRLAV"
                prs_startJob("LAV", JOB_LAVRUNNING)
            Case "SCLDWN", "SCLUPP", "UPGRAD"
            Case "UPGRSW"
                Return "UPGRSW*WAITING*" & vbCr
            Case "CERPDF", "CERTXT", "LIQPDF", "PRYPDF"
                Return vCode & "*WAITING*" & vbCr
            Case Else
                Return ""
        End Select
        If vCode = "UPGRAD" Then Return "UPGRSW*WAITING*" & vbCr
        Return prf_statusFrame(vCode) & vbCr
    End Function

    ''' <summary>
    ''' Requests with two fields: settings (SETxxx, CALIxx) are stored on W and read back on R;
    ''' window and user-page commands are echoed; HISTRY lists a window.
    ''' </summary>
    Private Function prf_fieldRequest(ByVal pCode As String, ByVal pField1 As String, ByVal pField2 As String, ByVal pMode As String) As String
        Select Case pCode
            Case "HISTRY"
                Return prf_historyFrames(pField1, pField2)
            Case "CHKTAR"
                Return "CHKTAR" & prf_hex4(CInt(pr_measure * 10D)) & prf_hex4(CInt(pr_measure * 10D)) & "A0" & vbCr
            Case "CLOSEW"
                If pMode = "W" AndAlso Convert.ToInt32(pField1, 16) = 8 Then
                    ' Window 8 is the confirmation window: closed from the program, the analysis
                    ' waiting for it goes on.
                    If pr_job = 0 Then prs_startJob("MCO", JOB_MCORUNNING)
                End If
                If pMode = "W" AndAlso Convert.ToInt32(pField1, 16) = 0 Then
                    ' Window 0 is the i-series' switch-off screen: closed from the program, the
                    ' device switches off.
                    prs_stopJob()
                    pr_on = False
                    pr_standby = False
                    Console.WriteLine("instrument: off")
                End If
                If pMode = "W" Then Return prf_statusFrame("READMS") & vbCr
                Return "CLOSEW" & pField1 & pField2 & "A0" & vbCr
            Case "LOCKWD", "UNLOCK", "CHKWND"
                ' The program's window commands are answered with the status (TeltaVan frames them as READMS).
                If pMode = "W" Then Return prf_statusFrame("READMS") & vbCr
                Return pCode & pField1 & pField2 & "A0" & vbCr
            Case "GETINF"
                Return pCode & pField1 & pField2 & "A0" & vbCr
        End Select
        If pCode.StartsWith("SET") OrElse pCode.StartsWith("CALI") OrElse pCode.StartsWith("PA") Then
            If pMode = "W" Then
                pr_settings(pCode) = pField1 & pField2
                Console.WriteLine("instrument: {0} {1} set", pCode, pField1 & pField2)
            ElseIf Not pr_settings.ContainsKey(pCode) Then
                pr_settings(pCode) = prf_counterFields(pCode)
            End If
            Dim vValue As String = pr_settings(pCode)
            If pMode = "R" AndAlso (pCode = "SETCMC" OrElse pCode = "SETCST" OrElse pCode = "SETCML") Then vValue = prf_counterFields(pCode)
            ' A user-page parameter written from the program is answered with the status, as the
            ' window commands (TeltaVan frames them as READMS); read in the power-on chain, it is echoed.
            If pMode = "W" AndAlso pCode.StartsWith("PA") Then Return prf_statusFrame("READMS") & vbCr
            Return pCode & vValue & "A0" & vbCr
        End If
        Return ""
    End Function

    Private Function prf_counterFields(ByVal pCode As String) As String
        Select Case pCode
            Case "SETCMC", "SETCST", "SETCML"
                Return prf_hex4(pr_counter) & prf_hex4(pr_counter)
        End Select
        Return "00000000"
    End Function

    ''' <summary>
    ''' A downloaded document (GCERPD/GCERTX/GLIQPD/GPRYPD): the header with its size, then the
    ''' bytes. PDF kinds get a one-page PDF naming the device, the others plain text.
    ''' </summary>
    Public Function Download(ByVal pCode As String) As Byte()
        SyncLock pr_lock
            Dim vText As String = "Instrument " & pr_serial & " " & pCode.Substring(1) & " " & Now.ToString("yyyy-MM-dd HH:mm:ss")
            Dim vBody() As Byte
            If pCode.EndsWith("PD") Then
                vBody = prf_pdf(vText)
            Else
                vBody = Encoding.ASCII.GetBytes(vText & vbCrLf)
            End If
            Dim vHead() As Byte = Encoding.ASCII.GetBytes(pCode & "*" & vBody.Length & "*")
            Return vHead.Concat(vBody).ToArray()
        End SyncLock
    End Function

    Private Shared Function prf_pdf(ByVal pText As String) As Byte()
        Dim vContent As String = "BT /F1 12 Tf 50 780 Td (" & pText & ") Tj ET"
        Dim vObjects() As String = {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
            "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
            "<< /Length " & vContent.Length & " >>" & vbLf & "stream" & vbLf & vContent & vbLf & "endstream",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
        Dim vOut As New StringBuilder("%PDF-1.4" & vbLf)
        Dim vOffsets As New List(Of Integer)
        For i As Integer = 0 To vObjects.Length - 1
            vOffsets.Add(vOut.Length)
            vOut.Append((i + 1) & " 0 obj" & vbLf & vObjects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim vXref As Integer = vOut.Length
        vOut.Append("xref" & vbLf & "0 " & (vObjects.Length + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each vOffset In vOffsets
            vOut.Append(vOffset.ToString("0000000000") & " 00000 n " & vbLf)
        Next
        vOut.Append("trailer" & vbLf & "<< /Size " & (vObjects.Length + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & vXref & vbLf & "%%EOF" & vbLf)
        Return Encoding.ASCII.GetBytes(vOut.ToString())
    End Function

#End Region

#Region "LAN search"

    ''' <summary>
    ''' The reply to a UDP message of the LAN search, or Nothing. SET, SAVELAN and RESTORELAN
    ''' for this device's MAC change its LAN settings and have no reply. The search reply names
    ''' the model, serial, firmware version (third: RfPanelList compares it with 1.4.8 and 2.1.0)
    ''' and the hex id (last four characters, as RfNewPanel reads it).
    ''' </summary>
    Public Function LanReply(ByVal pMsg As String) As String
        SyncLock pr_lock
            If pMsg = "CHECKSTAB-SEARCH" Then
                Return "CHECKSTAB-INFO:" & pr_mac & IIf(pr_lanSaved, " >> ", " > ") & prf_modelName() & " " & _
                       pr_serial & " " & pr_version & "." & pr_revision & " " & pr_id
            ElseIf pMsg.StartsWith("CHECKSTAB-IPSEARCH-") Then
                Dim vMac As String = pMsg.Substring(19)
                If String.Equals(vMac, pr_mac, StringComparison.OrdinalIgnoreCase) Then Return "CHECKSTAB-MAC:" & vMac
            ElseIf pMsg.StartsWith("CHECKSTAB-SET:>") Then
                Dim vParts() As String = pMsg.Substring(15).Split(">"c)
                If vParts.Length >= 4 AndAlso String.Equals(vParts(0), pr_mac, StringComparison.OrdinalIgnoreCase) Then
                    pr_lanSettings = vParts(1) & " " & vParts(2) & " " & vParts(3)
                    Console.WriteLine("instrument: LAN set to {0} (kept on this machine's address)", pr_lanSettings)
                End If
            ElseIf pMsg.StartsWith("CHECKSTAB-SAVELAN:>") Then
                If String.Equals(pMsg.Substring(19), pr_mac, StringComparison.OrdinalIgnoreCase) Then pr_lanSaved = True
            ElseIf pMsg.StartsWith("CHECKSTAB-RESTORELAN:>") Then
                If String.Equals(pMsg.Substring(22), pr_mac, StringComparison.OrdinalIgnoreCase) Then
                    pr_lanSaved = False
                    pr_lanSettings = ""
                End If
            End If
            Return Nothing
        End SyncLock
    End Function

    Private Function prf_modelName() As String
        Select Case pr_model
            Case "1" : Return "Life"
            Case "2" : Return "CTRLT"
            Case "3" : Return "Life2012"
            Case "4" : Return "Alfa2012WIS"
            Case "5" : Return "Bath"
            Case "6" : Return "iLIFE"
            Case "7" : Return "iDRY"
            Case "8" : Return "iBATH"
            Case "9" : Return "DRY"
            Case Else : Return "Rainbow"
        End Select
    End Function

#End Region

End Class
