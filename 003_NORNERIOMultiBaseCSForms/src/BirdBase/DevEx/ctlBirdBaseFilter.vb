' Provides a filter panel that gathers search criteria for ringing and recovery records and turns
' them into one SQL condition string, which it hands out through the SetFilter event. Init fills
' the fixed choice lists and restores two checkbox settings, then calls RefreshForm. RefreshForm
' loads every lookup box through CheckCombo, then refills the centre list and the ring-series
' list, which depends on the centre and on the centre type. DoSetFilter can be started by a header
' button, by cmdSetFilter2 or by Ctrl+Enter; it calls GetFilter, which turns each field that
' differs from its "no choice" value into one condition. The Application property must be assigned
' before Init, because almost every member reads lookup data, settings and the database through
' it.
Imports System.Text

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.MultiBaseCS.Interfaces

Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars.Docking2010

Namespace BirdBase.DevEx
''' <summary>
''' The filter state lives entirely in the designer controls. The only extra state is the place GUID
''' and region GUID kept in the Tag of txtReferenzort and txtAdministrativeEinheit, and the cached
''' place search dialog.
''' </summary>
Public Class ctlBirdBaseFilter

#Region "Initialisierung"

  ' Einstellungen fuer das Formular
  Private Const cRegistryName As String = "Forms.BirdBase.ctlBirdBaseFilter"

  ' GUIDs für besondere Listeneinträge
  Private Const cID_Modul As Integer = 14
  ''' <summary>
  ''' Value given to the "K.A." row of the ring-series list, and to the "R.U." row on the next line.
  ''' FillRingserien adds both rows only when bKeineZuordnung is set. GetFilter reads
  ''' txtRingserie.Text, not its value, so the condition built for these rows uses the displayed
  ''' text.
  ''' </summary>
  Private Const cGUID_KA As String = "903F3F7B-AB07-426F-B102-3ABD8DC4EFF7"
  Private Const cGUID_RU As String = "DBB49996-EDA6-4C23-8571-23B5A268BB38"

  ' Fundtypen
  Private Enum eFundtypGrob
    Alle = 1
    NurBeringungen = 2
    NurWiederfunde = 3
  End Enum

  ' Zentralentypenfilter
  Private Enum eZentralenTyp
    Alle = 1
    NurHeimat = 2
    NurAusland = 3
  End Enum

  ''' <summary>
  ''' Ids of the two header buttons created in KopfschaltflaechenEinrichten.
  ''' grpNummern_CustomButtonClick compares Kopfschaltflaechen.KennungVon against these ids, so both
  ''' places must use the same strings.
  ''' </summary>
  Private Const cKnopfSetzen As String = "Filter.Setzen"
  Private Const cKnopfLoeschen As String = "Filter.Loeschen"

  ''' <summary>
  ''' Cache behind SearchOrte. It stays Nothing until the place search button is first used.
  ''' </summary>
  Private _frmSearchOrte As frmSearchOrte = Nothing

  ''' <summary>
  ''' Raised only by DoSetFilter, carrying GetFilter's result. When no criterion was set, the
  ''' handler still receives an empty string, after the warning dialog has been shown.
  ''' </summary>
  Public Event SetFilter(ByVal QueryText As String)

  ''' <summary>
  ''' Hit-count text shown in lblTreffer. The setter trims the value, so callers must not pass
  ''' Nothing, because Trim is called on it.
  ''' </summary>
  Public Property TrefferText As String
    Get
      Return (lblTreffer.Text)
    End Get
    Set(ByVal value As String)
      lblTreffer.Text = value.Trim
    End Set
  End Property

  ''' <summary>
  ''' Looks up the shared place search dialog in Application.Objects and creates and registers it on
  ''' first use, so one instance is reused across the application. The field then caches it. The
  ''' options below are applied again on every access, so whatever another user of the shared
  ''' instance changed, this control always opens it with regions and place types shown, place types
  ''' limited to "28,29", and single selection.
  ''' </summary>
  Private ReadOnly Property SearchOrte As frmSearchOrte
    Get
      If _frmSearchOrte Is Nothing Then
        If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchOrte) = False Then
          Dim frmSearchOrte As New frmSearchOrte(Application, "", "")
          Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchOrte, frmSearchOrte)
        End If

        _frmSearchOrte = CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchOrte), frmSearchOrte)
      End If

      With _frmSearchOrte
        .Include_Regionen = True
        .Include_Ortstypen = True
        .Include_Gliederung = False
        .Include_ID_Ortstypen_Set("28,29")
        .Filter_ID_Ortstypen_Set("28,29")
        .MultiSelect = False
        .Filter_Ortstyp_Enabled = True

        .ParentRegistryName = cRegistryName
      End With

      Return (_frmSearchOrte)
    End Get
  End Property


  ''' <summary>
  ''' Same lookup-or-create pattern for the region search dialog. There is no local cache field, so
  ''' the registry is asked on every access, and no options are set on the dialog.
  ''' </summary>
  Private ReadOnly Property SearchRegionen As frmSearchRegion
    Get
      If Application.Objects.Exists(clsApplication_Objects.eObjects.SearchRegion) = False Then
        Dim frmRegionSuche As New frmSearchRegion(Application)
        Application.Objects.AddObject(clsApplication_Objects.eObjects.SearchRegion, frmRegionSuche)
      End If

      Return (CType(Application.Objects.GetObject(clsApplication_Objects.eObjects.SearchRegion), frmSearchRegion))
    End Get
  End Property

  ''' <summary>
  ''' Owning application object. Init and the two checkbox handlers exit quietly while it is
  ''' Nothing, but every other member dereferences it directly, so it must be assigned before Init
  ''' or any user action.
  ''' </summary>
  Public Property Application As clsApplication = Nothing

#End Region

#Region "Hilfsroutinen"

  ''' <summary>
  ''' Reads a filter box's value as text. A missing box or a Nothing value gives "". CheckCombo
  ''' turns "" into its default ("0" or the empty GUID), and GetFilter treats "0" and empty GUIDs as
  ''' "no filter".
  ''' </summary>
  Private Shared Function Wert(ByVal Feld As FilterTextBox) As String
    If Feld Is Nothing OrElse Feld.Value Is Nothing Then Return ""

    Return (Feld.Value.ToString)
  End Function

#End Region

#Region "Kopfschaltflächen"

  ''' <summary>
  ''' Adds the "set filter" and "clear all" buttons to the grpNummern header, with the ids that
  ''' grpNummern_CustomButtonClick dispatches on.
  ''' </summary>
  Private Sub KopfschaltflaechenEinrichten()
    Kopfschaltflaechen.Anlegen(grpNummern, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Query), "Filter setzen und Liste anzeigen", cKnopfSetzen)
    Kopfschaltflaechen.Anlegen(grpNummern, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.Form_DeleteContent), "Alle Filtereinstellungen loeschen", cKnopfLoeschen)
  End Sub

#End Region

