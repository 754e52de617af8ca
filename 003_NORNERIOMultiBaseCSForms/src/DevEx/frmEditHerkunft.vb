' Provides the edit dialog for one Herkunft record, loaded through clsHerkunft by ID_Herkunft when
' the form is shown and written back by Store. Setting Application runs InitForm, which creates
' the header buttons, narrows the form for the Home app type and fills the choice lists, so it
' must happen before the form is shown. RefreshButtons recomputes edit rights after every load,
' save and header click, and drives read-only states and the lock and official header buttons.
' Those buttons trigger SetNewLockStatus or OffiziellUmschalten. _SetzeKopfknoepfe keeps
' programmatic button changes from being handled as clicks, and _DialogResult records whether
' anything was saved until Closing applies it.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.UserControls

Namespace DevEx
Public Class frmEditHerkunft
	''' <summary>
	''' Base key for the saved window state, with ".Home" appended for the Home app type. It is also
	''' handed to the place search dialog as ParentRegistryName.
	''' </summary>
	Const cRegistryName As String = "Forms.frmEditHerkunft"
	Const cErrorSource As String = "NORNERIO.MultiBaseCS.Forms"
	Const cErrorModul As String = "frmEditHerkunft"

	''' <summary>
	''' Design widths of the left group, the gap and the right group. They sum to cEntwurfsbreite =
	''' 462 + 12 + 437 = 911, which InitForm uses as the reference when scaling the client width.
	''' </summary>
	Const cEntwurfsbreiteLinks = 462
	Const cAbstandMitte As Integer = 12
	Const cEntwurfsbreiteRechts = 437
	Const cEntwurfsbreite = cEntwurfsbreiteLinks + cAbstandMitte + cEntwurfsbreiteRechts

	''' <summary>
	''' Placeholder offered as the first entry of the fixed lists. Store turns it back into an empty
	''' string, so it is never written to the record.
	''' </summary>
	Const cKeineAuswahl As String = "- keine Auswahl -"

	Private _App As clsApplication
	''' <summary>
	''' Cached reference to the search dialog, which is shared through Application.Objects rather
	''' than owned by this form.
	''' </summary>
	Private _frmSearchOrte As UserControls.DevEx.frmSearchOrte = Nothing
	Private _Herkunft As clsHerkunft
	''' <summary>
	''' Distinct Erfassungsmethodik values read by FillCombos and offered as entries in RefreshData.
	''' It stays empty for the Home app type.
	''' </summary>
	Private ReadOnly _Erfassungsmethodiken As New List(Of String)
	''' <summary>
	''' Applied as the form's DialogResult on Closing. It becomes OK after any successful Store,
	''' lock change or official change, so a later Cancel still reports OK.
	''' </summary>
	Private _DialogResult As System.Windows.Forms.DialogResult = DialogResult.Cancel

	' variables to share Read only Value among methods.
	Private _CanEdit As Boolean = True
	''' <summary>
	''' Reason why editing is denied, as set by RefreshButtons. txtUntersuchungsgebiet_ButtonClick
	''' reuses it for its message.
	''' </summary>
	Private _KeinRecht As String = ""

	Private _cmdLockStatus As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
	Private _cmdOffiziell As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing
	''' <summary>
	''' True while code changes header button style, Visible or Checked. Kopfschaltflaeche_Click
	''' ignores the Checked and Unchecked events raised meanwhile.
	''' </summary>
	Private _SetzeKopfknoepfe As Boolean = False
	''' <summary>
	''' Client width captured on the first InitForm, so a repeated InitForm scales from the original
	''' width instead of shrinking again.
	''' </summary>
	Private _AusgangsBreite As Integer = 0

	''' <summary>
	''' Record to load on Shown, where 0 means a new record. Store overwrites it with the saved ID,
	''' so the caller can read the new ID after the dialog closes.
	''' </summary>
	Public Property ID_Herkunft As Integer = 0

	' Explorer-Such-Formular mit eingestellten Variablen
	Private ReadOnly Property SearchOrte As UserControls.DevEx.frmSearchOrte
		Get
			' Creates the dialog only if the shared registry does not hold one yet, then keeps a
			' reference to the registered instance.
			If _frmSearchOrte Is Nothing Then
				If Application.Objects.Exists(clsApplication_Objects.eObjects.frmSearchOrte) = False Then
					Dim frmDialog = New UserControls.DevEx.frmSearchOrte(Application, "", "")
					Application.Objects.AddObject(clsApplication_Objects.eObjects.frmSearchOrte, frmDialog)
				End If
				_frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.frmSearchOrte), UserControls.DevEx.frmSearchOrte)
			End If
			' Because the instance is shared, these filter settings are reapplied on every read of
			' the property and not only at creation.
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

	Public Property Application As clsApplication
		Get
			Return _App
		End Get
		Set(value As clsApplication)
			' Every assignment reruns InitForm. Kopfschaltflaechen_Init returns early when the
			' buttons already exist, and _AusgangsBreite keeps the first width, so a repeated
			' assignment does not duplicate buttons or shrink the form further.
			_App = value
			InitForm()
		End Set
	End Property

	Private ReadOnly Property IstGast As Boolean
		Get
			' False when no application is set, so the checks that use this property do not treat
			' a missing application as a guest.
			Return _App IsNot Nothing AndAlso _App.User.UserGroup = clsEnums.eUserGroup.Gast
		End Get
	End Property

	Private Sub InitForm()
		' Nothing can be set up without the application object, because every step below reads
		' from it.
		If _App Is Nothing Then
			Return
		End If
		Kopfschaltflaechen_Init()

		Dim istHome As Boolean = _App.Version.AppType = clsEnums.eAppType.BirdBaseHome
		' The Home app type hides the right group and the gap together, and shows only the left
		' design width plus a 20-pixel margin.
		grpRechts.Visibility = If(istHome, DevExpress.XtraLayout.Utils.LayoutVisibility.Never, DevExpress.XtraLayout.Utils.LayoutVisibility.Always)
		spaceMitte.Visibility = grpRechts.Visibility
		Dim AbstandNachLayout As Integer = 20
		Dim NewClientWidth As Integer = If(istHome, cEntwurfsbreiteLinks + AbstandNachLayout, cEntwurfsbreite)
		If _AusgangsBreite = 0 Then
			_AusgangsBreite = Me.ClientSize.Width
		End If
		' Scales the starting width by the ratio of the wanted design width to the full design
		' width. For example, Home with a starting width of 1822 gives 1822 * 482 / 911 = 964,
		' while other app types keep 1822.
		Me.ClientSize = New System.Drawing.Size(CInt(_AusgangsBreite * NewClientWidth / cEntwurfsbreite), Me.ClientSize.Height)
		' Marks the Kürzel field as mandatory only in the BirdBase edition, which matches the
		' validation in Store.
		KuerzelHervorheben(_App.Version.AppEdition = clsEnums.eAppEdition.BirdBase)
		_cmdDeleteUntersuchungsgebietBild()

		FillCombos()
	End Sub

	Private Sub _cmdDeleteUntersuchungsgebietBild()
		cmdDeleteUntersuchungsgebiet.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DeleteX)
	End Sub

	Private Sub KuerzelHervorheben(Hervorheben As Boolean)
		Pflichtfelder.Kennzeichnen(itemKuerzel, Hervorheben)
	End Sub

