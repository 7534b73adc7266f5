Imports System.Reflection
Imports Xunit

''' <summary>
''' The device panel's handling of the instrument's answers to window and parameter commands, and
''' the language of its captions.
''' </summary>
<Collection("ValdaVo database")>
Public Class RfPanelTests

    <Fact>
    Public Sub WindowCommandErrorIsShownAsCommandStatus()
        Dim lPanel As New Global.ValdaVo.RfPanel
        Try
            lPanel.Show()
            Dim lStatus As New TeltaVan.Devices.Data.daDAQCommStatus
            lStatus.SetParameter("DAQCOMMEVENT", "CLOSE WINDOW", False)
            lStatus.SetParameter("DAQCOMMDATA1", "0005", False)
            lStatus.SetParameter("DAQCOMMDATA2", "0001", False)
            lStatus.SetParameter("DAQCOMMSTATUS", "RUNNING", False)
            GetType(Global.ValdaVo.RfPanel).GetMethod("prs_runDeviceComm", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(lPanel, New Object() {lStatus})
            Dim lLabel As Object = GetType(Global.ValdaVo.RfPanel).GetProperty("rlCommandStatus", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(lPanel, Nothing)
            Assert.Equal("CLOSE WINDOW ERROR 0001", lLabel.Text)
        Finally
            lPanel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The panel's captions follow the language chosen at start: a panel created under the Italian UI
    ''' culture shows its Parameters page button in Italian.
    ''' </summary>
    <Fact>
    Public Sub PanelCaptionsFollowTheCulture()
        Dim lCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("it")
        Try
            Using lPanel As New Global.ValdaVo.RfPanel
                Assert.Equal("Parametri", RfPanelAnalysisTests.prf_get(lPanel, "rbParametersPanel").Text)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentUICulture = lCulture
        End Try
    End Sub

End Class
