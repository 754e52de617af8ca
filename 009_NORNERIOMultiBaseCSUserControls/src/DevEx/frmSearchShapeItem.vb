' Provides a dialog where the user picks an ESRI shapefile or a layer of a GeoPackage, chooses an
' attribute field and a value (or all elements), and gets the matching geometries, projected to
' EPSG 4326, through SearchShapeItems. OpenAndCheckShapeFile loads the file, copying it to a local
' temp file when it lies on a network drive, and fills the layer or field list. SelectLayer,
' txtShapeField_ValueChanged and AttributwerteFuellen then fill the dependent lists in that order.
' When the value, the all-items check box or the map toggle changes, SearchShapeItems is evaluated
' into _MapItems and RefreshMap draws the result. The map visibility, the last file and the last
' layer are kept as form settings under cRegistryName. Open file objects and temp copies are
' released when a new file is opened and when the form is disposed.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports Microsoft.Samples
Imports NetTopologySuite.Geometries
Imports NetTopologySuite.Operation.Union

Namespace DevEx
Public Class frmSearchShapeItem

#Region "Vorhandene Form-Einstellungen aus Registry lesen und Form initialisieren"

    ''' <summary>
    ''' Registry section for this form's settings. It is also passed to MapViewer.SetApplication, so
    ''' the embedded map stores its settings under the same name.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.frmSearchShapeItem"
    ''' <summary>
    ''' Used only as the title of the task dialog shown when a shapefile cannot be opened. The other
    ''' messages take their title from _App.Version.AppTitle.
    ''' </summary>
    Private Const cAppTitle As String = "MultiBaseCS"

    ''' <summary>
    ''' Identifier of the header toggle button. KarteUmschalten compares the clicked button's
    ''' identifier against it, so this must match the value used in KopfschaltflaechenAnlegen.
    ''' </summary>
    Private Const cKnopf_Karte As String = "Karte"

    ''' <summary>
    ''' True while UmschalterSetzen changes the toggle state from code. KarteUmschalten then ignores
    ''' the Checked/Unchecked events that this raises, which keeps RefreshMap from re-entering
    ''' itself.
    ''' </summary>
    Private _SetzeUmschalter As Boolean = False

    ''' <summary>
    ''' Liest oder setzt die Kartendarstellung.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsShowMap As Boolean
        Get
            ' Without an application object there is no registry to read, so the map counts as
            ' hidden.
            If _App Is Nothing Then Return False

            ' The setting is stored as the text "1" or "0" and converted to Boolean on return. The
            ' default "0" means the map starts hidden the first time the form is used.
            Return _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", "0")
        End Get
        Set(value As Boolean)
            ' Without an application object the new value is silently dropped, and the getter
            ' keeps returning False.
            If _App Is Nothing Then Return

            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "IsShowMap", IIf(value, "1", "0"))
        End Set
    End Property

    ''' <summary>
    ''' Set once in the constructor. The registry, resources, projection, error log and dialog
    ''' titles all go through it, and most members use it without a Nothing check; only IsShowMap
    ''' tolerates Nothing.
    ''' </summary>
    Private _App As clsApplication

    ''' <summary>
    ''' Path exactly as the user chose it (trimmed), not the temp copy. It is set for shapefiles and
    ''' for GeoPackages. OpenAndCheckShapeFile compares it case-insensitively to skip reloading the
    ''' same file.
    ''' </summary>
    Private _ShapeFilePath As String = ""
    ''' <summary>
    ''' Open shapefile, or Nothing while no shapefile is loaded, for example when a GeoPackage is
    ''' selected instead.
    ''' </summary>
    Private _ShapeFile As Vektorsatz = Nothing
    ''' <summary>
    ''' Local copy of a shapefile that was chosen on a network drive. It is deleted through
    ''' DeleteShapeFile when the shapefile is closed; it stays empty when no copy was made.
    ''' </summary>
    Private _TempShapeFilePath As String = ""
    ''' <summary>
    ''' Decides whether chkAllShapeItems may be enabled; see RefreshDesign.
    ''' </summary>
    Private _AllowAllItems As Boolean = False

    ''' <summary>
    ''' Recorded when a GeoPackage opens and cleared again when opening fails.
    ''' </summary>
    Private _GeoPackagePath As String = ""
    ''' <summary>
    ''' Open GeoPackage. Read it through the GeoPackage property, which creates an instance on
    ''' demand.
    ''' </summary>
    Private _GeoPackage As clsGeoPackage = Nothing
    ''' <summary>
    ''' Local copy of a GeoPackage from a network drive. It is deleted when another file is opened
    ''' and in the Disposed handler.
    ''' </summary>
    Private _TempGeoPackagePath As String = ""

    ''' <summary>
    ''' Geometries currently drawn on the map. The list is replaced by the result of
    ''' SearchShapeItems or cleared, and RefreshMap re-creates it when that result was Nothing.
    ''' </summary>
    Private _MapItems As New List(Of udtSearchShapeItem)

    Private Sub KopfschaltflaechenAnlegen()
        ' Adds the map toggle to the Root layout with the identifier cKnopf_Karte. Clicks arrive
        ' in Root_CustomButtonChecked and Root_CustomButtonUnchecked.
        Kopfschaltflaechen.AnlegenUmschalter(Root, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.MapViewer16_MapImage), "Karte anzeigen", cKnopf_Karte)
    End Sub

    Private Sub KarteZeigen(Zeigen As Boolean)
        ' The splitter and the map item are switched together, so the splitter never stays visible
        ' next to a hidden map.
        Dim Sichtbarkeit As LayoutVisibility

        If Zeigen Then
            Sichtbarkeit = LayoutVisibility.Always
        Else
            Sichtbarkeit = LayoutVisibility.Never
        End If

        splitKarte.Visibility = Sichtbarkeit
        itemMapViewer.Visibility = Sichtbarkeit
    End Sub

    Private Sub UmschalterSetzen(Gedrueckt As Boolean)
        ' The flag is raised before the state change and reset in Finally. If ZustandSetzen
        ' throws, the flag cannot stay set and swallow later toggle clicks.
        _SetzeUmschalter = True

        Try
            Kopfschaltflaechen.ZustandSetzen(Root, cKnopf_Karte, Gedrueckt)
        Finally
            _SetzeUmschalter = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the map view from IsShowMap and _MapItems alone. When the map is hidden it also
    ''' unpresses the toggle and hides the footer label. Otherwise it shows the count, redraws every
    ''' item and zooms to them.
    ''' </summary>
    Private Sub RefreshMap()
        Dim MV As BaseClasses.MapViewer

        If Not IsShowMap Then
            KarteZeigen(False)
            UmschalterSetzen(False)
            FormFooter.LabelVisible = False
        Else
            FormFooter.LabelVisible = True

            ' SearchShapeItems returns Nothing when no shapefile is open, when the file has no
            ' elements, or for an unknown extension. Re-creating the list here keeps the Count
            ' calls below from failing.
            If _MapItems Is Nothing Then _MapItems = New List(Of udtSearchShapeItem)

            ' Footer text by count. For example, 0 gives "keine Elemente ausgewählt", 1 gives the
            ' singular, and 3 gives "3 Elemente ausgewählt". Hits merged by TrefferZusammenfassen
            ' count as one element.
            Select Case _MapItems.Count
                Case 0
                    FormFooter.LabelText = "keine Elemente ausgewählt"
                Case 1
                    FormFooter.LabelText = "1 Element ausgewählt"
                Case Else
                    FormFooter.LabelText = _MapItems.Count & " Elemente ausgewählt"
            End Select

            KarteZeigen(True)
            UmschalterSetzen(True)

            MV = MapViewer

            ' Layout is suspended while the overlays are rebuilt, so the viewer lays out once at
            ' ResumeLayout instead of once per added geometry.
            MV.SuspendLayout()

            ' Old overlays and the found point are removed first, so repeated refreshes do not
            ' stack geometries on top of each other.
            MV.ClearOverlays()
            MV.ClearFundpunkt()

            If _MapItems.Count > 0 Then
                For Each Item As udtSearchShapeItem In _MapItems
                    ' Each geometry is passed with 4326 as its reference system, because
                    ' SearchShapeItems has already projected every returned geometry to that code.
                    MV.AddGeometrie("Geometrie", Item.Geometry, 4326, Nothing, "")
                Next
            End If

            MV.ZoomToGeometries()
            MV.RefreshMap(False, False)

            MV.ResumeLayout(True)
            MV.Refresh()

            MV = Nothing
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The order of steps matters here. _App must be set before the header button and the map
    ''' viewer are set up. The inputs are reset to read-only before the last file is reopened.
    ''' RefreshMap runs only after the file and layer have been restored.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        KopfschaltflaechenAnlegen()

        ' Kartenfenster initialisieren
        MapViewer.SetApplication(_App, cRegistryName)
        ' The map toolbar is shown and its status bar hidden; the selection count is shown in the
        ' form footer instead.
        MapViewer.ToolBarVisible = True
        MapViewer.StatusBarVisible = False

        ' Liste der Treffer clearen
        _MapItems.Clear()

        ' Same reset as in OpenAndCheckShapeFile: every input stays read-only until a file has
        ' loaded.
        With cboEPSGShape
            .EPSG = 4326
            .IsReadOnly = True
        End With

        With txtShapeField
            .Clear()
            .IsReadOnly = True
        End With

        With txtFieldValue
            .Clear()
            .IsReadOnly = True
        End With

        With txtLayerName
            .Clear()
            .IsReadOnly = True
        End With

        ' Letzter Shape-Aufruf abrufen
        Dim LastShapeFile As String = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastShapeFile", "")

        ' ShowMsg is False, so a missing or moved last file leaves the form empty without a
        ' warning at start-up. With an empty stored path, both the path and _ShapeFilePath are
        ' empty, and the method returns True at its first check without loading anything.
        Call OpenAndCheckShapeFile(LastShapeFile, False)

        ' The extension is read from txtShapeFile.Value rather than LastShapeFile.
        ' OpenAndCheckShapeFile empties the box when opening fails, so the layer is restored only
        ' for a GeoPackage that actually opened.
        Dim Erweiterung As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

        Select Case Erweiterung
            Case ".gpkg"
                ' Letzten Layer anzeigen
#Disable Warning BC42016 ' impliziter Typ wird in ByVal-Argumenttyp zu Object umgewandelt
                ' The variable is reused here to hold the name of the last layer.
                LastShapeFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLayer", "")
#Enable Warning BC42016 ' impliziter Typ wird in ByVal-Argumenttyp zu Object umgewandelt
                ' Restores the layer without messages. An empty stored name, or a layer that is
                ' now empty or has no projection, leaves the field and value lists reset.
                SelectLayer(LastShapeFile, False)

            Case Else
                ' nichts tun

        End Select

        ' _MapItems was cleared above, so this call only shows or hides the map according to the
        ' saved setting; no geometries are drawn yet.
        RefreshMap()

        AddHandler txtShapeFile.FileDialog, AddressOf txtShapeFile_FileDialog
    End Sub

    ''' <summary>
    ''' Returns the open GeoPackage. If none is open, it creates an instance with the parameterless
    ''' constructor, so callers in the .gpkg branches never receive Nothing. OpenAndCheckShapeFile
    ''' assigns the instance built from the file path.
    ''' </summary>
    Private ReadOnly Property GeoPackage As clsGeoPackage
        Get
            If _GeoPackage Is Nothing Then _GeoPackage = New clsGeoPackage
            Return _GeoPackage
        End Get
    End Property

    ''' <summary>
    ''' The setter reruns RefreshDesign, so a caller can change this after construction and the
    ''' check box's enabled state follows at once.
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


#Region "Hilfs-Klasse"

    ''' <summary>
    ''' One search result: a geometry already projected to 4326, and a label. The label is the
    ''' attribute value, or the file or layer name followed by the element number.
    ''' </summary>
    Public Structure udtSearchShapeItem
        Public Geometry As Geometry
        Public ShapeFieldValue As String
    End Structure

#End Region

#Region "Public Eigenschaften und Methoden des Formulars"

    ''' <summary>
    ''' True means every element is returned without attribute filtering and without
    ''' TrefferZusammenfassen merging the hits.
    ''' </summary>
    Public ReadOnly Property UseAllItems As Boolean
        Get
            Return chkAllShapeItems.Checked
        End Get
    End Property

    ''' <summary>
    ''' May hold the prompt "- keine Auswahl -" when no field has been chosen.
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
    ''' Liefert die Liste der selektierten Elemente der Shape-Datei
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SearchShapeItems As List(Of udtSearchShapeItem)
        Get
            ' Array der Rückgabewerte zurücksetzen
            Dim Key As String = ""
            ' id holds the text form of a shapefile geometry. The result gets the geometry parsed
            ' back from that text, and that parsed geometry is the one handed to ProjectGeometry.
            Dim id As String = ""
            Dim Geometry As Geometry = Nothing
            Dim Item As udtSearchShapeItem
            Dim Ergebnis As New List(Of udtSearchShapeItem)
            Dim OK As Boolean = True

            Dim srtColumnList As List(Of DataColumn)

            Dim GeoPackageSet As Vektorsatz

            ' Attributfilter für das Geo-Package
            Dim AttributFilter As String = ""
            Dim FilterSpalte As DataColumn = Nothing

            ' Branches on the file extension in the text box. For .shp, it walks the loaded
            ' shapefile and compares the field value trimmed and case-insensitively. For .gpkg, it
            ' builds an attribute filter and lets clsGeoPackage select the features. Any other
            ' extension returns Nothing. Every hit is projected from cboEPSGShape.EPSG to 4326; a
            ' hit that fails to project is logged and left out.
            Dim Erweiterung As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

            Select Case Erweiterung
                Case ".shp"
                    ' Geometrien der Treffer sammeln
                    Try
                        ' Without a loaded shapefile the result is Nothing rather than an empty
                        ' list; RefreshMap copes with that.
                        If _ShapeFile Is Nothing Then Return Nothing

                        If _ShapeFile.Objekte.Count = 0 Then
                            ' nichts tun
                            Return Nothing

                            ' Der Einfachheit halber das Shape in den Ausgabepuffer übernehmen
                        ElseIf _ShapeFile.Objekte.Count = 1 Then
                            ' ShapeFile in Ausgabepuffer schreiben
                            id = clsFunctions.GeometryToString(_ShapeFile.Objekte(0).Geometrie)

                            ' With exactly one element, that element is returned whatever the
                            ' field value or check box says. Its label is the file name, for
                            ' example "gebiet.shp", not the attribute value.
                            If _ShapeFile.Sachdaten.Columns.Contains(txtShapeField.Value.Trim) Then
                                Key = _ShapeFile.Objekte(0).Datenzeile(txtShapeField.Value.Trim()).ToString.Trim.ToLower
                            End If

                            Geometry = clsFunctions.StringToGeometry(id)

                            OK = True

                            ' Projection happens only when the source code differs from 4326.
                            ' ProjectGeometry reports success as a Boolean, and the geometry
                            ' passed in is the one stored in the result afterwards.
                            If Not cboEPSGShape.EPSG = 4326 Then
                                OK = _App.NetObjects.Projection.ProjectGeometry(Geometry, cboEPSGShape.EPSG, 4326)

                                ' A failed projection is logged and the element is dropped. In
                                ' this single-element branch the caller then gets an empty list,
                                ' not Nothing.
                                If Not OK Then
                                    ' Coordinates could not be projected -> Error Message will be thrown below

                                    _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)

                                    OK = False
                                End If
                            End If

                            If OK Then
                                Item = New udtSearchShapeItem
                                Item.Geometry = Geometry
                                Item.ShapeFieldValue = System.IO.Path.GetFileName(_ShapeFile.Filename)
                                Ergebnis.Add(Item)
                            End If

                            Return Ergebnis

                        Else
                            ' Schleife für alle Elemente der ShapeFile
                            Dim Zaehler As Integer = 0

                            ' Zaehler counts every element, matched or not, so "Element 7" in a
                            ' label means the seventh element of the file, counting from 1.
                            For Each tmpShapeObject As Vektorobjekt In _ShapeFile.Objekte
                                Zaehler += 1

                                Key = ""

                                ' Schlüsselwert auswerten
                                If _ShapeFile.Sachdaten.Columns.Contains(txtShapeField.Value.Trim()) Then
                                    ' The raw value is kept here; the comparison below trims and
                                    ' lowercases both sides, so " Nord " matches "nord".
                                    Key = tmpShapeObject.Datenzeile(txtShapeField.Value.Trim()).ToString()
                                End If

                                ' Schlüsselwert vergleichen
                                If Key.Trim.ToLower = txtFieldValue.Value.Trim.ToLower Or UseAllItems Then
                                    ' Geometrie des gefunden Shapes bestimmen
                                    id = clsFunctions.GeometryToString(tmpShapeObject.Geometrie)

                                    ' Geometrie in Puffer schreiben
                                    Geometry = clsFunctions.StringToGeometry(id)

                                    OK = True

                                    If Not cboEPSGShape.EPSG = 4326 Then
                                        OK = _App.NetObjects.Projection.ProjectGeometry(Geometry, cboEPSGShape.EPSG, 4326)

                                        If Not OK Then
                                            ' Coordinates could not be projected -> Error Message will be thrown below

                                            _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)

                                            OK = False
                                        End If
                                    End If

                                    If OK Then
                                        Item = New udtSearchShapeItem
                                        Item.Geometry = Geometry
                                        ' Label is the attribute value when it is not blank,
                                        ' otherwise something like "gebiet.shp, Element 3".
                                        Item.ShapeFieldValue = If(Key.Trim <> "", Key, System.IO.Path.GetFileName(_ShapeFile.Filename) & ", Element " & Zaehler.ToString)
                                        Ergebnis.Add(Item)
                                    End If
                                End If
                            Next

                            ' Unless all items are wanted, the hits are merged into one item. For
                            ' example, three parcels with the value "A" become one unioned
                            ' geometry carrying the first hit's label.
                            If Not UseAllItems Then
                                Return TrefferZusammenfassen(Ergebnis)
                            Else
                                Return Ergebnis
                            End If
                        End If

                    Catch ex As Exception
                        ' Any failure is logged and rethrown wrapped in a German message. The
                        ' value-changed handlers that read this property let it propagate.
                        _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)
                        Throw New Exception("Das Ermitteln der Shape-Datei-Elemente war nicht erfolgreich.", ex)
                    End Try

                Case ".gpkg"
                    ' GeoPackage-Datei
                    If Not chkAllShapeItems.Checked Then
                        srtColumnList = GeoPackage.GetDataColumns(txtLayerName.Value)

                        ' The column is found case-insensitively. FilterSpalte stays Nothing when
                        ' the prompt or an unknown name is chosen, and then no filter text is
                        ' built.
                        For Each Spalte As DataColumn In srtColumnList
                            If Spalte.ColumnName.Trim.ToLower = txtShapeField.Value.Trim.ToLower Then
                                FilterSpalte = Spalte
                                Exit For
                            End If
                        Next

                        If Not FilterSpalte Is Nothing Then
                            Dim Zahlenwert As Double

                            ' A numeric column with a value that parses in invariant culture is
                            ' compared unquoted, for example "Flaeche=12.5". Every other value is
                            ' appended after passing through FormatValue.
                            If clsGlobalFunctions.IsColumnNumeric(FilterSpalte) AndAlso Double.TryParse(txtFieldValue.Value.Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Zahlenwert) Then
                                AttributFilter = txtShapeField.Value.Trim & "=" & txtFieldValue.Value.Trim
                            Else
                                AttributFilter = txtShapeField.Value.Trim & "=" & clsGlobalFunctions.FormatValue(txtFieldValue.Value.Trim, True, True, "", CType(0, Enums.eDBMS), False, False, False)
                            End If
                        End If
                    End If

                    ' The flag depends only on whether a field is chosen, not on the check box.
                    ' With the box checked and a field chosen it is True while AttributFilter is
                    ' empty.
                    Dim isUseAttributeFilter As Boolean = txtShapeField.Value.Trim <> "" AndAlso txtShapeField.Value <> "- keine Auswahl -"

                    GeoPackageSet = GeoPackage.GetFeatureSet(txtLayerName.Value, isUseAttributeFilter, AttributFilter)

                    ' Geometrien der Treffer sammeln
                    Dim Zaehler As Integer = 0

                    ' Here Zaehler counts only the features returned by the filter, so "Element n"
                    ' numbers positions within the filtered set, not within the whole layer.
                    For Each tmpVektorObjekt As Vektorobjekt In GeoPackageSet.Objekte
                        Dim Geo As Geometry

                        OK = True

                        Zaehler += 1

                        ' ShapeFile in Ausgabepuffer schreiben
                        Geo = tmpVektorObjekt.Geometrie

                        ' GeoPackage geometries are projected directly, without the text round
                        ' trip used for shapefiles.
                        If Not cboEPSGShape.EPSG = 4326 Then
                            OK = _App.NetObjects.Projection.ProjectGeometry(Geo, cboEPSGShape.EPSG, 4326)

                            If Not OK Then
                                ' Coordinates could not be projected -> Error Message will be thrown below

                                _App.AddErrorLog("Projection not valid", "NORNERIO.MultiBaseCS.UserControls", "frmSeachShapeItem", "SearchShapeItems", 0, 0, "", False)

                                OK = False
                            End If
                        End If

                        If OK Then
                            Dim fieldValue As String = ""

                            ' Datenzeile may be Nothing, and NZ turns a database null into "". In
                            ' both cases the label falls back to the layer name.
                            If Not tmpVektorObjekt.Datenzeile Is Nothing Then
                                If tmpVektorObjekt.Datenzeile.Table.Columns.Contains(txtShapeField.Value.Trim()) Then
                                    fieldValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(tmpVektorObjekt.Datenzeile(txtShapeField.Value.Trim()), "").ToString.Trim
                                End If
                            End If

                            Item = New udtSearchShapeItem
                            Item.Geometry = Geo
                            ' Fallback label, for example "Gewaesser, Element 2" for the second
                            ' returned feature of the layer "Gewaesser".
                            Item.ShapeFieldValue = If(fieldValue.Trim <> "", fieldValue, txtLayerName.Value.Trim & ", Element " & Zaehler.ToString)
                            Ergebnis.Add(Item)
                        End If
                    Next

                    If Not UseAllItems Then
                        Return TrefferZusammenfassen(Ergebnis)
                    Else
                        Return Ergebnis
                    End If

                ' An empty path or any other extension yields Nothing.
                Case Else
                    Return Nothing

            End Select

        End Get
    End Property

    ''' <summary>
    ''' Merges all hits into one item. A list that is Nothing or has fewer than two entries is
    ''' returned unchanged, and so is a list with fewer than two non-null geometries. The union uses
    ''' the NetTopologySuite UnaryUnionOp. If that raises a TopologyException, the error is logged
    ''' and the geometries are only gathered, without dissolving.
    ''' </summary>
    Private Function TrefferZusammenfassen(Treffer As List(Of udtSearchShapeItem)) As List(Of udtSearchShapeItem)
        If Treffer Is Nothing OrElse Treffer.Count < 2 Then Return Treffer

        ' Geometrien in Liste übernehmen
        Dim aryGeometry As New List(Of Geometry)

        For Each Item As udtSearchShapeItem In Treffer
            If Not Item.Geometry Is Nothing Then
                aryGeometry.Add(Item.Geometry)
            End If
        Next

        If aryGeometry.Count < 2 Then Return Treffer

        ' Geometrien vereinigen
        Dim Geom As Geometry

        Try
            ' For example, two overlapping polygons come back as a single polygon covering both.
            Geom = UnaryUnionOp.Union(aryGeometry)
        Catch ex As TopologyException
            _App.AddErrorLog(ex.Message, "NORNERIO.MultiBaseCS.UserControls", "frmSearchShapeItem", "TrefferZusammenfassen", 0, 0, "", False)
            ' The fallback uses the factory of the first geometry to build a collection that keeps
            ' overlaps, so the map still shows every hit.
            Geom = aryGeometry(0).Factory.BuildGeometry(aryGeometry)

        End Try

        ' Ergebnis
        Dim Item2 As New udtSearchShapeItem

        Item2.Geometry = Geom
        ' The label comes from the first entry of the original list, even if that entry had no
        ' geometry.
        Item2.ShapeFieldValue = Treffer(0).ShapeFieldValue

        Return New List(Of udtSearchShapeItem) From {Item2}
    End Function

    ''' <summary>
    ''' Prüft, ob die Auswahl vollständig ist
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AuswahlVollstaendig() As Boolean
        ' KarteUmschalten checks this before reading SearchShapeItems, so no search runs while the
        ' selection is unfinished. A shapefile needs a loaded file, and a GeoPackage needs a
        ' chosen layer. Both also need either the check box or a real value; the single-element
        ' marker counts as a real value.
        Dim Erweiterung As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

        Select Case Erweiterung
            Case ".shp"
                If _ShapeFile Is Nothing Then Return False

            Case ".gpkg"
                If txtLayerName.Value.Trim = "" OrElse txtLayerName.Value = "- keine Auswahl -" Then Return False

            Case Else
                Return False

        End Select

        If chkAllShapeItems.Checked Then
            Return True
        Else
            Return txtFieldValue.Value.Trim <> "" AndAlso txtFieldValue.Value <> "- keine Auswahl -"
        End If
    End Function

