' A user control for choosing one LRT from a filter drop-down, one analysis period in cboJahr and
' a set of checked places in List_Orte. Application must be set before LoadData, because LoadData
' uses _App without checking it. LoadData fills the LRT combo and the period list, then restores
' the last year from the registry. After loading, changes to the year or the LRT are passed on to
' List_Orte, which then reloads. _IsLoading stops the year handler from acting while LoadData
' fills the combo.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class FFHLRT_Analysis_4

    ''' <summary>
    ''' Stays Nothing until the Application setter runs, and LoadData, Mode and the handlers all
    ''' reach through it.
    ''' </summary>
    Private _App As clsApplication = Nothing                'Initialisierungsparameter der Anwendung laden
    Private _IsLoading As Boolean = False
    Private _Mode As eFFHMode = eFFHMode.FFHMonitoring

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            ' Passing Nothing keeps the previous application and leaves the images and List_Orte
            ' untouched.
            If value Is Nothing Then Exit Property
            _App = value

            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.PlusCheckbox)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.MinusCheckbox)

            List_Orte.Application = _App
            ' Only hands on the mode here; the Mode setter also reloads the list.
            List_Orte.Mode = _Mode
        End Set
    End Property

    Public Property Mode As eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As eFFHMode)
            _Mode = value
            List_Orte.Mode = _Mode
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            ' Returns 0 when nothing numeric is selected.
            If IsNumber(cboJahr.Value) Then Return CInt(cboJahr.Value)
            Return 0
        End Get
        Set(value As Integer)
            ' A year of 1752 or less is ignored, so the current selection stays.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property

    Public ReadOnly Property ID_LRT As Integer
        Get
            ' 0 means no LRT is chosen, and LoadData only refreshes the list for values above 0.
            If Not IsNumeric(txtLRT.Value) Then Return 0
            Return CInt(txtLRT.Value)
        End Get
    End Property

    Public ReadOnly Property Orte As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

    Public Sub LoadData()
        _IsLoading = True

        '1. LRT-Combo befüllen und auswählen
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
        ' Rebuilds the drop-down and reselects the current ID; on first load it is empty, so "0"
        ' is set.
        CheckCombo(txtLRT, CStr(ID_LRT))

        '2. Analysezeitraum laden
        'a. Liste der Untersuchungsgebiete laden
        List_Orte.Application = _App
        List_Orte.ReloadData()

        'b. Regulären Analysezeitraum in ComboBox laden
        Dim iStartJahr As Integer, iEndJahr As Integer
        ' Each item stores the period's end year as its value but displays both years shifted by
        ' one. For example, start 2013 and end 2018 gives the value 2018 and the text "2014 -
        ' 2019". The default is the end year of the period that contains the current year, or 0 if
        ' none does.
        Dim iPeriodCount As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        Dim iStandardJahr As Integer = 0
        For i As Integer = 3 To iPeriodCount
            iStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            iEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            cboJahr.AddItem(iEndJahr, iStartJahr + 1 & " - " & iEndJahr + 1, "", Nothing)
            If iStartJahr <= Year(Now) AndAlso iEndJahr >= Year(Now) Then
                iStandardJahr = iEndJahr
            End If
        Next

        'c. Zuletzt ausgewählten Zeitraum aus den Registry-Einstellungen auslesen
        iEndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_4_Jahr", CStr(iStandardJahr)))
        cboJahr.Value = CStr(iEndJahr)

        ' Start and end are both set to the selected end year.
        List_Orte.EndJahr = Jahr
        List_Orte.StartJahr = Jahr
        _IsLoading = False

        ' The handler is called directly so that List_Orte receives the LRT even when no change
        ' event fired.
        If ID_LRT > 0 Then txtLRT_ValueChanged(txtLRT)
    End Sub

    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim lstFields As New List(Of String)
        Dim strAnzeigeNameFeld As String = ""
        Dim strIDFeldname As String = ""
        Dim strLRT As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtLRT Then
            strAnzeigeNameFeld = "Bezeichnung"
            ' A blank value is treated as "0".
            If sValue.Trim = "" Then sValue = "0"

            ' The table is rebuilt when none exists or the cache no longer holds the dataset. It
            ' is restricted with "ID_LRT IN (...)" when GetFFHIDsLRTInSQL returns IDs, and is
            ' unfiltered when it returns an empty string.
            If txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then
                lstFields.Clear()
                lstFields.Add(strAnzeigeNameFeld)

                strLRT = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Me.Application)
                If strLRT.Trim <> "" Then strLRT = "ID_LRT" & " IN (" & strLRT & ")"

                With txtLRT
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm()
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, eAddInType.Unbekannt, strLRT, ""), strAnzeigeNameFeld, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT), lstFields)
                End With
            Else
                lstFields.Clear()
                lstFields.Add(strAnzeigeNameFeld)

                txtLRT.VisibleColumns = lstFields
                With txtLRT
                    ' Otherwise the existing table is kept and only its values are cleared.
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
                End With
            End If

            If txtLRT.DisplayMember <> strAnzeigeNameFeld Then txtLRT.DisplayMember = strAnzeigeNameFeld
            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    Private Sub txtStartJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If IsNumber(cboJahr.Value) Then
            ' Saved under the same key that LoadData reads back.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_4_Jahr", cboJahr.Value)

            List_Orte.StartJahr = CInt(cboJahr.Value)
            List_Orte.EndJahr = CInt(cboJahr.Value)
            List_Orte.ReloadData()
        End If
    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    Friend Sub txtLRT_ValueChanged(Sender As Object) Handles txtLRT.ValueChanged
        ' Hands on 0 when no LRT is selected.
        List_Orte.FFH_IDLRT = ID_LRT
        List_Orte.ReloadData()
    End Sub
End Class
End Namespace
