' Handles the ring-issue screen: it fills a Zentrale grid with the central ring stock of the
' selected ring series and a Beringer grid with the rings of that series held by the selected
' Beobachter, and it sets up the two filter drop-downs that pick them. GUID_Ringserie and
' GUID_Beobachter gate every step: with either one empty, the grids and the property panel are
' cleared rather than loaded. SelectedRingeAusgabe and SelectedRingeRueckgabe check the input and
' pass the selected ring GUIDs to Ringverwendung. They then run the issue or return, reload both
' grids with fresh data and report how many rings moved. Each Fill method saves the filter-bar
' text on entry and writes it back after rebinding. It brackets the binding in
' BeginUpdate/EndUpdate.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGridEx
Imports Syncfusion.Windows.Forms.Grid.Grouping

Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region " Controls "

#End Region

#Region " Variables "

    ' App

    ' GUIDs

    '' Functions

#End Region

#Region " Methods "

    ''' <summary>
    ''' Acts only when Control is the same object as txtBeringer or txtRingserie; any other control
    ''' falls through both blocks and nothing changes. A blank sValue is replaced by the
    ''' standard-formatted empty GUID, so the drop-down never gets an empty string as its value.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim StdValues As New List(Of String)

        If Control Is txtBeringer Then

            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

            ' The dataset is rebuilt when the box has no table yet or the Beobachter dataset is no
            ' longer cached. Otherwise the existing table is kept and ClearValues is run on it.
            ' The plain Or evaluates both tests each time.
            If txtBeringer.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Beobachter) = False Then

                StdValues.Clear()
                ' The list handed to AddDataTable holds a single entry, the dataset's
                ' display-member name.
                StdValues.Add(CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)))

                With txtBeringer
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    ' The Beobachter rows are fetched with the home-Zentrale condition from
                    ' BirdBaseZentralen.HomeZentraleOrSQL. The Ringserie block instead passes the
                    ' fixed condition Flag_HomeZentrale=1.
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Beobachter, True, 0, clsEnums.eAddInType.Unbekannt, _App.NetObjects.BirdBaseZentralen.HomeZentraleOrSQL, ""), CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)), StdValues)
                    .IsShowAllIfOnlyOneLeft = False
                    .IsOpenPopupIfNone = False
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter)

            End If

            ' Adds sValue to the table when ContainsValue reports it missing, so the value
            ' assigned to the box a few lines later always has a matching entry. This also covers
            ' the empty-GUID value set above.
            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtBeringer.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Beobachter, sValue)

            ' The refresh runs only when the box reports MustRefresh, so the newly added or
            ' cleared values reach the list before Value is set.
            If txtBeringer.MustRefresh Then txtBeringer.Refresh()

            txtBeringer.Value = sValue

            With txtBeringer
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
                ' Excludes the ID_Beobachter column from searching. This runs on every call,
                ' including when the table was reused rather than rebuilt.
                .ExcludeSearchColumns.Add("ID_Beobachter")
            End With

            ' In BirdBase mode, typed text is matched only against the BeobachterBirdBase and
            ' Code_Beringer columns, with SearchInText off. Otherwise the column restriction is
            ' emptied and SearchInText is turned on.
            If _App.Optionen.BirdBaseSettings.IsUseBirdBaseMode_Beobachter Then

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

        End If

        If Control Is txtRingserie Then

            If sValue.Trim = "" Then sValue = clsGlobalFunctions.FormatGUID_Std(System.Guid.Empty.ToString)

            ' Same rebuild-or-clear rule as for txtBeringer, but it checks the Ringserie cache
            ' entry.
            If txtRingserie.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.Ringserie) = False Then

                StdValues.Clear()
                StdValues.Add(CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ringserie)))

                With txtRingserie
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Ringserie, True, 0, clsEnums.eAddInType.Unbekannt, "Flag_HomeZentrale=1", ""),
                                  CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Ringserie)),
                                  CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Ringserie)), StdValues)
                    .IsShowAllIfOnlyOneLeft = False
                    .IsOpenPopupIfNone = False
                End With

            Else

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtRingserie.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringserie)

            End If

            If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtRingserie.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringserie, sValue) = False Then _App.NetObjects.ComboBoxDatasets.AddValue(txtRingserie.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Ringserie, sValue)

            If txtRingserie.MustRefresh Then txtRingserie.Refresh()

            txtRingserie.Value = sValue

            ' Unlike txtBeringer, this box gets no excluded or restricted search columns.
            With txtRingserie
                .SearchInValueMember = False
                .SearchOnlyDisplayMember = False
            End With

        End If

    End Sub

    ''' <summary>
    ''' Copies the alternating-row, grid-line, item-size and font settings into both grids. Both
    ''' Fill methods call it before each rebind, so changed settings take effect on the next refill.
    ''' </summary>
    Private Sub SetGridOptions()

        ' GridGroupingZentrale
        With GridGroupingZentrale
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

        ' GridGroupingBeringer
        With GridGroupingBeringer
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        End With

    End Sub

    ''' <summary>
    ''' ReloadData True resets RingeZentrale before its tables are read, so data changed by an issue
    ''' or return is picked up. False reuses what RingeZentrale already holds.
    ''' </summary>
    Private Sub FillGridZentrale(Optional ByVal ReloadData As Boolean = False)

        Dim DT As DataTable = Nothing
        Dim RegistryType As String = ""
        Dim sFilter As String = ""

        ' The filter text is captured before anything is rebound and written back after
        ' SetDataSource.
        sFilter = SimpleFilterBarZentrale.FilterText

        ' With no ring series, both grids are emptied, because the Beringer grid also depends on
        ' the series. The property panel is cleared through RefreshPropertiesBeringer.
        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then

            GridGroupingBeringer.DataSource = Nothing
            GridGroupingZentrale.DataSource = Nothing

            Me.KryptonHeaderGroupBeringer.ValuesSecondary.Description = " "
            Me.KryptonHeaderGroupZentrale.ValuesSecondary.Description = " "

            RefreshPropertiesBeringer()

        Else

            If ReloadData = True Then RingeZentrale.Reset()

            ' IsShowVerlorenZentrale switches the set of rings that DataTable_Ringe returns
            ' between lost-only and not-lost-only; the two sets are never shown together.
            If IsShowVerlorenZentrale = True Then
                RingeZentrale.ModusVerloren = clsRinge.eModusVerloren.NurVerloren
            Else
                RingeZentrale.ModusVerloren = clsRinge.eModusVerloren.NurNichtVerloren
            End If

            DT = RingeZentrale.DataTable_Ringe

            ' The working flag starts from IsShowRingbereicheZentrale and is forced on by the next
            ' line when the table is large.
            _IsShowRingbereicheZentrale = IsShowRingbereicheZentrale

            ' Above 25,000 single rings the grid always shows ranges. For example, 30,000 rows
            ' force range view, the "> 25.000"-style heading and RegistryType "ZentraleSerien".
            ' Exactly 25,000 rows keep the user's choice.
            If DT.Rows.Count > 25000 Then _IsShowRingbereicheZentrale = True

            SimpleFilterBarZentrale.ReturnBindingSource = False

            SetGridOptions()

            ' The filter bar is bound to the single-ring table read just above, even when the grid
            ' is later bound to the range table.
            PrepareFilterZentrale(DT)

            If _IsShowRingbereicheZentrale = True Then
                If DT.Rows.Count > 25000 Then
                    KryptonHeaderGroupZentrale.ValuesPrimary.Heading = "Ringbestand Zentrale (Ringbereiche, > " & clsGlobalFunctions.FormatTausendertrennzeichen(25000) & " Ringe)"
                Else
                    KryptonHeaderGroupZentrale.ValuesPrimary.Heading = "Ringbestand Zentrale (Ringbereiche)"
                End If
                RegistryType = "ZentraleSerien"
            Else
                KryptonHeaderGroupZentrale.ValuesPrimary.Heading = "Ringbestand Zentrale (Einzelringe)"
                RegistryType = "Zentrale"
            End If

            ' The count line always counts single rings from DataTable_Ringe, so it reports rings,
            ' not ranges, in both views: 0 gives "Keine", 1 gives the singular text, anything else
            ' a thousands-separated number.
            Select Case DT.Rows.Count
                Case 0
                    KryptonHeaderGroupZentrale.ValuesSecondary.Description = "Keine Ringe verfügbar"
                Case 1
                    KryptonHeaderGroupZentrale.ValuesSecondary.Description = "1 Ring verfügbar"
                Case Else
                    KryptonHeaderGroupZentrale.ValuesSecondary.Description = clsGlobalFunctions.FormatTausendertrennzeichen(RingeZentrale.DataTable_Ringe.Rows.Count) & " Ringe verfügbar"
            End Select

            ' DT is swapped for the range table only after the filter bar and the count have been
            ' taken from the single-ring table.
            If _IsShowRingbereicheZentrale = True Then DT = RingeZentrale.DataTable_Ringbereiche

            ' RegistryType follows the view, with separate keys for single rings and ranges.
            With GridGroupingZentrale
                .RegistryType = RegistryType
                .IsReadOnly = True
                .BeginUpdate()
                .SetDataSource(DT, False, True)
            End With

            ' Writes back the filter text saved on entry, so refilling keeps what the user had
            ' typed.
            SimpleFilterBarZentrale.FilterText = sFilter

            RefreshButtons()

            ' EndUpdate comes after the filter text and buttons have been updated, so the grid
            ' redraws once with its final state.
            GridGroupingZentrale.EndUpdate(True)
            GridGroupingZentrale.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' Needs both a ring series and a Beobachter. If either GUID is empty, only this grid and the
    ''' property panel are cleared; the Zentrale grid is left as is.
    ''' </summary>
    Private Sub FillGridBeringer(Optional ByVal ReloadData As Boolean = False)

        Dim DT As DataTable = Nothing
        Dim RegistryType As String = ""
        Dim sFilter As String = ""

        sFilter = SimpleFilterBarBeringer.FilterText

        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then

            GridGroupingBeringer.DataSource = Nothing

            Me.KryptonHeaderGroupBeringer.ValuesSecondary.Description = "   "

            RefreshPropertiesBeringer()

        Else

            If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then

                GridGroupingBeringer.DataSource = Nothing

                Me.KryptonHeaderGroupBeringer.ValuesSecondary.Description = "   "

                RefreshPropertiesBeringer()

            Else

                ' ReloadData True resets RingeBeringer so rings moved by an issue or return are
                ' reread.
                If ReloadData = True Then RingeBeringer.Reset()

                If IsShowVerlorenBeringer = True Then
                    RingeBeringer.ModusVerloren = clsRinge.eModusVerloren.NurVerloren
                Else
                    RingeBeringer.ModusVerloren = clsRinge.eModusVerloren.NurNichtVerloren
                End If

                ' There is no 25,000-row override here; range view depends only on
                ' IsShowRingbereicheBeringer.
                DT = RingeBeringer.DataTable_Ringe

                SetGridOptions()

                ' As in the Zentrale grid, the filter bar always gets the single-ring table.
                PrepareFilterBeringer(DT)

                _IsShowRingbereicheBeringer = IsShowRingbereicheBeringer

                SimpleFilterBarBeringer.ReturnBindingSource = False

                If _IsShowRingbereicheBeringer = True Then
                    KryptonHeaderGroupBeringer.ValuesPrimary.Heading = "Ringbestand Beringer (Ringbereiche)"
                    RegistryType = "BeringerSerien"
                Else
                    KryptonHeaderGroupBeringer.ValuesPrimary.Heading = "Ringbestand Beringer (Einzelringe)"
                    RegistryType = "Beringer"
                End If

                ' The count line counts single rings even in range view, because DT is replaced
                ' only afterwards.
                Select Case DT.Rows.Count
                    Case 0
                        KryptonHeaderGroupBeringer.ValuesSecondary.Description = "Keine Ringe zugeordnet"
                    Case 1
                        KryptonHeaderGroupBeringer.ValuesSecondary.Description = "1 Ring zugeordnet"
                    Case Else
                        KryptonHeaderGroupBeringer.ValuesSecondary.Description = clsGlobalFunctions.FormatTausendertrennzeichen(DT.Rows.Count) & " Ringe zugeordnet"
                End Select

                If _IsShowRingbereicheBeringer = True Then DT = RingeBeringer.DataTable_Ringbereiche

                With GridGroupingBeringer
                    .RegistryType = RegistryType
                    .IsReadOnly = True
                    .BeginUpdate()
                    .SetDataSource(DT, False, True)
                End With

                ' The property panel is recounted from the database after binding, so its totals
                ' match the reloaded grid.
                RefreshPropertiesBeringer()

                SimpleFilterBarBeringer.FilterText = sFilter

                RefreshButtons()

                GridGroupingBeringer.EndUpdate(True)
                GridGroupingBeringer.Refresh()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Does nothing for a Nothing table. Otherwise it binds the filter bar to the table and moves
    ''' focus to its text field.
    ''' </summary>
    Private Sub PrepareFilterZentrale(ByVal DataTable As DataTable)

        If DataTable Is Nothing Then Exit Sub

        SimpleFilterBarZentrale.SetDataTable(DataTable, False)
        SimpleFilterBarZentrale.SetFocusToFilterText()

    End Sub

    ''' <summary>
    ''' Same as PrepareFilterZentrale, for the Beringer filter bar.
    ''' </summary>
    Private Sub PrepareFilterBeringer(ByVal DataTable As DataTable)

        If DataTable Is Nothing Then Exit Sub

        SimpleFilterBarBeringer.SetDataTable(DataTable, False)
        SimpleFilterBarBeringer.SetFocusToFilterText()

    End Sub

    ''' <summary>
    ''' Clears the panel and reapplies the list font first, so old counts vanish even when it exits
    ''' early because a GUID is empty.
    ''' </summary>
    Private Sub RefreshPropertiesBeringer()

        Dim rowcount As Integer

        With PropertyGridBeringer
            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then Exit Sub
        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then Exit Sub

        ' Ringe gesamt
        rowcount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND " & "GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        ' Each count runs its own DCount query on tblRinge, restricted to the current Beobachter
        ' and ring series, with both GUIDs formatted for the OLE DB connection.
        PropertyGridBeringer.Items.Add("Ringe gesamt", clsGlobalFunctions.FormatTausendertrennzeichen(rowcount), True, "Ringbestand", "", True)

        ' Ringe verwendet
        rowcount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND " & "GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND " & "ID_Ringverwendung IN (" & clsEnums.eRingverwendung.Verwendet & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        ' ID_Ringverwendung is compared against the numeric value of eRingverwendung.Verwendet,
        ' built into an IN list.
        PropertyGridBeringer.Items.Add("Ringe verwendet", clsGlobalFunctions.FormatTausendertrennzeichen(rowcount), True, "Ringbestand", "", True)

        ' Ringe abgeschrieben
        rowcount = _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblRinge", "GUID_Beobachter=" & clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND " & "GUID_Ringserie=" & clsGlobalFunctions.FormatGUID(GUID_Ringserie, _App.Database.OLEDBConnection, ",", True) & " AND " & "ID_Ringverwendung IN (" & clsEnums.eRingverwendung.Verloren & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
        ' Same query with the Verloren value, giving the number of written-off rings.
        PropertyGridBeringer.Items.Add("Ringe abgeschrieben", clsGlobalFunctions.FormatTausendertrennzeichen(rowcount), True, "Ringbestand", "", True)

        PropertyGridBeringer.ShowCustomProperties = True

        PropertyGridBeringer.Refresh()


    End Sub

    ''' <summary>
    ''' Checks run in a fixed order: an empty Zentrale selection exits silently, then it checks
    ''' Beringer, Ringserie, a parseable date and a date not in the future. Each failure shows a
    ''' message and focuses the matching control.
    ''' </summary>
    Private Sub SelectedRingeAusgabe()

        Dim newcount As Integer
        Dim usedcount As Integer
        Dim restcount As Integer
        Dim sString As New StringBuilder
        Dim mbImage As MessageBoxIcon = MessageBoxIcon.Asterisk

        If GridGroupingZentrale.Table.SelectedRecords.Count = 0 Then Exit Sub

        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then

            MessageBox.Show("Bitte wählen Sie einen Beringer für die Ringausgabe aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBeringer.Focus()

            Exit Sub

        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then

            MessageBox.Show("Bitte wählen Sie eine Ringserie für die Ringausgabe aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtRingserie.Focus()

            Exit Sub

        End If

        If IsDate(txtDatum.Value) = False Then

            MessageBox.Show("Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDatum.Focus()

            Exit Sub
        End If

        ' Compares with Now, including the time of day, so any date up to today passes.
        If CDate(txtDatum.Value) > Now() Then

            MessageBox.Show("Bitte geben Sie ein gültiges Ausgabedatum für die Ringausgabe an." & vbCrLf & vbCrLf & "Hinweis: Das Ausgabedatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtDatum.Focus()

            Exit Sub

        End If

        ' Ringverwendung is cleared before the selected Zentrale ring GUIDs are added, so no GUIDs
        ' from an earlier run are carried over.
        Ringverwendung.Clear()
        For Each item As String In GUIDRingeSelectedZentrale
            Ringverwendung.AddRing(item)
        Next

        ' newcount is the number of GUIDs Ringverwendung holds after adding; DoAusgabe returns how
        ' many were actually issued.
        newcount = Ringverwendung.GUID_Ringe.Count
        ' The ring owner passed is txtBeringer.Value, and the issue date is the validated txtDatum
        ' value.
        usedcount = Ringverwendung.DoAusgabe(txtBeringer.Value, CDate(txtDatum.Value))

        ' Both grids are reloaded with ReloadData True before the message, so the user sees the
        ' moved rings behind the dialog.
        FillGridBeringer(True)
        FillGridZentrale(True)

        Select Case usedcount

            Case 0
                sString.Append("Es wurden keine Ringe an den Beringer ausgegeben.")
            Case 1
                sString.Append("Es wurde 1 Ring an den Beringer ausgegeben.")
                ' The Beobachter is recorded only when at least one ring was issued; a zero result
                ' records nothing.
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
            Case Else
                sString.Append("Es wurden " & usedcount & " Ringe an den Beringer ausgegeben.")
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)

        End Select

        ' A shortfall is reported with the warning icon. For example, 10 selected and 8 issued
        ' give restcount 2 and the plural text, which notes that rings marked as lost cannot be
        ' issued.
        If newcount <> usedcount Then

            restcount = newcount - usedcount

            Select Case restcount
                Case 1
                    sString.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht an den Beringer ausgegeben werden." & vbCrLf & vbCrLf & "Ringe, die als verloren markiert sind, können nicht ausgegeben werden.")
                Case Else
                    sString.Append(vbCrLf & vbCrLf & "Es konnten " & restcount & " Ringe nicht an den Beringer ausgegeben werden." & vbCrLf & vbCrLf & "Ringe, die als verloren markiert sind, können nicht ausgegeben werden.")
            End Select

            mbImage = MessageBoxIcon.Exclamation

        End If

        MessageBox.Show(sString.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, mbImage)

    End Sub

    ''' <summary>
    ''' Stores the GUID in standard format, so the same GUID written in different formats is
    ''' recorded only once. RefreshButtons runs only when a new GUID was added.
    ''' </summary>
    Private Sub Add_GUID_Beobachter_Ausgabe(ByVal GUID_Beobachter As String)

        If _GUIDs_Beobachter_Ausgabe.Contains(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter)) Then Exit Sub

        _GUIDs_Beobachter_Ausgabe.Add(clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter))

        RefreshButtons()

    End Sub

    ''' <summary>
    ''' Mirrors SelectedRingeAusgabe for the Beringer grid's selection, but without a date check.
    ''' DoRueckgabe takes no owner or date.
    ''' </summary>
    Private Sub SelectedRingeRueckgabe()

        Dim newcount As Integer
        Dim usedcount As Integer
        Dim restcount As Integer
        Dim sString As New StringBuilder
        Dim mbImage As MessageBoxIcon = MessageBoxIcon.Asterisk

        If GridGroupingBeringer.Table.SelectedRecords.Count = 0 Then Exit Sub

        If clsGlobalFunctions.GUID_Empty(GUID_Beobachter) Then

            MessageBox.Show("Bitte wählen Sie einen Beringer aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtBeringer.Focus()

            Exit Sub
        End If

        If clsGlobalFunctions.GUID_Empty(GUID_Ringserie) Then

            MessageBox.Show("Bitte wählen Sie eine Ringserie aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtRingserie.Focus()

            Exit Sub
        End If

        Ringverwendung.Clear()
        For Each item As String In GUIDRingeSelectedBeringer
            Ringverwendung.AddRing(item)
        Next

        newcount = Ringverwendung.GUID_Ringe.Count
        ' usedcount is the number of rings DoRueckgabe actually returned to the Zentrale.
        usedcount = Ringverwendung.DoRueckgabe()

        FillGridBeringer(True)
        FillGridZentrale(True)

        Select Case usedcount

            Case 0
                sString.Append("Es wurden keine Ringe an die Zentrale zurückgegeben.")
            Case 1
                sString.Append("Es wurde 1 Ring an die Zentrale zurückgegeben.")
                ' A successful return also records the Beobachter in the same list as an issue.
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)
            Case Else
                sString.Append("Es wurden " & usedcount & " Ringe an die Zentrale zurückgegeben.")
                Add_GUID_Beobachter_Ausgabe(GUID_Beobachter)

        End Select

        ' The shortfall text has no explanation of the cause, unlike the lost-ring note in the
        ' issue message.
        If newcount <> usedcount Then

            restcount = newcount - usedcount

            Select Case restcount
                Case 1
                    sString.Append(vbCrLf & vbCrLf & "Es konnte 1 Ring nicht an die Zentrale zurückgegeben werden.")
                Case Else
                    sString.Append(vbCrLf & vbCrLf & "Es konnten " & restcount & " Ringe nicht an die Zentrale zurückgegeben werden.")
            End Select

            mbImage = MessageBoxIcon.Exclamation

        End If

        MessageBox.Show(sString.ToString, _App.Version.AppTitle, MessageBoxButtons.OK, mbImage)

    End Sub

#End Region

End Class
End Namespace
