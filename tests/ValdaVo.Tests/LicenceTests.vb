Imports Xunit

''' <summary>
''' The licence check of the gated modules: nothing is enabled without licence data the program
''' holds, and the licence service's requests are refused.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub GatedModulesRefuseWithoutLicence()
        For Each lModule As String In {"temp70", "certcal", "istc50", "claristar", "magic"}
            Assert.False(Global.ValdaVo.RabInfo.IsModuleEnabled(lModule), lModule)
        Next
    End Sub

    <Fact>
    Public Sub LicenceDataRequestsAreRefusedAndOutputsCleared()
        Dim lDays As Short = 5
        Dim lUpdate() As String = {"1"}
        Dim lSource() As String = {"2"}
        Dim lFile As String = "f"
        Dim lDrive As String = "d"
        Dim lAttached() As String = {"3"}
        Dim lFlag As Boolean = True
        Dim lMsg As String = ""

        Assert.False(Global.ValdaVo.RabInfo.IsModuleEnabled("certcal", lDays, "1A", lUpdate, lSource, lFile, lDrive, lAttached, lFlag, lMsg))
        Assert.Equal(0S, lDays)
        Assert.Null(lUpdate)
        Assert.Null(lAttached)
        Assert.Equal("", lFile)
        Assert.False(lFlag)
        Assert.NotEqual("", lMsg)

        Assert.Equal(0, Global.ValdaVo.RabInfo.ChangeLicense("file", "certcal", "1A", Nothing, Nothing, Nothing))
        Assert.False(Global.ValdaVo.RabInfo.SendLicenseFile(1, "certpdf", "x.pdf"))
        Assert.False(Global.ValdaVo.RabInfo.CheckService())
        Assert.Null(Global.ValdaVo.RabInfo.GetAdminUser("1234"))
    End Sub

End Class
