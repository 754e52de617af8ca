' Builds and drives a place-search form that shows places in a read-only grid and on a map, lets
' the caller pick one or several of them, and can leave one place out. The public properties and
' Reset adjust the grid and the filter state. InitForm sets up the map overlays, the grid columns
' and captions, the detail panel, the splitter and the two combo boxes, and then calls
' RefreshDesign. The selected-GUID properties read the GUID field, named by _FieldName_GUID_Ort,
' straight from the grid's selected records. Reset raises _LoadingInProgress while it changes the
' filters and lowers it when done.
Imports System.ComponentModel
Imports Syncfusion.Grouping
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports DotSpatial.Data
Imports NORNERIO.MultiBaseCS.BaseClasses.clsComboboxDatasets

Partial Public Class frmSearchOrte
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Konstanten, Variablen und Enums"

#End Region

#Region "Zugriff von aussen..."

  Public Property Exclude_GUID_Ort As String
    Get
      Return _Exclude_GUID_Ort
    End Get
    Set(Value As String)
      ' Setting a GUID that GUID_Equal treats as the current one returns early, so _MustRefresh is
      ' not touched.
      If clsGlobalFunctions.GUID_Equal(Value, _Exclude_GUID_Ort) Then Exit Property

      ' Raised only when the excluded GUID really changes.
      _MustRefresh = True
      ' The value is stored trimmed and in the form given by FormatGUID_Std, so later GUID_Equal
      ' checks compare like with like.
      _Exclude_GUID_Ort = clsGlobalFunctions.FormatGUID_Std(Value.Trim)
    End Set
  End Property

  Public Property MultiSelect As Boolean
    Get
      Return _MultiSelect
    End Get
    Set(Value As Boolean)
      _MultiSelect = Value
      ' MultiExtended lets the user select a range of records with Shift or Ctrl, while One allows
      ' only a single record.
      If _MultiSelect Then
        GridGroupingControl.TableOptions.ListBoxSelectionMode = SelectionMode.MultiExtended
      Else
        GridGroupingControl.TableOptions.ListBoxSelectionMode = SelectionMode.One
      End If

    End Set
  End Property

  Public ReadOnly Property Selected_GUID_Ort As String
    Get
      ' With no selection this gives an empty string. Otherwise it gives the GUID of the first
      ' selected record, even when several are selected.
      If GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return ""
      Return GridGroupingControl.Table.SelectedRecords.Item(0).Record.GetData.Item(_FieldName_GUID_Ort).ToString
    End Get
  End Property

  Public ReadOnly Property Selected_GUIDs_Ort As List(Of String)
    Get
      Dim List As New List(Of String)

      ' Walks all selected records in the grid's own order. With no selection the list comes back
      ' empty.
      For I As Integer = 0 To GridGroupingControl.Table.SelectedRecords.Count - 1 Step 1
        List.Add(GridGroupingControl.Table.SelectedRecords.Item(I).Record.GetData.Item(_FieldName_GUID_Ort).ToString)
      Next

      Return List
    End Get
  End Property

  Public Sub Reset()

    ' _LoadingInProgress stays true for the whole reset and is set false only after the last
    ' filter value has been assigned.
    _LoadingInProgress = True

    Filter_Suchtext = ""

    Filter_ID_Ortstypen.Clear()
    Include_ID_Ortstypen.Clear()
    Include_Gliederung = False

    Filter_ID_Ortstyp = 0
    Filter_Ortstyp_Enabled = True

    ' These go through the property setters, so the grid falls back to single selection.
    ' _MustRefresh is raised if a place was excluded before.
    MultiSelect = False
    Exclude_GUID_Ort = ""

    ' "0" is the "kein Puffer" item that InitForm adds to cboBuffer.
    cboBuffer.Value = "0"

    _LoadingInProgress = False

  End Sub

#End Region

