Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DA.Devices.Controllers
Imports DA.Devices.Interfaces
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports Xunit

' The program's own device code (010's daDAQDevice, 011's BroadcastComm) against the instrument
' stand-in started in-process on this machine.
Public Class InstrumentTests

    Private Shared Function prf_freeTcpPort() As Integer
        Dim vProbe As New TcpListener(IPAddress.Loopback, 0)
        vProbe.Start()
        Dim vPort As Integer = CType(vProbe.LocalEndpoint, IPEndPoint).Port
        vProbe.Stop()
        Return vPort
    End Function

    Private Shared Function prf_freeUdpPort() As Integer
        Using vProbe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(vProbe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    Private Shared Function prf_waitFor(ByVal pCondition As Func(Of Boolean), ByVal pSeconds As Integer) As Boolean
        Dim vWatch As Stopwatch = Stopwatch.StartNew()
        While vWatch.Elapsed.TotalSeconds < pSeconds
            If pCondition() Then Return True
            Thread.Sleep(100)
        End While
        Return pCondition()
    End Function

    <Fact>
    Public Sub DeviceOpenedOverLanReachesAParsedStatus()
        Dim vPort As Integer = prf_freeTcpPort()
        Dim vServer As New daInstrumentServer(New daInstrument("1", "1A2B", "00A0B1C2D3E4", 5), IPAddress.Loopback, vPort, 0, "")
        vServer.Start()
        Dim vDevice As New daDAQDevice
        Try
            vDevice.SetParameter("DEVICETYPE", "daDAQLife", False)
            vDevice.SetParameter("DEVICECONNECTION", "LAN", False)
            vDevice.SetParameter("HOST", "127.0.0.1", False)
            vDevice.SetParameter("PORT", CStr(vPort), False)
            vDevice.SetParameter("PROTOCOL", ProtocolType.Tcp, False)
            vDevice.Open()

            ' The power-on chain ends with the device opened and its status parsed.
            Assert.True(prf_waitFor(Function() vDevice.IsOpened(), 60), "the device did not open")
            Assert.True(vServer.Device.IsOn)
            Assert.Equal("1A2B", vDevice.GetParameter("SERIAL", False))
            Assert.True(prf_waitFor(Function() CStr(vDevice.GetParameter("DEVICESTATUS", False)) = "RUNNING", 20))
            Assert.Equal(25D, vDevice.GetParameter("WORKINGTEMPERATURE", False))
        Finally
            vDevice.Close()
            vServer.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LanSearchFindsTheInstrument()
        ' The instrument has its own loopback address, as a device on the LAN has its own.
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.2")
        Dim vUdpPort As Integer = prf_freeUdpPort()
        Dim vServer As New daInstrumentServer(New daInstrument("6", "1A2B", "00A0B1C2D3E4", 5), IPAddress.Parse("127.0.0.2"), 0, vUdpPort, "")
        vServer.Start()
        Dim vComm As New BroadcastComm
        Dim vReplies As New List(Of BroadcastMsg)
        AddHandler vComm.onComm, Sub()
                                     Dim vMsg As BroadcastMsg = CType(vComm.Read(), BroadcastMsg)
                                     SyncLock vReplies
                                         If vMsg IsNot Nothing Then vReplies.Add(vMsg)
                                     End SyncLock
                                 End Sub
        vComm.setParameter(ICommParameter.PAR_PORT, vUdpPort, False)
        vComm.Open()
        Try
            vComm.Write("CHECKSTAB-IPSEARCH-00A0B1C2D3E4", False)
            vComm.Write("CHECKSTAB-SEARCH", False)
            Dim vFound As Func(Of String, BroadcastMsg) = Function(p) vReplies.ToArray().FirstOrDefault(Function(m) m.MsgReceived.StartsWith(p))
            Assert.True(prf_waitFor(Function() vFound("CHECKSTAB-MAC:") IsNot Nothing AndAlso vFound("CHECKSTAB-INFO:") IsNot Nothing, 10))
            Assert.Equal("CHECKSTAB-MAC:00A0B1C2D3E4", vFound("CHECKSTAB-MAC:").MsgReceived)
            Assert.Equal("127.0.0.2", vFound("CHECKSTAB-MAC:").RemoteIP)
            Assert.StartsWith("CHECKSTAB-INFO:00A0B1C2D3E4 > iLIFE", vFound("CHECKSTAB-INFO:").MsgReceived)
        Finally
            vComm.Close()
            vServer.Stop()
        End Try
    End Sub

End Class
