' A user control for choosing a species and a period. LoadData fills the period combo from period
' numbers supplied by the application's functions, starting at period 3. It preselects the period
' containing the current year, unless a value saved in the registry overrides it. It then binds
' the species filter box through CheckCombo. Later period changes are saved back to the registry,
' except while LoadData runs, which the _IsLoading flag guards. Application must be set before
' LoadData, because LoadData uses _App without checking it.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions

Public Class FFH_Analysis_8
    Inherits System.Windows.Forms.UserControl

    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
#Region "Properties"
    <System.ComponentModel.Browsable(False)>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Assigning Nothing is ignored, so an application already set is kept.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property
    Public Property Jahr As Integer
        Get
            ' Yields 0 when the combo holds no numeric value.
            If IsNumber(cboJahr.Value) Then Return CInt(cboJahr.Value)
            Return 0
        End Get
        Set(value As Integer)
            ' Years of 1752 or less leave the combo unchanged.
            If value > 1752 Then cboJahr.Value = value
        End Set
    End Property
    Public ReadOnly Property ID_Art As Integer
        Get
            If IsNumeric(txtArt.Value) Then Return CInt(txtArt.Value)
            Return 0
        End Get
    End Property
#End Region

    Public Sub LoadData()

        _IsLoading = True
        ' The current ID_Art goes in as text, so a chosen species is kept across reloads; 0 means
        ' no selection.
        CheckCombo(txtArt, ID_Art)
        Dim iStd As Integer
        Dim iStartJahr As Integer
        Dim iEndJahr As Integer
        Dim iPeriods As Integer
        iPeriods = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i = 3 To iPeriods
            iStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            ' The stored value is the end year, while the label shows both years plus one: start
            ' 2012 and end 2018 give value 2018 and the text "2013 - 2019".
            cboJahr.AddItem(iEndJahr, (iStartJahr + 1) & " - " & (iEndJahr + 1), "", Nothing)
            ' iStd stays 0 if no period covers the current year; a later matching period
            ' overwrites an earlier one.
            If iStartJahr <= Year(Now) And iEndJahr >= Year(Now) Then iStd = iEndJahr
        Next
        ' A saved setting wins; iStd serves only as the default when none is stored.
        iEndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_8_Jahr", iStd))
        cboJahr.Value = iEndJahr
        _IsLoading = False

    End Sub
    ''' <summary>
    ''' Only txtArt is handled; any other control leaves this method without effect.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)

        Dim lRows As New List(Of String)
        Dim sDisplay As String = ""
        Dim sValue2 As String = ""
        Dim sDataFilter As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            sDisplay = "Art_User_Display"
            If sValue.Trim = "" Then sValue = "0"
            ' The data table is rebuilt when missing or when the species dataset is not cached;
            ' otherwise only the values of the existing table are cleared.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                lRows.Clear()
                lRows.Add(sDisplay)
                sDataFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' The ID list becomes a row filter only when it is non-empty.
                If sDataFilter.Trim <> "" Then sDataFilter = $"ID_Art IN ({sDataFilter})"
                With txtArt
                    .Type = FilterTextBox.eType.Normal
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True,
                                                                          0, ID_AddIn:=BaseClasses.clsEnums.eAddInType.Unbekannt, RowFilterExtended:=sDataFilter,
                                                                          EmptyText:="- Alle Arten -"),
                              sDisplay,
                              _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), lRows)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                lRows.Clear()
                lRows.Add(sDisplay)
                txtArt.VisibleColumns = lRows
                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If
            If Not txtArt.DisplayMember = sDisplay Then txtArt.DisplayMember = sDisplay
            Dim TxtBoxArt As FilterTextBox = txtArt
            With TxtBoxArt
                If .MustRefresh Then .Refresh()
                ' The value is assigned last, after the display member and any refresh are in
                ' place.
                .Value = sValue
            End With
        End If

    End Sub
    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged

        ' This stops LoadData's own assignments from being written back as a user choice.
        If _IsLoading Then Exit Sub

        If IsNumber(cboJahr.Value) Then _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_8_Jahr", cboJahr.Value)

    End Sub
End Class
