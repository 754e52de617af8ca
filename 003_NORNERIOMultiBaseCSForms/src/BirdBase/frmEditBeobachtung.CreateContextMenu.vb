' Builds the item lists of the form's context menus: a date menu for the ringing date, a general
' menu, a location menu, several menus for adding or assigning nest references and alias rings,
' and a menu for the nest-reference grid. CreateContextMenu empties each menu and refills it
' through the application's shared control helpers, so running it again yields the same entries
' rather than a second set. Every item is wired to the same Menu_Clicked handler and gets its own
' cMenu_ constant, passed both as the item's name string and as a separate argument, which lets
' that single handler tell the entries apart. The method needs _App to be set before it can build
' anything.
#Region "Imports"

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

#End Region

Namespace BirdBase
    Partial Public Class frmEditBeobachtung
        Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Methods"

        ''' <summary>
        ''' Takes no parameters and returns nothing. All menus are form fields that keep their items
        ''' after the method ends, and only the nest-reference strip is attached to a control here.
        ''' </summary>
        Private Sub CreateContextMenu()
            ' Item creation, icons and separators all go through _App.NetObjects, so without an
            ' application object nothing can be built. The early return leaves every menu as it
            ' was, including any items from an earlier call, rather than clearing them.
            If _App Is Nothing Then Return

            ' Clearing first means a repeated call replaces the entries instead of appending
            ' duplicates. The table layout style is set on each strip before its items are added.
            With _ContextMenu_Beringungsdatum
                .Items.Clear()
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
            End With
            ' Three date shortcuts for the ringing date. The labels distinguish now (date and
            ' time), today (date only) and a calendar choice. How each is applied to the field is
            ' decided in Menu_Clicked by the constant passed here. The items are text-only, with
            ' Nothing as the image.
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Jetzt.ToString, "Jetzt", cMenu_Datum_Jetzt, Nothing, "Heutiges Datum und aktuelle Uhrzeit verwenden", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            With _ContextMenu_Allgemein
                .Items.Clear()
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
            End With
            ' Unlike the date items, this entry passes an icon from the resource files and uses
            ' ImageAndText, so both picture and label appear. Its label names ringer/finder, while
            ' its tooltip names observer/identifier.
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter.ToString, "Neuen Beringer/Finder anlegen", cMenu_Allgemein_CreateBeobachter, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Person_Pfeil_Gruen), "Neuen Beobachter/Bestimmer anlegen", System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' The separator sets the create entry apart from the copy and refresh entries that
            ' follow.
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein)

            ' The helper's return value is kept because this item becomes a parent: the next calls
            ' pass MenuItem_Copy instead of a strip, which builds a submenu. The item itself also
            ' gets Menu_Clicked and its own constant, just like a leaf entry.
            Dim MenuItem_Copy As System.Windows.Forms.ToolStripMenuItem = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString, "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy), "Schlüsselwerte kopieren", System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' Empties the submenu of the item just returned, so it ends up holding exactly the two
            ' copy entries added next.
            MenuItem_Copy.DropDownItems.Clear()

            ' Two text-only submenu entries, one for each key value that can be copied: GUID data
            ' and file reference.
            _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem_Copy, cMenu_Allgemein_Copy_GUID_Daten.ToString, "GUID-Daten kopieren", cMenu_Allgemein_Copy_GUID_Daten, Nothing, "GUID-Daten kopieren", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(MenuItem_Copy, cMenu_Allgemein_Copy_Aktenzeichen.ToString, "Aktenzeichen kopieren", cMenu_Allgemein_Copy_Aktenzeichen, Nothing, "Aktenzeichen kopieren", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Passes _ContextMenu_Allgemein as the parent again, so this refresh entry belongs to
            ' the general menu itself and not to the copy submenu.
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_ResetCmoboBoxen.ToString, "Auswahllisten aktualisieren", cMenu_Allgemein_ResetCmoboBoxen, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Aktualisieren), "Auswahllisten aktualisieren", System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' Location menu: two create entries, a separator, then an edit entry. Only the edit
            ' entry carries an icon.
            With _ContextMenu_Ort
                .Items.Clear()
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
            End With
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CreateOrt_Referenz.ToString, "Neuen Referenzort anlegen", cMenu_Ort_CreateOrt_Referenz, Nothing, "Neuen Referenzort anlegen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_CreateOrt_Fundort.ToString, "Neuen Fundort anlegen", cMenu_Ort_CreateOrt_Fundort, Nothing, "Neuen Fundort anlegen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Ort)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Ort, cMenu_Ort_EditOrt.ToString, "Ort bearbeiten", cMenu_Ort_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Landkarte), "Öffnet den Dialog zum Bearbeiten des Ortes.", System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

            ' The alias, nest-reference and Nestverweis strips also switch on drop shadows, the
            ' image margin and item tooltips, so the tooltip texts passed below are shown for
            ' them. The date, general and location strips leave these three properties at whatever
            ' value they have elsewhere.
            With _ContextMenu_AddAlias
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            ' Home entries, one for each alias kind (re-ringing, extra ring, ring reading). The
            ' separator then divides them from the matching three entries labelled as foreign
            ' rings.
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Umberingung_Home.ToString, "Umberingung", cMenu_AddAlias_Umberingung_Home, Nothing, "Neue Umberingung erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Zusatzring_Home.ToString, "Zusatzring", cMenu_AddAlias_Zusatzring_Home, Nothing, "Neuen Zusatzring erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Ringablesung_Home.ToString, "Ringablesung", cMenu_AddAlias_Ringablesung_Home, Nothing, "Neue Ringablesung erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_AddAlias)
            ' Each foreign-ring entry has its own NotHome constant. For example, Menu_Clicked
            ' receives different values for "Zusatzring (Ausland)" and "Zusatzring", even though
            ' both record an extra ring.
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Umberingung_NotHome.ToString, "Umberingung (Ausland)", cMenu_AddAlias_Umberingung_NotHome, Nothing, "Neue Umberingung erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Zusatzring_NotHome.ToString, "Zusatzring (Ausland)", cMenu_AddAlias_Zusatzring_NotHome, Nothing, "Neuen Zusatzring erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddAlias, cMenu_AddAlias_Ringablesung_NotHome.ToString, "Ringablesung (Ausland)", cMenu_AddAlias_Ringablesung_NotHome, Nothing, "Neue Ringablesung erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Four relationship kinds (partner, children, parents, nest siblings) appear twice:
            ' first for home rings, then after the separator for foreign rings. That gives eight
            ' distinct constants.
            With _ContextMenu_AddNestverweis
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Partner_Home.ToString, "Partner", cMenu_AddNestverweis_Partner_Home, Nothing, "Partner erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Kinder_Home.ToString, "Kinder", cMenu_AddNestverweis_Kinder_Home, Nothing, "Kinder erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Eltern_Home.ToString, "Eltern", cMenu_AddNestverweis_Eltern_Home, Nothing, "Eltern erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Geschwister_Home.ToString, "Nestgeschwister", cMenu_AddNestverweis_Geschwister_Home, Nothing, "Nestgeschwister erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_AddNestverweis)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Partner_NotHome.ToString, "Partner (Ausland)", cMenu_AddNestverweis_Partner_NotHome, Nothing, "Partner erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Kinder_NotHome.ToString, "Kinder (Ausland)", cMenu_AddNestverweis_Kinder_NotHome, Nothing, "Kinder erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Eltern_NotHome.ToString, "Eltern (Ausland)", cMenu_AddNestverweis_Eltern_NotHome, Nothing, "Eltern erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweis, cMenu_AddNestverweis_Geschwister_NotHome.ToString, "Nestgeschwister (Ausland)", cMenu_AddNestverweis_Geschwister_NotHome, Nothing, "Nestgeschwister erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Assign menu: only the four relationship kinds, with no home/foreign split and no
            ' separator. Its tooltips say "zuordnen" (assign) rather than "erfassen" (record).
            With _ContextMenu_SelectNestverweis
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Partner.ToString, "Partner", cMenu_SelectNestverweis_Partner, Nothing, "Partner zuordnen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Kinder.ToString, "Kinder", cMenu_SelectNestverweis_Kinder, Nothing, "Kinder zuordnen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Eltern.ToString, "Eltern", cMenu_SelectNestverweis_Eltern, Nothing, "Eltern zuordnen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_SelectNestverweis, cMenu_SelectNestverweis_Geschwister.ToString, "Nestgeschwister", cMenu_SelectNestverweis_Geschwister, Nothing, "Nestgeschwister zuordnen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Same labels, tooltips, order and separator as the AddNestverweis menu, but every
            ' item uses an AddNestverweisInfo constant. This lets the handler tell which of the
            ' two menus was used, even though their entries look identical.
            With _ContextMenu_AddNestverweisInfo
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Partner_Home.ToString, "Partner", cMenu_AddNestverweisInfo_Partner_Home, Nothing, "Partner erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Kinder_Home.ToString, "Kinder", cMenu_AddNestverweisInfo_Kinder_Home, Nothing, "Kinder erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Eltern_Home.ToString, "Eltern", cMenu_AddNestverweisInfo_Eltern_Home, Nothing, "Eltern erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Geschwister_Home.ToString, "Nestgeschwister", cMenu_AddNestverweisInfo_Geschwister_Home, Nothing, "Nestgeschwister erfassen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_AddNestverweisInfo)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Partner_NotHome.ToString, "Partner (Ausland)", cMenu_AddNestverweisInfo_Partner_NotHome, Nothing, "Partner erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Kinder_NotHome.ToString, "Kinder (Ausland)", cMenu_AddNestverweisInfo_Kinder_NotHome, Nothing, "Kinder erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Eltern_NotHome.ToString, "Eltern (Ausland)", cMenu_AddNestverweisInfo_Eltern_NotHome, Nothing, "Eltern erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_AddNestverweisInfo, cMenu_AddNestverweisInfo_Geschwister_NotHome.ToString, "Nestgeschwister (Ausland)", cMenu_AddNestverweisInfo_Geschwister_NotHome, Nothing, "Nestgeschwister erfassen (Auslandsring)", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

            ' Bulk-edit menu for the nest-reference grid. Its three entries set Fundtyp, sex or
            ' age, and their tooltips say they apply to the marked nest references.
            With _ContextMenu_Nestverweis
                .Items.Clear()
                .DropShadowEnabled = True
                .LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Table
                .ShowImageMargin = True
                .ShowItemToolTips = True
            End With
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetFundtyp.ToString, "Fundtyp festlegen...", cMenu_Nestverweise_SetFundtyp, Nothing, "Fundtyp für die markierten Nestverweise festlegen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetGeschlecht.ToString, "Geschlecht festlegen...", cMenu_Nestverweise_SetGeschlecht, Nothing, "Geschlecht für die markierten Nestverweise festlegen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Nestverweis, cMenu_Nestverweise_SetAlter.ToString, "Alter festlegen...", cMenu_Nestverweise_SetAlter, Nothing, "Alter für die markierten Nestverweise festlegen", System.Windows.Forms.ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
            ' Assigning the strip to the grid's ContextMenuStrip property makes Windows Forms open
            ' it on a right-click over the grid. This is the only strip built here that the method
            ' attaches to a control.
            GridGroupingControlNestVerweise.ContextMenuStrip = _ContextMenu_Nestverweis
        End Sub

#End Region

    End Class

End Namespace
