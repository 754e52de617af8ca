' Supports a data-check wizard form. RefreshDesign rebuilds the page chain from the form's state:
' an internal database path, or an external source opened from a file or from the online storage.
' WizardControl_BeforeNext checks what was entered on the file, storage and properties pages
' before Next may advance, and calls RefreshImportDBData once a source has passed its checks.
' RefreshDataBaseProperties fills the grid with the name and record counts of the current source,
' read from the database, the loaded dataset or the storage, depending on DatasourceModus_Extern.
' These methods share the form fields _DataBase and _Dataset (passed to SetImportDataBase) and the
' storage access code and password.
Imports System.ComponentModel
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmAssiCheckMBCS
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    '+ Felder
    '**********************************************************************************
    'Allgemeine Anwendungsmerkmale

    'Datenbank- und Dataset-Zugriff

    'Liste der Prüfungen

    Private Sub RefreshDataBaseProperties()
        ' Collects name/value rows through AddItem. Each row becomes one grid line, with the label
        ' in the first column and the value in the second, which are the two columns sized at the
        ' end of the method.
        Dim tblPropertiesDatatable As New clsPropertiesDataTable
        Dim lngCount As Long = 0

        ' Detaching the grid first means an early exit, such as having no database, leaves the
        ' grid empty instead of still showing the values of a previous source.
        GridGrouping.DataSource = Nothing

        With tblPropertiesDatatable

            ' There are three sources: an OLEDB database, a loaded data file held in Dataset, and
            ' otherwise the online storage. Any mode other than Database or Datafile falls through
            ' to the storage branch.
            If DatasourceModus_Extern = eMBCEDataSourceModus.Database Then

                'Prüfen ob überhaupt eine Datenbank vorhanden ist.
                If DataBase Is Nothing Then
                    ' Exiting here also skips the grid settings after the With block, so the grid
                    ' stays unbound.
                    Exit Sub
                End If
                If DataBase.OLEDBConnection Is Nothing Then
                    Exit Sub
                End If

                ' The file name and creation date come from the file system at DataBasePath. The
                ' date is shown as day.month.year with two-digit day and month.
                .AddItem("Dateiname", Path.GetFileName(DataBase.DataBasePath))
                .AddItem("Erstellungsdatum", File.GetCreationTime(DataBase.DataBasePath).ToString("dd.MM.yyyy"))
                .AddItem("Ursprung: Datenbank", DataBase.Parameter.DataBaseName)
                ' Each count is a DCount over all rows ("*" with empty criteria) of one table. It
                ' runs on the database's connection and current transaction with the application's
                ' command timeout. The other branches report the same nine tables under the same
                ' labels.
                .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblRegionen", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))
                .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(DataBase.OLEDBConnection, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, DataBase.OLEDBTransaction, True)))

                '****************************************************************************
                'Properties aus dem aktuellen DATASET auslesen
            ElseIf DatasourceModus_Extern = eMBCEDataSourceModus.Datafile Then
                ' In data-file mode the name and date are taken from the file the dataset was
                ' loaded from, not from a database path.
                .AddItem("Dateiname", Path.GetFileName(Dataset.LoadedFileName))
                .AddItem("Erstellungsdatum", File.GetCreationTime(Dataset.LoadedFileName).ToString("dd.MM.yyyy"))

                ' The counter is reset before every table so that a missing table reports 0.
                ' Without the reset, if tblDaten had 1200 rows and tblDetails were missing,
                ' Zusatzfelder would also show 1200.
                lngCount = 0
                If Dataset.ContainsTable("tblDaten") Then
                    lngCount = Dataset.GetTable("tblDaten").Rows.Count
                End If
                .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblDetails") Then
                    lngCount = Dataset.GetTable("tblDetails").Rows.Count
                End If
                .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblGeometrie") Then
                    lngCount = Dataset.GetTable("tblGeometrie").Rows.Count
                End If
                .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblGeometrieDetails") Then
                    lngCount = Dataset.GetTable("tblGeometrieDetails").Rows.Count
                End If
                .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblRegionen") Then
                    lngCount = Dataset.GetTable("tblRegionen").Rows.Count
                End If
                .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblBeobachter") Then
                    lngCount = Dataset.GetTable("tblBeobachter").Rows.Count
                End If
                .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblHerkunft") Then
                    lngCount = Dataset.GetTable("tblHerkunft").Rows.Count
                End If
                .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblFFHBewertung") Then
                    lngCount = Dataset.GetTable("tblFFHBewertung").Rows.Count
                End If
                .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(lngCount))

                lngCount = 0
                If Dataset.ContainsTable("tblFFHLRTBewertung") Then
                    lngCount = Dataset.GetTable("tblFFHLRTBewertung").Rows.Count
                End If
                .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(lngCount))

                '****************************************************************************
                'Properties aus dem MBCS-Online-Storage auslesen
            Else
                ' The storage is identified by its access code instead of a file name. Every
                ' storage call passes the code and the password, and the password may be empty for
                ' storage without one, because BeforeNext requires it only when HasPassword is
                ' true.
                .AddItem("Zugangscode", MBCSStorage_ID_Storage)
                .AddItem("Erstellungsdatum", Storage.GetCreateDate(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword).ToString("dd.MM.yyyy"))
                .AddItem("Ursprung: Datenbank", Storage.GetDataBaseName(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                .AddItem("Beschreibung", Storage.GetDescription(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword))
                ' Counts come from GetCountData with an empty filter string, one call per table,
                ' matching the other two branches.
                .AddItem("Anzahl Beobachtungen", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDaten", "")))
                .AddItem("Anzahl Zusatzfelder", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblDetails", "")))
                .AddItem("Anzahl Orte und Gebiete", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrie", "")))
                .AddItem("Anzahl Ortsdetails", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblGeometrieDetails", "")))
                .AddItem("Anzahl räumliche Einheiten", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblRegionen", "")))
                .AddItem("Anzahl Beobachter", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblBeobachter", "")))
                .AddItem("Anzahl Herkunfts-Einträge", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblHerkunft", "")))
                .AddItem("Anzahl FFH-Bewertungen (Arten)", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHBewertung", "")))
                .AddItem("Anzahl FFH-Bewertungen (LRT)", FormatTausendertrennzeichen(Storage.GetCountData(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword, "tblFFHLRTBewertung", "")))

            End If
        End With

        'Grid für die Eigenschaften der Datenbasis warten
        GridGrouping.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        GridGrouping.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        ' The column settings come after SetDataSource because they address the columns through
        ' SpaltenNamenAlle, which reflects the bound table.
        GridGrouping.SetDataSource(tblPropertiesDatatable.DataTable, True, True)
        ' The label column is fixed at 200 and the value column takes the remaining width through
        ' its fill weight. Because horizontal scrolling is switched off, long values are fitted
        ' into that column instead of widening the grid.
        GridGrouping.SpalteBreiteFest(GridGrouping.SpaltenNamenAlle(0)) = 200
        GridGrouping.SpalteFuellgewicht(GridGrouping.SpaltenNamenAlle(1)) = 100
        GridGrouping.BildlaufWaagerecht = GridEx.eBildlauf.Nie
        GridGrouping.BildlaufSenkrecht = GridEx.eBildlauf.BeiBedarf

    End Sub

    ''' <summary>
    ''' DialogResult is set to Cancel before closing, so a caller of the dialog can tell that it was
    ''' cancelled.
    ''' </summary>
    Private Sub WizardControl_CancelClick(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Runs when Next is pressed. Setting e.Cancel keeps the wizard on the current page. Each
    ''' failure path resets the cursor itself before showing its message, because Exit Sub skips the
    ''' reset at the end of the method.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
        Select Case WizardControl.SelectedPage.Name

            ' Pages are matched by name against the current page. Pages without a Case here
            ' advance without any checks.
            Case Page_Filename.Name
                'Prüfen ob die angegebene Datei existiert
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                ' The path is trimmed before the test, so an empty or blank entry also fails and
                ' gets the message asking for a database.
                If Not File.Exists(txtFile.Value.Trim) Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Datenbank angegeben", "Bitte geben Sie eine MultiBaseCS-Datenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                'Prüfen ob die angegebene Datei geöffnet werden kann
                If Not _App.NetObjects.Functions.SetImportDataBase(_App, txtFile.Value.Trim, False, _DataBase, _Dataset, True, "") Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Datenbank nicht geöffnet", "Die angegebene MultiBaseCS-Datenbank konnte nicht geöffnet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                End If

                ' RefreshImportDBData runs only after both the existence check and the open check
                ' have passed.
                RefreshImportDBData()

            Case Page_MBCS_Storage.Name
                Me.UseWaitCursor = True
                Me.Cursor = Cursors.WaitCursor
                'Prüfen ob die Zugangsdaten richtig sind (nur für MBCS-Storage-Prüfung nötig):
                If MBCSStorage_ID_Storage.Trim = "" Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Kein Zugangscode angegeben", "Bitte geben Sie einen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf Not Storage.ExistStorage(MBCSStorage_ID_Storage) Then
                    Me.UseWaitCursor = False
                    Me.Cursor = Cursors.Default
                    clsTaskDialog.ZeigeMeldung(Nothing, "Zugangscode ungültig", "Der eingegebene Zugangscode ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie einen gültigen Zugangscode für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Exit Sub
                ElseIf Storage.HasPassword(MBCSStorage_ID_Storage) Then
                    If MBCSStorage_StoragePassword.Trim = "" Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort erforderlich", "Dieser MultiBaseCS Online-Speicher ist kennwortgeschützt." & vbNewLine & vbNewLine & "Bitte geben Sie das Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    ElseIf Not Storage.CheckPassword(MBCSStorage_ID_Storage, MBCSStorage_StoragePassword) Then
                        Me.UseWaitCursor = False
                        Me.Cursor = Cursors.Default
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kennwort ungültig", "Das eingegebene Kennwort ist ungültig." & vbNewLine & vbNewLine & "Bitte geben Sie das gültige Kennwort für den MultiBaseCS Online-Speicher an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Sub
                    End If
                End If

                RefreshImportDBData()

            Case Page_Properties.Name
                ' The compare-database checks apply only when at least one of the three compare
                ' options is ticked.
                If chkCheckCompareDBBeobachtungen.Checked OrElse chkCheckCompareDBBeobachter.Checked OrElse chkCheckCompareDBArten.Checked Then
                    'Prüfen ob eine externe Vergleichsdatenbank angegeben wurde
                    If IsCheckInternDataBase Then
                        If Check_CompareDBExtern = False Then
                            Me.UseWaitCursor = False
                            Me.Cursor = Cursors.Default
                            clsTaskDialog.ZeigeMeldung(Nothing, "Externe Vergleichsdatenbank nötig", "Daten der aktuellen Datenbank können nur gegen eine externe Vergleichsdatenbank geprüft werden." & vbNewLine & vbNewLine & "Bitte geben Sie eine Datenbankverbindung für die externe Vergleichsdatenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If

                    If Check_CompareDBExtern Then
                        If Check_CompareDBExternConnectionString.Trim = "" Then
                            Me.UseWaitCursor = False
                            Me.Cursor = Cursors.Default
                            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Vergleichsdatenbank angegeben", "Es wurde keine Datenbankverbindung für die Vergleichsdatenbank angegeben." & vbNewLine & vbNewLine & "Bitte geben Sie eine Datenbankverbindung für die externe Vergleichsdatenbank an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
        End Select
        ' Reached after all checks have passed, or for pages without checks, and restores the
        ' normal cursor.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the page sequence from scratch, so calling it again after an option change leaves
    ''' no earlier links behind.
    ''' </summary>
    Private Sub RefreshDesign()

        'Alle Seiten als nicht fertig kennzeichnen
        WizardControl.SeitenfolgeLeeren()
        ' After the sequence is cleared, every page is reset to allow Next and disallow Finish.
        ' Only the pages set below can finish the wizard.
        WizardControl.FertigSelbstSteuern = True
        For Each Seite As DevExpress.XtraWizard.BaseWizardPage In WizardControl.Pages
            Seite.AllowFinish = False
            Seite.AllowNext = True
        Next

        ' For an internal database the chain starts at Page_DataSourceMode_Intern, and
        ' Page_UpdateData is the only page that can finish.
        If IsCheckInternDataBase Then
            WizardControl.FolgeseiteSetzen(Page_DataSourceMode_Intern, Page_CheckGroup)
            WizardControl.FolgeseiteSetzen(Page_CheckGroup, Page_CheckItems)
            WizardControl.FolgeseiteSetzen(Page_CheckItems, Page_Properties)
            WizardControl.FolgeseiteSetzen(Page_Properties, Page_UserChecks)
            WizardControl.FolgeseiteSetzen(Page_UserChecks, Page_UpdateData)

            ' The updated-items option is hidden for internal checks and shown for external
            ' sources.
            itemUpdatedItems.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

            Page_UserChecks.AllowFinish = False
            Page_UpdateData.AllowFinish = True
            Page_UpdateData.AllowNext = False
        Else
            ' For external sources the chain also continues to Page_UpdateData, but
            ' Page_UserChecks allows Finish and not Next, so the wizard ends there.
            WizardControl.FolgeseiteSetzen(Page_ImportDataBaseProperties, Page_CheckGroup)
            WizardControl.FolgeseiteSetzen(Page_CheckGroup, Page_CheckItems)
            WizardControl.FolgeseiteSetzen(Page_CheckItems, Page_Properties)
            WizardControl.FolgeseiteSetzen(Page_Properties, Page_UserChecks)
            WizardControl.FolgeseiteSetzen(Page_UserChecks, Page_UpdateData)
            Page_UserChecks.AllowFinish = True
            Page_UserChecks.AllowNext = False

            ' The source option decides which page sits between the mode page and the properties
            ' page: the file page when optFile is checked, otherwise the storage page.
            Select Case optFile.Checked
                Case True
                    WizardControl.FolgeseiteSetzen(Page_DataSourceMode_Extern, Page_Filename)
                    WizardControl.FolgeseiteSetzen(Page_Filename, Page_ImportDataBaseProperties)
                Case False
                    WizardControl.FolgeseiteSetzen(Page_DataSourceMode_Extern, Page_MBCS_Storage)
                    WizardControl.FolgeseiteSetzen(Page_MBCS_Storage, Page_ImportDataBaseProperties)
            End Select

            itemUpdatedItems.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If

        ' NZ turns an empty group value into "" before the string comparison with "0".
        If CStr(NZ(txtCheckGroup.Value, "")) = "0" Then
            chkCheckInalidOrSynonymSpecies.Enabled = True
            chkCheckInvalidBiometricData.Enabled = True
            chkCheckInvalidRefListValues.Enabled = True
            chkCheckLocationInBundesland.Enabled = True
            chkCheckRequiredFields.Enabled = True
            chkCheckUpdatedItems.Enabled = True
            txtPuffer.IsReadOnly = False
            KnopfFreigeben(cKnopfAddUserCheck, True)
            KnopfFreigeben(cKnopfClearUserChecks, True)
            KnopfFreigeben(cKnopfRemoveUserCheck, True)
        Else
            chkCheckInalidOrSynonymSpecies.Enabled = True
            chkCheckInvalidBiometricData.Enabled = True
            chkCheckInvalidRefListValues.Enabled = True
            chkCheckLocationInBundesland.Enabled = True
            chkCheckRequiredFields.Enabled = True
            chkCheckUpdatedItems.Enabled = True
            txtPuffer.IsReadOnly = False
            KnopfFreigeben(cKnopfAddUserCheck, True)
            KnopfFreigeben(cKnopfClearUserChecks, True)
            KnopfFreigeben(cKnopfRemoveUserCheck, True)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the list from _UserChecks in collection order, using each trimmed caption as the
    ''' text. Storing the clsUserCheck in Tag lets other code reach the object from a selected item.
    ''' </summary>
    Public Sub RefreshList()
        Dim li As ListViewItem
        lstUserChecks.Items.Clear()
        For Each u As clsUserCheck In _UserChecks
            li = New ListViewItem(u.Caption.Trim)
            li.Tag = u
            lstUserChecks.Items.Add(li)
        Next
    End Sub

    Private Sub chkCheckFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckFiles.CheckedChanged
        ' The folder field is editable only while the file check is ticked.
        txtFilesFolder.Enabled = chkCheckFiles.Checked
    End Sub

    ''' <summary>
    ''' Handles both source options, because the page chain built by RefreshDesign depends on which
    ''' one is checked.
    ''' </summary>
    Private Sub optFile_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optFile.CheckedChanged, optStorage.CheckedChanged
        RefreshDesign()
    End Sub

    Private Sub txtFile_ButtonClick(Sender As Object) Handles txtFile.ButtonClick
        Dim col As List(Of String)

        ' Offers .mbs, .xml and .udl files, and passes cRegistryName with the key LastOpenFile,
        ' which is the same setting saved below once a file is chosen.
        col = _App.ShowOpenFileDialog("MultiBaseCS-Datenbank auswählen...", cRegistryName, "LastOpenFile", "MultiBaseCS-Datenbanken|*.mbs;*.xml;*.udl", 1, False)

        ' The text field and the registry setting change only when the dialog returns at least one
        ' path, and only the first path is used.
        If col.Count > 0 Then

            Call _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastOpenFile", col(0))
            txtFile.Value = col(0)
        End If

    End Sub

End Class

End Namespace
