' Carries one filter entry as strings: column name, filter value and data type name.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms


Public Class clsFilterBarValue
    Public Property ColumnName As String = ""
    Public Property FilterValue As String = ""
    Public Property DataTypeName As String = ""
End Class
