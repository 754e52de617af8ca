''' <summary>
''' One map layer with an optional image and a visibility flag that starts as True; the key and
''' caption are stored trimmed.
''' </summary>
Public Class clsMapLayer
    Private _Key As String = ""
    Private _Caption As String = ""

    Public Property Image As Drawing.Image = Nothing
    Public Property IsVisible As Boolean = True
    ''' <summary>True for a WMS overlay layer (the web map's data layers).</summary>
    Public Property IsWMS As Boolean

    Public Property Caption As String
        Get
            Return _Caption
        End Get
        Set(value As String)
            _Caption = value.Trim
        End Set
    End Property
    Public Property Key As String
        Get
            Return _Key
        End Get
        Set(value As String)
            ' clsMapLayers also trims and lowercases both sides when it matches keys, so padding
            ' and case never tell layers apart.
            _Key = value.Trim
        End Set
    End Property

End Class
