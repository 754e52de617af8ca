' Part of the observation list control: it exposes the grid's selection and the observation list
' object, checks edit and delete rights, and sets the control up once. The list object is created
' on first access of Beobachtungen, which also hands its standard fields, all fields and captions
' to the grid. Setting Application clears the cached list so it is rebuilt for the new application
' object, then calls InitControl. InitControl needs _App and runs once: it builds the image lists,
' configures the grid, prepares the filter bar schema and context menu, and restores visible
' columns from the registry. The rights checks run in a fixed order (empty GUID, lock, database
' system, user rights), and each refusal can show a warning dialog.
#Region "Imports"
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base

#End Region

Namespace DevEx

	Partial Public Class Beobachtungen_List
		Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "  Declarations"

#End Region

#Region "  Properties"

		Public ReadOnly Property TrefferText As String
			Get
				Return _TrefferText
			End Get
		End Property

		''' <summary>
		''' Builds one clsBeobachtungData per selected grid row. If nothing is selected, or any of
		''' the sixteen columns read below is missing from the grid, it returns an empty list rather
		''' than a partial one. Null cells become 0 or an empty string through NZ before conversion.
		''' </summary>
		Public ReadOnly Property SelectedListItems As List(Of NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungData)
			Get
				Dim oList As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungData)

				If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return oList

				If GridGroupingControl.Column_Contains("ID_Daten") = False Then Return oList
				If GridGroupingControl.Column_Contains("GUID_Daten") = False Then Return oList
				If GridGroupingControl.Column_Contains("ID_Art") = False Then Return oList
				If GridGroupingControl.Column_Contains("ID_Nachweissicherheit") = False Then Return oList
				If GridGroupingControl.Column_Contains("ID_Qualitaet") = False Then Return oList
				If GridGroupingControl.Column_Contains("Jahr") = False Then Return oList
				If GridGroupingControl.Column_Contains("xWGS84") = False Then Return oList
				If GridGroupingControl.Column_Contains("yWGS84") = False Then Return oList
				If GridGroupingControl.Column_Contains("MTB") = False Then Return oList
				If GridGroupingControl.Column_Contains("Raster") = False Then Return oList
				If GridGroupingControl.Column_Contains("LAEACellCode") = False Then Return oList
				If GridGroupingControl.Column_Contains("LAEARaster") = False Then Return oList
				If GridGroupingControl.Column_Contains("LAEA1CellCode") = False Then Return oList
				If GridGroupingControl.Column_Contains("ID_Toleranz") = False Then Return oList
				If GridGroupingControl.Column_Contains("Art_Deutsch") = False Then Return oList
				If GridGroupingControl.Column_Contains("Art_Wissenschaftlich") = False Then Return oList

				' Selection indexes run from 0 to AnzahlAusgewaehlt - 1; with three rows selected,
				' n takes 0, 1 and 2, and the list gets three entries in that index order.
				For n As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
					Dim oRowView As DataRowView = GridGroupingControl.AusgewaehlteZeile(n)
					' Coordinates are converted with CDbl_DE and the other values with CInt, CDbl
					' or CStr. The argument order follows the clsBeobachtungData constructor, so
					' any change to that constructor must be matched here.
					oList.Add(New clsBeobachtungData(CInt(NZ(oRowView("ID_Daten"), 0)), NZ(oRowView("GUID_Daten"), "").ToString,
													 CInt(NZ(oRowView("ID_Art"), 0)), CInt(NZ(oRowView("ID_Nachweissicherheit"), 0)), CInt(NZ(oRowView("ID_Qualitaet"), 0)), CInt(NZ(oRowView("Jahr"), 0)),
													 CDbl_DE(NZ(oRowView("xWGS84"), 0)), CDbl_DE(NZ(oRowView("yWGS84"), 0)),
													   CDbl(NZ(oRowView("ID_Toleranz"), 0)), CInt(NZ(oRowView("MTB"), 0)), CStr(NZ(oRowView("Raster"), 0)), CInt(NZ(oRowView("LAEACellCode"), 0)), CStr(NZ(oRowView("LAEARaster"), 0)), CInt(NZ(oRowView("LAEA1CellCode"), 0)),
												   CStr(NZ(oRowView("Art_Deutsch"), "")), CStr(NZ(oRowView("Art_Wissenschaftlich"), ""))))
				Next

				Return oList

			End Get
		End Property

		''' <summary>
		''' An SQL query set on this control overrides whatever mode the list object reports.
		''' </summary>
		Public ReadOnly Property FilterModus As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList.eFilterModus
			Get
				If _IsSQLQuery = True Then Return clsBeobachtungenList.eFilterModus.SQL
				Return Beobachtungen.FilterModus
			End Get
		End Property

		Public ReadOnly Property FilterDescription As String
			Get
				Return Beobachtungen.FilterDescription
			End Get
		End Property

		Public ReadOnly Property WhereClause As String
			Get
				Return Beobachtungen.WhereClause
			End Get
		End Property

		Private ReadOnly Property Optionen As NORNERIO.MultiBaseCS.BaseClasses.clsOptionen
			Get
				Return _App.Optionen
			End Get
		End Property

		''' <summary>
		''' Decides whether the current user may edit the observation with the given GUID; with
		''' ShowMessage True, each refusal also shows a warning dialog. An empty or whitespace GUID
		''' means a new observation, so only the BeobachtungNeu right is checked. Trim on Nothing
		''' would throw, so callers must pass a string.
		''' </summary>
		Private Function CanEdit(ByVal GUID_Daten As String, Optional ShowMessage As Boolean = True) As Boolean
			Dim strBerechtigung As String = ""
			Dim oFunc As New clsFunctions

			If GUID_Daten.Trim = "" Then
				If _App.User.HasRights(eUserRights.BeobachtungNeu, "", strBerechtigung, "") = True Then Return True
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", strBerechtigung, _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If


			' A locked item is refused before any rights check, whatever rights the user holds.
			If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung mit Änderungsschutz",
									"Diese Beobachtung besitzt einen Änderungsschutz." & vbCrLf &
									"Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If

			' On PostgreSQL and MySQL an unlocked item is editable without the owner-based rights
			' check below; only other database systems reach it.
			Select Case _App.Database.DBMS
				Case eDBMS.ePostGreSQL
					Return True
				Case eDBMS.eMySQL
					Return True
			End Select


			' GetGUID_User looks up a user GUID for the tblDaten row selected by the formatted
			' GUID, and HasRights receives it together with BeobachtungBearbeitungAlle.
			' strBerechtigung, passed in empty, is the text the refusal dialog shows.
			If _App.User.HasRights(eUserRights.BeobachtungBearbeitungAlle, oFunc.GetGUID_User("tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App), strBerechtigung, "") = True Then
				Return True
			Else
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", strBerechtigung, _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If

		End Function

		''' <summary>
		''' Follows the same sequence as CanEdit for a place: an empty GUID checks OrtNeu, then come
		''' the lock, the database system, and finally OrtBearbeitungAlle with the user GUID found
		''' in tblGeometrie by GUID_Ort.
		''' </summary>
		Private Function CanEditOrt(ByVal GUID_Ort As String, Optional ShowMessage As Boolean = True) As Boolean
			Dim strBerechtigung As String = ""
			Dim oFunc As New clsFunctions

			If GUID_Ort.Trim = "" Then
				If _App.User.HasRights(eUserRights.OrtNeu, "", strBerechtigung, "") = True Then Return True
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", strBerechtigung, _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If


			If _App.NetObjects.LockItems.Item_Locked(GUID_Ort) = True Then
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Ort mit Änderungsschutz",
									"Dieser Ort besitzt einen Änderungsschutz." & vbCrLf &
									"Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If

			Select Case _App.Database.DBMS
				Case eDBMS.ePostGreSQL
					Return True
				Case eDBMS.eMySQL
					Return True
			End Select


			If _App.User.HasRights(eUserRights.OrtBearbeitungAlle, oFunc.GetGUID_User("tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True), _App), strBerechtigung, "") = True Then
				Return True
			Else
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", strBerechtigung, _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If

		End Function

		''' <summary>
		''' Unlike the edit checks, an empty GUID is allowed without any rights check. Lock and
		''' database system are handled as in CanEdit; otherwise BeobachtungLoeschenAlle decides.
		''' Because it is public, callers can test a deletion with or without the dialog.
		''' </summary>
		Public Function CanDelete(GUID_Daten As String, Optional ShowMessage As Boolean = True) As Boolean

			Dim strBerechtigung As String = ""
			Dim oFunc As New clsFunctions

			If GUID_Daten.Trim = "" Then Return True

			If _App.NetObjects.LockItems.Item_Locked(GUID_Daten) = True Then
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung mit Änderungsschutz",
									"Diese Beobachtung besitzt einen Änderungsschutz." & vbCrLf &
									"Sie können die gewählte Aktion daher nicht ausführen.", _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If

			Select Case _App.Database.DBMS
				Case eDBMS.ePostGreSQL
					Return True
				Case eDBMS.eMySQL
					Return True
			End Select


			If _App.User.HasRights(eUserRights.BeobachtungLoeschenAlle, oFunc.GetGUID_User("tblDaten", "GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True), _App), strBerechtigung, "") = True Then
				Return True
			Else
				If ShowMessage = True Then clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", strBerechtigung, _App.Version.AppTitle,
									MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
				Return False
			End If


		End Function

		''' <summary>
		''' Passes through to the list object; reading or setting it creates the list through the
		''' Beobachtungen getter if none exists yet.
		''' </summary>
		Public Property MaxListCount() As Integer
			Get
				Return Beobachtungen.MaxListCount
			End Get
			Set(ByVal Value As Integer)
				Beobachtungen.MaxListCount = Value
			End Set
		End Property

		''' <summary>
		''' Uses the backing field directly, so nothing is created when no list exists yet. After
		''' the list re-enters its bookmarks, the grid is refreshed to show them.
		''' </summary>
		Public Sub LesezeichenAktualisieren()
			If _Beobachtungen Is Nothing Then Return
			_Beobachtungen.LesezeichenEintragen()
			GridGroupingControl.Refresh()
		End Sub

		''' <summary>
		''' Lazily creates the list for the current _App on first access and hands its standard
		''' fields, full field set and captions to the grid once. Later calls return the same
		''' instance until the Application setter clears it.
		''' </summary>
		Public ReadOnly Property Beobachtungen As NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList
			Get
				If _Beobachtungen Is Nothing Then
					_Beobachtungen = New clsBeobachtungenList(_App)
					GridGroupingControl.SetStdColumns(_Beobachtungen.StdFields)
					GridGroupingControl.SetAllColumns(_Beobachtungen.AllFields)
					GridGroupingControl.ColumnCaptions = _Beobachtungen.ColumnCaptions
				End If
				Return _Beobachtungen
			End Get
		End Property

		Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
			Get
				Return _App
			End Get
			Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
				' Nothing is ignored, so the current application and list stay in place.
				If value Is Nothing Then Return

				_App = value

				' Dropping the cached list and column selection makes the next access rebuild them
				' for the new application. InitControl returns early once _IsInit is set, so its
				' setup work runs at most once per control, while the list is still rebuilt
				' lazily.
				_Beobachtungen = Nothing
				_ColSelection = Nothing

				InitControl(True)
				RefreshDesign()
			End Set
		End Property

		''' <summary>
		''' Default property, so ctl("Jahr") returns the grid's values for that field joined with
		''' the separator "|".
		''' </summary>
		Default Public ReadOnly Property Values(ByVal FieldName As String) As String
			Get
				Return GridGroupingControl.Values(FieldName, "|", False)
			End Get
		End Property

		Public ReadOnly Property SelectedValues(ByVal FieldName As String) As String
			Get
				Return GridGroupingControl.SelectedValues(FieldName, "|", False)
			End Get
		End Property

		Public ReadOnly Property SelectedValuesList(ByVal FieldName As String) As List(Of String)
			Get
				Return GridGroupingControl.SelectedValuesList(FieldName)
			End Get
		End Property

		''' <summary>
		''' Reads only the first selected row (index 0), even when several are selected. The field
		''' name is matched without regard to case against GUID_DATEN and GUID_GROUP, whose values
		''' go through FormatGUID_Std; any other field returns its raw text. An unknown field or an
		''' empty selection yields "".
		''' </summary>
		Public ReadOnly Property SelectedValue(ByVal FieldName As String) As String
			Get
				Dim oValue As New System.Text.StringBuilder

				If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Return ""
				If GridGroupingControl.Column_Contains(FieldName) = False Then Return ""

				Select Case FieldName.Trim().ToUpper()
					Case "GUID_DATEN", "GUID_GROUP"
						oValue.Append(FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(0, GridGroupingControl.Column_DataBaseFieldName(FieldName)), "").ToString))
					Case Else
						oValue.Append(NZ(GridGroupingControl.AusgewaehlterWert(0, GridGroupingControl.Column_DataBaseFieldName(FieldName)), "").ToString)
				End Select

				Return oValue.ToString

			End Get
		End Property

		''' <summary>
		''' Without a filter bar the getter returns "" and the setter does nothing. Stored text is
		''' trimmed, so "  Art  " becomes "Art".
		''' </summary>
		Public Property FilterText() As String
			Get
				If _FilterBar Is Nothing = False Then
					Return _FilterBar.FilterText
				Else
					Return ""
				End If
			End Get
			Set(ByVal value As String)
				If _FilterBar Is Nothing = False Then _FilterBar.FilterText = value.Trim
			End Set
		End Property

		Public ReadOnly Property LastQueryString As String
			Get
				If Beobachtungen Is Nothing Then Return ""
				Return Beobachtungen.LastQueryString
			End Get
		End Property

		Public Property AllowMultiSelect() As Boolean
			Get
				Return GridGroupingControl.MultiSelect
			End Get
			Set(ByVal value As Boolean)
				GridGroupingControl.MultiSelect = value
			End Set
		End Property


		''' <summary>
		''' Stores the flag and re-applies filter bar visibility right away.
		''' </summary>
		Public Property CanShowFilterBar() As Boolean
			Get
				Return _CanShowFilterBar
			End Get
			Set(ByVal value As Boolean)
				_CanShowFilterBar = value
				RefreshShowFilterBar()
			End Set
		End Property

		Public ReadOnly Property IsShowFilterBar() As Boolean
			Get
				Return GridGroupingControl.IsShowFilterBar
			End Get
		End Property

		''' <summary>
		''' Always False without an application or in the Client app type. Otherwise the registry
		''' value is read once and cached. The setter updates the cache, writes "1" or "0" back and
		''' redraws, so later reads skip the registry.
		''' </summary>
		Public Property IsShowSQLFilter() As Boolean
			Get
				If _App Is Nothing Then Return False
				If _App.Version.AppType = eAppType.Client Then Return False

				If _IsShowSQLFilterLoaded = False Then
					' The value is stored as "0" or "1", with "0" as the default; CBool turns "1"
					' into True and "0" into False.
					_IsShowSQLFilterCache = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowSQLFilter", "0"))
					_IsShowSQLFilterLoaded = True
				End If

				Return _IsShowSQLFilterCache
			End Get
			Set(ByVal value As Boolean)
				If _App Is Nothing Then Return

				_IsShowSQLFilterCache = value
				_IsShowSQLFilterLoaded = True

				_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowSQLFilter", CStr(IIf(value, "1", "0")))

				RefreshDesign()
			End Set
		End Property

		Public ReadOnly Property ColumnName(ByVal ColIndex As Integer) As String
			Get
				Return GridGroupingControl.SpaltenNamen(ColIndex)
			End Get
		End Property

		Public Property CellValue(ByVal RowIndex As Integer, ByVal ColIndex As Integer) As String
			Get
				Return GridGroupingControl.CellValue(RowIndex, ColIndex)
			End Get
			Set(ByVal value As String)
				GridGroupingControl.CellValue(RowIndex, ColIndex) = value
			End Set
		End Property

		Public Property IsContextMenuEnabled() As Boolean
			Get
				Return _IsContextMenuEnabled
			End Get
			Set(ByVal value As Boolean)
				_IsContextMenuEnabled = value
			End Set
		End Property

		Public ReadOnly Property NumColumns() As Integer
			Get
				Return GridGroupingControl.AllColumns.Count
			End Get
		End Property

		Public ReadOnly Property NumRows() As Integer
			Get
				Return GridGroupingControl.AnzahlZeilen
			End Get
		End Property

		Public ReadOnly Property NumFilteredRows() As Integer
			Get
				Return GridGroupingControl.AnzahlZeilenGefiltert
			End Get
		End Property

		Public ReadOnly Property NumSelected() As Integer
			Get
				Return GridGroupingControl.AnzahlAusgewaehlt
			End Get
		End Property

		''' <summary>
		''' Goes through Beobachtungen, so reading it creates the list when none exists; the count
		''' is cleared on every read before RecordsAll is asked.
		''' </summary>
		Public ReadOnly Property NumRecordsAll() As Integer
			Get
				Beobachtungen.ClearCount()
				Return Beobachtungen.RecordsAll(15, False)
			End Get
		End Property

		Public Sub ColumnSchemaDelete()
			GridGroupingControl.ColumnSchemaDelete()
		End Sub

		Public Sub ColumnSchemaLoad()
			GridGroupingControl.ColumnSchemaLoad()
		End Sub

		Public Sub ColumnSchemaSave()
			GridGroupingControl.ColumnSchemaSave()
		End Sub
		Public Sub ClearFilterBarFilters()
			GridGroupingControl.ClearFilterBarValues()
		End Sub

		''' <summary>
		''' Keeps the hit text in one place: it is stored, copied into the filter bar header if one
		''' exists, and raised as SetDescription. DoEvents lets the form process pending messages,
		''' so the new text can be painted while the caller is still busy.
		''' </summary>
		Private Sub SetTrefferText(ByVal NewTrefferText As String)
			_TrefferText = NewTrefferText
			If _FilterBar Is Nothing = False Then _FilterBar.HeaderDescription = Me.TrefferText
			RaiseEvent SetDescription(Me.TrefferText)
			System.Windows.Forms.Application.DoEvents()

		End Sub

#End Region

#Region "  Initialisierung"
		''' <summary>
		''' Needs _App set and runs only once. _IsInit is set at the very end, so a call that throws
		''' partway is attempted again on the next call. bReset is handed to
		''' SetVisibleFieldsFromRegistry, where True also resets the list.
		''' </summary>
		Public Sub InitControl(bReset As Boolean)
			If _App Is Nothing = True Then Return
			If _IsInit = True Then Return


			' The Client app type shows only the first panel of the main splitter.
			If _App.Version.AppType = eAppType.Client Then
				SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
			End If
			' Each image's index in an ImageList is its position in the order added, so inserting
			' or removing an entry shifts the index of every image after it.
			_ImageList_KategorieIcons = New System.Windows.Forms.ImageList
			With _ImageList_KategorieIcons
				.ImageSize = New Size(19, 16)
				.ColorDepth = ColorDepth.Depth32Bit
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Punkt_palegreen_LimeGreen_19_ID_Kategorie_200_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Rechteck_Ocker_Fill_19_ID_Kategorie_201_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Quadrat_Fill_Ocker_20_ID_Kategorie_202_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Linie_DunkelGrün_Displays_ID_Kategorie_204_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Flaeche_Ocker_20_ID_Kategorie_203_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_NaCheResource_Vorkommen_3Punkte_sw_ID_Kategorie_205_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_Multilinie_Natur_ID_Kategorie_14_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Geometrie_MultiLinie_Natur_ID_Kategorie_15_16x16_19))

				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.MTB_ID_Kategorie_300_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_10km_ID_Kategorie_301_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_1km_ID_Kategorie_302_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_100m_ID_Kategorie_303_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Landschaftseinheit_ID_Kategorie_304_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_305_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_306_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.LAEA_Raster_100m_ID_Kategorie_407_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_400_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.CellID_ID_Kategorie_401_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_402_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_403_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_404_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.LAEA_Raster_10km_ID_Kategorie_405_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.LAEA_Raster_1km_ID_Kategorie_406_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Raster_ID_Kategorie_408_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Punkt_ID_Kategorie_500_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Rechteck_ID_Kategorie_501_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Quadrat_ID_Kategorie_502_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Flaeche_ID_Kategorie_503_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Linie_ID_Kategorie_504_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_NaCheResource_ID_Kategorie_505_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Gruppe_Geometrie_Multilinie_ID_Kategorie_514_16x16_19))

				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Abfrage_2x2_ID_Kategorie_100_16x16_19))
			End With

			_ImageList_Liste = New System.Windows.Forms.ImageList
			With _ImageList_Liste
				.ImageSize = New Size(19, 16)
				.ColorDepth = ColorDepth.Depth32Bit
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.Blume_2_19_ID_Art_16x16_19))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons16.Herr_16_ID_Art_16x16))
				.Images.Add(_App.NetObjects.RessourcenFiles.GetImage(eIcons19.schmetterling_blau_hell_ID_Art_16x16_19))
			End With

			_TrefferText = ""

			' Grid settings are stored in the registry under AppTitle and cRegistryName, the same
			' pair used below for the column list and the filter text.
			With GridGroupingControl
				.AppTitle = _App.Version.AppTitle
				.RegistryName = cRegistryName
				.IsReadOnly = True
				.IsUseAutoColumnWidths = True
				.AllowUserResizeRows = False

				.InternContextmenuOnHeaders_Enabled = True
				.InternContextmenuOnHeaders_ShowColumnSelector = True
				.InternContextmenuOnHeaders_ShowRemoveColumn = True
				.InternContextmenuOnHeaders_ShowColumnSchema = True
				.InternContextmenuOnHeaders_ShowRenameColumn = True

				.SelectionBackColor = _App.System.SelectionColor

				.AlternatingRowColor = _App.System.AlternatingRowColor

				.MinimumColumnWidthsType_Clear()

				.ColumnMinWidth = 40

			End With

			' The filter bar schema and context menu are prepared before the visible columns are
			' restored from the registry.
			InitEditControl()
			ContextMenu_Init()
			SetVisibleFieldsFromRegistry(bReset)

			' The saved FilterText is restored only when a filter bar exists and the app type
			' ranks above Client.
			If _App.Version.AppType > eAppType.Client Then
				If _FilterBar Is Nothing = False Then _FilterBar.FilterText = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "FilterText", "")
			End If

			_IsInit = True

		End Sub

		''' <summary>
		''' Builds the default column list from the standard fields, joined with "|" (for instance
		''' "Art_Deutsch|Jahr|MTB"), and uses it when the registry has no "Columns" entry.
		''' </summary>
		Private Sub SetVisibleFieldsFromRegistry(bReset As Boolean)
			Dim strElement As String
			Dim strList As New System.Text.StringBuilder

			For Each Item As String In Beobachtungen.StdFields
				If strList.ToString() = "" Then
					strList.Append(Item.ToString.Trim)
				Else
					strList.Append("|" & Item.ToString.Trim)
				End If
			Next


			strElement = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", strList.ToString)

			' If none of the stored names is a known field, the default list replaces it. For
			' example, a stored "Alt1|Alt2" with neither name in AllFields falls back to the
			' standard fields.
			If FeldlisteIstBekannt(strElement) = False Then strElement = strList.ToString

			' All fields are hidden first, so only the names in the list end up visible.
			Beobachtungen.SetFieldsVisibleAll(False, False)
			Beobachtungen.SetFieldsVisible(strElement, True, "|", False)

			If bReset = True Then Beobachtungen.Reset()

		End Sub

		''' <summary>
		''' Returns True as soon as any one entry matches a field in AllFields, ignoring case and
		''' surrounding spaces. An empty string, or one made only of "|" and blanks, returns False
		''' because every entry is skipped.
		''' </summary>
		Private Function FeldlisteIstBekannt(ByVal Feldliste As String) As Boolean
			Dim oListe() As String = Feldliste.Split("|"c)
			Dim strElement As String

			For Each strElement In oListe
				If strElement.Trim = "" Then Continue For

				For Each strFeld As String In Beobachtungen.AllFields
					If String.Equals(strFeld.Trim, strElement.Trim, StringComparison.OrdinalIgnoreCase) = True Then Return True
				Next
			Next

			Return False

		End Function

		''' <summary>
		''' Detaches the data source from the grid before resetting the list object.
		''' </summary>
		Public Sub ClearGrid()
			GridGroupingControl.DataSource = Nothing
			Beobachtungen.Reset()
		End Sub

#Region "Initialisierung des Editor-Feldes (Prompt-Text)"

		''' <summary>
		''' Needs a filter bar and runs once; the schema built here is assigned to the filter bar's
		''' editor.
		''' </summary>
		Private Sub InitEditControl()
			If _FilterBar Is Nothing = True Then Return
			If _IsInitEditControl = True Then Return

			Dim oSchema As SqlSchema = clsSqlFilterSchema.Erzeugen()

			BefehleAufnehmen(oSchema)
			BeispieleAufnehmen(oSchema)

			_FilterBar.Schema = oSchema

			_IsInitEditControl = True

		End Sub

		''' <summary>
		''' Adds a schema table named cmd with the caption Befehle, holding three command entries,
		''' each paired with its German description text.
		''' </summary>
		Private Sub BefehleAufnehmen(ByVal Schema As SqlSchema)
			Dim oTab As SqlTabelle

			oTab = Schema.TabelleHinzufuegen("cmd", "Befehle")

			oTab.SpalteHinzufuegen("ShowTables", "Listet alle Tabellen in der Datenbank auf.", "")
			oTab.SpalteHinzufuegen("ShowTable(<TabellenName>)", "Zeigt die Feldstruktur einer Tabelle an.", "")
			oTab.SpalteHinzufuegen("ShowData(<TabellenName>)", "Zeigt die ersten 1.000 Datensätze einer Tabelle an.", "")

		End Sub

#End Region

#End Region

	End Class
End Namespace
