' Fills the context menus of the Zusatzmodule user control and hangs the list menu on the grid.
' One routine does all the work. For each menu it resets the entries and appearance, then adds one
' entry per action through a local clsControls helper. Each entry gets a value constant, a name
' made from that constant, a label, an icon from the eIcons16 set looked up through
' _App.NetObjects.RessourcenFiles, a second text, a display style and the shared handler
' Menu_Clicked. The menus are fields of the control, so they are the state this routine shares
' with the handler and with the code that opens them. _App and its resource files must be
' reachable when the routine runs, and it must run before the grid's right-click menu is expected
' to show any entries.
#Region "Imports"
Imports DevExpress.Utils.Layout
Imports DevExpress.XtraEditors.ViewInfo
Imports System.Net.Mail
Imports Syncfusion.Grouping
Imports System.ServiceModel
Imports DotSpatial.Topology
Imports Syncfusion.GridHelperClasses
Imports NetTopologySuite
Imports Syncfusion.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.kleinesFenster
Imports NORNERIO.Standard.Controls

#End Region

Partial Public Class Zusatzmodule
    Inherits UserControl


#Region "Initialisieren"

    ''' <summary>
    ''' Builds the four context menus of this control: new sightings, absence records
    ''' (Negativnachweis), unmapped species (Nicht kartiert) and the list menu of the grid. Each
    ''' menu is cleared before it is filled, so calling this method again rebuilds the menus instead
    ''' of appending duplicate entries. The order of the calls below is the order the items appear
    ''' in.
    ''' </summary>
    Private Sub CreateContextMenu()
        ' The helper instance is local and only adds items; the menus themselves are fields of the
        ' control and outlive this call.
        Dim MyControls As New clsControls

#Region "Contextmenu Layout zuweisen"

        ' ShowImageMargin has to stay True for the item icons to show, and ShowItemToolTips makes
        ' the tooltip texts visible. All four menus use the same settings.
        With _ContextMenu_BeobachtungGroupBasisen
            ' Clear runs before any AddToolStripMenuItem call for this strip and must stay there,
            ' because placing it after the first add would wipe that entry again. It also removes
            ' entries that other code added to this strip, so nothing outside this method keeps
            ' items in this menu across a rebuild.
            .Items.Clear()
            .DropShadowEnabled = True
            ' The four strips get identical property values, each in its own With block. Nothing
            ' links the blocks, so a menu that should look different needs only its own block
            ' changed, and a change meant for all four has to be made four times.
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Every item in all four menus uses the one handler Menu_Clicked, and labels and icons are
        ' not unique (several items share an icon). The value passed as the fourth argument, with
        ' the name built from it by ToString, is what tells the items apart. Each new item needs
        ' its own value.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien.ToString,
                                        "Neue Beobachtung: Amphibien/Reptilien",
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Eidechse),
                                        "Neue Beobachtung: Amphibien/Reptilien",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Every call in this menu has the same shape. The second argument is the ToString of the
        ' fourth, and the sixth repeats the label text of the third. If the constant is changed in
        ' only one of the two places, the item's name no longer matches its value.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische.ToString,
                                        "Neue Beobachtung: Fische",
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Fisch),
                                        "Neue Beobachtung: Fische",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Every call dereferences _App.NetObjects.RessourcenFiles. If any link in that chain is
        ' Nothing, a NullReferenceException ends the method at that call. This strip is then
        ' already cleared and holds only the entries added before the failure, and the strips
        ' further down are not rebuilt.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere.ToString,
                                        "Neue Beobachtung: Säugetiere",
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Saugtier),
                                        "Neue Beobachtung: Säugetiere",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Tier_Vogel is requested three times in this menu: for Vögel, Brutplatz and
        ' Rast-/Schlafplatz. Each request is a separate GetImage call, because no result is kept
        ' in a variable and reused.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel.ToString,
                                        "Neue Beobachtung: Vögel",
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel),
                                        "Neue Beobachtung: Vögel",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Wirbellose is shown with the Tier_Spinne icon. The same pairing returns as
        ' Tier_Spinne_Negativ and Tier_Spinne_NichtKartiert in the other two add-new menus, so
        ' replacing this icon consistently means three edits.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose.ToString,
                                        "Neue Beobachtung: Wirbellose",
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Spinne),
                                        "Neue Beobachtung: Wirbellose",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' The groups come in the same order in all three add-new menus: Amphibien/Reptilien,
        ' Fische, Säugetiere, Vögel, Wirbellose, Pflanzen, Pilze, Brutplatz, Rast-/Schlafplatz.
        ' Pflanzen is the sixth entry in each. Inserting a group in one menu only shifts the
        ' positions of the later entries in that menu alone.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen.ToString,
                                        "Neue Beobachtung: Pflanzen",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Blatt),
                                        "Neue Beobachtung: Pflanzen",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Pilze is the seventh entry and the last one named after a group of organisms. The
        ' entries that follow in this menu are named after places (Brutplatz, Rast-/Schlafplatz)
        ' or after Biber.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze.ToString,
                                        "Neue Beobachtung: Pilze",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Pilz),
                                        "Neue Beobachtung: Pilze",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Brutplatz, Rast-/Schlafplatz and Vögel share the bird icon, and Biber below shares the
        ' mammal icon. An item therefore cannot be recognised by its image.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz.ToString,
                                        "Neue Beobachtung: Brutplatz",
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel),
                                        "Neue Beobachtung: Brutplatz",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' The label and second text read "Rast- /Schlafplatz", with a space before the slash,
        ' while the value constant says only Schlafplatz. Searching the code for the label text
        ' does not lead to the constant, and the reverse is also true.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz.ToString,
                                       "Neue Beobachtung: Rast- /Schlafplatz",
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel),
                                       "Neue Beobachtung: Rast- /Schlafplatz",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        ' The two Biber values are added only to this strip. A click that carries either of them
        ' can therefore come only from this menu. This entry is the tenth, and the Tastenkürzel
        ' entry after it makes eleven.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_Biber.ToString,
                                        "Neue Beobachtung: Biber",
                                        cMenu_BeobachtungGroupBasis_AddNew_Biber,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Saugtier),
                                        "Neue Beobachtung: Biber",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' The label says "Tastenkürzel", but this item passes Keys.None like every other item. The
        ' menu registers no shortcut key for it.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisen,
                                        cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel.ToString,
                                        "Neue Beobachtung: Biber (Tastenkürzel)",
                                        cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Saugtier),
                                        "Neue Beobachtung: Biber (Tastenkürzel)",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

#End Region

        ' The absence-record menu repeats the groups of the first menu with the _Negativ icons,
        ' but it has no Biber entries. A group added to the first menu is not offered here unless
        ' it is added explicitly.
        With _ContextMenu_BeobachtungGroupBasisenNegativ
            ' This strip is cleared and set up only after the first menu is complete. If filling
            ' the first menu throws, this one keeps whatever entries it had from an earlier call.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The fourth argument here is the _Negativ constant, not the plain Amphibien constant of
        ' the first menu. Passing the plain constant by mistake would give this entry the same
        ' value and name as the sighting entry, and the two could no longer be told apart.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ.ToString,
                                        "Negativnachweis: Amphibien/Reptilien",
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Eidechse_Negativ),
                                        "Negativnachweis: Amphibien/Reptilien",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ.ToString,
                                        "Negativnachweis: Fische",
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Fisch_Negativ),
                                        "Negativnachweis: Fische",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ.ToString,
                                        "Negativnachweis: Säugetiere",
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Saugtier_Negativ),
                                        "Negativnachweis: Säugetiere",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' As in the first menu, Tier_Vogel_Negativ is requested three times: for Vögel, Brutplatz
        ' and Rast-/Schlafplatz.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ.ToString,
                                        "Negativnachweis: Vögel",
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_Negativ),
                                        "Negativnachweis: Vögel",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ.ToString,
                                        "Negativnachweis: Wirbellose",
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Spinne_Negativ),
                                        "Negativnachweis: Wirbellose",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ.ToString,
                                        "Negativnachweis: Pflanzen",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Blatt_Negativ),
                                        "Negativnachweis: Pflanzen",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' With Pilze this menu reaches seven entries. The two place entries follow for a total of
        ' nine, which is two fewer than the eleven of the first menu.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ.ToString,
                                        "Negativnachweis: Pilze",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Pilz_Negativ),
                                        "Negativnachweis: Pilze",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ.ToString,
                                        "Negativnachweis: Brutplatz",
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_Negativ),
                                        "Negativnachweis: Brutplatz",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' This is the last entry of the absence-record menu. A group added after this call appears
        ' below the place entries, which breaks the shared group order unless the call is placed
        ' among the group entries.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNegativ,
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ.ToString,
                                       "Negativnachweis: Rast- /Schlafplatz",
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_Negativ),
                                       "Negativnachweis: Rast- /Schlafplatz",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        ' The unmapped-species menu has the same nine groups with the _NichtKartiert icons, and
        ' again no Biber entries.
        With _ContextMenu_BeobachtungGroupBasisenNichtKartiert
            ' The unmapped-species menu is the third strip rebuilt. The grid's list menu is
            ' cleared only after this one is filled, so the grid keeps its old entries until then.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' In this menu the two label strings differ ("Nicht kartierte Art" against "Nicht
        ' Kartiert"). They are separate arguments, so editing one leaves the other unchanged.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Amphibien/Reptilien",
                                        cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Eidechse_NichtKartiert),
                                        "Nicht Kartiert: Amphibien/Reptilien",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Each value in this menu carries the _NichtKartiert suffix, which keeps it apart from the
        ' sighting and absence-record values of the same group. As in the other two menus, the
        ' second argument is built from that same constant.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Fische",
                                        cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Fisch_NichtKartiert),
                                        "Nicht Kartiert: Fische",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Säugetiere",
                                        cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Saugtier_NichtKartiert),
                                        "Nicht Kartiert: Säugetiere",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Tier_Vogel_NichtKartiert is requested three times, for Vögel, Brutplatz and
        ' Rast-/Schlafplatz. This matches the icon reuse in the other two add-new menus.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Vögel",
                                        cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_NichtKartiert),
                                        "Nicht Kartiert: Vögel",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Wirbellose",
                                        cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Spinne_NichtKartiert),
                                        "Nicht Kartiert: Wirbellose",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Pflanzen",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Blatt_NichtKartiert),
                                        "Nicht Kartiert: Pflanzen",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Pilze is again the seventh entry. With the two place entries below, this menu ends with
        ' nine entries, like the absence-record menu.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Pilze",
                                        cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Pilz_NichtKartiert),
                                        "Nicht Kartiert: Pilze",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert.ToString,
                                        "Nicht kartierte Art: Brutplatz",
                                        cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_NichtKartiert),
                                        "Nicht Kartiert: Brutplatz",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' This is the last entry of the third add-new menu. Like the absence-record menu, it ends
        ' with the place entries and has nothing after them.
        MyControls.AddToolStripMenuItem(_ContextMenu_BeobachtungGroupBasisenNichtKartiert,
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert.ToString,
                                       "Nicht kartierte Art: Rast- /Schlafplatz",
                                       cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert,
                                       _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Tier_Vogel_NichtKartiert),
                                       "Nicht Kartiert: Rast- /Schlafplatz",
                                       ToolStripItemDisplayStyle.ImageAndText,
                                       AddressOf Menu_Clicked, Keys.None)

        ' The list strip is cleared and filled last, just before it is attached to the grid. If
        ' building any of the three add-new menus throws, this strip is never cleared, and the
        ' grid keeps its menu as it was.
        With _ContextMenu_List
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' With ToolStripItemDisplayStyle.Text the copy icon is passed but never drawn. Every other
        ' item uses ImageAndText.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_CopyValue.ToString,
                                        "Kopieren",
                                        cMenu_List_CopyValue,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Bearbeiten_Kopieren),
                                        "Kopieren",
                                        ToolStripItemDisplayStyle.Text,
                                        AddressOf Menu_Clicked, Keys.None)

        ' The separators split the list menu into four blocks: copying a value, actions on a
        ' record, going to the single record, and column setup.
        MyControls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)

        ' The second texts of the edit and copy entries end in "...", while their labels do not.
        ' The two strings are separate arguments, so a wording change has to be made in both
        ' places. The edit entry uses the Haken_01_Gruen icon.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_EditBeobachtung.ToString,
                                        "Beobachtung bearbeiten",
                                        cMenu_List_EditBeobachtung,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Haken_01_Gruen),
                                        "Beobachtung bearbeiten...",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Bearbeiten_Kopieren is requested twice in this menu, for Kopieren and for this entry.
        ' Only this entry uses ImageAndText, so only here is the copy image drawn.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_CopyBeobachtung.ToString,
                                        "Beobachtung kopieren",
                                        cMenu_List_CopyBeobachtung,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Bearbeiten_Kopieren),
                                        "Beobachtung kopieren...",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Of the record actions, only this label allows for more than one record with
        ' "Beobachtung(en)". Nothing set on this entry limits it to one selected row. How many
        ' records it acts on is decided only when Menu_Clicked handles the click.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_DeleteBeobachtung.ToString,
                                        "Beobachtung(en) löschen",
                                        cMenu_List_DeleteBeobachtung,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Kreuz_Rot),
                                        "Beobachtung(en) löschen",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Separators get an empty name and Nothing, and no AddressOf Menu_Clicked is passed for
        ' them. Unlike the entries, no separator carries a value constant.
        MyControls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)

        ' Counting from zero, this entry is item 6 of the strip: Kopieren is 0, the separators are
        ' 1 and 5, and the three record actions are 2 to 4. Code that reaches entries by index has
        ' to count the separators. Reaching them by the name built from each constant does not
        ' depend on the separators.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_GotoDatensatz.ToString,
                                        "Zum Einzeldatensatz wechseln",
                                        cMenu_List_GotoDatensatz,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lupe_Rechts),
                                        "Zum Einzeldatensatz wechseln",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' The third separator is item 7. After it only the column entry follows, so the strip ends
        ' with nine items: six entries and three separators.
        MyControls.AddToolStripSeparator(_ContextMenu_List, "", Nothing)

        ' This entry is item 8, the last in the strip. Its label "Spaltenkonfiguration" and its
        ' second text "Spaltenauswahl anpassen" differ in wording, so a change to one leaves the
        ' other as it is.
        MyControls.AddToolStripMenuItem(_ContextMenu_List,
                                        cMenu_List_ShowColumnSelector.ToString,
                                        "Spaltenkonfiguration",
                                        cMenu_List_ShowColumnSelector,
                                        _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Layout_Voll),
                                        "Spaltenauswahl anpassen",
                                        ToolStripItemDisplayStyle.ImageAndText,
                                        AddressOf Menu_Clicked, Keys.None)

        ' Only the list menu is attached here, and only after all its items have been added. The
        ' three add-new menus get no owner control in this method.
        Me.GridGroupingControl.ContextMenuStrip = _ContextMenu_List
    End Sub

#End Region



End Class