#Region "Initialisierung"

  ''' <summary>
  ''' Reloads the lookup lists while keeping the chosen values of the CheckCombo boxes. Like
  ''' RefreshForm, it resets the centre to none and rebuilds the series list.
  ''' </summary>
  Public Sub ResetOptionen()
    RefreshForm()
  End Sub


  ''' <summary>
  ''' Runs only once Application is set. The order matters: the fixed lists and placeholders are set
  ''' before RefreshForm, because FillZentralen and FillRingserien read txtZentralenTyp.Value.
  ''' Setting the checkboxes fires their CheckedChanged handlers, which write the just-read values
  ''' straight back to the registry.
  ''' </summary>
  Public Sub Init()
    If Application Is Nothing Then Exit Sub

    KopfschaltflaechenEinrichten()

    ' Zentralentyp
    With txtZentralenTyp
      ' Items are added in the order Alle, NurAusland, NurHeimat, so the list order differs from
      ' the enum values 1, 3, 2. Code must compare on Value, never on position.
      .Clear()
      .AddItem(eZentralenTyp.Alle, "Alle Zentralen", "", Nothing)
      .AddItem(eZentralenTyp.NurAusland, "Nur ausländische Zentralen", "", Nothing)
      .AddItem(eZentralenTyp.NurHeimat, "Nur Heimatzentralen", "", Nothing)
      ' Starts on the entry with value 1, so no centre restriction applies.
      .Value = eFundtypGrob.Alle
    End With

    ' Grober Fundtyp
    With txtFundtyp
      .Clear()
      .AddItem(eFundtypGrob.Alle, "Alle Beobachtungen", "", Nothing)
      .AddItem(eFundtypGrob.NurBeringungen, "Nur Beringungen", "", Nothing)
      .AddItem(eFundtypGrob.NurWiederfunde, "Nur Wiederfunde", "", Nothing)
      .Value = eFundtypGrob.Alle
    End With

    ' Referenzort
    With txtReferenzort
      ' The placeholder text alone never filters. GetFilter only looks at Tag, which stays Nothing
      ' until a place is picked in the dialog.
      .Value = "- keine Auswahl -"
      .Tag = Nothing
    End With

    ' Administrative Einheit
    With txtAdministrativeEinheit
      .Value = "- keine Auswahl -"
      .Tag = Nothing
    End With

    ' The stored strings "1" and "0" convert through CBool to True and False. The default "0"
    ' leaves both options off when nothing has been saved yet.
    chkExpandRingnummern.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ExpandRingnummern", "0"))
    chkSearchAliasRingnummern.Checked = CBool(Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "SearchAliasRingnummern", "0"))

    RefreshForm()
  End Sub

#End Region

