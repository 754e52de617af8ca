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
                    ' Only an entry that is a Windows Forms ComboBox gives its text. Any other
                    ' entry, a bad position or no editor gives "".
                    Dim ComboBox1 As System.Windows.Forms.ComboBox = TryCast(_ComboBox.Properties.Items(_Index), System.Windows.Forms.ComboBox)
                    If Not ComboBox1 Is Nothing Then
                        Return ComboBox1.Text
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
                    ' not a Windows Forms ComboBox.
                    Dim ComboBox1 As System.Windows.Forms.ComboBox = TryCast(_ComboBox.Properties.Items(_Index), System.Windows.Forms.ComboBox)
                    If Not ComboBox1 Is Nothing Then
                        ComboBox1.Text = Value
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
                    ' The query syntax is the entry's Tag turned to text. The setter below stores
                    ' the new string in that same Tag.
                    Dim ComboBox1 As System.Windows.Forms.ComboBox = TryCast(_ComboBox.Properties.Items(_Index), System.Windows.Forms.ComboBox)
                    If Not ComboBox1 Is Nothing Then
                        Return ComboBox1.Tag.ToString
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
                    Dim ComboBox1 As System.Windows.Forms.ComboBox = TryCast(_ComboBox.Properties.Items(_Index), System.Windows.Forms.ComboBox)
                    If Not ComboBox1 Is Nothing Then
                        ComboBox1.Tag = Value
                    End If
                End If
            End If
        End Set
    End Property
End Class

End Namespace
