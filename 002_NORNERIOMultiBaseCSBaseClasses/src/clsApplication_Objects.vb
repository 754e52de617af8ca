''' <summary>
''' Keeps at most one object per eObjects slot in a private dictionary, so parts of the application
''' can share instances such as the map or search objects. A slot holding Nothing counts as absent
''' for Exists and GetObject.
''' </summary>
Public Class clsApplication_Objects
    Public Enum eObjects
        SearchArt = 1
        SearchFile = 2
        SearchOrt = 3
        Map = 4
        SearchRegion = 5

    End Enum
    Private _Objects As New Dictionary(Of eObjects, Object)
    Public Sub AddObject(Key As eObjects, oObject As Object)

        ' Removing first avoids the duplicate-key exception from Add, so the last object added for
        ' a key wins.
        If _Objects.ContainsKey(Key) Then
            _Objects.Remove(Key)
        End If

        _Objects.Add(Key, oObject)
    End Sub
    Public Sub RemoveObject(Key As eObjects)

        If _Objects.ContainsKey(Key) Then
            _Objects.Remove(Key)
        End If

    End Sub

    Public Function Exists(Key As eObjects) As Boolean

        If _Objects.ContainsKey(Key) = False Then Return False
        If _Objects(Key) Is Nothing Then Return False

        Return True

    End Function
    Public Function GetObject(Key As eObjects) As Object
        If Exists(Key) = False Then Return Nothing

        Return _Objects(Key)

    End Function

    Public Sub Clear()


        ' The keys are copied first because removing entries while enumerating the dictionary's
        ' own key collection would throw.
        Dim lstKeys As New List(Of eObjects)

        For Each Key In _Objects.Keys
            lstKeys.Add(Key)
        Next

        For Each Key In lstKeys
            If _Objects(Key) Is Nothing = False Then
                _Objects(Key) = Nothing
                _Objects.Remove(Key)
            End If
        Next


    End Sub
End Class
