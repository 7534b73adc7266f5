Imports System.IO
Imports TeltaVan.DBDrivers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Interfaces
Imports Xunit

''' <summary>
''' Round trips through daDAQDBSFunctions, as the program calls it, on a copy of the daq.mdb that
''' the build makes from the shipped schema (ValdaVo/Database/daq.sql).
''' </summary>
Public Class DatabaseTests
  Implements IDisposable

  ''' <summary>
  ''' xUnit creates a new instance for each test, so every test works on a fresh copy of daq.mdb in
  ''' a folder named with a new GUID, and Dispose removes that folder.
  ''' </summary>
  Private ReadOnly pr_folder As String
  Private ReadOnly pr_db As daDAQDBSFunctions

  Public Sub New()
    pr_folder = Path.Combine(Path.GetTempPath(), "dbtests-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(pr_folder)
    ' TracePath is shared, so it is set before the object is created and points at this test's
    ' folder, which Dispose deletes.
    daDAQDBSFunctions.TracePath = pr_folder
    ' The shipped database is copied rather than opened in place, so saves, deletes and moves stay
    ' inside the test folder.
    File.Copy(prf_shipped("daq.mdb"), Path.Combine(pr_folder, "daq.mdb"))
    pr_db = New daDAQDBSFunctions
    ' OpenDB must succeed here, so a missing or unopenable copy fails every test at setup rather
    ' than inside its body.
    Assert.True(pr_db.OpenDB(Path.Combine(pr_folder, "daq.mdb"), "", "", "", ""))
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    ' The database is closed first because Windows cannot delete a file that is still open. The
    ' recursive delete also removes the archive copies made by the move test.
    pr_db.CloseDB()
    Directory.Delete(pr_folder, True)
  End Sub

  Private Shared Function prf_shipped(ByVal pName As String) As String
    Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, pName)
  End Function

  ''' <summary>
  ''' The instrument's data as the device hands it to SaveAnalysis: the analysis part is the
  ''' program's daDAQAnalysis, the instrument's own settings are plain values.
  ''' </summary>
  Private Class DeviceData
    Implements daStdDataCommInterface

    ''' <summary>
    ''' Parameters that daDAQAnalysis knows go to it; any other name lands in Settings, so the
    ''' instrument's own values need no class of their own.
    ''' </summary>
    Public ReadOnly Analysis As New daDAQAnalysis
    Public ReadOnly Settings As New Dictionary(Of String, Object)

    Public ReadOnly Property DevCommType As String Implements daStdDataCommInterface.DevCommType
      Get
        Return "TEST"
      End Get
    End Property

    Public Function IsParameter(pParameter As String) As Boolean Implements daStdDataCommInterface.IsParameter
      Return Analysis.IsParameter(pParameter) OrElse Settings.ContainsKey(pParameter)
    End Function

    Public Sub SetParameter(pParameter As String, pData As Object, pTxRequest As Boolean) Implements daStdDataCommInterface.SetParameter
      If Analysis.IsParameter(pParameter) Then Analysis.SetParameter(pParameter, pData, pTxRequest) Else Settings(pParameter) = pData
    End Sub

    Public Function GetParameter(pParameter As String, pTxRequest As Boolean) As Object Implements daStdDataCommInterface.GetParameter
      ' An unknown name returns Nothing, because TryGetValue leaves lValue at its initial Nothing
      ' when the key is absent.
      If Analysis.IsParameter(pParameter) Then Return Analysis.GetParameter(pParameter, pTxRequest)
      Dim lValue As Object = Nothing
      Settings.TryGetValue(pParameter, lValue)
      Return lValue
    End Function

    Public Sub Copy(pStdDataComm As daStdDataCommInterface) Implements daStdDataCommInterface.Copy
    End Sub

    Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
      Return New DeviceData
    End Function
  End Class

  ''' <summary>A finished SAT analysis of three samples in project P1 / subproject S1.</summary>
  Private Function prf_analysis(ByVal pProject As String, ByVal pSampleType As String) As DeviceData
    Dim lData As New DeviceData
    ' lSamples(3) has indexes 0 to 3; only 1 to 3 are filled, and index 0 stays Nothing.
    Dim lSamples(3) As daDAQAnalysisSample
    For i As Integer = 1 To 3
      lSamples(i) = New daDAQAnalysisSample
      lSamples(i).SampleNumber = i
      ' Sample i is stamped 10 s times i after 10:00:00 and measures 1000 plus i, so the third
      ' reads 1003 at 10:00:30, the values the report test checks.
      lSamples(i).SampleDateTime = #2024-05-06 10:00:00#.AddSeconds(10 * i)
      lSamples(i).MCMeasure = 1000D + i
      lSamples(i).MCTemperature = 12.5D
      lSamples(i).SATMeasureWithKHT = 900.5D
      lSamples(i).SATMeasureWithoutKHT = 950.25D
      lSamples(i).SampleTemperature = -3.75D
    Next
    With lData
      .SetParameter("ANALYSISPROJECT", pProject, False)
      .SetParameter("ANALYSISSUBPROJECT", "S1", False)
      .SetParameter("ANALYSISTYPE", "SAT", False)
      .SetParameter("SAMPLETYPE", pSampleType, False)
      ' The apostrophes check that the description is stored and queried intact; the move test
      ' matches it with the quotes doubled.
      .SetParameter("ANALYSISDESCRIPTION", "Wine 'A'", False)
      .SetParameter("ANALYSISSTARTDATETIME", #2024-05-06 10:00:00#, False)
      .SetParameter("ANALYSISENDDATETIME", #2024-05-06 10:30:00#, False)
      .SetParameter("ANALYSISSTARTMEASURE", 1001.5D, False)
      .SetParameter("ANALYSISENDMEASURE", 950.25D, False)
      .SetParameter("ANALYSISPRECIPITATION", 3.5D, False)
      .SetParameter("SATURATIONTEMPERATURE", 11.25D, False)
      .SetParameter("IPT", 42D, False)
      .SetParameter("ANALYSISSAMPLETIME", 10, False)
      .SetParameter("ANALYSISSAMPLECOUNT", 3, False)
      .SetParameter("ANALYSISSAMPLES", lSamples, False)
      .SetParameter("ELAPSEDTIME", 1800, False)
      .SetParameter("MCOSAMPLETIME", CShort(10), False)
      .SetParameter("MCOMEMORIES", CShort(180), False)
      .SetParameter("MCLDURATION", 14400, False)
      .SetParameter("MEASURESCALE", "#####0", False)
      .SetParameter("SATURATIONBOTTOMTEMPERATURE", 0D, False)
      .SetParameter("SATURATIONTOPTEMPERATURE", 0D, False)
    End With
    Return lData
  End Function

  <Fact>
  Public Sub ProjectSubprojectAndSampleType_AreSavedAndReadBack()
    Dim lProId As Integer = pr_db.SaveProject("P1")
    Dim lSprId As Integer = pr_db.SaveSubProject(lProId, "S1")
    Dim lTipId As Integer = pr_db.CreateSampleType(prf_analysis("P1", "T1"), "T1", "SAT")

    Assert.True(lProId > 0)
    ' Saving p1 returns the id of P1, so an existing project is matched regardless of case. Saving
    ' S1 again likewise returns the same subproject id.
    Assert.Equal(lProId, pr_db.SaveProject("p1"))
    Assert.Equal(lSprId, pr_db.SaveSubProject(lProId, "S1"))
    Assert.Equal("P1", pr_db.GetProjectDT().Rows.Find(lProId)("Code"))
    Assert.Equal("S1", pr_db.GetSubProjectDT(lProId).Rows.Find(lSprId)("Description"))
    Assert.Equal("T1", pr_db.GetSampleTypesDT().Rows.Find(lTipId)("Code"))
    ' The new type takes the parameter rows of sample type 1, with its own sample time for SAT.
    Dim lPars As DataTable = pr_db.GetSampleTypeParametersDT(lTipId)
    Assert.Equal(pr_db.GetSampleTypeParametersDT(1).Rows.Count, lPars.Rows.Count)
    ' The SAT row displayed as MCO carries 10, the sample time the analysis gave.
    Assert.Equal(10, lPars.Select("anaType = 'SAT' and DisplayMode = 'MCO'")(0)("SampleTime"))
  End Sub

  <Fact>
  Public Sub SavedAnalysis_IsLoadedForTheReport()
    ' SaveAnalysis is expected to create the project, subproject and sample type it names, since
    ' none is saved beforehand and the loaded row shows their codes.
    Dim lAnaId As Integer = pr_db.SaveAnalysis(prf_analysis("P1", "T1"), 0)

    Assert.True(lAnaId > 0)
    Dim lAnalysis As DataRow = pr_db.GetAnalysisDT("analisi.ana_id = " & lAnaId).Rows(0)
    Assert.Equal("P1", lAnalysis("ProjectCode"))
    Assert.Equal("S1", lAnalysis("SubProjectDescription"))
    Assert.Equal("T1", lAnalysis("SampleTypeCode"))
    Assert.Equal("Wine 'A'", lAnalysis("Description"))
    Assert.Equal("SAT", lAnalysis("Type"))
    Assert.Equal(1001.5D, lAnalysis("StartMeasure"))
    Assert.Equal(11.25D, lAnalysis("SaturationTemperature"))
    Assert.Equal(1800, lAnalysis("ElapsedTime"))
    ' SaveTime is expected to be today's date, so it is stamped at save time and not taken from
    ' the analysis times.
    Assert.Equal(Date.Today, CDate(lAnalysis("SaveTime")).Date)

    Dim lAll As DataTable = Nothing
    pr_db.GetAnalysisSamples(lAnaId, lAll)
    Assert.Equal(3, lAll.Rows.Count)
    ' Sorted by Sequence, index 2 is the third sample: 1000 + 3 = 1003, at 10:00:00 + 30 s.
    Dim lLast As DataRow = lAll.Select("", "Sequence")(2)
    Assert.Equal(1003D, lLast("MCMeasure"))
    Assert.Equal(-3.75D, lLast("Temperature"))
    Assert.Equal(#2024-05-06 10:00:30#, lLast("SampleTime"))
  End Sub

  <Fact>
  Public Sub Project_IsHidden()
    Dim lProId As Integer = pr_db.SaveProject("P1")

    Assert.True(pr_db.HideProject(lProId))
    ' The V list must leave the hidden project out, and the H list must include it.
    Assert.Null(pr_db.GetProjectDT("V").Rows.Find(lProId))
    Assert.NotNull(pr_db.GetProjectDT("H").Rows.Find(lProId))
  End Sub

  <Fact>
  Public Sub Project_IsRenamed()
    Dim lProId As Integer = pr_db.SaveProject("P1")

    Assert.True(pr_db.RenameProject(lProId, "P2"))
    Assert.Equal("P2", pr_db.GetProjectDT().Rows.Find(lProId)("Code"))
  End Sub

  <Fact>
  Public Sub Project_IsDeletedWithItsAnalyses()
    Dim lAnaId As Integer = pr_db.SaveAnalysis(prf_analysis("P1", "T1"), 0)
    ' The analysis already created P1, so SaveProject returns that id and the delete below reaches
    ' the analysis and its samples.
    Dim lProId As Integer = pr_db.SaveProject("P1")

    Assert.True(pr_db.DeleteProject(lProId, True))
    Assert.Null(pr_db.GetProjectDT().Rows.Find(lProId))
    Assert.Equal(0, pr_db.GetAnalysisDT("analisi.ana_id = " & lAnaId).Rows.Count)
    Dim lAll As DataTable = Nothing
    pr_db.GetAnalysisSamples(lAnaId, lAll)
    Assert.Equal(0, lAll.Rows.Count)
  End Sub

  <Theory>
  <InlineData(False)>
  <InlineData(True)>
  Public Sub Project_IsMovedToAnArchive(ByVal pOlderArchive As Boolean)
    Dim lAnaId As Integer = pr_db.SaveAnalysis(prf_analysis("P1", "T1"), 0)
    Dim lProId As Integer = pr_db.SaveProject("P1")
    ' The archive is a copy of the shipped daqArchive.mdb inside the test folder, so Dispose
    ' removes it.
    Dim lArchive As String = Path.Combine(pr_folder, "daq20240506.mdb")
    File.Copy(prf_shipped("daqArchive.mdb"), lArchive)
    Dim lDriver As New daAccessOle
    Dim lConn As Object = lDriver.NewConnection()
    ' The test opens the archive connection with its own daAccessOle driver and hands it to
    ' MoveProject, which is expected to empty the project from the main database and fill the
    ' archive.
    lDriver.OpenConnection(lConn, lArchive, "", "", "", "")
    If pOlderArchive Then
      ' An archive made before the flag columns: the move adds them to it.
      lDriver.ExecuteSql(lConn, "ALTER TABLE device DROP COLUMN dev_simstabilab", Nothing)
      lDriver.ExecuteSql(lConn, "ALTER TABLE analisi DROP COLUMN ana_simstabilab", Nothing)
    End If

    Assert.True(pr_db.MoveProject(lProId, lDriver, lConn))
    ' The connection is closed before the archive is reopened through daDAQDBSFunctions below, so
    ' only one connection holds the file.
    lDriver.CloseConnection(lConn)
    Assert.Null(pr_db.GetProjectDT().Rows.Find(lProId))
    Assert.Equal(0, pr_db.GetAnalysisDT("analisi.ana_id = " & lAnaId).Rows.Count)
    ' The archive holds the project's analysis with its readings.
    Dim lArchived As New daDAQDBSFunctions
    Assert.True(lArchived.OpenDB(lArchive, "", "", "", ""))
    ' The moved analysis is found by description, with the quotes doubled for the SQL literal. Its
    ' archive id is read from that row rather than assumed equal to lAnaId.
    Dim lMoved As DataTable = lArchived.GetAnalysisDT("analisi.ana_descrizione = 'Wine ''A'''")
    Dim lAll As DataTable = Nothing
    lArchived.GetAnalysisSamples(CInt(lMoved.Rows(0)("anaId")), lAll)
    lArchived.CloseDB()
    Assert.Equal("P1", lMoved.Rows(0)("ProjectCode"))
    Assert.Equal(3, lAll.Rows.Count)
  End Sub

End Class
