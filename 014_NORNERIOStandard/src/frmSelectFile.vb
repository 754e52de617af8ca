''' <summary>
''' A dialog form for choosing one file path, which is edited in an input control. When that control
''' asks for a file dialog, the form answers with its own title, filter and current path. Callers
''' set Title, Caption, FileFilter and FileName before showing it. After the footer's OK or Cancel
''' sets DialogResult and closes the form, callers read FileName.
''' </summary>
Public Class frmSelectFile

    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return txtCaption.Text
        End Get
        Set(ByVal value As String)
            txtCaption.Text = value
        End Set
    End Property


    Public Property FormHeight() As Integer
        Get
            Return Me.Height
        End Get
        Set(ByVal value As Integer)
            ' Only the height changes; the current width is kept.
            Me.Size = New Size(Me.Width, value)
        End Set
    End Property

    ''' <summary>
    ''' The default filter is in the "description|pattern" form and matches every file until
    ''' FileFilter is set.
    ''' </summary>
    Private _FileFilter As String = "Alle Dateien|*.*"
    Public Property FileFilter() As String
        Get
            Return _FileFilter
        End Get
        Set(ByVal value As String)
            _FileFilter = value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return txtFile.Value
        End Get
        Set(ByVal value As String)
            txtFile.Value = value
        End Set
    End Property

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        txtCaption.Text = ""
    End Sub

    ''' <summary>
    ''' This fills the ByRef arguments the control reads back. Cancel False lets the dialog open as
    ''' an open-file dialog, and FilterIndex is left as passed.
    ''' </summary>
    Private Sub txtFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String) Handles txtFile.FileDialog
        Cancel = False
        DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenFileDialog
        Title = Me.Title
        FileFilter = Me.FileFilter
        sFileName = Me.FileName
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        ' DialogResult is set before Close, so ShowDialog returns Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        ' It is set before Close, so ShowDialog returns OK and the caller can read FileName.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
