' Gathers the application object's public state and its lazily created helper objects: database,
' version, user, rights, map, licensing and the other sub-objects, each built on first access and
' then reused. Most helpers receive this instance, so they can reach each other through it. For
' example, Database pulls its settings from Version, System and User each time it is read.
' Settings such as the AuthServer tokens and export GUID lists are kept in the registry through
' NetObjects.Registry under the application title and cRegistryName. GUID_Application keeps a
' per-installation GUID in two hidden, read-only files in the common documents folder and
' recreates both when they fail the check.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Windows.Forms

Imports NORNERIO.Standard.Components

''' <summary>
'''Haupt Applikations - Klasse, mit allen untergeordneten Klassen
''' </summary>
''' <remarks></remarks>
Partial Public Class clsApplication

#Region "Events"
    '''<summary>Wird ausgelöst wenn eine langlaufend Funktion beendet ist. Anschließend kann auf einem Server z.B. die ##NF-Version aktualisiert werden</summary>
    Public Event DoEnd As DoEndEventHandler
    '''<summary>Tritt auf wenn Referenzdaten aktuallisiert werden. z.B. Dateien auf der Festplatte abgespeichert, oder auf FTP-Server kopiert werden müssen</summary>
    Public Event ImportReferenzData As ImportReferenzDataEventHandler
#End Region

#Region "Dependency"

#End Region

