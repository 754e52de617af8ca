' Walks two self-referencing hierarchies stored in tblRegionen and tblGeometrie, where each row
' points to its parent through GUID_Parent. Upward, the ListData functions follow GUID_Parent with
' one DLookup per level until they reach a fixed root GUID or an empty parent. The List wrappers
' reduce those entries to GUID lists, and the string wrappers join them with commas. Downward,
' GetChildRegionenList batches parent GUIDs into IN queries, while GetAllChildOrteList and
' GetAllChildOrteGroupList repeat a one-level child query, level by level, until a level comes
' back empty. GetAllChildOrte and GetAllChildOrteGroup parse and rejoin GUID strings around those
' calls, and the two count functions run DCount queries in which one fixed GUID stands for rows
' without an existing parent.
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsFunctions
    Inherits Object

#Region "Funktionen für die Suche"

    ''' <summary>
    ''' Returns the visible, non-deleted direct children of all given regions, each GUID once in
    ''' FormatGUID_Std form. When sFilter is not empty, it is ANDed into the WHERE clause as raw SQL
    ''' inside parentheses. An empty oGUIDs list runs no query and returns an empty list.
    ''' </summary>
    Public Function GetChildRegionenList(ByVal oGUIDs As List(Of String), ByVal Application As clsApplication, Optional ByVal sFilter As String = "") As List(Of String)
        Dim List As New List(Of String)
        Dim sbGUIDs As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing

        ' Parent GUIDs are collected into one IN list, which is sent as a query whenever its text
        ' reaches MaxQueryLength or the last GUID has been added, so long inputs become several
        ' queries. For example, with 40-character formatted GUIDs and a limit of 100, the third
        ' GUID brings the text to 40+1+40+1+40 = 122 characters and triggers the first query.
        For i As Integer = 0 To oGUIDs.Count - 1
            ' The comma is written only between items, so after a flush the next batch starts
            ' without a leading comma.
            If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
            sbGUIDs.Append(FormatGUID(oGUIDs(i), Application.Database.OLEDBConnection, ",", True))
            ' The i = Count - 1 test makes the final batch run even when it stays under the length
            ' limit.
            If sbGUIDs.Length >= Application.Database.MaxQueryLength Or i = oGUIDs.Count - 1 Then
                If sFilter = "" Then
                    ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Region AS GUID_Region FROM tblRegionen WHERE GUID_Parent IN (" & sbGUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                Else
                    ds = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT GUID_Region AS GUID_Region FROM tblRegionen WHERE GUID_Parent IN (" & sbGUIDs.ToString & ") AND Flag_Deleted=0 AND Flag_Visible=1 AND (" & sFilter & ")", Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                End If
                ' Children found through several batches, or returned twice, are added only once;
                ' the Contains check scans the result collected so far.
                For Each datarow As DataRow In ds.Tables(0).Rows
                    ' NZ turns a NULL GUID_Region into an empty string, which the Trim check below
                    ' then skips.
                    Dim sGUID As String = FormatGUID_Std(NZ(datarow("GUID_Region"), "").ToString)
                    If sGUID.Trim <> "" Then
                        If list.Contains(sGUID) = True Then
                            Continue For
                        Else
                            List.Add(sGUID)
                        End If
                    End If
                Next
                ' Clearing starts the next batch; without it, each later query would repeat all
                ' earlier GUIDs, and the length check would fire on every following item.
                sbGUIDs.Clear()
            End If
        Next

        If Not ds Is Nothing Then
            ds.Dispose()
            ds = Nothing
        End If

        GetChildRegionenList = List
    End Function

    ''' <summary>
    ''' Builds the chain from a region up to the root: the region itself first when
    ''' IncludeChildRegion is set, then each ancestor, nearest first. IncludeRegionsbezeichnung and
    ''' IncludeRegiontyp each add one DLookup per entry, for Region and for ID_Regiontyp; when a
    ''' flag is off, that field is not set.
    ''' </summary>
    Public Function GetAllParentsRegionenListData(ByVal GUID_Region As String, ByVal Application As clsApplication, ByVal IncludeRegionsbezeichnung As Boolean, ByVal IncludeChildRegion As Boolean, ByVal IncludeRegiontyp As Boolean) As List(Of udtRegionsdatenSimple)
        Dim List As New List(Of udtRegionsdatenSimple)
        Dim RegionImListe As udtRegionsdatenSimple

        Dim _GUID_Region As String = FormatGUID_Std(GUID_Region)

        ' When FormatGUID_Std yields an empty string, the method returns a single placeholder
        ' entry with a fixed GUID and its label, without any database access.
        If _GUID_Region = "" Then
            RegionImListe = New udtRegionsdatenSimple
            RegionImListe.Region = "Räumliche Einheiten ohne Zuordnung"
            RegionImListe.GUID_Region = FormatGUID_Std("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}")
            RegionImListe.ID_Regiontyp = Nothing
            List.Add(RegionImListe)

            Return List
        End If

        ' The two fixed GUIDs below are answered from constants and end the method at once, so
        ' their entry is the only one returned. Any other GUID gets an entry read from tblRegionen
        ' and then continues into the upward walk.
        If IncludeChildRegion = True Then
            Dim RegionBez As String

            Select Case FormatGUID_Std(GUID_Region)
                Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
                    RegionBez = "Räumliche Einheiten"
                    RegionImListe = New udtRegionsdatenSimple
                    RegionImListe.Region = RegionBez
                    RegionImListe.GUID_Region = GUID_Region
                    RegionImListe.ID_Regiontyp = Nothing
                    List.Add(RegionImListe)

                    Return List
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    RegionBez = "Räumliche Einheiten ohne Zuordnung"
                    RegionImListe = New udtRegionsdatenSimple
                    RegionImListe.Region = RegionBez
                    RegionImListe.GUID_Region = GUID_Region
                    RegionImListe.ID_Regiontyp = Nothing
                    List.Add(RegionImListe)

                    Return List
                Case Else
                    RegionImListe = New udtRegionsdatenSimple

                    If IncludeRegionsbezeichnung = True Then
                        RegionImListe.Region = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Region", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Region, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End If

                    If IncludeRegiontyp = True Then
                        RegionImListe.ID_Regiontyp = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Regiontyp", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Region, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                    End If

                    ' The entry keeps the caller's GUID text as passed, not the normalized form
                    ' used in the Select.
                    RegionImListe.GUID_Region = GUID_Region
                    List.Add(RegionImListe)
            End Select
        End If

        Dim GUID_Parent As String

        ' Each pass looks up the parent of _GUID_Region and moves one level up; the loop has no
        ' counter and ends only through one of the Returns below. Example: C's parent is B and B's
        ' parent is the root GUID, so with IncludeChildRegion the result is C, B, then the root
        ' entry labelled Räumliche Einheiten.
        Do
            ' A NULL GUID_Parent becomes an empty string through NZ and so falls into the first
            ' Case.
            GUID_Parent = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Parent", "tblRegionen", "GUID_Region=" & FormatGUID(_GUID_Region, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString)

            Select Case FormatGUID_Std(GUID_Parent)
                Case ""
                    ' A chain that ends without reaching the root GUID discards everything
                    ' collected, including the starting region, and returns only the placeholder.
                    ' Callers therefore see either a full path ending at the root or that single
                    ' entry.
                    List.Clear()

                    RegionImListe = New udtRegionsdatenSimple
                    RegionImListe.Region = "Räumliche Einheiten ohne Zuordnung"
                    RegionImListe.GUID_Region = FormatGUID_Std("{B877B9FE-96F0-418F-8913-5F29EF85C2CB}")
                    List.Add(RegionImListe)

                    Return List
                Case "{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}"
                    RegionImListe = New udtRegionsdatenSimple
                    RegionImListe.Region = "Räumliche Einheiten"
                    RegionImListe.GUID_Region = FormatGUID_Std("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}")
                    List.Add(RegionImListe)

                    Return List
                Case Else
                    RegionImListe = New udtRegionsdatenSimple

                    If IncludeRegionsbezeichnung = True Then
                        RegionImListe.Region = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Region", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
                    End If

                    If IncludeRegiontyp = True Then
                        RegionImListe.ID_Regiontyp = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "ID_Regiontyp", "tblRegionen", "GUID_Region=" & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), 0)
                    End If

                    RegionImListe.GUID_Region = GUID_Parent

                    List.Add(RegionImListe)
            End Select

            ' Moving the cursor to the parent advances the loop; the next DLookup reads that
            ' parent's own GUID_Parent.
            _GUID_Region = GUID_Parent
        Loop
    End Function

    ''' <summary>
    ''' Same upward walk as the region version, over tblGeometrie keyed by GUID_Ort, with its own
    ''' root GUID and placeholder entry and no type field. The result is the starting place (if
    ''' IncludeChildOrt is set), then its ancestors nearest first, ending with the root entry, or
    ''' else only the placeholder.
    ''' </summary>
    Public Function GetAllParentsOrteListData(ByVal GUID_Ort As String, ByVal Application As clsApplication, ByVal IncludeOrtsbezeichnung As Boolean, ByVal IncludeChildOrt As Boolean) As List(Of udtOrtsdatenSimple)
        Dim List As New List(Of udtOrtsdatenSimple)
        Dim OrtImListe As udtOrtsdatenSimple

        Dim _GUID_Ort As String = FormatGUID_Std(GUID_Ort)

        ' The placeholder for an empty input uses the same fixed GUID that the IncludeChildOrt
        ' branch below answers with the label Orte ohne Zuordnung.
        If _GUID_Ort = "" Then
            OrtImListe = New udtOrtsdatenSimple
            OrtImListe.Ortsbezeichnung = "Orte ohne Zuordnung"
            OrtImListe.GUID_Ort = FormatGUID_Std("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
            List.Add(OrtImListe)

            Return List
        End If

        If IncludeChildOrt = True Then
            Dim OrtBez As String

            Select Case FormatGUID_Std(GUID_Ort)
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    OrtBez = "Orte und Gebiete"
                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = OrtBez
                    OrtImListe.GUID_Ort = GUID_Ort
                    List.Add(OrtImListe)

                    Return List
                Case "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}"
                    OrtBez = "Orte ohne Zuordnung"
                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = OrtBez
                    OrtImListe.GUID_Ort = GUID_Ort
                    List.Add(OrtImListe)

                    Return List
                Case Else
                    ' Unlike the ancestor entries, the starting place's Ortsbezeichnung is looked
                    ' up whatever IncludeOrtsbezeichnung says; a NULL value gives an empty string.
                    OrtBez = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))

                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = OrtBez
                    OrtImListe.GUID_Ort = GUID_Ort
                    List.Add(OrtImListe)
            End Select
        End If

        Dim GUID_Parent As String

        Do
            GUID_Parent = FormatGUID_Std(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Parent", "tblGeometrie", "GUID_Ort=" & FormatGUID(_GUID_Ort, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString)

            Select Case FormatGUID_Std(GUID_Parent)
                Case ""
                    ' As in the region walk, a chain that does not reach the root collapses to the
                    ' single placeholder entry.
                    List.Clear()

                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = "Orte ohne Zuordnung"
                    OrtImListe.GUID_Ort = FormatGUID_Std("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}")
                    List.Add(OrtImListe)

                    Return List
                Case "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = "Orte und Gebiete"
                    OrtImListe.GUID_Ort = FormatGUID_Std("{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}")
                    List.Add(OrtImListe)

                    Return List
                Case Else
                    Dim Ortsbezeichnung As String
                    ' With IncludeOrtsbezeichnung off, ancestor entries get an empty name and no
                    ' extra query runs.
                    If IncludeOrtsbezeichnung = True Then
                        Ortsbezeichnung = CStr(NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Ortsbezeichnung", "tblGeometrie", "GUID_Ort=" & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True), Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True), ""))
                    Else
                        Ortsbezeichnung = ""
                    End If

                    OrtImListe = New udtOrtsdatenSimple
                    OrtImListe.Ortsbezeichnung = Ortsbezeichnung
                    OrtImListe.GUID_Ort = GUID_Parent
                    List.Add(OrtImListe)
            End Select

            _GUID_Ort = GUID_Parent
        Loop
    End Function

    ''' <summary>
    ''' Returns only the ancestor GUIDs, without the starting region, because IncludeChildRegion is
    ''' passed as False. With all three flags off, each level costs one DLookup. The last element is
    ''' the root GUID, or the list holds only the placeholder GUID.
    ''' </summary>
    Public Function GetAllParentsRegionenList(ByVal GUID_Region As String, ByVal Application As clsApplication) As List(Of String)
        Dim List As New List(Of String)
        Dim ListOrte As List(Of clsFunctions.udtRegionsdatenSimple)

        ListOrte = GetAllParentsRegionenListData(GUID_Region, Application, False, False, False)

        For Each OrtDaten As clsFunctions.udtRegionsdatenSimple In ListOrte
            List.Add(OrtDaten.GUID_Region)
        Next

        Return List
    End Function

    ''' <summary>
    ''' Ancestor GUIDs of a place, without the starting place, each passed through FormatGUID_Std.
    ''' The list ends with the root GUID or holds only the placeholder.
    ''' </summary>
    Public Function GetAllParentsOrteList(ByVal GUID_Ort As String, ByVal Application As clsApplication) As List(Of String)
        Dim List As New List(Of String)
        Dim ListOrte As List(Of clsFunctions.udtOrtsdatenSimple)

        ListOrte = GetAllParentsOrteListData(GUID_Ort, Application, False, False)

        For Each OrtDaten As clsFunctions.udtOrtsdatenSimple In ListOrte
            List.Add(FormatGUID_Std(OrtDaten.GUID_Ort))
        Next

        Return List
    End Function

    ''' <summary>
    ''' Joins the ancestor GUIDs with commas, nearest first and with no separator before the first;
    ''' for example, ancestor A below root R gives A,R.
    ''' </summary>
    Public Function GetAllParentsRegionen(ByVal GUID_Region As String, ByVal Application As clsApplication) As String
        Dim sbGUIDs As New System.Text.StringBuilder
        Dim ListRegionen As List(Of String)

        ListRegionen = GetAllParentsRegionenList(GUID_Region, Application)

        For Each _GUID As String In ListRegionen
            If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
            sbGUIDs.Append(_GUID)
        Next

        Return sbGUIDs.ToString
    End Function

    ''' <summary>
    ''' Same joining for places; a place whose chain has an empty parent yields only the placeholder
    ''' GUID.
    ''' </summary>
    Public Function GetAllParentsOrte(ByVal GUID_Ort As String, ByVal Application As clsApplication) As String
        Dim sbGUIDs As New System.Text.StringBuilder
        Dim ListOrte As List(Of String)

        ListOrte = GetAllParentsOrteList(GUID_Ort, Application)

        For Each _GUID As String In ListOrte
            If sbGUIDs.Length > 0 Then sbGUIDs.Append(",")
            sbGUIDs.Append(_GUID)
        Next

        Return sbGUIDs.ToString
    End Function

    ''' <summary>
    ''' Returns the parent GUIDs together with all their group descendants as one string. The input
    ''' is parsed twice because GetAllChildOrteGroupList clears the list it receives: ListParents is
    ''' empty afterwards, and ListResult still holds the parents to append. Parents come after the
    ''' descendants and are added only if not already among them.
    ''' </summary>
    Public Function GetAllChildOrteGroup(ByVal GUIDsParent As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False) As String
        Dim ListParents As List(Of String)
        Dim ListResult As List(Of String)
        Dim ListChildren As List(Of String)

        ListParents = StringToGUIDList(GUIDsParent)
        ListResult = StringToGUIDList(GUIDsParent)

        ListChildren = GetAllChildOrteGroupList(ListParents, Application, IncludeDisabled)

        For Each _GUIDs As String In ListResult
            If ListChildren.Contains(_GUIDs) = False Then
                ListChildren.Add(_GUIDs)
            End If
        Next

        Return GUIDListToString(ListChildren)
    End Function

    ''' <summary>
    ''' Counts the non-deleted direct children of a place in tblGeometrie. Unless IncludeDisabled is
    ''' set, rows with ID_Verwendung of -2 or lower are left out, while a NULL ID_Verwendung still
    ''' counts.
    ''' </summary>
    Public Function GetChildOrteCount(ByVal GUID_Parent As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False) As Integer
        Dim Count As Integer = 0
        Dim _GUID_Parent As String = FormatGUID_Std(GUID_Parent)

        ' For this fixed GUID, the count covers rows whose GUID_Parent names no existing GUID_Ort
        ' plus rows with no parent at all. A second query is needed because in SQL a NULL
        ' GUID_Parent never satisfies NOT IN, so the two counts do not overlap.
        If _GUID_Parent = FormatGUID_Std("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
            If IncludeDisabled = True Then
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie)")
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent IS NULL")
            Else
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie) AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent IS NULL AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
            End If

            Return Count
        Else
            If IncludeDisabled = True Then
                ' The original GUID_Parent argument is formatted into the SQL; the normalized copy
                ' is used only for the comparison above.
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent = " & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True))
            Else
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Parent = " & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True) & " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
            End If

            Return Count
        End If
    End Function

    ''' <summary>
    ''' Same as GetChildOrteCount, with Flag_Group=1 added to every query, so only child groups are
    ''' counted.
    ''' </summary>
    Public Function GetChildOrteGroupsCount(ByVal GUID_Parent As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False) As Integer
        Dim Count As Integer = 0
        Dim _GUID_Parent As String = FormatGUID_Std(GUID_Parent)

        If _GUID_Parent = FormatGUID_Std("{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
            If IncludeDisabled = True Then
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie)")
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent IS NULL")
            Else
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie) AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent IS NULL AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
            End If

            Return Count
        Else
            If IncludeDisabled = True Then
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent = " & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True))
            Else
                Count += Application.Database.DCount("*", "tblGeometrie", "Flag_Deleted=0 AND Flag_Group=1 AND GUID_Parent = " & FormatGUID(GUID_Parent, Application.Database.OLEDBConnection, ",", True) & " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)")
            End If

            Return Count
        End If
    End Function

    ''' <summary>
    ''' Same as GetAllChildOrteGroup but over all children, with IncludeInvisible passed down. The
    ''' second parse again keeps the parents, since GetAllChildOrteList empties ListParents.
    ''' </summary>
    Public Function GetAllChildOrte(ByVal GUIDsParent As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False, Optional ByVal IncludeInvisible As Boolean = False) As String
        Dim ListParents As List(Of String)
        Dim ListResult As List(Of String)
        Dim ListChildren As List(Of String)

        ListParents = StringToGUIDList(GUIDsParent)
        ListResult = StringToGUIDList(GUIDsParent)

        ListChildren = GetAllChildOrteList(ListParents, Application, IncludeDisabled, IncludeInvisible)

        For Each _GUIDs As String In ListResult
            If ListChildren.Contains(_GUIDs) = False Then
                ListChildren.Add(_GUIDs)
            End If
        Next

        GetAllChildOrte = GUIDListToString(ListChildren)
    End Function

    ''' <summary>
    ''' Wraps one GUID in a new list, so no caller-owned list is emptied by the list overload.
    ''' </summary>
    Public Function GetAllChildOrteGroupList(ByVal GUID_Ort As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False)
        Dim oGUIDs As New List(Of String)
        oGUIDs.Add(GUID_Ort)
        Return GetAllChildOrteGroupList(oGUIDs, Application, IncludeDisabled)
    End Function

    ''' <summary>
    ''' Collects descendants level by level: each pass asks GetChildOrteGroupList for the direct
    ''' children of the current level, and that level is then replaced by its children. The loop
    ''' stops when a level has no children. A GUID reached through more than one level is added each
    ''' time.
    ''' </summary>
    Public Function GetAllChildOrteGroupList(ByVal oGUIDs As List(Of String), ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False) As List(Of String)
        Dim List As New List(Of String)
        Dim ListNew As List(Of String)
        Dim Liste As List(Of String)

        ' ListNew refers to the caller's own list, so the Clear below empties the list that was
        ' passed in; it is empty when the method returns.
        ListNew = oGUIDs

        While ListNew.Count > 0
            Liste = GetChildOrteGroupList(ListNew, Application, "", IncludeDisabled)

            ' The current level is emptied and refilled with its children, which become the next
            ' pass's input.
            ListNew.Clear()

            For Each sGUID As String In Liste
                ' Both lists receive the FormatGUID_Std form, so later Contains checks by callers
                ' compare GUIDs in the same form.
                ListNew.Add(FormatGUID_Std(sGUID))
                List.Add(FormatGUID_Std(sGUID))
            Next
        End While

        GetAllChildOrteGroupList = List
    End Function

    Public Function GetAllChildOrteList(ByVal GUID_Ort As String, ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False, Optional ByVal IncludeInvisible As Boolean = False) As List(Of String)
        Dim oGUIDs As New List(Of String)
        oGUIDs.Add(GUID_Ort)
        Return GetAllChildOrteList(oGUIDs, Application, IncludeDisabled, IncludeInvisible)
    End Function

    ''' <summary>
    ''' Same level-by-level descent using GetChildOrteList with an empty filter, passing
    ''' IncludeDisabled and IncludeInvisible to each one-level query.
    ''' </summary>
    Public Function GetAllChildOrteList(ByVal oGUIDs As List(Of String), ByVal Application As clsApplication, Optional ByVal IncludeDisabled As Boolean = False, Optional ByVal IncludeInvisible As Boolean = False) As List(Of String)
        Dim List As New List(Of String)
        Dim ListNew As List(Of String)
        Dim Liste As List(Of String)

        ' As in the group variant, the passed list is the working list, and the loop ends only
        ' once it is empty.
        ListNew = oGUIDs

        While ListNew.Count > 0
            Liste = GetChildOrteList(ListNew, Application, "", IncludeDisabled, IncludeInvisible)

            ListNew.Clear()

            For Each sGUID As String In Liste
                ListNew.Add(FormatGUID_Std(sGUID))
                List.Add(FormatGUID_Std(sGUID))
            Next
        End While

        GetAllChildOrteList = List
    End Function

#End Region

End Class
