''' <summary>
''' Puffer defaults to 100, and nothing here rejects zero or negative values.
''' </summary>
Public Class clsExport_Shape_Verbreitungsgebiet_Properties

    ''' <summary>
    ''' Puffer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property Puffer As Integer = 100

End Class
