' Highlights selected map items, draws visible WMS overlay images onto the map graphics, handles
' mouse input for identify, measure and click modes, and downloads or reloads web tiles into the
' tile cache. Selection works by copying a marker, line or polygon into OverlaySelection with
' yellow styling, so the original item is never changed. Mouse-down records start points and
' measurement vertices in shared fields (_MapUserStartPoint, _MapUserPoints,
' _Last_Position_MouseDown), which mouse-up then reads and resets. Tile download first derives a
' tile rectangle per zoom level through GetTileRange and then reads or writes each tile through
' the cache.
Imports System.ComponentModel
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.MdiTabControl
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraLayout
Imports System.Security.Cryptography

Imports System.Windows.Forms.Design
Imports NetTopologySuite.Geometries
Imports System.Data.Common
Imports System.Drawing.Printing
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.WebTile
Imports NORNERIO.Standard.WebTile.Geometrie
Imports System.Threading
Imports System.Net.Http

Partial Public Class MapViewer
	Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Hilfsklassen"
	''' <summary>
	''' Zuordnung von Datenspalten (Paare) sowie der Spalten ohne Gegenstück
	''' </summary>
	Private NotInheritable Class clsSpaltenzuordnung
		Public ReadOnly Paare As New List(Of KeyValuePair(Of DataColumn, DataColumn))
		Public ReadOnly Leer As New List(Of DataColumn)
	End Class

	''' <summary>
	''' Bundles a font, two brushes and two string formats for drawing labels; the caller owns the
	''' instance and must call Dispose to release the five GDI+ objects.
	''' </summary>
	Friend NotInheritable Class Beschriftungsstift
		Implements IDisposable

#Region "Schnittstelle"

		''' <summary>
		''' Neuen Beschriftungsstift mit vorgegebenen Zeichenparametern erstellen
		''' </summary>
		''' <param name="Groesse">Schriftgrösse</param>
		''' <param name="Stil">Zeichenstil</param>
		''' <param name="Farbe">Farbe der Schrift</param>
		''' <param name="Schriftart">Schriftart (ein vorhandener Windows-Font muß ausgewählt sein)</param>
		Public Sub New(ByVal Groesse As Single, ByVal Stil As FontStyle, ByVal Farbe As Color, Optional ByVal Schriftart As String = "Segoe UI")
			' The optional default only applies when the argument is omitted, so an explicit
			' Nothing, empty or blank font name is also replaced here.
			If Schriftart Is Nothing OrElse Schriftart.Trim = "" Then
				Schriftart = "Segoe UI"
			End If
			Me.Schrift = New Font(Schriftart, Groesse, Stil, GraphicsUnit.Point)
			' The line spacing of the font is computed once and kept, so callers can stack lines
			' without measuring the font again.
			Me.Zeilenhoehe = Me.Schrift.GetHeight
			Me.Fuellung = New SolidBrush(Farbe)
			' Alpha 235 of 255 makes the outline brush an almost opaque white, so text drawn over
			' it stays readable on map backgrounds.
			Me.Rand = New SolidBrush(Color.FromArgb(235, Color.White))
			Me.AufDemPunkt = New StringFormat With {
				.Alignment = StringAlignment.Center,
				.LineAlignment = StringAlignment.Center
			}
			Me.UnterDemPunkt = New StringFormat With {
				.Alignment = StringAlignment.Center,
				.LineAlignment = StringAlignment.Near
			}
		End Sub

		''' <summary>
		''' Verwendete Zeichenstifte wieder freigemacht
		''' </summary>
		Public Sub Dispose() Implements IDisposable.Dispose
			' The null-conditional calls let Dispose run without error even if a member was never
			' assigned.
			Me.Schrift?.Dispose()
			Me.Fuellung?.Dispose()
			Me.Rand?.Dispose()
			Me.AufDemPunkt?.Dispose()
			Me.UnterDemPunkt?.Dispose()
		End Sub

		''' <summary>
		''' Auszugebende Schrift
		''' </summary>
		Public ReadOnly Schrift As Font
		''' <summary>
		''' Schriftfarbe
		''' </summary>
		Public ReadOnly Fuellung As Brush
		''' <summary>
		''' Randfarbe
		''' </summary>
		Public ReadOnly Rand As Brush
		''' <summary>
		''' Formatierung des auszugebenden Textes, bei dem der Mittelpunkt (horiz und vert) über dem zu beschriftenden Punkt liegt
		''' </summary>
		Public ReadOnly AufDemPunkt As StringFormat
		''' <summary>
		''' Formatierung des auszugebenden Textes, bei dem der Mittelpunkt (horiz), und der obere Rand (vert) über dem zu beschriftenden Punkt liegen
		''' </summary>
		Public ReadOnly UnterDemPunkt As StringFormat
		''' <summary>
		''' Zeilenhöhe im verwendeten Font
		''' </summary>
		Public ReadOnly Zeilenhoehe As Single
#End Region

	End Class

	Private NotInheritable Partial Class Beschriftungsraster

		''' <summary>
		''' The column count is the width divided by the cell size plus three spare columns; for
		''' example width 100 gives 100 \ 8 = 12, plus 3 = 15, and a width of zero or less is raised
		''' to 1 first, giving 0 + 3 = 3.
		''' </summary>
		Public Sub New(ByVal Breite As Integer, ByVal Hoehe As Integer)
			Me._Spalten = Math.Max(1, (Math.Max(1, Breite) \ cZelle) + 3)
		End Sub

