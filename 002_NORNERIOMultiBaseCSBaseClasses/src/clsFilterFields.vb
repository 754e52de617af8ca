' Builds, caches and looks up the clsFilterField entries that can be offered for one chosen filter
' type, such as observation, place, species, observer or survey data. Setting FilterType, or
' calling FilterFields while no list exists yet, runs FillFilterFields. That method clears the
' list, releases every cached DataSet, and then adds fixed table columns or fields read from the
' database through the lazily filled private DataSet properties. The edition, AppType, DBMS and
' Bundesland of the shared clsApplication decide which fixed fields appear. FilterField then finds
' an entry by ID or caption, and Dispose releases the cached DataSets.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets

''' <summary>
''' Holds one current filter type and its field list at a time; a new type refills the same list
''' object instead of creating another. Construction does no database work: each definition table is
''' read only when a fill needs its DataSet property, and that result lives until the next fill or
''' until Dispose. Every clsFilterField created here gets the same clsApplication reference that was
''' passed to New. Dispose releases whatever DataSets remain from the last fill.
''' </summary>
Public Class clsFilterFields

#Region "Declarations"

''' <summary>
''' Set once in New and never replaced. Every DataSet property uses its NetObjects.Access, Database
''' connection, timeout and transaction, and FillFilterFields reads its Version, Database.DBMS and
''' System.Bundesland to choose fields. Those members are first used at the first fill, not at
''' construction, so a clsApplication that is not yet ready fails only then.
''' </summary>
Private _App As clsApplication
''' <summary>
''' Starts as 0, which matches none of the named members, so the first assignment of any named type
''' to FilterType differs and triggers a fill. It is written only by the last line of
''' FillFilterFields, after the list has been rebuilt; the FilterType setter never assigns it
''' directly. If FilterFields() is called before any type is set, the fill runs with 0, no Case
''' matches, the list stays empty and 0 is stored again.
''' </summary>
Private _FilterType As eFilterType = 0
''' <summary>
''' Nothing until the first fill; after that the same List instance is kept and only cleared and
''' refilled. A reference returned earlier by FilterFields() therefore shows the entries of
''' whichever type was filled last. FilterField reads this field directly and never triggers a fill
''' itself.
''' </summary>
Private _FilterFields As List(Of clsFilterField) = Nothing
''' <summary>
''' Cache for the place detail definitions from tblGeometrieZusatzinfo, read by the Orte_Details
''' case. This field and the other DataSet fields below are filled on first access by their property
''' and reset to Nothing by DisposeDatasets.
''' </summary>
Private _DatasetDetailFields_Orte As DataSet = Nothing
''' <summary>
''' Cache of the distinct UserItem names stored in tblDetails under ID_UF=0; the
''' Beobachtungen_Details case turns each name into a text choice field without an ID_Field.
''' </summary>
Private _DatasetDetailFields_Beobachtungen As DataSet = Nothing
''' <summary>
''' Cache of the visible tblUserRefList entries for ID_UF=119, which the Beobachtungen_Anzahlen case
''' appends after its nine fixed count columns.
''' </summary>
Private _DatasetAnzahlFields_Beobachtungen As DataSet = Nothing
''' <summary>
''' Cache of the tblUserFields rows marked as filter and detail fields; the Beobachtungen_Details
''' case adds them after the tblDetails names, each with the caption suffix " (VD)".
''' </summary>
Private _DatasetDetailFieldsUser_Beobachtungen As DataSet = Nothing
''' <summary>
''' Cache of the species profile detail types from tblArtenDetailTyp, which the Arten_Steckbrief
''' case filters by Bundesland.
''' </summary>
Private _DatasetDetailFields_Artensteckbrief As DataSet = Nothing
''' <summary>
''' Cache of the tblArtenPhaenogrammTyp rows; it is released together with the other caches by
''' DisposeDatasets.
''' </summary>
Private _DatasetDetailFields_Paenogramm As DataSet = Nothing
''' <summary>
''' Cache of the monitoring parameters read by the Beobachtungen_Monitoring_Daten case.
''' </summary>
Private _DatasetMonitoringFields_Beobachtungen As DataSet = Nothing
''' <summary>
''' Cache of the tblUserFields rows flagged for survey details, read by the Aufnahme_Details case.
''' </summary>
Private _DatasetDetailFields_Aufnahmen As DataSet = Nothing

''' <summary>
''' Members are numbered in blocks of ten per subject: places from 1, observations from 11, species
''' from 21, multi-value sets from 31, observers from 41 and surveys from 51. Because each block
''' opens with an explicit value, adding a member at the end of one block leaves the values of the
''' next block unchanged, while inserting a member inside a block shifts the implicit members after
''' it. Only some members have a Case in FillFilterFields; any other value gives an empty field
''' list.
''' </summary>
Public Enum eFilterType
    Orte_Standard = 1
    Orte_Details
    Orte_Ortstypen
    Orte_Spatial_Geometry
    Orte_Spatial_Rect
    Orte_Query_Builder
    Orte_Regionen

    Beobachtungen_Standard = 11
    Beobachtungen_Details
    ''' <summary>
    ''' The explicit 14 leaves 13 without a member, so Beobachtungen_Details is 12 and the members
    ''' from here to Beobachtungen_Anzahlen take 14 to 19.
    ''' </summary>
    Beobachtungen_Spatial_Rect = 14
    Beobachtungen_Query_Builder
    Beobachtungen_Spatial_Query
    Beobachtungen_Raeumliche_Einheiten_Query
    Beobachtungen_Monitoring_Daten
    Beobachtungen_Anzahlen

    Arten_Standard = 21
    Arten_Steckbrief
    Arten_Steckbrief_Memos
    Arten_Phänogramm
    Arten_Query_Builder

    ''' <summary>
    ''' The three multi-value members take 31, 32 and 33; FillFilterFields has cases for
    ''' BatBase_MultiValues and BirdBase_MultiValues.
    ''' </summary>
    Beobachtungen_MultiValues = 31
    BatBase_MultiValues
    BirdBase_MultiValues

    Beobachter_Standard = 41
    Beobachter_Query_Builder

    ''' <summary>
    ''' Aufnahme_Standard is 51, so Aufnahme_ArtDetails is 55, and the ft members after it, which
    ''' have no explicit values, become 56 to 59; adding a survey member before them changes their
    ''' values.
    ''' </summary>
    Aufnahme_Standard = 51
    Aufnahme_Details
    Aufnahme_Schutzgebiet
    Aufnahme_Art
    Aufnahme_ArtDetails
    ''' <summary>Filter assistants the master data page names for types of another program version (not reached).</summary>
    ftTaxon
    ftTaxonMemo
    ftPhaenogramm
    ftFreierBuchungstext
End Enum

''' <summary>
''' Reading returns the type of the last completed fill. Setting a different value rebuilds the
''' field list at once, including any database reads. Setting the current value again does nothing,
''' so it does not reload changed definitions from the database. The new value is stored by
''' FillFilterFields itself, so if a fill throws, the old type remains while the list has already
''' been cleared.
''' </summary>
Public Property FilterType As eFilterType
    Get
        Return _FilterType
    End Get
    Set(ByVal value As eFilterType)
        If value <> _FilterType Then FillFilterFields(value)
    End Set
End Property

