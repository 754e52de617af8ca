' Backs a user control that shows an image beside a title, a description and an info text, each
' held in its own label. Each property reads or writes its control directly. The constructor
' builds the designer layout, makes the backgrounds transparent, loads the default info icon and
' then calls Clear.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevEx
Public Class InfoLabelBar

    Public Property Image() As Drawing.Image
        Get
            Return Me.PictureBox.Image
        End Get
        Set(ByVal value As Drawing.Image)
            Me.PictureBox.Image = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return Me.lblTitle.Text
        End Get
        Set(value As String)
            ' Nothing becomes an empty string.
            Me.lblTitle.Text = If(value, "")
        End Set
    End Property

    Public Property TitleDescription As String
        Get
            Return Me.lblDescription.Text
        End Get
        Set(value As String)
            ' Adds one trailing space, so the getter returns one more character than was set.
            Me.lblDescription.Text = value + " "
        End Set
    End Property
    Public Property InfoText As String
        Get
            Return Me.lblText.Text
        End Get
        Set(value As String)
            ' Trims first, so "  Hi  " reads back as "Hi ".
            Me.lblText.Text = value.Trim + " "
        End Set
    End Property
    Public Sub Clear()
        Me.InfoText = ""
        Me.Title = ""
        Me.TitleDescription = ""
    End Sub
    Public Sub New()
        InitializeComponent()

        Me.LayoutPanel.BackColor = Color.Transparent
        Me.TableLayoutPanel.BackColor = Color.Transparent
        Me.lblText.BackColor = Color.Transparent

        Me.PictureBox.Image = My.Resources.Info
        Me.PictureBox.Properties.Appearance.BackColor = Color.Transparent
        Me.PictureBox.Properties.BorderStyle = BorderStyles.NoBorder
        Me.PictureBox.Properties.Appearance.Options.UseBackColor = True

        ' Must follow InitializeComponent, since Clear writes to the labels. Afterwards the
        ' description and info labels each hold a single space.
        Clear()

    End Sub

End Class
End Namespace
