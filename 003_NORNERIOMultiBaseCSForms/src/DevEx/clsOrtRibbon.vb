' Builds the single "Bearbeiten" ribbon page of the place editing window on a DevExpress
' RibbonControl, then changes the state of its items. The constructor wraps the control in the
' shared clsRibbon helper. PrepareRibbon turns off the control's built-in buttons and
' customisation, and CreateRibbon adds five groups of buttons and drop-down check menus. Each
' group and item is registered under an integer taken from the nested eOrtRibbon enum. Every
' clickable item except the drop buttons reports to the one ItemClickEventHandler given to the
' constructor, and KennungVon turns the clicked item back into its identifier. The indexed
' properties and setter methods enable, hide, check, relabel or re-icon items by that same
' identifier, so they act on what CreateRibbon registered.
Option Explicit On
Option Strict On

Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
    ''' <summary>
    ''' The class keeps no state of its own beyond the references handed to the constructor and the
    ''' three drop-button fields; all item lookups are passed on to _Ribbon by identifier.
    ''' </summary>
    Friend Class clsOrtRibbon
        ''' <summary>
        ''' The control passed in; only PrepareRibbon touches it directly, and everything else goes
        ''' through _Ribbon.
        ''' </summary>
        Private ReadOnly _RibbonControl As RibbonControl
        ''' <summary>
        ''' Helper created once in the constructor around _RibbonControl; every item is added
        ''' through it and later addressed through it by its integer identifier.
        ''' </summary>
        Private ReadOnly _Ribbon As NORNERIO.Standard.DevEx.clsRibbon
        ''' <summary>
        ''' Read only in Create_Ansicht, where the application edition decides whether the two
        ''' visibility drop buttons are shown, so it must be usable before CreateRibbon runs.
        ''' </summary>
        Private ReadOnly _App As clsApplication
        ''' <summary>
        ''' One shared click handler for all buttons and drop entries; the receiver tells them apart
        ''' with KennungVon instead of through separate handlers.
        ''' </summary>
        Private ReadOnly _Menu_Clicked As ItemClickEventHandler

        ''' <summary>
        ''' Drop button of the "Sichtbarkeit von Bereichen" menu; it is Nothing until CreateRibbon
        ''' has run and is Friend, so code outside the class can reach it.
        ''' </summary>
        Friend DropBereiche As BarSubItem
        ''' <summary>
        ''' Drop button of the "Sichtbarkeit von weiteren Daten" menu; it is Nothing until
        ''' CreateRibbon has run.
        ''' </summary>
        Friend DropWeitereDaten As BarSubItem
        ''' <summary>
        ''' Drop button that chooses how the extra fields are displayed; it is Nothing until
        ''' CreateRibbon has run.
        ''' </summary>
        Friend DropAnsichtZusatzfelder As BarSubItem

        ''' <summary>
        ''' Only stores the arguments and creates the helper; nothing is added to the ribbon here,
        ''' so PrepareRibbon and CreateRibbon still have to be called. The control is taken ByRef,
        ''' but only its reference is kept.
        ''' </summary>
        Friend Sub New(ByRef RibbonControl As RibbonControl,
                       Application As clsApplication,
                       ClickHandler As ItemClickEventHandler)
            _RibbonControl = RibbonControl
            _App = Application
            _Menu_Clicked = ClickHandler
            _Ribbon = New NORNERIO.Standard.DevEx.clsRibbon(_RibbonControl)
        End Sub


        ''' <summary>
        ''' Turns off the application button, the display-options menu, the collapse button, the
        ''' quick access toolbar and user customisation, so the user sees only what CreateRibbon
        ''' adds. It only sets control properties and does not look up any items.
        ''' </summary>
        Friend Sub PrepareRibbon()

            With _RibbonControl
                .ShowApplicationButton = DevExpress.Utils.DefaultBoolean.False

                .ShowDisplayOptionsMenuButton = DevExpress.Utils.DefaultBoolean.False
                .ShowExpandCollapseButton = DevExpress.Utils.DefaultBoolean.False
                ' Page headers are drawn only when the ribbon has more than one page, so with the
                ' single page added in CreateRibbon the tab strip stays hidden.
                .ShowPageHeadersMode = ShowPageHeadersMode.ShowOnMultiplePages

                .ShowToolbarCustomizeItem = False
                .AllowCustomization = False
                .ToolbarLocation = RibbonQuickAccessToolbarLocation.Hidden
                .AutoSizeItems = False
            End With
        End Sub

        ''' <summary>
        ''' Adds the one page and fills it with five groups in a fixed sequence. Each Create_ helper
        ''' appends its group to the page it is given, so the order of the calls decides the order
        ''' in which groups are added.
        ''' </summary>
        Friend Sub CreateRibbon()
            Dim oTab As RibbonPage

            ' Hinzufügen aller benötigten Gruppen und Buttons
            oTab = _Ribbon.AddTab("Bearbeiten",
                                  Nothing,
                                  "Tab_Bearbeiten", "B", "Bearbeiten des Ortes",
                                  "Bearbeiten",
                                  AccessibleRole.Default,
                                  True)

            ' Gruppe "Bearbeiten"
            Create_Bearbeiten(oTab)

            ' Gruppe "Geometrie"
            Create_Geometrie(oTab)

            ' Gruppe "Ansicht"
            Create_Ansicht(oTab)

            ' Gruppe "Zusatzfelder"
            Create_Zusatzfelder(oTab)

            ' Gruppe "Änderungsschutz"
            Create_Status(oTab)

        End Sub

        ''' <summary>
        ''' Fills the editing group with actions for locating a place, handling coordinates and
        ''' duplicating the place.
        ''' </summary>
        Private Sub Create_Bearbeiten(ByRef oTab As RibbonPage)
            Dim Panel As RibbonPageGroup

            ' Every AddGroup call receives the group's own eOrtRibbon value, so GruppeSichtbar can
            ' find the group later; the 1000 range is used only for groups.
            Panel = _Ribbon.AddGroup(oTab, "Bearbeiten", CInt(eOrtRibbon.Gruppe_Bearbeiten), 0, eIcons32.None, "", True)

            ' This is the only item in the ribbon with a keyboard shortcut: Ctrl+K, built as
            ' Keys.Control Or Keys.K. The vbCrLf splits the big-button caption over two lines,
            ' while the tooltip title keeps the single-line form.
            _Ribbon.AddBigButton(Panel,
                                 "Fundort anzeigen/" & vbCrLf &
                                 "Punkt verorten", CInt(eOrtRibbon.Ort_verorten), 0,
                                 eIcons16.Icon_Verorten, eIcons32.Daten_Verorten,
                                 "Öffnet das Kartenfenster zum Anzeigen bzw. Verorten des Fundortes.",
                                 "Fundort anzeigen/Punkt verorten",
                                 Keys.Control Or Keys.K,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked)

            ' Small buttons get eIcons32.None when they have no large icon, but they are wired to
            ' the same handler and registered by identifier like the big buttons.
            _Ribbon.AddSmallButton(Panel,
                                   "Koordinaten-Assistent", CInt(eOrtRibbon.Koordinaten_Assistent), 0,
                                   eIcons16.Icon_Rasterassistent, eIcons32.None,
                                   "Öffnet den Raster- und Koordinaten-Assistenten zur Eingabe einer Koordinate oder von Rasterwerten.",
                                   "Raster- und Koordinaten-Assistent",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)

            _Ribbon.AddSmallButton(Panel,
                                   "Koordinate einfügen", CInt(eOrtRibbon.Koordinaten_einfuegen), 0,
                                   eIcons16.Icon_Paste, eIcons32.Daten_Einfuegen,
                                   "Fügt eine Koordinate aus der Zwischenablage ein.",
                                   "Koordinate einfügen",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)

            _Ribbon.AddSmallButton(Panel,
                                   "Höhe ermitteln", CInt(eOrtRibbon.Hoehe_ermitteln), 0,
                                   eIcons16.Icon_Hoehenermittlung, eIcons32.None,
                                   "Ermittelt die Höhe anhand der erfassten Koordinate über die Internetseite www.GeoNames.org.",
                                   "Höhe ermitteln",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)

            _Ribbon.AddBigButton(Panel,
                                 "Koordinate" & vbCrLf &
                                 "löschen", CInt(eOrtRibbon.Koordinaten_loeschen), 0,
                                 eIcons16.Icon_DeleteX, eIcons32.Daten_entfernen,
                                 "Löscht die erfasste Koordinate.", "Koordinate löschen",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked, True)

            _Ribbon.AddBigButton(Panel,
                                 "Ort" & vbCrLf &
                                 "duplizieren", CInt(eOrtRibbon.Ort_duplizieren), 0,
                                 eIcons16.Icon_Paste, eIcons32.Daten_Einfuegen,
                                 "Dupliziert den bestehenden Ort mit seinen Eigenschaften.",
                                 "Ort duplizieren",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked)

        End Sub

        ''' <summary>
        ''' Geometry group: import from a shape or GPX file, delete, and edit in a map window.
        ''' Unlike the Bearbeiten, Ansicht and Status groups, this group gets a large group icon.
        ''' </summary>
        Private Sub Create_Geometrie(ByRef oTab As RibbonPage)
            Dim Panel As RibbonPageGroup

            Panel = _Ribbon.AddGroup(oTab, "Geometrie", CInt(eOrtRibbon.Gruppe_Geometrie), 0, eIcons32.System_ShapeFile, "", True)

            _Ribbon.AddSmallButton(Panel,
                                   "Geometrie zuordnen (Geo-Datei)", CInt(eOrtRibbon.Import_Shape), 0,
                                   eIcons16.Icon_FileManager, eIcons32.None,
                                   "Importiert eine Geometrie aus einer bestehenden Shape-Datei.",
                                   "Geometrie zuordnen (Shape-Datei)",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)

            _Ribbon.AddSmallButton(Panel,
                                   "Geometrie zuordnen (GPX-Datei)", CInt(eOrtRibbon.Import_GPX), 0,
                                   eIcons16.InteligenterZaehler, eIcons32.System_GPX,
                                   "Importiert eine Geometrie aus einer bestehenden GPX-Datei.",
                                   "Geometrie zuordnen (GPX-Datei)",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)

            _Ribbon.AddSmallButton(Panel,
                                   "Geometrie löschen", CInt(eOrtRibbon.Geometrie_loeschen), 0,
                                   eIcons16.LayerDelete, eIcons32.Daten_entfernen,
                                   "Löscht die erfassten Geometriedaten.", "Geometrie löschen",
                                   Keys.None,
                                   "",
                                   BarItemVisibility.Always, True,
                                   _Menu_Clicked)


            _Ribbon.AddBigButton(Panel,
                                 "Geometrie" & vbCrLf &
                                 "bearbeiten", CInt(eOrtRibbon.Geometrie_digitalisieren), 0,
                                 eIcons16.Icon_Punktbearbeitung, eIcons32.System_PunktBearbeitung,
                                 "Öffnet ein Kartenfenster, in dem sich die Geometrie des Ortes bearbeiten lässt.",
                                 "Geometrie bearbeiten",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked, True)

        End Sub

        ''' <summary>
        ''' Builds the view group: two drop buttons whose menus hold checkable entries, and two
        ''' navigation buttons for the original and the copy of a place.
        ''' </summary>
        Private Sub Create_Ansicht(ByRef oTab As RibbonPage)
            Dim Panel As RibbonPageGroup
            Dim Visible As Boolean

            Panel = _Ribbon.AddGroup(oTab, "Ansicht", CInt(eOrtRibbon.Gruppe_Ansicht), 0, eIcons32.None, "", True)

            ' Visible is False only for the GrafikAPP edition: there the comparison is True and
            ' Not turns it into False, which hides both drop buttons. Every other edition gives
            ' True. Their menu entries are created in either case, so the identifiers stay
            ' registered.
            Visible = Not (_App.Version.AppEdition = clsEnums.eAppEdition.GrafikAPP)

            ' Nothing is passed where plain buttons pass _Menu_Clicked; the shared handler is
            ' attached to this button's entries through AddDropPunkt instead.
            DropBereiche = _Ribbon.AddBigDropButton(Panel,
                                                   "Sichtbarkeit" & vbCrLf &
                                                   "von Bereichen", CInt(eOrtRibbon.Sichtbarkeit_WeiterePanel), 0,
                                                   eIcons16.Icon_Struktur, eIcons32.Fenster_Ansichten,
                                                   "Legt fest, welche weiteren Bereiche zur Bearbeitung des Ortes angeboten werden.",
                                                   "Sichtbarkeit von Bereichen",
                                                   Keys.None,
                                                   "",
                                                   BarItemVisibility.Always, True,
                                                   Nothing)
            ' The visibility is applied after the button has been added, because ButtonIsVisible
            ' finds it by the identifier registered in the call above.
            _Ribbon.ButtonIsVisible(CInt(eOrtRibbon.Sichtbarkeit_WeiterePanel)) = Visible

            ' Entries appear in the order of the calls, which is alphabetical by caption and not
            ' the numeric order of their values (Dokumentation is 5002, Habitat is 5001).
            AddDropPunkt(DropBereiche, "Dokumentation", eOrtRibbon.WeitereObjekte_Dokumentation)
            AddDropPunkt(DropBereiche, "FFH-Monitoring", eOrtRibbon.WeitereObjekte_FFHMonitoring)
            AddDropPunkt(DropBereiche, "Gefährdungen, Konflikte und Maßnahmen", eOrtRibbon.WeitereObjekte_GKM)
            AddDropPunkt(DropBereiche, "Habitatdaten", eOrtRibbon.WeitereObjekte_Habitat)
            AddDropPunkt(DropBereiche, "Räumliche Einheiten", eOrtRibbon.WeitereObjekte_Regionen)
            AddDropPunkt(DropBereiche, "Shape-Daten", eOrtRibbon.WeitereObjekte_ShapeData)

            DropWeitereDaten = _Ribbon.AddBigDropButton(Panel,
                                                       "Sichtbarkeit von" & vbCrLf &
                                                       "weiteren Daten", CInt(eOrtRibbon.Sichtbarkeit_WeitereDaten), 0,
                                                       eIcons16.Icon_OptionsPage, eIcons32.Daten_weitere,
                                                       "Legt die Sichtbarkeit der Felder im Bereich [Weitere Daten] fest.",
                                                       "Sichtbarkeit von weiteren Daten",
                                                       Keys.None,
                                                       "",
                                                       BarItemVisibility.Always, True,
                                                       Nothing)
            ' The same edition rule as for the Bereiche button, applied to the second drop button.
            _Ribbon.ButtonIsVisible(CInt(eOrtRibbon.Sichtbarkeit_WeitereDaten)) = Visible

            ' The same pattern with the 4000-range identifiers; Schutzwürdigkeit (4015) is listed
            ' before Synchronisation (4014) because menu order follows the calls.
            AddDropPunkt(DropWeitereDaten, "Betreuer", eOrtRibbon.WeitereDaten_Betreuer)
            AddDropPunkt(DropWeitereDaten, "Biberrevierdetail", eOrtRibbon.WeitereDaten_Biberrevierdetail)
            AddDropPunkt(DropWeitereDaten, "Eigentümer", eOrtRibbon.WeitereDaten_Eigentuemer)
            AddDropPunkt(DropWeitereDaten, "Einzugsgebiet", eOrtRibbon.WeitereDaten_Einzugsgebiet)
            AddDropPunkt(DropWeitereDaten, "Gewässer", eOrtRibbon.WeitereDaten_Gewaesser)
            AddDropPunkt(DropWeitereDaten, "Gewässertyp", eOrtRibbon.WeitereDaten_Gewaessertyp)
            AddDropPunkt(DropWeitereDaten, "Gültigkeit", eOrtRibbon.WeitereDaten_Gueltigkeit)
            AddDropPunkt(DropWeitereDaten, "Kastennummer", eOrtRibbon.WeitereDaten_Kastennummer)
            AddDropPunkt(DropWeitereDaten, "Kastentyp", eOrtRibbon.WeitereDaten_Kastentyp)
            AddDropPunkt(DropWeitereDaten, "Landschaftstyp", eOrtRibbon.WeitereDaten_Landschaftstyp)
            AddDropPunkt(DropWeitereDaten, "Naturraum", eOrtRibbon.WeitereDaten_Naturraum)
            AddDropPunkt(DropWeitereDaten, "Ortsstatus", eOrtRibbon.WeitereDaten_Ortsstatus)
            AddDropPunkt(DropWeitereDaten, "Pächter", eOrtRibbon.WeitereDaten_Paechter)
            AddDropPunkt(DropWeitereDaten, "Schutzwürdigkeit", eOrtRibbon.WeitereDaten_Schutzwuerdigkeit)
            AddDropPunkt(DropWeitereDaten, "Synchronisation", eOrtRibbon.WeitereDaten_Synchronisation)

            _Ribbon.AddBigButton(Panel,
                                 "Gehe zum" & vbCrLf &
                                 "Original", CInt(eOrtRibbon.Goto_Original), 0,
                                 eIcons16.Icon_Querverweis, eIcons32.Icon_Querverweis_32,
                                 "Wechselt zum Original-Datensatz dieses Ortes.",
                                 "Gehe zum Original",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, False,
                                 _Menu_Clicked, True)

            ' Like the other items, this navigation button can have its visibility and enabled
            ' state changed later through Sichtbar and Freigegeben by its identifier.
            _Ribbon.AddBigButton(Panel,
                                 "Gehe zur" & vbCrLf &
                                 "Kopie", CInt(eOrtRibbon.Goto_Copy), 0,
                                 eIcons16.Misch_Querverweis, eIcons32.Misch_Querverweis_32,
                                 "Wechselt zur Kopie dieses Ortes.",
                                 "Gehe zur Kopie",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, False,
                                 _Menu_Clicked)

        End Sub

        ''' <summary>
        ''' Zusatzfelder group: a check-style toggle for the extra-fields column and a drop button
        ''' that chooses which extra-field views are ticked.
        ''' </summary>
        Private Sub Create_Zusatzfelder(ByRef oTab As RibbonPage)
            Dim Panel As RibbonPageGroup

            Panel = _Ribbon.AddGroup(oTab, "Zusatzfelder", CInt(eOrtRibbon.Gruppe_Zusatzfelder), 0, eIcons32.System_Einstellungen, "", True)

            ' The item returned by AddBigButton is used directly to make it a check button, so its
            ' pressed state can be read and set through Angehakt.
            _Ribbon.AddBigButton(Panel,
                                 "Sichtbarkeit" & vbCrLf &
                                 "Zusatzfelder", CInt(eOrtRibbon.Zusatzfelder), 0,
                                 eIcons16.Icon_Sichtbarkeit, eIcons32.Fenster_Sichtbarkeit,
                                 "Zeigt die Spalte mit den Zusatzfeldern an oder blendet sie aus.",
                                 "Sichtbarkeit Zusatzfelder",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked,
                                 False).ButtonStyle = BarButtonStyle.Check


            ' Its five entries use the 6000 range and, like all drop entries, are check-style;
            ' each one is ticked or cleared on its own through Angehakt.
            DropAnsichtZusatzfelder = _Ribbon.AddBigDropButton(Panel,
                                                               "Ansicht" & vbCrLf &
                                                               "Zusatzfelder", CInt(eOrtRibbon.AnsichtZusatzfelder), 0,
                                                               eIcons16.Icon_Status, eIcons32.Fenster_Details,
                                                               "Legt die Anzeigeoptionen der Zusatzfelder fest.",
                                                               "Ansicht der Zusatzfelder",
                                                               Keys.None,
                                                               "",
                                                               BarItemVisibility.Always, True,
                                                               Nothing)
            AddDropPunkt(DropAnsichtZusatzfelder, "Ortsdaten / Ortsdetails", eOrtRibbon.AnsichtZusatzfelder_Ortsdaten)
            AddDropPunkt(DropAnsichtZusatzfelder, "Geographische Elemente", eOrtRibbon.AnsichtZusatzfelder_GeographischeElemente)
            AddDropPunkt(DropAnsichtZusatzfelder, "Korrekturliste", eOrtRibbon.AnsichtZusatzfelder_KorrekturElemente)
            AddDropPunkt(DropAnsichtZusatzfelder, "Bilder und Dokumente", eOrtRibbon.AnsichtZusatzfelder_Files)
            AddDropPunkt(DropAnsichtZusatzfelder, "Karte", eOrtRibbon.AnsichtZusatzfelder_Map)

        End Sub


        ''' <summary>
        ''' Status group holding two toggle buttons: change protection and official place.
        ''' </summary>
        Private Sub Create_Status(ByRef oTab As RibbonPage)
            Dim Panel As RibbonPageGroup

            Panel = _Ribbon.AddGroup(oTab, "Status", CInt(eOrtRibbon.Gruppe_Aenderungsschutz), 0, eIcons32.None, "", True)

            ' The caption starts as "nicht aktiv" over two lines. Beschriftung, KurzhilfeSetzen
            ' and SymboleSetzen can later replace the caption, tooltip and icons of this check
            ' button by its identifier.
            _Ribbon.AddBigButton(Panel,
                                 "Änderungsschutz" & vbCrLf &
                                 "nicht aktiv", CInt(eOrtRibbon.Locked_Ort), 0,
                                 eIcons16.Flagge_L, eIcons32.Icon_Flag_Red_L,
                                 "Bei diesem Ort ist der Änderungsschutz nicht aktiv.", "Änderungsschutz",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked).ButtonStyle = BarButtonStyle.Check

            _Ribbon.AddBigButton(Panel,
                                 "Offizieller" & vbCrLf &
                                 "Ort", CInt(eOrtRibbon.Offiziell_Ort), 0,
                                 eIcons16.Offiziell, eIcons32.Offiziell_gross,
                                 "Kennzeichnet den Ort als offiziellen Ort.", "Offizieller Ort",
                                 Keys.None,
                                 "",
                                 BarItemVisibility.Always, True,
                                 _Menu_Clicked).ButtonStyle = BarButtonStyle.Check
        End Sub

        ''' <summary>
        ''' Shared builder for every drop-down entry. The caption is also used as the tooltip title,
        ''' no icon is set, and the entry is check-style and reports clicks to _Menu_Clicked under
        ''' CInt(Kennung). Because the parameter is the enum, callers cannot pass an arbitrary
        ''' integer.
        ''' </summary>
        Private Sub AddDropPunkt(ByRef DropButton As BarSubItem,
                                 Text As String,
                                 Kennung As eOrtRibbon)


            _Ribbon.AddDropMenuItem(DropButton,
                                    Text, CInt(Kennung), 0,
                                    eIcons16.None,
                                    Text,
                                    Keys.None, "",
                                    BarItemVisibility.Always, True,
                                    False,
                                    False,
                                    BarButtonStyle.Check,
                                    _Menu_Clicked)
        End Sub


        ''' <summary>
        ''' Returns the integer identifier that the helper finds for the clicked item. Compare it
        ''' with CInt of an eOrtRibbon value; for example, 2001 means the "Fundort anzeigen/Punkt
        ''' verorten" button was clicked.
        ''' </summary>
        Friend Function KennungVon(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) As Integer
            Return _Ribbon.GetMenuConstants(sender, e)
        End Function

        ''' <summary>
        ''' Default indexed property, so for an instance o, the statement
        ''' o(eOrtRibbon.Hoehe_ermitteln) = False disables that button. It is write-only, so the
        ''' enabled state cannot be read back through this class.
        ''' </summary>
        Default Friend WriteOnly Property Freigegeben(Kennung As eOrtRibbon) As Boolean
            Set(value As Boolean)
                _Ribbon.ButtonIsEnabled(CInt(Kennung)) = value
            End Set
        End Property

        ''' <summary>
        ''' Hides or shows a single item. This is the same helper call that Create_Ansicht uses for
        ''' the GrafikAPP rule, so setting it later overrides that rule.
        ''' </summary>
        Friend WriteOnly Property Sichtbar(Kennung As eOrtRibbon) As Boolean
            Set(value As Boolean)
                _Ribbon.ButtonIsVisible(CInt(Kennung)) = value
            End Set
        End Property

        ''' <summary>
        ''' This is the only property here that can also be read. It returns the checked flag of
        ''' check-style items such as Locked_Ort, Offiziell_Ort, Zusatzfelder and every drop-down
        ''' entry.
        ''' </summary>
        Friend Property Angehakt(Kennung As eOrtRibbon) As Boolean
            Get
                Return _Ribbon.ButtonIsChecked(CInt(Kennung))
            End Get
            Set(value As Boolean)
                _Ribbon.ButtonIsChecked(CInt(Kennung)) = value
            End Set
        End Property

        ''' <summary>
        ''' Expects one of the Gruppe_ values, because the Create_ helpers registered the groups
        ''' under those identifiers.
        ''' </summary>
        Friend WriteOnly Property GruppeSichtbar(Kennung As eOrtRibbon) As Boolean
            Set(value As Boolean)
                _Ribbon.GroupIsVisible(CInt(Kennung)) = value
            End Set
        End Property

        ''' <summary>
        ''' Looks the item up first and does nothing when GetBarItem returns Nothing, so an
        ''' identifier without a registered item is ignored instead of raising an error.
        ''' </summary>
        Friend WriteOnly Property Beschriftung(Kennung As eOrtRibbon) As String
            Set(value As String)
                Dim item As DevExpress.XtraBars.BarItem = _Ribbon.GetBarItem(CInt(Kennung))
                If item IsNot Nothing Then
                    item.Caption = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Sets the tooltip title and body together; Kurzhilfetext changes only the body and leaves
        ''' the title as it is.
        ''' </summary>
        Friend Sub KurzhilfeSetzen(Kennung As eOrtRibbon, Titel As String, Beschreibung As String)
            _Ribbon.ButtonToolTipTitle(CInt(Kennung)) = Titel

            _Ribbon.ButtonToolTipBody(CInt(Kennung)) = Beschreibung
        End Sub

        ''' <summary>
        ''' Takes a ready Image for the tooltip, unlike SymboleSetzen, which takes values from the
        ''' icon enums.
        ''' </summary>
        Friend Sub KurzhilfeSymbolSetzen(Kennung As eOrtRibbon, Symbol As Image)
            _Ribbon.ButtonToolTipImage(CInt(Kennung)) = Symbol
        End Sub

        ''' <summary>
        ''' Write-only shortcut for replacing only the tooltip body of one item.
        ''' </summary>
        Friend WriteOnly Property Kurzhilfetext(Kennung As eOrtRibbon) As String
            Set(value As String)
                _Ribbon.ButtonToolTipBody(CInt(Kennung)) = value
            End Set
        End Property

        ''' <summary>
        ''' Replaces both icon sizes of an item in one call, in the same small-then-large order that
        ''' the Add calls in CreateRibbon use.
        ''' </summary>
        Friend Sub SymboleSetzen(Kennung As eOrtRibbon,
                                 Symbol16 As eIcons16,
                                 Symbol32 As eIcons32)
            _Ribbon.ButtonSmallImage(CInt(Kennung), Symbol16)
            _Ribbon.ButtonLargeImage(CInt(Kennung), Symbol32)
        End Sub


        ''' <summary>
        ''' Identifiers for everything the ribbon registers, grouped by range: 1000s are groups,
        ''' 2000s are buttons and drop buttons, 4000s are Weitere Daten entries, 5000s are Bereiche
        ''' entries, 6000s are extra-field view entries, and 7000s are the two Zusatzfelder buttons.
        ''' All lookups use the integer value, so a new member needs a value that no other member
        ''' uses.
        ''' </summary>
        Friend Enum eOrtRibbon
            Gruppe_Bearbeiten = 1000
            Gruppe_Geometrie = 1001
            Gruppe_Ansicht = 1002
            Gruppe_Aenderungsschutz = 1003
            Gruppe_Zusatzfelder = 1004

            Ort_verorten = 2001
            Koordinaten_Assistent = 2002
            Hoehe_ermitteln = 2003
            Geometrie_loeschen = 2004
            Koordinaten_loeschen = 2005
            Import_Shape = 2006
            Import_GPX = 2007
            Geometrie_digitalisieren = 2008
            Ort_duplizieren = 2009

            ''' <summary>
            ''' 2010 is not assigned; the values do not need to be contiguous.
            ''' </summary>
            Goto_Original = 2011
            Goto_Copy = 2012

            Locked_Ort = 2013
            Offiziell_Ort = 2014

            Koordinaten_einfuegen = 2015

            ''' <summary>
            ''' These two are drop buttons, not plain buttons, but they still use the 2000 range.
            ''' </summary>
            Sichtbarkeit_WeitereDaten = 2016
            Sichtbarkeit_WeiterePanel = 2017

            WeitereDaten_Betreuer = 4001
            WeitereDaten_Biberrevierdetail = 4002
            WeitereDaten_Eigentuemer = 4003
            WeitereDaten_Einzugsgebiet = 4004
            WeitereDaten_Gewaesser = 4005
            WeitereDaten_Gewaessertyp = 4006
            WeitereDaten_Gueltigkeit = 4007
            WeitereDaten_Kastennummer = 4008
            WeitereDaten_Kastentyp = 4009
            WeitereDaten_Landschaftstyp = 4010
            WeitereDaten_Naturraum = 4011
            WeitereDaten_Ortsstatus = 4012
            WeitereDaten_Paechter = 4013
            WeitereDaten_Synchronisation = 4014
            WeitereDaten_Schutzwuerdigkeit = 4015

            WeitereObjekte_Habitat = 5001
            WeitereObjekte_Dokumentation = 5002
            WeitereObjekte_GKM = 5003
            WeitereObjekte_FFHMonitoring = 5004
            WeitereObjekte_Regionen = 5005
            WeitereObjekte_ShapeData = 5006

            AnsichtZusatzfelder_Ortsdaten = 6001
            AnsichtZusatzfelder_GeographischeElemente = 6002
            AnsichtZusatzfelder_KorrekturElemente = 6003
            AnsichtZusatzfelder_Files = 6004
            AnsichtZusatzfelder_Map = 6005

            ''' <summary>
            ''' The two Zusatzfelder buttons have their own range instead of the 2000 range,
            ''' although they are buttons like the others.
            ''' </summary>
            Zusatzfelder = 7001
            AnsichtZusatzfelder = 7002
        End Enum

    End Class
End Namespace
