' Stand-in for the reference thermometer (not the maker's device), written from ValdaVo's
' daTemp70ServiceWcf: it answers on its end of a socat pseudo-terminal pair.
'   mono Thermometer.exe PTY-PATH [--type 1|2] [--temperature 20.00]
' Type 1 answers "&A#" with text frames: "<P...>" (the probe, which the program takes as its
' type) and a reading "<T" + 4 hex digits + ">" holding hundredths + 10000.
' Type 2 answers "&A#" with "T70" and the binary request 26 04 01 D4 with a 23-byte frame, the
' temperature in hundredths at bytes 18-21, little-endian.
' The temperature wanders by a few hundredths around the value given.

Module Program

    Private pr_base As Decimal = 20D
    Private pr_clock As Stopwatch = Stopwatch.StartNew()

    Sub Main(ByVal pArgs() As String)
        Dim vPath As String = ""
        Dim vType As String = "1"
        Dim i As Integer = 0
        While i < pArgs.Length
            Select Case pArgs(i)
                Case "--type" : vType = pArgs(i + 1) : i += 1
                Case "--temperature" : pr_base = Decimal.Parse(pArgs(i + 1), Globalization.CultureInfo.InvariantCulture) : i += 1
                Case Else : vPath = pArgs(i)
            End Select
            i += 1
        End While
        If vPath = "" Then
            Console.WriteLine("usage: Thermometer.exe PTY-PATH [--type 1|2] [--temperature 20.00]")
            Return
        End If

        ' Read and written as a file: Mono's SerialPort cannot open a pseudo-terminal here.
        Dim vIn As New FileStream(vPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        Dim vOut As New FileStream(vPath, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Console.WriteLine("thermometer: type {0} on {1}, {2} °C", vType, vPath, pr_base)

        Dim vPending As New List(Of Byte)
        Dim vBuffer(255) As Byte
        Do
            Dim vCount As Integer = vIn.Read(vBuffer, 0, vBuffer.Length)
            If vCount <= 0 Then
                Thread.Sleep(100)
                Continue Do
            End If
            vPending.AddRange(vBuffer.Take(vCount))
            Dim vReply() As Byte = prf_reply(vPending, vType)
            While vReply IsNot Nothing
                vOut.Write(vReply, 0, vReply.Length)
                vOut.Flush()
                vReply = prf_reply(vPending, vType)
            End While
        Loop
    End Sub

    Private Function prf_temperature() As Decimal
        Return pr_base + CDec(Math.Round(Math.Sin(pr_clock.Elapsed.TotalSeconds / 20.0) * 0.02, 2))
    End Function

    ''' <summary>
    ''' Takes one whole request off the front of pPending and returns its answer; Nothing when no
    ''' whole request waits. Bytes that start no request are dropped.
    ''' </summary>
    Private Function prf_reply(ByVal pPending As List(Of Byte), ByVal pType As String) As Byte()
        While pPending.Count > 0
            If pPending(0) = &H26 AndAlso pType = "2" AndAlso pPending.Count >= 2 AndAlso pPending(1) = &H4 Then
                If pPending.Count < 4 Then Return Nothing
                If pPending(1) = &H4 AndAlso pPending(2) = &H1 AndAlso pPending(3) = &HD4 Then
                    pPending.RemoveRange(0, 4)
                    Dim vFrame(22) As Byte
                    vFrame(0) = &H26
                    vFrame(1) = &H4
                    vFrame(2) = &H1
                    Dim vValue As Integer = CInt(prf_temperature() * 100D)
                    For k As Integer = 0 To 3
                        vFrame(18 + k) = CByte((vValue >> (8 * k)) And &HFF)
                    Next
                    Return vFrame
                End If
            ElseIf pPending(0) = AscW("&"c) Then
                If pPending.Count < 3 Then Return Nothing
                If pPending(1) = AscW("A"c) AndAlso pPending(2) = AscW("#"c) Then
                    pPending.RemoveRange(0, 3)
                    If pType = "2" Then Return Encoding.ASCII.GetBytes("T70" & vbCr)
                    Dim vHex As String = CInt(prf_temperature() * 100D + 10000D).ToString("X4")
                    Return Encoding.ASCII.GetBytes("<P" & vHex & "><T" & vHex & ">")
                End If
            End If
            pPending.RemoveAt(0)
        End While
        Return Nothing
    End Function

End Module
