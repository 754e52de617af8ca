' Rebuilds the editing cells of a monitoring grid row to suit the row's data type, redraws the
' embedded map, switches the detail panes and hands map picks back to the control.
' RefreshRowStyle_Standard reads stored columns of a DataGridViewRow (ID_Datentyp, ID_Referenz,
' Wert, Data_1 to Data_4, CanAdd, CanDelete) and swaps the Eingabe_n and CreateNewItem cells for
' combo, check, text or button cells seeded from those values. RefreshDesign picks the visible
' detail pane from DetailModusInt and the general pane from ID_AddIn. RefreshMap and ShowInMap
' both draw on the shared xWGS84, yWGS84, HasGeometry and place geometry. CancelDataGridChanges
' pushes an open cell edit through the grid's end-edit handler before reloading the grid.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NetTopologySuite.Geometries

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

    'Die Standarddatenmuster "Anzahl" und "Genetik" wurden im Programm so umgesetzt, dass nur die Werte verändert
    'oder neue hinzugefügt wurden. Die Struktur wurde aus der Datenbank entnommen und jeweils fest im Programm
    'hinterlegt. Bei Kategorien die "gefüllt" wurden. Diese waren eine Art "Tabelle". Entsprechend so umgesetzt.
    'Das "Monitoring" an sich ist nur das zusammensetzen der verschiedenen Teilprogramme. In Zukunft kann es deshalb
    'zu ergänzungen und weiteren Vorlagen kommen.
    Private Sub RefreshRowStyle_Standard(ByVal oRow As DataGridViewRow)

        Dim eMonDataType As clsEnums.eMonitoringDataType
        Dim ID_Paramater As Integer
        ' DataIndex_1 stays 0 whenever the reference column is not numeric, so the combo cells
        ' below then get "0" as their value.
        Dim DataIndex_1 As Integer = 0
        Dim Zeile As Integer = 0

        ' NZ is given 0 as its fallback for all three values. ID_Datentyp goes straight into the
        ' enum, so a value that matches no Case below leaves the row's cells as they were.
        eMonDataType = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Datentyp").Value, 0)
        ID_Paramater = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Parameter").Value, 0)
        Zeile = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Zeile").Value, 0)

        Select Case eMonDataType

            ' All four list types put the same reference combo in Eingabe_1. They differ only in
            ' how Eingabe_2 is typed and whether an add or remove button is set.
            Case clsEnums.eMonitoringDataType.Auswahlliste_Einfach,
                 clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach,
                 clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl,
                 clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl

                With _App.NetObjects.ComboBoxDatasets
                    ' The reference list is filtered to the row's parameter. For example,
                    ' parameter 12 gives the filter "ID_Parameter=12".
                    Dim oDataTable As DataTable = .StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=" & ID_Paramater)

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Referenz").Value, 0)) Then DataIndex_1 = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Referenz").Value, 0)
                    ' A stored reference that is not in the filtered table is reset to 0, so the
                    ' combo never gets a value outside its own items. For example, ID_Referenz 7
                    ' with only 3 and 4 in the table becomes 0.
                    If oDataTable.Select("ID_Referenz=" & DataIndex_1).Length = 0 Then DataIndex_1 = 0

                    Dim Wert As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Wert").Value, "")
                    Dim oCBCell As DataGridViewComboBoxCell = GetDataGridViewComboBoxCell(oDataTable, .ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), .DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), DataIndex_1.ToString)
                    ' The new cell object is put into the row first, and the value is then set on
                    ' that cell, so the value lands on the combo cell and not on the cell it
                    ' replaced.
                    oRow.Cells("Eingabe_1") = oCBCell
                    oRow.Cells("Eingabe_1").Value = DataIndex_1.ToString

                    Select Case eMonDataType
                        
                        ' The "_Bemerkung_Zahl" types store Wert as a number through Val, which
                        ' reads leading digits and a period. So "3.5 m" gives 3.5 and "12,5" gives
                        ' 12. An empty Wert leaves the cell blank instead of showing 0.
                        Case clsEnums.eMonitoringDataType.Auswahlliste_Einfach_Bemerkung_Zahl,
                             clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl

                            Dim oTBCell As New DataGridViewTextBoxCell
                            oRow.Cells("Eingabe_2") = oTBCell
                            If Not Wert.Trim = "" Then
                                oRow.Cells("Eingabe_2").Value = Val(Wert)
                            End If
                        ' The other list types show Wert unchanged as text.
                        Case Else
                            Dim oTBCell As New DataGridViewTextBoxCell
                            oRow.Cells("Eingabe_2") = oTBCell
                            oRow.Cells("Eingabe_2").Value = Wert
                    End Select

                    'Jetzt noch das eventuelle Hinzufügen oder entfernen behandeln
                    Select Case eMonDataType

                        ' Only these two list types get a button here. The other two keep whatever
                        ' CreateNewItem cell the row already had.
                        Case clsEnums.eMonitoringDataType.Auswahlliste_Einfach,
                             clsEnums.eMonitoringDataType.Auswahlliste_Mehrfach_Bemerkung_Zahl

                            ' CanAdd wins over CanDelete. The "+" button is built from the
                            ' parameter ID with row 0, and the "-" button from 0 with the row
                            ' number Zeile. If neither flag is 1, the cell is left as it is.
                            If BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("CanAdd").Value, 0) = 1 Then
                                oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(ID_Paramater, 0)
                                oRow.Cells("CreateNewItem").Value = "  +"
                            ElseIf BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("CanDelete").Value, 0) = 1 Then
                                oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(0, Zeile)
                                oRow.Cells("CreateNewItem").Value = "  -"
                            End If

                    End Select

                End With

            ' This type fills four inputs from Data_1 to Data_4: two reference combos followed by
            ' two numeric text cells.
            Case clsEnums.eMonitoringDataType.Extended_Wolf_GangArt
                With _App.NetObjects.ComboBoxDatasets

                    'Füllt Fundorttaraart als Kombobox
                    Dim oDataTable As DataTable = .StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0, "ID_Parameter=85")

                    ' Unlike the list types, Data_1 is not checked against the table before it
                    ' seeds the combo. That combo uses the fixed parameter filter 85.
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_1").Value, 0)) Then DataIndex_1 = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_1").Value, 0)
                    Dim oCBCell As DataGridViewComboBoxCell = GetDataGridViewComboBoxCell(oDataTable, .ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), .DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), DataIndex_1.ToString)
                    oRow.Cells("Eingabe_1") = oCBCell
                    oRow.Cells("Eingabe_1").Value = DataIndex_1.ToString
                    ' Reset here so that a non-numeric Data_2 falls back to 0 instead of carrying
                    ' over the value from Data_1.
                    DataIndex_1 = 0
                    'Füllt Fundorttaraart als Kombobox
                    oDataTable = .StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz, True, 0, 0)

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_2").Value, 0)) Then DataIndex_1 = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_2").Value, 0)
                    ' The second combo is built from the reference table with no parameter filter,
                    ' so it offers every reference entry.
                    oCBCell = GetDataGridViewComboBoxCell(oDataTable, .ValueMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), .DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.MonitoringReferenz), DataIndex_1.ToString)
                    oRow.Cells("Eingabe_2") = oCBCell
                    oRow.Cells("Eingabe_2").Value = DataIndex_1.ToString

                    Dim Wert As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_3").Value, "")
                    Dim oTBCell As New DataGridViewTextBoxCell
                    oRow.Cells("Eingabe_3") = oTBCell
                    ' Data_3 and Data_4 go through Val as numbers. Empty values leave their cells
                    ' blank.
                    If Not Wert.Trim = "" Then oRow.Cells("Eingabe_3").Value = Val(Wert)

                    Wert = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Data_4").Value, "")
                    oTBCell = New DataGridViewTextBoxCell
                    oRow.Cells("Eingabe_4") = oTBCell
                    If Not Wert.Trim = "" Then oRow.Cells("Eingabe_4").Value = Val(Wert)

                    ' Same add and remove rule as for the list types: CanAdd first, then
                    ' CanDelete, otherwise no change.
                    If BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("CanAdd").Value, 0) = 1 Then
                        oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(ID_Paramater, 0)
                        oRow.Cells("CreateNewItem").Value = "  +"
                    ElseIf BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("CanDelete").Value, 0) = 1 Then
                        oRow.Cells("CreateNewItem") = GetDataGridViewButtonCell(0, Zeile)
                        oRow.Cells("CreateNewItem").Value = "  -"
                    End If

                End With

            Case clsEnums.eMonitoringDataType.JaNein, clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl

                ' ID_Referenz 1 maps to "Checked", 2 maps to "Unchecked", and any other value,
                ' including 0, maps to an empty string. That string seeds the check cell.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Referenz").Value, 0)) Then DataIndex_1 = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("ID_Referenz").Value, 0)
                Dim Wert As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Wert").Value, "")

                Dim strKommentar_1 As String
                Select Case DataIndex_1
                    Case 1 : strKommentar_1 = "Checked"
                    Case 2 : strKommentar_1 = "Unchecked"
                    Case Else : strKommentar_1 = ""
                End Select

                Dim CBCCell As DataGridViewCheckBoxCell = GetDataGridViewCheckBoxCell(strKommentar_1)
                oRow.Cells("Eingabe_1") = CBCCell
                oRow.Cells("Eingabe_1").Value = strKommentar_1
                oRow.Cells("Eingabe_2") = New DataGridViewTextBoxCell

                Select Case eMonDataType

                    ' With the remark-number variant, Wert is converted with Val and left blank
                    ' when empty. The plain yes/no type shows Wert as text.
                    Case clsEnums.eMonitoringDataType.JaNein_Bemerkung_Zahl

                        Dim oTBCell As New DataGridViewTextBoxCell
                        oRow.Cells("Eingabe_2") = oTBCell
                        If Not Wert.Trim = "" Then
                            oRow.Cells("Eingabe_2").Value = Val(Wert)
                        End If

                    Case Else
                        Dim oTBCell As New DataGridViewTextBoxCell
                        oRow.Cells("Eingabe_2") = oTBCell
                        oRow.Cells("Eingabe_2").Value = Wert

                End Select

            ' The Text type reads its current value from Eingabe_1 itself, so the text it shows
            ' survives the swap to a fresh text cell.
            Case clsEnums.eMonitoringDataType.Text

                Dim Wert As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Eingabe_1").Value, "")
                Dim oTBCell As New DataGridViewTextBoxCell
                oRow.Cells("Eingabe_1") = oTBCell
                oRow.Cells("Eingabe_1").Value = Wert

            Case clsEnums.eMonitoringDataType.Zahl

                Dim Wert_Long As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Wert_Long").Value, "")
                Dim Einheit As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Einheit").Value, "")
                Dim Wert As String = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Wert").Value, "")

                ' A non-numeric or "0" Wert_Long counts as missing and is then derived from Wert
                ' through NumberFromString. A derived "0" is cleared again, so zero shows as
                ' empty, and the unit is added only to a non-empty number. For example, Wert_Long
                ' "250" with Einheit "m" gives "250 m".
                If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert_Long) Then Wert_Long = ""
                If Wert_Long.Trim = "0" Then Wert_Long = ""
                If Wert_Long.Trim = "" AndAlso Not Wert.Trim = "" Then Wert_Long = BaseClasses.clsGlobalFunctions.NumberFromString(Wert)
                If Wert_Long.Trim = "0" Then Wert_Long = ""
                If Not Wert_Long.Trim = "" AndAlso Not Einheit.Trim = "" Then Wert_Long = Wert_Long & " " & Einheit

                Dim oTBCell As New DataGridViewTextBoxCell
                oRow.Cells("Eingabe_1") = oTBCell
                oRow.Cells("Eingabe_1").Value = Wert_Long

                oTBCell = New DataGridViewTextBoxCell
                oRow.Cells("Eingabe_2") = oTBCell
                ' Eingabe_2 always shows the raw Wert next to the formatted number in Eingabe_1.
                oRow.Cells("Eingabe_2").Value = Wert

        End Select

    End Sub

    ''' <summary>
    ''' Does nothing while the map viewer is hidden. Otherwise it redraws the single observation
    ''' from the shared WGS84 coordinates and place GUID.
    ''' </summary>
    Private Sub RefreshMap()

        If Not GMapViewer.Visible Then Exit Sub

        With GMapViewer
            ' Layout is suspended while the overlays are cleared and rebuilt, and resumed after
            ' zooming, so the viewer does not repaint halfway through.
            .SuspendLayout()
            .ClearOverlays()
        End With

        Dim GMapGeometry As Geometry = Nothing
        ' The place geometry is read only when HasGeometry is set. Otherwise Nothing is passed
        ' with the point.
        If HasGeometry Then GMapGeometry = _Ort.Geometry
        GMapViewer.AddBeobachtung(xWGS84, yWGS84, GUID_Ort, GMapGeometry)

        With GMapViewer
            ' Zooming happens before the map refresh, so the redraw already uses the new extent.
            .ZoomToGeometries()
            .RefreshMap(False, False)
            .ResumeLayout(True)
            .Refresh()
        End With

    End Sub

    Public Function CancelDataGridChanges() As Boolean

        With DataGridMonitoring

            ' The current cell is checked for Nothing first, because the grid may have no
            ' selection. Its column and row are read after EndEdit to build the event arguments.
            If .CurrentCell IsNot Nothing AndAlso .CurrentCell.IsInEditMode Then
                .EndEdit()
                DataGridMonitoring_CellEndEdit(DataGridMonitoring, New DataGridViewCellEventArgs(.CurrentCell.ColumnIndex, .CurrentCell.RowIndex)) 'Manueller Aufruf, um Änderungen zu forcieren
            End If

        End With

        ' An open edit is committed above rather than discarded, and the grid is then reloaded.
        ' The function always returns True.
        RefreshDataGrid(True)
        Return True

    End Function

