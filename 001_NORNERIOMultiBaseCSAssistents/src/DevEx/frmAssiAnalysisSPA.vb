' Wizard dialog that collects the settings for an SPA evaluation: an evaluation mode, one origin
' (Herkunft), the places recorded for that origin and the species recorded at those places. The
' constructor restores the last mode, origin, filters and checks from the registry, builds header
' buttons and popup menus, and fills the place list. Changing the origin or the spatial filter
' runs RefreshOrte, which clears both lists and marks the species list stale through
' _MustRefreshArten. RefreshArten rebuilds the species only while that flag is set, which happens
' when the places page is left or the species filter changes. Finish writes every choice back to
' the registry and closes with OK, after which callers read the public properties.
Imports System.ComponentModel
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.Controls
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Geometries.Prepared

Namespace DevEx
	Public Class frmAssiAnalysisSPA

		Inherits NORNERIO.Standard.Controls.DevEx.frmBase

		''' <summary>
		''' Application context passed to the constructor; every database, registry and resource
		''' access in this dialog goes through it, so it must be set before any refresh runs.
		''' </summary>
		Private _App As clsApplication = Nothing

#Region "Konstanten"
		' Für die Registry
		Private Const cRegistryName As String = "Assistents.frmAssiAnalysisSPA"
		''' <summary>
		''' Application and section names under which every setting of this dialog is read in the
		''' constructor and RefreshOrte/RefreshArten and written in WizardControl_Finish.
		''' </summary>
		Private Const cApplicationName As String = "MultiBaseCS"

		' Kopfschaltflächen
		Private Const cKnopfOrteFilter As String = "OrteFilter"
		''' <summary>
		''' Keys of the header buttons; Kopfschaltflaechen.KennungVon returns them in the
		''' CustomButtonClick handlers to tell the buttons apart, and HinweisSetzen uses the filter
		''' keys to update the hint.
		''' </summary>
		Private Const cKnopfOrteAlle As String = "OrteAlle"
		Private Const cKnopfOrteKeine As String = "OrteKeine"
		Private Const cKnopfArtenFilter As String = "ArtenFilter"
		Private Const cKnopfArtenAlle As String = "ArtenAlle"
		Private Const cKnopfArtenKeine As String = "ArtenKeine"
#End Region

#Region "Properties"
		''' <summary>
		''' Set whenever the place checks or the species filter change; RefreshArten rebuilds the
		''' species list only while it is True and resets it afterwards.
		''' </summary>
		Private _MustRefreshArten As Boolean = False

		' Filter für die Orte 
		Private _FilterOrte_WKT As String = ""
		''' <summary>
		''' Spatial filter for places as WKT plus a caption for hints and status text; an empty WKT
		''' means every place of the origin is listed.
		''' </summary>
		Private _FilterOrte_Caption As String = ""

		' Filter für die Arten
		Private _FilterArten_Query As String = ""
		''' <summary>
		''' SQL condition on tblArten that RefreshArten appends to its query with AND, plus its
		''' caption; an empty condition means no species filter.
		''' </summary>
		Private _FilterArten_Caption As String = ""

		' Kontextmenüs
		Private _ContextMenu_Orte As DXPopupMenu = Nothing
		''' <summary>
		''' Popup menus shown by the two filter header buttons; built once in CreateContextMenu, and
		''' every entry routes to Menu_Clicked.
		''' </summary>
		Private _ContextMenu_Arten As DXPopupMenu = Nothing
		Private _MenueOrte As clsContextMenu = Nothing
		Private _MenueArten As clsContextMenu = Nothing

#Region "Kontextmenü Orteinschränkung"
		''' <summary>
		''' Menüposition bei der Filterung nach Geo-Datei einschränken. 
		''' </summary>
		Private Const cMenu_Orte_SetFilter_File As Integer = 400001

		''' <summary>
		''' Menüposition bei der Filterung nach einem Ort einzuschränken
		''' </summary>
		Private Const cMenu_Orte_SetFilter_Ortssuche As Integer = 400002

		''' <summary>
		''' Menüposition bei der Filterung nach einem geographischen Element einzuschränken
		''' </summary>
		Private Const cMenu_Orte_SetFilter_GeoItem As Integer = 400003

		''' <summary>
		''' Menüposition zum Entfernen des Filters der Orte
		''' </summary>
		Private Const cMenu_Orte_ClearFilter As Integer = 400004

#End Region
#Region "Kontextmenü Arteneinschränkung"
		''' <summary>
		''' Menüposition bei der Filterung nach einzusetzende Arten einzuschränken
		''' </summary>
		Private Const cMenu_Arten_SetFilter_Artenattribute As Integer = 400011

		''' <summary>
		''' Menüposition bei der Filterung nach Arten zurücksetzen. 
		''' </summary>
		Private Const cMenu_Arten_ClearFilter As Integer = 400012
#End Region

		''' <summary>
		''' Casts the combo value to the enum; the combo holds the values 1 to 4 added in the
		''' constructor, with 1 as the registry default.
		''' </summary>
		Public ReadOnly Property Auswertung_Modus As clsEnums.eSPAAuswertungModus
			Get
				Return CType(cboSPAAuswertung_Modus.Value, clsEnums.eSPAAuswertungModus)
			End Get
		End Property

		''' <summary>
		''' Origin selected in txtHerkunft in the standard GUID format; RefreshOrte and RefreshArten
		''' use it in their queries and CheckPage rejects it when empty.
		''' </summary>
		Public ReadOnly Property GUID_Herkunft As String
			Get
				Return NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(CStr(txtHerkunft.Value))
			End Get
		End Property

		''' <summary>
		''' Built fresh on every read from the items checked in lstArten; items in any other state
		''' are skipped, so an empty list means nothing is checked.
		''' </summary>
		Public ReadOnly Property IDsArten As List(Of Integer)
			Get
				Dim List As New List(Of Integer)

				For i As Integer = 0 To lstArten.Items.Count - 1
					If Not lstArten.Items(i).CheckState = CheckState.Checked Then Continue For
					List.Add(CType(lstArten.Items(i).Value, Integer))
				Next

				Return List
			End Get
		End Property

		''' <summary>
		''' Rebuilt on every read from the checked items of lstOrte, so a loop that reads it per
		''' iteration, like the one in RefreshArten, creates a new collection each time. Returns
		''' Nothing while _App is unset.
		''' </summary>
		Public ReadOnly Property GUIDsOrte As clsGUIDCollection
			Get
				If _App Is Nothing Then Return Nothing

				Dim GUIDs As New clsGUIDCollection(_App)

				For i As Integer = 0 To lstOrte.Items.Count - 1
					If Not lstOrte.Items(i).CheckState = CheckState.Checked Then Continue For
					GUIDs.Add(CType(lstOrte.Items(i).Value, Object).ToString)
				Next

				Return GUIDs
			End Get
		End Property
