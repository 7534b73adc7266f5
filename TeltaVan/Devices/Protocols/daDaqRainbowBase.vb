' Abstract base for a Rainbow protocol handler behind daStdProtocolInterface, holding the
' per-connection state that derived classes and the other partial parts of the class share. It
' logs to hourly trace files filtered by a numeric level. It splits incoming command strings and
' turns text parameters into typed values. It sends upgrade or upload files one block per TRANSFER
' call, keeping the open stream, counters and end flags in fields between calls. The three sync
' functions behave like cursors: a call with pStart True opens the database and loads a list, then
' calls with False walk that list until an empty entry or the 200 index limit; derived classes
' supply NewStdProtocol and ProtocolType.
Imports System.IO
Imports TeltaVan.Devices.Data
Imports TeltaVan.Maths
Imports TeltaVan.Utilities
Imports TeltaVan.Interfaces

Namespace Devices.Protocols
    ''' <summary>
    ''' Classe BASE che gestisce il protocollo Rainbow.
    ''' </summary>
    Partial Public MustInherit Class daDAQRainbowBase
        Implements daStdProtocolInterface

#Region "Costanti e Variabili membro"
        ''' <summary>
        ''' Ritardo tra due accensioni rivelatori [ms]
        ''' </summary>
        Public Const CO_RITARDO_ON As Integer = 3000
        ''' <summary>
        ''' valore di default dei parametri
        ''' </summary>
        Protected Const CO_INVALID As Integer = 88888

        ''' <summary>
        ''' variabili membro
        ''' </summary>
        Private pr_receivedAnaID As Integer
        Private pr_receivedAnalysisCount As Integer
        Private pr_receivedAnalysisType As String
        Private pr_receivedAnalysisMCLStartTime As DateTime
        Private pr_statusId As Integer
        Protected pr_valore1 As String
        Protected pr_valore2 As String
        Protected pr_mclSampleMinFrequency As Integer
        Protected pr_mclStarted As Boolean
        Protected pr_mclStartSample As Integer
        Protected pr_contatore As Integer
        Protected pr_msgRicevuti As Integer
        Protected pr_checkReadms As Boolean
        Protected pr_lastReadms As String
        Protected pr_last2Readms As String
        Protected pr_lastReadmsOk As String
        Protected pr_istStartWaitTime As DateTime
        Protected pr_startStabTime As DateTime
        Protected pr_startStabValue As Decimal
        Protected pr_samples As daSamples
        Protected pr_readType As String        'tipologia richiesta questa lettura (MCC, MCL,...)
        Protected pr_data As daDAQRainbowData
        Protected pr_dbClosed As Boolean
        Protected pr_dbEnabled As Boolean
        Protected pr_dbUID As String
        Protected pr_dbPWD As String
        Protected pr_dbOptions As String
        ''' <summary>
        ''' Database helper used by the sync functions; pr_dbEnabled records whether the last OpenDB
        ''' attempt succeeded, and the sync functions retry the open whenever it is False or the
        ''' connection reports closed.
        ''' </summary>
        Protected pr_dbFunctions As daDAQDBSFunctions
        ''' <summary>
        ''' Upgrade transfer state kept between GetTxBinary calls: size and block count are set when
        ''' the stream is first opened, the send index drives UPGRADEPROGRESS, and pr_upgradeEnd
        ''' stops further blocks once the last one has gone out.
        ''' </summary>
        Protected pr_upgradeSize As Long
        Protected pr_upgradeSendCount As Integer
        Protected pr_upgradeSendIndex As Integer
        Protected pr_upgradePath As String
        Protected pr_upgradeFile As FileStream
        Protected pr_upgradeEnd As Boolean
        ''' <summary>
        ''' "upgrade" routes TRANSFER to the upgrade file; "cerpdf", "certxt", "liqpdf" or "prypdf"
        ''' pick the status code returned with upload blocks.
        ''' </summary>
        Protected pr_uploadType As String
        Protected pr_uploadSize As Long
        Protected pr_uploadSendCount As Integer
        Protected pr_uploadPath As String
        Protected pr_uploadFile As FileStream
        Protected pr_uploadEnd As Boolean
        Protected pr_downloadType As String
        Protected pr_downloadSize As Long
        Protected pr_downloadRxCount As Integer
        Protected pr_downloadPath As String
        Protected pr_downloadFile As FileStream
        Protected pr_downloadEnd As Boolean
        ''' <summary>
        ''' Trace level read by IsTraceEnabled: 0 logs only EXCEPTION, and 1 to 4 each admit one
        ''' more category.
        ''' </summary>
        Protected pr_trace As Integer                '04/07/2010
        Protected pr_tracePath As String
        ''' <summary>
        ''' Cursors into the lists loaded by the sync functions, reset to 0 on a start call and
        ''' advanced by one per returned item.
        ''' </summary>
        Private pr_syncIndex As Int16
        Private pr_syncSTIndex As Int16
        Private pr_syncSTSetIndex As Int16
