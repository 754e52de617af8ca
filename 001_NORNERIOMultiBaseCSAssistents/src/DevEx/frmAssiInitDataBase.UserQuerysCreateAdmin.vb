' Seeds a newly initialised target database reached through oCnn. One routine inserts a built-in
' administrator row into tblUser and sets its rights column by column, and another copies the
' saved queries of the current database into tblUserQuerys. The two share _AdminUserID:
' InitDataBase_CreateAdmin sets it to 1, the ID_User it inserts, and the import then looks up that
' ID_User in the target to find the owner for queries whose user is missing there. A third routine
' reads the non-deleted users of the current database as clsQuellBenutzer entries, and small
' shared helpers turn source values into SQL literals.
Imports System.Text
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Namespace DevEx
Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Kopie der Datenbank-Funktionen"

    ''' <summary>
    ''' Inserts every usable row of the first table of oDataset into tblUserQuerys on oCnn, reading
    ''' the columns GUID_Query, GUID_User, QueryName, Description, QueryDefinition, Flag_Shared,
    ''' Date_Create and Date_Changed, and reports progress on lblProgress and Progress.
    ''' </summary>
    Private Sub InitDataBase_ImportUserQuerys(oCnn As Object, oDataset As DataSet)


        ' No dataset, no table or no rows only adds a message and returns before the label or
        ' progress bar are touched.
        If oDataset Is Nothing OrElse oDataset.Tables.Count = 0 OrElse oDataset.Tables(0).Rows.Count = 0 Then
            lstResults.Items.Add("Keine gespeicherten Abfragen in der aktuellen Datenbank.")
            Exit Sub
        End If

        ' The target table is checked before any user lookup, so a database without tblUserQuerys
        ' gets no inserts at all.
        If Not _App.NetObjects.Access.ExistTable(oCnn, "tblUserQuerys", Nothing, False) Then
            lstResults.Items.Add("Die Zieldatenbank hat keine Tabelle für gespeicherte Abfragen (tblUserQuerys); sie wurden nicht übernommen.")
            Exit Sub
        End If

        Dim iQuerys As Integer = oDataset.Tables(0).Rows.Count

        ' A single query gets the singular wording; any other count goes through
        ' FormatTausendertrennzeichen.
        If iQuerys = 1 Then
            lblProgress.Text = "Übernehme gespeicherte Abfragen aus aktueller Datenbank (1 Abfrage)"
        Else
            lblProgress.Text = "Übernehme gespeicherte Abfragen aus aktueller Datenbank (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(iQuerys) & " Abfragen)"
        End If

        ' The label is repainted and pending messages are handled before the loop keeps the UI
        ' thread busy.
        lblProgress.Refresh() : Application.DoEvents()

        ' The range equals the row count, and every row, skipped or inserted, calls PerformStep
        ' once, so the bar ends at Maximum.
        With Progress
            .Properties.Minimum = 0
            .Properties.Maximum = iQuerys
            .Properties.Step = 1
            .Position = 0
        End With


        ' Holds the GUIDs of users that exist in the target, normalised with FormatGUID_Std and
        ' compared without case, so they match query owners normalised the same way.
        Dim NewUserIDs As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        ' Stays empty if no target user has ID_User equal to _AdminUserID; orphaned queries then
        ' receive this value and meet the GUID_Empty check in the loop.
        Dim AdminUserID As String = ""

        ' User-Tabelle einlesen, um die vergebene GUIDs zu kennen
        Dim dtUser As DataSet = _App.NetObjects.Access.GetDataSet(oCnn, "SELECT GUID_User AS GUID_User, ID_User AS ID_User FROM tblUser", _App.Database.CommandTimeOut, False, Nothing, True, 0)

        ' A missing result leaves NewUserIDs empty, so every query owner falls back to
        ' AdminUserID.
        If Not dtUser Is Nothing AndAlso dtUser.Tables.Count > 0 Then
            For Each row As DataRow In dtUser.Tables(0).Rows
                Dim NewUserID As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(row.Item("GUID_User"), "").ToString)

                If GUID_Empty(NewUserID) Then Continue For

                NewUserIDs.Add(NewUserID)

                ' Die ID_User der GUIDs ist ebenfalls gespeichert, bei der die Benutzergruppe
                ' Datenbankadministrator zugewiesen ist.
                If CInt(NZ(row.Item("ID_User"), 0)) = _AdminUserID Then AdminUserID = NewUserID
            Next
        End If

        ' The DBMS type decides the text prefix in AbfrageText and whether the two long text
        ' columns are written after the insert.
        Dim ezDBMS As eDBMS = _App.NetObjects.Access.DBMS(oCnn)
        Dim bIsOracle As Boolean = ezDBMS = eDBMS.eOracle

        ' One builder is reused for all rows and cleared at the start of each one.
        Dim sCommand As New StringBuilder

        For Each row As DataRow In oDataset.Tables(0).Rows
            Dim GUID_Query As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(row.Item("GUID_Query"), "").ToString)
            Dim GUID_User As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(row.Item("GUID_User"), "").ToString)

            ' Owner remapping: a query whose GUID_User is not among the target's users is
            ' reassigned to the administrator found above.
            If Not NewUserIDs.Contains(GUID_User) Then
                GUID_User = AdminUserID
            End If

            ' A query without its own GUID, or without an owner after remapping, is not inserted
            ' but still advances the progress bar.
            If GUID_Empty(GUID_Query) OrElse GUID_Empty(GUID_User) Then
                Progress.PerformStep()
                Continue For
            End If

            Dim Description As String = NZ(row.Item("Description"), "").ToString
            Dim QueryDefinition As String = NZ(row.Item("QueryDefinition"), "").ToString

            sCommand.Clear()
            ' The column order here must match the order of the values appended in the next four
            ' statements.
            sCommand.Append("INSERT INTO tblUserQuerys (GUID_Query,GUID_User,QueryName,Description,QueryDefinition,Flag_Shared,Date_Create,Date_Changed) VALUES (")
            sCommand.Append(FormatGUID(GUID_Query, oCnn, ",", True) & "," & FormatGUID(GUID_User, oCnn, ",", True) & "," & AbfrageText(NZ(row.Item("QueryName"), "").ToString, ezDBMS) & ",")
            ' On Oracle both long text columns are inserted as NULL and filled after the insert;
            ' other systems get them as quoted literals directly.
            sCommand.Append((If(bIsOracle, "NULL", AbfrageText(Description, ezDBMS))) & "," & (If(bIsOracle, "NULL", AbfrageText(QueryDefinition, ezDBMS))) & ",")
            ' Flag_Shared is reduced to a Boolean by AbfrageFlag and then written in the target's
            ' Boolean format.
            sCommand.Append(CStr(FormatBoolean(AbfrageFlag(row.Item("Flag_Shared")), oCnn)) & ",")
            sCommand.Append(AbfrageDatum(row.Item("Date_Create"), oCnn) & "," & AbfrageDatum(row.Item("Date_Changed"), oCnn) & ")")

            ' The CLOB writes run only on Oracle and only when Execute reports at least one
            ' affected row. Description is trimmed here as AbfrageText would trim it, while
            ' QueryDefinition is passed as read.
            If _App.NetObjects.Access.Execute(oCnn, sCommand.ToString, _App.Database.CommandTimeOut, Nothing, False) > 0 AndAlso bIsOracle Then
                ' The criterion finds the row just inserted by its query GUID.
                Dim sCriterionV2 As String = "GUID_Query=" & FormatGUID(GUID_Query, oCnn, ",", True)
                _App.NetObjects.Access.UpdateTableCLOBItem(oCnn, "tblUserQuerys", "Description", Description.Trim, sCriterionV2, _App.Database.CommandTimeOut, Nothing, "")
                _App.NetObjects.Access.UpdateTableCLOBItem(oCnn, "tblUserQuerys", "QueryDefinition", QueryDefinition, sCriterionV2, _App.Database.CommandTimeOut, Nothing, "")
            End If

            ' Message handling after each row keeps the form responsive during long imports.
            Progress.PerformStep() : Application.DoEvents()
        Next
    End Sub


    ''' <summary>
    ''' Builds an SQL text literal. Nothing becomes "", null characters are removed and the text is
    ''' trimmed, and empty text yields an unquoted NULL. Example: " O'Brien " on SQL Server gives
    ''' N'O''Brien', and on any other system not listed gives 'O''Brien'.
    ''' </summary>
    Private Shared Function AbfrageText(Wert As String, DBMS As eDBMS) As String

        Dim s As String = (Wert & "").Replace(vbNullChar, "").Trim()

        If s = "" Then
            AbfrageText = "NULL"
            Exit Function
        End If

        Select Case DBMS
            Case eDBMS.eSQLServer, eDBMS.eOracle
                AbfrageText = "N'" & s.Replace("'", "''") & "'"
            Case Else
                AbfrageText = "'" & s.Replace("'", "''") & "'"
        End Select
    End Function

    ''' <summary>
    ''' Reads a flag column. Nothing and DBNull give False, and a Boolean is returned as is.
    ''' Anything else is parsed as a Decimal in the current culture and is True only when non-zero:
    ''' "-1" gives True, while "0" and "abc" give False.
    ''' </summary>
    Private Shared Function AbfrageFlag(Wert As Object) As Boolean

        If Wert Is Nothing OrElse Wert Is DBNull.Value Then
            AbfrageFlag = False
            Exit Function
        End If

        If TypeOf Wert Is Boolean Then
            AbfrageFlag = CBool(Wert)
            Exit Function
        End If

        Dim Zahl As Decimal
        AbfrageFlag = Decimal.TryParse(Wert.ToString(), Zahl) AndAlso Decimal.Compare(Zahl, Decimal.Zero) <> 0
    End Function

    ''' <summary>
    ''' Returns the value as a formatted date for oCnn; Nothing, DBNull or anything IsDate rejects
    ''' is replaced by the current time, so the insert never gets an empty date.
    ''' </summary>
    Private Shared Function AbfrageDatum(Wert As Object, oCnn As Object) As String

        If Wert Is Nothing OrElse Wert Is DBNull.Value OrElse Not IsDate(Wert) Then
            AbfrageDatum = FormatDate(Now(), oCnn, True)
        Else
            AbfrageDatum = FormatDate(CDate(Wert), oCnn, True)
        End If

    End Function

#End Region

#Region "Kopie Assistent-Code"

    ''' <summary>
    ''' Inserts the administrator row with a new GUID and ID_User 1, then writes each group and
    ''' rights column into it with a separate binary update located by that GUID. It must run before
    ''' InitDataBase_ImportUserQuerys, which depends on _AdminUserID.
    ''' </summary>
    Private Sub InitDataBase_CreateAdmin(oCnn As Object)
        Dim Command As New StringBuilder
        Dim AdminUserGUID As String = ""

        ' _AdminUserID = 1 matches the literal ID_User 1 in the VALUES list below.
        _UserIDZuordnung.Clear() : _AdminUserID = 1

        AdminUserGUID = System.Guid.NewGuid.ToString


        Command.Clear()
        Command.Append("INSERT INTO tblUser (")
        ' Values follow this order: GUID, 1, UserName, Login, three empty contact fields, empty
        ' DomainUserHash, password hash, empty UserSQL, Flag_Service 0 and three timestamps.
        Command.Append("GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,DomainUserHash,UserPasswordHash,UserSQL,")
        Command.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
        Command.Append(") VALUES (")
        Command.Append(FormatGUID(AdminUserGUID, oCnn, ",", True) & ",1,'Datenbankadministrator','Admin',")
        Command.Append("'','','',")
        ' The password hash column gets the result of MD5StringHash for a fixed literal, turned
        ' into an SQL value by FormatValue.
        Command.Append("''," & FormatValue(MD5StringHash("admin", True), True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
        Command.Append("'',0,")
        Command.Append(FormatDate(Now(), oCnn, False) & "," & FormatDate(Now(), oCnn, False) & "," & FormatDate(Now(), oCnn, False))
        Command.Append(")")

        ' The affected row count is not read; every later update relies on AdminUserGUID to find
        ' the row.
        _App.NetObjects.Access.Execute(oCnn, Command.ToString, _App.Database.CommandTimeOut, Nothing, False)


        ' The user group is stored as the text of the enum's numeric value, converted to bytes by
        ' TextStringToByteArray.
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UserGroup", _
                                                     TextStringToByteArray(CStr(eUserGroup.DatenbankAdmin_4)), "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        ' Rights with a Boolean default for DatenbankAdmin_4 are written as the text "1" or "0";
        ' Export, FFHMonitoring, NoIntern, OnlyProtect, ChangePassword, DisableHerausgabe and
        ' EditKorrekturItems follow the same pattern.
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Import", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.Import, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), 0, oCnn, "", True)

        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Export", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.Export, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), 0, oCnn, "", True)

        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "FFHMonitoring", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.FFHMonitoring, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        ' MaxListe, NoFalse and CloudUser are fixed at "0" instead of coming from the group
        ' defaults.
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "MaxListe", _
                                                     TextStringToByteArray("0"), "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoIntern", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.NoIntern, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoFalse", _
                                                     TextStringToByteArray("0"), "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "OnlyProtect", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.OnlyProtected, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ChangePassword", _
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.ChangePWD, True), "1", "0")), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "CloudUser", _
                                                     TextStringToByteArray("0"), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)


        ' SQLUpdate, SQLSelect and DisableUserSQL are fixed at "1" for this account.
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLUpdate", _
                                                     TextStringToByteArray("1"), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLSelect", _
                                                     TextStringToByteArray("1"), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        ' UseHerkuenfte, like ExportMBCS, stores the group's default data string unchanged instead
        ' of a "1"/"0" mapping.
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseHerkuenfte",
                                                     TextStringToByteArray(_App.User.GetUserGroupDefaultRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.UseHerkuenfte)),
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableUserSQL",
                                                     TextStringToByteArray("1"), _
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableHerausgabe",
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.DisableHerausgabe, True), "1", "0")),
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "EditKorrekturItems",
                                                     TextStringToByteArray(IIf(_App.User.GetUserGroupRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.EditKorrekturItems, True), "1", "0")),
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        ' Benutzerverwaltung aktivieren, wenn ausgewählt
        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin",
                                                     TextStringToByteArray(IIf(chkAktivateUserManagement.Checked, "1", "0")),
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)

        _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ExportMBCS",
                                                     TextStringToByteArray(_App.User.GetUserGroupDefaultRightsData(eUserGroup.DatenbankAdmin_4, eUserGroupDefaultData.ExportMBCS)),
                                                     "GUID_User=" & FormatGUID(AdminUserGUID, oCnn, ",", True), _
                                                     0, oCnn, "", True)
    End Sub


    ''' <summary>
    ''' Reads the non-deleted users of the current application database, not oCnn, in ID_User order.
    ''' For each one it returns its GUID, its old ID and a clsUser built from the GUID; no rows give
    ''' an empty list.
    ''' </summary>
    Private Function QuellBenutzerLaden() As List(Of clsQuellBenutzer)
        Dim UserList As New List(Of clsQuellBenutzer)

        ' The GUID is returned as stored, without the FormatGUID_Std normalisation used during the
        ' query import.
        Dim dtUser As DataSet = _App.Database.GetDataset("SELECT GUID_User AS GUID_User, ID_User AS ID_User FROM tblUser WHERE Flag_Deleted=0 ORDER BY ID_User")
        For Each tRows As DataRow In dtUser.Tables(0).Rows

            ' GUID-User aus Quelle lesen: der User wird auf GUID-Basis gelesen, um 
            ' gleiche Daten sicher anzuhängen. Probleme könnten entstehen, wenn zwei unterschiedliche
            ' Datenquellen Users unterschiedlicher Bedeutung mit gleicher GUID-User hätten. Dies wäre
            ' aber nur der Fall, wenn die Datenbasis unterschiedlich migriert worden ist UND
            ' anschließend zusammengelegt werden soll.
            Dim GUID_User As String = NZ(tRows.Item("GUID_User"), "").ToString

            ' Users without a usable GUID are left out of the list.
            If GUID_Empty(GUID_User) Then Continue For


            ' A NULL ID_User is stored as 0 in IDUserAlt.
            UserList.Add(New clsQuellBenutzer With {
                     .GUID_User = GUID_User,
                     .IDUserAlt = CInt(NZ(tRows.Item("ID_User"), 0)),
                     .User = New BaseClasses.clsUser(_App, GUID_User)
                     })

        Next

        QuellBenutzerLaden = UserList
    End Function

#End Region
End Class
End Namespace
