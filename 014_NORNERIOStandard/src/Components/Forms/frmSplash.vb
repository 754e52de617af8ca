' A splash form that shows a background picture, four text labels and a progress bar, and lets
' callers change them only through pass-through properties on the form. The constructor first
' builds the controls, then moves every label and the progress bar to fixed start positions and
' hides the bar. After that, callers set the picture, texts, fonts, colours and positions, and
' advance the bar. Any position set through a property replaces the start position, because the
' constructor has already run. Setting the picture also resizes the form, so the picture decides
' how much of the layout shows.
Namespace Components.Forms
Public Class frmSplash

#Region "Progressbar Commands"
    ''' <summary>
    ''' The progress properties hand values straight to the ProgressBar control, so its rules apply:
    ''' Value must lie between Minimum and Maximum or the setter throws. A caller widening the range
    ''' should set ProgressMax before ProgressValue.
    ''' </summary>
    Public Property ProgressMin() As Integer
        Get
            Return ProgressBar.Minimum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Minimum = value
        End Set
    End Property
    Public Property ProgressMax() As Integer
        Get
            Return ProgressBar.Maximum
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Maximum = value
        End Set
    End Property

    ''' <summary>
    ''' Step is the amount that ProgressPerformStep adds to Value on each call.
    ''' </summary>
    Public Property ProgressStep() As Integer
        Get
            Return ProgressBar.Step
        End Get
        Set(ByVal value As Integer)
            ProgressBar.Step = value
        End Set
    End Property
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
    ''' PerformStep adds Step to Value but stops at Maximum. With a range of 0 to 10, Step 3 and
    ''' Value 9, one call gives 10, not 12.
    ''' </summary>
    Public Sub ProgressPerformStep()

        ProgressBar.PerformStep()

    End Sub
#End Region

    ''' <summary>
    ''' The getter returns whatever BackgroundImage holds at present. The value must not be Nothing,
    ''' because the setter reads its Width and Height.
    ''' </summary>
    Public Property Image() As Image

        Get
            Return BackgroundImage
        End Get
        Set(ByVal value As Image)
            BackgroundImage = value
            Dim formSize As New Size
            formSize.Width = value.Width
            formSize.Height = value.Height
            ' The form takes the picture's pixel size, so a 400 by 300 image gives a 400 by 300
            ' form. The progress bar, placed at Y 260 in New, only shows if the image is taller
            ' than that.
            MyBase.Size = formSize
        End Set
    End Property

    ''' <summary>
    ''' Each Info setter trims leading and trailing whitespace first, so the getter returns the
    ''' trimmed text, not the string passed in. Nothing cannot be passed, since Trim is called on
    ''' it.
    ''' </summary>
    Public Property InfoApplikation() As String
        Get
            Return lblApplikation.Text
        End Get
        Set(ByVal value As String)
            lblApplikation.Text = value.Trim
            ' Refresh repaints the label at once instead of waiting for a paint message, so new
            ' text appears even while the caller keeps the UI thread busy.
            lblApplikation.Refresh()
        End Set
    End Property

    Public Property InfoVersion() As String
        Get
            Return lblVersion.Text
        End Get
        Set(ByVal value As String)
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

#Region "Position der Labels"

    ''' <summary>
    ''' These setters replace the start positions given in New. The points are relative to the
    ''' form's client area.
    ''' </summary>
    Public Property PositionInfoApplikation() As System.Drawing.Point
        Get
            Return lblApplikation.Location
        End Get
        Set(ByVal value As System.Drawing.Point)
            lblApplikation.Location = value
        End Set
    End Property

    Public Property PositionInfoVersion() As System.Drawing.Point
        Get
            Return lblVersion.Location
        End Get
        Set(ByVal value As System.Drawing.Point)
            lblVersion.Location = value
        End Set
    End Property

    Public Property PositionInfoDetails() As System.Drawing.Point
        Get
            Return lblDetails.Location
        End Get
        Set(ByVal value As System.Drawing.Point)
            lblDetails.Location = value
        End Set
    End Property

    Public Property PositionInfoCopyright() As System.Drawing.Point
        Get
            Return lblCopyright.Location
        End Get
        Set(ByVal value As System.Drawing.Point)
            lblCopyright.Location = value
        End Set
    End Property

#End Region

#Region "Text Font"

    ''' <summary>
    ''' Colour, font and alignment setters change only the named label; the other labels keep their
    ''' own settings.
    ''' </summary>
    Public Property FontColorApplikation() As System.Drawing.Color
        Get
            Return lblApplikation.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            lblApplikation.ForeColor = value
        End Set
    End Property

    Public Property FontColorVersion() As System.Drawing.Color
        Get
            Return lblVersion.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            lblVersion.ForeColor = value
        End Set
    End Property

    Public Property FontColorCopyright() As System.Drawing.Color
        Get
            Return lblCopyright.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            lblCopyright.ForeColor = value
        End Set
    End Property

    Public Property FontColorDetails() As System.Drawing.Color
        Get
            Return lblDetails.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            lblDetails.ForeColor = value
        End Set
    End Property



    Public Property FontInfoApplikation() As System.Drawing.Font
        Get
            Return lblApplikation.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            lblApplikation.Font = value
        End Set
    End Property

    Public Property FontInfoVersion() As System.Drawing.Font
        Get
            Return lblVersion.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            lblVersion.Font = value
        End Set
    End Property

    Public Property FontInfoDetails() As System.Drawing.Font
        Get
            Return lblDetails.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            lblDetails.Font = value
        End Set
    End Property

    Public Property FontInfoCopyright() As System.Drawing.Font
        Get
            Return lblCopyright.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            lblCopyright.Font = value
        End Set
    End Property

#End Region

#Region "Text Position"

    ''' <summary>
    ''' TextAlign places the text inside the label's own bounds, not inside the form.
    ''' </summary>
    Public Property TextAlignInfoCopyright() As System.Drawing.ContentAlignment
        Get
            Return lblCopyright.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            lblCopyright.TextAlign = value
        End Set
    End Property

    Public Property TextAlignInfoDetails() As System.Drawing.ContentAlignment
        Get
            Return lblDetails.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            lblDetails.TextAlign = value
        End Set
    End Property

    Public Property TextAlignInfoVersion() As System.Drawing.ContentAlignment
        Get
            Return lblVersion.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            lblVersion.TextAlign = value
        End Set
    End Property

    Public Property TextAlignInfoApplikation() As System.Drawing.ContentAlignment
        Get
            Return lblApplikation.TextAlign
        End Get
        Set(ByVal value As System.Drawing.ContentAlignment)
            lblApplikation.TextAlign = value
        End Set
    End Property

#End Region

    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Standardwerte bei der Erzeugung festlegen.

        Dim startPoint As Point

        'lblApplikation
        startPoint.X = 20
        startPoint.Y = 75
        lblApplikation.Location = startPoint

        'lblCopyright
        startPoint.X = 20
        startPoint.Y = 180
        lblCopyright.Location = startPoint


        'lblVersion
        startPoint.X = 20
        startPoint.Y = 200
        lblVersion.Location = startPoint

        'lblDetails
        startPoint.X = 20
        startPoint.Y = 240
        lblDetails.Location = startPoint

        'ProgressBar
        startPoint.X = 20
        startPoint.Y = 260
        ProgressBar.Location = startPoint

        'ProgressBar nicht anzeigen        
        ProgressBar.Visible = False

    End Sub

End Class
End Namespace
