' Loads rows of tblDaten into a DataSet for one of several views chosen by DatasetTyp. Each view
' gets its own SELECT with lookup joins, and the caller's WhereClause and OrderClause are appended
' as raw SQL. The loaded rows are then post-processed for display. Dataset, Details and Ortstypen
' are built lazily and cached. Changing the application, view type, filter or order disposes the
' cached DataSet, so the next Dataset read rebuilds it through FillDataset. Assigning DatasetTyp
' also refills the field lists and column captions that GetFieldCaption and the default property
' read, while GetDataRows filters the already loaded rows in memory.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components


''' <summary>
''' One instance ties together one clsApplication, one view type, one filter and one order. All
''' database access goes through _App.Database and _App.NetObjects.Access, and the helper objects it
''' creates receive the same _App.
''' </summary>
Public Class clsBeobachtungen
    ''' <summary>
    ''' Cached query result. Nothing means it was never loaded or has been invalidated. Every
    ''' invalidation path disposes it before clearing it, and FillDataset also disposes any previous
    ''' instance before storing a new one.
    ''' </summary>
    Private _Dataset As DataSet = Nothing
    ''' <summary>
    ''' Supplies the connection, schema, DBMS, edition and helper functions for every query. It is
    ''' also passed to Details and Ortstypen when they are built.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Default view. Its field lists stay empty until DatasetTyp is set explicitly.
    ''' </summary>
    Private _DataSetType As eDatasetTyp = eDatasetTyp.tblDatenWithJoins
    ''' <summary>
    ''' Built lazily by Details with the filter in force at that moment. The WhereClause setter, the
    ''' Application setter and Reset set it back to Nothing.
    ''' </summary>
    Private _Details As clsBeobachtungenDetails = Nothing
    ''' <summary>
    ''' Built lazily by Ortstypen with a GUID_Ort filter derived from WhereClause. Once built it is
    ''' kept, even across a change of Application.
    ''' </summary>
    Private _Ortstypen As clsOrteOrtstypen = Nothing
    ''' <summary>
    ''' Stored trimmed by the setter. FillDataset appends " WHERE " plus this text only when it is
    ''' not the empty string.
    ''' </summary>
    Private _WhereClause As String = ""
    ''' <summary>
    ''' Stored trimmed by the setter. An empty value means no ORDER BY is appended, and the raster
    ''' and range views ignore it entirely.
    ''' </summary>
    Private _OrderClause As String = ""
    ''' <summary>
    ''' Filled per view by SetAllFields and read back through AllFields.
    ''' </summary>
    Private _AllFields As New clsCollection
    ''' <summary>
    ''' Filled per view by SetStdFields. It is read by the default property and by StdFields.
    ''' </summary>
    Private _StdFields As New clsCollection
    ''' <summary>
    ''' Filled only by SetAllFields, which clears it first. Dictionary.Add throws on a duplicate key
    ''' within one view.
    ''' </summary>
    Public ReadOnly Property ColumnCaptions As New Dictionary(Of String, String)
    ''' <summary>
    ''' Default property: obj("Name") tests membership in the standard fields of the current view.
    ''' </summary>
    Default Public ReadOnly Property IsFieldInStdFields(ByVal Fieldname As String) As Boolean
        Get
            ' The name is handed to Contains unchanged, with no trimming here. Whatever matching
            ' clsCollection.Contains applies therefore decides how case and blanks are treated.
            Return _StdFields.Contains(Fieldname)
        End Get
    End Property
    ''' <summary>
    ''' Reflects the last DatasetTyp assignment. Only the group-observation and FFH-monitoring views
    ''' add names, so for every other view this list is empty.
    ''' </summary>
    Public ReadOnly Property AllFields As Collection
        Get
            ' Read through SortedCollection on each access, not from the order in which
            ' SetAllFields added the names.
            Return _AllFields.SortedCollection
        End Get
    End Property
    ''' <summary>
    ''' For both views that fill it, every name here also appears in AllFields for the same view.
    ''' StdFields is therefore a subset of AllFields.
    ''' </summary>
    Public ReadOnly Property StdFields As Collection
        Get
            ' Read through SortedCollection on each access, like AllFields.
            Return _StdFields.SortedCollection
        End Get
    End Property
    ''' <summary>
    ''' The filter is derived from _WhereClause only once, inside the Nothing check. Later reads
    ''' return the same instance unchanged.
    ''' </summary>
    Public ReadOnly Property Ortstypen As clsOrteOrtstypen
        Get
            ' Built once from the filter in force at first access. The WhereClause setter and
            ' Reset do not clear _Ortstypen, so it keeps that earlier filter.
            If _Ortstypen Is Nothing Then
                ' Created with the _App current at first access. Replacing Application later
                ' leaves this instance pointing at the earlier application.
                _Ortstypen = New clsOrteOrtstypen(_App)

                ' Example: WhereClause "tblDaten.Jahr=2020" gives "GUID_Ort IN (SELECT DISTINCT
                ' GUID_Ort FROM tblDaten WHERE (tblDaten.Jahr=2020))". The Trim test only matters
                ' for a clause of blanks, since the setter already stores trimmed text.
                If Not _WhereClause.Trim = "" Then
                    ' The subquery reads tblDaten alone, so the where clause may only use tblDaten
                    ' columns here, even though the main query joins many more tables. The
                    ' parentheses keep an OR inside the clause from escaping the subquery's WHERE.
                    _Ortstypen.WhereClause = "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten WHERE (" & _WhereClause & "))"
                Else
                    ' Without a filter, every GUID_Ort that occurs in any tblDaten row qualifies.
                    _Ortstypen.WhereClause = "GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten)"
                End If
            End If
            Return _Ortstypen
        End Get
    End Property
    Public ReadOnly Property Details() As clsBeobachtungenDetails
        Get
            If _Details Is Nothing Then
                ' Built with the current _App. The filter is copied in right after construction
                ' and is not linked to later WhereClause changes.
                _Details = New clsBeobachtungenDetails(_App)

                ' The filter is copied when Details is created. The WhereClause setter, the
                ' Application setter and Reset drop _Details, so the next access builds it again
                ' with the current filter.
                _Details.WhereClause = _WhereClause
            End If
            Return _Details
        End Get
    End Property
    ''' <summary>
    ''' Dropping the cached results makes the next access query through the new application's
    ''' database. Field lists and captions are not rebuilt here, even though SetAllFields reads
    ''' _App.Database.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' The new application is stored first. The old one is not disposed here, only the
            ' DataSet and Details that were built through it.
            _App = value

            ' Disposing before clearing releases the DataSet's resources immediately rather than
            ' at garbage collection. The same dispose-then-Nothing pair appears in every setter
            ' that invalidates results.
            If Not _Dataset Is Nothing Then
                _Dataset.Dispose()
            End If
            _Dataset = Nothing

            ' Details is rebuilt on next access with the new _App. _Ortstypen is not cleared here,
            ' so it keeps the application it was created with.
            _Details = Nothing
        End Set
    End Property
    Public Property DatasetTyp() As eDatasetTyp
        Get
            Return _DataSetType
        End Get
        Set(value As eDatasetTyp)
            ' Setting the type is the only path that fills StdFields, AllFields and
            ' ColumnCaptions. SetAllFields reads _App.Database, so _App must already be set when
            ' the type is assigned.
            _DataSetType = value

            ' Assigning the type discards the cached DataSet even when the new value equals the
            ' current one, because no comparison is made.
            If Not _Dataset Is Nothing Then
                _Dataset.Dispose()
            End If
            _Dataset = Nothing

            ' Both methods clear their lists before filling them. Assigning the same type twice
            ' therefore produces the same lists instead of doubled entries or a duplicate-key
            ' exception from ColumnCaptions.
            SetStdFields()
            SetAllFields()
        End Set
    End Property
    Public Property WhereClause() As String
        Get
            Return _WhereClause
        End Get
        Set(value As String)
            ' Values differing only in case or surrounding blanks keep the cached dataset. The
            ' value is stored trimmed. A value of Nothing throws on Trim.
            If value.Trim.ToLower <> _WhereClause.Trim.ToLower Then
                ' Example: stored "jahr=2020" and new " JAHR=2020 " compare equal after trimming
                ' and lower-casing. The stored text stays "jahr=2020" and nothing is invalidated.
                _WhereClause = value.Trim

                If Not _Dataset Is Nothing Then
                    _Dataset.Dispose()
                End If
                _Dataset = Nothing

                ' Details only ever receives the WhereClause, never the order. That is why
                ' OrderClause changes leave it alone, while this setter drops it.
                _Details = Nothing
            End If
        End Set
    End Property
    Public Property OrderClause() As String
        Get
            Return _OrderClause
        End Get
        Set(value As String)
            ' Compared case-sensitively against the already trimmed stored value, so a case-only
            ' change discards the cached dataset. A value of Nothing throws on Trim.
            If value.Trim <> _OrderClause Then
                ' Example: stored "Datum" and new "datum " trim to "datum", which differs in case.
                ' The DataSet is dropped and "datum" is stored.
                _OrderClause = value.Trim

                If Not _Dataset Is Nothing Then
                    _Dataset.Dispose()
                End If
                _Dataset = Nothing
            End If
        End Set
    End Property
    ''' <summary>
    ''' The query runs lazily on first access. If loading leaves _Dataset as Nothing, each later
    ''' access runs the query again.
    ''' </summary>
    Public ReadOnly Property Dataset() As DataSet
        Get
            If _Dataset Is Nothing Then
                ' FillDataset reads the current view type, _WhereClause, _OrderClause and _App at
                ' this moment. Settings changed before this read are therefore the ones that take
                ' effect.
                FillDataset()
            End If
            Return _Dataset
        End Get
    End Property
    ''' <summary>
    ''' Drops the results and Details only. The clauses, the view type and Ortstypen remain, and the
    ''' next Dataset access queries again.
    ''' </summary>
    Public Sub Reset()
        ' Uses the same dispose-then-clear steps as the setters, so a second Reset finds Nothing
        ' and does nothing more.
        If Not _Dataset Is Nothing Then
            _Dataset.Dispose()
        End If

        _Dataset = Nothing
        _Details = Nothing
    End Sub
    ''' <summary>
    ''' Only the group-observation and FFH-monitoring views define standard fields. For every other
    ''' view the list stays empty, and IsFieldInStdFields returns False.
    ''' </summary>
    Private Sub SetStdFields()
        ' Cleared first so that switching views does not mix the lists of two views.
        _StdFields.Clear()

        Select Case _DataSetType
            Case eDatasetTyp.tblDatenGruppenbeobachtung
                ' This string holds nine comma-separated names. Each name matches an alias in the
                ' group-observation SELECT.
                _StdFields.AddItemsToCollection("Art_Deutsch,Art_wissenschaftlich,Autor,Anzahl_Min,GenauigkeitAnzahl,Anzahl_Max,Details,Bemerkung,Nachweistyp", ",")
            Case eDatasetTyp.tblDatenFFHMonitoring
                ' This string holds thirteen names. Art_Wissenschaftlich is spelled with a capital
                ' W here, which matches the alias in the FFH-monitoring SELECT rather than the
                ' group view's spelling.
                _StdFields.AddItemsToCollection("Datum,Monat,Jahr,Anzahl_Min,Anzahl_Max,GenauigkeitAnzahl,Details,Bemerkung,Verhalten,Reproduktion,Nachweistyp,Art_Wissenschaftlich,Ortsbezeichnung", ",")
        End Select
    End Sub
    ''' <summary>
    ''' Captions and field names here must match the aliases in the SELECT that FillDataset builds
    ''' for the same view.
    ''' </summary>
    Private Sub SetAllFields()
        ' Cleared first so that a view change starts from an empty list.
        _AllFields.Clear()

        ' Dictionary.Add throws on an existing key. This Clear is what lets DatasetTyp be assigned
        ' more than once without an exception.
        Me.ColumnCaptions.Clear()

        Select Case _DataSetType
            Case eDatasetTyp.tblDatenGruppenbeobachtung
                ' The key columns come first. The group-observation SELECT returns them as
                ' GUID_Daten and ID_Daten.
                _AllFields.AddItemsToCollection("GUID_Daten,ID_Daten", ",")
                _AllFields.AddItemsToCollection("Art_Deutsch,Art_wissenschaftlich,Autor,Anzahl_Min,Anzahl_Max,ID_GenauigkeitAnzahl,GenauigkeitAnzahl,Details,Bemerkung,Nachweistyp", ",")
                ' These names are aliases of tblDaten columns, plus Art_Kuerzel from tblArten, all
                ' selected in the group-observation query.
                _AllFields.AddItemsToCollection("AnzahlMaennl,AnzahlWeibl,AnzahlBluehend,AnzahlNichtBluehend,Allochthonie,Merkmal,Ringnummer,Art_Kuerzel", ",")
                ' Kategorie, Bestimmer, Sammlung, Gruppe and Gruppe_wiss are texts from joined
                ' lookup tables. Art_User comes from tblArten.
                _AllFields.AddItemsToCollection("Kategorie,Bestimmer,Sammlung,Gruppe,Gruppe_wiss,Art_User", ",")
                ' Negativnachweis and NichtKartiert are the empty placeholder columns that
                ' FillDataset fills after loading. DummyArt and the two _Valid names are also
                ' rewritten there.
                _AllFields.AddItemsToCollection("Nachweistyp,Einheit,ArtenTyp,Secundum,ID_Qualitaet,Negativnachweis,NichtKartiert,DummyArt,Art_wissenschaftlich_Valid,Autor_Valid", ",")

                ' These names are added only for server databases, matching the columns the query
                ' selects only there.
                If _App.Database.IsServerDataBase Then
                    _AllFields.AddItemsToCollection("Änderungsschutz,Verhalten,Reproduktion,Qualitaet", ",")
                End If

                ' Only names whose caption differs from the field name get an entry.
                ' GetFieldCaption returns any other name as it stands.
                Me.ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                Me.ColumnCaptions.Add("Art_wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                Me.ColumnCaptions.Add("Art_Kuerzel", "Artbezeichnung (Kürzel)")
                Me.ColumnCaptions.Add("Art_User", "Artbezeichnung (Benutzer)")
                ' Example: GetFieldCaption(" anzahl_min ") matches this key after trimming and
                ' upper-casing and returns "Anzahl".
                Me.ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                Me.ColumnCaptions.Add("Anzahl_Max", "Anzahl (bis)")
                Me.ColumnCaptions.Add("GenauigkeitAnzahl", "Genauigkeit (Anzahl)")
                Me.ColumnCaptions.Add("Details", "Details zur Anzahl")
                Me.ColumnCaptions.Add("AnzahlMaennl", "Anzahl (männlich)")
                Me.ColumnCaptions.Add("AnzahlWeibl", "Anzahl (weiblich)")
                Me.ColumnCaptions.Add("AnzahlBluehend", "Anzahl (blühend)")
                Me.ColumnCaptions.Add("AnzahlNichtBluehend", "Anzahl (nicht blühend)")
                Me.ColumnCaptions.Add("Gruppe", "Artengruppe")
                Me.ColumnCaptions.Add("Gruppe_wiss", "Artengruppe (wissenschaftlich)")
                Me.ColumnCaptions.Add("ArtenTyp", "Artentyp")
                Me.ColumnCaptions.Add("NichtKartiert", "Nicht kartierte Art")
                Me.ColumnCaptions.Add("DummyArt", "Nicht eingepflegte Art")
                Me.ColumnCaptions.Add("Art_wissenschaftlich_Valid", "Artbezeichnung (gültig)")
                Me.ColumnCaptions.Add("Autor_Valid", "Autor (gültig)")
            Case eDatasetTyp.tblDatenFFHMonitoring
                ' The first group of names covers keys, counts and observation details. The texts
                ' come from lookup joins in the FFH-monitoring query.
                _AllFields.AddItemsToCollection("GUID_Daten,ID_Daten,Anzahl_Min,Anzahl_Max,ID_GenauigkeitAnzahl,GenauigkeitAnzahl,Details,Bemerkung,Verhalten,Reproduktion,Nachweistyp", ",")
                ' Qualitaet, Bestimmer and Art_Kuerzel are added to this list, but the
                ' FFH-monitoring SELECT does not select Art_Kuerzel.
                _AllFields.AddItemsToCollection("Verhalten,Reproduktion,Nachweistyp,Einheit,Qualitaet,Bestimmer,Art_Kuerzel,Negativnachweis,NichtKartiert,DummyArt", ",")
                ' Date, place and species names follow. Ortsbezeichnung here is the tblGeometrie
                ' value joined through GUID_Ort.
                _AllFields.AddItemsToCollection("Datum,Monat,Jahr,Ortsbezeichnung,Art_Deutsch,Art_Wissenschaftlich,Autor,ArtenTyp,Art_User,Secundum,Art_wissenschaftlich_Valid,Autor_Valid", ",")

                ' The captions are a subset of the group view's captions. Names without an entry,
                ' such as Details or Datum, are shown under their own field name.
                Me.ColumnCaptions.Add("Art_Deutsch", "Artbezeichnung (deutsch)")
                Me.ColumnCaptions.Add("Art_wissenschaftlich", "Artbezeichnung (wissenschaftlich)")
                Me.ColumnCaptions.Add("Art_Kuerzel", "Artbezeichnung (Kürzel)")
                Me.ColumnCaptions.Add("Art_User", "Artbezeichnung (Benutzer)")
                Me.ColumnCaptions.Add("Anzahl_Min", "Anzahl")
                Me.ColumnCaptions.Add("Anzahl_Max", "Anzahl (bis)")
                Me.ColumnCaptions.Add("GenauigkeitAnzahl", "Genauigkeit (Anzahl)")
                Me.ColumnCaptions.Add("ArtenTyp", "Artentyp")
                Me.ColumnCaptions.Add("NichtKartiert", "Nicht kartierte Art")
                Me.ColumnCaptions.Add("DummyArt", "Nicht eingepflegte Art")
                Me.ColumnCaptions.Add("Art_wissenschaftlich_Valid", "Artbezeichnung (gültig)")
                Me.ColumnCaptions.Add("Autor_Valid", "Autor (gültig)")
            ' The joined views get captions only. Their AllFields list stays empty.
            Case eDatasetTyp.tblDatenWithJoins, eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                ' The caption lookup does not check the DataSet, so this caption is returned even
                ' on databases where the query does not select NachweissicherheitErst.
                Me.ColumnCaptions.Add("NachweissicherheitErst", "Nachweissicherheit (Erstbewertung)")
                Me.ColumnCaptions.Add("Art_wissenschaftlich_Valid", "Artbezeichnung (gültig)")
                Me.ColumnCaptions.Add("Autor_Valid", "Autor (gültig)")
        End Select
    End Sub
    ''' <summary>
    ''' The constructor does not call SetStdFields or SetAllFields. Field lists and captions stay
    ''' empty until DatasetTyp is assigned, even for the default type.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Only the application is stored. No query runs until Dataset is first read.
        _App = Application

        ' Starts with no cached result, so the first Dataset read runs FillDataset.
        _Dataset = Nothing
    End Sub
    ''' <summary>
    ''' Returns the column list of the table for the current schema and DBMS, leaving out the names
    ''' in ExcludeFields.
    ''' </summary>
    Private Function GetAllFields_Daten(ByVal App As clsApplication, Optional ByVal ExcludeFields As List(Of String) = Nothing) As String
        ' A new clsTable is created on each call, and nothing from earlier calls is reused.
        Dim Table As New clsTable(clsTables.eTables.tblDaten)

        ' Schema and DBMS are taken from the field _App, not from the App argument. The result is
        ' inserted verbatim into the SELECT and followed by ", ". The returned text must therefore
        ' be a column list without a trailing comma and with at least one column.
        Return Table.FieldsSQL(_App.Database.Schema, False, False, _App.Database.DBMS, ExcludeFields)
    End Function
    Private Function GetAllFields_DatenZusatz(ByVal App As clsApplication, Optional ByVal ExcludeFields As List(Of String) = Nothing) As String
        ' Same pattern as the tblDaten version, for tblDatenZusatz.
        Dim Table As New clsTable(clsTables.eTables.tblDatenZusatz)

        ' Uses _App's schema and DBMS in the same way as GetAllFields_Daten. The result is placed
        ' after the tblArten list in the SELECT.
        Return Table.FieldsSQL(_App.Database.Schema, False, False, _App.Database.DBMS, ExcludeFields)
    End Function
    Private Function GetAllFields_Arten(ByVal App As clsApplication, Optional ByVal ExcludeFields As List(Of String) = Nothing) As String
        ' Same pattern, for tblArten. Callers pass an exclude list that removes names also present
        ' on tblDaten.
        Dim Table As New clsTable(clsTables.eTables.tblArten)

        ' The result sits between the tblDaten and tblDatenZusatz lists in both joined views.
        Return Table.FieldsSQL(_App.Database.Schema, False, False, _App.Database.DBMS, ExcludeFields)
    End Function
    ''' <summary>
    ''' Matches keys ignoring case and surrounding blanks, so "Art_Wissenschaftlich" finds the
    ''' caption stored as "Art_wissenschaftlich". An unknown name comes back unchanged as its own
    ''' caption.
    ''' </summary>
    Public Function GetFieldCaption(ByVal FieldName As String) As String
        ' A linear scan over all keys, so the cost grows with the number of captions. The
        ' dictionary itself compares keys case-sensitively, so this loop is what makes the lookup
        ' case-insensitive.
        For Each Key As String In ColumnCaptions.Keys
            ' If two keys differed only in case, the first one enumerated would win. A FieldName
            ' of Nothing throws on Trim.
            If Key.Trim.ToUpper = FieldName.Trim.ToUpper Then
                Return ColumnCaptions(Key)
            End If
        Next

        ' Example: GetFieldCaption("Datum") returns "Datum", because no view defines a caption for
        ' it.
        Return FieldName
    End Function
    ''' <summary>
    ''' Builds the SELECT for the current view, loads it, then rewrites display columns for the list
    ''' views. Every view appends WhereClause as raw SQL. The clause must therefore use table or
    ''' alias names joined in that particular view.
    ''' </summary>
    Private Sub FillDataset()
        ' Only the two joined views fill these exclude lists. Every other view writes its SELECT
        ' list by hand and never calls the GetAllFields functions.
        Dim ExcludeListDaten As New List(Of String)
        Dim ExcludeListArten As New List(Of String)
        Dim ExcludeListDatenZusatz As New List(Of String)
        ' Built fragment by fragment. Each fragment ends with a blank or a comma, so they join
        ' without extra separators. The same builder is reused later as a text buffer.
        Dim SQL As New Text.StringBuilder
        ' Empty by default, which keeps the FROM clause flat for non-Access databases and for the
        ' raster and range views, which never use these two strings.
        Dim Left As String = ""
        Dim Right As String = ""
        ' Filled row by row when the joined views write the Erweiterung column.
        Dim AddInName As String

        ' Each Case writes a complete SELECT, FROM, optional WHERE and, for most views, an
        ' optional ORDER BY.
        Select Case _DataSetType
            Case eDatasetTyp.tblDatenWithJoins
                ' Names added here are dropped from the generated tblDaten column list. The
                ' joined-with-locations view excludes a longer set that includes these same four.
                ExcludeListDaten.Add("GEOM")
                ExcludeListDaten.Add("GEOM_WGS84")
                ExcludeListDaten.Add("Anzahl")
                ExcludeListDaten.Add("Flag_DownloadQuery")

                ' tblArten and tblDatenZusatz columns are added next to tblDaten's. Names that
                ' also exist on tblDaten, such as ID_Art, Bemerkung and GUID_Daten, are excluded
                ' from those lists.
                ExcludeListArten.Add("ID_Art")
                ExcludeListArten.Add("ID_Kategorie")
                ExcludeListArten.Add("Bemerkung")
                ExcludeListArten.Add("Flag_Filter")
                ExcludeListArten.Add("RefID")
                ExcludeListArten.Add("Flag_DownloadQuery")

                ' GUID_Daten already comes from tblDaten, which this table is joined on.
                ExcludeListDatenZusatz.Add("GUID_Daten")

                ' The DBMS is determined from the live OLE DB connection. Without an OLE DB
                ' connection, no Access-specific parentheses are added.
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Is = eDBMS.eAccess
                            ' Access (Jet) accepts several joins in one FROM only when each
                            ' earlier join is wrapped in parentheses. Left opens them in front of
                            ' tblDaten, and each Right prefix below closes one. Adding or removing
                            ' a join that carries the Right prefix therefore means changing the
                            ' number of "(" in Left. For other DBMS both strings stay empty and no
                            ' parentheses appear.
                            Left = "(((((((((((((((((((((((((("
                            Right = ")"
                    End Select
                End If

                SQL.Append("SELECT ")

                ' The three generated column lists come first, and the explicitly aliased lookup
                ' texts follow them.
                SQL.Append(GetAllFields_Daten(_App, ExcludeListDaten) & ", ")
                SQL.Append(GetAllFields_Arten(_App, ExcludeListArten) & ", ")
                SQL.Append(GetAllFields_DatenZusatz(_App, ExcludeListDatenZusatz) & ", ")

                ' tblAufnahme columns are renamed where a tblDaten column of the same name exists.
                ' For example, Datum becomes DatumAufnahme and Bemerkung becomes
                ' BemerkungAufnahme.
                SQL.Append("tblAufnahme.Datum AS DatumAufnahme, tblAufnahme.DatumGenehmigung AS DatumGenehmigung, ")

                SQL.Append("tblAufnahme.Boden AS Boden, tblAufnahme.Gesamtdeckung AS Gesamtdeckung, tblAufnahme.Hangneigung AS Hangneigung, ")
                SQL.Append("tblAufnahme.Bemerkung AS BemerkungAufnahme, tblAufnahme.Aktenzeichen AS AktenzeichenAufnahme, ")
                SQL.Append("tblAufnahme.Abschnitt AS Abschnitt, tblAufnahme.Lagebeschreibung AS Lagebeschreibung, ")

                SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp, ")
                SQL.Append("tblArtenSecundum.Secundum AS Secundum, ")
                SQL.Append("tblKategorie.Kategorie AS Kategorie, ")
                ' tblBeobachter is joined three times under different aliases, one for each of the
                ' GUID_Beobachter, GUID_Bestimmer and GUID_GeprueftVon references in tblDaten.
                SQL.Append("tblBeobachter.Beobachter AS Beobachter, ")
                SQL.Append("tblBestimmer.Beobachter AS Bestimmer, ")
                SQL.Append("tblGeprueftVon.Beobachter AS GeprueftVon, ")
                SQL.Append("tblArtengruppen.Gruppe AS Gruppe,tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
                SQL.Append("tblVerhalten.Verhalten AS Verhalten, ")
                SQL.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
                SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
                SQL.Append("tblHerkunft.Herkunft AS Herkunft, ")
                SQL.Append("tblEinheiten.Einheit AS Einheit, ")
                SQL.Append("tblDatenbankherkunft.Datenbankherkunft AS Datenbankherkunft, ")
                SQL.Append("tblAtlas.Atlas AS Atlas, ")
                SQL.Append("tblSammlung.Sammlung AS Sammlung, ")
                SQL.Append("tblArtenMemos.Synonyme AS andere_Schreibweisen, ")
                ' tblUserRefList is joined under a separate alias for each reference column, so
                ' each alias supplies its own ItemValue. TabFundtyp is one of these aliases.
                SQL.Append("TabFundtyp.ItemValue AS Fundtyp, ")

                ' The BirdBase edition reads tolerance from a different column of tblToleranz and
                ' adds ring-alias columns. Those columns need the edition-specific joins further
                ' down.
                If _App.Database.IsServerDataBase Then
                    Select Case _App.Version.AppEdition
                        Case Is = clsEnums.eAppEdition.BirdBase
                            SQL.Append("tblToleranz.BirdBase AS Toleranz, ")
                            SQL.Append("tblRingnummerAlias.Sonderkennzeichen AS Sonderkennzeichen, ")
                            SQL.Append("tblURef_SonderkennzeichenArt.ItemValue AS SonderkennzeichenArt, ")
                            SQL.Append("tblURef_SonderkennzeichenInh.ItemValue AS SonderkennzeichenInhalt, ")
                            SQL.Append("tblURef_SonderkennzeichenArt.BirdBase AS SonderkennzeichenArtKuerzel, ")
                            SQL.Append("tblURef_SonderkennzeichenInh.BirdBase AS SonderkennzeichenInhaltKuerzel, ")

                        Case Else
                            SQL.Append("tblToleranz.Toleranz AS Toleranz, ")
                    End Select
                    ' These columns name tables that are joined only in the server block after the
                    ' Right-prefixed joins. This IsServerDataBase check and that one must
                    ' therefore stay in step.
                    SQL.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
                    SQL.Append("tblSchichten.Schicht AS Schicht, ")
                    SQL.Append("tblHabitat.Habitat AS Habitat, ")
                    SQL.Append("tblMaterial.Material AS Material, ")
                    SQL.Append("tblBesatz.Besatz AS Besatz, ")
                    SQL.Append("tblRevierstatus.Revierstatus AS Revierstatus, ")
                    SQL.Append("tblVerwendung.Verwendung AS Verwendung, ")
                    SQL.Append("tblHerausgabegenauigkeit.Herausgabegenauigkeit AS Herausgabegenauigkeit, ")
                    SQL.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp, ")
                    SQL.Append("tblStadium.Stadium AS Stadium, ")
                    SQL.Append("tblSubstrat.Substrat AS Substrat, ")
                    SQL.Append("tblSubstratzustand.Substratzustand AS Substratzustand, ")
                    SQL.Append("tblDeckungsgrad.Deckungsgrad AS Deckungsgrad, ")
                    SQL.Append("TabTraegerbaum.Art_wissenschaftlich AS Traegerbaum, ")
                    SQL.Append("tblAlter.Altersdefinition AS Altersdefinition, ")
                    SQL.Append("tblWuchsstelle.Wuchsstelle AS Wuchsstelle, ")
                    ' Two aliases of tblUserRefList are read here, one keyed by tblDaten and one
                    ' by tblDatenZusatz.
                    SQL.Append("TabNachweissicherheit.ItemValue AS Nachweissicherheit, ")
                    SQL.Append("TabNachweissicherheitErst.ItemValue AS NachweissicherheitErst, ")
                    SQL.Append("TabUnklareMeldung.ItemValue AS UnklareMeldung, ")
                    SQL.Append("TabVerletzung.ItemValue AS Verletzung, ")
                    SQL.Append("TabKoerperseite.ItemValue AS Koerperseite, ")
                    SQL.Append("TabBiotop.ItemValue AS Biotop, ")
                    SQL.Append("TabAktuellerZustand.ItemValue AS AktuellerZustand, ")
                End If

                ' Empty placeholder columns. They exist only so the post-processing in FillDataset
                ' has a column to write the composed negative-finding and not-mapped texts into.
                SQL.Append("'' AS Negativnachweis, ")
                SQL.Append("'' AS NichtKartiert, ")
                ' The negative-finding names come from the tblArten row referenced by
                ' ID_Art_Negativnachweis, independent of the record's own ID_Art.
                SQL.Append("TabNegativnachweis.Art_wissenschaftlich AS Art_wissenschaftlich_Negativ, ")
                SQL.Append("TabNegativnachweis.Art_deutsch AS Art_deutsch_Negativ, ")
                SQL.Append("TabNegativnachweis.Autor AS Autor_Negativ, ")
                SQL.Append("TabNichtKartiert.Art_wissenschaftlich AS Art_wissenschaftlich_NKartiert, ")
                SQL.Append("TabNichtKartiert.Art_deutsch AS Art_deutsch_NKartiert, ")
                SQL.Append("TabNichtKartiert.Autor AS Autor_NKartiert, ")

                SQL.Append("TabParent.Art_wissenschaftlich AS Art_wissenschaftlich_Valid, TabParent.Autor AS Autor_Valid, ")

                ' This is the last select item and has no trailing comma, so anything appended
                ' after it needs a leading comma.
                SQL.Append("TabDummyArt.Wert AS DummyArt ")

                ' Example: with Left "((" and joins A (no prefix), B and C (both prefixed), the
                ' text reads "FROM ((tblDaten LEFT JOIN A ON …) LEFT JOIN B ON …) LEFT JOIN C ON
                ' …". That is two "(" opened and two ")" closed.
                SQL.Append("FROM " & Left & "tblDaten ")

                ' The first join carries no Right prefix. The "(" count in Left only has to match
                ' the joins that do carry it.
                SQL.Append("LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                ' tblArten is joined four times in this view: for the record's species, the
                ' negative-finding species, the not-mapped species and the parent of the record's
                ' species.
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabParent ON tblArten.ID_Parent=TabParent.ID_Art ")
                ' The ID_UF condition sits in the ON clause rather than in WHERE, so records
                ' without such a detail row are still returned, with DummyArt as NULL.
                SQL.Append(Right & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
                ' Must come before the TabUnklareMeldung and TabNachweissicherheitErst joins,
                ' whose ON clauses read tblDatenZusatz columns. An ON clause can only refer to
                ' tables joined before it.
                SQL.Append(Right & "LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                ' tblAufnahme is matched through tblDaten.GUID_Group, so several records sharing
                ' one GUID_Group show the same tblAufnahme values.
                SQL.Append(Right & "LEFT OUTER JOIN tblAufnahme ON tblDaten.GUID_Group=tblAufnahme.GUID_Aufnahme ")
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabUnklareMeldung ON tblDatenZusatz.ID_UnklareMeldung=TabUnklareMeldung.ID_URef ")
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabNachweissicherheitErst ON tblDatenZusatz.ID_Nachweissicherheit_Erst=TabNachweissicherheitErst.ID_URef ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenMemos ON tblDaten.ID_Art=tblArtenMemos.ID_Art ")
                ' Its ON clause reads tblArten.ID_Gruppe, so it has to follow the tblArten join.
                ' The tblArtenTyp and tblArtenSecundum joins below depend on tblArten in the same
                ' way.
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblGeprueftVon ON tblDaten.GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                SQL.Append(Right & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                SQL.Append(Right & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                SQL.Append(Right & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDatenbankherkunft ON tblDaten.GUID_Datenbankherkunft=tblDatenbankherkunft.GUID_Datenbankherkunft ")
                SQL.Append(Right & "LEFT OUTER JOIN tblAtlas ON tblDaten.GUID_Atlas=tblAtlas.GUID_Atlas ")
                SQL.Append(Right & "LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabFundtyp ON tblDaten.ID_Fundtyp=TabFundtyp.ID_URef ")

                ' These server-only joins carry no Right prefix, so they sit outside the
                ' parenthesised Jet chain. The "(" count in Left covers only the Right-prefixed
                ' joins above.
                If _App.Database.IsServerDataBase Then
                    ' tblToleranz is joined only for server databases in this view, which matches
                    ' the Toleranz column selected under the same condition.
                    SQL.Append("LEFT OUTER JOIN tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
                    SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                    SQL.Append("LEFT OUTER JOIN tblSchichten ON tblDaten.ID_Schicht=tblSchichten.ID_Schicht ")
                    SQL.Append("LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
                    SQL.Append("LEFT OUTER JOIN tblMaterial ON tblDaten.ID_Material=tblMaterial.ID_Material ")
                    SQL.Append("LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
                    SQL.Append("LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
                    SQL.Append("LEFT OUTER JOIN tblVerwendung ON tblDaten.ID_Verwendung=tblVerwendung.ID_Verwendung ")
                    SQL.Append("LEFT OUTER JOIN tblHerausgabegenauigkeit ON tblDaten.ID_Herausgabegenauigkeit=tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit ")
                    SQL.Append("LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
                    SQL.Append("LEFT OUTER JOIN tblStadium ON tblDaten.ID_Stadium=tblStadium.ID_Stadium ")
                    SQL.Append("LEFT OUTER JOIN tblSubstrat ON tblDaten.ID_Substrat=tblSubstrat.ID_Substrat ")
                    SQL.Append("LEFT OUTER JOIN tblSubstratzustand ON tblDaten.ID_Substratzustand=tblSubstratzustand.ID_Substratzustand ")
                    SQL.Append("LEFT OUTER JOIN tblDeckungsgrad ON tblDaten.ID_Deckungsgrad=tblDeckungsgrad.ID_Deckungsgrad ")
                    ' TabTraegerbaum is another tblArten alias, keyed by tblDaten.ID_Traegerbaum.
                    SQL.Append("LEFT OUTER JOIN tblArten TabTraegerbaum ON tblDaten.ID_Traegerbaum=TabTraegerbaum.ID_Art ")
                    SQL.Append("LEFT OUTER JOIN tblWuchsstelle ON tblDaten.ID_Wuchsstelle=tblWuchsstelle.ID_Wuchsstelle ")
                    SQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter=tblAlter.ID_Alter ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabNachweissicherheit ON tblDaten.ID_Nachweissicherheit=TabNachweissicherheit.ID_URef ")
                    ' These four joins read tblDatenZusatz columns and rely on tblDatenZusatz
                    ' being joined earlier in the chain.
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabVerletzung ON tblDatenZusatz.ID_Verletzung=TabVerletzung.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabKoerperseite ON tblDatenZusatz.ID_Koerperseite=TabKoerperseite.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabAktuellerZustand ON tblDatenZusatz.ID_AktuellerZustand=TabAktuellerZustand.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabBiotop ON tblDatenZusatz.ID_Biotop=TabBiotop.ID_URef ")

                    ' These alias joins exist only for BirdBase. They feed the Sonderkennzeichen
                    ' columns selected under the same edition check.
                    Select Case _App.Version.AppEdition
                        Case Is = clsEnums.eAppEdition.BirdBase
                            ' The ID_AliasTyp condition sits in the ON clause, so records without
                            ' a matching alias still appear, with empty Sonderkennzeichen columns.
                            SQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten AND ID_AliasTyp=523 ")
                            SQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenInh ON tblRingnummerAlias.ID_InhaltSonderkennzeichen=tblURef_SonderkennzeichenInh.ID_URef ")
                            SQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenArt ON tblRingnummerAlias.ID_ArtSonderkennzeichen=tblURef_SonderkennzeichenArt.ID_URef ")
                    End Select
                End If

                ' The clause is inserted verbatim. A clause that names a table joined only for
                ' server databases fails when the query runs against any other database.
                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                ' Placed after WHERE. A clause of blanks alone cannot reach this point, because
                ' the setter stores trimmed text.
                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If

            Case eDatasetTyp.tblDatenFFHMonitoring
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Is = eDBMS.eAccess
                            ' Jet nesting as above: the number of "(" here must match the joins
                            ' below that carry the Right prefix.
                            Left = "((((((((((((((("
                            Right = ")"
                    End Select
                End If

                SQL.Append("SELECT ")

                ' The list is hand-written. No column comes from FieldsSQL, so the exclude lists
                ' stay empty in this view.
                SQL.Append("tblDaten.GUID_Daten AS GUID_Daten,tblDaten.ID_Daten AS ID_Daten,tblDaten.Anzahl_Min AS Anzahl_Min,tblDaten.Details AS Details,")
                SQL.Append("tblDaten.Anzahl_Max AS Anzahl_Max,tblDaten.ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl,TabGenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl,")

                SQL.Append("tblDaten.Datum AS Datum, tblDaten.Monat AS Monat, tblDaten.Jahr AS Jahr, ")
                SQL.Append("tblDaten.ID_Art AS ID_Art, tblDaten.ID_Art_Negativnachweis AS ID_Art_Negativnachweis, tblDaten.ID_Art_NichtKartiert AS ID_Art_NichtKartiert, ")
                SQL.Append("tblDaten.Bemerkung AS Bemerkung,")
                ' tblArten.ID_TaxaStatus keeps its own column name without an alias. The
                ' post-processing reads it under that name.
                SQL.Append("tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblArten.ID_TaxaStatus, ")
                SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp, tblArten.Art_User AS Art_User, tblArten.SystemCode AS SystemCode, ")
                SQL.Append("tblArtenSecundum.Secundum AS Secundum, ")
                ' Ortsbezeichnung comes from tblGeometrie through GUID_Ort, unlike the
                ' FFH-analysis view, which reads it from tblDaten.
                SQL.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, ")

                SQL.Append("tblBestimmer.Beobachter AS Bestimmer, ")
                SQL.Append("tblVerhalten.Verhalten AS Verhalten, ")
                SQL.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
                SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
                SQL.Append("tblEinheiten.Einheit AS Einheit, ")

                ' Empty placeholders filled after loading, as in the joined view.
                SQL.Append("'' AS Negativnachweis, ")
                SQL.Append("'' AS NichtKartiert, ")
                SQL.Append("TabNegativnachweis.Art_wissenschaftlich AS Art_wissenschaftlich_Negativ, ")
                SQL.Append("TabNegativnachweis.Art_deutsch AS Art_deutsch_Negativ, ")
                ' SystemCode_Negativ and SystemCode_NKartiert are selected only in this view. They
                ' are not among the helper columns removed after the relabelling, so they stay in
                ' the result.
                SQL.Append("TabNegativnachweis.Autor AS Autor_Negativ, TabNegativnachweis.SystemCode AS SystemCode_Negativ, ")
                SQL.Append("TabNichtKartiert.Art_wissenschaftlich AS Art_wissenschaftlich_NKartiert, ")
                SQL.Append("TabNichtKartiert.Art_deutsch AS Art_deutsch_NKartiert, ")
                SQL.Append("TabNichtKartiert.Autor AS Autor_NKartiert, TabNichtKartiert.SystemCode AS SystemCode_NKartiert, ")
                SQL.Append("TabDummyArt.Wert AS DummyArt, ")
                SQL.Append("TabParent.Art_wissenschaftlich AS Art_wissenschaftlich_Valid, TabParent.Autor AS Autor_Valid, ")

                ' The last select item, without a trailing comma.
                SQL.Append("tblQualitaet.Qualitaet AS Qualitaet ")

                SQL.Append("FROM " & Left & "tblDaten ")
                ' Here every join after tblDaten carries the Right prefix, including the first
                ' one. That differs from the joined and group views.
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                SQL.Append(Right & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                SQL.Append(Right & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                SQL.Append(Right & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append(Right & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                ' TabGenauigkeitAnzahl supplies the GenauigkeitAnzahl text, which appears in both
                ' field lists for this view.
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=TabGenauigkeitAnzahl.ID_URef ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabParent ON tblArten.ID_Parent=TabParent.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If
            Case eDatasetTyp.tblDatenGruppenbeobachtung
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Is = eDBMS.eAccess
                            ' Jet nesting as above: the number of "(" here must match the joins
                            ' below that carry the Right prefix.
                            Left = "((((((((((((((("
                            Right = ")"
                    End Select
                End If

                SQL.Append("SELECT ")

                ' Lower-case "As" works the same as AS in SQL. Key columns and counts are selected
                ' the same way as in the FFH-monitoring view.
                SQL.Append("tblDaten.GUID_Daten As GUID_Daten,tblDaten.ID_Daten As ID_Daten,tblDaten.Anzahl_Min As Anzahl_Min,tblDaten.Details As Details,")
                SQL.Append("tblDaten.Anzahl_Max As Anzahl_Max,tblDaten.ID_GenauigkeitAnzahl As ID_GenauigkeitAnzahl,TabGenauigkeitAnzahl.ItemValue As GenauigkeitAnzahl,")

                SQL.Append("tblDaten.Bemerkung As Bemerkung,tblDaten.AnzahlMaennl As AnzahlMaennl,tblDaten.AnzahlBluehend As AnzahlBluehend,tblDaten.AnzahlNichtBluehend As AnzahlNichtBluehend,")
                SQL.Append("tblDaten.AnzahlWeibl As AnzahlWeibl,tblDaten.Allochthonie As Allochthonie,tblDaten.Merkmal As Merkmal,tblDaten.ID_FundTyp As ID_FundTyp,")
                ' ID_Qualitaet is selected here as a raw ID. The Qualitaet text is added only for
                ' databases other than Access.
                SQL.Append("tblDaten.Ringnummer As Ringnummer,tblDaten.ID_Kategorie As ID_Kategorie,tblDaten.ID_Art As ID_Art,tblDaten.ID_Qualitaet As ID_Qualitaet,")
                SQL.Append("tblDaten.ID_Art_Negativnachweis AS ID_Art_Negativnachweis, tblDaten.ID_Art_NichtKartiert AS ID_Art_NichtKartiert, ")

                SQL.Append("tblArten.Art_Deutsch As Art_Deutsch,tblArten.Art_wissenschaftlich As Art_wissenschaftlich,tblArten.Autor As Autor,tblArten.Art_Kuerzel As Art_Kuerzel,")
                ' ID_TaxaStatus is selected without an alias, as the post-processing requires for
                ' this view.
                SQL.Append("tblArtenTyp.Beschreibung As ArtenTyp, tblArten.Art_User As Art_User, tblArten.ID_TaxaStatus, ")
                SQL.Append("tblArtenSecundum.Secundum As Secundum, ")
                SQL.Append("tblKategorie.Kategorie As Kategorie, ")
                ' Only the determiner alias of tblBeobachter is joined in this view.
                SQL.Append("tblBestimmer.Beobachter As Bestimmer, ")
                SQL.Append("tblSammlung.Sammlung As Sammlung, ")
                SQL.Append("tblArtengruppen.Gruppe As Gruppe,tblArtengruppen.Gruppe_wiss As Gruppe_wiss, ")

                ' Empty placeholders filled after loading, as in the joined view.
                SQL.Append("'' AS Negativnachweis, ")
                SQL.Append("'' AS NichtKartiert, ")
                SQL.Append("TabNegativnachweis.Art_wissenschaftlich AS Art_wissenschaftlich_Negativ, ")
                SQL.Append("TabNegativnachweis.Art_deutsch AS Art_deutsch_Negativ, ")
                SQL.Append("TabNegativnachweis.Autor AS Autor_Negativ, ")
                SQL.Append("TabNichtKartiert.Art_wissenschaftlich AS Art_wissenschaftlich_NKartiert, ")
                SQL.Append("TabNichtKartiert.Art_deutsch AS Art_deutsch_NKartiert, ")
                SQL.Append("TabNichtKartiert.Autor AS Autor_NKartiert, ")
                SQL.Append("TabParent.Art_wissenschaftlich AS Art_wissenschaftlich_Valid, TabParent.Autor AS Autor_Valid, ")
                SQL.Append("TabDummyArt.Wert AS DummyArt, ")

                ' The columns added here come from tables that are joined only inside the
                ' IsServerDataBase block further down. This condition and that one must therefore
                ' select the same databases, or the query references tables that are not joined.
                If _App.Database.DBMS <> eDBMS.eAccess Then
                    SQL.Append("tblVerhalten.Verhalten As Verhalten, ")
                    SQL.Append("tblReproduktion.Reproduktion As Reproduktion, ")
                    SQL.Append("tblQualitaet.Qualitaet As Qualitaet, ")
                    ' Änderungsschutz is a non-ASCII alias. It matches the name SetAllFields adds
                    ' for server databases.
                    SQL.Append("TabLockStatus.ItemValue As Änderungsschutz, ")
                    SQL.Append("tblSubstrat.Substrat AS Substrat, ")
                    SQL.Append("tblSubstratzustand.Substratzustand AS Substratzustand, ")
                    SQL.Append("tblDeckungsgrad.Deckungsgrad AS Deckungsgrad, ")
                    SQL.Append("TabTraegerbaum.Art_wissenschaftlich AS Traegerbaum, ")
                End If

                ' These three columns follow the optional block. Quartiertyp closes the list
                ' without a comma.
                SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
                SQL.Append("tblEinheiten.Einheit AS Einheit, ")
                SQL.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp ")

                ' The first join, to tblKategorie, carries no Right prefix, as in the joined view.
                SQL.Append("FROM " & Left & "tblDaten ")
                SQL.Append("LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")

                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
                SQL.Append(Right & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append(Right & "LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")

                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=TabGenauigkeitAnzahl.ID_URef ")

                SQL.Append(Right & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabParent ON tblArten.ID_Parent=TabParent.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

                If _App.Database.IsServerDataBase Then
                    SQL.Append("LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                    SQL.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                    SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                    SQL.Append("LEFT OUTER JOIN tblSchichten ON tblDaten.ID_Schicht=tblSchichten.ID_Schicht ")
                    SQL.Append("LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
                    SQL.Append("LEFT OUTER JOIN tblMaterial ON tblDaten.ID_Material=tblMaterial.ID_Material ")
                    SQL.Append("LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
                    SQL.Append("LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
                    SQL.Append("LEFT OUTER JOIN tblStadium ON tblDaten.ID_Stadium=tblStadium.ID_Stadium ")
                    SQL.Append("LEFT OUTER JOIN tblSubstrat ON tblDaten.ID_Substrat=tblSubstrat.ID_Substrat ")
                    SQL.Append("LEFT OUTER JOIN tblSubstratzustand ON tblDaten.ID_Substratzustand=tblSubstratzustand.ID_Substratzustand ")
                    SQL.Append("LEFT OUTER JOIN tblDeckungsgrad ON tblDaten.ID_Deckungsgrad=tblDeckungsgrad.ID_Deckungsgrad ")
                    SQL.Append("LEFT OUTER JOIN tblArten TabTraegerbaum ON tblDaten.ID_Traegerbaum=TabTraegerbaum.ID_Art ")
                    SQL.Append("LEFT OUTER JOIN tblWuchsstelle ON tblDaten.ID_Wuchsstelle=tblWuchsstelle.ID_Wuchsstelle ")

                    ' tblLockStatus is matched on GUID_Item against the record's GUID_Daten.
                    ' TabLockStatus then turns ID_Locktype into the text selected as
                    ' Änderungsschutz.
                    SQL.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabLockStatus ON tblLockStatus.ID_Locktype=TabLockStatus.ID_URef ")
                End If

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If
            Case eDatasetTyp.tblDatenArtenliste
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Is = eDBMS.eAccess
                            ' Jet nesting as above: the number of "(" here must match the joins
                            ' below that carry the Right prefix.
                            Left = "(((((((((((((((("
                            Right = ")"
                    End Select
                End If

                ' Only Datum and Jahr, the three species IDs and ID_Alter come from tblDaten. No
                ' GUID_Daten is selected, so rows cannot be traced back to a single record through
                ' this view.
                SQL.Append("SELECT tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr, tblDaten.ID_Art_Negativnachweis AS ID_Art_Negativnachweis, tblDaten.ID_Art_NichtKartiert AS ID_Art_NichtKartiert, tblDaten.ID_Art AS ID_Art, tblDaten.ID_Alter AS ID_Alter, ")


                SQL.Append("tblBeobachter.Beobachter AS Beobachter, ")
                SQL.Append("tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, ")

                ' Adds the seventeen columns RL20001 to RL20017. The same loop repeats for the
                ' parent, the negative-finding species and its parent, and the not-mapped species
                ' and its parent, giving 6 × 17 = 102 such columns. The _P, _Negativ and
                ' _NichtKartiert suffixes keep the aliases unique across the six species tables.
                For AreaID As Integer = 20001 To 20017
                    ' Example: for AreaID 20001 this appends "tblArten.RL20001 AS RL20001, ".
                    SQL.Append("tblArten.RL" & AreaID & " AS RL" & AreaID & ", ")
                Next
                ' The ID_Parent of the record's species is selected here, and the parent's own
                ' columns follow with _P suffixes.
                SQL.Append("tblArten.FFH AS FFH, tblArten.BNatSchG AS BNatSchG, tblArten.SysCode AS SysCode, tblArten.wwSysCode AS wwSysCode, tblArten.Euring AS Euring, tblArten.SystemCode AS SystemCode, tblArten.ID_TaxaStatus AS ID_TaxaStatus, tblArten.ID_Parent AS ID_Parent, ")

                SQL.Append("TabArtenParent.Art_Deutsch AS Art_Deutsch_P, TabArtenParent.Art_Wissenschaftlich AS Art_Wissenschaftlich_P, TabArtenParent.Autor AS Autor_P, ")
                For AreaID As Integer = 20001 To 20017
                    ' Example: for AreaID 20005 this appends "TabArtenParent.RL20005 AS RL20005_P,
                    ' ".
                    SQL.Append("TabArtenParent.RL" & AreaID & " AS RL" & AreaID & "_P, ")
                Next
                SQL.Append("TabArtenParent.FFH AS FFH_P, TabArtenParent.BNatSchG AS BNatSchG_P, TabArtenParent.SysCode AS SysCode_P, TabArtenParent.wwSysCode AS wwSysCode_P, TabArtenParent.Euring AS Euring_P, TabArtenParent.SystemCode AS SystemCode_P, ")

                ' The scientific name is aliased Art_Wiss_… in this view, for example
                ' Art_Wiss_Negativ. That differs from the Art_wissenschaftlich_Negativ helper used
                ' in the views that are relabelled.
                SQL.Append("TabNegativnachweis.Art_Deutsch AS Art_Deutsch_Negativ, TabNegativnachweis.Art_Wissenschaftlich AS Art_Wiss_Negativ, TabNegativnachweis.Autor AS Autor_Negativ, ")
                For AreaID As Integer = 20001 To 20017
                    SQL.Append("TabNegativnachweis.RL" & AreaID & " AS RL" & AreaID & "_Negativ, ")
                Next
                SQL.Append("TabNegativnachweis.FFH AS FFH_Negativ, TabNegativnachweis.BNatSchG AS BNatSchG_Negativ, TabNegativnachweis.SysCode AS SysCode_Negativ, TabNegativnachweis.wwSysCode AS wwSysCode_Negativ, TabNegativnachweis.SystemCode AS SystemCode_Negativ, TabNegativnachweis.Euring AS Euring_Negativ, TabNegativnachweis.ID_TaxaStatus AS ID_TaxaStatus_Negativ, TabNegativnachweis.ID_Parent AS ID_Parent_Negativ, ")

                SQL.Append("TabNegativnachweisParent.Art_Deutsch AS Art_Deutsch_Negativ_P, TabNegativnachweisParent.Art_Wissenschaftlich AS Art_Wiss_Negativ_P, TabNegativnachweisParent.Autor AS Autor_Negativ_P, ")
                For AreaID As Integer = 20001 To 20017
                    SQL.Append("TabNegativnachweisParent.RL" & AreaID & " AS RL" & AreaID & "_Negativ_P, ")
                Next
                SQL.Append("TabNegativnachweisParent.FFH AS FFH_Negativ_P, TabNegativnachweisParent.BNatSchG AS BNatSchG_Negativ_P, TabNegativnachweisParent.SysCode AS SysCode_Negativ_P, TabNegativnachweisParent.wwSysCode AS wwSysCode_Negativ_P, TabNegativnachweisParent.SystemCode AS SystemCode_Negativ_P, TabNegativnachweisParent.Euring AS Euring_Negativ_P, ")


                SQL.Append("TabNichtKartiert.Art_Deutsch AS Art_Deutsch_NichtKartiert, TabNichtKartiert.Art_Wissenschaftlich AS Art_Wiss_NichtKartiert, TabNichtKartiert.Autor AS Autor_NichtKartiert, ")
                For AreaID As Integer = 20001 To 20017
                    SQL.Append("TabNichtKartiert.RL" & AreaID & " AS RL" & AreaID & "_NichtKartiert, ")
                Next
                SQL.Append("TabNichtKartiert.FFH AS FFH_NichtKartiert, TabNichtKartiert.BNatSchG AS BNatSchG_NichtKartiert, TabNichtKartiert.SysCode AS SysCode_NichtKartiert, TabNichtKartiert.SystemCode AS SystemCode_NichtKartiert, TabNichtKartiert.wwSysCode AS wwSysCode_NichtKartiert, TabNichtKartiert.Euring AS Euring_NichtKartiert, TabNichtKartiert.ID_TaxaStatus AS ID_TaxaStatus_NichtKartiert, TabNichtKartiert.ID_Parent AS ID_Parent_NichtKartiert, ")


                SQL.Append("TabNichtKartiertParent.Art_Deutsch AS Art_Deutsch_NichtKartiert_P, TabNichtKartiertParent.Art_Wissenschaftlich AS Art_Wiss_NichtKartiert_P, TabNichtKartiertParent.Autor AS Autor_NichtKartiert_P, ")

                For AreaID As Integer = 20001 To 20017
                    SQL.Append("TabNichtKartiertParent.RL" & AreaID & " AS RL" & AreaID & "_NichtKartiert_P, ")
                Next
                SQL.Append("TabNichtKartiertParent.FFH AS FFH_NichtKartiert_P, TabNichtKartiertParent.BNatSchG AS BNatSchG_NichtKartiert_P, TabNichtKartiertParent.SysCode AS SysCode_NichtKartiert_P, TabNichtKartiertParent.SystemCode AS SystemCode_NichtKartiert_P, TabNichtKartiertParent.wwSysCode AS wwSysCode_NichtKartiert_P, TabNichtKartiertParent.Euring AS Euring_NichtKartiert_P, ")

                ' Group texts are resolved separately for the record's species, the
                ' negative-finding species and the not-mapped species, each through its own
                ' tblArtengruppen alias.
                SQL.Append("tblArtengruppen.Gruppe AS Gruppe, tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
                SQL.Append("TabArtenGNegativ.Gruppe AS Gruppe_Negativ, TabArtenGNegativ.Gruppe_wiss AS Gruppe_wiss_Negativ, ")
                SQL.Append("TabArtenGruppenNK.Gruppe AS Gruppe_NichtKartiert, TabArtenGruppenNK.Gruppe_wiss AS Gruppe_wiss_NichtKartiert, ")
                SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp, ")
                SQL.Append("tblArtenSecundum.Secundum AS Secundum, ")
                SQL.Append("tblHerkunft.Herkunft AS Herkunft, ")
                SQL.Append("tblReproduktion.Reproduktion AS Reproduktion, tblReproduktion.Kuerzel AS Kuerzel_Reproduktion, ")
                SQL.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp, tblQuartiertyp.Kuerzel AS Kuerzel_Quartiertyp, ")

                ' DummyArt closes the list and is returned as selected, without the prefix that
                ' other views add after loading.
                SQL.Append("TabDummyArt.Wert AS DummyArt ")

                SQL.Append("FROM " & Left & "tblDaten ")
                ' No Right prefix on this first join either.
                SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                ' This ON clause reads tblArten.ID_Parent, so the join follows the tblArten join.
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabArtenParent ON tblArten.ID_Parent=TabArtenParent.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")
                SQL.Append(Right & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                SQL.Append(Right & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                SQL.Append(Right & "LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
                ' Each parent alias is joined directly after the species alias its ON clause
                ' refers to.
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweisParent ON TabNegativnachweis.ID_Parent=TabNegativnachweisParent.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiertParent ON TabNichtKartiert.ID_Parent=TabNichtKartiertParent.ID_Art ")
                ' These group joins read TabNegativnachweis and TabNichtKartiert, so they must
                ' stay after both of those joins.
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen TabArtenGNegativ ON TabNegativnachweis.ID_Gruppe=TabArtenGNegativ.ID_Gruppe ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen TabArtenGruppenNK ON TabNichtKartiert.ID_Gruppe=TabArtenGruppenNK.ID_Gruppe ")

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If

            Case eDatasetTyp.tblDatenFFHAnalysisBeobachtungen
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                        Case Is = eDBMS.eAccess
                            ' Jet nesting as above: the number of "(" here must match the joins
                            ' below that carry the Right prefix.
                            Left = "((((("
                            ' Here Left holds five "(" and exactly five joins below carry Right.
                            ' The first join, to tblGeometrie, has none.
                            Right = ")"
                    End Select
                End If

                ' Ortsbezeichnung is read from tblDaten in this view, while the FFH-monitoring
                ' view takes it from tblGeometrie.
                SQL.Append("SELECT tblDaten.Ortsbezeichnung AS Ortsbezeichnung, tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, ")
                SQL.Append("tblDaten.LAEACellCode AS LAEACellCode, ")
                SQL.Append("tblBeobachter.Beobachter AS Beobachter, ")
                SQL.Append("tblArten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Autor AS Autor, tblArten.BfN_Code AS BfN_Code, tblArten.ID_ArtenTyp AS ID_ArtenTyp, tblArten.ID_TaxaStatus AS ID_TaxaStatus, ")
                ' Kuerzel here is the reproduction code, under a plain alias. The species-list
                ' view names it Kuerzel_Reproduktion.
                SQL.Append("tblReproduktion.Reproduktion AS Reproduktion,tblReproduktion.Kuerzel AS Kuerzel, ")
                ' AnzahlMaennl and AnzahlWeibl are aliased Anzahl_M and Anzahl_W, names used only
                ' in this view.
                SQL.Append("tblDaten.Anzahl_Min AS Anzahl_Min,tblEinheiten.Einheit AS Einheit,tblDaten.Details AS Details,tblDaten.AnzahlMaennl AS Anzahl_M,tblDaten.AnzahlWeibl AS Anzahl_W, ")
                SQL.Append("tblDaten.Anzahl_Max AS Anzahl_Max,tblDaten.ID_GenauigkeitAnzahl AS ID_GenauigkeitAnzahl,tblURef_GenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl ")

                SQL.Append("FROM " & Left & "tblDaten ")
                ' No column of tblGeometrie is selected. The join only makes its columns available
                ' to WhereClause and OrderClause.
                SQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                SQL.Append(Right & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList tblURef_GenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=tblURef_GenauigkeitAnzahl.ID_URef ")

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If

            Case eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                ' Compared with the joined view, this list also drops four lookup IDs and the
                ' Date_ and sFeature columns.
                ExcludeListDaten.Add("ID_Reproduktion")
                ExcludeListDaten.Add("ID_Besatz")
                ExcludeListDaten.Add("ID_Revierstatus")
                ExcludeListDaten.Add("ID_Quartiertyp")
                ExcludeListDaten.Add("Date_Create")
                ExcludeListDaten.Add("Date_Insert")
                ExcludeListDaten.Add("Date_Changed")
                ExcludeListDaten.Add("sFeature")
                ExcludeListDaten.Add("GEOM")
                ExcludeListDaten.Add("Date_Service_Upload")
                ExcludeListDaten.Add("Date_Service_Download")
                ExcludeListDaten.Add("GEOM_WGS84")
                ExcludeListDaten.Add("Anzahl")
                ExcludeListDaten.Add("Flag_DownloadQuery")

                ' The tblArten exclusions are the same six as in the joined view, plus
                ' ArtenbildURL and PhaenogrammURL.
                ExcludeListArten.Add("ID_Art")
                ExcludeListArten.Add("ID_Kategorie")
                ExcludeListArten.Add("RefID")
                ExcludeListArten.Add("ArtenbildURL")
                ExcludeListArten.Add("PhaenogrammURL")
                ExcludeListArten.Add("Bemerkung")
                ExcludeListArten.Add("Flag_Filter")
                ExcludeListArten.Add("Flag_DownloadQuery")

                ExcludeListDatenZusatz.Add("GUID_Daten")

                ' Outside server databases these ID columns are left out of the generated list.
                ' Their lookup tables are joined only in the server block below.
                If Not _App.Database.IsServerDataBase Then
                    ' These IDs are kept in the generated list for server databases only.
                    ExcludeListDaten.Add("ID_Stadium")
                    ExcludeListDaten.Add("ID_Substrat")
                    ExcludeListDaten.Add("ID_Substratzustand")
                    ExcludeListDaten.Add("ID_Wuchsstelle")
                    ExcludeListDaten.Add("ID_Deckungsgrad")
                    ExcludeListDaten.Add("ID_Schicht")
                End If

                ' Unlike the other views, this Access check reads _App.Database.DBMS rather than
                ' asking NetObjects.Access for the DBMS of the connection.
                If Not _App.Database.OLEDBConnection Is Nothing Then
                    Select Case _App.Database.DBMS
                        Case Is = eDBMS.eAccess
                            ' Jet nesting as above: the number of "(" here must match the joins
                            ' below that carry the Right prefix.
                            Left = "(((((((((((((((((((((((((((("
                            ' The Right-prefixed joins start with tblArten below. The tblKategorie
                            ' join before them carries no prefix.
                            Right = ")"
                    End Select
                End If

                SQL.Append("SELECT ")

                ' Generated lists come first, as in the joined view, followed by the aliased
                ' lookup and location columns.
                SQL.Append(GetAllFields_Daten(_App, ExcludeListDaten) & ", ")
                SQL.Append(GetAllFields_Arten(_App, ExcludeListArten) & ", ")
                SQL.Append(GetAllFields_DatenZusatz(_App, ExcludeListDatenZusatz) & ", ")

                SQL.Append("tblAufnahme.Datum AS DatumAufnahme, tblAufnahme.DatumGenehmigung AS DatumGenehmigung, ")

                SQL.Append("tblAufnahme.Boden AS Boden, tblAufnahme.Gesamtdeckung AS Gesamtdeckung, tblAufnahme.Hangneigung AS Hangneigung, ")
                SQL.Append("tblAufnahme.Bemerkung AS BemerkungAufnahme, tblAufnahme.Aktenzeichen AS AktenzeichenAufnahme, ")
                SQL.Append("tblAufnahme.Abschnitt AS Abschnitt, tblAufnahme.Lagebeschreibung AS Lagebeschreibung, ")

                ' Location texts come from tblGeometrie and from four more tblBeobachter aliases.
                ' The GUID columns are kept next to the resolved names.
                SQL.Append("tblGeometrie.Nummer AS Nummer, tblBetreuer.Beobachter AS Betreuer, tblGeometrie.GUID_Betreuer AS GUID_Betreuer, tblPaechter.Beobachter AS Paechter, tblBearbeiter.Beobachter AS Bearbeiter, tblGeometrie.GUID_Paechter AS GUID_Paechter, tblEigentuemer.Beobachter AS Eigentuemer, tblGeometrie.GUID_Eigentuemer AS GUID_Eigentuemer, tblGeometrie.Gewaesser AS Gewaesser,tblGeometrie.KastenNummer AS KastenNummer,")
                ' The Ort_ prefix separates these from same-named columns such as
                ' tblDaten.Ortsbezeichnung.
                SQL.Append("tblGeometrie.WKB AS Ort_WKB, tblGeometrie.Synonyme AS Ort_Synonyme, tblGeometrie.Ortsbezeichnung AS Ort_Ortsbezeichnung, ")

                ' In this view tblToleranz is joined for every database, not only server
                ' databases, so the Toleranz column is selected here outside the server block.
                Select Case _App.Version.AppEdition
                    Case Is = clsEnums.eAppEdition.BirdBase
                        SQL.Append("tblToleranz.BirdBase AS Toleranz, ")
                    Case Else
                        SQL.Append("tblToleranz.Toleranz AS Toleranz, ")
                End Select

                SQL.Append("tblArtenTyp.Beschreibung AS ArtenTyp, ")
                SQL.Append("tblArtenSecundum.Secundum AS Secundum, ")
                SQL.Append("tblBeobachter.Beobachter AS Beobachter, ")
                SQL.Append("tblBestimmer.Beobachter AS Bestimmer, ")
                SQL.Append("tblGeprueftVon.Beobachter AS GeprueftVon, ")
                SQL.Append("tblArtengruppen.Gruppe AS Gruppe,tblArtengruppen.Gruppe_wiss AS Gruppe_wiss, ")
                SQL.Append("tblKategorie.Kategorie AS Kategorie, ")
                SQL.Append("tblVerhalten.Verhalten AS Verhalten, ")
                SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
                SQL.Append("tblHerkunft.Herkunft AS Herkunft, ")
                SQL.Append("tblEinheiten.Einheit AS Einheit, ")
                SQL.Append("tblDatenbankherkunft.Datenbankherkunft AS Datenbankherkunft, ")
                SQL.Append("tblVerwendung.Verwendung AS Verwendung, ")
                SQL.Append("tblArtenMemos.Synonyme AS andere_Schreibweisen, ")
                SQL.Append("TabFundtyp.ItemValue AS Fundtyp, ")

                If _App.Database.IsServerDataBase Then
                    ' Server-only tblGeometrie attributes follow, mostly as pairs of an ID and the
                    ' looked-up text.
                    SQL.Append("tblGeometrie.ID_Art_FFH_BfN AS ID_Art_FFH_BfN,tblGeometrie.ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN,tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN,tblGeometrie.ID_Ort_FFH_Land AS ID_Ort_FFH_Land,")
                    SQL.Append("tblGeometrie.ID_Art_Habitat AS ID_Art_Habitat,")
                    SQL.Append("tblArtenHabitat.Art_Deutsch AS Art_Deutsch_Habitat,tblArtenHabitat.Art_Wissenschaftlich AS Art_Wissenschaftlich_Habitat,tblArtenHabitat.Autor AS Autor_Habitat,")
                    ' Example of the ID and text pairing: ID_Kastentyp comes straight from
                    ' tblGeometrie, and Kastentyp comes from the tblKastentyp join.
                    SQL.Append("tblGeometrie.ID_Kastentyp AS ID_Kastentyp,tblKastentyp.Kastentyp AS Kastentyp,tblGeometrie.ID_Landschaftstyp AS ID_Landschaftstyp,tblLandschaftstyp.Landschaftstyp AS Landschaftstyp,tblGeometrie.Flag_Schutzwuerdigkeit AS Flag_Schutzwuerdigkeit,tblGeometrie.ID_Gewaessertyp AS ID_Gewaessertyp,tblGewaessertyp.Gewaessertyp AS Gewaessertyp,")
                    ' tblGeometrie.ID_Status is renamed ID_Ortsstatus, and its text comes from a
                    ' tblUserRefList alias.
                    SQL.Append("tblGeometrie.ID_Naturraum AS ID_Naturraum,tblNaturraum.ItemValue AS Naturraum,tblGeometrie.ID_Einzugsgebiet AS ID_Einzugsgebiet,tblEinzugsgebiet.ItemValue AS Einzugsgebiet,tblGeometrie.ID_Status AS ID_Ortsstatus,tblOrtsstatus.ItemValue AS Ortsstatus,")
                    SQL.Append("tblGeometrie.ID_Biberrevierdetail AS ID_Biberrevierdetail,tblBiberrevierdetail.ItemValue AS Biberrevierdetail,")
                    ' Area, Length and Perimeter are read as stored in tblGeometrie. Nothing is
                    ' computed here.
                    SQL.Append("tblGeometrie.Area AS Area,tblGeometrie.Length AS Length,tblGeometrie.Perimeter AS Perimeter, ")
                    SQL.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
                    SQL.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
                    SQL.Append("tblSammlung.Sammlung AS Sammlung, ")
                    SQL.Append("tblSchichten.Schicht AS Schicht, ")
                    SQL.Append("tblAtlas.Atlas AS Atlas, ")
                    SQL.Append("tblHabitat.Habitat AS Habitat, ")
                    SQL.Append("tblMaterial.Material AS Material, ")
                    SQL.Append("tblBesatz.Besatz AS Besatz, ")
                    SQL.Append("tblRevierstatus.Revierstatus AS Revierstatus, ")
                    SQL.Append("tblQuartiertyp.Quartiertyp AS Quartiertyp, ")
                    SQL.Append("tblStadium.Stadium AS Stadium, ")
                    SQL.Append("tblSubstrat.Substrat AS Substrat, ")
                    SQL.Append("tblSubstratzustand.Substratzustand AS Substratzustand, ")
                    SQL.Append("tblDeckungsgrad.Deckungsgrad AS Deckungsgrad, ")
                    SQL.Append("TabTraegerbaum.Art_wissenschaftlich AS Traegerbaum, ")
                    SQL.Append("tblAlter.Altersdefinition AS Altersdefinition, ")
                    SQL.Append("tblWuchsstelle.Wuchsstelle AS Wuchsstelle, ")
                    SQL.Append("TabNachweissicherheit.ItemValue AS Nachweissicherheit, ")
                    SQL.Append("TabNachweissicherheitErst.ItemValue AS NachweissicherheitErst, ")
                    SQL.Append("TabUnklareMeldung.ItemValue AS UnklareMeldung, ")
                    SQL.Append("TabVerletzung.ItemValue AS Verletzung, ")
                    SQL.Append("TabKoerperseite.ItemValue AS Koerperseite, ")
                    SQL.Append("TabBiotop.ItemValue AS Biotop, ")
                    SQL.Append("TabAktuellerZustand.ItemValue AS AktuellerZustand, ")

                    Select Case _App.Version.AppEdition
                        Case Is = clsEnums.eAppEdition.BirdBase
                            SQL.Append("tblRingnummerAlias.Sonderkennzeichen AS Sonderkennzeichen, ")
                            SQL.Append("tblURef_SonderkennzeichenArt.ItemValue AS SonderkennzeichenArt, ")
                            SQL.Append("tblURef_SonderkennzeichenInh.ItemValue AS SonderkennzeichenInhalt, ")
                            SQL.Append("tblURef_SonderkennzeichenArt.BirdBase AS SonderkennzeichenArtKuerzel, ")
                            SQL.Append("tblURef_SonderkennzeichenInh.BirdBase AS SonderkennzeichenInhaltKuerzel, ")
                    End Select

                End If

                ' Herausgabegenauigkeit is joined for every database in this view, so it is
                ' selected outside the server block.
                SQL.Append("tblHerausgabegenauigkeit.Herausgabegenauigkeit AS Herausgabegenauigkeit, ")

                ' Empty placeholders filled after loading, as in the joined view.
                SQL.Append("'' AS Negativnachweis, ")
                SQL.Append("'' AS NichtKartiert, ")
                SQL.Append("TabNegativnachweis.Art_wissenschaftlich AS Art_wissenschaftlich_Negativ, ")
                SQL.Append("TabNegativnachweis.Art_deutsch AS Art_deutsch_Negativ, ")
                SQL.Append("TabNegativnachweis.Autor AS Autor_Negativ, ")
                SQL.Append("TabNichtKartiert.Art_wissenschaftlich AS Art_wissenschaftlich_NKartiert, ")
                SQL.Append("TabNichtKartiert.Art_deutsch AS Art_deutsch_NKartiert, ")
                SQL.Append("TabNichtKartiert.Autor AS Autor_NKartiert, ")

                SQL.Append("TabParent.Art_wissenschaftlich AS Art_wissenschaftlich_Valid, TabParent.Autor AS Autor_Valid, ")

                ' DummyArt closes the select list without a trailing comma.
                SQL.Append("TabDummyArt.Wert AS DummyArt ")

                SQL.Append("FROM " & Left & "tblDaten ")
                SQL.Append("LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabParent ON tblArten.ID_Parent=TabParent.ID_Art ")
                ' tblDatenZusatz is joined early. The server-only joins later in the query read
                ' its columns in their ON clauses.
                SQL.Append(Right & "LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                SQL.Append(Right & "LEFT OUTER JOIN tblAufnahme ON tblDaten.GUID_Group=tblAufnahme.GUID_Aufnahme ")
                ' tblGeometrie must precede the four location person joins and the server joins
                ' that read its columns.
                SQL.Append(Right & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                ' In this view tblToleranz is part of the Right-prefixed chain, not of the server
                ' block.
                SQL.Append(Right & "LEFT OUTER JOIN tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblGeprueftVon ON tblDaten.GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                SQL.Append(Right & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                SQL.Append(Right & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDatenbankherkunft ON tblDaten.GUID_Datenbankherkunft=tblDatenbankherkunft.GUID_Datenbankherkunft ")
                SQL.Append(Right & "LEFT OUTER JOIN tblVerwendung ON tblDaten.ID_Verwendung=tblVerwendung.ID_Verwendung ")
                SQL.Append(Right & "LEFT OUTER JOIN tblHerausgabegenauigkeit ON tblDaten.ID_Herausgabegenauigkeit=tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit ")

                ' Four more tblBeobachter aliases, keyed by GUID columns of tblGeometrie instead
                ' of tblDaten.
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBetreuer ON tblGeometrie.GUID_Betreuer=tblBetreuer.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
                SQL.Append(Right & "LEFT OUTER JOIN tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")

                SQL.Append(Right & "LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArtenMemos ON tblDaten.ID_Art=tblArtenMemos.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblUserRefList TabFundtyp ON tblDaten.ID_Fundtyp=TabFundtyp.ID_URef ")

                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")
                SQL.Append(Right & "LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

                ' Server-only joins, left outside the Jet parenthesis chain like in the joined
                ' view.
                If _App.Database.IsServerDataBase Then
                    ' tblArtenHabitat is yet another tblArten alias, keyed by
                    ' tblGeometrie.ID_Art_Habitat. That makes six tblArten aliases in this view on
                    ' server databases.
                    SQL.Append("LEFT OUTER JOIN tblArten tblArtenHabitat ON tblGeometrie.ID_Art_Habitat=tblArtenHabitat.ID_Art ")
                    SQL.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                    SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                    SQL.Append("LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
                    SQL.Append("LEFT OUTER JOIN tblSchichten ON tblDaten.ID_Schicht=tblSchichten.ID_Schicht ")
                    SQL.Append("LEFT OUTER JOIN tblAtlas ON tblDaten.GUID_Atlas=tblAtlas.GUID_Atlas ")
                    SQL.Append("LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
                    SQL.Append("LEFT OUTER JOIN tblMaterial ON tblDaten.ID_Material=tblMaterial.ID_Material ")
                    SQL.Append("LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
                    SQL.Append("LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
                    SQL.Append("LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
                    SQL.Append("LEFT OUTER JOIN tblStadium ON tblDaten.ID_Stadium=tblStadium.ID_Stadium ")
                    SQL.Append("LEFT OUTER JOIN tblSubstrat ON tblDaten.ID_Substrat=tblSubstrat.ID_Substrat ")
                    SQL.Append("LEFT OUTER JOIN tblSubstratzustand ON tblDaten.ID_Substratzustand=tblSubstratzustand.ID_Substratzustand ")
                    SQL.Append("LEFT OUTER JOIN tblDeckungsgrad ON tblDaten.ID_Deckungsgrad=tblDeckungsgrad.ID_Deckungsgrad ")
                    SQL.Append("LEFT OUTER JOIN tblArten TabTraegerbaum ON tblDaten.ID_Traegerbaum=TabTraegerbaum.ID_Art ")
                    SQL.Append("LEFT OUTER JOIN tblWuchsstelle ON tblDaten.ID_Wuchsstelle=tblWuchsstelle.ID_Wuchsstelle ")
                    ' Lookup joins keyed by tblGeometrie columns. They rely on the tblGeometrie
                    ' join earlier in the chain.
                    SQL.Append("LEFT OUTER JOIN tblKastentyp ON tblGeometrie.ID_Kastentyp=tblKastentyp.ID_Kastentyp ")
                    SQL.Append("LEFT OUTER JOIN tblLandschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblLandschaftstyp.ID_Landschaftstyp ")
                    SQL.Append("LEFT OUTER JOIN tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList tblNaturraum ON tblGeometrie.ID_Naturraum=tblNaturraum.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList tblBiberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tblBiberrevierdetail.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList tblEinzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblEinzugsgebiet.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList tblOrtsstatus ON tblGeometrie.ID_Status=tblOrtsstatus.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter=tblAlter.ID_Alter ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabNachweissicherheit ON tblDaten.ID_Nachweissicherheit=TabNachweissicherheit.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabNachweissicherheitErst ON tblDatenZusatz.ID_Nachweissicherheit_Erst=TabNachweissicherheitErst.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabUnklareMeldung ON tblDatenZusatz.ID_UnklareMeldung=TabUnklareMeldung.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabVerletzung ON tblDatenZusatz.ID_Verletzung=TabVerletzung.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabKoerperseite ON tblDatenZusatz.ID_Koerperseite=TabKoerperseite.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabAktuellerZustand ON tblDatenZusatz.ID_AktuellerZustand=TabAktuellerZustand.ID_URef ")
                    SQL.Append("LEFT OUTER JOIN tblUserRefList TabBiotop ON tblDatenZusatz.ID_Biotop=TabBiotop.ID_URef ")

                    Select Case _App.Version.AppEdition
                        Case Is = clsEnums.eAppEdition.BirdBase
                            ' Same BirdBase-only alias joins as in the joined view, feeding the
                            ' Sonderkennzeichen columns selected above.
                            SQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten AND ID_AliasTyp=523 ")
                            SQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenInh ON tblRingnummerAlias.ID_InhaltSonderkennzeichen=tblURef_SonderkennzeichenInh.ID_URef ")
                            SQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenArt ON tblRingnummerAlias.ID_ArtSonderkennzeichen=tblURef_SonderkennzeichenArt.ID_URef ")
                    End Select

                End If

                ' As in every view, the filter is raw SQL. Its table names must match the aliases
                ' joined here, which differ between server and other databases.
                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

                If _OrderClause <> "" Then
                    SQL.Append(" ORDER BY " & _OrderClause)
                End If

            ' This view uses INNER JOIN, so records whose ID_Art has no tblArten row are left out,
            ' unlike in the list views. The raster and range views append no ORDER BY, so
            ' OrderClause has no effect on them.
            Case eDatasetTyp.tblDatenRasterCalculation
                SQL.Append("SELECT tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.GUID_Daten AS GUID_Daten, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblDaten.ID_Verwendung AS ID_Verwendung, ")
                SQL.Append("tblDaten.ID_Art AS ID_Art, tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr, tblDaten.ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, tblDaten.ID_Toleranz AS ID_Toleranz, tblDaten.ID_Nachweissicherheit AS ID_Nachweissicherheit, tblDaten.ID_Qualitaet AS ID_Qualitaet, ")
                ' MTB, Raster and the LAEA codes are selected here but not in the variant with
                ' joins.
                SQL.Append("tblDaten.MTB AS MTB, tblDaten.Raster AS Raster, tblDaten.LAEACellCode AS LAEACellCode, tblDaten.LAEARaster AS LAEARaster, tblDaten.LAEA1CellCode AS LAEA1CellCode ")
                ' No parentheses are added for Access. This view has a single join, and the later
                ' LEFT OUTER JOIN replacement does not touch INNER JOIN.
                SQL.Append("FROM tblDaten ")
                SQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")


                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

            ' Joins tblDatenZusatz so that WhereClause may filter on its columns. None of its
            ' columns are selected.
            Case eDatasetTyp.tblDatenRasterCalculationWithJoins

                SQL.Append("SELECT tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.GUID_Daten AS GUID_Daten, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_wissenschaftlich AS Art_wissenschaftlich, tblDaten.ID_Verwendung AS ID_Verwendung, ")
                SQL.Append("tblDaten.ID_Art AS ID_Art, tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr, tblDaten.ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, tblDaten.ID_Toleranz AS ID_Toleranz, tblDaten.ID_Nachweissicherheit AS ID_Nachweissicherheit, tblDaten.ID_Qualitaet AS ID_Qualitaet ")
                SQL.Append("FROM tblDaten ")
                SQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
                ' This is the only outer join in this view. For Access it is shortened to LEFT
                ' JOIN by the replacement after the Select.
                SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

            ' Returns IDs only, with no names. OrderClause is ignored here as well.
            Case eDatasetTyp.tblDatenRangeListe
                ' ID_Reproduktion, together with the parent and taxa-status IDs of all three
                ' species references, is returned as raw values.
                SQL.Append("SELECT tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84, tblDaten.GUID_Daten AS GUID_Daten, tblDaten.ID_Art AS ID_Art, ")
                SQL.Append("tblDaten.Datum AS Datum, tblDaten.Jahr AS Jahr, tblDaten.ID_Reproduktion AS ID_Reproduktion, tblDaten.ID_Art_Negativnachweis AS ID_Art_Negativnachweis, tblDaten.ID_Art_NichtKartiert AS ID_Art_NichtKartiert, ")
                SQL.Append("TabDummyArt.Wert AS DummyArt, tblArten.ID_Parent AS ID_Parent, tblArten.ID_TaxaStatus AS ID_TaxaStatus, TabArtenNegativ.ID_Parent AS ID_Parent_Negativ, TabArtenNegativ.ID_TaxaStatus AS ID_TaxaStatus_Negativ, TabNichtKartiert.ID_Parent AS ID_Parent_NichtKartiert, TabNichtKartiert.ID_TaxaStatus AS ID_TaxaStatus_NichtKartiert ")

                ' The detail join and three tblArten aliases follow tblDaten directly, with no
                ' Left or Right strings.
                SQL.Append("FROM tblDaten ")
                SQL.Append("LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")
                SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append("LEFT OUTER JOIN tblArten TabArtenNegativ ON tblDaten.ID_Art_Negativnachweis=TabArtenNegativ.ID_Art ")
                SQL.Append("LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")

                If _WhereClause <> "" Then
                    SQL.Append(" WHERE " & _WhereClause)
                End If

        End Select

        ' Jet expects the short form LEFT JOIN. The replacement runs over the finished text, so
        ' every view written with LEFT OUTER JOIN is covered. The leading blank only adds
        ' whitespace.
        If Not _App.Database.OLEDBConnection Is Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case Is = eDBMS.eAccess
                    ' StringBuilder.Replace matches case-sensitively. Every join in this method is
                    ' written in upper case, and a WhereClause containing that exact text would be
                    ' rewritten as well, since it is already part of the builder.
                    SQL.Replace("LEFT OUTER JOIN", " LEFT JOIN")
            End Select
        End If

        ' The previous results are released before being replaced.
        If Not _Dataset Is Nothing Then
            _Dataset.Dispose()
        End If
        ' Everything below reads only Tables(0) of the result.
        _Dataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True)

        'Details in AddIn-Namen übertragen
        Select Case _DataSetType
            ' Only the two joined views carry ID_AddIn. The Erweiterung column receives the
            ' readable description of that enum value.
            Case eDatasetTyp.tblDatenWithJoins, eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                ' Skipped when GetDataSet returned Nothing.
                If Not _Dataset Is Nothing Then
                    If _Dataset.Tables(0).Columns.Contains("ID_AddIn") Then
                        ' Type.GetType("System.String") resolves to String, so the new column
                        ' holds text.
                        _Dataset.Tables(0).Columns.Add("Erweiterung", Type.GetType("System.String"))
                    End If

                    For Each Row As DataRow In _Dataset.Tables(0).Rows
                        ' A NULL ID_AddIn becomes 0 before the cast to eAddInType.
                        AddInName = clsEnums.GetEnumDescription(CType(NZ(Row("ID_AddIn"), 0), clsEnums.eAddInType))
                        ' Erweiterung is written after the query and is not part of the SQL.
                        ' WhereClause and OrderClause cannot refer to it, but GetDataRows can,
                        ' because it filters the loaded table.
                        Row("Erweiterung") = AddInName
                    Next
                End If
        End Select

        Select Case _DataSetType
            ' The label rewrite covers only these four views. Species-list, analysis, raster and
            ' range views keep the raw species IDs for their callers.
            Case eDatasetTyp.tblDatenWithJoins, eDatasetTyp.tblDatenWithJoinsAndOrtsdaten, eDatasetTyp.tblDatenGruppenbeobachtung, eDatasetTyp.tblDatenFFHMonitoring
                'Kein Nachweis und nicht kartiert auf Basis der Art-ID ins Display eintragen
                If Not _Dataset Is Nothing Then
                    ' The SELECT lists differ per view, so each display column is written only
                    ' where the view actually returned it. DataColumnCollection looks names up
                    ' case-insensitively, so "Art_Wissenschaftlich" also finds a column aliased
                    ' "Art_wissenschaftlich".
                    Dim HasFieldArtDeutsch As Boolean = _Dataset.Tables(0).Columns.Contains("Art_Deutsch")
                    Dim HasFieldArtWissenschaftlich As Boolean = _Dataset.Tables(0).Columns.Contains("Art_Wissenschaftlich")
                    Dim HasFieldAutor As Boolean = _Dataset.Tables(0).Columns.Contains("Autor")
                    ' All four views handled here select the '' placeholders, so these two flags
                    ' are True for each of them.
                    Dim HasFieldNegativnachweis As Boolean = _Dataset.Tables(0).Columns.Contains("Negativnachweis")
                    Dim HasFieldNichtKartiert As Boolean = _Dataset.Tables(0).Columns.Contains("NichtKartiert")

                    For Each Row As DataRow In _Dataset.Tables(0).Rows
                        ' Rows whose ID_Art IsNegativNachweis flags show the species from
                        ' ID_Art_Negativnachweis instead, behind a marker prefix. The three checks
                        ' below run in sequence on the same row, so a later match overwrites
                        ' Art_Deutsch and Art_Wissenschaftlich written by an earlier one.
                        If _App.NetObjects.Functions.IsNegativNachweis(NZ(Row("ID_Art"), 0)) Then
                            ' Only Art_Deutsch gets the "Kein Nachweis: " prefix. Example:
                            ' Art_Deutsch_Negativ "Erdkröte" becomes "Kein Nachweis: Erdkröte",
                            ' and a missing species leaves just the prefix.
                            If HasFieldArtDeutsch Then Row("Art_Deutsch") = "Kein Nachweis: " & NZ(Row("Art_Deutsch_Negativ"), "")
                            If HasFieldArtWissenschaftlich Then Row("Art_Wissenschaftlich") = "Negativnachweis: " & NZ(Row("Art_Wissenschaftlich_Negativ"), "")
                            If HasFieldAutor Then Row("Autor") = "Negativnachweis: " & NZ(Row("Autor_Negativ"), "")
                            If HasFieldNegativnachweis Then
                                ' The query builder is reused as a scratch buffer here. The query
                                ' text was already handed to GetDataSet, so clearing it loses
                                ' nothing. Example: scientific "Bufo bufo", author "L.", German
                                ' "Erdkröte" gives "Bufo bufo L. / Erdkröte". An empty author
                                ' drops the middle part. An empty German name, or one equal to the
                                ' scientific name, drops the " / " part.
                                SQL.Clear()
                                ' The scientific name is appended untrimmed. A NULL value becomes
                                ' "" through NZ.
                                SQL.Append(NZ(Row("Art_Wissenschaftlich_Negativ"), ""))
                                If NZ(Row("Autor_Negativ"), "").ToString.Trim <> "" Then SQL.Append(" " & NZ(Row("Autor_Negativ"), ""))
                                ' The German name is trimmed before the comparison but the
                                ' scientific name is not. A scientific name with trailing blanks
                                ' therefore never counts as equal to the German one.
                                If NZ(Row("Art_Deutsch_Negativ"), "").ToString.Trim <> NZ(Row("Art_Wissenschaftlich_Negativ"), "") And NZ(Row("Art_Deutsch_Negativ"), "").ToString.Trim <> "" Then SQL.Append(" / " & NZ(Row("Art_Deutsch_Negativ"), ""))
                                ' Only the placeholder column receives the composed text. The
                                ' helper columns read here are removed after the loop.
                                Row("Negativnachweis") = SQL.ToString
                            End If
                        End If

                        If _App.NetObjects.Functions.IsNichtKartiert(NZ(Row("ID_Art"), 0)) Then
                            ' Example: Art_Deutsch_NKartiert "Erdkröte" becomes "Nicht kartierte
                            ' Art: Erdkröte". The same prefix is used for all three fields.
                            If HasFieldArtDeutsch Then Row("Art_Deutsch") = "Nicht kartierte Art: " & NZ(Row("Art_Deutsch_NKartiert"), "")
                            If HasFieldArtWissenschaftlich Then Row("Art_Wissenschaftlich") = "Nicht kartierte Art: " & NZ(Row("Art_Wissenschaftlich_NKartiert"), "")
                            If HasFieldAutor Then Row("Autor") = "Nicht kartierte Art: " & NZ(Row("Autor_NKartiert"), "")

                            If HasFieldNichtKartiert Then
                                SQL.Clear()
                                ' The builder was cleared just before, so no text from the
                                ' negative-finding branch carries over.
                                SQL.Append(NZ(Row("Art_Wissenschaftlich_NKartiert"), ""))
                                If NZ(Row("Autor_NKartiert"), "").ToString.Trim <> "" Then SQL.Append(" " & NZ(Row("Autor_NKartiert"), ""))
                                ' Same composition as for negative findings, built from the
                                ' NKartiert columns and written to the NichtKartiert placeholder
                                ' column.
                                If NZ(Row("Art_Deutsch_NKartiert"), "").ToString.Trim <> NZ(Row("Art_Wissenschaftlich_NKartiert"), "") And NZ(Row("Art_Deutsch_NKartiert"), "").ToString.Trim <> "" Then SQL.Append(" / " & NZ(Row("Art_Deutsch_NKartiert"), ""))
                                ' Written only to the NichtKartiert placeholder. The
                                ' Negativnachweis column of the same row is left as it was.
                                Row("NichtKartiert") = SQL.ToString
                            End If
                        End If

                        ' The display text comes from TabDummyArt.Wert, the free-text detail
                        ' joined per record. A row without that detail gets the prefix followed by
                        ' an empty string.
                        If _App.NetObjects.Functions.IsDummyArt(NZ(Row("ID_Art"), 0)) Then
                            ' Autor is not rewritten for these records. It keeps the author of the
                            ' row's own ID_Art.
                            If HasFieldArtDeutsch Then Row("Art_Deutsch") = "Nicht eingepflegte Art: " & NZ(Row("DummyArt"), "")
                            If HasFieldArtWissenschaftlich Then Row("Art_Wissenschaftlich") = "Nicht eingepflegte Art: " & NZ(Row("DummyArt"), "")
                        End If

                        ' This must run after the relabelling above. For any status other than 1
                        ' or 2, including a missing one (NZ gives 0), the valid name is copied
                        ' from the row's own Art_wissenschaftlich and Autor. That copy includes
                        ' any "Negativnachweis: " or "Nicht kartierte Art: " prefix just written.
                        ' Status 2 keeps the parent name from TabParent, and status 1 blanks it.
                        Select Case NZ(Row("ID_TaxaStatus"), 0)
                            Case 2
                                'Dabei belassen
                            Case 1
                                ' Status 1 blanks both _Valid columns, so such rows show no valid
                                ' name.
                                Row("Art_wissenschaftlich_Valid") = ""
                                Row("Autor_Valid") = ""
                            Case Else
                                Row("Art_wissenschaftlich_Valid") = Row("Art_wissenschaftlich")
                                Row("Autor_Valid") = Row("Autor")
                        End Select
                    Next
                    ' These helper columns are only needed to compose the display texts above and
                    ' are dropped afterwards. DataColumnCollection.Remove throws when a named
                    ' column is absent, so every view in this Case must select all six.
                    _Dataset.Tables(0).Columns.Remove("Art_Wissenschaftlich_NKartiert")
                    ' The removal order does not matter. Each Remove call throws if its column is
                    ' absent, whatever its position.
                    _Dataset.Tables(0).Columns.Remove("Autor_NKartiert")
                    _Dataset.Tables(0).Columns.Remove("Art_Deutsch_NKartiert")
                    _Dataset.Tables(0).Columns.Remove("Art_Wissenschaftlich_Negativ")
                    _Dataset.Tables(0).Columns.Remove("Autor_Negativ")
                    _Dataset.Tables(0).Columns.Remove("Art_Deutsch_Negativ")
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Values start at 2, and no member has the value 0 or 1. A variable of this type left at its
    ''' default therefore matches no Case in this class.
    ''' </summary>
    Public Enum eDatasetTyp
        tblDatenWithJoins = 2
        tblDatenArtenliste = 3
        tblDatenFFHAnalysisBeobachtungen = 4
        tblDatenWithJoinsAndOrtsdaten = 5
        tblDatenRasterCalculation = 6
        tblDatenGruppenbeobachtung = 7
        tblDatenFFHMonitoring = 8
        tblDatenList = 9
        tblDatenRangeListe = 10
        tblDatenRasterCalculationWithJoins = 11
    End Enum
    ''' <summary>
    ''' The filter uses DataTable.Select expression syntax, not SQL, and applies to the rows already
    ''' loaded. An empty string returns every row. Reading Dataset triggers the query if nothing is
    ''' cached yet.
    ''' </summary>
    Public Function GetDataRows(ByVal WhereClause As String) As DataRow()
        ' Reading Dataset here may run FillDataset. When loading yields no DataSet, Nothing is
        ' returned rather than an empty array.
        If Dataset Is Nothing Then
            Return Nothing
        End If

        ' The parameter shadows the WhereClause property, so the SQL filter is not involved.
        ' Example: "Jahr = 2020" returns the loaded rows with that year as an array of the table's
        ' own rows, so edits to them change the cached DataSet.
        Return Dataset.Tables(0).Select(WhereClause)
    End Function
End Class
