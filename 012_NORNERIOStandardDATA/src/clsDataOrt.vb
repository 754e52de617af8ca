''' <summary>
''' Holds one place record as plain values: an integer ID, a Landkreis, a Name, X and Y coordinates,
''' a Bundesland number and a PROJ4 text. The constructor takes every value at once and stores each
''' one through its property. Each property only reads or writes its backing field, with no checks.
''' </summary>
Public Class clsDataOrt
    Private _ID As Integer
    Private _Landkreis As String
    Private _Name As String
    ''' <summary>
    ''' clsDataOrte.AddOrt writes X to the Rechtswert column and Y to the Hochwert column, and
    ''' AddOrte fills them from the OrtRW and OrtHW attributes.
    ''' </summary>
    Private _X As Double
    Private _Y As Double
    Private _Bundesland As Integer
    Private _PROJ4 As String

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Public Property Landkreis() As String
        Get
            Return _Landkreis
        End Get
        Set(ByVal value As String)
            _Landkreis = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    Public Property X() As Double
        Get
            Return _X
        End Get
        Set(ByVal value As Double)
            _X = value
        End Set
    End Property
    Public Property Y() As Double
        Get
            Return _Y
        End Get
        Set(ByVal value As Double)
            _Y = value
        End Set
    End Property
    Public Property Bundesland() As Integer
        Get
            Return _Bundesland
        End Get
        Set(ByVal value As Integer)
            _Bundesland = value
        End Set
    End Property
    Public Property PROJ4() As String
        Get
            Return _PROJ4
        End Get
        Set(ByVal value As String)
            _PROJ4 = value
        End Set
    End Property
    
    ''' <summary>
    ''' Any value is accepted, including Nothing for the strings, because no check is made before
    ''' storing.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, _
                   ByVal Landkreis As String, _
                   ByVal Name As String, _
                   ByVal X As Double, _
                   ByVal Y As Double, _
                   ByVal Bundesland As Integer, _
                   ByVal PROJ4 As String)
        Me.ID = ID
        Me.Landkreis = Landkreis
        Me.Name = Name
        Me.X = X
        Me.Y = Y
        Me.Bundesland = Bundesland
        Me.PROJ4 = PROJ4

    End Sub

End Class
