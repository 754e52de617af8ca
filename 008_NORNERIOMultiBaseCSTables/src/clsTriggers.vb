' Builds, once per instance, a fixed list of clsTrigger definitions for SQL Server, Oracle and
' PostgreSQL, each holding a version number, trigger name, target table, body text and DBMS. There
' are two kinds. Coordinate triggers on tblDaten, tblTrash and tblGeometrie delete derived
' geometry and region rows when position fields change. Lock triggers, one insert/update and one
' delete pair per DBMS for each table in TriggerSpecs, reject the change while tblLockStatus holds
' a lock type above zero for the row's key. The bodies start at the timing clause; the trigger
' name and table travel separately in clsTrigger. The indexer and Count give read access to the
' finished list.
Option Explicit On
Option Strict On
Imports NORNERIO.Standard.BaseClasses.Enums

Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' Liste der Trigger
''' </summary>
Public Class clsTriggers

	''' <summary>
	''' Liste der Trigger
	''' </summary>
	Public _Triggers As New List(Of clsTrigger)

	'Private Structure mit Daten der Tabellen, für die Sperr- Trigger erstellt werden
	Private Structure udtTriggerData
		''' <summary>
		''' Table name used in the trigger name and, uppercased, in the ON clause of the Oracle and
		''' PostgreSQL bodies.
		''' </summary>
		Dim TableName As String
		''' <summary>
		''' Shortened table name used only in Oracle trigger names; e.g. "tblGeometrieDet" gives
		''' MBCS_tblGeometrieDet_LOCK_UP, 28 characters, within Oracle's classic 30-character
		''' identifier limit.
		''' </summary>
		Dim TableNameIdentifierOracle As String
		''' <summary>
		''' Key column whose value is looked up as GUID_Item in tblLockStatus; it also forms the
		''' PostgreSQL trigger function name.
		''' </summary>
		Dim FieldName As String
		''' <summary>
		''' Version number handed to clsTrigger for the SQL Server pair; the other two fields do the
		''' same for their DBMS.
		''' </summary>
		Dim TableVersion_SQLServer As Integer
		Dim TableVersion_PostgreSQL As Integer
		Dim TableVersion_Oracle As Integer
	End Structure

	''' <summary>
	''' Erzeugen der Liste bzw. einzelner Trigger
	''' </summary>
	Public Sub New()
		' One builder is reused for every body, so each block clears it before appending.
		Dim vStr As New Text.StringBuilder
		' Per-table lock specifications, expanded into six triggers each by the loop at the end of
		' the constructor.
		Dim TriggerSpecs As New List(Of udtTriggerData)

		Me._Triggers.Clear()
		vStr.Clear()

		'Trigger zur Definition der Koordinatentoleranz für die Geometrie einer Meldung (tblDaten)
		'Delete SQLServer
		vStr.Append("FOR UPDATE AS ")
		vStr.Append("BEGIN ")
		' UPDATE(column) is true whenever the column appears in the SET list, even if its value is
		' unchanged, so such an update still deletes the derived rows.
		vStr.Append("IF (UPDATE(xWGS84) OR UPDATE(yWGS84) OR UPDATE(ID_Herausgabegenauigkeit) OR UPDATE(ID_Toleranz)) ")
		vStr.Append("BEGIN ")
		vStr.Append("DECLARE @GUID_Daten uniqueidentifier ")
		vStr.Append("SELECT @GUID_Daten=GUID_Daten FROM INSERTED ")
		vStr.Append("BEGIN ")
		' The trigger fires once per statement, so the IN over INSERTED covers every row of a
		' multi-row update.
		vStr.Append("DELETE FROM tblDatenGeometrie WHERE GUID_Daten IN (SELECT GUID_Daten FROM INSERTED) ")
		vStr.Append("DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (SELECT GUID_Daten FROM INSERTED) ")
		vStr.Append("END ")
		vStr.Append("END ")
		vStr.Append("END")
		' Only the SQL Server entries set IsDeleteTriggerOnCheck; the Oracle and PostgreSQL
		' entries leave it as clsTrigger initialises it.
		Me._Triggers.Add(New clsTrigger(242, "MBCS_tblDaten_Update_Coords", "tblDaten", vStr.ToString, eDBMS.eSQLServer) With {.IsDeleteTriggerOnCheck = True})

		'Delete Oracle
		vStr.Clear()
		vStr.Append("AFTER UPDATE ON TBLDATEN ")
		vStr.Append("REFERENCING NEW AS NEW OLD AS OLD ")
		vStr.Append("FOR EACH ROW ")
		vStr.Append("BEGIN ")
		' Row-level comparison of old and new values; if either side is NULL the comparison is
		' unknown, so a change to or from NULL deletes nothing.
		vStr.Append("IF(:NEW.ID_TOLERANZ <> :OLD.ID_TOLERANZ OR :NEW.XWGS84 <> :OLD.XWGS84 OR :NEW.YWGS84 <> :OLD.YWGS84 OR :NEW.ID_HERAUSGABEGENAUIGKEIT <> :OLD.ID_HERAUSGABEGENAUIGKEIT) ")
		vStr.Append("THEN ")
		' Keyed on :OLD.GUID_DATEN, the value before the update.
		vStr.Append("DELETE FROM TBLDATENGEOMETRIE WHERE TBLDATENGEOMETRIE.GUID_DATEN=:OLD.GUID_DATEN; ")
		vStr.Append("DELETE FROM TBLDATENREGIONEN WHERE TBLDATENREGIONEN.GUID_DATEN=:OLD.GUID_DATEN; ")
		vStr.Append("END IF;")
		vStr.Append("END; ")
		' Same trigger name as the SQL Server entry; only the DBMS and version differ.
		Me._Triggers.Add(New clsTrigger(368, "MBCS_tblDaten_Update_Coords", "tblDaten", vStr.ToString, eDBMS.eOracle))

		'Delete PostgreSQL
		vStr.Clear()
		vStr.Append("BEFORE UPDATE ON tblDaten ")
		vStr.Append("FOR EACH ROW ")
		' The logic lives in a PostgreSQL function called before each row update; the tblTrash
		' trigger below calls the same function.
		vStr.Append("EXECUTE PROCEDURE MBCS_Update_Coords_Daten(); ")
		Me._Triggers.Add(New clsTrigger(318, "MBCS_tblDaten_Update_Coords", "tblDaten", vStr.ToString, eDBMS.ePostGreSQL))

		'Trigger zur Definition der Koordinatentoleranz für die Geometrie einer Meldung (tblTrash)
		'Delete SQLServer
		vStr.Clear()
		vStr.Append("FOR UPDATE AS ")
		vStr.Append("BEGIN ")
		vStr.Append("IF (UPDATE(xWGS84) OR UPDATE(yWGS84) OR UPDATE(ID_Herausgabegenauigkeit) OR UPDATE(ID_Toleranz)) ")
		vStr.Append("BEGIN ")
		vStr.Append("DECLARE @GUID_Daten uniqueidentifier ")
		vStr.Append("SELECT @GUID_Daten=GUID_Daten FROM INSERTED ")
		vStr.Append("BEGIN ")
		vStr.Append("DELETE FROM tblDatenGeometrie WHERE GUID_Daten IN (SELECT GUID_Daten FROM INSERTED) ")
		vStr.Append("DELETE FROM tblDatenRegionen WHERE GUID_Daten IN (SELECT GUID_Daten FROM INSERTED) ")
		vStr.Append("END ")
		vStr.Append("END ")
		vStr.Append("END")
		' Like the tblDaten trigger, this deletes from tblDatenGeometrie and tblDatenRegionen by
		' GUID_Daten, taken here from updated tblTrash rows.
		Me._Triggers.Add(New clsTrigger(242, "MBCS_tblTrash_Update_Coords", "tblTrash", vStr.ToString, eDBMS.eSQLServer) With {.IsDeleteTriggerOnCheck = True})

		'Delete Oracle
		vStr.Clear()
		vStr.Append("AFTER UPDATE ON TBLTRASH ")
		vStr.Append("REFERENCING NEW AS NEW OLD AS OLD ")
		vStr.Append("FOR EACH ROW ")
		vStr.Append("BEGIN ")
		vStr.Append("IF(:NEW.ID_TOLERANZ <> :OLD.ID_TOLERANZ OR :NEW.XWGS84 <> :OLD.XWGS84 OR :NEW.YWGS84 <> :OLD.YWGS84 OR :NEW.ID_HERAUSGABEGENAUIGKEIT <> :OLD.ID_HERAUSGABEGENAUIGKEIT) ")
		vStr.Append("THEN ")
		vStr.Append("DELETE FROM TBLDATENGEOMETRIE WHERE TBLDATENGEOMETRIE.GUID_DATEN=:OLD.GUID_DATEN; ")
		vStr.Append("DELETE FROM TBLDATENREGIONEN WHERE TBLDATENREGIONEN.GUID_DATEN=:OLD.GUID_DATEN; ")
		vStr.Append("END IF;")
		vStr.Append("END; ")
		Me._Triggers.Add(New clsTrigger(368, "MBCS_tblTrash_Update_Coords", "tblTrash", vStr.ToString, eDBMS.eOracle))

		'Delete PostgreSQL
		vStr.Clear()
		vStr.Append("BEFORE UPDATE ON tblTrash ")
		vStr.Append("FOR EACH ROW ")
		vStr.Append("EXECUTE PROCEDURE MBCS_Update_Coords_Daten(); ")
		Me._Triggers.Add(New clsTrigger(318, "MBCS_tblTrash_Update_Coords", "tblTrash", vStr.ToString, eDBMS.ePostGreSQL))

		'Trigger zur Definition der Koordinatentoleranz für die Geometrie eines Ortes (tblGeometrie)
		'Delete SQLServer
		vStr.Clear()
		vStr.Append("FOR UPDATE AS ")
		vStr.Append("BEGIN ")
		' The SQL Server variant reacts only to the WKB column and clears tblGeometrieGeometrie by
		' GUID_Ort.
		vStr.Append("IF (UPDATE(WKB)) ")
		vStr.Append("BEGIN ")
		vStr.Append("DECLARE @GUID_Ort uniqueidentifier ")
		vStr.Append("SELECT @GUID_Ort=GUID_Ort FROM INSERTED ")
		vStr.Append("BEGIN ")
		vStr.Append("DELETE FROM tblGeometrieGeometrie WHERE GUID_Ort IN (SELECT GUID_Ort FROM INSERTED) ")
		vStr.Append("END ")
		vStr.Append("END ")
		vStr.Append("END")
		Me._Triggers.Add(New clsTrigger(242, "MBCS_tblGeometrie_Update_Coords", "tblGeometrie", vStr.ToString, eDBMS.eSQLServer) With {.IsDeleteTriggerOnCheck = True})

		'Delete Oracle
		vStr.Clear()
		vStr.Append("AFTER UPDATE ON TBLGEOMETRIE ")
		vStr.Append("REFERENCING NEW AS NEW OLD AS OLD ")
		vStr.Append("FOR EACH ROW ")
		vStr.Append("BEGIN ")
		' The Oracle variant compares tolerance and WGS84 coordinates instead of WKB.
		vStr.Append("IF(:NEW.ID_TOLERANZ <> :OLD.ID_TOLERANZ OR :NEW.XWGS84 <> :OLD.XWGS84 OR :NEW.YWGS84 <> :OLD.YWGS84) ")
		vStr.Append("THEN ")
		vStr.Append("DELETE FROM TBLGEOMETRIEGEOMETRIE WHERE TBLGEOMETRIEGEOMETRIE.GUID_ORT=:OLD.GUID_ORT; ")
		vStr.Append("END IF;")
		vStr.Append("END; ")
		' Named _Up_Coords: the full form MBCS_tblGeometrie_Update_Coords has 31 characters, this
		' one 27.
		Me._Triggers.Add(New clsTrigger(368, "MBCS_tblGeometrie_Up_Coords", "tblGeometrie", vStr.ToString, eDBMS.eOracle))

		'Delete PostgreSQL
		vStr.Clear()
		vStr.Append("BEFORE UPDATE ON tblGeometrie ")
		vStr.Append("FOR EACH ROW ")
		vStr.Append("EXECUTE PROCEDURE MBCS_Update_Coords_Geometrie(); ")
		' Uses a separate function, MBCS_Update_Coords_Geometrie, rather than the one shared by
		' tblDaten and tblTrash.
		Me._Triggers.Add(New clsTrigger(318, "MBCS_tblGeometrie_Update_Coords", "tblGeometrie", vStr.ToString, eDBMS.ePostGreSQL))

		'Tabellen, für die jeweils Sperr-Trigger erstellt werden sollen, wie z.B. 
		'CREATE OR REPLACE TRIGGER MBCS_tblDaten_LOCK_UP AFTER UPDATE OR INSERT ON TBLDATEN 
		'CREATE OR REPLACE TRIGGER MBCS_tblDaten_LOCK_DE AFTER DELETE ON TBLDATEN 
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblDaten", .FieldName = "GUID_Daten", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblDaten"})

		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrie", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrie"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblDetails", .FieldName = "GUID_Daten", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblDetails"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblDatenZusatz", .FieldName = "GUID_Daten", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblDatenZusatz"})
		' Long table names get a 15-character Oracle identifier; tables with short names repeat
		' their own name.
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieDetails", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieDet"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieOrtstypen", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieOrt"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieShapeData", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieSha"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieTimeLine", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieTim"})

		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblTrash", .FieldName = "GUID_Daten", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblTrash"})

		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblHerkunft", .FieldName = "GUID_Herkunft", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblHerkunft"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblBeobachter", .FieldName = "GUID_Beobachter", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblBeobachter"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblBeobachterLizenzen", .FieldName = "GUID_Beobachter", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblBeobachterLi"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblBeobachterMapping", .FieldName = "GUID_Beobachter", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblBeobachterMa"})

		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblRingausgabe", .FieldName = "GUID_Beobachter", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblRingausgabe"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblRinge", .FieldName = "GUID_Beobachter", .TableVersion_SQLServer = 300, .TableVersion_PostgreSQL = 318, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblRinge"})

		' This table gets its SQL Server and PostgreSQL lock triggers from version 365 instead of
		' 300 and 318; the Oracle version stays 368.
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieRegionMapping", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 365, .TableVersion_PostgreSQL = 365, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieReg"})

		' All three DBMS use version 368 for this table.
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblDatenAnzahl", .FieldName = "GUID_Daten", .TableVersion_SQLServer = 368, .TableVersion_PostgreSQL = 368, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblDatenAnzahl"})
		TriggerSpecs.Add(New udtTriggerData With {.TableName = "tblGeometrieJournal", .FieldName = "GUID_Ort", .TableVersion_SQLServer = 368, .TableVersion_PostgreSQL = 368, .TableVersion_Oracle = 368, .TableNameIdentifierOracle = "tblGeometrieJou"})

		'Für die obigen Tabellen jeweils Insert/Update und Delete-Trigger erstellen
		For Each TriggerSpec In TriggerSpecs

			'Trigger auf Insert und Update
			vStr.Clear()
			vStr.Append("FOR UPDATE, INSERT AS ")
			vStr.Append("DECLARE @ID_LockType int ")
			vStr.Append("BEGIN ")
			' MAX over the lock rows of all inserted keys; with no matching lock row MAX is NULL,
			' the test below is unknown and the change passes.
			vStr.Append("SELECT @ID_LockType=MAX(ID_LockType) FROM tblLockStatus t WHERE t.GUID_Item IN (SELECT " & TriggerSpec.FieldName & " FROM INSERTED) ")
			vStr.Append("IF (@ID_LockType>0) ")
			vStr.Append("BEGIN ")
			' Rolls back the whole transaction, including earlier work by the caller, then leaves
			' the trigger.
			vStr.Append("ROLLBACK TRANSACTION RETURN ")
			vStr.Append("END ")
			vStr.Append("END")
			' Name pattern MBCS_<table>_LockStatus_Update, e.g. MBCS_tblRinge_LockStatus_Update.
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_SQLServer, "MBCS_" & TriggerSpec.TableName & "_LockStatus_Update", TriggerSpec.TableName, vStr.ToString, eDBMS.eSQLServer) With {.IsDeleteTriggerOnCheck = True})

			'Trigger auf Delete
			vStr.Clear()
			vStr.Append("AFTER DELETE AS ")
			vStr.Append("DECLARE @ID_LockType int ")
			vStr.Append("BEGIN ")
			' The delete variant reads the keys from DELETED, since INSERTED is empty for a
			' delete.
			vStr.Append("SELECT @ID_LockType=MAX(ID_LockType) FROM tblLockStatus t WHERE t.GUID_Item IN (SELECT " & TriggerSpec.FieldName & " FROM DELETED) ")
			vStr.Append("IF (@ID_LockType>0) ")
			vStr.Append("BEGIN ")
			vStr.Append("ROLLBACK TRANSACTION RETURN ")
			vStr.Append("END ")
			vStr.Append("END")
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_SQLServer, "MBCS_" & TriggerSpec.TableName & "_LockStatus_Delete", TriggerSpec.TableName, vStr.ToString, eDBMS.eSQLServer) With {.IsDeleteTriggerOnCheck = True})

			'Trigger auf Insert und Update Oracle
			vStr.Clear()
			' Uppercased table name; unquoted Oracle identifiers are case-insensitive, so the ON
			' clause matches the stored name.
			vStr.Append("AFTER UPDATE OR INSERT ON " & TriggerSpec.TableName.ToUpper & " ")
			vStr.Append("REFERENCING NEW AS NEW ")
			vStr.Append("FOR EACH ROW ")
			vStr.Append("DECLARE ID_LOCKTYPE NUMBER(10,0); ")
			vStr.Append("BEGIN ")
			' NVL turns a missing lock row into 0, and UPPER on both sides makes the GUID
			' comparison case-insensitive; the key value is passed as bind variable :1.
			vStr.Append("EXECUTE IMMEDIATE 'SELECT NVL(MAX(ID_LOCKTYPE),0) AS ID_LOCKTYPE FROM TBLLOCKSTATUS WHERE UPPER(TBLLOCKSTATUS.GUID_ITEM) = UPPER(:1)' INTO ID_LOCKTYPE USING :NEW." & TriggerSpec.FieldName.ToUpper & "; ")
			vStr.Append("IF(ID_LOCKTYPE > 0) THEN ")
			' Raises a user-defined error in the -20000 to -20999 range, which aborts the
			' triggering statement.
			vStr.Append("RAISE_APPLICATION_ERROR(-20101,'Datensatz im Änderungsschutz'); ")
			vStr.Append("END IF; ")
			vStr.Append("END;")
			' The Oracle name uses TableNameIdentifierOracle, while the target table is still the
			' full TableName.
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_Oracle, "MBCS_" & TriggerSpec.TableNameIdentifierOracle & "_LOCK_UP", TriggerSpec.TableName, vStr.ToString, eDBMS.eOracle))

			'Trigger auf Delete Oracle
			vStr.Clear()
			vStr.Append("AFTER DELETE ON " & TriggerSpec.TableName.ToUpper & " ")
			vStr.Append("REFERENCING OLD AS OLD ")
			vStr.Append("FOR EACH ROW ")
			vStr.Append("DECLARE ID_LOCKTYPE NUMBER(10,0); ")
			vStr.Append("BEGIN ")
			' Uses :OLD because a deleted row has no :NEW values.
			vStr.Append("EXECUTE IMMEDIATE 'SELECT NVL(MAX(ID_LOCKTYPE),0) AS ID_LOCKTYPE FROM TBLLOCKSTATUS WHERE UPPER(TBLLOCKSTATUS.GUID_ITEM) = UPPER(:1)' INTO ID_LOCKTYPE USING :OLD." & TriggerSpec.FieldName.ToUpper & "; ")
			vStr.Append("IF(ID_LOCKTYPE > 0) THEN ")
			vStr.Append("RAISE_APPLICATION_ERROR(-20101,'Datensatz im Änderungsschutz'); ")
			vStr.Append("END IF; ")
			vStr.Append("END;")
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_Oracle, "MBCS_" & TriggerSpec.TableNameIdentifierOracle & "_LOCK_DE", TriggerSpec.TableName, vStr.ToString, eDBMS.eOracle))

			'Trigger auf Insert und Update
			vStr.Clear()
			vStr.Append("BEFORE INSERT OR UPDATE ON " & TriggerSpec.TableName.ToUpper & " ")
			vStr.Append("FOR EACH ROW ")
			' The function name is built from the key column, e.g. MBCS_LockStatus_New_GUID_Ort
			' for tblGeometrie, so tables sharing a key column share one function.
			vStr.Append("EXECUTE PROCEDURE MBCS_LockStatus_New_" & TriggerSpec.FieldName & "()")
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_PostgreSQL, "MBCS_" & TriggerSpec.TableName & "_LockStatus_Update", TriggerSpec.TableName, vStr.ToString, eDBMS.ePostGreSQL))

			'Trigger auf Delete
			vStr.Clear()
			vStr.Append("BEFORE DELETE ON " & TriggerSpec.TableName.ToUpper & " ")
			vStr.Append("FOR EACH ROW ")
			' The delete trigger calls the Old_ variant of the key-column function.
			vStr.Append("EXECUTE PROCEDURE MBCS_LockStatus_Old_" & TriggerSpec.FieldName & "()")
			Me._Triggers.Add(New clsTrigger(TriggerSpec.TableVersion_PostgreSQL, "MBCS_" & TriggerSpec.TableName & "_LockStatus_Delete", TriggerSpec.TableName, vStr.ToString, eDBMS.ePostGreSQL))

		Next TriggerSpec

	End Sub

	''' <summary>
	''' Zugriff auf die einzelnen Trigger
	''' </summary>
	''' <param name="Index"></param>
	''' <value>Zugriff auf die einzelnen Trigger</value>
	Default Public ReadOnly Property Trigger(ByVal Index As Integer) As clsTrigger
		Get
			' An index outside 0 to Count - 1 returns Nothing instead of raising, so callers must
			' check the result; on an empty list every index does this.
			If Index > Me.Count - 1 Or Index < 0 Then
				Return Nothing
			End If

			Return Me._Triggers(Index)
		End Get
	End Property

	''' <summary>
	''' Zugriff auf die einzelnen Trigger
	''' </summary>
	''' <value>Zugriff auf die einzelnen Trigger</value>
	Public ReadOnly Property Count() As Integer
		Get
			' Reads the live public list, so the count also reflects entries that callers add or
			' remove through _Triggers.
			Return Me._Triggers.Count
		End Get
	End Property

End Class
End Namespace
