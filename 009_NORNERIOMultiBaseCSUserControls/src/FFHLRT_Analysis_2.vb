' A user control for choosing an FFH habitat type (LRT), a start and end period and a checked list
' of places, and for handing those choices to List_Orte. Application must be set before LoadData,
' because LoadData and CheckCombo read services from _App. LoadData fills the LRT box and the two
' period combos, then restores the saved years from registry settings. Later year changes are
' saved back and passed to List_Orte, which is reloaded. _IsLoading stops the year handlers from
' saving and reloading while LoadData sets values.
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class FFHLRT_Analysis_2
#Region "Private member"
    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
    Private _Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring
#End Region
#Region "Public Properties"
    Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As BaseClasses.clsApplication)
            ' Nothing is ignored, so the previously set application stays in place.
            If value Is Nothing Then Exit Property
            _App = value

            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Merkmal_grün)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.Merkmal_grau)

            List_Orte.Application = _App
            ' Passes the current mode on without a reload; reloading is left to LoadData.
            List_Orte.Mode = _Mode
        End Set
    End Property

    Public Property Mode As BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(ByVal Mode As BaseClasses.clsEnums.eFFHMode)
            _Mode = Mode
            List_Orte.Mode = _Mode
            ' Changing the mode reloads the place list at once.
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property StartJahr() As Integer
        Get
            If IsNumber(cboStartJahr.Value) Then
                Return CInt(cboStartJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal Jahr As Integer)
            ' Years of 1752 or earlier are ignored, so setting 0 leaves the combo unchanged.
            If Jahr > 1752 Then cboStartJahr.Value = CStr(Jahr)
        End Set
    End Property
    Public Property EndJahr() As Integer
        Get
            If IsNumber(cboEndJahr.Value) Then
                Return CInt(cboEndJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal Jahr As Integer)
            If Jahr > 1752 Then cboEndJahr.Value = CStr(Jahr)
        End Set
    End Property
    ReadOnly Property ID_LRT() As Integer
        Get
            ' Returns 0 when the box holds no numeric value, so callers can test for greater than
            ' 0.
            Return If(IsNumeric(txtLRT.Value), CInt(txtLRT.Value), 0)
        End Get
    End Property
    ReadOnly Property Orte() As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property
#End Region
#Region "Public Methods"
    Public Sub LoadData()
        Dim sJahr As Integer, bJahr As Integer, aJahr As Integer
        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        ' Rebuilds the LRT box and writes the current selection back into it, so a chosen LRT
        ' survives a reload.
        CheckCombo(txtLRT, CStr(ID_LRT))

        With List_Orte
            .Application = _App
            .ReloadData()
        End With

        ' Anzahl der Perioden ermitteln:
        Dim iPeriodAnz As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Periods start at number 3. Each combo item's value is the period's end year, and its
        ' text shows both years plus one; a period from 2012 to 2017 gives value 2017 and text
        ' "2013 - 2018".
        For iPeriodNr As Integer = 3 To iPeriodAnz
            sJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iPeriodNr)
            bJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(iPeriodNr)
            cboStartJahr.AddItem(bJahr, CStr(sJahr + 1) & " - " & CStr(bJahr + 1), "", Nothing)
            cboEndJahr.AddItem(bJahr, CStr(sJahr + 1) & " - " & CStr(bJahr + 1), "", Nothing)

            ' Zeitraum von bis ermitteln, in dem die aktuell Zeit drinsteht:
            If sJahr <= Year(Now) AndAlso Not bJahr < Year(Now) Then aJahr = bJahr
        Next

        ' The period found above is only the default for a saved setting, and the saved string is
        ' converted with CInt.
        sJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Startjahr", CStr(aJahr)))
        bJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Endjahr", CStr(aJahr)))
        cboStartJahr.Value = CStr(sJahr)
        cboEndJahr.Value = CStr(bJahr)
        ' The year handlers exit early while _IsLoading is set, so List_Orte gets the restored
        ' years here.
        List_Orte.EndJahr = CInt(cboEndJahr.Value)
        List_Orte.StartJahr = CInt(cboStartJahr.Value)
        _IsLoading = False
        ' Pushes an already selected LRT into the place list once loading has finished.
        If ID_LRT > 0 Then txtLRT_ValueChanged(txtLRT)

    End Sub
#End Region
#Region "Private Methods"
    Private Sub CheckCombo(ByVal [Control] As Object, ByVal sValue As String)
        Dim DatasetColumns = New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sTblFilter As String = ""
        Dim sDataFilter As String = ""

        If _App Is Nothing Then Exit Sub

        If [Control] Is txtLRT Then
            sDisplayMember = "Bezeichnung"
            ' A blank value is replaced by "0".
            If sValue.Trim = "" Then sValue = "0"

            ' The table is rebuilt when the box has none or the LRT dataset is not cached. The IN
            ' filter limits rows to the IDs that GetFFHIDsLRTInSQL returns, and an empty result
            ' leaves the table unfiltered.
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                DatasetColumns.Clear()
                DatasetColumns.Add(sDisplayMember)
                sTblFilter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                If sTblFilter.Trim <> "" Then sTblFilter = "ID_LRT IN (" & sTblFilter & ")"
                With txtLRT
                    .Type = Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, sTblFilter, ""),
                                  sDisplayMember, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), DatasetColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' Otherwise the existing table is reused and only its values are cleared.
                DatasetColumns.Clear()
                DatasetColumns.Add(sDisplayMember)
                txtLRT.VisibleColumns = DatasetColumns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If
            If txtLRT.DisplayMember <> sDisplayMember Then txtLRT.DisplayMember = sDisplayMember
            With txtLRT
                ' A refresh runs only when the box reports that it needs one, before the value is
                ' set.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region
#Region "Events Handling for the Controls"

    'Tritt ein, wenn auf das Endjahr umgestellt wird
    Private Sub txtEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If IsNumber(cboEndJahr.Value) Then
            ' Stores the combo value, which is the period end year, under the same key that
            ' LoadData reads.
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFHLRT_Analysis_2_Endjahr", cboEndJahr.Value)
            List_Orte.EndJahr = CInt(cboEndJahr.Value)
            List_Orte.ReloadData()
        End If

    End Sub

    'Tritt ein, wenn auf das Startjahr umgestellt wird
    Private Sub txtStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If IsNumber(cboStartJahr.Value) Then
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

#End Region

    Private Sub txtLRT_ValueChanged(Sender As Object) Handles txtLRT.ValueChanged
        ' Every LRT change passes the ID, 0 when nothing numeric is selected, to the place list
        ' and reloads it.
        List_Orte.FFH_IDLRT = ID_LRT
        List_Orte.ReloadData()
    End Sub
End Class
