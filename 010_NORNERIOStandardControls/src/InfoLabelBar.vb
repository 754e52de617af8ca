''' <summary>
''' A Krypton-styled info bar that shows an image, a title with extra description text, and a body
''' text, forwarding each property to a designer-created panel, picture box or label. The
''' constructor makes the layout containers transparent, sets a default info image, then calls Clear
''' so every text starts blank.
''' </summary>
Public Class InfoLabelBar

    Public Property PanelBackStyle As ComponentFactory.Krypton.Toolkit.PaletteBackStyle
        Set(value As ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
            KryptonPanel.PanelBackStyle = value
        End Set
        Get
            Return KryptonPanel.PanelBackStyle
        End Get
    End Property

    Public Property Image As Image
        Set(value As Image)
            PictureBox.Image = value
        End Set
        Get
            Return PictureBox.Image
        End Get
    End Property

    Public Property Title As String
        Set(value As String)
            LabelTitle.Text = If(value Is Nothing, "", value)
        End Set
        Get
            Return LabelTitle.Text
        End Get
    End Property

    Public Property TitleDescription As String
        Set(value As String)
            ' A trailing space is appended, so the getter returns "abc " after setting "abc".
            LabelTitle.Values.ExtraText = value & " "
        End Set
        Get
            Return LabelTitle.Values.ExtraText
        End Get
    End Property

    Public Property InfoText As String
        Set(value As String)
            ' Input is trimmed before the space is added: "  abc " reads back as "abc ".
            lblText.Text = value.Trim & " "
        End Set
        Get
            Return lblText.Text
        End Get
    End Property

    ''' <summary>
    ''' Afterwards InfoText and TitleDescription each read back as a single space, not an empty
    ''' string.
    ''' </summary>
    Public Sub Clear()
        InfoText = ""
        Title = ""
        TitleDescription = ""
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Der Code nach InitializeComponent() wird hinzugefügt.
        LayoutPanel.BackColor = Color.Transparent
        TableLayoutPanel.BackColor = Color.Transparent
        lblText.BackColor = Color.Transparent

        ' The title's normal text color is copied once here, so later palette changes do not
        ' update it.
        lblText.ForeColor = LabelTitle.StateNormal.GetContentShortTextColor1(ComponentFactory.Krypton.Toolkit.PaletteState.Normal)

        PictureBox.Image = My.Resources.Info

        Clear()
    End Sub


End Class