#Region "Infodaten aktulisieren"
    ''' <summary>
    ''' A Nothing row clears the info bar. Otherwise the bar's title and info text come from the
    ''' row's Parameter and Parameter_Info columns.
    ''' </summary>
    Private Sub RefreshInfoData(ByVal oRow As DataGridViewRow)
        Dim bAnzahl As Boolean = False
        Dim iAnzahl As Double = 0.0
        Dim dGewicht As Double = 0.0
        Dim strEinheit As String = ""

        If oRow Is Nothing Then
            InfoLabelBar.Clear()
        Else
            With InfoLabelBar

                .Title = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Parameter").Value, "")
                .InfoText = BaseClasses.clsGlobalFunctions.NZ(oRow.Cells("Parameter_Info").Value, "")

            End With
        End If
    End Sub
#End Region

#Region "Design anpassen"
    Private Sub RefreshDesign()

        ' Does nothing while the control is hidden, so design changes made while hidden only show
        ' after a later call.
        If Not Visible Then Exit Sub

        Me.SuspendLayout()
        Monitoring_Wolf_Allgemein.tlpAllgemein.SuspendLayout()
        Monitoring_Fischotter_Allgemein.tlpAllgemein.SuspendLayout()

        ' All detail panes are hidden first, then at most one is shown. A DetailModusInt that
        ' matches no Case leaves every pane hidden and the heading unchanged.
        GMapViewer.Visible = False
        Monitoring_Wolf_Genetik.Visible = False
        FileViewer.Visible = False
        panGeographicData.Visible = False
        Monitoring_Wolf_Anzahl.Visible = False

        Select Case DetailModusInt
            Case eDetailModus.GMapViewer
                GMapViewer.Visible = True
                HeaderOrtsdetails.ValuesPrimary.Heading = "Übersichtskarte"
            Case eDetailModus.GeographicItems
                HeaderOrtsdetails.ValuesPrimary.Heading = "Geographische Elemente"
                panGeographicData.Visible = True
            Case eDetailModus.GenetikWolf
                Monitoring_Wolf_Genetik.Visible = True
                HeaderOrtsdetails.ValuesPrimary.Heading = "Genetik"
            Case eDetailModus.AnzahlWolf
                Monitoring_Wolf_Anzahl.Visible = True
                HeaderOrtsdetails.ValuesPrimary.Heading = "Anzahl"
            Case eDetailModus.BilderUndDokumente
                FileViewer.Visible = True
                HeaderOrtsdetails.ValuesPrimary.Heading = "Bilder und Dokumente"
        End Select

        ' The otter add-in shows its own general pane and hides the place search button. Every
        ' other add-in shows the wolf pane with the search button. Each pane's RefreshDesign runs
        ' only when that pane is shown.
        Select Case ID_AddIn

            Case clsEnums.eAddInType.Fischotter_Monitoring
                Monitoring_Wolf_Allgemein.Visible = False
                Monitoring_Fischotter_Allgemein.Visible = True
                Monitoring_Fischotter_Allgemein.RefreshDesign()
                cmdSearchOrt.Visible = False
            Case Else
                Monitoring_Wolf_Allgemein.Visible = True
                Monitoring_Fischotter_Allgemein.Visible = False
                Monitoring_Wolf_Allgemein.RefreshDesign()
                cmdSearchOrt.Visible = True
        End Select

        ' Buttons are refreshed while layout is still suspended. The two table layouts and the
        ' control resume afterwards in reverse order.
        RefreshButtons()
        Monitoring_Wolf_Allgemein.tlpAllgemein.ResumeLayout()
        Monitoring_Fischotter_Allgemein.tlpAllgemein.ResumeLayout()
        Me.ResumeLayout(True)

    End Sub
