' Builds, caches and describes a list of observation records from tblDaten for one add-in type,
' filtered either by a location GUID or by a recording GUID. Setting Application or AddInType runs
' SetFields. SetFields fills the two field collections and the shared lookup tables
' (_SQLFieldNames, _SQLJoins, _AnzahlFields, ColumnCaptions, ExcludeColumns) for the chosen type.
' The first read of Dataset runs FillDataset, which takes the SELECT list from GetFieldsSQL, the
' FROM part from GetJoinSQL and the filter from WhereClauseInt, runs the query, and then rewrites
' columns and rows in memory. Changing a GUID filter or the add-in type calls Reset, which
' disposes the cached DataSet so the next read queries again. The permission, category and
' species-list properties answer directly from the add-in type and the application object, without
' touching that cache.
Option Explicit On
Option Compare Binary

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Text
Imports System.Collections.ObjectModel


''' <summary>
''' The order of setup matters only loosely. SetFields does nothing beyond creating empty
''' collections while _App is Nothing. Assigning Application later is enough, because its setter
''' runs InitControl and rebuilds everything for the current _AddInType.
''' </summary>
Public Class clsAddInDataList

    ''' <summary>
    ''' Registry section name. Together with the application title, it is passed to the registry
    ''' calls in IsFischkatasterUseJoins, so that flag is stored per application title under this
    ''' class name.
    ''' </summary>
    Private Const cRegistryName As String = "BaseClasses.clsAddInDataList"

    ''' <summary>
    ''' Most members dereference this without a Nothing check. SetFields and IsAddInAvailable are
    ''' the two that test it first. Reading Dataset, the permission properties or ID_Arten for
    ''' Fledermaus before Application is assigned therefore fails with a null reference.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Starts as Unbekannt. SetFields and GetJoinSQL have a branch for that value, and
    ''' WhereClauseInt leaves out the ID_AddIn filter for it.
    ''' </summary>
    Private _AddInType As clsEnums.eAddInType = clsEnums.eAddInType.Unbekannt
    ''' <summary>
    ''' Field names in insertion order as SetFields adds them. GetFieldsSQL walks this collection
    ''' directly to build the SELECT list, while the AllFields property hands out its
    ''' SortedCollection instead.
    ''' </summary>
    Private _AllFields As clsCollection = Nothing
    ''' <summary>
    ''' The standard field list for the add-in type, exposed through StdFields and StdFieldsList. It
    ''' is not read when building SQL, and its entries are not guaranteed to appear in _AllFields:
    ''' the Fische branch lists Anzahl_Min here but not there.
    ''' </summary>
    Private _StdFields As clsCollection = Nothing
    ''' <summary>
    ''' Maps a field name from _AllFields to the SQL expression that GetFieldsSQL selects for it,
    ''' for example Bestimmer to tblBestimmer.Beobachter. Names without an entry are selected as
    ''' bare column names. Dictionary.Add throws on an existing key, so each name may be added only
    ''' once per SetFields run.
    ''' </summary>
    Private _SQLFieldNames As New Dictionary(Of String, String)
    ''' <summary>
    ''' Extra join clauses filled only by the Fischkataster branch of SetFields when
    ''' IsFischkatasterUseJoins is True. GetJoinSQL appends them after its fixed joins and adds one
    ''' opening Access bracket per entry.
    ''' </summary>
    Private _SQLJoins As New List(Of String)
    ''' <summary>
    ''' Count field name mapped to its ID_URef. It is filled only by the Fischkataster branch when
    ''' joins are off. FillDataset then uses it to copy counts from tblDatenAnzahl into the columns
    ''' the query selected as NULL.
    ''' </summary>
    Private _AnzahlFields As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Lazy cache behind Fledermaeuse. It stays Nothing until the first read and is never cleared
    ''' by Reset or by the AddInType setter, so it keeps its contents for the lifetime of the
    ''' object.
    ''' </summary>
    Private _Fledermaeuse As List(Of Integer) = Nothing
    ''' <summary>
    ''' Cached query result. Nothing means not loaded yet or reset. Reset disposes it, and the
    ''' Dataset getter refills it through FillDataset.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    ''' <summary>
    ''' Location filter, used by WhereClauseInt when IsUseAufnahme is False. It is stored as given,
    ''' compared with GUID_Equal in the setter and formatted only when read or put into SQL.
    ''' </summary>
    Private _GUID_Ort As String = ""
    ''' <summary>
    ''' Recording filter, matched against tblDaten.GUID_Group when IsUseAufnahme is True. It is
    ''' handled the same way as _GUID_Ort.
    ''' </summary>
    Private _GUID_Aufnahme As String = ""

