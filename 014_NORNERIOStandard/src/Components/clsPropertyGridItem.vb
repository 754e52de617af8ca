' Holds one named, categorized entry with its value, declared type, read-only and visible flags
' and an optional description. The constructor fills every field at once, and each property can
' change its field later; the three string setters trim, while Type, the flags and Value are
' stored as given.
Namespace Components

    ''' <summary>
    ''' One entry for the property grid. Its Value is the live value that the grid reads and writes.
    ''' </summary>
    Public Class clsPropertyGridItem
        Private _Name As String = String.Empty
        Private _ReadOnly As Boolean = False
        Private _Visible As Boolean = True
        Private _Value As Object = Nothing
        Private _Kategorie As String = ""
        ''' <summary>
        ''' Has no initializer, so its only value is whatever the constructor receives, which may be
        ''' Nothing.
        ''' </summary>
        Private _Type As System.Type
        Private _Description As String = ""

        ''' <summary>
        ''' The constructor stores arguments untrimmed, unlike the setters. A name given here with
        ''' spaces keeps them, which matters for exact-match Remove.
        ''' </summary>
        Public Sub New(ByVal Kategorie As String, ByVal Name As String, ByVal Value As Object, ByVal Type As System.Type, ByVal IsReadOnly As Boolean, IsVisible As Boolean, Optional Description As String = "")
            _Name = Name
            _Value = Value
            _Type = Type
            _ReadOnly = IsReadOnly
            _Visible = IsVisible
            _Kategorie = Kategorie
            _Description = Description
        End Sub

        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal value As String)
                ' Calling Trim means assigning Nothing raises a NullReferenceException, though the
                ' constructor accepts Nothing here.
                _Description = value.Trim
            End Set
        End Property

        Public Property Kategorie() As String
            Get
                Return _Kategorie
            End Get
            Set(ByVal value As String)
                _Kategorie = value.Trim
            End Set
        End Property

        Public Property Type() As Type
            Get
                Return _Type
            End Get
            Set(ByVal value As Type)
                ' Changing Type leaves the current Value untouched; nothing converts or checks it.
                _Type = value
            End Set
        End Property

        Public Property IsReadOnly() As Boolean
            Get
                Return _ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _ReadOnly = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                ' Trimming turns " Speed " into "Speed", so a name set here can differ from the
                ' same text passed to the constructor.
                _Name = value.Trim
            End Set
        End Property

        Public Property IsVisible() As Boolean
            Get
                Return _Visible
            End Get
            Set(ByVal value As Boolean)
                _Visible = value
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return _Value
            End Get
            Set(ByVal value As Object)
                ' Any object is accepted, with no check that it matches Type or that IsReadOnly is
                ' False.
                _Value = value
            End Set
        End Property

    End Class


End Namespace
