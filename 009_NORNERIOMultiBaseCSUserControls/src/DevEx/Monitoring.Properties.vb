' Holds the state and helpers of the Monitoring control. Cached objects (observation, location,
' monitoring data and the location search dialog) are built on first read and re-bound to the
' current GUIDs on every later read. Coordinates come from a find point if one is set, otherwise
' from the linked location. Edit permission combines the database type, the state of the
' observation, write protection, the lock and the user's rights, and display options are stored in
' the registry under cRegistryName. Record navigation queries tblDaten by ID_Daten order, filtered
' by ID_AddIn and an optional GUID_Ort. InitControl runs once after Application is assigned and
' wires images, the context menu, data maintenance, child controls and the grid.
Option Explicit On 

Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Comparers

Imports Enums = NORNERIO.Standard.BaseClasses.Enums

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking

Imports System.Windows.Forms

Namespace DevEx

Partial Public Class Monitoring
	Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

	''' <summary>
	''' Returns one shared search dialog. It is created and registered in Application.Objects only
	''' when none exists there, then cached in _frmSearchOrte. The With block reapplies the default
	''' options on every read, so an option a caller changes (SearchOrt turns on
	''' IsShowVerknuepfungsmodus) lasts only until the next read of this property.
	''' </summary>
	Private ReadOnly Property SearchOrte As frmSearchOrte
		Get
			If (_frmSearchOrte Is Nothing) Then
				If Not Application.Objects.Exists(clsApplication_Objects.eObjects.frmSearchOrte) Then
					Dim frm As New frmSearchOrte(Application, "", "")
					Application.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchOrte, frm)
				End If
				_frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchOrte), frmSearchOrte)
			End If

			With _frmSearchOrte
				.Include_Gliederung = False
				.Include_Regionen = False
				.Include_Ortstypen = False
				.Include_ID_Ortstypen_Set(0)
				.Filter_ID_Ortstypen_Set(0)
				.Filter_ID_Ortstyp = 0
				.Filter_Ortstyp_Enabled = True
				.MultiSelect = False
				.IsShowVerknuepfungsmodus = False
				.ParentRegistryName = cRegistryName
			End With

			Return _frmSearchOrte
		End Get
	End Property

	''' <summary>
	''' Source order is an explicit find point first, then the linked location, otherwise 0. A set
	''' _Fundpunkt therefore hides the location's coordinates entirely.
	''' </summary>
	Public ReadOnly Property xWGS84 As Double
		Get
			If Not (_Fundpunkt Is Nothing) Then
				Return _Fundpunkt.X
			ElseIf Not GUID_Empty(GUID_Ort) Then
				Return Ort.xWGS84
			End If

			Return 0
		End Get
	End Property

	''' <summary>
	''' Uses the same source order as xWGS84, so X and Y always come from the same source.
	''' </summary>
	Public ReadOnly Property yWGS84 As Double
		Get
			If Not (_Fundpunkt Is Nothing) Then
				Return _Fundpunkt.Y
			ElseIf Not GUID_Empty(GUID_Ort) Then
				Return Ort.yWGS84
			End If

			Return 0
		End Get
	End Property

	Public ReadOnly Property CanShowAnzahlWolf As Boolean
		Get
			Return True
		End Get
	End Property

	''' <summary>
	''' True only for the wolf add-in types listed. DetailModusInt falls back to the map view when
	''' this is False.
	''' </summary>
	Public ReadOnly Property CanShowGenetikWolf As Boolean
		Get
			Select Case ID_AddIn_Daten
				Case eAddInType.MonitoringWolf, eAddInType.MonitoringGenetikWolf,
					 eAddInType.MonitoringRissWolf, eAddInType.MonitoringTotfundWolf,
					 eAddInType.NGSTotfundWolf, eAddInType.WolfBeifang

					Return True
			End Select

			Return False
		End Get
	End Property

	''' <summary>
	''' Stored per cRegistryName under "IsPreserveOrt" as "1" or "0", with "1" as the default when
	''' nothing is stored. The setter writes and raises IsPreserveOrtChanged only when the new value
	''' differs from the stored one.
	''' </summary>
	Public Property IsPreserveOrt As Boolean
		Get
			Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt", "1")
		End Get
		Set
			If (IsPreserveOrt = Value) Then Return

			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsPreserveOrt",
														IIf(Value, "1", "0"))
			RaiseEvent IsPreserveOrtChanged()
		End Set
	End Property

	''' <summary>
	''' Without an application the getter reports True and the setter does nothing. Otherwise the
	''' value is stored like IsPreserveOrt, and an actual change redraws the buttons instead of
	''' raising an event.
	''' </summary>
	Public Property IsShowParameterInfos As Boolean
		Get
			If (_App Is Nothing) Then Return True

			Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName,
															  "IsShowParameterInfos", "1")
		End Get
		Set
			If (_App Is Nothing) Then Return
			If (IsShowParameterInfos = Value) Then Return

			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowParameterInfos",
														IIf(Value, "1", "0"))
			RefreshButtons()
		End Set
	End Property

	''' <summary>
	''' True as soon as any row of the cached _DataTable has ID_Datentyp equal to DNA_Gangart_Wolf,
	''' with a null ID_Datentyp counted as 0. The Beobachtung getter sets _DataTable to Nothing when
	''' the record changes, so this reports False until the table is assigned again.
	''' </summary>
	Private ReadOnly Property HasDataExtented_Wolf_Gangart As Boolean
		Get
			If (_DataTable Is Nothing) Then Return False

			Dim row As DataRow

			For Each row In _DataTable.Rows
				If CInt(NZ(row("ID_Datentyp"), 0)) = eDataTypes.DNA_Gangart_Wolf Then Return True
			Next

			Return False
		End Get
	End Property

	''' <summary>
	''' One instance is kept, but its GUID_Daten and ID_MonitoringTyp are overwritten on every read,
	''' so callers always get it bound to the current record and add-in type.
	''' </summary>
	Private ReadOnly Property MonitoringDaten As clsMonitoringDaten
		Get
			If (_MonitoringDaten Is Nothing) Then _MonitoringDaten = New clsMonitoringDaten(_App)
			With _MonitoringDaten
				.GUID_Daten = GUID_Daten
				.ID_MonitoringTyp = ID_AddIn_Daten
			End With

			Return _MonitoringDaten
		End Get
	End Property

	''' <summary>
	''' The checks run in order and the first failing one returns False. For a new observation only
	''' the Create right decides; write protection and the lock are not checked. For an existing
	''' observation the Change right is checked against the observation's user and origin.
	''' </summary>
	Public ReadOnly Property CanEditBeobachtung As Boolean
		Get
			If (_App Is Nothing) Then Return False

			Select Case _App.Database.DBMS
				' Every database type other than SQL Server, Access included, leaves this property
				' False.
				Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eSQLServer

				Case Else
					Return False

			End Select

			If (Beobachtung Is Nothing) Then
				Return False
			ElseIf Beobachtung.ID_Kategorie = 0 Then
				Return False
			ElseIf Beobachtung.GUID_Group.Trim <> "" Then
				Return False
			ElseIf Not _App.CanEditFileDataBase Then
				Return False
			End If

			If Beobachtung_IsNew Then
				Return _App.User.HasRights(eUserRights.Create, "")
			ElseIf IsWriteProtected Then
				Return False
			ElseIf IsLocked Then
				Return False
			End If

			Return _App.User.HasRights(eUserRights.Change, Beobachtung.GUID_User, "", Beobachtung.GUID_Herkunft)
		End Get
	End Property

	Public ReadOnly Property NavigationInProgress As Boolean
		Get
			Return _NavigationInProgress
		End Get
	End Property

	Public ReadOnly Property GUID_Daten_Last As String
		Get
			Return _GUID_Daten_Last
		End Get
	End Property

	''' <summary>
	''' True only while an observation object exists, is flagged new and has no GUID_Daten yet. Once
	''' the record has a GUID this reports False even if _Beobachtung_New is still set.
	''' </summary>
	Public ReadOnly Property Beobachtung_IsNew As Boolean
		Get
			If (_Beobachtung Is Nothing) Then
				Return False
			ElseIf Not _Beobachtung_New Then
				Return False
			ElseIf GUID_Daten.Trim = "" Then
				Return True
			End If

			Return False
		End Get
	End Property

	Private ReadOnly Property Optionen As clsOptionen
		Get
			Return _App.Optionen
		End Get
	End Property

	Public ReadOnly Property GUID_Ort() As String
		Get
			Return FormatGUID_Std(_GUID_Ort)
		End Get
	End Property

	Public ReadOnly Property Flag_Basisort As Boolean
		Get
			Return _Flag_Basisort
		End Get
	End Property

	''' <summary>
	''' Returns Nothing when there is no record GUID and no new observation is pending. The object
	''' is created once and then re-targeted when GUID_Daten changes; _DataTable is discarded at
	''' that point so its rows cannot belong to the previous record.
	''' </summary>
	Private ReadOnly Property Beobachtung As clsBeobachtung
		Get
			If GUID_Empty(GUID_Daten) AndAlso Not _Beobachtung_New Then
				Return Nothing
			ElseIf _Beobachtung Is Nothing Then
				_Beobachtung = New clsBeobachtung(_App, GUID_Daten)
			ElseIf Not GUID_Equal(_Beobachtung.GUID_Daten, GUID_Daten) Then
				_Beobachtung.GUID_Daten = GUID_Daten
				_DataTable = Nothing
			End If
			' ID_Daten 0 marks a record without a stored ID. Such a record gets the wolf species
			' and the current ID_AddIn as its defaults.
			If _Beobachtung.ID_Daten = 0 Then
				_Beobachtung.ID_Art = eSpecies.Wolf

				_Beobachtung.ID_AddIn = ID_AddIn
			End If

			Return _Beobachtung
		End Get
	End Property

	''' <summary>
	''' Uses the same lazy, re-targeting pattern as Beobachtung. With no GUID_Ort it returns
	''' Nothing, which xWGS84 and HasGeometry test before use.
	''' </summary>
	Public ReadOnly Property Ort As clsOrt
		Get
			If GUID_Empty(GUID_Ort) Then
				Return Nothing
			ElseIf _Ort Is Nothing Then
				_Ort = New clsOrt(_App, GUID_Ort, False)
			ElseIf Not GUID_Equal(_Ort.GUID_Ort, GUID_Ort) Then
				_Ort.GUID_Ort = GUID_Ort
			End If

			Return _Ort
		End Get
	End Property

	''' <summary>
	''' False both when there is no location and when the location has no geometry.
	''' </summary>
	Public ReadOnly Property HasGeometry As Boolean
		Get
			If Not (Ort Is Nothing) Then

				If Ort.Geometry Is Nothing Then
					Return False
				Else
					Return True
				End If
			Else
				Return False
			End If
		End Get
	End Property

	''' <summary>
	''' Assigning Nothing is ignored. InitControl returns at once after its first successful run, so
	''' later assignments only replace _App.
	''' </summary>
	Public Property Application() As clsApplication
		Get
			Return _App
		End Get
		Set(ByVal App As clsApplication)

			If App Is Nothing Then Exit Property

			_App = App

			InitControl()
		End Set
	End Property

	''' <summary>
	''' The setter redraws the buttons and raises the event on every assignment, even when the value
	''' does not change.
	''' </summary>
	Public Property IsWriteProtected() As Boolean
		Get
			Return _IsWriteProtected
		End Get
		Set(ByVal vNewValue As Boolean)

			_IsWriteProtected = vNewValue

			RefreshButtons()

			RaiseEvent IsWriteProtectedChanged()
		End Set
	End Property

	Public ReadOnly Property IsLocked() As Boolean
		Get
			Return _IsLocked
		End Get
	End Property

	Public ReadOnly Property GUID_Daten As String
		Get
			Return FormatGUID_Std(_GUID_Daten)
		End Get
	End Property

	''' <summary>
	''' InitControl copies this value into ID_AddIn_Daten, and all four navigation queries filter on
	''' it.
	''' </summary>
	Public Property ID_AddIn As eAddInType

	Public ReadOnly Property ID_AddIn_Daten As eAddInType
		Get
			Return _ID_AddIn_Daten
		End Get
	End Property

	Public Property DetailModus As eDetailModus
		Get
			Return _DetailModus
		End Get
		Set
			' The field is updated before the application check, so without an application the
			' mode is kept but neither stored nor redrawn.
			If (Value = _DetailModus) Then Return

			_DetailModus = Value
			If (_App Is Nothing) Then Return

			_App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "DetailModus",
														_DetailModus)
			RefreshDesign()
			RefreshMap()
			RefreshDataFundpunkt()
		End Set
	End Property

	''' <summary>
	''' Gives the effective view. A requested genetics or count view becomes MapViewer when it is
	''' not allowed, and any other mode passes through unchanged. For example, GenetikWolf with
	''' ID_AddIn_Daten WolfBeifang stays GenetikWolf, while with an add-in type not in the list it
	''' becomes MapViewer. AnzahlWolf always stays, because CanShowAnzahlWolf is True.
	''' </summary>
	Public ReadOnly Property DetailModusInt As eDetailModus
		Get
			Select Case DetailModus
				Case eDetailModus.GenetikWolf
					If CanShowGenetikWolf = True Then
						Return eDetailModus.GenetikWolf
					Else
						Return eDetailModus.MapViewer
					End If
				Case eDetailModus.AnzahlWolf
					If CanShowAnzahlWolf = True Then
						Return eDetailModus.AnzahlWolf
					Else
						Return eDetailModus.MapViewer
					End If
			End Select

			Return DetailModus
		End Get
	End Property

	'Pages einer ID_Ort
	Public Function GetGUID_Daten_First(GUID_Ort As String) As String
		' Returns the GUID of the record with the lowest ID_Daten for ID_AddIn, limited to
		' GUID_Ort when one is given, or an empty string when no record matches. The Access branch
		' uses IN, the other uses =, with the same single-value subquery.
		Dim filter As String

		If GUID_Empty(GUID_Ort) Then
			filter = "ID_AddIn=" & ID_AddIn
		Else
			filter = "ID_AddIn=" & ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
		End If

		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eAccess
				Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,
															   "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MIN(ID_Daten) FROM tblDaten WHERE " &
															   filter & ")", _App.Database.CommandTimeOut,
															   _App.Database.OLEDBTransaction, True), "").ToString

			Case Else
				Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,
															   "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MIN(ID_Daten) FROM tblDaten WHERE " &
															   filter & ")", _App.Database.CommandTimeOut,
															   _App.Database.OLEDBTransaction, True), "").ToString

		End Select
	End Function

	''' <summary>
	''' Mirrors GetGUID_Daten_First with MAX. GetGUID_Daten_Next uses it as the fallback at the end
	''' of the range.
	''' </summary>
	Public Function GetGUID_Daten_Last(GUID_Ort As String) As String
		Dim filter As String

		If GUID_Empty(GUID_Ort) Then
			filter = "ID_AddIn=" & ID_AddIn
		Else
			filter = "ID_AddIn=" & ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
		End If

		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eAccess
				Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,
															   "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten WHERE " &
															   filter & ")", _App.Database.CommandTimeOut,
															   _App.Database.OLEDBTransaction, True), "").ToString

			Case Else
				Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection,
															   "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MAX(ID_Daten) FROM tblDaten WHERE " &
															   filter & ")", _App.Database.CommandTimeOut,
															   _App.Database.OLEDBTransaction, True), "").ToString

		End Select
	End Function

	''' <summary>
	''' Searches from the control's own GUID_Daten, not from a parameter. Within the filter it takes
	''' the smallest ID_Daten above the current record's ID. For example, with IDs 5, 8 and 12, a
	''' current ID of 8 gives 12. At 12 nothing is found, so it falls back to GetGUID_Daten_Last and
	''' returns 12 again, keeping navigation on the last record instead of returning empty. A
	''' current GUID that is not in tblDaten also ends in this fallback.
	''' </summary>
	Public Function GetGUID_Daten_Next(GUID_Ort As String) As String
		Dim filter_std As String
		Dim sql As String
		Dim Result As String

		If GUID_Empty(GUID_Ort) Then
			filter_std = "ID_AddIn=" & ID_AddIn
		Else
			filter_std = "ID_AddIn=" & ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
		End If

		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eAccess
				sql = "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten,
														  _App.Database.
														  OLEDBConnection, ",", True) &
														   ") AND " &
														  filter_std & ")"

				Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

			Case Else
				sql = "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten,
														  _App.Database.
														  OLEDBConnection, ",", True) &
														   ") AND " &
														   filter_std & ")"

				Result = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

		End Select

		If Result.Trim = "" Then
			'Pages der gleichen GUID_Ort
			Result = GetGUID_Daten_Last(GUID_Ort)
		End If

		Return Result
	End Function

	''' <summary>
	''' Mirrors GetGUID_Daten_Next: it takes the largest ID_Daten below the current one and falls
	''' back to GetGUID_Daten_First. With IDs 5, 8 and 12, a current ID of 8 gives 5, and 5 stays at
	''' 5.
	''' </summary>
	Public Function GetGUID_Daten_Prev(GUID_Ort As String) As String
		Dim GUID_Daten_Prev As String = ""
		Dim filter_prev As String = ""
		Dim sql As String

		If GUID_Empty(GUID_Ort) Then
			filter_prev = "ID_AddIn=" & ID_AddIn
		Else
			filter_prev = "ID_AddIn=" & ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
		End If

		Select Case _App.Database.DBMS
			Case Enums.eDBMS.eAccess
				sql = "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten,
														  _App.Database.
														  OLEDBConnection, ",", True) &
														   ") AND " &
														  filter_prev & ")"

				GUID_Daten_Prev = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

			Case Else
				sql = "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten,
														  _App.Database.
														  OLEDBConnection, ",", True) &
														   ") AND " &
														  filter_prev & ")"

				GUID_Daten_Prev = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sql, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

		End Select

		If GUID_Daten_Prev.Trim = "" Then
			GUID_Daten_Prev = GetGUID_Daten_First(GUID_Ort)
		End If

		Return GUID_Daten_Prev
	End Function

	''' <summary>
	''' Requires _App to be set. _IsInit is set only near the end, so an exception in the steps
	''' before it leaves the control uninitialised and the next Application assignment tries again.
	''' </summary>
	Public Sub InitControl()
		If _IsInit Then Exit Sub

		With _App.NetObjects.RessourcenFiles
			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_RasterAssi).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.geo_format_48xLG)
			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_CoordsCode).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.e_Katalog_8X)
			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_SearchOrt).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.Icon_Monitoring_16x16)
			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_ShowInMap).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.map_16x)
			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_GotoEinzeldatensatz).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.page_copy_6x)

			Kopfschaltflaechen.Knopf(grpAllgemein, cKnopf_AllgemeinMenu).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.dotted_3x)

			Kopfschaltflaechen.Knopf(grpWeitere, cKnopf_Files_Add).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.page_add_6x)
			Kopfschaltflaechen.Knopf(grpWeitere, cKnopf_Files_Select).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.folder_open)
			Kopfschaltflaechen.Knopf(grpWeitere, cKnopf_Files_Zip).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.tarball)

			Kopfschaltflaechen.Knopf(grpDaten, cKnopf_ParameterInfos).ImageOptions.Image = .GetImage(RessourcenFiles.eIcons16.info)
		End With

		CreateContextMenu()

		' Data maintenance needs an open connection. Without one, this step is skipped while the
		' rest of the initialisation still runs.
		If _App.Database.OLEDBConnection IsNot Nothing Then
			CheckDatenpflege()
		End If

		MapViewer.SetApplication(_App, cRegistryName)

		Genetik.Application = _App
		FileViewer.Application = _App
		Anzahl.Application = _App
		Allgemein.Application = _App

		' Clearing both caches makes the Beobachtung and Ort getters build new objects against the
		' new application.
		_Beobachtung = Nothing
		_Ort = Nothing

		' In the shown code ID_AddIn_Daten is set only here, so ID_AddIn must be assigned before
		' Application for CanShowGenetikWolf and MonitoringDaten to see it.
		_ID_AddIn_Daten = ID_AddIn

		With Me.DataGridMonitoring
			.AllowUserEditColumnPositions = False
			.AllowUserResizeColumns = False
			.AllowUserResizeRows = False
			.AllowUserFilterColumns = False
			.ShowRowHeaders = False
			.MultiSelect = False

			.BildlaufSenkrecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Immer
			.BildlaufWaagerecht = NORNERIO.Standard.Controls.DevEx.GridEx.eBildlauf.Aus

			.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
			.ListItemFont = _App.Optionen.ViewSettings.ListItemFont

			.IsCanEditCell = True
			.IsReadOnly = False
		End With

		_IsInit = True

		RefreshDesign()

	End Sub

	''' <summary>
	''' Datenpflege und Korrekturen der Daten
	''' </summary>
	Private Sub CheckDatenpflege()
		' Counts rows in tblMonitoringDaten for each listed Data_2 and Data_1 code, and for
		' ID_Parameter 81 with a positive ID_Referenz. Every count runs even after an earlier one
		' has matched. Any match starts a silent maintenance run.
		Dim Result As Boolean = False

		'Kommentar2: Tierarten Monitoring
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='1'", 0, Nothing, True) > 0 Then
			Result = True
		End If
		'Kommentar2: Aktivitäten Monitoring
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='2'", 0, Nothing, True) > 0 Then
			Result = True
		End If
		'Kommentar2: Umweltfaktoren Monitoring
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='3'", 0, Nothing, True) > 0 Then
			Result = True
		End If

		'Bearbeiter GUID_Benutzer
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='1'", 0, Nothing, True) > 0 Then
			Result = True
		End If
		'Datum Stichprobe
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='2'", 0, Nothing, True) > 0 Then
			Result = True
		End If
		'Kommentar1 Riss
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='3'", 0, Nothing, True) > 0 Then
			Result = True
		End If
		'Raum
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='4'", 0, Nothing, True) > 0 Then
			Result = True
		End If

		'FolgeX
		If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten",
										 "ID_Parameter=81 AND ID_Referenz > 0", 0, Nothing, True) > 0 Then Result = True

		' ClearWorkItems runs before Add and IsDoAllWorkItems is False, so the Monitoring item is
		' the only one processed, with neither progress nor result shown.
		If Result Then
			With New clsDataMaintenance(_App)
				.Eigentuemer = Me
				.IsDoAllWorkItems = False
				.ClearWorkItems()

				.EnabledWorkItems.Add(clsDataMaintenance.eWorkItems.Monitoring)

				.IsShowProgress = False
				.IsShowResult = False

				.DoWork()
			End With
		End If
	End Sub

	''' <summary>
	''' Closes open dropdowns in all three child editors, for example before the control loses focus
	''' or changes record.
	''' </summary>
	Sub CloseCombos()
		Allgemein.CloseCombos()
		Genetik.CloseCombos()
		Anzahl.CloseCombos()
	End Sub

	Public Sub SearchOrt()
		Dim GUID_Ort As String = ""

		' Both checks return before the wait cursor is set, so an early exit leaves the cursor
		' untouched.
		If (_App.Database.OLEDBConnection Is Nothing) Then Exit Sub
		If Not CanEditBeobachtung Then Exit Sub

		Cursor = Cursors.WaitCursor
		UseWaitCursor = True

		With SearchOrte
			.IsShowVerknuepfungsmodus = True

			If .ShowDialog(Me) = DialogResult.OK Then
				' Only a single selected location is used. Cancelling or selecting several leaves
				' GUID_Ort empty, and nothing is changed.
				If (.Selected_GUIDs_Ort.Count = 1) Then
					GUID_Ort = .Selected_GUIDs_Ort.Item(0).ToString()
				End If
			End If
		End With

		If GUID_Ort.Trim <> "" Then
			' Reading SearchOrte again reapplies the default options but leaves Verknuepfungsmodus
			' as chosen in the dialog, because the getter does not set it. A linked copy passes
			' True to Set_GUID_Ort, the normal mode passes False, and linking into the data goes
			' to Set_GUID_Ort_Data.
			Select Case SearchOrte.Verknuepfungsmodus
				'Ort in aktuellem Datensatz verknüpfen
				Case clsEnums.eVerknuepfungsmodus.Verknuepfte_Kopie
					Set_GUID_Ort(GUID_Ort, True)
				Case clsEnums.eVerknuepfungsmodus.Normal
					Set_GUID_Ort(GUID_Ort, False)
				Case clsEnums.eVerknuepfungsmodus.In_Daten_verknuepfen
					Set_GUID_Ort_Data(GUID_Ort)

			End Select
		End If

		Cursor = Cursors.Default
		UseWaitCursor = False

	End Sub

	Public Sub ShowContextMenu_NeueBeobachtung(x As Integer, y As Integer)
		Dim P As New System.Drawing.Point(x, y)

		' PointToClient converts from screen coordinates, so x and y are expected in screen
		' coordinates and the popup opens at that point relative to this control.
		_ContextMenu_AddBeobachtung.ShowPopup(Me, PointToClient(P))
	End Sub

End Class

End Namespace