#Region "Initialisierungen"

  Private Sub InitForm()

    Dim StdCols As New List(Of String)
    Dim Item As String

    With _App.NetObjects.Controls
      .RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, cRibbon_Group_Ansicht, 800, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
    End With

    Create_ModulRibbonButtons()

    panMap.Dock = DockStyle.Fill
    panGrid.Dock = DockStyle.Fill
    panMapItems.Visible = False

    ' Copies the place standard fields into the list that is later passed to the grid as
    ' StandardColumns.
    For Each Item In Orte.StdFields
      StdCols.Add(Item)
    Next

    ' The WKB column is added to NoFilterColumns.
    NoFilterColumns.Add("WKB")

    With GMapViewer
      .SetApplication(_App, cRegistryName)
      .IsShowToolTips = False
      .IsShowButtonZoomToGeometries = False
      .IsShowButtonZoomToFundpunkt = False
      .IsShowButtonDrawPolygonFill = False
      .IsShowButtonVectorVisible = False
      .IsShowButtonSelectItems = True

      .IsShowNoMapImage = False

      .ClearOverlays()
      .ClearFundpunkt()

      ' Creates one overlay for each DotSpatial feature type and keys it by that type's name
      ' string, so the Overlay lookups below must use the same ToString key.
      .CreateOverlay(DotSpatial.Data.FeatureType.Polygon.ToString, DotSpatial.Data.FeatureType.Polygon)
      .CreateOverlay(DotSpatial.Data.FeatureType.Line.ToString, DotSpatial.Data.FeatureType.Line)
      .CreateOverlay(DotSpatial.Data.FeatureType.Point.ToString, DotSpatial.Data.FeatureType.Point)

      ' Each of the three overlays has hit testing switched off. Polygons are drawn as red 2-pixel
      ' outlines without fill, lines in blue, and points as small dark-blue icons.
      .Overlay(DotSpatial.Data.FeatureType.Polygon.ToString).LineColor = Drawing.Color.Red
      .Overlay(DotSpatial.Data.FeatureType.Polygon.ToString).LineWidth = 2
      .Overlay(DotSpatial.Data.FeatureType.Polygon.ToString).DrawPolygonFill = False
      .Overlay(DotSpatial.Data.FeatureType.Polygon.ToString).IsHitTestEnabled = False

      .Overlay(DotSpatial.Data.FeatureType.Line.ToString).LineColor = Drawing.Color.Blue
      .Overlay(DotSpatial.Data.FeatureType.Line.ToString).LineWidth = 2
      .Overlay(DotSpatial.Data.FeatureType.Line.ToString).IsHitTestEnabled = False

      .Overlay(DotSpatial.Data.FeatureType.Point.ToString).IconFundpunkt = RessourcenFiles.eFundpunkte.A_Dark_Blue
      .Overlay(DotSpatial.Data.FeatureType.Point.ToString).IconSize = RessourcenFiles.eFundpunkteSize.Size_12
      .Overlay(DotSpatial.Data.FeatureType.Point.ToString).IsHitTestEnabled = False

      ' The map starts in SelectItems mode, which matches the select-items button being the only
      ' optional map button turned on.
      .MapFunction = Standard.GIS.GMapViewer.eMapFunction.SelectItems
    End With

    With GridGroupingControl
      .AppTitle = _App.Version.AppTitle
      .RegistryName = cRegistryName

      .IsUseInternColumnRemove = True
      .IsUseInternColumnSelection = True

      .InternContextmenuOnHeaders_ShowColumnSelector = True
      .InternContextmenuOnHeaders_ShowRemoveColumn = True
      .InternContextmenuOnHeaders_Enabled = True
      .InternContextmenuOnHeaders_ShowEnableFilterBar = True

      .StandardColumns = StdCols

      .IsReadOnly = True
      .IsUseAutoColumnWidths = True

      .AllowUserResizeRows = False

      .AlternatingRowColor = _App.System.AlternatingRowColor
      .SelectionBackColor = _App.System.SelectionColor
      .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
      .ListItemFont = _App.Optionen.ViewSettings.ListItemFont

      ' The GUID and group columns are kept out of the visible grid columns.
      .ExcludeColumns.Add("GUID_Ort")
      .ExcludeColumns.Add("GUID_Parent")
      .ExcludeColumns.Add("Gruppe")

      ' Only the BaseBasicPlus edition hides this longer set of detail columns.
      If _App.Version.AppEdition = BaseClasses.clsEnums.eAppEdition.BaseBasicPlus Then
        .ExcludeColumns.Add("Nummer")
        .ExcludeColumns.Add("Biotop")
        .ExcludeColumns.Add("Region")
        .ExcludeColumns.Add("Mtb")
        .ExcludeColumns.Add("Betreuer")
        .ExcludeColumns.Add("Biberrevierdetail")
        .ExcludeColumns.Add("Geometrietyp")
        .ExcludeColumns.Add("Gewaesser")
        .ExcludeColumns.Add("Gewaessertyp")
        .ExcludeColumns.Add("Naturraum")
        .ExcludeColumns.Add("Einzugsgebiet")
        .ExcludeColumns.Add("Kastentyp")
        .ExcludeColumns.Add("Kastennummer")
        .ExcludeColumns.Add("Ortsstatus")
        .ExcludeColumns.Add("Gemarkung")
        .ExcludeColumns.Add("Gemeinde")
        .ExcludeColumns.Add("ID_Art_Ffh_Bfn")
        .ExcludeColumns.Add("ID_Lrt_Ffh_Bfn")
        .ExcludeColumns.Add("ID_Ort_Ffh_Bfn")
        .ExcludeColumns.Add("ID_Ort_Ffh_Land")
        .ExcludeColumns.Add("Landschaftstyp")
        .ExcludeColumns.Add("Synonyme")
        .ExcludeColumns.Add("Gültig_Ab")
        .ExcludeColumns.Add("Gültig_Bis")
        .ExcludeColumns.Add("Bemerkung")
        .ExcludeColumns.Add("Code-eu")
      End If

      ' Each caption entry maps a raw field name to a display title, mostly to restore umlauts or
      ' the proper capitals.
      .ColumnCaptions.Add("Gewaesser", "Gewässer")
      .ColumnCaptions.Add("Gewaessertyp", "Gewässertyp")
      .ColumnCaptions.Add("Qualitaet", "Qualität")

      .ColumnCaptions.Add("Code-eu", "Code-EU")
      .ColumnCaptions.Add("Euring-region", "Euring-Region")
      .ColumnCaptions.Add("Mtb", "MTB")
      .ColumnCaptions.Add("Gültig_Ab", "Gültig ab")
      .ColumnCaptions.Add("Gültig_Bis", "Gültig bis")

      .ColumnCaptions.Add("ID_Art_Ffh_Bfn", "ID_Art_FFH_BfN")
      .ColumnCaptions.Add("ID_Lrt_Ffh_Bfn", "ID_LRT_FFH_BfN")
      .ColumnCaptions.Add("ID_Ort_Ffh_Bfn", "FFH-Ortskennung (BfN)")
      .ColumnCaptions.Add("ID_Ort_Ffh_Land", "FFH-Ortskennung (Land)")

      .ColumnCaptions.Add("Paechter", "Pächter")
      .ColumnCaptions.Add("Eigentuemer", "Eigentümer")

    End With

    With Gebiete_Details
      .Application = _App
      .RegistryType = "Ortssuche"
      .Clear()
    End With

    ' The saved splitter distance is read from the registry; when none is stored, the default is
    ' the splitter width minus 300, passed as a string.
    SplitterMain.SplitterDistance = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "SplitterDistance", CType(SplitterMain.Width - 300, String))

    With cboOrtstyp
      .DisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Ortstypen)
      .ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Ortstypen)
      ' DisplayMember and ValueMember are set both before and after the DataSource is bound, and
      ' then the entry whose value is 0 is selected.
      .DataSource = _App.NetObjects.ComboBoxDatasets.StdDataTable(eComboDatasetTyp.Ortstypen, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, "", "")
      .DisplayMember = _App.NetObjects.ComboBoxDatasets.DisplayMember(eComboDatasetTyp.Ortstypen)
      .ValueMember = _App.NetObjects.ComboBoxDatasets.ValueMember(eComboDatasetTyp.Ortstypen)
      .SelectedValue = 0
    End With

    ' Each buffer item holds its distance in metres as a string value. "0" is the default here and
    ' is also the value Reset restores.
    With cboBuffer
      .Clear()
      .AddItem("0", "kein Puffer", "", Nothing)
      .AddItem("100", "100 m", "", Nothing)
      .AddItem("500", "500 m", "", Nothing)
      .AddItem("1000", "1.000 m", "", Nothing)
      .AddItem("5000", "5.000 m", "", Nothing)
      .AddItem("10000", "10.000 m", "", Nothing)
      .AddItem("20000", "20.000 m", "", Nothing)
      .Value = "0"
    End With

    ' Runs after all controls are configured.
    RefreshDesign()

  End Sub

#End Region


End Class
