Imports System.Configuration

''' <summary>
''' Reads and writes the appSettings of the program's own .config file, the file that
''' ConfigurationManager.AppSettings reads at start. A written value is only seen by the globals of
''' mdlStartUp after a restart.
''' </summary>
Friend NotInheritable Class clsAppConfigSettings

    Private Shared Function OpenConfig() As Configuration
        Dim map As New ExeConfigurationFileMap
        map.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
        Return ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None)
    End Function

    ''' <summary>
    ''' Returns Nothing when the key is absent.
    ''' </summary>
    Friend Shared Function ReadSetting(ByVal strKey As String) As String
        Dim setting As KeyValueConfigurationElement = OpenConfig().AppSettings.Settings(strKey)
        If setting Is Nothing Then Return Nothing
        Return setting.Value
    End Function

    ''' <summary>
    ''' Adds the key when it is absent, otherwise replaces its value.
    ''' </summary>
    Friend Shared Sub WriteSetting(ByVal strKey As String, ByVal strValue As String)
        Dim config As Configuration = OpenConfig()
        If config.AppSettings.Settings(strKey) Is Nothing Then
            config.AppSettings.Settings.Add(strKey, strValue)
        Else
            config.AppSettings.Settings(strKey).Value = strValue
        End If
        config.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection("appSettings")
    End Sub

End Class
