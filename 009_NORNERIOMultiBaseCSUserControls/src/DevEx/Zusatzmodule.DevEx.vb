' Provides the column picker, new-Aufnahme creation, context menus, application wiring and
' trash-deletion logic for a user control derived from ctlBase that shows Zusatzmodule data.
' ShowColumnSelector joins the standard fields into a "|"-separated string, reads the saved column
' list with that string as the last argument, and marks the matching entries in a reusable
' frmColumnSelection. AddAufnahme, ReloadData_Ort and DeleteBeobachtung change data and then end
' in RefreshData or RefreshList. The shared state is _App, the cached _ColSelection form and the
' current _Aufnahme. Every context-menu entry routes to the one Menu_Clicked handler and is
' identified by its own constant.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class Zusatzmodule
    Inherits ctlBase

#Region "Spaltenauswahl / Aufnahme"

    ''' <summary>
    ''' The selection form is created and given _App only on the first call, then reused. Each later
    ''' call rebuilds its content from the current saved setting before showing it again.
    ''' </summary>
    Public Sub ShowColumnSelector()
        If _ColSelection Is Nothing Then
            _ColSelection = New frmColumnSelection
            _ColSelection.Application = _App
        End If

        ' Both UseWaitCursor and Cursor are set. DoEvents lets the wait cursor appear before the
        ' rebuild work starts.
        UseWaitCursor = True
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' The form is reused, so entries from an earlier call are cleared first. Without this, the
        ' "Zusatzmodule" type and its columns would be added a second time.
        _ColSelection.ClearTypes()

        Dim tStdFields As New System.Text.StringBuilder
        Dim tSetting As String
        Dim tColumns() As String
        Dim tFound As Boolean

        ' Joins the trimmed standard field names with "|", so " Art" and "Datum " give
        ' "Art|Datum". The separator is skipped while the builder is still empty, so a blank first
        ' field adds nothing and the next field starts the string.
        For Each tField As String In AddInDataList.StdFields
            If tStdFields.ToString = "" Then
                tStdFields.Append(tField.ToString.Trim)
            Else
                tStdFields.Append("|" & tField.ToString.Trim)
            End If
        Next

        ' Reads the "Columns" entry stored under the application title and this control's
        ' RegistryName, passing the joined standard fields as the last argument. The result is
        ' then split back on "|".
        tSetting = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, RegistryName, "Columns", tStdFields.ToString)
        tColumns = tSetting.Split("|"c)

        With _ColSelection
            .AddType("Zusatzmodule", Nothing)
            ' Adds every non-blank field from AllFields as a column, checked only if the saved
            ' list contains it. The match is case-insensitive and ignores surrounding spaces, and
            ' the scan stops at the first hit. With saved "art|Datum ", the field "Art" is checked
            ' and "Ort" is not.
            For Each tField As String In AddInDataList.AllFields
                If tField.Trim <> "" Then
                    tFound = False
                    For Each tColumn As String In tColumns
                        If tColumn.ToLower.Trim = tField.ToLower.Trim Then
                            tFound = True
                            Exit For
                        End If
                    Next
                    ' The caption shown comes from GetFieldCaption, while the raw field name is
                    ' passed as the column key.
                    .AddTypeColumn("Zusatzmodule", AddInDataList.GetFieldCaption(tField), tField, tFound)
                End If
            Next
        End With

        ' FillTypes runs only after all AddType/AddTypeColumn calls. It then selects the single
        ' type added above.
        With _ColSelection
            .FillTypes()
            .SelectedType = "Zusatzmodule"
        End With

        ' The cursor is reset before ShowDialog, which does not return until the modal dialog is
        ' closed.
        UseWaitCursor = False
        Cursor = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        _ColSelection.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Does nothing unless CanAddAufnahme is true. If an Aufnahme exists and the add-in type is
    ''' Gewoelle, the current Gewoelle data is stored first. Only after a successful store is
    ''' GUID_Aufnahme cleared. For other add-in types, the existing Aufnahme is left as it is before
    ''' the refresh. If no Aufnahme exists yet, one is created with an empty GUID.
    ''' </summary>
    Public Sub AddAufnahme()
        If Not CanAddAufnahme Then Exit Sub

        UseWaitCursor = True
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        If _Aufnahme IsNot Nothing Then
            Select Case AddInType
                Case clsEnums.eAddInType.Gewoelle
                    If Not Zusatzmodule_Daten_Gewoelle.Store(True, "") Then
                        ' If storing fails, the method leaves without refreshing, and the current
                        ' Aufnahme keeps its GUID. This path resets the cursor but skips the
                        ' DoEvents used at the normal end.
                        UseWaitCursor = False
                        Cursor = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If
                    _Aufnahme.GUID_Aufnahme = ""
            End Select
        Else
            _Aufnahme = New clsAufnahme(_App, "")
        End If

        ' RefreshEnabled runs after the reload, so enabled states are worked out from the
        ' refreshed data.
        RefreshData(True)
        RefreshEnabled()

        UseWaitCursor = False
        Cursor = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region 'Spaltenauswahl / Aufnahme

