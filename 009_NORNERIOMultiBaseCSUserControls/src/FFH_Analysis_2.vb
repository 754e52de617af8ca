' A user control for choosing a species, a start and an end period, and a set of checked
' locations, all of which it passes on to the List_Orte list. Application must be set before
' LoadData, because LoadData and CheckCombo read the period functions, the registry and the combo
' datasets through _App. LoadData fills both year combos, restores the saved years from the
' registry and sets the species filter. While it runs, _IsLoading stops the year handlers.
' Afterwards, each change to a year or species is pushed to List_Orte, which then reloads, and
' changed years are saved to the registry.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class FFH_Analysis_2

#Region "Eigenschaften"

    ''' <summary>
    ''' Werden die Stammdaten geladen?
    ''' </summary>
    ''' <remarks></remarks>
    Private _IsLoading As Boolean = False

    ''' <summary>
    ''' Applikationsobjekt
    ''' </summary>
    ''' <remarks></remarks>
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' FFH-Modus
    ''' </summary>
    ''' <remarks></remarks>
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

#End Region

#Region "Druck und Datenkomponenten"

    <System.ComponentModel.Browsable(False), _
       System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Application() As clsApplication
        Set(Value As clsApplication)
            ' A Nothing value is ignored, so the previous application and button images stay in
            ' place.
            If Value Is Nothing Then Exit Property
            _App = Value
            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Check_Alle_Eintraege)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Check_Keine_Eintraege)
            Me.List_Orte.Application = _App
            ' This passes the current mode along without reloading the list; LoadData does the
            ' reload.
            Me.List_Orte.Mode = _Mode
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property Mode As clsEnums.eFFHMode
        Set(Value As clsEnums.eFFHMode)
            _Mode = Value
            ' Setting the mode reloads the list at once, unlike setting Application.
            Me.List_Orte.Mode = _Mode
            Me.List_Orte.ReloadData()
        End Set
        Get
            Return _Mode
        End Get
    End Property

    Public Property StartJahr As Integer
        Set(value As Integer)
            ' Years of 1752 or below are ignored and leave the combo unchanged.
            If value > 1752 Then cboStartJahr.Value = CStr(value)
        End Set
        Get
            ' The combo item values are period end years (see LoadData), so this returns the end
            ' year of the chosen start period, or 0 if nothing numeric is selected.
            If IsNumber(cboStartJahr.Value) Then Return CInt(cboStartJahr.Value) Else Return 0
        End Get
    End Property

    Public Property EndJahr As Integer
        Set(value As Integer)
            If value > 1752 Then cboEndJahr.Value = CStr(value)
        End Set
        Get
            If IsNumber(cboEndJahr.Value) Then Return CInt(cboEndJahr.Value) Else Return 0
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            ' Returns 0 when no species is selected or the value is not numeric.
            If IsNumeric(txtArt.Value) Then Return CInt(txtArt.Value) Else Return 0
        End Get
    End Property

    Public ReadOnly Property Orte As List(Of String)
        Get
            Return Me.List_Orte.Checked_Items
        End Get
    End Property

#End Region

