' A user control for choosing an FFH species, a data period and a management or monitoring mode.
' Clicking the start button raises DoSummary, and handlers then read the current choices through
' Mode, ID_Art and Jahr. Assigning Application runs a one-time setup that fills the species filter
' box and the period combo through RefreshCombos. Callers can run RefreshCombos again later, and
' the current species choice is kept across refreshes.
Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsTable.Ziel
Imports NORNERIO.MultiBaseCS.UserControls.cls
Imports NORNERIO.Standard.Controls

Public Class FFH_Summary_Selector
    Private Const cRegistryName As String = "UserControls.FFH_Summary_Selector"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsInit As Boolean = False

    Private Const cMenu_ChangeArtDisplayModus As Integer = 100001
    Private Const cMenu_ShowAutor As Integer = 100002

    'EVENTs
    Event DoSummary()

    ''' <summary>
    ''' Management is returned only while its option is checked. Every other state yields
    ''' monitoring.
    ''' </summary>
    Public ReadOnly Property Mode As BaseClasses.clsEnums.eFFHMode
        Get
            If optFFHManagementPlanung.Checked Then
                Return BaseClasses.clsEnums.eFFHMode.FFHManagement
            Else
                Return BaseClasses.clsEnums.eFFHMode.FFHMonitoring
            End If
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, which keeps the previous application and skips
            ' initialisation.
            If value Is Nothing Then Exit Property

            _App = value

            Call InitControl()
        End Set
    End Property

    Public Property ID_Art As Integer
        Get
            ' Returns 0 whenever the filter box holds no numeric value.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then
                Return txtArt.Value
            End If
            Return 0
        End Get
        Set(value As Integer)
            txtArt.Value = value
        End Set
    End Property

    Public ReadOnly Property Jahr As Integer
        Get
            ' The "no selection" entry has key 0 and is returned as is. Period keys look like "ZR"
            ' followed by the end year, so stripping "ZR" gives that year; for example, "ZR2018"
            ' gives 2018. Any other value gives 0.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return cboJahr.Value
            ElseIf Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value.ToString.Replace("ZR", "")) Then
                Return cboJahr.Value.ToString.Replace("ZR", "")
            End If
            Return 0
        End Get
    End Property

    Private Sub InitControl()
        ' Both guards are needed because the combos can only be filled once an application exists.
        ' _IsInit is set only after RefreshCombos succeeds.
        If _IsInit Then Exit Sub
        If _App Is Nothing Then Exit Sub

        Call RefreshCombos()
        _IsInit = True
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim dbColumns As New List(Of String)
        Dim eCombo As BaseClasses.clsComboBoxDatasets.eComboDatasetTyp = Nothing
        Dim sWhere As String = ""
        Dim sDisplayMember = ""

        ' Only the species box is handled, so any other control passed in leaves this method doing
        ' nothing.
        If Control Is txtArt Then
            sDisplayMember = "Art_User_Display"
            ' An empty value becomes "0" so the box always receives a numeric key.
            If sValue.Trim = "" Then sValue = "0"

            ' A fresh data table is attached when the box has none or the species dataset is not
            ' cached. Otherwise the existing table is kept, its visible columns are reset and its
            ' values are cleared.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                dbColumns.Clear()
                dbColumns.Add(sDisplayMember)

                With txtArt
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    Call .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), dbColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                dbColumns.Clear()
                dbColumns.Add(sDisplayMember)
                txtArt.VisibleColumns = dbColumns

                Call _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            If txtArt.DisplayMember <> sDisplayMember Then txtArt.DisplayMember = sDisplayMember

            With txtArt
                ' The box is refreshed before the value is set, so the value is matched against
                ' current data.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub

    Public Sub RefreshCombos()
        Dim sColumns As String = ""
        Dim sJahr_von As Integer = 0
        Dim sJahr_bis As Integer = 0

        ' Passing the current ID_Art restores the previous species after the data is reloaded.
        Call CheckCombo(txtArt, ID_Art)

        With cboJahr
            .Clear()
            .IsSorted = False
            .AddItem(0, "- keine Auswahl -")
        End With

        ' Lists periods from 3 up to the period that contains the current year. If a period ran
        ' from 2012 to 2017, the key would be "ZR2017" and the text "2013 bis 2018".
        For I = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            sJahr_von = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(I)
            sJahr_bis = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(I)
            cboJahr.AddItem("ZR" & sJahr_bis, sJahr_von + 1 & " bis " & sJahr_bis + 1)
        Next

        ' Selects the "no selection" entry after every refresh.
        cboJahr.Value = 0
    End Sub

    Public Sub CloseCombos()
        txtArt.ClosePopup(False)
    End Sub

    Private Sub cmdStart_Click(sender As Object, e As EventArgs) Handles cmdStart.Click
        ' The event carries no data, so handlers read the control's properties instead.
        RaiseEvent DoSummary()
    End Sub
End Class
