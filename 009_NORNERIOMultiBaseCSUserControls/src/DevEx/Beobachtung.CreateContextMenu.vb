' Builds the three DevExpress popup menus of the Beobachtung control: a general menu, one for the
' location (Ort) part and one for the species (Art) part. Each menu is created through its own
' helper field bound to the control. It is then filled, in call order, with plain entries,
' submenus, checkable field-visibility entries and separators. Every entry is wired to the single
' Menu_Clicked handler and differs from the others only by its integer ID, caption, image and
' text. The ID constants and the literal checkbox IDs sit in separate numeric ranges, so no two
' entries across the three menus share an ID.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu

Namespace DevEx
Partial Public Class Beobachtung
    Inherits ctlBase

    ''' <summary>
    ''' These hold the menus returned by the helpers. They stay Nothing until CreateContextMenu has
    ''' run, and each call to it replaces them with newly built menus.
    ''' </summary>
    Private _ContextMenu_Ort As DXPopupMenu
    Private _ContextMenu_Art As DXPopupMenu
    Private _ContextMenu_Allgemein As DXPopupMenu

    ''' <summary>
    ''' General-menu IDs are in the 200000 range. This constant has no As clause, so its type comes
    ''' from the literal, which is Integer for a value of this size. The value 200009 is not
    ''' assigned here.
    ''' </summary>
    Private Const cMenu_Allgemein_Copy = 200001
    Private Const cMenu_Allgemein_Fields As Integer = 200002
    Private Const cMenu_Allgemein_CreateBeobachter As Integer = 200003
    Private Const cMenu_Allgemein_CreateSammlung As Integer = 200004
    Private Const cMenu_Allgemein_CreateHerkunft As Integer = 200005
    Private Const cMenu_Allgemein_Lock_Splitter As Integer = 200006
    Private Const cMenu_Allgemein_Lock_Enable As Integer = 200007
    Private Const cMenu_Allgemein_Lock_Disable As Integer = 200008
    Private Const cMenu_Allgemein_Reload_Data As Integer = 200010

    ''' <summary>
    ''' Location-menu IDs are in the 300000 range and are not consecutive. The order the user sees
    ''' comes from the order of the calls in CreateContextMenu, not from these numbers.
    ''' </summary>
    Private Const cMenu_Ort_CalcHoehe As Integer = 300002
    Private Const cMenu_Ort_SaveOrt As Integer = 300004
    Private Const cMenu_Ort_EditOrt As Integer = 300005
    Private Const cMenu_Ort_ClearOrt As Integer = 300006
    Private Const cMenu_Ort_Fields As Integer = 300016
    Private Const cMenu_Ort_CoordsPaste As Integer = 300018

    ''' <summary>
    ''' Species-menu IDs are in the 400000 range, apart from the general and location ranges.
    ''' </summary>
    Private Const cMenu_Art_ShowArtensteckbrief As Integer = 400003
    Private Const cMenu_Art_Fields As Integer = 400004
    Private Const cMenu_Art_FilterArt As Integer = 400006
    Private Const cMenu_Art_EditErfassungsname As Integer = 400007

    ''' <summary>
    ''' These are the IDs for the "Schlüsselwerte kopieren" submenu, 500001 to 500019. All of them
    ''' are added to the general menu under cMenu_Allgemein_Copy.
    ''' </summary>
    Private Const cMenu_Allgemein_CopyIDDaten As Integer = 500001
    Private Const cMenu_Allgemein_CopyGUIDDaten As Integer = 500002
    Private Const cMenu_Allgemein_CopyGUIDBeobachter As Integer = 500003
    Private Const cMenu_Allgemein_CopyGUIDBestimmer As Integer = 500004
    Private Const cMenu_Allgemein_CopyGUIDSammlung As Integer = 500005
    Private Const cMenu_Allgemein_CopyGUIDHerkunft As Integer = 500006
    Private Const cMenu_Allgemein_CopyGUIDOrt As Integer = 500007
    Private Const cMenu_Allgemein_CopyIDHerausgabe As Integer = 500008
    Private Const cMenu_Allgemein_CopyIDVerwendung As Integer = 500009
    Private Const cMenu_Allgemein_CopyIDToleranz As Integer = 500010
    Private Const cMenu_Allgemein_CopyIDArt As Integer = 500011
    Private Const cMenu_Allgemein_CopyIDNachweistyp As Integer = 500012
    Private Const cMenu_Allgemein_CopyIDVerhalten As Integer = 500013
    Private Const cMenu_Allgemein_CopyIDQualitaet As Integer = 500014
    Private Const cMenu_Allgemein_CopyIDReproduktion As Integer = 500015
    Private Const cMenu_Allgemein_CopyIDQuartier As Integer = 500016
    Private Const cMenu_Allgemein_CopyIDEinheit As Integer = 500017
    ''' <summary>
    ''' This ID is used for a separator rather than an entry. That gives this separator an ID of its
    ''' own, whereas the other separators pass 0.
    ''' </summary>
    Private Const cMenu_Allgemein_CopySeperator As Integer = 500018
    Private Const cMenu_Allgemein_CopyRingnummer As Integer = 500019


    ''' <summary>
    ''' Must run before any of the three menus is shown, because the menu fields are only assigned
    ''' here. The display order follows the call order. For example, in the copy submenu GUID-Daten
    ''' (500002) appears before ID-Daten (500001), and Ringnummer (500019) comes third.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' MenueAnlegen(Me) binds the new menu to this control. The same helper is then used for
        ' every general entry below, including those in its submenus.
        _ContextMenu_Allgemein = _MenuHelferAllgemein.MenueAnlegen(Me)

        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateBeobachter, "Neuen Beobachter/Bestimmer anlegen", Nothing, "Neuen Beobachter/Bestimmer anlegen", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateHerkunft, "Neue Herkunft anlegen", Nothing, "Neue Herkunft anlegen", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_CreateSammlung, "Neue Sammlung anlegen", Nothing, "Neue Sammlung anlegen", AddressOf Menu_Clicked)
        ' TrennerSetzen is given no target menu, so the helper decides where the separator goes
        ' from the calls before it. Moving this call relative to its neighbouring entries changes
        ' where the separator appears. 0 is passed when the separator needs no ID.
        _MenuHelferAllgemein.TrennerSetzen(0)
        ' querie holds the submenu just created. The following calls pass it, so their entries
        ' land in that submenu instead of the top-level menu. The variable is reassigned for each
        ' later submenu, so entries must be added before the next UntermenuAnlegen.
        Dim querie = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy))
        ' The arguments are target menu, ID, caption, image (Nothing for none), a descriptive text
        ' and the click handler. Here caption and text are the same string.
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDDaten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDDaten, "ID-Daten kopieren", Nothing, "ID-Daten kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyRingnummer, "Ringnummer kopieren", Nothing, "Ringnummer kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDBeobachter, "GUID-Beobachter kopieren", Nothing, "GUID-Beobachter kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDBestimmer, "GUID-Bestimmer kopieren", Nothing, "GUID-Bestimmer kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDSammlung, "GUID-Sammlung kopieren", Nothing, "GUID-Sammlung kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDHerkunft, "GUID-Herkunft kopieren", Nothing, "GUID-Herkunft kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDHerausgabe, "ID-Herausgabe kopieren", Nothing, "ID-Herausgabe kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDVerwendung, "ID-Verwendung kopieren", Nothing, "ID-Verwendung kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.TrennerSetzen(0)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyGUIDOrt, "GUID-Ort/GUID-Basis kopieren", Nothing, "GUID-Ort/GUID-Basis kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDToleranz, "ID-Toleranz kopieren", Nothing, "ID-Toleranz kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.TrennerSetzen(0)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDArt, "ID-Art kopieren", Nothing, "ID-Art kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDNachweistyp, "ID-Nachweistyp kopieren", Nothing, "ID-Nachweistyp kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDVerhalten, "ID-Verhalten kopieren", Nothing, "ID-Verhalten kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDQualitaet, "ID-Qualität kopieren", Nothing, "ID-Qualität kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDReproduktion, "ID-Reproduktion kopieren", Nothing, "ID-Reproduktion kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDQuartier, "ID-Quartier kopieren", Nothing, "ID-Quartier kopieren", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(querie, cMenu_Allgemein_CopyIDEinheit, "ID-Einheit kopieren", Nothing, "ID-Einheit kopieren", AddressOf Menu_Clicked)
        ' This separator is given the ID cMenu_Allgemein_CopySeperator instead of 0, which gives
        ' it an identity of its own.
        _MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_CopySeperator)
        ' The checkable entries made with HakenAnlegen use literal five-digit IDs, 30011 to 30020
        ' here. These are kept apart from the six-digit constants, and the entries share
        ' Menu_Clicked with the plain ones.
        querie = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30019, "Genauigkeit (Datum)", Nothing, "Genauigkeit (Datum)", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30011, "Bestimmer", Nothing, "Bestimmer", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30018, "Weitere Beobachter", Nothing, "Weitere Beobachter", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30013, "Quelle", Nothing, "Quelle", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30012, "Sammlung", Nothing, "Sammlung", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30014, "Herkunft", Nothing, "Herkunft", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30015, "Synchronisation", Nothing, "Synchronisation", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30016, "Herausgabegenauigkeit", Nothing, "Herausgabegenauigkeit", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30017, "Verwendung", Nothing, "Verwendung", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.HakenAnlegen(querie, 30020, "Literatur", Nothing, "Literatur", AddressOf Menu_Clicked)

        ' This separator, with its own ID cMenu_Allgemein_Lock_Splitter, is placed before the lock
        ' entries on the top-level general menu.
        _MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_Lock_Splitter)
        ' Switching protection on and off are two separate entries with their own IDs and icons,
        ' not one checkable item.
        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable, "Änderungsschutz einschalten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.locked16), "Änderungsschutz einschalten", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable, "Änderungsschutz ausschalten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.unlocked16), "Änderungsschutz ausschalten", AddressOf Menu_Clicked)
        _MenuHelferAllgemein.TrennerSetzen(0)
        ' The entry for discarding all changes comes last on the general menu, after a separator.
        _MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Reload_Data, "Alle Änderungen verwerfen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.reload16), "Alle Änderungen verwerfen", AddressOf Menu_Clicked)

        ' The location menu is built through _MenuHelferOrt and bound to this control in the same
        ' way as the general menu.
        _ContextMenu_Ort = _MenuHelferOrt.MenueAnlegen(Me)

        ' Here the descriptive text differs from the caption: it states that a coordinate is
        ' inserted from the clipboard into the observation.
        _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CoordsPaste, "Koordinate einfügen", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy), "Fügt eine Koordinate aus der Zwischenablage in die Beobachtung ein.", AddressOf Menu_Clicked)
        _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_CalcHoehe, "Höhe ermitteln", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.altitude16), "Höhe ermitteln", AddressOf Menu_Clicked)
        _MenuHelferOrt.TrennerSetzen(0)
        _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_SaveOrt, "Ort speichern", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.apply_changes16), "Ort speichern", AddressOf Menu_Clicked)
        _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_EditOrt, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.edit16), "Öffnet den Dialog zum Bearbeiten des Ortes.", AddressOf Menu_Clicked)
        _MenuHelferOrt.EintragAnlegen(_ContextMenu_Ort, cMenu_Ort_ClearOrt, "Ortszuordnung löschen", Nothing, "Ortszuordnung löschen", AddressOf Menu_Clicked)
        _MenuHelferOrt.TrennerSetzen(0)
        ' querie now refers to the location submenu, so the following HakenAnlegen calls go there.
        querie = _MenuHelferOrt.UntermenuAnlegen(_ContextMenu_Ort, cMenu_Ort_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)

        ' IDs 30047 and 30048 are out of sequence with 30021 to 30024 but are listed first,
        ' because the order follows the calls and not the IDs.
        _MenuHelferOrt.HakenAnlegen(querie, 30047, "Synonyme/Nummer", Nothing, "Region", AddressOf Menu_Clicked)
        _MenuHelferOrt.HakenAnlegen(querie, 30048, "Koordinaten", Nothing, "Länge und Breite, TK25-Raster und LAEA-Raster", AddressOf Menu_Clicked)
        _MenuHelferOrt.HakenAnlegen(querie, 30021, "Region", Nothing, "Region", AddressOf Menu_Clicked)
        _MenuHelferOrt.HakenAnlegen(querie, 30024, "Shape-Informationen", Nothing, "Shape-Informationen", AddressOf Menu_Clicked)
        _MenuHelferOrt.HakenAnlegen(querie, 30022, "Höhe", Nothing, "Höhe", AddressOf Menu_Clicked)
        _MenuHelferOrt.HakenAnlegen(querie, 30023, "Biotop", Nothing, "Biotop", AddressOf Menu_Clicked)


        ' The species menu is built last, through _MenuHelferArt, in the same pattern as the other
        ' two.
        _ContextMenu_Art = _MenuHelferArt.MenueAnlegen(Me)

        _MenuHelferArt.EintragAnlegen(_ContextMenu_Art, cMenu_Art_FilterArt, "Aktuelle Art filtern", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Filter), "Aktuelle Art filtern", AddressOf Menu_Clicked)
        _MenuHelferArt.EintragAnlegen(_ContextMenu_Art, cMenu_Art_EditErfassungsname, "Erfassungsname bearbeiten", Nothing, "Erfassungsname bearbeiten", AddressOf Menu_Clicked)
        _MenuHelferArt.TrennerSetzen(0)
        _MenuHelferArt.EintragAnlegen(_ContextMenu_Art, cMenu_Art_ShowArtensteckbrief, "Artensteckbrief", _App.NetObjects.RessourcenFiles.GetImage(eIcons16.stickbrief), "Artensteckbrief", AddressOf Menu_Clicked)
        _MenuHelferArt.TrennerSetzen(0)
        ' This is the last reuse of querie, for the species field-visibility submenu. Its checkbox
        ' IDs run 30025 to 30032 and 30034 to 30037, with no overlap with the general (30011 to
        ' 30020) or location (30021 to 30024, 30047, 30048) ones. 30033 is not used.
        querie = _MenuHelferArt.UntermenuAnlegen(_ContextMenu_Art, cMenu_Art_Fields, "Sichtbarkeit von Eingabefeldern", Nothing)
        _MenuHelferArt.HakenAnlegen(querie, 30032, "Alter", Nothing, "Alter", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30025, "Qualität", Nothing, "Qualität", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30026, "Allochthonie/Quartier", Nothing, "Allochthonie/Quartier", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30027, "Einheit", Nothing, "Einheit", AddressOf Menu_Clicked)

        ' Blank lines split these checkbox calls into groups, but no separator is set between
        ' them, so they form one continuous list in the submenu.
        _MenuHelferArt.HakenAnlegen(querie, 30031, "Nachweissicherheit", Nothing, "Nachweissicherheit", AddressOf Menu_Clicked)

        ' For these entries the caption names the applicable groups in parentheses, while the
        ' descriptive text gives only the field name.
        _MenuHelferArt.HakenAnlegen(querie, 30034, "Substrat (Pflanzen, Pilze)", Nothing, "Substrat", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30035, "Substratzustand (Pflanzen, Pilze)", Nothing, "Substratzustand", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30036, "Trägerbaum (Pflanzen, Pilze)", Nothing, "Trägerbaum", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30037, "Deckungsgrad (Pflanzen, Pilze)", Nothing, "Deckungsgrad", AddressOf Menu_Clicked)

        ' These entries close the species submenu. Like the other checkbox entries, they reach
        ' Menu_Clicked with their own literal IDs.
        _MenuHelferArt.HakenAnlegen(querie, 30028, "Anzahl männlich/weiblich", Nothing, "Anzahl männlich/weiblich", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30029, "Anzahl blühend/nicht blühend (Pflanzen, Pilze)", Nothing, "Anzahl blühend/nicht blühend", AddressOf Menu_Clicked)
        _MenuHelferArt.HakenAnlegen(querie, 30030, "Details zur Anzahl", Nothing, "Details zur Anzahl", AddressOf Menu_Clicked)

    End Sub

End Class
End Namespace