#End Region

#Region "Initialisation"
		''' <summary>
		''' Order matters here: the filter fields are read from the registry before the final
		''' RefreshOrte, which needs _FilterOrte_WKT, and the header buttons and status labels are
		''' created before RefreshOrte sets their hint and text.
		''' </summary>
		Public Sub New(ByVal Application As clsApplication)
			MyBase.New()

			'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
			InitializeComponent()

			_App = Application

#Region "ComboBox Auswertungsmodus"
			' Item values are stored as integers and turned into eSPAAuswertungModus by the
			' Auswertung_Modus property.
			With cboSPAAuswertung_Modus
				.Clear()
				.AddItem(1, "Gesamtentwicklung Bestände")
				.AddItem(2, "Gesamtentwicklung Bestände nach Durchgängen")
				.AddItem(3, "Bestände in Orten, Gesamtentwicklung")
				.AddItem(4, "Bestände in Orten nach Durchgängen")
			End With
#End Region
#Region "ComboBoxen für Raum füllen und verknüpfen"
			' Restores the origin saved at the last Finish; an empty saved value becomes the empty
			' GUID inside CheckCombo.
			CheckCombo(txtHerkunft, _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "GUID_Herkunft", ""))
#End Region

			cboSPAAuswertung_Modus.Value = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "AuswertungModus", 1)

			Kopfschaltflaechen.Anlegen(grpOrte, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterShape), "Orte räumlich einschränken", cKnopfOrteFilter)
			Kopfschaltflaechen.Anlegen(grpOrte, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Checkbox), "Alle Orte auswählen", cKnopfOrteAlle)
			Kopfschaltflaechen.Anlegen(grpOrte, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Checkbox_unchecked), "Auswahl der Orte aufheben", cKnopfOrteKeine)
			Kopfschaltflaechen.Anlegen(grpArten, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Filter), "Arten einschränken", cKnopfArtenFilter)
			Kopfschaltflaechen.Anlegen(grpArten, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Checkbox), "Alle Arten auswählen", cKnopfArtenAlle)
			Kopfschaltflaechen.Anlegen(grpArten, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Checkbox_unchecked), "Auswahl der Arten aufheben", cKnopfArtenKeine)

			Fusszeile.Einrichten(lblOrteStatus)
			Fusszeile.Einrichten(lblArtenStatus)

			' Filter einlesen
			_FilterOrte_WKT = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "FilterOrte_WKT", "")
			_FilterOrte_Caption = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "FilterOrte_Caption", "")
			_FilterArten_Query = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "FilterArten_Query", "")
			_FilterArten_Caption = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "FilterArten_Caption", "")

			CreateContextMenu()

			RefreshOrte()
		End Sub

		''' <summary>
		''' Both menus give each entry one of the cMenu_ constants as its identifier and the same
		''' handler Menu_Clicked, which dispatches on that identifier.
		''' </summary>
		Private Sub CreateContextMenu()
			With _App.NetObjects

				_MenueOrte = New clsContextMenu
				_ContextMenu_Orte = _MenueOrte.MenueAnlegen(Me)
				_MenueOrte.EintragAnlegen(_ContextMenu_Orte, cMenu_Orte_SetFilter_File, "aus Geo-Datei", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterShape), "Filter aus Geo-Datei festlegen", AddressOf Menu_Clicked)
				_MenueOrte.EintragAnlegen(_ContextMenu_Orte, cMenu_Orte_SetFilter_GeoItem, "aus geographischem Element", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Earth_2), "Filter aus geographischem Element festlegen", AddressOf Menu_Clicked)
				_MenueOrte.EintragAnlegen(_ContextMenu_Orte, cMenu_Orte_SetFilter_Ortssuche, "aus gespeichertem Ort", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Globe_Yellow), "Filter aus gespeichertem Ort festlegen", AddressOf Menu_Clicked)
				_MenueOrte.EintragAnlegen(_ContextMenu_Orte, cMenu_Orte_ClearFilter, "Filter entfernen", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete), "Filter entfernen", AddressOf Menu_Clicked)

				_MenueArten = New clsContextMenu
				_ContextMenu_Arten = _MenueArten.MenueAnlegen(Me)

				_MenueArten.EintragAnlegen(_ContextMenu_Arten, cMenu_Arten_SetFilter_Artenattribute, "nach Artenattribut", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Filter), "Filter nach Artenattribut", AddressOf Menu_Clicked)
				_MenueArten.EintragAnlegen(_ContextMenu_Arten, cMenu_Arten_ClearFilter, "Filter entfernen", .RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.FilterDelete), "Filter entfernen", AddressOf Menu_Clicked)

			End With
		End Sub
#End Region

#Region "ComboBox initialisieren und Werte verknüpfen"
		''' <summary>
		''' Only txtHerkunft is handled; any other control leaves the method without effect. The
		''' Herkunft table is loaded when the control has none or the cached dataset is missing,
		''' otherwise the existing table is reused and its values cleared before the value is set.
		''' </summary>
		Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
			Dim Columns As New List(Of String)
			Dim column As String = ""

