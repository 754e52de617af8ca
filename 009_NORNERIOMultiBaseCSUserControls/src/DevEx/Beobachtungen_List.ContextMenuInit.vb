' Builds the right-click menus of Beobachtungen_List. The filter-bar menu is always built. Only
' when _IsContextMenuEnabled is set are three more menus built: a main grid menu, a Papierkorb
' menu and an SQL-list menu, all three on GridGroupingControl. Each menu has its own helper
' (_MenuHelferFilter, _MenuHelfer, _MenuHelferPapierkorb, _MenuHelferSQL), which creates the menu,
' its entries, check entries and submenus, and receives the TrennerSetzen calls. Every clickable
' entry goes to the one handler Menu_Clicked and carries a numeric ID, 1000xx for the filter bar
' and 2000xx for the grid menus, and that ID is what the handler tells entries apart by. The
' method reads _App.NetObjects and _App.Version and calls the helpers directly, so all of them
' must be set before it runs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Utils.Menu

Namespace DevEx
Partial Public Class Beobachtungen_List : Inherits ctlBase

#Region "Private Member"

#End Region

#Region "Private Methods"

  ''' <summary>
  ''' Each call assigns newly created menu objects to _ContextMenuFilterBar and, when enabled, to
  ''' _ContextMenu, _ContextMenuPapierkorb and _ContextMenuSQLList. Calling it again replaces the
  ''' objects those fields held before.
  ''' </summary>
  Private Sub ContextMenu_Init()

    ' MenueAnlegen is handed _FilterBar before the Nothing check further down. So the filter menu
    ' is created even when there is no filter bar, and only attaching it to the bar is skipped.
    _ContextMenuFilterBar = _MenuHelferFilter.MenueAnlegen(_FilterBar)
    ' Entry arguments follow one pattern throughout: target menu, ID, caption, image (Nothing for
    ' none), a second text (here equal to the caption, elsewhere a longer description), and the
    ' Menu_Clicked handler. IDs are distinct within each menu, so a new entry needs an unused
    ' number unless it should trigger an existing action.
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100001, "Anzahl ermitteln", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Anzahl_Zeigen), "Anzahl ermitteln", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100010, "SQL-Statement anzeigen", Nothing, "SQL-Statement anzeigen", AddressOf Me.Menu_Clicked)
    ' HakenAnlegen takes the same arguments as EintragAnlegen and is used for 100002, 100011 and
    ' the three font sizes. No check state is set for any of them in this method.
    _MenuHelferFilter.HakenAnlegen(_ContextMenuFilterBar, 100002, "Automatische Syntaxkorrektur", Nothing, "Automatische Syntaxkorrektur", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.HakenAnlegen(_ContextMenuFilterBar, 100011, "Einfache Syntaxhilfe verwenden", Nothing, "Einfache Syntaxhilfe verwenden", AddressOf Me.Menu_Clicked)
    ' TrennerSetzen receives only a number and no menu. Its effect can therefore only depend on
    ' the helper and on where the call sits among the entry calls, so keep it between the same two
    ' entries when reordering. Most calls pass 0, and some pass an ID of their own, such as 100018
    ' below.
    _MenuHelferFilter.TrennerSetzen(0)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100016, "Aktuellen Filter anzeigen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_FilterTagepot), "Aktuellen Filter anzeigen", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100003, "Filter löschen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Datei_Löschten), "Filter löschen", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100008, "Filter entfernen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Filter), "Filter entfernen", AddressOf Me.Menu_Clicked)

    _MenuHelferFilter.TrennerSetzen(0)
    ' Unlike most entries, 100017 has a second text that differs from its caption.
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100017, "Prompt für KI erstellen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Ki_PromptErstellen), "Erstellt einen Prompt zur Ausführung in einer KI", AddressOf Me.Menu_Clicked)

    ' This separator carries its own filter-range ID, 100018, instead of 0.
    _MenuHelferFilter.TrennerSetzen(100018)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100006, "SQL-Statement suchen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Suchen), "SQL-Statement suchen", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100007, "SQL-Statement speichern", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Speichern), "SQL-Statement speichern", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.EintragAnlegen(_ContextMenuFilterBar, 100004, "SQL-Statements bearbeiten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Sql), "SQL-Statements bearbeiten", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.TrennerSetzen(0)

    ' lObjUntermenu is declared here for the font-size submenu 100015 and reused for every grid
    ' submenu below. UntermenuAnlegen takes no handler, so only the children 100012 to 100014,
    ' added with HakenAnlegen, are wired to Menu_Clicked.
    Dim lObjUntermenu As DXSubMenuItem = _MenuHelferFilter.UntermenuAnlegen(_ContextMenuFilterBar, 100015, "Schriftgröße anpassen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Option))
    _MenuHelferFilter.HakenAnlegen(lObjUntermenu, 100012, "Klein", Nothing, "Klein", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.HakenAnlegen(lObjUntermenu, 100013, "Mittel", Nothing, "Mittel", AddressOf Me.Menu_Clicked)
    _MenuHelferFilter.HakenAnlegen(lObjUntermenu, 100014, "Groß", Nothing, "Groß", AddressOf Me.Menu_Clicked)

    ' ContextMenuHeaderDev is the only place the filter menu is handed to the bar. Without a
    ' filter bar the menu is held only in _ContextMenuFilterBar.
    If Not _FilterBar Is Nothing Then
      Me._FilterBar.ContextMenuHeaderDev = _ContextMenuFilterBar
    End If

    ' When _IsContextMenuEnabled is False, nothing below runs. _ContextMenu,
    ' _ContextMenuPapierkorb and _ContextMenuSQLList are then not assigned by this call, and only
    ' the filter-bar menu is built.
    If _IsContextMenuEnabled Then

      'Kontextmenü öffnen
      _ContextMenu = _MenuHelfer.MenueAnlegen(GridGroupingControl)

      'Auswahlbasierter Filter
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200002, "Auswahlbasierter Filter", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Filter_Auswahl), "Auswahlbasierter Filter", AddressOf Me.Menu_Clicked)

      ' Separators in the grid menu pass either 0 or an ID from the grid range, here 200001 and
      ' later 200020, 200021, 200022, 200023, 200070 and 200071.
      _MenuHelfer.TrennerSetzen(200001)

      'Kopieren
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200003, "Kopieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_ClipboardCopy), "Kopieren", AddressOf Me.Menu_Clicked)
      ' Submenu 200075 gets no image and no handler. Its single child 200076 is the only ID
      ' Menu_Clicked receives from it, so offering further values means adding more children to
      ' lObjUntermenu2.
      Dim lObjUntermenu2 As DXSubMenuItem = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200075, "Schlüsselwerte kopieren (Liste)", Nothing)
      _MenuHelfer.EintragAnlegen(lObjUntermenu2, 200076, "GUID_Daten", Nothing, "GUID_Daten", AddressOf Me.Menu_Clicked)

      'Ansichten umschalten
      _MenuHelfer.TrennerSetzen(200020)
      ' 200004 and 200005 switch the view and sit directly on _ContextMenu rather than in a
      ' submenu.
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200004, "Eingabe-Ansicht", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_RecordBackward), "Eingabe-Ansicht", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200005, "Gruppenansicht", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_GroupColumns), "Gruppenansicht", AddressOf Me.Menu_Clicked)

      'NORNERIO.MultiBase
      Dim lobjExtension As DXMenuItem = _MenuHelfer.EintragAnlegen(_ContextMenu, 200006, "In Erweiterung anzeigen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Config_Ansicht), "In Erweiterung anzeigen", AddressOf Me.Menu_Clicked)
      ' The DXMenuItem returned by EintragAnlegen is kept only to change its appearance. With
      ' edition AMB the entry is drawn bold through FontStyleDelta, and in any other edition it
      ' keeps the default style. Its ID 200006 and handler are the same in every edition.
      If Me._App.Version.AppEdition = clsEnums.eAppEdition.AMB Then
        lobjExtension.Appearance.FontStyleDelta = FontStyle.Bold
      End If
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200007, "Lesezeichen umschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Lesezeichen), "Lesezeichen setzen/aufheben", AddressOf Me.Menu_Clicked)

      ' Entry 200015 is created only when AppType is BirdBase. In any other app type this menu
      ' never delivers 200015 to Menu_Clicked, and code that looks the entry up by ID has to allow
      ' for it being absent.
      If Me._App.Version.AppType = clsEnums.eAppType.BirdBase Then
        _MenuHelfer.EintragAnlegen(_ContextMenu, 200015, "Ausgewählte Beobachtungen in Karte anzeigen", Nothing, "Ausgewählte Beobachtungen in Karte anzeigen", AddressOf Me.Menu_Clicked)
      End If

      'Beobachtungen bearbeiten
      _MenuHelfer.TrennerSetzen(200021)
      ' The editing entries 200055, 200056, 200024, 200029, 200078, 200025 and 200082 are added to
      ' _ContextMenu itself. Their IDs are not in numeric order, so an ID says nothing about an
      ' entry's position.
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200055, "Beringung bearbeiten", Nothing, "Beringung bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200056, "Wiederfund bearbeiten", Nothing, "Wiederfund bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200024, "Beobachtungen bearbeiten", Nothing, "Beobachtung(en) bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200029, "Bemerkung bearbeiten", Nothing, "Bemerkung bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200078, "Weitere Anzahlfelder bearbeiten", Nothing, "Anzahlfelder bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200025, "Zusatzfelder bearbeiten", Nothing, "Zusatzfelder bearbeiten", AddressOf Me.Menu_Clicked)

      'Korrektureintrag hinzufügen
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200082, "Korrektureintrag hinzufügen", Nothing, "Korrektureintrag hinzufügen", AddressOf Me.Menu_Clicked)

      ' This separator and the later ones with 0 are called on _MenuHelfer without naming a menu,
      ' exactly like the numbered ones.
      _MenuHelfer.TrennerSetzen(0)
      'Änderungsschutz
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200031, "Änderungsschutz", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Locked))
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200032, "Änderungsschutz einschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Akzeptiert), "Änderungsschutz einschalten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200033, "Änderungsschutz ausschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Nicht_Akzeptiert), "Änderungsschutz ausschalten", AddressOf Me.Menu_Clicked)

      ' Submenu 200057 holds three conversion entries, 200058 to 200060, none with an icon.
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200057, "Beobachtungstyp", Nothing)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200058, "In Beobachtung konvertieren", Nothing, "In Beobachtung konvertieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200059, "In Negativnachweis konvertieren", Nothing, "In Negativnachweis konvertieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200060, "In nicht kartierte Art konvertieren", Nothing, "In nicht kartierte Art konvertieren", AddressOf Me.Menu_Clicked)

      ' Inside submenu 200064, TrennerSetzen(200070) and TrennerSetzen(200071) fall between
      ' children of lObjUntermenu but do not name the submenu. Keep them between the same child
      ' calls when reordering 200068, 200065, 200067, 200066 and 200069.
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200064, "Berechnungsstatus zurücksetzen", Nothing)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200068, "Alles zurücksetzen", Nothing, "Alle Berechnungselemente zurücksetzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(200070)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200065, "Flugstreckenberechnung zurücksetzen", Nothing, "Flugstreckenberechnung zurücksetzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200067, "Druckstatus zurücksetzen", Nothing, "Druckstatus zurücksetzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200066, "Fehlerprüfung zurücksetzen", Nothing, "Fehlerprüfung zurücksetzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(200071)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200069, "Datenpflege durchführen", Nothing, "Datenpflege für die ausgewählten Datensätze durchführen", AddressOf Me.Menu_Clicked)

      'Bilder und Dokumente
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200043, "Bilder und Dokumente", Nothing)
      ' Both file entries carry icons while their parent submenu 200043 is created without one.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200044, "Neue Datei hinzufügen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Neu_Bild), "Neue Datei hinzufügen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200045, "Vorhandene Datei auswählen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Mehrere_Vorhanden), "Vorhandene Datei auswählen", AddressOf Me.Menu_Clicked)

      'Datenpflege
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200098, "Datenpflege", Nothing)
      ' In submenu 200098 only 200099 has an icon. The second texts of 200099 to 200101 describe
      ' the action in more detail than the captions.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200099, "Wetterdaten abrufen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Aktion_Update), "Wetterdaten für die ausgewählten Beobachtungen abrufen und speichern", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200100, "Höhe hinzufügen", Nothing, "Höhe aus DEM für die ausgewählten Beobachtungen ermitteln und speichern", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200101, "Ortsbezeichnung ermitteln", Nothing, "Ortsbezeichnung für die ausgewählten Beobachtungen ermitteln (wird nur gesetzt, wenn noch keine vorhanden)", AddressOf Me.Menu_Clicked)

      'Duplikate
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200079, "Duplikate", Nothing)
      ' Going by their texts, 200081 does what 200080 does and also excludes the records from a
      ' new duplicate search. 200096 is limited to the selected observations, while 200097 covers
      ' the whole current list view.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200080, "Aus Duplikaten entfernen", Nothing, "Beobachtungen aus der aktuellen Duplikatliste entfernen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200081, "Für Duplikatsuche deaktivieren", Nothing, "Beobachtungen aus der aktuellen Duplikatliste entfernen und für eine neue Duplikatsuche deaktivieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(0)
      ' 200088 and 200089 act on all duplicate groups and are set apart from the removal entries
      ' by separators with 0.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200088, "Alle Duplikatgruppen erweitern", Nothing, "Alle vorhandenen Duplikatgruppen erweitern", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200089, "Alle Duplikatgruppen schließen", Nothing, "Alle vorhandenen Duplikatgruppen schließen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(0)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200096, "Alle Duplikate löschen (ausgewählte Beobachtungen)", Nothing, "Alle Duplikate für die ausgewählten Beobachtungen werden in den Papierkorb verschoben", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200097, "Alle Duplikate löschen", Nothing, "Alle Duplikate der aktuellen Listenansicht werden in den Papierkorb verschoben", AddressOf Me.Menu_Clicked)

      ' Export IDs 200040 and 200061 are registered again in the SQL-list menu at the end, so
      ' Menu_Clicked receives the same numbers from both menus. Changing either ID here needs the
      ' same change there.
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200062, "Exportieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_ImportExport))
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200040, "Excel-Datei exportieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Excel), "Daten als Excel-Datei exportieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200061, "XML-Datei exportieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Xml), "Daten als XML-Datei exportieren", AddressOf Me.Menu_Clicked)

      'Exportmarkierung
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200037, "Exportmarkierung", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Sperren))
      ' The on/off pairs 200038/200039, 200035/200036, 200032/200033 and 200052/200063 all use the
      ' Symbol_Status_Akzeptiert and Symbol_Status_Nicht_Akzeptiert icons, so they look alike and
      ' differ only by ID and caption.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200038, "Exportmarkierung einschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Akzeptiert), "Exportmarkierung einschalten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200039, "Exportmarkierung ausschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Nicht_Akzeptiert), "Exportmarkierung ausschalten", AddressOf Me.Menu_Clicked)

      'Filtermarkierung
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200034, "Filtermarkierung", Nothing)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200035, "Filtermarkierung einschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Akzeptiert), "Filtermarkierung einschalten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200036, "Filtermarkierung ausschalten", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Nicht_Akzeptiert), "Filtermarkierung ausschalten", AddressOf Me.Menu_Clicked)

      'Gruppenbeobachtungsstatus
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200072, "Gruppenbeobachtung", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_GroupColumns))
      ' Submenu 200072 reuses the Symbol_GroupColumns icon of the 200005 entry.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200073, "In Gruppenbeobachtung konvertieren", Nothing, "In Gruppenbeobachtung konvertieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200074, "In Einzelbeobachtungen konvertieren", Nothing, "In Einzelbeobachtungen konvertieren", AddressOf Me.Menu_Clicked)

      ' The parent ID 200084 lies between its children's IDs 200083 and 200085, another sign that
      ' IDs follow no grouping.
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200084, "Literatur", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Literatur))
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200083, "Literatureintrag hinzufügen (Beobachtung)", Nothing, "Literatureintrag hinzufügen (Beobachtung)", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200085, "Literatureinträge anzeigen (Beobachtung)", Nothing, "Literatureinträge anzeigen (Beobachtung)", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200086, "Literatureinträge anzeigen (Art)", Nothing, "Literatureinträge anzeigen (Art)", AddressOf Me.Menu_Clicked)

      'MultiBaseCS Cloud
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200051, "MultiBaseCS Cloud", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Aktion_Update))
      ' 200063 is the off partner of 200052 although its number is far from it. Both sit before a
      ' separator, with the two re-transfer entries 200053 and 200054 after it.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200052, "Für Synchronisation markieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Akzeptiert), "Synchronisation mit der MultiBaseCS Cloud einschalten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200063, "Nicht für Synchronisation markieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Status_Nicht_Akzeptiert), "Synchronisation für noch nicht synchronisierte Datensätze ausschalten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(0)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200053, "Neu hochladen", Nothing, "Datensätze erneut in die MultiBaseCS Cloud heraufladen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200054, "Neu herunterladen", Nothing, "Datensätze erneut aus der MultiBaseCS Cloud herunterladen", AddressOf Me.Menu_Clicked)

      'Orte
      lObjUntermenu = _MenuHelfer.UntermenuAnlegen(_ContextMenu, 200046, "Orte und Gebiete", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Ort_Neu))
      ' 200047 uses the same Symbol_Ort_Neu icon as its parent submenu 200046.
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200047, "Neue Ortszuordnung setzen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Ort_Neu), "Neue Ortszuordnung setzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200077, "Neuen Basisort setzen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Gebiet_Neu), "Neuen Basisort setzen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200049, "Ortszuordnung löschen", Nothing, "Ortszuordnung löschen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200048, "Zu gespeicherten Orten konvertieren", Nothing, "Zu gespeicherten Orten konvertieren", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(0)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200090, "Ort bearbeiten", Nothing, "Ort bearbeiten", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200091, "Ort in Orte und Gebiete anzeigen", Nothing, "Ort in Orte und Gebiete anzeigen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.TrennerSetzen(0)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200092, "Geometrie kopieren (WKT)", Nothing, "Geometrie kopieren (WKT)", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200093, "In WebTile-Karte anzeigen", Nothing, "In WebTile-Karte anzeigen", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200094, "Nach Orten filtern", Nothing, "Nach Ort filtern", AddressOf Me.Menu_Clicked)
      _MenuHelfer.EintragAnlegen(lObjUntermenu, 200095, "Nach Orten filtern (Rekursiv)", Nothing, "Nach Ort filtern (Rekursiv)", AddressOf Me.Menu_Clicked)

      ' 200050 is added to _ContextMenu, not to lObjUntermenu, so it sits at top level after the
      ' Orte submenu even though lObjUntermenu still refers to that submenu.
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200050, "Basisorte bearbeiten", Nothing, "Basisorte für BirdBase bearbeiten", AddressOf Me.Menu_Clicked)

      _MenuHelfer.TrennerSetzen(0)
      'Etikettendruck
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200018, "Zum Etikettendruck hinzufügen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Etikett), "Zum Etikettendruck hinzufügen", AddressOf Me.Menu_Clicked)

      'Löschen
      _MenuHelfer.TrennerSetzen(200022)
      ' 200017 deletes from the main list. The Papierkorb menu below uses a separate ID, 200042,
      ' for its entry with the same caption, so Menu_Clicked can tell the two apart.
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200017, "Beobachtungen löschen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Löschen), "Beobachtungen löschen", AddressOf Me.Menu_Clicked)

      'Anzeigen in Karte
      _MenuHelfer.TrennerSetzen(200023)
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200016, "In Karte anzeigen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Karte_Aktion_Suchen_Direkt), "In Karte anzeigen", AddressOf Me.Menu_Clicked)
      ' 200087 is the last entry of the main grid menu and has a second text longer than its
      ' caption.
      _MenuHelfer.EintragAnlegen(_ContextMenu, 200087, "Umkreissuche", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.SymbolZirkelRot_Halbkreis), "Sucht andere Beobachtungen in einem definierten Umkreis um die ausgewählten Beobachtungen", AddressOf Me.Menu_Clicked)

      'Kontextmenü Papierkorb
      _ContextMenuPapierkorb = _MenuHelferPapierkorb.MenueAnlegen(GridGroupingControl)
      ' The Papierkorb menu is built by its own helper on the same GridGroupingControl as
      ' _ContextMenu and has only 200041 and 200042, with no separators.
      _MenuHelferPapierkorb.EintragAnlegen(_ContextMenuPapierkorb, 200041, "Beobachtungen wiederherstellen", Nothing, "Ausgewählte Beobachtungen wiederherstellen", AddressOf Me.Menu_Clicked)
      _MenuHelferPapierkorb.EintragAnlegen(_ContextMenuPapierkorb, 200042, "Beobachtungen löschen", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Löschen), "Ausgewählte Beobachtungen endgültig löschen", AddressOf Me.Menu_Clicked)

      'Kontextmenü der SQl-Statmentliste / Suchliste
      _ContextMenuSQLList = _MenuHelferSQL.MenueAnlegen(GridGroupingControl)
      ' The SQL-list menu reuses IDs 200003, 200040 and 200061 from the main grid menu. A click on
      ' Kopieren in either menu therefore reaches Menu_Clicked as 200003.
      _MenuHelferSQL.EintragAnlegen(_ContextMenuSQLList, 200003, "Kopieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_ClipboardCopy), "Kopieren", AddressOf Me.Menu_Clicked)
      ' This separator is the only one on _MenuHelferSQL and splits copying from the two export
      ' entries.
      _MenuHelferSQL.TrennerSetzen(0)
      _MenuHelferSQL.EintragAnlegen(_ContextMenuSQLList, 200040, "Excel-Datei exportieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Excel), "Daten als Excel-Datei exportieren", AddressOf Me.Menu_Clicked)
      _MenuHelferSQL.EintragAnlegen(_ContextMenuSQLList, 200061, "XML-Datei exportieren", Me._App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Symbol_Datei_Xml), "Daten als XML-Datei exportieren", AddressOf Me.Menu_Clicked)

    End If

  End Sub

#End Region

End Class
End Namespace
