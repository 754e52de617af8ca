' Two maintenance routines of clsDataMaintenance. DoWork_GetArtenMapping lets the user pick an
' Access .mdb file and checks that its tblArten table has the needed columns, adding ID_Art when
' it is missing. It then asks for a category and resolves each row to an internal species through
' clsArt.ArtFromString. Each match is written back into that row's ID_Art, with progress reported
' through SetProgressData and Progress. DoWork_ClearRegistry offers the eClearRegistry choices and
' either deletes a subkey under HKEY_CURRENT_USER or filters prefixed entries out of the saved
' column settings of the observation list.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.Eingabe
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsDataMaintenance

#Region "Klassen-Member für Register"


#End Region

#Region "Klassen-Member für Variablen"

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Ordnet den Datensätzen der Tabelle »tblArten« einer externen Microsoft Access-Datenbank
    ''' die interne ID_Art zu. Dazu wird die Art anhand der Artbezeichnung (allgemein, wissenschaftlich
    ''' oder deutsch) in der gewählten Kategorie gesucht. Wird sie gefunden, so wird die Spalte »ID_Art«
    ''' der Access-Datenbank (die bei Bedarf angelegt wird) mit der internen ID_Art befüllt.
    ''' Nicht gefundene Arten werden übersprungen.
    ''' </summary>
    ''' <returns>True, wenn erfolgreich, sonst: False.</returns>
    Private Function DoWork_GetArtenMapping() As Boolean
        ' Starts as Nothing because the Finally block hands cn to CloseConnection even when the
        ' method returns before any connection was built.
        Dim cn As OleDb.OleDbConnection = Nothing
        Dim dlg As New OpenFileDialog
        Dim File As String
        Dim Result As String = ""
        Dim sb As New Text.StringBuilder
        ' Stays Information by default; every failure path switches it to Warning before showing
        ' its message.
        Dim Icon As MessageBoxIcon = MessageBoxIcon.Information
        Dim ds As DataSet
        Dim ef As NORNERIO.Standard.Components.Forms.DevEx.frmInput
        Dim ArtBezeichnung As String = ""
        Dim ArtBezeichnungDeutsch As String = ""
        Dim ArtBezeichnungWissenschaftlich As String = ""
        Dim ID_Art_Neu As Integer = 0
        Dim ID_Art_Alt As Integer = 0
        Dim sSQL As String = ""
        Dim found As Boolean = False
        ' Keeps this default when the value returned by the category chooser is not numeric.
        Dim Kategorie As eKategorie = eKategorie.Alle

        Try
            ' Reads the last imported file path saved under LastImportMDBArtenFile, with an empty
            ' default when nothing was saved yet.
            Result = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportMDBArtenFile", "")

            With dlg
                ' The remembered folder is only used as the start directory while the saved file
                ' still exists.
                If IO.File.Exists(Result) = True Then
                    .InitialDirectory = IO.Path.GetDirectoryName(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportMDBArtenFile", ""))
                End If
                .Filter = "Microsoft Access-Datenbanken (*.mdb)|*.mdb"
                .FilterIndex = 1
                .Title = "Microsoft Access-Datenbank auswählen"
                .CheckPathExists = True
                .RestoreDirectory = False
                .CheckFileExists = True
                .Multiselect = False
                ' Cancelling returns False before any connection exists; the Finally block still
                ' runs.
                If .ShowDialog <> DialogResult.OK Then Return False
                ' The path is stored before the file is checked, so a file that fails the checks
                ' below is still offered next time.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastImportMDBArtenFile", .FileName)
                File = .FileName
            End With

            ' A Nothing result is caught right here, before OpenConnection is called.
            cn = _App.NetObjects.Access.ConnectDataBase_File(File, "", False, False)
            If cn Is Nothing Then
                sb.Append("Es konnte keine Verbindung zur angegebenen Microsoft Access-Datenbank hergestellt werden.")
                Icon = MessageBoxIcon.Warning
                MessageBox.Show(sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, Icon)
                Return False
            End If
            _App.NetObjects.Access.OpenConnection(cn)

            ' The structural checks run in order: the table, the ID key column, and at least one
            ' name column. Each failure shows a warning and ends with False.
            If _App.NetObjects.Access.ExistTable(cn, "tblArten", Nothing, False) = False Then
                sb.Append("In der angegebenen Microsoft Access-Datenbank ist keine Tabelle mit den Namen »tblArten« vorhanden.")
                Icon = MessageBoxIcon.Warning
                MessageBox.Show(sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, Icon)
                Return False
            End If

            If _App.NetObjects.Access.ExistField(cn, "tblArten", "ID", Nothing) = False Then
                sb.Append("In der angegebenen Microsoft Access-Datenbank ist in der Tabelle »tblArten« kein Feld mit den Namen »ID« vorhanden.")
                Icon = MessageBoxIcon.Warning
                MessageBox.Show(sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, Icon)
                Return False
            End If

            ' The condition is true only when all three name columns are absent, so a file that
            ' has any one of them passes.
            If _App.NetObjects.Access.ExistField(cn, "tblArten", "Artbezeichnung", Nothing) = False And
                    _App.NetObjects.Access.ExistField(cn, "tblArten", "Artbezeichnung_wissenschaftlich", Nothing) = False And
                    _App.NetObjects.Access.ExistField(cn, "tblArten", "Artbezeichnung_deutsch", Nothing) = False Then
                sb.Append("In der angegebenen Microsoft Access-Datenbank ist in der Tabelle »tblArten« kein Feld mit den Namen »Artbezeichnung«, »Artbezeichnung_wissenschaftlich« oder »Artbezeichnung_deutsch« vorhanden.")
                Icon = MessageBoxIcon.Warning
                MessageBox.Show(sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, Icon)
                Return False
            End If

            ' ID_Art is added as INT when absent. The Execute result is not tested, so the check
            ' below is what detects a failed ALTER TABLE.
            If _App.NetObjects.Access.ExistField(cn, "tblArten", "ID_Art", Nothing) = False Then
                _App.NetObjects.Access.Execute(cn, "ALTER TABLE tblArten ADD COLUMN ID_Art INT", DataBase.CommandTimeOut, Nothing, True)
            End If
            If _App.NetObjects.Access.ExistField(cn, "tblArten", "ID_Art", Nothing) = False Then
                sb.Append("In der angegebenen Microsoft Access-Datenbank konnte in der Tabelle »tblArten« das Feld mit den Namen »ID_Art« nicht erzeugt werden.")
                Icon = MessageBoxIcon.Warning
                MessageBox.Show(sb.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, Icon)
                Return False
            End If

            ' Builds the category chooser. The selected key is later cast straight to eKategorie,
            ' so these numeric keys decide which category is searched.
            ef = New NORNERIO.Standard.Components.Forms.DevEx.frmInput
            With ef
                .InputType = NORNERIO.Standard.Components.Forms.DevEx.frmInput.eInputType.ComboBox
                .ClearItems()
                .AddItem(0, "Alle Kategorien")
                .AddItem(1, "Amphibien/Reptilien")
                .AddItem(2, "Fische")
                .AddItem(3, "Säugetiere")
                .AddItem(4, "Vögel")
                .AddItem(5, "Wirbellose")
                .AddItem(6, "Pflanzen")
                .AddItem(7, "Pilze")

                .Title = _App.Version.AppTitle
                .HeaderText = "In welcher Kategorie soll gesucht werden?"
                .Value = 0
                ' Cancelling ends with False. Result is reused to hold the chosen key.
                If .ShowDialog() <> DialogResult.OK Then Return False
                Result = .Value
            End With

            ' A non-numeric value leaves Kategorie at eKategorie.Alle.
            If clsGlobalFunctions.IsNumber(Result) = True Then
                Kategorie = CType(Result, eKategorie)
            End If

            ' The whole table is loaded into a DataSet first. Updates go to the Access table by ID
            ' while the loop walks this in-memory copy. An empty table counts as success.
            ds = _App.NetObjects.Access.GetDataSet(cn, "SELECT * FROM tblArten", 0, False, Nothing, False, 0)
            If ds.Tables(0).Rows.Count = 0 Then Return True

            ' The progress range equals the row count, so each row advances the bar by one step.
            SetProgressData("Arten-Mapping wird ermittelt... Bitte warten...", 0, ds.Tables(0).Rows.Count, 0)
            System.Windows.Forms.Application.DoEvents()

            ' One clsArt instance serves all rows. Its ID_Art is read only after ArtFromString has
            ' reported a match.
            Dim art As New clsArt(_App)

            For Each _dr As DataRow In ds.Tables(0).Rows
                'Progress bearbeiten:  
                If Not Progress Is Nothing Then
                    ' A cancel click asks for confirmation. Yes ends with True and keeps the rows
                    ' already updated. No clears the flag and carries on.
                    If Progress.IsCancelClicked = True Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        End If
                        Progress.IsCancelClicked = False
                    End If
                    If Not Progress Is Nothing Then Progress.PerformStep()
                End If

                ' The names are reset for every row so that values from the previous row cannot
                ' carry over when a column is absent.
                ArtBezeichnung = ""
                ArtBezeichnungDeutsch = ""
                ArtBezeichnungWissenschaftlich = ""

                ' Each name column is guarded by Columns.Contains because only one of them has to
                ' exist. NZ turns DBNull into an empty string.
                If _dr.Table.Columns.Contains("Artbezeichnung") = True Then ArtBezeichnung = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dr.Item("Artbezeichnung"), "")
                If _dr.Table.Columns.Contains("Artbezeichnung_wissenschaftlich") = True Then ArtBezeichnungWissenschaftlich = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dr.Item("Artbezeichnung_wissenschaftlich"), "")
                If _dr.Table.Columns.Contains("Artbezeichnung_deutsch") = True Then ArtBezeichnungDeutsch = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dr.Item("Artbezeichnung_deutsch"), "")

                ' A row whose three names are all blank is skipped without a lookup.
                If ArtBezeichnung.Trim = "" And ArtBezeichnungDeutsch.Trim = "" And ArtBezeichnungWissenschaftlich.Trim = "" Then Continue For

                ' The row's ID is the key for the UPDATE below, and a null ID becomes 0.
                ID_Art_Alt = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_dr.Item("ID"), 0)
                ID_Art_Neu = 0

                found = False

                ' The lookup tries the general, then the scientific, then the German name, and the
                ' first success wins. For example, if the general name finds nothing but the
                ' scientific one matches, that match is used and the German name is never tried.
                If found = False Then found = art.ArtFromString(ArtBezeichnung, Kategorie, False)
                If found = False Then found = art.ArtFromString(ArtBezeichnungWissenschaftlich, Kategorie, False)
                If found = False Then found = art.ArtFromString(ArtBezeichnungDeutsch, Kategorie, False)
                ' Rows without a match keep whatever ID_Art value they already had.
                If found = False Then Continue For

                ' Each match is written immediately, one statement per row. A later exception
                ' therefore leaves the earlier rows updated, as the error message tells the user.
                sSQL = "UPDATE tblArten SET ID_Art=" & art.ID_Art & " WHERE ID=" & ID_Art_Alt
                _App.NetObjects.Access.Execute(cn, sSQL, DataBase.CommandTimeOut, Nothing, False)
            Next

            Return True
        Catch ex As Exception
            ' Any exception ends the import with False and shows its message to the user.
            MessageBox.Show("Beim Arten-Mapping ist ein Fehler aufgetreten. Bereits bearbeitete Datensätze bleiben aktualisiert." & Environment.NewLine & Environment.NewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally

            ' Closes the connection on every exit path, including the early returns and the catch
            ' branch.
            _App.NetObjects.Access.CloseConnection(cn, True)
            cn = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Ermöglicht das Löschen des kompletten Registry-Zweiges »MultiBaseCS« oder einzelner
    ''' gespeicherter Einstellungen (Formpositionen, Nutzereinstellungen, Filter und Spalten
    ''' der Beobachtungsliste sowie einzelner Assistenten).
    ''' </summary>
    ''' <returns>True, wenn erfolgreich, sonst: False.</returns>
    Private Function DoWork_ClearRegistry() As Boolean
        Dim dlg As New frmInputItem
        Dim cb As KryptonComboBox
        Dim lvi As ListViewItem
        Dim lviKeineAuswahl As ListViewItem
        Dim result As String = ""

        ' Hides the progress window while the selection dialog is open.
        If Not Progress Is Nothing Then Progress.Visible = False

        With dlg
            .Title = _App.Version.AppTitle
            .HeaderText = "Benutzer-Registry zurücksetzen"
            .Caption = "Bitte wählen Sie den zurückzusetzenden Zweig aus."
        End With

        ' The combo holds ListViewItems: Text is shown and Tag carries the value tested below. The
        ' "keine Auswahl" entry with Tag 0 is added first and preselected.
        cb = dlg.ComboBox
        With cb
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            lvi = New ListViewItem
            lvi.Text = "- keine Auswahl -"
            lvi.Tag = 0
            lviKeineAuswahl = lvi
            cb.Items.Add(lvi)
            ' Adds one entry per eClearRegistry value, labelled with the enum description.
            For Each v As Integer In System.Enum.GetValues(GetType(eClearRegistry))
                lvi = New ListViewItem
                lvi.Text = clsEnums.GetEnumDescription(CType(v, eClearRegistry))
                lvi.Tag = v
                cb.Items.Add(lvi)
            Next
            .DisplayMember = "Text"
            .ValueMember = "Tag"
            ' Sorting reorders the entries alphabetically. The preselection below still works
            ' because it is set by item reference, not by index.
            .Sorted = True
            .SelectedItem = lviKeineAuswahl
        End With

        ' Cancelling counts as success, while an empty selection returns False.
        If dlg.ShowDialog() <> DialogResult.OK Then Return True
        lvi = dlg.ComboBox.SelectedItem
        If lvi Is Nothing Then Return False

        ' Each case deletes one subkey below HKEY_CURRENT_USER. A Tag that matches no case deletes
        ' nothing, and the method still returns True.
        Select Case lvi.Tag
            Case eClearRegistry.Suchfilter
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH\MultiBaseCS\FormSettings",
                                                      "Assistents.frmAssiGeometryFilter")
            Case eClearRegistry.ShapdateiErzeugen
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH\MultiBaseCS\FormSettings",
                                                      "Assistents.frmAssiShapeExport")
            ' Removes the whole application branch, which also contains the FormSettings and
            ' Settings subkeys that the narrower cases delete.
            Case eClearRegistry.AlleEinstellungen
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH",
                                                      "MultiBaseCS")

            Case eClearRegistry.nurFormPositionen
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH\MultiBaseCS",
                                                      "FormSettings")

            Case eClearRegistry.nurNutzereinstellungen
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH\MultiBaseCS",
                                                      "Settings")

            Case eClearRegistry.nurFilterung
                _App.NetObjects.Registry.DeleteSubKey(clsRegistry.eRegistryType.HKEY_CURRENT_USER,
                                                      "SOFTWARE\melrevik GmbH\MultiBaseCS\FormSettings",
                                                      "UserControls.Beobachtungen_List")

            ' Column settings are not deleted but filtered. Four pipe-separated settings are
            ' rewritten without entries that start with DET_, ADT_, MON_ or ANZ_, ignoring case
            ' and surrounding spaces. For example, "Datum|det_X|Ort" becomes "Datum|Ort". Kept
            ' entries are appended untrimmed.
            Case eClearRegistry.SpaltenEinstellungen
                'eigentliche Spalten:
                Dim s As New Text.StringBuilder
                Dim m() As String

                ' An empty or missing setting is left untouched. Here the section is the list
                ' control's name rather than cRegistryName.
                result = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "Columns", "")
                If result.Trim <> "" Then
                    s.Clear()
                    m = result.Trim.Split("|")
                    For Each sp As String In m
                        If sp.Trim.ToUpper.StartsWith("DET_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ADT_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("MON_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ANZ_") = True Then Continue For
                        ' The separator is only written between kept entries, so the result never
                        ' starts with a pipe.
                        If s.Length > 0 Then s.Append("|")
                        s.Append(sp)
                    Next
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "Columns", s.ToString)
                End If

                ' Applies the same prefix filter to the saved column positions.
                result = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsPosition", "")
                If result.Trim <> "" Then
                    s.Clear()
                    m = result.Trim.Split("|")
                    For Each sp As String In m
                        If sp.Trim.ToUpper.StartsWith("DET_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ADT_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("MON_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ANZ_") = True Then Continue For
                        If s.Length > 0 Then s.Append("|")
                        s.Append(sp)
                    Next
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsPosition", s.ToString)
                End If

                ' Applies the same prefix filter to the saved column widths.
                result = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsWidth", "")
                If result.Trim <> "" Then
                    s.Clear()
                    m = result.Trim.Split("|")
                    For Each sp As String In m
                        If sp.Trim.ToUpper.StartsWith("DET_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ADT_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("MON_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ANZ_") = True Then Continue For
                        If s.Length > 0 Then s.Append("|")
                        s.Append(sp)
                    Next
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsWidth", s.ToString)
                End If

                ' Applies the same prefix filter to the saved column captions.
                result = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsCaptions", "")
                If result.Trim <> "" Then
                    s.Clear()
                    m = result.Trim.Split("|")
                    For Each sp As String In m
                        If sp.Trim.ToUpper.StartsWith("DET_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ADT_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("MON_") = True Then Continue For
                        If sp.Trim.ToUpper.StartsWith("ANZ_") = True Then Continue For
                        If s.Length > 0 Then s.Append("|")
                        s.Append(sp)
                    Next
                    _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, "UserControls.Beobachtungen_List", "ColumnsCaptions", s.ToString)
                End If

        End Select

        ' Every branch that was reached, including a choice without a matching case, ends as
        ' success.
        Return True
    End Function

#End Region

End Class
