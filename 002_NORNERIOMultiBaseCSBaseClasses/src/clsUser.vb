' Holds one row of tblUser and the rights logic built on it. Rows are fetched with SELECT * and
' mapped by FromRow. Plain text columns are read directly, while group, flag, mode and origin
' columns are decoded from text stored as bytes. Store reverses this: one parameterized INSERT or
' UPDATE writes the text columns, then one binary write per flag column follows, so the row must
' exist before those writes run. Logins by name and password or by Windows account scan the whole
' table in memory and then load the matching row. The admin row's UseLogin value switches user
' management on or off, and HasRights and GetWhereClause reload it on each call before applying
' group, owner and origin rules.
Imports System.Text
Imports NORNERIO.Standard.Components

''' <summary>
''' One row of tblUser: the logged-in user of clsApplication (App.User) or any user loaded by GUID.
''' Flags such as UserGroup, Import or UseLogin are stored as the text bytes of their value
''' (TextStringToByteArray); passwords as MD5StringHash(Password, True), as frmAssiInitDataBase writes them.
''' </summary>
Public Class clsUser

#Region "Enums"
    ''' <summary>
    ''' Picks the table and key column that GetGUID_User searches; Daten and any value not listed
    ''' here resolve to tblDaten and GUID_Daten.
    ''' </summary>
    Public Enum eTableType
        Daten = 1
        Orte = 2
        Regionen = 3
        KorrekturElemente = 4
    End Enum

    ''' <summary>
    ''' Results of CreateAdmin: AdminCreated also covers resetting an existing admin, and HasError
    ''' covers a missing tblUser as well as a failed Store.
    ''' </summary>
    Public Enum eCreateAdminStatus
        AdminCreated = 1
        AdminExists = 2
        NoConnection = 3
        HasError = 4
    End Enum
#End Region

#Region "Deklarationen"
    ''' <summary>
    ''' Compared case-insensitively after Trim, so a stored login of "admin" or "ADMIN" is also
    ''' treated as the admin row.
    ''' </summary>
    Private Const cAdminLogin As String = "Admin"

    Private _App As clsApplication
    ''' <summary>
    ''' Cached settings object; the UserSettings property rebuilds it whenever its ID_User no longer
    ''' matches this user's.
    ''' </summary>
    Private _UserSettings As clsUserSettings = Nothing
    ''' <summary>
    ''' Holds origin GUIDs in FormatGUID_Std notation without duplicates, because every entry goes
    ''' through Herkunft_Add; the list is persisted as one ";"-joined text in the Herkuenfte column.
    ''' </summary>
    Private _Herkuenfte As New List(Of String)
    Private _IsAdminRecord As Boolean = False

    ''' <summary>
    ''' Empty means no row is loaded; RechteFestgelegt, Delete and the new-record test in Store all
    ''' depend on it.
    ''' </summary>
    Public Property GUID_User As String = ""
    Public Property ID_User As Integer = 0
    Public Property UserName As String = ""
    Public Property Login As String = ""
    Public Property Abteilung As String = ""
    Public Property EMail As String = ""
    Public Property Telefon As String = ""
    Public Property UserSQL As String = ""
    Public Property PasswordHash As String = ""
    Public Property DomainUser As String = ""
    Public Property DomainUserHash As String = ""
    ''' <summary>
    ''' Gast_1 is also the fallback FromRow uses when the stored group number is not defined in
    ''' eUserGroup.
    ''' </summary>
    Public Property UserGroup As clsEnums.eUserGroup = clsEnums.eUserGroup.Gast_1
    Public Property UseLogin As Boolean = False
    Public Property Import As Boolean = False
    Public Property Export As Boolean = False
    Public Property ExportMBCS As Boolean = False
    Public Property EditKorrekturItems As Boolean = False
    Public Property FFHMonitoring As Boolean = False
    Public Property MaxListe As Integer = 0
    Public Property NoIntern As Boolean = False
    Public Property NoFalse As Boolean = False
    Public Property OnlyProtect As Boolean = False
    Public Property SQLSelect As Boolean = False
    Public Property SQLUpdate As Boolean = False
    Public Property ChangePWD As Boolean = False
    Public Property CloudUser As Boolean = False
    Public Property CanDisableUserSQL As Boolean = False
    Public Property CanDisableHerausgabe As Boolean = False
    ''' <summary>
    ''' With DoNotUse, Herkunft_HasItems is False whatever the list holds, so HasRights and
    ''' GetWhereClause ignore the origins.
    ''' </summary>
    Public Property Herkunft_Mode As clsEnums.eModeHerkunft = clsEnums.eModeHerkunft.DoNotUse
    Public Property ID_Owner As Integer = 0
    Public Property Date_Create As Date = Date.MinValue
    Public Property Date_Insert As Date = Date.MinValue
    Public Property Date_Changed As Date = Date.MinValue
#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Creates an empty user without touching the database; CreateAdmin, RemoveAdmin and
    ''' UserManagementActive use it and then call LoadAdmin.
    ''' </summary>
    Public Sub New(App As clsApplication)
        _App = App
    End Sub

    ''' <summary>Loads the user with this GUID; an empty or unknown GUID gives a new, unsaved user (an unknown one keeps its GUID, as the user form expects).</summary>
    Public Sub New(App As clsApplication, GUID_User As String)
        _App = App
        ' An empty GUID skips Load and leaves the defaults. A GUID with no row is first wiped by
        ' the Clear inside Load and then set again, so ID_User stays 0 and a later Store inserts
        ' the row under that GUID.
        If Not clsGlobalFunctions.GUID_Empty(GUID_User) AndAlso Not Load("GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, Connection, ",", True)) Then Me.GUID_User = clsGlobalFunctions.FormatGUID_Std(GUID_User)
    End Sub
#End Region

#Region "Properties"
    Private ReadOnly Property Connection As Object
        Get
            ' This can be Nothing, and every database method here checks for that and returns
            ' False, "" or NoConnection instead of querying.
            Return _App.Database.OLEDBConnection
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            ' Example: UserName "  " and Login " mk " give "mk", because a name that is only
            ' blanks falls back to the trimmed login.
            Return If(UserName.Trim <> "", UserName.Trim, Login.Trim)
        End Get
    End Property

    Public ReadOnly Property UserGroupName As String
        Get
            Return clsEnums.GetEnumDescription(UserGroup)
        End Get
    End Property

    Public ReadOnly Property IsAdmin As Boolean
        Get
            ' Both admin groups count here, but HasRights grants everything up front only to
            ' DatenbankAdmin_4; Admin_3 still passes through the origin and per-right checks.
            Return UserGroup = clsEnums.eUserGroup.Admin_3 OrElse UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
        End Get
    End Property

    ''' <summary>Rights count as set once a user row is loaded (or user management is off).</summary>
    Public ReadOnly Property RechteFestgelegt As Boolean
        Get
            ' Only the GUID is tested, so a user whose GUID was kept by the constructor for a
            ' missing row also reports True.
            Return Not clsGlobalFunctions.GUID_Empty(GUID_User)
        End Get
    End Property

    Public ReadOnly Property ShowSQL As Boolean
        Get
            ' SQL is shown for any admin group regardless of the stored SQLSelect flag.
            Return SQLSelect OrElse IsAdmin
        End Get
    End Property

    Public ReadOnly Property CurrentUserName As String
        Get
            ' A new clsWindowsUserManagement is created on every read; nothing is cached.
            Return (New clsWindowsUserManagement).GetCurrentUserName
        End Get
    End Property

    Public ReadOnly Property UserSettings As clsUserSettings
        Get
            ' Example: after another user with a different ID_User is loaded into this object, the
            ' next read discards the old settings and builds new ones.
            If _UserSettings Is Nothing OrElse _UserSettings.ID_User <> ID_User Then _UserSettings = New clsUserSettings(_App)
            Return _UserSettings
        End Get
    End Property

    Public ReadOnly Property FilterTableName As String
        Get
            ' Access uses one shared filter table; other DBMS get one table per user, e.g. ID_User
            ' 7 gives "tblFilter_7". An unsaved user (ID 0) would get "tblFilter_0".
            If _App.Database.DBMS = eDBMS.eAccess Then Return "tblFilter"
            Return "tblFilter_" & ID_User.ToString
        End Get
    End Property

    Public ReadOnly Property FilterTableName_Orte As String
        Get
            ' Same per-user naming as FilterTableName, used for place filters.
            If _App.Database.DBMS = eDBMS.eAccess Then Return "tblFilterOrte"
            Return "tblFilterOrte_" & ID_User.ToString
        End Get
    End Property
#End Region

#Region "Herkunft"
    Public ReadOnly Property Herkunft_HasItems As Boolean
        Get
            ' Both conditions are needed, so a list left over while the mode is DoNotUse has no
            ' effect on rights or filters.
            Return Herkunft_Mode <> clsEnums.eModeHerkunft.DoNotUse AndAlso _Herkuenfte.Count > 0
        End Get
    End Property

    Public ReadOnly Property Herkunft_Contains_Empty As Boolean
        Get
            ' The empty GUID is normalized the same way as stored entries, so Contains matches it
            ' whatever notation it was added in.
            Return _Herkuenfte.Contains(clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString))
        End Get
    End Property

    Public Sub Herkunft_Add(GUID_Herkunft As String)
        ' Normalizing first lets "{abc…}" and "abc…" count as one entry; a repeated GUID is
        ' ignored.
        Dim s As String = clsGlobalFunctions.FormatGUID_Std(GUID_Herkunft)
        If Not _Herkuenfte.Contains(s) Then _Herkuenfte.Add(s)
    End Sub

    Public Sub Herkunft_Remove(GUID_Herkunft As String)
        ' Normalized like Herkunft_Add, so any notation of a listed GUID removes it; an unlisted
        ' GUID changes nothing.
        _Herkuenfte.Remove(clsGlobalFunctions.FormatGUID_Std(GUID_Herkunft))
    End Sub

    Public Sub Herkunft_Clear()
        _Herkuenfte.Clear()
    End Sub

    ''' <summary>The list for "GUID_Herkunft IN (...)" in the database's GUID notation.</summary>
    Public ReadOnly Property Herkunft_GUID_Herkunft_IN_SQL As String
        Get
            ' Each entry is formatted for the current connection's GUID syntax; an empty list
            ' gives "", so callers guard with Herkunft_HasItems before building "IN (...)".
            Return String.Join(",", _Herkuenfte.Select(Function(g) clsGlobalFunctions.FormatGUID(g, Connection, ",", True)))
        End Get
    End Property

    ''' <summary>A DataView RowFilter over GUID_Herkunft for combo boxes.</summary>
    Public ReadOnly Property Herkunft_GUID_Herkunft_ComboxDataset_Filter As String
        Get
            If _Herkuenfte.Count = 0 Then Return ""
            ' Braces are stripped and each GUID is single-quoted for DataView syntax, e.g. "{1A…}"
            ' becomes "'1A…'"; an empty list returns "", meaning no filter.
            Dim sList As String = String.Join(",", _Herkuenfte.Select(Function(g) "'" & g.Replace("{", "").Replace("}", "") & "'"))
            ' Only ReduceRights excludes the listed origins; every other mode, including DoNotUse,
            ' produces an IN filter restricted to them.
            If Herkunft_Mode = clsEnums.eModeHerkunft.ReduceRights Then Return "GUID_Herkunft NOT IN (" & sList & ")"
            Return "GUID_Herkunft IN (" & sList & ")"
        End Get
    End Property
#End Region

#Region "Load / Store"
    ''' <summary>
    ''' Returns every field to its declared default and empties the origin list; Load and LoadAdmin
    ''' call it first because FromRow only adds origins.
    ''' </summary>
    Private Sub Clear()
        GUID_User = "" : ID_User = 0 : UserName = "" : Login = "" : Abteilung = "" : EMail = "" : Telefon = ""
        UserSQL = "" : PasswordHash = "" : DomainUser = "" : DomainUserHash = ""
        UserGroup = clsEnums.eUserGroup.Gast_1 : UseLogin = False
        Import = False : Export = False : ExportMBCS = False : EditKorrekturItems = False : FFHMonitoring = False
        MaxListe = 0 : NoIntern = False : NoFalse = False : OnlyProtect = False : SQLSelect = False : SQLUpdate = False
        ChangePWD = False : CloudUser = False : CanDisableUserSQL = False : CanDisableHerausgabe = False
        Herkunft_Mode = clsEnums.eModeHerkunft.DoNotUse : ID_Owner = 0 : _Herkuenfte.Clear() : _IsAdminRecord = False
        Date_Create = Date.MinValue : Date_Insert = Date.MinValue : Date_Changed = Date.MinValue
    End Sub

    ''' <summary>
    ''' Byte arrays are decoded with ByteArrayToTextString, and any other value is converted with
    ''' ToString; both results are trimmed, while Nothing and DBNull give "".
    ''' </summary>
    Private Shared Function BinText(Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        If TypeOf Value Is Byte() Then Return clsGlobalFunctions.ByteArrayToTextString(CType(Value, Byte())).Trim
        Return Value.ToString.Trim
    End Function

    Private Shared Function BinFlag(Value As Object) As Boolean
        Dim s As String = BinText(Value)
        ' Accepts "1", "-1" and "True" in any case; everything else, including "0", "" and a
        ' missing column, reads as False. Store writes "1"/"0" through Flag, so values round-trip.
        Return s = "1" OrElse s.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse s = "-1"
    End Function

    Private Shared Function BinInt(Value As Object) As Integer
        Dim s As String = BinText(Value)
        ' Non-numeric or empty text gives 0; numeric text passes through CInt, so "3" gives 3.
        Return If(IsNumeric(s), CInt(s), 0)
    End Function

    Private Shared Function Col(Row As DataRow, Column As String) As Object
        ' A missing column yields Nothing instead of throwing, so a tblUser without some column
        ' loads with that field at its default.
        If Not Row.Table.Columns.Contains(Column) Then Return Nothing
        Return Row.Item(Column)
    End Function

    Private Function Load(WhereClause As String) As Boolean
        ' Clearing first means a failed load, whether from no connection or no row, leaves an
        ' empty user rather than stale data.
        Clear()
        If Connection Is Nothing Then Return False
        ' WhereClause is appended unchanged; the only caller passes a GUID already formatted for
        ' the connection.
        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(Connection, "SELECT * FROM tblUser WHERE " & WhereClause, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' Only the first returned row is used when several match.
        If DS Is Nothing OrElse DS.Tables.Count = 0 OrElse DS.Tables(0).Rows.Count = 0 Then Return False
        FromRow(DS.Tables(0).Rows(0))
        Return True
    End Function

    Private Sub FromRow(R As DataRow)
        ' Overwrites every field except the origin list, which it only adds to, so it expects a
        ' Clear beforehand for a fresh list.
        GUID_User = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(Col(R, "GUID_User"), "").ToString)
        ID_User = CInt(clsGlobalFunctions.NZ(Col(R, "ID_User"), 0))
        UserName = clsGlobalFunctions.NZ(Col(R, "UserName"), "").ToString
        Login = clsGlobalFunctions.NZ(Col(R, "Login"), "").ToString
        Abteilung = clsGlobalFunctions.NZ(Col(R, "Abteilung"), "").ToString
        EMail = clsGlobalFunctions.NZ(Col(R, "eMail"), "").ToString
        Telefon = clsGlobalFunctions.NZ(Col(R, "Telefon"), "").ToString
        UserSQL = clsGlobalFunctions.NZ(Col(R, "UserSQL"), "").ToString
        PasswordHash = clsGlobalFunctions.NZ(Col(R, "UserPasswordHash"), "").ToString.Trim
        DomainUserHash = clsGlobalFunctions.NZ(Col(R, "DomainUserHash"), "").ToString.Trim
        DomainUser = BinText(Col(R, "DomainUser"))
        Dim iGroup As Integer = BinInt(Col(R, "UserGroup"))
        ' Example: a stored group number not defined in eUserGroup falls back to Gast_1 rather
        ' than producing an undefined enum value.
        UserGroup = If([Enum].IsDefined(GetType(clsEnums.eUserGroup), iGroup), CType(iGroup, clsEnums.eUserGroup), clsEnums.eUserGroup.Gast_1)
        UseLogin = BinFlag(Col(R, "UseLogin"))
        Import = BinFlag(Col(R, "Import"))
        Export = BinFlag(Col(R, "Export"))
        ExportMBCS = BinFlag(Col(R, "ExportMBCS"))
        EditKorrekturItems = BinFlag(Col(R, "EditKorrekturItems"))
        FFHMonitoring = BinFlag(Col(R, "FFHMonitoring"))
        MaxListe = BinInt(Col(R, "MaxListe"))
        NoIntern = BinFlag(Col(R, "NoIntern"))
        NoFalse = BinFlag(Col(R, "NoFalse"))
        OnlyProtect = BinFlag(Col(R, "OnlyProtect"))
        SQLSelect = BinFlag(Col(R, "SQLSelect"))
        SQLUpdate = BinFlag(Col(R, "SQLUpdate"))
        ChangePWD = BinFlag(Col(R, "ChangePassword"))
        CloudUser = BinFlag(Col(R, "CloudUser"))
        CanDisableUserSQL = BinFlag(Col(R, "DisableUserSQL"))
        CanDisableHerausgabe = BinFlag(Col(R, "DisableHerausgabe"))
        Dim iMode As Integer = BinInt(Col(R, "UseHerkuenfte"))
        Herkunft_Mode = If([Enum].IsDefined(GetType(clsEnums.eModeHerkunft), iMode), CType(iMode, clsEnums.eModeHerkunft), clsEnums.eModeHerkunft.DoNotUse)
        ' Accepts ";", "," or "|" as separators and drops empty pieces; each piece is trimmed and
        ' normalized, and duplicates collapse in Herkunft_Add.
        For Each s As String In BinText(Col(R, "Herkuenfte")).Split(New Char() {";"c, ","c, "|"c}, StringSplitOptions.RemoveEmptyEntries)
            Herkunft_Add(s.Trim)
        Next
        ID_Owner = CInt(clsGlobalFunctions.NZ(Col(R, "ID_Owner"), 0))
        ' The date is assigned only when this check does not give DBNull; otherwise it keeps
        ' Date.MinValue from Clear.
        If Not IsDBNull(clsGlobalFunctions.NZ(Col(R, "Date_Create"), DBNull.Value)) Then Date_Create = CDate(Col(R, "Date_Create"))
        If Not IsDBNull(clsGlobalFunctions.NZ(Col(R, "Date_Insert"), DBNull.Value)) Then Date_Insert = CDate(Col(R, "Date_Insert"))
        If Not IsDBNull(clsGlobalFunctions.NZ(Col(R, "Date_Changed"), DBNull.Value)) Then Date_Changed = CDate(Col(R, "Date_Changed"))
        _IsAdminRecord = Login.Trim.Equals(cAdminLogin, StringComparison.OrdinalIgnoreCase)
    End Sub

    ''' <summary>All user rows (small table); lookups by login or Windows name run over it, so no input reaches SQL text.</summary>
    Private Function AllUsers() As DataTable
        If Connection Is Nothing Then Return Nothing
        ' The whole table is fetched, and matching is done in .NET so login names and Windows
        ' names never become part of the SQL text.
        Dim DS As DataSet = _App.NetObjects.Access.GetDataSet(Connection, "SELECT * FROM tblUser ORDER BY ID_User", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If DS Is Nothing OrElse DS.Tables.Count = 0 Then Return Nothing
        Return DS.Tables(0)
    End Function

    Private Function FindRow(Match As Func(Of DataRow, Boolean)) As DataRow
        Dim T As DataTable = AllUsers()
        If T Is Nothing Then Return Nothing
        For Each R As DataRow In T.Rows
            ' Rows marked Flag_Deleted are skipped for every lookup, so their logins and Windows
            ' hashes neither match nor block reuse.
            If CBool(clsGlobalFunctions.NZ(Col(R, "Flag_Deleted"), False)) Then Continue For
            ' Rows come sorted by ID_User, so when several rows match, the one with the lowest ID
            ' wins.
            If Match(R) Then Return R
        Next
        Return Nothing
    End Function

    ''' <summary>Loads the admin account (login "Admin"); it carries the database-wide UseLogin switch.</summary>
    Public Function LoadAdmin() As Boolean
        ' Returns False with an empty user when no non-deleted row has the admin login.
        Clear()
        Dim R As DataRow = FindRow(Function(x) clsGlobalFunctions.NZ(Col(x, "Login"), "").ToString.Trim.Equals(cAdminLogin, StringComparison.OrdinalIgnoreCase))
        If R Is Nothing Then Return False
        FromRow(R)
        Return True
    End Function

    Private Function ParamName(Name As String) As String
        ' Oracle binds ":Name" and other DBMS bind "@Name", e.g. "UserName" becomes ":UserName" or
        ' "@UserName"; Store relies on this for every placeholder.
        Return If(_App.Database.DBMS = eDBMS.eOracle, ":", "@") & Name
    End Function

    Private Sub SetBinary(Column As String, Value As String)
        ' Converts the text to bytes and updates one column of the row identified by GUID_User, so
        ' that row must already exist when this runs.
        _App.NetObjects.Access.UpdateTableBinaryItem(Connection, "tblUser", Column, clsGlobalFunctions.TextStringToByteArray(Value),
                                                     "GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, Connection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, "", True)
    End Sub

    Private Shared Function Flag(Value As Boolean) As String
        ' The counterpart of BinFlag: True is stored as "1" and False as "0".
        Return If(Value, "1", "0")
    End Function

    ''' <summary>Writes the user (a new GUID and the next ID_User for a new one). False with ErrorText on failure.</summary>
    Public Function Store(Optional ByRef ErrorText As String = "") As Boolean
        ErrorText = ""
        If Connection Is Nothing Then ErrorText = "Keine Datenbankverbindung." : Return False
        Try
            ' A row counts as new when the GUID is empty or ID_User is 0, which covers the
            ' constructor case of a GUID with no row.
            Dim IsNew As Boolean = clsGlobalFunctions.GUID_Empty(GUID_User) OrElse ID_User = 0
            Dim Q = _App.NetObjects.Query
            If IsNew Then
                If clsGlobalFunctions.GUID_Empty(GUID_User) Then GUID_User = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
                ' The next ID is the table maximum plus one, e.g. a maximum of 12 gives 13;
                ' deleted rows still count toward the maximum.
                ID_User = CInt(clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(Connection, "ID_User", "tblUser", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)) + 1
                ' The GUID and ID are written as literals; the eleven remaining columns become
                ' placeholders in the same order as the parameters added below.
                Q.InitQuery("INSERT INTO tblUser (GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,DomainUserHash,UserPasswordHash,UserSQL,Date_Create,Date_Insert,Date_Changed) VALUES (" &
                            clsGlobalFunctions.FormatGUID(GUID_User, Connection, ",", True) & "," & ID_User & "," &
                            String.Join(",", {"UserName", "Login", "Abteilung", "eMail", "Telefon", "DomainUserHash", "UserPasswordHash", "UserSQL", "Date_Create", "Date_Insert", "Date_Changed"}.Select(Function(n) ParamName(n))) & ")")
            Else
                ' Updates only the text columns and Date_Changed; Date_Create and Date_Insert keep
                ' their stored values.
                Q.InitQuery("UPDATE tblUser SET UserName=" & ParamName("UserName") & ",Login=" & ParamName("Login") & ",Abteilung=" & ParamName("Abteilung") &
                            ",eMail=" & ParamName("eMail") & ",Telefon=" & ParamName("Telefon") & ",DomainUserHash=" & ParamName("DomainUserHash") &
                            ",UserPasswordHash=" & ParamName("UserPasswordHash") & ",UserSQL=" & ParamName("UserSQL") & ",Date_Changed=" & ParamName("Date_Changed") &
                            " WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, Connection, ",", True))
            End If
            ' Parameters are added in the same order as their placeholders appear. The two
            ' creation dates go in only for the INSERT, which is the only statement that lists
            ' them, and Date_Changed comes last in both statements.
            Q.AddParameterWithValue("UserName", UserName.Trim)
            Q.AddParameterWithValue("Login", Login.Trim)
            Q.AddParameterWithValue("Abteilung", Abteilung.Trim)
            Q.AddParameterWithValue("eMail", EMail.Trim)
            Q.AddParameterWithValue("Telefon", Telefon.Trim)
            Q.AddParameterWithValue("DomainUserHash", DomainUserHash.Trim)
            Q.AddParameterWithValue("UserPasswordHash", PasswordHash.Trim)
            Q.AddParameterWithValue("UserSQL", UserSQL)
            If IsNew Then
                Q.AddParameterWithValue("Date_Create", Now)
                Q.AddParameterWithValue("Date_Insert", Now)
            End If
            Q.AddParameterWithValue("Date_Changed", Now)
            Q.ExecuteNonQuery()

            ' The group, flags, limits and origins are written one column at a time after the main
            ' statement, because that statement has created or identified the row they target.
            SetBinary("UserGroup", CInt(UserGroup).ToString)
            SetBinary("UseLogin", Flag(UseLogin))
            SetBinary("Import", Flag(Import))
            SetBinary("Export", Flag(Export))
            SetBinary("ExportMBCS", Flag(ExportMBCS))
            SetBinary("EditKorrekturItems", Flag(EditKorrekturItems))
            SetBinary("FFHMonitoring", Flag(FFHMonitoring))
            SetBinary("MaxListe", MaxListe.ToString)
            SetBinary("NoIntern", Flag(NoIntern))
            SetBinary("NoFalse", Flag(NoFalse))
            SetBinary("OnlyProtect", Flag(OnlyProtect))
            SetBinary("SQLSelect", Flag(SQLSelect))
            SetBinary("SQLUpdate", Flag(SQLUpdate))
            SetBinary("ChangePassword", Flag(ChangePWD))
            SetBinary("CloudUser", Flag(CloudUser))
            SetBinary("DomainUser", DomainUser.Trim)
            SetBinary("DisableUserSQL", Flag(CanDisableUserSQL))
            SetBinary("DisableHerausgabe", Flag(CanDisableHerausgabe))
            SetBinary("UseHerkuenfte", CInt(Herkunft_Mode).ToString)
            ' Joined with ";", one of the separators FromRow splits on, so the list survives a
            ' save and reload.
            SetBinary("Herkuenfte", String.Join(";", _Herkuenfte))
            Return True
        Catch ex As Exception
            ' Any exception from the query or the binary writes ends here; columns written before
            ' it stay as written.
            ErrorText = ex.Message
            Return False
        End Try
    End Function
#End Region

#Region "Passwords and login"
    Private Shared Function HashPassword(Password As String) As String
        Return clsGlobalFunctions.MD5StringHash(Password, True)
    End Function

    Private Shared Function HashWindowsUser(WindowsUser As String) As String
        Return clsGlobalFunctions.MD5StringHash(WindowsUser.Trim.ToUpper, True)
    End Function

    Public Function CheckPWD(Password As String) As Boolean
        ' Compared ignoring case, so a hash stored in upper- or lowercase hex still matches the
        ' computed one.
        Return String.Equals(PasswordHash.Trim, HashPassword(Password), StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>Sets the hash of a new password; an empty password is refused when Check is set.</summary>
    Public Function SetNewPassword(Password As String, Check As Boolean) As Boolean
        ' With Check False even "" is hashed and accepted; CreateAdmin calls it that way.
        If Check AndAlso Password = "" Then Return False
        PasswordHash = HashPassword(Password)
        Return True
    End Function

    Public Sub SetNewWindowsUser(WindowsUser As String)
        DomainUser = WindowsUser.Trim
        ' Clearing the Windows name also clears its hash rather than hashing an empty string.
        DomainUserHash = If(DomainUser = "", "", HashWindowsUser(DomainUser))
    End Sub

    ''' <summary>"" when the login may be used by this user, else the reason.</summary>
    Public Function CanUseLoginMsg(NewLogin As String) As String
        If NewLogin.Trim = "" Then Return "Es wurde kein Anmeldename angegeben."
        Dim Me_GUID As String = GUID_User
        ' The user's own row is excluded by GUID, so keeping the current login passes; the login
        ' is compared trimmed and case-insensitively.
        Dim R As DataRow = FindRow(Function(x) clsGlobalFunctions.NZ(Col(x, "Login"), "").ToString.Trim.Equals(NewLogin.Trim, StringComparison.OrdinalIgnoreCase) AndAlso
                                           Not clsGlobalFunctions.GUID_Equal(clsGlobalFunctions.NZ(Col(x, "GUID_User"), "").ToString, Me_GUID))
        If R IsNot Nothing Then Return "Der Anmeldename «" & NewLogin.Trim & "» wird bereits verwendet."
        Return ""
    End Function

    Private Function AfterLogin() As Boolean
        ' Every successful login goes through here, so both login paths write the same log entry
        ' for the now-loaded GUID.
        _App.AddUserLoginLog(GUID_User, clsApplication.eUserLoginAction.Login)
        Return True
    End Function

    Public Function LoginDataBaseUser(LoginName As String, Password As String, ByRef ErrMessage As String) As Boolean
        ErrMessage = ""
        ' The login is trimmed and compared case-insensitively against non-deleted rows only.
        Dim R As DataRow = FindRow(Function(x) clsGlobalFunctions.NZ(Col(x, "Login"), "").ToString.Trim.Equals(LoginName.Trim, StringComparison.OrdinalIgnoreCase))
        If R Is Nothing Then
            ErrMessage = "Der Benutzer «" & LoginName.Trim & "» ist nicht vorhanden."
            Return False
        End If
        ' The password is checked against the row before FromRow, so a failed attempt leaves this
        ' object's fields unchanged.
        If Not String.Equals(clsGlobalFunctions.NZ(Col(R, "UserPasswordHash"), "").ToString.Trim, HashPassword(Password), StringComparison.OrdinalIgnoreCase) Then
            ErrMessage = "Das eingegebene Passwort ist nicht korrekt."
            Return False
        End If
        ' The row is mapped without a preceding Clear, so origins already held by this object are
        ' kept alongside those of the row.
        FromRow(R)
        Return AfterLogin()
    End Function

    Public Function LoginWindowsUser(WindowsUser As String, ByRef ErrMessage As String, ID_Owner As Integer) As Boolean
        ErrMessage = ""
        Dim sHash As String = HashWindowsUser(WindowsUser)
        ' An ID_Owner of 0 accepts any owner; otherwise only rows with that ID_Owner match, e.g. 5
        ' matches rows owned by 5 and no others.
        Dim R As DataRow = FindRow(Function(x) String.Equals(clsGlobalFunctions.NZ(Col(x, "DomainUserHash"), "").ToString.Trim, sHash, StringComparison.OrdinalIgnoreCase) AndAlso
                                           (ID_Owner = 0 OrElse CInt(clsGlobalFunctions.NZ(Col(x, "ID_Owner"), 0)) = ID_Owner))
        If R Is Nothing Then
            ErrMessage = "Für das Windows-Konto «" & WindowsUser.Trim & "» ist kein Benutzer eingetragen."
            Return False
        End If
        FromRow(R)
        Return AfterLogin()
    End Function
#End Region

#Region "Admin"
    ''' <summary>
    ''' Creates the admin account (login "Admin", password "admin", group database administrator) when none exists;
    ''' with DoReset an existing admin gets that password and the admin rights back.
    ''' </summary>
    Public Function CreateAdmin(DoReset As Boolean) As eCreateAdminStatus
        ' The checks run in order: no connection gives NoConnection, a missing tblUser gives
        ' HasError, and only then is the admin looked up.
        If Connection Is Nothing Then Return eCreateAdminStatus.NoConnection
        If Not _App.NetObjects.Access.ExistTable(Connection, "tblUser", Nothing, False) Then Return eCreateAdminStatus.HasError
        Dim Admin As New clsUser(_App)
        ' A separate instance is used, so this object's own user stays untouched; with DoReset a
        ' found admin is rewritten instead of reported.
        If Admin.LoadAdmin() AndAlso Not DoReset Then Return eCreateAdminStatus.AdminExists
        With Admin
            ' Only a newly created admin gets the login and display name; a reset keeps the
            ' existing ones and also keeps its UseLogin value.
            If clsGlobalFunctions.GUID_Empty(.GUID_User) Then
                .Login = cAdminLogin
                .UserName = "Datenbankadministrator"
            End If
            .SetNewPassword("admin", False)
            .UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4
            ' For DatenbankAdmin_4 the group table fixes these rights, so the True passed in is
            ' ignored: Import and the other listed rights come out True, while NoIntern and
            ' OnlyProtect come out False.
            .Import = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.Import, True)
            .Export = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.Export, True)
            .ExportMBCS = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.ExportMBCS, True)
            .FFHMonitoring = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.FFHMonitoring, True)
            .EditKorrekturItems = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.EditKorrekturItems, True)
            .NoIntern = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.NoIntern, False)
            .OnlyProtect = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.OnlyProtected, False)
            .CanDisableHerausgabe = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.DisableHerausgabe, True)
            ' ChangePWD has no fixed value for the admin groups (-1), so the passed False is used.
            .ChangePWD = GetUserGroupRightsData(.UserGroup, clsEnums.eUserGroupDefaultData.ChangePWD, False)
            .SQLSelect = True
            .SQLUpdate = True
            .CanDisableUserSQL = True
            ' Store inserts when no admin row was found (empty GUID) and updates the found row on
            ' a reset.
            If .Store() = False Then Return eCreateAdminStatus.HasError
        End With
        Return eCreateAdminStatus.AdminCreated
    End Function

    ''' <summary>Turns user management off (UseLogin of the admin account).</summary>
    Public Function RemoveAdmin() As Boolean
        Dim Admin As New clsUser(_App)
        If Not Admin.LoadAdmin() Then Return False
        ' Only the admin row's UseLogin flag is cleared; the admin and all other users remain
        ' stored.
        Admin.UseLogin = False
        Return Admin.Store()
    End Function

    ''' <summary>Deletes this user's row (the master data page's user list).</summary>
    Public Function Delete() As Boolean
        If Connection Is Nothing OrElse clsGlobalFunctions.GUID_Empty(GUID_User) Then Return False
        ' The row is removed outright rather than flagged; True only when at least one row was
        ' affected.
        Return _App.NetObjects.Access.Execute(Connection, "DELETE FROM tblUser WHERE GUID_User=" & clsGlobalFunctions.FormatGUID(GUID_User, Connection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0
    End Function
#End Region

#Region "Rights"
    ''' <summary>
    ''' The fixed value of a right for a user group: 1 or 0, or -1 where the user's own setting counts.
    ''' </summary>
    Public Function GetUserGroupDefaultRightsData(Group As clsEnums.eUserGroup, Data As clsEnums.eUserGroupDefaultData) As Integer
        ' Example: (Admin_3, Import) gives 1, (DatenbankAdmin_4, NoIntern) gives 0, and (Gast_1,
        ' Import) gives 0. Any other pair, including every Erfasser_2 request and ChangePWD for
        ' admins, falls through to -1.
        Select Case Group
            Case clsEnums.eUserGroup.Admin_3, clsEnums.eUserGroup.DatenbankAdmin_4
                Select Case Data
                    Case clsEnums.eUserGroupDefaultData.Import, clsEnums.eUserGroupDefaultData.Export, clsEnums.eUserGroupDefaultData.ExportMBCS,
                         clsEnums.eUserGroupDefaultData.EditKorrekturItems, clsEnums.eUserGroupDefaultData.FFHMonitoring,
                         clsEnums.eUserGroupDefaultData.DisableHerausgabe, clsEnums.eUserGroupDefaultData.SQLSelect, clsEnums.eUserGroupDefaultData.SQLUpdate
                        Return 1
                    Case clsEnums.eUserGroupDefaultData.OnlyProtected, clsEnums.eUserGroupDefaultData.NoIntern, clsEnums.eUserGroupDefaultData.NoFalse
                        Return 0
                    Case clsEnums.eUserGroupDefaultData.UseHerkuenfte
                        Return CInt(clsEnums.eModeHerkunft.DoNotUse)
                End Select
            Case clsEnums.eUserGroup.Gast_1
                Select Case Data
                    Case clsEnums.eUserGroupDefaultData.Import, clsEnums.eUserGroupDefaultData.ExportMBCS, clsEnums.eUserGroupDefaultData.EditKorrekturItems,
                         clsEnums.eUserGroupDefaultData.FFHMonitoring, clsEnums.eUserGroupDefaultData.SQLUpdate, clsEnums.eUserGroupDefaultData.DisableHerausgabe
                        Return 0
                End Select
        End Select
        Return -1
    End Function

    Public Function GetUserGroupRightsData(Group As clsEnums.eUserGroup, Data As clsEnums.eUserGroupDefaultData, UserValue As Boolean) As Boolean
        Dim I As Integer = GetUserGroupDefaultRightsData(Group, Data)
        ' Example: Gast_1 with Export gives -1, so the user's own Export flag decides; Admin_3
        ' with Import gives 1, so the result is True whatever the user's flag is.
        If I = -1 Then Return UserValue
        Return I <> 0
    End Function

    Private ReadOnly Property UserManagementActive As Boolean
        Get
            ' The admin row is reloaded from the database on every read, so each HasRights or
            ' GetWhereClause call queries tblUser.
            Dim Admin As New clsUser(_App)
            Return Admin.LoadAdmin() AndAlso Admin.UseLogin
        End Get
    End Property

    ''' <summary>
    ''' Whether the logged-in user may do Right on a record owned by GUID_Owner (and of origin GUID_Herkunft).
    ''' Without user management every right is granted.
    ''' </summary>
    Public Function HasRights(Right As clsEnums.eUserRights, Optional GUID_Owner As String = "", Optional ByRef Message As String = "", Optional GUID_Herkunft As String = "") As Boolean
        Message = ""
        ' The checks run in this order: management off grants everything, no loaded user refuses,
        ' and DatenbankAdmin_4 is granted before any origin or per-right rule applies.
        If Not UserManagementActive Then Return True
        If clsGlobalFunctions.GUID_Empty(GUID_User) Then
            Message = "Es ist kein Benutzer angemeldet."
            Return False
        End If
        If UserGroup = clsEnums.eUserGroup.DatenbankAdmin_4 Then Return True

        ' Applies only when an origin is given, it is on the user's list, and the mode is not
        ' DoNotUse.
        If Herkunft_HasItems AndAlso Not clsGlobalFunctions.GUID_Empty(GUID_Herkunft) AndAlso _Herkuenfte.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Herkunft)) Then
            ' Listed origins: "Rechte einschränken" refuses, "Rechte erweitern" grants data rights.
            If Herkunft_Mode = clsEnums.eModeHerkunft.ReduceRights Then
                Message = "Für Daten dieser Herkunft haben Sie keine Rechte."
                Return False
            End If
            ' In the extending mode every right except the two status edits is granted here; those
            ' two fall through to the group check below.
            If Right <> clsEnums.eUserRights.eEditLockStatus AndAlso Right <> clsEnums.eUserRights.eEditOffiziellStatus Then Return True
        End If

        Dim bOk As Boolean
        Select Case Right
            Case clsEnums.eUserRights.eImportData
                ' Each import or export right combines the group's fixed value with the user's own
                ' flag through GetUserGroupRightsData.
                bOk = GetUserGroupRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Import, Import)
            Case clsEnums.eUserRights.eExportData
                bOk = GetUserGroupRightsData(UserGroup, clsEnums.eUserGroupDefaultData.Export, Export)
            Case clsEnums.eUserRights.eExportDataMBCS
                bOk = GetUserGroupRightsData(UserGroup, clsEnums.eUserGroupDefaultData.ExportMBCS, ExportMBCS)
            Case clsEnums.eUserRights.eEditLockStatus, clsEnums.eUserRights.eEditOffiziellStatus
                ' Changing lock or official status needs Admin_3 here, since DatenbankAdmin_4 has
                ' already returned True above.
                bOk = IsAdmin
            Case clsEnums.eUserRights.eAddNew, clsEnums.eUserRights.eAddNewOrt
                bOk = IsAdmin OrElse UserGroup = clsEnums.eUserGroup.Erfasser_2
            Case Else
                ' Edit, delete and move: admins always, data entry users on their own records.
                bOk = IsAdmin OrElse (UserGroup = clsEnums.eUserGroup.Erfasser_2 AndAlso
                                      (clsGlobalFunctions.GUID_Empty(GUID_Owner) OrElse clsGlobalFunctions.GUID_Equal(GUID_Owner, GUID_User)))
        End Select
        ' The refusal names the user and group, e.g. "Der Benutzer «mk» (…) hat für diese Aktion
        ' keine Rechte."
        If Not bOk Then Message = "Der Benutzer «" & Name & "» (" & UserGroupName & ") hat für diese Aktion keine Rechte."
        Return bOk
    End Function

    ''' <summary>The owner (GUID_User) of a record of the given kind; "" when not found.</summary>
    Public Function GetGUID_User(GUID As String, TableType As eTableType) As String
        If Connection Is Nothing OrElse clsGlobalFunctions.GUID_Empty(GUID) Then Return ""
        Dim sTable As String, sKey As String
        ' Kinds not listed, including Daten, look up tblDaten by GUID_Daten.
        Select Case TableType
            Case eTableType.Orte : sTable = "tblGeometrie" : sKey = "GUID_Ort"
            Case eTableType.Regionen : sTable = "tblRegionen" : sKey = "GUID_Region"
            Case eTableType.KorrekturElemente : sTable = "tblKorrekturElemente" : sKey = "GUID_KorrekturElement"
            Case Else : sTable = "tblDaten" : sKey = "GUID_Daten"
        End Select
        ' Returns the GUID_User column of the record; when no row is found, the result is "" as
        ' stated above.
        Dim o As Object = _App.NetObjects.Access.DLookup(Connection, "GUID_User", sTable, sKey & "=" & clsGlobalFunctions.FormatGUID(GUID, Connection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        Return clsGlobalFunctions.NZ(o, "").ToString
    End Function

    ''' <summary>
    ''' The WHERE part that limits observation lists to what the user may see: the user's own SQL
    ''' (unless switched off by a user who may) and the origin (Herkunft) list.
    ''' </summary>
    Public Function GetWhereClause(DisableUserSQL As Boolean, OnlyProtected As Boolean, NoIntern As Boolean, NoFalse As Boolean, Bundesland As eBundeslaender) As String
        Dim Parts As New List(Of String)
        If UserManagementActive Then
            ' The user's SQL is bracketed so its OR terms cannot leak into the combined clause; it
            ' is dropped only when the caller asks to disable it and CanDisableUserSQL allows
            ' that.
            If UserSQL.Trim <> "" AndAlso Not (DisableUserSQL AndAlso CanDisableUserSQL) Then Parts.Add("(" & UserSQL.Trim & ")")
            If Herkunft_HasItems AndAlso Herkunft_Mode = clsEnums.eModeHerkunft.ReduceRights Then
                ' Records without an origin stay visible; the Herkunft_HasItems guard ensures the
                ' IN list is never empty here.
                Parts.Add("(tblDaten.GUID_Herkunft IS NULL OR tblDaten.GUID_Herkunft NOT IN (" & Herkunft_GUID_Herkunft_IN_SQL & "))")
            End If
        End If
        ' Returns "" when management is off or nothing applies; with both parts it gives "(user
        ' SQL) AND (tblDaten.GUID_Herkunft IS NULL OR …)".
        Return String.Join(" AND ", Parts)
    End Function
#End Region

End Class