#Region "Kontextmenüs"

    ''' <summary>
    ''' Builds four menus. Three are created on this control for the group header: new observation,
    ''' negative record and not-mapped species. The fourth is created on the grid for the list. Each
    ''' entry passes its own constant and the shared Menu_Clicked handler.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim tControls As New NORNERIO.Standard.Components.clsControls

        'Context-Menü für Gruppierungskopf
        _ContextMenu_BeobachtungGroupBasisen = _MenuHelferBeobachtungGroupBasisen.MenueAnlegen(Me)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Amphibien, "Neue Beobachtung: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_p), "Neue Beobachtung: Amphibien/Reptilien", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Fische, "Neue Beobachtung: Fische", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_f), "Neue Beobachtung: Fische", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere, "Neue Beobachtung: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_s), "Neue Beobachtung: Säugetiere", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Voegel, "Neue Beobachtung: Vögel", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_v), "Neue Beobachtung: Vögel", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Wirbellose, "Neue Beobachtung: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_w), "Neue Beobachtung: Wirbellose", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Pflanzen, "Neue Beobachtung: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_pf), "Neue Beobachtung: Pflanzen", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Pilze, "Neue Beobachtung: Pilze", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_l), "Neue Beobachtung: Pilze", AddressOf Menu_Clicked)
        ' Brutplatz and Rast-/Schlafplatz reuse the bird add icon, and both Biber entries reuse
        ' the mammal add icon.
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Brutplatz, "Neue Beobachtung: Brutplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_v), "Neue Beobachtung: Brutplatz", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz, "Neue Beobachtung: Rast- /Schlafplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_v), "Neue Beobachtung: Rast- /Schlafplatz", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_Biber, "Neue Beobachtung: Biber", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_s), "Neue Beobachtung: Biber", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisen.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisen, cMenu_BeobachtungGroupBasis_AddNew_BiberKuerzel, "Neue Beobachtung: Biber (Tastenkürzel)", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_add_s), "Neue Beobachtung: Biber (Tastenkürzel)", AddressOf Menu_Clicked)
        ' The negative-record menu has nine entries and, unlike the eleven-entry menu above, no
        ' Biber items.
        _ContextMenu_BeobachtungGroupBasisenNegativ = _MenuHelferBeobachtungGroupBasisenNegativ.MenueAnlegen(Me)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Amphibien_Negativ, "Negativnachweis: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_r), "Negativnachweis: Amphibien/Reptilien", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Fische_Negativ, "Negativnachweis: Fische", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_f), "Negativnachweis: Fische", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_Negativ, "Negativnachweis: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_s), "Negativnachweis: Säugetiere", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Voegel_Negativ, "Negativnachweis: Vögel", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_v), "Negativnachweis: Vögel", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_Negativ, "Negativnachweis: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_w), "Negativnachweis: Wirbellose", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_Negativ, "Negativnachweis: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_pf), "Negativnachweis: Pflanzen", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Pilze_Negativ, "Negativnachweis: Pilze", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_l), "Negativnachweis: Pilze", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_Negativ, "Negativnachweis: Brutplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_v), "Negativnachweis: Brutplatz", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNegativ.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNegativ, cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_Negativ, "Negativnachweis: Rast- /Schlafplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNegativ_add_v), "Negativnachweis: Rast- /Schlafplatz", AddressOf Menu_Clicked)
        ' The not-mapped menu mirrors the nine negative-record categories. Its third and fifth
        ' text arguments differ in wording ("Nicht kartierte Art" and "Nicht Kartiert").
        _ContextMenu_BeobachtungGroupBasisenNichtKartiert = _MenuHelferBeobachtungGroupBasisenNichtKartiert.MenueAnlegen(Me)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Amphibien_NichtKartiert, "Nicht kartierte Art: Amphibien/Reptilien", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_r), "Nicht Kartiert: Amphibien/Reptilien", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Fische_NichtKartiert, "Nicht kartierte Art: Fische", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_f), "Nicht Kartiert: Fische", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Saeugetiere_NichtKartiert, "Nicht kartierte Art: Säugetiere", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_s), "Nicht Kartiert: Säugetiere", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Voegel_NichtKartiert, "Nicht kartierte Art: Vögel", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_v), "Nicht Kartiert: Vögel", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Wirbellose_NichtKartiert, "Nicht kartierte Art: Wirbellose", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_w), "Nicht Kartiert: Wirbellose", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Pflanzen_NichtKartiert, "Nicht kartierte Art: Pflanzen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_pf), "Nicht Kartiert: Pflanzen", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Pilze_NichtKartiert, "Nicht kartierte Art: Pilze", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_pl), "Nicht Kartiert: Pilze", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Brutplatz_NichtKartiert, "Nicht kartierte Art: Brutplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_v), "Nicht Kartiert: Brutplatz", AddressOf Menu_Clicked)
        _MenuHelferBeobachtungGroupBasisenNichtKartiert.EintragAnlegen(_ContextMenu_BeobachtungGroupBasisenNichtKartiert, cMenu_BeobachtungGroupBasis_AddNew_Schlafplatz_NichtKartiert, "Nicht kartierte Art: Rast- /Schlafplatz", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.BeobachtungNichtKartiert_add_v), "Nicht Kartiert: Rast- /Schlafplatz", AddressOf Menu_Clicked)

        'Context-Menü für Zuordnungsliste
        _ContextMenu_List = _MenuHelferList.MenueAnlegen(GridGroupingControl)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_CopyValue, "Kopieren", Nothing, "Kopieren", AddressOf Menu_Clicked)
        ' Separators split the list menu into copy, record actions, navigation and column
        ' configuration.
        _MenuHelferList.TrennerSetzen(0)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_EditBeobachtung, "Beobachtung bearbeiten", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_bearbeiten), "Beobachtung bearbeiten...", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_CopyBeobachtung, "Beobachtung kopieren", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung_kopieren), "Beobachtung kopieren...", AddressOf Menu_Clicked)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_DeleteBeobachtung, "Beobachtung(en) löschen", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Loeschen), "Beobachtung(en) löschen", AddressOf Menu_Clicked)
        _MenuHelferList.TrennerSetzen(0)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_GotoDatensatz, "Zum Einzeldatensatz wechseln", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.Beobachtung), "Zum Einzeldatensatz wechseln", AddressOf Menu_Clicked)
        _MenuHelferList.TrennerSetzen(0)
        _MenuHelferList.EintragAnlegen(_ContextMenu_List, cMenu_List_ShowColumnSelector, "Spaltenkonfiguration", _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.AuswahlTrue), "Spaltenauswahl anpassen", AddressOf Menu_Clicked)

        ' Only the list menu is attached to the grid here. The three group menus are stored in
        ' fields and are not attached in this method.
        GridGroupingControl.ContextMenuDev = _ContextMenu_List

    End Sub

