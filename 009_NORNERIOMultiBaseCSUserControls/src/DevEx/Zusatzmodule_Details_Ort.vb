' A read-only detail panel for one location record. Setting Application prepares the layout and
' drops any current location. GUID_Ort then creates or repoints the location. RefreshData clears
' every field and refills it, with the coordinates going through RefreshDataFundpunkt, which
' projects WGS84 input into the user's EPSG and falls back to WGS84 when it can't. Application
' must be set first, because the GUID setter ignores values without it and the refresh methods
' read it.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraLayout.Utils
Imports NetTopologySuite.Geometries

Namespace DevEx
  Public Class Zusatzmodule_Details_Ort
    Private _App As BaseClasses.clsApplication = Nothing
    Private _Coordinate As Coordinate = Nothing
    ''' <summary>
    ''' The EPSG code that _Coordinate is currently expressed in; an Integer set to Nothing starts
    ''' at 0.
    ''' </summary>
    Private _EPSG As Integer = Nothing

    Public Property Application As BaseClasses.clsApplication
      Get
        Return _App
      End Get
      Set(value As BaseClasses.clsApplication)
        ' A Nothing value is ignored, so the previous application and layout stay in place.
        If value Is Nothing Then Exit Property
        _App = value

        ' InitControl resets Ort, so assigning Application again discards the shown location.
        InitControl()
      End Set
    End Property

    Public Property Ort As BaseClasses.clsOrt = Nothing

    Public Property GUID_Ort As String
      Get
        If Ort Is Nothing Then Return ""
        Return Ort.GUID_Ort
      End Get
      Set(value As String)
        If _App Is Nothing Then Exit Property
        If Ort Is Nothing Then
          Ort = New BaseClasses.clsOrt(_App, value, False)
        ElseIf Not clsGlobalFunctions.GUID_Equal(Ort.GUID_Ort, value) Then
          Ort.GUID_Ort = value
        End If

      End Set
    End Property

    Private Sub InitControl()
      Ort = Nothing

      ' The shape info row is shown only when shape info can be fetched, and its caption doubles
      ' as the accessible name.
      If Application.ShapeInfo.CanGetShapeInfo Then
        itemShapeInfo.Text = _App.ShapeInfo.ShapeInfoFieldCaption
        txtShapeInfo.AccessibleName = _App.ShapeInfo.ShapeInfoFieldCaption
        itemShapeInfo.Visibility = LayoutVisibility.Always
      Else
        itemShapeInfo.Visibility = LayoutVisibility.Never
      End If

    End Sub

    Private Sub ClearForm()
      txtX.Value = ""
      txtY.Value = ""
      txtRaster.Value = ""
      txtMTB.Value = ""
      txtToleranz.Value = ""
      txtRegion.Value = ""
      txtBiotop.Value = ""
      txtHoehe.Value = ""
      txtOrtstyp.Value = ""
      txtShapeInfo.Value = ""
    End Sub

    Private Sub RefreshDataFundpunkt(ByVal xWGS84 As Double, ByVal yWGS84 As Double)
      Dim strWGS84 = ""

      _Coordinate = New Coordinate(xWGS84, yWGS84)
      _EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
      ' Because of Or, a point is blanked only when both values are 0; for example (0, 52) is
      ' still shown.
      If _Coordinate.X <> 0 Or _Coordinate.Y <> 0 Then
        ' MapControl is anpolutely in WGS84. But we have to treg this XY as in our own EPSG. So calculate them to the real EPSG. If no coordinate transformation can done between WGS84 and user specified EPSG, to transfororm the coordinates to WGS84, and set GUI elements to the pure WGS84 content.
        If _App.Optionen.ViewSettings.EPSG <> clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84 Then
          ' We do not need to transfer coordinates from WGS84 to WGS84 coordinate system
          _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
          If _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(_Coordinate.X, _Coordinate.Y) Then
            ' If projection fails, the coordinate is rebuilt from the raw WGS84 input and the
            ' values are marked " (WGS84)".
            If Not _App.NetObjects.Projection.ProjectPoint(_Coordinate.X, _Coordinate.Y, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, _App.Optionen.ViewSettings.EPSG) Then
              _Coordinate = New Coordinate(xWGS84, yWGS84)
              _EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
              strWGS84 = " (WGS84)"
            Else
              _EPSG = _App.Optionen.ViewSettings.EPSG
            End If
          Else
            ' Points outside the target system's extended WGS84 bounds are not projected and are
            ' shown as WGS84.
            _EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            strWGS84 = " (WGS84)"
          End If
        End If

        itemX.Text = _App.NetObjects.CoordSystems.GetLabelX(_EPSG)
        itemY.Text = _App.NetObjects.CoordSystems.GetLabelY(_EPSG)

        txtX.AccessibleName = itemX.Text
        txtY.AccessibleName = itemY.Text
        ' The listed geographic codes get degree strings built from the raw WGS84 inputs, not from
        ' _Coordinate.
        Select Case _EPSG
          Case 4178, 4258, 4314, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
            txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, _App.Optionen.ViewSettings.Notation, False, False) & strWGS84
            txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, _App.Optionen.ViewSettings.Notation, True, False) & strWGS84
          Case Else
            If _App.NetObjects.CoordSystems.HasDecimals(_EPSG) Then
              ' For example, 3456789.123456789 rounds to 3456789.12345679 and is shown as
              ' "3456789,12345679".
              txtX.Value = Math.Round(_Coordinate.X, 8).ToString.Replace(".", ",")
              txtY.Value = Math.Round(_Coordinate.Y, 8).ToString.Replace(".", ",")
            Else
              ' CInt rounds halves to even: 4.5 becomes 4 and 5.5 becomes 6.
              txtX.Value = CInt(_Coordinate.X)
              txtY.Value = CInt(_Coordinate.Y)
            End If
        End Select
      Else
        txtX.Value = ""
        txtY.Value = ""
      End If

      If Application.ShapeInfo.CanGetShapeInfo Then
        ' Shape info is always queried with the original WGS84 values, whatever the display EPSG.
        txtShapeInfo.Value = Application.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, True)
      Else
        txtShapeInfo.Value = ""
      End If
    End Sub

    Public Sub RefreshData()
      ' Clearing first means a missing Ort leaves every field blank.
      ClearForm()

      If Ort Is Nothing Then
        Exit Sub
      End If

      ' The early exit above keeps SuspendLayout and ResumeLayout paired.
      SuspendLayout()

      RefreshDataFundpunkt(Ort.xWGS84, Ort.yWGS84)

      txtRaster.Value = Ort.Raster

      If Ort.MTB.HasValue Then
        If Ort.MTB.Value > 0 Then
          ' With MTB 5432, a tolerance below 8 appends "/" and the quadrant text, while 8 or more
          ' shows just "5432". An MTB of 0 or less stays blank.
          If Ort.ID_Toleranz < 8 Then
            txtMTB.Value = Ort.MTB.Value & "/" & Ort.MTBQ_Text
          Else
            txtMTB.Value = Ort.MTB.Value
          End If
        Else
          txtMTB.Value = ""
        End If
      Else
        txtMTB.Value = ""
      End If

      ' The tolerance text is always looked up in German.
      txtToleranz.Value = _App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.Toleranz, Ort.ID_Toleranz, BaseClasses.clsEnums.eSprache.German)

      txtRegion.Value = Ort.Region
      txtBiotop.Value = Ort.Biotop
      If Ort.Hoehe.HasValue Then
        txtHoehe.Value = Ort.Hoehe.Value
      Else
        txtHoehe.Value = ""
      End If

      txtOrtstyp.Value = Ort.Mapping_Ortstypen_Text

      ResumeLayout()
    End Sub

  End Class
End Namespace
