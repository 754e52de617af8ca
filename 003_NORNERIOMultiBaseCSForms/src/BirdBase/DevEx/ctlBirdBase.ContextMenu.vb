' Builds the two DevExpress context menus of the bird-record control and holds two of the actions
' those menus lead to. CreateContextMenu fills one menu for the recoveries grid
' (Wiederfunde.Liste) and one for the control itself, using the helpers _MenuHelferDataGridView
' and _MenuHelferAllgemein and wiring every leaf entry to Menu_Clicked. EditOrt and
' ChangeRingnummer each reuse a dialog form held in a field, create it on first use, and show it
' modally. ChangeRingnummer presets that dialog, may ask before the ringer is replaced, writes the
' new ring number through Functions and then reloads the shown ring with LoadRingnummer.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.Utils.Menu

Namespace BirdBase.DevEx
	Partial Public Class ctlBirdBase
		Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Formulare"
#End Region

#Region "ContextMenu Wiederfunde"

#End Region
#Region "ContextMenu Allgemein"

#End Region


#Region "Klassenübergreifende Properties"
		''' <summary>
		''' Diese Routine führt die eigentliche Anlage der verfügbaren Menüs durch.
		''' </summary>
		Private Sub CreateContextMenu()
			' Holds whichever submenu is being filled at the moment; it is reassigned at each
			' UntermenuAnlegen call, so the entries after each call land in that newest submenu.
			Dim mSubMenu As DXSubMenuItem

			' Every icon below comes from _App.NetObjects.RessourcenFiles, so without _App neither
			' menu is built and both menu fields keep their previous value.
			If (_App Is Nothing) Then Exit Sub

			#Region "DataGridView"
			' The grid menu is created against Wiederfunde.Liste, and each entry below is added to
			' it before it is attached to the list at the end of this region.
			_ContextMenu_DataGridView = _MenuHelferDataGridView.MenueAnlegen(Wiederfunde.Liste)
			' Every leaf entry in both menus passes AddressOf Menu_Clicked, so the click handling
			' for all of them lives in that one method and the cMenu_ constant given with each
			' entry is what distinguishes them.
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Kopieren, "Kopieren", Nothing, "Kopiert den Wert der Zelle unter der Maus in die Zwischenablage", AddressOf Menu_Clicked)

			' The returned DXSubMenuItem becomes the parent of the next four copy entries; the
			' general menu repeats the same four under its own cMenu_Allgemein_ constants.
			mSubMenu = _MenuHelferDataGridView.UntermenuAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Duplicate))
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Copy_GUID_Beobachter, "GUID-Beobachter kopieren", Nothing, "GUID-Beobachter kopieren", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Copy_GUID_Daten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Copy_GUID_Ort, "GUID-Ort kopieren", Nothing, "GUID-Ort kopieren", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Copy_Aktenzeichen, "Aktenzeichen kopieren", Nothing, "Aktenzeichen kopieren", AddressOf Menu_Clicked)

			' The grid menu always passes 0 here, while the general menu passes named constants
			' such as cMenu_Allgemein_Copy_Seperator.
			_MenuHelferDataGridView.TrennerSetzen(0)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_New, "Neuer Wiederfund", Nothing, "Neuer Wiederfund", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Edit, "Wiederfund bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Klappnotiz4), "Wiederfund bearbeiten", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Delete, "Wiederfund(e) löschen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Delete1), "Wiederfund löschen", AddressOf Menu_Clicked)

			_MenuHelferDataGridView.TrennerSetzen(0)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_ShowInMap, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.untermenueMehrzweckKarte), "In Karte anzeigen", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_EditOrt, "Ort bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Klappnotiz4), "Ort bearbeiten", AddressOf Menu_Clicked)

			' The same three code views (BeriHidd, BeriHidd version 4, Euring 2000+) appear in the
			' general menu as well, under separate constants.
			mSubMenu = _MenuHelferDataGridView.UntermenuAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_ShowCode, "Code anzeigen", Nothing)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_ShowCode_SDF, "BeriHidd-Code anzeigen", Nothing, "BeriHidd-Code anzeigen", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_ShowCode_SD4, "BeriHidd-Code (Version 4) anzeigen", Nothing, "BeriHidd-Code (Version 4) anzeigen", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_ShowCode_Euring, "Euring 2000+-Code anzeigen", Nothing, "Euring 2000+-Code anzeigen", AddressOf Menu_Clicked)

			' Five status entries follow, split by domestic or foreign and by whether a ringing
			' was requested, plus one for a complete record.
			mSubMenu = _MenuHelferDataGridView.UntermenuAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Bearbeitungsstatus, "Bearbeitungsstatus setzen", Nothing)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Bearbeitungsstatus_Vollstaendig, "Datensatz vollständig", Nothing, "Datensatz vollständig", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Bearbeitungsstatus_Inland_Angefordert, "Inland, Beringung angefordert", Nothing, "Inland, Beringung angefordert", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Bearbeitungsstatus_Inland_Nicht_Angefordert, "Inland, keine Beringung vorhanden", Nothing, "Inland, keine Beringung vorhanden", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Bearbeitungsstatus_Ausland_Angefordert, "Ausland, Beringung angefordert", Nothing, "Ausland, Beringung angefordert", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Bearbeitungsstatus_Ausland_Nicht_Angefordert, "Ausland, keine Beringung vorhanden", Nothing, "Ausland, keine Beringung vorhanden", AddressOf Menu_Clicked)

			' Unlike its neighbours, setting the quality is a single entry, not a submenu.
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Qualitaet, "Qualität setzen", Nothing, "Qualität setzen", AddressOf Menu_Clicked)

			' Setting and clearing the follow-up date are two entries under one submenu, so both
			' reach Menu_Clicked with different constants.
			mSubMenu = _MenuHelferDataGridView.UntermenuAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiedervorlage, "Wiedervorlagedatum", Nothing)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Wiedervorlage_Datum, "Wiedervorlagedatum setzen", Nothing, "Wiedervorlagedatum setzen", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(mSubMenu, cMenu_DataGrid_Wiedervorlage_NULL, "Wiedervorlagedatum löschen", Nothing, "Wiedervorlagedatum löschen", AddressOf Menu_Clicked)

			_MenuHelferDataGridView.TrennerSetzen(0)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_ShowBriefdruck, "Briefdruck öffnen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Drucker1), "Briefdruck öffnen", AddressOf Menu_Clicked)
			' The two print-check entries form a pair, one switching the check off and one
			' switching it on for a recovery.
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_SetGedruckt_True, "Druckprüfung deaktivieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.uebertrag1), "Deaktiviert die Druckprüfung für einen Wiederfund", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Druck_SetGedruckt_False, "Druckprüfung aktivieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.nachDruck1), "Aktiviert die Druckprüfung für einen Wiederfund", AddressOf Menu_Clicked)

			_MenuHelferDataGridView.TrennerSetzen(0)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Update_ZusatzData, "Datenpflege für diese Ringnummer", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ImportDatei), "Datenpflege für diese Beringung", AddressOf Menu_Clicked)

			_MenuHelferDataGridView.TrennerSetzen(0)

			' Home and foreign ring-number changes are separate entries; the general menu offers
			' the same pair for the ringing itself.
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_ChangeRingnummer_Home, "Ringnummer ändern (Heimatzentrale)", Nothing, "Ringnummer für den Wiederfund ändern (Heimatzentrale)", AddressOf Menu_Clicked)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_ChangeRingnummer_NotHome, "Ringnummer ändern (Ausland)", Nothing, "Ringnummer für den Wiederfund ändern (Ausland)", AddressOf Menu_Clicked)

			_MenuHelferDataGridView.TrennerSetzen(0)
			_MenuHelferDataGridView.EintragAnlegen(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Column_Selector, "Spaltenkonfiguration", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SpalteSetzen), "Spaltenkonfiguration", AddressOf Menu_Clicked)

			' Assigned only after all entries exist, so the list receives the finished menu.
			Wiederfunde.Liste.ContextMenuDev = _ContextMenu_DataGridView
			#End Region

			#Region "Allgemein"
			' The general menu is anchored to the control itself (Me) rather than to the grid.
			_ContextMenu_Allgemein = _MenuHelferAllgemein.MenueAnlegen(Me)
			mSubMenu = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Copy, "Schlüsselwerte kopieren", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Duplicate))
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_Copy_GUID_Beobachter, "GUID-Beobachter kopieren", Nothing, "GUID-Beobachter kopieren", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_Copy_GUID_Daten, "GUID-Daten kopieren", Nothing, "GUID-Daten kopieren", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_Copy_GUID_Ort, "GUID-Ort kopieren", Nothing, "GUID-Ort kopieren", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_Copy_Aktenzeichen, "Aktenzeichen kopieren", Nothing, "Aktenzeichen kopieren", AddressOf Menu_Clicked)

			' Separators in this menu are placed with named constants, unlike the grid menu, which
			' uses 0.
			_MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_Copy_Seperator)
			_MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Karte_ShowInMapBeringung, "In Karte anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.untermenueMehrzweckKarte), "In Karte anzeigen", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_Karte_ShowInMapFlugstrecke, "Flugstrecke anzeigen", _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.WiederfundInKarte1), "Flugstrecke anzeigen", AddressOf Menu_Clicked)

			_MenuHelferAllgemein.TrennerSetzen(cMenu_Allgemein_ChangeRingnummer_Seperator)
			_MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_ChangeRingnummer_Home, "Ringnummer ändern (Heimatzentrale)", Nothing, "Ringnummer für Beringung ändern (Heimatzentrale)", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_ChangeRingnummer_NotHome, "Ringnummer ändern (Ausland)", Nothing, "Ringnummer für Beringung ändern (Ausland)", AddressOf Menu_Clicked)

			_MenuHelferAllgemein.TrennerSetzen(0)
			mSubMenu = _MenuHelferAllgemein.UntermenuAnlegen(_ContextMenu_Allgemein, cMenu_Allgemein_ShowCode, "Code anzeigen", Nothing)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_ShowCode_SDF, "BeriHidd-Code anzeigen", Nothing, "BeriHidd-Code anzeigen", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_ShowCode_SD4, "BeriHidd-Code (Version 4) anzeigen", Nothing, "BeriHidd-Code (Version 4) anzeigen", AddressOf Menu_Clicked)
			_MenuHelferAllgemein.EintragAnlegen(mSubMenu, cMenu_Allgemein_ShowCode_Euring, "Euring 2000+-Code anzeigen", Nothing, "Euring 2000+-Code anzeigen", AddressOf Menu_Clicked)
			#End Region

		End Sub
		''' <summary>
		''' Ort bearbeiten durch Datenzeile starten
		''' </summary>
		''' <param name="GUID_Ort">Der zu ändernde Ort</param>
		Public Sub EditOrt(ByVal GUID_Ort As String)
			' The form is created once and kept in _frmEditOrt, so later calls reuse the same
			' instance and only replace GUID_Ort.
			If (_frmEditOrt Is Nothing) Then _frmEditOrt = New NORNERIO.MultiBaseCS.Forms.DevEx.frmEditOrt(_App)
			With _frmEditOrt
				.GUID_Ort = GUID_Ort
				' Modal with this control as owner; the method returns only after the dialog is
				' closed, and its result is not checked.
				.ShowDialog(Me)
			End With
		End Sub
		''' <summary>
		''' Ringnummer ändern
		''' </summary>
		''' <param name="IsHomeZentrale">Heimatzentrale</param>
		''' <param name="IsBeringung">Beringung gewählt</param>
		''' <param name="GUID_Daten">GUID der Datenzeile</param>
		Private Sub ChangeRingnummer(ByVal IsHomeZentrale As String, ByVal IsBeringung As Boolean, ByVal GUID_Daten As String)
			' Stays Nothing unless the dialog returns OK and supplies ring data.
			Dim RingData As clsBirdBaseRingnummer
			Dim GUID_Beobachter As String = ""
			Dim Meldung As String = ""

			' The dialog form is created once and reused across calls, like _frmEditOrt.
			If (_frmCreateBeobachtung Is Nothing) Then _frmCreateBeobachtung = New frmCreateBeobachtung(_App)
			With _frmCreateBeobachtung
				' IsHomeZentrale arrives as a String and is converted with CBool, so it must be a
				' value such as "True", "False" or a number; other text throws
				' InvalidCastException.
				.IsHomeZentrale = CBool(IsHomeZentrale)
				.IsBeringung = IsBeringung
				' Initial values are set only for a foreign centre; for the home centre the dialog
				' is shown without setting them in this method.
				If (Not CBool(IsHomeZentrale)) Then
					If (IsBeringung) Then
						If (Beobachtungen.HasBeringung) Then
							' Two lookups: the current ringing's centre code is resolved to a
							' centre, that centre's Zentrale_Valid code is resolved again, and the
							' second centre's GUID_Zentrale becomes the preset.
							.Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Beringung.Zentrale).Zentrale_Valid).GUID_Zentrale
							' Both branches preset this same fixed GUID for the ring series.
							.Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
						End If
					Else
						' A preset for a recovery is made only when GUID_Daten is found among the
						' loaded recoveries; an index of -1 leaves the dialog without one.
						If (Beobachtungen.Wiederfund_Get_Index(GUID_Daten) > -1) Then
							.Init_GUID_Zentrale = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(_App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Zentrale).Zentrale_Valid).GUID_Zentrale
							.Init_GUID_Ringserie = "{903F3F7B-AB07-426F-B102-3ABD8DC4EFF7}"
						End If
					End If
				End If
			End With
			' Cancelling, or any result other than OK, leaves the data unchanged.
			If (_frmCreateBeobachtung.ShowDialog(Me) <> DialogResult.OK) Then Exit Sub
			RingData = _frmCreateBeobachtung.RingnummerData
			' An OK without ring data also ends the method before anything is written.
			If (RingData Is Nothing) Then Exit Sub

			' Prüfen, ob alter Beobachter dem neuen Ring zugeordnet ist, ansonsten nachfragen
			If (CBool(IsHomeZentrale)) And (IsBeringung) And (Not clsGlobalFunctions.GUID_Empty(Beobachtungen.Beringung.GUID_Beobachter)) Then
				' Only for a home-centre ringing that already has a ringer: the ringer assigned to
				' the new ring is looked up.
				GUID_Beobachter = Functions.GetGUID_BeobachterFromRing(RingData.Zentrale, RingData.Ringserie, RingData.Ringnummer)
				' If the new ring has no assigned ringer, or the same ringer as now, the change
				' goes ahead without asking.
				If (Not clsGlobalFunctions.GUID_Empty(GUID_Beobachter)) Then
					If (Not clsGlobalFunctions.GUID_Equal(Beobachtungen.Beringung.GUID_Beobachter, GUID_Beobachter)) Then
						Meldung = "Der angegebene Ring ist nicht dem derzeitigen Beringer zugeordnet." & vbNewLine & vbNewLine &
										  "Durch die Änderung der Ringnummer wird auch der Beringer entsprechend geändert." & vbNewLine & vbNewLine &
										  "Möchten Sie fortfahren?"
						' Only an explicit Yes continues; No or closing the message ends the
						' method without changing the ring number.
						If (clsTaskDialog.ZeigeMeldung(Nothing, "Beringer ebenfalls ändern?", Meldung, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes) Then Exit Sub
					End If
				End If
			End If
			' The change is written first; the reload that follows then reads the ring data of
			' Beobachtungen.Ringnummer again so the control shows the stored state.
			Functions.ChangeRingnummer(GUID_Daten, RingData)
			LoadRingnummer(Beobachtungen.Ringnummer.Zentrale, Beobachtungen.Ringnummer.Ringserie, Beobachtungen.Ringnummer.Ringnummer, "")
		End Sub
#End Region

	End Class
End Namespace
