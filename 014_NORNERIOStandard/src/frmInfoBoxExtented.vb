''' <summary>
''' Presents a dialog with a caption, heading, content text and main image, plus an optional
''' information panel with its own text and image. The three layout properties store their values
''' and call RefreshDesign, which sizes the panel, shows or hides it, relabels the toggle button and
''' sets the form height. The toggle button flips IsInformationVisible, and the other two buttons
''' close the form with OK or Cancel as DialogResult.
''' </summary>
Public Class frmInfoBoxExtented


#Region "Properties"
    '1.) Form Properties
    Private _IsInformationVisible As Boolean = False
    ''' <summary>
    ''' Height of the whole form while the information panel is shown; when the panel is hidden,
    ''' RefreshDesign subtracts InformationHeight from this value.
    ''' </summary>
    Private _FormHeight As Integer = 330
    ''' <summary>
    ''' Height given to the information panel and the amount the form shrinks when the panel is
    ''' hidden, so the default collapsed form is 330 - 95 = 235 high.
    ''' </summary>
    Private _InformationHeight As Integer = 95

    ' 2.) Content
    Public Property FormHeight() As Integer
        Get
            Return _FormHeight
        End Get
        Set(ByVal Value As Integer)
            ' Each layout setter reruns RefreshDesign, so a new value takes effect on the open
            ' form at once.
            _FormHeight = Value
            Me.RefreshDesign()
        End Set
    End Property
    Public Property InformationHeight() As Integer
        Get
            Return _InformationHeight
        End Get
        Set(ByVal Value As Integer)
            _InformationHeight = Value
            Me.RefreshDesign()
        End Set
    End Property
    Public Property IsInformationVisible() As Boolean
        Get
            Return _IsInformationVisible
        End Get
        Set(ByVal Value As Boolean)
            _IsInformationVisible = Value
            Me.RefreshDesign()
        End Set
    End Property
    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = Value
        End Set
    End Property
    Public Property Heading() As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(ByVal Value As String)
            Me.lblTitle.Text = Value
        End Set
    End Property
    Public Property Content() As String
        Get
            Return Me.lblContent.Text
        End Get
        Set(ByVal Value As String)
            Me.lblContent.Text = Value
        End Set
    End Property
    Public Property Information() As String
        Get
            Return Me.lblInformation.Text
        End Get
        Set(ByVal Value As String)
            Me.lblInformation.Text = Value
        End Set
    End Property
    Public Property ImageMain() As System.Drawing.Image
        Get
            Return Me.picImageMain.Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me.picImageMain.Image = Value
        End Set
    End Property
    Public Property ImageInformation() As System.Drawing.Image
        Get
            Return Me.picImageInformation.Image
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me.picImageInformation.Image = Value
        End Set
    End Property
#End Region

    Public Sub New()
        ' Add any initialization after the InitializeComponent() call.
        InitializeComponent()

        ' Defaults
        Me.Content = ""
        ' Clears the text the designer put in the labels and the form caption.
        Me.Information = ""
        Me.Title = ""
        Me.Heading = ""

        ' Applies the default collapsed layout, since the visibility field starts as False.
        RefreshDesign()
    End Sub

    Public Sub RefreshDesign()
        Try
            ' The panel keeps its width, and its height is set before the branch so both states
            ' use the same value.
            Me.Panel_Information.Size = New System.Drawing.Size(Me.Panel_Information.Width, _InformationHeight)


            If _IsInformationVisible = True Then
                'Werte setzen
                Me.Panel_Information.Visible = True
                ' Texte setzen
                Me.cmdInformation.Text = "weniger Informationen"
                ' Create a new Size class 
                Me.Size = New System.Drawing.Size(Me.Width, _FormHeight)
            Else
                'Werte setzen
                Me.Panel_Information.Visible = False
                ' Texte setzen
                Me.cmdInformation.Text = "mehr Informationen"
                ' Create a new Size class 
                Me.Size = New System.Drawing.Size(Me.Width, _FormHeight - _InformationHeight)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdInformation_Click(sender As System.Object, e As System.EventArgs) Handles cmdInformation.Click
        ' Going through the property rather than the field makes the setter call RefreshDesign.
        Me.IsInformationVisible = Not Me.IsInformationVisible
    End Sub

    Private Sub btnUebernehmen_Click(sender As System.Object, e As System.EventArgs) Handles btnUebernehmen.Click
        ' DialogResult is set before Close so a caller of ShowDialog reads OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        ' Uses the same pattern as the accept button, but returns Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
