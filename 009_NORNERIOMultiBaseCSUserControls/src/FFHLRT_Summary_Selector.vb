' Lets the user pick an LRT entry, a data period and a management or monitoring mode, and raises
' DoSummary when the start button is clicked. Setting Application stores the application object
' and, on the first non-null assignment, fills both selectors through RefreshCombos. The LRT box
' is filled by CheckCombo from the application's cached combo datasets. Each period entry in the
' year combo stores "ZR" plus its end year, which Jahr turns back into a number.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Partial Class FFHLRT_Summary_Selector

    'Const
    Private Const cRegistryName As String = "UserControls.FFHLRT_Summary_Selector"

    'Fields
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Makes InitControl fill the selectors only once, however often Application is set.
    ''' </summary>
    Private _IsInit As Boolean = False

    'Public Events 
    Public Event DoSummary()

    'Public Properties
    Public ReadOnly Property Mode() As clsEnums.eFFHMode
        Get
            ' Reports monitoring whenever the management option is not checked.
            If optFFHManagementPlanung.Checked Then
                Mode = clsEnums.eFFHMode.FFHManagement
            Else
                Mode = clsEnums.eFFHMode.FFHMonitoring
            End If
        End Get
    End Property

    Public Property Application() As clsApplication
        Set(ByVal value As clsApplication)
            ' A null value is ignored, so the previous application stays and no initialization
            ' runs.
            If IsNothing(value) Then Exit Property
            _App = value
            InitControl()
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property ID_LRT() As Integer
        Set(ByVal value As Integer)
            txtLRT.Value = value
        End Set
        Get
            ' Empty or non-numeric values are read as 0.
            If IsNumber(txtLRT.Value) Then
                ID_LRT = txtLRT.Value
            Else
                ID_LRT = 0
            End If
        End Get
    End Property

    Public ReadOnly Property Jahr() As Integer
        Get
            If IsNumber(cboJahr.Value) Then
                Jahr = cboJahr.Value
            ElseIf IsNumber(cboJahr.Value.ToString.Replace("ZR", "")) Then
                Jahr = cboJahr.Value.ToString.Replace("ZR", "")
            Else
                Jahr = 0
            End If
        End Get
    End Property

    Private Sub InitControl()
        If _IsInit Then Exit Sub
        If IsNothing(_App) Then Exit Sub
        RefreshCombos()
        _IsInit = True
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim List As New List(Of String)
        Dim sList As String = ""
        ' Only txtLRT is handled; any other control passed in is left unchanged.
        If Control Is txtLRT Then
            sList = _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            If sValue.Trim = "" Then sValue = "0"
            ' Loads and configures the table when none is attached or the cache no longer holds
            ' the LRT dataset; otherwise it reuses the attached table and clears its values.
            If txtLRT.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                List.Clear()
                List.Add(sList)
                With txtLRT
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True), sList, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), List)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                List.Clear()
                List.Add(sList)
                txtLRT.VisibleColumns = List
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If
            If txtLRT.DisplayMember <> sList Then txtLRT.DisplayMember = sList
            With txtLRT
                ' Carries out any pending refresh before the value is set again.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    Public Sub RefreshCombos()

        Dim VonJahr As Integer = 0
        Dim BisJahr As Integer = 0

        'LRT
        CheckCombo(txtLRT, ID_LRT)

        'Jahr/Datenbestand
        With cboJahr
            .Clear()
            .IsSorted = False
            .AddItem(0, "- keine Auswahl -", "")
            Dim iMaxPeriod As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            ' Periods are numbered from 3, so nothing is added when the current period number is
            ' below 3.
            For i As Integer = 3 To iMaxPeriod Step 1
                VonJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
                BisJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
                ' The label shifts both years up by one. A period from 10 to 15 shows "11 bis 16"
                ' and stores "ZR15".
                .AddItem("ZR" & BisJahr, VonJahr + 1 & " bis " & BisJahr + 1)
            Next i
            ' Selects the "keine Auswahl" entry, so Jahr reads 0 until the user picks a period.
            .Value = 0
        End With

    End Sub

    Public Sub CloseCombos()
        txtLRT.ClosePopup(False)
    End Sub

    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStart.Click
        ' The event has no arguments, so handlers must read Mode, ID_LRT and Jahr from the
        ' control.
        RaiseEvent DoSummary()
    End Sub

End Class
