' A user control that lists facts about one map point in an extended property grid: the point in
' WGS84, the same point in other coordinate systems, an optional shape text and three groups of
' geographic key/value pairs. The host fills the Item_ properties and then calls RefreshItemData,
' which rebuilds the grid from them. Assigning Application runs InitControl, which loads the
' button icons. The close button only raises CloseForm for the host to act on, and the copy button
' puts the WGS84 point on the clipboard as WKT text.
Imports NORNERIO.Standard.PropertyGridEx
Imports NORNERIO.Standard.RessourcenFiles
Imports System.ComponentModel

Public Class Punkt_Info
    Private _App As BaseClasses.clsApplication = Nothing
    Public Event CloseForm()

    Private _Coord_WGS84 As NetTopologySuite.Geometries.Coordinate
    Private _Coords As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
    Private _Shape_Info As String = ""

    ''' <summary>
    ''' The three geographic dictionaries each become one grid category, and an empty one produces
    ''' no category.
    ''' </summary>
    Private _GeoItems_Administrativ As Dictionary(Of String, String)
    Private _GeoItems_Other As Dictionary(Of String, String)
    Private _GeoItems_Naturraum As Dictionary(Of String, String)

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_ShapeInfo As String
        Get
            Return _Shape_Info
        End Get
        Set(value As String)
            _Shape_Info = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_GeoItems_Naturraum As Dictionary(Of String, String)
        Get
            Return _GeoItems_Naturraum
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Naturraum = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_GeoItems_Other As Dictionary(Of String, String)
        Get
            Return _GeoItems_Other
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Other = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_GeoItems_Administrativ As Dictionary(Of String, String)
        Get
            Return _GeoItems_Administrativ
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Administrativ = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Public Property Application As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            ' Icons load whenever an application is assigned; assigning Nothing stores it, and
            ' InitControl then returns at once.
            InitControl()
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_CoordWGS84 As NetTopologySuite.Geometries.Coordinate
        Get
            Return _Coord_WGS84
        End Get
        Set(value As NetTopologySuite.Geometries.Coordinate)
            _Coord_WGS84 = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never)>
    Property Item_Coords As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
        Get
            Return _Coords
        End Get
        Set(value As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate))
            _Coords = value
        End Set
    End Property

    ''' <summary>
    ''' aktulisert die anzupzeigendn Daten
    ''' </summary>
    Public Sub RefreshItemData()
        Dim RefMarker As GMap.NET.WindowsForms.GMapMarker = Nothing
        Dim _Crs As NetTopologySuite.Geometries.Coordinate
        ' Counter is a character code; 66 is "B", and it is raised before each use, so optional
        ' categories are lettered from "C" after the fixed "A" and "B" groups. With no shape text
        ' but administrative and other items, those become "C" and "D", keeping the order without
        ' gaps.
        Dim Counter As Integer = 66

        ' Requires Application, the WGS84 coordinate, the coordinate dictionary and all three
        ' geographic dictionaries to be set, and the shape text not to be Nothing; otherwise a
        ' NullReferenceException follows. The grid is cleared first, so each call replaces all
        ' earlier rows.
        With PropertyGridEx
            .SuspendLayout()
            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        'Koordinate WGS84
        _Crs = _Coord_WGS84
        ' Shown to 4 decimals, with any comma decimal separator swapped for a point, so 8.12345
        ' under a comma culture becomes "8.1235". Math.Round rounds midpoints to even by default.
        PropertyGridEx.Items.Add(Application.NetObjects.CoordSystems.GetName(4326),
                                 Math.Round(_Crs.X, 4).ToString.Replace(",", ".") & ", " &
                                Math.Round(_Crs.Y, 4).ToString.Replace(",", "."),
                                True,
                                "A: Koordinate (WGS84)", "", True)

        'Weitere Koordinatensysteme
        For Each pair As KeyValuePair(Of Integer, NetTopologySuite.Geometries.Coordinate) In _Coords
            _Crs = pair.Value
            ' The dictionary key is passed to CoordSystems.GetName as the system identifier, in
            ' the same way as 4326 for WGS84, and values are rounded to whole units.
            PropertyGridEx.Items.Add(Application.NetObjects.CoordSystems.GetName(pair.Key),
                                     CStr(Math.Round(_Crs.X, 0)) & ", " & CStr(Math.Round(_Crs.Y, 0)),
                                     True, "B: andere Koordinatensysteme", "", True)
        Next

        'Shape-Information
        If Item_ShapeInfo.Trim <> "" Then
            Counter += 1
            PropertyGridEx.Items.Add(Application.ShapeInfo.ShapeInfoFieldCaption, Item_ShapeInfo, True, Chr(Counter) & ": Shape-Information", "", True)
        End If

        If Item_GeoItems_Administrativ.Count > 0 Then
            Counter += 1
            For Each _Item In Item_GeoItems_Administrativ
                PropertyGridEx.Items.Add(_Item.Key, _Item.Value, True, Chr(Counter) & ": Geographische Elemente (Administativ)", "", True)
            Next
        End If
        If Item_GeoItems_Naturraum.Count > 0 Then
            Counter += 1
            For Each _Item In Item_GeoItems_Naturraum
                PropertyGridEx.Items.Add(_Item.Key, _Item.Value, True, Chr(Counter) & ": Geographische Elemente (Naturraum)", "", True)
            Next
        End If
        If Item_GeoItems_Other.Count > 0 Then
            Counter += 1
            For Each _Item In Item_GeoItems_Other
                PropertyGridEx.Items.Add(_Item.Key, _Item.Value, True, Chr(Counter) & ": Geographische Elemente (andere)", "", True)
            Next
        End If

        With PropertyGridEx
            .ShowCustomProperties = True
            .ResumeLayout()
            .Refresh()
        End With
        Me.ResumeLayout()
    End Sub

    Public Sub InitControl()
        If _App Is Nothing Then Exit Sub
        PropertyGridEx.Visible = True

        cmdClose.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eSmallCancel)
        cmdCopyData.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons16.eCopy)
    End Sub

    Private Sub cmdClose_Click(sender As Object, e As EventArgs) Handles cmdClose.Click
        RaiseEvent CloseForm()
    End Sub

    Private Sub cmdCopyData_Click(sender As Object, e As EventArgs) Handles cmdCopyData.Click
        ' Writes X before Y at full precision with point decimals, for example "POINT (8.1 50.2)".
        Clipboard.SetText("POINT (" & Item_CoordWGS84.X.ToString.Replace(",", ".") & " " & Item_CoordWGS84.Y.ToString.Replace(",", ".") & ")")
    End Sub

End Class
