' Lets the user pick a species, a reporting period and a state option for an FFH analysis, and
' exposes these choices as properties. The host must assign Application before calling LoadData.
' LoadData fills the species drop-down through CheckCombo, builds the period list, restores the
' last saved period and preselects the state option. _IsLoading is raised during LoadData so the
' cboJahr ValueChanged handler does not save the restored value. Afterwards, each change the user
' makes to the period is saved under the same registry key that LoadData reads.
Imports System.ComponentModel

Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets

Namespace DevEx
Public Class FFH_Analysis_10
    Inherits ctlBase
    Private _App As clsApplication = Nothing
#Region "Private members"
    Private _IsLoading As Boolean = False
#End Region
#Region "Designercode"

#End Region
#Region "Friend Form Objects"



#End Region
#Region "Constructors and Initialisation Code"
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub
#End Region
#Region "Friend form Properties"
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Nothing is ignored, so once set, the application reference cannot be cleared through
            ' this property.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property
    Public Property Jahr As Integer
        Get
            ' When the combo holds no number, Nothing converts to 0 for an Integer, so callers see
            ' 0.
            If IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As Integer)
            ' Values of 1752 or less are ignored and leave the current selection unchanged.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property
    Public ReadOnly Property Bundesland As eBundeslaender
        Get
            ' Item 0 stands for all states and yields the enum's default value; otherwise the
            ' state configured in the application system is returned.
            If cboBundesland.Value = 0 Then
                Return Nothing
            Else
                Return Application.System.Bundesland

            End If
        End Get
    End Property
    Public ReadOnly Property ID_Art As Integer
        Get
            ' Non-numeric text, such as an empty filter, yields 0.
            If IsNumeric(txtArt.Value) Then
                Return txtArt.Value
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region
#Region "Public Sub and Functions"
    Public Sub LoadData()


        ' Stops txtJahr_ValueChanged from saving while the year is set programmatically below.
        _IsLoading = True

        CheckCombo(txtArt, CStr(ID_Art))

        Dim iDefjahr As Integer

        ' Lists every period from number 3 up to the period that contains the current year.
        For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            Dim sJahrVon As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            Dim sJahrBis As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)


            ' The item value is the period's end year, and both years are displayed plus one:
            ' start 2012 and end 2017 show as "2013 - 2018" with the value 2017.
            cboJahr.AddItem(sJahrBis, (sJahrVon + 1) & " - " & (sJahrBis + 1), "", Nothing)
            ' The default is the end year of the period that spans the current year; if no listed
            ' period spans it, iDefjahr stays 0.
            If (sJahrVon <= Year(Now) And sJahrBis >= Year(Now)) Then
                iDefjahr = sJahrBis
            End If
        Next

        ' A stored year takes precedence, and the computed default is used only when nothing was
        ' saved.
        Dim iJahr As Integer = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_10_Jahr", CStr(iDefjahr))
        cboJahr.Value = CStr(iJahr)

        cboBundesland.Clear()
        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)

        ' Preselects item 1, so Bundesland returns the application's state unless the user
        ' switches to all states.
        cboBundesland.Value = 1

        _IsLoading = False
    End Sub
    ''' <summary>
    ''' Fills or resets a filter control and then selects sValue; only txtArt is handled, and any
    ''' other control is left untouched.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim arrFields As New List(Of String)
        Dim sFirstColumn As String = ""
        Dim sSecondColumn As String = ""
        Dim sTable As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Exit Sub


        If Control Is txtArt Then '1 Filterfeld (wird überschrieben)

            sFirstColumn = "Art_User_Display"

            ' An empty value is treated as 0, the same value that ID_Art reports for non-numeric
            ' text.
            If sValue.Trim = "" Then sValue = "0"

            Dim comboArt = txtArt
            ' The table is built on first use or when the shared dataset cache no longer holds it;
            ' otherwise the existing table is kept and only its columns and values are reset.
            If txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.FFHArten) = False Then 'Erstbefüllung

                arrFields.Clear()
                arrFields.Add(sFirstColumn)
                sWhere = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' An empty ID list adds no restriction, so the dataset is loaded unfiltered.
                If sWhere.Trim <> "" Then
                    sWhere = "ID_Art IN (" & sWhere & ")"

                End If

                comboArt.Type = FilterTextBox.eType.DropDown
                comboArt.OwnerForm = Me.ParentForm
                comboArt.AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.FFHArten, True, 0, Nothing, sWhere, "- Alle Arten -"), sFirstColumn, _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FFHArten), arrFields)

            Else
                arrFields.Clear()
                arrFields.Add(sFirstColumn)
                txtArt.VisibleColumns = arrFields

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, eComboDatasetTyp.FFHArten)
            End If 'Erstbefüllung

            If txtArt.DisplayMember <> sFirstColumn Then txtArt.DisplayMember = sFirstColumn


            With comboArt
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        End If '1 Filterfeld (wird überschrieben)
    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' Changes made while LoadData runs are not saved.
        If _IsLoading Then Exit Sub
        If IsNumber(cboJahr.Value) Then

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_10_Jahr", cboJahr.Value)
        End If
    End Sub
#End Region
End Class
End Namespace
