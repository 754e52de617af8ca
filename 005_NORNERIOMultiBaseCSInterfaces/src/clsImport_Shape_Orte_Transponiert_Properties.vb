''' <summary>
''' Holds species, add-in and observer identifiers plus a year range for a transposed shape import
''' of places, each kept in a private backing field behind its property.
''' </summary>
Public Class clsImport_Shape_Orte_Transponiert_Properties
    ''' <summary>
    ''' The identifiers and years start at 0 and the observer GUID at an empty string.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _ID_AddIn As Integer = 0
    Private _GUID_Beobachter As String = ""
    Private _JahrBis As Integer = 0
    Private _JahrVon As Integer = 0
    Public Property JahrBis As Integer
        Get
            Return _JahrBis
        End Get
        Set(value As Integer)
            _JahrBis = value
        End Set
    End Property
    Public Property JahrVon As Integer
        Get
            Return _JahrVon
        End Get
        Set(value As Integer)
            _JahrVon = value
        End Set
    End Property
    Public Property ID_AddIn As Integer
        Get
            Return _ID_AddIn
        End Get
        Set(value As Integer)
            _ID_AddIn = value
        End Set
    End Property
    Public Property ID_Art As Integer
        Get
            Return _ID_Art
        End Get
        Set(value As Integer)
            _ID_Art = value
        End Set
    End Property
    Public Property GUID_Beobachter As String
        Get
            Return _GUID_Beobachter
        End Get
        Set(value As String)
            ' The GUID is stored without leading or trailing white space, so " abc " is kept as
            ' "abc"; assigning Nothing throws, because Trim is called on the value.
            _GUID_Beobachter = value.Trim
        End Set
    End Property
End Class
