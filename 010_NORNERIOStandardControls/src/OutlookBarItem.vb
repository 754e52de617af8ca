''' <summary>
''' Holds one bar entry's display data. The key is fixed at construction through its backing field;
''' caption, image, description, visibility and minimum height can be changed afterwards.
''' </summary>
Public Class OutlookBarItem
    Public Property MinHeight As Integer = 0
    Public Property IsVisible As Boolean = True
    Public Property Image As Image = Nothing
    Public Property Description As String = ""
    Public Property Caption As String = ""
    Public ReadOnly Property Key As String = ""

    Public Sub New(ByVal Key As String, ByVal Caption As String, ByVal Image As Image)
        _Key = Key
        Me.Caption = Caption
        Me.Image = Image
    End Sub
End Class
