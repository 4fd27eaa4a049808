Imports System.Configuration
Imports System.Reflection

Namespace Support
Public NotInheritable Class AppSettingsHelper

    ''' <summary>
    ''' Returns a bare file name with no folder, built from the entry assembly. When there is no
    ''' entry assembly, assm is Nothing and GetName throws NullReferenceException.
    ''' </summary>
    Public Shared Function GetConfigFileName() As String
        Dim assm As Assembly = Assembly.GetEntryAssembly()
        Dim assmName As AssemblyName = assm.GetName
        Return assmName.Name & ".exe" & ".config"
    End Function
    Public Shared Function OpenConfiguration() As Configuration
        Dim configFileName As String = GetConfigFileName()
        Dim configFileMap As New ExeConfigurationFileMap()
        configFileMap.ExeConfigFilename = configFileName
        ' ConfigurationUserLevel.None opens the application-level file rather than a per-user one,
        ' so Save writes to that shared file.
        Return ConfigurationManager.OpenMappedExeConfiguration(configFileMap, ConfigurationUserLevel.None)
    End Function

    ''' <summary>
    ''' Get a setting from an AppSettings file (typically as App.config)
    ''' Note: If the setting does not exist, then a new setting with a
    ''' default value will be created, persisted, and returned.
    ''' </summary>
    ''' <param name="config">Application Configuration Object</param>
    ''' <param name="settingName">The name of the setting</param>
    ''' <param name="defaultValue">The existing or default value</param>
    ''' <param name="saveFile">Do we save the Config immediately?</param>
    ''' <returns>The value associated with the key</returns>
    Public Shared Function GetSetting(ByVal config As Configuration, _
                                      ByVal settingName As String, _
                                      ByVal defaultValue As String, _
                                      Optional ByVal saveFile As Boolean = True) As String

        Dim settings As AppSettingsSection = config.AppSettings
        Dim configElement As KeyValueConfigurationElement = settings.Settings(settingName)
        ' A missing key is added with defaultValue as given. With saveFile False, the new key
        ' lives only in this Configuration object until something calls Save.
        If configElement Is Nothing Then
            'NOT FOUND - so we'll create it with a default value
            settings.Settings.Add(settingName, defaultValue)
            If saveFile Then config.Save()
            Return defaultValue

        Else
            'FOUND
            Return configElement.Value
        End If
    End Function

    ''' <summary>
    ''' Saves a value for a given setting.
    ''' Note: if the setting does not exist, then it is created
    ''' </summary>
    ''' <param name="config">Application Configuration Object</param>
    ''' <param name="settingName">The name of the setting</param>
    ''' <param name="settingValue">The new value</param>
    Public Shared Sub SetSetting(ByVal config As Configuration, ByVal settingName As String, ByVal settingValue As String)
        Dim settings As AppSettingsSection = config.AppSettings
        Dim configElement As KeyValueConfigurationElement = settings.Settings(settingName)
        If configElement Is Nothing Then
            'KEY NOT FOUND - so we'll create it
            settings.Settings.Add(settingName, settingValue)
        Else
            'FOUND: so we update the value
            configElement.Value = settingValue
        End If
        ' Writes the file on every call, even when the value is unchanged.
        config.Save()
    End Sub


End Class
End Namespace
