' Turns text replies from the device into outputs passed back through ByRef arguments: an event
' label, two data strings, an error string and a validity flag. Each parser first resets its
' outputs, then rejects malformed input by returning early or by setting "SYNC ERROR". Exceptions
' are caught and reported in poutError with a prefixed message instead of being thrown. Command
' replies are cut at fixed character positions or split on asterisks, while the upgrade and upload
' parsers report only disabled or end-of-transfer flags. The three history parsers share the
' asterisk-separated HISDAT record, end the sync on a counter of "999999", open the database
' lazily through pr_dbFunctions and the shared pr_dbEnabled flag, and store each record; the
' calibration parser also updates parameters in pr_data.
Imports TeltaVan.Devices.Data
Imports TeltaVan.Devices.Configurations

Namespace Devices.Protocols

    Partial Public MustInherit Class daDAQRainbowBase
        Implements TeltaVan.Interfaces.daStdProtocolInterface

#Region "PROTOCOL COMMANDS"

        ''' <summary>
        ''' Decodes one reply to a protocol command into an event label and two data strings.
        ''' pCommand selects the layout and pMsg carries the reply. Most layouts take a 4-character
        ''' field at index 6 and another at index 10, so "LOCKWD00120003..." gives poutData1 "0012"
        ''' and poutData2 "0003". poutREADMS is filled only for STSANA and READAN. A reply that
        ''' cannot be cut as expected throws into the catch while poutValid is still False.
        ''' </summary>
        Protected Overridable Sub prs_parseCOMMAND(ByVal pMsg As String, _
                                                    ByVal pCommand As String, _
                                                    ByRef poutEvent As String, _
                                                    ByRef poutData1 As String, ByRef poutData2 As String, ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutREADMS As String)

            ' The flags and READMS are reset so that an early exit reports nothing stale;
            ' poutEvent, poutData1 and poutData2 are not reset here and keep whatever the caller
            ' passed in until a branch assigns them.
            poutValid = False
            poutError = ""
            poutREADMS = ""

            ' Replies shorter than 15 characters exit with poutValid False and an empty error,
            ' except those starting with the four listed prefixes. The fixed fields end at index
            ' 13, which is why 15 characters is the threshold. The prefix test looks at pMsg,
            ' while the Select below looks at pCommand.
            If pMsg.Length < 15 Then
                If Not pMsg.StartsWith("GETCOL") AndAlso Not pMsg.StartsWith("SETTIME") _
                    AndAlso Not pMsg.StartsWith("SETDEV") AndAlso Not pMsg.StartsWith("SETNET") Then Exit Sub
            End If

            ' Holds the IndexOf result for SETTIME, SETDEV and SETNET, where -1 means the searched
            ' text is absent.
            Dim pos As Int16
            Try
                ' Placeholder error. Every branch below overwrites it with "" or "SYNC ERROR", and
                ' an exception replaces it with the catch message.
                poutError = "INVALID"

                Select Case pCommand
                    ' The window commands and the parameter commands further down share one
                    ' layout: characters 6 to 9 go to poutData1 and 10 to 13 to poutData2,
                    ' unparsed.
                    Case "LOCKWD"
                        poutEvent = "LOCK WINDOW"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "UNLOCK"
                        poutEvent = "UNLOCK WINDOW"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "CLOSEW"
                        poutEvent = "CLOSE WINDOW"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "CHKWND"
                        poutEvent = "CHECK WINDOW"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "GETINF"
                        poutEvent = "GET INFO"
                        poutData1 = pMsg.Substring(6, 4)  'descr group
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    ' GETCOL takes six characters from index 6, so the reply needs at least 12
                    ' characters. Because the length guard lets GETCOL through below 15, a shorter
                    ' reply throws into the catch.
                    Case "GETCOL"
                        poutEvent = "GET COLOR"
                        poutData1 = pMsg.Substring(6, 6)
                        poutData2 = "0" 'RGB color
                        poutValid = True
                        poutError = ""

                    ' SETTIME is judged by text rather than position. " FAIL " anywhere in the
                    ' reply marks failure, and the word right after it picks the code: "SETTIME
                    ' FAIL date" finds " FAIL " at 7, reads from 13 and gives "0002". Any other
                    ' word, or nothing at all, gives "0004".
                    Case "SETTIME"
                        poutEvent = "SET TIME"
                        pos = pMsg.IndexOf(" FAIL ")
                        If (pos >= 0) Then
                            ' Default code set before the word test, and repeated by the format
                            ' branch. On failure poutData2 is never assigned, so it keeps the
                            ' caller's value.
                            poutData1 = "0001"
                            If (pMsg.Substring(pos + 6).ToLower.StartsWith("format")) Then
                                poutData1 = "0001"
                            Else
                                If (pMsg.Substring(pos + 6).ToLower.StartsWith("date")) Then
                                    poutData1 = "0002"
                                Else
                                    If (pMsg.Substring(pos + 6).ToLower.StartsWith("hwclock")) Then
                                        poutData1 = "0003"
                                    Else
                                        poutData1 = "0004" 'NET
                                    End If
                                End If
                            End If
                        Else
                            ' The absence of " FAIL " counts as success, reported as "0000" in
                            ' both fields.
                            poutData1 = "0000"
                            poutData2 = "0000"
                        End If
                        poutValid = True
                        poutError = ""

                    Case "SETDEV"
                        poutEvent = "SET DEV"
                        ' SETDEV succeeds when "OK" occurs anywhere in the reply (a case-sensitive
                        ' search); otherwise poutData1 is "0001". Both outcomes are valid replies.
                        pos = pMsg.IndexOf("OK")
                        If (pos >= 0) Then
                            poutData1 = "0000"
                            poutData2 = "0000"
                        Else
                            poutData1 = "0001"
                            poutData2 = "0000"
                        End If
                        poutValid = True
                        poutError = ""

                    Case "SETNET"
                        poutEvent = "SET NET"
                        ' Same rule as SETDEV: "OK" anywhere in the reply means "0000", otherwise
                        ' "0001".
                        pos = pMsg.IndexOf("OK")
                        If (pos >= 0) Then
                            poutData1 = "0000"
                            poutData2 = "0000"
                        Else
                            poutData1 = "0001"
                            poutData2 = "0000"
                        End If
                        poutValid = True
                        poutError = ""

                    Case "PADMCC"
                        poutEvent = "PARAMETER MCCTEMPERATURE"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "PADMCL"
                        poutEvent = "PARAMETER MCLDURATION"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""


                    Case "PADCEL"
                        poutEvent = "PARAMETER PROBECALIBRATIONDURATION"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "PAIST1"
                        poutEvent = "PARAMETER ISTC 1"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "PAIST2"
                        poutEvent = "PARAMETER ISTC 2"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "PAFLAG"
                        poutEvent = "PARAMETER FLAGS"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    Case "SETVLX"
                        poutEvent = "PARAMETER BATHSPEED"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    ' "CAL" shares this branch. Through the 15-character guard it must still carry
                    ' the fixed fields at indexes 6 to 13.
                    Case "PADHIS", "CAL"
                        poutEvent = "HISTORY SYNC REQUEST"
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = ""

                    ' Analysis replies are asterisk-separated: field 0 is the command, field 1 the
                    ' status and field 2 the readings. A reply with no asterisk gives Split a
                    ' single element, so index 1 throws into the catch.
                    Case "STRANA" 'analysis response after starting an analysis
                        poutEvent = "ANALYSIS STARTED"
                        ' For poutData2 below, "STRANA*RUN*1,2*X" finds asterisks at 6 and 10 and
                        ' yields "1,2*X". With only one asterisk the inner IndexOf returns -1, the
                        ' substring starts at 0, and poutData2 becomes the whole message.
                        poutData1 = pMsg.Split("*")(1) 'Running/Error
                        ' Unlike STSANA and READAN, this takes everything after the second
                        ' asterisk, later asterisks included, whatever the length of the status field.
                        poutData2 = pMsg.Substring(pMsg.IndexOf("*", pMsg.IndexOf("*") + 1) + 1) 'T1,T2,Flu1,Flu2,dTemp,ExAICT
                        poutValid = True
                        poutError = "" 'error
                    Case "STSANA" 'analysis status response
                        poutEvent = "ANALYSIS STATUS"
                        poutData1 = pMsg.Split("*")(1) 'Running/Error
                        ' Everything past field 2 is dropped, unlike STRANA. A reply with fewer
                        ' than three fields throws on index 2.
                        poutData2 = pMsg.Split("*")(2) 'T1,T2,Flu1,Flu2,dTemp,ExAICT
                        poutValid = True
                        poutError = "" 'error

                        ' The optional fourth field is the only source of poutREADMS.
                        ' "STSANA*RUN*1,2*77" gives "77", while "STSANA*RUN*1,2" leaves it empty.
                        If (pMsg.Split("*").Length > 3) Then poutREADMS = pMsg.Split("*")(3)

                    ' Parsed exactly like STSANA; only the event label differs.
                    Case "READAN" 'analysis reading response
                        poutEvent = "READING ANALYSIS"
                        poutData1 = pMsg.Split("*")(1) 'Running/Error
                        poutData2 = pMsg.Split("*")(2) 'T1,T2,Flu1,Flu2,dTemp,ExAICT
                        poutValid = True
                        poutError = "" 'error

                        If (pMsg.Split("*").Length > 3) Then poutREADMS = pMsg.Split("*")(3)

                    ' Any command not listed is reported as "SYNC ERROR" with poutValid False.
                    Case Else
                        poutError = "SYNC ERROR"
                End Select

            Catch ex As Exception
                ' Failures from Substring, Split indexing or the Int16 conversion end here.
                ' poutValid stays False, because every branch sets it only after its fields have
                ' been cut.
                poutError = "prf_parseCOMMAND::: Catched Error :::" & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Reads the reply to a software-upgrade request and reports only the disabled state. A
        ''' body starting with "DISABLED", after the 7-character "UPGRSW*" prefix, sets
        ''' poutDisabled. Any other body is still valid, with poutDisabled False and an empty
        ''' poutEvent.
        ''' </summary>
        Protected Overridable Sub prs_parseUPGRSW(ByVal pMsg As String, _
                                                    ByVal pCommand As String, _
                                                    ByRef poutEvent As String, _
                                                    ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutDisabled As Boolean)

            poutValid = False
            poutDisabled = False
            poutError = ""

            'UPGRSW*?*?*?*
            If Not pMsg.StartsWith("UPGRSW*") Then
                ' A reply without the prefix is rejected before any parsing, whatever pCommand is.
                poutError = "SYNC ERROR"
                Exit Sub
            End If
            Dim parMsg As String

            Try
                ' The prefix test guarantees at least 7 characters, so "UPGRSW*DISABLED*" leaves
                ' "DISABLED*" here.
                parMsg = pMsg.Substring(7)

                poutError = "INVALID"

                ' The reply prefix and pCommand are checked separately, so a well-formed reply
                ' still fails with "SYNC ERROR" when pCommand is anything but "UPGRSW".
                Select Case pCommand
                    Case "UPGRSW"
                        If parMsg.StartsWith("DISABLED") Then
                            poutDisabled = True
                        Else : If parMsg.StartsWith("WAITING") Then
                            End If
                        End If
                        poutEvent = "" 'event description
                        poutValid = True
                        poutError = "" 'error
                    Case Else
                        poutError = "SYNC ERROR"

                End Select

            Catch ex As Exception
                ' Reached only by unexpected failures, since the prefix check already provides the
                ' seven characters that Substring(7) needs.
                poutError = "prf_parseUPGRSW::: Catched Error :::" & ex.Message

            End Try


        End Sub

        ''' <summary>
        ''' Interprets the acknowledgement for one block of an upgrade transfer. "TRANSFER*END" is
        ''' valid with poutEnd True, telling the caller the transfer is over. "TRANSFER*OK" is valid
        ''' with poutEnd False. Any other "TRANSFER*" reply is a "SYNC ERROR". pCommand is not
        ''' consulted.
        ''' </summary>
        Protected Overridable Sub prs_parseUPGRSWTransfer(ByVal pMsg As String, _
                                                    ByVal pCommand As String, _
                                                    ByRef poutEvent As String, _
                                                    ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutEnd As Boolean)
            poutValid = False
            poutError = ""
            poutEnd = False

            'TRANSFER*data_done*data_size*data_crc*
            If Not pMsg.StartsWith("TRANSFER*") Then
                poutError = "SYNC ERROR"
                Exit Sub
            End If

            Try

                poutError = "INVALID"

                ' Only the prefix is inspected; the counters and checksum shown in the layout
                ' above are not read here.
                If pMsg.StartsWith("TRANSFER*END") Then
                    poutEvent = "" 'event description
                    poutValid = True
                    poutError = "" 'error
                    poutEnd = True
                Else
                    If pMsg.StartsWith("TRANSFER*OK") Then
                        poutEvent = "" 'event description
                        poutValid = True
                        poutError = "" 'error
                        poutEnd = False
                    Else
                        poutError = "SYNC ERROR"
                    End If
                End If

            Catch ex As Exception
                poutError = "prs_parseUPGRSWTransfer::: Catched Error :::" & ex.Message

            End Try
        End Sub

        ''' <summary>
        ''' Applies the upgrade parser's scheme to the four document-upload replies. Each prefix is
        ''' six letters plus an asterisk, so a single Substring(7) serves all of them. "DISABLED" at
        ''' the start of the body sets poutDisabled.
        ''' </summary>
        Protected Overridable Sub prs_parseUpload(ByVal pMsg As String, _
                                                  ByVal pCommand As String, _
                                                  ByRef poutEvent As String, _
                                                  ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutDisabled As Boolean)

            poutValid = False
            poutDisabled = False
            poutError = ""

            'CERPDF*pdf size*
            If Not pMsg.StartsWith("CERPDF*") AndAlso Not pMsg.StartsWith("CERTXT*") _
              AndAlso Not pMsg.StartsWith("LIQPDF*") AndAlso Not pMsg.StartsWith("PRYPDF*") Then
                poutError = "SYNC ERROR"
                Exit Sub
            End If
            Dim parMsg As String

            Try
                ' "LIQPDF*DISABLED" leaves "DISABLED".
                parMsg = pMsg.Substring(7)

                poutError = "INVALID"

                ' pCommand only has to be one of the same four names; it is not compared with the
                ' reply's own prefix.
                Select Case pCommand
                    Case "CERPDF", "CERTXT", "LIQPDF", "PRYPDF"
                        If parMsg.StartsWith("DISABLED") Then
                            poutDisabled = True
                        Else : If parMsg.StartsWith("WAITING") Then
                            End If
                        End If
                        poutEvent = "" 'event description
                        poutValid = True
                        poutError = "" 'error
                    Case Else
                        poutError = "SYNC ERROR"

                End Select

            Catch ex As Exception
                poutError = "prf_parseUpload::: Catched Error :::" & ex.Message

            End Try
        End Sub


        ''' <summary>
        ''' Applies the same END and OK rules as prs_parseUPGRSWTransfer to upload transfer replies;
        ''' only the catch message prefix differs.
        ''' </summary>
        Protected Overridable Sub prs_parseUploadTransfer(ByVal pMsg As String, _
                                                    ByVal pCommand As String, _
                                                    ByRef poutEvent As String, _
                                                    ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutEnd As Boolean)
            poutValid = False
            poutError = ""
            poutEnd = False

            'TRANSFER*data_done*data_size*data_crc*
            If Not pMsg.StartsWith("TRANSFER*") Then
                poutError = "SYNC ERROR"
                Exit Sub
            End If

            Try

                poutError = "INVALID"

                ' END finishes the upload with poutEnd True, and OK continues it with poutEnd
                ' False.
                If pMsg.StartsWith("TRANSFER*END") Then
                    poutEvent = "" 'event description
                    poutValid = True
                    poutError = "" 'error
                    poutEnd = True
                Else
                    If pMsg.StartsWith("TRANSFER*OK") Then
                        poutEvent = "" 'event description
                        poutValid = True
                        poutError = "" 'error
                        poutEnd = False
                    Else
                        poutError = "SYNC ERROR"
                    End If
                End If

            Catch ex As Exception
                poutError = "prs_parseUploadTransfer::: Catched Error :::" & ex.Message

            End Try
        End Sub

        ''' <summary>
        ''' Parses the reply to a history request when pCommand is "HISTRY", using the same fixed
        ''' fields as the window commands (characters 6 to 9 and 10 to 13). A reply starting
        ''' "HISDIS" still parses and is valid, but it also sets poutDisabled so the caller can tell
        ''' that history is switched off.
        ''' </summary>
        Protected Overridable Sub prs_parseHISTORY(ByVal pMsg As String, _
                                                    ByVal pCommand As String, _
                                                    ByRef poutEvent As String, _
                                                    ByRef poutData1 As String, ByRef poutData2 As String, ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutDisabled As Boolean)

            poutValid = False
            poutDisabled = False
            poutError = ""


            ' Unlike prs_parseCOMMAND there are no exempt prefixes: any reply under 15 characters
            ' leaves poutValid False and poutError empty.
            If pMsg.Length < 15 Then Exit Sub

            Try
                poutError = "INVALID"

                Select Case pCommand
                    Case "HISTRY" 'A new analysis have been started
                        If pMsg.StartsWith("HISDIS") Then poutDisabled = True
                        poutEvent = "" 'event description
                        poutData1 = pMsg.Substring(6, 4)  'window serial
                        poutData2 = pMsg.Substring(10, 4)   'error
                        poutValid = True
                        poutError = "" 'error
                    Case Else
                        poutError = "SYNC ERROR"

                End Select

            Catch ex As Exception
                poutError = "prf_parseHISTORY::: Catched Error :::" & ex.Message

            End Try
        End Sub

        ''' <summary>
        ''' Handles one record of the cell history sync. The reply is split on asterisks, and field
        ''' 1 is a record counter returned in poutData2. A counter of "999999", or text that sorts
        ''' above it, ends the sync with poutEnd True. Otherwise the record is written through
        ''' pr_dbFunctions.SaveCell, opening the database first if needed. poutData1 "0001" tags
        ''' this sync type, as "0002" and "0003" do for the calibration and sample type parsers.
        ''' </summary>
        Protected Overridable Sub prs_parseCellHISTORY(ByVal pMsg As String, _
                                                   ByVal pCommand As String, _
                                                   ByRef poutEvent As String, _
                                                   ByRef poutData1 As String, ByRef poutData2 As String, ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutEnd As Boolean)
            ' Supplies GetCDec for converting the temperature field.
            Dim fcore As New TeltaVan.Utilities.daFunctions
            poutValid = False
            poutError = ""
            poutEnd = False

            If pMsg.Length < 15 Then Exit Sub

            Dim msgs() As String
            Dim probeserial As String
            Dim probestart As DateTime
            Dim probeend As DateTime
            Dim temperature As Decimal


            Try
                poutError = "INVALID"

                msgs = pMsg.Split("*")
                ' The branch is chosen by the reply's own first field; pCommand is not used.
                Select Case msgs(0)
                    Case "HISDAT"
                        poutEvent = "" 'event description
                        poutData1 = "0001"  'Sync type
                        poutValid = True
                        poutError = "" 'error
                        ' The counter is compared as text rather than as a number: "999999" ends
                        ' the sync, while "000123" continues it.
                        If msgs(1) >= "999999" Then
                            poutEnd = True
                        Else
                            poutEnd = False
                            poutData2 = msgs(1)
                            ' The connection is opened lazily and retried on each record while
                            ' pr_dbEnabled is False or the connection reports closed. The outcome
                            ' is stored in pr_dbEnabled, which the other history parsers share.
                            ' The server and database names come from pr_data, the credentials and
                            ' options from the pr_ fields.
                            If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
                                If (pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions)) Then
                                    pr_dbEnabled = True
                                Else : pr_dbEnabled = False
                                End If
                            End If
                            ' When the database cannot be opened the record is skipped, yet the
                            ' reply stays valid and the counter is still returned, so the sync
                            ' carries on.
                            If (pr_dbEnabled) Then
                                ' This inner Try swallows every conversion and database error for
                                ' the record, so a malformed record is dropped without
                                ' invalidating the reply.
                                Try
                                    temperature = fcore.GetCDec(msgs(4))
                                    ' Field 3 is a timestamp laid out as year, month, day, hour,
                                    ' minute and second. Characters 0 to 3 become the year and 12
                                    ' to 13 the seconds, each converted implicitly to an integer.
                                    ' A short or non-numeric field throws into the inner catch.
                                    probestart = New DateTime(msgs(3).Substring(0, 4), msgs(3).Substring(4, 2), msgs(3).Substring(6, 2), _
                                                              msgs(3).Substring(8, 2), msgs(3).Substring(10, 2), msgs(3).Substring(12, 2))
                                    ' The probe serial arrives as a decimal number and is stored
                                    ' as four hex digits. "255" becomes Hex "FF", then "0000FF",
                                    ' and its last four characters give "00FF". Values above FFFF
                                    ' keep only their low four hex digits.
                                    probeserial = "0000" & Hex(Int(msgs(2)))
                                    probeserial = probeserial.Substring(probeserial.Length - 4, 4)
                                    ' Five fields carry only serial, start and temperature, so the
                                    ' start doubles as the end and the three counters are saved as
                                    ' zero.
                                    If (msgs.Length = 5) Then 'OLD STYLE
                                        pr_dbFunctions.SaveCell(CType(pr_data.GetParameter("SERIAL", False), String), probeserial, probestart, probestart, 0, 0, 0, temperature, CType(pr_data.GetParameter("SWVERSION", False), String))
                                    Else
                                        ' Nine fields add three integer counters and an end
                                        ' timestamp. Records with any other field count are not
                                        ' saved.
                                        If (msgs.Length = 9) Then 'NEW STYLE
                                            ' The end time is parsed only when field 8 is exactly
                                            ' 15 characters long; otherwise the start time is
                                            ' reused as the end.
                                            If (msgs(8).Length = 15) Then
                                                probeend = New DateTime(msgs(8).Substring(0, 4), msgs(8).Substring(4, 2), msgs(8).Substring(6, 2), _
                                                                          msgs(8).Substring(8, 2), msgs(8).Substring(10, 2), msgs(8).Substring(12, 2))
                                            Else
                                                probeend = probestart
                                            End If

                                            ' The counters are passed in the order 6, 5, 7, which
                                            ' has to line up with SaveCell's parameters. CType
                                            ' throws on non-integer text, and the record is then
                                            ' dropped.
                                            pr_dbFunctions.SaveCell(CType(pr_data.GetParameter("SERIAL", False), String), probeserial, probestart, probeend, CType(msgs(6), Int32), _
                                                                    CType(msgs(5), Int32), CType(msgs(7), Int32), temperature, CType(pr_data.GetParameter("SWVERSION", False), String))

                                            '                                      "0400*6EDE*0*20071118141603*39Â°C*00000000000MpL*1170* 2*20071118141603*OK*",
                                            '                                      "0400*6EDE*0*20071118141603*39Â°C*00000000000MpL* ,0*  169* 2*20071118141912*OK*",

                                        End If
                                        'CELL SAVED:  HISDAT/2400*6EDE/48/20100908130927/-24.6812CÂ°/0/0/0/000000027672MpL/46969/48/OK
                                    End If
                                Catch exc As Exception
                                End Try
                            End If
                        End If

                    Case Else
                        poutError = "SYNC ERROR"

                End Select

            Catch ex As Exception
                poutError = "prf_parseCellHISTORY::: Catched Error :::" & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Handles one record of the probe calibration sync, using the same counter, end marker and
        ''' lazy database opening as prs_parseCellHISTORY and tagging poutData1 "0002". Each record
        ''' is stored through SaveProbeCalibration. When the record belongs to the probe named by
        ''' the CELLSERIAL parameter and is newer than the stored calibration time, its start, end
        ''' and read flag are copied into pr_data.
        ''' </summary>
        Protected Overridable Sub prs_parseCalibrationHISTORY(ByVal pMsg As String, _
                                                   ByVal pCommand As String, _
                                                   ByRef poutEvent As String, _
                                                   ByRef poutData1 As String, ByRef poutData2 As String, ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutEnd As Boolean)
            Dim fcore As New TeltaVan.Utilities.daFunctions
            poutValid = False
            poutError = ""
            poutEnd = False

            If pMsg.Length < 15 Then Exit Sub

            Dim msgs() As String
            Dim probeserial As String
            Dim probestart As DateTime
            Dim probeend As DateTime
            Dim temperature As Decimal
            Dim iistca As Decimal
            Dim iistcb As Decimal
            Dim hasbeenread As Boolean
            Dim mccpresent As Decimal
            Dim mccused As Boolean

            Try
                poutError = "INVALID"


                msgs = pMsg.Split("*")
                Select Case msgs(0)
                    Case "HISDAT"
                        poutEvent = "" 'event description
                        poutData1 = "0002"  'Sync type
                        poutValid = True
                        poutError = "" 'error
                        ' Same text comparison against "999999" as in the cell parser.
                        If msgs(1) >= "999999" Then
                            poutEnd = True
                        Else
                            poutEnd = False
                            poutData2 = msgs(1)
                            If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
                                If (pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions)) Then
                                    pr_dbEnabled = True
                                Else : pr_dbEnabled = False
                                End If
                            End If

                            ' As in the cell parser, a failed open skips storage but keeps the
                            ' reply valid.
                            If (pr_dbEnabled) Then
                                Try
                                    temperature = fcore.GetCDec(msgs(4))
                                    ' Fields 10 to 12 are each parsed on their own and fall back
                                    ' to 0 if they cannot be read, without abandoning the record;
                                    ' field 14 below is still required.
                                    Try
                                        mccpresent = fcore.GetCDec(msgs(10))
                                    Catch exm As Exception
                                        mccpresent = 0
                                    End Try
                                    Try
                                        iistca = fcore.GetCDec(msgs(11))
                                    Catch exm As Exception
                                        iistca = 0
                                    End Try
                                    Try
                                        iistcb = fcore.GetCDec(msgs(12))
                                    Catch exm As Exception
                                        iistcb = 0
                                    End Try
                                    probestart = New DateTime(msgs(3).Substring(0, 4), msgs(3).Substring(4, 2), msgs(3).Substring(6, 2), _
                                                              msgs(3).Substring(8, 2), msgs(3).Substring(10, 2), msgs(3).Substring(12, 2))
                                    ' Field 14 is read without a bounds check, so a record with
                                    ' fewer than 15 fields throws and is dropped by the inner
                                    ' catch. A non-empty field is parsed like field 3. An empty
                                    ' one puts the end 30 days after the start, so a start at noon
                                    ' gives an end at noon thirty days later.
                                    If msgs(14) > "" Then
                                        probeend = New DateTime(msgs(14).Substring(0, 4), msgs(14).Substring(4, 2), msgs(14).Substring(6, 2), _
                                                                  msgs(14).Substring(8, 2), msgs(14).Substring(10, 2), msgs(14).Substring(12, 2))
                                    Else
                                        probeend = DateAdd(DateInterval.Day, 30, probestart)
                                    End If
                                    ' Same four-hex-digit serial conversion as in the cell parser.
                                    probeserial = "0000" & Hex(Int(msgs(2)))
                                    probeserial = probeserial.Substring(probeserial.Length - 4, 4)
                                    ' Only the exact text "0" counts as false; any other value,
                                    ' including an empty field, sets the flag. Field 13 follows
                                    ' the same rule below.
                                    If msgs(9) = "0" Then
                                        mccused = False
                                    Else : mccused = True
                                    End If

                                    If msgs(13) = "0" Then
                                        hasbeenread = False
                                    Else : hasbeenread = True
                                    End If
                                    ' The integer conversions of fields 5 to 8 throw on
                                    ' non-numeric text, which drops the record through the inner
                                    ' catch before anything is saved.
                                    pr_dbFunctions.SaveProbeCalibration(pr_data.GetParameter("SERIAL", False), probeserial, probestart, probeend, _
                                                                            CType(msgs(5), Int32), CType(msgs(7), Int32), CType(msgs(6), Int32), _
                                                                            CType(msgs(8), Int32), temperature, mccused, mccpresent, iistca, iistcb, _
                                                                            hasbeenread, 0)
                                    ' Only the probe named by CELLSERIAL updates the stored
                                    ' values, and only when its start is later than the stored
                                    ' PROBECALIBRATIONDATETIME, so replaying an older record never
                                    ' moves them back.
                                    If (probeserial = pr_data.GetParameter("CELLSERIAL", False)) Then
                                        'this is the last read ...
                                        If (probestart > pr_data.GetParameter("PROBECALIBRATIONDATETIME", False)) Then 'is the version kept by the device
                                            pr_data.SetParameter("PROBECALIBRATIONDATETIME", probestart, False)
                                            pr_data.SetParameter("PROBECALIBRATIONENDTIME", probeend, False)
                                            pr_data.SetParameter("PROBECALIBRATIONOK", hasbeenread, False) ' used to signal to the Main object that the process have ended abnormally
                                        End If
                                    End If
                                Catch exc As Exception
                                End Try
                            End If
                        End If

                    Case Else
                        poutError = "SYNC ERROR"

                End Select


            Catch ex As Exception
                poutError = "prf_parseCalibrationHISTORY::: Catched Error :::" & ex.Message
            End Try
        End Sub

        ''' <summary>
        ''' Handles one record of the sample type sync, tagged "0003", with the same counter, end
        ''' marker and lazy database opening as the other history parsers. The record's fields are
        ''' passed as raw strings to ImportSampleType; none is converted here.
        ''' </summary>
        Protected Overridable Sub prs_parseSampleTypesHISTORY(ByVal pMsg As String, _
                                                   ByVal pCommand As String, _
                                                   ByRef poutEvent As String, _
                                                   ByRef poutData1 As String, ByRef poutData2 As String, ByRef poutError As String, ByRef poutValid As Boolean, ByRef poutEnd As Boolean)
            poutValid = False
            poutError = ""
            poutEnd = False

            If pMsg.Length < 15 Then Exit Sub

            Dim msgs() As String


            Try
                poutError = "INVALID"

                'STATUS DATA HISDAT*11110000*ID*DESCRIPTION*NUS1*NUP1*NUS2*NUP2*CCE1*CCH1*CCH2*USE1*USE2*UCE1*UCE2*TIF1*TIF2*TFS1*TFS2*CSFC*CSFP*CSRP*CSRC*CSSL*CSSC*CSCL*CSCC*STHM*STHP*MACO*MACN/113*/389*/STOP*/
                'LEGEND:
                'ID=id from db
                'DESCRIPTION = description
                '=========================================
                'NUS1=number of step type 1
                'NUP1=number of sample type 1
                'NUS2=number of step type 2
                'NUP2=number of sample type 2

                'CCE1=chamber used for sample type1
                'CCH1=chamber hole used for sample type 1
                '=========================================
                'CCH2=chamber temperature used to heat up chamber
                '=========================================
                'USE1=number of sample type 1 already executed
                'USE2=number of sample type 2 already executed
                'UCE1=number of sample type 1 currently executed
                'UCE2=number of sample type 2 currently executed
                '=========================================
                'TIF1=time for filter for sampletype 1
                'TIF2=time for filter for sampletype 1
                'TFS1=temp fo filter for sampletype1
                'TFS2=temp fo filter for sampletype2
                '=========================================
                'CSFC=chamber Filling
                'CSFP=chamber Flushing
                '=========================================
                'CSRP=MCL Setup
                'CSRC=MCL TEMP Setup
                '=========================================
                'CSSL=Send LIQ (+ prime)
                'CSSC=Send Temp (-) Send Liq (+)
                '=========================================
                'CSCL=Clean Ring Line
                'CSCC=Clean Control Line
                '=========================================
                'STHM=CCH1 temp Minus
                'STHP=CCH1 temp Plus
                '=========================================
                'MACO=0 if screen is final, 1 if chamber of cell = 11 (in older versions is MACC)
                'MACN= id of cell 11 
                '=========================================
                'last msg OK for all ok (cell save) or cell refused

                msgs = pMsg.Split("*")
                ' As in the other history parsers, the reply's first field selects the branch, not
                ' pCommand.
                Select Case msgs(0)
                    Case "HISDAT"
                        poutEvent = "" 'event description
                        poutData1 = "0003"  'Sync type
                        poutValid = True
                        poutError = "" 'error

                        ' Text comparison against "999999", as in the other history parsers.
                        If msgs(1) >= "999999" Then
                            poutEnd = True
                        Else
                            poutEnd = False
                            poutData2 = msgs(1)

                            If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
                                If (pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions)) Then
                                    pr_dbEnabled = True
                                Else : pr_dbEnabled = False
                                End If
                            End If

                            If (pr_dbEnabled) Then
                                Try

                                    ' The fields are passed out of index order: 20 to 23 come
                                    ' before 9 to 19, and 35 and 36 before 29 to 34. The argument
                                    ' order therefore has to stay aligned with ImportSampleType's
                                    ' parameters. The highest index used is 36, so a record needs
                                    ' at least 37 fields; a shorter one throws and is dropped by
                                    ' the inner catch, while the reply stays valid.
                                    pr_dbFunctions.ImportSampleType(msgs(2), msgs(3), msgs(4), msgs(5), msgs(6), msgs(7), msgs(20), msgs(21), _
                                                                    msgs(22), msgs(23), msgs(9), msgs(10), msgs(11), msgs(12), msgs(13), msgs(14), _
                                                                    msgs(15), msgs(16), msgs(17), msgs(18), msgs(19), msgs(24), msgs(25), msgs(26), _
                                                                    msgs(27), msgs(35), msgs(36), msgs(29), msgs(30), msgs(31), msgs(32), msgs(33), msgs(34))

                                Catch exc As Exception
                                End Try
                            End If
                        End If

                    Case Else
                        poutError = "SYNC ERROR"

                End Select


            Catch ex As Exception
                ' Reached when the split reply cannot be read at all; poutValid keeps whatever the
                ' branch had set before the failure.
                poutError = "prf_parseSampleTypesHISTORY::: Catched Error :::" & ex.Message
            End Try
        End Sub

#End Region

    End Class

End Namespace
