''' <summary>
''' This class can hold a list of data to undo...
''' The UnDo-Data is independent from the type of the UnDo-Action
''' UnDoObject contains the Object of the UnDoValue 
''' UnDoTag is a General-purpose Object
''' UnDoKey can be used to categorize different UnDoTypes
''' </summary>
Public Class clsUnDo

    ''' <summary>
    ''' Occurs when a UnDo-Item is added
    ''' </summary>
    Public Event UndoAdded()
    ''' <summary>
    ''' Occurs when a UnDo-Item is removed
    ''' </summary>
    Public Event UndoRemoved()
    ''' <summary>
    ''' Occurs when all UnDo-Items are removed
    ''' </summary>
    Public Event UndoCleared()

    ''' <summary>
    ''' A value type: the list stores copies, so an item cannot be changed in place through the
    ''' list.
    ''' </summary>
    Private Structure UnDoItem
        Dim UnDoObject As Object
        Dim UnDoValue As Object
        Dim UnDoTag As Object
        Dim UnDoKey As String
    End Structure

    ''' <summary>
    ''' List containing the UnDo-Items
    ''' </summary>
    Private _UnDoList As New List(Of UnDoItem)
    Private _UnDoInProgress As Boolean

    ''' <summary>
    ''' Setting to true blocks all Add-UnDo-Functions so that no UnDo data is collected while UnDo-Actions are beeing performed
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    Public Property UnDoInProgress() As Boolean
        Get
            Return _UnDoInProgress
        End Get
        Set(ByVal value As Boolean)
            ' Setting it raises no event and does not touch the list.
            _UnDoInProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a Entry to the UnDo-List
    ''' When UnDoInProgress = True the add-method will have no effect
    ''' </summary>
    ''' <param name="UnDoKey">String to categorize the UnDo-Entry</param>
    ''' <param name="UnDoObject">Reference to a object to be treated</param>
    ''' <param name="UnDoTag">Reference to any additional data</param>
    ''' <param name="UnDoValue">The Value</param>
    ''' <returns>Boolean indicating result of add-operation</returns>
    Public Function AddItem(ByVal UnDoKey As String, ByVal UnDoObject As Object, ByVal UnDoValue As Object, ByVal UnDoTag As Object) As Boolean
        Dim aUnDoItem As UnDoItem = Nothing

        Try
            'Exit function if Undo in progress
            If Me._UnDoInProgress Then Return False

            aUnDoItem.UnDoObject = UnDoObject
            aUnDoItem.UnDoValue = UnDoValue
            aUnDoItem.UnDoTag = UnDoTag
            aUnDoItem.UnDoKey = UnDoKey

            ' Appended at the end, so the newest item is always last; GetAndRemoveUnDoItem
            ' relies on this order.
            Me._UnDoList.Add(aUnDoItem)

            'Raise UndoAddedEvent
            RaiseEvent UndoAdded()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes all UnDo objects matching UndoKey from the UndoList
    ''' </summary>
    ''' <param name="UnDoKey">Removes all Items with UnDoKey when given</param>
    ''' <returns>Boolean indicating result of clear-operation</returns>
    Public Function ClearItems(Optional ByVal UnDoKey As String = "") As Boolean
        Try
            ' An empty or blank key clears everything. A key of Nothing makes Trim throw, and
            ' the method returns False.
            If UnDoKey.Trim = "" Then
                Me._UnDoList.Clear()
            Else
                ' Walking backwards keeps the indexes of unchecked items valid after RemoveAt.
                ' Example: with matches at 0 and 2, index 2 goes first and index 0 is still 0.
                For aIndex As Integer = Me._UnDoList.Count - 1 To 0 Step -1
                    If Me._UnDoList(aIndex).UnDoKey = UnDoKey Then Me._UnDoList.RemoveAt(aIndex)
                Next
            End If

            ' Raised even when no item matched.
            RaiseEvent UndoCleared()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes all UnDo-Entries matching UnDoKey and UnDoObject from the UnDo-List
    ''' </summary>
    ''' <param name="UnDoKey">String to categorize the UnDo-Entry</param>
    ''' <param name="UnDoObject">Reference to a object to be treated</param>
    ''' <returns>Boolean indicating result of remove-operation</returns>
    Public Function RemoveItems(ByVal UnDoKey As String, ByVal UnDoObject As Object) As Boolean
        Try
            ' As in ClearItems, a blank key empties the whole list, but here UndoRemoved is
            ' raised, not UndoCleared.
            If UnDoKey.Trim = "" Then
                Me._UnDoList.Clear()
            Else
                For aIndex As Integer = Me._UnDoList.Count - 1 To 0 Step -1
                    If Me._UnDoList(aIndex).UnDoKey = UnDoKey And Object.Equals(Me._UnDoList(aIndex).UnDoObject, UnDoObject) Then Me._UnDoList.RemoveAt(aIndex)
                Next
            End If

            RaiseEvent UndoRemoved()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the Last UnDoValue matching UnDoKey from the UnDo List
    ''' Optionally the Object matching the UnDo-Value and the UndoTag is returned in the
    ''' parameters UnDoObject and UnDoTag
    ''' </summary>
    ''' <param name="UnDoKey">String to categorize the UnDo-Entry</param>
    ''' <param name="UnDoObject">Reference to a object to be treated</param>
    ''' <param name="UnDoTag">Reference to any additional data</param>
    ''' <returns>The UnDoValue or Nothing</returns>
    Public Function GetAndRemoveUnDoItem(ByVal UnDoKey As String, Optional ByRef UnDoObject As Object = Nothing, Optional ByRef UnDoTag As Object = Nothing) As Object
        Dim aReturnValue As Object

        Try
            If Me._UnDoList.Count = 0 Then Return Nothing

            'Loop UnDoList to find the last object that should be undone
            For aIndex As Integer = Me._UnDoList.Count - 1 To 0 Step -1
                If Me._UnDoList(aIndex).UnDoKey = UnDoKey Then
                    aReturnValue = Me._UnDoList(aIndex).UnDoValue
                    UnDoTag = Me._UnDoList(aIndex).UnDoTag
                    ' UnDoObject and UnDoTag are only written when a match is found; otherwise
                    ' they keep the caller's values.
                    UnDoObject = Me._UnDoList(aIndex).UnDoObject

                    Me._UnDoList.RemoveAt(aIndex)

                    RaiseEvent UndoRemoved()

                    Return aReturnValue
                End If
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Default property: undo("key") gives the number of items with that key, 0 when there are
    ''' none. It has no As clause, so it returns Object.
    ''' </summary>
    Default Public ReadOnly Property Count(ByVal UnDoKey As String)
        Get
            Dim aVal As Integer = 0

            For Each aItem As UnDoItem In Me._UnDoList
                If aItem.UnDoKey = UnDoKey Then
                    aVal += 1
                End If
            Next

            Return aVal
        End Get
    End Property
End Class
