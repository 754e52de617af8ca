' Renders a map template into a georeferenced image. The template's base map is loaded and given
' its georeference. For each visible layer, tblDaten rows with WGS84 coordinates are read through
' the layer's filter, tested against the drawing area, projected into the map's EPSG, clipped to
' the extent and drawn. Caption, legend, logo and frame are then painted on top. Progress and
' CancelRequested are shared with the caller, which can set CancelRequested while rows are drawn,
' because messages are pumped during the loop.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components.Forms

''' <summary>
''' Draws a map export (module Kartenexport) from a map template: the template's base map with its
''' georeference, each visible layer's observations (tblDaten, WGS84 coordinates, the layer's filter)
''' as find points inside the drawing area, then label, legend, logo and a frame. A plain renderer:
''' every map type is drawn as find points.
''' </summary>
Public Class clsExportMap

    Private _App As clsApplication = Nothing

    Public Property Progress As frmProgress = Nothing
    Public Property CancelRequested As Boolean = False
    ''' <summary>The observations of a map "aus gefilterten Beobachtungen".</summary>
    Public Property GUIDs_Daten As clsGUIDCollection = Nothing
    ''' <summary>Text of the map's label; when empty, the template's Beschriftung is drawn.</summary>
    Public Property Caption_Text As String = ""

    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Returns the drawn map, or Nothing when the template has no base map or the export was cancelled.
    ''' </summary>
    Public Function ExportMap(IsForBeobachtungen As Boolean, Props As clsExportMapProperties) As clsGeoRefImage
        If Props Is Nothing OrElse Props.Grundkarte_Path = "" Then Return Nothing
        Dim oMap As New clsGeoRefImage(Props.Grundkarte_Path)
        If oMap.Image Is Nothing Then Return Nothing
        ' Full georeference is set only when both deltas are non-zero (And, not Or). Otherwise
        ' only a positive EPSG is applied.
        If Props.Grundkarte_DeltaX <> 0 And Props.Grundkarte_DeltaY <> 0 Then
            oMap.SetData(Props.Grundkarte_DeltaX, Props.Grundkarte_DeltaY, Props.Grundkarte_UpperLeftX, Props.Grundkarte_UpperLeftY, Props.Grundkarte_EPSG)
        ElseIf Props.Grundkarte_EPSG > 0 Then
            oMap.SetEPSG(Props.Grundkarte_EPSG)
        End If
        ' An extent needs strictly positive width and height, so an all-zero extent turns off
        ' clipping. The extent is compared after projection, so it is in the map's coordinates.
        Dim HasExtent = Props.DrawExtent_MinX < Props.DrawExtent_MaxX And Props.DrawExtent_MinY < Props.DrawExtent_MaxY
        ' The area is requested in EPSG 4326 so it can be tested against the raw WGS84 row
        ' coordinates before any projection.
        Dim oArea = Props.GetDrawGeometry(4326)

        For Each Layer In Props.LayerProperties.Where(Function(l) l.Sichtbar)
            If Progress IsNot Nothing Then Progress.InfoText = "Erstelle Karte: " & Layer.Bezeichnung
            ' The icon is loaded once per layer and released after the layer's rows. It is Nothing
            ' when the file is missing.
            Dim Icon As Image = If(IO.File.Exists(Layer.Icon_Path(Props.FolderName)), Image.FromFile(Layer.Icon_Path(Props.FolderName)), Nothing)
            Dim SQL = "SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.xWGS84 AS xWGS84, tblDaten.yWGS84 AS yWGS84 FROM tblDaten WHERE tblDaten.xWGS84 IS NOT NULL AND tblDaten.yWGS84 IS NOT NULL"
            ' The layer filter is wrapped in parentheses so an OR inside it cannot bypass the
            ' coordinate NOT NULL conditions.
            If Layer.WhereClause.Trim <> "" Then SQL &= " AND (" & Layer.WhereClause & ")"
            Dim Ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, False, 0)
            If Ds Is Nothing Then Continue For
            Dim n = 0
            For Each R As DataRow In Ds.Tables(0).Rows
                n += 1
                ' Pumping messages every 50 rows keeps the window responsive and lets a cancel
                ' click set CancelRequested, which is checked on every row.
                If n Mod 50 = 0 Then System.Windows.Forms.Application.DoEvents()
                If CancelRequested Then
                    oMap.Dispose()
                    Return Nothing
                End If
                ' For observation maps, only rows whose GUID is in GUIDs_Daten are drawn. With
                ' GUIDs_Daten Nothing, every row is skipped.
                If IsForBeobachtungen AndAlso (GUIDs_Daten Is Nothing OrElse Not GUIDs_Daten.Contains(R("GUID_Daten").ToString)) Then Continue For
                Dim oPoint As New NetTopologySuite.Geometries.Point(CDbl(R("xWGS84")), CDbl(R("yWGS84")))
                If oArea IsNot Nothing AndAlso Not oArea.Contains(oPoint) Then Continue For
                Dim c As New NetTopologySuite.Geometries.Coordinate(oPoint.X, oPoint.Y)
                ' Only maps with a known EPSG other than 4326 need projecting. The coordinate c,
                ' not oPoint, is used from here on.
                If oMap.EPSG > 0 AndAlso oMap.EPSG <> 4326 Then _App.NetObjects.Projection.ProjectPoint(c, 4326, oMap.EPSG)
                If HasExtent AndAlso (c.X < Props.DrawExtent_MinX Or c.X > Props.DrawExtent_MaxX Or c.Y < Props.DrawExtent_MinY Or c.Y > Props.DrawExtent_MaxY) Then Continue For
                oMap.DrawGeometry(New NetTopologySuite.Geometries.Point(c), oMap.EPSG, Layer.Icon_Farbe, Layer.Icon_Groesse, Icon)
            Next
            Icon?.Dispose()
        Next

        ' A caption of only blanks falls back to the template's Beschriftung.
        Dim Text = If(Caption_Text.Trim <> "", Caption_Text, Props.Beschriftung)
        If Props.UseText And Text <> "" Then
            oMap.DrawString(Text, Props.Beschriftung_Position.X, Props.Beschriftung_Position.Y, Props.Beschriftung_Schriftart, Props.Beschriftung_Farbe, StringAlignment.Near, StringAlignment.Near)
        End If
        If Props.UseLegende Then DrawLegend(oMap, Props)
        If Props.UseLogo And Props.Logo_Path <> "" Then
            Using Logo = Image.FromFile(Props.Logo_Path)
                ' The logo is drawn at its own pixel size, not scaled.
                oMap.DrawImage(Logo, Props.Logo_Position.X, Props.Logo_Position.Y, Logo.Width, Logo.Height)
            End Using
        End If
        ' The frame is drawn last so it lies over points, labels and legend.
        oMap.DrawRahmen()
        Return oMap
    End Function

    ''' <summary>
    ''' The template's legend picture, or else a framed list of the visible layers (marker and legend text).
    ''' </summary>
    Private Sub DrawLegend(oMap As clsGeoRefImage, Props As clsExportMapProperties)
        Dim Pos = Props.Legende_Position
        If Props.Legende_Path <> "" Then
            Using Legend = Image.FromFile(Props.Legende_Path)
                oMap.DrawImage(Legend, Pos.X, Pos.Y, Legend.Width, Legend.Height)
            End Using
            Exit Sub
        End If
        ' A layer appears in the legend only when it is both visible and marked for the legend.
        Dim Layers = Props.LayerProperties.Where(Function(l) l.Sichtbar And l.Legende_Sichtbar).ToList
        If Layers.Count = 0 Then Exit Sub
        ' Each row is as tall as the larger of font height and biggest marker, plus 4. Example:
        ' font 15, markers 10 and 20 give 24, so three layers make a box 24*3+4 = 76 high.
        Dim LineHeight = CInt(Math.Max(Props.Legende_Schriftart.Height, Layers.Max(Function(l) l.Icon_Groesse))) + 4
        Using g = Graphics.FromImage(oMap.Image), Brush As New SolidBrush(Props.Legende_Schriftfarbe)
            ' Width is the widest text plus its marker size, plus 16 for the 4-pixel left margin,
            ' the 4-pixel gap and a right margin. Text 80 with marker 20 gives 116.
            Dim Width = CInt(Layers.Max(Function(l) g.MeasureString(LegendText(l), Props.Legende_Schriftart).Width + l.Icon_Groesse)) + 16
            g.FillRectangle(Brushes.White, Pos.X, Pos.Y, Width, LineHeight * Layers.Count + 4)
            If Props.Legende_Rahmenbreite > 0 Then
                Using Pen As New Pen(Props.Legende_Rahmenfarbe, Props.Legende_Rahmenbreite)
                    g.DrawRectangle(Pen, Pos.X, Pos.Y, Width, LineHeight * Layers.Count + 4)
                End Using
            End If
            For i = 0 To Layers.Count - 1
                Dim y = Pos.Y + 2 + i * LineHeight
                Using Fill As New SolidBrush(Layers(i).Icon_Farbe)
                    ' The marker is centred in its row: a 10-pixel marker in a 24-pixel row starts
                    ' 7 below the row top.
                    g.FillEllipse(Fill, Pos.X + 4, y + (LineHeight - Layers(i).Icon_Groesse) \ 2, Layers(i).Icon_Groesse, Layers(i).Icon_Groesse)
                End Using
                ' Text starts 4 pixels right of the marker, at 8 plus marker size from the box
                ' edge.
                g.DrawString(LegendText(Layers(i)), Props.Legende_Schriftart, Brush, Pos.X + 8 + Layers(i).Icon_Groesse, y + (LineHeight - Props.Legende_Schriftart.Height) \ 2)
            Next
        End Using
    End Sub

    Private Shared Function LegendText(Layer As clsExportMapLayerProperties) As String
        Return If(Layer.Legende_Beschriftung.Trim <> "", Layer.Legende_Beschriftung, Layer.Bezeichnung)
    End Function

    ''' <summary>
    ''' Only the references to the progress form and the observation set are dropped. The map
    ''' returned by ExportMap is not disposed here.
    ''' </summary>
    Public Sub Dispose()
        Progress = Nothing
        GUIDs_Daten = Nothing
    End Sub

End Class
