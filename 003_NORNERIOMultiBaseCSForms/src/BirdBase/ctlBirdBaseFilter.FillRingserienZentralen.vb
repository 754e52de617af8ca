' Fills the two linked dropdowns of the bird-base filter and handles its picker and apply buttons.
' The centre list depends on the centre-type selection (1 all, 2 home, 3 non-home), and the
' ring-series list depends on both the type and the chosen centre. Changing the type reloads the
' centres, clears the centre and then rebuilds the ring series; changing only the centre rebuilds
' only the ring series. The region and place pickers show the chosen name in Value and keep its
' GUID in Tag. Applying the filter raises SetFilter with the result of GetFilter.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports System.Runtime.ConstrainedExecution
Imports System.Windows
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboBoxDatasets

Namespace BirdBase
Partial Public Class ctlBirdBaseFilter
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the ring-series dropdown from tblRingserien, limited to this module's ID_AddIn and
    ''' to the centres implied by the type or by the chosen centre. It then prepends placeholder
    ''' rows and preselects a value. For non-home centres, the IsUseKARingserieForNotHomeZentralen
    ''' setting can replace the real series with the K.A. and R.U. entries.
    ''' </summary>
    Private Sub FillRingserien()
        Dim SQL As New StringBuilder
        Dim Columns As New List(Of String)
        Dim zGuid As String = ""
        Dim dt As DataTable = Nothing
        Dim dr As DataRow
        Dim NewGuid As String
        Dim IsUseKARingserieForNotHomeZentralen As Boolean

        NewGuid = System.Guid.Empty.ToString
        IsUseKARingserieForNotHomeZentralen = False

        ' The previous table is disposed and detached before a new one is built, so each call
        ' starts from a fresh list.
        If txtRingserie.DataTable IsNot Nothing Then
            txtRingserie.DataTable?.Dispose()
            txtRingserie.DataTable = Nothing
        End If

        ' With no centre chosen, the centre type alone decides which series are listed.
        If clsGlobalFunctions.GUID_Empty(txtZentrale.Value) Then
            Select Case txtZentralenTyp.Value
                Case 1      'Alle Zentralen
                    ' For "all centres" the local flag only follows the setting; the query still
                    ' returns every series of the module, and the flag adds K.A. and R.U. on top.
                    If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then IsUseKARingserieForNotHomeZentralen = True
                    SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                    SQL.Append("FROM tblRingserien ")
                    SQL.Append("WHERE ID_AddIn=" & cID_Modul)
                    dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                Case 2      'nur Homezentralen
                    IsUseKARingserieForNotHomeZentralen = False
                    SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                    SQL.Append("FROM tblRingserien ")
                    SQL.Append("WHERE Zentrale IN (" & Application.NetObjects.BirdBaseZentralen.HomeZentraleInSQL & ") AND ID_AddIn=" & cID_Modul)
                    dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                Case 3      'nur nicht Home-Zentralen
                    If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                        SQL.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                        SQL.Append("FROM tblRingserien ")
                        ' WHERE 1=0 returns no rows but still yields a table with the Ringserie
                        ' and GUID_Ringserie columns, so the placeholder rows below can be added.
                        ' The list then holds only the placeholders.
                        SQL.Append("WHERE 1=0")
                        dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                        IsUseKARingserieForNotHomeZentralen = True
                    Else
                        SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                        SQL.Append("FROM tblRingserien ")
                        SQL.Append("WHERE Zentrale IN (" & Application.NetObjects.BirdBaseZentralen.NotHomeZentraleInSQL & ") AND ID_AddIn=" & cID_Modul)
                        dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                        IsUseKARingserieForNotHomeZentralen = False
                    End If

            End Select
        Else
            ' Builds the selected centre's SQL list for the IN clause of both queries below.
            zGuid = Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(txtZentrale.Value).Zentrale_Alias_InSQL(True)

            If Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(txtZentrale.Value).IsHomeZentrale Then     'Homezentrale
                SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                SQL.Append("FROM tblRingserien ")
                SQL.Append("WHERE Zentrale IN (" & zGuid.Trim & ") AND ID_AddIn=" & cID_Modul)
                dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                IsUseKARingserieForNotHomeZentralen = False
            Else    'keine Homezentrale
                If Application.Optionen.BirdBaseSettings.IsUseKARingserieForNotHomeZentralen Then
                    SQL.Append("SELECT Ringserie AS Ringserie, Ringserie AS GUID_Ringserie ")
                    SQL.Append("FROM tblRingserien ")
                    ' Same empty-table query as for type 3: a non-home centre lists only the
                    ' placeholders when the setting is on.
                    SQL.Append("WHERE 1=0")
                    dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                    IsUseKARingserieForNotHomeZentralen = True
                Else
                    SQL.Append("SELECT Ringserie AS Ringserie, GUID_Ringserie AS GUID_Ringserie ")
                    SQL.Append("FROM tblRingserien ")
                    SQL.Append("WHERE Zentrale IN (" & zGuid.Trim & ") AND ID_AddIn=" & cID_Modul)
                    dt = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0).Tables(0)
                    IsUseKARingserieForNotHomeZentralen = False
                End If
            End If

        End If

        ' Every list gets "- keine Auswahl -" with the empty GUID as its first row, the entry that
        ' selects no ring series.
        dr = dt.NewRow
        With dr
            .Item("Ringserie") = "- keine Auswahl -"
            .Item("GUID_Ringserie") = System.Guid.Empty.ToString
        End With
        dt.Rows.InsertAt(dr, 0)

        NewGuid = System.Guid.Empty.ToString

        ' Each InsertAt at index 0 pushes earlier rows down, so the final order is R.U., K.A., "-
        ' keine Auswahl -", then the query rows.
        If IsUseKARingserieForNotHomeZentralen = True Then
            dr = dt.NewRow
            With dr
                .Item("Ringserie") = "K.A."
                .Item("GUID_Ringserie") = cGUID_KA
            End With
            dt.Rows.InsertAt(dr, 0)

            ' Type 3 preselects K.A. Type 1 preselects K.A. only when a specific non-home centre
            ' is chosen, otherwise the empty GUID. Any other type keeps the empty GUID.
            Select Case txtZentralenTyp.Value
                Case 3                  'nur nicht Home-Zentralen
                    NewGuid = cGUID_KA
                Case 1                  'Alle Zentralen
                    NewGuid = System.Guid.Empty.ToString
                    If Not clsGlobalFunctions.GUID_Empty(txtZentrale.Value) Then
                        If Not Application.NetObjects.BirdBaseZentralen.ZentraleByGUID(txtZentrale.Value).IsHomeZentrale Then NewGuid = cGUID_KA
                    End If
            End Select

            dr = dt.NewRow
            With dr
                .Item("Ringserie") = "R.U."
                .Item("GUID_Ringserie") = cGUID_RU
            End With
            dt.Rows.InsertAt(dr, 0)
        End If

        Columns.Add("Ringserie")
        With txtRingserie
            .Type = FilterTextBox.eType.DropDownList
            .IsReadOnly = False
            ' ParentForm is handed over as the owner form of the dropdown.
            .OwnerForm = ParentForm
            .ValueMember = "GUID_Ringserie"
            .DisplayMember = "Ringserie"
            ' The table is bound with Ringserie as the display column and GUID_Ringserie as the
            ' value, matching ValueMember and DisplayMember above.
            .AddDataTable(dt, "Ringserie", "GUID_Ringserie", Columns)
            .IsShowAllIfOnlyOneLeft = True
        End With

        ' The value is assigned only after the new table is bound and refreshed, so NewGuid can
        ' match one of its rows.
        If txtRingserie.MustRefresh Then txtRingserie.Refresh()
        txtRingserie.Value = NewGuid
    End Sub

    Private Sub FillZentralen()
        Dim Columns As New List(Of String)
        Dim FillDatString As String = ""

        ' Turns the centre type into the filter condition passed to StdDataTable. Type 1 and any
        ' unlisted value pass an empty condition.
        Select Case txtZentralenTyp.Value
            Case 1                  'Alle Zentralen
                FillDatString = ""
            Case 2                  'nur Homezentralen
                FillDatString = "Flag_HomeZentrale=1"
            Case 3                  'nur nicht Home-Zentralen
                FillDatString = "Flag_HomeZentrale=0"
        End Select

        Columns.Clear()
        ' The display column named by ComboBoxDatasets for the centre dataset is the only column
        ' the dropdown shows.
        Columns.Add(Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen))
        With txtZentrale
            .Type = FilterTextBox.eType.DropDownList
            .OwnerForm = ParentForm
            .AddDataTable(Application.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen, True, 0, cID_Modul, FillDatString, ""), Application.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), Application.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen), Columns)
            .IsShowAllIfOnlyOneLeft = True
        End With

        If txtZentrale.MustRefresh Then txtZentrale.Refresh()
        ' The centre is reset to the empty GUID after every reload, so the list always starts with
        ' no centre chosen.
        txtZentrale.Value = System.Guid.Empty.ToString()

        ' Clears the ring-series list and value. txtZentralenTyp_ValueChanged then rebuilds them
        ' through FillRingserien.
        txtRingserie.DataTable = Nothing
        txtRingserie.Value = ""
    End Sub

    ''' <summary>
    ''' Opens the region search and stores the chosen region: its name in Value and its GUID in Tag.
    ''' Cancelling or choosing nothing clears both.
    ''' </summary>
    Private Sub txtAdministrativeEinheit_ButtonClick(sender As Object) Handles txtAdministrativeEinheit.ButtonClick
        Dim GUID_Region_Cell As String = ""
        Dim oRegion As clsRegion = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        With SearchRegionen
            ' The selection is read only when the dialog returns OK; otherwise GUID_Region_Cell
            ' stays empty and the branch below clears the field.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                GUID_Region_Cell = .Selected_GUID_Region
            End If

        End With

        If GUID_Empty(GUID_Region_Cell) Then
            txtAdministrativeEinheit.Value = ""

            txtAdministrativeEinheit.Tag = Nothing
        Else
            ' Loads the region by its GUID to get the display name and the GUID kept in Tag.
            oRegion = New clsRegion(Application, GUID_Region_Cell)
            txtAdministrativeEinheit.Value = oRegion.Region

            txtAdministrativeEinheit.Tag = oRegion.GUID_Region
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Works like the region picker, but for places, using clsOrt and its Ortsbezeichnung.
    ''' </summary>
    Private Sub txtReferenzort_ButtonClick(sender As Object) Handles txtReferenzort.ButtonClick
        Dim GUID_Ort_Cell As String = ""
        Dim oOrt As clsOrt = Nothing

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        With SearchOrte
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Only a single selected place is taken; selecting none or several places clears
                ' the field.
                If .Selected_GUIDs_Ort.Count = 1 Then
                    GUID_Ort_Cell = .Selected_GUIDs_Ort(0).ToString()
                End If
            End If
        End With

        If GUID_Ort_Cell.Trim = "" Then
            txtReferenzort.Value = ""
            txtReferenzort.Tag = Nothing
        Else
            oOrt = New clsOrt(Application, GUID_Ort_Cell, False)
            txtReferenzort.Value = oOrt.Ortsbezeichnung
            txtReferenzort.Tag = oOrt.GUID_Ort
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False
    End Sub

    Private Sub DoSetFilter()
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the filter is built and the event handlers
        ' run.
        System.Windows.Forms.Application.DoEvents()

        ' Open dropdowns are closed before the filter values are read and raised.
        CloseCombos()

        RaiseEvent SetFilter(GetFilter())

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Both apply buttons go through the same DoSetFilter routine.
    ''' </summary>
    Private Sub cmdSetFilter_Click(sender As Object, e As EventArgs) Handles cmdSetFilter.Click, cmdSetFilter2.Click
        DoSetFilter()
    End Sub

    Private Sub txtZentrale_ValueChanged(Sender As Object) Handles txtZentrale.ValueChanged
        FillRingserien()
    End Sub

    Private Sub txtZentralenTyp_ValueChanged(Sender As Object) Handles txtZentralenTyp.ValueChanged
        ' The centres must be reloaded first, because FillZentralen resets the centre that
        ' FillRingserien reads.
        FillZentralen()
        FillRingserien()
    End Sub

End Class
End Namespace
