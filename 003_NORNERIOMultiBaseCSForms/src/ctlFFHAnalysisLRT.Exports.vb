' Exports the analysis: the grid goes to a spreadsheet or PDF, and the Sankey diagram goes to a
' PNG. A double-click on a grid row is turned into the LoadFFHData event, and the cancel button
' raises CancelRequested after the user confirms. All three exports follow the same path. Without
' a file name, a save dialog opens in the folder of the last export of that format, which is read
' from and written back to a per-application registry setting. An existing target file is deleted
' first, the export runs, and success is judged only by whether the file exists afterwards. The
' spreadsheet export copies the grid's DataTable, orders its rows like the grid and renames its
' columns to the grid header texts.
Imports System.Math
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraCharts.Sankey

Partial Public Class ctlFFHAnalysisLRT
  Inherits System.Windows.Forms.UserControl

  ' Grid exportieren 
#Region "Exports"

  ''' <summary>
  ''' An empty or blank FileName opens the save dialog. The method returns silently when the grid is
  ''' hidden or has no data source.
  ''' </summary>
  Public Sub ExportToXLSX(Optional ByVal [FileName] As String = "")
    ' alle Daten auslesen
    dim m_Data As DataTable
    Dim SortBy As New System.Text.StringBuilder
    Dim ColumnNames As New List(Of String)
    Dim NewColumnName As String = 0
    Dim Number As Integer = 0

    If me.GridControl.Visible = False Then Exit Sub
    If me.GridControl.DataSource Is Nothing Then Exit Sub

    ' Dateinamen (und Pfad) bestimmen 
    if [FileName].Trim = "" then
      Dim myDialog As New SaveFileDialog
      Dim myRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry
      With myDialog
        .Filter = "Microsoft Excel-Dateien (*.xlsx)|*.xlsx|OpenDocument Spreadsheet (*.ods)|*.ods"
        .FilterIndex = 1
        .DefaultExt = "*.xlsx"

        ' The setting holds the last full export path, and only its folder is used as the starting
        ' directory. On the first export it is empty and InitialDirectory stays empty.
        [FileName] = myRegistry.Get34uAppSetting(me._App.Version.AppTitle, _
                                                 "LastFFHLRTAnalysisExportXLSXFile", _
                                                 "")
        if strComp([FileName], "") <> 0 then
          Dim myFile As New System.IO.FileInfo([FileName])
          [FileName] = myFile.DirectoryName
        end if
        .InitialDirectory = [FileName]
        .Title = "Daten speichern"
        .FileName = "FFH-LRT-Monitoring Auswertung"
        .CheckPathExists = true
        .RestoreDirectory = true

        ' Cancelling leaves the file system and the stored setting untouched.
        if .ShowDialog(me) <> DialogResult.OK then exit sub

        [FileName] = .FileName
        if [FileName] = "" then exit sub
      end with ' myDialog

      ' The path is stored only after a confirmed choice, so the next dialog opens in that folder.
      myRegistry.Save34uAppSetting(me._App.Version.AppTitle, _
                                   "LastFFHLRTAnalysisExportXLSXFile", _
                                   [FileName])
    end if ' ([FileName].Trim = "")

    ' Deleting first keeps the final existence check meaningful, since a file left from an earlier
    ' run can't pass as success. A locked file raises IOException and ends the export silently.
    ' The second check covers a delete that did not take effect.
    If System.IO.File.Exists([FileName]) = True Then
      Try
        System.IO.File.Delete([FileName])
      Catch ex As System.IO.IOException
        Exit Sub
      End Try
      If System.IO.File.Exists([FileName]) = True Then Exit Sub
    End If

    '  --- --- ---

    If TypeOf me.GridControl.DataSource Is DataTable Then
      ' A copy is used so that sorting and renaming columns never touch the table bound to the
      ' grid. Any other source type can't be exported.
      m_Data = CType(me.GridControl.DataSource, DataTable).Copy
    Else
      MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", me._App.Version.AppTitle, _
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    ' ggf. nach der aktuellen Sortierfolge sorter
    For Each curColumn As Syncfusion.Windows.Forms.Grid.Grouping.SortColumnDescriptor In me.GridControl.TableDescriptor.SortedColumns
      ' Grid sort columns the table lacks are skipped, because DataView.Sort rejects unknown
      ' column names.
      If m_Data.Columns.Contains(curColumn.Name) = False Then
        Continue For
      End If
      ' The expression is built in grid sort order, so the first grid sort column is the primary
      ' key, e.g. "Jahr ASC, ID_LRT DESC".
      If SortBy.Length > 0 Then SortBy.Append(", ")
      If curColumn.SortDirection = System.ComponentModel.ListSortDirection.Ascending Then
        SortBy.Append(curColumn.Name & " ASC")
      Else
        SortBy.Append(curColumn.Name & " DESC")
      End If
    Next ' For Each curColumn As GridSortColumnDescriptor In .TableDescriptor.SortedColumns

    Dim dv As DataView = m_Data.DefaultView
    ' With no sorted columns the expression is empty and the rows keep their original order.
    dv.Sort = SortBy.ToString
    ' ToTable materialises the rows in view order, because the export works on a table and not on
    ' the view.
    m_Data = dv.ToTable()

    ' ggf. SpaltenHeader austauschen
    For Each curDataColumn As DataColumn In m_Data.Columns
      ' Names are compared ignoring case and surrounding spaces. Only the first matching
      ' descriptor is used, and data columns without a descriptor keep their name.
      For Each curColumn As Syncfusion.Windows.Forms.Grid.Grouping.GridColumnDescriptor In me.GridControl.TableDescriptor.Columns
        If curColumn.Name.Trim.ToLower <> curDataColumn.ColumnName.Trim.ToLower Then Continue For

        NewColumnName = curColumn.HeaderText.Trim
        ' Number restarts at 1 for each column, so the first suffix tried is _2.
        Number = 1
        ' Duplicate headers get suffixes. For three columns all headed "Art", the first stays
        ' "Art" and the second finds "Art" taken and "Art_2" free. The third finds "Art" and
        ' "Art_2" taken, loops again and gets "Art_3". ColumnNames holds only renamed headers.
        Do Until ColumnNames.Contains(NewColumnName) = False
          Number += 1
          If ColumnNames.Contains(NewColumnName & "_" & Number) = False Then
            NewColumnName = NewColumnName & "_" & Number
            Exit Do
          End If
        Loop
        ColumnNames.Add(NewColumnName)
        curDataColumn.ColumnName = NewColumnName

        Exit For
      Next
    Next

    ' Daten exportieren
    me._App.NetObjects.Access.DataTableToExcelFile(m_Data, [FileName], _
                                                   "FFH-LRT-Bewertungen", Nothing)

    ' The spreadsheet call reports nothing back, so the file's presence is the only success
    ' signal. The sheet is named "FFH-LRT-Bewertungen".
    If System.IO.File.Exists([FileName]) = False Then
      MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", me._App.Version.AppTitle, _
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Else
      ' The copied table and its view are disposed only on the success path.
      m_Data?.Dispose()
      m_Data = Nothing

      dv?.Dispose()
      dv = Nothing

      System.Windows.Forms.MessageBox.Show("Die Auswertung wurde exportiert.", me._App.Version.AppTitle, _
                                           System.Windows.Forms.MessageBoxButtons.OK, _
                                           System.Windows.Forms.MessageBoxIcon.Information)
    End If ' (System.IO.File.Exists([FileName]) = False)
  End Sub ' ExportToXLSX(Optional ByVal [FileName] As String = "")

  ''' <summary>
  ''' Exports the Sankey diagram instead of the grid, so only the diagram's visibility is checked
  ''' and no data source is needed.
  ''' </summary>
  Public Sub ExportToImage(Optional ByVal [FileName] As String = "")
    ' Grid überprüfen
    If Me.SankeyDiagramControl.Visible = False Then Exit Sub

    ' Dateinamen (und Pfad) bestimmen 
    If [FileName].Trim = "" Then
      Dim myDialog As New SaveFileDialog
      Dim myRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry
      With myDialog
        .Filter = "Portable Network Graphic-Dateien (*.png)|*.png"
        .FilterIndex = 1

        ' Same scheme as the spreadsheet export, but with its own registry key, so each format
        ' remembers its own folder.
        [FileName] = myRegistry.Get34uAppSetting(Me._App.Version.AppTitle, _
                                                 "LastFFHLRTAnalysisExportImageFile", _
                                                 "")
        If [FileName] <> "" Then
          Dim myFile As New System.IO.FileInfo([FileName])
          [FileName] = myFile.DirectoryName
        End If
        .InitialDirectory = [FileName]
        .FileName = "FFH-LRT-Monitoring Auswertung"
        .Title = "Daten speichern"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.png"

        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        [FileName] = .FileName
        If [FileName] = "" Then Exit Sub
      End With ' myDialog

      myRegistry.Save34uAppSetting(Me._App.Version.AppTitle, _
                                   "LastFFHLRTAnalysisExportImageFile", _
                                   [FileName])
    End If ' ([FileName].Trim = "")

    ' An existing file is removed before export, as in the spreadsheet path, so a stale PNG cannot
    ' pass the check below.
    If System.IO.File.Exists([FileName]) Then
      Try
        System.IO.File.Delete([FileName])
      Catch ex As System.IO.IOException
        Exit Sub
      End Try
      If System.IO.File.Exists([FileName]) Then Exit Sub
    End If

    ' exportieren
    Me.SankeyDiagramControl.ExportToImage([FileName], DevExpress.Drawing.DXImageFormat.Png)
    ' The diagram is written as PNG by the DevExpress control. The file's presence decides which
    ' message is shown.
    If System.IO.File.Exists([FileName]) = False Then
      MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", Me._App.Version.AppTitle, _
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Else
      System.Windows.Forms.MessageBox.Show("Die Auswertung wurde exportiert.", Me._App.Version.AppTitle, _
                                           System.Windows.Forms.MessageBoxButtons.OK, _
                                           System.Windows.Forms.MessageBoxIcon.Information)
    End If
  End Sub ' ExportToImage(Optional ByVal [FileName] As String = "")

  ''' <summary>
  ''' The grid's TableControl is handed to Syncfusion's GridPDFConverter rather than a DataTable.
  ''' The PDF therefore follows the grid's display, without the sorting and renaming done for the
  ''' spreadsheet.
  ''' </summary>
  Public Sub ExportToPDF(Optional ByVal [FileName] As String = "")
    Dim myPDFExport As Syncfusion.GridHelperClasses.GridPDFConverter

    If Me.GridControl.Visible = False Then Exit Sub
    If Me.GridControl.DataSource Is Nothing Then Exit Sub

    ' Dateinamen (und Pfad) bestimmen 
    If [FileName].Trim = "" Then
      Dim myDialog As New SaveFileDialog
      Dim myRegistry As New NORNERIO.Standard.BaseClasses.clsRegistry
      With myDialog
        .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
        .FilterIndex = 1
        ' Uses its own registry key, so the PDF dialog opens in the folder of the last PDF export.
        [FileName] = myRegistry.Get34uAppSetting(Me._App.Version.AppTitle, _
                                                 "LastFFHLRTAnalysisExportPDFFile", _
                                                 "")
        If [FileName] <> "" Then
          Dim myFile As New System.IO.FileInfo([FileName])
          [FileName] = myFile.DirectoryName
        End If
        .InitialDirectory = [FileName]
        .FileName = "FFH-LRT-Monitoring Auswertung"
        .Title = "Daten speichern"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.pdf"

        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        [FileName] = .FileName
        If [FileName] = "" Then Exit Sub
      End With ' myDialog

      myRegistry.Save34uAppSetting(Me._App.Version.AppTitle, _
                                   "LastFFHLRTAnalysisExportPDFFile", _
                                   [FileName])
    End If ' ([FileName].Trim = "")

    If System.IO.File.Exists([FileName]) = True Then
      Try
        System.IO.File.Delete([FileName])
      Catch ex As System.IO.IOException
        Exit Sub
      End Try
      If System.IO.File.Exists([FileName]) = True Then Exit Sub
    End If

    ' exportieren
    myPDFExport = New Syncfusion.GridHelperClasses.GridPDFConverter
    ' The column header is printed and no footer, with a margin of 25 on every side.
    With myPDFExport
      .ShowHeader = True
      .ShowFooter = False
      .Margins.Left = 25
      .Margins.Right = 25
      .Margins.Top = 25
      .Margins.Bottom = 25
    End With ' myPDFExport
    myPDFExport.ExportToPdf([FileName], Me.GridControl.TableControl)

    ' As with the other exports, success is inferred only from the file existing after the
    ' converter returns.
    If System.IO.File.Exists([FileName]) = False Then
      MessageBox.Show("Die Auswertung konnte nicht exportiert werden.", Me._App.Version.AppTitle, _
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Else
      System.Windows.Forms.MessageBox.Show("Die Auswertung wurde exportiert.", Me._App.Version.AppTitle, _
                                           System.Windows.Forms.MessageBoxButtons.OK, _
                                           System.Windows.Forms.MessageBoxIcon.Information)
    End If ' (System.IO.File.Exists([FileName]) = False)
  End Sub ' ExportToPDF(Optional ByVal [FileName] As String = "")

#End Region

#Region "interne Funktionen"

  ''' <summary>
  ''' Maps a year to the first year of its six-year period counted from 2001. For 2018:
  ''' (2018-2001)/6 = 2.83, floored to 2, giving 2001+12 = 2013. For 2000: -1/6 floors to -1, so 0
  ''' is returned. Every year from 2001 on gets a period start.
  ''' </summary>
  Private Function GetZeitraumJahrStart(ByVal Jahr As Integer) As Integer
    Dim NumZeitraume As Integer

    NumZeitraume = Math.Floor((Jahr - 2001) / 6)
    If NumZeitraume > -1 Then
      Return 2001 + (NumZeitraume * 6)
    Else
      Return 0
    End If
  End Function ' GetZeitraumJahrStart(ByVal Jahr As Integer) As Integer

