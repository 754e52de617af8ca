' A user control that gathers analysis filter settings: an item picked in the txtArt drop-down, a
' start and an end period, a value in cboModus, and the entries checked in List_Orte. The
' Application setter must run before LoadData and the handlers, because they use _App. LoadData
' fills the period and mode combos, restores the last choices from registry settings, and passes
' the years to List_Orte. Later changes in the combos are written back to the registry and, for
' the years, reload List_Orte. _IsLoading mutes those handlers while LoadData rebuilds the combos.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class FFH_Analysis_9

#Region "Private Member"

    ''' <summary>
    ''' Stays Nothing until the Application setter receives a non-null value.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData runs, so the combo handlers neither save settings nor reload
    ''' List_Orte while the combos are cleared and refilled.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

#End Region


#Region "Public Property"

    <System.ComponentModel.Browsable(False),
    System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)

            ' Passing Nothing is ignored, so the previous application and button images stay in
            ' place.
            If value Is Nothing Then Return

            _App = value

            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Aktualisieren)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Schliessen)

            List_Orte.Application = _App
            List_Orte.Mode = _Mode

            ' Set before LoadData adds the mode entries, which it adds in the order 3, 4, 5, 2, 1
            ' rather than by value.
            cboModus.IsSorted = False

        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As clsEnums.eFFHMode)
            ' Each assignment reloads List_Orte in full, even when the mode is unchanged.
            _Mode = value
            List_Orte.Mode = _Mode
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property StartJahr() As Int32
        Get
            ' The combo values are period end years, as filled by LoadData. An empty or
            ' non-numeric selection gives 0.
            If IsNumber(cboStartJahr.Value) Then Return CInt(cboStartJahr.Value)
            Return 0
        End Get
        Set(value As Int32)
            ' Values of 1752 or below are dropped without notice, and the current selection is
            ' kept.
            If value > 1752 Then cboStartJahr.Value = value
        End Set
    End Property

    Public Property EndJahr() As Int32
        Get
            If IsNumber(cboEndJahr.Value) Then Return CInt(cboEndJahr.Value)
            Return 0
        End Get
        Set(value As Int32)
            If value > 1752 Then cboEndJahr.Value = value
        End Set
    End Property

    Public Property SanKeyMode() As clsEnums.eFFHSanKeyMode
        Get
            ' With no numeric selection, this falls back to Gesamtbewertung.
            If IsNumber(cboModus.Value) Then Return CInt(cboModus.Value)
            Return clsEnums.eFFHSanKeyMode.Gesamtbewertung
        End Get
        Set(value As clsEnums.eFFHSanKeyMode)
            cboModus.Value = value
        End Set
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            ' Empty or non-numeric text gives 0, which LoadData treats as nothing chosen.
            If IsNumeric(txtArt.Value) Then Return CInt(txtArt.Value)
            Return 0
        End Get
    End Property

    Public ReadOnly Property Orte As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

#End Region


#Region "Public Function"

    ''' <summary>
    ''' Rebuilds every input from scratch. It needs _App to be set, and afterwards selects the saved
    ''' period and mode, or the period that contains the current year.
    ''' </summary>
    Public Sub LoadData()

        _IsLoading = True

        ' Passes the current ID_Art back in, so the drop-down is rebuilt while keeping its
        ' selection.
        CheckCombo(txtArt, CStr(ID_Art))

        List_Orte.Application = _App
        List_Orte.ReloadData()

        cboStartJahr.Clear()
        cboEndJahr.Clear()
        cboModus.Clear()

        Dim lStartJahr As Int32
        Dim lEndJahr As Int32
        Dim lSanKeyModus As clsEnums.eFFHSanKeyMode
        Dim lCntIntervalle As Int32
        Dim lCurInterVall As Int32
        Dim lCurAktJahr As Int32 = 0

        ' Lists the periods from 3 up to the count returned for the current year. If that count is
        ' below 3, the period combos stay empty.
        lCntIntervalle = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        For lCurInterVall = 3 To lCntIntervalle

            lStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lCurInterVall)
            lEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(lCurInterVall)

            ' Both combos store the end year as the value but show both years shifted by one. For
            ' example, start 2012 and end 2017 is shown as "2013 - 2018" with the value 2017.
            cboStartJahr.AddItem(lEndJahr, CStr(lStartJahr + 1) & " - " & CStr(lEndJahr + 1))
            cboEndJahr.AddItem(lEndJahr, CStr(lStartJahr + 1) & " - " & CStr(lEndJahr + 1))

            ' If several periods contain today's year, the last one wins. If none does, the value
            ' stays 0.
            If lStartJahr <= Year(Now) And lEndJahr >= Year(Now) Then
                lCurAktJahr = lEndJahr
            End If

        Next

        cboModus.AddItem(3, "Gesamtbew. Population")
        cboModus.AddItem(4, "Gesamtbew. Habitat")
        cboModus.AddItem(5, "Gesamtbew. Beeinträchtigungen")
        cboModus.AddItem(2, "Alle Gruppen")
        cboModus.AddItem(1, "Gesamtbewertung UG")

        ' The default applies only when no setting is stored yet, so on first use both combos
        ' point at the current period.
        lStartJahr = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Startjahr", CStr(lCurAktJahr))
        lEndJahr = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Endjahr", CStr(lCurAktJahr))
        lSanKeyModus = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Modus", clsEnums.eFFHSanKeyMode.Gesamtbewertung)

        cboStartJahr.Value = lStartJahr
        cboEndJahr.Value = lEndJahr
        cboModus.Value = lSanKeyModus

        ' List_Orte gets the years here once. After this, only the ValueChanged handlers pass on
        ' new years.
        List_Orte.EndJahr = CInt(cboEndJahr.Value)
        List_Orte.StartJahr = CInt(cboStartJahr.Value)

        _IsLoading = False

        ' Calls the handler directly, so a restored selection reaches List_Orte after loading has
        ' finished.
        If ID_Art > 0 Then txtArt_ValueChanged(txtArt)

    End Sub

    ''' <summary>
    ''' Acts only when Control is txtArt and an application is set; in any other case it does
    ''' nothing.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)

        Dim alVisibleColumns As List(Of String) = New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sValueMember As String = ""
        Dim sFilter As String = ""

        If _App Is Nothing Then Return

        If Control Is txtArt Then

            sDisplayMember = "Art_User_Display"

            If sValue.Trim = "" Then sValue = "0"

            ' Builds a new table when there is none or the dataset is not cached. Otherwise it
            ' keeps the existing table, resets the visible columns and clears its values.
            If txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then

                alVisibleColumns.Clear()
                alVisibleColumns.Add(sDisplayMember)

                sFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)

                ' If the ID list is empty, no filter is applied and all rows of the dataset are
                ' offered.
                If sFilter.Trim <> "" Then
                    sFilter = "ID_Art IN (" & sFilter & ")"
                End If

                With txtArt
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm

                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, , sFilter),
                                                                                       sDisplayMember,
                                                                                       _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten),
                                                                                       alVisibleColumns)

                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else

                alVisibleColumns.Clear()
                alVisibleColumns.Add(sDisplayMember)
                txtArt.VisibleColumns = alVisibleColumns

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)

            End If

            If txtArt.DisplayMember <> sDisplayMember Then
                txtArt.DisplayMember = sDisplayMember
            End If

            With txtArt
                ' Refreshes only when the control asks for it, then applies the value, which is
                ' "0" if it was blank.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If

    End Sub

    Private Sub cboEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged

        If _IsLoading Then Return

        If IsNumber(cboEndJahr.Value) Then

            ' Uses the same key that LoadData reads, so the next LoadData restores this year.
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Endjahr", cboEndJahr.Value)
            List_Orte.EndJahr = CInt(cboEndJahr.Value)
            List_Orte.ReloadData()

        End If

    End Sub

    Private Sub cboStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged

        If _IsLoading Then Return

        If IsNumber(cboStartJahr.Value) Then

            ' Mirrors the end-year handler: save under the key LoadData reads, then reload
            ' List_Orte with the new start year.
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Startjahr", cboStartJahr.Value)
            List_Orte.StartJahr = CInt(cboStartJahr.Value)
            List_Orte.ReloadData()

        End If

    End Sub

    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged

        If _IsLoading Then Return

        ' Only saved. The mode is not passed on to List_Orte, so no reload follows.
        If IsNumber(cboModus.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_9_Modus", cboModus.Value)
        End If

    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    ''' <summary>
    ''' Not guarded by _IsLoading, so each value change of txtArt sets FFH_IDArt and reloads
    ''' List_Orte.
    ''' </summary>
    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged

        List_Orte.FFH_IDArt = ID_Art
        List_Orte.ReloadData()

    End Sub
#End Region

End Class
