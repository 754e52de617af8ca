' Shows a path as a breadcrumb row of clickable labels separated by arrow images, with a text box
' as an alternative view. InitPath rebuilds the row either from the Path string split on
' backslashes or from the PathItems list filled by AddPathItem. Setting Path rebuilds the row at
' once, but the list must be shown with an explicit InitPath(False) call. Clicking a label raises
' PathItemClick with that label's Tag. Clicking empty space on the button panel swaps to the text
' box, and leaving the text box swaps back.
Imports ComponentFactory.Krypton.Toolkit
Public Class PfadLeiste
    ''' <summary>
    ''' A value type, so AddPathItem fills a local copy and then stores it in the list.
    ''' </summary>
    Public Structure PathItem
        Public Text As String
        Public Tag As Object
    End Structure
    Public Event PathItemClick(ByVal Tag As Object)

    Dim _Path As String = ""
    Dim _BackColor As Color = Color.White
    ''' <summary>
    ''' Read only by InitPath(False). PathItems hands out this same list, so callers can also change
    ''' it directly.
    ''' </summary>
    Dim _PathItems As List(Of PathItem) = New List(Of PathItem)

#Region "Public Properties"
    Public ReadOnly Property PathItems As List(Of PathItem)
        Get
            Return _PathItems
        End Get
    End Property

    ''' <summary>
    ''' Nothing is stored as "", which keeps the Split and Trim calls in InitPath from failing.
    ''' Every assignment rebuilds the row in string mode.
    ''' </summary>
    Public Overloads Property Path As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = If(value, "")
            InitPath(True)
        End Set
    End Property

    ''' <summary>
    ''' The value is stored in a field that InitPath uses for controls it creates later. Labels that
    ''' already exist keep their old color until the row is rebuilt.
    ''' </summary>
    Public Overrides Property BackColor As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
            Panel_Buttons.BackColor = _BackColor
            Panel_Textbox.BackColor = _BackColor
            txt_Path.BackColor = _BackColor
        End Set
    End Property
#End Region

#Region "Init"
    ''' <summary>
    ''' InitForm must run after InitializeComponent because the BackColor setter touches the
    ''' designer panels and the text box.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        InitForm()
    End Sub
    ''' <summary>
    ''' The color goes through the property so that both panels and the text box receive it. The
    ''' control starts in the breadcrumb view.
    ''' </summary>
    Public Sub InitForm()
        BackColor = Color.FromArgb(246, 249, 251)
        Panel_Buttons.Visible = True
        Panel_Textbox.Visible = False
    End Sub
    ''' <summary>
    ''' When UsePathString is True, the row is built from _Path. When it is False, it is built from
    ''' _PathItems.
    ''' </summary>
    Public Sub InitPath(ByVal UsePathString As Boolean)
        ' For "C:\Data\\Files" this gives "C:", "Data", "" and "Files". The empty entry is skipped
        ' further down.
        Dim Items() As String = _Path.Split("\"c)
        Dim LinkLabel As LinkLabel
        Dim PictureBox As PictureBox
        Dim Panel As New KryptonPanel
        Dim Position As Integer = 0
        Dim First As Boolean = True
        Dim Complete As String = ""
        Dim Width As Integer = 0
        Try
            ' The existing controls are copied to an array first, so they can be disposed after
            ' the live collection is cleared. With no controls, the array is empty and the loops
            ' do nothing.
            Dim OldControls(Panel_Buttons.Controls.Count - 1) As Control
            Panel_Buttons.Controls.CopyTo(OldControls, 0)
            Panel_Buttons.Controls.Clear()
            For Each OldControl As Control In OldControls
                For Each Child As Control In OldControl.Controls
                    ' Releases the arrow images that earlier rebuilds gave to each separator
                    ' PictureBox.
                    If TypeOf Child Is PictureBox AndAlso CType(Child, PictureBox).Image IsNot Nothing Then CType(Child, PictureBox).Image.Dispose()
                Next
                OldControl.Dispose()
            Next
            ' Clearing the text here means an empty item list leaves both views blank.
            txt_Path.Text = ""
            If UsePathString Then
                txt_Path.Text = _Path.Trim
                For Each Item As String In Items
                    If Item.Trim = "" Then Continue For
                    ' First only turns False after a segment is actually added, so blank leading
                    ' segments never produce a leading arrow.
                    If Not First Then
                        Panel = New KryptonPanel
                        Panel.Margin = New Padding(0, 0, 0, 0)
                        Panel.BackColor = _BackColor
                        PictureBox = New PictureBox
                        With PictureBox
                            .SizeMode = PictureBoxSizeMode.CenterImage
                            .BackColor = _BackColor
                            .BorderStyle = BorderStyle.None
                            .Image = My.Resources.Resources.Explorer_Arrow
                            .Size = New Size(10, 23)
                        End With
                        Panel.Location = New Point(Position, 0)
                        Panel.Size = New Size(10, 23)
                        Panel.Controls.Add(PictureBox)
                        Panel_Buttons.Controls.Add(Panel)
                        ' Position is the running x offset. For example, if "C:" measures 20
                        ' pixels, it sits at x 0, the arrow at x 20, and "Data" at x 30.
                        Position += 10
                    End If
                    If First Then
                        ' Complete accumulates the untrimmed segments. The Tag for "Data" is
                        ' therefore "C:\Data", the path up to and including that label.
                        Complete = Item
                    Else
                        Complete &= "\" + Item
                    End If
                    Panel = New KryptonPanel
                    Panel.Margin = New Padding(0, 0, 0, 0)
                    Panel.BackColor = _BackColor
                    LinkLabel = New LinkLabel
                    With LinkLabel
                        .ForeColor = Color.Black
                        .LinkVisited = False
                        .LinkBehavior = LinkBehavior.NeverUnderline
                        .LinkColor = Color.Black
                        .FlatStyle = FlatStyle.Flat
                        .BackColor = _BackColor
                        .Margin = New Padding(0, 0, 0, 0)
                        .Text = Item.Trim
                        .Tag = Complete
                        AddHandler .LinkClicked, AddressOf Button_Click
                    End With
                    ' The label panel sits 5 pixels lower than the arrow panel at y 0.
                    Panel.Location = New Point(Position, 5)
                    Panel.Controls.Add(LinkLabel)
                    ' AutoSize is switched on briefly to measure the text's natural width. The
                    ' width is then frozen at a height of 23 and reused for the panel and for the
                    ' next x offset.
                    With LinkLabel
                        .AutoSize = True
                        Width = .Width
                        .AutoSize = False
                        .Size = New Size(Width, 23)
                    End With
                    Panel.Size = New Size(Width, 23)
                    Panel_Buttons.Controls.Add(Panel)
                    Position += Width
                    First = False
                Next
            Else
                ' With no items, the method leaves after the old controls are removed, so the row
                ' and the text box stay empty.
                If _PathItems.Count = 0 Then Exit Sub
                For Each PathElement As PathItem In _PathItems
                    ' Unlike string mode, the label's Tag is the item's own Tag, not the
                    ' accumulated path.
                    If PathElement.Text.Trim = "" Then Continue For
                    If Not First Then
                        Panel = New KryptonPanel
                        Panel.Margin = New Padding(0, 0, 0, 0)
                        Panel.BackColor = _BackColor
                        PictureBox = New PictureBox
                        With PictureBox
                            .SizeMode = PictureBoxSizeMode.CenterImage
                            .BackColor = _BackColor
                            .BorderStyle = BorderStyle.None
                            .Image = My.Resources.Resources.Explorer_Arrow
                            .Size = New Size(10, 23)
                        End With
                        Panel.Location = New Point(Position, 0)
                        Panel.Size = New Size(10, 23)
                        Panel.Controls.Add(PictureBox)
                        Panel_Buttons.Controls.Add(Panel)
                        Position += 10
                    End If
                    If First Then
                        Complete = PathElement.Text
                    Else
                        ' Here Complete is used only for the text box. For the items "A" and "B"
                        ' it becomes "A\B".
                        Complete &= "\" + PathElement.Text
                    End If
                    Panel = New KryptonPanel
                    Panel.Margin = New Padding(0, 0, 0, 0)
                    Panel.BackColor = _BackColor
                    LinkLabel = New LinkLabel
                    With LinkLabel
                        .ForeColor = Color.Black
                        .LinkColor = Color.Black
                        .LinkVisited = False
                        .LinkBehavior = LinkBehavior.NeverUnderline
                        .FlatStyle = FlatStyle.Flat
                        .BackColor = _BackColor
                        .Margin = New Padding(0, 0, 0, 0)
                        .Text = PathElement.Text
                        .Tag = PathElement.Tag
                        AddHandler .LinkClicked, AddressOf Button_Click
                    End With
                    Panel.Location = New Point(Position, 5)
                    Panel.Controls.Add(LinkLabel)
                    With LinkLabel
                        .AutoSize = True
                        Width = .Width
                        .AutoSize = False
                        .Size = New Size(Width, 23)
                    End With
                    Panel.Size = New Size(Width, 23)
                    Panel_Buttons.Controls.Add(Panel)
                    Position += Width
                    First = False
                Next
                ' In string mode the text box shows the trimmed Path. In list mode it shows the
                ' joined item texts.
                txt_Path.Text = Complete
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

#Region "Add Path"
    ''' <summary>
    ''' Adds to the list without redrawing anything, so call InitPath(False) afterwards. AddFirst
    ''' puts the item at the front. Returns True or False, boxed as Object.
    ''' </summary>
    Public Function AddPathItem(ByVal Text As String, ByVal Tag As Object, Optional ByVal AddFirst As Boolean = False) As Object
        Dim PathElement As PathItem = Nothing
        Try
            With PathElement
                .Text = Text
                .Tag = Tag
            End With
            If AddFirst Then
                _PathItems.Insert(0, PathElement)
            Else
                _PathItems.Add(PathElement)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only the list is emptied. The labels on screen stay until InitPath runs again.
    ''' </summary>
    Public Sub ClearPathItems()
        _PathItems.Clear()
    End Sub

#End Region

#Region "Private Funktions"
    Private Function MeasureString(ByVal Text As String, ByVal TextFont As Font) As SizeF
        Dim Bitmap As New Bitmap(1, 1)
        Dim Graphics As Graphics = Drawing.Graphics.FromImage(Bitmap)
        MeasureString = Graphics.MeasureString(Text, TextFont)
        Graphics.Dispose()
        Bitmap.Dispose()
    End Function
#End Region

#Region "Control Events"
    ''' <summary>
    ''' Clicks on the labels go to their own LinkClicked handlers. This handler only reacts to
    ''' clicks on the panel's empty area.
    ''' </summary>
    Private Sub Panel_Buttons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Panel_Buttons.Click
        Panel_Buttons.Visible = False
        Panel_Textbox.Visible = True
        ' Focusing the text box means the later LostFocus event switches the view back.
        txt_Path.Focus()
    End Sub

    ''' <summary>
    ''' Only visibility changes here. Edited text is not read back, and the row stays as it was last
    ''' built.
    ''' </summary>
    Private Sub txt_Path_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Path.LostFocus
        Panel_Buttons.Visible = True
        Panel_Textbox.Visible = False
    End Sub

    ''' <summary>
    ''' This handler is attached to LinkClicked in InitPath. It forwards the Tag of the clicked
    ''' LinkLabel, and if the sender is not a LinkLabel nothing is raised.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim LinkLabel As LinkLabel = TryCast(sender, LinkLabel)
            If Not LinkLabel Is Nothing Then
                RaiseEvent PathItemClick(LinkLabel.Tag)
            End If

        Catch ex As Exception
            Throw

        End Try
    End Sub
#End Region

End Class
