' Builds the target database for the setup assistant form. It copies non-deleted users from the
' application's current database into the target connection oCnn, and it checks or upgrades the
' table structure of a database reached by connection string. It also empties document folders and
' imports master-data rows from a chosen file into oCnn. Every routine reports through the same
' shared controls: Progress is reset with its own Minimum, Maximum and Step before each loop,
' lblProgress shows the current stage, and lstResults collects the error messages.
Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class frmAssiInitDataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Variablen/Eigenschaften"

#End Region

#Region "Importieren"

#Region "Benutzer"

    ''' <summary>
    ''' Copies each non-deleted user from _App.Database into the database behind oCnn in two stages.
    ''' A single INSERT writes the plain columns. Then one UpdateTableBinaryItem call per group or
    ''' right column stores that value as the bytes of a text string. ID_User is not taken from the
    ''' source; it is renumbered from 1 in read order.
    ''' </summary>
    Private Sub InitDataBase_ImportUser(ByVal oCnn As Object)

        Dim ds As DataSet
        Dim sb As New Text.StringBuilder
        Dim iCount As Integer = 0
        Dim sUserGUID As String = ""
        Dim oUser As NORNERIO.MultiBaseCS.BaseClasses.clsUser = Nothing

        ds = _App.Database.GetDataset("SELECT GUID_User AS GUID_User FROM tblUser WHERE Flag_Deleted=0")
        ' With no users found, the method returns before touching the label, the progress bar or
        ' the target.
        If (ds.Tables(0).Rows.Count = 0) Then Exit Sub

        'Fortschritt vorbereiten
        If (ds.Tables(0).Rows.Count = 1) Then
            lblProgress.Text = "Übernehme Benutzer aus aktueller Datenbank (1 Benutzer)"
        Else
            lblProgress.Text = "Übernehme Benutzer aus aktueller Datenbank (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(ds.Tables(0).Rows.Count) & " Benutzer)"
        End If
        lblProgress.Refresh()
        Application.DoEvents()
        ' Maximum equals the row count, and each copied user advances one step; rows skipped below
        ' for an empty GUID do not step the bar.
        With Progress
            .Minimum = 0
            .Maximum = ds.Tables(0).Rows.Count
            .Step = 1
            .Value = 0
        End With

        'Import durchführen
        For Each R As DataRow In ds.Tables(0).Rows
            ' NZ turns a DBNull GUID into "", so the empty-GUID check on the next line catches it
            ' and the row is skipped.
            sUserGUID = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(R("GUID_User"), "").ToString
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sUserGUID) Then Continue For
            ' One clsUser is created on the first valid row and then reused for later rows by
            ' assigning GUID_User; all values below are read from that object after the
            ' assignment.
            If (oUser Is Nothing) Then
                oUser = New NORNERIO.MultiBaseCS.BaseClasses.clsUser(_App, sUserGUID)
            Else
                oUser.GUID_User = sUserGUID
            End If
            ' iCount grows only for rows that pass the GUID check, which keeps the IDs gap-free:
            ' source rows with GUIDs A, empty and B get ID_User 1 and 2.
            iCount = iCount + 1

            'InsertBefehl für Benutzerdaten
            sb.Clear()
            sb.Append("INSERT INTO tblUser (")
            sb.Append("GUID_User,ID_User,UserName,Login,Abteilung,eMail,Telefon,DomainUserHash,UserPasswordHash,UserSQL,")
            sb.Append("Flag_Service,Date_Create,Date_Insert,Date_Changed")
            sb.Append(") VALUES (")
            ' The values must follow the column list above in the same order. The GUID and the
            ' dates are formatted through oCnn for the target connection, and text fields go
            ' through FormatValue.
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(oUser.GUID_User, oCnn, ",", True) & "," & iCount & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.UserName, True, True, "", Nothing, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.Login, True, True, "", Nothing, False, False, False) & ",")
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.Abteilung, True, True, "", Nothing, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.EMail, True, True, "", Nothing, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.Telefon, True, True, "", Nothing, False, False, False) & ",")
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.DomainUserHash, True, True, "", Nothing, False, False, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.PasswordHash, True, True, "", Nothing, False, False, False) & ",")
            ' The literal 0 is the Flag_Service value, so every copied user is written with
            ' Flag_Service 0 whatever the source held.
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(oUser.UserSQL, True, True, "", Nothing, False, False, False) & ",0,")
            sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oUser.Date_Create, oCnn, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oUser.Date_Insert, oCnn, False) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatDate(oUser.Date_Changed, oCnn, False))
            sb.Append(")")
            ' The statement runs on oCnn, not on _App.Database where the users were read. The row
            ' must exist before the updates that follow, because each of them finds it by
            ' GUID_User.
            _App.NetObjects.Access.Execute(oCnn, sb.ToString, _App.Database.CommandTimeOut, Nothing, False)

            'Benutzergruppe importieren
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UserGroup", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(oUser.UserGroup), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)

            'Benutzerrechte importieren
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Import", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.Import, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            ' Boolean rights are stored as the text "1" or "0" turned into bytes; for example,
            ' Export True becomes the bytes of "1". Every update locates the row with the same
            ' formatted GUID.
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "Export", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.Export, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "FFHMonitoring", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.FFHMonitoring, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            ' MaxListe is converted directly without the IIf mapping, so its own value is stored
            ' rather than a 1/0 flag; Herkunft_Mode below is handled the same way.
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "MaxListe", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(oUser.MaxListe), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoIntern", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.NoIntern, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "NoFalse", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.NoFalse, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "OnlyProtect", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.OnlyProtect, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            ' Column and property names differ here and in a few later calls: ChangePassword takes
            ' ChangePWD, UseHerkuenfte takes Herkunft_Mode, and DisableUserSQL takes
            ' CanDisableUserSQL.
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ChangePassword", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.ChangePWD, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            ' DomainUser alone is Base64-encoded with ToBase64 before the text is turned into
            ' bytes.
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DomainUser", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(NORNERIO.Standard.Components.clsGlobalFunctions.ToBase64(oUser.DomainUser)), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLUpdate", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.SQLUpdate, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "SQLSelect", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.SQLSelect, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseHerkuenfte", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(oUser.Herkunft_Mode), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableUserSQL", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.CanDisableUserSQL, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "DisableHerausgabe", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.CanDisableHerausgabe, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "EditKorrekturItems", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.EditKorrekturItems, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "ExportMBCS", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.ExportMBCS, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            ' UseLogin is written for every user here. For the admin login it is overwritten just
            ' below, so this call must stay before the admin check.
            _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(oUser.UseLogin, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)

            'Check ob Admin
            Dim sLogin As String = oUser.Login.Trim.ToLower
            ' The login is trimmed and lower-cased before the comparison, so " ADMIN " matches.
            ' For that user, the chkAktivateUserManagement checkbox decides UseLogin instead of
            ' the source value.
            If sLogin = "Admin".ToLower Then
                'Admin Benutzerverwaltung aktivieren
                _App.NetObjects.Access.UpdateTableBinaryItem(oCnn, "tblUser", "UseLogin", NORNERIO.Standard.Components.clsGlobalFunctions.TextStringToByteArray(IIf(chkAktivateUserManagement.Checked, "1", "0")), "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(sUserGUID, oCnn, ",", True), 0, oCnn, "", True)
            End If

            'Progress
            Progress.PerformStep()
            ' DoEvents after each user lets the form repaint the label and bar while the loop
            ' runs.
            Application.DoEvents()

        Next

    End Sub

#End Region

#End Region

#Region "Tabellenstruktur"

    ''' <summary>
    ''' Connects a new clsApplication to ConnectionString and runs CheckDataBase only when
    ''' MustUpdateDataBase reports an update is needed. It returns True when no update is needed or
    ''' when the update returns 1. It adds a message to lstResults and returns False when the
    ''' connection leaves error text or the update returns any other code.
    ''' </summary>
    Private Function InitDataBase_CheckTableVersion(ByVal ConnectionString As String) As Boolean

        Dim oApp As New NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Dim sErrString As String = ""
        Dim bImportData As Boolean = True
        Dim iRetVal As Integer = 0

        'Datenbankverbindung herstellen
        oApp.Database.ConnectDataBaseConnectionString(ConnectionString, sErrString, False, False, True)
        ' A connection failure is detected only through sErrString being non-blank after trimming;
        ' there is no other check on the connection.
        If (sErrString.Trim <> "") Then
            lstResults.Items.Add("FEHLER: Die Tabellenstruktur konnte nicht geprüft werden.")
            Return False
        End If

        If (oApp.Database.Version.MustUpdateDataBase()) Then

            lblProgress.Text = "Die Tabellenstruktur muss aktualisiert werden"
            lblProgress.Refresh()

            ' bImportData stays True only while TableVersion is 0 or less. A database that already
            ' has a version above 0 passes False as the third argument of CheckDataBase.
            If (oApp.Database.Version.Parameter.TableVersion > 0) Then bImportData = False

            lblProgress.Text = "Die Tabellenstruktur wird aktualisiert"
            ' Marquee is used because CheckDataBase reports no step count. On success the bar is
            ' switched back to Continuous and filled; on failure it stays in Marquee.
            Progress.Style = ProgressBarStyle.Marquee
            lblProgress.Refresh()
            iRetVal = oApp.Database.Version.CheckDataBase(True, False, bImportData, False)
            ' 1 is the only return code treated as success; any other value is shown in the error
            ' message.
            If (iRetVal = 1) Then
                lblProgress.Text = "Die Tabellenstruktur wurde aktualisiert"
                Progress.Style = ProgressBarStyle.Continuous
                Progress.Value = Progress.Maximum
                lblProgress.Refresh()
                Return True
            Else
                lstResults.Items.Add("FEHLER: Die Tabellenstruktur konnte nicht aktualisiert werden (Fehlercode: " & iRetVal & ")")
                Return False
            End If

        End If

        ' Reached when no update is required; the label and progress bar are left unchanged on
        ' this path.
        Return True

    End Function

#End Region

#Region "Dokumente/Dateien"

    ''' <summary>
    ''' Deletes every file under each folder in DocumentPath, including subfolders. It works in two
    ''' phases: all full names are collected first and deleted afterwards, so the search finishes
    ''' before any file is removed. Folders themselves are not deleted.
    ''' </summary>
    Private Sub InitDataBase_ClearDocuments(ByVal DocumentPath As List(Of String))

        Dim oSearch As NORNERIO.Standard.BaseClasses.clsFileSearch = Nothing
        Dim iCount As Integer = 0
        Dim alFiles As New List(Of String)

        'Dateien sammeln
        For Each sPath As String In DocumentPath

            ' Each folder gets its own recursive search with the "*.*" pattern, and its results
            ' are appended to one shared list.
            oSearch = New NORNERIO.Standard.BaseClasses.clsFileSearch(sPath, "*.*", "*")
            oSearch.IsSearchInSubDirectorys = True
            oSearch.Search(New DirectoryInfo(sPath), "*.*", Nothing)
            For Each oFI As FileInfo In oSearch.Files
                alFiles.Add(oFI.FullName)
            Next

        Next

        ' An empty DocumentPath, or folders with no files, end the method before the progress bar
        ' or label change.
        If (alFiles.Count = 0) Then Exit Sub

        'Fortschritt vorbereiten
        With Progress
            .Minimum = 0
            .Maximum = alFiles.Count
            .Step = 1
            .Value = 0
        End With

        If (alFiles.Count = 1) Then
            lblProgress.Text = "Leere Dokumentenverzeichnisse (1 Datei)"
        Else
            lblProgress.Text = "Leere Dokumentenverzeichnisse (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(alFiles.Count) & " Dateien)"
        End If
        lblProgress.Refresh()
        Application.DoEvents()

        For Each sFileName As String In alFiles
            ' The existence check skips names that are already gone. For example, a file listed
            ' twice because one folder in DocumentPath lies inside another is deleted only once,
            ' though the bar still steps for both entries.
            If (File.Exists(sFileName)) Then
                ' A file that cannot be deleted stays in place; the exception is discarded,
                ' nothing is reported, and the loop continues with the next file.
                Try
                    File.Delete(sFileName)
                Catch ex As Exception
                End Try
            End If
            Progress.PerformStep()
            iCount = iCount + 1
            ' DoEvents runs once per 11 files: iCount reaches 11, passes the check, and is reset
            ' to 0.
            If (iCount > 10) Then
                Application.DoEvents()
                iCount = 0
            End If
        Next

    End Sub

#End Region

#Region "Stammdaten importieren"

    ''' <summary>
    ''' Opens the master-data source named in txtStammdatenFile and copies the rows of
    ''' tblBeobachter, tblHerkunft, tblSammlung and tblAtlas into oCnn, in that order. Each table is
    ''' read twice: the first pass sums the row counts for the progress maximum, and the second pass
    ''' imports the rows. A missing file or a failed open adds a message to lstResults and stops the
    ''' import.
    ''' </summary>
    Private Sub InitDataBase_ImportStammdaten(ByVal oCnn As Object)

        Dim oDB As NORNERIO.MultiBaseCS.BaseClasses.clsDataBaseDataset = Nothing
        Dim alTables As New List(Of NORNERIO.MultiBaseCS.Tables.clsTables.eTables)
        Dim oTable As NORNERIO.MultiBaseCS.Tables.clsTable
        Dim dt As DataTable
        Dim iRecords As Integer = 0

        'Stammdaten (Datenbank) vorhanden
        If (Not File.Exists(txtStammdatenFile.Value.Trim)) Then
            lstResults.Items.Add("Die Datenbank mit den Stammdaten ist nicht vorhanden.")
            Exit Sub
        End If

        'Datenbank Öffnen
        Select Case Path.GetExtension(txtStammdatenFile.Value.Trim).Trim.ToLower
            Case ".xml"
                ' These calls fill oDB. For the XML path, the message shows that a False return
                ' also covers a checksum mismatch or a missing checksum file.
                If Not _App.NetObjects.Functions.SetImportDataBaseXML(_App, txtStammdatenFile.Value.Trim, oDB) Then
                    lstResults.Items.Add("Die Prüfsumme der Datei stimmt nicht mit dem Wert der Prüfsummendatei überein oder die Prüfsummendatei ist nicht vorhanden.")
                    Exit Sub
                End If
            Case Else
                If Not _App.NetObjects.Functions.SetImportDataBaseFile(_App, txtStammdatenFile.Value.Trim, True, Nothing, oDB, True, "") Then
                    lstResults.Items.Add("Die Datenbank mit den Stammdaten konnte nicht geöffnet werden.")
                    Exit Sub
                End If
        End Select

        'Tabellen öffnen
        alTables.Add(clsTables.eTables.tblBeobachter)
        ' The order of alTables fixes both the counting order and the import order.
        alTables.Add(clsTables.eTables.tblHerkunft)
        alTables.Add(clsTables.eTables.tblSammlung)
        alTables.Add(clsTables.eTables.tblAtlas)

        For Each t As NORNERIO.MultiBaseCS.Tables.clsTables.eTables In alTables
            oTable = New NORNERIO.MultiBaseCS.Tables.clsTable(t)
            dt = oDB.GetDataTable(oTable.TableName, "", "", Nothing)
            ' A table that comes back as Nothing or empty adds nothing to iRecords. The second
            ' pass applies the same two checks, so such a table is skipped there too.
            If (dt Is Nothing) Then Continue For
            If (dt.Rows.Count = 0) Then Continue For
            iRecords = iRecords + dt.Rows.Count
        Next

        'Fortschritt vorbereiten
        With Progress
            .Minimum = 0
            ' Maximum is the total across all four tables, e.g. 120 + 30 + 0 + 5 = 155, so the bar
            ' spans the whole import rather than one table.
            .Maximum = iRecords
            .Step = 1
            .Value = 0
        End With

        'Import der Datensätze
        For Each t As NORNERIO.MultiBaseCS.Tables.clsTables.eTables In alTables

            'Tabellen öffnen
            oTable = New NORNERIO.MultiBaseCS.Tables.clsTable(t)
            dt = oDB.GetDataTable(oTable.TableName, "", "", Nothing)
            If (dt Is Nothing) Then Continue For
            If (dt.Rows.Count = 0) Then Continue For

            'Fortschritt
            If (dt.Rows.Count = 1) Then
                lblProgress.Text = "Importiere Stammdaten aus Tabelle: " & oTable.TableName & " (1 Datensatz)"
            Else
                lblProgress.Text = "Importiere Stammdaten aus Tabelle: " & oTable.TableName & " (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(dt.Rows.Count) & " Datensätze)"
            End If
            lblProgress.Refresh()
            Application.DoEvents()

            'Importieren
            Select Case _App.NetObjects.Access.DBMS(oCnn)
                ' Both branches pass the connection, the table descriptor and the rows to
                ' InsertDataset_Insert_Bulk, so the DBMS reported for oCnn does not change the
                ' call made.
                Case Standard.BaseClasses.Enums.eDBMS.eSQLServer, Standard.BaseClasses.Enums.eDBMS.eSQLServer
                    InsertDataset_Insert_Bulk(oCnn, oTable, dt)
                    Continue For
                Case Else
                    InsertDataset_Insert_Bulk(oCnn, oTable, dt)
                    Continue For
            End Select

        Next

    End Sub

#End Region

End Class
