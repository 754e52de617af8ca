' Holds one special species group (a row of tblSpezielleArtengruppen) together with the IDs of the
' species mapped to it in tblArtengruppenMapping. Scalar fields are loaded by ReadFromDatabase and
' persisted by Store, which checks CanStore, inserts or updates the group row, and then writes
' pending membership changes through StoreArten. Species can be changed in two ways: AddArt and
' RemoveArt only edit the in-memory list until Store runs, while AddArten and RemoveArten write to
' the mapping table at once. After membership changes, CheckKategorie derives the group's category
' from its member species.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsSpezielleArtengruppe

    ''' <summary>
    ''' Zero marks a group that has no stored row yet; Store then assigns a new ID.
    ''' </summary>
    Private _ID_Artengruppe As Integer = 0
    Private _Artengruppe As String = ""
    Private _Bemerkung As String = ""
    Private _Version As String = ""
    Private _ID_Kategorie As Integer = 0
    Private _Flag_Visible As Boolean = True

    ''' <summary>
    ''' Set by the scalar setters and by CheckKategorie, cleared after a load or a successful write;
    ''' Store writes the group row only while this is True.
    ''' </summary>
    Private _HasChanges As Boolean = False
    ''' <summary>
    ''' Tracks in-memory edits made by AddArt and RemoveArt that StoreArten still has to write.
    ''' </summary>
    Private _HasChangesArten As Boolean = False

    Public Property Application As clsApplication
    ''' <summary>
    ''' Holds the messages from the most recent CanStore evaluation, so read it right after CanStore
    ''' or Store returns False.
    ''' </summary>
    Public ReadOnly Property LastCanStoreErrors As New List(Of String)

