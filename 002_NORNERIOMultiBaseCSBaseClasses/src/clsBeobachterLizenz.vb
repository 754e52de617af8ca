' Holds one observer licence row of tblBeobachterLizenzen in memory, loading it when a licence
' GUID is assigned, writing it back through Store and removing it through Delete. Assigning
' GUID_BeobachterLizenz, directly or through the second constructor, triggers ReadFromDatabase,
' which clears every other field and then fills them from the row; the other setters only mark
' HasChanges. Store and Delete dereference Application.Database, so Application must be set before
' either is called. By default both also stamp Date_Changed on the owning observer in
' tblBeobachter, unless a lock entry exists for that observer. SetData and SetGUIDBeobachterLizenz
' fill fields without any database access.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsBeobachterLizenz

    Private _GUID_BeobachterLizenz As String = ""
    Private _GUID_Beobachter As String = ""
    Private _DatumStart As Date? = Nothing
    Private _DatumEnde As Date? = Nothing
    ''' <summary>
    ''' Assigning Nothing to an enum field gives its zero value, so an unset Bundesland is held as
    ''' 0.
    ''' </summary>
    Private _ID_Bundesland As Enums.eBundeslaender = Nothing
    Private _Bemerkung As String = ""
    ''' <summary>
    ''' Set by the data setters only when the value really changes, and reset to False only by
    ''' ClearData, that is on each database read and on Delete.
    ''' </summary>
    Private _HasChanges As Boolean = False

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    Public Property Application As clsApplication

    ''' <summary>
    ''' The getter returns the standardised form and the setter compares against it through
    ''' GUID_Equal, so the same GUID in another notation does not reload. A different GUID reloads
    ''' the whole record and discards unsaved edits.
    ''' </summary>
    Public Property GUID_BeobachterLizenz As String
        Get
            Return FormatGUID_Std(_GUID_BeobachterLizenz)
        End Get
        Set(value As String)
            If GUID_Equal(value, GUID_BeobachterLizenz) Then Exit Property
            _GUID_BeobachterLizenz = value
            ReadFromDatabase()
        End Set
    End Property

    Public Property GUID_Beobachter As String
        Get
            Return FormatGUID_Std(_GUID_Beobachter)
        End Get
        Set(value As String)
            If GUID_Equal(value, GUID_Beobachter) Then Exit Property
            _GUID_Beobachter = value
            _HasChanges = True
        End Set
    End Property

    Public Property DatumStart As Date?
        Get
            Return _DatumStart
        End Get
        Set(value As Date?)
            If Is_Equal(value, DatumStart) Then Exit Property
            _DatumStart = value
            _HasChanges = True
        End Set
    End Property

    Public Property DatumEnde As Date?
        Get
            Return _DatumEnde
        End Get
        Set(value As Date?)
            If Is_Equal(value, DatumEnde) Then Exit Property
            _DatumEnde = value
            _HasChanges = True
        End Set
    End Property

    Public Property ID_Bundesland As Enums.eBundeslaender
        Get
            Return _ID_Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            If Is_Equal(CInt(value), CInt(ID_Bundesland)) Then Exit Property
            _ID_Bundesland = value
            _HasChanges = True
        End Set
    End Property

    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            If Is_Equal(value, Bemerkung) Then Exit Property
            _Bemerkung = value
            _HasChanges = True
        End Set
    End Property

    Public Sub New(Application As clsApplication)
        Me.Application = Application
    End Sub

    Public Sub New(Application As clsApplication, GUID_BeobachterLizenz As String)
        Me.Application = Application
        Me.GUID_BeobachterLizenz = GUID_BeobachterLizenz
    End Sub

    ''' <summary>
    ''' Sets the key without reading the database or changing other fields, so a following Store
    ''' writes the current fields under this key, as an insert or an update depending on whether the
    ''' row exists.
    ''' </summary>
    Public Sub SetGUIDBeobachterLizenz(GUID_BeobachterLizenz As String)
        _GUID_BeobachterLizenz = GUID_BeobachterLizenz
    End Sub

    ''' <summary>
    ''' Fills every field at once from values the caller already has, with no database round trip
    ''' and without setting HasChanges; the GUIDs are kept as given and only standardised when read
    ''' through the getters.
    ''' </summary>
    Public Sub SetData(GUID_BeobachterLizenz As String, GUID_Beobachter As String, DatumStart As Date?, DatumEnde As Date?, ID_Bundesland As Enums.eBundeslaender, Bemerkung As String)
        _GUID_BeobachterLizenz = GUID_BeobachterLizenz
        _GUID_Beobachter = GUID_Beobachter
        _DatumStart = DatumStart
        _DatumEnde = DatumEnde
        _ID_Bundesland = ID_Bundesland
        _Bemerkung = Bemerkung
    End Sub

    ''' <summary>
    ''' ClearData runs first and leaves the licence GUID alone. An empty GUID, a Nothing dataset or
    ''' a missing row therefore all leave the object with the requested GUID and empty data, which
    ''' Store, once GUID_Beobachter is set, inserts as a new row.
    ''' </summary>
    Private Sub ReadFromDatabase()
        Dim SQLCmd As New Text.StringBuilder
        ClearData()
        If GUID_Empty(GUID_BeobachterLizenz) Then Exit Sub

        SQLCmd.Append("SELECT tblBeobachterLizenzen.GUID_BeobachterLizenz AS GUID_BeobachterLizenz, tblBeobachterLizenzen.GUID_Beobachter AS GUID_Beobachter, ")
        SQLCmd.Append("tblBeobachterLizenzen.Datum_Start AS Datum_Start, tblBeobachterLizenzen.Datum_Ende AS Datum_Ende, ")
        SQLCmd.Append("tblBeobachterLizenzen.ID_Bundesland AS ID_Bundesland, tblBeobachterLizenzen.Bemerkung AS Bemerkung ")
        SQLCmd.Append("FROM tblBeobachterLizenzen ")
        SQLCmd.Append("WHERE tblBeobachterLizenzen.GUID_BeobachterLizenz=" & FormatGUID(GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True))

        Dim ds As DataSet = Application.Database.GetDataset(SQLCmd.ToString)

        If ds Is Nothing Then Exit Sub
        If ds.Tables(0).Rows.Count = 0 Then Exit Sub

        Dim dr As DataRow = ds.Tables(0).Rows(0)

        _GUID_BeobachterLizenz = NZ(dr("GUID_BeobachterLizenz"), "")
        _GUID_Beobachter = NZ(dr("GUID_Beobachter"), "")
        _DatumStart = DBValueToNullableDate(dr("Datum_Start"), True)
        _DatumEnde = DBValueToNullableDate(dr("Datum_Ende"), True)
        ' A NULL Bundesland becomes 0, the same value an unset enum field holds.
        _ID_Bundesland = NZ(dr("ID_Bundesland"), 0)
        _Bemerkung = RemoveInvalidChars(NZ(dr("Bemerkung"), ""))

        dr = Nothing

    End Sub

    Private Sub ClearData()
        _GUID_Beobachter = ""
        _DatumStart = Nothing
        _DatumEnde = Nothing
        _ID_Bundesland = Nothing
        _Bemerkung = ""
        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Writes the record as an upsert: a new GUID is generated when none is set, and a row count on
    ''' the key decides between INSERT and UPDATE. The result is True only when the statement
    ''' reports at least one affected row, and False without touching the database when no observer
    ''' GUID is set.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SQLCmd As New Text.StringBuilder
        Dim StrDatumStart As String
        Dim StrDatumEnde As String
        Dim strBemerkung As String

        If GUID_Empty(GUID_Beobachter) Then Return False

        If GUID_Empty(_GUID_BeobachterLizenz) Then _GUID_BeobachterLizenz = Guid.NewGuid.ToString

        ' Dates left as Nothing are written as the SQL literal NULL, which also clears the column
        ' on an update.
        StrDatumStart = "NULL"
        StrDatumEnde = "NULL"

        If IsDate(_DatumStart) Then StrDatumStart = FormatDate(_DatumStart, Application.Database.OLEDBConnection, False)
        If IsDate(_DatumEnde) Then StrDatumEnde = FormatDate(_DatumEnde, Application.Database.OLEDBConnection, False)

        ' Trimming affects only the text written; the Bemerkung field keeps its untrimmed value.
        strBemerkung = _Bemerkung.Trim

        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eOracle
                Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                ' On Oracle a remark over 4000 characters is queued in full via
                ' OracleUpdateCLOB_Add against this row's key, while the statement carries only
                ' the first 4000. For example, a 5000-character remark goes into the statement
                ' truncated to 4000, and the queue is handed to OracleUpdateCLOB_DoWork only after
                ' the statement succeeds.
                If strBemerkung.Length > 4000 Then
                    Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblBeobachterLizenzen", "Bemerkung", strBemerkung, "GUID_BeobachterLizenz=" & FormatGUID(_GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True))
                    strBemerkung = strBemerkung.Substring(0, 4000)
                End If
        End Select

        ' The key is counted rather than assumed. An object whose GUID was set without a matching
        ' row, or was generated just above, is inserted, and one loaded from the database is
        ' updated.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachterLizenzen", "GUID_BeobachterLizenz=" & FormatGUID(_GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            SQLCmd.Append("INSERT INTO tblBeobachterLizenzen (")
            SQLCmd.Append("GUID_BeobachterLizenz,GUID_Beobachter,")
            SQLCmd.Append("Datum_Start,Datum_Ende,")
            SQLCmd.Append("ID_Bundesland,Bemerkung")
            SQLCmd.Append(") VALUES (")
            SQLCmd.Append(FormatGUID(_GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True) & "," & FormatGUID(_GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & ",")
            SQLCmd.Append(StrDatumStart & "," & StrDatumEnde & ",")
            SQLCmd.Append(FormatValue(CInt(_ID_Bundesland), False, True, "0") & "," & FormatValue(strBemerkung, True, True))
            SQLCmd.Append(")")
        Else
            SQLCmd.Append("UPDATE tblBeobachterLizenzen SET ")
            SQLCmd.Append("GUID_Beobachter=" & FormatGUID(_GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & ",")
            SQLCmd.Append("Datum_Start=" & StrDatumStart & ",Datum_Ende=" & StrDatumEnde & ",")
            SQLCmd.Append("ID_Bundesland=" & FormatValue(CInt(_ID_Bundesland), False, True, "0") & ",Bemerkung=" & FormatValue(strBemerkung, True, True) & " ")
            SQLCmd.Append("WHERE GUID_BeobachterLizenz=" & FormatGUID(_GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True))
        End If

        ' The follow-up steps run only when rows were affected; on failure the Oracle queue is
        ' cleared so the pending long remark is not applied later.
        If Application.Database.Execute(SQLCmd.ToString) > 0 Then
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            End Select

            If UpdateChangeDate Then
                SQLCmd.Clear()
                ' The observer's change date is left alone while tblLockStatus has an entry for it
                ' with ID_Entity=3 and ID_Locktype>0; the return value does not depend on this
                ' update.
                SQLCmd.Append("UPDATE tblBeobachter SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)")
                Application.Database.Execute(SQLCmd.ToString)
            End If

            Return True
        Else
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If

    End Function

    ''' <summary>
    ''' Always returns True: with no key nothing is deleted, and otherwise the DELETE result is not
    ''' checked. The change-date update runs before ClearData because it needs GUID_Beobachter,
    ''' which ClearData empties; the key is blanked afterwards so the object is back to an unsaved
    ''' state.
    ''' </summary>
    Public Function Delete(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim SQLCmd As New Text.StringBuilder

        If GUID_Empty(GUID_BeobachterLizenz) Then Return True

        SQLCmd.Clear()
        SQLCmd.Append("DELETE FROM tblBeobachterLizenzen WHERE GUID_BeobachterLizenz=" & FormatGUID(GUID_BeobachterLizenz, Application.Database.OLEDBConnection, ",", True))
        Application.Database.Execute(SQLCmd.ToString)

        If UpdateChangeDate Then
            SQLCmd.Clear()
            SQLCmd.Append("UPDATE tblBeobachter SET Date_Changed=" & FormatDate(Now, Application.Database.OLEDBConnection, True) & " WHERE GUID_Beobachter=" & FormatGUID(GUID_Beobachter, Application.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)")
            Application.Database.Execute(SQLCmd.ToString)
        End If

        ClearData()
        _GUID_BeobachterLizenz = ""
        Return True

    End Function

End Class
