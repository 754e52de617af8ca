' Finishes a coordinate-entry wizard: the Finish handler reads the selected input tab (planar
' coordinates with an EPSG code, geographic degrees, a TK25 map sheet with an optional sub-cell,
' or an LAEA raster cell) and turns the entry into a point through Fundpunkt. It copies the
' point's X, Y, TK25 sheet and quadrant into the form's result fields xWGS84, yWGS84, _MTB, _MTBQ
' and Raster, and sets _Result. Any rejected entry shows a warning and leaves the dialog open;
' only a full success saves both EPSG choices and closes with OK. The other handlers fill pick
' lists when asked, tick the option button that matches the field being edited, and take
' coordinates from the clipboard or GPS. On Shown, FillData runs before RefreshForm.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
Partial Public Class frmKoordinaten
  Inherits Standard.Controls.DevEx.frmBase

  ''' <summary>
  ''' Tells the caller which input path produced the result; Raster covers both the TK25 and the
  ''' LAEA tab, and Cancel is set here only when an exception occurs.
  ''' </summary>
  Public Enum Result_frmAssiKoordinaten
    Cancel
    Koordinaten
    GeoGrKoordinaten
    Raster
  End Enum

  ''' <summary>
  ''' The outputs are reset first, so a rejected entry never leaves values from an earlier attempt.
  ''' _Result is assigned before validation, so after a rejected entry it already names the tab
  ''' while the coordinates stay zero.
  ''' </summary>
  Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
    Try
      xWGS84 = 0
      yWGS84 = 0
      Raster = ""
      _MTB = 0
      _MTBQ = 0

      ' Page 0 holds planar coordinates in the system chosen in cboEPSG1.
      If TabEingabeart.SelectedPageIndex = 0 Then
        _Result = Result_frmAssiKoordinaten.Koordinaten

        ' Points become commas before both the test and the conversion, so "3391234.5" and
        ' "3391234,5" give the same number.
        If IsNumber(txtRechtswert.Value.Replace(".", ",")) AndAlso IsNumber(txtHochwert.Value.Replace(".", ",")) Then

          ' _System has to be set from the EPSG code before the bounds test, because the test uses
          ' that system's PROJ4 string.
          _System.FromEPSG(cboEPSG1.EPSG)
          If _System.IsInBoundsExtended(New NetTopologySuite.Geometries.Coordinate(CDbl_DE(txtRechtswert.Value.Replace(".", ",")),
                                                          CDbl_DE(txtHochwert.Value.Replace(".", ","))), _System.PROJ4String) = False Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
                   "Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. " &
                   "Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          Else
            ' The raw values and the EPSG code are handed to Fundpunkt; HasCoordinates then
            ' decides whether the conversion produced a point.
            Fundpunkt.SetNewFundpunkt(CDbl_DE(txtRechtswert.Value.Replace(".", ",")),
                                      CDbl_DE(txtHochwert.Value.Replace(".", ",")), cboEPSG1.EPSG)
            If Fundpunkt.HasCoordinates Then
              xWGS84 = Fundpunkt.X
              yWGS84 = Fundpunkt.Y
              _MTB = Fundpunkt.TK25Raster
              _MTBQ = Fundpunkt.TK25Quadrant
            Else
              clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
                   "Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. " &
                   "Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.",
                                         cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
              Exit Sub
            End If
          End If

        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Koordinaten",
             "Bitte geben Sie gültige Koordinaten an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

      ElseIf TabEingabeart.SelectedPageIndex = 1 Then
        ' Page 1 holds geographic degrees. Breite and Laenge return -9999 for an input they cannot
        ' read, and that value is treated as missing.
        _Result = Result_frmAssiKoordinaten.GeoGrKoordinaten
        Dim lB = Breite
        If lB = -9999 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Breite",
           "Bitte geben Sie einen gültigen Wert für die Gradangabe der geographischen Breite an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        Dim lL = Laenge
        If lL = -9999 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Länge",
           "Bitte geben Sie einen gültigen Wert für die Gradangabe der geographischen Länge an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        ' Longitude goes in as X and latitude as Y, in the system chosen in cboEPSG2.
        Fundpunkt.SetNewFundpunkt(lL, lB, cboEPSG2.EPSG)
        If Fundpunkt.HasCoordinates Then
          xWGS84 = Fundpunkt.X
          yWGS84 = Fundpunkt.Y
          _MTB = Fundpunkt.TK25Raster
          _MTBQ = Fundpunkt.TK25Quadrant
        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
           "Aus dem angegebenen Koordinatenpaar konnte kein gültiger Fundpunkt ermittelt werden. " &
           "Bitte prüfen Sie die eingegebenen Koordinaten sowie das angegebene Referenzsystem.",
                         cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

      ElseIf TabEingabeart.SelectedPageIndex = 2 Then
        ' Page 2 starts from a TK25 map sheet. A sub-cell is then chosen through one of four
        ' option buttons; with none checked, the whole sheet is used.
        _Result = Result_frmAssiKoordinaten.Raster

        Dim lMTB As Integer
        If txtTK25MTB.Value.Length > 0 Then
          ' Only 4 characters or the literal "916" are accepted. "0916" also passes and converts
          ' to 916, which matches the picker below, where "916" is shown with a leading zero.
          If txtTK25MTB.Value.Length = 4 OrElse txtTK25MTB.Value = "916" Then
            lMTB = CInt(txtTK25MTB.Value)
          Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Messtischblatt",
           "Bitte prüfen Sie die Messtischblattangabe." & vbNewLine & vbNewLine &
           "Messtischblattangaben müssen genau 4 Stellen aufweisen.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Messtischblatt angegeben",
          "Bitte geben Sie das Messtischblatt an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        Dim lRasteritem As clsRasterItem
        Dim lPolygon As NetTopologySuite.Geometries.Polygon

        If optTK25RasterMinutenraster.Checked Then
          Dim lMinutenRaster As Integer
          If IsNumber(CStr(cboTK25MinutenRaster.Value)) Then
            lMinutenRaster = cboTK25MinutenRaster.Value
          Else
            ' Nothing for an Integer is 0, so a selected value of 0 is rejected the same way as a
            ' non-numeric one. The same holds for every "= Nothing" test below.
            lMinutenRaster = Nothing
          End If
          If lMinutenRaster = Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Minutenraster angegeben",
             "Bitte geben Sie einen Wert für das Minutenraster an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If

          Dim lMTBQ As Integer
          If IsNumber(CStr(cboTK25MinutenrasterMTBQ.Value)) Then
            lMTBQ = cboTK25MinutenrasterMTBQ.Value
          Else
            lMTBQ = Nothing
          End If
          If lMTBQ = Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Quadrant angegeben",
             "Bitte geben Sie den Quadranten für das Minutenraster an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If

          ' The sheet is looked up by its text, not by lMTB. The minute-field polygon's centroid,
          ' given in the TK25 system, becomes the point, and Raster takes Fundpunkt's
          ' TK25RasterValue(4).
          lRasteritem = Application.NetObjects.GISFunctions.GetTK25Item(txtTK25MTB.Value)
          lPolygon = lRasteritem.ChildPolygonMinutenfeld(lMTBQ, lMinutenRaster, cboTK25MinutenRasterModus.Value)
          Fundpunkt.SetNewFundpunkt(lPolygon.Centroid.X, lPolygon.Centroid.Y, clsCoordinateSystems.EPSG_TK25)
          Raster = Fundpunkt.TK25RasterValue(4)

        ElseIf optTK25RasterQuadrant.Checked Then
          Dim lQuadrant As Integer
          If IsNumber(CStr(cboTK25MTBQ.Value)) Then
            lQuadrant = cboTK25MTBQ.Value
          Else
            lQuadrant = Nothing
          End If
          If lQuadrant = Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Quadrant angegeben",
             "Bitte geben Sie den Quadranten an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          ' The integer quadrant is stored as text in Raster, so quadrant 3 becomes "3".
          Raster = lQuadrant
          ' The point is placed from the sheet number and quadrant instead of from coordinates.
          Fundpunkt.SetNewFundpunktTK25(lMTB, lQuadrant)

        ElseIf optTK25RasterRaster.Checked Then
          Dim lRaster As Integer
          ' A non-numeric entry is rejected here, but 0 is accepted and passed on as the
          ' sub-value.
          If IsNumber(txtTK25Raster.Value) Then
            lRaster = txtTK25Raster.Value
          Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Rasterwert angegeben",
                   "Bitte geben Sie einen Rasterwert an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          Raster = lRaster
          Fundpunkt.SetNewFundpunktTK25(lMTB, lRaster)

        ElseIf optTK25Mattfeld.Checked Then
          Dim lMattfeld As String = txtTK25Mattfeld.Value
          If lMattfeld.Trim = "" Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Mattfeld angegeben",
              "Bitte geben Sie einen Wert für das Mattfeld an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If

          ' GetMattfeldItems must match exactly one entry. No match and more than one match are
          ' rejected with separate messages.
          Dim lList = _App.NetObjects.GISFunctions.GetMattfeldItems(lMattfeld)
          If lList.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Mattfeld",
                   "Bitte geben Sie einen gültigen Wert für das Mattfeld an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          If lList.Count > 1 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Mattfeld",
                   "Bitte geben Sie nur einen gültigen Wert für das Mattfeld an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If

          lRasteritem = Application.NetObjects.GISFunctions.GetTK25Item(txtTK25MTB.Value)
          ' The single match supplies the row and column indexes, together with their child row
          ' and column, for the sub-polygon of the sheet. Its centroid becomes the point, and
          ' Raster takes TK25RasterValue(5).
          lPolygon = lRasteritem.ChildPolygonMattfeld(lList(0).IndexZeile, lList(0).IndexSpalte, lList(0).IndexZeileChild, lList(0).IndexSpalteChild)
          Fundpunkt.SetNewFundpunkt(lPolygon.Centroid.X, lPolygon.Centroid.Y, clsCoordinateSystems.EPSG_TK25)
          Raster = Fundpunkt.TK25RasterValue(5)

        Else
          ' With no option checked, the whole sheet is used, with sub-value 0.
          Raster = 0
          Fundpunkt.SetNewFundpunktTK25(lMTB, 0)
        End If

        ' This check is shared by every TK25 option, so each path ends with the same copy into the
        ' result fields.
        If Fundpunkt.HasCoordinates Then
          xWGS84 = Fundpunkt.X
          yWGS84 = Fundpunkt.Y
          _MTB = Fundpunkt.TK25Raster
          _MTBQ = Fundpunkt.TK25Quadrant
          ' Raster can only be empty here when TK25RasterValue returned empty, because the other
          ' branches always assign it; 0 becomes "0". In that case the quadrant fills it.
          If Raster = "" And _MTBQ > 0 Then
            Raster = _MTBQ
          End If
        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
           "Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. " &
           "Bitte prüfen Sie die eingegebenen Rasterwerte.",
                         cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

      ElseIf TabEingabeart.SelectedPageIndex = 3 Then
        ' Page 3 starts from an LAEA raster cell and reports the same Raster result as the TK25
        ' page.
        _Result = Result_frmAssiKoordinaten.Raster

        Dim lRaster As Integer
        If txtLAEAValue.Value.Length > 0 Then
          If txtLAEAValue.Value.Length = 8 Then
            ' The 8 characters are converted to Integer implicitly. An 8-character entry that is
            ' not numeric fails in this conversion and ends in the Catch block, which closes the
            ' dialog with Cancel.
            lRaster = txtLAEAValue.Value
          Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges LAEA-Raster",
           "Bitte prüfen Sie die Angabe für das LAEA Raster." & vbNewLine & vbNewLine &
           "LAEA Raster Angaben müssen genau 8 Stellen aufweisen.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein LAEA-Raster angegeben",
          "Bitte geben Sie das LAEA Raster an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        ' GetLAEA10Item returns Nothing for an unknown cell, and that case is reported before any
        ' sub-cell is read.
        Dim lRasteritem = Application.NetObjects.GISFunctions.GetLAEA10Item(lRaster)
        If lRasteritem Is Nothing Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges LAEA-Raster",
           "Bitte prüfen Sie die Angabe für das LAEA Raster.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        Dim lStandort As NetTopologySuite.Geometries.Coordinate
        If optLAEARasterQuadrant.Checked Then
          Dim lQuadrant As Integer
          If IsNumber(CStr(cboLAEAQuadrant.Value)) Then
            lQuadrant = cboLAEAQuadrant.Value
          Else
            lQuadrant = Nothing
          End If
          If lQuadrant = Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Quadrant angegeben",
             "Bitte geben Sie den Quadranten an.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          Raster = lQuadrant
          ' The center of the chosen quadrant is requested as WGS84 longitude and latitude, which
          ' matches the geographic WGS84 code used when the point is set below.
          lStandort = lRasteritem.GetRasterCenter(lQuadrant, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

        ElseIf optLAEARasterRaster.Checked Then
          Dim lSubRaster As Integer

          ' lSubRaster stays 0 when the text is not numeric, so an empty entry, a non-numeric
          ' entry and 0 all get the same quadrant message.
          If IsNumber(txtLAEARaster.Value) Then
            lSubRaster = txtLAEARaster.Value
          End If
          If lSubRaster = Nothing Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein Quadrant angegeben",
          "Bitte geben Sie den Quadranten an.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
          Raster = lSubRaster
          lStandort = lRasteritem.GetRasterCenter(lSubRaster, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

        Else
          Raster = 0
          ' With no option checked, the center of the whole cell is used, with sub-value 0.
          lStandort = lRasteritem.GetRasterCenter(0, "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")

        End If

        ' GetRasterCenter can return Nothing, which is handled the same way as a point without
        ' coordinates.
        If Not lStandort Is Nothing Then
          Fundpunkt.SetNewFundpunkt(lStandort.X, lStandort.Y, clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84)
          If Fundpunkt.HasCoordinates Then
            xWGS84 = Fundpunkt.X
            yWGS84 = Fundpunkt.Y
            _MTB = Fundpunkt.TK25Raster
            _MTBQ = Fundpunkt.TK25Quadrant
            If Raster = "" And _MTBQ > 0 Then
              Raster = _MTBQ
            End If
          Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
             "Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. " &
             "Bitte prüfen Sie die eingegebenen Rasterwerte.",
                                       cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Exit Sub
          End If
        Else
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein gültiger Fundpunkt",
           "Aus den angegebenen Daten konnte kein gültiger Fundpunkt ermittelt werden. " &
           "Bitte prüfen Sie die eingegebenen Rasterwerte.",
                                     cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

      End If

      ' Both EPSG choices are saved only after a successful path, whichever tab was used, so they
      ' are preselected the next time.
      Application.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG1", cboEPSG1.EPSG)
      Application.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "EPSG2", cboEPSG2.EPSG)

      Me.DialogResult = DialogResult.OK
      Me.Close()

    Catch ex As Exception
      clsTaskDialog.ZeigeMeldung(Nothing, "Fehler",
       "Beim Übernehmen der Angaben ist ein Fehler aufgetreten." & vbNewLine & vbNewLine & ex.Message,
                                 cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      ' Any unexpected error closes the dialog with Cancel, so the caller does not use a partly
      ' filled result.
      _Result = Result_frmAssiKoordinaten.Cancel
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
    End Try
  End Sub

  Private Sub cboEPSG1_EPSGChanged(sender As Object, newEPSG As Integer) Handles cboEPSG1.EPSGChanged
    ' While _IsLoading is set, the refresh is skipped.
    If _IsLoading Then Exit Sub
    RefreshForm()
  End Sub

  Private Sub cboEPSG2_EPSGChanged(sender As Object, newEPSG As Integer) Handles cboEPSG2.EPSGChanged
    If _IsLoading Then Exit Sub
    RefreshForm()
  End Sub

  ''' <summary>
  ''' FillData runs before RefreshForm, so the refresh already sees the loaded values.
  ''' </summary>
  Private Sub frmKoordinaten_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    FillData()
    RefreshForm()
  End Sub

  ''' <summary>
  ''' The current text is kept, the list is rebuilt from the TK25 sheets for Berlin, and then the
  ''' text is restored. Sheet numbers shorter than 4 characters are shown with a leading zero, for
  ''' example "0916 - name", but keep their stored value. DoEvents lets the wait cursor appear
  ''' before the load starts.
  ''' </summary>
  Private Sub txtTK25MTB_ButtonClick() Handles txtTK25MTB.ButtonClick
    Dim lValue As String

    lValue = txtTK25MTB.Value

    Me.Cursor = Cursors.WaitCursor
    Me.UseWaitCursor = True
    System.Windows.Forms.Application.DoEvents()

    txtTK25MTB.Clear()
    Dim lTKList As List(Of clsRasterItem)
    lTKList = clsDesktopFunctions.GetTK25Items(Standard.BaseClasses.Enums.eBundeslaender.Berlin)
    For Each lTK In lTKList
      If lTK.Value <> "" And lTK.Name <> "" Then
        If lTK.Value.Length < 4 Then
          txtTK25MTB.AddItem(lTK.Value, "0" & lTK.Value & " - " & lTK.Name, "", Nothing)
        Else
          txtTK25MTB.AddItem(lTK.Value, lTK.Value & " - " & lTK.Name, "", Nothing)
        End If
      End If
    Next
    ' After loading, the field stays a text box, but IsCheckForListItems is switched on.
    txtTK25MTB.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtTK25MTB.IsCheckForListItems = True

    txtTK25MTB.Value = lValue

    Me.Cursor = Cursors.Default
    Me.UseWaitCursor = False
    System.Windows.Forms.Application.DoEvents()
  End Sub

  Private Sub txtLAEAValue_ButtonClick() Handles txtLAEAValue.ButtonClick
    ' With more than 10 items the list counts as loaded and the click does nothing. After loading,
    ' the button is also disabled, so the list is filled only once.
    If txtLAEAValue.CountItems > 10 Then Exit Sub

    Me.Cursor = Cursors.WaitCursor
    Me.UseWaitCursor = True
    System.Windows.Forms.Application.DoEvents()

    txtLAEAValue.Clear()
    Dim lLaeaList As List(Of clsRasterItem)
    lLaeaList = clsDesktopFunctions.GetLAEA10Items(Standard.BaseClasses.Enums.eBundeslaender.Berlin)
    For Each lTK In lLaeaList
      If lTK.Value <> "" AndAlso lTK.Name <> "" Then
        txtLAEAValue.AddItem(lTK.Value, lTK.Value & " - " & lTK.Name, "", Nothing)
      End If
    Next
    txtLAEAValue.Type = Standard.Controls.DevEx.Eingabe.eType.Textbox
    txtLAEAValue.IsCheckForListItems = True
    txtLAEAValue.IsButtonEnabled = False

    Me.Cursor = Cursors.Default
    Me.UseWaitCursor = False
    System.Windows.Forms.Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Editing a sub-cell field ticks its option button, so the Finish handler takes the branch the
  ''' user actually filled in.
  ''' </summary>
  Private Sub cboTK25MTBQ_ValueChanged(Sender As Object) Handles cboTK25MTBQ.ValueChanged
    optTK25RasterQuadrant.Checked = True
  End Sub

  Private Sub txtTK25Raster_ValueChanged(Sender As Object) Handles txtTK25Raster.ValueChanged
    optTK25RasterRaster.Checked = True
  End Sub

  ''' <summary>
  ''' All three minute-raster inputs share this handler, so changing any of them selects the
  ''' minute-raster option.
  ''' </summary>
  Private Sub cboTK25MinutenRaster_ValueChanged(Sender As Object) Handles cboTK25MinutenRaster.ValueChanged, cboTK25MinutenrasterMTBQ.ValueChanged, cboTK25MinutenRasterModus.ValueChanged
    optTK25RasterMinutenraster.Checked = True
  End Sub

  Private Sub cboLAEAQuadrant_ValueChanged(Sender As Object) Handles cboLAEAQuadrant.ValueChanged
    optLAEARasterQuadrant.Checked = True
  End Sub

  Private Sub txtLAEARaster_ValueChanged(Sender As Object) Handles txtLAEARaster.ValueChanged
    optLAEARasterRaster.Checked = True
  End Sub

  Private Sub cmdInsertCoordsFromClipboard_Click(sender As Object, e As EventArgs) Handles cmdInsertCoordsFromClipboard.Click
    Dim lText As String
    Dim lX, lY As Double

    lText = My.Computer.Clipboard.GetText
    ' String2Dezimalgrad returns False when the clipboard text cannot be read as decimal degrees;
    ' in that case nothing is applied.
    If NORNERIO.Standard.GIS.clsFunctions.String2Dezimalgrad(lText, lX, lY) Then
      UebernehmeGeoKoordinaten(lX, lY)
    End If
  End Sub

  Private Sub cboEingabeTyp_ValueChanged(Sender As Object) Handles cboEingabeTyp.ValueChanged
    If _IsLoading Then Exit Sub

    ' The input type is saved before the masks are reset from Mask_Breite and Mask_Laenge, which
    ' follow the new type, and then the form is refreshed.
    Application.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "EingabeTyp", cboEingabeTyp.Value)
    txtBreite.Properties.Mask.EditMask = Mask_Breite
    txtLaenge.Properties.Mask.EditMask = Mask_Laenge
    RefreshForm()
  End Sub

  ''' <summary>
  ''' Space, the keypad decimal key, comma and period move the caret to just past the next ° and
  ''' then to past the next '. For "52°30'15.5" with the caret at 0, the ° at index 2 is found and
  ''' the caret moves to 3. Math.Min keeps the start index inside the text when the caret is at the
  ''' end.
  ''' </summary>
  Private Sub txtBreite_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBreite.KeyDown, txtLaenge.KeyDown
    Dim lText As TextEdit
    Dim lPos As Integer
    Dim lNext As Integer

    lText = sender
    Select Case e.KeyCode
      Case Keys.Space, Keys.Decimal, Keys.Oemcomma, Keys.OemPeriod
        lPos = lText.SelectionStart

        lNext = lText.Text.IndexOf("°", Math.Min(lPos + 1, lText.Text.Length))
        If lNext > -1 Then
          lText.SelectionStart = lNext + 1
          Exit Sub
        End If

        lNext = lText.Text.IndexOf("'", Math.Min(lPos + 1, lText.Text.Length))
        If lNext > -1 Then
          lText.SelectionStart = lNext + 1
          Exit Sub
        End If

        ' Only in this case is the search started at the caret itself and the key swallowed. With
        ' the caret at 6 in "52°30'15.5", the point at 8 is found and the caret moves to 9. The
        ' two jumps above still pass the key on.
        lNext = lText.Text.IndexOf(".", lPos)
        If lNext > -1 Then
          lText.SelectionStart = lNext + 1
          e.SuppressKeyPress = True
        Else

        End If
    End Select
  End Sub

  Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help
    ' Help is shown only when an application object is set.
    If Not _App Is Nothing Then
      _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Eingabe_Assistent_Fundpunktverortung, "")
    End If
  End Sub

  Private Sub cmdInsertCoordsFromLocation_Click(sender As Object, e As EventArgs) Handles cmdInsertCoordsFromLocation.Click
    Dim lStandort As NetTopologySuite.Geometries.Coordinate

    ' The button is disabled while the GPS lookup runs, and the Finally block restores it and the
    ' cursor, even when no location is found and the Sub exits early.
    cmdInsertCoordsFromLocation.Enabled = False
    Me.Cursor = Cursors.WaitCursor
    Try

      lStandort = clsDesktopFunctions.GetGPSCoordinate

      ' When no GPS position is available, an information message is shown; otherwise the X and Y
      ' values are applied.
      If lStandort Is Nothing Then
        _App.ShowMsgBox_Info("Keine Standort-Informationen", "Es konnten keine Standort-Informationen ermittelt werden.")
        Exit Sub
      Else
        UebernehmeGeoKoordinaten(lStandort.X, lStandort.Y)
      End If

    Finally
      Me.Cursor = Cursors.Default
      cmdInsertCoordsFromLocation.Enabled = True
    End Try
  End Sub

End Class
End Namespace
