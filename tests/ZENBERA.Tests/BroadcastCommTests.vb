Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DA.Devices.Controllers
Imports DA.Devices.Interfaces
Imports Xunit

Public Class BroadcastCommTests

    ''' <summary>
    ''' Binds a UDP socket on loopback port 0 so the system picks an unused port, and returns that
    ''' port after the socket is disposed; another process could take it before BroadcastComm opens
    ''' it.
    ''' </summary>
    Private Shared Function prf_freePort() As Integer
        Using lProbe As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Return CType(lProbe.Client.LocalEndPoint, IPEndPoint).Port
        End Using
    End Function

    <Fact>
    Public Sub TracesAboveTheSetLevelAreNotRaised()
        ' The variable is process-wide, so it stays set for later tests too.
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.1")
        Dim lComm As New BroadcastComm
        Dim lTraces As New List(Of ICommTrace)
        ' The list is locked because the handler may be called from the receive thread as well as
        ' from the test thread.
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
        ' Polls every 10 ms for up to 5000 ms; after that the test goes on and Close runs anyway.
        Do Until lComm.isActivated() OrElse lWait.ElapsedMilliseconds > 5000
            Thread.Sleep(10)
        Loop
        lComm.Close()

        ' Close traces at the view level, Write at the debug level.
        Assert.Contains(ICommTrace.TRC_VIEW_LEVEL_4, lTraces)
        Assert.DoesNotContain(ICommTrace.TRC_DEBUG_LEVEL_7, lTraces)
    End Sub

    <Fact>
    Public Sub CloseRightAfterOpenStopsTheReceiveThread()
        Environment.SetEnvironmentVariable("BROADCAST_ADDRESS", "127.0.0.1")
        Dim lComm As New BroadcastComm
        ' Holds the new receive thread at its start until Close has run.
        AddHandler lComm.onCommTrace, Sub(pTrace, pSource, pMsg)
                                          ' Only the receive thread's "started" trace is delayed;
                                          ' all other traces pass through at once.
                                          If pSource = "ReceiveHandler" AndAlso pMsg = "started" Then Thread.Sleep(300)
                                      End Sub
        lComm.trace = ICommTrace.TRC_EVENT_LEVEL_3
        lComm.setParameter(ICommParameter.PAR_PORT, prf_freePort(), False)

        lComm.Open()
        lComm.Close()

        ' Checked with no wait, so Close must leave the comm deactivated even while the thread is
        ' still starting.
        Assert.False(lComm.isActivated())
    End Sub
End Class
