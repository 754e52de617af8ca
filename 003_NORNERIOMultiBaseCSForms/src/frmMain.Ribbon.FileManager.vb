' Builds the Bilder & Dokumente ribbon tab for a FileManager page and turns the page's search and
' edit events into actions of the main window. Searches move to the Liste or Orte module and
' filter with a SQL subquery over tblFilesMapping, built from the page's file GUIDs through
' FormatGUIDs. Editing several files opens frmEditFile for one file after another. The page is
' refreshed after that, whether the run was finished or broken off.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>
''' The Bilder &amp; Dokumente tab (FileManager): add files or a URL, open, save, replace, edit and delete the selected
''' files, refresh, filter, columns and the file list export; and the page's events for the main window.
''' </summary>
Partial Public Class frmMain

    ''' <summary>
    ''' The lambdas capture this FileManager instance. The handlers below reuse it for the refresh
    ''' after editing.
    ''' </summary>
    Private Sub Ribbon_FileManager(Page As FileManager)
        ' The file commands take eMapsFilesCommand members cast to eMenuConstants by their numeric
        ' value and give their captions explicitly. Open, save-as and replace need exactly one
        ' selected file, while edit and delete accept one or more. Clear-filter needs a non-empty
        ' WhereClauseCaption, and export needs NumRows > 0. Column widths are fitted to a fixed
        ' 400 here, while the Erweiterungen tab uses the option value.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_AddNewFiles, eMenuConstants), Sub() Page.AddNewFiles(), Caption:="Dateien hinzufügen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_AddNewURL, eMenuConstants), Sub() Page.AddNewURL(), Caption:="URL hinzufügen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_EditSelectedFileData, eMenuConstants), Sub() Page.EditSelectedFileData(), Function() Page.NumSelected > 0, Caption:="Eintrag bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_OpenSelectedFile, eMenuConstants), Sub() Page.OpenSelectedFile(), Function() Page.NumSelected = 1, Caption:="Datei öffnen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_SaveSelectedFile, eMenuConstants), Sub() Page.SaveSelectedFile(), Function() Page.NumSelected = 1, Caption:="Datei speichern unter"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_ReplaceSelectedFile, eMenuConstants), Sub() Page.ReplaceSelectedFile(), Function() Page.NumSelected = 1, Caption:="Datei neu zuweisen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, CType(eMapsFilesCommand.FileManager_RemoveSelectedFiles, eMenuConstants), Sub() Page.RemoveSelectedFiles(), Function() Page.NumSelected > 0, Caption:="Dateien löschen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, eMenuConstants.cMenu_FileManager_Refresh, Sub() Page.RefreshData(True), Caption:="Aktualisieren"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, eMenuConstants.cMenu_FileManager_RemoveFilter, Sub() Page.ClearFilter(), Function() Page.WhereClauseCaption <> "", Caption:="Filter entfernen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, eMenuConstants.cMenu_FileManager_Spaltenkonfiguration, Sub() Page.ShowColumnSelector(), Caption:="Spaltenkonfiguration"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, eMenuConstants.cMenu_FileManager_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(400, True), Caption:="Spaltenbreiten anpassen"),
            Cmd(eMenuConstants.cRibbon_Group_FileManager_Tools, eMenuConstants.cMenu_FileManager_ExportFileList, Sub() Page.ExportFileList(), Function() Page.NumRows > 0, Caption:="Dateiliste exportieren")}
        AddRibbonTab(Page, "Bilder & Dokumente", Commands)

        AddHandler Page.RefreshStatusBar, AddressOf RefreshRibbon
        ' Switches to the Liste module and filters on a user SQL: data records whose GUID_Daten is
        ' a GUID_Parent in tblFilesMapping for any of the given files.
        AddHandler Page.SearchBeobachtungen, Sub(GUIDs_File) CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.BenutzerSQL, "tblDaten.GUID_Daten IN (SELECT GUID_Parent FROM tblFilesMapping WHERE GUID_File IN (" & FormatGUIDs(GUIDs_File) & "))")
        ' The same subquery on GUID_Parent, matched against GUID_Ort, filters places and areas in
        ' the Orte module.
        AddHandler Page.SearchOrte, Sub(GUIDs_File) CType(Navigate(ShortcutBar.eModule.Orte), ctlOrteUndGebiete).SetFilter("GUID_Ort IN (SELECT GUID_Parent FROM tblFilesMapping WHERE GUID_File IN (" & FormatGUIDs(GUIDs_File) & "))")
        ' The lambda passes along the captured page, so FileManager_EditFiles can refresh it
        ' afterwards.
        AddHandler Page.EditFiles, Sub(GUIDs_File) FileManager_EditFiles(Page, GUIDs_File)
    End Sub

    ''' <summary>The GUIDs as a SQL list for the project database.</summary>
    Private Function FormatGUIDs(GUIDs As List(Of String)) As String
        ' The GUIDs are joined with commas and then handed with the project's OLEDB connection to
        ' FormatGUID, which shapes the text for the IN (...) lists above.
        Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(String.Join(",", GUIDs), _App.Database.OLEDBConnection)
    End Function

    ''' <summary>Several selected files: each one in the build's file editor (frmEditFile), one after the other, until one is cancelled.</summary>
    Private Sub FileManager_EditFiles(Page As FileManager, GUIDs_File As List(Of String))
        ' The files are edited in list order, each one in its own modal dialog.
        For Each GUID_File In GUIDs_File
            Using frm As New frmEditFile With {.Application = _App, .GUID_File = GUID_File}
                ' Any result other than OK ends the loop, so the files after a cancelled one are
                ' not opened.
                If frm.ShowDialog(Me) <> DialogResult.OK Then Exit For
            End Using
        Next
        ' Runs after the loop in every case, including after a cancel, so edits already saved
        ' appear in the list.
        Page.RefreshData(True)
    End Sub

End Class
