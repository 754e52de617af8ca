' Shows per-criterion ratings of one habitat type at one location and year in
' DataGrid_Bewertungen, with aggregated totals in DataGrid_Gesamtbewertung.
' RefreshGesamtbewertungen feeds eligible criterion rows into a clsFFHLRTAggregation. It writes
' the three partial totals, with their expert overrides, into the summary grid before it writes
' the overall total, and shows every value from 1 to 3 as a letter. The context-menu Opening
' handlers enable items from the selection count, from GUID_Ort_UG and GUID_Ort_TF, or from cell
' values of the selected row. CopyBewertungen saves the current state, offers earlier reporting
' periods from the database, copies the chosen one into _Jahr and reloads.
' cmdAggregationBundesland runs a looser aggregation over all rows into a dialog, and the other
' buttons toggle display properties or open other views.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class FFHLRT_Bewertungen
    Inherits UserControl

#Region "Declarations"

    Private _IsInit As Boolean = False

    Private _IsLoadingGrid As Boolean = False

    Private _IsWriteProtected As Boolean = False


    Private _GUID_Ort As String = ""

    Private _GUID_Ort_UG As String = ""

    Private _GUID_Ort_TF As String = ""

    Private _GUID_Ort_Grid As String = ""

    Private _GUID_Beobachter As String = ""

    Private _ID_LRT As Integer = 0

    ''' <summary>
    ''' Year the control works on; CopyBewertungen uses it as the copy target and leaves its
    ''' reporting period out of the offered sources.
    ''' </summary>
    Private _Jahr As Integer = 0


    Private _Map_Resized As Boolean = False

    Private _IDs_LRTArten As Dictionary(Of Integer, List(Of Integer)) = New Dictionary(Of Integer, List(Of Integer))

    Dim _Last_DataKey As String = ""


#End Region ' Declarations

#Region "Properties"


