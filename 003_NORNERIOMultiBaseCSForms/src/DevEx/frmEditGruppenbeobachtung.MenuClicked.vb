' Handles the context-menu commands of the group-observation edit form and sets up its extended
' species drop-down. Menu_Clicked gets a numeric command identifier from the sender or from an
' explicit tag and dispatches on it. The commands copy a field of _Beobachtung to the clipboard,
' save and then change the lock status, toggle one field's visibility in
' Optionen.ViewControlSettingsGroup and redraw, or start a species search. CheckComboArtExtended
' fills txtArtExtended from the shared ComboBoxDatasets according to what kind of species ID it
' gets. It stores the category the table was built for in the control's Tag, so a later call can
' tell whether the table can be reused.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace DevEx
Partial Public Class frmEditGruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Declarations"
#End Region

#Region "Menü"
    ''' <summary>
    ''' Shared handler for menu items and direct calls: when sTag is blank the identifier is read
    ''' from the sender, otherwise sTag alone decides the command and the sender is ignored for
    ''' identification.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
        ' Get menu identification
        Dim iKennung As Object = Nothing

        ' Open drop-downs are closed first, and DoEvents lets queued window messages be processed
        ' before the command touches the clipboard, saves data or redraws the form.
        CloseCombos()
        System.Windows.Forms.Application.DoEvents()

        ' Get Kennung
        If sTag.Trim = "" Then
            ' A sender without a numeric identifier ends the handler silently, so clicks on items
            ' that are not tagged with a number do nothing.
            iKennung = clsContextMenu.KennungVon(sender)
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(iKennung) Then Exit Sub
        Else
            ' A non-numeric tag also exits silently; a numeric one is kept as a string and
            ' converted by CInt in the Select Case, e.g. sTag "500011" selects the species-ID copy
            ' below.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            iKennung = sTag
        End If

        ' Select the Tag - Option
        Select Case CInt(iKennung)

            ' Each copy command clears the clipboard before checking _Beobachtung, so with no
            ' observation loaded the clipboard is left empty rather than holding its previous
            ' content; the copied value passes through NZ with "" as the fallback.
            Case 500002 ' Menu_Edit_Data_Copy_GUID_Observation
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Daten, ""))
                End If

            Case 500001 ' Menu_Edit_Data_Copy_ID_Observation
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Daten, ""))
                End If

            Case 500004 ' Menu_Edit_Data_Copy_GUID_Observer
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Bestimmer, ""))
                End If

            Case 500005 ' Menu_Edit_Data_Copy_GUID_Collector
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.GUID_Sammlung, ""))
                End If

            Case 500011 ' Menu_Edit_Data_Copy_ID_Species
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Art, ""))
                End If

            Case 500017 ' Menu_Edit_Data_Copy_ID_Einheit
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Einheit, ""))
                End If

            Case 500012 ' Menu_Edit_Data_Copy_ID_Evidence
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Nachweistyp, ""))
                End If

            Case 500014 ' Menu_Edit_Data_Copy_ID_Quality
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Qualitaet, ""))
                End If

            Case 500016 ' Menu_Edit_Data_Copy_ID_Habitat
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    ' The entry labelled Habitat copies ID_Quartiertyp of the observation.
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Quartiertyp, ""))
                End If

            Case 500015 ' Menu_Edit_Data_Copy_ID_Reproduktion
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Reproduktion, ""))
                End If

            Case 500013 ' Menu_Edit_Data_Copy_ID_Behavior
                System.Windows.Forms.Clipboard.Clear()
                If _Beobachtung IsNot Nothing Then
                    System.Windows.Forms.Clipboard.SetText(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_Beobachtung.ID_Verhalten, ""))
                End If

            ' Lock changes need both the application-wide AllowLockItems setting and the user's
            ' eEditLockStatus right; And evaluates both sides, so HasRights is called even when
            ' locking is disabled.
            Case 200007 ' Menu_Edit_Data_Lock_Unlock
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus) Then
                    ' Data speichern
                    Dim m As String = ""
                    ' Pending edits are saved before the lock status changes; if StoreData fails,
                    ' its message m is shown and the handler exits with the lock status untouched
                    ' and no refresh.
                    If Not StoreData(False, m) Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten konnten nicht gespeichert werden", m, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) : Exit Sub
                    ' False unlocks the record; RefreshEnabled then updates which controls may be
                    ' edited under the new status.
                    SetNewLockStatus(False)
                    RefreshEnabled()
                End If

            Case 200006 ' Menu_Edit_Data_Lock_Lock
                If _App.UserRights.AllowLockItems And _App.User.HasRights(clsEnums.eUserRights.eEditLockStatus) Then
                    ' Data speichern
                    Dim m As String = ""
                    ' Same save-first rule as unlocking: a failed save leaves the record unlocked.
                    If Not StoreData(False, m) Then Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Daten konnten nicht gespeichert werden", m, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) : Exit Sub
                    ' True locks the record, and the refresh afterwards lets the enabled state of
                    ' the controls follow the new lock.
                    SetNewLockStatus(True)
                    RefreshEnabled()
                End If

            ' Field-visibility toggles flip one flag, persist all options with Store, rebuild the
            ' layout with RefreshDesign and only then reload the data into it; a second click on
            ' the same item restores the previous state.
            Case 200003 ' Menu_in_out_field_Bestimmer
                Optionen.ViewControlSettingsGroup.IsBestimmer = Not Optionen.ViewControlSettingsGroup.IsBestimmer
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 200004 ' Menu_in_out_field_Sammlung
                Optionen.ViewControlSettingsGroup.IsSammlung = Not Optionen.ViewControlSettingsGroup.IsSammlung
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            ' From here on, each in_out_field command follows the same flip, Store, RefreshDesign,
            ' RefreshData sequence with its own flag.
            Case 400007 ' Menu_in_out_field_Allochthonie
                Optionen.ViewControlSettingsGroup.IsAllochthonie = Not Optionen.ViewControlSettingsGroup.IsAllochthonie
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400010 ' Menu_in_out_field_AnzahlBlühend
                Optionen.ViewControlSettingsGroup.IsAnzahlBluehend = Not Optionen.ViewControlSettingsGroup.IsAnzahlBluehend
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400009 ' Menu_in_out_field_AnzahlMännlichWeiblich
                Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich = Not Optionen.ViewControlSettingsGroup.IsAnzahlMaennlichWeiblich
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400011 ' Menu_in_out_field_AnzahlDetails
                Optionen.ViewControlSettingsGroup.IsAnzahlDetails = Not Optionen.ViewControlSettingsGroup.IsAnzahlDetails
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400008 ' Menu_in_out_field_Einheit
                Optionen.ViewControlSettingsGroup.IsEinheit = Not Optionen.ViewControlSettingsGroup.IsEinheit
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400017 ' Menu_in_out_field_Nachweissicherheit
                Optionen.ViewControlSettingsGroup.IsNachweissicherheit = Not Optionen.ViewControlSettingsGroup.IsNachweissicherheit
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400019 ' Menu_in_out_field_Substrat
                Optionen.ViewControlSettingsGroup.IsSubstrat = Not Optionen.ViewControlSettingsGroup.IsSubstrat
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400020 ' Menu_in_out_field_Substratzustand
                Optionen.ViewControlSettingsGroup.IsSubstratzustand = Not Optionen.ViewControlSettingsGroup.IsSubstratzustand
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400021 ' Menu_in_out_field_Trägerbaum
                Optionen.ViewControlSettingsGroup.IsTraegerbaum = Not Optionen.ViewControlSettingsGroup.IsTraegerbaum
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400022  ' Menu_in_out_field_Deckung
                Optionen.ViewControlSettingsGroup.IsDeckung = Not Optionen.ViewControlSettingsGroup.IsDeckung
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400018 ' Menu_in_out_field_Alter
                Optionen.ViewControlSettingsGroup.IsAlter = Not Optionen.ViewControlSettingsGroup.IsAlter
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400006 ' Menu_in_out_field_Qualitaet
                Optionen.ViewControlSettingsGroup.IsQualitaet = Not Optionen.ViewControlSettingsGroup.IsQualitaet
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400013 ' Menu_in_out_field_Nachweistyp
                Optionen.ViewControlSettingsGroup.IsNachweistyp = Not Optionen.ViewControlSettingsGroup.IsNachweistyp
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400014 ' Menu_in_out_field_Verhalten
                Optionen.ViewControlSettingsGroup.IsVerhalten = Not Optionen.ViewControlSettingsGroup.IsVerhalten
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400015 ' Menu_in_out_field_Reproduktion
                Optionen.ViewControlSettingsGroup.IsReproduktion = Not Optionen.ViewControlSettingsGroup.IsReproduktion
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            Case 400016 ' Menu_in_out_field_Anzahl
                Optionen.ViewControlSettingsGroup.IsAnzahl = Not Optionen.ViewControlSettingsGroup.IsAnzahl
                Optionen.Store()
                RefreshDesign()
                RefreshData()

            ' The species search opens only when the observation may be edited; otherwise the
            ' command is ignored without a message.
            Case 400001 ' Add Art by Doppelclick
                If Not CanEditBeobachtung Then Exit Sub
                ' Searh Art
                SearchArt()

            ' These identifiers are recognised but have no action; any identifier not listed at
            ' all also falls through the Select Case without effect.
            Case 200005 ' Menu_Edit_Data_Paste_Data

            Case 400002 ' Menu_in_out_field_BST_Name

            Case 400003 ' Menu_in_out_field_BST_Vorname

            Case 400004 ' Menu_in_out_field_BST_Titel

            Case 400005 ' Menu_in_out_field_Projekte

            Case 400012 ' Menu_in_out_field_Status

            Case 500003 ' Menu_Edit_Data_Copy_Data

            Case 500006 ' Menu_Edit_Data_Copy_Data_DataClass

            Case 500007 ' Menu_Edit_Data_Copy_Verbreitung

            Case 500008 ' Menu_Edit_Data_Copy_Verbreitung_KatFlora

            Case 500009 ' Menu_Edit_Data_Copy_Verbreitung_RoteListe

            Case 500010 ' Menu_Edit_Data_Copy_Verbreitung_Natura_2000

        End Select

    End Sub
