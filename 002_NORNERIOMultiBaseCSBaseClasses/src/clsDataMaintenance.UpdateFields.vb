' Builds the ordered list of corrective updates that data maintenance applies to the database,
' held in _UpdateFields as table, column, value expression and WHERE clause; AddUpdateFields
' itself runs only read queries and counts. It first adds clean-ups that share one SQL form across
' DBMS, then date, group-flag, lock-status and name fixes in the syntax of the active DBMS. For
' MSAccess and MSSQLServer it then reads, through GetReplaceItemsSQL and DataBase.GetDataset,
' every reference that still points at a replaced row and adds one re-link entry per old GUID,
' followed by entries that restore rows still referenced. A last block, for MSAccess, MSSQLServer
' and MSDataService, fills Date_Insert from the import dates in tblImporte. Several entries rely
' on earlier entries having run first, so the order of the Add calls is part of the logic.
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components

Partial Public Class clsDataMaintenance

#Region "UpdateFields"
    ''' <summary>
    ''' Builds _UpdateFields, the list of corrective updates, each given as table, column, value
    ''' and WHERE clause. Rows with a tblLockStatus entry above type 0 are left out throughout.
    ''' Going by how the subqueries pair them, entity 1 goes with tblDaten, 2 with tblGeometrie,
    ''' 3 with tblBeobachter and 4 with tblHerkunft.
    ''' </summary>
    Private Sub AddUpdateFields()
        ' The list is rebuilt on every call, so earlier entries are dropped.
        _UpdateFields.Clear()

        ' Holds the text of each read query in turn; every pass overwrites it before calling
        ' GetDataset, so no query text carries over from one pass to the next.
        Dim strSQL As String = ""
        ' Reused for every read query; each GetDataset call replaces the previous result, and only
        ' Tables(0) of it is ever read.
        Dim DS As DataSet
        ' Used only in the import-date block at the end, as a running count of data rows checked
        ' against the 60000 cap.
        Dim lngItemCounter As Integer
        ' Holds the name of the table being filled in the import-date loop; the same text goes
        ' into the query and into the entry's TableName.
        Dim TableName As String

        ' Without a database the list stays empty.
        If Not DataBase Is Nothing Then

            ' DSCreate may be absent, and an update that reads a missing column fails, so this
            ' entry is added only when the column exists.
            If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblUser", "DSCreate", DataBase.OLEDBTransaction) Then
                ' Comes before the Date_Changed entry, so when run in order a Date_Create just
                ' taken from DSCreate can then feed Date_Changed.
                _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblUser", .FieldName = "Date_Create", .FieldValue = "DSCreate", .WhereClause = "Date_Create IS NULL AND NOT DSCreate IS NULL"})
            End If

            ' Date_Changed falls back to the creation date. Rows that have neither stay NULL.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblUser", .FieldName = "Date_Changed", .FieldValue = "Date_Create", .WhereClause = "Date_Changed IS NULL AND NOT Date_Create IS NULL"})

            ' A table type of 0 is rewritten as 1.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblUserSQL", .FieldName = "ID_TableType", .FieldValue = "1", .WhereClause = "ID_TableType=0"})

            ' The category is copied from the record's species. Records with no lock entry,
            ' or with a lock entry of type 0, qualify; only species with a category, as the
            ' update repeats until no record qualifies.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "ID_Kategorie", .FieldValue = "(SELECT ID_Kategorie FROM tblArten WHERE tblArten.ID_Art = tblDaten.ID_Art)", .WhereClause = "GUID_Daten IN (SELECT GUID_Daten FROM tblDaten LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item WHERE (tblDaten.ID_Kategorie IS NULL OR tblDaten.ID_Kategorie=0) AND tblDaten.ID_Art IN (SELECT ID_Art FROM tblArten WHERE ID_Kategorie > 0) AND (tblLockStatus.ID_Locktype IS NULL OR tblLockStatus.ID_Locktype=0))"})

            ' A grid of '0' or the literal text 'NULL' is treated as no grid at all. LIKE
            ' without wildcards matches the whole value, with the database's own case
            ' handling.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster='0' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
            ' Each grid rule is written once for Raster and once for LAEARaster with the same lock
            ' guard, so a change to one rule should be made to its twin as well.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster='0' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
            ' A true NULL never matches LIKE, because the test gives unknown rather than true, so
            ' rows that are already cleared are not picked again; only rows holding the
            ' four-letter text are.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster LIKE 'NULL' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
            ' Twin of the entry above for LAEARaster, with the same lock guard on entity 1.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster LIKE 'NULL' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
            ' These entries come before the per-DBMS ones. When run in list order, a month or
            ' year of 0 first becomes NULL and is then refilled from Datum by the IS NULL
            ' entries below.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "NULL", .WhereClause = "Monat=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
            ' The month and year resets are separate entries, so a row with Jahr 0 and a valid
            ' Monat loses only its year and keeps its month.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "NULL", .WhereClause = "Jahr=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

            ' The same grid clean-up for places, guarded on GUID_Ort by lock entity 2.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster='0' AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
            ' The per-DBMS blocks add empty-string grid entries only for tblDaten, so an empty
            ' grid text in tblGeometrie is not rewritten by this list.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster='0' AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
            ' Matches the literal text only; a place whose Raster is already a real NULL does not
            ' qualify.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster LIKE 'NULL' AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
            ' Twin of the entry above for LAEARaster, guarded by lock entity 2 like the other
            ' place entries.
            _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster LIKE 'NULL' AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

            ' The entries above use SQL shared by every DBMS. These branches differ in date
            ' functions and NULL handling, and DBMS values without a case add nothing here.
            Select Case DataBase.DBMS
                ' The Access branch uses the Access SQL functions Month and Year; unlike the
                ' MSSQLServer and PostgreSQL branches, its date entries change only the target
                ' column and leave Date_Changed as it is.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    ' A NULL month needs its own entry because the mismatch test below never
                    ' matches a NULL Monat; a comparison with NULL is never true.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "Month(Datum)", .WhereClause = "Monat IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year counterpart of the NULL-month entry; a row without Datum keeps a NULL
                    ' Jahr because NOT Datum IS NULL leaves it out.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "Year(Datum)", .WhereClause = "Jahr IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' Corrects a month that disagrees with Datum. Rows without a date are left
                    ' unchanged.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "Month(Datum)", .WhereClause = "(Month(Datum) <> Monat) AND (NOT Datum IS NULL) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Example: Jahr holds a year one lower than the year in Datum, so Year(Datum)
                    ' <> Jahr is true and Jahr is set to the year from Datum; when the two agree
                    ' the row is not touched.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "Year(Datum)", .WhereClause = "(Year(Datum) <> Jahr) AND (NOT Datum IS NULL) AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' A type 1 lock entry is flagged deleted when its record is in neither
                    ' tblDaten nor tblTrash, so a record in the trash keeps its entry. The
                    ' text after the comma in FieldValue is a second assignment that stamps
                    ' Date_Changed with the time the list was built.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=1 AND Flag_Deleted=0 AND NOT GUID_Item IN (SELECT GUID_Daten FROM tblDaten) AND NOT GUID_Item IN (SELECT GUID_Daten FROM tblTrash)"})
                    ' Place lock entries are checked against tblGeometrie only; entity 2 has
                    ' no trash lookup.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=2 AND Flag_Deleted=0 AND NOT GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie)"})

                    ' A species without a common name takes its scientific name; both '' and
                    ' NULL count as missing.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblArten", .FieldName = "Art_Deutsch", .FieldValue = "Art_Wissenschaftlich", .WhereClause = "(Art_Deutsch='' OR Art_Deutsch IS NULL)"})

                    ' An empty grid text becomes NULL. Oracle has no such entry; there an
                    ' empty string is already NULL, so ='' would match no row.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Twin of the Raster entry for LAEARaster; a value that is only blanks is not
                    ' equal to '' in every DBMS, so such a value may not be matched here.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' The update names this column, so the column is checked first. Only the
                    ' Access branch clears it.
                    If _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblDaten", "User_Anzahl") Then
                        ' Matches every unlocked record that has any value in the column and sets
                        ' it to NULL, so after a run only records with a lock entry above type 0
                        ' still hold a value.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "User_Anzahl ", .FieldValue = "NULL", .WhereClause = "NOT User_Anzahl IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    End If

                ' The MSSQLServer branch writes the same month and year rules as Access with the
                ' T-SQL functions MONTH and YEAR, and also adds a group-flag entry that the Access
                ' branch does not have.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' Date_Changed=GETDATE() rides along in the value and is stamped by the
                    ' server when the update runs, not when the list is built.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "Month(Datum), Date_Changed=GETDATE()", .WhereClause = "Monat IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year counterpart; the NULL entries and the mismatch entries are separate
                    ' because comparing a NULL Jahr with YEAR(Datum) never yields true.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "Year(Datum), Date_Changed=GETDATE()", .WhereClause = "Jahr IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' Example: Monat is 11 while Datum falls in December, so MONTH(Datum) gives
                    ' 12, the test 12 <> 11 holds, and the row gets Monat 12 plus a fresh
                    ' Date_Changed.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "Month(Datum), Date_Changed=GETDATE()", .WhereClause = "Month(Datum) <> Monat AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year mismatch; rows with a NULL Datum drop out, so a year without a date is
                    ' kept as entered.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "Year(Datum), Date_Changed=GETDATE()", .WhereClause = "Year(Datum) <> Jahr AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' A place that is the parent of any other place is marked as a group.
                    ' ISNULL counts a NULL flag as 0, so such rows are included. The Access
                    ' branch has no such entry.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Group", .FieldValue = "1", .WhereClause = "tblGeometrie.GUID_Ort IN (SELECT DISTINCT tblGeometrie.GUID_Parent FROM tblGeometrie) AND ISNULL(Flag_Group,0)=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' Selects the same entries as the Access branch, written as left joins. An
                    ' entry qualifies only when both joined keys are NULL, that is, when
                    ' neither table has a match.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=1 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblDaten.GUID_Daten, tblTrash.GUID_Daten AS GUID_Daten_Trash FROM tblLockStatus LEFT OUTER JOIN tblDaten ON tblLockStatus.GUID_Item = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblLockStatus.GUID_Item = tblTrash.GUID_Daten WHERE ID_Entity = 1) A WHERE A.GUID_Daten IS NULL AND A.GUID_Daten_Trash IS NULL)"})
                    ' Entity 2 form: only tblGeometrie is joined, so a place lock entry is flagged
                    ' when the joined GUID_Ort comes back NULL, meaning the place row no longer
                    ' exists.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=2 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblGeometrie.GUID_Ort FROM tblLockStatus LEFT OUTER JOIN tblGeometrie ON tblLockStatus.GUID_Item = tblGeometrie.GUID_Ort WHERE ID_Entity = 2) A WHERE A.GUID_Ort IS NULL)"})

                    ' Unlike tblGeometrie, record grid text that is empty is cleared in this
                    ' branch as well as in the Access and PostgreSQL branches.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Twin of the entry above for LAEARaster.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                ' The PostgreSQL branch mirrors MSSQLServer, with EXTRACT for the date parts,
                ' NOW() for the change stamp and COALESCE in the group-flag test; it adds no
                ' species-name entry.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                    ' EXTRACT returns a number, for example 3 for a March date.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "EXTRACT(MONTH FROM Datum),Date_Changed=NOW()", .WhereClause = "Monat IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year counterpart; NOW() is evaluated by the server when the update runs, so
                    ' every row changed by one statement gets the same stamp.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "EXTRACT(YEAR FROM Datum),Date_Changed=NOW()", .WhereClause = "Jahr IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' Example: Monat 4 with a Datum in March gives EXTRACT(MONTH FROM Datum) = 3,
                    ' the test 3 <> 4 holds, and Monat becomes 3.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Monat", .FieldValue = "EXTRACT(MONTH FROM Datum),Date_Changed=NOW()", .WhereClause = "EXTRACT(MONTH FROM Datum) <> Monat AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year mismatch, built like the month entry above; records locked under entity
                    ' 1 are skipped.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Jahr", .FieldValue = "EXTRACT(YEAR FROM Datum),Date_Changed=NOW()", .WhereClause = "EXTRACT(YEAR FROM Datum) <> Jahr AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' COALESCE turns a NULL Flag_Group into 0 for the test, doing the job ISNULL
                    ' does in the MSSQLServer branch.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Group", .FieldValue = "1", .WhereClause = "tblGeometrie.GUID_Ort IN (SELECT DISTINCT tblGeometrie.GUID_Parent FROM tblGeometrie) AND COALESCE(Flag_Group,0)=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' The timestamp in FieldValue is formatted on the client from Now at the
                    ' moment the list is built, not taken from the server clock.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=1 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblDaten.GUID_Daten, tblTrash.GUID_Daten AS GUID_Daten_Trash FROM tblLockStatus LEFT OUTER JOIN tblDaten ON tblLockStatus.GUID_Item = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblLockStatus.GUID_Item = tblTrash.GUID_Daten WHERE ID_Entity = 1) A WHERE A.GUID_Daten IS NULL and A.GUID_Daten_Trash IS NULL)"})
                    ' Same left-join form as the MSSQLServer branch for entity 2; only place lock
                    ' entries whose place row is gone are flagged.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=2 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblGeometrie.GUID_Ort FROM tblLockStatus LEFT OUTER JOIN tblGeometrie ON tblLockStatus.GUID_Item = tblGeometrie.GUID_Ort WHERE ID_Entity = 2) A WHERE A.GUID_Ort IS NULL)"})

                    ' Empty-string grid clean-up, the same as in the other branches for this DBMS
                    ' family.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "Raster", .FieldValue = "NULL", .WhereClause = "Raster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Twin of the entry above for LAEARaster.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblDaten", .FieldName = "LAEARaster", .FieldValue = "NULL", .WhereClause = "LAEARaster='' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                ' In the Oracle branch TableName is prefixed with DataBase.Schema, while the table
                ' names inside the WHERE subqueries are written without it.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    ' TO_CHAR returns text, for example '03' for a March date and four digits
                    ' for the year.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Monat", .FieldValue = "TO_CHAR(Datum, 'MM')", .WhereClause = "Monat IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year counterpart; the written value is the four-digit year text from
                    ' TO_CHAR, and these entries set no Date_Changed.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Jahr", .FieldValue = "TO_CHAR(Datum, 'YYYY')", .WhereClause = "Jahr IS NULL AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' Rows are picked when the two-digit month text from TO_CHAR differs from
                    ' Monat; the value written is that same text.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Monat", .FieldValue = "TO_CHAR(Datum, 'MM')", .WhereClause = "TO_CHAR(Datum, 'MM') <> Monat AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    ' Year mismatch in the same TO_CHAR form; rows without Datum are skipped.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Jahr", .FieldValue = "TO_CHAR(Datum, 'YYYY')", .WhereClause = "TO_CHAR(Datum, 'YYYY') <> Jahr AND NOT Datum IS NULL AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})

                    ' NVL counts a NULL Flag_Group as 0, so places with a NULL flag are included
                    ' like those with 0.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Flag_Group", .FieldValue = "1", .WhereClause = "tblGeometrie.GUID_Ort IN (SELECT DISTINCT tblGeometrie.GUID_Parent FROM tblGeometrie) AND NVL(Flag_Group,0)=0 AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' Same left-join rule as the MSSQLServer and PostgreSQL branches: a record
                    ' lock entry is flagged only when neither tblDaten nor tblTrash has the GUID.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=1 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblDaten.GUID_Daten, tblTrash.GUID_Daten AS GUID_Daten_Trash FROM tblLockStatus LEFT OUTER JOIN tblDaten ON tblLockStatus.GUID_Item = tblDaten.GUID_Daten LEFT OUTER JOIN tblTrash ON tblLockStatus.GUID_Item = tblTrash.GUID_Daten WHERE ID_Entity = 1) A WHERE A.GUID_Daten IS NULL AND A.GUID_Daten_Trash IS NULL)"})
                    ' Entity 2 counterpart; the stamp comes from the client clock through
                    ' FormatDate, as in the other branches.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblLockStatus", .FieldName = "Flag_Deleted", .FieldValue = "1,Date_Changed=" & clsGlobalFunctions.FormatDate(Now, DataBase.OLEDBConnection), .WhereClause = "ID_Entity=2 AND Flag_Deleted=0 AND GUID_Item IN (SELECT A.GUID_Item FROM (SELECT tblLockStatus.GUID_Item AS GUID_Item, tblGeometrie.GUID_Ort FROM tblLockStatus LEFT OUTER JOIN tblGeometrie ON tblLockStatus.GUID_Item = tblGeometrie.GUID_Ort WHERE ID_Entity = 2) A WHERE A.GUID_Ort IS NULL)"})
            End Select

            ' Re-linking to replacements runs only for MSAccess and MSSQLServer; other DBMS
            ' values get none of these entries. Each group queries the rows to re-point, adds
            ' one update per old GUID, then adds entries that undelete and unhide targets
            ' still referenced.
            Select Case DataBase.DBMS
                ' MSAccess and MSSQLServer share one case, so each re-link entry below must use
                ' SQL that both accept.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    ' Records with a lock entry above type 0 are left out both when the old
                    ' GUIDs are gathered and in each update's WHERE, so a locked record keeps
                    ' its old link.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Ort", "tblGeometrie", "GUID_Ort", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' The loop below reads the referencing column and GUID_Replace from each row
                    ' by name, so the query from GetReplaceItemsSQL has to return both under those
                    ' names.
                    DS = DataBase.GetDataset(strSQL)

                    ' One entry per returned row. An empty result adds none, and the restore
                    ' entries that follow are added all the same.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' FieldName opens with a Date_Changed assignment and ends with the
                        ' column to re-point, so when joined as FieldName=FieldValue it sets
                        ' both. The timestamp is taken once, when the list is built, not when
                        ' the update runs.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Ort", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Ort"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Added after the re-link entries. If the list runs in order, only places
                    ' still referenced after re-linking, such as those held by locked records,
                    ' lose their deleted flag and their GUID_Replace.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Visibility is restored in its own entry, so a referenced place that was
                    ' hidden without being deleted is shown again too.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblDaten) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' tblBeobachter is referenced from three tblDaten columns:
                    ' GUID_Beobachter, GUID_Bestimmer and GUID_GeprueftVon. Each column gets
                    ' its own re-link and restore pass.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Beobachter", "tblBeobachter", "GUID_Beobachter", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' Replaces the place result; the rows now hold old person GUIDs from
                    ' GUID_Beobachter with their replacements.
                    DS = DataBase.GetDataset(strSQL)

                    ' One entry per old person GUID; the WHERE of each entry repeats the record
                    ' lock test, so a record locked after the query still keeps its link.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Matches only on GUID_Beobachter, so references to the same old person
                        ' from GUID_Bestimmer or GUID_GeprueftVon are left to their own passes
                        ' below.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Beobachter", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Beobachter"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Only the GUID_Beobachter column is checked here; a person who is referenced
                    ' only as Bestimmer or GeprueftVon is restored by the later passes.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Shows again every unlocked person that is still referenced as observer,
                    ' whether or not the person was flagged deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Beobachter FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Second person column of tblDaten: GUID_Bestimmer is matched against
                    ' tblBeobachter.GUID_Beobachter, and the record lock test is the same entity 1
                    ' guard.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Bestimmer", "tblBeobachter", "GUID_Beobachter", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' Overwrites the previous result; the rows now carry GUID_Bestimmer and
                    ' GUID_Replace.
                    DS = DataBase.GetDataset(strSQL)

                    ' Each row gives one old Bestimmer GUID and the GUID that replaces it.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' FieldName names GUID_Bestimmer and WHERE matches on it, so only that
                        ' column of each record is re-pointed.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Bestimmer", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Bestimmer=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Bestimmer"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted person when any data record, deleted or not, still names
                    ' it as Bestimmer; locked persons under entity 3 are skipped.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Bestimmer FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin of the entry above for GUID_Bestimmer references.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Bestimmer FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Third person column of tblDaten, keyed on GUID_GeprueftVon and matched
                    ' against tblBeobachter.GUID_Beobachter.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_GeprueftVon", "tblBeobachter", "GUID_Beobachter", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' The result replaces the Bestimmer rows read before.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old GeprueftVon GUID; an empty result adds none.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points only GUID_GeprueftVon; the lock guard on entity 1 is repeated
                        ' in the WHERE of each entry.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_GeprueftVon", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_GeprueftVon=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_GeprueftVon"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted person still named as GeprueftVon by any data record,
                    ' clearing GUID_Replace in the same update.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_GeprueftVon FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin for GUID_GeprueftVon references.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_GeprueftVon FROM tblDaten) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Atlas links of data records: GUID_Atlas in tblDaten against GUID_Atlas in
                    ' tblAtlas, with unlocked records only.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Atlas", "tblAtlas", "GUID_Atlas", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' Fresh result for the atlas pass; it replaces the person rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' Each row yields one update that moves every unlocked record from the old
                    ' atlas GUID to its replacement.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Atlas and stamps Date_Changed in the same update, as
                        ' FieldName carries both assignments.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Atlas", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Atlas=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Atlas"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Atlas entries, like collection entries further down, are restored with
                    ' no lock test.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblAtlas", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten)"})
                    ' Shows again any hidden atlas entry that a data record still names.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblAtlas", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten)"})

                    ' Origin links of data records: the records are guarded by entity 1 here,
                    ' while the origin restore entries below use entity 4.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Herkunft", "tblHerkunft", "GUID_Herkunft", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' The result replaces the atlas rows; each row holds an old GUID_Herkunft and
                    ' its replacement.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old origin GUID; nothing is added when no origin has been
                    ' replaced.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Herkunft for unlocked records and stamps Date_Changed
                        ' with the time the list is built.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Herkunft", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Herkunft"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted origin that any data record still names, unless the
                    ' origin is locked under entity 4.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblHerkunft", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten) AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"})
                    ' Visibility twin for origins, with the same entity 4 guard.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblHerkunft", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten) AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"})

                    ' Collection links of data records, keyed on GUID_Sammlung and guarded by the
                    ' record lock test.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblDaten", "GUID_Sammlung", "tblSammlung", "GUID_Sammlung", "NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
                    ' The result replaces the origin rows read before.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old collection GUID.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Sammlung only on records not locked under entity 1.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblDaten", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Sammlung", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Sammlung=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Sammlung"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted collection that any data record still names and clears
                    ' its GUID_Replace.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblSammlung", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten)"})
                    ' Visibility twin for collections, likewise without a lock test.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblSammlung", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten)"})

                    ' Self-reference: GUID_Parent in tblGeometrie points at another place, and the
                    ' lock filter tests the child place, not the parent.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblGeometrie", "GUID_Parent", "tblGeometrie", "GUID_Ort", "NOT tblGeometrie.GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                    ' Rows hold an old parent GUID and its replacement.
                    DS = DataBase.GetDataset(strSQL)

                    ' Example: place A was replaced by place B, so the row gives GUID_Parent A and
                    ' GUID_Replace B, and the entry moves every unlocked child of A under B.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Matches on the child's GUID_Parent and guards on the child's own
                        ' GUID_Ort under entity 2.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Parent", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Parent=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Parent"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Only children not flagged deleted count, so a parent whose children are
                    ' all deleted stays deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Parent FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Shows a hidden place again when at least one child not flagged deleted still
                    ' names it as parent.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Parent FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' tblBeobachter is also referenced from four tblGeometrie columns:
                    ' GUID_Betreuer, GUID_Paechter, GUID_Eigentuemer and GUID_Bearbeiter. Each
                    ' gets its own pass with lock entity 2 on the place.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblGeometrie", "GUID_Betreuer", "tblBeobachter", "GUID_Beobachter", "NOT tblGeometrie.GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                    ' Rows hold old GUID_Betreuer values with their replacements, gathered only
                    ' from places not locked under entity 2.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old person GUID found in GUID_Betreuer.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Betreuer on unlocked places; the other three person
                        ' columns of tblGeometrie are handled by their own passes.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Betreuer", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Betreuer=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Betreuer"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Only people referenced from places not flagged deleted are restored;
                    ' references from deleted places do not count.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Betreuer FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin: a hidden person is shown again only when a place not
                    ' flagged deleted names it as Betreuer.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Betreuer FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Second person column of tblGeometrie, GUID_Paechter, matched against
                    ' tblBeobachter.GUID_Beobachter.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblGeometrie", "GUID_Paechter", "tblBeobachter", "GUID_Beobachter", "NOT tblGeometrie.GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                    ' The result replaces the Betreuer rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old Paechter GUID.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Paechter on places not locked under entity 2.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Paechter", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Paechter=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Paechter"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted person named as Paechter by any place not flagged
                    ' deleted, unless the person is locked under entity 3.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Paechter FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin for Paechter references.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Paechter FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Third person column of tblGeometrie, GUID_Eigentuemer.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblGeometrie", "GUID_Eigentuemer", "tblBeobachter", "GUID_Beobachter", "NOT tblGeometrie.GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                    ' The result replaces the Paechter rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old Eigentuemer GUID.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Eigentuemer on unlocked places and stamps Date_Changed.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Eigentuemer", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Eigentuemer=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Eigentuemer"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted person named as Eigentuemer by a place not flagged
                    ' deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Eigentuemer FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin for Eigentuemer references.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Eigentuemer FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Fourth person column of tblGeometrie, GUID_Bearbeiter.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblGeometrie", "GUID_Bearbeiter", "tblBeobachter", "GUID_Beobachter", "NOT tblGeometrie.GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)")
                    ' The result replaces the Eigentuemer rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old Bearbeiter GUID.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Bearbeiter on places not locked under entity 2.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblGeometrie", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Bearbeiter", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Bearbeiter=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Bearbeiter"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted person named as Bearbeiter by a place not flagged
                    ' deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Bearbeiter FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    ' Visibility twin for Bearbeiter references.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblBeobachter", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Beobachter IN (SELECT DISTINCT GUID_Bearbeiter FROM tblGeometrie WHERE Flag_Deleted=0) AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})

                    ' Region parent links are re-pointed with no lock filter, so every region
                    ' row takes part.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblRegionen", "GUID_Parent", "tblRegionen", "GUID_Region", "")
                    ' Rows hold an old parent region GUID and its replacement; an empty filter
                    ' string is passed, so no row is left out for a lock.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old parent region.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' The WHERE here is the GUID match alone, with no lock clause appended.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblRegionen", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Parent", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Parent=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Parent"), "").ToString, DataBase.OLEDBConnection)})
                    Next MyRow

                    ' A deleted region is restored only when a child region not flagged deleted
                    ' still names it as parent.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblRegionen", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Region IN (SELECT DISTINCT GUID_Parent FROM tblRegionen WHERE Flag_Deleted=0)"})
                    ' Visibility twin for parent regions, counting only children not flagged
                    ' deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblRegionen", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Region IN (SELECT DISTINCT GUID_Parent FROM tblRegionen WHERE Flag_Deleted=0)"})

                    ' Region links of persons: GUID_Region in tblBeobachter against tblRegionen,
                    ' leaving out persons locked under entity 3.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblBeobachter", "GUID_Region", "tblRegionen", "GUID_Region", "NOT tblBeobachter.GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)")
                    ' The result replaces the region parent rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old region GUID referenced by persons.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Re-points GUID_Region only on persons not locked under entity 3.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblBeobachter", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Region", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Region=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Region"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Restores a deleted region that a person not flagged deleted still names.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblRegionen", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Region IN (SELECT DISTINCT GUID_Region FROM tblBeobachter WHERE Flag_Deleted=0)"})
                    ' Visibility twin for regions referenced by persons.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblRegionen", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Region IN (SELECT DISTINCT GUID_Region FROM tblBeobachter WHERE Flag_Deleted=0)"})

                    ' Rows in tblAufnahme, tblFFHBewertung and tblFFHLRTBewertung are
                    ' re-linked with no lock filter. The place restore after each still
                    ' honours lock entity 2.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblAufnahme", "GUID_Ort", "tblGeometrie", "GUID_Ort", "")
                    ' Place links of tblAufnahme rows; an empty filter is passed, so all rows of
                    ' that table take part.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old place GUID referenced from tblAufnahme.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' The WHERE is the GUID match alone, so every tblAufnahme row with the old
                        ' place is moved.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblAufnahme", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Ort", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Ort"), "").ToString, DataBase.OLEDBConnection)})
                    Next MyRow

                    ' Restores a deleted place still named by any tblAufnahme row, unless the
                    ' place is locked under entity 2.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Visibility twin for places named by tblAufnahme.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblAufnahme) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' Place links of tblFFHBewertung, again with no lock filter on its rows.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblFFHBewertung", "GUID_Ort", "tblGeometrie", "GUID_Ort", "")
                    ' The result replaces the tblAufnahme rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old place GUID referenced from tblFFHBewertung.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Moves every tblFFHBewertung row from the old place GUID to its
                        ' replacement.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblFFHBewertung", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Ort", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Ort"), "").ToString, DataBase.OLEDBConnection)})
                    Next MyRow

                    ' Restores a deleted place still named by tblFFHBewertung.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Visibility twin for places named by tblFFHBewertung.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' Place links of tblFFHLRTBewertung, built the same way as the two passes
                    ' before.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblFFHLRTBewertung", "GUID_Ort", "tblGeometrie", "GUID_Ort", "")
                    ' The result replaces the tblFFHBewertung rows.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old place GUID referenced from tblFFHLRTBewertung.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Moves every tblFFHLRTBewertung row from the old place GUID to its
                        ' replacement.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblFFHLRTBewertung", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Ort", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Ort"), "").ToString, DataBase.OLEDBConnection)})
                    Next MyRow

                    ' Restores a deleted place still named by tblFFHLRTBewertung.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Visibility twin for places named by tblFFHLRTBewertung.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

                    ' Origins are re-linked under lock entity 4, the same entity the origin
                    ' restore entries above use.
                    strSQL = GetReplaceItemsSQL(DataBase.Schema & "tblHerkunft", "GUID_Ort", "tblGeometrie", "GUID_Ort", "NOT tblHerkunft.GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)")
                    ' Rows hold old place GUIDs referenced from tblHerkunft with their
                    ' replacements.
                    DS = DataBase.GetDataset(strSQL)

                    ' One update per old place GUID referenced by origins.
                    For Each MyRow As DataRow In DS.Tables(0).Rows
                        ' Matches on the origin's GUID_Ort and skips origins locked under entity
                        ' 4.
                        _UpdateFields.Add(New udtUpdateFields With {.TableName = DataBase.Schema & "tblHerkunft", .FieldName = "Date_Changed=" & clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection) & ",GUID_Ort", .FieldValue = clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Replace"), "").ToString, DataBase.OLEDBConnection), .WhereClause = "GUID_Ort=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Ort"), "").ToString, DataBase.OLEDBConnection) & " AND NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)"})
                    Next MyRow

                    ' Counts only origins not flagged deleted, so a place named only by deleted
                    ' origins stays deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Deleted", .FieldValue = clsGlobalFunctions.FormatBoolean(False, DataBase.OLEDBConnection) & ",GUID_Replace=NULL", .WhereClause = "Flag_Deleted=1 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblHerkunft WHERE Flag_Deleted=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})
                    ' Visibility twin for places named by origins not flagged deleted.
                    _UpdateFields.Add(New udtUpdateFields With {.TableName = "tblGeometrie", .FieldName = "Flag_Visible", .FieldValue = clsGlobalFunctions.FormatBoolean(True, DataBase.OLEDBConnection), .WhereClause = "Flag_Visible=0 AND GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblHerkunft WHERE Flag_Deleted=0) AND NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)"})

            End Select

            ' A third DBMS switch for the import dates; values other than the three listed add no
            ' Date_Insert entries.
            Select Case DataBase.DBMS
                ' MSDataService runs this block too, though neither block above has a branch
                ' for it.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.MSDataService

                    ' The counter starts at zero on each build and is shared by every table in
                    ' the loop.
                    lngItemCounter = 0

                    ' The loop reads only Count and, for each index, the table's Fields collection
                    ' and TableName from this object.
                    Dim T As New clsTables

                    ' Tables are visited by index in the order clsTables lists them, so that order
                    ' decides which tables are filled first when the cap is reached.
                    For lngTableCounter As Integer = 0 To T.Count - 1

                        ' Checked again per table, so once one table pushes the counter past
                        ' 60000 no further table is read.
                        If lngItemCounter > 60000 Then Exit For
                        ' A table is filled only if it has both GUID_Import and Date_Insert.
                        If Not T.Table(lngTableCounter).Fields.Contains("GUID_Import") Then Continue For
                        ' Both columns are needed: the query joins on GUID_Import and tests
                        ' Date_Insert IS NULL.
                        If Not T.Table(lngTableCounter).Fields.Contains("Date_Insert") Then Continue For
                        ' tblImporte is skipped because it is the source of DateImport. The
                        ' name test ignores case and surrounding blanks.
                        If (T.Table(lngTableCounter).TableName.Trim.ToLower = "tblImporte".ToLower) Then Continue For

                        ' The name is used as it stands, without the trimming applied in the
                        ' tblImporte test above.
                        TableName = T.Table(lngTableCounter).TableName

                        ' Newest imports come first, so when the 60000 cap ends the loop the
                        ' oldest imports are the ones left for a later run. DISTINCT gives one
                        ' row per import, not one per record.
                        strSQL = "SELECT DISTINCT " & TableName & ".GUID_Import AS GUID_Import, tblImporte.DateImport AS DateImport FROM " & TableName & " INNER JOIN tblImporte ON " & TableName & ".GUID_Import = tblImporte.GUID_Import WHERE " & TableName & ".Date_Insert IS NULL AND NOT tblImporte.DateImport IS NULL ORDER BY tblImporte.DateImport DESC"
                        ' Returns one row per import that still has records without Date_Insert in
                        ' this table; when there are none the loop adds nothing.
                        DS = DataBase.GetDataset(strSQL)

                        ' Each row becomes one entry that fills Date_Insert for all records of
                        ' that import in the current table.
                        For Each MyRow As DataRow In DS.Tables(0).Rows
                            ' Date_Insert IS NULL stays in the WHERE, so a rerun never
                            ' overwrites a date that is already filled. CDate cannot meet a
                            ' null here because the query leaves out imports without
                            ' DateImport. MaxRowsPerQuery of 10000 travels with the entry.
                            _UpdateFields.Add(New udtUpdateFields With {.TableName = TableName, .FieldName = "Date_Insert", .FieldValue = clsGlobalFunctions.FormatDate(CDate(MyRow.Item("DateImport")), DataBase.OLEDBConnection), .WhereClause = "GUID_Import=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Import"), "").ToString, DataBase.OLEDBConnection) & " AND Date_Insert IS NULL", .MaxRowsPerQuery = 10000})
                            ' The cap counts rows in tblDaten that carry the import GUID,
                            ' whichever table is being filled, and the total runs across all
                            ' tables. Example: imports of 25000, 20000 and 18000 rows bring it
                            ' to 63000 after the third. The loop then stops with entries for
                            ' all three already added, since the check follows the Add.
                            lngItemCounter += DataBase.DCount("*", "tblDaten", "GUID_Import=" & clsGlobalFunctions.FormatGUID(clsGlobalFunctions.NZ(MyRow.Item("GUID_Import"), "").ToString, DataBase.OLEDBConnection))
                            ' Leaves the loop over imports; the check at the top of the table loop
                            ' then ends the table loop as well.
                            If lngItemCounter > 60000 Then Exit For
                        Next MyRow

                    Next lngTableCounter

            End Select

        End If

    End Sub
#End Region

#Region "tblDaten"
#End Region


End Class
