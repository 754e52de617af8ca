' A dialog box that shows a title, a heading, content text and a main image, plus an information
' panel with its own text and image that the user can expand or collapse. The three layout
' properties and the toggle button all go through RefreshDesign. RefreshDesign sets the panel
' height, the panel visibility, the button caption and the form height together. The OK and Cancel
' buttons set the DialogResult before closing. The Resize handler keeps the headline label a fixed
' amount taller than its first measured height.
Namespace Components.Forms
Public Class frmInfoBoxExtented

#Region "Eigenschaften"
    Private _IsInformationVisible As Boolean = False
    ''' <summary>
    ''' This is the form height when expanded. When collapsed, the form is this minus
    ''' _InformationHeight, so the defaults give 330 - 95 = 235.
    ''' </summary>
    Private _FormHeight As Integer = 330
    Private _InformationHeight As Integer = 95
    ''' <summary>
    ''' Zero means the headline height has not been captured yet. The Resize handler records it here
    ''' once.
    ''' </summary>
    Private _HeadlineBaseHeight As Integer = 0
    ''' <summary>
    ''' Each of the three layout setters re-runs RefreshDesign, so a change shows at once without a
    ''' separate refresh call.
    ''' </summary>
    Public Property FormHeight() As Integer
        Get
            Return _FormHeight
        End Get
        Set(ByVal value As Integer)
            _FormHeight = value
            RefreshDesign()
        End Set
    End Property
    Public Property InformationHeight() As Integer
        Get
            Return _InformationHeight
        End Get
        Set(ByVal value As Integer)
            _InformationHeight = value
            RefreshDesign()
        End Set
    End Property
    Public Property IsInformationVisible() As Boolean
        Get
            Return _IsInformationVisible
        End Get
        Set(ByVal value As Boolean)
            _IsInformationVisible = value
            RefreshDesign()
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
            Return Me.lblHeadline.Text
        End Get
        Set(ByVal Value As String)
            Me.lblHeadline.Text = Value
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
    Public Property ImageMain() As Image
        Get
            Return Me.picImageMain.Image
        End Get
        Set(ByVal value As Image)
            Me.picImageMain.Image = value
        End Set
    End Property
    Public Property ImageInformation() As Image
        Get
            Return Me.picImageInformation.Image
        End Get
        Set(ByVal value As Image)
            Me.picImageInformation.Image = value
        End Set
    End Property
#End Region

#Region "New"
    Public Sub New()
        InitializeComponent()
        Me.Content = ""
        Me.Information = ""
        Me.Title = ""
        Me.Heading = ""
        ' Applies the collapsed layout, because _IsInformationVisible starts as False.
        RefreshDesign()
    End Sub
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Only the heights change and the form width is kept. The panel height is set before the
    ''' branch, so it is ready when the panel becomes visible.
    ''' </summary>
    Public Sub RefreshDesign()
        Try
            Panel_Information.Size = New Size(Panel_Information.Width, _InformationHeight)
            If _IsInformationVisible Then
                Me.Panel_Information.Visible = True
                Me.cmdInformation.Text = "Weniger Informationen"
                Me.Size = New System.Drawing.Size(Me.Width, _FormHeight)
            Else
                Me.Panel_Information.Visible = False
                Me.cmdInformation.Text = "Mehr Informationen"
                Me.Size = New System.Drawing.Size(Me.Width, _FormHeight - _InformationHeight)
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Form"
    Private Sub cmdInformation_Click(sender As Object, e As EventArgs) Handles cmdInformation.Click
        ' Going through the property rather than the field makes the setter call RefreshDesign,
        ' which switches the caption and the height.
        Me.IsInformationVisible = Not Me.IsInformationVisible
    End Sub
    Private Sub btnUebernehmen_Click(sender As Object, e As EventArgs) Handles btnUebernehmen.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

    Private Sub frmInfoBoxExtented_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'Label fix
        If _HeadlineBaseHeight = 0 Then _HeadlineBaseHeight = Me.lblHeadline.Height
        Me.lblHeadline.Height = _HeadlineBaseHeight + 10
    End Sub
End Class
End Namespace
