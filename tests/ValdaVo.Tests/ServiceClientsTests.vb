Imports System.Reflection
Imports Xunit

''' <summary>
''' The program's WCF clients where their hosts cannot be had here: the shared-thermometer host
''' stays closed without its licence, and the monitor host does not open under Mono (Message
''' security with Windows credentials is not implemented there). The program's callers take the
''' failed session as the code means them to.
''' </summary>
<Collection("ValdaVo database")>
Public Class ServiceClientsTests

    Private Const CO_FLAGS As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' Runs a client call on a thread of its own: under Mono the WCF client leaves an ambient
    ''' System.Transactions transaction on its thread, which every later SQLite connection opened
    ''' there joins and never commits (the database stays locked for the tests that follow).
    ''' </summary>
    Private Shared Sub prs_onOwnThread(ByVal pAction As Threading.ThreadStart)
        Dim lThread As New Threading.Thread(pAction)
        lThread.Start()
        lThread.Join()
    End Sub

    <Fact>
    Public Sub PrimaryThermometerSampleIsUnreadableWithoutItsHost()
        TestDatabase.CreateDatabase()
        Dim lPanel As New Global.ValdaVo.RfPanel
        Try
            Dim lPoint As Object = Nothing
            prs_onOwnThread(Sub() lPoint = GetType(Global.ValdaVo.RfPanel).GetMethod("prf_getPrimaryTemperature", CO_FLAGS).Invoke(lPanel, New Object() {""}))
            Assert.True(lPoint.UnreadableSample)
            Assert.False(lPoint.ValidSample)
        Finally
            lPanel.Dispose()
        End Try
    End Sub

    ''' <summary>A refused monitor session is tried again only after the full 10 minutes.</summary>
    <Fact>
    Public Sub RefusedMonitorSessionWaitsFullInterval()
        TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            Dim lType As Type = GetType(Global.ValdaVo.mdiCheckstab)
            Dim lData As Object = Activator.CreateInstance(Type.GetType("DA.Services.Interfaces.daMonitorData, DAServicesInterfaces.Monitor", True))
            lData.DeviceIP = "127.0.0.9"
            lData.DeviceSerial = "1A2F"
            CType(lType.GetField("pr_runningDevices", CO_FLAGS).GetValue(lMain), Hashtable).Add("127.0.0.9", lData)
            lType.GetField("pr_lastSendMonitordata", CO_FLAGS).SetValue(lMain, Now.AddMinutes(-30))
            Dim lStart As Date = Now
            ' On a thread of its own, as the main window starts it.
            prs_onOwnThread(Sub() lType.GetMethod("prs_sendMonitorDataThread", CO_FLAGS).Invoke(lMain, Nothing))
            Assert.True(CDate(lType.GetField("pr_lastSendMonitordata", CO_FLAGS).GetValue(lMain)) >= lStart)
        Finally
            lMain.Dispose()
        End Try
    End Sub

End Class
