' Builds the map form's "Fundpunktanzeige" ribbon tab. The groups hold commands for user
' geometries, the find point, zoom, view, tools and map tools. Almost every button is wired to
' Ribbon_Clicked, which reads the clicked item's id through clsBars.GetId and hands any nonzero id
' to MenueVerteilen. AlsUmschalter turns buttons into toggles, and Schrumpfbar lets a group's
' buttons shrink when space runs out. Create_ModulRibbonButtons relies on _Ribbon already
' existing, and it assigns _DropDigitalisieren before DigitalisierenEintrag adds menu items to it.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS.Extensions
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseDataSets
Imports NORNERIO.MultiBaseCS.BaseClasses.CodeClasses
Imports NORNERIO.Standard.DevEx.clsRibbon
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries

Namespace DevEx

	''' <summary>
	''' Ermöglicht die Kartenansicht für das MultiBaseCS.
	''' </summary>
	Partial Public Class frmMapWebTile
		Inherits RibbonForm

		''' <summary>
		''' Fügt dem Ribbon neue Schaltflächen hinzu.
		''' </summary>
		Private Sub Create_ModulRibbonButtons()

			' Only one tab is created here, and every group below is attached to lTab.
			Dim lTab As RibbonPage = _Ribbon.AddTab("Fundpunktanzeige", Nothing, "Tab_Fundpunktanzeige", "", "Funktionen des Kartenfensters", "Fundpunktanzeige", AccessibleRole.Default, True)
			' _Group is reused and reassigned by each AddGroup call, so a setting such as
			' AllowMinimize affects only the group assigned most recently.
			Dim _Group As RibbonPageGroup = _Ribbon.AddGroup(lTab, "Benutzer-Geometrien", cRibbon_Group_Digitalisieren, 0, CType(0, eIcons32), "", True)

			_Group.AllowMinimize = False
			' This must be assigned before the DigitalisierenEintrag calls below, because each of
			' them adds its item to _DropDigitalisieren.
			_DropDigitalisieren = _Ribbon.AddBigDropDownButton(_Group, "Digitalisieren", cCMenu_MenuDigitalisieren, 0, CType(eIcons16.TargetEdit, eIcons16),
																CType(eIcons32.TargetEdit, eIcons32), "Startet den Modus zum Digitalisieren einer Geometrie.",
																"Digitalisieren", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

			' The four shape modes are check-style menu entries, each with its own id, and all of
			' them go through Ribbon_Clicked.
			DigitalisierenEintrag("Neuen Punkt digitalisieren", cCMenu_Shape_Point_Edit, eIcons16.Punkt_anlegen, "Startet das Digitalisieren eines neuen Punktes.")
			DigitalisierenEintrag("Neue Linie digitalisieren", cCMenu_Shape_Line_Edit, eIcons16.Linie_anlegen, "Startet das Digitalisieren einer neuen Linie.")
			DigitalisierenEintrag("Neues Rechteck digitalisieren", cCMenu_Shape_Rect_Edit, eIcons16.Rechteck_anlegen, "Startet das Digitalisieren eines neuen Rechtecks.")
			DigitalisierenEintrag("Neues Polygon digitalisieren", cCMenu_Shape_Polygon_Edit, eIcons16.Polygon_anlegen, "Startet das Digitalisieren eines neuen Polygons.")

			' TryCast leaves _MenuDigitalisieren as Nothing if the drop-down control is not a
			' PopupMenu, instead of throwing.
			_MenuDigitalisieren = TryCast(_DropDigitalisieren.DropDownControl, PopupMenu)

			' Wrapped in AlsUmschalter, so the edit tool shows a pressed state rather than acting
			' as a one-shot click.
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Objekte bearbeiten", cCMenu_Shape_Edit_Features, 0, eIcons16.TargetEdit, eIcons32.TargetEdit,
												 "Aktiviert das Werkzeug zum Bearbeiten bestehender Geometrieobjekte.",
												 "Geometrieobjekte bearbeiten", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			' Not a toggle, because deleting all geometry objects is a single action.
			_Ribbon.AddSmallButton(_Group, "Objekte löschen", cCMenu_Shape_Trash, 0, eIcons16.Bearbeitung_löschen, eIcons32.Bearbeitung_löschen,
				"Löscht alle bestehenden Geometrieobjekte.",
				"Geometrieobjekte löschen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

			' Only the caption differs between the modes; both branches use
			' cRibbon_Group_Fundpunkt, so a lookup of the group by that id finds it in either
			' mode.
			Select Case MapControlModus
				Case clsMap.eMapControlModus.Digitalisierung
					_Group = _Ribbon.AddGroup(lTab, "Geometrien", cRibbon_Group_Fundpunkt, 0, CType(0, eIcons32), "", True)
				Case Else
					_Group = _Ribbon.AddGroup(lTab, "Fundpunkt", cRibbon_Group_Fundpunkt, 0, CType(0, eIcons32), "", True)
			End Select

			_Group.AllowMinimize = False
			' vbNewLine splits the caption of the large button over two lines.
			AlsUmschalter(_Ribbon.AddBigButton(_Group, "Fundpunkt" + vbNewLine + "setzen", cCMenu_Fundpunkt_setzen, 0,
											   eIcons16.Kreuz, eIcons32.Kreuz,
											   "Aktiviert das Werkzeug »Fundpunkt setzen«. Klicken Sie dann mit der Maus in die Karte, um einen neuen Fundpunkt zu setzen.",
											   "Fundpunkt setzen",
											   Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			_Ribbon.AddBigButton(_Group, "Fundpunkt" + vbNewLine + "löschen", cCMenu_Fundpunkt_loeschen, 0,
											eIcons16.FP_DS_löschen, eIcons32.FP_DS_löschen,
											"Löscht den bestehenden Fundpunkt aus der Karte.",
											"Fundpunkt löschen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
			' A plain button, because saving the coordinates is one action passed to
			' MenueVerteilen and has no mode to keep pressed.
			_Ribbon.AddBigButton(_Group, "Koordinaten" & vbNewLine & "übernehmen", cCMenu_Fundpunkt_speichern, 0,
											eIcons16.Bearbeitung_übernehmen, eIcons32.Geometrie_übernehmen,
											"Speichert die erfassten Koordinaten.",
											"Koordinaten übernehmen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

			_Group = _Ribbon.AddGroup(lTab, "Zoom", cRibbon_Group_Kartenmodus, 0, CType(3209, eIcons32), "", True)
			' Zoom Plus, Zoom Minus and Karte verschieben are toggles because they are map modes,
			' while the three "Auf … zoomen" buttons below are one-shot commands.
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Zoom Plus", cCMenu_Zoom_Plus, 0,
													eIcons16.Plus, eIcons32.Plus,
													"In die Karte hineinzoomen.",
													"Zoom Plus", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Zoom Minus", cCMenu_Zoom_Minus, 0,
													eIcons16.Minus, eIcons32.Minus,
													"Aus der Karte herauszoomen.",
													"Zoom Minus", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Karte verschieben", cCMenu_Karte_verschieben, 0,
														eIcons16.Karte__verschieben, eIcons32.Karte_verschieben,
													"Aktiviert den Kartenmodus »Karte verschieben«.",
												   "Karte verschieben", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))

			_Ribbon.AddSmallButton(_Group, "Auf Raster zoomen", cCMenu_Zoom_auf_Raster, 0,
										eIcons16.Zoom_auf_Raster, eIcons32.Zoom_auf_Raster,
										"Zoomt auf das MTB des aktuellen Ausschnitts.",
										   "Zoom auf Raster", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, True)
			_Ribbon.AddSmallButton(_Group, "Auf Fundpunkt zoomen", cCMenu_Zoom_auf_Fundpunkt, 0,
										   eIcons16.Zoom_auf_Fundpunkt, CType(0, eIcons32),
										   "Zoomt auf den gesetzten Fundpunkt.",
										   "Zoom auf Fundpunkt", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
			_Ribbon.AddSmallButton(_Group, "Auf Geometrieobjekte", cCMenu_Zoom_auf_Geometrie, 0,
							   eIcons16.Zoom_auf_Geometrien, CType(0, eIcons32),
							   "Zoomt auf alle enthaltenen Geometrieobjekte.",
							   "Zoom auf alle Geometrieobjekte", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
			' Schrumpfbar walks only the ItemLinks that already exist, so it must run after the
			' group's last button is added; buttons added later would keep a fixed style.
			Schrumpfbar(_Group)

			_Group = _Ribbon.AddGroup(lTab, "Ansicht", cRibbon_Group_Ansicht, 0,
												  eIcons32.Ansicht_1, "", True)

			' All four view buttons are toggles, so each one shows or hides its layer and its
			' pressed state reflects the current choice.
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Fundpunkt anzeigen", cCMenu_Fundpunkt_anzeigen, 0,
											 eIcons16.FP_DS_anzeigen, eIcons32.FP_DS_anzeigen,
											 "Zeigt den gesetzten Fundpunkt an oder blendet ihn aus.",
											 "Fundpunkt anzeigen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Geometrien anzeigen", cCMenu_Geometrien_anzeigen, 0,
											 eIcons16.Geometrie, CType(0, eIcons32),
											 "Zeigt die enthaltenen Geometrieobjekte an oder blendet sie aus.",
											 "Geometrien anzeigen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Polygone ausfüllen", cCMenu_Geometrien_Fill_Polygon, 0,
												 eIcons16.ShapeObjekte_ausfuellen, eIcons32.ShapeObjekte_ausfuellen,
												 "Aktiviert oder deaktiviert die Flächenfüllung aller enthaltenen Polygonobjekte.",
												 "Polygone ausfüllen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Benutzer-Geometrien", cCMenu_UserGeometrien_anzeigen, 0,
												 eIcons16.Polygon_anlegen, CType(0, eIcons32),
												 "Zeigt die digitalisierten Geometrieobjekte an oder blendet sie aus.",
												 "Benutzer-Geometrien anzeigen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			Schrumpfbar(_Group)

			' The Ortssuche button is a toggle, while reloading and saving the map are one-shot
			' commands.
			_Group = _Ribbon.AddGroup(lTab, "Tools", cRibbon_Group_Tools, 0,
												  eIcons32.Filter, "", True)

			AlsUmschalter(_Ribbon.AddBigButton(_Group, "Ortssuche", cCMenu_Ortssuche, 0,
											 eIcons16.Ortssuche, eIcons32.Ortssuche,
											 "Öffnet die Ortssuche. Damit können Sie schnell auf den gewünschten Kartenausschnitt navigieren.",
											 "Ortssuche", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			_Ribbon.AddSmallButton(_Group, "Karte neu laden", cCMenu_Karte_neu_laden, 0,
							   eIcons16.Refresh, eIcons32.Refresh,
							   "Lädt die Karte neu. Dies ist dann sinnvoll, wenn nicht die gesamte Karte korrekt dargestellt wird.",
							   "Karte neu laden", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
			_Ribbon.AddSmallButton(_Group, "Karte speichern", cCMenu_Karte_speichern, 0,
							   eIcons16.Karte_speichern, eIcons32.Karte_speichern,
							   "Speichert den aktuellen Kartenausschnitt als Bilddatei.",
							   "Karte speichern", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)
			' Kachelgrenzen is a toggle, so the tile boundaries stay shown until the button is
			' clicked again.
			AlsUmschalter(_Ribbon.AddSmallButton(_Group, "Kachelgrenzen", cCMenu_Kartenkacheln_anzeigen, 0,
				eIcons16.Grid, CType(0, eIcons32),
				"Zeigt die Kachelinformationen für die WebTile-Kacheln an.",
				"Kachelgrenzen anzeigen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False))
			Schrumpfbar(_Group)

			_Group = _Ribbon.AddGroup(lTab, "Kartentools", cRibbon_Group_Kartentools, 0, CType(0, eIcons32), "", True)
			' Minimizing is disabled and Schrumpfbar is not applied here, so the map-tool buttons
			' always keep their large form.
			_Group.AllowMinimize = False
			_Ribbon.AddBigButton(_Group, "Übersicht" + vbNewLine + "anzeigen", cCMenu_Toogle_Uebersicht_Karte, 0,
				eIcons16.Übersicht_ausblenden, eIcons32.Übersicht_ausblenden,
				"Zeigt die Kartenübersicht an.", "Karte anzeigen", Keys.None, "", BarItemVisibility.Always, True, AddressOf Ribbon_Clicked, False)

			' Nothing is passed as the click handler, so a click on the drop button itself never
			' reaches Ribbon_Clicked.
			_DropKartentypen = _Ribbon.AddBigDropButton(_Group, "Kartentyp", cCMenu_MenuKartentypen, 0, CType(eIcons16.FP_DS_anzeigen, eIcons16),
																	   CType(eIcons32.FP_DS_anzeigen, eIcons32),
				"Zeigt eine Auswahl mit verschiedenen Kartentypen an.",
				"Kartentyp", Keys.None, "", BarItemVisibility.Always, True, Nothing, False)

			_DropOverlays = _Ribbon.AddBigDropButton(_Group, "Datenlayer", cCMenu_MenuOverlays, 0, CType(eIcons16.Map_Typen, eIcons16),
																	  CType(eIcons32.Map_Typen, eIcons32),
				"Zeigt eine Auswahl mit verschiedenen Datenlayern für die Karte an.",
				"Datenlayer", Keys.None, "", BarItemVisibility.Always, True, Nothing, False)

			' This drop button also passes no handler, like Kartentyp and Datenlayer.
			_DropBundeslaender = _Ribbon.AddBigDropButton(_Group, "Bundesländer", cCMenu_MenuBundeslaender, 0, CType(0, eIcons16),
															 CType(eIcons32.Bundeslaender, eIcons32),
				"Zeigt eine Auswahl mit allen Bundesländern Deutschlands an.",
				"Bundeslandauswahl", Keys.None, "", BarItemVisibility.Always, True, Nothing, False)

			' Runs last, after _DropBundeslaender and the other drop buttons have been assigned.
			InsertBundeslaender()

		End Sub

		''' <summary>
		''' Fügt einen neuen Digitalisierungseintrag zum Ribbon hinzu.
		''' </summary>
		Private Sub DigitalisierenEintrag(ByVal Text As String, ByVal Kennung As Integer, ByVal Bild As eIcons16, ByVal Beschreibung As String)

			' Every entry is added with BarButtonStyle.Check and the shared Ribbon_Clicked
			' handler, and Kennung is passed as the item's id argument.
			_Ribbon.AddDropMenuItem(_DropDigitalisieren, Text, Kennung, 0, Bild,
									Beschreibung, Keys.None, "", BarItemVisibility.Always, True, False, False, BarButtonStyle.Check, AddressOf Ribbon_Clicked)
		End Sub

		''' <summary>
		''' Accepts the return value of AddSmallButton or AddBigButton directly and ignores Nothing;
		''' Check style makes each click flip the button's pressed state.
		''' </summary>
		Private Shared Sub AlsUmschalter(ByVal Knopf As BarButtonItem)
			If Knopf IsNot Nothing Then Knopf.ButtonStyle = BarButtonStyle.Check
		End Sub

		''' <summary>
		''' Ermöglicht das Ein- und Ausklappen einer Ribbongruppe. Umschiffung eines
		''' Programierfehlers von DevExpress.
		''' </summary>
		Private Shared Sub Schrumpfbar(ByVal Gruppe As RibbonPageGroup)

			' Only BarButtonItem links are changed. For example, SmallWithText becomes
			' SmallWithText Or SmallWithoutText, so the ribbon may drop the caption, and Large
			' becomes All, which allows every size. Any other style, or any item that is not a
			' BarButtonItem, is left as it is.
			For Each LinkIndex As BarItemLink In Gruppe.ItemLinks
				Dim lSmall As BarButtonItem = TryCast(LinkIndex.Item, BarButtonItem)

				If (lSmall IsNot Nothing) AndAlso (lSmall.RibbonStyle = RibbonItemStyles.SmallWithText) Then
					lSmall.RibbonStyle = RibbonItemStyles.SmallWithText Or RibbonItemStyles.SmallWithoutText
				ElseIf (lSmall IsNot Nothing) AndAlso (lSmall.RibbonStyle = RibbonItemStyles.Large) Then
					lSmall.RibbonStyle = RibbonItemStyles.All
				End If
			Next
		End Sub

		''' <summary>
		''' Verarbeitung aller Ribbon-Aktionen.
		''' </summary>
		Private Sub Ribbon_Clicked(sender As Object, e As ItemClickEventArgs)

			' An id of 0 is treated as "no command", so such clicks end here without any action.
			Dim lId As Integer = clsBars.GetId(e)
			If lId = 0 Then
				Return
			Else
				' Every nonzero id, whether from a button or from a Digitalisieren menu entry, is
				' dispatched centrally by MenueVerteilen.
				MenueVerteilen(lId)
			End If

		End Sub
	End Class
End Namespace
