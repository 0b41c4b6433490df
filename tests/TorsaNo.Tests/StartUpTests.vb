Imports TorsaNo

''' <summary>
''' The start-up rules: the program's config file, its backup and restore.
''' </summary>
Public Class StartUpTests

    <Fact>
    Public Sub ReadSettingGivesNothingForAnAbsentKeyAndTheValueOnceWritten()
        Dim strKey As String = "TestKey" & Guid.NewGuid.ToString("N")
        Assert.Null(clsAppConfigSettings.ReadSetting(strKey))
        clsAppConfigSettings.WriteSetting(strKey, "1")
        clsAppConfigSettings.WriteSetting(strKey, "2")
        Assert.Equal("2", clsAppConfigSettings.ReadSetting(strKey))
    End Sub

    <Fact>
    Public Sub RestoreConfigPutsBackTheLastConfigThatConnectedOnce()
        Dim strGood As String = clsAppConfigSettings.ReadSetting("ConnectionString")
        clsGeneralMethods.BackUpConfig("TorsaNoTests")
        clsAppConfigSettings.WriteSetting("ConnectionString", "Data Source=nowhere")

        Assert.True(clsGeneralMethods.RestoreConfig("TorsaNoTests"))
        Assert.Equal(strGood, clsAppConfigSettings.ReadSetting("ConnectionString"))
        Assert.False(clsGeneralMethods.RestoreConfig("TorsaNoTests"))
    End Sub

End Class