#Region "Private"
		''' <summary>
		''' Cell edge length used to divide the width into label columns.
		''' </summary>
		Private Const cZelle As Integer = 8

		''' <summary>
		''' Holds occupied cells as integer keys; a HashSet keeps each key only once.
		''' </summary>
		Private ReadOnly _Belegt As New HashSet(Of Integer)
		Private ReadOnly _Spalten As Integer
#End Region

	End Class

#End Region

#Region "Nativ auf image zeichnen"

	''' <summary>
	''' Normalises the rectangle so that x1 &lt;= x2 and y1 &gt;= y2, splits it into NumParts by
	''' NumParts cells and returns one text point at the centre of each cell; both raster types
	''' normalise the same way and differ only in the label text.
	''' </summary>
	Private Function PointsForText(x1 As Double, y1 As Double, x2 As Double, y2 As Double, NumParts As Integer, Item As String) As List(Of udtRasterTextPoint)
		Dim ret As New List(Of udtRasterTextPoint)
		Dim tmp As Double
		Dim dx As Double
		Dim dy As Double
		Dim t As udtRasterTextPoint
		Dim sTemp As String = ""
		Dim sMapIden As String = ""

#Region "Beschriftungen für TK100 vorbereiten"

		Select Case Me.RasterType
			Case clsFunctions.eRasterType.TopoKarte100
				If x2 < x1 Then
					tmp = x2
					x2 = x1
					x1 = tmp
				End If

				If y1 < y2 Then
					tmp = y1
					y1 = y2
					y2 = tmp
				End If

			Case Else
				If x2 < x1 Then
					tmp = x2
					x2 = x1
					x1 = tmp
				End If

				If y1 < y2 Then
					tmp = y1
					y1 = y2
					y2 = tmp
				End If
		End Select

#End Region

		dx = x2 - x1
		dy = y2 - y1

		' Dividing by NumParts * 2 gives half a cell, so (index * 2 + 1) steps land on cell
		' centres; for x1 = 0, x2 = 100 and NumParts = 2, dx = 25 and the centres are 25 and 75.
		' dy is negative because y1 is the larger value.
		dx = dx / (NumParts * 2)
		dy = dy / (NumParts * 2)

		Select Case Me.RasterType
			Case clsFunctions.eRasterType.TopoKarte100
				' Requires Item to have at least 8 characters, otherwise Substring throws;
				' characters 2 to 4 and 5 to 7 are used.
				sMapIden = Item.Substring(2, 3)
				sTemp = Item.Substring(5, 3)


				For x = 0 To NumParts - 1
					For y = 0 To NumParts - 1
						t = New udtRasterTextPoint
						t.X = x1 + dx * (x * 2 + 1)
						t.Y = y1 + dy * (y * 2 + 1)
						' The y digit counts down from 9, so row 0 next to the larger y value gets
						' 9; for example Item "XX123456", x = 0, y = 0 gives "1" & "123" & "0" &
						' "456" & "9" = "112304569".
						t.Text = "1" & sMapIden & x & sTemp & (9 - y)

						ret.Add(t)
					Next
				Next

			Case Else
				For x = 0 To NumParts - 1
					For y = 0 To NumParts - 1
						t = New udtRasterTextPoint
						t.X = x1 + dx * (x * 2 + 1)
						t.Y = y1 + dy * (y * 2 + 1)

						' Only a 2 by 2 grid gets quadrant names; y index 0 lies next to the
						' larger y value and is named north, and cells with x or y above 1 keep
						' the structure's default Text.
						Select Case x
							Case 0
								Select Case y
									Case 0
										t.Text = Item & " (NW)"
									Case 1
										t.Text = Item & " (SW)"
								End Select

							Case 1
								Select Case y
									Case 0
										t.Text = Item & " (NO)"
									Case 1
										t.Text = Item & " (SO)"
								End Select
						End Select

						ret.Add(t)
					Next
				Next
		End Select

		Return ret
	End Function

	''' <summary>
	''' Returns only the NumParts - 1 interior points that split the segment evenly, never the
	''' endpoints; for (0,0) to (10,0) with NumParts 4 the steps are 2.5, 5 and 7.5, which CInt
	''' rounds to even as 2, 5 and 8. NumParts of 1 or less yields an empty list.
	''' </summary>
	Private Function PointsFromLine(oPoint1 As System.Drawing.Point, oPoint2 As System.Drawing.Point, NumParts As Integer) As List(Of System.Drawing.Point)
		Dim ret As New List(Of System.Drawing.Point)
		Dim dx As Double
		Dim dy As Double

		dx = oPoint2.X - oPoint1.X
		dy = oPoint2.Y - oPoint1.Y

		dx /= NumParts
		dy /= NumParts

		For i As Integer = 1 To NumParts - 1
			ret.Add(New System.Drawing.Point(CInt(oPoint1.X + dx * i), CInt(oPoint1.Y + dy * i)))
		Next

		Return ret
	End Function

#End Region