#End Region

#Region "Inizializzazione and Memory Clean"
        ''' <summary>
        ''' Derived classes return a fresh instance of their own concrete protocol.
        ''' </summary>
        Public MustOverride Function NewStdProtocol() As daStdProtocolInterface Implements daStdProtocolInterface.NewStdProtocol

#End Region

#Region "Attività protocollo"

        Public MustOverride ReadOnly Property ProtocolType As String Implements daStdProtocolInterface.ProtocolType

#End Region

#Region "Trace"

        ''' <summary>
        ''' Values outside 0 to 4 fall through IsTraceEnabled's Select, so every category, debug
        ''' included, is logged.
        ''' </summary>
        Public Property Trace As Integer Implements daStdProtocolInterface.Trace
            Get
                Return pr_trace
            End Get
            Set(value As Integer)
                pr_trace = value
            End Set
        End Property

        ''' <summary>
        ''' Decides whether a log category passes the current level; the level tests lower-case the
        ''' category, so "Info" and "INFO" behave alike. Example at level 3: "comm" returns False,
        ''' "info" and "error" return True. Any category not named in a level's list, such as
        ''' "error", passes at every level from 1 up.
        ''' </summary>
        Protected Function IsTraceEnabled(ByVal pTrace As String) As Boolean

            ' This test is case-sensitive, unlike the level tests, so only the upper-case
            ' "EXCEPTION" gets past level 0.
            If pTrace = "EXCEPTION" Then Return True
            Select Case pr_trace
                Case 0
                    Return False
                Case 1
                    Select Case LCase(pTrace)
                        Case "debug", "warning", "info", "comm"
                            Return False
                    End Select
                Case 2
                    Select Case LCase(pTrace)
                        Case "debug", "info", "comm"
                            Return False
                    End Select
                Case 3
                    Select Case LCase(pTrace)
                        Case "debug", "comm"
                            Return False
                    End Select
                Case 4
                    Select Case LCase(pTrace)
                        Case "debug"
                            Return False
                    End Select
            End Select
            Return True
        End Function

        ''' <summary>
        ''' Opens a listener on a file named by date and hour, so the logs roll over every hour; a
        ''' call at 14:05 goes to trace&lt;yyyyMMdd&gt;.14.txt. It writes a timestamp, the subject
        ''' and the info, each prefixed with the category, plus a blank separator line. The listener
        ''' is closed at once, so nothing stays open between calls.
        ''' </summary>
        Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)

            If IsTraceEnabled(pTrace) = False Then Exit Sub
            Dim vTraceListenerFile As New TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now, "yyyyMMdd.HH") & ".txt")
            vTraceListenerFile.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss"), pTrace)
            vTraceListenerFile.WriteLine(vbTab & pSubject, pTrace)
            vTraceListenerFile.WriteLine(vbTab & vbTab & pInfo, pTrace)
            vTraceListenerFile.WriteLine("")    'invio una riga vuota
            vTraceListenerFile.Close()

        End Sub

        ''' <summary>
        ''' Folder used by WriteLog; it should have no trailing backslash, because "\trace" is
        ''' appended directly.
        ''' </summary>
        Public Property TracePath As String Implements daStdProtocolInterface.TracePath
            Get
                Return pr_tracePath
            End Get
            Set(value As String)
                pr_tracePath = value
            End Set
        End Property

#End Region

#Region "Function Lettura Protocollo Binary"

        ''' <summary>
        ''' Default for the base protocol; derived classes may override it.
        ''' </summary>
        Public Overridable Function IsNullRxEnabled() As Boolean Implements daStdProtocolInterface.IsNullRxEnabled

            Return False

        End Function

        Public Overridable ReadOnly Property MaxRxBufferCount As Integer Implements daStdProtocolInterface.MaxRxBufferCount
            Get
                Return 10
            End Get
        End Property

        ''' <summary>
        ''' The same limit of 2 applies whatever the command.
        ''' </summary>
        Public Overridable Function MaxTxOnError(pTxCommand As String) As Integer Implements daStdProtocolInterface.MaxTxOnError
            Return 2
        End Function


#End Region

#Region "Function per gestione rx/tx"

        ''' <summary>
        ''' Restituisce la tipologia di lettura fatta (MCC, MCL, ISK, IST, MCS, ...)
        ''' </summary>
        Public Overridable Function ReadType() As String Implements daStdProtocolInterface.ReadType
            ' Returns whatever pr_readType currently holds; this class never assigns it, so the
            ' value depends on code that sets the field.
            Return pr_readType
        End Function

        ''' <summary>
        ''' Creates a new, separate data object, whereas ProtocolData returns the shared pr_data
        ''' instance that the parsing and transfer methods read and write.
        ''' </summary>
        Public Overridable Function NewProtocolData() As daStdDataCommInterface Implements daStdProtocolInterface.NewProtocolData
            Return New daDAQRainbowData
        End Function

        Public ReadOnly Property ProtocolData() As daStdDataCommInterface Implements daStdProtocolInterface.ProtocolData
            Get
                Return pr_data
            End Get
        End Property

        Protected Function prf_getData(ByVal pTextData As String, ByVal pType As String) As Object

            Dim a As Object
            Dim bs As Boolean
            Dim bd As Date
            Dim b As Decimal
            Dim d As Short
            Dim i As Integer
            b = CO_INVALID
            i = 0
            d = 0
            bd = Now()
            bs = False
            Select Case pType
                Case "R"
                    If pTextData > "" Then
                        If IsNumeric(pTextData) Then
                            ' Val only understands "." as the decimal point and stops at any other
                            ' character. Without this replacement "12,5" would give 12; with it,
                            ' it gives 12.5.
                            If InStr(pTextData, ",") > 0 Then
                                pTextData = pTextData.Replace(",", ".")
                            End If
                            b = Val(pTextData)
                        End If
                    End If
                    a = b
                Case "I"
                    If pTextData > "" Then
                        If IsNumeric(pTextData) Then
                            i = CInt(pTextData)
                        End If
                    End If
                    a = i
                Case "S"
                    If pTextData > "" Then
                        If IsNumeric(pTextData) Then
                            d = CShort(pTextData)
                        End If
                    End If
                    a = d
                Case "B"
                    If pTextData > "" Then
                        ' Only "true", "vero" or "-1" give True, ignoring case and surrounding
                        ' spaces; "1" or "yes" give False.
                        If Trim(LCase(pTextData)) = "true" Or _
                            Trim(LCase(pTextData)) = "vero" Or _
                            Trim(pTextData) = "-1" Then bs = True
                    End If
                    a = bs
                Case "D"
                    If pTextData > "" Then
                        If IsDate(pTextData) Then
                            bd = CDate(pTextData)
                        End If
                    End If
                    a = bd
                Case Else
                    ' Any other type code, including an empty one, returns the text trimmed but
                    ' otherwise unconverted.
                    a = Trim(pTextData)
            End Select
            prf_getData = a

        End Function

        ''' <summary>
        ''' Looks for CODE?value inside pParameters, where the value runs to the next "&amp;" or to
        ''' the end of the string. It falls back to pTxData.GetParameter(pCode, True) when the list
        ''' is empty or the code is absent. The match is a plain substring search, so the first
        ''' "CODE?" found is used even if it ends a longer code.
        ''' </summary>
        Protected Function prf_getTxParameter(ByVal pCode As String, ByVal pParameters As String, ByRef pTxData As daStdDataCommInterface, ByVal pType As String) As Object

            Dim b As Object
            If pParameters > "" Then
                Dim vStartIndex As Int16 = InStr(pParameters, pCode & "?")
                If vStartIndex > 0 Then
                    Dim vEndIndex As Int16 = InStr(vStartIndex, pParameters, "&")
                    If vEndIndex > 0 Then
                        ' Example with pCode "ID" and "X?1&ID?42&Y?3": vStartIndex is 5 and
                        ' vEndIndex is 10. The substring starts at 0-based index 5-1+3 = 7 and is
                        ' 10-(5+3) = 2 characters long, giving "42".
                        b = prf_getData(pParameters.Substring(vStartIndex - 1 + Len(pCode & "?"), vEndIndex - (vStartIndex + Len(pCode & "?"))), pType)
                    Else
                        b = prf_getData(pParameters.Substring(vStartIndex - 1 + Len(pCode & "?")), pType)
                    End If
                Else
                    b = pTxData.GetParameter(pCode, True)
                End If
            Else
                b = pTxData.GetParameter(pCode, True)
            End If
            Return b

        End Function

        ''' <summary>
        ''' Sets poutCommand to the command code when the incoming message is one of a fixed set.
        ''' Otherwise poutCommand is left as it was. Empty messages and READMS messages are never
        ''' matched.
        ''' </summary>
        Protected Sub prs_checkCheckStabCommands(ByVal pRxMsg As String, ByRef poutCommand As String)

            Dim vCmd As String
            Dim vType As String

            ' Any message not starting with READMS is matched on its first six characters (or
            ' fewer when shorter), and SETTIME on its seven.
            If pRxMsg > "" AndAlso pRxMsg.StartsWith("READMS") = False Then
                vCmd = pRxMsg.Substring(0, Math.Min(6, pRxMsg.Length))
                ' SETTIME has seven characters, so its six-character prefix "SETTIM" could not
                ' match the list; this line replaces it with the full code before the Select.
                If pRxMsg.StartsWith("SETTIME") Then vCmd = "SETTIME"
                Select Case vCmd
                    Case "LOCKWD", "UNLOCK", "CLOSEW", "CHKWND", "PADMCC", _
                         "PADMCL", "PADCEL", "PAIST1", "PAIST2", "PAFLAG", _
                         "PADHIS", "STRANA", "STSANA", "GETCOL", "GETINF", _
                         "SETTIME", "SETDEV", "SETNET", "SETVLX", "END-ON"
                        poutCommand = vCmd
                    ' READAN counts only for devices whose DEVICEMODEL is ilife or idry, compared
                    ' in lower case; for other models poutCommand is left unchanged.
                    Case "READAN"
                        vType = pr_data.GetParameter("DEVICEMODEL", False)
                        vType = vType.ToLower
                        Select Case vType
                            Case "ilife", "idry"
                                poutCommand = vCmd
                        End Select
                End Select
            End If

        End Sub

        ''' <summary>
        ''' restituisce il comando, la procedura e i parametri associati 
        ''' ad un comando Rainbow in arrivo nella forma 
        ''' COMANDO&amp;PROCEDURA&amp;PARAMETRI oppure COMANDO&amp;PARAMETRI
        ''' </summary>
        ''' <param name="pCommand">comando da trasformare</param>
        ''' <param name="poutCommand">comando</param>
        ''' <param name="poutProcedure">Procedura</param>
        ''' <param name="poutParameters">Parametri</param>
        Protected Function prf_getCommand(ByVal pCommand As String, ByRef poutCommand As String, ByRef poutProcedure As String, ByRef poutParameters As String) As Boolean

            ' Empty input returns False and leaves all three outputs untouched; any other input
            ' returns True with the outputs reset first.
            If pCommand > "" Then
                poutCommand = pCommand
                poutProcedure = ""
                poutParameters = ""
                ' A "|" takes priority: the text before it is the command, everything after it is
                ' the parameters, and the procedure stays empty, e.g. "CMD|A?1" gives CMD, "",
                ' "A?1".
                Dim vIndex As Int16 = InStr(pCommand, "|")
                If vIndex > 0 Then
                    poutCommand = pCommand.Substring(0, vIndex - 1)
                    poutParameters = pCommand.Substring(vIndex)
                Else
                    ' Without "|", the first "&" ends the command and the second ends the
                    ' procedure. "READ&PROC&A?1&B?2" gives READ, PROC and "A?1&B?2". With only one
                    ' "&" the remainder goes into poutProcedure, and the parameters stay empty.
                    vIndex = InStr(pCommand, "&")
                    If vIndex > 0 Then
                        poutCommand = pCommand.Substring(0, vIndex - 1)
                        poutProcedure = pCommand.Substring(vIndex)
                        vIndex = InStr(poutProcedure, "&")
                        If vIndex > 0 Then
                            poutParameters = poutProcedure.Substring(vIndex)
                            poutProcedure = poutProcedure.Substring(0, vIndex - 1)
                        End If
                    End If
                End If
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Only "TRANSFER" produces bytes. Each call returns the next file block followed by one
        ''' flag byte: 0 for a middle block, 1 for the last. poutRxStatus carries UPGRSW or the
        ''' upload status code. Nothing is returned when no transfer is pending or for any other
        ''' command.
        ''' </summary>
        Public Function GetTxBinary(ByVal pTxCommand As String, _
                                    ByRef pTxData As daStdDataCommInterface, _
                                    ByRef poutRxStatus As String) As Byte() Implements daStdProtocolInterface.GetTxBinary

            Dim b() As Byte
            Dim iCount, iMaxLen As Integer
            Dim vVer As String

            vVer = pr_data.GetParameter("ISERIESVER", False)
            ' An ISERIESVER of version "3.0.0" or later selects 29999-byte blocks, anything
            ' else 7500.
            If daDAQConfiguration.VersionAtLeast(vVer, "3.0.0") Then
                iMaxLen = 29999
            Else
                iMaxLen = 7500
            End If
            ReDim b(iMaxLen)
            poutRxStatus = ""       'ritorno lo status (da modificare)

            If pTxCommand = "TRANSFER" Then
                Dim vInTrasfer As Boolean
                If pr_uploadType = "upgrade" And pr_upgradePath > "" Then vInTrasfer = True
                If vInTrasfer And Not pr_upgradeEnd Then
                    If pr_upgradeFile Is Nothing Then
                        Dim vFile As New IO.FileInfo(pr_upgradePath)
                        pr_upgradeSize = vFile.Length
                        ' Example at 7500 bytes: a 16000-byte file gives 16000\7500+1 = 3 blocks
                        ' of 7500, 7500 and 1000 bytes, with progress 33, 66, then 100. A
                        ' 15000-byte file also counts 3: two full blocks, then the terminator sent
                        ' by the empty-read branch.
                        pr_upgradeSendCount = (pr_upgradeSize \ iMaxLen) + 1
                        pr_upgradeFile = File.Open(pr_upgradePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                        pr_upgradeSendIndex = 0     'numero di frame trasferiti
                        pr_data.SetParameter("UPGRADEPROGRESS", 0, False)    '% frame inviati
                    End If
                    iCount = pr_upgradeFile.Read(b, 0, iMaxLen)
                    pr_upgradeSendIndex += 1
                    pr_data.SetParameter("UPGRADEPROGRESS", (pr_upgradeSendIndex * 100) \ pr_upgradeSendCount, False) '% frame inviati
                    If iCount > 0 Then
                        ' Shrinks the array to iCount data bytes plus the flag slot at index
                        ' iCount.
                        ReDim Preserve b(iCount)
                        If iCount < iMaxLen Then        '07.02.2009
                            pr_data.SetParameter("UPGRADEPROGRESS", 100, False)
                            b(iCount) = 1       'ultimo blocco
                            pr_upgradeEnd = True
                            pr_upgradeFile.Close()
                            pr_upgradeFile = Nothing
                        Else
                            b(iCount) = 0       'blocco intermedio
                        End If
                    Else
                        pr_data.SetParameter("UPGRADEPROGRESS", 100, False)
                        ReDim b(0)
                        b(0) = 1
                        pr_upgradeEnd = True
                        pr_upgradeFile.Close()
                        pr_upgradeFile = Nothing
                    End If
                    poutRxStatus = "UPGRSW"

                ElseIf pr_uploadPath > "" And Not pr_uploadEnd Then
                    If pr_uploadFile Is Nothing Then
                        Dim vFile As New IO.FileInfo(pr_uploadPath)
                        pr_uploadSize = vFile.Length
                        pr_uploadSendCount = (pr_uploadSize \ iMaxLen) + 1
                        pr_uploadFile = File.Open(pr_uploadPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                    End If
                    iCount = pr_uploadFile.Read(b, 0, iMaxLen)
                    If iCount > 0 Then
                        ReDim Preserve b(iCount)
                        If iCount < iMaxLen Then        '07.02.2009
                            b(iCount) = 1       'ultimo blocco
                            pr_uploadEnd = True
                            pr_uploadFile.Close()
                            pr_uploadFile = Nothing
                        Else
                            b(iCount) = 0       'blocco intermedio
                        End If
                    Else
                        ReDim b(0)
                        b(0) = 1
                        pr_uploadEnd = True
                        pr_uploadFile.Close()
                        pr_uploadFile = Nothing
                    End If
                    ' Upload types other than the four listed return Nothing, even though the
                    ' block has already been read from the file.
                    Select Case pr_uploadType
                        Case "cerpdf"
                            poutRxStatus = "CERPDF"
                        Case "certxt"
                            poutRxStatus = "CERTXT"
                        Case "liqpdf"
                            poutRxStatus = "LIQPDF"
                        Case "prypdf"
                            poutRxStatus = "PRYPDF"
                        Case Else
                            Return Nothing
                    End Select
                Else
                    Return Nothing
                End If
                Return b
            End If

            Return Nothing

        End Function

#End Region

#Region "Sync Database centrale"
        ''' <summary>
        ''' Cursor over projects to sync. A call with pStart True resets the index, reopens the
        ''' database if needed using DBSERVER, DBNAME and the stored credentials, loads the list and
        ''' returns its first entry; if the database cannot be opened, it returns False. Later calls
        ''' return the next entry until an empty one is found. The start call skips the emptiness
        ''' check, so an empty list still returns True with "".
        ''' </summary>
        Private Function prf_getSyncProject(ByVal pStart As Boolean, ByRef poutProject As String) As Boolean

            If pStart Then

                pr_syncIndex = 0
                If pr_dbEnabled = False OrElse pr_dbFunctions.IsOpened = False Then
                    If pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions) = True Then
                        pr_dbEnabled = True
                    Else
                        pr_dbEnabled = False
                    End If
                End If
                If pr_dbEnabled Then
                    pr_dbFunctions.LoadProjectsToSync(pr_syncProjects)
                Else
                    Return False
                End If

            Else

                ' Indexes 0 to 200 are readable, so at most 201 entries are returned per cycle.
                If pr_syncIndex > 200 OrElse pr_syncProjects(pr_syncIndex) = "" Then Return False

            End If
            poutProject = pr_syncProjects(pr_syncIndex)
            pr_syncIndex += 1
            Return True

        End Function
        ''' <summary>
        ''' Same cursor scheme as prf_getSyncProject, with the list loaded according to the
        ''' CLARISTARENABLED parameter.
        ''' </summary>
        Private Function prf_getSyncSampleType(ByVal pStart As Boolean, ByRef poutSampleTypePars As String) As Boolean

            If pStart Then

                'Ciclo sampletype ancora da sincronizzare
                'ritorna: codice; descrizione; masterid
                pr_syncSTIndex = 0
                If pr_dbEnabled = False OrElse pr_dbFunctions.IsOpened = False Then
                    If pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions) = True Then
                        pr_dbEnabled = True
                    Else
                        pr_dbEnabled = False
                    End If
                End If
                If pr_dbEnabled Then
                    pr_dbFunctions.LoadSampleTypesToSync(pr_syncSampletypes, pr_data.GetParameter("CLARISTARENABLED", False))
                Else
                    Return False
                End If

            Else

                If pr_syncSTIndex > 200 OrElse pr_syncSampletypes(pr_syncSTIndex) = "" Then Return False

            End If
            poutSampleTypePars = pr_syncSampletypes(pr_syncSTIndex)
            pr_syncSTIndex += 1
            Return True

        End Function

        ''' <summary>
        ''' Same cursor scheme again; the loader also receives pr_data together with the
        ''' CLARISTARENABLED flag.
        ''' </summary>
        Private Function prf_getSyncSampleTypeSettings(ByVal pStart As Boolean, ByRef poutSampleTypeSetPars As String) As Boolean

            If pStart Then

                pr_syncSTSetIndex = 0
                If pr_dbEnabled = False OrElse pr_dbFunctions.IsOpened = False Then
                    If pr_dbFunctions.OpenDB(pr_data.GetParameter("DBSERVER", False), pr_dbUID, pr_dbPWD, pr_data.GetParameter("DBNAME", False), pr_dbOptions) = True Then
                        pr_dbEnabled = True
                    Else
                        pr_dbEnabled = False
                    End If
                End If
                If pr_dbEnabled Then
                    pr_dbFunctions.LoadSampleTypesSetToSync(pr_data, pr_syncSampletypesSet, pr_data.GetParameter("CLARISTARENABLED", False))
                Else
                    Return False
                End If

            Else

                If pr_syncSTSetIndex > 200 OrElse pr_syncSampletypesSet(pr_syncSTSetIndex) = "" Then Return False

            End If
            poutSampleTypeSetPars = pr_syncSampletypesSet(pr_syncSTSetIndex)
            pr_syncSTSetIndex += 1
            Return True

        End Function

#End Region

#Region "NOT IMPLEMENTED AREA"

        Protected _simstabilab As Boolean

#End Region

    End Class
End Namespace
