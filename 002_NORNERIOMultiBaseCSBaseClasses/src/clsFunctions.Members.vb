Partial Public Class clsFunctions

    ' The lazily made helpers behind the private fields of clsFunctions.vb.

    Public ReadOnly Property FFHAggregation As clsFFHAggregation
        Get
            If _FFHAggregation Is Nothing Then _FFHAggregation = New clsFFHAggregation
            Return _FFHAggregation
        End Get
    End Property

    Public ReadOnly Property FFHLRTAggregation As clsFFHLRTAggregation
        Get
            If _FFHLRTAggregation Is Nothing Then _FFHLRTAggregation = New clsFFHLRTAggregation
            Return _FFHLRTAggregation
        End Get
    End Property

    Public ReadOnly Property GeometryFactory As NORNERIO.Standard.GIS.clsGeometryFactory
        Get
            If _GeometryFactory Is Nothing Then _GeometryFactory = New NORNERIO.Standard.GIS.clsGeometryFactory
            Return _GeometryFactory
        End Get
    End Property

    ''' <summary>Drops the cached family table, so the next family lookup reads the species again.</summary>
    Public Sub GetFamily_Reset()
        _DataTable_Familys = Nothing
    End Sub

    ''' <summary>The reverse of GUIDListToString: the comma separated GUIDs, blanks left out, each through FormatGUID_Std.</summary>
    Public Function StringToGUIDList(GUIDs As String) As List(Of String)
        Dim oList As New List(Of String)
        For Each sGUID As String In NZ(GUIDs, "").ToString.Split(","c)
            If sGUID.Trim <> "" Then oList.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(sGUID.Trim))
        Next
        Return oList
    End Function

End Class
