' Lets the user drag text and image items to new spots over a picture shown in PictureBox, then
' converts the chosen spots to image pixels on OK. When nothing is held, a mouse move looks for an
' item whose anchor point lies within a few pixels of the cursor and marks it as hovered. A mouse
' down turns the hovered item into the dragged item, later moves track the drag point, and mouse
' up writes that point into the item. Paint draws every item in both lists, drawing the dragged
' one at the drag point, and stores each item's size for the next move's repaint area. Positions
' stay in picture-box coordinates until OK divides them by SV.
Imports System.ComponentModel
Imports NORNERIO.Standard.Components

Partial Public Class frmEditImageItemsPosition

    Private _ImageItemsImage As New List(Of clsImageItemImage)
    Private _ImageItemsText As New List(Of clsImageItemText)
    ''' <summary>
    ''' Cursor location while dragging; Paint draws the dragged item here and MouseUp copies it into
    ''' the item's Position.
    ''' </summary>
    Private _Edit_Position As Point
    ''' <summary>
    ''' Holds either a clsImageItemText or a clsImageItemImage, or Nothing when no drag is running;
    ''' MouseDown sets it and MouseUp clears it.
    ''' </summary>
    Private _Edit_Item As Object
    ''' <summary>
    ''' Hovered item, found only while nothing is dragged; MouseDown promotes it to the dragged
    ''' item.
    ''' </summary>
    Private _Mouse_Item As Object
    Private _Mouse_Position As Point
    ''' <summary>
    ''' Cursor location from the previous move, used as one corner of the next partial repaint.
    ''' </summary>
    Private _Last_Invalidate As Point

    ''' <summary>
    ''' One-shot timer that schedules a full repaint shortly after dragging moves.
    ''' </summary>
    Private WithEvents _Timer As New Timer

    Public Property Image As Image
        Get
            Return PictureBox.Image
        End Get
        Set(value As Image)
            PictureBox.Image = value
        End Set
    End Property

    ''' <summary>
    ''' Matches keys ignoring case and surrounding spaces and returns the first hit or Nothing, so
    ''' "Logo " finds an item keyed "logo". Being the default property, form("x") reaches image
    ''' items only.
    ''' </summary>
    Default Public ReadOnly Property ImageItemImage(ByVal Key As String) As clsImageItemImage
        Get
            For Each Item In _ImageItemsImage
                If Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return Item
            Next
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Same lookup as the default property, but over the text items.
    ''' </summary>
    Public ReadOnly Property ImageItemText(ByVal Key As String) As clsImageItemText
        Get
            For Each Item In _ImageItemsText
                If Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return Item
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the given list itself, so drags change the caller's items in place.
    ''' </summary>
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

    Private Sub PictureBox_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox.MouseDown
        Try
            ' A drag starts only if a previous move found a hovered item; clicking empty space
            ' does nothing.
            If _Mouse_Item IsNot Nothing Then
                _Edit_Item = _Mouse_Item
                _Mouse_Item = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Releases every image item's bitmap and the displayed image before the base dispose, so the
    ''' items' images are unusable afterwards.
    ''' </summary>
    Public Overloads Sub Dispose()
        For Each Image As clsImageItemImage In _ImageItemsImage
            If Not Image.Image Is Nothing Then
                Image.Image.Dispose()
                Image.Image = Nothing
            End If
        Next
        PictureBox.Image.Dispose()
        PictureBox.Image = Nothing
        MyBase.Dispose()
        GC.Collect()
    End Sub
    Private Sub PictureBox_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseMove
        Try
            _Mouse_Position = e.Location
            _Edit_Position = e.Location
            ' Comparing a Point with Nothing tests for (0,0), so the first move seeds the previous
            ' location with the current one.
            If _Last_Invalidate = Nothing Then _Last_Invalidate = e.Location
            If _Edit_Item Is Nothing Then

                _Mouse_Item = GetMouseOverItem(e.Location)
                ' A 20x20 square around the cursor covers the 7x7 marker of any item within 4
                ' pixels, which is all a hover can change.
                PictureBox.Invalidate(New Rectangle(e.Location.X - 10, e.Location.Y - 10, 20, 20))

            Else

                _Mouse_Item = Nothing
                Dim Size As Size
                ' Size is whatever Paint last stored; for images it is the unscaled image size.
                If TypeOf _Edit_Item Is clsImageItemText Then
                    Size = DirectCast(_Edit_Item, clsImageItemText).Size
                ElseIf TypeOf _Edit_Item Is clsImageItemImage Then
                    Size = DirectCast(_Edit_Item, clsImageItemImage).Size
                End If

                Dim locEndOfLastImage As Point
                ' Far corner of the dragged item if its anchor sits at the cursor.
                locEndOfLastImage = New Point(e.Location.X + Size.Width, e.Location.Y + Size.Height)

                Dim _Last_InvalidateXmin As Integer = _Last_Invalidate.X
                Dim _Last_InvalidateXmax As Integer = _Last_Invalidate.X
                Dim _Last_InvalidateYmin As Integer = _Last_Invalidate.Y
                Dim _Last_InvalidateYmax As Integer = _Last_Invalidate.Y


                ' The repaint box spans the previous cursor and the new far corner, padded 20 on
                ' each side: previous (100,100), cursor (110,105), size 50x20 give corner
                ' (160,125) and rectangle (80,80,100,65).
                If locEndOfLastImage.X < _Last_InvalidateXmin Then _Last_InvalidateXmin = locEndOfLastImage.X
                If locEndOfLastImage.X > _Last_InvalidateXmax Then _Last_InvalidateXmax = locEndOfLastImage.X
                If locEndOfLastImage.Y < _Last_InvalidateYmin Then _Last_InvalidateYmin = locEndOfLastImage.Y
                If locEndOfLastImage.Y > _Last_InvalidateYmax Then _Last_InvalidateYmax = locEndOfLastImage.Y

                'Wenn die letzte Koordinate größer ist, dann wird ersteres größer gemacht
                'Wenn die letzte Koordinate kleiner ist, dann wird ersteres kleiner gemacht

                PictureBox.Invalidate(New Rectangle(_Last_InvalidateXmin - 20, _Last_InvalidateYmin - 20, _Last_InvalidateXmax - _Last_InvalidateXmin + 40, _Last_InvalidateYmax - _Last_InvalidateYmin + 40))
                ' Each move re-arms the timer, whose tick repaints the whole box and so covers
                ' anything the partial rectangles missed.
                With _Timer

                    .Interval = 100
                    .Enabled = True
                    .Start()
                End With

            End If
            ' Updated in both branches so the next repaint box starts here.
            _Last_Invalidate = e.Location
        Catch ex As Exception

        End Try
    End Sub
    Private Function GetMouseOverItem(ByVal MousePosition As Point) As Object
        Try

        
        Dim MouseRangeX_Min As Integer = MousePosition.X - 5
        Dim MouseRangeY_Min As Integer = MousePosition.Y - 5
        Dim MouseRangeX_Max As Integer = MousePosition.X + 5
        Dim MouseRangeY_Max As Integer = MousePosition.Y + 5
        For Each Item In _ImageItemsText
            ' The comparisons are strict, so the anchor must be within 4 pixels on each axis:
            ' cursor (50,50) finds (54,46) but not (55,50). Text items are tested first and win
            ' over image items at the same spot.
            If Item.Position.X > MouseRangeX_Min And Item.Position.X < MouseRangeX_Max And Item.Position.Y > MouseRangeY_Min And Item.Position.Y < MouseRangeY_Max Then Return Item
        Next
        For Each Item In _ImageItemsImage
            If Item.Position.X > MouseRangeX_Min And Item.Position.X < MouseRangeX_Max And Item.Position.Y > MouseRangeY_Min And Item.Position.Y < MouseRangeY_Max Then Return Item
   
        Next
        Return Nothing
            Catch ex As Exception
 Return Nothing
            End Try
    End Function

    Private Sub PictureBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox.MouseUp
        Try
            If _Edit_Item IsNot Nothing Then

                If TypeOf _Edit_Item Is clsImageItemText Then
                    ' Commits the drag point as the item's new position in picture-box
                    ' coordinates.
                    DirectCast(_Edit_Item, clsImageItemText).Position = _Edit_Position
                ElseIf TypeOf _Edit_Item Is clsImageItemImage Then
                    DirectCast(_Edit_Item, clsImageItemImage).Position = _Edit_Position
                End If
                _Edit_Position = New Point
                _Edit_Item = Nothing
                _Mouse_Item = Nothing
            End If
            ' Full repaint removes the red drag markers.
            PictureBox.Invalidate()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Scale that fits the whole image in the box, the smaller of the two axis ratios: box 400x300
    ''' and image 800x400 give 0.5 and 0.75, so 0.5.
    ''' </summary>
    Private ReadOnly Property SV As Double
        Get
            Dim svX As Double = (PictureBox.Width / PictureBox.Image.Width)
            Dim svY As Double = (PictureBox.Height / PictureBox.Image.Height)

            SV = svX
            If svY < svX Then SV = svY


        End Get
    End Property

    Private Sub PictureBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox.Paint
        Try

            For Each Item In _ImageItemsText
                ' Font size is scaled and rounded to a whole number, at least 1, so 12 at SV 0.25 becomes 3.
                Using Font As New Font(Item.Font.FontFamily, Math.Max(1, CInt(Item.Font.Size * SV)), Item.Font.Style, Item.Font.Unit), TextBrush As New SolidBrush(Item.Color)
                Dim _Point As Point
                If Item IsNot _Edit_Item Then


                    e.Graphics.DrawString(Item.Text, Font, TextBrush, Item.Position)

                    _Point = New Point(Item.Position.X - 3, Item.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, _Point.X, _Point.Y, 7, 7)


                Else
                    Dim Rect As Size = e.Graphics.MeasureString(Item.Text, Font).ToSize

                    ' The red frame uses the measured size of the scaled text.
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Edit_Position, Rect))

                    e.Graphics.DrawString(Item.Text, Font, TextBrush, _Edit_Position)

                    _Point = New Point(_Edit_Position.X - 3, _Edit_Position.Y - 3)
                    Dim r As New Rectangle(_Edit_Position.X, _Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, r)

                    ' The measured size is what the next MouseMove uses to size its repaint area.
                    Item.Size = Rect


                End If
                End Using

            Next
            For Each Item In _ImageItemsImage
                If Item IsNot _Edit_Item Then

                    ' Images are drawn scaled by SV with their top-left corner at the item
                    ' position.
                    e.Graphics.DrawImage(Item.Image, Item.Position.X, Item.Position.Y, CInt(Item.Image.Width * SV), CInt(Item.Image.Height * SV))
                    Dim _Point As Point = New Point(Item.Position.X - 3, Item.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, _Point.X, _Point.Y, 7, 7)

                Else

                    e.Graphics.DrawImage(Item.Image, _Edit_Position.X, _Edit_Position.Y, CInt(Item.Image.Width * SV), CInt(Item.Image.Height * SV))
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(_Edit_Position, New Size))

                    Dim _Point As Point = New Point(_Edit_Position.X - 3, _Edit_Position.Y - 3)
                    Dim r As New Rectangle(_Edit_Position.X, _Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, r)

                    ' Stores the unscaled size, although the image is drawn scaled.
                    Item.Size = Item.Image.Size

                End If
            Next
            ' The hovered item's marker is filled red over its black outline.
            If _Mouse_Item IsNot Nothing Then
                If TypeOf _Mouse_Item Is clsImageItemText Then
                    Dim _Position As Point = New Point(DirectCast(_Mouse_Item, clsImageItemText).Position.X - 3, DirectCast(_Mouse_Item, clsImageItemText).Position.Y - 3)
                    Dim r As New Rectangle(_Position.X, _Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, r)

                ElseIf TypeOf _Mouse_Item Is clsImageItemImage Then

                    Dim _Position As Point = New Point(DirectCast(_Mouse_Item, clsImageItemImage).Position.X - 3, DirectCast(_Mouse_Item, clsImageItemImage).Position.Y - 3)
                    Dim r As New Rectangle(_Position.X, _Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, r)
                End If
            End If
        Catch ex As Exception

        End Try
  
    End Sub

    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With _Timer
            .Stop()
            .Enabled = False
        End With
        PictureBox.Invalidate()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' Positions already committed by drags stay in the items; Cancel only skips the SV
        ' division and sets the dialog result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Try

  
        For Each Item In _ImageItemsText
            ' Converts box coordinates to image pixels, so (100,50) at SV 0.5 becomes (200,100);
            ' CInt rounds the result.
            Item.Position = New Point(CInt(Item.Position.X / SV), CInt(Item.Position.Y / SV))
        Next
        For Each Item In _ImageItemsImage
            Item.Position = New Point(CInt(Item.Position.X / SV), CInt(Item.Position.Y / SV))
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
            Catch ex As Exception

            End Try
    End Sub

    Private Sub frmEditImageItemsPosition_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try


        Catch ex As Exception

        End Try
    End Sub
End Class
