' Export routines and grid handlers for the FFH analysis control, plus helper types for its Sankey
' chart. Each export (chart to PNG, grid to XLS, grid to XLSX or ODS, grid to PDF) runs the same
' sequence: it asks for a target file unless one is passed, remembers that path under its own
' registry setting, deletes any existing file, writes the new one and reports success only if the
' file then exists. The grid handlers format GUID and date cells and turn a double-click into a
' LoadFFHData event carrying species, place and year. The trailing classes supply row data, node
' ordering and tag-based colours for the Sankey diagram.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.GroupingGridExcelConverter
Imports Syncfusion.GridHelperClasses
Imports System.IO
Imports System.Math
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraCharts.Sankey

Partial Public Class ctlFFHAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Writes the Sankey diagram as a PNG and does nothing while the diagram is hidden. A blank or
    ''' whitespace FileName opens a save dialog; a given FileName skips the dialog and leaves the
    ''' registry setting untouched.
    ''' </summary>
    Public Sub ExportToImage(Optional ByVal FileName As String = "")
        If Not Me.SankeyDiagramControl.Visible Then Exit Sub
        If FileName.Trim = "" Then
            Dim d As New SaveFileDialog
            Dim reg As New clsRegistry
            With d
                .Filter = "Portable Network Graphic-Dateien (*.png)|*.png"
                .FilterIndex = 1
                ' The setting holds the last full file path, but only its directory is reused as
                ' the dialog's starting folder, so the suggested name is always the fixed default.
                FileName = reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportImageFile", "")

                If FileName <> "" Then
                    Dim lInfo As New FileInfo(FileName)
                    FileName = lInfo.DirectoryName
                End If
                .InitialDirectory = FileName

                .FileName = "FFH-LRT-Monitoring Auswertung"
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.png"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With
            ' Stored only after the user confirmed a non-empty name, so a cancelled dialog keeps
            ' the previous folder.
            reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHLRTAnalysisExportImageFile", FileName)
        End If

        ' An existing target is removed first so that the later existence check proves this export
        ' wrote the file. Only IOException is caught, and it ends the export without a message;
        ' the second check covers a delete that returned without removing the file.
        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If File.Exists(FileName) Then Exit Sub
        End If

        Me.SankeyDiagramControl.ExportToImage(FileName, DevExpress.Drawing.DXImageFormat.Png)
        ' Success is judged only by the file's presence, which is meaningful because any earlier
        ' file was deleted above.
        If Not File.Exists(FileName) Then
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        MessageBox.Show("Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Exports the grouping grid to the legacy .xls format through the Syncfusion converter. It
    ''' needs the grid to be visible and bound, and uses its own registry setting for the last
    ''' folder.
    ''' </summary>
    Public Sub ExportToXLS(Optional ByVal FileName As String = "")
        If Not Me.GridControl.Visible Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub
        If FileName.Trim = "" Then
            Dim d As New SaveFileDialog
            Dim reg As New clsRegistry
            With d
                .Filter = "Microsoft Excel-Dateien (*.xls)|*.xls"
                .FilterIndex = 1
                FileName = reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSFile", "")
                If FileName <> "" Then
                    Dim lInfo As New FileInfo(FileName)
                    FileName = lInfo.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Daten speichern"
                .FileName = "FFH-Monitoring Auswertung"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.xls"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With
            reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSFile", FileName)
        End If

        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If File.Exists(FileName) Then Exit Sub
        End If

        ' All optional decorations (borders, plus/minus glyphs, preview rows, styles, caption
        ' summaries) are switched off, so the sheet carries the cell values without the grid's
        ' visual structure.
        Dim cnv As New GroupingGridExcelConverterControl
        With cnv
            .ExportBorders = False
            .ExportGroupPlusMinus = False
            .ExportPreviewRows = False
            .ExportRecordPlusMinus = False
            .ExportStyle = False
            .ExportCaptionSummary = False
            .HeaderBackColor = Color.Transparent
            .GroupingGridToExcel(Me.GridControl, FileName, Syncfusion.GridExcelConverter.ConverterOptions.Default)
        End With


        If Not File.Exists(FileName) Then
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        MessageBox.Show("Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Exports the grid's bound data rather than its rendered cells: the bound DataTable is copied,
    ''' re-sorted to match the grid's sort columns, given the grid's header texts as column names
    ''' and handed to the shared DataTableToExcelFile writer. The dialog also offers .ods; the
    ''' chosen path is passed on unchanged.
    ''' </summary>
    Public Sub ExportToXLSX(Optional ByVal FileName As String = "")
        Dim DataTab As DataTable
        Dim sort As New Text.StringBuilder
        Dim headers As New List(Of String)
        Dim st As String = 0
        Dim x As Integer = 0
        Dim view As DataView

        If Not Me.GridControl.Visible Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub
        If FileName.Trim = "" Then
            Dim d As New SaveFileDialog
            Dim reg As New clsRegistry
            With d
                .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
                .FilterIndex = 1
                .DefaultExt = "*.xlsx"
                FileName = reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSXFile", "")
                If FileName <> "" Then
                    Dim lInfo As New FileInfo(FileName)
                    FileName = lInfo.DirectoryName
                End If
                .InitialDirectory = FileName
                .Title = "Daten speichern"
                .FileName = "FFH-Monitoring Auswertung"
                .CheckPathExists = True
                .RestoreDirectory = True
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With
            reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportXLSXFile", FileName)
        End If
        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If File.Exists(FileName) Then Exit Sub
        End If
        ' Only a DataTable source is supported; any other bound type ends with the failure
        ' message. Working on a copy keeps the later column renames away from the table the grid
        ' is bound to.
        If TypeOf Me.GridControl.DataSource Is DataTable Then
            DataTab = CType(Me.GridControl.DataSource, DataTable).Copy
        Else
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim col As SortColumnDescriptor
        ' Builds a DataView sort expression from the grid's sort columns in their order, skipping
        ' columns the table lacks. Example: Jahr ascending, then Name descending gives "Jahr ASC,
        ' Name DESC"; no sort columns gives an empty string, which leaves rows in table order.
        With Me.GridControl.TableDescriptor
            For Each col In .SortedColumns
                If Not DataTab.Columns.Contains(col.Name) Then Continue For
                If sort.Length > 0 Then sort.Append(", ")
                If col.SortDirection = System.ComponentModel.ListSortDirection.Ascending Then
                    sort.Append(col.Name & " ASC")
                Else
                    sort.Append(col.Name & " DESC")
                End If
            Next
        End With

        view = DataTab.DefaultView
        view.Sort = sort.ToString
        ' ToTable returns a new table whose rows follow the view's sort, so the written file keeps
        ' the order the user sees.
        DataTab = view.ToTable

        ' Renames each data column to the header text of the grid column with the same name,
        ' compared trimmed and case-insensitively. Columns without a grid counterpart keep their
        ' names.
        For Each btCol As DataColumn In DataTab.Columns
            For Each clCol As GridColumnDescriptor In Me.GridControl.TableDescriptor.Columns
                If clCol.Name.Trim.ToLower = btCol.ColumnName.Trim.ToLower Then
                    st = clCol.HeaderText.Trim
                    x = 1
                    ' Makes header texts unique by appending _2, _3 and so on. Example: three
                    ' columns headed "Jahr" become "Jahr", "Jahr_2" and "Jahr_3". For the third, x
                    ' rises to 2, "Jahr_2" is taken, the loop runs again with x 3, and "Jahr_3" is
                    ' free.
                    Do
                        If headers.Contains(st) Then
                            x += 1
                            If Not headers.Contains(st & "_" & x) Then
                                st = st & "_" & x
                                Exit Do
                            End If
                        Else
                            Exit Do
                        End If
                    Loop
                    headers.Add(st)
                    btCol.ColumnName = st
                    Exit For
                End If
            Next
        Next

        _App.NetObjects.Access.DataTableToExcelFile(DataTab, FileName, "FFH-Bewertungen", Nothing)

        If Not File.Exists(FileName) Then
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The copied table and its default view belong to this method alone, so they are released
        ' once the file is confirmed.
        DataTab?.Dispose()
        DataTab = Nothing
        view?.Dispose()
        view = Nothing
        MessageBox.Show("Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Renders the grid's table control to PDF with a header, no footer and 25-unit margins on
    ''' every side, using the same dialog, registry, delete and verify sequence as the other
    ''' exports.
    ''' </summary>
    Public Sub ExportToPDF(Optional ByVal FileName As String = "")
        If Not Me.GridControl.Visible Then Exit Sub
        If GridControl.DataSource Is Nothing Then Exit Sub
        If FileName.Trim = "" Then
            Dim d As New SaveFileDialog
            Dim reg As New clsRegistry
            With d
                .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
                .FilterIndex = 1
                FileName = reg.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportPDFFile", "")
                If FileName <> "" Then
                    Dim lInfo As New FileInfo(FileName)
                    FileName = lInfo.DirectoryName
                End If
                .InitialDirectory = FileName
                .FileName = "FFH-Monitoring Auswertung"
                .Title = "Daten speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.pdf"
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                FileName = .FileName
                If FileName = "" Then Exit Sub
            End With
            reg.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportPDFFile", FileName)
        End If

        If File.Exists(FileName) Then
            Try
                File.Delete(FileName)
            Catch ex As IOException
                Exit Sub
            End Try
            If File.Exists(FileName) Then Exit Sub
        End If

        Dim cnv As New GridPDFConverter
        With cnv
            .ShowHeader = True
            .ShowFooter = False
            .Margins.Left = 25
            .Margins.Right = 25
            .Margins.Top = 25
            .Margins.Bottom = 25
        End With
        cnv.ExportToPdf(FileName, Me.GridControl.TableControl)
        If Not File.Exists(FileName) Then
            MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        MessageBox.Show("Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Maps a year to the first year of its six-year block counted from 2001. Example: 2014 gives
    ''' Floor(13 / 6) = 2, so 2001 + 12 = 2013. Example: 2001 returns 2001. Any year before 2001
    ''' yields a negative block and returns 0.
    ''' </summary>
    Private Function GetZeitraumJahrStart(ByVal Jahr As Integer) As Integer
        Dim result As Integer = Floor((Jahr - 2001) / 6)
        If result > -1 Then
            Return 2001 + (result * 6)
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Only sets CancelRequested after the user confirms. A second click while the flag is already
    ''' set asks nothing, and nothing here stops running work directly.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        If CancelRequested Then Exit Sub
        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
            <> DialogResult.Yes Then Exit Sub
        CancelRequested = True
    End Sub

    ''' <summary>
    ''' Argument order is species id, place GUID, year, matching the RaiseEvent in the double-click
    ''' handler.
    ''' </summary>
    Public Delegate Sub LoadFFHDataEventHandler(ByVal ID_Art As Integer, ByVal GUID_Ort As String, ByVal Jahr As Integer)

    ''' <summary>
    ''' GUIDs_Ort is a reference type, so copies of this structure share one list instance.
    ''' </summary>
    Private Structure udtExportData
        Dim Bundesland As eBundeslaender
        Dim BioGeoReg As clsEnums.eBioGeogrRegion
        Dim ID_Art As Integer
        Dim Jahr As Integer
        Dim GUIDs_Ort As List(Of String)
    End Structure

    Private Sub cmdExportPDF_Click(sender As Object, e As EventArgs) Handles cmdExportPDF.Click
        ExportToPDF()
    End Sub

    Private Sub cmdExportXLS_Click(sender As Object, e As EventArgs) Handles cmdExportXLS.Click
        ' The Excel button uses the XLSX/ODS path, not the legacy XLS export.
        ExportToXLSX()
    End Sub

    ''' <summary>
    ''' Applies only to caption and record-field cells that have a column and a parent record. GUID
    ''' fields use format "B", which shows braces around the hyphenated digits. The format is marked
    ''' handled so later handlers do not change it.
    ''' </summary>
    Private Sub GridControl_QueryCellStyleInfo(sender As Object, e As GridTableCellStyleInfoEventArgs)
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        If (e.TableCellIdentity.TableCellType = GridTableCellType.CaptionCell _
            Or e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell) Then
            Dim rec As GridRecord
            rec = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
            If rec IsNot Nothing Then
                Select Case e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType
                    Case Type.GetType("System.Guid")
                        e.Style.Format = "B"
                        e.Handled = True
                    ' Date fields are left unhandled so further style processing still runs. In
                    ' .NET formatting the "/" stands for the culture's date separator, so under a
                    ' German culture a date prints as 05.03.2021.
                    Case Type.GetType("System.Date"), Type.GetType("System.DateTime")
                        e.Style.Format = "dd/MM/yyyy"
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the selected row's values instead of using RowIndex or CellValue. It raises
    ''' LoadFFHData only when GUID_Ort, Jahr and ID_Art columns all exist, the place value is a
    ''' valid GUID and both numbers parse to values above zero. Otherwise the double-click is
    ''' ignored silently.
    ''' </summary>
    Private Sub GridControl_CellDoubleClick(ByVal Button As MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridControl.CellDoubleClick
        Dim Value As String = ""
        Dim lGUID_Ort As String = ""
        Dim lJahr As Integer = 0
        Dim lID_Art As Integer = 0
        If GridControl.TableDescriptor.Columns.Contains("GUID_Ort") _
            AndAlso GridControl.TableDescriptor.Columns.Contains("Jahr") _
            AndAlso GridControl.TableDescriptor.Columns.Contains("ID_Art") Then
            Value = GridControl.SelectedValues("GUID_Ort").Trim
            If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(Value) Then lGUID_Ort = Value
            Value = GridControl.SelectedValues("Jahr").Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then lJahr = CInt(Value)
            Value = GridControl.SelectedValues("ID_Art").Trim
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) Then lID_Art = CInt(Value)
            If lGUID_Ort.Trim <> "" Then
                If lID_Art > 0 AndAlso lJahr > 0 Then
                    RaiseEvent LoadFFHData(lID_Art, lGUID_Ort, lJahr)
                End If
            End If
        End If
    End Sub

    Private Sub cmdExportImage_Click(sender As Object, e As EventArgs) Handles cmdExportImage.Click
        ExportToImage()
    End Sub
End Class

''' <summary>
''' Plain holder for one row of item-to-item data: two item strings and a Double count. The
''' parameterless constructor leaves both strings Nothing and Count at 0.
''' </summary>
Public Class clsSankeyData
    Public Property OldItem As String
    Public Property NewItem As String
    Public Property Count As Double

    Public Sub New(ByVal sOldItem As String,
                   ByVal sNewItem As String,
                   ByVal lCount As Double)
        OldItem = sOldItem
        NewItem = sNewItem
        Count = lCount
    End Sub

    Public Sub New()
    End Sub
End Class


''' <summary>
''' Orders Sankey nodes by their Tag text after every hyphen is replaced with "X", so a hyphen sorts
''' as that letter would. Example: "B-1" compares as "BX1" and lands after "BA". CompareTo is
''' culture-sensitive, and a node whose Tag is Nothing makes ToString throw.
''' </summary>
Public Class clsFFHSankeyDataNodeComparer
    Implements IComparer(Of DevExpress.XtraCharts.Sankey.SankeyNode)

    Public Function Compare(ByVal x As DevExpress.XtraCharts.Sankey.SankeyNode, ByVal y As DevExpress.XtraCharts.Sankey.SankeyNode) As Integer Implements IComparer(Of DevExpress.XtraCharts.Sankey.SankeyNode).Compare
        Dim sx As String = x.Tag.ToString.Replace("-", "X")
        Dim sy As String = y.Tag.ToString.Replace("-", "X")
        Return sx.CompareTo(sy)
    End Function
End Class

''' <summary>
''' Colours links and nodes by the first letter of a node's Tag, compared case-insensitively: A
''' green, B light green, C yellow, anything else grey. Links take their source colour from the
''' source node and their target colour from the target node.
''' </summary>
Public Class clsSankeyFFHColorizer
    Implements ISankeyColorizer
    ''' <inheritdoc/>
    Public Event ColorizerChanged As EventHandler Implements ISankeyColorizer.ColorizerChanged
    ''' <inheritdoc/>
    Public Function GetLinkSourceColor(link As DevExpress.XtraCharts.Sankey.SankeyLink) As Color Implements ISankeyColorizer.GetLinkSourceColor
        If link.SourceNode.Tag.ToString.ToUpper.StartsWith("A") Then
            Return System.Drawing.Color.FromArgb(2, 170, 2)
        ElseIf link.SourceNode.Tag.ToString.ToUpper.StartsWith("B") Then
            Return System.Drawing.Color.FromArgb(160, 200, 100)
        ElseIf link.SourceNode.Tag.ToString.ToUpper.StartsWith("C") Then
            Return System.Drawing.Color.Yellow
        Else
            ' Unmatched link ends use LightSlateGray, while unmatched nodes use LightGray, so
            ' links and nodes differ slightly for such tags.
            Return System.Drawing.Color.LightSlateGray
        End If
    End Function
    ''' <inheritdoc/>
    Public Function GetLinkTargetColor(link As DevExpress.XtraCharts.Sankey.SankeyLink) As Color Implements ISankeyColorizer.GetLinkTargetColor
        If link.TargetNode.Tag.ToString.ToUpper.StartsWith("A") Then
            Return System.Drawing.Color.FromArgb(2, 170, 2)
        ElseIf link.TargetNode.Tag.ToString.ToUpper.StartsWith("B") Then
            Return System.Drawing.Color.FromArgb(160, 200, 100)
        ElseIf link.TargetNode.Tag.ToString.ToUpper.StartsWith("C") Then
            Return System.Drawing.Color.Yellow
        Else
            Return System.Drawing.Color.LightSlateGray
        End If
    End Function
    ''' <inheritdoc/>
    Public Function GetNodeColor(info As SankeyNode) As Color Implements ISankeyColorizer.GetNodeColor


        ' Tag must be set on every node, because ToString on Nothing throws before any colour is
        ' chosen.
        If info.Tag.ToString.ToUpper.StartsWith("A") Then
            Return System.Drawing.Color.FromArgb(2, 170, 2)
        ElseIf info.Tag.ToString.ToUpper.StartsWith("B") Then
            Return System.Drawing.Color.FromArgb(160, 200, 100)
        ElseIf info.Tag.ToString.ToUpper.StartsWith("C") Then
            Return System.Drawing.Color.Yellow
        Else
            Return System.Drawing.Color.LightGray
        End If
    End Function
End Class
