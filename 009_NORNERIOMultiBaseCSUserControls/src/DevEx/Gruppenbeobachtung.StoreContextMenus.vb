' Collects the header fields of a group observation from the form into the bound group object and
' saves it. The file also manages the popup menus and the column settings of the embedded grid.
' WriteDataToBeobachtung copies the editor values into _BeobachtungGroupBasis. StoreData runs it
' after status and permission gates, then validates at control level and object level before
' Store(True), and finally reloads or refreshes and raises Stored. The BeforePopup handlers enable
' menu entries from CanEditGroup, the grid selection count and GUID_Ort, and the button handlers
' run the same actions through Menu_Clicked with a menu constant.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraGrid.Columns
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsQuestionEventArgs
Imports NORNERIO.Standard.BaseClasses.clsStandardTextOutputHandler
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsQuestion
Imports NORNERIO.MultiBaseCS.BaseClasses.clsSepp
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.Data.Filtering.Helpers
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout
Imports NORNERIO.Standard.PDF
Imports System.Text.Json

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits ctlBase

#Region "Gruppenschaltflächen"
#Region "Datensatz schreiben"
    ''' <summary>
    ''' Returns False without touching anything when no group object is bound or HasData reports no
    ''' header data, and True otherwise. StoreData calls this before it checks the change flags, so
    ''' an editor whose value is not assigned here can never make the group count as changed.
    ''' </summary>
    Public Function WriteDataToBeobachtung() As Boolean
        If _BeobachtungGroupBasis Is Nothing Then Return False

        If Not HasData() Then Return False

        With _BeobachtungGroupBasis
            ' With an exact date, Datum comes from txtDatum and Monat/Jahr are left as they are.
            ' Without one, Datum is cleared and month/year are parsed from the txtMonat text, or
            ' both are cleared when that text is blank.
            If HatDatum Then
                .Datum = txtDatum.DateTime
            Else
                .Datum = Nothing
                If Not txtMonat.Value.Trim = "" Then
                    .SetMonatJahrFromText(txtMonat.Value)
                Else
                    .Monat = Nothing
                    .Jahr = Nothing
                End If
            End If

            .GUID_Beobachter = txtBeobachter.Value
            .Quelle = txtQuelle.Value
            .GUID_Herkunft = txtHerkunft.Value
            .Zusatz_WeitereBeobachter = txtWeitereBeobachter.Value

            .ID_Herausgabegenauigkeit = txtHerausgabe.Value
            .ID_Verwendung = txtVerwendung.Value

            .ID_GenauigkeitDatum = txtGenauigkeitDatum.Value
            .Flag_Service = txtSyncronisation.Value

            ' A non-empty GUID_Ort links the group to that place, passing Flag_Basisort along. An
            ' empty one unlinks it by passing an empty string and False.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                .Set_GUID_Ort(GUID_Ort, Flag_Basisort)
            Else
                .Set_GUID_Ort("", False)
            End If


            ' The free location fields (name, point, tolerance, region, height, biotope) are
            ' written only when no place is linked or the linked place is flagged as a base place.
            ' For any other linked place, the object keeps whatever values it already holds for
            ' these fields.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Or Flag_Basisort Then
                .Ortsbezeichnung = txtOrtsbezeichnung.Value
                ' With a numeric tolerance, the point is passed with SRID 4326 (WGS84) and the
                ' tolerance cast to eToleranz. The point is re-set only when X or Y differs from
                ' the stored WGS84 coordinates, so an unchanged point is not rewritten.
                ' ID_Toleranz is assigned in either case.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtToleranz.Value) Then
                    If Not .xWGS84 = _Fundpunkt.X Or Not .yWGS84 = _Fundpunkt.Y Then
                        .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326, CType(txtToleranz.Value, eToleranz))
                    End If
                    .ID_Toleranz = txtToleranz.Value
                Else
                    ' Without a numeric tolerance, a changed point is set with Nothing as the
                    ' third argument, and ID_Toleranz keeps its previous value.
                    If Not .xWGS84 = _Fundpunkt.X Or Not .yWGS84 = _Fundpunkt.Y Then
                        .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
                    End If
                End If

                .Region = txtRegion.Value
                ' Dots are turned into commas before the IsNumber test and CInt. For example, "
                ' 512 " becomes 512, while blank or non-numeric text sets Hoehe to Nothing.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtHoehe.Value.Trim.Replace(".", ",")) Then
                    .Hoehe = CInt(txtHoehe.Value.Trim.Replace(".", ","))
                Else
                    .Hoehe = Nothing
                End If

                .Biotop = txtBiotop.Value
            End If
        End With

        Return True
    End Function
#End Region
#Region "Speichern"
    ''' <summary>
    ''' Saves the group header. It returns True both after a real save and when nothing needed
    ''' saving: the object is deleted, the record status is not unchanged, the user has no edit
    ''' right, or there are no changes. It returns False with ErrorMessage filled when a check
    ''' fails. Stored(False) is raised on the no-right and no-change paths, Stored(True) only after
    ''' a successful Store. The deleted and status paths return without raising any event.
    ''' </summary>
    Private Function StoreData(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean
        Dim ErrorList As New List(Of String)

        If _BeobachtungGroupBasis Is Nothing Then
            ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
            Return False
        End If

        If _BeobachtungGroupBasis.IsDeleted Then Return True
        ' A new group (blank GUID_Daten) skips the status lookup. A stored group whose
        ' GetStatus_Daten is anything other than datUnveraendert ends here with True and no event.
        If Not _BeobachtungGroupBasis.GUID_Daten.Trim = "" AndAlso Not _App.NetObjects.Functions.GetStatus_Daten(_BeobachtungGroupBasis.GUID_Daten, _App) = eDataStatus.datUnveraendert Then Return True
        If CanEditGroup = False Then
            RaiseEvent Stored(False)
            Return True
        End If

        ' HasData is checked here so this case gets its own message, instead of the generic one
        ' returned when WriteDataToBeobachtung fails.
        If Not HasData() Then
            ErrorMessage = "Es sind bisher keine Kopfdaten für die Gruppenbeobachtung vorhanden."
            Return False
        End If

        If Not WriteDataToBeobachtung() Then
            ErrorMessage = "Die eingegebenen Kopfdaten konnten nicht gespeichert werden."
            Return False
        End If

        ' When all four change flags are False, the method skips both CanStore checks and Store,
        ' raises Stored(False) and returns True.
        If _BeobachtungGroupBasis.HasChanges = False And
            _BeobachtungGroupBasis.HasChangesDetails = False And
            _BeobachtungGroupBasis.HasChangesZusatz = False _
            And _BeobachtungGroupBasis.HasChangesAutoData = False Then

            RaiseEvent Stored(False)
            Return True
        End If

        ' There are two validation layers: the control's CanStore fills ErrorList, then the
        ' object's own CanStore fills LastCanStoreErrors. Either list is joined with line breaks
        ' into ErrorMessage.
        If CanStore(ErrorList) = False Then
            ErrorMessage = StringListToString(ErrorList, "", "", True, "", vbNewLine)
            Return False
        End If

        With _BeobachtungGroupBasis
            If Not .CanStore Then
                ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbNewLine)
                Return False
            End If

            ' A failed Store(True) also takes its message from LastCanStoreErrors.
            If Not .Store(True) Then
                ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbNewLine)
                Return False
            End If

            ' After a successful save, the region and source values are passed to CheckReferenz
            ' with their combo dataset types.
            _App.NetObjects.ComboBoxDatasets.CheckReferenz(_BeobachtungGroupBasis.Region, clsComboBoxDatasets.eComboDatasetTyp.fk_BeobRegion)
            _App.NetObjects.ComboBoxDatasets.CheckReferenz(_BeobachtungGroupBasis.Quelle, clsComboBoxDatasets.eComboDatasetTyp.fk_BeobQuellenangabe)

            ' DoReloadData chooses between a full ReloadData(False) and a plain RefreshEnabled.
            ' Stored(True) is raised after either one.
            If DoReloadData Then
                ReloadData(False)
            Else
                RefreshEnabled()
            End If
            RaiseEvent Stored(True)
            Return True
        End With
    End Function
