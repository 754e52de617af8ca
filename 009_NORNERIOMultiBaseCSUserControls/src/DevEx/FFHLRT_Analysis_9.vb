' A filter panel lets the user choose one LRT entry from a drop-down, a start period, an end
' period and a mode, and passes those choices on to List_Orte, a checkable list of places. The
' host sets Application first and then calls LoadData. LoadData fills the combos, restores the
' last choices from stored app settings and pushes the chosen years to the list. After that, each
' combo change is saved back to the settings, and a change to either year also reloads the list.
' Callers read the selections back through StartJahr, EndJahr, SanKeyMode, ID_LRT and Orte.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class FFHLRT_Analysis_9
    Inherits Standard.Controls.DevEx.ctlBase

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData runs; the three combo ValueChanged handlers return at once while it
    ''' is set, so restoring values neither saves them again nor reloads the list once per combo.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Copied to List_Orte whenever Application is set, so a mode chosen before Application is
    ''' assigned still reaches the list then.
    ''' </summary>
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

#Region "Deklarationsteil"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Nothing is ignored, which keeps the previous application and button images in place.
            If Value Is Nothing Then Exit Property
            _App = Value

            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.AnkreuzfeldAllePositionenMarkieren16)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.AnkreuzfeldAllePositionenMarkierenEntfernen16)

            List_Orte.Application = _App
            List_Orte.Mode = _Mode
            ' Unsorted, so the mode entries stay in the order LoadData adds them.
            cboModus.IsSorted = False

        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal value As clsEnums.eFFHMode)
            _Mode = value
            List_Orte.Mode = _Mode
            ' Every mode change reloads the place list at once.
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property StartJahr As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboStartJahr.Value) Then
                Return CInt(cboStartJahr.Value)
            Else
                Return 0
            End If

        End Get
        Set
            ' Years of 1752 or less are ignored and leave the combo unchanged; for example,
            ' writing back the 0 the getter returns for a non-numeric value does not clear the
            ' selection.
            If Value > 1752 Then
                cboStartJahr.Value = CStr(Value)
            End If
        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEndJahr.Value) Then
                Return CInt(cboEndJahr.Value)
            Else
                Return 0
            End If

        End Get
        Set
            If Value > 1752 Then
                cboEndJahr.Value = CStr(Value)
            End If
        End Set
    End Property

    Public Property SanKeyMode() As clsEnums.eFFHLRTSanKeyMode
        Get
            ' An empty or non-numeric combo value falls back to Gesamtbewertung.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboModus.Value) Then
                Return CType(CInt(cboModus.Value), clsEnums.eFFHLRTSanKeyMode)
            Else
                Return clsEnums.eFFHLRTSanKeyMode.Gesamtbewertung
            End If

        End Get
        Set(ByVal Value As clsEnums.eFFHLRTSanKeyMode)
            cboModus.Value = CStr(CInt(Value))
        End Set
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' 0 stands for no LRT picked; LoadData only forwards the LRT to the list when this is
            ' above 0.
            If Not IsNumeric(txtLRT.Value) Then Return 0
            Return CInt(txtLRT.Value)
        End Get

    End Property

    Public ReadOnly Property Orte() As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

#End Region

    Public Sub LoadData()

        _IsLoading = True

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' The current ID_LRT is passed so the selection is set again after the dataset refresh; an
        ' empty value becomes "0" inside CheckCombo.
        CheckCombo(txtLRT, CStr(ID_LRT))

        List_Orte.Application = _App
        List_Orte.ReloadData()

        cboStartJahr.Clear()
        cboEndJahr.Clear()
        cboModus.Clear()
        Dim iStartJahr As Integer
        Dim iEndJahr As Integer
        Dim iLastPeriodEndYear As Integer
        ' Periods run from 3 up to the period number for the current year. Each item's key is the
        ' period's end year, while its text shows both years plus one; for example, start 2012 and
        ' end 2018 gives key 2018 and text "2013 - 2019". iLastPeriodEndYear ends up as the end
        ' year of the period covering the current year, or stays 0 if none covers it.
        For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            iStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboStartJahr.AddItem(iEndJahr, CStr(iStartJahr + 1) & " - " & CStr(iEndJahr + 1), "", Nothing)
            cboEndJahr.AddItem(iEndJahr, CStr(iStartJahr + 1) & " - " & CStr(iEndJahr + 1), "", Nothing)
            If iStartJahr <= Year(Now) Then
                If iEndJahr >= Year(Now) Then
                    iLastPeriodEndYear = iEndJahr
                End If
            End If
        Next
        cboModus.AddItem(CInt(clsEnums.eFFHLRTSanKeyMode.Zustand_Habitatstrukturen), "Gesamtbew. Habitatstrukturen", "", Nothing)
        cboModus.AddItem(CInt(clsEnums.eFFHLRTSanKeyMode.Zustand_Arteninventar), "Gesamtbew. Arteninventar", "", Nothing)
        cboModus.AddItem(CInt(clsEnums.eFFHLRTSanKeyMode.Beeintraechtigungen), "Gesamtbew. Beeinträchtigungen", "", Nothing)
        cboModus.AddItem(CInt(clsEnums.eFFHLRTSanKeyMode.Einzelbewertungen), "Alle Gruppen", "", Nothing)
        cboModus.AddItem(CInt(clsEnums.eFFHLRTSanKeyMode.Gesamtbewertung), "Gesamtbewertung UG", "", Nothing)

        ' If no setting is stored, both years default to that current period's end year and the
        ' mode defaults to 1.
        iStartJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Startjahr", CStr(iLastPeriodEndYear)))
        iEndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Endjahr", CStr(iLastPeriodEndYear)))
        Dim ieSanKeyMode As clsEnums.eFFHLRTSanKeyMode = CType(CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Modus", CStr(1))), clsEnums.eFFHLRTSanKeyMode)

        ' The stored and default years are end-year keys, so they match the item keys added above.
        cboStartJahr.Value = CStr(iStartJahr)
        cboEndJahr.Value = CStr(iEndJahr)
        cboModus.Value = CStr(CInt(ieSanKeyMode))

        ' CInt needs numeric combo values here, and the list gets the range before loading ends.
        List_Orte.EndJahr = CInt(cboEndJahr.Value)
        List_Orte.StartJahr = CInt(cboStartJahr.Value)
        _IsLoading = False
        ' Called by hand because the restored LRT must reach the list after _IsLoading is cleared;
        ' with no LRT chosen the list keeps the data loaded above.
        If ID_LRT > 0 Then txtLRT_ValueChanged(txtLRT)

    End Sub

#Region "Combo Filling"


    ''' <summary>
    ''' Only txtLRT is handled. The method either builds its drop-down data or clears the values of
    ''' the existing table, then sets the display column and the value.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim aVisibleColumns As List(Of String) = New List(Of String)
        Dim sDisplayColumn As String = ""
        Dim sSortColumn As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            sDisplayColumn = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"

            ' The table is rebuilt when the box has none or the FFHLRT dataset is no longer
            ' cached. The filter limits rows to the IDs from GetFFHIDsLRTInSQL, and an empty ID
            ' string means no filter at all.
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                aVisibleColumns.Clear()
                aVisibleColumns.Add(sDisplayColumn)
                sWhere = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                If sWhere.Trim <> "" Then sWhere = "ID_LRT IN (" & sWhere & ")"
                With txtLRT
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, sWhere, ""), sDisplayColumn, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), aVisibleColumns)
                End With
            Else
                aVisibleColumns.Clear()
                aVisibleColumns.Add(sDisplayColumn)
                txtLRT.VisibleColumns = aVisibleColumns
                With txtLRT
                    ' The existing table is reused here; only its values are cleared for the
                    ' dataset type.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If
            If txtLRT.DisplayMember <> sDisplayColumn Then
                txtLRT.DisplayMember = sDisplayColumn
            End If
            With txtLRT
                ' Any pending refresh runs before the value is assigned.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

