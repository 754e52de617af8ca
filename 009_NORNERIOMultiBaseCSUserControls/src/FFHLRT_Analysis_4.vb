' A user control for choosing an LRT entry, a period and a set of checked Orte, which it exposes
' through ID_LRT, Jahr and Orte. Application must be set before LoadData is called. LoadData
' refreshes the LRT dataset, binds txtLRT through CheckCombo, reloads List_Orte, fills cboJahr
' with periods and restores the last saved period. While it runs, _IsLoading makes the period
' handler do nothing. After loading, changes to the period or the LRT push the new values into
' List_Orte and reload it.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class FFHLRT_Analysis_4
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData runs, so the items and value it puts into cboJahr do not save a
    ''' setting or reload List_Orte.
    ''' </summary>
    Private _IsLoading As Boolean = False
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring


#Region "Properties"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            ' Nothing is ignored and the previous application is kept, because the icon lookup and
            ' the List_Orte wiring below both need it.
            If Value Is Nothing Then Return
            _App = Value
            Me.cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Filter)
            Me.cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.DeleteFilter)
            Me.List_Orte.Application = _App
            Me.List_Orte.Mode = _Mode
        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Set(ByVal Value As clsEnums.eFFHMode)
            _Mode = Value
            Me.List_Orte.Mode = _Mode
            Me.List_Orte.ReloadData()
        End Set
        Get
            Return _Mode
        End Get
    End Property

    Public Property Jahr As Integer
        Get
            ' A non-numeric combo value, such as an empty one, reads as 0.
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboJahr.Value) Then
                Return 0
            Else
                Return CInt(Me.cboJahr.Value)
            End If
        End Get
        Set(ByVal Value As Integer)
            ' Values of 1752 or lower are ignored and leave the combo unchanged.
            If Value > 1752 Then
                Me.cboJahr.Value = CStr(Value)
            End If
        End Set
    End Property

    Public ReadOnly Property ID_LRT() As Integer
        Get
            ' 0 means no usable LRT value; LoadData uses this to decide whether to fire the LRT
            ' handler.
            If Not IsNumeric(Me.txtLRT.Value) Then
                Return 0
            End If
            Return CInt(Me.txtLRT.Value)
        End Get
    End Property
    Public ReadOnly Property Orte() As List(Of String)
        Get
            ' Hands back List_Orte's Checked_Items as is.
            Return Me.List_Orte.Checked_Items
        End Get
    End Property

#End Region


