' A user control for picking a species from a filtered dropdown, a single year and a set of
' checked places, which are shown by the embedded List_Orte list. Application must be set before
' LoadData, because CheckCombo does nothing without it and LoadData reads the application title
' through it. LoadData raises _IsLoading so that restoring the saved year does not write it back
' or reload the list early. After loading, changes to the year or species push the new values into
' List_Orte and reload it. The year is stored in the registry under the key FFH_Analysis_4_Jahr.
Namespace DevEx
Public Class FFH_Analysis_4
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
    Private _Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring

#Region "Property Genutzt"

    <ComponentModel.Browsable(False), ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Shadows Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, so the previously assigned application stays in place.
            If value Is Nothing Then Exit Property

            _App = value
            cmdCheckAll.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Selektion_Alles_Waehlen_16x16)
            cmdCheckNone.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Selektion_Alles_Abwaehlen_16x16)

            List_Orte.Application = _App
            ' The list gets the current mode here but is not reloaded. Only the Mode setter and
            ' LoadData trigger a reload.
            List_Orte.Mode = _Mode
        End Set
    End Property

    Public Property Mode As BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As BaseClasses.clsEnums.eFFHMode)
            _Mode = value

            List_Orte.Mode = _Mode
            List_Orte.ReloadData()
        End Set
    End Property

    Public Property Jahr As Integer
        Get
            ' A non-numeric entry yields 0 instead of an error.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return txtJahr.Value
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            ' Years of 1752 or lower are ignored and the control keeps its previous value. For
            ' example, Jahr = 0 leaves txtJahr unchanged.
            If value > 1752 Then
                txtJahr.Value = value
            End If
        End Set
    End Property

    Public ReadOnly Property ID_Art As Integer
        Get
            ' An empty or non-numeric selection yields 0, which LoadData and the list treat as no
            ' species chosen.
            If IsNumeric(txtArt.Value) Then
                Return txtArt.Value
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Orte As List(Of String)
        Get
            Return List_Orte.Checked_Items
        End Get
    End Property

#End Region 'Property Genutzt

#Region "Layout"
    ''' <summary>
    ''' Skaliert die Bedienelemente in Abhängigkeit vom eingestellten Font.
    ''' </summary>
    Protected Overrides Sub ApplyLayoutZeilen()
        MyBase.ApplyLayoutZeilen()

        Dim hoehe = NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.Zeilenhoehe(Me.Font)
        ' A height below 1 skips resizing. Otherwise both buttons become squares of hoehe by
        ' hoehe, because MinSize and MaxSize are set to the same size.
        If hoehe < 1 Then Exit Sub

        For Each layItem As DevExpress.XtraLayout.LayoutControlItem In {itemCheckAll, itemCheckNone}
            NORNERIO.Standard.Controls.DevEx.clsLayoutZeilen.SetItemHeight(layItem, hoehe)
            layItem.MinSize = New Size(hoehe, hoehe)
            layItem.MaxSize = New Size(hoehe, hoehe)
        Next
    End Sub
#End Region 'Layout

#Region "Usersteuerung"

    Public Sub LoadData()
        _IsLoading = True

        ' The dropdown data source is rebuilt or reset first, and the current species ID is then
        ' re-applied to it.
        CheckCombo(txtArt, CStr(ID_Art))

        List_Orte.Application = _App
        List_Orte.ReloadData()

        ' Restores the last saved year, defaulting to the current year. The setter discards stored
        ' values of 1752 or lower.
        Me.Jahr = CStr(Me.Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_4_Jahr", Year(Now())))

        ' Start and end get the same year, so the list covers exactly one year.
        List_Orte.EndJahr = Jahr
        List_Orte.StartJahr = Jahr

        _IsLoading = False

        ' Once loading is finished, a selected species is pushed to the list explicitly, which
        ' triggers its reload.
        If ID_Art > 0 Then
            txtArt_ValueChanged(txtArt)
        End If
    End Sub

    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim lFelder As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sFilter As String = ""

        ' Without an application there is no data source to build.
        If _App Is Nothing Then Exit Sub

        '*** Combos
        If Control Is txtArt Then
            sDisplayMember = "Art_User_Display"
            ' An empty value becomes "0", meaning no selection.
            If sValue.Trim = "" Then sValue = "0"

            ' Or evaluates both sides. The table is rebuilt when none exists yet or when the
            ' species dataset is not cached.
            If txtArt.DataTable Is Nothing Or _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
                lFelder.Clear()
                lFelder.Add(sDisplayMember)

                sFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Me.Application)
                ' If the helper returns, for example, "12,15", the filter becomes "ID_Art IN
                ' (12,15)". An empty result leaves the list unfiltered.
                If sFilter.Trim <> "" Then sFilter = "ID_Art IN (" & sFilter & ")"

                With txtArt
                    .Type = Standard.Controls.DevEx.filterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, sFilter),
                                  sDisplayMember, _App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten), lFelder)
                End With
            Else
                ' The existing table is reused, so only its visible columns are reset and its
                ' values cleared.
                lFelder.Clear()
                lFelder.Add(sDisplayMember)
                txtArt.VisibleColumns = lFelder

                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If

            If txtArt.DisplayMember <> sDisplayMember Then
                txtArt.DisplayMember = sDisplayMember
            End If

            With txtArt
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region 'Usersteuerung

#Region "Validierung"
    Private Sub txtStartJahr_ValueChanged(Sender As Object) Handles txtJahr.ValueChanged
        ' Skipped while LoadData runs, so the restored year is neither saved back nor causes a
        ' second reload.
        If _IsLoading Then Exit Sub

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahr.Value) Then
            ' Only numeric years are persisted. They then become both the start and end year of
            ' the list before it reloads.
            Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_4_Jahr", txtJahr.Value)

            List_Orte.StartJahr = txtJahr.Value
            List_Orte.EndJahr = txtJahr.Value

            List_Orte.ReloadData()
        End If
    End Sub
#End Region 'Validierung

#Region "Controlmanagement"
    Private Sub cmdCheckAll_Click(sender As Object, e As EventArgs) Handles cmdCheckAll.Click
        List_Orte.CheckAll()
    End Sub

    Private Sub cmdCheckNone_Click(sender As Object, e As EventArgs) Handles cmdCheckNone.Click
        List_Orte.CheckNone()
    End Sub

    Friend Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ' A non-numeric selection passes 0 to the list.
        List_Orte.FFH_IDArt = ID_Art
        List_Orte.ReloadData()
    End Sub
#End Region 'Controlmanagement

End Class
End Namespace
