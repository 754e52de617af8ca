' Keeps one raster image together with its map extent (left, right, top and bottom edges) and a
' PROJ4 string naming the coordinate system, so that pixels and map coordinates can be converted
' in both directions. The image comes from an image file with its world file and .prj, from a WMS
' service, or from tiles stitched together from a web tile provider. Geometries, text, markers and
' a scale bar are then drawn onto it, and Save writes it back with a world file and a .prj. BAx
' and BAy are derived from the extent and the current pixel size, and GetImagePoint and
' GetMapPoint are built on them. Every drawing method first calls CheckPixelFormat, because GDI+
' cannot draw onto indexed pixel formats. Constructors and loaders call Dispose first, so at most
' one image is owned at a time.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports NetTopologySuite.Geometries
Imports DotSpatial.Controls
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.Components

Public Class clsGeoRefImage

#Region "Variablen"
	''' <summary>
	''' Created on first use through CoordSystems. Every PROJ4, EPSG and ESRI lookup in the class
	''' goes through it.
	''' </summary>
	Private _CoordSys As clsCoordinateSystems = Nothing
	''' <summary>
	''' Created on first use through Proj. It reprojects points and geometries between the caller's
	''' system and the image's system.
	''' </summary>
	Private _Proj As clsProjection = Nothing
	''' <summary>
	''' Target of every drawing call. CheckPixelFormat, MakeColorTransparent and the loaders can
	''' swap in a new object and dispose the old one, so a reference taken earlier from Image can
	''' end up pointing at a disposed image.
	''' </summary>
	Private _Image As Image = Nothing
	''' <summary>
	''' Set only by MakeColorTransparent. On success it is the same object as _Image.
	''' </summary>
	Private _Bitmap As Bitmap = Nothing

	''' <summary>
	''' Map x of the left image edge. Together with the other three edges it defines the extent that
	''' BAx, BAy, GetImagePoint and GetMapPoint all work from.
	''' </summary>
	Private _xLeft As Double = 0

	''' <summary>
	''' Map y of the bottom image edge. With world-file data it is yTop plus height times the
	''' (normally negative) y pixel size, so it is usually below _yTop.
	''' </summary>
	Private _yBottom As Double = 0

	Private _xRight As Double = 0

	Private _yTop As Double = 0

	''' <summary>
	''' An empty string means no known coordinate system. ProjectionInfo then returns Nothing, EPSG
	''' returns 0 and ESRIString returns an empty string.
	''' </summary>
	Private _PROJ4 As String = ""
	Private _Name As String = ""
	Private _Tag As Object = Nothing

	''' <summary>
	''' Name of the file whose loading last failed. The Image getter compares against it so that it
	''' does not try the same file again.
	''' </summary>
	Private _LastErrorLoadFile As String = ""
	Private _IsValid As Boolean = False
	''' <summary>
	''' Factor by which a loaded image was shrunk. World-file and SetData pixel sizes are divided by
	''' it. A value of 0, as after the parameterless constructor or an unshrunk file load, skips
	''' that division.
	''' </summary>
	Private _Scale As Double = 0
	Private _Copyright As String = ""

	Private ReadOnly Property Proj As clsProjection
		Get
			If _Proj Is Nothing Then _Proj = New clsProjection
			Return _Proj
		End Get
	End Property

	Private ReadOnly Property CoordSystems As clsCoordinateSystems
		Get
			If _CoordSys Is Nothing Then _CoordSys = New clsCoordinateSystems
			Return _CoordSys
		End Get
	End Property

#End Region '######################################################################################################################################################################################################################################################

#Region "Eigenschaften"


	''' <summary>
	''' Reloads lazily from _Name when no image is held, the file exists and it is not the file that
	''' last failed. Either way, the result is first converted to 32bpp ARGB.
	''' </summary>
	Public ReadOnly Property Image As Image
		Get
			If _Image Is Nothing Then
				If IO.File.Exists(_Name) Then
					If _LastErrorLoadFile <> _Name Then
						_Image = Image.FromFile(_Name)
					End If
				End If
			End If
			CheckPixelFormat()
			Return _Image
		End Get
	End Property

	''' <summary>
	''' Default indexed property. It stamps a framed scale bar, 40% of the image width, 10 px from
	''' the left and bottom edges. The bar is drawn into the held image itself, so every read adds
	''' another bar to it. Example: a 1000 px wide image asks GetScaleBar for a 400 px bar.
	''' </summary>
	Default Public ReadOnly Property ImageWithScaleBar(ByVal TextSize As Integer) As Image
		Get
			Dim oImage As Image = Me.Image
			If oImage Is Nothing Then Return Nothing

			Dim oScaleBar As Image = Me.GetScaleBar(CInt(oImage.Width * 0.4), True, TextSize)
			If Not oScaleBar Is Nothing Then
				Using oGraph As Graphics = Graphics.FromImage(oImage)
					oGraph.DrawImage(oScaleBar, 10, oImage.Height - 10 - oScaleBar.Height)
				End Using
			End If
			' The scale bar is a temporary bitmap owned here, so it is disposed once it has been
			' copied into the image.
			If Not oScaleBar Is Nothing Then oScaleBar.Dispose()
			oScaleBar = Nothing
			Return oImage
		End Get
	End Property

	Public ReadOnly Property xLeft As Double
		Get
			Return _xLeft
		End Get
	End Property

	Public ReadOnly Property xRight As Double
		Get
			Return _xRight
		End Get
	End Property

	Public ReadOnly Property yBottom As Double
		Get
			Return _yBottom
		End Get
	End Property

	Public ReadOnly Property yTop As Double
		Get
			Return _yTop
		End Get
	End Property

	''' <summary>
	''' Nothing is stored as an empty string, and any other value is trimmed.
	''' </summary>
	Public Property Copyright As String
		Get
			Return _Copyright
		End Get
		Set(value As String)
			_Copyright = If(IsNothing(value), "", value.Trim)
		End Set
	End Property

	Public Property Tag As Object
		Get
			Return _Tag
		End Get
		Set(value As Object)
			_Tag = value
		End Set
	End Property

	Public Property IsValid As Boolean
		Get
			Return _IsValid
		End Get
		Set(value As Boolean)
			_IsValid = value
		End Set
	End Property

	Public ReadOnly Property ProjectionInfo As ProjectionInfo
		Get
			If _PROJ4.Trim = "" Then Return Nothing
			Return CoordSystems.GetProjectionInfo(_PROJ4)
		End Get
	End Property

	''' <summary>
	''' Returning Nothing from an Integer property yields 0. Callers such as Save use EPSG &gt; 0 to
	''' mean a known system.
	''' </summary>
	Public ReadOnly Property EPSG As Integer
		Get
			If _PROJ4.Trim = "" Then Return Nothing
			Return CoordSystems.GetEPSGFromProj4String(_PROJ4)
		End Get
	End Property

	Public Property PROJ4 As String
		Get
			Return _PROJ4
		End Get
		Set(value As String)
			_PROJ4 = value
		End Set
	End Property

	Public ReadOnly Property ESRIString As String
		Get
			If _PROJ4.Trim = "" Then Return ""
			Return CoordSystems.GetESRIString(_PROJ4)
		End Get
	End Property

	''' <summary>
	''' Reads _Image directly, so it does not trigger the lazy file load. With no image, Nothing
	''' becomes 0 for the Integer result.
	''' </summary>
	Public ReadOnly Property Width As Integer
		Get
			If _Image Is Nothing Then
				Return Nothing
			Else
				Return _Image.Width
			End If
		End Get
	End Property

	Public ReadOnly Property Height As Integer
		Get
			If _Image Is Nothing Then
				Return Nothing
			Else
				Return _Image.Height
			End If
		End Get
	End Property

	''' <summary>
	''' Map units per pixel horizontally, worked out from the current pixel width, so it follows any
	''' resize of the image. Example: xLeft 1000, xRight 3000, 1000 px gives 2. It returns 0 when
	''' there is no image or the width is zero.
	''' </summary>
	Public ReadOnly Property BAx As Double
		Get
			If _Image Is Nothing Then Return 0
			If _Image.Width = 0 Then Return 0
			Return (_xRight - _xLeft) / _Image.Width
		End Get
	End Property

	''' <summary>
	''' Map units per pixel vertically, measured from top to bottom, so it is negative when yTop
	''' lies above yBottom. This is the same sign as the fourth value of a world file. Example: yTop
	''' 5000, yBottom 4000, 500 px gives -2.
	''' </summary>
	Public ReadOnly Property BAy As Double
		Get
			If _Image Is Nothing Then Return 0
			If _Image.Height = 0 Then Return 0
			Return (_yBottom - _yTop) / _Image.Height
		End Get
	End Property


#End Region '######################################################################################################################################################################################################################################################

#Region "Konstrukturen"

	Public Sub New()

	End Sub

	''' <summary>
	''' Takes world-file style parameters. The rotation arguments are not used. _Scale is set to 1
	''' so that SetData divides by 1, and EPSG 0 leaves _PROJ4 empty.
	''' </summary>
	Public Sub New(ByVal [Image] As Image, ByVal DeltaX As Double, ByVal RotationX As Double, ByVal RotationY As Double, ByVal DeltaY As Double, ByVal UpperLeftX As Double, ByVal UpperLeftY As Double)
		Me.Dispose()
		Me._Image = Image
		Me._Scale = 1
		Me.SetData(DeltaX, DeltaY, UpperLeftX, UpperLeftY, 0)
	End Sub

	''' <summary>
	''' The extent is taken as given, with no check that left &lt; right or bottom &lt; top, and the
	''' object is marked valid straight away.
	''' </summary>
	Public Sub New(ByVal [Image] As Image, ByVal xLeft As Double, ByVal yBottom As Double, ByVal xRight As Double, ByVal yTop As Double)
		Me.Dispose()
		Me._Image = Image
		Me._xLeft = xLeft
		Me._yBottom = yBottom
		Me._xRight = xRight
		Me._yTop = yTop
		Me._Scale = 1
		Me._IsValid = True
	End Sub

	''' <summary>
	''' Copies the DotSpatial extent's min and max into the four edges, with y max as the top.
	''' </summary>
	Public Sub New(ByVal [Image] As Image, ByVal Envelope As DotSpatial.Data.Extent)
		Me.Dispose()
		Me._Image = Image
		Me._xLeft = Envelope.MinX
		Me._yBottom = Envelope.MinY
		Me._xRight = Envelope.MaxX
		Me._yTop = Envelope.MaxY
		Me._Scale = 1
		Me._IsValid = True
	End Sub

	''' <summary>
	''' Same mapping as the DotSpatial overload, but for a NetTopologySuite Envelope.
	''' </summary>
	Public Sub New(ByVal [Image] As Image, ByVal Envelope As Envelope)
		Me.Dispose()
		Me._Image = Image
		Me._xLeft = Envelope.MinX
		Me._yBottom = Envelope.MinY
		Me._xRight = Envelope.MaxX
		Me._yTop = Envelope.MaxY
		Me._Scale = 1
		Me._IsValid = True
	End Sub

	''' <summary>
	''' Tries up to three decoders in turn: Image.FromFile, then Image.FromStream with embedded
	''' colour management, then FromStream without it. It stops at the first that succeeds. On total
	''' failure it records the file in _LastErrorLoadFile, clears _Name and the extent, and returns
	''' False.
	''' </summary>
	Public Function SetImageFromFile(ByVal FileName As String) As Boolean
		Dim oStream As IO.FileStream = Nothing
		Me.Dispose()
		' _Name is set before loading so that the Image getter can reload from it later. The
		' failure path clears it again.
		Me._Name = FileName
		'Zuerst mal mit der Standardroutine versuchen
		Try
			_Image = Image.FromFile(FileName)
		Catch ex As Exception
			If _Image IsNot Nothing Then _Image.Dispose()
			_Image = Nothing
		End Try


		'Wenn das Bild nicht korrekt geladen werden kann, dann anderen Weg versuchen

		If _Image Is Nothing Then
			'File als File-Stream öffnen
			Try
				' The stream is opened only after FromFile failed. If opening throws, oStream
				' stays Nothing and both stream attempts are skipped.
				oStream = IO.File.Open(FileName, System.IO.FileMode.Open)
			Catch ex As Exception
				If oStream IsNot Nothing Then oStream.Dispose()
				oStream = Nothing
			End Try
		End If

		'Oder mal mit da Stream versuchen
		If _Image Is Nothing Then
			If oStream IsNot Nothing Then
				Try
					' GDI+ needs the stream of a stream-loaded image to stay open for the image's
					' lifetime. Copying into a new Bitmap removes that tie, so the stream can be
					' closed right away.
					Using oLoaded As Image = Image.FromStream(oStream, True)
						_Image = New Bitmap(oLoaded)
					End Using
					If oStream Is Nothing Then
					Else
						oStream.Close()
					End If

					oStream?.Dispose() : oStream = Nothing
				Catch ex As Exception
					If _Image IsNot Nothing Then _Image.Dispose()
					_Image = Nothing
				End Try
			End If
		End If

		'immer noch versuchen
		If _Image Is Nothing Then
			If oStream IsNot Nothing Then
				Try
					' Second stream attempt, with embedded colour management turned off. It runs
					' only when the first stream attempt threw.
					Using oLoaded As Image = Image.FromStream(oStream, False)
						_Image = New Bitmap(oLoaded)
					End Using
					If oStream Is Nothing Then
					Else
						oStream.Close()
					End If

					oStream?.Dispose() : oStream = Nothing
				Catch ex As Exception
					If _Image IsNot Nothing Then _Image.Dispose()
					_Image = Nothing
				End Try
			End If
		End If


		'Aufgeben => Abbruch
		If _Image Is Nothing Then
			' Remembering the failed file here stops the Image getter from retrying it.
			_LastErrorLoadFile = FileName
			_Name = ""
			If oStream Is Nothing Then
			Else
				oStream.Close()
			End If

			oStream?.Dispose()
			_xLeft = 0
			_yTop = 0
			_xRight = 0
			_yBottom = 0
			Return False
		End If

		'Ende OK
		Return True
	End Function

	''' <summary>
	''' Lädt eine Datei in den RAM
	''' </summary>
	''' <param name="FileName">Name der Datei, soll bereits existieren</param>
	Public Sub New(ByVal FileName As String, Optional ByVal MaxPictureSize As Integer = 5000, Optional ByVal MakeWhiteTransparent As Boolean = False)

		' If loading fails, the constructor stops at this point. _IsValid stays False and the
		' extent stays zero.
		If Me.SetImageFromFile(FileName) = False Then Exit Sub

		'Ggf verkleinern, falls zu groß
		Dim oScaledBitmap As Bitmap
		' Shrinks by the longer side so that both sides fit within MaxPictureSize. Example:
		' 8000x3000 with a maximum of 5000 gives _Scale 0.625 and a 5000x1875 bitmap.
		If _Image.Width > MaxPictureSize Or _Image.Height > MaxPictureSize Then
			If _Image.Width > _Image.Height Then
				_Scale = MaxPictureSize / _Image.Width
			Else
				_Scale = MaxPictureSize / _Image.Height
			End If
			Try
				oScaledBitmap = New Bitmap(_Image, CInt(_Image.Width * _Scale), CInt(_Image.Height * _Scale))
				_Image.Dispose()
				_Image = oScaledBitmap
			Catch ex As Exception
				' If the scaled copy cannot be created, the image is dropped completely rather
				' than kept at full size.
				_LastErrorLoadFile = FileName
				If _Image IsNot Nothing Then _Image.Dispose()
				_Image = Nothing
				_xLeft = 0
				_yTop = 0
				_xRight = 0
				_yBottom = 0
				Exit Sub
			End Try
		End If

		'Ggf WeißTransparent
		If MakeWhiteTransparent Then
			' Converts to 32bpp ARGB first so that the copy has an alpha channel. The eight
			' colours whose channels are each 254 or 255 are then made transparent, one
			' MakeTransparent call per colour.
			CheckPixelFormat()
			oScaledBitmap = New Bitmap(_Image)
			'Grenzentoleranz für "Weiß"
			For i = 254 To 255
				For j = 254 To 255
					For k = 254 To 255
						oScaledBitmap.MakeTransparent(Color.FromArgb(i, j, k))
					Next
				Next
			Next
			_Image.Dispose()
			_Image = oScaledBitmap
		End If

		' Returns an empty string for unsupported extensions. File.Exists then returns False and
		' the world file step is skipped.
		Dim sWorldFileName As String = GetWorldFileName(FileName)

		'Abmessungen aus World-File holen
		If IO.File.Exists(sWorldFileName) Then
			Dim dDeltaX As Double = 0
			Dim dDeltaY As Double = 0
			Dim dUpperLeftX As Double = 0
			Dim dUpperLeftY As Double = 0
			Using oStream As New IO.FileStream(sWorldFileName, IO.FileMode.Open, IO.FileAccess.Read)
				Using oReader As New IO.StreamReader(oStream)
					Dim Info = System.Globalization.CultureInfo.InvariantCulture
					' Commas are turned into dots and the text is parsed with the invariant
					' culture. Any text that does not parse gives 0. Example: "12,5" becomes 12.5.
					Dim GetNumber As Func(Of String, Double) = Function(Line)
																	Dim sText As String = Line.Trim.Replace(",", ".")
																	Dim nValue As Double = 0
																	Double.TryParse(sText, Globalization.NumberStyles.Float, Info, nValue)
																	Return nValue
																End Function
					' World file order: x pixel size, two rotation terms that are skipped, y pixel
					' size, then the x and y of the upper-left corner.
					dDeltaX = GetNumber(oReader.ReadLine)
					oReader.ReadLine()
					oReader.ReadLine()
					dDeltaY = GetNumber(oReader.ReadLine)
					dUpperLeftX = GetNumber(oReader.ReadLine)
					dUpperLeftY = GetNumber(oReader.ReadLine)
				End Using
			End Using

			' A shrunk image has fewer pixels covering the same ground, so each pixel spans more.
			' Example: 0.5 m divided by 0.625 gives 0.8 m.
			If _Scale > 0 Then
				dDeltaX = dDeltaX / _Scale
				dDeltaY = dDeltaY / _Scale
			End If

			' The upper-left values are used as the left and top edges. Example: x 1000, 0.8 m and
			' 5000 px give xRight 5000.
			_xLeft = dUpperLeftX
			_yTop = dUpperLeftY
			_xRight = _xLeft + (_Image.Width * dDeltaX)
			_yBottom = _yTop + (_Image.Height * dDeltaY)

		End If

		'EPSG aus PRJ holen
		Dim sESRIFileName As String = IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName) & ".prj")
		' The EPSG code is read from the .prj beside the image and turned into a PROJ4 string.
		If IO.File.Exists(sESRIFileName) Then
			Dim nEPSG As Integer = CoordSystems.GetEPSGFromESRIPRJFile(sESRIFileName)
			_PROJ4 = CoordSystems.GetProj4String(nEPSG)
		End If

		' Set even when neither a world file nor a .prj was found, in which case the extent is
		' still all zeros.
		_IsValid = True
	End Sub

#End Region '######################################################################################################################################################################################################################################################

#Region "Public Functions"
	''' <summary>
	''' Setzt das Koordinatensystem (EPSG)
	''' </summary>
	Public Sub SetEPSG(ByVal EPSG As clsCoordinateSystems.eKnownEPSGSystems)
		' Converts the enum to its integer code and replaces _PROJ4.
		_PROJ4 = CoordSystems.GetProj4String(CInt(EPSG))
	End Sub

	''' <summary>
	''' Setzt das Koordinatensystem anhand der EPSG-Nummer
	''' </summary>
	Public Sub SetEPSG(ByVal EPSG As Integer)
		' Replaces _PROJ4 without touching the extent, so this only says which system the existing
		' edges are in.
		_PROJ4 = CoordSystems.GetProj4String(EPSG)
	End Sub

	''' <summary>
	''' Gibt ein BMP-Grafik-Objekt mit einem Maßstabsbalken zurück
	''' </summary>
	''' <param name="nWidth">Breite des Objektes</param>
	''' <param name="FontSize">Schriftgröße, Default=14</param>
	''' <returns>BMP-Grafik-Objekt mit einem Maßstabsbalken </returns>
	Public Function GetScaleBar(ByVal nWidth As Integer, Optional ByVal DrawRahmen As Boolean = False, Optional ByVal FontSize As Integer = 14) As Image


		' The unit label starts as metres. It is changed to km below when the chosen bar length
		' reaches 10000.
		Dim sEinheit As String = "m"
		Dim oScaleBar As System.Drawing.Image = Nothing


		'BildbreitenScale holen
		'Maßstabsbalken berechnen
		'Temporär in Meter umrechnen
		Dim dXLeft As Double = xLeft
		Dim dXRight As Double = xRight
		Dim dYBottom As Double = yBottom
		Dim dYTop As Double = yTop

		' The corner copies are passed to ProjectPoint from the image's system to the system
		' returned for code 3035. The span below is then measured in that system's units, which
		' the bar labels as metres.
		Me.Proj.ProjectPoint(dXLeft, dYBottom, _PROJ4, CoordSystems.GetProj4String(3035))
		Me.Proj.ProjectPoint(dXRight, dYTop, _PROJ4, CoordSystems.GetProj4String(3035))
		' Ground units per pixel. Example: a span of 20000 over 1000 px gives 20. When there is no
		' image, Width is 0 and the division gives Infinity, which stops the method.
		Dim BA_X As Double = (dXRight - dXLeft) / Width
		If [Double].IsInfinity(BA_X) Then Return Nothing
		If BA_X = 0 Then Return Nothing

		' 30 px are held back from the requested width for the labels at the bar's end. Example:
		' nWidth 400 at 20 units per pixel allows 370 px, so the step 5000 (250 px) is chosen.
		Dim nScaleWidth As Integer = Me.GetScaleBarSize(BA_X, nWidth - 30) 'in Map Units
		' Pixel length of the chosen bar. Example: 5000 / 20 = 250.
		Dim nPixel As Integer = nScaleWidth / BA_X

		' The bar bitmap is always 36 px high. Labels sit at the top and the black bar occupies y
		' 24 to 36.
		oScaleBar = New Bitmap(nWidth, 36)
		Using oFont As New Font("Verdana", FontSize, FontStyle.Regular)
			Using Forecolor As New SolidBrush(Color.Black), Backcolor As New SolidBrush(Color.White)
				Using oFormat As New StringFormat
					oFormat.Alignment = StringAlignment.Center
					oFormat.LineAlignment = StringAlignment.Near

					Using g As Graphics = Graphics.FromImage(oScaleBar)
						g.InterpolationMode = InterpolationMode.HighQualityBicubic
						g.SmoothingMode = SmoothingMode.HighQuality

						'die weißen Teile
						g.FillRectangle(Forecolor, 7, 24, 7 + nPixel, 12)
						' Punches white segments into the black bar at 1/8 to 2/8 and from 4/8
						' onwards. Example with nPixel 250: a white box at x 38, 31 wide, and one
						' at x 132, 69 wide.
						g.FillRectangle(Backcolor, 7 + CInt(nPixel / 8), 25, CInt(nPixel / 8), 10)
						g.FillRectangle(Backcolor, 7 + CInt(nPixel / 8 * 4), 25, 7 + CInt(nPixel / 8 * 2), 10)

						'Ggf. in Kilometer umrechnen
						If nScaleWidth >= 10000 Then
							' Lengths from 10000 upwards are labelled in km. Assigning the
							' quotient to the Integer rounds it, so 20000 becomes 20.
							nScaleWidth = nScaleWidth / 1000
							sEinheit = "km"
						End If

						' Tick labels at 0, 1/8, 2/8, 4/8, 6/8 and the full length, centred over
						' their x positions. Example for 5000: 0, 625, 1250, 2500, 3750, 5000.
						g.DrawString("0", oFont, Forecolor, 9, 1, oFormat)
						g.DrawString((nScaleWidth / 8).ToString("0"), oFont, Forecolor, 7 + CInt(nPixel / 8), 1, oFormat)
						g.DrawString(CInt(nScaleWidth / 8 * 2).ToString("0"), oFont, Forecolor, 9 + CInt(nPixel / 8 * 2), 1, oFormat)
						g.DrawString(CInt(nScaleWidth / 8 * 4).ToString("0"), oFont, Forecolor, 9 + CInt(nPixel / 8 * 4), 1, oFormat)
						g.DrawString(CInt(nScaleWidth / 8 * 6).ToString("0"), oFont, Forecolor, 9 + CInt(nPixel / 8 * 6) + 7, 1, oFormat)
						g.DrawString(CInt(nScaleWidth / 8 * 8).ToString("0"), oFont, Forecolor, 9 + nPixel + 3, 1, oFormat)

						' The unit is drawn left-aligned just past the bar's end, vertically
						' centred on the bar.
						oFormat.Alignment = StringAlignment.Near
						oFormat.LineAlignment = StringAlignment.Center
						g.DrawString(sEinheit, oFont, Forecolor, 9 + nPixel + 10, 30, oFormat)
					End Using
				End Using
			End Using
		End Using

		Dim nImageWidth As Integer
		' The framed version is sized to the bar rather than to nWidth. 50 px of extra room are
		' given for "km" and 37 for "m". Example: nPixel 250 in metres gives 306 px.
		If DrawRahmen Then

			If sEinheit.Trim.ToLower = "km" Then
				nImageWidth = 9 + nPixel + 10 + 50
			Else
				nImageWidth = 9 + nPixel + 10 + 37
			End If

			' The frame is 41 px high. It has a white background, the bar is placed at (3,1), and
			' a 1 px black border follows the outer edge.
			Dim oRahmen As New Bitmap(nImageWidth, 41)

			Using g As Graphics = Graphics.FromImage(oRahmen)
				g.InterpolationMode = InterpolationMode.HighQualityBicubic
				g.SmoothingMode = SmoothingMode.HighQuality

				Using oBackBrush As New SolidBrush(Color.White)
					g.FillRectangle(oBackBrush, 0, 0, nImageWidth, 41)
				End Using

				g.DrawImage(oScaleBar, 3, 1)

				Using oBlackPen As New Pen(Color.Black, 1)
					g.DrawRectangle(oBlackPen, 0, 0, nImageWidth - 1, 40)
				End Using

			End Using

			oScaleBar.Dispose()

			Return oRahmen
		Else
			' Unframed, the caller gets the full nWidth x 36 bitmap and owns its disposal.
			Return oScaleBar
		End If


	End Function

	''' <summary>
	''' Ermittelt die "passende Maßstabsbalken-Größe
	''' </summary>
	''' <param name="BA_x">m / Pixel</param>
	''' <param name="MaxWidth">Max zeichenbare Größe</param>
	Private Function GetScaleBarSize(ByVal BA_x As Double, ByVal MaxWidth As Integer) As Integer
		' Nothing becomes 0 for the Integer result. GetScaleBar already returns before calling
		' with these values.
		If [Double].IsInfinity(BA_x) Then Return Nothing
		If BA_x = 0 Then Return Nothing

		' Walks ScaleBarSteps from small to large and returns the last step whose pixel length
		' still fits MaxWidth. If even 20 does not fit, it returns 10. If all fit, it returns the
		' largest step.
		Dim nPreviousValue As Integer = 10
		For Each nValue As Integer In ScaleBarSteps
			'ist der neue Balken zu lang?
			If CInt(nValue / BA_x) > MaxWidth Then
				Return nPreviousValue
			End If
			nPreviousValue = nValue
		Next
		Return nPreviousValue
	End Function

	''' <summary>
	''' Rejects a negative origin and a size below 1. Parts beyond the image's right or bottom edge
	''' are clipped by GDI+.
	''' </summary>
	Public Function DrawImage(ByVal oImage As Image, ByVal x As Integer, ByVal y As Integer, ByVal Width As Integer, ByVal Height As Integer) As Boolean

		If oImage Is Nothing Then Return False
		If x < 0 Then Return False
		If y < 0 Then Return False
		If Width < 1 Then Return False
		If Height < 1 Then Return False

		CheckPixelFormat()
		Using oGraphic As Graphics = Graphics.FromImage(_Image)

			oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
			oGraphic.SmoothingMode = SmoothingMode.HighQuality
			oGraphic.DrawImage(oImage, x, y, Width, Height)
		End Using
		Return True

	End Function

	''' <summary>
	''' Zeichnet einen Rahmen über das Bild
	''' </summary>
	Public Function DrawRahmen() As Boolean

		' The border is drawn at width-1 and height-1 so that its right and bottom lines fall on
		' the last pixel row and column instead of outside the image.
		CheckPixelFormat()
		Using oPen As New Pen(Color.Black, 1)
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality
				oGraphic.DrawRectangle(oPen, 0, 0, _Image.Width - 1, _Image.Height - 1)
			End Using
		End Using
		Return True
	End Function

	''' <summary>
	''' A 1-2-5 series from 20 to ten million, in ascending order, which GetScaleBarSize relies on.
	''' </summary>
	Private Shared ReadOnly ScaleBarSteps As Integer() = {20, 50, 100, 200, 500, 1000, 2000, 5000, 10000, 20000, 50000, 100000, 200000, 500000, 1000000, 2000000, 5000000, 10000000}


	''' <summary>
	''' Reprojects the coordinate into the image's system when the given EPSG differs. It returns
	''' False, without drawing, if that fails. The text is then drawn with a halo at the resulting
	''' pixel.
	''' </summary>
	Public Function DrawStringWithBorder(ByVal Text As String, ByVal Coordinate As Coordinate, ByVal EPSG As Integer, ByVal Font As Font, ByVal FontColor As Color,
										 ByVal BorderColor As Color, ByVal BorderWidth As Integer,
										 Optional ByVal HAlignment As StringAlignment = StringAlignment.Far,
										 Optional ByVal VAlignment As StringAlignment = StringAlignment.Center,
										 Optional ByVal FormatFlags As StringFormatFlags = Nothing) As Boolean

		If CoordSystems.IsEqualData(Me.EPSG, EPSG) = False Then
			If Proj.ProjectPoint(Coordinate, EPSG, Me.EPSG) = False Then Return False
		End If

		' _PROJ4 is passed as the source system, so GetImagePoint finds the systems equal and does
		' not project again.
		Dim oLocation As System.Drawing.Point = Me.GetImagePoint(Coordinate.X, Coordinate.Y, _PROJ4)

		CheckPixelFormat()
		Using oFormat As New StringFormat, Borderbrush As New SolidBrush(BorderColor), ForeBrush As New SolidBrush(FontColor)
			oFormat.FormatFlags = FormatFlags
			oFormat.Alignment = HAlignment
			oFormat.LineAlignment = VAlignment
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality


				' The halo is four copies in the border colour, shifted diagonally by BorderWidth,
				' with the foreground drawn last on top.
				oGraphic.DrawString(Text, Font, Borderbrush, oLocation.X - BorderWidth, oLocation.Y - BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, oLocation.X + BorderWidth, oLocation.Y + BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, oLocation.X - BorderWidth, oLocation.Y + BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, oLocation.X + BorderWidth, oLocation.Y - BorderWidth, oFormat)

				oGraphic.DrawString(Text, Font, ForeBrush, oLocation.X, oLocation.Y, oFormat)


			End Using
		End Using

		Return True
	End Function

	''' <summary>
	''' Zeichnet einen Text
	''' </summary>
	Public Sub DrawString(ByVal Text As String, ByVal x As Integer, ByVal y As Integer, ByVal Font As Font, ByVal FontColor As Color,
						  Optional ByVal HAlignment As StringAlignment = StringAlignment.Far,
						  Optional ByVal VAlignment As StringAlignment = StringAlignment.Center,
						  Optional ByVal FormatFlags As StringFormatFlags = Nothing)

		' Draws at pixel coordinates with no map conversion. With the default far and centre
		' alignment, the text ends at x and is centred on y.
		CheckPixelFormat()
		Using oFormat As New StringFormat, ForeBrush As New SolidBrush(FontColor)
			oFormat.FormatFlags = FormatFlags
			oFormat.Alignment = HAlignment
			oFormat.LineAlignment = VAlignment
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality
				oGraphic.DrawString(Text, Font, ForeBrush, x, y, oFormat)
			End Using
		End Using
	End Sub

	''' <summary>
	''' Pixel version of the halo text: four diagonal copies in the border colour, then the
	''' foreground.
	''' </summary>
	Public Sub DrawStringWithBorder(ByVal Text As String, ByVal x As Integer, ByVal y As Integer, ByVal Font As Font, ByVal FontColor As Color,
								   ByVal BorderColor As Color, ByVal BorderWidth As Integer,
								   Optional ByVal HAlignment As StringAlignment = StringAlignment.Far,
								   Optional ByVal VAlignment As StringAlignment = StringAlignment.Center,
								   Optional ByVal FormatFlags As StringFormatFlags = Nothing)

		CheckPixelFormat()
		Using oFormat As New StringFormat, Borderbrush As New SolidBrush(BorderColor), ForeBrush As New SolidBrush(FontColor)
			oFormat.FormatFlags = FormatFlags
			oFormat.Alignment = HAlignment
			oFormat.LineAlignment = VAlignment
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality


				oGraphic.DrawString(Text, Font, Borderbrush, x - BorderWidth, y - BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, x + BorderWidth, y + BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, x - BorderWidth, y + BorderWidth, oFormat)
				oGraphic.DrawString(Text, Font, Borderbrush, x + BorderWidth, y - BorderWidth, oFormat)

				oGraphic.DrawString(Text, Font, ForeBrush, x, y, oFormat)


			End Using
		End Using
	End Sub

	''' <summary>
	''' Same projection step as the coordinate-based DrawStringWithBorder. On failure it simply
	''' returns without drawing.
	''' </summary>
	Public Sub DrawString(ByVal Text As String, ByVal Coordinate As Coordinate, ByVal EPSG As Integer, ByVal Font As Font, ByVal FontColor As Color,
						  Optional ByVal HAlignment As StringAlignment = StringAlignment.Far,
						  Optional ByVal VAlignment As StringAlignment = StringAlignment.Center,
						  Optional ByVal FormatFlags As StringFormatFlags = Nothing)

		If CoordSystems.IsEqualData(Me.EPSG, EPSG) = False Then
			If Proj.ProjectPoint(Coordinate, EPSG, Me.EPSG) = False Then Exit Sub
		End If

		Dim oLocation As System.Drawing.Point = Me.GetImagePoint(Coordinate.X, Coordinate.Y, _PROJ4)


		CheckPixelFormat()
		Using oFormat As New StringFormat, ForeBrush As New SolidBrush(FontColor)
			oFormat.FormatFlags = FormatFlags
			oFormat.Alignment = HAlignment
			oFormat.LineAlignment = VAlignment
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality

				oGraphic.DrawString(Text, Font, ForeBrush, oLocation.X, oLocation.Y, oFormat)


			End Using
		End Using
	End Sub

	''' <summary>
	''' Zeichnet eine Geometry ins Bild. Die Geometry wird bei Bedarf reprojiziert
	''' </summary>
	''' <param name="Icon">Icon als Marker für einen Punkt</param>
	Public Function DrawGeometry(ByVal Geometry As Geometry, ByVal EPSG As Integer, ByVal Color As Color, ByVal Width As Integer,
								 Optional ByVal Icon As Image = Nothing, Optional ByVal LineDashStyle As Drawing2D.DashStyle = DashStyle.Solid, Optional ByVal FillColor As Color? = Nothing, Optional ByVal FillBrush As Brush = Nothing) As Boolean

		' Reprojects the geometry into the image's system when the EPSG differs, then dispatches
		' on its type. Polygons and multipolygons go to DrawPolygonGeometry, lines are converted
		' to pixel paths, and points become markers.
		If CoordSystems.IsEqualData(Me.EPSG, EPSG) = False Then
			If Proj.ProjectGeometry(Geometry, EPSG, Me.EPSG) = False Then Return False
		End If


		CheckPixelFormat()
		Using oPen As New Pen(Color, Width)
			oPen.DashStyle = LineDashStyle
			Using oGraphic As Graphics = Graphics.FromImage(_Image)

				oGraphic.InterpolationMode = InterpolationMode.HighQualityBicubic
				oGraphic.SmoothingMode = SmoothingMode.HighQuality

				If TypeOf Geometry Is Polygon Then
					Me.DrawPolygonGeometry(oGraphic, Geometry, oPen, FillColor, FillBrush)

				ElseIf TypeOf Geometry Is MultiPolygon Then
					' Each member polygon is filled and outlined on its own, with the same pen and
					' fill.
					Dim oMultiPoly As MultiPolygon = Geometry
					For i As Integer = 0 To oMultiPoly.Count - 1
						Me.DrawPolygonGeometry(oGraphic, oMultiPoly.Item(i), oPen, FillColor, FillBrush)
					Next

				ElseIf TypeOf Geometry Is LineString Then
					' A line needs at least two pixel points. Shorter or unconvertible lines are
					' silently skipped.
					Dim oPoints As List(Of System.Drawing.Point) = Me.GetImagePoints(Geometry, _PROJ4)
					If oPoints.Count > 1 Then oGraphic.DrawLines(oPen, oPoints.ToArray)

				ElseIf TypeOf Geometry Is MultiLineString Then
					Dim oMultiLineString As MultiLineString = Geometry
					For i As Integer = 0 To oMultiLineString.Count - 1

						Dim oPoints As List(Of System.Drawing.Point) = Me.GetImagePoints(oMultiLineString.Item(i), _PROJ4)
						If oPoints.Count > 1 Then oGraphic.DrawLines(oPen, oPoints.ToArray)

					Next

				ElseIf TypeOf Geometry Is NetTopologySuite.Geometries.Point Then
					' Markers are drawn only when X or Y is positive. This also skips the (0,0)
					' that GetImagePoint gives for infinite input. Example: (-5, 10) is drawn, (0,
					' 0) is not.
					Dim oPoint As System.Drawing.Point = Me.GetImagePoint(Geometry.Coordinates(0).X, Geometry.Coordinates(0).Y, _PROJ4)
					If oPoint.X > 0 OrElse oPoint.Y > 0 Then

						Me.DrawPointMarker(oGraphic, oPoint, Width, Icon, Color)
					End If
				ElseIf TypeOf Geometry Is MultiPoint Then

					Dim oMultiPoint As MultiPoint = Geometry
					For i As Integer = 0 To oMultiPoint.Count - 1

						Dim oPoint As System.Drawing.Point = Me.GetImagePoint(oMultiPoint.Item(i).Coordinates(0).X, oMultiPoint.Item(i).Coordinates(0).Y, _PROJ4)
						If oPoint.X > 0 OrElse oPoint.Y > 0 Then
							Me.DrawPointMarker(oGraphic, oPoint, Width, Icon, Color)
						End If

					Next

				End If
			End Using
		End Using

		' Returns True for any geometry type, including types that none of the branches handle.
		Return True
	End Function

	''' <summary>
	''' Zeichnet ein Polygon anhand einer Geometry
	''' </summary>
	Private Sub DrawPolygonGeometry(ByVal oGraphic As Graphics, ByVal oPolygon As Polygon, ByVal oPen As Pen, ByVal FillColor As Color?, ByVal FillBrush As Brush)

		'Anweisung "ms-gb"
		If FillColor IsNot Nothing OrElse FillBrush IsNot Nothing Then
			' For a single Polygon this loop runs once, over the polygon itself. Its full
			' coordinate sequence is filled.
			For i As Integer = 0 To oPolygon.NumGeometries - 1
				Dim oPoints As List(Of System.Drawing.Point) = Me.GetImagePoints(oPolygon.GetGeometryN(i), _PROJ4)
				If oPoints.Count = 0 Then Continue For

				' A caller-supplied FillBrush takes precedence over FillColor. The caller keeps
				' ownership of it, while the brush built here from FillColor is disposed.
				If FillBrush Is Nothing Then
					Using oBrush As New SolidBrush(FillColor)
						oGraphic.FillPolygon(oBrush, oPoints.ToArray)
					End Using
				Else
					oGraphic.FillPolygon(FillBrush, oPoints.ToArray)
				End If

			Next
		End If

		'Anweisung "Punkt" oder "ms-lb"
		Dim oPathPoints As List(Of System.Drawing.Point) = Me.GetImagePoints(oPolygon, _PROJ4)
		' The outline is drawn after any fill, so it stays visible on top of it.
		If oPathPoints.Count > 1 Then
			oGraphic.DrawPolygon(oPen, oPathPoints.ToArray)
		End If
	End Sub

	''' <summary>
	''' Centres a Width x Width marker on the point: either the icon scaled to that size, or a
	''' filled circle with a 1 px black outline. Example: Width 10 draws from x-5 to x+5.
	''' </summary>
	Private Sub DrawPointMarker(ByVal oGraphic As Graphics, ByVal oImagePoint As System.Drawing.Point, ByVal Width As Integer, ByVal Icon As Image, ByVal Color As Color)

		Dim nPunktHalbe As Integer = Width / 2
		oImagePoint.Offset(-nPunktHalbe, -nPunktHalbe)
		If Icon IsNot Nothing Then
			oGraphic.DrawImage(Icon, oImagePoint.X, oImagePoint.Y, Width, Width)
		Else
			Using oFullBrush As New SolidBrush(Color)
				oGraphic.FillEllipse(oFullBrush, oImagePoint.X, oImagePoint.Y, Width, Width)
			End Using
			Using oBlackPen As New Pen(System.Drawing.Color.Black, 1)
				oGraphic.DrawEllipse(oBlackPen, oImagePoint.X, oImagePoint.Y, Width, Width)
			End Using
		End If
	End Sub

	''' <summary>
	''' Resets the image, extent, projection, name, tag, failure memory and validity. _Scale and
	''' _Copyright are left as they were.
	''' </summary>
	Private Sub Clear()
		If _Image IsNot Nothing Then _Image.Dispose()
		_Image = Nothing
		_xLeft = 0
		_yBottom = 0
		_xRight = 0
		_yTop = 0
		_PROJ4 = ""

		_Bitmap = Nothing
		_Name = ""
		_Tag = Nothing
		_LastErrorLoadFile = ""
		_IsValid = False

	End Sub

	''' <summary>
	''' Needs an image already held, because the far edges come from its pixel size. Example: DeltaX
	''' 2, DeltaY -2, upper left (1000, 5000), 500x400 px gives xRight 2000 and yBottom 4200. An
	''' EPSG of 0 or less keeps the current _PROJ4.
	''' </summary>
	Public Function SetData(ByVal DeltaX As Double, ByVal DeltaY As Double, ByVal UpperLeftX As Double, ByVal UpperLeftY As Double, ByVal EPSG As Integer) As Boolean

		If _Image Is Nothing Then Return False
		If _Scale > 0 Then
			DeltaX = DeltaX / _Scale
			DeltaY = DeltaY / _Scale
		End If
		_xLeft = UpperLeftX
		_yTop = UpperLeftY
		_xRight = _xLeft + (_Image.Width * DeltaX)
		_yBottom = _yTop + (_Image.Height * DeltaY)

		If EPSG > 0 Then _PROJ4 = CoordSystems.GetProj4String(EPSG)

		_IsValid = True
		Return True
	End Function

	''' <summary>
	''' Holt alle Grafik-Daten aus einem Server
	''' </summary>
	''' <param name="xLeft">Links</param>
	''' <param name="yBottom">Unten</param>
	''' <param name="xRight">Rechts</param>
	''' <param name="yTop">Oben</param>
	''' <param name="EPSG">Koordinatensystem</param>
	''' <param name="Width">Breite des Bildes</param>
	''' <param name="Height">Höhe des Bildes</param>
	''' <param name="oServices">Bereits angelegter WMS-Dienst</param>
	''' <param name="WMSServiceGroup">muss gesetzt werden</param>
	Public Function FromWMSServices(ByVal xLeft As Double, ByVal yBottom As Double, ByVal xRight As Double, ByVal yTop As Double, ByVal EPSG As Integer, ByVal Width As Integer, ByVal Height As Integer,
									ByVal oServices As clsWMSServices, ByVal WMSServiceGroup As String, ByVal Bundesland As clsBundesland) As Boolean

		' A zero EPSG is rejected before any service is touched.
		If EPSG = 0 Then Return False
		Dim oProj As New clsCoordinateSystems

		Dim Proj4 As String = oProj.GetProj4String(EPSG)

		Dim oEnvelope As New DotSpatial.Data.Extent(xLeft, yBottom, xRight, yTop)
		' The envelope is handed to UpdateRectToMap together with the pixel size, and its bounds
		' are read back afterwards. Any adjustment made there is what the service group is asked
		' for.
		clsFunctions.UpdateRectToMap(oEnvelope, Width, Height)
		oServices.SetSize(Width, Height)

		oServices.Group = WMSServiceGroup
		' The service group chooses a service for the area, system and region. Nothing means none
		' matched and ends the call with False.
		Dim oService As clsWMSService = oServices.SetArea(New DotSpatial.Data.Extent(oEnvelope.MinX, oEnvelope.MinY, oEnvelope.MaxX, oEnvelope.MaxY), Proj4, Bundesland)
		If oService Is Nothing Then Return False

		' The adjusted bounds are handed on, and FromWMSService passes them through
		' UpdateRectToMap once more.
		Return Me.FromWMSService(oEnvelope.MinX, oEnvelope.MinY, oEnvelope.MaxX, oEnvelope.MaxY, EPSG, Width, Height, oService)
	End Function

	''' <summary>
	''' Holt das Bild aus dem Internet
	''' </summary>
	Public Function FromWMSService(ByVal xLeft As Double, ByVal yBottom As Double, ByVal xRight As Double, ByVal yTop As Double, ByVal EPSG As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal oService As clsWMSService) As Boolean

		' Asks the given service for the adjusted area and takes over its image and metadata.
		If EPSG = 0 Then Return False
		Dim oProj As New clsCoordinateSystems

		Dim Proj4 As String = oProj.GetProj4String(EPSG)

		Dim oEnvelope As New DotSpatial.Data.Extent(xLeft, yBottom, xRight, yTop)
		clsFunctions.UpdateRectToMap(oEnvelope, Width, Height)
		oService.SetSize(Width, Height)

		oService.SetArea(New DotSpatial.Data.Extent(oEnvelope.MinX, oEnvelope.MinY, oEnvelope.MaxX, oEnvelope.MaxY), Proj4, True)


		' The service's image object is taken by reference. The previous image is disposed only
		' when it is a different object, so re-fetching the same image does not destroy it.
		Dim oOldImage As Image = Me._Image
		Me._Image = oService.Image
		If oOldImage IsNot Nothing AndAlso oOldImage IsNot Me._Image Then oOldImage.Dispose()
		' The extent comes from the service's reported ImageExtent and _PROJ4 from the service,
		' not from the requested bounds and EPSG.
		Me._xLeft = oService.ImageExtent.MinX
		Me._yTop = oService.ImageExtent.MaxY
		Me._yBottom = oService.ImageExtent.MinY
		Me._xRight = oService.ImageExtent.MaxX
		Me._PROJ4 = oService.PROJ4
		Me._Copyright = oService.Copyright
		Me._IsValid = True

		Return True
	End Function

	''' <summary>
	''' Gibt von einer Bildposition die MapPosition zurück.
	''' </summary>
	''' <param name="X">X-Dantenkoordinate (Links oben = 0)</param>
	''' <param name="Y">Y-Datenkoordinate Links oben = 0)</param>
	''' <param name="PROJ4">Projektion der Rückgabe</param>
	''' <returns>MapPosition </returns>
	Public Function GetMapPoint(ByVal X As Integer, ByVal Y As Integer, Optional ByVal PROJ4 As String = "") As Coordinate
		' Pixel to map: offset by pixels times map units per pixel from the top-left. Example: BAx
		' 2, BAy -2, origin (1000, 5000), pixel (100, 50) gives (1200, 4900).
		Dim dNewX As Double = xLeft + (X * BAx)
		Dim dNewY As Double = yTop + (Y * BAy)
		If PROJ4 <> "" Then
			If CoordSystems.IsEqualData(_PROJ4, PROJ4) = False Then
				Me.Proj.ProjectPoint(dNewX, dNewY, _PROJ4, PROJ4)
			End If
		End If
		Return New Coordinate(dNewX, dNewY)
	End Function

	''' <summary>
	''' Converts every coordinate of the geometry. Any exception returns an empty list, which the
	''' drawing callers treat as nothing to draw.
	''' </summary>
	Private Function GetImagePoints(ByVal Geometry As Geometry, Optional ByVal PROJ4 As String = "") As List(Of System.Drawing.Point)
		Dim oPoints As New List(Of System.Drawing.Point)
		Try
			For Each oCoord As Coordinate In Geometry.Coordinates
				Dim oPoint As System.Drawing.Point? = GetImagePoint(oCoord.X, oCoord.Y, PROJ4)

				If oPoint Is Nothing Then Continue For
				oPoints.Add(oPoint)
			Next
			Return oPoints
		Catch ex As Exception
			Return New List(Of System.Drawing.Point)
		End Try
	End Function


	''' <summary>
	'''	 Gibt die Bild-Koordinate einer Geometry anhand geoCoodinaten zurück
	''' </summary>
	''' <param name="X">X-Koordinate</param>
	''' <param name="Y">Y-Koordinate</param>
	''' <param name="PROJ4">Koordinaten-System, Default Basissystem</param>
	Public Function GetImagePoint(ByVal X As Double, ByVal Y As Double, Optional ByVal PROJ4 As String = "") As System.Drawing.Point
		' Map to pixel, the inverse of GetMapPoint. The input is first projected from PROJ4 into
		' the image's system when they differ. Infinite input returns the empty Point, which is
		' (0,0).
		If [Double].IsInfinity(X) Then Return Nothing
		If [Double].IsInfinity(Y) Then Return Nothing
		If PROJ4 <> "" Then
			If CoordSystems.IsEqualData(_PROJ4, PROJ4) = False Then
				Me.Proj.ProjectPoint(X, Y, PROJ4, _PROJ4)
			End If
		End If

		' Measured from the top-left, so points below the top edge get a positive diffy. Example:
		' (1200, 4900) with origin (1000, 5000) gives diffx 200 and diffy 100.
		Dim diffx As Double = X - xLeft
		Dim diffy As Double = yTop - Y

		X = diffx / BAx
		' BAy is normally negative, so the magnitude is taken and the sign restored from diffy:
		' rows below the top are positive and rows above are negative. Example: diffy 100 with BAy
		' -2 gives 50, and diffy -100 gives -50.
		If diffy > 0 Then
			Y = System.Math.Abs(diffy / BAy)
		Else
			Y = System.Math.Abs(diffy / BAy) * -1
		End If

		' Without an image BAx and BAy are 0, and the division gives Infinity. Such points come
		' back as (0,0).
		If [Double].IsInfinity(X) Then Return Nothing
		If [Double].IsInfinity(Y) Then Return Nothing

		' The doubles are converted to Integer using VB rounding to the nearest value, with ties
		' going to even.
		Return New System.Drawing.Point(X, Y)
	End Function

	''' <summary>
	''' Holt die Bilddaten vom angegebenen TileServer oder WMTS
	''' In Namespace NORNERIO.Standard.GIS ist ein Provider Manager, der aus der WMTS-Dienste XML den TileProvider erzeugt
	''' Es kann die Connection, der XMLFilesFolder und Folder für den Cache der MapTiles sowie der AppType angegeben werden.
	''' </summary>
	''' <param name="xLeft">x links in Koordinatensystem EPSG</param>
	''' <param name="yBottom">y unten in Koordinatensystem EPSG</param>
	''' <param name="xRight">x rechts in Koordinatensystem EPSG</param>
	''' <param name="yTop">y oben in Koordinatensystem EPSG</param>
	''' <param name="EPSG">Gewünschtes Koordinatensystem</param>
	''' <param name="Width">Breite des Bildes in Pixel</param>
	''' <param name="Height">Höhe des Bikles in Pixel</param>
	''' <param name="GUID_MapProvider">String der Maps, wobei der gewünschte Tileserver oder WMTS an vorderster Stelle steht "ms-gb.jpg|es_ba"</param> 
	''' <param name="AppType">Anwendungstyp: 0= Webbrowser, 1= Desktop, 2= Ipad, 100= IONIC Offline</param>
	''' <param name="ZoomToExtent">True, wenn Bild so klein wie möglich, wie Boundingbox in Bildbereich, diese sollte jedoch nicht größer sein als Breite und Höhe des Bildes in Pixeln</param>
	''' <param name="Connection">Connection auf SQLite-Pfad "adb_standard.db"</param>
	''' <param name="XMLFilesFolderWMTS">Optionale XMLFilesFolder, wenn mehrere Installationen (intern WebBrowser, BackOffice, Offline-Apps, .....)</param>
	''' <param name="XMLFilesFolderWMS">Optionale XMLFilesFolder für WMS-Dienste, wenn mehrere Installationen (intern WebBrowser, BackOffice, Offline-Apps, .....)</param>
	''' <param name="MapTilesFolder">Optionaler Ordner für die im Order abzulegen (sind schon komplette Map Tiles-Projekte)</param>
	Public Function FromWebTileServer(ByVal xLeft As Double, ByVal yBottom As Double, ByVal xRight As Double, ByVal yTop As Double, ByVal EPSG As Integer, ByVal Width As Integer, ByVal Height As Integer,
									  ByVal GUID_MapProvider As String, ByVal AppType As Integer, Optional ByVal CacheProvider As GMap.NET.PureImageCache = Nothing, Optional ByVal ZoomToExtent As Boolean = False,
									  Optional ByVal Connection As Object = Nothing, Optional ByVal XMLFilesFolderWMTS As String = "", Optional XMLFilesFolderWMS As String = "", Optional MapTilesFolder As String = "") As Boolean

		' GMaps is a process-wide singleton. Setting its PrimaryCache and Mode below affects every
		' other user of it in the process.
		Dim oGMaps As GMap.NET.GMaps = GMap.NET.Singleton(Of GMap.NET.GMaps).Instance
		Dim points As New List(Of GMap.NET.GPoint)
		Dim bmpDestination As Bitmap = Nothing
		Dim area As GMap.NET.RectLatLng
		Dim nZoom As Integer = 0
		Dim bBitmapOk As Boolean = False
		Dim nEPSGProvider As Integer = 0

		'Es muss ein MapProvider definiert werden
		If GUID_MapProvider.Trim = "" Then Return False

		' A provider catalogue is built from the WMTS and WMS definitions, and then the provider
		' named by the GUID string is looked up in it.
		Dim oMaps As New clsGMapMaps(False, False, False)
		oMaps.AddWMTSProvider(Connection, XMLFilesFolderWMTS, MapTilesFolder, AppType)
		oMaps.AddWMSProvider(Connection, XMLFilesFolderWMS)
		Dim oProvider As GMap.NET.MapProviders.GMapProvider = oMaps.GetMapProvider(GUID_MapProvider)

		'EPSG von  GoogleMap-Services ermitteln
		nEPSGProvider = oMaps.GetMapProviderEPSG(GUID_MapProvider)

		oGMaps.PrimaryCache = CacheProvider
		oGMaps.Mode = GMap.NET.AccessMode.ServerAndCache

		Dim nWidthZoom, nHeigthZoom As Long
		Dim nWidthZoomImage, nHeightZoomImage As Integer
		'Alle zoom-stufen ausprobieren, bis das Bild komplett reinspasst
		nZoom = oMaps.GetMapProviderMaxZoom(GUID_MapProvider)
		' Tries zoom levels from the provider's maximum downwards. The bounds are used as latitude
		' and longitude, so they must be geographic degrees. If the maximum is below 1 the loop
		' never runs, bBitmapOk stays False and the object is cleared.
		While nZoom >= 1
			' Punkt im Koordinatensystem Spherical Mercator 900913 - also WGS84 bzw. Google Maps berechnen,
			Dim p1 As GMap.NET.GPoint = oProvider.Projection.FromLatLngToPixel(New GMap.NET.PointLatLng(yTop, xLeft), nZoom)
			Dim p2 As GMap.NET.GPoint = oProvider.Projection.FromLatLngToPixel(New GMap.NET.PointLatLng(yBottom, xRight), nZoom)

			nWidthZoom = p2.X - p1.X
			nHeigthZoom = p2.Y - p1.Y
			'Wenn das Bild größer als angefordert wird
			If nWidthZoom > Width And nHeigthZoom > Height Then
				nZoom = nZoom - 1
				Continue While
			End If

			'Mal von einem Mittelpunkt des Bildes ausgehen, damit der AppTypen auch einigermaßen passt
			Dim oMiddlePoint As GMap.NET.GPoint = New GMap.NET.GPoint((p2.X + p1.X) / 2, (p2.Y + p1.Y) / 2)
			If ZoomToExtent = False Then
				' Without ZoomToExtent, a window of exactly Width x Height pixels is cut, centred
				' on the bounding box.
				p1 = New GMap.NET.GPoint(oMiddlePoint.X - (Width / 2), oMiddlePoint.Y - (Height / 2))
				p2 = New GMap.NET.GPoint(oMiddlePoint.X + (Width / 2), oMiddlePoint.Y + (Height / 2))
			End If

			If ZoomToExtent = True Then
				' With ZoomToExtent, the window keeps the requested aspect ratio and covers the
				' box plus 10 px. Example: request 800x600 and box 700x600 give 710x532 first,
				' then because 532 < 600, 813x610.
				Dim nFormat As Double = Width / Height
				nWidthZoomImage = nWidthZoom + 10
				nHeightZoomImage = nWidthZoomImage / nFormat
				If nWidthZoomImage < nWidthZoom Or nHeightZoomImage < nHeigthZoom Then
					nHeightZoomImage = nHeigthZoom + 10
					nWidthZoomImage = nHeightZoomImage * nFormat
				End If
				p1 = New GMap.NET.GPoint(oMiddlePoint.X - (nWidthZoomImage / 2), oMiddlePoint.Y - (nHeightZoomImage / 2))
				p2 = New GMap.NET.GPoint(oMiddlePoint.X + (nWidthZoomImage / 2), oMiddlePoint.Y + (nHeightZoomImage / 2))
			End If

			'Zurück zum Rechtecknach GeoCoordinaten 
			Dim p1geo As GMap.NET.PointLatLng = oProvider.Projection.FromPixelToLatLng(p1, nZoom)
			' The pixel window is turned back into geographic corners. These become the new extent
			' and select the tiles to fetch.
			Dim p2geo As GMap.NET.PointLatLng = oProvider.Projection.FromPixelToLatLng(p2, nZoom)
			' RectLatLng is built from the top-left corner plus a longitude width and a latitude
			' height.
			area = New GMap.NET.RectLatLng(p1geo.Lat, p1geo.Lng, p2geo.Lng - p1geo.Lng, p1geo.Lat - p2geo.Lat)

			points = oProvider.Projection.GetAreaTileList(area, nZoom, 0)

			Dim size As New GMap.NET.GPoint(p2.X - p1.X, p2.Y - p1.Y)
			' Tile matrix size at this zoom. Providers with an inverted y axis need it to flip the
			' tile row.
			Dim tileArea As GMap.NET.GSize = oProvider.Projection.GetTileMatrixMaxXY(nZoom)
			' Starts as True. Any tile of any overlay that is still missing after the retries
			' marks the whole result as failed.
			bBitmapOk = True
			bmpDestination = New Bitmap(CInt(size.X), CInt(size.Y))

			Using grD As Graphics = Graphics.FromImage(bmpDestination)
				grD.InterpolationMode = InterpolationMode.HighQualityBicubic
				grD.SmoothingMode = SmoothingMode.HighQuality
				SyncLock points
					For Each p As GMap.NET.GPoint In points
						For Each overlay As GMap.NET.MapProviders.GMapProvider In oProvider.Overlays
							Dim ex As Exception = Nothing
							Dim nTry As Integer = 0
							Dim img As GMap.NET.WindowsForms.GMapImage
							' Up to four attempts per tile. nTry reaching 4 ends the loop with img
							' still Nothing.
							Do
								If overlay.InvertedAxisY = True Then
									img = (TryCast(oGMaps.GetImageFrom(overlay, New GMap.NET.GPoint(p.X, tileArea.Height - p.Y), nZoom, ex), GMap.NET.WindowsForms.GMapImage))
								Else
									img = (TryCast(oGMaps.GetImageFrom(overlay, p, nZoom, ex), GMap.NET.WindowsForms.GMapImage))
								End If
								If img IsNot Nothing Then Exit Do
								nTry = nTry + 1
								If nTry > 3 Then Exit Do
							Loop
							If img Is Nothing = False Then
								Using img
									' Tile index times tile size gives the tile's global pixel
									' position, and subtracting the window origin places it in the
									' bitmap. Example: tile 1000, size 256, p1.X 255900 gives x
									' offset 100.
									Dim xOff As Long = (p.X * oProvider.Projection.TileSize.Width) - p1.X
									Dim yOff As Long = (p.Y * oProvider.Projection.TileSize.Width) - p1.Y
									grD.DrawImage(img.Img, xOff, yOff, oProvider.Projection.TileSize.Width, oProvider.Projection.TileSize.Height)
								End Using
							Else
								bBitmapOk = False
							End If
						Next
					Next

				End SyncLock

			End Using

			' The caller's bounds are overwritten with the corners of the window actually
			' rendered, and the loop ends at the first zoom that fits.
			xLeft = p1geo.Lng
			yTop = p1geo.Lat
			xRight = p2geo.Lng
			yBottom = p2geo.Lat

			Exit While

		End While

		' A partial mosaic is thrown away entirely and the object is reset with Clear.
		If bBitmapOk = False Then
			If bmpDestination IsNot Nothing Then bmpDestination.Dispose()
			Me.Clear()
			Return False
		End If

		'Image laden
		If Me._Image IsNot Nothing Then Me._Image.Dispose()
		' The stitched bitmap becomes the held image. When its size differs from the request, as
		' is usual with ZoomToExtent, it is handed to clsImage.ResizeImage with the requested
		' size.
		Me._Image = bmpDestination
		If Me._Image.Width <> Width Or Me._Image.Height <> Height Then
			Dim oImage As New NORNERIO.Standard.Components.clsImage
			oImage.ResizeImage(Me._Image, Width, Height, InterpolationMode.HighQualityBicubic, SmoothingMode.HighQuality, CompositingQuality.HighQuality)
		End If

		'Ausgabe von WebMercator bzw. dem MapProvider aufs gewünschte Format
		If EPSG <> nEPSGProvider Then
			' When the requested code differs from the provider's, each corner pair goes through
			' ProjectPoint with both codes. Any failure clears the object.
			If Proj.ProjectPoint(xLeft, yTop, EPSG, nEPSGProvider) = False Then
				Me.Clear()
				Return False
			End If
			If Proj.ProjectPoint(xRight, yBottom, EPSG, nEPSGProvider) = False Then
				Me.Clear()
				Return False
			End If
		End If

		Me._xLeft = xLeft
		Me._yTop = yTop
		Me._yBottom = yBottom
		Me._xRight = xRight
		Me._IsValid = True
		' _PROJ4 is set from the provider's EPSG code, whatever EPSG was requested.
		Me._PROJ4 = CoordSystems.GetProj4String(nEPSGProvider)
		Me._Copyright = oProvider.Copyright


		Return True
	End Function

	''' <summary>
	''' Releases only the images. The extent, projection and name stay, unlike Clear. Each
	''' constructor and loader calls it before assigning a new image.
	''' </summary>
	Public Sub Dispose()
		If _Image IsNot Nothing Then _Image.Dispose()
		_Image = Nothing
		If _Bitmap IsNot Nothing Then _Bitmap.Dispose()
		_Bitmap = Nothing
	End Sub

	''' <summary>
	''' Speichert das Bild
	''' </summary>
	''' <param name="SaveWorldFile">Weltdatei etc mit aktuellen Daten abspeichern</param>
	''' <param name="SavePRJFile">PRJ-Datei (ESRI-Daten-Text) mit aktuellen daten abspeichern</param>
	Public Function Save(ByVal Filename As String, Optional ByVal SaveWorldFile As Boolean = True, Optional ByVal SavePRJFile As Boolean = True) As Boolean

		' Collects the results of the world file and .prj steps. The image step itself returns
		' False directly on failure.
		Dim bOK As Boolean = True

		'Vorbereiten
		If IO.File.Exists(Filename) Then IO.File.Delete(Filename)
		' If the old file could not be removed, the method gives up before writing anything.
		If IO.File.Exists(Filename) Then Return False

		' Only .png, .gif, .tif and .jpg are written. Other extensions such as .jpeg or .tiff
		' write nothing, so the existence check below returns False.
		Dim sExt As String = IO.Path.GetExtension(Filename).ToLower

		Select Case sExt
			Case ".png"
				_Image.Save(Filename, System.Drawing.Imaging.ImageFormat.Png)
			Case ".gif"
				_Image.Save(Filename, System.Drawing.Imaging.ImageFormat.Gif)
			Case ".tif"
				_Image.Save(Filename, System.Drawing.Imaging.ImageFormat.Tiff)
			Case ".jpg"
				_Image.Save(Filename, System.Drawing.Imaging.ImageFormat.Jpeg)
		End Select

		If Not IO.File.Exists(Filename) Then Return False

		Dim sFName As String
		'Worldfile
		If SaveWorldFile Then
			' Writes the six world-file values that the file constructor reads back: x pixel size,
			' two zero rotations, y pixel size and the top-left corner. They come from the current
			' image size and use the invariant culture so decimals use a dot.
			sFName = Me.GetWorldFileName(Filename)
			If IO.File.Exists(sFName) Then IO.File.Delete(sFName)
			If IO.File.Exists(sFName) Then bOK = False

			Dim Info = System.Globalization.CultureInfo.InvariantCulture
			Using oStream As New IO.StreamWriter(sFName)
				oStream.WriteLine(Me.BAx.ToString(Info))
				oStream.WriteLine("0.0")
				oStream.WriteLine("0.0")
				oStream.WriteLine(Me.BAy.ToString(Info))
				oStream.WriteLine(Me.xLeft.ToString(Info))
				oStream.WriteLine(Me.yTop.ToString(Info))
			End Using
			If IO.File.Exists(sFName) = False Then bOK = False
		End If

		'PRJ-Datei
		If SavePRJFile Then
			sFName = IO.Path.Combine(IO.Path.GetDirectoryName(Filename), IO.Path.GetFileNameWithoutExtension(Filename) & ".prj")
			If IO.File.Exists(sFName) Then IO.File.Delete(sFName)
			If IO.File.Exists(sFName) Then bOK = False

			' With a known EPSG the ESRI text comes from _PROJ4. Otherwise ProjectionInfo is used,
			' and it is Nothing when _PROJ4 is empty.
			If EPSG > 0 Then
				Using oStream As New IO.StreamWriter(sFName)
					oStream.WriteLine(CoordSystems.GetESRIString(PROJ4))
				End Using
			Else
				'übergeordnetes Koordinatensystem abspeichern, auch wenn nicht bekannt
				' (without any system, e.g. a picture with a world file only, the file stays empty)
				Using oStream As New IO.StreamWriter(sFName)
					oStream.WriteLine(ProjectionInfo?.ToEsriString())
				End Using
			End If
			If IO.File.Exists(sFName) = False Then bOK = False
		End If
		Return bOK
	End Function

	''' <summary>
	''' Ermittelt den kompletten Ordner und Namen der WorldFile für eine Grafik
	''' </summary>
	Private Function GetWorldFileName(ByVal FileName As String) As String

		' The world-file extension is built from the image extension's first and last letters plus
		' "w". Example: maps/area.tif gives maps/area.tfw. An unknown extension gives an empty
		' string, which callers then find does not exist.
		Dim sImageName As String = IO.Path.Combine(IO.Path.GetDirectoryName(FileName), IO.Path.GetFileNameWithoutExtension(FileName))
		Dim sExt As String = IO.Path.GetExtension(FileName).ToLower.Trim

		Select Case sExt
			Case ".jpg"
				Return sImageName & ".jgw"

			Case ".png"
				Return sImageName & ".pgw"

			Case ".tif"
				Return sImageName & ".tfw"

			Case ".ecw"
				Return sImageName & ".eww"

			Case ".bmp"
				Return sImageName & ".bpw"

			Case ".gif"
				Return sImageName & ".gfw"

			Case ".sid"
				Return sImageName & ".sdw"

			Case Else
				Return ""
		End Select
	End Function

	''' <summary>
	''' Converts any image that is not 32bpp ARGB, so that Graphics.FromImage works and alpha is
	''' available. If ConvertTo returns Nothing, _Image becomes Nothing after the old image is
	''' disposed.
	''' </summary>
	Private Sub CheckPixelFormat()
		If _Image Is Nothing Then Exit Sub
		If _Image.PixelFormat = System.Drawing.Imaging.PixelFormat.Format32bppArgb Then Exit Sub
		Dim oOldImage As Image = _Image
		_Image = ConvertTo(_Image, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
		oOldImage.Dispose()
	End Sub

	''' <summary>
	''' Redraws the source at its own pixel size into a new bitmap of the target format. It returns
	''' Nothing, and disposes the new bitmap, if drawing fails.
	''' </summary>
	Private Function ConvertTo(InBitmap As Image, ToPixelFormat As System.Drawing.Imaging.PixelFormat) As Bitmap
		Dim uBitmap As New Bitmap(InBitmap.Width, InBitmap.Height, ToPixelFormat)
		Try
			Using uGraphics = Graphics.FromImage(uBitmap)
				uGraphics.DrawImage(InBitmap, uBitmap.GetBounds(GraphicsUnit.Pixel))
			End Using
			Return uBitmap
		Catch Ex As Exception
			uBitmap.Dispose()
			Return Nothing
		End Try
	End Function
	''' <summary>
	''' Macht Bildfarbe transparent
	''' </summary>
	Public Function MakeColorTransparent(ByVal Color As Color) As Boolean
		' Copies the image into a 32bpp ARGB bitmap with the same DPI, clears the given colour and
		' swaps the copy in. On failure _Image is left untouched and False is returned.
		Try
			_Bitmap = New Bitmap(_Image.Width, _Image.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
			' first you must always set your transparent bitmaps DPI resolution - this seems to be important in Win8
			_Bitmap.SetResolution(_Image.HorizontalResolution, _Image.VerticalResolution)
			Using g As Graphics = Graphics.FromImage(_Bitmap)
				g.DrawImage(_Image, New Rectangle(0, 0, _Bitmap.Width, _Bitmap.Height))
			End Using
			_Bitmap.MakeTransparent(Color)

			_Image.Dispose()
			_Image = _Bitmap
			Return True
		Catch ex As Exception
			' Only the partly built copy is disposed. The original image stays as it was.
			If _Bitmap IsNot Nothing Then _Bitmap.Dispose()

			Return False
		End Try
	End Function

#End Region '######################################################################################################################################################################################################################################################

End Class
