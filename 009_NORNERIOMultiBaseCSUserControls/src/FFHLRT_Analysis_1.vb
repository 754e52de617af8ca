' A user control that collects the inputs for an FFH habitat-type analysis: a habitat type from a
' filtered lookup box, a start and end reporting period, an EPSG code and two option checkboxes.
' The host sets Application first and then calls LoadData. LoadData fills the lookup and the
' period combos, then restores the last-used values from settings keyed by the application title.
' _IsLoading mutes the change handlers during that restore. After loading, every change is written
' back under the same keys, so the next LoadData shows it again.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports System.ComponentModel

Public Class FFHLRT_Analysis_1
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Set during LoadData so the values it restores into the controls are not immediately saved
    ''' back by the change handlers.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Sub New()
        InitializeComponent()
    End Sub

    <EditorBrowsable(EditorBrowsableState.Never)>
    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Assigning Nothing is ignored, so once set the application cannot be cleared.
            ' LoadData and most handlers use _App without a null check.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property StartJahr As Integer
        Get
            ' Gives 0 when the combo holds no numeric value, for example before anything is
            ' selected.
            If IsNumber(cboStartJahr.Value) Then
                Return CInt(cboStartJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Years of 1752 or less are ignored and leave the combo unchanged.
            If value > 1752 Then
                cboStartJahr.Value = CStr(value)
            End If
        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            If IsNumber(cboEndJahr.Value) Then
                Return CInt(cboEndJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If value > 1752 Then
                cboEndJahr.Value = CStr(value)
            End If
        End Set
    End Property

    Public Property EPSG As Integer
        Get
            If IsNumber(cboEPSG.EPSG) Then
                Return CInt(cboEPSG.EPSG)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            cboEPSG.EPSG = value
        End Set
    End Property

    Public ReadOnly Property IsUsePartPlaces As Boolean
        Get
            Return chk_UsePartPlaces.Checked
        End Get
    End Property
    Public ReadOnly Property IsUseRatingYear As Boolean
        Get
            Return chk_UseRatings_Year.Checked
        End Get
    End Property
    ''' <summary>
    ''' Yields 0 when no numeric ID is selected; otherwise the box value is converted implicitly.
    ''' </summary>
    Public ReadOnly Property ID_LRT As Integer
        Get
            If Not IsNumeric(txtLRT.Value) Then
                Return 0
            Else
                Return txtLRT.Value
            End If
        End Get
    End Property

    Public Sub LoadData()

        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        ' Rebinds the lookup while passing the current selection, which is "0" when nothing
        ' numeric is chosen.
        CheckCombo(txtLRT, CStr(ID_LRT))

        Dim MaxJahr As Integer
        Dim StartJahr As Integer
        Dim EndJahr As Integer

        Dim TotalPeriods As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Period 1 gives the first period's start year to GetFFHDataPeriodStartJahrByPeriod, and
        ' each later index gives the next period. Each item's value is the period end year, but
        ' its label shifts both years by one. For example, start 2013 and end 2018 give value 2018
        ' and label "2014 - 2019". MaxJahr ends as the end year of the last period containing the
        ' current year, or 0 if none does.
        For i = 3 To TotalPeriods    'erster Zeitraum ist 1992 -1996 hat index 1. 1997 bis 2001 hat Index 2 usw.
            StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboStartJahr.AddItem(EndJahr, StartJahr + 1 & " - " & EndJahr + 1, "", Nothing)
            cboEndJahr.AddItem(EndJahr, StartJahr + 1 & " - " & EndJahr + 1, "", Nothing)
            If StartJahr <= Year(Now) AndAlso Not EndJahr < Year(Now) Then MaxJahr = EndJahr
        Next

        ' MaxJahr is the fallback, so on first use both combos preselect the current period.
        StartJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Startjahr", MaxJahr))
        EndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Endjahr", MaxJahr))

        cboStartJahr.Value = StartJahr
        cboEndJahr.Value = EndJahr
        ' Falls back to EPSG 31467; both checkboxes below fall back to checked.
        cboEPSG.EPSG = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_EPSG", 31467))
        chk_UsePartPlaces.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UsePartPlaces", True))
        chk_UseRatings_Year.Checked = CBool(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UseRatings_Year", True))

        _IsLoading = False

    End Sub
    ''' <summary>
    ''' Only acts for txtLRT. If there is no table yet or the FFHLRT cache is stale, it binds a
    ''' fresh table filtered to the allowed IDs. Otherwise it only resets the visible columns and
    ''' clears the cached values.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)

        Dim Cols As New List(Of String)
        Dim sColumn As String = ""
        Dim sColumn1 As String = ""
        Dim SqlClause As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            sColumn = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                Cols.Clear()
                Cols.Add(sColumn)
                SqlClause = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)

                ' An empty ID list adds no filter, so every habitat type is loaded.
                If SqlClause.Trim <> "" Then SqlClause = "ID_LRT IN (" & SqlClause & ")"

                With txtLRT
                    .Type = FilterTextBox.eType.Normal
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, SqlClause, ""), sColumn, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), Cols)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Cols.Clear()
                Cols.Add(sColumn)
                txtLRT.VisibleColumns = Cols
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            ' The display member is set and the box refreshed before the value is assigned, so the
            ' value is looked up in current data.
            If txtLRT.DisplayMember <> sColumn Then txtLRT.DisplayMember = sColumn
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
    ''' <summary>
    ''' The setting names here must match those read in LoadData, or saved values will not be
    ''' restored.
    ''' </summary>
    Private Sub cboEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If Not IsNumber(EndJahr) Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Endjahr", CStr(EndJahr))
    End Sub

    Private Sub cboStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If Not IsNumber(StartJahr) Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_Startjahr", CStr(StartJahr))
    End Sub

    Private Sub cboEPSG_EPSGChanged() Handles cboEPSG.EPSGChanged
        If _IsLoading Then Exit Sub
        If Not IsNumber(cboEPSG.EPSG) Then Exit Sub
        ' The only handler that also skips saving when no application is set.
        If Me.Application Is Nothing Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_EPSG", CStr(CInt(cboEPSG.EPSG)))
    End Sub
    ''' <summary>
    ''' Shared by both checkboxes; it saves both states whichever one changed.
    ''' </summary>
    Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UsePartPlaces.CheckedChanged, chk_UseRatings_Year.CheckedChanged
        If _IsLoading Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UsePartPlaces", CStr(chk_UsePartPlaces.Checked))
        _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFHLRT_Analysis_1_UseRatings_Year", CStr(chk_UseRatings_Year.Checked))
    End Sub
End Class
