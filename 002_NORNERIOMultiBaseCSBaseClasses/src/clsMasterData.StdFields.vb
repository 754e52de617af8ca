' Sets up a master-data object for one kind of lookup table, chosen once at construction and
' stored in _Type. The kind decides three things: the standard column list built by SetStdFields,
' the key-field type returned by KeyFieldDataType, and the table name resolved through
' GetBaseTable. Both constructors store the application first and then the kind, then run
' SetStdFields and then SetFields. SetFields can load the detail-type dataset from the OLE DB
' connection, calls SetAllFields and clears _Dataset. RefreshDataset goes through ClearAllData,
' which rebuilds the standard and combined field lists and drops _Dataset. It does not re-query
' the detail types. On every path shown here, SetStdFields runs before SetAllFields.
Imports NORNERIO.Standard.BaseClasses.Enums

Partial Public Class clsMasterData

#Region " local declarations"
    ''' <summary>
    ''' Selects every Select Case in this part of the class. The default matches what the
    ''' one-argument constructor sets explicitly, so both constructors start from
    ''' SpezielleArtengruppe unless a kind is passed.
    ''' </summary>
    Private _Type As clsEnums.eMasterData = clsEnums.eMasterData.SpezielleArtengruppe
    ''' <summary>
    ''' Emptied together with _StdFields at the start of each SetStdFields call, so extra fields
    ''' never survive a change of standard fields. Nothing in this part adds to it.
    ''' </summary>
    Private _AdditionalFields As New NORNERIO.Standard.BaseClasses.clsCollection
    Private _AllFields As New NORNERIO.Standard.BaseClasses.clsCollection
    ''' <summary>
    ''' Holds the column names for the current kind. SetStdFields refills it from a comma-separated
    ''' list and clears it first, so repeated refreshes do not append duplicate names.
    ''' </summary>
    Private _StdFields As New NORNERIO.Standard.BaseClasses.clsCollection
    Private _ColumnCaptions As New Dictionary(Of String, String)
    Private _SQLFilter As String = ""
    Private _IsJoinArtenMemos As Boolean = False
    Private _IsJoinArtenTypen As Boolean = False
    Private _IsJoinArtenSecundum As Boolean = False
    ''' <summary>
    ''' Defaults to no SQL filter, no extra joins and a row limit of 100.
    ''' </summary>
    Private _MaxRows As Integer = 100
#End Region