''' <summary>
''' Maps the current type to a German label. Sixteen members have their own text; all others, and
''' the value 0 before any fill, fall to "Andere Daten". For example, Orte_Spatial_Rect,
''' Aufnahme_Schutzgebiet and ftTaxon all give "Andere Daten", while Beobachtungen_Anzahlen gives
''' "weitere Anzahlfelder". Because it selects on the property, the label follows _FilterType and
''' changes only after a fill has finished.
''' </summary>
Public ReadOnly Property FilterType_Text As String
    Get
        Select Case FilterType
            Case eFilterType.Orte_Details
                Return "Ortsdetails"
            Case eFilterType.Orte_Standard
                Return "Ortsdaten"
            Case eFilterType.Orte_Ortstypen
                Return "Ortstypen"
            Case eFilterType.Beobachtungen_Standard
                Return "Beobachtungsdaten"
            Case eFilterType.Beobachtungen_Details
                Return "Zusatzfelder"
            Case eFilterType.Beobachtungen_Monitoring_Daten
                Return "Monitoringdaten"
            Case eFilterType.Beobachtungen_Anzahlen
                Return "weitere Anzahlfelder"
            Case eFilterType.Arten_Standard
                Return "Artdaten"
            Case eFilterType.Arten_Steckbrief
                Return "Artensteckbriefdaten"
            Case eFilterType.Arten_Steckbrief_Memos
                Return "Artensteckbriefdaten (Memo)"
            Case eFilterType.BatBase_MultiValues
                Return "BatBase (Mehrfachauswahl)"
            Case eFilterType.Beobachtungen_MultiValues
                Return "Beobachtungsdaten (Mehrfachauswahl)"
            Case eFilterType.BirdBase_MultiValues
                Return "BirdBase (Mehrfachauswahl)"
            Case eFilterType.Beobachter_Standard
                Return "Beobachterdaten"
            Case eFilterType.Aufnahme_Standard
                Return "Aufnahmedaten"
            Case eFilterType.Aufnahme_Details
                Return "Aufnahmedetails"
            Case Else
                Return "Andere Daten"
        End Select
    End Get
End Property

''' <summary>
''' Runs the query only while the cache field is Nothing and keeps the result until DisposeDatasets
''' clears it; the other DataSet properties follow the same pattern. The listed ID_Referenz values
''' are left out of the species profile fields. If GetDataSet returns Nothing, the field stays
''' Nothing, the next read queries again, and the Arten_Steckbrief case adds no fields because it
''' tests for Nothing.
''' </summary>
Private ReadOnly Property DatasetDetailFields_Artensteckbrief As DataSet
    Get
        If _DatasetDetailFields_Artensteckbrief Is Nothing Then _DatasetDetailFields_Artensteckbrief = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetailTyp WHERE ID_Referenz NOT IN (3,47,51,52,53,55,57)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFields_Artensteckbrief
    End Get
End Property

''' <summary>
''' Same lazy pattern for every row of tblArtenPhaenogrammTyp; the result is released together with
''' the other caches.
''' </summary>
Private ReadOnly Property DatasetDetailFields_Paenogramm As DataSet
    Get
        If _DatasetDetailFields_Paenogramm Is Nothing Then _DatasetDetailFields_Paenogramm = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenPhaenogrammTyp", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFields_Paenogramm
    End Get
End Property

''' <summary>
''' Loads only parameters not flagged as deleted that also occur at least once in
''' tblMonitoringDaten, so a parameter that is defined but has never been recorded gives no filter
''' field. The rows must supply ID_MonitoringTyp, Parameter, ID_DatenTyp and ID_Parameter, which the
''' monitoring case of FillFilterFields reads.
''' </summary>
Private ReadOnly Property DatasetMonitoringFields_Beobachtungen As DataSet
    Get
        If _DatasetMonitoringFields_Beobachtungen Is Nothing Then _DatasetMonitoringFields_Beobachtungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringParameter WHERE Flag_Deleted=0 AND ID_Parameter IN (SELECT DISTINCT ID_Parameter FROM tblMonitoringDaten)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetMonitoringFields_Beobachtungen
    End Get
End Property

''' <summary>
''' Selects user fields with both Flag_FilterField and Flag_Details set to 1, except ID_UF 4 and 5;
''' the rows must supply ID_DT, UserField and ID_UF. DatasetDetailFields_Aufnahmen queries the same
''' table with a different flag, and the two results are cached separately.
''' </summary>
Private ReadOnly Property DatasetDetailFieldsUser_Beobachtungen As DataSet
    Get
        If _DatasetDetailFieldsUser_Beobachtungen Is Nothing Then _DatasetDetailFieldsUser_Beobachtungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE Flag_FilterField=1 AND Flag_Details=1 AND NOT ID_UF IN (4,5)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFieldsUser_Beobachtungen
    End Get
End Property

''' <summary>
''' Selects the user fields flagged for survey details. Unlike the observation query it does not
''' test Flag_FilterField, so every flagged field whose ID_DT code the Aufnahme_Details case handles
''' becomes filterable.
''' </summary>
Private ReadOnly Property DatasetDetailFields_Aufnahmen As DataSet
    Get
        If _DatasetDetailFields_Aufnahmen Is Nothing Then _DatasetDetailFields_Aufnahmen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblUserFields WHERE Flag_AufnahmeDetails=1", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFields_Aufnahmen
    End Get
End Property

''' <summary>
''' Returns one column, UserItem, holding each distinct name stored in tblDetails under ID_UF=0;
''' repeated names collapse, so a name used in many records yields one field.
''' </summary>
Private ReadOnly Property DatasetDetailFields_Beobachtungen As DataSet
    Get
        If _DatasetDetailFields_Beobachtungen Is Nothing Then _DatasetDetailFields_Beobachtungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT DISTINCT(UserItem) AS UserItem FROM tblDetails WHERE ID_UF=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFields_Beobachtungen
    End Get
End Property

''' <summary>
''' Returns three aliased columns, ID_URef, ItemValue and Description, of the visible list entries
''' for user field 119. FillFilterFields reads only ID_URef and ItemValue.
''' </summary>
Private ReadOnly Property DatasetAnzahlFields_Beobachtungen As DataSet
    Get
        If _DatasetAnzahlFields_Beobachtungen Is Nothing Then _DatasetAnzahlFields_Beobachtungen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_URef AS ID_URef, ItemValue AS ItemValue, Description AS Description FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=119", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetAnzahlFields_Beobachtungen
    End Get
End Property

''' <summary>
''' Reads every place detail definition except those with ID_Datentyp 99; the rows must supply
''' ID_Datentyp, Kategorie, Kriterium and ID_Zusatzinfo.
''' </summary>
Private ReadOnly Property DatasetDetailFields_Orte As DataSet
    Get
        If _DatasetDetailFields_Orte Is Nothing Then _DatasetDetailFields_Orte = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieZusatzinfo WHERE NOT ID_Datentyp IN (99)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        Return _DatasetDetailFields_Orte
    End Get
End Property

#End Region

''' <summary>
''' Only stores the application; no list and no query are built here. The list stays Nothing until
''' FilterType is set or FilterFields() is called, so FilterField must not be the first call after
''' construction.
''' </summary>
Public Sub New(ByVal Application As clsApplication)
    _App = Application
    DisposeDatasets()
End Sub

''' <summary>
''' Releases every cached DataSet and resets its field, so the next read of the matching property
''' queries the database again. On each line both statements after Then belong to the single-line
''' If, so a field is set to Nothing only when it was just disposed. Each field is tested first, so
''' a second call in a row finds only Nothing and does nothing.
''' </summary>
Private Sub DisposeDatasets()
    If _DatasetDetailFields_Orte IsNot Nothing Then _DatasetDetailFields_Orte.Dispose() : _DatasetDetailFields_Orte = Nothing
    If _DatasetDetailFields_Beobachtungen IsNot Nothing Then _DatasetDetailFields_Beobachtungen.Dispose() : _DatasetDetailFields_Beobachtungen = Nothing
    If _DatasetAnzahlFields_Beobachtungen IsNot Nothing Then _DatasetAnzahlFields_Beobachtungen.Dispose() : _DatasetAnzahlFields_Beobachtungen = Nothing
    If _DatasetDetailFieldsUser_Beobachtungen IsNot Nothing Then _DatasetDetailFieldsUser_Beobachtungen.Dispose() : _DatasetDetailFieldsUser_Beobachtungen = Nothing
    If _DatasetDetailFields_Paenogramm IsNot Nothing Then _DatasetDetailFields_Paenogramm.Dispose() : _DatasetDetailFields_Paenogramm = Nothing
    If _DatasetDetailFields_Artensteckbrief IsNot Nothing Then _DatasetDetailFields_Artensteckbrief.Dispose() : _DatasetDetailFields_Artensteckbrief = Nothing
    If _DatasetMonitoringFields_Beobachtungen IsNot Nothing Then _DatasetMonitoringFields_Beobachtungen.Dispose() : _DatasetMonitoringFields_Beobachtungen = Nothing
    If _DatasetDetailFields_Aufnahmen IsNot Nothing Then _DatasetDetailFields_Aufnahmen.Dispose() : _DatasetDetailFields_Aufnahmen = Nothing
End Sub

''' <summary>
''' Returns the live list, filling it first only when it has never been built. An empty list counts
''' as built and is returned as it is, without a new fill. Before any type is set, the fill runs
''' with 0 and yields an empty list; since 0 is then stored again, a later assignment of a named
''' type to FilterType still triggers a real fill.
''' </summary>
Public Function FilterFields() As List(Of clsFilterField)
    If _FilterFields Is Nothing Then FillFilterFields(FilterType)
    Return _FilterFields
End Function

''' <summary>
''' Returns the first entry whose ID_Field or caption matches, or Nothing when none does. Both sides
''' are trimmed and lowered before comparing, so "  datum " finds "Datum". When IsNumber accepts the
''' text, the entry's ID_Field is compared with CInt of it before its caption, so the entry earliest
''' in the list wins: "119" matches an entry with that ID before a later one whose caption reads
''' "119". Throws if no fill has happened yet or Caption is Nothing.
''' </summary>
Public Function FilterField(ByVal Caption As String) As clsFilterField
    For I As Integer = 0 To _FilterFields.Count - 1
        ' The numeric test is repeated for each entry; when IsNumber rejects the text, CInt is
        ' never reached, so a non-numeric caption cannot fail in the conversion.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Caption.Trim.ToLower) Then
            If _FilterFields(I).ID_Field = CInt(Caption.Trim.ToLower) Then Return _FilterFields(I)
        End If
        ' Compares captions, not FieldName, because several entries share one FieldName, such as
        ' the seven species-group fields on tblDaten.ID_Art, and only their captions tell them
        ' apart.
        If _FilterFields(I).Caption.Trim.ToLower = Caption.Trim.ToLower Then Return _FilterFields(I)
    Next
    Return Nothing