#End Region

    ''' <summary>
    ''' The dummy-species and negative/not-mapped checks are two separate If blocks rather than
    ''' If/Else, so an ID matching neither leaves txtArtExtended unchanged. Both blocks read
    ''' _Beobachtung.ID_Kategorie, so an observation must be loaded before this is called.
    ''' </summary>
    Private Sub CheckComboArtExtended(ByVal ID_Art As Integer, Optional ByVal sValue As String = "")

        ' ComboBox Einstellen
        Dim sVisible As New List(Of String)
        Dim sDummyValueMember As String = ""
        Dim sArtValueMember As String = ""

        ' Dummy species: the dummy dataset is refreshed from its source every time, and the
        ' drop-down shows only its display-member column, filtered by the observation's category.
        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsDummyArt(ID_Art) Then

            _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.DummyArt)

            ' Visible Columns
            sVisible.Clear()
            sVisible.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt))

            With txtArtExtended
                .Type = FilterTextBox.eType.DropDown
                .OwnerForm = Me.ParentForm
                .AddDataTable(_App.NetObjects.
                        ComboBoxDatasets.
                        StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.DummyArt,
                                     True,
                                     _Beobachtung.ID_Kategorie), _
                                     _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt),
                                     _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.DummyArt),
                            sVisible)
            End With
            ' Tag "0" marks the table as the dummy list, so the comparison with ID_Kategorie in
            ' the other branch treats it as built for category 0. The value is assigned as passed,
            ' without the numeric normalisation used below.
            txtArtExtended.Tag = "0"
            txtArtExtended.Refresh()
            txtArtExtended.Value = sValue

        End If

        ' For negative-record and not-mapped IDs the value must be numeric: blank or non-numeric
        ' input becomes "0", e.g. "" or "abc" both end as "0".
        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNegativnachweis(ID_Art) Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsNichtKartiert(ID_Art) Then

            If sValue.Trim = "" Then sValue = "0"
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' If the category's species dataset is missing from the cache or its key has changed,
            ' the control's table is outdated and is dropped so it gets rebuilt below.
            If Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then
                txtArtExtended.ClearDataTable()
            End If

            ' A table built for another category is dropped as well. CInt(Tag) compares the
            ' category stored at the end of the previous call, or "0" from the dummy branch.
            If Not txtArtExtended.DataTable Is Nothing Then
                If Not CInt(txtArtExtended.Tag) = _Beobachtung.ID_Kategorie Then
                    ' Clear Datatable and refresh
                    txtArtExtended.ClearDataTable()
                End If
            End If

            ' The user-display column serves both as the visible column and as the display member,
            ' set again below whenever it differs.
            sArtValueMember = "Art_User_Display"

            ' A rebuild happens when no table is left or the cache is stale. The row filter
            ' "ID_Art < 9999990" keeps only rows whose ID_Art is below that bound in the list.
            If txtArtExtended.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Or _App.NetObjects.ComboBoxDatasets.HasChangedKey(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)) Then

                ' Visible Columns
                sVisible.Clear()
                sVisible.Add(sArtValueMember)

                With txtArtExtended
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.
                        ComboBoxDatasets.
                        StdDataTable(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie),
                                     True,
                                     _Beobachtung.ID_Kategorie, , "ID_Art < 9999990"),
                            sArtValueMember,
                            _App.NetObjects.ComboBoxDatasets.ValueMember(_App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie)),
                            sVisible)
                End With
            Else
                ' Visible Columns
                sVisible.Clear()
                ' Reuse path: the existing table stays, only the visible columns are reset, and
                ' ClearValues resets the values previously added to it.
                sVisible.Add(sArtValueMember)

                txtArtExtended.VisibleColumns = sVisible

                ' Clear Datatable and refresh
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie))
            End If

            If Not txtArtExtended.DisplayMember = sArtValueMember Then
                txtArtExtended.DisplayMember = sArtValueMember
            End If

            ' sValue is added to the table when it is not already present, so the Value assignment
            ' at the end has a matching entry, e.g. the "0" produced by the normalisation above.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArtExtended.DataTable, _App.NetObjects.ComboBoxDatasets.GetArtenComboDatasetTyp(_Beobachtung.ID_Kategorie), sValue)
            End If

            With txtArtExtended
                ' The category recorded here is what the Tag comparison on the next call uses to
                ' decide whether the table can be reused; the control is redrawn only when it
                ' reports MustRefresh.
                .Tag = _Beobachtung.ID_Kategorie
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

    End Sub

End Class
End Namespace
