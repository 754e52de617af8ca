' Wraps an inner MapViewer control and forwards most of its properties and methods straight to it.
' Some members add their own logic: choosing the layer used for identify, building a layer list
' ordered by overlay position, counting a layer's features, and showing a layer's attribute table.
' Dictionaries keyed by layer key hold per-layer state: GUID lists, file paths, geometries read
' from shape or XML files, captions, sources and colours. Setting Application stores the
' application object and runs InitControl, which hands it to the viewer and the info controls and
' resets the lazily created Beobachtungen and Orte objects.
Option Explicit On
Option Infer Off

Imports System.Collections.Generic
Imports System.ComponentModel

Imports Microsoft.VisualBasic.CompilerServices
Imports System.Windows.Forms

Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class MapView
  Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Konstanten "

#End Region

#Region " Fields "

  Private _Layer_GUID_Daten As New Dictionary(Of String, List(Of String))
  Private _Layer_GUID_Ort As New Dictionary(Of String, List(Of String))
  Private _Layer_ID_GeographicItem As New Dictionary(Of String, List(Of Integer))
  ''' <summary>
  ''' These dictionaries compare keys ignoring case, so two keys that differ only in letter case
  ''' share one entry; the dictionaries declared above and below without a comparer treat them as
  ''' separate keys.
  ''' </summary>
  Private _Layer_Shape_Files As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  Private _Shape_Vorgelesen As New Dictionary(Of String, Standard.GIS.Vektorsatz)(StringComparer.OrdinalIgnoreCase)
  Private _Layer_GeoPackages As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  Private _Layer_XMLGeometrien As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  Private _XML_Vorgelesen As New Dictionary(Of String, Standard.GIS.clsXMLGeometry)(StringComparer.OrdinalIgnoreCase)
  Private _Datei_Zielschluessel As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
  Private _Layer_GUID_Daten_Menge As New Dictionary(Of String, HashSet(Of String))
  Private _Layer_Caption As New Dictionary(Of String, String)
  Private _Layer_Quelle As New Dictionary(Of String, clsKartenQuelle)
  Private _Layer_Zielschluessel As New Dictionary(Of String, String)
  Private _RefreshLaeuft As Boolean = False
  Private _IdentifyLayerKey As String = ""
  Private ReadOnly _Layer_Farbe As New Dictionary(Of String, Tuple(Of Color, Standard.RessourcenFiles.eFundpunkte))

#End Region

#Region " Steuerelemente "

#End Region

#Region " Events "

#End Region

#Region " Properties "

  ''' <summary>
  ''' Gibt oder setzt den LayerKey des Layers für den die Informationen beim identify angezeigt werden sollen.<para />
  ''' Wird kein Layer gefunden wird "" zurückgegeben.
  ''' </summary>
  Public Property IdentifyLayerKey As String
    Get
      ' A key set here for a non-data layer wins; otherwise the overlay with the highest position
      ' is chosen. Example: positions 0, 2 and 1 give the key of the overlay at position 2.
      If Me._IdentifyLayerKey.Trim <> "" Then Return Me._IdentifyLayerKey
      Dim Result As String = ""
      ' Starting at -1 means overlays reporting position -1 are never chosen, so with no
      ' positioned overlays the getter returns "".
      Dim PositionMax As Integer = -1
      Dim Position As Integer = -1
      For Each Layer As NORNERIO.Standard.GIS.clsMapOverlay In Me.MapViewer.Overlays
        Position = Me.MapViewer.OverlayPosition(Layer.LayerKey)
        If Position > PositionMax Then
          PositionMax = Position
          Result = Layer.LayerKey
        End If
      Next
      Return Result
    End Get
    Set(ByVal Value As String)
      ' A data layer is identified through the viewer's IdentifyWMSKey and the local key is
      ' cleared, so afterwards the getter returns the topmost overlay's key rather than Value.
      If Me.IstDatenlayer(Value) Then
        Me.MapViewer.IdentifyWMSKey = Value
        Me._IdentifyLayerKey = ""
      Else
        Me.MapViewer.IdentifyWMSKey = ""
        ' Appending "" turns Nothing into "", so the Trim call in the getter never receives
        ' Nothing.
        Me._IdentifyLayerKey = Value & ""
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gibt die Sichtbarkeit eines Layers aus den Overlaytabellen zurück bzw. setzt sie.
  ''' </summary>
  ''' <param name="Key">Key des Overlays oder Layers</param>
  Default Public Property IsOverlayVisible(ByVal Key As String) As Boolean
    Get
      Return Me.MapViewer.IsOverlayVisible(Key)
    End Get
    Set(value As Boolean)
      Me.MapViewer.IsOverlayVisible(Key) = value
    End Set
  End Property

  Public Property IsShowKachelgrenzen As Boolean
    Get
      Return Me.MapViewer.IsShowKachelgrenzen
    End Get
    Set(ByVal value As Boolean)
      Me.MapViewer.IsShowKachelgrenzen = value
    End Set
  End Property

  ''' <summary>
  ''' Gibt den technischen Namen des raster für die Layerable zurück.
  ''' </summary>
  <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
  Public ReadOnly Property RasterFeaturesName As String
    Get
      Return Me.MapViewer.RasterFeaturesName
    End Get
  End Property

  ''' <summary>
  ''' Gibt an, ob das Raster angezeigt werden soll
  ''' </summary>
  Public Property IsShowRaster As Boolean
    Get
      Return Me.MapViewer.IsShowRaster
    End Get
    Set(ByVal Value As Boolean)
      Me.MapViewer.IsShowRaster = Value
    End Set
  End Property

  Public ReadOnly Property NumLayerFeatures(ByVal LayerKey As String) As Integer
    Get
      Dim Result As Integer = 0
      ' An overlay without geometry content counts as 0.
      If Me.MapViewer.Overlay(LayerKey).Overlay Is Nothing Then Return 0
      ' The count is markers plus line strings plus polygons; for example 3, 2 and 1 give 6.
      Result += Me.MapViewer.Overlay(LayerKey).Overlay.Markierungen.Count
      Result += Me.MapViewer.Overlay(LayerKey).Overlay.Linienzuege.Count
      Result += Me.MapViewer.Overlay(LayerKey).Overlay.Vielecke.Count
      Return Result
    End Get
  End Property

  Public ReadOnly Property MapLayers As BaseClasses.clsMapLayers
    Get
      Dim Result As New BaseClasses.clsMapLayers
      ' The SortedList orders the layers by ascending overlay position, so the returned list
      ' follows the drawing order.
      Dim Sorted As New SortedList(Of Integer, String)
      Dim Position As Integer = 0
      Try
        For Each Overlay As Standard.GIS.clsMapOverlay In Me.MapViewer.Overlays
          Position = Me.MapViewer.OverlayPosition(Overlay.LayerKey)
          ' Overlays with a negative position are left out of the list.
          If Position < 0 Then Continue For
          ' If two overlays report the same position, only the first one met is kept.
          If Sorted.ContainsKey(Position) Then Continue For
          Sorted.Add(Position, Overlay.LayerKey)
        Next
        For Each Position In Sorted.Keys
          Result.AddLayer(Sorted(Position), Me.LayerProperties(Sorted(Position)).Caption)
          Result.Layer(Sorted(Position)).Image = Me.GetLayerImage(Sorted(Position))
          Result.Layer(Sorted(Position)).IsVisible = Me.LayerProperties(Sorted(Position)).IsVisible
        Next
        ' Data layers are appended after all positioned overlays.
        Me.Datenlayer_AnListeHaengen(Result)
      Catch ex As Exception
        ' On any error the failure is logged and the layers added so far are still returned.
        Me._App.AddErrorLog(ex.Message, cRegistryName, "MapView", "MapLayers", 0, 0, "", False)
      End Try
      Return Result
    End Get
  End Property

  Public Property ToolBarVisible() As Boolean
    Get
      Return Me.MapViewer.ToolBarVisible
    End Get
    Set(ByVal value As Boolean)
      Me.MapViewer.ToolBarVisible = value
    End Set
  End Property

  ''' <summary>
  ''' Gibt oder setzt die Sichtbarkeit des Layers.
  ''' </summary>
  Public Property LayerVisible(ByVal LayerKey As String) As Boolean
    Get
      ' Returning Nothing from a Boolean property yields False, so a blank key reads as not
      ' visible.
      If LayerKey.Trim = "" Then Return Nothing
      ' Data layers take their visibility from the viewer's overlay visibility table, while other
      ' layers take it from their overlay object; the setter writes to the same place the getter
      ' reads from.
      If Me.IstDatenlayer(LayerKey) Then Return Me.MapViewer.IsOverlayVisible(LayerKey)
      Return Me.MapViewer.Overlay(LayerKey).IsVisible
    End Get
    Set(ByVal value As Boolean)
      If LayerKey.Trim = "" Then Exit Property
      If Me.IstDatenlayer(LayerKey) Then
        Me.MapViewer.IsOverlayVisible(LayerKey) = value
      Else
        Me.MapViewer.Overlay(LayerKey).IsVisible = value
      End If
    End Set
  End Property

  Public Property IsShowCenterPoints(ByVal LayerKey As String) As Boolean
    Get
      ' A blank key reads as False here too, and the setter ignores it.
      If LayerKey.Trim = "" Then Return Nothing
      Return Me.MapViewer.Overlay(LayerKey).IsShowCenterPoints
    End Get
    Set(ByVal Value As Boolean)
      If LayerKey.Trim = "" Then Exit Property
      Me.MapViewer.Overlay(LayerKey).IsShowCenterPoints = Value
    End Set
  End Property

  Public Property IsLabelFeatures(ByVal LayerKey As String) As Boolean
    Get
      If LayerKey.Trim = "" Then Return Nothing
      Return Me.MapViewer.Overlay(LayerKey).IsLabelFeatures
    End Get
    Set(ByVal value As Boolean)
      If LayerKey.Trim = "" Then Exit Property
      Me.MapViewer.Overlay(LayerKey).IsLabelFeatures = value
    End Set
  End Property

  Public ReadOnly Property LayerProperties(ByVal LayerKey As String) As Standard.GIS.clsMapOverlay
    Get
      ' The overlay object is returned as the viewer supplies it, so changes made to it act on the
      ' displayed layer.
      Return Me.MapViewer.Overlay(LayerKey)
    End Get
  End Property

  ''' <summary>
  ''' Knüpft bei Bedarf die Verbindung zur Datenbank
  ''' </summary>
  Private ReadOnly Property Beobachtungen As BaseClasses.clsBeobachtungen
    Get
      ' The object is created on first access with the current application; because InitControl
      ' resets the field, the next access after a new Application rebuilds it.
      If Me._Beobachtungen Is Nothing Then Me._Beobachtungen = New BaseClasses.clsBeobachtungen(Me._App)
      Return Me._Beobachtungen
    End Get
  End Property

  Private ReadOnly Property Orte As BaseClasses.clsOrte
    Get
      ' Same lazy creation as Beobachtungen, also reset by InitControl.
      If Me._Orte Is Nothing Then Me._Orte = New BaseClasses.clsOrte(Me._App)
      Return Me._Orte
    End Get
  End Property

  Public Property Application As BaseClasses.clsApplication
    Get
      Return Me._App
    End Get
    Set(value As BaseClasses.clsApplication)
      ' Assigning Nothing is ignored, so the previous application stays and the control is not
      ' initialised again.
      If value Is Nothing Then Exit Property
      Me._App = value
      Me.InitControl()
    End Set
  End Property

  Public Property MapFunction As NORNERIO.Standard.GIS.MapViewer.eMapFunction
    Get
      Return Me.MapViewer.MapFunction
    End Get
    Set(value As NORNERIO.Standard.GIS.MapViewer.eMapFunction)
      Me.MapViewer.MapFunction = value
    End Set
  End Property

  Public ReadOnly Property MapProvider As Standard.WebTile.Provider.WebTileProvider
    Get
      Return Me.MapViewer.MapProvider
    End Get
  End Property

#End Region

#Region " Konstruktoren "

  ''' <summary>
  ''' The designer components must exist before the drop target is set up and the panels are
  ''' configured.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    Me.InitializeComponent()

    'Kartenlayer über Drag&Drop einlesen
    Me.DropZiel_Einrichten(MapViewer)
    ' Both split containers start with their first panel hidden.
    Me.SetPanel1Visible(Me.SplitContainerInfos, False)
    Me.SetPanel1Visible(Me.SplitContainerOrtssuche, False)
    ' The four info controls share one area: each fills it and all start hidden, so at most the
    ' one made visible is seen.
    Me.Daten_Info.Dock = DockStyle.Fill
    Me.Ort_Info.Dock = DockStyle.Fill
    Me.Shape_Info.Dock = DockStyle.Fill
    Me.Punkt_Info.Dock = DockStyle.Fill
    Me.Daten_Info.Visible = False
    Me.Ort_Info.Visible = False
    Me.Shape_Info.Visible = False
    Me.Punkt_Info.Visible = False
  End Sub

  Public Sub InitControl()
    ' Clearing these forces Beobachtungen and Orte to be recreated with the new application on
    ' their next access.
    Me._Beobachtungen = Nothing
    Me._Orte = Nothing
    Me.Daten_Info.Application = Me._App
    Me.Ort_Info.Application = Me._App
    Me.Shape_Info.Application = Me._App
    Me.Punkt_Info.Application = Me._App
    ' The viewer receives the application together with cRegistryName, the same name used when
    ' errors are logged in MapLayers.
    Me.MapViewer.SetApplication(Me._App, cRegistryName)
    ' The viewer's placeholder image for a missing map is switched off.
    Me.MapViewer.IsShowNoMapImage = False
    Me.SearchPlaces.Application = Me._App

    'Kontextmenü vorbereiten
    Me.Create_ContextMenu()
  End Sub