#Region "OverlaySelection"

	''' <summary>
	''' Empties only the highlight layer; the selected originals stay untouched in their own
	''' overlays.
	''' </summary>
	Public Sub ClearSelection()
		Me.OverlaySelection.Leere()
	End Sub

	''' <summary>
	''' Resolves the layer that owns the item and selects every item in it with the same Tag; an
	''' item found in no overlay selects nothing.
	''' </summary>
	Public Sub AddSelectionByTag(oItem As Object, Tag As Object)
		Dim oOverlay As WebTile.Steuerung.Kartenebene

		oOverlay = Me.EbeneVon(oItem)
		If oOverlay Is Nothing Then Exit Sub

		Call Me.AddSelectionByTag(oOverlay, Tag)
	End Sub

	''' <summary>
	''' Scans the overlays in order and returns the first layer whose marker, line or polygon
	''' collection contains the item; any other item type, or an item in no layer, gives Nothing.
	''' </summary>
	Public Function EbeneVon(oItem As Object) As WebTile.Steuerung.Kartenebene
		If oItem Is Nothing Then Return Nothing

		For Each oItem2 As clsMapOverlay In Me.Overlays
			Dim oOverlay As WebTile.Steuerung.Kartenebene = oItem2.Overlay
			Dim oMarker As WebTile.Steuerung.Markierung
			Dim oShape As WebTile.Steuerung.Linienzug
			Dim oPolygon As WebTile.Steuerung.Vieleck

			oMarker = TryCast(oItem, WebTile.Steuerung.Markierung)
			If TypeOf oMarker Is WebTile.Steuerung.Markierung Then
				If oOverlay.Markierungen.Contains(oMarker) Then Return oOverlay
			Else
				oShape = TryCast(oItem, WebTile.Steuerung.Linienzug)
				If TypeOf oShape Is WebTile.Steuerung.Linienzug Then
					If oOverlay.Linienzuege.Contains(oShape) Then Return oOverlay
				Else
					oPolygon = TryCast(oItem, WebTile.Steuerung.Vieleck)
					If TypeOf oPolygon Is WebTile.Steuerung.Vieleck Then
						If oOverlay.Vielecke.Contains(oPolygon) Then Return oOverlay
					End If
				End If
			End If
		Next

		Return Nothing
	End Function

	''' <summary>
	''' Tags are compared by reference with Is, so only the same object matches, and a Tag of
	''' Nothing matches every item without a tag. There is no check for items already highlighted,
	''' so repeated calls add further copies.
	''' </summary>
	Public Sub AddSelectionByTag(oOverlay As WebTile.Steuerung.Kartenebene, Tag As Object)
		For Each item As WebTile.Steuerung.Markierung In oOverlay.Markierungen
			If item.Tag Is Tag Then
				Me.AddSelectionInt(item)
			End If
		Next

		For Each item As WebTile.Steuerung.Linienzug In oOverlay.Linienzuege
			If item.Tag Is Tag Then
				Me.AddSelectionInt(item)
			End If
		Next

		For Each item As WebTile.Steuerung.Vieleck In oOverlay.Vielecke
			If item.Tag Is Tag Then
				Me.AddSelectionInt(item)
			End If
		Next
	End Sub

	Public Sub AddSelection(oItem As WebTile.Steuerung.Markierung)
		Me.AddSelectionInt(oItem)
	End Sub

	Public Sub AddSelection(oItem As WebTile.Steuerung.Linienzug)
		Me.AddSelectionInt(oItem)
	End Sub

	Public Sub AddSelection(oItem As WebTile.Steuerung.Vieleck)
		Me.AddSelectionInt(oItem)
	End Sub

	''' <summary>
	''' Builds a highlighted copy of the item in OverlaySelection; the branches are chosen by
	''' runtime type, and objects of any other type are silently ignored.
	''' </summary>
	Private Sub AddSelectionInt(oItem As Object)
		Dim oMarker As WebTile.Steuerung.Markierung
		Dim oShape As WebTile.Steuerung.Linienzug
		Dim oPolygon As WebTile.Steuerung.Vieleck

		If TypeOf oItem Is WebTile.Steuerung.Markierung Then
			Dim oBitmap As System.Drawing.Bitmap
			Dim oGraphic As System.Drawing.Graphics
			Dim oNew As WebTile.Steuerung.Markierung

			oMarker = CType(oItem, WebTile.Steuerung.Markierung)

			' The highlight bitmap is 20 pixels larger than the marker in each direction, leaving
			' room for the ring around it; a 16 by 16 marker gives a 36 by 36 bitmap.
			oBitmap = New System.Drawing.Bitmap(oMarker.Groesse.Width + 20,
																					oMarker.Groesse.Height + 20)
			oGraphic = System.Drawing.Graphics.FromImage(oBitmap)
			Using myPen1 As New System.Drawing.Pen(System.Drawing.Color.DarkGray, 5),
						myPen2 As New System.Drawing.Pen(System.Drawing.Color.Yellow, 3)

				' The ellipse starts at 4,4 with size + 13, so for a 16 by 16 marker it runs from
				' 4 to 33, and the 5 pixel pen reaches from about 1.5 to 35.5, still inside the 36
				' pixel bitmap. Drawing the wide dark gray pen first and the narrower yellow pen
				' on the same path leaves a yellow ring with a gray edge.
				oGraphic.DrawEllipse(myPen1, 4, 4, oMarker.Groesse.Width + 13, oMarker.Groesse.Height + 13)
				oGraphic.DrawEllipse(myPen2, 4, 4, oMarker.Groesse.Width + 13, oMarker.Groesse.Height + 13)
			End Using
			oGraphic.Dispose()

			' The marker gets its own copy of the bitmap, so the working bitmap can be disposed
			' further down.
			oNew = New WebTile.Steuerung.Markierung(New PunktLatLng(oMarker.Position.Lat, oMarker.Position.Lng), New Bitmap(oBitmap))
			With oNew
				.Groesse = oBitmap.Size
				' The offset centres the ring on the marker position; for a 36 pixel bitmap
				' CInt(-18) - 1 gives -19 in each direction.
				.Versatz = New System.Drawing.Point(CInt(oBitmap.Size.Width / 2 * -1) - 1,
																						CInt(oBitmap.Size.Height / 2 * -1) - 1)

				' The copy carries the original hint text but never shows it, so hovering over the
				' highlight does not display it a second time.
				.HinweisZeigen = WebTile.Steuerung.HinweisArt.Niemals
				.Hinweis = oMarker.Hinweis
				.Tag = oMarker.Tag
				.IstSichtbar = True
			End With
			oBitmap.Dispose()

			Me.OverlaySelection.Markierungen.Add(oNew)
		Else
			oShape = TryCast(oItem, WebTile.Steuerung.Linienzug)
			If TypeOf oShape Is WebTile.Steuerung.Linienzug Then
				' The line copy keeps the original points, name, width and tag and only changes
				' its colour to yellow.
				Dim oNew As New WebTile.Steuerung.Linienzug(oShape.Punkte, oShape.Name)

				With oNew
					.Linienfarbe = System.Drawing.Color.Yellow
					.Linienstaerke = oShape.Linienstaerke
					.Tag = oShape.Tag
					.IstSichtbar = True
				End With

				Me.OverlaySelection.Linienzuege.Add(oNew)
			Else
				oPolygon = TryCast(oItem, WebTile.Steuerung.Vieleck)
				If TypeOf oPolygon Is WebTile.Steuerung.Vieleck Then
					Dim oNew As New WebTile.Steuerung.Vieleck(oPolygon.Punkte, oPolygon.Name)

					With oNew
						.Linienfarbe = System.Drawing.Color.Yellow
						.Linienstaerke = oPolygon.Linienstaerke
						' Alpha 64 gives a translucent yellow fill, so the map under the selected
						' polygon stays visible.
						.Fuellfarbe = System.Drawing.Color.FromArgb(64, System.Drawing.Color.Yellow)
						.Tag = oPolygon.Tag
						.IstSichtbar = True
					End With

					' The holes are taken over so the highlight has the same cut-outs as the
					' original polygon.
					oNew.Loecher.AddRange(oPolygon.Loecher)

					Me.OverlaySelection.Vielecke.Add(oNew)
				End If
			End If
		End If
	End Sub

#End Region

#Region "Selektionsmöglichkeiten aus der Karte"

	''' <summary>
	''' Computes the visible pixel rectangle, restricted to the provider's valid extent when a
	''' provider is set, converts it to coordinates, projects them into the provider's EPSG system
	''' and draws the current image of each visible WMS service at the rectangle's top-left corner,
	''' in the order of the sorted keys.
	''' </summary>
	Private Sub DrawOverlayImagesOnMap(ByRef oGraphic As System.Drawing.Graphics, Force As Boolean)
		Dim oSort As List(Of String)
		Dim oWMS As clsWMSService
		Dim oAusdehnungWMS As Ausdehnung
		Dim oImage As System.Drawing.Image
		Dim nImageLeft As Integer = 0
		Dim nImageTop As Integer = 0
		Dim nImageBottom As Integer = Me.MapControl.Height
		Dim nImageRight As Integer = Me.MapControl.Width
		Dim oTopLeft As PunktLatLng
		Dim oBottomRight As PunktLatLng
		Dim oBildpunkt As System.Drawing.Point
		Dim Proj4_To As String
		Dim sSRS As String = "EPSG:3857"
		Dim dScale As Double
		Dim dProj_Left As Double
		Dim dProj_Bottom As Double
		Dim dProj_Right As Double
		Dim dProj_Top As Double
		Dim bIsCarthesian_Div As Boolean 'für Carthesische Projektionen

		Dim lngEPSG As Integer

		'sichtb. Bereich bestimmen, ggf. auf sichtbaren Bildbereich beschränken.

		Dim oExtentGueltig As RechteckLatLng

		Dim nLngLef As Double
		Dim nLatBot As Double
		Dim nLngRig As Double
		Dim nLatTop As Double

		' The valid extent's lower-left corner gives the left and bottom pixel edges, and its
		' upper-right corner gives the right and top edges.
		If MapControl.Dienst IsNot Nothing Then
			'Bereich einschränken, wenn möglich
			oExtentGueltig = MapControl.Dienst.Gueltig
			oTopLeft = New PunktLatLng(oExtentGueltig.Unten, oExtentGueltig.Links)
			oBildpunkt = MapControl.NachBildschirm(oTopLeft)
			nImageLeft = oBildpunkt.X
			nImageBottom = oBildpunkt.Y

			oTopLeft = New PunktLatLng(oExtentGueltig.Oben, oExtentGueltig.Rechts)
			oBildpunkt = MapControl.NachBildschirm(oTopLeft)
			nImageRight = oBildpunkt.X
			nImageTop = oBildpunkt.Y

			' Each edge is clamped to the control, so a valid extent larger than the view shrinks
			' to the visible area.
			nImageLeft = Math.Min(Math.Max(nImageLeft, 0), Me.MapControl.Width)
			nImageRight = Math.Min(Math.Max(nImageRight, 0), Me.MapControl.Width)
			nImageTop = Math.Min(Math.Max(nImageTop, 0), Me.MapControl.Height)
			nImageBottom = Math.Min(Math.Max(nImageBottom, 0), Me.MapControl.Height)

			' A rectangle with no height or width means the valid extent is outside the view, so
			' nothing is drawn.
			If nImageBottom - nImageTop <= 0 Then Exit Sub
			If nImageRight - nImageLeft <= 0 Then Exit Sub

			'Koordinaten des sichtbaren Bereiches bestimmen
			oTopLeft = MapControl.NachKoordinate(nImageLeft, nImageBottom)
			nLngLef = oTopLeft.Lng
			nLatBot = oTopLeft.Lat

			oBottomRight = MapControl.NachKoordinate(nImageRight, nImageTop)
			nLngRig = oBottomRight.Lng
			nLatTop = oBottomRight.Lat
		Else
			oTopLeft = MapControl.NachKoordinate(nImageLeft, nImageBottom)
			nLngLef = oTopLeft.Lng
			nLatBot = oTopLeft.Lat

			oBottomRight = MapControl.NachKoordinate(nImageRight, nImageTop)
			nLngRig = oBottomRight.Lng
			nLatTop = oBottomRight.Lat
		End If

		bIsCarthesian_Div = False
		If Not bIsCarthesian_Div Then
			lngEPSG = Me.Maps.Epsg(Me.MapProvider)
			sSRS = "EPSG:" & lngEPSG
			' An EPSG of 0 yields an empty Proj4 string, which the following check treats as
			' WGS84, leaving the coordinates unprojected.
			Proj4_To = If(lngEPSG = 0, "", Me.CoordSys.GetProj4String(lngEPSG)) 'WWW Mercartor

			dProj_Left = nLngLef
			dProj_Bottom = nLatBot
			dProj_Right = nLngRig
			dProj_Top = nLatTop

			If Proj4_To.Trim = "" OrElse Proj4_To = cProj4WGS Then
				Proj4_To = cProj4WGS
			Else
				' If either corner fails to project, both corners go back to WGS84 and the SRS is
				' set to match, so the area and the SRS never disagree.
				If Not Me.Proj.ProjectPoint(dProj_Left, dProj_Bottom, cProj4WGS, Proj4_To) OrElse
							Not Me.Proj.ProjectPoint(dProj_Right, dProj_Top, cProj4WGS, Proj4_To) Then
					dProj_Left = nLngLef
					dProj_Bottom = nLatBot
					dProj_Right = nLngRig
					dProj_Top = nLatTop
					Proj4_To = cProj4WGS
					sSRS = "EPSG:" & cEPSGWGS
				End If
			End If

			oSort = Me.WMSServices.GetWMSServiceKeysSortedByIDSort
			For Each oKey As String In oSort
				If Not Me.IsOverlayVisible(oKey) Then Continue For

				oWMS = Me.WMSServices.GetWMSServiceByKey(oKey)
				' The intersection test uses the unprojected bounds, because the service extent it
				' is compared with is in WGS84.
				oAusdehnungWMS = New Ausdehnung(nLngLef, nLatBot, nLngRig, nLatTop)

				If oWMS.ServiceExtentWGS84.Schneidet(oAusdehnungWMS) Then
					' With Force, ClearImage is called on the service before its size and area are
					' set again.
					If Force Then
						oWMS.ClearImage()
					End If
					With oWMS
						.SRS = sSRS 'muß bleiben
						.SetSize(nImageRight - nImageLeft, nImageBottom - nImageTop) 'muß vor SetArea erfolgen!
						.SetArea(New Ausdehnung(dProj_Left, dProj_Bottom, dProj_Right, dProj_Top),
								 Proj4_To, False)
					End With


					'Mindest- und höchstmaßstab auf angeforderten Kartenmaßstab beziehen (11.10.21)
					dScale = Me.ScaleHintMin(oKey)
					' A per-key value of -1 falls back to the service's own limit when that is
					' positive; a limit of 0 or less turns the check off. For example, a minimum
					' of 5000 with an image scale of 3000 skips the service.
					If dScale = -1 AndAlso oWMS.ScaleHint_Min > 0 Then
						dScale = oWMS.ScaleHint_Min
					End If
					If dScale > 0 AndAlso oWMS.ScaleHint_Image < dScale Then Continue For

					dScale = Me.ScaleHintMax(oKey)
					If dScale = -1 AndAlso oWMS.ScaleHint_Max > 0 Then
						dScale = oWMS.ScaleHint_Max
					End If
					If dScale > 0 AndAlso oWMS.ScaleHint_Image > dScale Then Continue For

					'Wenn oWMS.SRS = sActSRS, dann vmtl schon in richtiger Projektion erstellt. 
					'Daher kein Zuschnitt hier mehr nötig, 
					'Dann nur kopieren - nicht "Ausschnitt kopieren" o.ä. (11.10.21)

					oImage = oWMS.Image
					If oImage Is Nothing Then Continue For

					'#5862: nur zeichnen, wenn gültig (11.12.23)
					If Not oWMS.ImageValid Then Continue For

					' The image is drawn at the clipped top-left corner without scaling, so it
					' must already have the size set above.
					oGraphic.DrawImage(oImage, nImageLeft, nImageTop)
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Always records the geographic position under the cursor for MapClick, whatever the button;
	''' only the left button sets the pressed flag.
	''' </summary>
	Private Sub MapControl_MouseDown(sender As Object, e As MouseEventArgs) Handles MapControl.MouseDown
		_Last_Position_MouseDown = Me.MapControl.NachKoordinate(e.X, e.Y)

		Select Case e.Button
			Case MouseButtons.Left
				_IsMouseDown = True
		End Select

		Select Case _MapFunction
			Case eMapFunction.IdentifyItems
				'Start-Punkt für markieren merken
				If _IdentifyWMSKey = "" Then
					_MapUserStartPoint = e.Location
				End If

				_MapUserRect = Rectangle.Empty

			Case eMapFunction.Messure
				Select Case e.Button
					Case MouseButtons.Left
						' The first left click of a measurement also becomes the start point; each
						' left click adds a vertex in map coordinates, and a right click removes
						' the last vertex if there is one.
						If _MapUserPoints.Count = 0 Then
							_MapUserStartPoint = e.Location
						End If

						_MapUserPoints.Add(Me.MapControl.NachKoordinate(e.Location.X, e.Location.Y))
					Case MouseButtons.Right
						If _MapUserPoints.Count > 0 Then
							_MapUserPoints.RemoveAt(_MapUserPoints.Count - 1)
						End If
				End Select
		End Select

	End Sub

	''' <summary>
	''' Only left-button releases act; any other button returns before any mode is handled.
	''' </summary>
	Private Sub MapControl_MouseUp(sender As Object, e As MouseEventArgs) Handles MapControl.MouseUp
		Dim oTo As PunktLatLng = Me.MapControl.NachKoordinate(e.X, e.Y)
		Dim oFrom As PunktLatLng = New PunktLatLng()
		Dim oPntE As System.Drawing.Point

		Select Case e.Button
			Case MouseButtons.Left
				_IsMouseDown = False
			Case Else
				Exit Sub
		End Select

		Select Case _MapFunction
			Case eMapFunction.IdentifyItems
				oPntE = New System.Drawing.Point(e.X, e.Y)
				If _IdentifyWMSKey <> "" Then
					Me.DoIdentifyItemsWMS(oPntE, _IdentifyWMSKey)
					_MapUserStartPoint = New System.Drawing.Point()
					_MapUserRect = Rectangle.Empty
				Else
					' A start point of (0,0) counts as "no start", so a drag begun exactly at the
					' top-left pixel is treated as a single click at latitude and longitude 0.
					If _MapUserStartPoint.X > 0 OrElse _MapUserStartPoint.Y > 0 Then
						'richtiger Start kann mit rechtem Klick verschieden sein. Dann Shift-Taste verwenden und neutralisieren
						oFrom = Me.MapControl.NachKoordinate(_MapUserStartPoint.X, _MapUserStartPoint.Y)
					Else
						oFrom.Lng = 0
						oFrom.Lat = 0
					End If
					Call Me.DoIdentifyItems(oFrom, oTo, oPntE)
					' The start point and rectangle are reset after each identify, so the next
					' drag starts fresh.
					_MapUserStartPoint = New System.Drawing.Point()
					_MapUserRect = Rectangle.Empty
				End If

			Case eMapFunction.IdentifyItemsWMS
				oPntE = New System.Drawing.Point(e.X, e.Y)
				Me.DoIdentifyItemsWMS(oPntE, "")

			Case eMapFunction.MapClick
				' The event reports the mouse-down position, not the release position.
				RaiseEvent MapClicked(_Last_Position_MouseDown)
		End Select

	End Sub

	Private Sub cboOverlays_Popup()
		Dim oItem As BarSubItem

		oItem = _Bars.GetSubItem(eMapMenu.Overlays)
		If oItem Is Nothing Then
			Exit Sub
		End If

		SetOverlayMenuChecks(oItem.ItemLinks)
	End Sub

	''' <summary>
	''' Walks submenus recursively and sets each overlay check item from the current visibility,
	''' using its Tag as the overlay key; items without a Tag are skipped.
	''' </summary>
	Private Sub SetOverlayMenuChecks(oLinks As BarItemLinkCollection)
		Dim oSubItem As BarSubItem
		Dim oCheckItem As BarCheckItem

		For Each oLink As BarItemLink In oLinks
			Select Case True
				Case TypeOf oLink.Item Is BarSubItem
					oSubItem = oLink.Item
					SetOverlayMenuChecks(oSubItem.ItemLinks)

				Case TypeOf oLink.Item Is BarCheckItem
					oCheckItem = oLink.Item
					If oCheckItem.Tag Is Nothing Then Continue For

					_Bars.SetVisible(oCheckItem, True)
					oCheckItem.Checked = Me.IsOverlayVisible(oCheckItem.Tag.ToString)
			End Select
		Next
	End Sub


	Private Sub TimerToolTip_Tick(sender As Object, e As EventArgs) Handles TimerToolTip.Tick
		' The timer is switched off first, so each start shows the hint at most once.
		Me.TimerToolTip.Enabled = False
		If Me.IsShowToolTips Then
			If _Timer_ToolTip <> "" Then
				Me.ToolTipController.ShowHint(_Timer_ToolTip, Control.MousePosition)
			End If
		End If
	End Sub

	Private Sub MapControl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MapControl.MouseDoubleClick
		Select Case _MapFunction
			Case eMapFunction.Messure
				' A double-click in measure mode drops all measured points and repaints to remove
				' the drawn line.
				_MapUserPoints.Clear()
				Me.MapControl.Invalidate()
		End Select
	End Sub

	Private Sub MapControl_Resize(sender As Object, e As EventArgs) Handles MapControl.Resize
		' The stored zoom step is reset to -1 before the forced refresh after a resize.
		Me._Last_ZoomStep = -1
		Me.RefreshMap(True)
	End Sub

