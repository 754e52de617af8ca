' Matches the control passed in, by reference, against a fixed set of drop-down filter controls on
' this partial user control. It then makes sure that control shows the given value. Each matched
' control gets its row table from the shared `_App.NetObjects.ComboBoxDatasets` provider. The
' table is rebuilt when it is missing, when the provider reports the dataset as not cached, or,
' for some controls, when the observation's category (and for `txtAlter` also its AddIn) differs
' from the one recorded in the control's `Tag`; otherwise the existing table is kept and
' `ClearValues` is applied to it. The value is then added to the table if absent, the `Tag` is
' stamped where tracked, the control is refreshed and its `Value` set, and most controls are
' finally linked to their reference table through `SetDescriptionRefListItems`. Nothing happens
' while `_Beobachtung` is Nothing, and `txtArt` is handed to `CheckComboArt` instead.
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls.GIS
Imports NORNERIO.Standard.Controls.PromptBuilder.DevEx
Imports NORNERIO.Standard.Controls.PromptBuilder.ScriptEnvironment
Imports NORNERIO.Standard.Controls.uscBasicConfiguration
Imports NORNERIO.Standard.Controls.uscCheckedListBox
Imports NORNERIO.Standard.Controls.uscComboEditEx
Imports NORNERIO.Standard.Controls.uscMemoEdit
Imports NORNERIO.Standard.Controls.uscRichTextBox
Imports NORNERIO.Standard.Controls.uscSTDGIS
Imports NORNERIO.Standard.Controls.uscTextEditEx

Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS.AddIn
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.SecurityProviders
Imports NORNERIO.Standard.Math

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.GIS.Beobachtungen
Imports NORNERIO.MultiBaseCS.GIS.SubEvents
Imports NORNERIO.MultiBaseCS.GIS.Layers
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Queries
Imports NORNERIO.MultiBaseCS.Enums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Extensions
Imports NORNERIO.MultiBaseCS.GISEnums
Imports NORNERIO.MultiBaseCS.Orientation

Namespace DevEx

    Partial Public Class Beobachtung_Art
        Inherits ctlBase

