' Walks the parent chain of a place in tblGeometrie through its GUID_Parent links, and uses that
' chain to pick the region mapping that applies to a place. GetParentsGUIDs reads up to ten
' ancestor levels in one self-joined query. It hands any deeper remainder, or a query that
' returned nothing, to GetParentsGUIDsExt, which looks up one level per DLookup. GetParents does
' the same walk one query per level and returns clsOrtsdaten nodes with child counts. All three
' return the root first and the direct parent last, and stop at an empty parent or at one of the
' two fixed GUIDs. GetFirstRegion_Valid searches the place and then its ancestors, nearest first,
' for a mapping of the requested region type; the two private helpers compare mappings by their
' start and end dates.
Imports System.Text

Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsFunctions

#Region "Region"

    ''' <summary>
    ''' Returns ancestor GUIDs in standard format, root first and direct parent last, without
    ''' GUID_Ort itself. Example: the place's parent is A, A's parent is B and B has no parent; the
    ''' columns read A, B and then empty, which yields the 3BA755D0 GUID followed by B and A. A
    ''' supplied GUID_Parent is seeded as the last entry, and the query then starts from that parent
    ''' instead of GUID_Ort.
    ''' </summary>
    Public Function GetParentsGUIDs(Application As clsApplication, GUID_Ort As String, Optional ByVal GUID_Parent As String = "") As List(Of String)
        ' Funktion gibt eine Liste aller übergeordneten GUIDs über einer
        ' bestimmten GUID zurück

        ' Spezielle Regionen
        Dim lstRegionen As List(Of String)

        Dim strSQL As New StringBuilder
        Dim GUID_Ort_Internal As String

        GUID_Ort_Internal = GUID_Ort

        ' Sonderregionen können nur als Kinder von Deutschland existieren
        Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            ' Both fixed GUIDs end every chain, so asking for their ancestors gives an empty list.
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Return New List(Of String)
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Return New List(Of String)
        End Select

        ' These early exits return an empty list, without the 3BA755D0 root that later paths add.
        If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of String)
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return New List(Of String)

        lstRegionen = New List(Of String)
        ' The caller already knows the direct parent, so the parent is stored and the walk starts
        ' one level higher.
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Parent) = False Then
            lstRegionen.Insert(0, Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent))
            GUID_Ort_Internal = GUID_Parent
        End If

        ' GUID_Parent_n is the parent of the row reached after n joins, so columns 0 to 9 hold ten
        ' ancestor levels in order, nearest first. A missing link leaves the deeper columns NULL
        ' because of the LEFT OUTER JOINs.
        strSQL.Append("SELECT tblGeometrie.GUID_Parent AS GUID_Parent_0, ")
        strSQL.Append("Parent_1.GUID_Parent AS GUID_Parent_1, Parent_2.GUID_Parent AS GUID_Parent_2, Parent_3.GUID_Parent AS GUID_Parent_3, ")
        strSQL.Append("Parent_4.GUID_Parent AS GUID_Parent_4, Parent_5.GUID_Parent AS GUID_Parent_5, Parent_6.GUID_Parent AS GUID_Parent_6, ")
        strSQL.Append("Parent_7.GUID_Parent AS GUID_Parent_7, Parent_8.GUID_Parent AS GUID_Parent_8, Parent_9.GUID_Parent AS GUID_Parent_9 ")
        strSQL.Append("FROM tblGeometrie ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_1 ON tblGeometrie.GUID_Parent = Parent_1.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_2 ON Parent_1.GUID_Parent = Parent_2.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_3 ON Parent_2.GUID_Parent = Parent_3.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_4 ON Parent_3.GUID_Parent = Parent_4.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_5 ON Parent_4.GUID_Parent = Parent_5.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_6 ON Parent_5.GUID_Parent = Parent_6.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_7 ON Parent_6.GUID_Parent = Parent_7.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_8 ON Parent_7.GUID_Parent = Parent_8.GUID_Ort ")
        strSQL.Append("LEFT OUTER JOIN tblGeometrie Parent_9 ON Parent_8.GUID_Parent = Parent_9.GUID_Ort ")
        ' FormatGUID turns the GUID into a literal for the given connection, which is appended
        ' straight into the SQL text.
        strSQL.Append("WHERE tblGeometrie.GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort_Internal, Application.Database.OLEDBConnection, ",", True))

        Dim res As DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, False, 0)

        ' When no row comes back, the whole walk is redone one level at a time with the original
        ' arguments, and its result is returned as is.
        If res Is Nothing Then Return GetParentsGUIDsExt(Application, GUID_Ort, GUID_Parent)
        If res.Tables.Count = 0 Then Return GetParentsGUIDsExt(Application, GUID_Ort, GUID_Parent)
        If res.Tables(0).Rows.Count = 0 Then Return GetParentsGUIDsExt(Application, GUID_Ort, GUID_Parent)

        ' GUID_Ort_Internal keeps the last real ancestor read and is cleared once the chain ends,
        ' so it stays non-empty only when all ten columns held ordinary ancestors.
        For i As Integer = 0 To 9
            GUID_Parent = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("GUID_Parent_" & i), "").ToString.Trim)

            ' A NULL column passes NZ as an empty string, which the first case treats as the top
            ' of the chain.
            Select Case GUID_Parent
                Case ""
                    ' An empty parent means the top was reached, and the 3BA755D0 GUID is added as
                    ' root, the same GUID that GetParents labels "Orte ohne Zuordnung".
                    If lstRegionen.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") = False Then lstRegionen.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
                    GUID_Ort_Internal = ""
                    Exit For
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    If lstRegionen.Contains("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") = False Then lstRegionen.Insert(0, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}")
                    GUID_Ort_Internal = ""
                    Exit For
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    If lstRegionen.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") = False Then lstRegionen.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
                    GUID_Ort_Internal = ""
                    Exit For

                Case Else
                    ' The list gets the standard-formatted GUID, while the next line keeps the raw
                    ' trimmed value for the follow-up lookup.
                    lstRegionen.Insert(0, Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("GUID_Parent_" & i), "").ToString.Trim))
                    GUID_Ort_Internal = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("GUID_Parent_" & i), "").ToString.Trim
            End Select

        Next

        ' The chain goes deeper than ten levels, so the row-by-row walk continues from the tenth
        ' ancestor. Its root-first result is reversed and each entry is inserted at the front,
        ' which keeps the whole list root-first. Example: a result of R and X becomes X and R, and
        ' inserting them in that order puts R first and X second, ahead of the existing entries.
        ' Entries already in the list are skipped.
        If GUID_Ort_Internal <> "" Then
            Dim lstRegionen_Rec As List(Of String)

            lstRegionen_Rec = GetParentsGUIDsExt(Application, GUID_Ort_Internal, "")
            lstRegionen_Rec.Reverse()
            For Each strRegion As String In lstRegionen_Rec
                If lstRegionen.Contains(strRegion) = False Then lstRegionen.Insert(0, strRegion)
            Next
        End If

        res?.Dispose()
        res = Nothing

        ' An empty list is replaced by one holding only the 3BA755D0 GUID, so this path always
        ' returns at least a root.
        If lstRegionen.Count = 0 Then
            If lstRegionen.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") = False Then lstRegionen.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
            Return lstRegionen
        Else
            Return lstRegionen
        End If

    End Function
    ''' <summary>
    ''' Row-by-row version of GetParentsGUIDs, using one DLookup per level and no depth limit. Each
    ''' found GUID is inserted at the front, so the result is root first. The loop ends only when a
    ''' parent is empty or equals one of the two fixed GUIDs, and that terminating GUID becomes the
    ''' first entry.
    ''' </summary>
    Private Function GetParentsGUIDsExt(Application As clsApplication, GUID_Ort As String, Optional ByVal GUID_Parent As String = "") As List(Of String)
        ' Funktion gibt eine Liste aller übergeordneten GUIDs über einer
        ' bestimmten GUID zurück

        ' Spezielle Regionen
        Dim lstRegionen As List(Of String)

        ' Sonderregionen können nur als Kinder von Deutschland existieren
        Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Return New List(Of String)
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Return New List(Of String)
        End Select

        If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of String)
        If Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Ort) Then Return New List(Of String)

        ' Without a supplied parent, the direct parent is looked up first, and NZ turns a missing
        ' or NULL value into an empty string.
        If GUID_Parent = "" Then GUID_Parent = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Parent", "tblGeometrie", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString
        ' Normalising to the standard format lets the Select Case below match the fixed GUID
        ' strings.
        GUID_Parent = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent)

        lstRegionen = New List(Of String)
        Do
            Select Case GUID_Parent
                Case ""
                    If lstRegionen.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") = False Then lstRegionen.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
                    Return lstRegionen
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    If lstRegionen.Contains("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}") = False Then lstRegionen.Insert(0, "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}")
                    Return lstRegionen
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    If lstRegionen.Contains("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") = False Then lstRegionen.Insert(0, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
                    Return lstRegionen

                Case Else
                    ' The GUID is stored before its own parent is looked up, so each pass moves
                    ' one level up, and a GUID already in the list is not added twice.
                    If lstRegionen.Contains(GUID_Parent) = False Then lstRegionen.Insert(0, GUID_Parent)
                    GUID_Parent = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Parent", "tblGeometrie", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString)
            End Select
        Loop

    End Function

#End Region

#Region "Orte"

    ''' <summary>
    ''' Builds one clsOrtsdaten per ancestor, root first and direct parent last. Each node carries
    ''' its name, group flag, geometry type, usage ID and the counts of visible, undeleted children
    ''' and child groups. The walk ends with a synthetic node for the fixed GUID reached, or with no
    ''' root node if a parent row is missing. A supplied GUID_Parent skips the first lookup.
    ''' </summary>
    Public Function GetParents(Application As clsApplication, GUID_Ort As String, Optional GUID_Parent As String = "") As List(Of clsOrtsdaten)
        Dim res As DataSet
        Dim oDaten As clsOrtsdaten
        Dim strSQL As New StringBuilder

        ' Sonderregionen können nur als Kinder von Deutschland existieren
        Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Ort)
            Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                Return New List(Of clsOrtsdaten)
            Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                Return New List(Of clsOrtsdaten)
        End Select

        If Application.Database.OLEDBConnection Is Nothing Then Return New List(Of clsOrtsdaten)
        ' Unlike GetParentsGUIDs, only a literal empty string is rejected here, not every value
        ' GUID_Empty would flag.
        If GUID_Ort = "" Then Return New List(Of clsOrtsdaten)

        If GUID_Parent = "" Then GUID_Parent = Standard.Components.clsGlobalFunctions.NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Parent", "tblGeometrie", "GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), 0, Nothing, True), "").ToString
        GUID_Parent = Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent)

        Dim lstResult As New List(Of clsOrtsdaten)
        Do
            Select Case Standard.Components.clsGlobalFunctions.FormatGUID_Std(GUID_Parent)
                ' For this synthetic root, NumChilds is fixed at 0 and only the group count is
                ' queried.
                Case ""
                    ' Rückgabe nach Deutschland oder Eurasien. Kommt nur bei Invarianten vor.
                    oDaten = New clsOrtsdaten(Application)
                    With oDaten
                        .Geometrietyp = 0
                        .GUID_Ort = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                        .IsGroup = True
                        .NumChilds = 0
                        .NumChildGroups = GetChildOrteGroupsCount("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", Application, True)
                        .Ortsbezeichnung = "Orte ohne Zuordnung"
                        .ID_Verwendung = -1
                    End With

                    lstResult.Insert(0, oDaten)

                    Return lstResult

                ' For this synthetic node, both the child count and the child-group count are
                ' queried.
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    ' Rückgabe nach Deutschland oder Eurasien. Kommt nur bei Invarianten vor.
                    oDaten = New clsOrtsdaten(Application)
                    With oDaten
                        .Geometrietyp = 0
                        .GUID_Ort = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                        .IsGroup = True
                        .NumChilds = GetChildOrteCount("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", Application, True)
                        .NumChildGroups = GetChildOrteGroupsCount("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}", Application, True)
                        .Ortsbezeichnung = "Orte und Gebiete".Trim
                        .ID_Verwendung = -1
                    End With

                    lstResult.Insert(0, oDaten)

                    Return lstResult

                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    ' Rückgabe nach Deutschland oder Eurasien. Kommt nur bei Invarianten vor.
                    oDaten = New clsOrtsdaten(Application)
                    With oDaten
                        .Geometrietyp = 0
                        .GUID_Ort = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                        .IsGroup = True
                        .NumChilds = 0
                        .NumChildGroups = GetChildOrteGroupsCount("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", Application, True)
                        .Ortsbezeichnung = "Orte ohne Zuordnung"
                        .ID_Verwendung = -1
                    End With

                    lstResult.Insert(0, oDaten)

                    Return lstResult

                Case Else
                    ' The builder is reused on every pass, so it is cleared before the query for
                    ' the next ancestor is built.
                    strSQL.Clear()
                    strSQL.Append("SELECT GUID_Ort AS GUID_Ort,Ortsbezeichnung AS Ortsbezeichnung,GUID_Parent AS GUID_Parent,Flag_Group AS Flag_Group,Geometrietyp AS Geometrietyp,ID_Verwendung AS ID_Verwendung,")
                    ' Correlated subqueries count the visible, undeleted direct children of this
                    ' row, all of them and the groups only, which fill NumChilds and
                    ' NumChildGroups.
                    strSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent = A.GUID_Ort) AS Childs,")
                    strSQL.Append("(SELECT COUNT(*) FROM tblGeometrie WHERE Flag_Deleted=0 AND Flag_Visible=1 AND GUID_Parent = A.GUID_Ort AND Flag_Group=1) AS ChildGroups ")
                    strSQL.Append("FROM tblGeometrie A ")
                    strSQL.Append("WHERE GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True))

                    res = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, strSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

                    ' A parent GUID with no row of its own ends the walk without a synthetic root,
                    ' so the list holds only the ancestors found so far.
                    If res.Tables(0).Rows.Count = 0 Then
                        Exit Do
                    End If

                    ' The next level's parent is read before the node is built, because the loop's
                    ' Select Case uses it on the next pass.
                    GUID_Parent = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("GUID_Parent"), "").ToString)

                    oDaten = New clsOrtsdaten(Application)
                    With oDaten
                        .Geometrietyp = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("Geometrietyp"), 0)
                        .GUID_Ort = Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("GUID_Ort"), "").ToString)
                        .IsGroup = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("Flag_Group"), 0)
                        .Ortsbezeichnung = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("Ortsbezeichnung"), "")
                        .ID_Verwendung = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("ID_Verwendung"), 0)
                        .IncludeDisabled = True
                        ' The columns are checked before use, so the counts keep their default
                        ' values if the result set does not contain them.
                        If res.Tables(0).Rows(0).Table.Columns.Contains("Childs") = True Then .NumChilds = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("Childs"), 0)
                        If res.Tables(0).Rows(0).Table.Columns.Contains("ChildGroups") = True Then .NumChildGroups = Standard.Components.clsGlobalFunctions.NZ(res.Tables(0).Rows(0).Item("ChildGroups"), 0)
                    End With

                    lstResult.Insert(0, oDaten)
            End Select

        Loop

        res?.Dispose()
        res = Nothing

        ' Only happens when the very first parent has no row; a single 3BA755D0 node is returned
        ' then.
        If lstResult.Count = 0 Then
            oDaten = New clsOrtsdaten(Application)
            With oDaten
                .Geometrietyp = 0
                .GUID_Ort = "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                .IsGroup = True
                .NumChilds = 0
                .NumChildGroups = GetChildOrteGroupsCount("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}", Application, True)
                .Ortsbezeichnung = "Orte ohne Zuordnung"
                .ID_Verwendung = -1
            End With

            lstResult.Insert(0, oDaten)

            Return lstResult
        Else
            Return lstResult
        End If

    End Function

#Region "Regionen"

    ''' <summary>
    ''' Returns the first valid mapping of ID_Regiontyp, checking the place itself and then its
    ''' ancestors, nearest first. When no valid mapping exists, it returns the first invalid match
    ''' found in that same order, or Nothing. Entries whose Region is "Euring Regionen", ignoring
    ''' case and surrounding spaces, are always skipped.
    ''' </summary>
    Public Function GetFirstRegion_Valid(Application As clsApplication, GUID_Ort As String, ID_Regiontyp As clsEnums.eRegionTyp,
                                         Optional Mapping_Regionen As List(Of clsRegionMappingDaten) = Nothing, Optional Parents As List(Of clsOrtsdaten) = Nothing) As clsRegionMappingDaten

        Dim GUID_Parent As String
        Dim oRegionFallback As clsRegionMappingDaten = Nothing
        Dim lstParents_GUID As List(Of String) = Nothing

        If Mapping_Regionen Is Nothing Then
            ' Mappings are loaded for the place when the caller supplies none.
            Mapping_Regionen = GetMappingRegionen(Application, GUID_Ort, "", False, Nothing)
        End If

        If Mapping_Regionen.Count = 0 Then Return Nothing

        ' The GUID list is fetched only when no Parents list is passed, so only one of the two
        ' ancestor loops below ever runs.
        If Parents Is Nothing Then
            lstParents_GUID = GetParentsGUIDs(Application, GUID_Ort, "")
        End If

        GUID_Parent = GUID_Ort

        ' Eigene GUID in MappingRegionen suchen und prüfen, ob die Region im Ort gültig ist
        For Each oZuordnungsitem As clsRegionMappingDaten In Mapping_Regionen

            If oZuordnungsitem.Region.Trim.ToLower = "Euring Regionen".ToLower Then Continue For

            ' A valid match returns at once, while the first invalid match is only kept in
            ' oRegionFallback, so a valid match further up still wins over it.
            If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And oZuordnungsitem.IsValid Then Return oZuordnungsitem
            If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And Not oZuordnungsitem.IsValid And oRegionFallback Is Nothing Then oRegionFallback = oZuordnungsitem

        Next

        ' Parent in Mapping_Regionen suchen
        If Parents IsNot Nothing Then

            ' Parents is ordered root first, so counting down visits the direct parent first and
            ' the root last.
            For intParent As Integer = Parents.Count - 1 To 0 Step -1

                GUID_Parent = Parents(intParent).GUID_Ort

                For Each oZuordnungsitem As clsRegionMappingDaten In Mapping_Regionen

                    If oZuordnungsitem.Region.Trim.ToLower = "Euring Regionen".ToLower Then Continue For

                    If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And oZuordnungsitem.IsValid Then Return oZuordnungsitem
                    If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And Not oZuordnungsitem.IsValid And oRegionFallback Is Nothing Then oRegionFallback = oZuordnungsitem

                Next

            Next

        End If

        If lstParents_GUID IsNot Nothing Then
            ' GetParentsGUIDs also returns the root first, so this loop likewise goes nearest
            ' ancestor first.
            For intParent As Integer = lstParents_GUID.Count - 1 To 0 Step -1

                GUID_Parent = lstParents_GUID.Item(intParent)

                For Each oZuordnungsitem As clsRegionMappingDaten In Mapping_Regionen

                    If oZuordnungsitem.Region.Trim.ToLower = "Euring Regionen".ToLower Then Continue For

                    If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And oZuordnungsitem.IsValid Then Return oZuordnungsitem
                    If Standard.Components.clsGlobalFunctions.GUID_Equal(oZuordnungsitem.GUID_Ort, GUID_Parent) And oZuordnungsitem.ID_Regiontyp = ID_Regiontyp And Not oZuordnungsitem.IsValid And oRegionFallback Is Nothing Then oRegionFallback = oZuordnungsitem

                Next

            Next

        End If

        ' Nothing unless some level had an invalid entry of the requested type.
        Return oRegionFallback


    End Function
    ''' <summary>
    ''' True when Datum lies strictly inside the item's open or closed date range; a date equal to
    ''' either bound counts as outside. It is False for a Nothing date, and also when the item has
    ''' neither a start nor an end date.
    ''' </summary>
    Private Function IsRegionInDatum(oItem As clsRegionMappingDaten, Datum As Date?) As Boolean

        If Datum Is Nothing Then Return False

        If oItem.Datum_Start IsNot Nothing And oItem.Datum_Ende IsNot Nothing Then
            If oItem.Datum_Start.Value < Datum.Value And oItem.Datum_Ende.Value > Datum.Value Then Return True
        ElseIf oItem.Datum_Start IsNot Nothing Then
            If oItem.Datum_Start.Value < Datum.Value Then Return True
        ElseIf oItem.Datum_Ende IsNot Nothing Then
            If oItem.Datum_Ende.Value > Datum.Value Then Return True
        End If

        Return False

    End Function
    ''' <summary>
    ''' Picks the more specific of two mappings, ranking a start date above an end date. With both
    ''' start dates set, the later start wins; with only end dates set, the earlier end wins. Ties
    ''' go to oItem2, and anything else goes to oItem1. A single non-Nothing argument is returned as
    ''' it is.
    ''' </summary>
    Private Function GetRegionByDatum(oItem1 As clsRegionMappingDaten, oItem2 As clsRegionMappingDaten) As clsRegionMappingDaten

        If oItem1 Is Nothing AndAlso oItem2 IsNot Nothing Then Return oItem2
        If oItem2 Is Nothing AndAlso oItem1 IsNot Nothing Then Return oItem1

        If (oItem1.Datum_Start IsNot Nothing) And (oItem2.Datum_Start Is Nothing) Then Return oItem1
        If (oItem2.Datum_Start IsNot Nothing) And (oItem1.Datum_Start Is Nothing) Then Return oItem2
        ' Only reached when both items have a start date or neither has one, so an end date
        ' present on just one side decides the pick before the dates are compared.
        If (oItem1.Datum_Ende IsNot Nothing) And (oItem2.Datum_Ende Is Nothing) Then Return oItem1
        If (oItem2.Datum_Ende IsNot Nothing) And (oItem1.Datum_Ende Is Nothing) Then Return oItem2

        If oItem1.Datum_Start IsNot Nothing And oItem2.Datum_Start IsNot Nothing Then
            ' Both start dates exist here, so the comparison yields a real Boolean.
            If oItem1.Datum_Start > oItem2.Datum_Start Then Return oItem1 Else Return oItem2
        ElseIf oItem1.Datum_Ende IsNot Nothing And oItem2.Datum_Ende IsNot Nothing Then
            If oItem1.Datum_Ende < oItem2.Datum_Ende Then Return oItem1 Else Return oItem2
        Else
            Return oItem1
        End If

    End Function


#End Region

#End Region


End Class
