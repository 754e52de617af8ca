' Part of the Monitoring user control that navigates data records, prepares the control once, runs
' a silent data check, closes open popups and links a chosen location. The four navigation
' functions share one filter on ID_AddIn and an optional GUID_Ort, and they order records of
' tblDaten by ID_Daten. Next and Prev start from the control's current GUID_Daten, and when
' nothing lies beyond it they fall back to Last and First. InitControl is guarded by _IsInit, so
' only its first complete run wires icons, docks and hands _App to the child panels, and
' configures both grids. Every database call goes through _App's OLE DB connection, and the
' navigation queries also pass its current transaction and command timeout.
Imports System.Windows.Forms

Imports ComponentFactory.Krypton.Toolkit

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Data.OleDb

Partial Public Class Monitoring
    Inherits System.Windows.Forms.UserControl

#Region "Member"

#End Region ' Member

#Region "Public Functions"

    ''' <summary>
    ''' Returns the GUID_Daten of the record with the smallest ID_Daten that matches the filter. NZ
    ''' turns a null scalar into an empty string, so a filter that matches no record yields ""
    ''' rather than Nothing.
    ''' </summary>
    Public Function GetGUID_Daten_First(ByVal GUID_Ort As String) As String
        Dim where As String
        ' With an empty GUID_Ort the filter spans every record of the current add-in, whatever its
        ' location.
        If GUID_Empty(GUID_Ort) = True Then
            where = "ID_AddIn=" & Me.ID_AddIn
        Else
            ' The formatted GUID is concatenated directly into the SQL text, so the filter string
            ' is only as well-formed as FormatGUID's output for this connection.
            where = "ID_AddIn=" & Me.ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        ' The two branches differ only in IN versus = before the MIN subquery; since the aggregate
        ' returns a single value, both select the same record(s).
        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MIN(ID_Daten) FROM tblDaten WHERE " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

            Case Else
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MIN(ID_Daten) FROM tblDaten WHERE " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        End Select

    End Function

    ''' <summary>
    ''' Mirror of GetGUID_Daten_First using MAX, so it returns the highest ID_Daten within the same
    ''' filter, or "" when nothing matches.
    ''' </summary>
    Public Function GetGUID_Daten_Last(ByVal GUID_Ort As String) As String
        Dim where As String
        If GUID_Empty(GUID_Ort) = True Then
            where = "ID_AddIn=" & Me.ID_AddIn
        Else
            where = "ID_AddIn=" & Me.ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten WHERE " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

            Case Else
                Return NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MAX(ID_Daten) FROM tblDaten WHERE " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        End Select

    End Function

    ''' <summary>
    ''' The starting point is the control's GUID_Daten, not the parameter; GUID_Ort only narrows the
    ''' candidates. Example with filtered IDs 3, 7, 12: a current record with ID 7 gives 12, while a
    ''' current record with ID 12 finds nothing and falls back to Last, which returns 12 again, so
    ''' navigation stays on the final record.
    ''' </summary>
    Public Function GetGUID_Daten_Next(ByVal GUID_Ort As String) As String
        Dim where As String
        Dim rtn As String
        If GUID_Empty(GUID_Ort) = True Then
            where = "ID_AddIn=" & Me.ID_AddIn
        Else
            where = "ID_AddIn=" & Me.ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                ' If GUID_Daten matches no row, the inner subquery is null, the > comparison
                ' matches nothing, and the result is again "" followed by the Last fallback.
                rtn = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ") AND " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

            Case Else
                rtn = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MIN(ID_Daten) FROM tblDaten WHERE ID_Daten > (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ") AND " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        End Select

        ' An empty result, whether because the current record is last or was not found, is
        ' replaced by the last record of the filter, which itself may be "".
        If rtn.Trim = "" Then
            rtn = GetGUID_Daten_Last(GUID_Ort)
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Mirror of GetGUID_Daten_Next using MAX over smaller IDs. With filtered IDs 3, 7, 12 and a
    ''' current ID of 3, no smaller ID exists, so the fallback to First returns 3 and the position
    ''' does not move.
    ''' </summary>
    Public Function GetGUID_Daten_Prev(ByVal GUID_Ort As String) As String
        Dim rtn As String = ""
        Dim where As String = ""
        If GUID_Empty(GUID_Ort) = True Then
            where = "ID_AddIn=" & Me.ID_AddIn
        Else
            where = "ID_AddIn=" & Me.ID_AddIn & " AND GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True)
        End If

        Select Case _App.Database.DBMS
            Case Enums.eDBMS.eAccess
                rtn = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten IN (SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ") AND " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

            Case Else
                rtn = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT GUID_Daten FROM tblDaten WHERE ID_Daten=(SELECT MAX(ID_Daten) FROM tblDaten WHERE ID_Daten < (SELECT ID_Daten FROM tblDaten WHERE GUID_Daten=" & FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & ") AND " & where & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

        End Select

        ' An empty result falls back to the first filtered record; that is "" only when the filter
        ' matches nothing at all.
        If rtn.Trim = "" Then
            rtn = GetGUID_Daten_First(GUID_Ort)
        End If

        Return rtn

    End Function

#End Region ' Public Functions

#Region "Control"

    ''' <summary>
    ''' Idempotent setup: _IsInit becomes True only on the last line, so if any step throws, a later
    ''' call repeats the whole sequence.
    ''' </summary>
    Public Sub InitControl()

        If _IsInit = True Then
            Exit Sub
        End If

        ' Icons come from the shared resource file through _App, so _App must already be assigned
        ' before this runs.
        Me.cmdAddInType.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Redo)
        Me.cmdDetailModus.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Time)
        Me.cmdAllgemeinMenu.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Time)

        Me.cmdSaveData.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Save)
        Me.cmdGotoEinzeldatensatz.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Error)

        Me.cmdSearchOrt.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SearchModule)

        Me.cmdParameterInfos.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Zoom)
        Me.cmdReload.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Reorder)

        Me.cmdFiles_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.UnbestOrt)
        Me.cmdFiles_ZipFiles.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Insert)
        Me.cmdFiles_Select.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.SearchCategories)
        Me.cmdShowInMap.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Electronic)
        Me.cmdRasterAssi.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ExportFile)
        Me.cmdCoordsCode.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.ExportSQL)
        Me.cmdEmpty.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Properties)

        ' CheckDatenpflege runs count queries, so the database connection has to be usable at
        ' initialisation time.
        CreateContextMenu()
        CheckDatenpflege()

        ' Save, reload, add-in type and detail mode buttons start hidden, whatever their designer
        ' settings are.
        Me.cmdSaveData.Visible = False
        Me.cmdReload.Visible = False

        Me.cmdAddInType.Visible = False
        Me.cmdDetailModus.Visible = False

        ' GMAP
        Me.GMapViewer.Dock = DockStyle.Fill

        ' Each child panel fills its own host container.
        Me.Monitoring_Wolf_Genetik.Dock = DockStyle.Fill
        Me.FileViewer.Dock = DockStyle.Fill
        Me.panGeographicData.Dock = DockStyle.Fill

        Me.Monitoring_Wolf_Anzahl.Dock = DockStyle.Fill
        Me.Monitoring_Wolf_Allgemein.Dock = DockStyle.Fill
        Me.Monitoring_Fischotter_Allgemein.Dock = DockStyle.Fill

        ' Every child panel receives the same application object; only the map viewer also
        ' receives cRegistryName.
        Me.GMapViewer.SetApplication(_App, cRegistryName)
        Me.Monitoring_Wolf_Genetik.Application = _App
        Me.FileViewer.Application = _App
        Me.Monitoring_Wolf_Anzahl.Application = _App
        Me.Monitoring_Wolf_Allgemein.Application = _App
        Me.Monitoring_Fischotter_Allgemein.Application = _App

        ' No observation and no location is selected after initialisation.
        _Beobachtung = Nothing
        _Ort = Nothing

        ' DataGrid
        With Me.DataGridMonitoring
            .AllowUserToAddRows = False            ' Anfügezeile nicht anzeigen
            .AllowUserToDeleteRows = False         ' Löschen von Datensätzen nicht zulassen
            .AllowUserToOrderColumns = False       ' Reihenfolge der Spalten nicht ändern
            .AllowUserToResizeColumns = True       ' Größe der Spalten ändern erlauben
            .AllowUserToResizeRows = False         ' Größe der Zeilen nicht ändern
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect  ' Gesamte Zeile soll ausgewählt werden
            .MultiSelect = False                   ' Nur einzelne Zeile kann ausgewählt werden
            .EditMode = DataGridViewEditMode.EditOnEnter
            ' Rows keep a fixed height of 26, because resizing rows is disabled above.
            .RowTemplate.Height = 26

            ' With only a vertical scrollbar, columns that are wider than the grid have no
            ' horizontal scrolling.
            .ScrollBars = ScrollBars.Vertical
        End With

        ' DataGrid
        With Me.DataGridMonitoringExtended
            .AllowUserToAddRows = False            ' Anfügezeile nicht anzeigen
            .AllowUserToDeleteRows = False         ' Löschen von Datensätzen nicht zulassen
            .AllowUserToOrderColumns = False       ' Reihenfolge der Spalten nicht ändern
            .AllowUserToResizeColumns = True       ' Größe der Spalten ändern erlauben
            .AllowUserToResizeRows = False         ' Größe der Zeilen nicht ändern
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect  ' Gesamte Zeile soll ausgewählt werden
            .MultiSelect = False                   ' Nur einzelne Zeile kann ausgewählt werden
            .EditMode = DataGridViewEditMode.EditOnEnter
            ' Same settings as DataGridMonitoring, so both grids look and behave alike.
            .RowTemplate.Height = 26

            .ScrollBars = ScrollBars.Vertical
        End With

        ' Starting width of the first splitter panel, in pixels.
        Me.SplitterMain.SplitterDistance = 350

        _IsInit = True

    End Sub

    ''' <summary>
    ''' Counts rows of tblMonitoringDaten for eight conditions and runs a data maintenance pass when
    ''' any count is above zero. Every count runs even after a match has been found, so each call
    ''' issues eight queries.
    ''' </summary>
    Private Sub CheckDatenpflege()
        Dim update As Boolean = False

        ' Data_2 is tested for the values '1' to '3' and Data_1 for '1' to '4', each compared as
        ' quoted text.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='1'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='2'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_2='3'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='1'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='2'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='3'", 0, Nothing, True) > 0 Then
            update = True
        End If
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "Data_1='4'", 0, Nothing, True) > 0 Then
            update = True
        End If

        ' The eighth condition combines ID_Parameter=81 with a positive ID_Referenz.
        If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblMonitoringDaten", "ID_Parameter=81 AND ID_Referenz > 0", 0, Nothing, True) > 0 Then
            update = True
        End If

        If update = True Then
            ' The maintenance object is set to IsDoAllWorkItems False and its work item list is
            ' emptied before DoWork is called.
            Dim datenpflege As New clsDataMaintenance(_App)
            With datenpflege
                .IsDoAllWorkItems = False
                .ClearWorkItems()
                ' set aside: work item of another version; this version's data maintenance has no monitoring step: .EnabledWorkItems.Add(clsDataMaintenance.eWorkItems.Monitoring)
                ' Runs silently during control initialisation, with no progress display and no
                ' result dialog.
                .IsShowProgress = False
                .IsShowResult = False
                .DoWork()
            End With
        End If

    End Sub

#End Region ' Control

#Region "Select"

    ''' <summary>
    ''' Closes open popups on the general panel that belongs to the active add-in.
    ''' Fischotter_Monitoring uses the Fischotter panel, and any other ID_AddIn uses the Wolf
    ''' general panel.
    ''' </summary>
    Public Sub CloseCombos()

        Select Case ID_AddIn
            Case clsEnums.eAddInType.Fischotter_Monitoring
                ' Stammdaten
                Me.Monitoring_Fischotter_Allgemein.txtBeobachter.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtBestimmer.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtHerkunft.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtQualitaet.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtQuelle.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtSammlung.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtToleranz.ClosePopup(False)

                ' Stammdaten-Datenschutz
                Me.Monitoring_Fischotter_Allgemein.txtHerausgabe.ClosePopup(False)
                Me.Monitoring_Fischotter_Allgemein.txtVerwendung.ClosePopup(False)

            Case Else
                ' Stammdaten
                Me.Monitoring_Wolf_Allgemein.txtBeobachter.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtBestimmer.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtHerkunft.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtQualitaet.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtQuelle.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtSammlung.ClosePopup(False)
                ' Stammdaten
                Me.Monitoring_Wolf_Allgemein.txtNachweissicherheit.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtNachweissicherheit_Erstbewertung.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtTerritorium.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtToleranz.ClosePopup(False)
                ' Stammdaten-Datenschutz
                Me.Monitoring_Wolf_Allgemein.txtHerausgabe.ClosePopup(False)
                Me.Monitoring_Wolf_Allgemein.txtVerwendung.ClosePopup(False)

                ' The Wolf genetics and count panels close their own popups through their
                ' CloseCombos methods.
                Me.Monitoring_Wolf_Genetik.CloseCombos()
                Me.Monitoring_Wolf_Anzahl.CloseCombos()

        End Select

    End Sub

    ''' <summary>
    ''' Opens the location search and applies the selected location according to the link mode
    ''' chosen in the dialog. A missing connection, or an observation that cannot be edited, ends
    ''' the method before the dialog or the wait cursor appears.
    ''' </summary>
    Public Sub SearchOrt()
        Dim guid As String = ""

        ' => 0000655
        If _App.Database.OLEDBConnection Is Nothing Then
            Exit Sub
        End If

        If Me.CanEditBeobachtung() = False Then
            Exit Sub
        End If
        ' <= 0000655

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        With Me.SearchOrte
            .IsShowVerknuepfungsmodus = True
            If .ShowDialog() = DialogResult.OK Then
                ' Only a selection of exactly one location is used; no selection or several
                ' selections leave guid empty and change nothing.
                If .Selected_GUIDs_Ort.Count = 1 Then
                    guid = .Selected_GUIDs_Ort(0).ToString
                End If
            End If
        End With
        If guid.Trim = "" Then
            GoTo _Exit
        End If

        ' Basisort and Ortszuordnung both call Set_GUID_Ort, with True and False respectively.
        ' NurWerte calls Set_GUID_Ort_Data, and any other mode does nothing.
        Select Case SearchOrte.Verknuepfungsmodus
            Case clsEnums.eVerknuepfungsmodus.Basisort
                Set_GUID_Ort(guid, True)
            Case clsEnums.eVerknuepfungsmodus.Ortszuordnung
                Set_GUID_Ort(guid, False)
            Case clsEnums.eVerknuepfungsmodus.NurWerte
                Me.Set_GUID_Ort_Data(guid)
        End Select

_Exit:
        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

#End Region ' Select

#Region "ContextMenu"

    ''' <summary>
    ''' x and y are passed on as screen coordinates, and the menu opens from that point in the given
    ''' drop-down direction.
    ''' </summary>
    Public Sub ShowContextMenu_NeueBeobachtung(ByVal x As Integer, ByVal y As Integer, ByVal DropDownDirection As ToolStripDropDownDirection)
        Dim p As New Point(x, y)
        _ContextMenu_AddBeobachtung.Show(p, DropDownDirection)
    End Sub

#End Region ' Contextmenu

End Class
