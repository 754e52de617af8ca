' Wraps either a standard WinForms ComboBox or a Krypton combo box and treats its items as a list
' of filter entries, each a ListViewItem whose Text is the shown label and whose Tag holds the
' syntax string. FilterBarSyntaxCollection adds, removes and clears entries and hands out
' FilterBarSyntaxItem views. A view keeps only the combo box and an index, so it reads and writes
' whatever live item sits at that position. Deleting an earlier entry therefore shifts an existing
' view onto a different item. Both classes re-check bounds and item type on every access and fall
' back to Nothing or an empty string.
Option Explicit On

Public Class FilterBarSyntaxCollection

    ''' <summary>
    ''' The two constructors set exactly one of these fields and clear the other, and every member
    ''' checks which one is set. If Nothing is passed in, both stay empty and the collection behaves
    ''' as empty.
    ''' </summary>
    Private _ComboBox As System.Windows.Forms.ComboBox = Nothing
    Private _ComboBoxStyle As ComponentFactory.Krypton.Toolkit.KryptonComboBox = Nothing

    Public Sub New(ByVal ComboBox As System.Windows.Forms.ComboBox)
        _ComboBox = ComboBox
        _ComboBoxStyle = Nothing
    End Sub

    Public Sub New(ByVal ComboBox As ComponentFactory.Krypton.Toolkit.KryptonComboBox)
        _ComboBoxStyle = ComboBox
        _ComboBox = Nothing
    End Sub

    ''' <summary>
    ''' Returns 0 when neither combo box is set, so the index checks in Item and DeleteItem reject
    ''' every index.
    ''' </summary>
    Public ReadOnly Property Count As Integer
        Get
            If _ComboBox IsNot Nothing Then
                Return _ComboBox.Items.Count
            ElseIf _ComboBoxStyle IsNot Nothing Then
                Return _ComboBoxStyle.Items.Count
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' The view is built before the bounds check, but it is only returned for an index from 0 to
    ''' Count - 1. For example, with Count 3, index 3 or -1 yields Nothing. Assigning to Item sets
    ''' the getter's return value.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As FilterBarSyntaxItem
        Get
            If _ComboBox IsNot Nothing Then
                Dim RetItem As New FilterBarSyntaxItem(_ComboBox, Index)
                If Index < 0 Or Index >= Count Then
                    Item = Nothing
                Else
                    Item = RetItem
                End If
            Else
                If _ComboBoxStyle IsNot Nothing Then
                    Dim RetItem As New FilterBarSyntaxItem(_ComboBoxStyle, Index)
                    If Index < 0 Or Index >= Count Then
                        Item = Nothing
                    Else
                        Item = RetItem
                    End If
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' String tags get the "#ADDTOFILTER#" prefix unless AddToFilter is False, and tags of any
    ''' other type are stored unchanged. For example, the tag "Name = 'x'" becomes
    ''' "#ADDTOFILTER#Name = 'x'". SQLSyntax later returns this prefixed text.
    ''' </summary>
    Public Sub AddItem(ByVal ShortText As String, ByVal Tag As Object, Optional ByVal AddToFilter As Boolean = True)
        Dim LVI As New System.Windows.Forms.ListViewItem
        With LVI
            If TypeOf Tag Is String And AddToFilter = True Then
                .Tag = "#ADDTOFILTER#" & Tag
            Else
                .Tag = Tag
            End If
            .Text = ShortText
        End With

        If _ComboBox IsNot Nothing Then
            _ComboBox.Items.Add(LVI)
            ' DisplayMember "Text" makes the combo box show ListViewItem.Text instead of the
            ' item's ToString output.
            _ComboBox.DisplayMember = "Text"
            ' Every add moves the selection back to the first entry, not to the item just added.
            _ComboBox.SelectedIndex = 0
        End If

        If _ComboBoxStyle IsNot Nothing Then
            _ComboBoxStyle.Items.Add(LVI)
            _ComboBoxStyle.DisplayMember = "Text"
            _ComboBoxStyle.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A separator is an ordinary entry with a Nothing tag, so SQLSyntax reads it as an empty
    ''' string. It still counts toward Count and indexes.
    ''' </summary>
    Public Sub AddSeparator()
        Dim LVI As New System.Windows.Forms.ListViewItem
        With LVI
            .Tag = Nothing
            .Text = "--------------------"
        End With

        If _ComboBox IsNot Nothing Then
            _ComboBox.Items.Add(LVI)
            _ComboBox.DisplayMember = "Text"
            _ComboBox.SelectedIndex = 0
        End If

        If _ComboBoxStyle IsNot Nothing Then
            _ComboBoxStyle.Items.Add(LVI)
            _ComboBoxStyle.DisplayMember = "Text"
            _ComboBoxStyle.SelectedIndex = 0
        End If
    End Sub

    Public Sub DeleteItem(ByVal Index As Integer)
        ' An out-of-range index is ignored silently rather than raising an error. Later entries
        ' shift down by one, which re-targets any existing item views past this position.
        If Index < 0 Or Index >= Count Then Exit Sub
        If _ComboBox IsNot Nothing Then
            _ComboBox.Items.RemoveAt(Index)
        End If
        If _ComboBoxStyle IsNot Nothing Then
            _ComboBoxStyle.Items.RemoveAt(Index)
        End If
    End Sub

    Public Sub Clear()
        If _ComboBox IsNot Nothing Then
            _ComboBox.Items.Clear()
        End If
        If _ComboBoxStyle IsNot Nothing Then
            _ComboBoxStyle.Items.Clear()
        End If
    End Sub

