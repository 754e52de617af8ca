' Shows and edits the shared header data of a group observation: date, observer and source combos,
' the find point and its grid references, and the linked location. RefreshData copies the
' _BeobachtungGroupBasis record into the fields, brings _Fundpunkt in line with its WGS84
' coordinates and hands the location values to RefreshDataOrt. RefreshDataOrt in turn calls
' RefreshDataFundpunkt for the coordinate display. Set_Fundpunkt and Set_GUID_Ort_Data take a new
' point or a stored location, update _Fundpunkt first and rebuild the displays from it, while
' SearchOrt picks a location and routes it by link mode. The remaining methods reload combo
' datasets or open dialogs that save correction elements and literature links for a list of record
' GUIDs.
#Region "Imports / Option"

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.OleDb
Imports System.Text

#End Region ' Imports / Option

Partial Public Class Gruppenbeobachtung
    Inherits System.Windows.Forms.UserControl

#Region "Controls"

#End Region ' Controls

#Region "Properties (private)"

#End Region ' Properties (private)

#Region "Public methodes"

    ''' <summary>
    ''' With ReloadCombos True the shared combo datasets are refreshed and six combo fields have
    ''' their DataTable cleared before any value is set. When _BeobachtungGroupBasis is Nothing only
    ''' the cursor reset at the end runs, so the fields keep their previous contents.
    ''' </summary>
    Public Sub RefreshData(Optional ByVal ReloadCombos As Boolean = False)

        Dim SamplingNumber As String = ""
        Dim Synonyme As String = ""

        If ReloadCombos = True Then
            _App.NetObjects.ComboBoxDatasets.Refresh()
            txtBeobachter.DataTable = Nothing
            txtQuelle.DataTable = Nothing
            txtHerkunft.DataTable = Nothing
            txtToleranz.DataTable = Nothing
            txtRegion.DataTable = Nothing
            txtBiotop.DataTable = Nothing
        End If

        If _BeobachtungGroupBasis Is Nothing = False Then

            ' The wait cursor is set only inside this branch, but it is reset after the If so that
            ' both paths end with the default cursor.
            UseWaitCursor = True
            Cursor = Cursors.WaitCursor

            ' A full date shows the time only when hour or minute is non-zero. A value at 14:30
            ' gives the date plus " 14:30", while a value at midnight shows the date alone. The
            ' month field is built without padding, so month 5 gives "5/" followed by the year.
            If _BeobachtungGroupBasis.Datum.HasValue = True Then

                If _BeobachtungGroupBasis.Datum.Value.Hour <> 0 Or _BeobachtungGroupBasis.Datum.Value.Minute <> 0 Then
                    txtDatum.Value = _BeobachtungGroupBasis.Datum.Value.ToString("dd.MM.yyyy") & " " & _BeobachtungGroupBasis.Datum.Value.ToString("HH:mm")
                Else
                    txtDatum.Value = _BeobachtungGroupBasis.Datum.Value.ToString("dd.MM.yyyy")
                End If

                txtMonat.Value = _BeobachtungGroupBasis.Datum.Value.Month & "/" & _BeobachtungGroupBasis.Datum.Value.Year

            Else

                ' Without a full date the month field falls back step by step: month and year give
                ' "M/year", a year alone gives just the year, and otherwise both fields are
                ' emptied. The date field is always emptied in these cases.
                If _BeobachtungGroupBasis.Monat.HasValue = True And _BeobachtungGroupBasis.Jahr.HasValue = True Then
                    txtDatum.Value = ""
                    txtMonat.Value = _BeobachtungGroupBasis.Monat.Value & "/" & _BeobachtungGroupBasis.Jahr.Value
                Else
                    If _BeobachtungGroupBasis.Jahr.HasValue = True Then
                        txtDatum.Value = ""
                        txtMonat.Value = _BeobachtungGroupBasis.Jahr.Value
                    Else
                        txtDatum.Value = ""
                        txtMonat.Value = ""
                    End If
                End If

            End If

            ' Each combo is selected by the key stored on the record. Flag_Service is turned into
            ' the strings "1" or "0" to match the synchronisation combo's keys.
            CheckCombo(txtBeobachter, _BeobachtungGroupBasis.GUID_Beobachter)
            CheckCombo(txtQuelle, _BeobachtungGroupBasis.Quelle)
            CheckCombo(txtHerkunft, _BeobachtungGroupBasis.GUID_Herkunft)
            CheckCombo(txtSyncronisation, IIf(_BeobachtungGroupBasis.Flag_Service, "1", "0"))
            CheckCombo(txtHerausgabe, _BeobachtungGroupBasis.ID_Herausgabegenauigkeit)
            CheckCombo(txtVerwendung, _BeobachtungGroupBasis.ID_Verwendung)
            CheckCombo(txtGenauigkeitDatum, _BeobachtungGroupBasis.ID_GenauigkeitDatum)

            txtWeitereBeobachter.Value = _BeobachtungGroupBasis.Zusatz_WeitereBeobachter

            ' A non-blank list of further observers marks the observer label with "(+)" and shows
            ' the trimmed list as its tooltip. A blank list restores the plain label and clears
            ' the tooltip.
            If _BeobachtungGroupBasis.Zusatz_WeitereBeobachter.Trim <> "" Then
                lblBeobachter.Text = "Beobachter (+)"
                ToolTip.SetToolTip(lblBeobachter, _BeobachtungGroupBasis.Zusatz_WeitereBeobachter.Trim)
            Else
                lblBeobachter.Text = "Beobachter"
                ToolTip.SetToolTip(lblBeobachter, "")
            End If

            ' _Fundpunkt is created on first use and reset only when its coordinates differ from
            ' the record, so an unchanged point keeps its current state.
            If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt

            If _Fundpunkt.X <> _BeobachtungGroupBasis.xWGS84 Or _Fundpunkt.Y <> _BeobachtungGroupBasis.yWGS84 Then
                _Fundpunkt.SetNewFundpunkt(_BeobachtungGroupBasis.xWGS84, _BeobachtungGroupBasis.yWGS84, 4326)
            End If

            _GUID_Ort = _BeobachtungGroupBasis.GUID_Ort
            _Flag_Basisort = _BeobachtungGroupBasis.Flag_Basisort

            ' Synonyms and number are read from tblGeometrie only when the record has a location
            ' GUID and the view option is on. The two DLookups query the same row, and NZ turns a
            ' missing value into "". In every other case both stay empty, which RefreshDataOrt
            ' shows as an empty field.
            If BaseClasses.clsGlobalFunctions.GUID_Empty(_BeobachtungGroupBasis.GUID_Ort) = False AndAlso Optionen.ViewControlSettings.IsSynonymeNummer = True Then
                SamplingNumber = BaseClasses.clsGlobalFunctions.NZ(Application.Database.DLookup("Nummer", "tblGeometrie", "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(_BeobachtungGroupBasis.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
                Synonyme = BaseClasses.clsGlobalFunctions.NZ(Application.Database.DLookup("Synonyme", "tblGeometrie", "GUID_Ort=" & BaseClasses.clsGlobalFunctions.FormatGUID(_BeobachtungGroupBasis.GUID_Ort, _App.Database.OLEDBConnection, ",", True)), "")
            Else
                SamplingNumber = ""
                Synonyme = ""
            End If

            RefreshDataOrt(_BeobachtungGroupBasis.Ortsbezeichnung, _BeobachtungGroupBasis.xWGS84, _BeobachtungGroupBasis.yWGS84, _BeobachtungGroupBasis.ID_Toleranz,
                           _BeobachtungGroupBasis.MTB, _BeobachtungGroupBasis.MTBQ_Text, _BeobachtungGroupBasis.Raster,
                           _BeobachtungGroupBasis.LAEACellCode, _BeobachtungGroupBasis.LAEARaster, _BeobachtungGroupBasis.LAEA1CellCode,
                           _BeobachtungGroupBasis.Region, _BeobachtungGroupBasis.Hoehe,
                           _BeobachtungGroupBasis.Biotop, Synonyme, SamplingNumber)

            ' The lock state is recomputed from the lock list on every refresh, before
            ' RefreshEnabled and RefreshBackColors, which come after it and can use the current
            ' value.
            _IsLocked = False
            If _App.NetObjects.LockItems.Group_Locked(GUID_Group) = True Then
                _IsLocked = True
            End If

            RefreshEnabled()
            RefreshBackColors()

        End If

        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Needs an open connection and edit rights. Only a dialog closed with OK and exactly one
    ''' selected location leads to a change; zero or several selections leave SelectedOrtGUID empty
    ''' and nothing is set.
    ''' </summary>
    Public Sub SearchOrt()

        Dim SelectedOrtGUID As String = ""

        If _App.Database.OLEDBConnection Is Nothing = True Then Exit Sub
        If CanEditGroup = False Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        With SearchOrte
            .IsShowVerknuepfungsmodus = True
            If .ShowDialog(_App.System.MainWindow) = DialogResult.OK Then
                If .Selected_GUIDs_Ort.Count = 1 Then SelectedOrtGUID = .Selected_GUIDs_Ort(0).ToString
            End If
        End With

        If SelectedOrtGUID.Trim <> "" Then
            ' The link mode chosen in the dialog decides the action. Ortszuordnung and Basisort
            ' both link the location and differ only in the second argument. NurWerte copies the
            ' location's values without linking it.
            Select Case SearchOrte.Verknuepfungsmodus
                Case clsEnums.eVerknuepfungsmodus.Ortszuordnung
                    Set_GUID_Ort(SelectedOrtGUID, False, True)
                Case clsEnums.eVerknuepfungsmodus.Basisort
                    Set_GUID_Ort(SelectedOrtGUID, True, True)
                Case clsEnums.eVerknuepfungsmodus.NurWerte
                    Set_GUID_Ort_Data(SelectedOrtGUID)
            End Select
        End If

        Cursor = Cursors.Default
        UseWaitCursor = False

    End Sub

    ''' <summary>
    ''' Sets a new find point and rebuilds the coordinate, MTB and LAEA displays from _Fundpunkt.
    ''' RasterLength is passed to the raster-value getters of _Fundpunkt. Nothing happens without
    ''' rights to edit both the group and the location data.
    ''' </summary>
    Public Sub Set_Fundpunkt(xWGS84 As Double, yWGS84 As Double,
                    Optional ByVal Toleranz As clsEnums.eToleranz = clsEnums.eToleranz.Genau,
                    Optional ByVal RasterLength As Integer = 5)

        Dim TK25RasterValue As Integer
        Dim LAEA10RasterValue As Integer, s As New StringBuilder
        Dim Hoehe As Integer

        If CanEditGroup = False Then Exit Sub
        If CanEditOrtData = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' An unknown tolerance is resolved from the tolerance combo. A combo value of 0 gives
        ' Genau, and any other number is taken as the tolerance, so a value of 3 gives tolerance
        ' 3.
        If Toleranz = clsEnums.eToleranz.unbekannt Then
            If CDbl(txtToleranz.Value) = 0 Then
                Toleranz = clsEnums.eToleranz.Genau
            End If
        End If

        If Toleranz = clsEnums.eToleranz.unbekannt Then If CDbl(txtToleranz.Value) <> 0 Then Toleranz = CInt(txtToleranz.Value)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
        ' The point is reset only when it changes. Reading X and Y back afterwards makes every
        ' later step use the values _Fundpunkt actually holds.
        If _Fundpunkt.X <> xWGS84 OrElse _Fundpunkt.Y <> yWGS84 Then _Fundpunkt.SetNewFundpunkt(xWGS84, yWGS84, 4326)

        xWGS84 = _Fundpunkt.X
        yWGS84 = _Fundpunkt.Y

        ' Automatic lookups run only for a point other than 0/0 and only into empty fields, each
        ' behind its own option. An elevation of -1000 or less is not written, so the height field
        ' stays empty.
        If xWGS84 <> 0 OrElse yWGS84 <> 0 Then

            If (txtOrtsbezeichnung.Value.Trim = "") Then
                If Optionen.LocalizationSettings.AutoOrtsbezeichnung = True Then
                    txtOrtsbezeichnung.Value = _App.NetObjects.Functions.GetNameFromCoords(_App, xWGS84, yWGS84, False)
                End If
            End If

            If (txtHoehe.Value.Trim = "") Then
                If Optionen.LocalizationSettings.AutoHoehe = True Then
                    Hoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(xWGS84, yWGS84)
                    If Hoehe > -1000 Then txtHoehe.Value = Hoehe
                End If
            End If

            ' The shape information goes either into the record's Merkmal or into the region
            ' field, depending on the option. In both cases it is written only when the target is
            ' still empty and the service reports that it can answer.
            Select Case Optionen.Actions.ShapeInfoStdField
                Case clsEnums.eShapeInfoStdField.Merkmal
                    If _BeobachtungGroupBasis.Merkmal.Trim = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo = True Then
                            _BeobachtungGroupBasis.Merkmal = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                        End If
                    End If
                Case clsEnums.eShapeInfoStdField.Region
                    If txtRegion.Value.Trim = "" Then
                        If _App.ShapeInfo.CanGetShapeInfo = True Then
                            txtRegion.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, False)
                        End If
                    End If
            End Select

        End If

        ' The coordinate display is refreshed before the grid texts; the tolerance combo is then
        ' set to the resolved value.
        RefreshDataFundpunkt(xWGS84, yWGS84)

        CheckCombo(txtToleranz, Toleranz)

        ' The MTB text joins sheet, quadrant and raster value with " / ". For example, sheet 5821,
        ' quadrant "2" and raster value 13 give "5821 / 2 / 13". Without a raster value it becomes
        ' "5821 / 2", without a quadrant just "5821", and a sheet of 0 or less empties the field.
        If _Fundpunkt.TK25Raster > 0 Then

            TK25RasterValue = _Fundpunkt.TK25RasterValue(RasterLength)

            If TK25RasterValue > 0 AndAlso _Fundpunkt.TK25Quadrant_Text.Trim <> "" Then
                txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text & " / " & TK25RasterValue
            Else
                If _Fundpunkt.TK25Quadrant_Text.Trim <> "" Then
                    txtMTB.Value = _Fundpunkt.TK25Raster & " / " & _Fundpunkt.TK25Quadrant_Text
                Else
                    txtMTB.Value = _Fundpunkt.TK25Raster
                End If
            End If

        Else
            txtMTB.Value = ""
        End If

        ' The LAEA text starts with the 10 km cell name. A positive raster value and a positive 1
        ' km cell code each add a part joined with " / ", and a cell code of 0 or less empties the
        ' field.
        If _Fundpunkt.LAEA10CellCode > 0 Then

            s.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(_Fundpunkt.LAEA10CellCode))
            LAEA10RasterValue = _Fundpunkt.LAEA10RasterValue(RasterLength)

            If LAEA10RasterValue > 0 Then s.Append(" / " & LAEA10RasterValue.ToString)
            If _Fundpunkt.LAEA1CellCode > 0 Then s.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(_Fundpunkt.LAEA1CellCode))

            txtLAEA.Value = s.ToString

        Else
            txtLAEA.Value = ""
        End If

        RefreshEnabled()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reloads only the observer dataset; RefreshCombo_Beobachter then re-applies the field's
    ''' current value to it.
    ''' </summary>
    Public Sub ReLoadCombo_Beobachter()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
    End Sub

    Public Sub ReLoadCombo_Herkunft()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
    End Sub

    ''' <summary>
    ''' Runs CheckCombo with the value the field already holds, so the selection is matched again
    ''' against the current dataset.
    ''' </summary>
    Public Sub RefreshCombo_Beobachter()
        CheckCombo(txtBeobachter, txtBeobachter.Value)
    End Sub

    Public Sub RefreshCombo_Herkunft()
        CheckCombo(txtHerkunft, txtHerkunft.Value)
    End Sub

#End Region ' Public methodes

#Region "Private methodes"

    ''' <summary>
    ''' Does nothing for a Nothing or empty list. Otherwise it opens the correction element editor
    ''' modally, with an empty element GUID, for all given record GUIDs.
    ''' </summary>
    Private Sub SetKorrekturElemente(GUIDs_Daten As List(Of String))

        Dim f As frmEditKorrekturElement

        If GUIDs_Daten Is Nothing Then Exit Sub
        If GUIDs_Daten.Count = 0 Then Exit Sub

        f = New frmEditKorrekturElement

        With f
            .Application = _App
            .GUID_KorrekturElement = ""
            .GUIDs_Daten = GUIDs_Daten
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Lists every row of tblLiteratur, showing title, author, year and journal, with
    ''' GUID_Literatur as the key and multiple selection allowed.
    ''' </summary>
    Private Sub AddLiteraturMapping(GUIDs_Daten As List(Of String))

        Dim frmSearch As NORNERIO.Standard.Components.Forms.DevEx.frmListSearch
        Dim SearchDS As DataSet
        Dim BeobachtungenEditDaten As clsBeobachtungenEdit

        frmSearch = New NORNERIO.Standard.Components.Forms.DevEx.frmListSearch("", "")
        SearchDS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Literatur AS GUID_Literatur, Titel AS Titel, " &
                                                                       "Untertitel AS Untertitel, Autor AS Autor, Jahr AS Jahr, Zeitschrift AS Zeitschrift, " &
                                                                       "Verlag AS Verlag, Schlagwort AS Schlagwort, Journal AS Journal, Vermerk AS Vermerk, " &
                                                                       "BandNr AS BandNr, Jahrgang AS Jahrgang, Heft AS Heft, Seiten AS Seiten " &
                                                                       "FROM tblLiteratur", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        Application.NetObjects.Functions.SetStyle_ListSearch(frmSearch, Application)

        With frmSearch
            .Text = "Literaturquelle hinzufügen"
            .HeaderTitle = "Literaturquelle hinzufügen"
            .Datatable = SearchDS.Tables(0)
            .VisibleColumns.Clear()
            .VisibleColumns.Add("Titel")
            .VisibleColumns.Add("Autor")
            .VisibleColumns.Add("Jahr")
            .VisibleColumns.Add("Zeitschrift")
            .MultiSelect = True
            .IndexColumn = "GUID_Literatur"
        End With

        ' Cancelling, or confirming with nothing selected, disposes the dataset and the form and
        ' returns before any save.
        If frmSearch.ShowDialog <> Windows.Forms.DialogResult.OK Then
            If Not SearchDS Is Nothing Then SearchDS.Dispose()
            SearchDS = Nothing
            frmSearch.Dispose()
            frmSearch = Nothing
            Exit Sub
        End If

        If frmSearch.SelectedValues.Count = 0 Then
            If Not SearchDS Is Nothing Then SearchDS.Dispose()
            SearchDS = Nothing
            frmSearch.Dispose()
            frmSearch = Nothing
            Exit Sub
        End If

        ' One edit object carries all target record GUIDs, so each SaveData call below applies to
        ' every one of them.
        BeobachtungenEditDaten = New clsBeobachtungenEdit(_App)

        With BeobachtungenEditDaten
            .GUID_Daten = GUIDs_Daten
        End With

        For Each Item As Object In frmSearch.SelectedValues

            Dim Result As Boolean

            ' Blank selections are skipped. Each reference is saved as its own literature link
            ' (tblLiteraturMapping), with the GUID normalised, for all records in GUIDs_Daten.
            If Item.ToString.Trim = "" Then
                Continue For
            Else
                Result = BeobachtungenEditDaten.SaveData(clsEnums.eEditDataField.LiteraturMapping, BaseClasses.clsGlobalFunctions.FormatGUID_Std(Item.ToString), clsBeobachtungenEdit.eSpecialFunctions.None, "", "")
            End If

        Next Item

    End Sub

    ''' <summary>
    ''' Refreshes six datasets: observer, date accuracy, origin, use, release and source. Unlike
    ''' RefreshData with ReloadCombos True, it does not clear any combo's DataTable.
    ''' </summary>
    Public Sub ReLoadCombos()
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Beobachter)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.GenauigkeitDatum)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Verwendung)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herausgabe)
        _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Quelle)
    End Sub

#End Region ' Private methodes

#Region "Private Refresh methodes"

    ''' <summary>
    ''' Fills the location fields from stored values; it is called by RefreshData and by
    ''' Set_GUID_Ort_Data. The MTB and LAEA texts come from the raster texts passed in, not from
    ''' _Fundpunkt, and the coordinates are shown through RefreshDataFundpunkt.
    ''' </summary>
    Private Sub RefreshDataOrt(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer,
                               TK25Raster As Integer?, TK25Quadrant_Text As String, TK25RasterValue As String,
                               LAEACellCode As Integer?, LAEARasterValue As String, LAEA1CellCode As Integer?,
                               Region As String, Hoehe As Integer?,
                               Biotop As String, Synonyme As String, Nummer As String)

        Dim LAEA_Text As StringBuilder = New StringBuilder

        RefreshDataFundpunkt(xWGS84, yWGS84)

        txtOrtsbezeichnung.Value = Ortsbezeichnung

        ' A missing sheet number and a sheet of 0 or less both empty the MTB field. Otherwise the
        ' text is joined the same way as in Set_Fundpunkt: the raster value is added only when the
        ' quadrant text is present too.
        If TK25Raster.HasValue = True Then
            If TK25Raster.Value > 0 Then
                If TK25RasterValue.Trim <> "" AndAlso TK25Quadrant_Text.Trim <> "" Then
                    txtMTB.Value = TK25Raster.Value & " / " & TK25Quadrant_Text & " / " & TK25RasterValue
                Else
                    If TK25Quadrant_Text.Trim <> "" Then
                        txtMTB.Value = TK25Raster.Value & " / " & TK25Quadrant_Text
                    Else
                        txtMTB.Value = TK25Raster.Value
                    End If
                End If
            Else
                txtMTB.Value = ""
            End If
        Else
            txtMTB.Value = ""
        End If

        ' A missing or non-positive 10 km cell code empties the field. A 1 km cell name is added
        ' only for a positive code.
        If LAEACellCode.HasValue = True Then
            If LAEACellCode.Value > 0 Then
                LAEA_Text.Append(_App.NetObjects.GISFunctions.GetLAEA10CellName(LAEACellCode.Value))
                If LAEARasterValue.Trim <> "" Then LAEA_Text.Append(" / " & LAEARasterValue)
                If LAEA1CellCode.HasValue = True Then
                    If LAEA1CellCode.Value > 0 Then
                        LAEA_Text.Append(" / " & _App.NetObjects.GISFunctions.GetLAEA1CellName(LAEA1CellCode.Value))
                    End If
                End If
                txtLAEA.Value = LAEA_Text.ToString
            Else
                txtLAEA.Value = ""
            End If
        Else
            txtLAEA.Value = ""
        End If

        CheckCombo(txtToleranz, ID_Toleranz)
        CheckCombo(txtRegion, Region)

        If Hoehe.HasValue = True Then
            txtHoehe.Value = Hoehe.Value
        Else
            txtHoehe.Value = ""
        End If

        CheckCombo(txtBiotop, Biotop)

        ' The builder is reused for the synonym/number field. The number is added after " / " only
        ' when it is non-blank and differs from the synonyms ignoring case. For example, "A1" with
        ' "a1" gives "A1", "A1" with "17" gives "A1 / 17", and an empty synonym with "17" gives
        ' "17".
        LAEA_Text.Clear()
        LAEA_Text.Append(BaseClasses.clsGlobalFunctions.NZ(Synonyme, "").ToString.Trim)
        If BaseClasses.clsGlobalFunctions.NZ(Nummer, "").ToString.Trim <> "" AndAlso BaseClasses.clsGlobalFunctions.NZ(Nummer, "").ToString.Trim.ToLower <> BaseClasses.clsGlobalFunctions.NZ(Synonyme, "").ToString.Trim.ToLower Then
            If LAEA_Text.Length > 0 Then
                LAEA_Text.Append(" / ")
            End If
            LAEA_Text.Append(BaseClasses.clsGlobalFunctions.NZ(Nummer, "").ToString.Trim)
        End If
        txtSynonymeNummer.Value = LAEA_Text.ToString

        RefreshEnabled()

    End Sub

    ''' <summary>
    ''' Shows the find point in the view's coordinate system. When both arguments are 0 the point of
    ''' _Fundpunkt is used, and when _Fundpunkt is Nothing both coordinate fields are emptied.
    ''' </summary>
    Public Sub RefreshDataFundpunkt(Optional ByVal xWGS84 As Double = 0, Optional ByVal yWGS84 As Double = 0)

        Dim EPSG As Integer = 4326
        Dim s As String = ""

        Dim ShapeInfo_RefreshOK As Boolean

        If _Fundpunkt Is Nothing Then

            txtX.Value = ""
            txtY.Value = ""

        Else

            ' The shape information is read from this WGS84 point before any projection below
            ' replaces the values.
            If xWGS84 = 0 And yWGS84 = 0 Then
                xWGS84 = _Fundpunkt.X
                yWGS84 = _Fundpunkt.Y
            End If

            ' Shape info is queried with the WGS84 point, before the display projection below
            ' changes it, only when the option is on and the service reports that it can answer.
            ' Otherwise the field is cleared.
            ShapeInfo_RefreshOK = Optionen.ViewControlSettingsGroup.IsShapeInformationen
            If ShapeInfo_RefreshOK = True Then ShapeInfo_RefreshOK = _App.ShapeInfo.CanGetShapeInfo

            If ShapeInfo_RefreshOK = True Then
                txtShapeInfo.Value = _App.ShapeInfo.GetShapeInfo(xWGS84, yWGS84, True)
            Else
                txtShapeInfo.Value = ""
            End If

            If xWGS84 <> 0 Or yWGS84 <> 0 Then

                ' Projection is tried only when the view system is not 4326. A point outside the
                ' system's extended WGS84 bounds stays in WGS84 with the " (WGS84)" suffix. A
                ' failed projection does the same and reloads X and Y from _Fundpunkt.
                If _App.Optionen.ViewSettings.EPSG <> 4326 Then

                    _App.NetObjects.CoordSys.FromEPSG(_App.Optionen.ViewSettings.EPSG)

                    If Not _App.NetObjects.CoordSys.IsInBoundsExtendedWGS84(xWGS84, yWGS84) Then

                        EPSG = 4326
                        s = " (WGS84)"

                    Else

                        If _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, _App.Optionen.ViewSettings.EPSG) = False Then
                            xWGS84 = _Fundpunkt.X
                            yWGS84 = _Fundpunkt.Y
                            EPSG = 4326
                            s = " (WGS84)"
                        Else
                            EPSG = _App.Optionen.ViewSettings.EPSG
                        End If

                    End If

                End If

                ' The heading and axis labels follow the system that is actually displayed, so the
                ' WGS84 fallback also shows WGS84 labels.
                HeaderOrt.ValuesPrimary.Heading = "Ort / " & _App.NetObjects.CoordSystems.GetName(EPSG)
                lblX.Text = _App.NetObjects.CoordSystems.GetLabelX(EPSG)
                lblY.Text = _App.NetObjects.CoordSystems.GetLabelY(EPSG)

                ' The geographic systems 4258, 4178, 4314 and 4326 are shown as degree strings in
                ' the chosen notation, with the WGS84 suffix when it applies.
                Select Case EPSG

                    Case 4258, 4178, 4314, 4326
                        txtX.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(xWGS84, _App.Optionen.ViewSettings.Notation, False, False) & s
                        txtY.Value = _App.NetObjects.GISFunctions.Dezimalgrad2GradString_Ex(yWGS84, _App.Optionen.ViewSettings.Notation, True, False) & s
                        Exit Sub
                    Case Else

                        ' Other systems are shown rounded to 8 decimals with a comma as the
                        ' separator, or as whole numbers via CInt. CInt rounds .5 to even, so 2.5
                        ' gives 2.
                        If _App.NetObjects.CoordSystems.HasDecimals(EPSG) = True Then
                            txtX.Value = Math.Round(xWGS84, 8).ToString.Replace(".", ",")
                            txtY.Value = Math.Round(yWGS84, 8).ToString.Replace(".", ",")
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