#Region "Commen functions"
    '''<summary>WebTileMap für Strassen, Verwaltungsgrenzen, etc.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property WebTileMapsContextMenus As New List(Of clsWebTileMapContextMenu)
    '''<summary>WebTileMap für Mobilfunk,WLAN,etc.</summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property WebTileOverlayContextMenus As New List(Of clsWebTileMapContextMenu)

    ''' <summary>X_als WGS84</summary>
    Public Property Copy_xWGS84 As Double
    ''' <summary>Y_als WGS84</summary>
    Public Property Copy_yWGS84 As Double
    ''' <summary>Toleranz für Such analysen in Kopierfunktionen</summary>
    Public Property Copy_ID_Toleranz As Integer
    ''' <summary>Geometry Objects zum kopieren (2)</summary>
    Public Property Copy_Geometry As NetTopologySuite.Geometries.Geometry

    Public Property TestLauf As Boolean

    ''' <summary>
    ''' Loaded once from NetObjects.Referenz and cached in _SumIDVersion, where -1 means not yet
    ''' loaded. Setting the field back to -1 makes the next read fetch it again.
    ''' </summary>
    Public ReadOnly Property SumIDVersion As Long
        Get
            If _SumIDVersion = -1 Then _SumIDVersion = NetObjects.Referenz.SumIDVersion
            Return _SumIDVersion
        End Get
    End Property

    '######## AuthServer ####################################################################################################################
    Public ReadOnly Property UseLogin
        Get
            ' A fresh clsUser is built and its admin data loaded on every read, and nothing is
            ' cached. The answer always reflects the stored admin settings, but each access costs
            ' a load.
            Dim User = New clsUser(Me)
            User.LoadAdmin()
            Return User.UseLogin
        End Get
    End Property

    Public Property AuthServer_AccessTokenExpires As Long
    Public Property AuthServer_CancelRefresh As Boolean

    ''' <summary>
    ''' The getter returns an empty string when the registry value is missing and trims whitespace.
    ''' The setter stores the value as given, so a value saved with spaces reads back trimmed.
    ''' </summary>
    Public Property AuthServer_AccessToken As String
        Get
            Return NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_AccessToken", "").Trim
        End Get
        Set(value As String)
            NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_AccessToken", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored and read the same way as the access token, under its own registry key.
    ''' </summary>
    Public Property AuthServer_RefreshToken As String
        Get
            Return NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_RefreshToken", "").Trim
        End Get
        Set(value As String)
            NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_RefreshToken", value)
        End Set
    End Property

    ''' <summary>
    ''' Stored and read the same way as the tokens, under the key AuthServer_UserName.
    ''' </summary>
    Public Property AuthServer_UserName As String
        Get
            Return NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_UserName", "").Trim
        End Get
        Set(value As String)
            NetObjects.Registry.Save34uFormSetting(Version.AppTitle, cRegistryName, "AuthServer_UserName", value)
        End Set
    End Property

    Public ReadOnly Property HasWebTileOverlays
        Get
            ' Only the first overlay menu that has a ContextMenuStrip decides the result. If that
            ' strip has no items, the loop returns False without looking at later menus. If no
            ' menu has a strip, the result is also False.
            For Each WebTileOverlayContextMenu As clsWebTileMapContextMenu In WebTileOverlayContextMenus
                If WebTileOverlayContextMenu.ContextMenuStrip IsNot Nothing Then
                    Return WebTileOverlayContextMenu.ContextMenuStrip.Items.Count > 0
                End If
            Next
            Return False
        End Get
    End Property

    '''<summary>Gibt die zusätzliche Texte im Titelleiste des Programms zurück</summary>
    Public ReadOnly Property AppWindowExtraText
        Get
            Dim Result As String = ""
            ' The edition suffix is chosen first and then appended to the app-type label. For
            ' example, BirdBase without the AllowEditBirdBaseOrte right on a Home install gives
            ' "Home-Edition «BirdBase für Beringer»". Any other edition gets no suffix.
            Select Case Version.AppEdition
                Case clsEnums.eAppEdition.BirdBase
                    If UserRights.AllowEditBirdBaseOrte = False Then
                        Result = " «BirdBase für Beringer»"
                    Else
                        Result = " «Beringungszentrale»"
                    End If
            End Select
            Select Case Version.AppType
                Case clsEnums.eAppType.Home
                    Return "Home-Edition" & Result
                Case clsEnums.eAppType.Professional
                    Return "Professional-Edition" & Result
                Case clsEnums.eAppType.Server
                    Return "Server-Edition" & Result
                ' An unknown AppType returns an empty string, dropping any BirdBase suffix that
                ' was already computed.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has no initializer here, so it is Nothing until some caller assigns a list.
    ''' </summary>
    Public Property Messages_HasShown As List(Of Integer)

    ''' <summary>
    ''' Each read checks the stored GUID from scratch and nothing is cached. The GUID file must
    ''' decrypt to a valid GUID. The checksum file must hold the encrypted string "GUID|creation
    ''' time|last write time" (UTC, dd.MM.yyyy HH:mm:ss) for that same file. Copying, recreating or
    ''' rewriting the GUID file changes its timestamps, so the comparison fails. If any check fails,
    ''' both files are deleted and regenerated.
    ''' </summary>
    Public ReadOnly Property GUID_Application As String
        Get
            Dim GuidIsValid As Boolean = True
            Dim GuidFilePath As String = ""
            Dim GuidFileChecksumPath As String = ""
            Dim GuidChecksumPath As FileInfo
            Dim GuidArrayStr() As String
            Dim LastModificationTimeUtc As DateTime
            Dim CreateTimeUtc As DateTime

            Dim FileDataStr As String = ""
            Dim CompareData As String = ""
            Dim FormatedGUID As String = ""
            Dim NewGuidStr As String = ""

            GuidFilePath = Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid"
            If Not File.Exists(GuidFilePath) Then GuidIsValid = False
            If GuidIsValid Then
                GuidArrayStr = File.ReadAllLines(GuidFilePath)
                ' An empty GUID file leaves FormatedGUID empty, and the IsGUID check below then
                ' marks the file as invalid.
                If GuidArrayStr.Count > 0 Then
                    FormatedGUID = clsGlobalFunctions.Decrypt(GuidArrayStr(0))
                End If
                If Not clsGlobalFunctions.IsGUID(FormatedGUID) Then
                    GuidIsValid = False
                Else
                    ' The GUID is normalised to the standard format before it goes into the
                    ' checksum string, so the comparison matches the format used when the checksum
                    ' was written.
                    FormatedGUID = clsGlobalFunctions.FormatGUID_Std(FormatedGUID)
                End If
            End If

            If GuidIsValid Then

                GuidChecksumPath = New FileInfo(GuidFilePath)
                LastModificationTimeUtc = GuidChecksumPath.LastWriteTimeUtc
                CreateTimeUtc = GuidChecksumPath.CreationTimeUtc

                FileDataStr = FormatedGUID & "|" & CreateTimeUtc.ToString("dd.MM.yyyy HH:mm:ss") & "|" & LastModificationTimeUtc.ToString("dd.MM.yyyy HH:mm:ss")
                FileDataStr = clsGlobalFunctions.Encrypt(FileDataStr)

                If File.Exists(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum") Then
                    Try
                        ' Any exception while reading the first line leaves CompareData empty, so
                        ' an unreadable checksum file is handled by the comparison below like a
                        ' missing one.
                        CompareData = File.ReadLines(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum")(0)
                    Catch ex As Exception
                        CompareData = ""
                    End Try
                End If

                If CompareData <> FileDataStr Then GuidIsValid = False
            End If

            If Not GuidIsValid Then
                If File.Exists(GuidFilePath) Then
                    ' The files are created ReadOnly and Hidden. Their attributes are reset to
                    ' Normal first so that File.Delete can remove them.
                    File.SetAttributes(GuidFilePath, FileAttributes.Normal)
                    File.Delete(GuidFilePath)
                End If
                If File.Exists(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum") Then
                    File.SetAttributes(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum", FileAttributes.Normal)
                    File.Delete(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum")
                End If
            End If

            If GuidIsValid Then
                Return FormatedGUID
            Else
                ' A replacement GUID comes from clsGlobalFunctions.GetApplicationGUID and must
                ' pass IsGUID. Otherwise no files are written and an empty string is returned, so
                ' the next read tries again.
                FormatedGUID = clsGlobalFunctions.GetApplicationGUID("MultiBaseCS", "")
                FormatedGUID = clsGlobalFunctions.FormatGUID_Std(FormatedGUID)
                If clsGlobalFunctions.IsGUID(FormatedGUID) Then
                    NewGuidStr = clsGlobalFunctions.Encrypt(FormatedGUID)
                    'New File
                    Dim SW As New StreamWriter(GuidFilePath, False)
                    SW.WriteLine(NewGuidStr)
                    SW.Close()
                    SW.Dispose()
                    ' The attributes are set only after the writer is closed. The file's
                    ' timestamps are then read for the checksum, so the next validation sees the
                    ' same creation and write times.
                    File.SetAttributes(GuidFilePath, FileAttributes.ReadOnly Or FileAttributes.Hidden)

                    'Neue CheckSum Datei erstellen
                    GuidChecksumPath = New FileInfo(GuidFilePath)
                    LastModificationTimeUtc = GuidChecksumPath.LastWriteTimeUtc
                    CreateTimeUtc = GuidChecksumPath.CreationTimeUtc

                    FileDataStr = FormatedGUID & "|" & CreateTimeUtc.ToString("dd.MM.yyyy HH:mm:ss") & "|" & LastModificationTimeUtc.ToString("dd.MM.yyyy HH:mm:ss")
                    FileDataStr = clsGlobalFunctions.Encrypt(FileDataStr)

                    ' The checksum file is written last. If the process stops before this point,
                    ' the next read finds no checksum, fails validation and regenerates both
                    ' files.
                    SW = New StreamWriter(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum", False)
                    SW.WriteLine(FileDataStr)
                    SW.Close()
                    SW.Dispose()
                    File.SetAttributes(Version.INIFile_Folder_CommonDocuments & "MultiBaseCS.guid.checksum", FileAttributes.ReadOnly Or FileAttributes.Hidden)
                    Return FormatedGUID
                Else
                    Return ""
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ExcludeGMapMaps As List(Of String)
        Get
            ' The list is built once through NetObjects.Functions and cached. Setting
            ' _ExcludeGMapMaps to Nothing forces a rebuild on the next read.
            If _ExcludeGMapMaps Is Nothing Then
                _ExcludeGMapMaps = NetObjects.Functions.GetExcludeGMapMaps(Me)
            End If
            Return _ExcludeGMapMaps
        End Get
    End Property

    Public ReadOnly Property ApplicationConfigItems As DataSet
        Get
            ' The query runs against the database on every read, returning a new DataSet each
            ' time. Grouping by ID_Config with MIN keeps one row per configuration even when
            ' several tblUserRefList rows match it.
            Dim TempDataSet As DataSet = Database.GetDataset("SELECT MIN(ID_Config) AS ID_Config, MIN(tblUserRefList.ItemValue) AS Bezeichnung FROM tblApplicationConfig INNER JOIN tblUserRefList ON tblApplicationConfig.ID_Config = tblUserRefList.ID_URef GROUP BY ID_Config")
            Return TempDataSet
        End Get
    End Property

#End Region

#Region "Proxy classes"
    Public ReadOnly Property ShapeInfo As clsApplication_ShapeInfo
        Get
            ' Like the other helper properties below, the object is created on first access with
            ' this instance and then reused for the lifetime of this object.
            If _Application_ShapeInfo Is Nothing Then
                _Application_ShapeInfo = New clsApplication_ShapeInfo(Me)
            End If
            Return _Application_ShapeInfo
        End Get
    End Property

    Public ReadOnly Property Parameter As clsApplication_Parameters
        Get
            If _Application_Parameters Is Nothing Then
                _Application_Parameters = New clsApplication_Parameters(Me)
            End If
            Return _Application_Parameters
        End Get
    End Property

    Public ReadOnly Property AuthService As clsAuthService
        Get
            If _AuthService Is Nothing Then
                _AuthService = New clsAuthService(Me)
            End If
            Return _AuthService
        End Get
    End Property


    Public ReadOnly Property Optionen As clsOptionen
        Get
            If _Application_Optionen Is Nothing Then
                _Application_Optionen = New clsOptionen(Me)
            End If
            Return _Application_Optionen
        End Get
    End Property

    Public Property DisableTimer As Boolean
        Get
            Return _DisableTimer
        End Get
        Set(value As Boolean)
            _DisableTimer = value
        End Set
    End Property

    Public ReadOnly Property CanEditFileDataBase As Boolean
        Get
            ' File-based databases (SQL Server Compact and Access) return False. Every other DBMS
            ' returns True.
            Select Case _Application_Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                    Return False
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property

    Public ReadOnly Property CanChangeUser As Boolean
        Get
            ' The checks run in order: Home and Professional editions never allow a user change.
            ' Without an OLE DB connection, or on Access and SQL Server Compact, the answer is
            ' also False. A database flagged as a MultiBaseCS Home database is refused even on a
            ' server DBMS.
            Select Case Version.AppType
                Case clsEnums.eAppType.Home, clsEnums.eAppType.Professional
                    Return False
                Case Else
                    If Me.Database.OLEDBConnection Is Nothing Then Return False
                    Select Case Me.Database.DBMS
                        Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                            Return False
                        Case Else
                            If Me.Database.Version.IsMultiBaseCSHomeDataBase Then Return False
                            Return True
                    End Select
            End Select
        End Get
    End Property

    Public ReadOnly Property IsBusy As Boolean
        Get
            ' Busy means at least one entry is present in _BusyContainer. Callers mark and clear
            ' busy states by adding and removing strings through BusyContainer.
            If _BusyContainer.Count = 0 Then Return False
            Return True
        End Get
    End Property

    Public ReadOnly Property BusyItems As String
        Get
            If IsBusy = False Then Return ""
            ' Entries are joined in list order with ", ". For example, the entries "Import" and
            ' "Sync" give "Import, Sync".
            Dim StrBuilder As New Text.StringBuilder
            For Each Item As String In _BusyContainer
                If StrBuilder.Length > 0 Then StrBuilder.Append(", ")
                StrBuilder.Append(Item)
            Next
            Return StrBuilder.ToString
        End Get
    End Property

    Public ReadOnly Property BusyContainer As List(Of String)
        Get
            ' Returns the live list, not a copy, so changes made by callers directly affect IsBusy
            ' and BusyItems.
            Return _BusyContainer
        End Get
    End Property

    '''<summary>Hilfsfunktionen für Proxy Zugriff</summary>
    Public ReadOnly Property Proxy As clsApplication_Proxy
        Get
            If _Application_Proxy Is Nothing Then
                _Application_Proxy = New clsApplication_Proxy(Me)
            End If
            Return _Application_Proxy
        End Get
    End Property
    Public ReadOnly Property Tags As clsApplication_Tags
        Get
            If _Application_Tags Is Nothing Then
                ' Created without a reference to this instance, unlike most other helpers here.
                _Application_Tags = New clsApplication_Tags
            End If
            Return _Application_Tags
        End Get
    End Property
    '''<summary>Laden und Bearbeiten der Datensät in Referenz-Objekte (Objekte die nicht über SQL geladen werden)</summary>
    Public ReadOnly Property NetObjects As clsApplication_NetObjects
        Get
            If _Application_NetObjects Is Nothing Then
                _Application_NetObjects = New clsApplication_NetObjects(Me)
            End If
            Return _Application_NetObjects
        End Get
    End Property
    '''<summary>Prüft ob ein Update bereit steht und startet diesen dann</summary>
    Public ReadOnly Property Update As clsUpdate
        Get
            If _Application_Update Is Nothing Then
                _Application_Update = New clsUpdate(Me)
            End If
            Return _Application_Update
        End Get
    End Property
    Public ReadOnly Property User As clsUser
        Get
            If _User Is Nothing Then
                _User = New clsUser(Me)
            End If
            Return _User
        End Get
    End Property
    '''<summary>Überprüfung der Zugangsdaten</summary>
    Public ReadOnly Property License_Account As clsAccountLicense
        Get
            If _LicenseAccount Is Nothing Then
                _LicenseAccount = New clsAccountLicense(Me)
            End If
            Return _LicenseAccount
        End Get
    End Property
    '''<summary>Überprüfung der Lizenzierung</summary>
    Public ReadOnly Property License_DataBase As clsDataBaseLicense
        Get
            If _LicenseDataBase Is Nothing Then
                ' Built from the application title and type rather than from this instance.
                ' Version is therefore created first if it does not exist yet.
                _LicenseDataBase = New clsDataBaseLicense(Version.AppTitle, Version.AppType)
            End If
            Return _LicenseDataBase
        End Get
    End Property
    '''<summary>Allgemeine Funktionen zur Datenbank - Abfrage, Datenbank - Version</summary>
    Public ReadOnly Property Version As clsApplication_Version
        Get
            If _Application_Version Is Nothing Then
                _Application_Version = New clsApplication_Version(Me)
            End If
            Return _Application_Version
        End Get
    End Property
    '''<summary>Allgemeine Funktionen zur Datenbank - Reparatur- und Reorganisationsfunktionen</summary>
    Public ReadOnly Property Database As clsApplication_Database
        Get
            ' Only the creation is lazy. AppType, MainWindow, User and AppTitle are reassigned on
            ' every read, so the database object follows the current Version, System and User
            ' state. Reading Database also creates those helpers if they do not exist yet.
            If _Application_Database Is Nothing Then
                _Application_Database = New clsApplication_Database()
            End If
            With _Application_Database
                .AppType = Version.AppType
                .MainWindow = System.MainWindow
                .User = User
                .AppTitle = Version.AppTitle
            End With
            Return _Application_Database
        End Get
    End Property

    Public ReadOnly Property Objects As clsApplication_Objects
        Get
            If _Application_Objects Is Nothing Then
                ' Created without a reference to this instance.
                _Application_Objects = New clsApplication_Objects()
            End If
            Return _Application_Objects
        End Get
    End Property
    '''<summary>Alle systembezogenen Funktionen:
    ''' - clsApplication_Proxy 
    ''' - clsApplication_NetObjects
    ''' - clsApplication_Version
    ''' - clsApplication_Database</summary>
    Public ReadOnly Property System As clsApplication_System
        Get
            If _Application_System Is Nothing Then
                _Application_System = New clsApplication_System(Me)
            End If
            Return _Application_System
        End Get
    End Property

    Public ReadOnly Property Map As clsApplication_Map
        Get
            If _Application_Map Is Nothing Then
                _Application_Map = New clsApplication_Map(Me)
            End If
            Return _Application_Map
        End Get
    End Property

    Public ReadOnly Property UserRights As clsApplication_UserRights
        Get
            If _Application_UserRights Is Nothing Then
                ' Created without a reference to this instance. AppWindowExtraText reads
                ' AllowEditBirdBaseOrte from it.
                _Application_UserRights = New clsApplication_UserRights
            End If
            Return _Application_UserRights
        End Get
    End Property
#End Region

#Region " Session Variables"
    ''' <summary>
    ''' Zeigt an ob die Sitzung gültig ist
    ''' </summary>
    ''' <value>boolean</value>
    ''' <returns>boolean</returns>
    ''' <remarks>
    ''' </remarks>
    Public ReadOnly Property SessionValid() As Boolean
        Get
            Return _SessionValid
        End Get
    End Property
    ''' <summary>
    ''' Zusatzinformation zu Fehlermeldungen.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorDebugInfo() As String
        Get
            Return _ErrorDebugInfo
        End Get
        Set(ByVal value As String)
            ' Leading and trailing whitespace is removed on assignment, so the stored text is
            ' always trimmed.
            _ErrorDebugInfo = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Fehlernummer
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorNumber() As Integer
        Get
            Return _ErrorNumber
        End Get
        Set(ByVal value As Integer)
            _ErrorNumber = value
        End Set
    End Property
    ''' <summary>
    ''' Fehlerzeile
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ErrorLine() As Integer
        Get
            Return _ErrorLine
        End Get
        Set(ByVal value As Integer)
            _ErrorLine = value
        End Set
    End Property
