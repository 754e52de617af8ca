' Builds the Korrekturliste ribbon tab for a KorrekturElemente_List page and connects the page's
' events to the main window. Each command pairs a menu id with a lambda on the page. Some also
' carry conditions that read the page's state each time they are evaluated, so RefreshRibbon has
' to run after grid refreshes and selection changes for them to match the page. Search requests
' from the page switch to the Liste or Orte module and give it an SQL IN filter built from the
' GUIDs.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>
''' The Korrekturliste tab (KorrekturElemente_List): status filter (open, edited, closed, none), edit and delete the
''' selected entries, refresh and columns; and the page's events for the main window (their observations and places).
''' </summary>
Partial Public Class frmMain

    Private Sub Ribbon_KorrekturElemente(Page As UserControls.DevEx.KorrekturElemente_List)
        ' Each status entry compares Filter_ID_Status with its own status, so at most one of the
        ' three shows checked. Edit and delete depend on at least one selected entry. Their ids
        ' are eMapsFilesCommand values converted to eMenuConstants.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Filter_Offen, Sub() Page.Filter_Status_Set(eKorrekturElementStatus.Offen), Checked:=Function() Page.Filter_ID_Status = eKorrekturElementStatus.Offen, Caption:="Offen"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Filter_Bearbeitet, Sub() Page.Filter_Status_Set(eKorrekturElementStatus.Bearbeitet), Checked:=Function() Page.Filter_ID_Status = eKorrekturElementStatus.Bearbeitet, Caption:="Bearbeitet"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Filter_Abgeschlossen, Sub() Page.Filter_Status_Set(eKorrekturElementStatus.Abgeschlossen), Checked:=Function() Page.Filter_ID_Status = eKorrekturElementStatus.Abgeschlossen, Caption:="Abgeschlossen"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Filter_Clear, Sub() Page.Filter_Status_Clear(), Caption:="Filter entfernen"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, CType(eMapsFilesCommand.KorrekturElemente_Edit, eMenuConstants), Sub() Page.EditSelectedKorrekturElemente(), Function() Page.NumSelected > 0, Caption:="Bearbeiten"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, CType(eMapsFilesCommand.KorrekturElemente_Delete, eMenuConstants), Sub() Page.DeleteSelectedKorrekturElemente(), Function() Page.NumSelected > 0, Caption:="Löschen"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, CType(eMapsFilesCommand.KorrekturElemente_Refresh, eMenuConstants), Sub() Page.FillGrid(True), Caption:="Aktualisieren"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Spaltenkonfiguration, Sub() Page.ShowColumnSelector(), Caption:="Spaltenkonfiguration"),
            Cmd(eMenuConstants.cRibbon_Group_KorrekturElemente_Filter, eMenuConstants.cMenu_KorrekturElemente_Spaltenbreiten_anpassen, Sub() Page.SetColumnWidthsResizeToFit(400, True), Caption:="Spaltenbreiten anpassen")}
        AddRibbonTab(Page, "Korrekturliste", Commands)

        ' Both events re-run RefreshRibbon, so the NumSelected and status conditions above are
        ' read again.
        AddHandler Page.Grid_Refreshed, AddressOf RefreshRibbon
        AddHandler Page.SelectionChanged, AddressOf RefreshRibbon
        ' The observation GUIDs become a BenutzerSQL filter on tblDaten.GUID_Daten in the Liste
        ' module. The cast expects Navigate to return that module's ctlListe.
        AddHandler Page.SearchBeobachtungen, Sub(GUIDs_Daten) CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.BenutzerSQL, "tblDaten.GUID_Daten IN (" & FormatGUIDs(GUIDs_Daten) & ")")
        AddHandler Page.SearchOrte, Sub(GUIDs_Ort) CType(Navigate(ShortcutBar.eModule.Orte), ctlOrteUndGebiete).SetFilter("GUID_Ort IN (" & FormatGUIDs(GUIDs_Ort) & ")")
    End Sub

End Class
