' Builds the control's right-click menus from the eMenu enum: a filter-bar menu that is always
' created and handed to _FilterBar and, only when _IsContextMenuEnabled is True, the main list
' menu, the recycle-bin (Papierkorb) menu and a smaller menu for the SQL list. Every entry is
' created through _App.NetObjects.Controls.AddToolStripMenuItem, keyed by the enum member's name
' and value, and clickable entries are wired to the single handler Menu_Clicked, so all these
' menus lead to one handler. Submenus are built by keeping the returned parent item in a local
' variable and adding its children before that variable is reused. A few entries depend on the
' edition or app type read from _App.Version.
#Region "Imports"

Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DotSpatial.Data
Imports GMap.NET
Imports GMap.NET.WindowsForms
Imports GMap.NET.WindowsForms.Markers
Imports Syncfusion.GridHelperClasses
Imports NORNERIO.MultiBaseCS.PromptBuilder

Imports System.Security.Cryptography

#End Region ' Imports

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Creates and fills the four ContextMenuStrip fields in a fixed order. It should run after
    ''' _FilterBar has been created, because the filter bar only receives its header menu if that
    ''' field is already set when this method executes.
    ''' </summary>
    Private Sub ContextMenu_Init()


        ' Holds the most recently added parent item. Each new assignment redirects where the
        ' following submenu entries go, so a child must be added after its own parent and before
        ' the next parent is assigned to this variable.
        Dim MenuItem As ToolStripMenuItem

        ' A new strip is created on every call and replaces any earlier one in the field. The
        ' assignment to _FilterBar.ContextMenuHeader further down is what makes the filter bar use
        ' this new instance rather than an older one.
        _ContextMenuFilterBar = New System.Windows.Forms.ContextMenuStrip()

        With _ContextMenuFilterBar
            .Items.Clear()

            ' The same four display settings are applied to every strip built in this method.
            ' ShowImageMargin reserves the column in which item icons are drawn, and
            ' ShowItemToolTips lets the items show their tooltips on hover.
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The helper calls share one argument pattern: the target strip or parent item, a key
        ' string, the caption, the enum value, an image or Nothing, a second text, the display
        ' style and, for clickable entries, the handler. For example,
        ' eMenu.cCMenu_FilterBar_CountItems.ToString yields the text cCMenu_FilterBar_CountItems,
        ' because Enum.ToString returns the member name.
        With _App.NetObjects.Controls

            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_CountItems.ToString, "Ermittle Anzahl", eMenu.cCMenu_FilterBar_CountItems, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lightbulb), "Ermittle Anzahl", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' These three filter-bar entries pass Nothing instead of an image and use text
            ' display, unlike the icon entries around them.
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_ShowLastSQLStatement.ToString, "SQL-Statement anzeigen", eMenu.cCMenu_FilterBar_ShowLastSQLStatement, Nothing, "SQL-Statement anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_SyntaxCheck.ToString, "Automatische Syntaxkorrektur", eMenu.cCMenu_FilterBar_SyntaxCheck, Nothing, "Automatische Syntaxkorrektur", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_SimpleSyntaxHelp.ToString, "Einfache Syntaxhilfe verwenden", eMenu.cCMenu_FilterBar_SimpleSyntaxHelp, Nothing, "Einfache Syntaxhilfe verwenden", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' Separators split the filter-bar menu into groups. Only the separator after the AI
            ' prompt entry is given a key; the others are added with the strip alone.
            .AddToolStripSeparator(_ContextMenuFilterBar)

            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_ShowFilter.ToString, "aktuellen Filter anzeigen", eMenu.cCMenu_FilterBar_ShowFilter, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.filter), "aktuellen Filter anzeigen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_ClearFilter.ToString, "Filter löschen", eMenu.cCMenu_FilterBar_ClearFilter, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.FilterDelete), "Filter löschen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_ResetFilter.ToString, "Filter entfernen", eMenu.cCMenu_FilterBar_ResetFilter, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.filter_remove), "Filter entfernen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenuFilterBar)

            ' The AI prompt entry's caption and second text differ, the second being the longer
            ' explanation. It is added together with the keyed separator on the next line, so both
            ' can be found by their enum-derived names.
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_KIPrompt.ToString, "Prompt für KI erstellen", eMenu.cCMenu_FilterBar_KIPrompt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lightbulb), "Erstellt einen Prompt zur Ausführung in einer KI", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_KIPromptSeperator.ToString)

            ' This group covers saved SQL statements: searching for one, saving the current one
            ' and editing the stored list, each with its own database icon.
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_LoadSQLStatement.ToString, "SQL-Statement suchen", eMenu.cCMenu_FilterBar_LoadSQLStatement, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.database_sql), "SQL-Statement suchen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_SaveSQLStatement.ToString, "SQL-Statement speichern", eMenu.cCMenu_FilterBar_SaveSQLStatement, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.database_save), "SQL-Statement speichern", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_ShowSQLStatements.ToString, "SQL-Statements bearbeiten", eMenu.cCMenu_FilterBar_ShowSQLStatements, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.database_list), "SQL-Statements bearbeiten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenuFilterBar)

            ' No handler is passed for this parent, so this method attaches no click action to it.
            ' It serves as the container for the three font-size choices that follow, and those
            ' choices carry the clicks.
            MenuItem = .AddToolStripMenuItem(_ContextMenuFilterBar, eMenu.cCMenu_FilterBar_FontSize.ToString, "Schriftgröße anpassen", eMenu.cCMenu_FilterBar_FontSize, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.font), "Schriftgröße anpassen", ToolStripItemDisplayStyle.Image)

            ' Small, medium and large are attached to the font-size parent through MenuItem rather
            ' than to the strip, which is why MenuItem had to be assigned on the line before.
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_FilterBar_FontSize_Small.ToString, "Klein", eMenu.cCMenu_FilterBar_FontSize_Small, Nothing, "Klein", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_FilterBar_FontSize_Medium.ToString, "Mittel", eMenu.cCMenu_FilterBar_FontSize_Medium, Nothing, "Mittel", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_FilterBar_FontSize_Large.ToString, "Groß", eMenu.cCMenu_FilterBar_FontSize_Large, Nothing, "Groß", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

        End With


        ' The filter-bar menu is attached before the _IsContextMenuEnabled check, so the filter
        ' bar gets its menu even when all other menus are skipped. If _FilterBar is Nothing, the
        ' new strip is built but stays unattached.
        If (_FilterBar IsNot Nothing) Then
            _FilterBar.ContextMenuHeader = _ContextMenuFilterBar
        End If


        ' #######################################################################
        If (_IsContextMenuEnabled = False) Then Exit Sub
        ' #######################################################################


        _ContextMenu = New System.Windows.Forms.ContextMenuStrip()



        ' Code from here on runs only when _IsContextMenuEnabled is True. Otherwise _ContextMenu,
        ' _ContextMenuPapierkorb and _ContextMenuSQLList are not assigned by this call, and any
        ' code that reads them has to allow for that.
        With _ContextMenu
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With


        ' The main list menu is filled in display order: selection filter, copy, views, edit
        ' commands, status submenus, places, labels, delete and map functions.
        With _App.NetObjects.Controls
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_SetFilter.ToString, "Auswahlbasierter Filter", eMenu.cCMenu_List_SetFilter, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.filter_edit), "Auswahlbasierter Filter", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            ' Keyed separators such as this one receive both the enum name and the enum value,
            ' unlike the plain separators that are added with only the strip or parent.
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_List_SetFilter_Seperator.ToString, eMenu.cCMenu_List_SetFilter_Seperator)

            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_CopyValue.ToString, "Kopieren", eMenu.cCMenu_List_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.copy), "Kopieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            ' Both this parent and its child are wired to Menu_Clicked. The parent is kept in
            ' MenuItem so that the key-column choice can be added beneath it.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_CopyKeyValues.ToString, "Schlüsselwerte kopieren (Liste)", eMenu.cCMenu_List_CopyKeyValues, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.copy), "Schlüsselwerte als Liste kopieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' GUID_Daten is the only key column listed under the copy-key-values parent.
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_CopyKeyValues_GUID_Daten.ToString, "GUID_Daten", eMenu.cCMenu_List_CopyKeyValues_GUID_Daten, Nothing, "GUID_Daten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' This keyed separator closes the copy group before the view entries begin.
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_List_CopyValue_Seperator.ToString, eMenu.cCMenu_List_CopyValue_Seperator)

            ' The input view and group view entries open other views of the observations and each
            ' carry an icon.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_ShowEingabe.ToString, "Eingabe-Ansicht", eMenu.cCMenu_List_ShowEingabe, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.application_form_edit_2), "Eingabe-Ansicht", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_ShowGroup.ToString, "Gruppenansicht", eMenu.cCMenu_List_ShowGroup, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.application_group), "Gruppenansicht", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            ' The add-in entry is stored in MenuItem only so that its font can be changed below.
            ' No child is added to it before MenuItem is reassigned.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_ShowAddIn.ToString, "In Erweiterung anzeigen", eMenu.cCMenu_List_ShowAddIn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.log_icon), "In Erweiterung anzeigen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            ' In the Testversion edition this entry is emphasised: the new Font copies the family
            ' and size of the item's current font and switches the style to bold. All other
            ' editions keep the default font.
            If (_App.Version.AppEdition = clsEnums.eAppEdition.Testversion) Then
                MenuItem.Font = New Drawing.Font(MenuItem.Font, FontStyle.Bold)
            End If
            ' The bookmark entry's second text says it both sets and clears bookmarks, matching
            ' the toggle caption.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_SetBookMarks.ToString, "Lesezeichen umschalten", eMenu.cCMenu_List_SetBookMarks, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.bookmark), "Lesezeichen setzen/aufheben", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' Only the Professional app type gets the map entry for selected observations; for
            ' other types it is never created, so a lookup by its key finds nothing. A
            ' Professional Testversion therefore shows both the bold add-in entry and this map
            ' entry.
            If (_App.Version.AppType = clsEnums.eAppType.Professional) Then
                .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_ShowSelectedInMap.ToString, "Ausgewählte Beobachtungen in Karte anzeigen", eMenu.cCMenu_List_ShowSelectedInMap, Nothing, "Ausgewählte Beobachtungen in Karte anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            End If

            ' This keyed separator ends the view group. Below it come the edit commands, which are
            ' added without icons.
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_List_Show_Seperator.ToString, eMenu.cCMenu_List_Show_Seperator)

            ' The ringing (Beringung) and recovery (Wiederfund) editing entries are added
            ' unconditionally, without any edition or app-type check.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_Edit_BirdBase_Beringung.ToString, "Beringung bearbeiten", eMenu.cCMenu_List_Edit_BirdBase_Beringung, Nothing, "Beringung bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_Edit_BirdBase_Wiederfund.ToString, "Wiederfund bearbeiten", eMenu.cCMenu_List_Edit_BirdBase_Wiederfund, Nothing, "Wiederfund bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' These five edit entries act on the records and use text display with no image:
            ' observations, remark, further count fields, additional fields and correction
            ' entries.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditData.ToString, "Beobachtungen bearbeiten", eMenu.cCMenu_List_EditData, Nothing, "Beobachtung(en) bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditBemerkung.ToString, "Bemerkung bearbeiten", eMenu.cCMenu_List_EditBemerkung, Nothing, "Bemerkung bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditAnzahl.ToString, "weitere Anzahlfelder bearbeiten", eMenu.cCMenu_List_EditAnzahl, Nothing, "Anzahlfelder bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditDetails.ToString, "Zusatzfelder bearbeiten", eMenu.cCMenu_List_EditDetails, Nothing, "Zusatzfelder bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_SetKorrekturElemente.ToString, "Korrektureintrag hinzufügen", eMenu.cCMenu_List_SetKorrekturElemente, Nothing, "Korrektureintrag hinzufügen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' The plain separator opens the block of status submenus.
            .AddToolStripSeparator(_ContextMenu)
            ' The lock-status parent has no handler and only groups the on and off choices. Those
            ' choices reuse the closed and open lock icons, and later on/off pairs use the same
            ' icons.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditLockStatus.ToString, "Änderungsschutz", eMenu.cCMenu_List_EditLockStatus, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit), "Änderungsschutz", ToolStripItemDisplayStyle.Image)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditLockStatusOn.ToString, "Änderungsschutz einschalten", eMenu.cCMenu_List_EditLockStatusOn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_lock), "Änderungsschutz einschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditLockStatusOff.ToString, "Änderungsschutz ausschalten", eMenu.cCMenu_List_EditLockStatusOff, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_open), "Änderungsschutz ausschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' Unlike the lock parent, this parent is wired to Menu_Clicked as well as its three
            ' children, which convert records to an observation, a negative record or a species
            ' that is not mapped.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditBeobachtungstyp.ToString, "Beobachtungstyp", eMenu.cCMenu_List_EditBeobachtungstyp, Nothing, "Beobachtungstyp", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditBeobachtungstyp_Positiv.ToString, "In Beobachtung konvertieren", eMenu.cCMenu_List_EditBeobachtungstyp_Positiv, Nothing, "In Beobachtung konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditBeobachtungstyp_Negativ.ToString, "In Negativnachweis konvertieren", eMenu.cCMenu_List_EditBeobachtungstyp_Negativ, Nothing, "In Negativnachweis konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditBeobachtungstyp_NichtKartiert.ToString, "In nicht kartierte Art konvertieren", eMenu.cCMenu_List_EditBeobachtungstyp_NichtKartiert, Nothing, "In nicht kartierte Art konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)


            ' This parent has no handler. Its submenu is split by two keyed separators into
            ' reset-all, three single resets (flight route, print status, error check) and the
            ' maintenance run.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditFlagDataValid.ToString, "Berechnungsstatus zurücksetzen", eMenu.cCMenu_List_EditFlagDataValid, Nothing, "Berechnungsstatus zurücksetzen", ToolStripItemDisplayStyle.Text)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_All.ToString, "Alles zurücksetzen", eMenu.cCMenu_List_EditFlagDataValid_All, Nothing, "Alle Berechnungselemente zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            ' The separator is added to the submenu parent rather than to the strip, so it appears
            ' inside the reset submenu.
            .AddToolStripSeparator(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_All_Seperator.ToString)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_DataValid.ToString, "Flugstreckenberechnung zurücksetzen", eMenu.cCMenu_List_EditFlagDataValid_DataValid, Nothing, "Flugstreckenberechnung zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_DruckstatusValid.ToString, "Druckstatus zurücksetzen", eMenu.cCMenu_List_EditFlagDataValid_DruckstatusValid, Nothing, "Druckstatus zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_KorrekturDataValid.ToString, "Fehlerprüfung zurücksetzen", eMenu.cCMenu_List_EditFlagDataValid_KorrekturDataValid, Nothing, "Fehlerprüfung zurücksetzen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_DoWork_Seperator.ToString)
            ' The maintenance run is the last child, set apart by the second keyed separator; its
            ' second text limits it to the selected records.
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFlagDataValid_DoWork.ToString, "Datenpflege durchführen", eMenu.cCMenu_List_EditFlagDataValid_DoWork, Nothing, "Datenpflege für die ausgewählten Datensätze durchführen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' The files parent has no handler and groups two choices: adding a new file or
            ' attaching one that already exists.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditFiles.ToString, "Bilder und Dokumente", eMenu.cCMenu_List_EditFiles, Nothing, "Bilder und Dokumente", ToolStripItemDisplayStyle.Text)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFilesAdd.ToString, "Neue Datei hinzufügen", eMenu.cCMenu_List_EditFilesAdd, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.file_new), "Neue Datei hinzufügen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFilesSelect.ToString, "Vorhandene Datei auswählen", eMenu.cCMenu_List_EditFilesSelect, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.attach), "Vorhandene Datei auswählen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' The duplicates submenu has three groups split by unnamed separators: removing
            ' records from the current duplicate list (optionally also excluding them from new
            ' searches), expanding or collapsing all groups, and moving duplicates to the recycle
            ' bin.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_Duplikate.ToString, "Duplikate", eMenu.cCMenu_List_Duplikate, Nothing, "Duplikate", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Remove.ToString, "Aus Duplikaten entfernen", eMenu.cCMenu_List_Duplikate_Remove, Nothing, "Beobachtungen aus der aktuellen Duplikatliste entfernen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Remove_And_Deactivate.ToString, "Für Duplikatsuche deaktivieren", eMenu.cCMenu_List_Duplikate_Remove_And_Deactivate, Nothing, "Beobachtungen aus der aktuellen Duplikatliste entfernen und für eine neue Duplikatsuche deaktivieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Expand_All.ToString, "Alle Duplikatgruppen erweitern", eMenu.cCMenu_List_Duplikate_Expand_All, Nothing, "Alle vorhandenen Duplikatgruppen erweitern", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Close_All.ToString, "Alle Duplikatgruppen schließen", eMenu.cCMenu_List_Duplikate_Close_All, Nothing, "Alle vorhandenen Duplikatgruppen schließen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem)
            ' The two delete entries differ in scope: the first covers duplicates of the selected
            ' observations only, the second all duplicates in the current list view.
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Delete.ToString, "Alle Duplikate löschen (ausgewählte Beobachtungen)", eMenu.cCMenu_List_Duplikate_Delete, Nothing, "Alle Duplikate für die ausgewählten Beobachtungen werden in den Papierkorb verschoben", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Duplikate_Delete_All.ToString, "Alle Duplikate löschen", eMenu.cCMenu_List_Duplikate_Delete_All, Nothing, "Alle Duplikate der aktuellen Listenansicht werden in den Papierkorb verschoben", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' Both the export parent and its children carry Menu_Clicked. The XLSX and XML entries
            ' reappear with the same keys in the SQL list menu at the end of this method.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_Export.ToString, "Exportieren", eMenu.cCMenu_List_Export, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.export), "Exportieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_ExportXLSX.ToString, "Excel-Datei exportieren", eMenu.cCMenu_List_ExportXLSX, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.page_excel), "Daten als Excel-Datei exportieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_ExportXML.ToString, "XML-Datei exportieren", eMenu.cCMenu_List_ExportXML, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.page_white_code), "Daten als XML-Datei exportieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' The export-marker pair reuses the closed and open lock icons already used for the
            ' change-protection submenu.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditExport.ToString, "Exportmarkierung", eMenu.cCMenu_List_EditExport, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.report_edit), "Exportmarkierung", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditExportOn.ToString, "Exportmarkierung einschalten", eMenu.cCMenu_List_EditExportOn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_lock), "Exportmarkierung einschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditExportOff.ToString, "Exportmarkierung ausschalten", eMenu.cCMenu_List_EditExportOff, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_open), "Exportmarkierung ausschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' The filter-marker parent passes no image and uses text display, while its on and off
            ' children show lock icons.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditFilter.ToString, "Filtermarkierung", eMenu.cCMenu_List_EditFilter, Nothing, "Filtermarkierung", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFilterOn.ToString, "Filtermarkierung einschalten", eMenu.cCMenu_List_EditFilterOn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_lock), "Filtermarkierung einschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditFilterOff.ToString, "Filtermarkierung ausschalten", eMenu.cCMenu_List_EditFilterOff, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_open), "Filtermarkierung ausschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' This parent reuses the application_group icon of the group view entry. Its children
            ' convert records either into one group observation or into single observations.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditGruppenbeobachtung.ToString, "Gruppenbeobachtung", eMenu.cCMenu_List_EditGruppenbeobachtung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.application_group), "Gruppenbeobachtung", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditGruppenbeobachtung_Gruppe.ToString, "In Gruppenbeobachtung konvertieren", eMenu.cCMenu_List_EditGruppenbeobachtung_Gruppe, Nothing, "In Gruppenbeobachtung konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditGruppenbeobachtung_Einzelbeobachtung.ToString, "In Einzelbeobachtungen konvertieren", eMenu.cCMenu_List_EditGruppenbeobachtung_Einzelbeobachtung, Nothing, "In Einzelbeobachtungen konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' The literature submenu adds an entry for the observation and lists existing entries
            ' either per observation or per species (Art).
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_Literatur.ToString, "Literatur", eMenu.cCMenu_List_Literatur, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.reported), "Literatur", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_AddLiteraturMapping.ToString, "Literatureintrag hinzufügen (Beobachtung)", eMenu.cCMenu_List_AddLiteraturMapping, Nothing, "Literatureintrag hinzufügen (Beobachtung)", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditLiteraturMappingBeobachtung.ToString, "Literatureinträge anzeigen (Beobachtung)", eMenu.cCMenu_List_EditLiteraturMappingBeobachtung, Nothing, "Literatureinträge anzeigen (Beobachtung)", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditLiteraturMappingArt.ToString, "Literatureinträge anzeigen (Art)", eMenu.cCMenu_List_EditLiteraturMappingArt, Nothing, "Literatureinträge anzeigen (Art)", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' The cloud submenu marks records for synchronisation or unmarks them; the second text
            ' of the off entry limits it to records not yet synchronised. After an unnamed
            ' separator come a forced re-upload and a forced re-download.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditCloud.ToString, "MultiBaseCS Cloud", eMenu.cCMenu_List_EditCloud, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.clouds), "MultiBaseCS Cloud", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditCloud_SyncOn.ToString, "Für Synchronisation markieren", eMenu.cCMenu_List_EditCloud_SyncOn, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_lock), "Synchronisation mit der MultiBaseCS Cloud einschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditCloud_SyncOff.ToString, "Nicht für Synchronisation markieren", eMenu.cCMenu_List_EditCloud_SyncOff, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.lock_edit_open), "Synchronisation für noch nicht synchronisierte Datensätze ausschalten", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditCloud_Reset_Upload.ToString, "Neu hochladen", eMenu.cCMenu_List_EditCloud_Reset_Upload, Nothing, "Datensätze erneut in die MultiBaseCS Cloud heraufladen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditCloud_Reset_Download.ToString, "Neu herunterladen", eMenu.cCMenu_List_EditCloud_Reset_Download, Nothing, "Datensätze erneut aus der MultiBaseCS Cloud herunterladen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' The places parent has no handler and holds ten entries in three groups: assigning a
            ' place or base place, clearing or converting the assignment, editing or showing the
            ' place, and then geometry, web-tile map and filter actions.
            MenuItem = .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditOrtszuordnung.ToString, "Orte und Gebiete", eMenu.cCMenu_List_EditOrtszuordnung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.world), "Orte und Gebiete", ToolStripItemDisplayStyle.Image)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditOrtszuordnungFestSelect.ToString, "Neue Ortszuordnung setzen", eMenu.cCMenu_List_EditOrtszuordnungFestSelect, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.world), "Neue Ortszuordnung setzen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditOrtszuordnungBasisOrtSelect.ToString, "Neuen Basisort setzen", eMenu.cCMenu_List_EditOrtszuordnungBasisOrtSelect, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.generic_locations), "Neuen Basisort setzen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditOrtszuordnungClear.ToString, "Ortszuordnung löschen", eMenu.cCMenu_List_EditOrtszuordnungClear, Nothing, "Ortszuordnung löschen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditOrtszuordnungSave.ToString, "Zu gespeicherten Orten konvertieren", eMenu.cCMenu_List_EditOrtszuordnungSave, Nothing, "Zu gespeicherten Orten konvertieren", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_EditOrt.ToString, "Ort bearbeiten", eMenu.cCMenu_List_EditOrt, Nothing, "Ort bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_ShowOrt.ToString, "Ort in Orte und Gebiete anzeigen", eMenu.cCMenu_List_ShowOrt, Nothing, "Ort in Orte und Gebiete anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(MenuItem)
            ' The geometry is copied as WKT text. The two filter entries differ only in the
            ' recursive option named in their captions.
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Ort_CopyWKT.ToString, "Geometrie kopieren (WKT)", eMenu.cCMenu_List_Ort_CopyWKT, Nothing, "Geometrie kopieren (WKT)", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Ort_ShowInWebTileMap.ToString, "In WebTile-Karte anzeigen", eMenu.cCMenu_List_Ort_ShowInWebTileMap, Nothing, "In WebTile-Karte anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Ort_FilterOrt.ToString, "Nach Orten filtern", eMenu.cCMenu_List_Ort_FilterOrt, Nothing, "Nach Ort filtern", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(MenuItem, eMenu.cCMenu_List_Ort_FilterOrtRekursiv.ToString, "Nach Orten filtern (Rekursiv)", eMenu.cCMenu_List_Ort_FilterOrtRekursiv, Nothing, "Nach Ort filtern (Rekursiv)", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' Editing base places sits at the top level of the list menu, outside the places
            ' submenu.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_EditReferenzort.ToString, "Basisorte bearbeiten", eMenu.cCMenu_List_EditReferenzort, Nothing, "Basisorte für BirdBase bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            .AddToolStripSeparator(_ContextMenu)

            ' Adding to label printing is followed by a keyed separator, which keeps it apart from
            ' the delete entry.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_AddToEtiketten.ToString, "Zum Etikettendruck hinzufügen", eMenu.cCMenu_List_AddToEtiketten, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.label), "Zum Etikettendruck hinzufügen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_List_AddToEtiketten_Seperator.ToString, eMenu.cCMenu_List_AddToEtiketten_Seperator)

            ' Deleting from the list uses eMenu.cCMenu_List_DeleteItems, a different value from
            ' the final delete in the recycle-bin menu, although both use the same icon.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_DeleteItems.ToString, "Beobachtungen löschen", eMenu.cCMenu_List_DeleteItems, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.record_delete), "Beobachtungen löschen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu, eMenu.cCMenu_List_Delete_Seperator.ToString, eMenu.cCMenu_List_Delete_Seperator)

            ' The map entry and the radius search close the list menu with no separator after
            ' them. The radius search's second text describes searching around the selected
            ' observations.
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_ShowInMap.ToString, "In Karte anzeigen", eMenu.cCMenu_List_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.map), "In Karte anzeigen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, eMenu.cCMenu_List_SpatialQuery.ToString, "Umkreissuche", eMenu.cCMenu_List_SpatialQuery, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.world_magnify), "Sucht andere Beobachtungen in einem definierten Umkreis um die ausgewählten Beobachtungen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

        End With


        ' #######################################################################
        ' ### Papierkorb-Cursor ...
        ' #######################################################################

        _ContextMenuPapierkorb = New System.Windows.Forms.ContextMenuStrip()



        ' The recycle-bin strip receives the same display settings as the other strips.
        With _ContextMenuPapierkorb
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The recycle-bin menu offers only two entries, restore and final delete, each with its
        ' own eMenu value.
        With _App.NetObjects.Controls

            .AddToolStripMenuItem(_ContextMenuPapierkorb, eMenu.cCMenu_Papierkorb_Restore.ToString, "Beobachtungen wiederherstellen", eMenu.cCMenu_Papierkorb_Restore, Nothing, "Ausgewählte Beobachtungen wiederherstellen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            ' This final delete uses cCMenu_Papierkorb_Delete and the record_delete icon that the
            ' list's delete entry also uses, so the two entries can only be told apart by their
            ' enum values.
            .AddToolStripMenuItem(_ContextMenuPapierkorb, eMenu.cCMenu_Papierkorb_Delete.ToString, "Beobachtungen löschen", eMenu.cCMenu_Papierkorb_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.record_delete), "Ausgewählte Beobachtungen endgültig löschen", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

        End With


        ' #######################################################################
        ' ### SQL-List-Cursor ...
        ' #######################################################################

        _ContextMenuSQLList = New System.Windows.Forms.ContextMenuStrip()


        ' The SQL list strip receives the same display settings as the other strips.
        With _ContextMenuSQLList
            .Items.Clear()

            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With


        With _App.NetObjects.Controls

            ' These three entries reuse the keys and enum values of the copy and export items in
            ' _ContextMenu. Any code that identifies items only by those values therefore treats
            ' them as the same commands.
            .AddToolStripMenuItem(_ContextMenuSQLList, eMenu.cCMenu_List_CopyValue.ToString, "Kopieren", eMenu.cCMenu_List_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.copy), "Kopieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

            ' The plain separator sets the copy entry apart from the two export formats.
            .AddToolStripSeparator(_ContextMenuSQLList)

            .AddToolStripMenuItem(_ContextMenuSQLList, eMenu.cCMenu_List_ExportXLSX.ToString, "Excel-Datei exportieren", eMenu.cCMenu_List_ExportXLSX, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.page_excel), "Daten als Excel-Datei exportieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenuSQLList, eMenu.cCMenu_List_ExportXML.ToString, "XML-Datei exportieren", eMenu.cCMenu_List_ExportXML, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.page_white_code), "Daten als XML-Datei exportieren", ToolStripItemDisplayStyle.Image, AddressOf Me.Menu_Clicked)

        End With


    End Sub


End Class
