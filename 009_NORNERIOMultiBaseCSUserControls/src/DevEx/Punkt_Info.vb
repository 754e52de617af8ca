' Shows information about one map point in a DevExpress property grid: the WGS84 coordinate, the
' same point in other coordinate systems, optional shape text and three optional groups of
' geographic key/value items. Callers fill the Item_ properties and assign Application, which
' loads the header button icons and shows the grid. They then call RefreshItemData, which reads
' all of that state and rebuilds the grid. Two header buttons copy the WGS84 point to the
' clipboard as well-known text or raise CloseForm, leaving the closing to the host.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class Punkt_Info
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Identifiers of the two header buttons. They are used when the buttons are created and
    ''' matched again in Root_CustomButtonClick, so both places must use the same string.
    ''' </summary>
    Private Const cKnopf_CopyData = "CopyData"
    Private Const cKnopf_Close = "Close"

    Private _App As clsApplication = Nothing

    Public Event CloseForm()

    Private _Coord_WGS84 As NetTopologySuite.Geometries.Coordinate
    ''' <summary>
    ''' Each key is a coordinate-system code passed to CoordSystems.GetName, and each value is the
    ''' point in that system. RefreshItemData loops over it without a null check, so it must be set
    ''' before that call.
    ''' </summary>
    Private _Coords As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
    ''' <summary>
    ''' Starts as an empty string because RefreshItemData calls Trim on it, which needs a
    ''' non-Nothing value.
    ''' </summary>
    Private _Shape_Info As String = ""
    Private _GeoItems_Administrativ As Dictionary(Of String, String)
    Private _GeoItems_Other As Dictionary(Of String, String)
    Private _GeoItems_Naturraum As Dictionary(Of String, String)

    Public Sub New()
        InitializeComponent()
        ' The buttons are created without images, and InitControl assigns their icons once an
        ' application is available.
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Koordinate (WGS84) kopieren", cKnopf_CopyData)
        Kopfschaltflaechen.Anlegen(Root, Nothing, "Punktinformationen schließen", cKnopf_Close)
    End Sub

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_ShapeInfo As String
        Get
            Return _Shape_Info
        End Get
        Set(value As String)
            _Shape_Info = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_GeoItems_Naturraum As Dictionary(Of String, String)
        Get
            Return _GeoItems_Naturraum
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Naturraum = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_GeoItems_Other As Dictionary(Of String, String)
        Get
            Return _GeoItems_Other
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Other = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_GeoItems_Administrativ As Dictionary(Of String, String)
        Get
            Return _GeoItems_Administrativ
        End Get
        Set(value As Dictionary(Of String, String))
            _GeoItems_Administrativ = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            ' Assigning the application initialises the control at once. Assigning Nothing changes
            ' nothing visible, because InitControl returns early.
            InitControl()
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_CoordWGS84 As NetTopologySuite.Geometries.Coordinate
        Get
            Return _Coord_WGS84
        End Get
        Set(value As NetTopologySuite.Geometries.Coordinate)
            _Coord_WGS84 = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(EditorBrowsableState.Never)>
    <System.ComponentModel.Browsable(False)>
    Public Property Item_Coords As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate)
        Get
            Return _Coords
        End Get
        Set(value As Dictionary(Of Integer, NetTopologySuite.Geometries.Coordinate))
            _Coords = value
        End Set
    End Property

    Public Sub InitControl()
        ' Without an application there is no resource source for the icons, so the control stays
        ' uninitialised until a later call succeeds.
        If _App Is Nothing Then Exit Sub
        Dim ress As Standard.RessourcenFiles.clsRessourcen = _App.NetObjects.RessourcenFiles()
        Kopfschaltflaechen.Knopf(Root, cKnopf_CopyData).ImageOptions.Image = ress.GetImage(Standard.RessourcenFiles.eIcons16.Copy)
        Kopfschaltflaechen.Knopf(Root, cKnopf_Close).ImageOptions.Image = ress.GetImage(Standard.RessourcenFiles.eIcons16.Close)
        ress = Nothing
        PropertyGridEx.Visible = True
    End Sub

    ''' <summary>
    ''' Clears the grid and rebuilds every row from the current field values, grouped by category
    ''' caption. It requires Application, Item_CoordWGS84 and Item_Coords to be set beforehand.
    ''' </summary>
    Public Sub RefreshItemData()
        With PropertyGridEx
            ' Layout stays suspended while the rows are cleared and added, and it is resumed with
            ' a single refresh at the end.
            .SuspendLayout()
            .ClearRows()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With
        ' 4326 is the EPSG code for WGS84. Values are rounded to four decimals, and commas are
        ' replaced so decimal-comma cultures still show "7.1235, 51.5678" rather than "7,1235,
        ' 51,5678".
        PropertyGridEx.AddRow(Application.NetObjects.CoordSystems.GetName(4326), Math.Round(_Coord_WGS84.X, 4).ToString.Replace(",", ".") & ", " & Math.Round(_Coord_WGS84.Y, 4).ToString.Replace(",", "."), True, "Koordinate (WGS84)", "", True)
        For Each item As KeyValuePair(Of Integer, NetTopologySuite.Geometries.Coordinate) In _Coords
            ' Other systems are shown rounded to whole units, so an X of 3456789.6 appears as
            ' 3456790. With no decimals left, the culture cannot introduce a comma.
            PropertyGridEx.AddRow(Application.NetObjects.CoordSystems.GetName(item.Key), CStr(Math.Round(item.Value.X, 0)) & ", " & CStr(Math.Round(item.Value.Y, 0)), True, "andere Koordinatensysteme", "", True)
        Next
        ' The shape row is added only when the text contains something besides whitespace.
        If Item_ShapeInfo.Trim <> "" Then
            PropertyGridEx.AddRow(Application.ShapeInfo.ShapeInfoFieldCaption, Item_ShapeInfo, True, "Shape-Information", "", True)
        End If
        '
        ' Geographische Elemente (Administrativ)
        '
        If Item_GeoItems_Administrativ IsNot Nothing AndAlso Item_GeoItems_Administrativ.Count > 0 Then
            ' Each geographic group is optional. A Nothing or empty dictionary adds no category,
            ' and rows appear in the dictionary's enumeration order.
            For Each item As KeyValuePair(Of String, String) In Item_GeoItems_Administrativ
                PropertyGridEx.AddRow(item.Key, item.Value, True, "Geographische Elemente (Administrativ)", "", True)
            Next
        End If
        '
        ' Geographische Elemente (Naturraum)
        '
        If Item_GeoItems_Naturraum IsNot Nothing AndAlso Item_GeoItems_Naturraum.Count > 0 Then
            For Each item As KeyValuePair(Of String, String) In Item_GeoItems_Naturraum
                PropertyGridEx.AddRow(item.Key, item.Value, True, "Geographische Elemente (Naturraum)", "", True)
            Next
        End If
        '
        ' Geographische Elemente (others)
        '
        If Item_GeoItems_Other IsNot Nothing AndAlso Item_GeoItems_Other.Count > 0 Then
            For Each item As KeyValuePair(Of String, String) In Item_GeoItems_Other
                PropertyGridEx.AddRow(item.Key, item.Value, True, "Geographische Elemente (andere)", "", True)
            Next
        End If
        With PropertyGridEx
            .ResumeLayout()
            .Refresh()
        End With
    End Sub

    Private Sub Root_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles Root.CustomButtonClick
        Select Case Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_CopyData
                If Not Item_CoordWGS84 Is Nothing Then
                    ' Builds well-known text such as "POINT (7.12345678 51.5678)" with X first and
                    ' full precision, unlike the rounded grid row. The comma replacement keeps a
                    ' decimal point in comma cultures.
                    Clipboard.SetText("POINT (" & Item_CoordWGS84.X.ToString.Replace(",", ".") & " " & Item_CoordWGS84.Y.ToString.Replace(",", ".") & ")")
                End If
            Case cKnopf_Close
                ' The control does not hide or dispose itself; the host handling CloseForm decides
                ' what closing means.
                RaiseEvent CloseForm()
        End Select
    End Sub

End Class
End Namespace
