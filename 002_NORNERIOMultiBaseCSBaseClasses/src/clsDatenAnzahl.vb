''' <summary>
''' Keeps one row of tblDatenAnzahl in step with the database: a count (Anzahl) of a given count
''' type, attached to a parent record identified by GUID_Daten. An instance is filled in one of two
''' ways: the constructors and the GUID_DatenAnzahl setter go through ReadFromDatabase, while
''' FromRow takes an already loaded DataRow; both write the private fields directly and clear
''' _HasChanges. The public setters raise _HasChanges only when a value really differs. Store writes
''' only while that flag is set and picks INSERT, UPDATE or Delete depending on whether the key
''' already exists and whether Anzahl has a value. CanStore and HasLockedChilds guard the writes,
''' and each successful write refreshes the parent's change date through UpdateChangeDateByGUID.
''' </summary>
Public Class clsDatenAnzahl

#Region "Properties"
    Public Property Application As clsApplication
    ''' <summary>
    ''' Runs a DCount on tblLockStatus on every read. It looks for entries that have ID_Locktype
    ''' above 0, are not flagged deleted (0 or NULL) and whose GUID_Item equals this record's parent
    ''' GUID_Daten. Any such entry makes the result True, which blocks both CanStore and Delete.
    ''' </summary>
    Public ReadOnly Property HasLockedChilds As Boolean
        Get
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True).ToUpper, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property GUID_Daten As String
        Get
            ' The GUID is always kept and handed out in FormatGUID_Std form.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' If the new GUID is equal as GUID_Equal judges it, the setter returns without
            ' touching the change flag.
            If Not clsGlobalFunctions.GUID_Equal(value, _GUID_Daten) Then
                _HasChanges = True
                _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(value)
            End If
        End Set
    End Property
#End Region

#Region "UserProperties"
    Private _ID_AnzahlTyp As Integer = 0
    Public Property ID_AnzahlTyp As Integer
        Get
            Return _ID_AnzahlTyp
        End Get
        Set(value As Integer)
            ' A type of 0 means no type has been chosen; CanStore rejects that value.
            If value <> _ID_AnzahlTyp Then _HasChanges = True
            _ID_AnzahlTyp = value
        End Set
    End Property

    Private _Anzahl As Integer?
    Public Property Anzahl As Integer?
        Get
            Return _Anzahl
        End Get
        Set(value As Integer?)
            ' The comparison goes through the getter, so assigning the value already held leaves
            ' _HasChanges unchanged.
            If clsGlobalFunctions.Is_Equal(Anzahl, value) Then Return
            _HasChanges = True
            _Anzahl = value
        End Set
    End Property

    Public Property GUID_DatenAnzahl As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_DatenAnzahl)
        End Get
        Set(value As String)
            ' This setter never marks a change. It trims and normalises the key, then reloads
            ' through ReadFromDatabase; when a row is found, the other fields are replaced with
            ' its stored values.
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(value.Trim)
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property AnzahlTyp As String
        Get
            ' Type 0 gives an empty string without looking anything up. Any other type is resolved
            ' from the in-memory UserRefList data in German.
            If ID_AnzahlTyp = 0 Then Return ""
            Return Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, ID_AnzahlTyp, clsEnums.eSprache.German)
        End Get
    End Property

#End Region

#Region "Checkproperys"


    ''' <summary>
    ''' Holds the messages from the latest CanStore evaluation. Each evaluation clears the list
    ''' first, and Store also clears it when there is no connection.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors As New List(Of String)
    ReadOnly Property CanStore As Boolean
        Get
            ' All three checks run without stopping at the first failure, so several messages can
            ' pile up. For example, a fresh instance with no parent and type 0 collects two
            ' messages, and the lock query still runs.
            CanStore = True
            LastCanStoreErrors.Clear()

            '' GUID_Daten 
            If _GUID_Daten.Trim = "" Then
                CanStore = False
                LastCanStoreErrors.Add("Es wurde keine GUID_Daten zugeordnet.")
            End If
            If HasLockedChilds = True Then
                CanStore = False
                LastCanStoreErrors.Add("Die Beobachtung befindet sich im Änderungsschutz.")
            End If
            If _ID_AnzahlTyp = 0 Then
                CanStore = False
                LastCanStoreErrors.Add("Es wurde kein Anzahl-Typ angegeben.")
            End If
        End Get
    End Property