#Region "Herkunft"
			If Control Is txtHerkunft Then
				column = "Herkunft"

				' Wenn Wert leer wäre, dann "LeerGUID" einsetzen
				If sValue.Trim = "" Then
					' The control thus always receives a GUID string; CheckPage later treats the
					' empty GUID as no origin selected.
					sValue = FormatGUID_Std(Guid.Empty.ToString)
				End If

				If txtHerkunft.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) Then
					Columns.Clear()
					Columns.Add(column)

					With txtHerkunft
						.Type = FilterTextBox.eType.DropDownList
						.OwnerForm = Me.ParentForm
						.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, 0, 0, "", ""), column, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), Columns)
					End With
				Else
					Columns.Clear()
					Columns.Add(column)
					txtHerkunft.VisibleColumns = Columns
					_App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
				End If

				If Not txtHerkunft.DisplayMember = column Then
					txtHerkunft.DisplayMember = column
				End If

				With txtHerkunft
					If .MustRefresh Then .Refresh()
					.Value = sValue
				End With

			End If
#End Region
		End Sub
#End Region

#Region "Menüs"
		''' <summary>
		''' Identifier comes from sTag when given, otherwise from the clicked menu entry; a
		''' non-numeric identifier ends the call, and numbers not listed below fall through the
		''' Select without effect.
		''' </summary>
		Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs, Optional ByVal sTag As String = "")
			Dim Index As Object = Nothing

			' Index über den Tag bestimmen
			If sTag.Trim = "" Then
				Index = clsContextMenu.KennungVon(sender)
				If Not IsNumber(Index) Then Exit Sub
			Else
				If Not IsNumber(sTag) Then Exit Sub
				Index = sTag
			End If
			' Lets pending window messages be processed before one of the dialogs below is opened.
			Application.DoEvents()

			' Zuweisungen vornehmen
			Select Case CType(Index, Integer)
#Region "Orte"
				Case cMenu_Orte_SetFilter_Ortssuche
					OrteSetFilter_Ortssuche()
				Case cMenu_Orte_SetFilter_File
					OrteSetFilter_File()
				Case cMenu_Orte_SetFilter_GeoItem
					OrteSetFilter_GeoItem()
				Case cMenu_Orte_ClearFilter
					OrteClearFilter()
#End Region
#Region "Arten"
				Case cMenu_Arten_SetFilter_Artenattribute
					ArtenSetFilter_Artenattribute()
				Case cMenu_Arten_ClearFilter
					ArtenClearFilter()
#End Region
			End Select

		End Sub

#Region "Orte Menü Functions"
		''' <summary>
		''' Reuses one frmSearchOrte kept in _App.Objects, creating and registering it on first use,
		''' and configures it for single selection. Only a place whose stored geometry is a polygon
		''' changes the filter; on cancel, an empty GUID or another geometry type the old filter
		''' stays. RefreshOrte runs in every case, rebuilding lstOrte and restoring its checks from
		''' the saved GUIDsOrte setting.
		''' </summary>
		Private Sub OrteSetFilter_Ortssuche()
			Dim sForm As frmSearchOrte = Nothing
			Dim GUID_Ort As String = ""

			If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchOrt) Then
				' Damit bei der Suche mit Filter das Gebiet im Form geladen wird
				Dim sF As New frmSearchOrte(_App, "", "")
				_App.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrt, sF)
			End If
			sForm = CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrt), frmSearchOrte)

			' Setting
			With sForm
				.Include_Gliederung = True
				.Include_Regionen = True
				.Include_Ortstypen = True
				.Include_ID_Ortstypen_Set(0)
				.Filter_ID_Ortstypen_Set(0)
				.Filter_Ortstyp_Enabled = True
				.MultiSelect = False
				.IsShowVerknuepfungsmodus = False
				' Für Filter und Rechteverwaltung
				.ParentRegistryName = cRegistryName
			End With

			If sForm.ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
				GUID_Ort = sForm.Selected_GUID_Ort
				If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then

					Dim Ort As New clsOrt(_App, GUID_Ort, False)
					If Not Ort.Geometry Is Nothing Then
						If Ort.Geometrietyp = clsEnums.eMapServiceLayerGeometrieType.Polygon Then
							' WKT of the place's polygon becomes the filter that RefreshOrte tests
							' each place against.
							_FilterOrte_WKT = Ort.Geometry.ToText
							_FilterOrte_Caption = "gespeicherter Ort: " & Ort.Ortsbezeichnung
						End If
					End If

				End If
			End If

			RefreshOrte()
		End Sub

		''' <summary>
		''' Only the first item returned by frmSearchShapeItem is used, and only when it is a
		''' Polygon or MultiPolygon; the caption shows the file name without its directory.
		''' RefreshOrte runs even when nothing was chosen.
		''' </summary>
		Private Sub OrteSetFilter_File()
			Using frmF As New frmSearchShapeItem(_App)
				If frmF.ShowDialog(Me) = DialogResult.OK Then
					Dim SearchItems As List(Of frmSearchShapeItem.udtSearchShapeItem) = frmF.SearchShapeItems

					If SearchItems IsNot Nothing Then
						If SearchItems.Count > 0 Then
							If Not SearchItems(0).Geometry Is Nothing Then
								If SearchItems(0).Geometry.OgcGeometryType = OgcGeometryType.MultiPolygon OrElse SearchItems(0).Geometry.OgcGeometryType = OgcGeometryType.Polygon Then
									_FilterOrte_WKT = SearchItems(0).Geometry.ToText
									_FilterOrte_Caption = "Geo-Datei: " & System.IO.Path.GetFileName(frmF.ShapeFileName)
								End If
							End If
						End If
					End If
				End If
			End Using

			RefreshOrte()
		End Sub

		''' <summary>
		''' Lets the user pick one geographic element from the GeographischeEinheiten dataset.
		''' Cancelling or a non-numeric selection leaves via Exit Sub inside Using, so the dialog is
		''' still disposed but RefreshOrte is not called. Unlike the other two filter sources, the
		''' element's geometry is taken whatever its type.
		''' </summary>
		Private Sub OrteSetFilter_GeoItem()
			Dim g As clsGeographicItem

			Using frmD As New frmListSearch("", "")
				_App.NetObjects.Functions.SetStyle_ListSearch(frmD, _App)

				With frmD
					.Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GeographischeEinheiten, False, 0, 0, "", "")
					.IndexColumn = "ID_GeographicItem"
					.HeaderTitle = "Verfügbare geographische Elemente"

					.VisibleColumns.Clear()
					.VisibleColumns.Add("GeographicItem")
					.VisibleColumns.Add("GeographicItemGroup")

					.ColumnCaptions.Add("GeographicItem", "Geographisches Element")
					.ColumnCaptions.Add("GeographicItemGroup", "Typ")
					.FilterFieldCaption = "Typ"
					.FilterComboField = "GeographicItemGroup"

					.ExcludeSearchColumns.Clear()
					.ExcludeSearchColumns.Add("GeographicItemGroup")
					.ExcludeSearchColumns.Add("Flag_Deleted")
					.ExcludeSearchColumns.Add("StdTableRow")
					.ExcludeSearchColumns.Add("ID_GeographicItem")

					.Text = "Geographisches Element auswählen"
					.ShowIndexColumn = False

					.MultiSelect = False
				End With

				If Not frmD.ShowDialog(Me) = DialogResult.OK Then Exit Sub

				If Not IsNumber(frmD.SelectedValue) Then Exit Sub

				g = New clsGeographicItem(_App)
				g.ID_GeographicItem = CInt(frmD.SelectedValue)
			End Using

			If g.Geometry Is Nothing Then Exit Sub

			_FilterOrte_WKT = g.Geometry.ToText
			_FilterOrte_Caption = "geogr. Element: " & g.GeographicItemGroup & ": " & g.GeographicItem
			RefreshOrte()
		End Sub
		''' <summary>
		''' With an empty WKT, RefreshOrte goes back to listing every place of the origin.
		''' </summary>
		Private Sub OrteClearFilter()
			_FilterOrte_WKT = ""
			_FilterOrte_Caption = ""
			RefreshOrte()
		End Sub
