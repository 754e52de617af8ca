''' <summary>
''' A modal prompt dialog that shows a caption label and trimmed default text. It reports OK only
''' when the footer's OK button closes it.
''' </summary>
Public Class frmInputExt
    ''' <summary>
    ''' Every argument must not be Nothing, because each one is trimmed.
    ''' </summary>
    Public Sub New(Title As String, Caption As String, Value As String)
        Call InitializeComponent()

        MyBase.Text = Title.Trim
        lblInputCaption.Text = Caption.Trim
        txtInputText.Text = Value.Trim

        ' Starting with Cancel means that closing through the Cancel handler or the window frame
        ' reports Cancel.
        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Property Caption() As String
        Get
            Return lblInputCaption.Text
        End Get
        Set(value As String)
            lblInputCaption.Text = value.Trim
        End Set
    End Property

    Public Property Value() As String
        Get
            ' The value is returned untrimmed, so anything the user typed keeps its surrounding
            ' spaces.
            Return txtInputText.Text
        End Get
        Set(value As String)
            txtInputText.Text = value.Trim
        End Set
    End Property

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Call Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        MyBase.DialogResult = Windows.Forms.DialogResult.OK
        Call Me.Close()
    End Sub
End Class
