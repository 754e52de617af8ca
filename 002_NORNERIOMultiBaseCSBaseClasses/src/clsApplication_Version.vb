' Works out where the application's INI files live, reads them into one cached settings structure,
' and holds the version, licence and edition values the rest of the program reads. INIFileData
' looks up the main file through INIFile (shared documents folder first, then AppPath) and the
' admin file through INIFile_Admin (AppPath only). It starts from a structure filled by
' ClearIniFileData, then runs SetIniData over the main file and afterwards the admin file, so
' non-empty admin values overwrite main ones. The result stays cached until either resolved path
' changes or ResetIniFileData is called. AppPath should be set before any path property is read,
' because the fallback paths are built from it.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports Newtonsoft.Json.Linq
Imports NORNERIO.Standard.Security

''' <summary>
''' Enthält die Eigenschaften rund um die aktuelle Applikation. Wichtig: Aktuell unterscheidet die Applikation nur, ob es Home, Professional oder Server ist.
''' </summary>
Public Class clsApplication_Version
	''' <summary>
	''' Raised by the AppType setter only when the new value differs from the stored one.
	''' </summary>
	Public Event ApplicationType_Changed()
	''' <summary>
	''' Raised by the AppEdition setter only when changes are allowed and the stored value really
	''' changes; a change in the edition the getter derives never raises it.
	''' </summary>
	Public Event ApplicationEdition_Changed()

	''' <summary>
	''' One named connection from the [ConnectionStrings] or [ConnectionStringsEncrypted] sections;
	''' Caption, trimmed, is also the key it is stored under in udtIniData.ConnectionStrings.
	''' </summary>
	Public Structure udtConnectionStringData
		Dim Caption As String
		Dim ConnectionString As String
	End Structure
	''' <summary>
	''' Merged result of the main and admin INI files. ClearIniFileData gives every field except the
	''' Admin_No* flags a non-Nothing starting value, so those flags stay Nothing unless an INI file
	''' sets them.
	''' </summary>
	Public Structure udtIniData
		Dim Default_ConnectionString_DataBase As String
		Dim Default_ConnectionString_WebTileServerCache As String
		Dim Default_WebTileFileCache As String
		Dim Default_PicturePath As String
		Dim Default_Kartenmodus As Integer
		Dim Default_ConnectionString_License As String
		Dim Default_ConnectionString_Referenz As String
		''' <summary>
		''' Kept as a string: "" means unset, and SetIniData only ever stores "0" or "1" here.
		''' </summary>
		Dim Default_SyncFilesInBackground As String

		Dim Admin_WebTileFileCache As String
		Dim Admin_ConnectionString_WebTileServerCache As String
		Dim Admin_PicturePath As String
		Dim Admin_ConnectionString_Referenz As String
		Dim Admin_SyncFilesInBackground As String

		''' <summary>
		''' Sorted by caption. ClearIniFileData creates it, and SetIniData relies on it being
		''' non-Nothing before it clears or adds entries.
		''' </summary>
		Dim ConnectionStrings As SortedList(Of String, udtConnectionStringData)

		Dim ProxyModus As Integer
		Dim ProxyPort As Integer
		Dim ProxyURL As String
		Dim ProxyUsername As String
		Dim ProxyPassword As String

		Dim Admin_NoAutoCheckUpdate As String
		Dim Admin_NoSplashScreen As String
		Dim Admin_NoDataBaseConnectionDialog As String
		Dim Admin_NoShowServerName As String
		Dim Admin_NoShowUserList As String
		Dim Admin_NoBrowserConnection As String
		Dim Admin_NoLastDataBaseList As String
		Dim Admin_ExcludeModul_Explorer As String
		Dim Admin_ExcludeModul_RaeumlicheEinheiten As String
		Dim Admin_ExcludeModul_BilderUndDokumente As String
		Dim Admin_ExcludeModul_Korrekturliste As String
		Dim Admin_ExcludeModul_BatBase As String
		Dim Admin_ExcludeModul_Karte As String
		Dim Admin_ExcludeModul_Kartenexport As String
		Dim Admin_ExcludeModul_Etikettendruck As String
		Dim Admin_ExcludeModul_Erweiterungen As String
		Dim Admin_ExcludeModul_Fischkataster As String
		Dim Admin_ExcludeModul_MonitoringWolf As String
		Dim Admin_ExcludeModul_FFHMonitoring As String
		Dim Admin_ExcludeModul_Referenzlistenpflege As String
	End Structure

	Private Const cIniName_MultiBaseCS As String = "MultiBaseCS.ini"
	Private Const cIniName_MultiBaseCS_Admin As String = "MultiBaseCS_Admin.ini"
	Private Const cIniName_BirdBase As String = "BirdBase_Brief.ini"

	Private _App As clsApplication = Nothing
	Private _AppType As clsEnums.eAppType = clsEnums.eAppType.Home
	Private _AppEdition As clsEnums.eAppEdition = clsEnums.eAppEdition.NoSpecificEdition
	Private _CanChangeAppEdition As Boolean = True

	''' <summary>
	''' These are the paths the cached _IniFileData_Loaded was built from. INIFileData compares them
	''' with the paths it resolves now to decide whether to reload.
	''' </summary>
	Private _IniFile_Loaded As String = ""
	Private _IniFile_Admin_Loaded As String = ""
	''' <summary>
	''' While ConnectionStrings in here is Nothing, the cache counts as empty.
	''' </summary>
	Private _IniFileData_Loaded As udtIniData = Nothing

	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal value As clsApplication)
			_App = value
		End Set
	End Property

	Public Property CanChangeAppEdition() As Boolean
		Get
			Return _CanChangeAppEdition
		End Get
		Set(ByVal value As Boolean)
			_CanChangeAppEdition = value
		End Set
	End Property

	''' <summary>
	''' AppEdition later uses this object to derive the edition from the open database and the
	''' add-in settings.
	''' </summary>
	Public Sub New(ByVal Application As clsApplication)
		_App = Application
	End Sub

	Public Property AppVersion() As Integer = 0

	Public Property AppPath() As String = ""
	Public Property AppWindowExtraText() As String = ""

	Public Property LicenseInfo() As String = ""

	Public Property GUID_License() As String = ""

	Public Property AccountUsername() As String = ""


	Public Property Version_Major() As Integer = 0
	Public Property Version_Minor() As Integer = 0
	Public Property Version_Build() As Integer = 0
	Public Property Version_Revision() As Integer = 0

	Public Property Entwicklung() As Boolean = False
	Public Property IsLimitReached() As Boolean = False

	Public Property LicenseServerID() As Integer = 0


	Public Property DisableEditOnMBCS() As Boolean = False

	''' <summary>
	''' Builds numbered 500 or above count as nightly: build 499 does not, build 500 does.
	''' </summary>
	Public ReadOnly Property IsNightlyBuild() As Boolean
		Get
			If Version_Build < 500 Then
				Return False
			Else
				Return True
			End If
		End Get
	End Property


	''' <summary>
	''' Revision is left out, so Major 2, Minor 4, Build 17, Revision 9 shows as "2.4.17".
	''' </summary>
	Public ReadOnly Property Version() As String
		Get
			Return Version_Major & "." & Version_Minor & "." & Version_Build
		End Get
	End Property

	''' <summary>
	''' Windows versions below major 6 use the common application data folder, and later ones use
	''' %PUBLIC%. A failed directory creation is swallowed and the path is still returned, so
	''' callers can't assume the folder exists.
	''' </summary>
	Public ReadOnly Property LocalDBPath() As String
		Get
			Dim ret As String = ""

			If Environment.OSVersion.Version.Major < 6 Then
				ret = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\melrevik GmbH\MultiBaseCS\LocalDB"
			Else
				ret = Environment.ExpandEnvironmentVariables("%PUBLIC%\melrevik GmbH\MultiBaseCS\LocalDB").ToString
			End If

			Try
				If IO.Directory.Exists(ret) = False Then
					IO.Directory.CreateDirectory(ret)
				End If
			Catch ex As Exception

			End Try

			Return ret
		End Get
	End Property

	''' <summary>
	''' Takes the parent of the common documents folder (C:\Users\Public\Documents gives
	''' C:\Users\Public\), then appends a vendor folder and an application folder and creates each
	''' one if it is missing. Every read may create directories, and creation errors are not caught
	''' here. The result always ends in a backslash, so callers append file names directly.
	''' </summary>
	Public ReadOnly Property INIFile_Folder_CommonDocuments() As String
		Get
			Dim Docs As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
			' Mono on Linux has no public documents folder; the user's profile stands in for it.
			If Docs = "" Then Docs = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Documents")
			Dim ret As String = (New IO.DirectoryInfo(Docs)).Parent.FullName
			If ret.EndsWith("\") = False Then
				ret &= "\"
			End If

			ret &= "melrevik GmbH"

			If IO.Directory.Exists(ret) = False Then
				IO.Directory.CreateDirectory(ret)
			End If

			If ret.EndsWith("\") = False Then
				ret &= "\"
			End If

			ret &= "MultiBaseCS"

			If IO.Directory.Exists(ret) = False Then
				IO.Directory.CreateDirectory(ret)
			End If

			If ret.EndsWith("\") = False Then
				ret &= "\"
			End If

			Return ret
		End Get
	End Property

	''' <summary>
	''' The admin file is only looked for next to AppPath. The property returns "" when it is
	''' absent, and INIFileData treats that as having no admin file.
	''' </summary>
	Public ReadOnly Property INIFile_Admin() As String
		Get
			Dim IniFile As String

			Dim AppPath As String = Me.AppPath
			If AppPath.EndsWith("\") = False Then
				AppPath &= "\"
			End If
			IniFile = AppPath & cIniName_MultiBaseCS_Admin

			If System.IO.File.Exists(IniFile) = True Then
				Return IniFile
			Else
				Return ""
			End If
		End Get
	End Property

	''' <summary>
	''' The lookup checks the shared documents folder before AppPath and returns "" if neither has
	''' the file. A copy in the shared folder therefore hides the one beside the program.
	''' </summary>
	Public ReadOnly Property INIFile() As String
		Get
			Dim sIniFile As String

			sIniFile = INIFile_Folder_CommonDocuments & cIniName_MultiBaseCS

			If System.IO.File.Exists(sIniFile) = True Then
				Return sIniFile
			Else
				Dim AppPath As String = Me.AppPath
				If AppPath.EndsWith("\") = False Then
					AppPath &= "\"
				End If
				sIniFile = AppPath & cIniName_MultiBaseCS

				If System.IO.File.Exists(sIniFile) = True Then
					Return sIniFile
				Else
					Return ""
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Never checks whether the file exists, so it gives the location where the file is to be
	''' created or written, unlike INIFile_BirdBase_Brief.
	''' </summary>
	Public ReadOnly Property INIFile_BirdBase_Brief_Filename() As String
		Get
			Return INIFile_Folder_CommonDocuments & cIniName_BirdBase
		End Get
	End Property

	''' <summary>
	''' Uses the same two-step lookup as INIFile: shared documents folder first, then AppPath, and
	''' "" if neither has the file.
	''' </summary>
	Public ReadOnly Property INIFile_BirdBase_Brief() As String
		Get
			Dim IniFile As String

			IniFile = INIFile_Folder_CommonDocuments & cIniName_BirdBase

			If System.IO.File.Exists(IniFile) = True Then
				Return IniFile
			Else
				Dim AppPath As String = Me.AppPath
				If AppPath.EndsWith("\") = False Then
					AppPath &= "\"
				End If
				IniFile = AppPath & cIniName_BirdBase

				If System.IO.File.Exists(IniFile) = True Then
					Return IniFile
				Else
					Return ""
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Default property of the class. It opens the file anew on each call and returns DefaultValue
	''' untouched if no file is found.
	''' </summary>
	Default Public ReadOnly Property INIFile_BirdBase_Brief_GetSetting(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
		Get
			Dim IniFile As String = INIFile_BirdBase_Brief
			If System.IO.File.Exists(IniFile) = True Then
				Dim objINI As New clsINIFile(IniFile)

				Return objINI.GetSetting(Section, Key, DefaultValue)
			Else
				Return DefaultValue
			End If
		End Get
	End Property

	''' <summary>
	''' Reads the text for one language from a section in which each language is a key. The result
	''' is trimmed, and each literal two-character "\n" becomes a real line break, so "Hallo\nWelt"
	''' comes back as two lines.
	''' </summary>
	Public ReadOnly Property INIFile_BirdBase_Brief_GetSetting_Sprache(ByVal Section As String, ByVal ID_Sprache As clsEnums.eSprache, ByVal DefaultValue As String) As String
		Get
			Dim tmp As String = ""
			Dim IniFile As String = INIFile_BirdBase_Brief

			If System.IO.File.Exists(IniFile) = True Then
				Dim objINI As New clsINIFile(IniFile)
				'------------------------------------------------------------------------------------------------------------------
				Select Case ID_Sprache
					Case clsEnums.eSprache.German
						tmp = objINI.GetSetting(Section, "German", "##")
					Case clsEnums.eSprache.English
						tmp = objINI.GetSetting(Section, "English", "##")
					Case clsEnums.eSprache.French
						tmp = objINI.GetSetting(Section, "French", "##")
					Case clsEnums.eSprache.Spanish
						tmp = objINI.GetSetting(Section, "Spanish", "##")
				End Select

				' Fallback chain: requested language, then English, then German, then
				' DefaultValue. For example, asking for French when only German is present yields
				' "##", then "##", then the German text. A stored value of exactly "##" is treated
				' as missing.
				If tmp.Trim = "##" Then
					tmp = objINI.GetSetting(Section, "English", "##")
				End If
				If tmp.Trim = "##" Then
					tmp = objINI.GetSetting(Section, "German", "##")
				End If
				' When the file exists, DefaultValue also goes through the trim and "\n"
				' replacement. The missing-file branch returns it raw.
				If tmp.Trim = "##" Then
					tmp = DefaultValue
				End If
				'------------------------------------------------------------------------------------------------------------------
				Return tmp.Trim.Replace("\n", vbNewLine)
			Else
				Return DefaultValue
			End If
		End Get
	End Property


	''' <summary>
	''' The returned structure is a copy, but its ConnectionStrings is the same list object as the
	''' cached one, so changing that list changes the cache.
	''' </summary>
	Public ReadOnly Property INIFileData() As udtIniData
		Get
			' The cache is keyed on the resolved file paths, compared case-insensitively and
			' trimmed. Editing a file's content while its path stays the same is not picked up;
			' call ResetIniFileData first to force a reload.
			' Nothing is loaded yet while ConnectionStrings is Nothing, also when no INI file exists ("").
			If _IniFileData_Loaded.ConnectionStrings IsNot Nothing AndAlso _IniFile_Loaded.Trim.ToLower = INIFile.Trim.ToLower AndAlso _IniFile_Admin_Loaded.Trim.ToLower = INIFile_Admin.Trim.ToLower Then
				Return _IniFileData_Loaded
			Else
				Dim oData As New udtIniData

				' Clears the cache before building, so if loading throws, the next call starts
				' over instead of returning half-filled data.
				ResetIniFileData()
				' Must come before SetIniData, which clears and adds to ConnectionStrings and
				' would fail on a Nothing list.
				ClearIniFileData(oData)

				If IO.File.Exists(INIFile) = True Then
					SetIniData(INIFile, oData)
				End If

				' The admin file is read second so that any non-empty value it holds overrides the
				' main file.
				If IO.File.Exists(INIFile_Admin) = True Then
					SetIniData(INIFile_Admin, oData)
				End If

				_IniFileData_Loaded = oData
				' Stores the paths that were read so the next call can match them and return the
				' cache.
				_IniFile_Loaded = INIFile
				_IniFile_Admin_Loaded = INIFile_Admin

				Return _IniFileData_Loaded
			End If
		End Get
	End Property

	''' <summary>
	''' Reads both the [Default] and [Admin] sections of the given file into oData. Only fields
	''' whose key has a non-empty value are overwritten, so a second call layers its values over the
	''' first.
	''' </summary>
	Private Sub SetIniData(ByVal sIniFile As String, ByRef oData As udtIniData)
		' One parser is reused for every connection value. Each successful FromData replaces its
		' ConnectionString, which is copied out at once.
		Dim Daten As New clsUDLData

		Dim ini As New clsINIFile(sIniFile)
		Dim tmp As String = ""

		'UDL-Datei suchen (und auslesen...
		tmp = ini.GetSetting("Default", "UDL-Datei", "")
		' "Verbindung Datenbank" takes precedence over "UDL-Datei" when both are set; the license
		' and reference keys below follow the same pattern.
		If ini.GetSetting("Default", "Verbindung Datenbank", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "Verbindung Datenbank", "")
		End If

		If tmp.Trim <> "" Then
			' If parsing fails, the field keeps its earlier value, either "" or the one from a
			' file read before.
			If Daten.FromData(tmp) = True Then
				oData.Default_ConnectionString_DataBase = Daten.ConnectionString
			Else
			End If
		End If


		tmp = ""
		tmp = ini.GetSetting("Default", "Lizenz UDL-Datei", "")
		If ini.GetSetting("Default", "Verbindung Lizenz", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "Verbindung Lizenz", "")
		End If

		If tmp.Trim <> "" Then
			If Daten.FromData(tmp) = True Then
				oData.Default_ConnectionString_License = Daten.ConnectionString
			Else
			End If
		End If

		tmp = ""
		tmp = ini.GetSetting("Default", "Referenz UDL-Datei", "")
		If ini.GetSetting("Default", "Verbindung Referenz", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "Verbindung Referenz", "")
		End If

		If tmp.Trim <> "" Then
			If Daten.FromData(tmp) = True Then
				oData.Default_ConnectionString_Referenz = Daten.ConnectionString
			Else
			End If
		End If

		tmp = ""
		tmp = ini.GetSetting("Default", "Bilderverzeichnis", "")
		If tmp.Trim <> "" Then
			oData.Default_PicturePath = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Default", "SyncFilesInBackground", "")
		If tmp.Trim <> "" Then
			' Any value other than "0" or "1" is ignored.
			Select Case tmp.Trim
				Case "0" : oData.Default_SyncFilesInBackground = "0"
				Case "1" : oData.Default_SyncFilesInBackground = "1"
			End Select
		End If

		tmp = ""
		tmp = ini.GetSetting("Default", "Kartenmodus", "")
		If tmp.Trim <> "" Then
			' A non-numeric value is ignored and the earlier value stays.
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmp.Trim) Then
				oData.Default_Kartenmodus = CInt(tmp.Trim)
			End If
		End If

		' Six keys are checked, and the last non-empty one wins: plain, _Oracle, Verbindung, then
		' the same three with Encrypted. If both WebTileServerCache and
		' WebTileServerCacheEncrypted are set, the decoded Encrypted value is used.
		tmp = ""
		tmp = ini.GetSetting("Default", "WebTileServerCache", "")
		If ini.GetSetting("Default", "WebTileServerCache_Oracle", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "WebTileServerCache_Oracle", "")
		End If
		If ini.GetSetting("Default", "Verbindung WebTileServerCache", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "Verbindung WebTileServerCache", "")
		End If

		If ini.GetSetting("Default", "WebTileServerCacheEncrypted", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "WebTileServerCacheEncrypted", "")
			' Values from the Encrypted keys go through FromBase64 before FromData parses them.
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If
		If ini.GetSetting("Default", "WebTileServerCacheEncrypted_Oracle", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "WebTileServerCacheEncrypted_Oracle", "")
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If
		If ini.GetSetting("Default", "Verbindung WebTileServerCacheEncrypted", "").Trim <> "" Then
			tmp = ini.GetSetting("Default", "Verbindung WebTileServerCacheEncrypted", "")
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If

		If tmp.Trim <> "" Then
			If Daten.FromData(tmp) = True Then
				oData.Default_ConnectionString_WebTileServerCache = Daten.ConnectionString
			Else
			End If
		End If

		tmp = ""
		tmp = ini.GetSetting("Default", "WebTileFileCache", "")
		If tmp.Trim <> "" Then
			oData.Default_WebTileFileCache = tmp.Trim
		End If

		'------------------------------------------------------------------------------------------------------------------------------------------------------------
		tmp = ""
		tmp = ini.GetSetting("Admin", "Bilderverzeichnis", "")
		If tmp.Trim <> "" Then
			oData.Admin_PicturePath = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "SyncFilesInBackground", "")
		If tmp.Trim <> "" Then
			Select Case tmp.Trim
				Case "0" : oData.Admin_SyncFilesInBackground = "0"
				Case "1" : oData.Admin_SyncFilesInBackground = "1"
			End Select
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "Referenz UDL-Datei", "")
		If ini.GetSetting("Admin", "Verbindung Referenz", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "Verbindung Referenz", "")
		End If

		If tmp.Trim <> "" Then
			If Daten.FromData(tmp) = True Then
				oData.Admin_ConnectionString_Referenz = Daten.ConnectionString
			Else
			End If
		End If

		' The [Admin] section uses the same six-key precedence as [Default].
		tmp = ini.GetSetting("Admin", "WebTileServerCache", "")
		If ini.GetSetting("Admin", "WebTileServerCache_Oracle", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "WebTileServerCache_Oracle", "")
		End If

		If ini.GetSetting("Admin", "Verbindung WebTileServerCache", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "Verbindung WebTileServerCache", "")
		End If

		If ini.GetSetting("Admin", "WebTileServerCacheEncrypted", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "WebTileServerCacheEncrypted", "")
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If
		If ini.GetSetting("Admin", "WebTileServerCacheEncrypted_Oracle", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "WebTileServerCacheEncrypted_Oracle", "")
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If
		If ini.GetSetting("Admin", "Verbindung WebTileServerCacheEncrypted", "").Trim <> "" Then
			tmp = ini.GetSetting("Admin", "Verbindung WebTileServerCacheEncrypted", "")
			tmp = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(tmp)
		End If

		If tmp.Trim <> "" Then
			If Daten.FromData(tmp) = True Then
				oData.Admin_ConnectionString_WebTileServerCache = Daten.ConnectionString
			Else
			End If
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "WebTileFileCache", "")
		If tmp.Trim <> "" Then
			oData.Admin_WebTileFileCache = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoAutoCheckUpdate", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoAutoCheckUpdate = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoSplashScreen", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoSplashScreen = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoDataBaseConnectionDialog", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoDataBaseConnectionDialog = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoShowServerName", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoShowServerName = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoShowUserList", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoShowUserList = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoBrowserConnection", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoBrowserConnection = tmp.Trim
		End If

		tmp = ""
		tmp = ini.GetSetting("Admin", "NoLastDataBaseList", "")
		If tmp.Trim <> "" Then
			oData.Admin_NoLastDataBaseList = tmp.Trim
		End If

		'----------------------------------------------------------
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Explorer", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Explorer = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_RaeumlicheEinheiten", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_RaeumlicheEinheiten = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_BilderUndDokumente", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_BilderUndDokumente = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Korrekturliste", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Korrekturliste = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_BatBase", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_BatBase = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Karte", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Karte = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Kartenexport", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Kartenexport = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Etikettendruck", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Etikettendruck = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Erweiterungen", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Erweiterungen = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Fischkataster", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Fischkataster = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_MonitoringWolf", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_MonitoringWolf = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_FFHMonitoring", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_FFHMonitoring = tmp.Trim
		End If
		tmp = ""
		tmp = ini.GetSetting("Admin", "ExcludeModul_Referenzlistenpflege", "")
		If tmp.Trim <> "" Then
			oData.Admin_ExcludeModul_Referenzlistenpflege = tmp.Trim
		End If

		'Proxy
		tmp = ""
		tmp = ini.GetSetting("Proxy", "ProxyURL", "")
		If tmp.Trim <> "" Then
			' Proxy strings are stored untrimmed, unlike the path settings.
			oData.ProxyURL = tmp
		End If
		'weil 1.10.1 ProxyAdresse statt ProxyURL habe...
		tmp = ""
		' Read after ProxyURL, so ProxyAdresse wins when both are present.
		tmp = ini.GetSetting("Proxy", "ProxyAdresse", "")
		If tmp.Trim <> "" Then
			oData.ProxyURL = tmp
		End If

		tmp = ""
		tmp = ini.GetSetting("Proxy", "ProxyUsername", "")
		If tmp.Trim <> "" Then
			oData.ProxyUsername = tmp
		End If
		tmp = ""
		tmp = ini.GetSetting("Proxy", "ProxyPassword", "")
		If tmp.Trim <> "" Then
			oData.ProxyPassword = tmp
		End If
		tmp = ""
		tmp = ini.GetSetting("Proxy", "ProxyModus", "")
		If tmp.Trim <> "" Then
			' A non-numeric value leaves ProxyModus, and likewise ProxyPort below, at 0 or at the
			' earlier file's value.
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmp.Trim()) = True Then
				oData.ProxyModus = CInt(tmp.Trim)
			Else
			End If
		End If
		tmp = ""
		tmp = ini.GetSetting("Proxy", "ProxyPort", "")
		If tmp.Trim <> "" Then
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(tmp.Trim()) = True Then
				oData.ProxyPort = CInt(tmp.Trim)
			Else
			End If
		End If


		'ConnectionStrings....
		For i As Integer = 1 To 500
			tmp = ini.GetSetting("ConnectionStrings", CStr(i), "")
			If tmp.Trim = "" Then
				Continue For
			Else
				If tmp.Contains("|") = True Then
					oData.ConnectionStrings.Clear()
				Else
					Continue For
				End If
			End If
		Next

		For i As Integer = 1 To 500
			tmp = ini.GetSetting("ConnectionStringsEncrypted", CStr(i), "")
			If tmp.Trim = "" Then
				Continue For
			Else
				If tmp.Contains("|") = True Then
					oData.ConnectionStrings.Clear()
				Else
					Continue For
				End If
			End If
		Next
		'----------------------------------------------------------------------------------------------------------------------
		'Unencrypted
		Dim Caption As String = ""
		Dim ConnectionString As String = ""
		Dim oEntry As udtConnectionStringData
		For i As Integer = 1 To 500
			tmp = ini.GetSetting("ConnectionStrings", CStr(i), "")
			If tmp.Trim = "" Then
				Continue For
			Else

				If tmp.Contains("|") = True Then
					' Splits at the first "|": "Office | Provider=X;Data Source=Y" gives caption
					' "Office", and any later "|" stays in the connection text.
					Dim idx As Integer = tmp.IndexOf("|")

					Caption = tmp.Substring(0, idx).Trim
					ConnectionString = tmp.Substring(idx + 1).Trim
					If Daten.FromData(ConnectionString) = True Then

						ConnectionString = Daten.ConnectionString

						oEntry = New udtConnectionStringData
						oEntry.Caption = Caption
						oEntry.ConnectionString = ConnectionString

						' On duplicate captions the first entry is kept. The plain section runs
						' before the encrypted one, so a plain entry wins over an encrypted one
						' with the same caption.
						If oData.ConnectionStrings.ContainsKey(Caption.Trim) = False Then
							oData.ConnectionStrings.Add(Caption.Trim, oEntry)
						End If
					Else
					End If
				Else
					Continue For
				End If
			End If
		Next
		'----------------------------------------------------------------------------------------------------------------------
		'Encrypted
		For i As Integer = 1 To 500
			tmp = ini.GetSetting("ConnectionStringsEncrypted", CStr(i), "")
			If tmp.Trim = "" Then
				Continue For
			Else
				If tmp.Contains("|") = True Then
					Dim idx As Integer = tmp.IndexOf("|")

					Caption = tmp.Substring(0, idx).Trim
					ConnectionString = tmp.Substring(idx + 1).Trim
					' Decoded before parsing. An entry that fails to parse is skipped and adds no
					' caption.
					ConnectionString = NORNERIO.Standard.Components.clsGlobalFunctions.FromBase64(ConnectionString)
					If Daten.FromData(ConnectionString) = True Then

						ConnectionString = Daten.ConnectionString

						oEntry = New udtConnectionStringData
						oEntry.Caption = Caption
						oEntry.ConnectionString = ConnectionString

						If oData.ConnectionStrings.ContainsKey(Caption.Trim) = False Then
							oData.ConnectionStrings.Add(Caption.Trim, oEntry)
						End If
					Else
					End If
				Else
					Continue For
				End If
			End If
		Next
	End Sub

	Public Property AppType() As clsEnums.eAppType
		Get
			Return _AppType
		End Get
		Set(ByVal value As clsEnums.eAppType)
			' Returns early on an equal value, so setting the current type raises no event.
			If value = _AppType Then Exit Property

			_AppType = value
			RaiseEvent ApplicationType_Changed()
		End Set
	End Property

	Public Property AppEdition() As clsEnums.eAppEdition
		Get
			' If the open database's name contains the checked word in any letter case, or the
			' add-in setting shows that module, the fixed edition is returned no matter what the
			' stored value or CanChangeAppEdition is.
			If _App IsNot Nothing Then
				If _App.Database.DataBaseName.ToLower.Contains("birdbase") Then
					Return clsEnums.eAppEdition.BirdBase
				Else
					If _App.Optionen.AddInSettings.IsShowModul_BirdBase = True Then
						Return clsEnums.eAppEdition.BirdBase
					Else
						Return _AppEdition
					End If
				End If
			End If

			Return _AppEdition
		End Get
		Set(ByVal value As clsEnums.eAppEdition)
			' The setter compares against the stored _AppEdition rather than the getter's result,
			' so a set can succeed while the getter still reports the derived edition.
			If _CanChangeAppEdition = False Then Exit Property

			If value = _AppEdition Then Exit Property

			_AppEdition = value
			RaiseEvent ApplicationEdition_Changed()
		End Set
	End Property

	Public ReadOnly Property AppTypeText() As String
		Get
			' Any type other than these three yields "".
			Select Case _AppType
				Case clsEnums.eAppType.Home
					Return "MultiBaseCS: Home"
				Case clsEnums.eAppType.Professional
					Return "MultiBaseCS: Professional"
				Case clsEnums.eAppType.Server
					Return "MultiBaseCS: Server"
			End Select

			Return ""
		End Get
	End Property

	Public ReadOnly Property AppTypeTextWithVersion() As String
		Get
			Select Case _AppType
				Case clsEnums.eAppType.Home
					Return "MultiBaseCS Home (" & Version & ")"
				Case clsEnums.eAppType.Professional
					Return "MultiBaseCS Professional (" & Version & ")"
				Case clsEnums.eAppType.Server
					Return "MultiBaseCS Server (" & Version & ")"
			End Select

			Return ""
		End Get
	End Property

	Public ReadOnly Property AppTitle() As String
		Get
			Return "MultiBaseCS"
		End Get
	End Property

	''' <summary>
	''' A 32-bit process gets Pdfium\x86 under AppPath. Because Any_CPU is fixed at True, a 64-bit
	''' process always gets Pdfium\x64. The path has no trailing backslash.
	''' </summary>
	Public ReadOnly Property PdfiumReferencePath() As String
		Get
			Dim Any_CPU As Boolean = True

			Dim cPath As String = Me.AppPath
			If cPath.EndsWith("\") = False Then
				cPath &= "\"
			End If

			Dim is_64bit_process As Boolean = Environment.Is64BitProcess
			If is_64bit_process = False Then
				Return cPath & "Pdfium\x86"
			Else
				If is_64bit_process = Any_CPU Then
					Return cPath & "Pdfium\x64"
				End If
			End If

			Return ""
		End Get
	End Property

	''' <summary>
	''' INIFileData calls this before every reload. Callers use it to force a reload after changing
	''' INI content at an unchanged path.
	''' </summary>
	Public Sub ResetIniFileData()
		_IniFileData_Loaded = Nothing
		_IniFile_Loaded = ""
		_IniFile_Admin_Loaded = ""
	End Sub
	''' <summary>
	''' Makes a new list on each call, so a rebuilt structure never shares its connection list with
	''' an earlier cached one.
	''' </summary>
	Private Sub ClearIniFileData(ByRef oData As udtIniData)
		oData.ConnectionStrings = New SortedList(Of String, udtConnectionStringData)

		oData.Default_Kartenmodus = 0
		oData.Default_PicturePath = ""
		oData.Default_ConnectionString_DataBase = ""
		oData.Default_ConnectionString_License = ""
		oData.Default_ConnectionString_Referenz = ""
		oData.Default_ConnectionString_WebTileServerCache = ""
		oData.Default_WebTileFileCache = ""
		oData.Default_SyncFilesInBackground = ""

		oData.Admin_PicturePath = ""
		oData.Admin_WebTileFileCache = ""
		oData.Admin_ConnectionString_WebTileServerCache = ""
		oData.Admin_ConnectionString_Referenz = ""
		oData.Admin_SyncFilesInBackground = ""

		oData.ProxyModus = 0
		oData.ProxyPort = 0
		oData.ProxyPassword = ""
		oData.ProxyURL = ""
		oData.ProxyUsername = ""

		oData.Admin_ExcludeModul_BatBase = ""
		oData.Admin_ExcludeModul_BilderUndDokumente = ""
		oData.Admin_ExcludeModul_Erweiterungen = ""
		oData.Admin_ExcludeModul_Etikettendruck = ""
		oData.Admin_ExcludeModul_Explorer = ""
		oData.Admin_ExcludeModul_FFHMonitoring = ""
		oData.Admin_ExcludeModul_Fischkataster = ""
		oData.Admin_ExcludeModul_Karte = ""
		oData.Admin_ExcludeModul_Kartenexport = ""
		oData.Admin_ExcludeModul_Korrekturliste = ""
		oData.Admin_ExcludeModul_MonitoringWolf = ""
		oData.Admin_ExcludeModul_RaeumlicheEinheiten = ""
		oData.Admin_ExcludeModul_Referenzlistenpflege = ""
	End Sub

End Class
