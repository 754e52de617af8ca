' Keeps one lock-status row of tblLockStatus, keyed by an item GUID, in memory and writes it back.
' The file also defines a plain holder for query-builder filter settings. clsLockItem loads its
' row when it is constructed or when GUID_Item changes. Its setters record real edits in
' _HasChanges, and Store chooses INSERT or UPDATE by counting the rows that already exist. The
' lock type and its saved copy ID_Locktype_Tmp are linked, so IsEnabled can switch a lock off and
' back on. Delete is a soft delete that goes through Store, and all database work uses the
' connection, transaction and timeout of the clsApplication passed in.
Imports NORNERIO.Standard.BaseClasses
Imports System.Text
Imports NORNERIO.Standard.Components
Public Class clsLockItem
    Private _App As clsApplication
    Private _GUID_Item As String = ""
    Private _ID_Entity As clsEnums.eLockEntity = clsEnums.eLockEntity.Beobachtungen
    Private _GUID_User As String = ""
    Private _Date_Locked As Date? = Nothing
    Private _ID_Locktype As Integer = 0
    ''' <summary>
    ''' Holds the last positive lock type, so IsEnabled can restore it after the lock has been
    ''' switched off.
    ''' </summary>
    Private _ID_Locktype_Tmp As Integer = 0
    Private _Beschreibung As String = ""
    Private _Date_Changed As Date
    Private _Date_Service_Upload As Date
    Private _Date_Service_Download As Date
    Private _Date_Create As Date
    Private _Date_Insert As Date?
    Private _Flag_Service As Boolean = False
    Private _Flag_Deleted As Boolean = False
    ''' <summary>
    ''' Set by every setter that really changes a value. Store writes nothing while it is False and
    ''' clears it only after a write that affected a row.
    ''' </summary>
    Private _HasChanges As Boolean = False
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)

            _App = value
        End Set
    End Property
    Public Property Flag_Service() As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(ByVal value As Boolean)
            If Not _Flag_Service = value Then
                ' Once the service flag is set and an upload date later than the year 2000 has
                ' been read, the flag can no longer change. The attempt is ignored and _HasChanges
                ' is not marked.
                If _Flag_Service And _Date_Service_Upload.Year > 2000 Then
                    Return
                End If
                _HasChanges = True
                _Flag_Service = value
            End If
        End Set
    End Property
    Public Property Flag_Deleted() As Boolean
        Get
            Return _Flag_Deleted
        End Get
        Set(ByVal value As Boolean)
            If Not _Flag_Deleted = value Then
                _HasChanges = True
                _Flag_Deleted = value
            End If
        End Set
    End Property
    Public Property GUID_Item() As String
        Get
            Return FormatGUID_Std(_GUID_Item)
        End Get
        Set(ByVal value As String)

            ' Changing the key reloads from the database, so unsaved edits are lost and
            ' _HasChanges is reset. If no row exists for the new key, the fields are cleared and a
            ' later Store inserts.
            If Not GUID_Equal(_GUID_Item, value) Then
                _GUID_Item = value
                ReadFromDatabase()
            End If
        End Set
    End Property
    Public Property ID_Entity() As clsEnums.eLockEntity
        Get
            Return _ID_Entity
        End Get
        Set(ByVal value As clsEnums.eLockEntity)
            If Not value = _ID_Entity Then
                _ID_Entity = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public ReadOnly Property GUID_User() As String
        Get
            Return FormatGUID_Std(_GUID_User)
        End Get
    End Property

    Public ReadOnly Property Date_Locked() As Date?
        Get
            Return _Date_Locked
        End Get
    End Property
    Public Property IsEnabled() As Boolean
        Get
            ' Only a positive lock type counts as enabled; 0 means switched off.
            If _ID_Locktype > 0 Then Return True Else Return False
        End Get
        Set(value As Boolean)
            ' Example: with lock type 3, switching off copies 3 into ID_Locktype_Tmp and sets
            ' ID_Locktype to 0, and switching on copies 3 back. Each branch stores at once, and
            ' Store's result is not passed on.
            If value = True Then
                ID_Locktype = ID_Locktype_Tmp
                Store()
            Else
                ID_Locktype_Tmp = ID_Locktype
                ID_Locktype = 0
                Store()
            End If
        End Set
    End Property
    Public Property ID_Locktype() As Integer
        Get
            Return _ID_Locktype
        End Get
        Set(ByVal value As Integer)
            If Not _ID_Locktype = value Then
                _ID_Locktype = value
                _HasChanges = True
            End If
            ' Every positive lock type is mirrored into ID_Locktype_Tmp. That setter accepts it
            ' because the value now equals ID_Locktype.
            If _ID_Locktype > 0 Then
                ID_Locktype_Tmp = _ID_Locktype
            End If
        End Set
    End Property
    Public Property ID_Locktype_Tmp() As Integer
        Get
            Return _ID_Locktype_Tmp
        End Get
        Set(ByVal value As Integer)
            If Not _ID_Locktype_Tmp = value Then
                ' Only 0 or the current lock type are accepted, and any other value is dropped
                ' silently. For example, with ID_Locktype 2, setting 5 keeps the old value.
                If value = 0 Or value = ID_Locktype Then
                    _ID_Locktype_Tmp = value
                    _HasChanges = True
                End If
            End If
        End Set
    End Property
    Public Property Beschreibung() As String
        Get
            Return _Beschreibung
        End Get
        Set(ByVal value As String)
            ' Both the comparison and the stored text are trimmed, so a difference in outer
            ' whitespace only is not a change. The value must not be Nothing, because Trim is
            ' called on it.
            If Not _Beschreibung.Trim = value.Trim Then
                _Beschreibung = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public ReadOnly Property Date_Changed() As Date
        Get
            Return _Date_Changed
        End Get
    End Property

    Public ReadOnly Property Date_Service_Upload() As Date
        Get
            Return _Date_Service_Upload
        End Get
    End Property

    Public ReadOnly Property Date_Service_Download() As Date
        Get
            Return _Date_Service_Download
        End Get
    End Property
    Public ReadOnly Property Date_Create() As Date
        Get
            Return _Date_Create
        End Get
    End Property

    Public ReadOnly Property Date_Insert() As Date
        Get
            ' A missing insert date is returned as Date.MinValue.
            Return _Date_Insert.GetValueOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' The key is stored before ReadFromDatabase, which needs it. After construction ID_Entity is 0
    ''' unless a row was found, because ClearData resets it.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Item As String)
        _App = Application
        _GUID_Item = GUID_Item
        ReadFromDatabase()
    End Sub

    Private Sub ReadFromDatabase()
        ' Clearing first means a missing connection, an empty key or a missing row all leave the
        ' empty state with _HasChanges False. ClearData leaves _GUID_Item and _ID_Locktype_Tmp as
        ' they were.
        ClearData()
        If _App.Database.OLEDBConnection Is Nothing Then
            Return
        End If
        If _GUID_Item = "" Then
            Return
        End If
        Dim dsTemp As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE GUID_Item=" & FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        If dsTemp Is Nothing Then
            ClearData()
        Else
            If dsTemp.Tables(0).Rows.Count = 0 Then
                ClearData()
            Else
                With dsTemp.Tables(0).Rows(0)
                    _GUID_Item = FormatGUID_Std(NZ(.Item("GUID_Item"), "").ToString)
                    _GUID_User = FormatGUID_Std(NZ(.Item("GUID_User"), "").ToString)
                    _ID_Entity = CType(NZ(.Item("ID_Entity"), 0), clsEnums.eLockEntity)
                    _ID_Locktype = NZ(.Item("ID_Locktype"), 0)
                    _ID_Locktype_Tmp = NZ(.Item("ID_Locktype_Tmp"), 0)
                    _Beschreibung = NZ(.Item("Beschreibung"), "")
                    _Date_Locked = CDate(NZ(dsTemp.Tables(0).Rows(0).Item("Date_Locked"), Nothing))
                    ' A missing lock date becomes the current time, and Date_Create and
                    ' Date_Changed below follow the same rule.
                    If _Date_Locked = Date.MinValue Then
                        _Date_Locked = Now
                    End If
                    _Date_Create = NZ(dsTemp.Tables(0).Rows(0).Item("Date_Create"), Nothing)
                    If _Date_Create = Date.MinValue Then
                        _Date_Create = Now
                    End If
                    ' Date_Insert is read only when the table has that column; otherwise it stays
                    ' Nothing.
                    If dsTemp.Tables(0).Columns.Contains("Date_Insert") Then
                        _Date_Insert = DBValueToNullableDate(dsTemp.Tables(0).Rows(0).Item("Date_Insert"), False)
                    End If
                    _Date_Changed = NZ(dsTemp.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
                    If _Date_Changed = Date.MinValue Then
                        _Date_Changed = Now
                    End If
                    _Date_Service_Upload = NZ(dsTemp.Tables(0).Rows(0).Item("Date_Service_Upload"), Nothing)
                    If _Date_Service_Upload.ToString = "01.01.0001 00:00:00" Then
                        _Date_Service_Upload = Date.MinValue
                    End If
                    _Date_Service_Download = NZ(dsTemp.Tables(0).Rows(0).Item("Date_Service_Download"), Nothing)
                    If _Date_Service_Download.ToString = "01.01.0001 00:00:00" Then
                        _Date_Service_Download = Date.MinValue
                    End If
                    _Flag_Service = NZ(dsTemp.Tables(0).Rows(0).Item("Flag_Service"), 0)
                    _Flag_Deleted = NZ(dsTemp.Tables(0).Rows(0).Item("Flag_Deleted"), 0)
                    ' The values just read match the database, so the load itself is not a change.
                    _HasChanges = False
                End With
            End If
        End If
    End Sub

    Private Sub ClearData()
        ' Nothing on an enum field gives 0, which Store treats as no entity and refuses to write.
        _ID_Entity = Nothing
        _GUID_User = ""
        _Date_Locked = Nothing
        _ID_Locktype = 0
        _Beschreibung = ""
        _Date_Changed = Date.MinValue
        _Date_Create = Date.MinValue
        _Date_Insert = Nothing
        _Date_Service_Download = Date.MinValue
        _Date_Service_Upload = Date.MinValue
        _Flag_Service = False
        _Flag_Deleted = False
        _HasChanges = False
    End Sub

    Public Function Store() As Boolean
        Dim SQL As New StringBuilder
        If _App.Database.OLEDBConnection Is Nothing Then
            Return False
        End If
        ' Nothing changed counts as success, and the database is not touched.
        If Not _HasChanges Then
            Return True
        End If
        If _GUID_Item = "" Then
            Return False
        End If
        If _ID_Entity = Nothing Then
            Return False
        End If
        ' A record with neither a current nor a saved lock type is written only when it is marked
        ' deleted.
        If _ID_Locktype = 0 And _ID_Locktype_Tmp = 0 And _Flag_Deleted = False Then
            Return False
        End If
        Dim MyNow As String = FormatDate(Now, _App.Database.OLEDBConnection, False)
        ' When no row exists yet, the matching rows in tblDaten and tblTrash first get their
        ' export, filter and last-import flags and RefID reset to 0. Only then is the lock row
        ' inserted.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblLockStatus", "GUID_Item=" & FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) = 0 Then
            Dim tmpSQL As String = "UPDATE tblDaten SET Flag_Export=0,Flag_Filter=0,Flag_LastImport=0,RefID=0 WHERE GUID_Daten=" & FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True)
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            tmpSQL = "UPDATE tblTrash SET Flag_Export=0,Flag_Filter=0,Flag_LastImport=0,RefID=0 WHERE GUID_Daten=" & FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True)
            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
            SQL.Append("INSERT INTO tblLockStatus (")
            SQL.Append("GUID_Item,GUID_User,ID_Entity,")
            SQL.Append("Date_Locked,ID_Locktype,ID_Locktype_Tmp,")
            SQL.Append("Beschreibung,Flag_Deleted,")
            SQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            SQL.Append(") VALUES (")
            ' The locking user is taken from the application. The lock, create, insert and change
            ' dates all get the same current time held in MyNow.
            SQL.Append(FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_App.User.GUID_User, _App.Database.OLEDBConnection, ",", True) & "," & CInt(_ID_Entity) & ",")
            SQL.Append(MyNow & "," & FormatValue(_ID_Locktype, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & "," & FormatValue(_ID_Locktype_Tmp, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & ",")
            ' Single quotes in the description are doubled before it is placed in the SQL text.
            SQL.Append(FormatValue(_Beschreibung.Replace("'", "''"), True, True, "", Enums.eDBMS.eAccess, False, False, False) & "," & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",")
            SQL.Append(FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & "," & MyNow & "," & MyNow & "," & MyNow)
            SQL.Append(")")
            _App.NetObjects.Query.InitQuery(SQL.ToString)
        Else
            ' The update leaves GUID_User, Date_Locked, Date_Create and Date_Insert unchanged and
            ' stamps only Date_Changed.
            SQL.Append("UPDATE tblLockStatus SET ")
            SQL.Append("ID_Entity=" & CInt(_ID_Entity) & ",ID_Locktype=" & FormatValue(_ID_Locktype, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & ",ID_Locktype_Tmp=" & FormatValue(_ID_Locktype_Tmp, False, True, "0", Enums.eDBMS.eAccess, False, False, False) & ",")
            SQL.Append("Beschreibung=" & FormatValue(_Beschreibung.Replace("'", "''"), True, True, "", Enums.eDBMS.eAccess, False, False, False) & ", Flag_Deleted=" & FormatBoolean(_Flag_Deleted, _App.Database.OLEDBConnection) & ",")
            SQL.Append("Flag_Service=" & FormatBoolean(_Flag_Service, _App.Database.OLEDBConnection) & ",Date_Changed=" & MyNow)
            SQL.Append(" WHERE GUID_Item=" & FormatGUID(_GUID_Item, _App.Database.OLEDBConnection, ",", True))
            _App.NetObjects.Query.InitQuery(SQL.ToString)
        End If
        ' The shared query object must be prepared with InitQuery before ExecuteNonQuery. Only a
        ' write that affects at least one row clears _HasChanges, so a store that fails can be
        ' repeated.
        If _App.NetObjects.Query.ExecuteNonQuery > 0 Then
            _HasChanges = False
            Return True
        End If
        Return False
    End Function
    Public Function Delete() As Boolean
        ' Soft delete: the row stays, with Flag_Deleted set and both lock types 0, and the deleted
        ' flag lets it pass Store's no-lock check. If all three values were already set this way,
        ' Store returns True without writing.
        Flag_Deleted = True
        ID_Locktype = 0
        ID_Locktype_Tmp = 0
        Return Store()
    End Function
End Class
''' <summary>
''' Holds the settings of one query-builder criterion and has no behaviour of its own. Each instance
''' gets its own SearchValues list.
''' </summary>
Public Class clsQueryBuilderItem
    Public Property GUID_Item As String = ""
    Public Property FieldName As String = ""
    Public Property Relation As String = ""
    Public Property SearchValues As New List(Of String)
    Public Property FilterTypeText As String = ""
    Public Property Query As String = ""
    ''' <summary>
    ''' Both of these filter flags start as True.
    ''' </summary>
    Public Property FilterBeringung As Boolean = True
    Public Property FilterWiederfund As Boolean = True
    Public Property FilterType As clsFilterFields.eFilterType
    Public Property DataType As clsEnums.eDataType
    Public Property FilterTextBoxValue As String = ""
    Public Property UseWildcards As Boolean = False
    Public Property UseRefTableValue As Boolean = False
    Public Property SearchChildArten As Boolean = False
End Class
