' Fills and selects the drop-down filter boxes of the group observation control and resets its
' input fields. CheckCombo is called with one of the combo controls and the value to show. For
' that control it either reuses the loaded table, when the dataset type is reported as cached, or
' configures the control and loads a fresh table from the application's combo dataset service. It
' then makes sure the value is a row of the table, refreshes if needed and assigns the value.
' ClearForm drops six of these tables and empties the fields, so the next CheckCombo for those
' controls takes the rebuild path, while the Herkunft box keeps its last filter in Tag so that a
' changed user filter forces its table to be cleared.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsDbFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Callbacks an das Formular"
    ''' <summary>
    ''' Dispatches on object identity: each If block compares Control with one field using Is, so
    ''' only the block for the passed control runs, and any other object leaves everything
    ''' unchanged. All blocks except txtSyncronisation follow the same order: default the value,
    ''' reuse or rebuild the table, add the value if missing, refresh, assign. sValue is passed
    ''' ByVal, so defaults written to it do not reach the caller.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        ' Shared by every block and cleared before each fill, so when AddDataTable receives it the
        ' list holds exactly one entry: the display member of the dataset being built.
        Dim FilterList As List(Of String) = New List(Of String)
        ' Only the Herkunft block reads this, and that block resets it before the mode check.
        Dim sFilter As String = ""
        Dim sFilter_2 As String = ""
        Dim eType As BaseClasses.clsComboBoxDatasets.eComboDatasetTyp = 0
        Dim pos As Integer = 0

