' Manages the reference-list connection string and the switch for using the current database
' instead. Both values live in the registry under the BaseClasses.clsReferenzEditor section.
' Loading first converts an older stored UDL file path into an encrypted connection string and
' then reads the current values. Store writes both values back, encrypting the connection string
' when it lacks the "Encrypted" prefix.
Option Explicit On
Option Infer On

#Region "Imports"

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

#End Region
Public Class clsRefListPflege

#Region "Private Member"
  Private Const cAppTitle As String = "MultiBaseCS"
  Private Const cSection As String = "BaseClasses.clsReferenzEditor"
  Private _App As clsApplication
#End Region

#Region "Properties"
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
      LoadData()
    End Set
  End Property

  Public Property UseConnectionStringDataBase As Boolean = True

  Public Property ConnectionStringReferenz As String = ""

#End Region

#Region "Load/Store"
  Sub New(ByVal Application As clsApplication)

    _App = Application
    LoadData()

  End Sub

  ''' <summary>
  ''' Reads _App.Database.OLEDBConnection without a null check, so the application must already have
  ''' a connection object here.
  ''' </summary>
  Private Sub LoadData()
    Dim ConnectionStringLocal As String
    Dim ConnectionStringDatabase As String

    If _App Is Nothing Then Exit Sub

    'UDL Eigenschaften (Provider, DataSource, ...
    Dim UDLData As New NORNERIO.Standard.Components.clsUDLData
    ' an alter Stelle befindet sich ein Pfad
    ConnectionStringLocal = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cSection, "DataBasePath", "")
    ' Migration runs only when the old DataBasePath key points to an existing file. The UDL file
    ' is read, its connection string is encrypted and saved with the "Encrypted|" prefix, and the
    ' old key is deleted so the migration does not repeat.
    If ConnectionStringLocal.Trim <> "" Then
      If System.IO.File.Exists(ConnectionStringLocal.Trim) = True Then
        ' Konvertieren in verschlüsselten ConnectionString
        UDLData.FromUDLFile(ConnectionStringLocal.Trim)
        ConnectionStringLocal = UDLData.ConnectionString
        ConnectionStringLocal = NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt(ConnectionStringLocal)
        ConnectionStringLocal = "Encrypted|" & ConnectionStringLocal
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cSection, "ConnectionStringReferenz", ConnectionStringLocal)
        _App.NetObjects.Registry.Delete34uFormSetting(cAppTitle, cSection, "DataBasePath")
      End If
    End If
    ' aus der Registry
    ConnectionStringLocal = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cSection, "ConnectionStringReferenz", "")
    ' ConnectionStringReferenz holds what UDLData produces from the stored string, not the raw
    ' registry text.
    UDLData.FromConnectionString(ConnectionStringLocal)
    ConnectionStringReferenz = UDLData.ConnectionString
    ' das gleiche für die aktuelle DatenBank
    ConnectionStringDatabase = _App.Database.OLEDBConnection.ConnectionString
    UDLData.FromConnectionString(ConnectionStringDatabase)

    UseConnectionStringDataBase = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cSection, "UsePathRefListDataBase", UseConnectionStringDataBase)

  End Sub

  Public Sub Store()
    Dim ConnectionString As String = ""

    If _App Is Nothing Then Exit Sub

    ConnectionString = ConnectionStringReferenz
    ' A value that already carries the prefix is saved unchanged, so a string read back still
    ' encrypted is not encrypted a second time.
    If Not ConnectionString.StartsWith("Encrypted") Then
      ' Muss verschlüsselt sein
      ConnectionString = NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt(ConnectionString)
      ConnectionString = "Encrypted|" & ConnectionString
    End If
    With _App.NetObjects.Registry
      .Save34uFormSetting(cAppTitle, cSection, "ConnectionStringReferenz", ConnectionString)
      ' Saved as "1" or "0" and read back in LoadData, with the current value as the default.
      .Save34uFormSetting(cAppTitle, cSection, "UsePathRefListDataBase", IIf(UseConnectionStringDataBase = True, "1", "0"))
    End With

  End Sub
#End Region

End Class
