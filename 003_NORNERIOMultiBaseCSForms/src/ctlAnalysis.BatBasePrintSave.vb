' Runs the BatBase analyses and handles printing and exporting of the analysis results.
' DoAnalysis_BatBase takes the records listed in _GUIDs through a fixed pipeline. It can first
' widen them to all records with matching ring numbers, then fills the objects and checks them,
' and then builds one result type into the grid. The chart methods (SelectPrinter,
' ShowPrintPreview, PrintChart, SaveChartData, SaveChart) all work on ChartControl and do nothing
' unless the chart flag is set, while SaveGrid exports GridGroupingControl. The two save methods
' remember the last file path in the registry so the next dialog opens in the same folder.
Option Explicit On
Imports NORNERIO.Standard.Components

Partial Public Class ctlAnalysis
    Inherits System.Windows.Forms.UserControl

#Region "Privates"

#End Region    'Privates

#Region "BatBase-Auswertungen"

    ''' <summary>
    ''' Returns True only when every stage succeeds in order: expand ring numbers (optional), fill
    ''' objects, check data, build the chosen result. The first stage that fails ends the run
    ''' through SetError with a message and returns False, and later stages are not called.
    ''' </summary>
    Public Function DoAnalysis_BatBase(oAnalysisTypeBatBase As BaseClasses.clsEnums.eAnalysisTypeBatBase) As Boolean

        Dim bResult As Boolean = False

        ' The title is cleared before any check, so a run that fails at any point leaves _Title
        ' empty rather than showing the previous analysis name.
        _Title = ""
        ' With no input records there is nothing to fill, so the run stops before any state is
        ' reset or a progress window is created.
        If _GUIDs.Count = 0 Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' _WorkedItems and _Ringnummern are reset here so the counts shown in the final message
        ' describe only this run.
        _WorkState = eWorkState.InProgress
        _WorkedItems = 0
        _Ringnummern.Clear()

        If _ShowProgress Then
            ' The progress range runs from 0 to the number of input records in steps of 1. Cancel
            ' is allowed, and the window is owned by the application's main window.
            _Progress = New NORNERIO.Standard.Components.Forms.frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = _GUIDs.Count
                .Value = 0
                .Increment = 1
                .InfoText = ""
                .Show(_App.System.MainWindow)
                .Refresh()
            End With
        End If

        ' When ring-number expansion is on, the ring numbers are collected first. A failure inside
        ' the collection and an empty result are reported with different messages.
        If BatBase_UseAllDataFromRingnummer Then
            ' The progress window exists only when _ShowProgress was set, so both conditions are
            ' tested before the info text is updated.
            If _ShowProgress And _Progress IsNot Nothing Then
                _Progress.InfoText = "Ringnummern werden zusammengestellt... Bitte warten..."
                _Progress.Refresh()
            End If

            If Not Analysis_BatBase_Fill_Ringnummern() Then
                SetError("Bei der Verarbeitung der Daten ist ein Fehler aufgetreten.")
                Return False
            End If

            If _Ringnummern.Count = 0 Then
                SetError("Es sind keine Daten für die Auswertung vorhanden.")
                Return False
            End If
        End If

        ' Objects must be filled before Analysis_BatBase_Check_Data runs, because the check works
        ' on what the fill step produced. Both use the requested analysis type.
        If Not Analysis_BatBase_Fill_Objects(oAnalysisTypeBatBase) Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        If Not Analysis_BatBase_Check_Data(oAnalysisTypeBatBase) Then
            SetError("Es sind keine Daten für die Auswertung vorhanden.")
            Return False
        End If

        ' Every branch follows the same pattern: build the result, then show the grid and hide the
        ' chart, set the title, and mark the control as having a grid and no chart. Paired types
        ' share one builder and differ only in its Boolean argument. Since every branch sets
        ' _HasChart to False, the chart print and save methods below return early after a BatBase
        ' run.
        Select Case oAnalysisTypeBatBase
            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.BatBaseMatrix
                If Not Analysis_BatBase_Result_BatBaseMatrix() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "BatBase-Matrix"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Art
                If Not Analysis_BatBase_Result_Wiederfunde_Art() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Art"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Jahr
                If Not Analysis_BatBase_Result_Wiederfunde_Jahr() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Jahr"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Beringungen_Jahr
                If Not Analysis_BatBase_Result_Beringungen_Jahr() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Beringungen nach Jahr"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Beringungen_Zeitraeume
                If Not Analysis_BatBase_Result_Beringungen_Zeitraeume() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Beringungen nach Zeiträumen"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Zeitraeume
                ' False here and True in the next case produce the two "Wiederfunde nach
                ' Zeiträumen" variants, with True matching the title that counts individual
                ' animals.
                If Not Analysis_BatBase_Result_Wiederfunde_Zeitraeume(False) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Zeiträumen"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Zeitraeume_Tiere
                If Not Analysis_BatBase_Result_Wiederfunde_Zeitraeume(True) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Zeiträumen (Individuelle Tiere)"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Beringungen_Sommer_Winter
                If Not Analysis_BatBase_Result_Beringungen_SoWi() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Beringungen nach Sommer/Winter"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter
                ' As with the Zeiträume pair, the Boolean argument separates the plain
                ' Sommer/Winter result from the per-animal one in the next case.
                If Not Analysis_BatBase_Result_Wiederfunde_SoWi(False) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Sommer/Winter"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Sommer_Winter_Tiere
                If Not Analysis_BatBase_Result_Wiederfunde_SoWi(True) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Sommer/Winter (Individuelle Tiere)"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Beringungen_Alter_Geschlecht
                If Not Analysis_BatBase_Result_Beringungen_Alter_Geschlecht() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Beringungen nach Alter/Geschlecht"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht
                ' False gives the plain Alter/Geschlecht result, and True in the next case gives
                ' the per-animal version.
                If Not Analysis_BatBase_Result_Wiederfunde_Alter_Geschlecht(False) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Alter/Geschlecht"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Wiederfunde_Alter_Geschlecht_Tiere
                If Not Analysis_BatBase_Result_Wiederfunde_Alter_Geschlecht(True) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Wiederfunde nach Alter/Geschlecht (Individuelle Tiere)"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Laender_Auswertung
                If Not Analysis_BatBase_Result_Laenderauswertung() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Beobachtungen nach Bundesländern"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Habides_Auswertung_Details_BL
                ' The Boolean argument selects the region basis for the Habides details: False
                ' matches the Bundesland title, True matches the shape-file title in the next
                ' case.
                If Not Analysis_BatBase_Result_Habides_Details(False) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Habides nach Bundesländern"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Habides_Auswertung_Details_Shape
                If Not Analysis_BatBase_Result_Habides_Details(True) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Habides nach einer Shape-Datei"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_BL
                ' The same False/True split as the detail cases: Bundesländer versus a shape file,
                ' here in summarised form.
                If Not Analysis_BatBase_Result_Habides_Zusammenfassung(False) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Habides nach Bundesländern (Zusammengefasst)"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Habides_Auswertung_Zusammengefasst_Shape
                If Not Analysis_BatBase_Result_Habides_Zusammenfassung(True) Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Habides nach einer Shape-Datei (Zusammengefasst)"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            Case BaseClasses.clsEnums.eAnalysisTypeBatBase.Entfernungsauswertung
                If Not Analysis_BatBase_Result_Entfernungsauswertung() Then
                    SetError("Es sind keine Daten für die Auswertung vorhanden.")
                    Return False
                End If
                GridGroupingControl.Visible = True
                ChartControl.Visible = False
                _Title = "Entfernungsauswertung"
                _ShowControl = True
                _HasGrid = True
                _HasChart = False
                bResult = True

            ' An analysis type without a branch closes the progress window and returns False
            ' without calling SetError, so no error text is set for it.
            Case Else
                _Progress?.CloseProgress()
                _Progress = Nothing
                _HasGrid = False
                _HasChart = False
                bResult = False

        End Select

        ' The null-conditional call skips closing when no progress window was created. Setting the
        ' field to Nothing means a later run starts without a stale window reference.
        _Progress?.CloseProgress()
        _Progress = Nothing

        ' _AnalysisType, _AnalysisTypeBatBase and RefreshStyle are only touched on success.
        If bResult Then
            ' _AnalysisType is reset to Nicht_Festgelegt so the current result counts as a BatBase analysis.
            ' These state fields change only on success, so a failed run keeps the previous types.
            _AnalysisType = BaseClasses.clsEnums.eAnalysisType.Nicht_Festgelegt
            _AnalysisTypeBatBase = oAnalysisTypeBatBase
            RefreshStyle()

            ' The message appears only when ring-number expansion actually ran and found ring
            ' numbers. For example, 1250 ring numbers and 48000 processed records are shown as
            ' 1.250 and 48.000 if the formatting helper inserts dot separators.
            If _Ringnummern.Count > 0 Then
                MessageBox.Show("Die Eingangsdaten wurden auf alle Beobachtungen mit entsprechenden Ringnummern erweitert." & vbCrLf & vbCrLf &
                                "Anzahl Ringnummern: " & vbTab & clsGlobalFunctions.FormatTausendertrennzeichen(_Ringnummern.Count) & vbCrLf &
                                "Anzahl Datensätze: " & vbTab & vbTab & clsGlobalFunctions.FormatTausendertrennzeichen(_WorkedItems),
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            End If
        End If

        Return bResult

    End Function

#End Region    'BatBase-Auswertungen

#Region "Auswertung für Excel-Tabelle"

#End Region    'Auswertung für Excel-Tabelle

#Region "Ausgabe in ein Diagramm"

    ''' <summary>
    ''' Ausgew. Drucker als Standard festlegen
    ''' </summary>
    ''' <returns>True = ausgewählt; False = abgebrochen</returns>
    ''' <remarks></remarks>
    Public Function SelectPrinter() As Boolean

        ' Printing works only on the chart, so without a chart there is nothing to configure and
        ' False is returned.
        If Not _HasChart Then Return False

        Dim oDia As New PrintDialog

        oDia.Document = ChartControl.PrintDocument
        ' The dialog starts from the chart document's current printer settings, and they are
        ' written back only when the user confirms with OK. Cancelling leaves the previous printer
        ' unchanged.
        oDia.PrinterSettings = ChartControl.PrintDocument.PrinterSettings
        If oDia.ShowDialog <> DialogResult.OK Then Return False
        ChartControl.PrintDocument.PrinterSettings = oDia.PrinterSettings

        Return True

    End Function


    ''' <summary>
    ''' Shows the chart's print document in a preview dialog using whatever printer settings
    ''' SelectPrinter last stored. Returns silently when there is no chart.
    ''' </summary>
    Public Sub ShowPrintPreview()

        If Not _HasChart Then Return

        Dim oDia As New PrintPreviewDialog

        oDia.Document = ChartControl.PrintDocument
        oDia.Document.PrinterSettings = ChartControl.PrintDocument.PrinterSettings
        oDia.ShowDialog()

    End Sub


    ''' <summary>
    ''' Prints straight to the printer held in the chart's PrintDocument settings without a dialog,
    ''' so SelectPrinter is the way to change the target first.
    ''' </summary>
    Public Function PrintChart() As Boolean

        If Not _HasChart Then Return False

        ChartControl.PrintDocument.Print()

        Return True

    End Function


    ''' <summary>
    ''' Speichert die Daten als eine (Excel-)Datei
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SaveChartData() As Boolean

        ' Exports the data behind the chart rather than an image. Each chart series becomes one
        ' table named after its legend text, and the whole DataSet is written as XLSX or ODS
        ' depending on the chosen file extension.
        Dim sFile As String = ""
        Dim sFileName As String
        Dim oNow As Date = Now
        Dim dt As DataTable
        Dim dr As DataRow
        Dim oDia As SaveFileDialog
        Dim oDS As DataSet
        ' Starts at -1 so the first increment inside the loop gives index 0 for the first legend
        ' text.
        Dim iCount As Integer = -1
        Dim sName As String
        Dim iCount2 As Integer = 0
        Dim sNewName As String = ""

        If Not HasChart() Then Return False

        ' The default name uses zero-padded month and day, so month 3 and day 7 give "-03-07"
        ' between the year and "_Auswertung.xlsx".
        sFileName = CStr(oNow.Year) & "-" & Format(oNow.Month, "00") & "-" & Format(oNow.Day, "00") & "_Auswertung.xlsx"

        oDia = New SaveFileDialog
        With oDia
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"

            .FilterIndex = 1
            .DefaultExt = "*.xlsx"

            ' Only the folder of the last exported file is used as the starting directory. The
            ' suggested name always comes from the date built above.
            sFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, ctlAnalysis.cRegistryName, "LastExportXLSXFile", "")
            If sFile <> "" Then
                Dim oFI As New IO.FileInfo(sFile)
                sFile = oFI.DirectoryName
            End If
            .InitialDirectory = sFile

            .FileName = sFileName
            .Title = "Datenreihen speichern"
            .CheckPathExists = True
            .RestoreDirectory = True


            If .ShowDialog() <> DialogResult.OK Then Return False
            sFile = .FileName
            If sFile = "" Then Return False
        End With

        ' The path is stored before the file is written, so it is remembered even if the export
        ' fails later.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, ctlAnalysis.cRegistryName, "LastExportXLSXFile", sFile)
        ' An existing file is deleted first. The second Exists check catches a file that is still
        ' present after Delete and stops with a message instead of overwriting it.
        If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
        If IO.File.Exists(sFile) Then
            MessageBox.Show("Die Datenreihen konnte nicht exportiert werden.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            Return False
        End If

        oDS = New DataSet
        For Each oChartSerie As Syncfusion.Windows.Forms.Chart.ChartSeries In ChartControl.Series

            iCount += 1

            dt = New DataTable
            ' Element holds the X value, Bezeichnung the readable label for that X, and Wert the
            ' first Y value of the point.
            dt.Columns.Add("Element", Type.GetType("System.Double"))
            dt.Columns.Add("Bezeichnung", Type.GetType("System.String"))
            dt.Columns.Add("Wert", Type.GetType("System.Double"))

            sName = _App.Optionen.ChartSettings.LegendenText(iCount)

            ' DataSet table names must be unique. A repeated legend text gets a numeric suffix: if
            ' "Art" exists, the loop tries "Art_1", then "Art_2" and so on until a free name is
            ' found.
            If oDS.Tables.Contains(sName) Then
                sNewName = sName
                iCount2 = 1
                Do While oDS.Tables.Contains(sNewName)
                    sNewName = sName & "_" & CStr(iCount2)
                    iCount2 += 1
                Loop
                sName = sNewName
            End If

            For Each oPoint As Syncfusion.Windows.Forms.Chart.ChartPoint In oChartSerie.Points
                dr = dt.NewRow
                dr("Element") = oPoint.X
                ' The label is looked up with the X value cast to Integer, so an X of 3.0 is
                ' passed as category 3 for the current _AnalysisType.
                dr("Bezeichnung") = GetItemLabel(_AnalysisType, CInt(oPoint.X), True, True)
                ' Only YValues(0) is exported, so any further Y values of a point are not written
                ' to the file.
                dr("Wert") = oPoint.YValues(0)
                dt.Rows.Add(dr)
            Next

            dt.TableName = sName
            oDS.Tables.Add(dt)
        Next


        ' The writer is chosen by the extension the user ended up with, compared trimmed and in
        ' lower case. Only ".ods" goes to the ODS writer, and every other extension is written as
        ' XLSX.
        Select Case IO.Path.GetExtension(sFile).Trim.ToLower
            Case ".ods"
                Dim oODS As New NORNERIO.Standard.Controls.clsODS

                If Not oODS.DataSetToODS(oDS, sFile) Then
                    MessageBox.Show("Die Datenreihen konnte nicht exportiert werden.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    Return False
                End If

            Case Else
                Dim oXLSX As New NORNERIO.Standard.Controls.clsXLSX

                If Not oXLSX.DataSetToExcel(oDS, sFile) Then
                    MessageBox.Show("Die Datenreihen konnte nicht exportiert werden.",
                                        _App.Version.AppTitle,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    Return False
                End If

        End Select

        Return True

    End Function


    ''' <summary>
    ''' Saves the chart as an image file. Success is judged by whether the file exists after
    ''' SaveImage, not by a return value from the chart control.
    ''' </summary>
    Public Function SaveChart() As Boolean

        Dim oDia As New SaveFileDialog
        Dim sFile As String = ""
        Dim oNow As Date = Now
        Dim sFileName As String = CStr(oNow.Year) & "-" & Format(oNow.Month, "00") & "-" & Format(oNow.Day, "00") & "_Auswertung.png"

        If Not _HasChart Then Return False

        'Get the user's input file name and directory.
        With oDia
            .Filter = "Portable Network Graphics-Dateien (*.png)|*.png"

            .FilterIndex = 1

            ' Uses its own registry key, LastExportPNGFile, so image exports and spreadsheet
            ' exports remember separate folders.
            sFile = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPNGFile", "")
            If sFile <> "" Then
                Dim oFI As New IO.FileInfo(sFile)
                sFile = oFI.DirectoryName
            End If
            .InitialDirectory = sFile

            .FileName = sFileName
            .Title = "Diagramm als Bilddatei speichern"
            .CheckPathExists = True
            .RestoreDirectory = True
            .DefaultExt = "*.png"


            If .ShowDialog <> DialogResult.OK Then Return False
            sFile = .FileName
            If sFile = "" Then Return False
        End With

        ' As in SaveChartData, the path is remembered before writing, and any existing file must
        ' be removed first or the export stops with a message.
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPNGFile", sFile)
        If IO.File.Exists(sFile) Then IO.File.Delete(sFile)
        If IO.File.Exists(sFile) Then
            MessageBox.Show("Das Diagramm konnte nicht exportiert werden.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            Return False
        End If

        'Ein Bild des Diagramms speichern
        ChartControl.SaveImage(sFile)

        ' SaveImage gives no result here, so a file missing at this point is treated as a failed
        ' export.
        If IO.File.Exists(sFile) Then
            Return True
        Else
            MessageBox.Show("Das Diagramm konnte nicht exportiert werden.",
                                _App.Version.AppTitle,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            Return False
        End If

    End Function

#End Region 'Ausgabe in ein Diagramm

#Region "Ausgabe in Excel"

    ''' <summary>
    ''' Exports the grid contents to a spreadsheet via ExportToXLSX with the sheet name
    ''' "Auswertung". It shares the LastExportXLSXFile registry key with SaveChartData for the
    ''' starting folder.
    ''' </summary>
    Public Sub SaveGrid()

        Dim oDia As New SaveFileDialog
        Dim sFileName As String = ""
        Dim oNow As Date = Now

        'Get the user's input file name and directory.
        With oDia
            .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"

            .FilterIndex = 1
            .DefaultExt = "*.xlsx"

            sFileName = Me.Application.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, ctlAnalysis.cRegistryName, "LastExportXLSXFile", "")
            If sFileName.Trim <> "" Then
                ' Only the folder of the stored path takes effect, because the file name set next
                ' is replaced by the date-based default name.
                .InitialDirectory = IO.Path.GetDirectoryName(sFileName)
                .FileName = IO.Path.GetFileName(sFileName)
            End If
            .FileName = CStr(oNow.Year) & "-" & Format(oNow.Month, "00") & "-" & Format(oNow.Day, "00") & "_Auswertung.xlsx"
            .Title = "Daten exportieren"
            .CheckPathExists = True
            .RestoreDirectory = True


            ' The dialog is owned by this control. Cancelling or an empty file name ends the
            ' export without any message.
            If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Return
            sFileName = .FileName
            If sFileName = "" Then Return
        End With

        ' On success the method returns at once, so the warning below is shown only when
        ' ExportToXLSX reports a failure.
        If GridGroupingControl.ExportToXLSX(sFileName, "Auswertung") Then Return

        MessageBox.Show("Die Auswertung konnte nicht exportiert werden.",
                            _App.Version.AppTitle,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)

    End Sub

#End Region    'Ausgabe in Excel

#Region "Sonstiges"
    ''' <summary>
    ''' Releases the chart control and detaches the grid from its data before clearing the record
    ''' lists and ring-number caches that the analyses fill.
    ''' </summary>
    Public Overloads Sub Dispose()

        ChartControl?.Dispose()

        ' The grid is detached first so it no longer points at data that is about to be cleared.
        GridGroupingControl.DataSource = Nothing
        _GUIDs.Clear()
        _Ringnummer_Data.Clear()
        _Ringnummer_Sorted.Clear()
        ' The null-conditional Dispose followed by setting Nothing means a second call skips both
        ' error tables instead of disposing them again.
        ErrorsTable?.Dispose()
        ErrorsTable = Nothing
        ErrorsTableJoined?.Dispose()
        ErrorsTableJoined = Nothing

    End Sub

#End Region    'Sonstiges
End Class
