' Lists BirdBase import files for the control, works out what kind of data each file holds, and
' handles the grid's context menu. Init sets up the grid, builds the context menu and loads the
' list for the current folder. GetFolderPath maps a status to a subfolder under the base import
' folder. GetSDFType decides the file kind from the extension, or by probing fixed columns of the
' first lines for a known species code. Menu_Clicked dispatches on the clicked item's numeric Tag,
' and the shared _FolderMode field decides which status folder is listed and where moved files
' come from.
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class ctlImportBirdBase
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns 0 when the kind can't be told: no probe matched before end of file, the line limit
    ''' was passed, or any exception occurred, such as a missing or locked file. The extension is
    ''' trimmed and lower-cased first, so ".EURING" also matches. Every listed extension except .sd4
    ''' returns at once without opening the file.
    ''' </summary>
    Private Function GetSDFType(ByVal FileName As String) As clsEnums.eTypeBirdBaseSDF
        'ermittelt den Sdf-Dateityp (Geese, normal etc.)
        Dim aFirstChars As String, aTestChars As String
        Dim aLineCount As Integer = 0
        Dim aReader As IO.StreamReader = Nothing
        ' Set only for the .sd4 extension; it chooses the "_4" variants in the content probes and
        ' is needed for the second probe to return anything at all.
        Dim aIsSD4 As Boolean = False

        Try
            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".euring"
                    Return clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                Case ".xml"
                    Return clsEnums.eTypeBirdBaseSDF.XML_Online
                Case ".icora"
                    Return clsEnums.eTypeBirdBaseSDF.ICora_CSV
                Case ".geeseb"
                    Return clsEnums.eTypeBirdBaseSDF.Geese_Beringungen_XLSX
                Case ".geesew"
                    Return clsEnums.eTypeBirdBaseSDF.Geese_Wiederfunde_XLSX
                Case ".larusb"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Beringungen_XLSX
                Case ".larusw"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Wiederfunde_XLSX
                Case ".larusridib"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Beringungen_XLSX
                Case ".larusridiw"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Ridibundus_Wiederfunde_XLSX
                Case ".laruskleinb"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Klein_Beringungen_CSV
                Case ".laruskleinw"
                    Return clsEnums.eTypeBirdBaseSDF.Larus_Klein_Wiederfunde_CSV

                Case ".otistardw"
                    Return clsEnums.eTypeBirdBaseSDF.Grosstrappe_Wiederfunde_XLSX
                Case ".aixgalew"
                    Return clsEnums.eTypeBirdBaseSDF.Mandarinente_Wiederfunde_XLSX
                Case ".albifrons"
                    Return clsEnums.eTypeBirdBaseSDF.Zwergseeschwalbe_XLSX
                Case ".oceanicus"
                    Return clsEnums.eTypeBirdBaseSDF.Buntfußsturmschwalbe_XLSX

                Case ".sd4"
                    aIsSD4 = True
            End Select

            ' The True argument lets the reader detect the encoding from a byte order mark. The
            ' file is only opened for extensions that were not returned early above.
            aReader = New IO.StreamReader(FileName, True)

            While True
                aFirstChars = aReader.ReadLine
                If aFirstChars Is Nothing Then
                    ' End of file reached without any probe matching.
                    Return 0
                End If

                ' Each probe only reads its columns when the line is long enough. A shorter line,
                ' including an empty one, skips that probe and goes on to the remaining ones.
                aTestChars = If(aFirstChars.Length >= 41, aFirstChars.Substring(34, 7), " ")
                ' A probe counts as a hit when the first of its seven characters is not a space
                ' and Get_ID_Art returns a positive ID. The probes run in this fixed order on each
                ' line, and the first hit decides the result. For example, a line of at least 41
                ' characters with a known code at offset 34 is always Wiederfunde, even if another
                ' offset would also match.
                If Not aTestChars.StartsWith(" ") Then
                    If _App.NetObjects.BirdBaseMapping.Get_ID_Art(aTestChars) > 0 Then
                        Return clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                    End If
                End If

                aTestChars = If(aFirstChars.Length >= 39, aFirstChars.Substring(32, 7), " ")
                If Not aTestChars.StartsWith(" ") Then
                    If _App.NetObjects.BirdBaseMapping.Get_ID_Art(aTestChars) > 0 Then
                        ' Without the .sd4 extension a hit at offset 32 returns nothing, and the
                        ' same line goes on to the offset-13 probe.
                        If aIsSD4 Then
                            Return clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                        End If
                    End If
                End If

                aTestChars = If(aFirstChars.Length >= 20, aFirstChars.Substring(13, 7), " ")
                If Not aTestChars.StartsWith(" ") Then
                    If _App.NetObjects.BirdBaseMapping.Get_ID_Art(aTestChars) > 0 Then
                        ' The suffix tests use ToUpper, so "abc_e.sdf" also gives Beringungen. _K
                        ' and _W both give Wiederfunde. A .sd4 file can never end in ".SDF", so it
                        ' always reaches the aIsSD4 branch.
                        If FileName.ToUpper.EndsWith("_E.SDF") Then
                            Return clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                        ElseIf FileName.ToUpper.EndsWith("_K.SDF") Then
                            Return clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                        ElseIf FileName.ToUpper.EndsWith("_W.SDF") Then
                            Return clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                        ElseIf aIsSD4 Then
                            Return clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                        Else
                            Return clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                        End If
                    End If
                End If
                ' Checked last, so the DOS variant is only chosen when none of the three earlier
                ' offsets gave a result on this line.
                aTestChars = If(aFirstChars.Length >= 38, aFirstChars.Substring(31, 7), " ")
                If Not aTestChars.StartsWith(" ") Then
                    If _App.NetObjects.BirdBaseMapping.Get_ID_Art(aTestChars) > 0 Then
                        Return clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                    End If
                End If

                aLineCount = aLineCount + 1
                ' The counter goes up only after a line with no hit. It exceeds 50 after the 51st
                ' line, so at most 51 lines are probed.
                If aLineCount > 50 Then 'nach 50 Zeilen soll abgebrochen werden
                    Return 0
                End If
            End While
        Catch ex As Exception
            Return 0
        Finally
            ' Runs on every return path. The reader is Nothing when an extension returned early or
            ' when the constructor threw.
            If aReader Is Nothing Then
            Else
                aReader.Close()
            End If
            If aReader Is Nothing Then
            Else
                aReader.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the base import folder plus the status subfolder, ending in a backslash, or "" when
    ''' the base folder does not exist. For example, a base of "D:\Import" with Geprueft_OK gives
    ''' "D:\Import\geprüft\". Callers append a file name directly to the result.
    ''' </summary>
    Private Function GetFolderPath(ByVal ID_ImportFileType As clsEnums.eTypeBirdBaseStatus) As String
        Dim aFolderPath As String
        Dim aSubFolder As String = ""

        aFolderPath = _App.Optionen.BirdBaseSettings.BasisFolder_Importe
        ' Makes sure the plain concatenations below form a valid path.
        If Not aFolderPath.EndsWith("\") Then aFolderPath = aFolderPath & "\"
        If Not IO.Directory.Exists(aFolderPath) Then Return ""

        Select Case ID_ImportFileType
            Case clsEnums.eTypeBirdBaseStatus.Ungeprueft
                aSubFolder = "ungeprüft"
            Case clsEnums.eTypeBirdBaseStatus.Geprueft_OK
                aSubFolder = "geprüft"
            Case clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                aSubFolder = "fehlerhaft"
            Case clsEnums.eTypeBirdBaseStatus.Importiert
                aSubFolder = "importiert"
        End Select

        ' Creates the status subfolder on first use. Exceptions from CreateDirectory are not
        ' caught here and pass to the caller.
        If Not IO.Directory.Exists(aFolderPath & aSubFolder) Then IO.Directory.CreateDirectory(aFolderPath & aSubFolder)

        If Not aSubFolder.EndsWith("\") Then aSubFolder = aSubFolder & "\"
        ' Checks again after the create, so a caller gets "" instead of a folder that is missing.
        If Not IO.Directory.Exists(aFolderPath & aSubFolder) Then Return ""

        Return aFolderPath & aSubFolder
    End Function

    ''' <summary>
    ''' Does nothing until _App is set. The grid is configured before the menu is attached and the
    ''' list is loaded, and RefreshButtons is raised last so button states match the loaded list.
    ''' </summary>
    Private Sub Init()
        If _App Is Nothing Then Exit Sub
        With GridGroupingControl

            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            ' The three date columns keep a width of 100 while auto column widths size the rest.
            .FixedColumnWidths_Set("Date_Create", 100)
            .FixedColumnWidths_Set("Date_Changed", 100)
            .FixedColumnWidths_Set("Date_Import", 100)
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = _App.System.AlternatingRowColor
            .SelectionBackColor = _App.System.SelectionColor
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            ' Maps data column names to the German headers shown in the grid.
            .ColumnCaptions.Add("ImportFileType", "Status")
            .ColumnCaptions.Add("Date_Create", "Erstellungsdatum")
            .ColumnCaptions.Add("Date_Changed", "Änderungsdatum")
            .ColumnCaptions.Add("Date_Import", "Importdatum")
            .ColumnCaptions.Add("AnzahlBeobachtungen", "Anzahl Beobachtungen (Datei)")
            .ColumnCaptions.Add("AnzahlBeobachtungenDataBase", "Anzahl Beobachtungen (Datenbank)")
            .ColumnCaptions.Add("AnzahlFehler", "Anzahl Fehler")
            .ColumnCaptions.Add("Fehlermeldung", "Fehlermeldung")

            ' Hidden columns still stay in the record data. Menu_Clicked reads "Dateipfad" and
            ' "Dateipfad_ErrorFile" from the records even though the user never sees them.
            .ExcludeColumns.Add("ID_ImportFileType")
            .ExcludeColumns.Add("Dateipfad_ErrorFile")
            .ExcludeColumns.Add("GUID_Import")
            .ExcludeColumns.Add("Dateipfad")
            .ExcludeColumns.Add("GUID_Beobachter")
            .ExcludeColumns.Add("ID_Fundtyp")
        End With

        CreateContextMenu()

        RefreshFilesList()

        PanelProgress.Visible = False
        lblStatus.Text = ""

        RaiseEvent RefreshButtons()
    End Sub

    ''' <summary>
    ''' Clears the items first, so calling this again rebuilds the menu instead of adding
    ''' duplicates. Each item is given its menu constant and Menu_Clicked as its click handler, and
    ''' Menu_Clicked compares the item's Tag against those same constants.
    ''' </summary>
    Private Sub CreateContextMenu()
        If _App Is Nothing Then Exit Sub
        With _ContextMenu
            .Items.Clear()
            .LayoutStyle = ToolStripLayoutStyle.Table
        End With

        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_CheckFiles.ToString, "Dateien prüfen", cMenu_DataGrid_CheckFiles, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PC_PruefenOK), "Dateien prüfen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_ImportFiles.ToString, "Dateien importieren", cMenu_DataGrid_ImportFiles, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PC_DateiGruppe), "Dateien importieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_OpenKontrollliste.ToString, "Kontrollliste öffnen", cMenu_DataGrid_OpenKontrollliste, Nothing, "Kontrollliste öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_OpenRingbestand.ToString, "Ringbestand öffnen", cMenu_DataGrid_OpenRingbestand, Nothing, "Ringbestand öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_CreateEMail.ToString, "E-Mail erzeugen", cMenu_DataGrid_CreateEMail, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PC_DocMailBearbeiten), "E-Mail erzeugen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

            ' The separator also gets a constant. Menu_Clicked exits on it without doing anything.
            .AddToolStripSeparator(_ContextMenu, cMenu_DataGrid_WorkSeperator.ToString, Nothing)

            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_OpenFolder.ToString, "Dateipfad öffnen", cMenu_DataGrid_OpenFolder, Nothing, "Dateipfad öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_OpenSDF.ToString, "Datei öffnen", cMenu_DataGrid_OpenSDF, Nothing, "Datei öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_UpdateSDF.ToString, "SDF-Datei aktualisieren", cMenu_DataGrid_UpdateSDF, Nothing, "SDF-Datei aktualisieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_OpenErrorLog.ToString, "Fehlerprotokoll öffnen", cMenu_DataGrid_OpenErrorLog, Nothing, "Fehlerprotokoll öffnen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            .AddToolStripMenuItem(_ContextMenu, cMenu_DataGrid_Move_Ungeprueft.ToString, "In Ordner ungeprüft verschieben", cMenu_DataGrid_Move_Ungeprueft, Nothing, "In Ordner ungeprüft verschieben", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

        GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' Every path, including early Exit Sub calls inside the Try and swallowed exceptions, passes
    ''' through Finally, so RefreshButtons is raised after each click.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim aMenuItem As ToolStripMenuItem
        Dim aFileName As String
        Dim aFilePath As String
        Dim aIsOpen As Boolean
        Dim aTag As Object = Nothing

        Try
            aMenuItem = TryCast(sender, ToolStripMenuItem)

            If Not aMenuItem Is Nothing Then aTag = aMenuItem.Tag
            ' For a sender that is not a ToolStripMenuItem, Tag is read late-bound. A sender
            ' without a Tag property throws, and the empty Catch swallows that.
            If aMenuItem Is Nothing Then aTag = sender.Tag

            ' Tags that are not numeric are ignored, so CInt below only sees numbers.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(aTag) Then Exit Sub

            Select Case CInt(aTag)
                Case cMenu_DataGrid_OpenSDF
                    ' Actions on a single file run only when exactly one record is selected; with
                    ' none or several, the click does nothing.
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad").ToString
                    If IO.File.Exists(aFilePath) Then
                        ' A configured external editor is used when its executable exists;
                        ' otherwise the file opens with the system's default program.
                        If IO.File.Exists(_App.Optionen.BirdBaseSettings.PathTextEditor) Then
                            aIsOpen = NORNERIO.Standard.Components.clsGlobalFunctions.OpenDocument(_App.Optionen.BirdBaseSettings.PathTextEditor, aFilePath)
                        Else
                            aIsOpen = NORNERIO.Standard.Components.clsGlobalFunctions.OpenDocument(aFilePath)
                        End If
                    End If
                    ' aIsOpen stays False when the file does not exist, so a missing file also
                    ' shows this message.
                    If Not aIsOpen Then
                        MessageBox.Show("Die angegebene Datei konnte nicht geöffnet werden." & vbCrLf & vbCrLf & "Möglicherweise ist der angegebene Dateityp mit keiner Anwendung verknüpft. Geben Sie in diesem Fall einen externen Editor in den Optionen an (Bereich »BirdBase«).", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Case cMenu_DataGrid_OpenErrorLog
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad_ErrorFile").ToString
                    If IO.File.Exists(aFilePath) Then
                        If IO.File.Exists(_App.Optionen.BirdBaseSettings.PathTextEditor) Then
                            aIsOpen = NORNERIO.Standard.Components.clsGlobalFunctions.OpenDocument(_App.Optionen.BirdBaseSettings.PathTextEditor, aFilePath)
                        Else
                            aIsOpen = NORNERIO.Standard.Components.clsGlobalFunctions.OpenDocument(aFilePath)
                        End If
                    End If
                    If Not aIsOpen Then
                        MessageBox.Show("Die angegebene Datei konnte nicht geöffnet werden." & vbCrLf & vbCrLf & "Möglicherweise ist der angegebene Dateityp mit keiner Anwendung verknüpft. Geben Sie in diesem Fall einen externen Editor in den Optionen an (Bereich »BirdBase«).", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Case cMenu_DataGrid_OpenFolder
                    DoOpenFolder()

                Case cMenu_DataGrid_Move_Ungeprueft
                    ' Works through every selected record. For each one, the .log and .checksum
                    ' files of the same name are deleted from the current folder before the file
                    ' is moved. For example, "abc.sdf" listed under Geprueft_OK removes
                    ' "<base>\geprüft\abc.log" and "abc.checksum".
                    For I As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1
                        aFileName = GridGroupingControl.Table.SelectedRecords(I).Record.GetData.Item("Dateiname").ToString
                        ' Each file has its own Try, so one failure shows a message naming that
                        ' file and the loop goes on with the rest.
                        Try
                        aFilePath = GetFolderPath(_FolderMode) & IO.Path.GetFileNameWithoutExtension(aFileName) & ".log"
                        If IO.File.Exists(aFilePath) Then IO.File.Delete(aFilePath)
                        aFilePath = GetFolderPath(_FolderMode) & IO.Path.GetFileNameWithoutExtension(aFileName) & ".checksum"
                        If IO.File.Exists(aFilePath) Then IO.File.Delete(aFilePath)
                        MoveFiles(aFileName, _FolderMode, clsEnums.eTypeBirdBaseStatus.Ungeprueft)
                        Catch exMove As Exception
                            MessageBox.Show("Die Datei konnte nicht verschoben werden." & vbCrLf & vbCrLf & aFileName & vbCrLf & exMove.Message, "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End Try
                    Next
                    ' The list is refreshed once, after all moves, instead of once per file.
                    RefreshFilesList()

                Case cMenu_DataGrid_CheckFiles
                    DoCheckFiles()

                Case cMenu_DataGrid_ImportFiles
                    DoImportFiles()

                Case cMenu_DataGrid_UpdateSDF
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad").ToString
                    If IO.File.Exists(aFilePath) Then
                        ' Shows a success or failure message based on the Boolean returned by
                        ' DoUpdateFile; a missing file shows neither.
                        If DoUpdateFile(aFilePath) Then
                            MessageBox.Show("Die angegebene Datei wurde aktualisiert.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Die angegebene Datei konnte nicht aktualisiert werden.", "MultiBaseCS", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                Case cMenu_DataGrid_CreateEMail
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad").ToString
                    If IO.File.Exists(aFilePath) Then
                        CreateEMail(aFilePath)
                    End If

                Case cMenu_DataGrid_OpenKontrollliste
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad").ToString

                    If IO.File.Exists(aFilePath) Then
                        OpenKontrollliste(aFilePath)
                    End If

                Case cMenu_DataGrid_OpenRingbestand
                    If GridGroupingControl.Table.SelectedRecords.Count <> 1 Then Exit Sub
                    aFilePath = GridGroupingControl.Table.SelectedRecords(0).Record.GetData.Item("Dateipfad").ToString
                    If IO.File.Exists(aFilePath) Then
                        OpenRingbestand(aFilePath)
                    End If

                Case cMenu_DataGrid_WorkSeperator
                    Exit Sub


                ' The tags 11001 to 11004 switch _FolderMode and reload the list. _FolderMode is
                ' also the source folder for the moves and companion-file deletes above.
                Case 11001
                    _FolderMode = clsEnums.eTypeBirdBaseStatus.Ungeprueft
                    RefreshFilesList()
                Case 11002
                    _FolderMode = clsEnums.eTypeBirdBaseStatus.Geprueft_OK
                    RefreshFilesList()
                Case 11003
                    _FolderMode = clsEnums.eTypeBirdBaseStatus.Geprueft_Fehlerhaft
                    RefreshFilesList()
                Case 11004
                    _FolderMode = clsEnums.eTypeBirdBaseStatus.Importiert
                    RefreshFilesList()
            End Select

        Catch ex As Exception
        Finally
            ' Raised even when the handler exited early or an exception was swallowed.
            RaiseEvent RefreshButtons()
        End Try
    End Sub
End Class