#End Region

#Region "Common Functions"
    ''' <summary>
    ''' Read once from the registry as a pipe-separated string and cached in _GUIDs_Orte_Export. For
    ''' example, "a|b" becomes the two entries a and b. Split keeps empty parts, so "a||b" gives
    ''' three entries, one of them empty. An empty or blank value gives an empty list.
    ''' </summary>
    Public ReadOnly Property GUID_Orte_Export As List(Of String)
        Get
            If _GUIDs_Orte_Export Is Nothing Then
                Dim ExportGUIDWerte As String = NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Orte_Export", "")
                If ExportGUIDWerte.Trim = "" Then
                    _GUIDs_Orte_Export = New List(Of String)
                Else
                    Dim arrData() As String = ExportGUIDWerte.Split("|"c)
                    _GUIDs_Orte_Export = arrData.ToList
                End If
            End If
            ' A copy is returned, so callers can change the result without altering the cached
            ' list.
            Dim ResultList As New List(Of String)
            ResultList.AddRange(_GUIDs_Orte_Export)
            Return ResultList
        End Get
    End Property

    ''' <summary>
    ''' Loaded, cached and copied exactly like GUID_Orte_Export, using the registry key
    ''' GUID_Regionen_Export.
    ''' </summary>
    Public ReadOnly Property GUID_Regionen_Export As List(Of String)
        Get
            If _GUIDs_Regionen_Export Is Nothing Then
                Dim ExportGUIDWerte As String = NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Regionen_Export", "")
                If ExportGUIDWerte.Trim = "" Then
                    _GUIDs_Regionen_Export = New List(Of String)
                Else
                    Dim arrData() As String = ExportGUIDWerte.Split("|"c)
                    _GUIDs_Regionen_Export = arrData.ToList
                End If

            End If
            Dim ResultList As New List(Of String)
            ResultList.AddRange(_GUIDs_Regionen_Export)
            Return ResultList
        End Get
    End Property
    ''' <summary>
    ''' Loaded, cached and copied exactly like GUID_Orte_Export, using the registry key
    ''' GUID_Beobachter_Export.
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter_Export As List(Of String)
        Get
            If _GUIDs_Beobachter_Export Is Nothing Then
                Dim ExportGUIDWerte As String = NetObjects.Registry.Get34uFormSetting(Version.AppTitle, cRegistryName, "GUID_Beobachter_Export", "")
                If ExportGUIDWerte.Trim = "" Then
                    _GUIDs_Beobachter_Export = New List(Of String)
                Else
                    Dim arrData() As String = ExportGUIDWerte.Split("|"c)
                    _GUIDs_Beobachter_Export = arrData.ToList
                End If
            End If
            Dim ResultList As New List(Of String)
            ResultList.AddRange(_GUIDs_Beobachter_Export)
            Return ResultList
        End Get
    End Property

#End Region

End Class
