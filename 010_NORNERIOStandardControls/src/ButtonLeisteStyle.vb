' A user control that keeps an ordered list of keyed button entries and draws the visible ones as
' a single row of Krypton check buttons, acting like a tab strip with one selection. AddItem,
' RemoveItem, ItemVisible and ItemChecked change the list and then call Refresh, which throws away
' every drawn button and rebuilds the row from the list. Clicking a button goes through
' Button_Click, which unchecks all, checks the clicked one, records this in the list and raises
' ButtonItemClick. Drawn buttons are found again by name, because Refresh names each button after
' its item's key.
Imports ComponentFactory.Krypton.Toolkit

Public Class ButtonLeisteStyle
    Public Event ButtonItemClick(ByVal Text As String, ByVal Tag As Object)

    Private _ButtonItems As New List(Of ButtonItem)

    ''' <summary>
    ''' ButtonItem is a structure, so reading it from the list gives a copy. Any change must be
    ''' written back into the list, which is why the methods below copy, modify and store again.
    ''' </summary>
    Public Structure ButtonItem
        Public Key As String
        Public Tag As Object
        Public Text As String
        Public Checked As Boolean
        Public Visible As Boolean
    End Structure


#Region "Eigenschaften"
    Private _BackColor As System.Drawing.Color
    Public Overrides Property BackColor() As System.Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _BackColor = value
            ' The colour is set on the Normal, Disabled and Common states as well as on BackColor,
            ' so the panel's Krypton palette shows the same colour in every state.
            Me.KryptonPanel.BackColor = value
            Me.KryptonPanel.StateNormal.Color1 = value
            Me.KryptonPanel.StateDisabled.Color1 = value
            Me.KryptonPanel.StateCommon.Color1 = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only the list is emptied; the drawn buttons stay until the next Refresh.
    ''' </summary>
    Public Sub Clear()
        _ButtonItems.Clear()
    End Sub

    ''' <summary>
    ''' Keys match after trimming and lower-casing, so " Home" and "home" find the same item. If no
    ''' item matches, or an exception occurs, an empty item with Key "" is returned, and callers
    ''' treat that as "not found".
    ''' </summary>
    Public Function Item(ByVal Key As String) As ButtonItem
        Try
            For Each Element As ButtonItem In _ButtonItems
                If Element.Key.Trim.ToLower = Key.Trim.ToLower Then
                    Return Element
                End If
            Next
            Return New ButtonItem With {.Key = "", .Checked = False, .Tag = Nothing, .Text = "", .Visible = False}
        Catch ex As Exception
            Return New ButtonItem With {.Key = "", .Checked = False, .Tag = Nothing, .Text = "", .Visible = False}
        End Try
    End Function

    Public Function RemoveItem(ByVal Key As String) As Boolean
        Try
            Dim Element As ButtonItem = Me.Item(Key)
            If Element.Key <> "" Then
                ' List.Remove on a structure compares all fields and removes the first equal
                ' entry, which is the element Item just returned.
                _ButtonItems.Remove(Element)
                Me.Refresh()
                Return True
            End If

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function AddItem(ByVal Key As String, ByVal Text As String, ByVal Tag As Object) As Boolean
        Dim ButtonItemVar As ButtonItem

        Try
            If Key.Trim = "" Then Return False
            ' Duplicates are refused using the same case-insensitive match as Item, so the keys
            ' stay unique in that sense.
            If Me.Item(Key).Key.Trim <> "" Then Return False

            ButtonItemVar.Key = Key
            ButtonItemVar.Checked = False
            ButtonItemVar.Tag = Tag
            ButtonItemVar.Text = Text
            ButtonItemVar.Visible = True

            _ButtonItems.Add(ButtonItemVar)

            Me.Refresh()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub New()
        InitializeComponent()
        ' This is set after InitializeComponent because the BackColor setter needs KryptonPanel to
        ' exist.
        Me.BackColor = Color.FromArgb(246, 249, 251)
    End Sub


    ''' <summary>
    ''' Both the stored flags and the live buttons are cleared, so the list and the screen agree
    ''' without a Refresh.
    ''' </summary>
    Public Sub ClearChecked()
        Try
            For i As Integer = 0 To _ButtonItems.Count - 1
                Dim Element As ButtonItem = _ButtonItems(i)
                Element.Checked = False
                _ButtonItems(i) = Element
                Dim CheckButton As KryptonCheckButton = Me.CheckButton(Element.Key)
                If CheckButton IsNot Nothing Then
                    CheckButton.Checked = False
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim sendingItem As KryptonCheckButton = TryCast(sender, KryptonCheckButton)
            If sendingItem IsNot Nothing Then
                Me.ClearChecked()
                sendingItem.Checked = True
                For i As Integer = 0 To _ButtonItems.Count - 1
                    ' This compares exactly with the button name, which Refresh set to the item's
                    ' key.
                    If _ButtonItems(i).Key = sendingItem.Name Then
                        Dim ButtonItemVar As ButtonItem = _ButtonItems(i)
                        ButtonItemVar.Checked = True
                        _ButtonItems(i) = ButtonItemVar
                        Exit For
                    End If
                Next
                RaiseEvent ButtonItemClick(sendingItem.Text, sendingItem.Tag)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Function CheckButton(ByVal Key As String) As KryptonCheckButton
        Try
            Dim Controls() = Me.KryptonPanel.Controls.Find(Key, True)
            If Controls.Length > 0 Then
                Dim CheckButtonVar As KryptonCheckButton = Controls(0)
                Return CheckButtonVar
            End If

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The getter reads the live button, so an item that is hidden or not yet drawn reports False.
    ''' The setter keeps only one item selected: the matching item gets the value and every other
    ''' item is unchecked.
    ''' </summary>
    Default Public Property ItemChecked(ByVal Key As String) As Boolean
        Get
            Dim CheckButton As KryptonCheckButton = Me.CheckButton(Key)
            If CheckButton Is Nothing Then Return False
            Return CheckButton.Checked
        End Get
        Set(ByVal value As Boolean)
            For i As Integer = 0 To _ButtonItems.Count - 1
                If _ButtonItems(i).Key.Trim.ToLower = Key.Trim.ToLower Then
                    If _ButtonItems(i).Checked <> value Then
                        Dim ButtonItemVar As ButtonItem = _ButtonItems(i)
                        ButtonItemVar.Checked = value
                        ' RemoveAt followed by Insert at the same index writes the changed copy
                        ' back without changing the order.
                        _ButtonItems.RemoveAt(i)
                        _ButtonItems.Insert(i, ButtonItemVar)
                    End If
                Else
                    If _ButtonItems(i).Checked = True Then
                        Dim ButtonItemVar As ButtonItem = _ButtonItems(i)
                        ButtonItemVar.Checked = False
                        _ButtonItems.RemoveAt(i)
                        _ButtonItems.Insert(i, ButtonItemVar)
                    End If
                End If
            Next
            Me.Refresh()
        End Set
    End Property

    Public Property ItemVisible(ByVal Key As String) As Boolean
        Get
            Return Me.Item(Key).Visible
        End Get
        Set(ByVal value As Boolean)
            ' Only the first matching item is changed, and Refresh runs only when the value
            ' actually changes.
            For i As Integer = 0 To _ButtonItems.Count - 1
                Dim ButtonItemVar As ButtonItem = _ButtonItems(i)
                If ButtonItemVar.Key.Trim.ToLower = Key.Trim.ToLower Then
                    If _ButtonItems(i).Visible <> value Then
                        Dim ButtonItemVar1 As ButtonItem = _ButtonItems(i)
                        ButtonItemVar1.Visible = value
                        _ButtonItems.RemoveAt(i)
                        _ButtonItems.Insert(i, ButtonItemVar1)
                        Me.Refresh()
                        Exit Property
                    End If
                End If
            Next
        End Set
    End Property

    Public Overrides Sub Refresh()
        Dim Position As Integer = 1
        Dim Width As Integer = 0

        Try
            ' Disposing a child removes it from the collection, so index 0 moves to the next child
            ' and the loop ends when the panel is empty.
            Do While Me.KryptonPanel.Controls.Count > 0
                Me.KryptonPanel.Controls(0).Dispose()
            Loop
            For Each Element As ButtonItem In _ButtonItems
                If Element.Visible = False Then Continue For

                Dim PanelVar As New KryptonPanel
                PanelVar.Margin = New Padding(0)

                Dim ButtonVar As New KryptonCheckButton
                ButtonVar.Name = Element.Key
                ButtonVar.Margin = New Padding(0)
                ButtonVar.Text = Element.Text.Trim
                ButtonVar.Tag = Element.Tag
                ButtonVar.Checked = Element.Checked

                ButtonVar.AutoSize = True
                ButtonVar.AutoSizeMode = Windows.Forms.AutoSizeMode.GrowAndShrink
                AddHandler ButtonVar.Click, AddressOf Me.Button_Click

                ' Panels are placed left to right with a 1-pixel gap. For example, button widths
                ' of 60 and 80 give x positions of 1, 62 and 143.
                PanelVar.Location = New Point(Position, 1)
                PanelVar.Controls.Add(ButtonVar)
                ' AutoSize is switched on to measure the natural width of the text. Then it is
                ' switched off so the width can be kept and the height fixed at 25.
                With ButtonVar
                    .AutoSize = True
                    Width = .Width
                    .AutoSize = False
                    .Size = New System.Drawing.Size(Width, 25)
                End With
                PanelVar.Size = New System.Drawing.Size(Width + 1, 25)
                Me.KryptonPanel.Controls.Add(PanelVar)

                Position = Position + Width + 1
            Next
        Catch ex As Exception
        End Try
    End Sub
End Class