End Function

''' <summary>
''' Rebuilds the list for the given type. The parameter shadows the FilterType property inside this
''' method, so every FilterType here is the argument, and _FilterType changes only on the last line.
''' Each case adds fields in a fixed order; edition, AppType, DBMS and Bundesland add or skip
''' groups, and the cases backed by the database read their DataSet property after the caches were
''' released, so each fill sees the current definitions.
''' </summary>
Private Sub FillFilterFields(ByVal FilterType As eFilterType)
    ' Scratch caption shared by the monitoring and species profile cases; it is reassigned before
    ' each use.
    Dim strCaption As String

    ' Keeps the existing List instance when there is one, so callers already holding it see the
    ' new entries rather than a detached old list.
    If _FilterFields Is Nothing Then _FilterFields = New List(Of clsFilterField) Else _FilterFields.Clear()
    ' Releasing the caches before the Select forces fresh queries for whichever DataSet property
    ' the chosen case reads; without it a type filled again later would reuse the definitions read
    ' at its first fill.
    DisposeDatasets()

    ' Types without a Case here, such as the spatial, query-builder and region members,
    ' Beobachtungen_MultiValues, the Aufnahme members other than Standard and Details, and the ft
    ' members, leave the list empty but are still stored as the current type.
    Select Case FilterType
        ' Two sources: first every distinct tblDetails name becomes a text choice field with no
        ' ID_Field, then each user field becomes a typed field whose caption ends in " (VD)". The
        ' suffix keeps a user field apart from a tblDetails name with the same text, which matters
        ' because FilterField searches by caption. A Nothing DataSet skips only its own source.
        Case eFilterType.Beobachtungen_Details
            If DatasetDetailFields_Beobachtungen IsNot Nothing Then
                ' FieldName and Caption get the same UserItem text; CStr throws
                ' InvalidCastException on a DBNull UserItem, which ends the fill with the list
                ' partly built.
                For Each Row As DataRow In DatasetDetailFields_Beobachtungen.Tables(0).Rows
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserItem")), .Caption = CStr(Row.Item("UserItem")), .DataType = eDataType.eAuswahlText})
                Next
            End If
            If DatasetDetailFieldsUser_Beobachtungen IsNot Nothing Then
                For Each Row As DataRow In DatasetDetailFieldsUser_Beobachtungen.Tables(0).Rows
                    ' The ID_DT code selects the eDataType: 1 text, 2 integer, 3 double, 5, 7, 13
                    ' and 14 text, 9 boolean, 11 ID choice. A row with any other code adds no
                    ' entry. DataType is declared As Object, so each comparison with a number is
                    ' resolved at run time.
                    Dim DataType As Object = clsGlobalFunctions.NZ(Row.Item("ID_DT"), 0)
                    If DataType = 1 Then '-- Text
                        ' FieldName is the bare user field name, Caption adds " (VD)", and
                        ' ID_Field carries the ID_UF value so that FilterField can also find the
                        ' entry by number. For example, a row with UserField "Wetter", ID_DT 1 and
                        ' ID_UF 30 gives a text field captioned "Wetter (VD)", found by "wetter
                        ' (vd)" and, when IsNumber accepts it, by "30".
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 2 Then '-- Zahl (Ganzzahl)
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eInteger, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 3 Then '-- Zahl (Dezimalzahl)
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eDouble, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 5 Then '-- Auswahlfeld (Text)
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 7 Then '-- Weiterer Text
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 9 Then '-- Ja/nein-Feld
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eBoolean, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 11 Then '-- Referenzfeld
                        ' Code 11 becomes an ID choice field without a DatasetType, unlike the
                        ' fixed choice fields further down, so the entry names no lookup list of
                        ' its own; only ID_Field ties it to its user field.
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eAuswahlID, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 13 Then '-- Kommentar-Feld
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 14 Then '-- Artikelnummer
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = Row.Item("UserField") & " (VD)", .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    End If
                Next
            End If

        ' Nine fixed count columns of tblDaten always come first, followed by one integer field
        ' per visible reference list entry. Only the dynamic entries get an ID_Field, taken from
        ' ID_URef. If the reference list read returns Nothing, the case still provides the nine
        ' fixed fields.
        Case eFilterType.Beobachtungen_Anzahlen
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlJuvenil", .Caption = "Anzahl juvenil", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlAdult", .Caption = "Anzahl adult", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlTFJuvenil", .Caption = "Anzahl juvenil (Totfund)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlTFAdult", .Caption = "Anzahl adult (Totfund)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlWFMaennl", .Caption = "Anzahl männlich (Wiederfunde)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlWFWeibl", .Caption = "Anzahl weiblich (Wiederfunde)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlGeschJuvenil", .Caption = "Anzahl juvenil (geschätzt)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlGeschAdult", .Caption = "Anzahl adult (geschätzt)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = "tblDaten.AnzahlGeschGesamt", .Caption = "Anzahl gesamt (geschätzt)", .DataType = eDataType.eInteger})
            If DatasetAnzahlFields_Beobachtungen IsNot Nothing Then
                For Each ZeileP As DataRow In DatasetAnzahlFields_Beobachtungen.Tables(0).Rows
                    ' ItemValue serves as both FieldName and Caption. ID_URef goes through CInt
                    ' directly and ItemValue through CStr, so a DBNull in either column throws and
                    ' ends the fill with the list partly built.
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Anzahlen, .FieldName = CStr(ZeileP.Item("ItemValue")), .Caption = CStr(ZeileP.Item("ItemValue")), .ID_Field = CInt(ZeileP.Item("ID_URef")), .DataType = eDataType.eInteger})
                Next
            End If

        ' Each parameter becomes one field captioned with its monitoring type caption, a colon and
        ' the parameter name. For example, a type caption "Tagfalter" with the Parameter "
        ' Blütenbesuch " gives "Tagfalter: Blütenbesuch". Rows whose type caption is blank are
        ' skipped before their data type is looked at.
        Case eFilterType.Beobachtungen_Monitoring_Daten
            If DatasetMonitoringFields_Beobachtungen IsNot Nothing Then
                For Each Row As DataRow In DatasetMonitoringFields_Beobachtungen.Tables(0).Rows
                    ' The type ID is passed as an Integer; the returned caption is trimmed only
                    ' for the blank test below, and the untrimmed text is what goes into the
                    ' caption.
                    strCaption = _App.NetObjects.Functions.GetMonitoringTypCaption(CInt(clsGlobalFunctions.NZ(Row.Item("ID_MonitoringTyp"), 0)))
                    ' Continue For skips the rest of this row, so such a parameter adds no entry,
                    ' whatever its data type.
                    If strCaption.Trim = "" Then Continue For
                    ' Only the parameter part is trimmed; FieldName below takes Parameter
                    ' untrimmed, so caption and field name can differ by surrounding spaces.
                    strCaption &= ": " & clsGlobalFunctions.NZ(Row.Item("Parameter"), "").ToString.Trim
                    Dim DataType As Object = clsGlobalFunctions.NZ(Row.Item("ID_DatenTyp"), 0)
                    ' This table has its own code numbering: 1, 2, 6 and 7 give ID choice, 3 text,
                    ' 4 double, 5 and 8 boolean, and any other code skips the row. It differs from
                    ' the ID_DT codes of tblUserFields, where 3 means double, so the two mappings
                    ' cannot be shared.
                    If DataType = 1 OrElse DataType = 2 OrElse DataType = 6 OrElse DataType = 7 Then
                        ' ID_Field is the parameter ID, which ties the entry to its monitoring
                        ' parameter rather than to a table column.
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Monitoring_Daten, .FieldName = CStr(Row.Item("Parameter")), .Caption = strCaption, .DataType = eDataType.eAuswahlID, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Parameter"), 0))})
                    ElseIf DataType = 3 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Monitoring_Daten, .FieldName = CStr(Row.Item("Parameter")), .Caption = strCaption, .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Parameter"), 0))})
                    ElseIf DataType = 4 Then '-- Zahl (Dezimalzahl)
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Monitoring_Daten, .FieldName = CStr(Row.Item("Parameter")), .Caption = strCaption, .DataType = eDataType.eDouble, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Parameter"), 0))})
                    ElseIf DataType = 5 OrElse DataType = 8 Then '-- Ja/nein-Feld
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Monitoring_Daten, .FieldName = CStr(Row.Item("Parameter")), .Caption = strCaption, .DataType = eDataType.eBoolean, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Parameter"), 0))})
                    End If
                Next
            End If

        ' The largest case. Thirty fields are always added; then an AppType above 200 adds
        ' correction element fields, the DBMS picks the filter mark columns, the edition picks one
        ' of two blocks, server databases add range fields, and editions other than BirdBase add
        ' species-group fields. Example counts: Access, not BirdBase, AppType 200 or less gives
        ' 30+1+42+21 = 94 fields; SQL Server, BirdBase, AppType 201 gives 30+3+2+17+8 = 60.
        Case eFilterType.Beobachtungen_Standard
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Daten", .Caption = "ID_Daten", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Ortsbezeichnung", .Caption = "Ortsbezeichnung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.xWGS84", .Caption = "xWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.yWGS84", .Caption = "yWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Toleranz", .Caption = "Toleranz", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Toleranz})
            ' tblDaten.GUID_Ort appears twice, as "Ortszuordnung" with the place choice list and
            ' as "GUID_Ort" with plain GUID input; only the captions separate them.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Ort", .Caption = "Ortszuordnung", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Orte})
            ' RefFieldName points at a column of the referenced table, here
            ' tblBeobachter.Beobachter; only some choice fields set it, for example Herkunft and
            ' Qualität do, while Toleranz and Ortszuordnung do not.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Beobachter", .RefFieldName = "tblBeobachter.Beobachter", .Caption = "Beobachter", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Daten", .Caption = "GUID_Daten", .DataType = eDataType.eGUID})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Ort", .Caption = "GUID_Ort", .DataType = eDataType.eGUID})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Bemerkung", .Caption = "Bemerkung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Herkunft", .RefFieldName = "tblHerkunft.Herkunft", .Caption = "Herkunft", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Herkunft})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Qualitaet", .RefFieldName = "tblQualitaet.Qualitaet", .Caption = "Qualität", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Qualitaet})
            ' The date columns Datum, Date_Create, Date_Insert and Date_Changed are typed
            ' eMultiValuesInteger here, whereas the multi-value cases further down type the same
            ' columns as eMultiValuesDate.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Datum", .Caption = "Datum", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Date_Create", .Caption = "Erstellungsdatum", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Date_Insert", .Caption = "Einfügedatum", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Date_Changed", .Caption = "Änderungsdatum", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Jahr", .Caption = "Jahr", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Monat", .Caption = "Monat", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.Aktenzeichen", .Caption = "Aktenzeichen", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_GenauigkeitDatum", .Caption = "Genauigkeit (Datum)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.GenauigkeitDatum})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Flag_Export", .Caption = "Export", .DataType = eDataType.eBoolean})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Flag_LastImport", .Caption = "Letzter Import", .DataType = eDataType.eBoolean})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Alter", .Caption = "Alter", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Alter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Substrat", .Caption = "Substrat", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Substrat})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Substratzustand", .Caption = "Substratzustand", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Substratzustand})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Deckungsgrad", .Caption = "Deckungsgrad", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Deckungsgrad})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Traegerbaum", .Caption = "Trägerbaum", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Traegerbaeume})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_User", .RefFieldName = "tblUser.UserName", .Caption = "Besitzer", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Benutzer})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Creator", .RefFieldName = "tblErsteller.UserName", .Caption = "Ersteller", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Benutzer})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Allochthonie", .Caption = "Allochthonie", .DataType = eDataType.eBoolean})
            ' An AppType above 200 adds correction element fields. Their FieldName is a complete
            ' IN-subquery condition on tblDaten.GUID_Daten rather than a column name; the first
            ' two are eNoValue and take no input value.
            If _App.Version.AppType > 200 Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Daten IN (SELECT tblKorrekturElemente.GUID_Daten FROM tblKorrekturElemente)", .Caption = "Korrekturelement vorhanden", .DataType = eDataType.eNoValue})
                ' Differs from the previous entry only by leaving out correction elements whose
                ' ID_Status is 2, and carries its own caption ending in "(aktiv)".
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Daten IN (SELECT tblKorrekturElemente.GUID_Daten FROM tblKorrekturElemente WHERE tblKorrekturElemente.ID_Status <> 2)", .Caption = "Korrekturelement vorhanden (aktiv)", .DataType = eDataType.eNoValue})
                ' Contains the literal marker #VALUE# where a status ID is expected; nothing in
                ' this class replaces it, and the status choices come from the
                ' KorrekturElementStatus list.
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Daten IN (SELECT tblKorrekturElemente.GUID_Daten FROM tblKorrekturElemente WHERE tblKorrekturElemente.ID_Status=#VALUE#)", .Caption = "Korrekturelement (Status)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.KorrekturElementStatus})
            End If
            ' Access keeps the filter mark in tblDaten.Flag_Filter and gets one field; every other
            ' DBMS reads tblFilter.Flag_Filter and also offers the place mark from tblFilterOrte,
            ' so the caption "Filtermarkierung" stands for a different column depending on the
            ' database.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Flag_Filter", .Caption = "Filtermarkierung", .DataType = eDataType.eBoolean})
                Case Else
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblFilter.Flag_Filter", .Caption = "Filtermarkierung", .DataType = eDataType.eBoolean})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblFilterOrte.Flag_Filter", .Caption = "Filtermarkierung (Orte)", .DataType = eDataType.eBoolean})
            End Select
            ' Editions other than BirdBase get 42 more observation fields, covering counts, grid
            ' and LAEA codes, height, lookup lists and measurements; BirdBase gets 17 ringing
            ' fields instead. "Gewicht" on tblDaten.Masse is in both blocks, so every edition has
            ' it, at a different position in the list.
            If _App.Version.AppEdition <> eAppEdition.BirdBase Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Datum_GeprueftAm", .Caption = "Geprüft am", .DataType = eDataType.eMultiValuesInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Details", .Caption = "Details zur Anzahl", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Anzahl_Min", .Caption = "Anzahl", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Anzahl_Max", .Caption = "Anzahl (Maximum)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.AnzahlMaennl", .Caption = "Anzahl (männlich)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.AnzahlWeibl", .Caption = "Anzahl (weiblich)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.AnzahlBluehend", .Caption = "Anzahl (blühend)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.AnzahlNichtBluehend", .Caption = "Anzahl (nicht blühend)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.MTB", .Caption = "MTB", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.MTBQ", .Caption = "MTBQ", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Raster", .Caption = "Raster", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.LAEACellCode", .Caption = "LAEACellCode (10 km)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.LAEARaster", .Caption = "LAEARaster (10 km)", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.LAEA1CellCode", .Caption = "LAEACellCode (1 km)", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Hoehe", .Caption = "Höhe", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Biotop", .Caption = "Biotop", .DataType = eDataType.eAuswahlText, .DatasetType = eComboDatasetTyp.Biotop})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Region", .Caption = "Region", .DataType = eDataType.eAuswahlText, .DatasetType = eComboDatasetTyp.Region})
                ' Bestimmer and Geprüft von use the same Beobachter choice list but different
                ' RefFieldName aliases, tblBestimmer and tblGeprueftVon, each pointing at a
                ' Beobachter column.
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Bestimmer", .RefFieldName = "tblBestimmer.Beobachter", .Caption = "Bestimmer", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_GeprueftVon", .RefFieldName = "tblGeprueftVon.Beobachter", .Caption = "Geprüft von", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Geprueft_Info", .Caption = "Geprüft (Info)", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_AddIn", .Caption = "Erweiterung", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Zusatzmodule})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Atlas", .RefFieldName = "tblAtlas.Atlas", .Caption = "Atlas", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Atlas})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Einheit", .RefFieldName = "tblEinheiten.Einheit", .Caption = "Einheit", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Einheit})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Herausgabegenauigkeit", .Caption = "Herausgabegenauigkeit", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Herausgabe})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Nachweistyp", .RefFieldName = "tblNachweistyp.Nachweistyp", .Caption = "Nachweistyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweistyp})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Quartiertyp", .RefFieldName = "tblQuartiertyp.Quartiertyp", .Caption = "Quartiertyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Quartiertyp})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Revierstatus", .RefFieldName = "tblRevierstatus.Revierstatus", .Caption = "Revierstatus", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Revierstatus})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Besatz", .RefFieldName = "tblBesatz.Besatz", .Caption = "Besatz", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Besatz})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Reproduktion", .RefFieldName = "tblReproduktion.Reproduktion", .Caption = "Reproduktion", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Reproduktion})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.GUID_Sammlung", .RefFieldName = "tblSammlung.Sammlung", .Caption = "Sammlung", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Sammlung})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Verhalten", .RefFieldName = "tblVerhalten.Verhalten", .Caption = "Verhalten", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Verhalten})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Verwendung", .Caption = "Verwendung", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Verwendung})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.WeitereBeobachter", .Caption = "Weitere Beobachter", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.Formular_ID", .Caption = "Formular-ID", .DataType = eDataType.eAuswahlText, .DatasetType = eComboDatasetTyp.Formular_ID})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Erfassungsname", .Caption = "Erfassungsname", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Merkmal", .Caption = "Merkmal", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Quelle", .Caption = "Quelle", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.LenUnterarm", .Caption = "Länge (Unterarm)", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Len5Finger", .Caption = "Länge (5.Finger)", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.LenDaumen", .Caption = "Länge (Daumen)", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Masse", .Caption = "Gewicht", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.Durchgang", .Caption = "Durchgang", .DataType = eDataType.eInteger})
            Else
                ' In BirdBase the species field uses only the bird list and sets ID_Kategorie 4,
                ' which the species-group fields of the other editions further down do not set.
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel, .ID_Kategorie = 4})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_FundTyp", .Caption = "FundTyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.FundTyp})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Fundzustand", .Caption = "Fundzustand", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_Fundzustand})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Bearbeitungsstatus", .Caption = "Bearbeitungsstatus", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_Bearbeitungsstatus})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Fundursache", .Caption = "Fundursache", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_Fundursache})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Fundstatus", .Caption = "Fundstatus", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_Fundstatus})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_BStatus_1", .Caption = "BStatus1", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_1})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_BStatus_2", .Caption = "BStatus2 (Brutstatus)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_2})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_BStatus_3", .Caption = "BStatus3", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_3})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_BStatus_4", .Caption = "BStatus4", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_4})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_VerifikationRing", .Caption = "VerifikationRing", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_VerifikationRing})
                ' The host bird field reuses the bird list and applies the row filter ID_Art <
                ' 9999991, which the plain species field above does not have.
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Art_Wirtsvogel", .Caption = "Art (Wirtsvogel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.Masse", .Caption = "Gewicht", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.LenTeilfeder", .Caption = "Teilfederlänge", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.LenFluegel", .Caption = "Flügellänge", .DataType = eDataType.eDouble})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.Fett", .Caption = "Fett", .DataType = eDataType.eInteger})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.Muskel", .Caption = "Muskel", .DataType = eDataType.eInteger})
            End If
            ' Range fields and the evidence and accuracy lists are added only for SQL Server,
            ' MySQL and PostgreSQL; Access and any other DBMS get none of them. The three Case
            ' blocks are identical, so an edit made to one of them has to be made to the other two
            ' for the three databases to offer the same fields.
            Select Case _App.Database.DBMS
                Case eDBMS.eSQLServer
                    ' The "#between#" prefix on FieldName, together with eBetweenInteger or
                    ' eBetweenDate, marks a range field; the prefix stays part of the stored name
                    ' and is not stripped here.
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Jahr", .Caption = "Jahresbereich", .DataType = eDataType.eBetweenInteger})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Datum", .Caption = "Datumsbereich", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Create", .Caption = "Datumsbereich (Erstellungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Insert", .Caption = "Datumsbereich (Einfügedatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Changed", .Caption = "Datumsbereich (Änderungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Nachweissicherheit", .Caption = "Nachweissicherheit", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Nachweissicherheit_Erst", .Caption = "Nachweissicherheit (Erstbewertung)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_GenauigkeitAnzahl", .Caption = "Genauigkeit (Anzahl)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.GenauigkeitAnzahl})
                Case eDBMS.eMySQL
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Jahr", .Caption = "Jahresbereich", .DataType = eDataType.eBetweenInteger})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Datum", .Caption = "Datumsbereich", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Create", .Caption = "Datumsbereich (Erstellungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Insert", .Caption = "Datumsbereich (Einfügedatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Changed", .Caption = "Datumsbereich (Änderungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Nachweissicherheit", .Caption = "Nachweissicherheit", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Nachweissicherheit_Erst", .Caption = "Nachweissicherheit (Erstbewertung)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_GenauigkeitAnzahl", .Caption = "Genauigkeit (Anzahl)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.GenauigkeitAnzahl})
                Case eDBMS.ePostGreSQL
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Jahr", .Caption = "Jahresbereich", .DataType = eDataType.eBetweenInteger})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Datum", .Caption = "Datumsbereich", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Create", .Caption = "Datumsbereich (Erstellungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Insert", .Caption = "Datumsbereich (Einfügedatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "#between#tblDaten.Date_Changed", .Caption = "Datumsbereich (Änderungsdatum)", .DataType = eDataType.eBetweenDate})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Nachweissicherheit", .Caption = "Nachweissicherheit", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDatenZusatz.ID_Nachweissicherheit_Erst", .Caption = "Nachweissicherheit (Erstbewertung)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Nachweissicherheit})
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_GenauigkeitAnzahl", .Caption = "Genauigkeit (Anzahl)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.GenauigkeitAnzahl})
            End Select
            ' Editions other than BirdBase get three sets of seven species fields, one field per
            ' species group: presence on tblDaten.ID_Art, Negativnachweis on
            ' ID_Art_Negativnachweis and Nicht Kartiert on ID_Art_NichtKartiert. Within a set the
            ' FieldName repeats seven times and only Caption and DatasetType change.
            If _App.Version.AppEdition <> eAppEdition.BirdBase Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Amphibien/Reptilien)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Amphibien_Reptilien})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Fische)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Fische})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Säugetiere)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Saeugetiere})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Wirbellose)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Wirbellose})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Pflanzen)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pflanzen})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art", .Caption = "Art (Pilze)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pilze})
                ' The Negativnachweis and Nicht Kartiert sets restrict their lists with the row
                ' filter ID_Art < 9999991; the presence set above has no row filter.
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Amphibien/Reptilien)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Amphibien_Reptilien, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Fische)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Fische, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Säugetiere)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Saeugetiere, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Wirbellose)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Wirbellose, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Pflanzen)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pflanzen, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_Negativnachweis", .Caption = "Negativnachweis (Pilze)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pilze, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Amphibien/Reptilien)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Amphibien_Reptilien, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Fische)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Fische, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Säugetiere)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Saeugetiere, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Wirbellose)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Wirbellose, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Pflanzen)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pflanzen, .DatasetRowFilter = "ID_Art < 9999991"})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachtungen_Standard, .FieldName = "tblDaten.ID_Art_NichtKartiert", .Caption = "Nicht Kartiert (Pilze)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pilze, .DatasetRowFilter = "ID_Art < 9999991"})
            End If

        ' One field per place detail definition, captioned with Kategorie, a colon and Kriterium,
        ' with Kriterium alone as FieldName and ID_Zusatzinfo as ID_Field. For example, Kategorie
        ' "Gewässer" and Kriterium "Tiefe" with ID_Datentyp 1 give the integer field "Gewässer:
        ' Tiefe".
        Case eFilterType.Orte_Details
            If DatasetDetailFields_Orte IsNot Nothing Then
                For Each Row As DataRow In DatasetDetailFields_Orte.Tables(0).Rows
                    ' Codes map 8 to ID choice, 1 to integer and 2 to boolean; every other code
                    ' except 99 becomes text. This numbering differs again from both the user
                    ' field and the monitoring codes.
                    Dim DataType As Object = clsGlobalFunctions.NZ(Row.Item("ID_Datentyp"), 0)
                    If DataType = 99 Then
                        '-- PGDocs --
                    ElseIf DataType = 8 Then '-- Auswahlfeld (ID)
                        ' The object initializer sets FieldName first, and CStr there throws on a
                        ' DBNull Kriterium, which ends the fill with the list partly built.
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Details, .FieldName = CStr(Row.Item("Kriterium")), .Caption = Row.Item("Kategorie") & ": " & Row.Item("Kriterium"), .DataType = eDataType.eAuswahlID, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Zusatzinfo"), 0))})
                    ElseIf DataType = 1 Then '-- Zahl (Ganzzahl)
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Details, .FieldName = CStr(Row.Item("Kriterium")), .Caption = Row.Item("Kategorie") & ": " & Row.Item("Kriterium"), .DataType = eDataType.eInteger, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Zusatzinfo"), 0))})
                    ElseIf DataType = 2 Then '-- Zahl (Ja/nein-Feld) 
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Details, .FieldName = CStr(Row.Item("Kriterium")), .Caption = Row.Item("Kategorie") & ": " & Row.Item("Kriterium"), .DataType = eDataType.eBoolean, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Zusatzinfo"), 0))})
                    Else
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Details, .FieldName = CStr(Row.Item("Kriterium")), .Caption = Row.Item("Kategorie") & ": " & Row.Item("Kriterium"), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Zusatzinfo"), 0))})
                    End If
                Next
            End If

        ' A single ID choice field whose FieldName "Ortstypen" carries no table prefix and which
        ' has no DatasetType; unlike the other place fields it names no tblGeometrie column.
        Case eFilterType.Orte_Ortstypen
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Ortstypen, .FieldName = "Ortstypen", .Caption = "Ortstypen", .DataType = eDataType.eAuswahlID})

        ' Forty-three fixed tblGeometrie fields, then a filter mark field on every DBMS except
        ' Access, then two correction element fields when AppType is above 200. For example,
        ' Access with AppType 200 or less gives exactly 43 entries, and PostgreSQL with AppType
        ' 201 gives 46.
        Case eFilterType.Orte_Standard
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Flag_Visible", .Caption = "Sichtbar", .DataType = eDataType.eBoolean})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Ort", .Caption = "ID_Ort", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Ortsbezeichnung", .Caption = "Ortsbezeichnung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Synonyme", .Caption = "Synonyme", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Nummer", .Caption = "Nummer", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.KastenNummer", .Caption = "Kastennummer", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.xWGS84", .Caption = "xWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.yWGS84", .Caption = "yWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.MTB", .Caption = "MTB", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.MTBQ", .Caption = "MTBQ", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Raster", .Caption = "Raster", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.LAEACellCode", .Caption = "LAEACellCode (10 km)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.LAEARaster", .Caption = "LAEARaster (10 km)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.LAEA1CellCode", .Caption = "LAEACellCode (1 km)", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Hoehe", .Caption = "Höhe", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Biotop", .Caption = "Biotop", .DataType = eDataType.eAuswahlText, .DatasetType = eComboDatasetTyp.Biotop})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Region", .Caption = "Region", .DataType = eDataType.eAuswahlText, .DatasetType = eComboDatasetTyp.Region})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Gewaesser", .Caption = "Gewässer", .DataType = eDataType.eText})
            ' Betreuer, Pächter, Bearbeiter and Eigentümer all draw their choices from the
            ' Beobachter list, each filtering a different person GUID column of tblGeometrie.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Betreuer", .Caption = "Betreuer", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Paechter", .Caption = "Pächter", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Bearbeiter", .Caption = "Bearbeiter", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Eigentuemer", .Caption = "Eigentümer", .DataType = eDataType.eAuswahlGUID, .DatasetType = eComboDatasetTyp.Beobachter})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Bemerkung", .Caption = "Bemerkung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Toleranz", .Caption = "Toleranz", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Toleranz})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Kastentyp", .Caption = "Kastentyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_KastenTyp})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Landschaftstyp", .Caption = "Landschaftstyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Landschaftstyp})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Gewaessertyp", .Caption = "Gewaessertyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Gewaessertyp})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Ort_FFH_Land", .Caption = "Ortskennung (FFH-Monitoring, Bundesland)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Ort_FFH_BfN", .Caption = "Ortskennung (FFH-Monitoring, BfN)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_FFH_BfN", .Caption = "Art (FFH-Monitoring)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.FFHArten})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_LRT_FFH_BfN", .Caption = "LRT (FFH-Monitoring)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.FFHLRT})
            ' Seven habitat species fields share tblGeometrie.ID_Art_Habitat and differ only in
            ' caption and species-group list; unlike the observation species fields they are added
            ' in every edition.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Amphibien/Reptilien)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Amphibien_Reptilien})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Fische)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Fische})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Säugetiere)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Saeugetiere})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Wirbellose)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Wirbellose})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Pflanzen)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pflanzen})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Art_Habitat", .Caption = "Art (Habitat, Pilze)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pilze})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Naturraum", .Caption = "Naturraum", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Naturraum})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Einzugsgebiet", .Caption = "Einzugsgebiet", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Einzugsgebiet})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Status", .Caption = "Ortsstatus", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Ortsstatus})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.ID_Biberrevierdetail", .Caption = "Biberrevierdetail", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Gebiete_Biberrevierdetail})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.Flag_Schutzwuerdigkeit", .Caption = "Schutzwürdigkeit", .DataType = eDataType.eBoolean})
            ' The empty Access case gives Access databases no place filter mark here, while the
            ' observation case gives Access its own tblDaten.Flag_Filter field.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                Case Else
                    _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblFilterOrte.Flag_Filter", .Caption = "Filtermarkierung", .DataType = eDataType.eBoolean})
            End Select
            ' Only two correction fields here, both conditions on tblGeometrie.GUID_Ort; the
            ' status variant contains the same literal #VALUE# marker as its observation
            ' counterpart.
            If _App.Version.AppType > 200 Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Ort IN (SELECT tblKorrekturElemente.GUID_Ort FROM tblKorrekturElemente)", .Caption = "Korrekturelement vorhanden", .DataType = eDataType.eNoValue})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Orte_Standard, .FieldName = "tblGeometrie.GUID_Ort IN (SELECT tblKorrekturElemente.GUID_Ort FROM tblKorrekturElemente WHERE tblKorrekturElemente.ID_Status=#VALUE#)", .Caption = "Korrekturelement (Status)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.KorrekturElementStatus})
            End If

        ' Visibility comes first, then the species choice fields (seven group lists outside
        ' BirdBase, birds only in BirdBase), then twelve fixed species columns, the Red List
        ' columns chosen by Bundesland and two fields of the valid name. Outside BirdBase with a
        ' state other than Deutschland this gives 1+7+12+2+2+2 = 26 fields; BirdBase with
        ' Deutschland gives 1+1+12+2+2 = 18.
        Case eFilterType.Arten_Standard
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Flag_Visible", .Caption = "Sichtbar", .DataType = eDataType.eBoolean})
            If _App.Version.AppEdition <> eAppEdition.BirdBase Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Amphibien/Reptilien)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Amphibien_Reptilien})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Fische)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Fische})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Säugetiere)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Saeugetiere})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Wirbellose)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Wirbellose})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Pflanzen)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pflanzen})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Pilze)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Pilze})
            Else
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Art", .Caption = "Art (Vögel)", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Voegel})
            End If
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Autor", .Caption = "Autor", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Gruppe", .Caption = "Artengruppe", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Artengruppe, .RefFieldName = "tblArtengruppen.Gruppe"})
            ' FieldName ID_SpezielleGruppe carries no table prefix, unlike the other species
            ' fields.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "ID_SpezielleGruppe", .Caption = "Spezielle Artengruppe", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.SpezielleArtengruppe})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.SysCode", .Caption = "SysCode", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.wwSysCode", .Caption = "SysCode (weltweit)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Art_Kuerzel", .Caption = "Kurzbezeichnung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Bemerkung", .Caption = "Bemerkung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Euring", .Caption = "Euring", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.Code_EU", .Caption = "EU-Code", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.ID_Kategorie", .Caption = "Kategorie", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Kategorie})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.FFH", .Caption = "Natura 2000", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.BNatSchG", .Caption = "BNatSchG", .DataType = eDataType.eText})
            ' The Red List column names are built from the Bundesland value with CStr, which turns
            ' an enum into its number, so the column is tblArten.RL followed by that number; the
            ' caption uses GetBundeslandName for the same value.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.RL" & CStr(_App.System.Bundesland), .Caption = "Rote Liste " & clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland), .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArtenRLStand.RLStand" & CStr(_App.System.Bundesland), .Caption = "Rote Liste Stand " & clsGlobalFunctions.GetBundeslandName(_App.System.Bundesland), .DataType = eDataType.eText})
            ' For any state other than Deutschland, the national list and its status are added
            ' under the fixed column names RL20016 and RLStand20016; when the configured state is
            ' Deutschland, only the two computed columns above appear.
            If _App.System.Bundesland <> eBundeslaender.Deutschland Then
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArten.RL20016", .Caption = "Rote Liste Deutschland", .DataType = eDataType.eText})
                _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "tblArtenRLStand.RLStand20016", .Caption = "Rote Liste Stand Deutschland", .DataType = eDataType.eText})
            End If
            ' The last two fields read from the alias TabArtenParent, giving the valid scientific
            ' name and its author.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "TabArtenParent.Art_wissenschaftlich", .Caption = "Artbezeichnung (gültig)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Standard, .FieldName = "TabArtenParent.Autor", .Caption = "Autor (gültig)", .DataType = eDataType.eText})

        ' Five fixed memo columns of tblArtenMemos, all typed eText rather than eMemo.
        Case eFilterType.Arten_Steckbrief_Memos
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief_Memos, .FieldName = "tblArtenMemos.BemerkungTaxonomie", .Caption = "Bemerkung Taxonomie (Deutschland)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief_Memos, .FieldName = "tblArtenMemos.Erscheinung", .Caption = "Kennzeichen (Deutschland)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief_Memos, .FieldName = "tblArtenMemos.BiologieOekologie", .Caption = "Biologie und Ökologie (Deutschland)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief_Memos, .FieldName = "tblArtenMemos.VerbreitungHerkunft", .Caption = "Verbreitung und Herkunft (Deutschland)", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief_Memos, .FieldName = "tblArtenMemos.Synonyme", .Caption = "andere Schreibweisen", .DataType = eDataType.eText})

        ' Keeps only the detail types whose Bundesland is 0, Deutschland or the configured state;
        ' rows of other states are dropped. National rows get " (Deutschland)" on both Caption and
        ' FieldName, so a type defined nationally and for the own state yields two distinct
        ' entries, for example "Lebensraum (Deutschland)" and "Lebensraum".
        Case eFilterType.Arten_Steckbrief
            If DatasetDetailFields_Artensteckbrief IsNot Nothing Then
                For Each Row As DataRow In DatasetDetailFields_Artensteckbrief.Tables(0).Rows
                    ' Uses Or rather than OrElse, so all three comparisons run for every row; they
                    ' compare the raw Bundesland column value at run time.
                    If Row.Item("Bundesland") = 0 Or Row.Item("Bundesland") = eBundeslaender.Deutschland Or Row.Item("Bundesland") = _App.System.Bundesland Then
                        If Row.Item("Bundesland") = eBundeslaender.Deutschland Then
                            strCaption = CStr(Row.Item("ArtenDetailTyp") & " (Deutschland)")
                        Else
                            strCaption = CStr(Row.Item("ArtenDetailTyp"))
                        End If
                        ' ID_ValueTyp codes: 1 boolean, 2 integer, 3 text, 4 memo, 5 ID choice;
                        ' any other code adds nothing. Every entry also stores ID_Referenz as
                        ' ID_Field and the row's Bundesland, so two entries for the same detail
                        ' type can still be told apart by Bundesland.
                        Dim DataType As Object = clsGlobalFunctions.NZ(Row.Item("ID_ValueTyp"), 0)
                        If DataType = 1 Then '-- Ja/nein-Wert --
                            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief, .FieldName = strCaption, .Caption = strCaption, .DataType = eDataType.eBoolean, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Referenz"), 0)), .Bundesland = CInt(clsGlobalFunctions.NZ(Row.Item("Bundesland"), 0))})
                        ElseIf DataType = 2 Then
                            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief, .FieldName = strCaption, .Caption = strCaption, .DataType = eDataType.eInteger, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Referenz"), 0)), .Bundesland = CInt(clsGlobalFunctions.NZ(Row.Item("Bundesland"), 0))})
                        ElseIf DataType = 3 Then
                            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief, .FieldName = strCaption, .Caption = strCaption, .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Referenz"), 0)), .Bundesland = CInt(clsGlobalFunctions.NZ(Row.Item("Bundesland"), 0))})
                        ElseIf DataType = 4 Then
                            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief, .FieldName = strCaption, .Caption = strCaption, .DataType = eDataType.eMemo, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Referenz"), 0)), .Bundesland = CInt(clsGlobalFunctions.NZ(Row.Item("Bundesland"), 0))})
                        ElseIf DataType = 5 Then
                            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Arten_Steckbrief, .FieldName = strCaption, .Caption = strCaption, .DataType = eDataType.eAuswahlID, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_Referenz"), 0)), .Bundesland = CInt(clsGlobalFunctions.NZ(Row.Item("Bundesland"), 0))})
                        End If
                    End If
                Next
            End If

        Case eFilterType.Arten_Phänogramm

        ' Twenty-two BatBase fields, all of multi-value types. The choice fields on shared lists,
        ' Alter, Quartiertyp, Reproduktion, Verletzung and Verhalten, set ID_Kategorie 3 and
        ' ID_Modul 13; Arten uses the bat list and sets neither.
        Case eFilterType.BatBase_MultiValues
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.ID_Alter", .Caption = "Alter", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Alter, .ID_Kategorie = 3, .ID_Modul = 13})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.ID_Art", .Caption = "Arten", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Fledermaeuse})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Date_Changed", .Caption = "Änderungsdatum", .DataType = eDataType.eMultiValuesDate})
            ' Beringer / Finder filters on tblBeobachter.GUID_Beobachter instead of a tblDaten
            ' column and takes its choices from the BatBase list of ringers and finders.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblBeobachter.GUID_Beobachter", .Caption = "Beringer / Finder", .DataType = eDataType.eMultiValuesGUID, .DatasetType = eComboDatasetTyp.BatBase_BeringerUndFinder})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.GUID_Ort", .Caption = "Beringungs- / Fundort", .DataType = eDataType.eMultiValuesGUID, .DatasetType = eComboDatasetTyp.BatBase_Beringungsorte})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Datum", .Caption = "Datum", .DataType = eDataType.eMultiValuesDate})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Date_Create", .Caption = "Erstellungsdatum", .DataType = eDataType.eMultiValuesDate})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.Flugrichtung", .Caption = "Flugrichtung", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.Flugstrecke", .Caption = "Flugstrecke", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Geschlecht", .Caption = "Geschlecht", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Geschlecht})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Jahr", .Caption = "Jahr", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Monat", .Caption = "Monat", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.MTB", .Caption = "MTB", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Ortsbezeichnung", .Caption = "Ortsbezeichnung", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.ID_Quartiertyp", .Caption = "Quartiertyp", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Quartiertyp, .ID_Kategorie = 3, .ID_Modul = 13})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Region", .Caption = "Region", .DataType = eDataType.eMultiValuesText, .DatasetType = eComboDatasetTyp.Region})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.ID_Reproduktion", .Caption = "Reproduktion", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Reproduktion, .ID_Kategorie = 3, .ID_Modul = 13})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.Ringnummer", .Caption = "Ringnummer", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.ID_UnklareMeldung", .Caption = "Unklare Meldung", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.UnklareMeldung})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Verletzung", .Caption = "Verletzung", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Verletzung, .ID_Kategorie = 3, .ID_Modul = 13})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDatenZusatz.Zeitdifferenz", .Caption = "Zeitdifferenz", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BatBase_MultiValues, .FieldName = "tblDaten.ID_Verhalten", .Caption = "Zustand/Verhalten", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Verhalten, .ID_Kategorie = 3, .ID_Modul = 13})

        ' Thirty BirdBase fields, all of multi-value types. Most choice fields set ID_Kategorie 4
        ' and ID_Modul 14; the species and host bird fields set only ID_Kategorie 4, and
        ' Geschlecht, Herkunft, Korrekturtyp and the person and place lists set neither.
        Case eFilterType.BirdBase_MultiValues
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.ID_Art", .Caption = "Arten", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Voegel, .ID_Kategorie = 4})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.ID_Alter", .Caption = "Alter", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Alter, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Bearbeitungsstatus", .Caption = "Bearbeitungsstatus", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_Bearbeitungsstatus, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblBeobachter.GUID_Beobachter", .Caption = "Beringer / Finder", .DataType = eDataType.eMultiValuesGUID, .DatasetType = eComboDatasetTyp.BirdBase_BeringerUndFinder})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Ort", .Caption = "Beringungs- / Fundort", .DataType = eDataType.eMultiValuesGUID, .DatasetType = eComboDatasetTyp.BirdBase_Beringungsorte})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_BStatus_1", .Caption = "BStatus 1", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_1, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_BStatus_2", .Caption = "BStatus 2 (Brutstatus)", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_2, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_BStatus_3", .Caption = "BStatus 3", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_3, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_BStatus_4", .Caption = "BStatus 4", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_BStatus_4, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Datum", .Caption = "Datum", .DataType = eDataType.eMultiValuesDate})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Date_Create", .Caption = "Erstellungsdatum", .DataType = eDataType.eMultiValuesDate})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Date_Changed", .Caption = "Änderungsdatum", .DataType = eDataType.eMultiValuesDate})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.Flugrichtung", .Caption = "Flugrichtung", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.Flugstrecke", .Caption = "Flugstrecke", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Fundstatus", .Caption = "Fundstatus", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_Fundstatus, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Fundursache", .Caption = "Fundursache", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_Fundursache, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Fundzustand", .Caption = "Fundzustand", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_Fundzustand, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.ID_GenauigkeitDatum", .Caption = "Genauigkeit (Datum)", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.GenauigkeitDatum, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Geschlecht", .Caption = "Geschlecht", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Geschlecht})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Jahr", .Caption = "Jahr", .DataType = eDataType.eMultiValuesInteger})
            ' FieldName is a complete IN-subquery condition with the marker #queryvalue# where the
            ' selected values belong; this marker differs from the #VALUE# marker of the standard
            ' correction fields, and this class replaces neither.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturInformationen WHERE ID_KorrekturTyp #queryvalue#)", .Caption = "Korrekturtyp", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Korrekturtypen})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Monat", .Caption = "Monat", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.Ortsbezeichnung", .Caption = "Ortsbezeichnung", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Herkunft", .Caption = "Programm / Herkunft", .DataType = eDataType.eMultiValuesGUID, .DatasetType = eComboDatasetTyp.Herkunft})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.RingnummerText", .Caption = "Ringnummer (vollständig)", .DataType = eDataType.eMultiValuesText})
            ' The three Sonderkennzeichen entries all query tblRingnummerAlias for ID_AliasTyp 523
            ' and differ in the compared column: free text here, then a species ID, then a content
            ' ID.
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerAlias WHERE ID_AliasTyp=523 AND Sonderkennzeichen #queryvalue#)", .Caption = "Sonderkennzeichen", .DataType = eDataType.eMultiValuesText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerAlias WHERE ID_AliasTyp=523 AND ID_ArtSonderkennzeichen #queryvalue#)", .Caption = "Sonderkennzeichen (Art)", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_ArtSonderkennteichen, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerAlias WHERE ID_AliasTyp=523 AND ID_InhaltSonderkennzeichen #queryvalue#)", .Caption = "Sonderkennzeichen (Inhalt)", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, .ID_Kategorie = 4, .ID_Modul = 14})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.ID_Art_Wirtsvogel", .Caption = "Wirtsvogel", .DataType = eDataType.eMultiValuesID, .DatasetType = eComboDatasetTyp.Voegel, .ID_Kategorie = 4})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.BirdBase_MultiValues, .FieldName = "tblDatenZusatz.Zeitdifferenz", .Caption = "Zeitdifferenz", .DataType = eDataType.eMultiValuesInteger})

        ' Nineteen observer fields: five ID choice lists followed by fourteen text columns of
        ' tblBeobachter. Beringer-Status and Aktivität use BirdBase lists, yet this case adds them
        ' in every edition.
        Case eFilterType.Beobachter_Standard
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.ID_Personentyp", .Caption = "Personentyp", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Personentyp})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.ID_Sprache", .Caption = "Sprache", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Sprache})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.ID_BeringerStatus", .Caption = "Beringer-Status", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BeringerStatus})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.ID_Aktivitaet", .Caption = "Aktivität", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.BirdBase_BeringerAktivitaet})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.ID_Anrede", .Caption = "Anrede", .DataType = eDataType.eAuswahlID, .DatasetType = eComboDatasetTyp.Anrede})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Zentrale", .Caption = "Zentrale", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Beobachter", .Caption = "Beobachter", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Vorname", .Caption = "Vorname", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Nachname", .Caption = "Nachname", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.PLZ", .Caption = "PLZ", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Ort", .Caption = "Ort", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Strasse", .Caption = "Strasse", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Institution", .Caption = "Institution", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Telefon", .Caption = "Telefon", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Fax", .Caption = "Fax", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Mobil", .Caption = "Mobil", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.EMail", .Caption = "E-Mail", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Region", .Caption = "Region", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Beobachter_Standard, .FieldName = "tblBeobachter.Code_Beringer", .Caption = "Beringernummer", .DataType = eDataType.eText})

        ' Eleven fixed survey columns from tblAufnahme; the two dates are typed
        ' eMultiValuesInteger like the observation dates, and the coordinates are doubles.
        Case eFilterType.Aufnahme_Standard
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Datum", .Caption = "Datum (Aufnahme)", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Boden", .Caption = "Boden", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Gesamtdeckung", .Caption = "Gesamtdeckung", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Hangneigung", .Caption = "Hangneigung", .DataType = eDataType.eInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Bemerkung", .Caption = "Bemerkung", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.DatumGenehmigung", .Caption = "Datum (Genehmigung)", .DataType = eDataType.eMultiValuesInteger})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Aktenzeichen", .Caption = "Aktenzeichen", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Abschnitt", .Caption = "Abschnitt", .DataType = eDataType.eText})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.xWGS84", .Caption = "xWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.yWGS84", .Caption = "yWGS84", .DataType = eDataType.eDouble})
            _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Standard, .FieldName = "tblAufnahme.Lagebeschreibung", .Caption = "Lagebeschreibung", .DataType = eDataType.eText})

        ' Uses the same ID_DT mapping as the observation user fields, but the caption is the plain
        ' UserField name without " (VD)", and there is no tblDetails source. A row with UserField
        ' "Bodentyp" and ID_DT 5 yields a text field captioned "Bodentyp".
        Case eFilterType.Aufnahme_Details
            If DatasetDetailFields_Aufnahmen IsNot Nothing Then
                For Each Row As DataRow In DatasetDetailFields_Aufnahmen.Tables(0).Rows
                    Dim DataType As Object = clsGlobalFunctions.NZ(Row.Item("ID_DT"), 0)
                    If DataType = 1 Then
                        ' CStr on UserField throws for DBNull, which ends the fill with the list
                        ' partly built.
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 2 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eInteger, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 3 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eDouble, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 5 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 7 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 9 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eBoolean, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 11 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eAuswahlID, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 13 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    ElseIf DataType = 14 Then
                        _FilterFields.Add(New clsFilterField With {.Application = _App, .FilterType = eFilterType.Aufnahme_Details, .FieldName = CStr(Row.Item("UserField")), .Caption = CStr(Row.Item("UserField")), .DataType = eDataType.eText, .ID_Field = CInt(clsGlobalFunctions.NZ(Row.Item("ID_UF"), 0))})
                    End If
                Next
            End If
    End Select

    ' Stored only after the Select has finished, so FilterType always names the last complete
    ' fill. A type without a Case is stored as well, paired with an empty list; an exception in
    ' any case above leaves the previous type paired with a cleared or partly rebuilt list.
    _FilterType = FilterType
End Sub

''' <summary>
''' Releases only the cached DataSets; the field list, its type and _App stay as they are. A later
''' fill still works, because each DataSet property queries again when its field is Nothing.
''' </summary>
Public Sub Dispose()
    DisposeDatasets()
End Sub

End Class
