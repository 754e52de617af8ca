' Fills the group-observation edit control from the loaded group record and keeps the location
' fields in step with a find point. RefreshData copies date, combos and observer fields from
' _BeobachtungGroupBasis, then hands the location values to RefreshDataOrt, which calls
' RefreshDataFundpunkt to format the coordinates and raise FundpunktChanged. SearchOrt,
' Set_Fundpunkt and Set_GUID_Ort_Data change the location and return early unless CanEditGroup
' allows editing. Set_Fundpunkt and Set_GUID_Ort_Data share the _Fundpunkt object, which is
' created on first use and reset only when its coordinates differ.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class Gruppenbeobachtung
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' With ReloadCombos the shared combo datasets are refreshed first, and the DataTable of six
    ''' lookup combos is set to Nothing so they no longer hold the old tables when CheckCombo fills
    ''' them below.
    ''' </summary>
    Public Sub RefreshData(Optional ReloadCombos As Boolean = False)

        Dim GUID_Ort As String = ""
        Dim Synonyme As String = ""

        If ReloadCombos Then
            _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.AllCombos_Gruppenbeobachtung)
            txtBeobachter.DataTable = Nothing
            txtQuelle.DataTable = Nothing
            txtHerkunft.DataTable = Nothing
            txtToleranz.DataTable = Nothing
            txtRegion.DataTable = Nothing
            txtBiotop.DataTable = Nothing
        End If

        ' Without a loaded group record no field is touched; only the cursor reset at the end
        ' runs.
        If Not _BeobachtungGroupBasis Is Nothing Then
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ' Date precedence is a full date, then month plus year, then year alone, else empty;
            ' for example Monat 7 with Jahr Y and no Datum shows "7/Y" in txtMonat and clears
            ' txtDatum.
            If _BeobachtungGroupBasis.Datum.HasValue Then
                txtDatum.EditValue = _BeobachtungGroupBasis.Datum.Value
                txtMonat.Value = _BeobachtungGroupBasis.Datum.Value.Month & "/" & _BeobachtungGroupBasis.Datum.Value.Year
            ElseIf _BeobachtungGroupBasis.Monat.HasValue And _BeobachtungGroupBasis.Jahr.HasValue Then
                txtDatum.EditValue = Nothing
                txtMonat.Value = _BeobachtungGroupBasis.Monat.Value & "/" & _BeobachtungGroupBasis.Jahr.Value
            ElseIf _BeobachtungGroupBasis.Jahr.HasValue Then
                txtDatum.EditValue = Nothing
                txtMonat.Value = _BeobachtungGroupBasis.Jahr.Value
            Else
                txtDatum.EditValue = Nothing
                txtMonat.Value = ""
            End If

            CheckCombo(txtBeobachter, _BeobachtungGroupBasis.GUID_Beobachter)
            CheckCombo(txtQuelle, _BeobachtungGroupBasis.Quelle)
            CheckCombo(txtHerkunft, _BeobachtungGroupBasis.GUID_Herkunft)
            ' The Boolean Flag_Service is mapped to the "1"/"0" key that the synchronisation combo
            ' uses.
            CheckCombo(txtSyncronisation, IIf(_BeobachtungGroupBasis.Flag_Service, "1", "0"))
            CheckCombo(txtHerausgabe, _BeobachtungGroupBasis.ID_Herausgabegenauigkeit)
            CheckCombo(txtVerwendung, _BeobachtungGroupBasis.ID_Verwendung)
            CheckCombo(txtGenauigkeitDatum, _BeobachtungGroupBasis.ID_GenauigkeitDatum)
            txtWeitereBeobachter.Value = _BeobachtungGroupBasis.Zusatz_WeitereBeobachter
            ' A non-blank list of further observers adds "(+)" to the observer label and puts the
            ' trimmed names into its tooltip; otherwise both are reset.
            If _BeobachtungGroupBasis.Zusatz_WeitereBeobachter.Trim() <> "" Then
                Me.itemBeobachter.Text = "Beobachter (+)"
                Me.itemBeobachter.OptionsToolTip.ToolTip = _BeobachtungGroupBasis.Zusatz_WeitereBeobachter.Trim()
            Else
                Me.itemBeobachter.Text = "Beobachter"
                Me.itemBeobachter.OptionsToolTip.ToolTip = ""
            End If

            ' _Fundpunkt is created on first use, and SetNewFundpunkt is called only when X or Y
            ' differs from the record's WGS84 values.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New BaseClasses.clsFundpunkt
            If _Fundpunkt.X <> _BeobachtungGroupBasis.xWGS84 Or _Fundpunkt.Y <> _BeobachtungGroupBasis.yWGS84 Then
                _Fundpunkt.SetNewFundpunkt(_BeobachtungGroupBasis.xWGS84, _BeobachtungGroupBasis.yWGS84, GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
            End If
            ' The location GUID and base-location flag are kept in fields; Set_GUID_Ort_Data
            ' clears them again.
            _GUID_Ort = _BeobachtungGroupBasis.GUID_Ort
            _Flag_Basisort = _BeobachtungGroupBasis.Flag_Basisort

            ' Number and synonyms come from tblGeometrie only when a location GUID is set and the
            ' IsSynonymeNummer option is on; NZ turns a missing row into "". The local GUID_Ort
            ' actually holds the Nummer and is passed as RefreshDataOrt's Nummer argument.
            If Not GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) AndAlso Optionen.ViewControlSettings.IsSynonymeNummer Then
                GUID_Ort = clsGlobalFunctions.NZ(Application.Database.DLookup("Nummer", "tblGeometrie", "GUID_Ort=" & FormatGUID(_BeobachtungGroupBasis.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
                Synonyme = clsGlobalFunctions.NZ(Application.Database.DLookup("Synonyme", "tblGeometrie", "GUID_Ort=" & FormatGUID(_BeobachtungGroupBasis.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
            Else
                GUID_Ort = ""
                Synonyme = ""
            End If
            ' Stored raster strings are passed, but RefreshDataOrt recomputes them from the
            ' coordinates whenever the point is not (0,0).
            RefreshDataOrt(_BeobachtungGroupBasis.Ortsbezeichnung, _BeobachtungGroupBasis.xWGS84, _BeobachtungGroupBasis.yWGS84, _BeobachtungGroupBasis.ID_Toleranz, _BeobachtungGroupBasis.MTB, _BeobachtungGroupBasis.MTBQ_Text, _BeobachtungGroupBasis.Raster, _BeobachtungGroupBasis.LAEACellCode, _BeobachtungGroupBasis.LAEARaster, _BeobachtungGroupBasis.LAEA1CellCode, _BeobachtungGroupBasis.Region, _BeobachtungGroupBasis.Hoehe, _BeobachtungGroupBasis.Biotop, Synonyme, GUID_Ort)

            ' The lock flag is reset and re-read before RefreshEnabled and RefreshBackColors, so
            ' both see the current lock state of the group.
            _IsLocked = False
            If _App.NetObjects.LockItems.Group_Locked(GUID_Group) Then _IsLocked = True
            RefreshEnabled()
            RefreshBackColors()

        End If

        ' Runs whether or not a record was loaded, so the wait cursor never stays on.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the location search with the link-mode choice visible and applies the picked location
    ''' according to the mode chosen in that dialog.
    ''' </summary>
    Public Sub SearchOrt()

        Dim NeueGUID_Ort As String = ""

        ' Exits before the cursor changes, so no reset is needed on these paths.
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Not Me.CanEditGroup Then Exit Sub

        Me.Cursor = Cursors.WaitCursor
        Me.UseWaitCursor = True

        With SearchOrte
            .IsShowVerknuepfungsmodus = True
            If .ShowDialog(_App.System.MainWindow) = System.Windows.Forms.DialogResult.OK Then
                ' Only exactly one selected location is accepted; zero or several leave
                ' NeueGUID_Ort empty and nothing is applied.
                If .Selected_GUIDs_Ort.Count = 1 Then
                    NeueGUID_Ort = .Selected_GUIDs_Ort(0).ToString()
                End If

            End If
        End With

        If NeueGUID_Ort.Trim() <> "" Then
            ' SetGlobalBasisong and SetData both go through Set_GUID_Ort and differ only in its
            ' second argument; SetOrtData copies the location's data without keeping its GUID.
            Select Case SearchOrte.Verknuepfungsmodus
                Case BaseClasses.clsEnums.eVerknuepfungsmodus.SetGlobalBasisong
                    Set_GUID_Ort(NeueGUID_Ort, False, True)
                Case BaseClasses.clsEnums.eVerknuepfungsmodus.SetData
                    Set_GUID_Ort(NeueGUID_Ort, True, True)
                Case BaseClasses.clsEnums.eVerknuepfungsmodus.SetOrtData
                    Set_GUID_Ort_Data(NeueGUID_Ort)
            End Select
        End If

        Me.Cursor = Cursors.Default
        Me.UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Places a new find point and rebuilds location, height, shape, tolerance and grid fields;
    ''' both group and location data must be editable.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double, Optional Toleranz As BaseClasses.clsEnums.eToleranz = BaseClasses.clsEnums.eToleranz.Toleranz20m, Optional RasterLength As Integer = 5)
        Dim Hoehe As Integer
        Dim TK25RasterValue As Integer
        Dim LAEA10RasterValue As Integer
        Dim Sb As New System.Text.StringBuilder

        If Not Me.CanEditGroup Then Exit Sub
        If Not Me.CanEditOrtData Then Exit Sub

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' KeineToleranzWert is resolved from the tolerance combo: a zero value falls back to
        ' Toleranz20m, any other value is converted with CInt into the enum.
        If Toleranz = BaseClasses.clsEnums.eToleranz.KeineToleranzWert AndAlso CDbl(txtToleranz.Value) = 0 Then Toleranz = BaseClasses.clsEnums.eToleranz.Toleranz20m
        If Toleranz = BaseClasses.clsEnums.eToleranz.KeineToleranzWert AndAlso CDbl(txtToleranz.Value) <> 0 Then Toleranz = CInt(txtToleranz.Value)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New BaseClasses.clsFundpunkt
        If _Fundpunkt.X <> xWGS84 OrElse _Fundpunkt.Y <> yWGS84 Then _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)

        ' Later steps use the coordinates as stored on _Fundpunkt, not the raw arguments.
        xWGS84 = _Fundpunkt.X
        yWGS84 = _Fundpunkt.Y

        ' A point at (0,0) counts as no point, so name, height and shape autofill are skipped,
        ' while grid fields are still rebuilt below.
        If xWGS84 <> 0 OrElse yWGS84 <> 0 Then

            ' Name and height are filled automatically only when empty and the matching option is
            ' on, so typed values are never overwritten.
            If txtOrtsbezeichnung.Value.Trim = "" Then
                If Optionen.LocalizationSettings.AutoOrtsbezeichnung Then
                    txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If
            End If

            If txtHoehe.Value.Trim() = "" Then
                If Optionen.LocalizationSettings.AutoHoehe Then
                    ' GetElevation's result is used only when above -1000; lower values leave the
                    ' field empty.
                    Hoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)
                    'hier eine gültige Höhe ermitteln
                    If Hoehe > -1000 Then
                        txtHoehe.Value = CStr(Hoehe)
                    End If
                End If
            End If

            ' ShapeInfoStdField picks the target for the shape text: Merkmal is written straight
            ' into the group record, Region into the combo; each only when still blank and shape
            ' info is available.
            Select Case Optionen.Actions.ShapeInfoStdField
                Case BaseClasses.clsEnums.eShapeInfoStdField.Merkmal
                    If _BeobachtungGroupBasis.Merkmal.Trim() = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo Then
                            _BeobachtungGroupBasis.Merkmal = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                        End If
                    End If
                Case BaseClasses.clsEnums.eShapeInfoStdField.Region
                    If CStr(txtRegion.Value).Trim() = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo Then
                            txtRegion.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                        End If
                    End If
            End Select

        End If

        ' Reformats the coordinate fields and raises FundpunktChanged before the grid fields are
        ' rebuilt.
        RefreshDataFundpunkt(xWGS84, yWGS84)

        Call CheckCombo(txtToleranz, Toleranz)

        ' MTB text is built from raster, quadrant and raster value; for example raster 5432,
        ' quadrant "2" and value 7 give "5432 / 2 / 7", value 0 gives "5432 / 2", a blank quadrant
        ' gives "5432".
        If _Fundpunkt.TK25Raster > 0 Then
            TK25RasterValue = _Fundpunkt.TK25RasterValue(RasterLength)
            If TK25RasterValue > 0 AndAlso _Fundpunkt.TK25Quadrant_Text.Trim() <> "" Then
                txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text & " / " & TK25RasterValue
            ElseIf _Fundpunkt.TK25Quadrant_Text.Trim() <> "" Then
                txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text
            Else
                txtMTB.Value = _Fundpunkt.TK25Raster
            End If
        Else
            txtMTB.Value = ""
        End If

        ' LAEA text is the 10 km cell name, then " / " with the raster value when positive, then "
        ' / " with the 1 km cell name when that code is positive; a non-positive 10 km code
        ' empties the field.
        If _Fundpunkt.LAEA10CellCode > 0 Then
            Sb.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(_Fundpunkt.LAEA10CellCode))
            LAEA10RasterValue = _Fundpunkt.LAEA10RasterValue(RasterLength)
            If LAEA10RasterValue > 0 Then
                Sb.Append(" / " & LAEA10RasterValue.ToString())
            End If
            If _Fundpunkt.LAEA1CellCode > 0 Then
                Sb.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(_Fundpunkt.LAEA1CellCode))
            End If
            txtLAEA.Value = Sb.ToString()
        Else
            txtLAEA.Value = ""
        End If

        RefreshEnabled()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Refreshes only the observer dataset; RefreshCombo_Beobachter re-applies the current value
    ''' afterwards.
    ''' </summary>
    Public Sub ReLoadCombo_Beobachter()
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End Sub
    Public Sub ReLoadCombo_Herkunft()
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
    End Sub

    ''' <summary>
    ''' Re-applies the combo's own current value through CheckCombo so the display matches the
    ''' refreshed dataset.
    ''' </summary>
    Public Sub RefreshCombo_Beobachter()
        Call CheckCombo(txtBeobachter, txtBeobachter.Value)
    End Sub
    Public Sub RefreshCombo_Herkunft()
        Call CheckCombo(txtHerkunft, txtHerkunft.Value)
    End Sub


