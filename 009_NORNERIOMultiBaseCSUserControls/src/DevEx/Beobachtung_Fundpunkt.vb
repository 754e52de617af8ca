' Shows one find point either on an overview map or on a web tile map, switching between two
' layout items that hold the two viewers. The host sets Application first, which wires both
' viewers and adds one header button, then sets Fundpunkt, GUID_Ort and IsShowWebTileMap and calls
' RefreshMap to draw. Clicking the header button only raises MapTypeChanged, so the host is
' expected to flip IsShowWebTileMap and call RefreshMap again.
Option Explicit On
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars.Docking2010
Imports NetTopologySuite.Geometries

Namespace DevEx
Public Class Beobachtung_Fundpunkt
    Inherits Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Raised only for clicks on the map-type header button, without changing any state here.
    ''' </summary>
    Public Event MapTypeChanged()

    Private _App As BaseClasses.clsApplication = Nothing
    Private _Fundpunkt As BaseClasses.clsFundpunkt = Nothing
    Private _GUID_Ort As String = ""
    Private _IsShowWebTileMap As Boolean = False

    Private _cmdMapType As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Nothing

    Private Const cRegistryName As String = "UserControls.Beobachtung"

    <ComponentModel.Browsable(False)>
    Public Property Application() As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As BaseClasses.clsApplication)
            ' A Nothing value is ignored, so the earlier application and its wiring stay in place.
            If (Value Is Nothing) Then Return
            _App = Value
            OverViewMap.Application = _App
            MapViewer.SetApplication(_App, cRegistryName)
            ' Must run after _App is assigned, because the button image is loaded through _App.
            CreateHeaderButton()
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Fundpunkt() As BaseClasses.clsFundpunkt
        Get
            Return _Fundpunkt
        End Get
        Set(ByVal Value As BaseClasses.clsFundpunkt)
            _Fundpunkt = Value
        End Set
    End Property

    Public Property GUID_Ort() As String
        Get
            Return _GUID_Ort
        End Get
        Set(ByVal Value As String)
            _GUID_Ort = Value
        End Set
    End Property

    'Fundpunktvorschau als WebTileServer-Karte anzeigen?
    Public Property IsShowWebTileMap() As Boolean
        Get
            Return _IsShowWebTileMap
        End Get
        Set(ByVal Value As Boolean)
            ' Only the button caption is updated here; the map itself changes on the next
            ' RefreshMap call.
            _IsShowWebTileMap = Value
            RefreshHeaderButton()
        End Set
    End Property

    Public ReadOnly Property LastErrorMessage() As String
        Get
            ' Reports only the overview map's error, not the web tile viewer's.
            Return OverViewMap.LastErrorMessage
        End Get
    End Property

    <ComponentModel.Browsable(False)>
    Public ReadOnly Property Mindesthoehe() As Integer
        Get
            Return 150
        End Get
    End Property

    Public Sub RefreshMap()
        ' b stays True only when a find point exists and has coordinates.
        Dim b As Boolean = True

        If (_Fundpunkt Is Nothing) Then
            b = False
        Else
            If (_Fundpunkt.HasCoordinates = False) Then b = False
        End If

        ' The web tile map needs both the flag and usable coordinates; with IsShowWebTileMap True
        ' but no coordinates, the overview map is shown instead.
        If (_IsShowWebTileMap = True) And (b = True) Then
            SetKarte(True)

            With MapViewer
                .ClearOverlays()
                ' A non-empty location GUID is passed with the marker; otherwise an empty string
                ' is passed.
                If (Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) = False) Then
                    .AddBeobachtung(_Fundpunkt.X, _Fundpunkt.Y, GUID_Ort, Nothing)
                Else
                    .AddBeobachtung(_Fundpunkt.X, _Fundpunkt.Y, "", Nothing)
                End If
                .ZoomToGeometries()
                .RefreshMap(False, False)
            End With
        Else
            SetKarte(False)

            With Me.OverViewMap
                .IsShowContextMenu = False
                .IsShowRaster = False
                .Fundpunkt_Visible = True
                ' Without coordinates no new point is set, but the overview map is still
                ' refreshed.
                If (b = True) Then .Fundpunkt_SetNew(_Fundpunkt.X, _Fundpunkt.Y)
                .RefreshMap(False)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Exactly one of the two layout items is visible after each call.
    ''' </summary>
    Private Sub SetKarte(ByVal bWebTile As Boolean)
        If (bWebTile = True) Then       'WebTileServer-Karte anzeigen?
            itemWebTile.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            itemUebersicht.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Else
            itemWebTile.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            itemUebersicht.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
    End Sub

    Private Sub CreateHeaderButton()
        ' The guard keeps a second Application assignment from adding another button and a second
        ' click handler.
        If (_cmdMapType IsNot Nothing) Then Return

        _cmdMapType = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        With _cmdMapType
            .ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.eInfo)
            .UseCaption = False
            .UseImage = True
            .Visible = True
        End With

        ' Any custom header buttons already on Root are removed, leaving this one as the only
        ' custom button.
        Root.CustomHeaderButtons.Clear()
        Root.CustomHeaderButtons.Add(_cmdMapType)
        AddHandler Root.CustomButtonClick, AddressOf MapType_Click

        RefreshHeaderButton()
    End Sub

    Private Sub RefreshHeaderButton()
        If (_cmdMapType Is Nothing) Then Return
        ' The caption names the map type that is not currently selected.
        If (_IsShowWebTileMap) = True Then
            _cmdMapType.Caption = "Fundpunkt auf Übersichtskarte anzeigen"
            _cmdMapType.ToolTip = "Fundpunkt auf Übersichtskarte anzeigen"
        Else
            _cmdMapType.Caption = "Fundpunkt auf WebTileServer-Karte anzeigen"
            _cmdMapType.ToolTip = "Fundpunkt auf WebTileServer-Karte anzeigen"
        End If
    End Sub

    Private Sub MapType_Click(sender As Object, e As BaseButtonEventArgs)
        If (e Is Nothing) OrElse (e.Button Is Nothing) Then Return
        ' Clicks on other header buttons of Root are ignored.
        If (e.Button Is _cmdMapType) = False Then Return

        RaiseEvent MapTypeChanged()
    End Sub

End Class
End Namespace