#End Region
#End Region

#Region "Kontextmenu - Beobachtungsart"
#Region "Definitionen"
#End Region
#Region "Eigenschaften"
#End Region
#Region "Klassenvariablen"
#End Region
#Region "Methoden"
#End Region
#Region "Eventhandler"
    ''' <summary>
    ''' Each header button opens its popup at the current mouse position, converted to control
    ''' coordinates. The enabled state of the entries is set in the matching BeforePopup handler
    ''' just before the menu shows.
    ''' </summary>
    Private Sub cmdBeobachtungAdd_Click()
        _ContextMenu_BeobachtungAdd.ShowPopup(Me, Me.PointToClient(MousePosition))
    End Sub

    Private Sub cmdBeobachtungAddNegativ_Click()
        _ContextMenu_BeobachtungAddNegativ.ShowPopup(Me, Me.PointToClient(MousePosition))
    End Sub

    Private Sub cmdBeobachtungAddNichtKartiert_Click()
        _ContextMenu_BeobachtungAddNichtKartiert.ShowPopup(Me, Me.PointToClient(MousePosition))
    End Sub

    Private Sub cmdAllgemeinMenu_Click()
        _ContextMenu_Allgemein.ShowPopup(Me, Me.PointToClient(MousePosition))
    End Sub

    Private Sub cmdOrtMenu_Click()
        _ContextMenu_Ort.ShowPopup(Me, Me.PointToClient(MousePosition))
    End Sub

#End Region
#End Region

#Region "Kontextmenu - GridGroupingControl"
#Region "Definitionen"
#End Region
#Region "Eigenschaften"
#End Region
#Region "Klassenvariablen"
#End Region
#Region "Methoden"
#End Region
#Region "Eventhandler"
    ''' <summary>
    ''' Entries that act on one observation (edit, go to record, literature mapping edits) need
    ''' exactly one selected row. Bulk actions need at least one selected row plus CanEditGroup. Go
    ''' to record and the two literature mapping edit entries ignore CanEditGroup. The literature
    ''' entries live in _MenuHelferAllgemein, not in the list helper.
    ''' </summary>
    Private Sub GridGroupingControl_ContextMenuOeffnet(sender As Object, e As CancelEventArgs) Handles GridGroupingControl.ContextMenuOeffnet
        _MenuHelferList.Eintrag(cMenu_List_EditBeobachtung).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt = 1)
        _MenuHelferList.Eintrag(cMenu_List_EditValueMemo).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferList.Eintrag(cMenu_List_EditValue).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferList.Eintrag(cMenu_List_SetKorrekturElemente).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferList.Eintrag(cMenu_List_DeleteBeobachtung).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferList.Eintrag(cMenu_List_ResolveFromGroup).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferList.Eintrag(cMenu_List_GotoDatensatz).Enabled = (GridGroupingControl.AnzahlAusgewaehlt = 1)

        _MenuHelferAllgemein.Eintrag(cMenu_List_AddLiteraturMapping).Enabled = (CanEditGroup And GridGroupingControl.AnzahlAusgewaehlt > 0)
        _MenuHelferAllgemein.Eintrag(cMenu_List_EditLiteraturMappingArt).Enabled = (GridGroupingControl.AnzahlAusgewaehlt = 1)
        _MenuHelferAllgemein.Eintrag(cMenu_List_EditLiteraturMappingBeobachtung).Enabled = (GridGroupingControl.AnzahlAusgewaehlt = 1)
    End Sub

    ''' <summary>
    ''' All seven species group entries follow CanEditGroup only. The negative and not-mapped menus
    ''' below apply the same rule to their own entries.
    ''' </summary>
    Private Sub BeobachtungAdd_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungAdd.BeforePopup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Amphibien).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Fische).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Voegel).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen).Enabled = CanEditGroup
        _MenuHelferBeobachtungAdd.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Pilze).Enabled = CanEditGroup
    End Sub

    Private Sub BeobachtungAddNegativ_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungAddNegativ.BeforePopup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNegativ.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze).Enabled = CanEditGroup
    End Sub

    Private Sub BeobachtungAddNichtKartiert_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_BeobachtungAddNichtKartiert.BeforePopup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen).Enabled = CanEditGroup
        _MenuHelferBeobachtungAddNichtKartiert.Eintrag(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze).Enabled = CanEditGroup
    End Sub

    ''' <summary>
    ''' IsNewGroup is True only when a group object is bound and its GUID_Daten is blank, so
    ''' creating an observer or origin is offered only for a group that has not been saved yet. With
    ''' no object bound, both entries are disabled.
    ''' </summary>
    Private Sub Allgemein_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Allgemein.BeforePopup
        Dim IsNewGroup As Boolean = False
        If Not _BeobachtungGroupBasis Is Nothing Then
            If _BeobachtungGroupBasis.GUID_Daten.Trim = "" Then IsNewGroup = True
        End If
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateBeobachter).Enabled = IsNewGroup
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateHerkunft).Enabled = IsNewGroup

        ' Each call passes an entry number and the current flag from ViewControlSettingsGroup, so
        ' the check marks are refreshed from the settings every time the menu opens.
        _MenuHelferAllgemein.HakenSetzen(30117, Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit)
        _MenuHelferAllgemein.HakenSetzen(30113, Optionen.ViewControlSettingsGroup.IsWeitereBeobachter)
        _MenuHelferAllgemein.HakenSetzen(30111, Optionen.ViewControlSettingsGroup.IsQuelle)
        _MenuHelferAllgemein.HakenSetzen(30112, Optionen.ViewControlSettingsGroup.IsHerkunft)
        _MenuHelferAllgemein.HakenSetzen(30114, Optionen.ViewControlSettingsGroup.IsHerausgabe)
        _MenuHelferAllgemein.HakenSetzen(30115, Optionen.ViewControlSettingsGroup.IsVerwendung)
        _MenuHelferAllgemein.HakenSetzen(30116, Optionen.ViewControlSettingsGroup.IsFlagService)


        ' The copy entry and its separator are shown only for application types ranked above
        ' GlobalUser. The copy-group entry additionally needs the ChangeBeobachtung right.
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Copy).Visible = (_App.Version.AppType > clsVersion.eApplicationType.GlobalUser)
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopySeperator).Visible = (_App.Version.AppType > clsVersion.eApplicationType.GlobalUser)
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Copy_Group).Enabled = _App.User.HasRights(eUserRights.ChangeBeobachtung, "", "", "")
    End Sub

    ''' <summary>
    ''' Raster assistant, coordinate code and height calculation follow CanEditOrtData, and place
    ''' search follows CanEditGroup. Saving a place is offered only while none is linked. Clearing
    ''' needs a linked place and edit rights, and editing needs only a linked place.
    ''' </summary>
    Private Sub Ort_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Ort.BeforePopup
        _MenuHelferOrt.Eintrag(cMenu_Ort_RasterAssistent).Enabled = (CanEditOrtData)
        _MenuHelferOrt.Eintrag(cMenu_Ort_CoordsCode).Enabled = CanEditOrtData
        _MenuHelferOrt.Eintrag(cMenu_Ort_CalcHoehe).Enabled = CanEditOrtData
        _MenuHelferOrt.Eintrag(cMenu_Ort_SearchOrt).Enabled = CanEditGroup
        _MenuHelferOrt.Eintrag(cMenu_Ort_SaveOrt).Enabled = NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort)
        _MenuHelferOrt.Eintrag(cMenu_Ort_ClearOrt).Enabled = (Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) And CanEditGroup)
        _MenuHelferOrt.Eintrag(cMenu_Ort_EditOrt).Enabled = Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort)

        ' This block must stay after the SaveOrt assignment above so that it overrides it when no
        ' group object is bound. ShowInMap is not set anywhere else here, so otherwise it keeps
        ' its previous state.
        If _BeobachtungGroupBasis Is Nothing Then
            _MenuHelferOrt.Eintrag(cMenu_Ort_ShowInMap).Enabled = False
            _MenuHelferOrt.Eintrag(cMenu_Ort_SaveOrt).Enabled = False
        End If

        _MenuHelferOrt.HakenSetzen(30132, Optionen.ViewControlSettingsGroup.IsBiotop)
        _MenuHelferOrt.HakenSetzen(30131, Optionen.ViewControlSettingsGroup.IsHoehe)
        _MenuHelferOrt.HakenSetzen(30130, Optionen.ViewControlSettingsGroup.IsRegion)
        _MenuHelferOrt.HakenSetzen(30134, Optionen.ViewControlSettingsGroup.IsShapeInformationen)
        _MenuHelferOrt.HakenSetzen(30136, Optionen.ViewControlSettingsGroup.IsSynonymeNummer)
    End Sub

    ''' <summary>
    ''' The text-box buttons call Menu_Clicked with Nothing for sender and arguments plus the menu
    ''' constant, so they run the same action as the corresponding menu entry.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ButtonClick() Handles txtOrtsbezeichnung.ButtonClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_SearchOrt)
    End Sub

    Private Sub txtHoehe_ButtonClick() Handles txtHoehe.ButtonClick
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_CalcHoehe)
    End Sub

    Private Sub cmdOrtShowMap_Click()
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_ShowInMap)
    End Sub

    ''' <summary>
    ''' With an exact date, validation is handed to txtDatum_Validating with a new CancelEventArgs,
    ''' so the e of this event is never cancelled here.
    ''' </summary>
    Private Sub txtMonat_Validating(sender As Object, e As CancelEventArgs) Handles txtMonat.Validating
        If HatDatum Then
            txtDatum_Validating(Nothing, New CancelEventArgs)
            Return
        End If

        Dim Monatstext As String = txtMonat.Value.Trim

        Dim Monat As Integer, Jahr As Integer
        ' Rewrites parsed text into a normal form. For example, month 3 and year 2020 give
        ' "3/2020", and a month that is not positive gives only "2020". Text that does not parse
        ' stays as typed.
        If BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(Monatstext, Monat, Jahr) Then
            If Monat > 0 Then txtMonat.Value = Monat & "/" & Jahr Else txtMonat.Value = Jahr
        End If
    End Sub

    ''' <summary>
    ''' Giving focus to the date clears the grid selection through List_Clear_Selection.
    ''' </summary>
    Private Sub txtDatum_GotFocus(sender As Object, e As EventArgs) Handles txtDatum.GotFocus
        List_Clear_Selection()
    End Sub

    Private Sub cmdOrtSearch_Click()
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_SearchOrt)
    End Sub

    Private Sub cmdOrtRasterAssistent_Click()
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_RasterAssistent)
    End Sub

    Private Sub cmdOrtCoordsCode_Click()
        Menu_Clicked(Nothing, Nothing, cMenu_Ort_CoordsCode)
    End Sub

    ''' <summary>
    ''' Dates before 1753 or after Now show a message and set e.Cancel, which keeps the focus in the
    ''' date field. A valid date is mirrored into txtMonat as month/year; for example, 14 March 2021
    ''' gives "3/2021".
    ''' </summary>
    Private Sub txtDatum_Validating(sender As Object, e As CancelEventArgs) Handles txtDatum.Validating
        If HatDatum Then
            If txtDatum.DateTime.Year < 1753 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum",
                                                   "Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                                                   "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Exclamation,
                                                   MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Return
            End If

            If txtDatum.DateTime > Now Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Datum",
                                                   "Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                                                   "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.",
                                                   _App.Version.AppTitle,
                                                   MessageBoxButtons.OK,
                                                   MessageBoxIcon.Exclamation,
                                                   MessageBoxDefaultButton.Button1)
                e.Cancel = True
                Return
            End If

            txtMonat.Value = txtDatum.DateTime.Month & "/" & txtDatum.DateTime.Year
        End If
    End Sub
