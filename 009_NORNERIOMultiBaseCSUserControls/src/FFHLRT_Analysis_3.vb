' Collects the filter choices for an analysis: a period end year, an all-or-selected Bundesland
' flag, one ID_LRT from a dropdown, and the checked entries of two lists. Application must be set
' first, because it supplies the button images and every service that LoadData calls. LoadData
' then fills the controls while _IsLoading is set, and callers read the results through the
' read-only properties. The chosen year is saved under "FFHLRT_Analysis_3_Jahr" whenever the user
' changes it, and the next LoadData reads it back.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class FFHLRT_Analysis_3

#Region "Privat"
    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False

#End Region
#Region "Dialog"
#End Region
#Region "Properties"
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored, so the previous application and button images stay in
            ' place.
            If value Is Nothing Then Exit Property
            _App = value
            cmdCheckAll_Zustand.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckAll)
            cmdCheckNone_Zustand.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckNone)
            cmdCheckAll_BioGeoReg.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckAll)
            cmdCheckNone_BioGeoReg.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckNone)
        End Set
    End Property
    Public Property Jahr() As Integer
        Get
            If BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Values of 1752 or lower are dropped and the combo keeps its current selection.
            If value > 1752 Then cboJahr.Value = value
        End Set
    End Property
    Public ReadOnly Property Bundesland() As eBundeslaender
        Get
            ' A combo value of 0 ("alle Bundesländer") returns 0; any other value returns the
            ' state from the application options, so Application must already be set.
            If cboBundesland.Value = 0 Then Return 0 Else Return Application.Optionen.Options.Bundesland
        End Get
    End Property
    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' Empty or non-numeric text gives 0, which callers can treat as no LRT chosen.
            If Not IsNumeric(txtLRT.Value) Then Return 0 Else Return CInt(txtLRT.Value)
        End Get
    End Property
    Public ReadOnly Property Erhaltungszustand() As List(Of String)
        Get
            Dim List As New List(Of String)
            Dim i As String
            For Each i In List_Erhaltungszustand.CheckedItems
                ' Removes the literal label prefix so only the state itself remains, e.g.
                ' "Erhaltungszustand: A" becomes "A".
                List.Add(i.Replace("Erhaltungszustand: ", "").Trim)
            Next
            Return List
        End Get
    End Property
    Public ReadOnly Property BioGeoReg() As List(Of String)
        Get
            Dim List As New List(Of String)
            Dim i As String
            For Each i In List_BioGeoReg.CheckedItems
                ' Entries are trimmed and lower-cased, so callers receive normalized region
                ' strings.
                List.Add(i.Trim.ToLower)
            Next
            Return List
        End Get
    End Property
