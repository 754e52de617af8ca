' Shows a caption/value pair: a gray, right-anchored caption L1 and a left-anchored value L2 in a
' two-column TableLayoutPanel that fills the control. Text1 and Text2 map to the two labels, and
' Width1, Width2 and SizeType1 map to the column styles. This lets the owner set the text and
' column split of each cell from outside.
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit

Public Class InfoLabel
    Public Property Text1 As String
        Get
            Return L1.Text
        End Get
        Set(ByVal value As String)
            L1.Text = value
        End Set
    End Property
    Public Property Text2 As String
        Get
            Return L2.Text
        End Get
        Set(ByVal value As String)
            L2.Text = value
        End Set
    End Property
    Public Property Width1 As Single
        Get
            ' These column styles exist only after CreateControls, which the constructor runs.
            ' Under Percent sizing the widths are relative shares, so the default 40/60 gives the
            ' caption two fifths.
            Return Tlp.ColumnStyles(0).Width
        End Get
        Set(value As Single)
            Tlp.ColumnStyles(0).Width = value
        End Set
    End Property
    Public Property Width2 As Single
        Get
            Return Tlp.ColumnStyles(1).Width
        End Get
        Set(value As Single)
            Tlp.ColumnStyles(1).Width = value
        End Set
    End Property
    Public Property SizeType1 As SizeType
        Get
            Return Tlp.ColumnStyles(0).SizeType
        End Get
        Set(value As SizeType)
            Tlp.ColumnStyles(0).SizeType = value
        End Set
    End Property
    Public Sub Clear()
        L1.Text = ""
        L2.Text = ""
    End Sub

    Private Sub CreateControls()
        Dim APadding As Padding
        APadding = New Padding
        APadding.All = 0
        With L1
            .Text = "Description"
            .AutoSize = True
            .Anchor = AnchorStyles.Right
            .ForeColor = Color.Gray
            .LabelStyle = CType(9, LabelStyle)
            .Margin = APadding
            ' With mnemonics off, an ampersand shows as written instead of underlining the next
            ' letter.
            .UseMnemonic = False
        End With

        L2.Text = "Demo-Text"
        L2.AutoSize = True
        L2.Anchor = AnchorStyles.Left
        L2.UseMnemonic = False
        Tlp.Dock = DockStyle.Fill
        Tlp.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
        Tlp.ColumnCount = 2
        Tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 40))
        Tlp.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 60))

        Tlp.ColumnStyles(0).SizeType = SizeType.Percent
        Tlp.ColumnStyles(0).Width = 40
        Tlp.ColumnStyles(1).SizeType = SizeType.Percent
        Tlp.ColumnStyles(1).Width = 60

        ' The caption goes in column 0 and the value in column 1, both in row 0.
        Tlp.Controls.Add(L1, 0, 0)
        Tlp.Controls.Add(L2, 1, 0)
        Me.Controls.Add(Tlp)
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist erforderlich für den Designer.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        CreateControls()
    End Sub

End Class