#Region "Combo - Create Datatables"

        If Control Is txtBeobachter Then
            ' A blank or whitespace-only value becomes the standard-formatted empty GUID, so
            ' ContainsValue, AddValue and the assigned Value receive a GUID-formatted key rather
            ' than an empty string.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            ' The existing table is reused only when the control already has one and the
            ' Beobachter dataset type is reported as cached; otherwise the else branch configures
            ' the control and loads a new table. Because VB's And does not short-circuit, InCache
            ' is queried even when DataTable is Nothing.
            If Not txtBeobachter.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = True Then
                ' Datatable bleibt erhalten, da sich die Filter nicht ändern
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeobachter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter))

                With txtBeobachter
                    ' Type and OwnerForm are set on every rebuild before AddDataTable, so a
                    ' control whose table was dropped by ClearForm is configured again when it is
                    ' reloaded.
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' StdDataTable receives the dataset type, True and the category ID of the
                    ' current group basis, so the list is loaded for that category. The table is
                    ' attached together with the display and value member names of the same
                    ' dataset type.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter), FilterList)
                End With
            End If

            ' This runs on both branches, after the table is in place. A value the loaded table
            ' does not contain, such as the empty GUID from the default above, is therefore
            ' present as a row before the control is told to show it.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeobachter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBeobachter.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)
            End If

            ' Refresh happens only when the control reports MustRefresh, and always before Value
            ' is assigned, so the value is set against the current list.
            If txtBeobachter.MustRefresh Then txtBeobachter.Refresh()
            txtBeobachter.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtHerkunft Then
            ' An empty filter is the result for every mode the Select Case does not set a filter
            ' for.
            sFilter = ""

            ' Example: in DatenErfasser mode, a saved group (non-empty GUID_Daten) entered by
            ' another user gets the user's Herkunft filter, while a new group or one entered by
            ' the current user keeps the empty filter. In ExplizitNach mode the filter applies
            ' whenever the user has Herkunft items, regardless of who entered the group.
            Select Case _App.User.Herkunft_Mode
                Case BaseClasses.clsEnums.eModeHerkunft.DatenErfasser
                    If Not GUID_Empty(BeobachtungGroupBasis.GUID_Daten) Then
                        If Not GUID_Equal(BeobachtungGroupBasis.GUID_User, _App.User.GUID_User) Then
                            sFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                        End If
                    End If
                Case BaseClasses.clsEnums.eModeHerkunft.ExplizitNach
                    If _App.User.Herkunft_HasItems = True Then
                        sFilter = _App.User.Herkunft_GUID_Herkunft_ComboxDataset_Filter
                    End If
                Case Else
            End Select

            ' Tag holds the filter from the previous call, written at the end of this block.
            ' Comparing the two detects a changed filter and clears the table so it is not reused
            ' with the old filter. For example, Tag may be "" from a new group while a non-empty
            ' filter now applies to another user's saved group. With no table the comparison is
            ' skipped, which is also the state after ClearForm.
            If Not txtHerkunft.DataTable Is Nothing Then
                If txtHerkunft.Tag.ToString <> sFilter Then
                    ' Der Filter hat sich geändert, das Datatable muss geleert werden
                    txtHerkunft.ClearDataTable()
                End If
            End If

            ' Defaulting happens after the filter check, and the empty GUID then goes through the
            ' same ContainsValue and AddValue step as the Beobachter value.
            If sValue.Trim = "" Then sValue = FormatGUID_Std(Guid.Empty.ToString)

            If Not txtHerkunft.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft) = True Then
                ' Datatable bleibt erhalten, da sich die Filter nicht ändern
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerkunft.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft))

                With txtHerkunft
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    ' Unlike the other lists, the fifth argument carries sFilter, so the Herkunft
                    ' table is loaded with the filter chosen above; an empty sFilter is passed on
                    ' as well.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, True, _BeobachtungGroupBasis.ID_Kategorie, , sFilter), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerkunft.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerkunft.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft, sValue)
            End If

            If txtHerkunft.MustRefresh Then txtHerkunft.Refresh()
            txtHerkunft.Value = sValue

            ' Stored after every call, even when unchanged, so the next call compares against the
            ' filter this table was built or reused with.
            txtHerkunft.Tag = sFilter
        End If

        ' -----------------------------------------------------------

        If Control Is txtGenauigkeitDatum Then
            ' A blank value becomes "0" here rather than a GUID, and that string goes through the
            ' same ContainsValue and AddValue check.
            If sValue.Trim = "" Then sValue = "0"

            If Not txtGenauigkeitDatum.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum) = True Then
                ' Datatable bleibt erhalten, da sich die Filter nicht ändern
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtGenauigkeitDatum.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum))

                With txtGenauigkeitDatum
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtGenauigkeitDatum.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtGenauigkeitDatum.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum, sValue)
            End If

            If txtGenauigkeitDatum.MustRefresh Then txtGenauigkeitDatum.Refresh()
            txtGenauigkeitDatum.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtQuelle Then
            ' No blank default is applied for Quelle, so a blank sValue is checked and, if
            ' missing, added as it stands.
            If Not txtQuelle.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle) = True Then
                ' Datatable bleibt erhalten, da sich die Filter nicht ändern
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtQuelle.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle))

                With txtQuelle
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtQuelle.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtQuelle.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Quelle, sValue)
            End If

            If txtQuelle.MustRefresh Then txtQuelle.Refresh()
            txtQuelle.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtSyncronisation Then
            ' txtSyncronisation uses a different scheme. The table is built only when the control
            ' has none, with False as the second argument, and it is never checked against the
            ' cache, cleared or extended with sValue. ClearForm does not set this table to
            ' Nothing.
            If txtSyncronisation.DataTable Is Nothing Then
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation))

                With txtSyncronisation
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation, False, _BeobachtungGroupBasis.ID_Kategorie), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Synchronisation), FilterList)
                End With
            End If

            If txtSyncronisation.MustRefresh Then txtSyncronisation.Refresh()
            ' sValue is assigned without a blank default and without being added to the table, so
            ' a value missing from the list is not inserted for this control.
            txtSyncronisation.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtHerausgabe Then
            ' No blank default is applied here or for Verwendung, Toleranz, Region and Biotop, so
            ' the value reaches ContainsValue as given. ClearForm does not set the Herausgabe or
            ' Verwendung table to Nothing, so after the first load these take the reuse branch
            ' whenever InCache reports true.
            If Not txtHerausgabe.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe) = True Then
                ' Datatable bleibt erhalten
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtHerausgabe.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe))

                With txtHerausgabe
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtHerausgabe.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtHerausgabe.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herausgabe, sValue)
            End If

            If txtHerausgabe.MustRefresh Then txtHerausgabe.Refresh()
            txtHerausgabe.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtVerwendung Then
            If Not txtVerwendung.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung) = True Then
                ' Datatable bleibt erhalten
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerwendung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung))

                With txtVerwendung
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerwendung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtVerwendung.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Verwendung, sValue)
            End If

            If txtVerwendung.MustRefresh Then txtVerwendung.Refresh()
            txtVerwendung.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtToleranz Then
            If Not txtToleranz.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz) = True Then
                ' Datatable bleibt erhalten
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtToleranz.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz))

                With txtToleranz
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz), FilterList)

                    ' Only the Toleranz list gets a sort, by ID_Sort ascending. The sort is set
                    ' only on the rebuild branch, and a reused table keeps whatever sort
                    ' properties the control already has.
                    .SortedColumn = "ID_Sort"
                    .SortDirection = ComponentModel.ListSortDirection.Ascending
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtToleranz.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtToleranz.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz, sValue)
            End If

            If txtToleranz.MustRefresh Then txtToleranz.Refresh()
            txtToleranz.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtRegion Then
            ' ClearForm sets this table to Nothing, so after a form reset the Region list is
            ' reloaded through the else branch, whatever InCache reports.
            If Not txtRegion.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region) = True Then
                ' Datatable bleibt erhalten, da sich die Filter nicht ändern
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRegion.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region))

                With txtRegion
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRegion.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtRegion.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region, sValue)
            End If

            If txtRegion.MustRefresh Then txtRegion.Refresh()
            txtRegion.Value = sValue
        End If

        ' -----------------------------------------------------------

        If Control Is txtBiotop Then
            ' Biotop follows the same reuse-or-rebuild order. Its table is also dropped by
            ' ClearForm, so the first call after a reset always rebuilds it.
            If Not txtBiotop.DataTable Is Nothing And _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop) = True Then
                ' Datatable bleibt erhalten
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBiotop.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop)
            Else
                ' Filter neu aufbauen
                FilterList.Clear()
                FilterList.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop))

                With txtBiotop
                    .Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(
                                              BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop, True, _BeobachtungGroupBasis.ID_Kategorie,), _App.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop), _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop), FilterList)
                End With
            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBiotop.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue) = False Then
                ' Sicherstellen, dass der Wert im Datatable enthalten ist
                _App.NetObjects.ComboBoxDatasets.AddValue(txtBiotop.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop, sValue)
            End If

            If txtBiotop.MustRefresh Then txtBiotop.Refresh()
            txtBiotop.Value = sValue
        End If

