' Runs a wizard dialog that collects the filter settings for a wolf analysis: the data source
' (database or active filter), a time range (none, a date range or one wolf year) and a list of
' territory IDs. The constructor reads the earliest and latest matching dates from tblDaten to
' build the wolf-year choices, restores the previous choices from stored form settings, and then
' fills the territory list. Every add, remove or clear changes _IDs_Territorium first and then
' rebuilds the list box from it. BeforeNext validates the time-range page, and Finish stores the
' settings and closes with DialogResult OK. The caller then reads the public properties.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmAssiAnalysisWolf
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Deklarationen"
    ' Der Datentyp der Auswertung
    Private _AnalysisType As clsEnums.eAnalysisType = clsEnums.eAnalysisType.Wolf

    ' Registry (Programmeinstellungen)
    Private Const cRegistryName As String = "Assistents.frmAssiAnalysisWolf"

    ' ClassWide Const: Schaltflächen
    Private Const cKnopfTerritoriumAdd As String = "TerritoriumAdd"
    ''' <summary>
    ''' Each key is passed to Kopfschaltflaechen.Anlegen and compared again in
    ''' grpTerritorium_CustomButtonClick, so a header-button click can reach the matching territory
    ''' routine.
    ''' </summary>
    Private Const cKnopfTerritoriumRemove As String = "TerritoriumRemove"
    Private Const cKnopfTerritoriumClear As String = "TerritoriumClear"

    ' ClassWide Const: Meldungen
    Private Const cApplicationName As String = "MultiBaseCS"

    ' ClassWide App
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Holds the selected territory IDs, and lstTerritorien only mirrors it. The constructor and
    ''' TerritoriumHinzufuegen skip IDs that are already present, so every ID appears once.
    ''' IDs_Territorium returns this same list instance, not a copy.
    ''' </summary>
    Private _IDs_Territorium As New List(Of Integer)
#End Region