#End Region

    ''' <summary>
    ''' Passt die Anzeige der Felder entsprechend an
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshDesign()
        ' The single-element marker forces the check box on and locks it. Otherwise AllowAllItems
        ' decides. This runs from the AllowAllItems setter and when the form is shown.
        If txtFieldValue.Value.Trim.ToLower = ("- enthaltenes Element verwenden -").ToLower Then
            ' wenn nur ein Element enthalten ist,
            ' ist die Auswahl eines Wertes im Attributfeld nicht erforderlich
            chkAllShapeItems.Checked = True
            chkAllShapeItems.Enabled = False
        Else
            ' When all items are allowed, the current checked state is left unchanged; only the
            ' enabled state is set.
            If AllowAllItems Then
                ' die Auswahl wird nicht vorgewählt,
                ' kann aber aktiviert werden, wenn ein Attributfeld gewählt ist
                chkAllShapeItems.Enabled = True
            Else
                ' die Auswahl ist nicht möglich
                chkAllShapeItems.Checked = False
                chkAllShapeItems.Enabled = False
            End If
        End If
    End Sub

#Region "Öffnen und Prüfen einer Shape-Datei"

    ''' <summary>
    ''' Öffnet die übergebene Shape-Datei (ESRI Shape oder Geo-Package)
    ''' </summary>
    ''' <param name="ShapeFile">zu öffnende Shape- oder Geo-Package-Datei</param>
    ''' <param name="ShowMsg">Soll über nicht vorhandene Dateien eine Meldung gezeigt werden?</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OpenAndCheckShapeFile(ShapeFile As String, ShowMsg As Boolean) As Boolean
        ' Loads the given path as a shapefile or GeoPackage and fills the dependent inputs. It
        ' returns True when the file is usable or already loaded, and False for an empty path, a
        ' missing file, a network file that could not be copied, an empty shapefile or an unknown
        ' extension. Unexpected errors release both file objects and are rethrown wrapped.
        Dim Datei As String = ""
        Dim TempFile As String = ""
        Dim TempDir As String = ""

        ' The first check compares the trimmed path case-insensitively with _ShapeFilePath.
        ' Setting txtShapeFile.Value to the same path therefore does not reopen the file. For
        ' example, "C:\A.SHP" after "c:\a.shp" returns True at once.
        Try
            ' erst mal prüfen, ob wir neu laden müssen
            If ShapeFile.Trim.ToUpper = _ShapeFilePath.ToUpper Then Return True

            ' The previous shapefile is closed, and its temp copy deleted, before any state is
            ' reset, so the copy is not left behind when a different file is chosen.
            If Not _ShapeFile Is Nothing Then
                _ShapeFile.Schliessen()
                _ShapeFile.Dispose()
                _ShapeFile = Nothing

                ' Prüfen, ob die temporäre Datei wieder gelöscht werden kann.
                If System.IO.File.Exists(_TempShapeFilePath) Then
                    clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
                End If
            End If

            ' Likewise, the previous GeoPackage is disposed and only its recorded temp copy is
            ' deleted.
            If Not _GeoPackage Is Nothing Then
                _GeoPackage.Dispose()
                _GeoPackage = Nothing

                ' Lokale temporäre Kopie löschen
                If System.IO.File.Exists(_TempGeoPackagePath) Then
                    System.IO.File.Delete(_TempGeoPackagePath)
                End If
            End If

            ' Same reset as in the constructor: the projection defaults to 4326 and every input
            ' stays read-only until the new file has loaded.
            With cboEPSGShape
                .EPSG = 4326
                .IsReadOnly = True
            End With

            With txtShapeField
                .Clear()
                .IsReadOnly = True
            End With

            With txtFieldValue
                .Clear()
                .IsReadOnly = True
            End With

            With txtLayerName
                .Clear()
                .IsReadOnly = True
            End With

            ' The element count is added to this text again once the file or layer is known.
            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden"

            ' Sicherheits-Check
            If ShapeFile.Trim = "" Then Return False

            ' Neusetzung einer Shape-Datei wird ausgewertet
            _ShapeFilePath = ""
            ' Both paths are cleared before validation. A failure therefore leaves no stale path,
            ' and a later call with the same path opens it again.
            _TempShapeFilePath = ""

            If Not IO.File.Exists(ShapeFile.Trim) Then
                If ShowMsg Then
                    clsTaskDialog.ZeigeMeldung(Nothing, _
                                               "Keine gültige Datei angegeben", _
                                               "Bitte geben Sie eine gültige Shape- oder Geo-Package-Datei an.", _
                                               _App.Version.AppTitle, _
                                               MessageBoxButtons.OK, _
                                               MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1)
                End If

                _ShapeFile = Nothing
                txtShapeFile.Value = ""

                Return False
            Else
                Datei = ShapeFile
            End If

            ' The lower-case extension selects the format; any extension other than .shp or .gpkg
            ' returns False.
            Dim Erweiterung As String = System.IO.Path.GetExtension(Datei).Trim.ToLower

            Select Case Erweiterung
                Case ".shp"
                    ' Shape-Datei
                    If clsGlobalFunctions.IsOnNetworkDrive(Datei.Trim) Then
                        Dim fComp As New clsFileFunctions

                        TempFile = fComp.GetTempFileName(".shp", TempDir, False)

                        ' GetTempFileName returns the directory through TempDir; the backslash is
                        ' added so the name can be appended directly.
                        If Not TempDir.EndsWith("\") Then TempDir = TempDir & "\"

                        ' Kopieren der Shape-Datei
                        TempFile = TempDir & TempFile

                        ' Lokale temporäre Kopie kopieren
                        If clsGlobalFunctions.CopyShapeFile(Datei.Trim, TempFile) Then
                            Datei = TempFile

                            _TempShapeFilePath = TempFile
                        End If
                    End If

                    ' Catches both a failed copy and the case where the temp directory itself lies
                    ' on a network drive.
                    If clsGlobalFunctions.IsOnNetworkDrive(Datei.Trim) Then
                        If ShowMsg Then
                            clsTaskDialog.ZeigeMeldung(Nothing, _
                                                       "Shape-Datei auf Netzlaufwerk", _
                                                       "ESRI Shape-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _
                                                       _App.Version.AppTitle, _
                                                       MessageBoxButtons.OK, _
                                                       MessageBoxIcon.Warning, _
                                                       MessageBoxDefaultButton.Button1)
                        End If

                        If Not _ShapeFile Is Nothing Then _ShapeFile.Dispose()
                        _ShapeFile = Nothing

                        txtShapeFile.Value = ""

                        Return False
                    End If

                    ' The file is opened from Datei, which may be the temp copy, while
                    ' _ShapeFilePath and the text box keep the user's path.
                    _ShapeFile = clsFunctions.OpenShapeFile(Datei.Trim)

                    If _ShapeFile Is Nothing Then
                        If ShowMsg Then
                            clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, _
                                                              cAppTitle, _
                                                              "Die gewählte Shape-Datei kann nicht geöffnet werden.", _
                                                              TaskDialogIcon.Warning, _
                                                              "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.", _
                                                              TaskDialogCommonButtons.OK, _
                                                              "", _
                                                              250UI, _
                                                              "", _
                                                              TaskDialogIcon.Information)
                        End If

                        _ShapeFilePath = ""
                        txtShapeFile.Value = ""

                        Return False
                    End If

                    _ShapeFilePath = ShapeFile.Trim
                    txtShapeFile.Value = ShapeFile

                    ' prüfen, ob in der Shape-Datei Objekte vorhanden sind
                    If _ShapeFile.AnzahlZeilen = 0 Then
                        ' An empty shapefile is closed again at once and its temp copy deleted, so
                        ' the form returns to the state of "no file chosen".
                        If ShowMsg Then
                            clsTaskDialog.ZeigeMeldung(Nothing, _
                                                       "Shape-Datei ist leer", _
                                                       "Die gewählte Shape-Datei enthält keine Elemente.", _
                                                       _App.Version.AppTitle, _
                                                       MessageBoxButtons.OK, _
                                                       MessageBoxIcon.Warning, _
                                                       MessageBoxDefaultButton.Button1)
                        End If

                        _ShapeFile.Schliessen()
                        _ShapeFile.Dispose()
                        _ShapeFile = Nothing

                        ' Prüfen, ob die temporäre Datei wieder gelöscht werden kann.
                        If System.IO.File.Exists(_TempShapeFilePath) Then
                            clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
                        End If

                        _ShapeFilePath = ""
                        txtShapeFile.Value = ""

                        Return False
                    Else
                        ' Label with the element count. For example, 1 row gives "(1 Element)",
                        ' and more rows give the count formatted with thousands separators
                        ' followed by "Elemente".
                        Select Case _ShapeFile.AnzahlZeilen
                            Case 0
                                chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (keine Elemente)"

                            Case 1
                                chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (1 Element)"

                            Case Else
                                chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (" & clsGlobalFunctions.FormatTausendertrennzeichen(_ShapeFile.AnzahlZeilen) & " Elemente)"

                        End Select
                    End If

                    ' EPSG-Wert vorbesetzen
                    ' erst mal die PRJ-Datei abfragen

                    ' Geometrien neu berechnen
                    _ShapeFile.AusdehnungNeuRechnen()

                    ' EPSG-Wert aus Prj-Datei auswerten
                    Dim PrjRead As Boolean = _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim)

                    ' The .prj file is looked up next to the user's path, not next to the temp
                    ' copy. The extent was recomputed just before, so the fallback below works on
                    ' the current extent.
                    If PrjRead AndAlso _App.NetObjects.CoordSys.EPSG > 0 Then
                        cboEPSGShape.EPSG = _App.NetObjects.CoordSys.EPSG
                    Else
                        ' Fallback guess from the centre X of the extent. For example, MinX
                        ' 3,400,000 and MaxX 3,600,000 give midX 3,500,000, which selects 31467.
                        ' Any value below 180 selects 4326.
                        Dim midX As Double = (_ShapeFile.Ausdehnung.MaxX + _ShapeFile.Ausdehnung.MinX) / 2

                        If midX < 180 Then
                            cboEPSGShape.EPSG = 4326
                        ElseIf midX < 3000000 Then
                            cboEPSGShape.EPSG = 31466
                        ElseIf midX < 4000000 Then
                            cboEPSGShape.EPSG = 31467
                        ElseIf midX < 5000000 Then
                            cboEPSGShape.EPSG = 31468
                        ElseIf midX < 6000000 Then
                            cboEPSGShape.EPSG = 31469
                        Else
                            cboEPSGShape.EPSG = 5650
                        End If
                    End If

                    ' Eigenschaften angeben
                    cboEPSGShape.IsReadOnly = False

                    ' Attribute
                    With txtShapeField
                        ' The prompt item comes first. Columns are added with their name as the
                        ' value and their caption as the display text.
                        .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

                        ' alle Attribute übernehmen
                        For Each spDataColumn As DataColumn In _ShapeFile.GetColumns()
                            .AddItem(spDataColumn.ColumnName, spDataColumn.Caption, "", Nothing)
                        Next

                        ' Voreinstellung setzen
                        .Value = "- keine Auswahl -"

                    End With

                    txtShapeField.IsReadOnly = False
                    ' Whether the all-items check box may be used follows AllowAllItems.
                    chkAllShapeItems.Enabled = AllowAllItems

                    ' wenn nur ein Element enthalten ist,
                    ' ist die Auswahl eines Wertes im Attributfeld nicht erforderlich
                    If _ShapeFile.Objekte.Count = 1 Then
                        ' With one element, the value list holds only the marker text.
                        ' RefreshDesign, AuswahlVollstaendig and the OK handler recognise it and
                        ' skip the field/value choice.
                        With txtFieldValue
                            .Clear()
                            .AddItem("- enthaltenes Element verwenden -", "- enthaltenes Element verwenden -", "", Nothing)
                            ' Voreinstellung setzen
                            .Value = "- enthaltenes Element verwenden -"
                        End With

                        txtShapeField.IsReadOnly = True
                        txtFieldValue.IsReadOnly = True
                        chkAllShapeItems.Checked = True
                        chkAllShapeItems.Enabled = False
                        Return True
                    Else
                        txtFieldValue.IsReadOnly = False
                    End If

                    Return True

                Case ".gpkg"
                    ' Geo-Package-Datei
                    If clsGlobalFunctions.IsOnNetworkDrive(Datei.Trim) Then
                        Dim fComp As New clsFileFunctions

                        TempFile = fComp.GetTempFileName(".gpkg", TempDir, False)

                        If Not TempDir.EndsWith("\") Then TempDir = TempDir & "\"

                        ' Kopieren der Shape-Datei
                        TempFile = TempDir & TempFile

                        ' Lokale temporäre Kopie kopieren
                        If System.IO.File.Exists(Datei.Trim) Then
                            System.IO.File.Copy(Datei.Trim, TempFile, True)
                        End If

                        If System.IO.File.Exists(TempFile.Trim) Then
                            Datei = TempFile

                            _TempGeoPackagePath = TempFile
                        End If
                    End If

                    ' A file that is still on a network drive, because the copy was missing, is
                    ' rejected.
                    If clsGlobalFunctions.IsOnNetworkDrive(Datei.Trim) Then
                        If ShowMsg Then
                            clsTaskDialog.ZeigeMeldung(Nothing, _
                                                       "Geo-Package auf Netzlaufwerk", _
                                                       "Geo-Package-Dateien können nicht von Netzlaufwerken verwendet werden. Bitte wählen Sie eine andere Datei aus.", _
                                                       _App.Version.AppTitle, _
                                                       MessageBoxButtons.OK, _
                                                       MessageBoxIcon.Warning, _
                                                       MessageBoxDefaultButton.Button1)
                        End If

                        If Not _GeoPackage Is Nothing Then _GeoPackage.Dispose()
                        _GeoPackage = Nothing

                        txtShapeFile.Value = ""

                        Return False
                    Else
                        ' The package is opened from Datei, which may be the temp copy, while both
                        ' path fields record the user's path.
                        _GeoPackage = New clsGeoPackage(Datei)
                        _GeoPackagePath = ShapeFile.Trim

                        _ShapeFilePath = ShapeFile.Trim
                        txtShapeFile.Value = ShapeFile

                    End If

                    ' Layer-Namen in Liste einsetzen
                    With txtLayerName
                        .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

                        Dim LayerName As String = ""

                        ' The layer list comes from GetFeatureSets. Choosing a layer then raises
                        ' txtLayerName_ValueChanged, which calls SelectLayer.
                        For Each LayerName In GeoPackage.GetFeatureSets()
                            .AddItem(LayerName, LayerName, "", Nothing)
                        Next

                        ' Voreinstellung setzen
                        .Value = "- keine Auswahl -"

                    End With

                    txtLayerName.IsReadOnly = False

                    Return True

                Case Else
                    ' Falscher Dateityp
                    Return False

            End Select

        Catch ex As Exception
            ' On any exception both file objects are disposed and their paths cleared before the
            ' wrapped exception is rethrown, so no half-opened file remains referenced.
            If Not _ShapeFile Is Nothing Then _ShapeFile.Dispose()
            _ShapeFile = Nothing
            _ShapeFilePath = ""
            If Not _GeoPackage Is Nothing Then _GeoPackage.Dispose()
            _GeoPackage = Nothing
            _GeoPackagePath = ""
            txtShapeFile.Value = ""
            Throw New Exception("Das Öffnen und Prüfen der Shape- oder Geo-Package-Datei war nicht erfolgreich.", ex)

        End Try
    End Function

#End Region

#Region "Zugriff auf die Datei-Objekte im Formular"

    Private Sub txtShapeFile_ValueChanged(Sender As Object) Handles txtShapeFile.ValueChanged
        ' Each change of the path runs the full check with messages; the early return in
        ' OpenAndCheckShapeFile makes an unchanged path cheap.
        OpenAndCheckShapeFile(txtShapeFile.Value, True)
    End Sub

    Private Sub txtShapeField_ValueChanged(Sender As Object) Handles txtShapeField.ValueChanged
        ' Fills the value list for the chosen field. An unknown field, including the prompt,
        ' leaves the list empty and read-only. Otherwise the distinct values are listed after the
        ' prompt, and the prompt is preselected.
        Dim Tabelle As DataTable
        Dim Columns As List(Of DataColumn)
        Dim ColObject As DataColumn = Nothing

        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                ' Attribute löschen
                txtFieldValue.Clear()

                ' The column is checked case-insensitively before the distinct values are queried.
                Columns = GeoPackage.GetDataColumns(txtLayerName.Value)

                For Each Col As DataColumn In Columns
                    If Col.ColumnName.Trim.ToLower = txtShapeField.Value.Trim.ToLower Then
                        ColObject = Col
                        Exit For
                    End If
                Next

                If ColObject Is Nothing Then
                    txtFieldValue.IsReadOnly = True
                    Exit Sub
                End If

                ' GetDistinctAttributeValues is called with 1000 as its third argument, and the
                ' first column of its result is listed.
                Tabelle = GeoPackage.GetDistinctAttributeValues(txtLayerName.Value, txtShapeField.Value.Trim, 1000)
                AttributwerteFuellen(Tabelle, 0)

                ' Wert auf Prompt ändern
                txtFieldValue.Value = "- keine Auswahl -"

                txtFieldValue.IsReadOnly = False

            Case ".shp"
                ' Attribute löschen
                txtFieldValue.Clear()

                ' For shapefiles the attribute table is read directly, and the column is located
                ' by name.
                Tabelle = _ShapeFile.Sachdaten

                If Not Tabelle.Columns.Contains(txtShapeField.Value.Trim) Then
                    txtFieldValue.IsReadOnly = True
                    Exit Sub
                End If

                AttributwerteFuellen(Tabelle, Tabelle.Columns.IndexOf(txtShapeField.Value.Trim))
                ' Wert auf Prompt ändern
                txtFieldValue.Value = "- keine Auswahl -"

                txtFieldValue.IsReadOnly = False

        End Select
    End Sub

    ''' <summary>
    ''' Gibt die unterschiedlichen Attributwerte der angegebenen Spalte des übergebenen DataTable in der Combobox Attribut aus
    ''' </summary>
    ''' <param name="Tabelle">DataTable, dessen Spalte auszuwerten ist</param>
    ''' <param name="Spalte">Nummer der auszuwertenden Spalte</param>
    ''' <remarks></remarks>
    Private Sub AttributwerteFuellen(Tabelle As DataTable, Spalte As Integer)
        ' Lists each non-blank value once, after the prompt. Duplicates are found
        ' case-insensitively in the current culture, and the first spelling seen is kept. The list
        ' is sorted numerically when every value parses, otherwise as text. For example, "2",
        ' "10", "1.5" sort as 1.5, 2, 10, whereas text order would be "1.5", "10", "2".
        Dim Werte As New List(Of String)
        Dim lookup As New HashSet(Of String)(StringComparer.CurrentCultureIgnoreCase)
        Dim allNumeric As Boolean = True
        Dim dummy As Double

        ' für Performance
        For Each Datenzeile As DataRow In Tabelle.Rows
            Dim Wert As String = clsGlobalFunctions.NZ(Datenzeile(Spalte), "").ToString

            If Wert.Trim = "" Then Continue For

            ' HashSet.Add returns False for a value already seen, so "Nord" and "NORD" appear
            ' once, as whichever came first.
            If Not lookup.Add(Wert) Then Continue For

            Werte.Add(Wert)

            ' Parsing uses the current culture. Once one value fails, allNumeric stays False for
            ' the rest of the loop.
            If allNumeric AndAlso Not Double.TryParse(Wert, dummy) Then
                allNumeric = False
            End If
        Next

        ' Sortieren der Elemente der Liste:
        ' Numerische Werte als Double-Zahlen sortieren
        ' Ansonsten alphabetisch sortieren
        If allNumeric Then
            ' Double.Parse uses the same culture as the TryParse above, so every value that
            ' reaches this point parses.
            Werte.Sort(Function(a As String, b As String) _
                            Double.Parse(a).CompareTo(Double.Parse(b)))
        Else
            Werte.Sort(StringComparer.CurrentCultureIgnoreCase)
        End If


        ' Füllen der Dropdown-Liste in der Eingabe
        txtFieldValue.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

        For Each Wert As String In Werte
            txtFieldValue.AddItem(Wert, Wert, "", Nothing)
        Next
    End Sub

#End Region

#Region "Code zum Ausführen von Prüfungen im Formular"

    ''' <summary>
    ''' Checks the selection in order: a file, a layer for GeoPackages, then field and value. The
    ''' last file and layer are saved to the registry before the field/value checks. A selection
    ''' rejected there is still remembered the next time the form opens.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Wenn keine Shape-Datei vorhanden ist, darf das Fenster nicht geschlossen werden!
        If txtShapeFile.Value.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, _
                                       "Keine Datei ausgewählt", _
                                       "Bitte wählen Sie eine Shape- oder Geo-Package-Datei aus.", _
                                       _App.Version.AppTitle, _
                                       MessageBoxButtons.OK, _
                                       MessageBoxIcon.Warning, _
                                       MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Select Case System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower
            Case ".gpkg"
                ' Layer muss gewählt sein
                If txtLayerName.Value.Trim = "" OrElse txtLayerName.Value = "- keine Auswahl -" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, _
                                               "Kein Layer ausgewählt", _
                                               "Bitte wählen Sie einen Layer aus.", _
                                               _App.Version.AppTitle, _
                                               MessageBoxButtons.OK, _
                                               MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1)

                    Exit Sub
                End If

        End Select

        ' den Treffer in die Registrierung übertragen
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastShapeFile", txtShapeFile.Value)

        Dim Erweiterung As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

        Select Case Erweiterung
            Case ".gpkg"
                ' den Treffer in die Registrierung übertragen
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastLayer", txtLayerName.Value)
        End Select

        ' Shape-Datei muss dann geprüft werden, wenn kein einziges Element des Attributfeldes ausgewählt ist
        ' Die Felder "Attribute" und "Wert" dürfen nicht leer sein.
        If Not txtFieldValue.Value.Trim.ToLower = ("- enthaltenes Element verwenden -").ToLower Then
            If Not chkAllShapeItems.Checked Then
                If txtShapeField.Value = "- keine Auswahl -" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, _
                                               "Kein Attributfeld ausgewählt", _
                                               "Bitte wählen Sie ein Attributfeld aus.", _
                                               _App.Version.AppTitle, _
                                               MessageBoxButtons.OK, _
                                               MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                If txtFieldValue.Value = "- keine Auswahl -" Then
                    clsTaskDialog.ZeigeMeldung(Nothing, _
                                               "Kein Attributwert ausgewählt", _
                                               "Bitte wählen Sie einen Attributwert aus.", _
                                               _App.Version.AppTitle, _
                                               MessageBoxButtons.OK, _
                                               MessageBoxIcon.Warning, _
                                               MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If
        End If

        ' DialogResult is set before Close, so the caller of ShowDialog receives OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Initialisieren des Formulars"

    Private Sub frmSearchShapeItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' RefreshDesign runs again here, so an AllowAllItems value set by the caller after
        ' construction is applied. The map is redrawn once the form is actually visible.
        RefreshDesign()

        If IsShowMap Then
            MapViewer.RefreshMap(False, False)
        End If

    End Sub

#Region "Verwendung als Dialog"

    ''' <summary>
    ''' Closes the shapefile and deletes its temp copy, then calls the base Dispose. That raises
    ''' Disposed, where the GeoPackage and its copy are released.
    ''' </summary>
    Public Overloads Sub Dispose()
        If Not _ShapeFile Is Nothing Then
            _ShapeFile.Schliessen()

            ' Prüfen, ob die temporäre Datei gelöscht werden kann.
            If System.IO.File.Exists(_TempShapeFilePath) Then
                clsGlobalFunctions.DeleteShapeFile(_TempShapeFilePath)
            End If

            _ShapeFile.Dispose()
            _ShapeFile = Nothing
        End If

        MyBase.Dispose()
    End Sub

#End Region

    Private Sub SelectLayer(LayerName As String, ShowMsg As Boolean)
        ' Resets the field and value inputs, then loads the given GeoPackage layer. An empty
        ' layer, or one without a projection, resets the layer box to the prompt. Otherwise the
        ' projection is set from the layer, the field list is filled, and the single-element case
        ' is handled as it is for shapefiles.
        Dim EPSG As Integer
        Dim lstColumns As List(Of DataColumn)
        Dim Anzahl As Integer

        ' Objekte zurücksetzen
        With cboEPSGShape
            .EPSG = 4326
            .IsReadOnly = True
        End With

        With txtShapeField
            .Clear()
            .IsReadOnly = True
        End With

        With txtFieldValue
            .Clear()
            .IsReadOnly = True
        End With

        chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden"

        If LayerName.Trim = "" Then Exit Sub
        ' The prompt is matched case-insensitively, so choosing "- keine Auswahl -" only clears
        ' the dependent inputs.
        If LayerName.Trim.ToLower = "- keine Auswahl -".ToLower Then Exit Sub

        Dim Erweiterung As String = System.IO.Path.GetExtension(txtShapeFile.Value).Trim.ToLower

        Select Case Erweiterung
            Case ".gpkg"
                ' Geo-Package-Datei

                ' EPSG-Wert laden
                Anzahl = GeoPackage.GetFeatureCount(LayerName)

                If Anzahl = 0 Then
                    If ShowMsg Then
                        clsTaskDialog.ZeigeMeldung(Nothing, _
                                                   "Layer ist leer", _
                                                   "Der gewählte Layer enthält keine Elemente.", _
                                                   _App.Version.AppTitle, _
                                                   MessageBoxButtons.OK, _
                                                   MessageBoxIcon.Warning, _
                                                   MessageBoxDefaultButton.Button1)
                    End If

                    txtLayerName.Value = "- keine Auswahl -"

                    Exit Sub
                Else
                    Select Case Anzahl
                        Case 0
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (keine Elemente)"

                        Case 1
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (1 Element)"

                        Case Else
                            chkAllShapeItems.Text = "Alle enthaltenen Elemente verwenden (" & clsGlobalFunctions.FormatTausendertrennzeichen(Anzahl) & " Elemente)"

                    End Select
                End If

                ' An EPSG code of 0 counts as "no projection". A valid code is shown read-only,
                ' because the layer defines it, unlike the guessed code of a shapefile.
                EPSG = GeoPackage.GetEPSG(LayerName)

                If EPSG = 0 Then
                    If ShowMsg Then
                        clsTaskDialog.ZeigeMeldung(Nothing, _
                                                   "Keine gültige Projektion", _
                                                   "Der gewählte Layer besitzt keine gültige Projektion.", _
                                                   _App.Version.AppTitle, _
                                                   MessageBoxButtons.OK, _
                                                   MessageBoxIcon.Warning, _
                                                   MessageBoxDefaultButton.Button1)
                    End If

                    txtLayerName.Value = "- keine Auswahl -"

                    Exit Sub
                Else
                    cboEPSGShape.EPSG = EPSG

                    cboEPSGShape.IsReadOnly = True

                    txtLayerName.Value = LayerName
                End If


                lstColumns = GeoPackage.GetDataColumns(LayerName)

                ' Attribute
                With txtShapeField
                    .AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

                    ' alle Attribute übernehmen
                    For Each Col As DataColumn In lstColumns
                        ' GeoPackage columns use their name for both the value and the display
                        ' text.
                        .AddItem(Col.ColumnName, Col.ColumnName, "", Nothing)
                    Next

                    ' Voreinstellung setzen
                    .Value = "- keine Auswahl -"

                    txtShapeField.IsReadOnly = False
                End With

                chkAllShapeItems.Enabled = AllowAllItems

                ' wenn nur ein Element enthalten ist,
                ' ist die Auswahl eines Wertes im Attributfeld nicht erforderlich
                If Anzahl = 1 Then
                    With txtFieldValue
                        .Clear()
                        .AddItem("- enthaltenes Element verwenden -", "- enthaltenes Element verwenden -", "", Nothing)
                        ' Voreinstellung setzen
                        .Value = "- enthaltenes Element verwenden -"
                    End With

                    txtShapeField.IsReadOnly = True
                    txtFieldValue.IsReadOnly = True
                    chkAllShapeItems.Checked = True
                    chkAllShapeItems.Enabled = False
                Else
                    txtFieldValue.IsReadOnly = False
                End If

            Case Else
                Exit Sub

        End Select
    End Sub

    Private Sub txtLayerName_ValueChanged(Sender As Object) Handles txtLayerName.ValueChanged
        ' Choosing a layer by hand shows warnings; the constructor's restore call does not.
        SelectLayer(txtLayerName.Value, True)
    End Sub

    Private Sub frmSearchShapeItem_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Releases the GeoPackage and its temp copy, and any shapefile still open. After the
        ' Dispose overload has run, _ShapeFile is already Nothing here.
        If Not _GeoPackage Is Nothing Then _GeoPackage.Dispose()
        _GeoPackage = Nothing

        ' Lokale temporäre Kopie löschen
        If System.IO.File.Exists(_TempGeoPackagePath) Then
            System.IO.File.Delete(_TempGeoPackagePath)
        End If

        If Not _ShapeFile Is Nothing Then _ShapeFile.Dispose()
        _ShapeFile = Nothing
    End Sub

#End Region

    Private Sub Root_CustomButtonChecked(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonChecked
        ' Both events pass through KarteUmschalten; only the desired visibility differs.
        KarteUmschalten(e, True)
    End Sub

    Private Sub Root_CustomButtonUnchecked(sender As Object, e As BaseButtonEventArgs) Handles Root.CustomButtonUnchecked
        KarteUmschalten(e, False)
    End Sub

    Private Sub KarteUmschalten(e As BaseButtonEventArgs, Zeigen As Boolean)
        ' Events raised by UmschalterSetzen, and clicks on other header buttons, are ignored.
        If _SetzeUmschalter Then Return

        If Kopfschaltflaechen.KennungVon(e) <> cKnopf_Karte Then Exit Sub

        ' The new visibility is saved first, because RefreshMap reads it back through IsShowMap.
        IsShowMap = Zeigen

        ' Geometries are searched only when the map is being shown and the selection is complete;
        ' otherwise the map is shown or hidden with no items.
        If Zeigen AndAlso AuswahlVollstaendig() Then
            _MapItems = SearchShapeItems
        Else
            _MapItems.Clear()
        End If

        RefreshMap()
    End Sub

    Private Sub txtFieldValue_ValueChanged(Sender As Object) Handles txtFieldValue.ValueChanged
        If IsShowMap Then
            ' Recomputed only while the map is visible. Exceptions from SearchShapeItems propagate
            ' out of this handler.
            _MapItems = SearchShapeItems
        Else
            _MapItems.Clear()
        End If

        RefreshMap()
    End Sub

    Private Sub chkAllShapeItems_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllShapeItems.CheckedChanged
        ' While all items are used, the field and value cannot be edited, because they play no
        ' part in the result.
        txtFieldValue.IsReadOnly = chkAllShapeItems.Checked
        txtShapeField.IsReadOnly = chkAllShapeItems.Checked

        If IsShowMap Then
            _MapItems = SearchShapeItems
        Else
            _MapItems.Clear()
        End If

        RefreshMap()
    End Sub

End Class
End Namespace
