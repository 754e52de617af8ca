' Copies the rows of one source table, picked by an enum value, into the export target. A Select
' Case on the table builds a SELECT against the source OLE DB connection inside its open
' transaction, and hands the resulting DataSet to CopyDataset. Two ByRef SQL list strings and
' ID_Tag steer the selection, and their meaning changes from table to table. The export settings
' in Properties add deleted-flag, usage and lock-status filters. When usage filtering is on, the
' tblDaten branch rewrites the caller's list to the sightings it actually exported, so calling it
' before the tables keyed by GUID_Daten keeps their selection in step.
Option Strict On
Option Explicit On
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.Components
Imports System.Runtime.InteropServices
Imports System.Text

Partial Friend Class clsExport_MBCS_MultiBaseCS

#Region " Funktionen zum Kopieren von Tabellen"

  ''' <summary>
  ''' Copies the rows of one table into the export database and returns False as soon as a
  ''' CopyDataset call reports failure. Selection has three modes. If both lists are blank, all rows
  ''' are taken, subject to the deleted, usage and lock settings. Otherwise a non-blank ID list wins
  ''' over the GUID list, and the GUID list is used only when the ID list is blank.
  ''' </summary>
  Private Function ExportTableEx(ByRef Table As clsTables.eTables,
                                Optional ByRef GUIDsINSQL As String = "",
                                Optional ByRef IDsINSQL As String = "",
                                Optional ByVal PerformProgressSteps As Boolean = False, Optional ByVal ID_Tag As Integer = 0) As Boolean

    ' Stays Nothing until a branch loads data; the Finally block disposes whatever it holds at
    ' exit.
    Dim DS As DataSet = Nothing
    ' Holds an optional filter fragment that some branches append to their query. Its leading
    ' keyword must fit the spot where it is appended: " WHERE ..." after a bare table name, " AND
    ' ..." after an existing condition. Branches that never set it leave it empty, and because it
    ' is a local variable it cannot carry over from an earlier call.
    Dim tWhere As String = ""
    ' Used only by the tblDaten branch to rebuild the ID or GUID list, and cleared before each
    ' rebuild.
    Dim sb As New StringBuilder
    ' Only the Case Else branch sets this, because it alone needs the table name looked up. Every
    ' named branch writes its table name straight into the SQL text.
    Dim Tbl As clsTable = Nothing

    ' Every query, list rebuild and copy runs inside this Try. A failure at any step therefore
    ' surfaces through the single Catch below, with the table named in the message.
    Try

      ' Für folgende Tabellen müssen spezielle Abfragen gestartet werden
      Select Case Table

        ' Master-data tables like this one are selected by their own ID_ and GUID_ key columns.
        ' The dependent tables further down instead resolve foreign keys through subqueries on
        ' their parent table.
        Case clsTables.eTables.tblAtlas
          ' Trim makes a whitespace-only list count as blank. ExportDeleted_Masterdata is honoured
          ' only in this all-rows mode, so rows picked by ID or GUID are exported even when
          ' Flag_Deleted is set. The same pattern holds for tblBeobachter, tblSammlung,
          ' tblHerkunft, tblRegionen, tblLiteratur and tblGeometrie.
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' True exports the table in full, and False keeps only rows whose Flag_Deleted is 0.
            ' Example: ten atlas rows with two flagged give ten rows when True and eight when
            ' False.
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAtlas", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAtlas WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            ' When both lists are filled, the ID list decides and the GUID list is not read.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAtlas WHERE tblAtlas.ID_Atlas IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' The list is pasted verbatim between the parentheses, so it must already be
            ' comma-separated literals that the source database accepts for this column; nothing
            ' here quotes or checks it. The ID list is handled the same way, so "3,7" becomes
            ' ID_Atlas IN (3,7).
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAtlas WHERE tblAtlas.GUID_Atlas IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If

          ' A False from CopyDataset ends the export of this table at once. Exceptions take the
          ' Catch path instead.
          If Not CopyDataset(DS, clsTables.eTables.tblAtlas, PerformProgressSteps) Then Return False

        ' Same three selection modes as tblAtlas, keyed by ID_Beobachter and GUID_Beobachter.
        ' These are the keys that the licence, mapping, ring, ring-issue and lock-status branches
        ' resolve observer IDs against.
        Case clsTables.eTables.tblBeobachter
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachter", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE tblBeobachter.ID_Beobachter IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachter WHERE tblBeobachter.GUID_Beobachter IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If

          ' This call copies the observer rows alone. Their licences, mappings, rings and ring
          ' issues each need a separate call with their own table value.
          If Not CopyDataset(DS, clsTables.eTables.tblBeobachter, PerformProgressSteps) Then Return False

        ' Because the licence query ignores the flag, all-rows mode with ExportDeleted_Masterdata
        ' False still exports licences of observers that the tblBeobachter branch left out.
        Case clsTables.eTables.tblBeobachterLizenzen
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' Licences are exported without any Flag_Deleted filter, independent of the setting
            ' applied to tblBeobachter.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterLizenzen", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list here holds observer IDs (ID_Beobachter), resolved to GUID_Beobachter
            ' through tblBeobachter, and the GUID list holds observer GUIDs. tblBeobachterMapping
            ' and tblRingausgabe follow the same rule.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterLizenzen WHERE tblBeobachterLizenzen.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE ID_Beobachter IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' The GUID list is compared straight with the licence's GUID_Beobachter, with no
            ' lookup in tblBeobachter. A GUID that has no observer row still selects any licence
            ' that carries it.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterLizenzen WHERE tblBeobachterLizenzen.GUID_Beobachter IN (" & GUIDsINSQL.Trim() & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If

          If Not CopyDataset(DS, clsTables.eTables.tblBeobachterLizenzen, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblBeobachterMapping
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' All-rows mode here likewise ignores Flag_Deleted. Mappings of observers skipped by
            ' the tblBeobachter branch are still copied.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterMapping", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The subquery turns observer IDs into GUIDs. An ID with no tblBeobachter row adds no
            ' GUID, and so adds no mapping rows.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE ID_Beobachter IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblBeobachterMapping WHERE tblBeobachterMapping.GUID_Beobachter IN (" & GUIDsINSQL.Trim() & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If

          If Not CopyDataset(DS, clsTables.eTables.tblBeobachterMapping, PerformProgressSteps) Then Return False

        ' Callers exporting rings for a set of sightings must pass a non-zero ID_Tag together with
        ' sighting IDs or sighting GUIDs. With ID_Tag 0 the same numbers would be read as observer
        ' keys.
        Case clsTables.eTables.tblRinge
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' Rings have no deleted-flag or usage filter in all-rows mode.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRinge", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The meaning of both lists depends on ID_Tag. With 0 they select rings by their
            ' owning observer; with any other value they select the rings named in sighting rows
            ' of tblDaten.
            If ID_Tag = 0 Then
              ' The ID list holds observer IDs here.
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRinge WHERE tblRinge.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE ID_Beobachter IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              ' A ring matches when its Ringnummer equals the sighting's Ringnummer and its
              ' GUID_Ringserie belongs to the series named in the sighting's Ringserie. Sightings
              ' without such a ring add nothing. A ring recorded in several selected sightings
              ' comes back once per sighting.
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT tblRinge.* FROM tblDaten INNER JOIN tblRingserien ON tblDaten.Ringserie=tblRingserien.Ringserie INNER JOIN tblRinge ON tblDaten.Ringnummer = tblRinge.Ringnummer AND tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          Else
            ' Any non-zero ID_Tag takes the sighting path, not just 1.
            If ID_Tag = 0 Then
              ' The GUID list holds observer GUIDs here.
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRinge WHERE tblRinge.GUID_Beobachter IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              ' The GUID list holds sighting GUIDs (GUID_Daten) here, not observer GUIDs.
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT tblRinge.* FROM tblDaten INNER JOIN tblRingserien ON tblDaten.Ringserie=tblRingserien.Ringserie INNER JOIN tblRinge ON tblDaten.Ringnummer = tblRinge.Ringnummer AND tblRinge.GUID_Ringserie = tblRingserien.GUID_Ringserie WHERE GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          End If

          ' The join variants select only tblRinge.*, so their DataSet has the same columns as the
          ' observer variants, and one copy into tblRinge serves all four queries.
          If Not CopyDataset(DS, clsTables.eTables.tblRinge, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblRingausgabe
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' Every ring issue is copied, with no deleted or usage filter.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingausgabe", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' Observer IDs are resolved through tblBeobachter, as for licences. An ID that matches
            ' no observer adds nothing.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingausgabe WHERE tblRingausgabe.GUID_Beobachter IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE ID_Beobachter IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingausgabe WHERE tblRingausgabe.GUID_Beobachter IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblRingausgabe, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblRingserien
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' Ring series have no deleted-flag or usage filter.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingserien", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' Any non-blank selection is matched against GUID_Ringserie using the GUID list. The
            ' ID list is not consulted for this table.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingserien WHERE tblRingserien.GUID_Ringserie IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          ' This branch reads only the GUID list, so a selection of ring series has to arrive as
          ' GUID_Ringserie literals in GUIDsINSQL.
          If Not CopyDataset(DS, clsTables.eTables.tblRingserien, PerformProgressSteps) Then Return False

        ' Collections follow the tblAtlas pattern, keyed by ID_Sammlung and GUID_Sammlung, with
        ' ExportDeleted_Masterdata applied only in all-rows mode.
        Case clsTables.eTables.tblSammlung
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblSammlung", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblSammlung WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblSammlung WHERE tblSammlung.ID_Sammlung IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblSammlung WHERE tblSammlung.GUID_Sammlung IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblSammlung, PerformProgressSteps) Then Return False

        ' Origins follow the same master-data pattern, keyed by ID_Herkunft and GUID_Herkunft. The
        ' lock-status branch with ID_Tag 4 resolves the same IDs through this table.
        Case clsTables.eTables.tblHerkunft
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblHerkunft", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblHerkunft WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblHerkunft WHERE tblHerkunft.ID_Herkunft IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblHerkunft WHERE tblHerkunft.GUID_Herkunft IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblHerkunft, PerformProgressSteps) Then Return False

        ' Regions follow the same master-data pattern, keyed by ID_Region and GUID_Region.
        Case clsTables.eTables.tblRegionen
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRegionen", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRegionen WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRegionen WHERE tblRegionen.ID_Region IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRegionen WHERE tblRegionen.GUID_Region IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblRegionen, PerformProgressSteps) Then Return False

        ' Sightings are the hub of the selection. This is the one branch that writes back to the
        ' caller's lists, and many later branches resolve sighting IDs to GUID_Daten through this
        ' table's ID_Daten.
        Case clsTables.eTables.tblDaten
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' tblDaten is not filtered by Flag_Deleted; only the usage setting restricts it. Usage
            ' level 4 is added to 0, 1 and 2 only when IsExportBehoerdenintern is set. With
            ' IsUseVerwendung off, tWhere stays empty and every row is exported.
            If Properties.IsUseVerwendung Then
              ' With filtering on, a usage value such as 3 is in neither list, so its sightings
              ' are skipped whatever IsExportBehoerdenintern says.
              If Properties.IsExportBehoerdenintern Then
                ' Example: with both flags True the query becomes "SELECT * FROM tblDaten WHERE
                ' tblDaten.ID_Verwendung IN (0,1,2,4)". With IsExportBehoerdenintern False, a
                ' sighting with ID_Verwendung 4 is left out.
                tWhere = " WHERE tblDaten.ID_Verwendung IN (0,1,2,4)"
              Else
                tWhere = " WHERE tblDaten.ID_Verwendung IN (0,1,2)"
              End If
            End If
            ' tWhere is appended right after the table name, so its leading space and WHERE are
            ' needed. An empty tWhere gives the plain "SELECT * FROM tblDaten".
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDaten" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The same two usage lists as in all-rows mode. Only the leading keyword differs.
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                ' The clause starts with AND because it follows the IN (...) condition, whereas
                ' the all-rows branch needs WHERE.
                tWhere = " AND tblDaten.ID_Verwendung IN (0,1,2,4)"
              Else
                tWhere = " AND tblDaten.ID_Verwendung IN (0,1,2)"
              End If
            End If
            ' Example: IDsINSQL "5,6,7" with filtering on and IsExportBehoerdenintern off gives
            ' "... WHERE tblDaten.ID_Daten IN (5,6,7) AND tblDaten.ID_Verwendung IN (0,1,2)".
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDaten WHERE tblDaten.ID_Daten IN (" & IDsINSQL.Trim & ")" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' Rebuilds the ID list from the rows that survived the usage filter, so later calls
            ' that reuse IDsINSQL select only those sightings. With no surviving row the list
            ' becomes NULL, which matches no row.
            If Properties.IsUseVerwendung Then
              ' Continuing the example: if sighting 6 has ID_Verwendung 4, only 5 and 7 come back,
              ' the loop produces "5,7", and the caller's IDsINSQL holds "5,7" for every later
              ' table.
              sb.Clear()
              ' Reads the first table of the returned DataSet. The rebuilt list follows the order
              ' in which the query returned the rows.
              For Each row As DataRow In DS.Tables(0).Rows
                If sb.Length > 0 Then sb.Append(",")
                ' A comma is written before every value except the first, so the list never starts
                ' or ends with a separator.
                sb.Append(NZ(row("ID_Daten"), 0))
              Next
              ' An empty string here would make later calls see a blank ID list and fall back to
              ' the GUID list or to all-rows mode, exporting more than the filtered set. "NULL"
              ' keeps the list non-blank.
              If sb.Length = 0 Then sb.Append("NULL")
              ' Overwrites the caller's variable through ByRef.
              IDsINSQL = sb.ToString
            End If
          Else
            ' Same usage clause as the ID path, started with AND because it follows the GUID_Daten
            ' IN (...) condition.
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " AND tblDaten.ID_Verwendung IN (0,1,2,4)"
              Else
                tWhere = " AND tblDaten.ID_Verwendung IN (0,1,2)"
              End If
            End If
            ' Selects by GUID_Daten and appends the same usage clause as the ID branch.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & GUIDsINSQL & ")" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' Rebuilds the GUID list from the surviving rows. Each GUID goes through FormatGUID
            ' against the source connection, and the joined result must stay usable as the IN list
            ' of later calls.
            If Properties.IsUseVerwendung Then
              ' Rebuilds the GUID list in the same way the ID path rebuilds the ID list. The loop
              ' and the separator handling are identical.
              sb.Clear()
              For Each row As DataRow In DS.Tables(0).Rows
                If sb.Length > 0 Then sb.Append(",")
                ' Each value passes through FormatGUID before it is appended. The rebuilt list
                ' therefore uses FormatGUID's output for the source connection rather than the
                ' caller's original spelling.
                sb.Append(FormatGUID(NZ(row("GUID_Daten"), "").ToString, _App.Database.OLEDBConnection, ",", True))
              Next
              ' Same reason as for the ID list: it keeps the GUID list non-blank when no sighting
              ' survives the filter.
              If sb.Length = 0 Then sb.Append("NULL")
              ' Overwrites the caller's variable through ByRef.
              GUIDsINSQL = sb.ToString
            End If
          End If

          ' The filtered DataSet is copied, so the exported sightings and the rewritten list
          ' describe the same rows.
          If Not CopyDataset(DS, clsTables.eTables.tblDaten, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblTrash

          ' Trash rows are exported only for a selection; there is no all-rows query. The ID list
          ' is matched directly against tblTrash.ID_Daten.
          If IDsINSQL.Trim <> "" Then
            ' The ID list is matched against tblTrash.ID_Daten with no lookup in tblDaten, so IDs
            ' of sightings that are no longer in tblDaten still match their trash rows.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblTrash WHERE tblTrash.ID_Daten IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' Unlike most branches, each selection path here makes its own copy call.
            If Not CopyDataset(DS, clsTables.eTables.tblTrash, PerformProgressSteps) Then Return False
          Else
            ' Reached whenever the ID list is blank, including when the GUID list is blank as
            ' well.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblTrash WHERE tblTrash.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            If Not CopyDataset(DS, clsTables.eTables.tblTrash, PerformProgressSteps) Then Return False
          End If

        Case clsTables.eTables.tblDetails
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            ' This usage filter covers the tables keyed by GUID_Daten: tblDetails, tblDatenAnzahl,
            ' tblKorrekturElemente for sightings, tblDatenZusatz, tblKorrekturInformationen,
            ' tblNestVerweise, tblRingnummerAlias and tblMonitoringDaten. It applies only in
            ' all-rows mode and requires the parent sighting to have an allowed ID_Verwendung. In
            ' selection mode these tables follow the lists, which the tblDaten branch may already
            ' have narrowed.
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblDetails.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblDetails.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            ' With IsUseVerwendung off, tWhere stays empty and every details row is copied,
            ' whether or not its sighting still exists in tblDaten.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDetails" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list holds sighting IDs, resolved to GUID_Daten through tblDaten. The GUID
            ' list holds sighting GUIDs.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE tblDetails.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDetails WHERE tblDetails.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblDetails, PerformProgressSteps) Then Return False

        ' Same pattern as tblDetails. The table name inside tWhere must match the FROM table,
        ' because the condition qualifies GUID_Daten with it.
        Case clsTables.eTables.tblDatenAnzahl
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            ' Example: with both flags True the query is "SELECT * FROM tblDatenAnzahl WHERE
            ' tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE
            ' tblDaten.ID_Verwendung IN (0,1,2,4))".
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' After a filtered tblDaten call that kept no sighting, IDsINSQL is "NULL". The
            ' subquery then reads ID_Daten IN (NULL), returns no GUID, and this query copies no
            ' rows.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE tblDatenAnzahl.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' The GUID list holds sighting GUIDs, matched straight against GUID_Daten.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenAnzahl WHERE tblDatenAnzahl.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblDatenAnzahl, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblKorrekturElemente
          ' Any ID_Tag other than 1 or 2 copies nothing from this table, and the function still
          ' returns True.
          Select Case ID_Tag 'Typ der Daten

            ' Rows linked to sightings through GUID_Daten. In all-rows mode they get the same
            ' usage filter as tblDaten.
            Case 1 'Daten

              ' Corrections for sightings. All three modes mirror the tblDetails branch, with the
              ' table prefix changed.
              If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                If Properties.IsUseVerwendung Then
                  If Properties.IsExportBehoerdenintern Then
                    tWhere = " WHERE tblKorrekturElemente.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
                  Else
                    tWhere = " WHERE tblKorrekturElemente.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
                  End If
                End If
                ' With IsUseVerwendung off, tWhere is empty and this reads every row of the table,
                ' place-linked ones included. With filtering on, rows whose GUID_Daten is NULL
                ' drop out, because NULL never matches the IN subquery.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              ElseIf IDsINSQL.Trim <> "" Then
                ' The ID list holds sighting IDs, resolved through tblDaten.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE tblKorrekturElemente.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              Else
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE tblKorrekturElemente.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              End If
              If Not CopyDataset(DS, clsTables.eTables.tblKorrekturElemente, PerformProgressSteps) Then Return False

            ' Rows linked to places through GUID_Ort. The ID list holds place IDs (ID_Ort),
            ' resolved through tblGeometrie. All-rows mode takes every row that has a GUID_Ort and
            ' applies no usage or deleted filter.
            Case 2 'Orte
              If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                ' Keeps every row that has a place link, whatever its GUID_Daten holds.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE NOT tblKorrekturElemente.GUID_Ort IS NULL", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              ElseIf IDsINSQL.Trim <> "" Then
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE tblKorrekturElemente.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              Else
                ' The GUID list holds place GUIDs here, compared straight with GUID_Ort.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturElemente WHERE tblKorrekturElemente.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              End If
              ' Shares the target table with case 1. A caller that needs both kinds of correction
              ' calls twice, once with each ID_Tag.
              If Not CopyDataset(DS, clsTables.eTables.tblKorrekturElemente, PerformProgressSteps) Then Return False

          End Select

        ' The enum member tblZusatzDaten maps to the database table tblDatenZusatz, which every
        ' query in this branch names.
        Case clsTables.eTables.tblDatenZusatz
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblDatenZusatz.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblDatenZusatz.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            ' Same usage rule as tblDetails. With IsUseVerwendung off, the whole table is copied.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' Sighting IDs are resolved to GUID_Daten through tblDaten, as in the other
            ' sighting-linked tables.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE tblDatenZusatz.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDatenZusatz WHERE tblDatenZusatz.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblDatenZusatz, PerformProgressSteps) Then Return False

        ' Correction information follows the sighting-linked pattern of tblDetails in all three
        ' modes.
        Case clsTables.eTables.tblKorrekturInformationen
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblKorrekturInformationen.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblKorrekturInformationen.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            ' With both flags False, tWhere is never set and the plain table query runs.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturInformationen" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturInformationen WHERE tblKorrekturInformationen.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblKorrekturInformationen WHERE tblKorrekturInformationen.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblKorrekturInformationen, PerformProgressSteps) Then Return False

        ' Nest references follow the same sighting-linked pattern, keyed by GUID_Daten.
        Case clsTables.eTables.tblNestVerweise
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblNestVerweise.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblNestVerweise.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblNestVerweise" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblNestVerweise WHERE tblNestVerweise.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblNestVerweise WHERE tblNestVerweise.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblNestVerweise, PerformProgressSteps) Then Return False

        ' Ring-number aliases follow the same sighting-linked pattern.
        Case clsTables.eTables.tblRingnummerAlias
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblRingnummerAlias.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblRingnummerAlias.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The outer GUID_Daten is unqualified here. With one table in FROM it still means
            ' tblRingnummerAlias.GUID_Daten, while the GUID_Daten inside the subquery refers to
            ' tblDaten.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerAlias WHERE GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblRingnummerAlias, PerformProgressSteps) Then Return False

        ' Monitoring data follows the same sighting-linked pattern, keyed by GUID_Daten.
        Case clsTables.eTables.tblMonitoringDaten
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblMonitoringDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblMonitoringDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringDaten" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblMonitoringDaten, PerformProgressSteps) Then Return False

        ' Literature follows the master-data pattern, keyed by ID_Literatur and GUID_Literatur,
        ' with ExportDeleted_Masterdata applied only in all-rows mode.
        Case clsTables.eTables.tblLiteratur
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteratur WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteratur WHERE tblLiteratur.ID_Literatur IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteratur WHERE tblLiteratur.GUID_Literatur IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblLiteratur, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblLiteraturMapping
          ' Case 0 exports the whole table and ignores both lists.
          Select Case ID_Tag
            ' Every mapping is read, whichever sighting or species it refers to.
            Case 0
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Case 1
              ' Here the GUID list is checked first, so it wins when both lists are filled.
              If GUIDsINSQL.Trim <> "" Then
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE tblLiteraturMapping.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              ElseIf IDsINSQL.Trim() <> "" Then
                ' Sighting IDs are resolved to GUID_Daten through tblDaten, and used only when the
                ' GUID list is blank.
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE tblLiteraturMapping.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              End If
            Case 2
              ' With ID_Tag 2 the GUID list carries species IDs compared against ID_Art, and the
              ' ID list is not read.
              If GUIDsINSQL.Trim <> "" Then
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLiteraturMapping WHERE tblLiteraturMapping.ID_Art IN (" & GUIDsINSQL & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
              End If
          End Select
          ' This one copy call serves all three ID_Tag cases. When ID_Tag is outside 0 to 2, or
          ' the lists that case reads are blank, no query ran and DS is still Nothing when it is
          ' passed here.
          If Not CopyDataset(DS, clsTables.eTables.tblLiteraturMapping, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblFilesMapping
          ' In every mode, a mapping is exported only when its GUID_File exists in tblFiles.
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_File IN (SELECT GUID_File FROM tblFiles)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            If Not CopyDataset(DS, clsTables.eTables.tblFilesMapping, PerformProgressSteps) Then Return False
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list is applied twice, once as sighting IDs and once as place IDs (ID_Ort),
            ' and both results go into the same target table. A number that is both a sighting ID
            ' and a place ID brings in the mappings of both.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_Parent IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & ")) AND GUID_File IN (SELECT GUID_File FROM tblFiles)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            ' If this first copy fails, the function returns before the place-side query runs.
            If Not CopyDataset(DS, clsTables.eTables.tblFilesMapping, PerformProgressSteps) Then Return False
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_Parent IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & ")) AND GUID_File IN (SELECT GUID_File FROM tblFiles)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            If Not CopyDataset(DS, clsTables.eTables.tblFilesMapping, PerformProgressSteps) Then Return False
          Else
            ' GUID_Parent is matched regardless of parent type, so the GUID list may mix sighting
            ' and place GUIDs.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFilesMapping WHERE GUID_Parent IN (" & GUIDsINSQL.Trim & ") AND GUID_File IN (SELECT GUID_File FROM tblFiles)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            If Not CopyDataset(DS, clsTables.eTables.tblFilesMapping, PerformProgressSteps) Then Return False
          End If

        ' All-rows mode copies every file row, including files that no mapping refers to.
        Case clsTables.eTables.tblFiles
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFiles", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list holds file IDs here, not sighting IDs.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFiles WHERE ID_File IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' The GUID list holds file GUIDs, matched against GUID_File.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFiles WHERE GUID_File IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblFiles, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblRingnummerHistory
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.IsUseVerwendung Then
              If Properties.IsExportBehoerdenintern Then
                tWhere = " WHERE tblRingnummerHistory.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
              Else
                tWhere = " WHERE tblRingnummerHistory.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
              End If
            End If
            ' With IsUseVerwendung off, tWhere is empty and the subquery returns every GUID_Daten.
            ' Only history rows whose sighting exists in tblDaten are then exported.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerHistory WHERE tblRingnummerHistory.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten " & tWhere & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' Selection mode applies no usage filter. The lists alone decide, and the IDs are
            ' resolved through tblDaten.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerHistory WHERE tblRingnummerHistory.GUID_Daten IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' The GUID list holds sighting GUIDs, matched against the history's GUID_Daten.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblRingnummerHistory WHERE tblRingnummerHistory.GUID_Daten IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblRingnummerHistory, PerformProgressSteps) Then Return False

        ' ID_Tag selects the entity, as the ID subqueries show: 1 tblDaten, 2 tblGeometrie, 3
        ' tblBeobachter, 4 tblHerkunft. Each entity is gated by its own Properties flag. With the
        ' flag off, nothing is copied and True is still returned.
        Case clsTables.eTables.tblLockStatus
          ' An ID_Tag outside 1 to 4 matches no case, so nothing is copied.
          Select Case ID_Tag
            Case 1
              If Properties.LockStatus_Beobachtungen Then
                If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                  If Properties.IsUseVerwendung Then
                    If Properties.IsExportBehoerdenintern Then
                      ' Example: with both usage flags True the query becomes "SELECT * FROM
                      ' tblLockStatus WHERE ID_Entity=1 AND Flag_Deleted=0 AND
                      ' tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE
                      ' tblDaten.ID_Verwendung IN (0,1,2,4))".
                      tWhere = " AND tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2,4))"
                    Else
                      tWhere = " AND tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE tblDaten.ID_Verwendung IN (0,1,2))"
                    End If
                  End If
                  ' All-rows mode takes only rows of this entity with Flag_Deleted=0. tWhere
                  ' starts with AND because it extends that WHERE.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE ID_Entity=1 AND Flag_Deleted=0" & tWhere, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                ElseIf IDsINSQL.Trim <> "" Then
                  ' Selection mode filters by neither ID_Entity nor Flag_Deleted. Every lock row
                  ' whose GUID_Item is in the resolved set is copied.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                Else
                  ' The whole GUID list is upper-cased before matching GUID_Item, in all four
                  ' entities. Other tables pass it unchanged.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (" & GUIDsINSQL.Trim.ToUpper & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                End If
                If Not CopyDataset(DS, clsTables.eTables.tblLockStatus, PerformProgressSteps) Then Return False
              End If
            Case 2
              If Properties.LockStatus_OrteUndGebiete Then
                If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                  ' Place locks get no usage filter. Only ID_Entity=2 and Flag_Deleted=0 restrict
                  ' all-rows mode.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE ID_Entity=2 AND Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                ElseIf IDsINSQL.Trim <> "" Then
                  ' The ID list holds place IDs, resolved to GUID_Ort through tblGeometrie.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                Else
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (" & GUIDsINSQL.Trim.ToUpper & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                End If
                If Not CopyDataset(DS, clsTables.eTables.tblLockStatus, PerformProgressSteps) Then Return False
              End If
            Case 3
              If Properties.LockStatus_Beobachter Then
                If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                  ' Observer locks: all-rows mode restricts by ID_Entity=3 and Flag_Deleted=0
                  ' only.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE ID_Entity=3 AND Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                ElseIf IDsINSQL.Trim <> "" Then
                  ' The ID list holds observer IDs, resolved to GUID_Beobachter through
                  ' tblBeobachter.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Beobachter FROM tblBeobachter WHERE ID_Beobachter IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                Else
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (" & GUIDsINSQL.Trim.ToUpper & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                End If
                If Not CopyDataset(DS, clsTables.eTables.tblLockStatus, PerformProgressSteps) Then Return False
              End If
            Case 4
              If Properties.LockStatus_Herkunft Then
                If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
                  ' Origin locks: all-rows mode restricts by ID_Entity=4 and Flag_Deleted=0 only.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE ID_Entity=4 AND Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                ElseIf IDsINSQL.Trim <> "" Then
                  ' The ID list holds origin IDs, resolved to GUID_Herkunft through tblHerkunft.
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (SELECT GUID_Herkunft FROM tblHerkunft WHERE ID_Herkunft IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                Else
                  DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblLockStatus WHERE tblLockStatus.GUID_Item IN (" & GUIDsINSQL.Trim.ToUpper & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
                End If
                If Not CopyDataset(DS, clsTables.eTables.tblLockStatus, PerformProgressSteps) Then Return False
              End If
          End Select

        ' Recordings have no deleted or usage filter in any mode. The lists use ID_Aufnahme and
        ' GUID_Aufnahme.
        Case clsTables.eTables.tblAufnahme
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahme", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahme WHERE tblAufnahme.ID_Aufnahme IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahme WHERE tblAufnahme.GUID_Aufnahme IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblAufnahme, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblAufnahmeDetails
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahmeDetails", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list holds ID_Aufnahme values resolved to GUID_Aufnahme, so details follow
            ' their parent recordings.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.GUID_Aufnahme IN (SELECT GUID_Aufnahme FROM tblAufnahme WHERE ID_Aufnahme IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.GUID_Aufnahme IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblAufnahmeDetails, PerformProgressSteps) Then Return False

        ' Places follow the master-data pattern, keyed by ID_Ort and GUID_Ort, with
        ' ExportDeleted_Masterdata applied only in all-rows mode.
        Case clsTables.eTables.tblGeometrie
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            If Properties.ExportDeleted_Masterdata Then
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrie", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            Else
              DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE Flag_Deleted=0", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            End If
          ElseIf IDsINSQL.Trim <> "" Then
            ' The ID list holds place IDs (ID_Ort). The tblGeometrie detail tables below resolve
            ' the same IDs to GUID_Ort.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE tblGeometrie.ID_Ort IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrie WHERE tblGeometrie.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrie, PerformProgressSteps) Then Return False

        ' In all-rows mode this and the following place detail tables apply no Flag_Deleted
        ' filter. With ExportDeleted_Masterdata False, they still include rows of places that the
        ' tblGeometrie branch skipped.
        Case clsTables.eTables.tblGeometrieDetails
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' Place IDs are resolved to GUID_Ort through tblGeometrie. An ID with no place row
            ' adds nothing.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieDetails WHERE tblGeometrieDetails.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieDetails, PerformProgressSteps) Then Return False

        ' Same GUID_Ort rules as tblGeometrieDetails.
        Case clsTables.eTables.tblGeometrieOrtstypen
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieOrtstypen, PerformProgressSteps) Then Return False

        ' Same GUID_Ort rules as tblGeometrieDetails.
        Case clsTables.eTables.tblGeometrieShapeData
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieShapeData", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieShapeData WHERE tblGeometrieShapeData.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieShapeData WHERE tblGeometrieShapeData.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieShapeData, PerformProgressSteps) Then Return False

        ' Same GUID_Ort rules as tblGeometrieDetails.
        Case clsTables.eTables.tblGeometrieTimeLine
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE tblGeometrieTimeLine.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieTimeLine WHERE tblGeometrieTimeLine.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieTimeLine, PerformProgressSteps) Then Return False

        ' Same GUID_Ort rules as tblGeometrieDetails.
        Case clsTables.eTables.tblGeometrieJournal
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieJournal WHERE tblGeometrieJournal.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieJournal, PerformProgressSteps) Then Return False

        ' Same GUID_Ort rules as tblGeometrieDetails.
        Case clsTables.eTables.tblGeometrieRegionMapping
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieRegionMapping", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieRegionMapping WHERE tblGeometrieRegionMapping.GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrie WHERE ID_Ort IN (" & IDsINSQL.Trim & "))", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblGeometrieRegionMapping WHERE tblGeometrieRegionMapping.GUID_Ort IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblGeometrieRegionMapping, PerformProgressSteps) Then Return False

        ' Deleted-record entries are keyed by ID_DR and GUID_DR. All-rows mode copies the whole
        ' table with no filter.
        Case clsTables.eTables.tblDeletedRecords
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDeletedRecords", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDeletedRecords WHERE tblDeletedRecords.ID_DR IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblDeletedRecords WHERE tblDeletedRecords.GUID_DR IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblDeletedRecords, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblArten
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArten", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            ' Species tables are keyed by numeric ID_Art only. Both lists are compared against
            ' ID_Art, so the GUID list must hold species IDs too. This applies to every tblArten*
            ' table and to tblArtengruppenMapping.
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArten WHERE tblArten.ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            ' Example: GUIDsINSQL "12,40" gives "SELECT * FROM tblArten WHERE tblArten.ID_Art IN
            ' (12,40)".
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArten WHERE tblArten.ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArten, PerformProgressSteps) Then Return False

        ' Same ID_Art rule as tblArten. The column is unqualified, which is unambiguous with one
        ' table in FROM.
        Case clsTables.eTables.tblArtenDetails
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetails", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetails WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenDetails WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtenDetails, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblArtenMemos
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemos", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemos WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemos WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtenMemos, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblArtenMemosBundesland
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemosBundesland", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemosBundesland WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenMemosBundesland WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtenMemosBundesland, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblArtenPhaenogramm
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenPhaenogramm", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenPhaenogramm WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenPhaenogramm WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtenPhaenogramm, PerformProgressSteps) Then Return False

        Case clsTables.eTables.tblArtenRegionMapping
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenRegionMapping", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenRegionMapping WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtenRegionMapping WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtenRegionMapping, PerformProgressSteps) Then Return False

          'Arten relaited tabelles

        Case clsTables.eTables.tblArtengruppenMapping
          If GUIDsINSQL.Trim = "" AndAlso IDsINSQL.Trim = "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtengruppenMapping", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ElseIf IDsINSQL.Trim <> "" Then
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtengruppenMapping WHERE ID_Art IN (" & IDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          Else
            DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblArtengruppenMapping WHERE ID_Art IN (" & GUIDsINSQL.Trim & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          End If
          If Not CopyDataset(DS, clsTables.eTables.tblArtengruppenMapping, PerformProgressSteps) Then Return False

        ' Tables without their own branch are copied in full. Both lists and ID_Tag are ignored.
        Case Else
          ' clsTable supplies the database table name for the enum member.
          Tbl = New clsTable(Table)
          DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM " & Tbl.TableName, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
          ' The caller's Table value is passed through here, while every named branch passes its
          ' own enum member.
          If Not CopyDataset(DS, Table, PerformProgressSteps) Then Return False
      End Select

      ' Also reached when a nested Select Case matched no ID_Tag or a lock flag was off, in which
      ' case nothing was copied.
      Return True
    Catch ex As Exception
      ' Any exception is wrapped with the enum name of the table and rethrown with the original as
      ' InnerException. Query errors therefore reach the caller as exceptions, not as False.
      Throw New Exception("Eine Tabelle konnte nicht erfolgreich exportiert werden. (" & Table.ToString & ")", ex)
    Finally
      ' Runs on every exit, including an early Return False and the rethrow.
      DisposeDataset(DS)
      ' Drops the reference to the clsTable created in Case Else. DS itself was handed to
      ' DisposeDataset on the line above.
      Tbl = Nothing
    End Try
  End Function

#End Region

End Class
