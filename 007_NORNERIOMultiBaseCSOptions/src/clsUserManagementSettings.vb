' Holds the user management options, which come from three sources. The application timeout comes
' from the tblSysParameter row with ID 1, the login switch from the administrator's user record,
' and the mouse-cursor option from the registry. Loading runs on construction and whenever
' Application is assigned. Store writes the values back in the same three places. If the last load
' threw, Store refuses to write, so defaults left behind by a failed read never overwrite stored
' values.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

<ComClass(clsUserManagementSettings.ClassId, clsUserManagementSettings.InterfaceId, clsUserManagementSettings.EventsId)> _
Public Class clsUserManagementSettings
    Public Const ClassId = "37bc55ef-3b77-4692-9ba1-286125cd5edd"
    Public Const InterfaceId = "7b12def3-588b-421e-bac3-6348c3225948"
    Public Const EventsId = "4da49223-334d-4cc2-b425-eda60eb4efab"
    '**
    Private Const cSection As String = "UserManagementSettings"
    '***************************************************
    ' Interne  Variablen
    '***************************************************
    '***************************************************
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
    '***************************************************
    Private _UseLogin As Boolean = False
    Private _SimulateMouseCursor As Boolean = False
    Private _AppTimeOut As Integer = 0
    ''' <summary>
    ''' Set only when ReadFromDataBase throws and cleared at the start of every load; Store checks
    ''' it before writing anything.
    ''' </summary>
    Private _LoadFailed As Boolean = False

    Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            'Return the current value
            Return _App
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Reassigning reloads all three values and resets _LoadFailed, discarding unsaved
            ' changes.
            _App = Value
            LoadData()
        End Set
    End Property

    Property UseLogin() As Boolean
        Get
            UseLogin = _UseLogin
        End Get
        Set(ByVal Value As Boolean)
            _UseLogin = Value
        End Set
    End Property

    Property SimulateMouseCursor() As Boolean
        Get
            SimulateMouseCursor = _SimulateMouseCursor
        End Get
        Set(ByVal Value As Boolean)
            _SimulateMouseCursor = Value
        End Set
    End Property

    Property AppTimeOut() As Integer
        Get
            AppTimeOut = _AppTimeOut
        End Get
        Set(ByVal Value As Integer)
            _AppTimeOut = Value
        End Set
    End Property

    ''' <summary>
    ''' The result is the database read's result and is ignored by both callers.
    ''' </summary>
    Private Function LoadData() As Boolean
        '
        LoadData = True
        LoadData = ReadFromDataBase()
        '
    End Function

    Private Function ReadFromDataBase() As Boolean
        '
        Dim objUser As clsUser
        '
        Try
            '
            _LoadFailed = False
            ' These early returns leave _LoadFailed False, but Store performs the same checks, so
            ' no write follows them.
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            '
            AppTimeOut = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "AppTimeOut", "tblSysParameter", "ID = 1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
            ' Null from the lookup becomes 0 through NZ. The admin record is loaded fresh rather
            ' than reused, and the same is done again in Store.
            objUser = New clsUser(_App, "")
            objUser.LoadAdmin()
            UseLogin = objUser.UseLogin
            SimulateMouseCursor = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, cSection, "SimulateMouseCursor", SimulateMouseCursor)
            '
            Return True
            '
        Catch ex As Exception
            ' Any exception in the lookups blocks Store until a later load succeeds.
            _LoadFailed = True
            Return False
        End Try
    End Function

    Public Function Store() As Boolean
        '
        Dim lResult As Integer = 0
        Dim strSQL As String = ""
        Dim objUser As clsUser
        '
        Try
            '
            If _App Is Nothing Then Return False
            If _App.Database.OLEDBConnection Is Nothing Then Return False
            '
            If _LoadFailed Then Return False
            ' Updates the single parameter row; lResult is taken as the number of affected rows.
            strSQL = "UPDATE tblSysParameter SET AppTimeOut = " & AppTimeOut & " WHERE ID = 1"
            lResult = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            ' Zero rows updated means the row with ID 1 does not exist yet, so it is created with
            ' a new database GUID and the timeout.
            If lResult = 0 Then
                strSQL = "INSERT INTO tblSysParameter (ID, GUID_DB, AppTimeOut) VALUES " & " (1, " & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(System.Guid.NewGuid.ToString, _App.Database.OLEDBConnection, ",", True) & ", " & AppTimeOut & ")"
                lResult = _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, strSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End If
            '
            objUser = New clsUser(_App, "")
            ' The admin record is reloaded so that only UseLogin changes and its other fields are
            ' written back as loaded.
            objUser.LoadAdmin()
            objUser.UseLogin = UseLogin
            objUser.Store()
            '
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, cSection, "SimulateMouseCursor", SimulateMouseCursor)
            '
            Return True
            '
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' As with the Application setter, the load result is discarded here; check _LoadFailed through
    ''' Store's False return.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        '
        _App = Application
        LoadData()
        '
    End Sub

End Class
