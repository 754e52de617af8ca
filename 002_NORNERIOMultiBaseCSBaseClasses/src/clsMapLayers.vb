''' <summary>
''' Keeps map layers in gapless positions 0 to Count-1, with the newest layer at position 0. A layer
''' is found by position or by key, and keys are compared trimmed and lowercased; adding a layer
''' moves the existing ones back, and removing one renumbers the rest.
''' </summary>
Public Class clsMapLayers
    Private _Layers As New SortedList(Of Integer, clsMapLayer)


    Default Public ReadOnly Property Layer(ByVal Key As String) As clsMapLayer
        Get
            For Each x In _Layers.Keys
                If _Layers(x).Key.Trim.ToLower = Key.Trim.ToLower Then Return _Layers(x)
            Next
            Return Nothing
        End Get

    End Property

    ''' <summary>
    ''' A position that is out of range gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Layer(ByVal PositionIndex As Integer) As clsMapLayer
        Get
            If _Layers.ContainsKey(PositionIndex) = False Then Return Nothing
            Return _Layers(PositionIndex)
        End Get

    End Property
    Public ReadOnly Property PositionIndex(ByVal Key As String) As Integer
        Get
            For Each x In _Layers.Keys
                If _Layers(x).Key.Trim.ToLower = Key.Trim.ToLower Then Return x
            Next
            Return -1
        End Get

    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return _Layers.Count

        End Get

    End Property
    Public Sub Clear()
        _Layers.Clear()

    End Sub
    Public Sub ClearLayer(ByVal Key As String)
        For Each x In _Layers.Keys
            If _Layers(x).Key.Trim.ToLower = Key.Trim.ToLower Then
                _Layers.Remove(x)
                ' The loop must end right after Remove, because the Keys enumeration cannot go on
                ' once the list has changed.
                Exit For
            End If
        Next
        RefreshLayers()

    End Sub
    ''' <summary>
    ''' Renumbers in the existing order: after position 1 is removed from keys 0,1,2, keys 0,2
    ''' become 0,1.
    ''' </summary>
    Private Sub RefreshLayers()
        Dim Layers As New SortedList(Of Integer, clsMapLayer)
        Dim c = 0
        For Each x In _Layers.Keys
            Layers.Add(c, _Layers(x))
            c = c + 1
        Next
        _Layers = Layers
    End Sub
    Public Function AddLayer(ByVal Key As String, ByVal Caption As String) As Boolean
        Dim Layer As clsMapLayer = Nothing
        ' A duplicate key, ignoring case and padding, leaves the list unchanged and returns False.
        If Me.Layer(Key) IsNot Nothing Then Return False
        Layer = New clsMapLayer
        With Layer
            .Key = Key
            .Caption = Caption
        End With
        Dim Layers As New SortedList(Of Integer, clsMapLayer)
        Dim c = 1
        For Each x In _Layers.Keys
            Layers.Add(c, _Layers(x))
            c = c + 1
        Next
        ' With A at 0 and B at 1, adding C gives C 0, A 1, B 2.
        Layers.Add(0, Layer)
        _Layers = Layers

        RefreshLayers()
        Return True

    End Function


End Class
