Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports DA.Devices.Controllers
Imports DA.Devices.Interfaces
Imports Xunit

Public Class BroadcastCommTests

    Private Shared Function prf_freePort() As Integer
        Using lProbe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(lProbe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    <Fact>
    Public Sub IpSearchIsSentAndTheDeviceReplyIsReceived()
        ' Sends go to this machine instead of the limited broadcast address.
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.1")
        Dim lPort As Integer = prf_freePort()

        Dim lComm As New BroadcastComm
        Dim lReceived As New List(Of BroadcastMsg)
        Dim lBoth As New ManualResetEvent(False)
        ' One Read per onComm, as the program's handlers do.
        AddHandler lComm.onComm, Sub()
                                     Dim lMsg As BroadcastMsg = CType(lComm.Read(), BroadcastMsg)
                                     SyncLock lReceived
                                         If lMsg IsNot Nothing Then lReceived.Add(lMsg)
                                         If lReceived.Count = 2 Then lBoth.Set()
                                     End SyncLock
                                 End Sub
        Assert.True(lComm.setParameter(ICommParameter.PAR_PORT, lPort, False))
        lComm.Open()
        Try
            Assert.True(lComm.isOpened())
            Assert.True(lComm.Write("CHECKSTAB-IPSEARCH-001122334455", False))
            ' The device answers on the search port.
            Using lDevice As New UdpClient
                Dim lReply() As Byte = Encoding.ASCII.GetBytes("CHECKSTAB-MAC:001122334455")
                lDevice.Send(lReply, lReply.Length, New IPEndPoint(IPAddress.Loopback, lPort))
            End Using

            Assert.True(lBoth.WaitOne(5000), "two messages expected, got " & lReceived.Count)
            Dim lTexts As List(Of String) = lReceived.Select(Function(m) m.MsgReceived).ToList()
            Assert.Contains("CHECKSTAB-IPSEARCH-001122334455", lTexts)
            Assert.Contains("CHECKSTAB-MAC:001122334455", lTexts)
            Assert.All(lReceived, Sub(m) Assert.Equal("127.0.0.1", m.RemoteIP))
        Finally
            lComm.Close()
        End Try
        Assert.False(lComm.isOpened())
    End Sub

    <Fact>
    Public Sub TracesAboveTheSetLevelAreNotRaised()
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.1")
        Dim lComm As New BroadcastComm
        Dim lTraces As New List(Of ICommTrace)
        AddHandler lComm.onCommTrace, Sub(pTrace, pSource, pMsg)
                                          SyncLock lTraces
                                              lTraces.Add(CType(pTrace, ICommTrace))
                                          End SyncLock
                                      End Sub
        lComm.trace = ICommTrace.TRC_VIEW_LEVEL_4
        lComm.setParameter(ICommParameter.PAR_PORT, prf_freePort(), False)

        lComm.Open()
        lComm.Write("CHECKSTAB-SEARCH", False)
        ' The receive thread must be running before Close stops it.
        Dim lWait As Stopwatch = Stopwatch.StartNew()
        Do Until lComm.isActivated() OrElse lWait.ElapsedMilliseconds > 5000
            Thread.Sleep(10)
        Loop
        lComm.Close()

        ' Close traces at the view level, Write at the debug level.
        Assert.Contains(ICommTrace.TRC_VIEW_LEVEL_4, lTraces)
        Assert.DoesNotContain(ICommTrace.TRC_DEBUG_LEVEL_7, lTraces)
    End Sub
End Class
