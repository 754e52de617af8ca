' Rebuilds the two monitoring grids of this control and shapes how their rows look.
' RefreshDataGrid can first reload the tables from MonitoringDaten. It then binds _DataTable to
' DataGridMonitoring and _DataTableExtented to DataGridMonitoringExtended, hides the internal
' columns, and sets headers, widths and fill weights. At the end it calls RefreshRowStyle, which
' passes every row of both grids to a per-row styler and finishes with RefreshStatusBar. The
' Get…Cell helpers build button, check box and combo box cells that replace bound cells row by
' row. _IsLoadingGrid is True while the rebuild runs, and it is cleared on the early exit and at
' the normal end.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

#Region "RefreshGrid"

    ''' <summary>
    ''' With ReloadDataTable True, the old tables are disposed and fresh ones are taken from
    ''' MonitoringDaten. With False, the tables already held are bound again and the column layout
    ''' is reapplied. Every column named below must exist in the bound table, because each is looked
    ''' up by name.
    ''' </summary>
    Private Sub RefreshDataGrid(ReloadDataTable As Boolean)
        Dim aColWidth As Integer
        Dim aSorted As Boolean = False

        _IsLoadingGrid = True

        With DataGridMonitoring
            ' Layout is suspended so the many column changes below cause a single relayout. It is
            ' resumed on the early exit and after configuration.
            .SuspendLayout()

            If ReloadDataTable = True Then
                ' The old tables are released before the fields are cleared, so no disposed table
                ' stays referenced.
                _DataTable?.Dispose()
                _DataTable = Nothing

                _DataTableExtented?.Dispose()
                _DataTableExtented = Nothing

                ' DataSource is cleared before Rows.Clear, because a DataGridView refuses to clear
                ' the rows of a bound grid. The extended grid gets the same treatment.
                .DataSource = Nothing
                .Rows.Clear()
                .DataBindings.Clear()

                With DataGridMonitoringExtended
                    .DataSource = Nothing
                    .Rows.Clear()
                    .DataBindings.Clear()
                End With

                ' Reset rebuilds the data, and the new tables are read back from MonitoringDaten
                ' afterwards. The deleted-GUID list is emptied with the reload, so it only refers
                ' to the tables now loaded.
                Me.MonitoringDaten.Reset()

                _DataTable = Me.MonitoringDaten.DataTable
                _DataTableExtented = Me.MonitoringDaten.DataTableExtented
                _GUID_MonitoringDaten_Deleted.Clear()
            End If

            ' An unknown monitoring type builds no table (clsMonitoringDaten): the grids stay empty.
            If _DataTable Is Nothing Then
                .ResumeLayout()
                _IsLoadingGrid = False
                Exit Sub
            End If

            ' Binding creates one column per DataTable column, so all the column settings below
            ' must come after this line.
            .DataSource = _DataTable

            ' Hides the key, reference and helper columns. In the main grid only Zeile, Parameter,
            ' the Eingabe columns and CreateNewItem can stay visible.
            .Columns("ID_Parameter").Visible = False
            .Columns("ID_Datentyp").Visible = False
            .Columns("Parameter_Info").Visible = False
            .Columns("Einheit").Visible = False

            .Columns("GUID_MonitoringDaten").Visible = False
            .Columns("ID_Referenz").Visible = False
            .Columns("Wert").Visible = False
            .Columns("Wert_Long").Visible = False
            .Columns("Data_1").Visible = False
            .Columns("Data_2").Visible = False
            .Columns("Data_3").Visible = False
            .Columns("Data_4").Visible = False
            .Columns("ID_Data_1").Visible = False
            .Columns("ID_Data_2").Visible = False
            .Columns("ID_Data_3").Visible = False
            .Columns("ID_Data_4").Visible = False
            .Columns("ID_Data_5").Visible = False
            .Columns("CanDelete").Visible = False
            .Columns("CanAdd").Visible = False
            .Columns("Flag_Deprecated").Visible = False
            .Columns("Eingabe_5").Visible = False

            ' Eingabe_3 and Eingabe_4 stay visible only for Wolf_Heulen. Every other add-in hides
            ' them, but the Gangart check further down can show them again.
            Select Case Me.ID_AddIn
                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf_HaeufigRastplatz
                    .Columns("Eingabe_3").Visible = False
                    .Columns("Eingabe_4").Visible = False

                Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType.Wolf_Heulen
                    'Visible

                Case Else
                    .Columns("Eingabe_3").Visible = False
                    .Columns("Eingabe_4").Visible = False

            End Select


            .Columns("Eingabe_1").HeaderText = "Wert"
            .Columns("Eingabe_2").HeaderText = "Bemerkung"
            .Columns("CreateNewItem").HeaderText = ""

            ' Zeile and CreateNewItem keep a fixed width of 40. The Fill columns share the
            ' remaining width in proportion to their FillWeight.
            .Columns("Zeile").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Parameter").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_1").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_2").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_3").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_4").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("CreateNewItem").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            .Columns("Zeile").Width = 40
            .Columns("CreateNewItem").Width = 40
            ' The stored setting defaults to "50" and is converted to an Integer. A stored 0
            ' becomes 1 because FillWeight must be greater than zero. Example: Parameter 50 with
            ' Eingabe_1 25 and Eingabe_2 25 gives Parameter half of the fill width. When Eingabe_3
            ' and Eingabe_4 (10 each) are also visible, Parameter gets 50 of 120.
            aColWidth = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Parameter_FillWeight", "50")
            If aColWidth = 0 Then aColWidth = 1
            .Columns("Parameter").FillWeight = aColWidth
            .Columns("Eingabe_1").FillWeight = 25
            .Columns("Eingabe_2").FillWeight = 25
            .Columns("Eingabe_3").FillWeight = 10
            .Columns("Eingabe_4").FillWeight = 10

            ' With these columns not sortable, clicking a header does not reorder the rows, so the
            ' grid keeps the row order of the table.
            .Columns("Zeile").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Parameter").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_1").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_2").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_3").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_4").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("CreateNewItem").SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns("Zeile").HeaderText = "Zeile"
            .Columns("Parameter").HeaderText = "Parameter"

            ' This check runs after the add-in switch. For any add-in with Gangart data, it shows
            ' Eingabe_3 and Eingabe_4 again with their own headers.
            If Me.HasDataExtented_Wolf_Gangart = True Then
                .Columns("Eingabe_3").Visible = True
                .Columns("Eingabe_4").Visible = True

                .Columns("Eingabe_3").HeaderText = "Breite"
                .Columns("Eingabe_4").HeaderText = "Länge"
            End If

            .ResumeLayout()
        End With
        ' The extended grid is configured like the main grid, with one extra column, Eingabe_5,
        ' and with Parameter hidden. It is bound to _DataTableExtented without a null check, so
        ' that table must exist whenever _DataTable does.
        With DataGridMonitoringExtended
            .DataSource = _DataTableExtented

            .Columns("ID_Parameter").Visible = False
            .Columns("ID_Datentyp").Visible = False
            .Columns("Parameter_Info").Visible = False
            .Columns("Einheit").Visible = False

            .Columns("GUID_MonitoringDaten").Visible = False
            .Columns("ID_Referenz").Visible = False
            .Columns("Wert").Visible = False
            .Columns("Wert_Long").Visible = False
            .Columns("Data_1").Visible = False
            .Columns("Data_2").Visible = False
            .Columns("Data_3").Visible = False
            .Columns("Data_4").Visible = False
            .Columns("ID_Data_1").Visible = False
            .Columns("ID_Data_2").Visible = False
            .Columns("ID_Data_3").Visible = False
            .Columns("ID_Data_4").Visible = False
            .Columns("ID_Data_5").Visible = False
            .Columns("CanDelete").Visible = False
            .Columns("CanAdd").Visible = False
            .Columns("Parameter").Visible = False
            .Columns("Flag_Deprecated").Visible = False


            .Columns("CreateNewItem").HeaderText = ""

            .Columns("Zeile").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            .Columns("Eingabe_1").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_2").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_3").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_4").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("Eingabe_5").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns("CreateNewItem").AutoSizeMode = DataGridViewAutoSizeColumnMode.None

            .Columns("Zeile").Width = 40
            .Columns("CreateNewItem").Width = 40
            ' The stored Parameter weight is applied here too, even though Parameter is hidden in
            ' this grid. The five Eingabe columns share the fill width equally at 20 each.
            aColWidth = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Parameter_FillWeight", "50")
            If aColWidth = 0 Then aColWidth = 1
            .Columns("Parameter").FillWeight = aColWidth
            .Columns("Eingabe_1").FillWeight = 20
            .Columns("Eingabe_2").FillWeight = 20
            .Columns("Eingabe_3").FillWeight = 20
            .Columns("Eingabe_4").FillWeight = 20
            .Columns("Eingabe_5").FillWeight = 20

            .Columns("Zeile").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Parameter").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_1").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_2").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_3").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_4").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Eingabe_5").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("CreateNewItem").SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns("Zeile").HeaderText = "Zeile"
            .Columns("Parameter").HeaderText = "Parameter"

            ' Eingabe_3 to Eingabe_5 are hidden by default. Only Fischotter Losung data shows
            ' them, and the same branch relabels all five input columns.
            .Columns("Eingabe_3").Visible = False
            .Columns("Eingabe_4").Visible = False
            .Columns("Eingabe_5").Visible = False

            If Me.HasDataExtented_Fischotter_Losung = True Then
                .Columns("Eingabe_3").Visible = True
                .Columns("Eingabe_4").Visible = True
                .Columns("Eingabe_5").Visible = True

                .Columns("Eingabe_1").HeaderText = "Nachweisart"
                .Columns("Eingabe_2").HeaderText = "Losungsmenge"
                .Columns("Eingabe_3").HeaderText = "Alter der Losung"
                .Columns("Eingabe_4").HeaderText = "Art der Platzierung"
                .Columns("Eingabe_5").HeaderText = "Ort der Platzierung"
            End If

            .ResumeLayout()
        End With

        ' Row styling runs after both grids are bound and configured, because it replaces cells in
        ' the bound rows and reads their hidden columns.
        RefreshRowStyle()

        ' The lower splitter panel holding the extended grid is shown only when Fischotter Losung
        ' data is present. Otherwise it is collapsed.
        If Me.HasDataExtented_Fischotter_Losung = True Then
            SplitterDataGrid.Panel2Collapsed = False
            HeaderExtended.Values.Heading = "Beobachtungen"
        Else
            SplitterDataGrid.Panel2Collapsed = True
        End If

        _IsLoadingGrid = False
    End Sub

    ''' <summary>
    ''' Needs _DataTable to be set. A row count of 0 gives "keine Elemente" and 1 gives "1 Element".
    ''' Any higher count shows the Count of _MonitoringDaten with "Elemente".
    ''' </summary>
    Private Sub RefreshStatusBar()

        Select Case _DataTable.Rows.Count
            Case 0
                Me.HeaderGroupDaten.ValuesSecondary.Heading = "keine Elemente"

            Case 1
                Me.HeaderGroupDaten.ValuesSecondary.Heading = "1 Element"

            Case Else
                Me.HeaderGroupDaten.ValuesSecondary.Heading = _MonitoringDaten.Count & " Elemente"
        End Select
    End Sub

    ''' <summary>
    ''' Each main-grid row goes to RefreshRowStyle_Standard and each extended-grid row to
    ''' RefreshRowStyle_Extended. The status bar text is then refreshed.
    ''' </summary>
    Private Sub RefreshRowStyle()
        Dim aRow As DataGridViewRow
        Dim aRowExtended As DataGridViewRow

        For Each aRow In Me.DataGridMonitoring.Rows
            RefreshRowStyle_Standard(aRow)
        Next

        For Each aRowExtended In DataGridMonitoringExtended.Rows
            RefreshRowStyle_Extended(aRowExtended)
        Next

        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' The sign of Tag tells the two button actions apart. A positive ID_Parameter is stored as is,
    ''' for "add". Otherwise a positive Zeile is stored negated, for "remove", so Zeile 3 gives Tag
    ''' -3. If both are 0 or less, the cell gets no Tag and no tooltip.
    ''' </summary>
    Private Function GetDataGridViewButtonCell(ID_Parameter As Integer, Zeile As Integer) As DataGridViewButtonCell
        Dim aCell As New DataGridViewButtonCell
        With aCell
            If ID_Parameter >= 1 Then
                .Tag = ID_Parameter
                .ToolTipText = "weiteren Parameter hinzufügen"
            ElseIf Zeile > 0 Then
                .Tag = Zeile * -1
                .ToolTipText = "Parameter entfernen"
            End If
        End With

        Return aCell
    End Function

    ''' <summary>
    ''' A three-state check box whose IndeterminateValue is an empty string, so a stored "" shows as
    ''' indeterminate rather than unchecked.
    ''' </summary>
    Private Function GetDataGridViewCheckBoxCell(Value As String) As DataGridViewCheckBoxCell
        Dim aCell As New DataGridViewCheckBoxCell

        aCell.IndeterminateValue = ""
        aCell.Value = Value
        aCell.ThreeState = True
        aCell.FlatStyle = FlatStyle.System

        Return aCell
    End Function

    ''' <summary>
    ''' Builds a combo cell from the rows of oDataTable. Each item is a ListViewItem whose Text
    ''' holds the display value and whose Tag holds the value as a string. ValueMember and
    ''' DisplayMember point at those two properties. Values are compared after trimming and
    ''' lowercasing, so " 12 " matches "12".
    ''' </summary>
    Private Function GetDataGridViewComboBoxCell(oDataTable As DataTable, ValueMember As String, DisplayMember As String, SelectedValue As String) As DataGridViewComboBoxCell
        Dim oComboBoxColumn As DataGridViewComboBoxCell
        Dim SelectedDisplayValue As String = ""

        oComboBoxColumn = New DataGridViewComboBoxCell
        For Each oRow As DataRow In oDataTable.Rows
            ' Rows flagged Flag_Deprecated are left out of the list, except the one matching
            ' SelectedValue, so a record that still points to a deprecated entry keeps an item to
            ' display. Tables without that column keep every row, and a null flag counts as 0.
            If (oRow.Table.Columns.Contains("Flag_Deprecated") = True) Then
                If (CBool(NZ(oRow("Flag_Deprecated"), 0)) AndAlso NZ(oRow(ValueMember), "").ToString.Trim.ToLower <> SelectedValue.Trim.ToLower) Then
                    Continue For
                End If
            End If

            Dim oListViewItem As New ListViewItem
            With oListViewItem
                .Text = NZ(oRow(DisplayMember), "").ToString
                .Tag = NZ(oRow(ValueMember), "").ToString
            End With

            If NZ(oRow(ValueMember), "").ToString.Trim.ToLower = SelectedValue.Trim.ToLower Then
                SelectedDisplayValue = NZ(oRow(DisplayMember), "")
            End If

            oComboBoxColumn.Items.Add(oListViewItem)
        Next

        With oComboBoxColumn
            .ValueMember = "Tag"
            .DisplayMember = "Text"
            ' Value is set to SelectedValue as a string, which is the form the item Tags hold. The
            ' cell's value therefore has to equal one of those Tag strings to be shown.
            .Value = SelectedValue
        End With

        Return oComboBoxColumn
    End Function

#End Region

#Region "RefreshGrid AddIn Individuell"

    ''' <summary>
    ''' Only rows of the Extended_Fischotter_Losung data type are restyled. Rows of any other type
    ''' keep their bound cells. For such a row, each of Eingabe_1 to Eingabe_5 becomes a combo over
    ''' MonitoringReferenz entries. The filter is ID_Parameter 239, 238, 237, 236 and 235 in that
    ''' order, and ID_Data_1 to ID_Data_5 supply the current values.
    ''' </summary>
    Private Sub RefreshRowStyle_Extended(oRow As DataGridViewRow)
        Dim ID_Datatype As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMonitoringDataType
        Dim ID_Parameter As Integer
        Dim ID_ParameterDetail As Integer
        Dim Zeile As Integer

        ' NZ turns an empty cell into 0. A row with no stored detail then selects "0", and the
        ' type falls to the Case-less path when ID_Datentyp is empty.
        ID_Datatype = NZ(oRow.Cells("ID_Datentyp").Value, 0)
        ID_Parameter = NZ(oRow.Cells("ID_Parameter").Value, 0)
        Zeile = NZ(oRow.Cells("Zeile").Value, 0)

        Select Case ID_Datatype
            Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMonitoringDataType.Extended_Fischotter_Losung
                Dim oDataSource As DataTable
                Dim aCell As DataGridViewComboBoxCell
                oDataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=239", "")
                ID_ParameterDetail = NZ(oRow.Cells("ID_Data_1").Value, 0)
                aCell = GetDataGridViewComboBoxCell(oDataSource, _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ID_ParameterDetail.ToString)

                ' The bound cell is replaced by the combo cell, and then its Value is set again as
                ' the ID's string form so that it lines up with the string Tags of the combo
                ' items.
                oRow.Cells("Eingabe_1") = aCell
                oRow.Cells("Eingabe_1").Value = ID_ParameterDetail.ToString

                oDataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=238", "")
                ID_ParameterDetail = NZ(oRow.Cells("ID_Data_2").Value, 0)
                aCell = GetDataGridViewComboBoxCell(oDataSource, _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ID_ParameterDetail.ToString)

                oRow.Cells("Eingabe_2") = aCell
                oRow.Cells("Eingabe_2").Value = ID_ParameterDetail.ToString

                oDataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=237", "")
                ID_ParameterDetail = NZ(oRow.Cells("ID_Data_3").Value, 0)
                aCell = GetDataGridViewComboBoxCell(oDataSource, _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ID_ParameterDetail.ToString)

                oRow.Cells("Eingabe_3") = aCell
                oRow.Cells("Eingabe_3").Value = ID_ParameterDetail.ToString

                oDataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=236", "")
                ID_ParameterDetail = NZ(oRow.Cells("ID_Data_4").Value, 0)
                aCell = GetDataGridViewComboBoxCell(oDataSource, _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ID_ParameterDetail.ToString)

                oRow.Cells("Eingabe_4") = aCell
                oRow.Cells("Eingabe_4").Value = ID_ParameterDetail.ToString

                oDataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=235", "")
                ID_ParameterDetail = NZ(oRow.Cells("ID_Data_5").Value, 0)
                aCell = GetDataGridViewComboBoxCell(oDataSource, _App.NetObjects.ComboBoxDatasets.ValueMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), _App.NetObjects.ComboBoxDatasets.DisplayMember(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), ID_ParameterDetail.ToString)

                oRow.Cells("Eingabe_5") = aCell
                oRow.Cells("Eingabe_5").Value = ID_ParameterDetail.ToString

                ' CanAdd is checked before CanDelete, so a row flagged for both gets the "+"
                ' button. That button's Tag holds ID_Parameter, while the "-" button's Tag holds
                ' the negated Zeile. A row with neither flag keeps its bound CreateNewItem cell.
                If NZ(oRow.Cells("CanAdd").Value, 0) = 1 Then
                    oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(ID_Parameter, 0)
                    oRow.Cells("CreateNewItem").Value = "  +"
                ElseIf NZ(oRow.Cells("CanDelete").Value, 0) = 1 Then
                    oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(0, Zeile)
                    oRow.Cells("CreateNewItem").Value = "  -"
                End If
        End Select
    End Sub

#End Region

End Class
