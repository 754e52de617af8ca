' A user control for choosing an FFH species and a reporting period. It fills the species dropdown
' from a combo dataset and builds the period list from the application's period functions.
' LoadData must run after Application is set, because both it and CheckCombo read _App. While
' LoadData fills the combo, _IsLoading is set so the change handler saves nothing. After that,
' each numeric period the user picks is stored under "FFH_Analysis_8_Jahr" and becomes the default
' on the next load.
Namespace DevEx
Public Class FFH_Analysis_8
    Inherits Standard.Controls.DevEx.ctlBase

    Private _App As BaseClasses.clsApplication = Nothing

    Private _IsLoading As Boolean = False

    <ComponentModel.Browsable(False)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' Nothing is ignored, so a control that has an application cannot have it cleared
            ' through this property.
            If value Is Nothing Then Exit Property
            _App = value
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            ' The combo's value is the end year of the selected period, so this returns that end
            ' year, or 0 when nothing numeric is selected.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Years of 1752 or earlier are ignored and leave the current selection as it is.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            If IsNumeric(txtArt.Value) Then
                Return CInt(txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public Sub LoadData()
        '
        ' Initialisiert alle Dropdowns
        '
        Dim Jahr As Integer
        Dim JahrVon As Integer
        Dim JahrBis As Integer

        _IsLoading = True

        ' Rebuilds the species dropdown while keeping the current selection; CheckCombo turns an
        ' empty selection into "0".
        CheckCombo(txtArt, CStr(ID_Art))

        ' Jahre laden
        JahrVon = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Periods are listed from period 3 up to the one containing the current year. Each item
        ' stores the end year as its value but shows both years plus one, so a period from 2013 to
        ' 2018 appears as "2014 - 2019".
        For Periode As Integer = 3 To JahrVon
            Dim von As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(Periode)
            Dim bis As Integer = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Periode)
            cboJahr.AddItem(bis, von + 1 & " - " & bis + 1, "", Nothing)
            If von <= Year(Now) And bis >= Year(Now) Then
                Jahr = bis
            End If
        Next
        ' The saved setting wins over the computed default; Jahr (the end year of the period
        ' covering today) is only the fallback.
        JahrBis = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_8_Jahr", CStr(Jahr)))
        cboJahr.Value = CStr(JahrBis)

        _IsLoading = False
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim alSpaltenliste As New List(Of String)
        Dim sSpaltenName1 As String = ""
        Dim sSpaltenName2 As String = ""
        Dim sWhere As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            sSpaltenName1 = "Art_User_Display"
            If sValue.Trim = "" Then sValue = "0"
            ' The table is rebuilt when the control has none or the species dataset is not cached;
            ' otherwise the existing table is reused and only its values are reset.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                alSpaltenliste.Clear()
                alSpaltenliste.Add(sSpaltenName1)

                sWhere = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' An empty ID list leaves sWhere empty, so the dropdown shows every species.
                If sWhere.Trim <> "" Then
                    sWhere = "ID_Art IN (" & sWhere & ")"
                End If

                With txtArt
                    .Type = Standard.Controls.DevEx.FilterTextBox.eType.DropDown
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, sWhere, "- Alle Arten -"), sSpaltenName1, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), alSpaltenliste)
                End With
            Else
                alSpaltenliste.Clear()
                alSpaltenliste.Add(sSpaltenName1)
                txtArt.VisibleColumns = alSpaltenliste
                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If

            If txtArt.DisplayMember <> sSpaltenName1 Then
                txtArt.DisplayMember = sSpaltenName1
            End If
            With txtArt
                ' The selection is restored only after the display column and data are in place.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub

        ' Only numeric values are saved, so a cleared or non-numeric selection leaves the stored
        ' year unchanged.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_8_Jahr", cboJahr.Value)
        End If
    End Sub
End Class
End Namespace
