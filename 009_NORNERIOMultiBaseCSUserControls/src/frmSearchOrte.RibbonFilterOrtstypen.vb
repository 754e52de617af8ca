' Builds this search form's ribbon tab and routes its commands, and also holds the setters for the
' Ortstyp filter and include lists. Create_ModulRibbonButtons adds four groups to Tab_Ortssuche:
' view switch, spatial filter, results, and Zusatzfelder with a drop-down context menu. Every
' button and menu item carries a numeric command constant, and all clicks go to Menu_Clicked,
' which switches on that number to change the view, run a spatial filter action, refresh, or flip
' a Gebiete_Details display flag. The context menu's Opening handler copies those same flags back
' into the check marks before the menu shows. The Filter/Include setters replace their ID lists
' from one ID or a delimited string and set _MustRefresh only when the resulting set of IDs
' differs from the current one.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Standard.PropertyGrid
Imports DevExpress.Utils
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Ribbon
Imports Syncfusion.DataSource.Extensions
Imports NORNERIO.Standard.Standard.ListView
Imports DotSpatial.Data
Imports System.Runtime.CompilerServices

Partial Public Class frmSearchOrte
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Member"

#End Region

#Region "Ribbon"

    ''' <summary>
    ''' Builds the whole ribbon in one pass, group by group: create a group through clsRibbon, fill
    ''' one or two KryptonRibbonGroupTriple containers with buttons, add each triple to the group,
    ''' then add the group to Tab_Ortssuche. Every button passes a cCMenu_* constant and
    ''' Menu_Clicked, so that constant is the only link between a button and its action.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()

        ' A Static local in an instance method keeps its value per form instance, so a second call
        ' on the same form returns at once instead of adding every group to Tab_Ortssuche a second
        ' time.
        Static IsRibbonCreated As Boolean

        If IsRibbonCreated Then Exit Sub
        ' The flag is set before any control is built, so if building fails partway the method is
        ' not retried on a later call.
        IsRibbonCreated = True
        ' Both variables are reused for every group and triple below, so each group must be added
        ' to the tab before the next assignment replaces it.
        Dim aktGroup As KryptonRibbonGroup = Nothing
        Dim aktTripleGroup As KryptonRibbonGroupTriple = Nothing

        Dim aKryptonRibbon As New Standard.KryptonEx.clsRibbon()
        ' Menu (Kontextmenü) in ein Modul/eine User-Control laden

        Dim aRibbonGroupButton As KryptonRibbonGroupButton = Nothing

        ' Turns off Krypton's custom form chrome for this form.
        Me.AllowFormChrome = False

        ' Alt (Keys.Menu) and F10 both toggle keyboard access to the ribbon.
        KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess1 = Keys.Menu
        KryptonRibbon.RibbonShortcuts.ToggleKeyboardAccess2 = Keys.F10
        '--------------------------------------------------------------------------------------------
        ' Ribbon Ansicht
        '--------------------------------------------------------------------------------------------

        aktGroup = aKryptonRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Ansicht, "Ansicht", "", False, Nothing, True, False)

        ' Zeilen
        aktTripleGroup = New KryptonRibbonGroupTriple()
        ' Minimum and maximum are both Large, so these buttons stay at large size however narrow
        ' the ribbon gets.
        aktTripleGroup.MinimumSize = GroupItemSize.Large
        aktTripleGroup.MaximumSize = GroupItemSize.Large

        ' Liste
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Liste", "",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Table),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Table_1),
                                                               cCMenu_Ansicht_Liste, GroupButtonType.Check,
                                                               "Ergebnis als Liste anzeigen", "Zeigt das Suchergebnis als Liste an.",
                                                               Keys.Control Or Keys.L, True, True, AddressOf Menu_Clicked)

        ' Liste (Ctrl+L) and Karte (Ctrl+K) are Check buttons. Menu_Clicked handles them by
        ' setting DisplayType to eDisplayType.List or eDisplayType.Map.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Karte", "",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Earth_View),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Earth_View),
                                                               cCMenu_Ansicht_Karte, GroupButtonType.Check,
                                                               "Ergebnis als Karte anzeigen", "Zeigt das Suchergebnis als Karte an.",
                                                               Keys.Control Or Keys.K, True, True, AddressOf Menu_Clicked)

        ' The triple only shows once it is in the group, and the group only once it is in the
        ' tab's Groups.
        aktGroup.Items.Add(aktTripleGroup)

        ' Groups appear in the tab in the order they are added: Ansicht, Räumlicher Filter,
        ' Ergebnisse, Zusatzfelder.
        Tab_Ortssuche.Groups.Add(aktGroup)

        '--------------------------------------------------------------------------------------------
        ' Ribbon Räumlicher Filter
        '--------------------------------------------------------------------------------------------

        aktGroup = aKryptonRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Result, "Räumlicher Filter", "", False, Nothing, True, False)

        ' Zeilen
        aktTripleGroup = New KryptonRibbonGroupTriple()
        ' Pinned to Large, like the Ansicht triple.
        aktTripleGroup.MinimumSize = GroupItemSize.Large
        aktTripleGroup.MaximumSize = GroupItemSize.Large

        ' Push button that calls NewSpatialFilter through Menu_Clicked.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Filter", "bearbeiten",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SpatialQuery_Edit),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Shape_Polygon_Edit),
                                                               cCMenu_SpatialQuery_Edit, GroupButtonType.Push,
                                                               "Räumlichen Filter bearbeiten", "Filtergeometrie zum räumlichen Filter hinzufügen oder bearbeiten.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Push button for cCMenu_SpatialQuery_AddWKT, which Menu_Clicked sends to
        ' NewSpatialFilterWKT.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Geometrie", "einfügen",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SpatialQuery_Paste),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Copy),
                                                               cCMenu_SpatialQuery_AddWKT, GroupButtonType.Push,
                                                               "Filtergeometrie (WKT) aus Zwischenablage einfügen", "Eine Filtergeometrie (WKT) aus der Zwischenablage zum räumlichen Filter hinzufügen.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' The first triple of the spatial filter group holds the edit and paste buttons. A second
        ' triple follows for the map-rectangle and clear buttons.
        aktGroup.Items.Add(aktTripleGroup)

        ' Zeilen
        aktTripleGroup = New KryptonRibbonGroupTriple()
        ' Pinned to Large, like the first triple of this group.
        aktTripleGroup.MinimumSize = GroupItemSize.Large
        aktTripleGroup.MaximumSize = GroupItemSize.Large

        ' Dispatches to NewSpatialFilerRect, spelled as it stands.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "In Ausschnitt", "suchen",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SpatialQuery_World),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Earth_View),
                                                               cCMenu_SpatialQuery_SetMapRect, GroupButtonType.Push,
                                                               "In aktuellem Kartenausschnitt suchen", "Setzt den räumlichen Filter auf den aktuellen Kartenausschnitt.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Dispatches to ClearSpatialFilter.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Filter", "entfernen",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.SpatialQuery_Delete),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.FilterDelete),
                                                               cCMenu_SpatialQuery_Clear, GroupButtonType.Push,
                                                               "Räumlichen Filter entfernen", "Entfernt den räumlichen Filter aus der Ortssuche.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Closes the second triple of the spatial filter group.
        aktGroup.Items.Add(aktTripleGroup)

        ' The spatial filter group joins the tab after the Ansicht group.
        Tab_Ortssuche.Groups.Add(aktGroup)

        '--------------------------------------------------------------------------------------------
        ' Ribbon Ergebnisse
        '--------------------------------------------------------------------------------------------

        aktGroup = aKryptonRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Result, "Ergebnisse", "", False, Nothing, True, False)

        ' Zeilen
        aktTripleGroup = New KryptonRibbonGroupTriple()
        ' Pinned to Large. The Refresh button's command calls Orte.Reset and then RefreshData.
        aktTripleGroup.MinimumSize = GroupItemSize.Large
        aktTripleGroup.MaximumSize = GroupItemSize.Large

        ' Aktualisieren

        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Aktualisieren", "",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Refresh),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Refresh),
                                                               cCMenu_Result_Refresh,
                                                               GroupButtonType.Push,
                                                               "Liste/Karte aktualisieren", "Aktualisiert die Anzeige der Listen- und der Kartenansicht.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Spaltenauwahl
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Spaltenauswahl", "",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Table_Column_Preferences),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Table_Column_Edit),
                                                               cCMenu_Result_Spaltenauswahl,
                                                               GroupButtonType.Push,
                                                               "Spaltenauswahl anpassen", "Legen Sie die in der Listenansicht anzuzeigenden Spalten fest.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Holds the refresh and column selection buttons.
        aktGroup.Items.Add(aktTripleGroup)

        ' Adds the results group as the third group on the tab.
        Tab_Ortssuche.Groups.Add(aktGroup)

        '--------------------------------------------------------------------------------------------
        ' Ribbon Zusatzfelder
        '--------------------------------------------------------------------------------------------
        aktGroup = aKryptonRibbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Zusatzfelder, "Zusatzfelder", "", True, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Gear), True, False)
        ' Only this group sets AllowCollapsed here, so it is the one group allowed to collapse
        ' when the ribbon lacks room.
        aktGroup.AllowCollapsed = True
        '--------------
        ' Zeilen
        '-----------
        aktTripleGroup = New KryptonRibbonGroupTriple()
        ' Unlike the other triples, the minimum here is Medium, so these two buttons may shrink
        ' when space is short.
        aktTripleGroup.MinimumSize = GroupItemSize.Medium
        aktTripleGroup.MaximumSize = GroupItemSize.Large

        ' Check button for cCMenu_Zusatzfelder. Each click makes Menu_Clicked invert
        ' IsShowZusatzfelder.
        aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Sichtbarkeit", "Zusatzfelder",
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.PinBoard),
                                                               _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.PinBoard),
                                                               cCMenu_Zusatzfelder,
                                                               GroupButtonType.Check,
                                                               "Sichtbarkeit Zusatzfelder", "Zeigt die Zusatzfelder an oder blendet sie aus.",
                                                               Keys.None, True, True, AddressOf Menu_Clicked)

        ' Ansicht
        aRibbonGroupButton = aKryptonRibbon.Control_Create_KryptonRibbonGroupButton(aktTripleGroup, "Ansicht", "Zusatzfelder",
                                                                                    _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons32.Edit_3),
                                                                                    _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Edit_3),
                                                                                    cCMenu_AnsichtZusatzfelder,
                                                                                    GroupButtonType.DropDown,
                                                                                    "Ansicht der Zusatzfelder", "Legt die Anzeigeoptionen der Zusatzfelder fest.",
                                                                                    Keys.None, True, True, Nothing)

        ' Kontextmenü: Ansicht Zusatzfelder
        '--------------------------------------------------------------------------------------------

        Dim aContextMenu As New ContextMenuStrip()
        ' The menu is built in code and attached to the Ansicht drop-down button below.
        aContextMenu.Name = "mnu_AnsichtZusatzfelder"

        ' Each item's name is its command constant's ToString. The Opening handler looks items up
        ' by exactly that string, so name and constant must stay in step or the item's check mark
        ' is never updated.
        Application.NetObjects.Controls.AddToolStripMenuItem(aContextMenu,
                                                             cCMenu_AnsichtZusatzfelder_Ortsdaten.ToString(),
                                                             "Ortsdaten / Ortsdetails",
                                                             cCMenu_AnsichtZusatzfelder_Ortsdaten,
                                                             Nothing,
                                                             "",
                                                             ToolStripItemDisplayStyle.Text,
                                                             AddressOf Me.Menu_Clicked,
                                                             Keys.None)

        ' Toggles Gebiete_Details.IsShowGeographischeElemente.
        Application.NetObjects.Controls.AddToolStripMenuItem(aContextMenu,
                                                             cCMenu_AnsichtZusatzfelder_GeographischeElemente.ToString(),
                                                             "Geographische Elemente",
                                                             cCMenu_AnsichtZusatzfelder_GeographischeElemente,
                                                             Nothing,
                                                             "",
                                                             ToolStripItemDisplayStyle.Text,
                                                             AddressOf Me.Menu_Clicked,
                                                             Keys.None)

        ' Its visibility is decided each time the menu opens, from the application type.
        Application.NetObjects.Controls.AddToolStripMenuItem(aContextMenu,
                                                             cCMenu_AnsichtZusatzfelder_KorrekturElemente.ToString(),
                                                             "Korrekturliste",
                                                             cCMenu_AnsichtZusatzfelder_KorrekturElemente,
                                                             Nothing,
                                                             "",
                                                             ToolStripItemDisplayStyle.Text,
                                                             AddressOf Me.Menu_Clicked,
                                                             Keys.None)

        ' Toggles Gebiete_Details.IsShowFiles.
        Application.NetObjects.Controls.AddToolStripMenuItem(aContextMenu,
                                                             cCMenu_AnsichtZusatzfelder_Files.ToString(),
                                                             "Bilder und Dokumente",
                                                             cCMenu_AnsichtZusatzfelder_Files,
                                                             Nothing,
                                                             "",
                                                             ToolStripItemDisplayStyle.Text,
                                                             AddressOf Me.Menu_Clicked,
                                                             Keys.None)

        ' Toggles Gebiete_Details.IsShowMap.
        Application.NetObjects.Controls.AddToolStripMenuItem(aContextMenu,
                                                             cCMenu_AnsichtZusatzfelder_Map.ToString(),
                                                             "Karte",
                                                             cCMenu_AnsichtZusatzfelder_Map,
                                                             Nothing,
                                                             "",
                                                             ToolStripItemDisplayStyle.Text,
                                                             AddressOf Me.Menu_Clicked,
                                                             Keys.None)


        ' Check marks are recomputed on every opening, so a flag changed anywhere else still shows
        ' correctly the next time the menu opens.
        AddHandler aContextMenu.Opening, AddressOf Handler_ContextMenu_AnsichtZusatzfelder_Opening

        ' The Ansicht button was created as a DropDown with no click handler, so this menu is what
        ' it opens.
        aRibbonGroupButton.ContextMenuStrip = aContextMenu

        ' Closes the Zusatzfelder triple.
        aktGroup.Items.Add(aktTripleGroup)

        ' The Zusatzfelder group is added last.
        Tab_Ortssuche.Groups.Add(aktGroup)

    End Sub

#Region "Kontextmenü"

    ''' <summary>
    ''' Fires before the Ansicht Zusatzfelder menu opens. It sets each item's Checked from the
    ''' matching Gebiete_Details flag and shows the correction list item only for some application
    ''' types.
    ''' </summary>
    Private Sub Handler_ContextMenu_AnsichtZusatzfelder_Opening(sender As Object, e As CancelEventArgs)

        ' Ignores any sender that is not a ContextMenuStrip.
        If Not TypeOf sender Is ContextMenuStrip Then Exit Sub

        ' The string indexer of the Items collection returns Nothing when no item has that name,
        ' so each lookup is followed by a null check rather than assumed to succeed.
        Dim aMenu As ToolStripMenuItem = CType(DirectCast(sender, ContextMenuStrip).Items(cCMenu_AnsichtZusatzfelder_Ortsdaten.ToString), ToolStripMenuItem)
        If aMenu IsNot Nothing Then aMenu.Checked = Gebiete_Details.IsShowOrtsdatenOrDetails

        aMenu = CType(DirectCast(sender, ContextMenuStrip).Items(cCMenu_AnsichtZusatzfelder_GeographischeElemente.ToString), ToolStripMenuItem)
        If aMenu IsNot Nothing Then aMenu.Checked = Gebiete_Details.IsShowGeographischeElemente

        aMenu = CType(DirectCast(sender, ContextMenuStrip).Items(cCMenu_AnsichtZusatzfelder_Map.ToString), ToolStripMenuItem)
        If aMenu IsNot Nothing Then aMenu.Checked = Gebiete_Details.IsShowMap

        aMenu = CType(DirectCast(sender, ContextMenuStrip).Items(cCMenu_AnsichtZusatzfelder_Files.ToString), ToolStripMenuItem)
        If aMenu IsNot Nothing Then aMenu.Checked = Gebiete_Details.IsShowFiles

        aMenu = CType(DirectCast(sender, ContextMenuStrip).Items(cCMenu_AnsichtZusatzfelder_KorrekturElemente.ToString), ToolStripMenuItem)
        If aMenu IsNot Nothing Then
            ' Visible only when the application type's enum value is greater than
            ' Entwickler_ACCESS_Runtime. Its check mark is updated either way.
            aMenu.Visible = _App.Version.AppType > BaseClasses.clsEnums.eAppType.Entwickler_ACCESS_Runtime
            aMenu.Checked = Gebiete_Details.IsShowKorrekturElemente
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Shared click handler for every ribbon button and context menu item here. It reads a numeric
    ''' Tag from the sender and runs the matching action. A Tag that is missing or not numeric makes
    ''' it return without doing anything.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        ' Quelle des Steuerelements abrufen

        Dim ID_Obj As Integer = 0
        Dim aKeyObj As Object = Nothing

        ' Menu items are cast directly and their Tag read. Other senders, such as ribbon buttons,
        ' go through the fallback below.
        If TypeOf sender Is ToolStripMenuItem Then
            Dim aMenuItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            aKeyObj = aMenuItem.Tag
            ID_Obj = aKeyObj
        End If

        ' The fallback reads .Tag by late binding on an Object. Any sender reaching it must
        ' therefore expose a Tag property, or the call fails at run time.
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(aKeyObj) Then

            If aKeyObj Is Nothing Then
                aKeyObj = CType(sender, Object).Tag
            End If

            ' A Tag that is still not numeric ends the click silently.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(aKeyObj) Then Exit Sub

            ID_Obj = aKeyObj

        End If

        ' Example: the Aktualisieren button's Tag is cCMenu_Result_Refresh, so ID_Obj takes that
        ' value and the Refresh case runs. An ID with no matching Case does nothing.
        Select Case ID_Obj

            Case cCMenu_Ansicht_Karte

                DisplayType = eDisplayType.Map

            Case cCMenu_Ansicht_Liste

                DisplayType = eDisplayType.List

            Case cCMenu_Result_Spaltenauswahl

                GridGroupingControl.ShowColumnSelectorIntern()

            Case cCMenu_Result_Refresh

                ' Orte.Reset runs before RefreshData, in that order.
                Orte.Reset()
                RefreshData()

            Case cCMenu_SpatialQuery_AddWKT

                NewSpatialFilterWKT()

            Case cCMenu_SpatialQuery_Clear

                ClearSpatialFilter()

            Case cCMenu_SpatialQuery_Edit

                NewSpatialFilter()

            Case cCMenu_SpatialQuery_SetMapRect

                NewSpatialFilerRect()

            Case cCMenu_Zusatzfelder

                ' Inverts the current value rather than reading the check button's state, so the
                ' two stay aligned only while every change goes through this toggle.
                IsShowZusatzfelder = Not IsShowZusatzfelder

            Case cCMenu_AnsichtZusatzfelder_Files

                ' Each Zusatzfelder menu item inverts one Gebiete_Details flag. The next Opening
                ' event shows the new value as the item's check mark.
                Gebiete_Details.IsShowFiles = Not Gebiete_Details.IsShowFiles

            Case cCMenu_AnsichtZusatzfelder_GeographischeElemente

                Gebiete_Details.IsShowGeographischeElemente = Not Gebiete_Details.IsShowGeographischeElemente

            Case cCMenu_AnsichtZusatzfelder_KorrekturElemente

                Gebiete_Details.IsShowKorrekturElemente = Not Gebiete_Details.IsShowKorrekturElemente

            Case cCMenu_AnsichtZusatzfelder_Map

                Gebiete_Details.IsShowMap = Not Gebiete_Details.IsShowMap

            Case cCMenu_AnsichtZusatzfelder_Ortsdaten

                Gebiete_Details.IsShowOrtsdatenOrDetails = Not Gebiete_Details.IsShowOrtsdatenOrDetails

        End Select

    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Copies row colouring, grid lines, item size and item font from _App.Optionen into
    ''' GridGroupingControl. The values are read when the method runs, so later option changes reach
    ''' the grid only when it runs again.
    ''' </summary>
    Private Sub SetGridOptions()

        With GridGroupingControl
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines

            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

#End Region

    ''' <summary>
    ''' Replaces the filter list with a single Ortstyp ID, or empties it when the ID is 0. Examples:
    ''' list [3,7] with ID 5 gives [5] and a refresh. List [5] with ID 5 changes nothing and leaves
    ''' _MustRefresh as it was. An empty list with ID 5 gives [5] and a refresh.
    ''' </summary>
    Public Sub Filter_ID_Ortstypen_Set(ID_Ortstyp As Integer)

        ' An ID of 0 means "no filter". A refresh is flagged only if there was something to clear.
        If ID_Ortstyp = 0 Then

            If _Filter_ID_Ortstypen.Count > 0 Then
                _Filter_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If

            Exit Sub
        End If


        ' Each case that changes the list also resets _Filter_ID_Ortstyp to 0 alongside setting
        ' _MustRefresh.
        Select Case _Filter_ID_Ortstypen.Count
            Case 0
                _Filter_ID_Ortstypen.Clear()
                _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0

            Case 1
                ' A list holding only the same ID is already the requested state.
                If _Filter_ID_Ortstypen.Item(0) <> ID_Ortstyp Then
                    _Filter_ID_Ortstypen.Clear()
                    _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                    _MustRefresh = True
                    _Filter_ID_Ortstyp = 0
                End If

            Case Else
                ' With two or more entries, a single ID always differs from the list, so it is
                ' replaced unconditionally.
                _Filter_ID_Ortstypen.Clear()
                _Filter_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0
        End Select

    End Sub

    ''' <summary>
    ''' Accepts IDs separated by "|" or ",". Blanks around IDs, non-numeric parts and duplicates are
    ''' dropped. Example: " 3|7, x,3 " becomes "3,7, x,3", splits to "3","7"," x","3", and yields
    ''' [3,7]. The argument must not be Nothing, since Trim is called on it first.
    ''' </summary>
    Public Sub Filter_ID_Ortstypen_Set(ID_Ortstypen As String)

        Dim aTMP_Ortstypen As New List(Of Integer)

        ' An empty or whitespace-only string clears the filter and resets _Filter_ID_Ortstyp, but
        ' only if the list held entries.
        If ID_Ortstypen.Trim = "" Then
            If _Filter_ID_Ortstypen.Count > 0 Then
                _Filter_ID_Ortstypen.Clear()
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0
            End If

            Exit Sub
        End If

        ' Turning "|" into "," lets a single Split handle both separators.
        ID_Ortstypen = ID_Ortstypen.Replace("|", ",").Trim

        Dim aSplit_Category_Value() As String = ID_Ortstypen.Split(",")

        For Each aOrtstyp As String In aSplit_Category_Value

            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(aOrtstyp.Trim) Then
                Continue For
            End If

            ' The duplicate check stops a repeated ID from appearing twice in the new list.
            If aTMP_Ortstypen.Contains(CInt(aOrtstyp.Trim)) Then Continue For

            aTMP_Ortstypen.Add(aOrtstyp.Trim)

        Next

        ' This loop and the next compare the old and new lists in both directions, which amounts
        ' to set equality. Example: old [7,3] and new [3,7] find no difference, so no refresh. Old
        ' [3] and new [3,7] find 7 missing, so a refresh.
        For Each aID_Ortstyp As Integer In aTMP_Ortstypen
            If Not _Filter_ID_Ortstypen.Contains(aID_Ortstyp) Then
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0

                Exit For
            End If
        Next

        ' Catches IDs that were removed, which the first loop cannot see when the new list is a
        ' subset of the old one.
        For Each aID_Ortstyp As Integer In _Filter_ID_Ortstypen
            If Not aTMP_Ortstypen.Contains(aID_Ortstyp) Then
                _MustRefresh = True
                _Filter_ID_Ortstyp = 0

                Exit For
            End If
        Next

        ' Assigned whether or not anything changed, so the field ends up in input order with
        ' duplicates removed.
        _Filter_ID_Ortstypen = aTMP_Ortstypen

    End Sub

    ''' <summary>
    ''' Same rules as the single-ID filter setter, applied to _Include_ID_Ortstypen. This one never
    ''' touches _Filter_ID_Ortstyp.
    ''' </summary>
    Public Sub Include_ID_Ortstypen_Set(ID_Ortstyp As Integer)

        If ID_Ortstyp = 0 Then

            ' 0 clears the include list, and a refresh is flagged only if it held entries.
            If _Include_ID_Ortstypen.Count > 0 Then
                _Include_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If

            Exit Sub
        End If

        Select Case _Include_ID_Ortstypen.Count
            Case 0
                _Include_ID_Ortstypen.Clear()
                _Include_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True

            Case 1
                ' An unchanged single entry leaves _MustRefresh untouched.
                If _Include_ID_Ortstypen.Item(0) <> ID_Ortstyp Then
                    _Include_ID_Ortstypen.Clear()
                    _Include_ID_Ortstypen.Add(ID_Ortstyp)
                    _MustRefresh = True
                End If

            Case Else
                _Include_ID_Ortstypen.Clear()
                _Include_ID_Ortstypen.Add(ID_Ortstyp)
                _MustRefresh = True
        End Select

    End Sub

    ''' <summary>
    ''' Parses the string exactly as the filter version does, with "|" or "," separators, skipped
    ''' non-numeric parts and dropped duplicates, but it fills _Include_ID_Ortstypen and leaves
    ''' _Filter_ID_Ortstyp alone.
    ''' </summary>
    Public Sub Include_ID_Ortstypen_Set(ID_Ortstypen As String)

        Dim aTMP_Ortstypen As New List(Of Integer)

        ' Empty or blank input clears the include list, with a refresh only if it was non-empty. A
        ' Nothing argument fails at Trim.
        If ID_Ortstypen.Trim = "" Then
            If _Include_ID_Ortstypen.Count > 0 Then
                _Include_ID_Ortstypen.Clear()
                _MustRefresh = True
            End If

            Exit Sub
        End If

        ID_Ortstypen = ID_Ortstypen.Replace("|", ",").Trim

        Dim aSplit_Category_Value() As String = ID_Ortstypen.Split(",")

        For Each aOrtstyp As String In aSplit_Category_Value

            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(aOrtstyp.Trim) Then
                Continue For
            End If

            If aTMP_Ortstypen.Contains(CInt(aOrtstyp.Trim)) Then Continue For

            aTMP_Ortstypen.Add(aOrtstyp.Trim)

        Next

        ' This check and the next one flag a refresh only when the two ID sets differ. A mere
        ' reordering, such as [2,9] to [9,2], flags nothing.
        For Each aID_Ortstyp As Integer In aTMP_Ortstypen
            If Not _Include_ID_Ortstypen.Contains(aID_Ortstyp) Then
                _MustRefresh = True
                Exit For
            End If
        Next

        For Each aID_Ortstyp As Integer In _Include_ID_Ortstypen
            If Not aTMP_Ortstypen.Contains(aID_Ortstyp) Then
                _MustRefresh = True
                Exit For
            End If
        Next

        ' The field is replaced by the new list even when no difference was found.
        _Include_ID_Ortstypen = aTMP_Ortstypen

    End Sub

End Class