#End Region

#Region "Event Handlers"

    Private Sub cboEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged


        ' Skipped during LoadData, which sets the list range itself.
        If _IsLoading Then Exit Sub

        ' Only numeric values are saved; the list then gets the new end year and reloads.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEndJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Endjahr", cboEndJahr.Value)
            List_Orte.EndJahr = CInt(cboEndJahr.Value)
            List_Orte.ReloadData()
        End If


    End Sub

    Private Sub cboStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged


        If _IsLoading Then Exit Sub

        ' Same flow as the end year, but for the start year and its setting.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboStartJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Startjahr", cboStartJahr.Value)
            List_Orte.StartJahr = CInt(cboStartJahr.Value)
            List_Orte.ReloadData()
        End If


    End Sub

    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged


        If _IsLoading Then Exit Sub

        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboModus.Value) Then
            ' The mode is only saved; the list is not reloaded, and callers read the mode through
            ' SanKeyMode.
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_9_Modus", cboModus.Value)
        End If


    End Sub

    Private Sub cmdCheckAll_Click(sender As System.Object, e As System.EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As System.Object, e As System.EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    ''' <summary>
    ''' Hands the chosen LRT to the list, passing 0 when none is chosen, and reloads it. LoadData
    ''' also calls this directly.
    ''' </summary>
    Friend Sub txtLRT_ValueChanged(Sender As Object) Handles txtLRT.ValueChanged
        List_Orte.FFH_IDLRT = ID_LRT
        List_Orte.ReloadData()
    End Sub

#End Region

End Class
End Namespace
