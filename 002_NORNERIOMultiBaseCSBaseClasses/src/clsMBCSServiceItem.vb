' Holds the settings for one service job against one database: the connection, a time window,
' DoWork flags that switch tasks on or off, and the options each task reads (Werbeo import and
' export, data transfer, regions, geofeatures, cloud sync, backup, user SQL). Any assignment to
' ConnectionString, whether direct or through FromConnectionFile or FromConnectionString, discards
' the current clsApplication and refills DBMS, Hostname, DataBaseName and InstanceName via
' RefreshData. ConnectDataBase should follow once the connection string is set, because it
' connects a freshly created clsApplication using that string and MaxTryConnectDataBase. Each
' instance receives a formatted GUID in its constructor.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Public Class clsMBCSServiceItem
  ''' <summary>
  ''' Created on first use by the private Access property, which the ConnectionString setter uses to
  ''' close _Connection.
  ''' </summary>
  Private _Acc As clsAccess = Nothing
  Private _ConnectionString As String = ""
  ''' <summary>
  ''' Passed to Access.CloseConnection and reset to Nothing whenever the connection string is
  ''' assigned.
  ''' </summary>
  Private _Connection As Object = Nothing
  Private _ProxyProperties As clsProxyProperties = Nothing
  Private _GUID_Item As String = ""
  ''' <summary>
  ''' Created lazily by the Application property; the ConnectionString setter disposes it and sets
  ''' it to Nothing, so the next access builds a new instance for the new connection.
  ''' </summary>
  Private _Application As clsApplication = Nothing
  ''' <summary>
  ''' Copied into Application.Database.MaxTryConnectDataBase by ConnectDataBase just before it
  ''' connects, so a change only takes effect on the next ConnectDataBase call.
  ''' </summary>
  Public MaxTryConnectDataBase As Integer = 5

  Public Enum eBackupIntervall
    Taeglich = 1
    Woechentlich = 2
    Monatlich = 3
  End Enum

  ''' <summary>
  ''' Value type of both Werbeo mapping dictionaries; the export interface reads only TaxonID from
  ''' it and the import interface reads only ID_Art.
  ''' </summary>
  Public Structure udtWerbeoTaxonMapping
    Public TaxonID As Integer
    Public TaxonName As String
    Public Art_Wissenschaftlich As String
    Public ID_Art As Integer
  End Structure

  Public DoWork As Boolean = True
  Public DoWork_UpdateTableVersion As Boolean = False

  Public DoWork_UpdateRefLists As Boolean = False


  Public DoWork_Datenpflege As Boolean = False
  Public DoWork_Datenpflege_BirdBase As Boolean = False
  Public DoWork_Datenpflege_BatBase As Boolean = False
  Public DoWork_Datenpflege_Indizes As Boolean = False
  Public DoWork_Datenpflege_ReduceTransactionProtokoll As Boolean = False
  Public DoWork_Calc_Raster As Boolean = False
  Public DoWork_AtNight As Boolean = False
  Public DoWork_Geofeatures As Boolean = False
  Public DoWork_Cloud As Boolean = False
  Public DoWork_Werbeo_Import As Boolean = False
  Public DoWork_Werbeo_Export As Boolean = False

  Public DoWork_LogData As Boolean = True
  Public DoWork_LogErrors As Boolean = True
  Public DoWork_LogCloudDetails As Boolean = False


  Public DoWork_UserSQL As Boolean = False
  Public DoWork_Backup As Boolean = False
  Public DoWork_DatenRegionen As Boolean = False
  Public DoWork_DatenRegionen_Bundesland As Boolean = False
  Public DoWork_BirdBase As Boolean = False

  '#### DatenTransfer -Nur hinzugefügt fürs Upgrade ### 18.11.2024 #####
  Public DoWork_DatenTransfer As Boolean = False
  Public DoWork_DatenTransferTransponiert As Boolean = False

  Public DoWork_WorkItems As Boolean = False
  '## DatenTransfer - Ende #####################################

  Private _DoWork_StartTime As String = ""
  ''' <summary>
  ''' An empty value is replaced by "06:00" on read and stored, so assigning "" restores the
  ''' default; other values are kept as given without any format check.
  ''' </summary>
  Public Property DoWork_StartTime As String
    Get
      If _DoWork_StartTime = "" Then _DoWork_StartTime = "06:00"
      Return _DoWork_StartTime
    End Get
    Set(value As String)
      _DoWork_StartTime = value
    End Set
  End Property
  Private _DoWork_EndTime As String = ""
  ''' <summary>
  ''' Same rule as DoWork_StartTime, with "21:00" as the default for an empty value.
  ''' </summary>
  Public Property DoWork_EndTime As String
    Get
      If _DoWork_EndTime = "" Then _DoWork_EndTime = "21:00"
      Return _DoWork_EndTime
    End Get
    Set(value As String)
      _DoWork_EndTime = value
    End Set
  End Property

  Public DoCheckWebConnection As Boolean = True

  Public DataBase_Timeout As Integer = 180

  Public Geofeatures_GenauigkeitModus_Beobachtungen As clsRefSystemCoords.eGenauigkeitModus = clsRefSystemCoords.eGenauigkeitModus.NoCoords
  Public Geofeatures_WhereClause_Orte As String = ""
  Public Geofeatures_WhereClause_Beobachtungen As String = ""
  Public Geofeatures_EPSG As Integer = 4326
  Public Geofeatures_DoWork_Beobachtungen As Boolean = False
  Public Geofeatures_DoWork_Orte As Boolean = False

  Public Werbeo_Export_Username As String = ""
  Public Werbeo_Export_Password As String = ""
  Public Werbeo_Export_ID_Portal As Integer = 0
  Public Werbeo_Export_ID_Survey As Integer = 0
  Public Werbeo_Export_UseNoRealObservers As Boolean = False
  ''' <summary>Gibt an, ob bei einem Upload Fehler von Werbeo ein Fehler im Dienst ausgelöst wird, damit der Dienst abgebrochen wird und der Administrator informiert wird oder nur eine Warnung protokolliert wird.</summary>
  Public Werbeo_Export_FailOnError As Boolean = True
  ''' <summary>
  ''' Filterbedingung für die Beobachtungen, die synchsiert werden.
  ''' </summary>
  ''' <remarks></remarks>
  Public Werbeo_Export_Filter As String = ""
  ''' <summary>
  ''' The key is the integer that Werbeo_Export_Mapping_Interface keeps as its key.
  ''' </summary>
  Public Werbeo_Export_Mapping As New Dictionary(Of Integer, udtWerbeoTaxonMapping)
  ''' <summary>
  ''' Builds a new dictionary on every read, so editing the result does not change
  ''' Werbeo_Export_Mapping; for example, entry 17 -&gt; {TaxonID 42} becomes 17 -&gt; 42. Keys come
  ''' from a dictionary, so Add never meets a duplicate.
  ''' </summary>
  Public ReadOnly Property Werbeo_Export_Mapping_Interface As Dictionary(Of Integer, Integer)
    Get
      Dim oReturn As New Dictionary(Of Integer, Integer)
      For Each kvp As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Werbeo_Export_Mapping
        oReturn.Add(kvp.Key, kvp.Value.TaxonID)
      Next
      Return oReturn
    End Get
  End Property

  Public Werbeo_Import_Username As String = ""
  Public Werbeo_Import_Password As String = ""
  Public Werbeo_Import_ID_Portal As Integer = 0
  Public Werbeo_Import_ID_Survey As Integer = 0
  Public Werbeo_Import_ChangedBeobachtungen As Boolean = False
  ''' <summary>Gibt an, ob Daten in Datenfelder geschrieben werden sollen (bisher World, Mond, Station, Bemerkungen) oder nicht.</summary>
  Public Werbeo_Import_WriteDataToUserFields As Boolean = False
  ''' <summary>Gibt an, ob nur Beobachtungen verarbeitet werden sollen, die zumindest über einen lat und lon-Wert verfügen.</summary>
  Public Werbeo_Import_OnlyWithCoords As Boolean = False
  ''' <summary>Gibt an, ob nur Arten verarbeitet werden sollen, die gemäß einer Datenweitergabevereinbarung in diesem Programm gehalten werden.</summary>
  Public Werbeo_Import_OnlyProtectedArten As Boolean = False
  Public Werbeo_Import_OnlyArten As Boolean = False
  ''' <summary>Gibt an, aus welcher Herkunft die importierten Daten stammen.</summary>
  Public Werbeo_Import_GUID_Herkunft As String = ""
  Public Werbeo_Import_Herkunft As String = ""
  ''' <summary>Gibt an, welches Datum für die Filterung für die von werbeo übertragenen Datensätze verwendet wird.</summary>
  Public Werbeo_Import_DatumStart As Nullable(Of Date) = Nothing
  ''' <summary>Gibt an, welches Datum für die Filterung für die von werbeo übertragenen Datensätze verwendet wird.</summary>
  Public Werbeo_Import_DatumEnde As Nullable(Of Date) = Nothing
  Public Werbeo_Import_Mapping As New Dictionary(Of Integer, udtWerbeoTaxonMapping)
  ''' <summary>
  ''' Like the export interface, but projects each mapping to ID_Art; for example, entry 17 -&gt;
  ''' {ID_Art 305} becomes 17 -&gt; 305, and a new dictionary is returned on every read.
  ''' </summary>
  Public ReadOnly Property Werbeo_Import_Mapping_Interface As Dictionary(Of Integer, Integer)
    Get
      Dim oReturn As New Dictionary(Of Integer, Integer)
      For Each kvp As KeyValuePair(Of Integer, udtWerbeoTaxonMapping) In Werbeo_Import_Mapping
        oReturn.Add(kvp.Key, kvp.Value.ID_Art)
      Next
      Return oReturn
    End Get
  End Property

  Public DatenTransfer_ConnectionString As String = ""
  Public DatenTransfer_TableName As String = ""
  Public DatenTransfer_WhereClause As String = ""
  Public DatenTransfer_Schema As String = ""
  ''' <summary>Liste der zu exportierenden Attributfelder</summary>
  Public DatenTransfer_AttributFields As New List(Of clsEnums.eDataTransferField)
  ''' <summary>Spaltenbezeichnung der Attributfelder</summary>
  Public DatenTransfer_AttributFields_Captions As New Dictionary(Of clsEnums.eDataTransferField, String)
  Public DatenTransfer_EPSG As Integer = 4326

  Public DatenTransferTransponiert_ConnectionString As String = ""
  Public DatenTransferTransponiert_TableName As String = ""
  Public DatenTransferTransponiert_WhereClause As String = ""
  Public DatenTransferTransponiert_Schema As String = ""
  ''' <summary>Liste der zu exportierenden Attributfelder</summary>
  Public DatenTransferTransponiert_AttributFields As New List(Of clsEnums.eDataTransferFieldTransponiert)
  ''' <summary>Spaltenbezeichnung der Attributfelder</summary>
  Public DatenTransferTransponiert_AttributFields_Captions As New Dictionary(Of clsEnums.eDataTransferFieldTransponiert, String)
  Public DatenTransferTransponiert_EPSG As Integer = 4326
  Public DatenTransferTransponiert_JahrVon As Integer = 0
  Public DatenTransferTransponiert_JahrBis As Integer = 0

  Public DatenRegionen_ShapeFile As String = ""
  Public DatenRegionen_ShapeField As String = ""
  Public DatenRegionen_MaxDistance As Integer = 0
  Public DatenRegionen_MaxDistance_Bundesland As Integer = 0

  Public Cloud_SyncAllMasterData As Boolean = False
  Public Cloud_SyncAllDaten As Boolean = False
  Public Cloud_SyncAllGeometrie As Boolean = False
  Public Cloud_SyncAllAufnahmen As Boolean = False
  Public Cloud_SyncAllMonitoring As Boolean = False
  Public Cloud_UserName As String = ""
  Public Cloud_Password As String = ""
  Public Cloud_UploadData As Boolean = True
  Public Cloud_DownloadData As Boolean = True
  Public Cloud_Modus As clsCloudSync.eCloudModus = clsCloudSync.eCloudModus.Synchronisation

  Public BackupPath As String = ""
  Public PicturePath As String = ""
  Public BackupIntervall As eBackupIntervall = eBackupIntervall.Taeglich
  Public BackupFiles As Integer = 1
  Public BackupCopyFiles As Integer = 4
  Public BackupCopyFile As Boolean = False
  Public BackupCopyPath As String = ""

  Public UserSQL As New List(Of String)

  ''' <summary>
  ''' The constructor already assigns a GUID; this getter only generates and stores a new one if the
  ''' field is empty or whitespace, so repeated reads return the same value.
  ''' </summary>
  Public ReadOnly Property GUID_Item As String
    Get
      If _GUID_Item.Trim = "" Then _GUID_Item = Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
      Return _GUID_Item
    End Get
  End Property
  ''' <summary>
  ''' Assigns the identity once per instance, formatted by FormatGUID_Std from a new random GUID.
  ''' </summary>
  Public Sub New()
    _GUID_Item = Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
  End Sub
  ''' <summary>
  ''' Lazily created; reading it after a connection string change yields a new clsApplication, which
  ''' is not yet connected until ConnectDataBase runs.
  ''' </summary>
  Public ReadOnly Property Application As clsApplication
    Get
      If _Application Is Nothing Then _Application = New clsApplication
      Return _Application
    End Get
  End Property
  Private ReadOnly Property Access As clsAccess
    Get
      If _Acc Is Nothing Then _Acc = New clsAccess
      Return _Acc
    End Get
  End Property

  Public DBMS As eDBMS
  Public DataBaseName As String = ""
  Public InstanceName As String = ""
  Public Hostname As String = ""
  Public Beschreibung As String = ""
  ''' <summary>
  ''' Declared without a type, so it returns Object. For SQL Server with InstanceName "SRV\SQL" and
  ''' DataBaseName "Daten", it returns "SQL-Server: SRV\SQL, Datenbank: Daten"; other unlisted DBMS
  ''' values fall back to "Hostname\InstanceName".
  ''' </summary>
  Public ReadOnly Property DisplayText
    Get
      Select Case DBMS
        Case eDBMS.eSQLServer
          Return "SQL-Server: " & InstanceName & ", Datenbank: " & DataBaseName
        Case eDBMS.eOracle
          Return "Oracle-DB: " & Hostname & ", Schema: " & DataBaseName
        Case eDBMS.ePostGreSQL
          Return "PostgreSQL: " & Hostname & ", Datenbank: " & DataBaseName
        Case Else
          Return Hostname & "\" & InstanceName & ", Datenbank: " & DataBaseName
      End Select
    End Get
  End Property
  ''' <summary>
  ''' The setter runs its reset even when the same value is assigned again: it closes the stored
  ''' connection, disposes the application object and re-parses the string into the descriptive
  ''' fields.
  ''' </summary>
  Public Property ConnectionString As String
    Get
      Return _ConnectionString
    End Get
    Set(value As String)
      _ConnectionString = value
      ' The connection must be closed before the field is cleared, otherwise the reference to it
      ' would be lost.
      Me.Access.CloseConnection(_Connection, True)
      _Connection = Nothing
      If _Application IsNot Nothing Then _Application.Dispose()
      _Application = Nothing
      ' RefreshData reads Me.ConnectionString, so it must run after _ConnectionString has been
      ' updated.
      RefreshData()
    End Set
  End Property
  ''' <summary>
  ''' Returns False and leaves everything unchanged if the file does not exist or clsUDLData cannot
  ''' read it. Otherwise it assigns the connection string rebuilt by clsUDLData, not the raw file
  ''' text, which triggers the full setter reset.
  ''' </summary>
  Public Function FromConnectionFile(sFileName As String) As Boolean
    Dim oUDLData As clsUDLData
    oUDLData = New clsUDLData
    If File.Exists(sFileName) = False Then
      Return False
    ElseIf oUDLData.FromData(sFileName) = False Then
      Return False
    Else
      ConnectionString = oUDLData.ConnectionString(False, False)
      Return True
    End If
  End Function
  ''' <summary>
  ''' An empty or whitespace-only string, or one clsUDLData rejects, returns False without touching
  ''' the current connection. An accepted one is stored in the form regenerated by clsUDLData.
  ''' </summary>
  Public Function FromConnectionString(sConnectionString As String) As Boolean
    Dim oUDLData As clsUDLData
    oUDLData = New clsUDLData
    If sConnectionString.Trim = "" Then
      Return False
    ElseIf oUDLData.FromConnectionString(sConnectionString) = False Then
      Return False
    Else
      ConnectionString = oUDLData.ConnectionString(False, False)
      Return True
    End If
  End Function
  ''' <summary>
  ''' Marks the application as a server app and then connects. Success is judged only by whether
  ''' Application.Database.OLEDBConnection is set afterwards, not by a return value from the connect
  ''' call.
  ''' </summary>
  Public Function ConnectDataBase(ByRef ErrMsg As String) As Boolean
    Dim DataBaseVersion As String = ""

    Me.Application.Version.AppType = clsEnums.eAppType.Server
    Me.Application.Database.MaxTryConnectDataBase = Me.MaxTryConnectDataBase
    Me.Application.Database.ConnectDataBaseConnectionString(Me.ConnectionString, ErrMsg, False, False, False)
    If Me.Application.Database.OLEDBConnection Is Nothing Then
      ' For example, ErrMsg "Timeout " becomes "Timeout; Connection-String: ..." with the password
      ' masked, and an empty ErrMsg becomes just "Connection-String: ...".
      If ErrMsg.Trim = "" Then
        ErrMsg = "Connection-String: " & Me.Application.NetObjects.Access.GetConnectionString_MaskedPassword(ConnectionString)
      Else
        ErrMsg = ErrMsg.Trim & "; Connection-String: " & Me.Application.NetObjects.Access.GetConnectionString_MaskedPassword(ConnectionString)
      End If
      Return False
    Else
      ' LoadAdmin runs only after a successful connection, because it needs the open database.
      Me.Application.User.LoadAdmin()
      Return True
    End If
  End Function

  ''' <summary>
  ''' Parses the current connection string with a new clsUDLData and maps its parts to the display
  ''' fields according to the DBMS it reports; the result of FromConnectionString is not checked, so
  ''' the fields take whatever the parser holds.
  ''' </summary>
  Private Sub RefreshData()
    With New clsUDLData
      .FromConnectionString(Me.ConnectionString)
      Me.DBMS = .DBMS
      Select Case Me.DBMS
        Case eDBMS.eOracle
          Me.Hostname = .DataSource
          ' For Oracle, the user ID serves as DataBaseName, matching the "Schema:" label in
          ' DisplayText.
          Me.DataBaseName = .UserID
          Me.InstanceName = ""
        Case eDBMS.ePostGreSQL
          Me.Hostname = .DataSource
          Me.DataBaseName = .InitialCatalog
          Me.InstanceName = ""
        Case Else
          ' For SQL Server and any other DBMS, the data source is treated as the instance name,
          ' and the host comes from clsUDLData.HostName.
          Me.Hostname = .HostName
          Me.DataBaseName = .InitialCatalog
          Me.InstanceName = .DataSource
      End Select
    End With
  End Sub

End Class
