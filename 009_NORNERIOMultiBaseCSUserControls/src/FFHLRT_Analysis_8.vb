' A user control for choosing an LRT entry and a data-period year for an FFH analysis. Application
' must be set before LoadData is called. LoadData refreshes the FFHLRT combo dataset, fills the
' LRT drop-down through CheckCombo, and adds one year-range entry for each data period from period
' 3 up to the period of the current year. It then restores the last chosen year from the registry.
' The _IsLoading flag keeps the year change handler from saving while LoadData runs, so only user
' changes are stored.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class FFHLRT_Analysis_8
    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value is ignored and the previous application is kept.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            ' An empty or non-numeric selection yields 0.
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Years of 1752 or earlier are ignored and leave the combo unchanged.
            If value > 1752 Then
                cboJahr.Value = CStr(value)
            End If
        End Set
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            If Not IsNumeric(txtLRT.Value) Then Return 0
            Return CInt(txtLRT.Value)
        End Get
    End Property

    Public Sub LoadData()
        Dim lStartYear As Integer
        Dim lEndYear As Integer
        Dim lJahr As Integer = 0
        Dim period As Integer
        Dim lValue As Integer

        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' Re-selects the current LRT value after the dataset refresh.
        CheckCombo(txtLRT, CStr(ID_LRT))

        For period = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            lStartYear = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(period)
            lEndYear = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(period)
            ' The item value is the end year, and both displayed bounds are shifted by one. For
            ' example, start 2006 and end 2012 display as "2007 - 2013", because + binds tighter
            ' than &.
            cboJahr.AddItem(lEndYear, CStr(lStartYear + 1) & " - " & lEndYear + 1, "", Nothing)
            ' The period containing the current calendar year becomes the default. If no period
            ' matches, lJahr stays 0.
            If lStartYear <= Year(Now) And lEndYear >= Year(Now) Then
                lJahr = lEndYear
            End If
        Next

        ' A stored setting takes precedence, and the computed default is used only as the
        ' fallback.
        lValue = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_8_Jahr", CStr(lJahr)))
        cboJahr.Value = CStr(lValue)

        _IsLoading = False
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim colValue As New List(Of String)
        Dim strColDisplayMember As String = ""
        Dim sDataFilter As String = ""
        Dim strColValueMember As String = ""

        If _App Is Nothing Then Exit Sub

        ' Combo fuellen
        If Control Is txtLRT Then
            strColDisplayMember = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"
            ' The table is rebuilt when none is attached or the FFHLRT dataset is no longer
            ' cached. Otherwise only its values are cleared.
            If (txtLRT.DataTable Is Nothing Or _
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)) Then

                ' Combo fuellen
                colValue.Clear() : colValue.Add(strColDisplayMember)
                sDataFilter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)

                ' An empty ID list leaves the filter empty, so the table is not restricted.
                If sDataFilter.Trim <> "" Then
                    sDataFilter = "ID_LRT IN (" & sDataFilter & ")"
                End If
                With txtLRT
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable( _
                                     clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, , _
                                     sDataFilter, "- Alle LRT-Typen -"), _
                                  strColDisplayMember, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember( _
                                    clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), colValue)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else ' Elemente vorhanden
                colValue.Clear() : colValue.Add(strColDisplayMember)
                txtLRT.VisibleColumns = colValue
                With txtLRT
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, _
                                        clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If
            If txtLRT.DisplayMember <> strColDisplayMember Then txtLRT.DisplayMember = strColDisplayMember
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub

    ''' <summary>
    ''' Jahr speichern
    ''' </summary>
    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Changes made during loading are not written back to the registry.
        If _IsLoading Then Return
        ' Only numeric selections are saved.
        If IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_8_Jahr", cboJahr.Value)
        End If
    End Sub

End Class