#Region " Public properties and methods "

    ''' <summary>
    ''' Read from the registry on every access, with no caching, and defaults to "1", so joins stay
    ''' on unless "0" has been saved. SetFields reads it once per count field and FillDataset reads
    ''' it twice. FillDataset relies on seeing the same value that SetFields saw: with joins off it
    ''' reads _AnzahlFields, with joins on it expects the join columns to be already in the result.
    ''' </summary>
    Public Property IsFischkatasterUseJoins() As Boolean
        Get
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsFischkatasterUseJoins", "1"))
        End Get
        Set(ByVal Value As Boolean)
            ' IIf yields "1" for True and "0" for False. CBool in the getter turns these back into
            ' True and False.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsFischkatasterUseJoins", IIf(Value, "1", "0"))
        End Set
    End Property

    ''' <summary>
    ''' True for the three types whose rows belong to a recording. WhereClauseInt then filters on
    ''' GUID_Group instead of GUID_Ort, and FillDataset skips the date ordering for them, except for
    ''' Fischkataster, which has its own ORDER BY.
    ''' </summary>
    Public ReadOnly Property IsUseAufnahme() As Boolean
        Get
            Select Case AddInType
                Case clsEnums.eAddInType.Gewoelle,
                     clsEnums.eAddInType.Fische,
                     clsEnums.eAddInType.Fischkataster
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' On the first read, runs one query for every tblArten row with ID_Gruppe=69, inside the
    ''' application's current OLE DB transaction, and keeps the resulting IDs. Later reads return
    ''' the same list instance without querying again.
    ''' </summary>
    Private ReadOnly Property Fledermaeuse() As List(Of Integer)
        Get
            If _Fledermaeuse Is Nothing Then
                Dim dsGruppe As DataSet

                _Fledermaeuse = New List(Of Integer)

                dsGruppe = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_Art AS ID_Art FROM tblArten WHERE ID_Gruppe=69", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                For Each row As DataRow In dsGruppe.Tables(0).Rows
                    ' NZ turns a null ID_Art into 0, so the list can hold 0 but never Nothing
                    ' entries.
                    _Fledermaeuse.Add(CInt(NZ(row.Item("ID_Art"), 0)))
                Next row
            End If

            Return _Fledermaeuse
        End Get
    End Property

    ''' <summary>
    ''' Returns the species ID filter for a given add-in type. Most types get a literal list, which
    ''' is newly built on every call, so callers may change it freely. Fledermaus and BatBase get
    ''' the cached list from Fledermaeuse, so changes a caller makes to that instance persist across
    ''' calls. Gewoelle and every type not listed return Nothing, so callers must check for Nothing
    ''' before iterating.
    ''' </summary>
    Public ReadOnly Property ID_Arten(ByVal nAddInType As clsEnums.eAddInType) As List(Of Integer)
        Get
            Select Case nAddInType
                Case clsEnums.eAddInType.Grossvoegel_Brutplatz
                    ' Brutplatz returns a superset of the Rastplatz list: 196, 263 and 304 appear
                    ' in both cases.
                    Return New List(Of Integer) From {196, 208, 209, 262, 263, 268, 271, 277, 282, 287, 290, 304, 394}
                Case clsEnums.eAddInType.Grossvoegel_Rastplatz
                    Return New List(Of Integer) From {196, 263, 304}
                Case clsEnums.eAddInType.Biber
                    Return New List(Of Integer) From {128}
                Case clsEnums.eAddInType.Fischotter
                    Return New List(Of Integer) From {158}
                Case clsEnums.eAddInType.Fischotter_Monitoring
                    Return New List(Of Integer) From {158}
                Case clsEnums.eAddInType.Haselmaus
                    Return New List(Of Integer) From {131}
                ' Both types share one cached instance; see the note on the property.
                Case clsEnums.eAddInType.Fledermaus, clsEnums.eAddInType.BatBase
                    Return Fledermaeuse
                ' Every Wolf_* type gets the same single-entry list.
                Case clsEnums.eAddInType.Wolf_Anzahl _
                    , clsEnums.eAddInType.Wolf_Kadaverfund_Nutztier _
                    , clsEnums.eAddInType.Wolf_Kadaverfund_Wildtier _
                    , clsEnums.eAddInType.Wolf_Urin_Oestrusblut _
                    , clsEnums.eAddInType.Wolf_Genetik _
                    , clsEnums.eAddInType.Wolf_Haare_Gewebe _
                    , clsEnums.eAddInType.Wolf_Lebendfang _
                    , clsEnums.eAddInType.Wolf_Losung _
                    , clsEnums.eAddInType.Wolf_Sichtbeobachtung _
                    , clsEnums.eAddInType.Wolf_Totfund _
                    , clsEnums.eAddInType.Wolf_Fotofalle _
                    , clsEnums.eAddInType.Wolf_Spur _
                    , clsEnums.eAddInType.Wolf_Heulen
                    Return New List(Of Integer) From {146}
                ' Gives the same result as Case Else; the explicit case only names Gewoelle.
                Case clsEnums.eAddInType.Gewoelle
                    Return Nothing
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated ID_URef list that SetFields inserts verbatim into an IN (...) clause when it
    ''' reads the Fischkataster count fields. Every other type gets an empty string, and only the
    ''' Fischkataster branch reads this value.
    ''' </summary>
    Private ReadOnly Property IDs_URef_In_SQL(ByVal nAddInType As clsEnums.eAddInType) As String
        Get
            Select Case nAddInType
                Case clsEnums.eAddInType.Fischkataster
                    Return "1449,1450,1451,1452,1453,1454,1455,1456,1457,1458,1459,1460,1461,1462,1463,1464,1465,1466,1467,1468,1469,1470,1471,1472,1473,1474,1475,1476,1477,1478,1479,1480,1481,1482,1483,1484,1485,1486,1487,1488,1489,1490,1491,1492,1493,1494,1495,1496,1497"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Parameterless overload that passes the current _AddInType to the indexed version above.
    ''' </summary>
    Public ReadOnly Property ID_Arten() As List(Of Integer)
        Get
            Return Me.ID_Arten(_AddInType)
        End Get
    End Property

    ''' <summary>
    ''' Maps the current add-in type to a category. Types not listed, such as BatBase and Gewoelle,
    ''' fall to Alle. For example, Fischkataster_Beifaenge returns Fische, and Fischotter_Monitoring
    ''' returns Saeugetiere through its own case.
    ''' </summary>
    Public ReadOnly Property ID_Kategorie() As clsEnums.eKategorie
        Get
            Select Case _AddInType
                Case clsEnums.eAddInType.Grossvoegel_Brutplatz, clsEnums.eAddInType.Grossvoegel_Rastplatz
                    Return clsEnums.eKategorie.Voegel
                Case clsEnums.eAddInType.Biber, clsEnums.eAddInType.Fischotter, clsEnums.eAddInType.Haselmaus, clsEnums.eAddInType.Fledermaus
                    Return clsEnums.eKategorie.Saeugetiere
                Case clsEnums.eAddInType.Fische
                    Return clsEnums.eKategorie.Fische
                Case clsEnums.eAddInType.Fischkataster, clsEnums.eAddInType.Fischkataster_Beifaenge
                    Return clsEnums.eKategorie.Fische
                Case clsEnums.eAddInType.Fischotter_Monitoring
                    Return clsEnums.eKategorie.Saeugetiere
                Case clsEnums.eAddInType.Wolf_Anzahl _
                    , clsEnums.eAddInType.Wolf_Kadaverfund_Nutztier _
                    , clsEnums.eAddInType.Wolf_Kadaverfund_Wildtier _
                    , clsEnums.eAddInType.Wolf_Urin_Oestrusblut _
                    , clsEnums.eAddInType.Wolf_Genetik _
                    , clsEnums.eAddInType.Wolf_Haare_Gewebe _
                    , clsEnums.eAddInType.Wolf_Lebendfang _
                    , clsEnums.eAddInType.Wolf_Losung _
                    , clsEnums.eAddInType.Wolf_Sichtbeobachtung _
                    , clsEnums.eAddInType.Wolf_Totfund _
                    , clsEnums.eAddInType.Wolf_Fotofalle _
                    , clsEnums.eAddInType.Wolf_Spur _
                    , clsEnums.eAddInType.Wolf_Heulen
                    Return clsEnums.eKategorie.Saeugetiere
                Case Else
                    Return clsEnums.eKategorie.Alle
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns 69 only for Fledermaus, the same group ID the Fledermaeuse query uses. BatBase,
    ''' which ID_Arten groups with Fledermaus, gets 0 here.
    ''' </summary>
    Public ReadOnly Property ID_Gruppe() As Integer
        Get
            Select Case _AddInType
                Case clsEnums.eAddInType.Fledermaus
                    Return 69
                Case Else
                    Return 0
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Two gates apply in turn: editing must be allowed for the file database as a whole, then
    ''' Fische is excluded. Every other type returns True, with no per-user rights check, unlike
    ''' CanAddData.
    ''' </summary>
    Public ReadOnly Property CanEditData() As Boolean
        Get
            If _App.CanEditFileDataBase = False Then
                Return False
            End If

            Select Case AddInType
                Case clsEnums.eAddInType.Fische
                    Return False
                ' This empty Case Else lets every other type fall through to the final Return
                ' True.
                Case Else
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two gates as CanEditData. For types that pass, the result comes from the
    ''' user's eAddNew right, checked with empty string arguments.
    ''' </summary>
    Public ReadOnly Property CanAddData() As Boolean
        Get
            If _App.CanEditFileDataBase = False Then
                Return False
            End If

            Select Case AddInType
                Case clsEnums.eAddInType.Fische
                    Return False
                Case Else
            End Select

            ' The user's eAddNew right decides this with empty string arguments; unlike
            ' CanEditData, passing the two gates does not by itself return True.
            Return _App.User.HasRights(clsEnums.eUserRights.eAddNew, "", "", "")
        End Get
    End Property

    ''' <summary>
    ''' Assigning calls InitControl straight away. That disposes any cached DataSet and rebuilds the
    ''' field lists, which already runs a database query for Fischkataster and the Grossvoegel
    ''' types.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            InitControl()
        End Set
    End Property

    ''' <summary>
    ''' The setter has no equality check, so assigning the current value again still discards both
    ''' collections, disposes the DataSet and reruns SetFields with its queries. Setting both
    ''' collections to Nothing first makes SetFields create fresh ones.
    ''' </summary>
    Public Property AddInType() As clsEnums.eAddInType
        Get
            Return _AddInType
        End Get
        Set(ByVal Value As clsEnums.eAddInType)
            _AddInType = Value
            _AllFields = Nothing
            _StdFields = Nothing
            Reset()
            ' Rebuilds the field lists for the new type. When _App is still Nothing this only
            ' creates empty collections.
            SetFields()
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored value in the standard format from FormatGUID_Std. An
    ''' assignment that GUID_Equal treats as equal, which may include the same GUID written
    ''' differently, leaves the cached DataSet alone. Any real change calls Reset, so the next
    ''' Dataset read queries the new location.
    ''' </summary>
    Public Property GUID_Ort() As String
        Get
            Return FormatGUID_Std(_GUID_Ort)
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_Ort) Then
                Exit Property
            End If

            Reset()
            _GUID_Ort = Value
        End Set
    End Property

    ''' <summary>
    ''' Works like GUID_Ort for the recording filter. It matters only for types where IsUseAufnahme
    ''' is True, yet changing it always resets the cache, whatever the add-in type.
    ''' </summary>
    Public Property GUID_Aufnahme() As String
        Get
            Return FormatGUID_Std(_GUID_Aufnahme)
        End Get
        Set(ByVal Value As String)
            If GUID_Equal(Value, _GUID_Aufnahme) Then
                Exit Property
            End If

            Reset()
            _GUID_Aufnahme = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies every entry of StdFields into a new List(Of String) on each read. Each item is cast
    ''' to String by the For Each, and changes to the returned list do not reach _StdFields.
    ''' </summary>
    Public ReadOnly Property StdFieldsList() As List(Of String)
        Get
            Dim cust As New List(Of String)

            For Each field As String In StdFields
                cust.Add(field)
            Next field

            Return cust
        End Get
    End Property

    ''' <summary>
    ''' Falls back to SetFields if the collection was never built. Normally the Application or
    ''' AddInType setter has already built it. If that happened while _App was Nothing, the
    ''' collection exists but is empty, so this property returns an empty result until Application
    ''' is assigned.
    ''' </summary>
    Public ReadOnly Property AllFields() As Collection
        Get
            If _AllFields Is Nothing Then
                SetFields()
            End If

            Return _AllFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' Same lazy guard as AllFields, for the standard field list.
    ''' </summary>
    Public ReadOnly Property StdFields() As Collection
        Get
            If _StdFields Is Nothing Then
                SetFields()
            End If

            Return _StdFields.SortedCollection
        End Get
    End Property

    ''' <summary>
    ''' The first read after construction or Reset runs FillDataset. If there is no connection, or
    ''' the query returns Nothing, _Dataset stays Nothing and each later read tries the fill again.
    ''' </summary>
    Public ReadOnly Property Dataset() As DataSet
        Get
            If _Dataset Is Nothing Then
                FillDataset()
            End If

            Return _Dataset
        End Get
    End Property

    ''' <summary>
    ''' Display captions keyed by field name, read through GetFieldCaption. The property itself is
    ''' read-only, but SetFields clears and refills the same dictionary, so a reference a caller
    ''' holds shows the new content after a type change.
    ''' </summary>
    Public ReadOnly Property ColumnCaptions As New Dictionary(Of String, String)
    ''' <summary>
    ''' Column names that the query returns but that are not fields in their own right. Only the
    ''' Fischkataster branch fills it; every other type leaves it empty after SetFields.
    ''' </summary>
    Public ReadOnly Property ExcludeColumns As New List(Of String)

