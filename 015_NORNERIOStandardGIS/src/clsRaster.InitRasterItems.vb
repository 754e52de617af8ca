' Builds and queries a clsRaster grid of polygon cells, held in a DotSpatial FeatureSet with Name
' and Value columns together with the grid's PROJ4, name and GUID. Each Init routine first clears
' this state through InitRasterXMLFile. It then fills the grid from TK25 sheet numbers, from the
' LAEA 10 km list in clsDataLAEA10, or from an XML file. Lookups by value, index or coordinate
' turn a feature back into a clsRasterItem whose four corners run clockwise from the top-left. For
' the TK25 grid, coordinate lookups compute the sheet by arithmetic in GetTK25, and a value lookup
' with no feature set does the same.
Imports System.IO
Imports NORNERIO.Standard.Components
Imports DotSpatial.Data
Imports DotSpatial.Projections
Imports NetTopologySuite.Geometries
Imports System.Xml

Partial Public Class clsRaster

#Region "Private Member"

#End Region

#Region "Initialisieren"
    ''' <summary>
    ''' erzeugt eine TK 25 - Rasterkarte mit Gauß-Krüger-Koordinaten
    ''' </summary>
    Public Sub New(TK25Num As Integer())

        ' Each number in TK25Num becomes one sheet polygon, and numbers GetTK25 rejects are left
        ' out. An empty array gives an empty feature set.
        InitTK25Raster(TK25Num)

    End Sub

    ''' <summary>
    ''' Builds a known grid: the TK25 sheets of Germany (those clsData names, in rows 9 to 88 and
    ''' columns 1 to 59), or the LAEA 10 km cells within the bounds (in metres, 0 = no limit).
    ''' Other types give an empty grid.
    ''' </summary>
    Public Sub New(RasterType As eRasterType, MinX As Integer, MaxX As Integer, MinY As Integer, MaxY As Integer)
        Select Case RasterType
            Case eRasterType.Germany_TK_25
                Dim Names As New clsData
                Dim Sheets As New List(Of Integer)
                For Row As Integer = 9 To 88
                    For Col As Integer = 1 To 59
                        ' The sheet number is row times 100 plus column, so row 37, column 25
                        ' gives 3725. Only numbers for which clsData returns a non-empty name are
                        ' kept.
                        If Names.GetTK25Name(Row * 100 + Col) <> "" Then Sheets.Add(Row * 100 + Col)
                    Next
                Next
                InitTK25Raster(Sheets.ToArray)
            Case eRasterType.Germany_ETRS_LAEA_10_WGS84
                InitLAEA10_WGS84(MinX, MaxX, MinY, MaxY)
            Case Else
                ' With no file name, InitRasterXMLFile finds nothing to read and resets the
                ' features, PROJ4, name and GUID, so NumRaster returns 0.
                _RasterXMLFile = ""
                InitRasterXMLFile()
        End Select
    End Sub

    ''' <summary>
    ''' Loads every LAEA cell from clsDataLAEA10, each a '#'-separated string of name, code and
    ''' geometry text. Cells can be filtered by their origin in metres, and a bound of 0 or less
    ''' disables that side.
    ''' </summary>
    Private Sub InitLAEA10_WGS84(Optional MinX As Integer = 0, Optional MaxX As Integer = 0, Optional MinY As Integer = 0, Optional MaxY As Integer = 0)

        Dim LAEA10_DATA As New NORNERIO.Standard.DATA.clsDataLAEA10

        Dim NewFeature As IFeature
        Dim _LAEA10Splitted() As String
        Dim _LAEA10 As String = ""
        Dim NewGeometry As Feature

        ' Clearing the file name makes InitRasterXMLFile reset all grid state; the feature set is
        ' then rebuilt below, as in the other Init routines.
        _RasterXMLFile = ""
        Call InitRasterXMLFile()

        _RasterFeatures = New FeatureSet()
        With _RasterFeatures
            .DataTable.Columns.Add("Name")
            .DataTable.Columns.Add("Value")
        End With

        ' The cells are tagged as WGS84, so GetRasterItemByGeo reprojects query points into it
        ' whenever their PROJ4 differs.
        _RasterFeaturesPROJ4 = KnownCoordinateSystems.Geographic.World.WGS1984.ToProj4String  ' WGS1984
        _RasterFeaturesName = "ETRS-LAEA Raster (Deutschland, 10 km)"
        _RasterFeaturesGUID = "0F2B3CA2-E9FF-4713-AC90-C9E4DEA8EC11"

        Dim _LAEA10Values As List(Of String) = LAEA10_DATA.GetItems
        For Each _LAEA10IS In _LAEA10Values

            ' Each entry needs at least three parts: index 0 is the cell name, 1 the code and 2
            ' the geometry text.
            _LAEA10Splitted = _LAEA10IS.Split("#"c)
            _LAEA10 = _LAEA10Splitted(1)
            If IsNumeric(_LAEA10) Then
                ' Characters 3 to 5 and 6 to 8 of the code, times 10000, give the cell's X and Y
                ' in metres: the code 10432305 yields X 4320000 and Y 3050000. A numeric code
                ' therefore needs at least eight characters. A non-numeric code skips the bounds
                ' check entirely.
                Dim MyX As Integer = CInt(_LAEA10.Substring(2, 3)) * 10000
                Dim MyY As Integer = CInt(_LAEA10.Substring(5, 3)) * 10000
                ' Each bound applies only when it is greater than 0. For example, MinX 4000000
                ' drops a cell whose X is 3990000.
                If MinX > 0 And MyX < MinX Then Continue For
                If MaxX > 0 And MyX > MaxX Then Continue For
                If MinY > 0 And MyY < MinY Then Continue For
                If MaxY > 0 And MyY > MaxY Then Continue For
            End If

            ' Cells whose geometry text does not parse are dropped without notice.
            Dim polygon As Geometry = clsFunctions.StringToGeometry(_LAEA10Splitted(2))
            If polygon IsNot Nothing Then
                NewGeometry = New Feature(polygon)
                NewFeature = _RasterFeatures.AddFeature(NewGeometry)

                With NewFeature
                    .DataRow("Name") = _LAEA10Splitted(0)
                    .DataRow("Value") = _LAEA10
                End With


            End If

        Next

    End Sub


    ''' <summary>
    ''' Builds the TK25 grid in the TK25 projection, with one feature per sheet number that GetTK25
    ''' can turn into a polygon. The GUID set here is the one that GetRaster and GetRasterItemByGeo
    ''' test to switch to arithmetic sheet lookup.
    ''' </summary>
    Private Sub InitTK25Raster(TK25Num As Integer())


        Dim NewFeature As IFeature

        Dim NewGeometry As Feature

        Dim _NewRasterItem As clsRasterItem

        _RasterXMLFile = ""
        Call InitRasterXMLFile()

        _RasterFeatures = New FeatureSet()
        With _RasterFeatures
            .DataTable.Columns.Add("Name")
            .DataTable.Columns.Add("Value")
        End With

        _RasterFeaturesPROJ4 = clsKonstanten.Proj4_TK25
        _RasterFeaturesName = "TK 25 Deutschland"
        _RasterFeaturesGUID = "C68DBA3A-5072-4818-82C0-570591084306"

        For Each _TK25 In TK25Num

            _NewRasterItem = GetTK25(_TK25)

            If _NewRasterItem IsNot Nothing AndAlso _NewRasterItem.Polygon IsNot Nothing Then
                NewGeometry = New Feature(_NewRasterItem.Polygon)
                NewFeature = _RasterFeatures.AddFeature(NewGeometry)

                With NewFeature
                    .DataRow("Name") = _NewRasterItem.Name
                    ' Value holds the sheet number itself, which GetRasterItemByValue matches as
                    ' text.
                    .DataRow("Value") = _TK25
                End With


            End If

        Next

    End Sub


    ''' <summary>
    ''' Splits each TK25 sheet into a 4 by 15 grid of minute cells taken from the clsRasterItem
    ''' indexer. With UseNordSued, each cell is split again into a north and a south part.
    ''' </summary>
    Private Sub InitTK25Minutenraster(TK25Num As Integer(), UseNordSued As Boolean)


        Dim NewFeature As IFeature

        Dim NewGeometry As Feature

        Dim _NewRasterItem As clsRasterItem

        _RasterXMLFile = ""
        Call InitRasterXMLFile()

        _RasterFeatures = New FeatureSet()
        With _RasterFeatures
            .DataTable.Columns.Add("Name")
            .DataTable.Columns.Add("Value")
        End With


        If UseNordSued Then

            _RasterFeaturesPROJ4 = clsKonstanten.Proj4_TK25
            _RasterFeaturesName = "Minutenraster Deutschland (mit Nord & Süd)"
            _RasterFeaturesGUID = "92C96553-F5EC-4BB6-B69F-99438CFF2CE2"

        Else

            _RasterFeaturesPROJ4 = clsKonstanten.Proj4_TK25
            _RasterFeaturesName = "Minutenraster Deutschland"
            _RasterFeaturesGUID = "0B8627D2-3FF5-4870-AF93-EAD35F5EAE3F"

        End If

        ' Any exception stops the loops and is swallowed, leaving the features added up to that
        ' point.
        Try

            For Each _TK25 In TK25Num

                _NewRasterItem = GetTK25(_TK25)
                ' Sheets that GetTK25 rejects are skipped, so invalid numbers add nothing.
                If _NewRasterItem Is Nothing Then Continue For
                For i As Integer = 1 To 4
                    For j As Integer = 1 To 15

                        If UseNordSued Then

                            NewGeometry = New Feature(_NewRasterItem(i, j, clsRasterItem.eMinutenFeldModus.Nord))
                            NewFeature = _RasterFeatures.AddFeature(NewGeometry)
                            With NewFeature
                                ' j is padded to two digits. Sheet 3725 with i 2 and j 7 gives the
                                ' name 3725.2/07, and with UseNordSued it gives 3725.2/07N and
                                ' 3725.2/07S.
                                If j < 10 Then
                                    .DataRow("Name") = _TK25 & "." & i & "/0" & j & "N"
                                Else
                                    .DataRow("Name") = _TK25 & "." & i & "/" & j & "N"
                                End If
                                ' Value packs sheet, i, j and part: 3725*10000 + 2*1000 + 7*10 + 1
                                ' = 37252071 for the north half. The sum i*1000 + j*10 + part
                                ' stays below 10000, so each cell value is distinct and the sheet
                                ' stays in the leading digits.
                                .DataRow("Value") = _TK25 * 10000 + i * 1000 + j * 10 + 1
                            End With

                            NewGeometry = New Feature(_NewRasterItem(i, j, clsRasterItem.eMinutenFeldModus.Sued))
                            NewFeature = _RasterFeatures.AddFeature(NewGeometry)
                            With NewFeature
                                If j < 10 Then
                                    .DataRow("Name") = _TK25 & "." & i & "/0" & j & "S"
                                Else
                                    .DataRow("Name") = _TK25 & "." & i & "/" & j & "S"
                                End If
                                .DataRow("Value") = _TK25 * 10000 + i * 1000 + j * 10 + 2
                            End With

                        Else

                            NewGeometry = New Feature(_NewRasterItem(i, j, clsRasterItem.eMinutenFeldModus.Central))
                            NewFeature = _RasterFeatures.AddFeature(NewGeometry)
                            With NewFeature
                                If j < 10 Then
                                    .DataRow("Name") = _TK25 & "." & i & "/0" & j
                                Else
                                    .DataRow("Name") = _TK25 & "." & i & "/" & j
                                End If
                                ' The undivided cell ends in 0, the north half in 1 and the south
                                ' half in 2.
                                .DataRow("Value") = _TK25 * 10000 + i * 1000 + j * 10 + 0
                            End With

                        End If

                    Next
                Next
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads a grid from _RasterXMLFile. An MBCSRaster element supplies the RasterName, RasterGUID
    ''' and RasterPROJ4 attributes. Each MBCSRasterItem element becomes one feature built from its
    ''' RasterItemGeom, RasterItemName and RasterItemValue attributes. A missing file clears all
    ''' grid state, which the other Init routines rely on to reset before building.
    ''' </summary>
    Private Sub InitRasterXMLFile()

        Dim _readeRasterXML As XmlReader = Nothing

        If Not File.Exists(_RasterXMLFile) Then

            _RasterFeatures = Nothing
            _RasterFeaturesPROJ4 = ""
            _RasterFeaturesName = ""
            _RasterFeaturesGUID = ""
            Exit Sub

        End If

        Dim NewFeature As IFeature

        Dim NewGeometry As Feature
        Dim NewPolygon As Geometry
        Dim MyRasterItemName As String = ""
        Dim MyRasterItemGeom As String = ""
        Dim MyRasterItemValue As Integer = 0

        Try

            Dim _textReader As New XmlTextReader(_RasterXMLFile)
            ' Without a resolver, the reader does not fetch DTDs or entities that the file refers
            ' to.
            _textReader.XmlResolver = Nothing
            _readeRasterXML = _textReader
            _RasterFeatures = New FeatureSet()

            With _RasterFeatures
                .DataTable.Columns.Add("Name")
                .DataTable.Columns.Add("Value")

            End With

            With _readeRasterXML

                Do While .Read

                    Select Case .NodeType

                        Case XmlNodeType.Element

                            Select Case .Name
                                Case "MBCSRaster"

                                    ' Attributes are read in whatever order they appear, and
                                    ' unknown ones are ignored.
                                    Do While .MoveToNextAttribute <> False

                                        Select Case .Name
                                            Case "RasterName"
                                                _RasterFeaturesName = .Value
                                            Case "RasterGUID"
                                                _RasterFeaturesGUID = .Value
                                            Case "RasterPROJ4"
                                                _RasterFeaturesPROJ4 = .Value
                                        End Select

                                    Loop

                                Case "MBCSRasterItem"

                                    ' These are reset for each item, so attributes of the previous
                                    ' item never carry over.
                                    MyRasterItemName = ""
                                    MyRasterItemGeom = ""
                                    MyRasterItemValue = 0
                                    Do While .MoveToNextAttribute <> False

                                        Select Case .Name
                                            Case "RasterItemGeom"
                                                MyRasterItemGeom = .Value
                                            Case "RasterItemName"
                                                MyRasterItemName = .Value
                                            Case "RasterItemValue"
                                                ' A non-numeric value becomes 0.
                                                If IsNumeric(.Value) Then
                                                    MyRasterItemValue = CInt(.Value)
                                                Else
                                                    MyRasterItemValue = 0
                                                End If
                                        End Select

                                    Loop

                                    ' Items without geometry, or whose geometry text does not
                                    ' parse, are skipped.
                                    If MyRasterItemGeom <> "" Then

                                        NewPolygon = clsFunctions.StringToGeometry(MyRasterItemGeom)
                                        If NewPolygon IsNot Nothing Then
                                        NewGeometry = New Feature(NewPolygon)
                                        NewFeature = _RasterFeatures.AddFeature(NewGeometry)
                                        With NewFeature
                                            ' An unnamed item takes its value as its name, so
                                            ' value 42 gives the name 42. An item with neither a
                                            ' name nor a positive value keeps an empty name.
                                            If MyRasterItemName = "" And MyRasterItemValue > 0 Then
                                                MyRasterItemName = MyRasterItemValue.ToString
                                            End If
                                            .DataRow("Name") = MyRasterItemName
                                            .DataRow("Value") = MyRasterItemValue
                                        End With
                                        End If

                                    End If

                            End Select

                    End Select

                Loop

                .Close()

            End With

            _readeRasterXML = Nothing

            ' A grid without a PROJ4 or GUID is discarded as a whole. GetRasterItemByGeo and
            ' GetRasterItemFromFeature return Nothing without a PROJ4 anyway.
            If _RasterFeaturesPROJ4 = "" Or _RasterFeaturesGUID = "" Then
                _RasterFeatures = Nothing
                _RasterFeaturesPROJ4 = ""
                _RasterFeaturesName = ""
                _RasterFeaturesGUID = ""
            End If


            Return

        Catch ex As Exception

            ' On a read or parse error only the features are dropped. The name, GUID and PROJ4
            ' keep whatever was read, and the reader is closed.
            _RasterFeatures = Nothing
            If _readeRasterXML IsNot Nothing Then _readeRasterXML.Close()
            Exit Sub

        End Try


    End Sub

    ''' <summary>
    ''' Builds a clsRasterItem from the first four coordinates, in the order given, as corners 1 to
    ''' 4. Fewer than four points give Nothing, and any further points are ignored.
    ''' </summary>
    Private Function CreateRasterItem(Points As Coordinate(), PROJ4 As String, Name As String, RasterSystemGUID As String, RasterSystemName As String, RasterID As String) As clsRasterItem

        Dim _RasterItem As New clsRasterItem

        If Points.Length < 4 Then
            Return Nothing
        End If


        With _RasterItem

            .PROJ4 = PROJ4
            .Name = Name

            .RasterSystemGUID = RasterSystemGUID
            .RasterSystemName = RasterSystemName
            .Value = RasterID

            .X1 = Points(0).X
            .X2 = Points(1).X
            .X3 = Points(2).X
            .X4 = Points(3).X

            .Y1 = Points(0).Y
            .Y2 = Points(1).Y
            .Y3 = Points(2).Y
            .Y4 = Points(3).Y

        End With

        _RasterItem.CheckRaster()

        Return _RasterItem

    End Function

    ''' <summary>
    ''' Computes a TK25 sheet in degrees from its number without using any feature set. The last two
    ''' digits are the column and the leading one or two digits the row. Columns are 1/6 degree wide
    ''' starting at 5 + 50/60; rows are 1/10 degree high, counted down from 55.1 at row 9. For 3725:
    ''' X1 = 5.8333 + 24/6 = 9.8333, X2 = 10.0, Y1 = 55.1 - 2.8 = 52.3, Y3 = 52.2. The corners run
    ''' top-left, top-right, bottom-right, bottom-left.
    ''' </summary>
    Private Function GetTK25(TK25 As Integer) As clsRasterItem

        Dim myGeoX0 As Double
        Dim myGeoY0 As Double
        Dim myY As String

        Dim myNum As String

        Dim _RasterItem As clsRasterItem = Nothing

        ' Only numbers from 100 to 9999 are accepted, so the row part has one or two digits.
        If TK25 < 100 Or TK25 > 9999 Then
            Return Nothing
        End If

        myGeoX0 = 5 + 50 / 60
        myGeoY0 = 55.1

        ' The clsData name table is created on first use and kept for later calls.
        If _TK25Name Is Nothing Then
            _TK25Name = New clsData
        End If

        _RasterItem = New clsRasterItem

        With _RasterItem

            .PROJ4 = clsKonstanten.Proj4_TK25
            .Name = _TK25Name.GetTK25Name(TK25)
            .RasterSystemGUID = "C68DBA3A-5072-4818-82C0-570591084306"
            .RasterSystemName = "TK 25 Deutschland"
            .Value = TK25.ToString

            myNum = Right(CStr(TK25), 2)
            If CStr(TK25).Length = 4 Then
                myY = Left(CStr(TK25), 2)
            Else
                myY = Left(CStr(TK25), 1)
            End If
            If Not IsNumeric(myNum) Or Not IsNumeric(myY) Then
                Return Nothing
            End If

            .X1 = myGeoX0 + (CInt(myNum) - 1) * (1 / 6)
            .X2 = myGeoX0 + CInt(myNum) * (1 / 6)
            .X3 = myGeoX0 + CInt(myNum) * (1 / 6)
            .X4 = myGeoX0 + (CInt(myNum) - 1) * (1 / 6)

            .Y1 = myGeoY0 - (CInt(myY) - 9) * (1 / 10)
            .Y2 = myGeoY0 - (CInt(myY) - 9) * (1 / 10)
            .Y3 = myGeoY0 - (CInt(myY) - 8) * (1 / 10)
            .Y4 = myGeoY0 - (CInt(myY) - 8) * (1 / 10)

        End With

        _RasterItem.CheckRaster()

        Return _RasterItem


    End Function

    ''' <summary>
    ''' Finds the TK25 sheet under a point. If PROJ4 differs from the TK25 projection, ignoring case
    ''' and surrounding spaces, the point goes through _Proj.ProjectPoint first, and a False result
    ''' gives Nothing. Any exception also gives Nothing.
    ''' </summary>
    Private Function GetTK25(X As Double, Y As Double, PROJ4 As String) As clsRasterItem

        Try

            If PROJ4.Trim.ToLower <> clsKonstanten.Proj4_TK25.Trim.ToLower Then
                If Not _Proj.ProjectPoint(X, Y, PROJ4, clsKonstanten.Proj4_TK25) Then
                    Return Nothing
                End If
            End If

            Dim TK25 As Integer = clsRasterFunctions.GetTK25Num(X, Y)


            Dim _RasterItem As clsRasterItem = GetTK25(TK25)

            If _RasterItem Is Nothing Then
                Return Nothing
            End If

            _RasterItem.CheckRaster()

            Return _RasterItem

        Catch ex As Exception

            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Indexes into the feature list, and out-of-range IDs give Nothing. Callers must make sure
    ''' _RasterFeatures exists, as GetRasterByID does.
    ''' </summary>
    Private Function GetRasterItemByID(ID As Integer) As clsRasterItem

        If ID >= _RasterFeatures.Features.Count Then Return Nothing
        If ID < 0 Then Return Nothing

        Return GetRasterItemFromFeature(_RasterFeatures.Features(ID))

    End Function

    ''' <summary>
    ''' Finds the first feature whose Value attribute equals RasterID, compared as text in the
    ''' filter, for example Value = '3725'. No match gives Nothing.
    ''' </summary>
    Public Function GetRasterItemByValue(RasterID As Integer) As clsRasterItem

        If _RasterFeatures Is Nothing Then Return Nothing
        If _RasterFeatures.Features.Count = 0 Then Return Nothing
        Dim FIDList = _RasterFeatures.SelectIndexByAttribute("Value = '" & RasterID & "'")
        If FIDList.Count = 0 Then Return Nothing

        Dim RI As IFeature = _RasterFeatures.Features(FIDList.Item(0))
        Return GetRasterItemFromFeature(RI)

    End Function
    
    Public ReadOnly Property GetRaster(X As Double, Y As Double, PROJ4 As String) As clsRasterItem
        Get
            ' The TK25 GUID set by InitTK25Raster and GetTK25 switches to arithmetic sheet lookup.
            ' Every other grid is searched by geometry.
            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_RasterFeaturesGUID, "C68DBA3A-5072-4818-82C0-570591084306") Then
                Return GetTK25(X, Y, PROJ4)
            Else
                Return Me.GetRasterItemByGeo(X, Y, PROJ4)
            End If

        End Get
    End Property

    Public ReadOnly Property GetRaster(RasterValue As Integer) As clsRasterItem
        Get
            ' Without any feature set, the value is taken as a TK25 sheet number, so
            ' GetRaster(3725) still returns a sheet.
            If _RasterFeatures Is Nothing Then

                Return GetTK25(RasterValue)

            Else

                Return Me.GetRasterItemByValue(RasterValue)

            End If


        End Get
    End Property

    ''' <summary>
    ''' Guards against the missing feature set, which GetRasterItemByID does not check itself.
    ''' </summary>
    Public ReadOnly Property GetRasterByID(ID As Integer) As clsRasterItem
        Get
            If _RasterFeatures Is Nothing Then

                Return Nothing

            Else

                Return GetRasterItemByID(ID)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns a polygon feature into a clsRasterItem carrying the grid's PROJ4, name and GUID.
    ''' Corner 1 is the vertex closest to the envelope's top-left corner. The ring is then walked in
    ''' clockwise order whatever its stored winding, so the corners follow the order GetTK25 uses.
    ''' The feature must carry a Polygon, the closing vertex is never visited, and only the first
    ''' four visited vertices are used.
    ''' </summary>
    Private Function GetRasterItemFromFeature(Feature As IFeature) As clsRasterItem


        Dim _RasterItem As New clsRasterItem

        Dim _Feature As DotSpatial.Data.Feature
        Dim _Polygon As Polygon

        Dim _Nummer As Integer = 1
        Dim _Clockwise As Boolean

        If _RasterFeatures Is Nothing Then Return Nothing
        If _RasterFeatures.Features.Count = 0 Then Return Nothing
        If _RasterFeaturesPROJ4.Trim = "" Then Return Nothing

        _Feature = TryCast(Feature, DotSpatial.Data.Feature)
        _Polygon = TryCast(_Feature.BasicGeometry, Polygon)

        _Clockwise = clsFunctions.IsClockwise(_Polygon)

        Dim _Point1Index As Integer = clsFunctions.GetClosestPointIndex(_Polygon, New Point(_Polygon.Envelope.Minimum.X, _Polygon.Envelope.Maximum.Y))

        With _RasterItem

            .PROJ4 = _RasterFeaturesPROJ4
            .Name = Feature.DataRow("Name").ToString
            .RasterSystemGUID = _RasterFeaturesGUID
            .RasterSystemName = _RasterFeaturesName

            ' A non-numeric Value is stored as 0.
            If IsNumeric(Feature.DataRow("Value")) Then
                .Value = Feature.DataRow("Value").ToString
            Else
                .Value = "0"
            End If

        End With

        ' For a clockwise ring, walk forward from the start vertex to the last vertex before the
        ' closing one, then wrap around from index 0. For the ring (0,0),(0,1),(1,1),(1,0),(0,0),
        ' the start is index 1, and the walk visits (0,1), (1,1), (1,0) and then (0,0).
        If _Clockwise Then

            For i = _Point1Index To _Polygon.NumPoints - 2
                Select Case _Nummer
                    Case 1
                        _RasterItem.X1 = _Polygon.Coordinates(i).X
                        _RasterItem.Y1 = _Polygon.Coordinates(i).Y
                    Case 2
                        _RasterItem.X2 = _Polygon.Coordinates(i).X
                        _RasterItem.Y2 = _Polygon.Coordinates(i).Y
                    Case 3
                        _RasterItem.X3 = _Polygon.Coordinates(i).X
                        _RasterItem.Y3 = _Polygon.Coordinates(i).Y
                    Case 4
                        _RasterItem.X4 = _Polygon.Coordinates(i).X
                        _RasterItem.Y4 = _Polygon.Coordinates(i).Y
                End Select
                _Nummer += 1

            Next

            If _Point1Index > 0 Then

                For j = 0 To _Point1Index - 1
                    Select Case _Nummer
                        Case 1
                            _RasterItem.X1 = _Polygon.Coordinates(j).X
                            _RasterItem.Y1 = _Polygon.Coordinates(j).Y
                        Case 2
                            _RasterItem.X2 = _Polygon.Coordinates(j).X
                            _RasterItem.Y2 = _Polygon.Coordinates(j).Y
                        Case 3
                            _RasterItem.X3 = _Polygon.Coordinates(j).X
                            _RasterItem.Y3 = _Polygon.Coordinates(j).Y
                        Case 4
                            _RasterItem.X4 = _Polygon.Coordinates(j).X
                            _RasterItem.Y4 = _Polygon.Coordinates(j).Y
                    End Select
                    _Nummer += 1
                Next
            End If

        Else

            ' For a counter-clockwise ring, walk backward so the result is still clockwise. For
            ' the ring (0,0),(1,0),(1,1),(0,1),(0,0), the start is index 3 and the walk visits
            ' (0,1), (1,1), (1,0), (0,0), leaving nothing for the second loop.
            For k = _Point1Index To 0 Step -1

                Select Case _Nummer
                    Case 1
                        _RasterItem.X1 = _Polygon.Coordinates(k).X
                        _RasterItem.Y1 = _Polygon.Coordinates(k).Y
                    Case 2
                        _RasterItem.X2 = _Polygon.Coordinates(k).X
                        _RasterItem.Y2 = _Polygon.Coordinates(k).Y
                    Case 3
                        _RasterItem.X3 = _Polygon.Coordinates(k).X
                        _RasterItem.Y3 = _Polygon.Coordinates(k).Y
                    Case 4
                        _RasterItem.X4 = _Polygon.Coordinates(k).X
                        _RasterItem.Y4 = _Polygon.Coordinates(k).Y
                End Select
                _Nummer += 1
            Next

            If _Point1Index < _Polygon.NumPoints - 2 Then

                ' Continues backward from the last vertex before the closing one down to just
                ' after the start vertex.
                For l = _Polygon.NumPoints - 2 To _Point1Index + 1 Step -1

                    Select Case _Nummer
                        Case 1
                            _RasterItem.X1 = _Polygon.Coordinates(l).X
                            _RasterItem.Y1 = _Polygon.Coordinates(l).Y
                        Case 2
                            _RasterItem.X2 = _Polygon.Coordinates(l).X
                            _RasterItem.Y2 = _Polygon.Coordinates(l).Y
                        Case 3
                            _RasterItem.X3 = _Polygon.Coordinates(l).X
                            _RasterItem.Y3 = _Polygon.Coordinates(l).Y
                        Case 4
                            _RasterItem.X4 = _Polygon.Coordinates(l).X
                            _RasterItem.Y4 = _Polygon.Coordinates(l).Y
                    End Select
                    _Nummer += 1
                Next

            End If


        End If

        _RasterItem.CheckRaster()
        Return _RasterItem

    End Function

    ''' <summary>
    ''' Default property that finds the feature at a point, first reprojecting it into the grid's
    ''' PROJ4 when that differs. A False from ProjectPoint, an empty grid or any exception gives
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property GetRasterItemByGeo(X As Double, Y As Double, PROJ4 As String) As clsRasterItem
        Get

            If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(_RasterFeaturesGUID, "C68DBA3A-5072-4818-82C0-570591084306") Then
                Return GetTK25(X, Y, PROJ4)
            End If

            Dim xPoint As Point

            Dim SearchResult As List(Of IFeature)

            If _RasterFeatures Is Nothing Then Return Nothing
            If _RasterFeatures.Features.Count = 0 Then Return Nothing
            If _RasterFeaturesPROJ4.Trim = "" Then Return Nothing


            Try

                If PROJ4.Trim.ToLower <> _RasterFeaturesPROJ4.Trim.ToLower Then
                    If Not _Proj.ProjectPoint(X, Y, PROJ4, _RasterFeaturesPROJ4) Then
                        Return Nothing
                    End If
                End If

                xPoint = New Point(X, Y)
                ' The search extent is a tiny box whose size scales with the coordinates, so X
                ' 4320000 gives a width of 0.432. When several features match, the first one
                ' Select returns wins.
                SearchResult = _RasterFeatures.Select(New Extent(X, Y, X + X * 0.0000001, Y + Y * 0.0000001))

                If SearchResult.Count > 0 Then
                    Return GetRasterItemFromFeature(SearchResult(0))
                End If

                Return Nothing

            Catch ex As Exception

                Return Nothing

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no grid is loaded.
    ''' </summary>
    Public ReadOnly Property NumRaster As Integer
        Get

            If _RasterFeatures Is Nothing Then
                Return 0
            Else
                Return _RasterFeatures.Features.Count
            End If

        End Get
    End Property

    ''' <summary>
    ''' Writes the features that RasterFeatures produces for PROJ4 to a shapefile. Returns True only
    ''' when the file exists afterwards; any exception gives False.
    ''' </summary>
    Public Function SaveToShapeFile(FileName As String, PROJ4 As String, Optional RasterLength As Integer = 0, Optional AddRasterSQL As Boolean = False) As Boolean

        Dim CoordSystem As clsCoordinateSystem
        Try

            If File.Exists(FileName) Then
                clsFunctions.DeleteShapeFile(FileName)
            End If

            ' If the old shapefile could not be deleted, saving is abandoned.
            If File.Exists(FileName) Then Return False

            Dim _myFeatureSet As FeatureSet = RasterFeatures(PROJ4, RasterLength, AddRasterSQL)

            ' An empty result writes nothing.
            If _myFeatureSet Is Nothing Then Return False
            If _myFeatureSet.Features.Count = 0 Then Return False

            _myFeatureSet.SaveAs(FileName, True)

            CoordSystem = New clsCoordinateSystem(PROJ4)
            ' With a known EPSG code, any existing .prj is deleted and replaced by the one
            ' clsCoordinateSystem writes.
            If CoordSystem.EPSG > 0 Then
                If File.Exists(Path.ChangeExtension(FileName, ".prj")) Then
                    File.Delete(Path.ChangeExtension(FileName, ".prj"))
                End If
                CoordSystem.WritePRJFile(FileName)
            End If

            ' Lets pending Windows messages run before the final existence check.
            System.Windows.Forms.Application.DoEvents()

            If Not File.Exists(FileName) Then Return False

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region


End Class