#End Region ' Private Refresh methodes

#Region "Private Set GUID_Ort"

    ''' <summary>
    ''' Copies a stored location's values without linking it: _GUID_Ort and _Flag_Basisort are
    ''' cleared first. Nothing happens without a record or edit rights. Synonyms and number are
    ''' passed to RefreshDataOrt as the location holds them, without the option check that
    ''' RefreshData applies.
    ''' </summary>
    Public Sub Set_GUID_Ort_Data(GUID_Ort As String)

        Dim Ort As clsOrt

        If _BeobachtungGroupBasis Is Nothing Then Exit Sub
        If CanEditGroup = False Then Exit Sub

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor

        _GUID_Ort = ""
        _Flag_Basisort = False

        Ort = New clsOrt(_App, GUID_Ort, False)

        If _Fundpunkt Is Nothing Then _Fundpunkt = New clsFundpunkt
        ' _Fundpunkt is reset to the location's point only when it differs, before RefreshDataOrt
        ' reads it for the coordinate display.
        If _Fundpunkt.X <> Ort.xWGS84 Or _Fundpunkt.Y <> Ort.yWGS84 Then _Fundpunkt.SetNewFundpunkt(Ort.xWGS84, Ort.yWGS84, 4326)

        RefreshDataOrt(Ort.Ortsbezeichnung, Ort.xWGS84, Ort.yWGS84, Ort.ID_Toleranz, Ort.Fundpunkt.TK25Raster, Ort.Fundpunkt.TK25Quadrant_Text, Ort.Raster,
                                    Ort.LAEACellCode, Ort.LAEARaster, Ort.LAEA1CellCode, Ort.Region, Ort.Hoehe, Ort.Biotop, Ort.Synonyme, Ort.Nummer)

        UseWaitCursor = False
        Cursor = Cursors.Default

    End Sub

#End Region ' Private set GUID_Ort

End Class
