Namespace DevEx
''' <summary>
''' Holds an editor and a position, not a copy of the entry. Every read or write looks the entry up
''' again at call time.
''' </summary>
Public Class FilterBarSyntaxItem
    Private _ComboBox As DevExpress.XtraEditors.ComboBoxEdit = Nothing
    Private _Index As Integer
    Public Sub New(ComboBox As DevExpress.XtraEditors.ComboBoxEdit, Index As Integer)
        _ComboBox = ComboBox
        _Index = Index
    End Sub
    Public Property ShortText() As String
        Get
            If Not _ComboBox Is Nothing Then
                If _Index < 0 Or _Index >= _ComboBox.Properties.Items.Count Then
                    Return ""
                Else
                    ' Only an entry that is a ComboBoxItem gives its text. Any other
                    ' entry, a bad position or no editor gives "".
                    Dim CBI As ComboBoxItem = TryCast(_ComboBox.Properties.Items(_Index), ComboBoxItem)
                    If Not CBI Is Nothing Then
                        Return CBI.DisplayText
                    Else
                        Return ""
                    End If
                End If
            Else
                Return ""
            End If
        End Get
        Set(Value As String)
            If Not _ComboBox Is Nothing Then
                If _Index >= 0 And _Index < _ComboBox.Properties.Items.Count Then
                    ' The write does nothing for a bad position, no editor, or an entry that is
                    ' not a ComboBoxItem.
                    Dim CBI As ComboBoxItem = TryCast(_ComboBox.Properties.Items(_Index), ComboBoxItem)
                    If Not CBI Is Nothing Then
                        CBI.DisplayText = Value
                    End If
                End If
            End If
        End Set
    End Property
    Public Property SQLSyntax() As String
        Get
            If Not _ComboBox Is Nothing Then
                If _Index < 0 Or _Index >= _ComboBox.Properties.Items.Count Then
                    Return ""
                Else
                    ' The query syntax is the entry's Value turned to text. The setter below stores
                    ' the new string in that same Value.
                    Dim CBI As ComboBoxItem = TryCast(_ComboBox.Properties.Items(_Index), ComboBoxItem)
                    If Not CBI Is Nothing Then
                        Return CBI.Value.ToString
                    Else
                        Return ""
                    End If
                End If
            Else
                Return ""
            End If
        End Get
        Set(Value As String)
            If Not _ComboBox Is Nothing Then
                If _Index >= 0 And _Index < _ComboBox.Properties.Items.Count Then
                    Dim CBI As ComboBoxItem = TryCast(_ComboBox.Properties.Items(_Index), ComboBoxItem)
                    If Not CBI Is Nothing Then
                        CBI.Value = Value
                    End If
                End If
            End If
        End Set
    End Property
End Class

End Namespace