#Region "Aktualisierung"

  ''' <summary>
  ''' Closes the drop-down of each lookup box that CheckCombo fills. It runs before the lists are
  ''' rebuilt in RefreshForm and before GetFilter reads the values in DoSetFilter.
  ''' </summary>
  Public Sub CloseCombos()
    txtArt.ClosePopup(False)
    txtBeringer.ClosePopup(False)
    txtHerkunft.ClosePopup(False)
    txtSonderkennzeichenArt.ClosePopup(False)
    txtSonderkennzeichenInhalt.ClosePopup(False)
    txtFundTypDetail.ClosePopup(False)
    txtFundursache.ClosePopup(False)
    txtFundzustand.ClosePopup(False)
    txtErrorCode.ClosePopup(False)
  End Sub


  ''' <summary>
  ''' Passes each box's current value back into CheckCombo, so a selection survives the reload even
  ''' when the underlying table is rebuilt. FillZentralen then resets the centre to the empty GUID
  ''' and empties the series box, and FillRingserien rebuilds the series list for that state.
  ''' </summary>
  Public Sub RefreshForm()
    CloseCombos()

    CheckCombo(txtArt, Wert(txtArt))
    CheckCombo(txtBeringer, Wert(txtBeringer))
    CheckCombo(txtHerkunft, Wert(txtHerkunft))
    CheckCombo(txtSonderkennzeichenArt, Wert(txtSonderkennzeichenArt))
    CheckCombo(txtSonderkennzeichenInhalt, Wert(txtSonderkennzeichenInhalt))
    CheckCombo(txtFundTypDetail, Wert(txtFundTypDetail))
    CheckCombo(txtFundursache, Wert(txtFundursache))
    CheckCombo(txtFundzustand, Wert(txtFundzustand))
    CheckCombo(txtErrorCode, Wert(txtErrorCode))

    FillZentralen()
    FillRingserien()
  End Sub

#End Region

#Region "Auswahltabellen"

  ''' <summary>
  ''' Dispatches on object identity with Is; a control matched by no branch is left untouched. Each
  ''' branch follows one pattern: default an empty value, build the box's table if it is missing
  ''' (some branches also rebuild when the cache is stale), otherwise call ClearValues, then ask
  ''' AddValue for sValue when ContainsValue misses it, refresh, and set the value. Example:
  ''' ClearFilters passes "0" for txtFundursache; the existing table is cleared of added values, "0"
  ''' is added if absent, and the box shows "0", which GetFilter skips.
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object, Optional ByVal sValue As String = "")
    Dim eTyp As clsComboBoxDatasets.eComboDatasetTyp
    Dim List As New List(Of String)
    Dim sDisplayMember As String

    ' Observer list. Its display and visible column is the fixed name "BeobachterBirdBase", not
    ' the dataset's DisplayMember. The table is rebuilt when the box has none or when the
    ' Beobachter dataset has left the cache.
    If Control Is txtBeringer Then
      ' An empty or blank-GUID value becomes the Guid.Empty string, which GetFilter's GUID_Empty
      ' test ignores and which the Delete key also restores.
      If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
      eTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
      If txtBeringer.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(eTyp) Then
        List.Clear()
        List.Add("BeobachterBirdBase")
        With txtBeringer
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(eTyp, True, 0, cID_Modul, "", ""), "BeobachterBirdBase", Application.NetObjects.ComboBoxDatasets.ValueMember(eTyp), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, eTyp, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, eTyp, sValue)
      End If

      If txtBeringer.MustRefresh Then txtBeringer.Refresh()
      txtBeringer.Value = sValue
    End If

    ' Origin list, built from the Programm dataset. It is cached and defaulted to the empty GUID
    ' in the same way as the observer list.
    If Control Is txtHerkunft Then
      If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
      If txtHerkunft.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Programm) Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Programm))
        With txtHerkunft
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Programm, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Programm), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Programm), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Programm)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Programm, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Programm, sValue)
      End If
      If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
      txtHerkunft.Value = sValue
    End If

    ' Species list with two-step invalidation. First the table is dropped when the group-category
    ' species dataset is not cached or its key has changed. Then it is rebuilt from ArtBirdBase,
    ' limited to species with a non-empty Art_Kuerzel_BirdBase, whenever the box has no table,
    ' ArtBirdBase is not cached, or that key changed.
    If Control Is txtArt Then
      If Not Application.NetObjects.ComboBoxDatasets.InCache(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(clsEnums.eKategorie.Group)) Or
          Application.NetObjects.ComboBoxDatasets.HasChangedKey(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(clsEnums.eKategorie.Group)) Then
        txtArt.ClearDataTable()
      End If

      ' Only this branch trims, so a value of spaces also becomes "0" here. CStr(0&) yields "0",
      ' the "no species" value GetFilter skips.
      If sValue.Trim = "" Then sValue = CStr(0&)

      sDisplayMember = "Art_User_Display"
      If txtArt.DataTable Is Nothing Or
        Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase) Or
        Application.NetObjects.ComboBoxDatasets.HasChangedKey(Application.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(clsEnums.eKategorie.Group)) Then

        List.Clear()
        List.Add(sDisplayMember)
        With txtArt
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase, True, clsEnums.eKategorie.Group, cID_Modul, "Art_Kuerzel_BirdBase <> ''", ""), sDisplayMember, Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase), List)
        End With
      Else
        ' Reusing the table still resets the visible column and, two steps below, the display
        ' member to Art_User_Display, so both stay fixed whatever they were before.
        List.Clear()
        List.Add(sDisplayMember)

        txtArt.VisibleColumns = List
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase)
      End If

      If Not txtArt.DisplayMember = sDisplayMember Then txtArt.DisplayMember = sDisplayMember

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtBirdBase, sValue)
      End If

      If txtArt.MustRefresh Then txtArt.Refresh()
      txtArt.Value = sValue
    End If

    ' For special-mark type, and in the same way for special-mark content, detailed record type,
    ' cause, condition and error code below, the table is built only when the box has none. There
    ' is no cache check, so later changes to those datasets appear only after the box loses its
    ' table. "0" stands for no choice.
    If Control Is txtSonderkennzeichenArt Then
      If sValue = "" Then sValue = CStr(0)

      If txtSonderkennzeichenArt.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen))
        With txtSonderkennzeichenArt
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ArtSonderkennzeichen, sValue)
      End If
      If txtSonderkennzeichenArt.MustRefresh Then txtSonderkennzeichenArt.Refresh()
      txtSonderkennzeichenArt.Value = sValue
    End If

    If Control Is txtSonderkennzeichenInhalt Then
      If sValue = "" Then sValue = CStr(0)

      If txtSonderkennzeichenInhalt.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen))
        With txtSonderkennzeichenInhalt
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.InhaltSonderkennzeichen, sValue)
      End If

      If txtSonderkennzeichenInhalt.MustRefresh Then txtSonderkennzeichenInhalt.Refresh()
      txtSonderkennzeichenInhalt.Value = sValue
    End If

    If Control Is txtFundTypDetail Then
      If sValue = "" Then sValue = CStr(0)

      If txtFundTypDetail.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundtyp))
        With txtFundTypDetail
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fundtyp, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundtyp), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fundtyp), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundtyp)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundtyp, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtFundTypDetail.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundtyp, sValue)
      End If

      If txtFundTypDetail.MustRefresh Then txtFundTypDetail.Refresh()
      txtFundTypDetail.Value = sValue
    End If

    If Control Is txtFundursache Then
      If sValue = "" Then sValue = CStr(0)

      If txtFundursache.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundursache))
        With txtFundursache
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fundursache, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundursache), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fundursache), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundursache)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundursache, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtFundursache.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundursache, sValue)
      End If

      If txtFundursache.MustRefresh Then txtFundursache.Refresh()
      txtFundursache.Value = sValue
    End If

    If Control Is txtFundzustand Then
      If sValue = "" Then sValue = CStr(0)

      If txtFundzustand.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundzustand))
        With txtFundzustand
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Fundzustand, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Fundzustand), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Fundzustand), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundzustand)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundzustand, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtFundzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Fundzustand, sValue)
      End If
      If txtFundzustand.MustRefresh Then txtFundzustand.Refresh()
      txtFundzustand.Value = sValue
    End If

    ' Error-code list from the ID_Korrekturtyp dataset. GetFilter turns any value other than "0"
    ' into a subquery on tblKorrekturInformationen.
    If Control Is txtErrorCode Then
      If sValue = "" Then sValue = CStr(0)

      If txtErrorCode.DataTable Is Nothing Then
        List.Clear()
        List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp))
        With txtErrorCode
          .Type = FilterTextBox.eType.Suche
          .OwnerForm = ParentForm
          .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp, True, 0, cID_Modul, "", ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp), List)
        End With
      Else
        Application.NetObjects.ComboBoxDatasets.ClearValues(txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp)
      End If

      If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp, sValue) Then
        Application.NetObjects.ComboBoxDatasets.AddValue(txtErrorCode.DataTable, clsComboBoxDatasets.eComboDatasetTyp.ID_Korrekturtyp, sValue)
      End If
      If txtErrorCode.MustRefresh Then txtErrorCode.Refresh()
      txtErrorCode.Value = sValue
    End If

  End Sub


  ''' <summary>
  ''' Rebuilds the ring-series list to match the centre selection. The old table is disposed first.
  ''' A query is chosen by centre and centre type, and fixed rows are then inserted at the top.
  ''' bKeineZuordnung marks the cases where the "K.A." and "R.U." rows are offered: the option
  ''' IsUseKARingserieForNotHomeZentralen is on, and either the type is Alle or the picked centre is
  ''' not a home centre.
  ''' </summary>
  Private Sub FillRingserien()
    Dim SQLb As New StringBuilder
    Dim List As New List(Of String)
    Dim Zentralen As String = ""
    Dim dtRingserien As DataTable = Nothing
    Dim rowRingserien As DataRow
    Dim sRingserie As String
    Dim bKeineZuordnung As Boolean

    sRingserie = Guid.Empty.ToString
    bKeineZuordnung = False
    If txtRingserie.DataTable IsNot Nothing Then
      txtRingserie.DataTable?.Dispose()
      txtRingserie.DataTable = Nothing
    End If

    ' No single centre picked, so the centre type decides which series are listed.
    If clsGlobalFunctions.GUID_Empty(Wert(txtZentrale)) Then
      Select Case CType(txtZentralenTyp.Value, eZentralenTyp)
        Case eZentralenTyp.Alle
          ' All non-deleted series of the module. With the option on, the K.A./R.U. rows are added
          ' too, but the preselection below stays on "- keine Auswahl -".
          If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then bKeineZuordnung = True
          SQLb.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
          SQLb.Append("FROM tblRingserien ")
          SQLb.Append("WHERE Flag_Deleted=0 AND ID_AddIn=" & cID_Modul)
          dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        Case eZentralenTyp.NurHeimat
          bKeineZuordnung = False
          SQLb.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
          SQLb.Append("FROM tblRingserien ")
          SQLb.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & Application.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND " & "ID_AddIn=" & cID_Modul)
          dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)

        ' With the option on, foreign centres get no real series. "WHERE 1=0" returns an empty
        ' table that still has the two columns, so the fixed rows can be inserted. Its
        ' GUID_Ringserie column aliases Ringserie, but that column is never filled from rows.
        Case eZentralenTyp.NurAusland
          If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
            SQLb.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
            SQLb.Append("FROM tblRingserien ")
            SQLb.Append("WHERE 1=0")
            dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
            bKeineZuordnung = True
          Else
            SQLb.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
            SQLb.Append("FROM tblRingserien ")
            SQLb.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & Application.NetObjects.BirdBaseZentralen.NotHomeZentraleInSQL & ") AND ID_AddIn=" & cID_Modul)
            dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
            bKeineZuordnung = False
          End If
      End Select

    Else
      ' A single centre is picked. Its alias IN list restricts the series, unless it is a foreign
      ' centre and the option is on, which gives the same empty schema as above.
      Zentralen = Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(Wert(txtZentrale)).Zentrale_Alias_InSQL(True)
      If Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(Wert(txtZentrale)).IsHomeZentrale Then
        SQLb.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
        SQLb.Append("FROM tblRingserien ")
        SQLb.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & Zentralen.Trim & ") AND " & "ID_AddIn=" & cID_Modul)
        dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
        bKeineZuordnung = False
      Else
        If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
          SQLb.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
          SQLb.Append("FROM tblRingserien ")
          SQLb.Append("WHERE 1=0")
          dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
          bKeineZuordnung = True
        Else
          SQLb.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
          SQLb.Append("FROM tblRingserien ")
          SQLb.Append("WHERE Flag_Deleted=0 AND Zentrale IN (" & Zentralen.Trim & ") AND " & "ID_AddIn=" & cID_Modul)
          dtRingserien = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLb.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
          bKeineZuordnung = False
        End If
      End If
    End If

    ' Placeholder row with the empty GUID. It is inserted at position 0 before any other fixed
    ' row, so later inserts push it down.
    rowRingserien = dtRingserien.NewRow
    rowRingserien.Item("Ringserie") = "- keine Auswahl -"
    rowRingserien.Item("GUID_Ringserie") = Guid.Empty.ToString
    dtRingserien.Rows.InsertAt(rowRingserien, 0)

    sRingserie = Guid.Empty.ToString
    ' Insert order gives the final list: "R.U." first, then "K.A.", then "- keine Auswahl -", then
    ' the queried series. The preselection is K.A. for the NurAusland type, and for type Alle with
    ' a picked foreign centre; in every other case it stays on the empty GUID.
    If bKeineZuordnung Then
      rowRingserien = dtRingserien.NewRow
      rowRingserien.Item("Ringserie") = "K.A."
      rowRingserien.Item("GUID_Ringserie") = cGUID_KA
      dtRingserien.Rows.InsertAt(rowRingserien, 0)

      Select Case CType(txtZentralenTyp.Value, eZentralenTyp)
        Case eZentralenTyp.NurAusland
          sRingserie = cGUID_KA

        Case eZentralenTyp.Alle
          sRingserie = Guid.Empty.ToString
          If Not clsGlobalFunctions.GUID_Empty(Wert(txtZentrale)) Then
            If Not Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(Wert(txtZentrale)).IsHomeZentrale Then
              sRingserie = cGUID_KA
            End If
          End If
      End Select

      rowRingserien = dtRingserien.NewRow
      rowRingserien.Item("Ringserie") = "R.U."
      rowRingserien.Item("GUID_Ringserie") = cGUID_RU
      dtRingserien.Rows.InsertAt(rowRingserien, 0)
    End If

    ' Value and display members are set both on the box and in AddDataTable, so "GUID_Ringserie"
    ' and "Ringserie" must match the query aliases above.
    List.Add("Ringserie")
    With txtRingserie
      .Type = FilterTextBox.eType.Suche
      .IsReadOnly = False
      .OwnerForm = ParentForm
      .ValueMember = "GUID_Ringserie"
      .DisplayMember = "Ringserie"
      .AddDataTable(dtRingserien, "Ringserie", "GUID_Ringserie", List)
    End With
    If txtRingserie.MustRefresh Then txtRingserie.Refresh()
    txtRingserie.Value = sRingserie
  End Sub


  ''' <summary>
  ''' Rebuilds the centre list on every call, with no cache check, filtered by Flag_HomeZentrale
  ''' according to the centre type: 1 for home, 0 for foreign, none for Alle. The centre is reset to
  ''' the empty GUID and the series box is emptied, so callers that need the series list call
  ''' FillRingserien afterwards, as RefreshForm and txtZentralenTyp_ValueChanged do.
  ''' </summary>
  Private Sub FillZentralen()
    Dim List As New List(Of String)
    Dim sStandardFilter As String = ""

    Select Case CType(txtZentralenTyp.Value, eZentralenTyp)
      Case eZentralenTyp.Alle : sStandardFilter = ""
      Case eZentralenTyp.NurHeimat : sStandardFilter = "Flag_HomeZentrale=1"
      Case eZentralenTyp.NurAusland : sStandardFilter = "Flag_HomeZentrale=0"
    End Select

    List.Clear()
    List.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseZentrale))
    With txtZentrale
      .Type = FilterTextBox.eType.Suche
      .OwnerForm = ParentForm
      .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseZentrale, True, 0, cID_Modul, sStandardFilter, ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseZentrale), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBaseZentrale), List)
    End With
    If txtZentrale.MustRefresh Then txtZentrale.Refresh()
    txtZentrale.Value = Guid.Empty.ToString

    txtRingserie.DataTable = Nothing
    txtRingserie.Value = ""
  End Sub

#End Region

#Region "Filter setzen und Filterstring bilden"
  ''' <summary>
  ''' A different centre changes which series are valid, so the series list is rebuilt and its
  ''' preselection reapplied.
  ''' </summary>
  Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
    FillRingserien()
  End Sub

  ''' <summary>
  ''' The order is required: the centre list is refiltered and reset first, and FillRingserien reads
  ''' the new centre and type values.
  ''' </summary>
  Private Sub txtZentralenTyp_ValueChanged(Sender As Object) Handles txtZentralenTyp.ValueChanged
    FillZentralen()
    FillRingserien()
  End Sub

  ''' <summary>
  ''' Shows the shared place dialog modally. A place is accepted only when OK is pressed and exactly
  ''' one GUID is selected; Cancel, or zero or several selections, clear the field to "" and Tag to
  ''' Nothing. A clsOrt loaded from the GUID supplies the shown name, and its GUID goes into Tag,
  ''' which is what GetFilter filters on.
  ''' </summary>
  Private Sub txtReferenzort_ButtonClick(Sender As Object) Handles txtReferenzort.ButtonClick
    Dim OrtGUID As String = ""
    Dim Ort As clsOrt = Nothing

    Cursor = Cursors.WaitCursor
    UseWaitCursor = True

    With SearchOrte
      If .ShowDialog(Me) = DialogResult.OK Then
        If .Selected_GUIDs_Ort.Count = 1 Then OrtGUID = .Selected_GUIDs_Ort(0).ToString
      End If
    End With

    If OrtGUID.Trim = "" Then
      txtReferenzort.Value = ""
      txtReferenzort.Tag = Nothing
    Else
      Ort = New clsOrt(Application, OrtGUID, False)
      txtReferenzort.Value = Ort.Ortsbezeichnung
      txtReferenzort.Tag = Ort.GUID_Ort
    End If

    Cursor = Cursors.Default
    UseWaitCursor = False
  End Sub

  ''' <summary>
  ''' Same flow for the administrative region. RegionGUID stays "" on Cancel, so the GUID_Empty test
  ''' covers both Cancel and an empty selection. Tag keeps the region GUID that GetFilter expands
  ''' into places.
  ''' </summary>
  Private Sub txtAdministrativeEinheit_ButtonClick(Sender As Object) Handles txtAdministrativeEinheit.ButtonClick
    Dim RegionGUID As String = ""
    Dim Region As clsRegion = Nothing

    Cursor = Cursors.WaitCursor
    UseWaitCursor = True

    With SearchRegionen
      If .ShowDialog(Me) = DialogResult.OK Then RegionGUID = .Selected_GUID_Region
    End With

    If clsGlobalFunctions.GUID_Empty(RegionGUID) Then
      txtAdministrativeEinheit.Value = ""
      txtAdministrativeEinheit.Tag = Nothing
    Else
      Region = New clsRegion(Application, RegionGUID)
      txtAdministrativeEinheit.Value = Region.Region
      txtAdministrativeEinheit.Tag = Region.GUID_Region
    End If

    Cursor = Cursors.Default
    UseWaitCursor = False
  End Sub

  ''' <summary>
  ''' Sets the wait cursor and pumps messages with DoEvents so the cursor shows before GetFilter
  ''' runs its database work. Open drop-downs are closed before the values are read. The event is
  ''' raised even when GetFilter returns "".
  ''' </summary>
  Private Sub DoSetFilter()
    UseWaitCursor = True
    Cursor = Cursors.WaitCursor
    System.Windows.Forms.Application.DoEvents()

    CloseCombos()
    RaiseEvent SetFilter(GetFilter)

    UseWaitCursor = False
    Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()
  End Sub

  Private Sub cmdSetFilter2_Click(sender As Object, e As EventArgs) Handles cmdSetFilter2.Click
    DoSetFilter()
  End Sub

  ''' <summary>
  ''' The header buttons are told apart only by the id given when they were created; any other id is
  ''' ignored.
  ''' </summary>
  Private Sub grpNummern_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpNummern.CustomButtonClick
    Select Case Kopfschaltflaechen.KennungVon(e)
      Case cKnopfSetzen : DoSetFilter()
      Case cKnopfLoeschen : ClearFilters()
    End Select
  End Sub


  ''' <summary>
  ''' Each filled field adds one condition through QueryBuilder.AddQuery, and QueryText yields the
  ''' combined string. The conditions refer to tblDaten, tblDatenZusatz, tblFilterOrte and
  ''' tblRingnummerAlias, so the query that uses the result must join those tables, as the expansion
  ''' subquery at the end does. With no criteria a warning is shown and "" is returned. Otherwise
  ''' the module condition is appended, and the result is optionally widened to all records of the
  ''' matched ring numbers.
  ''' </summary>
  Private Function GetFilter() As String
    Dim Region As clsRegion
    Dim QueryBuilder As New clsQueryBuilder
    Dim QueryBuilder2 As New clsQueryBuilder
    Dim SpatialQuery As clsSpatialQuery_Orte
    ' Helper used by the region filter to fill tblFilterOrte. The Finally block disposes it on
    ' every exit path, including the early return.
    Dim frmEditOrte As New clsEditDataOrt

    Try
      With frmEditOrte
        .Eigentuemer = Me

        Dim Ort As String()
        Dim Querytext As String = ""
        Dim RingNummerAlias As String = ""
        Dim sbQuery As New StringBuilder
        Dim sbQuery2 As New StringBuilder
        Dim tblRingnummerAliase As New List(Of String)
        Dim Zentralen As String = ""
        Dim Ringserie As String = ""
        Dim Ringnummer As String = ""
        Dim sBuf As String = ""

        'Text der Eingabefelder holen
        If Not txtRingnummer.Value.Trim = "" Then Ringnummer = txtRingnummer.Value.Trim
        If Not txtRingserie.Text.Trim = "" Then Ringserie = txtRingserie.Text.Trim

        If Ringserie.Trim.ToLower = "- keine Auswahl -".ToLower Then Ringserie = ""
        If Ringnummer.Trim.ToLower = "- keine Auswahl -".ToLower Then Ringnummer = ""

        ' Single quotes are doubled for the SQL literals below, for example O'B becomes O''B. Both
        ' values are used only inside quoted LIKE patterns.
        Ringnummer = Ringnummer.Replace("'", "''")
        Ringserie = Ringserie.Replace("'", "''")

        'Wenn GUID_Zentrale > '' dann nur nach dieser Zentrale suchen, ansonsten auch nach Zentralen filtern
        If Not clsGlobalFunctions.GUID_Empty(Wert(txtZentrale)) Then
          Zentralen = Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(Wert(txtZentrale)).Zentrale_Alias_InSQL(True)
        Else
          Select Case CType(txtZentralenTyp.Value, eZentralenTyp)
            Case eZentralenTyp.NurAusland : Zentralen = Application.NetObjects.BirdBaseZentralen.NotHomeZentraleInSQL
            Case eZentralenTyp.NurHeimat : Zentralen = Application.NetObjects.BirdBaseZentralen.HomeZentraleInSQL
          End Select
        End If

        'Wenn Ringnummer angegeben dann auf tblDaten filtern, ansonsten auf die vorherigen Bedingungen
        sbQuery.Clear()
        ' The user's "*" wildcard becomes SQL "%". For Access and SQL Server both sides are
        ' wrapped in UPPER for case-insensitive matching; other databases get a plain LIKE.
        ' Example: "ab12*" becomes UPPER(tblDaten.Ringnummer) LIKE UPPER('ab12%').
        If Not Ringnummer = "" Then
          Select Case Application.Database.DBMS
            Case enDBMS.Access, enDBMS.SQLServer
              sbQuery.Append("UPPER(tblDaten.Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
            Case Else
              sbQuery.Append("tblDaten.Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
          End Select
        End If

        If Not Ringserie = "" Then
          If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
          Select Case Application.Database.DBMS
            Case enDBMS.Access, enDBMS.SQLServer
              sbQuery.Append("UPPER(tblDaten.Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
            Case Else
              sbQuery.Append("tblDaten.Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
          End Select
        End If

        ' For Access and SQL Server the whole IN list is upper-cased, to match
        ' UPPER(tblDaten.Zentrale).
        If Not Zentralen = "" Then
          If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
          Select Case Application.Database.DBMS
            Case enDBMS.Access, enDBMS.SQLServer
              sbQuery.Append("UPPER(tblDaten.Zentrale) IN (" & Zentralen.ToUpper & ")")
            Case Else
              sbQuery.Append("tblDaten.Zentrale IN (" & Zentralen & ")")
          End Select
        End If

        ' Querytext now holds the ring-number, series and centre conditions joined with AND, or ""
        ' when none were given.
        Querytext = sbQuery.ToString

        'Wennn Um- und Zusatzkennungen mit einbezogen werden sollen dann auf die tblRingnummerAlias filtern
        sbQuery.Clear()
        sbQuery2.Clear()
        ' Two parallel condition sets are built: sbQuery on the alias table's own columns and
        ' sbQuery2 on its Alias_ columns. They are later joined with OR, so a record matches
        ' through either side of an alias row.
        If chkSearchAliasRingnummern.Checked Then
          If Not Ringnummer = "" Then
            Select Case Application.Database.DBMS
              Case enDBMS.Access, enDBMS.SQLServer
                sbQuery.Append("UPPER(tblRingnummerAlias.Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
                sbQuery2.Append("UPPER(tblRingnummerAlias.Alias_Ringnummer) LIKE UPPER('" & Ringnummer.Replace("*", "%") & "')")
              Case Else
                sbQuery.Append("tblRingnummerAlias.Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
                sbQuery2.Append("tblRingnummerAlias.Alias_Ringnummer LIKE '" & Ringnummer.Replace("*", "%") & "'")
            End Select
          End If

          If Not Ringserie = "" Then
            Select Case Application.Database.DBMS
              Case enDBMS.Access, enDBMS.SQLServer
                If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
                sbQuery.Append("UPPER(tblRingnummerAlias.Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
                If sbQuery2.Length > 0 Then sbQuery2.Append(" AND ")
                sbQuery2.Append("UPPER(tblRingnummerAlias.Alias_Ringserie) LIKE UPPER('" & Ringserie.Replace("*", "%") & "')")
              Case Else
                If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
                sbQuery.Append("tblRingnummerAlias.Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
                If sbQuery2.Length > 0 Then sbQuery2.Append(" AND ")
                sbQuery2.Append("tblRingnummerAlias.Alias_Ringserie LIKE '" & Ringserie.Replace("*", "%") & "'")
            End Select
          End If

          If Not Zentralen = "" Then
            Select Case Application.Database.DBMS
              Case enDBMS.Access, enDBMS.SQLServer
                If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
                sbQuery.Append("UPPER(tblRingnummerAlias.Zentrale) IN (" & Zentralen.ToUpper & ")")
                If sbQuery2.Length > 0 Then sbQuery2.Append(" AND ")
                sbQuery2.Append("UPPER(tblRingnummerAlias.Alias_Zentrale) IN (" & Zentralen.ToUpper & ")")
              Case Else
                If sbQuery.Length > 0 Then sbQuery.Append(" AND ")
                sbQuery.Append("tblRingnummerAlias.Zentrale IN (" & Zentralen & ")")
                If sbQuery2.Length > 0 Then sbQuery2.Append(" AND ")
                sbQuery2.Append("tblRingnummerAlias.Alias_Zentrale IN (" & Zentralen & ")")
            End Select
          End If

          ' Both sets come from the same three inputs, so RingNummerAlias is non-empty exactly
          ' when Querytext is.
          If sbQuery.Length > 0 Then RingNummerAlias = "tblDaten.GUID_Daten IN (SELECT tblRingnummerAlias.GUID_Daten FROM tblRingnummerAlias WHERE (" & sbQuery.ToString & ") OR (" & sbQuery2.ToString & "))"
        End If

        ' With alias search, the ring conditions become (direct match) OR (GUID_Daten found
        ' through tblRingnummerAlias). The subquery is assembled again from sbQuery and sbQuery2,
        ' which still hold the alias conditions.
        If Querytext.Trim <> "" Then
          'Und jetzt den Querytext und den Textteil für Ringnummernalias zusammensetzen
          If RingNummerAlias.Trim = "" Then
            QueryBuilder.AddQuery(Querytext)
          Else
            QueryBuilder.AddQuery("((" & Querytext & ")" & " OR " & "(tblDaten.GUID_Daten IN (SELECT tblRingnummerAlias.GUID_Daten FROM tblRingnummerAlias WHERE (" & sbQuery.ToString & ") OR (" & sbQuery2.ToString & "))))")
          End If
        End If

        ' File number and place name use the same wildcard, quote and UPPER handling as the ring
        ' number. A value of only spaces adds nothing.
        Select Case Application.Database.DBMS
          Case enDBMS.Access, enDBMS.SQLServer
            If Not txtAktenzeichen.Value.Trim = "" Then QueryBuilder.AddQuery("UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('" & txtAktenzeichen.Value.Replace("*", "%").Replace("'", "''") & "')")
            If Not txtOrtsbezeichnung.Value.Trim = "" Then QueryBuilder.AddQuery("UPPER(tblDaten.Ortsbezeichnung) LIKE UPPER('" & txtOrtsbezeichnung.Value.Replace("*", "%").Replace("'", "''") & "')")
          Case Else
            If Not txtAktenzeichen.Value.Trim = "" Then QueryBuilder.AddQuery("tblDatenZusatz.Aktenzeichen LIKE '" & txtAktenzeichen.Value.Replace("*", "%").Replace("'", "''") & "'")
            If Not txtOrtsbezeichnung.Value.Trim = "" Then QueryBuilder.AddQuery("tblDaten.Ortsbezeichnung LIKE '" & txtOrtsbezeichnung.Value.Replace("*", "%").Replace("'", "''") & "'")
        End Select

        'Abfrageteile zur Tabelle tblRingnummerAlias
        If Wert(txtSonderkennzeichenArt).Trim <> "0" Then QueryBuilder2.AddQuery("tblRingnummerAlias.ID_ArtSonderkennzeichen=" & Wert(txtSonderkennzeichenArt))
        ' QueryBuilder2 gathers the conditions on tblRingnummerAlias; "0" in the two lookup boxes
        ' means no choice. If it holds any, they become a single GUID_Daten IN subquery, so all of
        ' them must hold on the same alias row.
        If Wert(txtSonderkennzeichenInhalt).Trim <> "0" Then QueryBuilder2.AddQuery("tblRingnummerAlias.ID_InhaltSonderkennzeichen=" & Wert(txtSonderkennzeichenInhalt))

        Select Case Application.Database.DBMS
          Case enDBMS.Access, enDBMS.SQLServer
            If Not txtSonderkennzeichen.Value.Trim = "" Then QueryBuilder2.AddQuery("UPPER(tblRingnummerAlias.Sonderkennzeichen) LIKE UPPER('" & txtSonderkennzeichen.Value.Replace("*", "%").Replace("'", "''") & "')")
          Case Else
            If Not txtSonderkennzeichen.Value.Trim = "" Then QueryBuilder2.AddQuery("tblRingnummerAlias.Sonderkennzeichen LIKE '" & txtSonderkennzeichen.Value.Replace("*", "%").Replace("'", "''") & "'")
        End Select

        'Querytext.Teil für die Tabelle tblRingnummerAlias reinhängen
        If QueryBuilder2.CountQuerys > 0 Then QueryBuilder.AddQuery("tblDaten.GUID_Daten IN (SELECT GUID_Daten" & " FROM tblRingnummerAlias WHERE " & QueryBuilder2.QueryText & ")")


        'Filterqueries für tblDaten
        If Not clsGlobalFunctions.GUID_Empty(Wert(txtBeringer).Trim) Then QueryBuilder.AddQuery("tblDaten.GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(Wert(txtBeringer), Application.Database.OLEDBConnection, ",", True))
        ' Observer and origin filter only for a non-empty GUID. FormatGUID writes the GUID literal
        ' in the form the current connection needs.
        If Not clsGlobalFunctions.GUID_Empty(Wert(txtHerkunft).Trim) Then QueryBuilder.AddQuery("tblDaten.GUID_Herkunft=" & clsGlobalFunctions.FormatGUID(Wert(txtHerkunft), Application.Database.OLEDBConnection, ",", True))
        ' "0" is the "no choice" value that CheckCombo and the Delete key set, so only real ids
        ' add a condition.
        If Wert(txtArt).Trim <> "0" Then QueryBuilder.AddQuery("tblDaten.ID_Art=" & Wert(txtArt))
        If Wert(txtFundTypDetail).Trim <> "0" Then QueryBuilder.AddQuery("tblDaten.ID_Fundtyp=" & Wert(txtFundTypDetail))

        'Filterqueries für tblDatenZusatz
        If Wert(txtFundursache).Trim <> "0" Then QueryBuilder.AddQuery("tblDatenZusatz.ID_Fundursache=" & Wert(txtFundursache))
        If Wert(txtFundzustand).Trim <> "0" Then QueryBuilder.AddQuery("tblDatenZusatz.ID_Fundzustand=" & Wert(txtFundzustand))
        ' The error code matches through a subquery, so a record qualifies when any of its
        ' correction entries has that type.
        If Wert(txtErrorCode).Trim <> "0" Then QueryBuilder.AddQuery("tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblKorrekturInformationen WHERE ID_Korrekturtyp=" & Wert(txtErrorCode).Trim & ")")

        ' The coarse type adds its own condition next to a detailed ID_Fundtyp choice; both are
        ' kept.
        Select Case CType(txtFundtyp.Value, eFundtypGrob)
          Case eFundtypGrob.NurBeringungen : QueryBuilder.AddQuery("tblDaten.ID_Fundtyp=" & CStr(540))
          Case eFundtypGrob.NurWiederfunde : QueryBuilder.AddQuery("tblDaten.ID_Fundtyp <> " & CStr(540))
        End Select
        ' Place and region filters rely only on Tag; placeholder text with a Nothing Tag adds
        ' nothing.
        If Not txtReferenzort.Tag Is Nothing Then
          If Not clsGlobalFunctions.GUID_Empty(txtReferenzort.Tag.ToString.Trim) Then QueryBuilder.AddQuery("tblDaten.GUID_Ort=" & clsGlobalFunctions.FormatGUID(txtReferenzort.Tag.ToString, Application.Database.OLEDBConnection, ",", True))
        End If
        ' The region GUID is expanded to all places of the region and its child regions as a
        ' comma-separated list. clsEditDataOrt writes them for mode frmSearchOrte_DS after the
        ' spatial filter table is cleared. The Flag_Filter condition is added only when EditData
        ' returns True; otherwise the region adds no condition. Querytext and tblRingnummerAliase
        ' are reused here only as buffers.
        If Not txtAdministrativeEinheit.Tag Is Nothing Then
          If Not clsGlobalFunctions.GUID_Empty(txtAdministrativeEinheit.Tag.ToString.Trim) Then
            Region = New clsRegion(Application, txtAdministrativeEinheit.Tag.ToString)

            Querytext = Region.AllOrteAllChildRegionen
            tblRingnummerAliase = clsGlobalFunctions.StringToStringList(Querytext, ",")

            SpatialQuery = New clsSpatialQuery_Orte(Application)
            SpatialQuery.ClearFilterTable()

            With frmEditOrte
              .Application = Application
              .GUIDs_Ort = tblRingnummerAliase
              .EditMode = clsEnums.eEditDataModeOrte.frmSearchOrte_DS
              If .EditData Then QueryBuilder.AddQuery("tblFilterOrte.Flag_Filter=1")
            End With
          End If
        End If

        ' Three date forms are accepted. A parseable date filters that whole day as [date,
        ' date+1). A plain number filters tblDaten.Jahr. Otherwise the text is split on "-": one
        ' part gives a lower bound only, and two parts give from and to, with the end inclusive
        ' through +1 day. Because IsDate is tried first, a single date written with hyphens counts
        ' as one day, not a range. Unparseable parts or more than two parts add nothing.
        If Not txtDatum.Value.Trim = "" Then
          If IsDate(txtDatum.Value) Then
            QueryBuilder.AddQuery("(tblDaten.Datum >= " & clsGlobalFunctions.FormatDate(CDate(txtDatum.Value), Application.Database.OLEDBConnection, False) & " AND " & "tblDaten.Datum < " & clsGlobalFunctions.FormatDate(CDate(txtDatum.Value).AddDays(1), Application.Database.OLEDBConnection, False) & ")")
          ElseIf Global.NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtDatum.Value) Then
            QueryBuilder.AddQuery("tblDaten.Jahr=" & txtDatum.Value)
          Else
            Ort = txtDatum.Value.Trim.Split(CChar("-"))

            Select Case Ort.Length
              Case 1
                If IsDate(Ort(0).Trim) Then QueryBuilder.AddQuery("tblDaten.Datum >= " & clsGlobalFunctions.FormatDate(CDate(Ort(0).Trim), Application.Database.OLEDBConnection, False))

              Case 2
                If IsDate(Ort(0).Trim) Then QueryBuilder.AddQuery("tblDaten.Datum >= " & clsGlobalFunctions.FormatDate(CDate(Ort(0).Trim), Application.Database.OLEDBConnection, False))
                If IsDate(Ort(1).Trim) Then QueryBuilder.AddQuery("tblDaten.Datum < " & clsGlobalFunctions.FormatDate(CDate(Ort(1).Trim).AddDays(1), Application.Database.OLEDBConnection, False))
            End Select
          End If
        End If

        'Wurden Such-Queries zusammengestellt
        If QueryBuilder.CountQuerys = 0 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine Suchkriterien ausgewählt", "Bitte wählen Sie die Suchkriterien für Ihre Suche aus.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return ""
        End If

        'Aktuelles Modul (Vogelberingung) aktiv
        QueryBuilder.AddQuery("tblDaten.ID_AddIn=" & cID_Modul)

        'Falls gewuenscht, alle Datensaetze aller gefundenen Ringnummern anzeigen
        If Not chkExpandRingnummern.Checked Then Return (QueryBuilder.QueryText)

        sbQuery.Clear()
        sbQuery.Append("RingnummerText IN (")
        sbQuery.Append("SELECT DISTINCT tblDaten.RingnummerText FROM tblDaten ")
        sbQuery.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
        sbQuery.Append("LEFT OUTER JOIN tblFilterOrte ON tblDaten.GUID_Ort=tblFilterOrte.GUID_Ort ")
        sbQuery.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten AND tblRingnummerAlias.ID_AliasTyp=523 ")
        sbQuery.Append("WHERE " & QueryBuilder.QueryText & ")")

        Return (sbQuery.ToString)
      End With


    Finally
      ' Disposes the helper even when GetFilter returns early or throws.
      frmEditOrte?.Dispose()
    End Try
  End Function

#End Region

#Region "Filter loeschen"
  ''' <summary>
  ''' Puts every field back to its "no choice" value and keeps the lookup lists loaded by going
  ''' through CheckCombo. FillZentralen resets the centre and empties the series box. The two
  ''' checkboxes keep their state.
  ''' </summary>
  Private Sub ClearFilters()
    ' Value "1" is the Alle entry of the centre-type list.
    txtZentralenTyp.Value = CStr(eFundtypGrob.Alle)
    FillZentralen()
    txtRingnummer.Value = ""
    txtFundtyp.Value = CStr(eFundtypGrob.Alle)
    txtAktenzeichen.Value = ""
    txtReferenzort.Value = "- keine Auswahl -"
    txtReferenzort.Tag = Nothing
    txtAdministrativeEinheit.Value = "- keine Auswahl -"
    txtAdministrativeEinheit.Tag = Nothing
    CheckCombo(txtArt, CStr(0))
    CheckCombo(txtBeringer, Guid.Empty.ToString)
    CheckCombo(txtHerkunft, Guid.Empty.ToString)
    CheckCombo(txtSonderkennzeichenArt, CStr(0))
    CheckCombo(txtSonderkennzeichenInhalt, CStr(0))
    CheckCombo(txtFundTypDetail, CStr(0))
    CheckCombo(txtFundursache, CStr(0))
    CheckCombo(txtFundzustand, CStr(0))
    CheckCombo(txtErrorCode, CStr(0))
    txtSonderkennzeichen.Value = ""
    txtDatum.Value = ""
    txtOrtsbezeichnung.Value = ""
  End Sub