#End Region

#Region " Private properties and methods "

    ''' <summary>
    ''' Builds the WHERE clause in two parts. First comes the GUID condition: GUID_Group for
    ''' recording types, otherwise GUID_Ort. Second comes the add-in condition. For example, Biber
    ''' with a location GUID g gives " WHERE (tblDaten.GUID_Ort=g OR tblGeometrie.GUID_Parent=g) AND
    ''' tblDaten.ID_AddIn=&lt;Biber value&gt; ".
    ''' </summary>
    Private ReadOnly Property WhereClauseInt() As String
        Get
            Dim sbTemp As New StringBuilder
            Dim sAddInType As String

            If IsUseAufnahme Then
                If GUID_Empty(_GUID_Aufnahme) = False Then
                    ' Every GUID goes through FormatGUID with the current connection before being
                    ' put into the SQL text, so the literal is written for that connection.
                    sbTemp.Append("tblDaten.GUID_Group=" & FormatGUID(_GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " ")
                Else
                    ' With no recording set, the clause still filters on GUID_Group using
                    ' Guid.Empty instead of leaving the condition out.
                    sbTemp.Append("tblDaten.GUID_Group=" & FormatGUID(Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True) & " ")
                End If
            Else
                If GUID_Empty(_GUID_Ort) = False Then
                    Select Case AddInType
                        Case clsEnums.eAddInType.Biber
                            ' Only Biber also accepts rows whose geometry has this location as
                            ' GUID_Parent. This needs the tblGeometrie join that GetJoinSQL adds
                            ' in the Biber branch.
                            sbTemp.Append("(tblDaten.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR tblGeometrie.GUID_Parent=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") ")
                        Case Else
                            sbTemp.Append("tblDaten.GUID_Ort=" & FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " ")
                    End Select
                Else
                    ' With no location set, the GUID_Ort condition is kept using Guid.Empty, the
                    ' same way as the recording case.
                    sbTemp.Append("tblDaten.GUID_Ort=" & FormatGUID(Guid.Empty.ToString, _App.Database.OLEDBConnection, ",", True) & " ")
                End If
            End If

            ' Adds the add-in condition. Unbekannt adds none, the two Grossvoegel types share one
            ' IN list, and both Fischkataster types share the literal list (24,26).
            Select Case AddInType
                Case clsEnums.eAddInType.Unbekannt
                    sAddInType = ""
                Case clsEnums.eAddInType.Grossvoegel_Brutplatz, clsEnums.eAddInType.Grossvoegel_Rastplatz
                    ' Concatenating an enum with a string writes its numeric value, so this
                    ' becomes an IN list of the two numeric values of the Grossvoegel types.
                    sAddInType = "tblDaten.ID_AddIn IN (" & clsEnums.eAddInType.Grossvoegel_Brutplatz & "," & clsEnums.eAddInType.Grossvoegel_Rastplatz & ")"
                Case clsEnums.eAddInType.Fischkataster, clsEnums.eAddInType.Fischkataster_Beifaenge
                    sAddInType = "tblDaten.ID_AddIn IN (24,26)"
                Case Else
                    ' Every other type is matched by its own numeric value.
                    sAddInType = "tblDaten.ID_AddIn=" & AddInType
            End Select

            ' Both GUID branches above always append something, so sbTemp is never empty here and
            ' the condition is joined with AND. The branch without AND would apply only if no GUID
            ' condition had been written.
            If sAddInType.Trim <> "" Then
                If sbTemp.ToString.Trim = "" Then
                    sbTemp.Append(sAddInType & " ")
                Else
                    sbTemp.Append("AND " & sAddInType & " ")
                End If
            End If

            ' Starts with " WHERE " so callers can append the result directly. FillDataset uses it
            ' both for the main query and for the tblDatenAnzahl query, which joins tblDaten so
            ' that the same tblDaten column references still resolve.
            If sbTemp.ToString.Trim <> "" Then
                Return " WHERE " & sbTemp.ToString
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns False when Application is not set. Apps of type Home accept only Unbekannt,
    ''' Fledermaus and the two Grossvoegel types. Every other app type accepts every add-in type.
    ''' The return value is untyped, so callers receive a boxed Boolean.
    ''' </summary>
    Public Function IsAddInAvailable(ByVal AddInType As clsEnums.eAddInType)
        If _App Is Nothing Then
            Return False
        End If

        Select Case _App.Version.AppType
            Case clsEnums.eAppType.Home
                Select Case AddInType
                    Case clsEnums.eAddInType.Unbekannt, clsEnums.eAddInType.Fledermaus _
                        , clsEnums.eAddInType.Grossvoegel_Brutplatz _
                        , clsEnums.eAddInType.Grossvoegel_Rastplatz
                        Return True
                    Case Else
                        Return False
                End Select
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Returns the caption SetFields stored for the name, or the field name itself when none
    ''' exists. For example, "Datum" has no caption in any branch and comes back as "Datum".
    ''' </summary>
    Public Function GetFieldCaption(ByVal FieldName As String) As String
        If ColumnCaptions.ContainsKey(FieldName) = True Then
            Return ColumnCaptions.Item(FieldName)
        Else
            Return FieldName
        End If
    End Function

    ''' <summary>
    ''' Runs the same rebuild as the AddInType setter. It exists so that assigning Application picks
    ''' up the current type with a new connection.
    ''' </summary>
    Private Sub InitControl()
        _AllFields = Nothing
        _StdFields = Nothing
        Reset()
        SetFields()
    End Sub

    ''' <summary>
    ''' Disposes the cached DataSet and clears the reference, so the next Dataset read refills it. A
    ''' second call finds Nothing and does nothing.
    ''' </summary>
    Public Sub Reset()
        If _Dataset IsNot Nothing Then
            _Dataset.Dispose()
        End If
        _Dataset = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds every field-related structure for _AddInType. Each case fills _StdFields and
    ''' _AllFields from comma-separated lists, maps the names that need a qualified or aliased SQL
    ''' expression in _SQLFieldNames, and adds display captions. Fischkataster and the Grossvoegel
    ''' types also read field definitions from the database. Types without a case, for example the
    ''' Wolf_* types, end up with all structures empty.
    ''' </summary>
    Private Sub SetFields()
        Dim dsAnzahlFelder As DataSet

        ' The collections are created before the _App check, so AllFields and StdFields always
        ' find an object to read, even when the method exits early.
        If _StdFields Is Nothing Then
            _StdFields = New clsCollection
        End If
        If _AllFields Is Nothing Then
            _AllFields = New clsCollection
        End If
        ' Without an application there is no database to read field definitions from, so the
        ' collections are left empty.
        If _App Is Nothing Then
            Exit Sub
        End If

        ' Every structure is cleared first. Dictionary.Add throws on an existing key, so a second
        ' run over a filled _SQLFieldNames or ColumnCaptions would fail on its first Add.
        _StdFields.Clear()
        _AllFields.Clear()
        _SQLFieldNames.Clear()
        _SQLJoins.Clear()
        _AnzahlFields.Clear()
        ColumnCaptions.Clear()
        ExcludeColumns.Clear()

        Select Case _AddInType
            Case clsEnums.eAddInType.Unbekannt
                ' Unbekannt covers general records. Its standard list holds only the min count and
                ' unit, while the full list adds the max count and the count-accuracy lookup.
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Anzahl_Min,Einheit,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Anzahl_Min,Anzahl_Max,ID_GenauigkeitAnzahl,GenauigkeitAnzahl,Einheit,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Daten,GUID_Daten,WeitereBeobachter,Bestimmer,Details,AnzahlJuvenil,AnzahlAdult,Änderungsschutz,ID_Qualitaet,Qualitaet,Herkunft,Quelle,ID_Art", ",")

                ' These names come from joined or aliased tables. Bestimmer reads Beobachter from
                ' tblBestimmer, the second alias of tblBeobachter in GetJoinSQL, and
                ' GenauigkeitAnzahl reads from the TabGenauigkeitAnzahl alias of tblUserRefList.
                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("Bestimmer", "tblBestimmer.Beobachter")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                ' Änderungsschutz maps to TabLockStatus.ItemValue. GetFieldsSQL already emits that
                ' expression in its fixed prefix and skips it in the loop, so it is not selected
                ' twice.
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("GenauigkeitAnzahl", "TabGenauigkeitAnzahl.ItemValue")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")

                ColumnCaptions.Add("AnzahlJuvenil", "Anzahl juvenil")
                ColumnCaptions.Add("AnzahlAdult", "Anzahl adult")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Qualitaet", "Qualität")
                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Anzahl_Max", "Anzahl (bis)")
                ColumnCaptions.Add("GenauigkeitAnzahl", "Genauigkeit (Anzahl)")
            ' Biber adds territory status (Revierstatus) and Besatz, which are selected under
            ' their bare names from the tblRevierstatus and tblBesatz joins. It also adds several
            ' count columns and Flag_Aggregiert, which FillDataset turns into a Boolean on MySQL.
            Case clsEnums.eAddInType.Biber
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Revierstatus,Besatz,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Revierstatus,Besatz,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,WeitereBeobachter,Bestimmer,Anzahl_Min,AnzahlJuvenil,AnzahlAdult,AnzahlTFJuvenil,AnzahlTFAdult,Details,Nachweistyp,Verhalten,Reproduktion", ",")
                _AllFields.AddItemsToCollection("AnzahlGeschJuvenil,AnzahlGeschAdult,AnzahlGeschGesamt,Flag_Aggregiert,Änderungsschutz,ID_Qualitaet,Qualitaet,Quelle,Herkunft,Ortsbezeichnung", ",")

                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("Bestimmer", "tblBestimmer.Beobachter")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                ' Ortsbezeichnung is mapped to tblDaten explicitly, so the column is always read
                ' from tblDaten and not from any joined table.
                _SQLFieldNames.Add("Ortsbezeichnung", "tblDaten.Ortsbezeichnung")
                _SQLFieldNames.Add("Nachweistyp", "tblNachweistyp.Nachweistyp")
                _SQLFieldNames.Add("Verhalten", "tblVerhalten.Verhalten")
                _SQLFieldNames.Add("Reproduktion", "tblReproduktion.Reproduktion")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Flag_Aggregiert", "Aggregierte Daten")
                ColumnCaptions.Add("AnzahlJuvenil", "Anzahl juvenil")
                ColumnCaptions.Add("AnzahlAdult", "Anzahl adult")
                ColumnCaptions.Add("AnzahlTFJuvenil", "Anzahl juvenil (Totfund)")
                ColumnCaptions.Add("AnzahlTFAdult", "Anzahl adult (Totfund)")
                ColumnCaptions.Add("AnzahlGeschJuvenil", "Anzahl juvenil (geschätzt)")
                ColumnCaptions.Add("AnzahlGeschAdult", "Anzahl adult (geschätzt)")
                ColumnCaptions.Add("AnzahlGeschGesamt", "Anzahl gesamt (geschätzt)")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Qualitaet", "Qualität")
            ' Fischotter has a short standard list. The full list includes ID_Nachweistyp and
            ' ID_Einheit, which are mapped to their tblDaten columns.
            Case clsEnums.eAddInType.Fischotter
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,WeitereBeobachter,Nachweistyp,Anzahl_Min,Details", ",")
                _AllFields.AddItemsToCollection("Änderungsschutz,ID_Qualitaet,Qualitaet,ID_Nachweistyp,ID_Einheit,Einheit,Quelle,Herkunft,Ortsbezeichnung", ",")

                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("Nachweistyp", "tblNachweistyp.Nachweistyp")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("ID_Einheit", "tblDaten.ID_Einheit")
                _SQLFieldNames.Add("ID_Nachweistyp", "tblDaten.ID_Nachweistyp")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                _SQLFieldNames.Add("Ortsbezeichnung", "tblDaten.Ortsbezeichnung")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Qualitaet", "Qualität")
            ' Fische keeps twelve fixed count columns, Anzahl_1 to Anzahl_12. They are selected
            ' under their bare names, and the captions below give each one a size-range label.
            Case clsEnums.eAddInType.Fische
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Anzahl_Min", ",")
                _StdFields.AddItemsToCollection("Anzahl_1,Anzahl_2,Anzahl_3,Anzahl_4,Anzahl_5,Anzahl_6", ",")
                _StdFields.AddItemsToCollection("Anzahl_7,Anzahl_8,Anzahl_9,Anzahl_10,Anzahl_11,Anzahl_12", ",")
                _StdFields.AddItemsToCollection("Masse_kg_gesamt", ",")

                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Masse_kg_gesamt", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten", ",")
                _AllFields.AddItemsToCollection("Anzahl_1,Anzahl_2,Anzahl_3,Anzahl_4,Anzahl_5,Anzahl_6", ",")
                _AllFields.AddItemsToCollection("Anzahl_7,Anzahl_8,Anzahl_9,Anzahl_10,Anzahl_11,Anzahl_12,Änderungsschutz,ID_Qualitaet,Qualitaet", ",")

                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")

                ColumnCaptions.Add("Masse_kg_gesamt", "Gesamtgewicht (kg)")
                ' Captions use a "lower < upper" text per class. For example, Anzahl_4 shows as
                ' "Anzahl 10 < 15", and the last class, Anzahl_12, shows as "Anzahl > 70".
                ColumnCaptions.Add("Anzahl_1", "Anzahl 0 < 2")
                ColumnCaptions.Add("Anzahl_2", "Anzahl 2 < 5")
                ColumnCaptions.Add("Anzahl_3", "Anzahl 5 < 10")
                ColumnCaptions.Add("Anzahl_4", "Anzahl 10 < 15")
                ColumnCaptions.Add("Anzahl_5", "Anzahl 15 < 20")
                ColumnCaptions.Add("Anzahl_6", "Anzahl 20 < 25")
                ColumnCaptions.Add("Anzahl_7", "Anzahl 25 < 30")
                ColumnCaptions.Add("Anzahl_8", "Anzahl 30 < 40")
                ColumnCaptions.Add("Anzahl_9", "Anzahl 40 < 50")
                ColumnCaptions.Add("Anzahl_10", "Anzahl 50 < 60")
                ColumnCaptions.Add("Anzahl_11", "Anzahl 60 < 70")
                ColumnCaptions.Add("Anzahl_12", "Anzahl > 70")
                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Qualitaet", "Qualität")
            ' Fischkataster reads its count columns from tblUserRefList, using the ID list in
            ' IDs_URef_In_SQL sorted by ItemValue, instead of from a fixed list. The registry flag
            ' decides whether each count comes from a join or is filled in afterwards by
            ' FillDataset.
            Case clsEnums.eAddInType.Fischkataster
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Anzahl_Min", ",")
                _StdFields.AddItemsToCollection("Masse_kg_gesamt,Qualitaet,Bemerkung", ",")

                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Anzahl_Min,Masse_kg_gesamt,AnzahlMaennl,AnzahlWeibl", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,Änderungsschutz,ID_Qualitaet,Qualitaet,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Einheit,Einheit,Grenzlaenge,Reproduktion", ",")

                ' Runs inside the current transaction. The order of the count columns in
                ' _AllFields follows the ItemValue sort of this query.
                dsAnzahlFelder = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_URef AS ID_URef, ItemValue AS ItemValue FROM tblUserRefList WHERE ID_URef IN (" & IDs_URef_In_SQL(_AddInType) & ") ORDER BY ItemValue", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                For Each row As DataRow In dsAnzahlFelder.Tables(0).Rows
                    Dim sFeldname As String
                    Dim sFeldnameShort As String

                    ' Turns the list text into a column name. For example, "Fischlänge 10-15 cm"
                    ' becomes "10-15 cm" here, then "10-15" without "cm", then "10_15", with no
                    ' spaces to remove. "Fischlänge > 70 cm" ends as "GR70". Two entries that
                    ' reduce to the same short name would make the Add calls below throw.
                    sFeldname = NZ(row.Item("ItemValue"), "").ToString.Replace("Fischlänge", "").Trim
                    sFeldnameShort = sFeldname.Replace("cm", "").Trim
                    sFeldnameShort = sFeldnameShort.Replace("-", "_").Trim
                    sFeldnameShort = sFeldnameShort.Replace(" ", "").Trim
                    sFeldnameShort = sFeldnameShort.Replace(">", "GR").Trim

                    _AllFields.AddItemToCollection(sFeldnameShort)
                    ' The flag is read from the registry again for every row, so its value is
                    ' taken per count field.
                    If IsFischkatasterUseJoins = True Then
                        ' With joins on, each count field reads Anzahl from its own alias,
                        ' TabAnzahl<short name>. The matching join restricts tblDatenAnzahl to the
                        ' same data row and to this ID_URef as ID_AnzahlTyp.
                        _SQLFieldNames.Add(sFeldnameShort, "TabAnzahl" & sFeldnameShort & ".Anzahl")
                        _SQLJoins.Add("LEFT OUTER JOIN tblDatenAnzahl TabAnzahl" & sFeldnameShort & " ON tblDaten.GUID_Daten=TabAnzahl" & sFeldnameShort & ".GUID_Daten AND TabAnzahl" & sFeldnameShort & ".ID_AnzahlTyp=" & NZ(row.Item("ID_URef"), 0))
                    Else
                        ' With joins off, the query selects NULL under this name. FillDataset
                        ' later fills the column from tblDatenAnzahl, using the ID_URef remembered
                        ' in _AnzahlFields.
                        _SQLFieldNames.Add(sFeldnameShort, "NULL")
                        _AnzahlFields.Add(sFeldnameShort, CInt(NZ(row.Item("ID_URef"), 0)))
                    End If
                    ' The caption keeps the readable text, such as "10-15 cm", while the column
                    ' uses the short name.
                    ColumnCaptions.Add(sFeldnameShort, sFeldname)
                Next row

                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Reproduktion", "tblDaten.ID_Reproduktion")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                ' Grenzlaenge reads tblDetails.Wert, which comes from the Fischkataster join on
                ' tblDetails with ID_UF=129 in GetJoinSQL.
                _SQLFieldNames.Add("Grenzlaenge", "tblDetails.Wert")
                _SQLFieldNames.Add("ID_Einheit", "tblDaten.ID_Einheit")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")

                ColumnCaptions.Add("Masse_kg_gesamt", "Gesamtgewicht (kg)")
                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("AnzahlMaennl", "Anzahl (männlich)")
                ColumnCaptions.Add("AnzahlWeibl", "Anzahl (weiblich)")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Qualitaet", "Qualität")
                ColumnCaptions.Add("Grenzlaenge", "Grenzlänge adult (cm)")

                ' These are the helper columns that GetFieldsSQL always selects for the
                ' negative-record, not-mapped and dummy-species labels, listed so that consumers
                ' can tell them apart from real fields.
                ExcludeColumns.Add("ID_Art_Negativnachweis")
                ExcludeColumns.Add("ID_Art_NichtKartiert")
                ExcludeColumns.Add("Art_Wissenschaftlich_Negativ")
                ExcludeColumns.Add("Art_Wissenschaftlich_NKartiert")
                ExcludeColumns.Add("Art_Deutsch_Negativ")
                ExcludeColumns.Add("Art_Deutsch_NKartiert")
                ExcludeColumns.Add("Autor_Negativ")
                ExcludeColumns.Add("Autor_NKartiert")
            ' Fledermaus has the widest full list, including the roost-type (Quartiertyp), habitat
            ' (Habitat) and material (Material) lookups and body measurements. Those are selected
            ' under bare names from their joined tables.
            Case clsEnums.eAddInType.Fledermaus
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Bemerkung,ID_GenauigkeitAnzahl,GenauigkeitAnzahl", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,WeitereBeobachter,Bestimmer,Quartiertyp,Einheit,Habitat,Material,Anzahl_Min,Anzahl_Max,Details", ",")
                _AllFields.AddItemsToCollection("AnzahlJuvenil,AnzahlAdult,AnzahlMaennl,AnzahlWeibl,AnzahlWFMaennl,AnzahlWFWeibl,ID_Quartiertyp", ",")
                _AllFields.AddItemsToCollection("Ringnummer,LenUnterarm,Len5Finger,LenDaumen,Masse,Änderungsschutz,ID_Qualitaet,Qualitaet,Herkunft,Quelle", ",")

                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("Bestimmer", "tblBestimmer.Beobachter")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("ID_Quartiertyp", "tblDaten.ID_Quartiertyp")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                _SQLFieldNames.Add("GenauigkeitAnzahl", "TabGenauigkeitAnzahl.ItemValue")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Anzahl_Max", "Anzahl (bis)")
                ColumnCaptions.Add("AnzahlJuvenil", "Anzahl juvenil")
                ColumnCaptions.Add("AnzahlAdult", "Anzahl adult")
                ColumnCaptions.Add("AnzahlMaennl", "Anzahl männlich")
                ColumnCaptions.Add("AnzahlWeibl", "Anzahl weiblich")
                ColumnCaptions.Add("AnzahlWFMaennl", "Anzahl männlich (Wiederfunde)")
                ColumnCaptions.Add("AnzahlWFWeibl", "Anzahl weiblich (Wiederfunde)")
                ColumnCaptions.Add("LenUnterarm", "Unterarmlänge")
                ColumnCaptions.Add("Len5Finger", "Länge 5. Finger")
                ColumnCaptions.Add("LenDaumen", "Daumenlänge")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("Qualitaet", "Qualität")
                ColumnCaptions.Add("GenauigkeitAnzahl", "Genauigkeit (Anzahl)")
            ' Both Grossvoegel types share one field set. It adds user-defined fields from
            ' tblUserFields and an Erweiterung column that FillDataset fills from ID_AddIn.
            Case clsEnums.eAddInType.Grossvoegel_Brutplatz, clsEnums.eAddInType.Grossvoegel_Rastplatz
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Herkunft,Nachweistyp,Reproduktion,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,Ringnummer,ID_FundTyp,FundTyp,WeitereBeobachter,Einheit,Anzahl_Min,Details", ",")
                _AllFields.AddItemsToCollection("Qualitaet,Erweiterung,Änderungsschutz,ID_Qualitaet,Quelle", ",")

                ' Reads every user field flagged for Modul_6 or Modul_7, and gives each one the
                ' column name UserField_<ID_UF>.
                dsAnzahlFelder = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE (Modul_6=1 OR Modul_7=1)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                For Each row As DataRow In dsAnzahlFelder.Tables(0).Rows
                    _AllFields.AddItemToCollection("UserField_" & NZ(row.Item("ID_UF"), 0))

                    ' User fields with ID_DT 11 store a tblUserRefList ID in tblDetails.Wert, so
                    ' their subquery returns the list text (ItemValue). Every other ID_DT returns
                    ' Wert unchanged.
                    Select Case NZ(row.Item("ID_DT"), 0)
                        Case 11
                            Select Case _App.Database.DBMS
                                ' On PostgreSQL the ID_URef is cast to VARCHAR before it is
                                ' compared with Wert, because PostgreSQL does not implicitly
                                ' compare text with an integer. The other DBMS branch compares the
                                ' two columns directly.
                                Case Enums.eDBMS.ePostGreSQL
                                    _SQLFieldNames.Add("UserField_" & NZ(row.Item("ID_UF"), 0), "(SELECT ItemValue FROM tblDetails LEFT OUTER JOIN tblUserRefList ON tblDetails.Wert=CAST(tblUserRefList.ID_URef AS VARCHAR) WHERE tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.ID_UF=" & NZ(row.Item("ID_UF"), 0) & ")")
                                Case Else
                                    _SQLFieldNames.Add("UserField_" & NZ(row.Item("ID_UF"), 0), "(SELECT ItemValue FROM tblDetails LEFT OUTER JOIN tblUserRefList ON tblDetails.Wert=tblUserRefList.ID_URef WHERE tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.ID_UF=" & NZ(row.Item("ID_UF"), 0) & ")")
                            End Select
                        Case Else
                            ' A correlated subquery for each user field. It depends on tblDaten
                            ' being in the outer FROM, which GetJoinSQL always provides.
                            _SQLFieldNames.Add("UserField_" & NZ(row.Item("ID_UF"), 0), "(SELECT Wert FROM tblDetails WHERE tblDaten.GUID_Daten=tblDetails.GUID_Daten AND ID_UF=" & NZ(row.Item("ID_UF"), 0) & ")")
                    End Select

                    ' The caption is the user field's own name from tblUserFields, or an empty
                    ' string if that name is null.
                    ColumnCaptions.Add("UserField_" & NZ(row.Item("ID_UF"), 0), NZ(row.Item("UserField"), ""))
                Next row

                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                ' Erweiterung is selected as an empty string literal. FillDataset overwrites it
                ' from ID_AddIn: 6 becomes Brutplatz and 7 becomes Rastplatz.
                _SQLFieldNames.Add("Erweiterung", "''")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                ' FundTyp reads ItemValue through the TabFundTyp alias, which only the Grossvoegel
                ' branch of GetJoinSQL joins.
                _SQLFieldNames.Add("FundTyp", "TabFundTyp.ItemValue")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Qualitaet", "Qualität")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                ColumnCaptions.Add("FundTyp", "FundTyp")
            ' Haselmaus uses the common observation fields plus four counts and Masse. Its joins
            ' match the Haselmaus branch of GetJoinSQL.
            Case clsEnums.eAddInType.Haselmaus
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Datum,Monat,Jahr,Beobachter,Nachweistyp,Reproduktion,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,WeitereBeobachter,Bestimmer,Einheit,Anzahl_Min,Details", ",")
                _AllFields.AddItemsToCollection("AnzahlJuvenil,AnzahlAdult,AnzahlMaennl,AnzahlWeibl", ",")
                _AllFields.AddItemsToCollection("Masse,Änderungsschutz,ID_Qualitaet,Qualitaet,Herkunft,Quelle", ",")

                _SQLFieldNames.Add("WeitereBeobachter", "tblDatenZusatz.WeitereBeobachter")
                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("Beobachter", "tblBeobachter.Beobachter")
                _SQLFieldNames.Add("Bestimmer", "tblBestimmer.Beobachter")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("ID_Qualitaet", "tblDaten.ID_Qualitaet")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("AnzahlJuvenil", "Anzahl juvenil")
                ColumnCaptions.Add("AnzahlAdult", "Anzahl adult")
                ColumnCaptions.Add("AnzahlMaennl", "Anzahl männlich")
                ColumnCaptions.Add("AnzahlWeibl", "Anzahl weiblich")
                ColumnCaptions.Add("Details", "Details zur Anzahl")
                ColumnCaptions.Add("WeitereBeobachter", "Weitere Beobachter")
                ColumnCaptions.Add("Qualitaet", "Qualität")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
            ' Gewoelle is a recording type, so it has no date or observer fields. Kategorie is
            ' unmapped and is selected under its bare name from the tblKategorie join.
            Case clsEnums.eAddInType.Gewoelle
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Anzahl_Min,Einheit,Nachweistyp,Bemerkung", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_Wissenschaftlich,Anzahl_Min,Einheit,Nachweistyp,Bemerkung", ",")
                _AllFields.AddItemsToCollection("ID_Art,ID_Daten,GUID_Daten,Änderungsschutz,Kategorie", ",")

                _SQLFieldNames.Add("Bemerkung", "tblDaten.Bemerkung")
                _SQLFieldNames.Add("GUID_Daten", "tblDaten.GUID_Daten")
                _SQLFieldNames.Add("Änderungsschutz", "TabLockStatus.ItemValue")
                _SQLFieldNames.Add("Art_Deutsch", "tblArten.Art_Deutsch")
                _SQLFieldNames.Add("Art_Wissenschaftlich", "tblArten.Art_Wissenschaftlich")
                _SQLFieldNames.Add("ID_Art", "tblDaten.ID_Art")

                ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                ColumnCaptions.Add("Art_Wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
        End Select
    End Sub

    ''' <summary>
    ''' Builds and runs the main query, then post-processes the first table in a fixed order. It
    ''' fills Erweiterung, relabels negative-record, not-mapped and dummy-species rows, copies
    ''' Fischkataster counts when joins are off, turns lock and aggregate columns into Booleans, and
    ''' disposes the helper DataSet. Each step reads columns the earlier steps leave in place.
    ''' </summary>
    Private Sub FillDataset()
        Dim sbSQL As New StringBuilder
        Dim sbNegativnachweis As New StringBuilder
        Dim sbNichtKartiert As New StringBuilder
        Dim colAggFields As New clsCollection
        Dim colLockFields As New clsCollection
        Dim sGUID_Daten_Str As String
        Dim dsAnzahlFelder As DataSet = Nothing
        Dim rows() As DataRow

        ' Without a connection, the method leaves _Dataset as Nothing, so every later Dataset read
        ' comes back here.
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        '' Aggregierte Felder
        colAggFields.Clear()
        ' Flag_Aggregiert is the only aggregate field. Only the MySQL block at the end of the
        ' method reads this collection.
        colAggFields.AddItemsToCollection("Flag_Aggregiert", ",")

        '' Feldnamen für Felder auf die eine Lock-Status gelegt werden kann
        colLockFields.Clear()
        ' UserField_56 is the only lockable field. It is converted only when the query returns a
        ' column with that name, which only Grossvoegel user fields can produce.
        colLockFields.AddItemsToCollection("UserField_56", ",")

        '' Erzeuge SQL
        sbSQL.Append("SELECT ")
        ' The SELECT list comes first and the FROM/JOIN part second. GetJoinSQL must join every
        ' alias that GetFieldsSQL refers to.
        sbSQL.Append(GetFieldsSQL)
        sbSQL.Append(GetJoinSQL)

        '' Entferne die As wenn MS Access
        ReplaceAsStatements(sbSQL, _App.Database.OLEDBConnection)

        ' The WHERE clause and ORDER BY are appended only after ReplaceAsStatements has run, so
        ' that rewrite never touches them.
        sbSQL.Append(WhereClauseInt)

        Select Case AddInType
            Case clsEnums.eAddInType.Fischkataster
                ' Sorts by species, then puts rows with ID_Einheit other than 9 first. The CASE
                ' gives 9 the value 0 and every other unit 1, and DESC sorts 1 before 0.
                sbSQL.Append(" ORDER BY tblDaten.ID_Art, CASE WHEN tblDaten.ID_Einheit=9 THEN 0 ELSE 1 END DESC")
            Case Else
                If IsUseAufnahme = False Then
                    ' Location-based types list the newest year and date first. Recording types
                    ' other than Fischkataster get no ORDER BY.
                    sbSQL.Append(" ORDER BY tblDaten.Jahr DESC,tblDaten.Datum DESC")
                End If
        End Select

        '' Dataset füllen
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sbSQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        ' A Nothing result means the query produced no DataSet. _Dataset then stays Nothing and no
        ' post-processing runs.
        If _Dataset Is Nothing Then
            Exit Sub
        End If

        Select Case AddInType
            Case clsEnums.eAddInType.Fischkataster
                If IsFischkatasterUseJoins = False Then
                    ' Without joins, all count rows for the same filter are loaded once here, so
                    ' they can be looked up per data row below without a query each time.
                    dsAnzahlFelder = _App.Database.GetDataset("SELECT tblDatenAnzahl.* FROM tblDatenAnzahl INNER JOIN tblDaten ON tblDatenAnzahl.GUID_Daten=tblDaten.GUID_Daten" & WhereClauseInt)
                End If
        End Select

        '' Datentable um Spalte Erweiterung erweitern
        If _Dataset.Tables(0).Columns.Contains("ID_AddIn") = True Then
            ' The column is added only if the query did not return it. For the Grossvoegel types
            ' it already exists, because SetFields maps it to an empty string literal.
            If _Dataset.Tables(0).Columns.Contains("Erweiterung") = False Then
                _Dataset.Tables(0).Columns.Add("Erweiterung", Type.GetType("System.String"))
            End If

            For Each row As DataRow In _Dataset.Tables(0).Rows
                Select Case NZ(row.Item("ID_AddIn"), 0)
                    ' ID_AddIn 6 gives "Brutplatz" and 7 gives "Rastplatz". Any other value leaves
                    ' Erweiterung as it was.
                    Case 6
                        row.Item("Erweiterung") = "Brutplatz"
                    Case 7
                        row.Item("Erweiterung") = "Rastplatz"
                End Select
            Next row
        End If

        '' Dataset bereinigen (Negativnachweis / nicht kartierte Art / Dummyarten)
        For Each row As DataRow In _Dataset.Tables(0).Rows
            '' Negativnachweis
            If _App.NetObjects.Functions.IsNegativNachweis(NZ(row.Item("ID_Art"), 0)) Then
                ' For a negative record, the displayed names are replaced with a prefix plus the
                ' names of the species given in ID_Art_Negativnachweis. Each column is written
                ' only if the result contains it.
                If _Dataset.Tables(0).Columns.Contains("Art_Deutsch") = True Then
                    ' GetFieldsSQL aliases this column as Art_deutsch_Negativ in lower case.
                    ' DataRow name lookup falls back to a case-insensitive match, which is how
                    ' this read finds it.
                    row.Item("Art_Deutsch") = "Kein Nachweis: " & NZ(row.Item("Art_Deutsch_Negativ"), "")
                End If
                If _Dataset.Tables(0).Columns.Contains("Art_Wissenschaftlich") = True Then
                    row.Item("Art_Wissenschaftlich") = "Negativnachweis: " & NZ(row.Item("Art_Wissenschaftlich_Negativ"), "")
                End If
                If _Dataset.Tables(0).Columns.Contains("Autor") = True Then
                    row.Item("Autor") = "Negativnachweis: " & NZ(row.Item("Autor_Negativ"), "")
                End If
                ' Writes "scientific author / German" into a Negativnachweis column, but only when
                ' the query produced such a column.
                If _Dataset.Tables(0).Columns.Contains("Negativnachweis") = True Then
                    sbNegativnachweis.Clear()
                    sbNegativnachweis.Append(NZ(row.Item("Art_Wissenschaftlich_Negativ"), ""))
                    If NZ(row.Item("Autor_Negativ"), "").ToString.Trim <> "" Then
                        sbNegativnachweis.Append(" " & NZ(row.Item("Autor_Negativ"), ""))
                    End If
                    ' The German name is added only when it is not blank and differs from the
                    ' scientific name. For example, names A and B with author C give "A C / B",
                    ' while a blank German name gives "A C". The German side is trimmed but the
                    ' scientific side is not, so trailing spaces count as a difference.
                    If NZ(row.Item("Art_Deutsch_Negativ"), "").ToString.Trim <> NZ(row.Item("Art_Wissenschaftlich_Negativ"), "") _
                                    And NZ(row.Item("Art_Deutsch_Negativ"), "").ToString.Trim <> "" Then
                        sbNegativnachweis.Append(" / " & NZ(row.Item("Art_Deutsch_Negativ"), ""))
                    End If
                    row.Item("Negativnachweis") = sbNegativnachweis.ToString
                End If
                '' Nicht kartiert
            ElseIf _App.NetObjects.Functions.IsNichtKartiert(NZ(row.Item("ID_Art"), 0)) Then
                ' Checked only when the row is not a negative record, so a row gets at most one of
                ' the three relabelings, tested in this order.
                If _Dataset.Tables(0).Columns.Contains("Art_Deutsch") = True Then
                    row.Item("Art_Deutsch") = "Nicht kartierte Art: " & NZ(row.Item("Art_Deutsch_NKartiert"), "")
                End If
                If _Dataset.Tables(0).Columns.Contains("Art_Wissenschaftlich") = True Then
                    row.Item("Art_Wissenschaftlich") = "Nicht kartierte Art: " & NZ(row.Item("Art_Wissenschaftlich_NKartiert"), "")
                End If
                If _Dataset.Tables(0).Columns.Contains("Autor") = True Then
                    row.Item("Autor") = "Nicht kartierte Art: " & NZ(row.Item("Autor_NKartiert"), "")
                End If
                ' Builds the same combined text as the negative-record case from the NKartiert
                ' columns, into a NichtKartiert column when one exists.
                If _Dataset.Tables(0).Columns.Contains("NichtKartiert") = True Then
                    sbNichtKartiert.Clear()
                    sbNichtKartiert.Append(NZ(row.Item("Art_Wissenschaftlich_NKartiert"), ""))
                    If NZ(row.Item("Autor_NKartiert"), "").ToString.Trim <> "" Then
                        sbNichtKartiert.Append(" " & NZ(row.Item("Autor_NKartiert"), ""))
                    End If
                    If NZ(row.Item("Art_Deutsch_NKartiert"), "").ToString.Trim <> NZ(row.Item("Art_Wissenschaftlich_NKartiert"), "") _
                                    And NZ(row.Item("Art_Deutsch_NKartiert"), "").ToString.Trim <> "" Then
                        sbNichtKartiert.Append(" / " & NZ(row.Item("Art_Deutsch_NKartiert"), ""))
                    End If
                    row.Item("NichtKartiert") = sbNichtKartiert.ToString
                End If
                '' Dummyart
            ElseIf _App.NetObjects.Functions.IsDummyArt(NZ(row.Item("ID_Art"), 0)) Then
                ' For dummy species, the text kept in tblDetails under ID_UF=3 is selected as
                ' DummyArt, and that is the name shown. No Autor change is made here.
                If _Dataset.Tables(0).Columns.Contains("Art_Deutsch") = True Then
                    row.Item("Art_Deutsch") = "Nicht eingepflegte Art: " & NZ(row.Item("DummyArt"), "")
                End If
                If _Dataset.Tables(0).Columns.Contains("Art_Wissenschaftlich") = True Then
                    row.Item("Art_Wissenschaftlich") = "Dummy-Art: " & NZ(row.Item("DummyArt"), "")
                End If
            End If
        Next row

        Select Case AddInType
            Case clsEnums.eAddInType.Fischkataster
                If IsFischkatasterUseJoins = False Then
                    For Each row As DataRow In _Dataset.Tables(0).Rows
                        ' The GUID is formatted for a DataTable filter expression for this DBMS,
                        ' so that the string comparison in Select matches the way the DataTable
                        ' holds it.
                        sGUID_Daten_Str = FormatGUID_DataTable(NZ(row.Item("GUID_Daten"), "").ToString, _App.Database.DBMS)
                        For Each kvp As KeyValuePair(Of String, Integer) In _AnzahlFields
                            ' Runs one in-memory Select per data row and count field. With 100
                            ' rows and 12 count fields, that is 1200 filter calls against the
                            ' helper table.
                            rows = dsAnzahlFelder.Tables(0).Select("GUID_Daten='" & sGUID_Daten_Str & "' AND ID_AnzahlTyp=" & kvp.Value)
                            If rows.Count > 0 Then
                                ' Only the first match is used, and only a count above 0 is
                                ' written. A zero or null count leaves the column as the query
                                ' returned it, which is NULL.
                                If CInt(NZ(rows(0).Item("Anzahl"), 0)) > 0 Then
                                    row.Item(kvp.Key) = CInt(NZ(rows(0).Item("Anzahl"), 0))
                                End If
                            End If
                        Next kvp
                    Next row
                End If
        End Select

        ' A DataColumn's type cannot simply be changed on a filled table. Each lock column is
        ' therefore renamed with a _DB suffix and a Boolean column is added under the original
        ' name.
        For a As Integer = 0 To colLockFields.Count - 1
            If _Dataset.Tables(0).Columns.Contains(colLockFields(a)) = True Then
                _Dataset.Tables(0).Columns.Item(colLockFields(a)).ColumnName = colLockFields(a) & "_DB"
                _Dataset.Tables(0).Columns.Add(colLockFields(a), Type.GetType("System.Boolean"))
            End If
        Next a
        If _Dataset IsNot Nothing Then
            For Each row As DataRow In _Dataset.Tables(0).Rows
                For b As Integer = 0 To colLockFields.Count - 1
                    If _Dataset.Tables(0).Columns.Contains(colLockFields(b) & "_DB") = True Then
                        ' Only a stored "1" becomes True. Null (read as "0" through NZ) and every
                        ' other value become False.
                        row.Item(colLockFields(b)) = IIf(NZ(row.Item(colLockFields(b) & "_DB"), "0") = "1", True, False)
                    End If
                Next
            Next row
        End If
        ' Removes the renamed source columns, so only the Boolean column remains under the field
        ' name.
        For c As Integer = 0 To colLockFields.Count - 1
            If _Dataset.Tables(0).Columns.Contains(colLockFields(c) & "_DB") = True Then
                _Dataset.Tables(0).Columns.Remove(colLockFields(c) & "_DB")
            End If
        Next c

        ' The helper table is needed only for the copy above and is disposed before returning. It
        ' is still Nothing for every case except Fischkataster without joins.
        If dsAnzahlFelder IsNot Nothing Then
            dsAnzahlFelder.Dispose()
        End If
        dsAnzahlFelder = Nothing

        ' Only MySQL gets the aggregate conversion, using the same rename, add and remove steps as
        ' the lock fields.
        Select Case DBMS(_App.Database.OLEDBConnection)
            Case Enums.eDBMS.eMySQL
                If _Dataset IsNot Nothing Then
                    For a As Integer = 0 To colAggFields.Count - 1
                        If _Dataset.Tables(0).Columns.Contains(colAggFields(a)) = True Then
                            _Dataset.Tables(0).Columns.Item(colAggFields(a)).ColumnName = colAggFields(a) & "_DB"
                            _Dataset.Tables(0).Columns.Add(colAggFields(a), Type.GetType("System.Boolean"))
                        End If
                    Next a

                    For Each row As DataRow In _Dataset.Tables(0).Rows
                        For b As Integer = 0 To colAggFields.Count - 1
                            If _Dataset.Tables(0).Columns.Contains(colAggFields(b) & "_DB") = True Then
                                ' Any non-zero stored value becomes True, and null or 0 becomes
                                ' False.
                                row.Item(colAggFields(b)) = IIf(NZ(row.Item(colAggFields(b) & "_DB"), 0) <> 0, True, False)
                            End If
                        Next b
                    Next row

                    For c As Integer = 0 To colAggFields.Count - 1
                        If _Dataset.Tables(0).Columns.Contains(colAggFields(c) & "_DB") = True Then
                            _Dataset.Tables(0).Columns.Remove(colAggFields(c) & "_DB")
                        End If
                    Next c
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds the FROM part with one fixed join list per add-in type. Each branch joins the aliases
    ''' that GetFieldsSQL always selects: TabLockStatus, TabNegativnachweis, TabNichtKartiert and
    ''' TabDummyArt. For Access, every join after the first is nested in parentheses, and LEFT OUTER
    ''' JOIN is shortened to LEFT JOIN at the end.
    ''' </summary>
    Private Function GetJoinSQL() As String
        Dim sbSQL As New StringBuilder
        Dim sOpenBrackets As String = ""
        Dim sCloseBrackets As String = ""
        Select Case AddInType
            Case clsEnums.eAddInType.Unbekannt
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' Access SQL needs each further join wrapped in parentheses. The
                            ' number of opening brackets must equal the number of joins that are
                            ' prefixed with sCloseBrackets: 14 here, for the joins after
                            ' tblDatenZusatz. Adding or removing a join means changing this count
                            ' too.
                            sOpenBrackets = "((((((((((((((" '14
                            sCloseBrackets = ")"
                    End Select
                End If
                ' On other DBMS both bracket strings stay empty, so the same Append calls produce
                ' plain, unnested joins.
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                ' The first join has no closing bracket, because the innermost bracket around
                ' tblDaten is closed by the second join.
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=TabGenauigkeitAnzahl.ID_URef ")
                ' TabDummyArt is tblDetails restricted to ID_UF=3. GetFieldsSQL selects its Wert
                ' as DummyArt, which FillDataset shows for dummy species.
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Biber
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 16 brackets for the 16 joins after tblDatenZusatz, including
                            ' tblGeometrie.
                            sOpenBrackets = "((((((((((((((((" '16
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                ' Needed only by the Biber location filter in WhereClauseInt, which also matches
                ' tblGeometrie.GUID_Parent.
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Fischotter
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 12 brackets for the 12 joins after tblDatenZusatz.
                            sOpenBrackets = "(((((((((((("
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Fische
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' Fische has no tblDatenZusatz. The first join is tblArten, followed
                            ' by 6 bracketed joins.
                            sOpenBrackets = "((((((" '6
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Fischkataster
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 9 brackets for the fixed joins after tblArten, plus one for each
                            ' count join in _SQLJoins. With 4 count joins this gives 13 opening
                            ' and 13 closing brackets.
                            sOpenBrackets = "(((((((((" '9
                            For i As Integer = 1 To _SQLJoins.Count
                                sOpenBrackets &= "("
                            Next i
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                ' tblDetails restricted to ID_UF=129 is the source of the Grenzlaenge field that
                ' SetFields maps to tblDetails.Wert.
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten=tblDetails.GUID_Daten AND tblDetails.ID_UF=129 ")

                '' Negativnachweis und nicht kartierte Art
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")

                '' Dummyarten
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")

                ' Count joins follow the fixed joins in the order SetFields created them, each
                ' closed by one bracket on Access.
                For Each strJoin As String In _SQLJoins
                    sbSQL.Append(sCloseBrackets & strJoin & " ")
                Next
            Case clsEnums.eAddInType.Fledermaus
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 17 brackets for the 17 joins after tblDatenZusatz.
                            sOpenBrackets = "(((((((((((((((((" '17
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblMaterial ON tblDaten.ID_Material=tblMaterial.ID_Material ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=TabGenauigkeitAnzahl.ID_URef ")
            Case clsEnums.eAddInType.Grossvoegel_Brutplatz, clsEnums.eAddInType.Grossvoegel_Rastplatz
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 13 brackets for the 13 joins after tblDatenZusatz, including
                            ' TabFundTyp.
                            sOpenBrackets = "(((((((((((((" '13
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabFundTyp ON tblDaten.ID_FundTyp=TabFundTyp.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Haselmaus
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 13 brackets for the 13 joins after tblDatenZusatz.
                            sOpenBrackets = "(((((((((((((" '13
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
            Case clsEnums.eAddInType.Gewoelle
                If _App.Database.OLEDBConnection IsNot Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Enums.eDBMS.eAccess
                            ' 9 brackets for the 9 joins after tblDatenZusatz.
                            sOpenBrackets = "(((((((((" '9
                            sCloseBrackets = ")"
                    End Select
                End If
                sbSQL.Append(" FROM " & sOpenBrackets & "tblDaten ")
                sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis = TabNegativnachweis.ID_Art ")
                sbSQL.Append(sCloseBrackets & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert = TabNichtKartiert.ID_Art ")
        End Select

        ' StringBuilder.Replace rewrites every occurrence, including the count joins appended from
        ' _SQLJoins.
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case Enums.eDBMS.eAccess
                    sbSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If

        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' Builds the column list. A fixed prefix of IDs and helper columns comes first, then every
    ''' entry of _AllFields in insertion order, each as "expression AS alias", with the alias quoted
    ''' for the DBMS. Names already in the prefix are skipped, so each alias is produced once.
    ''' </summary>
    Private Function GetFieldsSQL() As String
        Const cAsStr As String = " AS "
        Dim strT As String = "'"
        Dim strTa As String = "'"
        Dim strFieldName As String
        Dim sbSQL As New StringBuilder

        '' Fields with double marks
        Select Case _App.Database.DBMS
            ' Access and SQL Server Compact quote aliases in square brackets. Every other DBMS
            ' quotes them in single quotes.
            Case Enums.eDBMS.eAccess, Enums.eDBMS.eSQLServerCompact
                strT = "["
                strTa = "]"
            Case Else
        End Select

        '' ID_AddIn einbinden
        sbSQL.Append(_App.Database.Schema & "tblDaten.ID_Kategorie AS " & strT & "ID_Kategorie" & strTa)
        ' The prefix always includes ID_AddIn, ID_Art and the negative-record, not-mapped and
        ' dummy helper columns, because FillDataset reads them regardless of the field list.
        sbSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_AddIn AS " & strT & "ID_AddIn" & strTa)
        sbSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art AS " & strT & "ID_Art" & strTa)
        sbSQL.Append(", TabLockStatus.ItemValue AS " & strT & "Änderungsschutz" & strTa)
        sbSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art_Negativnachweis AS " & strT & "ID_Art_Negativnachweis" & strTa)
        sbSQL.Append(", " & _App.Database.Schema & "tblDaten.ID_Art_NichtKartiert AS " & strT & "ID_Art_NichtKartiert" & strTa)
        sbSQL.Append(", TabNegativnachweis.Art_wissenschaftlich AS " & strT & "Art_wissenschaftlich_Negativ" & strTa)
        sbSQL.Append(", TabNegativnachweis.Art_deutsch AS " & strT & "Art_deutsch_Negativ" & strTa)
        sbSQL.Append(", TabNegativnachweis.Autor AS " & strT & "Autor_Negativ" & strTa)
        sbSQL.Append(", TabNichtKartiert.Art_wissenschaftlich AS " & strT & "Art_wissenschaftlich_NKartiert" & strTa)
        sbSQL.Append(", TabNichtKartiert.Art_deutsch AS " & strT & "Art_deutsch_NKartiert" & strTa)
        sbSQL.Append(", TabNichtKartiert.Autor AS " & strT & "Autor_NKartiert" & strTa)
        sbSQL.Append(", TabDummyArt.Wert AS " & strT & "DummyArt" & strTa)

        ' Each field is first turned into its SQL expression. For example, Bemerkung becomes
        ' tblDaten.Bemerkung, while Datum, which has no mapping, stays as the bare column name.
        For a As Integer = 0 To _AllFields.Count - 1
            strFieldName = GetSQLFieldName(_AllFields.Item(a))
            ' The comparison is in lower case, so both the mapped expression and the bare name of
            ' a prefix column are caught whatever their case.
            Select Case strFieldName.Trim.ToLower
                Case "tblDaten.ID_AddIn".ToLower, "ID_AddIn".ToLower,
                     "tblDaten.ID_Kategorie".ToLower, "ID_Kategorie".ToLower,
                     "tblDaten.ID_Art".ToLower, "ID_Art".ToLower,
                     "tblDaten.ID_Art_Negativnachweis".ToLower, "ID_Art_Negativnachweis".ToLower,
                     "tblDaten.ID_Art_NichtKartiert".ToLower, "ID_Art_NichtKartiert".ToLower,
                     "TabLockStatus.ItemValue".ToLower
                    '' Insert dieses Felde, werden an anderer Stelle eingefügt
                Case Else
                    ' The prefix always fills sbSQL, so this test is always true and every field
                    ' is preceded by a comma.
                    If sbSQL.ToString.Trim <> "" Then
                        sbSQL.Append(", ")
                    End If

                    ' An expression that already contains " AS " is appended unchanged. None of
                    ' the mappings that SetFields currently builds contain one.
                    If strFieldName.Contains(cAsStr) Then
                        sbSQL.Append(strFieldName)
                    Else
                        Select Case _AllFields.Item(a)
                            Case Else
                                ' For example, on Access, Bemerkung becomes "tblDaten.Bemerkung AS
                                ' [Bemerkung]". A Fischkataster count without joins becomes "NULL
                                ' AS [10_15]".
                                sbSQL.Append(strFieldName & cAsStr & strT & _AllFields.Item(a) & strTa)
                        End Select
                    End If
            End Select
        Next

        Return sbSQL.ToString
    End Function

    ''' <summary>
    ''' Liefert den Feldnamen im SQL
    ''' </summary>
    ''' <param name="FieldName"></param>
    ''' <returns></returns>
    Public Function GetSQLFieldName(ByVal FieldName As String) As String
        ' The lookup uses the dictionary's default comparer, which is case-sensitive. A name
        ' differing only in case from a key therefore comes back unchanged, as the bare name.
        If _SQLFieldNames.ContainsKey(FieldName) = True Then
            Return _SQLFieldNames.Item(FieldName)
        Else
            Return FieldName
        End If
    End Function

#End Region

End Class