#End Region

    End Sub

    ''' <summary>
    ''' Setting DataTable to Nothing for Beobachter, Quelle, Herkunft, Toleranz, Region and Biotop
    ''' makes the next CheckCombo for each take the rebuild branch, because the reuse condition
    ''' requires a table. txtGenauigkeitDatum, txtHerausgabe, txtVerwendung and txtSyncronisation
    ''' keep their tables and values here.
    ''' </summary>
    Private Sub ClearForm()
        txtBeobachter.DataTable = Nothing
        txtQuelle.DataTable = Nothing
        ' txtHerkunft.Tag is left unchanged. With no table, CheckCombo skips the filter comparison
        ' and overwrites Tag on its next Herkunft call.
        txtHerkunft.DataTable = Nothing

        ' The date field is cleared by setting EditValue to Nothing, while the other controls get
        ' an empty string through Value.
        txtDatum.EditValue = Nothing
        txtMonat.Value = ""
        txtBeobachter.Value = ""
        txtQuelle.Value = ""
        txtHerkunft.Value = ""

        txtToleranz.DataTable = Nothing
        txtRegion.DataTable = Nothing
        txtBiotop.DataTable = Nothing

        txtOrtsbezeichnung.Value = ""
        txtX.Value = ""
        txtY.Value = ""
        txtLAEA.Value = ""
        txtMTB.Value = ""

        txtToleranz.Value = ""
        txtRegion.Value = ""
        txtBiotop.Value = ""

        txtHoehe.Value = ""

        txtShapeInfo.Value = ""
        txtSynonymeNummer.Value = ""

        ' The description is held in the _Beschreibung field rather than in a control, so it is
        ' reset directly.
        _Beschreibung = ""

        ' Called last, after every field and _Beschreibung are cleared, so the header is rebuilt
        ' from the emptied state.
        RefreshHeaderAllgemein()
    End Sub

#End Region


End Class
End Namespace
