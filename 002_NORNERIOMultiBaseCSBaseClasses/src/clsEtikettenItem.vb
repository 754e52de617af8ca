' Carries the content of one label entry: a quantity, five text lines and a GUID_Item that each
' constructor fills with a newly generated GUID. The line setters pass values through NZ, so
' assigning Nothing stores an empty string.
Option Explicit On
Imports NORNERIO.Standard.Components

Public Class clsEtikettenItem

    Private _Zeile1 As String = ""

    Public Property GUID_Item As String = ""
    ''' <summary>
    ''' The initializer gives 1, but both constructors overwrite this value afterwards.
    ''' </summary>
    Public Property Anzahl As Integer = 1
    Public Property Zeile1 As String
        Get
            Return _Zeile1
        End Get
        Set(value As String)
            _Zeile1 = CStr(clsGlobalFunctions.NZ(value, ""))
        End Set
    End Property
    Private _Zeile2 As String = ""
    Public Property Zeile2 As String
        Get
            Return _Zeile2
        End Get
        Set(value As String)
            _Zeile2 = CStr(clsGlobalFunctions.NZ(value, ""))
        End Set
    End Property

    Private _Zeile3 As String = ""
    Public Property Zeile3 As String
        Get
            Return _Zeile3
        End Get
        Set(value As String)
            _Zeile3 = CStr(clsGlobalFunctions.NZ(value, ""))
        End Set
    End Property

    Private _Zeile4 As String = ""
    Public Property Zeile4 As String
        Get
            Return _Zeile4
        End Get
        Set(value As String)
            _Zeile4 = CStr(clsGlobalFunctions.NZ(value, ""))
        End Set
    End Property

    Private _Zeile5 As String = ""
    Public Property Zeile5 As String
        Get
            Return _Zeile5
        End Get
        Set(value As String)
            _Zeile5 = CStr(clsGlobalFunctions.NZ(value, ""))
        End Set
    End Property
    Public Sub New()
        Me.GUID_Item = System.Guid.NewGuid.ToString
        _Zeile1 = ""
        _Zeile2 = ""
        _Zeile3 = ""
        _Zeile4 = ""
        _Zeile5 = ""
        ' Runs after the property initializer, so an instance made with New() starts with Anzahl
        ' 0, not 1.
        Anzahl = 0
    End Sub

    ''' <summary>
    ''' The lines are written to the fields directly, bypassing the setters, so a Nothing argument
    ''' is kept as Nothing instead of becoming an empty string.
    ''' </summary>
    Public Sub New(Anzahl As Integer, Zeile1 As String, Zeile2 As String, Zeile3 As String, Zeile4 As String, Zeile5 As String)
        _Zeile1 = Zeile1
        _Zeile2 = Zeile2
        _Zeile3 = Zeile3
        _Zeile4 = Zeile4
        _Zeile5 = Zeile5
        Me.Anzahl = Anzahl
        Me.GUID_Item = System.Guid.NewGuid.ToString
    End Sub
End Class
