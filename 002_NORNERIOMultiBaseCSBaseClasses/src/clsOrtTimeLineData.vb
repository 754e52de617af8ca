' Holds one row of tblGeometrieTimeLine in memory, loads it by its GUID, tracks edits and writes
' them back as an INSERT or UPDATE, or deletes the row. Setters flag _HasChanges only when a value
' really differs, and Store does no database work while that flag is false. The place name and
' type text are looked up lazily and cached, and changing GUID_Ort or ID_TimeLineTyp empties the
' matching cache. After a successful write or any delete, the change date of the linked
' tblGeometrie row is updated through GUID_Ort. All queries run on the application's OLE DB
' connection and transaction.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Public Class clsOrtTimeLineData
    ''' <summary>
    ''' Created once on first use, but the parent GUID is set again on every read, so the file list
    ''' follows the current timeline GUID even after it changes or after Store assigns a new one.
    ''' </summary>
    Public ReadOnly Property Files As clsFiles
        Get
            If _Files Is Nothing Then _Files = New clsFiles(Application)
            _Files.Set_GUID_Parent(_GUID_GeometrieTimeLine)
            Return _Files
        End Get
    End Property
    Private _Files As clsFiles = Nothing

    Public Property Application As clsApplication
    Public Property GUID_GeometrieTimeLine As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_GeometrieTimeLine)
        End Get
        Set(value As String)
            ' Assigning a GUID reloads the record. If no row matches or there is no connection,
            ' the fields keep their previous values, because ReadFromDatabase returns early
            ' without clearing them.
            _GUID_GeometrieTimeLine = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            ReadFromDatabase()
        End Set
    End Property
    Public Property Datum As Date
        Get
            Return _Datum
        End Get
        Set(value As Date) 'Datum ohne Uhrzeit
            ' The time of day is kept here; Store cuts it off before writing.
            If value <> _Datum Then
                _Datum = value
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Beschreibung As String
        Get
            Return _Beschreibung
        End Get
        Set(value As String)
            ' Both sides are compared trimmed, so changing only leading or trailing spaces does
            ' not mark the record as changed. The value must not be Nothing, because Trim is
            ' called on it.
            If value.Trim <> _Beschreibung.Trim Then
                _Beschreibung = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            ' Uses the same trimmed comparison as Beschreibung.
            If value.Trim <> _Bemerkung.Trim Then
                _Bemerkung = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' GUID_Equal decides equality, so the same GUID in another format is not a change. The
            ' cached place name is emptied so that Ortsbezeichnung looks it up again for the new
            ' place.
            If Not Standard.Components.clsGlobalFunctions.GUID_Equal(value, _GUID_Ort) Then
                _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
                _Ortsbezeichnung = ""
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property ID_TimeLineTyp As Integer
        Get
            Return _ID_TimeLineTyp
        End Get
        Set(value As Integer)
            If value <> _ID_TimeLineTyp Then
                _ID_TimeLineTyp = value
                ' Emptying the cached text makes the TimeLineTyp getter query the new type's text
                ' on its next read.
                _TimeLineTyp = ""
                _HasChanges = True
            End If
        End Set
    End Property
    Public ReadOnly Property TimeLineTyp As String
        Get
            ' The lookup in tblUserRefList runs only while the cache is blank, so a blank result
            ' is queried again on every read.
            If _TimeLineTyp.Trim = "" Then _TimeLineTyp = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue", "tblUserRefList",
            "ID_URef=" & _ID_TimeLineTyp, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0)
            Return _TimeLineTyp
        End Get
    End Property
    Public ReadOnly Property Ortsbezeichnung As String
        Get
            If _Ortsbezeichnung.Trim = "" Then
                ' This is the same lazy pattern, keyed by GUID_Ort in tblGeometrie; it is
                ' re-queried after GUID_Ort changes.
                _Ortsbezeichnung = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie",
                        "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "")
            End If
            Return _Ortsbezeichnung
        End Get
    End Property

    Private _GUID_GeometrieTimeLine As String = ""
    Private _GUID_Ort As String = ""
    Private _Beschreibung As String = ""
    Private _ID_TimeLineTyp As Integer = 0
    Private _TimeLineTyp As String = ""
    Private _Ortsbezeichnung As String = ""
    Private _Bemerkung As String = ""
    Private _Datum As Date 'Hinweis - Datum -> früher als String, nun als Date
    ''' <summary>
    ''' Set by the setters and cleared by ReadFromDatabase, Clear and a successful Store. Store
    ''' writes nothing while it is false.
    ''' </summary>
    Private _HasChanges As Boolean = False

    '***************************************************************************************
    'Klasseninitialisierung
    '*************************************************
    Public Sub New(Application As clsApplication)
        ' Any exception during setup is swallowed, so the object can come back only partly filled.
        Try
            Me.Application = Application

            _GUID_GeometrieTimeLine = ""
            _ID_TimeLineTyp = 0

            Me.Clear()
            ' The GUID is blank, so ReadFromDatabase returns at once and this constructor yields
            ' an empty new record.
            ReadFromDatabase()
        Catch ex As Exception
            'OK
        End Try
    End Sub
    Public Sub New(Application As clsApplication, GUID_GeometrieTimeLine As String)
        Try
            Me.Application = Application

            _GUID_GeometrieTimeLine = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_GeometrieTimeLine)
            _ID_TimeLineTyp = 0

            ' Clear leaves the GUID set above untouched, so the following read can load the row
            ' for it.
            Me.Clear()
            ReadFromDatabase()
        Catch ex As Exception
            'OK
        End Try
    End Sub
    '***************************************************************************************

    Private Sub ReadFromDatabase()
        Dim DS As New DataSet
        ' Each early exit leaves every field as it was: no connection, no GUID, no result set or
        ' no matching row.
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_GeometrieTimeLine.Trim = "" Then Exit Sub

        DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE GUID_GeometrieTimeLine=" &
            Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True),
            Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction)
        If DS Is Nothing Then Exit Sub
        If DS.Tables(0).Rows.Count = 0 Then Exit Sub

        With DS.Tables(0).Rows(0)
            ' Only the first row is used, and the GUID is rewritten in standard format from the
            ' stored value.
            _GUID_GeometrieTimeLine = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_GeometrieTimeLine"), "").ToString)
            _ID_TimeLineTyp = Standard.Components.clsGlobalFunctions.NZ(.Item("ID_TimeLineTyp"), 0)
            _GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Ort"), "").ToString)
            ' Of the loaded fields, only Bemerkung is passed through RemoveInvalidChars.
            _Bemerkung = Standard.Components.clsGlobalFunctions.RemoveInvalidChars(Standard.Components.clsGlobalFunctions.NZ(.Item("Bemerkung"), "").ToString)
            _Beschreibung = Standard.Components.clsGlobalFunctions.NZ(.Item("Beschreibung"), "").ToString
            _Datum = Standard.Components.clsGlobalFunctions.NZ(DS.Tables(0).Rows(0).Item("Datum"), Nothing)

            ' This matches the default Date value, and today's date is used in its place.
            If _Datum = Date.MinValue Then _Datum = Now.Date 'oder leeren String
            ' Freshly loaded values count as unchanged, so a read followed directly by Store
            ' writes nothing.
            _HasChanges = False
        End With
    End Sub

    Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim strSQL As New StringBuilder
        Dim strDatum As String
        Dim strBemerkung As String

        If Application.Database.OLEDBConnection Is Nothing Then Return False

        ' The order of checks sets the result. No connection gives False, no changes gives True
        ' without any query, and a record without GUID_Ort is never written and gives False.
        If Not _HasChanges Then Return True
        If _GUID_Ort.Trim = "" Then Return False

        ' A new record gets its GUID here, and only when there is something to write.
        If _GUID_GeometrieTimeLine = "" Then _GUID_GeometrieTimeLine = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.NewGuid.ToString)

        ' Drops the time of day, so 14:30 on a given day becomes midnight of that day before
        ' FormatDate builds the SQL value.
        If IsDate(_Datum) Then _Datum = New Date(_Datum.Year, _Datum.Month, _Datum.Day)

        strDatum = Standard.Components.clsGlobalFunctions.FormatDate(_Datum, Application.Database.OLEDBConnection)
        strBemerkung = _Bemerkung.Trim

        Select Case Application.Database.DBMS
            ' On Oracle, OracleUpdateCLOB_DoWork runs first. A Bemerkung longer than 4000
            ' characters is then queued in full with OracleUpdateCLOB_Add for this row's key, and
            ' only its first 4000 characters go into the SQL. A 5000-character note therefore puts
            ' 4000 characters in the statement and the full text in the queue.
            Case Enums.eDBMS.eOracle
                'mit UPDATE-Funktion füllen
                Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                If strBemerkung.Length > 4000 Then
                    Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblGeometrieTimeLine", "Bemerkung", strBemerkung, "GUID_GeometrieTimeLine=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True))
                    strBemerkung = strBemerkung.Substring(0, 4000)
                End If
        End Select

        ' DCount on the key chooses the statement: with no row yet it builds an INSERT, otherwise
        ' an UPDATE of every column.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieTimeLine", "GUID_GeometrieTimeLine=" &
            Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut,
            Application.Database.OLEDBTransaction) = 0 Then

            strSQL.Append("INSERT INTO tblGeometrieTimeLine (")
            strSQL.Append("GUID_GeometrieTimeLine,GUID_Ort,Beschreibung,ID_TimeLineTyp,Bemerkung,Datum")
            strSQL.Append(") VALUES (")
            ' The values must follow the column list appended just above. GUIDs go through
            ' FormatGUID, text and the type ID through FormatValue, and the date uses strDatum
            ' built earlier.
            strSQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True) & "," &
                    Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," &
                    Standard.Components.clsGlobalFunctions.FormatValue(_Beschreibung, True, True) & "," &
                    Standard.Components.clsGlobalFunctions.FormatValue(_ID_TimeLineTyp, False, True) & "," &
                    Standard.Components.clsGlobalFunctions.FormatValue(strBemerkung, True, True) & ",")
            strSQL.Append(strDatum & ")")
            Application.NetObjects.Query.InitQuery(strSQL.ToString)
        Else
            strSQL.Append("UPDATE tblGeometrieTimeLine SET ")
            strSQL.Append("GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," &
                    "Beschreibung=" & Standard.Components.clsGlobalFunctions.FormatValue(_Beschreibung, True, True) & "," &
                    "ID_TimeLineTyp=" & Standard.Components.clsGlobalFunctions.FormatValue(_ID_TimeLineTyp, False, True) & "," &
                    "Bemerkung=" & Standard.Components.clsGlobalFunctions.FormatValue(strBemerkung, True, True) & ",")
            strSQL.Append("Datum=" & strDatum &
                    " WHERE GUID_GeometrieTimeLine=" & Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True))
            Application.NetObjects.Query.InitQuery(strSQL.ToString)
        End If

        ' Success means at least one affected row. Only then is the Oracle CLOB work run again,
        ' the change flag cleared and, unless UpdateChangeDate is False, the parent tblGeometrie
        ' change date updated.
        If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
            'mit UPDATE-Funktion abschließen
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            End Select

            _HasChanges = False
            If UpdateChangeDate Then clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort, "")
            Return True
        Else
            'Felder löschen
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    ' On failure, the queued Oracle CLOB entries are dropped and _HasChanges stays
                    ' true, so a later Store tries again.
                    Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If
    End Function
    '*******************************************************************************************
    Sub Delete()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _GUID_GeometrieTimeLine.Trim = "" Then Exit Sub

        ' Deletes only the timeline row. GUID_Ort is still set for the change-date update that
        ' follows, because Clear runs only afterwards.
        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieTimeLine WHERE GUID_GeometrieTimeLine=" &
        Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_GeometrieTimeLine, Application.Database.OLEDBConnection, ",", True),
        Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)

        clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort, "")

        ' Emptying the GUID and clearing the fields turns the object into a blank record. A later
        ' Store needs a GUID_Ort and a change before it inserts a row under a fresh GUID.
        _GUID_GeometrieTimeLine = ""
        Me.Clear()
    End Sub
    ''' <summary>
    ''' Resets the data fields and the change flag but not the GUID or the cached type and place
    ''' texts. Callers set or empty the GUID themselves.
    ''' </summary>
    Private Sub Clear()
        _HasChanges = False
        _GUID_Ort = ""
        _Beschreibung = ""
        _ID_TimeLineTyp = 0
        _Bemerkung = ""
        _Datum = Nothing
    End Sub
End Class
