' Wraps a BindingList of clsComboBoxItem entries for data binding. DisplayMember and ValueMember
' name the item properties that supply each entry's shown text and its value.
Namespace Components
''' <summary>
''' Hosts a BindingList of clsComboBoxItem objects.
''' </summary>
Public Class clsComboBoxItems
    Private _BindingList As New System.ComponentModel.BindingList(Of clsComboBoxItem)
    ''' <summary>
    ''' These strings must match clsComboBoxItem's DisplayText and Value properties; renaming either
    ''' property breaks the binding.
    ''' </summary>
    Public ReadOnly Property DisplayMember As String
        Get
            Return "DisplayText"
        End Get
    End Property
    Public ReadOnly Property ValueMember As String
        Get
            Return "Value"
        End Get
    End Property
    Public ReadOnly Property BindingList As System.ComponentModel.BindingList(Of clsComboBoxItem)
        Get
            Return _BindingList
        End Get
    End Property
    Public Sub Add(ByVal DisplayText As String, ByVal Value As Object)
        _BindingList.Add(New clsComboBoxItem(DisplayText, Value))
    End Sub
    Public Sub Clear()
        _BindingList.Clear()
    End Sub
    Public Function Count() As Integer
        Return _BindingList.Count
    End Function
End Class
End Namespace
