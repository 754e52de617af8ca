' Item type that ImageComboBox draws: it carries display text, an index into the combo's ImageList
' and an arbitrary Tag. The four constructors differ only in how many of these they set. ToString
' returns the text, so the combo still shows it where the item is drawn as plain text.
Option Strict On
Public Class ImageComboBoxItem
    Public Sub New()

        _Text = ""
        _Tag = Nothing
        'Constructor
        _Text = ""
        _Tag = Nothing
    End Sub
    ''' <summary>
    ''' This constructor and the parameterless one leave _imageIndex at 0, so ImageComboBox draws
    ''' the first image for such items; pass -1 to get text only.
    ''' </summary>
    Public Sub New(ByVal Text As String)

        _Text = ""
        _Tag = Nothing
        'Constructor
        _Text = Text
        _Tag = Nothing
    End Sub
    Public Sub New(ByVal Text As String, ByVal imageIndex As Integer)

        _Text = ""
        _Tag = Nothing
        'Constructor
        _Text = Text
        _imageIndex = imageIndex
        _Tag = Nothing
    End Sub
    Public Sub New(ByVal text As String, ByVal imageIndex As Integer, ByVal Tag As Object)

        _Text = ""
        _Tag = Nothing
        'Constructor
        _Text = text
        _imageIndex = imageIndex
        _Tag = Tag
    End Sub
    Private _Text As String = ""
    Private _Tag As Object = Nothing

    Private _imageIndex As Integer

    Shadows Property Tag() As Object
        Get
            Return _Tag
        End Get
        Set(ByVal Value As Object)
            _Tag = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal Value As String)
            _Text = Value
        End Set
    End Property
    ''' <summary>
    ''' A value of -1 means no image: ImageComboBox then draws text only, and for any negative value
    ''' it leaves the selection picture unchanged.
    ''' </summary>
    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal Value As Integer)
            _imageIndex = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        ToString = _Text
    End Function
End Class
