' Validates the export wizard's inputs when Finish is clicked, saves every wizard setting and the
' chosen attribute fields in the registry, and then closes the form with an OK result. Validation
' runs in three stages: type-specific checks on years, dates and buffer, a limit on the attribute
' field count, and CheckData. The value-changed handlers enable or disable the BatBase central
' point and winter date controls, and the Finish checks and CheckData read that enabled state. The
' tree list region builds a field-name column and an editable target-name column, and restricts
' editing to the target names of child nodes. It also restarts a timer on each check change and
' passes edited names on to EndEdit and WriteVisibleStatusToList.
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraRichEdit
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NetTopologySuite
Imports NetTopologySuite.Geometries
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports NetTopologySuite.IO
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls.Reports
Imports NORNERIO.Standard.BaseClasses
Imports System.Drawing.Imaging
Imports System.Drawing
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Windows.Forms
Imports NORNERIO.Standard.Components

Namespace DevEx
Partial Public Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase


    ''' <summary>
    ''' Each failed check shows a message and leaves with Exit Sub, so the form stays open and
    ''' nothing is saved. Only when every stage passes are DialogResult, the registry values and
    ''' Close reached, in that order.
    ''' </summary>
    Private Sub WizardControlPage1_FinishClick(sender As Object, e As EventArgs) Handles WizardControl.Finish
        ' ExportFields and UserFieldnameFields are filled only in the tree walk near the end and
        ' are saved as single delimited strings.
        Dim ExportFields As New System.Text.StringBuilder
        Dim UserFieldnameFields As New System.Text.StringBuilder
        Dim Field As clsShapeField

        Try
            Dim JahrVon As Integer
            Dim JahrBis As Integer


            ' The output path is required for every export type, so this is checked before any
            ' type-specific validation.
            If txtShapeFile.Value.Trim = "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Ausgabedatei angegeben", "Bitte geben Sie eine Ausgabedatei an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' The first stage checks only the inputs that belong to the selected export type.
            ' Shape_Orte and Shape_Raster have no extra checks, and types not listed fall through
            ' with none.
            Select Case Type
                Case eExportAssiType.XML_Beobachtungen_Samson

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahrSamson.Value) = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Ausgabejahr", "Es ist kein gültiges Ausgabejahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    Else
                        ' The accepted year range is 1900 up to the current year, both ends
                        ' inclusive. For example, 1900 and the current year pass, while 1899 and
                        ' next year are rejected.
                        If CType(txtJahrSamson.Value, Integer) < 1900 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Ausgabejahr", "Es ist kein gültiges Ausgabejahr festgelegt." & vbNewLine & vbNewLine & "Bitte verwenden Sie eine Jahresangabe ab 1900.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        Else
                            If CType(txtJahrSamson.Value, Integer) > Now.Year Then
                                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Ausgabejahr", "Es ist kein gültiges Ausgabejahr festgelegt." & vbNewLine & vbNewLine & "Bitte verwenden Sie eine Jahresangabe bis " & Now.Year & ".", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                                Exit Sub
                            End If
                        End If
                    End If

                Case eExportAssiType.Shape_BatBase
                    ' Mode 3 is also the value that cboZeitraumModus_ValueChanged uses to enable
                    ' the winter date boxes. The winter dates are therefore validated only when
                    ' those boxes are in use.
                    If CDbl(cboZeitraumModus.Value) = 3 Then
                        ' A date is accepted either as a full date or as text that forms a date
                        ' once "2000" is appended. An entry without a year, such as "01.11.", is
                        ' therefore tested as "01.11.2000", but whether that parses depends on the
                        ' current culture.
                        If ((IsDate(txtWinterStart.Value & "2000") = False) And (IsDate(txtWinterStart.Value) = False)) Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startdatum", "Es ist kein gültiges Startdatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                        If ((IsDate(txtWinterEnde.Value & "2000") = False) And (IsDate(txtWinterEnde.Value) = False)) Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Enddatum", "Es ist kein gültiges Enddatum für das Winterquartier festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If
                    End If

                Case eExportAssiType.Shape_Transponierte_Orte
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahrVon.Value) = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Startjahr", "Es ist kein gültiges Startjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtJahrBis.Value) = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiges Endjahr", "Es ist kein gültiges Endjahr festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                    ' Both years are known to be numeric at this point. Only the order is checked
                    ' here, so equal years (one single year) are allowed.
                    JahrVon = CType(txtJahrVon.Value, Integer)
                    JahrBis = CType(txtJahrBis.Value, Integer)
                    If JahrBis < JahrVon Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Endjahr vor Startjahr", "Das Endjahr liegt vor dem Startjahr.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                Case eExportAssiType.Shape_Verbreitungsgebiet

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboBuffer.Value) = False Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Puffer", "Es ist kein gültiger Puffer festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    Else
                        ' A buffer below 1 is rejected, so 0 and negative values fail even though
                        ' they are numeric.
                        If CType(cboBuffer.Value, Integer) < 1 Then
                            clsTaskDialog.ZeigeMeldung(Nothing, "Ungültiger Puffer", "Es ist kein gültiger Puffer festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                            Exit Sub
                        End If

                    End If

                Case eExportAssiType.Shape_Orte

                Case eExportAssiType.Shape_Raster

            End Select


            ' The second stage compares the count returned by GetFields with a per-format maximum.
            ' GeoPackage types allow 1024, Excel has no limit, and every other type, including any
            ' type not listed, allows 255.
            Select Case Type
                Case eExportAssiType.Excel_Beobachtungen

                Case eExportAssiType.Shape_Beobachtungen, eExportAssiType.Shape_Transponierte_Orte, eExportAssiType.Shape_Orte
                    If GetFields() > 255 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                Case eExportAssiType.GeoPackage_Beobachtungen, eExportAssiType.GeoPackage_Orte
                    If GetFields() > 1024 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 1024 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                Case eExportAssiType.MDB_Beobachtungen
                    If GetFields() > 255 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If

                Case eExportAssiType.XML_Beobachtungen_GML, eExportAssiType.XML_Beobachtungen_KML, eExportAssiType.XML_Beobachtungen_GPX, eExportAssiType.XML_Beobachtungen_XML
                    If GetFields() > 255 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
                Case Else
                    If GetFields() > 255 Then
                        clsTaskDialog.ZeigeMeldung(Nothing, "Zu viele Attributfelder", "Sie können für diesen Export maximal 255 Attributfelder angeben.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        Exit Sub
                    End If
            End Select

            ' CheckData runs after the type-specific checks and repeats some of them against other
            ' properties. It also adds the BatBase central point range tests.
            If CheckData() = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Ungültige Eingaben", "Die eingegebenen Daten können nicht verwendet werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If


            ' The OK result is set before the registry writes. If a write throws, the Catch below
            ' rethrows while DialogResult is already OK, and Close is not reached.
            Me.DialogResult = Windows.Forms.DialogResult.OK

            With _App.NetObjects.Registry

                ' Each export type keeps its own last-used output path, so switching formats does
                ' not overwrite the path of another format. Types not listed here, such as
                ' Shape_Beobachtungen, share the "LastExportShapeFile" key.
                Select Case Type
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

                ' Every setting from this point on is saved whatever the export type. Inputs on
                ' pages the current type never showed are written with their current values as
                ' well.
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LayerName", txtLayerName.Value)

                ' The year boxes are saved as their raw values, not as the integers checked above.
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrBis", txtJahrBis.Value)
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrVon", txtJahrVon.Value)
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrSamson", txtJahrSamson.Value)

                ' The export mode and combo values are converted with CInt, while the central
                ' point coordinates are stored unconverted.
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_Exportmodus", CInt(txtBatBase_Exportmodus.Value))
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_OrtstypAggregieren", CInt(txtBatBase_OrtstypAggregieren.Value))
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralX", txtBatBase_ZentralX.Value)
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BatBase_ZentralY", txtBatBase_ZentralY.Value)
                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "EPSG", CStr(cboEPSG.EPSG))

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
                ' The three option buttons map to 1, 2 and 3. If none is checked, no value is
                ' written and the value stored earlier stays in the registry.
                If opt_LowToleranz_NoExport.Checked = True Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 1)
                If opt_LowToleranz_UseBeobachtung.Checked = True Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 2)
                If opt_LowToleranz_UseRasterGenauigkeit.Checked = True Then .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterFehlendeGenauigkeit", 3)

                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Puffer", CInt(cboBuffer.Value))

                .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "RasterGenauigkeitBeobachtungen", CInt(cboRasterGenauigkeit_Beobachtungen.Value))

                ' When _Fields is Nothing, the tree walk and both field strings are skipped, and
                ' the field selections stored for this type stay as they were.
                If _Fields IsNot Nothing Then
                    ' Only two levels are walked: root nodes act as groups, and each child's Tag
                    ' holds the key used to look up its clsShapeField in _Fields.
                    For Each root As TreeListNode In TreeListView.Nodes
                        For Each value As TreeListNode In root.Nodes
                            Field = _Fields.Item(CType(value.Tag, String))
                            ' Only checked fields that are not standard fields go into
                            ' ExportFields and are marked visible. Unchecked fields keep whatever
                            ' IsVisible value they already had.
                            If value.Checked = True Then
                                If Field.IsStandardField = False Then
                                    ExportFields.Append("#" & Field.Key & "#")
                                    Field.IsVisible = True
                                End If
                            End If

                            ' Every child is recorded with its target name, whether checked or
                            ' not. For example, with field A (named "ART") checked and field B
                            ' (named "DAT") unchecked, ExportFields becomes "#A#" and this string
                            ' becomes "#A|ART##B|DAT#".
                            UserFieldnameFields.Append("#" & Field.Key & "|" & Field.UserShapeFieldName & "#")

                        Next
                    Next

                    ' The numeric value of Type is appended to both keys, so each export type
                    ' stores its own field selection and its own field names.
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ExportFields_" & CInt(Type).ToString(), ExportFields.ToString())
                    .Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UserFieldNameFields_" & CInt(Type).ToString(), UserFieldnameFields.ToString())

                End If

            End With

            Me.Close()

        Catch ex As Exception
            ' Any failure during validation or saving is rethrown with a German message, and the
            ' original exception is kept as the inner exception.
            Throw New Exception("Im Assistent-Dialog konnten die Einstellungen nicht gespeichert werden.", ex)
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Returns False on the first rule that fails and True if none fail. Export types without a
    ''' case here always pass. The switch reads _ExportAssi, whereas the Finish handler switches on
    ''' Type.
    ''' </summary>
    Private Function CheckData() As Boolean
        Select Case _ExportAssi
            Case eExportAssiType.Shape_Transponierte_Orte
                ' A start or end year of 0 counts as unset and is rejected before the order of the
                ' two years is compared.
                If Transponiert_Jahr_Start = 0 Then Return False
                If Transponiert_Jahr_Ende = 0 Then Return False
                If Transponiert_Jahr_Ende < Transponiert_Jahr_Start Then Return False
                If txtShapeFile.Value.Trim = "" Then Return False

            Case eExportAssiType.Shape_BatBase
                ' Export mode 0 is rejected, so a mode must be chosen before BatBase export can
                ' finish.
                If CDbl(txtBatBase_Exportmodus.Value) = 0 Then Return False

                If txtShapeFile.Value.Trim = "" Then Return False

                ' The coordinates are checked only when the box is both checked and enabled.
                ' txtExportmodus_ValueChanged disables it for BaseArt and BaseArtGruppe, so in
                ' those modes any text in the X and Y boxes is ignored.
                If chkBatBase_Zentralpunkt.Checked = True And chkBatBase_Zentralpunkt.Enabled = True Then
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBatBase_ZentralX.Value) = False Then Return False
                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtBatBase_ZentralY.Value) = False Then Return False

                    ' The values are compared without rounding, so an X of 180.4 fails as
                    ' well as 180.6.
                    If CDbl(txtBatBase_ZentralX.Value) < -180 Then Return False
                    If CDbl(txtBatBase_ZentralX.Value) > 180 Then Return False

                    ' Y is limited to -90 through 90 and X to -180 through 180, both ends
                    ' inclusive. An X of -180 or a Y of 90 is therefore accepted.
                    If CDbl(txtBatBase_ZentralY.Value) < -90 Then Return False
                    If CDbl(txtBatBase_ZentralY.Value) > 90 Then Return False
                End If

        End Select

        Return True

    End Function