#Region "Öffentliche Eigenschaften"
    ''' <summary> Gibt an, welche Liste von Territorien zurückgegeben wird. </summary>
    Public ReadOnly Property IDs_Territorium() As List(Of Integer)
        Get
            Return _IDs_Territorium
        End Get
    End Property

    Public ReadOnly Property Filter_Territorium() As Boolean
        Get
            ' An empty territory list means no territory filter.
            Return (IDs_Territorium.Count > 0)
        End Get
    End Property

    Public ReadOnly Property Filter_Wolfsjahr() As Boolean
        Get
            ' Reflects only the option button. BeforeNext makes sure that Wolfsjahr is non-zero
            ' whenever this option is checked as the wizard leaves the time-range page.
            Return (optZeitraumWolfsjahr.Checked)
        End Get
    End Property

    Public ReadOnly Property Filter_Datum() As Boolean
        Get
            Return (optZeitraumDatum.Checked)
        End Get
    End Property

    Public ReadOnly Property Datum_Von() As DateTime?
        Get
            ' Returns Nothing when the text is empty or is not a date, so the caller gets an open
            ' lower bound. BeforeNext accepts one empty bound as long as the other is filled.
            If IsDate(txtDatumVon.Text.Trim) Then
                Return CDate(txtDatumVon.Text.Trim)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Datum_Bis() As DateTime?
        Get
            ' Same rule as Datum_Von: empty or unparsable text gives Nothing, which means an open
            ' upper bound.
            If IsDate(txtDatumBis.Text.Trim) Then
                Return CDate(txtDatumBis.Text.Trim)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property Wolfsjahr() As Integer
        Get
            ' 0 stands for "no wolf year". It is also the value of the "- keine Auswahl -" item
            ' added in the constructor.
            If cboWolfsjahr.Value Is Nothing Then Return 0
            If Not clsGlobalFunctions.IsNumber(cboWolfsjahr.Value) Then Return 0

            Return CType(cboWolfsjahr.Value, Integer)
        End Get
    End Property

    ''' <summary> Gibt an, welcher Datentyp ausgewertet wird. </summary>
    Public Property Type() As clsEnums.eAnalysisType
        Get
            Return _AnalysisType
        End Get
        Set(ByVal value As clsEnums.eAnalysisType)
            ' Any other value is ignored without an error, and _AnalysisType keeps its previous
            ' value.
            Select Case value
                Case clsEnums.eAnalysisType.Wolf,
                    clsEnums.eAnalysisType.WolfNachweisarten
                    _AnalysisType = value
                Case Else
                    Exit Property
            End Select
        End Set
    End Property

    ''' <summary> Gibt an, welche Datenquelle verwendet wird. </summary>
    Public ReadOnly Property DataSourceModus() As clsEnums.eDataSourceMode
        Get
            ' Any state other than optDataBase being checked is reported as ActiveFilter.
            If optDataBase.Checked Then
                Return clsEnums.eDataSourceMode.DataBase
            Else
                Return clsEnums.eDataSourceMode.ActiveFilter
            End If
        End Get
    End Property
#End Region

#Region "Konstruktor"
    Public Sub New(ByVal Application As clsApplication)
        Dim datStart As Date
        Dim datEnd As Date
        Dim intFirstWolfsjahr As Integer
        Dim intLastWolfsjahr As Integer

        Dim intWolfsjahr As Integer = 0
        Dim strWolfsjahr As String
        Dim strTerritorien As String

        ' Dieser Aufruf ist für den Designer erforderlich
        InitializeComponent()

        ' ClassWide App
        _App = Application

        ' Kopfschaltflächen
        Kopfschaltflaechen.Anlegen(grpTerritorium, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.at_routingleerAdd), "Territorium hinzufügen", cKnopfTerritoriumAdd)
        Kopfschaltflaechen.Anlegen(grpTerritorium, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.at_routingleerClear), "Auswahl entfernen", cKnopfTerritoriumRemove)
        Kopfschaltflaechen.Anlegen(grpTerritorium, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.at_routingleerAdd02), "Liste leeren", cKnopfTerritoriumClear)

        ' Daten-Fußzeile
        Fusszeile.Einrichten(lblTerritorienStatus)

        ' Zeitraum ermitteln
        datStart = _App.Database.ExecuteScalar("SELECT MIN(Datum) AS Datum FROM tblDaten WHERE ID_AddIn IN (8,9,10,11,12,16,17,18,19,20,21) AND NOT Datum IS NULL")
        If Month(datStart) > 4 Then
            intFirstWolfsjahr = Year(datStart)
        Else
            intFirstWolfsjahr = Year(datStart) - 1
        End If
        ' The same month rule as for the start date gives the last wolf year that the combo box
        ' offers.
        datEnd = _App.Database.ExecuteScalar("SELECT MAX(Datum) AS Datum FROM tblDaten WHERE ID_AddIn IN (8,9,10,11,12,16,17,18,19,20,21) AND NOT Datum IS NULL")
        If Month(datEnd) > 4 Then
            intLastWolfsjahr = Year(datEnd)
        Else
            intLastWolfsjahr = Year(datEnd) - 1
        End If

        ' Registry
        With _App.NetObjects.Registry
            ' The stored strings "1" or "0" are converted to Boolean on assignment. With no stored
            ' values, the dialog starts with the database source and no time range.
            optDataBase.Checked = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "DataBase", "1")
            optFilter.Checked = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Filter", "0")
            optZeitraumDatum.Checked = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ZeitraumDatum", "0")
            optZeitraumWolfsjahr.Checked = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ZeitraumWolfsjahr", "0")
            optZeitraumNo.Checked = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ZeitraumNo", "1")
            txtDatumVon.Text = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "DatumVon", "")
            txtDatumBis.Text = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "DatumBis", "")
            ' Kept as a string and matched against the offered years below, so that a year outside
            ' the current range is not restored.
            strWolfsjahr = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Wolfsjahr", "0")
            strTerritorien = .Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "ID_Territorium", "")
        End With

        ' Wolfsjahr auffüllen
        With cboWolfsjahr
            .Clear()
            ' Item value 0 is the "no selection" entry. The Wolfsjahr property reports this entry
            ' as 0.
            .AddItem(0, "- keine Auswahl -")
            For i As Integer = intFirstWolfsjahr To intLastWolfsjahr
                .AddItem(i, "Wolfsjahr " & CStr(i) & "/" & CStr(i + 1))
                ' Restores the saved year only if it lies in the current range. For example, a
                ' saved "2015" with the range 2017..2022 leaves intWolfsjahr at 0, so the combo
                ' box shows "- keine Auswahl -".
                If strWolfsjahr.Trim = i.ToString.Trim Then intWolfsjahr = i
            Next
            .Value = intWolfsjahr
        End With

        ' Territorien auslesen
        If Not strTerritorien.Trim = "" Then
            ' The saved IDs form a comma-separated list as written in WizardControl_Finish. For
            ' example, "3, 7,x,3" yields 3 and 7: entries are trimmed, and non-numeric or repeated
            ' entries are skipped.
            Dim arrIDs() As String = strTerritorien.Split(","c)
            For Each strID As String In arrIDs
                If Not clsGlobalFunctions.IsNumber(strID.Trim) OrElse
                       IDs_Territorium.Contains(CInt(strID.Trim)) Then
                    Continue For
                End If

                _IDs_Territorium.Add(CInt(strID.Trim))
            Next
        End If

        ' Territorienliste
        RefreshTerritorium()

        ' Buttons aktualisieren
        RefreshButtons()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the list box completely from _IDs_Territorium. Each ID's display name is looked up
    ''' in German in MemoryData, and the ID is stored in the item's Tag so that TerritoriumEntfernen
    ''' can map a selected item back to its ID. The list box is sorted by name, while
    ''' _IDs_Territorium keeps the order in which IDs were added.
    ''' </summary>
    Private Sub RefreshTerritorium()
        Dim strText As String = ""

        With lstTerritorien
            .Items.Clear()
            For Each idt As Integer In IDs_Territorium
                strText = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Territorienbezeichnung, CStr(idt), clsEnums.eSprache.German)

                Dim oItem As New ListItem(strText)
                oItem.Tag = idt
                .Items.Add(oItem)
            Next
            .Sorted = True
        End With

        ' Called here so that the status footer always matches the list that was just rebuilt.
        RefreshTerritorienStatus()
    End Sub

    Private Sub RefreshTerritorienStatus()
        ' The text uses singular or plural by count. For example, 0 gives "keine Territorien
        ' ausgewählt", 1 gives "1 Territorium ausgewählt" and 3 gives "3 Territorien ausgewählt".
        Select Case lstTerritorien.Items.Count
            Case 0 : lblTerritorienStatus.Text = "keine Territorien ausgewählt"
            Case 1 : lblTerritorienStatus.Text = "1 Territorium ausgewählt"
            Case Else : lblTerritorienStatus.Text = lstTerritorien.Items.Count & " Territorien ausgewählt"
        End Select
    End Sub

    Private Sub RefreshButtons()
        ' Only the input for the checked time-range option is enabled. This runs once during
        ' construction and again on each option change.
        cboWolfsjahr.Enabled = optZeitraumWolfsjahr.Checked
        txtDatumVon.Enabled = optZeitraumDatum.Checked
        txtDatumBis.Enabled = optZeitraumDatum.Checked
    End Sub

    Private Sub grpTerritorium_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpTerritorium.CustomButtonClick
        ' Routes a header-button click by its key. Keys that match none of the three constants are
        ' ignored.
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopfTerritoriumAdd : TerritoriumHinzufuegen()
            Case cKnopfTerritoriumRemove : TerritoriumEntfernen()
            Case cKnopfTerritoriumClear : TerritorienLeeren()
            Case Else
        End Select
    End Sub

    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
        ' Closes without saving any settings, so the previous stored choices stay in place.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        ' Only the time-range page is validated. Leaving any other page is always allowed.
        Select Case WizardControl.SelectedPage.Name
            Case Page_Zeitraum.Name
                ' Zeitraum: text validation
                If optZeitraumDatum.Checked Then
                    ' Rejects the range only when both bounds are empty. One empty bound is
                    ' accepted and later read as an open end through Datum_Von or Datum_Bis.
                    If txtDatumVon.Text.Trim = "" And txtDatumBis.Text.Trim = "" Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Datumsbereich", "Bitte geben Sie einen gültigen Datumsbereich an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Select
                    End If

                    ' A bound that is filled in but cannot be parsed blocks the step. Exit Select
                    ' stops the checks at the first error, so only one message is shown.
                    If Not txtDatumVon.Text.Trim = "" And Not IsDate(txtDatumVon.Text.Trim) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Bitte geben Sie ein gültiges Datum für den Beginn des Datumsbereichs an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Select
                    End If

                    If Not txtDatumBis.Text.Trim = "" And Not IsDate(txtDatumBis.Text.Trim) Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Bitte geben Sie ein gültiges Datum für das Ende des Datumsbereichs an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Exit Select
                    End If
                End If

                ' Zeitraum: value check
                If optZeitraumWolfsjahr.Checked Then
                    ' The wolf-year option needs a real year, because 0 is the "- keine Auswahl -"
                    ' entry.
                    If Wolfsjahr = 0 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Kein Wolfsjahr ausgewählt", "Bitte wählen Sie ein Wolfsjahr aus.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    Else
                    End If
                Else

                End If

            Case Else

        End Select
    End Sub

    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
        Dim strTerritorien As New System.Text.StringBuilder

        ' Registry
        With _App.NetObjects.Registry
            ' Each option state is written as "1" or "0", the same form that the constructor reads
            ' back and converts to Boolean.
            .Save34uFormSetting(cApplicationName, cRegistryName, "DataBase", IIf(optDataBase.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Filter", IIf(optFilter.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumDatum", IIf(optZeitraumDatum.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumWolfsjahr", IIf(optZeitraumWolfsjahr.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "ZeitraumNo", IIf(optZeitraumNo.Checked, "1", "0"))
            .Save34uFormSetting(cApplicationName, cRegistryName, "DatumVon", txtDatumVon.Text)
            .Save34uFormSetting(cApplicationName, cRegistryName, "DatumBis", txtDatumBis.Text)
            ' Written as the number, so "0" is stored when no wolf year is selected. The
            ' constructor then matches no offered year and shows "- keine Auswahl -".
            .Save34uFormSetting(cApplicationName, cRegistryName, "Wolfsjahr", CStr(Wolfsjahr))

            ' Joins the IDs with commas. For example, [3, 7] becomes "3,7", which is the form the
            ' constructor splits.
            For Each idt As Integer In IDs_Territorium
                If strTerritorien.Length > 0 Then strTerritorien.Append(",")
                strTerritorien.Append(idt)
            Next
            .Save34uFormSetting(cApplicationName, cRegistryName, "ID_Territorium", strTerritorien.ToString)
        End With

        ' Rückgabewert
        DialogResult = System.Windows.Forms.DialogResult.OK

        ' Formular schließen
        Close()
    End Sub

    Private Sub optZeitraum_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optZeitraumWolfsjahr.CheckedChanged, optZeitraumNo.CheckedChanged, optZeitraumDatum.CheckedChanged
        ' All three time-range options share this handler, so every change re-applies the enabled
        ' states.
        RefreshButtons()
    End Sub

#Region "Territorium-Filter"

    Private Sub TerritoriumHinzufuegen()
        ' Opens a multi-select search list over the wolf territory dataset, keyed by ID_URef. The
        ' wait cursor stays on while the table is built and is turned off before the dialog is
        ' shown. Afterwards the list box is rebuilt whether the user confirmed or cancelled.
        Using frmSuche As New frmListSearch("", "")
            Dim Spalten As New List(Of String)

            ' Cursor
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' List-Columns
            Spalten.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf))

            ' Liste aufbauen
            Application.DoEvents()
            _App.NetObjects.Functions.SetStyle_ListSearch(frmSuche, _App)
            With frmSuche
                .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Territorium_Wolf, False, 0, clsEnums.eAddInType.Unbekannt, "", "")
                .IndexColumn = "ID_URef"
                .HeaderTitle = "Verfügbare Territorien"
                .Text = "Territorien auswählen"
                .ShowIndexColumn = False
                .VisibleColumns = Spalten
                .ColumnCaptions.Add(Spalten(0), "Territorium")
                .MultiSelect = True
            End With

            ' Cursor (Wait an/aus)
            Application.DoEvents()
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            ' Dialog anzeigen
            If frmSuche.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                ' Interpretiere Einträge in der Auswahl als Ergebnis
                For Each oValue As Object In frmSuche.SelectedValues
                    ' Values are added only if they are numeric and not yet in the list, so no
                    ' duplicates appear when the user picks a territory that is already selected.
                    If Not clsGlobalFunctions.IsNumber(oValue) Then Continue For
                    If IDs_Territorium.Contains(CInt(oValue)) Then Continue For

                    _IDs_Territorium.Add(oValue)
                Next
            End If
        End Using

        RefreshTerritorium()

        Application.DoEvents()
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub TerritoriumEntfernen()
        ' Removes only the item returned by SelectedItem. The item must carry a numeric Tag, as
        ' set in RefreshTerritorium.
        If lstTerritorien.SelectedItems.Count = 0 Then Exit Sub

        Dim oItem As ListItem = TryCast(lstTerritorien.SelectedItem, ListItem)
        If oItem Is Nothing Then Exit Sub
        If oItem.Tag Is Nothing Then Exit Sub
        If Not clsGlobalFunctions.IsNumber(oItem.Tag) Then Exit Sub

        ' Removes the ID from _IDs_Territorium rather than from the list box. The rebuild that
        ' follows keeps the list box and the ID list in step.
        If IDs_Territorium.Contains(oItem.Tag) Then _IDs_Territorium.Remove(oItem.Tag)

        RefreshTerritorium()
    End Sub

    Private Sub TerritorienLeeren()
        ' Empties the ID list. The rebuild then shows an empty list box and the "keine Territorien
        ' ausgewählt" status, and Filter_Territorium becomes False.
        _IDs_Territorium.Clear()

        RefreshTerritorium()
    End Sub

#End Region

End Class
End Namespace
