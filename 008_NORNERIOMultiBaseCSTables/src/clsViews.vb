Namespace NORNERIO.MultiBaseCS.Tables
''' <summary>
''' List of the views created by the database check, each with its table version and DBMS. The
''' schema defines no views, so the list is empty.
''' </summary>
Public Class clsViews
    Private _Views As New List(Of clsView)

    Public Sub New()
        _Views.Clear()
    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1.
    ''' </summary>
    Default Public ReadOnly Property View(ByVal Index As Integer) As clsView
        Get
            If Index > Me.Count - 1 Or Index < 0 Then Return Nothing
            Return _Views(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Views.Count
        End Get
    End Property
End Class
End Namespace
