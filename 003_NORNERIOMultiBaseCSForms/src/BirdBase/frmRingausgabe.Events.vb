' Handles events for a form with two grouping grids, GridGroupingZentrale on the left and
' GridGroupingBeringer on the right, each with its own context menu, filter bar, view toggles and
' clear-filter button. A filter-bar change copies that bar's where clause onto the matching ring
' source and refills only that grid. A clear button blanks the clause and refills with True
' instead. Changes to either grid's data source or selection, and every filter change, end in
' RefreshButtons, so button states follow the current data.
Namespace BirdBase
Partial Public Class frmRingausgabe
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm


    ''' <summary>
    ''' Menu items are looked up by the string form of their constants, so each constant's ToString
    ''' must match an item key. Range-copy entries are shown only while the range view is on, and
    ''' are enabled only for exactly one selected record. The bulk ring actions need at least one,
    ''' so two selected rows enable the actions but disable the copy.
    ''' </summary>
    Private Sub _ContextMenuLeft_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuLeft.Opening
        _ContextMenuLeft.Items(cCMenu_CopyRingBereich_Zentrale_Separator.ToString).Visible = _IsShowRingbereicheZentrale
        _ContextMenuLeft.Items(cCMenu_CopyRingBereich_Zentrale.ToString).Visible = _IsShowRingbereicheZentrale
        _ContextMenuLeft.Items(cCMenu_CopyRingBereich_Zentrale.ToString).Enabled = GridGroupingZentrale.Table.SelectedRecords.Count = 1
        _ContextMenuLeft.Items(cCMenu_RingeAusgabe.ToString).Enabled = GridGroupingZentrale.Table.SelectedRecords.Count > 0
        _ContextMenuLeft.Items(cCMenu_RingeVerloren_Zentrale.ToString).Enabled = GridGroupingZentrale.Table.SelectedRecords.Count > 0
        _ContextMenuLeft.Items(cCMenu_RingeGefunden_Zentrale.ToString).Enabled = GridGroupingZentrale.Table.SelectedRecords.Count > 0
    End Sub

    ''' <summary>
    ''' Mirrors the left menu for the Beringer grid and adds Weitergabe, which also needs at least
    ''' one selected record.
    ''' </summary>
    Private Sub _ContextMenuRight_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenuRight.Opening
        _ContextMenuRight.Items(cCMenu_CopyRingbereich_Beringer_Separator.ToString).Visible = _IsShowRingbereicheBeringer
        _ContextMenuRight.Items(cCMenu_CopyRingbereich_Beringer.ToString).Visible = _IsShowRingbereicheBeringer
        _ContextMenuRight.Items(cCMenu_CopyRingbereich_Beringer.ToString).Enabled = GridGroupingBeringer.Table.SelectedRecords.Count = 1
        _ContextMenuRight.Items(cCMenu_RingeRueckgabe.ToString).Enabled = GridGroupingBeringer.Table.SelectedRecords.Count > 0
        _ContextMenuRight.Items(cCMenu_RingeVerloren_Beringer.ToString).Enabled = GridGroupingBeringer.Table.SelectedRecords.Count > 0
        _ContextMenuRight.Items(cCMenu_RingeGefunden_Beringer.ToString).Enabled = GridGroupingBeringer.Table.SelectedRecords.Count > 0
        _ContextMenuRight.Items(cCMenu_RingeWeitergabe.ToString).Enabled = GridGroupingBeringer.Table.SelectedRecords.Count > 0
    End Sub

    Private Sub SimpleFilterBarLeft_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBarZentrale.FilterChanged

        ' When the bar reports ReturnBindingSource, the where clause is not applied and the grid
        ' is not refilled; only the buttons are refreshed.
        If Not SimpleFilterBarZentrale.ReturnBindingSource Then
            RingeZentrale.WhereClause = SimpleFilterBarZentrale.WhereClause
            FillGridZentrale(False)
        End If
        RefreshButtons()

    End Sub

    Private Sub cmdCreateRingliste_Click(sender As Object, e As EventArgs)
        CreateRingliste(GUID_Beobachter)
    End Sub

    Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick
        ShowDatePicker()
    End Sub

    ''' <summary>
    ''' Each click inverts the current flag, so two clicks restore the starting view.
    ''' </summary>
    Private Sub cmdZentraleAnsicht_Click(sender As Object, e As EventArgs) Handles cmdZentraleAnsicht.Click
        IsShowRingbereicheZentrale = Not IsShowRingbereicheZentrale
    End Sub

    Private Sub cmdBeringerAnsicht_Click(sender As Object, e As EventArgs) Handles cmdBeringerAnsicht.Click
        IsShowRingbereicheBeringer = Not IsShowRingbereicheBeringer
    End Sub

    Private Sub SimpleFilterBarBeringer_FilterChanged(FilterText As String, FilterField As String) Handles SimpleFilterBarBeringer.FilterChanged

        ' Same rule as the left bar: a bar that returns a binding source leaves RingeBeringer and
        ' its grid untouched.
        If Not SimpleFilterBarBeringer.ReturnBindingSource Then
            RingeBeringer.WhereClause = SimpleFilterBarBeringer.WhereClause
            FillGridBeringer(False)
        End If
        RefreshButtons()

    End Sub

    Private Sub cmdBeringerVerloren_Click(sender As Object, e As EventArgs) Handles cmdBeringerVerloren.Click
        IsShowVerlorenBeringer = Not IsShowVerlorenBeringer
    End Sub

    Private Sub cmdZentraleVerloren_Click(sender As Object, e As EventArgs) Handles cmdZentraleVerloren.Click
        IsShowVerlorenZentrale = Not IsShowVerlorenZentrale
    End Sub

    ''' <summary>
    ''' Despite its name, this handler serves both grids, so a data-source change on either side
    ''' re-evaluates all buttons.
    ''' </summary>
    Private Sub GridGroupingBeringer_DataSourceChanged(sender As Object, e As EventArgs) Handles GridGroupingZentrale.DataSourceChanged, GridGroupingBeringer.DataSourceChanged
        RefreshButtons()
    End Sub

    ''' <summary>
    ''' Selection changes on either grid also land here, keeping enablement in step with the
    ''' selected records.
    ''' </summary>
    Private Sub GridGroupingZentrale_SelectionChanged() Handles GridGroupingZentrale.SelectionChanged, GridGroupingBeringer.SelectionChanged
        RefreshButtons()
    End Sub

    Private Sub cmdZentraleClearFilter_Click(sender As Object, e As EventArgs) Handles cmdZentraleClearFilter.Click
        ' Unlike the filter-bar path, which passes False, a cleared filter refills with True.
        RingeZentrale.WhereClause = ""
        FillGridZentrale(True)
    End Sub

    Private Sub cmdBeringerClearFilter_Click(sender As Object, e As EventArgs) Handles cmdBeringerClearFilter.Click
        RingeBeringer.WhereClause = ""
        FillGridBeringer(True)
    End Sub

End Class

End Namespace