#Region "Eventhandler"
    ''' <summary>
    ''' Keeps the central point controls in step with the export mode. This enabled state decides
    ''' whether CheckData validates the coordinates at all.
    ''' </summary>
    Private Sub txtExportmodus_ValueChanged() Handles txtBatBase_Exportmodus.ValueChanged
        Dim Value As eExportModus_Shape_BatBase


        ' The raw value is cast straight to the enum. Any value other than the two listed members,
        ' including 0, takes the Case Else branch and enables the controls.
        Value = CType(txtBatBase_Exportmodus.Value, eExportModus_Shape_BatBase)

        Select Case Value
            Case eExportModus_Shape_BatBase.BaseArt, eExportModus_Shape_BatBase.BaseArtGruppe
                chkBatBase_Zentralpunkt.Enabled = False
                txtBatBase_ZentralX.Enabled = False
                txtBatBase_ZentralY.Enabled = False

            Case Else
                chkBatBase_Zentralpunkt.Enabled = True
                txtBatBase_ZentralX.Enabled = True
                txtBatBase_ZentralY.Enabled = True

        End Select

    End Sub

    ''' <summary>
    ''' Mode 3 is the only value that enables the winter start and end boxes. The Finish handler
    ''' validates these dates only under that same mode.
    ''' </summary>
    Private Sub cboZeitraumModus_ValueChanged() Handles cboZeitraumModus.ValueChanged
        If CDbl(cboZeitraumModus.Value) = 3 Then
            txtWinterStart.Enabled = True
            txtWinterEnde.Enabled = True
        Else
            txtWinterStart.Enabled = False
            txtWinterEnde.Enabled = False
        End If
    End Sub

