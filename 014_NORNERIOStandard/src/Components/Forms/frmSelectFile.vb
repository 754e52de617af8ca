' Lets the user pick a file through the txtFile input control, with a caption, title, height and
' filter that callers can set. When the control asks for its file dialog, the handler fills the
' dialog settings from this form's Title, FileFilter and FileName properties. The footer's OK and
' Cancel buttons set DialogResult and close the form, after which a caller reads FileName.
Imports ComponentFactory.Krypton.Toolkit

Namespace Components.Forms
Public Class frmSelectFile

    Property Title As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    Property Caption As String
        Get
            Return txtCaption.Text
        End Get
        Set(value As String)
            txtCaption.Text = value
        End Set
    End Property

    Property FormHeight As Integer
        Get
            Return Me.Height
        End Get
        Set(value As Integer)
            ' Only the height changes; the current width is kept.
            Me.Size = New Size(Me.Width, value)
        End Set
    End Property

    Property FileFilter As String = "Alle Dateien|*.*"

    Property FileName As String
        Get
            Return txtFile.Value
        End Get
        Set(value As String)
            txtFile.Value = value
        End Set
    End Property

    Sub New()
        MyBase.New()
        InitializeComponent()
        ' Clears any caption set in the designer, so Caption starts empty.
        txtCaption.Text = ""
    End Sub

    Private Sub txtFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFile.FileDialog
        Cancel = False
        DialogType = 1
        Title = Me.Title
        FileFilter = Me.FileFilter
        sFileName = FileName
    End Sub

    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
