' Adds extra columns to an observation list by registering one SQL subquery per configured item
' through AddField. Each subquery is tied to the outer row through tblDaten.GUID_Group or
' tblDaten.GUID_Daten. Each method walks the first table of a preloaded dataset, skips rows
' without a caption, and picks the subquery text by data type and DBMS. It then passes a prefixed
' key, the SQL and a caption to AddField. A dataset that is Nothing adds no fields, and most
' sources are only used on server databases.
Imports NORNERIO.Standard.Components
Imports StdBase = NORNERIO.Standard.BaseClasses


Partial Public Class clsBeobachtungenList

#Region " Private variables "

#End Region

	Private Sub SetAufnahmeDetailFields()

		Dim sql As String
		Dim wsR As DataRow

		' Non-server databases return here, so they get none of these columns.
		If _App.Database.IsServerDataBase = False Then
			Exit Sub
		End If

		'AUFNAHMEWERTE.
		If DatasetAufnahmeFields Is Nothing Then
			Exit Sub
		End If

		For Each wsR In DatasetAufnahmeFields.Tables(0).Rows
			' A row with a blank UserField is skipped, so no column is added without a caption.
			If NZ(wsR("UserField"), "").ToString.Trim = "" Then Continue For

			Select Case NZ(wsR("ID_DT"), 0)
				' Type 11 stores a reference ID, so the join to tblUserRefList returns the item
				' text instead of the raw ID. These subqueries match on GUID_Group of the outer
				' row, not GUID_Daten.
				Case 11 'Referenzauswahl
					sql = "(SELECT tblUserRefList.ItemValue FROM tblAufnahmeDetails INNER JOIN tblUserRefList ON tblAufnahmeDetails.ID_Referenz=tblUserRefList.ID_URef WHERE tblAufnahmeDetails.GUID_Aufnahme=tblDaten.GUID_Group AND tblAufnahmeDetails.ID_Zusatzinfo=" & wsR.Item("ID_UF") & ")"
				Case Else
					sql = "(SELECT Wert FROM tblAufnahmeDetails WHERE tblAufnahmeDetails.GUID_Aufnahme=tblDaten.GUID_Group AND tblAufnahmeDetails.ID_Zusatzinfo=" & wsR.Item("ID_UF") & ")"
			End Select
			' The key is "ADT_" plus ID_UF, so ID_UF 7 gives the column ADT_7.
			AddField("ADT_" & wsR("ID_UF"), sql, "Aufnahmedetail: " & wsR("UserField"))
		Next
	End Sub

	Private Sub SetMonitoringFields()

		Dim wsR As DataRow
		Dim sql As String = ""
		Dim wsPar As String = ""


		If _App.Database.IsServerDataBase = False Then
			Exit Sub
		End If

		'MONITORINGWERTE.
		If DatasetMonitoringFields Is Nothing Then
			Exit Sub
		End If

		For Each wsR In DatasetMonitoringFields.Tables(0).Rows
			' The caption of the monitoring type is looked up first, and an empty caption drops
			' the row.
			wsPar = _App.NetObjects.Functions.GetMonitoringTypCaption(CType(NZ(wsR("ID_Monitoringtyp"), 0), System.Int32))
			If wsPar.Trim = "" Then Continue For

			' The caption becomes "type: parameter", for example type caption "A" and parameter "
			' B " give "A: B".
			wsPar = wsPar & ": " & NZ(wsR("Parameter"), "").ToString.Trim

			Select Case NZ(wsR("ID_DatenTyp"), 0)
				Case 1, 6 'Text
					' A text parameter can hold several references, so MIN picks one and " [u.a.]"
					' is appended. ADO_Netz joins strings with +, the other DBMS with ||.
					Select Case _App.Database.DBMS
						Case StdBase.Enums.eDBMS.ADO_Netz
							sql = "(SELECT MIN(Referenz) + ' [u.a.]' FROM tblMonitoringDaten INNER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz=tblMonitoringReferenz.ID_Referenz WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
						Case Else
							sql = "(SELECT MIN(Referenz) || ' [u.a.]' FROM tblMonitoringDaten INNER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz=tblMonitoringReferenz.ID_Referenz WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
					End Select
				Case 2, 7 'Auswahlliste
					sql = "(SELECT Referenz FROM tblMonitoringDaten INNER JOIN tblMonitoringReferenz ON tblMonitoringDaten.ID_Referenz=tblMonitoringReferenz.ID_Referenz WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
				Case 3 'Text/Zahl
					sql = "(SELECT Wert FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
				Case 4 'Ganzzahl
					sql = "(SELECT Wert_Long FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
				Case 5 'Bezugsdaten (ID)
					sql = "(SELECT ID_Referenz FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
				Case 8 'Bezugsdaten (Referenz)
					Select Case _App.Database.DBMS
						Case StdBase.Enums.eDBMS.ADO_Netz
							' The numeric ID is cast to varchar before + because ADO_Netz does not
							' add text to a number. The other branch relies on || converting it.
							sql = "(SELECT CAST(MAX(ID_Referenz) AS varchar(4000)) + ' [u.a.]' FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
						Case Else
							sql = "(SELECT MAX(ID_Referenz) || ' [u.a.]' FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten=tblDaten.GUID_Daten AND tblMonitoringDaten.ID_Parameter=" & wsR.Item("ID_Parameter") & ")"
					End Select
			End Select

			' The key is "MON_" plus ID_Parameter, so parameter 12 gives MON_12.
			AddField("MON_" & wsR("ID_Parameter"), sql, "Monitoring: " & wsPar)
		Next


	End Sub

	Private Sub SetAnzahlFields()

		Dim sql As String
		Dim wsR As DataRow

		' The fixed count columns of tblDaten are added for every edition except BirdBase,
		' whatever the database type.
		If _App.Version.AppEdition <> clsEnums.eAppEdition.BirdBase Then
			AddField("AnzahlJuvenil", "tblDaten.AnzahlJuvenil", "Anzahl: juvenil")
			AddField("AnzahlAdult", "tblDaten.AnzahlAdult", "Anzahl: adult")
			AddField("AnzahlTFJuvenil", "tblDaten.AnzahlTFJuvenil", "Anzahl: juvenil (Totfund)")
			AddField("AnzahlTFAdult", "tblDaten.AnzahlTFAdult", "Anzahl: adult (Totfund)")
			AddField("AnzahlWFMaennl", "tblDaten.AnzahlWFMaennl", "Anzahl: männlich (Wiederfunde)")
			AddField("AnzahlWFWeibl", "tblDaten.AnzahlWFWeibl", "Anzahl: weiblich (Wiederfunde)")
			AddField("AnzahlGeschJuvenil", "tblDaten.AnzahlGeschJuvenil", "Anzahl: juvenil (geschätzt)")
			AddField("AnzahlGeschAdult", "tblDaten.AnzahlGeschAdult", "Anzahl: adult (geschätzt)")
			AddField("AnzahlGeschGesamt", "tblDaten.AnzahlGeschGesamt", "Anzahl: gesamt (geschätzt)")
		End If

		If _App.Database.IsServerDataBase = False Then
			Exit Sub
		End If

		'ANZAHLWERTE.
		If DatasetAnzahlFields Is Nothing Then
			Exit Sub
		End If

		For Each wsR In DatasetAnzahlFields.Tables(0).Rows
			' ItemValue serves as both key suffix and caption, while ID_URef picks the count type
			' in tblDatenAnzahl.
			If NZ(wsR("ItemValue"), "").ToString.Trim = "" Then Continue For

			sql = "(SELECT Anzahl FROM tblDatenAnzahl WHERE tblDatenAnzahl.GUID_Daten=tblDaten.GUID_Daten AND tblDatenAnzahl.ID_AnzahlTyp=" & wsR.Item("ID_URef") & ")"
			AddField("ANZ_" & wsR("ItemValue"), sql, "Anzahl: " & wsR("ItemValue"))
		Next

	End Sub

	Private Sub SetDetailFields()

		Dim sql As String
		Dim wsR As DataRow
		Dim i As Integer
		Dim wsFieldList As New List(Of String)

		Dim wsNewUserItem As String

		'DETAILWERTE.
		If _App.Database.IsServerDataBase = True Then
			If DatasetDetailFieldsUser IsNot Nothing Then
				For Each wsR In DatasetDetailFieldsUser.Tables(0).Rows

					If NZ(wsR("UserField"), "").ToString.Trim = "" Then Continue For

					Select Case NZ(wsR("ID_DT"), 0)
						Case 11 'Referenzauswahl
							Select Case _App.Database.DBMS
								Case StdBase.Enums.eDBMS.ADO_Netz
									' On ADO_Netz both sides are cast to varchar so the stored
									' Wert can be compared with the numeric ID_URef. The other
									' DBMS compare the columns directly.
									sql = "(SELECT ItemValue AS ItemValue FROM tblDetails INNER JOIN tblUserRefList ON CAST(tblDetails.Wert AS varchar(4000))=CAST(tblUserRefList.ID_URef AS varchar(4000)) WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND tblDetails.ID_UF=" & wsR.Item("ID_UF") & ")"
								Case Else
									sql = "(SELECT ItemValue AS ItemValue FROM tblDetails INNER JOIN tblUserRefList ON tblDetails.Wert=tblUserRefList.ID_URef WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND tblDetails.ID_UF=" & wsR.Item("ID_UF") & ")"
							End Select
						Case Else
							sql = "(SELECT Wert FROM tblDetails WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND tblDetails.ID_UF=" & wsR.Item("ID_UF") & ")"
					End Select
					' The " (VD)" suffix sets these captions apart from the UserItem details added
					' below.
					AddField("DET_" & wsR("ID_UF"), sql, "Zusatz: " & wsR("UserField") & " (VD)")

				Next
			End If
		End If

		' This block is not tied to the server check, but Access and SQL Server Compact rows are
		' skipped inside the loop.
		If DatasetDetailFields IsNot Nothing Then
			For Each wsR In DatasetDetailFields.Tables(0).Rows

				If NZ(wsR("UserItem"), "").ToString.Trim = "" Then Continue For

				Select Case _App.Database.DBMS
					Case StdBase.Enums.eDBMS.eAccess, StdBase.Enums.eDBMS.eSQLServerCompact
						Continue For
					Case StdBase.Enums.eDBMS.eMySQL
						' The match ignores case on MySQL and PostgreSQL. Single quotes in the
						' item are doubled and, as MySQL reads a backslash as an escape,
						' backslashes too, so it stays a valid string literal.
						sql = "(SELECT Wert FROM tblDetails WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND UPPER(tblDetails.UserItem)=UPPER('" & wsR("UserItem").ToString.Replace("'", "''").Replace("\", "\\") & "'))"
					Case StdBase.Enums.eDBMS.ePostGreSQL
						sql = "(SELECT Wert FROM tblDetails WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND UPPER(tblDetails.UserItem)=UPPER('" & wsR("UserItem").ToString.Replace("'", "''") & "'))"
					Case Else
						' Other DBMS use an exact comparison, with single quotes doubled.
						sql = "(SELECT Wert FROM tblDetails WHERE tblDetails.GUID_Daten=tblDaten.GUID_Daten AND tblDetails.UserItem='" & wsR("UserItem").ToString.Replace("'", "''") & "')"
				End Select

				' The key is built from the raw UserItem, without the escaping used in the SQL.
				wsNewUserItem = "DET_" & wsR("UserItem")
				Select Case _App.Database.DBMS
					Case StdBase.Enums.eDBMS.eMySQL
						' On MySQL the key is cut to 30 characters. wsFieldList keeps the keys
						' already used in this call. On a clash the key is cut to 28 characters
						' and the first free suffix is added. For example, a second item whose
						' first 26 characters match an earlier one becomes its 28-character prefix
						' plus "_1". A third such item finds "_1" taken and gets "_2".
						If wsNewUserItem.Length > 30 Then wsNewUserItem = wsNewUserItem.Substring(0, 30)

						If StdBase.clsGlobalFunctions.Contains(wsFieldList, wsNewUserItem, True) = True Then
							If wsNewUserItem.Length > 28 Then wsNewUserItem = wsNewUserItem.Substring(0, 28)
							i = 0
							Do
								i += 1
							Loop Until StdBase.clsGlobalFunctions.Contains(wsFieldList, wsNewUserItem & "_" & i, True) = False
							wsNewUserItem = wsNewUserItem & "_" & i
						End If
						wsFieldList.Add(wsNewUserItem)
				End Select

				' On DBMS other than MySQL the key is neither shortened nor checked for clashes.
				AddField(wsNewUserItem, sql, "Zusatz: " & wsR("UserItem"))
			Next
		End If

	End Sub

End Class