#Region " Properties"

    ''' <summary>
    ''' Gets its result in two stages. Kinds in the first two non-empty Case groups return a fixed
    ''' type without touching the database table. Everything else, including the long third group
    ''' with its empty body, falls out of the Select and asks the base table. For example,
    ''' Verletzung_Art returns Int32 at once, WMS returns Guid at once, and Einheit returns the base
    ''' table's key type, or Int32 if no base table is found.
    ''' </summary>
    Public Overloads ReadOnly Property KeyFieldDataType As System.Type
        Get
            Dim tblX As NORNERIO.MultiBaseCS.Tables.clsTable

            Select Case _Type
                ' These kinds always report Int32, whatever key type their base table actually
                ' has, because the lookup below is never reached for them.
                Case clsEnums.eMasterData.SpezielleArtengruppe_Arten,
                     clsEnums.eMasterData.Verletzung_Aktueller_Zustand,
                     clsEnums.eMasterData.Verletzung_Art,
                     clsEnums.eMasterData.Verletzung_Koerperseite,
                     clsEnums.eMasterData.BatBase_Ringfarben,
                     clsEnums.eMasterData.BatBase_Beringungszentralen,
                     clsEnums.eMasterData.BatBase_Biotope,
                     clsEnums.eMasterData.VorkommenNatürlicherFeinde,
                     clsEnums.eMasterData.GenauigkeitAnzahl,
                     clsEnums.eMasterData.GenauigkeitDatum,
                     clsEnums.eMasterData.FundTyp,
                     clsEnums.eMasterData.Nachweissicherheit,
                     clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden,
                     clsEnums.eMasterData.BirdBase_BeringerStatus,
                     clsEnums.eMasterData.BirdBase_Brieftypen,
                     clsEnums.eMasterData.BirdBase_Ringfarbe,
                     clsEnums.eMasterData.BirdBase_Fundursachen,
                     clsEnums.eMasterData.BirdBase_Fundzustand,
                     clsEnums.eMasterData.BirdBase_Mitteilungen,
                     clsEnums.eMasterData.BirdBase_Ringmaterial,
                     clsEnums.eMasterData.BirdBase_AliasTyp,
                     clsEnums.eMasterData.BirdBase_BStatus_1,
                     clsEnums.eMasterData.BirdBase_BStatus_2,
                     clsEnums.eMasterData.BirdBase_BStatus_3,
                     clsEnums.eMasterData.BirdBase_BStatus_4,
                     clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art,
                     clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt,
                     clsEnums.eMasterData.BirdBase_Fundstatus,
                     clsEnums.eMasterData.BirdBase_Verifikation_Ring,
                     clsEnums.eMasterData.BirdBase_Verweistyp,
                     clsEnums.eMasterData.Biotoptyp,
                     clsEnums.eMasterData.GeographischeEinheiten
                    Return GetType(Int32) 'Datentypen nur zum ersten Test aufbereitet, muss bei den einzelnen Tabellen nicht immer Int32 sein
                ' BirdBase_Zentralen has no ID column in its standard field list, and its key is
                ' reported as Guid.
                Case clsEnums.eMasterData.BirdBase_Zentralen
                    Return GetType(Guid) 'Datentypen nur zum ersten Test aufbereitet, muss bei den einzelnen Tabellen nicht immer Int32 sein
                ' WMS, WMTS and WorkerItems are reported as Guid. Their standard field lists in
                ' SetStdFields have no ID_ column either.
                Case clsEnums.eMasterData.WMS, clsEnums.eMasterData.WMTS, clsEnums.eMasterData.WorkerItems
                    Return GetType(Guid) 'Datentypen nur zum ersten Test aufbereitet, muss bei den einzelnen Tabellen nicht immer Int32 sein
                ' This Case has no statements, so these kinds behave exactly like Case Else.
                ' Listing them only documents that they deliberately take their type from the base
                ' table below.
                Case clsEnums.eMasterData.Einheit,
                     clsEnums.eMasterData.Herkunft,
                     clsEnums.eMasterData.Nachweistyp,
                     clsEnums.eMasterData.Qualitaet,
                     clsEnums.eMasterData.Reproduktionsstadium,
                     clsEnums.eMasterData.Sammlung,
                     clsEnums.eMasterData.Toleranz,
                     clsEnums.eMasterData.Verhalten,
                     clsEnums.eMasterData.Merkmal,
                     clsEnums.eMasterData.Vordefiniertes_Zusatzfeld,
                     clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert,
                     clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement,
                     clsEnums.eMasterData.Atlas,
                     clsEnums.eMasterData.Datenbankherkunft,
                     clsEnums.eMasterData.Quelle,
                     clsEnums.eMasterData.Region,
                     clsEnums.eMasterData.Literatur,
                     clsEnums.eMasterData.User,
                     clsEnums.eMasterData.ErrorLog,
                     clsEnums.eMasterData.ActionLog,
                     clsEnums.eMasterData.Stadium,
                     clsEnums.eMasterData.Substrat,
                     clsEnums.eMasterData.Substratzustand,
                     clsEnums.eMasterData.Wuchsstelle,
                     clsEnums.eMasterData.Quartiertyp,
                     clsEnums.eMasterData.Ortstyp,
                     clsEnums.eMasterData.Ortsdetails,
                     clsEnums.eMasterData.Alter,
                     clsEnums.eMasterData.Habitat,
                     clsEnums.eMasterData.BirdBase_Ringserien,
                     clsEnums.eMasterData.Gewaesser

                    'Ich verstehe im Moment nicht, warum diese Felder als Integer initialisiert werden, das macht doch nur unnötige Nullwerte,
                    'herausnehmen und damit default als Int64 und somit ohne Nullwerte

                Case Else : Exit Select
            End Select

            ' Fallback for every kind not answered above: the key type of the table returned by
            ' GetBaseTable.
            tblX = Me.GetBaseTable()
            If Not tblX Is Nothing Then
                Return tblX.KeyFieldDataType
            Else
                ' When no base table can be resolved, the key type defaults to Int32, the same
                ' type as the fixed first group.
                Return GetType(Int32)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string rather than Nothing when GetBaseTable finds no table, so callers
    ''' should test for "" to detect an unresolved kind.
    ''' </summary>
    Public ReadOnly Property DataTableName() As String
        Get
            Dim tblX As NORNERIO.MultiBaseCS.Tables.clsTable = GetBaseTable
            If Not tblX Is Nothing Then Return tblX.TableName
            Return ""
        End Get
    End Property


#End Region

#Region " Methods"

#Region " Constructors"
    ''' <summary>
    ''' _App and _Type must be assigned before the field setup. SetStdFields branches on _Type, and
    ''' SetFields exits early when _App or its OLE DB connection is Nothing.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication, ByVal Type As clsEnums.eMasterData)
        MyBase.New()
        _App = Application
        _Type = Type
        Me.SetStdFields()
        SetFields()
    End Sub

    ''' <summary>
    ''' Same sequence as the other constructor, with the kind fixed to SpezielleArtengruppe. Its
    ''' standard fields are ID_SpezielleGruppe, Gruppe, Kategorie and Anzahl Arten.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        MyBase.New()
        _App = Application
        _Type = clsEnums.eMasterData.SpezielleArtengruppe
        Me.SetStdFields()
        SetFields()
    End Sub
#End Region

#Region " Daten"
    ''' <summary>
    ''' Only delegates to ClearAllData. The detail-type dataset loaded in SetFields is kept as it
    ''' is, not re-queried.
    ''' </summary>
    Public Sub RefreshDataset()
        ClearAllData()
    End Sub

    ''' <summary>
    ''' löst die Stoffliste auf bzw. setzt alles frei
    ''' </summary>
    Private Sub ClearAllData()

        ' Rebuilds the standard list first and then the combined list. This is the same order as
        ' in the constructors, but unlike SetFields it skips the connection checks and the
        ' detail-type query.
        Me.SetStdFields()
        SetAllFields()
        ' Dropping the dataset reference here is the actual "refresh": the object keeps its field
        ' definitions but holds no data afterwards.
        _Dataset = Nothing

    End Sub

