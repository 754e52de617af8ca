''' <summary>
''' Daten der Übersichtskarte: die Beobachtungen je Layer, ihre Darstellung (clsOverviewMapLayerProperties)
''' und die Reihenfolge der Layer. CreateFeatureSet und AlsKartenebene bauen daraus die Kartenebenen.
''' </summary>
Public Class clsOverviewMap

    ''' <summary>
    ''' One stored observation with a position. X and Y are the WGS 84 values given to
    ''' Add_Beobachtung; CreateFeatureSet uses X as the x coordinate and Y as the y coordinate.
    ''' </summary>
    Private Class clsPunkt
        Public GUID_Daten As String
        Public X As Double
        Public Y As Double
        Public ID_Toleranz As Integer
        Public ID_Art As Integer
        Public ID_Nachweissicherheit As Integer
        Public ID_Qualitaet As Integer
        Public Jahr As Integer
        Public MTB As Integer
        Public Raster As Integer
        Public LAEACellCode As Integer
        Public LAEARaster As Integer
    End Class

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' These four collections are keyed by layer key and kept in step. AddLayer fills all four, and
    ''' Clear_GUID_Daten and Clear_All_Layers empty all four. _GUIDs holds every GUID of a layer.
    ''' _Punkte holds only the observations that have a position.
    ''' </summary>
    Private ReadOnly _Punkte As New Dictionary(Of String, List(Of clsPunkt))
    Private ReadOnly _GUIDs As New Dictionary(Of String, List(Of String))
    Private ReadOnly _Properties As New Dictionary(Of String, clsOverviewMapLayerProperties)
    Private ReadOnly _Positionen As New List(Of String)
    ''' <summary>
    ''' One projection object is used for every point that CreateFeatureSet projects.
    ''' </summary>
    Private _Proj As New NORNERIO.Standard.GIS.clsProjection

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' A value of 0 or below disables the limit in AddLayer. The default of 1 means that each new
    ''' layer key evicts the previous layer.
    ''' </summary>
    Public Property MaxLayers As Integer = 1
    Public Property Progress As NORNERIO.Standard.BaseClasses.IProgressTask = Nothing
    Public Property CancelRequested As Boolean = False

    ''' <summary>Layer keys in the order they were added.</summary>
    Public ReadOnly Property LayerKeys As List(Of String)
        Get
            Return _Properties.Keys.ToList()
        End Get
    End Property

    ''' <summary>Layer keys from bottom (index 0) to top.</summary>
    Public ReadOnly Property LayerKeysSortedPositions As List(Of String)
        Get
            ' This returns a copy, so a caller cannot reorder the layers past MoveLayer.
            Return New List(Of String)(_Positionen)
        End Get
    End Property

    Public ReadOnly Property LayerPositionIndex(ByVal LayerKey As String) As Integer
        Get
            ' An unknown key gives -1.
            Return _Positionen.IndexOf(LayerKey)
        End Get
    End Property

    Public Property LayerProperties(ByVal LayerKey As String) As clsOverviewMapLayerProperties
        Get
            ' Reading this property creates a missing layer. When MaxLayers is reached, a read can
            ' therefore evict the oldest layer.
            AddLayer(LayerKey)
            Return _Properties(LayerKey)
        End Get
        Set(value As clsOverviewMapLayerProperties)
            AddLayer(LayerKey)
            _Properties(LayerKey) = value
            ' Setting IsValid to False makes the layer count as changed until AlsKartenebene draws
            ' it again and sets it back to True.
            value.IsValid = False
        End Set
    End Property

    ''' <summary>
    ''' A new layer beyond MaxLayers pushes out the layer added first.
    ''' </summary>
    Private Sub AddLayer(ByVal LayerKey As String)
        If _Properties.ContainsKey(LayerKey) Then Return
        If MaxLayers > 0 Then
            ' Each call to Clear_GUID_Daten removes the first key, so Count drops and the loop
            ' ends. Example: MaxLayers 2 with layers A and B. Adding C removes A, leaving B and C.
            While _Properties.Count >= MaxLayers
                Clear_GUID_Daten(_Properties.Keys.First())
            End While
        End If
        _Properties.Add(LayerKey, New clsOverviewMapLayerProperties(_App, LayerKey))
        _Punkte.Add(LayerKey, New List(Of clsPunkt))
        _GUIDs.Add(LayerKey, New List(Of String))
        ' A new layer goes to the end of _Positionen, which is the top of the drawing order.
        _Positionen.Add(LayerKey)
    End Sub

    Public Function Add_GUID_Daten(ByVal LayerKey As String, ByVal GUID_Daten As String) As Boolean
        AddLayer(LayerKey)
        ' The GUID is normalised first, so the duplicate check below compares GUIDs in one format.
        Dim sGUID As String = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten)
        If Not _GUIDs(LayerKey).Contains(sGUID) Then _GUIDs(LayerKey).Add(sGUID)
        _Properties(LayerKey).IsValid = False
        Return True
    End Function

    ''' <summary>
    ''' Points at exactly 0,0 have no position: they are kept by GUID only and not drawn.
    ''' </summary>
    Public Function Add_Beobachtung(ByVal LayerKey As String, ByVal GUID_Daten As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer, ByVal ID_Art As Integer, ByVal ID_Nachweissicherheit As Integer, ByVal ID_Qualitaet As Integer, ByVal Jahr As Integer, ByVal MTB As Integer, ByVal Raster As Integer, ByVal LAEACellCode As Integer, ByVal LAEARaster As Integer) As Boolean
        ' The GUID is registered before the 0,0 test. A positionless observation still counts in
        ' _GUIDs but gets no point.
        Add_GUID_Daten(LayerKey, GUID_Daten)
        If xWGS84 = 0 AndAlso yWGS84 = 0 Then Return True
        ' Unlike _GUIDs, points are not checked for duplicates. Adding the same observation twice
        ' gives two features and two markers.
        _Punkte(LayerKey).Add(New clsPunkt With {.GUID_Daten = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Daten), .X = xWGS84, .Y = yWGS84,
            .ID_Toleranz = ID_Toleranz, .ID_Art = ID_Art, .ID_Nachweissicherheit = ID_Nachweissicherheit, .ID_Qualitaet = ID_Qualitaet,
            .Jahr = Jahr, .MTB = MTB, .Raster = Raster, .LAEACellCode = LAEACellCode, .LAEARaster = LAEARaster})
        Return True
    End Function

    ''' <summary>Removes the layer with its data and properties.</summary>
    Public Sub Clear_GUID_Daten(ByVal LayerKey As String)
        ' An unknown key does nothing, because each Remove simply returns False.
        _Properties.Remove(LayerKey)
        _Punkte.Remove(LayerKey)
        _GUIDs.Remove(LayerKey)
        _Positionen.Remove(LayerKey)
    End Sub

    Public Sub Clear_All_Layers()
        ' The layer properties are discarded too. A later LayerProperties call recreates the layer
        ' with default properties.
        _Properties.Clear()
        _Punkte.Clear()
        _GUIDs.Clear()
        _Positionen.Clear()
    End Sub

    Public Sub MoveLayer(ByVal LayerKey As String, ByVal Direction As NORNERIO.Standard.GIS.clsFunctions.eMoveLayer)
        ' Index 0 is the bottom and the last index is the top. The Integer overload clamps
        ' out-of-range targets. Example: with A, B, C, moving C Up gives target 3, which is
        ' clamped to 2, so the order is unchanged.
        Dim nIndex As Integer = _Positionen.IndexOf(LayerKey)
        If nIndex < 0 Then Return
        Select Case Direction
            ' Count - 1 is taken before the layer is removed. After the removal it equals the new
            ' Count, so the layer is inserted at the end.
            Case NORNERIO.Standard.GIS.clsFunctions.eMoveLayer.Top : MoveLayer(LayerKey, _Positionen.Count - 1)
            Case NORNERIO.Standard.GIS.clsFunctions.eMoveLayer.Up : MoveLayer(LayerKey, nIndex + 1)
            Case NORNERIO.Standard.GIS.clsFunctions.eMoveLayer.Down : MoveLayer(LayerKey, nIndex - 1)
            Case NORNERIO.Standard.GIS.clsFunctions.eMoveLayer.Bottom : MoveLayer(LayerKey, 0)
        End Select
    End Sub

    Public Sub MoveLayer(ByVal LayerKey As String, ByVal NewIndex As Integer)
        ' The layer is removed before the clamp, so Count is the list length without it. An
        ' unknown key leaves the order untouched.
        If Not _Positionen.Remove(LayerKey) Then Return
        _Positionen.Insert(Math.Max(0, Math.Min(NewIndex, _Positionen.Count)), LayerKey)
    End Sub

    ''' <summary>
    ''' One point per observation of the layer, projected from WGS 84 into PROJ4 (empty: WGS 84), with its
    ''' data as attributes. Nothing for an unknown layer or on cancel.
    ''' </summary>
    Public Function CreateFeatureSet(ByVal LayerKey As String, ByVal PROJ4 As String, ByVal MapType As clsEnums.eMapType, ByVal Genauigkeit As clsEnums.eToleranz_Fundpunktkarte, ByVal RasterType As clsEnums.eRasterType) As NORNERIO.Standard.GIS.Vektorsatz
        ' This check does not call AddLayer, so asking for an unknown layer creates nothing and
        ' evicts nothing.
        If Not _Punkte.ContainsKey(LayerKey) Then Return Nothing
        Dim oSatz As New NORNERIO.Standard.GIS.Vektorsatz
        ' These column names must match what AlsKartenebene reads back from DataRow: GUID_Daten,
        ' Jahr and ID_Nachweissicherheit.
        For Each sSpalte As String In {"GUID_Daten", "ID_Art", "ID_Nachweissicherheit", "ID_Qualitaet", "ID_Toleranz", "Jahr", "MTB", "Raster"}
            oSatz.Sachdaten.Columns.Add(sSpalte, If(sSpalte = "GUID_Daten", GetType(String), GetType(Integer)))
        Next
        ' EPSG 4326 is the source system for every projection below.
        Dim sWGS84 As String = New NORNERIO.Standard.GIS.clsCoordinateSystem(4326).PROJ4String
        For Each oPunkt As clsPunkt In _Punkte(LayerKey)
            ' Cancelling discards the features built so far instead of returning a partial set.
            If CancelRequested Then Return Nothing
            Dim x As Double = oPunkt.X, y As Double = oPunkt.Y
            ' A point that fails to project is skipped without notice, so the feature count can be
            ' lower than the number of stored points. An empty PROJ4 leaves the coordinates in
            ' degrees.
            If PROJ4 <> "" AndAlso Not _Proj.ProjectPoint(x, y, sWGS84, PROJ4) Then Continue For
            Dim oObjekt = oSatz.Hinzufuegen(New NetTopologySuite.Geometries.Point(x, y))
            oObjekt.Datenzeile("GUID_Daten") = oPunkt.GUID_Daten
            oObjekt.Datenzeile("ID_Art") = oPunkt.ID_Art
            oObjekt.Datenzeile("ID_Nachweissicherheit") = oPunkt.ID_Nachweissicherheit
            oObjekt.Datenzeile("ID_Qualitaet") = oPunkt.ID_Qualitaet
            oObjekt.Datenzeile("ID_Toleranz") = oPunkt.ID_Toleranz
            oObjekt.Datenzeile("Jahr") = oPunkt.Jahr
            oObjekt.Datenzeile("MTB") = oPunkt.MTB
            oObjekt.Datenzeile("Raster") = oPunkt.Raster
        Next
        Return oSatz
    End Function

    ''' <summary>
    ''' A marker per feature (map coordinates: Y in the latitude slot), drawn with the layer's icon, its period
    ''' icon by year (Zeitraumkarten) or its proof-certainty colour (Nachweissicherheit).
    ''' </summary>
    Public Function AlsKartenebene(ByVal LayerKey As String, ByVal Features As NORNERIO.Standard.GIS.Vektorsatz, ByVal MapType As clsEnums.eMapType) As NORNERIO.Standard.WebTile.Steuerung.Kartenebene
        If Features Is Nothing Then Return Nothing
        ' This goes through the LayerProperties getter, so an unknown key creates the layer and
        ' can evict the oldest one.
        Dim oProp As clsOverviewMapLayerProperties = LayerProperties(LayerKey)
        Dim oEbene As New NORNERIO.Standard.WebTile.Steuerung.Kartenebene(LayerKey) With {.Name = LayerKey}
        For Each oFeature As DotSpatial.Data.IFeature In Features.Features
            Dim c As NetTopologySuite.Geometries.Coordinate = oFeature.Geometry.Coordinate
            ' PunktLatLng takes latitude first, so the feature's Y comes before its X.
            Dim oMarkierung As New NORNERIO.Standard.WebTile.Steuerung.Markierung(New NORNERIO.Standard.WebTile.Geometrie.PunktLatLng(c.Y, c.X))
            ' The image is chosen by the same GetBild path that the legends use. Markers and
            ' legend rows therefore match for the same year or proof certainty.
            oMarkierung.Bild = GetBild(oProp, MapType, CInt(oFeature.DataRow("Jahr")), CInt(oFeature.DataRow("ID_Nachweissicherheit")))
            oMarkierung.Tag = oFeature.DataRow("GUID_Daten")
            oEbene.Markierungen.Add(oMarkierung)
        Next
        oEbene.IstSichtbar = oProp.Sichtbar
        ' The layer counts as drawn from current data until an Add_* call or the LayerProperties
        ' setter resets IsValid.
        oProp.IsValid = True
        Return oEbene
    End Function

    Private Function GetBild(ByVal oProp As clsOverviewMapLayerProperties, ByVal MapType As clsEnums.eMapType, ByVal Jahr As Integer, ByVal ID_Nachweissicherheit As Integer) As Drawing.Image
        Dim oRes = _App.NetObjects.RessourcenFiles
        Select Case MapType
            Case clsEnums.eMapType.Zeitraumkarte_Icons, clsEnums.eMapType.Zeitraumkarte_Diagramm
                ' Each index from 0 to 3 has its own icon. Any other index falls to the period 4
                ' icon.
                Select Case oProp.Get_Zeitraum_Index(Jahr)
                    Case 0 : Return oRes.GetImage(oProp.Zeitraum_0_Icon, oProp.Zeitraum_0_Icon_Groesse, oProp.Icon_Verlauf)
                    Case 1 : Return oRes.GetImage(oProp.Zeitraum_1_Icon, oProp.Zeitraum_1_Icon_Groesse, oProp.Icon_Verlauf)
                    Case 2 : Return oRes.GetImage(oProp.Zeitraum_2_Icon, oProp.Zeitraum_2_Icon_Groesse, oProp.Icon_Verlauf)
                    Case 3 : Return oRes.GetImage(oProp.Zeitraum_3_Icon, oProp.Zeitraum_3_Icon_Groesse, oProp.Icon_Verlauf)
                    Case Else : Return oRes.GetImage(oProp.Zeitraum_4_Icon, oProp.Zeitraum_4_Icon_Groesse, oProp.Icon_Verlauf)
                End Select
            Case clsEnums.eMapType.Nachweissicherheit
                ' Each call creates a new 12 x 12 bitmap that the caller owns. The ellipse spans
                ' pixels 0 to 11, so it fits inside the bitmap.
                Dim oBild As New Drawing.Bitmap(12, 12)
                Using g As Drawing.Graphics = Drawing.Graphics.FromImage(oBild), oPinsel As New Drawing.SolidBrush(NachweisFarbe(oProp, ID_Nachweissicherheit))
                    g.FillEllipse(oPinsel, 0, 0, 11, 11)
                End Using
                Return oBild
            Case Else
                ' An existing icon file takes precedence over the resource icon. A missing or
                ' empty path falls back to the resource icon.
                If oProp.Icon_File <> "" AndAlso IO.File.Exists(oProp.Icon_File) Then Return Drawing.Image.FromFile(oProp.Icon_File)
                Return oRes.GetImage(oProp.Icon_Farbe, oProp.Icon_Groesse, oProp.Icon_Verlauf)
        End Select
    End Function

    Private Function NachweisFarbe(ByVal oProp As clsOverviewMapLayerProperties, ByVal ID_Nachweissicherheit As Integer) As Drawing.Color
        ' IDs 1 to 3 map to C1 to C3 and ID 4 maps to falsch. Every other value, including 0 and
        ' 5, maps to nicht bewertet.
        Select Case ID_Nachweissicherheit
            Case 1 : Return oProp.C1_Color
            Case 2 : Return oProp.C2_Color
            Case 3 : Return oProp.C3_Color
            Case 4 : Return oProp.Falsch_Color
            Case Else : Return oProp.NichtBewertet_Color
        End Select
    End Function

    ''' <summary>Legend of the periods of the layer: one line per period with its icon and years.</summary>
    Public Function GetZeitraumLegende(ByVal LayerKey As String, ByVal Schriftart As Drawing.Font, ByVal Farbe As NORNERIO.Standard.RessourcenFiles.eTortendiagrammColor, ByVal MapType As clsEnums.eMapType, ByVal DPI As Integer) As Drawing.Image
        Dim oProp As clsOverviewMapLayerProperties = LayerProperties(LayerKey)
        Dim nJahre As List(Of Integer) = oProp.ZeitraumList.Values.ToList()
        Dim oZeilen As New List(Of KeyValuePair(Of Drawing.Image, String))
        oZeilen.Add(New KeyValuePair(Of Drawing.Image, String)(GetBild(oProp, MapType, 0, 0), "ohne Datum"))
        ' The loop runs Count + 1 times, one more row than there are start years, because the last
        ' period is open-ended. Example: start years 1990 and 2000 give these rows: ohne Datum,
        ' bis 1989, 1990 - 1999, and ab 2000.
        For i As Integer = 0 To nJahre.Count
            ' Each row's sample year is the last year of its period, which is the next start minus
            ' 1. For the open last period it is that period's start year. Example: with start
            ' years 1990 and 2000, the sample years are 1989, 1999 and 2000.
            Dim nJahr As Integer = If(i < nJahre.Count, nJahre(i) - 1, nJahre.LastOrDefault())
            Dim sText As String = If(i = 0, If(nJahre.Count = 0, "alle Jahre", "bis " & (nJahre(0) - 1)), If(i = nJahre.Count, "ab " & nJahre(i - 1), nJahre(i - 1) & " - " & (nJahre(i) - 1)))
            ' Math.Max keeps a period row from passing year 0, which the first row uses for
            ' undated observations. With no start years, the single alle Jahre row uses year 1.
            oZeilen.Add(New KeyValuePair(Of Drawing.Image, String)(GetBild(oProp, MapType, Math.Max(nJahr, 1), 0), sText))
        Next
        Return Legende(oZeilen, Schriftart, DPI)
    End Function

    ''' <summary>Legend of the proof certainties shown in the layer.</summary>
    Public Function GetNachweissicherheitLegende(ByVal LayerKey As String, ByVal Schriftart As Drawing.Font, ByVal DPI As Integer) As Drawing.Image
        Dim oProp As clsOverviewMapLayerProperties = LayerProperties(LayerKey)
        Dim oZeilen As New List(Of KeyValuePair(Of Drawing.Image, String))
        ' Both arrays are indexed so that i + 1 is the proof-certainty ID that NachweisFarbe
        ' expects. Index 4 gives ID 5, which maps to nicht bewertet.
        Dim bSichtbar As Boolean() = {oProp.C1_Visible, oProp.C2_Visible, oProp.C3_Visible, oProp.Falsch_Visible, oProp.NichtBewertet_Visible}
        Dim sTexte As String() = {"C1", "C2", "C3", "falsch", "nicht bewertet"}
        For i As Integer = 0 To 4
            ' Only visible classes get a row. If every class is hidden, Legende returns Nothing.
            If bSichtbar(i) Then oZeilen.Add(New KeyValuePair(Of Drawing.Image, String)(GetBild(oProp, clsEnums.eMapType.Nachweissicherheit, 0, i + 1), sTexte(i)))
        Next
        Return Legende(oZeilen, Schriftart, DPI)
    End Function

    Private Function Legende(ByVal oZeilen As List(Of KeyValuePair(Of Drawing.Image, String)), ByVal Schriftart As Drawing.Font, ByVal DPI As Integer) As Drawing.Image
        If oZeilen.Count = 0 Then Return Nothing
        If Schriftart Is Nothing Then Schriftart = Drawing.SystemFonts.DefaultFont
        ' The row height is the font height at DPI, rounded up, plus 4 pixels. Example: a font
        ' height of 14.2 gives 19 pixels per row. Three rows then give a bitmap of 200 x 61.
        Dim nZeile As Integer = CInt(Math.Ceiling(Schriftart.GetHeight(DPI))) + 4
        Dim oBild As New Drawing.Bitmap(200, nZeile * oZeilen.Count + 4)
        ' The bitmap's resolution is set to DPI, so text drawn in points matches the height
        ' measured with GetHeight(DPI).
        oBild.SetResolution(DPI, DPI)
        Using g As Drawing.Graphics = Drawing.Graphics.FromImage(oBild)
            g.Clear(Drawing.Color.White)
            For i As Integer = 0 To oZeilen.Count - 1
                ' The icon is a square of row height minus 4 pixels. The text starts just right of
                ' it, at row height plus 2. The width is fixed at 200 pixels, whatever the text
                ' length.
                If oZeilen(i).Key IsNot Nothing Then g.DrawImage(oZeilen(i).Key, 2, 2 + i * nZeile, nZeile - 4, nZeile - 4)
                g.DrawString(oZeilen(i).Value, Schriftart, Drawing.Brushes.Black, nZeile + 2, 2 + i * nZeile)
            Next
        End Using
        Return oBild
    End Function

End Class
