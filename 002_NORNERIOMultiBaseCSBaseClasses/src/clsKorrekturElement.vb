''' <summary>
''' Loads, edits, saves and deletes one row of tblKorrekturElemente, keyed by GUID and linked to a
''' data record, a location record or both, plus an owner ID. Passing a GUID to the first
''' constructor, or assigning a new one to GUID_KorrekturElement, fills the fields through
''' ReadFromDatabase; the second constructor builds an element that has no GUID yet. Setters raise
''' _HasChanges only when the value really differs, and the links and owner can be set only while
''' the element has no GUID. Store then inserts or updates, and both Store and Delete afterwards
''' touch the change dates of the linked tblDaten and tblGeometrie rows. Every database step goes
''' through Application.Database's connection and transaction, and with no connection nothing is
''' read or written.
''' </summary>
Public Class clsKorrekturElement
    Public Property Application As clsApplication
    ''' <summary>
    ''' Empty while the element has neither been loaded nor stored; this is the state that unlocks
    ''' the GUID_Daten, GUID_Ort and ID_Owner setters.
    ''' </summary>
    Private _GUID_KorrekturElement As String = ""
    Private _GUID_Ort As String = ""
    Private _GUID_Daten As String = ""
    Private _ID_Status As clsEnums.eKorrekturElementStatus = clsEnums.eKorrekturElementStatus.Offen
    Private _Bemerkung As String = ""
    Private _KorrekturInfo As String = ""
    Private _ID_Owner As Integer = 0
    Private _Date_Create As Date
    Private _Date_Changed As Date
    ''' <summary>
    ''' The only date that can really be absent, because the column is read only when the table has
    ''' it.
    ''' </summary>
    Private _Date_Insert As Date?
    Private _HasChanges As Boolean = False

    Public Property GUID_KorrekturElement() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_KorrekturElement)
        End Get
        Set(value As String)
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_KorrekturElement, value) = False) Then
                _GUID_KorrekturElement = value
                ' ReadFromDatabase starts with ClearData, so unsaved edits are lost; if no row
                ' matches, the new GUID is kept while every other field stays cleared.
                ReadFromDatabase()
            End If
        End Set
    End Property

    Public Property GUID_Daten() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Once the element has a GUID, assignments are silently ignored; the UPDATE in Store
            ' never writes this column either.
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_KorrekturElement) = True) Then
                If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Daten, value) = False) Then
                    _GUID_Daten = value
                    _HasChanges = True
                End If
            End If
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_KorrekturElement) = True) Then
                If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, value) = False) Then
                    _GUID_Ort = value
                    _HasChanges = True
                End If
            End If
        End Set
    End Property

    Public Property Bemerkung() As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            ' The comparison and the stored value are both trimmed, so changing "abc" to " abc "
            ' is no change and does not set _HasChanges.
            If (_Bemerkung.Trim <> value.Trim) Then
                _Bemerkung = value.Trim()
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property KorrekturInfo() As String
        Get
            Return _KorrekturInfo
        End Get
        Set(value As String)
            If (_KorrekturInfo.Trim <> value.Trim) Then
                _KorrekturInfo = value.Trim()
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Status() As clsEnums.eKorrekturElementStatus
        Get
            Return _ID_Status
        End Get
        Set(value As clsEnums.eKorrekturElementStatus)
            If (value <> _ID_Status) Then
                _ID_Status = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property ID_Owner() As Integer
        Get
            Return _ID_Owner
        End Get
        Set(value As Integer)
            ' Locked in the same way as the two link GUIDs once a GUID exists.
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(_GUID_KorrekturElement) = True) Then
                If (value <> _ID_Owner) Then
                    _ID_Owner = value
                    _HasChanges = True
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property Date_Insert() As Date?
        Get
            Return _Date_Insert
        End Get
    End Property

    Public ReadOnly Property Date_Create() As Date?
        Get
            ' Never Nothing; for an element not read from the database this wraps the default
            ' date, Date.MinValue.
            Return New Date?(_Date_Create)
        End Get
    End Property

    Public ReadOnly Property Date_Changed() As Date?
        Get
            Return New Date?(_Date_Changed)
        End Get
    End Property

    ''' <summary>
    ''' Set by Store when this item was read from the database but its row is gone (deleted by
    ''' someone else meanwhile); Store then returns False and does not recreate it.
    ''' </summary>
    Public ReadOnly Property WurdeGeloescht As Boolean

    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    ''' <summary>
    ''' An empty or unknown GUID leaves all fields cleared, and an empty one skips the query
    ''' altogether.
    ''' </summary>
    Public Sub New(ByVal [Application] As clsApplication, ByVal GUID_KorrekturElement As String)
        Me.Application = [Application]
        _GUID_KorrekturElement = GUID_KorrekturElement
        ReadFromDatabase()
    End Sub

    ''' <summary>
    ''' These assignments bypass the setters and ClearData leaves _HasChanges False, so Store writes
    ''' nothing until a setter records a real change.
    ''' </summary>
    Public Sub New(ByVal [Application] As clsApplication, ByVal GUID_Daten As String, ByVal GUID_Ort As String, ByVal ID_Owner As Integer)
        Me.Application = [Application]
        ClearData()
        _GUID_KorrekturElement = ""
        _GUID_Ort = GUID_Ort
        _GUID_Daten = GUID_Daten
        _ID_Owner = ID_Owner
    End Sub

    ''' <summary>
    ''' Reads only the first matching row, inside the current transaction, and converts DBNull
    ''' values to defaults through NZ.
    ''' </summary>
    Private Sub ReadFromDatabase()
        ClearData()
        ' ClearData has already run, so leaving early here still leaves the element in its empty
        ' state.
        If (Application.Database.OLEDBConnection Is Nothing) Then Exit Sub
        If (_GUID_KorrekturElement = "") Then Exit Sub
        Dim DB_DS As System.Data.DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If (DB_DS Is Nothing) Then
            ClearData()
        Else
            If (DB_DS.Tables(0).Rows.Count = 0) Then
                ClearData()
            Else
                With DB_DS.Tables(0).Rows(0)
                    ' GUIDs are normalised with FormatGUID_Std, so they compare and print the same
                    ' way as values passed in through the setters.
                    _GUID_KorrekturElement = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_KorrekturElement"), "").ToString())
                    _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Ort"), "").ToString())
                    _GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Daten"), "").ToString())
                    ' A NULL status becomes 0 and is converted implicitly to the enum.
                    _ID_Status = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Status"), 0)
                    _ID_Owner = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Owner"), 0)
                    ' Only Bemerkung passes through RemoveInvalidChars; KorrekturInfo is taken as
                    ' it is.
                    _Bemerkung = NORNERIO.Standard.Components.clsGlobalFunctions.RemoveInvalidChars(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("Bemerkung"), ""))
                    _KorrekturInfo = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("KorrekturInfo"), "")
                    _Date_Create = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DB_DS.Tables(0).Rows(0).Item("Date_Create"), Nothing)
                    ' A NULL column yields the default date, recognised here by its value
                    ' and replaced with the current time.
                    If (_Date_Create = Date.MinValue) Then
                        _Date_Create = Now
                    End If
                    ' Where the column is missing, _Date_Insert keeps the Nothing that ClearData
                    ' set.
                    If (DB_DS.Tables(0).Columns.Contains("Date_Insert") = True) Then
                        _Date_Insert = NORNERIO.Standard.Components.clsGlobalFunctions.DBValueToNullableDate(DB_DS.Tables(0).Rows(0).Item("Date_Insert"), False)
                    End If
                    _Date_Changed = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DB_DS.Tables(0).Rows(0).Item("Date_Changed"), Nothing)
                    If (_Date_Changed = Date.MinValue) Then
                        _Date_Changed = Now
                    End If
                    ' A freshly loaded element counts as unchanged, so Store does nothing until
                    ' something is edited.
                    _HasChanges = False
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' _GUID_KorrekturElement is not cleared, so the element keeps its identity after
    ''' ReadFromDatabase or Delete.
    ''' </summary>
    Private Sub ClearData()
        _ID_Owner = 0
        _ID_Status = clsEnums.eKorrekturElementStatus.Offen
        _Date_Create = Nothing
        _Date_Insert = Nothing
        _Date_Changed = Nothing
        _GUID_Ort = ""
        _GUID_Daten = ""
        _Bemerkung = ""
        _KorrekturInfo = ""
        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Returns True when nothing needed writing or the statement affected at least one row, and
    ''' False when there is no connection, no link GUID, a vanished row or zero affected rows.
    ''' </summary>
    Public Function Store() As Boolean
        Dim SQL As New System.Text.StringBuilder
        If (Application.Database.OLEDBConnection Is Nothing) Then Return False
        If (_HasChanges = False) Then Return True
        ' At least one of the data or location links must be set; with both empty nothing is
        ' written.
        If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = True And NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True) Then
            Return False
        End If
        If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_KorrekturElement) = True) Then
            ' The new GUID is kept even if the write below fails, which locks the link and owner
            ' setters from this point on.
            _GUID_KorrekturElement = System.Guid.NewGuid.ToString
        End If

        ' One timestamp, formatted for the connection's database, is used for all three dates on
        ' insert and for Date_Changed on update.
        Dim UpdateValue As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, Application.Database.OLEDBConnection, False)
        ' A count of zero means no row with this GUID exists, which chooses INSERT over UPDATE.
        If (Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblKorrekturElemente", "GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0) Then
            ' Only ReadFromDatabase sets _Date_Create to a real date, and it replaces the default
            ' with Now; a new element still holds Nothing, so it is inserted, while a loaded one
            ' whose row is missing is reported as deleted.
            _WurdeGeloescht = (_Date_Create <> Nothing)
            If _WurdeGeloescht Then Return False
            ' The insert writes every column, including the link GUIDs and owner that the update
            ' leaves alone.
            SQL.Append("INSERT INTO tblKorrekturElemente (")

            SQL.Append("GUID_KorrekturElement,GUID_Ort,GUID_Daten,")
            SQL.Append("ID_Status,ID_Owner,Bemerkung,KorrekturInfo,")
            SQL.Append("Date_Create,Date_Insert,Date_Changed")
            SQL.Append(") VALUES (")

            SQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True) & "," &
                       NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," &
                       NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & ",")

            SQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(CInt(_ID_Status), False, True, "", Nothing, False, False, False) & "," &
                       NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_ID_Owner, False, True, "", Nothing, False, False, False) & ",")

            SQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Bemerkung, True, True, "", Nothing, False, False, False) & "," &
                       NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_KorrekturInfo, True, True, "", Nothing, False, False, False) & "," &
                       UpdateValue & "," &
                       UpdateValue & "," &
                       UpdateValue)

            SQL.Append(")")
            Application.NetObjects.Query.InitQuery(SQL.ToString)
        Else
            ' Only status, the two texts and Date_Changed are updated; the link GUIDs, owner and
            ' Date_Create keep the values they were first stored with.
            SQL.Append("UPDATE tblKorrekturElemente SET ")
            SQL.Append("ID_Status=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(CInt(_ID_Status), False, True, "", Nothing, False, False, False) &
                       ",Bemerkung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_Bemerkung, True, True, "", Nothing, False, False, False) &
                       ",KorrekturInfo=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(_KorrekturInfo, True, True, "", Nothing, False, False, False) & ",")
            SQL.Append("Date_Changed=" & UpdateValue)

            SQL.Append(" WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True))
            Application.NetObjects.Query.InitQuery(SQL.ToString)
        End If
        ' If no row was affected, _HasChanges stays True, so a later Store tries again.
        If (Application.NetObjects.Query.ExecuteNonQuery > 0) Then
            _HasChanges = False
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False) Then
                ' Touches the change date of the linked tblDaten rows so that changes to their
                ' correction entries show on them as well.
                clsGlobalFunctions.UpdateChangeDateByWhereClause(Application, clsCloudTables.eCloudTables.tblDaten, "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), True)
            End If
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False) Then
                clsGlobalFunctions.UpdateChangeDateByWhereClause(Application, clsCloudTables.eCloudTables.tblGeometrie, "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True), True)
            End If
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Deletes the row and, when something was removed, touches the change dates of the linked rows
    ''' and then clears the fields; if nothing was removed, the element is left untouched.
    ''' </summary>
    Public Sub Delete()
        If (Application.Database.OLEDBConnection Is Nothing) Then Exit Sub
        ' SQL Server and SQL Server Compact run the delete inside this branch and exit; every
        ' other DBMS reaches the same statement after the Select.
        Select Case (Application.Database.DBMS)
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                If (Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0) Then
                    ' The linked GUIDs must be read before ClearData empties them.
                    If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False) Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, GUID_Daten, "")
                    If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False) Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, GUID_Ort, "")
                    ClearData()
                    _HasChanges = False
                End If
                Exit Sub
            Case Else

        End Select
        ' Path for every DBMS that the Select does not name.
        If (Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblKorrekturElemente WHERE GUID_KorrekturElement=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_KorrekturElement, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0) Then
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) = False) Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, GUID_Daten, "")
            If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False) Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, GUID_Ort, "")
            ClearData()
            _HasChanges = False
        End If
    End Sub

End Class
