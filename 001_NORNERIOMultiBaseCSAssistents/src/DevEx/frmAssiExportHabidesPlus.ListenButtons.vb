' Lets the user edit this export form's ID lists and saves the form's current settings. Adding
' opens a modal multi-select search dialog and passes each chosen value to AddListItem. Removing
' passes the numeric Tag of each selected list entry to RemoveListItem, and clearing empties the
' matching _IDs_ collection directly. Every path that changes something ends with one RefreshList
' call for the affected eListType, made after all changes for that action are done. SaveToRegistry
' writes the form's property values, the ID lists among them, as strings under the app title and
' cRegistryName.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Partial Class frmAssiExportHabidesPlus
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Asks the user for transport means from the HabidesBeförderungsarten dataset and adds each
    ''' one chosen to the Befoerderungsmittel list. The Methoden, Taetigkeit and WeitereTaetigkeit
    ''' methods below follow the same steps with a different dataset, caption and list type.
    ''' </summary>
    Private Sub BefoerderungsmittelHinzufuegen()
        ' Becomes True only when at least one value is actually added, so cancelling the dialog or
        ' choosing only blank values leads to no refresh.
        Dim aenderungVorgenommen As Boolean = False
        ' The Using block disposes the search form as soon as the selection has been read, which
        ' is before the list is refreshed.
        Using search As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            _app.NetObjects.Functions.SetStyle_ListSearch(search, _app)
            With search
                ' The same DisplayMember column is used for sorting, as the only visible column
                ' and as the captioned column, so the user sorts and reads by the display text
                ' alone.
                .SortedColumn = _app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten)
                .Datatable = _app.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                ' The ValueMember column is the index column but is kept hidden, so the user sees
                ' names while SelectedValues carries the values handed to AddListItem.
                .IndexColumn = _app.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten)
                .HeaderTitle = "Beförderungsmittel auswählen"
                .Text = "Beförderungsmittel hinzufügen"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten))
                .ColumnCaptions.Clear()
                .ColumnCaptions.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesBeförderungsarten), "Beförderungsmittel")
                ' With MultiSelect on, one dialog can return several values, and each one reaches
                ' AddListItem in the loop below.
                .MultiSelect = True
            End With
            ' Any result other than OK, such as closing the dialog, leaves the list unchanged.
            If search.ShowDialog(Me) = DialogResult.OK Then
                For Each value As String In search.SelectedValues
                    ' Values that are empty or hold only whitespace are skipped, so for example a
                    ' selection of "5" and "  " adds only "5".
                    If value.Trim <> "" Then
                        ' Every value goes through AddListItem with False as the third argument,
                        ' and the list is refreshed once after the loop.
                        AddListItem(eListType.Befoerderungsmittel, value, False)
                        aenderungVorgenommen = True
                    End If
                Next
            End If
        End Using
        ' The refresh runs after the Using block, so it happens once for the whole batch and never
        ' while the dialog is still open.
        If aenderungVorgenommen Then
            RefreshList(eListType.Befoerderungsmittel)
        End If
    End Sub
    ''' <summary>
    ''' Same flow as BefoerderungsmittelHinzufuegen, but it uses the HabidesAnordnungOderMethode
    ''' dataset and fills the Methoden list.
    ''' </summary>
    Private Sub MethodeHinzufuegen()
        Dim aenderungVorgenommen As Boolean = False
        Using search As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            _app.NetObjects.Functions.SetStyle_ListSearch(search, _app)
            With search
                .SortedColumn = _app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode)
                .Datatable = _app.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                .IndexColumn = _app.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode)
                .HeaderTitle = "Methoden auswählen"
                .Text = "Methode hinzufügen"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode))
                .ColumnCaptions.Clear()
                ' This caption is longer than the dialog title, naming means and agreements as
                ' well as methods.
                .ColumnCaptions.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesAnordnungOderMethode), "Mittel, Vereinbarung oder Methode")
                .MultiSelect = True
            End With
            If search.ShowDialog(Me) = DialogResult.OK Then
                For Each value As String In search.SelectedValues
                    If value.Trim <> "" Then
                        AddListItem(eListType.Methoden, value, False)
                        aenderungVorgenommen = True
                    End If
                Next
            End If
        End Using
        If aenderungVorgenommen Then
            RefreshList(eListType.Methoden)
        End If
    End Sub
    ''' <summary>
    ''' Reads from the HabidesTaetigkeit dataset and fills the Taetigkeit list.
    ''' </summary>
    Private Sub TaetigkeitHinzufuegen()
        Dim aenderungVorgenommen As Boolean = False
        Using search As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            _app.NetObjects.Functions.SetStyle_ListSearch(search, _app)
            With search
                .SortedColumn = _app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit)
                .Datatable = _app.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                .IndexColumn = _app.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit)
                .HeaderTitle = "Tätigkeit auswählen"
                .Text = "Wichtigste Tätigkeit hinzufügen"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit))
                .ColumnCaptions.Clear()
                .ColumnCaptions.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit), "Tätigkeit")
                .MultiSelect = True
            End With
            If search.ShowDialog(Me) = DialogResult.OK Then
                For Each value As String In search.SelectedValues
                    If value.Trim <> "" Then
                        AddListItem(eListType.Taetigkeit, value, False)
                        aenderungVorgenommen = True
                    End If
                Next
            End If
        End Using
        If aenderungVorgenommen Then
            RefreshList(eListType.Taetigkeit)
        End If
    End Sub
    ''' <summary>
    ''' Reads from the same HabidesTaetigkeit dataset as TaetigkeitHinzufuegen but adds to
    ''' WeitereTaetigkeit, so the two lists draw on one pool of values while staying separate.
    ''' </summary>
    Private Sub WeitereTaetigkeitHinzufuegen()
        Dim aenderungVorgenommen As Boolean = False
        Using search As New Standard.Components.Forms.DevEx.frmListSearch("", "")
            _app.NetObjects.Functions.SetStyle_ListSearch(search, _app)
            With search
                .SortedColumn = _app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit)
                .Datatable = _app.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                .IndexColumn = _app.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit)
                .HeaderTitle = "Tätigkeiten auswählen"
                .Text = "Weitere Tätigkeit hinzufügen"
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit))
                .ColumnCaptions.Clear()
                .ColumnCaptions.Add(_app.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HabidesTaetigkeit), "Tätigkeit")
                .MultiSelect = True
            End With
            If search.ShowDialog(Me) = DialogResult.OK Then
                For Each value As String In search.SelectedValues
                    If value.Trim <> "" Then
                        AddListItem(eListType.WeitereTaetigkeit, value, False)
                        aenderungVorgenommen = True
                    End If
                Next
            End If
        End Using
        If aenderungVorgenommen Then
            RefreshList(eListType.WeitereTaetigkeit)
        End If
    End Sub

    ''' <summary>
    ''' Each Leeren method clears its _IDs_ collection directly instead of going through
    ''' RemoveListItem, then refreshes that list; the refresh runs even when the collection was
    ''' already empty.
    ''' </summary>
    Private Sub RegionenLeeren()
        _IDs_Regionen.Clear()
        RefreshList(eListType.Region)
    End Sub
    Private Sub GruendeLeeren()
        _IDs_Grund.Clear()
        RefreshList(eListType.Grund)
    End Sub
    Private Sub BegruendungenLeeren()
        _IDs_Begruendung.Clear()
        RefreshList(eListType.Begruendung)
    End Sub
    Private Sub BefoerderungsmittelLeeren()
        _IDs_Befoerderungsmittel.Clear()
        RefreshList(eListType.Befoerderungsmittel)
    End Sub
    Private Sub MethodenLeeren()
        _IDs_Methoden.Clear()
        RefreshList(eListType.Methoden)
    End Sub
    Private Sub TaetigkeitenLeeren()
        _IDs_Taetigkeit.Clear()
        RefreshList(eListType.Taetigkeit)
    End Sub
    Private Sub WeitereTaetigkeitenLeeren()
        _IDs_WeitereTaetigkeit.Clear()
        RefreshList(eListType.WeitereTaetigkeit)
    End Sub

    ''' <summary>
    ''' Removes every selected region entry. The early exit means no refresh happens when nothing is
    ''' selected.
    ''' </summary>
    Private Sub RegionEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstRegionen.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstRegionen.SelectedItems
            ' The Tag holds the entry's ID. Only a Tag that passes IsNumber is converted with CInt
            ' and removed; for example, a Tag of 12 removes ID 12, while an entry whose Tag fails
            ' the check is skipped without error.
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Region, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        ' RefreshList waits until the loop over SelectedItems has finished, so it never runs while
        ' that collection is being enumerated.
        If aenderungVorgenommen Then
            RefreshList(eListType.Region)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstGrund and eListType.Grund.
    ''' </summary>
    Private Sub GrundEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstGrund.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstGrund.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Grund, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.Grund)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstBegruendung and eListType.Begruendung.
    ''' </summary>
    Private Sub BegruendungEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstBegruendung.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstBegruendung.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Begruendung, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.Begruendung)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstBefoerderungsmittel and
    ''' eListType.Befoerderungsmittel.
    ''' </summary>
    Private Sub BefoerderungsmittelEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstBefoerderungsmittel.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstBefoerderungsmittel.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Befoerderungsmittel, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.Befoerderungsmittel)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstMethoden and eListType.Methoden.
    ''' </summary>
    Private Sub MethodeEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstMethoden.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstMethoden.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Methoden, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.Methoden)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstTaetigkeiten and eListType.Taetigkeit.
    ''' </summary>
    Private Sub TaetigkeitEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstTaetigkeiten.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstTaetigkeiten.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.Taetigkeit, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.Taetigkeit)
        End If
    End Sub
    ''' <summary>
    ''' Same steps as RegionEntfernen, applied to lstWeitereTaetigkeiten and
    ''' eListType.WeitereTaetigkeit.
    ''' </summary>
    Private Sub WeitereTaetigkeitEntfernen()
        Dim aenderungVorgenommen As Boolean = False
        If lstWeitereTaetigkeiten.SelectedItems.Count = 0 Then Exit Sub
        For Each item As Standard.Controls.DevEx.ListItem In lstWeitereTaetigkeiten.SelectedItems
            If clsGlobalFunctions.IsNumber(item.Tag) Then
                RemoveListItem(eListType.WeitereTaetigkeit, CInt(item.Tag), False)
                aenderungVorgenommen = True
            End If
        Next
        If aenderungVorgenommen Then
            RefreshList(eListType.WeitereTaetigkeit)
        End If
    End Sub

    ''' <summary>
    ''' Speichern der letzten Formulareinstellung (welche Gruppe, welches Export-Typ, welche
    ''' Parameter gewählt wurden beim letzten Aufruf des Exports)
    ''' </summary>
    Private Sub SaveToRegistry()
        ' Every value is stored as a string under the app title, cRegistryName and a key name. The
        ' key string is the name the setting is stored under, so renaming one writes the value to
        ' a new entry.
        With _app.NetObjects.Registry
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Filename", Filename)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Referenznummer", Referenznummer)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ReferenznummerUser", ReferenznummerUser)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "UserID", UserID)
            ' Dates are written in day.month.year form with literal dots, so 5 March 2024 becomes
            ' "05.03.2024"; a date with no value is written as an empty string, so the previous
            ' date does not stay behind.
            If GueltigBis.HasValue Then
                .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "GueltigBis", GueltigBis.Value.ToString("dd.MM.yyyy"))
            Else
                .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "GueltigBis", "")
            End If
            If GueltigVon.HasValue Then
                .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "GueltigVon", GueltigVon.Value.ToString("dd.MM.yyyy"))
            Else
                .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "GueltigVon", "")
            End If
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Behoerde", Behoerde)
            ' Boolean flags are stored as "1" for True and "0" for False through IIf.
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AllBirdSpecies", IIf(AllBirdSpecies, "1", "0"))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IsSensible", IIf(IsSensible, "1", "0"))
            ' ID lists are turned into one string by IDListToString before saving. The lists
            ' edited above are saved through their IDs_ properties, and IDs_Art is saved the same
            ' way.
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Art", IDListToString(IDs_Art))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Regionen", IDListToString(IDs_Regionen))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Lagebeschreibung", Lagebeschreibung)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Grund", IDListToString(IDs_Grund))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Begruendung", IDListToString(IDs_Begruendung))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "RechtlicheBegruendung", RechtlicheBegruendung)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnforderungAnwendungSelektiv", AnforderungAnwendungSelektiv)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnforderungGeringeBegrenzteAnzahl", AnforderungGeringeBegrenzteAnzahl)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnforderungUeberwachteBedingungen", AnforderungUeberwachteBedingungen)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Taetigkeit", IDListToString(IDs_Taetigkeit))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_WeitereTaetigkeit", IDListToString(IDs_WeitereTaetigkeit))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "TaetigkeitWeitereAngaben", TaetigkeitWeitereAngaben)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Methoden", IDListToString(IDs_Methoden))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "MethodeWeiteres", MethodeWeiteres)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "IDs_Befoerderungsmittel", IDListToString(IDs_Befoerderungsmittel))
            ' The Anzahl values are passed to Save34uFormSetting as they are, without a
            ' conversion, while their NoValues flags further down are stored as "1" or "0".
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxAndere", AnzahlMaxAndere)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxBegruendung", AnzahlMaxBegruendung)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxBrutstaetten", AnzahlMaxBrutstaetten)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxEier", AnzahlMaxEier)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxIndividuen", AnzahlMaxIndividuen)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxNester", AnzahlMaxNester)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxRastplaetze", AnzahlMaxRastplaetze)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlMaxNoValues", IIf(AnzahlMaxNoValues, "1", "0"))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealAndere", AnzahlRealAndere)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealBegruendung", AnzahlRealBegruendung)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealBrutstaetten", AnzahlRealBrutstaetten)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealEier", AnzahlRealEier)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealIndividuen", AnzahlRealIndividuen)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealNester", AnzahlRealNester)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealRastplaetze", AnzahlRealRastplaetze)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "AnzahlRealNoValues", IIf(AnzahlRealNoValues, "1", "0"))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ChecksBernerAbkommen", IIf(ChecksBernerAbkommen, "1", "0"))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ChecksKeineAlternative", IIf(ChecksKeineAlternative, "1", "0"))
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ChecksVSRL", IIf(ChecksVSRL, "1", "0"))

            ' ChecksNichtSchaedlich and ChecksAlternativen are passed as they are, unlike the
            ' three Checks flags above, which are mapped to "1" or "0".
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ChecksNichtSchaedlich", ChecksNichtSchaedlich)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "ChecksAlternativen", ChecksAlternativen)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Bemerkungen", Bemerkungen)
            .Save34uFormSetting(_app.Version.AppTitle, cRegistryName, "Kontrollen", Kontrollen)

        End With

    End Sub

End Class
End Namespace
