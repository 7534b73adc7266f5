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

    Private Shared Function prf_get(ByVal pObject As Object, ByVal pName As String) As Object
        Dim lProperty As PropertyInfo = pObject.GetType().GetProperty(pName, pr_flags)
        If lProperty IsNot Nothing Then Return lProperty.GetValue(pObject, Nothing)
        Return pObject.GetType().GetField(pName, pr_flags).GetValue(pObject)
    End Function

    Private Shared Sub prs_invoke(ByVal pObject As Object, ByVal pName As String)
        pObject.GetType().GetMethod(pName, pr_flags).Invoke(pObject, New Object() {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function prf_wait(ByVal pSeconds As Integer, ByVal pDone As Func(Of Boolean)) As Boolean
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

    <Fact>
    Public Sub AnalysisStartedFromThePanelIsSaved()
        Dim lDB As String = TestDatabase.CreateDatabase()
        IO.File.WriteAllText(IO.Path.Combine(IO.Path.GetDirectoryName(Application.CommonAppDataPath), "noshowinfo.txt"), "")
        Dim lInstrument As New Global.Instrument.daInstrumentServer(New Global.Instrument.daInstrument("6", "1A2B", "00A0B1C2D3E4", 4), Net.IPAddress.Parse("127.0.0.7"), 4883, 0, "")
        lInstrument.Start()
        Dim lMain As New Global.ValdaVo.mdiCheckstab
        Try
            lMain.Show()
            Assert.True(lMain.AddDevice("127.0.0.7", "LAB2", "", -1D, -1D))
            Dim lPanel As Global.ValdaVo.RfPanel = Nothing
            Dim lDevice As TeltaVan.Devices.Controllers.daDAQDevice = Nothing
            Assert.True(prf_wait(40, Function()
                                         lPanel = lMain.MdiChildren.OfType(Of Global.ValdaVo.RfPanel)().FirstOrDefault()
                                         If lPanel Is Nothing Then Return False
                                         lDevice = CType(prf_get(lPanel, "pr_daqDevice"), TeltaVan.Devices.Controllers.daDAQDevice)
                                         Return lDevice IsNot Nothing AndAlso lDevice.IsOpened() AndAlso lDevice.GetProtocol().IsTxCmdEnabled("START&MCO", lDevice.GetParameter("DEVICECOMMANDFLAGS", False))
                                     End Function), "no analysis can start")

            ' The panel's start button opens the pop-up; its start raises OnStart on the panel.
            prs_invoke(lPanel, "rbStartStopClean_Click")
            Dim lPopUp As Object = prf_get(lPanel, "daqPopUpStartAnalysis")
            Assert.True(CType(lPopUp, Control).Visible)
            prf_get(lPopUp, "rrbMCO").IsChecked = True
            prf_get(lPopUp, "rcbProject").Text = "CELLAR 9"
            prf_get(lPopUp, "rcbSampleType").Text = "DEFAULT"
            prf_get(lPopUp, "rtbSample").Text = "WINE 9"
            prs_invoke(lPopUp, "pbAccept_Click")

            Assert.True(prf_wait(30, Function() prf_analyses(lDB) <> ""), "the analysis was not saved")
            Assert.Equal("MCO WINE 9", prf_analyses(lDB))
        Finally
            lInstrument.Stop()
            lMain.Dispose()
        End Try
    End Sub

End Class
