' Builds and serves the catalogue of fields that imported data can be written to. Each entry is a
' clsImportTargetField with a key, a value type and optional captions or lookup settings. The
' catalogue is built on first use: List, the default indexer and AddTargetField each call FillList
' while _List is still Nothing. FillList adds a fixed set of fields and then a few user-defined
' fields read from tblUserFields through the application's database. Every key is stored trimmed
' and upper-cased, and lookups normalize the requested key the same way, so matching ignores case
' and surrounding blanks.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Public Class clsImportTargetFields

    ''' <summary>
    ''' Stays Nothing until first needed, then holds the catalogue keyed by the normalized field
    ''' key. Once set it is never rebuilt, so the user fields from the database are read only once
    ''' per instance.
    ''' </summary>
    Private _List As SortedList(Of String, clsImportTargetField) = Nothing

    ''' <summary>
    ''' Needed by FillList to query user fields; set only by the constructor.
    ''' </summary>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' liefert die sortierte Liste alle verfügbaren Importziel-Feldern (Felder der tblDaten).
    ''' </summary>
    Public ReadOnly Property List() As SortedList(Of String, clsImportTargetField)
        Get
            ' The returned list is the live collection, so a caller that adds or removes entries
            ' changes the catalogue for every user of this instance. Enumeration follows
            ' SortedList key order, not the order in which FillList adds the fields.
            If _List Is Nothing Then
                FillList()
            End If

            Return _List
        End Get
    End Property

    ''' <summary>
    ''' liefert das angeforderte Feld aus der Liste.
    ''' </summary>
    Default Public ReadOnly Property ImportTargetField(ByVal Key As String) As clsImportTargetField
        Get
            If _List Is Nothing Then
                FillList()
            End If

            ' The key is normalized with Trim and ToUpper to match the stored keys: " datum "
            ' becomes "DATUM" and finds the Datum field. A Nothing key throws here.
            If Not _List.ContainsKey(Key.Trim.ToUpper) Then
                ' An unknown key yields a fresh default clsImportTargetField rather than Nothing,
                ' so callers must recognize that object themselves. It is not added to the list,
                ' so a repeated lookup returns another new instance.
                Return New clsImportTargetField
            Else
                Return _List(Key.Trim.ToUpper)
            End If
        End Get
    End Property

    Private ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Stores the application without touching the database, because the list is built later on
    ''' first use. _App must therefore still be usable at that point.
    ''' </summary>
    Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    Private Sub FillList()
        ' The list is created before any field is added. AddTargetField calls FillList whenever
        ' _List is Nothing, so creating the list later would make each add re-enter FillList
        ' without end. Because it is assigned first, an exception part way through leaves a partly
        ' filled list that is never refilled.
        _List = New SortedList(Of String, clsImportTargetField)

        ' Each key must be unique after upper-casing, since SortedList.Add rejects duplicates; a
        ' clash would throw and abort the rest of the fill. Caption and CaptionImportFile are set
        ' only where the With block gives them.
        AddTargetField(New clsImportTargetField("Quelle", clsEnums.eImportTargetFieldType.Data_String))
        AddTargetField(New clsImportTargetField("Details", clsEnums.eImportTargetFieldType.Data_String) With {.Caption = "Details zur Anzahl", .CaptionImportFile = "Anzahl_Details"})
        AddTargetField(New clsImportTargetField("Merkmal", clsEnums.eImportTargetFieldType.Data_String))
        AddTargetField(New clsImportTargetField("Ringnummer", clsEnums.eImportTargetFieldType.Data_String))
        AddTargetField(New clsImportTargetField("Erfassungsname", clsEnums.eImportTargetFieldType.Data_String))
        AddTargetField(New clsImportTargetField("WeitereBeobachter", clsEnums.eImportTargetFieldType.Data_String) With {.Caption = "Weitere Beobachter", .CaptionImportFile = "Weitere_Beobachter"})
        ' CaptionImportFile here holds two names joined by "|", unlike the single names on most
        ' other fields; ID_Nachweissicherheit_Erst below does the same.
        AddTargetField(New clsImportTargetField("Bemerkung", clsEnums.eImportTargetFieldType.Data_Memo) With {.CaptionImportFile = "Bemerkung_1|Bemerkung_2"})
        AddTargetField(New clsImportTargetField("Datum", clsEnums.eImportTargetFieldType.Data_Date))
        AddTargetField(New clsImportTargetField("Datum_GeprueftAm", clsEnums.eImportTargetFieldType.Data_Date) With {.Caption = "Datum (geprüft am)"})

        AddTargetField(New clsImportTargetField("Monat", clsEnums.eImportTargetFieldType.Data_Integer))
        AddTargetField(New clsImportTargetField("Jahr", clsEnums.eImportTargetFieldType.Data_Integer))
        AddTargetField(New clsImportTargetField("Tag", clsEnums.eImportTargetFieldType.Extended_Tag))

        AddTargetField(New clsImportTargetField("Uhrzeit", clsEnums.eImportTargetFieldType.Extended_Uhrzeit) With {.CaptionImportFile = "Zeit"})
        AddTargetField(New clsImportTargetField("Stunde", clsEnums.eImportTargetFieldType.Extended_Stunde))
        AddTargetField(New clsImportTargetField("Minute", clsEnums.eImportTargetFieldType.Extended_Minute))

        AddTargetField(New clsImportTargetField("Anzahl_Min", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl", .CaptionImportFile = "Anzahl_Min"})
        AddTargetField(New clsImportTargetField("Anzahl_Max", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl (Maximum)"})
        AddTargetField(New clsImportTargetField("AnzahlMaennl", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl männlich", .CaptionImportFile = "Anzahl_maennlich"})
        AddTargetField(New clsImportTargetField("AnzahlWeibl", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl weiblich", .CaptionImportFile = "Anzahl_weiblich"})
        AddTargetField(New clsImportTargetField("AnzahlBluehend", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl blühend", .CaptionImportFile = "Anzahl_bluehend"})
        AddTargetField(New clsImportTargetField("AnzahlNichtBluehend", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl nicht blühend", .CaptionImportFile = "Anzahl_nicht_bluehend"})
        AddTargetField(New clsImportTargetField("AnzahlJuvenil", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl juvenil", .CaptionImportFile = "Anzahl_juvenil"})
        AddTargetField(New clsImportTargetField("AnzahlAdult", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl adult", .CaptionImportFile = "Anzahl_adult"})
        AddTargetField(New clsImportTargetField("AnzahlTFJuvenil", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl juvenil (Totfund)", .CaptionImportFile = "Anzahl_juvenil_Totfund"})
        AddTargetField(New clsImportTargetField("AnzahlTFAdult", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl adult (Totfund)", .CaptionImportFile = "Anzahl_adult_Totfund"})
        AddTargetField(New clsImportTargetField("AnzahlWFMaennl", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl männlich (Wiederfunde)", .CaptionImportFile = "Anzahl_maennlich_Wiederfund"})
        AddTargetField(New clsImportTargetField("AnzahlWFWeibl", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl weiblich (Wiederfunde) ", .CaptionImportFile = "Anzahl_weiblich_Wiederfund"})
        AddTargetField(New clsImportTargetField("AnzahlGeschJuvenil", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl juvenil (geschätzt)", .CaptionImportFile = "Anzahl_juvenil_geschaetzt"})
        AddTargetField(New clsImportTargetField("AnzahlGeschAdult", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl adult (geschätzt)", .CaptionImportFile = "Anzahl_adult_geschaetzt"})
        AddTargetField(New clsImportTargetField("AnzahlGeschGesamt", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Anzahl gesamt (geschätzt)", .CaptionImportFile = "Anzahl_gesamt_geschaetzt"})

        ' The key Masse differs from both its caption and its import-file label Gewicht, so
        ' lookups through the indexer must use Masse.
        AddTargetField(New clsImportTargetField("Masse", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Gewicht", .CaptionImportFile = "Gewicht"})

        AddTargetField(New clsImportTargetField("LenUnterarm", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Länge: Unterarm", .CaptionImportFile = "Laenge_Unterarm"})
        AddTargetField(New clsImportTargetField("Len5Finger", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Länge: 5. Finger", .CaptionImportFile = "Laenge_5_Finger"})
        AddTargetField(New clsImportTargetField("LenDaumen", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Länge: Daumen", .CaptionImportFile = "Laenge_Daumen"})
        AddTargetField(New clsImportTargetField("LenFluegel", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Länge: Flügel", .CaptionImportFile = "Laenge_Fluegel"})
        AddTargetField(New clsImportTargetField("LenTeilfeder", clsEnums.eImportTargetFieldType.Data_Double) With {.Caption = "Länge: Teilfeder", .CaptionImportFile = "Laenge_Teilfeder"})

        AddTargetField(New clsImportTargetField("Fett", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Fett", .CaptionImportFile = "Fett"})
        AddTargetField(New clsImportTargetField("Muskel", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Muskel", .CaptionImportFile = "Muskel"})
        AddTargetField(New clsImportTargetField("Durchgang", clsEnums.eImportTargetFieldType.Data_Integer) With {.Caption = "Durchgang", .CaptionImportFile = "Durchgang"})

        AddTargetField(New clsImportTargetField("Allochthonie", clsEnums.eImportTargetFieldType.Data_Boolean) With {.Caption = "Allochthonie (Ja/Nein)"})

        ' The three Art fields use dedicated Extended types instead of a ComboDatasetTyp lookup.
        AddTargetField(New clsImportTargetField("ID_Art", clsEnums.eImportTargetFieldType.Extended_Art) With {.Caption = "Art"})
        AddTargetField(New clsImportTargetField("ID_Art_Negativnachweis", clsEnums.eImportTargetFieldType.Extended_Art_Negativnachweis) With {.Caption = "Negativnachweis (Ja/Nein)"})
        AddTargetField(New clsImportTargetField("ID_Art_NichtKartiert", clsEnums.eImportTargetFieldType.Extended_Art_NichtKartiert) With {.Caption = "Nicht Kartiert  (Ja/Nein)"})

        ' Reference-ID fields carry a ComboDatasetTyp that names the lookup list for their values.
        ' ID_Nachweissicherheit and ID_Nachweissicherheit_Erst share the same one, so two targets
        ' draw on one list.
        AddTargetField(New clsImportTargetField("ID_Toleranz", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Toleranz", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Toleranz})
        AddTargetField(New clsImportTargetField("ID_Verhalten", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Verhalten", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Verhalten})
        AddTargetField(New clsImportTargetField("ID_Reproduktion", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Reproduktion", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Reproduktion})
        AddTargetField(New clsImportTargetField("ID_Nachweistyp", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Nachweistyp", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp})
        AddTargetField(New clsImportTargetField("ID_Qualitaet", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Qualität", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, .CaptionImportFile = "Qualitaet"})
        AddTargetField(New clsImportTargetField("ID_Besatz", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Besatz", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Besatz})
        AddTargetField(New clsImportTargetField("ID_Revierstatus", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Revierstatus", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Revierstatus})
        AddTargetField(New clsImportTargetField("ID_Quartiertyp", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Quartiertyp", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp})
        AddTargetField(New clsImportTargetField("ID_Einheit", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Einheit", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Einheit})
        AddTargetField(New clsImportTargetField("ID_AddIn", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Erweiterung", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Zusatzmodule})
        AddTargetField(New clsImportTargetField("ID_Alter", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Alter", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Alter})

        AddTargetField(New clsImportTargetField("ID_GenauigkeitDatum", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Genauigkeit (Datum)", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, .CaptionImportFile = "Genauigkeit_Datum"})
        AddTargetField(New clsImportTargetField("ID_GenauigkeitAnzahl", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Genauigkeit (Anzahl)", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, .CaptionImportFile = "Genauigkeit_Anzahl"})
        AddTargetField(New clsImportTargetField("ID_Nachweissicherheit", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Nachweissicherheit", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit})
        AddTargetField(New clsImportTargetField("ID_Nachweissicherheit_Erst", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Nachweissicherheit (Erstbewertung)", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, .CaptionImportFile = "Nachweissicherheit_Erst|Nachweissicherheit_Erstbewertung"})
        AddTargetField(New clsImportTargetField("ID_Verwendung", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Verwendung", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Verwendung})
        AddTargetField(New clsImportTargetField("ID_Herausgabegenauigkeit", clsEnums.eImportTargetFieldType.Data_With_Reference_ID) With {.Caption = "Herausgabegenauigkeit", .ComboDatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Herausgabe})

        ' The GUID-based entries set no ComboDatasetTyp, unlike the reference-ID fields above.
        AddTargetField(New clsImportTargetField("GUID_Group", clsEnums.eImportTargetFieldType.Extended_Gruppenbeobachtung) With {.Caption = "Gruppenbeobachtung (ID/GUID)"})
        AddTargetField(New clsImportTargetField("GUID_Daten", clsEnums.eImportTargetFieldType.Extended_GUID_Daten) With {.Caption = "GUID_Daten"})
        AddTargetField(New clsImportTargetField("GUID_Beobachter", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Beobachter"})
        AddTargetField(New clsImportTargetField("GUID_Bestimmer", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Bestimmer"})
        AddTargetField(New clsImportTargetField("GUID_GeprueftVon", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Geprüft von"})
        AddTargetField(New clsImportTargetField("GUID_Herkunft", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Herkunft"})
        AddTargetField(New clsImportTargetField("GUID_Sammlung", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Sammlung"})
        AddTargetField(New clsImportTargetField("GUID_Atlas", clsEnums.eImportTargetFieldType.Data_With_Reference_GUID) With {.Caption = "Atlas"})

        ' A generic user-field entry is added before the specific ones; its key USERFIELD cannot
        ' clash with the numbered USERFIELD_n keys built below.
        AddTargetField(New clsImportTargetField("UserField", clsEnums.eImportTargetFieldType.Zusatz_UserField) With {.Caption = "Zusatzfeld: Benutzerdefiniert"})
        ' Only the user fields with the four listed ID_UF values are offered as targets; no other
        ' rows of tblUserFields are read.
        Dim UserFieldDataset As DataSet = _App.Database.GetDataset("SELECT ID_UF AS ID_UF, UserField AS UserField, ID_DT AS ID_DT FROM tblUserFields WHERE ID_UF IN (8,9,43,44)")
        ' A Nothing result skips all user fields without error, and the fixed fields above remain.
        ' When a result is returned, its first table is assumed to exist.
        If UserFieldDataset IsNot Nothing Then
            For Each objRow As DataRow In UserFieldDataset.Tables(0).Rows
                ' An ID_DT of 11 selects the reference-ID variant, and every other value gives a
                ' standard user field. Both branches set the same three properties.
                Select Case NZ(objRow("ID_DT"), 0)
                    Case 11
                        ' The key is "UserField_" followed by the ID. A row with ID_UF 43 is
                        ' stored as USERFIELD_43, which the indexer then finds for "UserField_43".
                        Dim objClass = New clsImportTargetField("UserField_" & NZ(objRow("ID_UF"), 0), clsEnums.eImportTargetFieldType.Zusatz_StandardField_With_Reference_ID)
                        objClass.Caption = "Zusatzfeld: " & NZ(objRow("UserField"), "")
                        objClass.ID_UF = NZ(objRow("ID_UF"), 0)
                        ' The user field's name serves as the import-file label and, with the
                        ' "Zusatzfeld: " prefix, as the caption.
                        objClass.CaptionImportFile = NZ(objRow("UserField"), "")
                        AddTargetField(objClass)
                    Case Else
                        Dim objClass = New clsImportTargetField("UserField_" & NZ(objRow("ID_UF"), 0), clsEnums.eImportTargetFieldType.Zusatz_StandardField)
                        objClass.Caption = "Zusatzfeld: " & NZ(objRow("UserField"), "")
                        objClass.ID_UF = NZ(objRow("ID_UF"), 0)
                        objClass.CaptionImportFile = NZ(objRow("UserField"), "")
                        AddTargetField(objClass)
                End Select
            Next
        End If
        ' The rows have already been copied into field objects, so the dataset can be released
        ' here; the null-conditional call covers a Nothing result.
        UserFieldDataset?.Dispose()
        UserFieldDataset = Nothing
    End Sub

    ''' <summary>
    ''' Public entry for adding further targets. If the list does not exist yet, it first builds the
    ''' full catalogue, so the caller's field is added after the fixed and user fields.
    ''' SortedList.Add throws ArgumentException when the normalized key already exists; adding
    ''' "datum", for example, collides with Datum.
    ''' </summary>
    Public Sub AddTargetField(ByVal Field As clsImportTargetField)
        If _List Is Nothing Then
            FillList()
        End If

        ' Field.Key must not be Nothing. It is trimmed and upper-cased so that the stored key
        ' matches the indexer's normalization.
        _List.Add(Field.Key.Trim.ToUpper, Field)
    End Sub
End Class
