' Form logic for the location's find point and geometry: filling three lookup boxes, picking the
' point on a map, by raster assistant or from the clipboard, and loading a geometry from GPX or a
' shape search. Each entry path reduces its input to WGS84 (EPSG 4326) coordinates and passes them
' to SetNewFundpunkt, which may snap them onto the existing geometry and then refreshes height,
' name, region, MTB and LAEA fields. Then RefreshGeometryData redraws the coordinate fields in the
' configured view system. _NewX, _NewY, _NewGeometry and _HoeheErmittelt carry state between these
' calls.
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS

Imports NetTopologySuite.Geometries

Namespace DevEx
Partial Public Class frmEditOrt
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    ''' <summary>
    ''' Fills the lookup box for the "Erloschen" value; the same pattern is used by
    ''' FuelleVerlustgruende and FuelleLageFFHGebiet, so a change here usually belongs in all three.
    ''' </summary>
    Private Sub FuelleErloschen(ByVal sValue As String)
        Dim lKeys As List(Of String)

        lKeys = New List(Of String)

        ' Blank or non-numeric input becomes "0", so the integer-typed box always receives a
        ' numeric value, e.g. "abc" is shown as 0.
        If sValue.Trim = "" Then sValue = "0"
        If Not IsNumber(sValue.Trim) Then sValue = "0"

        ' The data table is built only on the first call; later calls reuse it and only clear the
        ' values added before, so the box is not rebound each time.
        If txtErloschen.DataTable Is Nothing Then
            lKeys.Clear()
            ' The single key column passed to AddDataTable is the dataset's display member.
            lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen))
            With txtErloschen
                .Type = FilterTextBox.eType.Integer
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen), lKeys)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtErloschen.DataTable, clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen)
        End If
        ' A value missing from the standard dataset is added to the table first, so an unknown
        ' stored code can still be shown instead of being rejected by the box.
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtErloschen.DataTable, clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen, sValue) = False Then _
            _App.NetObjects.ComboBoxDatasets.AddValue(txtErloschen.DataTable, clsComboBoxDatasets.eComboDatasetTyp.KnochenerhaltungsartenErloschen, sValue)
        txtErloschen.Value = sValue

        ' Refresh is only forced when the box reports that its contents are stale.
        If txtErloschen.MustRefresh Then txtErloschen.Refresh()
    End Sub

    ''' <summary>
    ''' Same flow as FuelleErloschen, applied to the loss-cause dataset and txtVerlustgruende.
    ''' </summary>
    Private Sub FuelleVerlustgruende(ByVal sValue As String)
        Dim lKeys As List(Of String)

        lKeys = New List(Of String)

        If sValue.Trim = "" Then sValue = "0"
        If Not IsNumber(sValue.Trim) Then sValue = "0"

        If txtVerlustgruende.DataTable Is Nothing Then
            lKeys.Clear()
            lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen))
            With txtVerlustgruende
                .Type = FilterTextBox.eType.Integer
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen), lKeys)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtVerlustgruende.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtVerlustgruende.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen, sValue) = False Then _
            _App.NetObjects.ComboBoxDatasets.AddValue(txtVerlustgruende.DataTable, clsComboBoxDatasets.eComboDatasetTyp.Verlustursachen, sValue)
        txtVerlustgruende.Value = sValue

        If txtVerlustgruende.MustRefresh Then txtVerlustgruende.Refresh()
    End Sub

    ''' <summary>
    ''' Same flow as FuelleErloschen, applied to the FFH-area position dataset and txtLageFFHGebiet.
    ''' </summary>
    Private Sub FuelleLageFFHGebiet(ByVal sValue As String)
        Dim lKeys As List(Of String)

        lKeys = New List(Of String)

        If sValue.Trim = "" Then sValue = "0"
        If Not IsNumber(sValue.Trim) Then sValue = "0"

        If txtLageFFHGebiet.DataTable Is Nothing Then
            lKeys.Clear()
            lKeys.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet))
            With txtLageFFHGebiet
                .Type = FilterTextBox.eType.Integer
                .OwnerForm = MyBase.ParentForm
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet, True), _App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet), _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet), lKeys)
            End With
        Else
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtLageFFHGebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet)
        End If
        If _App.NetObjects.ComboBoxDatasets.ContainsValue(txtLageFFHGebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet, sValue) = False Then _
            _App.NetObjects.ComboBoxDatasets.AddValue(txtLageFFHGebiet.DataTable, clsComboBoxDatasets.eComboDatasetTyp.LageFFHGebiet, sValue)
        txtLageFFHGebiet.Value = sValue

        If txtLageFFHGebiet.MustRefresh Then txtLageFFHGebiet.Refresh()
    End Sub

    ''' <summary>
    ''' Opens the map dialog to let the user pick a find point, with the parent location's geometry
    ''' and the current geometry drawn for reference; does nothing without a loaded Ort.
    ''' </summary>
    Private Sub SetFundpunktMap()
        Dim oMap As clsMap
        Dim X As Double
        Dim Y As Double
        Dim oGeo As Geometry

        oGeo = Nothing

        If Ort Is Nothing Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        oMap = Me.Map
        With oMap
            ' Drawing is always allowed, but the picked point is only taken over when CanEdit is
            ' true.
            .AllowEdit = CanEdit

            ' All four layers are cleared so geometries from a previous opening of the shared map
            ' are not shown again.
            .ClearGeometries(clsMap.eGeometrieTypes.Point)
            .ClearGeometries(clsMap.eGeometrieTypes.Linien)
            .ClearGeometries(clsMap.eGeometrieTypes.Polygone)
            .ClearGeometries(clsMap.eGeometrieTypes.selPolygone)

            .MapControlModus = clsMap.eMapControlModus.FundpunktPunkt
            ' The current find point is passed in WGS84 (EPSG 4326), the system all stored
            ' coordinates here use.
            .SetFundpunkt(ValidFundpunkt.X, ValidFundpunkt.Y, 4326)

            ' The parent location's geometry is loaded only for a non-empty parent GUID and added
            ' as a reference layer before the own geometry.
            If Not GUID_Empty(ValidGUID_Parent) Then
                oGeo = _App.NetObjects.Functions.GetGeometryFromGUID_Ort(_App.Database, ValidGUID_Parent)
            End If
            If Not oGeo Is Nothing Then
                .AddGeometrie(oGeo, 30, True, True)
            End If

            If Not ValidGeometry Is Nothing Then
                ' Color depends on the geometry kind: points black, lines blue, polygons white
                ' fill with red outline; other kinds such as collections are not drawn.
                Select Case ValidGeometry.OgcGeometryType
                    Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(ValidGeometry), 4326, Drawing.Color.Black, Drawing.Color.Black, 2, 50)
                    Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(ValidGeometry), 4326, Drawing.Color.Blue, Drawing.Color.Blue, 2, 50)
                    Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                        .AddGeometrie(_App.NetObjects.Factory.CreateGeometry(ValidGeometry), 4326, Drawing.Color.White, Drawing.Color.Red, 2, 50)
                End Select
            End If
        End With

        ' The wait cursor is reset before the modal dialog, so the user does not see it while
        ' working on the map.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If oMap.ShowDialog(Me) Then
            If CanEdit Then
                X = oMap.Fundpunkt_X
                Y = oMap.Fundpunkt_Y
                ' A point picked in another system is projected to 4326; if projection fails it
                ' becomes 0/0, which SetNewFundpunkt treats as "no coordinate" and so skips the
                ' lookups.
                If Not oMap.Fundpunkt_EPSG = 4326 Then
                    If Not _App.NetObjects.Projection.ProjectPoint(X, Y, oMap.Fundpunkt_EPSG.ToString, "4326") Then
                        X = 0
                        Y = 0
                    End If
                End If
                ' The new point is applied first and the coordinate fields refreshed afterwards,
                ' so the display reflects the stored values.
                SetNewFundpunkt(X, Y)
                RefreshGeometryData()
            End If
        End If

        oMap = Nothing

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Applies a WGS84 point as the new find point and derives dependent fields; Toleranz is
    ''' written to txtToleranz, RasterLength sets how many raster digits are shown, and
    ''' DisableMatchCheck skips the fit test against the geometry.
    ''' </summary>
    Private Sub SetNewFundpunkt(ByVal xWGS84 As Double, ByVal yWGS84 As Double, Optional Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.Rasterpunkt_oder_genau, Optional RasterLength As Integer = 5, Optional DisableMatchCheck As Boolean = False)
        Dim DoAbort As Boolean = True
        Dim sAbfrage As String
        Dim lCo As Coordinate
        Dim iHoehe As Integer
        Dim RasterValue As Integer
        Dim Value As String

        ' Both conditions are evaluated with And, and the check only runs when a geometry exists
        ' and has not been switched off by the caller.
        If Not ValidGeometry Is Nothing And Not DisableMatchCheck Then
            Select Case ValidGeometry.OgcGeometryType
                Case OgcGeometryType.Polygon, OgcGeometryType.MultiPolygon
                    ' A distance above 0 means the point lies outside the polygon; only a "Yes"
                    ' clears DoAbort, so "No" keeps the point where it was picked.
                    If ValidGeometry.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) > 0 Then
                        sAbfrage = "Der gewählte Fundpunkt befindet sich nicht innerhalb der vorhandenen Ortsgeometrie." & vbNewLine & vbNewLine _
                                  & "Möchten Sie den Fundpunkt auf die vorhandene Ortsgeometrie verschieben?"
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunkt au" & ChrW(223) & "erhalb der Ortsgeometrie", sAbfrage, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            DoAbort = False
                        End If
                    End If
                Case OgcGeometryType.LineString, OgcGeometryType.MultiLineString
                    ' For lines any distance above 0 means the point is off the line, which is
                    ' nearly always true for a freely clicked point.
                    If ValidGeometry.Distance(_App.NetObjects.CreatePoint(xWGS84, yWGS84)) > 0 Then
                        sAbfrage = "Der gewählte Fundpunkt befindet sich nicht auf der vorhandenen Ortsgeometrie." & vbNewLine & vbNewLine _
                                  & "Möchten Sie den Fundpunkt auf die vorhandene Ortsgeometrie verschieben?"
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunkt nicht auf der Ortsgeometrie", sAbfrage, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            DoAbort = False
                        End If
                    End If
                Case OgcGeometryType.Point, OgcGeometryType.MultiPoint
                    ' For point geometries the new point replaces the geometry itself; DoAbort
                    ' stays true, so no snapping follows.
                    _NewGeometry = _App.NetObjects.CreatePoint(xWGS84, yWGS84)
            End Select
            ' After a "Yes" the point is replaced by the closest coordinate on the geometry, e.g.
            ' a click beside a polygon lands on its nearest edge.
            If Not DoAbort Then
                lCo = _App.NetObjects.GISFunctions.GetClosestPoint(ValidGeometry, New Coordinate(xWGS84, yWGS84))
                xWGS84 = lCo.X
                yWGS84 = lCo.Y
            End If
        End If

        _NewX = xWGS84
        _NewY = yWGS84

        Value = txtHoehe.Value.Trim
        ' A height that is empty, "0" or equal to the last automatically determined height is
        ' cleared without asking; only a height typed by the user triggers the question.
        If Value = "" OrElse Value = "0" OrElse Value = _HoeheErmittelt Then
            txtHoehe.Value = ""
        Else
            ' The question text depends on AutoHoehe because the cleared field is refilled below
            ' only when that option is on.
            sAbfrage = If(Application.Optionen.LocalizationSettings.AutoHoehe,
                          "Soll sie durch die Höhe an der neuen Koordinate ersetzt werden?",
                          "Soll sie für die neue Koordinate geleert werden?")
            If clsTaskDialog.ZeigeMeldung(Nothing, "Höhe überschreiben?", "Für den Ort ist eine Höhe von " & Value & " m eingetragen." & vbNewLine & vbNewLine _
                              & sAbfrage, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                txtHoehe.Value = ""
            End If
        End If

        ' The tolerance is stored as the enum's integer value in text form.
        txtToleranz.Value = CStr(CInt(Toleranz))

        ' 0/0 marks a missing coordinate, so name, height and region lookups are skipped for it.
        If Not (xWGS84 = 0 And yWGS84 = 0) Then
            ' The name is only filled when empty, so an existing user entry is never overwritten.
            If txtOrtsbezeichnung.Value.Trim = "" Then
                If Application.Optionen.LocalizationSettings.AutoOrtsbezeichnung Then
                    txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If
            End If
            If txtHoehe.Value.Trim = "" Then
                If Application.Optionen.LocalizationSettings.AutoHoehe Then
                    iHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)
                    ' Values at or below -1000 are taken as a failed elevation lookup and leave
                    ' the field empty; a stored result is remembered in _HoeheErmittelt for the
                    ' check above.
                    If iHoehe > -1000 Then
                        txtHoehe.Value = iHoehe
                        _HoeheErmittelt = txtHoehe.Value
                    End If
                End If
            End If

            ' Only the Region setting fills a field; the Ort and Gemeinde cases are present but
            ' take no action.
            Select Case Application.Optionen.Actions.ShapeInfoStdField
                Case clsEnums.eShapeInfoStdField.Region
                    If Wert(txtRegion).Trim = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo Then txtRegion.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84)
                    End If
                Case clsEnums.eShapeInfoStdField.Ort
                Case clsEnums.eShapeInfoStdField.Gemeinde
            End Select
        End If

        ' MTB text is built from ValidFundpunkt, not from the parameters: "raster / quadrant" plus
        ' " / rastervalue" when that value is above 0, or empty when there is no raster.
        If ValidFundpunkt.TK25Raster > 0 Then
            RasterValue = ValidFundpunkt.TK25RasterValue(RasterLength)
            If RasterValue > 0 Then
                txtMTB.Value = ValidFundpunkt.TK25Raster & " / " & ValidFundpunkt.TK25Quadrant_Text & " / " & RasterValue
            Else
                txtMTB.Value = ValidFundpunkt.TK25Raster & " / " & ValidFundpunkt.TK25Quadrant_Text
            End If
        Else
            txtMTB.Value = ""
        End If

        ' The LAEA text follows the same rule: cell name, with " / rastervalue" appended only when
        ' that value is above 0.
        If ValidFundpunkt.LAEA10CellCode > 0 Then
            RasterValue = ValidFundpunkt.LAEA10RasterValue(RasterLength)
            If RasterValue > 0 Then
                txtLAEA.Value = ValidFundpunkt.LAEA10CellName & " / " & RasterValue
            Else
                txtLAEA.Value = ValidFundpunkt.LAEA10CellName
            End If
        Else
            txtLAEA.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Stores a new geometry and, where it fits, derives a find point from it before handing over
    ''' to SetNewFundpunkt.
    ''' </summary>
    Private Sub SetNewGeometry(ByVal oGeo As Geometry, Optional Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.Rasterpunkt_oder_genau, Optional RasterLength As Integer = 5)
        Dim sAbfrage As String
        Dim oPoint As Coordinate
        Dim xWGS84 As Double = 0.0
        Dim yWGS84 As Double = 0.0
        Dim bSetNewFundpunkt As Boolean = False

        If oGeo Is Nothing Then Exit Sub

        ' _NewGeometry is set before ValidGeometry is read below, so the checks see the geometry
        ' just supplied.
        _NewGeometry = oGeo

        If Not ValidGeometry Is Nothing Then
            Select Case ValidGeometry.OgcGeometryType
                ' A single point geometry is itself the find point; this does not apply to
                ' MultiPoint, which goes the center-point route.
                Case OgcGeometryType.Point
                    xWGS84 = ValidGeometry.Coordinate.X
                    yWGS84 = ValidGeometry.Coordinate.Y
                    bSetNewFundpunkt = True
                Case Else
                    ' An existing non-zero find point is only replaced after confirmation; with no
                    ' point yet, the geometry's center is taken directly.
                    If Not (ValidFundpunkt.X = 0 And ValidFundpunkt.Y = 0) Then
                        sAbfrage = "Für diesen Ort ist bereits ein Fundpunkt vorhanden." & vbCrLf & vbCrLf _
                                 & "Möchten Sie den vorhandenen Fundpunkt durch die Mittelpunktskoordinate der neuen Ortsgeometrie ersetzen?"
                        If clsTaskDialog.ZeigeMeldung(Nothing, "Fundpunkt ersetzen?", sAbfrage, _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                            oPoint = _App.NetObjects.GISFunctions.GetCenterPoint(_NewGeometry)
                            xWGS84 = oPoint.X
                            yWGS84 = oPoint.Y
                            bSetNewFundpunkt = True
                        End If
                    Else
                        oPoint = _App.NetObjects.GISFunctions.GetCenterPoint(_NewGeometry)
                        xWGS84 = oPoint.X
                        yWGS84 = oPoint.Y
                        bSetNewFundpunkt = True
                    End If
            End Select
        End If

        ' Leaves the point untouched when nothing was derived, e.g. after "No" above or when no
        ' geometry is present.
        If xWGS84 = 0 And yWGS84 = 0 Then Exit Sub

        ' bSetNewFundpunkt is passed as DisableMatchCheck, so a point taken from the geometry is
        ' not tested against that same geometry again.
        SetNewFundpunkt(xWGS84, yWGS84, Toleranz, RasterLength, bSetNewFundpunkt)
    End Sub

    ''' <summary>
    ''' Shows the stored WGS84 find point in the configured view system and updates the area details
    ''' and shape info.
    ''' </summary>
    Private Sub RefreshGeometryData()
        Dim iEPSG As Integer
        Dim X As Double
        Dim Y As Double
        Dim WGSLat As Double
        Dim WGSLon As Double
        Dim Suffix As String = ""

        iEPSG = 0
        X = 0.0
        Y = 0.0
        WGSLat = 0.0
        WGSLon = 0.0

        ' Non-numeric or null coordinates stay 0 and are treated as no point.
        If IsNumber(NZ(ValidFundpunkt.X, "")) Then X = CDbl_DE(NZ(ValidFundpunkt.X, ""))
        If IsNumber(NZ(ValidFundpunkt.Y, "")) Then Y = CDbl_DE(NZ(ValidFundpunkt.Y, ""))

        ' The untransformed WGS84 values are kept for the shape info lookup and as a fallback if
        ' projection fails.
        WGSLat = X
        WGSLon = Y

        If Not (X = 0 And Y = 0) Then
            If Not _App.Optionen.ViewSettings.EPSG = 4326 Then
                With _App.NetObjects.CoordSys
                    .FromEPSG(_App.Optionen.ViewSettings.EPSG)
                    ' Points outside the view system's extended area are shown in WGS84 instead of
                    ' being projected.
                    If Not .IsInBoundsExtendedWGS84(X, Y) Then
                        iEPSG = 4326
                    Else
                        ' On projection failure the kept WGS84 values are restored and shown as
                        ' degrees.
                        If _App.NetObjects.Projection.ProjectPoint(X, Y, clsCoordinateSystems.eKnownEPSGSystems.WGS84, _App.Optionen.ViewSettings.EPSG) = False Then
                            X = WGSLat
                            Y = WGSLon
                            iEPSG = 4326
                        Else
                            iEPSG = _App.Optionen.ViewSettings.EPSG
                        End If
                    End If
                End With
            Else
                iEPSG = 4326
            End If
        End If

        If iEPSG > 0 And Not (X = 0 And Y = 0) Then
            Select Case iEPSG
                ' These EPSG codes are geographic systems, so values are shown as degree strings;
                ' note that txtX receives Y formatted as latitude and txtY receives X.
                Case 4178, 4258, 4314, 4326
                    itemX.Text = "Breite / L" & ChrW(228) & "nge"
                    txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(Y, _App.Optionen.ViewSettings.Notation, True) & Suffix
                    txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(X, _App.Optionen.ViewSettings.Notation, False) & Suffix
                Case Else
                    itemX.Text = _App.NetObjects.CoordSystems.GetLabelX(iEPSG) & " / " & _App.NetObjects.CoordSystems.GetLabelY(iEPSG)
                    ' Systems without decimals show whole numbers, e.g. 3456789.6 becomes 3456790.
                    If Not _App.NetObjects.CoordSystems.HasDecimals(iEPSG) Then
                        txtX.Value = Math.Round(X, 0)
                        txtY.Value = Math.Round(Y, 0)
                    Else
                        txtX.Value = X
                        txtY.Value = Y
                    End If
            End Select
        Else
            itemX.Text = "Rechtswert / Hochwert"
            txtX.Value = ""
            txtY.Value = ""
        End If

        ' The area details get the find point and current geometry regardless of how they were
        ' displayed.
        Gebiete_Details.SetNewGeometry(New Coordinate(ValidFundpunkt.X, ValidFundpunkt.Y), ValidGeometry)

        If Application.ShapeInfo.CanGetShapeInfo Then
            ' Shape info always uses the original WGS84 values, not the projected ones.
            txtShapeInfo.Value = Application.ShapeInfo.GetShapeInfo(WGSLat, WGSLon, True)
        Else
            txtShapeInfo.Value = ""
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a GPX object and applies it as the new geometry, projected to 4326 if
    ''' needed.
    ''' </summary>
    Private Sub SetGeometryGPX()
        Dim oGeo As Geometry
        Dim oProj As clsProjection

        If Not CanEdit Then Exit Sub

        Using assi = New frmAssiSelectGPXObject(_App)
            If assi.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If Not assi.Selected_Geometry Is Nothing Then
                    oGeo = assi.Selected_Geometry
                    If Not assi.EPSG = 4326 Then
                        oProj = New clsProjection
                        ' On projection failure oGeo is set to Nothing, which makes SetNewGeometry
                        ' return without changes.
                        If Not oProj.ProjectGeometry(oGeo, CStr(assi.EPSG), "4326") Then oGeo = Nothing
                    End If
                    SetNewGeometry(oGeo)
                End If
            End If
        End Using
        ' The refresh runs even when the dialog was canceled.
        RefreshGeometryData()
    End Sub

    ''' <summary>
    ''' Applies the first shape found by the search dialog as new geometry; further selected items
    ''' are ignored.
    ''' </summary>
    Private Sub SetGeometryShape()
        Dim oShape As List(Of frmSearchShapeItem.udtSearchShapeItem)
        Dim oGeo As Geometry

        If Not CanEdit Then Exit Sub

        Using assi = New frmSearchShapeItem(_App)
            If assi.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                oShape = assi.SearchShapeItems
                ' Exit Sub inside Using still disposes the dialog.
                If oShape Is Nothing Then Exit Sub

                If oShape.Count > 0 Then
                    oGeo = oShape(0).Geometry
                    If oGeo Is Nothing Then Exit Sub
                    SetNewGeometry(oGeo)
                    RefreshGeometryData()
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the coordinate assistant with the current point and raster and applies its result with
    ''' a tolerance matching the raster precision.
    ''' </summary>
    Private Sub ShowRasterAssistent()
        Dim l_Toleranz As clsEnums.eToleranz
        Dim iRaster As Integer = 0

        Using oKoordinaten As New frmKoordinaten()

            ' These checks run after the dialog object is created; the Using block disposes it on
            ' exit.
            If Not CanEdit Then Exit Sub
            If Ort Is Nothing Then Exit Sub

            With oKoordinaten
                .Application = _App
                If Not ValidFundpunkt Is Nothing Then
                    .xWGS84 = ValidFundpunkt.X
                    .yWGS84 = ValidFundpunkt.Y
                    .Raster = ValidFundpunkt.TK25RasterValue(5)
                Else
                    .xWGS84 = 0
                    .yWGS84 = 0
                    .Raster = ""
                End If

                If .ShowDialog(Me) = DialogResult.OK Then
                    Select Case .Result
                        Case frmKoordinaten.Result_frmAssiKoordinaten.Unbestimmte_Koordinate_oder_geschätzter_Wert
                            SetNewFundpunkt(.xWGS84, .yWGS84)
                            RefreshGeometryData()
                        Case frmKoordinaten.Result_frmAssiKoordinaten.Rasterteilfläche
                            ' Tolerance follows the number of raster digits, e.g. "123" has 3
                            ' digits and maps to Raster_500x500m; a lone "0" counts as no raster.
                            iRaster = .Raster.Length
                            If iRaster = 1 And .Raster.Trim = "0" Then iRaster = 0
                            Select Case iRaster
                                Case 0 : l_Toleranz = clsEnums.eToleranz.Geschätzter_Punkt_im_Gemeindemittelpunkt
                                Case 1 : l_Toleranz = clsEnums.eToleranz.Raster_5x5km
                                Case 2 : l_Toleranz = clsEnums.eToleranz.Raster_1x2km
                                Case 3 : l_Toleranz = clsEnums.eToleranz.Raster_500x500m
                                Case 4 : l_Toleranz = clsEnums.eToleranz.Raster_200x200m
                                Case 5 : l_Toleranz = clsEnums.eToleranz.Raster_100x100m
                                Case Else : l_Toleranz = clsEnums.eToleranz.Rasterpunkt_oder_genau
                            End Select
                            SetNewFundpunkt(.xWGS84, .yWGS84, l_Toleranz)
                            RefreshGeometryData()
                        ' This result is accepted but changes nothing.
                        Case frmKoordinaten.Result_frmAssiKoordinaten.Nachträglich_hinzugefügte_Koordinate
                    End Select
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Takes a coordinate pair from clipboard text; only a successful parse changes the find point.
    ''' </summary>
    Private Sub CoordsPaste()
        Dim sText As String
        Dim X As Double
        Dim Y As Double

        If Not CanEdit Then Exit Sub

        sText = My.Computer.Clipboard.GetText

        If clsFunctions.String2Dezimalgrad(sText, X, Y) Then
            SetNewFundpunkt(X, Y)
            RefreshGeometryData()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the elevation for the newest point, falling back to the stored location coordinates
    ''' when no new point is set.
    ''' </summary>
    Private Sub CalcHoehe()
        Dim iHoehe As Integer

        If Not CanEdit Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' The new point is used if either coordinate is non-zero.
        If Not _NewX = 0 OrElse Not _NewY = 0 Then
            iHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(_NewX, _NewY)
        Else
            iHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(Ort.xWGS84, Ort.yWGS84)
        End If

        ' Results at or below -1000 are treated as failures; a valid height is remembered so a
        ' later point change may clear it without asking.
        If iHoehe > -1000 Then
            txtHoehe.Value = iHoehe
            _HoeheErmittelt = txtHoehe.Value
        End If

        Cursor.Current = Cursors.Default
    End Sub

End Class
End Namespace
