' Shows a path as a row of clickable segments separated by arrow images, with a hidden text box
' that holds the whole path. Setting Path, or calling InitPath, rebuilds the segment panels inside
' Panel_Buttons. The segments come either from the backslash-separated Path string or from the
' PathItems list filled through AddPathItem. Each segment label carries a tag that PathItemClick
' hands back on click: the cumulative path in string mode, or the item's own tag in list mode.
' Clicking the bar swaps to the text box, and losing focus swaps back.
Option Explicit On

Imports System.Drawing.Text
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit

Public Class PfadLeisteStyle

    ''' <summary>
    ''' One segment for list mode: Text is the shown label and Tag is passed unchanged to
    ''' PathItemClick.
    ''' </summary>
    Public Structure PathItem
        Public Text As String
        Public Tag As Object
    End Structure

#Region "Variables + Properties"

    ''' <summary>
    ''' Raised with the clicked segment's tag. In string mode that tag is the path up to and
    ''' including the segment, so clicking "B" in "A\B\C" gives "A\B".
    ''' </summary>
    Public Event PathItemClick(ByVal Tag As Object)

    Private _Path As String = ""
    Private _BackColor As Color
    ''' <summary>
    ''' Only read when InitPath is called with False. Setting Path never uses this list.
    ''' </summary>
    Private _PathItems As New List(Of PathItem)
    Public ReadOnly Property PathItems As List(Of PathItem)
        Get
            Return _PathItems
        End Get
    End Property

    Public Property Path As String
        Get
            Return _Path
        End Get
        Set(value As String)
            ' Nothing becomes an empty string, so Split and Trim in InitPath do not fail. Every
            ' assignment rebuilds the segments in string mode.
            _Path = If(value, "")
            InitPath(True)
        End Set
    End Property

    ''' <summary>
    ''' Each segment copies Panel_Buttons.BackColor when it is built, so segments that already exist
    ''' keep the old colour until InitPath runs again.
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

