Imports System.Reflection
Imports Mono.Data.Sqlite
Imports Xunit

''' <summary>
''' The device panel's analysis job: on the panel of a device added by IP (the instrument on this
''' machine), an MCO analysis started from the start pop-up runs to its end and is saved.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfPanelAnalysisTests

    Private Const pr_flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    Friend Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Dim lProperty As PropertyInfo = pObject.GetType().GetProperty(pName, pr_flags)
        If lProperty IsNot Nothing Then Return lProperty.GetValue(pObject, Nothing)
        Return pObject.GetType().GetField(pName, pr_flags).GetValue(pObject)
    End Function

    Friend Shared Sub prs_invoke(ByVal pObject As Object, ByVal pName As String)
        pObject.GetType().GetMethod(pName, pr_flags).Invoke(pObject, New Object() {Nothing, EventArgs.Empty})
    End Sub

    Friend Shared Function prf_wait(ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean)) As Boolean
        Dim lEnd As Date = Now.AddSeconds(pSeconds)
        While Now < lEnd AndAlso Not pDone()
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
        Return pDone()
    End Function

    Private Shared Function prf_analyses(ByVal pDB As String) As String
        Using lConn As New SqliteConnection("Data Source=" & pDB)
            lConn.Open()
            Using lCmd As New SqliteCommand("SELECT group_concat(ana_tipo || ' ' || ana_descrizione) FROM analisi", lConn)
                Return Convert.ToString(lCmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Private Shared Function prf_count(ByVal pDB As String) As Long
        Using lConn As New SqliteConnection("Data Source=" & pDB)
            lConn.Open()
            Using lCmd As New SqliteCommand("SELECT count(*) FROM analisi_campione", lConn)
                Return Convert.ToInt64(lCmd.ExecuteScalar())
            End Using
        End Using
    End Function

    Friend Shared Function prf_device(ByVal pPanel As Global.ValdaVo.RfPanel) As TeltaVan.Devices.Controllers.daDAQDevice
        Return CType(prf_get(pPanel, "pr_daqDevice"), TeltaVan.Devices.Controllers.daDAQDevice)
    End Function

    Friend Shared Function prf_startInstrument(ByVal pModel As String, ByRef poutIp As String, Optional ByVal pJobSeconds As Double = 4) As Global.Instrument.daInstrumentServer
        ' A loopback address of its own, so that other runs of the instrument on port 4883 don't meet it.
        poutIp = "127.0.1." & New Random().Next(2, 250)
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument(pModel, "1A2B", "00A0B1C2D3E4", pJobSeconds), Net.IPAddress.Parse(poutIp), 4883, 0, "")
        lInstrument.Start()
        Return lInstrument
    End Function

    ''' <summary>
    ''' The panel of a device added by IP, once an analysis can start on it; the question asked on
    ''' connecting (start an analysis?) is answered No.
    ''' </summary>
    Friend Shared Function prf_openPanel(ByVal pMain As Global.ValdaVo.mdiCheckstab, ByVal pIp As String) As Global.ValdaVo.RfPanel
        Dim lPanel As Global.ValdaVo.RfPanel = Nothing
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        pMain.Show()
        Assert.True(pMain.AddDevice(pIp, "LAB2", "", -1D, -1D))
        Assert.True(prf_wait(40, Function()
                                     lPanel = pMain.MdiChildren.OfType(Of Global.ValdaVo.RfPanel)().FirstOrDefault()
                                     If lPanel Is Nothing Then Return False
                                     Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = prf_device(lPanel)
                                     Return lDevice IsNot Nothing AndAlso lDevice.IsOpened() AndAlso lDevice.GetProtocol().IsTxCmdEnabled("START&MCO", lDevice.GetParameter("DEVICECOMMANDFLAGS", False))
                                 End Function), "no analysis can start")
        Dim lAsk As Object = prf_get(lPanel, "daqAlertMessage")
        If prf_wait(10, Function() CType(lAsk, Control).Visible AndAlso lAsk.Action = "REQUESTANALYSIS") Then prs_invoke(lAsk, "pbCancel_Click")
        Return lPanel
    End Function

    ''' <summary>
    ''' The start button's pop-up, filled in and started: the analysis type, project CELLAR 9,
    ''' sample type DEFAULT, sample WINE 9.
    ''' </summary>
    Friend Shared Sub prs_startAnalysis(ByVal pPanel As Global.ValdaVo.RfPanel, ByVal pType As String)
        Dim lPopUp As Object = prf_get(pPanel, "daqPopUpStartAnalysis")
        prs_invoke(pPanel, "rbStartStopClean_Click")
        Assert.True(prf_wait(5, Function() CType(lPopUp, Control).Visible))
        prf_get(lPopUp, "rrb" & pType).IsChecked = True
        prf_get(lPopUp, "rcbProject").Text = "CELLAR 9"
        prf_get(lPopUp, "rcbSampleType").Text = "DEFAULT"
        prf_get(lPopUp, "rtbSample").Text = "WINE 9"
        prs_invoke(lPopUp, "pbAccept_Click")
    End Sub

    ''' <summary>
    ''' The operator answers each of the panel's messages named, as a person does, once it has
    ''' stood for a moment (the device is polled meanwhile), until pDone.
    ''' </summary>
    Friend Shared Function prf_answerUntil(ByVal pPanel As Global.ValdaVo.RfPanel, ByVal pMessages() As String, ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean)) As Boolean
        Dim lMessages As IEnumerable(Of Control) = pMessages.Select(Function(n) CType(prf_get(pPanel, n), Control)).ToList()
        Dim lShown As New Dictionary(Of Control, Date)
        Return prf_wait(pSeconds, Function()
                                      For Each lMessage As Control In lMessages
                                          If Not lMessage.Visible Then
                                              lShown.Remove(lMessage)
                                          ElseIf Not lShown.ContainsKey(lMessage) Then
                                              lShown(lMessage) = Now
                                          ElseIf Now > lShown(lMessage).AddSeconds(2) Then
                                              lShown.Remove(lMessage)
                                              prs_invoke(lMessage, "pbAccept_Click")
                                          End If
                                      Next
                                      Return pDone()
                                  End Function)
    End Function

    ' On a Life (1) the panel runs the analysis; an iLIFE (6) runs it itself after STARTANALYSIS
    ' and, at its end, asks for its history to be read, from which the analysis is saved. A SAT
    ' on a Life saturates, then the panel has it measured.
    <Theory>
    <InlineData("1", "MCO")>
    <InlineData("6", "MCO")>
    <InlineData("1", "SAT")>
    Public Sub AnalysisStartedFromThePanelIsSaved(ByVal pModel As String, ByVal pType As String)
        Dim lDB As String = TestDatabase.CreateDatabase()
        Dim lIp As String = ""
        Dim lInstrument As Global.Instrument.daInstrumentServer = prf_startInstrument(pModel, lIp)
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            Dim lPanel As Global.ValdaVo.RfPanel = prf_openPanel(lMain, lIp)
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = prf_device(lPanel)
            ' The operator uses the start button, whose pop-up's start raises OnStart on the panel.
            prs_startAnalysis(lPanel, pType)
            Assert.True(prf_answerUntil(lPanel, {"daqAlertMessage", "daqAlertContinueAnalysis", "daqAlertEndAnalysis"}, 40, Function() prf_analyses(lDB) <> ""), "the analysis was not saved")
            Assert.Equal(pType & " WINE 9", prf_analyses(lDB))
            ' The readings are written after the analysis' row.
            Assert.True(prf_wait(5, Function() prf_count(lDB) > 0), "the analysis was saved without readings")
            ' The device is still read after the analysis: the probe lifted is seen.
            lInstrument.Device.Probe = "PAUSE"
            Assert.True(prf_wait(10, Function() lDevice.GetParameter("PROBEPOSITION", False) = "PAUSE"), "the device is no longer read")
        Finally
            CloseDeviceLinks(lMain)
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

End Class
