' Stand-in for DevExpress (XtraGrid GridView.RowCellClick, GridControl.ExportToXlsx, RepositoryItemComboBox.ImmediatePopup), written from this repository's callers.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid

Namespace DevExpress.XtraGrid.Views.Grid

    ''' <summary>A click on a data cell: the row handle, the column and how often the mouse was clicked.</summary>
    Public Class RowCellClickEventArgs
        Inherits MouseEventArgs
        Public Sub New(e As DataGridViewCellMouseEventArgs, column As DevExpress.XtraGrid.Columns.GridColumn)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.RowHandle = e.RowIndex : Me.Column = column
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
    End Class

    Partial Public Class GridView

        Public Event RowCellClick(sender As Object, e As RowCellClickEventArgs)

        ''' <summary>As ColumnView.GridControl, and hands the cell clicks of the grid on as RowCellClick.</summary>
        Public Overrides Property GridControl As GridControl
            Get
                Return MyBase.GridControl
            End Get
            Set(value As GridControl)
                If MyBase.GridControl Is value Then Return
                If MyBase.GridControl IsNot Nothing Then RemoveHandler MyBase.GridControl.CellMouseClick, AddressOf Grid_CellMouseClickRow
                MyBase.GridControl = value
                If value IsNot Nothing Then AddHandler value.CellMouseClick, AddressOf Grid_CellMouseClickRow
            End Set
        End Property

        Private Sub Grid_CellMouseClickRow(sender As Object, e As DataGridViewCellMouseEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(e, TryCast(MyBase.GridControl.Columns(e.ColumnIndex).Tag, DevExpress.XtraGrid.Columns.GridColumn)))
        End Sub

    End Class

End Namespace

Namespace DevExpress.XtraGrid

    Partial Public Class GridControl

        ''' <summary>Writes the visible columns and rows, as shown, into an Excel workbook.</summary>
        Public Sub ExportToXlsx(filePath As String)
            Dim cols = Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
            Using doc = DocumentFormat.OpenXml.Packaging.SpreadsheetDocument.Create(filePath, DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
                Dim wb = doc.AddWorkbookPart()
                wb.Workbook = New DocumentFormat.OpenXml.Spreadsheet.Workbook()
                Dim ws = wb.AddNewPart(Of DocumentFormat.OpenXml.Packaging.WorksheetPart)()
                Dim data As New DocumentFormat.OpenXml.Spreadsheet.SheetData()
                data.Append(XlsxRow(cols.Select(Function(c) CObj(c.HeaderText))))
                For Each r As DataGridViewRow In Rows
                    If r.Visible AndAlso Not r.IsNewRow Then data.Append(XlsxRow(cols.Select(Function(c) r.Cells(c.Index).FormattedValue)))
                Next
                ws.Worksheet = New DocumentFormat.OpenXml.Spreadsheet.Worksheet(data)
                wb.Workbook.AppendChild(New DocumentFormat.OpenXml.Spreadsheet.Sheets()).Append(New DocumentFormat.OpenXml.Spreadsheet.Sheet() With {.Id = wb.GetIdOfPart(ws), .SheetId = 1UI, .Name = "Tabelle1"})
            End Using
        End Sub

        Private Shared Function XlsxRow(values As IEnumerable(Of Object)) As DocumentFormat.OpenXml.Spreadsheet.Row
            Dim row As New DocumentFormat.OpenXml.Spreadsheet.Row()
            For Each v In values
                ' Every value goes into an inline-string cell as its formatted text, so numbers
                ' and dates reach Excel as text. DevExpress's data-aware XLSX export keeps such
                ' values as numbers and dates.
                row.Append(New DocumentFormat.OpenXml.Spreadsheet.Cell() With {.DataType = DocumentFormat.OpenXml.Spreadsheet.CellValues.InlineString,
                    .InlineString = New DocumentFormat.OpenXml.Spreadsheet.InlineString(New DocumentFormat.OpenXml.Spreadsheet.Text(If(v, "").ToString))})
            Next
            Return row
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemComboBox
        ''' <summary>Opens the list as soon as typing starts; kept for the editor.</summary>
        Public Property ImmediatePopup As Boolean
    End Class
End Namespace
