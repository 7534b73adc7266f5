Imports TeltaVan.Interfaces
Imports System.IO
Imports System.Threading
Namespace Devices.Protocols
Partial Public MustInherit Class daDAQRainbowBase
    Implements daStdProtocolInterface

#Region " Parser "
    ''' <summary>
    ''' Turns one high-level command into the text frame for the analyzer. poutTxMsg receives the
    ''' frame. The return value is the tag of the step the reply belongs to. Both stay empty when
    ''' the device state, a range check or a missing file rules the command out. poutMoreTxCommand
    ''' is always returned empty. pTxData is ByRef and can be written: SYNCRO moves it to window 11,
    ''' and the power-on chain sets UTF8 on it. Most frames are a six-letter code, two four-digit
    ''' hex fields, W or R, the station digit and a carriage return.
    ''' </summary>
    Public Function GetTxMsg(ByVal pTxCommand As String, ByRef pTxData As daStdDataCommInterface, ByRef poutTxMsg As String, ByRef poutMoreTxCommand As String) As String Implements daStdProtocolInterface.GetTxMsg
        ' The locals below each carry one setting from where it is read to where it is encoded.
        ' The Decimal ones hold values that are scaled to tenths or hundredths and passed through
        ' Convert.ToInt16. The Integer ones go to Hex unscaled, and a negative Integer gives eight
        ' hex digits. The Int16 ones narrow whatever GetParameter or prf_getTxParameter returns,
        ' so a value outside -32768 to 32767 raises an overflow in the assignment itself, before
        ' any range check runs.
        Dim SID As String
        Dim CMD As String
        Dim TXT As String
        Dim DEV As String
        Dim ISVER As String
        Dim PRT As String
        Dim STR As String
        Dim STS As String
        Dim PRC As String
        Dim INF As String
        ' marcaString serves twice in the CEL and MAT settings. It first holds the four-character
        ' serial. It is then reused as scratch for the two-digit month field while the year is
        ' being formatted.
        Dim marcaString As String
        ' The four IST values feed two frames. The enabled flag and the waiting time share PAIST1,
        ' and the up and down temperatures share PAIST2.
        Dim pIstUpEnabled As Boolean
        Dim pIstWaitingTime As Int16
        Dim pIstUpTemp As Decimal
        Dim pIstDownTemp As Decimal
        Dim pMclDuration As Int32
        Dim pMccTemp As Int32
        Dim pProbeCalDuration As Int16
        Dim pDispenserEnabled As Boolean
        Dim pMm As Int16
        Dim pSS As Int16
        ' pWinID and pObjID start at 0 on every call. Only the window commands set them: SYNCRO,
        ' HISTRY, LOCKWD, UNLOCK, CLOSEW, CHKWND and GETINF. Each of those then range-checks both
        ' IDs before building a frame.
        Dim pWinID As Integer
        Dim pObjID As Integer
        ' pTMP through pAB2 are filled by the SET cases, one local per INF value. Each is checked
        ' against its own range before it is scaled and turned into a hex field.
        Dim pTMP As Decimal
        Dim pTSB As Decimal
        Dim pFCO As Decimal
        Dim pVLX As Integer
        Dim pMCO As Integer
        Dim pTIM As Integer
        Dim pBSV As Integer
        Dim pSLV As Integer
        Dim pOFV As Decimal
        Dim pBSB As Integer
        Dim pSLB As Integer
        Dim pOFB As Decimal
        Dim pOFA As Decimal
        Dim pSCA As Decimal
        Dim pCML As Integer
        Dim pCST As Integer
        Dim pCMO As Integer
        ' pDAT receives CELLSTARTDATETIME for the CEL setting. Only its month and its two-digit
        ' year reach the frame.
        Dim pDAT As Date
        Dim pCKS As Decimal
        Dim pSMD As Decimal
        Dim pSMU As Decimal
        Dim pS0 As Integer
        Dim pS4 As Integer
        ' pSAE and pFZL take the SATURATIONAUTOEXIT and FREEZERON flags of the FLG setting, one
        ' whole field each.
        Dim pSAE As Boolean
        Dim pFZL As Boolean
        Dim pAT1 As Decimal
        Dim pAT2 As Decimal
        Dim pAB1 As Decimal
        Dim pAB2 As Decimal

        ' Model, device state, step, procedure state and probe position are copied once into
        ' locals. The cases below test these copies, so a SetParameter inside a case does not
        ' change them for the rest of this call. MCLRES and DITRES set the locals by hand for that
        ' reason.
        Dim pMod As String = pr_data.GetParameter("DEVICEMODEL", False)
        ' Both outputs are cleared before anything else. A command that matches no case, fails a
        ' state or range check, or finds no file therefore returns an empty frame and an empty
        ' tag, never values left over from the caller.
        poutTxMsg = ""
        poutMoreTxCommand = ""
        ' CMD is the tag this method returns. Every branch sets it together with poutTxMsg, so it
        ' stays empty whenever no frame is built.
        CMD = ""
        ' prf_getCommand fills TXT, INF and STR from pTxCommand. TXT selects the case below. INF
        ' picks the sub-command for START, SET and GET. STR carries a payload, or the window and
        ' object IDs for the window commands.
        TXT = ""
        INF = ""
        STR = ""
        ' DEV gates most commands. The states tested here are OFF, STANDBY, RUNNING, WORKING,
        ' WAITING and DEFROST. Any other text fails every positive test, and passes only the
        ' inequality checks of CONFIGURATION, STATUS, SCALEDOWN, SCALEUP and GET.
        DEV = pr_data.GetParameter("DEVICESTATUS", False)
        ' STS is consulted for only two step values, FCORUNNING and FCOWAITING, and only by STOP,
        ' ACCEPT and REFUSE.
        STS = pr_data.GetParameter("DEVICESTATUSSTEP", False)
        ' PRC selects the step in the ON and CONFIGURATION chains and in the START, STOP and
        ' ACCEPT cases. The local copy also decides, after the Select, whether the
        ' received-message count is cleared.
        PRC = pr_data.GetParameter("PROCEDURESTATUS", False)
        ' PRT is the probe position. Analyses start only at MEASURE1 or MEASURE2 and washing only
        ' at PAUSE. Standby and STRDEF need PAUSE, CLEANING or an empty position.
        PRT = pr_data.GetParameter("PROBEPOSITION", False)
        ' Every call starts in text mode. Only the download requests switch to BYTES, so byte mode
        ' lasts only until the next call of this method.
        pr_readType = "TEXT"
        ' The station digit is fixed at 0 and closes almost every frame just before the carriage
        ' return. SETDEV and SETNET frames carry no station digit.
        SID = "0"
        ' When the command cannot be split into text, info and payload, no case runs and both
        ' outputs stay empty.
        If Me.prf_getCommand(pTxCommand, TXT, INF, STR) Then
            ' TXT is compared as a whole string. The analysis, parameter and window commands then
            ' dispatch a second time, on INF, PRC or the window ID.
            Select Case TXT
                ' Resuming MCL puts the device back into WORKING at the dosing step and restores
                ' the received count from ANALYSISSAMPLECOUNT. Because PRC is now DOSMCL, the
                ' reset at the end of the method leaves that count alone.
                Case "MCLRES"
                    DEV = "WORKING"
                    PRC = "DOSMCL"
                    pr_data.SetParameter("DEVICESTATUS", "WORKING", False)
                    pr_data.SetParameter("DEVICESTATUSSTEP", "MINICONTACT LONG ANALIZING", False)
                    pr_data.SetParameter("PROCEDURESTATUS", PRC, False)
                    pr_data.SetParameter("PROCEDURENAME", "MCL", False)
                    pr_msgRicevuti = pr_data.GetParameter("ANALYSISSAMPLECOUNT", False)
                    ' The first frame after resuming is a plain status read tagged READMS. While
                    ' the probe is at MEASURE1 or MEASURE2, later START calls with INF MCL find
                    ' PRC at DOSMCL and keep polling under the MCL tag.
                    poutTxMsg = "READMSW" & SID & vbCr
                    CMD = "READMS"
                ' Same resume for DIT, at the DOSDIT step.
                Case "DITRES"
                    DEV = "WORKING"
                    PRC = "DOSDIT"
                    pr_data.SetParameter("DEVICESTATUS", "WORKING", False)
                    pr_data.SetParameter("DEVICESTATUSSTEP", "DIT ANALIZING", False)
                    pr_data.SetParameter("PROCEDURESTATUS", PRC, False)
                    pr_data.SetParameter("PROCEDURENAME", "DIT", False)
                    pr_msgRicevuti = pr_data.GetParameter("ANALYSISSAMPLECOUNT", False)
                    ' As for MCL, later START calls with INF DIT find PRC at DOSDIT and poll under
                    ' the DIT tag.
                    poutTxMsg = "READMSW" & SID & vbCr
                    CMD = "READMS"
                Case "UPGRSW"
                    poutTxMsg = ""
                    CMD = ""
                    ' The upload type field is set to upgrade, and the upgrade file handle and end
                    ' flag are reset before any check runs. Even a request that ends up sending
                    ' nothing leaves no earlier upgrade state behind.
                    pr_uploadType = "upgrade"
                    pr_upgradeFile = Nothing
                    pr_upgradeEnd = False
                    ' pr_upgradePath first holds the APPPATH folder. It is then replaced by the
                    ' full path of the chosen package, and keeps that full path even when the file
                    ' turns out to be missing.
                    pr_upgradePath = pr_data.GetParameter("APPPATH", False)
                    ' Without APPPATH nothing is sent.
                    If pr_upgradePath > "" Then
                        ' When ISERIESVER is empty, the version tests are skipped and the generic
                        ' package is used directly.
                        ISVER = pr_data.GetParameter("ISERIESVER", False)
                        If ISVER > "" Then
                            ' Below series version 3.0.0 only the generic package is used. From
                            ' 4.0.0 the "4" package is preferred, and from 3.0.0 to below 4.0.0 the
                            ' "small" one. Each falls back to the generic package when the
                            ' preferred file is missing.
                            If Not TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(ISVER, "3.0.0") Then
                                ' Worked examples: series 2.9.0 takes checkstabupgrade.tar.gz.
                                ' Series 3.5.0 takes checkstabupgradesmall.tar.gz if that file
                                ' exists. Series 4.6.6 takes checkstabupgrade4.tar.gz if that file
                                ' exists. In each case the generic name is the fallback.
                                pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade.tar.gz")
                            ElseIf TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(ISVER, "4.0.0") Then
                                If File.Exists(Path.Combine(pr_upgradePath, "checkstabupgrade4.tar.gz")) Then
                                    pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade4.tar.gz")
                                Else
                                    pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade.tar.gz")
                                End If
                            Else
                                If File.Exists(Path.Combine(pr_upgradePath, "checkstabupgradesmall.tar.gz")) Then
                                    pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgradesmall.tar.gz")
                                Else
                                    pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade.tar.gz")
                                End If
                            End If
                        Else
                            pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade.tar.gz")
                        End If

                        ' The upgrade starts only when the chosen package exists; otherwise the
                        ' frame and tag stay empty.
                        If File.Exists(pr_upgradePath) Then
                            ' The frame names no file. The chosen package stays in pr_upgradePath,
                            ' and the tag UPGRSW marks the reply as part of the upgrade.
                            poutTxMsg = "UPGRSWW" & SID & vbCr
                            CMD = "UPGRSW"
                        End If
                    End If
                Case "GCERPD", "GCERTX", "GLIQPD", "GPRYPD"
                    poutTxMsg = ""
                    CMD = ""
                    ' The lower-cased command names the download kind. The reply is read as raw
                    ' bytes, and the request is sent only when DOWNLOADPATH is set.
                    pr_downloadType = TXT.ToLower
                    ' The download file handle and end flag are reset on every request, including
                    ' one that is not sent because DOWNLOADPATH is empty.
                    pr_downloadFile = Nothing
                    pr_downloadEnd = False
                    ' The download path only has to be non-empty. Unlike the upload path, no
                    ' file-existence check is made on it.
                    pr_downloadPath = pr_data.GetParameter("DOWNLOADPATH", False)
                    If pr_downloadPath > "" Then
                        ' GCERPD, for example, goes out as GCERPDW0 plus a carriage return and
                        ' returns the tag GCERPD. Each download keeps its own name as the tag.
                        poutTxMsg = TXT & "W" & SID & vbCr
                        CMD = TXT
                        pr_readType = "BYTES"
                    End If
                Case "CERPDF", "CERTXT", "LIQPDF", "PRYPDF"
                    poutTxMsg = ""
                    CMD = ""
                    ' The lower-cased command names the upload kind, so CERPDF becomes cerpdf. The
                    ' upload file handle and end flag are reset before the path is checked, so
                    ' they are cleared even when nothing is sent.
                    pr_uploadType = TXT.ToLower
                    pr_uploadFile = Nothing
                    pr_uploadEnd = False
                    ' UPLOADPATH names the file itself, not a folder. It is tested exactly as
                    ' given, with nothing combined onto it.
                    pr_uploadPath = pr_data.GetParameter("UPLOADPATH", False)

                    If pr_uploadPath > "" Then
                        ' An upload needs an existing file at UPLOADPATH; otherwise nothing is
                        ' sent.
                        If File.Exists(pr_uploadPath) Then
                            ' The frame carries only the command name and the station digit. The
                            ' file stays at pr_uploadPath and is not part of the frame.
                            poutTxMsg = TXT & "W" & SID & vbCr
                            CMD = TXT
                        End If
                    End If
                Case "GETBIN"
                    ' GETBIN and TRANSFER go out bare, with no station digit or carriage return.
                    ' TRANSFER is tagged "binary" rather than with its own name.
                    poutTxMsg = "GETBIN"
                    CMD = "GETBIN"
                Case "TRANSFER"
                    poutTxMsg = "TRANSFER"
                    CMD = "binary"
                Case "UPGRADE"
                    ' Unlike UPGRSW, this sends the upgrade request without choosing or checking a
                    ' package, under the same UPGRSW tag.
                    poutTxMsg = "UPGRADEW" & SID & vbCr
                    CMD = "UPGRSW"
                Case "READANALYSIS", "STARTANALYSIS", "PRESETANALYSIS"
                    ' The payload STR sits between pipe separators.
                    poutTxMsg = TXT & "|" & STR & "|W" & SID & vbCr
                    CMD = "READMS"
                Case "SYNCRO"
                    If STR > "" Then
                        ' An STR of the form "window&object" supplies the IDs directly. Any other
                        ' STR, or none, takes WINDOWID and OBJECTID through prf_getTxParameter.
                        ' The direct form needs exactly one ampersand. HISTRY, LOCKWD, UNLOCK,
                        ' CLOSEW, CHKWND and GETINF resolve their IDs the same way.
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            ' prf_getTxParameter is given the setting name, STR and pTxData. The
                            ' letter at the end matches the type of the local it fills: S for the
                            ' integer IDs and counts, R for Decimals, B for Booleans and T for
                            ' text.
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        ' With an empty STR, both IDs come from WINDOWID and OBJECTID in pTxData.
                        ' That lets a bare SYNCRO pick up the IDs that window 4 stores when it
                        ' hands over to window 11.
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    ' Only windows 1 to 199 and objects 0 to 199 are accepted; out of range,
                    ' nothing is sent. Object 0 asks for the first item of a list, any other
                    ' object for the next one.
                    If pWinID >= 1 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        Select Case pWinID
                            ' Window 4 walks the sample types, window 5 the projects, window 11
                            ' the sample-type settings. Other windows in range send nothing.
                            Case 4
                                ' In this case the object ID serves only to set pGetFirst. Whether
                                ' it is 0 matters; its exact value otherwise does not.
                                Dim pGetFirst As Boolean
                                If pObjID = 0 Then
                                    pGetFirst = True
                                Else
                                    pGetFirst = False
                                End If

                                Dim pSTT As String = ""

                                If Me.prf_getSyncSampleType(pGetFirst, pSTT) Then
                                    poutTxMsg = "SYNCROSAMPLETYPE|" & pSTT & "|W" & SID & vbCr
                                    CMD = "SYNCROSAMPLETYPE"
                                Else
                                    ' When no sample type is left, pTxData is switched to window
                                    ' 11, object 0, and the first sample-type setting is requested
                                    ' at once. The next SYNCRO call then carries on with settings
                                    ' through the IDs stored in pTxData.
                                    pTxData.SetParameter("WINDOWID", 11, True)
                                    pTxData.SetParameter("OBJECTID", 0, True)

                                    Dim pSTTS As String = ""

                                    ' True restarts the settings walk from the first entry, so the
                                    ' object 0 written to pTxData just above does not change this
                                    ' call.
                                    If Me.prf_getSyncSampleTypeSettings(True, pSTTS) Then
                                        poutTxMsg = "SYNCROSAMPLETYPESET|" & pSTTS & "|W" & SID & vbCr
                                        CMD = "SYNCROSAMPLETYPESET"
                                    Else
                                        ' When the settings are exhausted, a plain status read
                                        ' goes out under the tag that ends settings sync.
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        ' This tag follows even when no sample-type settings exist
                                        ' at all. One call from window 4 can therefore end both
                                        ' the sample-type phase and the settings phase.
                                        CMD = "SYNCENDSAMPLETYPESSET"
                                    End If
                                End If
                            Case 5 'projects
                                ' As in window 4, only whether the object is 0 decides between the
                                ' first project and the next one.
                                Dim pGetFirst As Boolean
                                If pObjID = 0 Then
                                    pGetFirst = True
                                Else
                                    pGetFirst = False
                                End If

                                Dim pPRJ As String = ""

                                If Me.prf_getSyncProject(pGetFirst, pPRJ) Then
                                    ' A project whose text holds a pipe cannot sit inside the
                                    ' pipe-delimited frame, so only a status read is sent. The tag
                                    ' stays SYNCROPROJECT rather than ending the project sync.
                                    If pPRJ.Contains("|") Then
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        ' The READMS poll is sent in place of the project. A later
                                        ' call with a non-zero object asks prf_getSyncProject for
                                        ' the following project, which moves past the one holding
                                        ' a pipe.
                                        CMD = "SYNCROPROJECT"
                                    Else
                                        poutTxMsg = "SYNCROPROJECT|" & pPRJ & "|W" & SID & vbCr
                                        CMD = "SYNCROPROJECT"
                                    End If
                                Else
                                    ' When no project is left, the status read carries
                                    ' SYNCENDPROJECTS, so its reply marks the end of the project
                                    ' phase rather than a plain status.
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "SYNCENDPROJECTS"
                                End If

                            ' Window 11 continues the sample-type settings that window 4 hands
                            ' over.
                            Case 11

                                Dim pGetFirst As Boolean
                                If pObjID = 0 Then
                                    pGetFirst = True
                                Else
                                    pGetFirst = False
                                End If

                                Dim pSTTS As String = ""

                                ' Window 11 is reached either through the hand-over from window 4
                                ' or from a caller naming it directly. Both follow the same
                                ' object-0 rule for restarting the walk.
                                If Me.prf_getSyncSampleTypeSettings(pGetFirst, pSTTS) Then
                                    poutTxMsg = "SYNCROSAMPLETYPESET|" & pSTTS & "|W" & SID & vbCr
                                    CMD = "SYNCROSAMPLETYPESET"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "SYNCENDSAMPLETYPESSET"
                                End If
                        End Select
                    End If
                Case "HISTRY"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    ' History windows start at 1. LOCKWD, UNLOCK, CLOSEW, CHKWND and GETINF also
                    ' accept window 0.
                    If pWinID >= 1 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' A fixed-width hex field is built by padding with zeros and keeping the
                        ' last four digits. Window 12 gives Hex "C", then "0000C", then "000C".
                        ' The range check keeps both IDs below 200, well inside four digits.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        ' Worked example: window 3, object 0 gives HISTRY00030000W0 and a carriage
                        ' return.
                        poutTxMsg = "HISTRY" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "HISTRY"

                        'this is a connection event
                        If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
                            ' The database is opened only when it is not already open, and it is
                            ' closed again after the save. pr_dbEnabled therefore stays True while
                            ' the connection is closed, and the IsOpened test is what reopens it
                            ' next time.
                            If pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions) Then
                                ' OpenDB takes the server and database names from pr_data and the
                                ' credentials and options from class fields. Its result alone
                                ' decides pr_dbEnabled, so a failed open skips the save below and
                                ' leaves pr_statusId as it was.
                                pr_dbEnabled = True
                            Else
                                pr_dbEnabled = False
                            End If
                        End If

                        If pr_dbEnabled Then
                            ' PORT is held as Object, so the comparisons below are late-bound. The
                            ' same value is read again from pTxData when it is passed to
                            ' SaveConfiguration.
                            Dim PORT As Object = pTxData.GetParameter("PORT", False)

                            ' Port "4883" is saved as a LAN link with host and MAC, and "SERIAL"
                            ' as a serial link. Any other port is not saved and leaves pr_statusId
                            ' at 0. The PROJECTS step of power-on differs: it saves every port
                            ' other than 4883 as serial.
                            If PORT = "4883" Then
                                ' A LAN save passes HOST, PORT and MAC. A serial save passes an
                                ' empty host and MAC with the port value as given. Either way the
                                ' value SaveConfiguration returns becomes pr_statusId.
                                pr_statusId = pr_dbFunctions.SaveConfiguration(pTxData, pTxData.GetParameter("DEVICETYPE", False), "LAN", pTxData.GetParameter("HOST", False), pTxData.GetParameter("PORT", False), pTxData.GetParameter("MAC", False))
                            ElseIf PORT = "SERIAL" Then
                                pr_statusId = pr_dbFunctions.SaveConfiguration(pTxData, pTxData.GetParameter("DEVICETYPE", False), "SERIAL", "", pTxData.GetParameter("PORT", False), "")
                            Else
                                pr_statusId = 0
                            End If

                            ' pr_dbEnabled is always True at this point; the database is closed
                            ' after every save.
                            If pr_dbEnabled Then pr_dbFunctions.CloseDB()
                        End If
                    End If
                Case "LOCKWD"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    ' Of the window commands, only GETINF returns its own tag; LOCKWD, UNLOCK,
                    ' CLOSEW and CHKWND return READMS.
                    If pWinID >= 0 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' With STR 9&0 the frame is LOCKWD00090000W0, the same window-9 lock the
                        ' power-on fallback sends in test mode. The frame is built the same way as
                        ' for HISTRY.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        poutTxMsg = "LOCKWD" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "UNLOCK"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    If pWinID >= 0 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' Window 0, object 0, which these commands allow and HISTRY does not,
                        ' gives UNLOCK00000000W0.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        poutTxMsg = "UNLOCK" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "CLOSEW"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    If pWinID >= 0 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' STR 8&0 gives CLOSEW00080000W0, the same frame ACCEPT sends to close
                        ' window 8 for most confirmations.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        poutTxMsg = "CLOSEW" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "CHKWND"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    If pWinID >= 0 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' Worked example: window 10, object 1 gives Hex A and 1, so the two fields
                        ' are 000A and 0001.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        poutTxMsg = "CHKWND" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "GETCOL"
                    ISVER = pr_data.GetParameter("ISERIESVER", False)
                    If ISVER > "" Then
                        ' The colour query needs series 4.6.6 or later. Older or unknown versions
                        ' send nothing.
                        If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(ISVER, "4.6.6") Then
                            ' The R in GETCOLR marks a read. GETCOL is also the tag the CKS step
                            ' of power-on uses for its colour read, so a reply to either is tagged
                            ' alike.
                            poutTxMsg = "GETCOLR" & SID & vbCr
                            CMD = "GETCOL"
                        End If
                    End If
                Case "GETINF"
                    If STR > "" Then
                        Dim pArr() As String = STR.Split("&"c)
                        If pArr.Length = 2 Then
                            pWinID = Me.prf_getData(pArr(0), "S")
                            pObjID = Me.prf_getData(pArr(1), "S")
                        Else
                            pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                            pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                        End If
                    Else
                        pWinID = Me.prf_getTxParameter("WINDOWID", STR, pTxData, "S")
                        pObjID = Me.prf_getTxParameter("OBJECTID", STR, pTxData, "S")
                    End If

                    If pWinID >= 0 AndAlso pWinID < 200 AndAlso pObjID >= 0 AndAlso pObjID < 200 Then
                        ' Window 199, the largest allowed, gives Hex C7 and the field 00C7. Object
                        ' 0 gives 0000.
                        pr_valore1 = "0000" & Hex(pWinID)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                        pr_valore2 = "0000" & Hex(pObjID)
                        pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                        poutTxMsg = "GETINF" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "GETINF"
                    End If
                Case "SETTIME"
                    ' Sends the PC's local clock in the pattern shown, with the station digit
                    ' right after the seconds.
                    poutTxMsg = "SETTIME " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & SID & vbCr
                    CMD = "SETTIME"
                Case "SETDEV"
                    ' Device name and network info are sent as free text ending in a carriage
                    ' return.
                    poutTxMsg = "SETDEV " + pr_data.GetParameter("DEVICENAME", False) + ControlChars.Cr
                    ' DEVICENAME comes from pr_data, not from pTxData. It is sent exactly as it
                    ' stands, with no length or character check and no station digit.
                    CMD = "SETDEV"
                Case "SETNET"
                    ' NETINFO is likewise read from pr_data and sent as free text, the same way
                    ' power-on sends it after SETDEV.
                    poutTxMsg = "SETNET " + pr_data.GetParameter("NETINFO", False) + ControlChars.Cr
                    CMD = "SETNET"
                Case "PAIST1"
                    ' The flag and the waiting time are read from pTxData, the object passed in,
                    ' not from the stored pr_data parameters.
                    pIstUpEnabled = pTxData.GetParameter("ISTCUPENABLED", False)
                    pIstWaitingTime = pTxData.GetParameter("ISTCWAITINGTIME", False)

                    ' The enabled flag takes a whole field, 0001 or 0000. The waiting time follows
                    ' as a hex count, so 90 is sent as "005A".
                    If pIstUpEnabled Then pr_valore1 = "0001" Else pr_valore1 = "0000"
                    ' The waiting time has no range check. 0 gives 0000, and a negative Int16
                    ' gives its four-digit two's complement, so -1 would go out as FFFF.
                    pr_valore2 = "0000" & Hex(pIstWaitingTime)
                    pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                    poutTxMsg = "PAIST1" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                    CMD = "READMS"
                Case "PAIST2"
                    ' Both temperatures come from pTxData. Neither is range-checked before it is
                    ' scaled to tenths.
                    pIstUpTemp = pTxData.GetParameter("ISTCUPTEMP", False)
                    pIstDownTemp = pTxData.GetParameter("ISTCDOWNTEMP", False)

                    ' Temperatures go out in tenths as 16-bit fields: 37.5 becomes 375, "0177".
                    ' Negative values go out as two's complement.
                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pIstUpTemp * 10))
                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                    ' A down temperature of -5 becomes -50 and goes out as FFCE. Convert.ToInt16
                    ' raises an overflow for values above 3276.7 or below -3276.8, since their
                    ' tenths no longer fit 16 bits.
                    pr_valore2 = "0000" & Hex(Convert.ToInt16(pIstDownTemp * 10))
                    pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                    poutTxMsg = "PAIST2" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                    CMD = "READMS"
                Case "PADMCL"
                    ' MCLDURATION is read from pTxData. 60 gives 003C, and 14399, the largest
                    ' accepted, gives 383F.
                    pMclDuration = pTxData.GetParameter("MCLDURATION", False)

                    ' The duration must be 60 to 14399 or nothing is sent. 3600 goes out as "0E10"
                    ' with an all-zero second field.
                    If pMclDuration >= 60 AndAlso pMclDuration < 14400 Then
                        pr_valore1 = "0000" & Hex(pMclDuration)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                        pr_valore2 = "0000"

                        poutTxMsg = "PADMCL" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "PADMCC"
                    pMccTemp = pTxData.GetParameter("MCCTEMPERATURE", False)
                    ' Only 25 and 30 are accepted, sent as "0019" and "001E".
                    If pMccTemp = 25 OrElse pMccTemp = 30 Then
                        pr_valore1 = "0000" & Hex(pMccTemp)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                        pr_valore2 = "0000"

                        poutTxMsg = "PADMCC" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "PADCEL"
                    ' The calibration duration comes from pTxData. 179, the top of the range,
                    ' gives 00B3, while 0 or 180 sends nothing and returns an empty tag.
                    pProbeCalDuration = pTxData.GetParameter("PROBECALIBRATIONDURATION", False)

                    ' Accepted range is 1 to 179; outside it no frame is built.
                    If pProbeCalDuration >= 1 AndAlso pProbeCalDuration < 180 Then

                        pr_valore1 = "0000" & Hex(pProbeCalDuration)
                        pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                        pr_valore2 = "0000"

                        poutTxMsg = "PADCEL" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "PAFLAG"
                    ' DISPENSERENABLED is read here from pTxData. The START and ACCEPT cases read
                    ' the same name from pr_data, so the two sources can differ.
                    pDispenserEnabled = pTxData.GetParameter("DISPENSERENABLED", False)

                    ' The flags travel as binary digits in the hex-field slots, not as hex
                    ' numbers. The first field is a fixed 1, the dispenser bit, a 1 when
                    ' CORRECTIONFACTORMAX is greater than CORRECTIONFACTORMIN, then the
                    ' SIMSTABILAB bit. The second field is the BEKERCLOSED bit followed by 000.
                    ' Dispenser on, max above min, SIMSTABILAB off and closed give "1110" and
                    ' "1000".
                    If pDispenserEnabled Then pr_valore1 = "11" Else pr_valore1 = "10"

                    ' The comparison is made on whatever GetParameter returns for the two factors.
                    ' Equal factors give 0 in the third digit.
                    If pTxData.GetParameter("CORRECTIONFACTORMAX", False) > pTxData.GetParameter("CORRECTIONFACTORMIN", False) Then pr_valore1 &= "1" Else pr_valore1 &= "0"
                    ' pDispenserEnabled is reused to hold SIMSTABILAB; the dispenser bit is
                    ' already in pr_valore1.
                    pDispenserEnabled = pTxData.GetParameter("SIMSTABILAB", False)
                    If pDispenserEnabled Then pr_valore1 &= "1" Else pr_valore1 &= "0"

                    ' BEKERCLOSED sets only the first digit of the second field. The remaining
                    ' three digits are always 000.
                    If pTxData.GetParameter("BEKERCLOSED", False) Then pr_valore2 = "1" Else pr_valore2 = "0"
                    pr_valore2 &= "000"

                    poutTxMsg = "PAFLAG" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                    CMD = "READMS"
                Case "ON"
                    ' Power-on is a chain of reads, one per call. The cases are keyed on
                    ' PROCEDURESTATUS, and each case name matches the tag returned by the step
                    ' before it. The chain therefore advances only as that status is updated
                    ' between calls. ON sends nothing unless the device is OFF or STANDBY.
                    If DEV = "OFF" Then
                        Select Case PRC
                            ' The first step after turn-on reads the device status.
                            Case "TURNON"
                                ' For a model on firmware 2.11 or later without the colour read,
                                ' the reads run in the order TURNON, READST, CKS, SCA, CMC, CML,
                                ' CST, CEL, TSB, FLG, MMC, VLX when allowed, TMC, SMD, PST, TMP,
                                ' C1V, C2V, C1B and C2B. Each tag in that list is the next case.
                                poutTxMsg = "READSTW" & SID & vbCr
                                CMD = "READST"
                            Case "READST"
                                ' After READST, the cell constant is read. The zero fields and the
                                ' R mark a read of the setting, not a write.
                                poutTxMsg = "SETCKS00000000R" & SID & vbCr
                                CMD = "CKS"
                            Case "CKS"
                                'this is a connection/preconfiguration event

                                Dim VER As Int16
                                Dim REV As Int16
                                ' VERSION and REVISION are narrowed to Int16 on assignment. Format
                                ' with 00 pads single digits, so version 4 and revision 3 give
                                ' 0403, which is 403.
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' The two models tested here, on series 4.6.6 or later, read the
                                ' colour first. Otherwise firmware picks the first setting.
                                ' VERSION and REVISION are joined as two digits each, so 2 and 11
                                ' give "0211", which is 211. From 2.11 the chain reads SCA, from
                                ' 1.41 it starts at CMC. Older firmware jumps to TSB and skips
                                ' SCA, CMC, CML, CST and CEL. REVISION must stay below 100 for the
                                ' joined number to order correctly.
                                If (pMod = "iLIFE" OrElse pMod = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.6.6") Then
                                    poutTxMsg = "GETCOLR" & SID & vbCr
                                    CMD = "GETCOL"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 211 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    poutTxMsg = "SETSCA00000000R" & SID & vbCr
                                    CMD = "SCA"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 Then
                                    ' Worked example: version 1 and revision 50 give 0150, which
                                    ' is 150. That is below 211 but at least 141, so the chain
                                    ' goes to CMC and the SCA read is skipped.
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            ' After the colour read, the same firmware split as the CKS step picks
                            ' SCA, CMC or TSB.
                            Case "GETCOL"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' The two models named here always take SCA after the colour read,
                                ' whatever their firmware number.
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 211 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    poutTxMsg = "SETSCA00000000R" & SID & vbCr
                                    CMD = "SCA"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 Then
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            Case "SCA"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' After SCA, firmware 1.41 and up, and the two models named here
                                ' regardless of firmware, go on to the cell counters. The rest go
                                ' to TSB.
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    ' Life 2012 on firmware 1.30 reaches SCA only through its
                                    ' model name, and through its model name goes on to CMC.
                                    ' Another model on 1.30 never reaches SCA at all.
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            Case "CMC"
                                ' The cell counters are read one frame per call, in the order CMC,
                                ' CML, CST and CEL. The chain then rejoins at TSB.
                                poutTxMsg = "SETCML00000000R" & SID & vbCr
                                CMD = "CML"
                            Case "CML"
                                poutTxMsg = "SETCST00000000R" & SID & vbCr
                                CMD = "CST"
                            Case "CST"
                                poutTxMsg = "SETCEL00000000R" & SID & vbCr
                                CMD = "CEL"
                            Case "CEL"
                                poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                CMD = "TSB"
                            Case "TSB"
                                ' TSB is where every firmware branch meets again. From here FLG
                                ' and MMC follow for all models.
                                poutTxMsg = "SETFLG00000000R" & SID & vbCr
                                CMD = "FLG"
                            Case "FLG"
                                poutTxMsg = "SETMMC00000000R" & SID & vbCr
                                CMD = "MMC"
                            Case "MMC"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' Bath speed is read only on firmware 4.30 and up. Three models
                                ' are excluded outright, and the two others named here only from
                                ' series 1.5.3. Otherwise the chain skips to TMC.
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 430 AndAlso pMod <> "iDRY" AndAlso pMod <> "Alfa 2012 WIS" AndAlso pMod <> "DRY" AndAlso (Not (pMod = "iLIFE" OrElse pMod = "iBATH") OrElse TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.5.3")) Then
                                    poutTxMsg = "SETVLX00000000R" & SID & vbCr
                                    CMD = "VLX"
                                Else
                                    poutTxMsg = "SETTMC00000000R" & SID & vbCr
                                    CMD = "TMC"
                                End If
                            Case "VLX"
                                poutTxMsg = "SETTMC00000000R" & SID & vbCr
                                CMD = "TMC"
                            Case "TMC"
                                ' After TMC, the chain reads the saturation limits, then the
                                ' saturation factors, then the working temperature.
                                poutTxMsg = "SETSMD00000000R" & SID & vbCr
                                CMD = "SMD"
                            Case "SMD"
                                poutTxMsg = "SETPST00000000R" & SID & vbCr
                                CMD = "PST"
                            Case "PST"
                                poutTxMsg = "SETTMP00000000R" & SID & vbCr
                                CMD = "TMP"
                            Case "TMP"
                                ' The four calibration points use CALI frames rather than SET
                                ' frames, with the same zero-field, R read form.
                                poutTxMsg = "CALI1V00000000R" & SID & vbCr
                                CMD = "C1V"
                            Case "C1V"
                                poutTxMsg = "CALI2V00000000R" & SID & vbCr
                                CMD = "C2V"
                            Case "C2V"
                                poutTxMsg = "CALI1B00000000R" & SID & vbCr
                                CMD = "C1B"
                            Case "C1B"
                                poutTxMsg = "CALI2B00000000R" & SID & vbCr
                                CMD = "C2B"
                            Case "C2B"
                                ' Models other than the two tested here end the chain with a
                                ' status read. Those two are switched to UTF-8 text and go on: the
                                ' clock from series 1.4.0, the device name from 4.6.1 and the
                                ' network info from 4.6.2. When the series is older, each of these
                                ' skips to PADMCL.
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' UTF8 is written to pTxData, not to pr_data, and is set again
                                    ' each time this step runs.
                                    pTxData.SetParameter("UTF8", True, True)
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.4.0") Then
                                        poutTxMsg = "SETTIME " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & SID & vbCr
                                        CMD = "SETTIME"
                                    Else
                                        ' Below series 1.4.0, the clock, name and network steps
                                        ' are all skipped and the MCL duration is read next.
                                        poutTxMsg = "PADMCL00000000R" & SID & vbCr
                                        CMD = "PADMCL"
                                    End If
                                Else
                                    ' For models other than the two named above, this status read
                                    ' under READMS ends the chain. No model-specific parameter or
                                    ' sync step follows.
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SETTIME"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.6.1") Then
                                        ' Here the device name is written to the device, not read,
                                        ' in the middle of the run of reads. The frame is built as
                                        ' in the SETDEV command.
                                        poutTxMsg = "SETDEV " + pr_data.GetParameter("DEVICENAME", False) + ControlChars.Cr
                                        CMD = "SETDEV"
                                    Else
                                        poutTxMsg = "PADMCL00000000R" & SID & vbCr
                                        CMD = "PADMCL"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SETDEV"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.6.2") Then
                                        poutTxMsg = "SETNET " + pr_data.GetParameter("NETINFO", False) + ControlChars.Cr
                                        CMD = "SETNET"
                                    Else
                                        poutTxMsg = "PADMCL00000000R" & SID & vbCr
                                        CMD = "PADMCL"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SETNET"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' From SETNET, the two models go on to PADMCL with no further
                                    ' series check.
                                    poutTxMsg = "PADMCL00000000R" & SID & vbCr
                                    CMD = "PADMCL"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PADMCL"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' After the MCL duration, the calibration duration is read.
                                    poutTxMsg = "PADCEL00000000R" & SID & vbCr
                                    CMD = "PADCEL"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PADCEL"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' Series 1.8.2 and later also read the two IST parameter
                                    ' frames before PAFLAG.
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.8.2") Then
                                        poutTxMsg = "PAIST100000000R" & SID & vbCr
                                        CMD = "PAIST1"
                                    Else
                                        poutTxMsg = "PAFLAG00000000R" & SID & vbCr
                                        CMD = "PAFLAG"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PAIST1"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PAIST200000000R" & SID & vbCr
                                    CMD = "PAIST2"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PAIST2"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PAFLAG00000000R" & SID & vbCr
                                    CMD = "PAFLAG"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PAFLAG"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    Dim pArr As String = ""
                                    ' Project sync starts from the first project and steps past
                                    ' any project whose text holds a pipe. A failed fetch empties
                                    ' pArr, which ends the loop and counts as no more projects.
                                    If Me.prf_getSyncProject(True, pArr) Then
                                        ' Worked example: with projects A|B then C, the first
                                        ' fetch gives A|B, the loop fetches C, and C is sent. With
                                        ' only A|B, the second fetch fails, pArr is emptied and
                                        ' SYNCENDPROJECTS is sent.
                                        While pArr.Contains("|")
                                            If Me.prf_getSyncProject(False, pArr) = False Then
                                                pArr = ""
                                            End If
                                        End While
                                        If pArr > "" Then
                                            poutTxMsg = "SYNCROPROJECT|" & pArr & "|W" & SID & vbCr
                                            CMD = "SYNCROPROJECT"
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDPROJECTS"
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SYNCENDPROJECTS"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            ' This case name contains spaces and differs from the SYNCROPROJECT
                            ' tag. It runs only once PROCEDURESTATUS reads exactly SYNCRO
                            ' PROJECTS.
                            Case "SYNCRO PROJECTS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    Dim pArr As String = ""
                                    ' Same walk as after PAFLAG, but it continues from the current
                                    ' position instead of the first project.
                                    If Me.prf_getSyncProject(False, pArr) Then
                                        While pArr.Contains("|")
                                            If Me.prf_getSyncProject(False, pArr) = False Then
                                                pArr = ""
                                            End If
                                        End While
                                        If pArr > "" Then
                                            poutTxMsg = "SYNCROPROJECT|" & pArr & "|W" & SID & vbCr
                                            CMD = "SYNCROPROJECT"
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDPROJECTS"
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SYNCENDPROJECTS"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            ' This case runs once PROCEDURESTATUS reads SYNCRO END PROJECTS, the
                            ' status that follows the SYNCENDPROJECTS tag.
                            Case "SYNCRO END PROJECTS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    Dim pArr As String = ""
                                    ' Sample types follow projects; an empty or missing first item
                                    ' ends this phase at once.
                                    If Me.prf_getSyncSampleType(True, pArr) Then
                                        ' A successful fetch that returns empty text is handled
                                        ' the same as a failed fetch: the sample-type phase ends
                                        ' at once.
                                        If pArr > "" Then
                                            poutTxMsg = "SYNCROSAMPLETYPE|" & pArr & "|W" & SID & vbCr
                                            CMD = "SYNCROSAMPLETYPE"
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDSAMPLETYPES"
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SYNCENDSAMPLETYPES"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            ' Later sample types are fetched from the current position, with the
                            ' same handling of empty text as for the first one.
                            Case "SYNCRO SAMPLETYPES"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    Dim pArr As String = ""
                                    If Me.prf_getSyncSampleType(False, pArr) Then
                                        If pArr > "" Then
                                            poutTxMsg = "SYNCROSAMPLETYPE|" & pArr & "|W" & SID & vbCr
                                            CMD = "SYNCROSAMPLETYPE"
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDSAMPLETYPES"
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SYNCENDSAMPLETYPES"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SYNCRO END SAMPLETYPES"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' Sample-type settings are synced only on series above 1.3.4.
                                    ' Older series go straight to the first history window.
                                    If Not TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast("1.3.4", pr_data.GetParameter("ISERIESVER", False)) Then
                                        Dim pArr As String = ""
                                        ' Worked example: for series 1.3.5 the inner test asks
                                        ' whether 1.3.4 is at least 1.3.5, which is false, so the
                                        ' settings are synced. For series 1.3.4 itself the test is
                                        ' true, and the chain goes straight to history window 1.
                                        If Me.prf_getSyncSampleTypeSettings(True, pArr) Then
                                            If pArr > "" Then
                                                poutTxMsg = "SYNCROSAMPLETYPESET|" & pArr & "|W" & SID & vbCr
                                                CMD = "SYNCROSAMPLETYPESET"
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                CMD = "SYNCENDSAMPLETYPESSET"
                                            End If
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDSAMPLETYPESSET"
                                        End If
                                    Else
                                        ' History windows are read in order 1 to 5, each as window
                                        ' N, object 0, with R in place of W.
                                        poutTxMsg = "HISTRY00010000R" & SID & vbCr
                                        CMD = "HISTRY"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SYNCRO SAMPLETYPES SETTINGS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    Dim pArr As String = ""
                                    If Me.prf_getSyncSampleTypeSettings(False, pArr) Then
                                        If pArr > "" Then
                                            poutTxMsg = "SYNCROSAMPLETYPESET|" & pArr & "|W" & SID & vbCr
                                            CMD = "SYNCROSAMPLETYPESET"
                                        Else
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SYNCENDSAMPLETYPESSET"
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SYNCENDSAMPLETYPESSET"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SYNCRO END SAMPLETYPES SETTINGS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' Once the settings end, history window 1 is read.
                                    poutTxMsg = "HISTRY00010000R" & SID & vbCr
                                    CMD = "HISTRY"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "CELL HISTORY"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' Each history step reads one window: CELL HISTORY reads
                                    ' window 2, CALIBRATION HISTORY window 3, SAMPLE TYPES window
                                    ' 4 and PROJECTS window 5.
                                    poutTxMsg = "HISTRY00020000R" & SID & vbCr
                                    CMD = "HISTRY"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If

                            Case "CALIBRATION HISTORY"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "HISTRY00030000R" & SID & vbCr
                                    CMD = "HISTRY"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "SAMPLE TYPES"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "HISTRY00040000R" & SID & vbCr
                                    CMD = "HISTRY"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PROJECTS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then

                                    'this is a connection event
                                    If Not pr_dbEnabled OrElse Not pr_dbFunctions.IsOpened() Then
                                        ' Before window 5 is read, the connection is saved to the
                                        ' database. The open and close handling is the same as in
                                        ' the HISTRY command.
                                        If pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions) Then
                                            pr_dbEnabled = True
                                        Else
                                            pr_dbEnabled = False
                                        End If
                                    End If

                                    If pr_dbEnabled Then
                                        Dim PORT As Object = pTxData.GetParameter("PORT", False)

                                        ' Unlike the HISTRY command, this step saves every port
                                        ' other than 4883 as serial.
                                        If PORT = "4883" Then
                                            ' Host and MAC are passed only for port 4883. Every
                                            ' other port, including an empty one, is saved as
                                            ' serial with an empty host and MAC.
                                            pr_statusId = pr_dbFunctions.SaveConfiguration(pTxData, pTxData.GetParameter("DEVICETYPE", False), "LAN", pTxData.GetParameter("HOST", False), pTxData.GetParameter("PORT", False), pTxData.GetParameter("MAC", False))
                                        Else
                                            pr_statusId = pr_dbFunctions.SaveConfiguration(pTxData, pTxData.GetParameter("DEVICETYPE", False), "SERIAL", "", pTxData.GetParameter("PORT", False), "")
                                        End If

                                        If pr_dbEnabled Then pr_dbFunctions.CloseDB()
                                    End If


                                    ' Window 5 is read whether the database opened or not and
                                    ' whether the save succeeded.
                                    poutTxMsg = "HISTRY00050000R" & SID & vbCr
                                    CMD = "HISTRY"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "GET ANALYSIS"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    ' No case in this chain is named READMS or ONUPGR. The frames
                                    ' of this step therefore end the chain, unless PROCEDURESTATUS
                                    ' is later set to START UPGRADE.
                                    ISVER = pr_data.GetParameter("ISERIESVER", False)
                                    ' Series above 1.8.2 finish power-on with END-ON. When the
                                    ' series is unknown (empty text) and the generic package
                                    ' exists, the status read is replaced by a lock of window 0,
                                    ' object 0 under the ONUPGR tag. The START UPGRADE step then
                                    ' sends UPGRSW for the three models it lists.
                                    If ISVER > "1.8.2" Then
                                        poutTxMsg = "END-ONW" & SID & vbCr
                                        CMD = "READMS"
                                    ElseIf ISVER = "" Then
                                        ' The status read is set first. It is replaced by the lock
                                        ' frame only when APPPATH is set and the generic package
                                        ' exists there.
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "READMS"

                                        ' As in the UPGRSW command, the upgrade file handle and
                                        ' end flag are reset before the path is checked.
                                        pr_upgradeFile = Nothing
                                        pr_upgradeEnd = False
                                        pr_upgradePath = pr_data.GetParameter("APPPATH", False)
                                        If pr_upgradePath > "" Then
                                            pr_upgradePath = Path.Combine(pr_upgradePath, "checkstabupgrade.tar.gz")
                                            If File.Exists(pr_upgradePath) Then
                                                ' Both fields are zero, so the frame is
                                                ' LOCKWD00000000W0: a lock of window 0, object 0.
                                                pr_valore1 = "0000"
                                                pr_valore2 = "0000"
                                                poutTxMsg = "LOCKWD" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                                CMD = "ONUPGR"
                                            End If
                                        End If
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "READMS"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "START UPGRADE"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" OrElse pMod = "iBATH" Then
                                    ' No package is chosen or checked at this step. iBATH is
                                    ' admitted here although the earlier steps test only the other
                                    ' two models.
                                    poutTxMsg = "UPGRSWW" & SID & vbCr
                                    CMD = "UPGRSW"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case Else
                                ' This is the fallback when no known step matches. pr_contatore is
                                ' negative before the first turn-on. In that case the turn-on is
                                ' sent, or with TESTMODE set a lock of window 9, and the counter
                                ' is set to 20 so the following calls poll instead. While the
                                ' counter is 19 or more, each poll first blocks the current thread
                                ' for CO_RITARDO_ON. From 0 to 18 it polls at once.
                                If pr_contatore >= 19 Then
                                    Thread.Sleep(CO_RITARDO_ON)
                                    ' pr_contatore is left unchanged in this branch and the next.
                                    ' The delay therefore repeats on every poll for as long as the
                                    ' counter stays at 19 or more.
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "TURNON"
                                ElseIf pr_contatore >= 0 Then
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "TURNON"
                                Else
                                    ' TESTMODE counts as set when it holds any non-empty text.
                                    If pr_data.GetParameter("TESTMODE", False) > "" Then
                                        poutTxMsg = "LOCKWD00090000W" & SID & vbCr 'test mode
                                        CMD = "TESTMODE"
                                    Else
                                        ' The turn-on frame begins with an extra carriage return
                                        ' before TURNONW.
                                        poutTxMsg = vbCr & "TURNONW" & SID & vbCr
                                        CMD = "TURNON"
                                    End If
                                    pr_contatore = 20
                                End If
                        End Select
                    ElseIf DEV = "STANDBY" Then
                        ' From standby, ON sends the same turn-on frame but under the READMS tag.
                        poutTxMsg = vbCr & "TURNONW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "OFF"
                    Select Case pMod
                        ' The two bath models turn off at once and record TURNOF themselves. Other
                        ' models first stop any analysis, and send the turn-off only once
                        ' PROCEDURESTATUS already reads TURNOF.
                        Case "Bath", "iBATH"
                            ' The local PRC is not updated, so the reset after the Select still
                            ' tests the procedure status read at the top of the call.
                            pr_data.SetParameter("PROCEDURESTATUS", "TURNOF", False)
                            poutTxMsg = "TURNOFW" & SID & vbCr
                            CMD = "TURNOF"
                        Case Else
                            Select Case PRC
                                Case "TURNOF"
                                    ' For other models this method never writes TURNOF. The
                                    ' stop-analysis frame keeps going out until PROCEDURESTATUS is
                                    ' recorded as TURNOF.
                                    poutTxMsg = "TURNOFW" & SID & vbCr
                                    CMD = "TURNOF"
                                Case Else
                                    poutTxMsg = "STPANAW" & SID & vbCr
                                    CMD = "READMS"
                            End Select
                    End Select
                Case "STANDBY"
                    ' Standby is allowed only while running with the probe at PAUSE, CLEANING or
                    ' no position; STRDEF below uses the same rule.
                    If DEV = "RUNNING" And (PRT = "PAUSE" Or PRT = "CLEANING" Or PRT = "") Then
                        poutTxMsg = "STBYONW" & SID & vbCr
                        CMD = "READMS"

                    End If
                Case "STRDEF"
                    If DEV = "RUNNING" And (PRT = "PAUSE" Or PRT = "CLEANING" Or PRT = "") Then
                        poutTxMsg = "STRDEFW" & SID & vbCr
                        CMD = "READMS"

                    End If
                Case "STYOFF"
                    If DEV = "STANDBY" Then
                        ' Leaving standby sends STYOFF with the same leading carriage return as
                        ' the turn-on frame.
                        poutTxMsg = vbCr & "STYOFFW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "RUN"
                    If DEV = "STANDBY" Then
                        ' RUN from standby sends exactly the frame and tag that ON sends from
                        ' standby.
                        poutTxMsg = vbCr & "TURNONW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "CONFIGURATION"
                    ' Re-reading the configuration is refused while OFF or WORKING. It walks the
                    ' power-on chain and starts at READST for any unknown status.
                    If DEV <> "OFF" And DEV <> "WORKING" Then
                        ' Unlike power-on, this chain has no TURNON step, no delay and no turn-on
                        ' frame.
                        Select Case PRC
                            Case "READST"
                                poutTxMsg = "SETCKS00000000R" & SID & vbCr
                                CMD = "CKS"
                            Case "CKS"
                                'this is a connection/preconfiguration event

                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' The first steps repeat the power-on split: the colour read for
                                ' the two models on series 4.6.6, then SCA, CMC or TSB by firmware
                                ' number.
                                If (pMod = "iLIFE" OrElse pMod = "iDRY") AndAlso TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "4.6.6") Then
                                    poutTxMsg = "GETCOLR" & SID & vbCr
                                    CMD = "GETCOL"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 211 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    poutTxMsg = "SETSCA00000000R" & SID & vbCr
                                    CMD = "SCA"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 Then
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            Case "GETCOL"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 211 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    poutTxMsg = "SETSCA00000000R" & SID & vbCr
                                    CMD = "SCA"
                                ElseIf CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 Then
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            Case "SCA"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 141 OrElse pMod = "Alfa 2012 WIS" OrElse pMod = "Life 2012" Then
                                    poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                    CMD = "CMC"
                                Else
                                    poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            Case "CMC"
                                poutTxMsg = "SETCML00000000R" & SID & vbCr
                                CMD = "CML"
                            Case "CML"
                                poutTxMsg = "SETCST00000000R" & SID & vbCr
                                CMD = "CST"
                            Case "CST"
                                poutTxMsg = "SETCEL00000000R" & SID & vbCr
                                CMD = "CEL"
                            Case "CEL"
                                poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                CMD = "TSB"
                            Case "TSB"
                                poutTxMsg = "SETFLG00000000R" & SID & vbCr
                                CMD = "FLG"
                            Case "FLG"
                                poutTxMsg = "SETMMC00000000R" & SID & vbCr
                                CMD = "MMC"
                            Case "MMC"
                                Dim VER As Int16
                                Dim REV As Int16
                                VER = pr_data.GetParameter("VERSION", False)
                                REV = pr_data.GetParameter("REVISION", False)
                                ' The bath speed is read under the same firmware, model and series
                                ' gate as in power-on.
                                If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 430 AndAlso pMod <> "iDRY" AndAlso pMod <> "Alfa 2012 WIS" AndAlso pMod <> "DRY" AndAlso (Not (pMod = "iLIFE" OrElse pMod = "iBATH") OrElse TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.5.3")) Then
                                    poutTxMsg = "SETVLX00000000R" & SID & vbCr
                                    CMD = "VLX"
                                Else
                                    poutTxMsg = "SETTMC00000000R" & SID & vbCr
                                    CMD = "TMC"
                                End If
                            Case "VLX"
                                poutTxMsg = "SETTMC00000000R" & SID & vbCr
                                CMD = "TMC"
                            Case "TMC"
                                poutTxMsg = "SETSMD00000000R" & SID & vbCr
                                CMD = "SMD"
                            Case "SMD"
                                poutTxMsg = "SETPST00000000R" & SID & vbCr
                                CMD = "PST"
                            Case "PST"
                                poutTxMsg = "SETTMP00000000R" & SID & vbCr
                                CMD = "TMP"
                            Case "TMP"
                                poutTxMsg = "CALI1V00000000R" & SID & vbCr
                                CMD = "C1V"
                            Case "C1V"
                                poutTxMsg = "CALI2V00000000R" & SID & vbCr
                                CMD = "C2V"
                            Case "C2V"
                                poutTxMsg = "CALI1B00000000R" & SID & vbCr
                                CMD = "C1B"
                            Case "C1B"
                                poutTxMsg = "CALI2B00000000R" & SID & vbCr
                                CMD = "C2B"
                            ' Here the two models go from C2B straight to PADMCL, with no UTF-8
                            ' switch and no clock, name or network steps.
                            Case "C2B"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PADMCL00000000R" & SID & vbCr
                                    CMD = "PADMCL"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PADMCL"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PADCEL00000000R" & SID & vbCr
                                    CMD = "PADCEL"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PADCEL"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    If TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.8.2") Then
                                        poutTxMsg = "PAIST100000000R" & SID & vbCr
                                        CMD = "PAIST1"
                                    Else
                                        poutTxMsg = "PAFLAG00000000R" & SID & vbCr
                                        CMD = "PAFLAG"
                                    End If
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PAIST1"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PAIST200000000R" & SID & vbCr
                                    CMD = "PAIST2"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            Case "PAIST2"
                                If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                    poutTxMsg = "PAFLAG00000000R" & SID & vbCr
                                    CMD = "PAFLAG"
                                Else
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "READMS"
                                End If
                            ' In the configuration chain PAFLAG is the last step; no sync follows.
                            Case "PAFLAG"
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "READMS"
                            Case Else
                                ' Any status not named above starts the chain at READST. That
                                ' includes TURNON and the sync and history steps.
                                poutTxMsg = "READSTW" & SID & vbCr
                                CMD = "READST"
                        End Select
                    End If
                Case "STATUS"
                    ' STATUS, SCALEDOWN and SCALEUP refuse only the OFF state, and all three
                    ' return READMS.
                    If DEV <> "OFF" Then
                        poutTxMsg = "READMSW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "SCALEDOWN"
                    If DEV <> "OFF" Then
                        poutTxMsg = "SCLDWNW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "SCALEUP"
                    If DEV <> "OFF" Then
                        poutTxMsg = "SCLUPPW" & SID & vbCr
                        CMD = "READMS"
                    End If
                Case "START"
                    Select Case INF
                        Case "FCO"
                            ' FCO starts from a running measurement or inside a working IST
                            ' procedure. In the second case the tag is IST, so the reply counts as
                            ' part of IST.
                            If (DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2")) Then
                                ' From RUNNING the tag is FCO. The WORKING branch needs
                                ' PROCEDURENAME to be IST, read from pr_data on each call.
                                poutTxMsg = "STRFCOW" & SID & vbCr
                                CMD = "FCO"
                            ElseIf (DEV = "WORKING" And pr_data.GetParameter("PROCEDURENAME", False) = "IST") Then
                                poutTxMsg = "STRFCOW" & SID & vbCr
                                CMD = "IST"
                            End If
                        Case "MCO"
                            If pMod = "Alfa 2012 WIS" Then
                                ' The model named here stores ROOMTEMPERATURE divided by 10 as the
                                ' start value, so 235 gives 23.5. All other models start at 0, and
                                ' the end value is always reset to 0. The same block precedes each
                                ' analysis start below.
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                ' The start and end values are reset before the state test runs,
                                ' so they change even when no frame is sent.
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            ' From RUNNING nothing is started yet; a status read goes out under
                            ' the analysis tag. In WORKING the step follows PROCEDURESTATUS.
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "MCO"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                ' A PRC that matches none of these steps leaves the frame empty,
                                ' even though the battery values were already reset.
                                Select Case PRC
                                    Case "STARTEDMCO"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCO"
                                    Case "OUTOFRANGEMCO"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCO"
                                    Case "STABLEMCO"
                                        ' pr_contatore works as a countdown: while it is 0 or
                                        ' more, the stable state is only polled. Once it is
                                        ' negative, a dispenser charges out and the counter is set
                                        ' to 5. Without a dispenser the counter is set to -1, so
                                        ' the next call lands here again and polls.
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "MCO"
                                        Else
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                poutTxMsg = "STRMCOW" & SID & vbCr
                                                pr_contatore = 5
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = -1
                                            End If
                                            CMD = "MCO"
                                        End If
                                    Case "MCOCONFIRM"
                                        ' A confirmation step only polls here. The answer to the
                                        ' confirmation is sent by ACCEPT.
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCO"
                                    Case "MCOMCO"
                                        ' MCOMCO starts dosing with STRDOS. The DOSMCO step that
                                        ' follows only polls.
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "MCO"
                                    Case "DOSMCO"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCO"
                                End Select
                            End If
                        Case "IST"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "IST"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    ' The polled IST steps before STABLEIST are STARTEDIST, UPIST,
                                    ' WAITIST, DOWNIST and OUTOFRANGEIST.
                                    Case "STARTEDIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "UPIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "WAITIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "DOWNIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "OUTOFRANGEIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "STABLEIST"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "IST"
                                        Else
                                            ' IST charges out only with the dispenser on and the
                                            ' beaker open. More than 120 MCO memories selects
                                            ' STRIS4 instead of STRIS2.
                                            If pr_data.GetParameter("DISPENSERENABLED", False) AndAlso pr_data.GetParameter("BEKERCLOSED", False) = False Then
                                                ' With 121 memories STRIS4 is sent; with 120 or
                                                ' fewer, STRIS2.
                                                If pr_data.GetParameter("MCOMEMORIES", False) > 120 Then
                                                    poutTxMsg = "STRIS4W" & SID & vbCr
                                                Else
                                                    poutTxMsg = "STRIS2W" & SID & vbCr
                                                End If
                                                pr_contatore = 5
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = -1
                                            End If
                                            CMD = "IST"
                                        End If
                                    Case "ISTCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "MCOIST"
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "IST"
                                    Case "DOSIST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "IST"
                                End Select
                            End If
                        Case "MCC"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "MCC"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    ' MCC has no out-of-range step, so only STARTEDMCC polls
                                    ' before STABLEMCC.
                                    Case "STARTEDMCC"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCC"
                                    Case "STABLEMCC"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "MCC"
                                        Else
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                poutTxMsg = "STRMCCW" & SID & vbCr
                                                pr_contatore = 5
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = -1
                                            End If
                                            CMD = "MCC"
                                        End If
                                    Case "MCCCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCC"
                                    Case "MCOMCC"
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "MCC"
                                    Case "DOSMCC"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCC"
                                End Select
                            End If
                        Case "FST"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "FST"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    Case "STARTEDFST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "FST"
                                    Case "OUTOFRANGEFST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "FST"
                                    Case "STABLEFST"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "FST"
                                        Else
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                poutTxMsg = "STRFSTW" & SID & vbCr
                                                pr_contatore = 5
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = -1
                                            End If
                                            CMD = "FST"
                                        End If
                                    Case "FSTCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "FST"
                                    Case "MCOFST"
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "FST"
                                    Case "DOSFST"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "FST"
                                End Select
                            End If
                        Case "MCL"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "MCL"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    Case "STARTEDMCL"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCL"
                                    Case "OUTOFRANGEMCL"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCL"
                                    Case "STABLEMCL"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "MCL"
                                        Else
                                            ' MCL and DIT send no start frame here. Both branches
                                            ' poll and set the counter to 10, and only the
                                            ' dispenser branch sets pr_mclStarted.
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                pr_mclStarted = True
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = 10
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                ' Both branches set the counter to 10, not the 5 or
                                                ' -1 used by the other analyses. The next calls at
                                                ' STABLEMCL therefore poll instead of coming back to
                                                ' this branch.
                                                pr_contatore = 10
                                            End If
                                            CMD = "MCL"
                                        End If
                                    Case "MCLCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCL"
                                    Case "MCLMCL"
                                        ' MCLMCL starts dosing with STRDOS. DOSMCL then polls, and
                                        ' MCLRES also resumes at that step.
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "MCL"
                                    Case "DOSMCL"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "MCL"
                                End Select
                            End If
                        Case "DIT"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                poutTxMsg = "READMSW" & SID & vbCr
                                CMD = "DIT"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    Case "STARTEDDIT"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "DIT"
                                    Case "OUTOFRANGEDIT"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "DIT"
                                    Case "STABLEDIT"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "DIT"
                                        Else
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                pr_mclStarted = True
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = 10
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = 10
                                            End If
                                            CMD = "DIT"
                                        End If
                                    Case "DITCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "DIT"
                                    Case "MCLDIT"
                                        ' DIT doses from its MCLDIT step with the same STRDOS
                                        ' frame.
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "DIT"
                                    Case "DOSDIT"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "DIT"
                                End Select
                            End If
                        Case "SAT"
                            If pMod = "Alfa 2012 WIS" Then
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", pr_data.GetParameter("ROOMTEMPERATURE", False) / 10, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            Else
                                pr_data.SetParameter("ANALYSISSTARTBATTERY", 0, False)
                                pr_data.SetParameter("ANALYSISENDBATTERY", 0, False)
                            End If
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                ' Of the analyses that reset the battery values, only SAT sends a
                                ' start frame, STRSAT, from RUNNING rather than a status read.
                                poutTxMsg = "STRSATW" & SID & vbCr
                                CMD = "SAT"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    Case "STARTEDSAT"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SAT"
                                    Case "STABLESAT"
                                        If pr_contatore >= 0 Then
                                            poutTxMsg = "READMSW" & SID & vbCr
                                            CMD = "SAT"
                                        Else
                                            ' SAT charges out with the same STRMCO frame as MCO.
                                            If pr_data.GetParameter("DISPENSERENABLED", False) Then

                                                '--- charge out ---
                                                poutTxMsg = "STRMCOW" & SID & vbCr
                                                pr_contatore = 5
                                            Else
                                                poutTxMsg = "READMSW" & SID & vbCr
                                                pr_contatore = -1
                                            End If
                                            CMD = "SAT"
                                        End If
                                    Case "SATCONFIRM"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SAT"
                                    Case "MCOSAT"
                                        poutTxMsg = "STRDOSW" & SID & vbCr
                                        CMD = "SAT"
                                    Case "DOSSAT"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "SAT"
                                End Select
                            End If
                        Case "CAL"
                            If DEV = "RUNNING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                ' CAL resets no battery values and starts with STRTAR straight
                                ' from RUNNING.
                                poutTxMsg = "STRTARW" & SID & vbCr
                                CMD = "CAL"
                            ElseIf DEV = "WORKING" And (PRT = "MEASURE1" Or PRT = "MEASURE2") Then
                                Select Case PRC
                                    Case "STARTED"
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "CAL"
                                    ' The tare check is read under the TAR tag.
                                    Case "CHKTAR"
                                        poutTxMsg = "CHKTAR00000000R" & SID & vbCr
                                        CMD = "TAR"
                                End Select
                            End If
                        Case "LAV"
                            If DEV = "RUNNING" And (PRT = "PAUSE") Then
                                ' Washing needs RUNNING with the probe at PAUSE. Any other state
                                ' sends nothing.
                                poutTxMsg = "STRLAVW" & SID & vbCr
                                CMD = "LAV"
                            End If
                        ' MOT starts washing without the state check that LAV makes.
                        Case "MOT"
                            poutTxMsg = "STRLAVW" & SID & vbCr
                            CMD = "LAV"
                    End Select
                Case "STOP"
                    If DEV = "WORKING" Then
                        ' STOP acts only while WORKING. An FCO that is running or waiting is
                        ' always stopped directly.
                        If STS = "FCORUNNING" Or STS = "FCOWAITING" Then
                            poutTxMsg = "STPANAW" & SID & vbCr
                            CMD = "READMS"
                        Else
                            Select Case PRC
                                Case "STARTEDSAT", "STABLESAT", "MCOSAT", "DOSSAT", "STARTED", "SATCONFIRM", "MCOMCO", _
                                    "DOSMCO", "MCOIST", "DOSIST", "MCOMCC", "DOSMCC", "MCOFST", "DOSFST"
                                    ' These steps get a direct stop for every model. The list
                                    ' includes STARTED, the calibration step.
                                    poutTxMsg = "STPANAW" & SID & vbCr
                                    CMD = "READMS"
                                Case "STARTEDMCO", "OUTOFRANGEMCO", "STABLEMCO", "MCOCONFIRM", "STARTEDIST", _
                                    "OUTOFRANGEIST", "STABLEIST", "ISTCONFIRM", "UPIST", "WAITIST", "DOWNIST", _
                                    "STARTEDMCC", "STABLEMCC", "MCCCONFIRM", "STARTEDFST", "OUTOFRANGEFST", "STABLEFST", "FSTCONFIRM"
                                    ' During these stabilising phases only the two models named
                                    ' here get a direct stop; other models are only polled.
                                    If pMod = "iLIFE" OrElse pMod = "iDRY" Then
                                        poutTxMsg = "STPANAW" & SID & vbCr
                                        CMD = "READMS"
                                    Else
                                        poutTxMsg = "READMSW" & SID & vbCr
                                        CMD = "READMS"
                                    End If
                                ' MCL and DIT are never stopped by a frame here; the status read
                                ' keeps their own tag.
                                Case "STARTEDMCL", "OUTOFRANGEMCL", "STABLEMCL", "MCLMCL", "DOSMCL"
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "MCL"
                                Case "STARTEDDIT", "OUTOFRANGEDIT", "STABLEDIT", "MCLDIT", "DOSDIT"
                                    poutTxMsg = "READMSW" & SID & vbCr
                                    CMD = "DIT"
                            End Select
                        End If
                    End If
                Case "RESET"
                    ' RESET goes out in every device state, with no check at all.
                    poutTxMsg = "RESETVW" & SID & vbCr
                    CMD = "READMS"
                Case "ANALYSIS"
                    If DEV = "RUNNING" Or DEV = "STANDBY" Then
                        ' READAN is accepted while RUNNING or in STANDBY, and it returns its own
                        ' tag, READAN.
                        poutTxMsg = "READANW" & SID & vbCr
                        CMD = "READAN"
                    End If
                Case "ACCEPT"
                    ' For the two models named here, and analyses other than MCL and DIT,
                    ' acceptance closes window 8 (fields 0008 and 0000). Otherwise the
                    ' confirmation is answered with the matching start frame.
                    If Not PRC.Contains("MCL") AndAlso Not PRC.Contains("DIT") AndAlso (pMod = "iLIFE" OrElse pMod = "iDRY") Then
                        ' FCOWAITING is tested first, so an FCO confirmation wins over any
                        ' procedure confirmation recorded in PRC.
                        If DEV = "WAITING" And STS = "FCOWAITING" Then
                            poutTxMsg = "ACTFCOW" & SID & vbCr
                            CMD = "FCO"
                        ElseIf DEV = "WAITING" And PRC = "MCOCONFIRM" Then
                            ' The MCO, IST, MCC, FST and SAT confirmations all send this same
                            ' close frame, under READMS rather than the analysis tag.
                            poutTxMsg = "CLOSEW00080000W" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "ISTCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000W" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "MCCCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000W" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "FSTCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000W" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "MCLCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "DITCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000" & SID & vbCr
                            CMD = "READMS"
                        ElseIf DEV = "WAITING" And PRC = "SATCONFIRM" Then
                            poutTxMsg = "CLOSEW00080000W" & SID & vbCr
                            CMD = "READMS"
                        End If
                    Else
                        ' This branch serves models other than the two named above, and any
                        ' procedure whose status contains MCL or DIT.
                        If DEV = "WAITING" And STS = "FCOWAITING" Then
                            poutTxMsg = "ACTFCOW" & SID & vbCr
                            ' When IST is the running procedure, the FCO acceptance belongs to it,
                            ' so the tag is IST.
                            If pr_data.GetParameter("PROCEDURENAME", False) = "IST" Then
                                CMD = "IST"
                            Else
                                CMD = "FCO"
                            End If
                        ElseIf DEV = "WAITING" And PRC = "MCOCONFIRM" Then
                            ' Accepting answers each confirmation with that analysis's start
                            ' frame, under the analysis tag.
                            poutTxMsg = "STRMCOW" & SID & vbCr
                            CMD = "MCO"
                        ElseIf DEV = "WAITING" And PRC = "ISTCONFIRM" Then
                            ' The same 120-memory threshold as at STABLEIST picks STRIS4 or
                            ' STRIS2.
                            If pr_data.GetParameter("MCOMEMORIES", False) > 120 Then
                                poutTxMsg = "STRIS4W" & SID & vbCr
                            Else
                                poutTxMsg = "STRIS2W" & SID & vbCr
                            End If
                            CMD = "IST"
                        ElseIf DEV = "WAITING" And PRC = "MCCCONFIRM" Then
                            poutTxMsg = "STRMCCW" & SID & vbCr
                            CMD = "MCC"
                        ElseIf DEV = "WAITING" And PRC = "FSTCONFIRM" Then
                            poutTxMsg = "STRFSTW" & SID & vbCr
                            CMD = "FST"
                        ElseIf DEV = "WAITING" And PRC = "MCLCONFIRM" Then
                            ' MCL and DIT confirmations are answered with a status read under
                            ' their own tags, with no start frame.
                            poutTxMsg = "READMSW" & SID & vbCr
                            CMD = "MCL"
                        ElseIf DEV = "WAITING" And PRC = "DITCONFIRM" Then
                            poutTxMsg = "READMSW" & SID & vbCr
                            CMD = "DIT"
                        ElseIf DEV = "WAITING" And PRC = "SATCONFIRM" Then
                            poutTxMsg = "STRMCOW" & SID & vbCr
                            CMD = "SAT"
                        End If
                    End If
                Case "REFUSE"
                    ' Refusal exists only for the FCO confirmation.
                    If DEV = "WAITING" And STS = "FCOWAITING" Then
                        poutTxMsg = "RFUFCOW" & SID & vbCr
                        If pr_data.GetParameter("PROCEDURENAME", False) = "IST" Then
                            CMD = "IST"
                        Else
                            CMD = "FCO"
                        End If
                    End If
                Case "SET"
                    Select Case INF
                        Case "TMP"
                            ' Temperatures may also be written while WORKING. Most other settings
                            ' are accepted only in STANDBY, DEFROST or RUNNING, and out-of-range
                            ' values send nothing.
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Or DEV = "WORKING" Then
                                ' The R argument fills the Decimal pTMP, so fractional degrees
                                ' survive until they are scaled.
                                pTMP = prf_getTxParameter("TEMPORARYTEMPERATURE", STR, pTxData, "R")
                                ' A temporary temperature above 100 counts as not set, and the
                                ' working temperature is sent instead. Either value must lie from
                                ' -15 to 40.
                                If pTMP > 100 Then pTMP = prf_getTxParameter("WORKINGTEMPERATURE", STR, pTxData, "R")
                                ' Worked example: a temporary temperature of 999 is replaced by
                                ' the working temperature. A working temperature of 4 lies in
                                ' range and goes out as 40, that is 0028.
                                If pTMP >= -15 And pTMP <= 40 Then

                                    ' Tenths of a degree go out as a 16-bit field. 21.5 becomes
                                    ' 215, "00D7". -12.3 becomes -123, and Hex of a negative Int16
                                    ' gives its two's complement, "FF85". Convert.ToInt16 rounds a
                                    ' decimal to the nearest integer with ties to even, so 21.25
                                    ' becomes 212.5 and is sent as 212.
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pTMP * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETTMP" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "TMP"
                                End If
                            End If
                        Case "TSB"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Or DEV = "WORKING" Then
                                ' The standby temperature is accepted from -10 to 10. -10 becomes
                                ' -100 and goes out as FF9C.
                                pTSB = prf_getTxParameter("STANDBYTEMPERATURE", STR, pTxData, "R")
                                If pTSB >= -10 And pTSB <= 10 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pTSB * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETTSB" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "TSB"
                                End If
                            End If
                        Case "FCO"
                            ' The correction factor must be at least 0 and below 10, sent in
                            ' tenths: 2.5 goes out as 25, "0019".
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pFCO = prf_getTxParameter("CORRECTIONFACTOR", STR, pTxData, "R")
                                If pFCO >= 0 And pFCO < 10 Then
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pFCO * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"
                                    poutTxMsg = "SETFCO" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "FCO"
                                End If
                            End If
                        Case "VLX"
                            Dim VER As Int16
                            Dim REV As Int16
                            VER = pr_data.GetParameter("VERSION", False)
                            REV = pr_data.GetParameter("REVISION", False)
                            ' Bath speed has no device-state check, but it has the same firmware
                            ' gate as the power-on chain; only 0 to 10 is accepted.
                            If CInt(Format(VER, "00") & (Format(REV, "00"))) >= 430 AndAlso pMod <> "iDRY" AndAlso pMod <> "Alfa 2012 WIS" AndAlso pMod <> "DRY" AndAlso (Not (pMod = "iLIFE" OrElse pMod = "iBATH") OrElse TeltaVan.Devices.Data.daDAQConfiguration.VersionAtLeast(pr_data.GetParameter("ISERIESVER", False), "1.5.3")) Then
                                ' 10 goes out as 000A. With no state check, this frame can be
                                ' built even while the device is OFF.
                                pVLX = prf_getTxParameter("BATHSPEED", STR, pTxData, "S")
                                If pVLX >= 0 And pVLX <= 10 Then

                                    pr_valore1 = "0000" & Hex(pVLX)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETVLX" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "VLX"
                                End If
                            End If
                        Case "MMC"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pMCO = prf_getTxParameter("MCOMEMORIES", STR, pTxData, "S")
                                ' 1 to 240 memories; 240 fits in "00F0".
                                If pMCO >= 1 And pMCO <= 240 Then

                                    pr_valore1 = "0000" & Hex(pMCO)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETMMC" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "MMC"
                                End If
                            End If
                        Case "TMC"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The sample time is accepted from 1 to 199; 199 gives 00C7.
                                pTIM = prf_getTxParameter("MCOSAMPLETIME", STR, pTxData, "S")
                                If pTIM >= 1 And pTIM < 200 Then

                                    pr_valore1 = "0000" & Hex(pTIM)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETTMC" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "TMC"
                                End If
                            End If
                        Case "BSV"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pBSV = prf_getTxParameter("SAMPLEPROBEBIAS", STR, pTxData, "S")
                                If pBSV >= -32000 And pBSV <= 32767 Then

                                    ' pBSV is an Integer, so Hex of a negative value yields eight
                                    ' digits. Keeping the last four leaves the 16-bit two's
                                    ' complement: -100 gives "FFFFFF9C" and then "FF9C". The lower
                                    ' bound of -32000 keeps the value inside the signed 16-bit
                                    ' range.
                                    pr_valore1 = "0000" & Hex(pBSV)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETBSV" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "BSV"
                                End If
                            End If
                        Case "SLV"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' -32000, the lowest value accepted, gives FFFF8300 from Hex and
                                ' 8300 after the cut.
                                pSLV = prf_getTxParameter("SAMPLEPROBESLOPE", STR, pTxData, "S")
                                If pSLV >= -32000 And pSLV <= 32767 Then

                                    pr_valore1 = "0000" & Hex(pSLV)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETSLV" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "SLV"
                                End If
                            End If
                        Case "OFV"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pOFV = prf_getTxParameter("SAMPLEPROBEOFFSET", STR, pTxData, "R")
                                If pOFV >= -3 And pOFV <= 3 Then

                                    ' Offsets go out in hundredths: 0.25 as 25, "0019", and -3 as
                                    ' -300, "FED4".
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pOFV * 100))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETOFV" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "OFV"
                                End If
                            End If
                        Case "BSB"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The bath probe bias, slope and offset repeat the sample-probe
                                ' ranges and encodings.
                                pBSB = prf_getTxParameter("BATHPROBEBIAS", STR, pTxData, "S")
                                If pBSB >= -32000 And pBSB <= 32767 Then

                                    pr_valore1 = "0000" & Hex(pBSB)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETBSB" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "BSB"
                                End If
                            End If
                        Case "SLB"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pSLB = prf_getTxParameter("BATHPROBESLOPE", STR, pTxData, "S")
                                If pSLB >= -32000 And pSLB <= 32767 Then
                                    pr_valore1 = "0000" & Hex(pSLB)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETSLB" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "SLB"
                                End If
                            End If
                        Case "OFB"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pOFB = prf_getTxParameter("BATHPROBEOFFSET", STR, pTxData, "R")
                                If pOFB >= -3 And pOFB <= 3 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pOFB * 100))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETOFB" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "OFB"
                                End If
                            End If
                        Case "OFA"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' An NTC offset of -5 becomes -50 and goes out as FFCE.
                                pOFA = prf_getTxParameter("NTCOFFSET", STR, pTxData, "R")
                                If pOFA >= -5 And pOFA <= 5 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pOFA * 10))
                                    ' The NTC offset goes out in tenths, within plus or minus 5.
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETOFA" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "OFA"
                                End If
                            End If
                        Case "SCA"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pSCA = prf_getTxParameter("SATDIFLIMIT", STR, pTxData, "R")
                                If pSCA >= 0 And pSCA <= 20 Then

                                    ' The limit is 0 to 20, in tenths: 20 goes out as 200, "00C8".
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pSCA * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETSCA" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "SCA"
                                End If
                            End If
                        Case "CML"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' These counters have no range check. Above 65535 only the low
                                ' four hex digits survive the cut, so 70000 (11170 hex) goes out
                                ' as "1170". The probe count fills the first field and the device
                                ' count the second.
                                pCML = pTxData.GetParameter("PROBEMCLANALYSISNUMBER", False)
                                pr_valore1 = "0000" & Hex(pCML)
                                pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                                pCML = pTxData.GetParameter("DEVICEMCLANALYSISNUMBER", False)
                                pr_valore2 = "0000" & Hex(pCML)
                                pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                                poutTxMsg = "SETCML" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                CMD = "CML"
                            End If
                        Case "CST"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The probe count fills the first field and the device count the
                                ' second, as for CML.
                                pCST = pTxData.GetParameter("PROBESATANALYSISNUMBER", False)
                                pr_valore1 = "0000" & Hex(pCST)
                                pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                                pCST = pTxData.GetParameter("DEVICESATANALYSISNUMBER", False)
                                pr_valore2 = "0000" & Hex(pCST)
                                pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                                poutTxMsg = "SETCST" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                CMD = "CST"
                            End If
                        Case "CMC"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' There is no range check here either: a count of 300 goes out as
                                ' 012C.
                                pCMO = pTxData.GetParameter("PROBEMCOANALYSISNUMBER", False)
                                pr_valore1 = "0000" & Hex(pCMO)
                                pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                                pCMO = pTxData.GetParameter("DEVICEMCOANALYSISNUMBER", False)
                                pr_valore2 = "0000" & Hex(pCMO)
                                pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                                poutTxMsg = "SETCMC" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                CMD = "CMC"
                            End If
                        Case "CEL"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' CELLSERIAL and CELLSTARTDATETIME come from pTxData directly, not
                                ' through prf_getTxParameter.
                                marcaString = pTxData.GetParameter("CELLSERIAL", False)
                                pDAT = pTxData.GetParameter("CELLSTARTDATETIME", False)

                                If marcaString.Length = 4 And IsDate(pDAT) Then
                                    pr_valore1 = marcaString
                                    ' The cell start date is packed as month then two-digit year,
                                    ' one hex byte each. Month 12 and year 5 give "0C" and "05",
                                    ' so the second field is "0C05". The serial goes into the
                                    ' first field unchanged and must be exactly four characters,
                                    ' because it takes the place of a four-digit hex field.
                                    pr_valore2 = "00" & Hex(CByte(Format(pDAT, "MM")))
                                    marcaString = pr_valore2.Substring(Len(pr_valore2) - 2)
                                    ' The year field uses the two-digit year, so 15 gives 0F.
                                    pr_valore2 = "00" & Hex(CByte(Format(pDAT, "yy")))
                                    pr_valore2 = marcaString & pr_valore2.Substring(Len(pr_valore2) - 2)

                                    poutTxMsg = "SETCEL" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "CEL"
                                End If
                            End If
                        Case "CKS"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pCKS = prf_getTxParameter("CELLCONSTANT", STR, pTxData, "R")
                                If pCKS >= 0.8 And pCKS <= 1.2 Then
                                    ' The cell constant goes out in hundredths and only from 0.8
                                    ' to 1.2: 1.05 becomes 105, "0069".
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pCKS * 100))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "SETCKS" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "CKS"
                                End If
                            End If
                        Case "SMD"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pSMD = prf_getTxParameter("SATURATIONBOTTOMTEMPERATURE", STR, pTxData, "R")
                                pSMU = prf_getTxParameter("SATURATIONTOPTEMPERATURE", STR, pTxData, "R")
                                ' Both limits must be valid together or neither is sent. A bottom
                                ' of -2.5 gives -25, "FFE7", and a top of 42 gives 420, "01A4".
                                If pSMD >= -4 And pSMD <= 4 And pSMU >= 20 And pSMU <= 48 Then
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pSMD * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                                    pr_valore2 = "0000" & Hex(Convert.ToInt16(pSMU * 10))
                                    pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                                    poutTxMsg = "SETSMD" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "SMD"
                                End If
                            End If
                        Case "PST"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' Each factor must lie from 0 to 100; 100 gives 0064 and 0 gives
                                ' 0000.
                                pS0 = prf_getTxParameter("SATURATION0FACTOR", STR, pTxData, "S")
                                pS4 = prf_getTxParameter("SATURATION4FACTOR", STR, pTxData, "S")
                                If pS0 >= 0 And pS0 <= 100 And pS4 >= 0 And pS4 <= 100 Then

                                    pr_valore1 = "0000" & Hex(pS0)
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)

                                    pr_valore2 = "0000" & Hex(pS4)
                                    pr_valore2 = pr_valore2.Substring(Len(pr_valore2) - 4)

                                    poutTxMsg = "SETPST" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "PST"
                                End If
                            End If
                        Case "FLG"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The B argument fills the two Boolean locals, which are then
                                ' turned into whole 0001 or 0000 fields.
                                pSAE = prf_getTxParameter("SATURATIONAUTOEXIT", STR, pTxData, "B")
                                pFZL = prf_getTxParameter("FREEZERON", STR, pTxData, "B")

                                ' Each flag takes a whole field, 0001 or 0000.
                                If pSAE Then pr_valore1 = "0001" Else pr_valore1 = "0000"
                                If pFZL Then pr_valore2 = "0001" Else pr_valore2 = "0000"

                                poutTxMsg = "SETFLG" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                CMD = "FLG"
                            End If
                        Case "MAT"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The serial comes back as text through the T argument, and it
                                ' must be exactly four characters long.
                                marcaString = prf_getTxParameter("SERIAL", STR, pTxData, "T")
                                pMm = prf_getTxParameter("CREATINGMONTH", STR, pTxData, "S")
                                pSS = prf_getTxParameter("CREATINGYEAR", STR, pTxData, "S")

                                If marcaString.Length = 4 And pMm >= 1 And pMm <= 12 And pSS >= 0 And pSS <= 99 Then
                                    pr_valore1 = marcaString
                                    ' Same packing as CEL, but from an explicit month 1 to 12 and
                                    ' year 0 to 99: month 7 and year 31 give "07" and "1F", so the
                                    ' field is "071F".
                                    pr_valore2 = "00" & Hex(CByte(pMm))
                                    marcaString = pr_valore2.Substring(Len(pr_valore2) - 2)
                                    pr_valore2 = "00" & Hex(CByte(pSS))
                                    pr_valore2 = marcaString & pr_valore2.Substring(Len(pr_valore2) - 2)

                                    poutTxMsg = "SETMAT" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "MAT"
                                End If
                            End If
                        Case "C1V"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pAT1 = prf_getTxParameter("SAMPLEPROBEFIRSTCALPOINT", STR, pTxData, "R")
                                If pAT1 >= -40 And pAT1 <= 40 Then

                                    ' Calibration points go out in tenths within plus or minus 40;
                                    ' -40 gives -400, "FE70".
                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pAT1 * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "CALI1V" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "C1V"
                                End If
                            End If
                        Case "C2V"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                ' The second sample point and both bath points follow the same
                                ' rule: within plus or minus 40, sent in tenths.
                                pAT2 = prf_getTxParameter("SAMPLEPROBESECONDCALPOINT", STR, pTxData, "R")
                                If pAT2 >= -40 And pAT2 <= 40 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pAT2 * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "CALI2V" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "C2V"
                                End If
                            End If
                        Case "C1B"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pAB1 = prf_getTxParameter("BATHPROBEFIRSTCALPOINT", STR, pTxData, "R")
                                If pAB1 >= -40 And pAB1 <= 40 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pAB1 * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "CALI1B" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "C1B"
                                End If
                            End If
                        Case "C2B"
                            If DEV = "STANDBY" Or DEV = "DEFROST" Or DEV = "RUNNING" Then
                                pAB2 = prf_getTxParameter("BATHPROBESECONDCALPOINT", STR, pTxData, "R")
                                If pAB2 >= -40 And pAB2 <= 40 Then

                                    pr_valore1 = "0000" & Hex(Convert.ToInt16(pAB2 * 10))
                                    pr_valore1 = pr_valore1.Substring(Len(pr_valore1) - 4)
                                    pr_valore2 = "0000"

                                    poutTxMsg = "CALI2B" & pr_valore1 & pr_valore2 & "W" & SID & vbCr
                                    CMD = "C2B"
                                End If
                            End If
                    End Select
                Case "GET"
                    ' A GET reuses the SET frame of the same setting, with zero fields and R in
                    ' place of W. It needs the device not to be OFF.
                    If DEV <> "OFF" Then
                        ' An INF not listed below builds no frame. PAIST1, PADMCL and PAFLAG, for
                        ' example, are not among the GET settings.
                        Select Case INF
                            Case "TMP"
                                poutTxMsg = "SETTMP00000000R" & SID & vbCr
                                CMD = "TMP"
                            Case "TSB"
                                poutTxMsg = "SETTSB00000000R" & SID & vbCr
                                CMD = "TSB"
                            Case "FCO"
                                poutTxMsg = "SETFCO00000000R" & SID & vbCr
                                CMD = "FCO"
                            Case "VLX"
                                poutTxMsg = "SETVLX00000000R" & SID & vbCr
                                CMD = "VLX"
                            Case "MMC"
                                poutTxMsg = "SETMMC00000000R" & SID & vbCr
                                CMD = "MMC"
                            Case "TMC"
                                poutTxMsg = "SETTMC00000000R" & SID & vbCr
                                CMD = "TMC"
                            Case "BSV"
                                poutTxMsg = "SETBSV00000000R" & SID & vbCr
                                CMD = "BSV"
                            Case "SLV"
                                poutTxMsg = "SETSLV00000000R" & SID & vbCr
                                CMD = "SLV"
                            Case "OFV"
                                poutTxMsg = "SETOFV00000000R" & SID & vbCr
                                CMD = "OFV"
                            Case "BSB"
                                poutTxMsg = "SETBSB00000000R" & SID & vbCr
                                CMD = "BSB"
                            Case "SLB"
                                poutTxMsg = "SETSLB00000000R" & SID & vbCr
                                CMD = "SLB"
                            Case "OFB"
                                poutTxMsg = "SETOFB00000000R" & SID & vbCr
                                CMD = "OFB"
                            Case "OFA"
                                poutTxMsg = "SETOFA00000000R" & SID & vbCr
                                CMD = "OFA"
                            Case "CEL"
                                poutTxMsg = "SETCEL00000000R" & SID & vbCr
                                CMD = "CEL"
                            Case "SCA"
                                poutTxMsg = "SETSCA00000000R" & SID & vbCr
                                CMD = "SCA"
                            Case "CMC"
                                poutTxMsg = "SETCMC00000000R" & SID & vbCr
                                CMD = "CMC"
                            Case "CST"
                                poutTxMsg = "SETCST00000000R" & SID & vbCr
                                CMD = "CST"
                            Case "CML"
                                poutTxMsg = "SETCML00000000R" & SID & vbCr
                                CMD = "CML"
                            Case "CKS"
                                poutTxMsg = "SETCKS00000000R" & SID & vbCr
                                CMD = "CKS"
                            Case "SMD"
                                poutTxMsg = "SETSMD00000000R" & SID & vbCr
                                CMD = "SMD"
                            Case "PST"
                                poutTxMsg = "SETPST00000000R" & SID & vbCr
                                CMD = "PST"
                            Case "FLG"
                                poutTxMsg = "SETFLG00000000R" & SID & vbCr
                                CMD = "FLG"
                            Case "MAT"
                                ' MAT can be read here, although neither the power-on nor the
                                ' configuration chain reads it.
                                poutTxMsg = "SETMAT00000000R" & SID & vbCr
                                CMD = "MAT"
                            Case "C1V"
                                poutTxMsg = "CALI1V00000000R" & SID & vbCr
                                CMD = "C1V"
                            Case "C2V"
                                poutTxMsg = "CALI2V00000000R" & SID & vbCr
                                CMD = "C2V"
                            Case "C1B"
                                poutTxMsg = "CALI1B00000000R" & SID & vbCr
                                CMD = "C1B"
                            Case "C2B"
                                poutTxMsg = "CALI2B00000000R" & SID & vbCr
                                CMD = "C2B"
                        End Select
                    End If
            End Select

        End If

        ' The received-message count is cleared whenever a frame goes out. It is kept while PRC is
        ' one of the MCL or DIT dosing steps, or an upgrade or upload is running. PRC was captured
        ' at the top of the method. MCLRES and DITRES also set it to a dosing step, so the count
        ' they restore from ANALYSISSAMPLECOUNT is not wiped here.
        If poutTxMsg > "" And Not PRC = "DOSMCL" And Not PRC = "MCLMCL" And Not PRC = "DOSDIT" And Not PRC = "MCLDIT" And Not PRC = "SENDING UPGRADE" And Not PRC = "UPLOADING" Then pr_msgRicevuti = 0

        ' The returned tag is often not the frame's own name; most plain commands return READMS.
        Return CMD
    End Function
#End Region
End Class
End Namespace
