' Validates the export wizard's input when Finish is clicked, then saves the form settings and
' closes the form. The handler runs four checks in order: the target file, options that depend on
' the export type, the number of attribute fields, and CheckData. The first check that fails shows
' a warning and leaves the form open. Once every check passes, it sets DialogResult, writes the
' last-used file and all shared options through Save34uFormSetting, and records the selected and
' renamed fields for this export type. txtExportmodus_ValueChanged enables or disables the
' central-point controls, and CheckData validates those controls only while they are enabled.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports WinControls.ListView

Partial Public Class frmAssiExportShape
  Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

  Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish

    ' lngStart and lngEnd are only filled in the Shape_Transponierte_Orte case, where they hold
    ' the start and end years.
    Dim lngStart As Integer
    Dim lngEnd As Integer
    Dim oShapeField As clsShapeField
    ' Collects tokens of the form #key# for checked non-standard fields. The second builder
    ' collects #key|username# for every field node.
    Dim strAddedFieldNames As New Text.StringBuilder
    Dim strAddedUserFieldNames As New Text.StringBuilder

    Try

      ' First stage: each export type needs a target path, and the warning names that type's file
      ' format. The path is compared to an empty string without trimming, so a path made only of
      ' spaces passes this stage.
      Select Case Type
        Case eExportAssiType.XML_Beobachtungen_GML
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export GML-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.XML_Beobachtungen_GPX
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export GPX-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.XML_Beobachtungen_KML
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export KML-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.XML_Beobachtungen_XML
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export XML-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        ' These four observation formats all write XML, so they share the XML warning text.
        Case eExportAssiType.XML_Beobachtungen_FloraMV, eExportAssiType.XML_Beobachtungen_FlorWin, eExportAssiType.XML_Beobachtungen_Ornitho, eExportAssiType.XML_Beobachtungen_Samson
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export XML-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.PictureDocuments
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export MBFiles-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.Excel_Beobachtungen
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export Microsoft Excel-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
        Case eExportAssiType.MDB_Beobachtungen
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export Microsoft Access-Datenbank festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        ' GeoPackage exports also need a layer name. The name is trimmed before the test, so a
        ' name made only of spaces is rejected, while the path is not trimmed.
        Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export Geopackage-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          If txtLayerName.Value.Trim = "" Then
            MessageBox.Show("Es ist kein Layername festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        ' Any export type not listed above is treated as a shape file export and gets the
        ' shape-file warning.
        Case Else
          If txtShapeFile.Value = "" Then
            MessageBox.Show("Es ist keine Export Shape-Datei festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
      End Select

      ' Second stage: checks parameters that only some export types use. Types with no case here
      ' skip this stage.
      Select Case Type
        Case eExportAssiType.XML_Beobachtungen_Samson
          ' The numeric test runs before the CInt calls below, so text that is not a number gives
          ' a warning here instead of a conversion error.
          If Not clsGlobalFunctions.IsNumber(txtJahrSamson.Value) Then
            MessageBox.Show("Es ist kein gültiges Ausgabejahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          ' The accepted year range is 1900 up to and including the current year. For example,
          ' 1899 is rejected, and the current year passes both bounds.
          If CInt(txtJahrSamson.Value) < 1900 Then
            MessageBox.Show("Es ist kein gültiges Ausgabejahr festgelegt." & vbNewLine & vbNewLine &
                            "Bitte verwenden Sie eine Jahresangabe ab 1900.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          If CInt(txtJahrSamson.Value) > Now.Year Then
            MessageBox.Show("Es ist kein gültiges Ausgabejahr festgelegt." & vbNewLine & vbNewLine &
                            "Bitte verwenden Sie eine Jahresangabe bis " & Now.Year & ".", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.Shape_BatBase
          ' Winter-quarter dates are only checked when the period mode is 3. A date is accepted if
          ' either the text with "2000" appended parses as a date, or the text alone does. This
          ' lets a day-and-month entry such as 01.11. become 01.11.2000, while a full date passes
          ' the second test. IsDate parses using the current culture.
          If CDbl(cboZeitraumModus.Value) = 3 Then
            If Not IsDate(txtWinterStart.Value & "2000") And Not IsDate(txtWinterStart.Value) Then
              MessageBox.Show("Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Exit Sub
            End If
            If Not IsDate(txtWinterEnde.Value & "2000") And Not IsDate(txtWinterEnde.Value) Then
              MessageBox.Show("Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
              Exit Sub
            End If
          End If

        Case eExportAssiType.Shape_Transponierte_Orte
          If Not clsGlobalFunctions.IsNumber(txtJahrVon.Value) Then
            MessageBox.Show("Es ist kein gültiges Startjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          If Not clsGlobalFunctions.IsNumber(txtJahrBis.Value) Then
            MessageBox.Show("Es ist kein gültiges Endjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          ' The years are compared as integers after the numeric checks. Equal years, such as 2010
          ' to 2010, pass; 2011 to 2010 is rejected.
          lngStart = CInt(txtJahrVon.Value)
          lngEnd = CInt(txtJahrBis.Value)
          If lngEnd < lngStart Then
            MessageBox.Show("Das Endjahr liegt vor dem Startjahr.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.Shape_Verbreitungsgebiet
          If Not clsGlobalFunctions.IsNumber(cboBuffer.Value) Then
            MessageBox.Show("Es ist kein gültiger Puffer festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If
          ' The buffer must be at least 1 after CInt converts it, so 0 and negative values are
          ' rejected.
          If CInt(cboBuffer.Value) < 1 Then
            MessageBox.Show("Es ist kein gültiger Puffer festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.Shape_Orte
          'Nothing to do

        Case eExportAssiType.Shape_Raster
          'Nothing to do

      End Select

      ' Third stage: limits how many attribute fields may be exported, using the count that
      ' GetFields returns. Excel has no limit and GeoPackage allows 1024. Every other type,
      ' including those under Case Else, allows 255.
      Select Case Type
        Case eExportAssiType.Excel_Beobachtungen
          'Kein Limit bei Excel

        Case eExportAssiType.Shape_Beobachtungen, eExportAssiType.Shape_Transponierte_Orte, eExportAssiType.Shape_Orte
          If GetFields() > 255 Then
            MessageBox.Show("Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
          If GetFields() > 1024 Then
            MessageBox.Show("Sie können für diesen Export maximal 1024 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.MDB_Beobachtungen
          If GetFields() > 255 Then
            MessageBox.Show("Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case eExportAssiType.XML_Beobachtungen_KML, eExportAssiType.XML_Beobachtungen_GML, eExportAssiType.XML_Beobachtungen_GPX, eExportAssiType.XML_Beobachtungen_XML
          If GetFields() > 255 Then
            MessageBox.Show("Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

        Case Else
          If GetFields() > 255 Then
            MessageBox.Show("Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
          End If

      End Select

      ' CheckData runs last, after all checks that show a specific message. If it fails, only a
      ' general warning is shown.
      If CheckData = False Then
        MessageBox.Show("Die eingegebenen Daten können nicht verwendet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Exit Sub
      End If

      ' DialogResult is set before any settings are written. If writing a setting then throws, OK
      ' has already been assigned when the wrapped exception leaves this handler.
      DialogResult = DialogResult.OK

      With _App.NetObjects.Registry

        'Einstellungen übernehmen
        Select Case Type
          ' Each export type stores its last file under its own key, so each type remembers its
          ' own path. Types without a case share LastExportShapeFile.
          Case eExportAssiType.Excel_Beobachtungen
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportExcelFile", txtShapeFile.Value)
          Case eExportAssiType.MDB_Beobachtungen
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportAccessFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_GML
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGMLFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_GPX
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGPXFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_KML
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportKMLFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_XML
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportXMLFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_FloraMV
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFloraMVFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_FlorWin
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportFlorWinFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_Ornitho
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportOrnithoFile", txtShapeFile.Value)
          Case eExportAssiType.XML_Beobachtungen_Samson
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportSamsonFile", txtShapeFile.Value)

          Case eExportAssiType.Shape_BatBase
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_BatBase", txtShapeFile.Value)
          Case eExportAssiType.Shape_Orte
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Orte", txtShapeFile.Value)
          Case eExportAssiType.Shape_Raster
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Raster", txtShapeFile.Value)
          Case eExportAssiType.Shape_Transponierte_Orte
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Transponierte_Orte", txtShapeFile.Value)
          Case eExportAssiType.Shape_Verbreitungsgebiet
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile_Verbreitungsgebiet", txtShapeFile.Value)
          Case eExportAssiType.PictureDocuments
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportMBFilesFile", txtShapeFile.Value)

          Case eExportAssiType.GeoPackage_Beobachtungen
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGeoPackage", txtShapeFile.Value)
          Case eExportAssiType.GeoPackage_Orte
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportGeoPackage_Orte", txtShapeFile.Value)

          Case Else
            .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportShapeFile", txtShapeFile.Value)
        End Select

        ' From here on, settings are saved for every export type, including values that only apply
        ' to other types. This keeps each control's last value for the next time the form is
        ' opened.
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerName", txtLayerName.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrBis", txtJahrBis.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrVon", txtJahrVon.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrSamson", txtJahrSamson.Value)


        ' These values are converted with CInt before saving. A value that cannot be converted
        ' throws, and the Catch below wraps the exception.
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_Exportmodus", CInt(txtBatBase_Exportmodus.Value))
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_OrtstypAggregieren", CInt(txtBatBase_OrtstypAggregieren.Value))
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralX", txtBatBase_ZentralX.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralY", txtBatBase_ZentralY.Value)

        ' The coordinate system is stored as the integer EPSG code that the selector returns.
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSG", CInt(cboEPSG.EPSG))

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_UseAllDataFromRingnummer", chkBatBase_UseAllDataFromRingnummer.Checked)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_Zentralpunkt", chkBatBase_Zentralpunkt.Checked)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SamsonUseBewertungen", chkSamsonUseBewertungen.Checked)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "SamsonUseBeobachtungen", chkSamsonUseBeobachtungen.Checked)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Beringung", CInt(cboBeringung.Value))
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Wiederfund", CInt(cboWiederfund.Value))

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ZeitraumModus", cboZeitraumModus.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "WinterEnde", txtWinterEnde.Value)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "WinterStart", txtWinterStart.Value)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseVerwendung", chkUseVerwendung.Checked)
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseHerausgabe", chkUseHerausgabe.Checked)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportBehoerdenintern", chkExportBehoerdenintern.Checked)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Raster", CInt(cboRaster_Raster.Value))
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterGenauigkeit", CInt(cboRasterGenauigkeit_Raster.Value))
        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterModus", CInt(cboRasterModus_Raster.Value))

        ' The three options map to the values 1, 2 and 3. If none of them is checked,
        ' RasterFehlendeGenauigkeit is not written at all.
        If opt_LowToleranz_NoExport.Checked Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 1)
        If opt_LowToleranz_UseBeobachtung.Checked Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 2)
        If opt_LowToleranz_UseRasterGenauigkeit.Checked Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 3)

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", CInt(cboBuffer.Value))

        .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterGenauigkeitBeobachtungen", CInt(cboRasterGenauigkeit_Beobachtungen.Value))

        ' The tree has two levels: group nodes, and field nodes whose Tag looks up the matching
        ' clsShapeField in _Fields. A field enters the export list only if it is checked and is
        ' not a standard field, and such fields are also marked visible. Standard fields never
        ' appear in ExportFields. Every field node, checked or not, adds its user name: key K with
        ' user name N gives #K|N#.
        If Not _Fields Is Nothing Then
          For Each n As TreeListNode In TreeListView.Nodes
            For Each nn As TreeListNode In n.Nodes
              oShapeField = CType(_Fields(nn.Tag), clsShapeField)
              If nn.Checked Then
                If oShapeField.IsStandardField = False Then
                  strAddedFieldNames.Append("#" & oShapeField.Key & "#")
                  oShapeField.IsVisible = True
                End If
              End If
              strAddedUserFieldNames.Append("#" & oShapeField.Key & "|" & oShapeField.UserShapeFieldName & "#")
            Next
          Next
          ' The key ends in the integer value of Type, so each export type keeps its own field
          ' selection and field names.
          .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFields_" & CInt(Type), strAddedFieldNames.ToString)
          .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFieldNameFields_" & CInt(Type), strAddedUserFieldNames.ToString)
        End If

      End With

      ' The form closes only after all settings have been saved.
      Me.Close()

    Catch ex As Exception
      ' Any exception from validation or saving is wrapped in a message that settings could not be
      ' saved. The original exception is kept as the inner exception and passed on to the caller.
      Throw New Exception("Im Assistent-Dialog konnten die Einstellungen nicht gespeichert werden.", ex)
    Finally

    End Try
  End Sub

  ''' <summary>
  ''' Checks the final plausibility of the values selected by _ExportAssi, returning False on the
  ''' first rule that fails. Export types without a case always pass.
  ''' </summary>
  Private Function CheckData() As Boolean

    Select Case _ExportAssi
      Case eExportAssiType.Shape_Transponierte_Orte
        ' A start or end year of 0 is rejected, as is an end year before the start year. The path
        ' is checked again here, this time after trimming.
        If Transponiert_Jahr_Start = 0 Then Return False
        If Transponiert_Jahr_Ende = 0 Then Return False
        If Transponiert_Jahr_Ende < Transponiert_Jahr_Start Then Return False
        If txtShapeFile.Value.Trim = "" Then Return False
        Return True

      Case eExportAssiType.Shape_BatBase
        ' An export mode of 0 is rejected for BatBase, and so is a blank path after trimming.
        If txtBatBase_Exportmodus.Value = 0 Then Return False
        If txtShapeFile.Value.Trim = "" Then Return False

        ' The central point is only checked when its checkbox is both checked and enabled.
        ' txtExportmodus_ValueChanged disables the checkbox for the two central-point modes, so
        ' those modes skip these checks. Each coordinate must first pass the numeric test, so CDbl
        ' below only sees numeric text.
        If chkBatBase_Zentralpunkt.Checked And chkBatBase_Zentralpunkt.Enabled Then
          If Not clsGlobalFunctions.IsNumber(txtBatBase_ZentralX.Value) Then Return False
          If Not clsGlobalFunctions.IsNumber(txtBatBase_ZentralY.Value) Then Return False
          ' X must lie within -180 to 180 and Y within -90 to 90. Both are compared without
          ' rounding.
          If CDbl(txtBatBase_ZentralX.Value) < -180 Then Return False
          If CDbl(txtBatBase_ZentralX.Value) > 180 Then Return False
          If CDbl(txtBatBase_ZentralY.Value) < -90 Then Return False
          If CDbl(txtBatBase_ZentralY.Value) > 90 Then Return False
        End If

        Return True


    End Select

    ' Any export type not handled by a case above is accepted without further checks.
    Return True

  End Function

  ''' <summary>
  ''' Runs whenever the BatBase export mode changes. The two modes that compute a central point
  ''' themselves disable the central-point checkbox and both coordinate fields. Every other mode
  ''' enables them again, and CheckData only checks these controls while they are enabled.
  ''' </summary>
  Private Sub txtExportmodus_ValueChanged() Handles txtBatBase_Exportmodus.ValueChanged
    Dim o As eExportModus_Shape_BatBase = CInt(txtBatBase_Exportmodus.Value)
    Select Case o
      Case eExportModus_Shape_BatBase.Alle_Individuen_Zentralpunkt, eExportModus_Shape_BatBase.Alles_Winterquartier_Zentralpunkt
        chkBatBase_Zentralpunkt.Enabled = False
        txtBatBase_ZentralX.Enabled = False
        txtBatBase_ZentralY.Enabled = False
      Case Else
        chkBatBase_Zentralpunkt.Enabled = True
        txtBatBase_ZentralX.Enabled = True
        txtBatBase_ZentralY.Enabled = True
    End Select
  End Sub


End Class
