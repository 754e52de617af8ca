' Provides filter choices for an FFH habitat-type analysis: a habitat type drop-down, a reporting
' period keyed by its end year, and a scope of either all federal states or the selected one.
' LoadData must run after Application is set, because it reads data sets, period bounds and the
' stored year through that object. While LoadData fills the controls, _IsLoading blocks the year
' change handler. As a result, only later changes to the year are written to the registry under
' FFHLRT_Analysis_10_Jahr.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.BaseClasses.clsGlobalStrings
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.PropertyGrid

Public Class FFHLRT_Analysis_10

    ''' <summary>
    ''' Set through Application, whose setter ignores Nothing, so an object once assigned is never
    ''' cleared there.
    ''' </summary>
    Private _App As clsApplication = Nothing

    Private _IsLoading As Boolean = False

#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As clsApplication)
            If value Is Nothing Then Exit Property

            Me._App = value
        End Set
    End Property

    Public Property Jahr() As Integer
        Get
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Years of 1752 or below are ignored and leave the current selection unchanged.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property Bundesland() As eBundeslaender
        Get
            ' Selection 0 (all states) yields the enum default. Any other selection returns the
            ' state from the application options, not a value taken from the combo.
            If cboBundesland.Value = 0 Then
                Return Nothing
            Else
                Return Application.Optionen.Options.Bundesland
            End If
        End Get
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' A non-numeric or empty entry is reported as 0.
            If Not IsNumeric(txtLRT.Value) Then Return 0

            Return CInt(txtLRT.Value)
        End Get
    End Property

#End Region

#Region "Methods"

    Public Sub LoadData()
        Dim i As Integer
        Dim iStart As Integer
        Dim iEnd As Integer
        Dim iCurrentEnd As Integer
        Dim iCurrentDataPeriod As Integer

        _IsLoading = True

        ' Lebensraumtypen
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' Passes the current selection back in, so a chosen habitat type is reapplied after the
        ' data set refresh.
        CheckCombo(txtLRT, CStr(ID_LRT))

        ' Jahre
        iCurrentDataPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Periods run from number 3 up to the period containing the current year. Each item stores
        ' the period end year as its value but shows both bounds plus one. For example, start 2012
        ' and end 2018 give the label "2013 - 2019" with value 2018.
        For i = 3 To iCurrentDataPeriod
            iStart = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iEnd = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboJahr.AddItem(iEnd, CStr(iStart + 1) & " - " & CStr(iEnd + 1), "", Nothing)
            ' iCurrentEnd stays 0 if no listed period spans the current year.
            If iStart <= Year(Now) And iEnd >= Year(Now) Then iCurrentEnd = iEnd
        Next i

        ' A saved year takes precedence, and the current period end is only the default when
        ' nothing is stored. The stored text is converted with CInt.
        iEnd = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_10_Jahr", CStr(iCurrentEnd)))
        cboJahr.Value = CStr(iEnd)

        ' Bundesländer
        cboBundesland.Clear()
        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)
        ' Starts on the selected state rather than all states.
        cboBundesland.Value = 1

        _IsLoading = False
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, _
                       ByVal sValue As String)
        Dim oSelCols As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sValueMember As String = ""
        Dim sFilter As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            sDisplayMember = "Bezeichnung"
            ' Blank input is treated as "0".
            If sValue.Trim = "" Then sValue = "0"
            ' The table is built only when none exists or the data set is not in the cache.
            ' Otherwise the existing table is kept and only its values are cleared.
            If txtLRT.DataTable Is Nothing Or _
                Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                oSelCols.Clear()
                oSelCols.Add(sDisplayMember)
                sFilter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list leaves the filter empty instead of producing an empty IN
                ' clause.
                If sFilter.Trim <> "" Then sFilter = "ID_LRT IN (" & sFilter & ")"
                With txtLRT
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, _
                            AddEmptyText:=True, _
                            ID_Kategorie:=0, _
                            ID_AddIn:=clsEnums.eAddInType.Unbekannt, _
                            RowFilterExtended:=sFilter, _
                            EmptyText:="- Alle LRT-Typen -"), _
                          DisplayMember:=sDisplayMember, _
                          ValueMember:=CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), _
                          VisibleColumns:=oSelCols)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                oSelCols.Clear()
                oSelCols.Add(sDisplayMember)
                txtLRT.VisibleColumns = oSelCols
                With txtLRT
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If
            If txtLRT.DisplayMember <> sDisplayMember Then
                txtLRT.DisplayMember = sDisplayMember
            End If
            With txtLRT
                ' Refreshes only when the control reports it is needed, before the value is
                ' assigned.
                If .MustRefresh Then
                    .Refresh()
                End If
                .Value = sValue
            End With
        End If
    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub

        ' Non-numeric values are not saved, so the registry keeps the last numeric year.
        If IsNumber(cboJahr.Value) Then _
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_10_Jahr", cboJahr.Value)
    End Sub

    Private Sub txtJahr_ValueChanged(ByVal Sender As Object)
    End Sub

#End Region

End Class
