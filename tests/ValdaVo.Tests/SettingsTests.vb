Imports Xunit

''' <summary>
''' The program's own settings store (DBPath, TechIp, sorts...), which the first run seeds from
''' My.Settings when a key is not found.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SavedSettingIsFoundAndUnknownOneIsNot()
        Dim lKey As String = "test" & Guid.NewGuid.ToString("N")
        Dim lFound As Boolean = True

        Assert.Equal("", Global.ValdaVo.RabInfo.GetSetting(lKey, lFound))
        Assert.False(lFound)

        Global.ValdaVo.RabInfo.SaveSetting(lKey, "10.0.0.5")
        Assert.Equal("10.0.0.5", Global.ValdaVo.RabInfo.GetSetting(lKey.ToUpper, lFound))
        Assert.True(lFound)
    End Sub

End Class