#End Region ' Properties

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the summary grid from the criterion grid in three passes: collect criterion rows,
    ''' write the three partial totals, then write the overall total. The overall total needs its
    ''' own pass because the expert overrides of the partial rows are pushed into oAggregation
    ''' during the second pass.
    ''' </summary>
    Private Sub RefreshGesamtbewertungen()
        Dim oAggregation As clsFFHLRTAggregation
        Dim iID_KBSLRT, iID_Gruppe, iID_Mapping, iID_DataType, iBewertung, iBewertungGutachterlich As Integer
        Dim sIDs_Required As String = ""

        oAggregation = New clsFFHLRTAggregation

        ' Empty cells become 0 or "" through NZ, so a row with no rating is still added with
        ' rating 0 rather than throwing in CInt.
        For Each oRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            iID_DataType = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_DataType").Value, 0))
            iID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRT").Value, 0))
            iID_Gruppe = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRTGruppe").Value, 0))
            iID_Mapping = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_Mapping").Value, 0))
            iBewertung = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Grid").Value, 0))
            iBewertungGutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
            sIDs_Required = CStr(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("IDs_Required").Value, ""))

            ' Rows without a mapping (ID_Mapping 0) never reach the aggregation.
            If iID_Mapping <> 0 Then
                ' With no IDs_Required, the row's own criterion ID is used as its requirement key,
                ' e.g. ID_KBSLRT 42 gives "42".
                If sIDs_Required.Trim = "" Then sIDs_Required = iID_KBSLRT.ToString.Trim

                ' Data types 6 through 17 are excluded here; the Bundesland dialog excludes the
                ' wider range 6 through 21.
                Select Case iID_DataType
                    Case 6 To 17
                        Continue For
                End Select

                ' The summary criteria can also appear in the criterion grid; they are skipped so
                ' that a total is not fed back into its own aggregation.
                Select Case iID_KBSLRT
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar), _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen), _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                        Continue For
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
                        Continue For
                End Select

                oAggregation.AddBewertung(sIDs_Required, iID_Gruppe, iID_DataType, iBewertung, iBewertungGutachterlich)
            End If
        Next

        ' For each of the three partial-total rows, the computed value goes into Bewertung_Grid
        ' and the row's expert override is read back into oAggregation. Any other row is left
        ' untouched, including its text.
        For Each oRow As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
            iID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRT").Value, 0))

            Select Case iID_KBSLRT
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                    oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungArteninventar
                    oAggregation.Gutachterlich_Art = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                    oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungHabitat
                    oAggregation.Gutachterlich_Hab = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                    oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungBeeintraechtigung
                    oAggregation.Gutachterlich_Beein = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
                Case Else
                    Continue For
            End Select

            ' Maps 1, 2 and 3 to A, B and C; 0 (no result) or any other value shows "---".
            Select Case oRow.Cells("Bewertung_Grid").Value
                Case 1
                    oRow.Cells("Bewertung_Text").Value = "A"
                Case 2
                    oRow.Cells("Bewertung_Text").Value = "B"
                Case 3
                    oRow.Cells("Bewertung_Text").Value = "C"
                Case Else
                    oRow.Cells("Bewertung_Text").Value = "---"
            End Select
        Next

        ' Runs only after all three overrides are set, so BewertungGesamt is read with every
        ' override in place.
        For Each oRow As DataGridViewRow In DataGrid_Gesamtbewertung.Rows
            iID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRT").Value, 0))

            Select Case iID_KBSLRT
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
                    oRow.Cells("Bewertung_Grid").Value = oAggregation.BewertungGesamt
                Case Else
                    Continue For
            End Select

            Select Case oRow.Cells("Bewertung_Grid").Value
                Case 1
                    oRow.Cells("Bewertung_Text").Value = "A"
                Case 2
                    oRow.Cells("Bewertung_Text").Value = "B"
                Case 3
                    oRow.Cells("Bewertung_Text").Value = "C"
                Case Else
                    oRow.Cells("Bewertung_Text").Value = "---"
            End Select
        Next

        RefreshRowStyle(True)
        RefreshStatusBar()
    End Sub

    ''' <summary>
    ''' An empty selection passes Nothing in place of a row; otherwise only the first selected row
    ''' is passed, even when several rows are selected.
    ''' </summary>
    Private Sub DataGrid_Bewertungen_SelectionChanged(sender As Object, e As EventArgs) Handles DataGrid_Bewertungen.SelectionChanged
        Dim oRow As DataGridViewRow

        If DataGrid_Bewertungen.SelectedRows.Count = 0 Then
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, Nothing)
        Else
            oRow = DataGrid_Bewertungen.SelectedRows(0)
            Application.NetObjects.Functions.RefreshFFHInfoData(InfoBar, oRow)
        End If
    End Sub

    ''' <summary>
    ''' Each map entry stays disabled while its GUID equals the empty GUID.
    ''' </summary>
    Private Sub _ContextMenu_Map_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Map.Opening
        _ContextMenu_Map.Items(cCMenu_Map_UG.ToString).Enabled = Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)
        _ContextMenu_Map.Items(cCMenu_Map_TG.ToString).Enabled = Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)
    End Sub

    ''' <summary>
    ''' Editing, deleting and parameter info need exactly one selected row. Logs and species or
    ''' group editing start disabled and are enabled below only from that row's cell values.
    ''' </summary>
    Private Sub _ContextMenu_List_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List.Opening
        _ContextMenu_List.Items(cCMenu_List_Edit_Gutachterlich_Begruendung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
        _ContextMenu_List.Items(cCMenu_List_Edit_Bemerkung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
        _ContextMenu_List.Items(cCMenu_List_Delete_Bewertung.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
        _ContextMenu_List.Items(cCMenu_List_Show_ParameterInfos.ToString).Enabled = (DataGrid_Bewertungen.SelectedRows.Count = 1)
        _ContextMenu_List.Items(cCMenu_List_Show_Logs.ToString).Enabled = False
        _ContextMenu_List.Items(cCMenu_List_Edit_Arten.ToString).Enabled = False
        _ContextMenu_List.Items(cCMenu_List_Edit_Group.ToString).Enabled = False

        If DataGrid_Bewertungen.SelectedRows.Count = 1 Then
            ' IsNumber guards the CInt, so an empty or non-numeric Anzahl_Logs leaves the item
            ' disabled instead of throwing.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.SelectedRows(0).Cells("Anzahl_Logs").Value) Then
                If CInt(DataGrid_Bewertungen.SelectedRows(0).Cells("Anzahl_Logs").Value) > 0 Then
                    _ContextMenu_List.Items(cCMenu_List_Show_Logs.ToString).Enabled = True
                End If
            End If

            ' A positive species-list ID enables both the species item and the group item.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.SelectedRows(0).Cells("ID_LRTArtenliste").Value) Then
                If CInt(DataGrid_Bewertungen.SelectedRows(0).Cells("ID_LRTArtenliste").Value) > 0 Then
                    _ContextMenu_List.Items(cCMenu_List_Edit_Arten.ToString).Enabled = True
                    _ContextMenu_List.Items(cCMenu_List_Edit_Group.ToString).Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub _ContextMenu_List_Gesamtbewertung_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_List_Gesamtbewertung.Opening
        _ContextMenu_List_Gesamtbewertung.Items(cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung.ToString).Enabled = (DataGrid_Gesamtbewertung.SelectedRows.Count = 1)
    End Sub

    ''' <summary>
    ''' Same rule as the map menu: each entry needs a non-empty GUID.
    ''' </summary>
    Private Sub _ContextMenu_Edit_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_Edit.Opening
        _ContextMenu_Edit.Items(cCMenu_Edit_UG.ToString).Enabled = Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_UG, Guid.Empty.ToString)
        _ContextMenu_Edit.Items(cCMenu_Edit_TG.ToString).Enabled = Not Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort_TF, Guid.Empty.ToString)
    End Sub

    ''' <summary>
    ''' Puts the splitter 155 pixels above the bottom of SplitterGrid. For example, a height of 600
    ''' gives a distance of 445, so the lower part keeps a fixed height while the upper grid takes
    ''' any growth.
    ''' </summary>
    Private Sub DataGrid_Gesamtbewertung_Resize(sender As Object, e As EventArgs) Handles DataGrid_Gesamtbewertung.Resize
        SplitterGrid.SplitterDistance = SplitterGrid.Height - 100 - 55
    End Sub

    Private Sub cmdCopy_Click(sender As Object, e As EventArgs) Handles cmdCopy.Click
        CopyBewertungen()
    End Sub

    ''' <summary>
    ''' Shows the change log of one criterion in a read-only modal table, newest entry first. It
    ''' returns without a dialog when the row is Nothing, its ID is missing, non-numeric or below 1,
    ''' or no dataset comes back.
    ''' </summary>
    Public Sub ShowKBSLogs(oRow As DataGridViewRow)
        Dim iID_KBSLRT As Integer = 0
        Dim sHeading As String = ""
        Dim oDS As DataSet = Nothing

        If oRow Is Nothing Then Return

        ' A non-numeric or empty ID leaves iID_KBSLRT at 0, and the check below then ends the
        ' call.
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(oRow.Cells("ID_KBSLRT").Value) Then iID_KBSLRT = CInt(oRow.Cells("ID_KBSLRT").Value)
        sHeading = CStr(oRow.Cells("Kriterium").Value)

        If iID_KBSLRT < 1 Then Return

        ' The ID is an Integer at this point, so only digits are joined into the SQL text.
        oDS = _App.Database.GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLRTLog WHERE ID_KBSLRT=" & iID_KBSLRT & " ORDER BY Datum DESC")
        If oDS Is Nothing Then Return

        Dim oForm As New Standard.Components.Forms.frmShowTable

        With oForm.GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = True
            .IsUseGridLines = True
            .IsReadOnly = True
            .FixedColumnWidths_Set("Datum", 100)
            .ColumnCaptions_Set("LogText", "Protokolleintrag")
            .BeginUpdate()
            .SetDataSource(oDS.Tables(0), True, True)
            .EndUpdate(True)
            .Refresh()
            .SetColumnWidthsResizeToFit(500, True)
        End With

        ' A blank criterion name falls back to the plain heading.
        If sHeading.Trim <> "" Then
            sHeading = "Änderungsprotokoll: " & sHeading
        Else
            sHeading = "Änderungsprotokoll"
        End If

        With oForm
            .Text = _App.Version.AppTitle
            .Heading = sHeading
            ' Picks the singular text for exactly one entry; zero and several entries get the
            ' plural.
            If oDS.Tables(0).Rows.Count = 1 Then
                .Description = "1 Element"
            Else
                .Description = oDS.Tables(0).Rows.Count & " Elemente"
            End If
            .ShowDialog(Me)
        End With
    End Sub

    ''' <summary>
    ''' Copies rating criteria from an earlier reporting period into _Jahr for the current habitat
    ''' type and location, then reloads and reports how many were copied. Store(True) runs before
    ''' the copy and before ReloadData, so the current grid state is handed to Store before the data
    ''' is replaced.
    ''' </summary>
    Public Sub CopyBewertungen()
        Dim oDS As DataSet
        Dim oInput As Standard.Components.Forms.frmInput
        Dim iJahr As Integer
        Dim sSQL As New StringBuilder
        Dim oJahre As New SortedSet(Of Integer)

        Store(True)

        oInput = New Standard.Components.Forms.frmInput
        With oInput
            .IsHeaderVisible = True
            .Text = _App.Version.AppTitle
            .HeaderText = "Bewertungsmerkmale übernehmen"
            .Type = Eingabe.eType.DropDown
            .ClearItems()
        End With

        ' Selects the distinct years that already hold ratings for this habitat type and location.
        ' Only criteria flagged for the active Bundesland and marked visible count.
        sSQL.Append("SELECT DISTINCT tblFFHLRTBewertung.Jahr AS Jahr FROM tblFFHLRTBewertung ")
        sSQL.Append("LEFT OUTER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
        sSQL.Append("WHERE ")
        sSQL.Append("tblFFHKBSLRT.ID_LRT=" & ID_LRT & " AND tblFFHLRTBewertung.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
        sSQL.Append("AND tblFFHKBSLRT.Flag_" & CInt(Application.System.Bundesland) & "=1 ")
        sSQL.Append("AND tblFFHKBSLRT.Flag_Visible=1 ")
        sSQL.Append("ORDER BY tblFFHLRTBewertung.Jahr")

        oDS = _App.Database.GetDataset(sSQL.ToString)

        ' Each year is turned into the end year of its reporting period, so several years in one
        ' period give a single entry. For example, if 2015 and 2017 map to the same end year, that
        ' year is added once. The period that contains _Jahr is never offered.
        For Each oRow As DataRow In oDS.Tables(0).Rows
            iJahr = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow("Jahr"), 0))
            iJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)
            If Not oJahre.Contains(iJahr) Then
                If iJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Jahr) Then Continue For
                oJahre.Add(iJahr)
            End If
        Next

        ' SortedSet yields ascending order, so the dropdown lists the oldest period first.
        For Each iJahr In oJahre
            oInput.AddItem(iJahr, "aus Berichtszeitraum " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(iJahr) & " bis " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr) & " übernehmen")
        Next

        ' Preselects the latest period. With no periods, ElementAtOrDefault(-1) returns 0, so the
        ' value becomes "0".
        oInput.Value = CStr(oJahre.ElementAtOrDefault(oJahre.Count - 1))

        ' Any result other than OK cancels without copying.
        If oInput.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Return

        iJahr = CInt(oInput.Value)

        ' The check is made for the target year _Jahr, not the chosen source, and only an explicit
        ' Yes lets existing data be replaced.
        If _App.NetObjects.Functions.Exist_tblFFHLRTBewertung(_App, ID_LRT, GUID_Ort, _Jahr) Then
            If MessageBox.Show("Für das angegebene Jahr sind bereits Daten in der Datenbank enthalten." & vbCrLf & vbCrLf & "Möchten Sie diese Daten wirklich ersetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        End If

        ' iJahr is reused: from here on it holds the number of copied criteria that the copy
        ' function returns, not a year.
        iJahr = _App.NetObjects.Functions.Copy_tblFFHLRTBewertungen(_App, ID_LRT, GUID_Ort, iJahr, _Jahr)

        ReloadData()

        ' Chooses the message text by count: none, exactly one, or several.
        Select Case iJahr
            Case 0
                MessageBox.Show("Es konnte kein Bewertungsmerkmal übernommen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case 1
                MessageBox.Show("Es wurde 1 Bewertungsmerkmal übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case Else
                MessageBox.Show("Es wurden " & iJahr & " Bewertungsmerkmale übernommen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
    End Sub

    ''' <summary>
    ''' Sets a padding of one pixel and then zero again; the final padding is zero, and each change
    ''' of Padding raises a layout pass on Panel1.
    ''' </summary>
    Private Sub FFH_Bewertungen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SplitterGrid.Panel1.Padding = New Padding(0, 0, 1, 0)
        SplitterGrid.Panel1.Padding = New Padding(0, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Aggregates every criterion row and shows the four totals in a modal dialog, without changing
    ''' either grid. Unlike RefreshGesamtbewertungen, it does not filter on ID_Mapping and it skips
    ''' data types 6 through 21. It also reads the expert overrides from the summary criteria found
    ''' in the criterion grid.
    ''' </summary>
    Private Sub cmdAggregationBundesland_Click(sender As Object, e As EventArgs) Handles cmdAggregationBundesland.Click
        Dim oForm As New frmFFHLRTAggregation
        Dim oAggregation As clsFFHLRTAggregation
        Dim iID_KBSLRT, iID_Gruppe, iID_Mapping, iID_DataType, iBewertung, iBewertungGutachterlich As Integer
        Dim sIDs_Required As String = ""

        oAggregation = New clsFFHLRTAggregation

        For Each oRow As DataGridViewRow In DataGrid_Bewertungen.Rows
            iID_DataType = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_DataType").Value, 0))
            iID_KBSLRT = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRT").Value, 0))
            iID_Gruppe = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_KBSLRTGruppe").Value, 0))
            iID_Mapping = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("ID_Mapping").Value, 0))
            iBewertung = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Grid").Value, 0))
            iBewertungGutachterlich = CInt(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("Bewertung_Gutachterlich_Grid").Value, 0))
            sIDs_Required = CStr(Standard.Components.clsGlobalFunctions.NZ(oRow.Cells("IDs_Required").Value, ""))

            ' Same fallback as in RefreshGesamtbewertungen: a missing IDs_Required becomes the
            ' row's own criterion ID.
            If sIDs_Required.Trim = "" Then sIDs_Required = iID_KBSLRT.ToString.Trim

            Select Case iID_DataType
                Case 6 To 21
                    Continue For
            End Select

            ' A partial-total row sets its override and then still falls through to AddBewertung;
            ' only the overall-total row is skipped entirely.
            Select Case iID_KBSLRT
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Arteninventar)
                    oAggregation.Gutachterlich_Art = iBewertungGutachterlich
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                    oAggregation.Gutachterlich_Hab = iBewertungGutachterlich
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Beeinträchtigungen)
                    oAggregation.Gutachterlich_Beein = iBewertungGutachterlich
                Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Jahr)
                    Continue For
            End Select

            oAggregation.AddBewertung(sIDs_Required, iID_Gruppe, iID_DataType, iBewertung, iBewertungGutachterlich)
        Next

        ' RefreshGrid is called after all four values are assigned and before the dialog opens, so
        ' the grid is filled when it first appears.
        With oForm
            .Application = _App
            .Caption = "Aggregierte Gesamtbewertungen (alle Merkmale)"
            .Bewertung_Arteninventar = oAggregation.BewertungArteninventar
            .Bewertung_Habitatstrukturen = oAggregation.BewertungHabitat
            .Bewertung_Beeintraechtigung = oAggregation.BewertungBeeintraechtigung
            .Bewertung_Gesamtbewertung = oAggregation.BewertungGesamt
            .RefreshGrid()
            .ShowDialog()
        End With
    End Sub

    Private Sub DataGrid_Bewertungen_MouseDown(sender As Object, e As MouseEventArgs) Handles DataGrid_Bewertungen.MouseDown
        Dim oControls As New clsControls
        oControls.SetMouseButtonSelection(sender, e)
    End Sub

    ''' <summary>
    ''' Each click inverts IsShowGesamtbewertungen, so a second click restores the earlier state;
    ''' the parameter, empty-data and extra-info buttons below follow the same pattern.
    ''' </summary>
    Private Sub cmdGesamtbewertungen_Click(sender As Object, e As EventArgs) Handles cmdGesamtbewertungen.Click
        IsShowGesamtbewertungen = Not IsShowGesamtbewertungen
    End Sub

    Private Sub cmdParameterInfos_Click(sender As Object, e As EventArgs) Handles cmdParameterInfos.Click
        IsShowParameterInfos = Not IsShowParameterInfos
    End Sub

    Private Sub cmdShowPDF_Click(sender As Object, e As EventArgs) Handles cmdShowPDF.Click
        ShowFFHPDF()
    End Sub

    Private Sub cmdOtherData_Click(sender As Object, e As EventArgs) Handles cmdOtherData.Click
        ShowOtherData()
    End Sub

    Private Sub cmdEmptyData_Click(sender As Object, e As EventArgs) Handles cmdEmptyData.Click
        IsShowEmptyParameters = Not IsShowEmptyParameters
    End Sub

    Private Sub cmdZusatzinfos_Click(sender As Object, e As EventArgs) Handles cmdZusatzinfos.Click
        IsShowZusatzinfos = Not IsShowZusatzinfos
    End Sub

End Class
