' Shows a place and an optional find point on an embedded map viewer. Setting Application hands
' the application object and a fixed registry key to the viewer, and Anzeigen then clears the
' viewer, picks a geometry and coordinates, adds one marker and zooms to it.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Public Class Fischkataster_Karte
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Private Const cRegistryName As String = "UserControls.Fischkataster"

    Private _App As clsApplication = Nothing

    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Application() As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = Value
            If _App IsNot Nothing Then
                ' Only a non-null application is forwarded, so setting Nothing leaves the viewer's
                ' setup untouched.
                MapViewer.SetApplication(_App, cRegistryName)
            End If
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Anzeigen(ByVal Ort As clsOrt, ByVal Fundpunkt As clsFundpunkt)
        Dim oGeometry As NetTopologySuite.Geometries.Geometry = Nothing
        Dim Lat_WGS84 As Double = 0.0
        Dim Long_WGS84 As Double = 0.0

        ' A hidden viewer is left as it was, old markers included.
        If Not MapViewer.Visible Then Exit Sub

        With MapViewer
            .SuspendLayout()
            .ClearOverlays()
            .ClearFundpunkt()
        End With
        If Ort IsNot Nothing Then
            If Ort.Geometry IsNot Nothing Then
                oGeometry = Ort.Geometry
                Lat_WGS84 = Ort.xWGS84
                Long_WGS84 = Ort.yWGS84
            End If
        End If
        If Fundpunkt IsNot Nothing Then
            ' The find point overrides the place's coordinates unless both are zero, so X=0, Y=7.5
            ' still counts; the place's geometry is kept either way.
            If Fundpunkt.X <> 0.0 Or Fundpunkt.Y <> 0.0 Then
                Lat_WGS84 = Fundpunkt.X
                Long_WGS84 = Fundpunkt.Y
            End If
        End If

        ' With neither input usable, this adds a marker at 0,0 without geometry.
        MapViewer.AddBeobachtung(Lat_WGS84, Long_WGS84, "", oGeometry)

        With MapViewer
            .ZoomToGeometries()

            .RefreshMap(False, False)
            .ResumeLayout()
            .Refresh()
        End With

      End Sub

End Class
End Namespace
