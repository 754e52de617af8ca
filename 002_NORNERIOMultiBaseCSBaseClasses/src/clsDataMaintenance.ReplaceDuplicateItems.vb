' Merges observer records in tblBeobachter that share the same name into one surviving record. A
' grouping query finds names that are not deleted, not empty and not locked, and that occur more
' than once. For each such name a second query loads the matching records, together with counts of
' locked rows that still reference them. A group with any locked reference is skipped as a whole.
' Otherwise the first record is kept, references to the others are redirected to it, and the
' others are flagged deleted with GUID_Replace pointing at the survivor.
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsDataMaintenance

#Region "Fields"
#End Region

#Region "Events"
#End Region

#Region "Private Functions"
	''' <summary>
	''' Returns True on every path, including user cancel, so callers cannot tell from it whether
	''' anything was merged.
	''' </summary>
	Private Function DoWork_ReplaceDuplicateItems() As Boolean

		Dim strSQL As New StringBuilder
		Dim lintBeobachter_GUID As String = ""
		Dim lstrBeobachterName As String = ""
		Dim strSQL_Update As String = ""
		Dim intCntDeleted As Integer = 0
		Dim blnLocked As Boolean = False

		' SQL für doppelte/mehrfache Beobachter
		With strSQL
			' MIN(Beobachter) only re-exposes the group key. Example: three unlocked rows named
			' "Meier" yield one row with Anzahl 3, while a single "Schulz" is dropped by Anzahl >
			' 1.
			.Append("SELECT A.* FROM ")
			.Append("(SELECT MIN(Beobachter) AS Beobachter, COUNT(*) AS Anzahl FROM tblBeobachter ")
			.Append("WHERE Flag_Deleted=0 AND Beobachter <> '' ")
			.Append("AND NOT tblBeobachter.GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0) ")
			.Append("GROUP BY Beobachter) A ")
			.Append("WHERE A.Anzahl > 1")
		End With
		Dim ds = DataBase.GetDataset(strSQL.ToString())
		If Progress IsNot Nothing Then
			With Progress
				.InfoText = "Beobachter werden verarbeitet... Bitte warten..."
				.MinValue = 0
				' One step per duplicate group, so PerformStep at the top of the loop reaches
				' MaxValue exactly.
				.MaxValue = ds.Tables(0).Rows.Count
				.Value = 0
				.IsShowMarquee = False
				.AllowCancel = True
			End With
		End If
		Dim row As DataRow
		Dim intCount As Integer = 0
		For Each row In ds.Tables(0).Rows
			If Progress IsNot Nothing Then
				Progress?.PerformStep()
				If Progress.IsCancelClicked Then
					If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
						RaiseEvent LogAction("DoWork_ReplaceDuplicateItems: Datenpflege abgebrochen (Benutzerabbruch)")
						Exit For
					Else
						' Clearing the flag after a "No" prevents the same cancel click from
						' prompting again on the next group.
						Progress.IsCancelClicked = False
					End If
				End If
				intCount = intCount + 1
				' Messages are pumped once every 11 groups, keeping the form responsive and
				' letting cancel clicks register; this only happens when a progress display
				' exists.
				If intCount > 10 Then
					System.Windows.Forms.Application.DoEvents()
					intCount = 0
				End If
			End If

			' Pro Beobachter, der mehrfach vorkommt, umsetzen
			lstrBeobachterName = NZ(row("Beobachter"), "")
			' Cleared per group, so the first record of each group becomes that group's survivor.
			lintBeobachter_GUID = ""
			' Unterabfrage checken, ob alle Original/Dupplette nicht für die Typisierung (d.h. auch für die Prüfung der Doublette) durch LOCK anderweitig belegt sind
			' Hier: Nur nicht-gelockte Beobachter der Gruppen verarbeiten
			With strSQL
				.Clear()
				.Append("SELECT GUID_Beobachter, ")
				.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Beobachter = tblBeobachter.GUID_Beobachter AND GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)) AS Anzahl_Locked_Beobachter, ")
				.Append("(SELECT COUNT(*) FROM tblDaten WHERE GUID_Bestimmer = tblBeobachter.GUID_Beobachter AND GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)) AS Anzahl_Locked_Bestimmer, ")
				.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Betreuer = tblBeobachter.GUID_Beobachter AND GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)) AS Anzahl_Locked_Betreuer, ")
				.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Eigentuemer = tblBeobachter.GUID_Beobachter AND GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)) AS Anzahl_Locked_Eigentuemer, ")
				.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Paechter = tblBeobachter.GUID_Beobachter AND GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)) AS Anzahl_Locked_Paechter, ")
				.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Bearbeiter = tblBeobachter.GUID_Beobachter AND GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)) AS Anzahl_Locked_Bearbeiter ")
				Select Case DataBase.DBMS

					' On these two systems the names are compared upper-cased, so records that
					' differ only in letter case also join the group. Single quotes are doubled to
					' keep the name a valid literal.
					Case Enums.eDBMS.ePostGreSQL, Enums.eDBMS.eSQLite
						.Append("FROM tblBeobachter WHERE UPPER(tblBeobachter.Beobachter)=UPPER('" & Replace(lstrBeobachterName, "'", "''") & "') AND tblBeobachter.Flag_Deleted=0 ")

					Case Else
						.Append("FROM tblBeobachter WHERE tblBeobachter.Beobachter='" & Replace(lstrBeobachterName, "'", "''") & "' AND tblBeobachter.Flag_Deleted=0 ")

				End Select
				' Locked observers themselves stay excluded, matching the outer count.
				.Append("AND NOT tblBeobachter.GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0) ")
			End With
			Dim ds2 = DataBase.GetDataset(strSQL.ToString())
			' ist einer der betroffenen Beobachter für Typisierung gesperrt? Wenn ja, Doublette nicht zusammenführbar, es müssen also alle betroffenen Datensätze nicht-gelockt sein
			blnLocked = False
			' The six counts cover use as observer and determiner in tblDaten (entity 1) and four
			' roles in tblGeometrie (entity 2). A positive count on any record locks the whole
			' group.
			For Each row2 As DataRow In ds2.Tables(0).Rows
				If NZ(row2("Anzahl_Locked_Beobachter"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
				If NZ(row2("Anzahl_Locked_Bestimmer"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
				If NZ(row2("Anzahl_Locked_Betreuer"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
				If NZ(row2("Anzahl_Locked_Eigentuemer"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
				If NZ(row2("Anzahl_Locked_Paechter"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
				If NZ(row2("Anzahl_Locked_Bearbeiter"), 0) > 0 Then
					blnLocked = True
					Exit For
				End If
			Next
			' ein Beobachter gelockt, daher keine weitere Verarbeitung
			If blnLocked Then
				' No partial merge: every record of a locked group stays untouched.
				Continue For
			End If

			' erster Datensatz wird als vorhandener, alle weiteren per SQL Update an Ersten weitergeleitet
			For Each row2 As DataRow In ds2.Tables(0).Rows
				' The survivor is simply the first returned row; without ORDER BY, which record
				' that is depends on the database's row order.
				If GUID_Empty(lintBeobachter_GUID) Then
					lintBeobachter_GUID = NZ(row2("GUID_Beobachter"), "").ToString
				Else
					' Alle anderen Beobachter ersetzen und als gelöscht setzen
					_App.NetObjects.Functions.ReplaceGUIDBeobachter(_App, NZ(row2("GUID_Beobachter"), "").ToString, lintBeobachter_GUID)
					' Replace-Setzung
					strSQL_Update = "UPDATE tblBeobachter SET " &
						"Flag_Deleted=1, " &
						"Flag_Visible=0, " &
						"GUID_Replace=" & FormatGUID(lintBeobachter_GUID, DataBase.OLEDBConnection, ",", True) & ", " &
						"Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, False) &
						" WHERE GUID_Beobachter=" & FormatGUID(NZ(row2("GUID_Beobachter"), "").ToString, DataBase.OLEDBConnection, ",", True)
					' The duplicate is flagged only after its references were redirected, and the
					' update runs inside the connection's current transaction.
					_App.NetObjects.Access.Execute(DataBase.OLEDBConnection, strSQL_Update, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, True)
					' Counts removed duplicates, not groups: a group of three adds 2.
					intCntDeleted = intCntDeleted + 1
				End If
			Next

		Next

		If Progress IsNot Nothing Then
			' Hidden on both normal completion and cancel.
			Progress.Visible = False
		End If
		' No message when nothing was deleted, e.g. when every group was locked or the user
		' cancelled early.
		If intCntDeleted > 0 Then
			If intCntDeleted = 1 Then
				MessageBox.Show("Es wurde 1 Beobachter gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Else
				MessageBox.Show("Es wurden " & intCntDeleted & " Beobachter gelöscht.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		End If
		Return True

	End Function
#End Region

End Class
