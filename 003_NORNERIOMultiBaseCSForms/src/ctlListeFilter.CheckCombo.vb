' Sets up one of this user control's drop-down filter boxes and selects a value in it. The box's
' data table is loaded on first use and reused on later calls. CheckCombo receives the box as an
' Object plus an optional value as text, and compares the box by reference against each known
' filter box field. Each block runs the same steps in the same order: put a default in place of
' empty input, then either load the standard table for its dataset type or call ClearValues on the
' table it already has, then add the value if it is missing, refresh if the box asks for it, and
' assign the value last. All data work goes through Application.NetObjects.ComboBoxDatasets and is
' keyed by a clsComboBoxDatasets.eComboDatasetTyp member.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class ctlListeFilter
    Inherits UserControl

    ''' <summary>
    ''' Control is typed Object and matched with Is, so only the exact box instances tested below
    ''' are handled. Any other object, including Nothing, fails every test and the method returns
    ''' without changing anything. sValue defaults to an empty string, which each block replaces
    ''' with its own default or keeps. The tests are separate If statements, not ElseIf, so every
    ''' test is evaluated on each call. A later test can only match too if two fields refer to the
    ''' same box.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, Optional sValue As String = "")
        ' Each block sets this before using it, except the txtHerkunft block, which names its enum
        ' member directly and never assigns this variable.
        Dim DatasetTyp As clsComboBoxDatasets.eComboDatasetTyp
        ' Shared list passed as the last AddDataTable argument. Each loading branch clears it and
        ' then adds exactly one entry, the DisplayMember of its own dataset type, so it never
        ' carries a column name from another type.
        Dim DisplayMember As New List(Of String)
        If Control Is txtBeobachter Then
            ' The empty test here goes through clsGlobalFunctions.GUID_Empty rather than comparing
            ' against "". Any value that function reports as empty is replaced by the text of
            ' Guid.Empty, so the lookup and assignment below always work with one form of the
            ' empty value.
            If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
            ' Unlike most blocks, this one reloads in two cases: when no table is attached yet,
            ' and when ComboBoxDatasets.InCache returns False for the type. Because Or does not
            ' short-circuit, InCache is called even when DataTable is Nothing.
            If txtBeobachter.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(DatasetTyp) Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtBeobachter
                    .Type = FilterTextBox.eType.DropDown
                    ' ParentForm is Nothing while this control is not placed on a form, and in
                    ' that case Nothing is passed on as the owner.
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable is called with True as its second argument. DisplayMember and
                    ' ValueMember for the same type supply the two column names, and the one-entry
                    ' list built above goes in last.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    ' Every loading branch in this method sets this flag the same way, right after
                    ' AddDataTable.
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' This branch runs only when the table is kept. ClearValues is applied to it
                ' before the lookup below, while a freshly loaded table skips this step.
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, DatasetTyp)
            End If
            ' AddValue runs only when ContainsValue returns False, so a value already present is
            ' not added a second time. This step comes before the assignment at the end of the
            ' block, so the table has been checked for the value before it is selected. Example:
            ' calling with txtBeobachter and no value checks for the Guid.Empty text and adds it
            ' only if it is missing.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, DatasetTyp, sValue)
            ' Refresh is called only when the box reports MustRefresh. It comes after the table
            ' has been loaded or changed and before Value is set.
            If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
            ' Assigned last, once the table work is done. sValue here is the value after
            ' normalization, not necessarily the text the caller passed.
            txtBeobachter.Value = sValue
        End If
        If Control Is txtHerkunft Then
            ' Same GUID_Empty normalization as the txtBeobachter block, with the Guid.Empty text
            ' as the replacement.
            If clsGlobalFunctions.GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
            ' This block also reloads when InCache returns False for Herkunft. DatasetTyp is not
            ' set here, so every call in this block names eComboDatasetTyp.Herkunft directly.
            ' Switching any of them to DatasetTyp would pass whatever value an earlier block or
            ' the default left in that variable.
            If txtHerkunft.DataTable Is Nothing Or Not Application.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' The standard Herkunft table, with its display and value columns, is attached
                    ' in the same way as in the first block.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' The existing Herkunft table is kept, and ClearValues runs on it before the
                ' lookup.
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End If
            ' Adds sValue to the Herkunft table only when it is missing, before the box is
            ' refreshed and assigned.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
            ' Example: passing a value that GUID_Empty reports as empty leaves the box set to the
            ' Guid.Empty text.
            txtHerkunft.Value = sValue
        End If
        If Control Is txtNachweisTyp Then
            ' The integer 0 is implicitly converted to String, so empty input becomes "0". Several
            ' later blocks use the same default.
            If sValue = "" Then sValue = 0
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp
            ' From this block on, the table is loaded only when none is attached. There is no
            ' InCache check, so an existing table is kept, and only ClearValues is applied to it,
            ' whatever InCache would report.
            If txtNachweisTyp.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtNachweisTyp
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Kept table: ClearValues runs before the lookup, as in the earlier blocks.
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtNachweisTyp.DataTable, DatasetTyp)
            End If
            ' Example: CheckCombo(txtNachweisTyp) with no value makes sValue "0", asks
            ' ContainsValue about "0", and calls AddValue only if that returns False. Value is
            ' then set to "0".
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtNachweisTyp.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtNachweisTyp.DataTable, DatasetTyp, sValue)
            If txtNachweisTyp.MustRefresh Then txtNachweisTyp.Refresh()
            ' The box ends up holding sValue even when it was just added, because the add step
            ' runs first.
            txtNachweisTyp.Value = sValue
        End If
        If Control Is txtGeschlecht Then
            ' Empty becomes "0" through the same implicit conversion. A caller's non-empty text is
            ' kept unchanged.
            If sValue = "" Then sValue = 0
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Geschlecht
            ' The first call loads the standard Geschlecht table. Later calls take the Else branch
            ' and keep it.
            If txtGeschlecht.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtGeschlecht
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtGeschlecht.DataTable, DatasetTyp)
            End If
            ' Same add-if-missing step. A value such as "2" passed in is looked up exactly as
            ' given, with no default applied.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtGeschlecht.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtGeschlecht.DataTable, DatasetTyp, sValue)
            If txtGeschlecht.MustRefresh Then txtGeschlecht.Refresh()
            ' Assigned after any refresh, so the value is set against the table as it now stands.
            txtGeschlecht.Value = sValue
        End If
        If Control Is txtFundtyp Then
            ' Empty input becomes "0" here as well.
            If sValue = "" Then sValue = 0
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Fundtyp
            ' Loading happens only while DataTable is Nothing. A table attached elsewhere is
            ' treated as already set up, and this branch does not change the box's Type or
            ' OwnerForm.
            If txtFundtyp.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtFundtyp
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtFundtyp.DataTable, DatasetTyp)
            End If
            ' The value must be in the Fundtyp table before it is assigned, so the add step comes
            ' first.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtFundtyp.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtFundtyp.DataTable, DatasetTyp, sValue)
            If txtFundtyp.MustRefresh Then txtFundtyp.Refresh()
            ' Example: CheckCombo(txtFundtyp, "5") skips the default, ensures "5" is in the table,
            ' and selects it.
            txtFundtyp.Value = sValue
        End If
        If Control Is txtQualitaet Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = 0
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Qualitaet
            ' Loads the Qualitaet table on first use only. On repeat calls the kept table goes
            ' through ClearValues instead.
            If txtQualitaet.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtQualitaet
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaet.DataTable, DatasetTyp)
            End If
            ' AddValue is skipped when ContainsValue already finds sValue, so calling this block
            ' repeatedly with the same value does not add it again.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaet.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtQualitaet.DataTable, DatasetTyp, sValue)
            If txtQualitaet.MustRefresh Then txtQualitaet.Refresh()
            ' Value is set after the optional refresh, as in every block.
            txtQualitaet.Value = sValue
        End If
        If Control Is txtEinheit Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = 0
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Einheit
            ' The Einheit table is loaded once per box. Later calls only clear values on it and
            ' add the wanted value if needed.
            If txtEinheit.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtEinheit
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtEinheit.DataTable, DatasetTyp)
            End If
            ' Same order as the other blocks: look the value up, add it if missing, then refresh
            ' and assign.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtEinheit.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtEinheit.DataTable, DatasetTyp, sValue)
            If txtEinheit.MustRefresh Then txtEinheit.Refresh()
            txtEinheit.Value = sValue
        End If
        If Control Is txtZusatzmodul Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = 0
            ' The box field is txtZusatzmodul, but the enum member is Zusatzmodule, and the enum
            ' member is what picks the dataset.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Zusatzmodule
            If txtZusatzmodul.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtZusatzmodul
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtZusatzmodul.DataTable, DatasetTyp)
            End If
            ' Only the Zusatzmodule table of this box is touched. The other boxes' tables stay as
            ' they are.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtZusatzmodul.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtZusatzmodul.DataTable, DatasetTyp, sValue)
            If txtZusatzmodul.MustRefresh Then txtZusatzmodul.Refresh()
            txtZusatzmodul.Value = sValue
        End If
        If Control Is txtBestimmer Then
            ' Unlike the txtBeobachter block, only an exact empty string is replaced by the
            ' Guid.Empty text. GUID_Empty is not consulted here, so any other value is looked up
            ' exactly as passed.
            If sValue = "" Then sValue = Guid.Empty.ToString
            ' This block uses the same Beobachter dataset type as txtBeobachter. Whether it
            ' reloads depends only on this box's own DataTable being Nothing, not on InCache.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
            If txtBestimmer.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtBestimmer
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' This box makes its own StdDataTable call for the Beobachter type, separate
                    ' from the one made for txtBeobachter.
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtBestimmer.DataTable, DatasetTyp)
            End If
            ' The add-if-missing step works on this box's own table, so a value added here is not
            ' added to txtBeobachter's table by this call.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBestimmer.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtBestimmer.DataTable, DatasetTyp, sValue)
            If txtBestimmer.MustRefresh Then txtBestimmer.Refresh()
            txtBestimmer.Value = sValue
        End If
        If Control Is txtGeprueftVon Then
            ' As with txtBestimmer, only an exact empty string becomes the Guid.Empty text.
            If sValue = "" Then sValue = Guid.Empty.ToString
            ' This is the third box bound to the Beobachter dataset type. Like txtBestimmer, it
            ' reloads only when its DataTable is Nothing.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
            If txtGeprueftVon.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtGeprueftVon
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtGeprueftVon.DataTable, DatasetTyp)
            End If
            ' Each call adds at most one value to this table, and only when it is missing.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtGeprueftVon.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtGeprueftVon.DataTable, DatasetTyp, sValue)
            If txtGeprueftVon.MustRefresh Then txtGeprueftVon.Refresh()
            ' Example: CheckCombo(txtGeprueftVon) with no argument ends with the box set to the
            ' Guid.Empty text.
            txtGeprueftVon.Value = sValue
        End If
        If Control Is txtFlagFilter Then
            ' Empty becomes "-1", written as a string literal. This differs from the "0" default
            ' used by the other blocks that do not use Guids.
            If sValue = "" Then sValue = "-1"
            ' The JaNein dataset type supplies the table for this box.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.JaNein
            If txtFlagFilter.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtFlagFilter
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtFlagFilter.DataTable, DatasetTyp)
            End If
            ' Example: calling with txtFlagFilter and no value checks for "-1", adds it if it is
            ' absent, and then selects it.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtFlagFilter.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtFlagFilter.DataTable, DatasetTyp, sValue)
            If txtFlagFilter.MustRefresh Then txtFlagFilter.Refresh()
            ' The box is left holding "-1" whenever the caller passes nothing.
            txtFlagFilter.Value = sValue
        End If
        If Control Is txtBiotop Then
            ' Empty input is kept as it is for this type, so an empty string is what gets looked
            ' up, possibly added, and assigned.
            If sValue = "" Then sValue = ""
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Biotop
            ' The Biotop table is loaded once, while no table is attached.
            If txtBiotop.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtBiotop
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, DatasetTyp)
            End If
            ' The same add-if-missing step runs whether sValue is empty or not.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, DatasetTyp, sValue)
            If txtBiotop.MustRefresh Then txtBiotop.Refresh()
            txtBiotop.Value = sValue
        End If
        If Control Is txtRegion Then
            ' As in the txtBiotop block, empty input stays empty, and no default is substituted.
            If sValue = "" Then sValue = ""
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Region
            If txtRegion.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtRegion
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtRegion.DataTable, DatasetTyp)
            End If
            ' Adds the Region value only if ContainsValue does not find it.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtRegion.DataTable, DatasetTyp, sValue)
            If txtRegion.MustRefresh Then txtRegion.Refresh()
            ' Assigned after the optional refresh, as in every block.
            txtRegion.Value = sValue
        End If
        If Control Is txtHerausgabe Then
            ' The default here is the string literal "0", which is the same text the implicit
            ' conversion produces in the earlier blocks.
            If sValue = "" Then sValue = "0"
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Herausgabe
            ' The Herausgabe table is loaded on the first call. Repeat calls clear values on the
            ' existing table instead.
            If txtHerausgabe.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtHerausgabe
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtHerausgabe.DataTable, DatasetTyp)
            End If
            ' The lookup and the add both name the Herausgabe type, matching the table that was
            ' loaded.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtHerausgabe.DataTable, DatasetTyp, sValue)
            If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()
            txtHerausgabe.Value = sValue
        End If
        If Control Is txtVerwendung Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = "0"
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Verwendung
            If txtVerwendung.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtVerwendung
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtVerwendung.DataTable, DatasetTyp)
            End If
            ' Add-if-missing on the Verwendung table, before the refresh and the assignment.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtVerwendung.DataTable, DatasetTyp, sValue)
            If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()
            txtVerwendung.Value = sValue
        End If
        If Control Is txtQuartier Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = "0"
            ' The box field is txtQuartier, but the dataset type comes from the enum member
            ' Quartiertyp.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Quartiertyp
            If txtQuartier.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtQuartier
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtQuartier.DataTable, DatasetTyp)
            End If
            ' The value goes into the Quartiertyp table only if ContainsValue does not find it
            ' there.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtQuartier.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtQuartier.DataTable, DatasetTyp, sValue)
            If txtQuartier.MustRefresh Then txtQuartier.Refresh()
            txtQuartier.Value = sValue
        End If
        If Control Is txtQuelle Then
            ' As with txtBiotop and txtRegion, an empty value stays empty for Quelle.
            If sValue = "" Then sValue = ""
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Quelle
            If txtQuelle.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtQuelle
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtQuelle.DataTable, DatasetTyp)
            End If
            ' With empty input, the empty string itself is checked for and added when missing.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtQuelle.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtQuelle.DataTable, DatasetTyp, sValue)
            If txtQuelle.MustRefresh Then txtQuelle.Refresh()
            txtQuelle.Value = sValue
        End If
        If Control Is txtReproduktion Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = "0"
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Reproduktion
            If txtReproduktion.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtReproduktion
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtReproduktion.DataTable, DatasetTyp)
            End If
            ' Same add-if-missing step for the Reproduktion table.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtReproduktion.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtReproduktion.DataTable, DatasetTyp, sValue)
            If txtReproduktion.MustRefresh Then txtReproduktion.Refresh()
            txtReproduktion.Value = sValue
        End If
        If Control Is txtSammlung Then
            ' Only an exact empty string becomes the Guid.Empty text, as in txtBestimmer.
            ' GUID_Empty is not used here.
            If sValue = "" Then sValue = Guid.Empty.ToString
            ' The Sammlung type has its own dataset. Its table is loaded only while this box has
            ' none attached.
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Sammlung
            If txtSammlung.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtSammlung
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtSammlung.DataTable, DatasetTyp)
            End If
            ' The add-if-missing step runs before the refresh, so the refresh sees the updated
            ' table.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtSammlung.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtSammlung.DataTable, DatasetTyp, sValue)
            If txtSammlung.MustRefresh Then txtSammlung.Refresh()
            txtSammlung.Value = sValue
        End If
        If Control Is txtToleranz Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = "0"
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Toleranz
            If txtToleranz.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtToleranz
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, DatasetTyp)
            End If
            ' The Toleranz value is added only if ContainsValue does not already find it.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, DatasetTyp, sValue)
            If txtToleranz.MustRefresh Then txtToleranz.Refresh()
            txtToleranz.Value = sValue
        End If
        If Control Is txtVerhalten Then
            ' Empty becomes "0" here as well.
            If sValue = "" Then sValue = "0"
            DatasetTyp = clsComboBoxDatasets.eComboDatasetTyp.Verhalten
            If txtVerhalten.DataTable Is Nothing Then
                DisplayMember.Clear()
                DisplayMember.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp))
                With txtVerhalten
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(DatasetTyp, True),
                          Application.NetObjects.ComboBoxDatasets.DisplayMember(DatasetTyp),
                          Application.NetObjects.ComboBoxDatasets.ValueMember(DatasetTyp), DisplayMember)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Application.NetObjects.ComboBoxDatasets.ClearValues(txtVerhalten.DataTable, DatasetTyp)
            End If
            ' This is the last block. If no test in the method matched, none of these steps ran
            ' and no box was changed.
            If Not Application.NetObjects.ComboBoxDatasets.ContainsValue(txtVerhalten.DataTable, DatasetTyp, sValue) Then Application.NetObjects.ComboBoxDatasets.AddValue(txtVerhalten.DataTable, DatasetTyp, sValue)
            If txtVerhalten.MustRefresh Then txtVerhalten.Refresh()
            ' Value is set after the optional refresh, as in every block.
            txtVerhalten.Value = sValue
        End If
    End Sub

End Class
