' Imports features from a shapefile into two database tables: points for the place search
' (tblOrtssuche), and named area geometries for a chosen group (tblGeographicItems). Both methods
' follow the same path: remember and ask for the file, read its projection as an EPSG code, check
' the required attribute columns, ask whether existing matches should be replaced, then walk the
' features under a cancellable progress window. Names containing characters outside a fixed
' whitelist are repaired through replacement pairs that the user enters and that are kept for the
' rest of the run. Geometries are reprojected to EPSG 4326 before coordinates are written, and new
' rows get negative IDs counting down from the table's lowest ID.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Windows.Forms
Partial Public Class clsReferenzEditor
#Region "Öffentliche Funktionen & Subs"
    ''' <summary>
    ''' Creates or updates one tblOrtssuche row per named feature and stores the feature's centroid
    ''' as WGS84 coordinates. Returns False when the user cancels any dialog, when the file lacks a
    ''' projection, rows or required columns, or when a geometry cannot be projected. Returns True
    ''' once all features are processed. Rows written before an abort remain in the table.
    ''' </summary>
    Public Function InsertOrtssucheItems() As Boolean
        Dim fProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing

        Dim dialog As New OpenFileDialog

        Dim strShapeFile As String = ""
        Dim strSaveShapeFile As String = ""
        Dim shp As DotSpatial.Data.Shapefile
        Dim strName As String = ""
        Dim strProv As String = ""
        Dim sBundesland As Integer = 0
        Dim sLand As Integer = 0
        Dim dX As Double = 0
        Dim dY As Double = 0
        Dim sSQL As String = ""
        Dim lID As Integer = 0
        Dim lIDFeature As Integer = 0
        Dim sEPSG As Integer
        Dim geom As NetTopologySuite.Geometries.Geometry
        Dim bInsertNew As Boolean = False
        Dim fInput As Standard.Components.Forms.frmInputExt
        ' Whitelist passed to IsValidString. A name or province containing any other character
        ' triggers the replacement prompt below.
        Dim stValidChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz1234567890ß -/ÖÄÜöäü&().,:"
        ' Replacement pairs typed by the user, for example "é|e" stored as key é with value e. The
        ' dictionary lives for the whole import, so each pair is applied to every later feature
        ' without asking again.
        Dim dictReplace As New Dictionary(Of String, String)
        Dim stParts() As String

        ' The last imported path comes from the registry and is used only to open the dialog in
        ' that folder while the file still exists.
        strShapeFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportOrtssucheItemShapeFile", "")
        With dialog
            If System.IO.File.Exists(strShapeFile) Then .InitialDirectory = IO.Path.GetDirectoryName(strShapeFile)
            .Filter = "ESRI-Shape Dateien|*.shp"
            .FilterIndex = 1
            .Title = "ESRI-Shape Datei auswählen"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False

            If .ShowDialog() <> DialogResult.OK Then Return False
            ' The chosen path is saved before it is validated, so a file that later fails the
            ' checks is still offered next time.
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportOrtssucheItemShapeFile", .FileName)
            strSaveShapeFile = .FileName
        End With
        If System.IO.File.Exists(strSaveShapeFile) = False Then Return False
        ' When FromESRIPRJFile reports success, the EPSG code it set on CoordSys is used.
        ' Otherwise 0 marks the absence of a usable projection and stops the import.
        sEPSG = If(Application.NetObjects.CoordSys.FromESRIPRJFile(strSaveShapeFile), Application.NetObjects.CoordSys.EPSG, 0)
        If sEPSG = 0 Then
            MessageBox.Show("Die Shape-Datei besitzt keine gültige Projektion.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        shp = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(strSaveShapeFile)
        If shp Is Nothing Then Return False

        ' Loads the attribute table, so that NumRows, DataTable and each feature.DataRow can be
        ' read below.
        shp.FillAttributes()
        If shp.NumRows = 0 Then Return False
        If shp.DataTable.Columns.Contains("Name") = False Then
            MessageBox.Show("Die Spalte »Name« ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Either Province or Landkreis is enough, because both feed the same province value.
        If shp.DataTable.Columns.Contains("Province") = False And shp.DataTable.Columns.Contains("Landkreis") = False Then
            MessageBox.Show("Die Spalte »Province bzw. Landkreis« ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If shp.DataTable.Columns.Contains("Bundesland") = False Then
            MessageBox.Show("Die Spalte »Bundesland« ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' Yes switches to replace mode: matching rows are looked up and updated instead of always
        ' inserting new ones.
        If MessageBox.Show("Möchten Sie vorhandene Elemente mit den gleichen Daten ersetzen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then bInsertNew = True
        ' neue Eigenschaften laden
        lID = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DMin(DataBase.Connection, "ID_Ortssuche", "tblOrtssuche"), 0)
        ' New rows get IDs below every existing one. Example: a lowest ID of -7 gives -8 for the
        ' first insert. An empty table (NZ yields 0) or a lowest ID of 12 is clamped to 0, so the
        ' first insert gets -1.
        If lID > 0 Then lID = 0
        fProgress = New Standard.Components.Forms.frmProgress(False)
        With fProgress
            .Title = Application.Version.AppTitle
            .InfoText = "Elemente für die Ortssuche werden importiert... Bitte warten..."
            .MinValue = 0
            ' One step per attribute row. Features without geometry still advance the bar, because
            ' PerformStep runs before the geometry check.
            .MaxValue = shp.NumRows
            .Value = 0
            .Increment = 1
            .IsShowMarquee = False
            .AllowCancel = True
            .Show(Application.System.MainWindow)
            System.Windows.Forms.Application.DoEvents()
        End With
        For Each feature As DotSpatial.Data.Feature In shp.Features
            fProgress.PerformStep()
            ' DoEvents lets the progress window repaint and register a click on its cancel button
            ' while this loop runs synchronously.
            System.Windows.Forms.Application.DoEvents()
            If fProgress.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return False
                End If
                ' Declining the confirmation clears the flag, so the same click does not ask again
                ' on the next feature.
                fProgress.IsCancelClicked = False
            End If

            If feature.Geometry Is Nothing Then
                Continue For
            Else
                geom = feature.Geometry
            End If
            strName = (Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("Name"), "")).ToString.Trim
            If shp.DataTable.Columns.Contains("Province") Then strProv = (Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("Province"), "")).ToString.Trim
            ' If both columns exist, Landkreis is read last and wins.
            If shp.DataTable.Columns.Contains("Landkreis") Then strProv = (Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("Landkreis"), "")).ToString.Trim
            sBundesland = Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("Bundesland"), 0)
            ' Land defaults to 1 when the column is missing, while a present but empty Land cell
            ' gives 0.
            sLand = 1
            If shp.DataTable.Columns.Contains("Land") Then sLand = Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("Land"), 0)

            ' Pairs collected for earlier features are applied first, so a character that is
            ' already known is replaced silently.
            For Each tmp As String In dictReplace.Keys
                strName = strName.Replace(tmp, dictReplace(tmp))
            Next
            For Each tmp As String In dictReplace.Keys
                strProv = strProv.Replace(tmp, dictReplace(tmp))
            Next
            ' Repeats until the name passes the whitelist. Input without a | separator adds
            ' nothing, and the prompt reappears. A key already in the dictionary keeps its first
            ' value. Cancelling the prompt aborts the whole import.
            Do Until Standard.Components.clsGlobalFunctions.IsValidString(strName, stValidChars)
                fInput = New Standard.Components.Forms.frmInputExt(Application.Version.AppTitle, "Bitte fügen Sie einen Ersatz in der Form " & vbNewLine & "ö|ü" & vbNewLine & "hinzu.", strName)
                With fInput
                    .Height = 220
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsMultiLine = False
                    .HeaderText = "Ungültiges Zeichen gefunden"
                End With
                If fInput.ShowDialog = DialogResult.OK Then
                    stParts = fInput.Value.Split("|")
                    If stParts.Length > 1 Then
                        If dictReplace.ContainsKey(stParts(0).Trim) = False Then dictReplace.Add(stParts(0).Trim, stParts(1).Trim)
                    End If
                    For Each tmp As String In dictReplace.Keys
                        strName = strName.Replace(tmp, dictReplace(tmp))
                    Next
                Else
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return False
                End If
            Loop
            ' Same repair loop for the province. Only the province is rewritten here, but pairs
            ' added now also apply to later names.
            Do Until Standard.Components.clsGlobalFunctions.IsValidString(strProv, stValidChars)
                fInput = New Standard.Components.Forms.frmInputExt(Application.Version.AppTitle, "Bitte fügen Sie einen Ersatz in der Form " & vbNewLine & "ö|ü" & vbNewLine & "hinzu.", strProv)
                With fInput
                    .Height = 220
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsMultiLine = False
                    .HeaderText = "Ungültiges Zeichen gefunden"
                End With
                If fInput.ShowDialog = DialogResult.OK Then
                    stParts = fInput.Value.Split("|")
                    If stParts.Length > 1 Then
                        If dictReplace.ContainsKey(stParts(0).Trim) = False Then dictReplace.Add(stParts(0).Trim, stParts(1).Trim)
                    End If
                    For Each tmp As String In dictReplace.Keys
                        strProv = strProv.Replace(tmp, dictReplace(tmp))
                    Next
                Else
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return False
                End If
            Loop

            ' Reprojects from the file's EPSG code to 4326. The centroid below is read from geom
            ' after this call, so the stored xWGS84 and yWGS84 are in the target system. A single
            ' failed feature stops the import.
            If Not Application.NetObjects.Projection.ProjectGeometry(geom, sEPSG, 4326) Then
                MessageBox.Show("Das Element " & strName & " konnte nicht projiziert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                fProgress?.CloseProgress()
                fProgress?.Dispose()
                fProgress = Nothing
                Return False
            End If
            ' Nameless features are skipped only after projection, so they can still abort the
            ' import.
            If strName.Trim = "" Then Continue For
            ' The centroid covers points, lines and polygons alike; for a point it is the point
            ' itself.
            dX = geom.Centroid.X
            dY = geom.Centroid.Y
            lIDFeature = 0
            ' In replace mode this takes the smallest ID of a non-deleted row with the same
            ' upper-cased name and province and equal Bundesland and Land. A result of 0 means
            ' there is no match and leads to an insert. Quotes are doubled to keep the SQL
            ' literals intact.
            If bInsertNew Then lIDFeature = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DMin(DataBase.Connection, "ID_Ortssuche", "tblOrtssuche", "UPPER(Name)='" & strName.ToUpper.Replace("'", "''") & "' AND UPPER(Province)='" & strProv.ToUpper.Replace("'", "''") & "' AND Bundesland=" & sBundesland & " AND Land=" & sLand & " AND Flag_Deleted=0"), 0)
            If Not lIDFeature = 0 Then
                ' ToString follows the current culture, so a comma decimal such as 13,42 becomes
                ' 13.42 for the SQL literal.
                sSQL = "UPDATE tblOrtssuche SET xWGS84=" & dX.ToString.Replace(",", ".") & ", yWGS84=" & dY.ToString.Replace(",", ".") & ", Flag_Sync=0 WHERE ID_Ortssuche=" & lIDFeature
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
                ' Every other row with the same key, deleted or not, is flagged deleted. This
                ' leaves the updated row as the only active one for that key.
                sSQL = "UPDATE tblOrtssuche SET Flag_Deleted=1, Flag_Sync=0 WHERE UPPER(Name)='" & strName.ToUpper.Replace("'", "''") & "' AND UPPER(Province)='" & strProv.ToUpper.Replace("'", "''") & "' AND Bundesland=" & sBundesland & " AND Land=" & sLand & " AND ID_Ortssuche <> " & lIDFeature
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
            Else
                ' Counts down from the starting ID, so IDs stay distinct within this run.
                lID -= 1
                sSQL = "INSERT INTO tblOrtssuche (ID_Ortssuche, Land, Bundesland, Name, Province, xWGS84, yWGS84, Flag_Sync, Flag_Deleted) " & _
                       "VALUES (" & lID & "," & sLand & "," & sBundesland & ",'" & strName.Replace("'", "''") & "','" & strProv.Replace("'", "''") & "'," & dX.ToString.Replace(",", ".") & "," & dY.ToString.Replace(",", ".") & ",0,0)"
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
            End If
        Next

        fProgress?.CloseProgress()
        fProgress?.Dispose()
        fProgress = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Builds one geometry per distinct GeoItem name for a user-chosen group and writes it to
    ''' tblGeographicItems as WKT with its bounding box. Works in two passes. The first reads,
    ''' repairs and reprojects every feature and unions same-named shapes in geoFeatures. The second
    ''' writes the merged results. Returns silently on any cancel or failed check.
    ''' </summary>
    Public Sub InsertGeographicItems()
        Dim fProgress As NORNERIO.Standard.Components.Forms.frmProgress = Nothing

        Dim dialog As New OpenFileDialog

        Dim fList As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim ds As DataSet
        Dim strColumnen As New List(Of String)
        Dim strShapeFile As String = ""
        ' Maps a trimmed GeoItem name to the union of all geometries with that name. It is filled
        ' in the first pass and written out in the second.
        Dim geoFeatures As New Dictionary(Of String, NetTopologySuite.Geometries.Geometry)
        Dim lIDGeoGroup As Integer

        Dim strSaveShapeFile As String = ""
        Dim shp As DotSpatial.Data.Shapefile
        Dim strGeoItem As String = ""
        Dim strWKT As String = ""
        Dim sSQL As String = ""
        Dim lID As Integer = 0
        Dim lIDFeature As Integer = 0
        Dim sEPSG As Integer
        Dim geom, geomToAdd As NetTopologySuite.Geometries.Geometry
        Dim bInsertNew As Boolean = False
        Dim fInput As Standard.Components.Forms.frmInputExt
        Dim stValidChars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz1234567890ß -/ÖÄÜöäü&().,:"
        Dim dictReplace As New Dictionary(Of String, String)
        Dim stParts() As String

        strShapeFile = Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportGeographicItemShapeFile", "")
        With dialog
            If System.IO.File.Exists(strShapeFile) Then .InitialDirectory = IO.Path.GetDirectoryName(strShapeFile)
            .Filter = "ESRI-Shape Dateien|*.shp"
            .FilterIndex = 1
            .Title = "ESRI-Shape Datei auswählen"
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False

            If .ShowDialog() <> DialogResult.OK Then Return
            Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "LastImportGeographicItemShapeFile", .FileName)
            strSaveShapeFile = .FileName
        End With
        If System.IO.File.Exists(strSaveShapeFile) = False Then Return
        sEPSG = If(Application.NetObjects.CoordSys.FromESRIPRJFile(strSaveShapeFile), Application.NetObjects.CoordSys.EPSG, 0)
        If sEPSG = 0 Then
            MessageBox.Show("Die Shape-Datei besitzt keine gültige Projektion.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        shp = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(strSaveShapeFile)
        If shp Is Nothing Then Return

        shp.FillAttributes()
        If shp.NumRows = 0 Then Return
        If shp.DataTable.Columns.Contains("GeoItem") = False Then
            MessageBox.Show("Die Spalte »GeoItem« ist nicht vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' The group choices come from tblUserRefList entries with ID_UF=102. The chosen ID_URef
        ' becomes ID_GeographicItemGroup for every row written.
        ds = Application.NetObjects.Access.GetDataSet(DataBase.Connection, "SELECT ID_URef AS ID_URef, ItemValue AS ItemValue FROM tblUserRefList WHERE ID_UF=102 ORDER BY ItemValue")
        If ds Is Nothing Then Return

        fList = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        strColumnen.Add("ItemValue")

        Application.NetObjects.Functions.SetStyle_ListSearch(fList, Application)
        With fList
            .Datatable = ds.Tables(0)
            .IndexColumn = "ID_URef"
            .Text = "Typ der Geographischen Elemente"
            .ShowIndexColumn = False
            .VisibleColumns = strColumnen
            .ExcludeSearchColumns.Clear()
            .MultiSelect = False
            .ShowIcon = True

            If .ShowDialog(Application.System.MainWindow) <> DialogResult.OK Then Return

            lIDGeoGroup = .SelectedValue
        End With
        ' A value of 0 means nothing usable was selected, so nothing is imported.
        If lIDGeoGroup = 0 Then Return

        ' Yes enables replace mode, which matches rows by name within the chosen group only.
        If MessageBox.Show("Möchten Sie vorhandene Elemente dieses Types mit der gleichen Bezeichung ersetzen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then bInsertNew = True

        ' neue Eigenschaften laden
        lID = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DMin(DataBase.Connection, "ID_GeographicItem", "tblGeographicItems"), 0)
        ' Uses the same negative ID scheme as InsertOrtssucheItems: start at the lowest existing
        ' ID or at 0, then step down.
        If lID > 0 Then lID = 0

        fProgress = New Standard.Components.Forms.frmProgress(False)
        With fProgress
            .Title = Application.Version.AppTitle
            .InfoText = "Geographische Elemente werden zusammengestellt... Bitte warten..."
            .MinValue = 0
            .MaxValue = shp.NumRows
            .Value = 0
            .Increment = 1
            .IsShowMarquee = False
            .AllowCancel = True
            .Show(Application.System.MainWindow)
            System.Windows.Forms.Application.DoEvents()
        End With
        For Each feature As DotSpatial.Data.Feature In shp.Features
            fProgress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()
            If fProgress.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return
                End If
                fProgress.IsCancelClicked = False
            End If

            If feature.Geometry Is Nothing Then
                Continue For
            Else
                geom = feature.Geometry
            End If
            strGeoItem = (Standard.Components.clsGlobalFunctions.NZ(feature.DataRow.Item("GeoItem"), "")).ToString.Trim

            For Each tmp As String In dictReplace.Keys
                strGeoItem = strGeoItem.Replace(tmp, dictReplace(tmp))
            Next
            ' Same repair loop as for place names, using this method's own replacement dictionary.
            Do Until Standard.Components.clsGlobalFunctions.IsValidString(strGeoItem, stValidChars)
                fInput = New Standard.Components.Forms.frmInputExt(Application.Version.AppTitle, "Bitte fügen Sie einen Ersatz in der Form " & vbNewLine & "ö|ü" & vbNewLine & "hinzu.", strGeoItem)
                With fInput
                    .Height = 220
                    .IsShowCaption = True
                    .IsShowHeader = True
                    .IsMultiLine = False
                    .HeaderText = "Ungültiges Zeichen gefunden"
                End With
                If fInput.ShowDialog = DialogResult.OK Then
                    stParts = fInput.Value.Split("|")
                    If stParts.Length > 1 Then
                        If dictReplace.ContainsKey(stParts(0).Trim) = False Then dictReplace.Add(stParts(0).Trim, stParts(1).Trim)
                    End If
                    For Each tmp As String In dictReplace.Keys
                        strGeoItem = strGeoItem.Replace(tmp, dictReplace(tmp))
                    Next
                Else
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return
                End If
            Loop

            ' Projection happens before merging, so all shapes are already in 4326 when they are
            ' unioned.
            If Not Application.NetObjects.Projection.ProjectGeometry(geom, sEPSG, 4326) Then
                MessageBox.Show("Das Element " & strGeoItem & " konnte nicht projiziert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                fProgress?.CloseProgress()
                fProgress?.Dispose()
                fProgress = Nothing
                Return
            End If
            If strGeoItem.Trim = "" Then Continue For
            ' A repeated name merges the new shape with the stored one. Example: two polygons both
            ' named the same end up as one combined geometry under one key, and later as one WKT
            ' row.
            If geoFeatures.ContainsKey(strGeoItem.Trim) Then
                ' The stored geometry is copied and its entry removed before the union. The entry
                ' is then re-added with the union result.
                geomToAdd = geoFeatures(strGeoItem.Trim).Copy
                geoFeatures.Remove(strGeoItem.Trim)
                Try
                    geomToAdd = geom.Union(geomToAdd)
                    geoFeatures.Add(strGeoItem.Trim, geomToAdd)
                Catch ex As Exception

                End Try
            Else
                geoFeatures.Add(strGeoItem.Trim, geom)
            End If
        Next

        ' The same progress window is reused for the write pass, which now counts distinct names
        ' instead of shapefile rows.
        With fProgress
            .Title = Application.Version.AppTitle
            .InfoText = "Geographische Elemente werden importiert... Bitte warten..."
            .MinValue = 0
            .MaxValue = geoFeatures.Count
            .Value = 0
            .Increment = 1
            .IsShowMarquee = False
            .AllowCancel = True
            .Refresh()
        End With
        For Each strKey As String In geoFeatures.Keys
            fProgress?.PerformStep()
            System.Windows.Forms.Application.DoEvents()
            If fProgress.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    fProgress?.CloseProgress()
                    fProgress?.Dispose()
                    fProgress = Nothing
                    Return
                End If
                fProgress.IsCancelClicked = False
            End If
            strGeoItem = strKey
            If strGeoItem.Trim = "" Then Continue For
            geom = geoFeatures.Item(strKey)
            ' In NetTopologySuite, Geometry.ToString returns the WKT text that is stored in the
            ' WKT column.
            strWKT = geom.ToString
            lIDFeature = 0
            ' In replace mode this reuses the lowest non-deleted ID with the same upper-cased name
            ' in this group. A result of 0 leads to an insert.
            If bInsertNew Then lIDFeature = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DMin(DataBase.Connection, "ID_GeographicItem", "tblGeographicItems", "UPPER(GeographicItem)='" & strGeoItem.ToUpper.Replace("'", "''") & "' AND Flag_Deleted=0 AND ID_GeographicItemGroup=" & lIDGeoGroup), 0)
            If Not lIDFeature = 0 Then
                ' The envelope supplies the four bounding-box columns. Its values get dots as
                ' decimal separators, the same way as the coordinates in InsertOrtssucheItems.
                sSQL = "UPDATE tblGeographicItems SET WKT='" & strWKT.Replace("'", "''") & "', xMinBBox=" & geom.EnvelopeInternal.MinX.ToString.Replace(",", ".") & ", xMaxBBox=" & geom.EnvelopeInternal.MaxX.ToString.Replace(",", ".") & _
                       ", yMinBBox=" & geom.EnvelopeInternal.MinY.ToString.Replace(",", ".") & ", yMaxBBox=" & geom.EnvelopeInternal.MaxY.ToString.Replace(",", ".") & ", Flag_Sync=0 WHERE ID_GeographicItem=" & lIDFeature
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
                ' All other rows with this name and group are flagged deleted, leaving the updated
                ' row as the only active one.
                sSQL = "UPDATE tblGeographicItems SET Flag_Deleted=1, Flag_Sync=0 WHERE UPPER(GeographicItem)='" & strGeoItem.ToUpper.Replace("'", "''") & "' AND ID_GeographicItemGroup=" & lIDGeoGroup & " AND ID_GeographicItem <> " & lIDFeature
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
            Else
                ' Each new row gets the next lower negative ID.
                lID -= 1
                sSQL = "INSERT INTO tblGeographicItems (ID_GeographicItem, ID_GeographicItemGroup, WKT, xMinBBox, xMaxBBox, yMinBBox, yMaxBBox, GeographicItem, Flag_Sync, Flag_Deleted) " & _
                       "VALUES (" & lID & "," & lIDGeoGroup & ",'" & strWKT.Replace("'", "''") & "'," & geom.EnvelopeInternal.MinX.ToString.Replace(",", ".") & "," & geom.EnvelopeInternal.MaxX.ToString.Replace(",", ".") & "," & geom.EnvelopeInternal.MinY.ToString.Replace(",", ".") & "," & geom.EnvelopeInternal.MaxY.ToString.Replace(",", ".") & ",'" & strGeoItem.Replace("'", "''") & "',0,0)"
                Application.NetObjects.Access.Execute(DataBase.Connection, sSQL)
            End If
        Next

        ' Closes the progress window after the last row is written. Unlike InsertOrtssucheItems,
        ' this method reports no result to the caller.
        fProgress?.CloseProgress()
        fProgress?.Dispose()
        fProgress = Nothing
    End Sub
#End Region
End Class
