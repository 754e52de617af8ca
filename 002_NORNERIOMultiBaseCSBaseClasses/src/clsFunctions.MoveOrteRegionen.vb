''' <summary>
''' Moving places in the place tree (Gebiete_Tree) and the checks of their spatial units
''' (räumliche Einheiten): the region mappings a place has itself or inherits from its folders.
''' </summary>
Partial Public Class clsFunctions

    ''' <summary>Puts the places under a new parent folder and stores them (places CanBeParent refuses stay where they are).</summary>
    Public Sub SetGUIDParentOrte(Application As clsApplication, GUID_Parent_New As String, GUID_Parent_Old As String, GUIDs_Ort As List(Of String))
        For Each sGUID In GUIDs_Ort
            Dim oOrt As New clsOrt(Application, FormatGUID_Std(sGUID), False)
            oOrt.GUID_Parent = GUID_Parent_New
            oOrt.Store()
        Next
    End Sub

    ''' <summary>Puts the spatial units under a new parent group and stores them.</summary>
    Public Sub SetGUIDParentRegionen(Application As clsApplication, GUID_Parent_New As String, GUID_Parent_Old As String, GUIDs_Region As List(Of String))
        For Each sGUID In GUIDs_Region
            Dim oRegion As New clsRegion(Application, FormatGUID_Std(sGUID))
            oRegion.GUID_Parent = GUID_Parent_New
            oRegion.Store()
        Next
    End Sub

    ''' <summary>The currently valid regions a place has or inherits from its folders.</summary>
    Private Function ValidRegionen(Application As clsApplication, GUID_Ort As String) As List(Of clsRegionMappingDaten)
        If GUID_Empty(GUID_Ort) Then Return New List(Of clsRegionMappingDaten)
        Return GetMappingRegionen(Application, GUID_Ort).Where(Function(r) r.IsValid).ToList
    End Function

    ''' <summary>True when the new folder passes on every region the old folder passes on.</summary>
    Public Function CompareRegionenFromOrte(Application As clsApplication, GUID_Parent_Old As String, GUID_Parent_New As String) As Boolean
        Dim NewRegions = ValidRegionen(Application, GUID_Parent_New).Select(Function(r) FormatGUID_Std(r.GUID_Region)).ToList
        Return ValidRegionen(Application, GUID_Parent_Old).All(Function(r) NewRegions.Contains(FormatGUID_Std(r.GUID_Region)))
    End Function

    ''' <summary>The regions the old folder passes on and the new one does not.</summary>
    Private Function RegionenLost(Application As clsApplication, GUID_Parent_Old As String, GUID_Parent_New As String) As List(Of clsRegionMappingDaten)
        Dim NewRegions = ValidRegionen(Application, GUID_Parent_New).Select(Function(r) FormatGUID_Std(r.GUID_Region)).ToList
        Return ValidRegionen(Application, GUID_Parent_Old).Where(Function(r) Not NewRegions.Contains(FormatGUID_Std(r.GUID_Region))).ToList
    End Function

    ''' <summary>Gives the moved places, as their own mappings, the regions the old folder passed on and the new one does not.</summary>
    Public Sub AddRegionenToOrte(Application As clsApplication, GUID_Parent_Old As String, GUID_Parent_New As String, GUIDs_Ort As List(Of String))
        Dim Lost = RegionenLost(Application, GUID_Parent_Old, GUID_Parent_New)
        If Lost.Count = 0 Then Return
        For Each sGUID In GUIDs_Ort
            Dim oOrt As New clsOrt(Application, FormatGUID_Std(sGUID), False)
            For Each r In Lost
                oOrt.Mapping_Regionen_Add(r.GUID_Region)
            Next
            oOrt.Store_Mapping_Regionen()
        Next
    End Sub

    ''' <summary>
    ''' The places that after the move would have more than one currently valid region of a type:
    ''' their own regions, those of the new folder and (CopyFromOldParent) those only the old folder
    ''' passed on. Per place, the region types in conflict.
    ''' </summary>
    Public Function CheckRaemlicheEinheitenMove(Application As clsApplication, GUIDs_Ort As List(Of String), GUID_Parent_Old As String, GUID_Parent_New As String, CopyFromOldParent As Boolean) As Dictionary(Of String, List(Of Integer))
        Dim Result As New Dictionary(Of String, List(Of Integer))
        Dim Inherited = ValidRegionen(Application, GUID_Parent_New)
        If CopyFromOldParent Then Inherited.AddRange(RegionenLost(Application, GUID_Parent_Old, GUID_Parent_New))
        For Each sGUID In GUIDs_Ort
            Dim Regions = GetMappingRegionen(Application, sGUID, "", True).Where(Function(r) r.IsValid).Concat(Inherited)
            Dim Types = Regions.GroupBy(Function(r) FormatGUID_Std(r.GUID_Region)).Select(Function(g) g.First) _
                               .GroupBy(Function(r) CInt(r.ID_Regiontyp)).Where(Function(g) g.Count > 1).Select(Function(g) g.Key).ToList
            If Types.Count > 0 Then Result(FormatGUID_Std(sGUID)) = Types
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Checks a place and all places below it for the currently valid regions of one type: returns
    ''' the places with more than one (GUID, the regions' names), and in GUIDs_None those with none.
    ''' </summary>
    Public Function CheckRaemlicheEinheiten(Application As clsApplication, GUID_Ort As String, ID_Regiontyp As clsEnums.eRegionTyp, ByRef GUIDs_None As List(Of String)) As Dictionary(Of String, String)
        Dim Result As New Dictionary(Of String, String)
        GUIDs_None = New List(Of String)
        Dim Places As New List(Of String) From {FormatGUID_Std(GUID_Ort)}
        Places.AddRange(GetAllChildOrteList(GUID_Ort, Application))
        For Each sGUID In Places.Distinct
            Dim Regions = ValidRegionen(Application, sGUID).Where(Function(r) r.ID_Regiontyp = ID_Regiontyp) _
                                                           .GroupBy(Function(r) FormatGUID_Std(r.GUID_Region)).Select(Function(g) g.First).ToList
            If Regions.Count = 0 Then
                GUIDs_None.Add(sGUID)
            ElseIf Regions.Count > 1 Then
                Result(sGUID) = String.Join(", ", Regions.Select(Function(r) r.Region))
            End If
        Next
        Return Result
    End Function

End Class
