' A user control for choosing a species, a range of data periods and an evaluation mode, which
' filters a checkable list of places (List_Orte) by these choices. Assigning Application passes
' the shared clsApplication to the control and its list. LoadData must then be called: it fills
' the combos, restores the last choices from per-application registry settings and hands the year
' range to the list. After that, each combo change writes its value back to the registry, and year
' or species changes also reload the list. Orte returns the places the user has checked.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses

Namespace DevEx
Public Class FFH_Analysis_9
    Inherits ctlBase

    ''' <summary>
    ''' Stays Nothing until Application is assigned. CheckCombo does nothing while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only while LoadData refills the combos. It stops the ValueChanged handlers from saving
    ''' or reloading for the intermediate values.
    ''' </summary>
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Kept here so that the Application setter can pass the mode to List_Orte when the list
    ''' receives its application.
    ''' </summary>
    Private _Mode As clsEnums.eFFHMode = clsEnums.eFFHMode.FFHMonitoring

    <Browsable(False), EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(Value As clsApplication)
            ' Assigning Nothing is ignored, so an application that has already been assigned is
            ' never cleared.
            If Value Is Nothing Then
                Exit Property
            End If
            _App = Value
            cmdCheckAll.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.CheckAll)
            cmdCheckNone.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.UncheckAll)
            Me.List_Orte.Application = _App
            Me.List_Orte.Mode = _Mode
            ' Keeps the modes in the order in which LoadData adds them.
            cboModus.IsSorted = False
        End Set
    End Property

    Public Property Mode() As clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(Value As clsEnums.eFFHMode)
            _Mode = Value
            List_Orte.Mode = _Mode
            ' Every mode change reloads the list at once, so List_Orte needs its application
            ' first.
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property StartJahr() As Integer
        Get
            ' Returns 0 when the combo holds no number, for example before LoadData has filled it.
            If IsNumber(Me.cboStartJahr.Value) Then
                Return CInt(Me.cboStartJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(Value As Integer)
            ' Values of 1752 or lower are ignored and the current selection stays. Other values
            ' must match an item key, and LoadData uses each period's end year as that key.
            If Value > 1752 Then
                Me.cboStartJahr.Value = CStr(Value)
            End If
        End Set
    End Property

    Public Property EndJahr() As Integer
        Get
            If IsNumber(cboEndJahr.Value) Then
                Return CInt(cboEndJahr.Value)
            Else
                Return 0
            End If
        End Get
        Set(Value As Integer)
            If Value > 1752 Then
                cboEndJahr.Value = CStr(Value)
            End If
        End Set
    End Property

    Public Property SanKeyMode() As clsEnums.eFFHSanKeyMode
        Get
            ' Falls back to mode 1 when no numeric item is selected.
            If IsNumber(cboModus.Value) Then
                Return CType(CInt(cboModus.Value), clsEnums.eFFHSanKeyMode)
            Else
                Return CType(1, clsEnums.eFFHSanKeyMode)
            End If
        End Get
        Set(Value As clsEnums.eFFHSanKeyMode)
            cboModus.Value = CStr(CInt(Value))
        End Set
    End Property

    Public ReadOnly Property ID_Art() As Integer
        Get
            ' An empty or non-numeric value gives 0, the same value CheckCombo receives when no
            ' species is selected.
            If IsNumeric(txtArt.Value) Then
                Return CInt(txtArt.Value)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Orte() As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

    Public Sub LoadData()
        ' Raised first so that the handlers triggered by clearing and refilling the combos below
        ' exit early.
        _IsLoading = True
        'Die Combobox-Werte laden.

        CheckCombo(txtArt, CStr(ID_Art))

        Me.List_Orte.Application = _App
        Me.List_Orte.ReloadData()

        Dim startJahr As Integer
        Dim endJahr As Integer
        Dim data As clsEnums.eFFHSanKeyMode
        Dim actPeriod As Integer = 0

        cboStartJahr.Clear()
        cboEndJahr.Clear()
        cboModus.Clear()

        ' Each period from 3 up to the period containing the current year becomes one item in both
        ' year combos. The key is the period's end year, and the label shows start+1 and end+1.
        ' For example, a period from 2012 to 2017 is stored under 2017 and shown as "2013 - 2018".
        ' actPeriod keeps the end year of the last period that contains the current year, or 0 if
        ' none does.
        For period As Integer = 3 To _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
            startJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(period)
            endJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(period)
            cboStartJahr.AddItem(endJahr, startJahr + 1 & " - " & endJahr + 1)
            cboEndJahr.AddItem(endJahr, startJahr + 1 & " - " & endJahr + 1)
            If startJahr <= Year(Now) And endJahr >= Year(Now) Then
                actPeriod = endJahr
            End If
        Next

        cboModus.AddItem(CInt(clsEnums.eFFHSanKeyMode.Zustand_Population), "Gesamtbew. Population")
        cboModus.AddItem(CInt(clsEnums.eFFHSanKeyMode.Zustand_Habitat), "Gesamtbew. Habitat")
        cboModus.AddItem(CInt(clsEnums.eFFHSanKeyMode.Beeintraechtigungen), "Gesamtbew. Beeinträchtigungen")
        cboModus.AddItem(CInt(clsEnums.eFFHSanKeyMode.Einzelbewertungen), "Alle Gruppen")
        cboModus.AddItem(CInt(clsEnums.eFFHSanKeyMode.GesamtBewertung), "Gesamtbewertung UG")

        ' Saved choices are read under the application title. When no value is saved, both years
        ' default to actPeriod and the mode defaults to GesamtBewertung. CInt throws if a stored
        ' value is not numeric.
        startJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Startjahr", CStr(actPeriod)))
        endJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Endjahr", CStr(actPeriod)))
        data = CType(CInt(_App.NetObjects.Registry.Get34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Modus", CStr(CInt(clsEnums.eFFHSanKeyMode.GesamtBewertung)))), clsEnums.eFFHSanKeyMode)

        cboStartJahr.Value = CStr(startJahr)
        cboEndJahr.Value = CStr(endJahr)
        cboModus.Value = CStr(CInt(data))
        ' The list receives the restored range directly, because the year handlers are suppressed
        ' while _IsLoading is set.
        List_Orte.EndJahr = CInt(cboEndJahr.Value)
        List_Orte.StartJahr = CInt(cboStartJahr.Value)
        _IsLoading = False

        ' Called explicitly once loading is done, so the list is filtered by the restored species.
        If ID_Art > 0 Then
            txtArt_ValueChanged(txtArt)
        End If
    End Sub

    ''' <summary>
    ''' Acts only when Control is txtArt. On first use, or when the FFHArten dataset is not cached,
    ''' it builds the dropdown table, filtered to the IDs returned by GetFFHIDsArtInSQL. Otherwise
    ''' it keeps the existing table, resets the visible columns and calls ClearValues. In both cases
    ''' it finally assigns sValue.
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim cols As New List(Of String)
        Dim Field_ID As String = ""
        Dim Field_Display As String = ""
        Dim SQLFilter As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            Field_Display = "Art_User_Display"

            ' An empty value becomes "0", matching what ID_Art reports when no species is chosen.
            If sValue.Trim = "" Then sValue = "0"
            If txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
                cols.Clear()
                cols.Add(Field_Display)
                SQLFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' When the ID list is empty, no ID_Art IN clause is added to the filter.
                If SQLFilter.Trim <> "" Then
                    SQLFilter = "ID_Art IN (" & SQLFilter & ")"
                End If
                With Me.txtArt
                    .Type = FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, clsEnums.eAddInType.Unbekannt, SQLFilter), Field_Display, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), cols)
                End With
            Else
                cols.Clear()
                cols.Add(Field_Display)
                txtArt.VisibleColumns = cols
                With Me.txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If
            If Me.txtArt.DisplayMember <> Field_Display Then
                Me.txtArt.DisplayMember = Field_Display
            End If
            With Me.txtArt
                ' Refreshes only when the control asks for it, and does so before the value is
                ' assigned.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Non-numeric values are neither saved nor applied. Start and end years are not checked
    ''' against each other here or in the start-year handler.
    ''' </summary>
    Private Sub cboEndJahr_ValueChanged() Handles cboEndJahr.ValueChanged
        If _IsLoading = True Then Exit Sub
        If IsNumber(cboEndJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Endjahr", cboEndJahr.Value)
            List_Orte.EndJahr = CInt(cboEndJahr.Value)
            List_Orte.ReloadData()
        End If
    End Sub

    Private Sub cboStartJahr_ValueChanged() Handles cboStartJahr.ValueChanged
        If _IsLoading = True Then Exit Sub
        If IsNumber(cboStartJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Startjahr", cboStartJahr.Value)
            List_Orte.StartJahr = CInt(cboStartJahr.Value)
            List_Orte.ReloadData()
        End If
    End Sub

    ''' <summary>
    ''' A mode change is only saved; the list is not reloaded. Callers read the mode through
    ''' SanKeyMode.
    ''' </summary>
    Private Sub cboModus_ValueChanged() Handles cboModus.ValueChanged
        If _IsLoading = True Then Exit Sub
        If IsNumber(cboModus.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(Me.Application.Version.AppTitle, "FFH_Analysis_9_Modus", cboModus.Value)
        End If
    End Sub

    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    ''' <summary>
    ''' Passes the species ID to the list, with 0 when none is chosen, and reloads it. LoadData also
    ''' calls this directly.
    ''' </summary>
    Friend Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        List_Orte.FFH_IDArt = ID_Art
        List_Orte.ReloadData()
    End Sub

End Class
End Namespace
