' Stores four Integer slots, B0 through B3, each exposed through a plain read/write property over
' its own private field.
Namespace Components
''' <summary>
''' Four independent Integer values. No range is enforced, so values outside 0 to 255 are stored as
''' given.
''' </summary>
Public Class Word
    Private _B0 As Integer
    Private _B1 As Integer
    Private _B2 As Integer
    Private _B3 As Integer
    ''' <summary>
    ''' Sets nothing, so every slot starts at Integer's default of 0 until a setter runs.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Each setter stores its value unchanged and touches no other slot, so the slots can be set in
    ''' any order.
    ''' </summary>
    Public Property B0() As Integer
        Get
            Return _B0
        End Get
        Set(ByVal value As Integer)
            _B0 = value
        End Set
    End Property
    Public Property B1() As Integer
        Get
            Return _B1
        End Get
        Set(ByVal value As Integer)
            _B1 = value
        End Set
    End Property
    Public Property B2() As Integer
        Get
            Return _B2
        End Get
        Set(ByVal value As Integer)
            _B2 = value
        End Set
    End Property
    Public Property B3() As Integer
        Get
            Return _B3
        End Get
        Set(ByVal value As Integer)
            _B3 = value
        End Set
    End Property
End Class
End Namespace