#Region "Konkrete Datenbeobachtung"

    ''' <summary>
    ''' Opens the correction-element editor modally for the given data GUIDs with an empty
    ''' GUID_KorrekturElement; a Nothing or empty list returns without showing it.
    ''' </summary>
    Private Sub SetKorrekturElemente(GUIDs_Daten As List(Of String))

        If GUIDs_Daten Is Nothing Then Exit Sub
        If GUIDs_Daten.Count = 0 Then Exit Sub

        Using frmKorrekturElement As New frmEditKorrekturElement()
            With frmKorrekturElement
                .Application = _App
                .GUID_KorrekturElement = ""
                .GUIDs_Daten = GUIDs_Daten

                .ShowDialog(Me)
            End With
        End Using

    End Sub

    ''' <summary>
    ''' Lists every tblLiteratur row in a multi-select search showing title, author, year and
    ''' journal, keyed by GUID_Literatur, then stores each picked literature entry as
    ''' Literaturquelle on all given data rows.
    ''' </summary>
    Private Sub AddLiteraturMapping(GUIDs_Daten As List(Of String))

        Dim rs As DataSet
        Dim ListSearch As New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        Dim Edit As BaseClasses.clsBeobachtungenEdit

        Try
            rs = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, Titel AS Titel, Untertitel AS Untertitel, Autor AS Autor, Jahr AS Jahr, Zeitschrift AS Zeitschrift, Verlag AS Verlag, Schlagwort AS Schlagwort, Journal AS Journal, Vermerk AS Vermerk, BandNr AS BandNr, Jahrgang AS Jahrgang, Heft AS Heft, Seiten AS Seiten FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

            Application.NetObjects.Functions.SetStyle_ListSearch(ListSearch, Application)

            With ListSearch
                .Text = "Literaturquelle hinzufügen"
                .HeaderTitle = "Literaturquelle hinzufügen"
                .Datatable = rs.Tables(0)
                .VisibleColumns.Clear()
                .VisibleColumns.Add("Titel")
                .VisibleColumns.Add("Autor")
                .VisibleColumns.Add("Jahr")
                .VisibleColumns.Add("Zeitschrift")
                .MultiSelect = True
                .IndexColumn = "GUID_Literatur"
            End With

            ' Cancel or an empty selection disposes the dataset and leaves without saving; the
            ' Finally block still disposes the list form.
            If ListSearch.ShowDialog(Me) <> DialogResult.OK Then
                If Not rs Is Nothing Then
                    rs.Dispose()
                End If
                rs = Nothing
                Exit Sub
            End If
            If ListSearch.SelectedValues.Count = 0 Then
                If Not rs Is Nothing Then
                    rs.Dispose()
                End If
                rs = Nothing
                Exit Sub
            End If

            Edit = New BaseClasses.clsBeobachtungenEdit(_App)
            With Edit
                .GUID_Daten = GUIDs_Daten

            End With
            ' One SaveData call per selection; blank values are skipped and the rest are
            ' normalised with FormatGUID_Std before saving.
            For Each Item As Object In ListSearch.SelectedValues
                If Item.ToString().Trim() = "" Then Continue For
                Edit.SaveData(BaseClasses.clsEnums.eEditDataField.Literaturquelle, clsGlobalFunctions.FormatGUID_Std(Item.ToString()), BaseClasses.clsBeobachtungenEdit.eSpecialFunctions.None, "", "")
            Next

            If Not rs Is Nothing Then
                rs.Dispose()
            End If

        Finally
            If Not ListSearch Is Nothing Then ListSearch.Dispose()

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Refreshes six datasets one by one, including Koordinatensystem, and unlike RefreshData does
    ''' not clear the combos' DataTables.
    ''' </summary>
    Public Sub ReLoadCombos()
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Koordinatensystem)
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Toleranz)
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Region)
        _App.NetObjects.ComboBoxDatasets.Refresh(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.Biotop)
    End Sub

    ''' <summary>
    ''' Writes a location's values into the Ort fields; the TK25RasterValue and LAEARasterValue
    ''' arguments are used only at (0,0), otherwise they are recomputed from a fresh local
    ''' clsFundpunkt using ID_Toleranz.
    ''' </summary>
    Private Sub RefreshDataOrt(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, TK25Raster As Integer?, TK25Quadrant_Text As String, TK25RasterValue As String,
                              LAEACellCode As Integer?, LAEARasterValue As String,
                               LAEA1CellCode As Integer?,
                               Region As String, Hoehe As Integer?, Biotop As String, Synonyme As String, Nummer As String)

        Dim Sb As New System.Text.StringBuilder
        Dim Fundpunkt As BaseClasses.clsFundpunkt

        ' Called first so the coordinate fields and FundpunktChanged reflect the new point before
        ' the other fields change.
        RefreshDataFundpunkt(xWGS84, yWGS84)
        If xWGS84 <> 0 OrElse yWGS84 <> 0 Then
            Fundpunkt = New BaseClasses.clsFundpunkt
            Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
            TK25RasterValue = Fundpunkt.TK25RasterText(ID_Toleranz)
            LAEARasterValue = Fundpunkt.LAEA10RasterText(ID_Toleranz)
        End If
        txtOrtsbezeichnung.Value = Ortsbezeichnung

        ' Same MTB layout as in Set_Fundpunkt, but the raster value is text and is tested for
        ' blank; a null or non-positive raster empties the field.
        If Not TK25Raster Is Nothing Then
            If TK25Raster > 0 Then
                If TK25RasterValue.Trim() <> "" AndAlso TK25Quadrant_Text.Trim() <> "" Then
                    txtMTB.Value = TK25Raster & " / " & TK25Quadrant_Text & " / " & TK25RasterValue
                ElseIf TK25Quadrant_Text.Trim() <> "" Then
                    txtMTB.Value = TK25Raster & " / " & TK25Quadrant_Text
                Else
                    txtMTB.Value = TK25Raster
                End If
            Else
                txtMTB.Value = ""
            End If
        Else
            txtMTB.Value = ""
        End If

        ' A null or non-positive 10 km code empties the LAEA field; the 1 km name is appended only
        ' when that code is present and positive.
        If Not LAEACellCode Is Nothing Then
            If LAEACellCode > 0 Then
                Sb.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(LAEACellCode))
                If LAEARasterValue.Trim <> "" Then
                    Sb.Append(" / " & LAEARasterValue)
                End If
                If Not LAEA1CellCode Is Nothing Then
                    If LAEA1CellCode > 0 Then
                        Sb.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(LAEA1CellCode))
                    End If
                End If
                txtLAEA.Value = Sb.ToString()
            Else
                txtLAEA.Value = ""
            End If
        Else
            txtLAEA.Value = ""
        End If
        Call CheckCombo(txtToleranz, ID_Toleranz)
        Call CheckCombo(txtRegion, Region)

        If Not Hoehe Is Nothing Then
            txtHoehe.Value = CStr(Hoehe)
        Else
            txtHoehe.Value = ""
        End If

        Call CheckCombo(txtBiotop, Biotop)

        'Synonym und Nummer
        Sb.Clear()
        ' Synonym comes first, then the number when it differs case-insensitively: "Teich" and
        ' "T1" give "Teich / T1", "Teich" and "teich" give "Teich", an empty synonym with "T1"
        ' gives "T1".
        Sb.Append(NZ(Synonyme, "").ToString.Trim)
        If NZ(Nummer, "").ToString.Trim <> "" AndAlso NZ(Nummer, "").ToString.Trim.ToLower <> NZ(Synonyme, "").ToString.Trim.ToLower Then
            If Sb.Length > 0 Then Sb.Append(" / ")
            Sb.Append(NZ(Nummer, "").ToString.Trim)
        End If
        txtSynonymeNummer.Value = Sb.ToString

        RefreshEnabled()

    End Sub

    ''' <summary>
    ''' Shows the point's coordinates in the configured view system and updates the shape-info text
    ''' and the location group caption.
    ''' </summary>
    Public Sub RefreshDataFundpunkt(Optional xWGS84 As Double = 0, Optional yWGS84 As Double = 0)

        Dim EPSGTarget As Integer = GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        Dim Suffix As String = ""
        Dim IsShapeInformation As Boolean

        ' For a Double, "= Nothing" means 0, so a call with (0,0) or no arguments falls back to
        ' the stored _Fundpunkt coordinates when one exists.
        If xWGS84 = Nothing AndAlso yWGS84 = Nothing AndAlso Not _Fundpunkt Is Nothing Then
            xWGS84 = _Fundpunkt.X
            yWGS84 = _Fundpunkt.Y
        End If

        ' The event fires before any formatting, also when _Fundpunkt is Nothing.
        RaiseEvent FundpunktChanged(xWGS84, yWGS84)

        'Shape-Info
        If _Fundpunkt Is Nothing Then
            txtX.Value = ""
            txtY.Value = ""
        Else
            ' Shape info is shown only when the view option is on and ShapeInfo can deliver it.
            IsShapeInformation = Optionen.ViewControlSettingsGroup.IsShapeInformationen
            If IsShapeInformation Then
                IsShapeInformation = _App.ShapeInfo.CanGetShapeInfo
            End If
            If IsShapeInformation Then
                txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, True)
            Else
                txtShapeInfo.Value = ""
            End If
            ' For a non-zero point the view EPSG is used unless it is 4326; if the point is
            ' outside that system's extended WGS84 bounds or projection fails, WGS84 is shown with
            ' the " (WGS84)" suffix. On success the same variables hold the projected values; on
            ' failure they are reset from _Fundpunkt.
            If xWGS84 <> 0 Or yWGS84 <> 0 Then
                If _App.Optionen.ViewSettings.EPSG <> 4326 Then
                    _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)
                    If Not _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(xWGS84, yWGS84) Then
                        EPSGTarget = 4326
                        Suffix = " (WGS84)"
                    Else
                        If Not _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84, _App.Optionen.ViewSettings.EPSG) Then
                            xWGS84 = _Fundpunkt.X
                            yWGS84 = _Fundpunkt.Y
                            EPSGTarget = 4326
                            Suffix = " (WGS84)"
                        Else
                            EPSGTarget = _App.Optionen.ViewSettings.EPSG
                        End If
                    End If
                End If
                grpOrt.Text = "Ort / " & _App.NetObjects.CoordSystems.GetName(EPSGTarget)
                itemX.Text = _App.NetObjects.CoordSystems.GetLabelX(EPSGTarget)
                itemY.Text = _App.NetObjects.CoordSystems.GetLabelY(EPSGTarget)
                ' Codes 4258, 4326, 4178 and 4314 are geographic and shown as degree strings;
                ' other systems show up to 8 decimals with a comma, or whole numbers when the
                ' system has none, e.g. 3512345.678 becomes 3512346.
                Select Case EPSGTarget
                    Case 4258, 4326, 4178, 4314
                        txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, _App.Optionen.ViewSettings.Notation, False, False) & Suffix
                        txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, _App.Optionen.ViewSettings.Notation, True, False) & Suffix
                    Case Else
                        If _App.NetObjects.CoordSystems.HasDecimals(EPSGTarget) Then
                            txtX.Value = Math.Round(xWGS84, 8).ToString().Replace(".", ",")
                            txtY.Value = Math.Round(yWGS84, 8).ToString().Replace(".", ",")
                        Else
                            txtX.Value = CInt(xWGS84)
                            txtY.Value = CInt(yWGS84)
                        End If
                End Select
            Else
                txtX.Value = ""
                txtY.Value = ""
            End If

        End If

    End Sub

