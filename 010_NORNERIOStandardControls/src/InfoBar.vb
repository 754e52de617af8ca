' A Krypton-panel info bar with an image, a title with extra text, an optional description and a
' 3x3 grid of caption/value InfoLabels. CreateControls builds three Panels inside FlowLayoutPanel,
' one per column, each holding three InfoLabels stacked 20 pixels apart. RefreshDesign recomputes
' the column widths from the PanelSize weights and hides a blank description. The text,
' image-visibility and SetPanelWidth setters call it, and so does every resize. The constructor
' must run InitializeComponent before CreateControls, because CreateControls parents the panels to
' the designer-made FlowLayoutPanel.
Imports System.Windows.Forms

Public Class InfoBar
    ''' <summary>
    ''' Indexed (row, column), with indices 0 to 2 in each dimension; the column index also selects
    ''' the panel.
    ''' </summary>
    Dim LabelArray(2, 2) As InfoLabel
    ''' <summary>
    ''' Relative width weight for each column; when all three are zero, the columns are split into
    ''' equal thirds.
    ''' </summary>
    Dim PanelSize(2) As Integer
    Dim PanelArray(2) As Panel
    Private _ToolTipText As ToolTip

    Public Property PanelBackStyle As ComponentFactory.Krypton.Toolkit.PaletteBackStyle
        Get
            Return KryptonPanel.PanelBackStyle

        End Get
        Set(value As ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
            KryptonPanel.PanelBackStyle = value
        End Set
    End Property

    Public Property Title As String
        Get
            ' The label stores each ampersand doubled so that it shows literally; the getter
            ' undoes the doubling.
            Return LabelTitle.Text.Replace("&&", "&")
        End Get
        Set(ByVal value As String)
            ' Collapsing first keeps the escaping stable: both "A & B" and "A && B" are stored as
            ' "A && B" and read back as "A & B".
            value = value.Replace("&&", "&")
            value = value.Replace("&", "&&")
            LabelTitle.Text = value
            RefreshDesign()
        End Set
    End Property
    Public Property TitleDescription As String
        Get
            Return LabelTitle.Values.ExtraText.Replace("&&", "&")
        End Get
        Set(ByVal value As String)
            value = value.Replace("&&", "&")
            value = value.Replace("&", "&&")
            ' The trailing space is stored, so the getter returns the text with it.
            LabelTitle.Values.ExtraText = value & " "

            RefreshDesign()
        End Set
    End Property
    Public Property Description As String
        Get
            Return LabelDescription.Values.Text.Replace("&&", "&")
        End Get
        Set(ByVal value As String)
            value = value.Replace("&&", "&")
            value = value.Replace("&", "&&")
            LabelDescription.Values.Text = value
            RefreshDesign()
        End Set
    End Property

    Public Property ToolTipText As String
        Get
            ' Before the first assignment no ToolTip exists, so an empty string is returned
            ' without creating one.
            If _ToolTipText Is Nothing Then Return ""
            Return _ToolTipText.GetToolTip(LabelTitle)
        End Get
        Set(value As String)
            If _ToolTipText Is Nothing Then _ToolTipText = New ToolTip
            _ToolTipText.SetToolTip(LabelTitle, value)
        End Set
    End Property

    ' SetPanelWidth: Angabe des prozentualen Anteils der jew. Spalte
    Public Sub SetPanelWidth(ByVal Index As Integer, ByVal nWidth As Integer)
        ' Out-of-range indices are ignored. RefreshDesign normalizes the weights by their sum, so
        ' they need not total 100.
        If Index < 0 Or Index > 2 Then Exit Sub
        PanelSize(Index) = nWidth
        RefreshDesign()

    End Sub

    Public Sub SetPanelSize(ByVal Index As Integer, ByVal nWidth1 As Single, ByVal nWidth2 As Single)
        Dim i As Integer
        If Index < 0 Or Index > 2 Then Exit Sub
        For i = 0 To 2
            LabelArray(i, Index).Width1 = nWidth1
            LabelArray(i, Index).Width2 = nWidth2
        Next i

    End Sub
    Public Sub SetText(ByVal Row As Integer, ByVal Col As Integer, ByVal Caption As String, ByVal Text As String)
        If Row < 0 Or Row > 2 Then Exit Sub
        If Col < 0 Or Col > 2 Then Exit Sub
        ' This only collapses doubled ampersands: InfoLabel turns mnemonics off, so single ones
        ' already display as written.
        Caption = Caption.Replace("&&", "&")
        Text = Text.Replace("&&", "&")

        LabelArray(Row, Col).Text1 = Caption & " "
        LabelArray(Row, Col).Text2 = Text & " "

    End Sub
    ' Clear: Labels ohne Inhalt
    Public Sub Clear()
        Dim x, y As Integer
        For x = 0 To 2
            For y = 0 To 2
                LabelArray(x, y).Clear()
            Next y
        Next x
        ' Clear does not call RefreshDesign, so layout and description visibility stay unchanged
        ' until the next setter call or resize.
        LabelTitle.Text = " "
        LabelTitle.Values.ExtraText = " "
        LabelDescription.Text = " "
        LabelDescription.Values.ExtraText = " "
    End Sub

    Public Property LayoutStyle As Boolean
        Get
            ' Reports True only while the first panel is Beige; the setter always recolors all
            ' three panels together.
            Return PanelArray(0).BackColor = Color.Beige
        End Get
        Set(value As Boolean)
            Dim x As Integer
            If value = True Then
                For x = 0 To 2
                    PanelArray(x).BackColor = Color.Beige
                Next x
            Else
                For x = 0 To 2
                    PanelArray(x).BackColor = Color.Transparent
                Next x

            End If
        End Set
    End Property
    Public Property Image As Image
        Get
            Return PictureBox.Image
        End Get
        Set(value As Image)
            PictureBox.Image = value
        End Set
    End Property

    Public Property IsShowImage As Boolean
        Get
            Return PictureBox.Visible
        End Get
        Set(value As Boolean)
            PictureBox.Visible = value
            RefreshDesign()
        End Set
    End Property

    Public Sub New()

        ' Dieser Aufruf ist erforderlich für den Designer.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        PanelData.BackColor = Color.Transparent
        PictureBox.BackColor = Color.Transparent
        PictureBox.Image = My.Resources.Info
        CreateControls()
        Me.KryptonPanel.PanelBackStyle = CType(42, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
    End Sub
    Public Sub RefreshDesign()
        Dim TotalWidth As Integer = 0
        Dim nCount As Integer

        ' A blank or whitespace-only description hides the label.
        If Description.Trim = "" Then
            LabelDescription.Visible = False
        Else
            LabelDescription.Visible = True
        End If

        For nCount = 0 To 2
            TotalWidth += PanelSize(nCount)
        Next
        For nCount = 0 To 2
            ' Empty slots are skipped, so the method tolerates being called before CreateControls
            ' has filled PanelArray.
            If PanelArray(nCount) Is Nothing Then

            Else
                If TotalWidth > 0 Then
                    ' 20 pixels are held back. For example, weights 1, 1, 2 in a flow panel 420
                    ' pixels wide give 400 * 1/4 = 100, then 100 and 200.
                    PanelArray(nCount).Width = (FlowLayoutPanel.Size.Width - 20) * (PanelSize(nCount) / TotalWidth)
                Else
                    ' With all weights zero, each column gets about a third, e.g. 400 *
                    ' 0.3333333333 ≈ 133.
                    PanelArray(nCount).Width = (FlowLayoutPanel.Size.Width - 20) * 0.3333333333
                End If
            End If

        Next

    End Sub
    Private Sub CreateControls()
        Dim x, y As Integer

        For y = 0 To 2
            PanelArray(y) = New Panel
            With PanelArray(y)
                .AutoSize = False
                .AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                .Parent = FlowLayoutPanel
                .BackColor = Color.Beige
                ' Beliebiger Start-Wert
                .Width = 250
                ' Beliebiger Start-Wert
                .Height = 150


            End With

            For x = 0 To 2
                LabelArray(x, y) = New InfoLabel
                With LabelArray(x, y)
                    .AutoSize = False
                    .AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                    .Parent = PanelArray(y)
                    .Visible = True
                    .Height = 20
                    .Left = 0
                    ' Rows stack at Top 0, 20 and 40; the left and right anchors make each label's
                    ' width follow its panel.
                    .Top = x * .Height
                    .Width = PanelArray(y).Width
                    .Anchor = AnchorStyles.Left Or AnchorStyles.Right
                    .Text1 = ""
                    .Text2 = ""
                End With
            Next x
        Next y
        ' Applies the Beige background to all new panels, so LayoutStyle reads True from the
        ' start.
        LayoutStyle = True

    End Sub

    Private Sub InfoBar_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        ' Keeps the Krypton background panel covering the whole control before the column widths
        ' are recomputed.
        KryptonPanel.Size = New Size(Width, Height)
        RefreshDesign()

    End Sub
End Class