#End Region

    ''' <summary>
    ''' An empty key means no stored row is known yet; Store later either finds one for the
    ''' parent/type pair or generates a new GUID.
    ''' </summary>
    Private _GUID_DatenAnzahl As String = ""
    Private _GUID_Daten As String = ""
    ''' <summary>
    ''' Raised by the public setters and cleared after every load, successful store, deletion or
    ''' ClearData, so Store skips any instance whose fields match the database.
    ''' </summary>
    Private _HasChanges As Boolean = False

#Region "New"
    Public Sub New(Application As clsApplication)
        Me.Application = Application
        ' Clearing with Extended leaves an unsaved record with no key, no parent, type 0 and no
        ' count.
        ClearData(True)
    End Sub
    Public Sub New(Application As clsApplication, GUID_DatenAnzahl As String)
        Me.Application = Application
        _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(GUID_DatenAnzahl)
        ' Loads the row with this key; if none is found, ReadFromDatabase clears every field.
        ReadFromDatabase()
    End Sub
    Public Sub New(Application As clsApplication, GUID_Daten As String, ID_AnzahlTyp As Integer)
        Me.Application = Application
        _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

        ' NZ turns a missing result into an empty string, which is exactly what the next test
        ' checks to tell "no row for this pair" apart from "row found".
        _GUID_DatenAnzahl = CStr(clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_DatenAnzahl AS GUID_DatenAnzahl FROM tblDatenAnzahl WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & " AND ID_AnzahlTyp=" & ID_AnzahlTyp, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), "")).ToString
        If _GUID_DatenAnzahl.Trim = "" Then
            ' No row exists for the pair yet, so the instance keeps the pair, has no key and no
            ' count, and counts as unchanged until a setter marks it.
            _ID_AnzahlTyp = ID_AnzahlTyp
            _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
        Else
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(_GUID_DatenAnzahl)
            ReadFromDatabase()
        End If
    End Sub
    Public Sub New(Application As clsApplication, GUID_Daten As String, ID_AnzahlTyp As Integer, Anzahl As Integer)
        Me.Application = Application
        _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GUID_Daten)

        _GUID_DatenAnzahl = CStr(clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_DatenAnzahl AS GUID_DatenAnzahl FROM tblDatenAnzahl WHERE GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & " AND ID_AnzahlTyp=" & ID_AnzahlTyp, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), "")).ToString
        If _GUID_DatenAnzahl.Trim = "" Then
            _ID_AnzahlTyp = ID_AnzahlTyp
            _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
        Else
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(_GUID_DatenAnzahl)
            ReadFromDatabase()
        End If
        ' Going through the property, rather than the field, marks a change whenever the given
        ' count differs from the loaded one. A later Store then writes it.
        Me.Anzahl = Anzahl
    End Sub

