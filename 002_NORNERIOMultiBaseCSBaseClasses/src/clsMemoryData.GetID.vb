' Translates a display text for one of many reference-data kinds into the integer record ID of the
' matching row, and keeps each resolved pair in the class's _DataTable so that repeated texts are
' answered from memory. GetID first builds a key from the kind and the normalized text and returns
' the stored value if one exists. Otherwise a Select Case on the kind picks the table, the ID
' column and the text columns, and a nested Select on the active DBMS chooses between an
' upper-cased and a plain LIKE filter for DLookup. The text result is checked with IsNumber,
' forced to "0" when it is not numeric, added to _DataTable and returned as an Integer. On every
' miss the connection, transaction and timeout are read fresh from Application.Database, so the
' lookup runs inside whatever transaction is current at that moment.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsMemoryData

#Region "Functions"

    ''' <summary>
    ''' Returns the record ID in the reference table that belongs to MemoryDataType for the
    ''' given text, using _DataTable as a cache. Returns 0 for blank text and for types without
    ''' a Case below, and neither result is cached. The text is trimmed and compared with LIKE
    ''' against the trimmed column, and only the first call per type and text queries the
    ''' database.
    ''' </summary>
    Public Function GetID(ByVal MemoryDataType As eMemoryDataType, ByVal Value As String) As Integer
        ' The cache key is the enum name, an underscore and the trimmed, lower-cased text. For
        ' example, Habitat with "  Wald " gives "Habitat_wald". Because of the lower-casing,
        ' spellings that differ only in case share one entry. The ID found for whichever
        ' spelling was looked up first is then returned for all of them, even on a database
        ' whose own comparison is case-sensitive. String.ToLower uses the current culture, so
        ' the same text can produce a different key under another culture. Value must not be
        ' Nothing, because Value.Trim then throws a NullReferenceException before any lookup
        ' runs.
        If (_DataTable.ContainsKey(MemoryDataType.ToString & "_" & Value.Trim.ToLower)) Then
            ' The cached ID can be 0 when the earlier lookup produced nothing numeric.
            Return _DataTable.Item(MemoryDataType.ToString & "_" & Value.Trim.ToLower)
        Else
            ' ID holds the result as text so it can be checked with IsNumber before being
            ' converted to Integer.
            Dim ID As String

            ' Each Case first returns 0 for blank text and then runs one lookup. The branch
            ' chosen depends on DBMS. The SQL Server and SQL Server CE branch compares the
            ' upper-cased column with the upper-cased value, and the other branch compares as
            ' the database does by default.
            Select Case MemoryDataType
                ' VB tests these Cases from top to bottom and runs only the first one that
                ' matches. Each listed enum value therefore reaches exactly one lookup, and the
                ' order of the Cases does not change any result.
                Case eMemoryDataType.GeometrieZusatzinfo
                    ' Blank or all-white-space text returns before any query and before the
                    ' cache is written, so it is never stored. The cache check above still
                    ' runs first for such text and always misses.
                    If (Value.Trim = "") Then Return 0
                    ' DBMS is read on every cache miss, but it is not part of the cache key.
                    ' Cached entries therefore assume a single database for as long as the
                    ' cache lives.
                    Select Case Application.Database.DBMS
                        ' The filter string is assembled by concatenation in a fixed order: the
                        ' trimmed column expression, the word LIKE, and then UPPER wrapped around
                        ' whatever FormatValue returns for the trimmed text. All Cases below build
                        ' their filters the same way.
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' RTRIM(LTRIM()) strips stored leading and trailing spaces so the
                            ' column compares equal to Value.Trim. The SQL trims remove only
                            ' spaces, while String.Trim removes all white space. A stored
                            ' value padded with tabs or line breaks therefore does not match.
                            ' The comparison is LIKE rather than =, so any wildcard character
                            ' that reaches the SQL text acts as a pattern and can match other
                            ' rows. Wrapping both the column and the value in UPPER makes
                            ' letter case irrelevant regardless of the column's collation.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Zusatzinfo", "tblGeometrieZusatzinfo", "RTRIM(LTRIM(UPPER(Kriterium))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        ' Any eDBMS value other than the two SQL Server values reaches this
                        ' branch. That includes every database the application supports apart from
                        ' those two.
                        Case Else
                            ' There is no UPPER here, so whether case matters is left to the
                            ' database's default comparison. The cache key above is
                            ' lower-cased regardless of that.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Zusatzinfo", "tblGeometrieZusatzinfo", "RTRIM(LTRIM(Kriterium)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' UserFields returns ID_UF from tblUserFields. ID_UF is also the column name that
                ' the later tblUserRefList Cases filter on with fixed numbers, but GetID never
                ' feeds the result of one lookup into another.
                Case eMemoryDataType.UserFields
                    ' The blank guard sits inside each Case rather than before the Select. A type
                    ' without a Case therefore returns 0 through Case Else even for non-blank
                    ' text.
                    If (Value.Trim = "") Then Return 0
                    ' The DBMS check is repeated inside every Case. Changing how one database is
                    ' queried means editing the matching branch in each Case separately.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: UserFields with " Farbe " searches tblUserFields for a row
                            ' whose trimmed, upper-cased UserField is LIKE the upper-cased
                            ' formatted "Farbe". The ID_UF found is later stored under
                            ' "UserFields_farbe".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_UF", "tblUserFields", "RTRIM(LTRIM(UPPER(UserField))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' This branch has the same shape as the one above, minus the two UPPER
                            ' calls. The FormatValue arguments are the same in both branches,
                            ' including the DBMS passed in.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_UF", "tblUserFields", "RTRIM(LTRIM(UserField)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' This lookup searches tblUserRefList across every list, with no ID_UF filter.
                ' If the same item text appears in two lists, either row's ID can come back.
                ' The typed cases further down that read tblUserRefList each restrict the
                ' search to one ID_UF. Each of those also keeps its own cache entries, so the
                ' same text can be cached under several types with different IDs.
                Case eMemoryDataType.UserRefList
                    ' Blank text returns here before Application.Database is read at all, so no
                    ' connection property is touched for it.
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' ItemValue is the text column and ID_URef the returned column for
                            ' every tblUserRefList lookup in this method. An ID from this Case
                            ' comes from the same column as those from FundTyp, Anrede and the
                            ' other filtered Cases, but it may belong to any list.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' Without an ID_UF condition the filter holds a single LIKE
                            ' comparison, so nothing in it narrows the rows to one list.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Toleranz is the only Case whose query also depends on
                ' Application.Version.AppEdition. That gives four possible queries: two DBMS
                ' branches, each with a BirdBase and an other-edition query.
                Case eMemoryDataType.Toleranz
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        ' Inside this DBMS branch the edition is checked on every cache miss, just
                        ' as DBMS is.
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The column searched depends on the edition. BirdBase matches
                            ' against the BirdBase column and every other edition against the
                            ' Toleranz column, and ID_Toleranz is returned in both cases. The
                            ' edition is not part of the cache key, so cached entries assume
                            ' the edition stays the same while the cache is in use.
                            Select Case Application.Version.AppEdition
                                ' Example: in the BirdBase edition on SQL Server, Toleranz with "
                                ' x " compares UPPER of the trimmed BirdBase column with UPPER of
                                ' the formatted "x". The key is still "Toleranz_x".
                                Case clsEnums.eAppEdition.BirdBase
                                    ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "RTRIM(LTRIM(UPPER(BirdBase))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                                ' Every edition other than BirdBase takes the query on the
                                ' Toleranz column.
                                Case Else
                                    ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "RTRIM(LTRIM(UPPER(Toleranz))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                            End Select
                        ' For the other databases the edition switch is repeated with the same two
                        ' columns, without UPPER.
                        Case Else
                            Select Case Application.Version.AppEdition
                                ' The BirdBase edition again searches the BirdBase column of
                                ' tblToleranz.
                                Case clsEnums.eAppEdition.BirdBase
                                    ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "RTRIM(LTRIM(BirdBase)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                                ' Every other edition searches the Toleranz column and still
                                ' returns ID_Toleranz.
                                Case Else
                                    ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Toleranz", "tblToleranz", "RTRIM(LTRIM(Toleranz)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                            End Select
                    End Select
                ' Gewaessertyp uses a table, a text column and an ID column that are all named
                ' after the type. Besatz, Revierstatus, Habitat, Landschaftstyp, Kastentyp and
                ' Ortstyp below follow the same layout.
                Case eMemoryDataType.Gewaessertyp
                    ' A non-blank text with surrounding white space goes on to the query in its
                    ' trimmed form only, so " Bach " and "Bach" run the same filter.
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Gewaessertyp with "Bach" gives the key "Gewaessertyp_bach"
                            ' and a DLookup of ID_Gewaessertyp in tblGewaessertyp, matched on the
                            ' upper-cased trimmed Gewaessertyp column.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Gewaessertyp", "tblGewaessertyp", "RTRIM(LTRIM(UPPER(Gewaessertyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The text column and the type name are both Gewaessertyp, so the
                            ' filter starts with RTRIM(LTRIM(Gewaessertyp)).
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Gewaessertyp", "tblGewaessertyp", "RTRIM(LTRIM(Gewaessertyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' LRT and LRTwithCode run the same query but get different cache keys
                ' ("LRT_..." and "LRTwithCode_..."). The same text is therefore queried and
                ' stored once for each of them.
                Case eMemoryDataType.LRT, eMemoryDataType.LRTwithCode
                    ' Because LRT and LRTwithCode share one Case, they also share this blank guard
                    ' and both DBMS branches. Any change here affects both values.
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: LRT with "a" and then LRTwithCode with "A" each run this
                            ' DLookup once. Afterwards "LRT_a" and "LRTwithCode_a" both hold the
                            ' ID that was found.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_LRT", "tblFFHLRT", "RTRIM(LTRIM(UPPER(Bezeichnung))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch matches Bezeichnung in tblFFHLRT without UPPER and
                            ' returns ID_LRT for both enum values.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_LRT", "tblFFHLRT", "RTRIM(LTRIM(Bezeichnung)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' LRTArtenListe has a Case of its own, separate from the two LRT values, and reads
                ' a different table.
                Case eMemoryDataType.LRTArtenListe
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The column is Bezeichnung, as for LRT, but the table is
                            ' tblFFHLRTArtenListen. The same text can therefore yield
                            ' different IDs for LRT and LRTArtenListe.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_LRTArtenliste", "tblFFHLRTArtenListen", "RTRIM(LTRIM(UPPER(Bezeichnung))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The returned column is spelled ID_LRTArtenliste, with a lower-case
                            ' l, while the table name is spelled tblFFHLRTArtenListen.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_LRTArtenliste", "tblFFHLRTArtenListen", "RTRIM(LTRIM(Bezeichnung)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Besatz follows the single-column layout: table tblBesatz, text column Besatz, ID
                ' column ID_Besatz.
                Case eMemoryDataType.Besatz
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Besatz with "  Fisch" is trimmed to "Fisch". The
                            ' upper-cased Besatz column is compared with UPPER of the formatted
                            ' text, and the key becomes "Besatz_fisch".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Besatz", "tblBesatz", "RTRIM(LTRIM(UPPER(Besatz))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Besatz", "tblBesatz", "RTRIM(LTRIM(Besatz)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Revierstatus reads ID_Revierstatus from tblRevierstatus, matching on the
                ' Revierstatus column.
                Case eMemoryDataType.Revierstatus
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Only the single text column is tested here. Unlike Nachweistyp
                            ' below, no Kuerzel column takes part.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Revierstatus", "tblRevierstatus", "RTRIM(LTRIM(UPPER(Revierstatus))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Revierstatus", "tblRevierstatus", "RTRIM(LTRIM(Revierstatus)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Habitat reads ID_Habitat from tblHabitat, matching on the Habitat column.
                Case eMemoryDataType.Habitat
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Habitat with "  Wald " runs this query for "Wald" and then
                            ' stores the result under "Habitat_wald".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Habitat", "tblHabitat", "RTRIM(LTRIM(UPPER(Habitat))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Habitat", "tblHabitat", "RTRIM(LTRIM(Habitat)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Landschaftstyp reads ID_Landschaftstyp from tblLandschaftstyp, matching on the
                ' Landschaftstyp column.
                Case eMemoryDataType.Landschaftstyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The same text resolved under Habitat and under Landschaftstyp is
                            ' looked up in two tables and cached under two keys, so the two IDs
                            ' need not agree.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Landschaftstyp", "tblLandschaftstyp", "RTRIM(LTRIM(UPPER(Landschaftstyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Landschaftstyp", "tblLandschaftstyp", "RTRIM(LTRIM(Landschaftstyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Kastentyp reads ID_Kastentyp from tblKastentyp, matching on the Kastentyp
                ' column.
                Case eMemoryDataType.Kastentyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The filter contains one LIKE and no AND or OR, so it can only match
                            ' on the Kastentyp text.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kastentyp", "tblKastentyp", "RTRIM(LTRIM(UPPER(Kastentyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kastentyp", "tblKastentyp", "RTRIM(LTRIM(Kastentyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Ortstyp reads ID_Ortstyp from tblOrtstyp, matching on the Ortstyp column.
                Case eMemoryDataType.Ortstyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Ortstyp with "Hof" gives the key "Ortstyp_hof". Only the
                            ' first such call reaches this DLookup.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "RTRIM(LTRIM(UPPER(Ortstyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Ortstyp", "tblOrtstyp", "RTRIM(LTRIM(Ortstyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Nachweistyp is the first Case that tests two text columns of one table. A match
                ' on either column yields ID_Nachweistyp.
                Case eMemoryDataType.Nachweistyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Either the full name or Kuerzel may match, and FormatValue is
                            ' called twice with the same arguments to fill both sides of the
                            ' OR. If the text equals one row's name and another row's Kuerzel,
                            ' DLookup decides which ID comes back. To add a further condition
                            ' with AND, put parentheses around the OR pair, because AND binds
                            ' tighter than OR. Verhalten, Reproduktion, Quartiertyp and
                            ' Einheit below follow the same two-column pattern.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Nachweistyp", "tblNachweistyp", "RTRIM(LTRIM(UPPER(Nachweistyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Kuerzel))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' In the plain branch the OR joins two bare LIKE comparisons.
                            ' FormatValue is called twice here as well, so both sides test the
                            ' same formatted text only as long as it returns the same string for
                            ' the same arguments.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Nachweistyp", "tblNachweistyp", "RTRIM(LTRIM(Nachweistyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Kuerzel)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Verhalten matches either the Verhalten column or Kuerzel in tblVerhalten and
                ' returns ID_Verhalten.
                Case eMemoryDataType.Verhalten
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Verhalten with "sg" matches a row whose Kuerzel is "SG" as
                            ' well as one whose Verhalten is "Sg", because both sides are
                            ' upper-cased. The key is "Verhalten_sg".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Verhalten", "tblVerhalten", "RTRIM(LTRIM(UPPER(Verhalten))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Kuerzel))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' Without UPPER the plain branch leaves the case sensitivity of both
                            ' the Verhalten and the Kuerzel comparison to the database.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Verhalten", "tblVerhalten", "RTRIM(LTRIM(Verhalten)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Kuerzel)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Reproduktion matches either the Reproduktion column or Kuerzel in
                ' tblReproduktion and returns ID_Reproduktion.
                Case eMemoryDataType.Reproduktion
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The two LIKE tests are joined by OR alone, with nothing else in the
                            ' filter, so the missing parentheses do not change the result here.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "RTRIM(LTRIM(UPPER(Reproduktion))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Kuerzel))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Reproduktion", "tblReproduktion", "RTRIM(LTRIM(Reproduktion)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Kuerzel)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Quartiertyp matches either the Quartiertyp column or Kuerzel in tblQuartiertyp
                ' and returns ID_Quartiertyp.
                Case eMemoryDataType.Quartiertyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' As in the other two-column Cases, both sides of the OR get their own
                            ' FormatValue call with the same trimmed text.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Quartiertyp", "tblQuartiertyp", "RTRIM(LTRIM(UPPER(Quartiertyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Kuerzel))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Quartiertyp", "tblQuartiertyp", "RTRIM(LTRIM(Quartiertyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Kuerzel)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Einheit matches either the Einheit column or Kuerzel and returns ID_Einheit.
                Case eMemoryDataType.Einheit
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The table name is tblEinheiten, while the matched columns are
                            ' Einheit and Kuerzel.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "RTRIM(LTRIM(UPPER(Einheit))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Kuerzel))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch keeps the same table, tblEinheiten, and both
                            ' columns, without UPPER.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Einheit", "tblEinheiten", "RTRIM(LTRIM(Einheit)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Kuerzel)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' BatBaseKuerzel searches a detail table rather than a list of names, and it
                ' returns the ID of the species that owns the matching detail.
                Case eMemoryDataType.BatBaseKuerzel
                    If (Value.Trim = "") Then Return 0
                    ' Each DBMS branch adds the same AND ID_Referenz=64 condition after its LIKE.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Only rows with ID_Referenz=64 are searched, so the same text
                            ' stored under another ID_Referenz is ignored. The result is
                            ' ID_Art from tblArtenDetails, not the ID of the detail row.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArtenDetails", "RTRIM(LTRIM(UPPER(Wert_String))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") AND ID_Referenz=64", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' Here the condition reads LIKE formatted text AND ID_Referenz=64.
                            ' With a single LIKE there is no OR for the AND to mix with.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Art", "tblArtenDetails", "RTRIM(LTRIM(Wert_String)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " AND ID_Referenz=64", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Biotoplisten reads ID_Biotop from tblBiotop, matching on the Biotop column. The
                ' type name differs from the table and column names.
                Case eMemoryDataType.Biotoplisten
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Biotoplisten with "Moor" is stored under
                            ' "Biotoplisten_moor", the enum name, even though the table searched
                            ' is tblBiotop.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Biotop", "tblBiotop", "RTRIM(LTRIM(UPPER(Biotop))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Biotop", "tblBiotop", "RTRIM(LTRIM(Biotop)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Kategorien reads ID_Kategorie from tblKategorie, matching on the singular
                ' Kategorie column.
                Case eMemoryDataType.Kategorien
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The single upper-cased LIKE on Kategorie is the whole filter.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kategorie", "tblKategorie", "RTRIM(LTRIM(UPPER(Kategorie))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Kategorie", "tblKategorie", "RTRIM(LTRIM(Kategorie)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Artengruppen reads ID_Gruppe from tblArtengruppen, matching on two name columns.
                Case eMemoryDataType.Artengruppen
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Either Gruppe or Gruppe_wiss may match, so a group can be found
                            ' by either of its two names. If they hit different rows, DLookup
                            ' decides which ID is returned.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Gruppe", "tblArtengruppen", "RTRIM(LTRIM(UPPER(Gruppe))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Gruppe_wiss))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch keeps both the Gruppe and the Gruppe_wiss
                            ' comparison, joined by OR, without UPPER.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Gruppe", "tblArtengruppen", "RTRIM(LTRIM(Gruppe)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Gruppe_wiss)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' SpezielleArtengruppen returns ID_SpezielleGruppe and matches on the Artengruppe
                ' column of tblSpezielleArtengruppen. None of these names equals the type name.
                Case eMemoryDataType.SpezielleArtengruppen
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: SpezielleArtengruppen with "Amphibien" gives the key
                            ' "SpezielleArtengruppen_amphibien", which is separate from an
                            ' Artengruppen entry for the same text.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_SpezielleGruppe", "tblSpezielleArtengruppen", "RTRIM(LTRIM(UPPER(Artengruppe))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_SpezielleGruppe", "tblSpezielleArtengruppen", "RTRIM(LTRIM(Artengruppe)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' The search is limited to ID_UF=66. Text that exists only in another list
                ' gives no match here. The tblUserRefList cases below differ from this one
                ' only in their ID_UF value.
                Case eMemoryDataType.FundTyp
                    ' From here on, many Cases read tblUserRefList with a fixed ID_UF, and each of
                    ' them repeats this blank guard.
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' ID_UF=66 comes first and is joined by AND, so the list filter and
                            ' the text test must both hold. With no OR in the filter, no
                            ' parentheses are needed.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=66 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch keeps the same ID_UF=66 prefix and only drops
                            ' UPPER.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=66 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' AliasTyp reads tblUserRefList restricted to ID_UF=89 and returns ID_URef.
                Case eMemoryDataType.AliasTyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: AliasTyp with "Synonym" matches only rows with ID_UF=89,
                            ' and the result is stored under "AliasTyp_synonym".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=89 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=89 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Verweistyp reads tblUserRefList restricted to ID_UF=87.
                Case eMemoryDataType.Verweistyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The ID_UF constant is the only part of this filter that differs from
                            ' AliasTyp above.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=87 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=87 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Secundum reads ID_Secundum from tblArtenSecundum, matching on the Secundum
                ' column. The table name carries an extra prefix beyond the type name.
                Case eMemoryDataType.Secundum
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' A single upper-cased LIKE on Secundum is the whole filter.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Secundum", "tblArtenSecundum", "RTRIM(LTRIM(UPPER(Secundum))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Secundum", "tblArtenSecundum", "RTRIM(LTRIM(Secundum)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' ArtenTyp reads ID_ArtenTyp from tblArtenTyp and tests two columns, ArtenTyp and
                ' Beschreibung.
                Case eMemoryDataType.ArtenTyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Either the ArtenTyp code or its Beschreibung may match. Any
                            ' further AND condition must keep the OR pair inside parentheses.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_ArtenTyp", "tblArtenTyp", "RTRIM(LTRIM(UPPER(ArtenTyp))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ") OR RTRIM(LTRIM(UPPER(Beschreibung))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' Without UPPER, both the ArtenTyp and the Beschreibung comparison
                            ' follow the database's default comparison.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_ArtenTyp", "tblArtenTyp", "RTRIM(LTRIM(ArtenTyp)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & " OR RTRIM(LTRIM(Beschreibung)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' GenauigkeitAnzahl reads tblUserRefList restricted to ID_UF=64. The 64 here is an
                ' ID_UF value, unlike BatBaseKuerzel, which uses 64 in an ID_Referenz condition on
                ' another table.
                Case eMemoryDataType.GenauigkeitAnzahl
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: GenauigkeitAnzahl with "ca." matches only rows with
                            ' ID_UF=64 and is stored under "GenauigkeitAnzahl_ca.".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=64 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=64 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' AnzahlTyp reads tblUserRefList restricted to ID_UF=119.
                Case eMemoryDataType.AnzahlTyp
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Apart from the constant 119, the filter matches the other
                            ' tblUserRefList Cases.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=119 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=119 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' GenauigkeitDatum reads tblUserRefList restricted to ID_UF=65.
                Case eMemoryDataType.GenauigkeitDatum
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The same text can be cached under GenauigkeitAnzahl and
                            ' GenauigkeitDatum with different IDs, because their ID_UF filters
                            ' differ.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=65 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=65 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Nachweissicherheit reads tblUserRefList restricted to ID_UF=67.
                Case eMemoryDataType.Nachweissicherheit
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Only the rows of list 67 are searched. The upper-cased comparison
                            ' applies as in the other SQL Server branches.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=67 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=67 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Alter reads tblAlter and returns ID_Alter.
                Case eMemoryDataType.Alter
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The text is matched against Altersdefinition, not a column named
                            ' after the type, and the result is ID_Alter.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Alter", "tblAlter", "RTRIM(LTRIM(UPPER(Altersdefinition))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch also matches on Altersdefinition, without UPPER.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Alter", "tblAlter", "RTRIM(LTRIM(Altersdefinition)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Qualitaet reads ID_Qualitaet from tblQualitaet, matching on the Qualitaet
                ' column.
                Case eMemoryDataType.Qualitaet
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        ' Only eSQLServer takes the UPPER branch here. SQL Server Compact falls to
                        ' Case Else and compares without UPPER.
                        Case Enums.eDBMS.eSQLServer
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Qualitaet", "tblQualitaet", "RTRIM(LTRIM(UPPER(Qualitaet))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' On SQL Server Compact, and on every other database, this plain
                            ' comparison runs.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Qualitaet", "tblQualitaet", "RTRIM(LTRIM(Qualitaet)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' BStatus1 reads tblUserRefList restricted to ID_UF=79.
                Case eMemoryDataType.BStatus1
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        ' As with Qualitaet, only eSQLServer is listed. SQL Server Compact uses
                        ' the plain query below.
                        Case Enums.eDBMS.eSQLServer
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=79 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' On SQL Server Compact the case sensitivity of this lookup is left to
                            ' the database, unlike Brutstatus, BStatus3 and BStatus4 that follow.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=79 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Brutstatus reads tblUserRefList restricted to ID_UF=80, and both SQL Server
                ' kinds take the UPPER branch.
                Case eMemoryDataType.Brutstatus
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Brutstatus with "B1" matches only list 80 and is stored
                            ' under "Brutstatus_b1".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=80 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=80 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' BStatus3 reads tblUserRefList restricted to ID_UF=81.
                Case eMemoryDataType.BStatus3
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Apart from the constant 81, this filter matches Brutstatus above.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=81 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=81 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' BStatus4 reads tblUserRefList restricted to ID_UF=82.
                Case eMemoryDataType.BStatus4
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The constant 82 is the only difference from BStatus3.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=82 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=82 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' VerifikationRingnummer reads tblUserRefList restricted to ID_UF=86.
                Case eMemoryDataType.VerifikationRingnummer
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Only list 86 is searched, and the result is an ID_URef.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=86 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=86 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' SonderkennzeichenArt reads tblUserRefList restricted to ID_UF=83.
                Case eMemoryDataType.SonderkennzeichenArt
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The same text can resolve differently under SonderkennzeichenArt and
                            ' SonderkennzeichenInhalt, because their lists are 83 and 84.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=83 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=83 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' SonderkennzeichenInhalt reads tblUserRefList restricted to ID_UF=84.
                Case eMemoryDataType.SonderkennzeichenInhalt
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=84 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=84 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Fundstatus reads tblUserRefList restricted to ID_UF=85.
                Case eMemoryDataType.Fundstatus
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Example: Fundstatus with " tot " is trimmed to "tot", matched within
                            ' list 85, and stored under "Fundstatus_tot".
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=85 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=85 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Anrede reads tblUserRefList restricted to ID_UF=92.
                Case eMemoryDataType.Anrede
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The key uses the lower-cased text, so "Herr" and "HERR" share one
                            ' entry for Anrede.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=92 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=92 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Fundursache reads tblUserRefList restricted to ID_UF=72.
                Case eMemoryDataType.Fundursache
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Only list 72 is searched.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=72 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=72 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Fundzustand reads tblUserRefList restricted to ID_UF=73.
                Case eMemoryDataType.Fundzustand
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' The constant 73 is the only difference from Fundursache.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=73 AND RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "ID_UF=73 AND RTRIM(LTRIM(ItemValue)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Verwendung reads ID_Verwendung from tblVerwendung, matching on the Verwendung
                ' column.
                Case eMemoryDataType.Verwendung
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' A single upper-cased LIKE on Verwendung is the whole filter.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Verwendung", "tblVerwendung", "RTRIM(LTRIM(UPPER(Verwendung))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Verwendung", "tblVerwendung", "RTRIM(LTRIM(Verwendung)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Herausgabe is the last Case with a lookup. After it, only Case Else remains.
                Case eMemoryDataType.Herausgabe
                    If (Value.Trim = "") Then Return 0
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServerCompact
                            ' Herausgabe searches tblHerausgabegenauigkeit and returns
                            ' ID_Herausgabegenauigkeit; the table and column names differ from
                            ' the type name.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "RTRIM(LTRIM(UPPER(Herausgabegenauigkeit))) LIKE UPPER(" & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False) & ")", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                        Case Else
                            ' The plain branch matches Herausgabegenauigkeit without UPPER and
                            ' returns the same ID column.
                            ID = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Herausgabegenauigkeit", "tblHerausgabegenauigkeit", "RTRIM(LTRIM(Herausgabegenauigkeit)) LIKE " & FormatValue(Value.Trim, True, False, "", Application.Database.DBMS, False, False, False), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "0").ToString
                    End Select
                ' Any type without its own Case returns 0 on every call. Nothing is cached for
                ' it, so each call repeats the key check. A new type needs a Case here, with
                ' the blank check and both DBMS branches.
                Case Else
                    ' Only the Cases above assign ID. Returning here means the code below never
                    ' sees ID left at its default of Nothing.
                    Return 0
            End Select

            ' Whatever IsNumber rejects becomes 0, so CInt below never receives non-numeric
            ' text. Such a 0 is cached just like a real ID.
            If (Not IsNumber(ID)) Then
                ' The replacement is the text "0", so both CInt calls below turn it into the
                ' Integer 0.
                ID = "0"
            End If

            ' This key must be built exactly as in the ContainsKey check and the Item read
            ' above. If they ever differ, the cache never hits, and Add is called again with a
            ' key it already holds. Results are stored whether or not a row was found, so a 0
            ' stays cached. Later calls with the same type and text return that 0 and never
            ' query again, even after a matching row has been inserted. IDs read inside the
            ' current OLEDBTransaction are kept the same way, whatever later happens to that
            ' transaction. CInt runs before Add, so a numeric ID outside the Integer range
            ' throws an OverflowException and nothing is cached. If IsNumber lets a fractional
            ' string through, CInt rounds it with halves going to even, so "2.5" becomes 2.
            _DataTable.Add(MemoryDataType.ToString & "_" & Value.Trim.ToLower, CInt(ID))
            ' CInt(ID) is evaluated again from the same string, so the value returned equals the
            ' one just added. A later call with the same key gets it from the branch at the top.
            Return CInt(ID)
        End If
    End Function

#End Region

End Class
