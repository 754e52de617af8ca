' Builds the Eingabe ribbon tab for a ctlEingabe page and connects the page's events to the main
' window. Ribbon_Eingabe puts together a list of PageCommand entries, each one a lambda over the
' page. It then adds one visibility command for every eMenuConstants member whose name marks it as
' an entry field, and hands the whole list to AddRibbonTab. The conditions and check states are
' lambdas, so they read the page's state each time they are called, not when the list is built.
' Storing and save errors go through the two private helpers, which turn the page's error text
' into message boxes.
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList

''' <summary>The Eingabe tab: new, store, cancel, copy, undo, delete, bookmarks, navigation, field visibility and side panels of ctlEingabe.</summary>
Partial Public Class frmMain

    ''' <summary>
    ''' Called with the page the tab belongs to. Every lambda below captures this Page, so the
    ''' commands always act on that instance and never on whatever page is current later.
    ''' </summary>
    Private Sub Ribbon_Eingabe(Page As ctlEingabe)
        ' The seven "Neu" commands differ only in the eKategorie handed to Beobachtung_AddNew. A
        ' Boolean function after the action is the condition handed to Cmd, for example
        ' CanEditBeobachtung for store and change-category. Toggle commands flip a page property
        ' and pass the same property as Checked, so the check mark follows the page. The three
        ' bookmark jumps and clear all share the test BookmarkCountBookmarks > 0. Navigation
        ' always passes the page's own ExcludeAddIn.
        Dim Commands As New List(Of PageCommand) From {
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Amphibien, Sub() Page.Beobachtung_AddNew(eKategorie.Amphibien_Reptilien)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Fische, Sub() Page.Beobachtung_AddNew(eKategorie.Fische)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Saeugetiere, Sub() Page.Beobachtung_AddNew(eKategorie.Saeugetiere)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Voegel, Sub() Page.Beobachtung_AddNew(eKategorie.Voegel)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Wirbellose, Sub() Page.Beobachtung_AddNew(eKategorie.Wirbellose)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Pflanzen, Sub() Page.Beobachtung_AddNew(eKategorie.Pflanzen)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Neu, eMenuConstants.cMenu_Eingabe_Pilze, Sub() Page.Beobachtung_AddNew(eKategorie.Pilze)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_SaveData, Sub() Eingabe_Store(Page), Function() Page.CanEditBeobachtung),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_Cancel, Sub() Page.Beobachtung_Cancel(True)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_Duplizieren, Sub() Page.Beobachtung_Copy(), Function() Page.CanCopy),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_Undo, Sub() Page.UnDoLastItem()),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_Delete, Sub() Page.Beobachtung_Delete(), Function() Page.CanDeleteBeobachtung),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_ChangeKategorie, Sub() Page.Beobachtung_ChangeKategorie(), Function() Page.CanEditBeobachtung),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Edit, eMenuConstants.cMenu_Eingabe_Schreibschutz, Sub() Page.IsWriteProtected = Not Page.IsWriteProtected, Checked:=Function() Page.IsWriteProtected),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Tools, eMenuConstants.cMenu_Eingabe_Refresh, Sub() Page.RefreshData(True)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Tools, eMenuConstants.cMenu_Eingabe_OrteGebiete, Sub() Navigate(ShortcutBar.eModule.Orte)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Tools, eMenuConstants.cMenu_Eingabe_Kartenanzeige, Sub() ShowInKarte(Page.GUID_Daten)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Lesezeichen, eMenuConstants.cMenu_Eingabe_Bookmark, Sub() Page.BookmarkHasBookmark = Not Page.BookmarkHasBookmark, Checked:=Function() Page.BookmarkHasBookmark),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Lesezeichen, eMenuConstants.cMenu_Eingabe_BookmarkLast, Sub() Page.BookmarkPrev(), Function() Page.BookmarkCountBookmarks > 0),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Lesezeichen, eMenuConstants.cMenu_Eingabe_BookmarkNext, Sub() Page.BookmarkNext(), Function() Page.BookmarkCountBookmarks > 0),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Lesezeichen, eMenuConstants.cMenu_Eingabe_Bookmark_Delete, Sub() Page.BookmarksClear(), Function() Page.BookmarkCountBookmarks > 0),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_First, Sub() Page.Navigate(eNavigation.FirstItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Previous, Sub() Page.Navigate(eNavigation.PrevItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Next, Sub() Page.Navigate(eNavigation.NextItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Navigation, eMenuConstants.cMenu_Eingabe_Navigation_Last, Sub() Page.Navigate(eNavigation.LastItem, Page.ExcludeAddIn)),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Einstellungen, eMenuConstants.cMenu_Eingabe_Kartenanzeige_WebTileServer, Sub() Page.SetIsShowWebTileMap(Not Page.IsShowWebTileMap), Checked:=Function() Page.IsShowWebTileMap),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_Zusatzfelder, Sub() Page.IsShowZusatzfelder = Not Page.IsShowZusatzfelder, Checked:=Function() Page.IsShowZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_Details, Sub() Page.IsShowDetails = Not Page.IsShowDetails, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_AdditionalFields, Sub() Page.IsShowAdditionalFields = Not Page.IsShowAdditionalFields, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_Dokumente, Sub() Page.IsShowFiles = Not Page.IsShowFiles, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_KorrekturElemente, Sub() Page.IsShowKorrekturElemente = Not Page.IsShowKorrekturElemente, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_Map, Sub() Page.IsShowMap = Not Page.IsShowMap, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder),
            Cmd(eMenuConstants.cRibbon_Group_Eingabe_Zusatzfelder, eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder_GeographischeElemente, Sub() Page.IsShowGeographischeElemente = Not Page.IsShowGeographischeElemente, Parent:=eMenuConstants.cMenu_Eingabe_AnsichtZusatzfelder)}
        ' The visibility of each entry field (cMenu_Sichtbarkeit_Fields_Eingabe_*) is switched by ChangeFieldsVisible.
        For Each Field As eMenuConstants In [Enum].GetValues(GetType(eMenuConstants))
            ' The loop runs over every value of eMenuConstants and keeps only those whose name
            ' starts with the prefix. A new field command therefore appears here as soon as a
            ' member with that prefix exists, with no change to this list.
            If Not Field.ToString.StartsWith("cMenu_Sichtbarkeit_Fields_Eingabe_") Then Continue For
            ' A local copy of the loop value is made for each pass, so each lambda and caption
            ' below holds its own member.
            Dim F = Field
            ' The caption is the member name with the prefix cut off and underscores turned into
            ' spaces. For example, the prefix followed by A_B is shown as "A B". All these
            ' commands hang under SichtbarkeitEingabefelder in the Einstellungen group.
            Commands.Add(Cmd(eMenuConstants.cRibbon_Group_Eingabe_Einstellungen, F, Sub() Page.ChangeFieldsVisible(F), Parent:=eMenuConstants.cMenu_Eingabe_SichtbarkeitEingabefelder,
                             Caption:=F.ToString.Substring("cMenu_Sichtbarkeit_Fields_Eingabe_".Length).Replace("_", " ")))
        Next
        ' The tab is registered only after the field commands have been appended, so it gets the
        ' complete list.
        AddRibbonTab(Page, "Eingabe", Commands)

        ' The page's wait-bar events go straight to the main window's wait bar, so long page
        ' operations show progress there.
        AddHandler Page.ShowWaitBar, AddressOf ShowWaitBar
        AddHandler Page.CloseWaitBar, AddressOf CloseWaitBar
        AddHandler Page.SetWaitDescription, AddressOf SetWaitDescription
        ' Undo, lock, change and store events are all handed to RefreshRibbon, the same target
        ' every tab in this document uses for page-state changes.
        AddHandler Page.UndoChanged, AddressOf RefreshRibbon
        AddHandler Page.LockStatusChanged, AddressOf RefreshRibbon
        AddHandler Page.BeobachtungChanged, AddressOf RefreshRibbon
        AddHandler Page.BeobachtungStored, AddressOf RefreshRibbon
        ' Filtering by species switches to the Liste module, casts the control that Navigate
        ' returns to ctlListe, and sets an ID_Art filter with the species ID as text.
        AddHandler Page.FilterArt, Sub(ID_Art) CType(Navigate(ShortcutBar.eModule.Liste), ctlListe).SetFilter(eFilterModus.ID_Art, ID_Art.ToString)
        ' The page raises this with a ByRef flag, so the answer given in the handler below goes
        ' back to the page.
        AddHandler Page.ShowMessageSaveError, AddressOf Eingabe_ShowMessageSaveError
    End Sub

    ''' <summary>A record that can't be stored: the user decides whether to leave it (its changes are lost) or to stay.</summary>
    Private Sub Eingabe_ShowMessageSaveError(ErrorMsg As String, ByRef DoContinue As Boolean)
        ' DoContinue becomes True only when the user answers Yes, meaning the changes are
        ' discarded. No and closing the box both leave it False.
        DoContinue = MessageBox.Show(Me, ErrorMsg & vbNewLine & vbNewLine & "Die Beobachtung wurde nicht gespeichert. Änderungen verwerfen?",
                                     _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes
    End Sub

    ''' <summary>Stores the record on the Eingabe page; says why when it can't.</summary>
    Private Sub Eingabe_Store(Page As ctlEingabe)
        ' Starts empty, so a failed store that puts no text in it shows no message.
        Dim ErrorMsg As String = ""
        ' AndAlso skips the message when the store succeeds. After a failure a message appears
        ' only if ErrorMsg holds more than whitespace.
        If Not Page.Beobachtung_Store(True, ErrorMsg) AndAlso ErrorMsg.Trim <> "" Then
            MessageBox.Show(Me, ErrorMsg, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
