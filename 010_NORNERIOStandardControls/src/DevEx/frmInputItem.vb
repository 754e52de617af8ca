' Shows a modal dialog where the user picks or types one value in a DevExpress combo box, and each
' entry can carry an object tag. Callers fill the list with ClearItems and AddItem and set
' Caption, Title, HeaderText and IsDropDownList before showing the form. On load, the window title
' and header text are reconciled. On shown, the combo box gets focus, and the OK and Cancel footer
' buttons set DialogResult and close the form. Results are read through Value, which returns the
' text, or through SelectedTag.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls


Namespace DevEx
Public Class frmInputItem
    Inherits frmBase


    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        itemValue.TextLocation = Locations.Right

    End Sub


    Protected Overrides Sub OnLoad(e As EventArgs)
        ' This runs before the base OnLoad, so title and header are final by the time Load
        ' handlers fire.
        TitelUndKopfFestlegen()
        Call MyBase.OnLoad(e)
    End Sub

    Private Sub TitelUndKopfFestlegen()
        Dim sHeader As String = Root.Text.Trim

        ' A header of "Auswahl" counts as empty, so it is never copied into the title.
        If sHeader = "Auswahl" Then sHeader = ""

        Dim sTitel As String = Me.Text.Trim

        ' For example, title "MultiBaseCS" and header "Kunde" give the title "Kunde".
        If ((sTitel = "") OrElse (sTitel = "Auswahl") OrElse (sTitel = "MultiBaseCS")) AndAlso (sHeader <> "") Then
            Me.Text = sHeader
        End If


        ' If header and title match, ignoring case, the header becomes a generic prompt so the
        ' same text is not shown twice; an empty header with an empty title also matches here.
        If String.Equals(sHeader, Text.Trim, StringComparison.OrdinalIgnoreCase) Then
            Root.Text = If(IsDropDownList, "Eintrag auswählen", "Eintrag auswählen oder eingeben")
        End If
    End Sub

    Public Sub ClearItems()
        cboValue.Properties.Items.Clear()
    End Sub

    Public Sub AddItem(Text As String, Optional Tag As Object = Nothing)
        Me.cboValue.Properties.Items.Add(New ListItem With {.Text = Text, .Tag = Tag})
    End Sub


    Public Property SelectedTag As Object
        Get
            Dim Item As ListItem = TryCast(cboValue.SelectedItem, ListItem)
            ' Returns Nothing when the selected item is not a ListItem.
            If Item Is Nothing Then Return Nothing Else Return Item.Tag
        End Get
        Set(Value As Object)
            ' Selects the first item whose Tag equals Value; if none matches, the current
            ' selection stays.
            For Each Item In cboValue.Properties.Items
                Dim aListItem As ListItem = TryCast(Item, ListItem)
                If aListItem Is Nothing Then Continue For
                If Object.Equals(aListItem.Tag, Value) Then
                    cboValue.SelectedItem = aListItem
                    Exit For
                End If
            Next
        End Set
    End Property

    Public Property IsDropDownList As Boolean
        Get
            ' Drop-down-only mode means the text editor is disabled.
            Return cboValue.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        End Get
        Set(value As Boolean)
            cboValue.Properties.TextEditStyle = If(value, TextEditStyles.DisableTextEditor, TextEditStyles.Standard)
        End Set
    End Property

    Public Property HeaderText As String
        Get
            Return Root.Text
        End Get
        Set(value As String)
            Root.Text = value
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

    Public Property Caption As String
        Get
            Return itemValue.Text
        End Get
        Set(value As String)
            itemValue.Text = value
            cboValue.AccessibleName = value
            cboValue.Properties.AccessibleName = value

        End Set
    End Property

    Public Property Value As String
        Get
            Return cboValue.Text
        End Get
        Set(value As String)
            cboValue.Text = value
        End Set
    End Property

    Public ReadOnly Property ComboBox As ComboBoxEdit
        Get
            Return cboValue
        End Get
    End Property


    Private Sub frmInputItem_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Clears the selection of any preset text before focusing.
        cboValue.SelectionStart = 0
        cboValue.SelectionLength = 0
        cboValue.Focus()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Class ListItem
        Public Property Text As String
        Public Property Tag As Object

        ''' <summary>
        ''' The combo box shows an entry by this text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Text
        End Function
    End Class


End Class
End Namespace
