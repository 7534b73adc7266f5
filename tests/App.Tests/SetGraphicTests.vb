Imports DA.Devices.Controls
Imports Telerik.WinControls.UI
Imports Xunit

''' <summary>
''' Drives the graph-settings pop-ups ucDAQSetGraphic and ucDAQSetGraphic2 as a user would. Each
''' test hosts one in a form and fills it through SetParameter. It then edits a box where needed,
''' clicks accept or cancel through UiHelper, and records what the OnConfigure or OnCancel handler
''' receives. A refused accept shows as the handler never running and rlMessage holding text.
''' </summary>
Public Class SetGraphicTests

    ''' <summary>
    ''' Builds the first pop-up with one fixed set of values, passing pNew through as the last
    ''' argument. The hosting form comes back through pForm so the caller can dispose it.
    ''' </summary>
    Private Function prf_popUp(ByRef pForm As Form, ByVal pNew As Boolean) As ucDAQSetGraphic
        Dim vPopUp As New ucDAQSetGraphic()
        pForm = Host(vPopUp)
        ' Of these values the accept test reads back mode MCO, time 10, memories 120, X range 0 to
        ' 1200, first reference 0 and fifth 2000, and expects each one unchanged.
        vPopUp.SetParameter("WINE", False, "MCO", "10", "120", "", "MCO", 0, 1200, _
                            0D, 0D, 0D, 0D, 2000D, 0D, 0D, 0D, 0D, 0D, "", "", "", "", _
                            Color.Red, Color.Green, Color.Blue, Color.Yellow, -50D, pNew)
        Return vPopUp
    End Function

    <Fact>
    Public Sub Accept_RaisesOnConfigureWithTheSettings()
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQSetGraphic = prf_popUp(vForm, True)
        Dim vConfigured As String = Nothing
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pXMin, pXMax, pY1, pY2, pY3, pY4, pY5, pP1, pP2, pP3, pP4, pP5, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew)
                                           ' Only nine of the 27 handler arguments are joined, so
                                           ' the expected string checks just those.
                                           vConfigured = String.Join("|", pType, pTime, pMemories, pMode, pXMin, pXMax, pY1, pY5, pNew)
                                       End Sub
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        Assert.Equal("MCO|10|120|MCO|0|1200|0|2000|True", vConfigured)
    End Sub

    <Fact>
    Public Sub Accept_RefusesAReferenceOutOfOrder()
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQSetGraphic = prf_popUp(vForm, False)
        ' The fixture's references are 0, 0, 0, 0 and 2000, so -10 in the fifth box puts it below
        ' every other one and breaks their order.
        Ctl(Of RadTextBox)(vPopUp, "rtbYRef5").Text = "-10"
        Dim vConfigured As Boolean = False
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pXMin, pXMax, pY1, pY2, pY3, pY4, pY5, pP1, pP2, pP3, pP4, pP5, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew) vConfigured = True
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        ' The message is read before the form is disposed, because disposing the form also
        ' disposes the pop-up it hosts.
        Dim vMessage As String = Ctl(Of RadLabel)(vPopUp, "rlMessage").Text
        vForm.Dispose()
        Assert.False(vConfigured)
        Assert.NotEqual("", vMessage)
    End Sub

    <Fact>
    Public Sub Cancel_RaisesOnCancelWithTheNewFlag()
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQSetGraphic = prf_popUp(vForm, True)
        ' The flag is nullable and starts at Nothing, so a cancel that raises no event fails the
        ' assert instead of matching a default False.
        Dim vCancelled As Boolean? = Nothing
        AddHandler vPopUp.OnCancel, Sub(pNew) vCancelled = pNew
        Click(Ctl(Of PictureBox)(vPopUp, "pbCancel"))
        vForm.Dispose()
        Assert.Equal(True, vCancelled)
    End Sub

    ''' <summary>
    ''' A number too big for an Integer is refused with a message like any other out-of-range value.
    ''' </summary>
    <Theory>
    <InlineData("rtbXMax")>
    <InlineData("rtbSampleTime")>
    Public Sub Accept_RefusesAHugeNumberWithAMessage(ByVal pBox As String)
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQSetGraphic = prf_popUp(vForm, False)
        Dim vConfigured As Boolean = False
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pXMin, pXMax, pY1, pY2, pY3, pY4, pY5, pP1, pP2, pP3, pP4, pP5, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew) vConfigured = True
        Try
            ' The value is larger than Integer.MaxValue, 2147483647, which is the case the summary
            ' describes.
            Ctl(Of RadTextBox)(vPopUp, pBox).Text = "99999999999"
            Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
            Assert.False(vConfigured)
            Assert.NotEqual("", Ctl(Of RadLabel)(vPopUp, "rlMessage").Text)
        Finally
            vForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A temperature above -20 is shown in its box and passed on by accept; -20 or lower stays blank
    ''' and goes out as -50.
    ''' </summary>
    <Theory>
    <InlineData(21, 21)>
    <InlineData(-20, -50)>
    Public Sub Accept_PassesOnTheTemperatureGiven(ByVal pTemperature As Integer, ByVal pExpected As Integer)
        Dim vPopUp As New ucDAQSetGraphic()
        Dim vForm As Form = Host(vPopUp)
        vPopUp.SetParameter("WINE", False, "MCO", "10", "120", "", "MCO", 0, 1200, _
                            0D, 0D, 0D, 0D, 2000D, 0D, 0D, 0D, 0D, 0D, "", "", "", "", _
                            Color.Red, Color.Green, Color.Blue, Color.Yellow, CDec(pTemperature), False)
        Dim vTemperature As Decimal? = Nothing
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pXMin, pXMax, pY1, pY2, pY3, pY4, pY5, pP1, pP2, pP3, pP4, pP5, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew) vTemperature = pTemp
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        Assert.Equal(CDec(pExpected), vTemperature)
    End Sub

    ''' <summary>
    ''' Builds the same fixture for the second pop-up, with the temperature as a parameter and the
    ''' new flag fixed at False.
    ''' </summary>
    Private Function prf_popUp2(ByRef pForm As Form, ByVal pTemperature As Decimal) As ucDAQSetGraphic2
        Dim vPopUp As New ucDAQSetGraphic2()
        pForm = Host(vPopUp)
        vPopUp.SetParameter("WINE", False, "MCO", "10", "120", "", "MCO", 0, 1200, _
                            0D, 0D, 0D, 0D, 2000D, 0D, 0D, 0D, 0D, 0D, "", "", "", "", _
                            Color.Red, Color.Green, Color.Blue, Color.Yellow, pTemperature, False)
        Return vPopUp
    End Function

    ''' <summary>
    ''' The panel's twin: a temperature above -20 is shown and passed on; -20 stays blank, so accept
    ''' is not refused for the working range and sends -50.
    ''' </summary>
    <Theory>
    <InlineData(21, 21)>
    <InlineData(-20, -50)>
    Public Sub Accept2_PassesOnTheTemperatureGiven(ByVal pTemperature As Integer, ByVal pExpected As Integer)
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQSetGraphic2 = prf_popUp2(vForm, CDec(pTemperature))
        Dim vTemperature As Decimal? = Nothing
        ' This pop-up's OnConfigure has 21 arguments, with no X range and no first or fifth
        ' reference or percentage, so only pTemp is taken.
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pY2, pY3, pY4, pP2, pP3, pP4, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew) vTemperature = pTemp
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        Assert.Equal(CDec(pExpected), vTemperature)
    End Sub

    <Fact>
    Public Sub Accept2_RefusesAHugeSampleTimeWithAMessage()
        Dim vForm As Form = Nothing
        ' Uses -50, the value that goes out when the temperature box is blank, so the sample time
        ' is the only value under test.
        Dim vPopUp As ucDAQSetGraphic2 = prf_popUp2(vForm, -50D)
        Dim vConfigured As Boolean = False
        AddHandler vPopUp.OnConfigure, Sub(pType, pTime, pMemories, pMCL, pMode, pY2, pY3, pY4, pP2, pP3, pP4, pT1, pT2, pT3, pT4, pC1, pC2, pC3, pC4, pTemp, pNew) vConfigured = True
        Try
            Ctl(Of RadTextBox)(vPopUp, "rtbSampleTime").Text = "99999999999"
            Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
            Assert.False(vConfigured)
            Assert.NotEqual("", Ctl(Of RadLabel)(vPopUp, "rlMessage").Text)
        Finally
            vForm.Dispose()
        End Try
    End Sub

End Class
