' Holds the state and derived properties of a control that shows one observation record
' (Beobachtung) together with its child panels Allgemein, Ort, Art, Bemerkungen and
' Fundpunktvorschau. The shared state is the application object _App and the loaded record
' _Beobachtung; most properties read through these and return a neutral value (False, 0 or "")
' when no record is loaded. The permission properties build on each other: Beobachtung_IsNew feeds
' CanEditBeobachtung, which in turn gates CanEditOrtData and CanDeleteBeobachtung. Assigning
' Application clears the init flag and runs InitControl, and the ID_Daten and GUID_Daten setters
' load a record through LoadData. The bookmark members pass through to the user settings under the
' Beobachtung entity, normalising GUIDs with FormatGUID_Std first.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
	''' <summary>
	''' Steuerelement zur Anzeige von Beobachtungsdaten
	''' </summary>
	Partial Public Class Beobachtung
		Inherits Standard.Controls.DevEx.ctlBase

		''' <summary>
		''' Key for this control's stored state: the search form's parent registry name, the undo
		''' entries counted by CanUnDo, and the web tile map setting.
		''' </summary>
		Private Const cRegistryName As String = "UserControls.Beobachtung"

#Region "Events"

		Public Event CopyBeobachtungZusatzData As CopyBeobachtungZusatzDataEventHandler

		''' <summary>
		''' SetWaitDescription setzt die Text in der bwWait-Kontrolle und setzt die bwWait - Description anschliessend auf "" zurück  
		''' </summary>
		''' <remarks>
		''' Triggermethode: zur Anzeige des Vorgangs in der Statusleiste der Anwendung
		''' </remarks>
		Public Event SetWaitDescription As SetWaitDescriptionEventHandler

		Public Event DetailInfosChanged As DetailInfosChangedEventHandler
		Public Event FundpunktChanged As FundpunktChangedEventHandler

#End Region

#Region "Member"

		Private _App As clsApplication
		Private _Beobachtung As clsBeobachtung
		Private _frmSearchOrte As frmSearchOrte
		Private _Fundpunkt As clsFundpunkt

		Private _TimerMapInterval As Integer

#End Region

#Region "Eigenschaften"

		Public ReadOnly Property DescriptionText As String
			Get
				Return _DescriptionText
			End Get
		End Property


		Public ReadOnly Property HeaderText As String
			Get
				Return _HeaderText
			End Get
		End Property


		''' <summary>
		''' Gets the place search form lazily from the application's shared object cache, creating
		''' and registering it there only on first use. The filter settings are reapplied on every
		''' access, so any settings another user of the shared instance left behind are overwritten
		''' with single selection, no outline or regions, and place type filter 0.
		''' </summary>
		Private ReadOnly Property SearchOrte As frmSearchOrte
			Get
				If _frmSearchOrte Is Nothing Then
					If Me.Application.Objects.Exists(clsApplication_Objects.eObjects.Orte) = False Then
						Dim obj As New frmSearchOrte(Me.Application, "", "")
						Me.Application.Objects.AddObject(clsApplication_Objects.eObjects.Orte, obj)
					End If
					_frmSearchOrte = CType(Me.Application.Objects.GetObject(clsApplication_Objects.eObjects.Orte), frmSearchOrte)
				End If

				With _frmSearchOrte
					.Include_Gliederung = False
					.Include_Regionen = False
					.Include_ID_Ortstypen_Set(0)
					.Filter_ID_Ortstypen_Set(0)
					.Filter_Ortstyp_Enabled = True
					.MultiSelect = False
					.ParentRegistryName = cRegistryName
				End With

				Return _frmSearchOrte
			End Get
		End Property


		Public ReadOnly Property Fundpunkt As clsFundpunkt
			Get
				Return _Fundpunkt
			End Get
		End Property


		''' <summary>
		''' The user option decides only for species IDs 146, 159 and 160; every other species
		''' returns False whatever the option says.
		''' </summary>
		Private ReadOnly Property IsShowNachweissicherheit As Boolean
			Get
				Select Case ID_Art
					Case 146, 159, 160
						Return Optionen.ViewControlSettings.IsNachweissicherheit
					Case Else
						Return False
				End Select
			End Get
		End Property


		Public ReadOnly Property ID_Art As Integer
			Get
				' Comes from the Art child panel, not from _Beobachtung, so it follows the species
				' currently chosen in the UI.
				Return Art.ID_Art
			End Get
		End Property


		Public ReadOnly Property ID_Kategorie As clsEnums.eKategorie
			Get
				' Returning Nothing from an enum property yields the enum's zero value.
				If _Beobachtung Is Nothing Then Return Nothing
				Return _Beobachtung.ID_Kategorie
			End Get
		End Property


		Private ReadOnly Property Optionen As clsOptionen
			Get
				Return _App.Optionen
			End Get
		End Property


		Public ReadOnly Property Functions As clsFunctions
			Get
				Return _App.NetObjects.Functions
			End Get
		End Property


		Public ReadOnly Property ExcludeAddIn As Boolean
			Get
				Return Optionen.ViewSettings.IsExcludeAddInData
			End Get
		End Property


		Public ReadOnly Property LastErrorMessage As String
			Get
				' Passes through the last error of the find-spot preview panel.
				Return Fundpunktvorschau.LastErrorMessage
			End Get
		End Property


		Public Property TimerMapInterval As Integer
			Get
				Return _TimerMapInterval
			End Get
			Set(value As Integer)
				_TimerMapInterval = value
			End Set
		End Property


		Public ReadOnly Property GUID_Group As String
			Get
				If _Beobachtung Is Nothing Then Return ""
				Return _Beobachtung.GUID_Group
			End Get
		End Property


		Public ReadOnly Property GUID_Original As String
			Get
				If _Beobachtung Is Nothing Then Return ""
				Return _Beobachtung.GUID_Daten_Original
			End Get
		End Property


		Public ReadOnly Property GUID_Copy As String
			Get
				If _Beobachtung Is Nothing Then Return ""
				Return _Beobachtung.GUID_Daten_Copy
			End Get
		End Property


		''' <summary>
		''' Ermittelt ob eine Beobachtung neu erfasst wird
		''' </summary>
		''' <value>
		''' Rückgabewert =Ja: Beobachtung ist noch nicht erfasst
		''' </value>
		Public ReadOnly Property Beobachtung_IsNew As Boolean
			Get
				' A record counts as new only when it is loaded, its category is not Non and it
				' has no GUID yet. With no record loaded GUID_Daten would be "", which is why the
				' null check must come first.
				If _Beobachtung Is Nothing Then Return False
				If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Non Then Return False
				If GUID_Daten.Trim = "" Then Return True
				Return False
			End Get
		End Property


		Public ReadOnly Property CanCopy As Boolean
			Get
				' Copying needs an unlocked control and a writable database; it does not depend on
				' the edit rights checked in CanEditBeobachtung.
				If Me.IsLocked Then Return False
				If Me._App.CanEditFileDataBase = False Then Return False
				Return True
			End Get
		End Property


		Public ReadOnly Property IsShowWebTileMap As Boolean
			Get
				If Me._App Is Nothing Then Return False
				' The stored text, or the OpenStreetMap enum value as text when no setting exists,
				' goes through CBool. Any non-zero numeric text therefore yields True.
				Return CBool(Me._App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ShowWebTileServer", CStr(enumWebTileServer.OpenStreetMap)))
			End Get
		End Property


		Public ReadOnly Property CanUnDo As Boolean
			Get
				If _UnDo Is Nothing Then Return False
				' Undo entries are counted only under this control's registry name.
				If _UnDo.Count(cRegistryName) = 0 Then Return False
				Return True
			End Get
		End Property


		Public ReadOnly Property ov As clsBeobachtung
			Get
				Return _Beobachtung
			End Get
		End Property


		Public Property IsWriteProtected As Boolean
			Get
				Return _IsWriteProtected
			End Get
			Set(value As Boolean)
				_IsWriteProtected = value
				' Refreshes control enablement at once, so the new protection state shows without
				' reloading.
				RefreshEnabled()
			End Set
		End Property


		Public ReadOnly Property IsLocked As Boolean
			Get
				Return _IsLocked
			End Get
		End Property


		Public ReadOnly Property CanEditOrtData As Boolean
			Get
				If _Beobachtung Is Nothing Then Return False
				If _App.CanEditFileDataBase = False Then Return False
				If CanEditBeobachtung = False Then Return False
				' With a place already assigned, its data may be edited only if it is a base
				' place. With no place assigned a new one can be entered, so the result is True.
				If clsGlobalFunctions.GUID_Empty(Me.GUID_Ort) = False Then
					Return Me.Flag_Basisort
				Else
					Return True
				End If
			End Get
		End Property


		Public ReadOnly Property CanSaveOrt As Boolean
			Get
				If _App.CanEditFileDataBase = False Then Return False
				Return True
			End Get
		End Property


		Public ReadOnly Property CanDeleteBeobachtung As Boolean
			Get
				If _Beobachtung Is Nothing Then Return False
				' For Postgres and ExcecuteSql, deletion is allowed as soon as a record is loaded,
				' skipping the rights and edit checks below. Other database systems need the
				' ModifyData right against the record's owner and also CanEditBeobachtung.
				Select Case _App.Database.DBMS
					Case enumDBMS.Postgres, enumDBMS.ExcecuteSql
						Return True
				End Select
				If Me._App.User.HasRights(clsEnums.eUserRights.ModifyData, _Beobachtung.GUID_User) = False Then Return False
				If CanEditBeobachtung = False Then Return False
				Return True
			End Get
		End Property


		Public ReadOnly Property CanEditBeobachtung As Boolean
			Get
				If _Beobachtung Is Nothing Then Return False
				If _Beobachtung.ID_Kategorie = clsEnums.eKategorie.Non Then Return False
				' Records coming from an add-in or belonging to a group are always read-only here.
				If _Beobachtung.ID_AddIn > 0 Then Return False
				If _Beobachtung.GUID_Group.Trim <> "" Then Return False
				If _App.CanEditFileDataBase = False Then Return False
				' A new record needs only the AddData right. Write protection and lock apply only
				' to existing records, which need ModifyData checked against both owner and
				' origin.
				If Beobachtung_IsNew = True Then
					Return _App.User.HasRights(clsEnums.eUserRights.AddData)
				Else
					If Me.IsWriteProtected = True Then Return False
					If Me.IsLocked = True Then Return False
					Return _App.User.HasRights(clsEnums.eUserRights.ModifyData, _Beobachtung.GUID_User, "", _Beobachtung.GUID_Herkunft)
				End If
			End Get
		End Property


		Public ReadOnly Property NavigationInProgress As Boolean
			Get
				Return _NavigationInProgress
			End Get
		End Property


		Public ReadOnly Property LoadInProgress As Boolean
			Get
				Return _LoadInProgress
			End Get
		End Property


		<System.ComponentModel.Browsable(False)>
		<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
		Public Overloads Property Application As clsApplication
			Get
				Return _App
			End Get
			Set(value As clsApplication)
				' Nothing is ignored, so the current application stays in place.
				If value Is Nothing Then Exit Property
				If Not _App Is Nothing Then
					' Switching to a database at a different path drops the loaded record. The
					' paths are compared ignoring case and surrounding spaces, so the same path
					' keeps the record.
					If _App.Database.DataBasePath.Trim.ToLower <> value.Database.DataBasePath.Trim.ToLower Then _Beobachtung = Nothing
				End If
				_App = value
				' Clearing the flag makes InitControl run again and wire the child panels to the
				' new application.
				_IsInit = False
				InitControl()
			End Set
		End Property


		Public ReadOnly Property GUID_Ort As String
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
		''' Ermittelt/setzt die eineindeutige ID eines Beobachtung
		''' </summary>
		''' <value>
		''' Datensatz ID eines Beobachtung
		''' </value>
		''' <returns>
		''' Datensatz ID eines Beobachtung. Falls kein Datensatz vorhanden, wird 0 zurückgegeben
		''' </returns>
		Public Property ID_Daten As Integer
			Get
				If _Beobachtung Is Nothing Then Return 0
				Return _Beobachtung.ID_Daten
			End Get
			Set(ByVal Value As Integer)
				' Zero is ignored, so the loaded record stays.
				If Value = 0 Then Exit Property

				' Looks up the record's GUID in tblDaten by its numeric ID, and NZ turns a missing
				' row into "". The record loads only when a GUID was found, using the same
				' arguments as the GUID_Daten setter except for the second one, which is False
				' here.
				Dim GUID As String = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", "ID_Daten=" & CStr(Value), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
				If GUID.Trim <> "" Then _
					LoadData(GUID, False, False, 0, 0, 0, 0, "", False, False)
			End Set
		End Property


		Public Property GUID_Daten As String
			Get
				If _Beobachtung Is Nothing Then Return ""
				Return _Beobachtung.GUID_Daten
			End Get

			Set(value As String)
				' A blank GUID is ignored. Otherwise the record loads and focus moves to the date
				' field of the Allgemein panel.
				If value.Trim = "" Then Exit Property
				LoadData(value, True, False, 0, 0, 0, 0, "", False, False)
				Allgemein.SetFocusToDatum()
			End Set
		End Property


		Public Function BookmarkAddList(ByVal BookmarkList As String) As Boolean
			Return _App.User.UserSettings.BookmarksAddText(BookmarkList, clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function BookmarkAdd(ByVal GUID_Daten As String) As Boolean
			Return _App.User.UserSettings.BookmarkAdd(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function BookmarkRemove(ByVal GUID_Daten As String) As Boolean
			Return _App.User.UserSettings.BookmarkRemove(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function BookmarksClear() As Boolean
			Return _App.User.UserSettings.BookmarksClear(clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public ReadOnly Property BookmarkList As String
			Get
				Return _App.User.UserSettings.BookmarksText(clsEnums.eBookmarkEntity.Beobachtung)
			End Get
		End Property


		Public ReadOnly Property BookmarkCountBookmarks As Integer
			Get
				Return _App.User.UserSettings.BookmarksList(clsEnums.eBookmarkEntity.Beobachtung).Count
			End Get
		End Property


		Public Property BookmarkHasBookmark As Boolean
			Get
				If _App Is Nothing Then Return False
				' The current GUID is normalised before the key lookup so the format matches the
				' keys written by BookmarkAdd.
				Return _App.User.UserSettings.BookmarksList(clsEnums.eBookmarkEntity.Beobachtung).ContainsKey(FormatGUID_Std(Me.GUID_Daten))
			End Get
			Set(value As Boolean)
				If _App Is Nothing Then Exit Property
				If value = True Then
					_App.User.UserSettings.BookmarkAdd(FormatGUID_Std(Me.GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
				Else
					_App.User.UserSettings.BookmarkRemove(FormatGUID_Std(Me.GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
				End If
				' Refreshes enablement so bookmark-dependent controls reflect the change.
				RefreshEnabled()
			End Set
		End Property


		''' <summary>
		''' Returns the bookmark after the given GUID in the stored order; PrevBookmark returns the
		''' one before it.
		''' </summary>
		Public Function NextBookmark(ByVal GUID_Daten As String) As String
			Return _App.User.UserSettings.BookmarkNext(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function PrevBookmark(ByVal GUID_Daten As String) As String
			Return _App.User.UserSettings.BookmarkPrev(FormatGUID_Std(GUID_Daten), clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function FirstBookmark() As String
			Return _App.User.UserSettings.BookmarkFirst(clsEnums.eBookmarkEntity.Beobachtung)
		End Function


		Public Function LastBookmark() As String
			Return _App.User.UserSettings.BookmarkLast(clsEnums.eBookmarkEntity.Beobachtung)
		End Function

#End Region

#Region "Initialisierung und Einstellungen"


		Public Sub InitControl()
			' Runs once per assignment of Application, because the Application setter clears
			' _IsInit.
			If _IsInit = True Then Exit Sub

			' Each child panel receives the application before the context menu, column widths and
			' combo contents are built, since those steps follow this assignment.
			Fundpunktvorschau.Application = _App
			Bemerkungen.Application = _App
			Allgemein.Application = _App
			Ort.Application = _App
			Art.Application = _App

			Ort.SetTextfarbeSchreibgeschuetzt()
			CreateContextMenu()
			LadeSpaltenbreite()
			ReLoadCombos()
			RefreshDesign()

			' List item styles for the species panel are set only when the option is enabled.
			If _App.Optionen.Options.IsUseListItemStyles Then Art.SetListItemStyles()

			_LoadInProgress = False
			_IsInit = True
			' Processes pending window messages so the control repaints before returning.
			System.Windows.Forms.Application.DoEvents()
		End Sub


		''' <summary>
		''' Closes any open drop-downs in the three panels that have combos.
		''' </summary>
		Public Sub CloseCombos()
			Allgemein.CloseCombos()
			Ort.CloseCombos()
			Art.CloseCombos()
		End Sub

#End Region

	End Class
End Namespace
