' Stand-in for GMap.NET (core types), written from this repository's callers.
Namespace GMap.NET

    ''' <summary>One shared instance per type for the whole process.</summary>
    Public NotInheritable Class Singleton(Of T As {Class, New})
        Private Shared ReadOnly _instance As New T()
        Public Shared ReadOnly Property Instance As T
            Get
                Return _instance
            End Get
        End Property
    End Class

    ''' <summary>A tile as the cache hands it out: its encoded bytes.</summary>
    Public Class PureImage
        Implements IDisposable
        Public Property Data As Global.System.IO.MemoryStream
        Public Overridable Sub Dispose() Implements IDisposable.Dispose
            If Data IsNot Nothing Then Data.Dispose()
            Data = Nothing
        End Sub
    End Class

End Namespace
