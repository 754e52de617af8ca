' Holds one Sankey flow: a numeric count going from an old item to a new item, set through the
' constructor or the properties.
Namespace DevEx
    Public Class clsSankeyData
        Public Sub New(ByVal sOldItem As String, ByVal sNewItem As String, ByVal lCount As Double)
            OldItem = sOldItem
            NewItem = sNewItem
            Count = lCount
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property OldItem As String
        Public Property NewItem As String
        Public Property Count As Double

    End Class
End Namespace