#End Region
#Region "Methoden"
    Public Sub LoadData()
        ' Stays set until the end so that assigning cboJahr.Value below does not save the year
        ' through txtJahr_ValueChanged.
        _IsLoading = True

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' Passes the current ID_LRT, so a previous selection is restored after the list is
        ' rebuilt.
        CheckCombo(txtLRT, ID_LRT)

        Dim EndJahr, FoundEndJahr, Jahr, aktJahr, aktStartJahr As Integer

        aktJahr = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Each item's value is the period end year and its text is start+1 to end+1; a period from
        ' 2012 to 2018 would show "2013 - 2019". FoundEndJahr stays 0 if no period contains the
        ' current year.
        For Jahr = 3 To aktJahr
            aktStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Jahr)
            EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Jahr)
            cboJahr.AddItem(EndJahr, CStr(aktStartJahr + 1) & " - " & CStr(EndJahr + 1), "", Nothing)
            If aktStartJahr <= Year(Now) And EndJahr >= Year(Now) Then FoundEndJahr = EndJahr
        Next

        ' The saved setting wins; FoundEndJahr is only the default when nothing has been stored.
        EndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_3_Jahr", FoundEndJahr))
        cboJahr.Value = EndJahr

        ' These fixed indices need the designer lists to hold at least four and three items, and
        ' they check each of those entries by default.
        List_Erhaltungszustand.SetItemChecked(0, True)
        List_Erhaltungszustand.SetItemChecked(1, True)
        List_Erhaltungszustand.SetItemChecked(2, True)
        List_Erhaltungszustand.SetItemChecked(3, True)

        List_BioGeoReg.SetItemChecked(0, True)
        List_BioGeoReg.SetItemChecked(1, True)
        List_BioGeoReg.SetItemChecked(2, True)

        ' Cleared first so that repeated LoadData calls do not add the two entries twice.
        cboBundesland.Clear()
        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)
        cboBundesland.Value = 1

        _IsLoading = False
    End Sub
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim VisibleColumns As New List(Of String)
        Dim PopupDisplayMember As String = ""
        Dim SortedColumn As String = ""
        Dim DataFilter As String = ""

        ' Does nothing until Application is set, because every lookup below goes through _App.
        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            PopupDisplayMember = "Bezeichnung"
            ' A blank value is replaced by "0" before it is assigned.
            If sValue.Trim = "" Then sValue = "0"
            With txtLRT
                ' The table is rebuilt when txtLRT has none or the FFHLRT dataset is not cached;
                ' otherwise the existing table is kept and only its values are cleared.
                If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                    VisibleColumns.Clear()
                    VisibleColumns.Add(PopupDisplayMember)
                    DataFilter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)

                    ' The IN filter is added only for a non-empty ID list; an empty list loads the
                    ' whole table unfiltered.
                    If DataFilter.Trim = "" = False Then
                        DataFilter = "ID_LRT" & " IN (" & DataFilter & ")"
                    End If

                    With txtLRT

                        .Type = FilterTextBox.eType.DropDownList
                        .OwnerForm = Me.ParentForm
                        .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, , , , DataFilter), PopupDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), VisibleColumns)
                        .IsShowAllIfOnlyOneLeft = True
                    End With
                Else
                    VisibleColumns.Clear()
                    VisibleColumns.Add(PopupDisplayMember)
                    txtLRT.VisibleColumns = VisibleColumns
                    With txtLRT
                        _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                    End With
                End If
            End With
            If Not txtLRT.DisplayMember = PopupDisplayMember Then txtLRT.DisplayMember = PopupDisplayMember
            With txtLRT
                If .MustRefresh Then .Refresh()
                ' The value is assigned last, after any refresh, so it is matched against the
                ' current rows.
                .Value = sValue
            End With
        End If
    End Sub
#End Region
#Region "Eventhandler"
    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Skips saving during LoadData and for non-numeric values.
        If _IsLoading Then Exit Sub
        If Not BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_3_Jahr", cboJahr.Value)
    End Sub
    Private Sub cmdCheckAll_Zustand_Click(sender As Object, e As EventArgs) Handles cmdCheckAll_Zustand.Click
        ' Checks every entry, not just the four that LoadData checks by default.
        For i = 0 To List_Erhaltungszustand.Items.Count - 1
            List_Erhaltungszustand.SetItemChecked(i, True)
        Next
    End Sub
    Private Sub cmdCheckNone_Zustand_Click(sender As Object, e As EventArgs) Handles cmdCheckNone_Zustand.Click
        For i = 0 To List_Erhaltungszustand.Items.Count - 1
            List_Erhaltungszustand.SetItemChecked(i, False)
        Next
    End Sub
    Private Sub cmdCheckAll_BioGeoReg_Click(sender As Object, e As EventArgs) Handles cmdCheckAll_BioGeoReg.Click
        For i = 0 To List_BioGeoReg.Items.Count - 1
            List_BioGeoReg.SetItemChecked(i, True)
        Next
    End Sub
    Private Sub cmdCheckNone_BioGeoReg_Click(sender As Object, e As EventArgs) Handles cmdCheckNone_BioGeoReg.Click
        For i = 0 To List_BioGeoReg.Items.Count - 1
            List_BioGeoReg.SetItemChecked(i, False)
        Next
    End Sub

#End Region
End Class
