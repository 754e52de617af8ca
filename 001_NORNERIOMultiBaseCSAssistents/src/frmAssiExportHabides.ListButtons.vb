' Handles the list buttons and page switching of a wizard form that collects bio-regions, regions,
' activities, methods and reasons into _HabidesDerogation. Add buttons build a multi-select search
' dialog on first use and reuse it afterwards. They pass each chosen value to AddListItem. Remove
' buttons pass each selected item's Tag to RemoveListItem. Clear buttons empty the matching
' collection directly. Every handler calls RefreshList for its list only after a change. Shown
' resets each list's Tag to False, and the page-change handler uses that flag so each list is
' refreshed once, the first time its page appears.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.Forms

Partial Public Class frmAssiExportHabides
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Disable Warning BC60010 ' Die Zugänglichkeit kann als Element implementiert werden.
#Enable Warning BC60010 ' Die Zugänglichkeit kann als Element implementiert werden.

    ''' <summary>
    ''' Each selected item carries its key in Tag; the list is redrawn once after the loop rather
    ''' than after every removal.
    ''' </summary>
    Private Sub cmdRemoveBioReg_Click(sender As Object, e As EventArgs) Handles cmdRemoveBioReg.Click
        Dim Modify As Boolean = False

        ' With no selection the handler ends here, so the list is not refreshed.
        If lstBioReg.SelectedItems.Count = 0 Then Exit Sub
        For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBioReg.SelectedItems
            RemoveListItem(eListType.BioRegion, CStr(Item.Tag), False)
            Modify = True
        Next
        ' Modify is True whenever the loop ran at least once, because bio-region removal has no
        ' filter.
        If Modify Then RefreshList(eListType.BioRegion)
    End Sub

    ''' <summary>
    ''' Clearing bypasses RemoveListItem and empties the BioRegions collection itself before
    ''' redrawing.
    ''' </summary>
    Private Sub cmdClearBioReg_Click(sender As Object, e As EventArgs) Handles cmdClearBioReg.Click
        _HabidesDerogation.BioRegions.Clear()
        RefreshList(eListType.BioRegion)
    End Sub


    Private Sub cmdAddRegionen_Click(sender As Object, e As EventArgs) Handles cmdAddRegionen.Click
        Dim Modify As Boolean = False

        ' The dialog is created only on the first click and kept in _frmSearchRegion, so later
        ' clicks show the same instance with its earlier settings.
        If _frmSearchRegion Is Nothing Then
            Cursor = Cursors.WaitCursor
            _frmSearchRegion = New frmListSearch(String.Empty, String.Empty)
            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchRegion, _App)
            With _frmSearchRegion
                .SortedColumn = "Value"
                .Datatable = HabidesData.Regions_DT
                .IndexColumn = "Key"
                .HeaderTitle = "Region hinzufügen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Value")
                .MultiSelect = True
            End With
        End If
        ' The cursor is reset on every click, including those where no dialog had to be built.
        Cursor = Cursors.Default

        ' A cancelled dialog leaves Modify False, so the region list is not refreshed.
        If _frmSearchRegion.ShowDialog = DialogResult.OK Then
            For Each Item In _frmSearchRegion.SelectedValues
                Dim value As String = CStr(Item)
                ' Blank or whitespace-only values are skipped; other region values are added as
                ' they are, without the numeric normalising used for activities and reasons.
                If value.Trim <> "" Then
                    AddListItem(eListType.Region, value, False)
                    Modify = True
                End If
            Next
        End If

        If Modify Then RefreshList(eListType.Region)
    End Sub


    ''' <summary>
    ''' Region removal, like bio-region removal, accepts any Tag without a numeric check.
    ''' </summary>
    Private Sub cmdRemoveRegions_Click(sender As Object, e As EventArgs) Handles cmdRemoveRegions.Click
        Dim Modify As Boolean = False

        If lstRegions.SelectedItems.Count = 0 Then Exit Sub
        For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstRegions.SelectedItems
            RemoveListItem(eListType.Region, CStr(Item.Tag), False)
            Modify = True
        Next
        If Modify Then RefreshList(eListType.Region)
    End Sub

    ''' <summary>
    ''' Empties the Regions collection directly, then redraws the region list.
    ''' </summary>
    Private Sub cmdClearRegions_Click(sender As Object, e As EventArgs) Handles cmdClearRegions.Click
        _HabidesDerogation.Regions.Clear()
        RefreshList(eListType.Region)
    End Sub


    Private Sub cmdAddActivity_Click(sender As Object, e As EventArgs) Handles cmdAddActivity.Click
        Dim Modify As Boolean = False

        ' Same lazy build-and-reuse pattern as the region dialog, but over
        ' HabidesData.Activities_DT.
        If _frmSearchActivity Is Nothing Then
            Cursor = Cursors.WaitCursor
            _frmSearchActivity = New frmListSearch(String.Empty, String.Empty)
            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchActivity, _App)
            With _frmSearchActivity
                .SortedColumn = "Value"
                .Datatable = HabidesData.Activities_DT
                .IndexColumn = "Key"
                .HeaderTitle = "Aktivität hinzufügen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Value")
                .MultiSelect = True
            End With
        End If
        Cursor = Cursors.Default

        If _frmSearchActivity.ShowDialog = DialogResult.OK Then
            For Each Item In _frmSearchActivity.SelectedValues
                Dim Key As String = CStr(Item)
                ' Only values that IsNumber accepts are added, and CStr(CInt(Key)) rewrites them
                ' as plain integers: "007" would arrive as "7". A number outside the Integer range
                ' makes CInt throw.
                If clsGlobalFunctions.IsNumber(Key) Then
                    AddListItem(eListType.Activities, CStr(CInt(Key)), False)
                    Modify = True
                End If
            Next
        End If

        If Modify Then RefreshList(eListType.Activities)
    End Sub

    Private Sub cmdRemoveActivity_Click(sender As Object, e As EventArgs) Handles cmdRemoveActivity.Click
        Dim Modify As Boolean = False

        If lstActivities.SelectedItems.Count = 0 Then Exit Sub
        For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstActivities.SelectedItems
            ' Items with a non-numeric Tag are skipped and do not set Modify, so a selection made
            ' only of such items causes no refresh.
            If clsGlobalFunctions.IsNumber(Item.Tag) Then
                RemoveListItem(eListType.Activities, CStr(Item.Tag), False)
                Modify = True
            End If
        Next
        If Modify Then RefreshList(eListType.Activities)
    End Sub

    ''' <summary>
    ''' Empties the Activities collection directly, then redraws that list.
    ''' </summary>
    Private Sub cmdClearActivity_Click(sender As Object, e As EventArgs) Handles cmdClearActivity.Click
        _HabidesDerogation.Activities.Clear()
        RefreshList(eListType.Activities)
    End Sub


    Private Sub cmdAddMethod_Click(sender As Object, e As EventArgs) Handles cmdAddMethod.Click
        Dim Modify As Boolean = False

        ' Builds the method search dialog once, over HabidesData.Methods_DT.
        If _frmSearchMethod Is Nothing Then
            Cursor = Cursors.WaitCursor
            _frmSearchMethod = New frmListSearch(String.Empty, String.Empty)
            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchMethod, _App)
            With _frmSearchMethod
                .SortedColumn = "Value"
                .Datatable = HabidesData.Methods_DT
                .IndexColumn = "Key"
                .HeaderTitle = "Methode hinzufügen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Value")
                .MultiSelect = True
            End With
        End If
        Cursor = Cursors.Default

        ' Methods have no blank or numeric check; every selected value reaches AddListItem and
        ' sets Modify.
        If _frmSearchMethod.ShowDialog = DialogResult.OK Then
            For Each Item In _frmSearchMethod.SelectedValues
                Dim Key As String = CStr(Item)
                AddListItem(eListType.Methods, Key, False)
                Modify = True
            Next
        End If

        If Modify Then RefreshList(eListType.Methods)
    End Sub

    ''' <summary>
    ''' Removes selected methods by their Tag key without any filter.
    ''' </summary>
    Private Sub cmdRemoveMethod_Click(sender As Object, e As EventArgs) Handles cmdRemoveMethod.Click
        Dim Modify As Boolean = False

        If lstMethods.SelectedItems.Count = 0 Then Exit Sub
        For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstMethods.SelectedItems
            RemoveListItem(eListType.Methods, CStr(Item.Tag), False)
            Modify = True
        Next
        If Modify Then RefreshList(eListType.Methods)
    End Sub

    ''' <summary>
    ''' Empties the Methods collection directly, then redraws that list.
    ''' </summary>
    Private Sub cmdClearMethods_Click(sender As Object, e As EventArgs) Handles cmdClearMethods.Click
        _HabidesDerogation.Methods.Clear()
        RefreshList(eListType.Methods)
    End Sub


    Private Sub cmdAddReason_Click(sender As Object, e As EventArgs) Handles cmdAddReason.Click
        Dim Modify As Boolean = False

        ' Builds the reason search dialog once, over HabidesData.Reasons_DT.
        If _frmSearchReason Is Nothing Then
            Cursor = Cursors.WaitCursor
            _frmSearchReason = New frmListSearch(String.Empty, String.Empty)
            _App.NetObjects.Functions.SetStyle_ListSearch(_frmSearchReason, _App)
            With _frmSearchReason
                .SortedColumn = "Value"
                .Datatable = HabidesData.Reasons_DT
                .IndexColumn = "Key"
                .HeaderTitle = "Grund hinzufügen"
                .Text = _App.Version.AppTitle
                .ShowIndexColumn = False
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Value")
                .MultiSelect = True
            End With
        End If
        Cursor = Cursors.Default

        If _frmSearchReason.ShowDialog = DialogResult.OK Then
            For Each Item In _frmSearchReason.SelectedValues
                Dim Key As String = CStr(Item)
                ' Reasons follow the activity rules: only numeric keys are added, and CInt
                ' normalises them, so "05" becomes "5".
                If clsGlobalFunctions.IsNumber(Key) Then
                    AddListItem(eListType.Reasons, CStr(CInt(Key)), False)
                    Modify = True
                End If
            Next
        End If

        If Modify Then RefreshList(eListType.Reasons)
    End Sub

    ''' <summary>
    ''' As with activities, only items whose Tag passes IsNumber are removed.
    ''' </summary>
    Private Sub cmdRemoveReasons_Click(sender As Object, e As EventArgs) Handles cmdRemoveReasons.Click
        Dim Modify As Boolean = False

        If lstReasons.SelectedItems.Count = 0 Then Exit Sub
        For Each Item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstReasons.SelectedItems
            If clsGlobalFunctions.IsNumber(Item.Tag) Then
                RemoveListItem(eListType.Reasons, CStr(Item.Tag), False)
                Modify = True
            End If
        Next
        If Modify Then RefreshList(eListType.Reasons)
    End Sub

    ''' <summary>
    ''' Empties the Reasons collection directly, then redraws that list.
    ''' </summary>
    Private Sub cmdClearReasons_Click(sender As Object, e As EventArgs) Handles cmdClearReasons.Click
        _HabidesDerogation.Reasons.Clear()
        RefreshList(eListType.Reasons)
    End Sub

    ''' <summary>
    ''' RefreshData runs first, then every list's Tag is set to False to mark it as not yet shown.
    ''' </summary>
    Private Sub frmAssiHabidesExport_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call RefreshData()
        lstActivities.Tag = False
        lstBioReg.Tag = False
        lstMethods.Tag = False
        lstReasons.Tag = False
        lstRegions.Tag = False
        lstSpecies.Tag = False
    End Sub

    ''' <summary>
    ''' Loads lists lazily: a list is refreshed only when its page is selected and its Tag is still
    ''' False. Later visits skip the refresh, because add, remove and clear already redraw the list
    ''' they change.
    ''' </summary>
    Private Sub StepWizardControl_SelectedPageChanged(sender As Object, e As EventArgs) Handles StepWizardControl.SelectedPageChanged
        Select Case StepWizardControl.SelectedPage.Name
            Case PageActivities.Name
                ' Tag is an Object, so this comparison is evaluated at run time against the
                ' Boolean stored in Shown.
                If lstActivities.Tag = False Then
                    RefreshList(eListType.Activities)
                    lstActivities.Tag = True
                End If

            Case PageMethods.Name
                If lstMethods.Tag = False Then
                    RefreshList(eListType.Methods)
                    lstMethods.Tag = True
                End If

            Case PageReasons.Name
                If lstReasons.Tag = False Then
                    RefreshList(eListType.Reasons)
                    lstReasons.Tag = True
                End If

            ' The regions page holds two lists, so regions and bio-regions are each checked and
            ' loaded independently.
            Case PageRegions.Name
                If lstRegions.Tag = False Then
                    RefreshList(eListType.Region)
                    lstRegions.Tag = True
                End If
                If lstBioReg.Tag = False Then
                    RefreshList(eListType.BioRegion)
                    lstBioReg.Tag = True
                End If

            Case PageSpecies.Name
                If lstSpecies.Tag = False Then
                    RefreshList(eListType.Species)
                    lstSpecies.Tag = True
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Chooses which list and collection the shared helpers AddListItem, RemoveListItem and
    ''' RefreshList act on. The values run from 1 to 6, so none of them is 0.
    ''' </summary>
    Public Enum eListType As Integer
        Species = 1
        BioRegion = 2
        Region = 3
        Activities = 4
        Methods = 5
        Reasons = 6
    End Enum

End Class
