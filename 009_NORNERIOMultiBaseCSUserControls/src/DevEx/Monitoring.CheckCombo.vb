' Keeps the dropdown lists of the filter text boxes on the Allgemein panel filled and shows a
' given value in one of them. CheckCombo finds the target box by object reference and normalises
' the value: boxes keyed by GUID turn a blank value into the empty GUID, and numeric boxes turn a
' blank or non-numeric value into "0". The list is then either loaded again from
' _App.NetObjects.ComboBoxDatasets, or the existing table is passed to ClearValues. After that,
' the value is added to the table if it is missing, the box is refreshed, and the value is
' assigned. The Beobachter, Bestimmer, Quelle, Sammlung and Herkunft boxes store the dataset's
' Ticks, and Herkunft also stores its filter in Tag, so that the next call can decide whether to
' load again.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Partial Public Class Monitoring
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Each If block below compares Control with one box using Is, so only the block for that exact
    ''' object does any work, and a control matching no box leaves everything unchanged. The blocks
    ''' are separate Ifs rather than ElseIf, so every comparison runs on every call. sValue must not
    ''' be Nothing for the boxes whose blocks call sValue.Trim, because Trim on Nothing throws.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        ' Holds the display-member name that is passed to AddDataTable as its last argument. Each
        ' block clears it before adding its own name, so the list never carries an entry over from
        ' another dataset type.
        Dim lstHidden As New List(Of String)
        ' Only the txtHerkunft block gives this a value; for every other box it stays empty and is
        ' never read.
        Dim strFilter As String = ""

        If _App Is Nothing Then Exit Sub
        ' Most StdDataTable calls below read _Beobachtung.ID_Kategorie, so returning here keeps
        ' them from running without an observation.
        If _Beobachtung Is Nothing Then Exit Sub

        ' Beobachter box: GUID-valued, and it reloads when the dataset reports an update against
        ' the Ticks this box stored last time.
        If Control Is Allgemein.txtBeobachter Then

            ' A blank or whitespace-only value becomes the empty GUID in the standard format from
            ' FormatGUID_Std, so ContainsValue, AddValue and Value always receive a GUID-shaped
            ' string rather than "".
            If sValue.Trim = "" Then
                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            ' VB's Or does not short-circuit, so IsUpdated is evaluated even when DataTable is
            ' Nothing. The box's Ticks passed here is the value set at the end of the previous
            ' call for this box.
            If Allgemein.txtBeobachter.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Allgemein.txtBeobachter.Ticks) Then
                If Not (_Beobachtung Is Nothing) Then

                    lstHidden.Clear()
                    ' The Beobachter display member is the one entry in lstHidden for this load.
                    lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                    With Allgemein.txtBeobachter
                        .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                        .OwnerForm = Me.ParentForm
                        ' Loads the Beobachter dataset restricted by the observation's
                        ' ID_Kategorie (the third argument); the remaining optional arguments are
                        ' left at their defaults.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), lstHidden)
                    End With
                End If
            Else
                ' The table is kept, and it is handed to ClearValues for the Beobachter type
                ' instead of being rebuilt.
                With Allgemein.txtBeobachter
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                End With
            End If

            With Allgemein.txtBeobachter
                ' If the value is not yet in the table, AddValue puts it there, so the table holds
                ' a row for the value assigned just below, even when the loaded dataset lacks it.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                End If
            End With

            ' The refresh runs before Value is set, so the value is applied to the list after any
            ' pending refresh.
            If Allgemein.txtBeobachter.MustRefresh Then Allgemein.txtBeobachter.Refresh()
            Allgemein.txtBeobachter.Value = sValue
            ' Stores the dataset's current Ticks. The next call's IsUpdated check compares against
            ' this value to decide whether to reload.
            Allgemein.txtBeobachter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

        End If

        ' Bestimmer box: it uses the same Beobachter dataset type, category filter and tick
        ' handling as txtBeobachter, but keeps its own DataTable and Ticks.
        If Control Is Allgemein.txtBestimmer Then

            If sValue.Trim = "" Then
                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            ' Ticks here is txtBestimmer's own, so each box reloads independently, even though
            ' both read the Beobachter dataset.
            If Allgemein.txtBestimmer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, Allgemein.txtBestimmer.Ticks) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With Allgemein.txtBestimmer
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter), lstHidden)
                End With
            Else
                With Allgemein.txtBestimmer
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
                End With
            End If

            With Allgemein.txtBestimmer
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
                End If
            End With

            If Allgemein.txtBestimmer.MustRefresh Then Allgemein.txtBestimmer.Refresh()
            Allgemein.txtBestimmer.Value = sValue
            Allgemein.txtBestimmer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

        End If

        ' Quelle box: unlike its neighbours, it does not replace a blank value, so an empty or
        ' whitespace string goes unchanged to ContainsValue, AddValue and Value.
        If Control Is Allgemein.txtQuelle Then

            ' Reloads when no table exists or the Quelle dataset reports an update against this
            ' box's stored Ticks.
            If Allgemein.txtQuelle.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Quelle, Allgemein.txtQuelle.Ticks) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle))

                With Allgemein.txtQuelle
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Loads the Quelle dataset for the observation's category, with the usual
                    ' display and value members.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quelle,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quelle), lstHidden)
                End With
            Else
                With Allgemein.txtQuelle
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle)
                End With
            End If

            ' Makes sure the table has a row for sValue, which may be an empty string here.
            With Allgemein.txtQuelle
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
                End If
            End With

            If Allgemein.txtQuelle.MustRefresh Then Allgemein.txtQuelle.Refresh()
            Allgemein.txtQuelle.Value = sValue
            ' Records the Quelle dataset's Ticks so the next call can detect a change.
            Allgemein.txtQuelle.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Quelle)

        End If

        ' Sammlung box: it follows the GUID pattern of txtBeobachter, using the Sammlung dataset
        ' type.
        If Control Is Allgemein.txtSammlung Then

            ' Blank becomes the formatted empty GUID, as in the Beobachter block.
            If sValue.Trim = "" Then
                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            If Allgemein.txtSammlung.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Sammlung, Allgemein.txtSammlung.Ticks) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung))

                With Allgemein.txtSammlung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Loads the Sammlung dataset filtered by the observation's ID_Kategorie.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Sammlung,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Sammlung), lstHidden)
                End With
            Else
                With Allgemein.txtSammlung
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
                End With
            End If

            With Allgemein.txtSammlung
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Sammlung, sValue)
                End If
            End With

            If Allgemein.txtSammlung.MustRefresh Then Allgemein.txtSammlung.Refresh()
            Allgemein.txtSammlung.Value = sValue
            ' The stored Ticks are compared through IsUpdated on the next call.
            Allgemein.txtSammlung.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)

        End If

        ' Herkunft box: its list may be narrowed by a per-user filter, and the filter used at load
        ' time is kept in Tag to spot later changes.
        If Control Is Allgemein.txtHerkunft Then

            strFilter = ""
            ' Both conditions are evaluated (And does not short-circuit). The user filter applies
            ' only when the user's mode is CollectorHerkunft and Herkunft_HasItems is true;
            ' otherwise strFilter stays "", which means no extra filter is passed.
            If _App.User.Herkunft_Mode = clsEnums.eModeHerkunft.CollectorHerkunft And _App.User.Herkunft_HasItems Then
                strFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
            End If

            ' Tag is written at the end of every run of this block, so once a table exists, Tag
            ' holds the filter it was loaded with.
            If Allgemein.txtHerkunft.DataTable IsNot Nothing Then
                ' Example: a first call in CollectorHerkunft mode with items stores the user
                ' filter in Tag. If the mode later changes, strFilter becomes "", which no longer
                ' matches Tag, so the table is cleared before the load check below.
                If Allgemein.txtHerkunft.Tag.ToString <> strFilter Then

                    Allgemein.txtHerkunft.ClearDataTable()

                End If
            End If


            ' Blank becomes the formatted empty GUID, as in the other GUID-keyed boxes.
            If sValue.Trim = "" Then
                sValue = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
            End If

            ' This check runs after the possible ClearDataTable, so the load decision sees the
            ' box's state after any filter change.
            If Allgemein.txtHerkunft.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.IsUpdated(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, Allgemein.txtHerkunft.Ticks) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

                With Allgemein.txtHerkunft
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' strFilter is passed as StdDataTable's fifth argument, alongside the category
                    ' in the third.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft,, _Beobachtung.ID_Kategorie,, strFilter,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), lstHidden)
                End With

            Else

                With Allgemein.txtHerkunft
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
                End With

            End If

            ' Makes sure the table has a row for sValue before it is assigned below.
            With Allgemein.txtHerkunft
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
                End If
            End With

            If Allgemein.txtHerkunft.MustRefresh Then Allgemein.txtHerkunft.Refresh()
            Allgemein.txtHerkunft.Value = sValue
            ' Stores the Herkunft dataset's Ticks for the next IsUpdated comparison.
            Allgemein.txtHerkunft.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

            ' Saves the filter this table was built with. It must be written after the load so the
            ' comparison at the top of the block matches what is actually loaded.
            Allgemein.txtHerkunft.Tag = strFilter

        End If

        ' Qualitaet box: a numeric value whose list reloads based on InCache instead of Ticks, so
        ' no Ticks are stored for it.
        If Control Is Allgemein.txtQualitaet Then

            If sValue.Trim = "" Then
                ' A blank value becomes "0".
                sValue = "0"
            End If

            ' Anything IsNumber rejects also becomes "0". For example, "abc" ends up as "0", while
            ' "3" passes through unchanged.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' Reloads when the box has no table or the FotoQualitaet dataset is not in the cache;
            ' otherwise the existing table goes to ClearValues.
            If Allgemein.txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet))

                With Allgemein.txtQualitaet
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Loads the FotoQualitaet dataset for the observation's category.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet), lstHidden)
                End With
            Else
                With Allgemein.txtQualitaet
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet)
                End With
            End If

            ' Adds sValue, which is now always a number string, to the table if it is missing.
            With Allgemein.txtQualitaet
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FotoQualitaet, sValue)
                End If
            End With

            ' Refreshes if needed, then sets the value; this box's Ticks are never updated here.
            With Allgemein.txtQualitaet
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' Herausgabe box: uses the same numeric normalisation and InCache rule, with the
        ' HerausgabeAufForderung dataset.
        If Control Is Allgemein.txtHerausgabe Then

            If sValue.Trim = "" Then
                ' A blank value becomes "0".
                sValue = "0"
            End If

            ' Any value that IsNumber rejects also becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' Reloads when there is no table or the HerausgabeAufForderung dataset is not cached.
            If Allgemein.txtHerausgabe.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung))

                With Allgemein.txtHerausgabe
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Loads the HerausgabeAufForderung dataset for the observation's category.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung), lstHidden)
                End With
            Else
                With Allgemein.txtHerausgabe
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung)
                End With
            End If

            ' Guarantees the table has a row for the numeric value assigned below.
            With Allgemein.txtHerausgabe
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.HerausgabeAufForderung, sValue)
                End If
            End With

            ' Refreshes if needed and then assigns the value; no Ticks are recorded.
            If Allgemein.txtHerausgabe.MustRefresh Then Allgemein.txtHerausgabe.Refresh()
            Allgemein.txtHerausgabe.Value = sValue

        End If

        ' Verwendung box: numeric, and its list comes from the cBreiteZeilenspalte dataset type.
        If Control Is Allgemein.txtVerwendung Then

            If sValue.Trim = "" Then
                ' A blank value becomes "0".
                sValue = "0"
            End If

            ' A non-numeric value also becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' The load condition is cache-based, like the other numeric boxes.
            If Allgemein.txtVerwendung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte))

                With Allgemein.txtVerwendung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Loads cBreiteZeilenspalte rows for the observation's category.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte), lstHidden)
                End With
            Else
                With Allgemein.txtVerwendung
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte)
                End With
            End If

            ' Adds sValue to the table when ContainsValue reports it missing.
            With Allgemein.txtVerwendung
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cBreiteZeilenspalte, sValue)
                End If
            End With

            ' Refreshes before the value is assigned.
            If Allgemein.txtVerwendung.MustRefresh Then Allgemein.txtVerwendung.Refresh()
            Allgemein.txtVerwendung.Value = sValue

        End If

        ' Nachweissicherheit box: numeric, using the cParameter_Gangart dataset.
        If Control Is Allgemein.txtNachweissicherheit Then

            ' A blank value becomes "0".
            If sValue.Trim = "" Then
                sValue = "0"
            End If

            ' Anything IsNumber rejects becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' Reloads when there is no table or cParameter_Gangart is not in the cache.
            If Allgemein.txtNachweissicherheit.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart))

                With Allgemein.txtNachweissicherheit
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Passes 0 as the category instead of _Beobachtung.ID_Kategorie, so this list
                    ' does not depend on the observation's category.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart,, 0,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart), lstHidden)
                End With
            Else
                With Allgemein.txtNachweissicherheit
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart)
                End With
            End If

            ' Adds the value to the table if ContainsValue does not find it.
            With Allgemein.txtNachweissicherheit
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart, sValue)
                End If
            End With

            ' Refreshes if needed, then assigns the value; no Ticks are kept.
            With Allgemein.txtNachweissicherheit
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' First-assessment box: identical to txtNachweissicherheit, with the same
        ' cParameter_Gangart type and category 0, but it holds its own DataTable.
        If Control Is Allgemein.txtNachweissicherheit_Erstbewertung Then

            ' A blank value becomes "0".
            If sValue.Trim = "" Then
                sValue = "0"
            End If

            ' A non-numeric value becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' This box has its own table, so a missing table here triggers a load even if
            ' txtNachweissicherheit already has one.
            If Allgemein.txtNachweissicherheit_Erstbewertung.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart))

                With Allgemein.txtNachweissicherheit_Erstbewertung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Category 0 again, matching the txtNachweissicherheit load.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart,, 0,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart), lstHidden)
                End With
            Else
                With Allgemein.txtNachweissicherheit_Erstbewertung
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart)
                End With
            End If

            ' Makes sure the numeric value has a row in this box's table.
            With Allgemein.txtNachweissicherheit_Erstbewertung
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cParameter_Gangart, sValue)
                End If
            End With

            ' Refreshes before the value is set.
            With Allgemein.txtNachweissicherheit_Erstbewertung
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

        ' Toleranz box: numeric, with the FenstergroesseMeter dataset, and sorted by ID_Sort after
        ' each load.
        If Control Is Allgemein.txtToleranz Then

            ' A blank value becomes "0".
            If sValue.Trim = "" Then
                sValue = "0"
            End If

            ' A non-numeric value becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' Reloads on a missing table or when FenstergroesseMeter is not cached.
            If Allgemein.txtToleranz.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter))

                With Allgemein.txtToleranz
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter), lstHidden)

                    ' The sort column and direction are set only when the table is loaded; the
                    ' Else branch leaves them as they were.
                    .SortedColumn = "ID_Sort"
                    .SortDirection = System.ComponentModel.ListSortDirection.Ascending
                End With
            Else
                ' The existing table is passed to ClearValues, and its earlier sort settings stay
                ' in place.
                With Allgemein.txtToleranz
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter)
                End With
            End If

            ' Adds sValue if missing so the assignment below has a matching row.
            With Allgemein.txtToleranz
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FenstergroesseMeter, sValue)
                End If
            End With

            ' Refreshes if needed and sets the value; no Ticks are stored.
            If Allgemein.txtToleranz.MustRefresh Then Allgemein.txtToleranz.Refresh()
            Allgemein.txtToleranz.Value = sValue

        End If

        ' Territorium box: follows the same numeric and sorted pattern as txtToleranz, using the
        ' cTerritorium dataset.
        If Control Is Allgemein.txtTerritorium Then

            ' A blank value becomes "0".
            If sValue.Trim = "" Then
                sValue = "0"
            End If

            ' A value IsNumber rejects becomes "0".
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue) = False Then
                sValue = "0"
            End If

            ' Reloads when there is no table or cTerritorium is not in the cache.
            If Allgemein.txtTerritorium.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.cTerritorium) Then
                lstHidden.Clear()
                lstHidden.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cTerritorium))

                With Allgemein.txtTerritorium
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.cTerritorium,, _Beobachtung.ID_Kategorie,,,), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.cTerritorium), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.cTerritorium), lstHidden)

                    ' Sorting by ID_Sort ascending is applied only right after a load.
                    .SortedColumn = "ID_Sort"
                    .SortDirection = System.ComponentModel.ListSortDirection.Ascending
                End With
            Else
                With Allgemein.txtTerritorium
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cTerritorium)
                End With
            End If

            ' Makes sure the table has a row for sValue.
            With Allgemein.txtTerritorium
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cTerritorium, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.cTerritorium, sValue)
                End If
            End With

            ' Refreshes before assigning the final value.
            If Allgemein.txtTerritorium.MustRefresh Then Allgemein.txtTerritorium.Refresh()
            Allgemein.txtTerritorium.Value = sValue

        End If

    End Sub

End Class
End Namespace
