' A user control for choosing an FFH species, a year period and a Bundesland scope for an
' analysis. Application must be set before LoadData runs. LoadData fills the species filter box
' through CheckCombo, builds the period list, restores the last saved year from the registry and
' sets the Bundesland choice. While _IsLoading is set, year changes are not saved; later user
' changes to the year are written back to the registry.
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class FFH_Analysis_10
    Private _App As clsApplication = Nothing
    Private _IsLoading As Boolean = False

    <ComponentModel.Browsable(False)>
    <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(App As clsApplication)
            ' A Nothing assignment is ignored, so the previously set application stays in place.
            If App Is Nothing Then Exit Property
            _App = App
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then
                Return CInt(cboJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Values of 1752 or below are ignored, and the combo keeps its current year.
            If value > 1752 Then

                cboJahr.Value = value

            End If
        End Set
    End Property

    Public ReadOnly Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            ' Value 0 means "alle Bundesländer" and returns 0. Any other value returns the
            ' Bundesland from the application options, so the combo only switches between none and
            ' the configured one.
            If cboBundesland.Value = 0 Then Return (0)
            Return Application.Optionen.Options.Bundesland
        End Get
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
        _IsLoading = True

        ' ID_Art is read before the box is refilled, so the current selection is re-applied
        ' afterwards. It is 0 when the value is not numeric.
        CheckCombo(txtArt, ID_Art)

        Dim Jahr As Integer = 0

        Dim StartJahr As Integer

        Dim EndJahr As Integer

        ' Each item's key is the period end year, and its label shifts both years by one. For
        ' example, start 2012 and end 2018 give key 2018 with the label "2013 - 2019". Jahr
        ' becomes the end year of the period that contains the current year.
        For i As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            StartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            EndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
            cboJahr.AddItem(EndJahr, StartJahr + 1 & " - " & EndJahr + 1, "", Nothing)
            If StartJahr <= Year(Now) And EndJahr >= Year(Now) Then
                Jahr = EndJahr
            End If
        Next

        ' A saved registry value overrides that default; Jahr is only the fallback.
        EndJahr = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_10_Jahr", Jahr)

        cboJahr.Value = EndJahr

        cboBundesland.Clear()
        cboBundesland.AddItem(0, "alle Bundesländer", "", Nothing)
        cboBundesland.AddItem(1, "ausgewähltes Bundesland", "", Nothing)
        cboBundesland.Value = 1
        _IsLoading = False

    End Sub

    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim AddColumns As New List(Of String)
        Dim Value As String = ""
        Dim sWhere As String = ""
        Dim AddWhere As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then

            Value = "Art_User_Display"

            ' An empty value becomes "0", so the Value assignment below always gets text.
            If sValue.Trim = "" Then sValue = "0"

            ' The table is rebuilt when it is missing or the dataset is not cached. Otherwise the
            ' existing table is kept and only its values are cleared. Both conditions are always
            ' evaluated.
            If txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then

                AddColumns.Clear()
                AddColumns.Add(Value)

                AddWhere = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)

                ' An empty ID list leaves AddWhere empty, so the species list is not restricted.
                If AddWhere.Trim <> "" Then
                    AddWhere = "ID_Art IN (" & AddWhere & ")"
                End If

                With txtArt
                    .Type = NORNERIO.Standard.Controls.FilterTextBox.eType.Normal
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, , , AddWhere, "- Alle Arten -"), Value, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), AddColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else

                AddColumns.Clear()
                AddColumns.Add(Value)
                txtArt.VisibleColumns = AddColumns
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            If txtArt.DisplayMember <> Value Then txtArt.DisplayMember = Value

            With txtArt
                ' The refresh runs before Value is set, so the value is matched against current
                ' data.
                If .MustRefresh = True Then .Refresh()
                .Value = sValue
            End With

        End If


    End Sub

    Private Sub txtJahr_ValueChanged() Handles cboJahr.ValueChanged
        ' This skips saving while LoadData sets the initial year, so the stored setting is not
        ' overwritten.
        If _IsLoading = True Then Exit Sub

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboJahr.Value) Then

            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_10_Jahr", cboJahr.Value)

        End If
    End Sub

End Class
