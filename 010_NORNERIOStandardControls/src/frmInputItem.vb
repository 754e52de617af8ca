' A dialog that takes its value through a combo box, with heading, title and caption set through
' properties. It has no Value property, so callers fill and read the combo box through the
' ComboBox property. Footer OK and the Enter key set DialogResult to OK and close the form. Footer
' Cancel sets Cancel.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Public Class frmInputItem
    Public Property HeaderText() As String
        Get
            Return KryptonHeader.Values.Heading
        End Get
        Set(ByVal Value As String)
            KryptonHeader.Values.Heading = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Return lblCaption.Text
        End Get
        Set(ByVal Value As String)
            lblCaption.Text = Value
        End Set
    End Property


    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmInputItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Puts the caret at the start with nothing selected, so typed text is inserted before any
        ' existing text instead of replacing it.
        cboValue.Select(0, 0)
        cboValue.Focus()
    End Sub

    ''' <summary>
    ''' Despite its name, this handles the combo box's keys; Enter commits as OK.
    ''' </summary>
    Private Sub txtItem_KeyDown(sender As Object, e As KeyEventArgs) Handles cboValue.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
        End Select


    End Sub
    Public ReadOnly Property ComboBox As ComponentFactory.Krypton.Toolkit.KryptonComboBox
        Get
            Return cboValue
        End Get
    End Property

End Class
