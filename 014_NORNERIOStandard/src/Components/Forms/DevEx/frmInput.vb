' A modal dialog that collects one value through one of three editors: a single-line text box, a
' combo box or a memo, chosen by InputType. Setting InputType, IsShowCaption or Caption calls
' RefreshDesign, which shows only the matching editor, shows or hides the caption label and
' resizes the form for text and combo modes. Value, DisplayText and the initial focus go to the
' editor for the current InputType, while label, width and read-only settings are written to all
' three editors so they survive a change of type. The footer buttons and the Enter and Escape keys
' set DialogResult and close the form, and combo items are filled through AddItem and ClearItems.
Imports DevExpress.XtraEditors

Namespace Components.Forms.DevEx
Public Class frmInput

#Region "Eigenschaften"
    Public Enum eInputType
        Textbox = 1
        ComboBox = 2
        Memo = 3
    End Enum

    ''' <summary>
    ''' Defaults to Textbox, and the Case Else branches in Value, DisplayText and Shown also treat
    ''' any other value as Textbox.
    ''' </summary>
    Private _InputType As eInputType = eInputType.Textbox

    Private _IsShowCaption As Boolean = False

    Public Property Caption() As String
        Get
            Return Me.LabelControl.Text
        End Get
        Set(ByVal value As String)
            Me.LabelControl.Text = value
            RefreshDesign()
        End Set
    End Property

    Public Property IsShowCaption() As Boolean
        Get
            Return _IsShowCaption
        End Get
        Set(ByVal value As Boolean)
            _IsShowCaption = value

            RefreshDesign()
        End Set
    End Property

    Public Property InputType() As eInputType
        Get
            Return _InputType
        End Get
        Set(ByVal value As eInputType)
            _InputType = value

            RefreshDesign()
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes only the editor of the current InputType, so set InputType before assigning
    ''' Value. For text and memo the value is converted with ToString, so it must not be Nothing
    ''' there; the combo box receives the object unchanged.
    ''' </summary>
    Public Property Value() As Object
        Get
            Select Case InputType
                Case Forms.DevEx.frmInput.eInputType.ComboBox
                    Return txtValueComboBox.Value
                Case Forms.DevEx.frmInput.eInputType.Memo
                    Return txtValueMemo.Value
                Case Else
                    Return Me.txtValueText.Value
            End Select

        End Get
        Set(ByVal value As Object)

            Select Case InputType
                Case Forms.DevEx.frmInput.eInputType.ComboBox
                    txtValueComboBox.Value = value
                Case Forms.DevEx.frmInput.eInputType.Memo
                    txtValueMemo.Value = value.ToString
                Case Else
                    Me.txtValueText.Value = value.ToString
            End Select

        End Set
    End Property

    ''' <summary>
    ''' The getter reads only the text editor and relies on the setter having written the same value
    ''' to all three editors; LabelWidth, IsLabelVisible and IsReadOnly follow the same pattern.
    ''' </summary>
    Public Property Label() As String
        Get
            Return txtValueText.Label
        End Get
        Set(ByVal value As String)
            txtValueText.Label = value
            txtValueComboBox.Label = value
            txtValueMemo.Label = value
        End Set
    End Property

    Public Property LabelWidth() As Integer
        Get
            Return txtValueText.LabelWidth
        End Get
        Set(ByVal value As Integer)
            txtValueText.LabelWidth = value
            txtValueComboBox.LabelWidth = value
            txtValueMemo.LabelWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Applied only to the text and memo editors; the combo box keeps its own settings, and
    ''' MaxLength below works the same way.
    ''' </summary>
    Public Property AllowedChars() As String
        Get
            Return txtValueText.AllowedChars
        End Get
        Set(ByVal value As String)
            txtValueText.AllowedChars = value
            txtValueMemo.AllowedChars = value
        End Set
    End Property

    Public Property MaxLength() As Integer
        Get
            Return txtValueText.MaxLength
        End Get
        Set(ByVal value As Integer)
            txtValueText.MaxLength = value
            txtValueMemo.MaxLength = value
        End Set
    End Property

    Public Property IsLabelVisible() As Boolean
        Get
            Return txtValueText.IsLabelVisible
        End Get
        Set(ByVal value As Boolean)
            txtValueText.IsLabelVisible = value
            txtValueComboBox.IsLabelVisible = value
            txtValueMemo.IsLabelVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the editor's Text rather than Value, so in combo mode this is the shown item text
    ''' and not the stored item value.
    ''' </summary>
    Public ReadOnly Property DisplayText() As String
        Get
            Select Case InputType
                Case Forms.DevEx.frmInput.eInputType.ComboBox
                    Return txtValueComboBox.Text
                Case Forms.DevEx.frmInput.eInputType.Memo
                    Return txtValueMemo.Text
                Case Else
                    Return Me.txtValueText.Text
            End Select
        End Get
    End Property

    Public Property IsReadOnly() As Boolean
        Get
            Return txtValueText.IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            txtValueText.IsReadOnly = value
            txtValueComboBox.IsReadOnly = value
            txtValueMemo.IsReadOnly = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    Public Property HeaderText As String
        Get
            Return Me.Header.Text
        End Get
        Set(value As String)
            Me.Header.Text = value
        End Set
    End Property

#End Region

#Region "Ereignisse"

    ''' <summary>
    ''' DialogResult is set before Close so that a caller waiting on ShowDialog receives Cancel or
    ''' OK.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Focus is given on Shown, after the form is visible, so the active editor can accept it.
    ''' </summary>
    Private Sub frmInput_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Select Case InputType
            Case Forms.DevEx.frmInput.eInputType.ComboBox
                txtValueComboBox.Focus()
            Case Forms.DevEx.frmInput.eInputType.Memo
                txtValueMemo.Focus()
            Case Else
                Me.txtValueText.Focus()
        End Select
    End Sub
#End Region

#Region "Methoden"
    Public Sub New()
        InitializeComponent()

        ' Running the Caption setter calls RefreshDesign once after InitializeComponent, so a new
        ' dialog starts with the label hidden and the form at text-box height.
        Caption = ""

    End Sub

    Public Sub RefreshDesign()

        If Me.IsShowCaption Then
            Me.LayoutControlItemLabel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

        Else
            Me.LayoutControlItemLabel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        End If

        ' Only text and combo modes change the height; memo mode keeps the current ClientSize.
        ' With the caption shown and a label 13 pixels high, the height is 98 + 13 + 10 = 121;
        ' without the caption it is 103.
        Select Case _InputType
            Case eInputType.ComboBox, eInputType.Textbox
                If Me.IsShowCaption Then
                    Me.ClientSize = New Size(Me.ClientSize.Width, 98 + Me.LabelControl.Height + 10)
                Else
                    Me.ClientSize = New Size(Me.ClientSize.Width, 103)
                End If
        End Select


        ' The combo box takes the text box's position and size so either editor fills the same
        ' slot.
        Me.txtValueComboBox.Location = Me.txtValueText.Location
        Me.txtValueComboBox.Size = Me.txtValueText.Size

        Select Case _InputType
            Case eInputType.ComboBox
                txtValueComboBox.Visible = True
                Me.txtValueText.Visible = False
                txtValueMemo.Visible = False

            Case eInputType.Textbox
                txtValueComboBox.Visible = False
                Me.txtValueText.Visible = True
                txtValueMemo.Visible = False

            Case eInputType.Memo
                txtValueComboBox.Visible = False
                Me.txtValueText.Visible = False
                txtValueMemo.Visible = True

        End Select

    End Sub

    ''' <summary>
    ''' Handles KeyDown on the form itself: Enter or Return confirms and Escape cancels, matching
    ''' the footer buttons, and any exception raised while closing is caught here.
    ''' </summary>
    Private Sub txtValue_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            Select Case e.KeyCode

                Case Keys.Enter, Keys.Return
                    Me.DialogResult = DialogResult.OK
                    Me.Close()

                Case Keys.Escape
                    Me.DialogResult = DialogResult.Cancel
                    Me.Close()

            End Select
        Catch ex As Exception


        End Try
    End Sub

    ''' <summary>
    ''' Items go only to the combo editor, so they matter only when InputType is ComboBox.
    ''' </summary>
    Public Sub AddItem(Value As Object, Text As String)
        txtValueComboBox.AddItem(Value, Text)
    End Sub

    ''' <summary>
    ''' Removes the combo editor's items so a reused dialog can be filled again with AddItem.
    ''' </summary>
    Public Sub ClearItems()
        txtValueComboBox.Clear()
    End Sub


#End Region


End Class
End Namespace
