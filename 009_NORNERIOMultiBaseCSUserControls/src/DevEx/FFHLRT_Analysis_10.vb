' Provides the filter choices for an FFH LRT analysis: a reporting period, either all Bundesländer
' or the application's selected one, and an LRT entry from a drop-down. LoadData needs Application
' to be set first. It fills the LRT list through CheckCombo, builds the period list and restores
' the last chosen period from the registry. Callers read the choices back through Jahr, Bundesland
' and ID_LRT, and each of them falls back to 0.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Dialogs
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports NetTopologySuite.Features
Imports NetTopologySuite.Geometries

Namespace DevEx
Public Class FFHLRT_Analysis_10
    Inherits Standard.Controls.DevEx.ctlBase
    Private _App As BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Set while LoadData runs, so the cboJahr changes that LoadData causes are not written to the
    ''' registry.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, so an application that has been assigned cannot be
            ' cleared.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            ' Returns 0 when the combo holds no numeric value, for example before LoadData has
            ' filled it.
            If IsNumber(cboJahr.Value) Then
                Jahr = CInt(cboJahr.Value)
            Else
                Jahr = 0
            End If
        End Get
        Set(ByVal value As Integer)
            ' Years of 1752 or earlier are ignored and leave the selection unchanged.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            ' Value 0 is the "alle Bundesländer" item and is reported as 0; any other choice gives
            ' the Bundesland of the application's system.
            If cboBundesland.Value = 0 Then
                Return 0
            Else
                Return Application.System.Bundesland
            End If
        End Get
    End Property

    Public ReadOnly Property ID_LRT As Integer
        Get
            If Not IsNumeric(txtLRT.Value) Then
                Return 0
            Else
                Return CInt(txtLRT.Value)
            End If
        End Get
    End Property

    'Load combo-box data from DB 
    Public Sub LoadData()
        _IsLoading = True
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        ' Re-applies the current LRT selection after the dataset refresh; an empty or non-numeric
        ' value becomes 0.
        CheckCombo(txtLRT, CStr(ID_LRT))

        Dim lJahrHome As Integer
        Dim lPeriodStart As Integer
        Dim lPeriodEnd As Integer
        Dim lPeriodsAktuell As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        ' Each item's value is the period's end year, and its label shows both years plus one: a
        ' period reported as 2012 to 2018 is stored as 2018 and shown as "2013 - 2019".
        For i = 3 To lPeriodsAktuell
            lPeriodStart = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            lPeriodEnd = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboJahr.AddItem(lPeriodEnd, String.Concat(CStr(lPeriodStart + 1), " - ", CStr(lPeriodEnd + 1)), "", Nothing)
            ' The unshifted range is tested, so a current year of 2016 in 2012 to 2018 gives a
            ' home year of 2018; if no period matches, it stays 0.
            If lPeriodStart <= Year(Now) And lPeriodEnd >= Year(Now) Then lJahrHome = lPeriodEnd
        Next

        ' Restores the period saved by the year handler and defaults to the home year.
        lPeriodEnd = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_10_Jahr", CStr(lJahrHome)))
        cboJahr.Value = CStr(lPeriodEnd)

        cboBundesland.Clear()
        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)
        cboBundesland.Value = CStr(1)

        _IsLoading = False

    End Sub

    ''' <summary>
    ''' Only txtLRT is handled; any other control, and every call made before the application is
    ''' set, does nothing.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim alDummy As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sValueMember As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Exit Sub

        '---------------------------------------------
        'LRT
        '---------------------------------------------
        If Control Is txtLRT Then
            sDisplayMember = "Bezeichnung"
            If sValue.Trim = "" Then sValue = "0"
            ' The LRT table is rebuilt when none exists or the dataset is no longer cached,
            ' filtered to the IDs returned for the application and headed by an all-types entry;
            ' otherwise the existing table only has its values cleared.
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                alDummy.Clear()
                alDummy.Add(sDisplayMember)
                sWhere = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)
                ' An empty ID list leaves the filter empty instead of producing an empty IN
                ' clause.
                If sWhere.Trim <> "" Then sWhere = "ID_LRT IN (" & sWhere & ")"
                With txtLRT
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, sWhere, "- Alle LRT-Typen -"), sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), alDummy)
                End With
            Else
                alDummy.Clear()
                alDummy.Add(sDisplayMember)
                txtLRT.VisibleColumns = alDummy
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            If txtLRT.DisplayMember <> sDisplayMember Then txtLRT.DisplayMember = sDisplayMember
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Changes made during LoadData are skipped, so loading cannot overwrite the stored period.
        If _IsLoading Then Exit Sub

        If IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_10_Jahr", cboJahr.Value)
        End If
    End Sub

    Private Sub txtJahr_ValueChanged(ByVal Sender As Object)
    End Sub

End Class
End Namespace