#End Region

#Region " Felder"
    ''' <summary>
    ''' If the application or its OLE DB connection is missing, the sub returns before anything
    ''' changes. In that case SetAllFields is not called, _Dataset is left untouched and
    ''' _DatasetDetailFields keeps its previous value.
    ''' </summary>
    Private Sub SetFields()
        If _App Is Nothing Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        ' Reset before the query so that on PostgreSQL, where no query is run, the detail fields
        ' end up Nothing rather than stale.
        _DatasetDetailFields = Nothing

        If Not _App.Database.OLEDBConnection Is Nothing Then
            ' The detail-type table is read only when the DBMS is not PostgreSQL. The query takes
            ' all rows of tblArtenDetailTyp except those whose ID_Referenz is in the fixed
            ' exclusion list, using the application's command timeout and current transaction.
            If Not DBMS = eDBMS.ePostGreSQL Then
                _DatasetDetailFields = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetailTyp WHERE ID_Referenz NOT IN (3,47,51,52,53,55,57)",
                                                        _App.Database.CommandTimeOut,
                                                        False, _App.Database.OLEDBTransaction, True, 0)
            End If
        End If

        ' The combined field list is rebuilt after the detail types are loaded, and _Dataset is
        ' then cleared, as in ClearAllData.
        Me.SetAllFields()
        _Dataset = Nothing
    End Sub


    ''' <summary>
    ''' Each call starts from empty standard and additional lists and then adds the names for _Type.
    ''' Each call passes one string split at the "," separator, so names containing spaces, slashes,
    ''' hyphens or parentheses, such as "Anzahl Arten", "Amphibien/Reptilien" or "B-Status 1", each
    ''' stay a single entry. A kind with no matching Case leaves both lists empty.
    ''' </summary>
    Private Sub SetStdFields()
        _StdFields.Clear()
        _AdditionalFields.Clear()

        Select Case _Type
            ' All eight species kinds, including AlleArten, share one six-column list. For
            ' example, Voegel yields ID_Art, Art_Deutsch, Art_Wissenschaftlich, Art_Subgenus,
            ' Autor and Gruppe.
            Case clsEnums.eMasterData.Amphibien_Reptilien, clsEnums.eMasterData.Fische,
                clsEnums.eMasterData.Saeugetiere, clsEnums.eMasterData.Voegel, clsEnums.eMasterData.Wirbellose,
                clsEnums.eMasterData.Pflanzen, clsEnums.eMasterData.Pilze, clsEnums.eMasterData.AlleArten
                _StdFields.AddItemsToCollection _
                    ("ID_Art,Art_Deutsch,Art_Wissenschaftlich,Art_Subgenus,Autor,Gruppe", ",")
            Case clsEnums.eMasterData.Artengruppe
                _StdFields.AddItemsToCollection _
                    ("ID_Gruppe,Gruppe,Gruppe_wiss,ID_Kategorie,Kategorie", ",")
            Case clsEnums.eMasterData.SpezielleArtengruppe
                _StdFields.AddItemsToCollection _
                    ("ID_SpezielleGruppe,Gruppe,Kategorie,Anzahl Arten", ",")
            Case clsEnums.eMasterData.Atlas
                'Bezeichung wurde in Atlas geägndert, um Konlfikte mit dem Report zu vermeiden
                _StdFields.AddItemsToCollection _
                    ("Atlas,Herausgeber,Erscheinungsjahr,Autor,Bemerkung,Sichtbar,Zeitraum,ISBN,Methodik,ExternalKey", ",")
            Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                ' The column list also depends on the DBMS. Access gets five columns ending at
                ' SQL-Statement. Any other DBMS gets seven, with ID_User and Benutzer added at the
                ' end.
                Select Case DBMS
                    Case eDBMS.eAccess
                        _StdFields.AddItemsToCollection _
                            ("ID_SQL,Tabelle,Bezeichnung,Beschreibung,SQL-Statement", ",")
                    Case Else : _StdFields.AddItemsToCollection _
                        ("ID_SQL,Tabelle,Bezeichnung,Beschreibung,SQL-Statement,ID_User,Benutzer", ",")
                End Select
            ' There is no ID column here; the first entry is the combined name
            ' "Beobachter/Bestimmer/Behörde".
            Case clsEnums.eMasterData.Beobachter
                _StdFields.AddItemsToCollection _
                    ("Beobachter/Bestimmer/Behörde,Bemerkung,Sichtbar,Vorname,Nachname,PLZ,Ort,Straße,Telefon,Mobiltelefon,E-Mail", ",")
            Case clsEnums.eMasterData.Biotoptyp
                _StdFields.AddItemsToCollection _
                    ("ID_BiotopTyp,Biotoptyp,Sichtbar", ",")
            Case clsEnums.eMasterData.Datenbankherkunft
                _StdFields.AddItemsToCollection _
                    ("Datenbankherkunft,Bemerkung", ",")
            ' Einheit, Nachweistyp, Reproduktionsstadium, Verhalten and Alter share the pattern
            ' ID, name, Kürzel, Beschreibung, seven species-group flags and Sichtbar. Only Einheit
            ' adds Sortierung at the end.
            Case clsEnums.eMasterData.Einheit
                _StdFields.AddItemsToCollection _
                    ("ID_Einheit,Einheit,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar,Sortierung", ",")
            Case clsEnums.eMasterData.Herkunft
                _StdFields.AddItemsToCollection _
                    ("Herkunft,Kürzel,Bemerkung,Sichtbar,Erfassungstyp,Untersuchungsgebiet,Artengruppe,Erfassungsmethodik,Erfassungszeitraum,Anzahl,Kontakt,Vollständigkeit", ",")
            Case clsEnums.eMasterData.Merkmal
                _StdFields.AddItemsToCollection _
                    ("Merkmal", ",")
            Case clsEnums.eMasterData.Nachweistyp
                _StdFields.AddItemsToCollection _
                    ("ID_Nachweistyp,Nachweistyp,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar", ",")
            Case clsEnums.eMasterData.Qualitaet
                _StdFields.AddItemsToCollection _
                    ("ID_Qualitaet,Qualität,Beschreibung,Sichtbar", ",")
            Case clsEnums.eMasterData.Reproduktionsstadium
                _StdFields.AddItemsToCollection _
                    ("ID_Reproduktion,Reproduktion,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar", ",")
            Case clsEnums.eMasterData.Sammlung
                _StdFields.AddItemsToCollection _
                    ("Sammlung,Bemerkung,Sichtbar", ",")
            Case clsEnums.eMasterData.Toleranz
                _StdFields.AddItemsToCollection _
                    ("ID_Toleranz,Toleranz,Beschreibung,Sichtbar,Sortierung", ",")
            Case clsEnums.eMasterData.Verhalten
                _StdFields.AddItemsToCollection _
                    ("ID_Verhalten,Verhalten,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar", ",")
            ' Vordefiniertes_Zusatzfeld and Vordefiniertes_Zusatzfeld_Wert both have a Feldname
            ' column. The value kind lists its entries under ID_URef.
            Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld
                _StdFields.AddItemsToCollection _
                    ("ID_UF,Feldname,Beschreibung,Feldformat,Anzahl Zeichen/Kommastellen,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar", ",")
            Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Feldname,Eintrag,Beschreibung,Sichtbar", ",")
            Case clsEnums.eMasterData.Region
                _StdFields.AddItemsToCollection _
                    ("Region", ",")
            Case clsEnums.eMasterData.Quelle
                _StdFields.AddItemsToCollection _
                    ("Quelle", ",")
            Case clsEnums.eMasterData.Gewaesser
                _StdFields.AddItemsToCollection _
                    ("Gewässer", ",")
            Case clsEnums.eMasterData.Literatur
                _StdFields.AddItemsToCollection _
                    ("Autor(en),Jahr,Titel,Untertitel,Dokumententyp,Zeitschrift,Jahrgang,Heft,Seiten,Verlag,Dateiname,Signatur,Schlagwort,Vorhanden,Zitat geprüft,Sichtbar", ",")
            ' No ID column is listed for users; the list starts at UserName.
            Case clsEnums.eMasterData.User
                _StdFields.AddItemsToCollection _
                    ("UserName,Login,Abteilung,eMail,Telefon,Benutzergruppe,Listenbegrenzung", ",")
            Case clsEnums.eMasterData.ActionLog
                _StdFields.AddItemsToCollection _
                    ("ID_Log,ID_Action,Datum,Datenbankbenutzer,Aktion,Beschreibung,Neue Datensätze,Geänderte Datensätze", ",")
            Case clsEnums.eMasterData.ErrorLog
                _StdFields.AddItemsToCollection _
                    ("ID_Err,Version,Fehlernummer,Beschreibung,Fehlerquelle,Datenbankbenutzer,Systembenutzer,Computername,IP-Adresse,Prozedur,DebugInfo,Anwendung,Datenbanktyp,Aufrufliste,Ursachen", ",")
            Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
                _StdFields.AddItemsToCollection _
                    ("ID_Art,Artbezeichnung,Artbezeichnung (wiss),Autor,Artengruppe", ",")
            Case clsEnums.eMasterData.Stadium
                _StdFields.AddItemsToCollection _
                   ("ID_Stadium,Stadium,Stadium (kurz),Sichtbar", ",")
            Case clsEnums.eMasterData.Substrat
                _StdFields.AddItemsToCollection _
                   ("ID_Substrat,Substrat,Sichtbar", ",")
            Case clsEnums.eMasterData.Substratzustand
                _StdFields.AddItemsToCollection _
                    ("ID_Substratzustand,Substratzustand,Sichtbar", ",")
            ' Sprache, Ortsdetail_Referenzen and the FFH kinds have no fixed case in
            ' KeyFieldDataType, so their key type comes from the base table.
            Case clsEnums.eMasterData.Sprache
                _StdFields.AddItemsToCollection _
                    ("ID_Sprache,Sprache,FieldSuffix", ",")
            Case clsEnums.eMasterData.Wuchsstelle
                _StdFields.AddItemsToCollection _
                    ("ID_Wuchsstelle,Wuchsstelle,Sichtbar", ",")
            Case clsEnums.eMasterData.Quartiertyp
                _StdFields.AddItemsToCollection _
                    ("ID_Quartiertyp,Quartiertyp,Sichtbar", ",")
            Case clsEnums.eMasterData.Ortstyp
                _StdFields.AddItemsToCollection _
                    ("ID_Ortstyp,Ortstyp,Sichtbar", ",")
            Case clsEnums.eMasterData.Ortsdetails
                _StdFields.AddItemsToCollection _
                    ("ID_Zusatzinfo,Kategorie,Kriterium,Kriterium_Info,Sichtbar", ",")
            Case clsEnums.eMasterData.Ortsdetail_Referenzen
                _StdFields.AddItemsToCollection _
                    ("ID_Referenz,Referenz,Wert,Beschreibung,Sichtbar", ",")
            Case clsEnums.eMasterData.Alter
                _StdFields.AddItemsToCollection _
                    ("ID_Alter,Altersdefinition,Kürzel,Beschreibung,Amphibien/Reptilien,Fische,Säugetiere,Vögel,Wirbellose,Pflanzen,Pilze,Sichtbar", ",")
            ' From here through BirdBase_Verweistyp, most kinds use the three-column pattern
            ' ID_URef, kind-specific name, Beschreibung. Habitat is the exception and uses
            ' ID_Habitat, Habitat and Sichtbar. All of these ID_URef kinds report Int32 in
            ' KeyFieldDataType.
            Case clsEnums.eMasterData.Verletzung_Koerperseite
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Körperseite,Beschreibung", ",")
            Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Zustand,Beschreibung", ",")
            Case clsEnums.eMasterData.Verletzung_Art
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Verletzungsart,Beschreibung", ",")
            Case clsEnums.eMasterData.BatBase_Beringungszentralen
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Beringungszentrale,Beschreibung", ",")
            Case clsEnums.eMasterData.BatBase_Ringfarben
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Ringfarbe,Beschreibung", ",")
            Case clsEnums.eMasterData.BatBase_Biotope
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Biotop,Beschreibung", ",")
            Case clsEnums.eMasterData.Habitat
                _StdFields.AddItemsToCollection _
                    ("ID_Habitat,Habitat,Sichtbar", ",")
            Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                _StdFields.AddItemsToCollection _
                    ("ID_URef,Vorkommen,Beschreibung", ",")
            ' GenauigkeitAnzahl and GenauigkeitDatum produce identical lists, so the column names
            ' alone cannot tell the two kinds apart.
            Case clsEnums.eMasterData.GenauigkeitAnzahl
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Genauigkeit,Beschreibung", ",")
            Case clsEnums.eMasterData.GenauigkeitDatum
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Genauigkeit,Beschreibung", ",")
            Case clsEnums.eMasterData.FundTyp
                _StdFields.AddItemsToCollection _
                   ("ID_URef,FundTyp,Beschreibung", ",")
            Case clsEnums.eMasterData.Nachweissicherheit
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Nachweissicherheit,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Ausgeschieden,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_BeringerStatus
                _StdFields.AddItemsToCollection _
                   ("ID_URef,BeringerStatus,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Brieftypen
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Brieftyp,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Ringfarbe
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Ringfarbe,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Fundursachen
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Fundursache,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Fundzustand
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Fundzustand,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Mitteilungen
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Mitteilung,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Ringmaterial
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Ringmaterial,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_AliasTyp
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Aliastyp,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_BStatus_1
                _StdFields.AddItemsToCollection _
                   ("ID_URef,B-Status 1,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_BStatus_2
                _StdFields.AddItemsToCollection _
                   ("ID_URef,B-Status 2,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_BStatus_3
                _StdFields.AddItemsToCollection _
                   ("ID_URef,B-Status 3,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_BStatus_4
                _StdFields.AddItemsToCollection _
                   ("ID_URef,B-Status 4,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Sonderkennzeichen (Art),Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Sonderkennzeichen (Inhalt),Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Fundstatus
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Fundstatus,Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Verifikation (Ring),Beschreibung", ",")
            Case clsEnums.eMasterData.BirdBase_Verweistyp
                _StdFields.AddItemsToCollection _
                   ("ID_URef,Verweistyp,Beschreibung", ",")
            ' Unlike the other BirdBase kinds, the two below start with Zentrale instead of an
            ' ID_URef column. Zentralen reports Guid as its key type, while Ringserien takes its
            ' key type from the base table.
            Case clsEnums.eMasterData.BirdBase_Zentralen
                _StdFields.AddItemsToCollection _
                      ("Zentrale,Beringungszentrale,Bemerkung,Sichtbar,Euring", ",")
            Case clsEnums.eMasterData.BirdBase_Ringserien
                _StdFields.AddItemsToCollection _
                   ("Zentrale,Ringserie,Bemerkung", ",")
            Case clsEnums.eMasterData.GeographischeEinheiten
                _StdFields.AddItemsToCollection _
                   ("ID_GeographicItem,GeographicItem,ItemValue", ",")
            ' Neither WMS nor WMTS lists an ID column. Both start with Bundesland, and WMTS has
            ' only two columns.
            Case clsEnums.eMasterData.WMS
                _StdFields.AddItemsToCollection _
                   ("Bundesland,Titel,Layer,Gruppe", ",")
            Case clsEnums.eMasterData.WMTS
                _StdFields.AddItemsToCollection _
                   ("Bundesland,Caption", ",")
            Case clsEnums.eMasterData.FFHLRT
                _StdFields.AddItemsToCollection _
                   ("ID_LRT,Bezeichnung,CodeFFH", ",")
            Case clsEnums.eMasterData.FFHKBS
                ' Both FFH criteria kinds carry their own ID plus the linked ID_Art or ID_LRT,
                ' followed by the same tail from Kriterium to JahrBis.
                _StdFields.AddItemsToCollection _
                   ("ID_KBS,ID_Art,Art_Deutsch,Art_Wissenschaftlich,ID_KBSGruppe,Kriterium,Kriterium_Info,Einheit,ID_Mapping,JahrVon,JahrBis", ",")
            Case clsEnums.eMasterData.FFHKBSLRT
                _StdFields.AddItemsToCollection _
                   ("ID_KBSLRT,ID_LRT,CodeFFH,Bezeichnung,ID_KBSLRTGruppe,Kriterium,Kriterium_Info,Einheit,ID_Mapping,JahrVon,JahrBis", ",")
            ' Lists status and timestamp columns only; the Guid key reported by KeyFieldDataType
            ' is not among the standard fields.
            Case clsEnums.eMasterData.WorkerItems
                _StdFields.AddItemsToCollection _
                   ("WorkerTyp,Status,FileName,DateInsert,DateStarted,DateFinished", ",")
            ' Any kind without a Case here ends up with empty standard and additional lists,
            ' because both were cleared at the top of the sub.
            Case Else
                Exit Select
        End Select
    End Sub

#End Region

#End Region

End Class