#End Region
#Region "Arten Menü Functions"
		''' <summary>
		''' Offers the rows of tblArtenDetailReferenz with ID_Referenz 28 and, on a numeric
		''' selection, builds a subquery keeping only species whose tblArtenDetails row for that
		''' reference has Wert_Long equal to the chosen ID. RefreshArten is always called, but
		''' rebuilds only if the flag is set, here or by an earlier place change.
		''' </summary>
		Private Sub ArtenSetFilter_Artenattribute()
			Using frmF As New frmListSearch("", "")
				Dim ds As DataSet = Nothing
				Dim attribut As String = ""

				_App.NetObjects.Functions.SetStyle_ListSearch(frmF, _App)

				With frmF
					ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT ID_ArtenDetailReferenz AS ID_ArtenDetailReferenz, Referenz AS Referenz FROM tblArtenDetailReferenz WHERE ID_Referenz = 28 ORDER BY Referenz", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
					.Datatable = ds.Tables(0)
					.IndexColumn = "ID_ArtenDetailReferenz"
					.HeaderTitle = "Verfügbare Arten-Attribute"
					.Text = "Arten-Attribut auswählen"

					.ShowIndexColumn = False
					.VisibleColumns.Clear()
					.VisibleColumns.Add("Referenz")

					.ColumnCaptions.Add("Referenz", "Arten-Attribut")

					.MultiSelect = False
				End With

				If frmF.ShowDialog(Me) = DialogResult.OK Then
					attribut = CStr(frmF.SelectedValue)
					If IsNumber(attribut) Then
						' Example: choosing ID 5 gives tblArten.ID_Art IN (SELECT ID_Art FROM
						' tblArtenDetails WHERE ID_Referenz=28 AND Wert_Long=5), which
						' RefreshArten appends to its WHERE clause.
						_FilterArten_Query = "tblArten.ID_Art IN (SELECT ID_Art FROM tblArtenDetails WHERE ID_Referenz=28 AND Wert_Long=" & attribut & ")"
						_FilterArten_Caption = "Arten-Attribut: " & CStr(_App.Database.DLookup("Referenz", "tblArtenDetailReferenz", "ID_Referenz=28 AND ID_ArtenDetailReferenz=" & attribut))
						_MustRefreshArten = True
					End If
				End If
			End Using

			RefreshArten()
		End Sub
		''' <summary>
		''' Flag is forced so that RefreshArten reruns the query without the condition.
		''' </summary>
		Private Sub ArtenClearFilter()
			_FilterArten_Query = ""
			_FilterArten_Caption = ""
			_MustRefreshArten = True
			RefreshArten()
		End Sub
#End Region

#End Region

#Region "Funktionen und Subs"

		''' <summary>
		''' Validates the page being left; pages other than origin and places always pass. Leaving
		''' the places page also rebuilds the species list, so the next page shows species for the
		''' places just checked.
		''' </summary>
		Private Function CheckPage() As Boolean
			Select Case WizardControl.SelectedPage.Name
				Case Page_Herkunft.Name
					If GUID_Empty(GUID_Herkunft) Then
						clsTaskDialog.ZeigeMeldung(Nothing, "Keine Herkunft ausgewählt", "Es wurde keine Herkunft ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
						Return False
					End If
				Case Page_Orte.Name
					If GUIDsOrte.Count = 0 Then
						clsTaskDialog.ZeigeMeldung(Nothing, "Keine Orte ausgewählt", "Es wurden keine Orte ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
						Return False
					End If

					RefreshArten()
			End Select

			Return True
		End Function

#Region "Refresh Checked Listbox inkl. Infos zu den ausgewählten Items"

		''' <summary>
		''' Orte-Liste aktualisieren
		''' </summary>
		Private Sub RefreshOrte()
			' This local string shadows the GUIDsOrte property: it holds the comma-separated GUIDs
			' saved at the last Finish, and the Contains check below marks an item checked when
			' its formatted GUID occurs in that text.
			Dim GUIDsOrte As String = ""
			Dim Geometry As Geometry = Nothing
			Dim g As Geometry = Nothing
			Dim Prep As IPreparedGeometry = Nothing

			' The species list is cleared too because it depends on the places;
			' RefreshOrteElementsSelectedItemsText at the end sets the flag that lets RefreshArten
			' rebuild it.
			lstArten.Items.Clear()
			lstOrte.Items.Clear()

			' neue Liste einlesen, muss ggf. für spätere Sprungmarken verbreitert werden
			GUIDsOrte = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "GUIDsOrte", "")

			' Geometry bestimmen
			If Not _FilterOrte_WKT.Trim = "" Then
				Geometry = _App.NetObjects.GISFunctions.WKTToGeometry(_FilterOrte_WKT)
				If Not Geometry Is Nothing Then
					' Preparing the filter geometry once speeds up the repeated Intersects calls
					' in the loop; if the WKT yields no geometry, Geometry stays Nothing and no
					' spatial filter is applied.
					Prep = NetTopologySuite.Geometries.Prepared.PreparedGeometryFactory.Prepare(Geometry)
				End If
			End If

			' Distinct places recorded in tblDaten for the selected origin, limited by the inner
			' join to places with a non-deleted row in tblGeometrie and sorted by name.
			Dim ds As DataSet = _App.Database.GetDataset("SELECT A.*, tblGeometrie.WKB AS WKB FROM (SELECT DISTINCT tblDaten.GUID_Ort AS GUID_Ort, tblDaten.Ortsbezeichnung AS Ortsbezeichnung FROM tblDaten WHERE tblDaten.GUID_Herkunft=" & FormatGUID(GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & " AND NOT tblDaten.GUID_Ort IS NULL) A INNER JOIN tblGeometrie ON A.GUID_Ort=tblGeometrie.GUID_Ort AND tblGeometrie.Flag_Deleted=0 ORDER BY A.Ortsbezeichnung")

			For Each dsRow As DataRow In ds.Tables(0).Rows

				' Prüfung nach Intersection anhand Filter
				If Not Geometry Is Nothing Then
					g = Nothing
					If (NZ(dsRow("WKB"), "")).ToString.Trim <> "" Then
						g = NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(CType(dsRow("WKB"), Byte()))
					End If
					If g Is Nothing OrElse Not Prep.Intersects(g) Then
						Continue For
					End If
				End If

				' Item value is the GUID in standard format, the same form WizardControl_Finish
				' saves, so the Contains check against the saved list can match.
				Dim GUID_Ort As String = FormatGUID_Std((NZ(dsRow("GUID_Ort"), "")).ToString)
				Dim Item As New CheckedListBoxItem(GUID_Ort)
				Item.Description = CStr(NZ(dsRow("Ortsbezeichnung"), ""))
				If GUIDsOrte.Contains(GUID_Ort) Then Item.CheckState = CheckState.Checked
				lstOrte.Items.Add(Item)
			Next

			'Symbolmerkung zum Vorhandensein eines räumlichen Filters ergänzen
			If _FilterOrte_WKT.Trim = "" Then
				Kopfschaltflaechen.HinweisSetzen(grpOrte, cKnopfOrteFilter, "Orte räumlich einschränken")
			Else
				Kopfschaltflaechen.HinweisSetzen(grpOrte, cKnopfOrteFilter, "Orte räumlich einschränken: " & vbNewLine & "Filter: " & _FilterOrte_Caption)
			End If

			ds.Dispose()
			ds = Nothing

			RefreshOrteElementsSelectedItemsText()
			RefreshArtenElementsSelectedItemsText()
		End Sub

		''' <summary>
		''' Arten-Liste aktualisieren
		''' </summary>
		Private Sub RefreshArten()
			' Skips the rebuild while nothing has changed since the last run, which keeps the
			' current species checks when the places page is left again unchanged.
			If Not _MustRefreshArten Then Exit Sub

			Dim ds As DataSet
			Dim Item As CheckedListBoxItem
			Dim sb As New StringBuilder
			Dim listArten As New List(Of Integer)
			Dim listGefiltert As New List(Of Integer)
			Dim ID_Art As Integer

			' Shadows the IDsArten property: the IDs saved at the last Finish decide which species
			' start checked; non-numeric parts, such as those from an empty setting, are ignored.
			Dim IDsArten As String = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "IDsArten", "")
			Dim arrIDs() As String = IDsArten.Split(","c)
			For Each s As String In arrIDs
				If IsNumber(s) Then listGefiltert.Add(CInt(s))
			Next

			Dim abfrage As String = ""

			lstArten.Items.Clear()

			' Berechnung in GUID-Blöcke aufteilen, um das SQL aufgrund der Größen-Kalkulation nicht abrauern zu lassen
			For i As Integer = 0 To GUIDsOrte.Count - 1
				If sb.ToString = "" Then
					sb.Append(FormatGUID(GUIDsOrte(i), _App.Database.OLEDBConnection, ",", True))
				Else
					sb.Append("," & FormatGUID(GUIDsOrte(i), _App.Database.OLEDBConnection, ",", True))
				End If

				If sb.ToString.Length > _App.Database.MaxQueryLength Or i = GUIDsOrte.Count - 1 Then
					' Distinct species of the origin at the places of this block, excluding ID_Art
					' values of 9000000 and above, with the species filter condition added when
					' one is set.
					If _FilterArten_Query.Trim = "" Then
						abfrage = "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch " &
											"FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art " &
											"WHERE GUID_Herkunft=" & FormatGUID(GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & " " &
											"AND GUID_Ort IN (" & sb.ToString & ") " &
											"AND tblArten.ID_Art < 9000000 " &
											"ORDER BY Art_Deutsch"
					Else
						abfrage = "SELECT DISTINCT tblDaten.ID_Art AS ID_Art, tblArten.Art_Deutsch AS Art_Deutsch " &
											"FROM tblDaten INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art " &
											"WHERE GUID_Herkunft=" & FormatGUID(GUID_Herkunft, _App.Database.OLEDBConnection, ",", True) & " " &
											"AND GUID_Ort IN (" & sb.ToString & ") " &
											"AND tblArten.ID_Art < 9000000 " &
											"AND " & _FilterArten_Query &
											" ORDER BY Art_Deutsch"
					End If
					ds = _App.Database.GetDataset(abfrage)
					For Each dsRow As DataRow In ds.Tables(0).Rows
						ID_Art = CInt(NZ(dsRow("ID_Art"), 0))

						' A species found in several blocks is added only once; sorting by name
						' holds within each block, not across blocks.
						If listArten.Contains(ID_Art) Then
							' ArtDeutsch bereits in der Liste vorhanden.
						Else
							Item = New CheckedListBoxItem(ID_Art)
							Item.Description = CStr(NZ(dsRow("Art_Deutsch"), ""))

							If listGefiltert.Contains(ID_Art) Then Item.CheckState = CheckState.Checked

							lstArten.Items.Add(Item)
							listArten.Add(ID_Art)
						End If
					Next

					ds.Dispose()
					ds = Nothing

					sb.Clear()
				End If
			Next

			' Aktualisierungsstatus
			RefreshArtenElementsSelectedItemsText()

			'Symbolmerkung zum Vorhandensein eines Artenfilters ergänzen
			If _FilterArten_Query.Trim = "" Then
				Kopfschaltflaechen.HinweisSetzen(grpArten, cKnopfArtenFilter, "Arten einschränken")
			Else
				Kopfschaltflaechen.HinweisSetzen(grpArten, cKnopfArtenFilter, "Arten einschränken: " & vbNewLine & "Filter: " & _FilterArten_Caption)
			End If

			' Reset only after a full rebuild; any later change to the place checks or the species
			' filter sets it again.
			_MustRefreshArten = False
		End Sub

		''' <summary>
		''' Arten: Anzeige des ausgewählten Status korrigieren
		''' </summary>
		Private Sub RefreshArtenElementsSelectedItemsText()
			' Example: 3 checked species with an active filter give "3 Arten ausgewählt   |
			' Filter: " followed by the filter caption.
			Dim s As String

			Select Case lstArten.CheckedItemsCount
				Case 0
					s = "keine Arten ausgewählt"
				Case 1
					s = "1 Art ausgewählt"
				Case Else
					s = lstArten.CheckedItemsCount & " Arten ausgewählt"
			End Select

			If Not _FilterArten_Query.Trim = "" Then
				s = s & "   |   Filter: " & _FilterArten_Caption
			End If

			lblArtenStatus.Text = s
		End Sub

		''' <summary>
		''' Orte: Anzeige des ausgewählten Status korrigieren
		''' </summary>
		Private Sub RefreshOrteElementsSelectedItemsText()
			' Same counting text as for species, with the spatial filter caption appended while a
			' WKT filter is set.
			Dim s As String

			Select Case lstOrte.CheckedItemsCount
				Case 0
					s = "keine Orte ausgewählt"
				Case 1
					s = "1 Ort ausgewählt"
				Case Else
					s = lstOrte.CheckedItemsCount & " Orte ausgewählt"
			End Select

			If Not _FilterOrte_WKT.Trim = "" Then
				s = s & "   |   Filter: " & _FilterOrte_Caption
			End If

			lblOrteStatus.Text = s

			' Every change to the place checks and every RefreshOrte passes through here, so the
			' species list is always marked stale afterwards.
			_MustRefreshArten = True
		End Sub
#End Region
#Region "Kopfschaltflächen "
		''' <summary>
		''' Orte-Kopfschaltflächen
		''' </summary>
		Private Sub grpOrte_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpOrte.CustomButtonClick
			' Dispatches on the key given to each button when it was created in the constructor.
			Select Case Kopfschaltflaechen.KennungVon(e)
				Case cKnopfOrteFilter
					OrteEinschraenken()
				Case cKnopfOrteAlle
					OrteAlleWaehlen()
				Case cKnopfOrteKeine
					OrteAuswahlAufheben()
			End Select
		End Sub

		''' <summary>
		''' Arten-Kopfschaltflächen
		''' </summary>
		Private Sub grpArten_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpArten.CustomButtonClick
			Select Case Kopfschaltflaechen.KennungVon(e)
				Case cKnopfArtenFilter
					ArtenEinschraenken()
				Case cKnopfArtenAlle
					ArtenAlleWaehlen()
				Case cKnopfArtenKeine
					ArtenAuswahlAufheben()
			End Select
		End Sub

#End Region
#Region "Wizard"
		''' <summary>
		''' Cancelling the event keeps the wizard on the current page when CheckPage fails.
		''' </summary>
		Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
			If Not CheckPage() Then
				e.Cancel = True
				Exit Sub
			End If


		End Sub

		''' <summary>
		''' Finish is guarded by the same check, so the page shown last is validated too.
		''' </summary>
		Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
			If Not CheckPage() Then
				e.Cancel = True
				Exit Sub
			End If

		End Sub

		Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
			DialogResult = DialogResult.Cancel
			Close()
		End Sub

		''' <summary>
		''' Persists every choice under the names read by the constructor, RefreshOrte and
		''' RefreshArten; place GUIDs and species IDs are stored as comma-separated text, which the
		''' next opening uses to restore the checks.
		''' </summary>
		Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
			Dim sbGUIDsOrte As New StringBuilder

			' Gewählte Einstellungen sichern
			With _App.NetObjects.Registry
				.Save34uFormSetting(cApplicationName, cRegistryName, "AuswertungModus", CStr(CInt(cboSPAAuswertung_Modus.Value)))
				.Save34uFormSetting(cApplicationName, cRegistryName, "GUID_Herkunft", CStr(txtHerkunft.Value))
				.Save34uFormSetting(cApplicationName, cRegistryName, "FilterOrte_WKT", _FilterOrte_WKT)
				.Save34uFormSetting(cApplicationName, cRegistryName, "FilterOrte_Caption", _FilterOrte_Caption)
				.Save34uFormSetting(cApplicationName, cRegistryName, "FilterArten_Query", _FilterArten_Query)
				.Save34uFormSetting(cApplicationName, cRegistryName, "FilterArten_Caption", _FilterArten_Caption)
			End With

			sbGUIDsOrte.Clear()
			For i As Integer = 0 To GUIDsOrte.Count - 1
				If sbGUIDsOrte.Length > 0 Then sbGUIDsOrte.Append(",")
				sbGUIDsOrte.Append(FormatGUID_Std(GUIDsOrte.Item(i)))
			Next
			_App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "GUIDsOrte", sbGUIDsOrte.ToString)

			sbGUIDsOrte.Clear()
			For Each ID_Art As Integer In IDsArten
				If sbGUIDsOrte.Length > 0 Then sbGUIDsOrte.Append(",")
				sbGUIDsOrte.Append(ID_Art)
			Next
			_App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "IDsArten", sbGUIDsOrte.ToString)

			' OK tells the caller that the mode, origin, place and species properties can now be
			' read.
			DialogResult = DialogResult.OK
			Close()
		End Sub
#End Region
#Region "Pagechanged etc."
		''' <summary>
		''' A new origin changes which places exist, so the place list is rebuilt and, through the
		''' flag, the species list is marked for rebuilding.
		''' </summary>
		Private Sub txtHerkunft_ValueChanged(ByVal Sender As Object) Handles txtHerkunft.ValueChanged
			RefreshOrte()
		End Sub
#End Region
#Region "CheckLists: Arten + Orte"
#Region "Arten-CheckLists: Alle auswählen, Alle keine auswählen"
		Private Sub ArtenAlleWaehlen()
			lstArten.CheckAll()
			' Status text is updated explicitly after checking all species.
			RefreshArtenElementsSelectedItemsText()
		End Sub

		Private Sub ArtenAuswahlAufheben()
			lstArten.UnCheckAll()
			RefreshArtenElementsSelectedItemsText()
		End Sub
#End Region
#Region "Arten-Checklists Orte: Alle auswählen, Alle keine auswählen"

		''' <summary>
		''' Goes through RefreshOrteElementsSelectedItemsText, so checking or unchecking all places
		''' also marks the species list stale.
		''' </summary>
		Private Sub OrteAlleWaehlen()
			lstOrte.CheckAll()
			RefreshOrteElementsSelectedItemsText()
		End Sub

		Private Sub OrteAuswahlAufheben()
			lstOrte.UnCheckAll()
			RefreshOrteElementsSelectedItemsText()
		End Sub
#End Region

		Private Sub lstOrte_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstOrte.ItemCheck
			RefreshOrteElementsSelectedItemsText()
		End Sub

		Private Sub lstArten_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstArten.ItemCheck
			RefreshArtenElementsSelectedItemsText()
		End Sub
#End Region

#Region "Kontextmenü-Aufruf"
		Private Sub OrteEinschraenken()
			' Popup opens at the mouse position, converted to this form's client coordinates
			' because the form is passed as the owner.
			_ContextMenu_Orte.ShowPopup(Me, PointToClient(Cursor.Position))
		End Sub

		Private Sub ArtenEinschraenken()
			_ContextMenu_Arten.ShowPopup(Me, PointToClient(Cursor.Position))
		End Sub
#End Region

#End Region

	End Class
End Namespace
