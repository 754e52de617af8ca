' Fills and refreshes the location part of the observation control and runs its edit actions.
' Set_Fundpunkt takes a new point from the map or the clipboard. Set_GUID_Ort links a stored
' location, and Set_GUID_Ort_Data copies one in without linking. Both paths store the point in
' _Fundpunkt and then rebuild the coordinate, map-sheet, LAEA and text fields through
' RefreshDataFundpunkt or RefreshDataOrt. Every change of the point restarts _TimerMap, so the map
' follows after a delay. Location links are pushed onto _UnDo, and UnDoLastItem pops them back
' off.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Set Data"
    ''' <summary>
    ''' Sets a new find point from WGS84 coordinates and fills the location fields that are still
    ''' blank; Toleranz eToleranz.unbekannt means the value comes from the current tolerance combo,
    ''' and RasterLength is passed to both raster-value lookups.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.Genau, Optional RasterLength As Integer = 5)
        Dim tmpMTB As Integer
        Dim tmpMTBQ_Raster As Integer
        Dim tmpLAEA_Raster As Integer
        Dim flagMap As Boolean
        Dim tmpLAEATooltip As New StringBuilder

        ' flagMap records whether the point really moved, so the map timer is only restarted for a
        ' real change.
        flagMap = False

        ' Both permission checks run before the wait cursor is set, so an early exit has no cursor
        ' to restore.
        If Not CanEditBeobachtung Then Exit Sub
        If Not CanEditOrtData Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' Resolves an unknown tolerance: if the combo holds 0 the result is Genau, otherwise the
        ' combo value is cast, so a combo value of 3 gives eToleranz value 3.
        If Toleranz = clsEnums.eToleranz.unbekannt And txtToleranz.Value = 0 Then Toleranz = clsEnums.eToleranz.Genau
        If Toleranz = clsEnums.eToleranz.unbekannt And Not txtToleranz.Value = 0 Then Toleranz = CType(txtToleranz.Value, clsEnums.eToleranz)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
        ' SetNewFundpunkt only runs when X or Y differs, so setting the same point again leaves
        ' _Fundpunkt untouched and does not move the map.
        If Not _Fundpunkt.X = xWGS84 Or Not _Fundpunkt.Y = yWGS84 Then
            _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)
            flagMap = True
        End If

        ' All later steps use the coordinates held by _Fundpunkt, not the arguments.
        xWGS84 = _Fundpunkt.X
        yWGS84 = _Fundpunkt.Y

        ' A point of exactly 0/0 counts as "no point", so no text is filled for it.
        If Not xWGS84 = 0 Or Not yWGS84 = 0 Then
            'set Text

            'Name
            If txtOrtsbezeichnung.Value.Trim() = "" Then
                ' The automatic name is only written into an empty field, so text the user entered
                ' is never overwritten.
                If Optionen.LocalizationSettings.AutoOrtsbezeichnung Then txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
            End If

            'Höhe
            If txtHoehe.Value.Trim() = "" Then
                If Optionen.LocalizationSettings.AutoHoehe Then
                    ' tmpMTB is only reused here to hold the elevation; any result at or below
                    ' -1000 is treated as "no elevation" and leaves the field empty.
                    tmpMTB = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)
                    If Not (tmpMTB <= -1000) Then
                        txtHoehe.Value = tmpMTB
                    End If
                End If
            End If

            'Merkmal / Region
            If Optionen.Actions.ShapeInfoStdField = clsEnums.eShapeInfoStdField.Merkmal Then
                ' The ShapeInfoStdField option picks the target of the shape lookup: Merkmal is
                ' written on the observation object, Region into the text box, and each only when
                ' still blank.
                If _Beobachtung.Merkmal.Trim() = "" Then
                    If _App.ShapeInfo.CanGetShapeInfo Then _Beobachtung.Merkmal = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                End If
            ElseIf Optionen.Actions.ShapeInfoStdField = clsEnums.eShapeInfoStdField.Region Then
                If txtRegion.Value.Trim() = "" Then
                    If _App.ShapeInfo.CanGetShapeInfo Then txtRegion.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                End If
            End If

            'END Set Text
        End If

        'refresh more data
        RefreshDataFundpunkt(xWGS84, yWGS84)
        ' The resolved tolerance is selected by its numeric value as text, so Genau is looked up
        ' by its enum number.
        CheckCombo(txtToleranz, CStr(CInt(Toleranz)))

        If _Fundpunkt.TK25Raster > 0 Then

            ' The map-sheet text is built from the parts that exist; for example sheet 5432,
            ' quadrant "2" and raster 7 give "5432 / 2 / 7", and a raster of 0 gives "5432 / 2".
            tmpMTBQ_Raster = _Fundpunkt.TK25RasterValue(RasterLength)

            If tmpMTBQ_Raster > 0 AndAlso _Fundpunkt.TK25Quadrant_Text.Trim() <> "" Then
                txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text & " / " & tmpMTBQ_Raster
            ElseIf _Fundpunkt.TK25Quadrant_Text.Trim() <> "" Then
                txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text
            Else
                txtMTB.Value = _Fundpunkt.TK25Raster
            End If

        Else
            txtMTB.Value = ""
        End If

        If _Fundpunkt.LAEA10CellCode > 0 Then
            ' LAEA text is the 10 km cell name, then " / " plus the raster value if positive, then
            ' " / " plus the 1 km cell name if present; without a 10 km cell the field is cleared.
            tmpLAEATooltip.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(_Fundpunkt.LAEA10CellCode))

            tmpLAEA_Raster = _Fundpunkt.LAEA10RasterValue(RasterLength)

            If tmpLAEA_Raster > 0 Then
                tmpLAEATooltip.Append(" / " & tmpLAEA_Raster.ToString())
            End If

            If _Fundpunkt.LAEA1CellCode > 0 Then
                tmpLAEATooltip.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(_Fundpunkt.LAEA1CellCode))
            End If

            txtLAEA.Value = tmpLAEATooltip.ToString
        Else
            txtLAEA.Value = ""
        End If

        'all others input field
        RefreshEnabled()

        ' Stopping before starting restarts the countdown, so a quick series of point changes
        ' leads to a single tick TimerMapInterval after the last one.
        If flagMap Then
            _TimerMap.Stop()
            _TimerMap.Interval = TimerMapInterval
            _TimerMap.Start()
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The ReLoadCombo methods reload the shared dataset for one combo type in ComboBoxDatasets;
    ''' the RefreshCombo methods re-check the current control values against it.
    ''' </summary>
    Public Sub ReLoadCombo_Beobachter()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End Sub

    Public Sub ReLoadCombo_Sammlung()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
    End Sub

    Public Sub ReLoadCombo_Herkunft()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
    End Sub

    ''' <summary>
    ''' Beobachter and Bestimmer are both re-checked here because both combos are refreshed together
    ''' with the Beobachter dataset.
    ''' </summary>
    Public Sub RefreshCombo_Beobachter()
        CloseCombos()

        CheckCombo(txtBeobachter, txtBeobachter.Value)
        CheckCombo(txtBestimmer, txtBestimmer.Value)
    End Sub

    ''' <summary>
    ''' Besides the plain species value, dummy, negative-record and not-mapped species are
    ''' re-checked with their extra ID, so they still display correctly after the list reloads.
    ''' </summary>
    Public Sub RefreshCombo_Arten()
        If _Beobachtung Is Nothing Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        CloseCombos()

        CheckCombo(txtArt, txtArt.Value)

        If _Beobachtung.IsDummyArt Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.Detail_DummyArt)
        If _Beobachtung.IsNegativnachweis Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_Negativnachweis)
        If _Beobachtung.IsNichtKartiert Then CheckComboArtExtended(_Beobachtung.ID_Art, _Beobachtung.ID_Art_NichtKartiert)

        Cursor.Current = Cursors.Default
    End Sub

    Public Sub RefreshCombo_Sammlung()
        CloseCombos()
        CheckCombo(txtSammlung, txtSammlung.Value)
    End Sub

    Public Sub RefreshCombo_Herkunft()
        CloseCombos()
        CheckCombo(txtHerkunft, txtHerkunft.Value)
    End Sub

    ''' <summary>
    ''' Species lists are reloaded for the observation's category only when an observation is
    ''' loaded; all other datasets are reloaded in every case.
    ''' </summary>
    Public Sub ReLoadCombos()
        If Not _Beobachtung Is Nothing Then
            _App.NetObjects.ComboBoxDatasets.RefreshArten(_Beobachtung.ID_Kategorie)
        End If
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Sammlung)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Biotop)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Einheit)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Geschlecht)

        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Aktivität)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Stadium)
        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Mischgeschlecht)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verhalten)

        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gefährdungsursache)
        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Schutzmaßnahmen)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Literatur)

        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Probenentnahme)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Substrat)
        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Associates)


        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Bundesland)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.AdministrativeEinheiten)

        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Nachweistyp)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Gebiete_Naturraum)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Natura2000)
        ' set aside: no such combo dataset in eComboDatasetTyp: _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Projekt)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Habitat)
    End Sub
