' Builds the form's general right-click menu in one pass. It resets the shared
' _ContextMenu_Allgemein strip, sets how it looks, then fills it from top to bottom: a key-copy
' submenu, a field-visibility submenu, and a pair of change-protection entries. Every entry is
' created through the clsControls helper and wired to the single Menu_Clicked handler. The only
' per-entry data passed is a menu constant, given both as its ToString name and as a separate
' argument, so that constant is what tells entries apart. The strip field must already be
' instantiated before CreateContextMenu runs.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class frmEditGruppenbeobachtung
    Inherits KryptonForm

#Region "Private Fields"

#End Region

#Region "Constants"

#Region "Context-Menü Allgemein"
    ' Context-Menü Allgemein

#End Region

#End Region

#Region "Controls"

#Region "Properties"

#End Region

#Region "Methods"

#Region "ContextMenus"

    ''' <summary>
    ''' Rebuilds the whole menu on every call. Because the strip is cleared first, calling it again
    ''' replaces the entries instead of duplicating them. The order of the Add calls below is
    ''' exactly the order the user sees.
    ''' </summary>
    Private Sub CreateContextMenu()

        ' One helper instance serves every Add call in this method and is not kept afterwards.
        Dim cls As New clsControls
        ' Holds whichever parent entry is being filled. It is reassigned from the copy parent to
        ' the fields parent, so each With block must be finished before the next assignment.
        Dim cmnu As ToolStripMenuItem

        With _ContextMenu_Allgemein
            ' Removes existing items, including both submenus and the separators, so a repeated
            ' build starts from an empty strip.
            .Items.Clear()
            .DropShadowEnabled = True
            ' Table layout arranges items in rows and columns instead of the default vertical
            ' flow.
            .LayoutStyle = ToolStripLayoutStyle.Table
            ' Reserves the left image column used by the copy and lock icons, so text-only entries
            ' line up with them.
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' Top-level copy entry with a 16-pixel icon and ImageAndText style. Its returned item
        ' becomes the parent of the copy entries below. Like every call here, it passes the
        ' constant's ToString, the caption twice, the constant, an image, a display style,
        ' Menu_Clicked and no shortcut key.
        cmnu = cls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString,
                                        "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Copy), "Schlüsselwerte kopieren",
                                        ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        With cmnu
            ' Guarantees the new parent's dropdown holds only the entries added in this block.
            .DropDownItems.Clear()
            ' The submenu entries pass Nothing as the image and use Text style, so they show
            ' captions only in the reserved margin.
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyGUIDDaten.ToString,
                                     "GUID-Daten kopieren", cMenu_Allgemein_CopyGUIDDaten, Nothing, "GUID-Daten kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDDaten.ToString,
                                     "ID-Daten kopieren", cMenu_Allgemein_CopyIDDaten, Nothing, "ID-Daten kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyGUIDBestimmer.ToString,
                                     "GUID-Bestimmer kopieren", cMenu_Allgemein_CopyGUIDBestimmer, Nothing, "GUID-Bestimmer kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyGUIDSammlung.ToString,
                                     "GUID-Sammlung kopieren", cMenu_Allgemein_CopyGUIDSammlung, Nothing, "GUID-Sammlung kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            ' Divides the four GUID/ID data entries above from the seven ID entries below. Unlike
            ' the top-level separators, this one gets an empty name instead of a constant's
            ' string.
            cls.AddToolStripSeparator(cmnu, "", Nothing)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDArt.ToString,
                                     "ID-Art kopieren", cMenu_Allgemein_CopyIDArt, Nothing, "ID-Art kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDNachweistyp.ToString,
                                     "ID-Nachweistyp kopieren", cMenu_Allgemein_CopyIDNachweistyp, Nothing, "ID-Nachweistyp kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDVerhalten.ToString,
                                    "ID-Verhalten kopieren", cMenu_Allgemein_CopyIDVerhalten, Nothing, "ID-Verhalten kopieren",
                                    ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDQualitaet.ToString,
                                     "ID-Qualität kopieren", cMenu_Allgemein_CopyIDQualitaet, Nothing, "ID-Qualität kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDReproduktion.ToString,
                                     "ID-Reproduktion kopieren", cMenu_Allgemein_CopyIDReproduktion, Nothing, "ID-Reproduktion kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDQuartier.ToString,
                                       "ID-Quartier kopieren", cMenu_Allgemein_CopyIDQuartier, Nothing, "ID-Quartier kopieren",
                                       ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_CopyIDEinheit.ToString,
                                     "ID-Einheit kopieren", cMenu_Allgemein_CopyIDEinheit, Nothing, "ID-Einheit kopieren",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

        ' Top-level separator, named by its constant, placed between the copy entry and the
        ' visibility entry.
        cls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_CopySeperator.ToString, Nothing)


        ' Parent for the visibility toggles. It has no icon and is also wired to Menu_Clicked, so
        ' clicks on the parent itself reach the same handler.
        cmnu = cls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Fields.ToString,
                                        "Sichtbarkeit von Eingabefeldern", cMenu_Allgemein_Fields, Nothing, "Sichtbarkeit von Eingabefeldern",
                                        ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        ' The dropdown is cleared here for the same reason as the copy parent's.
        With cmnu
            .DropDownItems.Clear()
            ' Eighteen entries follow. The first two use cMenu_Allgemein_Fields constants and the
            ' other sixteen use cMenu_Art_Fields constants, but all sit in this one submenu.
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_Fields_Bestimmer.ToString,
                                     "Bestimmer", cMenu_Allgemein_Fields_Bestimmer, Nothing, "Bestimmer",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Allgemein_Fields_Sammlung.ToString,
                                     "Sammlung", cMenu_Allgemein_Fields_Sammlung, Nothing, "Sammlung",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Nachweistyp.ToString,
                                     "Nachweistyp", cMenu_Art_Fields_Nachweistyp, Nothing, "Nachweistyp",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Alter.ToString,
                                     "Alter", cMenu_Art_Fields_Alter, Nothing, "Alter",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Verhalten.ToString,
                                     "Verhalten", cMenu_Art_Fields_Verhalten, Nothing, "Verhalten",
                                                                   ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Qualitaet.ToString,
                                     "Qualität", cMenu_Art_Fields_Qualitaet, Nothing, "Qualität",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Reproduktion.ToString,
                                     "Reproduktion", cMenu_Art_Fields_Reproduktion, Nothing, "Reproduktion",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Allochthonie.ToString,
                                     "Allochthonie/Quartier", cMenu_Art_Fields_Allochthonie, Nothing, "Allochthonie/Quartier",
                                     ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Anzahl.ToString,
                                       "Anzahl", cMenu_Art_Fields_Anzahl, Nothing, "Anzahl",
                                        ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Einheit.ToString,
                                     "Einheit", cMenu_Art_Fields_Einheit, Nothing, "Einheit",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Nachweissicherheit.ToString,
                                     "Nachweissicherheit", cMenu_Art_Fields_Nachweissicherheit, Nothing, "Nachweissicherheit",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Substrat.ToString,
                                     "Substrat", cMenu_Art_Fields_Substrat, Nothing, "Substrat",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Substratzustand.ToString,
                                     "Substratzustand", cMenu_Art_Fields_Substratzustand, Nothing, "Substratzustand",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Traegerbaum.ToString,
                                     "Trägerbaum", cMenu_Art_Fields_Traegerbaum, Nothing, "Trägerbaum",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            ' The two text arguments differ only in this call: the caption is Deckungsgrad and the
            ' repeated text is Deckung.
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Deckung.ToString,
                                      "Deckungsgrad", cMenu_Art_Fields_Deckung, Nothing, "Deckung",
                                       ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

            ' The last three entries cover split counts and count details and close the visibility
            ' submenu.
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_AnzahlMW.ToString,
                                     "Anzahl männlich/weiblich", cMenu_Art_Fields_AnzahlMW, Nothing, "Anzahl männlich/weiblich",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_AnzahlBNB.ToString,
                                     "Anzahl blühend/nicht blühend", cMenu_Art_Fields_AnzahlBNB, Nothing, "Anzahl blühend/nicht blühend",
                                      ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
            cls.AddToolStripMenuItem(cmnu, cMenu_Art_Fields_Details.ToString,
                                        "Details zur Anzahl", cMenu_Art_Fields_Details, Nothing, "Details zur Anzahl",
                                         ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        End With

        ' Separator named by its constant that starts the lock group at the bottom of the strip.
        cls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Splitter.ToString, Nothing)
        ' Both lock entries are always added. Nothing in this method hides one of them according
        ' to the current protection state.
        cls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Enable.ToString,
                                "Änderungsschutz einschalten", cMenu_Allgemein_Lock_Enable, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Lock), "Änderungsschutz einschalten",
                                ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)
        ' Paired with the entry above but shown with the open-lock icon, which keeps the two
        ' visually distinct.
        cls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Lock_Disable.ToString,
                                 "Änderungsschutz ausschalten", cMenu_Allgemein_Lock_Disable, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Lock_Open), "Änderungsschutz ausschalten",
                                 ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

    End Sub

#End Region

#End Region

#End Region
End Class
