' Converts NetTopologySuite geometries to and from two text forms and packs a folder tree of map
' tiles into a new SQL Server Compact database. The first text form is Base64-encoded WKB:
' GeometryToString writes it, and StringToGeometry reads it back through BinaryToGeometry, which
' parses with DotSpatial's WKB reader and rebuilds invalid polygons with a zero-width buffer. The
' second form is a semicolon and pipe list of part start offsets and coordinates;
' Geometry2MapWindow4String writes it, closing rings as it goes, and MapWindow4String2Geometry
' parses that exact layout. GetClosestPointIndex scans vertices linearly. The methods share no
' state, and the enums and structures in the Properties region are not used by them.
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports DotSpatial.Projections.Transforms
Imports DotSpatial.NTSExtension
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.SpatialReferences
Imports NetTopologySuite.Geometries
Imports NetTopologySuite
Imports System.ComponentModel
Imports NetTopologySuite.IO
Imports GMap.NET
Imports DotSpatial.NTSExtension.BruTile.MemoryCache
Imports System.Data.SqlServerCe

Partial Public Class clsFunctions

#Region " Properties "

    ''' <summary>
    ''' No member has the value 0, so an uninitialised variable of this type holds a number with no
    ''' named member.
    ''' </summary>
    Public Enum eMoveLayer As Integer
        Top = 1
        Up = 2
        Down = 3
        Bottom = 4
    End Enum

    Public Structure udtMapCode

        Public MapCode_International As String
        Public MapCode_National As String
        Public MapCode_NationalContext As String

    End Structure

    ''' <summary>
    ''' A new variable of this type defaults to 0, which is None. The numbering skips 3 and 7.
    ''' </summary>
    Public Enum eRasterType As Integer
        None = 0
        Germany_ETRS_LAEA_1 = 1
        Germany_ETRS_LAEA_10 = 2
        Germany_TK_25 = 4
        Germany_Geo_Minutes = 5
        Germany_Geo_Minutes_Nord_Sued = 6
        Germany_Mattfeld = 8
        TopoKarte100 = 9
    End Enum

    ''' <summary>
    ''' Enumeration, welche die Notation der Geografischen Koordinaten bezeichnet.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum eNotationGeographischeKoordinaten As Integer
        Dezimal = 0
        Dezimalgrad = 1
        Grad_Dezimalminute = 2
        Grad_Minute_DezimalSekunde = 3
        Grad_Minute_Sekunde = 4
    End Enum

    ''' <summary>
    ''' Going round from N, the values grow towards S at 180, and the western half is negative, so W
    ''' is -90. The intermediate points use whole numbers such as 22 and 67.
    ''' </summary>
    Public Enum eRichtung
        <Description("N")> N = 0
        <Description("NNE")> NNE = 22
        <Description("NE")> NE = 45
        <Description("ENE")> ENE = 67
        <Description("E")> E = 90
        <Description("ESE")> ESE = 112
        <Description("SE")> SE = 135
        <Description("SSE")> SSE = 157
        <Description("S")> S = 180
        <Description("SSW")> SSW = -157
        <Description("SW")> SW = -135
        <Description("WSW")> WSW = -112
        <Description("W")> W = -90
        <Description("WNW")> NWW = -67
        <Description("NW")> NW = -45
        <Description("NNW")> NNW = -22
    End Enum

    Public Structure udtMattfeldItem
        Public IndexZeile As Integer
        Public IndexSpalte As Integer
        Public IndexZeileChild As Integer
        Public IndexSpalteChild As Integer
        Public IsValid As Boolean
        Public Value As String
    End Structure

    Public Enum eShapeFieldType
        ''' <remarks>Ganzzahl</remarks>
        IntegerField = 1
        ''' <remarks>Zahl mit Kommastellen</remarks>
        DoubleField = 2
        ''' <remarks>Zeichenkette</remarks>
        StringField = 3
        ''' <summary>
        ''' Nichts is 0, so it is the value a fresh variable of this type holds.
        ''' </summary>
        Nichts = 0
    End Enum

#End Region

#Region "Geometry Conversions"

    ''' <summary>
    ''' A Nothing geometry gives an empty string. Otherwise the WKB bytes are Base64-encoded, and
    ''' StringToGeometry reverses this.
    ''' </summary>
    Public Shared Function GeometryToString(ByVal Geometry As Geometry) As String
        If Geometry Is Nothing Then Return ""
        Dim Bytes() As Byte = Geometry.AsBinary
        Return Convert.ToBase64String(Bytes)
    End Function

    Public Shared Function StringToGeometry(ByVal GeometryString As String) As Geometry
        Dim Geometry As Geometry
        ' GeometryString must not be Nothing, because Trim is called on it. An empty or
        ' whitespace-only string gives Nothing, while malformed Base64 makes
        ' Convert.FromBase64String throw.
        If GeometryString.Trim = "" Then Return Nothing

        Dim Bytes() As Byte = Convert.FromBase64String(GeometryString)
        If Bytes Is Nothing Then Return Nothing
        Geometry = BinaryToGeometry(Bytes)
        '
        ' Da der Geometrievoreditor keinen Error hinsichtlich ungültiger Geometrien ausgibt, wird hier der Buffer 0 Befehl aufgerufen.
        ' Siehe References:
        ' https://dotspatial.github.io/tutorial/learning/code-snippets/creating-a-valid-polygon.html
        ' https://stackoverflow.com/questions/44090300/valid-polygon-generation
        '
        If Geometry IsNot Nothing AndAlso Not Geometry.IsValid Then
            ' Only polygonal results are repaired. Buffer(0) rebuilds the area from the rings, for
            ' example splitting a self-crossing bow-tie into valid pieces. Invalid lines and
            ' points are returned unchanged.
            Select Case Geometry.OgcGeometryType
                Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon
                    Geometry = Geometry.Buffer(0)
            End Select
        End If
        Return Geometry
    End Function

    ''' <summary>
    ''' Returns Nothing for a Nothing or empty array, for bytes the WKB reader cannot parse, and for
    ''' feature types not listed below.
    ''' </summary>
    Public Shared Function BinaryToGeometry(ByVal Bytes() As Byte) As Geometry
        Dim Geometry As Geometry
        If Bytes Is Nothing Then
            Return Nothing
        Else
            If Bytes.Length = 0 Then Return Nothing
        End If

        Dim vShape As DotSpatial.Data.Shape
        Dim vFeature As Feature

        ' ReadShape needs a stream, so the bytes are copied into a MemoryStream. The position is
        ' rewound to 0 so that reading starts at the first byte.
        Dim MS As New System.IO.MemoryStream
        MS.Write(Bytes, 0, Bytes.Length)
        MS.Position = 0

        ' Any exception from reading or converting the shape is swallowed, and Nothing is
        ' returned.
        Try
            vShape = WkbFeatureReader.ReadShape(MS)
            vFeature = New Feature(vShape.ToGeometry())
        Catch ex As Exception
            Return Nothing
        End Try

        If vShape Is Nothing Then Return Nothing
        If vFeature Is Nothing Then Return Nothing

        ' DotSpatial reports single and multi lines under the same Line feature type, and the same
        ' for polygons. The actual NTS type is therefore tested to pick the matching cast.
        Select Case vFeature.FeatureType
            Case FeatureType.Line
                If TypeOf vFeature.Geometry Is MultiLineString Then
                    Geometry = TryCast(vFeature.Geometry, MultiLineString)
                Else
                    Geometry = TryCast(vFeature.Geometry, LineString)
                End If
            Case FeatureType.MultiPoint
                Geometry = TryCast(vFeature.Geometry, MultiPoint)
            Case FeatureType.Point
                Geometry = vFeature.Geometry
            Case FeatureType.Polygon
                If TypeOf vFeature.Geometry Is MultiPolygon Then
                    Geometry = TryCast(vFeature.Geometry, MultiPolygon)
                Else
                    Geometry = TryCast(vFeature.Geometry, Polygon)
                End If
            Case Else
                Geometry = Nothing
        End Select

        '
        ' Da der Geometrievoreditor keinen Error hinsichtlich ungültiger Geometrien ausgibt, wird hier der Buffer 0 Befehl aufgerufen.
        ' Siehe References:
        ' https://dotspatial.github.io/tutorial/learning/code-snippets/creating-a-valid-polygon.html
        ' https://stackoverflow.com/questions/44090300/valid-polygon-generation
        '
        If Geometry IsNot Nothing AndAlso Not Geometry.IsValid Then
            Select Case Geometry.OgcGeometryType
                Case OgcGeometryType.MultiPolygon, OgcGeometryType.Polygon
                    Geometry = Geometry.Buffer(0)
            End Select
        End If
        Return Geometry
    End Function

    ''' <summary>
    ''' Output layout is shape type, then one start offset per part, then the coordinates, each
    ''' followed by a pipe. For example, a point gives "1;0;x|y|". Numbers are turned into text with
    ''' the current culture, so the decimal separator follows the machine settings. Geometries of
    ''' other types, such as MultiPoint, give an empty string.
    ''' </summary>
    Public Shared Function Geometry2MapWindow4String(ByVal Geometry As Geometry) As String
        Dim ShapeType As Integer
        Dim GeometryPoint As Geometry = Nothing
        Dim GeometryLine As LineString = Nothing
        Dim GeometryPolygon As Polygon = Nothing
        Dim GeometryMultiLine As MultiLineString = Nothing
        Dim GeometryMultiPolygon As MultiPolygon = Nothing
        Dim SB As Text.StringBuilder


        Dim Coordinate As Coordinate
        Dim oCoordinateFirst As Coordinate = Nothing
        Dim oCoordinateLast As Coordinate = Nothing

        Dim NumGeometries As Integer

        ' Select Case True runs the first Case whose test is True. Single types are tested before
        ' multi types, and exactly one of the Geometry* variables is set by this.
        Select Case True
            Case TypeOf Geometry Is NetTopologySuite.Geometries.Point
                ShapeType = 1
                GeometryPoint = Geometry
            Case TypeOf Geometry Is LineString
                ShapeType = 3
                GeometryLine = Geometry
            Case TypeOf Geometry Is Polygon
                ShapeType = 5
                GeometryPolygon = Geometry
            Case TypeOf Geometry Is MultiLineString
                ShapeType = 3
                GeometryMultiLine = Geometry
            Case TypeOf Geometry Is MultiPolygon
                ShapeType = 5
                GeometryMultiPolygon = Geometry
        End Select


        If Not (GeometryPoint Is Nothing) Then

            Return "1;0;" & GeometryPoint.Coordinates(0).X & "|" & GeometryPoint.Coordinates(0).Y & "|"

        ElseIf Not (GeometryLine Is Nothing) Then

            SB = New Text.StringBuilder
            SB.Append("3;0;")
            For Each Coordinate In GeometryLine.Coordinates
                SB.Append(Coordinate.X & "|" & Coordinate.Y & "|")
            Next
            Return SB.ToString

        ElseIf Not (GeometryPolygon Is Nothing) Then

            SB = New Text.StringBuilder
            SB.Append("5;0;")
            ' Polygon.Coordinates yields the shell followed by any holes in one run, so the text
            ' does not mark where a hole starts.
            For Each Coordinate In GeometryPolygon.Coordinates
                If (oCoordinateFirst Is Nothing) Then oCoordinateFirst = Coordinate
                oCoordinateLast = Coordinate
                SB.Append(Coordinate.X & "|" & Coordinate.Y & "|")
            Next
            ' If the last coordinate does not equal the first, the first is appended again, so the
            ' reader always gets a closed ring for CreatePolygon.
            If oCoordinateFirst IsNot Nothing AndAlso ((oCoordinateFirst.X <> oCoordinateLast.X) Or (oCoordinateFirst.Y <> oCoordinateLast.Y)) Then
                SB.Append(oCoordinateFirst.X & "|" & oCoordinateFirst.Y & "|")
            End If
            Return SB.ToString

        ElseIf Not (GeometryMultiLine Is Nothing) Then

            ' The offsets count coordinate pairs written so far. For example, lines of 3 and 2
            ' points give "3;0;3;" and then 5 x|y pairs.
            SB = New Text.StringBuilder
            Dim sTemp = "3;"
            Dim oL As LineString
            NumGeometries = 0
            For Each oL In GeometryMultiLine.Geometries
                ' The offset is appended before the part's points are counted, so it is that
                ' part's starting pair index.
                sTemp = sTemp & NumGeometries & ";"
                For Each Coordinate In oL.Coordinates
                    NumGeometries = NumGeometries + 1
                    SB.Append(Coordinate.X & "|" & Coordinate.Y & "|")
                Next
            Next
            Return sTemp & SB.ToString

        ElseIf Not (GeometryMultiPolygon Is Nothing) Then

            SB = New Text.StringBuilder
            Dim sTemp = "5;"
            Dim oP As Polygon
            NumGeometries = 0
            For Each oP In GeometryMultiPolygon.Geometries
                sTemp = sTemp & NumGeometries & ";"
                oCoordinateFirst = Nothing
                oCoordinateLast = Nothing
                For Each Coordinate In oP.Coordinates
                    NumGeometries = NumGeometries + 1
                    If (oCoordinateFirst Is Nothing) Then oCoordinateFirst = Coordinate
                    oCoordinateLast = Coordinate
                    SB.Append(Coordinate.X & "|" & Coordinate.Y & "|")
                Next
                ' A closing point appended to a ring is also counted, so the next polygon's offset
                ' stays in step with the pairs actually written.
                If (oCoordinateFirst.X <> oCoordinateLast.X) Or (oCoordinateFirst.Y <> oCoordinateLast.Y) Then
                    NumGeometries = NumGeometries + 1
                    SB.Append(oCoordinateFirst.X & "|" & oCoordinateFirst.Y & "|")
                End If
            Next
            Return sTemp & SB.ToString
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Parses the layout written by Geometry2MapWindow4String. It returns Nothing for empty input,
    ''' for text containing "n.def" (ignoring spaces and case), for a non-numeric type, or when no
    ''' part offsets are given. Type 1 gives a point, type 3 gives lines, and type 5 gives polygons.
    ''' </summary>
    Public Shared Function MapWindow4String2Geometry(ByVal Geometry As String) As Geometry
        Dim arr() As String
        Dim i, j As Integer
        Dim col As New Collection
        Dim sCoordinates As String = ""
        Dim NumCoordinateSets As Integer = 0
        Dim LineIndex As Integer
        Dim Coordinate As Coordinate = Nothing
        Dim CoordinateList As Generic.List(Of Coordinate)
        Dim Line As LineString = Nothing
        Dim Polygon As Polygon = Nothing
        Dim GeometryNeu As Geometry = Nothing
        Dim GeometriesSubLines() As LineString = Nothing
        Dim GeometriesSubPolygons() As Polygon = Nothing

        Dim ShapeType As Integer

        Dim GP As New clsGeometryFactory

        If Geometry.Trim = "" Then Return Nothing
        If Geometry.Replace(" ", "").ToLower.Contains("n.def") Then Return Nothing

        arr = Geometry.Split(";")

        If arr.Length < 2 Then Return Nothing
        ' arr(0) holds the shape type; the remaining fields are sorted below into numeric offsets
        ' and coordinate text.
        If Not clsGlobalFunctions.IsNumber(arr(0)) Then Return Nothing

        ShapeType = CInt(arr(0))

        ' Numeric fields are part offsets, kept in order in a 1-based Collection. Any other field
        ' is taken as the coordinate text, and if there are several, the last one wins.
        For i = 1 To arr.Length - 1
            If clsGlobalFunctions.IsNumber(arr(i)) Then
                col.Add(CInt(arr(i)))
                NumCoordinateSets = NumCoordinateSets + 1
            Else
                sCoordinates = arr(i)
            End If
        Next
        If NumCoordinateSets = 0 Then Return Nothing

        Select Case ShapeType
            Case 3 ' Linestring / MultiLineString
                ' The arrays get one slot per part, and they are filled by index i - 1 in the loop
                ' below.
                ReDim Preserve GeometriesSubLines(NumCoordinateSets - 1)
            Case 5 ' Polygon / MultiPolygon
                ReDim Preserve GeometriesSubPolygons(NumCoordinateSets - 1)
        End Select

        sCoordinates = sCoordinates.Trim("|")
        ' Dots are turned into commas before splitting, so CDbl_DE receives comma decimals. The
        ' pipe separator keeps this from clashing with the semicolon fields.
        sCoordinates = sCoordinates.Replace(".", ",")
        arr = sCoordinates.Split("|")

        For i = 1 To col.Count
            CoordinateList = New Generic.List(Of Coordinate)
            ' Offsets count pairs, so they are doubled to get indexes into arr. For
            ' "3;0;3;1|2|3|4|5|6|7|8|9|10|", part 1 runs j = 0 to 4 (3 points), and part 2 runs j
            ' = 6 to arr.Length - 2 = 8 (2 points).
            j = CInt(col.Item(i)) * 2
            If i <> col.Count Then
                LineIndex = CInt(col.Item(i + 1)) * 2 - 2
            Else
                LineIndex = arr.Length - 2
            End If
            For j = j To LineIndex Step 2
                Coordinate = New Coordinate(clsGlobalFunctions.CDbl_DE(arr(j)), clsGlobalFunctions.CDbl_DE(arr(j + 1)))
                CoordinateList.Add(Coordinate)
            Next
            Select Case ShapeType
                Case 1 ' Point / Multipoint
                    ' For points only the last coordinate read for the part is used, so with
                    ' several parts only the final part's point survives in GeometryNeu.
                    GeometryNeu = GP.Factory.CreatePoint(Coordinate)
                Case 3 ' Linestring / MultiLineString
                    Line = GP.Factory.CreateLineString(CoordinateList.ToArray)
                    GeometriesSubLines(i - 1) = Line
                Case 5 ' Polygon / MultiPolygon
                    ' CreatePolygon turns the list into a shell ring. NTS requires a ring that is
                    ' closed and has at least four coordinates, otherwise it throws.
                    Polygon = GP.Factory.CreatePolygon(CoordinateList.ToArray)
                    GeometriesSubPolygons(i - 1) = Polygon
            End Select
        Next

        ' One part returns the single geometry built in the loop. Several parts return a multi
        ' geometry for types 3 and 5, but Nothing for type 1.
        If NumCoordinateSets = 1 Then
            Select Case ShapeType
                Case 1
                    Return GeometryNeu
                Case 3 ' Linestring / MultiLineString
                    Return Line
                Case 5 ' Polygon / MultiPolygon
                    Return Polygon
                Case Else
                    Return Nothing
            End Select
        Else
            Select Case ShapeType
                Case 3 ' Linestring / MultiLineString
                    Return GP.Factory.CreateMultiLineString(GeometriesSubLines)
                Case 5 ' Polygon / MultiPolygon
                    Return GP.Factory.CreateMultiPolygon(GeometriesSubPolygons)
                Case Else
                    Return Nothing
            End Select
        End If

    End Function

    ''' <summary>
    ''' Checks every vertex of oGeo in coordinate order. Because the comparison is a strict
    ''' less-than, the earliest of equally near vertices wins, so a polygon's closing point reports
    ''' index 0. The result is -1 when oGeo is Nothing or has no points.
    ''' </summary>
    Public Shared Function GetClosestPointIndex(oGeo As Geometry, oPoint As NetTopologySuite.Geometries.Point) As Integer

        ' #######################################################
        ' Bestimmt den Index des dem übergebenen Punkt am nächsten gelegenen Punkt innerhalb
        ' der übergebenen Geometrie
        ' ACHTUNG: Eventuell doppelte Punkte innerhalb der Geometrie werden jetzt nicht
        ' berücksichtigt.
        ' #######################################################

        Dim oPointIndex As NetTopologySuite.Geometries.Point
        Dim Abstand As Double = 0
        Dim CurrentAbstand As Double
        Dim IndexMinAbstand As Integer = -1
        Dim GP As New clsGeometryFactory

        If oGeo Is Nothing Then Return -1
        For i = 0 To oGeo.NumPoints - 1
            oPointIndex = GP.Factory.CreatePoint(New Coordinate(oGeo.Coordinates(i).X, oGeo.Coordinates(i).Y))
            CurrentAbstand = oPointIndex.Distance(oPoint)
            ' IndexMinAbstand = -1 marks the first vertex, which is always accepted, so the
            ' initial value of Abstand is never compared.
            If (IndexMinAbstand = -1) Or (CurrentAbstand < Abstand) Then
                Abstand = CurrentAbstand
                IndexMinAbstand = i
            End If
        Next

        Return IndexMinAbstand

    End Function

#End Region

#Region "Map Tiles"

    ''' <summary>
    ''' Expects Foldername to contain zoom folders, each holding X folders that contain files named
    ''' by Y. Entries with non-numeric names are skipped. Any existing target file is deleted first.
    ''' The method returns False on bad arguments or a failed creation, and otherwise returns True
    ''' unless the user confirms a cancel.
    ''' </summary>
    Public Function CreateMapTilesDataBase(Foldername As String, Filename As String, Optional AppTitle As String = "Kacheldatenbank erstellen", Optional Owner As IWin32Window = Nothing) As Boolean
        Dim Connection As SqlCeConnection
        Dim DirRoot, DirZoom, DirX As System.IO.DirectoryInfo
        Dim FileTile As System.IO.FileInfo
        Dim Access As NORNERIO.Standard.Components.clsAccess
        Dim SQL As String = ""
        Dim NumTiles As Integer
        Dim oProgress As NORNERIO.Standard.Components.Forms.frmProgress
        Dim IsCanceled As Boolean = False
        Dim TileZoom, TileX, TileY As Integer
        Dim Img As Image = Nothing

        If Foldername.Trim = "" Then Return False
        If Filename.Trim = "" Then Return False
        If Not System.IO.Directory.Exists(Foldername.Trim) Then Return False

        ' If the file cannot be deleted, or is still there afterwards, the method stops rather
        ' than writing into an old database.
        If System.IO.File.Exists(Filename.Trim) Then System.IO.File.Delete(Filename.Trim)
        If System.IO.File.Exists(Filename.Trim) Then Return False

        Dim MS As System.IO.MemoryStream
        Dim Bytes() As Byte
        Dim Engine As New SqlCeEngine
        ' Every exit from here, including the early Return statements and exceptions, passes
        ' through the Finally block, which closes the progress form, the connection and the
        ' engine.
        Try
        Engine.LocalConnectionString = "Datasource=" & Filename
        Engine.CreateDatabase()
        Application.DoEvents()
        ' CreateDatabase must have produced the file before a connection is opened on it.
        If Not System.IO.File.Exists(Filename.Trim) Then Return False

        Connection = New SqlCeConnection
        Connection.ConnectionString = "Datasource=" & Filename & "; Max Database Size=4091; Persist Security Info=False; "
        Access = New NORNERIO.Standard.Components.clsAccess
        Access.OpenConnection(Connection)
        Access.Execute(Connection, "CREATE TABLE tblTiles (Zoom int, X int, Y int, Data image)", 0, Nothing, True)
        Access.Execute(Connection, "CREATE TABLE tblParameter (ID_Parameter int, Parameter nvarchar(255))", 0, Nothing, True)

        '
        ' Anzahl der Kacheln ermitteln
        '
        DirRoot = New System.IO.DirectoryInfo(Foldername)
        For Each DirZoom In DirRoot.GetDirectories
            If Not clsGlobalFunctions.IsNumber(DirZoom.Name.Trim) Then Continue For
            For Each DirX In DirZoom.GetDirectories
                If Not clsGlobalFunctions.IsNumber(DirX.Name.Trim) Then Continue For
                For Each FileTile In DirX.GetFiles
                    If Not clsGlobalFunctions.IsNumber(System.IO.Path.GetFileNameWithoutExtension(FileTile.FullName.Trim)) Then Continue For
                    NumTiles = NumTiles + 1
                Next
            Next
        Next

        oProgress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
        With oProgress
            .AllowCancel = True
            .Title = AppTitle
            .InfoText = "Kacheldatenbank wird erstellt... Bitte warten..."
            .MinValue = 0
            .MaxValue = NumTiles
            .Value = 0
            .IsShowFooterText = True
            .FooterText = ""
            .Increment = 1
            .Show(Owner)
        End With

        ' tblParameter receives a single row, ID 1, holding a new GUID formatted for SQL Server
        ' Compact by FormatGUID.
        SQL = "INSERT INTO tblParameter (ID_Parameter,Parameter) VALUES (1," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(Guid.NewGuid.ToString, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServerCompact, ",", True) & ")"
        Using cmd As New SqlCeCommand(SQL, Connection)
            cmd.ExecuteNonQuery()
        End Using

        For Each DirZoom In DirRoot.GetDirectories
            If Not clsGlobalFunctions.IsNumber(DirZoom.Name.Trim) Then Continue For
            TileZoom = CInt(DirZoom.Name.Trim)
            For Each DirX In DirZoom.GetDirectories
                If Not clsGlobalFunctions.IsNumber(DirX.Name.Trim) Then Continue For
                TileX = CInt(DirX.Name.Trim)
                For Each FileTile In DirX.GetFiles
                    If Not clsGlobalFunctions.IsNumber(System.IO.Path.GetFileNameWithoutExtension(FileTile.FullName.Trim)) Then Continue For
                    TileY = CInt(System.IO.Path.GetFileNameWithoutExtension(FileTile.FullName.Trim))

                    ' A cancel click only stops the run after confirmation. If the user answers
                    ' No, the flag is reset and processing continues with the current tile.
                    If oProgress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            IsCanceled = True
                            ' Exit For leaves only the file loop. IsCanceled is then checked after
                            ' the X loop and the zoom loop to leave them too.
                            Exit For
                        End If
                        oProgress.IsCancelClicked = False
                    End If

                    Img = Image.FromFile(FileTile.FullName.Trim)
                    If Img Is Nothing Then
                        oProgress.PerformStep()
                        Continue For
                    End If

                    MS = New System.IO.MemoryStream
                    ' Each tile is re-encoded as PNG, whatever its source format, so every Data
                    ' value holds PNG bytes. The image is disposed straight away to release the
                    ' file handle.
                    Img.Save(MS, Imaging.ImageFormat.Png)
                    Bytes = MS.ToArray
                    Img?.Dispose()
                    Img = Nothing

                    ' Zoom, X and Y are integers parsed from folder and file names, so they are
                    ' concatenated into the SQL text. The image bytes go in through the @Data
                    ' parameter.
                    SQL = "INSERT INTO tblTiles (Zoom,X,Y,Data) VALUES (" & TileZoom & "," & TileX & "," & TileY & ",@Data)"
                    Using cmd As New SqlCeCommand(SQL, Connection)
                        cmd.Parameters.Add("@Data", SqlDbType.Image, 2147483646)
                        cmd.Parameters("@Data").Value = Bytes
                        cmd.ExecuteNonQuery()
                    End Using

                    If oProgress IsNot Nothing Then oProgress.PerformStep()
                Next
                If IsCanceled Then Exit For
            Next
            If IsCanceled Then Exit For
        Next

        ' Leaving the loops without a cancel returns True. The Finally block runs before the value
        ' is returned.
        Return Not IsCanceled
        Finally
            Img?.Dispose()
            Img = Nothing
            oProgress?.CloseProgress()
            oProgress?.Dispose()
            oProgress = Nothing
            ' The connection is closed only when Access was created, which does not happen when
            ' the method returns before the connection is set up.
            If Access IsNot Nothing Then Access.CloseConnection(Connection, True)
            Engine.Dispose()
        End Try
    End Function

#End Region

End Class