#End Region

#Region "Struktur.Definitionen"

  ''' <summary>
  ''' Groups state, biogeographic region, LRT ID, year and a list of location GUIDs. GUIDs_Ort is a
  ''' reference type, so copies of the structure share one list.
  ''' </summary>
  Private Structure udtExportData
    Public Bundesland As Standard.BaseClasses.Enums.eBundeslaender
    Public BioGeoReg As clsEnums.eBioGeogrRegion
    Public ID_LRT As Integer
    Public Jahr As Integer
    Public GUIDs_Ort As List(Of String)
  End Structure

#End Region

#Region "Eigenschaften"

  ''' <summary>
  ''' The parameter order matches the RaiseEvent call in the double-click handler: LRT ID, location
  ''' GUID, year.
  ''' </summary>
  Public Delegate Sub LoadFFHDataEventHandler(ByVal ID_LRT As Integer, _
                                              ByVal GUID_Ort As String, _
                                              ByVal Jahr As Integer)

#End Region

#Region "Ereignishandler"

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    ' Once cancellation has been confirmed, further clicks do nothing. The handler only sets the
    ' flag and stops no work itself.
    If Me.CancelRequested = True Then Exit Sub

    If System.Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", Me._App.Version.AppTitle, _
                                            System.Windows.Forms.MessageBoxButtons.YesNo, _
                                            System.Windows.Forms.MessageBoxIcon.Question) = _
       System.Windows.Forms.DialogResult.Yes Then
      Me.CancelRequested = True
    End If ' ...=System.Windows.Forms.DialogResult.Yes
  End Sub ' cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

  Private Sub cmdExportPDF_Click(sender As Object, e As EventArgs) Handles cmdExportPDF.Click
    Me.ExportToPDF()
  End Sub ' cmdExportPDF_Click

  Private Sub cmdExportXLS_Click(sender As Object, e As EventArgs) Handles cmdExportXLS.Click
    Me.ExportToXLSX()
  End Sub ' cmdExportXLS_Click(sender As Object, e As EventArgs) Handles cmdExportXLS.Click

  ''' <summary>
  ''' Only record and alternate-record field cells are styled, and cells without a column are left
  ''' alone.
  ''' </summary>
  Private Sub GridControl_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs)
    If e.TableCellIdentity.Column Is Nothing Then Exit Sub
    If e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.RecordFieldCell Or _
       e.TableCellIdentity.TableCellType = Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellType.AlternateRecordFieldCell Then

      Dim myGridRecord As Syncfusion.Windows.Forms.Grid.Grouping.GridRecord
      myGridRecord = DirectCast(e.TableCellIdentity.DisplayElement.ParentRecord, Syncfusion.Windows.Forms.Grid.Grouping.GridRecord)
      If Not myGridRecord Is Nothing Then
        Dim tmpType As Type

        ' Spalten ggf. formatieren
        tmpType = e.TableCellIdentity.Column.FieldDescriptor.FieldPropertyType
        ' The Guid format "B" shows the value in braces. Only Guid cells are marked handled; date
        ' cells just get a format.
        If tmpType Is GetType(System.Guid) Then
          e.Style.Format = "B"
          e.Handled = True
        ElseIf tmpType Is GetType(Date) OrElse _
               tmpType Is GetType(DateTime) Then
          ' In .NET custom formats "/" is the culture's date separator, so the separator shown
          ' follows the current culture.
          e.Style.Format = "dd/MM/yyyy"
        End If ' tmpType is ..
      End If ' if nit myGridRechord is nothing
    End If ' e.TableCellIdentity.TableCellType = ..
  End Sub ' GridControl_QueryCellStyleInfo

  ''' <summary>
  ''' All three key columns must exist in the grid, otherwise the double-click is ignored.
  ''' </summary>
  Private Sub GridControl_CellDoubleClick(Button As MouseButtons, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object) Handles GridControl.CellDoubleClick
    Dim myValue As String = ""
    Dim GUID_Ort As String = ""
    Dim Jahr As Integer = 0
    Dim ID_LRT As Integer = 0

    If Me.GridControl.TableDescriptor.Columns.Contains("GUID_Ort") = False OrElse _
       Me.GridControl.TableDescriptor.Columns.Contains("Jahr") = False OrElse _
       Me.GridControl.TableDescriptor.Columns.Contains("ID_LRT") = False Then Exit Sub

    ' A value that fails IsGUID or IsNumber leaves its default (empty or 0).
    myValue = Me.GridControl.SelectedValues("GUID_Ort", "|", False).Trim
    If NORNERIO.Standard.Components.clsGlobalFunctions.IsGUID(myValue) Then GUID_Ort = myValue

    myValue = Me.GridControl.SelectedValues("Jahr", "|", False).Trim
    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myValue) Then
      Jahr = CInt(myValue)
    End If

    myValue = Me.GridControl.SelectedValues("ID_LRT", "|", False).Trim
    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(myValue) Then
      ID_LRT = CInt(myValue)
    End If

    ' The event fires only when all three values are valid: a non-empty GUID and a positive LRT ID
    ' and year. Any default left from a failed check blocks it.
    If GUID_Ort.Trim <> "" AndAlso _
       ID_LRT > 0 AndAlso _
       Jahr > 0 Then
      RaiseEvent LoadFFHData(ID_LRT, GUID_Ort, Jahr)
    End If
  End Sub ' GridControl_CellDoubleClick

  Private Sub cmdExportImage_Click(sender As Object, e As EventArgs) Handles cmdExportImage.Click
    Me.ExportToImage()
  End Sub ' cmdExportImage_Click

#End Region

End Class ' ctlFFHAnalysisLRT
