Imports Xunit

''' <summary>
''' The licence check of the gated modules: nothing is enabled without licence data the program
''' holds.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub GatedModulesRefuseWithoutLicence()
        For Each lModule As String In {"temp70", "certcal", "istc50", "claristar", "magic"}
            Assert.False(Global.ValdaVo.RabInfo.IsModuleEnabled(lModule), lModule)
        Next
    End Sub

End Class
