' Implements a dialog where the user picks an ESRI shapefile or a GeoPackage, and for a GeoPackage
' a layer, then an attribute field and a value (or all elements), and receives the matching
' geometries reprojected to EPSG 4326. Choosing a file runs OpenAndCheckShapeFile, which releases
' the previous source, copies network files to a local temp file, determines the source EPSG and
' fills the field list; for GeoPackages, choosing a layer runs SelectLayer, which does the same
' per layer. Changing the value or the all-items checkbox recomputes SearchShapeItems into
' _MapItems, and RefreshMap draws them when the map panel is enabled. The last file, layer and map
' visibility are kept as registry settings under cRegistryName. OK validates the choices and
' closes, after which the caller reads SearchShapeItems, UseAllItems, ShapeFieldName and
' ShapeFileName; temp copies are removed on reopening, in Dispose and in the Disposed handler.
Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' OpenAndCheckShapeFile disposes both the shapefile and the GeoPackage before opening anything, so
''' switching files does not leave the previous source open next to the new one.
''' </summary>
Public Class frmSearchShapeItem

    ''' <summary>
    ''' Registry section for every persisted setting of this dialog; it is also handed to
    ''' GMapViewer.SetApplication, so the map viewer stores its own settings under the same name.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchShapeItem"
    ''' <summary>
    ''' Used as the title of the task dialog and as the application key of the file-dialog setting,
    ''' while the other settings use _App.Version.AppTitle.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Assigned in the constructor; IsShowMap and all registry access depend on it, and IsShowMap
    ''' returns False while it is still Nothing.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Trimmed path of the file currently open, set for shapefiles and GeoPackages alike, or ""
    ''' when none is open; OpenAndCheckShapeFile returns at once when asked for this same path
    ''' (compared case-insensitively), which stops the re-entry caused by assigning
    ''' txtShapeFile.Value.
    ''' </summary>
    Private _ShapeFilePath As String = ""
    Private _ShapeFile As DotSpatial.Data.Shapefile = Nothing
    ''' <summary>
    ''' Local copy made when the shapefile lies on a network drive, or "" when the original is used;
    ''' it is deleted with DeleteShapeFile when another file is opened, when the file has no rows,
    ''' and in Dispose.
    ''' </summary>
    Private _TempShapeFilePath As String = ""
    ''' <summary>
    ''' When False, RefreshDesign keeps the all-items checkbox unchecked and disabled, except when
    ''' the single-element marker forces it on.
    ''' </summary>
    Private _AllowAllItems As Boolean = False
    Private _GeoPackagePath As String = ""
    ''' <summary>
    ''' Backing field of the GeoPackage property; OpenAndCheckShapeFile fills it with an instance
    ''' opened on the chosen file.
    ''' </summary>
    Private _GeoPackage As NORNERIO.Standard.GIS.clsGeoPackage = Nothing
    ''' <summary>
    ''' Local copy of a GeoPackage from a network drive; deleted when another file is opened and in
    ''' the Disposed handler.
    ''' </summary>
    Private _TempGeoPackagePath As String = ""

    ''' <summary>
    ''' One search result: the feature geometry, reprojected to EPSG 4326 when the source uses
    ''' another EPSG, together with a text that labels it.
    ''' </summary>
    Public Structure udtSearchShapeItem
        Public Geometry As NetTopologySuite.Geometries.Geometry
        ''' <summary>
        ''' What this holds depends on the branch of SearchShapeItems: the matched attribute text
        ''' for a multi-feature shapefile, the file name for a single-feature shapefile, and the
        ''' value box text for a GeoPackage.
        ''' </summary>
        Public ShapeFieldValue As String
    End Structure

    ''' <summary>
    ''' Geometries currently drawn on the map; only the field-value and checkbox handlers recompute
    ''' it, and it may become Nothing because SearchShapeItems can return Nothing, which RefreshMap
    ''' replaces by an empty list.
    ''' </summary>
    Private _MapItems As List(Of udtSearchShapeItem) = New List(Of udtSearchShapeItem)

    ''' <summary>
    ''' Stored as "1" or "0" with default "0", so the map starts hidden; every read goes to the
    ''' registry and CBool turns the string into the Boolean, so nothing is cached in the form.
    ''' </summary>
    Public Property IsShowMap As Boolean
        Get
            If _App Is Nothing Then Return False
            Return CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", "0"))
        End Get
        Set(value As Boolean)
            If _App Is Nothing Then Exit Property
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", CStr(IIf(value, "1", "0")))
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the map panel according to IsShowMap and, when shown, redraws every geometry
    ''' in _MapItems and zooms to them.
    ''' </summary>
    Private Sub RefreshMap()
        If IsShowMap = False Then
            SplitterMain.Panel2Collapsed = True
            cmdShowMap.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Checked
            FormFooter.LabelVisible = False
        Else
            FormFooter.LabelVisible = False
            ' SearchShapeItems returns Nothing for an unsupported extension, no open shapefile or
            ' zero features, so the list is replaced here before Count is read.
            If _MapItems Is Nothing Then _MapItems = New List(Of udtSearchShapeItem)
            ' The footer text follows the count, e.g. 3 items give "3 Elemente ausgewählt", 1
            ' gives the singular form and 0 gives "keine Elemente ausgewählt".
            Select Case _MapItems.Count
                Case 0
                    FormFooter.LabelText = "keine Elemente ausgewählt"
                Case 1
                    FormFooter.LabelText = "1 Element ausgewählt"
                Case Else
                    FormFooter.LabelText = _MapItems.Count & " Elemente ausgewählt"
            End Select
            '----------------------------------------------------
            SplitterMain.Panel2Collapsed = False
            cmdShowMap.Checked = ComponentFactory.Krypton.Toolkit.ButtonCheckState.Unchecked
            '----------------------------------------------------
            With GMapViewer
                ' Layout is suspended while overlays are cleared and rebuilt, and resumed only
                ' after the zoom and refresh.
                .SuspendLayout()
                .ClearOverlays()
                .ClearFundpunkt()
                If _MapItems.Count > 0 Then
                    For Each ShapeFileItem In _MapItems
                        ' Each geometry is passed as EPSG 4326 because SearchShapeItems reprojects
                        ' to that system before returning.
                        .AddGeometrie("Geometrie", ShapeFileItem.Geometry, 4326, Nothing, "")
                    Next
                End If
                ' Zooming runs after all geometries are added so the view fits the whole set; it
                ' is also called when the list is empty.
                .ZoomToGeometries()
                .RefreshMap(False, False)
                .ResumeLayout(True)
                .Refresh()
            End With
        End If
    End Sub

    ''' <summary>
    ''' The order matters: controls must exist before the map viewer and inputs are set up, and the
    ''' saved file must be opened before its saved layer can be selected, with RefreshMap last so
    ''' the map reflects the restored state.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        '----------------------------------------------------
        _App = Application
        ' Needs _App, so the assignment above must come first.
        cmdShowMap.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MapGoogle)
        GMapViewer.SetApplication(_App, cRegistryName)
        GMapViewer.ToolBarVisible = True
        GMapViewer.StatusBarVisible = False
        ' Starts with nothing drawn; the map is filled only once a value or the checkbox changes.
        _MapItems.Clear()
        '----------------------------------------------------
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        'Projektion

        With cboEPSGShape
            ' Until a file is opened the inputs stay read-only, with WGS 84 shown as the
            ' projection.
            .EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            .IsReadOnly = True
        End With
        'Shape-Feld
        With txtShapeField
            .Clear()
            .IsReadOnly = True
        End With
        'Feldwert
        With txtFieldValue
            .Clear()
            .IsReadOnly = True
        End With
        'Layer
        With txtLayerName
            .Clear()
            .IsReadOnly = True
        End With
        '---------------------------------------------------
        Dim LastShapeFile As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastShapeFile", "")
        OpenAndCheckShapeFile(LastShapeFile, False)
        ' Only a GeoPackage has a saved layer; the variable is reused for the "LastLayer" value,
        ' and the layer is applied without messages.
        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                LastShapeFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLayer", "")
                SelectLayer(LastShapeFile, False)
        End Select
        '----------------------------------------------------
        RefreshMap()

    End Sub

    ''' <summary>
    ''' Created on first use without a path when no GeoPackage has been opened, so the GeoPackage
    ''' branches never dereference Nothing.
    ''' </summary>
    Private ReadOnly Property GeoPackage As NORNERIO.Standard.GIS.clsGeoPackage
        Get
            If _GeoPackage Is Nothing Then _GeoPackage = New NORNERIO.Standard.GIS.clsGeoPackage
            Return _GeoPackage
        End Get
    End Property

    ''' <summary>
    ''' Setting it applies RefreshDesign at once; the Shown handler applies it again when the dialog
    ''' appears.
    ''' </summary>
    Public Property AllowAllItems As Boolean
        Get
            Return _AllowAllItems
        End Get
        Set(value As Boolean)
            _AllowAllItems = value
            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Reads the checkbox, which is also forced to checked when the source contains a single
    ''' element.
    ''' </summary>
    Public ReadOnly Property UseAllItems As Boolean
        Get
            Return chkAllShapeItems.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns the box value as it stands, which can be the placeholder "- keine Auswahl -".
    ''' </summary>
    Public ReadOnly Property ShapeFieldName As String
        Get
            Return txtShapeField.Value
        End Get
    End Property

    Public ReadOnly Property ShapeFileName As String
        Get
            Return txtShapeFile.Value
        End Get
    End Property

    ''' <summary>
    ''' Builds the result list anew on every read by opening no files, only reading the already
    ''' opened shapefile or GeoPackage; returns Nothing for no open shapefile, zero features or an
    ''' unknown extension, so callers must check for Nothing.
    ''' </summary>
    Public ReadOnly Property SearchShapeItems As List(Of udtSearchShapeItem)
        Get
            Dim ShapeFieldValue As String = ""
            Dim Geometrie As String = ""
            Dim FeatureGeometrie As NetTopologySuite.Geometries.Geometry = Nothing
            Dim ShapeItem As udtSearchShapeItem
            Dim ShapeItems As New List(Of udtSearchShapeItem)
            Dim bProjOK As Boolean = True
            ' Dispatches on the extension of the chosen path, so a file whose extension is neither
            ' .shp nor .gpkg yields Nothing.
            Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
                Case ".shp"
                    'ESRI Shape-Dateien
                    Try
                        If _ShapeFile Is Nothing Then Return Nothing
                        If _ShapeFile.Features.Count = 0 Then Return Nothing
                        ' With exactly one feature the field value and checkbox are ignored; the
                        ' result holds that single feature labelled with the file name, or is
                        ' empty when its projection fails.
                        If _ShapeFile.Features.Count = 1 Then
                            ' The geometry is written to a string and parsed back, so
                            ' ProjectGeometry receives a geometry built from that text rather than
                            ' the feature's own Geometry object.
                            Geometrie = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(_ShapeFile.Features(0).Geometry)
                            If _ShapeFile.DataTable.Columns.Contains(txtShapeField.Value.Trim) Then ShapeFieldValue = _ShapeFile.Features(0).DataRow(txtShapeField.Value.Trim).ToString.Trim().ToLower
                            '-----Projektion-----
                            FeatureGeometrie = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(Geometrie)
                            bProjOK = True
                            ' Only sources in another system than EPSG 4326 are projected; a
                            ' failed projection is logged and the item is left out rather than
                            ' returned unprojected.
                            If cboEPSGShape.EPSG <> 4326 Then
                                If Not _App.NetObjects.Projection.ProjectGeometry(FeatureGeometrie, cboEPSGShape.EPSG, 4326) Then
                                    _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)
                                    bProjOK = False
                                End If
                            End If
                            If bProjOK Then
                                ShapeItem = Nothing
                                ShapeItem.Geometry = FeatureGeometrie
                                ShapeItem.ShapeFieldValue = System.IO.Path.GetFileName(_ShapeFile.Filename)
                                ShapeItems.Add(ShapeItem)
                            End If
                            Return ShapeItems
                        End If
                        '------------------------------
                        For Each AItem As DotSpatial.Data.Feature In _ShapeFile.Features
                            '------------------------------
                            ShapeFieldValue = ""
                            ' The field value is read only when the chosen column exists, so the
                            ' placeholder or an unknown name leaves it "" for every feature.
                            If _ShapeFile.DataTable.Columns.Contains(txtShapeField.Value.Trim) Then ShapeFieldValue = AItem.DataRow(txtShapeField.Value.Trim).ToString
                            ' Comparison is trimmed and case-insensitive, e.g. " Berlin" in the
                            ' data matches "berlin" in the value box; with the all-items checkbox
                            ' set every feature passes.
                            If ShapeFieldValue.Trim.ToLower = txtFieldValue.Value.Trim.ToLower Or UseAllItems Then
                                Geometrie = NORNERIO.Standard.GIS.clsFunctions.GeometryToString(AItem.Geometry)
                                '-----Projektion-----
                                FeatureGeometrie = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(Geometrie)
                                bProjOK = True
                                If cboEPSGShape.EPSG <> 4326 Then
                                    If Not _App.NetObjects.Projection.ProjectGeometry(FeatureGeometrie, cboEPSGShape.EPSG, 4326) Then
                                        _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)
                                        bProjOK = False
                                    End If
                                End If
                                If bProjOK Then
                                    ShapeItem = Nothing
                                    ShapeItem.Geometry = FeatureGeometrie
                                    ShapeItem.ShapeFieldValue = ShapeFieldValue
                                    ShapeItems.Add(ShapeItem)
                                End If
                            End If
                        Next
                        ' The loop result is returned even when empty, which differs from the
                        ' Nothing returned when the file has no features.
                        Return ShapeItems
                    Catch ex As Exception
                        ' Any error while reading features is logged and rethrown with a German
                        ' message wrapping the original exception.
                        _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)
                        Throw New Exception("Das Ermitteln der Shape-Datei-Elemente war nicht erfolgreich.", ex)
                    End Try
                ' For a GeoPackage the filtering is done by the GeoPackage query through a where
                ' clause instead of a loop over attribute values.
                Case ".gpkg"
                    'Geo-Packages
                    Dim WhereClause As String = ""
                    Dim ShapeFieldDefinition As System.Data.DataColumn = Nothing
                    ' With the checkbox set, or when the field name matches no column of the
                    ' layer, the where clause stays "" and no attribute filter is passed.
                    If chkAllShapeItems.Checked = False Then
                        Dim ShapeTableColumns As List(Of System.Data.DataColumn) = GeoPackage.GetDataColumns(txtLayerName.Value)
                        For Each Column In ShapeTableColumns
                            If Column.ColumnName.Trim.ToLower = txtShapeField.Value.Trim.ToLower Then
                                ShapeFieldDefinition = Column
                                Exit For
                            End If
                        Next
                        If ShapeFieldDefinition IsNot Nothing Then
                            ' A numeric column with a numeric value gives e.g. "ID=42"; any other
                            ' case appends the value as formatted by FormatValue for SQLite, e.g.
                            ' field "Name" with value "Berlin".
                            If NORNERIO.Standard.Components.clsGlobalFunctions.IsColumnNumeric(ShapeFieldDefinition) AndAlso IsNumeric(txtFieldValue.Value.Trim()) Then
                                WhereClause = txtShapeField.Value.Trim & "=" & txtFieldValue.Value.Trim()
                            Else
                                WhereClause = txtShapeField.Value.Trim & "=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatValue(txtFieldValue.Value.Trim(), True, True, "", NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLite, False, False, False)
                            End If
                        End If
                    End If
                    '---
                    Dim FeatureSet As DotSpatial.Data.FeatureSet = GeoPackage.GetFeatureSet(txtLayerName.Value, False, WhereClause)
                    For Each AItem As DotSpatial.Data.Feature In FeatureSet.Features
                        ' The feature geometry is projected as it is returned by GetFeatureSet,
                        ' without the string copy made in the shapefile branch.
                        FeatureGeometrie = AItem.Geometry
                        '-----Projektion-----
                        If cboEPSGShape.EPSG <> 4326 Then
                            If Not _App.NetObjects.Projection.ProjectGeometry(FeatureGeometrie, cboEPSGShape.EPSG, 4326) Then
                                _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)
                                bProjOK = False
                            End If
                        End If
                        If bProjOK Then
                            ShapeItem = Nothing
                            ShapeItem.Geometry = FeatureGeometrie
                            ' Every item gets the trimmed value box text; with the checkbox set
                            ' this is the text currently in the box, not a value read from the
                            ' feature.
                            ShapeItem.ShapeFieldValue = txtFieldValue.Value.Trim()
                            ShapeItems.Add(ShapeItem)
                        End If
                    Next
                    Return ShapeItems
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Keeps the all-items checkbox consistent with the single-element marker and AllowAllItems;
    ''' changing Checked here raises CheckedChanged, which recomputes the map items.
    ''' </summary>
    Private Sub RefreshDesign()
        ' The marker text must match the one added for single-element sources in
        ' OpenAndCheckShapeFile and SelectLayer; the comparison ignores case and surrounding
        ' blanks.
        If txtFieldValue.Value.Trim.ToLower = ("- enthaltenes Element verwenden -").ToLower Then
            chkAllShapeItems.Checked = True
            chkAllShapeItems.Enabled = False
        Else
            If AllowAllItems Then
                chkAllShapeItems.Enabled = True
            Else
                chkAllShapeItems.Checked = False
                chkAllShapeItems.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Releases the previous source, resets all inputs, then opens the given shapefile or
    ''' GeoPackage and fills the field or layer list; returns True when the file is open (or already
    ''' open), False when it is rejected, and rethrows any exception after clearing all state.
    ''' </summary>
    Private Function OpenAndCheckShapeFile(ShapeFile As String, ShowMsg As Boolean) As Boolean
        Dim sShapeFile As String = ""
        Dim sTempFile As String = ""
        Try
            ' Returning here for the same path breaks the loop caused by assigning
            ' txtShapeFile.Value below, which raises ValueChanged and calls this method again; an
            ' empty path when nothing is open also returns True here.
            If ShapeFile.Trim.ToUpper = _ShapeFilePath.ToUpper Then Return True
            '-----------------------------------------------
            If _ShapeFile IsNot Nothing Then
                ' The temp copy can be deleted only after the shapefile is closed and disposed.
                _ShapeFile.Close()
                _ShapeFile.Dispose()
                _ShapeFile = Nothing
                If IO.File.Exists(_TempShapeFilePath) Then NORNERIO.Standard.Components.clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
            End If
            '-----------------------------------------------
            If _GeoPackage IsNot Nothing Then
                _GeoPackage.Dispose()
                _GeoPackage = Nothing
                ' The GeoPackage is disposed before its temp copy is deleted, for the same reason.
                If IO.File.Exists(_TempGeoPackagePath) Then System.IO.File.Delete(_TempGeoPackagePath)
            End If
            'Projektion
            With cboEPSGShape
                ' Inputs are reset before any check, so every rejection below leaves them empty
                ' and read-only.
                .EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                .IsReadOnly = True
            End With
            'Shape-Feld
            With txtShapeField
                .Clear()
                .IsReadOnly = True
            End With
            'Feldwert
            With txtFieldValue
                .Clear()
                .IsReadOnly = True
            End With
            'Layer
            With txtLayerName
                .Clear()
                .IsReadOnly = True
            End With
            ' All Feld
            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden"
            '-----------------------------------------------
            If ShapeFile.Trim = "" Then Return False
            '-----------------------------------------------
            _ShapeFilePath = ""
            _TempShapeFilePath = ""
            ' Assigning "" to the text box re-enters via ValueChanged, which returns at the early
            ' check because _ShapeFilePath is already "".
            If System.IO.File.Exists(ShapeFile.Trim) = False Then
                If ShowMsg Then MessageBox.Show("Bitte geben Sie eine gültige Shape- oder Geo-Package-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                _ShapeFile = Nothing
                txtShapeFile.Value = ""
                Return False
            End If
            sShapeFile = ShapeFile
            ' The extension decides the branch; other extensions return False without a message.
            Select Case System.IO.Path.GetExtension(sShapeFile).Trim.ToLower()
                Case ".shp"
                    '------------------------------------------
                    'Shape-Datei
                    '------------------------------------------
                    'Eine ESRI Shape-Datei muss lokal vorliegen (keine Sharepoint oder OneDrive oder anderen Serverdurchgriffe)
                    'Liegt die Shape-Datei auf einem Serverlaufwerk, so wird sie lokal temporär kopiert
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sShapeFile.Trim) Then
                        '------------------------------------------------------
                        Dim FileFunctions As New NORNERIO.Standard.BaseClasses.clsFileFunctions
                        Dim TempPath As String = ""
                        '------------------------------------------------------
                        sTempFile = FileFunctions.GetTempFileName(".shp", TempPath, False)
                        If Not TempPath.EndsWith("\") Then TempPath = TempPath & "\"
                        sTempFile = TempPath & sTempFile
                        ' When the copy fails, sShapeFile still points to the network drive and
                        ' the check below rejects the file.
                        If NORNERIO.Standard.Components.clsGlobalFunctions.CopyShapeFile(sShapeFile.Trim, sTempFile) Then
                            sShapeFile = sTempFile
                            _TempShapeFilePath = sTempFile
                        End If
                    End If
                    ' Second check: reached with a network path only when no local copy could be
                    ' made.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sShapeFile.Trim) Then
                        If ShowMsg Then MessageBox.Show("ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        'Wenn Shape-Datei zum Beispiel von Netzlaufwerk stammt und keine temp. Datei erzeugt werden kann,
                        '  so wird dieser Hinweis angezeigt. Weiterverarbeitungen der Shape-Datei würden sonst zu Fehlern führen.
                        If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
                        _ShapeFile = Nothing
                        txtShapeFile.Value = ""
                        Return False
                    End If
                    ' The file is opened from the local copy when one was made, while
                    ' _ShapeFilePath keeps the original path.
                    _ShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(sShapeFile.Trim)            'DotSpatial-Funktion
                    If _ShapeFile Is Nothing Then
                        If ShowMsg Then NORNERIO.Standard.Components.clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, cAppTitle, "Die gewählte Shape-Datei kann nicht geöffnet werden.",
                                                                   Microsoft.Samples.TaskDialogIcon.Warning, "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.",
                                                                   Microsoft.Samples.TaskDialogCommonButtons.Ok, "", 250UI, "", Microsoft.Samples.TaskDialogIcon.Information)
                        ' With ShowMsg False the failure is silent; the dialog is shown only on
                        ' user choices.
                        _ShapeFilePath = ""
                        txtShapeFile.Value = ""
                        Return False
                    Else
                        ' Set before the text box, so the ValueChanged it raises sees the file as already open.
                        _ShapeFilePath = ShapeFile.Trim
                        txtShapeFile.Value = ShapeFile
                    End If
                    '2. Prüfung (Anzahl der Elemente)
                    If _ShapeFile.NumRows = 0 Then
                        If ShowMsg Then MessageBox.Show("Die gewählte Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        _ShapeFile.Close()
                        _ShapeFile.Dispose()
                        If IO.File.Exists(_TempShapeFilePath) Then NORNERIO.Standard.Components.clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
                        _ShapeFile = Nothing
                        _ShapeFilePath = ""
                        txtShapeFile.Value = ""
                        Return False
                    End If
                    ' The zero case cannot occur after the check above; the row count is shown on
                    ' the checkbox, with thousands separators from FormatTausendertrennzeichen for
                    ' counts above one.
                    Select Case _ShapeFile.NumRows
                        Case 0
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (keine Elemente)"
                        Case 1
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (1 Element)"
                        Case Else
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(_ShapeFile.NumRows) & " Elemente)"
                    End Select
                    '-----Ausgabe-EPSG-ermitteln-----
                    _ShapeFile.UpdateExtent()
                    ' The projection is read from the original path, not from the temp copy; an
                    ' EPSG of 0 is treated like a missing projection.
                    If _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim) AndAlso _App.NetObjects.CoordSys.EPSG > 0 Then
                        cboEPSGShape.EPSG = _App.NetObjects.CoordSys.EPSG
                    Else
                        '-----alte-Shape-Datei-ohne-PRJ-----
                        Dim mx As Double = (_ShapeFile.Extent.MaxX + _ShapeFile.Extent.MinX) / 2
                        ' Without a usable projection the system is guessed from the centre of the
                        ' extent, e.g. MinX 3,500,000 and MaxX 3,600,000 give 3,550,000, which is
                        ' not below 3,000,000 but below 4,000,000 and so selects
                        ' Gauß_Krueger_Bessel_3_Streifen.
                        Select Case True
                            Case mx < 180
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                            Case mx < 3000000
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
                            Case mx < 4000000
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
                            Case mx < 5000000
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
                            Case mx < 6000000
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
                            Case Else
                                cboEPSGShape.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_32_N_MM
                        End Select
                    End If
                    ' For shapefiles the user may correct the detected EPSG, unlike GeoPackage
                    ' layers, whose EPSG stays read-only.
                    cboEPSGShape.IsReadOnly = False
                    '-----Shape-Feld-füllen-----
                    With txtShapeField
                        .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                        ' Each column is stored with ColumnName as its value and Caption as its
                        ' display text; txtShapeField.Value later yields the column name.
                        Dim ShapeColumn As System.Data.DataColumn() = _ShapeFile.GetColumns
                        For Each Column In ShapeColumn
                            .AddItem(Column.ColumnName, Column.Caption, "", Nothing)
                        Next
                        .Value = "- keine Auswahl -"
                    End With
                    txtShapeField.IsReadOnly = False
                    chkAllShapeItems.Enabled = True
                    ' A single feature needs no attribute choice: the marker value is selected and
                    ' both boxes are locked, and RefreshDesign and the OK handler recognise that
                    ' marker.
                    If _ShapeFile.Features.Count = 1 Then
                        With txtFieldValue
                            .Clear()
                            .AddItem("- enthaltenes Element verwenden -", "- enthaltenes Element verwenden -", "", Nothing)
                            .Value = "- enthaltenes Element verwenden -"
                        End With
                        txtShapeField.IsReadOnly = True
                        txtFieldValue.IsReadOnly = True
                        chkAllShapeItems.Checked = True
                        chkAllShapeItems.Enabled = False
                    Else
                        ' The field box is editable at this point, but the value list is filled
                        ' only once a field is chosen in txtShapeField_ValueChanged.
                        txtFieldValue.IsReadOnly = False
                    End If
                    Return True
                Case ".gpkg"
                    'Geo-Packages
                    '------------------------------------------
                    'Eine Geo-Package muss lokal vorliegen
                    'Liegt die Geo-Package-Datei auf einem Serverlaufwerk, so wird sie lokal temporär kopiert
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sShapeFile.Trim) Then
                        '------------------------------------------------------
                        Dim FileFunctions As New NORNERIO.Standard.BaseClasses.clsFileFunctions
                        Dim TempPath As String = ""
                        '------------------------------------------------------
                        sTempFile = FileFunctions.GetTempFileName(".gpkg", TempPath, False)
                        If Not TempPath.EndsWith("\") Then TempPath = TempPath & "\"
                        sTempFile = TempPath & sTempFile
                        ' The copy overwrites any file of the temp name; if it fails to appear,
                        ' sShapeFile stays the network path and is rejected below.
                        If System.IO.File.Exists(sShapeFile.Trim) Then System.IO.File.Copy(sShapeFile.Trim, sTempFile, True)
                        If System.IO.File.Exists(sTempFile.Trim) Then
                            sShapeFile = sTempFile
                            _TempGeoPackagePath = sTempFile
                        End If
                    End If
                    ' Reached with a network path only when the temp copy does not exist.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.IsOnNetworkDrive(sShapeFile.Trim) Then
                        If ShowMsg Then MessageBox.Show("Geo-Package-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        'Wenn Geo-Package-Datei zum Beispiel von Netzlaufwerk stammt und keine temp. Datei erzeugt werden kann,
                        '  so wird dieser Hinweis angezeigt. Weiterverarbeitungen der Datei würden sonst zu Fehlern führen.
                        If _GeoPackage IsNot Nothing Then _GeoPackage.Dispose()
                        _GeoPackage = Nothing
                        txtShapeFile.Value = ""
                        Return False
                    End If
                    ' The GeoPackage is opened on the temp copy when one exists, while both path
                    ' fields keep the original path used by the early return.
                    _GeoPackage = New NORNERIO.Standard.GIS.clsGeoPackage(sShapeFile)
                    _GeoPackagePath = ShapeFile.Trim
                    _ShapeFilePath = ShapeFile.Trim
                    ' _ShapeFilePath is set before this assignment, so the ValueChanged it raises
                    ' returns at the early check.
                    txtShapeFile.Value = ShapeFile
                    '------------------------------
                    With txtLayerName
                        .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                        ' The layer list starts with the placeholder; choosing a layer triggers
                        ' SelectLayer through txtLayerName_ValueChanged.
                        For Each FeatureSet In GeoPackage.GetFeatureSets
                            .AddItem(FeatureSet, FeatureSet, "", Nothing)
                        Next
                        .Value = "- keine Auswahl -"
                    End With
                    txtLayerName.IsReadOnly = False
                    Return True
                Case Else
                    Return False
            End Select
        Catch ex As Exception
            ' On any error both sources are released and the paths cleared so the next call opens
            ' from scratch; txtShapeFile_ValueChanged does not catch the rethrown exception.
            If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
            _ShapeFile = Nothing
            _ShapeFilePath = ""
            If _GeoPackage IsNot Nothing Then _GeoPackage.Dispose()
            _GeoPackage = Nothing
            _GeoPackagePath = ""
            txtShapeFile.Value = ""
            Throw New Exception("Das Öffnen und Prüfen der Shape- oder Geo-Package-Datei war nicht erfolgreich.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the text box's own dialog with an OpenFileDialog that starts in the folder of the
    ''' last chosen file.
    ''' </summary>
    Private Sub txtShapeFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtShapeFile.FileDialog
        '----------------------------------------------------------------------------------------------------------------------------------
        Dim FileName As String = ""
        Dim Directory As String = ""
        '----------------------------------------------------------------------------------------------------------------------------------
        Cancel = True
        '----------------------------------------------------------------------------------------------------------------------------------
        FileName = _App.NetObjects.Registry.Get34uFormSetting(cAppTitle, cRegistryName, "FileDialogLoadShapeFile", "")
        Try
            ' GetDirectoryName can throw on a malformed stored path; the error is swallowed and
            ' the dialog opens without a start folder.
            If FileName <> "" Then Directory = IO.Path.GetDirectoryName(FileName)
        Catch ex As Exception
        End Try
        ' A stored file that no longer exists is not preselected, but its folder is still used.
        If Not FileIO.FileSystem.FileExists(FileName) Then FileName = ""
        '----------------------------------------------------------------------------------------------------------------------------------
        Dim dlgOpenFileDialog As New OpenFileDialog
        With dlgOpenFileDialog
            .InitialDirectory = Directory
            .FileName = FileName
            .Filter = "ESRI Shape-Datei (*.shp)|*.shp|Geo-Package-Datei (*.gpkg)|*.gpkg|Alle unterstützten Formate|*.shp;*.gpkg"
            ' Index 3 selects the combined filter, so both formats are listed by default.
            .FilterIndex = 3
            .Title = "Datei auswählen ..."
            .CheckPathExists = True
            .RestoreDirectory = False
            .CheckFileExists = True
            .Multiselect = False
            '--------------------------------------------------------------
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            '--------------------------------------------------------------
            FileName = .FileName
        End With
        ' Lets the dialog finish closing and repaint before the file is opened through the text
        ' box assignment below.
        System.Windows.Forms.Application.DoEvents()
        '----------------------------------------------------------------------------------------------------------------------------------
        _App.NetObjects.Registry.Save34uFormSetting(cAppTitle, cRegistryName, "FileDialogLoadShapeFile", FileName)
        '----------------------------------------------------------------------------------------------------------------------------------
        txtShapeFile.Value = FileName
    End Sub

    ''' <summary>
    ''' Every change of the path, by the dialog or by code, opens and checks the file with messages;
    ''' the early return in OpenAndCheckShapeFile keeps code-driven assignments from opening it
    ''' twice.
    ''' </summary>
    Private Sub txtShapeFile_ValueChanged(ByVal Sender As Object) Handles txtShapeFile.ValueChanged
        OpenAndCheckShapeFile(txtShapeFile.Value, True)
    End Sub

    ''' <summary>
    ''' Fills the value list for the chosen field; a field that is not a column, such as the
    ''' placeholder, leaves the value box empty and locked.
    ''' </summary>
    Private Sub txtShapeField_ValueChanged(ByVal Sender As Object) Handles txtShapeField.ValueChanged
        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                Dim ShapeFieldDefinition As System.Data.DataColumn = Nothing
                txtFieldValue.Clear()
                ' Column names are matched trimmed and case-insensitively against the current
                ' layer's columns.
                Dim ShapeTableColumns As List(Of System.Data.DataColumn) = GeoPackage.GetDataColumns(txtLayerName.Value)
                For Each Column In ShapeTableColumns
                    If Column.ColumnName.Trim.ToLower = txtShapeField.Value.Trim.ToLower Then
                        ShapeFieldDefinition = Column
                        Exit For
                    End If
                Next
                If ShapeFieldDefinition Is Nothing Then
                    '------------------------
                    txtFieldValue.IsReadOnly = True
                    Exit Sub
                End If
                ' Distinct values are read for the current layer and field, with 1000 passed as
                ' the last argument.
                Dim TableContent As System.Data.DataTable = GeoPackage.GetDistinctAttributeValues(txtLayerName.Value, txtShapeField.Value.Trim, 1000)
                txtFieldValue.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                For Each FeatureColumn As System.Data.DataRow In TableContent.Rows
                    ' Null and blank values are skipped, so they cannot be chosen as search
                    ' values.
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn(0), "").ToString.Trim = "" Then Continue For
                    txtFieldValue.AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn(0), ""), CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn(0), "")), "", Nothing)
                Next
                txtFieldValue.Value = "- keine Auswahl -"
                txtFieldValue.IsReadOnly = False
            Case ".shp"
                txtFieldValue.Clear()
                ' For shapefiles one entry is added per non-blank row of the attribute table, so a
                ' value shared by several features is offered once per feature unless AddItem
                ' itself filters repeats.
                Dim TableContent As System.Data.DataTable = _ShapeFile.DataTable
                If TableContent.Columns.Contains(txtShapeField.Value.Trim) = False Then
                    txtFieldValue.IsReadOnly = True
                    Exit Sub
                End If
                txtFieldValue.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                For Each FeatureColumn As System.Data.DataRow In TableContent.Rows
                    If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn.Item(txtShapeField.Value.Trim), "").ToString.Trim = "" Then Continue For
                    txtFieldValue.AddItem(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn.Item(txtShapeField.Value.Trim), ""), CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(FeatureColumn.Item(txtShapeField.Value.Trim), "")), "", Nothing)
                Next
                txtFieldValue.Value = "- keine Auswahl -"
                txtFieldValue.IsReadOnly = False
        End Select
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The file and layer are saved before validation, so they are remembered even if the
        ' checks below keep the dialog open.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastShapeFile", txtShapeFile.Value)
        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLayer", txtLayerName.Value)
        End Select
        '----------------------------------------
        If txtFieldValue.Value.Trim.ToLower <> ("- enthaltenes Element verwenden -").ToLower Then
            ' Unless the single-element marker is set, a field must be chosen, and a value as well
            ' unless all elements are used.
            If txtShapeField.Value = "- keine Auswahl -" Then
                MessageBox.Show("Bitte wählen Sie ein Attributfeld aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If chkAllShapeItems.Checked = False Then
                If txtFieldValue.Value = "- keine Auswahl -" Then
                    MessageBox.Show("Bitte wählen Sie einen Attributwert aus.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If
        End If
        '----------------------------------------
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Closing with Cancel tells the caller not to read SearchShapeItems.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSearchShapeItem_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Applies AllowAllItems as set by the caller after construction, before the user can
        ' interact.
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Closes the shapefile before deleting its temp copy and then disposes it; the GeoPackage is
    ''' released by the Disposed handler.
    ''' </summary>
    Public Overloads Sub Dispose()
        If _ShapeFile IsNot Nothing Then
            _ShapeFile.Close()
            If IO.File.Exists(_TempShapeFilePath) Then NORNERIO.Standard.Components.clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
            _ShapeFile.Dispose()
            _ShapeFile = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Resets the inputs, then for a GeoPackage checks the layer's feature count and EPSG and fills
    ''' the field list; an empty or placeholder name leaves everything locked.
    ''' </summary>
    Private Sub SelectLayer(LayerName As String, ShowMsg As Boolean)
        Dim EPSG As Integer
        Dim ShapeFieldDefinition As List(Of System.Data.DataColumn)
        Dim iAnzItems As Integer
        ' Projektion
        With cboEPSGShape
            .EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            .IsReadOnly = True
        End With
        'Shape-Feld
        With txtShapeField
            .Clear()
            .IsReadOnly = True
        End With
        'Feldwert
        With txtFieldValue
            .Clear()
            .IsReadOnly = True
        End With
        ' All Feld
        chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden"
        '-----------------------------------------------
        If LayerName.Trim = "" Then Exit Sub
        ' The placeholder written back below re-enters here through txtLayerName_ValueChanged and
        ' ends at this check.
        If LayerName.Trim.ToLower = "- keine Auswahl -".ToLower Then Exit Sub
        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                'Anzahl der Elemente ermitteln 
                iAnzItems = GeoPackage.GetFeatureCount(LayerName)
                ' A layer without features is rejected by resetting the layer box to the
                ' placeholder.
                If iAnzItems = 0 Then
                    If ShowMsg Then MessageBox.Show("Der gewählte Layer enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtLayerName.Value = "- keine Auswahl -"
                    Exit Sub
                End If
                Select Case iAnzItems
                    Case 0
                        chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (keine Elemente)"
                    Case 1
                        chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (1 Element)"
                    Case Else
                        chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatTausendertrennzeichen(iAnzItems) & " Elemente)"
                End Select
                'Projektion ermitteln
                EPSG = GeoPackage.GetEPSG(LayerName)
                ' An EPSG of 0 means no usable projection, so the layer is rejected like an empty
                ' one.
                If EPSG = 0 Then
                    If ShowMsg Then MessageBox.Show("Der gewählte Layer besitzt keine gültige Projektion.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtLayerName.Value = "- keine Auswahl -"
                    Exit Sub
                End If
                cboEPSGShape.EPSG = EPSG
                ' Unlike shapefiles, the EPSG of a GeoPackage layer comes from the layer and stays
                ' read-only.
                cboEPSGShape.IsReadOnly = True
                '-----Feld-füllen-----
                txtLayerName.Value = LayerName
                ' Fields are listed by column name as both value and display text, matching the
                ' name comparison in SearchShapeItems and txtShapeField_ValueChanged.
                ShapeFieldDefinition = GeoPackage.GetDataColumns(LayerName)
                With txtShapeField
                    .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
                    For Each Column In ShapeFieldDefinition
                        .AddItem(Column.ColumnName, Column.ColumnName, "", Nothing)
                    Next
                    .Value = "- keine Auswahl -"
                End With
                txtShapeField.IsReadOnly = False
                chkAllShapeItems.Enabled = True
                ' A single-feature layer gets the same marker and locked boxes as a single-feature
                ' shapefile.
                If iAnzItems = 1 Then
                    With txtFieldValue
                        .Clear()
                        .AddItem("- enthaltenes Element verwenden -", "- enthaltenes Element verwenden -", "", Nothing)
                        .Value = "- enthaltenes Element verwenden -"
                    End With
                    txtShapeField.IsReadOnly = True
                    txtFieldValue.IsReadOnly = True
                    chkAllShapeItems.Checked = True
                    chkAllShapeItems.Enabled = False
                Else
                    txtFieldValue.IsReadOnly = False
                End If
        End Select
    End Sub

    Private Sub txtLayerName_ValueChanged(ByVal Sender As Object) Handles txtLayerName.ValueChanged
        ' Messages are shown because this path follows a user choice; the constructor calls
        ' SelectLayer with ShowMsg False.
        SelectLayer(txtLayerName.Value, True)
    End Sub

    Private Sub frmSearchShapeItem_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' The GeoPackage is disposed before its temp copy is deleted; the temp shapefile copy is
        ' deleted only in Dispose or when another file is opened.
        If _GeoPackage IsNot Nothing Then _GeoPackage.Dispose()
        _GeoPackage = Nothing
        If IO.File.Exists(_TempGeoPackagePath) Then System.IO.File.Delete(_TempGeoPackagePath)
        If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
        _ShapeFile = Nothing
    End Sub

    Private Sub cmdShowMap_Click(sender As Object, e As EventArgs) Handles cmdShowMap.Click
        ' Toggling stores the new state in the registry; RefreshMap then draws _MapItems as last
        ' computed by the value or checkbox handlers.
        IsShowMap = Not IsShowMap
        RefreshMap()
    End Sub

    Private Sub txtFieldValue_ValueChanged(ByVal Sender As Object) Handles txtFieldValue.ValueChanged
        ' Searching runs only while the map is shown, so changing values with the map hidden does
        ' not read the source.
        If IsShowMap Then
            _MapItems = SearchShapeItems()
        Else
            _MapItems.Clear()
        End If
        RefreshMap()
    End Sub

    Private Sub chkAllShapeItems_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllShapeItems.CheckedChanged
        ' With all elements checked, field and value are locked because SearchShapeItems ignores
        ' them in that case.
        txtFieldValue.IsReadOnly = chkAllShapeItems.Checked
        txtShapeField.IsReadOnly = chkAllShapeItems.Checked
        ' Same recompute and redraw as for a changed value, so the map follows the checkbox at
        ' once.
        If IsShowMap Then
            _MapItems = SearchShapeItems()
        Else
            _MapItems.Clear()
        End If
        RefreshMap()
    End Sub


End Class
