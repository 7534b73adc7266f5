' Stand-in for the laboratory instrument (not the maker's firmware): the console program.
'   mono Instrument.exe [address[:port]] [--serial PATH] [--udp-port N] [--model DIGIT]
'                       [--serial-number XXXX] [--mac HEX12] [--job-seconds N]
' address:port defaults to 127.0.0.1:4883; the LAN search listens on the same address, UDP
' port 51024 (0 turns it off). --serial opens the instrument's end of a socat pty pair.
' Typed on its console, "probe pause", "probe measure" or "probe clean" moves the probe.

Module Program

    Sub Main(ByVal pArgs() As String)
        Dim vAddress As IPAddress = IPAddress.Loopback
        Dim vPort As Integer = 4883
        Dim vUdpPort As Integer = 51024
        Dim vSerial As String = ""
        Dim vModel As String = "6"
        Dim vSerialNumber As String = "1A2B"
        Dim vMac As String = "00A0B1C2D3E4"
        Dim vJobSeconds As Double = 30

        Dim i As Integer = 0
        While i < pArgs.Length
            Dim vArg As String = pArgs(i)
            Dim vValue As String = IIf(i + 1 < pArgs.Length, pArgs(Math.Min(i + 1, pArgs.Length - 1)), "")
            Select Case vArg
                Case "--serial" : vSerial = vValue : i += 1
                Case "--udp-port" : vUdpPort = CInt(vValue) : i += 1
                Case "--model" : vModel = vValue : i += 1
                Case "--serial-number" : vSerialNumber = vValue.PadLeft(4, "0"c).Substring(0, 4) : i += 1
                Case "--mac" : vMac = vValue : i += 1
                Case "--job-seconds" : vJobSeconds = CDbl(vValue) : i += 1
                Case Else
                    Dim vParts() As String = vArg.Split(":"c)
                    vAddress = IPAddress.Parse(vParts(0))
                    If vParts.Length > 1 Then vPort = CInt(vParts(1))
            End Select
            i += 1
        End While

        Dim vServer As New daInstrumentServer(New daInstrument(vModel, vSerialNumber, vMac, vJobSeconds), vAddress, vPort, vUdpPort, vSerial)
        vServer.Start()
        Console.WriteLine("instrument: ready (model {0}, serial {1})", vModel, vSerialNumber)
        ' The operator's hand on the console: "probe pause", "probe measure" or "probe clean".
        Dim vLine As String = Console.ReadLine()
        While vLine IsNot Nothing
            Dim vWords() As String = vLine.Trim().ToUpperInvariant().Split(" "c)
            If vWords.Length = 2 AndAlso vWords(0) = "PROBE" AndAlso (vWords(1) = "PAUSE" OrElse vWords(1) = "MEASURE" OrElse vWords(1) = "CLEAN") Then
                vServer.Device.Probe = vWords(1)
            End If
            vLine = Console.ReadLine()
        End While
        Thread.Sleep(Timeout.Infinite)
    End Sub

End Module
