''' <summary>
''' Lets the user pick the inputs for an FFH analysis: a species or a species group, a start and end
''' year, a coordinate system (EPSG) and three options. LoadData must run after Application is set.
''' It refreshes the FFH dataset cache, fills both dropdowns through CheckCombo, and restores the
''' last values from the registry. The change handlers write each edit back to the registry. The
''' species and group dropdowns share one rule: choosing one resets the other to 0. Group entries
''' hold positive IDs for normal groups and negative IDs for special groups.
''' </summary>
Public Class FFH_Analysis_1
    Private _App As BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' Set while LoadData fills the controls so the change handlers skip saving. Without it, each
    ''' restored value would be written straight back, and the checkbox handler would save all three
    ''' boxes before the later ones are restored.
    ''' </summary>
    Dim _IsLoading As Boolean = False


    <System.ComponentModel.Browsable(False)> <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> Public Property Application As BaseClasses.clsApplication
        Set(value As BaseClasses.clsApplication)
            ' Nothing is ignored, so once an application is assigned it cannot be cleared through
            ' this property.
            If value Is Nothing Then Exit Property
            Me._App = value
        End Set
        Get
            Return Me._App
        End Get
    End Property

    Public Property StartJahr As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStartJahr.Value) Then
                Return txtStartJahr.Value
            Else
                ' Returning Nothing from an Integer property yields 0, so callers see 0 for an
                ' empty or non-numeric year.
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            ' Years of 1752 or less are dropped and the box keeps its previous value, so 0 never
            ' overwrites a year.
            If (value) > 1752 Then
                txtStartJahr.Value = value
            End If

        End Set
    End Property

    Public Property EndJahr As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtEndJahr.Value) Then
                Return txtEndJahr.Value
            Else
                Return Nothing
            End If
        End Get
        Set(value As Integer)
            If (value) > 1752 Then
                txtEndJahr.Value = value
            End If
        End Set
    End Property

    Public Property EPSG As Integer
        Get
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEPSG.EPSG) Then
                Return cboEPSG.EPSG
            Else
                ' Falls back to 4326 when the control holds no numeric EPSG code.
                Return 4326
            End If
        End Get
        Set(value As Integer)
            Me.cboEPSG.EPSG = value
        End Set
    End Property
    Public ReadOnly Property IsUsePartPlaces As Boolean
        Get
            Return Me.chk_UsePartPlaces.Checked
        End Get
    End Property
    Public ReadOnly Property IsUseRatingYear As Boolean
        Get
            Return Me.chk_UseRatings_Year.Checked
        End Get
    End Property

    Public ReadOnly Property IsUseCRatings As Boolean
        Get
            Return Me.chk_UseCRatings.Checked
        End Get
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            If Not IsNumeric(Me.txtArt.Value) Then
                Return Nothing
            Else
                Return CInt(Me.txtArt.Value)
            End If
        End Get

    End Property

    Public ReadOnly Property ID_Artengruppe As Integer
        Get
            If Not IsNumeric(Me.txtArtengruppe.Value) Then
                Return Nothing
            Else
                ' Negative entries are special groups and are reported here as 0, so only normal
                ' groups give a positive result.
                If CInt(txtArtengruppe.Value) < 0 Then
                    Return Nothing
                Else
                    Return CInt(txtArtengruppe.Value)
                End If
            End If
        End Get

    End Property

    Public ReadOnly Property ID_SpezielleGruppe As Integer
        Get
            ' Reads the same box as ID_Artengruppe and returns the negated value of a negative
            ' entry, e.g. -3 gives 3. Zero or positive entries give 0.
            If Not IsNumeric(Me.txtArtengruppe.Value) Then
                Return Nothing
            Else
                If CInt(txtArtengruppe.Value) > 0 Then
                    Return Nothing
                Else
                    Return CInt(txtArtengruppe.Value) * -1
                End If
            End If
        End Get
    End Property

    Public Sub LoadData()
        _IsLoading = True
        ' The FFH dataset cache is refreshed before CheckCombo runs, because CheckCombo checks
        ' InCache to decide whether to rebuild or only reset each list.
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)

        ' The Integer ID is passed to a String parameter, so 0 arrives as "0". The ValueChanged
        ' handlers below have no _IsLoading check, so they also fire here and may reset the other
        ' dropdown.
        CheckCombo(txtArt, ID_Art)
        If ID_Artengruppe > 0 Then
            CheckCombo(txtArtengruppe, ID_Artengruppe)
        ElseIf ID_SpezielleGruppe > 0 Then
            ' Negates again to restore the stored negative key, e.g. special group 3 selects entry
            ' -3.
            CheckCombo(txtArtengruppe, ID_SpezielleGruppe * -1)
        Else
            CheckCombo(txtArtengruppe, 0)
        End If

        ' The registry default is the current year, which passes the setter's range check.
        Me.StartJahr = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_Startjahr", Year(Now))
        Me.EndJahr = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_Endjahr", Year(Now))
        Me.cboEPSG.EPSG = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_EPSG", Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen)
        Me.chk_UsePartPlaces.Checked = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UsePartPlaces", True)
        Me.chk_UseRatings_Year.Checked = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UseRatings_Year", True)
        Me.chk_UseCRatings.Checked = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UseCRatings", True)

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Fills one of the two FilterTextBox dropdowns and then selects sValue. If the box has no
    ''' table yet, or the cached dataset is no longer valid, it builds a new table. Otherwise it
    ''' only resets the visible columns and clears the table values. Any other control is ignored.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim Columns As List(Of String) = New List(Of String)
        Dim DisplayMember As String = ""
        Dim filter As String = ""

        If _App Is Nothing Then Exit Sub
        If Control Is Me.txtArt Then
            DisplayMember = _App?.NetObjects.ComboBoxDatasets.DisplayMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            ' A blank value becomes "0", which is the empty selection used elsewhere in this
            ' control.
            If sValue.Trim = "" Then sValue = 0
            If txtArt.DataTable Is Nothing Or _App?.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
                Columns.Clear()
                Columns.Add(DisplayMember)
                ' GetFFHIDsArtInSQL returns a list of species IDs. When it is empty, no filter is
                ' applied and every species is listed.
                filter = _App?.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                If filter.Trim <> "" Then filter = "ID_Art IN (" & filter & ")"
                With txtArt
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App?.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, filter, ""), DisplayMember, CStr(_App?.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)), Columns)

                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Columns.Clear()
                Columns.Add(DisplayMember)
                txtArt.VisibleColumns = Columns
                _App?.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If
            If txtArt.DisplayMember <> DisplayMember Then txtArt.DisplayMember = DisplayMember
            With txtArt
                ' Refresh comes before the value is set, so the value is matched against the
                ' current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With

        ElseIf Control Is Me.txtArtengruppe Then
            ' The group list uses the fixed column "Gruppe" and has no filter, so it always lists
            ' normal and special groups together.
            DisplayMember = "Gruppe"
            If sValue.Trim = "" Then sValue = 0
            If txtArtengruppe.DataTable Is Nothing Or _App?.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen) = False Then
                Columns.Clear()
                Columns.Add(DisplayMember)
                With txtArtengruppe
                    .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                    .OwnerForm = Me.ParentForm

                    .AddDataTable(_App?.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", ""), DisplayMember, CStr(_App?.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen)), Columns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Columns.Clear()
                Columns.Add(DisplayMember)
                txtArtengruppe.VisibleColumns = Columns
                _App?.NetObjects.ComboBoxDatasets.ClearValues(txtArtengruppe.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArtengruppen)
            End If
            If txtArtengruppe.DisplayMember <> DisplayMember Then txtArtengruppe.DisplayMember = DisplayMember
            With txtArtengruppe
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
    Private Sub txtEndJahr_ValueChanged() Handles txtEndJahr.ValueChanged
        If _IsLoading Then Exit Sub

        ' Only numeric end years are saved, so a blank box keeps the last stored year.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtEndJahr.Value) Then _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_Endjahr", txtEndJahr.Value)
    End Sub

    Private Sub txtStartJahr_ValueChanged() Handles txtStartJahr.ValueChanged
        If _IsLoading Then Exit Sub
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtStartJahr.Value) Then _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_Startjahr", txtStartJahr.Value)
    End Sub

    Private Sub cboEPSG_EPSGChanged() Handles cboEPSG.EPSGChanged
        If _IsLoading Then Exit Sub
        ' Also requires Application to be set, because the registry key includes the application
        ' title.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboEPSG.EPSG) And Application IsNot Nothing Then _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_EPSG", cboEPSG.EPSG)
    End Sub

    ''' <summary>
    ''' One handler serves all three checkboxes and saves all three values, whichever box changed.
    ''' </summary>
    Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UseRatings_Year.CheckedChanged, chk_UsePartPlaces.CheckedChanged, chk_UseCRatings.CheckedChanged
        If _IsLoading Then Exit Sub
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UsePartPlaces", chk_UsePartPlaces.Checked)
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UseRatings_Year", chk_UseRatings_Year.Checked)
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_1_UseCRatings", chk_UseCRatings.Checked)
    End Sub

    Private Sub txtArtengruppe_ValueChanged(Sender As Object) Handles txtArtengruppe.ValueChanged
        ' Choosing any group, normal or special, resets the species to 0. The two dropdowns
        ' therefore never both hold a selection after a user change.
        If Me.ID_Artengruppe > 0 OrElse Me.ID_SpezielleGruppe > 0 Then
            Me.txtArt.Value = 0
        End If
    End Sub

    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ' The reverse of the group rule: choosing a species resets the group box to 0, which makes
        ' both group properties return 0.
        If Me.ID_Art > 0 Then
            Me.txtArtengruppe.Value = 0
        End If
    End Sub
End Class
