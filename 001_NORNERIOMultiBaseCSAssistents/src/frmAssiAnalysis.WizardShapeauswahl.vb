' Handles the wizard's events and its shapefile selection page. When the wizard finishes, it saves
' the chosen options to the registry and closes with OK. Before Next or Finish, it checks the
' current page and stops the wizard there if a check fails. Choosing a shapefile runs
' OpenAndCheckShapeFile, which sets _ShapeFile and _ShapeFilePath, guesses a coordinate system and
' fills the attribute-field drop-down and field list. Picking an attribute field then fills the
' element list with that column's distinct values, and CheckPage needs this chain to have run
' before the page can be left. _ShapeFile is disposed when the form closes.
Imports System.IO
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports ComponentFactory.Krypton.Toolkit
Imports DotSpatial.Data
Imports DevExpress.LookAndFeel
Imports Microsoft.Samples

Partial Public Class frmAssiAnalysis
    Inherits KryptonForm
#Region "Assi-Events"
    ''' <summary>
    ''' Writes every option under cApplicationName/cRegistryName so the next run can load it again;
    ''' the caller only sees OK because DialogResult is set before Close.
    ''' </summary>
    Private Sub WizardControl_FinishClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WizardControl.Finish
        With _App.NetObjects.Registry
            .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum1", txtStartZeitraum1.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum2", txtStartZeitraum2.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum3", txtStartZeitraum3.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "StartZeitraum4", txtStartZeitraum4.Value)

            .Save34uFormSetting(cApplicationName, cRegistryName, "Artentyp", cboArtenTyp.Value)

            ' Check boxes are stored as the strings "1" or "0", not as Boolean text.
            .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterfrequenz", CStr(IIf(chkJoinSynonymeRasterfrequenz.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeRasterliste", CStr(IIf(chkJoinSynonymeRasterliste.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "JoinSynonymeGroupList", CStr(IIf(chkJoinSynonymeGroupList.Checked = True, "1", "0")))

            .Save34uFormSetting(cApplicationName, cRegistryName, "Bundesland", CStr(cboBundesland.Bundesland))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Bundesland_Raster", CStr(cboBundesland_Raster.Bundesland))

            .Save34uFormSetting(cApplicationName, cRegistryName, "Artengruppe", CStr(IIf(chkArtengruppe.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Family", CStr(IIf(chkFamily.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "SystemCode", CStr(IIf(chkSystemCode.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Autor", CStr(IIf(chkAutor.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Beobachter", CStr(IIf(chkBeobachter.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Herkunft", CStr(IIf(chkHerkunft.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "LetzterFund", CStr(IIf(chkLetzterFund.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Nachweisjahre", CStr(IIf(chkNachweisjahre.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Nachweisdaten", CStr(IIf(chkNachweisdaten.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Reproduktion", CStr(IIf(chkReproduktion.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Quartiertyp", CStr(IIf(chkQuartiertyp.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Schutzstatus", CStr(IIf(chkSchutzstatus.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "SysCode", CStr(IIf(chkSysCode.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Pullus", CStr(IIf(chkPullus.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "Euring", CStr(IIf(chkEuring.Checked = True, "1", "0")))

            ' Drop-down values are stored as their integer value converted to a string.
            .Save34uFormSetting(cApplicationName, cRegistryName, "Raster", CStr(CInt(cboRaster_Raster.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "RasterIntersectsMode", CStr(CInt(cboRasterIntersectsMode.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "RasterGenauigkeit", CStr(CInt(cboRasterGenauigkeit_Raster.Value)))

            .Save34uFormSetting(cApplicationName, cRegistryName, "MaxHeight", CStr(CInt(txtMaxHeight.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "MinHeight", CStr(CInt(txtMinHeight.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "StepHeight", CStr(CInt(txtStepHeight.Value)))
            .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowHeigher", CStr(IIf(chkHeightShowHeigher.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowLower", CStr(IIf(chkHeightShowLower.Checked = True, "1", "0")))
            .Save34uFormSetting(cApplicationName, cRegistryName, "HeightShowNoValue", CStr(IIf(chkHeightShowNoValue.Checked = True, "1", "0")))

            ' Saves the shapefile path and the chosen attribute column so the shape page can start
            ' from the last selection.
            .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeFile", txtShapeFile.Value)
            .Save34uFormSetting(cApplicationName, cRegistryName, "ShapeField", txtShapeField.Value)

        End With

        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Checks the wizard page that is now shown, matched by page name, and shows a message for the
    ''' first rule that fails; pages with no rules, and any page whose checks all pass, return True.
    ''' </summary>
    Private Function CheckPage() As Boolean
        If WizardControl.SelectedPage.Name = Page_ShapeFile.Name Then
            If Not System.IO.File.Exists(txtShapeFile.Value) Then
                System.Windows.Forms.MessageBox.Show("Es wurde keine gültige Shape-Datei angegeben.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
            ' A path can exist on disk while _ShapeFile is Nothing, because OpenAndCheckShapeFile
            ' clears it for files it rejects.
            If _ShapeFile Is Nothing Then
                System.Windows.Forms.MessageBox.Show("Die Shape-Datei konnte nicht geöffnet werden.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If

            ' The reference system is read again from the file's projection data; the guessed
            ' value that OpenAndCheckShapeFile put into cboEPSGShape is not used here, so a file
            ' that only got a guessed system still fails when EPSG is 0.
            Dim SourceCoordSys As New clsCoordinateSystem
            SourceCoordSys.FromESRIPRJFile(txtShapeFile.Value)
            If SourceCoordSys.EPSG = 0 Then
                System.Windows.Forms.MessageBox.Show("Es wurde kein gültiges Referenzsystem für die Shape-Datei ausgewählt.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Matches the placeholder entry that OpenAndCheckShapeFile puts first in the
            ' drop-down, so the user must pick a real column.
            If txtShapeField.Value.Trim.ToLower = "- keine Auswahl -".Trim.ToLower Then
                System.Windows.Forms.MessageBox.Show("Es wurde kein Attributfeld für die Elementauswahl ausgewählt.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If

        ElseIf WizardControl.SelectedPage.Name = Page_ShapeElements.Name Then
            ' At least one distinct value from the chosen attribute column must be checked before
            ' moving on.
            If lstGebietsliste_ShapeElements.CheckedItems.Count = 0 Then
                System.Windows.Forms.MessageBox.Show("Es wurden keine Elemente für die Auswertung ausgewählt.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
        ElseIf WizardControl.SelectedPage.Name = Page_RasterAuswertung.Name Then
            ' The combination of the whole country with the LAEA1 grid is rejected on the grid
            ' analysis page.
            If Me.Bundesland_Raster = eStateName_DE.Deutschland AndAlso Me.RasterTyp_Raster = clsFunctions.eRasterType.LAEA1 Then
                System.Windows.Forms.MessageBox.Show("Bei der Bundeslandauswahl [Deutschland] ist die Rasterauswahl [LAEA 1] nicht zulässig.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Return True
    End Function
    ''' <summary>
    ''' Shares CheckPage with BeforeFinish; setting Cancel keeps the wizard on the current page.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        If Not CheckPage() Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Runs the same page check before Finish, so the page shown when Finish is pressed is checked
    ''' as well.
    ''' </summary>
    Private Sub WizardControl_BeforeFinish(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeFinish
        If Not CheckPage() Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Every branch, Case Else included, opens the same general analysis help topic, so the
    ''' analysis type does not yet change which help is shown.
    ''' </summary>
    Private Sub WizardControl_Help(ByVal sender As Object, ByVal e As System.EventArgs) Handles WizardControl.Help
        If _App Is Nothing Then Exit Sub
        Select Case _AnalysisType
            Case eAnalysisType.Ameise
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Sag
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Klos
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Key
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Kez
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Energy
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Streifen
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Inv
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.PrioAB
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.PrioPF
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.PrioSP
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Quartiertyp
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Gefährdung
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Rodung
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.NBKLock
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Key2Kez
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.RL
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Habitatuebersicht
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case eAnalysisType.Artenliste
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
            Case Else
                _App.System.ShowHelp(eHelpContext.Auswertung_Allgemein, "")
        End Select
    End Sub

    ''' <summary>
    ''' Sends the title bar help button to the wizard's help handler, which ignores its arguments;
    ''' Cancel stops the form's default help handling.
    ''' </summary>
    Private Sub frmAssiAnalysis_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        WizardControl_Help(Nothing, Nothing)
        e.Cancel = True
    End Sub
#End Region
#Region "Seite Ausgabemodus"
    ''' <summary>
    ''' Both radio buttons use this handler; because they exclude each other, adding a series to an
    ''' existing chart locks the height range and turns off the show options, while a new chart
    ''' unlocks them.
    ''' </summary>
    Private Sub optNeuesDiagramm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAddSerieToChart.CheckedChanged, optNeuesDiagramm.CheckedChanged
        txtMaxHeight.IsReadOnly = optAddSerieToChart.Checked
        txtMinHeight.IsReadOnly = optAddSerieToChart.Checked
        txtStepHeight.IsReadOnly = optAddSerieToChart.Checked
        chkHeightShowHeigher.Enabled = optNeuesDiagramm.Checked
        chkHeightShowLower.Enabled = optNeuesDiagramm.Checked
        chkHeightShowNoValue.Enabled = optNeuesDiagramm.Checked
    End Sub
#End Region
#Region "Seite Shapeauswahl"
    'Shapefile Seite
    Private Sub txtFileName_ButtonClick(ByVal Sender As System.Object) Handles txtShapeFile.ButtonClick
        ' Lets the user pick a .shp file, starting in the folder of the file chosen last time.
        Dim FileDialog = New OpenFileDialog

        '----- Filename-Dialog vorbereiten
        Dim AusgabeDatei As String = ""
        With FileDialog
            .Filter = "ESRI-Shape-Dateien|*.shp"
            .FilterIndex = 1

            ' The last path is kept in the registry; only its folder is used as the start folder,
            ' and an empty value leaves the start folder to the dialog.
            AusgabeDatei = _App.NetObjects.Registry.Get34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", "")

            If AusgabeDatei <> "" Then
                Dim AusgabeFile As New System.IO.FileInfo(AusgabeDatei)
                AusgabeDatei = AusgabeFile.DirectoryName
            End If


            .InitialDirectory = AusgabeDatei
            .Title = cApplicationName
            .CheckPathExists = True
            ' RestoreDirectory puts the process's current directory back after the dialog, so the
            ' pick does not change where relative paths resolve.
            .RestoreDirectory = True
            .DefaultExt = "*.shp"
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            AusgabeDatei = .FileName
            If AusgabeDatei = "" Then
                Exit Sub
            End If
            ' The path is saved before it is assigned, and the assignment below raises
            ' ValueChanged, which opens and checks the file.
            _App.NetObjects.Registry.Save34uFormSetting(cApplicationName, cRegistryName, "LastOpenShapeFile", AusgabeDatei)
        End With

        txtShapeFile.Value = AusgabeDatei
    End Sub

    ''' <summary>
    ''' Every change to the path box, typed or picked, opens the file again and shows messages for
    ''' problems.
    ''' </summary>
    Private Sub txtFileName_ValueChanged(ByVal Sender As System.Object) Handles txtShapeFile.ValueChanged
        OpenAndCheckShapeFile(txtShapeFile.Value, True)
    End Sub

    ''' <summary>
    ''' Returns True when the file is open and valid, or when the path equals the file already
    ''' loaded; returns False when the file is rejected, after clearing the path box; other errors
    ''' reset the state and are rethrown wrapped.
    ''' </summary>
    Private Function OpenAndCheckShapeFile(ByVal ShapeFile As String, ByVal ShowMsg As Boolean) As Boolean
        Try
            ' DoEvents lets the wait cursor paint before a possibly slow file open.
            Me.UseWaitCursor = True
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Stops work when the path has not changed; it also ends the nested call made when
            ' this method writes txtShapeFile.Value, if that write raises ValueChanged.
            If ShapeFile = _ShapeFilePath Then
                Return True
            End If
            ' Clears the old path, reference system, elements and fields first, so a failed
            ' attempt leaves nothing from the previous file.
            _ShapeFilePath = ""
            cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Unknown
            lstGebietsliste_ShapeElements.Items.Clear()
            lstGebietsliste_ShapeFields.Items.Clear()

            ' An empty path is refused quietly, with no message.
            If ShapeFile.Trim = "" Then
                Return False
            End If
            If Not System.IO.File.Exists(ShapeFile.Trim) Then
                If ShowMsg Then
                    System.Windows.Forms.MessageBox.Show("Bitte geben Sie eine gültige Shape-Datei an.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End If
                ' Clearing the path box here and in the branches below may re-enter through
                ' ValueChanged with an empty string, which returns at once because _ShapeFilePath
                ' was already cleared.
                _ShapeFile = Nothing
                txtShapeFile.Value = ""
                Return False
            End If

            ' Nothing means the library could not open the file; the message below suggests the
            ' file may be locked by another program.
            _ShapeFile = NORNERIO.Standard.GIS.clsFunctions.OpenShapeFile(ShapeFile.Trim)
            If _ShapeFile Is Nothing Then
                If ShowMsg Then
                    _App.System.MainWindow.ShowTaskDialog(cApplicationName, "Die gewählte Shape-Datei kann nicht geöffnet werden.", TaskDialogIcon.Warning, "Bitte prüfen Sie, ob die Datei nicht bereits verwendet wird.", TaskDialogCommonButtons.Ok, "", 250, "", TaskDialogIcon.Information)
                End If
                txtShapeFile.Value = ""
                Return False
            End If
            ' Only polygon shapefiles are accepted, because their elements are used as areas for
            ' the analysis.
            If _ShapeFile.FeatureType <> DotSpatial.Data.FeatureType.Polygon Then
                System.Windows.Forms.MessageBox.Show("Die angegebene Shape-Datei ist keine Polygon-Shape-Datei.", cApplicationName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                _ShapeFile = Nothing
                txtShapeFile.Value = ""
                Return False
            End If
            ' A file with no features gives no elements to select, so it is refused.
            If _ShapeFile.NumRows = 0 Then
                If ShowMsg Then
                    System.Windows.Forms.MessageBox.Show("Die gewählte Shape-Datei enthält keine Elemente.", _App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                End If
                _ShapeFile = Nothing
                txtShapeFile.Value = ""
                Return False
            End If
            ' Brings Extent up to date with the features, since the fallback below reads it.
            _ShapeFile.UpdateExtent()

            ' Uses the projection data first and accepts it only when it gives a positive EPSG
            ' code.
            If _App.NetObjects.CoordSys.FromESRIPRJFile(ShapeFile.Trim) AndAlso _App.NetObjects.CoordSys.EPSG > 0 Then
                cboEPSGShape.EPSG = CType(_App.NetObjects.CoordSys.EPSG, clsCoordinateSystems.eKnownEPSGSystems)
            Else
                ' Otherwise guesses from the middle X value of the extent; for example MinX
                ' 3,400,000 and MaxX 3,600,000 give 3,500,000, which is below 4,000,000 and picks
                ' Gauss-Krüger zone 3, since Gauss-Krüger eastings begin with their zone digit.
                Dim RechtsWert As Double = (_ShapeFile.Extent.MaxX + _ShapeFile.Extent.MinX) / 2
                ' Values below 180, negatives included, are read as degrees, so WGS 84 geographic
                ' coordinates are assumed.
                If RechtsWert < 180 Then
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.Geogr_Koordinaten_WGS_84
                ElseIf RechtsWert < 3000000 Then
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.GaussKrugerZone2
                ElseIf RechtsWert < 4000000 Then
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.GaussKrugerZone3
                ElseIf RechtsWert < 5000000 Then
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.GaussKrugerZone4
                ElseIf RechtsWert < 6000000 Then
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.GaussKrugerZone5
                Else
                    cboEPSGShape.EPSG = clsCoordinateSystems.eKnownEPSGSystems.ETRS89_UTM33N_zEN
                End If
            End If

            ' The trimmed path is stored before being written back to the box, so a nested
            ' ValueChanged call sees the same path and returns early.
            _ShapeFilePath = ShapeFile.Trim
            txtShapeFile.Value = _ShapeFilePath
            txtShapeField.Type = Eingabe.eType.DropDownList
            txtShapeField.IsReadOnly = False
            txtShapeField.Clear()
            ' The placeholder comes first so no column is selected by default; CheckPage refuses
            ' it.
            txtShapeField.AddItem("- keine Auswahl -", "- keine Auswahl -", "", Nothing)
            ' Each column goes into the drop-down, with its name as the value and its caption as
            ' the display text, and also into the fields check list.
            For Each Spalte As DataColumn In _ShapeFile.GetColumns
                txtShapeField.AddItem(Spalte.ColumnName, Spalte.Caption, "", Nothing)
                lstGebietsliste_ShapeFields.Items.Add(New KryptonListItem(Spalte.ColumnName))
            Next
            ' Choosing the placeholder raises the field change handler, which leaves the element
            ' list empty because no column has that name.
            txtShapeField.Value = "- keine Auswahl -"

            Return True
        Catch ex As Exception
            _ShapeFile = Nothing
            _ShapeFilePath = ""
            txtShapeFile.Value = ""
            Throw New System.Exception("Das Öffnen und Prüfen der Shape-Datei war nicht erfolgreich.", ex)

        Finally
            Me.UseWaitCursor = False
            Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' ItemCheck fires before CheckedItems changes, so callers pass the coming change; for example,
    ''' with 2 items checked and a third being checked, 2 + 1 gives "3 Elemente ausgewählt".
    ''' </summary>
    Private Sub RefreshShapeElementsSelectedItemsText(Optional ByVal AddItemCount As Integer = 0)
        Select Case lstGebietsliste_ShapeElements.CheckedItems.Count + AddItemCount
            Case 0
                HeaderGroupShapeElements.ValuesSecondary.Description = "keine Elemente ausgewählt"
            Case = 1
                HeaderGroupShapeElements.ValuesSecondary.Description = "1 Element ausgewählt"
            Case Else
                HeaderGroupShapeElements.ValuesSecondary.Description = CStr(lstGebietsliste_ShapeElements.CheckedItems.Count + AddItemCount) & " Elemente ausgewählt"
        End Select
    End Sub
    ''' <summary>
    ''' Same counting as the elements caption, but for the attribute field list.
    ''' </summary>
    Private Sub RefreshShapeFieldsSelectedItemsText(Optional ByVal AddItemCount As Integer = 0)
        Select Case lstGebietsliste_ShapeFields.CheckedItems.Count + AddItemCount
            Case 0
                HeaderGroupShapeFields.ValuesSecondary.Description = "keine Attributfelder ausgewählt"
            Case = 1
                HeaderGroupShapeFields.ValuesSecondary.Description = "1 Attributfeld ausgewählt"
            Case Else
                HeaderGroupShapeFields.ValuesSecondary.Description = CStr(lstGebietsliste_ShapeFields.CheckedItems.Count + AddItemCount) & " Attributfelder ausgewählt"
        End Select
    End Sub

    ''' <summary>
    ''' Releases the open shapefile when the form closes, whatever the dialog result.
    ''' </summary>
    Private Sub frmAssiAnalysis_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        _ShapeFile?.Dispose()
        _ShapeFile = Nothing
    End Sub

    ''' <summary>
    ''' Turns the check change that is about to happen into an offset of -1, +1 or 0 for the
    ''' caption; changes to or from the indeterminate state count as 0.
    ''' </summary>
    Private Sub lstGebietsliste_ShapeElements_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstGebietsliste_ShapeElements.ItemCheck
        If e.CurrentValue = CheckState.Checked AndAlso e.NewValue = CheckState.Unchecked Then
            RefreshShapeElementsSelectedItemsText(-1)
        ElseIf e.CurrentValue = CheckState.Unchecked AndAlso e.NewValue = CheckState.Checked Then
            RefreshShapeElementsSelectedItemsText(+1)
        Else
            RefreshShapeElementsSelectedItemsText(0)
        End If
    End Sub

    ''' <summary>
    ''' Same offset logic for the attribute field check list.
    ''' </summary>
    Private Sub lstGebietsliste_ShapeFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles lstGebietsliste_ShapeFields.ItemCheck
        If e.CurrentValue = CheckState.Checked AndAlso e.NewValue = CheckState.Unchecked Then
            RefreshShapeFieldsSelectedItemsText(-1)
        ElseIf e.CurrentValue = CheckState.Unchecked AndAlso e.NewValue = CheckState.Checked Then
            RefreshShapeFieldsSelectedItemsText(+1)
        Else
            RefreshShapeFieldsSelectedItemsText(0)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the element list from the chosen column, with one entry per distinct value.
    ''' </summary>
    Private Sub txtShapeField_ValueChanged(ByVal Sender As System.Object) Handles txtShapeField.ValueChanged
        Dim ItemNames As New List(Of String)

        If _ShapeFile Is Nothing Then Exit Sub
        If _ShapeFile.DataTable Is Nothing Then Exit Sub
        Dim DataTable As DataTable = _ShapeFile.DataTable
        ' Exits when the placeholder or an unknown name is chosen, leaving the element list as it
        ' was.
        If Not DataTable.Columns.Contains(Me.txtShapeField.Value.Trim) Then Exit Sub

        lstGebietsliste_ShapeElements.BeginUpdate()

        ' Clearing removes all checks, so the user must select elements again after changing the
        ' column.
        lstGebietsliste_ShapeElements.Items.Clear()
        For Each Reihe As System.Data.DataRow In DataTable.Rows
            ' Values are compared after trimming and lowercasing, so "Nord" and " nord " give one
            ' entry, shown with the text of the first row that has it.
            If ItemNames.Contains(NZ(Reihe(Me.txtShapeField.Value.Trim), "").ToString.Trim.ToLower) Then
                Continue For
            End If
            Dim Item As New KryptonListItem(CStr(NZ(Reihe(Me.txtShapeField.Value.Trim), "")))
            lstGebietsliste_ShapeElements.Items.Add(Item)

            ItemNames.Add(NZ(Reihe(Me.txtShapeField.Value.Trim), "").ToString.Trim.ToLower)
        Next

        lstGebietsliste_ShapeElements.EndUpdate()
        ' Captions are refreshed without an offset because no check change is pending here.
        RefreshShapeElementsSelectedItemsText()
        RefreshShapeFieldsSelectedItemsText()
    End Sub

    ''' <summary>
    ''' Checks every element; BeginUpdate and EndUpdate hold back repainting while the items change.
    ''' </summary>
    Private Sub cmdGebietsliste_ShapeElements_CheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGebietsliste_ShapeElements_CheckAll.Click
        lstGebietsliste_ShapeElements.BeginUpdate()

        Dim LI As Integer
        For LI = 0 To lstGebietsliste_ShapeElements.Items.Count() - 1
            lstGebietsliste_ShapeElements.SetItemChecked(LI, True)
        Next

        lstGebietsliste_ShapeElements.EndUpdate()
        ' Refreshes the caption from the final checked count once all items are checked.
        RefreshShapeElementsSelectedItemsText()
    End Sub

#End Region

End Class