#Region "Methods"

    Public Sub LoadData()

        ' The current ID_LRT is passed to CheckCombo below, so calling LoadData again keeps the
        ' LRT already chosen.
        _IsLoading = True

        'Daten aktualisieren
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)

        '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
        'LRT einlesen

        CheckCombo(Me.txtLRT, CStr(Me.ID_LRT))


        '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
        'Orte einlesen

        Me.List_Orte.Application = Me._App
        Me.List_Orte.ReloadData()

        '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
        'Jahre einlesen

        Dim CurrentJahr As Integer
        Dim StartJahr As Integer
        Dim EndJahr As Integer

        ' Periods run from number 3 up to the period of the current year. Each item's value is the
        ' period's EndJahr, and its label shows both years plus one. For example, start 2013 and
        ' end 2018 give the value 2018 and the label "2014 - 2019".
        Dim LastPeriod As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i As Integer = 3 To LastPeriod
            StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            Me.cboJahr.AddItem(EndJahr, CStr(StartJahr + 1) & " - " & CStr(EndJahr + 1), "", Nothing)

            ' CurrentJahr becomes the EndJahr of the period that contains the current year. If no
            ' period matches, it stays 0.
            If StartJahr <= Year(Now) AndAlso Not EndJahr < Year(Now) Then
                CurrentJahr = EndJahr
            End If
        Next

        ' The value saved by the period handler wins; CurrentJahr is only the default when no
        ' setting exists.
        EndJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_4_Jahr", CStr(CurrentJahr)))
        Me.cboJahr.Value = CStr(EndJahr)

        'Startjahr auslösen
        Me.List_Orte.EndJahr = Me.Jahr
        ' Start and end are both the selected EndJahr, the same as in the period handler, so
        ' List_Orte always gets a single year.
        Me.List_Orte.StartJahr = Me.Jahr


        _IsLoading = False

        ' The handler is called directly so that List_Orte gets the restored LRT and reloads with
        ' it.
        If Me.ID_LRT > 0 Then
            txtLRT_ValueChanged(txtLRT)
        End If


    End Sub

    ''' <summary>
    ''' Only txtLRT is handled; any other control passed in is left untouched.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim ColumnKeyValues As New List(Of String)
        Dim ColumnText As String = ""
        Dim ColumnDefault As String = ""
        Dim Filter As String = ""


        If _App Is Nothing Then Return

        '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
        'ComboBox für LRT »»»»»»»»»»»»»»»»»»»»»»»»»»»
        '»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»»
        If Control Is Me.txtLRT Then

            ColumnText = "Bezeichnung"

            If sValue.Trim = "" Then sValue = "0"
            ' The data table is rebuilt when none exists or the cached LRT dataset is no longer
            ' valid. Otherwise the existing table is kept and only its values are cleared.
            If Me.txtLRT.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) Then

                ColumnKeyValues.Clear()
                ColumnKeyValues.Add(ColumnText)

                ' ACHTUNG!!! LRT-Filtern vor dem Laden des ComboBoxwertes !!!
                ' sonst kann aktuell eingetragener Wert Filterausschließen !!!

                ' Anpassen des Filters an die auf LRT-Ebene beschränkten Datensätze

                Filter = _App.NetObjects.Functions.GetFFHIDsLRTInSQL(Application)

                ' An empty ID list leaves Filter empty, so the table is loaded without a filter.
                If Not Filter.Trim = "" Then
                    Filter = "ID_LRT IN (" & Filter & ")"
                End If

                With Me.txtLRT
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0, clsEnums.eAddInType.Unbekannt, Filter, ""), ColumnText, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), ColumnKeyValues)
                    .IsShowAllIfOnlyOneLeft = True
                End With

            Else
                ColumnKeyValues.Clear()
                ColumnKeyValues.Add(ColumnText)

                Me.txtLRT.VisibleColumns = ColumnKeyValues
                _App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            If Me.txtLRT.DisplayMember <> ColumnText Then
                Me.txtLRT.DisplayMember = ColumnText
            End If

            Dim loFilter As NORNERIO.Standard.Controls.FilterTextBox = Me.txtLRT
            ' The control is refreshed before the value is set, so the value is matched against
            ' the current data.
            If loFilter.MustRefresh Then loFilter.Refresh()

            loFilter.Value = sValue


        End If


    End Sub

#End Region

    Private Sub txtStartJahr_ValueChanged() Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub


        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.cboJahr.Value) = True Then
            ' Saving the period here supplies the default that LoadData reads on the next load.
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFHLRT_Analysis_4_Jahr", Me.cboJahr.Value)
            Me.List_Orte.StartJahr = CInt(Me.cboJahr.Value)
            Me.List_Orte.EndJahr = CInt(Me.cboJahr.Value)
            Me.List_Orte.ReloadData()
        End If
    End Sub

    Private Sub cmdCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckAll.Click
        Me.List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCheckNone.Click
        Me.List_Orte.CheckNone()
    End Sub

    ''' <summary>
    ''' This handler has no _IsLoading check. It sends ID_LRT (0 when there is no valid value) to
    ''' List_Orte and reloads it.
    ''' </summary>
    Private Sub txtLRT_ValueChanged(ByVal Sender As Object) Handles txtLRT.ValueChanged
        Me.List_Orte.FFH_IDLRT = Me.ID_LRT
        Me.List_Orte.ReloadData()
    End Sub
End Class
