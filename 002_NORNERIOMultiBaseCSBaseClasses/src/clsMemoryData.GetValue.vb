' Turns a lookup category and a key into display text, caching every completed lookup in
' _DataTable under a composite key of category name, key and language number. On a cache miss,
' GetValue chooses a table and column by category and checks the key: numeric for ID keys, or
' non-blank and not the empty GUID for GUID keys. It then runs DLookup on the shared
' Application.Database connection and transaction, and NZ supplies "" in place of a null.
' Language-aware categories try a language column and then fall back to a base column.
' BeobachterBirdBase builds its text by calling GetValue again, which also fills the cache for
' those sub-lookups.
Option Strict Off
Option Explicit On

Imports System
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses
Imports System.Windows.Forms

Partial Public Class clsMemoryData


    ''' <summary>
    ''' ID_Sprache changes the query only for UserRefList, Alter and the grouped tblUserRefList
    ''' categories, but it is part of every cache key. A Habitat lookup for "12" in German and in
    ''' English therefore makes two queries and two cache entries.
    ''' </summary>
    Public Function GetValue(MemoryDataType As eMemoryDataType, KeyValue As String, Optional ByVal ID_Sprache As eSprache = eSprache.German) As String


        ' Assigning the function name sets the return value that the Select Case branches
        ' overwrite. It also gives the "" seen by any language Select Case whose ID_Sprache
        ' matches none of its four cases.
        GetValue = ""

        ' sValue is reused as scratch text by the BeobachterBirdBase and ArtenTyp branches, and
        ' sbText is used only by BeobachterBirdBase.
        Dim sValue As String
        Dim Beobchterort As String
        Dim BeobachterortAnrede As String
        Dim Beobachteranrede As String
        Dim sbText As New System.Text.StringBuilder

        ' The cache key is the enum member name, the key text exactly as passed, and the integer
        ' value of the language, joined by underscores, for example "Habitat_12_" followed by that
        ' number. Because the key text is not normalised, "12" and " 12", or GUIDs differing only
        ' in letter case or braces, get separate entries.
        If _DataTable.ContainsKey(MemoryDataType.ToString & "_" & KeyValue.ToString & "_" & CInt(ID_Sprache)) Then
            Return _DataTable(MemoryDataType.ToString & "_" & KeyValue.ToString & "_" & CInt(ID_Sprache))
        Else
            ' A failed key check returns "" straight away, before any query and without adding a
            ' cache entry, so the next call with the same key repeats the check.
            Select Case MemoryDataType
                Case eMemoryDataType.GeometrieZusatzinfo
                    ' The key is concatenated unquoted into the criteria as a numeric comparison.
                    ' This guard returns "" whenever IsNumber rejects the key, so no query is
                    ' built from it.
                    If Not IsNumber(KeyValue) Then Return ""
                    ' DLookup receives the connection, the column, the table, the criteria, the
                    ' command timeout and the current transaction. When no row matches or the
                    ' column is null, NZ yields "", and CStr makes the result a String.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kriterium", "tblGeometrieZusatzinfo", "ID_Zusatzinfo=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.GeometrieZusatzinfoKategorie
                    If Not IsNumber(KeyValue) Then Return ""
                    ' The table and criteria are the same as for GeometrieZusatzinfo, but this
                    ' reads the Kategorie column, so both categories for one ID issue separate
                    ' queries and get separate cache entries.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kategorie", "tblGeometrieZusatzinfo", "ID_Zusatzinfo=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.UserFields
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "UserField", "tblUserFields", "ID_UF=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.UserRefList
                    If Not IsNumber(KeyValue) Then Return ""
                    ' Only these four languages choose a column, and any other eSprache value
                    ' leaves GetValue at "", which sends it to the ItemValue fallback below.
                    Select Case ID_Sprache
                        Case eSprache.English
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_English", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.French
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_French", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.Spanish
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_Spanish", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.German
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_German", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End Select
                    ' When the language column is empty or only whitespace, a second query reads
                    ' the base ItemValue column. For example, English with a blank
                    ' ItemValue_English returns ItemValue for the same ID_URef.
                    If GetValue.Trim = "" Then
                        GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End If
                Case eMemoryDataType.IDKategorieFromIDArt
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kategorie", "tblArten", "ID_Art=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Toleranz
                    If Not IsNumber(KeyValue) Then Return ""
                    ' The column depends on the application edition, but the cache key does not
                    ' include it. A cached value therefore stays valid only while the edition does
                    ' not change during the cache's lifetime.
                    Select Case Application.Version.AppEdition
                        Case eAppEdition.BirdBase
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "BirdBase", "tblToleranz", "ID_Toleranz=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case Else
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Toleranz", "tblToleranz", "ID_Toleranz=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End Select
                Case eMemoryDataType.Gewaessertyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Gewaessertyp", "tblGewaessertyp", "ID_Gewaessertyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.LRT
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.LRTwithCode
                    If Not IsNumber(KeyValue) Then Return ""
                    ' LRTwithCode runs two queries on the same row: first the code, then the name.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "CodeFFH", "tblFFHLRT", "ID_LRT=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    ' The code is wrapped in square brackets before the name, so code "X1" and
                    ' name "Foo" give "[X1] Foo". A missing code still gives "[] Foo".
                    GetValue = "[" & GetValue & "] " & CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.LRTArtenListe
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRTArtenListen", "ID_LRTArtenliste=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Besatz
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Besatz", "tblBesatz", "ID_Besatz=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Revierstatus
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Revierstatus", "tblRevierstatus", "ID_Revierstatus=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Habitat
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Habitat", "tblHabitat", "ID_Habitat=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Landschaftstyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Landschaftstyp", "tblLandschaftstyp", "ID_Landschaftstyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Beobachter
                    ' GUID-keyed categories return "" without caching for a blank key. They do the
                    ' same, on the next line, for a key that GUID_Equal matches to Guid.Empty.
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""
                    ' FormatGUID renders the key as the GUID literal the criteria needs for this
                    ' connection, instead of splicing the raw text in as the numeric branches do.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.BeobachterBirdBase
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""

                    ' Ort and ID_Anrede come from the same tblBeobachter row through two separate
                    ' DLookup calls. A missing row or null column gives "" for either one.
                    Beobchterort = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ort", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    BeobachterortAnrede = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Anrede", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    ' The recursive call resolves the ID_Anrede number through the UserRefList
                    ' branch, including its language fallback, and caches it under that category's
                    ' own key. If the observer has no ID_Anrede, the "" fails the IsNumber guard
                    ' there and comes back as "".
                    Beobachteranrede = GetValue(eMemoryDataType.UserRefList, BeobachterortAnrede, ID_Sprache)
                    ' The name comes from a recursive Beobachter lookup, which is cached
                    ' separately. Later plain Beobachter requests for this GUID then hit the
                    ' cache.
                    sValue = GetValue(eMemoryDataType.Beobachter, KeyValue, ID_Sprache)
                    sbText.Clear()
                    sbText.Append(sValue)
                    If Not Beobachteranrede.Trim = "" Then
                        'Anrede anfügen
                        Beobachteranrede = Beobachteranrede.Replace("Herr", "").Replace("Frau", "").Trim
                        If Not Beobachteranrede = "" Then
                            sbText.Append(", " & Beobachteranrede)
                        End If
                    End If
                    If Not Beobchterort.Trim = "" Then
                        'Ort anfügen
                        Beobchterort = Beobchterort.Replace("(", "").Replace(")", "").Trim
                        sbText.Append(" (" & Beobchterort & ")")
                    End If
                    ' A complete result reads name, optional title, optional place, for example
                    ' "Name, Dr. (Berlin)". If both extras are empty, the result is just the
                    ' Beobachter text.
                    sValue = sbText.ToString

                    GetValue = sValue
                Case eMemoryDataType.Herkunft
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Herkunft", "tblHerkunft", "GUID_Herkunft=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Sammlung
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Sammlung", "tblSammlung", "GUID_Sammlung=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Atlas
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Atlas", "tblAtlas", "GUID_Atlas=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Ort
                    If KeyValue.Trim = "" Then Return ""
                    If GUID_Equal(KeyValue, Guid.Empty.ToString) Then Return ""
                    ' This category reads the Ortsbezeichnung column of tblGeometrie keyed by
                    ' GUID_Ort, not a table named after the category.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(KeyValue, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Ortstyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortstyp", "tblOrtstyp", "ID_Ortstyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.GeometrieReferenzen
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Wert", "tblGeometrieReferenzen", "ID_Referenz=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Nachweistyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Nachweistyp", "tblNachweistyp", "ID_Nachweistyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Verhalten
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Verhalten", "tblVerhalten", "ID_Verhalten=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Reproduktion
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Reproduktion", "tblReproduktion", "ID_Reproduktion=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Quartiertyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Quartiertyp", "tblQuartiertyp", "ID_Quartiertyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Einheit
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Einheit", "tblEinheiten", "ID_Einheit=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Alter
                    If Not IsNumber(KeyValue) Then Return ""
                    ' This uses the same language selection as UserRefList, but on tblAlter's
                    ' Alter_ columns.
                    Select Case ID_Sprache
                        Case eSprache.English
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Alter_English", "tblAlter", "ID_Alter=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.French
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Alter_French", "tblAlter", "ID_Alter=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.Spanish
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Alter_Spanish", "tblAlter", "ID_Alter=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.German
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Alter_German", "tblAlter", "ID_Alter=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End Select
                    ' When the language column is blank, a second query falls back to the
                    ' Altersdefinition column of the same row.
                    If GetValue.Trim = "" Then
                        GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Altersdefinition", "tblAlter", "ID_Alter=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End If
                Case eMemoryDataType.Qualitaet
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Qualitaet", "tblQualitaet", "ID_Qualitaet=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.BatBaseKuerzel
                    If Not IsNumber(KeyValue) Then Return ""

                    ' The criteria combine the species ID with a fixed ID_Referenz of 64, so only
                    ' that reference's Wert_String for the species is returned.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Wert_String", "tblArtenDetails", "ID_Art=" & KeyValue & " AND ID_Referenz=64", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Biotoplisten
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Biotop", "tblBiotop", "ID_Biotop=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Kategorien
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Kategorie", "tblKategorie", "ID_Kategorie=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Artengruppen
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Gruppe", "tblArtengruppen", "ID_Gruppe=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.SpezielleArtengruppen
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Artengruppe", "tblSpezielleArtengruppen", "ID_SpezielleGruppe=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                ' All of these categories read tblUserRefList by ID_URef, exactly as the
                ' UserRefList branch does. Because the category name is part of the cache key, the
                ' same ID is queried and cached once per category used.
                Case eMemoryDataType.FundTyp,
                     eMemoryDataType.GenauigkeitAnzahl,
                     eMemoryDataType.GenauigkeitDatum,
                     eMemoryDataType.BStatus1,
                     eMemoryDataType.Brutstatus,
                     eMemoryDataType.BStatus3,
                     eMemoryDataType.BStatus4,
                     eMemoryDataType.SonderkennzeichenArt,
                     eMemoryDataType.SonderkennzeichenInhalt,
                     eMemoryDataType.Fundstatus,
                     eMemoryDataType.Fundursache,
                     eMemoryDataType.Fundzustand,
                     eMemoryDataType.AliasTyp,
                     eMemoryDataType.Verweistyp,
                     eMemoryDataType.Nachweissicherheit,
                     eMemoryDataType.Anrede,
                     eMemoryDataType.AnzahlTyp,
                     eMemoryDataType.VerifikationRingnummer
                    ' As elsewhere, a non-numeric key returns "" uncached before any of the
                    ' language-specific queries run.
                    If Not IsNumber(KeyValue) Then Return ""

                    Select Case ID_Sprache
                        Case eSprache.English
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_English", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.French
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_French", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.Spanish
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_Spanish", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                        Case eSprache.German
                            GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue_German", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End Select
                    ' This is the same fallback to the base ItemValue column as in the UserRefList
                    ' branch. A blank language column therefore costs two queries on a cache miss.
                    If GetValue.Trim = "" Then
                        GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ItemValue", "tblUserRefList", "ID_URef=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    End If
                Case eMemoryDataType.ArtenTyp
                    If Not IsNumber(KeyValue) Then Return ""

                    ' ArtenTyp reads two columns of the same row with two queries, and the
                    ' description joins the name only when it adds something.
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ArtenTyp", "tblArtenTyp", "ID_ArtenTyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    sValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Beschreibung", "tblArtenTyp", "ID_ArtenTyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

                    ' The comparison ignores case and surrounding whitespace, so type "A" with
                    ' description " a " returns "A", while "A" with "Other" returns "A (Other)".
                    ' An empty description differs from a non-empty type and gives "A ()".
                    If sValue.Trim.ToLower <> GetValue.Trim.ToLower Then
                        GetValue = GetValue & " (" & sValue & ")"
                    End If
                Case eMemoryDataType.Secundum
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Secundum", "tblArtenSecundum", "ID_Secundum=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.MonitoringTyp
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "MonitoringTyp", "tblMonitoringTyp", "ID_MonitoringTyp=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

                Case eMemoryDataType.Verwendung
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Verwendung", "tblVerwendung", "ID_Verwendung=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Herausgabe
                    If Not IsNumber(KeyValue) Then Return ""
                    GetValue = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "ID_Herausgabegenauigkeit=" & KeyValue, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                Case eMemoryDataType.Owner
                    If Not IsNumber(KeyValue) Then Return ""
                    ' Owner makes no query: Enum.GetName maps the number to the eOwner member name
                    ' and returns Nothing for an undefined value, which If turns into "". The
                    ' result is still cached per language like any other.
                    GetValue = If([Enum].GetName(GetType(clsEnums.eOwner), CInt(KeyValue)), "")
                Case Else
                    ' Categories without a branch return "" straight away and are never cached, so
                    ' they skip the Add below.
                    Return ""
            End Select
            ' Empty results are cached too, so a missing row is not queried again while the entry
            ' exists. Add cannot collide with an existing key because ContainsKey just checked it,
            ' and the recursive calls add only keys under other category names. This method never
            ' removes entries, so later database changes are not picked up for keys already
            ' cached.
            _DataTable.Add(MemoryDataType.ToString & "_" & KeyValue.ToString & "_" & CInt(ID_Sprache), GetValue)
            Return GetValue
        End If
    End Function


End Class
