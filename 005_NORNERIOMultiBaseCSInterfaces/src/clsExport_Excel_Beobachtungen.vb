' Exports a chosen set of observation records to a single worksheet named Beobachtungen, written
' as .xlsx through the Open XML SDK or as .ods from a DataTable handed to clsODS. StartExport
' checks the selection, creates the package and sheet or the table, and opens the progress window.
' DoExport writes the header, then gathers the record GUIDs into IN-clause queries. It passes each
' batch to the row writer, which filters, coarsens and reprojects every record and writes its
' cells one field at a time. StopExport writes or discards the file. The counters, grid flags, row
' index and work state are fields shared by these methods, and the progress window's cancel
' handler changes the work state between steps.
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Spreadsheet
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.GIS

''' <summary>
''' Writes the selected observations to one sheet of an .xlsx or .ods file. The order of calls
''' is StartExport, then DoExport. Records may be left out because of their usage level or a
''' failed reprojection, and the counters report these cases once the export is done.
''' </summary>
Friend Class clsExport_Excel_Beobachtungen

    'RegistryName
    Private Const cTablename As String = "Beobachtungen"
    ''' <summary>
    ''' Passed as the source name to every error-log entry this class writes, next to the class and
    ''' method name.
    ''' </summary>
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    ''' <summary>
    ''' Shown by StartExport when the observation collection is empty, except in a test run.
    ''' </summary>
    Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

    'Members
    Private _FileName As String = ""
    ''' <summary>
    ''' GUIDs of the records to export. StartExport takes its Count as the amount of work, and
    ''' DoExport walks it by index, so it must not change between the two calls.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Application context. It supplies the database connection and query limit, the GIS,
    ''' projection and species lookups, the main window used as owner of every dialog and taskbar
    ''' call, and the error log.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Must be assigned before DoExport. Its ShapeFieldList decides which columns exist and in what
    ''' order. Its IsUseVerwendung, IsExportBehoerdenintern and IsUseHerausgabe flags decide which
    ''' records are left out or coarsened.
    ''' </summary>
    Private _Properties As clsExport_Excel_Beobachtungen_Properties = Nothing
    ''' <summary>
    ''' Set back to tblDatenWithJoins by AddFieldsToExcelSheet and widened there when place data is
    ''' needed. DoExport copies it into every batch query.
    ''' </summary>
    Private _DatasetType As clsBeobachtungen.eDatasetTyp = clsBeobachtungen.eDatasetTyp.tblDatenWithJoins

    'Excel
    Private _GUID_Export As String = ""
    ''' <summary>
    ''' Lazily built list behind ValidAsciiCodes. WriteCellText checks every character of every
    ''' .xlsx cell against it.
    ''' </summary>
    Private _ValidAsciiCodes As List(Of Integer) = Nothing
    ''' <summary>
    ''' 4326 is WGS84, the system the coordinates are stored in, and needs no reprojection. 3035
    ''' also selects the LAEA grid for coarsening.
    ''' </summary>
    Private _EPSG As Integer = 4326
    ''' <summary>
    ''' The four Open XML objects are set only by the .xlsx branch of StartExport. Cells are
    ''' appended to _SheetData while rows are read, and StopExport saves the sheet and workbook
    ''' before disposing the package. For .ods they stay Nothing.
    ''' </summary>
    Private _Workbook As SpreadsheetDocument = Nothing
    Private _WorkbookPart As WorkbookPart = Nothing
    Private _SheetPart As WorksheetPart = Nothing
    Private _SheetData As SheetData = Nothing
    ''' <summary>
    ''' Used only for .ods. AddFieldsToExcelSheet adds one String column per exported field, the row
    ''' loop adds one row per written record, and StopExport writes the whole table to the file in
    ''' one call.
    ''' </summary>
    Private _DataTable_OSD As DataTable = Nothing

    'Statistic
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Set in StartExport from the number of selected GUIDs. The progress maximum is derived from
    ''' it, and it is also the value checked against the sheet row limit.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
    ''' <summary>
    ''' Records dropped because of their usage level (3, or 4 without authority-internal export)
    ''' while IsUseVerwendung is set.
    ''' </summary>
    Private _NumNoUsage As Integer = 0
    ''' <summary>
    ''' Records dropped because ProjectPoint returned False or no point geometry could be built from
    ''' the coordinates.
    ''' </summary>
    Private _NumNoReproject As Integer = 0
    ''' <summary>
    ''' Records whose coordinates and grid codes were coarsened to their release precision.
    ''' </summary>
    Private _NumUseHerausgabe As Integer = 0

    'Rasterzuordnungen
    Private _Check_TK25 As Boolean = False
    Private _Check_LAEA As Boolean = False
    Private _Check_LAEA1 As Boolean = False
    ''' <summary>
    ''' When set, the row loop reads and reprojects the Ort_WKB geometry so the xCenter and yCenter
    ''' columns can be filled.
    ''' </summary>
    Private _GetOrtCenter As Boolean = False

    'Events
    Public Event WorkDone()
    ''' <summary>
    ''' Raised when a cancel request is seen, after the partly written file has been deleted.
    ''' </summary>
    Public Event WorkCanceled()

    'Counter
    Private _Count As Integer = 0
    ''' <summary>
    ''' Spreadsheet row number for the next .xlsx data row. It is one-based, row 1 is the header,
    ''' and it rises only when a row is actually appended.
    ''' </summary>
    Private _RowIndex As Integer = 1

    'Progress
    Private WithEvents _Progress As frmProgress
    ''' <summary>
    ''' Read in StartExport to decide whether a progress window is created, so it must be set before
    ''' that call. It also guards most taskbar updates.
    ''' </summary>
    Private _ShowProgress As Boolean = True

#Region "Properites"

    ''' <summary>
    ''' Target coordinate system of the written X, Y and centre values. It is passed as an integer
    ''' to ProjectPoint, as text to ProjectGeometry, and written as is into the EPSG column, so it
    ''' must be set before DoExport.
    ''' </summary>
    Public Property EPSG() As Integer
        Get
            Return _EPSG
        End Get
        Set(ByVal value As Integer)
            _EPSG = value
        End Set
    End Property

    ''' <summary>
    ''' Built once on first use. It holds the codes 32 to 255, that is, everything from the
    ''' space character upward.
    ''' </summary>
    Private ReadOnly Property ValidAsciiCodes() As List(Of Integer)
        Get
            If _ValidAsciiCodes Is Nothing Then
                _ValidAsciiCodes = New List(Of Integer)
                'Space bis x
                For i As Integer = 32 To 255
                    _ValidAsciiCodes.Add(i)
                Next
            End If
            Return _ValidAsciiCodes
        End Get
    End Property
    ''' <summary>
    ''' Key handed to AddGUIDsDatenToExport together with each batch's written GUIDs.
    ''' </summary>
    Public Property GUID_Export() As String
        Get
            Return _GUID_Export
        End Get
        Set(ByVal value As String)
            ' Trimmed on assignment. Assigning Nothing throws.
            _GUID_Export = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Set it before StartExport, because the progress window is created there and later calls only
    ''' check whether it exists.
    ''' </summary>
    Public Property ShowProgress() As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    ''' <summary>
    ''' The field list and export switches. DoExport, AddFieldsToExcelSheet and the row loop
    ''' dereference it without a check, so it has to be set before DoExport.
    ''' </summary>
    Public Property Properties() As clsExport_Excel_Beobachtungen_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_Excel_Beobachtungen_Properties)
            _Properties = value
        End Set
    End Property
    ''' <summary>
    ''' Each method derives the extension from this value on its own, so it must stay the same from
    ''' StartExport to the end of DoExport. With any extension other than .xlsx or .ods, no document
    ''' or header is created, every row is skipped, and nothing is written.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal value As String)
            ' Trimmed on assignment. Assigning Nothing throws. The extension decides between
            ' the .xlsx and .ods output.
            _FileName = value.Trim
        End Set
    End Property
    ''' <summary>
    ''' The application context given to the constructor. It cannot be replaced afterwards.
    ''' </summary>
    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property
    ''' <summary>
    ''' Replaceable only while no export runs, since StartExport and DoExport both read it.
    ''' </summary>
    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property
    ''' <summary>
    ''' Public so that callers can read the state. Setting CancelQuestioned here has the same effect
    ''' as the cancel button once DoExport reaches its next check.
    ''' </summary>
    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property
    ''' <summary>
    ''' These counters are reset by StartExport and hold the results of the last export once
    ''' DoExport has returned.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property
    Public ReadOnly Property NumNoUsage() As Integer
        Get
            Return _NumNoUsage
        End Get
    End Property
    Public ReadOnly Property NumUseHerausgabe() As Integer
        Get
            Return _NumUseHerausgabe
        End Get
    End Property
    Public ReadOnly Property NumNoReproject() As Integer
        Get
            Return _NumNoReproject
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Only stores the context. File name, properties, observations and GUID_Export are all set
    ''' through the properties before StartExport.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        ' Starts with an empty collection, so StartExport without assigned observations
        ' reports that there is no data.
        _Observations = New clsGUIDCollection(_App)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Prepares one export. It returns True when the document or table and the optional progress
    ''' window are ready, and False when an export is already running, nothing is selected, there
    ''' are too many records, or the package could not be created. Other failures are logged and
    ''' rethrown wrapped in a German message.
    ''' </summary>
    Public Function StartExport() As Boolean
        Try
            ' A second start while an export is running or being cancelled is refused.
            ' DoExport and StopExport set the state back to NoWork.
            If Not WorkState = clsEnums.eExportState.NoWork Then Return False
            ' The selected GUID count is taken now. Records added to the collection later are
            ' still exported by DoExport but do not widen the progress range.
            _NumToWork = _Observations.Count
            _NumWorkDone = 0
            _NumNoUsage = 0
            _NumNoReproject = 0
            _NumUseHerausgabe = 0
            ' The grid and centre flags are cleared so that a reused instance does not carry them
            ' over from an earlier field list. AddFieldsToExcelSheet sets them again.
            _GetOrtCenter = False
            _Check_LAEA = False
            _Check_LAEA1 = False
            _Check_TK25 = False
            ' An empty selection returns False. The message is not shown while _App.TestLauf
            ' is set.
            If _NumToWork = 0 Then
                If Not _App.TestLauf Then _
                MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            ElseIf _NumToWork > 1048576 Then
                MessageBox.Show("Sie können diese Datenmenge nicht in eine Microsoft-Excel Datei exportieren.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The taskbar shows an indeterminate state while the package is built. It is switched
            ' to Normal once the progress window is up.
            If ShowProgress Then _
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Indeterminate, _App.System.MainWindow.Handle)
            'Document erstellen
            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".xlsx"
                    ' Create builds a new, empty package at FileName. Everything below adds the
                    ' parts that a readable workbook needs.
                    _Workbook = SpreadsheetDocument.Create(FileName, SpreadsheetDocumentType.Workbook)
                    If _Workbook Is Nothing Then Return False

                    ' A freshly created package has no workbook part yet, so AddWorkbookPart
                    ' normally runs. The Nothing checks for the part, the workbook and the Sheets
                    ' list make each step add only what is missing.
                    _WorkbookPart = _Workbook.WorkbookPart
                    If _WorkbookPart Is Nothing Then _
                    _WorkbookPart = _Workbook.AddWorkbookPart()

                    If _WorkbookPart.Workbook Is Nothing Then _
                    _WorkbookPart.Workbook = New Workbook()

                    If _WorkbookPart.Workbook.Sheets Is Nothing Then _
                    _WorkbookPart.Workbook.Sheets = New Sheets()

                    ' Create a WorkbookStylesPart
                    Dim oStylesPart As WorkbookStylesPart = _WorkbookPart.AddNewPart(Of WorkbookStylesPart)
                    ' A minimal stylesheet. Excel expects the first two fills to be None and
                    ' Gray125, and all cells here use the default format at index 0.
                    Dim oStylesheet As New Stylesheet With {
                        .Fonts = New Fonts(New Font()),
                        .Fills = New Fills(
                            New Fill(New PatternFill()),
                            New Fill(New PatternFill() With {.PatternType = PatternValues.Gray125})
                        ),
                        .Borders = New Borders(New Border()),
                        .CellStyleFormats = New CellStyleFormats(New CellFormat()),
                        .CellFormats = New CellFormats(New CellFormat())
                    }
                    oStylesPart.Stylesheet = oStylesheet
                    ' Saved at once, because the styles part is complete here and is not touched
                    ' again.
                    oStylesPart.Stylesheet.Save()

                    'Sheets löschen, wenn vorhanden
                    For Each obj As OpenXmlElement In _WorkbookPart.Workbook.Sheets
                        If Not TypeOf (obj) Is DocumentFormat.OpenXml.Spreadsheet.Sheet Then Continue For
                        If CType(obj, DocumentFormat.OpenXml.Spreadsheet.Sheet).Name = cTablename Then
                            obj.Remove()
                        End If
                    Next

                    ' The worksheet part holds the cells, and the Sheet entry appended below only
                    ' names it and points to it.
                    _SheetPart = _WorkbookPart.AddNewPart(Of WorksheetPart)
                    ' _SheetData is kept in a field because the header and every data row are
                    ' appended to it directly.
                    _SheetData = New SheetData
                    _SheetPart.Worksheet = New Worksheet(_SheetData)

                    ' The relationship id ties the Sheet entry to this worksheet part. Without it
                    ' the workbook would list a sheet with no content.
                    Dim sRelationshipID As String = _WorkbookPart.GetIdOfPart(_SheetPart)

                    Dim oSheets As Sheets = _WorkbookPart.Workbook.GetFirstChild(Of Sheets)()
                    Dim oSheet As DocumentFormat.OpenXml.Spreadsheet.Sheet = Nothing
                    Dim lSheetID As UInteger = 1

                    ' The new SheetId is one above the highest existing one, or 1 in an empty
                    ' workbook.
                    If oSheets.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Sheet)().Count > 0 Then
                        lSheetID = oSheets.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Sheet)().Select(Function(s) s.SheetId.Value).Max() + 1
                    End If

                    ' Name is cTablename, so the tab is always called Beobachtungen whatever the
                    ' file is called.
                    oSheet = New DocumentFormat.OpenXml.Spreadsheet.Sheet() With {.Id = sRelationshipID, .SheetId = lSheetID, .Name = cTablename}

                    _Workbook.WorkbookPart.Workbook.Sheets.Append(oSheet)
                Case ".ods"
                    ' For .ods only the empty table is created here. Its columns come from
                    ' AddFieldsToExcelSheet.
                    _DataTable_OSD = New DataTable()
            End Select
            If ShowProgress Then
                _Progress = New frmProgress(False)
                With _Progress
                    ' Cancel is allowed. The CancelClicked handler only marks the state, and the
                    ' running export checks it between records.
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    ' Two progress steps per record. DoExport steps once per GUID, and
                    ' AddDatasetToExcelSheet steps once per dataset row it reads, including
                    ' rows it later skips.
                    .MaxValue = _NumToWork * 2
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Beobachtungen werden exportiert... Bitte warten..."
                    ' Shown with the main window as owner, and Refresh paints it at once, because
                    ' the export that follows runs on the same thread.
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
                ' Lets the window and the taskbar update before DoExport starts the long loop.
                System.Windows.Forms.Application.DoEvents()
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
            End If
            Return True
        Catch ex As Exception
            ' The taskbar is cleared so a failed start leaves no stuck indicator. The original
            ' exception travels on as the inner exception.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_Excel_Beobachtungen", "StartExport", 0, 0, "", False)
            If ShowProgress Then _
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            Throw New Exception("Der Excel-Export konnte nicht erfolgreich gestartet werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' For .xlsx the sheet is saved, then the workbook, then the package is disposed. For .ods
    ''' the whole file is written here from the collected DataTable. The progress window and the
    ''' taskbar are reset in Finally as well, so an error does not leave them showing.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        ' Writes or discards the output and closes the progress display. DoExport calls it with
        ' DeleteFile True on cancel and on failure, and without it on success.
        Try
            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".xlsx"
                    ' The worksheet and the workbook are saved before Dispose, which closes the
                    ' package and releases the file, so the Delete below can then remove it.
                    _SheetPart.Worksheet.Save()
                    _WorkbookPart.Workbook.Save()
                    _Workbook.Dispose()
                Case ".ods"
                    Dim oODS As New clsODS
                    ' Hands the collected table, the target path and the sheet name to clsODS,
                    ' which writes the whole .ods file.
                    oODS.DataTableToODS(_DataTable_OSD, FileName, cTablename, Nothing)
            End Select
            ' On cancel or failure the file is first written in full and then deleted, so a
            ' partial export leaves no file behind.
            If DeleteFile AndAlso IO.File.Exists(FileName) Then IO.File.Delete(FileName)
            ' Closing happens here and again in Finally. The second run finds _Progress set to
            ' Nothing and only resets the taskbar.
            If Not _Progress Is Nothing Then _Progress.CloseProgress()
            _Progress = Nothing
            If ShowProgress Then _
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
            Return True
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_Excel_Beobachtungen", "StopExport", 0, 0, "", False)
            ' Unlike DoExport, this rethrows. DoExport wraps its own call in an inner Try on the
            ' failure path so the first error message is kept.
            Throw New Exception("Der Excel-Export konnte nicht erfolgreich beendet werden.", ex)
        Finally
            If Not _Progress Is Nothing Then _Progress.CloseProgress()
            _Progress = Nothing
            If ShowProgress Then _
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Works in two passes over ShapeFieldList. The first decides the dataset type and the grid and
    ''' centre flags, and the second writes the header row for .xlsx or the table columns for .ods.
    ''' It returns True, and any exception is rethrown wrapped.
    ''' </summary>
    Private Function AddFieldsToExcelSheet() As Boolean
        Dim row As Row = Nothing
        Dim cell As Cell = Nothing
        Try

            ' Field names are refreshed before they are compared, because the name tests below
            ' decide the flags and headers.
            Properties.ShapeFieldList.RefreshFieldNames()
            _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoins
            ' A field is exported when it is a standard field or is visible. The header loops
            ' below and the data loop in AddDatasetToExcelSheet use the same test in the same
            ' order, so that headers and values match up.
            For i As Integer = 0 To Properties.ShapeFieldList.Count - 1
                If Not Properties.ShapeFieldList.Item(i).IsStandardField AndAlso
                   Not Properties.ShapeFieldList.Item(i).IsVisible Then Continue For
                ' Any Aufnahme or Orte field (Nummer, ...) or an xCenter/yCenter field switches the
                ' query to the Ortsdaten dataset type, which carries the place columns and the
                ' Ort_WKB geometry used for the centre.
                If Properties.ShapeFieldList.Item(i).DataSourceType = clsShapeField.eDataSourceType.AufnahmeDaten OrElse Properties.ShapeFieldList.Item(i).DataSourceType = clsShapeField.eDataSourceType.OrtsDaten Then _
                _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten

                If Properties.ShapeFieldList.Item(i).DataSourceType = clsShapeField.eDataSourceType.OtherData Then
                    ' Both sides are lower-cased, so "XCENTER" or "xcenter" match as well.
                    If Properties.ShapeFieldList.Item(i).FieldName.Trim.ToLower = "xCenter".Trim.ToLower Then
                        _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                    End If
                    If Properties.ShapeFieldList.Item(i).FieldName.Trim.ToLower = "yCenter".Trim.ToLower Then
                        _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten
                    End If
                End If

                ' These flags tell CheckDatasetRasters which grid assignments to add, and tell
                ' the row loop whether to read the Ort geometry. StartExport resets them, so
                ' they reflect only the fields of the current export.
                Select Case Properties.ShapeFieldList.Item(i).FieldName.Trim.ToLower
                    Case "LAEACellCode".ToLower,
                         "LAEACellName".ToLower,
                         "LAEARaster".ToLower
                        _Check_LAEA = True
                    Case "LAEA1CellCode".ToLower,
                         "LAEA1CellName".ToLower
                        _Check_LAEA1 = True
                    Case "MTB".ToLower,
                         "MTBQ".ToLower,
                         "Raster".ToLower
                        _Check_TK25 = True
                    Case "xCenter".ToLower,
                         "yCenter".ToLower
                        _GetOrtCenter = True
                End Select

            Next

            Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                Case ".xlsx"
                    ' Row 1 holds the headers, so data rows start at 2.
                    _RowIndex = 1
                    row = New Row
                    row.RowIndex = 1UI
                    Dim iCol As Integer = 0
                    For iField As Integer = 0 To Properties.ShapeFieldList.Count - 1
                        If Not Properties.ShapeFieldList.Item(iField).IsStandardField AndAlso
                           Not Properties.ShapeFieldList.Item(iField).IsVisible Then Continue For

                        cell = New Cell()
                        ' iCol counts only the fields that pass the filter, so the header columns
                        ' are contiguous from A even when hidden fields sit between them in the
                        ' list.
                        cell.CellReference = ColumnIndexToLetter(iCol) & "1"
                        cell.DataType = CellValues.String
                        ' The header text is ExcelFieldName, while values are looked up by
                        ' FieldName, so a header can differ from the database column it shows.
                        cell.CellValue = New CellValue(Properties.ShapeFieldList.Item(iField).ExcelFieldName)
                        row.AppendChild(cell)

                        iCol = iCol + 1
                    Next
                    _SheetData.AppendChild(row)
                    _RowIndex = 2
                Case ".ods"
                    For iField As Integer = 0 To Properties.ShapeFieldList.Count - 1
                        If Not Properties.ShapeFieldList.Item(iField).IsStandardField AndAlso
                           Not Properties.ShapeFieldList.Item(iField).IsVisible Then Continue For
                        ' DataColumnCollection.Add throws DuplicateNameException when a name
                        ' already exists, so two exported fields with the same ExcelFieldName make
                        ' this method fail for .ods.
                        _DataTable_OSD.Columns.Add(New DataColumn(Properties.ShapeFieldList.Item(iField).ExcelFieldName, Type.GetType("System.String")))
                    Next
            End Select

            Return True
        Catch ex As Exception
            Throw New Exception("Die Felder für den Export konnten nicht erfolgreich der Excel-Liste hinzugefügt werden.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Writes one field value into whichever target row exists. For .xlsx it filters the characters
    ''' and builds a typed cell, and for .ods it stores the raw text. Errors are logged and
    ''' swallowed, so a failing field appends no cell, and the row loop then adds a blank cell to
    ''' keep the columns aligned.
    ''' </summary>
    Private Sub WriteCellText(ByRef oDataRow_Excel As Row, ByRef oDataRow_ODS As DataRow, ByVal Field As clsShapeField, ByVal CellText As String)
        Dim cell As Cell = Nothing
        Dim sInputText As New System.Text.StringBuilder
        Try
            If oDataRow_Excel IsNot Nothing Then

                'Convert to valid ASCII
                For i As Integer = 0 To CellText.Length - 1
                    ' Characters whose code is below 32, such as tab, carriage return or line
                    ' feed, are dropped: "a" & vbLf & "b" is written as "ab". The .ods branch
                    ' below receives CellText without this filter.
                    If ValidAsciiCodes.Contains(Asc(CellText(i))) = True Then _
                    sInputText.Append(CellText(i))
                Next

                cell = New Cell()

                ' The cell type follows the field's declared data type, not the type of the source
                ' column. A numeric field with a non-numeric value therefore becomes an empty
                ' string cell.
                Select Case Field.FieldDataType

                    Case clsShapeField.eFieldDataType.tBoolean
                        ' Boolean cells store TRUE or FALSE, whatever spelling the source used.
                        cell.DataType = CellValues.Boolean
                        ' "1", "ja", "wahr", "true" and "-1" become TRUE. Anything else,
                        ' including an empty value, becomes FALSE.
                        Select Case sInputText.ToString.Trim.ToLower
                            Case "1",
                                 "ja",
                                 "wahr",
                                 "true",
                                 "-1"
                                cell.CellValue = New CellValue(True)
                            Case Else
                                cell.CellValue = New CellValue(False)
                        End Select

                    Case clsShapeField.eFieldDataType.tByte,
                         clsShapeField.eFieldDataType.tInt32,
                         clsShapeField.eFieldDataType.tInt64
                        ' A German decimal comma becomes a point, the form a numeric cell
                        ' value is stored in: "12,5" is written as "12.5". Text that IsNumber
                        ' rejects gives an empty string cell instead of a number.
                        If IsNumber(sInputText.ToString.Trim.Replace(",", ".")) Then
                            cell.DataType = CellValues.Number
                            cell.CellValue = New CellValue(sInputText.ToString.Trim.Replace(",", "."))
                        Else
                            cell.DataType = CellValues.String
                            cell.CellValue = New CellValue("")
                        End If

                    ' Decimal, Double and Single values go through the same comma-to-point check
                    ' as the integer types.
                    Case clsShapeField.eFieldDataType.tDecimal,
                         clsShapeField.eFieldDataType.tDouble,
                         clsShapeField.eFieldDataType.tSingle
                        If IsNumber(sInputText.ToString.Trim.Replace(",", ".")) Then
                            cell.DataType = CellValues.Number
                            cell.CellValue = New CellValue(sInputText.ToString.Trim.Replace(",", "."))
                        Else
                            cell.DataType = CellValues.String
                            cell.CellValue = New CellValue("")
                        End If

                    ' Unsigned types get the same treatment. No range check is made, so a value
                    ' that IsNumber accepts is stored as it is.
                    Case clsShapeField.eFieldDataType.tUInt32,
                         clsShapeField.eFieldDataType.tUInt64,
                         clsShapeField.eFieldDataType.tUInt16
                        If IsNumber(sInputText.ToString.Trim.Replace(",", ".")) Then
                            cell.DataType = CellValues.Number
                            cell.CellValue = New CellValue(sInputText.ToString.Trim.Replace(",", "."))
                        Else
                            cell.DataType = CellValues.String
                            cell.CellValue = New CellValue("")
                        End If

                    ' Text and every other data type keep the filtered characters unchanged.
                    Case Else
                        cell.DataType = CellValues.String
                        cell.CellValue = New CellValue(sInputText.ToString)

                End Select

                ' The cell has no reference yet. The row loop assigns references by position once
                ' all fields of the row are appended.
                oDataRow_Excel.AppendChild(cell)

            End If
            ' Written only when the table has a column named after Field.ExcelFieldName. The ODS
            ' columns were created from ExcelFieldName in AddFieldsToExcelSheet.
            If oDataRow_ODS IsNot Nothing Then
                If oDataRow_ODS.Table.Columns.Contains(Field.ExcelFieldName) Then
                    ' The ODS value is the unfiltered CellText, so text in .ods output keeps
                    ' characters that the .xlsx branch drops.
                    oDataRow_ODS.Item(Field.ExcelFieldName) = CellText
                End If
            End If
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_Excel_Beobachtungen", "WriteCellText", 0, 0, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the rows of one query batch. It returns True after the whole batch is written, and
    ''' False when the dataset is Nothing, when a cancel is seen, or after an exception, which sets
    ''' sError and closes the progress window. The counters and _RowIndex are updated as rows are
    ''' written or skipped.
    ''' </summary>
    Private Function AddDatasetToExcelSheet(ByVal oBeobachtungen As clsBeobachtungen, ByRef sError As String) As Boolean
        Try
            Dim oField As clsShapeField = Nothing
            Dim oGeom As NetTopologySuite.Geometries.Geometry = Nothing
            Dim oGeom2 As NetTopologySuite.Geometries.Geometry = Nothing
            Dim oDataset As DataSet = oBeobachtungen.Dataset
            Dim oOrtsDetail As DataSet = Nothing
            Dim oOrtsShapeDatas As clsOrtShapeDatas = Nothing
            Dim sLastGUID_Ort As String = ""
            Dim oRasterItem As clsRasterItem
            Dim raster_center As NetTopologySuite.Geometries.Coordinate
            Dim Value As Integer = 0
            ' A batch without a dataset returns False without setting sError, and DoExport then
            ' ends the export.
            If oDataset Is Nothing Then Return False
            'Rasterzuordnungen hinzufügen
            _App.NetObjects.Functions.CheckDatasetRasters(oDataset, _Check_TK25, _Check_LAEA, _Check_LAEA1)
            Dim oDataRow_Excel As Row = Nothing
            Dim oDataRow_ODS As DataRow = Nothing
            Dim sCellText As String = ""
            Dim I_GUID As String = ""
            Dim I_GUID_Ort As String = ""
            Dim I_ID_Art As Integer = 0
            Dim I_ID_Verwendung As Integer = 0
            Dim I_ID_Herausgabegenauigkeit As Integer = 0
            Dim I_ID_Toleranz As Integer = 1
            Dim I_xWGS84 As Double = 0
            Dim I_yWGS84 As Double = 0
            Dim I_Value_Raster As Integer = 0
            Dim I_Value_Raster_length As Integer = 0
            ' GUIDs written in this batch only. The list is registered after the loop, so a cancel
            ' or an error in the middle of a batch registers none of them.
            Dim oListGUID As New List(Of String)
            For Each obj As DataRow In oDataset.Tables(0).Rows
                ' The second of the two progress steps per record. It runs before any skip, so
                ' skipped rows still advance the bar.
                _Progress?.PerformStep()
                ' Cleared for every row so that a centre geometry read for the previous record
                ' cannot fill this record's centre columns.
                oGeom2 = Nothing
                ' Rows without GUID_Daten are skipped before anything is counted.
                If NZ(obj("GUID_Daten"), "").ToString = "" Then Continue For
                Select Case IO.Path.GetExtension(FileName).Trim.ToLower
                    Case ".xlsx"
                        oDataRow_Excel = New Row()
                        oDataRow_ODS = Nothing
                    Case ".ods"
                        oDataRow_ODS = _DataTable_OSD.NewRow
                        oDataRow_Excel = Nothing
                    Case Else
                        Continue For
                End Select
                ' _Count includes rows that are later left out by the usage or reprojection
                ' checks. _NumWorkDone counts only rows written.
                _Count = _Count + 1
                I_GUID = NZ(obj("GUID_Daten"), "").ToString
                I_GUID_Ort = NZ(obj("GUID_Ort"), "").ToString
                ' Missing IDs read as 0, which triggers the species-default lookups below, and
                ' missing coordinates read as 0.
                I_ID_Art = NZ(obj("ID_Art"), 0)
                I_ID_Verwendung = NZ(obj("ID_Verwendung"), 0)
                I_ID_Herausgabegenauigkeit = NZ(obj("ID_Herausgabegenauigkeit"), 0)
                I_ID_Toleranz = NZ(obj("ID_Toleranz"), 1)
                I_xWGS84 = CDbl_DE(NZ(obj("xWGS84"), 0))
                I_yWGS84 = CDbl_DE(NZ(obj("yWGS84"), 0))
                ' A zero usage level falls back to the species default for the current
                ' Bundesland, and then to 1. The release precision below follows the same
                ' rule.
                If I_ID_Verwendung = 0 Then I_ID_Verwendung = _App.NetObjects.ArtData.ArtDataVerwendung(I_ID_Art).Get_ID_Verwendung(_App.System.Bundesland)
                If I_ID_Verwendung = 0 Then I_ID_Verwendung = 1

                ' The release precision works the same way. It stays 1 when neither the record nor
                ' the species default sets it.
                If I_ID_Herausgabegenauigkeit = 0 Then I_ID_Herausgabegenauigkeit = _App.NetObjects.ArtData.ArtDataHerausgabe(I_ID_Art).Get_ID_Herausgabegenauigkeit(_App.System.Bundesland)
                If I_ID_Herausgabegenauigkeit = 0 Then I_ID_Herausgabegenauigkeit = 1

                ' With IsUseVerwendung set, usage level 3 is always left out, and level 4 is
                ' left out unless authority-internal export is allowed. Both count in
                ' _NumNoUsage. Level 2 is still exported, but its Ortsbezeichnung and
                ' Bemerkung are replaced further down.
                If Properties.IsUseVerwendung = True Then
                    Select Case I_ID_Verwendung
                        Case 3
                            _NumNoUsage += 1
                            Continue For

                        Case 4 'nur intern (Behörden) verfügbar
                            If Properties.IsExportBehoerdenintern = False Then
                                _NumNoUsage += 1
                                Continue For
                            End If

                    End Select
                End If
                ' Level 1 means no coarsening. The record's release precision is applied only
                ' when IsUseHerausgabe is set and the level is above 1. _NumUseHerausgabe
                ' counts the records that were coarsened.
                I_Value_Raster_length = 1
                ' Example: with IsUseHerausgabe set, a record with release precision 3 gets
                ' I_Value_Raster_length 3 and is counted. With the switch off, every record keeps
                ' length 1, however precise it is stored.
                If Properties.IsUseHerausgabe = True Then
                    If I_ID_Herausgabegenauigkeit > I_Value_Raster_length Then
                        I_Value_Raster_length = I_ID_Herausgabegenauigkeit
                        _NumUseHerausgabe = _NumUseHerausgabe + 1
                    End If
                End If
                'Ausgang
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    Call StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If
                ' Coarsens the point to the centre of a grid cell. EPSG 3035 uses the LAEA 10
                ' grid and every other target uses the TK25 grid. The higher the precision
                ' level, the shallower the depth passed to GetRasterValue: 2→5, 3→4, 4→3, 5→2,
                ' 6/7→1, 8/9→0. This runs on the WGS84 values, before any reprojection,
                ' because every call here passes Proj4_WGS84.
                If I_Value_Raster_length > 1 Then
                    Select Case EPSG
                        Case 3035
                            ' The grid item is looked up from the stored WGS84 point, before any
                            ' reprojection.
                            oRasterItem = _App.NetObjects.GISFunctions.GetLAEA10Item(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84)
                        Case Else
                            oRasterItem = _App.NetObjects.GISFunctions.GetTK25Item(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84)
                    End Select
                    ' When no grid item is found for the point, the coordinates stay as stored,
                    ' though the record has already been counted in _NumUseHerausgabe.
                    If oRasterItem IsNot Nothing Then
                        Select Case I_Value_Raster_length
                            Case 2
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 5, 1)
                            Case 3
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 4, 1)
                            Case 4
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 3, 1)
                            Case 5
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 2, 1)
                            Case 6, 7
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 1, 1)
                            Case 8, 9
                                Value = oRasterItem.GetRasterValue(I_xWGS84, I_yWGS84, clsCoordinateSystems.Proj4_WGS84, 0, 1)
                        End Select
                        ' The cell centre replaces the point, so the X and Y columns and the
                        ' reprojection below use the coarsened position.
                        raster_center = oRasterItem.GetRasterCenter(Value, clsCoordinateSystems.Proj4_WGS84)
                        I_xWGS84 = raster_center.X
                        I_yWGS84 = raster_center.Y
                    End If
                End If
                ' The same level-to-depth table as above, now used as the number of leading
                ' characters kept of the Raster and LAEARaster codes. Level 3 keeps 4
                ' characters, so "123456" becomes "1234". Levels 8 and 9 map to 0 and clear
                ' both codes and MTBQ. This edits the source DataRow in place, so it has to
                ' run before the field loop, which reads these columns.
                If I_Value_Raster_length > 1 Then
                    Select Case I_Value_Raster_length
                        Case 2
                            I_Value_Raster = 5
                        Case 3
                            I_Value_Raster = 4
                        Case 4
                            I_Value_Raster = 3
                        Case 5
                            I_Value_Raster = 2
                        Case 6, 7
                            I_Value_Raster = 1
                        Case 8, 9
                            I_Value_Raster = 0
                    End Select
                    ' Example: at level 5 the depth is 2, and a Raster code "5432" is cut to "54".
                    ' A code that is already no longer than the depth is left as it is.
                    If I_Value_Raster > 0 Then
                        If NZ(obj("Raster"), "").ToString.Trim.Length > I_Value_Raster Then
                            obj("Raster") = NZ(obj("Raster"), "").ToString.Trim.Substring(0, I_Value_Raster)
                        End If
                        If NZ(obj("LAEARaster"), "").ToString.Trim.Length > I_Value_Raster Then
                            obj("LAEARaster") = NZ(obj("LAEARaster"), "").ToString.Trim.Substring(0, I_Value_Raster)
                        End If
                    Else
                        ' At depth 0 no grid position is given at all, so both codes are cleared
                        ' and MTBQ is set to a database null.
                        obj("Raster") = ""
                        obj("LAEARaster") = ""
                        obj.Item("MTBQ") = DBNull.Value
                    End If
                End If
                'Wenn EPSG nicht WGS84 ist, dann Koordinaten projizieren
                If Not _EPSG = 4326 Then
                    If Not _App.NetObjects.Projection.ProjectPoint(I_xWGS84, I_yWGS84, 4326, EPSG) Then
                        _NumNoReproject += 1
                        Continue For
                    End If
                End If

                ' The point is only tested for Nothing. A failure counts in the same counter as a
                ' failed projection.
                oGeom = _App.NetObjects.CreatePoint(I_xWGS84, I_yWGS84)
                If oGeom Is Nothing Then
                    _NumNoReproject = _NumNoReproject + 1
                    Continue For
                End If
                ' Only records that passed every filter reach this list. It is written against
                ' _GUID_Export once the batch is done.
                oListGUID.Add(I_GUID)
                'OrtsCenter
                If _GetOrtCenter Then
                    If _DatasetType = clsBeobachtungen.eDatasetTyp.tblDatenWithJoinsAndOrtsdaten Then
                        ' The place geometry is read from the WKB column only when it is not
                        ' empty. It is then projected from 4326 to the target system, here with
                        ' the codes passed as text.
                        If NZ(obj("Ort_WKB"), "").ToString.Trim <> "" Then oGeom2 = BaseClasses.clsFunctions.BinaryToGeometry(CType(obj("Ort_WKB"), Byte()))
                        If oGeom2 IsNot Nothing Then
                            'Geometrie reprojezieren
                            If Not _EPSG = 4326 Then
                                _App.NetObjects.Projection.ProjectGeometry(oGeom2, "4326", CStr(EPSG))
                            End If
                        End If
                    End If
                End If

                ' Uses the same filter and order as the header, so the n-th written cell belongs
                ' under the n-th header.
                For iField As Integer = 0 To Properties.ShapeFieldList.Count - 1
                    If Not Properties.ShapeFieldList.Item(iField).IsStandardField AndAlso
                           Not Properties.ShapeFieldList.Item(iField).IsVisible Then Continue For
                    oField = Properties.ShapeFieldList.Item(iField)
                    ' The cell count before the field is kept so the check after the Select can
                    ' add a blank cell for a field that wrote nothing. Without it, every later
                    ' value in the row would shift one column to the left.
                    Dim iCellsBefore As Integer = If(oDataRow_Excel IsNot Nothing, oDataRow_Excel.Elements(Of Cell)().Count, 0)

                    Select Case oField.DataSourceType

                        Case clsShapeField.eDataSourceType.Daten,
                             clsShapeField.eDataSourceType.Arten,
                             clsShapeField.eDataSourceType.OrtsDaten,
                             clsShapeField.eDataSourceType.Herkunft,
                             clsShapeField.eDataSourceType.AufnahmeDaten,
                             clsShapeField.eDataSourceType.Sonderfunktion,
                             clsShapeField.eDataSourceType.NetzCode,
                             clsShapeField.eDataSourceType.VorkommenIDs,
                             clsShapeField.eDataSourceType.Favoriten

                            Select Case oField.FieldName.Trim.ToLower

                                ' The cell name is derived from the numeric LAEACellCode column
                                ' rather than read from a column of its own. A non-numeric code
                                ' gives an empty cell.
                                Case "LAEACellName".ToLower
                                    If IsNumber(NZ(obj("LAEACellCode"), "")) Then
                                        sCellText = _App.NetObjects.GISFunctions.GetLAEA10CellName(CInt(NZ(obj("LAEACellCode"), "")))
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                ' The same for the 1 km grid, from LAEA1CellCode.
                                Case "LAEA1CellName".ToLower
                                    If IsNumber(NZ(obj("LAEA1CellCode"), "")) Then
                                        sCellText = _App.NetObjects.GISFunctions.GetLAEA1CellName(CInt(NZ(obj("LAEA1CellCode"), "")))
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                ' Under IsUseVerwendung, records with usage level 2 keep the
                                ' column, but the free text is replaced by a fixed note.
                                Case "Ortsbezeichnung".ToLower,
                                     "Bemerkung".ToLower
                                    sCellText = NZ(obj(oField.FieldName), "").ToString
                                    'Wenn nur verwendbare Beobachtungen exportiert werden
                                    If Properties.IsUseVerwendung Then
                                        'und wenn Feld 2=nicht verwenden-Stufe entspricht
                                        If I_ID_Verwendung = 2 Then sCellText = oField.FieldName & " bei Export gelöscht"
                                    End If
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)

                                Case "Geschlecht".ToLower
                                    ' Maps the stored gender ID to a German word. An ID outside
                                    ' the three enum values gives an empty cell.
                                    Select Case NZ(obj("ID_Geschlecht"), 0)
                                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.maennlich
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "männlich")
                                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.weiblich
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "weiblich")
                                        Case NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht.unbekannt
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "unbekannt")
                                        Case Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End Select


                                Case "Art_Wirtsvogel".ToLower
                                    ' An ID of 0 means no host bird. Any other ID is looked up in
                                    ' the species data and written as the scientific name with
                                    ' author.
                                    Select Case (NZ(obj("ID_Art_Wirtsvogel"), 0))
                                        Case 0
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                        Case Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.ArtData.ArtData(CInt(NZ(obj("ID_Art_Wirtsvogel"), 0))).Art_Wissenschaftlich_Autor)
                                    End Select

                                ' Shows the precision level actually applied, which stays 1
                                ' when IsUseHerausgabe is off, rather than the value stored on
                                ' the record.
                                Case "Herausgabegenauigkeit".ToLower
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.DataAccuracy, CStr(I_Value_Raster_length), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))

                                Case "Fundzustand".ToLower
                                    ' The lookups from here on take a numeric ID and write its
                                    ' German text from the memory data. When the ID is not
                                    ' numeric, nothing is written, and the blank-cell check after
                                    ' the Select fills the column.
                                    If IsNumber(NZ(obj("ID_Fundzustand"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, CStr(CInt(NZ(obj("ID_Fundzustand"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "Fundursache".ToLower
                                    If IsNumber(NZ(obj("ID_Fundursache"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundursache, CStr(CInt(NZ(obj("ID_Fundursache"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "Fundstatus".ToLower
                                    If IsNumber(NZ(obj("ID_Fundstatus"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundstatus, CStr(CInt(NZ(obj("ID_Fundstatus"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "BStatus_1".ToLower
                                    If IsNumber(NZ(obj("ID_BStatus_1"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus1, CStr(CInt(NZ(obj("ID_BStatus_1"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "BStatus_2".ToLower
                                    If IsNumber(NZ(obj("ID_BStatus_2"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus, CStr(CInt(NZ(obj("ID_BStatus_2"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "BStatus_3".ToLower
                                    If IsNumber(NZ(obj("ID_BStatus_3"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus3, CStr(CInt(NZ(obj("ID_BStatus_3"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "BStatus_4".ToLower
                                    If IsNumber(NZ(obj("ID_BStatus_4"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus4, CStr(CInt(NZ(obj("ID_BStatus_4"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "VerifikationRing".ToLower
                                    If IsNumber(NZ(obj("ID_VerifikationRing"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.VerifikationRingnummer, CStr(CInt(NZ(obj("ID_VerifikationRing"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "Modultyp".ToLower
                                    ' The description of the add-in type enum is written instead
                                    ' of the numeric ID_AddIn.
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.GetEnumDescription(CType(NZ(obj("ID_AddIn"), 0), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAddInType)))

                                Case "Datum".ToLower
                                    ' The full timestamp is written as day.month.year with a
                                    ' 24-hour time. DatumOhneUhrzeit below drops the time and Tag
                                    ' keeps only the day of the month.
                                    If IsDate(NZ(obj("Datum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CType(NZ(obj("Datum"), ""), Date).ToString("dd.MM.yyyy HH:mm:ss"))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                Case "DatumOhneUhrzeit".ToLower
                                    If IsDate(NZ(obj("Datum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CType(NZ(obj("Datum"), ""), Date).Date.ToString("dd.MM.yyyy"))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                ' Full dates are written as yyyy-MM-dd. Partial dates use 00
                                ' for the unknown parts: Monat 4 with Jahr yyyy gives
                                ' "yyyy-04-00", and Jahr alone gives "yyyy-00-00". A 0 in
                                ' Monat or Jahr counts as unknown.
                                Case "DatumText".ToLower
                                    If IsDate(NZ(obj("Datum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CType(NZ(obj("Datum"), ""), Date).Date.ToString("yyyy-MM-dd"))
                                    ElseIf IsNumber(NZ(obj("Monat"), "").ToString.Trim) AndAlso
                                       IsNumber(NZ(obj("Jahr"), "").ToString.Trim) AndAlso
                                       NZ(obj("Monat"), "").ToString.Trim <> "0" AndAlso
                                       NZ(obj("Jahr"), "").ToString.Trim <> "0" Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, NZ(obj("Jahr"), "").ToString.Trim & "-" & CInt(NZ(obj("Monat"), "").ToString.Trim).ToString("00") & "-00")
                                    ElseIf IsNumber(NZ(obj("Jahr"), "").ToString.Trim) AndAlso
                                       NZ(obj("Jahr"), "").ToString.Trim <> "0" Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, NZ(obj("Jahr"), "").ToString.Trim & "-00-00")
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                Case "Tag".ToLower
                                    If IsDate(NZ(obj("Datum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(CType(NZ(obj("Datum"), ""), Date).Day))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                Case "Uhrzeit".ToLower
                                    ' Only hours and minutes, in 24-hour form.
                                    If IsDate(NZ(obj("Datum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CType(NZ(obj("Datum"), ""), Date).ToString("HH:mm"))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If

                                Case "GenauigkeitAnzahl".ToLower
                                    If IsNumber(NZ(obj("ID_GenauigkeitAnzahl"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, CStr(CInt(NZ(obj("ID_GenauigkeitAnzahl"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "GenauigkeitDatum".ToLower
                                    If IsNumber(NZ(obj("ID_GenauigkeitDatum"), "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.GenauigkeitDatum, CStr(CInt(NZ(obj("ID_GenauigkeitDatum"), 0))), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eSprache.German))
                                    End If

                                Case "Ortszuordnung (Typ)".ToLower
                                    ' Without GUID_Ort the record has no place. With one,
                                    ' Flag_Basisort decides between a base place and a fixed place
                                    ' assignment.
                                    If I_GUID_Ort.Trim = "" Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "keine Ortszuordnung")
                                    Else
                                        If CBool(NZ(obj("Flag_Basisort"), 0)) Then
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "Basisort")
                                        Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "feste Ortszuordnung")
                                        End If
                                    End If

                                ' Boolean columns are written as "1" or "0". Other columns of
                                ' a Boolean field pass only numeric values, and anything else
                                ' becomes an empty cell.
                                Case Else
                                    Select Case oField.ShapeFieldType
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                            ' When the row has no column of that name, nothing is
                                            ' written and the blank-cell check fills the column.
                                            If obj.Table.Columns.Contains(oField.FieldName) Then
                                                If obj.Table.Columns(oField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
                                                    Select Case NZ(obj(oField.FieldName), "").ToString.Trim.ToLower
                                                        Case "1",
                                                             "ja",
                                                             "true",
                                                             "wahr"
                                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(1))
                                                        Case Else
                                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(0))
                                                    End Select
                                                Else
                                                    If IsNumber(NZ(obj(oField.FieldName), "")) Then
                                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(obj(oField.FieldName), "")))
                                                    Else
                                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                                    End If
                                                End If
                                            End If
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            If IsNumber(NZ(obj(oField.FieldName), "")) Then
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(obj(oField.FieldName), "")))
                                            Else
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                            End If
                                        Case Else
                                            sCellText = NZ(obj(oField.FieldName), "").ToString
                                            ' GUIDs lose their braces. Only a 36-character
                                            ' result, the hyphenated form, is passed to
                                            ' FormatGUID_Std. Other lengths are written as they
                                            ' are.
                                            If oField.FieldName.ToUpper.Contains("GUID") Then
                                                ' Example: "{ab...}" in braces becomes the bare
                                                ' 36-character form, which is then passed to
                                                ' FormatGUID_Std. A value that is not 36 characters
                                                ' long after the braces are removed is written as it
                                                ' stands.
                                                sCellText = sCellText.Replace("{", "").Replace("}", "")
                                                If sCellText.Length = 36 Then sCellText = FormatGUID_Std(sCellText)
                                            End If
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    End Select
                            End Select

                        Case clsShapeField.eDataSourceType.Zusatzfelder
                            ' Additional fields are looked up per record GUID and field name.
                            ' Number-typed fields accept only numeric results.
                            sCellText = oBeobachtungen.Details.Value_Detail_Text(I_GUID, oField.FieldName)
                            Select Case oField.ShapeFieldType
                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If IsNumber(sCellText) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                            End Select

                        Case clsShapeField.eDataSourceType.Monitoringdaten
                            sCellText = ""
                            ' For Monitoring and Anzahl, the field name is a numeric ID into
                            ' the details. A value of "0" is written as an empty cell, so zero
                            ' counts do not show.
                            If IsNumber(oField.FieldName) Then sCellText = oBeobachtungen.Details.Value_Monitoringdaten(I_GUID, CInt(oField.FieldName))
                            Select Case oField.ShapeFieldType
                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If IsNumber(sCellText) Then
                                        If sCellText.Trim <> "0" Then
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                        Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                        End If
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                            End Select

                        Case clsShapeField.eDataSourceType.AufnahmeDetails
                            ' FieldName must be numeric here. CInt throws otherwise, and the
                            ' Catch of this method then ends the export with sError set.
                            sCellText = oBeobachtungen.Details.Value_AufnahmeDetail(I_GUID, CInt(oField.FieldName))
                            Select Case oField.ShapeFieldType
                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If IsNumber(sCellText) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                            End Select

                        ' With a numeric FieldName the value comes from the count details, and 0
                        ' is blanked as for monitoring data. Otherwise the value is read from the
                        ' row column of that name and written if numeric, including 0.
                        Case clsShapeField.eDataSourceType.Anzahlen
                            sCellText = ""
                            If IsNumber(oField.FieldName) Then
                                sCellText = oBeobachtungen.Details.Value_Anzahl(I_GUID, CInt(oField.FieldName))
                                If IsNumber(sCellText) Then
                                    If sCellText.Trim <> "0" Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                End If
                            Else
                                If IsNumber(NZ(obj(oField.FieldName), "")) Then
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(obj(oField.FieldName), "")))
                                Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                End If
                            End If

                        Case clsShapeField.eDataSourceType.OrtsDetails
                            ' Keyed by the place, not the record. As with AufnahmeDetails, CInt
                            ' requires a numeric FieldName, and a record without GUID_Ort passes
                            ' the empty string.
                            sCellText = oBeobachtungen.Details.Value_OrtsDetail(I_GUID_Ort, CInt(oField.FieldName))
                            Select Case oField.ShapeFieldType
                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If IsNumber(sCellText) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                            End Select

                        Case clsShapeField.eDataSourceType.ArtenDetails
                            ' Keyed by the species ID as text, so all records of one species get
                            ' the same value.
                            sCellText = oBeobachtungen.Details.Value_ArtenDetail(CStr(I_ID_Art), oField.FieldName)
                            Select Case oField.ShapeFieldType
                                Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                    If IsNumber(sCellText) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case Else
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                            End Select

                        Case clsShapeField.eDataSourceType.ShapeData
                            If I_GUID_Ort.Trim = "" Then
                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                ' This Continue For leaves only the current field, after its empty
                                ' cell has been written, and moves on to the next field.
                                Continue For
                            End If
                            ' The Ort shape data is loaded again only when GUID_Ort changes.
                            ' DoExport orders each batch by GUID_Ort, so records at the same
                            ' Ort follow one another and reuse the loaded dataset. If that
                            ' order clause is dropped, the cache still gives correct values
                            ' but reloads far more often.
                            If oOrtsDetail Is Nothing Or sLastGUID_Ort <> I_GUID_Ort Then 'Änderung des Ortes, dann Ortsdaten neu einlesen
                                sLastGUID_Ort = I_GUID_Ort
                                oOrtsShapeDatas = New clsOrtShapeDatas(_App, sLastGUID_Ort)
                                oOrtsDetail = oOrtsShapeDatas.Dataset(obj("GUID_Ort").ToString)
                            End If
                            ' The first row whose FieldName matches supplies the value. Any
                            ' later duplicates are ignored.
                            For Each obj2 As DataRow In oOrtsDetail.Tables(0).Rows
                                If NZ(obj2("FieldName"), "") = oField.FieldName Then
                                    sCellText = NZ(obj2("Value"), "").ToString
                                    Select Case oField.ShapeFieldType
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField, Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            If IsNumber(sCellText) Then
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                            Else
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                            End If
                                        Case Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    End Select
                                    Exit For
                                End If
                            Next

                        Case clsShapeField.eDataSourceType.OtherData
                            Select Case oField.FieldName.Trim.ToLower
                                Case "EPSG".ToLower
                                    ' The same value for every row, the target system of the X, Y
                                    ' and centre columns.
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(_EPSG))
                                Case "X".ToLower
                                    ' I_xWGS84 and I_yWGS84 hold the coarsened and reprojected
                                    ' values at this point, so despite their names the columns are
                                    ' in the target system.
                                    If IsNumber(NZ(I_xWGS84, "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(I_xWGS84))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case "Y".ToLower
                                    If IsNumber(NZ(I_yWGS84, "")) Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(I_yWGS84))
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case "xCenter".ToLower
                                    If oGeom2 IsNot Nothing Then
                                        ' A place stored as a single point gives that point. Lines
                                        ' and areas give their centroid, already in the target
                                        ' system.
                                        If oGeom2.NumPoints = 1 Then
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(oGeom2.Coordinates(0).X, "")))
                                        Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(oGeom2.Centroid.X, "")))
                                        End If
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case "yCenter".ToLower
                                    If oGeom2 IsNot Nothing Then
                                        If oGeom2.NumPoints = 1 Then
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(oGeom2.Coordinates(0).Y, "")))
                                        Else
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(oGeom2.Centroid.Y, "")))
                                        End If
                                    Else
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    End If
                                Case "Ortstypen".ToLower
                                    If I_GUID_Ort.Trim = "" Then
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                    Else
                                        ' Written only for records that have a place. The place
                                        ' types come from the Ortstypen lookup of the batch.
                                        sCellText = oBeobachtungen.Ortstypen.Value_OrtsTypen(I_GUID_Ort)
                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    End If
                                ' The Wolfsjahr comes from Datum when it holds a date.
                                ' Otherwise it is built from Monat and Jahr.
                                Case "Wolfsjahr".ToLower
                                    sCellText = ""
                                    Dim datum As Nullable(Of Date) = DBValueToNullableDate(obj("Datum"), False)
                                    If datum.HasValue Then
                                        sCellText = _App.NetObjects.Functions.GetWolfsjahr(datum)
                                    Else
                                        ' Example: with no usable date, numeric Monat and Jahr are
                                        ' passed to GetWolfsjahr. If either is not numeric, the
                                        ' cell stays empty.
                                        If IsNumber(NZ(obj("Monat"), 0)) And IsNumber(NZ(obj("Jahr"), 0)) Then
                                            sCellText = _App.NetObjects.Functions.GetWolfsjahr(CInt(NZ(obj("Monat"), 0)), CInt(NZ(obj("Jahr"), 0)))
                                        End If
                                    End If
                                    WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                ' Same handling as the fallback of the database fields above:
                                ' Boolean columns as 1 or 0, numbers only when numeric, GUID
                                ' columns without braces.
                                Case Else
                                    Select Case oField.ShapeFieldType
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
                                            If obj.Table.Columns.Contains(oField.FieldName) Then
                                                If obj.Table.Columns(oField.FieldName).DataType.Name.ToString.Trim.ToLower = "Boolean".ToLower Then
                                                    Select Case NZ(obj(oField.FieldName), "").ToString.Trim.ToLower
                                                        Case "1",
                                                             "ja",
                                                             "true",
                                                             "wahr"
                                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(1))
                                                        Case Else
                                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(0))
                                                    End Select
                                                Else
                                                    If IsNumber(NZ(obj(oField.FieldName), "")) Then
                                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(obj(oField.FieldName), "")))
                                                    Else
                                                        WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                                    End If
                                                End If
                                            End If
                                        Case Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
                                            If IsNumber(NZ(obj(oField.FieldName), "")) Then
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, CStr(NZ(obj(oField.FieldName), "")))
                                            Else
                                                WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, "")
                                            End If
                                        Case Else
                                            sCellText = NZ(obj(oField.FieldName), "").ToString
                                            If oField.FieldName.ToUpper.Contains("GUID") Then
                                                sCellText = sCellText.Replace("{", "").Replace("}", "")
                                                If sCellText.Length = 36 Then sCellText = FormatGUID_Std(sCellText)
                                            End If
                                            WriteCellText(oDataRow_Excel, oDataRow_ODS, oField, sCellText)
                                    End Select
                            End Select

                    End Select
                    ' A field that wrote no cell, because its ID was not numeric, its column was
                    ' missing, no shape-data row matched or WriteCellText failed, gets an empty
                    ' string cell so the following values keep their columns.
                    If oDataRow_Excel IsNot Nothing AndAlso oDataRow_Excel.Elements(Of Cell)().Count = iCellsBefore Then _
                    oDataRow_Excel.AppendChild(New Cell() With {.DataType = CellValues.String, .CellValue = New CellValue("")})
                Next

                ' The row index and the cell references are set only after every field has
                ' appended its cell. References are given by position, so the n-th appended
                ' cell lands in the n-th column whichever field wrote it.
                If oDataRow_Excel IsNot Nothing Then
                    oDataRow_Excel.RowIndex = CUInt(_RowIndex)
                    Dim colIndex As Integer = 0
                    ' Example: in row 5 the third cell gets reference "C5".
                    For Each obj_cell In oDataRow_Excel.Elements(Of DocumentFormat.OpenXml.Spreadsheet.Cell)()
                        obj_cell.CellReference = ColumnIndexToLetter(colIndex) & _RowIndex.ToString
                        colIndex = colIndex + 1
                    Next

                    ' Skipped records never reach this point, so the sheet has no gaps between
                    ' rows.
                    _RowIndex += 1
                    _SheetData.AppendChild(oDataRow_Excel)
                End If

                If oDataRow_ODS IsNot Nothing Then
                    ' For .ods the filled row is added to the table only now, after every field
                    ' has been written to it.
                    _DataTable_OSD.Rows.Add(oDataRow_ODS)
                End If

                ' Counts the records actually written, for both formats.
                _NumWorkDone = _NumWorkDone + 1

            Next
            ' Registered once per batch, with only the GUIDs that passed every filter.
            _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, oListGUID, _GUID_Export)
            Return True
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_Excel_Beobachtungen", "AddDatasetToExcelSheet", 0, 0, "", False)
            sError = ex.Message
            ' Only the window is closed here. DoExport handles the file and the state after this
            ' False return.
            If Not _Progress Is Nothing Then _Progress.CloseProgress()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs the export prepared by StartExport and must follow a successful call to it. It returns
    ''' True after the file is written and WorkDone is raised. It returns False on cancel or
    ''' failure, after deleting the partial file, with sError holding the message when one was
    ''' caught.
    ''' </summary>
    Public Function DoExport(ByRef sError As String) As Boolean

        Dim rowCount As Integer = 0
        ' Holds the comma-separated, formatted GUIDs of the batch being gathered.
        Dim sCurrentGUID As New System.Text.StringBuilder
        Try
            ' The cancel checks here and in AddDatasetToExcelSheet react only while the state
            ' is set from this one.
            _WorkState = clsEnums.eExportState.InProgress
            If ShowProgress Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
            End If
            ' One query object is reused for every batch. Only its where clause changes, and its
            ' order and dataset type are set again each time.
            Dim oObservations As New clsBeobachtungen(_App)
            _Properties.ShapeFieldList.RefreshFieldNames()
            ' Must run before the first batch. Besides writing the header, it sets
            ' _DatasetType, used at the next query, and the TK25, LAEA, LAEA1 and Ort-centre
            ' flags, read in AddDatasetToExcelSheet.
            AddFieldsToExcelSheet()

            For i As Integer = 0 To _Observations.Count - 1
                ' Checked between GUIDs, so a cancel during gathering stops before the next query
                ' is sent.
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    Call StopExport(True)
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return False
                End If
                rowCount += 1
                ' Collects GUIDs into one IN list and sends a query once the list is longer
                ' than MaxQueryLength or the last GUID has been added. The length check comes
                ' after the append. Each query's rows are written before the list is cleared.
                If sCurrentGUID.Length > 0 Then sCurrentGUID.Append(",")
                ' Each GUID is formatted for the OLE DB connection before it goes into the IN
                ' list.
                sCurrentGUID.Append(FormatGUID(_Observations.Item(i), _App.Database.OLEDBConnection, ",", True))
                ' Example: if the list grows past MaxQueryLength when the 40th GUID is appended,
                ' those 40 GUIDs are queried together and the 41st starts a new list. A batch can
                ' therefore exceed the limit by one GUID.
                If sCurrentGUID.ToString.Length > _App.Database.MaxQueryLength OrElse i = _Observations.Count - 1 Then
                    oObservations.WhereClause = "tblDaten.GUID_Daten IN (" & sCurrentGUID.ToString & ")"
                    ' Ordering by GUID_Ort is what lets the Ort shape data cache in
                    ' AddDatasetToExcelSheet reuse one dataset across consecutive records.
                    oObservations.OrderClause = "tblDaten.GUID_Ort"
                    oObservations.DatasetTyp = _DatasetType
                    If Not AddDatasetToExcelSheet(oObservations, sError) Then
                        ' When the row writer has already handled a cancel, the state is NoWork
                        ' and the file is gone, so it is not stopped a second time.
                        If _WorkState = clsEnums.eExportState.InProgress Then
                            Call StopExport(True)
                            _WorkState = clsEnums.eExportState.NoWork
                        End If
                        Return False
                    End If
                    ' Cleared only after its rows are written, so the next GUID starts a new list.
                    sCurrentGUID.Clear()
                End If
                ' The first of the two progress steps per record.
                If Not _Progress Is Nothing Then _Progress?.PerformStep()
            Next

            ' Fills the bar even when the query returned fewer rows than GUIDs were sent.
            If Not _Progress Is Nothing Then
                ' The bar is set to the end before the file is written.
                _Progress.Value = _Progress.MaxValue
                System.Windows.Forms.Application.DoEvents()
            End If

            ' The file is written before WorkDone is raised, so handlers see a finished
            ' document.
            Call StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            If ShowProgress Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            End If
            Return True

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_Excel_Beobachtungen", "DoExport", 0, 0, "", False)
            sError = ex.Message
            Try
                Call StopExport(True)
            Catch
            End Try
            _WorkState = clsEnums.eExportState.NoWork
            Return False
        Finally
            If ShowProgress Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Pauses the taskbar while asking. Cancelling only sets the state, and the export stops at
    ''' its next check in DoExport or in the row loop.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, _App.System.MainWindow.Handle)
        ' Answering No leaves the state unchanged, and the export goes on.
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' Only the state changes here. The file is deleted by the export loop when it sees
            ' this state.
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, _App.System.MainWindow.Handle)
            System.Windows.Forms.Application.DoEvents()
        End If
        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, _App.System.MainWindow.Handle)
    End Sub

    ''' <summary>
    ''' The value is shown on the taskbar as a share of 100. DoEvents lets the Cancel button be
    ''' handled while the export runs on the UI thread.
    ''' </summary>
    Private Sub _Progress_Progress(value As Single) Handles _Progress.Progress
        ' The value is rounded to a whole number.
        TaskbarManager.Instance.SetProgressValue(CInt(value), 100)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Turns a zero-based column index into spreadsheet letters in bijective base 26, so there
    ''' is no zero digit. 0 gives "A", 25 gives "Z", 26 gives "AA" (26 Mod 26 = 0 is "A", then
    ''' 26 \ 26 - 1 = 0 is "A"), 701 gives "ZZ" and 702 gives "AAA". The "- 1" on each step is
    ''' what makes "AA" follow "Z"; without it 26 would come out as "BA".
    ''' </summary>
    Private Shared Function ColumnIndexToLetter(index As Integer) As String
        Dim result As String = ""
        Do
            Dim modulo As Integer = index Mod 26
            ' 65 is the character code of "A", so a remainder from 0 to 25 gives a letter from "A"
            ' to "Z". Each new letter is put in front of the ones already built.
            result = Chr(65 + modulo) & result
            ' Example: 27 gives remainder 1, so "B", then 27 \ 26 - 1 = 0 gives "A", and the loop
            ' ends at -1 with "AB".
            index = index \ 26 - 1
        Loop Until index < 0
        Return result
    End Function

#End Region

End Class
