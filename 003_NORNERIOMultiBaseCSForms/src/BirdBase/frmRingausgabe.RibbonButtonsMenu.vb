' Builds the ring-issuing ribbon and keeps its buttons and the filter-clear buttons in step with
' the form's state. Create_ModulRibbonButtons places every button in one of three groups:
' Zentrale, Beringer or Aktionen. Each button gets a cCMenu_ constant that serves as its tag, and
' each routes its click to Menu_Clicked. Menu_Clicked turns the sender's tag into an integer, runs
' the matching action and then calls RefreshButtons. RefreshButtons derives each button's enabled
' state from the grid selections, the chosen Beringer and ring series, the filter state and
' HasAusgabe. The Shown handler sets _IsLoading while it loads the combos, so the ValueChanged
' handlers cannot refill the grids halfway through.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.KryptonEx
Imports NORNERIO.Standard.RessourcenFiles.eIcons16
Imports NORNERIO.Standard.RessourcenFiles.eIcons32

Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Each group is filled with KryptonRibbonGroupTriple containers of buttons, and is added to
    ''' Tab_Ringausgabe only after all its triples are built. The cCMenu_ constant passed to each
    ''' button is the same key RefreshButtons later uses to find that button again.
    ''' </summary>
    Private Sub Create_ModulRibbonButtons()

        Dim RibbonGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroup
        Dim RibbonButtonGroup As ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple

        Dim _Ribbon = New NORNERIO.Standard.KryptonEx.clsRibbon
        ' The helper's AllowFormChrome setting is copied onto the form, so the form's chrome
        ' matches what the ribbon helper expects.
        MyBase.AllowFormChrome = _Ribbon.AllowFormChrome

        ' Gruppe -> Zentrale
        RibbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Zentrale, "Funktionen Zentrale")

        ' GruppenButtonGroup
        RibbonButtonGroup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        ' Setting both the minimum and maximum size to Large pins the triple at large buttons, so
        ' Krypton never shrinks them to medium or small when the ribbon gets narrow.
        RibbonButtonGroup.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
        RibbonButtonGroup.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large

        ' Aktionen -> ausgeben
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "ausgeben", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Word),
                             _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Word), cCMenu_RingeAusgabe,
                             ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe ausgeben", "Ringe an den Beringer ausgeben.", Keys.Control Or Keys.Right,
                             True, True, AddressOf Menu_Clicked)

        ' Aktionen -> Ring abschreiben
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "abschreiben", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Delete),
                         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete), cCMenu_RingeVerloren_Zentrale,
                         ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe abschreiben", "Kennzeichnet die ausgewählten" & vbNewLine & "Ringe in der Zentrale als abgeschrieben.",
                         0, True, True, AddressOf Menu_Clicked)

        ' Aktionen -> Ring wiederherstellen
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "wiederherstellen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Undo),
                 _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Undo), cCMenu_RingeGefunden_Zentrale,
                 ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe wiederherstellen", "Kennzeichnet die ausgewählten" & vbNewLine & "Ringe in der Zentrale als verfügbar.",
                 0, True, True, AddressOf Menu_Clicked)

        ' GruppenButtonGroup für Freibleibende Tasten
        RibbonGroup.Items.Add(RibbonButtonGroup)

        ' A triple holds at most three items and the first one already has three buttons, so the
        ' filter button needs a second triple in the same group.
        RibbonButtonGroup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        RibbonButtonGroup.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
        RibbonButtonGroup.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large

        'Aktionen -> Filter entfernen
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Filter", "entfernen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.FilterDelete_1),
                 _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete), cCMenu_FilterEntfernen_Zentrale,
                 ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Filter entfernen", "Zeigt alle verfügbaren Ringe der" & vbNewLine & "Zentrale für die gewählte Ringserien an.",
                 0, True, True, AddressOf Menu_Clicked)

        ' GruppenButtonGroup für Freibleibende Tasten
        RibbonGroup.Items.Add(RibbonButtonGroup)
        ' The Zentrale group goes onto the tab only now that both of its triples are filled; the
        ' Beringer and Aktionen groups are added after it, in that order.
        Tab_Ringausgabe.Groups.Add(RibbonGroup)


        ' Gruppe -> Beringer
        RibbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Beringer, "Funktionen Beringer")

        ' GruppenButtonGroup
        RibbonButtonGroup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        ' The Beringer group mirrors the Zentrale layout, but its buttons carry the _Beringer
        ' tags, which Menu_Clicked turns into the True variants of the same actions.
        RibbonButtonGroup.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
        RibbonButtonGroup.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large

        ' Aktionen -> zurückgeben
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "zurückgeben", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Save),
                             _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Save), cCMenu_RingeRueckgabe,
                             ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe zurückgeben", "Ringe an die Zentrale zurückgeben.", Keys.Control Or Keys.Left,
                             True, True, AddressOf Menu_Clicked)

        ' Aktionen -> Ring abschreiben
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "abschreiben", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Delete),
                         _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete), cCMenu_RingeVerloren_Beringer,
                         ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe abschreiben", "Kennzeichnet die ausgewählten" & vbNewLine & "Ringe beim Beringer als abgeschrieben.",
                         0, True, True, AddressOf Menu_Clicked)

        ' Aktionen -> Ring wiederherstellen
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "wiederherstellen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Undo),
                 _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Undo), cCMenu_RingeGefunden_Beringer,
                 ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe wiederherstellen", "Kennzeichnet die ausgewählten" & vbNewLine & "Ringe beim Beringer als verfügbar.",
                 0, True, True, AddressOf Menu_Clicked)

        ' GruppenButtonGroup für Freibleibende Tasten
        RibbonGroup.Items.Add(RibbonButtonGroup)

        ' This second Beringer triple holds the transfer button and the Beringer filter button.
        ' The transfer button passes 0 as its key, like most buttons here, and 0 equals Keys.None,
        ' so only issuing (Ctrl+Right) and returning (Ctrl+Left) get a shortcut.
        RibbonButtonGroup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        RibbonButtonGroup.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
        RibbonButtonGroup.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large

        ' Aktionen -> Transfer
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringe", "weitergeben", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Media_Step_forward),
                             _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Media_Step_forward), cCMenu_RingeWeitergabe,
                             ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringe weitergeben", "Ringe an einen anderen Beringer weitergeben.", 0,
                             True, True, AddressOf Menu_Clicked)

        'Aktionen -> Filter entfernen
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Filter", "entfernen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.FilterDelete_1),
                 _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete), cCMenu_FilterEntfernen_Beringer,
                 ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Filter entfernen", "Zeigt alle verfügbaren Ringe des" & vbNewLine & "Beringers für die gewählte Ringserien an.",
                 0, True, True, AddressOf Menu_Clicked)

        ' GruppenButtonGroup für Freibleibende Tasten
        RibbonGroup.Items.Add(RibbonButtonGroup)
        Tab_Ringausgabe.Groups.Add(RibbonGroup)


        ' Gruppe -> Aktionen
        RibbonGroup = _Ribbon.Control_Create_KryptonRibbonGroup(cRibbon_Group_Aktionen, "Aktionen")

        ' GruppenButtonGroup
        RibbonButtonGroup = New ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupTriple
        ' The Aktionen group has only one triple, because it holds just two buttons.
        RibbonButtonGroup.MinimumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large
        RibbonButtonGroup.MaximumSize = ComponentFactory.Krypton.Ribbon.GroupItemSize.Large

        ' Aktionen -> Für Ringliste markieren
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Für Ringliste", "markieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.List_Bullets),
                                 _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ToDo), cCMenu_Add_To_Ringeliste,
                                 ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Für Ringliste markieren", "Markiert den aktuellen Beringer" & vbNewLine & "für die Ausgabe einer Ringliste.",
                                 0, True, True, AddressOf Menu_Clicked)

        ' This button's tag, cCMenu_Ringeliste_erstellen, dispatches to CreateRinglisten. That
        ' method works through every Beringer queued by the "markieren" button above.
        _Ribbon.Control_Create_KryptonRibbonGroupButton(RibbonButtonGroup, "Ringausgabe", "abschließen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.Mail_OK),
                             _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Mail_OK), cCMenu_Ringeliste_erstellen,
                             ComponentFactory.Krypton.Ribbon.GroupButtonType.Push, "Ringausgabe abschließen", "Erstellt alle notwendigen Ringlisten und" & vbNewLine & "sendet diese bei Bedarf an die Beringer.",
                             0, True, True, AddressOf Menu_Clicked)

        ' GruppenButtonGroup für Freibleibende Tasten
        RibbonGroup.Items.Add(RibbonButtonGroup)
        Tab_Ringausgabe.Groups.Add(RibbonGroup)

    End Sub

    ''' <summary>
    ''' Recomputes the enabled state of every ribbon button and both filter-clear buttons.
    ''' Menu_Clicked calls it after every dispatched action, and the ValueChanged and Shown handlers
    ''' call it after refilling the grids.
    ''' </summary>
    Private Sub RefreshButtons()

        ' The issuing button serves as the probe: if the ribbon has not been built yet, it is
        ' missing and nothing is refreshed. The remaining lookups assume that all the other tagged
        ' buttons exist too.
        If _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeAusgabe) Is Nothing Then Exit Sub

        ' Issuing needs three things: at least one selected record in the Zentrale grid, a
        ' non-empty Beringer GUID and a non-empty ring series GUID. Because this is the
        ' non-short-circuit And, all three operands are always evaluated.
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeAusgabe).Enabled =
            (CType(Me.GridGroupingZentrale.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0 And Not GUID_Empty(GUID_Beobachter) And Not GUID_Empty(GUID_Ringserie))

        ' Writing off and restoring in the Zentrale grid depend only on that grid having a
        ' selection, not on a Beringer or series being chosen.
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeVerloren_Zentrale).Enabled =
            CType(Me.GridGroupingZentrale.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0

        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeGefunden_Zentrale).Enabled =
            CType(Me.GridGroupingZentrale.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0

        ' All four Beringer-side actions, namely return, write-off, restore and transfer, are
        ' gated only by the selection in the Beringer grid.
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeRueckgabe).Enabled =
            CType(Me.GridGroupingBeringer.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0

        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeVerloren_Beringer).Enabled =
            CType(Me.GridGroupingBeringer.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0

        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeGefunden_Beringer).Enabled =
            CType(Me.GridGroupingBeringer.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0

        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_RingeWeitergabe).Enabled =
            CType(Me.GridGroupingBeringer.Table, Syncfusion.Grouping.Table).SelectedRecords.Count > 0
        ' Finishing the issue is possible only while HasAusgabe is true, the same condition that
        ' CreateRingliste and CreateRinglisten check before doing anything.
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Ringeliste_erstellen).Enabled = HasAusgabe

        ' Marking for a ring list needs only a chosen Beringer, since Menu_Clicked queues
        ' GUID_Beobachter itself.
        _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_Add_To_Ringeliste).Enabled =
            Not GUID_Empty(GUID_Beobachter)

        ' Which filter counts depends on the filter bar's ReturnBindingSource flag. When it is
        ' False, the filter lives in the table's WhereClause. When it is True, it lives in the
        ' bar's FilterText. Either way, a non-empty string enables both the ribbon button and
        ' cmdZentraleClearFilter.
        If SimpleFilterBarZentrale.ReturnBindingSource = False Then
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_FilterEntfernen_Zentrale).Enabled = RingeZentrale.WhereClause <> ""
            ' cmdZentraleClearFilter takes a Krypton ButtonEnabled value rather than a Boolean.
            ' IIf returns an Object and evaluates both branches, so the chosen enum value is
            ' passed through CInt.
            cmdZentraleClearFilter.Enabled = CInt(IIf(RingeZentrale.WhereClause <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False))
        Else
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_FilterEntfernen_Zentrale).Enabled = SimpleFilterBarZentrale.FilterText <> ""
            cmdZentraleClearFilter.Enabled = CInt(IIf(SimpleFilterBarZentrale.FilterText <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False))
        End If

        ' This is the same two-way filter check as above, applied to the Beringer filter bar and
        ' RingeBeringer.
        If SimpleFilterBarBeringer.ReturnBindingSource = False Then
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_FilterEntfernen_Beringer).Enabled = RingeBeringer.WhereClause <> ""
            cmdBeringerClearFilter.Enabled = CInt(IIf(RingeBeringer.WhereClause <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False))
        Else
            _Ribbon.GetRibbonGroupButtonFromTag(KryptonRibbon, cCMenu_FilterEntfernen_Beringer).Enabled = SimpleFilterBarBeringer.FilterText <> ""
            cmdBeringerClearFilter.Enabled = CInt(IIf(SimpleFilterBarBeringer.FilterText <> "", ComponentFactory.Krypton.Toolkit.ButtonEnabled.True, ComponentFactory.Krypton.Toolkit.ButtonEnabled.False))
        End If

    End Sub

    ''' <summary>
    ''' Shared click handler for every ribbon button and ToolStripMenuItem here. It reads an integer
    ''' action code from the sender's Tag and dispatches on it.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim Value As Integer = 0
        Dim s As Object = Nothing

        ' A ToolStripMenuItem's Tag is read directly. If that tag is Nothing, CInt yields 0, and
        ' the numeric check below decides whether to continue.
        Dim item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If item IsNot Nothing Then
            s = item.Tag
            Value = CInt(s)
        End If

        ' For ribbon buttons, s is still Nothing at this point, so the Tag is read late-bound from
        ' sender. If it still is not a number, the handler exits without refreshing the buttons.
        If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s) Then
            If s Is Nothing Then s = sender.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(s) Then Exit Sub
            Value = CInt(s)
        End If

        Select Case Value

            ' The Zentrale and Beringer variants share one method, told apart by the Boolean
            ' argument: False for the Zentrale tags and True for the Beringer tags.
            Case cCMenu_RingeAusgabe
                SelectedRingeAusgabe()

            Case cCMenu_RingeVerloren_Zentrale
                SelectedRingeVerloren(False)

            Case cCMenu_RingeGefunden_Zentrale
                SelectedRingeGefunden(False)

            Case cCMenu_RingeRueckgabe
                SelectedRingeRueckgabe()

            Case cCMenu_RingeVerloren_Beringer
                SelectedRingeVerloren(True)

            Case cCMenu_RingeGefunden_Beringer
                SelectedRingeGefunden(True)

            Case cCMenu_RingeWeitergabe
                SelectedRingeWeitergabe()

            ' These two codes are literals rather than cCMenu_ constants. No ribbon button built
            ' here uses them, so they can come only from other senders that carry these tags.
            Case 10009
                CopyRingBereich(True)

            Case 10008
                CopyRingBereich(False)

            Case cCMenu_Ringeliste_erstellen
                CreateRinglisten()

            Case cCMenu_Add_To_Ringeliste
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)

            ' Removing a filter empties the table's WhereClause before refilling the grid, so the
            ' refill loads every ring for the selected series. The refresh that follows then
            ' disables this button, since the WhereClause is now empty.
            Case cCMenu_FilterEntfernen_Zentrale
                Me.RingeZentrale.WhereClause = ""
                FillGridZentrale(False)

            Case cCMenu_FilterEntfernen_Beringer
                Me.RingeBeringer.WhereClause = ""
                FillGridBeringer(False)

            ' Unknown codes do nothing, but they still fall through to the RefreshButtons call
            ' below.
            Case Else

        End Select
        ' Refreshing after every dispatched code keeps the enabled states current, because actions
        ' and filter changes alter the selections, the filters and HasAusgabe.
        RefreshButtons()

    End Sub

    ''' <summary>
    ''' A ring series change affects both grids, so both are refilled. The _IsLoading guard skips
    ''' this while the Shown handler is setting the combos.
    ''' </summary>
    Private Sub txtRingserie_ValueChanged(Sender As Object) Handles txtRingserie.ValueChanged
        If _IsLoading Then Exit Sub
        FillGridZentrale(True)
        FillGridBeringer(True)
        RefreshButtons()

    End Sub

    ''' <summary>
    ''' A Beringer change affects only the Beringer grid; the Zentrale grid stays as it is.
    ''' </summary>
    Private Sub txtBeringer_ValueChanged(Sender As Object) Handles txtBeringer.ValueChanged
        If _IsLoading Then Exit Sub
        FillGridBeringer(True)
        RefreshButtons()
    End Sub


    ''' <summary>
    ''' Builds the ring list for one Beringer in a fresh letter dialog. The False argument
    ''' distinguishes this single-Beringer call from CreateRinglisten, which passes True.
    ''' </summary>
    Public Sub CreateRingliste(ByVal GUID_Beobachter As String)
        If Not HasAusgabe Then Exit Sub

        ' The dialog is shown modally and disposed as soon as it closes, so a new instance is
        ' created for each call.
        Dim frm As New frmShowBrief(_App)
        frm.ClearDocuments()


        CreateAndInsertRingliste(frm, GUID_Beobachter, False)

        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Public Sub CreateRinglisten()
        If Not HasAusgabe Then Exit Sub

        Dim frm As New frmShowBrief(_App)
        frm.ClearDocuments()


        ' The loop always takes element 0 and ends only when the list is empty. It therefore
        ' relies on CreateAndInsertRingliste, called with True, removing that entry; otherwise the
        ' loop never ends.
        While _GUIDs_Beobachter_Ausgabe.Count > 0
            CreateAndInsertRingliste(frm, _GUIDs_Beobachter_Ausgabe(0), True)
        End While


        ' All queued Beringer end up in this one dialog, which is shown once after the loop.
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Initial load. _IsLoading is held true while the combos are set, so their ValueChanged
    ''' handlers do not refill the grids one after another. Each showing also starts with an empty
    ''' ring-list queue.
    ''' </summary>
    Private Sub frmEditRingbestand_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        _IsLoading = True
        _GUIDs_Beobachter_Ausgabe.Clear()

        CheckCombo(txtBeringer, _Init_GUID_Beobachter)
        CheckCombo(txtRingserie, _Init_GUID_Ringserie)


        ' Both grids are filled once, with False, only after both combos have been set, so each
        ' fill sees the final Beringer and ring series.
        FillGridZentrale(False)
        FillGridBeringer(False)

        RefreshButtons()

        ' Clearing the flag only at the end means later combo changes trigger the normal
        ' refill-and-refresh path.
        _IsLoading = False
    End Sub

End Class
End Namespace