#End Region

	''' <summary>
	''' Einen Kachelbereich für die angegebene Ausdehnung und Zoomstufe ermitteln
	''' </summary>
	''' <param name="oExtent">Rechteck des Bereiches</param>
	''' <param name="oProvider">Provider, für den Ausschnitt berechnet werden soll</param>
	''' <param name="nZoom">Zoomstufe</param>
	''' <param name="oTopLeft">Kachel der oberen linken Ecke</param>
	''' <param name="oBottomRight">Kachel der unteren rechten Ecke</param>
	Private Sub GetTileRange(oExtent As WebTile.Geometrie.RechteckLatLng, oProvider As WebTile.Provider.WebTileProvider,
													 nZoom As Integer, ByRef oTopLeft As WebTile.Geometrie.KachelPunkt, ByRef oBottomRight As WebTile.Geometrie.KachelPunkt)
		' Each corner of the extent is converted to a pixel at the given zoom and then to the tile
		' that contains that pixel.
		oTopLeft = oProvider.Projektion.NachKachel(oProvider.Projektion.NachBildpunkt(oExtent.EckeObenLinks, nZoom))
		oBottomRight = oProvider.Projektion.NachKachel(oProvider.Projektion.NachBildpunkt(oExtent.EckeUntenRechts, nZoom))
	End Sub

	''' <summary>
	''' Anzahl der zwischen zwei Zoomstufen (incl. beider) zum Kopieren benötigten Kacheln zurückgeben
	''' </summary>
	''' <param name="oExtent">Rechteck der zu kopierenden Region</param>
	''' <param name="nMaxZoom">Zuletzt zu kopierende bzw. zu ladende höchste Zoomstufe</param>
	''' <param name="oProvider">Provider (wenn Nothing, so wird der aktuell auf dem Bildschirm angezeigte verwendet)</param>
	''' <returns>Anzahl der benötigten Kacheln</returns>
	Public Function GetTileDownloadCount(oExtent As WebTile.Geometrie.RechteckLatLng, nMaxZoom As Integer, Optional oProvider As WebTile.Provider.WebTileProvider = Nothing) As Long
		' Adds up the width times the height of the tile rectangle for each zoom from the provider
		' minimum to nMaxZoom; for example 1 tile at one level and 2 by 2 at the next give 5. An
		' inverted range counts as 0 through Math.Max, and nMaxZoom below the minimum returns 0.
		Dim nAnzahl As Long

		If oProvider Is Nothing Then oProvider = Me.MapControl.Dienst

		If oProvider Is Nothing Then
			'Nichts zu laden
			Return 0

		Else
			Dim oTopLeft As WebTile.Geometrie.KachelPunkt
			Dim oBottomRight As WebTile.Geometrie.KachelPunkt
			Dim nCX As Long
			Dim nCY As Long

			nAnzahl = 0
			For i As Integer = oProvider.MinZoom To nMaxZoom
				Call Me.GetTileRange(oExtent, oProvider, i, oTopLeft, oBottomRight)
				nCX = Math.Max(oBottomRight.X - oTopLeft.X + 1, 0)
				nCY = Math.Max(oBottomRight.Y - oTopLeft.Y + 1, 0)
				nAnzahl += nCX * nCY
			Next

			Return nAnzahl
		End If
	End Function

	''' <summary>
	''' Kacheln bis einschließlich höchster Zoomstufe aus dem Internet in den Lokalen Cache laden
	''' </summary>
	''' <param name="oExtent">Rechteck der zu ladenden Region in WGS84</param>
	''' <param name="nMaxZoom">Zuletzt zu ladende höchste Zoomstufe</param>
	''' <param name="oProvider">Provider (wenn Nothing, so wird der aktuell im MapControl angeschaltete verwendet)</param>
	''' <param name="bSkipExisting">Schon im Cache vorhandene Kacheln nicht erneut laden</param>
	''' <param name="oProgress">Optional IProgressTask (Form mit Fortschritsanzeige sowie Abbruchbutton .IsCancelRequested) für diesen Vorgang</param>
	''' <returns>Anzahl der aus dem Internet geholten Kacheln</returns>
	Public Function DownloadTiles(oExtent As WebTile.Geometrie.RechteckLatLng, nMaxZoom As Integer, Optional oProvider As WebTile.Provider.WebTileProvider = Nothing, Optional bSkipExisting As Boolean = True, Optional oProgress As BaseClasses.IProgressTask = Nothing) As Long
		' Returns only the tiles actually fetched from the provider; cached tiles that are skipped
		' and failed fetches still advance the progress value but are not counted.
		If oProvider Is Nothing Then oProvider = Me.MapControl.Dienst
		If oProvider Is Nothing Then Return 0

		Dim oCache As WebTile.Kacheln.IKachelSpeicher = Me.TileCache
		If oCache Is Nothing Then Return 0

		Dim nAnzahl As Long = Me.GetTileDownloadCount(oExtent, nMaxZoom, oProvider)
		Dim nCount As Long = 0
		Dim nLoaded As Long = 0

		If oProgress IsNot Nothing Then
			oProgress.IsShowFooterText = True
			oProgress.FooterText = ""
		End If

		For i As Integer = oProvider.MinZoom To nMaxZoom
			If oProgress IsNot Nothing Then
				' Cancellation is checked at every loop level: Exit For in the inner loop leaves
				' only the y loop, and the checks in the x and zoom loops then end the outer
				' loops.
				If oProgress.IsCancelRequested Then Exit For
				oProgress.InfoText = "Zoomstufe " & i & " von " & nMaxZoom
			End If

			Dim oTopLeft As WebTile.Geometrie.KachelPunkt
			Dim oBottomRight As WebTile.Geometrie.KachelPunkt

			Me.GetTileRange(oExtent, oProvider, i, oTopLeft, oBottomRight)
			For x As Long = oTopLeft.X To oBottomRight.X
				If oProgress IsNot Nothing Then
					If oProgress.IsCancelRequested Then Exit For
				End If

				For y As Long = oTopLeft.Y To oBottomRight.Y
					Dim oKachel As New WebTile.Geometrie.KachelPunkt(x, y)
					Dim btDaten() As Byte

					If oProgress IsNot Nothing Then
						If oProgress.IsCancelRequested Then Exit For
						oProgress.FooterText = "Lade Kachel: " & oKachel.X & "-" & oKachel.Y
					End If

					'schon im Cache vorhanden?
					If bSkipExisting Then
						btDaten = oCache.Lies(oProvider.Kennung, oKachel, i)
						' An empty byte array counts as missing, so such a tile is fetched again.
						If btDaten IsNot Nothing AndAlso btDaten.Length > 0 Then
							nCount += 1
							If oProgress IsNot Nothing Then oProgress.Value = CInt(nCount)
							Continue For
						End If
					End If

					btDaten = oProvider.HoleKachel(oKachel, i)
					' Empty or failed fetches are not written to the cache.
					If btDaten IsNot Nothing AndAlso btDaten.Length > 0 Then
						oCache.Schreib(oProvider.Kennung, oKachel, i, btDaten)
						nLoaded += 1
					End If

					nCount += 1
					If oProgress IsNot Nothing Then oProgress.Value = CInt(nCount)
				Next
			Next
		Next

		If oProgress IsNot Nothing Then
			oProgress.IsShowFooterText = False
			oProgress.FooterText = ""
		End If

		Return nLoaded
	End Function

	''' <summary>
	''' Kachelkoordinate mit Zoom zu angegebenem Punkt zurückgeben
	''' </summary>
	''' <param name="oPoint">Punkt in der Karte (WGS84)</param>
	''' <param name="oTile">Kachelkoordinate bei oPoint</param>
	''' <param name="nZoom">Zoomstufe für oTile</param>
	''' <returns>Erfolgsanzeige</returns>
	Private Function GetTileAt(oPoint As WebTile.Geometrie.PunktLatLng, ByRef oTile As WebTile.Geometrie.KachelPunkt, ByRef nZoom As Integer) As Boolean
		' Uses the control's current zoom, so the tile matches what is on screen; returns False
		' when no provider is set.
		Dim oProvider As WebTile.Provider.WebTileProvider = Me.MapControl.Dienst
		If oProvider Is Nothing Then Return False

		nZoom = Me.MapControl.Zoom
		oTile = oProvider.Projektion.NachKachel(oProvider.Projektion.NachBildpunkt(oPoint, nZoom))

		Return True
	End Function

	''' <summary>
	''' Adresse auslesen, von der die angezeigte Kachel geladen  wird
	''' </summary>
	''' <param name="oPoint">Punkt in der Karte (WGS84)</param>
	''' <returns>Kachel-Adresse</returns>
	Public Function GetTileUrl(oPoint As WebTile.Geometrie.PunktLatLng) As String
		Return Me.MapControl.KachelanschriftBei(oPoint)
	End Function

	''' <summary>
	''' Kachel nochmal runterladen
	''' </summary>
	''' <param name="oPoint">Punkt in der Karte (WGS84)</param>
	''' <returns>Erfolgsanzeige</returns>
	Public Function ReloadTile(oPoint As WebTile.Geometrie.PunktLatLng) As Boolean
		Dim oTile As WebTile.Geometrie.KachelPunkt
		Dim nZoom As Integer

		' Returns False when there is no provider, no tile manager or the reload fails; the map is
		' refreshed only after a successful reload.
		If Not Me.GetTileAt(oPoint, oTile, nZoom) Then Return False
		If Me.MapControl.Verwalter Is Nothing Then Return False
		If Not Me.MapControl.Verwalter.LadeKachelNeu(Me.MapControl.Dienst, oTile, nZoom) Then Return False

		Me.RefreshMap(False)

		Return True
	End Function

End Class
