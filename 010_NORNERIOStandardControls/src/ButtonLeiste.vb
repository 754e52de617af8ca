' Renders a list of keyed items as a row or column of Krypton check buttons that behave like a
' single-choice group, and reports clicks through ButtonItemClick with the button's text and tag.
' The item list is the only record of state: every setter edits it and then calls Refresh, which
' throws away all child controls and builds a new button for each visible item. Because ButtonItem
' is a structure, each edit reads a copy from the list, changes it and writes it back. Getters for
' checked state and text read the live button, found by its Name, which Refresh sets to the item's
' key.
Imports System.ComponentModel

Public Class ButtonLeiste

    ''' <summary>
    ''' Raised only from Button_Click, after the clicked item has become the single checked one.
    ''' </summary>
    Public Event ButtonItemClick(ByVal Text As String, ByVal Tag As Object)

    ''' <summary>
    ''' Holds copies of ButtonItem values, so changing an element needs a read, a change and a write
    ''' back to the list.
    ''' </summary>
    Private _ButtonItems As New List(Of ButtonItem)
    Private _BackColor As Color = Drawing.Color.Transparent
    Private _ButtonStyle As ComponentFactory.Krypton.Toolkit.ButtonStyle = ComponentFactory.Krypton.Toolkit.ButtonStyle.Standalone
    Private _TextH As ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign = ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign.Inherit
    Private _IsVertical As Boolean = False

    Public Property TextH() As ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign
        Get
            Return _TextH
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.PaletteRelativeAlign)
            _TextH = value
            Me.Refresh()
        End Set
    End Property

    Public Property ButtonStyle() As ComponentFactory.Krypton.Toolkit.ButtonStyle
        Get
            Return _ButtonStyle
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.ButtonStyle)
            _ButtonStyle = value
            Me.Refresh()
        End Set
    End Property

    Public Property IsVertical() As Boolean
        Get
            Return _IsVertical
        End Get
        Set(ByVal value As Boolean)
            _IsVertical = value
            Me.Refresh()
        End Set
    End Property

    Public Overrides Property BackColor() As Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Drawing.Color)
            _BackColor = value
            ' Colours are compared by ARGB value because Color equality also compares names, so
            ' Color.FromArgb(0, 255, 255, 255) counts as transparent here.
            If _BackColor.ToArgb = Color.Transparent.ToArgb Then
                ' Color.Empty clears the panel's own colour settings instead of writing a
                ' transparent colour into every palette state.
                Me.KryptonPanel.BackColor = Drawing.Color.Empty
                Me.KryptonPanel.StateNormal.Color1 = Drawing.Color.Empty
                Me.KryptonPanel.StateDisabled.Color1 = Drawing.Color.Empty
                Me.KryptonPanel.StateCommon.Color1 = Drawing.Color.Empty
            Else
                Me.KryptonPanel.BackColor = _BackColor
                Me.KryptonPanel.StateNormal.Color1 = _BackColor
                Me.KryptonPanel.StateDisabled.Color1 = _BackColor
                Me.KryptonPanel.StateCommon.Color1 = _BackColor
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only empties the list; the buttons already drawn stay on screen until the next Refresh.
    ''' </summary>
    Public Sub Clear()
        _ButtonItems.Clear()
    End Sub

    ''' <summary>
    ''' Matches keys after trimming and lowercasing, so " Save" finds "save"; with no match it
    ''' returns a blank, invisible item whose Key is empty, which callers test for.
    ''' </summary>
    Public Function Item(ByVal Key As String) As ButtonItem
        Dim Be As New ButtonItem
        For Each ButtonItem As ButtonItem In _ButtonItems
            If ButtonItem.Key.Trim.ToLower = Key.Trim.ToLower Then
                Return ButtonItem
            End If
        Next
        Be.Key = ""
        Be.Checked = False
        Be.Tag = Nothing
        Be.Text = ""
        Be.Visible = False
        Return Be
    End Function

    Public Function RemoveItem(ByVal Key As String) As Boolean
        Dim Be As ButtonItem = Me.Item(Key)
        ' An empty Key means Item found nothing.
        If Be.Key <> "" Then
            _ButtonItems.Remove(Be)
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AddItem(ByVal Key As String, ByVal Text As String, Optional ByVal Tag As Object = Nothing) As Boolean
        Dim Be As New ButtonItem
        ' Rejects blank keys and keys already present under the same trimmed, case-insensitive
        ' comparison.
        If Key.Trim = "" Then
            Return False
        ElseIf Me.Item(Key).Key.Trim <> "" Then
            Return False
        End If
        Be.Key = Key
        Be.Checked = False
        Be.Tag = Tag
        Be.Text = Text
        Be.Visible = True
        _ButtonItems.Add(Be)
        Me.Refresh()
        Return True
    End Function

    Public Sub ClearChecked()
        Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        Dim Be As ButtonItem
        ' Each item is copied, changed and stored back, and its button is unchecked directly so
        ' the screen matches without a rebuild.
        For Pos As Integer = 0 To _ButtonItems.Count - 1
            Be = _ButtonItems(Pos)
            Be.Checked = False
            _ButtonItems(Pos) = Be
            Cb = CheckButton(Be.Key)
            If Cb IsNot Nothing Then Cb.Checked = False
        Next
    End Sub

    Public Function CheckButton(ByVal Key As String) As ComponentFactory.Krypton.Toolkit.KryptonCheckButton
        ' Searches child panels as well, since Refresh wraps each button in its own panel; the
        ' first control found is returned as a check button.
        Dim Controls() As Control = KryptonPanel.Controls.Find(Key, True)
        If Controls.Length > 0 Then
            Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = Controls(0)
            Return Cb
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The getter reports the live button, so an item that is hidden or not yet rendered reads as
    ''' False.
    ''' </summary>
    Default Public Property ItemChecked(ByVal Key As String) As Boolean
        Get
            Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = CheckButton(Key)
            If Cb Is Nothing Then
                Return False
            Else
                Return Cb.Checked
            End If
        End Get
        Set(ByVal value As Boolean)
            Dim Be As ButtonItem
            ' Setting one key clears the Checked flag of every other item, which keeps at most one
            ' item checked; setting False unchecks everything.
            For Pos As Integer = 0 To _ButtonItems.Count - 1
                If _ButtonItems(Pos).Key.Trim.ToLower = Key.Trim.ToLower Then
                    If _ButtonItems(Pos).Checked <> value Then
                        Be = _ButtonItems(Pos)
                        Be.Checked = value
                        ' Remove and insert at the same index puts the changed copy back at its
                        ' position.
                        _ButtonItems.RemoveAt(Pos)
                        _ButtonItems.Insert(Pos, Be)
                    End If
                Else
                    If _ButtonItems(Pos).Checked = True Then
                        Be = _ButtonItems(Pos)
                        Be.Checked = False
                        _ButtonItems.RemoveAt(Pos)
                        _ButtonItems.Insert(Pos, Be)
                    End If
                End If
            Next
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Reads the rendered text, which Refresh has trimmed, so it can differ from the stored text.
    ''' </summary>
    Public Property ItemText(ByVal Key As String) As String
        Get
            Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = CheckButton(Key)
            If Cb Is Nothing Then
                Return ""
            Else
                Return Cb.Text
            End If
        End Get
        Set(ByVal value As String)
            Dim Be As ButtonItem
            For Pos As Integer = 0 To _ButtonItems.Count - 1
                ' Only the first match is updated; the getter reads the button, so the new text
                ' shows after this rebuild.
                If _ButtonItems(Pos).Key.Trim.ToLower = Key.Trim.ToLower Then
                    If _ButtonItems(Pos).Text <> value Then
                        Be = _ButtonItems(Pos)
                        Be.Text = value
                        _ButtonItems.RemoveAt(Pos)
                        _ButtonItems.Insert(Pos, Be)
                    End If
                    Me.Refresh()
                    Exit For
                End If
            Next
            Me.Refresh()
        End Set
    End Property

    Public Property ItemVisible(ByVal Key As String) As Boolean
        Get
            ' An unknown key gives the blank item, so it reads as False.
            Dim Be As ButtonItem = Me.Item(Key)
            Return Be.Visible
        End Get
        Set(ByVal value As Boolean)
            Dim Be As ButtonItem
            For Pos As Integer = 0 To _ButtonItems.Count - 1
                If _ButtonItems(Pos).Key.Trim.ToLower = Key.Trim.ToLower Then
                    If _ButtonItems(Pos).Visible <> value Then
                        Be = _ButtonItems(Pos)
                        Be.Visible = value
                        _ButtonItems.RemoveAt(Pos)
                        _ButtonItems.Insert(Pos, Be)
                    End If
                    Me.Refresh()
                    Exit For
                End If
            Next

        End Set
    End Property

    Public Overrides Sub Refresh()
        Dim Pnl As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton

        Dim X As Integer = 1
        Dim Y As Integer = 1
        Dim W As Integer = 0
        Dim H As Integer = 0

        ' The old controls are copied out before Clear so they can still be disposed afterwards.
        Dim OldControls(KryptonPanel.Controls.Count - 1) As Control
        KryptonPanel.Controls.CopyTo(OldControls, 0)
        KryptonPanel.Controls.Clear()
        For Each OldControl As Control In OldControls
            OldControl.Dispose()
        Next
        If IsVertical Then
            Me.MinimumSize = New Drawing.Size(27, 40)
        Else
            Me.MinimumSize = New System.Drawing.Size(40, 27)
        End If

        ' Hidden items get no button, so CheckButton returns Nothing for them.
        For Each Be As ButtonItem In _ButtonItems
            If Not Be.Visible Then Continue For
            Pnl = New ComponentFactory.Krypton.Toolkit.KryptonPanel
            Pnl.Margin = New Padding(0)

            Cb = New ComponentFactory.Krypton.Toolkit.KryptonCheckButton
            With Cb
                .Name = Be.Key
                .Margin = New Padding(0)
                .Text = Be.Text.Trim
                .Tag = Be.Tag
                .Checked = Be.Checked
                .ButtonStyle = _ButtonStyle
                .AutoSize = True
                .AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                .StateNormal.Content.ShortText.TextH = _TextH
                .StateCheckedNormal.Content.ShortText.TextH = _TextH
                .StateCheckedPressed.Content.ShortText.TextH = _TextH
                .StateCheckedTracking.Content.ShortText.TextH = _TextH
                .StateCommon.Content.ShortText.TextH = _TextH
                .StateDisabled.Content.ShortText.TextH = _TextH
                .StatePressed.Content.ShortText.TextH = _TextH
                .StateTracking.Content.ShortText.TextH = _TextH
                ' Each rebuild creates new buttons, so the handler is attached here every time.
                AddHandler .Click, AddressOf Button_Click
            End With
            ' The button is added to its panel with AutoSize on so Width and Height give its
            ' natural size before the fixed size is set.
            Pnl.Controls.Add(Cb)
            W = Cb.Width
            H = Cb.Height
            ' Vertical layout stretches every button to the panel width and stacks them;
            ' horizontal layout keeps each natural width at a height of 25. With widths 50 and 60,
            ' the buttons go at X=1 and X=52, and X ends at 113.
            If IsVertical Then
                Pnl.Location = New Point(1, Y)
                Pnl.Size = New Size(KryptonPanel.Width - 2, H + 1)
                Cb.AutoSize = False
                Cb.Size = New Drawing.Size(KryptonPanel.Width - 3, H)
                Y += H + 1
            Else
                Pnl.Location = New Point(X, 1)
                Pnl.Size = New Size(W + 1, 25)
                Cb.AutoSize = False
                Cb.Size = New Drawing.Size(W, 25)
                X += W + 1
            End If
            KryptonPanel.Controls.Add(Pnl)
        Next
    End Sub

    ''' <summary>
    ''' Makes the clicked button the only checked one: all items and buttons are cleared, then the
    ''' item with the matching key and the button itself are checked before the event is raised.
    ''' </summary>
    Private Sub Button_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim Cb As ComponentFactory.Krypton.Toolkit.KryptonCheckButton = TryCast(Sender, ComponentFactory.Krypton.Toolkit.KryptonCheckButton)

        If Cb IsNot Nothing Then
            Me.ClearChecked()
            Dim Be As ButtonItem
            For Pos As Integer = 0 To _ButtonItems.Count - 1
                ' Compares the key exactly with the button Name, which Refresh set from the same
                ' key.
                If _ButtonItems(Pos).Key = Cb.Name Then
                    Be = _ButtonItems(Pos)
                    Be.Checked = True
                    _ButtonItems(Pos) = Be
                    Exit For
                End If
            Next
            Cb.Checked = True
            RaiseEvent ButtonItemClick(Cb.Text, Cb.Tag)
        End If
    End Sub

    Public Structure ButtonItem
        Public Checked As Boolean
        Public Key As String
        Public Text As String
        Public Tag As Object
        Public Visible As Boolean
    End Structure


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Set after InitializeComponent because the BackColor setter writes to KryptonPanel, which
        ' exists only from then on.
        Me.BackColor = Color.FromArgb(246, 249, 251)
        ' Add any initialization after the InitializeComponent() call.
    End Sub

End Class
