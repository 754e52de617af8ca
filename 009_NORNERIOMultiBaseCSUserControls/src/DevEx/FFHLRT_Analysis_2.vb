' Lets the user pick an FFH habitat type (LRT) and a start and end period, and filters a checked
' list of places (List_Orte) by those choices. Application must be set before LoadData, because
' LoadData uses _App without checking it. LoadData fills the LRT drop-down and both period combos
' and restores the saved years while _IsLoading holds back the change handlers. After that, each
' change to the LRT or a year is passed on to List_Orte and reloads it, and year changes are also
' saved to the registry. Orte returns the places the user has checked.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports System.ComponentModel

Namespace DevEx
Public Class FFHLRT_Analysis_2

    ''' <summary>
    ''' Stays Nothing until a non-Nothing value is assigned to Application; CheckCombo does nothing
    ''' while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData runs, so the year ValueChanged handlers neither save settings nor
    ''' reload the list while the combos are being filled.
    ''' </summary>
    Private _IsLoading As Boolean = False
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)

            ' Assigning Nothing is ignored, so the previously set application and images stay in
            ' place.
            If value Is Nothing Then Exit Property

            _App = value

            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.CheckBox)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.DefaultBox)

            List_Orte.Application = _App
            ' Passes the current mode on, so a mode set before the application still reaches the
            ' list.
            List_Orte.Mode = _Mode

        End Set
    End Property

    Public Property Mode As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHMode)
            _Mode = value
            List_Orte.Mode = _Mode
            ' Unlike the Application setter, changing the mode reloads the list at once.
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property StartJahr As Integer
        Get
            ' Returns 0 rather than throwing when the combo is empty or holds non-numeric text.
            If clsGlobalFunctions.IsNumber(cboStartJahr.Value) Then
                Return CInt(cboStartJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(Value As Integer)
            ' Values of 1752 or below are ignored and leave the combo unchanged.
            If Value > 1752 Then cboStartJahr.Value = CStr(Value)
        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(cboEndJahr.Value) Then
                Return CInt(cboEndJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(Value As Integer)
            If Value > 1752 Then cboEndJahr.Value = CStr(Value)
        End Set
    End Property

    Public ReadOnly Property ID_LRT As Integer
        Get
            If IsNumeric(txtLRT.Value) = False Then Return 0
            Return CInt(txtLRT.Value)
        End Get
    End Property

    Public ReadOnly Property Orte As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

    Public Sub LoadData()
        Dim idx As Integer
        Dim iStartJahr As Integer
        Dim iEndJahr As Integer
        Dim iSelected As Integer

        _IsLoading = True

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        ' Rebuilds or refreshes the LRT drop-down and puts the current LRT ID back into it, or "0"
        ' if none was chosen.
        CheckCombo(txtLRT, CStr(ID_LRT))

        List_Orte.Application = _App
        List_Orte.ReloadData()

        'fülle die Jahre
        For idx = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

            ' Each item's value is the period's end year, and its text adds one to both bounds: a
            ' period from 2013 to 2018 is stored as 2018 and shown as "2014 - 2019".
            iStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(idx) 'zum Periodenbeginn
            iEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(idx) 'zum Periodenende

            cboStartJahr.AddItem(iEndJahr, CStr(iStartJahr + 1) & " - " & CStr(iEndJahr + 1), "", Nothing)
            cboEndJahr.AddItem(iEndJahr, CStr(iStartJahr + 1) & " - " & CStr(iEndJahr + 1), "", Nothing)

            ' Remembers the end year of the period that contains the current year; if no period
            ' from 3 onward contains it, iSelected stays 0.
            If iStartJahr <= Year(Now) AndAlso iEndJahr >= Year(Now) Then
                iSelected = iEndJahr
            End If

        Next idx

        ' The saved years default to the current period's end year when the registry has no entry
        ' yet.
        iStartJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Startjahr", CStr(iSelected)))
        iEndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Endjahr", CStr(iSelected)))

        cboStartJahr.Value = CStr(iStartJahr)
        cboEndJahr.Value = CStr(iEndJahr)

        ' Sets List_Orte directly, because the handlers that normally do this are held back by
        ' _IsLoading.
        List_Orte.EndJahr = CInt(cboEndJahr.Value)
        List_Orte.StartJahr = CInt(cboStartJahr.Value)

        _IsLoading = False

        ' Passes the chosen LRT to the list and reloads it, but only for a positive ID.
        If ID_LRT > 0 Then txtLRT_ValueChanged(txtLRT)

    End Sub

    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim liVisible As New List(Of String)
        Dim sDisplay As String = ""
        Dim sSQL As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Exit Sub
        If Control Is txtLRT Then
            sDisplay = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"

            ' Builds a new data table when none exists or the FFHLRT dataset is no longer cached.
            ' Otherwise it reuses the table and only resets its columns and values.
            If (txtLRT.DataTable Is Nothing) Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) = False Then
                liVisible.Clear()
                liVisible.Add(sDisplay)

                sWhere = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list leaves sWhere empty, so the drop-down then shows every LRT
                ' without a filter.
                If sWhere.Trim <> "" Then sWhere = "ID_LRT IN (" & sWhere & ")"
                With txtLRT
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, sWhere, ""), sDisplay, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), liVisible)
                End With
            Else
                liVisible.Clear()
                liVisible.Add(sDisplay)
                txtLRT.VisibleColumns = liVisible
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            If txtLRT.DisplayMember <> sDisplay Then txtLRT.DisplayMember = sDisplay
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue

            End With

        End If

    End Sub

    'EndJahr
    '-------
    Private Sub txtEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged

        If _IsLoading Then Exit Sub
        If clsGlobalFunctions.IsNumber(cboEndJahr.Value) Then
            ' Saves the year only when the value is numeric, so the next LoadData can restore it.
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Endjahr", cboEndJahr.Value)
            List_Orte.EndJahr = CInt(cboEndJahr.Value)
            List_Orte.ReloadData()
        End If

    End Sub

    'StartJahr
    '---------
    Private Sub txtStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged

        If _IsLoading Then Exit Sub

        If clsGlobalFunctions.IsNumber(cboStartJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Startjahr", cboStartJahr.Value)
            List_Orte.StartJahr = CInt(cboStartJahr.Value)
            List_Orte.ReloadData()
        End If

    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    ''' <summary>
    ''' Friend so LoadData can call it directly. It does not check _IsLoading, so every LRT change
    ''' reloads the list.
    ''' </summary>
    Friend Sub txtLRT_ValueChanged(Sender As Object) Handles txtLRT.ValueChanged

        List_Orte.FFH_IDLRT = ID_LRT
        List_Orte.ReloadData()

    End Sub

End Class
End Namespace