#End Region

    Public Sub ShowInMap()

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        With Map
            .Application = Application
            ' The map dialog object is set up again on each call. All four geometry kinds are
            ' cleared below, so nothing from an earlier call remains.
            .Result_RasterValueLength = 5
            .AllowEdit = CanEditBeobachtung And CanEditOrtData
            .ClearGeometries(clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(clsMap.eGeometrieTypes.Lines)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygons)
            .ClearGeometries(clsMap.eGeometrieTypes.Points)
            ' A find point is set when either coordinate is non-zero, using spatial reference 4326
            ' (WGS84). So only (0, 0) counts as having no point.
            If Not (xWGS84 = 0) Or Not (yWGS84 = 0) Then .SetFundpunkt(xWGS84, yWGS84, 4326)
            If HasGeometry Then .AddGeometrie(Ort.Geometry, 30, True, False)

            ' The picked point is written back only when the dialog returns True and both edit
            ' rights are held. It is always saved with the tolerance genau_100_bis_500_m.
            If .ShowDialog(_App.System.MainWindow) Then
                If CanEditBeobachtung And CanEditOrtData Then Set_Fundpunkt(.Fundpunkt_X, .Fundpunkt_Y, clsEnums.eToleranz.genau_100_bis_500_m)
            End If

        End With

        ' The wait cursor set at the start is reset here once the dialog has closed.
        Cursor = Cursors.Default
        UseWaitCursor = False

    End Sub

End Class
