' Counts, for one record identified by a GUID, how many rows in other tables still point at it, so
' a caller can see where that record is in use. GetUseStatus picks a branch by the table the
' record belongs to. Each branch runs one DCount per referencing column through the application's
' OLE DB connection, command timeout and open transaction. Each result is added to a new
' clsDataCounter under a table key and a German display label. For observer records, a stored type
' value decides whether extra counts keyed on the text field Zentrale are also run. A table
' without a branch yields an empty counter.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsFunctions


#Region "Funktionen"

    ''' <summary>
    ''' Builds and returns the usage counter for the record whose key is GUID in the table named by
    ''' nTable. Application supplies the connection, timeout, open transaction and DBMS kind used by
    ''' every query. Each count is wrapped in NZ(..., 0), so a null from DCount is stored as 0
    ''' instead of breaking the Addition call. Passing OLEDBTransaction to each DCount makes the
    ''' counts run inside whatever transaction is open on that connection.
    ''' </summary>
    Public Function GetUseStatus(ByVal Application As clsApplication, ByVal nTable As clsTables.eTables, ByVal GUID As String) As Standard.BaseClasses.clsDataCounter
        ' Starts empty and is filled only by the Addition calls of the branch that matches nTable,
        ' in the order they appear below.
        Dim DataCounter As New Standard.BaseClasses.clsDataCounter
        ' Receives ID_Personentyp of the observer in the tblBeobachter branch only. The value 3 is
        ' the sole gate for every Zentrale-based count below.
        Dim RetVal As Integer
        ' Stays empty unless the observer's type is 3. Every query that embeds Zentrale sits
        ' behind the same RetVal = 3 test, so this empty default never reaches a where clause.
        Dim Zentrale As String = ""
        Dim RecCount As Integer = 0

        ' There is no Case Else, so any other table value skips all counting and returns the
        ' counter with no entries.
        Select Case nTable
            ' Place or area records are checked against child geometries (GUID_Parent),
            ' observations, origins, recordings, trash, FFH ratings for species and habitat types,
            ' correction items and file mappings. Flag_Deleted=0 is applied only to tblGeometrie
            ' and tblHerkunft, so soft-deleted rows there are ignored, while the other tables
            ' count every row that matches.
            Case clsTables.eTables.tblGeometrie
                ' Every count follows one pattern: DCount(connection, "*", table, criterion,
                ' timeout, transaction, True). The criterion is built by concatenating the column,
                ' an equals sign and the value FormatGUID produces for this connection. FormatGUID
                ' is called again for each query rather than once up front.
                DataCounter.Addition("tblGeometrie", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Orte und Gebiete (untergeordnete Elemente)")
                ' Observations are matched on GUID_Ort with no deleted filter, so all rows
                ' referencing the place count.
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen / Gruppenbeobachtungen")
                DataCounter.Addition("tblHerkunft", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblHerkunft", "Flag_Deleted=0 AND GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Herkunft (Untersuchungsgebiet)")
                DataCounter.Addition("tblAufnahme", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblAufnahme", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Aufnahmen")
                ' Trash rows still holding the place key are counted too, so a record referenced
                ' only from the trash still shows a usage.
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb")
                DataCounter.Addition("tblFFHBewertung", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "FFH-Monitoring (Bewertungen, Arten)")
                DataCounter.Addition("tblFFHLRTBewertung", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTBewertung", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "FFH-Monitoring (Bewertungen, LRT)")
                DataCounter.Addition("tblKorrekturElemente", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblKorrekturElemente", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Korrekturinformationen")
                ' File mappings are linked through GUID_Parent instead of GUID_Ort, matching that
                ' table's own reference column.
                DataCounter.Addition("tblFilesMapping", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFilesMapping", "GUID_Parent=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Bilder und Dokumente")
            ' Origin records are checked for observations and trash rows whose GUID_Herkunft
            ' matches; neither criterion filters on a deleted flag.
            Case clsTables.eTables.tblHerkunft
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Herkunft = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen")
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Herkunft = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb")
            ' Two counts on the same mapping table, split by which link column is filled. A row
            ' with both ID_Art and GUID_Daten set is counted in both entries. A row with neither
            ' set appears in no entry.
            Case clsTables.eTables.tblLiteratur
                DataCounter.Addition("tblLiteraturMapping", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLiteraturMapping", " GUID_Literatur = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True) & " AND NOT ID_Art IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Arten")
                DataCounter.Addition("tblLiteraturMapping", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLiteraturMapping", " GUID_Literatur = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True) & " AND NOT GUID_Daten IS NULL", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen")
            ' Collection records are checked for observations and trash rows through
            ' GUID_Sammlung.
            Case clsTables.eTables.tblSammlung
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Sammlung = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen")
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Sammlung = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb")
            ' Atlas records are checked for observations and trash rows through GUID_Atlas.
            Case clsTables.eTables.tblAtlas
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Atlas = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen")
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Atlas = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb")
            ' Observer records have the most references. These include links from other observers,
            ' licences, group mappings, observations in three roles, recordings, FFH ratings,
            ' geometries in four roles, imports, trash and ring tables, plus Zentrale-text matches
            ' when the observer's type is 3.
            Case clsTables.eTables.tblBeobachter
                ' The looked-up value is assigned to an Integer, so it is converted implicitly.
                ' Only a result equal to 3 changes what follows.
                RetVal = Application.Database.DLookup("ID_Personentyp", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))
                ' The Zentrale text is read only for type 3, the only case where it is later
                ' embedded in queries.
                If RetVal = 3 Then Zentrale = Application.Database.DLookup("Zentrale", "tblBeobachter", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True))
                ' Counts non-deleted observers whose GUID_VerweisBeobachter points to this
                ' observer.
                DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND GUID_VerweisBeobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Verweis")
                DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND GUID_Ansprechberinger = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Ansprechberinger")
                ' Matches other observers whose Alias_Zentrale equals this observer's Zentrale
                ' text. The comparison form depends on the DBMS.
                If RetVal = 3 Then
                    Select Case Application.Database.DBMS
                        ' On PostgreSQL and Oracle both sides are wrapped in UPPER, so the match
                        ' ignores case. For example, stored "abc" matches a Zentrale of "ABC".
                        Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Standard.BaseClasses.Enums.eDBMS.eOracle
                            ' Zentrale is trimmed and every single quote is doubled before being
                            ' placed inside the SQL string literal. For example, " X'Y " becomes
                            ' 'X''Y', so the quote does not end the literal early.
                            DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND UPPER(Alias_Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Alias-Zentrale")
                        ' Other database systems use plain equality, so case sensitivity is left
                        ' to that database's own comparison rules.
                        Case Else
                            DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND Alias_Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Alias-Zentrale")
                    End Select
                End If
                ' Same gating, escaping and DBMS split as above, but against Verweis_Zentrale. The
                ' two blocks add their entries in this order: alias first, then reference.
                If RetVal = 3 Then
                    Select Case Application.Database.DBMS
                        Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Standard.BaseClasses.Enums.eDBMS.eOracle
                            DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND UPPER(Verweis_Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Verweis-Zentrale")
                        Case Else
                            DataCounter.Addition("tblBeobachter", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND Verweis_Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Verweis-Zentrale")
                    End Select
                End If
                DataCounter.Addition("tblBeobachterLizenzen", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachterLizenzen", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Lizenzen")
                DataCounter.Addition("tblBeobachterMapping", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachterMapping", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Gruppenzuordnung")
                DataCounter.Addition("tblBeobachterMapping", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblBeobachterMapping", "GUID_ParentBeobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachter, Gruppenzuordnung (Elternelement)")
                ' Observations are counted three times: as observer, as determiner and as checker.
                ' The first two share one label but are separate queries, so an observation where
                ' the same person is both observer and determiner is counted in each.
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen, Beobachter oder Bestimmer")
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_Bestimmer = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen, Beobachter oder Bestimmer")
                DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "GUID_GeprueftVon = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen, Geprüft von")
                ' For type 3, observations whose Zentrale text equals this observer's Zentrale are
                ' counted. The same trimming, quote doubling and case handling per DBMS apply.
                If RetVal = 3 Then
                    Select Case Application.Database.DBMS
                        Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Standard.BaseClasses.Enums.eDBMS.eOracle
                            DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "UPPER(Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen, Zentrale")
                        Case Else
                            DataCounter.Addition("tblDaten", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblDaten", "Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Beobachtungen, Zentrale")
                    End Select
                End If
                ' Recordings and the two FFH rating tables reference the observer through
                ' GUID_Beobachter, with no deleted filter.
                DataCounter.Addition("tblAufnahme", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblAufnahme", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Aufnahmen, Beobachter")
                DataCounter.Addition("tblFFHBewertung", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHBewertung", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "FFH-Bewertungen (Arten)")
                DataCounter.Addition("tblFFHLRTBewertung", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblFFHLRTBewertung", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "FFH-Bewertungen (LRT)")
                ' Geometries are counted once per role column (editor, carer, tenant, owner), each
                ' excluding soft-deleted rows. A geometry holding the observer in several roles is
                ' counted once per role.
                DataCounter.Addition("tblGeometrie", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Bearbeiter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Orte und Gebiete, Bearbeiter")
                DataCounter.Addition("tblGeometrie", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Betreuer = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Orte und Gebiete, Betreuer")
                DataCounter.Addition("tblGeometrie", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Paechter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Orte und Gebiete, Pächter")
                DataCounter.Addition("tblGeometrie", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Eigentuemer = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Orte und Gebiete, Eigentümer")

                ' Import records tied to this observer are counted as well.
                DataCounter.Addition("tblImporte", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblImporte", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Importe")

                ' Trash rows are counted by observer and by determiner under one shared label. A
                ' row with the person in both columns contributes to both counts.
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb, Beobachter oder Bestimmer")
                DataCounter.Addition("tblTrash", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblTrash", "GUID_Bestimmer = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Papierkorb, Beobachter oder Bestimmer")
                ' Ring issues are checked in tblRingausgabe, and in tblRinge by both the current
                ' and the old observer column.
                DataCounter.Addition("tblRingausgabe", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingausgabe", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringausgabe (BatBase), Beobachter")
                DataCounter.Addition("tblRinge", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringausgabe (BirdBase), Beobachter")
                DataCounter.Addition("tblRinge", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter_Alt = " & clsGlobalFunctions.FormatGUID(GUID, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringausgabe (BirdBase), Beobachter (Alt)")

                ' For type 3, the ring series and ring number aliases that carry this observer's
                ' Zentrale text are counted. Ring number aliases are matched on both their
                ' Zentrale and their Alias_Zentrale column, giving three entries per DBMS branch.
                If RetVal = 3 Then
                    Select Case Application.Database.DBMS
                        Case Standard.BaseClasses.Enums.eDBMS.ePostGreSQL, Standard.BaseClasses.Enums.eDBMS.eOracle
                            ' The rows counted here come from tblRingserien, matched
                            ' case-insensitively on Zentrale.
                            DataCounter.Addition("tblRinge", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingserien", "UPPER(Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringserien, Zentrale")
                            DataCounter.Addition("tblRingnummerAlias", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "UPPER(Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringnummer-Alias, Zentrale")
                            DataCounter.Addition("tblRingnummerAlias", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "UPPER(Alias_Zentrale)=UPPER('" & Zentrale.Trim.Replace("'", "''") & "')", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringnummer-Alias, Alias-Zentrale")
                        Case Else
                            ' The same three counts without UPPER, for DBMS other than PostgreSQL
                            ' and Oracle. The quote doubling keeps the text a single literal.
                            DataCounter.Addition("tblRinge", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingserien", "Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringserien, Zentrale")
                            DataCounter.Addition("tblRingnummerAlias", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringnummer-Alias, Zentrale")
                            DataCounter.Addition("tblRingnummerAlias", NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRingnummerAlias", "Alias_Zentrale='" & Zentrale.Trim.Replace("'", "''") & "'", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0), "Ringnummer-Alias, Alias-Zentrale")
                    End Select
                End If
        End Select

        ' Returns the filled counter. For an unlisted table, or an observer with no references, it
        ' holds no entries or only zero counts.
        Return (DataCounter)

    End Function

#End Region

End Class