#End Region

#Region " Funktionen "

  Public Sub RefreshWMTSProvider()
    Me.MapViewer.RefreshWMTSProvider()
  End Sub

  Public Sub RefreshWMSServices()
    Me.MapViewer.RefreshWMSServices()
  End Sub

  Public Sub SavePicture()
    Me.MapViewer.SavePicture()
  End Sub

  Public Sub ZoomToGeometries()
    Me.MapViewer.ZoomToGeometries()
  End Sub

  Public Sub ZoomToLayer(ByVal LayerKey As String)
    Me.MapViewer.ZoomToLayer(LayerKey)
  End Sub

  Public Sub ShowTable(ByVal LayerKey As String)
    ' The layer's attribute data comes from the viewer; a missing table and a table without rows
    ' are treated the same way.
    Dim Data As System.Data.DataTable = Me.MapViewer.GetLayerDataTable(LayerKey)
    If Data Is Nothing OrElse Data.Rows.Count = 0 Then
      ' Instead of an empty grid, the user gets an information dialog and no form opens.
      Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me, "Keine Sachdaten", "Dieser Layer hat keine Sachdaten, die sich als Tabelle anzeigen lassen.", Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
    Else
      Dim Form As New Standard.Components.Forms.DevEx.frmShowTable
      With Form
        .Text = "Attributtabelle"
        .Heading = Me.MapViewer.Overlay(LayerKey).Caption
        .ShowInTaskbar = False
        ' The form is owned by the application's main window and is shown modelessly, so several
        ' attribute tables can stay open alongside the map.
        .Owner = Me.Application.System.MainWindow
        ' The grid takes its item size and font from the application's view settings.
        .GridGroupingEx.ListItemSize = Me._App.Optionen.ViewSettings.ListItemSize
        .GridGroupingEx.ListItemFont = Me._App.Optionen.ViewSettings.ListItemFont
        .GridGroupingEx.SetDataSource(Data, True, True)
      End With
      ' The row count is passed to the form before it is shown.
      Form.AnzahlAnzeigen(Data.Rows.Count)
      Form.Show()
    End If
  End Sub

  Public Sub ZoomToProviderExtent()
    Me.MapViewer.ZoomToProviderExtent()
  End Sub

#End Region

End Class
