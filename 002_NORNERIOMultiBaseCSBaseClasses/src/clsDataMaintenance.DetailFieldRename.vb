' Maintenance jobs of the data-maintenance class, each run as a DoWork step that returns True when
' it finished, was skipped or found nothing to do. The two database jobs work through the shared
' DataBase connection and transaction: one recomputes Flag_DataValid in tblDatenZusatz, and the
' other carries bat ring numbers forward from tblRingnummerHistory into tblDaten and tblTrash. A
' third job lets the user pick a user-defined detail field and rename it in tblDetails in batches,
' then stamps the change date of the affected records. The remaining jobs open a project creator
' window or remove the Admin account after confirmation. Every database write here skips records
' whose GUID has a lock type above zero in tblLockStatus for entity 1, and progress goes through
' SetProgressData and the shared Progress object.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms
Imports System.Windows.Forms
Imports DevExpress.Utils.MVVM
Imports Microsoft.Samples
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication

Partial Public Class clsDataMaintenance


#Region "DoWork"

  ''' <summary>
  ''' Recomputes validity in three stages, and their order matters. First, every unlocked row with
  ''' flag 0 is set back to valid. Next, duplicate ring numbers are flagged invalid. Last, alias
  ''' help numbers are flagged invalid. The later stages only touch rows whose flag is 1, so they
  ''' rely on the reset having run first.
  ''' </summary>
  Private Function DoWork_BirdBase_Reset_DataValid() As Boolean

    Dim SqlQuery As New Text.StringBuilder()
    If Me.Exclude_BirdBase Then
      'Nicht bearbeitet da ausgeschlossen!
      Return True
    End If


    ' A cancel request returns True, so the caller treats this step as done rather than failed.
    If CancelRequested Then Return True

    Dim Timeout = DataBase.CommandTimeOut
    ' Enforces a minimum timeout for the long updates. For example, a configured 60 seconds
    ' becomes 180, while 300 stays 300.
    If Timeout < 180 Then Timeout = 180

    ' The count uses the same filter as the update below, so the progress maximum matches the rows
    ' written. When it is 0, the reset update is skipped entirely.
    Dim Anz = _App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDatenZusatz", "Flag_DataValid=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
    If Anz > 0 Then
      'Alle, welches sich nicht in Bearbeitung befinden als gültig festlegen
      SetProgressData("Berechnungsstatus wird zurückgesetzt... Bitte warten...", 0, Anz)
      System.Windows.Forms.Application.DoEvents()
      ' Sets the flag to the DBMS-specific true literal inside the shared transaction, reporting
      ' through Progress.
      _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDatenZusatz", "Flag_DataValid", FormatBoolean(True, DataBase.OLEDBConnection), "Flag_DataValid=0 AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 20000, Timeout, DataBase.OLEDBTransaction, Progress)
    End If

    'Aktualisiert neu berechnen (nur für die Klasse, welche nicht gesperrt ist)
    SqlQuery.Clear()
    ' The inner query groups valid rows by RingnummerText and keeps, per group, the smallest GUID,
    ' the row count and the highest lock type. The outer query keeps groups that have more than
    ' one row and no locked row. Example: three valid, unlocked rows with the same ring text give
    ' Anzahl 3, and only their MIN GUID is returned.
    SqlQuery.Append("SELECT A.GUID_Daten FROM (")
    SqlQuery.Append("SELECT MIN(tblDaten.GUID_Daten) AS GUID_Daten, COUNT(RingnummerText) AS Anzahl, MAX(tblLockStatus.ID_Locktype) AS ID_Locktype FROM tblDaten ")
    SqlQuery.Append("INNER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
    SqlQuery.Append("LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten = tblLockStatus.GUID_Item ")
    SqlQuery.Append("WHERE tblDatenZusatz.Flag_DataValid=1 GROUP BY RingnummerText) A ")
    SqlQuery.Append("WHERE A.Anzahl > 1 AND (ID_Locktype=0 OR ID_Locktype IS NULL)")
    Dim DataSet = DataBase.GetDataset(SqlQuery.ToString)
    SetProgressData("Berechnungsstatus wird neu gesetzt (Beobachtungen)... Bitte warten...", 0, DataSet.Tables(0).Rows.Count)

    'Alle bearbeitbaren suchen, welche gültige Daten haben (Duplikat), um diese als ungültig zu setzen (Dies besagt, dass es weitere Modelle geben muss, welche ebenfalls bearbeitbar sind)
    SqlQuery.Clear()
    ' Builds a comma-separated GUID list and runs the UPDATE whenever the list grows past
    ' MaxQueryLength or the last row is reached. Only the one GUID per duplicate group becomes
    ' invalid. When the query returned no rows, the loop never runs and nothing is updated.
    For X = 0 To DataSet.Tables(0).Rows.Count - 1
      If SqlQuery.Length > 0 Then SqlQuery.Append(",")
      SqlQuery.Append(FormatGUID(NZ(DataSet.Tables(0).Rows(X)("GUID_Daten"), "").ToString, DataBase.OLEDBConnection, ","))
      ' Because the test is >, a batch can exceed MaxQueryLength by up to one GUID before it is
      ' sent.
      If SqlQuery.Length > DataBase.MaxQueryLength Or X = DataSet.Tables(0).Rows.Count - 1 Then
        'Make update und clear querystring
        DataBase.Execute("UPDATE tblDatenZusatz SET Flag_DataValid=0 WHERE GUID_Daten IN (" & SqlQuery.ToString & ")")
        SqlQuery.Clear()
      End If
      If Progress IsNot Nothing Then Progress.PerformStep()
    Next

    'Aktualisiert auf ungültig setzen mit AliasTyp Hilfsnummer
    SqlQuery.Clear()
    ' Each of these three updates marks still-valid, unlocked rows invalid when they are tied to
    ' the alias types Hilfsnummer, Alt_Hilfsnummer or PrivatNNummer. This first one matches by
    ' GUID in tblRingnummerAlias.
    SqlQuery.Append("UPDATE tblDatenZusatz SET Flag_DataValid=0 WHERE Flag_DataValid=1 AND GUID_Daten IN ")
    SqlQuery.Append("(SELECT GUID_Daten FROM tblRingnummerAlias WHERE ID_AliasTyp IN (" & clsEnums.eAliasTyp.Hilfsnummer & "," & clsEnums.eAliasTyp.Alt_Hilfsnummer & "," & clsEnums.eAliasTyp.PrivatNNummer & ")) ")
    SqlQuery.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SqlQuery.ToString, Timeout, DataBase.OLEDBTransaction)

    SqlQuery.Clear()
    ' This update matches rows whose ring text equals an alias RNText.
    SqlQuery.Append("UPDATE tblDatenZusatz SET Flag_DataValid=0 WHERE Flag_DataValid=1 AND GUID_Daten IN ")
    SqlQuery.Append("(SELECT GUID_Daten FROM tblDaten WHERE RingnummerText IN ")
    SqlQuery.Append("(SELECT RNText FROM tblRingnummerAlias WHERE ID_AliasTyp IN (" & clsEnums.eAliasTyp.Hilfsnummer & "," & clsEnums.eAliasTyp.Alt_Hilfsnummer & "," & clsEnums.eAliasTyp.PrivatNNummer & "))) ")
    SqlQuery.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SqlQuery.ToString, Timeout, DataBase.OLEDBTransaction)

    SqlQuery.Clear()
    ' This update matches rows whose ring text equals an alias ARNText.
    SqlQuery.Append("UPDATE tblDatenZusatz SET Flag_DataValid=0 WHERE Flag_DataValid=1 AND GUID_Daten IN ")
    SqlQuery.Append("(SELECT GUID_Daten FROM tblDaten WHERE RingnummerText IN ")
    SqlQuery.Append("(SELECT ARNText FROM tblRingnummerAlias WHERE ID_AliasTyp IN (" & clsEnums.eAliasTyp.Hilfsnummer & "," & clsEnums.eAliasTyp.Alt_Hilfsnummer & "," & clsEnums.eAliasTyp.PrivatNNummer & "))) ")
    SqlQuery.Append("AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)")
    _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SqlQuery.ToString, Timeout, DataBase.OLEDBTransaction)

    Return True

  End Function

  ''' <summary>
  ''' Takes every history entry whose old bat ring number still occurs on a bat record (ID_AddIn
  ''' Fledermaus) in tblDaten. It writes the current number of the record that owns the history
  ''' entry onto all unlocked bat rows that still carry the old number, in both tblDaten and
  ''' tblTrash. It then clears their validity flag so validity is recomputed.
  ''' </summary>
  Private Function DoWork_BatBase_RingnummerHistory() As Boolean

    Dim DataSet1 As DataSet
    Dim DataSet2 As DataSet
    Dim SQLQuery As String
    Dim RingnummerOld As String
    Dim RingnummerNew As String
    Dim GUID_Daten As String

    ' Formatted once, so every row changed in this run receives the same Date_Changed value.
    Dim dts = FormatDate(Now, DataBase.OLEDBConnection)

    If Me.Exclude_BatBase Then
      'Nicht bearbeitet da ausgeschlossen!
      Return True
    End If

    If CancelRequested Then Return True

    'Bearbeiten wenn:
    '1) Es werden keine eigenen Geräte verwendet
    '2) Eingabe der Ringnummern über eine Liste
    'Im anderen Fall müssen die Daten manuell angepasst werden, da die Datenerfassung im verbleibenden Fall sehr komplex und unsicher ist.

    If WhereClause_BatBase.Trim() <> "" Then
      'Die Seriennummer ist als zusätzliches Kriterium definiert und wird in der Suche verwendet
      SQLQuery = "SELECT tblDaten.Ringnummer AS RingnummerNew, tblRingnummerHistory.* FROM tblRingnummerHistory INNER JOIN tblDaten ON tblRingnummerHistory.GUID_Daten=tblDaten.GUID_Daten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten " & _
        "WHERE tblRingnummerHistory.Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE tblDaten.ID_AddIn=" & clsEnums.eAddInType.Fledermaus & ") AND (" & WhereClause_BatBase & ")"
    Else
      ' tblDatenZusatz is joined in both branches, so the extra clause in the filtered branch can
      ' also refer to its columns.
      SQLQuery = "SELECT tblDaten.Ringnummer AS RingnummerNew, tblRingnummerHistory.* FROM tblRingnummerHistory INNER JOIN tblDaten ON tblRingnummerHistory.GUID_Daten=tblDaten.GUID_Daten LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten " & _
        "WHERE tblRingnummerHistory.Ringnummer IN (SELECT DISTINCT Ringnummer FROM tblDaten WHERE tblDaten.ID_AddIn=" & clsEnums.eAddInType.Fledermaus & ")"
    End If
    ' A Nothing result or an empty table returns True without logging anything.
    DataSet1 = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, SQLQuery, DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)
    If DataSet1 Is Nothing Then
      'Es gibt nichts zu bearbeiten
      Return True
    ElseIf DataSet1.Tables(0).Rows.Count = 0 Then
      'Es gibt nichts zu bearbeiten
      Return True
    Else
      'OK
      Select Case DataSet1.Tables(0).Rows.Count
        Case 1
          ' The log text switches between singular and plural based on the row count.
          RaiseEvent LogAction("DoWork_BatBase_RingnummerHistory: Start (" & DataSet1.Tables(0).Rows.Count & " Element zu bearbeiten)")
        Case Else
          RaiseEvent LogAction("DoWork_BatBase_RingnummerHistory: Start (" & DataSet1.Tables(0).Rows.Count & " Elemente zu bearbeiten)")
      End Select
      If Me.IsShowProgress And Progress IsNot Nothing Then
        ' Turns off the dialog's cancel option while progress is shown. The loop still asks for
        ' confirmation whenever a cancel click is registered.
        Progress.AllowCancel = False
      End If
      SetProgressData("Ringnummern werden neu organisiert... Bitte warten...", 0, DataSet1.Tables(0).Rows.Count, 0)
      System.Windows.Forms.Application.DoEvents()
      For Each DataRow1 As DataRow In DataSet1.Tables(0).Rows
        RingnummerOld = NZ(DataRow1("Ringnummer"), "").ToString
        RingnummerNew = NZ(DataRow1("RingnummerNew"), "").ToString
        ' Apostrophes in the old number are doubled for the SQL literal, so O'1 becomes 'O''1'.
        DataSet2 = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE Ringnummer='" & Replace(RingnummerOld, "'", "''") & "' AND ID_AddIn=" & clsEnums.eAddInType.Fledermaus & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)
        If Progress IsNot Nothing Then
          If Progress.IsCancelClicked Then
            ' Yes returns True and leaves every row already rewritten in place. No resets the
            ' click flag, and processing continues.
            If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
              Return True
            Else
              Progress.IsCancelClicked = False
            End If
          End If
          Progress?.PerformStep()
        End If
        If DataSet2 IsNot Nothing Then
          For Each DataRow2 In DataSet2.Tables(0).Rows
            GUID_Daten = NZ(DataRow2.Item("GUID_Daten"), "").ToString
            ' Each matching row gets the new number and the run's timestamp. Its flag in
            ' tblDatenZusatz is then set to false, so it counts as unchecked.
            SQLQuery = "UPDATE tblDaten SET Ringnummer='" & Replace(RingnummerNew, "'", "''") & "',Date_Changed=" & dts & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",")
            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SQLQuery, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
            SQLQuery = "UPDATE tblDatenZusatz SET Flag_DataValid=" & FormatBoolean(False, DataBase.OLEDBConnection) & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",")
            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SQLQuery, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
          Next
        End If
        ' Deleted records in tblTrash get the same rewrite, using the same lock filter. Their
        ' validity flag is cleared in tblDatenZusatz by the same GUID.
        DataSet2 = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Daten FROM tblTrash WHERE Ringnummer='" & Replace(RingnummerOld, "'", "''") & "' AND ID_AddIn=" & clsEnums.eAddInType.Fledermaus & " AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)
        If DataSet2 IsNot Nothing Then
          For Each DataRow2 In DataSet2.Tables(0).Rows
            GUID_Daten = NZ(DataRow2.Item("GUID_Daten"), "").ToString
            SQLQuery = "UPDATE tblTrash SET Ringnummer='" & Replace(RingnummerNew, "'", "''") & "',Date_Changed=" & dts & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",")
            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SQLQuery, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
            SQLQuery = "UPDATE tblDatenZusatz SET Flag_DataValid=" & FormatBoolean(False, DataBase.OLEDBConnection) & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",")
            _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SQLQuery, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
          Next
        End If
      Next
      If DataSet1.Tables(0).Rows.Count > 0 Then
        RaiseEvent LogAction("DoWork_BatBase_CheckWiederfundData: Fertiggestellt")
      End If
      Return True
    End If

  End Function

  ''' <summary>
  ''' Shows a list of user detail field names and asks for a new name for the chosen one. It then
  ''' renames every unlocked tblDetails row that carries the old name, in GUID batches, and updates
  ''' the change dates in tblDaten. It returns False only for a numeric field name; cancelling
  ''' either dialog, entering a blank name or finding no rows returns True with nothing changed.
  ''' </summary>
  Private Function DoWork_DetailField_Rename() As Boolean

    Dim frmList As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
    Dim DataTable_ListDetailsFields As DataTable
    Dim DataTable_ComboDetailFields As DataTable
    Dim ListRow As DataRow
    Dim DataSet As DataSet
    Dim SqlQuery As New System.Text.StringBuilder
    Dim SqlUpdate As String = ""
    Dim NewItem As String = ""
    Dim frmInput As frmInputExt = Nothing
    Dim OldItem As String = ""

    Try

    ' Refreshes the combo dataset first, so the list below shows the current field names.
    _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser)

    DataTable_ListDetailsFields = New DataTable
    ' Both columns hold the same UserItem. Feldname is shown and searched, while the hidden Wert
    ' column is the index whose value comes back as SelectedValue.
    With DataTable_ListDetailsFields
      .Columns.Add("Feldname", System.Type.GetType("System.String"))
      .Columns.Add("Wert", System.Type.GetType("System.String"))
    End With

    DataTable_ComboDetailFields = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DatenDetailFieldsUser, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
    For Each crs As DataRow In DataTable_ComboDetailFields.Rows
      ListRow = DataTable_ListDetailsFields.NewRow
      With ListRow
        .Item("Feldname") = crs.Item("UserItem")
        .Item("Wert") = crs.Item("UserItem")
      End With
      DataTable_ListDetailsFields.Rows.Add(ListRow)
    Next

    _App.NetObjects.Functions.SetStyle_ListSearch(frmList, _App)
    With frmList
      .ExcludeSearchColumns.Clear()
      .ExcludeSearchColumns.Add("Wert")
      .Datatable = DataTable_ListDetailsFields
      .IndexColumn = "Wert"
      .HeaderTitle = "Zusatzfeld umbenennen"
      .Text = "MultiBaseCS"
      .ShowIndexColumn = False
      .VisibleColumns.Clear()
      .VisibleColumns.Add("Feldname")
      .MultiSelect = False
    End With

    ' Cancelling the list returns True without any change.
    If frmList.ShowDialog = DialogResult.OK Then

      OldItem = CType(frmList.SelectedValue, String)

      'Validierung Nummer
      If IsNumber(OldItem) Then
        MessageBox.Show("Ungültiges Zusatzfeld (Zahl erkannt)!", "MultiBaseCs", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ' A field name that is a number is rejected, and this is the only path that returns False.
        Return False
      End If

      ' The input dialog is prefilled with the old name, so the user edits it rather than retyping
      ' it.
      frmInput = New frmInputExt(Application.Version.AppTitle, "Neue Feldbezeichnung", OldItem)
      With frmInput
        .IsShowCaption = False
        .IsShowHeader = True
        .Height = 145
        .Width = 350
        .IsMultiLine = False
        .HeaderText = "Neue Feldbezeichnung"
      End With

      ' Progress stays hidden while the input dialog is open. It is shown again only after a
      ' non-empty name is confirmed; on cancel or a blank name it remains hidden.
      If Progress IsNot Nothing Then Progress.Visible = False

      If frmInput.ShowDialog = DialogResult.OK Then

        NewItem = frmInput.Value

        ' A blank or whitespace-only name aborts with True. A name that is accepted is trimmed
        ' before it is written, but the old name is matched exactly as selected.
        If NewItem.Trim = "" Then
          Return True
        End If

        If Progress IsNot Nothing Then Progress.Visible = True

        SetProgressData("Detail-Werte werden umbenannt... Bitte warten...", 0, 100, 0)
        System.Windows.Forms.Application.DoEvents()
        ' Oracle and PostgreSQL apply UPPER to both sides, so the match ignores case. Other
        ' systems use plain equality, and their case handling is left to the database.
        Select Case DataBase.DBMS
          Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
            'Durchsuchen nach Werten (SQL Unabhängig, Groß- kleinschreibung ist ohne Bedeutung)
            DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE UPPER(UserItem)=UPPER('" & Replace(OldItem, "'", "''") & "') AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)
          Case Else
            'Durchsuchen nach Werten (SQL Abhängig, Groß- kleinschreibung ist ohne Bedeutung)
            DataSet = _App.NetObjects.Access.GetDataSet(DataBase.OLEDBConnection, "SELECT GUID_Daten AS GUID_Daten FROM tblDetails WHERE UserItem='" & Replace(OldItem, "'", "''") & "' AND NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", DataBase.CommandTimeOut, False, DataBase.OLEDBTransaction)
        End Select

        ' With no unlocked rows carrying the old name, the method returns True and writes nothing.
        If DataSet.Tables(0).Rows.Count = 0 Then
          Return True
        Else
          SetProgressData("Detail-Werte werden umbenannt... Bitte warten...", 0, DataSet.Tables(0).Rows.Count, 0)
          System.Windows.Forms.Application.DoEvents()
          ' Uses the same batching as the validity reset, but with >=. Each batch renames only
          ' rows in its GUID list that still have the old name.
          For X = 0 To DataSet.Tables(0).Rows.Count - 1
            If SqlQuery.Length > 0 Then SqlQuery.Append(",")
            SqlQuery.Append(FormatGUID(NZ(DataSet.Tables(0).Rows(X)("GUID_Daten"), "").ToString, DataBase.DBMS, ","))
            If SqlQuery.Length >= DataBase.MaxQueryLength Or X = DataSet.Tables(0).Rows.Count - 1 Then
              'Make update und clear querystring
              Select Case DataBase.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle, NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                  'Umbenennen der Zusatzfelder (SQL Unabhängig, Groß- kleinschreibung ist ohne Bedeutung)
                  SqlUpdate = "UPDATE tblDetails SET UserItem='" & Replace(NewItem.Trim, "'", "''") & "' WHERE UPPER(UserItem)=UPPER('" & Replace(OldItem, "'", "''") & "') AND GUID_Daten IN (" & SqlQuery.ToString & ")"
                Case Else
                  'Umbenennen der Zusatzfelder (SQL Abhängig)
                  SqlUpdate = "UPDATE tblDetails SET UserItem='" & Replace(NewItem.Trim, "'", "''") & "' WHERE UserItem='" & Replace(OldItem, "'", "''") & "' AND GUID_Daten IN (" & SqlQuery.ToString & ")"
              End Select
              _App.NetObjects.Access.Execute(DataBase.OLEDBConnection, SqlUpdate, DataBase.CommandTimeOut, DataBase.OLEDBTransaction)
              ' The change-date update uses the same GUID list as the rename, so it must run
              ' before the builder is cleared.
              Call UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, "", SqlQuery.ToString)
              SqlQuery.Clear()
            End If
            ' Advances the progress by one step per found row, whether or not a batch was sent.
            PerfomProgressStep()
          Next
        End If

      End If

    End If

    Return True

    Finally
      ' Runs on every exit, including the early returns, so both dialogs are always disposed.
      frmList.Dispose()
      If frmInput IsNot Nothing Then frmInput.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Opens the project creator modally over the main window and returns True regardless of what the
  ''' user did there.
  ''' </summary>
  Private Function DoWork_CreatePRJ() As Boolean

    With New frmPRJCreator
      .Application = _App
      .ShowDialog(_App.System.MainWindow)
      .Close()
      .Dispose()
    End With

    Return True

  End Function

  ''' <summary>
  ''' Any answer other than Yes in the task dialog returns False without changes. After a Yes, the
  ''' outcome of RemoveAdmin is reported to the user, and True is returned whether or not the
  ''' removal succeeded.
  ''' </summary>
  Private Function DoWork_Admin_Delete() As Boolean

    If NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Möchten Sie das Konto «Admin» wirklich aus der aktuellen Datenbank entfernen?", TaskDialogIcon.Error, "Bitte beachten Sie, dass dieses Konto nur durch einen Mitarbeiter der Musterfirma AG wiederhergestellt werden kann.", TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No, "", 250, "", TaskDialogIcon.Information) <> NORNERIO.Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.Yes Then
      Return False
    End If

    If _App.User.RemoveAdmin Then
      MessageBox.Show("Das Konto «Admin» wurde erfolgreich entfernt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    Else
      MessageBox.Show("Das Konto «Admin» konnte nicht entfernt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End If

    Return True

  End Function

#End Region

End Class
