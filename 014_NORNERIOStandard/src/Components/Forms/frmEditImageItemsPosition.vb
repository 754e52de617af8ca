' Lets the user drag text and image overlay items to new positions on a zoomed picture. Hovering
' near an item's anchor point marks it in red; pressing the mouse picks it up, moving the mouse
' drags it, and releasing the mouse stores the new point on the item. The mouse handlers share the
' hovered item, the dragged item and the cursor position, and the Paint handler draws from that
' state. While the dialog is open, positions are PictureBox coordinates; OK divides them by the
' zoom factor SV to turn them back into image pixels.
Namespace Components.Forms
Public Class frmEditImageItemsPosition

#Region "Eigenschaften"
    Private _ImageItemsImage As New List(Of clsImageItemImage)
    Private _ImageItemsText As New List(Of clsImageItemText)
    Private _Edit_Position As Drawing.Point
    ''' <summary>
    ''' Item being dragged, either a clsImageItemText or a clsImageItemImage; Nothing when no drag
    ''' is in progress.
    ''' </summary>
    Private _Edit_Item As Object
    ''' <summary>
    ''' Item whose anchor is under the cursor while nothing is being dragged; MouseDown promotes it
    ''' to _Edit_Item.
    ''' </summary>
    Private _Mouse_Item As Object
    Private _Mouse_Position As Drawing.Point
    ''' <summary>
    ''' Cursor location from the previous MouseMove, used as one corner of the area repainted during
    ''' a drag.
    ''' </summary>
    Private _Last_Invalidate As Drawing.Point
    ''' <summary>
    ''' When True the form is view-only: the mouse handlers and item painting exit at once, and OK
    ''' leaves positions unscaled.
    ''' </summary>
    Private _DisableFunctions As Boolean = False
    Public Property DisableFunctions As Boolean
        Get
            Return Me._DisableFunctions
        End Get
        Set(value As Boolean)
            Me._DisableFunctions = value

        End Set
    End Property
    ''' <summary>
    ''' One-shot timer that a drag starts; its Tick forces a full repaint after the partial repaints
    ''' done in MouseMove.
    ''' </summary>
    Private WithEvents _Timer As New Timer

#End Region

