' Resets a database from the setup form. The click handler stores the form's checkbox choices and
' master-data file path in the registry, then starts InitDataBase. The three helpers each work on
' a connection passed in by the caller. InitDataBase_ClearTables empties a fixed list of tables,
' InitDataBase_ImportUserSQLs copies the saved user queries of the application's current database
' into tblUserSQL over that connection with fresh sequential IDs, and InitDataBase_CreateAdmin
' writes one administrator account into tblUser. All three report through lblProgress and the
' Progress bar, and the administrator's UseLogin flag reads the same user-management checkbox that
' the click handler saves.
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiInitDataBase
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Each checkbox is stored as the text "1" or "0" under its own key in the form's registry
    ''' section for this application title, and the file path is stored trimmed. All seven values
    ''' are written before InitDataBase runs, so they stay saved even if the run itself fails.
    ''' </summary>
    Private Sub cmdInitDataBase_Click(sender As Object, e As EventArgs) Handles cmdInitDataBase.Click
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AktivateUserManagement", IIf(chkAktivateUserManagement.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokuments", IIf(chkClearDokuments.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokumentsDataBase", IIf(chkClearDokumentsDataBase.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportStammdatenFromFile", IIf(chkImportStammdatenFromFile.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserFromDataBase", IIf(chkUseUserFromDataBase.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserSQLFromDataBase", IIf(chkUseUserSQLFromDataBase.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StammdatenFile", txtStammdatenFile.Value.Trim)

        Me.InitDataBase()

    End Sub

    ''' <summary>
    ''' Empties each table in the fixed list that exists on oCnn, one table at a time in list order,
    ''' and skips names the database does not have.
    ''' </summary>
    Private Sub InitDataBase_ClearTables(oCnn As Object)

        Dim sTables As New List(Of String)
        Dim sSQL As String

        ' The list order is the clearing order; detail and mapping tables such as
        ' tblAufnahmeDetails, tblGeometrieDetails and tblUserLogin come before tblAufnahme,
        ' tblGeometrie and tblUser.
        sTables.Add("tblLockStatus")
        sTables.Add("tblAtlas")
        sTables.Add("tblAufnahmeDetails")
        sTables.Add("tblAufnahme")
        sTables.Add("tblBeobachterMapping")
        sTables.Add("tblBeobachterLizenzen")
        sTables.Add("tblBeobachter")
        sTables.Add("tblBriefe")
        sTables.Add("tblDatenGeometrie")
        sTables.Add("tblDatenLog")
        sTables.Add("tblDatenRaster")
        sTables.Add("tblDatenRegionen")
        sTables.Add("tblDatenZusatz")
        sTables.Add("tblDatenAnzahl")
        sTables.Add("tblDatenDuplikate")
        sTables.Add("tblDetails")
        sTables.Add("tblDaten")
        sTables.Add("tblDeletedRecords")
        sTables.Add("tblExporteMapping")
        sTables.Add("tblExporte")
        sTables.Add("tblErrorLog")
        sTables.Add("tblFFHBewertung")
        sTables.Add("tblFFHLRTBewertungArten")
        sTables.Add("tblFFHLRTBewertung")
        sTables.Add("tblFilesMapping")
        sTables.Add("tblFiles")
        sTables.Add("tblGeometrieTimeLine")
        sTables.Add("tblGeometrieShapeData")
        sTables.Add("tblGeometrieRegionMapping")
        sTables.Add("tblGeometrieOrtstypen")
        sTables.Add("tblGeometrieGeometrie")
        sTables.Add("tblGeometrieDetails")
        sTables.Add("tblGeometrieJournal")
        sTables.Add("tblGeometrie")
        sTables.Add("tblHerkunft")
        sTables.Add("tblImporte")
        sTables.Add("tblKorrekturElemente")
        sTables.Add("tblKorrekturInformationen")
        sTables.Add("tblLiteraturMapping")
        sTables.Add("tblLiteratur")
        sTables.Add("tblLog")
        sTables.Add("tblMonitoringDaten")
        sTables.Add("tblNestVerweise")
        sTables.Add("tblProtokoll")
        sTables.Add("tblRegionen")
        sTables.Add("tblRingausgabe")
        sTables.Add("tblRinge")
        sTables.Add("tblRingnummerAlias")
        sTables.Add("tblRingnummerHistory")
        sTables.Add("tblRingserien")
        sTables.Add("tblSammlung")
        sTables.Add("tblSpezielleArtengruppen")
        sTables.Add("tblSysParameter")
        sTables.Add("tblTempFilter")
        sTables.Add("tblTempFilterOrte")
        sTables.Add("tblTextbausteine")
        sTables.Add("tblTrash")
        sTables.Add("tblUserSettings")
        sTables.Add("tblUserSQL")
        sTables.Add("tblUserLog")
        sTables.Add("tblUserLogin")
        sTables.Add("tblUserMaps")
        sTables.Add("tblUser")
        sTables.Add("tblWorkerItems")

        ' The maximum counts all 64 listed names, but PerformStep is reached only for tables that
        ' exist, so with 3 names missing from the database the bar ends at 61 of 64.
        With Progress
            .Minimum = 0
            .Maximum = sTables.Count
            .Step = 1
            .Value = 0
        End With

        For Each sTable In sTables

            ' The label names the table before the existence check, so a skipped table still shows
            ' briefly.
            lblProgress.Text = "Leere Tabelle: " & sTable
            lblProgress.Refresh()

            If Not _App.NetObjects.Access.ExistTable(oCnn, sTable, Nothing, False) Then
                Continue For
            End If

            ' Both sides are lower-cased, so the match does not depend on how a table name is
            ' cased in the list.
            Select Case sTable.ToLower

                ' The two empty cases keep tblAufnahme and tblGeometrie out of TRUNCATE; those two
                ' tables are emptied only by the DeleteRows call below.
                Case "tblAufnahme".ToLower

                Case "tblGeometrie".ToLower

                Case Else
                    'Hier wird probiert, die Tabelle "richtig" zu leeren
                    sSQL = "TRUNCATE TABLE " & sTable
                    _App.NetObjects.Access.Execute(oCnn, sSQL, _App.Database.CommandTimeOut, Nothing, False)

            End Select

            'Hier wird, falls das Leeren über SQL nicht möglich, die daten satzweise gelöscht
            _App.NetObjects.Access.DeleteRows(oCnn, sTable, "", 500, 0, Nothing, Nothing, False, True, False)

            Progress.PerformStep()

        Next

    End Sub

    ''' <summary>
    ''' Copies every row of tblUserSQL, read through _App.Database rather than oCnn, into tblUserSQL
    ''' over oCnn, numbering ID_SQL from 1 in the order the rows are returned. The source ID_SQL is
    ''' selected but not written; rows with IDs 7, 12 and 40 are inserted as 1, 2 and 3.
    ''' </summary>
    Private Sub InitDataBase_ImportUserSQLs(oCnn As Object)

        Dim dDataset As DataSet

        Dim sSQL As New Text.StringBuilder

        Dim lCount As Integer = 0

        dDataset = _App.Database.GetDataset("SELECT ID_SQL AS ID_SQL, ID_User AS ID_User, ID_TableType AS ID_TableType, SQLName AS SQLName, Description AS Description, SQLStatement AS SQLStatement" &
                                            " FROM tblUserSQL")

        ' An empty source ends the method before the bar is reset or any Oracle CLOB call runs, so
        ' nothing at all is written.
        If dDataset.Tables(0).Rows.Count = 0 Then
            Exit Sub
        ElseIf dDataset.Tables(0).Rows.Count = 1 Then
            lblProgress.Text = "Übernehme Benutzer-SQLs aus aktueller Datenbank (1 Benutzer-SQL)"
        Else
            ' The singular text is used for exactly one row; larger counts are formatted by
            ' FormatTausendertrennzeichen.
            lblProgress.Text = "Übernehme Benutzer-SQLs aus aktueller Datenbank (" & clsGlobalFunctions.FormatTausendertrennzeichen(dDataset.Tables(0).Rows.Count) & " Benutzer-SQLs)"
        End If
        lblProgress.Refresh()
        ' DoEvents lets the form repaint the label and bar while the loop below keeps the UI
        ' thread busy.
        Application.DoEvents()

        With Progress
            .Minimum = 0
            .Maximum = dDataset.Tables(0).Rows.Count
            .Step = 1
            .Value = 0
        End With

		' On Oracle the CLOB helper runs once here and once after the loop; both calls use the
		' application's own connection and transaction, not oCnn. The call after the loop comes
		' once every row has been inserted.
		Select Case _App.Database.DBMS
			Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
				_App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
		End Select

        For Each dRow As DataRow In dDataset.Tables(0).Rows

            ' lCount is both the progress count and the new ID_SQL, so the CLOB keys built from it
            ' match the row inserted in this same pass.
            lCount += 1

            ' NZ turns database nulls into an empty string here and into 0 for the two ID columns
            ' below, so no NULL is written into the new rows.
            Dim sDescription As String = clsGlobalFunctions.NZ(dRow.Item("Description"), "")
            Dim sSQLStatement As String = clsGlobalFunctions.NZ(dRow.Item("SQLStatement"), "")

            ' On Oracle, texts over 4000 characters are inserted cut to their first 4000. The full text is
            ' queued for a CLOB update keyed by the new ID_SQL. For example, a 5000-character text
            ' is inserted with 4000 characters and the queued update carries all 5000.
            If _App.Database.DBMS = Enums.eDBMS.eOracle AndAlso sDescription.Length > 4000 Then
                _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "Description", sDescription, "ID_SQL=" & lCount)
                sDescription = sDescription.Substring(0, 4000)
            End If

            If _App.Database.DBMS = Enums.eDBMS.eOracle AndAlso sSQLStatement.Length > 4000 Then
                _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "SQLStatement", sSQLStatement, "ID_SQL=" & lCount)
                sSQLStatement = sSQLStatement.Substring(0, 4000)
            End If

			' The builder is shared across rows and must be cleared first, or each INSERT would
			' still carry the previous row's text.
			sSQL.Clear()

            sSQL.Append("INSERT INTO tblUserSQL (")
            sSQL.Append("ID_SQL,ID_User,ID_TableType,SQLName,Description,SQLStatement")
            sSQL.Append(") VALUES (")
            ' ID_SQL is written as the bare counter while the other columns go through
            ' FormatValue; SQLStatement alone is formatted with a different seventh argument than
            ' the other text values.
            sSQL.Append(lCount & "," &
                        clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(dRow.Item("ID_User"), 0), True, True, "", Nothing, False, False, False) & "," &
                        clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(dRow.Item("ID_TableType"), 0), True, True, "", Nothing, False, False, False) & ",")
			sSQL.Append(clsGlobalFunctions.FormatValue(clsGlobalFunctions.NZ(dRow.Item("SQLName"), ""), True, True, "", Nothing, False, False, False) & "," &
						clsGlobalFunctions.FormatValue(sDescription, True, True, "", Nothing, False, False, False) & "," &
						clsGlobalFunctions.FormatValue(sSQLStatement, True, True, "", Nothing, False, True, False))
			sSQL.Append(")")

			' Each row goes to oCnn in its own Execute call.
			Call _App.NetObjects.Access.Execute(oCnn, sSQL.ToString, _App.Database.CommandTimeOut, Nothing, False)

			Progress.PerformStep()
            ' Repaints the bar after each row so progress stays visible during a long copy.
            Application.DoEvents()

        Next dRow

		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eOracle
				_App.NetObjects.Functions.OracleUpdateCLOB_DoWork(_App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
		End Select

	End Sub

	''' <summary>
	''' Inserts one administrator row into tblUser with ID_User 1, login "Admin" and the MD5 hash of
	''' "admin" as password hash, then writes the rights columns one by one. Every update finds the
	''' row by the new GUID, formatted the same way as in the INSERT, so the insert has to run first
	''' or the updates match no row.
	''' </summary>
	Private Sub InitDataBase_CreateAdmin(oCnn As Object)

		Dim sSQL As New Text.StringBuilder
		Dim sGUID_Admin As String = ""

		' A fresh GUID is made on each call, so two calls give two rows that differ by GUID but
		' both carry ID_User 1.
		sGUID_Admin = System.Guid.NewGuid.ToString()

		sSQL.Clear()
		sSQL.Append("INSERT INTO tblUser (")
		sSQL.Append("GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,DomainUserHash,UserPasswordHash,UserSQL,")
		sSQL.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
		sSQL.Append(") VALUES (")
		' The values follow the column list in order: GUID, ID_User 1, user name and login, then
		' empty Abteilung, eMail and Telefon.
		sSQL.Append(clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True) & ",1,'Datenbankadministrator','Admin',")
		sSQL.Append("'','','',")
		' DomainUserHash stays empty and UserPasswordHash holds the hash of "admin".
		sSQL.Append("''," & clsGlobalFunctions.FormatValue(clsGlobalFunctions.MD5StringHash("admin", True), True, True, "", Nothing, False, False, False) & ",")
		' UserSQL stays empty and Flag_Service is 0; the three date columns each get the current
		' time, formatted for oCnn.
		sSQL.Append("'',0,")
		sSQL.Append(clsGlobalFunctions.FormatDate(Now, oCnn, False) & "," & clsGlobalFunctions.FormatDate(Now, oCnn, False) & "," & clsGlobalFunctions.FormatDate(Now, oCnn, False))
		sSQL.Append(")")
		Call _App.NetObjects.Access.Execute(oCnn, sSQL.ToString, _App.Database.CommandTimeOut, Nothing, False)

		' Each column is written as the text of its value turned into bytes by
		' TextStringToByteArray; UserGroup gets the string form of eUserGroup.DatenbankAdmin_4.
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UserGroup", clsGlobalFunctions.TextStringToByteArray(CType(eUserGroup.DatenbankAdmin_4, String)), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)

		' Flags read through GetUserGroupRightsData for the administrator group become "1" when it
		' returns True and "0" otherwise.
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Import", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.Import, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Export", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.Export, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "FFHMonitoring", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.FFHMonitoring, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		' MaxListe, NoFalse and CloudUser are fixed at "0", and SQLUpdate, SQLSelect and
		' DisableUserSQL at "1", whatever the group's defaults are.
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "MaxListe", clsGlobalFunctions.TextStringToByteArray("0"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoIntern", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.NoIntern, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoFalse", clsGlobalFunctions.TextStringToByteArray("0"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "OnlyProtect", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.OnlyProtected, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ChangePassword", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.ChangePWD, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "CloudUser", clsGlobalFunctions.TextStringToByteArray("0"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLUpdate", clsGlobalFunctions.TextStringToByteArray("1"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLSelect", clsGlobalFunctions.TextStringToByteArray("1"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)

		' UseHerkuenfte and ExportMBCS take the group's default value converted to a string, not a
		' "1" or "0" flag from IIf.
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseHerkuenfte", clsGlobalFunctions.TextStringToByteArray(CType(_App.User.GetUserGroupDefaultRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.UseHerkuenfte), String)), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableUserSQL", clsGlobalFunctions.TextStringToByteArray("1"), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableHerausgabe", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.DisableHerausgabe, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "EditKorrekturItems", clsGlobalFunctions.TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.EditKorrekturItems, True), "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		' UseLogin mirrors the user-management checkbox, the same one the click handler saves
		' under "AktivateUserManagement".
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin", clsGlobalFunctions.TextStringToByteArray(IIf(chkAktivateUserManagement.Checked, "1", "0")), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)
		_App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ExportMBCS", clsGlobalFunctions.TextStringToByteArray(CType(_App.User.GetUserGroupDefaultRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.ExportMBCS), String)), "GUID_User=" & clsGlobalFunctions.FormatGUID(sGUID_Admin, oCnn, ",", True), 0, oCnn, "", True)

	End Sub

End Class
