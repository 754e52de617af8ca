Partial Public Class clsApplicationConfigItems
    Private _DataTable As DataTable
    ''' <summary>
    ''' Starts empty; callers can replace the whole list.
    ''' </summary>
    Public Property ApplicationConfigItems As New List(Of clsApplicationConfigItem)
    Private Property Application As clsApplication

End Class