#Region "abgeleitete Eigenschaften"
    Public Property Image As Drawing.Image
        Get
            Return PictureBox.Image
        End Get
        Set(value As Drawing.Image)
            PictureBox.Image = value
        End Set
    End Property
    ''' <summary>
    ''' Matches keys after trimming and lower-casing both sides, returns the first match in list
    ''' order, and returns Nothing when no item matches.
    ''' </summary>
    Default Public ReadOnly Property ImageItemImage(ByVal Key As String) As clsImageItemImage
        Get
            For Each _Item As clsImageItemImage In _ImageItemsImage
                If _Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return _Item
            Next
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ImageItemText(ByVal Key As String) As clsImageItemText
        Get
            For Each _Item As clsImageItemText In _ImageItemsText
                If _Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return _Item
            Next
            Return Nothing
        End Get
    End Property
    Public Property ImageItemsImage As List(Of clsImageItemImage)
        Get
            Return _ImageItemsImage
        End Get
        Set(value As List(Of clsImageItemImage))
            _ImageItemsImage = value
        End Set
    End Property
    Public Property ImageItemsText As List(Of clsImageItemText)
        Get
            Return _ImageItemsText
        End Get
        Set(value As List(Of clsImageItemText))
            _ImageItemsText = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Only turns the hovered item into the dragged item; the actual move happens in MouseMove and
    ''' is committed in MouseUp.
    ''' </summary>
    Private Sub PictureBox_MouseDown(sender As Object, e As Windows.Forms.MouseEventArgs) Handles PictureBox.MouseDown
        Try
            If Me.DisableFunctions Then Exit Sub
            If _Mouse_Item IsNot Nothing Then
                _Edit_Item = _Mouse_Item
                _Mouse_Item = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Disposes each item bitmap and the displayed picture before the base disposal; item Image
    ''' fields are set to Nothing afterward.
    ''' </summary>
    Public Overloads Sub Dispose()
        For Each _Item In Me._ImageItemsImage
            If _Item.Image IsNot Nothing Then
                _Item.Image.Dispose()
                _Item.Image = Nothing
            End If
        Next
        PictureBox.Image.Dispose()
        PictureBox.Image = Nothing
        MyBase.Dispose()
        GC.Collect()
    End Sub
    Private Sub PictureBox_MouseMove(sender As Object, e As Windows.Forms.MouseEventArgs) Handles PictureBox.MouseMove
        Try
            If Me.DisableFunctions Then Exit Sub
            _Mouse_Position = e.Location
            ' The edit position follows the cursor even when no drag is active, and MouseUp writes
            ' whatever value it holds at release.
            Me._Edit_Position = e.Location
            ' Nothing for a Point is (0,0), so the first move seeds the previous location with the
            ' current one.
            If _Last_Invalidate = Nothing Then _Last_Invalidate = e.Location
            If _Edit_Item Is Nothing Then
                _Mouse_Item = GetMouseOverItem(e.Location)
                ' Repaints a 20x20 square around the cursor so the red hover marker is drawn or
                ' cleared.
                PictureBox.Invalidate(New Drawing.Rectangle(e.Location.X - 10, e.Location.Y - 10, 20, 20))
            Else
                _Mouse_Item = Nothing
                ' The size comes from the value Paint last stored on the item, so the repainted
                ' area covers the item body as well as its anchor.
                Dim _Size As Drawing.Size
                If TypeOf _Edit_Item Is clsImageItemText Then
                    _Size = CType(_Edit_Item, clsImageItemText).Size
                ElseIf TypeOf _Edit_Item Is clsImageItemImage Then
                    _Size = CType(_Edit_Item, clsImageItemImage).Size
                End If
                ' The repainted area spans from the previous cursor location to the cursor plus
                ' item size, padded by 20 on each side. Example: previous (50,50), cursor (60,55),
                ' size 30x10 gives corner (90,65) and the rectangle (30,30,80,55).
                Dim rect_position As New Drawing.Point(e.Location.X + _Size.Width, e.Location.Y + _Size.Height)
                Dim _Minx As Integer = _Last_Invalidate.X
                Dim _Maxx As Integer = _Last_Invalidate.X
                Dim _Miny As Integer = _Last_Invalidate.Y
                Dim _Maxy As Integer = _Last_Invalidate.Y
                If rect_position.X < _Minx Then _Minx = rect_position.X
                If rect_position.X > _Maxx Then _Maxx = rect_position.X
                If rect_position.Y < _Miny Then _Miny = rect_position.Y
                If rect_position.Y > _Maxy Then _Maxy = rect_position.Y
                PictureBox.Invalidate(New Drawing.Rectangle(_Minx - 20, _Miny - 20, _Maxx - _Minx + 40, _Maxy - _Miny + 40))
                ' A 100 ms interval with Enabled and Start lets Tick repaint the whole box once
                ' after the drag has been moving.
                _Timer.Interval = 100
                _Timer.Enabled = True
                _Timer.Start()
            End If
            _Last_Invalidate = e.Location
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Hit test with strict inequalities over a ±5 window, so an anchor matches only within 4
    ''' pixels of the cursor on both axes. Text items are searched first, so a text anchor wins over
    ''' an image anchor at the same spot; within a list the first match wins.
    ''' </summary>
    Private Function GetMouseOverItem(ByVal MousePosition As Drawing.Point) As Object
        Try
            Dim _Minx As Integer = MousePosition.X - 5
            Dim _Miny As Integer = MousePosition.Y - 5
            Dim _Maxx As Integer = MousePosition.X + 5
            Dim _Maxy As Integer = MousePosition.Y + 5
            For Each _Image In Me._ImageItemsText
                If ((_Image.Position.X > _Minx) And (_Image.Position.X < _Maxx)) And _
              ((_Image.Position.Y > _Miny) And (_Image.Position.Y < _Maxy)) Then Return _Image
            Next
            For Each _Image In Me._ImageItemsImage
                If ((_Image.Position.X > _Minx) And (_Image.Position.X < _Maxx)) And _
              ((_Image.Position.Y > _Miny) And (_Image.Position.Y < _Maxy)) Then Return _Image
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Sub PictureBox_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles PictureBox.MouseUp
        Try
            If Me.DisableFunctions Then Exit Sub
            ' Commits the dragged position to the item itself, then clears all drag and hover
            ' state and repaints everything.
            If _Edit_Item IsNot Nothing Then
                If TypeOf _Edit_Item Is clsImageItemText Then
                    CType(_Edit_Item, clsImageItemText).Position = _Edit_Position
                ElseIf TypeOf _Edit_Item Is clsImageItemImage Then
                    CType(_Edit_Item, clsImageItemImage).Position = _Edit_Position
                End If
                _Edit_Position = Nothing
                _Edit_Item = Nothing
                _Mouse_Item = Nothing
            End If
            PictureBox.Invalidate()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Zoom factor for the picture: the smaller of the width and height ratios between box and
    ''' image. Example: box 400x300 and image 800x400 give 0.5 and 0.75, so SV is 0.5.
    ''' </summary>
    Private ReadOnly Property SV As Double
        Get
            Dim w_faktor As Double = PictureBox.Width / PictureBox.Image.Width
            Dim h_faktor As Double = PictureBox.Height / PictureBox.Image.Height
            SV = w_faktor
            If h_faktor < w_faktor Then SV = h_faktor
            Return SV
        End Get
    End Property
    Private Sub PictureBox_Paint(sender As Object, e As Windows.Forms.PaintEventArgs) Handles PictureBox.Paint
        Try
            If Me.DisableFunctions Then Exit Sub
            For Each _Text In Me._ImageItemsText
                ' The font size is scaled by SV so the text matches the zoomed picture. The
                ' scaled size is kept as a fraction.
                Using f As New drawing.font(_Text.Font.FontFamily, CSng(_Text.Font.Size * SV), _Text.Font.Style, _Text.Font.Unit), b As New Drawing.SolidBrush(_Text.Color)
                ' Items not being dragged are drawn at their stored position with a black 7x7
                ' anchor box offset by 3 so it is centred on the point.
                If _Text IsNot _Edit_Item Then
                    e.Graphics.DrawString(_Text.Text, f, b, _Text.Position)
                    Dim textpos As New Drawing.Point(_Text.Position.X - 3, _Text.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, textpos.X, textpos.Y, 7, 7)
                Else
                    ' The dragged text gets a red frame of its measured size at the cursor, and
                    ' that size is saved on the item for the invalidation bounds in MouseMove.
                    Dim _Size As Drawing.SizeF = e.Graphics.MeasureString(_Text.Text, f)
                    e.Graphics.DrawRectangle(Drawing.Pens.Red, New Drawing.Rectangle(Me._Edit_Position, _Size.ToSize))
                    e.Graphics.DrawString(_Text.Text, f, b, New Drawing.Point(_Edit_Position.X, _Edit_Position.Y))
                    Dim textpos As New Drawing.Point(_Edit_Position.X - 3, _Edit_Position.Y - 3)
                    Dim rect_position As New Drawing.Rectangle(Me._Edit_Position.X, _Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, rect_position)
                    _Text.Size = _Size.ToSize
                End If
                End Using
            Next
            For Each _Image In Me._ImageItemsImage
                If _Image IsNot _Edit_Item Then
                    ' Images are drawn scaled by SV, so they line up with the zoomed picture.
                    e.Graphics.DrawImage(_Image.Image, _Image.Position.X, _Image.Position.Y, CInt(_Image.Image.Width * Me.SV), CInt(_Image.Image.Height * Me.SV))
                    Dim imagepos As New Drawing.Point(_Image.Position.X - 3, _Image.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, imagepos.X, imagepos.Y, 7, 7)
                Else
                    e.Graphics.DrawImage(_Image.Image, _Edit_Position.X, Me._Edit_Position.Y, CInt(_Image.Image.Width * Me.SV), CInt(_Image.Image.Height * Me.SV))
                    e.Graphics.DrawRectangle(Drawing.Pens.Red, New Drawing.Rectangle(Me._Edit_Position, New Drawing.Size(0, 0)))
                    Dim imagepos As New Drawing.Point(_Edit_Position.X - 3, _Edit_Position.Y - 3)
                    Dim rect_position As New Drawing.Rectangle(Me._Edit_Position.X, _Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, rect_position)
                    ' The stored size is the unscaled bitmap size, while the drawn image is scaled
                    ' by SV.
                    _Image.Size = _Image.Image.Size
                End If
            Next
            ' Hover marker: a filled red 7x7 square centred on the anchor of the item under the
            ' cursor.
            If _Mouse_Item IsNot Nothing Then
                If TypeOf _Mouse_Item Is clsImageItemText Then
                    Dim itempos As New Drawing.Point(CType(_Mouse_Item, clsImageItemText).Position.X - 3, CType(_Mouse_Item, clsImageItemText).Position.Y - 3)
                    Dim rect_position As New Drawing.Rectangle(itempos.X, itempos.Y, 7, 7)
                    e.Graphics.FillRectangle(Drawing.Brushes.Red, rect_position)
                ElseIf TypeOf _Mouse_Item Is clsImageItemImage Then
                    Dim itempos As New Drawing.Point(CType(_Mouse_Item, clsImageItemImage).Position.X - 3, CType(_Mouse_Item, clsImageItemImage).Position.Y - 3)
                    Dim rect_position As New Drawing.Rectangle(itempos.X, itempos.Y, 7, 7)
                    e.Graphics.FillRectangle(Drawing.Brushes.Red, rect_position)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As System.EventArgs) Handles _Timer.Tick
        ' Stopping here makes the timer fire once per start.
        With _Timer
            .Stop()
            .Enabled = False
        End With
        PictureBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Closes without rescaling; positions already written by MouseUp stay on the items.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try
            If Not Me.DisableFunctions Then
                ' Converts display coordinates back to image pixels by dividing by SV, with CInt
                ' rounding. Example: SV 0.5 and position (100,40) give (200,80).
                For Each _Item As clsImageItemText In Me._ImageItemsText
                    _Item.Position = New Drawing.Point(CInt(_Item.Position.X / SV), CInt(_Item.Position.Y / SV))
                Next

                For Each _Item As clsImageItemImage In Me._ImageItemsImage
                    _Item.Position = New Drawing.Point(CInt(_Item.Position.X / SV), CInt(_Item.Position.Y / SV))
                Next
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmEditImageItemsPosition_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' In view-only mode only a single close button is shown; it still returns OK.
        If Me.DisableFunctions Then
            With Me.FormFooter
                .CancelButtonVisible = False
                .OKButtonVisible = True
                .OKButtonText = "&Schließen"
            End With
        Else
            With Me.FormFooter
                .CancelButtonVisible = True
                .OKButtonVisible = True
                .OKButtonText = "&OK"
            End With
        End If
    End Sub
End Class
End Namespace
