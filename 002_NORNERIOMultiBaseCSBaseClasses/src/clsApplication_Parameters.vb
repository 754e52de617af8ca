''' <summary>
''' Builds the application's effective settings from ini file data, user options, the database
''' parameter table and built-in defaults. The constructor stores the application object and calls
''' ReadParameters right away. ReadParameters creates a new clsApplication_Parameter for each
''' setting and fills in the candidate sources that apply to it. Choosing among those candidates is
''' left to each parameter's SourceType. Calling ReadParameters again replaces all five objects, so
''' references taken earlier keep their old values.
''' </summary>
Public Class clsApplication_Parameters
    Private _App As clsApplication = Nothing

    Public Property ConnectionStringReferenz As clsApplication_Parameter = Nothing
    Public Property PicturePath As clsApplication_Parameter = Nothing
    Public Property ConnectionStringWebTileServer As clsApplication_Parameter = Nothing
    Public Property WebTileFileCache As clsApplication_Parameter = Nothing
    Public Property SyncFilesInBackground As clsApplication_Parameter = Nothing

    Public Sub New(Application As Global.NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        _App = Application
        ReadParameters()
    End Sub

    Public Sub ReadParameters()

        ' Without an application object all five properties stay Nothing, so callers must check
        ' them before reading Value.
        If _App Is Nothing Then Exit Sub

        ConnectionStringReferenz = New clsApplication_Parameter
        ConnectionStringReferenz.ValueType = clsApplication_Parameter.eApplicationParameterValueType.Text
        ' Ini entries are copied in trimmed form, and only when non-blank. No database parameter
        ' or built-in default is set, so a reference string missing from every source gives an
        ' empty Value.
        If _App.Version.INIFileData.Default_ConnectionString_Referenz.Trim <> "" Then
            ConnectionStringReferenz.IniFileDefaultValue = _App.Version.INIFileData.Default_ConnectionString_Referenz.Trim
        End If
        If _App.Version.INIFileData.Admin_ConnectionString_Referenz.Trim <> "" Then
            ConnectionStringReferenz.IniFileAdminValue = _App.Version.INIFileData.Admin_ConnectionString_Referenz.Trim
        End If
        ConnectionStringReferenz.UserRegistryValue = _App.Optionen.RefListPflege.ConnectionStringReferenz

        PicturePath = New clsApplication_Parameter()
        PicturePath.ValueType = clsApplication_Parameter.eApplicationParameterValueType.Folder
        ' A major version below 6 puts the default under the common application data folder;
        ' higher versions use the PUBLIC profile folder instead.
        If System.Environment.OSVersion.Version.Major < 6 Then
            PicturePath.DefaultValue = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData).ToString + "\Example Software\MultiBaseCS\Dokumente"
        Else
            PicturePath.DefaultValue = Environment.ExpandEnvironmentVariables("%PUBLIC%\Example Software\MultiBaseCS\Dokumente").ToString
        End If
        PicturePath.IniFileDefaultValue = _App.Version.INIFileData.Default_PicturePath
        PicturePath.IniFileAdminValue = _App.Version.INIFileData.Admin_PicturePath
        PicturePath.ParameterValue = _App.Database.Parameter.GetParameter(clsEnums.eParameter.PicturePath)
        PicturePath.UserRegistryValue = _App.Optionen.Actions.PicturePath

        Try
            ' Creating the default folder puts the last-resort path on disk; any failure, such as
            ' missing rights, is ignored and the path is still used as the fallback.
            If Not System.IO.Directory.Exists(PicturePath.DefaultValue) Then System.IO.Directory.CreateDirectory(PicturePath.DefaultValue)
        Catch ex As Exception
        End Try

        SyncFilesInBackground = New clsApplication_Parameter()
        SyncFilesInBackground.ValueType = clsApplication_Parameter.eApplicationParameterValueType.Text
        SyncFilesInBackground.DefaultValue = "0"
        SyncFilesInBackground.IniFileDefaultValue = _App.Version.INIFileData.Default_SyncFilesInBackground.ToString
        SyncFilesInBackground.IniFileAdminValue = _App.Version.INIFileData.Admin_SyncFilesInBackground.ToString
        ' ParameterValue is empty and UserRegistryValue is always "1" or "0". So SourceType picks
        ' the admin ini value when it is non-blank, otherwise the user option, and never reaches
        ' the default ini value or the "0" default. IIf returns Object, hence the ToString.
        SyncFilesInBackground.ParameterValue = ""
        SyncFilesInBackground.UserRegistryValue = IIf(_App.Optionen.Actions.IsSyncFilesInBackground, "1", "0").ToString

        ConnectionStringWebTileServer = New clsApplication_Parameter
        ConnectionStringWebTileServer.ValueType = clsApplication_Parameter.eApplicationParameterValueType.Text
        ' A built-in web tile connection string is set only for SQL Server instances whose name
        ' contains \MultiBaseCS in any letter case, e.g. "PC1\multibasecs"; otherwise DefaultValue
        ' stays empty.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                If _App.Database.Instance.ToUpper.Contains("\MultiBaseCS".ToUpper) Then
                    ConnectionStringWebTileServer.DefaultValue = "Password=<password>;Persist Security Info=True;User ID=MultiBaseCS_HomeUser;Initial Catalog=MultiBaseCS_MapData;Data Source=localHost\MultiBaseCS"
                End If
        End Select
        ConnectionStringWebTileServer.IniFileDefaultValue = _App.Version.INIFileData.Default_ConnectionString_WebTileServerCache
        ConnectionStringWebTileServer.IniFileAdminValue = _App.Version.INIFileData.Admin_ConnectionString_WebTileServerCache
        ' No user registry value is assigned here, so that candidate stays empty and is always
        ' skipped.
        ConnectionStringWebTileServer.ParameterValue = _App.Database.Parameter.GetParameter(clsEnums.eParameter.WebTileServerCache)

        WebTileFileCache = New clsApplication_Parameter
        WebTileFileCache.ValueType = clsApplication_Parameter.eApplicationParameterValueType.Folder
        If System.Environment.OSVersion.Version.Major < 6 Then
            WebTileFileCache.DefaultValue = Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData).ToString + "\Example Software\MultiBaseCS\WebTileCache"
        Else
            WebTileFileCache.DefaultValue = Environment.ExpandEnvironmentVariables("%PUBLIC%\Example Software\MultiBaseCS\WebTileCache").ToString
        End If
        ' Unlike PicturePath, this default folder is not created, so a Folder check can find no
        ' existing path and still return this default.
        WebTileFileCache.IniFileDefaultValue = _App.Version.INIFileData.Default_WebTileFileCache
        WebTileFileCache.IniFileAdminValue = _App.Version.INIFileData.Admin_WebTileFileCache
        WebTileFileCache.ParameterValue = _App.Database.Parameter.GetParameter(clsEnums.eParameter.WebTileFileCache)

    End Sub
End Class
