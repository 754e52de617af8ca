' Implements the list control's commands that work on the selected grid rows or the whole list: a
' radius search around selected points, copying a place's geometry as WKT, collecting the place
' hierarchy for a set of places, exporting the visible grid to XLSX or ODS, removing a column from
' the stored column layout, and three batch updates (BirdBase data, weather, elevation). Each
' batch update follows the same sequence: check the selection and the GUID_Daten column, check
' EditData rights, set the wait cursor and BusyStart, run a cancellable progress task row by row,
' refresh the list, and then undo the busy state in Finally. The commands share
' GridGroupingControl's selection, _App and registry settings stored under cRegistryName.
Imports System.IO
Imports DevExpress.Data
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.IO
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Namespace DevEx
Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Properties"

#End Region

#Region "Spatial Query"

    ''' <summary>
    ''' Gathers distinct WGS84 points from the selected rows and asks for a radius in metres. It
    ''' buffers each point, loads the buffers into a fresh spatial query, filters the database and
    ''' switches the list to spatial query mode. It exits without doing anything if nothing is
    ''' selected, a coordinate column is missing, the dialog is cancelled or the radius is 0.
    ''' </summary>
    Public Sub DoSpatialQueryFromSelectedItems()

        Dim dblWGS84X As Double
        Dim dblWGS84Y As Double
        Dim pt As Coordinate
        Dim pList As New List(Of Coordinate)
        Dim lngBuffer As Integer
        Dim sq As clsSpatialQuery_Daten

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If Not GridGroupingControl.Column_Contains("xWGS84") Then Exit Sub
        If Not GridGroupingControl.Column_Contains("yWGS84") Then Exit Sub

        For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
            'Punkt finden
            dblWGS84X = CDbl(NZ(GridGroupingControl.AusgewaehlterWert(i, "xWGS84"), -999))
            dblWGS84Y = CDbl(NZ(GridGroupingControl.AusgewaehlterWert(i, "yWGS84"), -999))
            If dblWGS84X = -999 Then Continue For
            If dblWGS84Y = -999 Then Continue For
            pt = New Coordinate(dblWGS84X, dblWGS84Y)
            'prüfen ob pt bereits in Liste enthalten
            If pList.Contains(pt) Then Continue For
            'Punkt übernehmen
            pList.Add(pt)
        Next

        'Entscheiden, ob Buffer abgefragt werden soll
        lngBuffer = 0

        ' The combo offers preset radii but also accepts typed digits, up to 5 characters (at most
        ' 99999 m). It preselects the last radius from the registry, or 1000 if none has been
        ' saved.
        Using frm As New frmInput()
            frm.InputType = frmInput.eInputType.ComboBox
            frm.ClearItems()
            frm.AddItem(100, "100")
            frm.AddItem(250, "250")
            frm.AddItem(500, "500")
            frm.AddItem(1000, "1000")
            frm.AddItem(5000, "5000")
            frm.AllowedChars = "0123456789"
            frm.MaxLength = 5
            frm.Title = "Umkreissuche"
            frm.HeaderText = "Suchradius in Metern"
            frm.IsHeaderVisible = True
            frm.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", 1000)
            ' Cancelling ends the search before any filter is changed.
            If frm.ShowDialog(_App.System.MainWindow) <> DialogResult.OK Then Exit Sub
            ' Non-numeric or empty input leaves lngBuffer at 0, which ends the method at the next
            ' check.
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(frm.Value) Then lngBuffer = CInt(frm.Value)
        End Using

        If lngBuffer = 0 Then Exit Sub
        ' The radius is saved only once it is known to be usable, so the next call preselects it.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastSpatialQueryBuffer", lngBuffer)

        sq = New clsSpatialQuery_Daten(_App)
        ' Clears geometries left in the filter table from earlier queries so the result reflects
        ' only this selection's buffers.
        sq.ClearFilterTable()

        For Each pt In pList
            Dim geom As Geometry

            geom = _App.NetObjects.CreatePoint(pt)

            ' The radius is passed in metres together with SRID 4326. Points for which geom is
            ' Nothing after this call are skipped rather than aborting the whole query.
            _App.NetObjects.GISFunctions.BufferGeometry(geom, 4326, lngBuffer) '4326 = WGS84

            If geom Is Nothing Then Continue For

            sq.AddGeometry(geom, 4326, 0)
        Next

        ' Runs once, after every buffer has been added, so all points are applied in a single
        ' database filter pass.
        sq.Filter_Database()

        SetFilter(clsBeobachtungenList.eFilterModus.SpatialQuery, "1", "", "", False)

    End Sub

