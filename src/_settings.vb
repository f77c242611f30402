' Keeps three user options (license acceptance, a key string and a save path) and stores them as
' appSettings entries in a per-user config file. load and save each build the same path: the
' assembly file name plus ".config", in a fixed folder under local application data. Each opens
' that path as a mapped exe configuration. load overwrites all three fields and uses False or an
' empty string for missing entries. save writes all three back, adding any entry that is absent.
Imports MWOffice
Imports System.IO
Imports System.Reflection
Imports System.Configuration



Public Class _settings

    Private _licenseAccepted As Boolean = False

    Public Property licenseAccepted As Boolean
        Get
            Return _licenseAccepted
        End Get
        Set(value As Boolean)
            _licenseAccepted = value
        End Set
    End Property

    Private _key As String = ""

    Public Property key As String
        Get
            Return _key
        End Get
        Set(value As String)
            _key = value
        End Set
    End Property

    Private _savePath As String = ""

    Public Property savePath As String
        Get
            Return _savePath
        End Get
        Set(value As String)
            _savePath = value
        End Set
    End Property

    Public Sub load()

        Dim configFile = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        ' CodeBase is a file URI, and its last segment is the assembly file name. So x.dll reads
        ' LocalApplicationData\BELNENEX\x.dll.config.
        configFile = Path.GetFileName(configFile) & ".config"
        Dim configPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        configPath = Path.Combine(configPath, "BELNENEX", configFile)

        Dim MyConfig As Configuration = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = configPath}, ConfigurationUserLevel.None)

        Dim Settings As KeyValueConfigurationCollection = MyConfig.AppSettings.Settings
        Dim str As String

        ' The collection indexer returns Nothing for an absent key, so Value is read only when the
        ' entry exists.
        str = If(IsNothing(Settings("licenseaccepted")), Nothing, Settings("licenseaccepted").Value)
        If IsNothing(str) Then
            _licenseAccepted = False
        Else
            ' Only "true", ignoring case and surrounding spaces, counts as accepted. The "True"
            ' that CStr writes in save round-trips, while "yes" or "1" loads as False.
            _licenseAccepted = (str.Trim.ToLower = "true")
        End If

        str = If(IsNothing(Settings("key")), Nothing, Settings("key").Value)
        If IsNothing(str) Then
            _key = ""
        Else
            _key = str
        End If


        str = If(IsNothing(Settings("savePath")), Nothing, Settings("savePath").Value)
        If IsNothing(str) Then
            _savePath = ""
        Else
            _savePath = str
        End If


    End Sub

    Public Sub save()

        ' This path must stay identical to the one in load, or settings would be written to one
        ' file and read from another.
        Dim configFile = System.Reflection.Assembly.GetExecutingAssembly().CodeBase
        configFile = Path.GetFileName(configFile) & ".config"
        Dim configPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        configPath = Path.Combine(configPath, "BELNENEX", configFile)


        Dim MyConfig As Configuration = ConfigurationManager.OpenMappedExeConfiguration(New ExeConfigurationFileMap With {.ExeConfigFilename = configPath}, ConfigurationUserLevel.None)
        Dim Settings = MyConfig.AppSettings.Settings


        If (IsNothing(Settings("licenseaccepted"))) Then
            Settings.Add("licenseaccepted", CStr(_licenseAccepted))
        Else
            Settings("licenseaccepted").Value = CStr(_licenseAccepted)
        End If

        If (IsNothing(Settings("key"))) Then
            Settings.Add("key", _key)
        Else
            Settings("key").Value = _key
        End If

        If (IsNothing(Settings("savePath"))) Then
            Settings.Add("savePath", _savePath)
        Else
            Settings("savePath").Value = _savePath
        End If

        ' Modified mode writes the changed settings. Refreshing the section by name stops later
        ' ConfigurationManager reads from returning cached values.
        MyConfig.Save(ConfigurationSaveMode.Modified)
        ConfigurationManager.RefreshSection(MyConfig.AppSettings.SectionInformation.Name)

    End Sub


End Class
