' Decides when the receive buffer holds a complete device reply and splits it at the first
' carriage return, using a length rule picked from the reply's status code and the command last
' sent. IsRxMsgOk returns the framed text in poutRxMsg and whatever follows the carriage return in
' poutWaiting. prf_executeCheckStabCommand turns one framed reply into a status data object: it
' passes the reply to prs_parseCOMMAND and maps the result to RUNNING, the parsed status or
' INVALID. Both methods report failure by returning False, and in that case they leave their ByRef
' outputs unchanged.
Imports TeltaVan.Interfaces


Namespace Devices.Protocols

    Partial Public MustInherit Class daDAQRainbowBase
        Implements Interfaces.daStdProtocolInterface

#Region "Command Utilities"

        ''' <summary>
        ''' Frames one reply from the raw buffer pRx. pRxStatus names the reply code being awaited,
        ''' and the command word of the last sent command narrows the choice. Together they set
        ''' imaxlength: 0 means no framing and a False result, -1 means a carriage return is enough,
        ''' and a positive value is the minimum buffer length before the first carriage return is
        ''' accepted.
        ''' </summary>
        Public Function IsRxMsgOk(pLastTxCommand As String, pRxStatus As String, pRx As Object, ByRef poutRxMsg As Object, ByRef poutWaiting As Object) As Boolean Implements daStdProtocolInterface.IsRxMsgOk

            ' Stays 0 when no rule matches the pair of status and command, so the method falls
            ' through to Return False.
            Dim imaxlength As Integer
            Dim pos As Integer

            Dim pLastTxCommandCommand As String = ""
            Dim pLastTxCommandParameter As String = ""

            Dim pLastTxCommandCommandParameter As String = ""

            Dim pLastOutput As String


            ' VB compares a Nothing string as empty, so a missing status and an empty status both
            ' skip all framing and end in False.
            If pRxStatus > "" Then


                ' prf_getCommand splits the last sent command into parts. Only the command word is
                ' compared below, and a failed split means no message is framed.
                If prf_getCommand(pLastTxCommand, pLastTxCommandCommand, pLastTxCommandParameter, pLastTxCommandCommandParameter) = True Then

                    Select Case pRxStatus
                        ' These codes bypass framing: pRx is passed on as the message unchanged,
                        ' whatever its type and even when it is Nothing, and nothing is left
                        ' waiting.
                        Case "GCERPD", "GCERTX", "GLIQPD", "GPRYPD", "GETBIN"
                            poutRxMsg = pRx
                            poutWaiting = ""
                            Return True ' ESCO SUBITO

                    End Select

                    If pRx IsNot Nothing Then

                        pLastOutput = CStr(pRx)

                        'DEFAULT PER OGNI MESSAGGIO E' LA LUNGHEZZA ZERO 
                        imaxlength = 0

                        ' An unlisted status, or a listed one whose command condition fails, keeps
                        ' imaxlength at 0 and never frames a message.
                        Select Case pRxStatus
                            Case "READMS"
                                ' After ON with counters present (pr_contatore > 0), a READMS line
                                ' of 12 to 14 characters whose characters 10 and 11 are AC frames
                                ' on the carriage return alone. Any other READMS reply needs 49
                                ' characters. The Length > 11 test keeps Substring(10, 2) in
                                ' range, and AndAlso stops before it on shorter text.
                                If pLastTxCommandCommand = "ON" Then
                                    'SOLO SE PRESENTI CONTATORI
                                    If pr_contatore > 0 AndAlso _
                                     pLastOutput.Length < 15 AndAlso pLastOutput.Length > 11 AndAlso pLastOutput.StartsWith("READMS") AndAlso _
                                     pLastOutput.Substring(10, 2) = "AC" Then
                                        imaxlength = -1
                                    Else
                                        imaxlength = 49
                                    End If

                                ElseIf pLastTxCommandCommand = "CONFIGURATION" Or pLastTxCommandCommand = "STANDBY" Or pLastTxCommandCommand = "STRDEF" Or pLastTxCommandCommand = "STYOFF" Or _
                                                        pLastTxCommandCommand = "READANALYSIS" Or pLastTxCommandCommand = "STARTANALYSIS" Or pLastTxCommandCommand = "PRESETANALYSIS" Or _
                                                        pLastTxCommandCommand = "LOCKWD" Or pLastTxCommandCommand = "UNLOCK" Or pLastTxCommandCommand = "CLOSEW" Or pLastTxCommandCommand = "CHKWND" Or _
                                                        pLastTxCommandCommand = "PADMCL" Or pLastTxCommandCommand = "PADMCC" Or pLastTxCommandCommand = "PADCEL" Or pLastTxCommandCommand = "PAIST1" Or _
                                                        pLastTxCommandCommand = "PAIST2" Or pLastTxCommandCommand = "PAFLAG" Or pLastTxCommandCommand = "RUN" Or _
                                                        pLastTxCommandCommand = "SCALEDOWN" Or pLastTxCommandCommand = "SCALEUP" Or pLastTxCommandCommand = "ACCEPT" Or _
                                                        pLastTxCommandCommand = "MCLRES" Or pLastTxCommandCommand = "DITRES" Or pLastTxCommandCommand = "OFF" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "RESET" Then
                                    ' Every command in the list above gets its READMS reply framed
                                    ' only once 49 characters are buffered.
                                    imaxlength = 49
                                ElseIf pLastTxCommandCommand = "STATUS" Then
                                    ' After STATUS, a READMS reply needs only 17 characters. Any
                                    ' other command leaves the threshold at 0.
                                    imaxlength = 17
                                End If

                            Case "GETINF"
                                imaxlength = 17

                            ' GETCOL, SETTIME, SETDEV and SETNET replies are framed as soon as a
                            ' carriage return arrives, whatever command was sent last.
                            Case "GETCOL"
                                imaxlength = -1

                            Case "SETTIME"
                                imaxlength = -1
                            Case "SETDEV"
                                imaxlength = -1

                            Case "SETNET"
                                imaxlength = -1

                            ' READST is framed at 49 characters only after ON or CONFIGURATION.
                            ' After any other command the threshold stays 0 and False is returned.
                            Case "READST"
                                'anomalia su ege 2.0
                                If pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "CONFIGURATION" Then
                                    imaxlength = 49
                                End If

                            ' Each of these parameter codes is framed at 17 characters after ON,
                            ' SET, GET or CONFIGURATION.
                            Case "SCA", "CKS", "TSB", "FLG", "VLX", "MMC", "TMC", "SMD", "PST", "TMP", "C1V", "C2V", "C1B", "C2B", "CEL", "CMC", "CST", "CML"
                                If pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "SET" Or pLastTxCommandCommand = "GET" Or pLastTxCommandCommand = "CONFIGURATION" Then
                                    imaxlength = 17 'dal caricamento della pagina utente su 48
                                End If

                            Case "PADMCL", "PADCEL", "PAFLAG", "PAIST1", "PAIST2"
                                'solo setting pagina utente
                                If pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "CONFIGURATION" Then
                                    imaxlength = 17
                                End If

                            ' PADHIS, STRANA and STSANA are framed only when the last command was
                            ' STATUS: PADHIS at 17 characters, the other two on the carriage
                            ' return alone.
                            Case "PADHIS"
                                'solo forzatura esito PADxxxxx lo legge nella STATUS
                                If pLastTxCommandCommand = "STATUS" Then
                                    imaxlength = 17
                                End If

                            Case "STRANA"
                                'solo forzatura esito PADxxxxx lo legge nella STATUS
                                If pLastTxCommandCommand = "STATUS" Then
                                    imaxlength = -1
                                End If

                            Case "STSANA"
                                'solo forzatura esito PADxxxxx lo legge nella STATUS
                                If pLastTxCommandCommand = "STATUS" Then
                                    imaxlength = -1
                                End If

                            Case "ONUPGR"
                                'per transfer comando segnalato su scan quindi aspetta EOM
                                If pLastTxCommandCommand = "ON" Then
                                    imaxlength = -1
                                End If

                            Case "UPGRSW"
                                'conferma comando
                                If pLastTxCommandCommand = "UPGRSW" Or pLastTxCommandCommand = "TRANSFER" Or pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "UPGRADE" Then
                                    imaxlength = -1
                                End If

                            ' Matches when the last command equals the received code itself, for
                            ' example CERPDF after CERPDF, or when the last command was TRANSFER.
                            Case "CERPDF", "CERTXT", "LIQPDF", "PRYPDF"
                                'per transfer comando segnalato su scan quindi aspetta EOM
                                If pLastTxCommandCommand = pRxStatus Or pLastTxCommandCommand = "TRANSFER" Then
                                    imaxlength = -1
                                End If

                            Case "HISTRY"
                                If pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "CONFIGURATION" Or pLastTxCommandCommand = "HISTRY" Then
                                    imaxlength = -1
                                End If

                            ' The synchronisation codes frame on the carriage return alone after
                            ' ON, CONFIGURATION or SYNCRO.
                            Case "SYNCROPROJECT", "SYNCENDPROJECTS", "SYNCROSAMPLETYPE", "SYNCENDSAMPLETYPES", "SYNCROSAMPLETYPESET", "SYNCENDSAMPLETYPESSET"
                                If pLastTxCommandCommand = "ON" Or pLastTxCommandCommand = "CONFIGURATION" Or pLastTxCommandCommand = "SYNCRO" Then
                                    imaxlength = -1
                                End If

                            ' After ON, a buffer that starts with GETINF waits for 17 characters,
                            ' and every other TURNON buffer frames on the carriage return alone.
                            Case "TURNON"
                                If pLastTxCommandCommand = "ON" Then
                                    'anomalia su ege 2.0
                                    If pLastOutput.StartsWith("GETINF") Then
                                        imaxlength = 17
                                        'SOLO SE PRESENTI CONTATORI
                                    ElseIf pr_contatore > 0 AndAlso _
                                     pLastOutput.Length < 15 AndAlso pLastOutput.Length > 11 AndAlso pLastOutput.StartsWith("READMS") AndAlso _
                                     pLastOutput.Substring(10, 2) = "AC" Then
                                        imaxlength = -1
                                    Else
                                        imaxlength = -1
                                    End If
                                End If

                            Case "TURNOF"
                                If pLastTxCommandCommand = "OFF" Then
                                    imaxlength = 49
                                End If

                            ' FCO needs 49 characters after START, STOP, ACCEPT or REFUSE, but
                            ' only 17 after SET or GET.
                            Case "FCO"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Or pLastTxCommandCommand = "REFUSE" Then
                                    imaxlength = 49
                                ElseIf pLastTxCommandCommand = "SET" Or pLastTxCommandCommand = "GET" Then
                                    imaxlength = 17
                                End If

                            Case "MCO"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If

                            Case "IST"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Or pLastTxCommandCommand = "REFUSE" Then
                                    imaxlength = 49
                                End If

                            Case "MCC"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If

                            Case "FST"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If

                            Case "MCL"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If


                            Case "DIT"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If

                            Case "SAT"
                                If pLastTxCommandCommand = "START" Or pLastTxCommandCommand = "STOP" Or pLastTxCommandCommand = "ACCEPT" Then
                                    imaxlength = 49
                                End If

                            ' After START, a CAL reply is framed at 49 characters unless the
                            ' buffer begins with PADHIS; that case is logged and framed at 17.
                            Case "CAL"
                                If pLastTxCommandCommand = "START" Then
                                    'ECCEZIONE CAL PADHIS LO VUOLE CON CR
                                    If pRx.ToString.StartsWith("PADHIS") Then
                                        ' The log text joins the label with the whole current
                                        ' buffer.
                                        Call WriteLog("DEBUG", "IsRxMsgOK", CStr("CAL PADHIS " + pRx))

                                        imaxlength = 17
                                    Else
                                        imaxlength = 49
                                    End If

                                End If

                            Case "TAR"
                                If pLastTxCommandCommand = "START" Then
                                    imaxlength = 17
                                End If


                            Case "LAV"
                                If pLastTxCommandCommand = "START" Then
                                    imaxlength = 49
                                End If

                            Case "READAN"
                                If pLastTxCommandCommand = "ANALYSIS" Then
                                    imaxlength = 49
                                End If

                            ' These codes frame at 17 characters only after SET or GET.
                            Case "BSV", "SLV", "OFV", "BSB", "SLB", "OFB", "OFA", "MAT"
                                If pLastTxCommandCommand = "SET" Or pLastTxCommandCommand = "GET" Then
                                    imaxlength = 17
                                End If

                        End Select


                        ' With imaxlength 17, a 16-character buffer returns False even if it
                        ' already contains a carriage return.
                        If imaxlength > 0 Then

                            If pLastOutput.Length >= imaxlength Then

                                ' InStr is 1-based, so pos is one past the zero-based index of the
                                ' carriage return, and 0 means there is none.
                                pos = InStr(pLastOutput, vbCr)

                                If pos > 0 Then
                                    'PRENDO LINEA COMPLETA
                                    poutRxMsg = pLastOutput.Substring(0, pos - 1)

                                    ' When the carriage return is the last character, Length
                                    ' equals pos and nothing is left waiting.
                                    If pLastOutput.Length > pos Then
                                        poutWaiting = pLastOutput.Substring(pos)

                                    Else
                                        poutWaiting = ""

                                    End If

                                    Return True

                                End If

                            End If

                        ElseIf imaxlength = -1 Then

                            ' Here the buffer length is never checked; only the presence of a
                            ' carriage return decides.
                            pos = InStr(pLastOutput, vbCr)

                            ' Example: for "AB", a carriage return and then "CD", pos is 3,
                            ' Substring(0, 2) gives "AB" without the terminator, and Substring(3)
                            ' leaves "CD" in poutWaiting.
                            If pos > 0 Then
                                'PRENDO LINEA COMPLETA
                                poutRxMsg = pLastOutput.Substring(0, pos - 1)
                                If pLastOutput.Length > pos Then
                                    poutWaiting = pLastOutput.Substring(pos)

                                Else
                                    poutWaiting = ""

                                End If

                                Return True

                            End If

                        End If

                    End If

                End If
            End If


            'MANCA MESSAGGIO

            Return False

        End Function

        ''' <summary>
        ''' Builds a status object for one framed reply pRxMsg, checked against pCheckStabCommand.
        ''' An empty or Nothing check command returns False. Otherwise a new object is returned with
        ''' True, even when parsing yields nothing.
        ''' </summary>
        Private Function prf_executeCheckStabCommand(pCheckStabCommand As String, pRxMsg As String, ByRef poutMsgData As Interfaces.daStdDataCommInterface) As Boolean

            If pCheckStabCommand > "" Then

                Dim pRxMsgCommand As String = ""
                Dim pRxMsgStatus As String = ""
                Dim pRxMsgData1 As String = ""
                Dim pRxMsgData2 As String = ""

                Dim pRxMsgError As String = ""

                Dim outMsgStatus As String = ""
                Dim outMsgRunning As Boolean

                ' A new object per call, so parameters from an earlier reply are not carried into
                ' this result.
                Dim outMsgdata As Interfaces.daStdDataCommInterface = New Data.daDAQCommStatus

                'ESEGUO COMANDO E LEGGO RISPOSTA 
                Call prs_parseCOMMAND(pRxMsg, pCheckStabCommand, pRxMsgCommand, pRxMsgData1, pRxMsgData2, pRxMsgStatus, outMsgRunning, pRxMsgError)

                ' prs_parseCOMMAND reports through its ByRef arguments. A running flag takes
                ' precedence over any status it also set.
                If outMsgRunning = True Then

                    ' Only the running case stores the event and both data fields. The other
                    ' branches set just DAQCOMMSTATUS here.
                    outMsgStatus = "RUNNING"
                    'PARAMETRI RITORNATI  
                    outMsgdata.SetParameter("DAQCOMMEVENT", pRxMsgCommand, False)
                    outMsgdata.SetParameter("DAQCOMMDATA1", pRxMsgData1, False)
                    outMsgdata.SetParameter("DAQCOMMDATA2", pRxMsgData2, False)


                ElseIf pRxMsgStatus > "" Then

                    outMsgStatus = pRxMsgStatus

                Else

                    ' When parsing gives neither a running flag nor a status, the result is
                    ' INVALID, yet the method still returns True.
                    outMsgStatus = "INVALID"

                End If

                ' Set in every branch, so DAQCOMMSTATUS is present on each returned object.
                outMsgdata.SetParameter("DAQCOMMSTATUS", outMsgStatus, False)

                poutMsgData = outMsgdata

                Return True


            End If


            ' Reached only when pCheckStabCommand is empty or Nothing; poutMsgData is left as it
            ' was.
            Return False

        End Function

#End Region

    End Class

End Namespace