End Class

''' <summary>
''' Points at a position in the combo box, not at a particular item. Its value depends on what
''' occupies that index at the time of access.
''' </summary>
Public Class FilterBarSyntaxItem
    Private _ComboBox As System.Windows.Forms.ComboBox = Nothing
    Private _ComboBoxStyle As ComponentFactory.Krypton.Toolkit.KryptonComboBox = Nothing
    Private _Index As Integer

    Public Sub New(ByVal ComboBox As System.Windows.Forms.ComboBox, ByVal Index As Integer)
        _ComboBox = ComboBox
        _ComboBoxStyle = Nothing
        _Index = Index
    End Sub

    Public Sub New(ByVal ComboBox As ComponentFactory.Krypton.Toolkit.KryptonComboBox, ByVal Index As Integer)
        _ComboBox = Nothing
        _ComboBoxStyle = ComboBox
        _Index = Index
    End Sub

    Public Property ShortText() As String
        Get
            If _ComboBox IsNot Nothing Then
                If _Index < 0 Or _Index >= _ComboBox.Items.Count Then
                    Return ""
                Else
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBox.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        Return LVI.Text
                    Else
                        Return ""
                    End If
                End If
            Else
                If _ComboBoxStyle IsNot Nothing Then
                    If _Index < 0 Or _Index >= _ComboBoxStyle.Items.Count Then
                        Return ""
                    Else
                        Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBoxStyle.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                        If LVI IsNot Nothing Then
                            Return LVI.Text
                        Else
                            Return ""
                        End If
                    End If
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' The setter ignores the same invalid cases silently, so a stale or out-of-range view
            ' changes nothing.
            If _ComboBox IsNot Nothing Then
                If _Index >= 0 And _Index < _ComboBox.Items.Count Then
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBox.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        LVI.Text = value
                    End If
                End If
            End If

            If _ComboBoxStyle IsNot Nothing Then
                If _Index >= 0 And _Index < _ComboBoxStyle.Items.Count Then
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBoxStyle.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        LVI.Text = value
                    End If
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Returns the tag as text, including any "#ADDTOFILTER#" prefix added by AddItem. A Nothing
    ''' tag, such as a separator's, gives "".
    ''' </summary>
    Public Property SQLSyntax() As String
        Get
            If _ComboBox IsNot Nothing Then
                If _Index < 0 Or _Index >= _ComboBox.Items.Count Then
                    Return ""
                Else
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBox.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        Return If(LVI.Tag Is Nothing, "", LVI.Tag.ToString)
                    Else
                        Return ""
                    End If
                End If
            Else
                If _ComboBoxStyle IsNot Nothing Then
                    If _Index < 0 Or _Index >= _ComboBoxStyle.Items.Count Then
                        Return ""
                    Else
                        Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBoxStyle.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                        If LVI IsNot Nothing Then
                            Return If(LVI.Tag Is Nothing, "", LVI.Tag.ToString)
                        Else
                            Return ""
                        End If
                    End If
                Else
                    Return ""
                End If
            End If
        End Get
        Set(ByVal Value As String)
            ' Stores Value exactly as given, without the prefix AddItem would add. Reading it back
            ' returns the same string, so the marker is only present if the caller includes it.
            If _ComboBox IsNot Nothing Then
                If _Index >= 0 And _Index < _ComboBox.Items.Count Then
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBox.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        LVI.Tag = Value
                    End If
                End If
            End If

            If _ComboBoxStyle IsNot Nothing Then
                If _Index >= 0 And _Index < _ComboBoxStyle.Items.Count Then
                    Dim LVI As System.Windows.Forms.ListViewItem = TryCast(_ComboBoxStyle.Items.Item(_Index), System.Windows.Forms.ListViewItem)
                    If LVI IsNot Nothing Then
                        LVI.Tag = Value
                    End If
                End If
            End If

        End Set
    End Property

End Class
