' Builds, caches and post-processes a list of places from tblGeometrie, with a configurable set of
' columns and filters. SetStdFields registers every selectable field through AddField and
' SetDetailFields, filling _AllFields, _SQLFieldNames and _ColumnCaption. FillDataset then joins
' GetFieldsSQL, GetJoinSQL and WhereClauseInt into one query, loads it and rewrites placeholder
' columns in the returned rows. The Dataset property loads lazily, and the setters only drop the
' cached _Dataset so that the next read re-runs the query. Branches on the DBMS adapt identifier
' quoting, row limits, join bracketing and filter-table names.
Imports NORNERIO.Standard.Components
Imports System.Text
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Public Class clsOrteList

  ''' <summary>
  ''' Cached result of FillDataset; Nothing means the next Dataset read rebuilds it from the current
  ''' settings.
  ''' </summary>
  Private _Dataset As DataSet = Nothing
  ''' <summary>
  ''' Cached rows of tblGeometrieZusatzinfo that SetDetailFields turns into extra fields; dropped by
  ''' Reset and when Application changes.
  ''' </summary>
  Private _DatasetDetailFields As DataSet = Nothing

  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' Caller-supplied SQL condition, stored trimmed; WhereClauseInt ANDs it in parentheses onto the
  ''' fixed conditions.
  ''' </summary>
  Private _WhereClause As String = ""
  ''' <summary>
  ''' Only values above zero add a filter; 0 or a negative value disables it.
  ''' </summary>
  Private _Filter_ID_Ortstyp As Integer = 0
  Private _Filter_ID_Geometrietyp As Integer = 0
  Private _OrderClause As String = ""

  ''' <summary>
  ''' Row cap turned into TOP, ROWNUM or LIMIT by FillDataset; 0 or a negative value means no cap.
  ''' </summary>
  Private _MaxListCount As Integer = 1000

  ''' <summary>
  ''' Maps a list field name to the SQL expression selected under that alias; filled only by
  ''' AddField, so each name appears once.
  ''' </summary>
  Private _SQLFieldNames As New Dictionary(Of String, String)
  ''' <summary>
  ''' Keys are trimmed, lower-cased field names, because both AddField and SetStdFields store them
  ''' that way; GetFieldCaption relies on this.
  ''' </summary>
  Private _ColumnCaption As New Dictionary(Of String, String)
  ''' <summary>
  ''' Explicitly chosen columns; while empty, IsFieldInclude falls back to _StdFields.
  ''' </summary>
  Private _VisibleFields As New List(Of String)
  ''' <summary>
  ''' Fields selected whatever the visibility settings say, because FillDataset reads several of
  ''' them.
  ''' </summary>
  Private _BasisFields As New List(Of String)

  ''' <summary>
  ''' Nullable caches for the two counts; Nothing means not counted yet, and ClearCount resets both.
  ''' </summary>
  Private _RecordsDataset As Integer? = Nothing
  Private _RecordsAll As Integer? = Nothing

  Private _IncludeGliederung As Boolean = False
  Private _IncludeDisabled As Boolean = False

  Private _IncludeRegionen As Boolean = False
  Private _IncludeOrtstypen As Boolean = False
  Private _OnlyFilteredItems As Boolean = False

  Private _LastServerResponseTime As Double

  ''' <summary>
  ''' Every selectable field name, filled by AddField and cleared at the start of SetStdFields.
  ''' </summary>
  Private _AllFields As New clsCollection
  ''' <summary>
  ''' Default column set used while no explicit visible fields exist.
  ''' </summary>
  Private _StdFields As New clsCollection

  Private _LastQueryString As String = ""

  ''' <summary>
  ''' Built on first read of SQLFilterItems and kept for the life of the instance; Reset does not
  ''' clear it.
  ''' </summary>
  Private _SQLFilterItems As SortedList = Nothing

  ''' <summary>
  ''' Region columns are only registered by SetStdFields when this flag is set, so a change rebuilds
  ''' the field maps and drops both cached datasets.
  ''' </summary>
  Public Property IncludeRegionen As Boolean
    Get
      Return _IncludeRegionen
    End Get
    Set(value As Boolean)
      If Not _IncludeRegionen = value Then
        _IncludeRegionen = value
        SetStdFields()
        Reset()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Same rule as IncludeRegionen: the Ortstypen column exists only while this flag is set, so the
  ''' field maps are rebuilt.
  ''' </summary>
  Public Property IncludeOrtstypen As Boolean
    Get
      Return _IncludeOrtstypen
    End Get
    Set(value As Boolean)
      If Not _IncludeOrtstypen = value Then
        _IncludeOrtstypen = value
        SetStdFields()
        Reset()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Only a real change drops the cached list; the count cache stays until the next FillDataset
  ''' calls ClearCount.
  ''' </summary>
  Public Property Filter_ID_Geometrietyp As Integer
    Get
      Return _Filter_ID_Geometrietyp
    End Get
    Set(value As Integer)
      If Not value = _Filter_ID_Geometrietyp Then
        _Filter_ID_Geometrietyp = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  Public Property Filter_ID_Ortstyp As Integer
    Get
      Return _Filter_ID_Ortstyp
    End Get
    Set(value As Integer)
      If Not value = _Filter_ID_Ortstyp Then
        _Filter_ID_Ortstyp = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  Public ReadOnly Property LastServerResponseTime As Double
    Get
      Return _LastServerResponseTime
    End Get
  End Property

  Public ReadOnly Property ColumnCaptions As Dictionary(Of String, String)
    Get
      Return _ColumnCaption
    End Get
  End Property

  ''' <summary>
  ''' Counts the loaded rows once and caches the number; without a loaded dataset it returns 0 and
  ''' caches nothing. FillDataset also sets the cache directly after loading.
  ''' </summary>
  Public ReadOnly Property RecordsDataset As Integer
    Get
      If (_RecordsDataset Is Nothing) Then
        If _Dataset Is Nothing Then Return 0
        _RecordsDataset = _Dataset.Tables(0).Rows.Count
      End If
      Return _RecordsDataset.Value
    End Get
  End Property

  ''' <summary>
  ''' Loaded on first use and reused until Reset or a new Application; rows with ID_Datentyp 99 are
  ''' left out of the query.
  ''' </summary>
  Private ReadOnly Property DatasetDetailFields As DataSet
    Get
      If _DatasetDetailFields Is Nothing Then
        _DatasetDetailFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
      End If
      Return _DatasetDetailFields
    End Get
  End Property

  ''' <summary>
  ''' Counts with the same joins and WHERE as the list, but without the MaxListCount cap, so the
  ''' result can exceed RecordsDataset. The value is cached until ClearCount, so CommandTimeOut only
  ''' matters for the call that actually queries.
  ''' </summary>
  Public ReadOnly Property RecordsAll(Optional CommandTimeOut As Integer = 30) As Integer
    Get

      Dim SQL As New StringBuilder
      Dim Count As Object

      If _RecordsAll Is Nothing Then

        SQL.Append("SELECT COUNT(*) AS Anzahl")
        SQL.Append(GetJoinSQL())

        Dim sWhere As String = WhereClauseInt()
        If Not sWhere.Trim = "" Then SQL.Append(" WHERE " & sWhere)
        Count = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, SQL.ToString, CommandTimeOut, _App.Database.OLEDBTransaction, True)

        ' A missing or non-numeric scalar becomes -1, so callers can tell a failed count from a
        ' real count of 0.
        If Count Is Nothing Then
          _RecordsAll = -1
        Else
          If IsNumber(Count) Then
            _RecordsAll = CInt(NZ(Count, -1))
          Else
            _RecordsAll = -1
          End If
        End If
      End If

      If _RecordsAll Is Nothing Then _RecordsAll = -1
      If _RecordsAll Is Nothing Then _RecordsAll = -1

      Return _RecordsAll.Value

    End Get
  End Property

  Public ReadOnly Property LastQueryString As String
    Get
      Return _LastQueryString
    End Get
  End Property

  ''' <summary>
  ''' Exact-match lookup through List.Contains on the names stored by SetFieldVisible.
  ''' </summary>
  Public ReadOnly Property IsFieldVisible(Fieldname As String) As Boolean
    Get
      Return _VisibleFields.Contains(Fieldname)
    End Get
  End Property

  ''' <summary>
  ''' Returns what clsCollection.SortedCollection produces from all registered fields.
  ''' </summary>
  Public ReadOnly Property AllFields As Collection
    Get
      Return _AllFields.SortedCollection()
    End Get
  End Property

  Public ReadOnly Property StdFields As Collection
    Get
      Return _StdFields.SortedCollection()
    End Get
  End Property

  ''' <summary>
  ''' Replacing the application invalidates both cached datasets, and the field maps are rebuilt for
  ''' the new edition and database.
  ''' </summary>
  Public Property Application As clsApplication
    Get
      Return _App
    End Get
    Set(value As clsApplication)
      _App = value
      _Dataset = Nothing
      _DatasetDetailFields = Nothing
      SetStdFields()
    End Set
  End Property

  ''' <summary>
  ''' A change drops the cached list so that the next read applies the new TOP, ROWNUM or LIMIT.
  ''' </summary>
  Public Property MaxListCount As Integer
    Get
      Return _MaxListCount
    End Get
    Set(value As Integer)
      If Not value = _MaxListCount Then
        _MaxListCount = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  ''' <summary>
  ''' For Access and SQL Server the flag only drops the cache, because WhereClauseInt adds no
  ''' condition there. Other databases get Flag_Filter=1 on the filter table.
  ''' </summary>
  Public Property OnlyFilteredItems As Boolean
    Get
      Return _OnlyFilteredItems
    End Get
    Set(value As Boolean)
      If Not _OnlyFilteredItems = value Then
        _OnlyFilteredItems = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  Public Property IncludeDisabled As Boolean
    Get
      Return _IncludeDisabled
    End Get
    Set(value As Boolean)
      If Not _IncludeDisabled = value Then
        _IncludeDisabled = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  Public Property IncludeGliederung As Boolean
    Get
      Return _IncludeGliederung
    End Get
    Set(value As Boolean)
      If Not _IncludeGliederung = value Then
        _IncludeGliederung = value
        _Dataset = Nothing
      End If
    End Set
  End Property

  ''' <summary>
  ''' Every query excludes deleted rows and keeps any ID_Verwendung above -1. The two flags add
  ''' specific enum codes, so with both flags False only "ID_Verwendung &gt; -1" remains.
  ''' </summary>
  Private ReadOnly Property WhereClauseInt As String
    Get

      Dim SQLWhere As New StringBuilder

      SQLWhere.Append("tblGeometrie.Flag_Deleted=0")

      If IncludeGliederung And IncludeDisabled Then
        SQLWhere.Append(" AND (tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Gliederungsebene & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
      ElseIf IncludeGliederung And Not IncludeDisabled Then
        SQLWhere.Append(" AND (tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene & "))")
      ElseIf Not IncludeGliederung And IncludeDisabled Then
        SQLWhere.Append(" AND (tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
      Else
        SQLWhere.Append(" AND tblGeometrie.ID_Verwendung > -1")
      End If

      ' The explicit Flag_Filter condition needs the filter table joined, which GetJoinSQL does
      ' for SQL Server, Oracle, SQLite, Firebird and PostgreSQL when FilterTableOrte is not blank.
      If _OnlyFilteredItems Then
        Select Case _App.Database.DBMS
          Case eDBMS.eAccess, eDBMS.eSQLServer
            'wird am Server über View gefiltert;
          Case Else
            SQLWhere.Append(" AND " & _App.Database.FilterTableOrte & ".Flag_Filter=1")
        End Select
      End If

      If Not _WhereClause.Trim = "" Then SQLWhere.Append(" AND (" & _WhereClause & ")")

      ' The place-type filter goes through a subquery on tblGeometrieOrtstypen because a place can
      ' carry several types; the geometry type is compared on tblGeometrie directly.
      If _Filter_ID_Ortstyp > 0 Then SQLWhere.Append(" AND tblGeometrie.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & _Filter_ID_Ortstyp & ")")
      If _Filter_ID_Geometrietyp > 0 Then SQLWhere.Append(" AND tblGeometrie.Geometrietyp=" & _Filter_ID_Geometrietyp)

      ' The assembled text is passed through the filter-table renaming last, so placeholder table
      ' names in the caller's WhereClause are resolved too.
      Return UpdateWhereClauseTempTables(SQLWhere.ToString)

    End Get
  End Property

  ''' <summary>
  ''' The comparison ignores case and surrounding blanks, so a change in case or spacing alone keeps
  ''' the cache and writes no log entry. Any other change is stored trimmed, drops the list and is
  ''' logged through _App, which must be set; value must not be Nothing.
  ''' </summary>
  Public Property WhereClause As String
    Get
      Return _WhereClause
    End Get
    Set(value As String)
      If Not value.Trim.ToLower = _WhereClause.Trim.ToLower Then
        _WhereClause = value.Trim
        _Dataset = Nothing
        _App.AddLog(clsEnums.eAction.eFilterSQL, "SQL-Filter (Orte und Gebiete)", _WhereClause.Trim, -1, -1)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Trimmed but case-sensitive comparison; the text is inserted after ORDER BY as it stands.
  ''' </summary>
  Public Property OrderClause As String
    Get
      Return _OrderClause
    End Get
    Set(value As String)
      If Not value.Trim = _OrderClause Then
        _OrderClause = value.Trim
        _Dataset = Nothing
      End If
    End Set
  End Property

  ''' <summary>
  ''' Lazy load: if FillDataset exits early or loading fails, this returns Nothing and each later
  ''' read tries again.
  ''' </summary>
  Public ReadOnly Property Dataset As DataSet
    Get
      If _Dataset Is Nothing Then FillDataset()
      Return _Dataset
    End Get
  End Property

  ''' <summary>
  ''' Basis fields always pass. Otherwise the explicit visible list decides if it has entries, else
  ''' the standard list does. For example, with no visible fields "Bemerkung" passes through
  ''' _StdFields; after SetFieldVisible("Betreuer", True) only Betreuer plus the basis fields pass.
  ''' </summary>
  Private ReadOnly Property IsFieldInclude(FieldName As String)
    Get

      If Contains(_BasisFields, FieldName, True) Then
        Return True
      Else

        If _VisibleFields.Count = 0 Then
          If Contains(_StdFields, FieldName, True) Then Return True
        Else
          If Contains(_VisibleFields, FieldName, True) Then Return True
        End If

        Return False

      End If

    End Get
  End Property

  ''' <summary>
  ''' Collects the standard place filter fields of clsFilterFields keyed by caption. SortedList.Add
  ''' throws if two filter fields share a caption.
  ''' </summary>
  Public ReadOnly Property SQLFilterItems As SortedList
    Get
      If _SQLFilterItems Is Nothing Then

        Dim FilterFields As New clsFilterFields(_App)

        _SQLFilterItems = New SortedList

        FilterFields.FilterType = clsFilterFields.eFilterType.Orte_Standard
        For i As Integer = 0 To FilterFields.FilterFields().Count - 1
          _SQLFilterItems.Add(FilterFields.FilterFields().Item(i).Caption, FilterFields.FilterFields().Item(i))
        Next

      End If
      Return _SQLFilterItems
    End Get
  End Property

  ''' <summary>
  ''' Releases only the list dataset; the detail-field dataset stays cached.
  ''' </summary>
  Public Sub Dispose()

    If _Dataset IsNot Nothing Then _Dataset.Dispose()
    _Dataset = Nothing

  End Sub

  ''' <summary>
  ''' Drops both cached datasets so the next access re-queries; the counts are cleared separately by
  ''' ClearCount, which FillDataset calls first.
  ''' </summary>
  Public Sub Reset()
    If Not _Dataset Is Nothing Then _Dataset.Dispose()
    _Dataset = Nothing

    If Not _DatasetDetailFields Is Nothing Then _DatasetDetailFields.Dispose()
    _DatasetDetailFields = Nothing

  End Sub

  ''' <summary>
  ''' Tries the name as given, then its trimmed lower-case form (the form captions are stored
  ''' under), and falls back to the raw name when there is no caption.
  ''' </summary>
  Public Function GetFieldCaption(FieldName As String) As String
    If _ColumnCaption.ContainsKey(FieldName) Then
      Return _ColumnCaption.Item(FieldName)
    ElseIf _ColumnCaption.ContainsKey(FieldName.Trim.ToLower) Then
      Return _ColumnCaption.Item(FieldName.Trim.ToLower)
    Else
      Return FieldName
    End If
  End Function

  ''' <summary>
  ''' Unknown names come back unchanged, so they are selected as a plain column name.
  ''' </summary>
  Public Function GetSQLFieldName(FieldName As String) As String
    If _SQLFieldNames.ContainsKey(FieldName) Then
      Return _SQLFieldNames.Item(FieldName)
    Else
      Return FieldName
    End If
  End Function

  ''' <summary>
  ''' Clears the explicit list first. With False it stays empty, which makes IsFieldInclude fall
  ''' back to the standard fields. With True every registered field is added.
  ''' </summary>
  Public Sub SetFieldsVisibleAll(Visible As Boolean)

    _VisibleFields.Clear()
    Reset()

    If Not Visible Then Exit Sub

    For i As Integer = 0 To _AllFields.Count - 1
      SetFieldVisible(_AllFields(i), Visible)
    Next

  End Sub

  ''' <summary>
  ''' Only the first character of Seperator is used for splitting. Blank entries are skipped, and
  ''' the other entries are passed on as they stand, surrounding spaces included.
  ''' </summary>
  Public Sub SetFieldsVisible(Fieldnames As String, Visible As Boolean, Optional Seperator As String = ",")

    Dim FieldNameArray As String() = Fieldnames.Split(CChar(Seperator))

    For Each sField As String In FieldNameArray
      If sField.Trim = "" Then Continue For
      SetFieldVisible(sField, Visible)
    Next
    Reset()

  End Sub

  ''' <summary>
  ''' Keeps the visible list free of duplicates. Every call drops the cached datasets, because the
  ''' selected columns change.
  ''' </summary>
  Public Sub SetFieldVisible(Fieldname As String, Visible As Boolean)

    If Visible Then
      If Not IsFieldVisible(Fieldname) Then _VisibleFields.Add(Fieldname)
    Else
      If IsFieldVisible(Fieldname) Then _VisibleFields.Remove(Fieldname)
    End If

    Reset()

  End Sub

  ''' <summary>
  ''' Registers one selectable field. Columns of tblGeometrie holding geometry, binary or internal
  ''' data are never offered. The first registration of a name wins, which keeps the two
  ''' Dictionary.Add calls from throwing on duplicates.
  ''' </summary>
  Private Sub AddField(FieldName As String, SQLFieldName As String, Optional FieldCaption As String = "")

    'prüfen, ob FeldName als Geometrietable Feld existiert;
    If SQLFieldName.Contains("tblGeometrie.") Then
      Select Case SQLFieldName.Replace("tblGeometrie.", "")
        Case "EPSG", "oGeometrie", "sFeature", "WKB", "UpdateRef", "GEOM", "GEOM_WGS84"
          Exit Sub
      End Select
    End If

    If _AllFields.Contains(FieldName) Then Exit Sub
    ' These two captions replace whatever caption the caller passed.
    Select Case FieldName.Trim.ToLower
      Case "Flag_Group".ToLower
        FieldCaption = "Gruppe"
      Case "Flag_Service".ToLower
        FieldCaption = "Synchronisation"
    End Select

    _AllFields.AddItemToCollection(FieldName)
    _SQLFieldNames.Add(FieldName, SQLFieldName)

    ' A blank caption adds no entry, so GetFieldCaption then returns the field name itself.
    If Not FieldCaption.Trim = "" Then _ColumnCaption.Add(FieldName.Trim.ToLower, FieldCaption)

  End Sub

  ''' <summary>
  ''' Turns each row of tblGeometrieZusatzinfo into a field named "OD_" plus ID_Zusatzinfo, selected
  ''' through a correlated subquery on tblGeometrieDetails. Rows with a blank Kriterium are skipped.
  ''' </summary>
  Private Sub SetDetailFields()

    Dim Value As String = ""

    If DatasetDetailFields Is Nothing Then Exit Sub

    Dim DBMS As eDBMS = _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)

    '*** Detailfelder hinzufügen;
    For Each Row As DataRow In DatasetDetailFields.Tables(0).Rows

      If NZ(Row("Kriterium"), "").ToString.Trim = "" Then Continue For

      ' Skips data types the current database cannot list: type 8 on SQL Server and Oracle, and
      ' types 0, 1, 2 and 6 on Access.
      Select Case Row("ID_Datentyp")
        Case 8 'Aufzählung
          If DBMS = eDBMS.eSQLServer Or DBMS = eDBMS.eOracle Then Continue For
        Case 6 'bool
          If DBMS = eDBMS.eAccess Then Continue For
        Case 0 'int
          If DBMS = eDBMS.eAccess Then Continue For
        Case 2 'float
          If DBMS = eDBMS.eAccess Then Continue For
        Case 1 'string
          If DBMS = eDBMS.eAccess Then Continue For
      End Select

      ' For example, ID_Zusatzinfo 12 with type 1 on SQL Server becomes field OD_12, selecting
      ' Wert from tblGeometrieDetails for the current place. Type 8 instead resolves the stored
      ' ID_Referenz through tblGeometrieReferenzen.
      Select Case Row("ID_Datentyp")
        Case 0, 1, 2, 6 'numeric, decimal, int, bool
          Value = "(SELECT Wert FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort=tblGeometrie.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & Row("ID_Zusatzinfo") & ")"
        Case 8
          Value = "(SELECT Wert FROM tblGeometrieReferenzen WHERE ID_Referenz=(SELECT ID_Referenz FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort=tblGeometrie.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & Row("ID_Zusatzinfo") & "))"
      End Select

      AddField("OD_" & Row("ID_Zusatzinfo"), Value, "Detail: " & Row("Kategorie") & ": " & Row("Kriterium"))

    Next

  End Sub

  ''' <summary>
  ''' Rebuilds all field maps from the tblGeometrie definition, joined lookup columns, computed
  ''' columns and detail fields, then resets the standard and basis lists and the fixed captions. It
  ''' does nothing until an application is set.
  ''' </summary>
  Private Sub SetStdFields()

    If _App Is Nothing Then Exit Sub

    _AllFields.Clear()
    _ColumnCaption.Clear()
    _SQLFieldNames.Clear()

    Dim Geometrie As New clsTable(clsTables.eTables.tblGeometrie)
    Dim FieldName As String

    '*** Felder aus Tabelle "tblGeometrie"
    For i As Integer = 0 To Geometrie.Fields.Count - 1

      ' The raw Geometrietyp column is not offered under its own name; it is registered further
      ' down as ID_Geometrietyp, with a text column Geometrietyp filled after loading.
      If Geometrie.Fields.Field(i).FieldName.Trim.ToLower = "Geometrietyp".ToLower Then Continue For

      FieldName = Geometrie.Fields.Field(i).FieldName.ToLower
      ' This branch is empty, so GUID_Betreuer is neither skipped nor checked against the edition
      ' list, and it is registered.
      If FieldName = "GUID_Betreuer".ToLower Then
      ElseIf FieldName = "GUID_Paechter".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_Bearbeiter".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_Eigentuemer".ToLower Then
        Continue For

      ElseIf FieldName = "GUID_Ort_Copy".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_Ort_Original".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_Parent".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_User".ToLower Then
        Continue For
      ElseIf FieldName = "GUID_Creator".ToLower Then
        Continue For
      ElseIf FieldName = "Height".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Biberrevierdetail".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Einzugsgebiet".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Gewaessertyp".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Kastentyp".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Landschaftstyp".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Naturraum".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Owner".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Qualitaet".ToLower Then
        Continue For
      ElseIf FieldName = "ID_Toleranz".ToLower Then
        Continue For
      ElseIf FieldName = "MTBQ".ToLower Then
        Continue For
      ElseIf FieldName = "xMaxBBox".ToLower Then
        Continue For
      ElseIf FieldName = "xMinBBox".ToLower Then
        Continue For
      ElseIf FieldName = "yMaxBBox".ToLower Then
        Continue For
      ElseIf FieldName = "yMinBBox".ToLower Then
        Continue For
      ElseIf FieldName = "xWGS84".ToLower Then
        Continue For
      ElseIf FieldName = "yWGS84".ToLower Then
        Continue For
      ElseIf FieldName = "RefID".ToLower Then
        Continue For

      ElseIf FieldName = "Perimeter".ToLower Then
        Continue For
      ElseIf FieldName = "Width".ToLower Then
        Continue For
      ElseIf FieldName = "Flag_FFHZeitraum_7".ToLower Then
        Continue For
      ElseIf _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
        Select Case Geometrie.Fields.Field(i).FieldName.ToLower
          Case "Area".ToLower
          Case "Betreuer".ToLower
            Continue For
          Case "Paechter".ToLower
            Continue For
          Case "Bearbeiter".ToLower
            Continue For
          Case "Eigentuemer".ToLower
            Continue For
          Case "Biberrevierdetail".ToLower
            Continue For
          Case "Biotop".ToLower
            Continue For
          Case "Code_EU".ToLower
            Continue For
          Case "Date_Service_Download".ToLower
            Continue For
          Case "Date_Service_Upload".ToLower
            Continue For
          Case "Euring".ToLower
            Continue For
          Case "Flag_Download_Query".ToLower
            Continue For
          Case "Flag_FFHZeitraum_3".ToLower
            Continue For
          Case "Flag_FFHZeitraum_4".ToLower
            Continue For
          Case "Flag_FFHZeitraum_5".ToLower
            Continue For
          Case "Flag_FFHZeitraum_6".ToLower
            Continue For
          Case "Flag_FFHZeitraum_7".ToLower
            Continue For
          Case "Flag_Intern".ToLower
            Continue For
          Case "Flag_LastImport".ToLower
            Continue For
          Case "Gewaesser".ToLower
            Continue For
          Case "Gueltig_Ab".ToLower
            Continue For
          Case "Gueltig_Bis".ToLower
            Continue For
          Case "Hoehe".ToLower
            Continue For
          Case "ID_Art_FFH_BfN".ToLower
            Continue For
          Case "ID_LRT_FFH_BfN".ToLower
            Continue For
          Case "ID_Ort_FFH_BfN".ToLower
            Continue For
          Case "Kastennummer".ToLower
            Continue For
          Case "Length".ToLower
            Continue For
          Case "MTB".ToLower
            Continue For
          Case "Nummer".ToLower
            Continue For
          Case "Offizieller Ort".ToLower
            Continue For
          Case "Quadrant".ToLower
            Continue For
          Case "Raster".ToLower
            Continue For
          Case "Region".ToLower
            Continue For
          Case "Synonyme".ToLower
            Continue For
          Case "Art_Deutsch".ToLower
            Continue For
          Case "Art_Wissenschaftlich".ToLower
            Continue For
        End Select
      End If

      AddField(Geometrie.Fields.Field(i).FieldName, "tblGeometrie." & Geometrie.Fields.Field(i).FieldName)

    Next

    ' The tolerance column reads a different column of tblToleranz depending on the edition.
    Select Case _App.Version.AppEdition
      Case clsEnums.eAppEdition.BirdBase
        'den Text "Toleranz" als Text übernehmen, da hier evtl. auch der Wert stehen kann!
        AddField("Toleranz", "tblToleranz.BirdBase", "Toleranz")
      Case Else
        AddField("Toleranz", "tblToleranz.Toleranz")
    End Select


    ' The lookup, person, species and count columns all depend on joins in GetJoinSQL, so the
    ' aliases used here must match the aliases there.
    If Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then

      AddField("Kastentyp", "tblKastentyp.Kastentyp")
      AddField("Landschaftstyp", "tblLandschaftstyp.Landschaftstyp")
      AddField("Gewaessertyp", "tblGewaessertyp.Gewaessertyp", "Gewässertyp")

      AddField("Ortsstatus", "tblUserRefList_Ortsstatus.ItemValue")
      AddField("Naturraum", "tblUserRefList_Naturraum.ItemValue")
      AddField("Einzugsgebiet", "tblUserRefList_Einzugsgebiet.ItemValue")
      AddField("Biberrevierdetail", "tblURF_Biberrevierdetail.ItemValue")

      AddField("Betreuer", "tblBetreuer.Beobachter", "Betreuer")
      AddField("Bearbeiter", "tblBearbeiter.Beobachter", "Bearbeiter")
      AddField("Paechter", "tblPaechter.Beobachter", "Pächter")

      AddField("Art_Deutsch", "tblArten.Art_Deutsch", "Artbezeichnung (Habitat, deutsch)")
      AddField("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich", "Artbezeichnung (Habitat, wissenschaftlich)")
      AddField("Autor", "tblArten.Autor", "Autor (Habitat)")

      AddField("Eigentuemer", "tblEigentuemer.Beobachter", "Eigentümer")

      ' Quadrant, Geometrietyp, X and Y are selected as empty literals, and FillDataset later
      ' fills them from MTBQ, ID_Geometrietyp, xWGS84 and yWGS84.
      AddField("Quadrant", "''", "Quadrant")

      AddField("Änderungsschutz", "tblUserRefList_LockStatus.ItemValue", "Änderungsschutz")
      AddField("Anzahl: Dokumentationen", "(SELECT COUNT(*) FROM tblGeometrieTimeLine WHERE tblGeometrieTimeLine.GUID_Ort=tblGeometrie.GUID_Ort)")
      AddField("Anzahl: Gefährdungen", "(SELECT COUNT(*) FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort=tblGeometrie.GUID_Ort AND ID_JournalTyp=" & clsEnums.eOrtJournalType.Gefaehrung & ")")
      AddField("Anzahl: Konflikte", "(SELECT COUNT(*) FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort=tblGeometrie.GUID_Ort AND ID_JournalTyp=" & clsEnums.eOrtJournalType.Konflikt & ")")
      AddField("Anzahl: Maßnahmen", "(SELECT COUNT(*) FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort=tblGeometrie.GUID_Ort AND ID_JournalTyp=" & clsEnums.eOrtJournalType.Massnahme & ")")

      AddField("OffiziellerOrt", "tblUserRefList_Offiziell.ItemValue", "Offizieller Ort")

    End If

    ' Only where the filter is not applied by a server view is the filter mark offered as a
    ' column, read from the configured filter table.
    Select Case _App.Database.DBMS
      Case eDBMS.eAccess, eDBMS.eSQLServer
        'wird am Server über View gefiltert;
      Case Else
        AddField("Flag_Filter", _App.Database.FilterTableOrte & ".Flag_Filter", "Filtermarkierung")
    End Select

    AddField("Qualitaet", "tblQualitaet.Qualitaet", "Qualität")

    ' ID_Geometrietyp carries the raw tblGeometrie.Geometrietyp value that FillDataset maps to
    ' text.
    AddField("ID_Geometrietyp", "tblGeometrie.Geometrietyp")
    AddField("Geometrietyp", "''")

    AddField("X", "''")
    AddField("Y", "''")

    ' Each region type becomes a column that selects a constant text holding the type number; this
    ' class does not replace that text.
    If _IncludeRegionen Then
      For Each RegionType As clsEnums.eRegionTyp In [Enum].GetValues(GetType(clsEnums.eRegionTyp))
        AddField(clsEnums.GetEnumDescription(RegionType), "'Ermittle Regionen: ID_Regionstyp: " & RegionType & "'", clsEnums.GetEnumDescription(RegionType))
      Next
    End If

    If _IncludeOrtstypen Then
      AddField("Ortstypen", "'Ermittle Ortstypen'", "Ortstypen")
    End If

    ' Detail fields are registered after the standard fields, so on a name collision the standard
    ' definition is kept.
    If Not _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
      SetDetailFields()
    End If

    _StdFields.Clear()
    ' Comma-separated default column set, used while no explicit visible fields exist.
    _StdFields.AddItemsToCollection("Ortsbezeichnung,Geometrietyp,Bemerkung,Nummer,X,Y,MTB,Quadrant,Raster,Toleranz,Hoehe,Biotop,Region", ",")

    ' FillDataset reads GUID_Ort, X, Y, ID_Geometrietyp and Geometrietyp from every row, so these
    ' must stay in the basis list.
    _BasisFields.Clear()
    _BasisFields.Add("GUID_Ort")
    _BasisFields.Add("ID_Ort_FFH_BFN")
    _BasisFields.Add("ID_Ort")
    _BasisFields.Add("ID_Art")
    _BasisFields.Add("Änderungsschutz")
    _BasisFields.Add("ID_Geometrietyp")
    _BasisFields.Add("ID_Verwendung")
    _BasisFields.Add("Flag_Group")
    _BasisFields.Add("Geometrietyp")
    _BasisFields.Add("X")
    _BasisFields.Add("Y")

    'manuell Spaltenbezeichnung setzen, falls der Name über das Dictionary nicht generiert wurde;
    _ColumnCaption.Add("Code_Eu".Trim.ToLower, "Code_EU")
    ' These captions are added with Dictionary.Add after the fields, so a caption for the same
    ' lower-case key given earlier through AddField would make this throw.
    _ColumnCaption.Add("Gueltig_Ab".Trim.ToLower, "Gültig ab")
    _ColumnCaption.Add("Gueltig_Bis".Trim.ToLower, "Gültig bis")
    _ColumnCaption.Add("Hoehe".Trim.ToLower, "Höhe")
    _ColumnCaption.Add("Gewaesser".Trim.ToLower, "Gewässer")

    _ColumnCaption.Add("Area".Trim.ToLower, "Geometrie: Fläche")
    _ColumnCaption.Add("Length".Trim.ToLower, "Geometrie: Länge")
    _ColumnCaption.Add("Perimeter".Trim.ToLower, "Geometrie: Umfang")
    _ColumnCaption.Add("Width".Trim.ToLower, "Geometrie: Breite")
    _ColumnCaption.Add("Height".Trim.ToLower, "Geometrie: Höhe")

    _ColumnCaption.Add("Flag_FFHZeitraum_3".Trim.ToLower, "FFH Zeitraum: 2007-2012")
    _ColumnCaption.Add("Flag_FFHZeitraum_4".Trim.ToLower, "FFH Zeitraum: 2013-2018")
    _ColumnCaption.Add("Flag_FFHZeitraum_5".Trim.ToLower, "FFH Zeitraum: 2019-2024")
    _ColumnCaption.Add("Flag_FFHZeitraum_6".Trim.ToLower, "FFH Zeitraum: 2025-2030")


    _ColumnCaption.Add("MTB".Trim.ToLower, "MTB")
    _ColumnCaption.Add("MTBQ".Trim.ToLower, "MTBQ")
    _ColumnCaption.Add("EURing".Trim.ToLower, "EURing")
    _ColumnCaption.Add("ID_Art_FFH_BfN".Trim.ToLower, "ID_Art (FFH)")
    _ColumnCaption.Add("ID_LRT_FFH_BfN".Trim.ToLower, "ID_LRT (FFH)")
    _ColumnCaption.Add("ID_Ort_FFH_BfN".Trim.ToLower, "Ortskennung (FFH, BfN)")
    _ColumnCaption.Add("ID_Ort_FFH_Land".Trim.ToLower, "Ortskennung (FFH, Bundesland)")


  End Sub

  ''' <summary>
  ''' Builds the FROM clause with 17 left joins to lookup tables. For Access each join after the
  ''' first is preceded by ")" to balance the 16 opening parentheses, so adding an Access join needs
  ''' one more "(" as well.
  ''' </summary>
  Private Function GetJoinSQL() As String

    Dim SQL As New StringBuilder
    Dim LeftStart As String = ""
    Dim LeftEnd As String = ""

    'bei Access müssen Left Joins entsprechend geklammert sein;
    If Not _App.Database.OLEDBConnection Is Nothing Then
      ' The bracketing depends on the DBMS of the live connection; without a connection no
      ' brackets are added.
      Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
        Case eDBMS.eAccess
          LeftStart = "(((((((((((((((("
          LeftEnd = ")"
      End Select
    End If

    SQL.Append(" FROM " & LeftStart & "tblGeometrie ")
    SQL.Append("LEFT OUTER JOIN tblToleranz ON tblGeometrie.ID_Toleranz=tblToleranz.ID_Toleranz ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblBeobachter tblBetreuer ON tblGeometrie.GUID_Betreuer=tblBetreuer.GUID_Beobachter ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")

    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblArten ON tblGeometrie.ID_Art_Habitat=tblArten.ID_Art ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblKastentyp ON tblGeometrie.ID_Kastentyp=tblKastentyp.ID_Kastentyp ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblLandschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblLandschaftstyp.ID_Landschaftstyp ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")

    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblLockStatus ON tblLockStatus.GUID_Item=tblGeometrie.GUID_Ort ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblUserRefList_LockStatus ON tblLockStatus.ID_Locktype=tblUserRefList_LockStatus.ID_URef ")

    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblUserRefList_Ortsstatus ON tblGeometrie.ID_Status=tblUserRefList_Ortsstatus.ID_URef ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblUserRefList_Einzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblUserRefList_Einzugsgebiet.ID_URef ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblUserRefList_Naturraum ON tblGeometrie.ID_Naturraum=tblUserRefList_Naturraum.ID_URef ")
    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblURF_Biberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tblURF_Biberrevierdetail.ID_URef ")

    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblUserRefList tblUserRefList_Offiziell ON tblGeometrie.ID_Owner=tblUserRefList_Offiziell.ID_URef ")

    SQL.Append(LeftEnd & "LEFT OUTER JOIN tblQualitaet ON tblGeometrie.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")

    ' The filter-table join carries no ")" prefix, which fits because it is only added for
    ' non-Access databases.
    Select Case _App.Database.DBMS
      Case eDBMS.eSQLServer, eDBMS.eOracle, eDBMS.eSQLite, eDBMS.Firebird2_1_ODBC, eDBMS.ePostGreSQL
        If Not _App.Database.FilterTableOrte.Trim = "" Then SQL.Append("LEFT OUTER JOIN " & _App.Database.FilterTableOrte & " ON tblGeometrie.GUID_Ort=" & _App.Database.FilterTableOrte & ".GUID_Ort ")
    End Select

    ' Access gets LEFT JOIN in place of LEFT OUTER JOIN, applied to the whole text once it is
    ' built.
    If Not _App.Database.OLEDBConnection Is Nothing Then
      Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
        Case eDBMS.eAccess
          SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
      End Select
    End If

    Return SQL.ToString

  End Function

  ''' <summary>
  ''' Builds the select list with alias delimiters chosen per DBMS: square brackets for Access and
  ''' SQL Server, double quotes for Oracle, single quotes otherwise. For example, the Betreuer field
  ''' becomes ", tblBetreuer.Beobachter AS [Betreuer]" on SQL Server.
  ''' </summary>
  Private Function GetFieldsSQL() As String

    Dim SQL As New StringBuilder
    Dim SQLFieldName As String
    Dim SQLFELDBegrenzer As String = "'"
    Dim SQLWERTBegrenzer As String = "'"

    Select Case _App.Database.DBMS
      Case eDBMS.eAccess, eDBMS.eSQLServer
        SQLFELDBegrenzer = "["
        SQLWERTBegrenzer = "]"
      Case eDBMS.eOracle
        SQLFELDBegrenzer = """"
        SQLWERTBegrenzer = """"
    End Select

    ' The coordinates are always selected because FillDataset copies them into X and Y.
    SQL.Append("tblGeometrie.xWGS84 AS " & SQLFELDBegrenzer & "xWGS84" & SQLWERTBegrenzer)
    SQL.Append(", tblGeometrie.yWGS84 AS " & SQLFELDBegrenzer & "yWGS84" & SQLWERTBegrenzer)
    ' MTBQ is no list field of its own; it fills the Quadrant column after loading.
    SQL.Append(", tblGeometrie.MTBQ AS " & SQLFELDBegrenzer & "MTBQ" & SQLWERTBegrenzer)

    ' Each included field appears once under its own name as alias, in the order of _AllFields.
    For i As Integer = 0 To _AllFields.Count - 1

      SQLFieldName = GetSQLFieldName(_AllFields(i))
      If IsFieldInclude(_AllFields(i)) Then SQL.Append(", " & SQLFieldName & " AS " & SQLFELDBegrenzer & _AllFields(i) & SQLWERTBegrenzer)

    Next

    Return SQL.ToString

  End Function

  ''' <summary>
  ''' Field maps are built at once, so the field and caption queries work before any data is loaded.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    _App = Application
    _Dataset = Nothing
    SetStdFields()
  End Sub

  ''' <summary>
  ''' Forces RecordsAll and RecordsDataset to recount on the next read.
  ''' </summary>
  Public Sub ClearCount()
    _RecordsAll = Nothing
    _RecordsDataset = Nothing
  End Sub

  ''' <summary>
  ''' Builds the list query, loads it, then fixes up the rows. Without an application or connection
  ''' it returns silently and leaves _Dataset as Nothing.
  ''' </summary>
  Private Sub FillDataset()

    Dim SQL As New StringBuilder         'Vollständiger SQL
    Dim WhereClause As New StringBuilder 'WhereClause

    Dim LinkFieldArray As New List(Of String)

    ClearCount()
    If _App Is Nothing Then Exit Sub
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    _LastServerResponseTime = 0

    'Das Holen vom Datum per SQL-Abfrage funktioniert nicht, da das Datum in Access als US-Datum aufbereitet und später nicht mehr konvertiert werden kann!
    'Also Datum immer als Boolean-Wert (wie nachfolgend die Anpassung);
    LinkFieldArray.Add("Sichtbar")
    ' Columns that the Oracle branches below turn from stored numbers into Boolean columns.
    LinkFieldArray.Add("Flag_Intern")
    LinkFieldArray.Add("Gruppe")
    LinkFieldArray.Add("Synchronisierung")
    LinkFieldArray.Add("Flag_FFHZeitraum_3")
    LinkFieldArray.Add("Flag_FFHZeitraum_4")
    LinkFieldArray.Add("Flag_FFHZeitraum_5")
    LinkFieldArray.Add("Flag_FFHZeitraum_6")
    LinkFieldArray.Add("Flag_FFHZeitraum_7")
    LinkFieldArray.Add("Flag_Filter")

    SQL.Append("SELECT ")

    ' TOP is emitted for Access and SQL Server, Oracle gets ROWNUM inside the WHERE, SQLite gets
    ' LIMIT at the end, and other databases get no cap.
    If _MaxListCount > 0 Then
      Select Case _App.Database.DBMS
        Case eDBMS.eAccess, eDBMS.eSQLServer
          SQL.Append("TOP " & _MaxListCount & " ")
        Case eDBMS.eSQLServer
          SQL.Append("TOP (" & _MaxListCount & ") ")
      End Select
    End If

    SQL.Append(GetFieldsSQL())
    SQL.Append(GetJoinSQL())

    NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, _App.Database.OLEDBConnection)

    WhereClause.Append(WhereClauseInt)

    ' With MaxListCount 1000 on Oracle this appends " AND ROWNUM < 1001", which keeps at most 1000
    ' rows.
    If _MaxListCount > 0 Then
      Select Case _App.Database.DBMS
        Case eDBMS.eOracle
          'MAxListCount erst nach WHERE Definition in WhereClause packen;
          WhereClause.Append(" AND ROWNUM < " & _MaxListCount + 1)
      End Select
    End If
    SQL.Append(" WHERE " & WhereClause.ToString)

    ' ORDER BY must come after WHERE and before the SQLite LIMIT appended next.
    If Not _OrderClause.Trim = "" Then SQL.Append(" ORDER BY " & _OrderClause)

    Select Case _App.Database.DBMS
      Case eDBMS.eSQLite
        If _MaxListCount > 0 Then SQL.Append(" LIMIT " & _MaxListCount)
    End Select

    ' Stored before execution, so LastQueryString shows the query even when loading fails.
    _LastQueryString = SQL.ToString

    _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _LastQueryString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
    _LastServerResponseTime = _App.NetObjects.Access.LastServerResponseTime

    ' If loading fails the method stops with the counts cleared and _Dataset still Nothing.
    If _Dataset Is Nothing Then Exit Sub

    _RecordsDataset = _Dataset.Tables(0).Rows.Count

    ' For Oracle each listed column is renamed to "<name>_DB", and a Boolean column takes the
    ' original name. The row loop then fills it, and the temporary columns are removed afterwards.
    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.DBMS(_App.Database.OLEDBConnection)
      Case eDBMS.eOracle

        If Not _Dataset Is Nothing Then
          For i As Integer = 0 To LinkFieldArray.Count - 1
            If _Dataset.Tables(0).Columns.Contains(LinkFieldArray.Item(i)) Then
              _Dataset.Tables(0).Columns(LinkFieldArray.Item(i)).ColumnName = LinkFieldArray.Item(i) & "_DB"
              _Dataset.Tables(0).Columns.Add(LinkFieldArray.Item(i), Type.GetType("System.Boolean"))
            End If
          Next
        End If

    End Select


    'Sonderfilter über Access oder anderer Format;
    For Each R As DataRow In _Dataset.Tables(0).Rows
      ' Removes at most one row carrying this fixed GUID. Exit For is needed because removing a
      ' row from the collection being enumerated would break the loop.
      If GUID_Equal(NZ(R.Item("GUID_Ort"), "").ToString, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
        _Dataset.Tables(0).Rows.Remove(R)
        Exit For
      End If
    Next

    'Überschreibung der ursprünglichen Spalten (Short Format) mit Inhalten in den Long-Formaten (z.B. "MTBQ(BB)"="NO" statt "2");
    For Each R As DataRow In _Dataset.Tables(0).Rows

      'X/Y;
      R.Item("X") = R.Item("xWGS84")
      R.Item("Y") = R.Item("yWGS84")

      ' Maps MTBQ 1 to 4 to NW, NO, SW, SO; other values leave Quadrant at the selected empty
      ' literal. UpdateWhereClauseSyntax applies the reverse mapping to filters.
      If R.Table.Columns.Contains("Quadrant") AndAlso R.Table.Columns.Contains("MTBQ") Then

        Select Case NZ(R.Item("MTBQ"), 0)
          Case 1
            R.Item("Quadrant") = "NW"
          Case 2
            R.Item("Quadrant") = "NO"
          Case 3
            R.Item("Quadrant") = "SW"
          Case 4
            R.Item("Quadrant") = "SO"
        End Select

      End If

      'Geometrietyp;
      Select Case NZ(R.Item("ID_Geometrietyp"), 0)
        Case 1
          R.Item("Geometrietyp") = "Punkt"
        Case 3
          R.Item("Geometrietyp") = "Linie"
        Case 5
          R.Item("Geometrietyp") = "Fläche"
        Case Else
          If IsNumber(R.Item("X")) AndAlso IsNumber(R.Item("Y")) Then
            R.Item("Geometrietyp") = "Punkt"
            R.Item("ID_Geometrietyp") = 1
          Else

            R.Item("Geometrietyp") = "unbekannt"
            R.Item("ID_Geometrietyp") = 0

          End If
      End Select


      'Kenner für Umwandlung
      Select Case NORNERIO.Standard.Components.clsGlobalFunctions.DBMS(_App.Database.OLEDBConnection)
        ' A non-zero stored value becomes True; 0 or null becomes False.
        Case eDBMS.eOracle

          If Not _Dataset Is Nothing Then
            For i As Integer = 0 To LinkFieldArray.Count - 1
              If _Dataset.Tables(0).Columns.Contains(LinkFieldArray.Item(i) & "_DB") Then
                R.Item(LinkFieldArray.Item(i)) = (IIf(NZ(R.Item(LinkFieldArray.Item(i) & "_DB"), 0) <> 0, True, False))
              End If
            Next
          End If

      End Select

    Next

    'die temporären Kennerfelder entfernen;
    Select Case NORNERIO.Standard.Components.clsGlobalFunctions.DBMS(_App.Database.OLEDBConnection)
      Case eDBMS.eOracle

        If Not _Dataset Is Nothing Then
          For i As Integer = 0 To LinkFieldArray.Count - 1
            If _Dataset.Tables(0).Columns.Contains(LinkFieldArray.Item(i) & "_DB") Then
              _Dataset.Tables(0).Columns.Remove(LinkFieldArray.Item(i) & "_DB")
            End If
          Next
        End If

    End Select


  End Sub

  ''' <summary>
  ''' Pads the text with a space at each end so that whole-word patterns also match at its edges.
  ''' All replacements ignore case, so the lower-casing of the patterns has no effect on matching.
  ''' </summary>
  Private Function UpdateWhereClauseTempTables(WhereClause As String) As String
    WhereClause = " " & WhereClause & " "

    Select Case _App.Database.DBMS
      Case eDBMS.eAccess
      ' On SQL Server the placeholder Flag_Filter_Ort becomes the bracketed filter table's
      ' Flag_Filter. For example, " Flag_Filter_Ort=1 " becomes "
      ' [<FilterTableOrte>].Flag_Filter=1 ".
      Case eDBMS.eSQLServer
        'für Sammel-Tabelle mit Flag_Filter-Feldbezeichnung "tblFilter" wird der Name der Geometrie-Tabelle dem Alias (tblFilter) vorangestellt;
        '[optimiert um die Suche ohne die Klammern, da in Listenabfragen auch in Klammern auftauchen können;
        WhereClause = Replace(WhereClause, " Flag_Filter_Ort ".ToLower, " [" & _App.Database.FilterTableOrte & "].Flag_Filter ", 1, -1, CompareMethod.Text)
        WhereClause = Replace(WhereClause, " Flag_Filter_Ort=".ToLower, " [" & _App.Database.FilterTableOrte & "].Flag_Filter=", 1, -1, CompareMethod.Text)
      Case eDBMS.eOracle, eDBMS.eSQLite
        WhereClause = Replace(WhereClause, " Flag_Filter_Ort ".ToLower, " " & _App.Database.FilterTableOrte & ".Flag_Filter ", 1, -1, CompareMethod.Text)
        WhereClause = Replace(WhereClause, " Flag_Filter_Ort=".ToLower, " " & _App.Database.FilterTableOrte & ".Flag_Filter=", 1, -1, CompareMethod.Text)
    End Select
    ' The subquery pattern must be replaced before the " tblFilterOrte)" pattern, which would
    ' otherwise consume its ending and leave it unmatched.
    WhereClause = Replace(WhereClause, "(SELECT GUID_Ort FROM tblFilterOrte)".ToLower, "(SELECT " & _App.Database.FilterTableOrte & ".GUID_Ort FROM tblFilterOrte)", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " tblFilterOrte ".ToLower, " " & _App.Database.FilterTableOrte & " ", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " tblFilterOrte)".ToLower, " " & _App.Database.FilterTableOrte & ")", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, "tblFilterOrte.", _App.Database.FilterTableOrte & ".", 1, -1, CompareMethod.Text)
    ' The general filter table is renamed last; "tblFilterOrte." does not contain "tblFilter.", so
    ' the earlier replacements are unaffected.
    WhereClause = Replace(WhereClause, "tblFilter.", _App.Database.FilterTable & ".", 1, -1, CompareMethod.Text)

    Return WhereClause.Trim

  End Function

  ''' <summary>
  ''' Turns user filter syntax into SQL: "*" wildcards become "%", and Quadrant comparisons become
  ''' MTBQ numbers. Placeholder table names are renamed, and double quotes become single quotes.
  ''' </summary>
  Public Function UpdateWhereClauseSyntax(WhereClause As String) As String

    If WhereClause Is Nothing Then WhereClause = ""
    ' The tested string is already trimmed, so these checks always pad one space at each end,
    ' which the space-delimited patterns below rely on.
    If WhereClause.Trim.ToLower.StartsWith(" ") = False Then WhereClause = " " & WhereClause
    If WhereClause.Trim.ToLower.EndsWith(" ") = False Then WhereClause = WhereClause & " "

    WhereClause = WhereClause.Replace("*", "%")

    WhereClause = Replace(WhereClause, " tblFilterOrte ".ToLower, " " & _App.Database.FilterTableOrte & " ", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " tblFilterOrte)".ToLower, " " & _App.Database.FilterTableOrte & ")", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, "tblFilterOrte.", _App.Database.FilterTableOrte & ".", 1, -1, CompareMethod.Text)

    ' Only the exact form without spaces around "=" matches. For example, "Quadrant='NO'" becomes
    ' " tblGeometrie.MTBQ=2 " and is returned trimmed.
    WhereClause = Replace(WhereClause, " Quadrant='NW' ".ToLower, " tblGeometrie.MTBQ=1 ", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " Quadrant='NO' ".ToLower, " tblGeometrie.MTBQ=2 ", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " Quadrant='SW' ".ToLower, " tblGeometrie.MTBQ=3 ", 1, -1, CompareMethod.Text)
    WhereClause = Replace(WhereClause, " Quadrant='SO' ".ToLower, " tblGeometrie.MTBQ=4 ", 1, -1, CompareMethod.Text)

    WhereClause = UpdateWhereClauseTempTables(WhereClause)

    WhereClause = Replace(WhereClause, """", "'", 1, -1, CompareMethod.Text)

    If WhereClause Is Nothing Then WhereClause = ""
    Return WhereClause.Trim

  End Function

  ''' <summary>
  ''' Returns "" at once for a blank clause. Otherwise it renames placeholder tables but does no
  ''' syntax conversion, builds a GUID_Ort query with the list joins and hands it to CheckSQL, which
  ''' also sets RecordCount.
  ''' </summary>
  Public Function CheckWhereClause(WhereClause As String, Optional ByRef RecordCount As Integer = 0) As String
    'RecordCount = Anzahl der Treffer durch Where-Clause;

    Dim SQL As New StringBuilder

    If WhereClause.Trim = "" Then Return ""

    WhereClause = UpdateWhereClauseTempTables(WhereClause)

    ' The schema text is placed directly in front of tblGeometrie, with no separator added.
    If Not _App.Database.Schema.Trim = "" Then
      SQL.Append("SELECT " & _App.Database.Schema & "tblGeometrie.GUID_Ort ")
    Else
      SQL.Append("SELECT tblGeometrie.GUID_Ort ")
    End If
    SQL.Append(GetJoinSQL())
    SQL.Append(" WHERE " & WhereClause)

    Return _App.NetObjects.Access.CheckSQL(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.OLEDBTransaction, _App.Database.CommandTimeOut, RecordCount)

  End Function

End Class
