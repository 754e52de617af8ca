' Runs the steps of a database-initialization wizard that empties one or more checked target
' databases and can carry data over from the database the application is using now. When the user
' leaves the database selection page, each target is checked by opening a connection to it, and
' any document directory it names is collected into _DocumentPaths. Leaving the options page
' checks the master-data file and fills lstWorkItems with a summary of the planned actions, so the
' selection page must be passed before that summary can list database directories. The start
' button saves every option to the registry and then calls InitDataBase. The private helpers empty
' tables, remove users and load or insert user SQLs, using _UserIDZuordnung and _AdminUserID to
' map users.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx

  Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Form-Ereignisse"

    ''' <summary>
    ''' Checks the page the user is leaving; setting e.Cancel to True keeps the wizard on that page,
    ''' so each failed check shows a message and returns at once.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
      Dim pResult As Integer = 0
      Dim oCnn As Object = Nothing
      Dim sPath As String = ""
      Dim oPaths As New List(Of String)

      Select Case WizardControl.SelectedPage.Name
        Case Page_SelectDataBase.Name
          ' At least one database must be checked, which also guarantees that txtDataBase holds an
          ' entry once the loop below finishes.
          If (AngehakteDatenbanken.Count = 0) Then
            _App.ShowMsgBox_Error("Keine Datenbank ausgewählt", "Bitte wählen Sie mindestens eine zu initialisierende Datenbank aus.")
            e.Cancel = True
            Exit Sub
          End If

          ' Both lists are rebuilt from the current selection each time the page is left, so going
          ' back and forward leaves no stale entries.
          txtDataBase.Clear()
          _DocumentPaths.Clear()
          For Each oItem In AngehakteDatenbanken()
            Try
              ' A connection failure cancels the step and asks the user to uncheck that database;
              ' the loop stops at the first database that fails.
              oCnn = _App.NetObjects.Access.ConnectDataBase_ConnectionString(oItem.Value, False)
            Catch ex As Exception
              _App.ShowMsgBox_Error("Keine Verbindung zur Datenbank", "Es konnte keine Verbindung zur Datenbank [" & oItem.Description & "] hergestellt werden." & vbNewLine & vbNewLine & ex.Message & vbNewLine & vbNewLine & "Bitte entfernen Sie diese Datenbank aus der Liste der zu initialisierenden Datenbanken.")
              e.Cancel = True
              Exit Sub
            End Try
            ' A Nothing connection with no exception is treated as an unsupported database system.
            If (oCnn Is Nothing) Then
              _App.ShowMsgBox_Error("Datenbank nicht unterstützt", "Die Datenbank [" & oItem.Description & "] kann mit diesem Assistenten nicht initialisiert werden. Unterstützt werden SQL Server, Oracle und PostgreSQL." & vbNewLine & vbNewLine & "Bitte entfernen Sie diese Datenbank aus der Liste der zu initialisierenden Datenbanken.")
              e.Cancel = True
              Exit Sub
            End If
            ' The database the application is working on must not be emptied, so its connection is
            ' closed and the step is cancelled.
            If (IstGeoeffneteDatenbank(oCnn) = True) Then
              _App.NetObjects.Access.CloseConnection(oCnn, True)
              _App.ShowMsgBox_Error("Datenbank wird verwendet", "Die Datenbank [" & oItem.Description & "] ist die Datenbank, mit der " & _App.Version.AppTitle & " gerade arbeitet. Sie kann hier nicht initialisiert werden." & vbNewLine & vbNewLine & "Bitte entfernen Sie diese Datenbank aus der Liste der zu initialisierenden Datenbanken.")
              e.Cancel = True
              Exit Sub
            End If

            ' A database is added to txtDataBase only after it has passed every check above.
            txtDataBase.AddItem(oItem.Value, oItem.Description)

            sPath = ""
            ' The document path is taken from the Wert column of the tblParameter row with
            ' ID_Parameter=57, only if that table and column exist; NZ turns a null into an empty
            ' string.
            If (_App.NetObjects.Access.ExistTable(oCnn, "tblParameter")) Then
              If (_App.NetObjects.Access.ExistField(oCnn, "tblParameter", "Wert")) Then
                sPath = NZ(_App.NetObjects.Access.DLookup(oCnn, "Wert", "tblParameter", "ID_Parameter=57", 30), "")
              End If
            End If
            ' An empty or missing directory fails Directory.Exists and adds nothing, and the
            ' Contains check keeps each trimmed path only once even when several databases share
            ' it.
            If (IO.Directory.Exists(sPath.Trim) = True) Then
              If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(_DocumentPaths, sPath.Trim) = False) Then _DocumentPaths.Add(sPath.Trim)
            End If

            _App.NetObjects.Access.CloseConnection(oCnn, True)
          Next oItem
          ' Every checked database got through to AddItem, or the step would have been cancelled,
          ' so Items(0) exists and becomes the preselected database.
          txtDataBase.Value = txtDataBase.Items(0).Tag

        Case Page_Optionen.Name
          ' The file is required only when importing master data from a file is checked.
          If (chkImportStammdatenFromFile.Checked = True) Then
            If (IO.File.Exists(txtStammdatenFile.Value.Trim) = False) Then
              _App.ShowMsgBox_Error("Stammdatendatei nicht gefunden", "Die angegebene Datei für die Stammdaten ist nicht vorhanden." & vbNewLine & vbNewLine & "Bitte wählen Sie eine gültige Datei für die Stammdaten aus.")
              e.Cancel = True
              Exit Sub
            End If
          End If

          ' The button caption uses the plural when more than one database is checked.
          If (AngehakteDatenbanken.Count > 1) Then cmdInitDataBase.Text = "Datenbanken initialisieren" Else cmdInitDataBase.Text = "Datenbank initialisieren"
          lstWorkItems.Items.Clear()
          For Each oItem In AngehakteDatenbanken()
            lstWorkItems.Items.Add("Datenbank leeren: " & oItem.Description)
          Next oItem
          If (chkImportStammdatenFromFile.Checked = True) Then lstWorkItems.Items.Add("Stammdaten werden übertragen aus: " & txtStammdatenFile.Value.Trim)
          If (chkUseUserFromDataBase.Checked = True) Then lstWorkItems.Items.Add("Benutzer werden übertragen")
          If (chkUseUserSQLFromDataBase.Checked = True) Then lstWorkItems.Items.Add("Benutzer-SQLs werden übertragen")
          If (chkUseUserQuerysFromDataBase.Checked = True) Then lstWorkItems.Items.Add("Gespeicherte Abfragen des Abfragegenerators werden übertragen")
          If (chkAktivateUserManagement.Checked = True) Then lstWorkItems.Items.Add("Benutzerverwaltung wird aktiviert")

          ' oPaths combines the collected database document directories with the application's
          ' picture directory, each only if its option is checked. A picture path equal to one of
          ' the database paths is listed once.
          If (chkClearDokumentsDataBase.Checked = True) Then
            For Each sItem As String In _DocumentPaths
              oPaths.Add(sItem)
            Next sItem
          End If

          If (chkClearDokuments.Checked = True) Then
            sPath = _App.Parameter.PicturePath.Value
            If (IO.Directory.Exists(sPath) = True) Then
              If (oPaths.Contains(sPath.Trim) = False) Then oPaths.Add(sPath.Trim)
            End If
          End If

          For Each sItem As String In oPaths
            lstWorkItems.Items.Add("Verzeichnis wird geleert: " & sItem)
          Next sItem

      End Select
    End Sub

    ''' <summary>
    ''' Lets the user pick the master-data source file, but only while the import option is checked.
    ''' </summary>
    Private Sub txtStammdatenFile_ButtonClick(Sender As Object) Handles txtStammdatenFile.ButtonClick
      Dim oDLG As OpenFileDialog = New OpenFileDialog
      Dim oInfo As IO.FileInfo
      Dim sPath As String = ""

      If (chkImportStammdatenFromFile.Checked = False) Then Exit Sub

      With oDLG
        ' The dialog opens in the folder of the last chosen file, which is stored in the registry;
        ' with no stored value, InitialDirectory stays empty.
        sPath = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", "")
        If (sPath <> "") Then
          oInfo = New IO.FileInfo(sPath)
          sPath = oInfo.DirectoryName
        End If
        .InitialDirectory = sPath
        .Filter = "MultiBaseCS Datenbanken (*.mbs;*.udl;*.xml)|*.mbs;*.udl;*.xml"
        .FilterIndex = 1
        .Title = "MultiBaseCS-Datenbank auswählen"
        .CheckPathExists = True
        .RestoreDirectory = False
        .CheckFileExists = True
        .Multiselect = False
        If (.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub

        sPath = .FileName
        If (sPath = "") Then Exit Sub

        ' The chosen path is stored so that the next dialog opens in its folder.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportFile", sPath)

        txtStammdatenFile.Value = sPath
      End With 'oDLG
    End Sub

    ''' <summary>
    ''' Each checkbox is stored as "1" or "0" under cRegistryName, along with the trimmed file path,
    ''' before InitDataBase runs.
    ''' </summary>
    Private Sub cmdInitDataBase_Click(sender As Object, e As EventArgs) Handles cmdInitDataBase.Click
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AktivateUserManagement", IIf(chkAktivateUserManagement.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokuments", IIf(chkClearDokuments.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokumentsDataBase", IIf(chkClearDokumentsDataBase.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportStammdatenFromFile", IIf(chkImportStammdatenFromFile.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserFromDataBase", IIf(chkUseUserFromDataBase.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserSQLFromDataBase", IIf(chkUseUserSQLFromDataBase.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserQuerysFromDataBase", IIf(chkUseUserQuerysFromDataBase.Checked = True, "1", "0"))
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "StammdatenFile", txtStammdatenFile.Value.Trim)

      InitDataBase()
    End Sub

#End Region

#Region "Private-Funktionen"

    ''' <summary>
    ''' Empties a fixed list of tables on the given connection in list order. Detail and mapping
    ''' tables come before the tables they are named after, for example tblAufnahmeDetails before
    ''' tblAufnahme and tblGeometrie last of the geometry tables.
    ''' </summary>
    Private Sub InitDataBase_ClearTables(oCnn As Object)
      Dim TableListe As New List(Of String)

      TableListe.Add("tblLockStatus")
      TableListe.Add("tblAtlas")
      TableListe.Add("tblAufnahmeDetails")
      TableListe.Add("tblAufnahme")
      TableListe.Add("tblBeobachterMapping")
      TableListe.Add("tblBeobachterLizenzen")
      TableListe.Add("tblBeobachter")
      TableListe.Add("tblBriefe")
      TableListe.Add("tblDatenGeometrie")
      TableListe.Add("tblDatenLog")
      TableListe.Add("tblDatenRaster")
      TableListe.Add("tblDatenRegionen")
      TableListe.Add("tblDatenWetter")
      TableListe.Add("tblDatenZusatz")
      TableListe.Add("tblDatenAnzahl")
      TableListe.Add("tblDatenDuplikate")
      TableListe.Add("tblDetails")
      TableListe.Add("tblDaten")
      TableListe.Add("tblDeletedRecords")
      TableListe.Add("tblExporteMapping")
      TableListe.Add("tblExporte")
      TableListe.Add("tblErrorLog")
      TableListe.Add("tblFFHBewertung")
      TableListe.Add("tblFFHLRTBewertungArten")
      TableListe.Add("tblFFHLRTBewertung")
      TableListe.Add("tblFilesMapping")
      TableListe.Add("tblFiles")
      TableListe.Add("tblGeometrieTimeLine")
      TableListe.Add("tblGeometrieShapeData")
      TableListe.Add("tblGeometrieRegionMapping")
      TableListe.Add("tblGeometrieOrtstypen")
      TableListe.Add("tblGeometrieGeometrie")
      TableListe.Add("tblGeometrieDetails")
      TableListe.Add("tblGeometrieJournal")
      TableListe.Add("tblGeometrie")
      TableListe.Add("tblHerkunft")
      TableListe.Add("tblImporte")
      TableListe.Add("tblKorrekturElemente")
      TableListe.Add("tblKorrekturInformationen")
      TableListe.Add("tblLiteraturMapping")
      TableListe.Add("tblLiteratur")
      TableListe.Add("tblLog")
      TableListe.Add("tblMonitoringDaten")
      TableListe.Add("tblNestVerweise")
      TableListe.Add("tblProtokoll")
      TableListe.Add("tblRegionen")
      TableListe.Add("tblRingausgabe")
      TableListe.Add("tblRinge")
      TableListe.Add("tblRingnummerAlias")
      TableListe.Add("tblRingnummerHistory")
      TableListe.Add("tblRingserien")
      TableListe.Add("tblSammlung")
      TableListe.Add("tblSpezielleArtengruppen")
      TableListe.Add("tblSysParameter")
      TableListe.Add("tblTempFilter")
      TableListe.Add("tblTempFilterOrte")
      TableListe.Add("tblTextbausteine")
      TableListe.Add("tblTrash")
      TableListe.Add("tblUserSettings")
      TableListe.Add("tblUserSQL")
      TableListe.Add("tblUserQuerys")
      TableListe.Add("tblUserLog")
      TableListe.Add("tblUserLogin")
      TableListe.Add("tblUserMaps")
      TableListe.Add("tblUser")
      TableListe.Add("tblWorkerItems")

      ' The progress maximum is the number of listed tables, but tables that do not exist are
      ' skipped without a step, so the bar can stop short of its maximum.
      With Progress
        .Properties.Minimum = 0
        .Properties.Maximum = TableListe.Count
        .Properties.Step = 1
        .Position = 0
      End With 'Progress

      For Each pTableName As String In TableListe
        lblProgress.Text = "Leere Tabelle: " & pTableName
        ' Refresh repaints the label right away, because the loop runs on the UI thread without
        ' yielding.
        lblProgress.Refresh()

        If (_App.NetObjects.Access.ExistTable(oCnn, pTableName) = False) Then
          Continue For
        End If

        ' tblAufnahme and tblGeometrie skip TRUNCATE TABLE. Every existing table, these two
        ' included, then has all its rows removed by DeleteRows with an empty criterion; tblDaten,
        ' for example, gets both TRUNCATE and DeleteRows, while tblAufnahme gets only DeleteRows.
        Select Case pTableName.ToLower
          Case "tblAufnahme".ToLower
          Case "tblGeometrie".ToLower
          Case Else
            _App.NetObjects.Access.Execute(oCnn, "TRUNCATE TABLE " & pTableName, _App.Database.CommandTimeOut)
        End Select

        _App.NetObjects.Access.DeleteRows(oCnn, pTableName, "")

        Progress.PerformStep()
      Next pTableName
    End Sub

    ''' <summary>
    ''' Removes all rows from tblUserLog and then from tblUser, skipping either table if it does not
    ''' exist.
    ''' </summary>
    Private Sub InitDataBase_ClearAdminCheck(oCnn As Object)
      For Each pTableName In {"tblUserLog", "tblUser"}
        If (_App.NetObjects.Access.ExistTable(oCnn, pTableName) = False) Then
          Continue For
        End If

        _App.NetObjects.Access.DeleteRows(oCnn, pTableName, "")
      Next pTableName
    End Sub

    ''' <summary>
    ''' Reads the user SQLs from the application's current database through _App.Database, not from
    ''' the target connection.
    ''' </summary>
    Private Function QuellBenutzerSQLsLaden() As DataSet
      Dim pSQL As String

      pSQL = "SELECT ID_SQL AS ID_SQL, ID_User AS ID_User, ID_TableType AS ID_TableType, SQLName AS SQLName, Description AS Description, SQLStatement AS SQLStatement FROM tblUserSQL"

      Return _App.Database.GetDataset(pSQL)
    End Function
    ''' <summary>
    ''' Inserts the source user SQLs into the target tblUserSQL. New IDs run 1, 2, 3 and so on in
    ''' row order, and the source ID_SQL values are not kept.
    ''' </summary>
    Private Sub InitDataBase_ImportUserSQLs(ByVal oCnn As Object, ByVal oDataset As DataSet)
      Dim sb As New System.Text.StringBuilder
      Dim pID As Integer = 0
      Dim pDescription As String
      Dim pSQLStatement As String

      ' An empty result leaves the target table untouched and skips the progress setup.
      If (oDataset.Tables(0).Rows.Count = 0) Then Exit Sub
      If (oDataset.Tables(0).Rows.Count = 1) Then
        lblProgress.Text = "Übernehme Benutzer-SQLs aus aktueller Datenbank (1 Benutzer-SQL)"
      Else
        lblProgress.Text = "Übernehme Benutzer-SQLs aus aktueller Datenbank (" & FormatTausendertrennzeichen(oDataset.Tables(0).Rows.Count) & " Benutzer-SQLs)"
      End If
      lblProgress.Refresh()
      ' DoEvents lets the label and progress bar repaint during the long insert loop.
      Application.DoEvents()

      With Progress
        .Properties.Minimum = 0
        .Properties.Maximum = oDataset.Tables(0).Rows.Count
        .Properties.Step = 1
        .Position = 0
      End With 'Progress

      ' On Oracle, any Description or SQLStatement longer than 4000 characters is cut to 4000 for
      ' the INSERT, and the full text is queued with OracleUpdateCLOB_Add for the row ID_SQL=pID.
      ' The DoWork call after the loop then applies the queued full texts. For example, a
      ' 5000-character statement is inserted with 4000 characters and the full 5000 are queued.
      Dim bOracle As Boolean = (_App.NetObjects.Access.DBMS(oCnn) = eDBMS.eOracle)
      If (bOracle = True) Then _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut)

      For Each pRow As DataRow In oDataset.Tables(0).Rows
        pID += 1
        pDescription = NZ(pRow.Item("Description"), "")
        pSQLStatement = NZ(pRow.Item("SQLStatement"), "")
        If (bOracle = True) Then
          If (pDescription.Length > 4000) Then
            _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "Description", pDescription, "ID_SQL=" & pID)
            pDescription = pDescription.Substring(0, 4000)
          End If
          If (pSQLStatement.Length > 4000) Then
            _App.NetObjects.Functions.OracleUpdateCLOB_Add("tblUserSQL", "SQLStatement", pSQLStatement, "ID_SQL=" & pID)
            pSQLStatement = pSQLStatement.Substring(0, 4000)
          End If
        End If

        Dim iUserID As Integer = NZ(pRow.Item("ID_User"), 0)
        ' The source user ID is looked up in _UserIDZuordnung and replaced by the mapped ID. An ID
        ' without a mapping falls back to _AdminUserID, so user 7 mapped to 3 becomes 3, while an
        ' unmapped user 9 becomes the admin.
        If (_UserIDZuordnung.TryGetValue(iUserID, iUserID) = False) Then
          iUserID = _AdminUserID
        End If

        sb.Clear()
        sb.Append("INSERT INTO tblUserSQL (")
        sb.Append("ID_SQL,ID_User,ID_TableType,SQLName,Description,SQLStatement")
        sb.Append(") VALUES (")
        ' The ID values are written directly into the SQL, while the text and type values go
        ' through FormatValue.
        sb.Append(pID & "," & iUserID & "," & FormatValue(NZ(pRow.Item("ID_TableType"), 0)) & ",")
        sb.Append(FormatValue(NZ(pRow.Item("SQLName"), "")) & "," & FormatValue(pDescription) & "," & FormatValue(pSQLStatement, , , , , , True))
        sb.Append(")")

        _App.NetObjects.Access.Execute(oCnn, sb.ToString, _App.Database.CommandTimeOut)

        Progress.PerformStep()
        Application.DoEvents()
      Next pRow

      If (bOracle = True) Then _App.NetObjects.Functions.OracleUpdateCLOB_DoWork(oCnn, _App.Database.CommandTimeOut)

    End Sub
    ''' <summary>
    ''' Returns Nothing when tblUserQuerys does not exist in the current database, so a caller must
    ''' check for Nothing before using the result.
    ''' </summary>
    Private Function QuellAbfragenLaden() As DataSet
      Dim pSQL As String

      If (_App.NetObjects.Access.ExistTable(_App.Database.OLEDBConnection, "tblUserQuerys", _App.Database.OLEDBTransaction) = False) Then Return Nothing

      pSQL = "SELECT GUID_Query AS GUID_Query, GUID_User AS GUID_User, QueryName AS QueryName, Description AS Description, QueryDefinition AS QueryDefinition, Flag_Shared AS Flag_Shared, Date_Create AS Date_Create, Date_Changed AS Date_Changed FROM tblUserQuerys"
      Return _App.Database.GetDataset(pSQL)
    End Function

#End Region

  End Class
End Namespace
