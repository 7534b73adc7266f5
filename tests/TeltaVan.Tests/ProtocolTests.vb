Imports Xunit
Imports TeltaVan.Devices.Protocols
Imports TeltaVan.Devices.Data
Imports TeltaVan.Interfaces

Public Class ProtocolTests

    ' Status frame: code, 2 spare, life, status byte, job word, scale type, measure, sample
    ' temperature, bath temperature, set point, correction factor, counter, room temperature,
    ' A/N, station digit.
    Friend Shared Function StatusFrame(ByVal pCode As String, ByVal pByte1 As String, ByVal pJob As String, ByVal pAck As String) As String
        ' The fixed fields carry the values that StatusReplyAckAndNack checks. For example,
        ' measure "01F4" is 500 and is read as MEASURE 50, sample temperature "09C4" is 2500 and
        ' is read as 25, and counter "000C" is read as 12. Unlike the frames GetTxMsg builds, the
        ' frame has no carriage return at either end.
        Return pCode & "00" & "00" & pByte1 & pJob & "00" & "01F4" & "09C4" & "0898" & "00FA" & "0064" & "000C" & "00E6" & pAck & "0"
    End Function

    ''' <summary>
    ''' Holds the ByRef results of ParseRxMsg that the tests check. The strings start as "", so an
    ''' assert for "" also passes when the parser never set them.
    ''' </summary>
    Private Class Reply
        Public Ok As Boolean
        Public Status As daDAQCommStatus
        Public MoreStatus As String = ""
        Public NextTx As String = ""
        Public RxError As String = ""
    End Class

    ''' <summary>
    ''' pLastTx is the command the link was running and pTag is the tag of the frame sent for it.
    ''' The id, the counter and the wait outputs are thrown away. If the parser leaves data as
    ''' something other than a daDAQCommStatus, Status is Nothing and a later StatusOf call throws.
    ''' </summary>
    Private Shared Function Parse(ByVal pProtocol As daStdProtocolInterface, ByVal pLastTx As String, ByVal pTag As String, ByVal pMsg As Object) As Reply
        Dim r As New Reply
        Dim id As String = ""
        Dim data As Object = Nothing
        Dim more As Integer
        Dim wait As Integer
        r.Ok = pProtocol.ParseRxMsg(pLastTx, pTag, pMsg, id, data, more, r.MoreStatus, r.NextTx, wait, r.RxError)
        r.Status = TryCast(data, daDAQCommStatus)
        Return r
    End Function

    Private Shared Function StatusOf(ByVal r As Reply) As String
        Return CStr(r.Status.GetParameter("DAQCOMMSTATUS", False))
    End Function

    ''' <summary>
    ''' Each row pairs a status byte and job word with the device state and probe position they must
    ''' produce. The "N" row is a refused frame, which gives NACK with the device OFF and no probe
    ''' position.
    ''' </summary>
    <Theory>
    <InlineData("04", "0000", "A", "RUNNING", "RUNNING", "MEASURE1")>
    <InlineData("10", "0002", "A", "RUNNING", "WAITING", "PAUSE")>
    <InlineData("84", "0004", "A", "RUNNING", "STANDBY", "MEASURE1")>
    <InlineData("04", "0000", "N", "NACK", "OFF", "")>
    Public Sub StatusReplyAckAndNack(ByVal pByte1 As String, ByVal pJob As String, ByVal pAck As String, ByVal pStatus As String, ByVal pDevice As String, ByVal pProbe As String)
        Dim p As New daDAQLife
        Dim r = Parse(p, "STATUS", "READMS", StatusFrame("READMS", pByte1, pJob, pAck))
        Assert.True(r.Ok)
        Assert.Equal(pStatus, StatusOf(r))
        Assert.Equal(pDevice, p.ProtocolData.GetParameter("DEVICESTATUS", False))
        Assert.Equal(pProbe, p.ProtocolData.GetParameter("PROBEPOSITION", False))
        ' Measurement values are checked only for acknowledged frames, because a NACK row gives no
        ' measurement to compare.
        If pAck = "A" Then
            Assert.Equal(50D, p.ProtocolData.GetParameter("MEASURE", False))
            Assert.Equal(25D, p.ProtocolData.GetParameter("SAMPLETEMPERATURE", False))
            Assert.Equal(12, p.ProtocolData.GetParameter("SAMPLECOUNTER", False))
        End If
    End Sub

    <Fact>
    Public Sub WindowFrameInPlaceOfStatusIsAnEvent()
        Dim p As New daDAQLife
        ' A LOCKWD frame arrives where a READMS reply was expected. It must be taken as an event,
        ' with "0009", the four characters after the tag, as its first datum, and the link must
        ' stay RUNNING.
        Dim r = Parse(p, "STATUS", "READMS", "LOCKWD00090000A0")
        Assert.True(r.Ok)
        Assert.Equal("LOCK WINDOW", r.Status.GetParameter("DAQCOMMEVENT", False))
        Assert.Equal("0009", r.Status.GetParameter("DAQCOMMDATA1", False))
        Assert.Equal("RUNNING", StatusOf(r))
    End Sub

    <Fact>
    Public Sub SetAndGetReplies()
        Dim p As New daDAQLife
        ' The value "00FA" is 250, which is stored as a working temperature of 25.
        Dim r = Parse(p, "SET&TMP", "TMP", "SETTMP00FA0000A0")
        Assert.True(r.Ok)
        Assert.Equal("OK", StatusOf(r))
        Assert.Equal(25D, p.ProtocolData.GetParameter("WORKINGTEMPERATURE", False))

        ' A GET is answered with a SET-tagged frame. The value 0001 must turn on
        ' SATURATIONAUTOEXIT and leave FREEZERON off.
        r = Parse(p, "GET&FLG", "FLG", "SETFLG00010000A0")
        Assert.Equal("OK", StatusOf(r))
        Assert.Equal(True, p.ProtocolData.GetParameter("SATURATIONAUTOEXIT", False))
        Assert.Equal(False, p.ProtocolData.GetParameter("FREEZERON", False))

        ' Refused by the device.
        r = Parse(p, "SET&TMP", "TMP", "SETTMP01900000N0")
        ' The frame parses, so Ok is True; the refusal shows only in the status. The refused value
        ' "0190" is not stored, so the earlier 25 stays.
        Assert.True(r.Ok)
        Assert.Equal("NACK", StatusOf(r))
        Assert.Equal(25D, p.ProtocolData.GetParameter("WORKINGTEMPERATURE", False))

        ' The reply of another setting: the link must send again.
        r = Parse(p, "SET&TMP", "TMP", "SETTSB00C80000A0")
        ' A reply tagged SETTSB to a TMP request fails the parse and sets an error text, so the
        ' caller knows to send again.
        Assert.False(r.Ok)
        Assert.NotEqual("", r.RxError)
    End Sub

    <Fact>
    Public Sub PowerOnChainAdvancesThroughGetTxMsg()
        Dim p As New daDAQLife
        Dim data As daStdDataCommInterface = p.ProtocolData
        Dim tx As String = ""
        Dim more As String = ""

        ' GetTxMsg returns the tag and fills tx with the framed text. This first frame of the
        ' chain has a carriage return at both ends; later frames, such as READST below, end with
        ' one only.
        Assert.Equal("TURNON", p.GetTxMsg("ON", data, tx, more))
        Assert.Equal(vbCr & "TURNONW0" & vbCr, tx)

        ' The echo of the turn-on: not up yet, keep asking.
        Dim r = Parse(p, "ON", "TURNON", "TURNONW0")
        Assert.Equal("PWR ON", StatusOf(r))
        ' NextTx "ON" queues the same power-on command again, so the chain is asked once more
        ' instead of moving on.
        Assert.Equal("ON", r.NextTx)

        ' A status frame answering the TURNON tag moves the chain on, and the next GetTxMsg for
        ' "ON" gives READST.
        r = Parse(p, "ON", "TURNON", StatusFrame("READMS", "10", "0000", "A"))
        Assert.Equal("PWR ON", StatusOf(r))
        Assert.Equal("READST", p.GetTxMsg("ON", data, tx, more))
        Assert.Equal("READSTW0" & vbCr, tx)

        ' READST: version 2, revision 0B, serial 6EDE, year 0C, month 05, model 6 (iLIFE).
        r = Parse(p, "ON", "READST", "READST" & "00" & "2" & "0B" & "6EDE" & "0C" & "05" & "6" & "0010" & "0100" & "FF9C" & "0000" & "0100" & "0064" & "F6" & "A0")
        Assert.True(r.Ok)
        Assert.Equal("PWR ON", StatusOf(r))
        Assert.Equal("ON", r.NextTx)
        Assert.Equal("iLIFE", p.ProtocolData.GetParameter("DEVICEMODEL", False))
        Assert.Equal("6EDE", p.ProtocolData.GetParameter("SERIAL", False))
        Assert.Equal(-1D, p.ProtocolData.GetParameter("SAMPLEPROBEOFFSET", False))
        ' After READST the chain asks for the cell constant. The request carries the value 0000
        ' and an "R" where replies carry A or N.
        Assert.Equal("CKS", p.GetTxMsg("ON", data, tx, more))
        Assert.Equal("SETCKS00000000R0" & vbCr, tx)

        ' "01F4" is 500, which is stored as a cell constant of 5. PROCEDURESTATUS stays CKS while
        ' the chain runs.
        r = Parse(p, "ON", "CKS", "SETCKS01F40000A0")
        Assert.Equal(5D, p.ProtocolData.GetParameter("CELLCONSTANT", False))
        Assert.Equal("CKS", p.ProtocolData.GetParameter("PROCEDURESTATUS", False))

        ' The last status read of the chain opens the device.
        r = Parse(p, "ON", "READMS", StatusFrame("END-ON", "10", "0000", "A"))
        Assert.Equal("OK", StatusOf(r))
        Assert.Equal("RUNNING", p.ProtocolData.GetParameter("DEVICESTATUS", False))
        Assert.Equal("", p.ProtocolData.GetParameter("PROCEDURESTATUS", False))
    End Sub

    <Fact>
    Public Sub AnalysisRunsFromStartToSave()
        Dim p As New daDAQLife
        Dim data As daStdDataCommInterface = p.ProtocolData
        Dim tx As String = ""
        Dim more As String = ""
        Dim tag As String
        ' A running status comes first, so the analysis starts from a device known to be RUNNING.
        Parse(p, "STATUS", "READMS", StatusFrame("READMS", "04", "0000", "A"))

        tag = p.GetTxMsg("START&MCO", data, tx, more)
        Assert.Equal("MCO", tag)
        Dim r = Parse(p, "START&MCO", tag, StatusFrame("READMS", "04", "0000", "A"))
        Assert.Equal("RUNNING", StatusOf(r))
        Assert.Equal("STARTEDMCO", data.GetParameter("PROCEDURESTATUS", False))
        Assert.Equal("WORKING", data.GetParameter("DEVICESTATUS", False))
        ' The link goes idle between steps (a queued STOP can go); the next poll sends the next step.
        Assert.Equal("", r.NextTx)
        ' With NextTx empty, the link only picks the analysis up again when a later STATUS poll
        ' returns START&MCO.
        Assert.Equal("START&MCO", Parse(p, "STATUS", "READMS", StatusFrame("READMS", "04", "0000", "A")).NextTx)

        ' Stable sample temperature, then the countdown to the confirmation.
        For i As Integer = 1 To 10
            tag = p.GetTxMsg("START&MCO", data, tx, more)
            r = Parse(p, "START&MCO", tag, StatusFrame(tx.Substring(0, 6), "04", "4000", "A"))
            If data.GetParameter("PROCEDURESTATUS", False) = "MCOCONFIRM" Then Exit For
        Next
        Assert.Equal("MCOCONFIRM", data.GetParameter("PROCEDURESTATUS", False))
        Assert.Equal("WAITING", data.GetParameter("DEVICESTATUS", False))
        Assert.Equal("", r.NextTx)
        ' While the operator is asked, a poll finds the device running, not done.
        r = Parse(p, "STATUS", "READMS", StatusFrame("READMS", "04", "4000", "A"))
        Assert.Equal("RUNNING", StatusOf(r))
        Assert.Equal("MCOCONFIRM", data.GetParameter("PROCEDURESTATUS", False))

        ' On a device without a model set, ACCEPT sends STRMCO. The iLIFE test below expects
        ' CLOSEW instead.
        tag = p.GetTxMsg("ACCEPT", data, tx, more)
        Assert.Equal("STRMCOW0" & vbCr, tx)
        r = Parse(p, "ACCEPT", tag, StatusFrame("STRMCO", "04", "0004", "A"))
        Assert.Equal("MCOMCO", data.GetParameter("PROCEDURESTATUS", False))
        tag = p.GetTxMsg("START&MCO", data, tx, more)
        Assert.Equal("STRDOSW0" & vbCr, tx)
        Parse(p, "START&MCO", tag, StatusFrame("STRDOS", "04", "0004", "A"))
        Assert.Equal("DOSMCO", data.GetParameter("PROCEDURESTATUS", False))
        ' Job word 0004 keeps the job open, and the next poll with job word 0000 counts as its
        ' end.
        Parse(p, "START&MCO", "MCO", StatusFrame("READMS", "04", "0004", "A"))

        ' The device's job ends: its samples are read (READAN), whose OK makes the device
        ' controller save the analysis.
        r = Parse(p, "START&MCO", "MCO", StatusFrame("READMS", "04", "0000", "A"))
        Assert.Equal("READING DATA", StatusOf(r))
        Assert.Equal("ANALYSIS", r.NextTx)
        Assert.Equal("", data.GetParameter("PROCEDURESTATUS", False))
        Assert.Equal("RUNNING", data.GetParameter("DEVICESTATUS", False))
        Assert.Equal(50D, data.GetParameter("ANALYSISENDMEASURE", False))
    End Sub

    <Fact>
    Public Sub ISeriesAcceptClosesTheConfirmationWindow()
        Dim p As New daDAQLife
        Dim data As daStdDataCommInterface = p.ProtocolData
        Dim tx As String = ""
        Dim more As String = ""
        ' With DEVICEMODEL iLIFE, the same ACCEPT in MCOCONFIRM closes window 0008 instead of
        ' sending STRMCO.
        data.SetParameter("DEVICEMODEL", "iLIFE", False)
        data.SetParameter("DEVICESTATUS", "WAITING", False)
        data.SetParameter("PROCEDURESTATUS", "MCOCONFIRM", False)
        p.GetTxMsg("ACCEPT", data, tx, more)
        Assert.Equal("CLOSEW00080000W0" & vbCr, tx)
    End Sub

    <Fact>
    Public Sub HistoryReplyWaitsForRecordsUntilTheEndKey()
        Dim p As New daDAQLife
        ' MoreStatus HISTRY with an empty NextTx keeps the link reading history records instead of
        ' sending.
        Dim r = Parse(p, "ON", "HISTRY", "HISTRY00040000A0")
        Assert.True(r.Ok)
        Assert.Equal("HISTRY", r.MoreStatus)
        Assert.Equal("", r.NextTx)

        ' The end key in a HISDAT record ends the history. The device goes to PWR ON SYNCRONIZING
        ' with PROCEDURESTATUS PROJECTS, and NextTx ON goes back to the power-on chain.
        r = Parse(p, "ON", "HISTRY", "HISDAT*999999*END*")
        Assert.True(r.Ok)
        Assert.Equal("PWR ON SYNCRONIZING", StatusOf(r))
        Assert.Equal("PROJECTS", p.ProtocolData.GetParameter("PROCEDURESTATUS", False))
        Assert.Equal("ON", r.NextTx)

        ' A window the device does not hold ends at once.
        r = Parse(p, "HISTRY&1&0", "HISTRY", "HISDIS00010000A0")
        Assert.Equal("OK", StatusOf(r))
        Assert.Equal("", r.MoreStatus)

        ' A frame with no known tag fails the parse.
        r = Parse(p, "ON", "HISTRY", "RUBBISH")
        Assert.False(r.Ok)
    End Sub

    <Fact>
    Public Sub FirmwareUpgradeSendsTheFileInBlocks()
        ' Each run gets its own folder, so runs do not share package files, and Finally deletes
        ' it.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h010upg" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            ' 10000 bytes in a pattern that varies by position, so the reassembled blocks can be
            ' compared byte for byte with the file.
            Dim pkg(9999) As Byte
            For i As Integer = 0 To pkg.Length - 1
                pkg(i) = CByte(i Mod 251)
            Next
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "checkstabupgrade.tar.gz"), pkg)

            Dim p As New daDAQLife
            Dim data As daStdDataCommInterface = p.ProtocolData
            data.SetParameter("APPPATH", dir, False)
            Dim tx As String = ""
            Dim more As String = ""
            Dim rxStatus As String = ""

            Assert.Equal("UPGRSW", p.GetTxMsg("UPGRSW", data, tx, more))
            Dim r = Parse(p, "UPGRSW", "UPGRSW", "UPGRSW*WAITING*")
            Assert.Equal("SENDING DEVICE UPGRADE", StatusOf(r))
            Assert.Equal("TRANSFER", r.NextTx)
            Assert.Equal("SENDING UPGRADE", data.GetParameter("PROCEDURESTATUS", False))

            Dim sent As New List(Of Byte)
            ' The tag "binary" means this step is not a text frame, and the bytes must be fetched
            ' with GetTxBinary.
            Assert.Equal("binary", p.GetTxMsg("TRANSFER", data, tx, more))
            ' A block is 7500 bytes of the file plus one final flag byte. The flag is 0 here
            ' because more data follows, and rxStatus points replies to UPGRSW.
            Dim block = p.GetTxBinary(tx, data, rxStatus)
            Assert.Equal("UPGRSW", rxStatus)
            Assert.Equal(7501, block.Length)
            Assert.Equal(0, block(7500))
            sent.AddRange(block.Take(7500))
            ' Once the device confirms 7500 bytes, NextTx asks for another block.
            r = Parse(p, "TRANSFER", "UPGRSW", "TRANSFER*OK*7500*")
            Assert.Equal("TRANSFER", r.NextTx)

            ' The second block holds the remaining 2500 bytes and flag 1, which marks the last
            ' block. The two blocks without their flags must rebuild the file exactly.
            block = p.GetTxBinary("TRANSFER", data, rxStatus)
            Assert.Equal(1, block(block.Length - 1))
            sent.AddRange(block.Take(block.Length - 1))
            Assert.Equal(pkg, sent.ToArray())
            ' After the device confirms all 10000 bytes, the link waits on UPGRSW with nothing to
            ' send until the device reports the end.
            r = Parse(p, "TRANSFER", "UPGRSW", "TRANSFER*OK*10000*")
            Assert.Equal("UPGRSW", r.MoreStatus)
            Assert.Equal("", r.NextTx)

            r = Parse(p, "TRANSFER", "UPGRSW", "TRANSFER*END*")
            Assert.Equal("UPGRADING", StatusOf(r))
            Assert.Equal("", data.GetParameter("PROCEDURESTATUS", False))
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    ' A version with a two-digit part picks its package and block size by its version, not by its text.
    <Theory>
    <InlineData("2.10.0", 1, 7501)>
    <InlineData("10.0.0", 4, 10001)>
    Public Sub UpgradePackageAndBlockSizeFollowTheVersion(ByVal pVersion As String, ByVal pPackage As Byte, ByVal pBlockLength As Integer)
        ' Each package is filled with its own byte, 1 or 4, so the first byte of the block shows
        ' which file was read. The block length shows the block size: 7500 or 10000 plus the flag
        ' byte.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "h010upg" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "checkstabupgrade.tar.gz"), Enumerable.Repeat(CByte(1), 10000).ToArray())
            IO.File.WriteAllBytes(IO.Path.Combine(dir, "checkstabupgrade4.tar.gz"), Enumerable.Repeat(CByte(4), 10000).ToArray())
            Dim p As New daDAQLife
            Dim data As daStdDataCommInterface = p.ProtocolData
            data.SetParameter("APPPATH", dir, False)
            data.SetParameter("ISERIESVER", pVersion, False)
            Dim tx As String = ""
            Dim rxStatus As String = ""

            Assert.Equal("UPGRSW", p.GetTxMsg("UPGRSW", data, tx, ""))
            Parse(p, "UPGRSW", "UPGRSW", "UPGRSW*WAITING*")
            p.GetTxMsg("TRANSFER", data, tx, "")
            Dim block = p.GetTxBinary(tx, data, rxStatus)
            Assert.Equal(pBlockLength, block.Length)
            Assert.Equal(pPackage, block(0))
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub AnalysisReadGathersItsDataLines()
        Dim p As New daDAQLife
        ' READAN: one data line follows, MCO, factor 10.0, start 100.0, end 90.0, precipitation 10.0.
        Dim head As String = "READAN" & "01" & "00" & "00" & "00000000" & "0064" & "00" & "03E8" & "0384" & "0064" & "0000" & "0005" & "A0"
        ' The first hex field after the tag is 01, which announces one data line. "03E8" and
        ' "0384" become the start 100.0 and the end 90.0. MoreStatus READAN keeps the link reading
        ' until the data line arrives.
        Dim r = Parse(p, "ANALYSIS", "READAN", head)
        Assert.Equal("READING DATA", StatusOf(r))
        Assert.Equal("READAN", r.MoreStatus)
        Assert.Equal("MCO", p.ProtocolData.GetParameter("ANALYSISTYPE", False))
        Assert.Equal(90D, p.ProtocolData.GetParameter("ANALYSISENDMEASURE", False))

        Dim line As String = "READAD" & "01" & "00" & "00" & "03E8" & "09C4" & "0000" & "00" & "0000" & "0000" & "0898" & "00000000" & "A0"
        r = Parse(p, "ANALYSIS", "READAN", line)
        Assert.Equal("OK", StatusOf(r))
        ' The samples are indexed from 1, so with a count of 1 the only sample is samples(1).
        Assert.Equal(1, p.ProtocolData.GetParameter("ANALYSISSAMPLECOUNT", False))
        Dim samples() As daDAQAnalysisSample = p.ProtocolData.GetParameter("ANALYSISSAMPLES", False)
        Assert.Equal(100D, samples(1).MCMeasure)
        Assert.Equal(22D, samples(1).SampleTemperature)
    End Sub

    ''' <summary>A peer that closes the link: the client connects again instead of reading nothing forever.</summary>
    <Fact>
    Public Sub ClientSocket_ReconnectsWhenThePeerCloses()
        ' Port 0 lets the system pick a free port, which is read back from LocalEndpoint for the
        ' client.
        Dim listener As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        listener.Start()
        Dim client As New TeltaVan.Controllers.daClientSocket
        Try
            client.SetParameter("HOST", "127.0.0.1", False)
            client.SetParameter("PORT", CType(listener.LocalEndpoint, System.Net.IPEndPoint).Port, False)
            client.Open()
            ' The first connection is accepted and closed at once, which is the peer closing the
            ' link.
            listener.AcceptTcpClient().Close()
            Dim second = listener.AcceptTcpClientAsync()
            ' The client must connect a second time within 6 seconds, or the test fails.
            Assert.True(second.Wait(6000))
            second.Result.Close()
        Finally
            client.Close()
            listener.Stop()
        End Try
    End Sub

End Class
