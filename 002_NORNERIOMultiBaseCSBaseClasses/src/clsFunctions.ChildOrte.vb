Partial Public Class clsFunctions

    Private Const cGUID_OrteOhneZuordnung As String = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"

    ''' <summary>
    ''' The direct children (tblGeometrie.GUID_Parent) of the given places, not deleted; under the marker
    ''' for unassigned places those whose parent is empty or missing. Without IncludeDisabled entries with
    ''' ID_Verwendung -2 or lower are left out, without IncludeInvisible those with Flag_Visible=0.
    ''' Filter is a further WHERE condition.
    ''' </summary>
    Public Function GetChildOrteList(ByVal GUIDsParent As List(Of String), ByVal Application As clsApplication, ByVal Filter As String, ByVal IncludeDisabled As Boolean, Optional ByVal IncludeInvisible As Boolean = True, Optional ByVal OnlyGroups As Boolean = False) As List(Of String)
        Dim oList As New List(Of String)
        If GUIDsParent Is Nothing OrElse GUIDsParent.Count = 0 OrElse Application.Database.OLEDBConnection Is Nothing Then Return oList
        Dim oCnn As Object = Application.Database.OLEDBConnection
        Dim oParents As New List(Of String)
        Dim bUnassigned As Boolean = False
        For Each sGUID As String In GUIDsParent
            If FormatGUID_Std(sGUID) = FormatGUID_Std(cGUID_OrteOhneZuordnung) Then
                bUnassigned = True
            ElseIf Not GUID_Empty(sGUID) Then
                oParents.Add(FormatGUID(sGUID, oCnn, ",", True))
            End If
        Next
        Dim oParentWhere As New List(Of String)
        If oParents.Count > 0 Then oParentWhere.Add("GUID_Parent IN (" & String.Join(",", oParents) & ")")
        If bUnassigned Then oParentWhere.Add("GUID_Parent IS NULL OR GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie)")
        If oParentWhere.Count = 0 Then Return oList
        Dim sWhere As String = "Flag_Deleted=0 AND (" & String.Join(" OR ", oParentWhere) & ")"
        If Not IncludeDisabled Then sWhere &= " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
        If Not IncludeInvisible Then sWhere &= " AND (Flag_Visible<>0 OR Flag_Visible IS NULL)"
        If OnlyGroups Then sWhere &= " AND Flag_Group=1"
        If NZ(Filter, "").ToString.Trim <> "" Then sWhere &= " AND (" & Filter & ")"
        Dim DS As DataSet = Application.Database.GetDataset("SELECT GUID_Ort FROM tblGeometrie WHERE " & sWhere)
        If DS Is Nothing OrElse DS.Tables.Count = 0 Then Return oList
        For Each R As DataRow In DS.Tables(0).Rows
            Dim sGUID As String = FormatGUID_Std(NZ(R.Item("GUID_Ort"), "").ToString)
            If sGUID <> "" AndAlso Not oList.Contains(sGUID) Then oList.Add(sGUID)
        Next
        Return oList
    End Function

    ''' <summary>As GetChildOrteList, only the children that are groups (Flag_Group=1).</summary>
    Public Function GetChildOrteGroupList(ByVal GUIDsParent As List(Of String), ByVal Application As clsApplication, ByVal Filter As String, ByVal IncludeDisabled As Boolean) As List(Of String)
        Return GetChildOrteList(GUIDsParent, Application, Filter, IncludeDisabled, True, True)
    End Function

    ''' <summary>As GetChildOrteList for a comma list of parent GUIDs; the children as a comma list.</summary>
    Public Function GetChildOrte(ByVal GUIDsParent As String, ByVal Application As clsApplication, ByVal Filter As String, ByVal IncludeDisabled As Boolean) As String
        Return GUIDListToString(GetChildOrteList(StringToGUIDList(GUIDsParent), Application, Filter, IncludeDisabled))
    End Function

    ''' <summary>A geometry from its WKB bytes (tblGeometrie.WKB); Nothing for an empty value.</summary>
    Public Shared Function BinaryToGeometry(ByVal WKB As Object) As NetTopologySuite.Geometries.Geometry
        If WKB Is Nothing OrElse IsDBNull(WKB) OrElse Not TypeOf WKB Is Byte() Then Return Nothing
        Return NORNERIO.Standard.GIS.clsFunctions.BinaryToGeometry(DirectCast(WKB, Byte()))
    End Function

End Class
