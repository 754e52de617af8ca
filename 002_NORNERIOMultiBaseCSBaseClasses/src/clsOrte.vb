' Builds and caches a DataSet of location rows from tblGeometrie in one of three query shapes, and
' keeps the matching lists of selectable, standard and extra fields plus display captions. Setters
' for the where clause, dataset type, row limit and include flags either drop the cached DataSet
' or mark it invalid. The Dataset property then refills it lazily through FillDataset, which
' builds a SELECT list, appends the FROM, JOIN and WHERE text from GetSQLPart, and adds
' DBMS-specific filters and row limits. CheckWhereClause reuses GetSQLPart to test a where clause
' with a one-row query. The helpers returned by Ortstypen and Details share this instance's where
' clause.
Imports System.Web.HttpUtility
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Tables

''' <summary>
''' Helper class containing functions for handling of geometries
''' </summary>
''' <remarks></remarks>
Public Class clsOrte
    ''' <summary>
    ''' Created on first access to Details with the where clause current at that moment.
    ''' ClearAllData sets it back to Nothing, so the next access rebuilds it with a changed clause.
    ''' </summary>
    Private _Details As clsOrteDetails = Nothing
    ''' <summary>
    ''' Created on first access to Ortstypen. Unlike _Details it is kept, and its where clause is
    ''' brought in line on every access.
    ''' </summary>
    Private _Ortstypen As clsOrteOrtstypen = Nothing
    ''' <summary>
    ''' Cached query result. Nothing means the next read of Dataset runs FillDataset; Reset and
    ''' several setters clear it for that reason.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    ''' <summary>
    ''' Selects which of the three SELECT statements FillDataset builds and which field lists
    ''' SetStdFields and SetAllFields produce. The constructor calls neither method, so the field
    ''' lists stay empty until DatasetTyp, WhereClause or an include flag is changed.
    ''' </summary>
    Private _DataSetType As eDatasetTyp = eDatasetTyp.tblOrte
    ''' <summary>
    ''' Always stored trimmed by the WhereClause setter. An empty string means GetSQLPart adds no
    ''' extra condition.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Cleared to an empty string at the start of every FillDataset run.
    ''' </summary>
    Private _LastFillDatasetError As String = ""
    ''' <summary>
    ''' Filled only through the IsFieldInDataset setter, which skips names already in _StdFields,
    ''' and emptied by SetStdFields. It therefore stays apart from the standard fields that
    ''' DatasetFields merges with it.
    ''' </summary>
    Private _AdditionalFields As New clsCollection          'Collection containing fields selected for a dataset
    Private _AllFields As New clsCollection                 'containing all possible fields for used dataset type
    Private _StdFields As New clsCollection                 'containing default fields for used dataset type
    ''' <summary>
    ''' Rebuilt together with _AllFields. It is cleared first so that repeated Add calls never meet
    ''' an existing key.
    ''' </summary>
    Private _ColumnCaption As New Dictionary(Of String, String) 'Dictionary containing additional column names used as caption
    ''' <summary>
    ''' Set False after a field or where clause change. Dataset refills when this is False or
    ''' _Dataset is Nothing, and only FillDataset sets it True.
    ''' </summary>
    Private _IsDataValid As Boolean = False

    ''' <summary>
    ''' Zero or less means no row limit. A positive value is rendered as TOP n, TOP (n), ROWNUM or
    ''' LIMIT depending on the DBMS.
    ''' </summary>
    Private _MaxItems As Integer = 0
    ''' <summary>
    ''' When True, FillDataset keeps only rows whose GUID is flagged in the filter table, except on
    ''' Access and SQL Server Compact, where no condition is added.
    ''' </summary>
    Private _OnlyFilteredItems As Boolean = False
    Private _IncludeGliederung As Boolean = False
    Private _IncludeDisabled As Boolean = False
    Private _IncludeRegionen As Boolean = False
    Private _IncludeOrtstypen As Boolean = False

    ''' <summary>
    ''' Raised when the field selection or the where clause changes. Reset and the limit and include
    ''' setters do not raise it.
    ''' </summary>
    Public Event DatasetChanged()
    Public Event QueryError(ByVal ErrorMessage As String)

    ''' <summary>
    ''' Dictionary containing additional column names used as caption
    ''' </summary>
    Public ReadOnly Property ColumnCaptions() As Dictionary(Of String, String)
        Get
            ' Returns the live dictionary, so callers see it refilled whenever SetAllFields runs.
            Return _ColumnCaption
        End Get
    End Property

    ''' <summary>
    ''' when true, regions will be included in the query
    ''' </summary>
    Public Property IncludeRegionen() As Boolean
        Get
            Return _IncludeRegionen
        End Get
        Set(ByVal value As Boolean)
            If _IncludeRegionen <> value Then
                _IncludeRegionen = value
                ' SetAllFields runs first because the region fields appear in AllFields only while
                ' this flag is set. The cached rows are then dropped because the SELECT list
                ' changes too; no DatasetChanged event is raised.
                SetAllFields()
                Reset()
            End If
        End Set
    End Property

    ''' <summary>
    ''' when true, type of location will be included in query
    ''' </summary>
    Public Property IncludeOrtstypen() As Boolean
        Get
            Return _IncludeOrtstypen
        End Get
        Set(ByVal value As Boolean)
            If _IncludeOrtstypen <> value Then
                _IncludeOrtstypen = value
                ' Same order as for IncludeRegionen: the Ortstypen field is added to or left out
                ' of AllFields, then the cached rows are dropped.
                SetAllFields()
                Reset()
            End If
        End Set
    End Property

    ''' <summary>
    ''' When true geometries marked as disabled are also included in query
    ''' </summary>
    Public Property IncludeDisabled() As Boolean
        Get
            Return _IncludeDisabled
        End Get
        Set(ByVal value As Boolean)
            If _IncludeDisabled <> value Then
                _IncludeDisabled = value
                ' Only the ID_Verwendung condition in FillDataset depends on this flag, so the
                ' field lists stay as they are and dropping the cache is enough.
                Reset()
            End If
        End Set
    End Property

    ''' <summary>
    ''' when true sub locations used for classification are also included in query
    ''' </summary>
    Public Property IncludeGliederung() As Boolean
        Get
            Return _IncludeGliederung
        End Get
        Set(ByVal value As Boolean)
            If _IncludeGliederung <> value Then
                _IncludeGliederung = value
                ' Like IncludeDisabled, this only changes the ID_Verwendung condition in
                ' FillDataset, so the field lists are not rebuilt.
                Reset()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Creates the helper lazily. On each access it hands the helper this instance's where clause
    ''' when the two differ in more than letter case or surrounding spaces, so the helper follows
    ''' later WhereClause changes.
    ''' </summary>
    Public ReadOnly Property Ortstypen() As clsOrteOrtstypen
        Get
            If _Ortstypen Is Nothing Then
                _Ortstypen = New clsOrteOrtstypen(Application)
            End If
            If _Ortstypen.WhereClause.Trim.ToLower <> _WhereClause.Trim.ToLower Then
                _Ortstypen.WhereClause = _WhereClause
            End If
            Return _Ortstypen
        End Get
    End Property

    ''' <summary>
    ''' Created lazily with the where clause current at that moment. Later WhereClause changes reach
    ''' it only because ClearAllData discards the instance.
    ''' </summary>
    Public ReadOnly Property Details() As clsOrteDetails
        Get
            If _Details Is Nothing Then
                _Details = New clsOrteDetails(Application)
                _Details.WhereClause = _WhereClause
            End If
            Return _Details
        End Get
    End Property

    Public Property OnlyFilteredItems() As Boolean
        Get
            Return _OnlyFilteredItems
        End Get
        Set(ByVal value As Boolean)
            If Not (value = _OnlyFilteredItems) Then
                _OnlyFilteredItems = value
                ' The filter flag only changes a WHERE condition, so dropping the cached rows is
                ' enough and the field lists are untouched.
                _Dataset = Nothing
            End If
        End Set
    End Property

    Public Property MaxItems() As Integer
        Get
            Return _MaxItems
        End Get
        Set(ByVal value As Integer)
            If Not (value = _MaxItems) Then
                _MaxItems = value
                ' The limit only alters TOP, ROWNUM or LIMIT in the statement, so the cached rows
                ' are dropped and refetched on the next read.
                _Dataset = Nothing
            End If
        End Set
    End Property

    Public Property Application() As clsApplication

    ''' <summary>
    ''' Default property: indexing an instance with a field name, e.g. obj("Nummer"), answers
    ''' whether that name is a standard field.
    ''' </summary>
    Default Public ReadOnly Property IsFieldInStdFields(ByVal Fieldname As String) As Boolean
        Get
            Return _StdFields.Contains(Fieldname)
        End Get
    End Property

    Public ReadOnly Property IsFieldInAdditionalFields(ByVal Fieldname As String) As Boolean
        Get
            Return _AdditionalFields.Contains(Fieldname)
        End Get
    End Property

    ''' <summary>
    ''' Collection of all fields that can be selected for the dataset type
    ''' </summary>
    Public ReadOnly Property AllFields() As Collection
        Get
            Return _AllFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Collection of fields that will be included in the dataset
    ''' </summary>
    Public ReadOnly Property StdFields() As Collection
        Get
            Return _StdFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Collection of fields selected (additionally to the standard fields) which will be included in the dataset
    ''' </summary>
    Public ReadOnly Property AdditionalFields() As Collection
        Get
            Return _AdditionalFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Collection of all fields in dataset
    ''' </summary>
    Public ReadOnly Property DatasetFields() As Collection
        Get
            Dim c As New Collection
            ' Merges standard and additional fields into one alphabetical collection by using a
            ' SortedList keyed by field name. SortedList.Add rejects duplicate keys, so this
            ' relies on the two lists never sharing a name. For example, standard Nummer and
            ' Biotop plus additional Betreuer yield Betreuer, Biotop, Nummer.
            Dim SortedFields As New SortedList
            For Each Field As String In _StdFields.Collection
                SortedFields.Add(Field, Field)
            Next
            For Each Field As String In _AdditionalFields.Collection
                SortedFields.Add(Field, Field)
            Next
            For Each Entry As DictionaryEntry In SortedFields
                c.Add(Entry.Value)
            Next
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Reading returns True for a standard or an additional field. Setting True adds the name to
    ''' the additional fields only if it is in neither list; setting False removes it only from the
    ''' additional fields, so a standard field cannot be switched off. Only a real change marks the
    ''' data invalid and raises DatasetChanged.
    ''' </summary>
    Public Property IsFieldInDataset(ByVal FieldName As String) As Boolean
        Get
            If Me.IsFieldInStdFields(FieldName) Then
                Return True
            ElseIf Me.IsFieldInAdditionalFields(FieldName) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If value Then
                If Not Me.IsFieldInStdFields(FieldName) And Not Me.IsFieldInAdditionalFields(FieldName) Then
                    _AdditionalFields.AddItemToCollection(FieldName)
                    _IsDataValid = False
                    ' Listeners learn that the field selection changed. The rows themselves are
                    ' refilled on the next Dataset read because _IsDataValid is now False.
                    RaiseEvent DatasetChanged()
                End If
            Else
                If Not Me.IsFieldInStdFields(FieldName) And Me.IsFieldInAdditionalFields(FieldName) Then
                    _AdditionalFields.RemoveItemFromCollection(FieldName)
                    _IsDataValid = False
                    RaiseEvent DatasetChanged()
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LastFillDatasetError() As String
        Get
            Return _LastFillDatasetError
        End Get
    End Property

    ''' <summary>
    ''' Type of dataset
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum eDatasetTyp
        tblOrte = 1
        tblOrte_Ortssuche = 2
        tblOrte_Geometries = 3
    End Enum

    Public Property DatasetTyp() As eDatasetTyp
        Get
            Return _DataSetType
        End Get
        Set(ByVal value As eDatasetTyp)
            ' Runs even when the value is unchanged. It drops the cached rows, and SetStdFields
            ' also empties the additional field selection before SetAllFields rebuilds the
            ' selectable fields and captions. No DatasetChanged event is raised.
            _DataSetType = value
            _Dataset = Nothing
            SetStdFields()
            SetAllFields()
        End Set
    End Property

    Public Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(ByVal value As String)
            ' The value must not be Nothing, because Trim is called on it. The trimmed value is
            ' compared with the stored, already trimmed clause, so adding only surrounding spaces
            ' changes nothing. A real change resets the field lists, drops Details and raises
            ' DatasetChanged through ClearAllData.
            If Not (value.Trim = _WhereClause) Then
                _WhereClause = value.Trim
                ClearAllData()
            End If
        End Set
    End Property

    Public ReadOnly Property Dataset() As DataSet
        Get
            ' Lazy fill. When FillDataset returns early for lack of a connection, _Dataset keeps
            ' its previous value (Nothing after Reset) and _IsDataValid stays False, so every
            ' later read tries again.
            If Me._IsDataValid = False Or Me._Dataset Is Nothing Then FillDataset()
            Return _Dataset
        End Get
    End Property

    ''' <summary>
    ''' Tests a where clause without touching the cached data: it wraps the clause in the same FROM
    ''' and WHERE text FillDataset uses and asks for at most one GUID_Ort row. The text from
    ''' CheckSQL is returned as is. If building or running the probe throws, the exception message
    ''' is returned instead, so the caller always receives a string.
    ''' </summary>
    Public Function CheckWhereClause(ByVal sWhereClause As String) As String
        Dim sSQL As New Text.StringBuilder
        Try
            ' Row-limiting syntax differs per DBMS. Oracle filters on ROWNUM < 2, PostgreSQL
            ' appends LIMIT 1, SQL Server Compact needs TOP (1) with parentheses, and every other
            ' DBMS gets TOP 1. The DBMS here comes from Application.Database rather than from the
            ' connection, as in GetSQLPart.
            Select Case Me.Application.Database.DBMS
                Case eDBMS.eOracle
                    sSQL.Append("SELECT GUID_Ort AS GUID_Ort ")
                    sSQL.Append(GetSQLPart(sWhereClause))
                    ' GetSQLPart always ends with a WHERE clause, so the ROWNUM condition can be
                    ' joined with AND.
                    sSQL.Append(" AND ROWNUM < 2")
                Case eDBMS.ePostGreSQL
                    sSQL.Append("SELECT GUID_Ort AS GUID_Ort ")
                    sSQL.Append(GetSQLPart(sWhereClause))
                    sSQL.Append(" LIMIT 1")
                Case eDBMS.eSQLServerCompact
                    sSQL.Append("SELECT TOP (1) GUID_Ort ")
                    sSQL.Append(GetSQLPart(sWhereClause))
                Case Else
                    sSQL.Append("SELECT TOP 1 GUID_Ort ")
                    sSQL.Append(GetSQLPart(sWhereClause))
            End Select
            Return Me.Application.NetObjects.Access.CheckSQL(Me.Application.Database.OLEDBConnection, sSQL.ToString, Me.Application.Database.OLEDBTransaction, 10, 0)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Only stores the application. Field lists and child helpers are built later, on first use or
    ''' on the first setting change.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me.Application = Application
        Me._Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Full reset after a where clause change. Standard and additional fields are rebuilt for the
    ''' current type, which discards the extra fields chosen so far. Details is discarded so it is
    ''' recreated with the new clause, and the data is marked invalid. _Dataset itself is kept, but
    ''' Dataset refills it because _IsDataValid is False.
    ''' </summary>
    Private Sub ClearAllData()
        SetStdFields()
        SetAllFields()
        _Details = Nothing
        _IsDataValid = False
        RaiseEvent DatasetChanged()
    End Sub

    Private Sub SetStdFields()
        _StdFields.Clear()
        _AdditionalFields.Clear()
        ' Only the Ortssuche type has standard fields. For tblOrte and Geometries the standard
        ' list stays empty, so every field there enters the dataset list as an additional field.
        Select Case _DataSetType
            Case eDatasetTyp.tblOrte_Ortssuche
                ' The second argument is the separator that splits this text into seven field
                ' names.
                _StdFields.AddItemsToCollection("Ortsbezeichnung,Bemerkung,Nummer,MTB,Biotop,Region,Gruppe", ",")

        End Select
    End Sub

    Private Sub SetAllFields()
        _AllFields.Clear()
        _ColumnCaption.Clear()

        ' The three branches differ. tblOrte offers raw ID and GUID columns plus lookup texts;
        ' Ortssuche offers mostly lookup texts plus the WGS84 coordinates; Geometries offers only
        ' name, coordinates, type and WKB. Captions are defined only for the first two.
        Select Case _DataSetType
            Case eDatasetTyp.tblOrte
                _AllFields.AddItemsToCollection("GUID_Ort,ID_Ort,Ortsbezeichnung,Nummer,KastenNummer,X,Y,Geometrietyp,MTB,Quadrant,Raster", ",")
                _AllFields.AddItemsToCollection("ID_Toleranz,Hoehe,Biotop,Region,Gewaesser,GUID_Betreuer,GUID_Bearbeiter,ID_Art,GUID_Paechter,GUID_Eigentuemer,GUID_User,GUID_Parent,Gruppe,Flag_Service,ID_Kastentyp,ID_Landschaftstyp,ID_Art_Habitat", ",")
                _AllFields.AddItemsToCollection("ID_Gewaessertyp,Flag_Schutzwuerdigkeit,Bemerkung,Flag_Visible,Area,Length,Perimeter,Width,Height,Toleranz,Betreuer,Paechter,Eigentuemer,Kastentyp,Landschaftstyp,Art_Deutsch_Habitat,Art_Wissenschaftlich_Habitat,Autor_Habitat", ",")
                _AllFields.AddItemsToCollection("Gewaessertyp,ID_Ort_FFH_BfN,ID_Ort_FFH_Land,ID_LRT_FFH_BfN,ID_Art_FFH_BfN,Code-EU,Euring", ",")
                _AllFields.AddItemsToCollection("Synonyme,Qualitaet,Gültig_Ab,Gültig_Bis,Naturraum,Einzugsgebiet,Ortsstatus,Biberrevierdetail", ",")
                If _IncludeRegionen Then
                    ' Adds one field per member of eRegionTyp, named by its enum description.
                    ' FillDataset aliases the region columns with the same descriptions, so field
                    ' names and column names line up.
                    Dim aRegionTyp As Array = [Enum].GetValues(GetType(clsEnums.eRegionTyp))
                    For Each RegionTyp As clsEnums.eRegionTyp In aRegionTyp
                        _AllFields.AddItemToCollection(clsEnums.GetEnumDescription(RegionTyp))
                    Next
                End If
                ' Matches the 'Ortstypen' alias that FillDataset adds when the same flag is set.
                If _IncludeOrtstypen Then _AllFields.AddItemToCollection("Ortstypen")
                ' Maps a field name to the caption to show, e.g. Paechter is shown as Pächter.
                ' Entries whose key and value are equal keep the name itself as the caption.
                _ColumnCaption.Add("ID_Art_Habitat", "ID_Art (Habitat)")
                _ColumnCaption.Add("Art_Deutsch_Habitat", "Artbezeichnung (Habitat, deutsch)")
                _ColumnCaption.Add("Art_Wissenschaftlich_Habitat", "Artbezeichnung (Habitat, wissenschaflich)")
                _ColumnCaption.Add("Autor_Habitat", "Autor (Habitat)")
                _ColumnCaption.Add("ID_Art_FFH_BfN", "ID_Art_FFH_BfN")
                _ColumnCaption.Add("ID_LRT_FFH_BfN", "ID_LRT_FFH_BfN")
                _ColumnCaption.Add("ID_Ort_FFH_BfN", "ID_Ort_FFH_BfN")
                _ColumnCaption.Add("ID_Ort_FFH_Land", "ID_Ort_FFH_Land")
                _ColumnCaption.Add("MTB", "MTB")
                _ColumnCaption.Add("EURING-Region", "EURING-Region")
                _ColumnCaption.Add("EURING", "EURING")
                _ColumnCaption.Add("Code-EU", "Code-EU")
                _ColumnCaption.Add("Eigentuemer", "Eigentümer")
                _ColumnCaption.Add("Paechter", "Pächter")
                _ColumnCaption.Add("Qualitaet", "Qualität")

            Case eDatasetTyp.tblOrte_Ortssuche
                _AllFields.AddItemsToCollection("GUID_Ort,Ortsbezeichnung,Nummer,KastenNummer,Geometrietyp,MTB", ",")
                _AllFields.AddItemsToCollection("Biotop,Region,Gewaesser,Gruppe,Qualitaet", ",")
                _AllFields.AddItemsToCollection("Bemerkung,Betreuer,Bearbeiter,Paechter,Eigentuemer,Kastentyp,Landschaftstyp,Toleranz,Art_Deutsch_Habitat,Art_Wissenschaftlich_Habitat,Autor_Habitat", ",")
                _AllFields.AddItemsToCollection("Gewaessertyp,ID_Ort_FFH_BfN,ID_Ort_FFH_Land,ID_LRT_FFH_BfN,ID_Art_FFH_BfN,Code-EU,Euring", ",")
                _AllFields.AddItemsToCollection("Synonyme,xWGS84,yWGS84,Gültig_Ab,Gültig_Bis,Naturraum,Einzugsgebiet,Ortsstatus,Biberrevierdetail", ",")
                If _IncludeRegionen Then
                    Dim aRegionTyp As Array = [Enum].GetValues(GetType(clsEnums.eRegionTyp))
                    For Each RegionTyp As clsEnums.eRegionTyp In aRegionTyp
                        _AllFields.AddItemToCollection(clsEnums.GetEnumDescription(RegionTyp))
                    Next
                End If
                If _IncludeOrtstypen Then _AllFields.AddItemToCollection("Ortstypen")

                ' Same caption set as for tblOrte, so fields that both types share are captioned
                ' alike.
                _ColumnCaption.Add("ID_Art_Habitat", "ID_Art (Habitat)")
                _ColumnCaption.Add("Art_Deutsch_Habitat", "Artbezeichnung (Habitat, deutsch)")
                _ColumnCaption.Add("Art_Wissenschaftlich_Habitat", "Artbezeichnung (Habitat, wissenschaflich)")
                _ColumnCaption.Add("Autor_Habitat", "Autor (Habitat)")
                _ColumnCaption.Add("ID_Art_FFH_BfN", "ID_Art_FFH_BfN")
                _ColumnCaption.Add("ID_LRT_FFH_BfN", "ID_LRT_FFH_BfN")
                _ColumnCaption.Add("ID_Ort_FFH_BfN", "ID_Ort_FFH_BfN")
                _ColumnCaption.Add("ID_Ort_FFH_Land", "ID_Ort_FFH_Land")
                _ColumnCaption.Add("MTB", "MTB")
                _ColumnCaption.Add("EURING-Region", "EURING-Region")
                _ColumnCaption.Add("EURING", "EURING")
                _ColumnCaption.Add("Code-EU", "Code-EU")
                _ColumnCaption.Add("Eigentuemer", "Eigentümer")
                _ColumnCaption.Add("Paechter", "Pächter")
                _ColumnCaption.Add("Qualitaet", "Qualität")

            Case eDatasetTyp.tblOrte_Geometries
                ' Geometries adds no captions and ignores both include flags.
                _AllFields.AddItemsToCollection("GUID_Ort,Ortsbezeichnung,xWGS84,yWGS84,Geometrietyp,WKB", ",")

        End Select
    End Sub

    ''' <summary>
    ''' Drops only the cached rows. The field lists, Details and the validity flag are untouched and
    ''' no event is raised; the next read of Dataset runs FillDataset because _Dataset is Nothing.
    ''' </summary>
    Public Sub Reset()
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Returns the FROM part with the joins for the chosen dataset type, followed by a WHERE that
    ''' always excludes deleted and invisible rows and ends with the caller's clause. Both
    ''' FillDataset and CheckWhereClause append this text after their SELECT list. They can add
    ''' further AND conditions because a WHERE is always present.
    ''' </summary>
    Private Function GetSQLPart(ByVal sWhereClause As String) As String
        Dim sSQL As New Text.StringBuilder
        Dim JoinStart As String = ""
        Dim JoinEnd As String = ""
        Select Case Me._DataSetType
            Case eDatasetTyp.tblOrte
                If Application.Database.OLEDBConnection IsNot Nothing Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess
                            ' Access needs each further join nested in parentheses. Thirteen
                            ' opening brackets go before the first table, and each of the 13 joins
                            ' after the first is preceded by one closing bracket, so the counts
                            ' balance. For other DBMSs both strings stay empty.
                            JoinStart = "((((((((((((("
                            JoinEnd = ")"
                    End Select
                End If
                ' A non-empty schema is trimmed and placed directly in front of the table name, so
                ' it has to carry its own separator; a schema of "dbo." gives dbo.tblGeometrie.
                If Application.Database.Schema.Trim <> "" Then
                    sSQL.Append(" FROM " & JoinStart & Application.Database.Schema.Trim & "tblGeometrie ")
                Else
                    sSQL.Append(" FROM " & JoinStart & "tblGeometrie ")
                End If

                ' The first join takes no closing bracket, because its opening bracket pairs with
                ' the table name. Every lookup is a left join, so rows without a reference are
                ' kept. tblBeobachter and tblUserRefList are joined several times under different
                ' aliases, one per role.
                sSQL.Append("LEFT OUTER JOIN tblToleranz On tblGeometrie.ID_Toleranz= tblToleranz.ID_Toleranz ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblBetreuer ON tblGeometrie.GUID_Betreuer=tblBetreuer.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblArten ON tblGeometrie.ID_Art_Habitat=tblArten.ID_Art ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblKastentyp ON tblGeometrie.ID_Kastentyp=tblKastentyp.ID_Kastentyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblLandschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblLandschaftstyp.ID_Landschaftstyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblQualitaet ON tblGeometrie.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblNaturraum ON tblGeometrie.ID_Naturraum=tblNaturraum.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblEinzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblEinzugsgebiet.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblOrtsstatus ON tblGeometrie.ID_Status=tblOrtsstatus.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblBiberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tblBiberrevierdetail.ID_URef ")
                ' Deleted and invisible geometries are excluded for every dataset type, whatever
                ' the include flags say.
                sSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.Flag_Visible=1 ")
                ' The caller's clause is wrapped in parentheses so an OR inside it cannot escape
                ' the fixed conditions. For example, MTB='1234' OR Nummer=5 becomes AND
                ' (MTB='1234' OR Nummer=5).
                If sWhereClause <> "" Then sSQL.Append("AND (" & sWhereClause & ")")

            ' Same FROM and join text as the tblOrte branch; only the SELECT lists built in
            ' FillDataset differ.
            Case eDatasetTyp.tblOrte_Ortssuche
                If Application.Database.OLEDBConnection IsNot Nothing Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess
                            JoinStart = "((((((((((((("
                            JoinEnd = ")"
                    End Select
                End If
                If Application.Database.Schema.Trim <> "" Then
                    sSQL.Append(" FROM " & JoinStart & Application.Database.Schema.Trim & "tblGeometrie ")
                Else
                    sSQL.Append(" FROM " & JoinStart & "tblGeometrie ")
                End If

                sSQL.Append("LEFT OUTER JOIN tblToleranz ON tblGeometrie.ID_Toleranz=tblToleranz.ID_Toleranz ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblBetreuer ON tblGeometrie.GUID_Betreuer=tblBetreuer.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblArten ON tblGeometrie.ID_Art_Habitat=tblArten.ID_Art ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblKastentyp ON tblGeometrie.ID_Kastentyp=tblKastentyp.ID_Kastentyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblLandschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblLandschaftstyp.ID_Landschaftstyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblQualitaet ON tblGeometrie.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblNaturraum ON tblGeometrie.ID_Naturraum=tblNaturraum.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblEinzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblEinzugsgebiet.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblOrtsstatus ON tblGeometrie.ID_Status=tblOrtsstatus.ID_URef ")
                sSQL.Append(JoinEnd & "LEFT OUTER JOIN tblUserRefList tblBiberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tblBiberrevierdetail.ID_URef ")
                sSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.Flag_Visible=1 ")
                If sWhereClause <> "" Then sSQL.Append("AND (" & sWhereClause & ")")


            Case eDatasetTyp.tblOrte_Geometries
                If Application.Database.OLEDBConnection IsNot Nothing Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess
                            ' No joins follow in this branch, so Access needs no bracket nesting
                            ' here.
                            JoinStart = ""
                    End Select
                End If
                If Application.Database.Schema.Trim <> "" Then
                    sSQL.Append(" FROM " & JoinStart & Application.Database.Schema.Trim & "tblGeometrie ")
                Else
                    sSQL.Append(" FROM " & JoinStart & "tblGeometrie ")
                End If
                sSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND tblGeometrie.Flag_Visible=1 ")
                If sWhereClause <> "" Then sSQL.Append("AND (" & sWhereClause & ")")
        End Select
        If Application.Database.OLEDBConnection IsNot Nothing Then
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    ' Access expects LEFT JOIN instead of LEFT OUTER JOIN, so every occurrence is
                    ' replaced once the text is complete.
                    sSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If
        Return sSQL.ToString
    End Function

    ''' <summary>
    ''' Builds the full SELECT for the current type and runs it, replacing the cached DataSet. It
    ''' then adjusts flag columns on Oracle and PostgreSQL, removes one fixed row for the Ortssuche
    ''' type and marks the data valid. Without a connection it returns before any of this, leaving
    ''' the data invalid.
    ''' </summary>
    Private Sub FillDataset()
        Dim sSQL As New System.Text.StringBuilder
        ' Column names handed to UpdateDataBaseFlagFields. Gruppe is the alias given to Flag_Group
        ' in the Ortssuche SELECT.
        Dim aFlagFields As New List(Of String)
        Dim aStringFields As New List(Of String)
        _LastFillDatasetError = ""
        If Application.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        aFlagFields.Add("Sichtbar")
        aFlagFields.Add("Flag_Intern")
        aFlagFields.Add("Gruppe")
        aFlagFields.Add("Synchronisierung")
        aFlagFields.Add("Flag_FFHZeitraum_3")
        aFlagFields.Add("Flag_FFHZeitraum_4")
        aFlagFields.Add("Flag_FFHZeitraum_5")
        aFlagFields.Add("Flag_FFHZeitraum_6")
        aFlagFields.Add("Flag_FFHZeitraum_7")

        Select Case _DataSetType
            Case eDatasetTyp.tblOrte_Ortssuche
                sSQL.Append("SELECT ")
                ' Row limit, first part. Access and SQL Server put TOP n right after SELECT, SQL
                ' Server Compact needs TOP (n), and Oracle and PostgreSQL get their limit at the
                ' end. With MaxItems = 50 this yields TOP 50, TOP (50), AND ROWNUM < 51 or LIMIT
                ' 50.
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess, eDBMS.eSQLServer
                            sSQL.Append("TOP " & _MaxItems & " ")
                        Case eDBMS.eSQLServerCompact
                            sSQL.Append("TOP (" & _MaxItems & ") ")
                    End Select
                End If
                sSQL.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, tblGeometrie.ID_Ort_FFH_Land AS ID_Ort_FFH_Land, tblGeometrie.ID_Art_FFH_BfN AS ID_Art_FFH_BfN, tblGeometrie.ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN, tblGeometrie.Nummer AS Nummer, ")
                sSQL.Append("tblGeometrie.Biotop AS Biotop, tblGeometrie.Region AS Region,tblGeometrie.MTB AS MTB, tblGeometrie.Geometrietyp AS Geometrietyp, tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.GUID_Parent AS GUID_Parent, tblGeometrie.Flag_Group AS Gruppe, ")
                ' The BirdBase edition reads its tolerance text from a separate column of
                ' tblToleranz; every other edition uses tblToleranz.Toleranz. Both are aliased as
                ' Toleranz.
                Select Case Application.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        sSQL.Append("tblToleranz.BirdBase AS Toleranz, ")
                    Case Else
                        sSQL.Append("tblToleranz.Toleranz AS Toleranz, ")
                End Select
                sSQL.Append("tblBetreuer.Beobachter AS Betreuer, tblBearbeiter.Beobachter AS Bearbeiter, tblPaechter.Beobachter AS Paechter, tblEigentuemer.Beobachter AS Eigentuemer, tblGeometrie.Bemerkung AS Bemerkung, tblGeometrie.Gueltig_Ab AS Gültig_Ab, tblGeometrie.Gueltig_Bis AS Gültig_Bis, ")
                sSQL.Append("tblKastentyp.Kastentyp AS Kastentyp, tblLandschaftstyp.Landschaftstyp AS Landschaftstyp, tblGewaessertyp.Gewaessertyp AS Gewaessertyp, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, tblGeometrie.WKB AS WKB, ")
                ' Code-EU is quoted because the hyphen could not stand in a bare alias.
                sSQL.Append("tblGeometrie.Synonyme AS Synonyme, tblGeometrie.Code_EU AS 'Code-EU', tblQualitaet.Qualitaet AS Qualitaet, ")
                sSQL.Append("tblArten.Art_Deutsch AS Art_Deutsch_Habitat, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich_Habitat, tblArten.Autor AS Autor_Habitat, ")
                sSQL.Append("tblNaturraum.ItemValue AS Naturraum, tblEinzugsgebiet.ItemValue AS Einzugsgebiet, tblOrtsstatus.ItemValue AS Ortsstatus, tblBiberrevierdetail.ItemValue AS Biberrevierdetail ")
                If _IncludeRegionen Then
                    For Each RegionTyp As clsEnums.eRegionTyp In [Enum].GetValues(GetType(clsEnums.eRegionTyp))
                        ' Each region type becomes a constant text column, not a lookup. For a
                        ' type whose numeric value is 3, the column holds 'Ermittle Regionen:
                        ' ID_Regionstyp: 3' under the alias of the type's description, matching
                        ' the field added by SetAllFields.
                        sSQL.Append(", 'Ermittle Regionen: ID_Regionstyp: " & RegionTyp & "' AS '" & clsEnums.GetEnumDescription(RegionTyp) & "'")
                    Next
                End If
                ' Likewise a constant text column, aliased Ortstypen to match the field added by
                ' SetAllFields.
                If _IncludeOrtstypen Then sSQL.Append(", 'Ermittle Ortstypen' AS 'Ortstypen'")
                ' Called once the column list is complete and before GetSQLPart adds FROM, so only
                ' the select list has been built at this point.
                ReplaceAsStatements(sSQL, Application.Database.OLEDBConnection)
                ' GetSQLPart ends with a WHERE, so the conditions that follow start with AND.
                sSQL.Append(GetSQLPart(_WhereClause))
                ' ID_Verwendung filter. NULL and values above -1 always pass, and the include
                ' flags admit listed eVerwendung_Orte values as well. Both flags admit
                ' Gliederungsebene_Disabled, Gliederungsebene and Disabled; IncludeGliederung
                ' alone admits Gliederungsebene; IncludeDisabled alone admits
                ' Gliederungsebene_Disabled and Disabled.
                If IncludeGliederung = True AndAlso IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Gliederungsebene & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                ElseIf IncludeGliederung = True AndAlso IncludeDisabled = False Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene & "))")
                ElseIf IncludeGliederung = False AndAlso IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                Else
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1)")
                End If
                ' Keeps only GUIDs flagged with Flag_Filter=1 in the filter table named by the
                ' database object. Access and SQL Server Compact get no condition here, so on them
                ' the flag leaves the rows unchanged.
                If _OnlyFilteredItems Then
                    Select Case Application.Database.DBMS
                        Case eDBMS.eAccess, eDBMS.eSQLServerCompact

                        Case Else
                            sSQL.Append(" AND (GUID_Ort IN (SELECT GUID_Ort FROM " & Application.Database.FilterTableOrte & " WHERE Flag_Filter=1)) ")
                    End Select
                End If
                ' Row limit, second part. It is appended last so it follows every WHERE condition.
                ' Oracle uses MaxItems + 1 with a strict less-than.
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eOracle
                            sSQL.Append(" AND ROWNUM < " & _MaxItems + 1)
                        Case eDBMS.ePostGreSQL
                            sSQL.Append(" LIMIT " & _MaxItems)
                    End Select
                End If

            Case eDatasetTyp.tblOrte
                ' For this type the column list comes from the tblGeometrie table definition
                ' through FieldsSQL. aStringFields is cleared before being passed in.
                Dim Tbl_tblGeometrie As New clsTable(clsTables.eTables.tblGeometrie)
                sSQL.Append("SELECT ")
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess, eDBMS.eSQLServer
                            sSQL.Append("TOP " & _MaxItems & " ")
                        Case eDBMS.eSQLServerCompact
                            sSQL.Append("TOP (" & _MaxItems & ") ")
                    End Select
                End If
                aStringFields.Clear()
                sSQL.Append(Tbl_tblGeometrie.FieldsSQL(Application.Database.Schema, True, False, Application.Database.DBMS, aStringFields))

                ' The leading comma separates these joined columns from the generated list.
                sSQL.Append(",tblGeometrie.WKB AS WKB, ")
                Select Case Application.Version.AppEdition
                    Case clsEnums.eAppEdition.BirdBase
                        sSQL.Append("tblToleranz.BirdBase AS Toleranz, ")
                    Case Else
                        sSQL.Append("tblToleranz.Toleranz AS Toleranz, ")
                End Select
                sSQL.Append("tblBetreuer.Beobachter AS Betreuer, tblBearbeiter.Beobachter AS Bearbeiter, tblPaechter.Beobachter AS Paechter, tblEigentuemer.Beobachter AS Eigentuemer, tblQualitaet.Qualitaet AS Qualitaet, tblGeometrie.Gueltig_Ab AS Gültig_Ab, tblGeometrie.Gueltig_Bis AS Gültig_Bis, ")
                sSQL.Append("tblKastentyp.Kastentyp AS Kastentyp, tblLandschaftstyp.Landschaftstyp AS Landschaftstyp, tblGewaessertyp.Gewaessertyp AS Gewaessertyp, ")
                sSQL.Append("tblNaturraum.ItemValue AS Naturraum, tblEinzugsgebiet.ItemValue AS Einzugsgebiet, tblOrtsstatus.ItemValue AS Ortsstatus, tblBiberrevierdetail.ItemValue AS Biberrevierdetail, ")
                sSQL.Append("tblArten.Art_Deutsch AS Art_Deutsch_Habitat, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich_Habitat, tblArten.Autor AS Autor_Habitat ")
                If _IncludeRegionen Then
                    For Each RegionTyp As clsEnums.eRegionTyp In [Enum].GetValues(GetType(clsEnums.eRegionTyp))
                        sSQL.Append(", 'Ermittle Regionen: ID_Regionstyp: " & RegionTyp & "' AS '" & clsEnums.GetEnumDescription(RegionTyp) & "'")
                    Next
                End If
                If _IncludeOrtstypen Then sSQL.Append(", 'Ermittle Ortstypen' AS 'Ortstypen'")
                ReplaceAsStatements(sSQL, Application.Database.OLEDBConnection)

                sSQL.Append(GetSQLPart(_WhereClause))

                ' Same ID_Verwendung rules as for Ortssuche. And is used here instead of AndAlso,
                ' which gives the same result for these Boolean properties.
                If IncludeGliederung = True And IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Gliederungsebene & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                ElseIf IncludeGliederung = True And IncludeDisabled = False Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene & "))")
                ElseIf IncludeGliederung = False And IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                Else
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1)")
                End If
                If _OnlyFilteredItems Then
                    Select Case Application.Database.DBMS
                        Case eDBMS.eAccess, eDBMS.eSQLServerCompact

                        Case Else
                            sSQL.Append(" AND (GUID_Ort IN (SELECT GUID_Ort FROM " & Application.Database.FilterTableOrte & " WHERE Flag_Filter=1)) ")
                    End Select
                End If
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eOracle
                            sSQL.Append(" AND ROWNUM < " & _MaxItems + 1)
                        Case eDBMS.ePostGreSQL
                            sSQL.Append(" LIMIT " & _MaxItems)
                    End Select
                End If

            ' Geometries reads only name, WKB, type, GUID, WGS84 point and ID. It adds neither
            ' region nor location type columns.
            Case eDatasetTyp.tblOrte_Geometries
                sSQL.Append("SELECT ")
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eAccess, eDBMS.eSQLServer
                            sSQL.Append("TOP " & _MaxItems & " ")
                        Case eDBMS.eSQLServerCompact
                            sSQL.Append("TOP (" & _MaxItems & ") ")
                    End Select
                End If
                sSQL.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblGeometrie.WKB AS WKB, tblGeometrie.Geometrietyp AS Geometrietyp, tblGeometrie.GUID_Ort AS GUID_Ort, ")
                sSQL.Append("tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, tblGeometrie.ID_Ort AS ID_Ort ")

                ReplaceAsStatements(sSQL, Application.Database.OLEDBConnection)

                sSQL.Append(GetSQLPart(_WhereClause))

                If IncludeGliederung = True And IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Gliederungsebene & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                ElseIf IncludeGliederung = True And IncludeDisabled = False Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene & "))")
                ElseIf IncludeGliederung = False And IncludeDisabled = True Then
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1 OR tblGeometrie.ID_Verwendung IN (" & clsEnums.eVerwendung_Orte.Gliederungsebene_Disabled & "," & clsEnums.eVerwendung_Orte.Disabled & "))")
                Else
                    sSQL.Append("AND (tblGeometrie.ID_Verwendung IS NULL OR tblGeometrie.ID_Verwendung > -1)")
                End If
                If _OnlyFilteredItems Then
                    Select Case Application.Database.DBMS
                        Case eDBMS.eAccess, eDBMS.eSQLServerCompact

                        Case Else
                            sSQL.Append(" AND (GUID_Ort IN (SELECT GUID_Ort FROM " & Application.Database.FilterTableOrte & " WHERE Flag_Filter=1)) ")
                    End Select
                End If
                If _MaxItems > 0 Then
                    Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                        Case eDBMS.eOracle
                            sSQL.Append(" AND ROWNUM < " & _MaxItems + 1)
                        Case eDBMS.ePostGreSQL
                            sSQL.Append(" LIMIT " & _MaxItems)
                    End Select
                End If
        End Select
        ' Turns any outer joins still in the statement into LEFT JOIN for Access, as GetSQLPart
        ' does for its own text.
        If Application.Database.OLEDBConnection IsNot Nothing Then
            Select Case Application.NetObjects.Access.DBMS(Application.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    sSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If
        ' Replaces the cached DataSet with the query result. The flag adjustment and row removal
        ' below work on this new set.
        _Dataset = Application.NetObjects.Access.GetDataSet(Me.Application.Database.OLEDBConnection, sSQL.ToString, Me.Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' The flag columns named in aFlagFields are passed to UpdateDataBaseFlagFields only for
        ' Oracle and PostgreSQL. The DBMS is read here through clsGlobalFunctions rather than
        ' NetObjects.Access.
        Select Case Standard.Components.clsGlobalFunctions.DBMS(Application.Database.OLEDBConnection)
            Case eDBMS.eOracle, eDBMS.ePostGreSQL
                Application.NetObjects.Functions.UpdateDataBaseFlagFields(_Dataset, "", aFlagFields)
        End Select

        Select Case _DataSetType
            Case eDatasetTyp.tblOrte_Ortssuche
                'Remove OwnItem
                For Each OwnItem As DataRow In _Dataset.Tables(0).Rows
                    ' For Ortssuche, the first row whose GUID_Ort equals this fixed GUID is
                    ' removed. Exit For ends the loop at once, because the row collection being
                    ' enumerated has just changed.
                    If GUID_Equal(NZ(OwnItem.Item("GUID_Ort"), "").ToString, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
                        _Dataset.Tables(0).Rows.Remove(OwnItem)
                        Exit For
                    End If
                Next
        End Select
        ' Set only here, after the query and post-processing completed. If GetDataSet throws, the
        ' flag stays False and the next Dataset read tries again.
        _IsDataValid = True
    End Sub

End Class
