' Keeps one user's settings in memory and mirrors them to the tblUserSettings row whose ID is the
' current application user's ID: three comma-separated bookmark lists, an SQL details text, a
' Bundesland value and the user name. The constructor loads that row through ReadFromDatabase.
' Setters mark the object dirty through _HasChanges, and Store writes an INSERT or UPDATE only
' while that flag is set. Bookmark edits parse the stored text into a sorted, de-duplicated list
' of formatted GUIDs with BookmarksList, change that list and write it back through the indexed
' BookmarksText setter, which saves at once. BookmarkNext, BookmarkPrev, BookmarkFirst and
' BookmarkLast walk that same sorted list.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsMessenger

Public Class clsUserSettings
    ''' <summary>
    ''' The three bookmark fields hold comma-separated GUID text for the Beobachtungen, AddIns and
    ''' OrteUndGebiete entities respectively, as mapped in BookmarksText.
    ''' </summary>
    Private _Bookmarks As String = ""
    Private _Bookmarks_AddIns As String = ""
    Private _Bookmarks_Geometrie As String = ""

    Public Property Application As clsApplication

    Private _SQLDetails As String = ""
    Private _Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = CType(0, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender)
    Private _Username As String = ""
    ''' <summary>
    ''' Dirty flag set by any setter that changes a value, and cleared by a successful Store, by
    ''' ClearData or by a completed load. Store does nothing while it is False.
    ''' </summary>
    Private _HasChanges As Boolean = False
    ''' <summary>
    ''' Stays 0 until ReadFromDatabase finds a connection and a nonzero user ID. It then takes the
    ''' row's ID or, when no row exists, the application user's ID. ClearData never resets it.
    ''' </summary>
    Private _ID_User As Integer = 0

    Public ReadOnly Property ID_User As Integer
        Get
            Return _ID_User
        End Get
    End Property
    ''' <summary>
    ''' Unlike the indexed BookmarksText setter, these named setters strip pipe characters and
    ''' compare against the stripped current value. They only mark the object dirty, so nothing is
    ''' saved until Store is called.
    ''' </summary>
    Public Property Bookmarks As String
        Get
            Return _Bookmarks.Replace("|", "")
        End Get
        Set(value As String)
            value = value.Replace("|", "")
            If Not value = Bookmarks Then
                _Bookmarks = value.Replace("|", "")
                _HasChanges = True
            End If
        End Set
    End Property

    Public Property Bookmarks_AddIns As String
        Get
            Return _Bookmarks_AddIns.Replace("|", "")
        End Get
        Set(value As String)
            value = value.Replace("|", "")
            If Not value = Bookmarks_AddIns Then
                _Bookmarks_AddIns = value.Replace("|", "")
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property Bookmarks_Geometrie As String
        Get
            Return _Bookmarks_Geometrie.Replace("|", "")
        End Get
        Set(value As String)
            value = value.Replace("|", "")
            If Not value = Bookmarks_Geometrie Then
                _Bookmarks_Geometrie = value.Replace("|", "")
                _HasChanges = True
            End If
        End Set
    End Property
    Public Property SQLDetails As String
        Get
            Return _SQLDetails
        End Get
        Set(value As String)
            If Not value = SQLDetails Then
                _SQLDetails = value
                _HasChanges = True
            End If

        End Set
    End Property
    Public Property Bundesland As Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(value As Enums.eBundeslaender)
            If Not value = Bundesland Then
                _Bundesland = value
                _HasChanges = True
            End If
        End Set
    End Property

    Public ReadOnly Property HasChanges As Boolean
        Get
            Return _HasChanges
        End Get
    End Property
    Public ReadOnly Property Username As String
        Get
            Return _Username
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property mapping each bookmark entity to its field. The getter returns the
    ''' raw field text without removing pipes. Entities not listed read as an empty string and
    ''' ignore writes.
    ''' </summary>
    Default Public Property BookmarksText(BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Get
            Select Case BookmarkEntity
                Case clsEnums.eBookmarkEntity.AddIns
                    Return _Bookmarks_AddIns
                Case clsEnums.eBookmarkEntity.Beobachtungen
                    Return _Bookmarks
                Case clsEnums.eBookmarkEntity.OrteUndGebiete
                    Return _Bookmarks_Geometrie
                Case Else
                    Return ""
            End Select

        End Get
        Set(value As String)
            Select Case BookmarkEntity
                Case clsEnums.eBookmarkEntity.Beobachtungen
                    ' Compares trimmed, lower-cased text, so a value differing only in case or
                    ' outer spaces is not taken over. A real change is saved at once through
                    ' Store.
                    If Not _Bookmarks.Trim.ToLower = value.Trim.ToLower Then
                        _Bookmarks = value
                        _HasChanges = True
                        Store()
                    End If
                Case clsEnums.eBookmarkEntity.AddIns
                    If Not _Bookmarks_AddIns.Trim.ToLower = value.Trim.ToLower Then
                        _Bookmarks_AddIns = value
                        _HasChanges = True
                        Store()
                    End If
                Case clsEnums.eBookmarkEntity.OrteUndGebiete
                    If Not _Bookmarks_Geometrie.Trim.ToLower = value.Trim.ToLower Then
                        _Bookmarks_Geometrie = value
                        _HasChanges = True
                        Store()
                    End If
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Looks the item up in a freshly parsed list, after the same FormatGUID_Std formatting the
    ''' list keys received, so differently formatted forms of one GUID match.
    ''' </summary>
    Public ReadOnly Property BookmarkContains(BookmarkEntity As clsEnums.eBookmarkEntity, GUID_Item As String) As Boolean
        Get
            If BookmarksList(BookmarkEntity).ContainsKey(FormatGUID_Std(GUID_Item)) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Property BookmarksList(BookmarkEntity As clsEnums.eBookmarkEntity) As SortedList(Of String, String)
        Get
            ' Rebuilds the list from the text on every call, so callers get a new object and their
            ' changes take effect only through the setter. For example, text "b,a,b" yields two
            ' keys in sorted order, each formatted by FormatGUID_Std, with entries flagged by
            ' GUID_Empty dropped.
            Dim _Result As New SortedList(Of String, String)
            Dim BookmarkText As String
            Dim Bookmarks() As String

            BookmarkText = Me.BookmarksText(BookmarkEntity)
            Bookmarks = BookmarkText.Split(","c)
            For Each _Bookmark As String In Bookmarks
                If GUID_Empty(_Bookmark) Then Continue For
                _Bookmark = FormatGUID_Std(_Bookmark)
                If Not _Result.ContainsKey(_Bookmark) Then
                    _Result.Add(_Bookmark, _Bookmark)
                End If
            Next

            Return _Result
        End Get
        Set(value As SortedList(Of String, String))
            ' This local StringBuilder shadows the _Bookmarks field. The field changes only
            ' through the BookmarksText assignment at the end.
            Dim _Bookmarks As New StringBuilder
            For Each Key As String In value.Keys
                If GUID_Empty(Key) Then Continue For
                Key = FormatGUID_Std(Key)
                ' The first key is appended bare and later ones with a leading comma, giving
                ' "k1,k2" text. Single quotes next to braces are removed from each key.
                If _Bookmarks.ToString.Trim = "" Then
                    _Bookmarks.Append(Key.Replace("'{", "{").Replace("}'", "}"))
                Else
                    _Bookmarks.Append("," & Key.Replace("'{", "{").Replace("}'", "}"))
                End If
            Next
            ' Going through the indexed setter means the new text is saved immediately when it
            ' differs from the stored text.
            BookmarksText(BookmarkEntity) = _Bookmarks.ToString
        End Set
    End Property

    ''' <summary>
    ''' Application must be assigned before ReadFromDatabase runs, because the load reads the
    ''' connection and the user through it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        Me.Application = Application
        ReadFromDatabase()
    End Sub


    Private Sub ReadFromDatabase()
        Dim _DS As DataSet
        Dim Username As String

        ' Resets first, so a missing connection, a user ID of 0 or a missing row all leave the
        ' ClearData defaults in place.
        ClearData()
        If Application.Database.OLEDBConnection Is Nothing Then Exit Sub
        If Application.User.ID_User = 0 Then Exit Sub

        _DS = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, "SELECT * FROM tblUserSettings WHERE ID=" & Application.User.ID_User, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)

        ' With no dataset or no row, the defaults are kept and nothing is written. The first Store
        ' after a change then inserts the row.
        If _DS Is Nothing Then
            ClearData()
            _ID_User = Application.User.ID_User
            Exit Sub
        End If
        If _DS.Tables(0).Rows.Count = 0 Then
            ClearData()
            _ID_User = Application.User.ID_User
            Exit Sub
        End If

        With _DS.Tables(0).Rows(0)
            _ID_User = NZ(.Item("ID"), 0)
            _Bookmarks = NZ(.Item("Bookmarks"), "")
            _Bookmarks_AddIns = NZ(.Item("Bookmarks_AddIns"), "")
            _Bookmarks_Geometrie = NZ(.Item("Bookmarks_Geometrie"), "")
            _Username = NZ(.Item("Username"), "")
            _SQLDetails = NZ(.Item("SQLDetails"), "")
            _Bundesland = NZ(.Item("Bundesland"), 0)
            ' Values just loaded count as unchanged.
            _HasChanges = False
        End With
        ' The user name is taken from tblUser on every successful load. If it differs from the
        ' stored one after trimming, the stored name is replaced and the row is rewritten by the
        ' Store below.
        Username = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "UserName", "tblUser", "ID_User=" & Application.User.ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)
        If Not Username.Trim = Me.Username.Trim Then _Username = Username.Trim : _HasChanges = True

        If HasChanges Then Store()

    End Sub

    ''' <summary>
    ''' Returns False without a connection and True when nothing is dirty. Otherwise it returns True
    ''' only if the statement affected at least one row, which is also the only path here that
    ''' clears _HasChanges.
    ''' </summary>
    Public Function Store() As Boolean
        Dim _SQL As New StringBuilder
        Dim _DBQuery As New clsDBQuery(Application.Database.OLEDBConnection, Application.Database.OLEDBTransaction)

        If Application.Database.OLEDBConnection Is Nothing Then Return False
        If Not _HasChanges Then Return True

        ' Chooses INSERT when no tblUserSettings row has the current user's ID, and UPDATE
        ' otherwise. The key used is Application.User.ID_User, not the loaded _ID_User.
        If Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "ID", "tblUserSettings", "ID=" & Application.User.ID_User, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True) = 0 Then
            _SQL.Append("INSERT INTO tblUserSettings (")
            _SQL.Append("ID,Bookmarks,Bookmarks_AddIns,Bookmarks_Geometrie,SQLDetails,")
            _SQL.Append("Bundesland,UserName")
            _SQL.Append(") VALUES (")
            ' String values are embedded as literals with single quotes doubled, and pipe
            ' characters are removed from the bookmark lists. Bundesland and the user name go
            ' through FormatValue instead.
            _SQL.Append(Application.User.ID_User & ",'" & _Bookmarks.Replace("|", "").Replace("'", "''") & "','" & _Bookmarks_AddIns.Replace("|", "").Replace("'", "''") & "','" & _Bookmarks_Geometrie.Replace("|", "").Replace("'", "''") & "','" & _SQLDetails.Replace("'", "''") & "',")
            _SQL.Append(FormatValue(CInt(_Bundesland), False, True, "0", CType(0, Enums.eDBMS), False, False, False) & "," & FormatValue(_Username, True, True, "", CType(0, Enums.eDBMS), False, False, False))
            _SQL.Append(")")
            _DBQuery.InitQuery(_SQL.ToString)
        Else
            _SQL.Append("UPDATE tblUserSettings SET ")
            _SQL.Append("Bookmarks='" & _Bookmarks.Replace("|", "").Replace("'", "''") & "',Bookmarks_AddIns='" & _Bookmarks_AddIns.Replace("|", "").Replace("'", "''") & "',Bookmarks_Geometrie='" & _Bookmarks_Geometrie.Replace("|", "").Replace("'", "''") & "',")
            _SQL.Append("SQLDetails='" & _SQLDetails.Replace("'", "''") & "',")
            _SQL.Append("Bundesland=" & FormatValue(CInt(_Bundesland), False, True, "0", CType(0, Enums.eDBMS), False, False, False) & ",UserName=" & FormatValue(_Username, True, True, "", CType(0, Enums.eDBMS), False, False, False))
            _SQL.Append(" WHERE ID=" & Application.User.ID_User)
            _DBQuery.InitQuery(_SQL.ToString)
        End If

        If _DBQuery.ExecuteNonQuery > 0 Then
            _HasChanges = False
            Return True
        End If
        Return False
    End Function


    Private Sub ClearData()
        _Bookmarks = ""
        _Bookmarks_AddIns = ""
        _Bookmarks_Geometrie = ""
        _SQLDetails = ""
        ' Bundesland gets a fixed enum value here, whereas a null Bundesland column read in
        ' ReadFromDatabase is passed to NZ with 0.
        _Bundesland = CType(20016, Enums.eBundeslaender)
        _Username = ""
        _HasChanges = False
    End Sub

    ''' <summary>
    ''' Always returns True. The list is written back, and so saved, only if the formatted item was
    ''' not already present.
    ''' </summary>
    Public Function BookmarkAdd(BookmarkItem As String, BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        BookmarkItem = FormatGUID_Std(BookmarkItem)
        If Not _BookmarksList.ContainsKey(BookmarkItem) Then
            _BookmarksList.Add(BookmarkItem, BookmarkItem)
            BookmarksList(BookmarkEntity) = _BookmarksList
        End If
        Return True
    End Function

    Public Function BookmarksAddText(Bookmarks As String, BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Dim _Bookmark() As String
        Dim _Items As New SortedList(Of String, String)
        Dim HasChanged As Boolean = False

        _Items = BookmarksList(BookmarkEntity)
        ' Pipes and semicolons are treated as separators like commas, so "a|b;c" yields three
        ' candidates.
        _Bookmark = Bookmarks.Replace("|", ",").Replace(";", ",").Split(","c)
        For Each Item As String In _Bookmark
            If GUID_Empty(Item) Then Continue For
            Item = FormatGUID_Std(Item)
            If Not _Items.ContainsKey(Item) Then
                _Items.Add(Item, Item)
                HasChanged = True
            End If
        Next

        ' Writes back only when at least one new item was added, avoiding a needless rebuild and
        ' save.
        If HasChanged Then
            BookmarksList(BookmarkEntity) = _Items
        End If
        Return True
    End Function

    ''' <summary>
    ''' Toggles each item: absent items are added and present ones removed, so an item repeated in
    ''' the input cancels itself out. For example, list {A} with input A, B, B ends empty. Entries
    ''' are not checked with GUID_Empty here, and the list is always written back.
    ''' </summary>
    Public Function BookmarksChangeList(Bookmarks As List(Of String), BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Dim _Bookmarklist As SortedList(Of String, String)

        _Bookmarklist = BookmarksList(BookmarkEntity)
        For Each _BookmarkItem As String In Bookmarks
            _BookmarkItem = FormatGUID_Std(_BookmarkItem)
            If Not _Bookmarklist.ContainsKey(_BookmarkItem.Trim) Then
                _Bookmarklist.Add(_BookmarkItem.Trim, _BookmarkItem.Trim)
            Else
                _Bookmarklist.Remove(_BookmarkItem.Trim)
            End If
        Next
        BookmarksList(BookmarkEntity) = _Bookmarklist
        Return True
    End Function

    Public Function BookmarksAddList(Bookmarks As List(Of String), BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Dim _Bookmarklist As SortedList(Of String, String)
        Dim _HasChanges As Boolean = False

        ' Same pattern as BookmarksAddText but for an already split list: empty GUIDs are skipped,
        ' duplicates ignored, and the write-back happens only on a real addition.
        _Bookmarklist = BookmarksList(BookmarkEntity)
        For Each _BookmarkItem As String In Bookmarks
            If GUID_Empty(_BookmarkItem) Then Continue For
            _BookmarkItem = FormatGUID_Std(_BookmarkItem)
            If Not _Bookmarklist.ContainsKey(_BookmarkItem) Then
                _Bookmarklist.Add(_BookmarkItem.Trim, _BookmarkItem)
                _HasChanges = True
            End If
        Next
        If _HasChanges Then
            BookmarksList(BookmarkEntity) = _Bookmarklist
        End If
        Return True
    End Function

    Public Function BookmarkRemove(BookmarkItem As String, BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        BookmarkItem = FormatGUID_Std(BookmarkItem)
        ' Nothing is written when the item is absent, so removing an unknown GUID causes no save.
        If _BookmarksList.ContainsKey(BookmarkItem) Then
            _BookmarksList.Remove(BookmarkItem)
            BookmarksList(BookmarkEntity) = _BookmarksList
        End If

        Return True
    End Function

    Public Function BookmarksClear(BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        ' Writing empty text goes through the indexed setter, so a non-empty list is cleared and
        ' saved at once.
        BookmarksText(BookmarkEntity) = ""

        Return True
    End Function

    ''' <summary>
    ''' Wraps around: from the last key, or from an item not in the list, it returns the first key.
    ''' With keys A, B and C, Next(B) is C, Next(C) is A and Next(X) is A.
    ''' </summary>
    Public Function BookmarkNext(BookmarkItem As String, BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        BookmarkItem = FormatGUID_Std(BookmarkItem)
        If _BookmarksList.ContainsKey(BookmarkItem) Then
            Dim Index As Integer = _BookmarksList.IndexOfKey(BookmarkItem)
            If Index >= _BookmarksList.Count - 1 Then
                Return BookmarkFirst(BookmarkEntity)
            Else
                Return _BookmarksList.Keys(Index + 1)
            End If
        Else
            Return BookmarkFirst(BookmarkEntity)
        End If

    End Function

    ''' <summary>
    ''' Mirror of BookmarkNext: from the first key, or from an unknown item, it returns the last
    ''' key. With keys A, B and C, Prev(B) is A and Prev(A) is C.
    ''' </summary>
    Public Function BookmarkPrev(BookmarkItem As String, BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        BookmarkItem = FormatGUID_Std(BookmarkItem)
        If _BookmarksList.ContainsKey(BookmarkItem) Then
            Dim Index As Integer = _BookmarksList.IndexOfKey(BookmarkItem)
            If Index <= 0 Then
                Return BookmarkLast(BookmarkEntity)
            Else
                Return _BookmarksList.Keys(Index - 1)
            End If
        Else
            Return BookmarkLast(BookmarkEntity)
        End If

    End Function

    Public Function BookmarkFirst(BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        ' Keys(0) throws ArgumentOutOfRangeException on an empty list. BookmarkNext reaches this
        ' path for any item when nothing is bookmarked.
        Return FormatGUID_Std(_BookmarksList.Keys(0))

    End Function

    Public Function BookmarkLast(BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Dim _BookmarksList As SortedList(Of String, String) = BookmarksList(BookmarkEntity)

        ' On an empty list the index is -1 and the lookup throws, which BookmarkPrev reaches for
        ' any item when nothing is bookmarked.
        Return FormatGUID_Std(_BookmarksList.Keys(_BookmarksList.Count - 1))

    End Function

End Class
