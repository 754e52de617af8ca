''' <summary>
''' Describes one media item of an observation, with a type, an id, a file name, a path, metadata,
''' and a combined url.
''' </summary>
Public Class clsREST_Ornitho_Beobachtung_Media

    Public Sub New()
        type = ""
        filename = ""
        path = ""
        metadata = ""
    End Sub

    Property type As String

    Property id As Integer
    Property filename As String
    Property path As String

    Property metadata As String

    ''' <summary>
    ''' Adds a slash only when path lacks one, so "a/" and "a" both give "a/b.jpg" for "b.jpg".
    ''' </summary>
    ReadOnly Property url As String
        Get
            If path.EndsWith("/") Then
                Return path & filename
            Else
                Return path & "/" & filename
            End If
        End Get
    End Property


End Class
