''' <summary>
''' Represents one extra-info value of a place and keeps it in sync with its row in
''' tblGeometrieDetails, keyed by GUID_Detail and tied to a place by GUID_Ort and a field by
''' ID_Zusatzinfo. The constructors and the GUID_Detail setter load the row through
''' ReadFromDatabase, and SetDataFromDataRow fills the object from a row already fetched. The
''' property setters compare new values against the held ones and raise _HasChanges. Store checks
''' CanStore, picks or creates a GUID_Detail, then inserts or updates the row, or deletes it when
''' the value is empty. The field's data type, read through OrtsDetailField, decides how Wert is
''' parsed and stored, and a lock on the place blocks both Store and Delete.
''' </summary>
Public Class clsOrtsDetail
    Private _GUID_Detail As String = ""
    Private _ID_Zusatzinfo As Integer = 0
    Private _GUID_Ort As String = ""
    Private _ID_Referenz As Integer = 0
    Private _Wert As String = ""
    ''' <summary>
    ''' Set by the property setters when a value really changes, and reset after a load, ClearData
    ''' or a successful Store; Store returns True without touching the database while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False
    ''' <summary>
    ''' Cached field definition; OrtsDetailField rebuilds it whenever its ID_Zusatzinfo no longer
    ''' matches _ID_Zusatzinfo.
    ''' </summary>
    Private _UserField As clsOrtsDetailField = Nothing
    'Contains last canstore errors
    Public Overloads Property Application As clsApplication
    ''' <summary>
    ''' Looks at the lock status of the place, not of this detail: it counts tblLockStatus rows for
    ''' GUID_Ort that have ID_Locktype above 0 and are not flagged deleted, and any such row blocks
    ''' Store and Delete.
    ''' </summary>
    Public ReadOnly Property HasLockedChilds As Boolean
        Get
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True).ToUpper, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then Return True Else Return False
        End Get
    End Property
    Public ReadOnly Property OrtsDetailField As clsOrtsDetailField
        Get
            ' With no field chosen there is nothing to describe, so callers such as the Wert
            ' setter, Wert_Text and Store need ID_Zusatzinfo set before they run.
            If ID_Zusatzinfo = 0 Then
                Return Nothing
            Else
                If _UserField Is Nothing Then
                    _UserField = New clsOrtsDetailField(Application, _ID_Zusatzinfo)
                Else
                    If _UserField.ID_Zusatzinfo <> _ID_Zusatzinfo Then _UserField = New clsOrtsDetailField(Application, _ID_Zusatzinfo)
                End If
                Return _UserField
            End If
        End Get
    End Property
    Public Property GUID_Detail As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Detail)
        End Get
        Set(value As String)
            ' Assigning a GUID reloads the whole object; an unknown GUID clears every field and
            ' the GUID itself, while an empty GUID leaves the held fields as they were.
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim)
            ReadFromDatabase()
        End Set
    End Property
    Public Property ID_Referenz As Integer
        Get
            Return _ID_Referenz
        End Get
        Set(value As Integer)
            ' A new reference makes the held text meaningless, so _Wert is cleared; assigning the
            ' current value leaves _Wert untouched.
            If value <> _ID_Referenz Then
                _HasChanges = True
                _ID_Referenz = value
                _Wert = "" 'Reset held value because it is subjected for an reference
            End If
        End Set
    End Property
    Public Property ID_Zusatzinfo As Integer
        Get
            Return _ID_Zusatzinfo
        End Get
        Set(value As Integer)
            ' The field ID is assigned even when unchanged, but only a real change marks the
            ' object dirty.
            If value <> _ID_Zusatzinfo Then _HasChanges = True
            _ID_Zusatzinfo = value
        End Set
    End Property
    Public Property GUID_Ort As String
        Get
            Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Ort)
        End Get
        Set(value As String)
            ' The comparison goes through GUID_Equal, so the same GUID written in another format
            ' does not raise _HasChanges.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort, value) Then
                _HasChanges = True
                _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(value)
            End If
        End Set
    End Property
    Public ReadOnly Property Wert_Text As String
        Get
            ' The display text depends on the field's data type, so this needs OrtsDetailField and
            ' thus a non-zero ID_Zusatzinfo.
            Return Application.NetObjects.Functions.GetOrtsDetailWertText(Application, OrtsDetailField.ID_Datentyp, _Wert, _ID_Referenz)
        End Get
    End Property
    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            ' The field's data type decides the parsing, so ID_Zusatzinfo must be set before Wert.
            Select Case OrtsDetailField.ID_Datentyp
                Case clsEnums.eDataTypeGebieteDetails.eAuswahlliste
                    ' A selection-list value is held as a reference ID: "12" sets ID_Referenz to
                    ' 12, which also clears _Wert, and non-numeric text is ignored.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then
                        ID_Referenz = CInt(value)
                    End If
                Case clsEnums.eDataTypeGebieteDetails.eBoolean
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(value) Then 'Numeric value
                        If value.Trim <> _Wert Then _HasChanges = True
                        _Wert = value.Trim
                    Else 'String value 
                        ' German yes/no words are mapped to "1" and "0", and the "no selection"
                        ' wordings to an empty value; any other text is ignored and the old value
                        ' stays.
                        Select Case value.Trim.ToLower
                            'Is true
                            Case "ja", "wahr"
                                value = 1
                                If value.Trim <> _Wert Then _HasChanges = True
                                _Wert = value.Trim
                            Case "nein", "falsch"
                                value = 0
                                If value.Trim <> _Wert Then _HasChanges = True
                                _Wert = value.Trim
                            Case "- keine auswahl -", "-keine auswahl-", "keine auswahl"
                                value = ""
                                If value.Trim <> _Wert Then _HasChanges = True
                                _Wert = value.Trim
                        End Select
                    End If
                ' All other data types keep the trimmed text as given, so "  abc " is held as
                ' "abc".
                Case Else
                    If value.Trim <> _Wert Then _HasChanges = True
                    _Wert = value.Trim
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Filled by each read of CanStore with German messages describing why the row cannot be
    ''' stored.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors As New List(Of String)

    ''' <summary>
    ''' Not only a check: once the basic tests pass, it deletes other rows for the same place and
    ''' field, so after Store at most one row per GUID_Ort and ID_Zusatzinfo is left apart from this
    ''' one.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            CanStore = True
            LastCanStoreErrors.Clear()
            If _GUID_Ort.Trim = "" Then
                CanStore = False
                LastCanStoreErrors.Add("Es wurde keine GUID_Ort zugeordnet.")
            End If
            If HasLockedChilds Then
                CanStore = False
                LastCanStoreErrors.Add("Der Ort befindet sich im Änderungsschutz.")
            End If
            If _ID_Zusatzinfo = 0 Then
                CanStore = False
                LastCanStoreErrors.Add("Es wurde kein Feld angegeben.")
            End If
            'Check if double records
            If CanStore Then
                ' The NOT IN clause excludes this detail's own GUID, so only rival rows are
                ' counted and removed.
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrieDetails", "GUID_Detail NOT IN (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
                    'There are multiple records with the same feature. Remove them
                    Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE GUID_Detail NOT IN (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & _ID_Zusatzinfo, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Leaves Application unset; it must be assigned before any member that reaches the database is
    ''' used.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' _GUID_Detail is empty, so ReadFromDatabase returns at once and the object starts blank.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Try
            Me.Application = Application
            _GUID_Detail = ""
            ReadFromDatabase()
        Catch ex As Exception
            'Oracle: Sessions are closed
        End Try
    End Sub
    Public Sub New(Application As clsApplication, GUID_Detail As String)
        Try
            Me.Application = Application
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Detail)
            ReadFromDatabase()
        Catch ex As Exception
            'Oracle: Sessions are closed
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the detail for this place and field, loading it when it exists and otherwise
    ''' preparing a new, unsaved detail.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Ort As String, ID_Zusatzinfo As Integer)
        Try
            Me.Application = Application
            _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_Detail AS GUID_Detail FROM tblGeometrieDetails WHERE GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Me.Application.Database.OLEDBConnection, ",", True) & " AND ID_Zusatzinfo=" & ID_Zusatzinfo, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction, True), "").ToString
            ' Cleared so that a found row is loaded cleanly; the place GUID is only put back when
            ' no row exists.
            _GUID_Ort = ""
            ' On the not-found path _HasChanges stays False, so Store does nothing until a setter
            ' such as Wert marks a change.
            If _GUID_Detail.Trim = "" Then
                'nothing in database, set main values
                _ID_Zusatzinfo = ID_Zusatzinfo
                _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            Else
                ReadFromDatabase()
            End If
        Catch ex As Exception
            'Oracle: Sessions are closed
        End Try
    End Sub
    Private Sub ReadFromDatabase()
        'Load data from database
        Dim oDataSet As New DataSet

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' An empty GUID means a detail not yet stored, so the held values are kept rather than
        ' cleared.
        If _GUID_Detail.Trim = "" Then Exit Sub
        oDataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True)
        ' A missing row clears every field, including GUID_Detail, so the object then acts as a
        ' new detail.
        If oDataSet Is Nothing Then
            ClearData(True)
        Else
            If oDataSet.Tables(0).Rows.Count = 0 Then
                ClearData(True)
            Else
                'Load data to local variables
                With oDataSet.Tables(0).Rows(0)
                    _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Detail"), "").ToString())
                    _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Ort"), "").ToString())
                    ' Missing database values become 0 or an empty string, so the object never
                    ' holds DBNull.
                    _ID_Referenz = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Referenz"), 0)
                    _ID_Zusatzinfo = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Zusatzinfo"), 0)
                    _Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("Wert"), "")
                    _HasChanges = False
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the object from a row the caller already fetched; the row needs the columns
    ''' GUID_Detail, GUID_Ort, ID_Referenz, ID_Zusatzinfo and Wert, and nothing is loaded when there
    ''' is no connection.
    ''' </summary>
    Public Sub SetDataFromDataRow(oRow As DataRow)
        If oRow Is Nothing Then Exit Sub
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ClearData(True)
        'Load data to local variables
        With oRow
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Detail"), "").ToString())
            _GUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("GUID_Ort"), "").ToString())
            _ID_Referenz = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Referenz"), 0)
            _ID_Zusatzinfo = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("ID_Zusatzinfo"), 0)
            _Wert = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(.Item("Wert"), "")
            _HasChanges = False
        End With
    End Sub
    ''' <summary>
    ''' Returns False only with no connection or a locked place; a GUID that matches no row still
    ''' returns True.
    ''' </summary>
    Public Function Delete() As Boolean
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If HasLockedChilds Then Return False
        ' The place's change date is touched and the object cleared only when a row was actually
        ' removed.
        If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblGeometrieDetails WHERE GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) > 0 Then
            clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort, "")
            ClearData(True)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Writes the held values, with UpdateChangeDate controlling whether the place's change date is
    ''' touched afterwards.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim strSQL As New System.Text.StringBuilder
        Dim RequestedMeassure As String

        If Application.Database.OLEDBConnection Is Nothing Then
            LastCanStoreErrors.Clear()
            Return False
        End If
        ' An unchanged object counts as stored, and this check comes before CanStore, so duplicate
        ' rows are not cleaned up then.
        If Not _HasChanges Then Return True
        If _GUID_Ort.Trim = "" Then Return False
        If _ID_Zusatzinfo = 0 Then Return False
        If CanStore = False Then Return False

        ' A new detail first takes over the GUID of an existing row for the same place and field,
        ' so it updates that row instead of adding a second one; only if none exists is a new GUID
        ' made.
        If _GUID_Detail.Trim = "" Then
            _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Detail", "tblGeometrieDetails", "ID_Zusatzinfo=" & CStr(_ID_Zusatzinfo) & " AND GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString)
            If _GUID_Detail.Trim = "" Then _GUID_Detail = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(System.Guid.NewGuid.ToString)
        End If
        ' For a boolean field an empty value means no answer, so the row is deleted instead of
        ' stored.
        Select Case OrtsDetailField.ID_Datentyp
            Case clsEnums.eDataTypeGebieteDetails.eBoolean
                If Wert.Trim = "" Then
                    'Wert to empty -> Remove record
                    Me.Delete()
                    Return True
                Else
                    ' A numeric value goes through ID_Referenz and back into Wert: "1" sets
                    ' ID_Referenz to 1, which clears _Wert, then Wert = 1 stores "1" again, so the
                    ' flag is kept in both columns.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then
                        ID_Referenz = CInt(Wert)
                    End If
                    Wert = ID_Referenz
                End If
        End Select
        ' The value written into the SQL statement; under Oracle it may be cut short below.
        RequestedMeassure = _Wert.Trim
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                ' Under Oracle a value of over 4000 characters is queued as a CLOB update with the
                ' full text, and only its first 4000 characters go into the statement; a
                ' 5000-character value is written as 4000 and then completed by the queued update.
                If RequestedMeassure.Length > 4000 Then
                    Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblGeometrieDetails", "Wert", RequestedMeassure, "GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True))
                    RequestedMeassure = RequestedMeassure.Substring(0, 4000)
                End If
        End Select

        'Store data 
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "GUID_Detail", "tblGeometrieDetails", "GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            'Insert record
            If _ID_Referenz = 0 And _Wert.Trim = "" Then
                'not possible, we do not have an new value
                Return False
            End If
            ' An insert with neither a reference nor a text has already returned False above, so
            ' no empty row is ever created.
            strSQL.Append("INSERT INTO tblGeometrieDetails (")
            strSQL.Append("GUID_Detail,ID_Zusatzinfo,GUID_Ort,ID_Referenz,Wert")
            strSQL.Append(") VALUES (")
            strSQL.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & "," & _ID_Zusatzinfo & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & "," & _ID_Referenz & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(RequestedMeassure, True, True))
            strSQL.Append(")")
            Application.NetObjects.Query.InitQuery(strSQL.ToString)
        Else
            'Update record
            If _ID_Referenz = 0 And _Wert.Trim = "" Then
                'Wert to empty -> Remove record
                Return Me.Delete()
            End If
            strSQL.Append("UPDATE tblGeometrieDetails SET ")
            strSQL.Append("ID_Zusatzinfo=" & _ID_Zusatzinfo & ",")
            strSQL.Append("ID_Referenz=" & _ID_Referenz & ",GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True) & ",Wert=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(RequestedMeassure, True, True))
            strSQL.Append(" WHERE GUID_Detail=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True))
            Application.NetObjects.Query.InitQuery(strSQL.ToString)
        End If
        ' A statement that changes no row counts as failure; under Oracle the queued CLOB updates
        ' are dropped so they do not run with a later save.
        If Not Application.NetObjects.Query.ExecuteNonQuery() > 0 Then
            Select Case Application.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
            End Select
            Return False
        End If
        ' Cleared only after the row was written, so a failed Store can be retried with the same
        ' values.
        _HasChanges = False

        ' The queued CLOB updates run only after the row exists, since they address it by
        ' GUID_Detail.
        Select Case Application.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
        End Select

        If UpdateChangeDate Then
            clsGlobalFunctions.UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblGeometrie, _GUID_Ort, "")
        End If
        Return True
    End Function
    ''' <summary>
    ''' Every caller in this class passes True; with False, GUID_Detail is kept so the object still
    ''' points at the same row.
    ''' </summary>
    Private Sub ClearData(Optional Extended As Boolean = False)
        If Extended Then _GUID_Detail = ""
        _ID_Zusatzinfo = 0
        _ID_Referenz = 0
        _GUID_Ort = ""
        _Wert = ""
        _HasChanges = False
    End Sub
End Class