#End Region

#Region "Do actions"
    ''' <summary>
    ''' Pops the newest undo entry for this control and writes the stored value back into the
    ''' control it came from; string entries name a location field instead of a control.
    ''' </summary>
    Public Sub UnDoLastItem()
        Dim tmpCTRL As Object = Nothing
        Dim tmpTag As Object = Nothing
        Dim tmpItem As Object = _UnDo.GetAndRemoveUnDoItem(cRegistryName, tmpCTRL, tmpTag)
        Dim tmpTemp As String

        ' An empty undo stack or an entry without a control ends the method before UnDoInProgress
        ' is set.
        If tmpItem Is Nothing Then Exit Sub
        If tmpCTRL Is Nothing Then Exit Sub

        ' UnDoInProgress stays set while the old value is written back and is cleared again at the
        ' end.
        _UnDo.UnDoInProgress = True

        If TypeOf tmpCTRL Is FilterTextBox Then
            Dim tmpTBox As FilterTextBox

            tmpTBox = CType(tmpCTRL, FilterTextBox)

            tmpTBox.Value = CStr(tmpItem)

        ElseIf TypeOf tmpCTRL Is ComponentFactory.Krypton.Toolkit.KryptonTextBox Then
            Dim tmpTBox As ComponentFactory.Krypton.Toolkit.KryptonTextBox

            tmpTBox = CType(tmpCTRL, ComponentFactory.Krypton.Toolkit.KryptonTextBox)

            tmpTBox.Text = CStr(tmpItem)

        ElseIf TypeOf tmpCTRL Is Eingabe Then
            Dim tmpTBox As Eingabe

            tmpTBox = CType(tmpCTRL, Eingabe)

            tmpTBox.Value = CStr(tmpItem)

        ElseIf TypeOf tmpCTRL Is String Then

            tmpTemp = tmpCTRL.ToString()
            Select Case tmpTemp
                ' A GUID entry on its own is restored with the current base-location flag; Force
                ' is False, so the restore honours the edit permission.
                Case "GUID_Ort"
                    Me.Set_GUID_Ort(CStr(tmpItem), Me.Flag_Basisort, False)
                Case "Flag_Basisort"
                    ' The base flag is stored right after the GUID, so the GUID item below it is
                    ' taken as well and both are restored together.
                    Dim tmpGuidCTRL As Object = Nothing
                    Dim tmpGuidTag As Object = Nothing
                    Dim tmpGuidItem As Object = _UnDo.GetAndRemoveUnDoItem(cRegistryName, tmpGuidCTRL, tmpGuidTag)
                    ' The second pop is only used when it is really a GUID_Ort entry; any other
                    ' entry popped here is discarded.
                    If tmpGuidCTRL IsNot Nothing AndAlso tmpGuidCTRL.ToString() = "GUID_Ort" Then
                        Me.Set_GUID_Ort(CStr(tmpGuidItem), CBool(tmpItem), False)
                    End If
            End Select

        End If

        _UnDo.UnDoInProgress = False
    End Sub

    ''' <summary>
    ''' Shows the point in the coordinate system chosen in the view options; 0/0 arguments mean "use
    ''' the point stored in _Fundpunkt".
    ''' </summary>
    Public Sub RefreshDataFundpunkt(Optional ByVal xWGS84 As Double = 0, Optional ByVal yWGS84 As Double = 0)
        Dim EPSG As Integer = 4326
        Dim flagIsShapeInfo As Boolean
        Dim tmpST As String = ""

        If _Fundpunkt Is Nothing Then
            txtX.Value = ""
            txtY.Value = ""
        Else
            If xWGS84 = 0 And yWGS84 = 0 Then
                xWGS84 = _Fundpunkt.X
                yWGS84 = _Fundpunkt.Y
            End If

            ' Shape information is only queried when the option is on and the shape source can
            ' deliver; otherwise the field is cleared.
            flagIsShapeInfo = Optionen.ViewControlSettings.IsShapeInformationen
            If flagIsShapeInfo Then flagIsShapeInfo = _App.ShapeInfo.CanGetShapeInfo

            If flagIsShapeInfo Then
                txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, True)
            Else
                txtShapeInfo.Value = ""
            End If

            If Not xWGS84 = 0 Or Not yWGS84 = 0 Then
                'Try to convert xWGS84,yWGS84 into defined system
                If Not CInt(_App.Optionen.ViewSettings.EPSG) = 4326 Then
                    _App.NetObjects.CoordSys.FromEPSG(CInt(_App.Optionen.ViewSettings.EPSG))

                    If _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(xWGS84, yWGS84) = False Then
                        'Außerhalb der Grenzen, daher bleibt WGS84
                        EPSG = 4326
                        tmpST = " (WGS84)"
                    Else
                        If _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _App.Optionen.ViewSettings.EPSG) = False Then
                            ' When the projection fails, the coordinates are reloaded from
                            ' _Fundpunkt before they are shown as WGS84.
                            xWGS84 = _Fundpunkt.X
                            yWGS84 = _Fundpunkt.Y
                            EPSG = 4326
                            tmpST = " (WGS84)"
                        Else
                            EPSG = CInt(_App.Optionen.ViewSettings.EPSG)
                        End If
                    End If
                End If

                ' Heading and axis labels follow the EPSG code finally used, so they match the
                ' numbers shown even after a fallback to WGS84.
                Me.HeaderOrt.ValuesPrimary.Heading = "Ort / " & _App.NetObjects.CoordSystems.GetName(EPSG)

                Me.lblX.Text = _App.NetObjects.CoordSystems.GetLabelX(EPSG)
                Me.lblY.Text = _App.NetObjects.CoordSystems.GetLabelY(EPSG)

                Select Case EPSG
                    ' These degree-based systems are shown as degree strings in the chosen
                    ' notation; the boolean marks the Y (latitude) value.
                    Case 4178, 4258, 4314, 4326
                        Me.txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, _App.Optionen.ViewSettings.Notation, False, False) & tmpST
                        Me.txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, _App.Optionen.ViewSettings.Notation, True, False) & tmpST
                    Case Else
                        If _App.NetObjects.CoordSystems.HasDecimals(EPSG) Then
                            ' Decimal systems get up to 8 decimals with a comma as separator;
                            ' other systems are shown as whole numbers, and CInt rounds halves to
                            ' even, so 4.5 becomes 4.
                            Me.txtX.Value = Math.Round(xWGS84, 8).ToString().Replace(".", ",")
                            Me.txtY.Value = Math.Round(yWGS84, 8).ToString().Replace(".", ",")
                        Else
                            Me.txtX.Value = CInt(xWGS84)
                            Me.txtY.Value = CInt(yWGS84)
                        End If
                End Select

            Else
                txtX.Value = ""
                txtY.Value = ""
            End If

            ' Detail infos are refreshed whenever a point object exists, even if its coordinates
            ' are 0/0.
            RefreshDetailInfos(eDetailModus.InfoGeographicItems)

        End If
    End Sub

    ''' <summary>
    ''' Writes a complete location record into the form; a missing nullable value or a code of 0 or
    ''' less clears its field instead of showing it.
    ''' </summary>
    Private Sub RefreshDataOrt(ByVal Ortsbezeichnung As String,
                               ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer,
                               ByVal TK25Raster As Integer?, ByVal TK25Quadrant_Text As String, ByVal TK25RasterValue As String,
                               ByVal LAEACellCode As Integer?, ByVal LAEARasterValue As String, ByVal LAEA1CellCode As Integer?,
                               ByVal Region As String,
                               ByVal Hoehe As Integer?, ByVal Biotop As String, ByVal Synonyme As String, ByVal Nummer As String)

        Dim tmpLAEATooltip As New StringBuilder

        'Coords / fundpunkt
        RefreshDataFundpunkt(xWGS84, yWGS84)

        'Name
        txtOrtsbezeichnung.Value = Ortsbezeichnung

        'MapBlattRaster
        If TK25Raster.HasValue Then
            If TK25Raster.Value > 0 Then
                ' Here the raster value arrives as text, so a blank string rather than 0 drops the
                ' last part of the map-sheet text.
                If TK25RasterValue.Trim <> "" AndAlso TK25Quadrant_Text.Trim <> "" Then
                    txtMTB.Value = TK25Raster.Value & " / " & TK25Quadrant_Text & " / " & TK25RasterValue
                ElseIf TK25Quadrant_Text.Trim() <> "" Then
                    txtMTB.Value = TK25Raster.Value & " / " & TK25Quadrant_Text
                Else
                    txtMTB.Value = TK25Raster.Value
                End If
            Else
                txtMTB.Value = ""
            End If
        Else
            txtMTB.Value = ""
        End If

        'LAEA
        If LAEACellCode.HasValue Then
            If LAEACellCode.Value > 0 Then
                tmpLAEATooltip.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(LAEACellCode.Value))

                If LAEARasterValue.Trim <> "" Then
                    tmpLAEATooltip.Append(" / " & LAEARasterValue)
                End If

                If LAEA1CellCode.HasValue Then
                    If LAEA1CellCode.Value > 0 Then
                        tmpLAEATooltip.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(LAEA1CellCode.Value))
                    End If
                End If

                txtLAEA.Value = tmpLAEATooltip.ToString
            Else
                txtLAEA.Value = ""
            End If
        Else
            txtLAEA.Value = ""
        End If


        'Toleranz
        CheckCombo(txtToleranz, CStr(ID_Toleranz))

        'Region
        CheckCombo(txtRegion, Region)

        'Höhe
        If Hoehe.HasValue Then
            txtHoehe.Value = Hoehe.Value
        Else
            txtHoehe.Value = ""
        End If

        'Biotop / Substrate
        CheckCombo(txtBiotop, Biotop)

        'Synonyme / Nummer
        tmpLAEATooltip.Clear()
        ' The StringBuilder is reused for Synonyme/Nummer; Nummer is appended only if it is not
        ' blank and differs from Synonyme ignoring case, so "Teich" with "teich" gives "Teich",
        ' and "Teich" with "12" gives "Teich / 12".
        tmpLAEATooltip.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Synonyme, "").ToString().Trim)
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Nummer, "").ToString().Trim <> "" AndAlso NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Nummer, "").ToString().Trim.ToLower <> NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Synonyme, "").ToString().Trim.ToLower Then
            If tmpLAEATooltip.Length > 0 Then
                tmpLAEATooltip.Append(" / ")
            End If
            tmpLAEATooltip.Append(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Nummer, "").ToString().Trim)
        End If
        txtSynonymeNummer.Value = tmpLAEATooltip.ToString

        'other...
        RefreshEnabled()
    End Sub

    ''' <summary>
    ''' Copies the data of a stored location into the form without linking it: the GUID and base
    ''' flag are cleared first, and no undo entry is written.
    ''' </summary>
    Public Sub Set_GUID_Ort_Data(ByVal GUID_Ort As String)
        Dim tmpLoc As clsOrt
        Dim tmpMapMove As Boolean = False

        If _Beobachtung Is Nothing Then Exit Sub
        If Not CanEditBeobachtung Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        _GUID_Ort = ""
        _Flag_Basisort = False

        tmpLoc = New clsOrt(_App, GUID_Ort, False)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

        ' Same move check as in Set_Fundpunkt: only a changed point is stored and restarts the map
        ' timer.
        If Not _Fundpunkt.X = tmpLoc.xWGS84 Or Not _Fundpunkt.Y = tmpLoc.yWGS84 Then
            _Fundpunkt.SetNewFundpunkt(tmpLoc.xWGS84, tmpLoc.yWGS84, 4326)
            tmpMapMove = True
        End If

        RefreshDataOrt(tmpLoc.Ortsbezeichnung, tmpLoc.xWGS84, tmpLoc.yWGS84, tmpLoc.ID_Toleranz, tmpLoc.Fundpunkt.TK25Raster, tmpLoc.Fundpunkt.TK25Quadrant_Text, tmpLoc.Raster, tmpLoc.LAEACellCode, tmpLoc.LAEARaster, tmpLoc.LAEA1CellCode,
                       tmpLoc.Region, tmpLoc.Hoehe, tmpLoc.Biotop, tmpLoc.Synonyme, tmpLoc.Nummer)

        If tmpMapMove Then
            _TimerMap.Stop()
            _TimerMap.Interval = TimerMapInterval
            _TimerMap.Start()
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Links the observation to a stored location; when the link or flag is unchanged and Force is
    ''' False, only the enabled state is refreshed.
    ''' </summary>
    Public Sub Set_GUID_Ort(ByVal New_GUID_Ort As String, ByVal New_Flag_Basisort As Boolean, Optional ByVal Force As Boolean = False)
        Dim tmpLoc As clsOrt
        Dim tmpMapMove As Boolean = False
        Dim flagSet As Boolean = False
        Dim flagCancel As Boolean = False

        If _Beobachtung Is Nothing Then Exit Sub
        If Not CanEditBeobachtung AndAlso Not Force Then Exit Sub

        If Not BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Ort, New_GUID_Ort) Then flagSet = True
        If Flag_Basisort <> New_Flag_Basisort Then flagSet = True

        If Not flagSet And Not Force Then
            RefreshEnabled()
            Return
        End If

        ' GUID is pushed before the flag, so the flag lies on top of the undo stack; UnDoLastItem
        ' relies on this order to restore both together.
        _UnDo.AddItem(cRegistryName, "GUID_Ort", GUID_Ort, Nothing)
        _UnDo.AddItem(cRegistryName, "Flag_Basisort", Flag_Basisort, Nothing)

        Cursor.Current = Cursors.WaitCursor

        ' The new GUID and flag are assigned before the user is asked, so answering No below keeps
        ' the form fields but the link itself still changes.
        _GUID_Ort = BaseClasses.clsGlobalFunctions.FormatGUID_Std(New_GUID_Ort)
        _Flag_Basisort = New_Flag_Basisort

        ' When GUID_Ort is empty, no location is loaded: the synonym field is cleared and the
        ' detail view goes back to observation info.
        If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Ort) = True Then

            txtSynonymeNummer.Value = ""
            RefreshEnabled()
            RefreshDetailInfos(eDetailModus.InfoBeobachtung)

            Cursor.Current = Cursors.Default

            Exit Sub
        End If


        tmpLoc = New clsOrt(_App, GUID_Ort, False)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

        If New_Flag_Basisort Then
            ' For a base location, the user is only asked when the form already holds location
            ' data (a point, name, biotope, region or a tolerance above 0) and that data differs
            ' from the chosen location.
            If Not (_Fundpunkt.X = 0 AndAlso _Fundpunkt.Y = 0 AndAlso txtOrtsbezeichnung.Value.Trim() = "" AndAlso txtBiotop.Value.Trim = "" AndAlso txtRegion.Value.Trim = "") OrElse CInt(txtToleranz.Value) > 0 Then
                If Not (_Fundpunkt.X = tmpLoc.xWGS84 AndAlso _Fundpunkt.Y = tmpLoc.yWGS84 AndAlso txtOrtsbezeichnung.Value.Trim.ToLower = tmpLoc.Ortsbezeichnung.Trim.ToLower AndAlso
                        CInt(txtToleranz.Value) = tmpLoc.ID_Toleranz AndAlso txtRegion.Value.Trim.ToLower = tmpLoc.Region.Trim.ToLower) OrElse txtBiotop.Value.Trim.ToLower <> tmpLoc.Biotop.Trim.ToLower Then
                    ' Answering No keeps the coordinates and text already entered; the chosen
                    ' location's data is then not copied.
                    If MessageBox.Show("Diese Beobachtung besitzt bereits Ortsinformationen, die von denen des ausgewählten Ortes abweichen." & vbNewLine & vbNewLine & "Möchten Sie die Ortsinformationen des ausgewählten Ortes übernehmen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        flagCancel = True
                    End If
                End If
            End If
        End If

        If Not flagCancel Then

            ' Without the base flag, or after Yes, the location's point and fields always replace
            ' the current ones.
            If Not _Fundpunkt.X = tmpLoc.xWGS84 Or Not _Fundpunkt.Y = tmpLoc.yWGS84 Then
                _Fundpunkt.SetNewFundpunkt(tmpLoc.xWGS84, tmpLoc.yWGS84, 4326)
                tmpMapMove = True
            End If

            RefreshDataOrt(tmpLoc.Ortsbezeichnung, tmpLoc.xWGS84, tmpLoc.yWGS84, tmpLoc.ID_Toleranz, tmpLoc.Fundpunkt.TK25Raster, tmpLoc.Fundpunkt.TK25Quadrant_Text, tmpLoc.Raster, tmpLoc.LAEACellCode, tmpLoc.LAEARaster, tmpLoc.LAEA1CellCode,
                           tmpLoc.Region, tmpLoc.Hoehe, tmpLoc.Biotop, tmpLoc.Synonyme, tmpLoc.Nummer)
        Else
            RefreshEnabled()
        End If

        If tmpMapMove = True Then
            _TimerMap.Stop()
            _TimerMap.Interval = TimerMapInterval
            _TimerMap.Start()
        End If

        ' The map is only opened for a base location the user accepted; the cursor is reset first,
        ' because the event handler may open another window.
        If _Flag_Basisort AndAlso Optionen.LocalizationSettings.IsOpenMapAfterSetBasisOrt AndAlso flagCancel = False Then
            Cursor.Current = Cursors.Default
            RaiseEvent ShowInMap(0, 0, tmpLoc.GUID_Ort, Me.CanEditBeobachtung)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads coordinates from the clipboard text and sets them as the find point; text that
    ''' String2Dezimalgrad cannot parse is ignored silently.
    ''' </summary>
    Private Sub CoordsPaste()
        Dim tmpX As Double
        Dim tmpY As Double

        If _Beobachtung Is Nothing Then Exit Sub
        If Not CanEditBeobachtung Then Exit Sub
        If Not CanEditOrtData Then Exit Sub

        Dim tmpText As String = My.Computer.Clipboard.GetText()

        If NORNERIO.Standard.GIS.clsFunctions.String2Dezimalgrad(tmpText, tmpX, tmpY) Then
            ' Without a tolerance argument, Set_Fundpunkt uses its default, so a pasted point gets
            ' tolerance Genau.
            Set_Fundpunkt(tmpX, tmpY)
        End If
    End Sub

    ''' <summary>
    ''' Explicit elevation lookup for the current point; unlike the automatic fill, it overwrites a
    ''' value already there and warns when the lookup fails.
    ''' </summary>
    Private Sub CalcHoehe()
        If _Beobachtung Is Nothing Then Exit Sub
        ' 0/0 stands for "no point", so there is nothing to look up.
        If _Fundpunkt.X = 0 And _Fundpunkt.Y = 0 Then Exit Sub

        If Not CanEditBeobachtung Then Exit Sub
        If Not CanEditOrtData Then Exit Sub

        Dim tmpHoehe As Integer

        Cursor.Current = Cursors.WaitCursor

        tmpHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(_Fundpunkt.X, _Fundpunkt.Y)
        ' The same -1000 limit as in Set_Fundpunkt marks a failed or missing elevation.
        If tmpHoehe > -1000 Then
            txtHoehe.Value = tmpHoehe
        Else
            ' The cursor is reset before the message box so the warning is not shown under a wait
            ' cursor.
            Cursor.Current = Cursors.Default
            MessageBox.Show("Die Höhe konnte für den angegebenen Punkt nicht ermittelt werden oder es liegen für diesen Bereich keine Höhenangaben vor.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Cursor.Current = Cursors.Default

    End Sub
#End Region


End Class
