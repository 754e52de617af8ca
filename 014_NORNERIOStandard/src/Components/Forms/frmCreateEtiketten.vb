' A dialog that collects layout settings for a sheet of labels, plus the path of a PDF output
' file. The settings are font size, label size, margins, padding, start column and row, and column
' and row counts. Each integer property reads its input control and returns a default when the
' value is not numeric: 10 for the font size and 0 for the rest. Each setter writes the number
' back as text. The file field opens a save dialog that is limited to PDF files. OK closes the
' dialog only once a path has been entered.
#Region "Imports"
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
#End Region

Namespace Components.Forms
Public Class frmCreateEtiketten

#Region "Declarations"
    ''' <summary>
    ''' Backing field for AppTitle; it stays empty until set, so the warning box in the OK handler
    ''' has an empty caption until then.
    ''' </summary>
    Private _AppTitle As String = ""
#End Region

#Region "Constructor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#End Region

#Region "Properties"

    Public Property AppTitle() As String
        Get
            Return _AppTitle
        End Get
        Set(ByVal Value As String)
            _AppTitle = Value
            ' Setting the title also updates the window caption, so both always show the same
            ' text.
            Me.Text = _AppTitle
        End Set
    End Property

    Public Property FontSize As Integer
        Get
            ' The IsNumber check guards the CInt call below, so a blank or non-numeric entry
            ' returns 10 instead of raising a conversion error.
            If Not IsNumber(txtFontSize.Value) Then
                Return 10
            Else
                ' CInt rounds any fractional value IsNumber accepts, using banker's rounding, so
                ' 10.5 becomes 10 and 11.5 becomes 12.
                Return CInt(txtFontSize.Value)
            End If
        End Get
        Set(value As Integer)
            txtFontSize.Value = value.ToString
        End Set
    End Property

    Public Property Hoehe As Integer
        Get
            If Not IsNumber(txtHeight.Value) Then
                ' The size, margin, padding, start and count properties all use 0 as their
                ' fallback, so an empty field cannot be told apart from an entered 0.
                Return 0
            Else
                Return CInt(txtHeight.Value)
            End If
        End Get
        Set(value As Integer)
            txtHeight.Value = value.ToString
        End Set
    End Property

    Public Property Breite As Integer
        Get
            If Not IsNumber(txtWidth.Value) Then
                Return 0
            Else
                Return CInt(txtWidth.Value)
            End If
        End Get
        Set(value As Integer)
            txtWidth.Value = value.ToString
        End Set
    End Property

    Public Property MarginLeft As Integer
        Get
            If Not IsNumber(txtMarginLeft.Value) Then
                Return 0
            Else
                Return CInt(txtMarginLeft.Value)
            End If
        End Get
        Set(value As Integer)
            txtMarginLeft.Value = value.ToString
        End Set
    End Property

    Public Property MarginTop As Integer
        Get
            If Not IsNumber(txtMarginTop.Value) Then
                Return 0
            Else
                Return CInt(txtMarginTop.Value)
            End If
        End Get
        Set(value As Integer)
            txtMarginTop.Value = value.ToString
        End Set
    End Property

    Public Property PaddingLeft As Integer
        Get
            If Not IsNumber(txtPaddingLeft.Value) Then
                Return 0
            Else
                Return CInt(txtPaddingLeft.Value)
            End If
        End Get
        Set(value As Integer)
            txtPaddingLeft.Value = value.ToString
        End Set
    End Property

    Public Property PaddingTop As Integer
        Get
            If Not IsNumber(txtPaddingTop.Value) Then
                Return 0
            Else
                Return CInt(txtPaddingTop.Value)
            End If
        End Get
        Set(value As Integer)
            txtPaddingTop.Value = value.ToString
        End Set
    End Property

    Public Property StartColumn As Integer
        Get
            If Not IsNumber(txtStartColumn.Value) Then
                Return 0
            Else
                Return CInt(txtStartColumn.Value)
            End If
        End Get
        Set(value As Integer)
            txtStartColumn.Value = value.ToString
        End Set
    End Property

    Public Property StartRow As Integer
        Get
            If Not IsNumber(txtStartRow.Value) Then
                Return 0
            Else
                Return CInt(txtStartRow.Value)
            End If
        End Get
        Set(value As Integer)
            txtStartRow.Value = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' The column count follows the same rule; an empty field reads as 0 columns.
    ''' </summary>
    Public Property NumColumns As Integer
        Get
            If Not IsNumber(txtNumColumns.Value) Then
                Return 0
            Else
                Return CInt(txtNumColumns.Value)
            End If
        End Get
        Set(value As Integer)
            txtNumColumns.Value = value.ToString
        End Set
    End Property

    Public Property NumRows As Integer
        Get
            If Not IsNumber(txtNumRows.Value) Then
                Return 0
            Else
                Return CInt(txtNumRows.Value)
            End If
        End Get
        Set(value As Integer)
            txtNumRows.Value = value.ToString
        End Set
    End Property

    Public Property FileName As String
        Get
            ' Returns the raw text without trimming; only the OK handler trims it, and only for
            ' its emptiness check.
            Return txtFile.Value
        End Get
        Set(value As String)
            txtFile.Value = value
        End Set
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' The ByRef parameters configure the dialog that txtFile opens. Cancel = False lets it open,
    ''' while FilterIndex and OverwritePromt keep the values passed in.
    ''' </summary>
    Private Sub txtFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFile.FileDialog
        Cancel = False

        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.SaveFileDialog
        Title = "Etiketten ausgeben"
        FileFilter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
        ' The suggested name is today's date in year-month-day form followed by "_Etiketten.pdf",
        ' so a file saved on a different day gets a different default name.
        sFileName = Now.ToString("yyyy-MM-dd") & "_Etiketten.pdf"
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before Close so that code showing this dialog sees Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            ' A path of only spaces counts as empty. The warning is shown and the dialog stays
            ' open with its DialogResult unchanged.
            If txtFile.Value.Trim = "" Then
                MessageBox.Show("Bitte geben Sie eine Ausgabedatei an.", Me.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' OK is reported only after the path check passes, so an OK result always comes with a
            ' non-blank FileName.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
End Namespace