#Region "New + Init"

    ''' <summary>
    ''' This is the Constructor, it automaticly inits the Form an its Components 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        InitializeComponent()
        InitForm()
    End Sub

    ''' <summary>
    ''' Inits the Textbox etc
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitForm()
        ' Goes through the overridden BackColor setter, so the panels and the text box take the
        ' colour too. The control starts in button view.
        Me.BackColor = Color.FromArgb(246, 249, 251)
        Panel_Buttons.Visible = True
        Panel_Textbox.Visible = False
    End Sub

    Public Sub InitPath(ByVal UsePathString As Boolean)

        Dim arrPath As String() = _Path.Split("\")
        Dim P As Panel
        Dim PictureArrow As PictureBox
        Dim LinkLbl As KryptonLinkLabel
        Dim pos As Integer = 0
        Dim First As Boolean = True
        Dim CurrentPath As String = ""
        Dim LetC As Integer = 0

        Try

            ' Each child of Panel_Buttons is a panel holding one arrow or one label, and arrow
            ' images are disposed before their panel. Disposing a control removes it from its
            ' parent, so the loop ends once no children are left.
            While Panel_Buttons.Controls.Count > 0
                For Each C As Control In Panel_Buttons.Controls(0).Controls
                    If TypeOf C Is PictureBox AndAlso DirectCast(C, PictureBox).Image IsNot Nothing Then DirectCast(C, PictureBox).Image.Dispose()
                Next
                Panel_Buttons.Controls(0).Dispose()
            End While
            Panel_Buttons.Controls.Clear()
            txt_Path.Text = ""

            ' String mode: the segments come from Path, and the text box shows the trimmed Path.
            If UsePathString Then

                txt_Path.Text = _Path.Trim
                For Each o In arrPath

                    ' Empty pieces from leading, trailing or doubled backslashes are skipped:
                    ' "\A\\B\" yields only the segments A and B.
                    If o.Trim = "" Then Continue For

                    ' An arrow goes before every segment except the first, moving x on by its
                    ' fixed 10-pixel width.
                    If First = False Then

                        P = New Panel
                        P.Margin = New Padding(0)

                        PictureArrow = New PictureBox
                        With PictureArrow
                            .SizeMode = PictureBoxSizeMode.CenterImage
                            .BackColor = Panel_Buttons.BackColor
                            .BorderStyle = BorderStyle.None
                            .Image = My.Resources.Explorer_Arrow
                            .Size = New Size(10, 23)
                        End With

                        P.Location = New Point(pos, 0)
                        P.Size = New Size(10, 23)
                        P.Controls.Add(PictureArrow)
                        Panel_Buttons.Controls.Add(P)

                        pos += 10

                    End If

                    If First Then
                        ' CurrentPath is built from the untrimmed piece, while the label shows the
                        ' trimmed text.
                        CurrentPath = o
                    Else
                        CurrentPath += "\" & o
                    End If

                    P = New Panel
                    P.Margin = New Padding(0)
                    LinkLbl = New KryptonLinkLabel
                    With LinkLbl
                        .ForeColor = Color.Black
                        .LinkVisited = False
                        .LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
                        .BackColor = Panel_Buttons.BackColor
                        .Margin = New Padding(0)
                        .Text = o.Trim
                        .Tag = CurrentPath
                        AddHandler LinkLbl.Click, AddressOf Button_Click
                    End With


                    P.Location = New Point(pos, 5)
                    P.Controls.Add(LinkLbl)
                    ' The label is auto-sized once to measure its text width, then fixed at that
                    ' width and 23 pixels high so that its panel matches. pos advances by the same
                    ' width, so segments sit edge to edge.
                    With LinkLbl
                        .AutoSize = True
                        LetC = .Width
                        .AutoSize = False
                        .Size = New Size(LetC, 23)
                    End With

                    P.Size = New Size(LetC, 23)
                    Panel_Buttons.Controls.Add(P)

                    pos += LetC

                    First = False

                Next

                ' List mode below is skipped once string mode has run.
                Exit Sub

            End If

            ' List mode: with no items the bar stays empty and the text box stays cleared.
            If _PathItems.Count = 0 Then Exit Sub

            For Each o In _PathItems

                ' Blank items are skipped. Unlike string mode, the label and CurrentPath use Text
                ' untrimmed.
                If o.Text.Trim = "" Then Continue For

                If First = False Then

                    P = New Panel
                    P.Margin = New Padding(0)

                    PictureArrow = New PictureBox
                    With PictureArrow
                        .SizeMode = PictureBoxSizeMode.CenterImage
                        .BackColor = Panel_Buttons.BackColor
                        .BorderStyle = BorderStyle.None
                        .Image = My.Resources.Explorer_Arrow
                        .Size = New Size(10, 23)
                    End With

                    P.Location = New Point(pos, 0)
                    P.Size = New Size(10, 23)
                    P.Controls.Add(PictureArrow)
                    Panel_Buttons.Controls.Add(P)

                    pos += 10

                End If

                If First Then
                    CurrentPath = o.Text
                Else
                    CurrentPath += "\" & o.Text
                End If

                P = New Panel
                P.Margin = New Padding(0)
                LinkLbl = New KryptonLinkLabel
                With LinkLbl
                    .ForeColor = Color.Black
                    .LinkVisited = False
                    .LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
                    .BackColor = Panel_Buttons.BackColor
                    .Margin = New Padding(0)
                    .Text = o.Text
                    ' The item's own tag, not CurrentPath, is what PathItemClick returns for this
                    ' segment.
                    .Tag = o.Tag
                    AddHandler LinkLbl.Click, AddressOf Button_Click
                End With
                P.Location = New Point(pos, 5)
                P.Controls.Add(LinkLbl)
                With LinkLbl
                    .AutoSize = True
                    LetC = .Width
                    .AutoSize = False
                    .Size = New Size(LetC, 23)
                End With
                P.Size = New Size(LetC, 23)
                Panel_Buttons.Controls.Add(P)

                pos += LetC

                First = False

            Next

            ' The text box shows the item texts joined with backslashes: the items "C:" and "Data"
            ' give "C:\Data".
            txt_Path.Text = CurrentPath

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Inserts at the front when AddFirst is True and appends otherwise. It returns True on success
    ''' and False if the list throws. Nothing is redrawn until InitPath(False) runs.
    ''' </summary>
    Public Function AddPathItem(Text As String, Tag As Object, Optional AddFirst As Boolean = False)
        Dim NewPathItem As New PathItem
        Try
            NewPathItem.Text = Text
            NewPathItem.Tag = Tag
            If AddFirst = False Then
                _PathItems.Add(NewPathItem)
            Else
                _PathItems.Insert(0, NewPathItem)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Segments that are already drawn stay until InitPath runs again.
    ''' </summary>
    Public Sub ClearPathItems()
        _PathItems.Clear()
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Measures the text with the Graphics of a throwaway 1x1 bitmap, then disposes both.
    ''' </summary>
    Private Function MeasureString(ByVal Text As String, ByVal TextFont As Font) As SizeF
        Dim G As Graphics
        Dim BMP As Bitmap
        Dim SF As SizeF

        BMP = New Bitmap(1, 1)
        G = Graphics.FromImage(BMP)
        SF = G.MeasureString(Text, TextFont)
        G.Dispose()
        BMP.Dispose()

        Return SF
    End Function

#End Region

#Region "Form + Button Events"

    ''' <summary>
    ''' Only clicks on Panel_Buttons itself land here, because the labels sit in child panels. The
    ''' bar is swapped for the text box.
    ''' </summary>
    Private Sub Panel_Buttons_Click(sender As System.Object, e As System.EventArgs) Handles Panel_Buttons.Click
        Panel_Buttons.Visible = False
        Panel_Textbox.Visible = True
        txt_Path.Focus()
    End Sub

    ''' <summary>
    ''' Returns to button view. The text box contents are not parsed back into Path.
    ''' </summary>
    Private Sub txt_Path_LostFocus(sender As System.Object, e As System.EventArgs) Handles txt_Path.LostFocus
        Panel_Buttons.Visible = True
        Panel_Textbox.Visible = False
    End Sub

    ''' <summary>
    ''' Only KryptonLinkLabel senders raise PathItemClick; any other sender is ignored.
    ''' </summary>
    Private Sub Button_Click(sender As Object, e As EventArgs)
        Dim Button As KryptonLinkLabel
        Try
            Button = TryCast(sender, KryptonLinkLabel)
            If Button IsNot Nothing Then
                RaiseEvent PathItemClick(Button.Tag)
            End If
        Catch ex As Exception
            Throw
        End Try

    End Sub

#End Region

End Class
