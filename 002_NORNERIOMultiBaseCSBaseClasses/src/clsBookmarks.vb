' Keeps per-user bookmark lists for three entity kinds, each saved as one comma-separated string
' in the current user's settings. The text indexer reads and writes those strings and stores the
' settings on every write, and BookmarksList turns a string into a sorted, de-duplicated key list
' and back again. The add, remove and clear operations read the list, change it and write it back
' along that path. The First, Last, Next and Prev lookups walk the sorted keys and wrap around at
' the ends. Errors inside these operations are caught and come back as False or an empty string
' rather than being thrown.
Option Strict On

Imports NORNERIO.MultiBaseCS.Tables


Public Class clsBookmarks

#Region "Variable member"
    Private _App As clsApplication
    Private _UserSettings As clsUserSettings = Nothing

    ''' <summary>
    ''' The settings are built on first use. They are rebuilt whenever the application's current
    ''' user no longer matches the cached ID_User, so after a user switch all reads and writes go to
    ''' the new user's settings.
    ''' </summary>
    Private ReadOnly Property UserSettings() As clsUserSettings
        Get
            If _UserSettings Is Nothing Then
                _UserSettings = New clsUserSettings(_App)
            ElseIf _UserSettings.ID_User <> _App.User.ID_User Then
                _UserSettings = New clsUserSettings(_App)
            End If
            Return _UserSettings
        End Get
    End Property
#End Region

#Region "Eigenschaften"
    ''' <summary>
    ''' Replacing the application does not reset the cached settings. They are rebuilt only when the
    ''' new application's user ID differs from the cached one.
    ''' </summary>
    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            _App = value
        End Set
    End Property
#End Region

#Region "Konstruktor"
    Public Sub New(Application As clsApplication)
        _App = Application
    End Sub

#End Region

#Region "Functions"

    'outdated version ... use access methods at item level
    Default Public Property BookmarksText(ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Get
            ' Any entity other than the three listed reads as an empty string, so a list built
            ' from it is always empty.
            Select Case BookmarkEntity
                Case clsEnums.eBookmarkEntity.Beobachtungen
                    Return UserSettings.Bookmarks
                Case clsEnums.eBookmarkEntity.AddIns
                    Return UserSettings.Bookmarks_AddIns
                Case clsEnums.eBookmarkEntity.OrteUndGebiete
                    Return UserSettings.Bookmarks_Geometrie
                Case Else
                    Return ""
            End Select
        End Get
        Set(ByVal value As String)
            ' Each recognised entity is saved at once through Store. Any other entity is ignored,
            ' so writing to it changes nothing.
            Select Case BookmarkEntity
                Case clsEnums.eBookmarkEntity.Beobachtungen
                    UserSettings.Bookmarks = value
                    UserSettings.Store()
                Case clsEnums.eBookmarkEntity.AddIns
                    UserSettings.Bookmarks_AddIns = value
                    UserSettings.Store()
                Case clsEnums.eBookmarkEntity.OrteUndGebiete
                    UserSettings.Bookmarks_Geometrie = value
                    UserSettings.Store()
            End Select
        End Set
    End Property

    Public Property BookmarksList(ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As SortedList(Of String, String)
        Get
            ' Keys come back in the sorted list's default string order, not numeric order; for
            ' example, "100" sorts before "20".
            Dim tmp As SortedList(Of String, String) = New SortedList(Of String, String)
            Try
                'momentan 1 bookmark pro Datensatznummer
                Dim values() As String
                Dim value As String
                Dim s As String = Me.BookmarksText(BookmarkEntity)
                values = s.Split(New Char() {","c})
                For Each value In values
                    ' Blank pieces, such as those from an empty string or from ",,", are skipped.
                    If value.Trim = "" Then Continue For
                    ' A repeated entry is kept only once, so the entries after it are still read.
                    If Not tmp.ContainsKey(value) Then tmp.Add(value, value)
                Next
            Catch ex As Exception

            End Try

            Return tmp
        End Get
        Set(ByVal value As SortedList(Of String, String))
            Dim result As System.Text.StringBuilder = New System.Text.StringBuilder
            Try
                Dim key As String

                For Each key In value.Keys
                    ' A blank key is never written, so a blank entry picked up by the add methods
                    ' disappears at this point. The first non-blank key is written without a
                    ' leading comma, and each later key is prefixed by one.
                    If key.Trim = "" Then
                        Continue For
                    ElseIf result.ToString.Trim = "" Then
                        ' Quotes around braces are stripped, so a key '{A}' is saved as {A}.
                        result.Append(key.Replace("'{", "{").Replace("}'", "}"))
                    Else
                        result.Append("," & key.Replace("'{", "{").Replace("}'", "}"))
                    End If

                Next
                ' Writing through the indexer saves the settings straight away for the three known
                ' entities.
                BookmarksText(BookmarkEntity) = result.ToString

            Catch ex As Exception
                Throw
            End Try

        End Set
    End Property

    Public Function AddBookmark(ByVal BookmarkItem As String, ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)

            ' The trimmed item is used as the key. If it is already present, nothing is written
            ' and the call still returns True.
            If Not tmp.ContainsKey(BookmarkItem.Trim) Then
                tmp.Add(BookmarkItem.Trim, BookmarkItem.Trim)
                Me.BookmarksList(BookmarkEntity) = tmp
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AddBookmarksText(ByVal Bookmarks As String, ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Try
            Dim values As String()
            Dim value As String
            Dim bolTmp As Boolean = False
            Dim tmp As SortedList(Of String, String) = Me.BookmarksList(BookmarkEntity)
            ' The characters |, ; and , all act as separators, so "a|b;c" yields a, b and c. Empty
            ' pieces may be added to the temporary list, but the setter drops them when it writes.
            values = Bookmarks.Replace("|", ",").Replace(";", ",").Split(New Char() {","c})
            For Each value In values
                If Not tmp.ContainsKey(value.Trim) Then
                    tmp.Add(value.Trim, value.Trim)
                    bolTmp = True
                End If
            Next
            ' The list is written back only when at least one new key was added, which avoids a
            ' needless Store.
            If bolTmp = True Then Me.BookmarksList(BookmarkEntity) = tmp
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AddBookmarksList(ByVal Bookmarks As List(Of String), ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Try
            Dim value As String
            Dim bolTmp As Boolean = False
            Dim tmp As SortedList(Of String, String) = Me.BookmarksList(BookmarkEntity)
            ' A null item throws on Trim before the write-back, so the call returns False and
            ' nothing is stored.
            For Each value In Bookmarks
                If Not tmp.ContainsKey(value.Trim) Then
                    tmp.Add(value.Trim, value.Trim)
                    bolTmp = True
                End If
            Next
            If bolTmp = True Then Me.BookmarksList(BookmarkEntity) = tmp
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function RemoveBookmark(ByVal BookmarkItem As String, ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)

            ' Removing an item that is not present still returns True.
            If tmp.ContainsKey(BookmarkItem.Trim) Then
                tmp.Remove(BookmarkItem.Trim)
                Me.BookmarksList(BookmarkEntity) = tmp
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ClearBookmarks(ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As Boolean
        Try
            ' For an entity outside the three known ones, the setter does nothing, yet the call
            ' still reports True.
            Me.BookmarksText(BookmarkEntity) = ""
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function NextBookmark(ByVal BookmarkItem As String, ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)

            If tmp.ContainsKey(BookmarkItem.Trim) Then
                Dim value As Integer = tmp.IndexOfKey(BookmarkItem.Trim)
                ' With the keys 10, 20 and 30, Next("20") returns "30", while Next("30") is at
                ' index 2, which equals Count - 1, so it wraps around to "10".
                If value >= tmp.Count - 1 Then
                    Return Me.FirstBookmark(BookmarkEntity)
                Else
                    Return tmp.Keys(value + 1)
                End If
            Else
                ' An item that is not bookmarked starts the walk at the first key.
                Return Me.FirstBookmark(BookmarkEntity)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function PrevBookmark(ByVal BookmarkItem As String, ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)

            If tmp.ContainsKey(BookmarkItem.Trim) Then
                Dim value As Integer = tmp.IndexOfKey(BookmarkItem.Trim)
                ' At index 0 the walk wraps around to the last key; for example, Prev("10") over
                ' 10, 20 and 30 returns "30".
                If value <= 0 Then
                    Return Me.LastBookmark(BookmarkEntity)
                Else
                    Return tmp.Keys(value - 1)
                End If
            Else
                ' An unknown item returns the first key, not the last, just as in NextBookmark.
                Return Me.FirstBookmark(BookmarkEntity)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function FirstBookmark(ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)
            ' On an empty list Keys(0) throws, and the handler below turns that into "".
            Return tmp.Keys(0)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function LastBookmark(ByVal BookmarkEntity As clsEnums.eBookmarkEntity) As String
        Try
            Dim tmp As SortedList(Of String, String)
            tmp = Me.BookmarksList(BookmarkEntity)
            ' On an empty list the index is -1, which throws, and the handler below turns that
            ' into "".
            Return tmp.Keys(tmp.Count - 1)
        Catch ex As Exception
            Return ""
        End Try
    End Function


#End Region

End Class
