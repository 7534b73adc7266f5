Imports DA.Devices.Controls
Imports Telerik.WinControls.UI
Imports Xunit

''' <summary>
''' Exercises the start-analysis pop-up ucDAQStartAnalysis with tables shaped like the device
''' panel's. Each test fills it through prf_popUp and may change the analysis, timing values or
''' names before clicking accept or sending a key through UiHelper. A start shows as the OnStart
''' handler running; a refusal shows as its absence plus text in rlMessage, read before the form is
''' disposed.
''' </summary>
Public Class StartAnalysisTests

    ''' <summary>
    ''' The start pop-up as the device panel fills it: one project, one sample type enabled for MCO
    ''' and MCL, MCO chosen.
    ''' </summary>
    Private Function prf_popUp(ByRef pForm As Form) As ucDAQStartAnalysis
        Dim vPopUp As New ucDAQStartAnalysis()
        pForm = Host(vPopUp)
        Dim vProjects As New DataTable()
        vProjects.Columns.Add("proId", GetType(Integer))
        vProjects.Columns.Add("Code", GetType(String))
        vProjects.Rows.Add(1, "P1")
        Dim vTypes As New DataTable()
        vTypes.Columns.Add("typId", GetType(Integer))
        vTypes.Columns.Add("Code", GetType(String))
        vTypes.Columns.Add("tip_riservato", GetType(Boolean))
        vTypes.Columns.Add("tip_sampletime", GetType(Integer))
        vTypes.Columns.Add("tip_samplememories", GetType(Integer))
        vTypes.Columns.Add("tip_samplemaxmcl", GetType(Integer))
        ' Sample type 5, WINE, is not reserved and holds 10, 120 and 3600 in its three timing
        ' columns.
        vTypes.Rows.Add(5, "WINE", False, 10, 120, 3600)
        Dim vLinks As New DataTable()
        vLinks.Columns.Add("typId", GetType(Integer))
        vLinks.Columns.Add("anaType", GetType(String))
        vLinks.Columns.Add("sampletime", GetType(Integer))
        vLinks.Columns.Add("samplememories", GetType(Integer))
        ' Links type 5 to MCO with time 10 and memories 120, and to MCL with both timing cells
        ' DBNull, matching the two analyses the summary lists.
        vLinks.Rows.Add(5, "MCO", 10, 120)
        vLinks.Rows.Add(5, "MCL", DBNull.Value, DBNull.Value)
        vPopUp.ProjectsDT = vProjects
        vPopUp.AnalysisTypeSampleTypeDT = vLinks
        vPopUp.SampleTypesDT = vTypes
        Ctl(Of RadRadioButton)(vPopUp, "rrbMCO").IsChecked = True
        Ctl(Of ComboBox)(vPopUp, "rcbProject").SelectedIndex = 0
        Ctl(Of ComboBox)(vPopUp, "rcbSampleType").SelectedIndex = 0
        Ctl(Of RadTextBox)(vPopUp, "rtbSample").Text = "S1"
        Return vPopUp
    End Function

    <Fact>
    Public Sub Start_RaisesOnStartWithTheChoices()
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQStartAnalysis = prf_popUp(vForm)
        Dim vStarted As String = Nothing
        AddHandler vPopUp.OnStart, Sub(pAnalysis, pProject, pSub, pType, pSample, pIPT, pTime, pMemories, pMCL, pNewType, pMCCTemp)
                                       ' pMCL is expected to be empty for an MCO start and
                                       ' pNewType False for WINE, a type already in the table. The
                                       ' time of 10 and memories of 120 match both the type and
                                       ' its MCO link.
                                       vStarted = String.Join("|", pAnalysis, pProject, pType, pSample, pTime, pMemories, pMCL, pNewType)
                                   End Sub
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        Assert.Equal("MCO|P1|WINE|S1|10|120||False", vStarted)
    End Sub

    ''' <summary>
    ''' Sample time 1-99 s and memories 1-240 (MCO), MCL maximum 60-14400 s: a value out of range
    ''' shows the range and starts nothing.
    ''' </summary>
    <Theory>
    <InlineData("MCO", "1", "240", "", True)>
    <InlineData("MCO", "100", "120", "", False)>
    <InlineData("MCO", "10", "241", "", False)>
    <InlineData("MCL", "", "", "14400", True)>
    <InlineData("MCL", "", "", "59", False)>
    Public Sub Start_ChecksTheTimingRanges(ByVal pAnalysis As String, ByVal pTime As String, ByVal pMemories As String, ByVal pMCL As String, ByVal pStarts As Boolean)
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQStartAnalysis = prf_popUp(vForm)
        Ctl(Of RadRadioButton)(vPopUp, "rrb" & pAnalysis).IsChecked = True
        Ctl(Of ComboBox)(vPopUp, "rcbSampleType").SelectedIndex = 0
        ' The timing properties are written after the radio and the sample-type choice, so they
        ' are the last values set before accept.
        vPopUp.MCOSampleTime = pTime
        vPopUp.MCOSampleMemories = pMemories
        vPopUp.MCLSampleMax = pMCL
        Dim vStarted As Boolean = False
        AddHandler vPopUp.OnStart, Sub(pA, pP, pS, pT, pSa, pI, pTi, pM, pMc, pN, pC) vStarted = True
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        Dim vMessage As String = Ctl(Of RadLabel)(vPopUp, "rlMessage").Text
        vForm.Dispose()
        Assert.Equal(pStarts, vStarted)
        ' Time 1 and memories 240 sit on the MCO limits and start, while 100 is one over 99 and
        ' 241 one over 240. MCL 14400 is the top limit and starts, while 59 is one under 60. An
        ' MCL refusal must quote the whole range; an MCO refusal only needs text ending in sec).
        If Not pStarts Then Assert.Contains(If(pAnalysis = "MCL", "(60 - 14400 sec)", "sec)"), vMessage)
    End Sub

    <Fact>
    Public Sub SampleName_RefusesForbiddenCharacters()
        Dim vForm As Form = Nothing
        Dim vPopUp As ucDAQStartAnalysis = prf_popUp(vForm)
        vPopUp.FilterNames = True
        Dim vSample As RadTextBox = Ctl(Of RadTextBox)(vPopUp, "rtbSample")
        ' Setting Text directly is filtered too: S1 a/b is expected to come back as S1, while S1-2
        ' below is kept whole.
        vSample.Text = "S1 a/b"
        Dim vAfterSlash As String = vSample.Text
        vSample.Text = "S1-2"
        ' The project combo is checked through the key itself: after OnKeyPress, the KeyChar must
        ' no longer be *.
        Dim vTyped As Char = KeyPress(Ctl(Of ComboBox)(vPopUp, "rcbProject"), "*"c).KeyChar
        vForm.Dispose()
        Assert.Equal("S1", vAfterSlash)
        Assert.Equal("S1-2", vSample.Text)
        Assert.NotEqual("*"c, vTyped)
    End Sub

End Class
