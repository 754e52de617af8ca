' Wraps one named map layer. It turns NetTopologySuite geometries and bare coordinates into map
' objects on two Kartenebene layers, keeps a running bounding box, and holds the display settings
' that are later pushed onto those objects. AddGeometrie and AddPoint create polygons, polylines
' and markers hidden; RefreshOverlay then applies colors, widths, fill, marker image and hit
' testing, and makes them visible. Each setter that changes the look raises a shared refresh flag,
' which RefreshOverlay clears, so a caller can poll MustRefresh to decide when to redraw. Point
' features live on the main layer, while lines and polygons also get a center marker on the second
' layer.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.Design
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.WebTile.Steuerung
Imports NetTopologySuite
Imports NetTopologySuite.Geometries

''' <summary>
''' Settings are plain fields behind attributed properties so they can be edited in a property grid;
''' members marked Browsable(False) stay hidden there.
''' </summary>
Public Class clsMapOverlay

    Private Const cProj4WGS As String = "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs"

#Region "Properties"

    ''' <summary>
    ''' Helper objects are created lazily through the private properties below, so an overlay that
    ''' never computes centers or loads resource icons never creates them.
    ''' </summary>
    Private _Func As clsFunctions = Nothing
    Private _Factory As clsGeometryFactory = Nothing
    Private _RessourcenFiles As clsRessourcen = Nothing

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property Factory As GeometryFactory
        Get
            ' Created on first access and reused afterwards, so every caller gets the factory held
            ' by the same wrapper instance.
            If _Factory Is Nothing Then _Factory = New clsGeometryFactory()
            Return _Factory.Factory
        End Get
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property MustRefresh As Boolean
        Get
            ' True after any change that affects drawing, including construction with a non-empty
            ' key and every Add or Clear call, and False only after RefreshOverlay has finished
            ' its styling pass.
            Return _MustRefresh
        End Get
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Private ReadOnly Property Func As clsFunctions
        Get
            If _Func Is Nothing Then _Func = New clsFunctions
            Return _Func
        End Get
    End Property

    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Private ReadOnly Property RessourcenFiles As clsRessourcen
        Get
            If _RessourcenFiles Is Nothing Then _RessourcenFiles = New clsRessourcen
            Return _RessourcenFiles
        End Get
    End Property

    ''' <summary>
    ''' Display defaults; they apply to point and other layers, while the constructor overrides line
    ''' color and width for line and polygon layers.
    ''' </summary>
    Private _FillColor As Color = Color.Transparent
    Private _LineColor As Color = Color.Black
    Private _LineDashStyle As DashStyle = DashStyle.Solid
    Private _FillBrush As Brush = Nothing
    Private _LineWidth As Integer = 1
    ''' <summary>
    ''' Percentage from 0 to 100, kept in range by the Transparenz setter and turned into an alpha
    ''' value by Alpha.
    ''' </summary>
    Private _Transparenz As Integer = 50
    Private _Marker As NORNERIO.Standard.WebTile.Steuerung.Nadelart = Nadelart.VORDEFINIERT
    Private _ShowToolTips As Boolean = False
    Private _ImageSize As Size = New Size(12, 12)
    Private _IsShowCenterPoints As Boolean = False
    Private _IsLabelFeatures As Boolean = False
    Private _LabelField As String = ""
    Private _LabelFont As Font = Nothing
    Private _LabelColor As Color = Color.FromArgb(32, 32, 32)
    ''' <summary>
    ''' Union of the envelopes of all added geometries and points; Nothing until the first add and
    ''' again after ClearGeometries.
    ''' </summary>
    Private _Extent As Ausdehnung = Nothing
    Private _DrawPolygonFill As Boolean = True
    Private _HitTestEnabled As Boolean = False

    ''' <summary>
    ''' Holds the polygons, polylines and point markers; Nothing when the layer key was blank, which
    ''' most methods check before use.
    ''' </summary>
    Private _Overlay As Kartenebene = Nothing
    ''' <summary>
    ''' Holds one center marker per line or polygon part, carrying the same Tag as the shape, so
    ''' label lookups for non-point layers read from here.
    ''' </summary>
    Private _OverlayCenter As Kartenebene = Nothing
    Private _Caption As String = ""
    Private _LayerKey As String = ""
    Private _FeatureType As Geometrieart = Nothing
    Private _IsVisible As Boolean = True
    Private _IconFundpunkt As eFundpunkte = Nothing
    Private _Icon16 As eIcons16 = Nothing
    Private _IconSize As eFundpunkteSize = eFundpunkteSize.Size_10
    Private _IconVerlauf As Boolean = True
    Private _IconFile As String = ""
    Private _MustRefresh As Boolean = False
    ''' <summary>
    ''' Image supplied through IconImage; this object disposes it in Dispose.
    ''' </summary>
    Private _Image As Image = Nothing
    ''' <summary>
    ''' Bitmap currently assigned to the point markers; replaced and disposed only through
    ''' MarkerBildUebernehmen and MarkerBildFreigeben so no marker keeps pointing at a disposed
    ''' image.
    ''' </summary>
    Private _MarkerBild As Image = Nothing


    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public ReadOnly Property FeatureType As Geometrieart
        Get
            Return _FeatureType
        End Get
    End Property

    ''' <summary>
    ''' Holds the key trimmed and lowercased by the constructor, e.g. " Roads " becomes "roads",
    ''' while Caption keeps the text as passed.
    ''' </summary>
    <Bindable(False)>
    <Browsable(False)>
    <Category("Allgemeine Eigenschaften")>
    <DefaultValue("")>
    <Description("LayerKey")>
    <DesignOnly(False)>
    <DisplayName("Layer-Schlüssel")>
    <[ReadOnly](True)>
    Public ReadOnly Property LayerKey As String
        Get
            Return _LayerKey
        End Get
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Allgemeine Eigenschaften")>
    <DefaultValue("")>
    <Description("Bezeichnung")>
    <DesignOnly(False)>
    <DisplayName("Bezeichnung")>
    <[ReadOnly](False)>
    Public Property Caption As String
        Get
            Return _Caption
        End Get
        Set(value As String)
            _Caption = value
        End Set
    End Property

    ''' <summary>
    ''' Applied to every polygon, polyline and point marker in RefreshOverlay, overriding the
    ''' NimmtTreffer value that points receive when they are added.
    ''' </summary>
    <Bindable(False)>
    <Browsable(False)>
    Public Property IsHitTestEnabled As Boolean
        Get
            Return _HitTestEnabled
        End Get
        Set(value As Boolean)
            _HitTestEnabled = value
        End Set
    End Property

    <Bindable(False)>
    <Browsable(False)>
    Public ReadOnly Property Overlay As Kartenebene
        Get
            Return _Overlay
        End Get
    End Property

    <Bindable(False)>
    <Browsable(False)>
    Public ReadOnly Property OverlayCenter As Kartenebene
        Get
            Return _OverlayCenter
        End Get
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Allgemeine Eigenschaften")>
    <DefaultValue("")>
    <Description("Ausdehnung")>
    <DesignOnly(False)>
    <DisplayName("Ausdehnung")>
    <[ReadOnly](True)>
    Public ReadOnly Property Extent As Ausdehnung
        Get
            Return _Extent
        End Get
    End Property


    ''' <summary>
    ''' Like the other appearance setters, assigning the current value returns early, so the refresh
    ''' flag is raised only on a real change.
    ''' </summary>
    <Bindable(False)>
    <Browsable(True)>
    <Category("Allgemeine Eigenschaften")>
    <DefaultValue("")>
    <Description("Sichtbar")>
    <DesignOnly(False)>
    <DisplayName("Sichtbar")>
    <[ReadOnly](False)>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property IsVisible As Boolean
        Get
            Return _IsVisible
        End Get
        Set(value As Boolean)
            If _IsVisible = value Then
                Exit Property
            End If

            _IsVisible = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Zentrumspunkte anzeigen")>
    <DesignOnly(False)>
    <DisplayName("Zentrumspunkte anzeigen")>
    <[ReadOnly](False)>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property IsShowCenterPoints As Boolean
        Get
            Return _IsShowCenterPoints
        End Get
        Set(value As Boolean)
            If _IsShowCenterPoints = value Then
                Exit Property
            End If

            _IsShowCenterPoints = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Beschriftung anzeigen")>
    <DesignOnly(False)>
    <DisplayName("Beschriftung anzeigen")>
    <[ReadOnly](False)>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property IsLabelFeatures As Boolean
        Get
            Return _IsLabelFeatures
        End Get
        Set(value As Boolean)
            If _IsLabelFeatures = value Then
                Exit Property
            End If

            _IsLabelFeatures = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Beschriftungsfeld")>
    <DesignOnly(False)>
    <DisplayName("Beschriftungsfeld")>
    <[ReadOnly](False)>
    Public Property LabelField As String
        Get
            ' Returns the stored name only if that column exists in the attribute table reached
            ' through the first marker's Tag; otherwise it returns an empty string but keeps the
            ' stored name, so it reappears once matching data is added. Example: stored "Name"
            ' with a table of columns ID and Name yields "Name"; with no markers or a Tag that is
            ' no DataRow it yields "".
            Dim FieldExist = False
            ' Point layers keep their attributes on the main layer's markers; lines and polygons
            ' keep them on the center markers, which is why the other branch reads OverlayCenter.
            Select Case FeatureType
                Case Geometrieart.Punkt, Geometrieart.MultiPunkt
                    If Overlay IsNot Nothing Then
                        If Overlay.Markierungen.Count > 0 Then
                            If Overlay.Markierungen(0).Tag IsNot Nothing Then
                                If TypeOf (Overlay.Markierungen(0).Tag) Is DataRow Then
                                    ' Only the first marker is inspected, so all markers of the
                                    ' layer are expected to share one DataTable.
                                    If CType(Overlay.Markierungen(0).Tag, DataRow).Table.Columns.Contains(_LabelField) Then
                                        FieldExist = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                Case Else
                    If OverlayCenter IsNot Nothing Then
                        If OverlayCenter.Markierungen.Count > 0 Then
                            If OverlayCenter.Markierungen(0).Tag IsNot Nothing Then
                                If TypeOf (OverlayCenter.Markierungen(0).Tag) Is DataRow Then
                                    If CType(OverlayCenter.Markierungen(0).Tag, DataRow).Table.Columns.Contains(_LabelField) Then
                                        FieldExist = True
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
            If Not FieldExist Then Return ""
            Return _LabelField
        End Get
        Set(value As String)
            If _LabelField = value Then
                Exit Property
            End If

            _LabelField = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Beschriftungsschrift")>
    <DesignOnly(False)>
    <DisplayName("Beschriftungsschrift")>
    <[ReadOnly](False)>
    Public Property LabelFont As Font
        Get
            ' Created lazily as 9 point bold Segoe UI, so the getter does not return Nothing
            ' before Dispose.
            If _LabelFont Is Nothing Then
                _LabelFont = New Font("Segoe UI", 9.0F, FontStyle.Bold, GraphicsUnit.Point)
            End If

            Return _LabelFont
        End Get
        Set(value As Font)
            ' Nothing is ignored rather than clearing the font.
            If value Is Nothing Then
                Exit Property
            End If

            ' Reading through the getter guarantees _LabelFont exists before the comparison and
            ' before the Dispose below. Fonts matching in name, point size and style count as
            ' equal even if they were built with another GraphicsUnit.
            With LabelFont
                If .Name = value.Name AndAlso
               .SizeInPoints = value.SizeInPoints AndAlso
               .Style = value.Style Then
                    Exit Property
                End If
            End With

            ' The old font is disposed and a new one built from the passed values, so this object
            ' owns its font and the caller may dispose the one it passed.
            _LabelFont.Dispose()
            Me._LabelFont = New Font(value.Name, value.SizeInPoints, value.Style, GraphicsUnit.Point)
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Beschriftungsfarbe")>
    <DesignOnly(False)>
    <DisplayName("Beschriftungsfarbe")>
    <[ReadOnly](False)>
    Public Property LabelColor As Color
        Get
            Return _LabelColor
        End Get
        Set(value As Color)
            ' Comparing ARGB values treats a named color and an identical ARGB color, such as
            ' Color.Red and FromArgb(255, 255, 0, 0), as unchanged.
            If _LabelColor.ToArgb = value.ToArgb Then
                Exit Property
            End If

            _LabelColor = value
        End Set
    End Property

    <Bindable(False)>
    <Browsable(False)>
    Public ReadOnly Property LabelDataFields As List(Of String)
        Get
            ' Lists the columns worth offering as label fields: trimmed, non-empty names, each
            ' once, and only if at least one row holds a non-blank value. Returns an empty list
            ' when no attribute table can be found.
            Dim Ergebnis As New List(Of String)

            Dim Tabelle = Sachdatentabelle()
            If Tabelle Is Nothing Then Return Ergebnis

            For Each Spalte As DataColumn In Tabelle.Columns
                Dim ColumnName = Spalte.ColumnName.Trim
                If ColumnName = "" Then
                    Continue For
                End If

                ' Two columns whose names differ only by surrounding spaces trim to the same text;
                ' only the first of them that has content is listed.
                If Ergebnis.Contains(ColumnName) Then Continue For

                If Not HatInhalt(Tabelle, Spalte) Then Continue For

                Ergebnis.Add(ColumnName)
            Next

            Return Ergebnis
        End Get
    End Property
    ''' <summary>
    ''' Finds the DataTable behind the layer through the Tag of the first marker on the layer that
    ''' carries attributes for this feature type. Returns Nothing when there is no layer, no marker,
    ''' or a Tag that is no DataRow.
    ''' </summary>
    Private Function Sachdatentabelle() As DataTable
        Dim Layer As Kartenebene
        Select Case FeatureType
            Case Geometrieart.Punkt, Geometrieart.MultiPunkt
                Layer = Overlay
            Case Else
                Layer = OverlayCenter
        End Select

        If Layer Is Nothing OrElse Layer.Markierungen.Count = 0 Then Return Nothing
        Dim Row = TryCast(Layer.Markierungen(0).Tag, DataRow)
        If Row Is Nothing Then Return Nothing

        Return Row.Table
    End Function
    ''' <summary>
    ''' Scans rows until the first value that is neither Nothing nor DBNull nor blank after ToString
    ''' and Trim; an empty table or a column of only blanks returns False. In the worst case every
    ''' row of the column is read.
    ''' </summary>
    Private Function HatInhalt(Tabelle As DataTable, Spalte As DataColumn) As Boolean
        If Tabelle Is Nothing OrElse Spalte Is Nothing Then Return False

        ' The ordinal is read once so each row is indexed by position rather than by name lookup.
        Dim Spalten_No = Spalte.Ordinal

        For Each Zeile As DataRow In Tabelle.Rows
            Dim InhaltObjekt = Zeile(Spalten_No)

            If InhaltObjekt Is Nothing OrElse
               InhaltObjekt Is DBNull.Value Then
                Continue For
            End If
            Dim Inhalt = InhaltObjekt.ToString.Trim
            If Inhalt = "" Then
                Continue For
            End If
            Return True
        Next

        Return False
    End Function
    ''' <summary>
    ''' Assignments that fail the checks below are dropped silently, leaving the previous file in
    ''' place.
    ''' </summary>
    <Category("Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <Editor(GetType(FileNameEditor), GetType(UITypeEditor))>
    <DisplayName("Icon-Bilddatei")>
    <Description("Bilddatei für das Punktsymbol")>
    Public Property IconFile As String
        Get
            Return _IconFile
        End Get
        Set(value As String)

            If value = _IconFile Then Exit Property

            ' A blank value is accepted and clears the file, so Image falls back to the resource
            ' icons.
            If Not value.Trim = "" Then
                If Not System.IO.File.Exists(value) Then Exit Property

                ' The extension is lowercased, so "Symbol.PNG" is accepted; extensions outside the
                ' list, for example ".jpeg", are rejected.
                Dim ext = System.IO.Path.GetExtension(value).Trim.ToLower
                If ext = ".ico" OrElse
               ext = ".gif" OrElse
               ext = ".jpg" OrElse
               ext = ".png" OrElse
               ext = ".tif" OrElse
               ext = ".bmp" Then
                Else
                    Exit Property
                End If

            End If

            _IconFile = value
            _MustRefresh = True


        End Set
    End Property

    ''' <summary>
    ''' Only one of the conditions for filling: RefreshOverlay also requires its own DrawPolygonFill
    ''' argument and a transparency below 100.
    ''' </summary>
    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Ausgefüllt")>
    <DesignOnly(False)>
    <DisplayName("Ausgefüllt")>
    <[ReadOnly](False)>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property DrawPolygonFill As Boolean
        Get
            Return _DrawPolygonFill
        End Get
        Set(value As Boolean)
            If _DrawPolygonFill = value Then
                Exit Property
            End If

            _DrawPolygonFill = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Used as the marker type only when no marker image is available in RefreshOverlay.
    ''' </summary>
    <Bindable(False)>
    <Browsable(False)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Markertyp")>
    <DesignOnly(False)>
    <DisplayName("Markertyp")>
    <[ReadOnly](False)>
    Public Property Marker As NORNERIO.Standard.WebTile.Steuerung.Nadelart
        Get
            Return _Marker
        End Get
        Set(value As NORNERIO.Standard.WebTile.Steuerung.Nadelart)
            If _Marker = value Then
                Exit Property
            End If

            _Marker = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Linienstärke")>
    <DesignOnly(False)>
    <DisplayName("Linienstärke")>
    <[ReadOnly](False)>
    Public Property LineWidth As Integer
        Get
            Return _LineWidth
        End Get
        Set(value As Integer)
            If _LineWidth = value Then
                Exit Property
            End If

            _LineWidth = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Values outside 0 to 100 are clamped before the change check, e.g. -5 becomes 0 and 150
    ''' becomes 100.
    ''' </summary>
    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Transparenz (in Prozent)")>
    <DesignOnly(False)>
    <DisplayName("Transparenz")>
    <[ReadOnly](False)>
    Public Property Transparenz As Integer
        Get
            Return _Transparenz
        End Get
        Set(value As Integer)
            If value < 0 Then
                value = 0
            End If

            If value > 100 Then
                value = 100
            End If

            If _Transparenz = value Then
                Exit Property
            End If

            _Transparenz = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Linienfarbe")>
    <DesignOnly(False)>
    <DisplayName("Linienfarbe")>
    <[ReadOnly](False)>
    Public Property LineColor As Color
        Get
            Return _LineColor
        End Get
        Set(value As Color)
            If _LineColor.ToArgb = value.ToArgb Then
                Exit Property
            End If

            _LineColor = value

            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Linientyp")>
    <DesignOnly(False)>
    <DisplayName("Linientyp")>
    <[ReadOnly](False)>
    <TypeConverter(GetType(LinientypConverter))>
    Public Property LineDashStyle As DashStyle
        Get
            Return _LineDashStyle
        End Get
        Set(value As DashStyle)
            If _LineDashStyle = value Then
                Exit Property
            End If

            _LineDashStyle = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' This setter has no change check, so every assignment raises the refresh flag. When set,
    ''' RefreshOverlay fills polygons with it instead of FillColor.
    ''' </summary>
    <Bindable(False)>
    <Browsable(False)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Fülltyp")>
    <DesignOnly(False)>
    <DisplayName("Fülltyp")>
    <[ReadOnly](False)>
    Public Property FillBrush As Brush
        Get
            Return _FillBrush
        End Get
        Set(value As Brush)
            _FillBrush = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Only the RGB part matters for drawing; RefreshOverlay replaces the alpha with the value
    ''' derived from Transparenz.
    ''' </summary>
    <Bindable(False)>
    <Browsable(True)>
    <Category("Darstellung")>
    <DefaultValue("")>
    <Description("Füllfarbe")>
    <DesignOnly(False)>
    <DisplayName("Füllfarbe")>
    <[ReadOnly](False)>
    Public Property FillColor As Color
        Get
            Return _FillColor
        End Get
        Set(value As Color)
            If _FillColor.ToArgb = value.ToArgb Then
                Exit Property
            End If

            _FillColor = value

            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Passed to the resource lookup only in the IconFundpunkt branch of Image.
    ''' </summary>
    <Category("Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Icon-Verlauf")>
    <Description("Icon-Verlauf")>
    <TypeConverter(GetType(BooleanDescConverter))>
    Public Property IconVerlauf As Boolean
        Get
            Return _IconVerlauf
        End Get
        Set(value As Boolean)
            If _IconVerlauf = value Then
                Exit Property
            End If

            _IconVerlauf = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Mapped to a pixel edge length in Image, e.g. Size_24 gives a 24 by 24 bitmap.
    ''' </summary>
    <Category("Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Icon-Größe")>
    <Description("Icon-Größe")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property IconSize As eFundpunkteSize
        Get
            Return _IconSize
        End Get
        Set(value As eFundpunkteSize)
            If _IconSize = value Then
                Exit Property
            End If

            _IconSize = value
            _MustRefresh = True
        End Set
    End Property


    <Category("Darstellung")>
    <Browsable(True)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <DisplayName("Icon-Farbe")>
    <Description("Icon-Farbe")>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property IconFundpunkt As eFundpunkte
        Get
            Return _IconFundpunkt
        End Get
        Set(value As eFundpunkte)
            If _IconFundpunkt = value Then
                Exit Property
            End If

            _IconFundpunkt = value
            _MustRefresh = True
        End Set
    End Property

    ''' <summary>
    ''' Takes precedence over IconFundpunkt in Image but yields to IconImage and IconFile; zero
    ''' means no icon.
    ''' </summary>
    <Category("Darstellung")>
    <Browsable(False)>
    <[ReadOnly](False)>
    <Bindable(False)>
    <DefaultValue("")>
    <DesignOnly(False)>
    <TypeConverter(GetType(EnumDescConverter))>
    Public Property Icon As eIcons16
        Get
            Return _Icon16
        End Get
        Set(value As eIcons16)
            If _Icon16 = value Then
                Exit Property
            End If

            _Icon16 = value
            _MustRefresh = True
        End Set
    End Property

    <Bindable(False)>
    <Browsable(False)>
    Private ReadOnly Property Alpha As Integer
        Get
            ' Inverts the transparency percentage into a 0 to 255 alpha: 0 % gives 255 (opaque)
            ' and 100 % gives 0. For 50 % the result is 255 - CInt(127.5) = 255 - 128 = 127,
            ' because CInt rounds halves to even.
            Return 255 - CInt(255 * (Transparenz / 100))
        End Get
    End Property

    <Bindable(False)>
    <Browsable(False)>
    Public ReadOnly Property Image As Image
        Get
            ' Resolves the marker image in a fixed order: IconImage, then an existing IconFile,
            ' then Icon from the resources, then IconFundpunkt, otherwise Nothing. The first two
            ' branches return a new bitmap scaled to the IconSize edge length on every call, and
            ' the caller must dispose it or hand it on.
            If _Image IsNot Nothing Then
                Dim Size As Integer
                Select Case IconSize
                    Case eFundpunkteSize.Size_8
                        Size = 8
                    Case eFundpunkteSize.Size_10
                        Size = 10
                    Case eFundpunkteSize.Size_12
                        Size = 12
                    Case eFundpunkteSize.Size_14
                        Size = 14
                    Case eFundpunkteSize.Size_16
                        Size = 16
                    Case eFundpunkteSize.Size_18
                        Size = 18
                    Case eFundpunkteSize.Size_20
                        Size = 20
                    Case eFundpunkteSize.Size_24
                        Size = 24
                    Case eFundpunkteSize.Size_28
                        Size = 28
                    Case eFundpunkteSize.Size_32
                        Size = 32
                    Case eFundpunkteSize.Size_36
                        Size = 36
                End Select


                ' Drawing onto a new bitmap both scales the image and separates the result from
                ' _Image, so disposing the returned bitmap leaves the stored image intact.
                Dim ImageCopy As Bitmap = New Bitmap(Size, Size)
                Using Graphic As Graphics = Graphics.FromImage(ImageCopy)
                    Graphic.InterpolationMode = InterpolationMode.HighQualityBicubic
                    Graphic.DrawImage(_Image, 0, 0, Size, Size)
                End Using
                Return ImageCopy

            Else
                If System.IO.File.Exists(IconFile) Then

                    ' The loaded file image is disposed in the Finally block after copying, which
                    ' releases the file whether or not scaling succeeds.
                    Dim Bild = System.Drawing.Image.FromFile(IconFile, True)
                    Try
                        Dim Size As Integer
                        Select Case IconSize
                            Case eFundpunkteSize.Size_8
                                Size = 8
                            Case eFundpunkteSize.Size_10
                                Size = 10
                            Case eFundpunkteSize.Size_12
                                Size = 12
                            Case eFundpunkteSize.Size_14
                                Size = 14
                            Case eFundpunkteSize.Size_16
                                Size = 16
                            Case eFundpunkteSize.Size_18
                                Size = 18
                            Case eFundpunkteSize.Size_20
                                Size = 20
                            Case eFundpunkteSize.Size_24
                                Size = 24
                            Case eFundpunkteSize.Size_28
                                Size = 28
                            Case eFundpunkteSize.Size_32
                                Size = 32
                            Case eFundpunkteSize.Size_36
                                Size = 36
                        End Select


                        Dim ImageCopy As Bitmap = New Bitmap(Size, Size)
                        Using Graphic As Graphics = Graphics.FromImage(ImageCopy)
                            Graphic.InterpolationMode = InterpolationMode.HighQualityBicubic
                            Graphic.DrawImage(Bild, 0, 0, Size, Size)
                        End Using

                        Return ImageCopy
                    Finally
                        Bild.Dispose()
                    End Try
                Else
                    If Icon > 0 Then
                        Dim Size As Integer
                        Select Case IconSize
                            Case eFundpunkteSize.Size_8
                                Size = 8
                            Case eFundpunkteSize.Size_10
                                Size = 10
                            Case eFundpunkteSize.Size_12
                                Size = 12
                            Case eFundpunkteSize.Size_14
                                Size = 14
                            Case eFundpunkteSize.Size_16
                                Size = 16
                            Case eFundpunkteSize.Size_18
                                Size = 18
                            Case eFundpunkteSize.Size_20
                                Size = 20
                            Case eFundpunkteSize.Size_24
                                Size = 24
                            Case eFundpunkteSize.Size_28
                                Size = 28
                            Case eFundpunkteSize.Size_32
                                Size = 32
                            Case eFundpunkteSize.Size_36
                                Size = 36
                        End Select
                        ' Resource icons are requested at the same pixel edge length computed
                        ' above.
                        Return RessourcenFiles.GetImage(Icon, Size, Size)
                    Else
                        If IconFundpunkt > 0 Then
                            ' This branch passes the size enum itself and the gradient flag
                            ' instead of a pixel count.
                            Return RessourcenFiles.GetImage(IconFundpunkt, IconSize, IconVerlauf)
                        Else
                            Return Nothing
                        End If
                    End If


                End If
            End If
        End Get
    End Property


    ''' <summary>
    ''' Stores the reference as given, so this object takes ownership and disposes it in Dispose;
    ''' SetProperties passes a clone for that reason.
    ''' </summary>
    <Bindable(False)>
    <Browsable(False)>
    Public Property IconImage As Image
        Get
            Return _Image
        End Get
        Set(value As Image)
            _Image = value
            _MustRefresh = True
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A blank key leaves both layers Nothing and the refresh flag False. The result is an overlay
    ''' whose Add methods only extend the extent and whose refresh does nothing.
    ''' </summary>
    Public Sub New(LayerKey As String, FeatureType As Geometrieart)
        _LayerKey = LayerKey.Trim.ToLower
        _Caption = LayerKey
        _FeatureType = FeatureType
        If LayerKey.Trim = "" Then Exit Sub

        _MustRefresh = True

        ' The center layer name is the key plus "_CENTERS", e.g. "Roads" gives "Roads_CENTERS";
        ' both names use the untrimmed key as passed.
        _Overlay = New Kartenebene(LayerKey)
        _OverlayCenter = New Kartenebene(LayerKey & "_CENTERS")
        _Overlay.Name = LayerKey
        _OverlayCenter.Name = LayerKey & "_CENTERS"

        ' Line layers default to 3 px blue and polygon layers to 2 px red; point layers keep the
        ' field defaults of 1 px black.
        Select Case FeatureType
            Case Geometrieart.Linie
                _LineColor = Color.Blue
                _LineWidth = 3
            Case Geometrieart.Flaeche
                _LineColor = Color.Red
                _LineWidth = 2
        End Select
    End Sub

    ''' <summary>
    ''' Copies appearance settings from another overlay through the public setters, so each value
    ''' passes the same change checks and validation, and an IconFile that no longer exists is
    ''' ignored. Dash style, fill brush, transparency, label field, labeling flag, icon and hit
    ''' testing are not copied.
    ''' </summary>
    Public Function SetProperties(oOverlay As clsMapOverlay) As Boolean
        Caption = oOverlay.Caption
        DrawPolygonFill = oOverlay.DrawPolygonFill
        FillColor = oOverlay.FillColor
        IconFundpunkt = oOverlay.IconFundpunkt
        IconSize = oOverlay.IconSize
        IconVerlauf = oOverlay.IconVerlauf
        ' A clone is taken because each overlay disposes its own IconImage; sharing the instance
        ' would let disposing one overlay break the other's image.
        IconImage = If(oOverlay.IconImage Is Nothing, Nothing, DirectCast(oOverlay.IconImage.Clone(), Image))
        IconFile = oOverlay.IconFile
        IsShowCenterPoints = oOverlay.IsShowCenterPoints
        IsVisible = oOverlay.IsVisible
        LabelColor = oOverlay.LabelColor
        LabelFont = oOverlay.LabelFont
        LineColor = oOverlay.LineColor
        LineWidth = oOverlay.LineWidth
        Marker = oOverlay.Marker
    End Function
    ''' <summary>
    ''' Makes the next poll of MustRefresh report a pending redraw without changing any setting.
    ''' </summary>
    Public Sub Invalidate()
        _MustRefresh = True
    End Sub

    ''' <summary>
    ''' Marker images are released first, while _Overlay is still set, so markers are detached from
    ''' the bitmap before it is disposed; the layers are emptied afterwards.
    ''' </summary>
    Public Sub Dispose()
        MarkerBildFreigeben()
        If _Overlay IsNot Nothing Then
            _Overlay.Leere()
            _Overlay = Nothing
        End If

        If _OverlayCenter IsNot Nothing Then
            _OverlayCenter.Leere()
            _OverlayCenter = Nothing
        End If


        If _Image IsNot Nothing Then
            _Image.Dispose()
            _Image = Nothing
        End If

        If _LabelFont IsNot Nothing Then
            _LabelFont.Dispose()
            _LabelFont = Nothing
        End If

        If _Extent IsNot Nothing Then _Extent = Nothing
    End Sub

    ''' <summary>
    ''' Adds one hidden point marker from longitude x and latitude y, which becomes visible in the
    ''' next RefreshOverlay. Returns False for the exact origin (0, 0), which is treated as no
    ''' position, or on any exception.
    ''' </summary>
    Public Function AddPoint(x As Double, y As Double, Optional Tag As Object = Nothing, Optional ToolTipText As String = "") As Boolean
        Try
            If x = 0 And y = 0 Then
                Return False
            End If

            ' A point extends the extent as a zero-size box, e.g. (7.1, 50.7) gives the box from
            ' 7.1/50.7 to 7.1/50.7.
            If _Extent Is Nothing Then
                _Extent = New Ausdehnung(x, y, x, y)
            Else
                _Extent.Erweitere(New Ausdehnung(x, y, x, y))
            End If

            If Overlay IsNot Nothing Then
                Dim oMarker As Markierung
                ' PunktLatLng takes latitude first, hence y before x. The VORDEFINIERT_PUNKT type
                ' lasts only until RefreshOverlay, which sets either an image or the Marker type.
                oMarker = New Markierung(New PunktLatLng(y, x)) With {
                    .Art = Nadelart.VORDEFINIERT_PUNKT,
                    .HinweisZeigen = HinweisArt.MouseOver,
                    .Hinweis = ToolTipText,
                    .Tag = Tag,
                    .IstSichtbar = False
                }
                Overlay.Markierungen.Add(oMarker)
            End If

            _MustRefresh = True
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Empties both layers and resets the extent so the next add starts a new bounding box; the
    ''' display settings are kept.
    ''' </summary>
    Public Sub ClearGeometries()
        Overlay.Vielecke.Clear()


        Overlay.Linienzuege.Clear()

        Overlay.Markierungen.Clear()
        OverlayCenter.Markierungen.Clear()

        _Extent = Nothing

        _MustRefresh = True
    End Sub
    ''' <summary>
    ''' Converts one geometry into hidden map objects and returns True, even for geometry types it
    ''' does not draw, which only widen the extent. Each coordinate becomes a PunktLatLng with Y as
    ''' latitude and X as longitude. Multi geometries are split into one object per part, all
    ''' sharing Tag and Name. An exception returns False, but parts added before the failure stay on
    ''' the layers.
    ''' </summary>
    Public Function AddGeometrie(Geometry As Geometry, Optional Tag As Object = Nothing, Optional Name As String = "") As Boolean
        Try
            If Geometry Is Nothing Then
                Return False
            End If

            ' The extent grows with the envelope before conversion, so it includes the geometry
            ' even if a later step fails.
            If _Extent Is Nothing Then
                _Extent = New Ausdehnung(Geometry.EnvelopeInternal)
            Else
                _Extent.Erweitere(New Ausdehnung(Geometry.EnvelopeInternal))
            End If

            Dim Punkte As List(Of PunktLatLng)
            If TypeOf (Geometry) Is Polygon Then
                Dim oPolygon As Polygon = Geometry

                ' The Tag is also stored as UserData on the passed geometry, so the caller's
                ' object is modified.
                oPolygon.UserData = Tag

                ' Without holes, the polygon's coordinates are exactly its exterior ring and can
                ' be used directly.
                If oPolygon.Holes.Length = 0 Then
                    'Vieleck ohne Löcher

                    Punkte = (From e As Coordinate In oPolygon.Coordinates
                              Select New PunktLatLng(e.Y, e.X)).ToList

                    Dim oVieleck = New Vieleck(Punkte) With {
                        .Tag = Tag,
                            .Name = Name,
                            .IstSichtbar = False
                        }
                    If Overlay IsNot Nothing Then
                        Overlay.Vielecke.Add(oVieleck)
                    End If
                Else
                    ' With holes, the outer ring forms the Vieleck and each interior ring is added
                    ' to Loecher as its own list.
                    Punkte = (From e As Coordinate In oPolygon.ExteriorRing.Coordinates
                              Select New PunktLatLng(e.Y, e.X)).ToList

                    Dim oVieleck = New Vieleck(Punkte)

                    For i As Integer = 0 To oPolygon.Holes.Length - 1
                        Punkte.Clear()
                        'Löcher
                        Punkte = (From e As Coordinate In CType(oPolygon.Holes(i), LineString).Coordinates
                                  Select New PunktLatLng(e.Y, e.X)).ToList
                        ' The New List call stores a separate list for each hole.
                        oVieleck.Loecher.Add(New List(Of PunktLatLng)(Punkte))
                    Next

                    oVieleck.Tag = Tag
                    oVieleck.Name = Name
                    oVieleck.IstSichtbar = False
                    If Overlay IsNot Nothing Then
                        Overlay.Vielecke.Add(oVieleck)
                    End If
                End If

                ' Each polygon also gets a small center marker on the center layer, with the same
                ' Tag and the Name as tooltip, so labels and center display work per polygon.
                Dim oCenterPoint As Coordinate = Func.GetCenterPoint(oPolygon)
                Dim oMarker = New Markierung(New PunktLatLng(oCenterPoint.Y, oCenterPoint.X)) With {
                    .Art = Nadelart.VORDEFINIERT_KLEIN,
                    .HinweisZeigen = HinweisArt.MouseOver,
                    .Hinweis = Name,
                    .Tag = Tag
                }
                If OverlayCenter IsNot Nothing Then
                    OverlayCenter.Markierungen.Add(oMarker)
                End If

            ElseIf TypeOf (Geometry) Is MultiPolygon Then
                Dim oMultiPolygon As MultiPolygon = Geometry
                ' Each part of a multipolygon is handled like a single polygon and gets its own
                ' shape and center marker.
                For MP As Integer = 0 To oMultiPolygon.NumGeometries - 1
                    Dim oPolygon As Polygon = oMultiPolygon.Geometries(MP)

                    oPolygon.UserData = Tag

                    If oPolygon.Holes.Length = 0 Then
                        'Vieleck ohne Löcher

                        Punkte = (From e As Coordinate In oPolygon.Coordinates
                                  Select New PunktLatLng(e.Y, e.X)).ToList

                        Dim oVieleck = New Vieleck(Punkte) With {
                        .Tag = Tag,
                            .Name = Name,
                            .IstSichtbar = False
                        }
                        If Overlay IsNot Nothing Then
                            Overlay.Vielecke.Add(oVieleck)
                        End If
                    Else
                        Punkte = (From e As Coordinate In oPolygon.ExteriorRing.Coordinates
                                  Select New PunktLatLng(e.Y, e.X)).ToList

                        Dim oVieleck = New Vieleck(Punkte)

                        For i As Integer = 0 To oPolygon.Holes.Length - 1
                            'Löcher
                            Punkte.Clear()

                            Punkte = (From e As Coordinate In CType(oPolygon.Holes(i), LineString).Coordinates
                                      Select New PunktLatLng(e.Y, e.X)).ToList
                            oVieleck.Loecher.Add(New List(Of PunktLatLng)(Punkte))
                        Next

                        oVieleck.Tag = Tag
                        oVieleck.Name = Name
                        oVieleck.IstSichtbar = False
                        If Overlay IsNot Nothing Then
                            Overlay.Vielecke.Add(oVieleck)
                        End If
                    End If

                    Dim oCenterPoint As Coordinate = Func.GetCenterPoint(oPolygon)
                    Dim oMarker = New Markierung(New PunktLatLng(oCenterPoint.Y, oCenterPoint.X)) With {
                        .Art = Nadelart.VORDEFINIERT_KLEIN,
                        .HinweisZeigen = HinweisArt.MouseOver,
                        .Hinweis = Name,
                        .Tag = Tag
                    }
                    If OverlayCenter IsNot Nothing Then
                        OverlayCenter.Markierungen.Add(oMarker)
                    End If
                Next
            ElseIf TypeOf (Geometry) Is LineString Then
                ' Lines follow the same pattern: a polyline on the main layer and a line-type
                ' center marker on the center layer.
                Dim oLineString = TryCast(Geometry, LineString)
                oLineString.UserData = Tag
                Punkte = (From e As Coordinate In oLineString.Coordinates
                          Select New PunktLatLng(e.Y, e.X)).ToList

                Dim oLinienzug As New Linienzug(Punkte) With {
                    .Tag = Tag,
                       .Name = Name,
                       .IstSichtbar = False
                   }
                If Overlay IsNot Nothing Then
                    Overlay.Linienzuege.Add(oLinienzug)
                End If

                Dim oCenterPoint As Coordinate = Func.GetCenterPoint(oLineString)
                Dim oMarker = New Markierung(New PunktLatLng(oCenterPoint.Y, oCenterPoint.X)) With {
                    .Art = Nadelart.VORDEFINIERT_LINIE,
                        .HinweisZeigen = HinweisArt.MouseOver,
                        .Hinweis = Name,
                        .Tag = Tag
                    }
                If OverlayCenter IsNot Nothing Then
                    OverlayCenter.Markierungen.Add(oMarker)
                End If
            ElseIf TypeOf (Geometry) Is MultiLineString Then

                Dim oMultiLineString = TryCast(Geometry, MultiLineString)

                ' Each part of a multiline gets its own polyline and center marker.
                For ML As Integer = 0 To oMultiLineString.NumGeometries - 1
                    Dim oLineString = TryCast(oMultiLineString.Geometries(ML), LineString)
                    oLineString.UserData = Tag
                    Punkte = (From e As Coordinate In oLineString.Coordinates
                              Select New PunktLatLng(e.Y, e.X)).ToList

                    Dim oLinienzug As New Linienzug(Punkte) With {
                        .Tag = Tag,
                       .Name = Name,
                       .IstSichtbar = False
                   }
                    If Overlay IsNot Nothing Then
                        Overlay.Linienzuege.Add(oLinienzug)
                    End If

                    Dim oCenterPoint As Coordinate = Func.GetCenterPoint(oLineString)
                    Dim oMarker = New Markierung(New PunktLatLng(oCenterPoint.Y, oCenterPoint.X)) With {
                        .Art = Nadelart.VORDEFINIERT_LINIE,
                            .HinweisZeigen = HinweisArt.MouseOver,
                            .Hinweis = Name,
                            .Tag = Tag
                        }
                    If OverlayCenter IsNot Nothing Then
                        OverlayCenter.Markierungen.Add(oMarker)
                    End If
                Next
            ElseIf TypeOf (Geometry) Is NetTopologySuite.Geometries.Point Then
                ' Points go straight onto the main layer with hit testing enabled and get no
                ' center marker, which is why label lookups for point layers read the main layer.
                Dim oPoint = TryCast(Geometry, NetTopologySuite.Geometries.Point)
                If Overlay IsNot Nothing Then
                    Dim oMarker = New Markierung(New PunktLatLng(oPoint.Y, oPoint.X), Nadelart.VORDEFINIERT) With {
                        .HinweisZeigen = HinweisArt.MouseOver,
                        .Hinweis = Name,
                        .NimmtTreffer = True,
                        .Tag = Tag,
                        .IstSichtbar = False
                    }
                    Overlay.Markierungen.Add(oMarker)
                End If


            ElseIf TypeOf (Geometry) Is MultiPoint Then
                Dim oMultiPoint As MultiPoint = Geometry
                ' Each point of a multipoint becomes a separate marker with the shared Tag and
                ' Name.
                For MP As Integer = 0 To oMultiPoint.NumGeometries - 1
                    Dim oPoint = TryCast(oMultiPoint.Geometries(MP), NetTopologySuite.Geometries.Point)
                    If Overlay IsNot Nothing Then
                        Dim oMarker = New Markierung(New PunktLatLng(oPoint.Y, oPoint.X), Nadelart.VORDEFINIERT) With {
                            .HinweisZeigen = HinweisArt.MouseOver,
                            .Hinweis = Name,
                            .NimmtTreffer = True,
                            .Tag = Tag,
                            .IstSichtbar = False
                        }
                        Overlay.Markierungen.Add(oMarker)
                    End If
                Next

            End If
            _MustRefresh = True
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Makes Neu the current marker image and returns it. If it is the same instance as the current
    ''' one, nothing changes; otherwise the previous image is detached from the markers and disposed
    ''' before the new one is kept.
    ''' </summary>
    Private Function MarkerBildUebernehmen(Neu As Image) As Image
        If Neu Is _MarkerBild Then
            'markers benutzen ein Image - und kein neues
            'die Kopien (weil sie ja Verweise und nicht Kopien der Bilder sind), werden nicht mehr gebraucht
            Return _MarkerBild
        End If

        MarkerBildFreigeben()

        _MarkerBild = Neu

        Return _MarkerBild
    End Function
    ''' <summary>
    ''' Clears only markers whose Bild is exactly the owned image, so markers carrying other images
    ''' are left alone, then disposes it.
    ''' </summary>
    Private Sub MarkerBildFreigeben()
        If _MarkerBild Is Nothing Then Exit Sub

        If _Overlay IsNot Nothing Then
            ' Only the main layer is scanned, because only its markers receive the marker image in
            ' RefreshOverlay.
            For Each Markierung In _Overlay.Markierungen
                If Markierung.Bild Is _MarkerBild Then
                    Markierung.Bild = Nothing
                End If
            Next
        End If

        _MarkerBild.Dispose()
        _MarkerBild = Nothing
    End Sub

    ''' <summary>
    ''' Pushes the current settings onto every object of the layers and makes them visible. The
    ''' parameter DrawPolygonFill hides the property of the same name, which is therefore read as
    ''' Me.DrawPolygonFill below.
    ''' </summary>
    Friend Sub RefreshOverlay(VectorVisible As Boolean, DrawPolygonFill As Boolean)

        '(überschreibt evetl. direke Layereigenschaften von o.Overlay und o.OverlayCenter)
        If Overlay IsNot Nothing Then Overlay.IstSichtbar = IsVisible AndAlso VectorVisible
        ' Visibility of both layers is set before the early exit, so hiding the overlay takes
        ' effect even though the styling below is skipped.
        If OverlayCenter IsNot Nothing Then OverlayCenter.IstSichtbar = IsVisible AndAlso IsShowCenterPoints

        ' On this exit the refresh flag stays set, so the overlay keeps reporting MustRefresh.
        If Not IsVisible OrElse Overlay Is Nothing Then Exit Sub

        If IsVisible Then
            ' Fill color with the alpha derived from Transparenz, e.g. 50 % gives alpha 127.
            Dim oColor = Color.FromArgb(Alpha, FillColor)

            ' Read once per refresh, so all markers share one bitmap instead of each getting its
            ' own scaled copy.
            Dim oImage = Me.Image

            'Ziele
            For Each oVieleck In Overlay.Vielecke
                oVieleck.Linienfarbe = LineColor
                oVieleck.Linienstaerke = LineWidth
                oVieleck.Linienart = LineDashStyle

                ' A polygon is filled only if the layer setting, the caller's flag and a
                ' transparency below 100 all allow it; at 100 % the fill would be invisible
                ' anyway.
                If Not Me.DrawPolygonFill OrElse
                   DrawPolygonFill = False OrElse
                   Me.Transparenz = 100 Then
                    oVieleck.IstGefuellt = False
                    oVieleck.Fuellung = Nothing
                Else
                    ' A fill brush takes precedence over the computed fill color.
                    If FillBrush IsNot Nothing Then
                        oVieleck.IstGefuellt = True
                        oVieleck.Fuellung = FillBrush
                    Else
                        oVieleck.IstGefuellt = True
                        oVieleck.Fuellung = Nothing
                        oVieleck.Fuellfarbe = oColor
                    End If
                End If

                oVieleck.IstSichtbar = True
                oVieleck.NimmtTreffer = IsHitTestEnabled
            Next

            'Linien
            For Each oLinienzug In Overlay.Linienzuege
                oLinienzug.Linienfarbe = LineColor
                oLinienzug.Linienstaerke = LineWidth
                oLinienzug.Linienart = LineDashStyle
                oLinienzug.IstSichtbar = True
                oLinienzug.NimmtTreffer = IsHitTestEnabled
            Next

            'Marker
            Dim oBild = MarkerBildUebernehmen(oImage)
            For Each oMarker In Overlay.Markierungen
                If oBild IsNot Nothing Then
                    oMarker.Bild = oBild
                    ' The offset moves the image up and left by half its size so it is centered on
                    ' the point, e.g. a 16 px icon gets an offset of (-8, -8).
                    oMarker.Versatz = New System.Drawing.Point(
                                CInt(oBild.Size.Width / 2 * -1),
                                CInt(oBild.Size.Height / 2 * -1))
                Else
                    ' Without an image, the offset is reset and the layer's Marker type is used
                    ' instead.
                    oMarker.Bild = Nothing
                    oMarker.VersatzZuruecksetzen()
                    oMarker.Art = Marker
                End If
                ' Objects are added hidden, so this styling pass is where they first become
                ' visible.
                oMarker.IstSichtbar = True
                oMarker.NimmtTreffer = IsHitTestEnabled
            Next

            ' Center markers are shown only for line and polygon layers and only when
            ' IsShowCenterPoints is set; other layer types hide the center layer.
            Select Case FeatureType
                Case Geometrieart.Linie, Geometrieart.Flaeche
                    If OverlayCenter IsNot Nothing Then OverlayCenter.IstSichtbar = IsShowCenterPoints
                Case Else
                    OverlayCenter.IstSichtbar = False
            End Select

            ' Cleared only after a complete styling pass, so an early exit above leaves the
            ' refresh pending.
            _MustRefresh = False
        End If

    End Sub

End Class
