' Stores the header data of a group observation and drives the context menus of the
' Gruppenbeobachtung control. StoreData runs the save in a fixed order: HasData, then
' WriteDataToBeobachtung, which copies the control values into _BeobachtungGroupBasis, then the
' change flags, then CanStore, then Store. The menu handlers open drop-down menus below a header.
' Each Opening handler sets its items' Enabled and Checked state again from CanEditGroup,
' CanEditOrtData, the grid selection and Optionen, so the items always match the current state.
' Several button and field clicks reuse Menu_Clicked with a menu constant.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMultimedienDesktopInfoForms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMenuConstants
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGUIMode
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Partial Public Class Gruppenbeobachtung
    Inherits UserControl

    ''' <summary>
    ''' Returns True if any header field holds content. Text fields count when non-blank after Trim,
    ''' the GUID fields count when GUID_empty says they are set, and a linked Ort (GUID_Ort) counts
    ''' on its own. Because VB's And does not short-circuit, every field's Value is still read and
    ''' trimmed after the first hit; the HasData = False guard only keeps the result from changing.
    ''' </summary>
    Public Function HasData() As Boolean

        ' The function name serves as the result variable, so the result starts False and each
        ' line below can only turn it True.
        HasData = False

        If HasData = False And txtDatum.Value.Trim <> "" Then HasData = True

        If HasData = False And txtMonat.Value.Trim <> "" Then HasData = True
        ' Beobachter and Herkunft hold GUID text, so they are tested with GUID_empty rather than
        ' against blank text.
        If HasData = False And GUID_empty(txtBeobachter.Value.Trim) = False Then HasData = True
        If HasData = False And txtQuelle.Value.Trim <> "" Then HasData = True
        If HasData = False And GUID_empty(txtHerkunft.Value.Trim) = False Then HasData = True
        If HasData = False And txtWeitereBeobachter.Value.Trim <> "" Then HasData = True
        ' Only "0" counts as unset for the date accuracy, so blank text here counts as data.
        ' Herausgabe and Verwendung below treat both "0" and blank as unset.
        If HasData = False And txtGenauigkeitDatum.Value.Trim <> "0" Then HasData = True
        If HasData = False And txtHerausgabe.Value.Trim <> "0" And txtHerausgabe.Value.Trim <> "" Then HasData = True

        If HasData = False And txtVerwendung.Value.Trim <> "0" And txtVerwendung.Value.Trim <> "" Then HasData = True

        If HasData = False And txtOrtsbezeichnung.Value.Trim <> "" Then HasData = True
        If HasData = False And txtRegion.Value.Trim <> "" Then HasData = True
        If HasData = False And txtHoehe.Value.Trim <> "" Then HasData = True
        If HasData = False And txtBiotop.Value.Trim <> "" Then HasData = True
        ' GUID_Ort is not a text control, so a linked Ort makes the header count as filled even
        ' when all location texts are blank.
        If HasData = False And GUID_empty(GUID_Ort) = False Then HasData = True

    End Function

    ''' <summary>
    ''' Copies the control values into _BeobachtungGroupBasis without saving them. It returns False
    ''' and writes nothing when there is no group object or HasData finds nothing, and True
    ''' otherwise. StoreData must call it before reading the change flags, because the object only
    ''' shows changes after these assignments.
    ''' </summary>
    Public Function WriteDataToBeobachtung() As Boolean

        'Alle Daten in Beobachtung schreiben

        If _BeobachtungGroupBasis Is Nothing Then Return False
        If HasData() = False Then Return False

        With _BeobachtungGroupBasis

            ' A picker holding the minimum date, which has the text "01.01.0001 00:00:00" in this
            ' date format, is treated as no date. In that case Datum is cleared and month/year
            ' from txtMonat is used instead.
            If IsDate(txtDatum.Value) Then

                If txtDatum.Value.ToString = "01.01.0001 00:00:00" Then
                    .Datum = Nothing
                    ' Unlike the non-date branch below, Monat and Jahr keep their current values
                    ' here when the month text is blank.
                    If txtMonat.Value.Trim <> "" Then
                        .SetMonatJahrFromText(txtMonat.Value)
                    End If
                Else
                    .Datum = CDate(txtDatum.Value)
                End If

            Else

                ' Without a valid date, the month text decides the result: it is parsed into
                ' Monat/Jahr, or both are cleared when it is blank.
                .Datum = Nothing
                If txtMonat.Value.Trim <> "" Then
                    .SetMonatJahrFromText(txtMonat.Value)
                Else
                    .Monat = Nothing
                    .Jahr = Nothing
                End If

            End If


            ' The GUID text is assigned as it stands; HasData above only checked whether it is
            ' empty.
            .GUID_Beobachter = txtBeobachter.Value
            .Quelle = txtQuelle.Value

            .GUID_Herkunft = txtHerkunft.Value

            .Zusatz_WeitereBeobachter = txtWeitereBeobachter.Value
            ' Blank Herausgabe or Verwendung text counts as 0. CInt throws on non-numeric text, so
            ' these three fields must otherwise hold a number here.
            .ID_Herausgabegenauigkeit = If(txtHerausgabe.Value.Trim = "", 0, CInt(txtHerausgabe.Value))
            .ID_Verwendung = If(txtVerwendung.Value.Trim = "", 0, CInt(txtVerwendung.Value))

            .ID_GenauigkeitDatum = CInt(txtGenauigkeitDatum.Value)

            ' CBool on text accepts "True"/"False" or numeric text, with any non-zero number
            ' giving True, and throws on anything else.
            .Flag_Service = CBool(txtSyncronisation.Value)

            ' A set GUID_Ort is linked together with Flag_Basisort; an empty one is passed as ""
            ' and False so that the link is removed.
            If GUID_empty(GUID_Ort) = False Then
                .Set_GUID_Ort(GUID_Ort, Flag_Basisort)
            Else
                .Set_GUID_Ort("", False)
            End If

            ' The free location fields are written only when no Ort is linked or the linked Ort is
            ' a Basisort. For any other linked Ort the object's location fields are left
            ' untouched.
            If GUID_empty(GUID_Ort) = True Or Flag_Basisort = True Then
                .Ortsbezeichnung = txtOrtsbezeichnung.Value

                ' With a numeric tolerance, the value is both cast to eToleranz for the new find
                ' point and stored as ID_Toleranz.
                If IsNumber(txtToleranz.Value) = True Then

                    ' The find point is reset only when _Fundpunkt differs from the stored WGS84
                    ' coordinates, so an unchanged point is not recomputed. 4326 is the EPSG code
                    ' for WGS84.
                    If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                        .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, 4326,
                                         CType(CInt(txtToleranz.Value), clsEnums.eToleranz))
                    End If

                    .ID_Toleranz = CInt(txtToleranz.Value)

                Else
                    If .xWGS84 <> _Fundpunkt.X Or .yWGS84 <> _Fundpunkt.Y Then
                        ' With a non-numeric tolerance, the point is set with Nothing as the third
                        ' argument and no tolerance, and ID_Toleranz keeps its previous value.
                        .SetNewFundpunkt(_Fundpunkt.X, _Fundpunkt.Y, Nothing)
                    End If
                End If

                .Region = txtRegion.Value

                ' Dots become commas before the test, so with a comma decimal separator "412.7"
                ' becomes "412,7", and CInt rounds it to 413. Text that fails the test clears
                ' Hoehe.
                If IsNumber(txtHoehe.Value.Trim.Replace(".", ",")) Then
                    .Hoehe = CInt(txtHoehe.Value.Trim.Replace(".", ","))
                Else
                    .Hoehe = Nothing
                End If

                .Biotop = txtBiotop.Value


            End If

        End With

        Return True

    End Function

    ''' <summary>
    ''' Saves the group header and reports failure through the ByRef ErrorMessage. A True result
    ''' does not always mean something was stored: a deleted object, a non-editable group and an
    ''' unchanged object also return True. DoReloadData picks a full ReloadData(False) over a plain
    ''' RefreshEnabled after a successful store.
    ''' </summary>
    Private Function StoreData(Optional DoReloadData As Boolean = False, Optional ByRef ErrorMessage As String = "") As Boolean

        Dim TMPLastCanStoreErrors As New List(Of String)

        If _BeobachtungGroupBasis Is Nothing Then
            ErrorMessage = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
            Return False
        End If

        ' A deleted object returns True without raising Stored and without touching ErrorMessage.
        If _BeobachtungGroupBasis.IsDeleted = True Then Return True

        ' A group that cannot be edited counts as nothing to store: Stored(False) is raised and
        ' True returned, and the controls are not written into the object.
        If CanEditGroup = False Then
            RaiseEvent Stored(False)
            Return True
        End If

        If HasData() = False Then
            ErrorMessage = "Es sind bisher keine Kopfdaten für die Gruppenbeobachtung vorhanden."
            Return False
        End If

        ' This must come before the change check below, because the change flags only reflect the
        ' control values once they have been written into the object.
        If WriteDataToBeobachtung() = False Then
            ErrorMessage = "Die eingegebenen Kopfdaten konnten nicht gespeichert werden."
            Return False
        End If

        ' All four change flags must be False to skip the store. Any changed area, whether header,
        ' details, extra data or auto data, leads on to CanStore and Store.
        If _BeobachtungGroupBasis.HasChanges = False And
            _BeobachtungGroupBasis.HasChangesDetails = False And
            _BeobachtungGroupBasis.HasChangesZusatz = False And
            _BeobachtungGroupBasis.HasChangesAutoData = False Then
            ' Callers get Stored(False) for nothing changed, the same as for a non-editable group,
            ' and Stored(True) only after a real store.
            RaiseEvent Stored(False)
            Return True
        End If

        ' The control's own CanStore fills TMPLastCanStoreErrors. Its messages are joined with
        ' vbCrLf into ErrorMessage, and nothing is stored.
        If CanStore(TMPLastCanStoreErrors) = False Then
            ErrorMessage = StringListToString(TMPLastCanStoreErrors, "", "", True, "", vbCrLf)
            Return False
        End If

        With _BeobachtungGroupBasis

            ' The object's CanStore and a failed Store both report through .LastCanStoreErrors, so
            ' the caller gets the same kind of message in either case.
            If .CanStore = True Then
                If .Store(True) = True Then
                    ' Region and Quelle are passed to ComboBoxDatasets.CheckReferenz only after a
                    ' successful store, each with its own dataset type.
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_BeobachtungGroupBasis.Region, clsComboBoxDatasets.eComboDatasetTyp.Region)
                    _App.NetObjects.ComboBoxDatasets.CheckReferenz(_BeobachtungGroupBasis.Quelle, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                    If DoReloadData Then
                        ReloadData(False)
                    Else
                        RefreshEnabled()
                    End If

                    ' Stored(True) is raised only after the reload or refresh, so handlers see the
                    ' updated control.
                    RaiseEvent Stored(True)
                    Return True
                Else
                    ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                    Return False
                End If
            Else
                ErrorMessage = StringListToString(.LastCanStoreErrors, "", "", True, "", vbCrLf)
                Return False
            End If

        End With

    End Function

#Region "Menusections"

    ''' <summary>
    ''' Opens the add menu just inside the header's right edge. For a header at Left 0, Top 0 and
    ''' Width 300, the point is (295, 24) before PointToScreen. BelowLeft makes the menu extend
    ''' leftward from that point, under the button.
    ''' </summary>
    Private Sub cmdBeobachtungAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdBeobachtungAdd.Click

        Dim p As New Point

        p = New Point(HeaderBeobachtungen.Left + HeaderBeobachtungen.Width - 5, HeaderBeobachtungen.Top + 24)

        p = HeaderBeobachtungen.PointToScreen(p)

        _ContextMenu_BeobachtungAdd.Show(p, ToolStripDropDownDirection.BelowLeft)


    End Sub

    ''' <summary>
    ''' Uses the same placement as the add menu, for the negative-observation menu.
    ''' </summary>
    Private Sub cmdBeobachtungAddNegativ_Click(sender As System.Object, e As System.EventArgs) Handles cmdBeobachtungAddNegativ.Click

        Dim p As New Point

        p = New Point(HeaderBeobachtungen.Left + HeaderBeobachtungen.Width - 5, HeaderBeobachtungen.Top + 24)

        p = HeaderBeobachtungen.PointToScreen(p)

        _ContextMenu_BeobachtungAddNegativ.Show(p, ToolStripDropDownDirection.BelowLeft)


    End Sub

    ''' <summary>
    ''' Uses the same placement again, for the not-mapped menu.
    ''' </summary>
    Private Sub cmdBeobachtungAddNichtKartiert_Click(sender As System.Object, e As System.EventArgs) Handles cmdBeobachtungAddNichtKartiert.Click

        Dim p As New Point

        p = New Point(HeaderBeobachtungen.Left + HeaderBeobachtungen.Width - 5, HeaderBeobachtungen.Top + 24)

        p = HeaderBeobachtungen.PointToScreen(p)

        _ContextMenu_BeobachtungAddNichtKartiert.Show(p, ToolStripDropDownDirection.BelowLeft)

    End Sub

    ''' <summary>
    ''' Uses the same offsets of 5 px in from the right edge and 24 px down, with HeaderAllgemein as
    ''' the reference.
    ''' </summary>
    Private Sub cmdAllgemeinMenu_Click(sender As System.Object, e As System.EventArgs) Handles cmdAllgemeinMenu.Click

        Dim p As New Point

        p = New Point(HeaderAllgemein.Left + HeaderAllgemein.Width - 5, HeaderAllgemein.Top + 24)
        p = HeaderAllgemein.PointToScreen(p)

        _ContextMenu_Allgemein.Show(p, ToolStripDropDownDirection.BelowLeft)

    End Sub

    ''' <summary>
    ''' Uses offsets of 2 and 27. Unlike the other headers, the point is converted through tlpTop,
    ''' so HeaderOrt's Left and Top are taken as coordinates inside tlpTop.
    ''' </summary>
    Private Sub cmdOrtMenu_Click(sender As System.Object, e As System.EventArgs) Handles cmdOrtMenu.Click

        Dim p As New Point

        p = New Point(HeaderOrt.Left + HeaderOrt.Width - 2, HeaderOrt.Top + 27)

        p = tlpTop.PointToScreen(p)

        _ContextMenu_Ort.Show(p, ToolStripDropDownDirection.BelowLeft)

    End Sub

    ''' <summary>
    ''' Items are found by the text of the enum member, so each menu item's Name must equal the
    ''' member name. An item that is not found gives Nothing, and setting Enabled on it then throws.
    ''' </summary>
    Private Sub _ContextMenu_Datum_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Datum.Opening

        _ContextMenu_Datum.Items.Item(cMenu_Datum_Calender.ToString).Enabled = CanEditGroup
        _ContextMenu_Datum.Items.Item(cMenu_Datum_Delete.ToString).Enabled = CanEditGroup
        _ContextMenu_Datum.Items.Item(cMenu_Datum_Heute.ToString).Enabled = CanEditGroup

    End Sub

    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening

        ' Editing one observation needs exactly one selected record. The bulk actions below need
        ' at least one, and all of them also need CanEditGroup.
        _ContextMenu_List.Items(cMenu_List_EditBeobachtung.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count = 1
        _ContextMenu_List.Items(cMenu_List_EditValueMemo.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cMenu_List_EditValue.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cMenu_List_SetKorrekturElemente.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
        _ContextMenu_List.Items(cMenu_List_DeleteBeobachtung.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
        'Verknüpfung des Datensatzes lösen
        _ContextMenu_List.Items(cMenu_List_ResolveFromGroup.ToString).Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
        'Datensatz aufrufen
        _ContextMenu_List.Items(cMenu_List_GotoDatensatz.ToString).Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1

        'Referenzen
        Dim tmpMenu As ToolStripMenuItem
        Dim tmpMenuItem As ToolStripMenuItem
        ' CType on a missing item yields Nothing, so the submenu block is skipped if the Literatur
        ' item is absent. Its three sub-items, however, must exist.
        tmpMenu = CType(_ContextMenu_Allgemein.Items(cMenu_List_Literatur.ToString), ToolStripMenuItem)
        If Not tmpMenu Is Nothing Then
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_List_AddLiteraturMapping.ToString), ToolStripMenuItem)
            ' Adding a literature mapping needs edit rights and any selection, while the two edit
            ' entries below need exactly one record and do not check CanEditGroup.
            tmpMenuItem.Enabled = CanEditGroup And GridGroupingControl.Table.SelectedRecords.Count > 0
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_List_EditLiteraturMappingArt.ToString), ToolStripMenuItem)
            tmpMenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_List_EditLiteraturMappingBeobachtung.ToString), ToolStripMenuItem)
            tmpMenuItem.Enabled = GridGroupingControl.Table.SelectedRecords.Count = 1
        End If

    End Sub

    ''' <summary>
    ''' All seven taxon groups depend only on CanEditGroup; the grid selection plays no part in this
    ''' menu.
    ''' </summary>
    Private Sub _ContextMenu_BeobachtungAdd_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_BeobachtungAdd.Opening

        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Amphibien.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Fische.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Voegel.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Wirbellose.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Pflanzen.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAdd.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Pilze.ToString).Enabled = CanEditGroup

    End Sub

    Private Sub _ContextMenu_BeobachtungAddNegativ_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_BeobachtungAddNegativ.Opening

        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Amphibien.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Fische.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Saeugetiere.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Voegel.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Wirbellose.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pflanzen.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNegativ.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_Negativ_Pilze.ToString).Enabled = CanEditGroup

    End Sub

    Private Sub _ContextMenu_BeobachtungAddNichtKartiert_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_BeobachtungAddNichtKartiert.Opening

        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Amphibien.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Fische.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Saeugetiere.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Voegel.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Wirbellose.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pflanzen.ToString).Enabled = CanEditGroup
        _ContextMenu_BeobachtungAddNichtKartiert.Items.Item(cMenu_BeobachtungGroupBasis_AddNew_NichtKartiert_Pilze.ToString).Enabled = CanEditGroup

    End Sub

    ''' <summary>
    ''' b becomes True only when a group object exists and its GUID_Daten is blank. With no group
    ''' object, both create entries stay disabled.
    ''' </summary>
    Private Sub _ContextMenu_Allgemein_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Allgemein.Opening

        Dim b As Boolean = False

        Dim tmpMenu As ToolStripMenuItem
        Dim tmpMenuItem As ToolStripMenuItem

        If Not _BeobachtungGroupBasis Is Nothing Then
            If _BeobachtungGroupBasis.GUID_Daten.Trim = "" Then
                b = True
            End If
        End If

        _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_CreateBeobachter.ToString).Enabled = b
        _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_CreateHerkunft.ToString).Enabled = b

        'Felder
        tmpMenu = CType(_ContextMenu_Allgemein.Items(cMenu_Allgemein_Fields.ToString), ToolStripMenuItem)

        ' The check marks mirror the field-visibility flags in Optionen.ViewControlSettingsGroup
        ' and are set again on each opening, so they follow changes made elsewhere.
        If Not tmpMenu Is Nothing Then

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungGenauigkeitDatum.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsDatumsgenauigkeit

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungWeiterBeobachter.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsWeitereBeobachter

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungQuelle.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsQuelle

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungHerkunft.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsHerkunft

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungHerausgabe.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsHerausgabe

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungVerwendung.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsVerwendung

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.GruppenbeobachtungSynchronisation.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsFlagService

        End If

        ' The comparison uses the order of eAppType, so Copy and its separator show only for app
        ' types ranked above Home.
        _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_Copy.ToString).Visible = _App.Version.AppType > clsEnums.eAppType.Home
        _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_CopySeperator.ToString).Visible = _App.Version.AppType > clsEnums.eAppType.Home

        ' Copying the group depends on the user's eAddNew right, not on CanEditGroup.
        _ContextMenu_Allgemein.Items.Item(cMenu_Allgemein_Copy_Group.ToString).Enabled = _App.User.HasRights(eUserRights.eAddNew)
    End Sub

    Private Sub _ContextMenu_Ort_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Ort.Opening

        ' The grid assistant, coordinate code and height calculation change location data and
        ' depend on CanEditOrtData. Picking another Ort depends on CanEditGroup.
        _ContextMenu_Ort.Items.Item(cMenu_Ort_RasterAssistent.ToString).Enabled = CanEditOrtData
        _ContextMenu_Ort.Items.Item(cMenu_Ort_CoordsCode.ToString).Enabled = CanEditOrtData
        _ContextMenu_Ort.Items.Item(cMenu_Ort_CalcHoehe.ToString).Enabled = CanEditOrtData
        'setzt einen neuen Ort ein
        _ContextMenu_Ort.Items.Item(cMenu_Ort_SearchOrt.ToString).Enabled = CanEditGroup
        ' Saving as an Ort is offered only while no Ort is linked. Clearing needs a linked Ort and
        ' edit rights, and editing needs only a linked Ort.
        _ContextMenu_Ort.Items.Item(cMenu_Ort_SaveOrt.ToString).Enabled = GUID_empty(GUID_Ort)
        _ContextMenu_Ort.Items.Item(cMenu_Ort_ClearOrt.ToString).Enabled = GUID_empty(GUID_Ort) = False And CanEditGroup
        _ContextMenu_Ort.Items.Item(cMenu_Ort_EditOrt.ToString).Enabled = GUID_empty(GUID_Ort) = False

        ' Without a group object, ShowInMap and SaveOrt are disabled, overriding the SaveOrt state
        ' set above. In all other cases ShowInMap keeps whatever state it had before.
        If _BeobachtungGroupBasis Is Nothing Then
            _ContextMenu_Ort.Items.Item(cMenu_Ort_ShowInMap.ToString).Enabled = False
            _ContextMenu_Ort.Items.Item(cMenu_Ort_SaveOrt.ToString).Enabled = False
        End If

        Dim tmpMenu As ToolStripMenuItem
        Dim tmpMenuItem As ToolStripMenuItem
        tmpMenu = CType(_ContextMenu_Ort.Items(cMenu_Ort_MapProperties.ToString), ToolStripMenuItem)
        If Not tmpMenu Is Nothing Then
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_Ort_Map_Dateibasiert.ToString), ToolStripMenuItem)
            ' Each map-type entry is checked only when MapType equals its enum value. The IIf
            ' wrapper gives the same Boolean as the plain comparison. The file-based entry is
            ' visible only above Home.
            tmpMenuItem.Checked = CBool(IIf(Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.Images, True, False))
            tmpMenuItem.Visible = _App.Version.AppType > clsEnums.eAppType.Home
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_Ort_Map_WebTileServer.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = CBool(IIf(Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WebTileserver, True, False))
            tmpMenuItem = CType(tmpMenu.DropDownItems(cMenu_Ort_Map_WMS.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = CBool(IIf(Optionen.LocalizationSettings.MapType = clsEnums.eMapTypes.WMS, True, False))
        End If

        ' These check marks mirror the location field flags, in the same way as the Fields submenu
        ' of _ContextMenu_Allgemein.
        tmpMenu = CType(_ContextMenu_Ort.Items(cMenu_Ort_Fields.ToString), ToolStripMenuItem)

        If Not tmpMenu Is Nothing Then

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.TableOrtBiotop.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsBiotop

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.TableOrtHoehe.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsHoehe

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.TableOrtRegion.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsRegion

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.TableOrtShape.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsShapeInformationen

            tmpMenuItem = CType(tmpMenu.DropDownItems(eMenuConstants.TableOrtSynonyme.ToString), ToolStripMenuItem)
            tmpMenuItem.Checked = Optionen.ViewControlSettingsGroup.IsSynonymeNummer

        End If

    End Sub

    ''' <summary>
    ''' Clicks the search entry's action through Menu_Clicked with no sender or event args. CStr on
    ''' an enum yields its numeric value as text, while the Opening handlers use ToString, which
    ''' yields the member name.
    ''' </summary>
    Private Sub txtOrtsbezeichnung_ButtonClick() Handles txtOrtsbezeichnung.ButtonClick

        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_SearchOrt))

    End Sub

    ''' <summary>
    ''' The field's button runs the same height calculation as the Ort menu entry.
    ''' </summary>
    Private Sub txtHoehe_ButtonClick() Handles txtHoehe.ButtonClick

        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_CalcHoehe))

    End Sub

    ''' <summary>
    ''' The map button runs the ShowInMap menu action, whatever that menu item's Enabled state is at
    ''' the time.
    ''' </summary>
    Private Sub cmdOrtShowMap_Click(sender As System.Object, e As System.EventArgs) Handles cmdOrtShowMap.Click

        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_ShowInMap))

    End Sub

    ''' <summary>
    ''' With any date text besides the dots, validation is handed to txtDatum_Validating and the
    ''' month text is not normalized. Otherwise parsed text is rewritten as month/year: m = 3 gives
    ''' "3/" followed by the year, and m = 0 leaves only the year. Text that cannot be parsed stays
    ''' as typed.
    ''' </summary>
    Private Sub txtMonat_Validating1(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMonat.Validating

        If txtDatum.Value.Replace(".", "").Trim <> "" Then
            txtDatum_Validating(Nothing, Nothing)
            Exit Sub
        End If

        Dim t As String = txtMonat.Value.Trim
        Dim m As Integer
        Dim j As Integer

        If BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(t, m, j) Then
            If m > 0 Then
                txtMonat.Value = CStr(m) & "/" & CStr(j)
            Else
                txtMonat.Value = CStr(j)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The date menu opens at the mouse position rather than under a header.
    ''' </summary>
    Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick

        _ContextMenu_Datum.Show(MousePosition)

    End Sub

    ''' <summary>
    ''' Focusing the date clears the list selection, which also changes what the list menu enables.
    ''' </summary>
    Private Sub txtDatum_GotFocus(sender As Object, e As EventArgs) Handles txtDatum.GotFocus

        List_Clear_Selection()

    End Sub

    Private Sub txtOrtsbezeichnung_ValueChanged(Sender As Object) Handles txtOrtsbezeichnung.ValueChanged, txtHoehe.ValueChanged

    End Sub

    ''' <summary>
    ''' Reuses the search action of the Ort menu, the same one as the location field's button.
    ''' </summary>
    Private Sub cmdOrtSearch_Click(sender As Object, e As EventArgs) Handles cmdOrtSearch.Click

        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_SearchOrt))

    End Sub

    ''' <summary>
    ''' Reuses the grid assistant action of the Ort menu; Menu_Clicked receives it as numeric text.
    ''' </summary>
    Private Sub cmdOrtRasterAssistent_Click(sender As Object, e As EventArgs) Handles cmdOrtRasterAssistent.Click

        Menu_Clicked(Nothing, Nothing, CStr(cMenu_Ort_RasterAssistent))

    End Sub

#End Region

End Class
