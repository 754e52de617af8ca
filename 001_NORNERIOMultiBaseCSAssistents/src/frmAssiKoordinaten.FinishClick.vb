' Handles the finish step of a coordinate-entry wizard. Depending on which input mode is checked
' in ButtonLeiste, it reads projected coordinates, geographic degrees, a TK25 sheet, a LAEA cell
' or an element of a user-loaded raster file. It turns that input into a clsFundpunkt and copies
' the point's WGS84 position and its TK25 sheet and quadrant into form fields. The raster objects
' _RasterTK25, _RasterLAEA and _RasterUser are shared between the finish handler and the button
' handlers that fill the pick lists, and each is created on first use. The user raster must be
' loaded through FillUserRasterData, from the file picker or a saved registry path, before that
' mode can finish. Small ValueChanged handlers tick the option button of whichever input was
' edited last, and that choice decides the branch the finish handler takes.
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses

Partial Public Class frmAssiKoordinaten
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Path of the user raster file. While it is empty, FillUserRasterData takes the path from the
    ''' registry.
    ''' </summary>
    Dim _UserRasterFile As String = ""
    ''' <summary>
    ''' WGS84 X and Y of the resolved point. They are reset to 0 at the start of every finish
    ''' attempt and are set only when a branch succeeds.
    ''' </summary>
    Dim _xWGS84 As Double = 0
    Dim _yWGS84 As Double = 0
    ''' <summary>
    ''' Raster subdivision as text: the quadrant or raster number that was entered, the value read
    ''' back from the minute-grid point, or "0" when no subdivision is chosen.
    ''' </summary>
    Dim _Raster As String = ""
    ''' <summary>
    ''' Which input mode produced the result. It starts as Cancel and is set back to Cancel when the
    ''' finish handler fails with an exception.
    ''' </summary>
    Dim _Result As Result_frmAssiKoordinaten = Result_frmAssiKoordinaten.Cancel
    ''' <summary>
    ''' Guards the two quadrant/raster sync handlers. Nothing in this class sets it to True.
    ''' </summary>
    Dim _IsLoading As Boolean = False


    ''' <summary>
    ''' Each failed check shows a message and leaves with Exit Sub, so the dialog stays open for
    ''' correction. Only a completed branch reaches the registry save and closes with OK. Any
    ''' exception, for example CInt on a non-numeric sheet number, lands in the Catch and closes the
    ''' dialog as Cancel. If none of the five modes is checked, the dialog still closes with OK and
    ''' _Result keeps its previous value.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControlPage1.FinishClick
        Dim reg As New NORNERIO.Standard.BaseClasses.clsRegistry
        Dim _Fundpunkt As New clsFundpunkt
        Dim _CoordSystem As New NORNERIO.Standard.GIS.clsCoordinateSystem

        Try

            ' Outputs are cleared first, so values from an earlier attempt are not left behind
            ' when this attempt is rejected.
            _xWGS84 = 0
            _yWGS84 = 0
            _Raster = ""

            _MTB = 0
            _MTBQ = 0

            If ButtonLeiste.ItemChecked("Koordinaten") = True Then
                _Result = Result_frmAssiKoordinaten.Koordinaten
                ' The dot is replaced by a comma before both the numeric test and the conversion.
                ' Under a comma-decimal culture, 3512.5 and 3512,5 are therefore read as the same
                ' number.
                If IsNumeric(Me.txtRechtswert.Value.Replace(".", ",")) _
                    And IsNumeric(Me.txtHochwert.Value.Replace(".", ",")) Then

                    _CoordSystem.EPSG = Me.cboEPSG1.EPSG
                    ' The bounds test runs in the chosen reference system before any point is
                    ' built, so an out-of-range pair gets the same message as a pair the point
                    ' cannot be built from.
                    If _CoordSystem.IsInBoundsExtended(New NetTopologySuite.Geometries.Coordinate(CDbl(Me.txtRechtswert.Value.Replace(".", ",")), CDbl(Me.txtHochwert.Value.Replace(".", ","))), _CoordSystem.PROJ4String) = False Then
                        MsgBox("Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub

                    Else
                        ' The point is built in the system chosen in cboEPSG1. HasCoordinates then
                        ' shows whether that produced a usable position.
                        _Fundpunkt.SetNewFundpunkt(CDbl(Me.txtRechtswert.Value.Replace(".", ",")), CDbl(Me.txtHochwert.Value.Replace(".", ",")), Me.cboEPSG1.EPSG)
                        If _Fundpunkt.HasCoordinates = True Then
                            ' X and Y are taken as the WGS84 result. Sheet and quadrant come from
                            ' the resolved point, not from the input.
                            _xWGS84 = _Fundpunkt.X
                            _yWGS84 = _Fundpunkt.Y
                            _MTB = _Fundpunkt.TK25Raster
                            _MTBQ = _Fundpunkt.TK25Quadrant
                        Else
                            MsgBox("Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.", MsgBoxStyle.Exclamation, cApplicationName)
                            Exit Sub
                        End If
                    End If

                Else
                    MsgBox("Bitte geben Sie gültige Koordinaten an.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If


            ElseIf ButtonLeiste.ItemChecked("Geographische Koordinaten") = True Then

                _Result = Result_frmAssiKoordinaten.GeoGrKoordinaten

                Dim Breite1 As Double = Me.Breite

                ' Breite and Laenge report -9999 when the degree entry cannot be used. Each is
                ' checked on its own, so the message names the axis that is missing.
                If Breite1 = -9999 Then
                    MessageBox.Show("Bitte geben Sie einen gültigen Wert für die Gradangabe der geographischen Breite an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim Laenge1 As Double = Me.Laenge

                If Laenge1 = -9999 Then
                    MessageBox.Show("Bitte geben Sie einen gültigen Wert für die Gradangabe der geographischen Länge an.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Longitude goes first as x and latitude second as y, in the system chosen in
                ' cboEPSG2.
                _Fundpunkt.SetNewFundpunkt(Laenge1, Breite1, Me.cboEPSG2.EPSG)

                If _Fundpunkt.HasCoordinates = True Then
                    _xWGS84 = _Fundpunkt.X
                    _yWGS84 = _Fundpunkt.Y
                    _MTB = _Fundpunkt.TK25Raster
                    _MTBQ = _Fundpunkt.TK25Quadrant
                Else
                    MsgBox("Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

            ElseIf ButtonLeiste.ItemChecked("TK25 Raster") = True Then

                _Result = Result_frmAssiKoordinaten.Raster

                Dim _MTBNr As Integer = 0

                ' A sheet number must have exactly four characters, and the only shorter value
                ' accepted is the literal "916". This matches the pick list, which shows values
                ' under four characters with a leading zero but stores them without it. A
                ' four-character non-numeric entry passes this check and then fails in CInt, which
                ' ends in the Catch.
                If Me.txtTK25MTB.Value.Length > 0 Then
                    If Me.txtTK25MTB.Value.Length <> 4 Then
                        If Me.txtTK25MTB.Value = "916" Then
                            _MTBNr = CInt(Me.txtTK25MTB.Value)
                        Else
                            MsgBox("Bitte prüfen Sie die Messtischblattangabe." & vbNewLine & vbNewLine & "Messtischblattangaben müssen genau 4 Stellen aufweisen.", MsgBoxStyle.Exclamation, cApplicationName)
                            Exit Sub
                        End If
                    Else
                        _MTBNr = CInt(Me.txtTK25MTB.Value)
                    End If

                Else
                    MsgBox("Bitte geben Sie das Messtischblatt an.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                ' The sub-options are tested in a fixed order: minute grid, quadrant, raster
                ' value, and otherwise the whole sheet with raster 0.
                If Me.optTK25RasterMinutenraster.Checked = True Then

                    Dim _Minutenraster As Integer = 0
                    ' A blank or non-numeric entry leaves 0, which is then rejected, so 0 can
                    ' never be chosen as a grid or quadrant value.
                    If IsNumeric(Me.cboTK25MinutenRaster.Value) Then
                        _Minutenraster = CInt(Me.cboTK25MinutenRaster.Value)
                    End If

                    If _Minutenraster = 0 Then
                        MsgBox("Bitte geben Sie einen Wert für das Minutenraster an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    Dim _Quadrant As Integer = 0
                    If IsNumeric(Me.cboTK25MinutenrasterMTBQ.Value) Then
                        _Quadrant = CInt(Me.cboTK25MinutenrasterMTBQ.Value)
                    End If

                    If _Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten für das Minutenraster an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    ' The TK25 raster is built once and reused by later attempts and by the sheet
                    ' pick list. If GetRaster returns Nothing for the sheet, the following call
                    ' fails and the dialog closes as Cancel.
                    If _RasterTK25 Is Nothing Then _RasterTK25 = New clsRaster(clsRaster.eRasterType.Germany_TK_25, 0, 0, 0, 0)

                    Dim Blatt As clsRasterItem = _RasterTK25.GetRaster(CInt(Me.txtTK25MTB.Value))

                    Dim _Minutenfeld As NetTopologySuite.Geometries.Polygon = Blatt.ChildPolygonMinutenfeld(_Quadrant, _Minutenraster, Me.cboTK25MinutenRasterModus.Value)
                    ' The minute-field centroid is passed as EPSG 4258. The raster value kept
                    ' afterwards is read back from the resulting point rather than taken from the
                    ' input, at the finest depth the raster field takes.
                    _Fundpunkt.SetNewFundpunkt(_Minutenfeld.Centroid.X, _Minutenfeld.Centroid.Y, 4258)
                    _Raster = CStr(_Fundpunkt.TK25RasterValue(Me.txtTK25Raster.MaxLength))

                ElseIf optTK25RasterQuadrant.Checked = True Then

                    Dim _Quadrant As Integer = 0
                    If IsNumeric(Me.cboTK25MTBQ.Value) Then
                        _Quadrant = CInt(Me.cboTK25MTBQ.Value)
                    End If

                    If _Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    ' _Raster keeps the quadrant as entered, and the point is placed from the
                    ' sheet and quadrant together.
                    _Raster = CStr(_Quadrant)
                    _Fundpunkt.SetNewFundpunktTK25(_MTBNr, _Quadrant)

                ElseIf optTK25RasterRaster.Checked = True Then

                    Dim _Quadrant As Integer = 0
                    ' Unlike the quadrant, a raster value of 0 is accepted here. That gives the
                    ' same call as the whole-sheet case below.
                    If IsNumeric(Me.txtTK25Raster.Value) Then
                        _Quadrant = CInt(Me.txtTK25Raster.Value)
                    Else
                        MsgBox("Bitte geben Sie einen Rasterwert an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    _Raster = CStr(_Quadrant)
                    _Fundpunkt.SetNewFundpunktTK25(_MTBNr, _Quadrant)

                Else
                    _Raster = CStr(0)
                    _Fundpunkt.SetNewFundpunktTK25(_MTBNr, 0)
                End If

                If _Fundpunkt.HasCoordinates = True Then
                    _xWGS84 = _Fundpunkt.X
                    _yWGS84 = _Fundpunkt.Y
                    _MTB = _Fundpunkt.TK25Raster
                    _MTBQ = _Fundpunkt.TK25Quadrant
                    ' _Raster is filled from the resolved quadrant only when it is still empty; a
                    ' resolved quadrant of 0 leaves it empty.
                    If _Raster = "" And _MTBQ > 0 Then _Raster = CStr(_MTBQ)
                Else
                    MsgBox("Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Rasterwerte.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

            ElseIf ButtonLeiste.ItemChecked("LAEA Raster") = True Then

                _Result = Result_frmAssiKoordinaten.Raster

                Dim _LAEAValue As Integer

                If Me.txtLAEAValue.Value.Length > 0 Then
                    ' An LAEA value must have exactly eight characters. It is then looked up as an
                    ' integer key, and an unknown key returns Nothing and shows a message.
                    If Me.txtLAEAValue.Value.Length <> 8 Then
                        MsgBox("Bitte prüfen Sie die Angabe für das LAEA Raster." & vbNewLine & vbNewLine & "LAEA Raster Angaben müssen genau 8 Stellen aufweisen.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    Else
                        _LAEAValue = CInt(Me.txtLAEAValue.Value)
                    End If
                Else
                    MsgBox("Bitte geben Sie das LAEA Raster an.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                Dim RasterItem As clsRasterItem
                ' Built on first use and shared with the LAEA pick list, like the TK25 raster.
                If _RasterLAEA Is Nothing Then _RasterLAEA = New clsRaster(clsRaster.eRasterType.Germany_ETRS_LAEA_10_WGS84, 0, 0, 0, 0)

                RasterItem = _RasterLAEA.GetRasterItemByValue(_LAEAValue)

                If RasterItem Is Nothing Then
                    MsgBox("Bitte prüfen Sie die Angabe für das LAEA Raster.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                Dim Coord As NetTopologySuite.Geometries.Coordinate
                Dim Quadrant As Integer = 0

                If Me.optLAEARasterQuadrant.Checked = True Then

                    If IsNumeric(Me.cboLAEAQuadrant.Value) Then
                        Quadrant = CInt(Me.cboLAEAQuadrant.Value)
                    End If

                    If Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    _Raster = CStr(Quadrant)

                    ' The centre comes back as WGS84 longitude and latitude in the given PROJ
                    ' string, which is why the point is built with code 4326 further down.
                    Coord = RasterItem.GetRasterCenter(Quadrant, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                ElseIf Me.optLAEARasterRaster.Checked = True Then

                    ' The quadrant list and the free raster field feed the same GetRasterCenter
                    ' call; they differ only in where the number is read from.
                    If IsNumeric(Me.txtLAEARaster.Value) Then
                        Quadrant = CInt(Me.txtLAEARaster.Value)
                    End If

                    If Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    _Raster = CStr(Quadrant)
                    Coord = RasterItem.GetRasterCenter(Quadrant, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                Else

                    _Raster = CStr(0)
                    Coord = RasterItem.GetRasterCenter(0, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                End If

                ' A missing centre is reported with the same message as a point that could not be
                ' resolved.
                If Coord IsNot Nothing Then

                    _Fundpunkt.SetNewFundpunkt(Coord.X, Coord.Y, 4326)

                    If _Fundpunkt.HasCoordinates = True Then
                        _xWGS84 = _Fundpunkt.X
                        _yWGS84 = _Fundpunkt.Y
                        _MTB = _Fundpunkt.TK25Raster
                        _MTBQ = _Fundpunkt.TK25Quadrant
                        If _Raster = "" And _MTBQ > 0 Then _Raster = CStr(_MTBQ)

                    Else
                        MsgBox("Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Rasterwerte.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                Else
                    MsgBox("Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Rasterwerte.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If


            ElseIf ButtonLeiste.ItemChecked("Benutzerdefiniertes Raster") = True Then

                ' This mode needs a raster already loaded by FillUserRasterData. The check comes
                ' before _Result is set, so leaving here keeps the earlier result.
                If _RasterUser Is Nothing Then
                    MsgBox("Es ist kein Raster geladen." & vbNewLine & vbNewLine &
                           "Bitte laden Sie zunächst eine MultiBaseCS Regionsdaten Datei.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                _Result = Result_frmAssiKoordinaten.Raster

                Dim RasterItem As clsRasterItem
                Dim Coord As NetTopologySuite.Geometries.Coordinate
                Dim Quadrant As Integer = 0

                Dim _UserValue As Integer

                If Me.txtUserRasterValue.Value.Length > 0 Then
                    ' CInt runs without a numeric test, so a non-numeric entry ends in the Catch.
                    ' A value of 0 is treated the same as no selection.
                    _UserValue = CInt(Me.txtUserRasterValue.Value)
                    If _UserValue = 0 Then
                        MsgBox("Bitte wählen Sie ein Raster Element aus.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If
                Else
                    MsgBox("Bitte wählen Sie ein Raster Element aus.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                ' Lookup, quadrant handling and centre calculation below match the LAEA branch,
                ' but use the loaded user raster.
                RasterItem = _RasterUser.GetRasterItemByValue(_UserValue)

                If RasterItem Is Nothing Then
                    MsgBox("Bitte prüfen Sie die Angabe für das Raster Element.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If

                If Me.optUserRasterQuadrant.Checked = True Then

                    If IsNumeric(Me.cboUserRasterQuadrant.Value) Then
                        Quadrant = CInt(Me.cboUserRasterQuadrant.Value)
                    End If

                    If Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    _Raster = CStr(Quadrant)
                    Coord = RasterItem.GetRasterCenter(Quadrant, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                ElseIf Me.optUserRasterRaster.Checked = True Then

                    If IsNumeric(Me.txtUserRasterRaster.Value) Then
                        Quadrant = CInt(Me.txtUserRasterRaster.Value)
                    End If

                    If Quadrant = 0 Then
                        MsgBox("Bitte geben Sie den Quadranten an.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                    _Raster = CStr(Quadrant)
                    Coord = RasterItem.GetRasterCenter(Quadrant, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                Else

                    _Raster = CStr(0)
                    Coord = RasterItem.GetRasterCenter(0, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

                End If

                If Coord IsNot Nothing Then

                    _Fundpunkt.SetNewFundpunkt(Coord.X, Coord.Y, 4326)

                    If _Fundpunkt.HasCoordinates = True Then
                        _xWGS84 = _Fundpunkt.X
                        _yWGS84 = _Fundpunkt.Y
                        _MTB = _Fundpunkt.TK25Raster
                        _MTBQ = _Fundpunkt.TK25Quadrant
                        If _Raster = "" And _MTBQ > 0 Then _Raster = CStr(_MTBQ)

                    Else
                        MsgBox("Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Rasterwerte.", MsgBoxStyle.Exclamation, cApplicationName)
                        Exit Sub
                    End If

                Else
                    MsgBox("Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. Bitte prüfen Sie die eingegebenen Rasterwerte.", MsgBoxStyle.Exclamation, cApplicationName)
                    Exit Sub
                End If


            End If

            ' Both EPSG choices are saved only after a branch succeeds, so rejected or failed
            ' attempts leave the stored settings unchanged.
            reg.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG1", Me.cboEPSG1.EPSG)
            reg.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG2", Me.cboEPSG2.EPSG)

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            _Result = Result_frmAssiKoordinaten.Cancel
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Rejects a typed value that is not an entry of the list by setting Cancel. It has no Handles
    ''' clause here.
    ''' </summary>
    Private Sub cboMTBQ_ItemNotInList(ByRef Cancel As Boolean)
        MsgBox("Bitte wählen Sie ein Element der Liste.", MsgBoxStyle.Exclamation, cApplicationName)
        Cancel = True
    End Sub
    ''' <summary>
    ''' Keeps the quadrant and the free raster value exclusive: a nonzero numeric quadrant clears
    ''' the raster text. AndAlso lets CDbl run only after IsNumeric has passed, and a quadrant of
    ''' "0" leaves the raster text as it is.
    ''' </summary>
    Private Sub cboMTBQ_ValueChanged()
        If _IsLoading = True Then Exit Sub
        If IsNumeric(Me.cboTK25MTBQ.Value) AndAlso (Me.txtTK25Raster.Value <> "" And CDbl(cboTK25MTBQ.Value) <> 0) Then
            Me.txtTK25Raster.Value = ""
        End If
    End Sub
    ''' <summary>
    ''' Counterpart of the handler above: entering a raster value sets the quadrant list back to
    ''' "0".
    ''' </summary>
    Private Sub txtRaster_ValueChanged() Handles txtRaster.ValueChanged
        If _IsLoading = True Then Exit Sub
        If Me.txtTK25Raster.Value <> "" Then
            Me.cboTK25MTBQ.Value = CStr(0)
        End If
    End Sub
    ''' <summary>
    ''' Any change of the projected coordinate system redraws the form through RefreshForm.
    ''' </summary>
    Private Sub cboEPSG1_EPSGChanged() Handles cboEPSG1.EPSGChanged
        RefreshForm()
    End Sub
    ''' <summary>
    ''' On each showing, FillData runs before RefreshForm.
    ''' </summary>
    Private Sub frmAssiKoordinaten_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        FillData()
        RefreshForm()
    End Sub
    ''' <summary>
    ''' Fills the sheet pick list on demand, skipping items without a value or name. Values shorter
    ''' than four characters get a leading zero only in the display text, so 916 is shown as "0916 -
    ''' …" while the stored value stays 916. The typed value is kept and written back after the
    ''' switch to numeric, list-checked mode. If anything fails, the field falls back to plain text
    ''' without list checking.
    ''' </summary>
    Private Sub txtTK25MTB_ButtonClick() Handles txtTK25MTB.ButtonClick

        Try
            Dim Blatt As clsRasterItem
            Dim MTB As String = Me.txtTK25MTB.Value
            Dim i As Integer

            Me.Cursor = Cursors.WaitCursor

            If _RasterTK25 Is Nothing Then _RasterTK25 = New clsRaster(clsRaster.eRasterType.Germany_TK_25, 0, 0, 0, 0)
            For i = 0 To _RasterTK25.NumRaster - 1
                Blatt = _RasterTK25.GetRasterByID(i)
                If Blatt.Value <> "" And Blatt.Name <> "" Then
                    If Blatt.Value.Length < 4 Then
                        Me.txtTK25MTB.AddItem(Blatt.Value, "0" & Blatt.Value & " - " & Blatt.Name)
                    Else
                        Me.txtTK25MTB.AddItem(Blatt.Value, Blatt.Value & " - " & Blatt.Name)
                    End If

                End If
            Next
            Me.txtTK25MTB.Type = Standard.Controls.EingabeStyle.eType.Numeric
            Me.txtTK25MTB.IsCheckForListItems = True
            Me.txtTK25MTB.Value = MTB
        Catch ex As Exception
            Me.txtTK25MTB.Type = Standard.Controls.EingabeStyle.eType.Textbox
            Me.txtTK25MTB.IsCheckForListItems = False
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for the LAEA pick list, but without zero padding and without writing the typed
    ''' value back.
    ''' </summary>
    Private Sub txtLAEAValue_ButtonClick() Handles txtLAEAValue.ButtonClick

        Try
            Dim Blatt As clsRasterItem
            Dim i As Integer
            Me.Cursor = Cursors.WaitCursor

            If _RasterLAEA Is Nothing Then _RasterLAEA = New clsRaster(clsRaster.eRasterType.Germany_ETRS_LAEA_10_WGS84, 0, 0, 0, 0)
            For i = 0 To _RasterLAEA.NumRaster - 1
                Blatt = _RasterLAEA.GetRasterByID(i)
                If Blatt.Value <> "" And Blatt.Name <> "" Then
                    Me.txtLAEAValue.AddItem(Blatt.Value, Blatt.Value & " - " & Blatt.Name)
                End If
            Next
            Me.txtLAEAValue.Type = Standard.Controls.EingabeStyle.eType.Numeric
            Me.txtLAEAValue.IsCheckForListItems = True
        Catch ex As Exception
            Me.txtLAEAValue.Type = Standard.Controls.EingabeStyle.eType.Textbox
            Me.txtLAEAValue.IsCheckForListItems = False
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Loads the user raster file and fills the element list. A file that is already loaded is kept
    ''' without reloading, while a different path drops the old raster first. If the new file is
    ''' then missing, no raster remains and the finish handler asks for one. Errors are swallowed,
    ''' and the Finally always restores the cursor.
    ''' </summary>
    Private Sub FillUserRasterData()

        Try

            Dim Blatt As clsRasterItem
            Dim i As Integer
            Dim reg As New NORNERIO.Standard.BaseClasses.clsRegistry

            If _UserRasterFile = "" Then
                _UserRasterFile = reg.Get34uFormSetting(cApplicationName, cRegistryName, "UserRasterFile", "")
            End If

            If Not _RasterUser Is Nothing Then
                If _RasterUser.DataFilePath = _UserRasterFile Then
                    Exit Sub
                Else
                    _RasterUser = Nothing
                End If
            End If

            ' When the file does not exist, the path box is cleared and nothing is loaded.
            If Not System.IO.File.Exists(_UserRasterFile) Then Me.txtUserRasterFile.Text = "" : Exit Sub

            ' The old entries are removed only once a file is known to exist, so items from two
            ' files are never listed together.
            Me.txtUserRasterValue.Clear()
            Me.Cursor = Cursors.WaitCursor

            _RasterUser = New clsRaster(_UserRasterFile)
            For i = 0 To _RasterUser.NumRaster - 1
                Blatt = _RasterUser.GetRasterByID(i)
                If Blatt.Value <> "" And Blatt.Name <> "" Then
                    Me.txtUserRasterValue.AddItem(Blatt.Value, Blatt.Value & " - " & Blatt.Name)
                End If
            Next

            Me.txtUserRasterValue.IsCheckForListItems = True
            Me.txtUserRasterFile.Value = _UserRasterFile

        Catch ex As Exception
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Opens the file dialog in the folder of the last saved raster file. On OK the path goes to
    ''' the registry and to _UserRasterFile before FillUserRasterData runs, so that method skips its
    ''' registry lookup and loads the chosen file. An Exit Sub inside Using still disposes the
    ''' dialog.
    ''' </summary>
    Private Sub txtUserRasterFile_ButtonClick() Handles txtUserRasterFile.ButtonClick

        Dim reg As New NORNERIO.Standard.BaseClasses.clsRegistry
        Using openFD As New OpenFileDialog

        Dim sPath As String = ""
        With openFD
            .Filter = "MultiBaseCS Regionsdaten Datei|*.mbregdat"
            .FilterIndex = 1

            sPath = reg.Get34uFormSetting(cApplicationName, cRegistryName, "UserRasterFile", "")
            If sPath <> "" Then
                Dim fFile As New System.IO.FileInfo(sPath)
                sPath = fFile.DirectoryName
            End If

            .InitialDirectory = sPath

            .Title = "Benutzerdefiniertes Raster laden"
            .DefaultExt = "*.mbregdat"

            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            sPath = .FileName

            If sPath = "" Then Exit Sub

            reg.Save34uFormSetting(cApplicationName, cRegistryName, "UserRasterFile", sPath)
            _UserRasterFile = sPath
            FillUserRasterData()

        End With
        End Using

    End Sub
    ''' <summary>
    ''' Editing an input ticks its own option button, so the finish handler reads whatever was
    ''' changed last. The same pattern follows for the minute grid, LAEA and user raster fields.
    ''' </summary>
    Private Sub cboTK25MTBQ_ValueChanged() Handles cboTK25MTBQ.ValueChanged
        optTK25RasterQuadrant.Checked = True
    End Sub
    Private Sub txtTK25Raster_ValueChanged() Handles txtTK25Raster.ValueChanged
        optTK25RasterRaster.Checked = True
    End Sub
    ''' <summary>
    ''' All three minute-grid inputs select one option, because the finish handler reads grid, mode
    ''' and quadrant together.
    ''' </summary>
    Private Sub cboTK25MinutenRaster_ValueChanged() Handles cboTK25MinutenRaster.ValueChanged, cboTK25MinutenRasterModus.ValueChanged, cboTK25MinutenrasterMTBQ.ValueChanged
        optTK25RasterMinutenraster.Checked = True
    End Sub

    Private Sub cboLAEAQuadrant_ValueChanged() Handles cboLAEAQuadrant.ValueChanged
        optLAEARasterQuadrant.Checked = True
    End Sub
    Private Sub txtLAEARaster_ValueChanged() Handles txtLAEARaster.ValueChanged
        optLAEARasterRaster.Checked = True
    End Sub
    Private Sub cboUserRasterQuadrant_ValueChanged() Handles cboUserRasterQuadrant.ValueChanged
        optUserRasterQuadrant.Checked = True
    End Sub
    Private Sub txtUserRasterRaster_ValueChanged() Handles txtUserRasterRaster.ValueChanged
        optUserRasterRaster.Checked = True
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
End Class