#End Region

#Region "Tastaturnavigation"

  ''' <summary>
  ''' One handler serves the control, its containers and every filter field. Ctrl+Enter runs the
  ''' search. Delete resets the sending field to its "no choice" value: placeholder text with Tag
  ''' Nothing for place and region, "0" for id lists, the empty GUID for GUID lists, and "1" for the
  ''' centre type. Delete on free-text fields and all other keys are left unhandled.
  ''' </summary>
  Private Sub ctlBirdBaseFilter_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown, ScrollMain.KeyDown, LayoutMain.KeyDown, txtZentralenTyp.ControlKeyDown, txtZentrale.ControlKeyDown, txtRingserie.ControlKeyDown, txtRingnummer.ControlKeyDown, txtAktenzeichen.ControlKeyDown, txtSonderkennzeichenArt.ControlKeyDown, txtSonderkennzeichenInhalt.ControlKeyDown, txtSonderkennzeichen.ControlKeyDown, txtFundTypDetail.ControlKeyDown, txtBeringer.ControlKeyDown, txtHerkunft.ControlKeyDown, txtArt.ControlKeyDown, txtDatum.ControlKeyDown, txtFundursache.ControlKeyDown, txtFundzustand.ControlKeyDown, txtErrorCode.ControlKeyDown, txtReferenzort.ControlKeyDown, txtOrtsbezeichnung.ControlKeyDown, txtAdministrativeEinheit.ControlKeyDown
    Select Case e.KeyCode
      Case Keys.Enter
        If e.Control Then
          DoSetFilter()
          e.Handled = True
        End If

      Case Keys.Delete
        If sender Is txtReferenzort Then
          txtReferenzort.Value = "- keine Auswahl -"
          txtReferenzort.Tag = Nothing
          e.Handled = True
        End If

        If sender Is txtAdministrativeEinheit Then
          txtAdministrativeEinheit.Value = "- keine Auswahl -"
          txtAdministrativeEinheit.Tag = Nothing
          e.Handled = True
        End If

        If sender Is txtArt Then
          txtArt.Value = CStr(0)
          txtArt.Tag = Nothing
          e.Handled = True
        End If

        If sender Is txtBeringer Then
          txtBeringer.Value = Guid.Empty.ToString
          e.Handled = True
        End If

        If sender Is txtZentrale Then
          txtZentrale.Value = Guid.Empty.ToString
          e.Handled = True
        End If

        If sender Is txtSonderkennzeichenArt Then
          txtSonderkennzeichenArt.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtSonderkennzeichenInhalt Then
          txtSonderkennzeichenInhalt.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtHerkunft Then
          txtHerkunft.Value = Guid.Empty.ToString
          e.Handled = True
        End If

        If sender Is txtFundTypDetail Then
          txtFundTypDetail.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtFundursache Then
          txtFundursache.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtFundzustand Then
          txtFundzustand.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtErrorCode Then
          txtErrorCode.Value = CStr(0)
          e.Handled = True
        End If

        If sender Is txtZentrale Then
          txtZentrale.Value = Guid.Empty.ToString
          e.Handled = True
        End If

        ' "1" selects Alle.
        If sender Is txtZentralenTyp Then
          txtZentralenTyp.Value = CStr(1)
          e.Handled = True
        End If

        ' In search mode the series box is keyed by GUID, so the empty GUID selects the
        ' placeholder row FillRingserien inserts. In combo mode the placeholder text is set
        ' directly.
        If sender Is txtRingserie Then
          Select Case txtRingserie.Type
            Case FilterTextBox.eType.Suche
              txtRingserie.Value = Guid.Empty.ToString
            Case FilterTextBox.eType.Combo
              txtRingserie.Value = "- keine Auswahl -"
          End Select

          e.Handled = True
        End If
    End Select
  End Sub

#End Region

#Region "Einstellungen"

  ''' <summary>
  ''' Saves the state as "1" or "0" on every change, under the same key Init reads. It does nothing
  ''' until Application is assigned.
  ''' </summary>
  Private Sub chkExpandRingnummern_CheckedChanged(sender As Object, e As EventArgs) Handles chkExpandRingnummern.CheckedChanged
    If Application Is Nothing Then Exit Sub

    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "ExpandRingnummern", CStr(IIf(chkExpandRingnummern.Checked, "1", "0")))
  End Sub


  ''' <summary>
  ''' Same persistence for the alias-search option, which GetFilter checks to decide whether ring
  ''' conditions also search tblRingnummerAlias.
  ''' </summary>
  Private Sub chkSearchAliasRingnummern_CheckedChanged(sender As Object, e As EventArgs) Handles chkSearchAliasRingnummern.CheckedChanged
    If Application Is Nothing Then Exit Sub

    Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "SearchAliasRingnummern", CStr(IIf(chkSearchAliasRingnummern.Checked, "1", "0")))
  End Sub

#End Region

End Class
End Namespace
