' Represents one detail value attached to a data record in tblDetails. The record is identified by
' its own GUID_Details key, or else by the owning GUID_Daten together with either a numeric field
' id (ID_UF) or a free-text field name (UserItem). Constructors set these keys and call
' ReadFromDatabase, which resolves the detail GUID and loads the row. The property setters
' normalise input according to the field's data type from DetailField and raise the _HasChanges
' flag. Store then runs CanStore, which validates and removes duplicate rows, and inserts, updates
' or deletes the row. All SQL runs through Application's connection and transaction, and
' successful writes bump the parent record's change date.
Imports System.Text

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Public Class clsDetail
	''' <summary>
	''' Set only by the constructors and reset by ClearData(True); Store never writes it to
	''' tblDetails.
	''' </summary>
	Dim _ID_Kategorie As Integer = 0
    ''' <summary>
    ''' Numeric field id; 0 means the detail is identified by _UserItem instead, which changes both
    ''' the lookups and the delete rules in Store.
    ''' </summary>
    Dim _ID_UF As Integer = 0
    ''' <summary>
    ''' Free-text field name, kept trimmed by the UserItem setter; database lookups compare it
    ''' trimmed, and case-insensitively on the SQL Server branch.
    ''' </summary>
    Dim _UserItem As String = ""
    ''' <summary>
    ''' Raw stored value as text; for yes/no fields the Wert setter keeps it at "0", "1" or "".
    ''' </summary>
    Dim _Wert As String = ""
    ''' <summary>
    ''' Key of the tblDetails row; empty while no row is known, and Store generates a new GUID when
    ''' it is still empty at write time.
    ''' </summary>
    Private _GUID_Detail As String = ""
    ''' <summary>
    ''' Key of the owning data record; CanStore and Store refuse to write without it, and the lock
    ''' check and change-date update use it.
    ''' </summary>
    Dim _GUID_Daten As String = ""

    ''' <summary>
    ''' Dirty flag: raised by the setters only on a real change, cleared by a successful load, a
    ''' successful Store, a Delete or ClearData; Store returns True without writing while it is
    ''' False.
    ''' </summary>
    Dim _HasChanges As Boolean = False
    ''' <summary>
    ''' Cache behind DetailField, rebuilt whenever the field key it was built from no longer
    ''' matches.
    ''' </summary>
    Dim _UserField As clsDetailField = Nothing
    ''' <summary>
    ''' Must be set before any database member is used; it supplies the connection, transaction,
    ''' command timeout, DBMS type and helper objects.
    ''' </summary>
    Public Property Application As clsApplication
    Public ReadOnly Property HasLockedChilds As Boolean
        Get
            ' Counts tblLockStatus rows for this data GUID that have ID_Locktype above 0 and are
            ' not flagged deleted; any such row makes CanStore and Delete fail. Each read of the
            ' property runs the query again.
            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True).ToUpper, Application.Database.CommandTimeOut,
                                            Application.Database.OLEDBTransaction) > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property DetailField As clsDetailField
        Get
            ' With no field id, the field is resolved by name; otherwise by id. A cached instance
            ' is reused only while its key still matches, e.g. after ID_UF changes from 4 to 7 the
            ' cached ID_UF 4 differs and a new clsDetailField is built.
            If _ID_UF = 0 Then
                If _UserField Is Nothing Then
                    _UserField = New clsDetailField(Application, _UserItem)
                Else
                    If _UserField.UserField <> _UserItem Then
                        _UserField = New clsDetailField(Application, _UserItem)
                    End If
                End If
            Else
                If _UserField Is Nothing Then
                    _UserField = New clsDetailField(Application, _ID_UF)
                Else
                    If _UserField.ID_UF <> _ID_UF Then
                        _UserField = New clsDetailField(Application, _ID_UF)
                    End If
                End If
            End If
            Return _UserField
        End Get
    End Property

    Public ReadOnly Property ID_Kategorie As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property
    Public Property [GUID_Daten] As String
        Get
            ' Returns the standardised form, whatever format the value was stored in.
            Return FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' The dirty flag is raised only when GUID_Equal reports a different GUID, so the same
            ' GUID passed in another format does not count as a change.
            If Not GUID_Equal(value, _GUID_Daten) Then
                _HasChanges = True
                _GUID_Daten = FormatGUID_Std(value)
            End If
        End Set
    End Property
    Public Property ID_UF As Integer
        Get
            Return _ID_UF
        End Get
        Set(value As Integer)
            ' The value is always stored, but only a different value marks the object dirty;
            ' changing the id does not reload the row.
            If value <> _ID_UF Then
                _HasChanges = True
            End If
            _ID_UF = value
        End Set
    End Property
    Public Property UserItem As String
        Get
            Return _UserItem
        End Get
        Set(value As String)
            ' The value must not be Nothing, since it is trimmed; e.g. " Farbe " against a stored
            ' "Farbe" counts as no change.
            If value.Trim <> _UserItem Then
                _HasChanges = True
            End If
            _UserItem = value.Trim
        End Set
    End Property
    Public ReadOnly Property Wert_Text As String
        Get
            ' Turns the stored text into display text according to the field's data type; a stored
            ' value that cannot be parsed for its type is returned unchanged.
            If Me.DetailField Is Nothing Then
                Return _Wert
            Else
                Select Case Me.DetailField.ID_DT
                    Case 1 'alphanumerisch (255)
                        Return _Wert
                    Case 3 'Zahl
                        Return _Wert
                    Case 5 'Datum
                        If IsDate(_Wert) Then
                            ' Shown as a short date in the current culture; the stored text itself
                            ' stays as entered.
                            Return FormatDateTime(CDate(_Wert), DateFormat.ShortDate)
                        Else
                            Return _Wert
                        End If
                    Case 7 'Uhrzeit
                        If IsDate(_Wert) Then
                            Return FormatDateTime(CDate(_Wert), DateFormat.ShortTime)
                        Else
                            Return _Wert
                        End If
                    Case 9 'Ja/Nein
                        ' Accepts several spellings after trimming and lower-casing, e.g. "-1" or
                        ' "WAHR" give "Ja" and "FALSE" gives "Nein"; anything else is shown raw.
                        Select Case _Wert.Trim.ToLower
                            Case "1", "-1", "ja", "wahr", "true"
                                Return "Ja"
                            Case "0", "nein", "falsch", "false"
                                Return "Nein"
                            Case Else
                                Return _Wert
                        End Select

                    Case 11 'Auswahlbox/User Reflist
                        ' The stored value is a tblUserRefList id; its ItemValue is looked up and
                        ' shown, and a missing row gives "" through NZ.
                        If _ID_UF > 0 And IsNumber(_Wert) Then
                            Return CStr(NZ(Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "SELECT ItemValue AS ItemValue FROM tblUserRefList WHERE ID_URef=" & _Wert, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), ""))
                        Else
                            Return _Wert
                        End If
                    Case 13 'GUID
                        Return _Wert
                    Case 14 'Detail-Verlauf
                        Return _Wert
                    Case Else
                        Return _Wert
                End Select
            End If
        End Get
    End Property
    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(value As String)
            ' Input is compared trimmed against the trimmed current value, e.g. current "12" and
            ' new " 12 " leaves the object untouched and not dirty.
            If value.Trim <> _Wert.Trim Then
                If Me.DetailField Is Nothing Then
                    _Wert = value.Trim
                    _HasChanges = True
                Else
                    Select Case Me.DetailField.ID_DT
                        Case 1 'alphanumerisch (255)
                            _Wert = value.Trim
                            _HasChanges = True
                        Case 3 'Zahl
                            ' Non-numeric, non-empty input is ignored and the previous value kept;
                            ' empty input clears the value.
                            If IsNumber(value) Then
                                _Wert = value.Trim
                                _HasChanges = True
                            Else
                                If value.Trim = "" Then
                                    _Wert = ""
                                    _HasChanges = True
                                End If
                            End If
                        Case 5 'Datum
                            ' A parseable date is stored as the trimmed input text, not in a
                            ' normalised format.
                            If IsDate(value.Trim) Then
                                _Wert = value.Trim
                                _HasChanges = True
                            Else
                                If value.Trim = "" Then
                                    _Wert = ""
                                    _HasChanges = True
                                End If
                            End If
                        Case 7 'Uhrzeit
                            ' Times are stored without any validation.
                            _Wert = value.Trim
                            _HasChanges = True
                        Case 9 'Ja/Nein
                            ' Normalised to "0" or "1", e.g. "Wahr" becomes "1"; an empty input
                            ' stores "" and any other text, such as "vielleicht", is ignored.
                            Select Case value.Trim.ToLower
                                Case "0", "nein", "falsch", "false"
                                    If _Wert <> "0" Then
                                        _Wert = "0"
                                        _HasChanges = True
                                    End If
                                Case "1", "-1", "ja", "wahr", "true"
                                    If _Wert <> "1" Then
                                        _Wert = "1"
                                        _HasChanges = True
                                    End If
                                Case "" 'NULL;
                                    _Wert = ""
                                    _HasChanges = True
                            End Select
                        Case 11 'Auswahlbox/User Reflist
                            ' "0" is stored as is; for non-yes/no fields Store treats a stored "0"
                            ' as a request to delete the row.
                            If value.Trim = "0" Then
                                _Wert = "0"
                                _HasChanges = True
                            Else
                                Dim ID_URefx As Integer
                                ' Numeric input counts only if that ID_URef exists for this field.
                                ' The ToString comparison also rejects padded input, e.g. "007"
                                ' finds id 7, and "7" differs from "007", so the id is reset to 0
                                ' and the input is matched as text below.
                                If IsNumber(value.Trim) Then
                                    ID_URefx = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_URef=" & value.Trim & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0)
                                    If ID_URefx.ToString <> value.Trim Then
                                        ID_URefx = 0
                                    End If
                                End If
                                If ID_URefx = 0 Then
                                    ' Falls back to treating the input as display text and
                                    ' matching it against ItemValue with LIKE; the SQL Server
                                    ' branch upper-cases both sides so the match ignores case.
                                    Select Case Me.Application.Database.DBMS
                                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                                            ID_URefx = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "LTRIM(RTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(value.Trim, True, True, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0)
                                        Case Else
                                            ID_URefx = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "LTRIM(RTRIM(ItemValue)) LIKE " & FormatValue(value.Trim, True, True, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0)
                                    End Select
                                End If
                                ' Only a positive id that differs from the current value is
                                ' stored; unmatched text leaves _Wert unchanged and the object not
                                ' dirty.
                                If ID_URefx > 0 And ID_URefx.ToString <> _Wert.Trim Then
                                    _Wert = ID_URefx.ToString
                                    _HasChanges = True
                                End If
                            End If
                        Case 13, 14
                            ' GUID and history values are stored trimmed without validation.
                            _Wert = value.Trim
                            _HasChanges = True
                        Case Else
                            _Wert = value.Trim
                            _HasChanges = True
                    End Select
                End If
            End If
        End Set
    End Property
    Public Property GUID_Detail As String
        Get
            Return FormatGUID_Std(_GUID_Detail)
        End Get
        Set(value As String)
            ' Assigning a key reloads at once: ReadFromDatabase overwrites every field from that
            ' row, and unsaved edits are lost. If no row exists it clears the object, including
            ' this key and ID_Kategorie.
            _GUID_Detail = FormatGUID_Std(value.Trim)
            Call ReadFromDatabase()
        End Set
    End Property
    ''' <summary>
    ''' Holds the German messages from the most recent CanStore; it is emptied at the start of each
    ''' check and when Store finds no connection.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors As New List(Of String)
    Public ReadOnly Property CanStore As Boolean
        Get
            ' Validates the object and, when the checks pass, also writes to the database: it
            ' deletes every other tblDetails row of the same data GUID with the same key, keeping
            ' the row with this object's GUID_Detail, so only one row per key remains.
            Dim _Ret As Boolean = True
            LastCanStoreErrors.Clear()


            ' Checks are not short-circuited, so all failing messages are collected in one pass.
            If _GUID_Daten.Trim = "" Then
                _Ret = False
                LastCanStoreErrors.Add("Es wurde keine GUID_Daten zugeordnet.")
            End If
            If Me.HasLockedChilds Then
                _Ret = False
                LastCanStoreErrors.Add("Die Beobachtung befindet sich im Änderungsschutz.")
            End If
            If _ID_UF = 0 And _UserItem.Trim = "" Then
                _Ret = False
                LastCanStoreErrors.Add("Es wurde kein Feld angegeben.")
            End If
            If _Ret Then
                ' When a field name is set it decides the duplicate search, even if ID_UF is also
                ' set; name comparisons are trimmed, and case-insensitive on the SQL Server
                ' branch.
                If _UserItem.Trim <> "" Then
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                            ' Counting first means the DELETE runs only when duplicates actually
                            ' exist.
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND LTRIM(RTRIM(UPPER(UserItem)))=UPPER(" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND LTRIM(RTRIM(UPPER(UserItem)))=UPPER(" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut,
                                                              Application.Database.OLEDBTransaction)
                            End If
                        Case Else
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND LTRIM(RTRIM(UserItem))=" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND LTRIM(RTRIM(UserItem))=" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut,
                                                              Application.Database.OLEDBTransaction)
                            End If
                    End Select
                Else
                    ' Without a field name, duplicates are other rows of the same data GUID with
                    ' the same ID_UF.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                            End If
                        Case Else
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                                Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details NOT IN (" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ") AND GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                            End If
                    End Select


                End If
            End If
            Return _Ret
        End Get
    End Property

    ''' <summary>
    ''' No keys are set, so ReadFromDatabase returns at its guard and the object starts blank, to be
    ''' filled through the properties.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_Kategorie As Integer)
        Try
            Me.Application = Application
            _ID_Kategorie = ID_Kategorie
            _GUID_Detail = ""
            Call ReadFromDatabase()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the row with this detail key; an unknown key leaves a cleared object.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Detail As String, ID_Kategorie As Integer)
        Try
            Me.Application = Application
            _ID_Kategorie = ID_Kategorie
            _GUID_Detail = FormatGUID_Std(GUID_Detail)
            Call ReadFromDatabase()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Looks up the detail row for this data GUID and field id. If none exists the keys are kept so
    ''' a later Store can insert, but the object is not dirty, so Store writes nothing until a
    ''' setter records a change.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, ID_UF As Integer, ID_Kategorie As Integer)
        Try
            Me.Application = Application
            _ID_Kategorie = ID_Kategorie
            _GUID_Daten = FormatGUID_Std(GUID_Daten)
            _GUID_Detail = NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_Details AS GUID_Details FROM tblDetails WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & ID_UF, Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction), "").ToString
            If _GUID_Detail.Trim = "" Then
                _ID_UF = ID_UF
                _GUID_Daten = FormatGUID_Std(GUID_Daten)
            Else
                ' The found key is upper-cased before loading the row.
                _GUID_Detail = _GUID_Detail.ToUpper
                Call ReadFromDatabase()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' As the field-id constructor, but matching the trimmed field name, case-insensitively on the
    ''' SQL Server branch; the name is kept untrimmed when no row is found.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, UserItem As String, ID_Kategorie As Integer)
        Try
            Me.Application = Application
            _ID_Kategorie = ID_Kategorie
            _GUID_Daten = FormatGUID_Std(GUID_Daten)
            Select Case Me.Application.Database.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                    _GUID_Detail = NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_Details AS GUID_Details FROM tblDetails WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & " AND RTRIM(LTRIM(UPPER(UserItem)))=UPPER(" & FormatValue(UserItem.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & ")", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction), "").ToString
                Case Else
                    _GUID_Detail = NZ(Me.Application.NetObjects.Access.ExecuteScalar(Me.Application.Database.OLEDBConnection, "SELECT GUID_Details AS GUID_Details FROM tblDetails WHERE GUID_Daten=" & FormatGUID(_GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & " AND RTRIM(LTRIM(UserItem))=" & FormatValue(UserItem.Trim, True, True, "", Me.Application.Database.DBMS, False, False, False) & "", Me.Application.Database.CommandTimeOut, Me.Application.Database.OLEDBTransaction), "").ToString
            End Select
            If _GUID_Detail.Trim = "" Then
                _UserItem = UserItem
                _GUID_Daten = FormatGUID_Std(GUID_Daten)
            Else
                _GUID_Detail = _GUID_Detail.ToUpper
                Call ReadFromDatabase()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' ReadFromDatabase finds an existing row by name, or else by field id; when found, the row's
    ''' values replace the arguments. The value then goes through the Wert setter, so the type rules
    ''' apply to it.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String, ID_UF As Integer, UserItem As String, Wert As String, ID_Kategorie As Integer)
        Try
            Me.Application = Application
            _ID_Kategorie = ID_Kategorie
            _GUID_Detail = ""
            _GUID_Daten = FormatGUID_Std(GUID_Daten)
            _ID_UF = ID_UF
            _UserItem = UserItem
            Call ReadFromDatabase()

            ' With no existing row the object is marked dirty, so Store will attempt an insert
            ' even if the Wert setter rejects the given value.
            If GUID_Empty(_GUID_Detail) Then
                _UserItem = UserItem
                _ID_UF = ID_UF
                _HasChanges = True
            End If
            ' Assigned after the load, so the field type used for validation comes from the loaded
            ' or given key.
            Me.Wert = Wert

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works in two stages: first resolve _GUID_Detail from the data GUID and field key when it is
    ''' empty, then load that row into the fields.
    ''' </summary>
    Private Sub ReadFromDatabase()

        Dim DX As New DataSet
        Dim FoundGUID As String = ""

        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' And binds tighter than Or here: loading needs either a detail GUID, or a data GUID plus
        ' a field name or non-zero field id.
        If _GUID_Detail = "" And (_GUID_Daten = "" Or _UserItem = "" And _ID_UF = 0) Then Exit Sub

        If _GUID_Detail = "" Then
            ' A field name takes precedence over the field id when both are set.
            If _UserItem.Trim <> "" Then
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                        FoundGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND RTRIM(LTRIM(UPPER(UserItem)))=UPPER(" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString
                    Case Else
                        FoundGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND RTRIM(LTRIM(UserItem))=" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & "", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString
                End Select
                ' Not finding a row only empties the detail GUID; the other fields keep the values
                ' the caller set.
                If FoundGUID.Trim = "" Then
                    _GUID_Detail = ""
                    Exit Sub
                Else
                    _GUID_Detail = FormatGUID_Std(FoundGUID.Trim)
                End If
            Else
                FoundGUID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True) & " AND ID_UF=" & _ID_UF, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString
                If FoundGUID.Trim = "" Then
                    _GUID_Detail = ""
                    Exit Sub
                Else
                    _GUID_Detail = FormatGUID_Std(FoundGUID.Trim)
                End If
            End If
        End If

        If _GUID_Detail.Trim = "" Then Exit Sub
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                DX = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True)
            Case Else
                DX = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True)
        End Select
        ' A missing dataset or an empty result clears every field, including the detail GUID and
        ' ID_Kategorie.
        If DX Is Nothing Then
            ClearData(True)
        Else
            If DX.Tables(0).Rows.Count = 0 Then
                Call ClearData(True)
            Else
                ' Only the first row is read; NZ turns database nulls into "" or 0, and a
                ' successful load clears the dirty flag.
                With DX.Tables(0).Rows(0)
                    _GUID_Detail = FormatGUID_Std(NZ(.Item("GUID_Details"), "").ToString)
                    _ID_UF = NZ(.Item("ID_UF"), 0)
                    _UserItem = NZ(.Item("UserItem"), "")
                    _Wert = NZ(.Item("Wert"), "")
                    _GUID_Daten = FormatGUID_Std(NZ(.Item("GUID_Daten"), "").ToString)

                    _HasChanges = False
                End With
            End If
        End If

    End Sub

    Public Function Delete() As Boolean
        Dim sBuild As New StringBuilder
        ' Returns False only with no connection or with a lock; otherwise it returns True even
        ' when no row was affected.
        If Application.Database.OLEDBConnection Is Nothing Then
            Return False
        End If
        If Me.HasLockedChilds Then
            Return False
        End If
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                ' After a delete that affected rows, the parent's change date is updated and every
                ' field is cleared, including GUID_Daten, so the object cannot be stored again
                ' until its keys are set anew.
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                    Call UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)
                    Call ClearData(True)
                    _HasChanges = False
                End If
            Case Else
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblDetails WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction) > 0 Then
                    Call UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)
                    Call ClearData(True)
                    _HasChanges = False
                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Writes the current state: it validates through CanStore, re-resolves the row key, decides
    ''' between insert, update or delete, and finally refreshes the cached list of user field names.
    ''' UpdateChangeDate controls only the change-date update after an insert or update.
    ''' </summary>
    Public Function Store(Optional UpdateChangeDate As Boolean = True) As Boolean
        Dim sBuild As New StringBuilder
        If Application.Database.OLEDBConnection Is Nothing Then
            LastCanStoreErrors.Clear()
            Return False
        End If
        ' Returns True while the object is unchanged, with no database work and without running
        ' CanStore.
        If _HasChanges = False Then Return True 'logisch dann wurde schon gespeichert
        If _GUID_Daten.Trim = "" Then Return False
        ' CanStore may already have deleted duplicate rows before the write that follows.
        If Not CanStore Then Return False

        ' A known detail GUID is looked up again from the current key, here with the field id
        ' taking precedence over the name, so the row that matches the key now is the one written.
        If Not GUID_Empty(_GUID_Detail) Then
            If _ID_UF > 0 Then
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                        _GUID_Detail = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "ID_UF=" & _ID_UF & " AND GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString)
                    Case Else
                        _GUID_Detail = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "ID_UF=" & _ID_UF & " AND GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString)
                End Select
            Else
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                        _GUID_Detail = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "RTRIM(LTRIM(UPPER(UserItem)))=UPPER(" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & ") AND GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString)
                    Case Else
                        _GUID_Detail = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Details", "tblDetails", "RTRIM(LTRIM(UserItem))=" & FormatValue(_UserItem.Trim, True, True, "", Application.Database.DBMS, False, False, False) & " AND GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "").ToString)
                End Select
            End If
        End If
        If GUID_Empty(_GUID_Detail) Then
            ' A new random GUID is used when no existing row could be matched.
            _GUID_Detail = FormatGUID_Std(System.Guid.NewGuid.ToString)
        End If
        Dim DeleteRecord As Boolean = False

        If _ID_UF > 0 Then
            If DeleteRecord = False Then
                ' For field-id details a "0" value means no selection and removes the row, except
                ' for yes/no fields (ID_DT 9), where "0" means No.
                If _Wert.Trim = "0" And Not (DetailField.ID_DT = 9) Then 'Also 0 Wert gewählt bei User-Box, also löschen
                    DeleteRecord = True
                End If
            End If
            If DeleteRecord = False Then
                ' An empty value also removes the row.
                If _Wert.Trim = "" Then DeleteRecord = True
            End If
            If DeleteRecord = False Then
                ' So does the literal "- keine Auswahl -" in any letter case.
                If _Wert.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then DeleteRecord = True
            End If
        Else
            If ID_UF = 0 Then
                If DeleteRecord = False Then
                    If _UserItem.Trim = "" Then DeleteRecord = True
                End If
                If DeleteRecord = False Then
                    ' For name-based details an empty value removes the row.
                    If _UserItem.Trim <> "" And _Wert.Trim = "" Then DeleteRecord = True
                End If
            End If
        End If
        ' Whether a row with this key exists decides between insert and update, or between doing
        ' nothing and deleting.
        Dim DCount As Integer
        Select Case Application.Database.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                DCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            Case Else
                DCount = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDetails", "GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
        End Select
        If DCount = 0 Then
            ' Nothing to delete and nothing to insert: only the parent's change date is updated,
            ' whatever UpdateChangeDate says, and the dirty flag stays raised.
            If DeleteRecord Then
                Call UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)
                Store = True
            Else
                ' The insert runs through the Query object, not the Access helper, with text
                ' values passed through the single-argument FormatValue.
                sBuild.Append("INSERT INTO tblDetails (")
                sBuild.Append("GUID_Details,ID_UF,UserItem,Wert,GUID_Daten")
                sBuild.Append(") VALUES (")
                sBuild.Append(FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True) & ",")
                sBuild.Append(_ID_UF & ",")
                sBuild.Append(FormatValue(_UserItem) & ",")
                sBuild.Append(FormatValue(_Wert) & ",")
                sBuild.Append(FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
                sBuild.Append(")")
                Application.NetObjects.Query.InitQuery(sBuild.ToString)
                If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
                    _HasChanges = False
                    If UpdateChangeDate Then Call UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)
                    Store = True
                Else
                    Store = False
                End If
            End If
        Else
            If DeleteRecord Then
                ' An existing row with an empty value is removed through Delete, which also clears
                ' this object.
                Store = Delete()
            Else
                sBuild.Append("UPDATE tblDetails SET ")
                ' The update rewrites all columns, including ID_UF, UserItem and GUID_Daten, on
                ' the row with this detail key.
                sBuild.Append("ID_UF=" & _ID_UF & ", UserItem=" & FormatValue(_UserItem) & ", Wert=" & FormatValue(_Wert) & ", GUID_Daten=" & FormatGUID(_GUID_Daten, Application.Database.OLEDBConnection, ",", True))
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer
                        sBuild.Append(" WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True))
                    Case Else
                        sBuild.Append(" WHERE GUID_Details=" & FormatGUID(_GUID_Detail, Application.Database.OLEDBConnection, ",", True))
                End Select
                Application.NetObjects.Query.InitQuery(sBuild.ToString)
                If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
                    _HasChanges = False
                    If UpdateChangeDate Then Call UpdateChangeDateByGUID(Application, clsCloudTables.eCloudTables.tblDaten, _GUID_Daten)
                    Store = True
                Else
                    Store = False
                End If
            End If
        End If

        ' For name-based details, the cached list of user field names is refreshed when this name
        ' is missing from it; this runs whether or not the write succeeded.
        If _ID_UF = 0 Then
            ' Single quotes are doubled for DataTable.Select, e.g. O'Neil becomes 'O''Neil'.
            If Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser, False).Select("UserItem='" & _UserItem.Replace("'", "''") & "'").Length = 0 Then
                Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)
            End If
        End If

        Return Store
    End Function

    ''' <summary>
    ''' The basic clear keeps the detail key and ID_Kategorie; Extended clears those as well.
    ''' </summary>
    Private Sub ClearData(Optional Extended As Boolean = False)
        If Extended Then
            _GUID_Detail = ""
            _ID_Kategorie = 0
        End If
        _GUID_Daten = ""
        _ID_UF = 0
        _UserItem = ""
        _Wert = ""
        _HasChanges = False
    End Sub
    Public Function Add_Wert(Wert As String) As Boolean

        ' Appending is allowed only for text fields (ID_DT 1); any other type returns False and
        ' leaves the value unchanged.
        If Not DetailField.ID_DT = 1 Then
            Add_Wert = False
            Exit Function
        End If
        ' _Wert is written directly, so the type rules of the Wert setter do not apply.
        If _Wert = "" Then
            ' Values are joined with ", " and not checked for duplicates, e.g. "rot" plus " blau "
            ' gives "rot, blau", and adding "rot" again gives "rot, blau, rot".
            _Wert = Wert.Trim
        Else
            _Wert = _Wert & ", " & Wert.Trim
        End If
        _HasChanges = True
        Add_Wert = True

    End Function
End Class