#End Region 'Kontextmenüs

#Region "App"

    ''' <summary>
    ''' Passes this control's Application to each data, detail, Biberrevier, journal and
    ''' documentation sub-control so that they all work with the same application object.
    ''' </summary>
    Private Sub SetApplication()

        Zusatzmodule_Daten.Application = Application

        Zusatzmodule_Daten_Fische_Standard.Application = Application
        Zusatzmodule_Daten_Grossvoegel.Application = Application
        Zusatzmodule_Daten_Gewoelle.Application = Application

        Zusatzmodule_Details_Fische_Standard.Application = Application
        Zusatzmodule_Details_Grossvoegel.Application = Application
        Zusatzmodule_Details_Gewoelle.Application = Application
        Zusatzmodule_Details_Ort.Application = Application
        Zusatzmodule_Details_Biber.Application = Application
        Zusatzmodule_Details_Fledermaeuse.Application = Application

        Zusatzmodule_Biberrevieritems.Application = Application
        Zusatzmodule_Journal.Application = Application
        Zusatzmodule_Dokumentation.Application = Application

        ' Karten-Unterformular
        MapViewer.SetApplication(_App, cRegistryName)

    End Sub

#End Region 'App

#Region "Form-Handling"

    ''' <summary>
    ''' Does nothing when Ort is Nothing. Otherwise Ort reloads before RefreshData(False) runs, so
    ''' the refresh sees the reloaded Ort.
    ''' </summary>
    Public Sub ReloadData_Ort()

        If Ort Is Nothing Then Exit Sub

        Ort.ReloadData()
        RefreshData(False)

    End Sub

    ''' <summary>
    ''' Legt die in der Liste ausgewählten Beobachtungen zur Löschung vor.
    ''' </summary>
    Public Sub DeleteSelectedBeobachtungen()

        ' Stops unless CanEdit is true, and also stops when the grid has no selection.
        If Not CanEdit Then Exit Sub

        Dim tGUIDs_Daten As New List(Of String)

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Reads GUID_Daten from each selected row. NZ turns a null into "" and FormatGUID_Std
        ' normalises the text, so every selected row adds exactly one entry. The wait cursor
        ' covers only this collection loop.
        For tIndex As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
            tGUIDs_Daten.Add(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(GridGroupingControl.AusgewaehlterWert(tIndex, "GUID_Daten"), "").ToString))
        Next
        Cursor = System.Windows.Forms.Cursors.Default
        If tGUIDs_Daten.Count = 0 Then Exit Sub

        ' Confirmation, rights checks and the refresh all take place in DeleteBeobachtung.
        DeleteBeobachtung(tGUIDs_Daten)

    End Sub

    Public Sub CloseCombos()
        ' Only the Gewoelle data control is told to close its combos.
        Zusatzmodule_Daten_Gewoelle.CloseCombos()
    End Sub

    ''' <summary>
    ''' Stops on an empty list or when AddInDataList.CanEditData is false. It then asks with
    ''' singular or plural wording, and any answer other than Yes leaves every record untouched.
    ''' </summary>
    Private Sub DeleteBeobachtung(GUIDs_Daten As List(Of String))
        Dim tBeobachtung As clsBeobachtung = Nothing

        If GUIDs_Daten.Count = 0 Then Exit Sub
        If Not AddInDataList.CanEditData Then Exit Sub

        Select Case GUIDs_Daten.Count
            Case 1
                If Not clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung löschen?", "Möchten Sie diese Beobachtung wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then Exit Sub
            Case Else
                If Not clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtungen löschen?", "Möchten Sie diese Beobachtungen wirklich löschen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then Exit Sub
        End Select

        ' A single clsBeobachtung is created for the first GUID and then reused. For each later
        ' entry only its GUID_Daten is reassigned.
        For Each tGUID_Daten As String In GUIDs_Daten
            If tBeobachtung Is Nothing Then
                tBeobachtung = New clsBeobachtung(_App, tGUID_Daten)
            Else
                tBeobachtung.GUID_Daten = tGUID_Daten
            End If
            ' Delete rights are checked per record against its GUID_User. Records the user may not
            ' delete are skipped without a message. Allowed ones are only flagged as trash and
            ' stored, not removed.
            If _App.User.HasRights(clsEnums.eUserRights.Loeschen, tBeobachtung.GUID_User, "", "") Then
                tBeobachtung.Flag_Trash = True
                tBeobachtung.Store(True)
            End If
        Next

        ' The list is refreshed even when no record was flagged. For example, with three GUIDs and
        ' delete rights only on the second, only that one is trashed and the list still reloads.
        RefreshList(True)
    End Sub

#End Region 'Form-Handling

End Class
End Namespace
