' Wraps one row of tblRingserien, a ring series identified by GUID and keyed by Zentrale,
' Ringserie and ID_AddIn. Setting GUID_Ringserie, or using the two-argument constructor, reloads
' every field through ReadFromDatabase. Property setters record edits in _HasChanges. Store then
' checks the data with CanStore and writes an INSERT or an UPDATE. Once a GUID is set, Zentrale,
' Ringserie and ID_AddIn can no longer be changed, so the UPDATE branch never writes them.
' UseStatus counts the rows in other tables that point at this series, and CanDelete uses that
' count to block Delete.
Imports System.Data.OleDb
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Public Class clsRingserie
    Private _GUID_Ringserie As String = ""
    Private _Zentrale As String = ""
    Private _Ringserie As String = ""
    Private _MinDigits As Nullable(Of Integer) = Nothing
    Private _MaxDigits As Nullable(Of Integer) = Nothing
    Private _ID_AddIn As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
    Private _Durchmesser As Nullable(Of Integer) = Nothing
    Private _Hoehe As Nullable(Of Integer) = Nothing
    Private _Bemerkung As String = ""
    Private _Date_Changed As DateTime
    Private _Date_Service_Upload As DateTime
    Private _Date_Service_Download As DateTime
    Private _Date_Create As DateTime
    Private _Date_Insert As Nullable(Of DateTime)
    Private _Flag_Service As Boolean = False
    Private _HasChanges As Boolean
    Private _Ringe As clsRinge = Nothing
    Property Application As clsApplication
    ''' <summary>
    ''' Filled by each read of CanStore, which clears it first. Store also clears it when there is
    ''' no connection, so callers can show the messages after a failed Store.
    ''' </summary>
    ReadOnly Property LastCanStoreErrors As New List(Of String)
    ReadOnly Property UseStatus As clsDataCounter
        Get
            ' Adds four reference counts: rings linked by GUID, observations and alias rows
            ' matched by the Zentrale/Ringserie text pair, and alias rows where this series is the
            ' alias target. Quotes are doubled before the text is embedded in the SQL. A missing
            ' count becomes 0.
            Dim myCounter As New clsDataCounter
            myCounter.Addition("tblRinge", CInt(NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRinge", "GUID_Ringserie = " & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)), "Ringe, Ringserie")
            myCounter.Addition("tblDaten", CInt(NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Zentrale = '" & _Zentrale.Replace("'", "''") & "' AND Ringserie='" & _Ringserie.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)), "Beobachtungen")
            myCounter.Addition("tblRingnummerAlias", CInt(NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "Zentrale = '" & _Zentrale.Replace("'", "''") & "' AND Ringserie='" & _Ringserie.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)), "RingnummerAlias")
            myCounter.Addition("tblRingnummerAlias", CInt(NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "Alias_Zentrale = '" & _Zentrale.Replace("'", "''") & "' AND Alias_Ringserie='" & _Ringserie.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)), "RingnummerAlias, Alias")
            Return myCounter
        End Get
    End Property
    ReadOnly Property Ringe As clsRinge
        Get
            ' Creates the ring collection once, then stamps the current GUID on it at every
            ' access, so the collection follows this object after it is reloaded under another
            ' GUID.
            If _Ringe Is Nothing Then _Ringe = New clsRinge(Application)
            _Ringe.GUID_Ringserie = _GUID_Ringserie
            Return _Ringe
        End Get
    End Property
    ReadOnly Property CanStore As Boolean
        Get
            ' Empty or blank Zentrale and Ringserie are reported together and return at once,
            ' before any database query runs.
            LastCanStoreErrors.Clear()
            If _Zentrale.Trim() = "" Then LastCanStoreErrors.Add("Es wurde keine Zentrale angegeben.")
            If _Ringserie.Trim() = "" Then LastCanStoreErrors.Add("Es wurde keine Ringserie angegeben.")
            If LastCanStoreErrors.Count > 0 Then Return False
            ' The duplicate check runs only while the GUID has no row yet, as for a new record,
            ' because Store assigns a fresh GUID before reading this property. Existing rows skip
            ' it, since their key fields are locked.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingserien", "GUID_Ringserie=" & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
                ' A duplicate means a row with the same trimmed Ringserie, the same Zentrale and
                ' the same ID_AddIn. The input is trimmed and upper-cased before comparison.
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingserien", "LTRIM(RTRIM(Ringserie))=" & FormatValue(_Ringserie.Trim().ToUpper(), True, True, "", Application.Database.DBMS, False, False, False) & " AND Zentrale=" & FormatValue(_Zentrale.Trim().ToUpper(), True, True, "", Application.Database.DBMS, False, False, False) & " AND ID_AddIn=" & CInt(_ID_AddIn), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    LastCanStoreErrors.Add("Die angegebene Ringserie ist bereits vorhanden.")
                End If
            End If
            If LastCanStoreErrors.Count > 0 Then Return False
            Return True
        End Get
    End Property
    ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property
    ReadOnly Property Date_Changed As DateTime
        Get
            Return _Date_Changed
        End Get
    End Property
    ReadOnly Property Date_Service_Upload As DateTime
        Get
            Return _Date_Service_Upload
        End Get
    End Property
    ReadOnly Property Date_Service_Download As DateTime
        Get
            Return _Date_Service_Download
        End Get
    End Property
    ReadOnly Property Date_Create As DateTime
        Get
            Return _Date_Create
        End Get
    End Property
    ReadOnly Property Date_Insert As DateTime
        Get
            ' Returns DateTime's default value when the row had no Date_Insert or the column does
            ' not exist.
            Return _Date_Insert.GetValueOrDefault()
        End Get
    End Property
    Property Flag_Service As Boolean
        Get
            Return _Flag_Service
        End Get
        Set(value As Boolean)
            If _Flag_Service = value Then Exit Property
            ' Once the flag is set and the record has a real upload date (year after 2000), the
            ' flag can no longer be cleared. Setting it from False to True is still allowed.
            If _Flag_Service And _Date_Service_Upload.Year > 2000 Then
                'Nicht mehr löschen zulassen!
                Exit Property
            End If
            _HasChanges = True
            _Flag_Service = value
        End Set
    End Property
    Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            ' Values are stored trimmed, so " note " and "note" count as the same and do not mark
            ' a change.
            If _Bemerkung = value.Trim() Then Exit Property
            _Bemerkung = value.Trim()
            _HasChanges = True
        End Set
    End Property
    Property Hoehe As Nullable(Of Integer)
        Get
            Return _Hoehe
        End Get
        Set(value As Nullable(Of Integer))
            If Is_Equal(Hoehe, value) Then Exit Property
            _HasChanges = True
            _Hoehe = value
        End Set
    End Property
    Property Durchmesser As Nullable(Of Integer)
        Get
            Return _Durchmesser
        End Get
        Set(value As Nullable(Of Integer))
            If Is_Equal(Durchmesser, value) Then Exit Property
            _HasChanges = True
            _Durchmesser = value
        End Set
    End Property
    Property ID_AddIn As clsEnums.eAddInType
        Get
            Return _ID_AddIn
        End Get
        Set(value As clsEnums.eAddInType)
            ' The add-in type is part of the duplicate key and is fixed once the record has a
            ' GUID, whether loaded or newly stored.
            If _GUID_Ringserie.Trim <> "" Then Exit Property
            If ID_AddIn = value Then Exit Property
            _HasChanges = True
            _ID_AddIn = value
        End Set
    End Property
    Property MaxDigits As Nullable(Of Integer)
        Get
            Return _MaxDigits
        End Get
        Set(value As Nullable(Of Integer))
            ' With Nullable operands, = yields Nothing when either side is Nothing, and If treats
            ' that as False. Any assignment involving a null therefore falls through and marks a
            ' change.
            If _MaxDigits = value Then Exit Property
            _HasChanges = True
            _MaxDigits = value
        End Set
    End Property
    Property MinDigits As Nullable(Of Integer)
        Get
            Return _MinDigits
        End Get
        Set(value As Nullable(Of Integer))
            If _MinDigits = value Then Exit Property
            _HasChanges = True
            _MinDigits = value
        End Set
    End Property
    Property Ringserie As String
        Get
            Return _Ringserie
        End Get
        Set(value As String)
            ' Locked after a GUID exists. The comparison ignores case and surrounding spaces, so
            ' "ab1 " equals "AB1", and the stored value is upper-cased.
            If _GUID_Ringserie.Trim <> "" Then Exit Property
            If _Ringserie.Trim.ToUpper = value.Trim.ToUpper Then Exit Property
            _HasChanges = True
            _Ringserie = value.Trim().ToUpper()
        End Set
    End Property
    Property Zentrale As String
        Get
            ' The getter normalises too, so the setter's equality check compares normalised forms
            ' on both sides.
            Return _Zentrale.Trim().ToUpper()
        End Get
        Set(value As String)
            If _GUID_Ringserie.Trim <> "" Then Exit Property
            If Zentrale = value.Trim().ToUpper() Then Exit Property
            _HasChanges = True
            _Zentrale = value.Trim().ToUpper()
        End Set
    End Property
    Property GUID_Ringserie As String
        Get
            Return FormatGUID_Std(_GUID_Ringserie)
        End Get
        Set(value As String)
            ' Assigning a GUID discards all unsaved edits, because ReadFromDatabase starts with
            ' ClearData.
            _GUID_Ringserie = FormatGUID_Std(value)
            ReadFromDatabase()
        End Set
    End Property
    Sub New(Application As clsApplication)
        Me.Application = Application
        ' ClearData leaves _GUID_Ringserie empty, which marks the object as a new record for Store
        ' and CanDelete.
        ClearData()
    End Sub
    Sub New(Application As clsApplication, GUID_Ringserie As String)
        Me.Application = Application
        _GUID_Ringserie = FormatGUID_Std(GUID_Ringserie)
        ReadFromDatabase()
    End Sub
    ''' <summary>
    ''' Loads the single row matching _GUID_Ringserie. Without a connection, without a GUID, or with
    ''' no matching row, all fields stay cleared but the requested GUID is kept. The key setters
    ''' then stay locked, and a later Store inserts a new row under that GUID.
    ''' </summary>
    Private Sub ReadFromDatabase()
        ClearData()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_Ringserie = "" Then Exit Sub
        Dim myDataSet As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblRingserien WHERE GUID_Ringserie=" & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If myDataSet Is Nothing Then
            ClearData()
            Exit Sub
        End If
        If myDataSet.Tables(0).Rows.Count = 0 Then
            ClearData()
            Exit Sub
        End If
        With myDataSet.Tables(0).Rows(0)
            ' Re-reads the GUID from the row, so the in-memory value matches the database form
            ' after FormatGUID_Std.
            _GUID_Ringserie = FormatGUID_Std(NZ(.Item("GUID_Ringserie"), "").ToString())
            _Zentrale = CStr(NZ(.Item("Zentrale"), ""))
            _Ringserie = CStr(NZ(.Item("Ringserie"), ""))
            _Bemerkung = RemoveInvalidChars(CStr(NZ(.Item("Bemerkung"), "")))
            _MinDigits = DBValueToNullableInteger(myDataSet.Tables(0).Rows(0).Item("MinDigits"))
            _MaxDigits = DBValueToNullableInteger(myDataSet.Tables(0).Rows(0).Item("MaxDigits"))
            _ID_AddIn = CType(NZ(.Item("ID_AddIn"), 0), clsEnums.eAddInType)
            _Durchmesser = DBValueToNullableInteger(myDataSet.Tables(0).Rows(0).Item("Durchmesser"))
            _Hoehe = DBValueToNullableInteger(myDataSet.Tables(0).Rows(0).Item("Hoehe"))
            _Date_Create = CDate(NZ(.Item("Date_Create"), Nothing))
            ' A null Date_Create becomes DateTime's default, and its text in the form shown is
            ' replaced by the current time. The upload and download dates below instead stay at
            ' the default value, which Flag_Service's year check treats as never uploaded.
            If _Date_Create.ToString() = "01.01.0001 00:00:00" Then _Date_Create = Now()
            ' Older tables may lack Date_Insert, so the column is read only when present,
            ' otherwise it stays Nothing from ClearData.
            If myDataSet.Tables(0).Columns.Contains("Date_Insert") Then _Date_Insert = DBValueToNullableDate(myDataSet.Tables(0).Rows(0).Item("Date_Insert"), False)
            _Date_Changed = CDate(NZ(.Item("Date_Changed"), Nothing))
            If _Date_Changed.ToString() = "01.01.0001 00:00:00" Then _Date_Changed = Now()
            _Date_Service_Upload = CDate(NZ(.Item("Date_Service_Upload"), Nothing))
            If _Date_Service_Upload.ToString() = "01.01.0001 00:00:00" Then _Date_Service_Upload = New DateTime()
            _Date_Service_Download = CDate(NZ(.Item("Date_Service_Download"), Nothing))
            If _Date_Service_Download.ToString() = "01.01.0001 00:00:00" Then _Date_Service_Download = New DateTime()
            _Flag_Service = CBool(NZ(.Item("Flag_Service"), 0))
            ' Loading through the fields above bypasses the setters, but this reset keeps the
            ' freshly loaded state unchanged either way.
            _HasChanges = False
        End With
    End Sub
    Function Store() As Boolean
        Dim mySQL As New StringBuilder
        If Application.Database.OLEDBConnection Is Nothing Then
            LastCanStoreErrors.Clear()
            Return False
        End If
        ' Nothing is written and success is reported when no setter recorded a change.
        If _HasChanges = False Then Return True
        Dim myIsNewGUID As Boolean = (_GUID_Ringserie = "")
        ' A new record gets its GUID before validation, so CanStore's duplicate check sees it as
        ' absent from the table.
        If _GUID_Ringserie = "" Then _GUID_Ringserie = FormatGUID_Std(Guid.NewGuid().ToString())
        If Not CanStore Then
            ' Validation failed, so the generated GUID is dropped again. The object stays new,
            ' with its key fields editable, and the next Store makes a fresh GUID.
            If myIsNewGUID Then _GUID_Ringserie = ""
            Return False
        End If
        ' One timestamp string is used for every date column written in this call. For an insert,
        ' Date_Create, Date_Insert and Date_Changed are therefore identical.
        Dim myToday As String = FormatDate(Now(), Application.Database.OLEDBConnection, False)
        ' Insert or update is chosen by whether the GUID row exists, not by myIsNewGUID. A loaded
        ' GUID with no row is therefore inserted.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingserien", "GUID_Ringserie=" & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            mySQL.Append("INSERT INTO tblRingserien (")
            mySQL.Append("GUID_Ringserie,Ringserie,MinDigits,MaxDigits,Durchmesser,Hoehe,")
            mySQL.Append("Bemerkung,Zentrale,ID_AddIn,")
            mySQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            mySQL.Append(") VALUES (")
            ' Ringserie and Zentrale are upper-cased again after formatting, as the setters do.
            ' Null numeric fields are passed through FormatValue.
            mySQL.Append(FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True) & "," & FormatValue(_Ringserie, True, True, "", Nothing, False, False, False).ToUpper() & ",")
            mySQL.Append(FormatValue(_MinDigits, False, True, "", Nothing, False, False, False) & "," & FormatValue(_MaxDigits, False, True, "", Nothing, False, False, False) & "," & FormatValue(_Durchmesser, False, True, "", Nothing, False, False, False) & ",")
            mySQL.Append(FormatValue(_Hoehe, False, True, "", Nothing, False, False, False) & "," & FormatValue(_Bemerkung, True, True, "", Nothing, False, False, False) & "," & FormatValue(_Zentrale, True, True, "", Nothing, False, False, False).ToUpper() & "," & FormatValue(CInt(_ID_AddIn), False, True, "", Nothing, False, False, False) & ",")
            mySQL.Append(CStr(FormatBoolean(_Flag_Service, Application.Database.OLEDBConnection)) & "," & myToday & "," & myToday & "," & myToday)
            mySQL.Append(")")
            Application.NetObjects.Query.InitQuery(mySQL.ToString())
        Else
            ' Only the editable fields and Date_Changed are updated. Key fields and creation dates
            ' are left as stored.
            mySQL.Append("UPDATE tblRingserien SET ")
            mySQL.Append("MinDigits=" & FormatValue(_MinDigits, False, True, "", Nothing, False, False, False) & ",MaxDigits=" & FormatValue(_MaxDigits, False, True, "", Nothing, False, False, False) & ",")
            mySQL.Append("Durchmesser=" & FormatValue(_Durchmesser, False, True, "", Nothing, False, False, False) & ",Hoehe=" & FormatValue(_Hoehe, False, True, "", Nothing, False, False, False) & ",")
            mySQL.Append("Bemerkung=" & FormatValue(_Bemerkung, True, True, "", Nothing, False, False, False) & ",")
            mySQL.Append("Flag_Service=" & CStr(FormatBoolean(_Flag_Service, Application.Database.OLEDBConnection)) & ",Date_Changed=" & myToday)
            mySQL.Append(" WHERE GUID_Ringserie=" & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True))
            Application.NetObjects.Query.InitQuery(mySQL.ToString())
        End If
        ' Only when at least one row is affected is the change flag reset, and the cached
        ' combo-box data and Zentrale ring-series lists refreshed so other screens see the new
        ' values.
        If Application.NetObjects.Query.ExecuteNonQuery() > 0 Then
            _HasChanges = False
            Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Ringserie)
            Application.NetObjects.BirdBaseZentralen.RefreshRingserien()
            Return True
        Else
            Return False
        End If
    End Function
    Function CanDelete() As Boolean
        ' An object without a GUID has no database row and nothing can reference it.
        If _GUID_Ringserie.Trim() = "" Then
            'Neuer, noch nicht in der DB verhandener Datensatz!
            Return True
        End If
        ' Any reference counted by UseStatus, such as one ring row, makes the sum non-zero and
        ' blocks deletion.
        If UseStatus.Sum = 0 Then
            Return True
        End If
        Return False
    End Function
    Function Delete() As Boolean
        If Not CanDelete() Then Return False
        ' Returns True once CanDelete passes, without checking how many rows the DELETE removed.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblRingserien WHERE GUID_Ringserie=" & FormatGUID(_GUID_Ringserie, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        Return True
    End Function
    ''' <summary>
    ''' Leaves _GUID_Ringserie and _Ringe untouched. MinDigits and MaxDigits reset to 0, while
    ''' Durchmesser, Hoehe and Date_Insert reset to Nothing.
    ''' </summary>
    Private Sub ClearData()
        _Ringserie = ""
        _Bemerkung = ""
        _MinDigits = 0
        _MaxDigits = 0
        _ID_AddIn = clsEnums.eAddInType.Unbekannt
        _Durchmesser = Nothing
        _Hoehe = Nothing
        _Bemerkung = ""
        _Zentrale = ""
        _HasChanges = False
        _Flag_Service = False
        _Date_Changed = New DateTime()
        _Date_Create = New DateTime()
        _Date_Insert = Nothing
        _Date_Service_Upload = New DateTime()
        _Date_Service_Download = New DateTime()
    End Sub
End Class