#Region "Properties"
    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property

    ''' <summary>
    ''' Each read queries the database again and rebuilds LastCanStoreErrors from scratch.
    ''' </summary>
    Public ReadOnly Property CanStore As Boolean
        Get
            Dim val As Boolean = True

            LastCanStoreErrors.Clear()

            If _Artengruppe.Trim = "" Then
                val = False
                LastCanStoreErrors.Add("Es wurde keine Artengruppe angegeben.")
            Else
                Dim id_Artengruppe As String
                ' No row with the current ID means the group is new, so any existing row with the
                ' same name is a duplicate.
                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _ID_Artengruppe, Application.Database.CommandTimeOut,
                                                        Application.Database.OLEDBTransaction, True) = 0 Then
                    Select Case Application.Database.DBMS
                        ' On these two DBMS values the name comparison is wrapped in UPPER so it
                        ' ignores case; other systems use plain equality. Single quotes are
                        ' doubled so the name stays a valid SQL literal.
                        Case Enums.eDBMS.eOracle, CType(4, Enums.eDBMS)
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "UPPER(Artengruppe)=UPPER('" & _Artengruppe.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut,
                                                                    Application.Database.OLEDBTransaction, True) > 0 Then
                                val = False
                                LastCanStoreErrors.Add("Die angegebene Artengruppe ist bereits vorhanden.")
                            End If
                        Case Else
                            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "Artengruppe='" & _Artengruppe.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut,
                                                                    Application.Database.OLEDBTransaction, True) > 0 Then
                                val = False
                                LastCanStoreErrors.Add("Die angegebene Artengruppe ist bereits vorhanden.")
                            End If
                    End Select
                Else
                    id_Artengruppe = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _ID_Artengruppe, Application.Database.CommandTimeOut,
                                                                              Application.Database.OLEDBTransaction, True), "").ToString.Trim
                    ' For an existing group, the duplicate check only runs when the name differs
                    ' from the stored one ignoring case. For example, renaming a stored "Vögel" to
                    ' "vögel" skips the check, so the row does not count itself as a duplicate.
                    If id_Artengruppe.ToLower <> _Artengruppe.ToLower Then
                        Select Case Application.Database.DBMS
                            Case Enums.eDBMS.eOracle, CType(4, Enums.eDBMS)
                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "UPPER(Artengruppe)=UPPER('" & _Artengruppe.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut,
                                                                        Application.Database.OLEDBTransaction, True) > 0 Then
                                    val = False
                                    LastCanStoreErrors.Add("Die angegebene Artengruppe ist bereits vorhanden.")
                                End If
                            Case Else
                                If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "Artengruppe='" & _Artengruppe.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut,
                                                                        Application.Database.OLEDBTransaction, True) > 0 Then
                                    val = False
                                    LastCanStoreErrors.Add("Die angegebene Artengruppe ist bereits vorhanden.")
                                End If
                        End Select
                    End If
                End If
            End If

            Return val
        End Get
    End Property

    ''' <summary>
    ''' Setting the ID reloads every field from the database and discards unsaved edits.
    ''' </summary>
    Public Property ID_Artengruppe As Integer
        Get
            Return _ID_Artengruppe
        End Get
        Set(value As Integer)
            _ID_Artengruppe = value
            ReadFromDatabase()
        End Set
    End Property

    Public ReadOnly Property DisplayText As String
        Get
            Return Artengruppe
        End Get
    End Property

    Public Property Artengruppe As String
        Get
            Return _Artengruppe
        End Get
        Set(value As String)
            ' The value must not be Nothing, because Trim is called on it. Because the comparison
            ' uses the trimmed value, assigning " X " over "X" does not mark a change.
            If value.Trim <> _Artengruppe Then
                _Artengruppe = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Bemerkung As String
        Get
            Return _Bemerkung
        End Get
        Set(value As String)
            If value.Trim <> _Bemerkung Then
                _Bemerkung = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Flag_Visible As Boolean
        Get
            Return _Flag_Visible
        End Get
        Set(value As Boolean)
            If value <> _Flag_Visible Then
                _Flag_Visible = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Version As String
        Get
            Return _Version
        End Get
        Set(value As String)
            If value.Trim <> _Version Then
                _Version = value.Trim
                _HasChanges = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read-only here because CheckKategorie derives it from the member species.
    ''' </summary>
    Public ReadOnly Property ID_Kategorie As Integer
        Get
            Return _ID_Kategorie
        End Get
    End Property

    Private _ID_Arten As New List(Of Integer)
    ''' <summary>
    ''' Returns the live list, so changes made by callers go straight into the state that StoreArten
    ''' writes, without setting _HasChangesArten.
    ''' </summary>
    Public ReadOnly Property ID_Arten As List(Of Integer)
        Get
            Return _ID_Arten
        End Get
    End Property

    ''' <summary>
    ''' Queries the database directly and ignores unsaved list edits. It keeps only mapped species
    ''' that have a set flag in tblFFHKBS in the column named after the given Bundesland.
    ''' </summary>
    Public ReadOnly Property ID_Arten_FFH(Bundesland As Enums.eBundeslaender) As List(Of Integer)
        Get
            Dim ls As New List(Of Integer)
            Dim tmpDs As DataSet

            Try
                If Application.Database.OLEDBConnection Is Nothing Then Return ls
                ' An unsaved group, a missing connection or any exception all give an empty list.
                If _ID_Artengruppe = 0 Then Return ls

                tmpDs = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                 "SELECT ID_Art AS ID_Art FROM tblArtengruppenmapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe & " AND ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE Flag_" & Bundesland & "=1)",
                                                                 Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                For i As Integer = 0 To tmpDs.Tables(0).Rows.Count - 1
                    ls.Add(NZ(tmpDs.Tables(0).Rows(i)("ID_Art"), 0))
                Next
            Catch ex As Exception
                Return New List(Of Integer)
            End Try

            Return ls
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Exceptions are swallowed, so a failed load leaves the object with default field values
    ''' instead of throwing.
    ''' </summary>
    Public Sub New(Application As clsApplication, ID_Artengruppe As Integer)
        Try
            Me.Application = Application
            _ID_Artengruppe = ID_Artengruppe
            ReadFromDatabase()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' ID 0 makes ReadFromDatabase stop after ClearData, so a new group starts with an empty name
    ''' and Flag_Visible True.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Try
            Me.Application = Application
            _ID_Artengruppe = 0
            ReadFromDatabase()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes new mappings straight to the database, independently of Store. Returns False when
    ''' nothing can be done; otherwise it returns True even if no row was inserted.
    ''' </summary>
    Public Function AddArten(IDInSQL As String) As Boolean
        Dim ds As DataSet

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If _ID_Artengruppe = 0 Then Return False
        If IDInSQL = "" Then Return False

        ' Accepts a quoted list such as "'5','x','7'". This becomes "5,x,7", and ToNumericIDList
        ' then reduces it to "5,7".
        IDInSQL = IDInSQL.Replace("','", ",")
        IDInSQL = IDInSQL.Replace("'", "")
        IDInSQL = ToNumericIDList(IDInSQL)
        If IDInSQL = "" Then Return False

        ' Only IDs present in tblArten and not yet mapped to this group are inserted, so repeating
        ' a call adds no duplicates.
        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art FROM tblArten WHERE ID_Art IN (" & IDInSQL & ") AND NOT ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe & ")",
                                                      Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If ds.Tables(0).Rows.Count > 0 Then
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                If Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "INSERT INTO tblArtengruppenMapping (ID_SpezielleGruppe,ID_Art) VALUES (" & _ID_Artengruppe & "," & ds.Tables(0).Rows(i).Item(0) & " )", Application.Database.CommandTimeOut,
                                                         Application.Database.OLEDBTransaction, True) > 0 Then
                    ' The in-memory list grows only when the insert reports affected rows, which
                    ' keeps it in step with the table.
                    ID_Arten.Add(ds.Tables(0).Rows(i).Item(0))
                End If
            Next
        End If

        CheckKategorie()

        Return True
    End Function

    ''' <summary>
    ''' Deletes the mappings at once and then mirrors the deletion in ID_Arten.
    ''' </summary>
    Public Function RemoveArten(IDInSQL As String) As Boolean
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If _ID_Artengruppe = 0 Then Return False
        If IDInSQL = "" Then Return False

        IDInSQL = IDInSQL.Replace("','", ",")
        IDInSQL = IDInSQL.Replace("'", "")
        IDInSQL = ToNumericIDList(IDInSQL)
        If IDInSQL = "" Then Return False

        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe & " AND ID_Art IN (" & IDInSQL & ")", Application.Database.CommandTimeOut,
                                              Application.Database.OLEDBTransaction, True)

        Dim splits() As String = IDInSQL.Split(",")
        ' CheckKategorie reads from the database, so calling it before the in-memory removal still
        ' sees the deletion.
        CheckKategorie()
        For Each s As String In splits
            If IsNumber(s) Then
                ' s is a string, and the late-bound conversion to Integer lets it match the
                ' Integer entries.
                If ID_Arten.Contains(s) Then
                    ID_Arten.Remove(s)
                End If
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Changes only memory; the species reaches the table when Store calls StoreArten. An ID that
    ''' is already present is accepted without marking a change.
    ''' </summary>
    Public Function AddArt(ID_Art As Integer) As Boolean

        If ID_Arten.Contains(ID_Art) Then Return True

        ID_Arten.Add(ID_Art)
        _HasChangesArten = True
        Return True
    End Function

    Public Function RemoveArt(ID_Art As Integer) As Boolean
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        ' For a group that is not stored yet, this returns True without touching the list.
        If _ID_Artengruppe = 0 Then Return True
        If ID_Art = 0 Then Return False

        If ID_Arten.Contains(ID_Art) Then
            ID_Arten.Remove(ID_Art)
            _HasChangesArten = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Mapping rows are removed before the group row. Fields and ID_Arten keep their values
    ''' afterwards.
    ''' </summary>
    Public Function Delete() As Boolean
        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If _ID_Artengruppe = 0 Then Return False

        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe, Application.Database.CommandTimeOut,
                                              Application.Database.OLEDBTransaction, True)

        Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, "DELETE FROM tblSpezielleArtengruppen WHERE ID_SpezielleGruppe=" & _ID_Artengruppe, Application.Database.CommandTimeOut,
                                              Application.Database.OLEDBTransaction, True)
        Return True
    End Function

    ''' <summary>
    ''' Sets the category to the single category shared by all mapped species, or to 0 otherwise.
    ''' For example, members in categories 3 and 3 yield one grouped row, so the category is 3.
    ''' Members in 3 and 5 yield two rows, and zero members yield none; both give 0.
    ''' </summary>
    Private Sub CheckKategorie()
        Dim ds As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Kategorie AS ID_Kategorie FROM tblArten WHERE ID_Art IN (SELECT ID_Art AS ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe & ") GROUP BY ID_Kategorie",
                                                                     Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        If ds.Tables(0).Rows.Count = 1 Then
            ' The database is updated only for a stored group, but the field is set in every case.
            If _ID_Artengruppe > 0 Then Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "UPDATE tblSpezielleArtengruppen SET ID_Kategorie=" & ds.Tables(0).Rows(0).Item(0) & " WHERE ID_SpezielleGruppe=" & _ID_Artengruppe,
                                                                                     Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
            _ID_Kategorie = CInt(ds.Tables(0).Rows(0).Item(0))
            ' This marks a change even when the category is unchanged, so HasChanges reads True
            ' after any call, including the one at the end of Store.
            _HasChanges = True
        Else
            If _ID_Artengruppe > 0 Then Application.NetObjects.Access.ExecuteScalar(Application.Database.OLEDBConnection, "UPDATE tblSpezielleArtengruppen SET ID_Kategorie=0 WHERE ID_SpezielleGruppe=" & _ID_Artengruppe,
                                                                                     Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
            _ID_Kategorie = 0
            _HasChanges = True
        End If
    End Sub

    Private Sub ReadFromDatabase()
        ' Clearing first means a missing connection, ID 0 or an absent row leaves defaults instead
        ' of stale values.
        ClearData()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        ' This early exit also leaves ID_Arten and _HasChanges as they were.
        If _ID_Artengruppe = 0 Then Exit Sub

        Dim data As DataSet

        data = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblSpezielleArtengruppen WHERE ID_SpezielleGruppe=" & _ID_Artengruppe,
                                                                 Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        ' Fields are copied only when exactly one row matches the ID.
        If data.Tables(0).Rows.Count = 1 Then
            _Artengruppe = NZ(data.Tables(0).Rows(0)("Artengruppe"), "").ToString.Trim
            _Bemerkung = RemoveInvalidChars(NZ(data.Tables(0).Rows(0)("Bemerkung"), "").ToString.Trim)
            _Version = NZ(data.Tables(0).Rows(0)("Version"), "").ToString.Trim
            _ID_Kategorie = NZ(data.Tables(0).Rows(0)("ID_Kategorie"), 0)
            ' A null flag falls back to 1, which converts to True.
            _Flag_Visible = NZ(data.Tables(0).Rows(0)("Flag_Visible"), 1)
        End If

        ReadFromDatabaseArten()

        _HasChanges = False
    End Sub

    Private Sub ReadFromDatabaseArten()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If _ID_Artengruppe = 0 Then Exit Sub

        ' Replaces the list contents with the current mapping rows instead of merging them.
        ID_Arten.Clear()

        Dim ds As DataSet
        ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art FROM tblArtengruppenmapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe,
                                                                 Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            ID_Arten.Add(NZ(ds.Tables(0).Rows(i)("ID_Art"), 0))
        Next

        _HasChangesArten = False
    End Sub

    ''' <summary>
    ''' Writes the group row only when scalar fields have changed, then writes pending membership
    ''' edits, then recomputes the category. Returns False on a missing connection, failed
    ''' validation or a write that affected no rows.
    ''' </summary>
    Public Function Store() As Boolean
        Dim SQL As New Text.StringBuilder
        Dim b As String

        ' Clearing the errors keeps messages from an earlier call from being mistaken for the
        ' reason of this failure.
        If Application.Database.OLEDBConnection Is Nothing Then
            LastCanStoreErrors.Clear()
            Return False
        End If


        If _HasChanges = True Then
            If CanStore = False Then Return False
            b = _Bemerkung.Trim
            Select Case Application.Database.DBMS
                Case Enums.eDBMS.eOracle
                    Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                    ' On Oracle, a remark longer than 4000 characters is queued for a separate
                    ' CLOB update, and the main statement carries only the first 4000 characters.
                    If b.Length > 4000 Then
                        Application.NetObjects.Functions.OracleUpdateCLOB_Add("tblSpezielleArtengruppen", "Bemerkung", b, "ID_SpezielleGruppe=" & _ID_Artengruppe)
                        b = b.Substring(0, 4000)
                    End If
            End Select

            If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & _ID_Artengruppe, Application.Database.CommandTimeOut,
                                                    Application.Database.OLEDBTransaction, True) = 0 Then

                ' A new ID is the current maximum plus one; for example, a maximum of 17 gives 18.
                ' The field takes this ID before the INSERT runs.
                _ID_Artengruppe = Application.NetObjects.Access.DMax(Application.Database.OLEDBConnection, "ID_SpezielleGruppe", "tblSpezielleArtengruppen", "", Application.Database.CommandTimeOut,
                                                                     Application.Database.OLEDBTransaction, True) + 1

                SQL.Append("INSERT INTO tblSpezielleArtengruppen (")
                SQL.Append("ID_SpezielleGruppe,ID_Kategorie,Artengruppe,Version,Bemerkung,Flag_Visible")
                SQL.Append(") VALUES (")

                SQL.Append(_ID_Artengruppe & "," & FormatValue(_ID_Kategorie, False, True, "0", Enums.eDBMS.eUnbekannt, False, False, False) & "," & FormatValue(_Artengruppe, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & ",")
                SQL.Append(FormatValue(_Version, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & "," & FormatValue(b, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & "," & FormatBoolean(_Flag_Visible, Application.Database.OLEDBConnection))
                SQL.Append(")")

                Application.NetObjects.Query.InitQuery(SQL.ToString)

            Else

                SQL.Append("UPDATE tblSpezielleArtengruppen SET ")

                SQL.Append("ID_Kategorie=" & FormatValue(_ID_Kategorie, False, True, "0", Enums.eDBMS.eUnbekannt, False, False, False) & ",Artengruppe=" & FormatValue(_Artengruppe, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & ",Version=" & FormatValue(_Version, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & ",")
                SQL.Append("Bemerkung=" & FormatValue(b, True, True, "", Enums.eDBMS.eUnbekannt, False, False, False) & ",Flag_Visible=" & FormatBoolean(_Flag_Visible, Application.Database.OLEDBConnection))
                SQL.Append(" WHERE ID_SpezielleGruppe=" & _ID_Artengruppe)

                Application.NetObjects.Query.InitQuery(SQL.ToString)
            End If

            ' The queued CLOB work runs only after the main statement succeeds; on failure the
            ' queue is cleared so it is not applied later.
            If Application.NetObjects.Query.ExecuteNonQuery > 0 Then
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        Application.NetObjects.Functions.OracleUpdateCLOB_DoWork(Application.Database.OLEDBConnection, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                End Select

                _HasChanges = False

                ' Refreshes the cached dataset for group searches so lists show the new or renamed
                ' group.
                Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.ArtengruppenSuche)
            Else
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        Application.NetObjects.Functions.OracleUpdateCLOB_Clear()
                End Select
                Return False
            End If
        End If

        If _HasChangesArten Then
            StoreArten()
            ' StoreArten empties ID_Arten down to the inserted IDs, so the list has to be reloaded
            ' from the table afterwards.
            ReadFromDatabaseArten()
        End If

        CheckKategorie()

        Return True
    End Function

    ''' <summary>
    ''' Makes the mapping table match ID_Arten. It deletes rows missing from the list, removes
    ''' already stored IDs from the list, and inserts the rest in multi-row batches.
    ''' </summary>
    Private Sub StoreArten()
        Dim SQL As New Text.StringBuilder
        Dim ds As DataSet
        Dim anzahl As Integer = 0

        For Each i As Integer In ID_Arten
            If SQL.Length > 0 Then SQL.Append(",")
            SQL.Append(i)
        Next
        If SQL.Length > 0 Then
            ' An empty list deletes every mapping of the group, because NOT IN with an empty list
            ' could not be written.
            Application.Database.Execute("DELETE FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe & " AND NOT ID_Art IN (" & SQL.ToString & ")")
        Else
            Application.Database.Execute("DELETE FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe)
        End If

        ds = Application.Database.GetDataset("SELECT ID_Art AS ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe=" & _ID_Artengruppe)
        ' Example: list {1,2,3} and table {2,4}. Row 4 is deleted, 2 remains stored, and the list
        ' shrinks to {1,3}, which are inserted as "(g,1),(g,3)".
        For Each row As DataRow In ds.Tables(0).Rows
            If ID_Arten.Contains(NZ(row("ID_Art"), 0)) Then
                ID_Arten.Remove(NZ(row("ID_Art"), 0))
            End If
        Next

        SQL.Clear()

        For i As Integer = 0 To ID_Arten.Count - 1
            If SQL.Length > 0 Then SQL.Append(",")
            SQL.Append("(" & _ID_Artengruppe & "," & ID_Arten(i) & ")")
            anzahl += 1
            ' A batch is flushed when the text exceeds MaxQueryLength, when the row count passes
            ' 900, or at the last element. For example, 1000 new IDs go out as 901 rows and then
            ' 99.
            If SQL.Length > Application.Database.MaxQueryLength Or anzahl > 900 Or i = ID_Arten.Count - 1 Then
                Application.Database.Execute("INSERT INTO tblArtengruppenMapping (ID_SpezielleGruppe,ID_Art) VALUES " & SQL.ToString)
                SQL.Clear()
                anzahl = 0
            End If
        Next

    End Sub

#Region "Private Functions"
    ''' <summary>
    ''' Keeps only tokens that parse as integers under the invariant culture and rewrites them in
    ''' canonical form. For example, " 5, a,007" becomes "5,7", and input without numbers gives an
    ''' empty string.
    ''' </summary>
    Private Function ToNumericIDList(IDList As String) As String
        Dim ids As New List(Of String)
        For Each s As String In IDList.Split(","c)
            Dim id As Long
            If Long.TryParse(s.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, id) Then
                ids.Add(id.ToString(System.Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' Resets only the scalar fields; the ID, the species list and the change flags stay untouched.
    ''' </summary>
    Private Sub ClearData()
        _Bemerkung = ""
        _Artengruppe = ""
        _ID_Kategorie = 0
        _Version = ""
        _Flag_Visible = True
    End Sub

#End Region
End Class
