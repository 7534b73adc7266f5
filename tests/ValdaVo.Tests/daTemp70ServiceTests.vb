Imports Xunit

''' <summary>The shared-thermometer host the main window starts: it stays closed without its licence.</summary>
Public Class daTemp70ServiceTests

    <Fact>
    Public Sub ServiceRefusesToStartWithoutLicence()
        Dim lService As New Global.ValdaVo.daTemp70Service()

        Assert.False(lService.StartService(IO.Path.GetTempPath()))
        Assert.False(lService.Started)
        Assert.False(lService.Starting)
        Assert.Equal("", lService.CertificationMessage)
    End Sub

End Class