#End Region

#Region "Treeview"
    ''' <summary>
    ''' Creates each column only on the first call, so repeated calls never add duplicate columns.
    ''' The target caption is refreshed on every call, so it always matches the current Type.
    ''' </summary>
    Private Sub SpaltenSicherstellen()
        If _colFeld Is Nothing Then _colFeld = SpalteAnlegen("Feldname", False)
        ' The target column is created without a caption because the caption is set right after
        ' from Zielspaltenname.
        If _colZiel Is Nothing Then _colZiel = SpalteAnlegen("", True)

        _colZiel.Caption = Zielspaltenname()
    End Sub

    ''' <summary>
    ''' Maps the export type to the caption of the editable name column. Both GeoPackage types share
    ''' one caption, and every type not listed falls back to the shape wording.
    ''' </summary>
    Private Function Zielspaltenname() As String
        Select Case Type
            Case eExportAssiType.Excel_Beobachtungen
                Return "Excel-Feldname"
            Case eExportAssiType.MDB_Beobachtungen
                Return "Access-Feldname"
            Case eExportAssiType.XML_Beobachtungen_GML
                Return "GML-Feldname"
            Case eExportAssiType.XML_Beobachtungen_GPX
                Return "GPX-Feldname"
            Case eExportAssiType.XML_Beobachtungen_KML
                Return "KML-Feldname"
            Case eExportAssiType.XML_Beobachtungen_XML
                Return "XML-Feldname"
            Case eExportAssiType.GeoPackage_Orte
                Return "Datenbank-Feldname"
            Case eExportAssiType.GeoPackage_Beobachtungen
                Return "Datenbank-Feldname"
            Case Else
                Return "Shape-Feldname"
        End Select

    End Function

    ''' <summary>
    ''' Building the columns on Load means they exist before the tree is filled and before any
    ''' editor or cell event compares a column with _colZiel.
    ''' </summary>
    Private Sub frmAssiShapeExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SpaltenSicherstellen()
    End Sub

    ''' <summary>
    ''' The function name serves as the return variable, so the new column is returned after it is
    ''' configured.
    ''' </summary>
    Private Function SpalteAnlegen(Beschriftung As String, Bearbeitbar As Boolean) As TreeListColumn
        SpalteAnlegen = TreeListView.Columns.Add()
        With SpalteAnlegen
            .Caption = Beschriftung : .Width = 214
            ' Count - 1 is the index of the column just added, so each new column is shown after
            ' the existing ones. The field-name column therefore comes first and the target column
            ' second.
            .VisibleIndex = TreeListView.Columns.Count - 1
            .OptionsColumn.AllowEdit = Bearbeitbar
            ' Sorting and moving are turned off so users cannot reorder the rows or the two
            ' columns.
            .OptionsColumn.AllowSort = False
            .OptionsColumn.AllowMove = False
        End With
    End Function

    ''' <summary>
    ''' Disabling and then re-enabling the timer restarts its 200 ms countdown. A burst of check
    ''' changes, such as a parent check cascading to its children, therefore ends in a single tick
    ''' 200 ms after the last change.
    ''' </summary>
    Private Sub HakenGeaendert()
        _TimerCheckChanged.Enabled = False
        _TimerCheckChanged.Interval = 200
        _TimerCheckChanged.Enabled = True
    End Sub

    Private Sub TreeListView_AfterCheckNode(sender As Object, e As NodeEventArgs) Handles TreeListView.AfterCheckNode
        HakenGeaendert()
    End Sub

    ''' <summary>
    ''' Opens an editor only for a child node's cell in the target column that already shows text.
    ''' All other cells, root rows and blank target cells are cancelled.
    ''' </summary>
    Private Sub TreeListView_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TreeListView.ShowingEditor
        Dim n As TreeListNode

        n = TreeListView.FocusedNode

        ' The empty Then branch lets the allowed case fall through to the blank-text test. Every
        ' other combination is cancelled and the handler exits.
        If (Not n Is Nothing) AndAlso (Not n.ParentNode Is Nothing) AndAlso (TreeListView.FocusedColumn Is _colZiel) Then

        Else
            e.Cancel = True
            Exit Sub
        End If

        ' For example, a child row whose target name shows as "" or only spaces cannot be edited,
        ' while a row showing "ART" can.
        If TreeListView.GetRowCellDisplayText(n, _colZiel).Trim = "" Then
            e.Cancel = True
        End If

    End Sub

    Private Sub TreeListView_CellValueChanged(sender As Object, e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles TreeListView.CellValueChanged
        ' Changes raised while _IsLoading is set are ignored, so filling the tree does not trigger
        ' EndEdit or rewrite the visible status.
        If _IsLoading Then Exit Sub

        If Not e.Column Is _colZiel Then Exit Sub

        ' A Nothing value is turned into an empty string by NZ before it is passed to EndEdit, so
        ' EndEdit always receives a string.
        EndEdit(e.Node, CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(e.Value, "")))

        ' WriteVisibleStatusToList is called after EndEdit, once the edited target name has been
        ' handled.
        WriteVisibleStatusToList()
    End Sub

#End Region


End Class
End Namespace