#End Region
#End Region

#Region "Spalten"
    ''' <summary>
    ''' Builds the default column list from StdFields, uppercased and joined with "|", and uses it
    ''' as the fallback when reading the stored setting. It then rebuilds the list without
    ''' ColumnName, comparing trimmed and case-insensitive and skipping empty parts. The setting is
    ''' saved and the list refreshed only when the column was found. The result is always True. For
    ''' example, stored "ART|DATUM|ORT" minus "datum" gives "ART|ORT".
    ''' </summary>
    Public Function RemoveColumn(ColumnName As String) As Boolean
        Dim Spaltentext As String
        Dim Spaltenliste As System.Text.StringBuilder
        Dim Spalten() As String
        Dim Gefunden As Boolean = False

        Spaltenliste = New System.Text.StringBuilder

        For Each Feld As String In _Beobachtungen.StdFields
            If Spaltenliste.ToString = "" Then
                Spaltenliste.Append(Feld.Trim.ToUpper)
            Else
                Spaltenliste.Append("|" & Feld.Trim.ToUpper)
            End If
        Next

        Spaltentext = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Spaltenliste.ToString)
        ' The builder is emptied and reused for the result once the default has served as
        ' fallback.
        Spaltenliste.Clear()
        Spalten = Spaltentext.Split("|"c)

        For Each Spalte As String In Spalten
            If Spalte.Trim = "" Then Continue For

            If Spalte.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                Gefunden = True
            Else
                If Spaltenliste.ToString = "" Then
                    Spaltenliste.Append(Spalte.Trim.ToUpper)
                Else
                    Spaltenliste.Append("|" & Spalte.Trim.ToUpper)
                End If
            End If
        Next

        If Gefunden Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", Spaltenliste.ToString)
            RefreshList(False)
        End If

        Return True
    End Function
#End Region

#Region "Konstruktoren"
    ''' <summary>
    ''' Both constructors create the designer components and the header buttons. The second one also
    ''' assigns Application.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        KopfschaltflaechenAnlegen()
    End Sub

    Public Sub New(Application As clsApplication)
        InitializeComponent()
        KopfschaltflaechenAnlegen()
        Me.Application = Application
    End Sub
