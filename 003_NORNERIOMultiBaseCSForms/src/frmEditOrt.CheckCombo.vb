' Fills and selects the lookup controls of the place editing form with values that come from other
' dialogs. CheckCombo takes a control and a value and runs only the block whose field is that same
' object. Each block binds its FilterTextBox to a standard table from the shared ComboBoxDatasets
' object when it has none, or else calls ClearValues on the table it holds. It then makes sure the
' value is in that table, refreshes the control when it asks for it, and sets its Value. Blocks
' differ in when a held table is rebound: some rebind when their dataset has left the cache, some
' when the dataset's Ticks stamp differs from the one stored on the control, and the rest bind
' only once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eStdCombo
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eStdApplications
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eCommands
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDynEditControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.ePunktObjektDynEditControls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDynDataControlls
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Assistents

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Private Methods "

#Region " Über Combos von anderen Dialogen "

    ''' <summary>
    ''' Control is compared by reference (Is) with each lookup field in turn, and every block is a
    ''' separate If, so a control that matches no field leaves the form unchanged. sValue is ByVal,
    ''' so the defaults substituted below stay local and never reach the caller. A Nothing sValue
    ''' throws at the first .Trim in the blocks that trim. In the Synchronisation and
    ''' Schutzwuerdigkeit blocks it counts as empty, because Nothing = "" is True in VB.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        ' Scratch list of column names handed to AddDataTable. Every binding path clears it and
        ' adds exactly the dataset's DisplayMember, so the list holds one entry whenever
        ' AddDataTable runs. Nothing from an earlier binding can leak into the next one.
        Dim alControls As New List(Of String)

        ' Toleranz lookup. Its Value is set from sValue as it comes, with no substitute for blank
        ' text, unlike the person and Gebiete blocks further down.
        If Control Is txtToleranz Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' VB's Or does not short-circuit, so InCache is evaluated even when DataTable is
            ' Nothing. The table is built on first use. It is rebuilt whenever the
            ' Toleranz dataset is no longer in the shared cache.
            If (txtToleranz.DataTable Is Nothing) Or 'cache
               (Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Toleranz)) Then
                ' Clearing first keeps the list to the single Toleranz display column, whatever it
                ' held before.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Toleranz))
                ' oFT is only a FilterTextBox-typed alias of txtToleranz, so the With block below
                ' configures the same control object.
                oFT = txtToleranz
                With oFT
                    ' Type, OwnerForm and IsShowAllIfOnlyOneLeft are set only on this binding
                    ' path. A control that keeps its table through the Else branch keeps the
                    ' settings from its latest binding.
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    ' The drop-down is given the form's ParentForm as owner, not Me. If this form
                    ' is not hosted in a parent form, ParentForm is Nothing and that is what is
                    ' assigned.
                    .OwnerForm = Me.ParentForm
                    ' Table, display column, value column and filter columns all come from
                    ' eComboDatasetTyp.Toleranz, so the column names passed here belong to the
                    ' table passed with them.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Toleranz), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Toleranz), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Toleranz), alControls)
                    ' IsShowAllIfOnlyOneLeft is set in seven blocks: Toleranz, Region, Biotop,
                    ' Qualitaet, Gewaesser, Synchronisation and Schutzwuerdigkeit. No person,
                    ' Gebiete, FFH or monitoring lookup sets it.
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' This branch is reached only when a table is already held and the dataset is
                ' still cached. ClearValues runs before the membership test, so the ContainsValue
                ' step below decides afresh whether sValue needs a row.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, eComboDatasetTyp.Toleranz)
            End If

            ' A value produced elsewhere may be absent from the standard list. It is added so the
            ' control can still show it, and the ContainsValue guard stops repeated calls with the
            ' same value from adding it twice.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, eComboDatasetTyp.Toleranz, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, eComboDatasetTyp.Toleranz, sValue)
            End If

            ' Refresh comes after the value has been made present and before Value is assigned, so
            ' any refresh runs on the table that already holds the entry.
            If txtToleranz.MustRefresh Then txtToleranz.Refresh()

            ' Value is assigned last in this block.
            txtToleranz.Value = sValue

        End If

        ' Region lookup works with a timestamp instead of the cache flag, and it is the only one
        ' of the first four blocks that stores Ticks on its control.
        If Control Is txtRegion Then

            ' Alias used only to configure txtRegion inside the With block.
            Dim oFT As Standard.Controls.FilterTextBox

            ' Both operands of Or are evaluated, so IsUpdated is also called on the first call,
            ' with whatever Ticks txtRegion starts with, even though the DataTable test alone
            ' already forces a binding.
            If (txtRegion.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Region, txtRegion.Ticks)) Then
                ' Reset to the single Region display column before binding.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Region))
                oFT = txtRegion
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Trace: the first call binds and stores the dataset stamp, say T1, at the end
                    ' of the block. A later call while the dataset is still at T1 takes the Else
                    ' branch. A call after the dataset reports T2 binds StdDataTable(Region) again
                    ' and stores T2.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Region), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Region), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Region), alControls)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Held table and a stamp that IsUpdated accepts: only ClearValues runs, and
                ' txtRegion keeps the same table object.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegion.DataTable, eComboDatasetTyp.Region)
            End If

            ' The same add-if-missing rule as Toleranz, applied to the Region table now held by
            ' the control.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, eComboDatasetTyp.Region, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRegion.DataTable, eComboDatasetTyp.Region, sValue)
            End If

            ' Refresh before Value, the same order as the Toleranz block.
            If txtRegion.MustRefresh Then txtRegion.Refresh()

            ' Assigned after the table holds sValue, so the value being selected already has a
            ' row.
            txtRegion.Value = sValue

            ' Stores the current Region stamp on the control so the next call's IsUpdated compares
            ' against what this call saw. Without this line IsUpdated would keep receiving the
            ' control's earlier stamp.
            txtRegion.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Region)

        End If

        ' Biotop lookup, with the same steps and order as Toleranz and eComboDatasetTyp.Biotop in
        ' every call.
        If Control Is txtBiotop Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Same rule as the Toleranz block: the table is rebuilt on first use
            ' or when the Biotop dataset has left the cache, and both sides of Or are
            ' evaluated.
            If (txtBiotop.DataTable Is Nothing) Or 'cache
               (Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Biotop)) Then
                ' Single Biotop display column for the filter list.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Biotop))
                ' FilterTextBox alias of txtBiotop for the With block.
                oFT = txtBiotop
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binding uses the Biotop table with its own display and value columns. Type,
                    ' OwnerForm and IsShowAllIfOnlyOneLeft are again set only here.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Biotop), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Biotop), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Biotop), alControls)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Kept Biotop table: ClearValues runs, and the test above has already handled
                ' first use and a dropped cache entry.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, eComboDatasetTyp.Biotop)
            End If

            ' The value is added only when ContainsValue does not find it, so repeated calls add
            ' no second row.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, eComboDatasetTyp.Biotop, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, eComboDatasetTyp.Biotop, sValue)
            End If

            ' Refresh before Value, as in the other cache-driven blocks.
            If txtBiotop.MustRefresh Then txtBiotop.Refresh()

            ' No blank default here, so an empty sValue is looked up and, if absent, added as an
            ' empty entry.
            txtBiotop.Value = sValue
        End If

        ' Qualitaet lookup, the third cache-driven block, with no substitute for blank input.
        If Control Is txtQualitaet Then

            Dim oFT As Standard.Controls.FilterTextBox

            ' The table is rebuilt on first use or when the Qualitaet dataset is no longer
            ' cached, and both sides of Or are evaluated.
            If (txtQualitaet.DataTable Is Nothing) Or 'cache
               (Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.Qualitaet)) Then
                ' Clears the shared list so it holds only the Qualitaet display column.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Qualitaet))
                ' Alias of txtQualitaet used only to configure it.
                oFT = txtQualitaet
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Qualitaet standard table with its own display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Qualitaet), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Qualitaet), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Qualitaet), alControls)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Held table with Qualitaet still cached: only ClearValues runs before the
                ' membership check.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, eComboDatasetTyp.Qualitaet)
            End If

            ' The ContainsValue and AddValue pair runs whichever branch was taken, so the value is
            ' looked up in the table the control holds at this point.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, eComboDatasetTyp.Qualitaet, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, eComboDatasetTyp.Qualitaet, sValue)
            End If

            ' Refresh before Value, matching Toleranz and Biotop.
            If txtQualitaet.MustRefresh Then txtQualitaet.Refresh()

            ' sValue reaches the control unchanged.
            txtQualitaet.Value = sValue

        End If

        ' One of four person lookups, all bound to the Beobachter dataset.
        If Control Is txtBetreuer Then

            ' Blank or whitespace-only text is replaced by the string form of Guid.Empty, so the
            ' person lookup always receives GUID-shaped text. Only the test trims: non-blank text
            ' such as " x " is kept with its spaces.
            If sValue.Trim = "" Then sValue = System.Guid.Empty.ToString

            ' Rebound on first use or when IsUpdated reports a Beobachter change since
            ' txtBetreuer.Ticks. Both operands of Or are evaluated.
            If (txtBetreuer.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Beobachter, txtBetreuer.Ticks)) Then
                ' The shared list again holds one entry, the Beobachter display column.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                ' There is no alias here: the With block acts on txtBetreuer directly, and the
                ' person lookups do not set IsShowAllIfOnlyOneLeft.
                With txtBetreuer
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' The person lookups bind StdDataTable(Beobachter) with the Beobachter display
                    ' and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), alControls)
                End With
            Else
                ' Kept table with no Beobachter change reported since this control's stored stamp.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBetreuer.DataTable, eComboDatasetTyp.Beobachter)
            End If

            ' In the person blocks Value is assigned before Refresh, the Ticks update and the
            ' ContainsValue/AddValue step. A value missing from the table is therefore set on the
            ' control before its row is added.
            txtBetreuer.Value = sValue

            ' The refresh runs after Value is set and before any AddValue.
            If txtBetreuer.MustRefresh Then txtBetreuer.Refresh()

            ' Records the Beobachter stamp for this control only; the other person lookups keep
            ' their own.
            txtBetreuer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Beobachter)

            ' Last step: a missing value, including the Guid.Empty text produced for blank input,
            ' is added to the held table.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBetreuer.DataTable, eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBetreuer.DataTable, eComboDatasetTyp.Beobachter, sValue)
            End If

        End If

        ' Owner lookup. It has the same steps and order as txtBetreuer, on the same Beobachter
        ' dataset.
        If Control Is txtEigentuemer Then

            ' Same blank-to-Guid.Empty rule, again trimming only for the test.
            If sValue.Trim = "" Then sValue = System.Guid.Empty.ToString

            ' Compares against txtEigentuemer's own Ticks, and both operands of Or are evaluated.
            If (txtEigentuemer.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Beobachter, txtEigentuemer.Ticks)) Then
                ' Single Beobachter display column for this binding.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                ' With acts on txtEigentuemer itself.
                With txtEigentuemer
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Beobachter standard table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), alControls)
                End With
            Else
                ' Kept table with no Beobachter change since this control's stamp.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEigentuemer.DataTable, eComboDatasetTyp.Beobachter)
            End If

            ' Value is set before the table is checked for it, as in the other person blocks.
            txtEigentuemer.Value = sValue

            ' The refresh comes before the stamp is stored and before any AddValue.
            If txtEigentuemer.MustRefresh Then txtEigentuemer.Refresh()

            ' Records the Beobachter stamp for this control only.
            txtEigentuemer.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Beobachter)

            ' The missing value is added after Value was set and the stamp stored.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEigentuemer.DataTable, eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEigentuemer.DataTable, eComboDatasetTyp.Beobachter, sValue)
            End If

        End If

        ' Tenant lookup, the third person block on the Beobachter dataset.
        If Control Is txtPaechter Then

            ' Blank or whitespace text becomes the Guid.Empty string. Other text passes unchanged
            ' and untrimmed.
            If sValue.Trim = "" Then sValue = System.Guid.Empty.ToString

            ' The rebuild test uses txtPaechter.Ticks, and both sides of Or are evaluated.
            If (txtPaechter.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Beobachter, txtPaechter.Ticks)) Then
                ' Clears the list down to the Beobachter display column.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                ' Configures txtPaechter directly inside With.
                With txtPaechter
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the same Beobachter table call with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), alControls)
                End With
            Else
                ' Kept table: only ClearValues runs.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtPaechter.DataTable, eComboDatasetTyp.Beobachter)
            End If

            ' Value is assigned before Refresh and before the membership step.
            txtPaechter.Value = sValue

            ' Refreshes only when the control asks for it.
            If txtPaechter.MustRefresh Then txtPaechter.Refresh()

            ' Records the Beobachter stamp for this control only.
            txtPaechter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Beobachter)

            ' Adds the value afterwards if the held table lacks it.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtPaechter.DataTable, eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtPaechter.DataTable, eComboDatasetTyp.Beobachter, sValue)
            End If

        End If

        ' Editor lookup, the fourth person block on the Beobachter dataset.
        If Control Is txtBearbeiter Then

            ' Same Guid.Empty substitute for blank or whitespace input.
            If sValue.Trim = "" Then sValue = System.Guid.Empty.ToString

            ' Rebuilt on first use or when IsUpdated reports a change since txtBearbeiter.Ticks.
            If (txtBearbeiter.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Beobachter, txtBearbeiter.Ticks)) Then
                ' One-entry column list for the Beobachter binding.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter))
                ' With on txtBearbeiter itself, without IsShowAllIfOnlyOneLeft.
                With txtBearbeiter
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Beobachter standard table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Beobachter), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Beobachter), alControls)
                End With
            Else
                ' Kept table and an unchanged stamp: ClearValues only.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeiter.DataTable, eComboDatasetTyp.Beobachter)
            End If

            ' Value is set first, as in all four person blocks.
            txtBearbeiter.Value = sValue

            ' Refresh comes between the assignment and the stamp update.
            If txtBearbeiter.MustRefresh Then txtBearbeiter.Refresh()

            ' Records the Beobachter stamp for this control only.
            txtBearbeiter.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Beobachter)

            ' Missing values are added last.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeiter.DataTable, eComboDatasetTyp.Beobachter, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeiter.DataTable, eComboDatasetTyp.Beobachter, sValue)
            End If

        End If

        ' Landscape Gebiete lookups start here, and a run of bind-once blocks follows. Here sValue
        ' gets no blank default.
        If Control Is txtGewaessertyp Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' The table is bound only once per control. After that, later calls never rebind
            ' it even if the Gebiete_Gewaessertyp dataset changes, and only ClearValues runs on the
            ' kept table.
            If txtGewaessertyp.DataTable Is Nothing Then
                ' Clears the list down to the Gewaessertyp display column.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Gewaessertyp))
                ' FilterTextBox alias of txtGewaessertyp for the With block.
                oFT = txtGewaessertyp
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Gewaessertyp table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Gewaessertyp), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Gewaessertyp), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Gewaessertyp), alControls)
                End With
            Else
                ' Every later call lands here, because the DataTable test is the only rebuild
                ' condition.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGewaessertyp.DataTable, eComboDatasetTyp.Gebiete_Gewaessertyp)
            End If

            ' The value is made present in the table before it is assigned.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGewaessertyp.DataTable, eComboDatasetTyp.Gebiete_Gewaessertyp, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGewaessertyp.DataTable, eComboDatasetTyp.Gebiete_Gewaessertyp, sValue)
            End If

            ' In the bind-once blocks Value is set after the membership step, and Refresh comes
            ' last.
            txtGewaessertyp.Value = sValue

            ' A refresh requested here sees both the added row and the new Value.
            If txtGewaessertyp.MustRefresh Then txtGewaessertyp.Refresh()

        End If

        ' Box-type lookup, with the same bind-once rule and step order as txtGewaessertyp.
        If Control Is txtKastentyp Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound on first use only. Later dataset changes are not picked up by this control.
            If txtKastentyp.DataTable Is Nothing Then
                alControls.Clear()
                ' One display column, Gebiete_KastenTyp.
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_KastenTyp))
                oFT = txtKastentyp
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_KastenTyp table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_KastenTyp), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_KastenTyp), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_KastenTyp), alControls)
                End With
            Else
                ' Kept table: ClearValues runs on every call after the first.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtKastentyp.DataTable, eComboDatasetTyp.Gebiete_KastenTyp)
            End If

            ' Add-if-missing on the held table, with no blank substitute beforehand.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtKastentyp.DataTable, eComboDatasetTyp.Gebiete_KastenTyp, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtKastentyp.DataTable, eComboDatasetTyp.Gebiete_KastenTyp, sValue)
            End If

            ' Value is assigned after the table holds it.
            txtKastentyp.Value = sValue

            If txtKastentyp.MustRefresh Then txtKastentyp.Refresh()

        End If

        ' Landscape-type lookup, bound once, with sValue used as given.
        If Control Is txtLandschaftstyp Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' The only rebuild condition is a missing table.
            If txtLandschaftstyp.DataTable Is Nothing Then
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Landschaftstyp))
                oFT = txtLandschaftstyp
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Landschaftstyp table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Landschaftstyp), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Landschaftstyp), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Landschaftstyp), alControls)
                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLandschaftstyp.DataTable, eComboDatasetTyp.Gebiete_Landschaftstyp)
            End If

            ' Ensures the incoming value has a row before it is selected.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLandschaftstyp.DataTable, eComboDatasetTyp.Gebiete_Landschaftstyp, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtLandschaftstyp.DataTable, eComboDatasetTyp.Gebiete_Landschaftstyp, sValue)
            End If

            ' Value is set, then Refresh if MustRefresh.
            txtLandschaftstyp.Value = sValue

            If txtLandschaftstyp.MustRefresh Then txtLandschaftstyp.Refresh()

        End If

        ' Catchment-area lookup, following the bind-once pattern.
        If Control Is txtEinzugsgebiet Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound only when the control has no table yet.
            If txtEinzugsgebiet.DataTable Is Nothing Then
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Einzugsgebiet))
                oFT = txtEinzugsgebiet
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Einzugsgebiet table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Einzugsgebiet), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Einzugsgebiet), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Einzugsgebiet), alControls)
                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinzugsgebiet.DataTable, eComboDatasetTyp.Gebiete_Einzugsgebiet)
            End If

            ' Adds sValue if it is absent.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinzugsgebiet.DataTable, eComboDatasetTyp.Gebiete_Einzugsgebiet, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtEinzugsgebiet.DataTable, eComboDatasetTyp.Gebiete_Einzugsgebiet, sValue)
            End If

            txtEinzugsgebiet.Value = sValue

            If txtEinzugsgebiet.MustRefresh Then txtEinzugsgebiet.Refresh()

        End If

        ' Natural-region lookup, following the bind-once pattern.
        If Control Is txtNaturraum Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound only when the control has no table yet.
            If txtNaturraum.DataTable Is Nothing Then
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Naturraum))
                oFT = txtNaturraum
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Naturraum table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Naturraum), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Naturraum), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Naturraum), alControls)
                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNaturraum.DataTable, eComboDatasetTyp.Gebiete_Naturraum)
            End If

            ' The membership check happens before Value is set.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNaturraum.DataTable, eComboDatasetTyp.Gebiete_Naturraum, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtNaturraum.DataTable, eComboDatasetTyp.Gebiete_Naturraum, sValue)
            End If

            txtNaturraum.Value = sValue

            If txtNaturraum.MustRefresh Then txtNaturraum.Refresh()

        End If

        ' Site-status lookup, bound once like the other Gebiete blocks.
        If Control Is txtOrtsstatus Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound on first use only.
            If txtOrtsstatus.DataTable Is Nothing Then
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Ortsstatus))
                oFT = txtOrtsstatus
                With oFT
                    ' This is the only block in the method that sets eType.DropDown instead of
                    ' DropDownList. Every other step matches the bind-once pattern.
                    .Type = Standard.Controls.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Ortsstatus table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Ortsstatus), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Ortsstatus), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Ortsstatus), alControls)
                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtOrtsstatus.DataTable, eComboDatasetTyp.Gebiete_Ortsstatus)
            End If

            ' Adds sValue if the held table lacks it.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtOrtsstatus.DataTable, eComboDatasetTyp.Gebiete_Ortsstatus, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtOrtsstatus.DataTable, eComboDatasetTyp.Gebiete_Ortsstatus, sValue)
            End If

            ' Value is assigned after the membership step.
            txtOrtsstatus.Value = sValue

            If txtOrtsstatus.MustRefresh Then txtOrtsstatus.Refresh()

        End If

        ' Water-body lookup. Like Region, it is rebuilt by timestamp rather than by the cache
        ' flag.
        If Control Is txtGewaesser Then

            ' The table is rebuilt on first use or when the Gewaesser dataset changed since
            ' this control's stored Ticks, and both sides of Or are evaluated.
            If (txtGewaesser.DataTable Is Nothing) Or 'cache
               (_App.NetObjects.ComboBoxDatasets.IsUpdated(eComboDatasetTyp.Gewaesser, txtGewaesser.Ticks)) Then
                ' Single Gewaesser display column.
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gewaesser))
                ' With acts on txtGewaesser directly, and this block also sets
                ' IsShowAllIfOnlyOneLeft.
                With txtGewaesser
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the current Gewaesser standard table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gewaesser), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gewaesser), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gewaesser), alControls)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Kept table whose stamp IsUpdated accepts.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGewaesser.DataTable, eComboDatasetTyp.Gewaesser)
            End If

            ' The membership step runs before Refresh and Value, as in Region.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGewaesser.DataTable, eComboDatasetTyp.Gewaesser, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGewaesser.DataTable, eComboDatasetTyp.Gewaesser, sValue)
            End If

            ' Refresh before the assignment.
            If txtGewaesser.MustRefresh Then txtGewaesser.Refresh()

            ' The value is set once its row exists.
            txtGewaesser.Value = sValue

            ' Stores the Gewaesser stamp so that the next call rebinds only when IsUpdated reports
            ' a change past it.
            txtGewaesser.Ticks = _App.NetObjects.ComboBoxDatasets.Ticks(eComboDatasetTyp.Gewaesser)

        End If

        ' Beaver-territory detail lookup, bound once.
        If Control Is txtBiberrevierdetail Then

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound only when the control has no table yet.
            If txtBiberrevierdetail.DataTable Is Nothing Then
                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Biberrevierdetail))
                oFT = txtBiberrevierdetail
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Biberrevierdetail table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Biberrevierdetail), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Biberrevierdetail), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Biberrevierdetail), alControls)
                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiberrevierdetail.DataTable, eComboDatasetTyp.Gebiete_Biberrevierdetail)
            End If

            ' Adds sValue when it is missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiberrevierdetail.DataTable, eComboDatasetTyp.Gebiete_Biberrevierdetail, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiberrevierdetail.DataTable, eComboDatasetTyp.Gebiete_Biberrevierdetail, sValue)
            End If

            ' Value is set, then an optional refresh.
            txtBiberrevierdetail.Value = sValue

            If txtBiberrevierdetail.MustRefresh Then txtBiberrevierdetail.Refresh()

        End If

        ' Synchronisation lookup. It binds once and never adds values.
        If Control Is txtSynchronisation Then

            ' Only the exact empty string (or Nothing) is replaced. The Integer 0 is converted to
            ' the string "0" on assignment, while "  " stays as it is.
            If sValue = "" Then sValue = 0

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' There is no Else branch, so a held table is neither cleared nor checked. No AddValue
            ' runs in this block, so a value missing from the Synchronisation table is not added
            ' here.
            If txtSynchronisation.DataTable Is Nothing Then
                alControls.Clear()
                ' Single Synchronisation display column for the binding.
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Synchronisation))

                ' Alias of txtSynchronisation for the With block.
                oFT = txtSynchronisation
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Synchronisation standard table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Synchronisation), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Synchronisation), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Synchronisation), alControls)
                    .IsShowAllIfOnlyOneLeft = True

                End With
            End If

            ' Refresh before Value.
            If txtSynchronisation.MustRefresh Then txtSynchronisation.Refresh()

            ' sValue is assigned whether or not the table holds it.
            txtSynchronisation.Value = sValue

        End If

        ' Protection-worthiness lookup on the JaNein dataset. Bundesmonitoring, Landesmonitoring
        ' and Erloschen also use JaNein, each on its own control.
        If Control Is txtSchutzwuerdigkeit Then

            ' Exact empty or Nothing becomes "0" by Integer-to-String conversion. Whitespace is
            ' kept.
            If sValue = "" Then sValue = 0

            ' FT = Filter-Textbox
            Dim oFT As Standard.Controls.FilterTextBox

            ' Bound once and never cleared, checked or extended afterwards, as in the
            ' Synchronisation block.
            If txtSchutzwuerdigkeit.DataTable Is Nothing Then
                alControls.Clear()
                ' Single JaNein display column.
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))

                ' Alias of txtSchutzwuerdigkeit for the With block.
                oFT = txtSchutzwuerdigkeit
                With oFT
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the JaNein table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), alControls)
                    .IsShowAllIfOnlyOneLeft = True

                End With
            End If

            ' Refresh before Value.
            If txtSchutzwuerdigkeit.MustRefresh Then txtSchutzwuerdigkeit.Refresh()

            ' The value is set without a membership check.
            txtSchutzwuerdigkeit.Value = sValue

        End If

        ' Plant-community lookup. The blocks from here to Beeintraechtigung map blank input to "0"
        ' but do not check for numbers.
        If Control Is txtPflanzengesellschaft Then

            ' Blank or whitespace becomes the literal "0". Non-numeric text such as "abc" passes
            ' through and may be added to the table below.
            If sValue.Trim = "" Then sValue = "0"

            ' Bound on first use only, without IsShowAllIfOnlyOneLeft.
            If (txtPflanzengesellschaft.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Pflanzengesellschaft))
                With txtPflanzengesellschaft
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Pflanzengesellschaft table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Pflanzengesellschaft), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Pflanzengesellschaft), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Pflanzengesellschaft), alControls)

                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtPflanzengesellschaft.DataTable, eComboDatasetTyp.Gebiete_Pflanzengesellschaft)
            End If

            ' Ensures the value, possibly "0", has a row.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtPflanzengesellschaft.DataTable, eComboDatasetTyp.Gebiete_Pflanzengesellschaft, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtPflanzengesellschaft.DataTable, eComboDatasetTyp.Gebiete_Pflanzengesellschaft, sValue)
            End If

            ' Value is assigned after the membership step.
            txtPflanzengesellschaft.Value = sValue

            If txtPflanzengesellschaft.MustRefresh Then txtPflanzengesellschaft.Refresh()

        End If

        ' Water-regime lookup, with the same blank-to-"0" rule.
        If Control Is txtWasserhaushalt Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once condition.
            If (txtWasserhaushalt.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Wasserhaushalt))
                With txtWasserhaushalt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Wasserhaushalt table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Wasserhaushalt), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Wasserhaushalt), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Wasserhaushalt), alControls)

                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtWasserhaushalt.DataTable, eComboDatasetTyp.Gebiete_Wasserhaushalt)
            End If

            ' Adds the value when it is absent.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWasserhaushalt.DataTable, eComboDatasetTyp.Gebiete_Wasserhaushalt, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtWasserhaushalt.DataTable, eComboDatasetTyp.Gebiete_Wasserhaushalt, sValue)
            End If

            txtWasserhaushalt.Value = sValue

            If txtWasserhaushalt.MustRefresh Then txtWasserhaushalt.Refresh()

        End If

        ' Light-conditions lookup, with the same blank-to-"0" rule.
        If Control Is txtLichtverhaeltnisse Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bound only when no table is held.
            If (txtLichtverhaeltnisse.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Lichtverhaeltnisse))
                With txtLichtverhaeltnisse
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Lichtverhaeltnisse table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Lichtverhaeltnisse), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Lichtverhaeltnisse), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Lichtverhaeltnisse), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Gebiete_Lichtverhaeltnisse)
            End If

            ' Add-if-missing before assignment.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Gebiete_Lichtverhaeltnisse, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtLichtverhaeltnisse.DataTable, eComboDatasetTyp.Gebiete_Lichtverhaeltnisse, sValue)
            End If

            txtLichtverhaeltnisse.Value = sValue

            If txtLichtverhaeltnisse.MustRefresh Then txtLichtverhaeltnisse.Refresh()

        End If

        ' Land-use lookup, with blank input mapped to "0".
        If Control Is txtNutzung Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once test.
            If (txtNutzung.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Nutzung))
                With txtNutzung
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Nutzung table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Nutzung), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Nutzung), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Nutzung), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNutzung.DataTable, eComboDatasetTyp.Gebiete_Nutzung)
            End If

            ' Ensures the value has a row.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNutzung.DataTable, eComboDatasetTyp.Gebiete_Nutzung, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtNutzung.DataTable, eComboDatasetTyp.Gebiete_Nutzung, sValue)
            End If

            txtNutzung.Value = sValue

            If txtNutzung.MustRefresh Then txtNutzung.Refresh()

        End If

        ' Use-intensity lookup, with blank input mapped to "0".
        If Control Is txtNutzungIntensitaet Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once test.
            If (txtNutzungIntensitaet.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Nutzung_Intensitaet))
                With txtNutzungIntensitaet
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Nutzung_Intensitaet table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Nutzung_Intensitaet), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Nutzung_Intensitaet), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Nutzung_Intensitaet), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.Gebiete_Nutzung_Intensitaet)
            End If

            ' Adds sValue if missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.Gebiete_Nutzung_Intensitaet, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtNutzungIntensitaet.DataTable, eComboDatasetTyp.Gebiete_Nutzung_Intensitaet, sValue)
            End If

            txtNutzungIntensitaet.Value = sValue

            If txtNutzungIntensitaet.MustRefresh Then txtNutzungIntensitaet.Refresh()

        End If

        ' Species-distribution lookup, with blank input mapped to "0".
        If Control Is txtVerteilungDerArt Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once test.
            If (txtVerteilungDerArt.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Verteilung_der_Art))
                With txtVerteilungDerArt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Verteilung_der_Art table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Verteilung_der_Art), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Verteilung_der_Art), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Verteilung_der_Art), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerteilungDerArt.DataTable, eComboDatasetTyp.Gebiete_Verteilung_der_Art)
            End If

            ' Add-if-missing before the value is set.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerteilungDerArt.DataTable, eComboDatasetTyp.Gebiete_Verteilung_der_Art, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerteilungDerArt.DataTable, eComboDatasetTyp.Gebiete_Verteilung_der_Art, sValue)
            End If

            txtVerteilungDerArt.Value = sValue

            If txtVerteilungDerArt.MustRefresh Then txtVerteilungDerArt.Refresh()

        End If

        ' Exposure lookup, with blank input mapped to "0".
        If Control Is txtExposition Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once test.
            If (txtExposition.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Exposition))
                With txtExposition
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Exposition table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Exposition), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Exposition), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Exposition), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtExposition.DataTable, eComboDatasetTyp.Gebiete_Exposition)
            End If

            ' Ensures the value has a row.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtExposition.DataTable, eComboDatasetTyp.Gebiete_Exposition, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtExposition.DataTable, eComboDatasetTyp.Gebiete_Exposition, sValue)
            End If

            txtExposition.Value = sValue

            If txtExposition.MustRefresh Then txtExposition.Refresh()

        End If

        ' Impairment lookup, with blank input mapped to "0".
        If Control Is txtBeeintraechtigung Then

            If sValue.Trim = "" Then sValue = "0"

            ' Bind-once test.
            If (txtBeeintraechtigung.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Beeintraechtigung))
                With txtBeeintraechtigung
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the Gebiete_Beeintraechtigung table with its display and value
                    ' columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Beeintraechtigung), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Beeintraechtigung), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Beeintraechtigung), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeeintraechtigung.DataTable, eComboDatasetTyp.Gebiete_Beeintraechtigung)
            End If

            ' Adds sValue if missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeeintraechtigung.DataTable, eComboDatasetTyp.Gebiete_Beeintraechtigung, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeeintraechtigung.DataTable, eComboDatasetTyp.Gebiete_Beeintraechtigung, sValue)
            End If

            txtBeeintraechtigung.Value = sValue

            If txtBeeintraechtigung.MustRefresh Then txtBeeintraechtigung.Refresh()

        End If

        ' FFH species lookup. This and the six blocks after it also force non-numeric input to
        ' "0".
        If Control Is txtIDArtFFHBFN Then

            ' First step: blank or whitespace becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Second step: the trimmed text is tested, and any text IsNumber rejects becomes "0".
            ' Text that passes keeps its spaces, so " 12 " is tested as "12" but stays " 12 ".
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bound on first use only.
            If (txtIDArtFFHBFN.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHArten))
                With txtIDArtFFHBFN
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the FFHArten table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FFHArten), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHArten), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FFHArten), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArten)
            End If

            ' Adds the numeric or defaulted value if the table lacks it.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArten, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtIDArtFFHBFN.DataTable, eComboDatasetTyp.FFHArten, sValue)
            End If

            ' Value is assigned after the membership step.
            txtIDArtFFHBFN.Value = sValue

            If txtIDArtFFHBFN.MustRefresh Then txtIDArtFFHBFN.Refresh()

        End If

        ' FFH habitat-type lookup, with the same two-step numeric default.
        If Control Is txtIDLRTFFHBFN Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Non-numeric input becomes "0". Passing input keeps its untrimmed form.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bind-once test.
            If (txtIDLRTFFHBFN.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHLRT))
                With txtIDLRTFFHBFN
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the FFHLRT table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FFHLRT), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.FFHLRT), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FFHLRT), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.FFHLRT)
            End If

            ' Add-if-missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.FFHLRT, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtIDLRTFFHBFN.DataTable, eComboDatasetTyp.FFHLRT, sValue)
            End If

            txtIDLRTFFHBFN.Value = sValue

            If txtIDLRTFFHBFN.MustRefresh Then txtIDLRTFFHBFN.Refresh()

        End If

        ' Federal monitoring flag on the JaNein dataset. Unlike Schutzwuerdigkeit, it clears,
        ' checks and adds values, and it applies the numeric guard.
        If Control Is txtBundesmonitoring Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Text that IsNumber rejects also becomes "0".
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bind-once test.
            If (txtBundesmonitoring.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))
                With txtBundesmonitoring
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the JaNein table with its display and value columns for this control.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), alControls)


                End With
            Else
                ' ClearValues on this control's held JaNein table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBundesmonitoring.DataTable, eComboDatasetTyp.JaNein)
            End If

            ' Adds sValue to this control's table if it is missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBundesmonitoring.DataTable, eComboDatasetTyp.JaNein, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBundesmonitoring.DataTable, eComboDatasetTyp.JaNein, sValue)
            End If

            txtBundesmonitoring.Value = sValue

            If txtBundesmonitoring.MustRefresh Then txtBundesmonitoring.Refresh()

        End If

        ' State monitoring flag on JaNein, with the same steps as Bundesmonitoring.
        If Control Is txtLandesmonitoring Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Non-numeric input becomes "0".
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bind-once test.
            If (txtLandesmonitoring.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))
                With txtLandesmonitoring
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' Binds the JaNein table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLandesmonitoring.DataTable, eComboDatasetTyp.JaNein)
            End If

            ' Add-if-missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLandesmonitoring.DataTable, eComboDatasetTyp.JaNein, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtLandesmonitoring.DataTable, eComboDatasetTyp.JaNein, sValue)
            End If

            txtLandesmonitoring.Value = sValue

            If txtLandesmonitoring.MustRefresh Then txtLandesmonitoring.Refresh()

        End If

        ' Extinct flag on JaNein, with the same steps as the monitoring flags.
        If Control Is txtErloschen Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Non-numeric input becomes "0".
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bind-once test.
            If (txtErloschen.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein))
                With txtErloschen
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    ' Binds the JaNein table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.JaNein), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.JaNein), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtErloschen.DataTable, eComboDatasetTyp.JaNein)
            End If

            ' Add-if-missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtErloschen.DataTable, eComboDatasetTyp.JaNein, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtErloschen.DataTable, eComboDatasetTyp.JaNein, sValue)
            End If

            txtErloschen.Value = sValue

            If txtErloschen.MustRefresh Then txtErloschen.Refresh()

        End If

        ' Loss-reasons lookup, with the numeric guard.
        If Control Is txtVerlustgruende Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Non-numeric input becomes "0".
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bind-once test.
            If (txtVerlustgruende.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Verlustgruende))
                With txtVerlustgruende
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    ' Binds the Gebiete_Verlustgruende table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Gebiete_Verlustgruende), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Gebiete_Verlustgruende), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Gebiete_Verlustgruende), alControls)


                End With
            Else
                ' ClearValues on later calls.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerlustgruende.DataTable, eComboDatasetTyp.Gebiete_Verlustgruende)
            End If

            ' Add-if-missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerlustgruende.DataTable, eComboDatasetTyp.Gebiete_Verlustgruende, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerlustgruende.DataTable, eComboDatasetTyp.Gebiete_Verlustgruende, sValue)
            End If

            txtVerlustgruende.Value = sValue

            If txtVerlustgruende.MustRefresh Then txtVerlustgruende.Refresh()

        End If

        ' Position-in-FFH-area lookup, the last block, with the numeric guard.
        If Control Is txtLageFFHGebiet Then

            ' Blank input becomes "0".
            If sValue.Trim = "" Then sValue = "0"

            ' Non-numeric input becomes "0". Passing input is kept untrimmed.
            If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(sValue.Trim) Then sValue = "0"

            ' Bound on first use only.
            If (txtLageFFHGebiet.DataTable Is Nothing) Then

                alControls.Clear()
                alControls.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.LageImFFHGebiet))
                With txtLageFFHGebiet
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    ' Binds the LageImFFHGebiet table with its display and value columns.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.LageImFFHGebiet), _
                                  _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.LageImFFHGebiet), _
                                  _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.LageImFFHGebiet), alControls)


                End With
            Else
                ' ClearValues on the kept table.
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLageFFHGebiet.DataTable, eComboDatasetTyp.LageImFFHGebiet)
            End If

            ' Adds sValue when it is missing.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLageFFHGebiet.DataTable, eComboDatasetTyp.LageImFFHGebiet, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtLageFFHGebiet.DataTable, eComboDatasetTyp.LageImFFHGebiet, sValue)
            End If

            ' Value is set after the table holds it.
            txtLageFFHGebiet.Value = sValue

            ' An optional refresh closes the last block. Controls that matched no block were left
            ' untouched.
            If txtLageFFHGebiet.MustRefresh Then txtLageFFHGebiet.Refresh()

        End If

    End Sub

#End Region

#End Region

End Class
