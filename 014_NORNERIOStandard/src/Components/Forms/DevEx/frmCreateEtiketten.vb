' A dialog that collects the layout of a label sheet (font size, label size, margins, padding,
' start position, column and row counts) and a PDF output path. Every numeric property and
' FileName reads and writes the matching input control directly, so a caller can set the
' properties before showing the form and read the user's edits afterwards. The file input raises a
' FileDialog event, which this form answers by setting up a PDF save dialog with a dated default
' name. OK closes only when an output path has been entered, and the caller learns the outcome
' from DialogResult.
Namespace Components.Forms.DevEx
Public Class frmCreateEtiketten
    Public Sub New()
        InitializeComponent()
    End Sub
#Region "Eigenschaften"
    ''' <summary>
    ''' This is the only value kept in a field. Setting AppTitle also sets the window caption, and
    ''' the OK check uses the same title for its warning box.
    ''' </summary>
    Dim _AppTitle As String = ""
    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(value As String)
            _AppTitle = value
            Me.Text = _AppTitle
        End Set
    End Property

    ''' <summary>
    ''' Like the properties below it, this has no field of its own, so the getter returns whatever
    ''' the user last typed into the control.
    ''' </summary>
    Public Property FontSize() As Integer
        Get
            Return txtFontSize.Value
        End Get
        Set(value As Integer)
            txtFontSize.Value = value
        End Set
    End Property

    Public Property Hoehe() As Integer
        Get
            Return txtHeight.Value
        End Get
        Set(value As Integer)
            txtHeight.Value = value
        End Set
    End Property

    Public Property Breite() As Integer
        Get
            Return txtWidth.Value
        End Get
        Set(value As Integer)
            txtWidth.Value = value
        End Set
    End Property

    Public Property MarginLeft() As Integer
        Get
            Return txtMarginLeft.Value
        End Get
        Set(value As Integer)
            txtMarginLeft.Value = value
        End Set
    End Property

    Public Property MarginTop() As Integer
        Get
            Return txtMarginTop.Value
        End Get
        Set(value As Integer)
            txtMarginTop.Value = value
        End Set
    End Property

    Public Property PaddingLeft() As Integer
        Get
            Return txtPaddingLeft.Value
        End Get
        Set(value As Integer)
            txtPaddingLeft.Value = value
        End Set
    End Property

    Public Property PaddingTop() As Integer
        Get
            Return txtPaddingTop.Value
        End Get
        Set(value As Integer)
            txtPaddingTop.Value = value
        End Set
    End Property

    Public Property StartColumn() As Integer
        Get
            Return txtStartColumn.Value
        End Get
        Set(value As Integer)
            txtStartColumn.Value = value
        End Set
    End Property

    Public Property StartRow() As Integer
        Get
            Return txtStartRow.Value
        End Get
        Set(value As Integer)
            txtStartRow.Value = value
        End Set
    End Property

    Public Property NumColumns() As Integer
        Get
            Return txtNumColumns.Value
        End Get
        Set(value As Integer)
            txtNumColumns.Value = value
        End Set
    End Property

    Public Property NumRows() As Integer
        Get
            Return txtNumRows.Value
        End Get
        Set(value As Integer)
            txtNumRows.Value = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return txtFile.Value
        End Get
        Set(value As String)
            txtFile.Value = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The parameters are ByRef, so assigning them sets up the dialog that the file control then
    ''' opens. Cancel = False lets it open.
    ''' </summary>
    Private Sub txtFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFile.FileDialog
        Cancel = False
        DialogType = NORNERIO.Standard.Controls.DevEx.Eingabe.eDialogType.SaveFileDialog
        Title = "Etiketten ausgeben"
        FileFilter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
        ' The suggested name is the current date in yyyy-MM-dd form followed by "_Etiketten.pdf",
        ' so it sorts by date.
        sFileName = Now().ToString("yyyy-MM-dd") & "_Etiketten.pdf"
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before Close so that a caller using ShowDialog can tell cancel apart
        ' from OK.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' Because of Trim, a path made only of spaces counts as missing. Return leaves
        ' DialogResult unset, so the form stays open for a correction.
        If txtFile.Value.Trim = "" Then
            NORNERIO.Standard.Controls.DevEx.clsMeldung.Zeige("Bitte geben Sie eine Ausgabedatei an.", AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub


End Class
End Namespace
