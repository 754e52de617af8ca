' A user control for choosing which LRT entry to summarize, along with a mode and a time period,
' for a later summary. Assigning Application runs a one-time setup that fills the LRT drop-down
' from the application's combo datasets, builds the period list and fills the mode list. Clicking
' the start button raises DoSummary with no arguments, so handlers read Mode, ID_LRT and Jahr from
' the control.
Option Strict On
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses


Namespace DevEx
''' <summary>
''' UserControl, legt LRT fest, welcher zusammengefasst werden soll. Jahr und Art
''' </summary>
Public Class FFHLRT_Summary_Selector

#Region "Constants"

    Private Const cRegistryName As String = "UserControls.FFHLRT_Summary_Selector"

#End Region

#Region "Fields"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Prevents InitControl from rebuilding the lists when Application is assigned again. It is set
    ''' only after both fill steps finish, so a failed setup is retried on the next assignment.
    ''' </summary>
    Private _IsInit As Boolean = False

#End Region

#Region "Events"


    Public Event DoSummary()

#End Region

#Region "Properties"

    Public ReadOnly Property Mode() As clsEnums.eFFHMode
        Get
            ' Falls back to monitoring whenever the selected value is not numeric or does not
            ' equal the management value.
            If clsGlobalFunctions.IsNumber(cboModus.Value) AndAlso CInt(cboModus.Value) = clsEnums.eFFHMode.FFHManagement Then
                Return clsEnums.eFFHMode.FFHManagement
            Else
                Return clsEnums.eFFHMode.FFHMonitoring
            End If
        End Get
    End Property

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Assigning Nothing is ignored, which keeps the previous application and skips
            ' initialization.
            If value Is Nothing Then Exit Property
            _App = value
            InitControl()
        End Set
    End Property

    Public Property ID_LRT As Integer
        Get
            ' Returns 0 for an empty or non-numeric value in the text box.
            If clsGlobalFunctions.IsNumber(txtLRT.Value) Then Return CType(txtLRT.Value, Integer)
            Return 0
        End Get
        Set(ByVal value As Integer)
            txtLRT.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property Jahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(cboJahr.Value) Then Return CType(cboJahr.Value, Integer)
            ' Period entries store "ZR" plus the end year, so "ZR2018" yields 2018. The "- keine
            ' Auswahl -" entry has value 0 and returns 0 through the first check.
            If clsGlobalFunctions.IsNumber(cboJahr.Value.ToString.Replace("ZR", "")) Then Return CType(cboJahr.Value.ToString.Replace("ZR", ""), Integer)
            Return 0
        End Get
    End Property

#End Region

#Region "Methods / Functions"

    Private Sub InitControl()
        If _IsInit = True Then Exit Sub
        If _App Is Nothing Then Exit Sub

        RefreshCombos()
        ModusFuellen()

        _IsInit = True
    End Sub

    Private Sub ModusFuellen()
        With cboModus
            .Clear()
            .IsSorted = False
            .AddItem(1, "FFH-Monitoring")
            .AddItem(2, "FFH-Managementplanung")
            .Value = CStr(clsEnums.eFFHMode.FFHMonitoring)
        End With
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim List As New List(Of String)
        Dim sCaption As String = ""

        ' Only txtLRT is handled, and any other control passed in is left unchanged.
        If Control Is txtLRT Then
            sCaption = CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT))

            If sValue.Trim = "" Then sValue = "0"

            ' Rebuilds the drop-down table when none is loaded or the dataset is no longer cached.
            ' Otherwise it reuses the loaded table and only resets its columns and values.
            If txtLRT.DataTable Is Nothing OrElse Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                List.Clear()
                List.Add(sCaption)
                With txtLRT
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True), _
                                  sCaption, _
                                  CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), List)
                End With
            Else
                List.Clear()
                List.Add(sCaption)
                txtLRT.VisibleColumns = List
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If
            If txtLRT.DisplayMember <> sCaption Then txtLRT.DisplayMember = sCaption
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub

    Public Sub RefreshCombos()
        Dim lngJahrAnf As Integer = 0
        Dim lngJahrEnd As Integer = 0
        Dim lngPC As Integer = 0

        ' Passes the current ID_LRT back in, so a refresh keeps the chosen LRT entry.
        CheckCombo(txtLRT, CStr(ID_LRT))

        With cboJahr
            .Clear()
            .IsSorted = False
            .AddItem(0, "- keine Auswahl -")

            ' Adds one entry for each period from 3 up to the current year's period number, and
            ' adds none if that number is below 3. For example, a period running from 2012 to 2018
            ' is shown as "2013 bis 2019" with the value "ZR2018".
            For lngPC = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
                lngJahrAnf = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(lngPC)
                lngJahrEnd = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(lngPC)
                .AddItem("ZR" & lngJahrEnd, lngJahrAnf + 1 & " bis " & lngJahrEnd + 1)
            Next lngPC
            ' Each refresh resets the period choice to no selection.
            .Value = CStr(0)
        End With

    End Sub

    Public Sub CloseCombos()
        txtLRT.ClosePopup(False)

    End Sub

#End Region

#Region "Control Events"

    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStart.Click
        ' Listeners must read the selection from the properties because the event carries no data.
        RaiseEvent DoSummary()
    End Sub

#End Region

End Class
End Namespace
