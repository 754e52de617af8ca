' Fills and configures the observation edit form's filter-text dropdowns, one control per call of
' CheckCombo. The caller passes a control and, optionally, a starting value; an empty value is
' replaced by the matching field of Beobachtung, so Beobachtung must be loaded before any call.
' Each branch either builds the control's table from the shared ComboBoxDatasets or reuses it
' after ClearValues, makes sure the resolved value has a row, refreshes if the control asks for
' it, then sets Value and the search options. The Beringer branch also derives a default observer
' for new Wiederfund records, stores its dataset type in Tag and can lock the field.
Imports NORNERIO.Standard
Imports System.Data
Imports System.Windows.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Forms.Datasets
Imports NORNERIO.MultiBaseCS.Forms.Dialogs
Imports NORNERIO.MultiBaseCS.UserControls.MapControls
Imports NORNERIO.MultiBaseCS.UserControls.QuestionGroups
Imports NORNERIO.MultiBaseCS.UserControls.QuestionItems
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.ComponentModel
Imports Syncfusion.GridHelperClasses.Windows

Namespace BirdBase
Partial Public Class frmEditBeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Control is compared by reference with each form field in turn, and every If block is tested
    ''' on its own, so an object that matches none of them leaves the method with no effect. Nothing
    ''' is returned; the only results are the changed table, Value, Tag and search settings of the
    ''' matched control. sValue is only a starting value, and the empty string means it is taken
    ''' from the record.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, Optional ByVal sValue As String = "")
        'Checks Control.Datasource and adds Values from ComboBoxDatasets if needed

        Dim e As clsComboBoxDatasets.eComboDatasetTyp
        ' Shared by every branch: it is cleared, given the display column and passed to
        ' AddDataTable as the search columns, and for the two bird species fields it is also
        ' assigned to VisibleColumns. Clear runs before each use, so no branch sees columns left
        ' over from another.
        Dim listSearchColumns As New List(Of String)
        ' Only the Beringer, Art and Wirtsvogel branches set this; every other branch asks
        ' ComboBoxDatasets.DisplayMember for its dataset type instead of using a fixed column
        ' name.
        Dim sDisplayMember As String = ""
        Dim sBeobachterDisplayMember As String = ""

        ' Beringer branch: resolves the observer GUID, chooses the dataset type, builds or reuses
        ' the table, guarantees a row for the value, sets it, may lock the field for existing
        ' records and finally sets the search behaviour from the BirdBase observer option.
        If Control Is txtBeringer Then

            ' With no explicit value the observer stored on the record is used, so
            ' CheckCombo(txtBeringer) shows Beobachtung.GUID_Beobachter, while
            ' CheckCombo(txtBeringer, someGuid) shows someGuid without reading the record.
            If sValue = "" Then sValue = Beobachtung.GUID_Beobachter

            ' Any value that GUID_Empty treats as empty is normalised to the Guid.Empty string, so
            ' the GUID_Equal test that follows and the later lookup in the table all compare
            ' against one consistent form.
            If GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
            'Prüfen ob aktuelle Zentrale Heimzentrale ist. Wenn ja, 
            '=> GUID_Beobachter ermitteln, da passender Ring vorhanden sein muss, +1 wenn nicht
            If clsGlobalFunctions.GUID_Equal(sValue, Guid.Empty.ToString) And Beobachtung_IsNew And _Beobachtung.ID_FundTyp = eFundTyp.Wiederfund Then
                ' Reached only for a new Wiederfund record whose observer is still empty. When the
                ' record's Zentrale is flagged as home Zentrale, the observer is taken from the
                ' ring given by the record's Zentrale, Ringserie and Ringnummer; otherwise one
                ' fixed Beobachter entry is looked up by its name in tblBeobachter.
                If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtung.Zentrale).IsHomeZentrale Then
                    'NormalFall: Aktuelle Zentrale ist Heimzentrale
                    sValue = Functions.GetGUID_BeobachterFromRing(_Beobachtung.Zentrale, _Beobachtung.Ringserie, _Beobachtung.Ringnummer)
                    ' The ring lookup can return an empty GUID; normalising again keeps the empty
                    ' case in the same string form as before, so the steps below need no separate
                    ' check.
                    If GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
                Else
                    'AusnahmeFall: Aktuelle Zentrale ist nicht Heimzentrale 
                    Select Case _App.Database.DBMS
                        ' The SQL Server and SQLite filter wraps both sides in UPPER, so the name
                        ' match does not depend on letter case there; the Access case passes a
                        ' plain LIKE on the same name. In both cases the DLookup result goes
                        ' through NZ with an empty-string default and then ToString before it is
                        ' used as a GUID string.
                        Case eDBMS.eSQLServer, eDBMS.eSQLite
                            sValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "UPPER(Beobachter) LIKE UPPER('Beringer, ausländischer')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                        ' A DBMS value other than the three listed matches no Case, so sValue
                        ' keeps the empty GUID it had on entry to this block.
                        Case eDBMS.eAccess
                            sValue = clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Beobachter", "tblBeobachter", "Beobachter LIKE 'Beringer, ausländischer'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
                    End Select
                    ' If no matching Beobachter row is found, sValue returns to the Guid.Empty
                    ' string and is then guaranteed a row and set like any other value.
                    If GUID_Empty(sValue) Then sValue = Guid.Empty.ToString
                End If
            End If

            ' The option branch and every FundTyp case all end with the BirdBase_Beringer dataset
            ' and the BeobachterBirdBase display column, so e and sDisplayMember come out the same
            ' whichever path runs.
            If IsUseZentraleAsBeobachter Then
                e = clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer
                sDisplayMember = "BeobachterBirdBase"
            Else
                Select Case Beobachtung.ID_FundTyp
                    Case eFundTyp.Wiederfund
                        e = clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer
                    Case Else
                        e = clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Beringer
                End Select
                sDisplayMember = "BeobachterBirdBase"
            End If

            ' Tag holds the dataset type stored at the end of the previous call for this control;
            ' when it does not match e, ClearDataTable is called before the build test below, so a
            ' table prepared for another dataset type is not reused.
            If Not clsGlobalFunctions.Is_Equal(txtBeringer.Tag, e) Then txtBeringer.ClearDataTable()

            ' The table is built when the control has none or the cache does not report dataset e
            ' as held; otherwise the existing table is kept and passed to ClearValues for e. Both
            ' conditions are evaluated, because Or does not short-circuit.
            If txtBeringer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(e) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(sDisplayMember)
                With txtBeringer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' AddDataTable receives the source table from StdDataTable(e), the display
                    ' column, the value column from ValueMember(e) and the search column list;
                    ' Type and OwnerForm are set first so the control is configured as a dropdown
                    ' owned by the parent form when the table arrives.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(e), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(e), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = False
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, e)

            End If

            ' Guarantees that the table has a row for sValue before Value is assigned. For
            ' example, if the ring lookup yields an observer GUID that ContainsValue does not find
            ' in the table, AddValue adds it, so Value never points at a value the table lacks.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, e, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, e, sValue)

            ' Refresh runs only when MustRefresh reports it is needed after the table changes
            ' above, and always before Value is set, so the value is applied to the refreshed
            ' list.
            If txtBeringer.MustRefresh Then txtBeringer.Refresh()
            txtBeringer.Value = sValue

            ' Recorded so the next call for this control can compare it with the newly chosen
            ' dataset type and drop a table built for a different one.
            txtBeringer.Tag = e

            ' An existing Wiederfund record with a non-empty observer makes the field read-only.
            ' This method only ever sets IsReadOnly to True: new records, other FundTyp values and
            ' empty observers leave the control in whatever state it already had.
            If Not Beobachtung_IsNew Then
                Select Case Beobachtung.ID_FundTyp
                    Case eFundTyp.Wiederfund
                        If Not GUID_Empty(sValue) Then
                            txtBeringer.IsReadOnly = True
                        End If
                End Select
            End If


            ' These settings are applied on every call, not only when the table is built, so they
            ' also reach the reuse path and follow a change of the BirdBase option between calls.
            With txtBeringer

                'Erstdetektion Beringer
                .SearchInValueMember = False
                'erstmal false wegen sortierung nach Anzahl eingaben

                .SearchOnlyDisplayMember = False

                ' Both show-all flags are set here on every call, which also covers the reuse
                ' path, where the IsShowAllIfOnlyOneLeft value from the build step is not
                ' reapplied.
                .IsShowAllIfOnlyOneLeft = False
                .IsShowAllIfNone = False

                .IsOpenPopupIfNone = False
                .IsClosePopupIfNone = False

                .ExcludeSearchColumns.Add("ID_Beobachter")

                ' With BirdBase observer mode on, search is limited to the BeobachterBirdBase and
                ' Code_Beringer columns and SearchInText is off; with it off, the restriction list
                ' is emptied and SearchInText is on. Clearing the list first in both cases stops
                ' columns from the other mode from remaining after the option changes.
                If _App.Optionen.BirdBaseSettings.IsUseBirdBaseMode_Beobachter Then
                    'BeobachterBirdBase ermitteln
                    'Code_Beringer ermitteln
                    With txtBeringer
                        .OnlySearchColumns.Clear()
                        .OnlySearchColumns.Add("BeobachterBirdBase")
                        .OnlySearchColumns.Add("Code_Beringer")
                        .SearchInText = False
                    End With
                Else
                    With txtBeringer
                        .OnlySearchColumns.Clear()
                        .SearchInText = True
                    End With
                End If

            End With
        End If

        ' GenauigkeitDatum branch, the common pattern used by most branches below: take the value
        ' from the argument or the record, build the table when none exists or the cache lacks the
        ' dataset (otherwise ClearValues), add a missing value, refresh if needed, set Value, then
        ' search options.
        If Control Is txtGenauigkeitDatum Then

            ' The record field is used only when no value was passed; a passed value, even "0", is
            ' kept as it is.
            If sValue = "" Then sValue = Beobachtung.ID_GenauigkeitDatum
            'Bei neuem Datenstz unbekannt anbieten
            If sValue.Trim = "0" And Beobachtung_IsNew Then
                ' set aside (no eFuzzyDate in this version): sValue = CInt(eFuzzyDate.unknown).ToString
            End If

            If txtGenauigkeitDatum.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum))
                With txtGenauigkeitDatum
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' Display column, value column and search column all come from
                    ' ComboBoxDatasets for the GenauigkeitDatum type, so the table and its search
                    ' list always agree on one column name.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtGenauigkeitDatum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenauigkeitDatum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGenauigkeitDatum.DataTable, clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue)

            If txtGenauigkeitDatum.MustRefresh Then txtGenauigkeitDatum.Refresh()
            ' Assigned only after the value was guaranteed a row and any pending Refresh was done,
            ' so the control finds a matching entry.
            txtGenauigkeitDatum.Value = sValue

            With txtGenauigkeitDatum

                'Erstdetektion Andere Zentralen
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                ' ID_URef is put into ExcludeSearchColumns here and in fifteen of the twenty-two
                ' branches; the Beringer, Herkunft, Toleranz and Alter branches exclude their own
                ' ID column instead, and Art, Geschlecht and Wirtsvogel exclude nothing.
                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If


        If Control Is txtHerkunft Then

            If sValue = "" Then sValue = Beobachtung.GUID_Herkunft

            ' An empty Herkunft GUID is normalised through FormatGUID_Std around the Guid.Empty
            ' string, unlike the Beringer branch, which uses the plain Guid.Empty string, so the
            ' two fields may hold the empty GUID in different text forms.
            If GUID_Empty(sValue) Then sValue = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)

            If txtHerkunft.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Herkunft) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft))
                With txtHerkunft
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Herkunft), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft)

            End If

            ' For example, with Beobachtung.GUID_Herkunft empty, sValue is the formatted empty
            ' GUID; if ContainsValue finds no row for that text, AddValue supplies one before
            ' Value is set.
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)

            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue

            ' IsShowAllIfOnlyOneLeft is set to False here on every call, overriding the True
            ' assigned when the table is built, so Herkunft ends with False on both the build and
            ' the reuse path.
            With txtHerkunft

                'Zulassungsliste
                .IsShowAllIfOnlyOneLeft = False 'nicht aktivieren wegen bug Zulassungsliste

                'Erstdetektion Zulassunsliste
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                ' Herkunft excludes its own ID_Herkunft column rather than ID_URef.
                .ExcludeSearchColumns.Add("ID_Herkunft")

            End With

        End If

        ' VerifikationRingnummer branch: no GUID normalisation; the record's ID_VerifikationRing
        ' is used unchanged when no value is passed, and the rest follows the common pattern with
        ' the BirdBase_VerifikationRing dataset.
        If Control Is txtVerifikationRingnummer Then

            If sValue = "" Then sValue = Beobachtung.ID_VerifikationRing

            If txtVerifikationRingnummer.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing))
                With txtVerifikationRingnummer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerifikationRingnummer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerifikationRingnummer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerifikationRingnummer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_VerifikationRing, sValue)

            If txtVerifikationRingnummer.MustRefresh Then txtVerifikationRingnummer.Refresh()
            txtVerifikationRingnummer.Value = sValue

            With txtVerifikationRingnummer

                'Erstdetektion VerifikationRing
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Toleranz branch: the only lookup in this method that sets a sort, ordering the list by
        ' the ID_Sort column in ascending order.
        If Control Is txtToleranz Then

            If sValue = "" Then sValue = Beobachtung.ID_Toleranz

            If txtToleranz.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Toleranz) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz))
                With txtToleranz
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Toleranz), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                    ' Sort column and direction are set only while the table is built; on the
                    ' reuse path the control keeps whatever sort it already has.
                    .SortedColumn = "ID_Sort"
                    .SortDirection = ListSortDirection.Ascending
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)

            If txtToleranz.MustRefresh Then txtToleranz.Refresh()
            txtToleranz.Value = sValue

            With txtToleranz

                'Erstdetektion Toleranz
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                ' Toleranz excludes its own ID_Toleranz column rather than ID_URef.
                .ExcludeSearchColumns.Add("ID_Toleranz")

            End With

        End If

        ' Art branch: shares the Voegel dataset type with Wirtsvogel, but builds its table with a
        ' filter that keeps rows whose Art_Kuerzel_BirdBase is not empty, and shows the fixed
        ' Art_User_Display column.
        If Control Is txtArt Then

            ' Unlike the other branches, the argument is trimmed before the test, so a value of
            ' only spaces also falls back to Beobachtung.ID_Art instead of being looked up as
            ' text.
            If sValue.Trim = "" Then sValue = Beobachtung.ID_Art
            sDisplayMember = "Art_User_Display"

            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Voegel) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(sDisplayMember)
                With txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' StdDataTable gets extra arguments here: True, 4, cID_Modul and a filter
                    ' expression. The filter differs from the one txtWirtsvogel passes, while the
                    ' cache test above still asks only about the Voegel type, not about the
                    ' filter.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Voegel, True, 4, _
                                                                    cID_Modul, "Art_Kuerzel_BirdBase <> ''"), _
                                                                    sDisplayMember, _
                                                                    _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Voegel), _
                                                                    listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                ' On the reuse path the visible columns are reset to the display column alone
                ' before ClearValues, because the settings from the build step are not reapplied
                ' here.
                listSearchColumns.Clear()
                listSearchColumns.Add(sDisplayMember)
                txtArt.VisibleColumns = listSearchColumns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, _
                                                             clsComboBoxDatasets.eComboDatasetTyp.Voegel)

            End If

            ' DisplayMember is assigned only when it differs from Art_User_Display, so both the
            ' build and the reuse path end with that column shown, without reassigning an
            ' unchanged value.
            If Not txtArt.DisplayMember = sDisplayMember Then txtArt.DisplayMember = sDisplayMember
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue)
            End If

            If txtArt.MustRefresh Then txtArt.Refresh()
            txtArt.Value = sValue

            With txtArt

                'Erstdetektion Art_Fund
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .IsShowAllIfOnlyOneLeft = True

            End With

        End If

        ' Alter branch: common steps with the Alter dataset; the record field ID_Alter is used
        ' when no value is passed, and ID_Alter is excluded from search.
        If Control Is txtAlter Then

            If sValue = "" Then sValue = Beobachtung.ID_Alter

            ' Here and in every later branch except Wirtsvogel the build test checks only whether
            ' the control has a table; InCache is not asked, so once built the table is kept and
            ' passed to ClearValues on each later call.
            If txtAlter.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter))
                With txtAlter
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Alter), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Alter), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtAlter.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Alter, sValue)

            If txtAlter.MustRefresh Then txtAlter.Refresh()
            txtAlter.Value = sValue

            With txtAlter

                'Erstdetektion Alter
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_Alter")

            End With

        End If

        ' Geschlecht branch: same steps as Alter with the Geschlecht dataset and record field
        ' ID_Geschlecht, but no column is added to ExcludeSearchColumns.
        If Control Is txtGeschlecht Then

            If sValue = "" Then sValue = Beobachtung.ID_Geschlecht

            If txtGeschlecht.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht))
                With txtGeschlecht
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Geschlecht)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGeschlecht.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Geschlecht, sValue)

            If txtGeschlecht.MustRefresh Then txtGeschlecht.Refresh()
            txtGeschlecht.Value = sValue

            With txtGeschlecht

                'Erstdetektion Geschlecht
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

            End With

        End If

        ' Wirtsvogel branch mirrors the Art branch: same Voegel dataset type, display column,
        ' cache test and reuse handling, but a different filter and no trimming of the argument
        ' before the empty test.
        If Control Is txtWirtsvogel Then

            If sValue = "" Then sValue = Beobachtung.ID_Art_Wirtsvogel
            sDisplayMember = "Art_User_Display"

            If txtWirtsvogel.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Voegel) Then

                listSearchColumns.Clear()
                listSearchColumns.Add(sDisplayMember)
                With txtWirtsvogel
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    ' The filter compares ID_Art with a fixed bound instead of testing
                    ' Art_Kuerzel_BirdBase, so Art and Wirtsvogel draw on one dataset type yet may
                    ' list different rows.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Voegel, True, 4, _
                                                                          cID_Modul, "ID_Art < 9999991"), _
                                                                          sDisplayMember, _
                                                                          _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Voegel), _
                                                                          listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                listSearchColumns.Clear()
                listSearchColumns.Add(sDisplayMember)
                txtWirtsvogel.VisibleColumns = listSearchColumns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtWirtsvogel.DataTable, _
                                                             clsComboBoxDatasets.eComboDatasetTyp.Voegel)

            End If

            If Not txtWirtsvogel.DisplayMember = sDisplayMember Then txtWirtsvogel.DisplayMember = sDisplayMember
            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtWirtsvogel.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue) Then
                _App.NetObjects.ComboBoxDatasets.AddValue(txtWirtsvogel.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Voegel, sValue)
            End If

            If txtWirtsvogel.MustRefresh Then txtWirtsvogel.Refresh()
            txtWirtsvogel.Value = sValue

            With txtWirtsvogel

                'Erstdetektion Art
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

            End With

        End If

        'BrutstatusW=Kurzinfo Wirtsvogel  in aller Regel "Nest zerstört" "Nest verlassen" etc. oder leer=unbekannt. (= BeobachtungStatic.ID_BStatus_2)

        If Control Is txtBrutstatusW Then

            ' Reads ID_BStatus_2, the same record field txtBrutstatusB uses, so both controls
            ' start from one value when called without an argument.
            If sValue = "" Then sValue = Beobachtung.ID_BStatus_2

            ' Table is built from the BirdBase_BStatus_2 dataset only when the control has none;
            ' the table is owned by this control, separate from the one txtBrutstatusB builds from
            ' the same dataset type.
            If txtBrutstatusW.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2))
                With txtBrutstatusW
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBrutstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBrutstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2, sValue) Then _
                 _App.NetObjects.ComboBoxDatasets.AddValue(txtBrutstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2, sValue)

            If txtBrutstatusW.MustRefresh Then txtBrutstatusW.Refresh()
            txtBrutstatusW.Value = sValue

            With txtBrutstatusW

                'Erstdetektion Brutstatus_2
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

                ' With BirdBase mode for BStatus_2 on, search is limited to the Euring and
                ' BirdBase columns and SearchInText is off; txtBrutstatusB, under the same option,
                ' also searches ItemValue.
                If _App.Optionen.BirdBaseSettings.IsUseBirdBaseMode_BStatus_2 Then
                    With txtBrutstatusW
                        .OnlySearchColumns.Clear()
                        .OnlySearchColumns.Add("Euring")
                        .OnlySearchColumns.Add("BirdBase")
                        .SearchInText = False
                    End With
                Else
                    With txtBrutstatusW
                        .OnlySearchColumns.Clear()
                        .SearchInText = True
                    End With
                End If

            End With

        End If

        ' FundstatusW, FundzustandW, FundursacheW and QualitaetW all follow the common pattern
        ' with their own dataset type, exclude ID_URef and never change OnlySearchColumns by
        ' option.
        If Control Is txtFundstatusW Then

            If sValue = "" Then sValue = Beobachtung.ID_Fundstatus

            ' Built from the BirdBase_Fundstatus dataset only when the control has no table; on
            ' later calls the table is kept and cleared instead.
            If txtFundstatusW.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus))
                With txtFundstatusW
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtFundstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtFundstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtFundstatusW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundstatus, sValue)

            If txtFundstatusW.MustRefresh Then txtFundstatusW.Refresh()
            txtFundstatusW.Value = sValue

            With txtFundstatusW

                'Erstdetektion Fundstatus
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Fundzustand: value from ID_Fundzustand and table from the BirdBase_Fundzustand dataset;
        ' every other step matches the Fundstatus branch above.
        If Control Is txtFundzustandW Then

            If sValue = "" Then sValue = Beobachtung.ID_Fundzustand

            If txtFundzustandW.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand))
                With txtFundzustandW
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtFundzustandW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtFundzustandW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtFundzustandW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundzustand, sValue)

            If txtFundzustandW.MustRefresh Then txtFundzustandW.Refresh()
            txtFundzustandW.Value = sValue

            With txtFundzustandW

                'Erstdetektion Fundzustand
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Fundursache: value from ID_Fundursache and table from the BirdBase_Fundursache dataset;
        ' every other step matches the Fundstatus branch.
        If Control Is txtFundursacheW Then

            If sValue = "" Then sValue = Beobachtung.ID_Fundursache

            If txtFundursacheW.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache))
                With txtFundursacheW
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtFundursacheW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtFundursacheW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtFundursacheW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Fundursache, sValue)

            If txtFundursacheW.MustRefresh Then txtFundursacheW.Refresh()
            txtFundursacheW.Value = sValue

            With txtFundursacheW

                'Erstdetektion Fundursache
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' QualitaetW and QualitaetB both read ID_Qualitaet and use the Qualitaet dataset, each
        ' keeping its own table on its own control.
        If Control Is txtQualitaetW Then

            If sValue = "" Then sValue = Beobachtung.ID_Qualitaet

            If txtQualitaetW.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                With txtQualitaetW
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaetW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaetW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaetW.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)

            If txtQualitaetW.MustRefresh Then txtQualitaetW.Refresh()
            txtQualitaetW.Value = sValue

            With txtQualitaetW

                'Erstdetektion Qualitaet
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        'BStatus1B="Kurzinfo Ringvogel" => Dauert in aller Regel 10 bis 15 min.
        'Nur für Schweizer Beringungen

        If Control Is txtBStatus1B Then

            ' BStatus1B: record field ID_BStatus_1 and dataset BirdBase_BStatus_1; its search
            ' settings are fixed, with no switch on a BirdBase option.
            If sValue = "" Then sValue = Beobachtung.ID_BStatus_1

            If txtBStatus1B.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1))
                With txtBStatus1B
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBStatus1B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBStatus1B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBStatus1B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_1, sValue)

            If txtBStatus1B.MustRefresh Then txtBStatus1B.Refresh()
            txtBStatus1B.Value = sValue

            With txtBStatus1B

                'Erstdetektion Brutstatus_1
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        'BrutstatusB="Kurzinfo Beringung"

        If Control Is txtBrutstatusB Then

            ' Same record field and dataset type as txtBrutstatusW; ClearValues and AddValue here
            ' are given txtBrutstatusB.DataTable, so the two controls keep separate tables.
            If sValue = "" Then sValue = Beobachtung.ID_BStatus_2

            If txtBrutstatusB.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2))
                With txtBrutstatusB
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBrutstatusB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBrutstatusB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBrutstatusB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_2, sValue)

            If txtBrutstatusB.MustRefresh Then txtBrutstatusB.Refresh()
            txtBrutstatusB.Value = sValue

            With txtBrutstatusB

                'Erstdetektion Brutstatus_2
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

                If _App.Optionen.BirdBaseSettings.IsUseBirdBaseMode_BStatus_2 Then
                    With txtBrutstatusB
                        .OnlySearchColumns.Clear()
                        .OnlySearchColumns.Add("Euring")
                        .OnlySearchColumns.Add("BirdBase")
                        ' ItemValue is searched in addition to Euring and BirdBase, which the
                        ' txtBrutstatusW branch does not include.
                        .OnlySearchColumns.Add("ItemValue")
                        .SearchInText = False
                    End With
                Else
                    With txtBrutstatusB
                        .OnlySearchColumns.Clear()
                        .SearchInText = True
                    End With
                End If

            End With

        End If

        ' BStatus3B: record field ID_BStatus_3 and dataset BirdBase_BStatus_3; otherwise the
        ' common pattern with ID_URef excluded.
        If Control Is txtBStatus3B Then

            If sValue = "" Then sValue = Beobachtung.ID_BStatus_3

            If txtBStatus3B.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3))
                With txtBStatus3B
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBStatus3B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBStatus3B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBStatus3B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_3, sValue)

            If txtBStatus3B.MustRefresh Then txtBStatus3B.Refresh()
            txtBStatus3B.Value = sValue

            With txtBStatus3B

                'Erstdetektion Brutstatus_3
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' BStatus4B: record field ID_BStatus_4 and dataset BirdBase_BStatus_4; otherwise the same
        ' steps as BStatus3B.
        If Control Is txtBStatus4B Then

            If sValue = "" Then sValue = Beobachtung.ID_BStatus_4

            If txtBStatus4B.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4))
                With txtBStatus4B
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBStatus4B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBStatus4B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBStatus4B.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_BStatus_4, sValue)

            If txtBStatus4B.MustRefresh Then txtBStatus4B.Refresh()
            txtBStatus4B.Value = sValue

            With txtBStatus4B

                'Erstdetektion Brutstatus_4
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        If Control Is txtQualitaetB Then

            ' Reads the same ID_Qualitaet field as txtQualitaetW, so calling both without an
            ' argument shows one value in two controls.
            If sValue = "" Then sValue = Beobachtung.ID_Qualitaet

            If txtQualitaetB.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet))
                With txtQualitaetB
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Qualitaet), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtQualitaetB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQualitaetB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQualitaetB.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Qualitaet, sValue)

            If txtQualitaetB.MustRefresh Then txtQualitaetB.Refresh()
            txtQualitaetB.Value = sValue

            With txtQualitaetB

                'Erstdetektion Qualitaet
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Sonderkennzeichen Art: record field ID_ArtSonderkennzeichen and the dataset type named
        ' BirdBase_ArtSonderkennteichen; otherwise the common pattern with ID_URef excluded.
        If Control Is txtSonderkennzeichenArt Then

            If sValue = "" Then sValue = Beobachtung.ID_ArtSonderkennzeichen

            If txtSonderkennzeichenArt.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen))
                With txtSonderkennzeichenArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_ArtSonderkennteichen, sValue)

            If txtSonderkennzeichenArt.MustRefresh Then txtSonderkennzeichenArt.Refresh()
            txtSonderkennzeichenArt.Value = sValue

            With txtSonderkennzeichenArt

                'Erstdetektion SonderkennzeichenArt
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Sonderkennzeichen Inhalt: same steps as the Art variant above, using
        ' ID_InhaltSonderkennzeichen and the BirdBase_InhaltSonderkennteichen dataset type.
        If Control Is txtSonderkennzeichenInhalt Then

            If sValue = "" Then sValue = Beobachtung.ID_InhaltSonderkennzeichen

            If txtSonderkennzeichenInhalt.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen))
                With txtSonderkennzeichenInhalt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtSonderkennzeichenInhalt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, sValue)

            If txtSonderkennzeichenInhalt.MustRefresh Then txtSonderkennzeichenInhalt.Refresh()
            txtSonderkennzeichenInhalt.Value = sValue

            With txtSonderkennzeichenInhalt

                'Erstdetektion SonderkennzeichenInhalt
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If

        ' Bearbeitungsstatus branch: value from ID_Bearbeitungsstatus and table from the
        ' BirdBase_Bearbeitungsstatus dataset, built only when the control has none.
        If Control Is txtBearbeitungsstatus Then

            If sValue = "" Then sValue = Beobachtung.ID_Bearbeitungsstatus

            If txtBearbeitungsstatus.DataTable Is Nothing Then

                listSearchColumns.Clear()
                listSearchColumns.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus))
                With txtBearbeitungsstatus
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus), listSearchColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else : _App.NetObjects.ComboBoxDatasets.ClearValues(txtBearbeitungsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus)

            End If

            If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBearbeitungsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus, sValue) Then _
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBearbeitungsstatus.DataTable, clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Bearbeitungsstatus, sValue)

            If txtBearbeitungsstatus.MustRefresh Then txtBearbeitungsstatus.Refresh()
            txtBearbeitungsstatus.Value = sValue

            With txtBearbeitungsstatus

                'Erstdetektion Bearbeitungsstatus
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False

                ' Sets IsShowAllIfOnlyOneLeft to True on every call, so the flag also holds on the
                ' reuse path, where the True from the build step is not reapplied.
                .IsShowAllIfOnlyOneLeft = True
                .ExcludeSearchColumns.Add("ID_URef")

            End With

        End If


    End Sub

End Class
End Namespace