#End Region

#Region "GridGroupingControl"
    ''' <summary>
    ''' The grid's column events are forwarded to RemoveColumn and ShowColumnSelector, so removing a
    ''' column goes through the stored settings and the list refresh.
    ''' </summary>
    Private Sub GridGroupingControl_RemoveColumn(ColumnName As String) Handles GridGroupingControl.RemoveColumn
        RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingControl_ShowColumnSelector() Handles GridGroupingControl.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub GridGroupingControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridGroupingControl.CellDoubleClick
        ' Only a left double click opens the selected observation for editing; other buttons are
        ' ignored.
        If Not Button = MouseButtons.Left Then Return
        List_Edit_Selected_Beobachtung()
    End Sub

    ''' <summary>
    ''' A row gets the lock icon only when its change-protection value is not Nothing and not blank.
    ''' The trimmed value becomes the tooltip after the "Änderungsschutz: " prefix.
    ''' </summary>
    Private Sub GridGroupingControl_ZeilenkopfSymbol(e As ZeilenkopfSymbolEventArgs) Handles GridGroupingControl.ZeilenkopfSymbol
        Dim Aenderungsschutz As Object = e.Wert(_FieldName_Aenderungsschutz)
        If Aenderungsschutz Is Nothing Then Return
        If Aenderungsschutz.ToString.Trim = "" Then Return
        e.Bild = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Schloss)
        e.Kurzinfo = "Änderungsschutz: " & Aenderungsschutz.ToString.Trim
    End Sub
#End Region

End Class
End Namespace
