' Builds the context menus of the ctlBirdBase control: one for the main grid
' (_ContextMenu_DataGridView) and four more named _ContextMenu_Allgemein, _ContextMenu_Art,
' _ContextMenu_Alias and _ContextMenu_Verweise. CreateContextMenu depends on _App: its
' NetObjects.Controls helper creates every item and separator, and its RessourcenFiles supplies
' the eIcons16 images. Each menu is cleared, given the same styling and then refilled, so calling
' the method again rebuilds the menus instead of appending duplicates. Every item routes its click
' to the one Menu_Clicked handler and carries its own cMenu_ constant. Three of the menus are
' assigned to grid controls as their ContextMenuStrip.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles

Namespace BirdBase

	Partial Public Class ctlBirdBase
		Inherits UserControl

		''' <summary>
		''' Fills the five menus in a fixed order, using the helper's return value whenever an entry
		''' needs a submenu. Menus that are not assigned to a control here keep their items but only
		''' appear where other code shows or attaches them.
		''' </summary>
		Private Sub CreateContextMenu()
			' Without _App there is no helper and no icon source, so the method exits before
			' touching any menu, and the menus keep whatever items they had before.
			If (_App Is Nothing) Then Return

			' Holds the last parent entry returned by the helper, so its submenu entries can be
			' attached to it; it is reused for each parent in turn.
			Dim iMenteTemp As ToolStripMenuItem

			With _ContextMenu_DataGridView
				' Clearing first makes the method repeatable: a second call replaces the entries
				' rather than doubling them.
				.Items.Clear()
				.DropShadowEnabled = True
				' Table layout together with ShowImageMargin leaves a column for icons, so entries
				' created with Nothing as the image still line up with the ones that have icons.
				.LayoutStyle = ToolStripLayoutStyle.Table
				.ShowImageMargin = True
				' Needed for the tooltip argument passed with every item to be shown at all.
				.ShowItemToolTips = True
			End With

			' Every call follows the same pattern: parent, the constant as a string, caption, the
			' constant itself, optional image, tooltip, display style and the shared Menu_Clicked
			' handler. Because the handler is shared, the constant is the only per-item value that
			' tells entries apart in these calls. A new entry needs its own constant, or it cannot
			' be distinguished.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Kopieren.ToString, "Kopieren", cMenu_DataGrid_Kopieren, Nothing, "Kopiert den Wert der Zelle unter der Maus in die Zwischenablage", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' The returned item becomes a parent entry. Its four children below cover observer
			' GUID, data GUID, place GUID and Aktenzeichen.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Copy.ToString, "Schlüsselwerte kopieren", cMenu_DataGrid_Copy, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.copy), "Schlüsselwerte kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			' Clearing the new parent's DropDownItems ensures the submenu holds exactly the
			' entries added next.
			iMenteTemp.DropDownItems.Clear()
			' Submenu entries are added with iMenteTemp as the parent instead of the strip, and
			' they also route to Menu_Clicked.
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Copy_GUID_Beobachter.ToString, "GUID-Beobachter kopieren", cMenu_DataGrid_Copy_GUID_Beobachter, Nothing, "GUID-Beobachter kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Copy_GUID_Daten.ToString, "GUID-Daten kopieren", cMenu_DataGrid_Copy_GUID_Daten, Nothing, "GUID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Copy_GUID_Ort.ToString, "GUID-Ort kopieren", cMenu_DataGrid_Copy_GUID_Ort, Nothing, "GUID-Ort kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Copy_Aktenzeichen.ToString, "Aktenzeichen kopieren", cMenu_DataGrid_Copy_Aktenzeichen, Nothing, "Aktenzeichen kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' The separators only group the entries visually: copy, then record edit, map and
			' place, code and status, print, data maintenance, ring number, and columns.
			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)

			' Only create, edit and delete of a Wiederfund sit in this group. Edit and delete get
			' eIcons16 images and the ImageAndText style, while create stays text-only.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_New.ToString, "Neuer Wiederfund", cMenu_DataGrid_Wiederfund_New, Nothing, "Neuer Wiederfund", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Edit.ToString, "Wiederfund bearbeiten", cMenu_DataGrid_Wiederfund_Edit, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.OrdnerOeffnen), "Wiederfund bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Delete.ToString, "Wiederfund(e) löschen", cMenu_DataGrid_Wiederfund_Delete, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.recycle), "Wiederfund löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)

			' The map and place actions share this group; Ort bearbeiten reuses the same
			' OrdnerOeffnen icon as Wiederfund bearbeiten.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_ShowInMap.ToString, "In Karte anzeigen", cMenu_DataGrid_Wiederfund_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.map), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_EditOrt.ToString, "Ort bearbeiten", cMenu_DataGrid_Wiederfund_EditOrt, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.OrdnerOeffnen), "Ort bearbeiten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			' Same parent-plus-submenu pattern as the copy entry. Here the three children are the
			' SDF, SD4 and Euring variants of the code display.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_ShowCode.ToString, "Code anzeigen", cMenu_DataGrid_ShowCode, Nothing, "Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			iMenteTemp.DropDownItems.Clear()
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_ShowCode_SDF.ToString, "BeriHidd-Code anzeigen", cMenu_DataGrid_ShowCode_SDF, Nothing, "BeriHidd-Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_ShowCode_SD4.ToString, "BeriHidd-Code (Version 4) anzeigen", cMenu_DataGrid_ShowCode_SD4, Nothing, "BeriHidd-Code (Version 4) anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_ShowCode_Euring.ToString, "Euring 2000+-Code anzeigen", cMenu_DataGrid_ShowCode_Euring, Nothing, "Euring 2000+-Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' Five status entries hang below this parent. Each is a separate constant, so
			' Menu_Clicked sees a distinct command for each status rather than a shared one with a
			' parameter.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Bearbeitungsstatus.ToString, "Bearbeitungsstatus setzen", cMenu_DataGrid_Bearbeitungsstatus, Nothing, "Bearbeitungsstatus setzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			iMenteTemp.DropDownItems.Clear()
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Bearbeitungsstatus_Vollstaendig.ToString, "Datensatz vollständig", cMenu_DataGrid_Bearbeitungsstatus_Vollstaendig, Nothing, "Datensatz vollständig", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Bearbeitungsstatus_Inland_Angefordert.ToString, "Inland, Beringung angefordert", cMenu_DataGrid_Bearbeitungsstatus_Inland_Angefordert, Nothing, "Inland, Beringung angefordert", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Bearbeitungsstatus_Inland_Nicht_Angefordert.ToString, "Inland, keine Beringung vorhanden", cMenu_DataGrid_Bearbeitungsstatus_Inland_Nicht_Angefordert, Nothing, "Inland, keine Beringung vorhanden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Bearbeitungsstatus_Ausland_Angefordert.ToString, "Ausland, Beringung angefordert", cMenu_DataGrid_Bearbeitungsstatus_Ausland_Angefordert, Nothing, "Ausland, Beringung angefordert", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Bearbeitungsstatus_Ausland_Nicht_Angefordert.ToString, "Ausland, keine Beringung vorhanden", cMenu_DataGrid_Bearbeitungsstatus_Ausland_Nicht_Angefordert, Nothing, "Ausland, keine Beringung vorhanden", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' Qualität setzen is a plain top-level entry with no submenu, unlike its neighbours.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Qualitaet.ToString, "Qualität setzen", cMenu_DataGrid_Qualitaet, Nothing, "Qualität setzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			' iMenteTemp is reassigned here, so the Wiedervorlage children below attach to this
			' entry and not to the status parent.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiedervorlage.ToString, "Wiedervorlagedatum", cMenu_DataGrid_Wiedervorlage, Nothing, "Wiedervorlagedatum", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			iMenteTemp.DropDownItems.Clear()
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Wiedervorlage_Datum.ToString, "Wiedervorlagedatum setzen", cMenu_DataGrid_Wiedervorlage_Datum, Nothing, "Wiedervorlagedatum setzen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			' The second child is separate from the first, so setting and clearing the date are
			' two different constants.
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_DataGrid_Wiedervorlage_NULL.ToString, "Wiedervorlagedatum löschen", cMenu_DataGrid_Wiedervorlage_NULL, Nothing, "Wiedervorlagedatum löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)

			' Three print entries follow. The two Druckprüfung entries differ only in constant,
			' caption, tooltip and icon (font_alignment versus font_alignment1).
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_ShowBriefdruck.ToString, "Briefdruck öffnen", cMenu_DataGrid_Druck_ShowBriefdruck, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.printer), "Briefdruck öffnen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_SetGedruckt_True.ToString, "Druckprüfung deaktivieren", cMenu_DataGrid_Druck_SetGedruckt_True, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.font_alignment), "Deaktiviert die Druckprüfung für einen Wiederfund", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_SetGedruckt_False.ToString, "Druckprüfung aktivieren", cMenu_DataGrid_Druck_SetGedruckt_False, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.font_alignment1), "Aktiviert die Druckprüfung für einen Wiederfund", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)

			' Caption and tooltip differ slightly (Ringnummer versus Beringung), but both belong
			' to the single cMenu_DataGrid_Update_ZusatzData command.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Update_ZusatzData.ToString, "Datenpflege für diese Ringnummer", cMenu_DataGrid_Update_ZusatzData, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.zeugnisnote_look), "Datenpflege für diese Beringung", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)

			' The grid has two ring-number change commands, one for Heimatzentrale and one for
			' Ausland; _ContextMenu_Allgemein repeats this pair below with its own constants.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_ChangeRingnummer_Home.ToString, "Ringnummer ändern (Heimatzentrale)", cMenu_DataGrid_ChangeRingnummer_Home, Nothing, "Ringnummer für den Wiederfund ändern (Heimatzentrale)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_ChangeRingnummer_NotHome.ToString, "Ringnummer ändern (Ausland)", cMenu_DataGrid_ChangeRingnummer_NotHome, Nothing, "Ringnummer für den Wiederfund ändern (Ausland)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_DataGridView)
			' The column configuration entry is the last item of the grid menu.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Column_Selector.ToString, "Spaltenkonfiguration", cMenu_DataGrid_Wiederfund_Column_Selector, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.checklist), "Spaltenkonfiguration", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			' Attaching the strip to GridGroupingControl is what makes the grid menu show on
			' right-click; it is done only after all entries have been added.
			GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

			' The second menu repeats the copy and code submenus of the grid menu, but with
			' cMenu_Allgemein_ constants, so Menu_Clicked can tell which menu a click came from.
			With _ContextMenu_Allgemein
				.Items.Clear()
				.DropShadowEnabled = True
				.LayoutStyle = ToolStripLayoutStyle.Table
				.ShowImageMargin = True
				.ShowItemToolTips = True
			End With
			' Same copy parent as in the grid menu, here with four Allgemein children.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Copy.ToString, "Schlüsselwerte kopieren", cMenu_Allgemein_Copy, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.copy), "Schlüsselwerte kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			iMenteTemp.DropDownItems.Clear()
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_Copy_GUID_Beobachter.ToString, "GUID-Beobachter kopieren", cMenu_Allgemein_Copy_GUID_Beobachter, Nothing, "GUID-Beobachter kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_Copy_GUID_Daten.ToString, "GUID-Daten kopieren", cMenu_Allgemein_Copy_GUID_Daten, Nothing, "GUID-Daten kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_Copy_GUID_Ort.ToString, "GUID-Ort kopieren", cMenu_Allgemein_Copy_GUID_Ort, Nothing, "GUID-Ort kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_Copy_Aktenzeichen.ToString, "Aktenzeichen kopieren", cMenu_Allgemein_Copy_Aktenzeichen, Nothing, "Aktenzeichen kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' Unlike the unnamed separators, this call passes an identifier built from a constant,
			' the same way the items get theirs.
			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_Copy_Seperator.ToString)

			' Two map entries: In Karte anzeigen for the Beringung and Flugstrecke anzeigen with
			' the karten_wegstrecke icon.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Karte_ShowInMapBeringung.ToString, "In Karte anzeigen", cMenu_Allgemein_Karte_ShowInMapBeringung, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.map), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_Karte_ShowInMapFlugstrecke.ToString, "Flugstrecke anzeigen", cMenu_Allgemein_Karte_ShowInMapFlugstrecke, _App.NetObjects.RessourcenFiles.GetImage(eIcons16.karten_wegstrecke), "Flugstrecke anzeigen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

			' The second separator with an identifier. It sits in front of the Allgemein
			' ring-number pair.
			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein, cMenu_Allgemein_ChangeRingnummer_Seperator.ToString)

			' Same captions as the grid menu's pair, but the tooltips say Beringung instead of
			' Wiederfund, and the constants are separate.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_ChangeRingnummer_Home.ToString, "Ringnummer ändern (Heimatzentrale)", cMenu_Allgemein_ChangeRingnummer_Home, Nothing, "Ringnummer für Beringung ändern (Heimatzentrale)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_ChangeRingnummer_NotHome.ToString, "Ringnummer ändern (Ausland)", cMenu_Allgemein_ChangeRingnummer_NotHome, Nothing, "Ringnummer für Beringung ändern (Ausland)", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' This last separator of the menu is added without an identifier, like the ones in the
			' grid menu.
			_App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu_Allgemein)

			' The code submenu is rebuilt here with Allgemein constants, mirroring the grid
			' version entry for entry.
			iMenteTemp = _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Allgemein, cMenu_Allgemein_ShowCode.ToString, "Code anzeigen", cMenu_Allgemein_ShowCode, Nothing, "Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			iMenteTemp.DropDownItems.Clear()
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_ShowCode_SDF.ToString, "BeriHidd-Code anzeigen", cMenu_Allgemein_ShowCode_SDF, Nothing, "BeriHidd-Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_ShowCode_SD4.ToString, "BeriHidd-Code (Version 4) anzeigen", cMenu_Allgemein_ShowCode_SD4, Nothing, "BeriHidd-Code (Version 4) anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(iMenteTemp, cMenu_Allgemein_ShowCode_Euring.ToString, "Euring 2000+-Code anzeigen", cMenu_Allgemein_ShowCode_Euring, Nothing, "Euring 2000+-Code anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' _ContextMenu_Art gets the same styling even though it holds only one entry.
			With _ContextMenu_Art
				.Items.Clear()
				.DropShadowEnabled = True
				.LayoutStyle = ToolStripLayoutStyle.Table
				.ShowImageMargin = True
				.ShowItemToolTips = True
			End With
			' Artensteckbrief is the only entry of this menu, and no control is assigned this
			' strip in this method.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Art, cMenu_Art_ShowArtensteckbrief.ToString, "Artensteckbrief", cMenu_Art_ShowArtensteckbrief, Nothing, "Artensteckbrief", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

			' The alias menu is built last but one and is bound to GridGroupingControlAlias below.
			With _ContextMenu_Alias
				.Items.Clear()
				.DropShadowEnabled = True
				.LayoutStyle = ToolStripLayoutStyle.Table
				.ShowImageMargin = True
				.ShowItemToolTips = True
			End With
			' The two alias entries are text-only, with no icon, and have tooltips identical to
			' their captions.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Alias, cMenu_Alias_EditData.ToString, "Beobachtung bearbeiten", cMenu_Alias_EditData, Nothing, "Beobachtung bearbeiten", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Alias, cMenu_Alias_SetAsRingnummer.ToString, "Als Erst-Ringnummer festlegen", cMenu_Alias_SetAsRingnummer, Nothing, "Als Erst-Ringnummer festlegen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			' Without this assignment, right-clicking the alias grid would show no menu.
			GridGroupingControlAlias.ContextMenuStrip = _ContextMenu_Alias

			' The Verweise menu is styled the same way and is bound to GridGroupingControlVerweise
			' at the end of the method.
			With _ContextMenu_Verweise
				.Items.Clear()
				.DropShadowEnabled = True
				.LayoutStyle = ToolStripLayoutStyle.Table
				.ShowImageMargin = True
				.ShowItemToolTips = True
			End With
			' Two entries, one to go to a Nestverweis and one to delete it, each with its own
			' constant.
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Verweise, cMenu_Verweise_GotoNestverweis.ToString, "Zu Nestverweis wechseln", cMenu_Verweise_GotoNestverweis, Nothing, "Zu Nestverweis wechseln", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			_App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Verweise, cMenu_Verweise_DeleteNestverweis.ToString, "Nestverweis löschen", cMenu_Verweise_DeleteNestverweis, Nothing, "Nestverweis löschen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
			' This is the final step; the Verweise grid shows this menu only from here on.
			GridGroupingControlVerweise.ContextMenuStrip = _ContextMenu_Verweise
		End Sub

	End Class

End Namespace
