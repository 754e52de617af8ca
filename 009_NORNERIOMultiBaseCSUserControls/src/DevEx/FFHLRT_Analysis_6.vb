' Fills a year combo box with data periods and keeps the user's choice across sessions. LoadData
' lists periods 3 up to the current year's period and selects the stored or current one, while the
' change handler saves later numeric choices to the registry. Application must be set before
' LoadData, and the loading flag stops the load's own change from being saved.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class FFHLRT_Analysis_6
    ' Members
    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False

#Region "Initialization"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen nach dem InitializeComponent()-Aufruf hinzufügen.

    End Sub
#End Region

#Region "Properties"
    Public Property Application As clsApplication
        Get
            Return Me._App
        End Get
        Set(ByVal value As clsApplication)
            ' A Nothing value keeps the previous application.
            If value Is Nothing Then Exit Property
            Me._App = value
        End Set
    End Property
    Public Property Jahr As Integer
        Get
            ' Returns 0 when the combo holds no numeric value.
            If clsGlobalFunctions.IsNumber(Me.cboJahr.Value) = True Then Return CInt(Me.cboJahr.Value) Else Return 0
        End Get
        Set(ByVal value As Integer)
            If value > 1752 Then Me.cboJahr.Value = CStr(value)
        End Set
    End Property
#End Region

#Region "Public Functions"
    Public Sub LoadData()
        Dim startJahr, endJahr As Integer
        Dim curPeriod, maxPeriod As Integer
        Dim selectItem, value As Integer

        Me._IsLoading = True

        'Get current data period
        maxPeriod = Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)

        'Load dynamic items
        For curPeriod = 3 To maxPeriod
            startJahr = Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(curPeriod)
            endJahr = Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(curPeriod)
            ' The item value is the end year, and the text shifts both years by one, so start 2012
            ' and end 2017 show "2013 - 2018" with value 2017.
            Me.cboJahr.AddItem(endJahr, CStr(startJahr + 1) & " - " & CStr(endJahr + 1), "", Nothing)
            ' If no period covers the current year, selectItem stays 0 and becomes the registry
            ' default.
            If startJahr <= Year(Now) And endJahr >= Year(Now) Then selectItem = endJahr
        Next curPeriod

        'Fetch last known data from registry
        value = CInt(Me._App.NetObjects.Registry.Get34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_6_Jahr", CStr(selectItem)))
        Me.cboJahr.Value = CStr(value)

        ' ACTIONS - RESET
        Me._IsLoading = False
    End Sub
#End Region

#Region "Private Functions"

#End Region

#Region "Event-Handlers"
    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Skips the value change made during LoadData.
        If Me._IsLoading = True Then
            Exit Sub
        End If

        'Save data to registry
        If clsGlobalFunctions.IsNumber(Me.cboJahr.Value) = True Then Me._App.NetObjects.Registry.Save34uAppSetting(Me._App.Version.AppTitle, "FFHLRT_Analysis_6_Jahr", Me.cboJahr.Value)
    End Sub

#End Region
End Class
End Namespace