#Region "Data"

    ''' <summary>
    ''' Stammdaten laden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadData()
        ' This blocks the year ValueChanged handlers while the combos are filled and set below.
        _IsLoading = True

        ' This re-applies the current species through CheckCombo, which turns an empty value into
        ' "0".
        CheckCombo(txtArt, CStr(ID_Art))

        Me.List_Orte.Application = _App
        Me.List_Orte.ReloadData()

        Dim iStart As Integer
        Dim iEnd As Integer

        With _App.NetObjects
            ' Items are added for periods 3 through the current one; if ix is below 3 the combos
            ' get no items.
            Dim ix As Integer = .Functions.GetFFHDataPeriodNumber(Now.Year)
            Dim iy As Integer
            Dim iyJahr As Integer = 0
            For iy = 3 To ix
                iStart = .Functions.GetFFHDataPeriodStartJahrByPeriod(iy)
                iEnd = .Functions.GetFFHDataPeriodEndJahrByPeriod(iy)

                ' Each item's value is the period's end year, and its text shifts both bounds by
                ' one. For example, start 2013 and end 2018 give value 2018 and text "2014 -
                ' 2019".
                cboStartJahr.AddItem(iEnd, iStart + 1 & " - " & iEnd + 1, "", Nothing)
                cboEndJahr.AddItem(iEnd, iStart + 1 & " - " & iEnd + 1, "", Nothing)

                ' The default becomes the end year of the last period that contains the current
                ' year, or stays 0 if none does.
                If iStart <= Year(Now) And iEnd >= Year(Now) Then iyJahr = iEnd
            Next

            ' Saved registry settings override that default; CInt throws if a stored setting is
            ' not numeric.
            iStart = CInt(.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Startjahr", CStr(iyJahr)))
            iEnd = CInt(.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Endjahr", CStr(iyJahr)))

            cboStartJahr.Value = CStr(iStart)
            cboEndJahr.Value = CStr(iEnd)
        End With

        ' The years are passed to the list directly, because the suppressed handlers would
        ' otherwise do this.
        Me.List_Orte.EndJahr = CInt(cboEndJahr.Value)
        Me.List_Orte.StartJahr = CInt(cboStartJahr.Value)

        _IsLoading = False

        ' The handler is called directly so that a preselected species reaches the list and
        ' triggers a reload.
        If ID_Art > 0 Then txtArt_ValueChanged(txtArt)
    End Sub

#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Filter bei einer Combobox setzen
    ''' </summary>
    ''' <param name="Control">Combobox</param>
    ''' <remarks></remarks>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim oArrayList As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sSQLFilter As String = ""
        Dim sSQLValuesFilter As String = ""

        ' Without an application there is no dataset source, so the combo is left untouched.
        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            sDisplayMember = "Art_User_Display"

            If sValue.Trim = "" Then sValue = "0"

            ' The species table is built when none is attached or the FFHArten dataset is not
            ' cached; otherwise the existing table is reused.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(eComboDatasetTyp.FFHArten) Then
                oArrayList.Clear()
                oArrayList.Add(sDisplayMember)

                sSQLValuesFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)

                ' A list such as "1,5" becomes "ID_Art IN (1,5)"; an empty list leaves the table
                ' unfiltered.
                If sSQLValuesFilter.Trim <> "" Then sSQLValuesFilter = "ID_Art IN (" & sSQLValuesFilter & ")"

                With txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    'INFO: Datatable zuweisen
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.
                                  StdDataTable(eComboDatasetTyp.FFHArten, True, , , sSQLValuesFilter), sDisplayMember,
                                  CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.FFHArten)), oArrayList)

                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                ' When the table is reused, only the visible column is reset and its values are
                ' cleared.
                oArrayList.Clear()
                oArrayList.Add(sDisplayMember)
                txtArt.VisibleColumns = oArrayList

                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, eComboDatasetTyp.FFHArten)
                End With
            End If

            If Not txtArt.DisplayMember = sDisplayMember Then txtArt.DisplayMember = sDisplayMember
            With txtArt
                ' The refresh happens before the value is assigned, so that the value is looked up
                ' in current data.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

#End Region

#Region "EVENTS Combos"

    ''' <summary>
    ''' Jahr Endzeitraum ändern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
        ' Changes are skipped during loading and when the value is not numeric; otherwise the year
        ' is saved and the list reloads.
        If _IsLoading Then Exit Sub
        If Not IsNumber(cboEndJahr.Value) Then Exit Sub

        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Endjahr", cboEndJahr.Value)
        Me.List_Orte.EndJahr = CInt(cboEndJahr.Value)
        Me.List_Orte.ReloadData()
    End Sub

    ''' <summary>
    ''' Jahr Startzeitraum ändern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
        ' This mirrors the end-year handler, but for the start year and its own registry key.
        If _IsLoading Then Exit Sub
        If Not IsNumber(cboStartJahr.Value) Then Exit Sub

        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_2_Startjahr", cboStartJahr.Value)
        Me.List_Orte.StartJahr = CInt(cboStartJahr.Value)
        Me.List_Orte.ReloadData()
    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        Me.List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        Me.List_Orte.CheckNone()
    End Sub

    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ' ID_Art is 0 when the species box is empty, and that is passed on unchanged.
        Me.List_Orte.FFH_IDArt = ID_Art
        Me.List_Orte.ReloadData()
    End Sub


#End Region

End Class