#End Region

#Region "Kontextmenüroutinen"


    ''' <summary>
    ''' Looks up the place's geometry and puts its WKT text (NetTopologySuite's Geometry.ToString)
    ''' on the clipboard. If the place has no geometry, the clipboard is left unchanged.
    ''' </summary>
    Private Sub CopyGeometryWKT(GUID_Ort As String)

        Dim geom As Geometry = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, GUID_Ort)

        If geom Is Nothing Then Exit Sub

        Clipboard.SetText(geom.ToString)

    End Sub

    ''' <summary>
    ''' Builds the union of the given places (if IncludeOrte is set), their child places, their
    ''' parent and child places, and the children of that parent set. A HashSet of normalised GUIDs
    ''' removes duplicates across all four sources. It shows a wait cursor and wait bar while
    ''' working, and on error returns whatever it has collected so far.
    ''' </summary>
    Private Function GetAllChildOrte(GUIDs_Ort As List(Of String), IncludeOrte As Boolean, IncludeDisabled As Boolean) As List(Of String)

        Dim hs As New HashSet(Of String)
        Dim list As New List(Of String)
        Dim TempList As List(Of String)

        Try

            UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            RaiseEvent ShowWaitBar("Orte werden zusammengestellt... Bitte warten...")
            ' DoEvents lets the wait bar and cursor repaint before the lookups below block the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            ' When IncludeOrte is False, the input places appear in the result only if a lookup
            ' below returns them.
            If IncludeOrte Then
                For Each GUID_Ort In GUIDs_Ort
                    ' Every GUID is normalised with FormatGUID_Std before it goes into the set, so
                    ' differently formatted copies of the same GUID collapse into one entry.
                    hs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
                Next
            End If

            'Alle GUIDs_Ort sind Orte. Die Child-Orte also als zusätzliche Orte hinzufügen.
            list.Clear()
            For Each GUID_Ort In GUIDs_Ort
                list.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
            Next
            TempList = _App.NetObjects.Functions.GetChildOrteList(list, Application, "", IncludeDisabled, False)

            For Each item In TempList
                hs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(item))
            Next

            'Alle GUIDs_Ort sind Areale. Die Parent-Orte ermitteln und auch diese als zusätzliche Orte hinzufügen.
            'Die Child-Orte des dann vollständigen Globus ermitteln und auch diese als zusätzliche Orte hinzufügen.
            'Das sind alle Orte des Globus und der zugeordneten Areale.
            list.Clear()
            For Each GUID_Ort In GUIDs_Ort
                list.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort))
            Next
            ' Its result is added to the set and also serves as the starting set for the next
            ' children lookup.
            TempList = _App.NetObjects.Functions.GetChildParentsOrteList(GUIDs_Ort, _App, "", IncludeDisabled, False, True)

            For Each item In TempList
                hs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(item))
            Next

            ' Expanding the children of the combined parent and child set reaches every place
            ' below the topmost parents found.
            list = _App.NetObjects.Functions.GetChildOrteList(TempList, Application, "", IncludeDisabled, False)

            For Each item In list
                hs.Add(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(item))
            Next

            ' The order of the returned list follows the HashSet's enumeration, not the input
            ' order.
            Return New List(Of String)(hs)

        Catch ex As Exception

            ' On any error the user is told, and the places collected so far are returned, so the
            ' result may be incomplete.
            clsTaskDialog.ZeigeMeldung(Nothing, "Orte unvollständig", "Die Orte konnten nicht vollständig zusammengestellt werden." & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return New List(Of String)(hs)

        Finally

            ' Finally runs on both return paths, so the cursor and wait bar are always restored.
            UseWaitCursor = False
            Cursor = Cursors.Default
            RaiseEvent CloseWaitBar()
            System.Windows.Forms.Application.DoEvents()

        End Try

    End Function

    ''' <summary>
    ''' Exports the grid's current view to XLSX, or to ODS when the file name ends in .ods. Without
    ''' a file name it asks for one, starting in the directory of the last export. An existing file
    ''' is deleted first, and success is judged by whether the file exists afterwards.
    ''' </summary>
    Public Sub ExportXLSX(Optional FileName As String = "")

        Dim FilesColumns As New List(Of String)

        ' These coordinate columns are registered as excluded from the exported sheet.
        FilesColumns.Add("X")
        FilesColumns.Add("Y")
        FilesColumns.Add("xWGS84")
        FilesColumns.Add("yWGS84")

        Dim m As String = ""

        ' Requires ToolsComplete rights. HasRights may return a reason in m; a generic text is
        ' shown when it returns none.
        If Not Application.User.HasRights(clsEnums.eUserRights.ToolsComplete, "", m, "") Then
            If m.Trim = "" Then m = "Sie besitzen keine Berechtigung für diese Aktion."
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", m, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' An empty tab name is replaced by a default, so the sheet always gets a name.
        If _ExportTabName.Trim = "" Then _ExportTabName = "Beobachtungen"

        If FileName.Trim = "" Then
            Dim sfd As New SaveFileDialog
            With sfd
                .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                .FilterIndex = 1
                .DefaultExt = "*.xlsx"
                ' The registry holds the last full file path; only its directory is used, as the
                ' dialog's start folder. FileName is reused as a temporary here and overwritten by
                ' the dialog result.
                FileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", "")
                If FileName <> "" Then
                    Dim fi As New FileInfo(FileName)
                    FileName = fi.DirectoryName
                End If
                .InitialDirectory = FileName
                .FileName = _ExportFileName & ".xlsx"
                .Title = "Daten als Microsoft Excel-Datei speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With
            ' The path is remembered only when the dialog was used, not when a file name is passed
            ' in.
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXLSXFile", FileName)
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Deleting first lets the File.Exists check after writing tell whether the export produced
        ' the file. An IOException (for example, a locked file) is swallowed here and caught by
        ' the next check instead.
        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
            End Try
        End If
        ' If the old file is still there it could not be replaced, so the export is abandoned
        ' before any data is written.
        If File.Exists(FileName) Then
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht exportiert", "Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim minzeiten As New List(Of String)

        ' When the Datum column is visible, the names Monat and Jahr are passed to
        ' GetViewDataTable.
        If GridGroupingControl.SpalteSichtbar("Datum") Then
            minzeiten.Add("Monat")
            minzeiten.Add("Jahr")
        End If

        Dim Table As DataTable = GridGroupingControl.GetViewDataTable(minzeiten)

        If Table Is Nothing Then
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht exportiert", "Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Dim Captions As New Dictionary(Of String, String)
        Dim Caption As String

        'Spalten-Caption Dictionary befüllen anhand der Grid-Captions
        For Each col As DataColumn In Table.Columns
            ' Captions follow the grid's column headers, falling back to the raw column name when
            ' a header is blank. DataTable column names are unique, so Add cannot meet a duplicate
            ' key here.
            Caption = GridGroupingControl.SpalteUeberschrift(col.ColumnName)
            If Caption.Trim = "" Then Caption = col.ColumnName
            Captions.Add(col.ColumnName, Caption)
        Next

        ' The extension check ignores case and surrounding spaces; any extension other than .ods
        ' takes the XLSX path.
        If Path.GetExtension(FileName).Trim.ToLower = ".ods" Then

            Dim xods As New clsODS

            For Each item In FilesColumns
                xods.ExcludeColumns_Add(item)
            Next
            For Each col In Captions
                xods.ColumnCaptions_Add(col.Key, col.Value)
            Next

            xods.DataTableToODS(Table, FileName, _ExportTabName, Nothing) 'Spalten mit nicht vorhandenen Feldinfos werden aber nicht exportiert!

        Else

            Dim xlsx As New clsXLSX

            For Each item In FilesColumns
                xlsx.ExcludeColumns_Add(item)
            Next
            For Each col In Captions
                xlsx.ColumnCaptions_Add(col.Key, col.Value)
            Next

            xlsx.DataTableToExcel(Table, FileName, _ExportTabName, Nothing) 'Spalten mit nicht vorhandenen Feldinfos werden aber nicht exportiert!

        End If

        ' The message depends only on whether a file now exists at the path.
        If Not File.Exists(FileName) Then
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht exportiert", "Die Daten konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Else
            Cursor.Current = Cursors.Default
            clsTaskDialog.ZeigeMeldung(Nothing, "Daten exportiert", "Die Daten wurden exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

    End Sub

#End Region

#Region "Spalten entfernen"

    ''' <summary>
    ''' Removes a column from the saved column layout (registry value Columns, fields separated by
    ''' '|') and refreshes the list if the column was present. Matching ignores case and surrounding
    ''' spaces, and every matching entry is dropped. For example, "Art|Datum||Ort" with ColumnName
    ''' "datum" is saved as "Art|Ort". It always returns True, even when nothing was removed.
    ''' </summary>
    Public Function RemoveColumn(ColumnName As String) As Boolean

        Dim List As String
        Dim tmp As String()

        'Datenempfangsliste in ihrer Anordnung ermitteln

        'Falls in der Arbeitsliste noch keine Datenempfangliste abgelegt wurde,
        'aus der vorgegebenen Datenempfangsliste ablegen.

        Dim FeldListe As New Text.StringBuilder
        Dim Found As Boolean = False

        ' Builds the default layout from StdFields, joined by '|', used when no layout is saved
        ' yet.
        For Each item As String In Beobachtungen.StdFields
            If FeldListe.ToString = "" Then
                FeldListe.Append(item.ToString.Trim)
            Else
                FeldListe.Append("|" & item.ToString.Trim)
            End If
        Next

        List = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", FeldListe.ToString)

        ' If FeldlisteIstBekannt rejects the stored layout, the default layout is edited instead.
        If Not FeldlisteIstBekannt(List) Then List = FeldListe.ToString

        FeldListe.Clear()

        'Die abzulegenden Daten einlesen...
        tmp = List.Split("|"c, StringSplitOptions.None)

        For Each item In tmp
            ' Empty entries, such as those from doubled separators, are dropped from the rebuilt
            ' list. This is only persisted when a match was found.
            If item.Trim = "" Then
                'do nothing
            ElseIf item.Trim.ToLower = ColumnName.Trim.ToLower Then
                Found = True
            Else
                'das darf in der Liste bleiben:
                If FeldListe.ToString = "" Then
                    FeldListe.Append(item.ToString.Trim)
                Else
                    FeldListe.Append("|" & item.ToString.Trim)
                End If
            End If
        Next

        'Ablegen
        If Found Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", FeldListe.ToString)
            RefreshList(False, 5, False)
        End If

        Return True

    End Function

#End Region

#Region "Kontextmenü"

    ''' <summary>
    ''' X and Y are screen coordinates. They are converted to the grid's client coordinates because
    ''' the popup is positioned relative to the grid.
    ''' </summary>
    Public Sub ShowContextMenu(X As Integer, Y As Integer)

        _ContextMenu.ShowPopup(GridGroupingControl, GridGroupingControl.PointToClient(New System.Drawing.Point(X, Y)))

    End Sub

#End Region

#Region "Daten aktualisieren über BirdBase"

    ''' <summary>
    ''' For each selected row with BirdBase import data, applies that ring number's data to the
    ''' observations and updates the correction data. Despite its name, GUIDListe holds processed
    ''' ring number texts, so each ring number is handled at most once per run even if several
    ''' selected rows share it.
    ''' </summary>
    Private Sub DoWork_UpdateZusatzData()

        Dim Result As clsBirdBaseBeobachtungen = Nothing
        Dim BirdBase As clsBirdBaseRingnummer = Nothing
        Dim GUIDListe As List(Of String)
        Dim GUID_Daten As String
        Dim itm As IProgressTask = Nothing
        Dim proz As Integer = 0

        Dim Message As String = ""

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub

        If Not Application.User.HasRights(clsEnums.eUserRights.EditData, "", Message, "") Then
            If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Result = New clsBirdBaseBeobachtungen(_App)
        BirdBase = New clsBirdBaseRingnummer(_App)

        'Liste der bereits übertragenen Daten
        GUIDListe = New List(Of String)
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        ' The key passed to BusyStart must match the one passed to BusyEnd in Finally.
        _App.BusyStart("DoWorkBirdBase")

        Try
            'Fortschrittsbar starten
            itm = ProgressService.Start(New clsProgressInfo() With {
                .AllowCancel = True,
                .Title = _App.Version.AppTitle,
                .MinValue = 0,
                .MaxValue = GridGroupingControl.AnzahlAusgewaehlt,
                .Value = 0,
                .Increment = 1,
                .InfoText = "Datenpflege wird durchgeführt... Bitte warten...",
                .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
            })

            For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                ' On cancel the loop stops. The rows already processed stay saved, and the list is
                ' still refreshed because RefreshList follows the loop inside the Try block.
                If itm.IsCancelRequested Then Exit For
                GUID_Daten = NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString

                'Ringnummer aus BirdBase-Import extrahieren
                If BirdBase.SetDataFromGUID_Daten(GUID_Daten) = False Then
                    itm.PerformStep()
                    Continue For 'Nichts zu tun
                End If
                'Ringnummer bereits verarbeitet?
                If GUIDListe.Contains(BirdBase.RingnummerText(False, False, "")) Then
                    itm.PerformStep()
                    Continue For
                End If
                'Beobachtungsdaten übernehmen, speichern und prüfen
                Result.SetNewRingnummer(BirdBase, True, "", True, False)
                Result.UpdateKorrekturData(False)
                ' The ring number is recorded only after a successful update call, so an exception
                ' here leaves it unrecorded and propagates out, as there is no Catch.
                GUIDListe.Add(BirdBase.RingnummerText(False, False, ""))

                itm?.PerformStep()
                proz += 1
                ' proz counts only rows that were actually updated. It reaches 21 on the 21st such
                ' row, which triggers DoEvents and resets the counter; skipped rows never trigger
                ' DoEvents.
                If proz > 20 Then
                    proz = 0
                    System.Windows.Forms.Application.DoEvents()
                End If

            Next

            RefreshList(True, 5, False)

        Finally

            ' Finally closes the progress task and ends the busy state even when an exception
            ' escapes the loop.
            itm?.Finish()
            itm = Nothing
            'Wartezustand zurücknehmen
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("DoWorkBirdBase")

        End Try

    End Sub

#End Region

#Region "Daten aktualisieren über Wetterdaten (open-meteo.com)"

    ''' <summary>
    ''' Fetches weather data for each selected, editable observation that has coordinates and a
    ''' date, and stores it when the request succeeds. Results are cached for the run by rounded
    ''' position and hour, so nearby observations within the same hour share one request.
    ''' </summary>
    Private Sub DoWork_UpdateWetterdaten()
        Dim itm As IProgressTask = Nothing
        Dim API As New clsMultiBaseCSAPI(_App)
        Dim Beobachtung As clsBeobachtung
        Dim Wetter As clsBeobachtungWetter
        Dim wData As clsMultiBaseCSAPI.udtWetterData
        Dim GUID_Daten As String
        Dim Message As String = ""
        Dim proz As Integer = 0
        Dim dict As New Dictionary(Of String, clsMultiBaseCSAPI.udtWetterData)
        Dim key As String

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub

        If Not Application.User.HasRights(clsEnums.eUserRights.EditData, "", Message, "") Then
            If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        _App.BusyStart("DoWorkWetterdaten")

        Try
            'Fortschrittsbar starten
            itm = ProgressService.Start(New clsProgressInfo() With {
                .AllowCancel = True,
                .Title = _App.Version.AppTitle,
                .MinValue = 0,
                .MaxValue = GridGroupingControl.AnzahlAusgewaehlt,
                .Value = 0,
                .Increment = 1,
                .InfoText = "Wetterdaten werden abgerufen... Bitte warten...",
                .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
            })

            For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                If itm.IsCancelRequested Then Exit For
                ' GUIDs are normalised before CanEdit and loading, so grid values in any GUID
                ' format reach the same record.
                GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString)

                'Berechtigung?
                If CanEdit(GUID_Daten, False) = False Then
                    itm.PerformStep()
                    Continue For
                End If

                'Beobachtung laden, prüfen ob alles nötige vorhanden ist
                Beobachtung = New clsBeobachtung(_App, GUID_Daten)
                ' Both coordinates being 0 is treated as having no position; a point with only one
                ' coordinate at 0 is still queried.
                If Beobachtung.xWGS84 = 0 AndAlso Beobachtung.yWGS84 = 0 Then
                    itm.PerformStep()
                    Continue For
                End If
                If Not Beobachtung.Datum.HasValue Then
                    itm.PerformStep()
                    Continue For
                End If

                'Cache prüfen
                key = Math.Round(Beobachtung.xWGS84, 4).ToString & "_" & Math.Round(Beobachtung.yWGS84, 4).ToString & "_" & Beobachtung.Datum.Value.ToString("yyyyMMddHH")
                If Not dict.ContainsKey(key) Then 'Wenn nicht im Cache enthalten
                    'Wetterdaten anfordern
                    wData = API.Weather_GetWeatherData(Beobachtung.xWGS84, Beobachtung.yWGS84, Beobachtung.Datum.Value)
                    ' Failed results are cached as well, so the same key is not requested again
                    ' later in this run.
                    dict.Item(key) = wData 'oder füllen
                Else 'Wenn im Cache enthalten
                    wData = dict.Item(key) 'Ergebnis holen
                End If
                ' Only successful responses are written, so existing weather data is kept when a
                ' request fails.
                If wData.Success Then
                    Wetter = New clsBeobachtungWetter(_App, GUID_Daten)
                    Wetter.Uebernehmen(wData)
                    Wetter.Store(True) 'speichern
                End If

                itm.PerformStep()

                proz += 1
                ' DoEvents runs on every 6th row that reaches this point; rows skipped earlier do
                ' not count.
                If proz > 5 Then
                    proz = 0
                    System.Windows.Forms.Application.DoEvents()
                End If

            Next

            RefreshList(True, 5, False)

        Finally

            itm?.Finish()
            itm = Nothing
            'Wartezustand zurücknehmen
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("DoWorkWetterdaten")

        End Try
    End Sub

