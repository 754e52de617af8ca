' Builds two maintenance work lists for a database that may run on Access, SQL Server or MySQL.
' AddDeleteRows fills _DeleteRows with table-name and WHERE-clause pairs that mostly select child
' rows whose parent key is gone. AddSQLs fills _SQLs with complete UPDATE statements that reset
' placeholder text, clear unused columns and realign copied values. Both methods clear their list
' first and then branch on DataBase.DBMS, so the list contents depend on the connected engine.
' Neither method runs the statements, but AddSQLs already queries the database while it builds its
' list.
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsDataMaintenance

#Region "Declarations"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds _DeleteRows from scratch, so calling it twice yields the same list rather than
    ''' doubled entries. Each entry carries only a table name and a condition. Engine-specific
    ''' entries come first, followed by entries added for every DBMS.
    ''' </summary>
    Private Sub AddDeleteRows()
        _DeleteRows.Clear()

        ' These orphan rules use LEFT OUTER JOIN with IS NULL and are added only for SQL Server
        ' and MySQL. Any other DBMS, Access included, falls to the empty Case Else and gets none
        ' of them.
        Select Case DataBase.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer, Enums.eDBMS.eMySQL
                ' A tblDetails row is selected only when its GUID_Daten is found in neither
                ' tblDaten nor tblTrash. For example, a GUID present only in tblTrash gives a
                ' non-null tblTrash.GUID_Daten in the join, so details of trashed records are
                ' kept.
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblDetails",
                                .WhereClause = "GUID_Daten IN (SELECT tblDetails.GUID_Daten AS GUID_Daten FROM tblDetails LEFT OUTER JOIN tblDaten ON tblDetails.GUID_Daten = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblDetails.GUID_Daten = tblTrash.GUID_Daten WHERE tblDaten.GUID_Daten IS NULL AND tblTrash.GUID_Daten IS NULL) "
                                })
                ' This is the same two-parent test as tblDetails. It is applied to the count
                ' table, and the IS NULL checks are written in the other order, which does not
                ' change the result.
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblDatenAnzahl",
                                .WhereClause = "GUID_Daten IN (SELECT tblDatenAnzahl.GUID_Daten AS GUID_Daten FROM tblDatenAnzahl LEFT OUTER JOIN tblDaten ON tblDatenAnzahl.GUID_Daten = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblDatenAnzahl.GUID_Daten = tblTrash.GUID_Daten WHERE tblTrash.GUID_Daten IS NULL AND tblDaten.GUID_Daten IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblDatenZusatz",
                                .WhereClause = "GUID_Daten IN (SELECT tblDatenZusatz.GUID_Daten AS GUID_Daten FROM tblDatenZusatz LEFT OUTER JOIN tblDaten ON tblDatenZusatz.GUID_Daten = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblDatenZusatz.GUID_Daten = tblTrash.GUID_Daten WHERE tblTrash.GUID_Daten IS NULL AND tblDaten.GUID_Daten IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblDatenGeometrie",
                                .WhereClause = "GUID_Daten IN (SELECT tblDatenGeometrie.GUID_Daten AS GUID_Daten FROM tblDatenGeometrie LEFT OUTER JOIN tblDaten ON tblDatenGeometrie.GUID_Daten = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblDatenGeometrie.GUID_Daten = tblTrash.GUID_Daten WHERE tblTrash.GUID_Daten IS NULL AND tblDaten.GUID_Daten IS NULL) "
                                })
                ' The geometry child tables have one parent, tblGeometrie. Flag_Deleted=0 sits in
                ' the ON clause, so a parent flagged as deleted fails to join and its children
                ' count as orphans. For example, a parent with Flag_Deleted=1 leaves
                ' tblGeometrie.GUID_Ort NULL, and the child is selected. Moving that test into
                ' WHERE would turn NULL=0 into unknown and select nothing.
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieDetails",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieDetails.GUID_Ort AS GUID_Ort FROM tblGeometrieDetails LEFT OUTER JOIN tblGeometrie ON tblGeometrieDetails.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieGeometrie",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieGeometrie.GUID_Ort AS GUID_Ort FROM tblGeometrieGeometrie LEFT OUTER JOIN tblGeometrie ON tblGeometrieGeometrie.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieOrtstypen",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieOrtstypen.GUID_Ort AS GUID_Ort FROM tblGeometrieOrtstypen LEFT OUTER JOIN tblGeometrie ON tblGeometrieOrtstypen.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieShapeData",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieShapeData.GUID_Ort AS GUID_Ort FROM tblGeometrieShapeData LEFT OUTER JOIN tblGeometrie ON tblGeometrieShapeData.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieTimeLine",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieTimeLine.GUID_Ort AS GUID_Ort FROM tblGeometrieTimeLine LEFT OUTER JOIN tblGeometrie ON tblGeometrieTimeLine.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblGeometrieJournal",
                                .WhereClause = "GUID_Ort IN (SELECT tblGeometrieJournal.GUID_Ort AS GUID_Ort FROM tblGeometrieJournal LEFT OUTER JOIN tblGeometrie ON tblGeometrieJournal.GUID_Ort = tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 WHERE tblGeometrie.GUID_Ort IS NULL) "
                                })
                ' This uses the same tblDaten-or-tblTrash orphan test as tblDetails, split across
                ' concatenated string pieces. The spaces at the end of each piece keep the SQL
                ' tokens apart.
                _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblMonitoringDaten",
                                .WhereClause = "GUID_Daten IN (SELECT tblMonitoringDaten.GUID_Daten AS GUID_Daten FROM " &
                                        "tblMonitoringDaten LEFT OUTER JOIN tblDaten ON tblMonitoringDaten.GUID_Daten = tblDaten.GUID_Daten " &
                                        "LEFT OUTER JOIN tblTrash ON tblMonitoringDaten.GUID_Daten = tblTrash.GUID_Daten " &
                                        "WHERE tblDaten.GUID_Daten IS NULL AND tblTrash.GUID_Daten IS NULL) "
                                })
                ' Ring-number history rows survive while their record exists in either tblDaten or
                ' tblTrash.
                _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingnummerHistory",
                                .WhereClause = "GUID_Daten IN (SELECT tblRingnummerHistory.GUID_Daten AS GUID_Daten FROM " &
                                        "tblRingnummerHistory LEFT OUTER JOIN tblDaten ON tblRingnummerHistory.GUID_Daten = tblDaten.GUID_Daten " &
                                        "LEFT OUTER JOIN tblTrash ON tblRingnummerHistory.GUID_Daten = tblTrash.GUID_Daten " &
                                        "WHERE tblDaten.GUID_Daten IS NULL AND tblTrash.GUID_Daten IS NULL) "
                                })
            Case Else
        End Select

        ' A second, separate branch on DBMS adds the tblRingnummerAlias rule, whose
        ' Sonderkennzeichen test differs by engine. Access matches no Case here and gets no alias
        ' rule.
        Select Case DataBase.DBMS
            ' On SQL Server, the first matching Case adds the variant that treats an empty-string
            ' Sonderkennzeichen as blank. This applies to rows with ID_AliasTyp 523 and both
            ' Sonderkennzeichen IDs equal to 0.
            Case Enums.eDBMS.eSQLServer
                _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingnummerAlias",
                                .WhereClause = "ID_AliasTyp = 523 and ID_ArtSonderkennzeichen=0 AND ID_InhaltSonderkennzeichen=0 AND Sonderkennzeichen=''"
                                })
            Case Enums.eDBMS.eSQLServer
                _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingnummerAlias",
                                .WhereClause = "ID_AliasTyp = 523 and ID_ArtSonderkennzeichen=0 AND ID_InhaltSonderkennzeichen=0 AND Sonderkennzeichen IS NULL"
                                })
            ' On MySQL the blank test is IS NULL instead of the empty string, so rows holding ''
            ' are not matched there.
            Case Enums.eDBMS.eMySQL
                _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingnummerAlias",
                                .WhereClause = "ID_AliasTyp = 523 and ID_ArtSonderkennzeichen=0 AND ID_InhaltSonderkennzeichen=0 AND Sonderkennzeichen IS NULL"
                                })
        End Select

        ' This is a third engine branch. Only SQL Server and MySQL get the FFH assessment rules.
        Select Case DataBase.DBMS
            Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer, Enums.eDBMS.eMySQL
                ' ID_KBS > 0 leaves rows with 0 untouched, and NULL also fails the comparison.
                ' Only positive keys that are missing from tblFFHKBS are selected.
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblFFHBewertung",
                                 .WhereClause = "ID_KBS > 0 AND ID_KBS NOT IN (SELECT ID_KBS FROM tblFFHKBS)"
                                })
                ' This is the same pattern for LRT assessments keyed by ID_KBSLRT. With the rule
                ' below, it links tblFFHLRTBewertungArten to this table. If the list is processed
                ' in order, assessments removed here make their species rows match the later rule.
                _DeleteRows.Add(New udtDeleteRows With {
                                .TableName = "tblFFHLRTBewertung",
                                 .WhereClause = "ID_KBSLRT > 0 AND ID_KBSLRT NOT IN (SELECT ID_KBSLRT FROM tblFFHKBSLRT)"
                                })
            Case Else
        End Select

        ' From here on, entries are added for every DBMS. They use NOT IN subqueries, which SQL
        ' evaluates as never true once the subquery returns any NULL, so a NULL key in the parent
        ' table makes such a rule select nothing. Here an observer counts as present only while
        ' Flag_Deleted=0, so issues for flagged observers are selected as well.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingausgabe",
                        .WhereClause = "GUID_Beobachter NOT IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0)"
                        })
        ' This rule has no Flag_Deleted filter, so any row in tblAufnahme keeps its details.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblAufnahmeDetails",
                        .WhereClause = "GUID_Aufnahme NOT IN (SELECT GUID_Aufnahme FROM tblAufnahme)"
                        })
        ' Unlike the earlier tblMonitoringDaten entry, this condition ignores the parent. It
        ' selects rows with ID_Referenz=0 whose Wert, Wert_Long and all four Data columns are
        ' NULL. A row with even one of these columns filled is kept.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblMonitoringDaten",
                        .WhereClause = "ID_Referenz=0 AND Wert IS NULL AND Wert_Long IS NULL AND Data_1 IS NULL AND Data_2 IS NULL AND Data_3 IS NULL AND Data_4 IS NULL"
                        })
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblFFHLRTBewertungArten",
                        .WhereClause = "GUID_Bewertung NOT IN (SELECT GUID_Bewertung FROM tblFFHLRTBewertung)"
                        })
        ' DISTINCT in the subquery does not change which GUID_File values are present.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblFilesMapping",
                        .WhereClause = "GUID_File NOT IN (SELECT DISTINCT GUID_File FROM tblFiles)"
                        })
        ' tblGeometrieRegionMapping gets two entries, one per parent. A mapping row is covered
        ' when either its region is missing or flagged, or its geometry is missing or flagged.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblGeometrieRegionMapping",
                        .WhereClause = "GUID_Region NOT IN (SELECT DISTINCT GUID_Region FROM tblRegionen WHERE Flag_Deleted=0)"
                        })
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblGeometrieRegionMapping",
                        .WhereClause = "GUID_Ort NOT IN (SELECT GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0)"
                        })
        ' Only literature with Flag_Deleted=0 keeps its mapping rows.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblLiteraturMapping",
                        .WhereClause = "GUID_Literatur NOT IN (SELECT DISTINCT GUID_Literatur FROM tblLiteratur WHERE Flag_Deleted=0)"
                        })
        ' Rings depend only on the existence of their series row. No deletion flag is checked.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRinge",
                        .WhereClause = "GUID_Ringserie NOT IN (SELECT GUID_Ringserie FROM tblRingserien)"
                        })
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblRingausgabe",
                        .WhereClause = "GUID_Beobachter NOT IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE Flag_Deleted=0)"
                        })
        ' This second tblDetails rule is independent of the GUID_Daten rule above. A positive
        ' ID_UF that points to no entry in tblUserFields is selected, while ID_UF 0 or NULL is
        ' kept.
        _DeleteRows.Add(New udtDeleteRows With {.TableName = "tblDetails",
                        .WhereClause = "ID_UF > 0 AND ID_UF NOT IN (SELECT ID_UF FROM tblUserFields)"
                        })
    End Sub

    ''' <summary>
    ''' Rebuilds _SQLs as ready-to-run statement strings. Timestamps and the admin ID are evaluated
    ''' now and written into the text, so each Date_Changed value is the build time, not the
    ''' execution time. The schema check and the lookup run on DataBase.OLEDBConnection inside
    ''' DataBase.OLEDBTransaction, so both must be usable when this is called.
    ''' </summary>
    Private Sub AddSQLs()
        _SQLs.Clear()

        ' The ownership update is only built when tblUserSQL has an ID_User column, so databases
        ' without that column get no statement referencing it.
        If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblUserSQL", "ID_User", DataBase.OLEDBTransaction) = True Then
            Dim myUserAdmin As Integer
            ' SQL Server and MySQL wrap both sides in UPPER so that 'Admin' matches regardless of
            ' letter case. Any other engine, Access included, compares Login with the literal
            ' directly.
            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eMySQL
                    ' The DLookup result for the Admin login passes through NZ with 1 before it is
                    ' stored in the Integer myUserAdmin.
                    myUserAdmin = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(DataBase.OLEDBConnection, "ID_User", "tblUser", "UPPER(Login)=UPPER('Admin')", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True), 1)
                Case Else
                    myUserAdmin = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(DataBase.OLEDBConnection, "ID_User", "tblUser", "Login='Admin'", DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True), 1)
            End Select
            ' Because myUserAdmin is an Integer, it is concatenated as a bare numeric literal with
            ' no quoting. Only rows whose ID_User is NULL are reassigned, so existing owners are
            ' untouched.
            _SQLs.Add("UPDATE tblUserSQL SET ID_User=" & myUserAdmin & " WHERE ID_User IS NULL")
        End If
        ' This statement is added for every DBMS. It clears GUID_Group on tblDaten rows with
        ' ID_AddIn 14, and the NOT ... IS NULL test skips rows that are already empty.
        _SQLs.Add("UPDATE tblDaten SET GUID_Group=NULL WHERE ID_AddIn=14 AND NOT GUID_Group IS NULL")

        ' The statement set depends on the engine. Access gets only the placeholder resets. SQL
        ' Server and MySQL also get the alias clearing and the category realignment.
        Select Case DataBase.DBMS
            Case Enums.eDBMS.eAccess
                ' Each reset blanks a field that holds exactly the text '- keine Auswahl -' and
                ' stamps Date_Changed, since the pattern has no wildcards. FormatDate is called
                ' once per statement, so Now is read separately each time.
                _SQLs.Add("UPDATE tblDaten SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblTrash SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblDaten SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Quelle LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblTrash SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Quelle LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblGeometrie SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblGeometrie SET Gewaesser='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Gewaesser LIKE '- keine Auswahl -'")
            ' On SQL Server, the placeholder tests use plain LIKE, so their case sensitivity
            ' follows the column collation.
            Case Enums.eDBMS.eSQLServer
                _SQLs.Add("UPDATE tblDaten SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblTrash SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblDaten SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Quelle LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblTrash SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Quelle LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblGeometrie SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Region LIKE '- keine Auswahl -'")
                _SQLs.Add("UPDATE tblGeometrie SET Gewaesser='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE Gewaesser LIKE '- keine Auswahl -'")
                ' These four updates null the alias columns of ID_AliasTyp 523 rows. AddDeleteRows
                ' also targets ID_AliasTyp 523 rows in the same table. Each update skips rows
                ' whose column is already NULL.
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Zentrale=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Zentrale IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringserie=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringserie IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringnummer=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringnummer IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET ARNText=NULL WHERE ID_AliasTyp=523 AND NOT ARNText IS NULL")
                ' This uses SQL Server's UPDATE ... FROM join syntax to copy ID_Kategorie from
                ' tblArten for the matching ID_Art. The <> test means rows where either category
                ' is NULL are not changed. For example, a record whose category is 3 and whose
                ' species category is 5 is set to 5 and gets a new Date_Changed.
                _SQLs.Add("UPDATE tblDaten SET tblDaten.Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & ",tblDaten.ID_Kategorie = tblArten.ID_Kategorie FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art WHERE tblDaten.ID_Kategorie <> tblArten.ID_Kategorie")
            Case Enums.eDBMS.eSQLServer
                _SQLs.Add("UPDATE tblDaten SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblTrash SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblDaten SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Quelle) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblTrash SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Quelle) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblGeometrie SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblGeometrie SET Gewaesser='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Gewaesser) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Zentrale=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Zentrale IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringserie=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringserie IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringnummer=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringnummer IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET ARNText=NULL WHERE ID_AliasTyp=523 AND NOT ARNText IS NULL")
                _SQLs.Add("UPDATE tblDaten d SET d.Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & ",d.ID_Kategorie = (SELECT a.ID_Kategorie FROM tblArten a WHERE a.ID_Art = d.ID_Art) WHERE d.ID_Kategorie <> (SELECT a.ID_Kategorie FROM tblArten a WHERE a.ID_Art = d.ID_Art)")
            Case Enums.eDBMS.eMySQL
                ' MySQL compares UPPER of both sides, so a value written in any letter case still
                ' matches the placeholder text.
                _SQLs.Add("UPDATE tblDaten SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblTrash SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblDaten SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Quelle) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblTrash SET Quelle='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Quelle) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblGeometrie SET Region='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Region) LIKE UPPER('- keine Auswahl -')")
                _SQLs.Add("UPDATE tblGeometrie SET Gewaesser='',Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE UPPER(Gewaesser) LIKE UPPER('- keine Auswahl -')")
                ' These are the same four alias-clearing updates as on SQL Server.
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Zentrale=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Zentrale IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringserie=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringserie IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET Alias_Ringnummer=NULL WHERE ID_AliasTyp=523 AND NOT Alias_Ringnummer IS NULL")
                _SQLs.Add("UPDATE tblRingnummerAlias SET ARNText=NULL WHERE ID_AliasTyp=523 AND NOT ARNText IS NULL")
                ' This copies the species category from tblArten into tblDaten rows whose ID_Art
                ' matches and whose ID_Kategorie differs, and stamps Date_Changed on each of them.
                _SQLs.Add("UPDATE tblDaten SET Date_Changed=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection, True) & ",ID_Kategorie = tblArten.ID_Kategorie FROM tblArten WHERE tblDaten.ID_Art = tblArten.ID_Art AND tblDaten.ID_Kategorie <> tblArten.ID_Kategorie")
        End Select
    End Sub

#End Region

End Class
