Imports TeltaVan.Interfaces
Imports TeltaVan.Devices.Data
Imports TeltaVan.Maths
Imports System.IO

Namespace Devices.Protocols
Partial Public MustInherit Class daDAQRainbowBase

    ''' <summary>
    ''' Holds the window number that the HISTRY echo announced. It picks the parser for each HISDAT
    ''' record that follows, and at the end of a power-on window it picks the PROCEDURESTATUS that
    ''' is written. Any value other than 1 to 4 falls to the analysis branch.
    ''' </summary>
    Private pr_histryWindow As Integer

#Region " ParseRxMsg "

    ''' <summary>
    ''' Reads one framed reply. pLastTxCommand is the command given to GetTxMsg and pRxStatus the
    ''' tag GetTxMsg returned for it; the tag picks the parser. The result is a daDAQCommStatus in
    ''' poutMsgData. poutMoreRxMsgStatus asks the link to wait for another reply under that tag,
    ''' poutTxCommand to send that command next after poutTxWait ms. A reply that does not belong
    ''' to the step returns False with poutRxError set, so the link sends again.
    ''' </summary>
    Public Function ParseRxMsg(ByVal pLastTxCommand As String, _
                               ByVal pRxStatus As String, _
                               ByVal pRxMsg As Object, _
                               ByRef poutMsgID As String, _
                               ByRef poutMsgData As Object, _
                               ByRef poutMoreDataIndex As Integer, _
                               ByRef poutMoreRxMsgStatus As String, _
                               ByRef poutTxCommand As String, _
                               ByRef poutTxWait As Integer, _
                               ByRef poutRxError As String) As Boolean Implements daStdProtocolInterface.ParseRxMsg

        ' prf_getCommand fills these from pLastTxCommand. Only vCmd (for example ON,
        ' CONFIGURATION, START, STOP, STATUS) steers the branches below.
        Dim vCmd As String = ""
        Dim vProc As String = ""
        Dim vPars As String = ""
        Dim vMsg As String
        Dim vError As String = ""
        Dim vStatus As String = ""
        ' prs_checkCheckStabCommands fills this only for READMS replies. It stays empty for an
        ' ordinary status frame.
        Dim vCheck As String = ""
        ' Stays Nothing unless a branch builds an event object. The common exit then adds
        ' DAQCOMMSTATUS to whatever object is here, so an event and the status travel together.
        Dim vData As daStdDataCommInterface = Nothing

        ' The tag goes back as the message id so the caller knows which step the reply answered.
        poutMsgID = pRxStatus
        poutMsgData = Nothing
        poutMoreDataIndex = 0
        poutMoreRxMsgStatus = ""
        ' Cleared on entry because each branch sets only the outputs it needs. An empty
        ' poutTxCommand on return means no follow-up command.
        poutTxCommand = ""
        poutTxWait = 0
        poutRxError = ""

        ' Returns False with poutRxError still empty.
        If pRxMsg Is Nothing Then Return False
        prf_getCommand(pLastTxCommand, vCmd, vProc, vPars)

        Try

            ' Downloads come as bytes (or as text when the link reads text) and go to the file.
            Select Case pRxStatus
                ' Handled before the text conversion and the log because these replies can arrive
                ' as a byte array.
                Case "GCERPD", "GCERTX", "GLIQPD", "GPRYPD"
                    Return prf_parseDownload(pRxStatus, pRxMsg, poutMsgData, poutMoreRxMsgStatus, poutRxError)
            End Select

            ' Every other tag treats the reply as text and logs it under COMM together with the
            ' command and the tag.
            vMsg = CStr(pRxMsg)
            WriteLog("COMM", "ParseRxMsg " & pLastTxCommand & " " & pRxStatus, vMsg)

            Select Case pRxStatus
                Case "TURNON", "TESTMODE"
                    ' Power-on: a full status frame means the device is up and the chain goes on to
                    ' READST. Anything else (the echo of the turn-on, a short counter frame, a NACK)
                    ' counts down pr_contatore; below 0 GetTxMsg sends the turn-on again.
                    If prf_isStatusFrame(vMsg) AndAlso vMsg.Substring(46, 1) = "A" AndAlso prf_applyREADMS(vMsg, False, vError) Then
                        ' 0 leaves prf_parseREADMS's short-frame fallback off, since that fallback
                        ' needs a value above 0.
                        pr_contatore = 0
                        ' Records the step reached. GetTxMsg reads PROCEDURESTATUS to pick what to
                        ' send next.
                        pr_data.SetParameter("PROCEDURESTATUS", "TURNON", False)
                    Else
                        pr_contatore -= 1
                    End If
                    ' Both outcomes report PWR ON and resend the same command. GetTxMsg then
                    ' decides from PROCEDURESTATUS and pr_contatore whether the chain advances or
                    ' the turn-on is repeated.
                    vStatus = "PWR ON"
                    poutTxCommand = pLastTxCommand

                Case "READST"
                    ' The serial is read before READST is applied so that a change can be seen. An
                    ' empty earlier serial, as on the first read, raises no event.
                    Dim vSerial As String = CStr(pr_data.GetParameter("SERIAL", False))
                    If Not prf_applyREADST(vMsg, vError) Then
                        ' No follow-up command is set, so the chain does not advance on a rejected
                        ' READST.
                        vStatus = prf_errorStatus(vError)
                    Else
                        vStatus = prf_chainStatus(vCmd)
                        If vSerial > "" AndAlso vSerial <> CStr(pr_data.GetParameter("SERIAL", False)) Then
                            ' The SERIAL CHANGED event rides in the same object that later
                            ' receives the chain status.
                            vData = New daDAQCommStatus
                            vData.SetParameter("DAQCOMMEVENT", "SERIAL CHANGED", False)
                        End If
                        ' Only the ON and CONFIGURATION chains move on. For other commands this
                        ' call does nothing.
                        prs_chainNext(vCmd, pLastTxCommand, "READST", poutTxCommand)
                    End If

                Case "CKS", "SCA", "TSB", "FLG", "VLX", "MMC", "TMC", "SMD", "PST", "TMP", "C1V", "C2V", "C1B", "C2B", _
                     "CEL", "CMC", "CST", "CML", "BSV", "SLV", "OFV", "BSB", "SLB", "OFB", "OFA", "MAT", "TAR"
                    ' Setting replies: SETxxx/CALIxx/CHKTAR, two hex fields, A or N, station digit.
                    If Not prf_applySetting(pRxStatus, vMsg, vError) Then
                        ' A refused setting is still a valid reply: it returns True with NACK, so
                        ' it is not sent again.
                        If vError = "" OrElse vError = "NACK" Then
                            vStatus = "NACK"
                        Else
                            ' Any other error, such as a frame that belongs to another setting,
                            ' returns False so the link sends again.
                            poutRxError = vError
                            Return False
                        End If
                    ElseIf vCmd = "START" Then
                        ' The tare check (CHKTAR) ends a probe calibration.
                        pr_data.SetParameter("PROCEDURESTATUS", "", False)
                        ' PROCEDURENAME is cleared first. prf_applyREADMS sets DEVICESTATUS only
                        ' while PROCEDURENAME is empty, so reapplying the last accepted frame
                        ' afterwards puts the device back on its own status.
                        pr_data.SetParameter("PROCEDURENAME", "", False)
                        If pr_lastReadmsOk > "" Then prf_applyREADMS(pr_lastReadmsOk, True, vError)
                        vStatus = "OK"
                    Else
                        ' Outside START, the reply advances the power-on or configuration chain,
                        ' or reports OK for a single command.
                        vStatus = prf_chainStatus(vCmd)
                        prs_chainNext(vCmd, pLastTxCommand, pRxStatus, poutTxCommand)
                    End If

                Case "GETCOL", "SETTIME", "SETDEV", "SETNET", "PADMCL", "PADCEL", "PAIST1", "PAIST2", "PAFLAG", "GETINF"
                    Dim vEvent As String = ""
                    Dim vData1 As String = ""
                    Dim vData2 As String = ""
                    Dim vValid As Boolean
                    Dim vReadms As String = ""
                    ' prs_parseCOMMAND splits the reply into an event name, two data fields and a
                    ' validity flag.
                    prs_parseCOMMAND(vMsg, pRxStatus, vEvent, vData1, vData2, vError, vValid, vReadms)
                    If Not vValid Then
                        ' An invalid reply without error text is reported as INVALID.
                        poutRxError = IIf(vError > "", vError, "INVALID")
                        Return False
                    End If
                    If vCmd = "ON" OrElse vCmd = "CONFIGURATION" Then
                        ' Inside a chain the read values are stored in the device data and the
                        ' chain moves to the next step.
                        prs_applyCommandReply(pRxStatus, vData1, vData2)
                        vStatus = prf_chainStatus(vCmd)
                        prs_chainNext(vCmd, pLastTxCommand, pRxStatus, poutTxCommand)
                    Else
                        ' Outside a chain, GETCOL still updates COLOR. Every reply is also
                        ' forwarded as an event with its two data fields, reporting RUNNING.
                        If pRxStatus = "GETCOL" Then prs_applyCommandReply(pRxStatus, vData1, vData2)
                        vData = New daDAQCommStatus
                        vData.SetParameter("DAQCOMMEVENT", vEvent, False)
                        vData.SetParameter("DAQCOMMDATA1", vData1, False)
                        vData.SetParameter("DAQCOMMDATA2", vData2, False)
                        vStatus = "RUNNING"
                    End If

                Case "HISTRY"
                    ' prf_parseHistoryReply sets the status, the wait-for-more tag and the next
                    ' command itself. Only a failure needs handling here.
                    If Not prf_parseHistoryReply(vCmd, pLastTxCommand, vMsg, vStatus, poutMoreRxMsgStatus, poutTxCommand, vError) Then
                        poutRxError = vError
                        Return False
                    End If

                Case "SYNCROPROJECT", "SYNCENDPROJECTS", "SYNCROSAMPLETYPE", "SYNCENDSAMPLETYPES", "SYNCROSAMPLETYPESET", "SYNCENDSAMPLETYPESSET"
                    ' The device answers each synchronised item; the end tags go out as status reads.
                    If prf_isStatusFrame(vMsg) Then prf_applyREADMS(vMsg, False, vError)
                    ' Inside a chain, PROCEDURESTATUS names the list just answered and the same
                    ' command is resent, so GetTxMsg can choose the next list.
                    If vCmd = "ON" OrElse vCmd = "CONFIGURATION" Then
                        Select Case pRxStatus
                            Case "SYNCROPROJECT" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO PROJECTS", False)
                            Case "SYNCENDPROJECTS" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO END PROJECTS", False)
                            Case "SYNCROSAMPLETYPE" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO SAMPLETYPES", False)
                            Case "SYNCENDSAMPLETYPES" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO END SAMPLETYPES", False)
                            Case "SYNCROSAMPLETYPESET" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO SAMPLETYPES SETTINGS", False)
                            Case "SYNCENDSAMPLETYPESSET" : pr_data.SetParameter("PROCEDURESTATUS", "SYNCRO END SAMPLETYPES SETTINGS", False)
                        End Select
                        vStatus = "PWR ON SYNCRONIZING"
                        poutTxCommand = pLastTxCommand
                    Else
                        ' A SYNCRO command goes on with the next item of the same list.
                        Select Case pRxStatus
                            ' Each item tag resends its own SYNCRO command for the next item. The
                            ' end tags fall to Case Else and report OK, which ends the
                            ' synchronisation.
                            Case "SYNCROPROJECT"
                                poutTxCommand = "SYNCRO|5&1"
                                vStatus = "SYNCRONIZING"
                            Case "SYNCROSAMPLETYPE"
                                poutTxCommand = "SYNCRO|4&1"
                                vStatus = "SYNCRONIZING"
                            Case "SYNCROSAMPLETYPESET"
                                poutTxCommand = "SYNCRO|11&1"
                                vStatus = "SYNCRONIZING"
                            Case Else
                                vStatus = "OK"
                        End Select
                    End If

                Case "ONUPGR"
                    ' The lock of window 0 before an upgrade at power-on.
                    pr_data.SetParameter("PROCEDURESTATUS", "START UPGRADE", False)
                    vStatus = "PWR ON"
                    poutTxCommand = pLastTxCommand

                Case "UPGRSW"
                    ' A TRANSFER* reply acknowledges one block. Any other reply answers the
                    ' upgrade request itself.
                    If vMsg.StartsWith("TRANSFER*") Then
                        Dim vEnd As Boolean
                        Dim vValid As Boolean
                        ' prs_parseUPGRSWTransfer reports validity and whether the device
                        ' signalled the end.
                        prs_parseUPGRSWTransfer(vMsg, pRxStatus, "", vError, vValid, vEnd)
                        If Not vValid Then
                            poutRxError = vError
                            Return False
                        End If
                        If vEnd Then
                            ' The device has the whole package and installs it.
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            ' Progress is forced to 100 and the upload type is cleared once the
                            ' device reports the end.
                            pr_data.SetParameter("UPGRADEPROGRESS", 100, False)
                            pr_uploadType = ""
                            vStatus = "UPGRADING"
                        ElseIf pr_upgradeEnd Then
                            ' Last block sent: wait for the device's END.
                            vStatus = "SENDING DEVICE UPGRADE"
                            ' No new block is sent. The link waits for another reply under UPGRSW
                            ' instead.
                            poutMoreRxMsgStatus = "UPGRSW"
                        Else
                            vStatus = "SENDING DEVICE UPGRADE"
                            ' Requests the next block.
                            poutTxCommand = "TRANSFER"
                        End If
                    Else
                        Dim vDisabled As Boolean
                        Dim vValid As Boolean
                        prs_parseUPGRSW(vMsg, pRxStatus, "", vError, vValid, vDisabled)
                        If Not vValid Then
                            poutRxError = vError
                            Return False
                        End If
                        ' A disabled upgrade, or no package path, ends the request as NACK and
                        ' clears the step.
                        If vDisabled OrElse pr_upgradePath = "" Then
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            vStatus = "NACK"
                        Else
                            pr_uploadType = "upgrade"
                            ' pr_upgradeEnd is cleared so that the TRANSFER* replies ask for
                            ' further blocks rather than waiting for the end.
                            pr_upgradeFile = Nothing
                            pr_upgradeEnd = False
                            pr_data.SetParameter("PROCEDURESTATUS", "SENDING UPGRADE", False)
                            pr_data.SetParameter("UPGRADEPROGRESS", 0, False)
                            vStatus = "SENDING DEVICE UPGRADE"
                            ' The first block is requested right after the device accepts.
                            poutTxCommand = "TRANSFER"
                        End If
                    End If

                Case "CERPDF", "CERTXT", "LIQPDF", "PRYPDF"
                    ' Same flow as the upgrade: TRANSFER* replies acknowledge blocks, and any
                    ' other reply answers the upload request.
                    If vMsg.StartsWith("TRANSFER*") Then
                        Dim vEnd As Boolean
                        Dim vValid As Boolean
                        prs_parseUploadTransfer(vMsg, pRxStatus, "", vError, vValid, vEnd)
                        If Not vValid Then
                            poutRxError = vError
                            Return False
                        End If
                        If vEnd Then
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            vStatus = "OK"
                        ElseIf pr_uploadEnd Then
                            vStatus = "RUNNING"
                            poutMoreRxMsgStatus = pRxStatus
                        Else
                            vStatus = "RUNNING"
                            poutTxCommand = "TRANSFER"
                        End If
                    Else
                        Dim vDisabled As Boolean
                        Dim vValid As Boolean
                        prs_parseUpload(vMsg, pRxStatus, "", vError, vValid, vDisabled)
                        If Not vValid Then
                            poutRxError = vError
                            Return False
                        End If
                        ' A disabled upload reports NACK and clears the step. Otherwise UPLOADING
                        ' starts and the first block is requested.
                        If vDisabled Then
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            vStatus = "NACK"
                        Else
                            pr_data.SetParameter("PROCEDURESTATUS", "UPLOADING", False)
                            vStatus = "RUNNING"
                            poutTxCommand = "TRANSFER"
                        End If
                    End If

                Case "READAN"
                    ' prf_parseAnalysisReply tells summary lines from sample lines through
                    ' pr_readanData and asks for more replies while samples remain.
                    If Not prf_parseAnalysisReply(vMsg, vStatus, poutMoreRxMsgStatus, vError) Then
                        ' A refused read reports NACK and returns True. Other errors return False,
                        ' so the link sends again.
                        If vError = "NACK" Then
                            vStatus = "NACK"
                        Else
                            poutRxError = vError
                            Return False
                        End If
                    End If

                Case "MCO", "IST", "MCC", "FST", "SAT", "MCL", "DIT", "CAL", "LAV", "FCO"
                    ' SET and GET under a procedure tag exchange a setting value, not a status
                    ' frame. In prf_applySetting only FCO has names; any other procedure tag comes
                    ' back as SYNC ERROR.
                    If vCmd = "SET" OrElse vCmd = "GET" Then
                        ' SET/GET of the correction factor.
                        If prf_applySetting(pRxStatus, vMsg, vError) Then
                            vStatus = "OK"
                        ElseIf vError = "" OrElse vError = "NACK" Then
                            vStatus = "NACK"
                        Else
                            poutRxError = vError
                            Return False
                        End If
                    ElseIf vMsg.StartsWith("PADHIS") Then
                        ' A history request from the device in place of the status: the procedure
                        ' goes on with the next read.
                        prf_executeCheckStabCommand("PADHIS", vMsg, vData)
                        poutMsgData = vData
                        poutTxCommand = pLastTxCommand
                        poutTxWait = 500
                        Return True
                    Else
                        ' prf_parseProcedureReply moves PROCEDURESTATUS through the steps and may
                        ' schedule the next command and a wait.
                        If Not prf_parseProcedureReply(pRxStatus, vCmd, pLastTxCommand, vMsg, vStatus, poutTxCommand, poutTxWait, vError) Then
                            poutRxError = vError
                            Return False
                        End If
                    End If

                Case "TURNOF"
                    ' Only an accepted status frame marks the device OFF.
                    If prf_applyREADMS(vMsg, False, vError) Then
                        pr_data.SetParameter("DEVICESTATUS", "OFF", False)
                        pr_data.SetParameter("PROCEDURESTATUS", "", False)
                        pr_data.SetParameter("PROCEDURENAME", "", False)
                        ' -1 matches the constructor's value and turns off prf_parseREADMS's
                        ' short-frame fallback again.
                        pr_contatore = -1
                        vStatus = "OK"
                    Else
                        ' A rejected frame reports NACK or INVALID, and the device status is left
                        ' as it was.
                        vStatus = prf_errorStatus(vError)
                    End If

                Case "READMS"
                    ' Status frames, and the frames the device sends in their place (window locks,
                    ' history requests, analysis events).
                    prs_checkCheckStabCommands(vMsg, vCheck)
                    ' The power-on chain's final read is recognised by the ON command while
                    ' DEVICESTATUS is still OFF.
                    If vCmd = "ON" AndAlso DirectCast(pr_data.GetParameter("DEVICESTATUS", False), String) = "OFF" Then
                        ' The last read of the power-on chain.
                        If prf_isStatusFrame(vMsg) Then
                            prf_applyREADMS(vMsg, True, vError)
                        ElseIf pr_lastReadmsOk > "" Then
                            ' When the reply is not a status frame, the last accepted frame stands
                            ' in for it. If no frame was ever accepted, nothing is applied and
                            ' vError stays empty, so the chain still ends OK.
                            prf_applyREADMS(pr_lastReadmsOk, True, vError)
                        End If
                        If vError = "NACK" OrElse vError = "INVALID" Then
                            vStatus = vError
                        Else
                            ' 0 does not yet enable the short-frame fallback in prf_parseREADMS,
                            ' which needs a value above 0.
                            pr_contatore = 0
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            vStatus = "OK"
                        End If
                    ElseIf vCheck > "" Then
                        ' Device-initiated frames are handed over as the data object without a
                        ' status, and no command follows.
                        prf_executeCheckStabCommand(vCheck, vMsg, vData)
                        poutMsgData = vData
                        Return True
                    Else
                        ' Only an acknowledged status frame after STOP clears the procedure.
                        ' prf_applyREADMS then sets DEVICESTATUS from the frame, because
                        ' PROCEDURENAME is empty.
                        If vCmd = "STOP" AndAlso prf_isStatusFrame(vMsg) AndAlso vMsg.Substring(46, 1) = "A" Then
                            ' The analysis is stopped: the device goes back to its own status.
                            pr_data.SetParameter("PROCEDURESTATUS", "", False)
                            pr_data.SetParameter("PROCEDURENAME", "", False)
                        End If
                        ' NODOS is still a success of prf_applyREADMS, so it is reported in place
                        ' of OK.
                        If prf_applyREADMS(vMsg, True, vError) Then
                            If vError = "NODOS" Then vStatus = "NODOS" Else vStatus = "OK"
                            Select Case vCmd
                                Case "CONFIGURATION"
                                    pr_data.SetParameter("PROCEDURESTATUS", "", False)
                                Case "OFF"
                                    ' The stop of any analysis comes first, then the turn-off.
                                    If pr_data.GetParameter("PROCEDURESTATUS", False) <> "TURNOF" Then
                                        pr_data.SetParameter("PROCEDURESTATUS", "TURNOF", False)
                                        poutTxCommand = pLastTxCommand
                                    End If
                                Case "STATUS", "ACCEPT"
                                    ' A poll, or the confirmation that lets the device go on,
                                    ' ends nothing: the device is running. "OK" is kept for a
                                    ' command that completes (daDAQDevice saves a procedure on it).
                                    vStatus = "RUNNING"
                                    ' A procedure the program runs takes its next step after each poll, so that
                                    ' between its steps the link is free for a command the user queued (STOP).
                                    If vCmd = "STATUS" AndAlso CStr(pr_data.GetParameter("PROCEDURENAME", False)) > "" AndAlso CStr(pr_data.GetParameter("DEVICESTATUS", False)) = "WORKING" Then poutTxCommand = "START&" & CStr(pr_data.GetParameter("PROCEDURENAME", False))
                                Case "RESET"
                                    ' A reset command reports its own status instead of OK.
                                    vStatus = "DEVICE RESET"
                                Case "MCLRES", "DITRES"
                                    ' A resumed MCL or DIT goes on with its dosing reads.
                                    vStatus = "RUNNING"
                                    ' The next dosing read goes out after 1000 ms under the stored
                                    ' procedure name.
                                    poutTxCommand = "START&" & CStr(pr_data.GetParameter("PROCEDURENAME", False))
                                    poutTxWait = 1000
                            End Select
                        Else
                            vStatus = prf_errorStatus(vError)
                        End If
                    End If

                Case Else
                    ' A tag with no branch here means the reply does not belong to the step. The
                    ' link sends again.
                    poutRxError = "SYNC ERROR"
                    Return False
            End Select

            ' Branches that built no event get a plain status object. An event object keeps its
            ' fields and also receives DAQCOMMSTATUS.
            If vData Is Nothing Then vData = New daDAQCommStatus
            vData.SetParameter("DAQCOMMSTATUS", vStatus, False)
            poutMsgData = vData
            Return True

        Catch ex As Exception
            ' A frame the parsers cannot take is answered as an error, so the link sends again.
            poutRxError = "ParseRxMsg::: Catched Error :::" & ex.Message
            ' The exception is also logged with the command and the tag.
            WriteLog("EXCEPTION", "ParseRxMsg " & pLastTxCommand & " " & pRxStatus, ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A status frame: six-letter code, fields up to position 45, A or N at 46.
    ''' </summary>
    Private Function prf_isStatusFrame(ByVal pMsg As String) As Boolean
        ' Needs at least 47 characters, because position 46 is the 47th. A 46-character frame, or
        ' Nothing, gives False.
        Return pMsg IsNot Nothing AndAlso pMsg.Length >= 47 AndAlso (pMsg.Substring(46, 1) = "A" OrElse pMsg.Substring(46, 1) = "N")
    End Function

    Private Function prf_errorStatus(ByVal pError As String) As String
        ' prf_parseREADMS sets NACK on entry and returns it for short or unacknowledged frames.
        ' prf_applySetting can leave the error empty, so an empty error counts as a refusal too.
        If pError = "NACK" OrElse pError = "" Then Return "NACK"
        ' Anything else, such as INVALID for a bad saturation code or an exception text, is
        ' reported as INVALID.
        Return "INVALID"
    End Function

    ''' <summary>
    ''' The status a reply of the power-on or configuration chain reports.
    ''' </summary>
    Private Function prf_chainStatus(ByVal pCmd As String) As String
        Select Case pCmd
            Case "ON"
                Return "PWR ON"
            Case "CONFIGURATION"
                Return "SYNCRONIZING"
        End Select
        ' Commands outside the two chains report OK.
        Return "OK"
    End Function

    ''' <summary>
    ''' In the power-on and configuration chains the step just answered becomes PROCEDURESTATUS,
    ''' which GetTxMsg reads to pick the next step, and the same command is sent again.
    ''' </summary>
    Private Sub prs_chainNext(ByVal pCmd As String, ByVal pLastTxCommand As String, ByVal pStep As String, ByRef poutTxCommand As String)
        If pCmd = "ON" OrElse pCmd = "CONFIGURATION" Then
            ' Writing the answered step lets GetTxMsg, which reads PROCEDURESTATUS, choose the
            ' step after it.
            pr_data.SetParameter("PROCEDURESTATUS", pStep, False)
            poutTxCommand = pLastTxCommand
        End If
    End Sub

    ''' <summary>
    ''' Parses a status frame into the status parameters. With pSetDeviceStatus the device status
    ''' and step follow the frame too, unless a procedure driven from here is running.
    ''' poutError is "", "NODOS", "NACK" or the parser's error.
    ''' </summary>
    Protected Function prf_applyREADMS(ByVal pMsg As String, ByVal pSetDeviceStatus As Boolean, ByRef poutError As String) As Boolean
        ' These locals receive every output of prf_parseREADMS. On its short-frame default path
        ' many outputs are not set, so they keep these initial values: 0, False or an empty
        ' string.
        Dim vCommand As String = ""
        Dim vJob As String = ""
        Dim vSatInf, vSatSup As Decimal
        Dim vAutoExit, vStable, vCalOk, vCooler, vHeater, vLevel, vStandBy As Boolean
        Dim vProbe As String = ""
        Dim vScale As String = ""
        Dim vMeasure, vSampleT, vBathT, vSetT, vFactor, vRoomT As Decimal
        Dim vCounter As Integer
        Dim vCharging, vCharged, vDefrost, vLampFail, vTuning, vACInfo, v230 As Boolean

        ' On failure no parameter is written, so the device data keeps the previous frame's
        ' values.
        If Not prf_parseREADMS(pMsg, poutError, vCommand, vJob, vSatInf, vSatSup, vAutoExit, vStable, vCalOk, vCooler, vHeater, _
                               vProbe, vLevel, vStandBy, vScale, vMeasure, vSampleT, vBathT, vSetT, vFactor, vCounter, vRoomT, _
                               vCharging, vCharged, vDefrost, vLampFail, vTuning, vACInfo, v230) Then
            Return False
        End If

        ' Example: on the short-frame default path vMeasure stays 0 and vScale stays empty, so
        ' MEASURE becomes 0 and MEASURESCALE becomes empty.
        pr_data.SetParameter("COOLERON", vCooler, False)
        pr_data.SetParameter("HEATERON", vHeater, False)
        pr_data.SetParameter("PROBEPOSITION", vProbe, False)
        pr_data.SetParameter("LEVELON", vLevel, False)
        pr_data.SetParameter("MEASURESCALE", vScale, False)
        pr_data.SetParameter("MEASURE", vMeasure, False)
        pr_data.SetParameter("SAMPLETEMPERATURE", vSampleT, False)
        pr_data.SetParameter("BATHTEMPERATURE", vBathT, False)
        pr_data.SetParameter("ROOMTEMPERATURE", vRoomT, False)
        pr_data.SetParameter("SAMPLECOUNTER", vCounter, False)
        pr_data.SetParameter("CHARGING", vCharging, False)
        pr_data.SetParameter("CHARGED", vCharged, False)
        pr_data.SetParameter("LIGHTFAIL", vLampFail, False)
        pr_data.SetParameter("TUNING", vTuning, False)
        pr_data.SetParameter("ACINFO", vACInfo, False)
        pr_data.SetParameter("AC230", v230, False)
        pr_data.SetParameter("SAMPLETEMPERATURESTABILITY", vStable, False)
        pr_data.SetParameter("CORRECTIONFACTOR", vFactor, False)
        pr_data.SetParameter("SATURATIONAUTOEXIT", vAutoExit, False)
        pr_data.SetParameter("PROBECALIBRATIONOK", vCalOk, False)

        ' The device status follows the frame only while no procedure is driven from here, that is
        ' while PROCEDURENAME is empty.
        If pSetDeviceStatus AndAlso CStr(pr_data.GetParameter("PROCEDURENAME", False)) = "" Then
            Dim vDevice As String
            ' Order sets priority. For example, a set standby bit together with job FCORUNNING
            ' gives STANDBY, not WORKING.
            If vStandBy Then
                vDevice = "STANDBY"
            ElseIf vDefrost Then
                vDevice = "DEFROST"
            ElseIf vJob = "FCOWAITING" OrElse vJob = "SATWAITING" Then
                vDevice = "WAITING"
            ElseIf vJob > "" Then
                vDevice = "WORKING"
            Else
                vDevice = "RUNNING"
            End If
            pr_data.SetParameter("DEVICESTATUS", vDevice, False)
            pr_data.SetParameter("DEVICESTATUSSTEP", vJob, False)
        ElseIf pSetDeviceStatus Then
            ' During a procedure only the step follows the frame, and a step starting with
            ' MINICONTACT, set by the MCL or DIT procedure, is kept.
            If CStr(pr_data.GetParameter("DEVICESTATUSSTEP", False)).StartsWith("MINICONTACT") = False Then
                pr_data.SetParameter("DEVICESTATUSSTEP", vJob, False)
            End If
        End If
        ' Stored for prf_parseProcedureReply, which watches for CALRUNNING and for any job during
        ' the dosing step.
        pr_readmsJob = vJob
        Return True
    End Function

    Private pr_readmsJob As String = ""
    ''' <summary>
    ''' True while READANDATA lines are still expected. It decides which parser the next READAN
    ''' reply goes to.
    ''' </summary>
    Private pr_readanData As Boolean

    ''' <summary>
    ''' READST: firmware, serial, build date, model and probe calibration.
    ''' </summary>
    Protected Function prf_applyREADST(ByVal pMsg As String, ByRef poutError As String) As Boolean
        Dim vCommand As String = ""
        Dim vVersion, vRevision, vYear, vMonth, vSBias, vSSlope, vBBias, vBSlope As Int16
        Dim vSerial As String = ""
        Dim vModel As String = ""
        Dim vSOffset, vBOffset, vNTC As Decimal
        Dim vMagic As Boolean = False

        ' The flag passed to the parser stays False unless MAGICENABLED has been set.
        If pr_data.GetParameter("MAGICENABLED", False) IsNot Nothing Then vMagic = CBool(pr_data.GetParameter("MAGICENABLED", False))
        If Not prf_parseREADST(pMsg, vMagic, poutError, vCommand, vVersion, vRevision, vSerial, vYear, vMonth, vModel, _
                               vSBias, vSSlope, vSOffset, vBBias, vBSlope, vBOffset, vNTC) Then
            Return False
        End If
        ' DEVICEMODEL, VERSION and REVISION are what prf_parseREADMS reads to choose the meaning
        ' of the status bits. Until READST has been applied, those rules have no model to go by.
        pr_data.SetParameter("VERSION", vVersion, False)
        pr_data.SetParameter("REVISION", vRevision, False)
        pr_data.SetParameter("SERIAL", vSerial, False)
        pr_data.SetParameter("CREATINGYEAR", vYear, False)
        pr_data.SetParameter("CREATINGMONTH", vMonth, False)
        pr_data.SetParameter("DEVICEMODEL", vModel, False)
        pr_data.SetParameter("SAMPLEPROBEBIAS", vSBias, False)
        pr_data.SetParameter("SAMPLEPROBESLOPE", vSSlope, False)
        pr_data.SetParameter("SAMPLEPROBEOFFSET", vSOffset, False)
        pr_data.SetParameter("BATHPROBEBIAS", vBBias, False)
        pr_data.SetParameter("BATHPROBESLOPE", vBSlope, False)
        pr_data.SetParameter("BATHPROBEOFFSET", vBOffset, False)
        pr_data.SetParameter("NTCOFFSET", vNTC, False)
        Return True
    End Function

    ''' <summary>
    ''' Setting replies: the tag names the parameters prf_parseDATA reads from the frame. False
    ''' with poutError "" or "NACK" for a refused setting, another text for a frame of another
    ''' setting.
    ''' </summary>
    Protected Function prf_applySetting(ByVal pTag As String, ByVal pMsg As String, ByRef poutError As String) As Boolean
        Dim vNames() As String
        ' Each tag names the parameters whose values prf_parseDATA looks for in the frame. The
        ' names are also the device-data keys the values are stored under.
        Select Case pTag
            Case "CKS" : vNames = New String() {"CELLCONSTANT"}
            Case "SCA" : vNames = New String() {"SATDIFLIMIT"}
            Case "TSB" : vNames = New String() {"STANDBYTEMPERATURE"}
            Case "FLG" : vNames = New String() {"SATURATIONAUTOEXIT", "FREEZERON"}
            Case "VLX" : vNames = New String() {"BATHSPEED"}
            Case "MMC" : vNames = New String() {"MCOMEMORIES"}
            Case "TMC" : vNames = New String() {"MCOSAMPLETIME"}
            Case "SMD" : vNames = New String() {"SATURATIONBOTTOMTEMPERATURE", "SATURATIONTOPTEMPERATURE"}
            Case "PST" : vNames = New String() {"SATURATION0FACTOR", "SATURATION4FACTOR"}
            Case "TMP" : vNames = New String() {"WORKINGTEMPERATURE"}
            Case "C1V" : vNames = New String() {"SAMPLEPROBEFIRSTCALPOINT"}
            Case "C2V" : vNames = New String() {"SAMPLEPROBESECONDCALPOINT"}
            Case "C1B" : vNames = New String() {"BATHPROBEFIRSTCALPOINT"}
            Case "C2B" : vNames = New String() {"BATHPROBESECONDCALPOINT"}
            Case "CEL" : vNames = New String() {"CELLSERIAL", "CELLMONTH", "CELLYEAR"}
            Case "CMC" : vNames = New String() {"PROBEMCOANALYSISNUMBER", "DEVICEMCOANALYSISNUMBER"}
            Case "CST" : vNames = New String() {"PROBESATANALYSISNUMBER", "DEVICESATANALYSISNUMBER"}
            Case "CML" : vNames = New String() {"PROBEMCLANALYSISNUMBER", "DEVICEMCLANALYSISNUMBER"}
            Case "BSV" : vNames = New String() {"SAMPLEPROBEBIAS"}
            Case "SLV" : vNames = New String() {"SAMPLEPROBESLOPE"}
            Case "OFV" : vNames = New String() {"SAMPLEPROBEOFFSET"}
            Case "BSB" : vNames = New String() {"BATHPROBEBIAS"}
            Case "SLB" : vNames = New String() {"BATHPROBESLOPE"}
            Case "OFB" : vNames = New String() {"BATHPROBEOFFSET"}
            Case "OFA" : vNames = New String() {"NTCOFFSET"}
            Case "MAT" : vNames = New String() {"SERIAL", "CREATINGMONTH", "CREATINGYEAR"}
            Case "FCO" : vNames = New String() {"CORRECTIONFACTOR"}
            Case "TAR" : vNames = New String() {"SAMPLECALBEFORE", "SAMPLECALAFTER"}
            Case Else
                ' Any tag not listed, including procedure tags other than FCO, returns SYNC ERROR.
                poutError = "SYNC ERROR"
                Return False
        End Select

        ' One slot per name.
        Dim vValues(vNames.Length - 1) As Object
        Dim vValid As Boolean
        ' All values are parsed before any is stored, so a frame that fails on its second field
        ' leaves the first field's parameter unchanged too.
        For i As Integer = 0 To vNames.Length - 1
            vValues(i) = prf_parseDATA(pMsg, vNames(i), poutError, vValid)
            If Not vValid Then
                ' A frame with N at 14 is the device refusing the setting.
                If poutError = "" AndAlso pMsg.Length >= 15 AndAlso pMsg.Substring(14, 1) = "N" Then poutError = "NACK"
                Return False
            End If
        Next
        For i As Integer = 0 To vNames.Length - 1
            ' Values the device data has no place for (the cell's month and year) are read and
            ' dropped.
            If pr_data.IsParameter(vNames(i)) Then pr_data.SetParameter(vNames(i), vValues(i), False)
        Next
        ' True only when every named field parsed.
        Return True
    End Function

    ''' <summary>
    ''' Replies to the reads of the user-page parameters and of the colour. The fields carry the
    ''' same coding GetTxMsg uses to write them.
    ''' </summary>
    Protected Sub prs_applyCommandReply(ByVal pTag As String, ByVal pData1 As String, ByVal pData2 As String)
        ' A conversion failure is logged as a warning. Parameters already written stay: for PAIST1
        ' with a bad second field, ISTCUPENABLED is set but ISTCWAITINGTIME is not.
        Try
            Select Case pTag
                Case "GETCOL"
                    pr_data.SetParameter("COLOR", pData1, False)
                Case "PADMCL"
                    ' Hex field. For example, "0E10" gives 3600.
                    pr_data.SetParameter("MCLDURATION", Convert.ToInt32(pData1, 16), False)
                Case "PADCEL"
                    pr_data.SetParameter("PROBECALIBRATIONDURATION", Convert.ToInt16(pData1, 16), False)
                Case "PAIST1"
                    ' Enabled only for exactly "0001". Any other text, including "1", gives False.
                    pr_data.SetParameter("ISTCUPENABLED", pData1 = "0001", False)
                    pr_data.SetParameter("ISTCWAITINGTIME", Convert.ToInt16(pData2, 16), False)
                Case "PAIST2"
                    ' Signed 16-bit hex in tenths. For example, "FFEC" gives -20 and so -2.0, and
                    ' "00FA" gives 25.0.
                    pr_data.SetParameter("ISTCUPTEMP", CDec(Convert.ToInt16(pData1, 16)) / 10, False)
                    pr_data.SetParameter("ISTCDOWNTEMP", CDec(Convert.ToInt16(pData2, 16)) / 10, False)
                Case "PAFLAG"
                    If pData1.Length >= 4 Then
                        ' Characters 1 and 3 of a four-character field are flags. For example,
                        ' "0101" sets both to True, and "0100" enables only the dispenser.
                        pr_data.SetParameter("DISPENSERENABLED", pData1.Substring(1, 1) = "1", False)
                        pr_data.SetParameter("SIMSTABILAB", pData1.Substring(3, 1) = "1", False)
                    End If
                    If pData2.Length >= 1 Then pr_data.SetParameter("BEKERCLOSED", pData2.Substring(0, 1) = "1", False)
            End Select
        Catch ex As Exception
            WriteLog("WARNING", "prs_applyCommandReply " & pTag, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' HISTRY: first the echo of the request (HISTRY, or HISDIS when the window has no
    ''' history), then one HISDAT line per record until the key 999999. Window 1 holds cells,
    ''' 2 calibrations, 3 sample types, 4 projects, 5 analyses.
    ''' </summary>
    Private Function prf_parseHistoryReply(ByVal pCmd As String, ByVal pLastTxCommand As String, ByVal pMsg As String, _
                                           ByRef poutStatus As String, ByRef poutMoreRxMsgStatus As String, ByRef poutTxCommand As String, _
                                           ByRef poutError As String) As Boolean
        Dim vEvent As String = ""
        Dim vData1 As String = ""
        Dim vData2 As String = ""
        Dim vValid As Boolean
        Dim vFlag As Boolean
        Dim vEnd As Boolean

        ' The status depends on whether the read belongs to the power-on chain or stands alone.
        If pCmd = "ON" Then
            poutStatus = "PWR ON SYNCRONIZING"
        Else
            poutStatus = "SYNCRONIZING"
        End If

        If pMsg.StartsWith("HISTRY") OrElse pMsg.StartsWith("HISDIS") Then
            ' prs_parseHISTORY fills the window number (hex) into vData1, and sets vFlag when the
            ' window has nothing to send.
            prs_parseHISTORY(pMsg, "HISTRY", vEvent, vData1, vData2, poutError, vValid, vFlag)
            If Not vValid Then
                If poutError = "" Then poutError = "INVALID"
                Return False
            End If
            ' For example, "05" gives window 5, the analyses.
            pr_histryWindow = Convert.ToInt32(vData1, 16)
            ' Cleared so that an analysis saved during an earlier window is not reported at the
            ' end of this one.
            pr_histryAnalysisSaved = False
            If vFlag Then
                ' An empty window goes straight to the end handling below.
                vEnd = True
            Else
                ' Otherwise the link waits for the HISDAT records under the same tag.
                poutMoreRxMsgStatus = "HISTRY"
                Return True
            End If
        ElseIf pMsg.StartsWith("HISDAT") Then
            Select Case pr_histryWindow
                Case 1
                    prs_parseCellHISTORY(pMsg, "HISTRY", vEvent, vData1, vData2, poutError, vValid, vEnd)
                Case 2
                    prs_parseCalibrationHISTORY(pMsg, "HISTRY", vEvent, vData1, vData2, poutError, vValid, vEnd)
                Case 3
                    prs_parseSampleTypesHISTORY(pMsg, "HISTRY", vEvent, vData1, vData2, poutError, vValid, vEnd)
                Case 4
                    prs_parseProjectsHISTORY(pMsg, "HISTRY", vEvent, vData1, vData2, poutError, vValid, vEnd)
                Case Else
                    ' Analyses: each record is saved, and its id kept for LoadAnalysis.
                    Dim vFields() As String = pMsg.Split("*"c)
                    ' The record needs at least a key field after the tag.
                    vValid = vFields.Length > 1
                    If vValid Then
                        ' A string comparison. For example, "000123" sorts below "999999" and is
                        ' saved, while "999999" ends the window without being saved.
                        vEnd = vFields(1) >= "999999"
                        If Not vEnd Then prs_saveAnalysisHISTORY(vFields)
                    Else
                        poutError = "INVALID"
                    End If
            End Select
            If Not vValid Then
                If poutError = "" Then poutError = "INVALID"
                Return False
            End If
            ' Each record but the last keeps the link waiting under HISTRY.
            If Not vEnd Then
                poutMoreRxMsgStatus = "HISTRY"
                Return True
            End If
        Else
            ' A reply that is neither an echo nor a record does not belong to this step.
            poutError = "SYNC ERROR"
            Return False
        End If

        ' End of this window's history.
        If pr_dbEnabled AndAlso pr_dbFunctions.IsOpened() Then pr_dbFunctions.CloseDB()
        ' During power-on, the window just read becomes PROCEDURESTATUS and the same command is
        ' resent, so GetTxMsg can ask for the next window.
        If pCmd = "ON" Then
            Select Case pr_histryWindow
                Case 1 : pr_data.SetParameter("PROCEDURESTATUS", "CELL HISTORY", False)
                Case 2 : pr_data.SetParameter("PROCEDURESTATUS", "CALIBRATION HISTORY", False)
                Case 3 : pr_data.SetParameter("PROCEDURESTATUS", "SAMPLE TYPES", False)
                Case 4 : pr_data.SetParameter("PROCEDURESTATUS", "PROJECTS", False)
                Case Else : pr_data.SetParameter("PROCEDURESTATUS", "GET ANALYSIS", False)
            End Select
            poutTxCommand = pLastTxCommand
        ElseIf pr_histryAnalysisSaved Then
            ' An analysis read from the history: daDAQDevice loads it (HISTRYID) and reports it saved;
            ' a status read follows, whose RUNNING gives back the command flags the reading cleared.
            pr_histryAnalysisSaved = False
            poutStatus = "END"
            poutTxCommand = "STATUS"
        Else
            ' A window read outside power-on, or one that saved no analysis, simply reports OK.
            poutStatus = "OK"
        End If
        Return True
    End Function

    ''' <summary>
    ''' prs_saveAnalysisHISTORY sets this. The end of a window reads it and clears it.
    ''' </summary>
    Private pr_histryAnalysisSaved As Boolean

    ''' <summary>
    ''' An analysis record of the history (window 5): HISDAT*key*type*project*sample type*sample*
    ''' start*end*factor*start measure*end measure*precipitation*saturation temp*sample time*
    ''' sample temp*MC values ("/" between them)*, times as yyyyMMddHHmmss. It is saved with
    ''' SaveAnalysisHeader (the subproject the panel set) and SaveAnalysisSample, and the new id
    ''' becomes HISTRYID. Like the other windows, a record that cannot be saved is skipped.
    ''' </summary>
    Private Sub prs_saveAnalysisHISTORY(ByVal pFields() As String)
        ' Used only for its GetCDec conversions of the numeric fields.
        Dim fcore As New TeltaVan.Utilities.daFunctions
        ' Fields 0 to 15 are indexed below, so a shorter record is skipped.
        If pFields.Length < 16 Then Exit Sub
        ' The database is opened on the first record that needs it. pr_dbEnabled takes the result,
        ' and the end of the window closes the database again.
        If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
            pr_dbEnabled = pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions)
        End If
        If Not pr_dbEnabled Then Exit Sub
        Try
            ' ParseExact throws on any other time layout. The catch below then logs it and the
            ' record is skipped.
            Dim vStart As Date = Date.ParseExact(pFields(6), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
            Dim vEnd As Date = Date.ParseExact(pFields(7), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
            ' The scale comes from the current status data, not from the record.
            Dim vScale As String = CStr(pr_data.GetParameter("MEASURESCALE", False))
            Dim vSampleT As Decimal = fcore.GetCDec(pFields(14))
            Dim vAnaId As Integer = pr_dbFunctions.SaveAnalysisHeader(pFields(3), CStr(pr_data.GetParameter("ANALYSISSUBPROJECTSET", False)), pFields(5), pFields(2), pFields(4), _
                                                                     vEnd, vStart, vEnd, fcore.GetCDec(pFields(8)), vScale, fcore.GetCDec(pFields(9)), fcore.GetCDec(pFields(10)), _
                                                                     fcore.GetCDec(pFields(11)), fcore.GetCDec(pFields(12)), CInt(pFields(13)), vStart, False, 0, 0, 0, pr_statusId, False)
            ' The header id links the samples. A value of zero or less means nothing was saved, so
            ' no samples are written and HISTRYID is not set.
            If vAnaId <= 0 Then Exit Sub
            ' Empty pieces are skipped, but numbering uses the piece index. For example,
            ' "1.0//2.0" saves samples 1 and 3.
            Dim vSamples() As String = pFields(15).Split("/"c)
            For i As Integer = 0 To vSamples.Length - 1
                If vSamples(i) > "" Then pr_dbFunctions.SaveAnalysisSample(vAnaId, pFields(2), i + 1, vStart, 0, 0, 0, vScale, fcore.GetCDec(vSamples(i)), vSampleT, vScale, 0, 0, vSampleT)
            Next
            ' Set only after the samples, so HISTRYID always names a fully written analysis.
            pr_data.SetParameter("HISTRYID", vAnaId, False)
            pr_histryAnalysisSaved = True
        Catch ex As Exception
            WriteLog("WARNING", "prs_saveAnalysisHISTORY", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' READAN: the analysis summary, then as many READANDATA lines as its data number tells,
    ''' each one sample. The summary alone (data number 0) ends at once.
    ''' </summary>
    Private Function prf_parseAnalysisReply(ByVal pMsg As String, ByRef poutStatus As String, ByRef poutMoreRxMsgStatus As String, ByRef poutError As String) As Boolean
        Dim vCommand As String = ""
        Dim vNumber As Int16
        Dim vType As String = ""

        ' The first READAN reply after a completed read is parsed as the summary, because
        ' pr_readanData is then False.
        If pr_readanData Then
            Dim vScale As String = ""
            Dim vSatScale As String = ""
            Dim vMC, vMCT, vSatK, vSat, vSampleT As Decimal
            If Not prf_parseREADANDATA(pMsg, poutError, vCommand, vNumber, vType, vScale, vMC, vMCT, vSatScale, vSatK, vSat, vSampleT) Then
                Return False
            End If
            ' The array stored by the summary, or grown by earlier lines, is reused.
            Dim vSamples() As daDAQAnalysisSample = pr_data.GetParameter("ANALYSISSAMPLES", False)
            ' The count is raised before storing, so samples sit at index 1 to n and slot 0 stays
            ' empty.
            pr_receivedAnalysisCount += 1
            ' Grows to twice the count when full. For example, 11 slots with the count at 11
            ' become 23 slots.
            If vSamples Is Nothing OrElse vSamples.Length <= pr_receivedAnalysisCount Then ReDim Preserve vSamples(pr_receivedAnalysisCount * 2)
            Dim vSample As New daDAQAnalysisSample
            vSample.AnalysisType = pr_receivedAnalysisType
            vSample.SampleNumber = pr_receivedAnalysisCount
            vSample.MCScaleFormat = vScale
            vSample.MCMeasure = vMC
            vSample.MCTemperature = vMCT
            vSample.SATScaleFormat = vSatScale
            vSample.SATMeasureWithKHT = vSatK
            vSample.SATMeasureWithoutKHT = vSat
            vSample.SampleTemperature = vSampleT
            ' Times are spaced by the sample time from the summary. For example, with a sample
            ' time of 30, the third sample is stamped 60 s after the start.
            vSample.SampleDateTime = DateAdd(DateInterval.Second, CDbl(pr_data.GetParameter("ANALYSISSAMPLETIME", False)) * (pr_receivedAnalysisCount - 1), pr_receivedAnalysisMCLStartTime)
            vSamples(pr_receivedAnalysisCount) = vSample
            ' pr_samples receives each MC value with its sample number.
            pr_samples.AddPoint(pr_receivedAnalysisCount, vMC)
            pr_data.SetParameter("ANALYSISSAMPLES", vSamples, False)
            pr_data.SetParameter("ANALYSISSAMPLECOUNT", pr_receivedAnalysisCount, False)
        Else
            Dim vTime As Date
            Dim vFactor, vStart, vEnd, vPrec, vSatT As Decimal
            Dim vScale As String = ""
            Dim vSampleTime As Int32
            If Not prf_parseREADAN(pMsg, poutError, vCommand, vNumber, vType, vTime, vFactor, vScale, vStart, vEnd, vPrec, vSatT, vSampleTime) Then
                Return False
            End If
            ' The summary's data number is kept as the number of sample lines still to come.
            pr_receivedAnaID = vNumber
            ' The count, the type, the start time and the sample set start fresh, and an 11-slot
            ' array replaces the old samples.
            pr_receivedAnalysisCount = 0
            pr_receivedAnalysisType = vType
            pr_receivedAnalysisMCLStartTime = vTime
            pr_samples = New daSamples
            Dim vSamples(10) As daDAQAnalysisSample
            pr_data.SetParameter("ANALYSISTYPE", vType, False)
            pr_data.SetParameter("ANALYSISENDDATETIME", vTime, False)
            pr_data.SetParameter("ANALYSISSTARTMEASURE", vStart, False)
            pr_data.SetParameter("ANALYSISENDMEASURE", vEnd, False)
            pr_data.SetParameter("ANALYSISPRECIPITATION", vPrec, False)
            pr_data.SetParameter("SATURATIONTEMPERATURE", vSatT, False)
            pr_data.SetParameter("ANALYSISSAMPLETIME", vSampleTime, False)
            pr_data.SetParameter("PRESETFCO", vFactor, False)
            pr_data.SetParameter("ANALYSISSAMPLES", vSamples, False)
            pr_data.SetParameter("ANALYSISSAMPLECOUNT", 0, False)
        End If

        ' For example, with data number 3, the summary and the first two data lines ask for more,
        ' and the third line reports OK. With 0, the summary alone reports OK.
        pr_readanData = pr_receivedAnalysisCount < pr_receivedAnaID
        If pr_readanData Then
            poutStatus = "READING DATA"
            ' The link waits for the next line under READAN.
            poutMoreRxMsgStatus = "READAN"
        Else
            poutStatus = "OK"
        End If
        Return True
    End Function

    ''' <summary>
    ''' Replies of a running procedure. Steps: STARTEDxxx until the sample temperature is
    ''' stable, STABLExxx counting pr_contatore down to the charge-out, xxxCONFIRM waiting for
    ''' ACCEPT, MCOxxx (MCLxxx) for the dosing start, DOSxxx until the device's job ends (MCL and
    ''' DIT: until prf_addMCLMeasure stops the acquisition). The end of MCL and DIT reports OK,
    ''' which saves the analysis; the others read the device's samples first (READAN), whose end
    ''' reports OK. Each step goes on from the controller's next status poll (READMS above).
    ''' </summary>
    Private Function prf_parseProcedureReply(ByVal pTag As String, ByVal pCmd As String, ByVal pLastTxCommand As String, ByVal pMsg As String, _
                                             ByRef poutStatus As String, ByRef poutTxCommand As String, ByRef poutTxWait As Integer, _
                                             ByRef poutError As String) As Boolean
        ' The current step. The procedure tag is appended to most step names, for example
        ' STABLEMCO or DOSSAT.
        Dim vPRC As String = CStr(pr_data.GetParameter("PROCEDURESTATUS", False))
        ' MCL and DIT take their samples here from each status poll instead of reading the
        ' device's memories at the end.
        Dim vMCL As Boolean = (pTag = "MCL" OrElse pTag = "DIT")

        ' Anything but a status frame means the reply does not belong to the step, so the link
        ' sends again.
        If Not prf_isStatusFrame(pMsg) Then
            poutError = "SYNC ERROR"
            Return False
        End If
        ' A status frame the parser rejects is reported as NACK or INVALID with True, so it is not
        ' sent again and the step does not move.
        If Not prf_applyREADMS(pMsg, False, poutError) Then
            poutStatus = prf_errorStatus(poutError)
            poutError = ""
            Return True
        End If
        poutStatus = "RUNNING"
        ' NODOS is carried as the status while the procedure goes on.
        If poutError = "NODOS" Then poutStatus = "NODOS"
        poutError = ""

        ' FCO and washing are single commands: the device runs them by itself.
        If pTag = "FCO" OrElse pTag = "LAV" Then
            ' The device status is updated from the frame only when PROCEDURENAME is empty.
            prf_applyREADMS(pMsg, True, poutError)
            Return True
        End If

        If pCmd = "ACCEPT" OrElse pCmd = "REFUSE" Then
            ' The operator answered a confirmation; the procedure goes on with its own reads.
            If pCmd = "ACCEPT" AndAlso vPRC = pTag & "CONFIRM" Then
                ' For example, ACCEPT under DITCONFIRM moves to MCLDIT, and under SATCONFIRM to
                ' MCOSAT.
                If vMCL Then
                    pr_data.SetParameter("PROCEDURESTATUS", "MCL" & pTag, False)
                Else
                    pr_data.SetParameter("PROCEDURESTATUS", "MCO" & pTag, False)
                End If
            End If
            pr_data.SetParameter("DEVICESTATUS", "WORKING", False)
        ElseIf pCmd = "STOP" Then
            ' STOP closes the procedure at once and reports OK.
            prs_endProcedure(pMsg)
            poutStatus = "OK"
            Return True
        ElseIf vPRC = "" OrElse CStr(pr_data.GetParameter("PROCEDURENAME", False)) <> pTag Then
            ' First reply: the procedure starts here.
            pr_data.SetParameter("PROCEDURENAME", pTag, False)
            pr_data.SetParameter("ANALYSISTYPE", pTag, False)
            pr_data.SetParameter("DEVICESTATUS", "WORKING", False)
            pr_data.SetParameter("ANALYSISSTARTDATETIME", Now, False)
            pr_data.SetParameter("ANALYSISSTARTMEASURE", pr_data.GetParameter("MEASURE", False), False)
            ' Calibration uses the bare STARTED step. The other tags carry their tag.
            If pTag = "CAL" Then
                pr_data.SetParameter("PROCEDURESTATUS", "STARTED", False)
            Else
                pr_data.SetParameter("PROCEDURESTATUS", "STARTED" & pTag, False)
            End If
            If vMCL Then pr_data.SetParameter("DEVICESTATUSSTEP", "MINICONTACT LONG STARTED", False)
            pr_mclStarted = False
            ' 3 sets the count for the STABLE step. Being above 0, it also enables
            ' prf_parseREADMS's short-frame fallback during the procedure.
            pr_contatore = 3
        Else
            Select Case vPRC
                Case "STARTED"
                    ' Calibration: the device's CALRUNNING ends with the tare check.
                    If pr_readmsJob = "CALRUNNING" Then
                        pr_mclStarted = True
                    ElseIf pr_mclStarted Then
                        pr_data.SetParameter("PROCEDURESTATUS", "CHKTAR", False)
                    End If
                Case "STARTED" & pTag, "OUTOFRANGE" & pTag
                    ' "----,-" is the scale prf_parseREADMS gives for 3000.0 and above. The step
                    ' stays OUTOFRANGE until the measure comes back.
                    If CStr(pr_data.GetParameter("MEASURESCALE", False)) = "----,-" Then
                        pr_data.SetParameter("PROCEDURESTATUS", "OUTOFRANGE" & pTag, False)
                    ElseIf CBool(pr_data.GetParameter("SAMPLETEMPERATURESTABILITY", False)) Then
                        pr_data.SetParameter("PROCEDURESTATUS", "STABLE" & pTag, False)
                    Else
                        pr_data.SetParameter("PROCEDURESTATUS", "STARTED" & pTag, False)
                    End If
                Case "STABLE" & pTag
                    ' Starting at 3, the counter goes 2, 1, 0 and -1 on four replies, and the
                    ' fifth reply moves to CONFIRM. An STR frame skips the count.
                    If pr_contatore < 0 OrElse pMsg.StartsWith("STR") OrElse (vMCL AndAlso pr_contatore = 10) Then
                        ' Charged out (or no dispenser): the operator confirms. MCL and DIT send no
                        ' start: GetTxMsg sets the count to 10 when it charges out.
                        pr_data.SetParameter("PROCEDURESTATUS", pTag & "CONFIRM", False)
                        pr_data.SetParameter("DEVICESTATUS", "WAITING", False)
                    Else
                        pr_contatore -= 1
                    End If
                Case "MCO" & pTag, "MCL" & pTag
                    ' From the dosing start on, each reply runs the DOS step below.
                    pr_data.SetParameter("PROCEDURESTATUS", "DOS" & pTag, False)
                    If vMCL Then
                        ' MCL and DIT restart their sample collection at the dosing start, with a
                        ' new start measure.
                        pr_msgRicevuti = 0
                        Dim vSamples(10) As daDAQAnalysisSample
                        pr_data.SetParameter("ANALYSISSAMPLES", vSamples, False)
                        pr_data.SetParameter("ANALYSISSTARTMEASURE", pr_data.GetParameter("MEASURE", False), False)
                        pr_data.SetParameter("DEVICESTATUSSTEP", "MINICONTACT LONG ANALIZING", False)
                    End If
                    pr_mclStarted = False
                Case "DOS" & pTag
                    If vMCL Then
                        ' A missing sample array is recreated so that prf_addMCLMeasure has one to
                        ' fill.
                        If pr_data.GetParameter("ANALYSISSAMPLES", False) Is Nothing Then
                            Dim vSamples(10) As daDAQAnalysisSample
                            pr_data.SetParameter("ANALYSISSAMPLES", vSamples, False)
                        End If
                        pr_data.SetParameter("DEVICESTATUSSTEP", "MINICONTACT LONG ANALIZING", False)
                        ' Each poll adds the current measure. False from prf_addMCLMeasure ends
                        ' the acquisition and reports OK, which saves the analysis.
                        If Not prf_addMCLMeasure(CDec(pr_data.GetParameter("MEASURE", False)), CStr(pr_data.GetParameter("MEASURESCALE", False)), CDec(pr_data.GetParameter("SAMPLETEMPERATURE", False))) Then
                            prs_endProcedure(pMsg)
                            poutStatus = "OK"
                            Return True
                        End If
                    ElseIf pr_readmsJob > "" Then
                        ' Any job in the frame marks that the device has started dosing. The first
                        ' frame without a job after that ends the procedure.
                        pr_mclStarted = True
                    ElseIf pr_mclStarted Then
                        ' The device's job ended: its memories are read (READAN), whose end saves.
                        prs_endProcedure(pMsg)
                        ' READAN is requested after 500 ms. The end of that read reports OK.
                        poutStatus = "READING DATA"
                        poutTxCommand = "ANALYSIS"
                        poutTxWait = 500
                        Return True
                    End If
            End Select
        End If
        Return True
    End Function

    ''' <summary>
    ''' Closes a procedure: end values into the analysis, the device back to its own status.
    ''' </summary>
    Private Sub prs_endProcedure(ByVal pMsg As String)
        Dim vError As String = ""
        ' The end values are taken before PROCEDURENAME is cleared. For example, a start of 120.0
        ' and an end of 95.5 give a precipitation of -24.5.
        pr_data.SetParameter("ANALYSISENDDATETIME", Now, False)
        pr_data.SetParameter("ANALYSISENDMEASURE", pr_data.GetParameter("MEASURE", False), False)
        pr_data.SetParameter("ANALYSISPRECIPITATION", CDec(pr_data.GetParameter("MEASURE", False)) - CDec(pr_data.GetParameter("ANALYSISSTARTMEASURE", False)), False)
        pr_data.SetParameter("PROCEDURESTATUS", "", False)
        pr_data.SetParameter("PROCEDURENAME", "", False)
        pr_mclStarted = False
        ' Applied last, with PROCEDURENAME already empty, so DEVICESTATUS follows the frame again.
        prf_applyREADMS(pMsg, True, vError)
    End Sub

    ''' <summary>
    ''' Downloads: the first piece starts with "GCERPD*size*" (or "GCERPD*DISABLED*"), the bytes
    ''' after the header and in the following pieces go to DOWNLOADPATH until size bytes arrived.
    ''' </summary>
    Private Function prf_parseDownload(ByVal pTag As String, ByVal pRxMsg As Object, ByRef poutMsgData As Object, ByRef poutMoreRxMsgStatus As String, ByRef poutRxError As String) As Boolean
        Dim vBytes() As Byte
        Dim vStart As Integer = 0
        Dim vStatus As New daDAQCommStatus

        ' A text reply is turned into bytes with the encoding that code page selects, so both
        ' forms go through the same byte handling.
        If TypeOf pRxMsg Is Byte() Then
            vBytes = DirectCast(pRxMsg, Byte())
        Else
            vBytes = System.Text.Encoding.GetEncoding(28591).GetBytes(CStr(pRxMsg))
        End If

        ' No open file means this is the first piece, which carries the header.
        If pr_downloadFile Is Nothing Then
            ' Only the first 40 bytes are read as text to find the header fields.
            Dim vHead As String = System.Text.Encoding.ASCII.GetString(vBytes, 0, Math.Min(vBytes.Length, 40))
            Dim vFields() As String = vHead.Split("*"c)
            If Not vHead.StartsWith(pTag & "*") OrElse vFields.Length < 3 Then
                poutRxError = "SYNC ERROR"
                Return False
            End If
            ' A disabled or non-numeric size reports NACK and creates no file.
            If vFields(1) = "DISABLED" OrElse Not IsNumeric(vFields(1)) Then
                vStatus.SetParameter("DAQCOMMSTATUS", "NACK", False)
                poutMsgData = vStatus
                Return True
            End If
            ' For example, "GCERPD*1500*" gives a size of 1500, and the data starts at byte 6 + 4
            ' + 2 = 12.
            pr_downloadSize = CLng(vFields(1))
            pr_downloadRxCount = 0
            ' File.Create replaces any existing file at DOWNLOADPATH.
            pr_downloadFile = File.Create(pr_downloadPath)
            vStart = vFields(0).Length + vFields(1).Length + 2
        End If

        ' The count is capped at the bytes still missing. For example, with a size of 1500, 1400
        ' bytes received and a 300-byte piece, only 100 bytes are written.
        Dim vCount As Integer = CInt(Math.Min(CLng(vBytes.Length - vStart), pr_downloadSize - pr_downloadRxCount))
        If vCount > 0 Then
            pr_downloadFile.Write(vBytes, vStart, vCount)
            pr_downloadRxCount += vCount
        End If
        ' Once size bytes have arrived, the file is closed and reset to Nothing, so the next
        ' download starts with a header again.
        If pr_downloadRxCount >= pr_downloadSize Then
            pr_downloadFile.Close()
            pr_downloadFile = Nothing
            pr_downloadEnd = True
            vStatus.SetParameter("DAQCOMMSTATUS", "OK", False)
        Else
            vStatus.SetParameter("DAQCOMMSTATUS", "READING DATA", False)
            ' The link waits for the next piece under the same tag.
            poutMoreRxMsgStatus = pTag
        End If
        poutMsgData = vStatus
        Return True
    End Function

#End Region

End Class
End Namespace
