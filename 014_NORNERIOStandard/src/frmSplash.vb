Imports System.Windows.Forms

Public Class frmSplash

#Region "Properties"
    Public Property ProgressMin() As Int32
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal value As Int32)
            ProgressBar.Minimum = value
        End Set
    End Property

    Public Property ProgressMax() As Int32
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal value As Int32)
            ProgressBar.Maximum = value
        End Set
    End Property

    Public Property ProgressStep() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
    End Property

    ''' <summary>
    ''' ProgressBar.Value must lie between Minimum and Maximum, or the bar raises an exception. Set
    ''' ProgressMin and ProgressMax before assigning a value.
    ''' </summary>
    Public Property ProgressValue() As Integer
        Get
            Return ProgressBar.Value
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Value = value
        End Set
    End Property

    Public Property ProgressVisible() As Boolean
        Get
            Return ProgressBar.Visible
        End Get
        Set(ByVal value As Boolean)
            ProgressBar.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Adds ProgressStep to the current value and stops at ProgressMax. For example, with Min 0,
    ''' Max 10 and Step 3, repeated calls give 3, 6, 9 and then 10.
    ''' </summary>
    Public Sub ProgressPerformStep()
        ProgressBar.PerformStep()
    End Sub

    ''' <summary>
    ''' The picture is drawn as the form's background, so the getter returns whatever
    ''' BackgroundImage currently holds.
    ''' </summary>
    Public Overloads Property Image() As Image
        Get
            Return Me.BackgroundImage
        End Get
        Set(ByVal value As Image)
            ' The setter needs a real image, because its Width and Height are read right after it
            ' is assigned.
            Me.BackgroundImage = value
            Dim s As Size
            s.Width = value.Width
            s.Height = value.Height
            ' The window takes the picture's pixel size so the background fills it exactly. For
            ' example, a 400x300 image gives a 400x300 form.
            Me.Size = s
        End Set
    End Property

    Public Property InfoApplikation() As String
        Get
            Return lblApplikation.Text
        End Get
        Set(ByVal value As String)
            ' Surrounding whitespace is trimmed, so the getter returns the trimmed text rather
            ' than the value passed in. Refresh repaints the label at once, so new text appears
            ' even while startup work keeps the message loop busy. The value must not be Nothing,
            ' since Trim is called on it.
            lblApplikation.Text = value.Trim
            lblApplikation.Refresh()
        End Set
    End Property

    Public Property InfoVersion() As String
        Get
            Return lblVersion.Text
        End Get
        Set(ByVal value As String)
            ' Same trim-and-repaint pattern as the application label, applied to the version text.
            lblVersion.Text = value.Trim
            lblVersion.Refresh()
        End Set
    End Property

    Public Property InfoDetails() As String
        Get
            Return lblDetails.Text
        End Get
        Set(ByVal value As String)
            lblDetails.Text = value.Trim
            lblDetails.Refresh()
        End Set
    End Property

    Public Property InfoCopyright() As String
        Get
            Return lblCopyright.Text
        End Get
        Set(ByVal value As String)
            lblCopyright.Text = value.Trim
            lblCopyright.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' The position properties replace the coordinates set in the constructor. They only take
    ''' effect when assigned after the form has been created.
    ''' </summary>
    Public Property PositionInfoApplikation() As Point
        Get
            Return lblApplikation.Location
        End Get
        Set(ByVal value As Point)
            lblApplikation.Location = value
        End Set
    End Property

    Public Property PositionInfoVersion() As Point
        Get
            Return lblVersion.Location
        End Get
        Set(ByVal value As Point)
            lblVersion.Location = value
        End Set
    End Property

    Public Property PositionInfoDetails() As Point
        Get
            Return lblDetails.Location
        End Get
        Set(ByVal value As Point)
            lblDetails.Location = value
        End Set
    End Property

    Public Property PositionInfoCopyright() As Point
        Get
            Return lblCopyright.Location
        End Get
        Set(ByVal value As Point)
            lblCopyright.Location = value
        End Set
    End Property

    ''' <summary>
    ''' Colour, font and alignment setters change the label directly without calling Refresh, so
    ''' they appear on the next normal repaint.
    ''' </summary>
    Public Property FontColorApplikation() As Color
        Get
            Return lblApplikation.ForeColor
        End Get
        Set(ByVal value As Color)
            lblApplikation.ForeColor = value
        End Set
    End Property


    Public Property FontColorVersion() As Color
        Get
            Return lblVersion.ForeColor
        End Get
        Set(ByVal value As Color)
            lblVersion.ForeColor = value
        End Set
    End Property


    Public Property FontColorCopyright() As Color
        Get
            Return lblCopyright.ForeColor
        End Get
        Set(ByVal value As Color)
            lblCopyright.ForeColor = value
        End Set
    End Property


    Public Property FontColorDetails() As Color
        Get
            Return lblDetails.ForeColor
        End Get
        Set(ByVal value As Color)
            lblDetails.ForeColor = value
        End Set
    End Property


    Public Property FontInfoApplikation() As Font
        Get
            Return lblApplikation.Font
        End Get
        Set(ByVal value As Font)
            lblApplikation.Font = value
        End Set
    End Property

    Public Property FontInfoVersion() As Font
        Get
            Return lblVersion.Font
        End Get
        Set(ByVal value As Font)
            lblVersion.Font = value
        End Set
    End Property

    Public Property FontInfoDetails() As Font
        Get
            Return lblDetails.Font
        End Get
        Set(ByVal value As Font)
            lblDetails.Font = value
        End Set
    End Property


    Public Property FontInfoCopyright() As Font
        Get
            Return lblCopyright.Font
        End Get
        Set(ByVal value As Font)
            lblCopyright.Font = value
        End Set
    End Property


    ''' <summary>
    ''' Alignment positions the text inside the label's own bounds, not inside the whole window.
    ''' </summary>
    Public Property TextAlignInfoCopyright() As ContentAlignment
        Get
            Return lblCopyright.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            lblCopyright.TextAlign = value
        End Set
    End Property

    Public Property TextAlignInfoDetails() As ContentAlignment
        Get
            Return lblDetails.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            lblDetails.TextAlign = value
        End Set
    End Property


    Public Property TextAlignInfoVersion() As ContentAlignment
        Get
            Return lblVersion.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            lblVersion.TextAlign = value
        End Set
    End Property

    Public Property TextAlignInfoApplikation() As ContentAlignment
        Get
            Return lblApplikation.TextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            lblApplikation.TextAlign = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' The designer must build the controls first, because the layout code below moves controls
    ''' that InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        Dim p As Point
        p.X = 20 : p.Y = 75 : Me.lblApplikation.Location = p
        p.X = 20 : p.Y = 180 : Me.lblCopyright.Location = p
        p.X = 20 : p.Y = 200 : Me.lblVersion.Location = p
        p.X = 20 : p.Y = 240 : Me.lblDetails.Location = p
        p.X = 20 : p.Y = 260 : Me.ProgressBar.Location = p
        ' The bar stays hidden until a caller sets ProgressVisible, so a splash without progress
        ' reporting shows no empty bar.
        ProgressBar.Visible = False

    End Sub

End Class
