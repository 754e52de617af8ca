' A wizard dialog collects geometries for a spatial filter, along with a buffer, an optional SQL
' condition and several output switches, and offers them through its public properties. Geometries
' come from shape files, saved places, geographic elements, pasted WKT or drawing on a map. Each
' one becomes a udtSpatialFilterItem in _SpatialFilterItems, and after every change RefreshList
' rebuilds the list box and RefreshMap shows the selected entry. List entries carry the item's
' GUID in their Tag, which is how selection, editing and removal find the item again. The
' constructor restores the last registry state, Finish saves it again, and the whole setup can be
' exported to and imported from XML.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components.Forms.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NetTopologySuite.Geometries
Imports DevExpress.XtraBars.Docking2010
Imports NORNERIO.Standard.Components
Imports DevExpress.Utils
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication_Objects
Imports DevExpress.XtraEditors
Imports System.Xml
Imports System.IO
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS.MapViewer
Imports NORNERIO.MultiBaseCS.UserControls.clsMap
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class frmAssiSpatialQuery

    ''' <summary>
    ''' One filter geometry plus where it came from. The filled text field shows the origin:
    ''' Ortsbezeichnung for a saved place, ShapeFieldName/ShapeFieldValue for a file element,
    ''' GeographicItem for a geographic element, and none of them for digitized or WKT input.
    ''' RefreshList labels items and EditItem decides editability from these fields. Because this is
    ''' a Structure, every For Each variable or assignment is a copy, so items are replaced or
    ''' removed in the list rather than changed in place.
    ''' </summary>
    Public Structure udtSpatialFilterItem
        Public Geometry As Geometry
        Public Ortsbezeichnung As String
        Public GeographicItem As String
        ''' <summary>
        ''' Key that links a list box entry (through its Tag) to this item; every add path fills it
        ''' with a fresh GUID.
        ''' </summary>
        Public GUID_Item As String
        Public ShapeFieldName As String
        Public ShapeFieldValue As String
    End Structure

    ''' <summary>
    ''' Shared key for the registry section, the file dialogs' last-path settings, the map viewer
    ''' setup and the place search's ParentRegistryName.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiGeometryFilter"

    ''' <summary>
    ''' Identifiers of the group header buttons; KopfschaltflaechenAnlegen registers them and the
    ''' CustomButtonClick handlers dispatch on the same strings, so both sides stay in step through
    ''' these constants.
    ''' </summary>
    Private Const cKnopfFilterLaden As String = "FilterLaden"
    Private Const cKnopfAusDatei As String = "GeometrieAusDatei"
    Private Const cKnopfAusOrt As String = "GeometrieAusOrt"
    Private Const cKnopfAusGeoElement As String = "GeometrieAusGeoElement"
    Private Const cKnopfAusWKT As String = "GeometrieAusWKT"
    Private Const cKnopfDigitalisieren As String = "GeometrieDigitalisieren"
    Private Const cKnopfBearbeiten As String = "GeometrieBearbeiten"
    Private Const cKnopfEntfernen As String = "GeometrienEntfernen"
    Private Const cKnopfAlleEntfernen As String = "AlleEntfernen"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Central state of the form: every add method appends here, the remove methods delete from it,
    ''' and FilterGeometries, HasNonPolygonGeometries, registry and XML storage all read from it.
    ''' </summary>
    Private _SpatialFilterItems As List(Of udtSpatialFilterItem) = New List(Of udtSpatialFilterItem)
    Private _FilterList As String
    ''' <summary>
    ''' Dialogs cached on first use; _frmMap, _frmListSearchSQL and _frmListSearchGeoItem are
    ''' disposed together with this form.
    ''' </summary>
    Private _frmSearchOrte As frmSearchOrte = Nothing
    Private _frmMap As clsMap = Nothing
    Private _frmListSearchSQL As frmListSearchSQL = Nothing
    Private _frmListSearchGeoItem As frmListSearch = Nothing

    ''' <summary>
    ''' Filter text of a list view, which cmdLoadSQLStatementList copies into the SQL box. The
    ''' setter drops a leading "where " in any letter case, e.g. "WHERE ID &gt; 5" is stored as "ID
    ''' &gt; 5"; "where" followed by a line break instead of a space is kept as it is.
    ''' </summary>
    Public Property FilterList() As String
        Get
            Return _FilterList
        End Get

        Set(ByVal Value As String)
            _FilterList = Value

            If _FilterList.ToLower.StartsWith("where ") Then
                _FilterList = _FilterList.Substring(6)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Creates and configures the geographic element search only on first access; later accesses
    ''' return the same form with whatever state it was left in.
    ''' </summary>
    Private ReadOnly Property ListSearchGeographicItems() As frmListSearch
        Get

            If _frmListSearchGeoItem Is Nothing Then
                _frmListSearchGeoItem = New frmListSearch("", "")

                _App.NetObjects.Functions.SetStyle_ListSearch(_frmListSearchGeoItem, _App)

                With _frmListSearchGeoItem
                    ' Rows come from the geographic elements dataset; ID_GeographicItem is the
                    ' index column whose values GeometrieAusGeoElementHinzufuegen reads from
                    ' SelectedValues.
                    .Datatable = _App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.GeographischeElements, False, 0, eAddInType.None, "", "")
                    .IndexColumn = "ID_GeographicItem"
                    .HeaderTitle = "Suchdefinition"
                    .VisibleColumns.Clear()
                    .VisibleColumns.Add("GeographicItem")
                    .VisibleColumns.Add("GeographicItemGroup")
                    .ColumnCaptions.Add("GeographicItem", "Geographisches Element")
                    .ColumnCaptions.Add("GeographicItemGroup", "Typ")
                    .FilterFieldCaption = "Typ"
                    .FilterComboField = "GeographicItemGroup"
                    .ExcludeSearchColumns.Clear()
                    .ExcludeSearchColumns.Add("GeographicItemGroup")
                    .ExcludeSearchColumns.Add("Flag_Deleted")
                    .ExcludeSearchColumns.Add("StdTableRow")
                    .ExcludeSearchColumns.Add("ID_GeographicItem")
                    .Text = Application.Version.AppTitle
                    .ShowIndexColumn = False
                    ' Multi-selection lets one dialog add several elements at once, each as its
                    ' own filter item.
                    .MultiSelect = True
                End With

            End If

            Return _frmListSearchGeoItem
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other cached dialogs, this one is configured again on every access, so the admin
    ''' user lookup below runs each time the property is read.
    ''' </summary>
    Private ReadOnly Property ListSearchSQL() As frmListSearchSQL
        Get

            If _frmListSearchSQL Is Nothing Then
                _frmListSearchSQL = New frmListSearchSQL("", "")
            End If

            With _frmListSearchSQL
                .Application = _App
                .IDUser = _App.User.ID_User
                .IsShowAppendItem = False

                ' For Access both sides are wrapped in UPPER so the login matches regardless of
                ' case; every other DBMS gets a plain equality test.
                Select Case _App.Database.DBMS
                    Case eDBMS.eAccess
                        .IDUserOffizell = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE UPPER(Login)=UPPER('Admin')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    Case Else
                        .IDUserOffizell = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT ID_User FROM tblUser WHERE Login='Admin'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                End Select

                .IndexColumn = "ID_SQL"
                .HeaderTitle = "SQL-Statement laden"
                .Text = Application.Version.AppTitle
                .ShowIndexColumn = False
                .MultiSelect = False
            End With

            Return _frmListSearchSQL
        End Get
    End Property


    ''' <summary>
    ''' The place search form is shared through _App.Objects: the first caller creates and registers
    ''' it and later callers reuse that instance. It is therefore held there and is not disposed
    ''' with this form.
    ''' </summary>
    Private ReadOnly Property SearchOrte() As frmSearchOrte
        Get

            If _frmSearchOrte Is Nothing Then

                If _App.Objects.Exists(eObjects.SearchOrte) = False Then
                    Dim ForminstanzTmp As New frmSearchOrte(_App, "", "")
                    _App.Objects.AddObject(eObjects.SearchOrte, ForminstanzTmp)
                End If

                _frmSearchOrte = _App.Objects.GetObject(eObjects.SearchOrte)
            End If

            ' The filters are reset on each access, so a search opened from here starts with no
            ' place type filter, no search text and single selection, whatever state the shared
            ' instance was left in.
            With _frmSearchOrte
                .Include_Gliederung = False
                .Filter_ID_Ortstypen_Set(0)
                .Include_ID_Ortstypen_Set(0)
                .Filter_Ortstyp_Enabled = True
                .Filter_ID_Ortstyp = 0
                .MultiSelect = False
                .ParentRegistryName = cRegistryName
                .Filter_Suchtext = ""
            End With

            Return _frmSearchOrte
        End Get
    End Property


    ''' <summary>
    ''' Map dialog for drawing and editing user geometries, created once and kept; EditItem and
    ''' GeometrieDigitalisieren clear its user geometries before each use.
    ''' </summary>
    Private ReadOnly Property Map() As clsMap
        Get

            If _frmMap Is Nothing Then
                _frmMap = New clsMap()

                With _frmMap
                    .Application = Application
                    .Result_RasterValueLength = 5
                    ' Geometry mode with drawing of polygons, rectangles, points and lines;
                    ' AllowUserDrawOnlyOne False lets one session return several geometries, and
                    ' each becomes its own filter item.
                    .MapControlModus = eMapControlModus.vM_Geometrie
                    .AllowUserDrawPolygons = True
                    .AllowUserDrawRects = True
                    .AllowUserDrawPoints = True
                    .AllowUserDrawLines = True
                    .AllowUserDrawOnlyOne = False
                End With

            End If

            Return _frmMap
        End Get
    End Property


    ''' <summary>
    ''' DataBase when optDataBase is checked; every other state of the option group yields
    ''' ActiveFilter.
    ''' </summary>
    Public ReadOnly Property DataSourceModus() As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eDataSourceMode
        Get

            If optDataBase.Checked Then
                Return eDataSourceMode.DataBase

            Else
                Return eDataSourceMode.ActiveFilter
            End If

        End Get
    End Property

    Public ReadOnly Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
    End Property


    ''' <summary>
    ''' Builds the geometries the filter uses. Each item's geometry is copied through a string round
    ''' trip, buffered if requested, and kept only if it is then a Polygon or MultiPolygon. Items
    ''' whose geometry is Nothing or does not survive the round trip are skipped. A point or line
    ''' therefore reaches the result only if buffering turned it into an area; without a buffer it
    ''' is dropped, which is why WizardControl_BeforeNext demands a buffer when
    ''' HasNonPolygonGeometries is True. An empty item list yields an empty result.
    ''' </summary>
    Public ReadOnly Property FilterGeometries() As List(Of Geometry)
        Get
            Dim Geometries As New List(Of Geometry)
            Dim GeometryTmp As Geometry
            Dim Functions As New NORNERIO.Standard.GIS.clsFunctions

            For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

                'Kopie der Geometrie ziehen, um die Originaldaten nicht zu
                'verändern.
                GeometryTmp = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(NORNERIO.Standard.GIS.clsFunctions.GeometryToString(SpatialFilterItem.Geometry))

                If GeometryTmp Is Nothing Then
                    Continue For
                End If

                'Puffer hinzufügen, falls vorhanden.
                If chkAddBuffer.Checked And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value) Then
                    Functions.BufferGeometry(GeometryTmp, 4326, cboBuffer.Value)
                End If

                'Nur vorhandene Polygone als Filtergeometrie verwenden.
                Select Case GeometryTmp.OgcGeometryType
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        Geometries.Add(GeometryTmp)
                End Select

            Next

            Return Geometries

        End Get
    End Property

    ''' <summary>
    ''' True as soon as one item has a geometry that is neither Polygon nor MultiPolygon; items
    ''' without geometry are ignored, and an empty list gives False.
    ''' </summary>
    Private ReadOnly Property HasNonPolygonGeometries() As Boolean
        Get
            Dim GeometryTmp As Geometry

            If _SpatialFilterItems.Count = 0 Then
                Return False
            End If

            For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

                GeometryTmp = SpatialFilterItem.Geometry

                If GeometryTmp Is Nothing Then
                    Continue For
                End If

                ' The polygon case is empty so the loop moves on; every other type, including
                ' collections, ends the search with True.
                Select Case GeometryTmp.OgcGeometryType
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                        Return True
                    Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                        Return True
                    Case Else
                        Return True
                End Select

            Next

            Return False

        End Get
    End Property


    ''' <summary>
    ''' Text of the SQL box, trimmed and without a leading "where ", e.g. "  where Art = 1 " becomes
    ''' "Art = 1". Registry and XML storage both save this stripped form.
    ''' </summary>
    Public ReadOnly Property SQLStatement() As String
        Get
            SQLStatement = txtSQLStatement.Value.Trim

            If SQLStatement.ToLower.StartsWith("where ") Then
                SQLStatement = SQLStatement.Substring(6)
            End If

        End Get
    End Property


    ''' <summary>
    ''' Whether the SQLStatement condition is to be used together with the spatial filter.
    ''' </summary>
    Public ReadOnly Property IsUseSQLStatement() As Boolean
        Get
            Return chkAddFilter.Checked
        End Get
    End Property


    ''' <summary>
    ''' Mirrors the checkbox state; like the other switches below, it is persisted by SaveToRegistry
    ''' and restored by LoadFromRegistry.
    ''' </summary>
    Public ReadOnly Property IsAddWebTileMapBeobachtungen() As Boolean
        Get
            Return chkAddWebTileMapBeobachtungen.Checked
        End Get
    End Property

    Public ReadOnly Property IsAddWebTileMapGeometries() As Boolean
        Get
            Return chkAddWebTileMapGeometries.Checked
        End Get
    End Property

    Public ReadOnly Property IsClearWebTileMap() As Boolean
        Get
            Return chkClearWebTileMap.Checked
        End Get
    End Property

    Public ReadOnly Property IsCreateArtenliste() As Boolean
        Get
            Return chkCreateArtenliste.Checked
        End Get
    End Property


    ''' <summary>
    ''' The order matters. The buffer combo gets its items and the default 100 before
    ''' LoadFromRegistry overwrites the controls with stored values, and CheckControls runs last so
    ''' cboBuffer's enabled state follows the restored checkbox.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        _App = Application

        ' The embedded viewer on the geometry page starts empty and without toolbar; RefreshMap
        ' fills it once that page is shown.
        With MapViewer
            .SetApplication(_App, cRegistryName)
            .ToolBarVisible = False
            .ClearOverlays()
            .ZoomToGeometries()
        End With

        WizardControl.HilfeSichtbar = True

        With _App.NetObjects.RessourcenFiles
            cmdSaveFilter.ImageOptions.Image = .GetImage(eIcons16.Klemme)
            cmdLoadSQLStatementDataBase.ImageOptions.Image = .GetImage(eIcons16.Klemme8)
            cmdLoadSQLStatementList.ImageOptions.Image = .GetImage(eIcons16.Klemme9)
        End With

        KopfschaltflaechenAnlegen()

        SetzeHinweis(cmdSaveFilter, "Räumlichen Filter in XML-Datei exportieren")
        SetzeHinweis(cmdLoadSQLStatementList, "SQL Statement aus Listenansicht verwenden")
        SetzeHinweis(cmdLoadSQLStatementDataBase, "SQL Statement aus Datenbank laden")

        With cboBuffer
            .IsSorted = False
            .Clear()
            .AddItem(100, "100", "", Nothing)
            .AddItem(250, "250", "", Nothing)
            .AddItem(500, "500", "", Nothing)
            .AddItem(1000, "1000", "", Nothing)
            .AddItem(5000, "5000", "", Nothing)
            ' Default before the registry values apply; LoadFromRegistry also falls back to 100
            ' when nothing is stored.
            .Value = 100
        End With

        LoadFromRegistry()
        CheckControls()

    End Sub


    ''' <summary>
    ''' Gives a button a tooltip that consists of a single title line.
    ''' </summary>
    Private Sub SetzeHinweis(ByVal Schaltflaeche As SimpleButton, ByVal Text As String)
        Dim SuperToolTip As SuperToolTip = New SuperToolTip

        With SuperToolTip.Items
            .Add(New ToolTipTitleItem() With {.Text = Text})
        End With

        Schaltflaeche.SuperTip = SuperToolTip
    End Sub

    ''' <summary>
    ''' Adds the header buttons to both groups; the last argument is the identifier the click
    ''' handlers get back through KennungVon.
    ''' </summary>
    Private Sub KopfschaltflaechenAnlegen()

        With _App.NetObjects.RessourcenFiles
            Kopfschaltflaechen.Anlegen(grpDataSource, .GetImage(eIcons16.Klemme8), "Räumlichen Filter aus XML-Datei laden", cKnopfFilterLaden)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Geometrie_Polygon), "Geometrie aus einer Datei hinzufügen", cKnopfAusDatei)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Orte), "Geometrie eines gespeicherten Ortes hinzufügen", cKnopfAusOrt)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Geographisches_Element), "Geometrie eines Geographischen Elementes hinzufügen", cKnopfAusGeoElement)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.table_selection_loop), "Geometrie aus WKT hinzufügen", cKnopfAusWKT)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Digitale_Geometrie_bearbeiten), "Geometrie digitalisieren", cKnopfDigitalisieren)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Koordinatenbearbeiter), "Ausgewählte digitalisierte Geometrie bearbeiten", cKnopfBearbeiten)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Geometrie_entfernen), "Ausgewählte Geometrie(n) entfernen", cKnopfEntfernen)
            Kopfschaltflaechen.Anlegen(grpGeometrien, .GetImage(eIcons16.Datensaetze_loeschen), "Alle Geometrien entfernen", cKnopfAlleEntfernen)
        End With

    End Sub

    ''' <summary>
    ''' Only the load button lives on the data source group; any other identifier is ignored.
    ''' </summary>
    Private Sub grpDataSource_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpDataSource.CustomButtonClick
        Dim Kennung As String = Kopfschaltflaechen.KennungVon(e)

        Select Case Kennung
            Case cKnopfFilterLaden
                FilterAusDateiLaden()
        End Select

    End Sub

    ''' <summary>
    ''' Maps each header button of the geometry group to its action; each action refreshes list and
    ''' map by itself when it changes anything.
    ''' </summary>
    Private Sub grpGeometrien_CustomButtonClick(sender As Object, e As BaseButtonEventArgs) Handles grpGeometrien.CustomButtonClick
        Dim Kennung As String = Kopfschaltflaechen.KennungVon(e)

        Select Case Kennung
            Case cKnopfAusDatei
                GeometrieAusDateiHinzufuegen()
            Case cKnopfAusOrt
                GeometrieAusOrtHinzufuegen()
            Case cKnopfAusGeoElement
                GeometrieAusGeoElementHinzufuegen()
            Case cKnopfAusWKT
                GeometrieAusWKTHinzufuegen()
            Case cKnopfDigitalisieren
                GeometrieDigitalisieren()
            Case cKnopfBearbeiten
                GeometrieBearbeiten()
            Case cKnopfEntfernen
                GeometrienEntfernen()
            Case cKnopfAlleEntfernen
                AlleGeometrienEntfernen()
        End Select

    End Sub

    ''' <summary>
    ''' The buffer size can only be chosen while buffering is on; called at start-up and whenever
    ''' the checkbox changes.
    ''' </summary>
    Private Sub CheckControls()
        cboBuffer.Enabled = chkAddBuffer.Checked

    End Sub


    ''' <summary>
    ''' Rebuilds the list box from _SpatialFilterItems and selects the entry whose GUID matches
    ''' GUID_Item_Selected, or the first entry when none matches or the argument is empty. Items
    ''' with no geometry get no list entry, while the group caption counts all items. BeginUpdate
    ''' and EndUpdate bracket the rebuild so the box redraws once.
    ''' </summary>
    Private Sub RefreshList(Optional ByVal GUID_Item_Selected As String = "")
        Dim ListItem As ListItem
        Dim ListItemSelected As ListItem = Nothing

        lstGeometries.BeginUpdate()

        lstGeometries.Items.Clear()

        For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

            If SpatialFilterItem.Geometry Is Nothing Then
                Continue For
            End If

            ListItem = New ListItem

            With ListItem

                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SpatialFilterItem.GUID_Item, GUID_Item_Selected) Then
                    ListItemSelected = ListItem
                End If

                ' The Tag holds the GUID, or "" when it is missing; RefreshMap,
                ' GeometrieBearbeiten and GeometrienEntfernen read it back to find the item.
                .Tag = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.GUID_Item, "")

                Select Case SpatialFilterItem.Geometry.OgcGeometryType
                    Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Geometrie_Linie)
                    Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Geometrie_Punkt)
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Geometrie_Polygon)
                    Case Else
                        .Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.Polygondaten)
                End Select

                ' Label priority follows the origin fields: saved place, then shape field name
                ' with value, then shape value alone, then geographic element, and finally a text
                ' from the geometry type for digitized or WKT items. Example: an item with
                ' ShapeFieldName "NAME" and ShapeFieldValue "Moor" reads "NAME: Moor (Datei
                ' Element)".
                If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.Ortsbezeichnung, "")).Trim <> "" Then
                    .ShortText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.Ortsbezeichnung, "")) & " (Gespeicherter Ort)"
                ElseIf CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldName, "")).Trim <> "" Then
                    .ShortText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldName, "")).Trim & ": " & CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldValue, "")).Trim & " (Datei Element)"
                ElseIf CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldValue, "")).Trim <> "" Then
                    .ShortText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldValue, "")).Trim & " (Datei Element)"
                ElseIf CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.GeographicItem, "")).Trim <> "" Then
                    .ShortText = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.GeographicItem, "")).Trim & " (Geographisches Element)"
                Else
                    If SpatialFilterItem.Geometry IsNot Nothing Then
                        Select Case SpatialFilterItem.Geometry.OgcGeometryType
                            Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                                .ShortText = "Linie (Digitalisierte Geometrie)"
                            Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                                .ShortText = "Punkt (Digitalisierte Geometrie)"
                            Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                                .ShortText = "Fläche (Digitalisierte Geometrie)"
                            Case Else
                                .ShortText = "Unbekannter Geometrietyp (Digitalisierte Geometrie)"
                        End Select
                    End If
                End If

            End With

            lstGeometries.Items.Add(ListItem)
        Next

        ' An empty list keeps no selection, and RefreshMap then clears the viewer.
        If lstGeometries.Items.Count > 0 Then
            If ListItemSelected Is Nothing Then
                lstGeometries.SelectedItem = lstGeometries.Items(0)
            Else
                lstGeometries.SelectedItem = ListItemSelected
            End If
        End If

        Select Case _SpatialFilterItems.Count
            Case 0
                grpGeometrien.Text = "Filtergeometrien (keine Geometrien werden verwendet)"
            Case 1
                grpGeometrien.Text = "Filtergeometrien (1 Geometrie wird verwendet)"
            Case Else
                grpGeometrien.Text = "Filtergeometrien (" & _SpatialFilterItems.Count & " Geometrien werden verwendet)"
        End Select

        lstGeometries.EndUpdate()

    End Sub


    ''' <summary>
    ''' Writes all settings plus the geometry list under cRegistryName. It is called only from
    ''' Finish, so cancelling the wizard leaves the previously stored state untouched. ID_SQL is
    ''' always written as "0", so the next LoadFromRegistry restores the stored statement text
    ''' rather than a saved SQL record.
    ''' </summary>
    Private Sub SaveToRegistry()
        Dim GeometriesString As New Text.StringBuilder

        With _App.NetObjects.Registry
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddBuffer", IIf(chkAddBuffer.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Buffer", CType(cboBuffer.Value, String))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddFilter", IIf(chkAddFilter.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddWebTileMapBeobachtungen", IIf(chkAddWebTileMapBeobachtungen.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddWebTileMapGeometries", IIf(chkAddWebTileMapGeometries.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearWebTileMap", IIf(chkClearWebTileMap.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "CreateArtenliste", IIf(chkCreateArtenliste.Checked = True, "1", "0"))
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SQLStatement", SQLStatement)
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_SQL", "0")
        End With


        ' Each item becomes six fields, each followed by "|", and items are joined by "#", e.g.
        ' "guid|Ort A||||<geometry>|#guid2|...". LoadFromRegistry splits the string the same way,
        ' so the layout relies on no field containing "#" or "|".
        For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

            If GeometriesString.Length > 0 Then
                GeometriesString.Append("#")
            End If

            GeometriesString.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(SpatialFilterItem.GUID_Item) & "|")
            GeometriesString.Append(SpatialFilterItem.Ortsbezeichnung & "|")
            GeometriesString.Append(SpatialFilterItem.ShapeFieldName & "|")
            GeometriesString.Append(SpatialFilterItem.ShapeFieldValue & "|")
            GeometriesString.Append(NORNERIO.Standard.GIS.clsFunctions.GeometryToString(SpatialFilterItem.Geometry) & "|")
            GeometriesString.Append(SpatialFilterItem.GeographicItem & "|")

        Next

        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Geometries", GeometriesString.ToString)

    End Sub


    ''' <summary>
    ''' Restores the controls and _SpatialFilterItems from the registry, using defaults for missing
    ''' keys, and finally rebuilds the list.
    ''' </summary>
    Private Sub LoadFromRegistry()
        Dim GeometriesString As String = ""
        Dim FilterItemZeilen() As String
        Dim FilterItems() As String
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim IDSQL As String

        With _App.NetObjects.Registry
            ' The stored "1"/"0" strings are converted to Boolean on assignment.
            chkAddBuffer.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddBuffer", "0")
            cboBuffer.Value = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Buffer", "100")
            chkAddFilter.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddFilter", "0")
            chkAddWebTileMapBeobachtungen.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddWebTileMapBeobachtungen", "0")
            chkAddWebTileMapGeometries.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AddWebTileMapGeometries", "0")
            chkClearWebTileMap.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearWebTileMap", "0")
            chkCreateArtenliste.Checked = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "CreateArtenliste", "0")
            GeometriesString = .Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SQLStatement", "")
            ' The same entity decoding as in LoadFromXML, applied to the stored statement text.
            GeometriesString = GeometriesString.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&").Replace("&quot;", """").Replace("&apos;", "'")
            txtSQLStatement.Value = GeometriesString
        End With


        ' A positive ID_SQL replaces the text with the statement of that saved SQL record, but
        ' only when the loaded clsUserSQL reports an ID_SQL above 0.
        IDSQL = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_SQL", "0")

        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(IDSQL) Then
            If CInt(IDSQL) > 0 Then

                Dim UserSQL As New clsUserSQL(_App, CInt(IDSQL))


                If UserSQL.ID_SQL > 0 Then
                    txtSQLStatement.Value = UserSQL.SQLStatement
                End If

            End If
        End If


        GeometriesString = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Geometries", "")

        _SpatialFilterItems.Clear()

        If GeometriesString.Trim <> "" Then
            ' Items are split on "#" and fields on "|". Because each field is written with a
            ' trailing "|", a current entry splits into seven parts: GUID, place name, shape field
            ' name, shape field value, geometry, geographic element and an empty tail. Entries
            ' with fewer than five parts are skipped, and the sixth part is read only when
            ' present.
            FilterItemZeilen = GeometriesString.Split("#")

            For Each FilterItemZeile As String In FilterItemZeilen

                If FilterItemZeile.Trim = "" Then
                    Continue For
                End If

                FilterItems = FilterItemZeile.Trim.Split("|")

                If FilterItems.Length < 5 Then
                    Continue For
                End If

                SpatialFilterItem = New udtSpatialFilterItem
                SpatialFilterItem.GUID_Item = FilterItems(0)
                ' A geometry string that cannot be turned back into a geometry leaves Geometry as
                ' Nothing; the item is still kept, but RefreshList shows no entry for it and
                ' FilterGeometries skips it.
                SpatialFilterItem.Geometry = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(FilterItems(4))
                SpatialFilterItem.Ortsbezeichnung = FilterItems(1)
                SpatialFilterItem.ShapeFieldName = FilterItems(2)
                SpatialFilterItem.ShapeFieldValue = FilterItems(3)

                If FilterItems.Length > 5 Then
                    SpatialFilterItem.GeographicItem = FilterItems(5)
                End If

                _SpatialFilterItems.Add(SpatialFilterItem)

            Next

        End If

        RefreshList()

    End Sub

    ''' <summary>
    ''' Exports the settings and the geometry list to an XML file that LoadFromXML reads back. An
    ''' empty FileName opens a save dialog, and a cancelled dialog returns True so the caller shows
    ''' no warning. An existing file is deleted first, and False is returned if it is still there.
    ''' After writing, the result is simply whether the file exists.
    ''' </summary>
    Public Function SaveToXML(Optional ByVal FileName As String = "") As Boolean
        Dim XMLWriter As XmlTextWriter = Nothing

        If FileName.Trim = "" Then
            FileName = _App.ShowSaveFileDialog("Daten als XML-Datei exportieren", cRegistryName, "LastExportXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", eSaveFileDialogImportFilter.Other, "*.xml", "")
        End If

        If FileName.Trim = "" Then
            Return True
        End If

        'Falls die Datei schon vorhanden ist, diese zunächst löschen.
        If File.Exists(FileName) Then
            File.Delete(FileName)
        End If

        If File.Exists(FileName) Then
            Return False
        End If


        ' The file uses ISO-8859-1; the root element "xml" wraps one SpatialQuery element that
        ' holds the settings and one SpatialFilterItem element per item.
        XMLWriter = New XmlTextWriter(FileName, System.Text.Encoding.GetEncoding("ISO-8859-1"))

        With XMLWriter
            .Formatting = Formatting.Indented
            .Indentation = 4
            .WriteStartDocument()
            .WriteStartElement("xml")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")

            .WriteStartElement("SpatialQuery")

            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "AddBuffer", IIf(chkAddBuffer.Checked = True, "1", "0"), "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "Buffer", CType(cboBuffer.Value, String), "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "AddFilter", IIf(chkAddFilter.Checked = True, "1", "0"), "")
            NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "SQLStatement", SQLStatement, "")

            For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

                .WriteStartElement("SpatialFilterItem")


                NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "GUID_Item", NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(SpatialFilterItem.GUID_Item), "")
                NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "Ortsbezeichnung", SpatialFilterItem.Ortsbezeichnung, "")
                NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "ShapeFieldName", SpatialFilterItem.ShapeFieldName, "")
                NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "ShapeFieldValue", SpatialFilterItem.ShapeFieldValue, "")
                NORNERIO.Standard.Components.clsGlobalFunctions.WriteXMLElement(XMLWriter, "Geometry", NORNERIO.Standard.GIS.clsFunctions.GeometryToString(SpatialFilterItem.Geometry), "")


                .WriteEndElement()

            Next

            .WriteEndElement()

            .Close()

        End With

        If File.Exists(FileName) = False Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Imports a file written by SaveToXML. With no name an open dialog is shown; a cancelled
    ''' dialog or a missing file returns True without changes. Settings are read from the first
    ''' SpatialQuery element and applied only when present and numeric. The geometry list is then
    ''' replaced by every SpatialFilterItem that has a readable geometry. The result is True only if
    ''' at least one geometry was loaded, so a file without usable geometries yields False even
    ''' though its settings were applied and the list was emptied.
    ''' </summary>
    Public Function LoadFromXML(Optional ByVal Filename As String = "") As Boolean
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim StringTmp As String

        Dim XMLDocument As System.Xml.XPath.XPathDocument
        Dim XMLNavigator As System.Xml.XPath.XPathNavigator
        Dim XMLNodeIterator As System.Xml.XPath.XPathNodeIterator
        Dim LoadErfolgreich As Boolean = False

        If Filename.Trim = "" Then
            Dim Dateinamen As List(Of String)
            Dateinamen = _App.ShowOpenFileDialog("Daten aus XML-Datei laden", cRegistryName, "LastOpenXMLFile", "Extensible Markup Language-Dateien (*.xml)|*.xml", eSaveFileDialogImportFilter.Other, False)

            If Dateinamen.Count > 0 Then
                Filename = Dateinamen(0)
            End If

        End If

        If File.Exists(Filename) = False Then
            Return True
        End If


        XMLDocument = New System.Xml.XPath.XPathDocument(Filename)
        XMLNavigator = XMLDocument.CreateNavigator
        XMLNavigator.MoveToRoot()


        XMLNodeIterator = XMLNavigator.Select("//SpatialQuery")
        ' Moves to the first SpatialQuery match; its child elements hold the settings read below.
        XMLNodeIterator.MoveNext()

        If XMLNodeIterator.Current.SelectSingleNode("AddBuffer") IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(XMLNodeIterator.Current.SelectSingleNode("AddBuffer").InnerXml.Trim) Then
                ' "1" and "0" pass IsNumber and convert to True and False.
                chkAddBuffer.Checked = CBool(XMLNodeIterator.Current.SelectSingleNode("AddBuffer").InnerXml.Trim)
            End If
        End If


        If XMLNodeIterator.Current.SelectSingleNode("Buffer") IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(XMLNodeIterator.Current.SelectSingleNode("Buffer").InnerXml.Trim) Then
                cboBuffer.Value = XMLNodeIterator.Current.SelectSingleNode("Buffer").InnerXml.Trim
            End If
        End If


        If XMLNodeIterator.Current.SelectSingleNode("AddFilter") IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(XMLNodeIterator.Current.SelectSingleNode("AddFilter").InnerXml.Trim) Then
                chkAddFilter.Checked = CBool(XMLNodeIterator.Current.SelectSingleNode("AddFilter").InnerXml.Trim)
            End If
        End If


        If XMLNodeIterator.Current.SelectSingleNode("SQLStatement") IsNot Nothing Then
            StringTmp = XMLNodeIterator.Current.SelectSingleNode("SQLStatement").InnerXml.Trim
            ' InnerXml returns the text still escaped, so the entities are turned back by hand.
            ' "&amp;" has to be decoded after "&lt;" and "&gt;". For example, the stored text
            ' "&amp;lt;" passes the first two replacements unchanged and only then becomes the
            ' literal "&lt;" that was typed.
            StringTmp = StringTmp.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&amp;", "&").Replace("&quot;", """").Replace("&apos;", "'")
            txtSQLStatement.Value = StringTmp
        End If

        ' A positive ID_SQL in the file overrides the text with that saved SQL record's statement,
        ' as in LoadFromRegistry.
        If XMLNodeIterator.Current.SelectSingleNode("ID_SQL") IsNot Nothing Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(XMLNodeIterator.Current.SelectSingleNode("ID_SQL").InnerXml.Trim) Then
                If CInt(XMLNodeIterator.Current.SelectSingleNode("ID_SQL").InnerXml.Trim) > 0 Then
                    Dim UserSQL As New clsUserSQL(_App, CInt(XMLNodeIterator.Current.SelectSingleNode("ID_SQL").InnerXml.Trim))

                    If UserSQL.ID_SQL > 0 Then
                        txtSQLStatement.Value = UserSQL.SQLStatement
                    End If

                End If
            End If
        End If

        ' The old items are dropped only here, after the file has opened and its settings were
        ' read.
        _SpatialFilterItems.Clear()


        'Alle Filtergeometrien auslesen.
        XMLNavigator.MoveToRoot()
        XMLNodeIterator = XMLNavigator.Select("//SpatialFilterItem")

        While XMLNodeIterator.MoveNext()
            ' Assigning Nothing resets the structure to all-empty fields, so values from the
            ' previous element cannot carry over into an element that lacks some child nodes.
            SpatialFilterItem = Nothing

            If XMLNodeIterator.Current.SelectSingleNode("GUID_Item") IsNot Nothing Then
                ' A GUID_Item that is not a valid GUID is left empty.
                If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(XMLNodeIterator.Current.SelectSingleNode("GUID_Item").InnerXml.Trim) Then
                    SpatialFilterItem.GUID_Item = XMLNodeIterator.Current.SelectSingleNode("GUID_Item").InnerXml.Trim
                End If
            End If

            If XMLNodeIterator.Current.SelectSingleNode("Ortsbezeichnung") IsNot Nothing Then
                SpatialFilterItem.Ortsbezeichnung = XMLNodeIterator.Current.SelectSingleNode("Ortsbezeichnung").InnerXml.Trim
            End If

            If XMLNodeIterator.Current.SelectSingleNode("ShapeFieldName") IsNot Nothing Then
                SpatialFilterItem.ShapeFieldName = XMLNodeIterator.Current.SelectSingleNode("ShapeFieldName").InnerXml.Trim
            End If

            If XMLNodeIterator.Current.SelectSingleNode("ShapeFieldValue") IsNot Nothing Then
                SpatialFilterItem.ShapeFieldValue = XMLNodeIterator.Current.SelectSingleNode("ShapeFieldValue").InnerXml.Trim
            End If

            If XMLNodeIterator.Current.SelectSingleNode("Geometry") IsNot Nothing Then
                SpatialFilterItem.Geometry = NORNERIO.Standard.GIS.clsFunctions.StringToGeometry(XMLNodeIterator.Current.SelectSingleNode("Geometry").InnerXml.Trim)
            End If


            ' Elements without a readable geometry are dropped.
            If SpatialFilterItem.Geometry IsNot Nothing Then
                _SpatialFilterItems.Add(SpatialFilterItem)
                LoadErfolgreich = True
            End If

        End While

        RefreshList()

        Return LoadErfolgreich

    End Function

    ''' <summary>
    ''' Lets the user redraw one digitized item in the map dialog. Items with a place name or a
    ''' shape field name return unchanged; any other item counts as digitized. The old geometry is
    ''' placed on the map. Only when the dialog is confirmed is the old item removed and each
    ''' geometry then on the map added as a new item with a new GUID, so one edited item can become
    ''' several or none.
    ''' </summary>
    Private Sub EditItem(ByVal GUID_Item As String)
        Dim SpatialFilterItemOld As udtSpatialFilterItem? = Nothing
        Dim SpatialFilterItemNew As udtSpatialFilterItem

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Item) Then
            Return
        End If

        ' The loop variable is a copy of the structure; it is kept in the Nullable so the later
        ' steps still know the old GUID and geometry.
        For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SpatialFilterItem.GUID_Item, GUID_Item) = False Then
                Continue For
            End If

            If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.Ortsbezeichnung, "")).Trim <> "" Then
                'Element kommt aus einem gespeicherten Ort
                Return
            End If

            If CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(SpatialFilterItem.ShapeFieldName, "")).Trim <> "" Then
                'Element kommt aus einem Shape
                Return
            End If

            'Element wurde digitalisiert
            SpatialFilterItemOld = SpatialFilterItem

            Exit For
        Next

        ' Nothing here means the GUID matched no item in the list.
        If SpatialFilterItemOld Is Nothing = True Then
            Return
        End If

        With Map
            ' Clears earlier user geometries so the map holds only the item being edited.
            .ClearGeometries(eGeometrieTypes.User_Geometry)

            If SpatialFilterItemOld.HasValue = True Then
                If SpatialFilterItemOld.Value.Geometry IsNot Nothing Then
                    .AddUserGeometrie(SpatialFilterItemOld.Value.Geometry)
                End If
            End If

        End With


        ' A False result, such as a cancelled dialog, leaves the list as it was.
        If Map.ShowDialog(Me) = False Then
            Return
        End If

        'Altes Item löschen.
        For Index As Integer = _SpatialFilterItems.Count - 1 To 0 Step -1
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_SpatialFilterItems(Index).GUID_Item, SpatialFilterItemOld.Value.GUID_Item) = True Then
                _SpatialFilterItems.RemoveAt(Index)
                Exit For
            End If
        Next

        For Index As Integer = 0 To Map.UserGeometries.Count - 1

            SpatialFilterItemNew = New udtSpatialFilterItem
            ' Even a single redrawn geometry gets a new GUID, so the edited item comes back as a
            ' new list entry.
            SpatialFilterItemNew.GUID_Item = Guid.NewGuid.ToString
            SpatialFilterItemNew.Geometry = Map.UserGeometries(Index)
            SpatialFilterItemNew.Ortsbezeichnung = ""
            SpatialFilterItemNew.ShapeFieldName = ""
            SpatialFilterItemNew.ShapeFieldValue = ""

            _SpatialFilterItems.Add(SpatialFilterItemNew)

        Next

        ' The old GUID no longer exists after the removal, so RefreshList selects the first entry.
        RefreshList(GUID_Item)
        RefreshMap()

    End Sub

    ''' <summary>
    ''' Shows the selected list entry on the embedded viewer. It does nothing unless the geometry
    ''' page is the current wizard page; WizardControl_AfterPageSelect calls it again when that page
    ''' is entered. No selection, or a GUID that matches no item, clears the viewer, while a Tag
    ''' without a GUID returns and leaves the viewer as it is.
    ''' </summary>
    Private Sub RefreshMap()
        Dim ListItem As ListItem
        Dim GUID_Item As String = ""
        Dim SpatialFilterItemSelected As udtSpatialFilterItem? = Nothing

        If WizardControl.SelectedPage Is Nothing Then
            Return
        End If

        If WizardControl.SelectedPage.Name <> Page_Geometries.Name Then
            Return
        End If

        If lstGeometries.SelectedItem Is Nothing Then

            With MapViewer
                .ClearOverlays()
                .RefreshMap(False, False)
            End With

        Else

            ListItem = TryCast(lstGeometries.SelectedItem, ListItem)

            If ListItem Is Nothing Then
                Return
            End If

            GUID_Item = ListItem.Tag

            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Item) Then
                Return
            End If

            For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems

                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SpatialFilterItem.GUID_Item, GUID_Item) = False Then
                    Continue For
                End If

                SpatialFilterItemSelected = SpatialFilterItem

                Exit For
            Next

            If SpatialFilterItemSelected Is Nothing Then

                With MapViewer
                    .ClearOverlays()
                    .RefreshMap(False, False)
                End With

            Else

                With MapViewer
                    .ClearOverlays()

                    If SpatialFilterItemSelected.HasValue Then
                        If SpatialFilterItemSelected.Value.Geometry IsNot Nothing Then
                            ' Drawn in the layer "Geometrien" with SRID 4326, after which the view
                            ' zooms to it.
                            .AddGeometrie("Geometrien", SpatialFilterItemSelected.Value.Geometry, 4326, Nothing, "")
                        End If
                    End If

                    .ZoomToGeometries()

                    .RefreshMap(False, False)
                End With

            End If


        End If

    End Sub


    ''' <summary>
    ''' Validates the geometry page before the wizard moves on, and setting e.Cancel keeps the user
    ''' on the page. No items blocks, one item passes, and several items need a Yes. Any point, line
    ''' or other non-polygon item also requires an active numeric buffer, because FilterGeometries
    ''' keeps only areas.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

        Select Case WizardControl.SelectedPage.Name

            Case Page_Geometries.Name

                If _SpatialFilterItems Is Nothing Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Filtergeometrien", "Es wurden keine Filtergeometrien definiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

                Select Case _SpatialFilterItems.Count
                    Case 0
                        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Filtergeometrien", "Es wurden keine Filtergeometrien definiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                        Return
                    Case 1
                        'OK
                    Case Else

                        If clsTaskDialog.ZeigeMeldung(Nothing, "Filtern fortsetzen?", "Es wurden " & _SpatialFilterItems.Count & " Filtergeometrien definiert." & vbNewLine & vbNewLine & "Möchten Sie die Filterung nach diesen Geometrien fortsetzen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then
                            e.Cancel = True
                            Return
                        End If

                End Select

                If HasNonPolygonGeometries = True And (chkAddBuffer.Checked = False Or NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value) = False) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Puffer erforderlich", "Um Filtergeometrien zu verwenden, die keine Polygone sind, müssen Sie einen Puffer definieren.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    e.Cancel = True
                    Return
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Cancel closes the dialog without writing anything to the registry.
    ''' </summary>
    Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Cancel
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves to the registry first, so the next opening of the wizard restores this state, then
    ''' closes with OK.
    ''' </summary>
    Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        SaveToRegistry()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        Application.System.ShowHelp(eHelpContext.Liste_Filterassistent, "")
    End Sub


    Private Sub WizardControl_AfterPageSelect(sender As Object, e As EventArgs) Handles WizardControl.AfterPageSelect
        RefreshMap()
    End Sub

    ''' <summary>
    ''' Removes the items behind all selected list entries. All GUIDs are collected before any
    ''' removal, so the whole selection is read from the list box first. Entries whose Tag is not a
    ''' valid GUID are ignored.
    ''' </summary>
    Private Sub GeometrienEntfernen()
        Dim ListItem As ListItem
        Dim GUID_Item As String
        Dim GUID_Items As New List(Of String)

        If lstGeometries.SelectedItems.Count = 0 Then
            Return
        End If

        For Index As Integer = 0 To lstGeometries.SelectedIndices.Count - 1
            ListItem = TryCast(lstGeometries.SelectedItems(Index), ListItem)

            If ListItem Is Nothing Then
                Continue For
            End If

            GUID_Item = ListItem.Tag

            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(GUID_Item) = False Then
                Continue For
            End If

            GUID_Items.Add(GUID_Item)
        Next

        For Each GUID_Item In GUID_Items
            For Each SpatialFilterItem As udtSpatialFilterItem In _SpatialFilterItems
                If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SpatialFilterItem.GUID_Item, GUID_Item) = True Then
                    ' Remove finds the structure by value equality and deletes its first equal
                    ' occurrence; the Exit For that follows ends the enumeration before the
                    ' changed list is visited again.
                    _SpatialFilterItems.Remove(SpatialFilterItem)
                    Exit For
                End If
            Next
        Next


        RefreshList()
        RefreshMap()
    End Sub


    Private Sub chkAddBuffer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAddBuffer.CheckedChanged
        CheckControls()
    End Sub

    ''' <summary>
    ''' Adds one item per element chosen in the geographic element search. A single
    ''' clsGeographicItem is reused: for each ID it is set to that ID, and its name, group and
    ''' geometry are read right after. ID 0 is skipped. The last added GUID is selected; if nothing
    ''' was added, RefreshList selects the first entry.
    ''' </summary>
    Private Sub GeometrieAusGeoElementHinzufuegen()
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim GeographicItem As clsGeographicItem
        Dim GUID_Item As String = ""

        If ListSearchGeographicItems.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        GeographicItem = New clsGeographicItem(_App)

        ' SelectedValues holds values of the index column ID_GeographicItem set up in
        ' ListSearchGeographicItems.
        For Each ID_GeographicItem As Integer In ListSearchGeographicItems.SelectedValues

            If ID_GeographicItem = 0 Then
                Continue For
            End If

            GeographicItem.ID_GeographicItem = ID_GeographicItem

            GUID_Item = Guid.NewGuid.ToString

            SpatialFilterItem = New udtSpatialFilterItem
            SpatialFilterItem.GUID_Item = GUID_Item
            ' A label like "Name (Group)", which RefreshList shows with the suffix
            ' "(Geographisches Element)".
            SpatialFilterItem.GeographicItem = GeographicItem.GeographicItem & " (" & GeographicItem.GeographicItemGroup & ")"
            SpatialFilterItem.Geometry = GeographicItem.Geometry
            SpatialFilterItem.Ortsbezeichnung = ""
            SpatialFilterItem.ShapeFieldName = ""
            SpatialFilterItem.ShapeFieldValue = ""

            _SpatialFilterItems.Add(SpatialFilterItem)
        Next


        RefreshList(GUID_Item)
        RefreshMap()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Adds one item per shape element picked in the file dialog, all sharing the chosen field
    ''' name. Elements without geometry are skipped. A cancelled dialog returns from inside Using,
    ''' which still disposes the form.
    ''' </summary>
    Private Sub GeometrieAusDateiHinzufuegen()
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim GUID_Item As String = ""
        Dim ShapelistItems As List(Of frmSearchShapeItem.udtSearchShapeItem)
        Dim ShapeFieldName As String
        Dim ShapelistItem As frmSearchShapeItem.udtSearchShapeItem

        Using frmSearchShapeItem As New frmSearchShapeItem(_App)

            With frmSearchShapeItem
                .AllowAllItems = True

                If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                    Return
                End If

                ShapelistItems = .SearchShapeItems
                ShapeFieldName = .ShapeFieldName

            End With

            ' The placeholder entry means no field was chosen; it is compared case-insensitively
            ' and replaced by "", so RefreshList labels the item with the value only.
            If ShapeFieldName.Trim.ToLower = "- keine Auswahl -".ToLower Then
                ShapeFieldName = ""
            End If

            If ShapelistItems IsNot Nothing Then
                For Each ShapelistItem In ShapelistItems


                    If ShapelistItem.Geometry Is Nothing Then
                        Continue For
                    End If

                    GUID_Item = Guid.NewGuid.ToString

                    SpatialFilterItem = New udtSpatialFilterItem
                    SpatialFilterItem.GUID_Item = GUID_Item
                    SpatialFilterItem.Geometry = ShapelistItem.Geometry
                    SpatialFilterItem.Ortsbezeichnung = ""
                    SpatialFilterItem.ShapeFieldName = ShapeFieldName
                    SpatialFilterItem.ShapeFieldValue = ShapelistItem.ShapeFieldValue
                    _SpatialFilterItems.Add(SpatialFilterItem)
                Next
            End If

        End Using

        RefreshList(GUID_Item)
        RefreshMap()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Adds one item per saved place selected in the shared place search. The place name is kept,
    ''' so RefreshList marks the item as a saved place and EditItem refuses to edit it. Empty GUIDs
    ''' are skipped.
    ''' </summary>
    Private Sub GeometrieAusOrtHinzufuegen()
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim Ort As clsOrt
        Dim GUID_Item As String = ""

        If SearchOrte.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        For Each GUID_Ort As String In SearchOrte.Selected_GUIDs_Ort


            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then
                Continue For
            End If

            Ort = New BaseClasses.clsOrt(_App, GUID_Ort, False)

            GUID_Item = Guid.NewGuid.ToString

            SpatialFilterItem = New udtSpatialFilterItem
            SpatialFilterItem.GeographicItem = ""
            SpatialFilterItem.GUID_Item = GUID_Item
            SpatialFilterItem.Geometry = Ort.Geometry
            SpatialFilterItem.Ortsbezeichnung = Ort.Ortsbezeichnung
            SpatialFilterItem.ShapeFieldName = ""
            SpatialFilterItem.ShapeFieldValue = ""
            _SpatialFilterItems.Add(SpatialFilterItem)
        Next

        RefreshList(GUID_Item)
        RefreshMap()

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Opens the map with no user geometries, so only what is drawn now is added; each drawn
    ''' geometry becomes its own item, and a cancelled dialog adds nothing.
    ''' </summary>
    Private Sub GeometrieDigitalisieren()
        Dim SpatialFilterItem As udtSpatialFilterItem
        Dim GUID_Item As String = ""

        With Map
            .ClearGeometries(eGeometrieTypes.User_Geometry)
        End With

        If Map.ShowDialog(Me) = False Then
            Return
        End If

        For Index As Integer = 0 To Map.UserGeometries.Count - 1

            GUID_Item = Guid.NewGuid.ToString

            SpatialFilterItem = New udtSpatialFilterItem
            SpatialFilterItem.GeographicItem = ""
            SpatialFilterItem.GUID_Item = GUID_Item
            SpatialFilterItem.Geometry = Map.UserGeometries(Index)
            SpatialFilterItem.Ortsbezeichnung = ""
            SpatialFilterItem.ShapeFieldName = ""
            SpatialFilterItem.ShapeFieldValue = ""
            _SpatialFilterItems.Add(SpatialFilterItem)

        Next

        RefreshList(GUID_Item)
        RefreshMap()
    End Sub

    ''' <summary>
    ''' Adds one item from WKT text pasted into a multiline input dialog. Empty input returns
    ''' silently, and text that WKTToGeometry cannot turn into a geometry shows an error and adds
    ''' nothing. The header asks for WGS84, matching the SRID 4326 used for buffering and display.
    ''' </summary>
    Private Sub GeometrieAusWKTHinzufuegen()
        Dim FormText As String = ""
        Dim Geometrie As Geometry
        Dim GUID_Item As String = ""
        Dim SpatialFilterItem As udtSpatialFilterItem

        Using frmEingabe As New frmInputExt(Application.Version.AppTitle, "WKT-Geometrie einfügen", "")

            With frmEingabe
                .Height = 300
                .IsShowCaption = False
                .IsShowHeader = True
                .IsMultiLine = True
                .HeaderText = "WKT-Geometrie einfügen (WGS84)"
            End With

            If frmEingabe.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Return
            End If

            FormText = frmEingabe.Value.Trim
        End Using

        If FormText = "" Then
            Return
        End If

        Geometrie = _App.NetObjects.GISFunctions.WKTToGeometry(FormText)

        If Geometrie Is Nothing Then
            Application.ShowMsgBox_Error("Geometrie nicht eingefügt", "Die Geometrie konnte nicht eingefügt werden.")
        Else
            GUID_Item = Guid.NewGuid.ToString

            SpatialFilterItem = New udtSpatialFilterItem
            SpatialFilterItem.GUID_Item = GUID_Item
            SpatialFilterItem.Geometry = Geometrie
            SpatialFilterItem.Ortsbezeichnung = ""
            SpatialFilterItem.ShapeFieldName = ""
            SpatialFilterItem.ShapeFieldValue = ""
            _SpatialFilterItems.Add(SpatialFilterItem)

            RefreshList(GUID_Item)
            RefreshMap()
        End If

    End Sub

    ''' <summary>
    ''' LoadFromXML returns False only when a chosen file yields no geometry, so a cancelled dialog
    ''' shows no warning.
    ''' </summary>
    Private Sub FilterAusDateiLaden()
        If LoadFromXML("") = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Filtereinstellungen nicht geladen", "Die Filtereinstellungen konnten nicht geladen werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub

    ''' <summary>
    ''' SaveToXML returns True for a cancelled dialog, so the warning appears only for a failed
    ''' write.
    ''' </summary>
    Private Sub cmdSaveFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveFilter.Click
        If SaveToXML() = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Filtereinstellungen nicht exportiert", "Die Filtereinstellungen konnten nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
    End Sub


    ''' <summary>
    ''' Copies FilterList, already without a leading "where ", into the SQL box.
    ''' </summary>
    Private Sub cmdLoadSQLStatementList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoadSQLStatementList.Click
        txtSQLStatement.Value = FilterList
    End Sub

    ''' <summary>
    ''' Lists the saved SQL statements of table type AuswahlListen and puts the chosen one into the
    ''' SQL box. The column aliases go through ReplaceFieldAlias for the current DBMS. The visible
    ''' column names match these aliases, and ID_SQL serves as the hidden index whose value
    ''' SelectedValue returns.
    ''' </summary>
    Private Sub cmdLoadSQLStatementDataBase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLoadSQLStatementDataBase.Click
        Dim SQLString As String
        Dim IDSQL As Integer
        Dim UserSQL As clsUserSQL
        Dim VisibleColumns As New Collection
        Dim Datasets As DataSet

        VisibleColumns.Add("Bezeichnung")                                          'Visible
        VisibleColumns.Add("SQL-Statement")                                        'Visible
        VisibleColumns.Add("Bemerkung")                                            'Visible


        SQLString = "SELECT ID_SQL AS 'ID_SQL', SQLName AS 'Bezeichnung', SQLStatement AS 'SQL-Statement', " & _
                    "Description AS 'Bemerkung', ID_User AS 'ID_User' FROM tblUserSQL WHERE ID_TableType = " & eSQLTableTypes.AuswahlListen

        SQLString = _App.NetObjects.Access.ReplaceFieldAlias(SQLString, _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection))

        Datasets = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQLString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        With ListSearchSQL
            .Datatable = Datasets.Tables(0)
            .VisibleColumns = VisibleColumns

            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                IDSQL = .SelectedValue
                UserSQL = New clsUserSQL(_App, IDSQL)
                txtSQLStatement.Value = UserSQL.SQLStatement
            End If

        End With

        ' The dataset is disposed after the dialog closes, whatever the user chose.
        Datasets.Dispose()

    End Sub

    ''' <summary>
    ''' Empties the item list; the list box then shows no entries and RefreshMap clears the viewer.
    ''' </summary>
    Private Sub AlleGeometrienEntfernen()

        If _SpatialFilterItems IsNot Nothing Then
            _SpatialFilterItems.Clear()
        End If

        RefreshList()
        RefreshMap()
    End Sub

    Private Sub lstGeometries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGeometries.DoubleClick
        GeometrieBearbeiten()
    End Sub


    ''' <summary>
    ''' Edits the item behind the selected entry, reached by the header button or a double click;
    ''' EditItem decides whether that item can be edited.
    ''' </summary>
    Private Sub GeometrieBearbeiten()
        Dim ListItem As ListItem
        Dim GUID_Item As String = ""

        If lstGeometries.SelectedItem Is Nothing Then
            Return
        End If

        ListItem = TryCast(lstGeometries.SelectedItem, ListItem)

        If ListItem Is Nothing Then
            Return
        End If

        GUID_Item = ListItem.Tag

        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Item) Then
            Return
        End If

        EditItem(GUID_Item)

    End Sub

    ''' <summary>
    ''' Keeps the viewer in step with the list selection.
    ''' </summary>
    Private Sub lstGeometries_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstGeometries.SelectedIndexChanged
        RefreshMap()
    End Sub

    ''' <summary>
    ''' Releases the dialogs this form created; the place search is left alone because _App.Objects
    ''' holds it.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed

        _frmMap?.Dispose()

        _frmListSearchSQL?.Dispose()

        _frmListSearchGeoItem?.Dispose()

    End Sub

End Class
End Namespace