#Region "Kopfschaltflächen oben rechts"
	''' <summary>
	''' Legt die Kopfschaltflächen links neben dem Minimieren-Knopf an.
	''' </summary>
	Private Sub Kopfschaltflaechen_Init()
		If _cmdLockStatus IsNot Nothing Then
			Return
		End If
		' Neue Knöpfe erzeugen, jeweils rechts anfügen
		_cmdLockStatus = NeuerKopfknopf("Änderungsschutz", eIcons16.Lock)
		_cmdOffiziell = NeuerKopfknopf("Offizielles Element", eIcons16.Report)
		Me.Root.CustomHeaderButtons.Add(_cmdLockStatus)
		Me.Root.CustomHeaderButtons.Add(_cmdOffiziell)
		AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Click
		AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Click
		AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_NurAnzeige
	End Sub

	''' <summary>
	''' New buttons start invisible as check buttons. RefreshButtons later sets their visibility,
	''' pressed state and style according to rights.
	''' </summary>
	Private Function NeuerKopfknopf(Hinweis As String, Symbol As eIcons16) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
		Dim NeuerKnopf As New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
		With NeuerKnopf
			.Caption = Hinweis
			.ToolTip = Hinweis
			.UseCaption = False
			.UseImage = True
			.Visible = False
			.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
			.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Symbol)
		End With
		Return NeuerKnopf
	End Function
#End Region

	''' <summary>
	''' The Home app type exits before the query, so _Erfassungsmethodiken stays empty and
	''' txtSynchronisation is left unconfigured.
	''' </summary>
	Private Sub FillCombos()
		' Receives the display-member name of the synchronisation dataset, which is passed as the
		' last argument of AddDataTable.
		Dim Erfassungsmethodiken As New List(Of String)

		If _App.Version.AppType = clsEnums.eAppType.BirdBaseHome Then
			Exit Sub
		End If

		Dim SQL As String
		Select Case _App.Database.DBMS
			Case Standard.BaseClasses.Enums.eDBMS.PostgreSQL
				SQL = "SELECT DISTINCT Erfassungsmethodik FROM tblHerkunft WHERE NOT Erfassungsmethodik IS NULL ORDER BY Erfassungsmethodik"
			Case Else
				' Unlike the PostgreSQL query, this one also excludes empty strings.
				' TextauswahlSetzen skips blank entries in either case.
				SQL = "SELECT DISTINCT Erfassungsmethodik FROM tblHerkunft WHERE NOT Erfassungsmethodik IS NULL AND NOT Erfassungsmethodik LIKE '' ORDER BY Erfassungsmethodik"
		End Select

		' A missing dataset or one with no tables simply leaves the methodology list empty. The
		' dataset is disposed once its values have been copied.
		Dim ds As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, 0, False, Nothing, True, 0)
		_Erfassungsmethodiken.Clear()
		If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
			For Each DataRow As DataRow In ds.Tables(0).Rows
				_Erfassungsmethodiken.Add(CStr(clsGlobalFunctions.NZ(DataRow("Erfassungsmethodik"), "")))
			Next
		End If
		ds?.Dispose()

		' Synchronisation auswählen
		Erfassungsmethodiken.Clear()
		Erfassungsmethodiken.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FlagServerAbgleich))
		With txtSynchronisation
			.Type = FilterTextBox.eType.AlleVorgaben
			.OwnerForm = MyBase.ParentForm
			.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FlagServerAbgleich, False, 0, clsEnums.eAddInType.None, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FlagServerAbgleich), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FlagServerAbgleich), Erfassungsmethodiken)
			' Default shown before a record is loaded. Store treats only "1" as the service flag
			' being set.
			.Value = "0"
			.Refresh()
		End With
	End Sub
	Private Sub SichtbarBreiteSetzen()
		' Current item width minus current checkbox width plus the checkbox's best width. For
		' example, an item of 120, a box of 100 and a best width of 80 give 100.
		Dim Width As Integer = itemIsVisible.Width - chkIsVisible.Width + chkIsVisible.CalcBestSize.Width
		' Setting minimum and maximum to the same width pins the item, so the layout neither
		' stretches nor crops the checkbox caption.
		itemIsVisible.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemIsVisible.MinSize = New System.Drawing.Size(Width, 0)
		itemIsVisible.MaxSize = New System.Drawing.Size(Width, 0)
	End Sub

	Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
		MyBase.OnDpiChangedAfterParent(e)
		' Recalculates after a DPI change so the pinned width follows the new scaling.
		SichtbarBreiteSetzen()
	End Sub

	Private Sub OnlineAuskunftSetzen(Wert As Boolean)
		Dim AusfilterWerte As New List(Of String)
		' Sets up the data source only on the first call. Later calls only refresh the control if
		' needed and set its value.
		If txtOnlineAuskunft.DataTable Is Nothing Then
			' Ausfilterwerte auslesen und hinzufügen 
			AusfilterWerte.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FlagOnlineAuskunft))
			With txtOnlineAuskunft
				.Type = FilterTextBox.eType.AlleVorgaben
				.OwnerForm = MyBase.ParentForm
				.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FlagOnlineAuskunft, False, 0, clsEnums.eAddInType.None, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FlagOnlineAuskunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FlagOnlineAuskunft), AusfilterWerte)
			End With
		End If
		If txtOnlineAuskunft.MustRefresh Then
			txtOnlineAuskunft.Refresh()
		End If
		' Stores "1" for true and "2" for false. Store later reads only "1" as true.
		txtOnlineAuskunft.Value = CStr(If(Wert, 1, 2))
	End Sub

	Private Sub frmEditHerkunft_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		' Runs in order: fix the checkbox width, load the record, focus the name field, then reset
		' the result. The reset means a reused form starts from Cancel again.
		SichtbarBreiteSetzen()
		RefreshData()
		txtHerkunft.FocusEditor()
		_DialogResult = DialogResult.Cancel
	End Sub

	Private Sub RefreshData()
		' Always builds a fresh object from ID_Herkunft. ClearData then removes values left over
		' from an earlier record before the new ones are filled in.
		_Herkunft = New clsHerkunft(_App, ID_Herkunft)
		ClearData()
		' Fixed list without free entry. An empty stored value is shown as the placeholder, and a
		' stored value outside the list is still added by TextauswahlSetzen.
		TextauswahlSetzen(txtErfassungstyp, {
			cKeineAuswahl,
			"Wiederholbare Erfassung",
			"Gezielte Erfassung",
			"Zufallsbeobachtungen",
			"Gemischte Datensammlung"},
		 False,
		 If(_Herkunft.Erfassungstyp.Trim = "", cKeineAuswahl, _Herkunft.Erfassungstyp.Trim))
		TextauswahlSetzen(txtArtenspektrum, {
			cKeineAuswahl,
			"vollständig",
			"überwiegend vollständig",
			"unvollständig"},
		 False,
		 If(_Herkunft.Vollstaendigkeit.Trim = "", cKeineAuswahl, _Herkunft.Vollstaendigkeit.Trim))
		' Free entry is allowed here, so earlier methodology values serve only as suggestions.
		TextauswahlSetzen(txtErfassungsmethodik, _Erfassungsmethodiken, True, _Herkunft.Erfassungsmethodik)
		If _Herkunft.ID_Herkunft = 0 Then
			' Neuer Satz soll eingegeben werden!
			BearbeitungTitelSetzen(Root, "Herkunft", "Neue Herkunft", True, "")
			' New records default to visible, and the GUID field shows a label because no GUID
			' exists yet.
			chkIsVisible.Checked = True
			txtGUIDHerkunft.Value = "Neuer Eintrag"
			txtSynchronisation.Value = "0"
		Else
			BearbeitungTitelSetzen(Root, "Herkunft", "Neue Herkunft", False, _Herkunft.Herkunft)
			txtGUIDHerkunft.Value = _Herkunft.GUID_Herkunft
			With _Herkunft
				txtBemerkung.Value = .Bemerkung
				txtHerkunft.Value = .Herkunft
				txtKuerzel.Value = .Kuerzel
				chkIsVisible.Checked = .Flag_Visible
				OnlineAuskunftSetzen(.Flag_OnlineAuskunft)
				txtSynchronisation.Value = CStr(IIf(.Flag_Service, "1", "0"))
				' Extended fields are filled only for app types whose enum value lies above
				' BirdBaseHome. Store and ClearData use the same test.
				If _App.Version.AppType > clsEnums.eAppType.BirdBaseHome Then
					' A count of 0 leaves the field empty, and Store reads an empty field back as
					' 0.
					If .Anzahl > 0 Then
						txtAnzahl.Value = CStr(.Anzahl)
					End If
					txtArten.Value = .Artengruppe
					txtErfassungszeitraum.Value = .Erfassungszeitraum
					txtKontakt.Value = .Kontakt
					' Tag holds the place GUID that Store saves, while Value only shows its
					' Ortsbezeichnung looked up in tblGeometrie.
					txtUntersuchungsgebiet.Tag = _Herkunft.GUID_Ort
					txtUntersuchungsgebiet.Value = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(_Herkunft.GUID_Ort, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), ""))
				End If
			End With
		End If
		RefreshButtons()
	End Sub

	Private Sub RefreshButtons()
		' Called before any record has been loaded, so there is nothing to evaluate yet.
		If _Herkunft Is Nothing Then
			Exit Sub   ' Situation beim Init
		End If

		' Verfügbarkeit ermitteln und speichern.
		Dim canEdit As Boolean
		Dim Grund As String = ""
		canEdit = _Herkunft.CanEdit(Grund)
		' Guests are refused even when the record itself could be edited.
		If canEdit AndAlso IstGast Then
			canEdit = False
			Grund = "Sie besitzen keine Berechtigung, Herkünfte zu bearbeiten."
		End If
		_CanEdit = canEdit
		_KeinRecht = Grund

		' Both fields are always read-only: the GUID is generated, and the place is chosen only
		' through its button dialog.
		txtGUIDHerkunft.IsReadOnly = True
		txtUntersuchungsgebiet.IsReadOnly = True

		Grund = ""
		' The reasons are discarded here. A button that cannot be toggled becomes a push button,
		' whose clicks go to Kopfschaltflaeche_NurAnzeige to explain why.
		KopfknopfUmschaltbar(_cmdLockStatus, AenderungsschutzAenderbar(Grund))
		KopfknopfUmschaltbar(_cmdOffiziell, OffiziellAenderbar(Grund))
		' Both buttons start hidden and unpressed, and the branches below show only the ones that
		' apply.
		KopfknopfSetzen(_cmdLockStatus, False, False)
		KopfknopfSetzen(_cmdOffiziell, False, False)

		' zuerst _Kopfknopf Locked.
		If _Herkunft.IsLocked Then
			' locked, button must look pressed
			KopfknopfSetzen(_cmdLockStatus, True, True)
			Grund = ""
			If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.LockItem, "", Grund, "") Then
				' user has to possibility to turn off lock, show corresponding hint to state unlocked
				KopfknopfHinweis(_cmdLockStatus, "Änderungsschutz aktiv, hier klicken, um den Änderungsschutz auszuschalten")
			Else
				' User hasn't rights to change toggle button, only show locked state.
				KopfknopfHinweis(_cmdLockStatus, "Änderungsschutz aktiv")
			End If
		Else
			' Knopf not pressed
			KopfknopfSetzen(_cmdLockStatus, False, False)
			Grund = ""
			If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.LockItem, "", Grund, "") Then
				' user has to possibility to turn on lock, show corresponding hint
				KopfknopfHinweis(_cmdLockStatus, "Änderungsschutz nicht aktiv, hier klicken, um den Änderungsschutz einzuschalten")

				KopfknopfSetzen(_cmdLockStatus, True, False)
			End If
		End If

		' dann _Kopfknopf Official.
		If _Herkunft.ID_Owner > 0 Then
			'Part is official, owner
			KopfknopfSetzen(_cmdOffiziell, True, True)
			Grund = ""
			If _App.User.HasRights(clsEnums.eUserRights.SetOfficialItem, "", Grund, "") Then
				If _App.UserRights.ID_Owner = _Herkunft.ID_Owner Then
					' user has to possibility to turn off Official, show corresponding hint
					KopfknopfHinweis(_cmdOffiziell, "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.Name) & "), hier klicken, um den Status auszuschalten")
				Else
					KopfknopfHinweis(_cmdOffiziell, "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.Name) & ")")
				End If
			Else
				' User hasn't rights to change toggle button, show info only
				KopfknopfHinweis(_cmdOffiziell, "Offizielles Element (" & _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Owner, CStr(_Herkunft.ID_Owner), clsEnums.eSprache.Name) & ")")
			End If
		Else
			' Part is not official, no knopf visible
			KopfknopfSetzen(_cmdOffiziell, False, False)
			Grund = ""
			' A non-official record shows the button only when the user has an owner and the right
			' to set official items.
			If _App.UserRights.ID_Owner > 0 And _App.User.HasRights(clsEnums.eUserRights.SetOfficialItem, "", Grund, "") Then
				' user has to possibility to turn on official status, show corresponding hint
				KopfknopfHinweis(_cmdOffiziell, "Kein Offizielles Element, hier klicken, um den Status einzuschalten")

				KopfknopfSetzen(_cmdOffiziell, True, False)
			End If
		End If

		' The service flag also needs CanEditFlagService, so it can be read-only while the other
		' fields are editable.
		txtSynchronisation.IsReadOnly = (Not _Herkunft.CanEditFlagService) Or (Not canEdit)
		txtAnzahl.IsReadOnly = Not canEdit
		txtArten.IsReadOnly = Not canEdit
		txtBemerkung.IsReadOnly = Not canEdit
		txtErfassungszeitraum.IsReadOnly = Not canEdit
		txtHerkunft.IsReadOnly = Not canEdit
		txtKontakt.IsReadOnly = Not canEdit
		txtKuerzel.IsReadOnly = Not canEdit
		chkIsVisible.Enabled = canEdit
		txtOnlineAuskunft.IsReadOnly = Not canEdit
		txtArtenspektrum.IsReadOnly = Not canEdit
		txtErfassungsmethodik.IsReadOnly = Not canEdit
		txtErfassungstyp.IsReadOnly = Not canEdit

		cmdDeleteUntersuchungsgebiet.Enabled = canEdit

		FormFooter.OKButtonEnabled = canEdit
		FormFooter.ApplyButtonEnabled = canEdit
		' Passes the reason stored above, with a generic sentence for when no reason was given.
		KeinRechtAnzeigen(canEdit, _KeinRecht, "Sie besitzen keine Berechtigung, diese Herkunft zu bearbeiten.", False)
	End Sub

	Private Sub KopfknopfUmschaltbar(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Umschaltbar As Boolean)
		If Knopf Is Nothing Then
			Exit Sub
		End If
		' Changing the style may raise button events, so the guard flag stays set for the
		' duration.
		_SetzeKopfknoepfe = True
		Knopf.Style = If(Umschaltbar, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton)
		_SetzeKopfknoepfe = False
	End Sub

	''' <summary>
	''' Checks conditions in order and returns the first reason. It refuses when the user has no
	''' owner, lacks the right, or the record belongs to a different owner. For example, a record
	''' with owner 5 and a user with owner 7 give False.
	''' </summary>
	Private Function OffiziellAenderbar(ByRef Grund As String) As Boolean
		Grund = ""
		If _Herkunft Is Nothing Then
			Return False   ' Situation beim Init
		End If
		If _Herkunft.ID_Herkunft = 0 Then
			Grund = "Die Herkunft muss zuerst gespeichert werden."
			Return False
		End If
		If IstGast Then
			Grund = "Sie besitzen keine Berechtigung für diese Aktion."
			Return False
		End If
		If _Herkunft.CanEdit(Grund) = False Then
			Return False
		End If
		' Button Edition nicht gesperrt, Berechtigung da, prüfen, ob Berechtigung für Owner ok.
		If _App.UserRights.ID_Owner = 0 OrElse (Not _App.User.HasRights(clsEnums.eUserRights.SetOfficialItem, "", "", "")) OrElse (_Herkunft.ID_Owner > 0 AndAlso _Herkunft.ID_Owner <> _App.UserRights.ID_Owner) Then
			Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Unlike OffiziellAenderbar, this does not consult CanEdit. The lock can therefore be changed
	''' even when the record's fields cannot be edited.
	''' </summary>
	Private Function AenderungsschutzAenderbar(ByRef Grund As String) As Boolean
		Grund = ""
		If _Herkunft Is Nothing Then
			Return False   ' Situation beim Init
		End If
		If _Herkunft.ID_Herkunft = 0 Then
			Grund = "Die Herkunft muss zuerst gespeichert werden."
			Return False
		End If
		If IstGast Then
			Grund = "Sie besitzen keine Berechtigung für diese Aktion."
			Return False
		End If
		If (Not _App.UserRights.AllowLockItems) OrElse (Not _App.User.HasRights(clsEnums.eUserRights.LockItem, "", "", "")) Then
			Grund = "Sie besitzen keine Berechtigung, den Änderungsschutz zu ändern."
			Return False
		End If
		Return True
	End Function

	Private Sub KopfknopfSetzen(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Sichtbar As Boolean, Gedrueckt As Boolean)

		If Knopf Is Nothing Then
			Exit Sub
		End If
		' Setting Visible and Checked can raise Checked or Unchecked events, which the flag makes
		' Kopfschaltflaeche_Click ignore.
		_SetzeKopfknoepfe = True
		Knopf.Visible = Sichtbar
		Knopf.Checked = Gedrueckt
		_SetzeKopfknoepfe = False
	End Sub

	Private Sub KopfknopfHinweis(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Hinweis As String)
		If Knopf Is Nothing Then
			Exit Sub
		End If
		Knopf.Caption = Hinweis
		Knopf.ToolTip = Hinweis
	End Sub

	Private Sub ClearData()
		txtBemerkung.Value = ""
		txtHerkunft.Value = ""
		txtKuerzel.Value = ""
		chkIsVisible.Checked = False
		' Sets the online information field to "2", meaning false, and configures its data source
		' on the first call.
		OnlineAuskunftSetzen(False)
		txtGUIDHerkunft.Value = ""
		txtSynchronisation.Value = "0"
		If _App.Version.AppType > clsEnums.eAppType.BirdBaseHome Then
			txtAnzahl.Value = ""
			txtArten.Value = ""
			txtErfassungszeitraum.Value = ""
			txtKontakt.Value = ""
			txtArtenspektrum.Value = ""
			txtErfassungsmethodik.Value = ""
			txtErfassungstyp.Value = ""
			txtUntersuchungsgebiet.Value = ""
			txtUntersuchungsgebiet.Tag = ""
		End If
	End Sub

	''' <summary>
	''' Der Wert eines Auswahlfelds, meist Controls.DevEx.FilterTextBox
	''' </summary>
	''' <param name="Auswahl">Auswahlfeld</param>
	Private Function Auswahlwert(Auswahl As FilterTextBox) As String
		' A Nothing value becomes an empty string, and the result is always trimmed.
		Return If(Auswahl.Value?.ToString(), "").Trim
	End Function

	''' <summary>
	''' Comboboxen (fortan: Auswahlfelder) mit Text-Liste füllen und Wert setzen.
	''' </summary>
	''' <param name="Feld">Das Feld, das als Autocomplete-Textfeld gefüllt werden soll, meist Controls.DevEx.FilterTextBox</param>
	''' <param name="Eintraege">Einträge aus der Datenbank oder VBA-Code</param>
	''' <param name="FreieEingabe">Dürfen Einträge frei eingetragen werden?</param>
	''' <param name="Wert">Aktueller Wert bei Edition, kann auch frei sein.</param>
	Private Sub TextauswahlSetzen(Feld As FilterTextBox, Eintraege As IEnumerable(Of String), FreieEingabe As Boolean, Wert As String)
		' Auswahlfeld mit Punkten füllen 
		Dim Datentabelle As New DataTable
		' Entries are deduplicated case-insensitively after trimming. For example, "vollständig"
		' and " Vollständig" give a single row, and blank entries are skipped.
		Dim Erfasst As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
		Dim Anzeigespalten As List(Of String) = {"Wert"}.ToList
		Datentabelle.Columns.Add("Wert", GetType(String))
		For Each Text As String In Eintraege
			If Text.Trim = "" OrElse Erfasst.Contains(Text.Trim) Then
				Continue For
			End If
			Erfasst.Add(Text.Trim)
			Datentabelle.Rows.Add(Text.Trim)
		Next
		' A current value missing from the list is appended, so a stored value that no longer
		' appears among the entries stays displayable.
		If Wert.Trim <> "" AndAlso Not Erfasst.Contains(Wert.Trim) Then
			Datentabelle.Rows.Add(Wert.Trim)
		End If
		With Feld
			.Type = If(FreieEingabe, FilterTextBox.eType.FreieEingabe, FilterTextBox.eType.AlleVorgaben)
			.OwnerForm = MyBase.ParentForm
			.AddDataTable(Datentabelle, "Wert", "Wert", Anzeigespalten)
		End With
		If Feld.MustRefresh Then
			Feld.Refresh()
		End If
		Feld.Value = Wert.Trim
	End Sub

	Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
		' Closing replaces this value with _DialogResult, so the caller still gets OK after an
		' earlier Apply or status change.
		DialogResult = DialogResult.Cancel
		Close()
	End Sub

	Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
		' A failed save keeps the dialog open, and Store has already shown the reason when
		' messages are on.
		If Store(True) = False Then
			Exit Sub
		End If
		DialogResult = DialogResult.OK
		Close()
	End Sub

	Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick
		' After the first save of a new record, the title and GUID switch from new to existing.
		If Store(True) Then
			BearbeitungTitelSetzen(Root, "Herkunft", "Neue Herkunft", False, _Herkunft.Herkunft)
			txtGUIDHerkunft.Value = _Herkunft.GUID_Herkunft
		End If
		' Runs even when the save fails. After a successful first save the ID is no longer 0, so
		' the lock and official buttons can become available.
		RefreshButtons()
	End Sub

	''' <summary>
	''' Folgt den OKButtonClick und den ApplyButtonClick, nicht aber der CancelButtonClick
	''' </summary>
	Private Function Store(ShowMsg As Boolean) As Boolean
		Dim CanStoreErrors As List(Of String)
		Dim Grund As String = ""
		Dim anzahl As Integer = 0

		If IstGast Then
			Grund = "Sie besitzen keine Berechtigung für diese Aktion."
		End If
		' A guest reason already short-circuits the OrElse, so CanEdit is called only for
		' non-guests.
		If Grund <> "" OrElse _Herkunft.CanEdit(Grund) = False Then
			If ShowMsg Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine & Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			End If
			Return False
		End If

		' Speichern versuchen
		With _Herkunft
			Grund = ""
			If txtHerkunft.Value.Trim = "" Then
				Grund = "Es wurde keine Herkunftsbezeichnung angegeben."
			ElseIf _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase AndAlso txtKuerzel.Value.Trim = "" Then
				Grund = "In BirdBase muss ein Kürzel angegeben werden."
			ElseIf _App.Version.AppType > clsEnums.eAppType.BirdBaseHome AndAlso Not AnzahlAusEingabe(anzahl) Then
				Grund = "Die Anzahl Beobachtungen muss eine ganze Zahl ab 0 sein."
			End If
			If Grund <> "" Then
				If ShowMsg Then
					clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten können nicht gespeichert werden:" & vbNewLine & vbNewLine & Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
				End If
				Return False
			End If
			.Herkunft = txtHerkunft.Value.Trim
			.Bemerkung = txtBemerkung.Value.Trim
			.Flag_Visible = chkIsVisible.Checked
			.Kuerzel = txtKuerzel.Value.Trim
			' Only the value "1" sets the service flag, and any other or missing value clears it.
			.Flag_Service = If(txtSynchronisation.Value?.ToString(), "").Trim = "1"

			If _App.Version.AppType > clsEnums.eAppType.BirdBaseHome Then
				.Kontakt = txtKontakt.Value.Trim
				' Taken from Tag rather than Value, and empty after
				' cmdDeleteUntersuchungsgebiet_Click.
				.GUID_Ort = If(txtUntersuchungsgebiet.Tag?.ToString(), "").Trim
				.Artengruppe = txtArten.Value.Trim
				.Erfassungsmethodik = Auswahlwert(txtErfassungsmethodik)
				.Erfassungszeitraum = txtErfassungszeitraum.Value.Trim
				.Anzahl = anzahl
				.Flag_OnlineAuskunft = CStr(txtOnlineAuskunft.Value) = CStr(1)
				' The placeholder is written as an empty string, which RefreshData turns back into
				' the placeholder.
				If Auswahlwert(txtErfassungstyp) = cKeineAuswahl Then
					.Erfassungstyp = ""
				Else
					.Erfassungstyp = Auswahlwert(txtErfassungstyp)
				End If
				If Auswahlwert(txtArtenspektrum) = cKeineAuswahl Then
					.Vollstaendigkeit = ""
				Else
					.Vollstaendigkeit = Auswahlwert(txtArtenspektrum)
				End If
			End If
			' The record's own Store is called with messages off. Its errors come back through
			' LastCanStoreErrors and are shown here.
			If .Store(False) Then
				ID_Herkunft = .ID_Herkunft
				_DialogResult = DialogResult.OK
				Return True
			Else
				CanStoreErrors = .LastCanStoreErrors
				If ShowMsg Then
					If CanStoreErrors.Count > 0 Then
						clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", clsGlobalFunctions.StringListToString(CanStoreErrors, "Die Daten konnten nicht gespeichert werden:", "", True, "", vbCrLf), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
					Else
						clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht gespeichert", "Die Daten konnten nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
					End If
				End If
			End If
		End With
		Return False
	End Function

	''' <summary>
	''' An empty field is valid and gives 0. NumberStyles.None rejects signs and separators, so "12"
	''' passes while "-3" or "1.000" fail. TryParse leaves Anzahl at 0 on failure.
	''' </summary>
	Private Function AnzahlAusEingabe(ByRef Anzahl As Integer) As Boolean
		Dim s As String = txtAnzahl.Value.Trim
		Anzahl = 0
		If s = "" Then
			Return True
		Else
			Return Integer.TryParse(s, Globalization.NumberStyles.None, Globalization.CultureInfo.CurrentCulture, Anzahl)
		End If
	End Function

	''' <summary>
	''' Den Status des Änderungsschutzes neu setzen, NewStatus = false => Löschen, = true  Setzen
	''' </summary>
	Private Sub SetNewLockStatus(NewStatus As Boolean)
		Dim LockLoeschen As Boolean = False

		' Each early exit calls RefreshButtons to restore the button's pressed state after the
		' click.
		If _Herkunft Is Nothing Then
			RefreshButtons()
			Exit Sub
		End If

		' The direction comes from the current IsLocked. True here means the record is unlocked,
		' and the lock dialog below will set a lock.
		LockLoeschen = Not _Herkunft.IsLocked

		If clsGlobalFunctions.GUID_Empty(_Herkunft.GUID_Herkunft) Then
			RefreshButtons()
			Exit Sub
		End If

		If _Herkunft.ID_Herkunft = 0 Then
			RefreshButtons()
			Exit Sub
		End If

		If Not _App.UserRights.AllowLockItems OrElse Not _App.User.HasRights(clsEnums.eUserRights.LockItem, "", "", "") Then
			RefreshButtons()
			Exit Sub
		End If

		If LockLoeschen Then
			' Editable input is saved before the lock dialog opens, with user consent. Declining
			' or a failed save aborts the lock change.
			If _CanEdit Then
				' Daten speichern
				If clsTaskDialog.ZeigeMeldung(Nothing, "Eingaben speichern?", "Ihre Eingaben werden vorher gespeichert. Fortfahren?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
					RefreshButtons()
					Exit Sub
				End If
				If Store(True) = False Then
					RefreshButtons()
					Exit Sub
				End If
			End If

			' Dialog zum Hinzufügen oder Ändern des Schutzes aufrufen
			Using LockForm As New frmEditLockStatus
				With LockForm
					.Application = _App
					.ID_Entity = clsEnums.eLockEntity.Herkunft
					.GUIDs_Clear()
					.GUID_Add(_Herkunft.GUID_Herkunft)
					' Only OK from the lock dialog marks the result as changed.
					If LockForm.ShowDialog(Me) = DialogResult.OK Then
						_DialogResult = DialogResult.OK
					End If
				End With
			End Using
		Else
			If clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz ausschalten?", "Möchten Sie den Änderungsschutz für diese Herkunft wirklich ausschalten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> DialogResult.Yes Then
				RefreshButtons()
				Exit Sub
			End If

			' Lock löschen
			UseWaitCursor = True
			Try
				_App.NetObjects.LockItems.Item_Delete(_Herkunft.GUID_Herkunft)
			Finally
				UseWaitCursor = False
			End Try
			_DialogResult = DialogResult.OK
		End If

		RefreshButtons()
	End Sub

	''' <summary>
	''' Offiziellen Status speichern
	''' </summary>
	Private Sub OffiziellUmschalten()
		Dim NewState As Integer
		Dim Grund As String = ""

		If _Herkunft Is Nothing Then
			RefreshButtons()
			Exit Sub
		End If

		If clsGlobalFunctions.GUID_Empty(_Herkunft.GUID_Herkunft) Then
			RefreshButtons()
			Exit Sub
		End If

		If _Herkunft.ID_Herkunft = 0 Then
			RefreshButtons()
			Exit Sub
		End If

		' Kann die Herkunft überhaupt bearbeitet werden?
		If Not _Herkunft.CanEdit(Grund) Then
			RefreshButtons()
			clsTaskDialog.ZeigeMeldung(Nothing, "Bearbeitung nicht möglich", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If

		If OffiziellAenderbar(Grund) Then
			' Status togglen zu 0 oder Owner
			NewState = If(_Herkunft.ID_Owner = 0, _App.UserRights.ID_Owner, 0)
			If _Herkunft.OffiziellSpeichern(NewState) Then
				_DialogResult = DialogResult.OK
			Else
				clsTaskDialog.ZeigeMeldung(Nothing, "Status nicht gespeichert", "Der Status konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			End If
		Else
			' A refusal without a reason shows no message.
			If Grund <> "" Then
				clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			End If
		End If
		RefreshButtons()
	End Sub

	''' <summary>
	''' Eine der Kopfschaltflächen wurde angeklickt, Status ändern
	''' </summary>
	Private Sub Kopfschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
		' Events raised by code in KopfknopfSetzen or KopfknopfUmschaltbar are not user clicks.
		If _SetzeKopfknoepfe Then
			Exit Sub
		End If
		If e Is Nothing OrElse e.Button Is Nothing Then
			Exit Sub
		End If
		If e.Button Is _cmdLockStatus Then
			SetNewLockStatus(Not _Herkunft.IsLocked)
		ElseIf e.Button Is _cmdOffiziell Then
			OffiziellUmschalten()
		End If
		' The refresh is deferred for both header buttons, whichever outcome the action had.
		If e.Button Is _cmdLockStatus OrElse e.Button Is _cmdOffiziell Then
			KopfknoepfeNachKlickSetzen()
		End If
	End Sub

	''' <summary>
	''' Die Kopfschaltflächen nur als Hinweis anzeigen, reagiert nur auf CustomButtonClick
	''' </summary>
	Private Sub Kopfschaltflaeche_NurAnzeige(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
		Dim Grund As String = ""
		If e Is Nothing OrElse e.Button Is Nothing Then
			Exit Sub
		End If
		' Only push-style buttons, meaning status not changeable, are handled here to explain why.
		' Check-style clicks go through Kopfschaltflaeche_Click instead.
		If e.Button Is _cmdOffiziell AndAlso _cmdOffiziell.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
			OffiziellAenderbar(Grund)
		ElseIf e.Button Is _cmdLockStatus AndAlso _cmdLockStatus.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
			AenderungsschutzAenderbar(Grund)
		Else
			Exit Sub
		End If
		If Grund <> "" Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
		End If
	End Sub

	Private Sub KopfknoepfeNachKlickSetzen()
		' BeginInvoke needs a live window handle, so a closed or not yet created form is skipped.
		If IsDisposed OrElse Not IsHandleCreated Then
			Exit Sub
		End If

		' BeginInvoke muss sein, sonst geht es schief, ohne Invoke geht es auch, aber nicht immer.
		BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
	End Sub

	Private Sub txtUntersuchungsgebiet_ButtonClick(Sender As Object) Handles txtUntersuchungsgebiet.ButtonClick
		' The place can only be changed through this dialog, so the edit right is checked here
		' instead of through the field's read-only state.
		If Not _CanEdit Then
			clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", If(_KeinRecht.Trim <> "", _KeinRecht, "Sie besitzen keine Berechtigung, diese Herkunft zu bearbeiten."), _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
			Exit Sub
		End If
		With SearchOrte
			' Cancel or an empty selection leaves the current place unchanged.
			If .ShowDialog(Me) = DialogResult.OK AndAlso SearchOrte.Selected_GUID_Ort.Trim <> "" Then
				' gewählten Ort anzeigen
				txtUntersuchungsgebiet.Tag = SearchOrte.Selected_GUID_Ort
				txtUntersuchungsgebiet.Value = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & clsGlobalFunctions.FormatGUID(SearchOrte.Selected_GUID_Ort, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True), ""))
			End If
		End With
	End Sub

	Private Sub cmdDeleteUntersuchungsgebiet_Click(sender As Object, e As EventArgs) Handles cmdDeleteUntersuchungsgebiet.Click
		' Clears the GUID and its display together, so Store saves an empty GUID_Ort.
		txtUntersuchungsgebiet.Tag = ""
		txtUntersuchungsgebiet.Value = ""
	End Sub

	Private Sub frmEditHerkunft_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		' Replaces whatever DialogResult the footer buttons set with the value accumulated by
		' saves and status changes.
		Me.DialogResult = _DialogResult
		If _App IsNot Nothing Then
			_App.NetObjects.Controls.SaveFormStatus(Me, _App.Version.AppTitle, GroesseRegistryName)
		End If
	End Sub

	Private Sub frmEditHerkunft_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
		If _App Is Nothing Then
			Exit Sub
		End If
		' Restores the saved size and position, and falls back to the current size centered on
		' screen.
		_App.NetObjects.Controls.RestoreFormStatus(Me, _App.Version.AppTitle, GroesseRegistryName, Me.Width, Me.Height, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
	End Sub

	Private ReadOnly Property GroesseRegistryName As String
		Get
			' The Home app type uses its own key because InitForm gives it a narrower width.
			If _App IsNot Nothing AndAlso _App.Version.AppType = clsEnums.eAppType.BirdBaseHome Then
				Return cRegistryName & ".Home"
			Else
				Return cRegistryName
			End If
		End Get
	End Property

End Class
End Namespace