#Region "Ort"

    ''' <summary>
    ''' Copies a location's data into the group fields without linking the group to it: _GUID_Ort
    ''' and _Flag_Basisort are cleared before the location's coordinates, grid values, region,
    ''' height, biotope, synonyms and number are shown.
    ''' </summary>
    Public Sub Set_GUID_Ort_Data(GUID_Ort As String)

        Dim Ort As BaseClasses.clsOrt

        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If Not Me.CanEditGroup Then Exit Sub

        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        _GUID_Ort = ""
        _Flag_Basisort = False

        Ort = New BaseClasses.clsOrt(_App, GUID_Ort, False)
        If _Fundpunkt Is Nothing Then _Fundpunkt = New BaseClasses.clsFundpunkt
        If _Fundpunkt.X <> Ort.xWGS84 Or _Fundpunkt.Y <> Ort.yWGS84 Then
            _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, GIS.clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
        End If
        RefreshDataOrt(Ort.Ortsbezeichnung, Ort.xWGS84, Ort.yWGS84, Ort.ID_Toleranz, Ort.Fundpunkt.TK25Raster, Ort.Fundpunkt.TK25Quadrant_Text, Ort.Raster, Ort.LAEACellCode, Ort.LAEARaster, Ort.LAEA1CellCode, Ort.Region, Ort.Hoehe, Ort.Biotop, Ort.Synonyme, Ort.Nummer)

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
End Namespace