#End Region

    ''' <summary>
    ''' Fills the instance from the columns GUID_DatenAnzahl, GUID_Daten, ID_AnzahlTyp and Anzahl
    ''' without querying the database. DBNull becomes "", 0 or Nothing. The result is always True.
    ''' </summary>
    Public Function FromRow(oRow As DataRow) As Boolean
        ClearData(True)
        With oRow
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_DatenAnzahl"), "").ToString)
            _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(.Item("GUID_Daten"), "").ToString)
            _ID_AnzahlTyp = CInt(clsGlobalFunctions.NZ(.Item("ID_AnzahlTyp"), 0))
            _Anzahl = clsGlobalFunctions.DBValueToNullableInteger(.Item("Anzahl"))


        End With
        ' Clearing the flag treats the row's values as already stored, so Store will not rewrite
        ' them.
        Me._HasChanges = False
        Return True
    End Function


    ''' <summary>
    ''' Does nothing without a connection. Otherwise it resolves the key from the parent/type pair
    ''' when needed, then loads the full row by key. A key that points to no row clears every field,
    ''' the key included.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim Data = New DataSet
        Dim sGUID As String = ""
        If Application.Database.OLEDBConnection Is Nothing Then
            Return
        End If
        ' Example: an empty key with GUID_Daten set but type 0 returns here and leaves all fields
        ' as they were.
        If _GUID_DatenAnzahl = "" And (_GUID_Daten = "" Or _ID_AnzahlTyp = 0) Then
            Return
        End If

        If clsGlobalFunctions.GUID_Empty(_GUID_DatenAnzahl) Then
            sGUID = CStr(clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_DatenAnzahl", "tblDatenAnzahl", "GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_AnzahlTyp=" & _ID_AnzahlTyp, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "")).ToString
            If sGUID.Trim = "" Then
                ' No row exists for the pair, so only the key is reset; parent, type and count
                ' stay as an unsaved record.
                _GUID_DatenAnzahl = ""
                Return
            End If
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(sGUID.Trim)
        End If

        If clsGlobalFunctions.GUID_Empty(_GUID_DatenAnzahl) Then
            Return
        End If
        ' Both branches issue the same SELECT by key.
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                Data = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
            Case Else
                Data = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        End Select
        ' A missing dataset or an empty result means the key is unknown, so everything is reset.
        If Data Is Nothing Then
            ClearData(True)
            Return
        Else
            If Data.Tables(0).Rows.Count = 0 Then
                ClearData(True)
                Return
            End If
        End If

        ' Only the first row is read; the key is expected to match at most one row.
        With Data.Tables(0).Rows(0)
            _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(CStr(clsGlobalFunctions.NZ(.Item("GUID_DatenAnzahl"), "")).ToString)
            _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(CStr(clsGlobalFunctions.NZ(.Item("GUID_Daten"), "")).ToString)

            _ID_AnzahlTyp = CInt(clsGlobalFunctions.NZ(.Item("ID_AnzahlTyp"), 0))
            _Anzahl = clsGlobalFunctions.DBValueToNullableInteger(.Item("Anzahl"))

        End With

        ' The fields now mirror the database, so nothing is pending.
        Me._HasChanges = False

    End Sub

    ''' <summary>
    ''' Returns False only when there is no connection or the parent is locked. Otherwise it returns
    ''' True, even when no row matched the key. After a real deletion it updates the parent's change
    ''' date whatever Store's UpdateChangeDate says, and it clears the instance, key included.
    ''' </summary>
    Public Function Delete() As Boolean
        If Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If

        If HasLockedChilds = True Then Return False

        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                    ClearData(True)
                    Me._HasChanges = False
                End If
            Case Else
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDatenAnzahl WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                    ClearData(True)
                    Me._HasChanges = False
                End If
        End Select
        Return True

    End Function

    ''' <summary>
    ''' Checks run in a fixed order. With no connection it returns False; with no pending change it
    ''' returns True without any query; after that a parent and a passing CanStore are required. The
    ''' result is True only when the write or deletion went through, or when there was nothing to
    ''' write.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SQL As New Text.StringBuilder

        If Application.Database.OLEDBConnection Is Nothing Then
            LastCanStoreErrors.Clear()
            Return False
        End If
        If Not _HasChanges Then Return True
        If _GUID_Daten.Trim = "" Then
            Return False
        End If
        If Not CanStore Then Return False
        ' Without a key, the existing row for the same parent and type is looked up first. That
        ' way a second instance for the pair updates the stored row instead of inserting a
        ' duplicate.
        If clsGlobalFunctions.GUID_Empty(_GUID_DatenAnzahl) Then
            Select Case Application.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(CStr(clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_DatenAnzahl", "tblDatenAnzahl", "ID_AnzahlTyp=" & _ID_AnzahlTyp & " AND GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "")).ToString)
                Case Else
                    _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(CStr(clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_DatenAnzahl", "tblDatenAnzahl", "ID_AnzahlTyp=" & _ID_AnzahlTyp & " AND GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "")).ToString)
            End Select
        End If

        If clsGlobalFunctions.GUID_Empty(_GUID_DatenAnzahl) Then _GUID_DatenAnzahl = clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)
        ' bAdd is True exactly when Anzahl has no value, which means the count is to be absent
        ' from the table.
        Dim bAdd As Boolean = False
        If Not _Anzahl.HasValue Then
            bAdd = True
        End If

        ' Count decides the path: 0 leads to insert (or nothing at all), and above 0 leads to
        ' update or delete.
        Dim Count As Integer
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                Count = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenAnzahl", "GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
            Case Else
                Count = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDatenAnzahl", "GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        End Select

        ' Nothing to insert for an empty count. The parent change date is updated only when
        ' UpdateChangeDate is True, and the change flag is cleared.
        If Count = 0 Then
            ' Example: a new pair with Anzahl Nothing writes no row, yet it still reports success,
            ' clears the flag and may touch the parent date.
            If bAdd Then
                Me._HasChanges = False
                If UpdateChangeDate Then
                    Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                End If
                Return True
            End If
            SQL.Append("INSERT INTO tblDatenAnzahl (")
            SQL.Append("GUID_DatenAnzahl,ID_AnzahlTyp,Anzahl,GUID_Daten")
            SQL.Append(") VALUES (")
            SQL.Append(clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True) & ",")
            SQL.Append(_ID_AnzahlTyp & ",")
            ' Anzahl has a value here, so it is appended as plain integer text.
            SQL.Append(_Anzahl & ",")
            SQL.Append(clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
            SQL.Append(")")
            Application.NetObjects.Query.InitQuery(SQL.ToString)
            ' The write goes through the shared Query object. Zero affected rows returns False and
            ' leaves _HasChanges set, so a later Store tries again.
            If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
                Me._HasChanges = False

                If UpdateChangeDate Then
                    Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                End If
                Return True
            Else
                Return False
            End If
        Else
            If bAdd Then
                ' An existing row whose count has been cleared is removed. The result comes from
                ' Delete, which also clears this instance.
                Return Delete()
            End If

            ' Rewrites type, count and parent for the row with this key; the key itself never
            ' changes.
            SQL.Append("UPDATE tblDatenAnzahl SET ")
            SQL.Append("ID_AnzahlTyp=" & _ID_AnzahlTyp & ", ")
            SQL.Append("Anzahl=" & _Anzahl & ", ")
            SQL.Append("GUID_Daten=" & clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
            Select Case Application.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    SQL.Append(" WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True))
                Case Else
                    SQL.Append(" WHERE GUID_DatenAnzahl=" & clsGlobalFunctions.FormatGUID(_GUID_DatenAnzahl, Application.Database.OLEDBConnection, ",", True))
            End Select

            Application.NetObjects.Query.InitQuery(SQL.ToString)
            If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
                Me._HasChanges = False

                If UpdateChangeDate Then
                    Call clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten, "")
                End If
                Return True
            Else
                Return False
            End If
        End If

    End Function
    ''' <summary>
    ''' Resets the fields to the empty state and clears the change flag. The key survives unless
    ''' Extended is True, and every caller shown here passes True.
    ''' </summary>
    Private Sub ClearData(Optional Extended As Boolean = False)
        If Extended Then _GUID_DatenAnzahl = ""
        _GUID_Daten = ""

        _ID_AnzahlTyp = 0
        _Anzahl = Nothing

        Me._HasChanges = False
    End Sub

End Class
