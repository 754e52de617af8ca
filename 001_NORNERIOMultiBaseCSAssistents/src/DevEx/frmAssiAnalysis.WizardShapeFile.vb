' Drives the analysis wizard for the shapefile and related pages. RefreshDesign builds the page
' sequence and the Back/Next/Finish flags for the current _AnalysisType. The BeforeNext and
' BeforeFinish handlers call CheckPage, which blocks navigation until the current page is valid.
' OpenAndCheckShapeFile loads a polygon shapefile into the shared _ShapeFile/_ShapeFilePath state,
' picks a coordinate system and fills the field controls that CheckPage later inspects. On Finish
' every option is written to the registry before the form closes with OK.
Imports System.IO
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.Controls.DevEx.RichTextControl
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Components
Imports Microsoft.Samples



Namespace DevEx
Partial Public Class frmAssiAnalysis
  Inherits frmBase


  ''' <summary>
  ''' Rebuilds navigation from scratch: SeitenfolgeLeeren drops any earlier sequence, so calling
  ''' this again after _AnalysisType changes does not leave stale successor pages. Each case chains
  ''' Page_Datasource to its own pages, and only the last page of a chain allows Finish.
  ''' </summary>
  Private Sub RefreshDesign()

    ' Set before the sequence is rebuilt so that the Finish flags assigned below take effect.
    WizardControl.FertigSelbstSteuern = True

    WizardControl.SeitenfolgeLeeren()

    Select Case _AnalysisType
      Case BaseClasses.clsEnums.eAnalysisType.Gebietsliste

        WizardControl.FolgeseiteSetzen(Page_Datasource, Page_ShapeFile)
        WizardControl.FolgeseiteSetzen(Page_ShapeFile, Page_ShapeElements)
        WizardControl.FolgeseiteSetzen(Page_ShapeElements, Page_ShapeFields)

        Page_Datasource.AllowNext = True
        Page_Datasource.AllowFinish = False
        Page_Datasource.AllowBack = False

        Page_ShapeFile.AllowBack = True
        Page_ShapeFile.AllowFinish = False
        Page_ShapeFile.AllowNext = True

        Page_ShapeElements.AllowBack = True
        Page_ShapeElements.AllowFinish = False
        Page_ShapeElements.AllowNext = True

        Page_ShapeFields.AllowBack = True
        Page_ShapeFields.AllowFinish = True
        Page_ShapeFields.AllowNext = False


      Case BaseClasses.clsEnums.eAnalysisType.Rasterfrequenz

        WizardControl.FolgeseiteSetzen(Page_Datasource, Page_Rasterfrequenz)

        Page_Datasource.AllowNext = True
        Page_Datasource.AllowFinish = False
        Page_Datasource.AllowBack = False

        Page_Rasterfrequenz.AllowBack = True
        Page_Rasterfrequenz.AllowFinish = True
        Page_Rasterfrequenz.AllowNext = False


      Case BaseClasses.clsEnums.eAnalysisType.GruppierteArtenliste

        WizardControl.FolgeseiteSetzen(Page_Datasource, Page_GroupList)
        WizardControl.FolgeseiteSetzen(Page_GroupList, Page_GroupListOptions)

        Page_Datasource.AllowNext = True
        Page_Datasource.AllowFinish = False
        Page_Datasource.AllowBack = False

        Page_GroupList.AllowBack = True
        Page_GroupList.AllowFinish = False
        Page_GroupList.AllowNext = True

        Page_GroupListOptions.AllowBack = True
        Page_GroupListOptions.AllowFinish = True
        Page_GroupListOptions.AllowNext = False


      Case BaseClasses.clsEnums.eAnalysisType.RangeListe

        WizardControl.FolgeseiteSetzen(Page_Datasource, Page_RasterAuswertung)

        Page_Datasource.AllowNext = True
        Page_Datasource.AllowFinish = False
        Page_Datasource.AllowBack = False

        Page_RasterAuswertung.AllowBack = True
        Page_RasterAuswertung.AllowFinish = True
        Page_RasterAuswertung.AllowNext = False


      Case BaseClasses.clsEnums.eAnalysisType.Orogramm

        WizardControl.FolgeseiteSetzen(Page_Datasource, Page_Orogramm)

        Page_Datasource.AllowNext = True
        Page_Datasource.AllowFinish = False
        Page_Datasource.AllowBack = False

        Page_Orogramm.AllowBack = True
        Page_Orogramm.AllowFinish = True
        Page_Orogramm.AllowNext = False


      ' Unlisted analysis types have no follow-up pages, so the data source page itself becomes
      ' the final page: Next is off and Finish is on.
      Case Else

        Page_Datasource.AllowNext = False
        Page_Datasource.AllowFinish = True
        Page_Datasource.AllowBack = False

    End Select


  End Sub


  ''' <summary>
  ''' Validates only the page that is currently selected, matched by control name. Each failing
  ''' check shows a warning and returns False, which the Before* handlers turn into a cancelled
  ''' step. Pages without a case always pass.
  ''' </summary>
  Private Function CheckPage() As Boolean
    Dim Coordsys As clsCoordinateSystem

    Select Case WizardControl.SelectedPage.Name

      ' Relies on OpenAndCheckShapeFile having already run for this path, since that method is
      ' what sets _ShapeFile.
      Case Page_ShapeFile.Name

        If Not IO.File.Exists(txtShapeFile.Value) Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine gültige Shape-Datei", "Es wurde keine gültige Shape-Datei angegeben.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

        If _ShapeFile Is Nothing Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei nicht geöffnet", "Die Shape-Datei konnte nicht geöffnet werden.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

        ' The reference system is judged from a new object read from the file path, independent of
        ' the value shown in cboEPSGShape. An EPSG of 0 counts as "none".
        Coordsys = New clsCoordinateSystem
        Coordsys.FromESRIPRJFile(txtShapeFile.Value)

        If Coordsys.EPSG = 0 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Referenzsystem ausgewählt", "Es wurde kein gültiges Referenzsystem für die Shape-Datei ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

        ' Compares against the placeholder entry that OpenAndCheckShapeFile inserts first and
        ' preselects. Both sides are trimmed and lower-cased, so differences in case or spacing
        ' still match.
        If txtShapeField.Value.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Kein Attributfeld ausgewählt", "Es wurde kein Attributfeld für die Elementauswahl ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

      Case Page_ShapeElements.Name

        If lstGebietsliste_ShapeElements.CheckedItemsCount = 0 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine Elemente ausgewählt", "Es wurden keine Elemente für die Auswertung ausgewählt.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If


      Case Page_RasterAuswertung.Name

        ' Only this one combination is rejected. Deutschland with any other raster type, or LAEA 1
        ' with any other state, passes.
        If Bundesland_Raster = Standard.BaseClasses.Enums.eBundeslaender.Deutschland AndAlso
           RasterTyp_Raster = clsFunctions.eRasterType.Germany_ETRS_LAEA_1 Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Rasterauswahl nicht zulässig", "Bei der Bundeslandauswahl [Deutschland] ist die Rasterauswahl [LAEA 1] nicht zulässig.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
          Return False
        End If

    End Select

    Return True


  End Function


  ''' <summary>
  ''' Returns True only when a non-empty polygon shapefile with at least one row is open in
  ''' _ShapeFile. On every False path, the old file is disposed and the text box is cleared.
  ''' Exceptions reset the same state and are rethrown wrapped, so callers must handle them.
  ''' </summary>
  Private Function OpenAndCheckShapeFile(ShapeFile As String, ShowMsg As Boolean) As Boolean

    Try

      ' The wait cursor is set before the early return as well. Finally resets it on every exit
      ' path.
      Me.UseWaitCursor = True
      Me.Cursor = Cursors.WaitCursor
      Application.DoEvents()

      ' Skips all work when the same path is already loaded. The comparison uses the untrimmed
      ' argument against the stored trimmed path, so " a.shp" does not match "a.shp" and the file
      ' is reopened.
      If ShapeFile = _ShapeFilePath Then Return True

      ' Disposes and clears the previous state before any check, so a failed open never leaves an
      ' earlier file behind.
      If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
      _ShapeFile = Nothing
      _ShapeFilePath = ""

      cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unbekannt


      ' The elements list is cleared here but not refilled in this method.
      lstGebietsliste_ShapeElements.Items.Clear()
      lstGebietsliste_ShapeFields.Items.Clear()

      ' A blank path returns False without a message and without touching the text box.
      If ShapeFile.Trim = "" Then Return False

      If Not IO.File.Exists(ShapeFile.Trim) Then
        ' ShowMsg only suppresses the messages for a missing file, an unopenable file and an empty
        ' file. The non-polygon warning below is always shown.
        If ShowMsg Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Keine gültige Shape-Datei",
          "Bitte geben Sie eine gültige Shape-Datei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        txtShapeFile.Value = ""

        Return False
      End If

      _ShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFile.Trim)

      If _ShapeFile Is Nothing Then
        If ShowMsg Then
          clsGlobalFunctions.ShowTaskDialog(Me, cApplicationName,
            "Die gewählte Shape-Datei kann nicht geöffnet werden.",
            TaskDialogIcon.Warning, "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.", TaskDialogCommonButtons.Ok, "", 250, "", TaskDialogIcon.Information)
        End If
        txtShapeFile.Value = ""
        Return False
      End If


      ' Only area (polygon) geometry is accepted. The file is disposed immediately because it will
      ' not be kept.
      If _ShapeFile.Geometrieart <> Geometrieart.Flaeche Then
        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Polygon-Shape-Datei", "Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.", cApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        _ShapeFile.Dispose()
        _ShapeFile = Nothing
        txtShapeFile.Value = ""
        Return False
      End If

      If _ShapeFile.AnzahlZeilen = 0 Then
        If ShowMsg Then
          clsTaskDialog.ZeigeMeldung(Nothing, "Shape-Datei ist leer", "Die gewählte Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If
        _ShapeFile.Dispose()
        _ShapeFile = Nothing
        txtShapeFile.Value = ""
        Return False
      End If

      ' Recomputes the extent first, because the fallback below reads Ausdehnung to estimate the
      ' coordinate system.
      _ShapeFile.AusdehnungNeuRechnen()

      ' This fills the shared _App.NetObjects.CoordSys; a missing or unknown .prj leaves what it held before, so only a read counts.
      If _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim) AndAlso _App.NetObjects.CoordSys.EPSG > 0 Then
        cboEPSGShape.EPSG = _App.NetObjects.CoordSys.EPSG
      Else
        ' The fallback uses the midpoint of the X extent. For example, MinX 3400000 and MaxX
        ' 3500000 give mx = 3450000. That fails < 180 and < 3000000 but passes < 4000000, so
        ' Gauß_Krueger_Bessel_3_Streifen is chosen. Any mx of 6000000 or more selects the UTM
        ' entry.
        Dim mx As Double = (_ShapeFile.Ausdehnung.MaxX + _ShapeFile.Ausdehnung.MinX) / 2
        If mx < 180 Then
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
        ElseIf mx < 3000000 Then
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_2_Streifen
        ElseIf mx < 4000000 Then
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_3_Streifen
        ElseIf mx < 5000000 Then
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_4_Streifen
        ElseIf mx < 6000000 Then
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Gauß_Krueger_Bessel_5_Streifen
        Else
          cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.UTM_ETRS_89_Zone_33_N_MV
        End If
      End If


      ' The path is stored only after every check has passed, so the early-return shortcut above
      ' applies only to files that loaded successfully.
      _ShapeFilePath = ShapeFile.Trim
      txtShapeFile.Value = _ShapeFilePath

      ' Turns the field input into an editable dropdown and rebuilds its items. The placeholder
      ' goes first, followed by one entry per attribute column (name as key, caption as display
      ' text).
      txtShapeField.Type = Eingabe.eType.DropDown
      txtShapeField.IsReadOnly = False
      txtShapeField.Clear()
      txtShapeField.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)

      For Each column As System.Data.DataColumn In _ShapeFile.GetColumns
        txtShapeField.AddItem(column.ColumnName, column.Caption, "", Nothing)
        ' The same columns fill the checked list of fields. All entries start unchecked, which the
        ' status refresh below reports.
        lstGebietsliste_ShapeFields.Items.Add(New DevExpress.XtraEditors.Controls.CheckedListBoxItem(column.ColumnName))
      Next

      ' Preselecting the placeholder forces the user to choose a field, because CheckPage rejects
      ' it.
      txtShapeField.Value = "- keine Auswahl -"

      RefreshShapeFieldsSelectedItemsText()

      Return True

    Catch ex As Exception

      ' Resets the same shared state as the failure paths, so the form is left without an open
      ' file before the wrapped exception propagates.
      If _ShapeFile IsNot Nothing Then _ShapeFile.Dispose()
      _ShapeFile = Nothing
      _ShapeFilePath = ""
      txtShapeFile.Value = ""

      Throw New Exception("Das Öffnen und Prüfen der Shape-Datei war nicht erfolgreich.", ex)

    Finally
      Me.UseWaitCursor = False
      Me.Cursor = Cursors.Default
      Application.DoEvents()
    End Try


  End Function

  ''' <summary>
  ''' Writes the checked-element count to the status label, using separate wording for 0, 1 and more
  ''' (for example 3 gives "3 Elemente ausgewählt").
  ''' </summary>
  Private Sub RefreshShapeElementsSelectedItemsText()

    Select Case lstGebietsliste_ShapeElements.CheckedItemsCount
      Case 0
        lblShapeElementsStatus.Text = "keine Elemente ausgewählt"
      Case 1
        lblShapeElementsStatus.Text = "1 Element ausgewählt"
      Case Else
        lblShapeElementsStatus.Text = lstGebietsliste_ShapeElements.CheckedItemsCount & " Elemente ausgewählt"
    End Select

  End Sub

  ''' <summary>
  ''' Same scheme as the element status, but for checked attribute fields.
  ''' </summary>
  Private Sub RefreshShapeFieldsSelectedItemsText()

    Select Case lstGebietsliste_ShapeFields.CheckedItemsCount
      Case 0
        lblShapeFieldsStatus.Text = "keine Attributfelder ausgewählt"
      Case 1
        lblShapeFieldsStatus.Text = "1 Attributfeld ausgewählt"
      Case Else
        lblShapeFieldsStatus.Text = lstGebietsliste_ShapeFields.CheckedItemsCount & " Attributfelder ausgewählt"
    End Select

  End Sub

  ''' <summary>
  ''' KennungVon identifies which header button was clicked. Other buttons fall through without
  ''' action.
  ''' </summary>
  Private Sub grpShapeElements_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpShapeElements.CustomButtonClick

    Select Case Kopfschaltflaechen.KennungVon(e)

      Case cKnopfElementeAlle
        ShapeElementeAlleWaehlen()

      Case cKnopfElementeKeine
        ShapeElementeAuswahlAufheben()

    End Select


  End Sub

  Private Sub grpShapeFields_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) Handles grpShapeFields.CustomButtonClick

    Select Case Kopfschaltflaechen.KennungVon(e)

      Case cKnopfFelderAlle
        ShapeFelderAlleWaehlen()

      Case cKnopfFelderKeine
        ShapeFelderAuswahlAufheben()

    End Select


  End Sub

  ''' <summary>
  ''' Beim Klick auf [Abbrechen] dieses Fenster schließen
  ''' </summary>
  Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel

    ' DialogResult is set before Close so that the caller sees Cancel.
    DialogResult = DialogResult.Cancel
    Close()


  End Sub

  ''' <summary>
  ''' Beim Klick auf [Fertigstellen]
  ''' </summary>
  Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish

    ' Runs only after BeforeFinish has let CheckPage pass. Every option is saved under
    ' cApplicationName/cRegistryName regardless of which analysis type was used, so settings from
    ' pages that were never shown are stored too.
    With _App.NetObjects.Registry

      .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum1", txtStartZeitraum1.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum2", txtStartZeitraum2.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum3", txtStartZeitraum3.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum4", txtStartZeitraum4.Value)

      .Save34uFormSetting(cApplicationName, cRegistryName, "ArtenTyp", cboArtenTyp.Value)

      ' Checkbox states are stored as the strings "1" and "0".
      .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterfrequenz", IIf(chkJoinSynonymeRasterfrequenz.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterliste", IIf(chkJoinSynonymeRasterliste.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeGroupList", IIf(chkJoinSynonymeGroupList.Checked, "1", "0"))

      ' The state selections are stored as their integer enum values.
      .Save34uFormSetting(cApplicationName, cRegistryName, "Bundesland", CInt(cboBundesland.Bundesland))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Bundesland_Raster", CInt(cboBundesland_Raster.Bundesland))

      .Save34uFormSetting(cApplicationName, cRegistryName, "Artengruppe", IIf(chkArtengruppe.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Family", IIf(chkFamily.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "SystemCode", IIf(chkSystemCode.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Autor", IIf(chkAutor.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Beobachter", IIf(chkBeobachter.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Herkunft", IIf(chkHerkunft.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "LetzterFund", IIf(chkLetzterFund.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Nachweisjahre", IIf(chkNachweisjahre.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Nachweisdaten", IIf(chkNachweisdaten.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Reproduktion", IIf(chkReproduktion.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Quartiertyp", IIf(chkQuartiertyp.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Schutzstatus", IIf(chkSchutzstatus.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "SysCode", IIf(chkSysCode.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Pullus", IIf(chkPullus.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "Euring", IIf(chkEuring.Checked, "1", "0"))


      ' These combo values are converted with CInt before saving.
      .Save34uFormSetting(cApplicationName, cRegistryName, "Raster", CInt(cboRaster_Raster.Value))
      .Save34uFormSetting(cApplicationName, cRegistryName, "RasterIntersectsMode", CInt(cboRasterIntersectsMode.Value))
      .Save34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit", CInt(cboRasterGenauigkeit_Raster.Value))

      .Save34uFormSetting(cApplicationName, cRegistryName, "MaxHeight", MaxHeight)
      .Save34uFormSetting(cApplicationName, cRegistryName, "MinHeight", MinHeight)
      .Save34uFormSetting(cApplicationName, cRegistryName, "StepHeight", StepHeight)
      .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowHeigher", IIf(chkHeightShowHeigher.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowLower", IIf(chkHeightShowLower.Checked, "1", "0"))
      .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowNoValue", IIf(chkHeightShowNoValue.Checked, "1", "0"))


      ' The path and field are saved as shown in their controls. After a failed open, the path is
      ' an empty string.
      .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", txtShapeFile.Value)
      .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeField", txtShapeField.Value)


    End With

    ' DialogResult OK is set only after all settings are written.
    DialogResult = DialogResult.OK
    Close()

  End Sub

  ''' <summary>
  ''' Vor Betätigen der Schaltfläche [Weiter]
  ''' </summary>
  Private Sub WizardControl_BeforeNext(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext

    ' A failed page check cancels the step, so the wizard stays on the current page and the
    ' warning shown by CheckPage explains why.
    If Not CheckPage() Then

      e.Cancel = True

    End If


  End Sub

  ''' <summary>
  ''' Vor Betätigen der Schaltfläche [Fertigstellen]
  ''' </summary>
  Private Sub WizardControl_BeforeFinish(sender As Object, e As ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish

    ' Same gate as for Next. Finish is cancelled while the final page is invalid, so
    ' WizardControl_Finish never saves invalid input.
    If Not CheckPage() Then

      e.Cancel = True

    End If


  End Sub

  ''' <summary>
  ''' Für die Hilfeseite anzeigen
  ''' </summary>
  Private Sub WizardControl_Help(sender As Object, e As EventArgs) Handles WizardControl.Help

    ' Help is skipped when no application object is attached.
    If _App Is Nothing Then Exit Sub

    _App.System.ShowHelp(BaseClasses.clsEnums.eHelpContext.Auswertung_Allgemein, "")

  End Sub

  ''' <summary>
  ''' Bei der Auswahl der Darstellungsart Eingabefelder bearbeitbar oder nicht machen
  ''' </summary>
  Private Sub optChartDrawMode_CheckedChanged(sender As Object, e As EventArgs) Handles optNeuesDiagramm.CheckedChanged, optAddSerieToChart.CheckedChanged

    ' Both radio buttons share this handler. Adding a series to an existing chart locks the height
    ' range inputs and disables the visibility checkboxes. A new diagram unlocks all of them.
    txtMaxHeight.IsReadOnly = optAddSerieToChart.Checked
    txtMinHeight.IsReadOnly = optAddSerieToChart.Checked
    txtStepHeight.IsReadOnly = optAddSerieToChart.Checked
    chkHeightShowHeigher.Enabled = optNeuesDiagramm.Checked
    chkHeightShowLower.Enabled = optNeuesDiagramm.Checked
    chkHeightShowNoValue.Enabled = optNeuesDiagramm.Checked

  End Sub


End Class
End Namespace