#Region " Public Methods "

        ''' <summary>
        ''' Uses a chain of separate If blocks rather than ElseIf, so every block tests `Control`
        ''' with `Is` (reference equality). An object that is none of these fields passes through
        ''' without any effect. `sValue` is the value the control must end up displaying, and it may
        ''' be added to the control's table so that it can be shown.
        ''' </summary>
        Public Sub CheckCombo(Control As Object, sValue As String)
            ' Shared by all branches and cleared right before each use, so at each `AddDataTable`
            ' call it holds exactly one entry: that dataset's display-member name, passed as the
            ' except-captions list.
            Dim sExceptCaptions As New List(Of String)

            ' Every branch below reads `ID_Kategorie` or `ID_AddIn` from `_Beobachtung`, so
            ' without an observation the method returns early and leaves each control's table,
            ' `Tag` and `Value` as they were.
            If _Beobachtung Is Nothing Then Exit Sub

            ' `txtArt` has its own logic in `CheckComboArt`; the method does not return here, but
            ' none of the later `Is` tests can match `txtArt` unless another field refers to the
            ' same control.
            If Control Is txtArt Then CheckComboArt(sValue)

            If Control Is txtNachweistyp Then
                ' When the provider no longer holds this dataset in its cache, the control's table
                ' is dropped first, so the rebuild below loads fresh rows instead of keeping stale
                ' ones.
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) Then txtNachweistyp.ClearDataTable()
                If Not txtNachweistyp.DataTable Is Nothing Then
                    ' `Tag` records the category ID the current table was built for (set further
                    ' down). If the observation now has a different category, the table filtered
                    ' for the old category is discarded. Example: table built for category 2,
                    ' observation now in category 5 → cleared and rebuilt for 5.
                    If Not CType(txtNachweistyp.Tag, Integer) = _Beobachtung.ID_Kategorie Then txtNachweistyp.ClearDataTable()
                End If

                ' Rebuilds when the table is gone (first use, cache loss, category change) or the
                ' dataset is uncached. `Or` evaluates both sides, which is harmless here because
                ' neither side has side effects. Example: table present and dataset cached → the
                ' Else branch keeps the table.
                If txtNachweistyp.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp))
                    With txtNachweistyp
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' The category ID is passed to `StdDataTable`, so the rows are specific to
                        ' the observation's category. That is why the category is remembered in
                        ' `Tag`. Display and value member names come from the same provider so the
                        ' control binds to matching columns.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp), sExceptCaptions)
                    End With
                Else
                    ' A kept table is not rebuilt; `ClearValues` is run on it before the value
                    ' check below, so the check and any `AddValue` act on the table after that
                    ' call.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
                End If

                ' Guarantees the current value exists as a row, even when it is not among the
                ' standard rows the provider returned. Checking first with `ContainsValue` keeps a
                ' repeated call with the same value from adding it twice.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweistyp.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp, sValue)
                End If

                ' Order matters: `Tag` is stamped with the category used now so the next call's
                ' comparison is correct. `Refresh` runs before `Value` is set so any row just
                ' added is present when the value is selected.
                With txtNachweistyp
                    .Tag = _Beobachtung.ID_Kategorie
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Connects the control to `tblNachweistyp` via `SetDescriptionRefListItems`; it
                ' runs after the value is set, so the control already shows the final value when
                ' the link is made.
                SetDescriptionRefListItems(txtNachweistyp, clsTables.eTables.tblNachweistyp)
            End If

            ' `txtAlter` depends on two keys, category and AddIn; unlike most branches there is no
            ' separate cache check before the `Tag` comparison, because the cache test is folded
            ' into the rebuild condition below.
            If Control Is txtAlter Then
                If Not txtAlter.DataTable Is Nothing Then
                    ' `Tag` is compared as a trimmed string of the form category-dash-AddIn.
                    ' Example: category 3 with AddIn 7 gives "3-7"; if either ID changes, say to
                    ' "3-8", the old table is cleared and rebuilt.
                    If Not txtAlter.Tag.ToString.Trim = CType(_Beobachtung.ID_Kategorie, String) & "-" & _Beobachtung.ID_AddIn Then txtAlter.ClearDataTable()
                End If

                ' Rebuild when the table was cleared above, never built, or the Alter dataset is
                ' not cached. Otherwise the existing table is kept and `ClearValues` runs on it.
                If txtAlter.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Alter) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter))
                    With txtAlter
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' `StdDataTable` receives both the category and the AddIn ID here,
                        ' matching the two-part key stored in `Tag`.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter, True, _Beobachtung.ID_Kategorie, _Beobachtung.ID_AddIn), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)
                End If

                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue)
                End If

                With txtAlter
                    ' Writes the key in the same "category-AddIn" form the comparison above reads.
                    ' Both lines must build the string identically, or every call would rebuild
                    ' the table.
                    .Tag = _Beobachtung.ID_Kategorie & "-" & _Beobachtung.ID_AddIn
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtAlter` to `tblAlter`, the same step the other tracked controls end
                ' with.
                SetDescriptionRefListItems(txtAlter, clsTables.eTables.tblAlter)
            End If

            ' Same category-tracked pattern as `txtNachweistyp`, but the `Tag` comparison is also
            ' entered when the dataset is not cached, and the rebuild below is decided by the
            ' table alone.
            If Control Is txtVerhalten Then
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) Then txtVerhalten.ClearDataTable()
                ' Because of the `Or`, this runs when a table exists or the dataset is uncached.
                ' If the table was already cleared on the line above, clearing it again changes
                ' nothing.
                If Not txtVerhalten.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Verhalten) Then
                    If Not CType(txtVerhalten.Tag, Integer) = _Beobachtung.ID_Kategorie Then txtVerhalten.ClearDataTable()
                End If

                ' Only a missing table triggers the rebuild here. An uncached dataset has already
                ' led to `ClearDataTable` above, so it also arrives as Nothing.
                If txtVerhalten.DataTable Is Nothing Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten))
                    With txtVerhalten
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' Category-filtered rows for `Verhalten`; the category passed here is what
                        ' the `Tag` stamp below records.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verhalten, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verhalten), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten)
                End If

                ' Adds the value as a row when the (possibly rebuilt) table lacks it, as in the
                ' other branches.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verhalten, sValue)
                End If

                With txtVerhalten
                    ' The category is stored so the next call can detect a category change and
                    ' discard the table.
                    .Tag = _Beobachtung.ID_Kategorie
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtVerhalten` to `tblVerhalten` after the value is set.
                SetDescriptionRefListItems(txtVerhalten, clsTables.eTables.tblVerhalten)
            End If

            ' `txtQualitaet` keeps no category in `Tag`. The table is built with the current
            ' category only when it is missing or the dataset is uncached, so a later change of
            ' category alone does not rebuild it.
            If Control Is txtQualitaet Then
                If txtQualitaet.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                    With txtQualitaet
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' Still passes the category ID to `StdDataTable`, but because nothing
                        ' records it, only a rebuild triggered by cache loss picks up a new
                        ' category.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)
                End If

                ' Ensures the value is present as a row before it is selected.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)
                End If

                With txtQualitaet
                    ' No `Tag` is written in this branch, in line with the absent category check
                    ' above.
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtQualitaet` to `tblQualitaet`.
                SetDescriptionRefListItems(txtQualitaet, clsTables.eTables.tblQualitaet)
            End If

            ' Same category-tracked pattern as `txtNachweistyp`: clear on cache loss, clear on a
            ' category mismatch in `Tag`, then rebuild or keep the table.
            If Control Is txtReproduktion Then
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) Then txtReproduktion.ClearDataTable()
                If Not txtReproduktion.DataTable Is Nothing Then
                    ' The `Tag` holds the category from the last call; a mismatch discards rows
                    ' filtered for another category.
                    If Not CType(txtReproduktion.Tag, Integer) = _Beobachtung.ID_Kategorie Then txtReproduktion.ClearDataTable()
                End If

                If txtReproduktion.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion))
                    With txtReproduktion
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' Rebuilds with the current category, which is then stamped into `Tag`
                        ' below.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Reproduktion), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion)
                End If

                ' Adds `sValue` as a row only when absent, so repeated calls do not duplicate it.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Reproduktion, sValue)
                End If

                With txtReproduktion
                    ' Records the category for the comparison on the next call.
                    .Tag = _Beobachtung.ID_Kategorie
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtReproduktion` to `tblReproduktion`.
                SetDescriptionRefListItems(txtReproduktion, clsTables.eTables.tblReproduktion)
            End If

            ' Untracked pattern like `txtQualitaet`: rebuilt only when the table is missing or the
            ' Substrat dataset is uncached, and no category is kept in `Tag`.
            If Control Is txtSubstrat Then
                If txtSubstrat.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Substrat) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat))
                    With txtSubstrat
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Substrat, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Substrat), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat)
                End If

                ' Makes sure the value exists as a row before the control is refreshed and set.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtSubstrat.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substrat, sValue)
                End If

                With txtSubstrat
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtSubstrat` to `tblSubstrat`.
                SetDescriptionRefListItems(txtSubstrat, clsTables.eTables.tblSubstrat)
            End If

            ' Same untracked pattern for the Substratzustand dataset; a category change alone
            ' keeps the existing table.
            If Control Is txtSubstratzustand Then
                If txtSubstratzustand.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand))
                    With txtSubstratzustand
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Substratzustand), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand)
                End If

                ' Adds the value as a row when it is missing.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtSubstratzustand.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Substratzustand, sValue)
                End If

                With txtSubstratzustand
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtSubstratzustand` to `tblSubstratzustand`.
                SetDescriptionRefListItems(txtSubstratzustand, clsTables.eTables.tblSubstratzustand)
            End If

            ' Same untracked pattern for the Deckungsgrad dataset; no `Tag` is read or written.
            If Control Is txtDeckungsgrad Then
                If txtDeckungsgrad.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad))
                    With txtDeckungsgrad
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad)
                End If

                ' Adds the value as a row when it is missing.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtDeckungsgrad.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Deckungsgrad, sValue)
                End If

                With txtDeckungsgrad
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtDeckungsgrad` to `tblDeckungsgrad`.
                SetDescriptionRefListItems(txtDeckungsgrad, clsTables.eTables.tblDeckungsgrad)
            End If

            ' `txtTraegerbaum` uses the `Traegerbaeume` dataset type in the untracked pattern.
            ' Unlike most branches it ends without a `SetDescriptionRefListItems` call.
            If Control Is txtTraegerbaum Then
                If txtTraegerbaum.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume))
                    With txtTraegerbaum

                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume)
                End If

                ' Adds the value as a row when it is missing, then refreshes before setting
                ' `Value` so the row is available.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtTraegerbaum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Traegerbaeume, sValue)
                End If

                With txtTraegerbaum
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If

            ' `txtQuartier` is filled from the `Quartiertyp` dataset in the untracked pattern, and
            ' links to `tblQuartiertyp` at the end.
            If Control Is txtQuartier Then
                If txtQuartier.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp))
                    With txtQuartier

                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp)
                End If

                ' Adds the value as a row when it is missing.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp, sValue)
                End If

                With txtQuartier
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtQuartier` to `tblQuartiertyp`.
                SetDescriptionRefListItems(txtQuartier, clsTables.eTables.tblQuartiertyp)
            End If

            ' Category-independent: `StdDataTable` below gets no category, so only cache loss or a
            ' missing table causes a rebuild, and no `Tag` is kept.
            If Control Is txtGenauigkeitAnzahl Then
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) Then txtGenauigkeitAnzahl.ClearDataTable()
                ' A blank or whitespace-only value is replaced by 256 before any lookup. The
                ' integer is converted to the string "256", so the containment check, any added
                ' row and the final `Value` all use that string.
                If sValue.Trim = "" Then sValue = 256
                If txtGenauigkeitAnzahl.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl))
                    With txtGenauigkeitAnzahl
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' Built without a category argument, so the same rows serve every
                        ' observation.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtGenauigkeitAnzahl.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl)
                End If

                ' Runs after the blank-value substitution, so an empty input adds or finds "256"
                ' rather than an empty string.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenauigkeitAnzahl.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtGenauigkeitAnzahl.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitAnzahl, sValue)
                End If

                With txtGenauigkeitAnzahl
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If


            ' Category-tracked like `txtNachweistyp`: cache loss clears the table, and a category
            ' differing from the one stored in `Tag` clears it too, before the rebuild test.
            If Control Is txtEinheit Then
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) Then txtEinheit.ClearDataTable()
                If Not txtEinheit.DataTable Is Nothing Then
                    ' Compares the stored category with the observation's current one; a mismatch
                    ' forces a rebuild with rows for the new category.
                    If Not CType(txtEinheit.Tag, Integer) = _Beobachtung.ID_Kategorie Then txtEinheit.ClearDataTable()
                End If
                If txtEinheit.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Einheit) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit))
                    With txtEinheit
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        ' Rebuilds with the current category, which the `Tag` stamp below records.
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Einheit, True, _Beobachtung.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Einheit), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit)
                End If

                ' Adds the value as a row when it is missing.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Einheit, sValue)
                End If

                With txtEinheit
                    ' Stores the category used for this table for the next call's comparison.
                    .Tag = _Beobachtung.ID_Kategorie
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With

                ' Links `txtEinheit` to the `tblEinheiten` reference table.
                SetDescriptionRefListItems(txtEinheit, clsTables.eTables.tblEinheiten)
            End If


            ' Category-independent like `txtGenauigkeitAnzahl`: cleared when the dataset is
            ' uncached, built without a category, and no `Tag` or `SetDescriptionRefListItems` is
            ' used.
            If Control Is txtNachweissicherheit Then
                If Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) Then txtNachweissicherheit.ClearDataTable()
                If txtNachweissicherheit.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit) Then
                    sExceptCaptions.Clear()
                    sExceptCaptions.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit))
                    With txtNachweissicherheit
                        .Type = FilterTextBoxStyle.eType.DropDown
                        .OwnerForm = ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit), sExceptCaptions)
                    End With
                Else
                    _App.NetObjects.ComboBoxDatasets.ClearValues(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit)
                End If

                ' Adds the value as a row when it is missing, then refreshes and sets `Value` in
                ' the same order as the other branches.
                If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue) Then
                    _App.NetObjects.ComboBoxDatasets.AddValue(txtNachweissicherheit.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Nachweissicherheit, sValue)
                End If

                With txtNachweissicherheit
                    If .MustRefresh Then .Refresh()
                    .Value = sValue
                End With
            End If
        End Sub

#End Region

    End Class

End Namespace
