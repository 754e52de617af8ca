' Settings bag for one customer-service run: the public flags choose which jobs run, and the
' Application property lazily opens a clsApplication against ConnectionFile. Set ConnectionFile
' and MaxTryConnectDataBase before Application is first read, because both are copied into the
' instance when it is built. After that, a change only matters through the path check in the
' getter.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsMBCSServiceItem
#Region "Enumerations"

    Public Enum eBackupIntervall
        Taeglich = 1
        Woechentlich = 2
        Monatlich = 3
    End Enum

#End Region

#Region "Declarations"

    Private _ConnectionFile As String = ""
    Private _App As clsApplication
    Private _ProxyProperties As clsProxyProperties = Nothing

#End Region

#Region "Declarations - Members"

    ''' <summary>
    ''' Copied into the application's database settings when Application is built or rechecked.
    ''' </summary>
    Public MaxTryConnectDataBase As Integer = 5
    Public LicenseFile As String = ""
    Public DoWork As Boolean = True
    Public DoWork_Datenpflege As Boolean = False
    Public DoWork_AtNight As Boolean = False
    Public DoWork_Geofeatures As Boolean = False
    Public DoWork_Cloud As Boolean = False
    Public DoWork_LogData As Boolean = True
    Public DoWork_LogErrors As Boolean = True
    Public DoWork_LogCloudDetails As Boolean = False
    Public DoWork_UserSQL As Boolean = False
    Public DoWork_Backup As Boolean = False
    Public Cloud_SyncAllMasterData As Boolean = False
    Public Cloud_SyncAllDaten As Boolean = False
    Public Cloud_SyncAllGeometrie As Boolean = False
    Public Cloud_SyncAllAufnahmen As Boolean = False
    Public Cloud_SyncAllMonitoring As Boolean = False
    Public Cloud_UserName As String = ""
    Public Cloud_Password As String = ""
    Public BackupPath As String = ""
    Public PicturePath As String = ""
    Public BackupIntervall As eBackupIntervall = eBackupIntervall.Taeglich
    Public BackupFiles As Integer = 1
    Public UserSQL As List(Of String) = New List(Of String)

#End Region

#Region "Properties"

    ''' <summary>
    ''' A missing or cleared proxy setting is replaced on read by a new instance typed
    ''' CustomerProxy, so the getter never returns Nothing.
    ''' </summary>
    Public Property ProxyProperties As clsProxyProperties
        Get
            If _ProxyProperties Is Nothing Then
                _ProxyProperties = New clsProxyProperties
                _ProxyProperties.ProxyType = Standard.BaseClasses.Enums.eProxyType.CustomerProxy
            End If
            Return _ProxyProperties
        End Get
        Set(value As clsProxyProperties)
            _ProxyProperties = value
        End Set
    End Property

    Public Property ConnectionFile() As String
        Get
            Return _ConnectionFile
        End Get
        Set(ByVal Value As String)
            _ConnectionFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when the database path does not end up equal to ConnectionFile, compared
    ''' trimmed and case-insensitively. The failed instance is dropped, so the next read builds a
    ''' fresh one.
    ''' </summary>
    Public ReadOnly Property Application() As clsApplication
        Get
            If _App Is Nothing Then
                _App = New clsApplication

                With _App
                    .Database.MaxTryConnectDataBase = MaxTryConnectDataBase
                    .Database.SetDataBasePath(_ConnectionFile, False, False)
                    ' SetDataBasePath may leave a different path in place, so the result is
                    ' checked. For example, "C:\Data\DB.mdb" set from "c:\data\db.mdb " still
                    ' passes.
                    If .Database.DataBasePath.Trim.ToLower <> _ConnectionFile.Trim.ToLower Then
                        _App = Nothing
                        Return Nothing
                    End If

                    .User.LoadAdmin()
                    .Version.AppType = clsEnums.eAppType.CustomerService
                End With
            Else
                ' The first test is case-sensitive and the second is not, so a path that differs
                ' only in case keeps the cached instance. A real change drops the instance and
                ' returns Nothing for this read, and the next read rebuilds from the new path.
                If _ConnectionFile.Trim <> _App.Database.DataBasePath Then
                    _App.Database.MaxTryConnectDataBase = MaxTryConnectDataBase
                    If _App.Database.DataBasePath.Trim.ToLower <> _ConnectionFile.Trim.ToLower Then
                        _App = Nothing
                        Return Nothing
                    End If
                End If
            End If
            Return _App
        End Get
    End Property

#End Region

End Class
