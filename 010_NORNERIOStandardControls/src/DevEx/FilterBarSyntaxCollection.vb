' Wraps the item list of a DevExpress ComboBoxEdit as filter-bar syntax entries, each pairing
' display text with a value read back as query syntax. Item returns FilterBarSyntaxItem views that
' find their entry by position in the live list. With no editor, members give 0, Nothing or no
' change.
Namespace DevEx
Public Class FilterBarSyntaxCollection
    Private _ComboBox As DevExpress.XtraEditors.ComboBoxEdit = Nothing
    Public Sub New(ComboBox As DevExpress.XtraEditors.ComboBoxEdit)
        _ComboBox = ComboBox
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            If Not _ComboBox Is Nothing Then Return _ComboBox.Properties.Items.Count() Else Return 0
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Integer) As FilterBarSyntaxItem
        Get
            If Not _ComboBox Is Nothing Then
                Dim SyntaxItem As New FilterBarSyntaxItem(_ComboBox, Index)
                ' An index outside 0 to Count-1 yields Nothing instead of a view.
                If Index < 0 Or Index >= Count Then Return Nothing
                Return SyntaxItem
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Sub AddItem(ShortText As String, Tag As Object, Optional AddToFilter As Boolean = True)
        Dim CBI As New ComboBoxItem(ShortText, Tag)
        With CBI
            ' A string Tag with AddToFilter gets a marker prefix, so Tag "x" is stored as
            ' "#ADDTOFILTER#x"; other tags are kept as they are.
            If TypeOf Tag Is String And AddToFilter Then .Value = "#ADDTOFILTER#" & Tag Else .Value = Tag
            .DisplayText = ShortText
        End With
        If Not _ComboBox Is Nothing Then
            _ComboBox.Properties.Items.Add(CBI)
            ' Each add moves the selection back to the first entry.
            _ComboBox.SelectedIndex = 0
        End If
    End Sub

    Public Sub AddSeparator()
        Dim Item As New ComboBoxItem("----------------------------------------", "----------------------------------------")

        If Not _ComboBox Is Nothing Then
            _ComboBox.Properties.Items.Add(Item)
            _ComboBox.SelectedIndex = 0
        End If
    End Sub

    Public Sub DeleteItem(Index As Integer)
        If Index < 0 Or Index >= Count Then Exit Sub

        If Not _ComboBox Is Nothing Then
            _ComboBox.Properties.Items.RemoveAt(Index)
        End If
    End Sub

    Public Sub Clear()
        If Not _ComboBox Is Nothing Then
            _ComboBox.Properties.Items.Clear()
        End If
    End Sub
End Class
End Namespace
