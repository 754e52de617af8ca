Partial Public Class clsApplicationConfigItems
    Private _DataTable As DataTable
    ''' <summary>
    ''' Starts as Nothing; callers can replace the whole list.
    ''' </summary>
    Public Property ApplicationConfigItems As List(Of clsApplicationConfigItem)
    Private Property Application As clsApplication

End Class