#End Region

#Region "Daten aktualisieren über Höhenmodell (open-meteo.com)"

    ''' <summary>
    ''' Looks up and stores an elevation for each selected, editable observation that has no height
    ''' yet and has coordinates. Observations linked to a place are handled only if that place is a
    ''' base place. There is no cache, so each qualifying row makes one request.
    ''' </summary>
    Private Sub DoWork_UpdateHoehe()
        Dim itm As IProgressTask = Nothing
        Dim API As New clsMultiBaseCSAPI(_App)
        Dim Beobachtung As clsBeobachtung
        Dim Hoehe As Integer
        Dim GUID_Daten As String
        Dim Message As String = ""
        Dim proz As Integer = 0

        If GridGroupingControl.AnzahlAusgewaehlt = 0 Then Exit Sub
        If Not GridGroupingControl.Column_Contains("GUID_Daten") Then Exit Sub

        If Not Application.User.HasRights(clsEnums.eUserRights.EditData, "", Message, "") Then
            If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        _App.BusyStart("DoWorkHoehe")

        Try
            'Fortschrittsbar starten
            itm = ProgressService.Start(New clsProgressInfo() With {
                .AllowCancel = True,
                .Title = _App.Version.AppTitle,
                .MinValue = 0,
                .MaxValue = GridGroupingControl.AnzahlAusgewaehlt,
                .Value = 0,
                .Increment = 1,
                .InfoText = "Höhe wird ermittelt... Bitte warten...",
                .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
            })

            For i As Integer = 0 To GridGroupingControl.AnzahlAusgewaehlt - 1
                If itm.IsCancelRequested Then Exit For
                GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NZ(GridGroupingControl.AusgewaehlterWert(i, "GUID_Daten"), "").ToString)

                'Berechtigung?
                If CanEdit(GUID_Daten, False) = False Then
                    itm.PerformStep()
                    Continue For
                End If

                'Beobachtung laden, prüfen ob alles nötige vorhanden ist
                Beobachtung = New clsBeobachtung(_App, GUID_Daten)
                ' Observations with an empty GUID_Ort pass this check; only those linked to a
                ' non-base place are skipped.
                If Not GUID_Empty(Beobachtung.GUID_Ort) AndAlso Beobachtung.Flag_Basisort = False Then
                    'Nur Höhen von Basisorten ermitteln
                    itm.PerformStep()
                    Continue For
                End If

                ' An existing height, including 0, is never overwritten.
                If Beobachtung.Hoehe.HasValue Then
                    'Hat bereits eine Höhe
                    itm.PerformStep()
                    Continue For
                End If

                If Beobachtung.xWGS84 = 0 AndAlso Beobachtung.yWGS84 = 0 Then
                    itm.PerformStep()
                    Continue For
                End If

                'Höhe ermitteln
                Hoehe = API.GetElevation(Beobachtung.xWGS84, Beobachtung.yWGS84)
                ' Values of -1000 or lower are not stored, so the observation keeps no height and
                ' is tried again on a later run.
                If Hoehe > -1000 Then
                    Beobachtung.Hoehe = Hoehe
                    Beobachtung.Store(True)
                End If

                itm.PerformStep()

                proz += 1
                If proz > 5 Then
                    proz = 0
                    System.Windows.Forms.Application.DoEvents()
                End If

            Next

            ' The list is refreshed once after the loop, whether it finished or was cancelled, so
            ' stored heights show up.
            RefreshList(True, 5, False)

        Finally

            itm?.Finish()
            itm = Nothing
            'Wartezustand zurücknehmen
            UseWaitCursor = False
            Cursor = Cursors.Default
            _App.BusyEnd("DoWorkHoehe")

        End Try
    End Sub

#End Region

End Class
End Namespace
