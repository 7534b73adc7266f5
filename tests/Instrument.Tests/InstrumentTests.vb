Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports DA.Devices.Controllers
Imports DA.Devices.Interfaces
Imports Mono.Data.Sqlite
Imports TeltaVan.Devices.Controllers
Imports TeltaVan.Devices.Data
Imports Xunit

' The program's own device code (010's daDAQDevice, 011's BroadcastComm) against the instrument
' stand-in started in-process on this machine. The device gets its own copy of the daq.mdb that
' the build makes from the shipped schema.
Public Class InstrumentTests
    Implements IDisposable

    Private ReadOnly pr_folder As String
    Private ReadOnly pr_dbPath As String

    Public Sub New()
        pr_folder = Path.Combine(Path.GetTempPath(), "instrument-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pr_folder)
        daDAQDBSFunctions.TracePath = pr_folder
        pr_dbPath = Path.Combine(pr_folder, "daq.mdb")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "daq.mdb"), pr_dbPath)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(pr_folder, True)
        Catch ex As IOException
        End Try
    End Sub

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

    ''' <summary>
    ''' A LAN device as RfPanel sets it up: database first, then type and connection.
    ''' </summary>
    Private Function prf_openDevice(ByVal pPort As Integer) As daDAQDevice
        Dim vDevice As New daDAQDevice
        vDevice.TracePath = pr_folder
        vDevice.SetParameter("DBSERVER", pr_dbPath, False)
        vDevice.SetParameter("DEVICETYPE", "daDAQLife", False)
        vDevice.SetParameter("DEVICECONNECTION", "LAN", False)
        vDevice.SetParameter("HOST", "127.0.0.1", False)
        vDevice.SetParameter("PORT", CStr(pPort), False)
        vDevice.SetParameter("PROTOCOL", ProtocolType.Tcp, False)
        vDevice.Open()
        vDevice.SetParameter("SETDBPARS", "", False)
        vDevice.SetParameter("SWVERSION", "1.0.0.0", False)
        Return vDevice
    End Function

    <Fact>
    Public Sub DeviceOpenedOverLanReachesAParsedStatus()
        Dim vPort As Integer = prf_freeTcpPort()
        Dim vServer As New daInstrumentServer(New daInstrument("1", "1A2B", "00A0B1C2D3E4", 5), IPAddress.Loopback, vPort, 0, "")
        vServer.Start()
        Dim vDevice As daDAQDevice = prf_openDevice(vPort)
        Try
            ' The power-on chain ends with the device opened and its status parsed.
            Assert.True(prf_waitFor(Function() vDevice.IsOpened(), 30), "the device did not open")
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
    Public Sub McoAnalysisRunsToItsEndAndIsSaved()
        Dim vPort As Integer = prf_freeTcpPort()
        Dim vServer As New daInstrumentServer(New daInstrument("1", "1A2B", "00A0B1C2D3E4", 4), IPAddress.Loopback, vPort, 0, "")
        vServer.Start()
        Dim vDevice As daDAQDevice = prf_openDevice(vPort)
        Dim vStatuses As New List(Of String)
        AddHandler vDevice.OnComm, Sub()
                                       Dim vStatus As daDAQCommStatus = CType(vDevice.Read(), daDAQCommStatus)
                                       If vStatus IsNot Nothing Then
                                           SyncLock vStatuses
                                               vStatuses.Add(CStr(vStatus.GetParameter("DAQCOMMSTATUS", False)))
                                           End SyncLock
                                       End If
                                   End Sub
        Dim vEnabled As Func(Of String, Boolean) = Function(pCmd) vDevice.GetProtocol().IsTxCmdEnabled(pCmd, vDevice.GetParameter("DEVICECOMMANDFLAGS", False))
        Try
            ' Opened, and polled: the commands queued on opening have gone out.
            Assert.True(prf_waitFor(Function() vDevice.IsOpened() AndAlso vStatuses.LastIndexOf("RUNNING") > vStatuses.IndexOf("RUNNING") AndAlso vEnabled("START&MCO"), 30), "no analysis can start")

            ' As RfPanel starts it: the analysis data, then the start; the operator confirms the
            ' sample when the device asks.
            vDevice.SetParameter("ANALYSISID", 0, False)
            vDevice.SetParameter("ANALYSISPROJECT", "P1", False)
            vDevice.SetParameter("ANALYSISSUBPROJECT", "", False)
            vDevice.SetParameter("ANALYSISTYPE", "MCO", False)
            vDevice.SetParameter("SAMPLETYPE", "DEFAULT", False)
            vDevice.SetParameter("ANALYSISDESCRIPTION", "WINE 1", False)
            vDevice.SetParameter("ANALYSISNOTE", "", False)
            vDevice.Write("START&MCO")
            Assert.True(prf_waitFor(Function() vEnabled("ACCEPT"), 30), "the sample was not asked for")
            ' The operator answers after the device has been polled while asking.
            Dim vAsked As Integer = vStatuses.Count
            Assert.True(prf_waitFor(Function() vStatuses.Count > vAsked, 10))
            vDevice.Write("ACCEPT")

            Assert.True(prf_waitFor(Function() vStatuses.Contains("ANALYSIS SAVED") OrElse vStatuses.Contains("ANALYSIS NOT SAVED"), 30), "the analysis did not end")
            Assert.Contains("ANALYSIS SAVED", vStatuses)
        Finally
            vDevice.Close()
            vServer.Stop()
        End Try

        Using vConn As New SqliteConnection("Data Source=" & pr_dbPath)
            vConn.Open()
            Using vCmd As New SqliteCommand("SELECT ana_tipo, ana_descrizione FROM analisi", vConn)
                Using vRs As SqliteDataReader = vCmd.ExecuteReader()
                    Assert.True(vRs.Read(), "no analysis row")
                    Assert.Equal("MCO", vRs.GetString(0))
                    Assert.Equal("WINE 1", vRs.GetString(1))
                End Using
            End Using
        End Using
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
