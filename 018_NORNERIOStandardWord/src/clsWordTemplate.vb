''' <summary>
''' Drives Microsoft Word through COM to turn a template into a finished document. The constructor
''' starts a Word instance. OpenTemplate then adds a new document based on the template file. After
''' that, Open refreshes the footer fields and shows Word maximized, while SaveAs and SaveAsPDF
''' write out whatever document Word has active, not the stored _doc reference. Dispose closes Word
''' without saving and releases both COM references, so it should be the last call.
''' </summary>
Public Class clsWordTemplate

    Private _WordApplication As Microsoft.Office.Interop.Word.Application = Nothing
    Private _doc As Microsoft.Office.Interop.Word.Document = Nothing

    Sub New()
        _WordApplication = DirectCast(CreateObject("Word.Application"), Microsoft.Office.Interop.Word.Application)

    End Sub


    Public Function OpenTemplate(ByVal TemplatePath As String) As Boolean
        If System.IO.File.Exists(TemplatePath) Then

            If Not _WordApplication Is Nothing Then
                ' The path is wrapped in literal double quotes before Word receives it. The new
                ' document becomes Word's active document, which the save and export methods act
                ' on.
                _doc = _WordApplication.Documents.Add("""" & TemplatePath & """")
            End If

            Return True
        Else
            Return False
        End If
    End Function

    Public Function SaveAsPDF(ByVal FileName As String) As Boolean
        If Not FileName = "" Then
            If Not _WordApplication Is Nothing Then

                Dim fi As New System.IO.FileInfo(FileName)

                If Not System.IO.Directory.Exists(fi.DirectoryName) Then
                    System.IO.Directory.CreateDirectory(fi.DirectoryName)
                End If
                ' The directory is checked again after the create attempt, so a folder that still
                ' could not be made returns False before any file work.
                If Not System.IO.Directory.Exists(fi.DirectoryName) Then
                    Return False
                End If
                If System.IO.File.Exists(FileName) Then
                    System.IO.File.Delete(FileName)

                End If

                ' If the old file is still present after the delete, the method stops here rather
                ' than letting the export meet an existing target.
                If System.IO.File.Exists(FileName) Then
                    Return False
                End If


                ' Exports the whole document content as a print-optimized PDF without bookmarks.
                _WordApplication.ActiveDocument.ExportAsFixedFormat(FileName, Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF, ExportOptimizeFor:=Microsoft.Office.Interop.Word.WdExportOptimizeFor.wdExportOptimizeForPrint, Range:=Microsoft.Office.Interop.Word.WdExportRange.wdExportAllDocument, Item:=Microsoft.Office.Interop.Word.WdExportItem.wdExportDocumentContent, CreateBookmarks:=Microsoft.Office.Interop.Word.WdExportCreateBookmarks.wdExportCreateNoBookmarks)

            End If
            Return True
        End If
        Return False
    End Function

    Public Function SaveAs(ByVal FileName As String) As Boolean
        If Not FileName = "" Then
            If Not _WordApplication Is Nothing Then

                Dim fi As New System.IO.FileInfo(FileName)

                If Not System.IO.Directory.Exists(fi.DirectoryName) Then
                    System.IO.Directory.CreateDirectory(fi.DirectoryName)
                End If
                If Not System.IO.Directory.Exists(fi.DirectoryName) Then
                    Return False
                End If
                If System.IO.File.Exists(FileName) Then
                    System.IO.File.Delete(FileName)

                End If

                If System.IO.File.Exists(FileName) Then
                    Return False
                End If


                _WordApplication.ActiveDocument.SaveAs("""" & FileName & """")
            End If
            Return True
        End If
        Return False
    End Function

    Public Function Open() As Boolean

        If _WordApplication Is Nothing Then
            Return False
        Else
            With _WordApplication

                ' Footer fields are refreshed by switching to the current page footer, selecting
                ' its entire story and updating every field in that selection.
                .ActiveWindow.ActivePane.View.SeekView = Microsoft.Office.Interop.Word.WdSeekView.wdSeekCurrentPageFooter
                .Selection.WholeStory()
                .Selection.Fields.Update()

                .ActiveWindow.ActivePane.View.SeekView = Microsoft.Office.Interop.Word.WdSeekView.wdSeekMainDocument

                ' Collapses the selection by moving it to the end of the current paragraph before
                ' Word is shown.
                .Selection.EndOf(Microsoft.Office.Interop.Word.WdUnits.wdParagraph, Microsoft.Office.Interop.Word.WdMovementType.wdMove)
                .Visible = True
                .WindowState = Microsoft.Office.Interop.Word.WdWindowState.wdWindowStateMaximize
            End With
            Return True


        End If

    End Function

    Public Sub Dispose()
        If _WordApplication IsNot Nothing Then
            ' Quit(False) discards unsaved changes, so any save must happen before this call.
            _WordApplication.Quit(False)
        End If
        ReleaseComObject(_doc)
        ReleaseComObject(_WordApplication)
        _WordApplication = Nothing
    End Sub

    ''' <summary>
    ''' Any exception from the release is swallowed. The Finally block forces a garbage collection
    ''' and waits for finalizers on every call, so Dispose triggers two collections.
    ''' </summary>
    Private Sub ReleaseComObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch
        Finally
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
        End Try
    End Sub


End Class
