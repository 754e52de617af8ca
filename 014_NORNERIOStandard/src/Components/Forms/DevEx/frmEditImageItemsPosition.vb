' Lets the user drag text and image items across a scaled picture and returns their new positions.
' Moving the mouse hit-tests item anchors, a press picks up the hovered item, further movement
' repaints it at the cursor, and release writes the cursor point into the item. Paint draws each
' item scaled by SV, using _Edit_Item and _Edit_Position for the dragged one and _Mouse_Item for
' the hover mark. On OK, positions are divided by SV before the dialog closes. With
' DisableFunctions set, the mouse handlers and item drawing do nothing and the dialog offers only
' a close button.
Namespace Components.Forms.DevEx
Public Class frmEditImageItemsPosition

#Region "Declarations"

    Private _ImageItemsImage As New List(Of clsImageItemImage)
    Private _ImageItemsText As New List(Of clsImageItemText)
    ''' <summary>
    ''' Cursor point in picture-box coordinates, updated on every move, where the dragged item is
    ''' drawn and where it lands on release.
    ''' </summary>
    Private _Edit_Position As Point
    ''' <summary>
    ''' Item picked up on mouse down, Nothing when no drag is under way; it holds either item type,
    ''' so readers test its type before casting.
    ''' </summary>
    Private _Edit_Item As Object
    ''' <summary>
    ''' Item whose anchor lies near the cursor while nothing is dragged; mouse down turns it into
    ''' _Edit_Item.
    ''' </summary>
    Private _Mouse_Item As Object
    Private _Mouse_Position As Point
    ''' <summary>
    ''' Cursor point from the previous move, used to size the repaint area during a drag.
    ''' </summary>
    Private _Last_Invalidate As Point
    Private _DisableFunctions As Boolean = False

    ''' <summary>
    ''' Started during a drag to force one full repaint 100 ms later, clearing traces left outside
    ''' the partial repaint areas.
    ''' </summary>
    Private WithEvents _Timer As New Timer()

#End Region

#Region "Properties"

    ''' <summary>
    ''' When True, dragging, item drawing and the position conversion on OK are all skipped.
    ''' </summary>
    Public Property DisableFunctions As Boolean
        Set(value As Boolean)
            Me._DisableFunctions = value
        End Set
        Get
            Return Me._DisableFunctions
        End Get
    End Property

    Public Property Image As Image
        Set(value As Image)
            Me.PictureBox.Image = value
        End Set
        Get
            Return Me.PictureBox.Image
        End Get
    End Property

    ''' <summary>
    ''' Finds an image item by key, ignoring case and surrounding spaces; the first match in list
    ''' order wins, and Nothing is returned when none matches.
    ''' </summary>
    Default Public ReadOnly Property ImageItemImage(Key As String) As clsImageItemImage
        Get
            For Each Item As clsImageItemImage In Me._ImageItemsImage
                If Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return Item
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same lookup as the default property, run over the text items.
    ''' </summary>
    Public ReadOnly Property ImageItemText(Key As String) As clsImageItemText
        Get
            For Each Item As clsImageItemText In Me._ImageItemsText
                If Item.Key.Trim.ToLower = Key.Trim.ToLower Then Return Item
            Next
            Return Nothing
        End Get
    End Property

    Public Property ImageItemsImage As List(Of clsImageItemImage)
        Set(value As List(Of clsImageItemImage))
            Me._ImageItemsImage = value
        End Set
        Get
            Return Me._ImageItemsImage
        End Get
    End Property

    Public Property ImageItemsText As List(Of clsImageItemText)
        Set(value As List(Of clsImageItemText))
            Me._ImageItemsText = value
        End Set
        Get
            Return Me._ImageItemsText
        End Get
    End Property

    ''' <summary>
    ''' Scale from image pixels to display pixels: the smaller of the width and height ratios, so
    ''' the whole image fits. For a 400x300 box and an 800x400 image the ratios are 0.5 and 0.75,
    ''' giving 0.5.
    ''' </summary>
    Private ReadOnly Property SV As Double
        Get
            Dim RV As Double
            Dim RV_Width As Double = Me.PictureBox.Width / Me.PictureBox.Image.Width
            Dim RV_Height As Double = Me.PictureBox.Height / Me.PictureBox.Image.Height

            RV = RV_Width

            If RV_Height < RV_Width Then
                RV = RV_Height
            End If

            Return RV
        End Get
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Releases each item image and the displayed image before disposing the form itself.
    ''' </summary>
    Public Overloads Sub Dispose()
        For Each Item As clsImageItemImage In Me._ImageItemsImage
            If Item.Image IsNot Nothing Then
                Item.Image.Dispose()
                Item.Image = Nothing
            End If
        Next
        Me.PictureBox.Image.Dispose()
        Me.PictureBox.Image = Nothing

        GC.Collect()

        MyBase.Dispose()
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Hit-tests the cursor against item anchor points; the comparisons are strict, so an anchor
    ''' counts only when it lies within 4 pixels on both axes. Text items are checked first and win
    ''' over an image at the same spot, and any exception yields Nothing.
    ''' </summary>
    Private Function GetMouseOverItem(MousePosition As Point) As Object

        Try
            Dim X_OK_1 As Integer = MousePosition.X - 5
            Dim Y_OK_1 As Integer = MousePosition.Y - 5
            Dim X_OK_2 As Integer = MousePosition.X + 5
            Dim Y_OK_2 As Integer = MousePosition.Y + 5

            For Each Item As clsImageItemText In Me._ImageItemsText
                If Item.Position.X > X_OK_1 And Item.Position.X < X_OK_2 And Item.Position.Y > Y_OK_1 And Item.Position.Y < Y_OK_2 Then Return Item
            Next

            For Each Item As clsImageItemImage In Me._ImageItemsImage
                If Item.Position.X > X_OK_1 And Item.Position.X < X_OK_2 And Item.Position.Y > Y_OK_1 And Item.Position.Y < Y_OK_2 Then Return Item
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Promotes the hovered item to the dragged item; pressing over empty space starts no drag.
    ''' </summary>
    Private Sub PictureBox_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox.MouseDown
        If Me.DisableFunctions = True Then Exit Sub
        If Me._Mouse_Item IsNot Nothing Then
            Me._Edit_Item = Me._Mouse_Item
            Me._Mouse_Item = Nothing
        End If
    End Sub

    Private Sub PictureBox_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox.MouseMove
        If Me.DisableFunctions = True Then Exit Sub
        ' Both points follow the cursor on every move, so _Edit_Position is current whenever
        ' MouseUp commits it.
        Me._Mouse_Position = e.Location
        Me._Edit_Position = e.Location

        ' Comparing a Point with Nothing tests for (0,0), so an unset value, or a cursor exactly
        ' at the origin, is seeded with the current point.
        If Me._Last_Invalidate = Nothing Then Me._Last_Invalidate = e.Location

        If Me._Edit_Item Is Nothing Then

            ' Hover mode repaints only a 20x20 square around the cursor, enough to redraw the 7x7
            ' handle mark.
            Me._Mouse_Item = GetMouseOverItem(e.Location)
            Me.PictureBox.Invalidate(New Rectangle(e.Location.X - 10, e.Location.Y - 10, 20, 20))

        Else

            Dim Edit_Size As Size
            Dim Edit_P2 As Point

            Me._Mouse_Item = Nothing

            If TypeOf Me._Edit_Item Is clsImageItemText Then

                ' This Size is the one stored by the last paint of the item while dragged: the
                ' measured text, or the unscaled image size.
                Edit_Size = DirectCast(Me._Edit_Item, clsImageItemText).Size

            ElseIf TypeOf Me._Edit_Item Is clsImageItemImage Then

                Edit_Size = DirectCast(Me._Edit_Item, clsImageItemImage).Size

            End If

            ' Bottom-right corner of the item placed at the new cursor point.
            Edit_P2 = New Point(e.Location.X + Edit_Size.Width, e.Location.Y + Edit_Size.Height)

            Dim X_ALT As Integer = Me._Last_Invalidate.X
            Dim X_NEU As Integer = Me._Last_Invalidate.X
            Dim Y_ALT As Integer = Me._Last_Invalidate.Y
            Dim Y_NEU As Integer = Me._Last_Invalidate.Y

            ' Bounds spanning the previous cursor point and the new corner, widened by 20 pixels
            ' on each side. Example: previous (100,50), cursor (110,60), size 40x20 gives corner
            ' (150,80), x 100..150, y 50..80, and the repaint rectangle (80,30,90,70).
            If Edit_P2.X < X_ALT Then X_ALT = Edit_P2.X
            If Edit_P2.X > X_NEU Then X_NEU = Edit_P2.X
            If Edit_P2.Y < Y_ALT Then Y_ALT = Edit_P2.Y
            If Edit_P2.Y > Y_NEU Then Y_NEU = Edit_P2.Y

            Me.PictureBox.Invalidate(New Rectangle(X_ALT - 20,
                                                   Y_ALT - 20,
                                                   X_NEU - X_ALT + 40,
                                                   Y_NEU - Y_ALT + 40))

            ' The partial rectangle can miss parts of the old drawing, so a full repaint follows
            ' through the timer.
            With Me._Timer
                .Interval = 100
                .Enabled = True
                .Start()
            End With

        End If

        ' Remembered so the next move's repaint area includes this point.
        Me._Last_Invalidate = e.Location

    End Sub

    ''' <summary>
    ''' Commits the drag: the item's Position becomes the last cursor point in picture-box
    ''' coordinates, then all drag state is cleared and the whole box is repainted.
    ''' </summary>
    Private Sub PictureBox_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox.MouseUp
        If Me.DisableFunctions = True Then Exit Sub
        If Me._Edit_Item IsNot Nothing Then
            If TypeOf Me._Edit_Item Is clsImageItemText Then
                DirectCast(Me._Edit_Item, clsImageItemText).Position = Me._Edit_Position
            ElseIf TypeOf Me._Edit_Item Is clsImageItemImage Then
                DirectCast(Me._Edit_Item, clsImageItemImage).Position = Me._Edit_Position
            End If
            Me._Edit_Position = Nothing
            Me._Edit_Item = Nothing
            Me._Mouse_Item = Nothing
        End If
        Me.PictureBox.Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the items over the image; any exception ends the pass silently.
    ''' </summary>
    Private Sub PictureBox_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox.Paint

        Try

            If Me.DisableFunctions = True Then Exit Sub

            For Each Item As clsImageItemText In Me._ImageItemsText

                ' The font size follows the display scale, so a 12-point font at SV 0.5 draws at
                ' 6.
                Using F As New Font(Item.Font.FontFamily, Item.Font.Size * Me.SV, Item.Font.Style, Item.Font.Unit), B As New SolidBrush(Item.Color)
                ' Untouched items are drawn at their Position with a black handle outline around
                ' the anchor; the dragged one is drawn at _Edit_Position with a red frame and a
                ' filled red handle.
                If Item IsNot Me._Edit_Item Then
                    '- draw Text
                    e.Graphics.DrawString(Item.Text, F, B, Item.Position)
                    '- draw Rectangle
                    Dim P As New Point(Item.Position.X - 3, Item.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, P.X, P.Y, 7, 7)
                Else
                    '- get Size
                    Dim S As SizeF = e.Graphics.MeasureString(Item.Text, F)
                    '- draw Rectangle
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(Me._Edit_Position, S.ToSize))
                    '- draw Text
                    e.Graphics.DrawString(Item.Text, F, B, Me._Edit_Position)
                    '- draw Rectangle
                    Dim P As New Point(Me._Edit_Position.X - 3, Me._Edit_Position.Y - 3)
                    ' The measured text size is then stored in Item.Size, which MouseMove reads to
                    ' size its repaint area.
                    Dim R As New Rectangle(Me._Edit_Position.X, Me._Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, R)
                    '- set Size
                    Item.Size = S.ToSize
                End If
                End Using

            Next

            ' Images are drawn scaled by SV, but the Size stored for the dragged one is the
            ' unscaled image size.
            For Each Item As clsImageItemImage In Me._ImageItemsImage
                If Item IsNot Me._Edit_Item Then
                    '- draw Image
                    e.Graphics.DrawImage(Item.Image, Item.Position.X, Item.Position.Y, CInt(Item.Image.Width * Me.SV), CInt(Item.Image.Height * Me.SV))
                    '- draw Rectangle
                    Dim P As New Point(Item.Position.X - 3, Item.Position.Y - 3)
                    e.Graphics.DrawRectangle(Pens.Black, P.X, P.Y, 7, 7)
                Else
                    e.Graphics.DrawImage(Item.Image, Me._Edit_Position.X, Me._Edit_Position.Y, CInt(Item.Image.Width * Me.SV), CInt(Item.Image.Height * Me.SV))
                    e.Graphics.DrawRectangle(Pens.Red, New Rectangle(Me._Edit_Position, New Size))
                    Dim P As New Point(Me._Edit_Position.X - 3, Me._Edit_Position.Y - 3)
                    Dim R As New Rectangle(Me._Edit_Position.X, Me._Edit_Position.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, R)
                    Item.Size = Item.Image.Size
                End If
            Next

            ' Hover feedback: the handle of the item under the cursor is filled in red.
            If Me._Mouse_Item IsNot Nothing Then
                If TypeOf Me._Mouse_Item Is clsImageItemText Then
                    Dim P As New Point(DirectCast(Me._Mouse_Item, clsImageItemText).Position.X - 3, DirectCast(Me._Mouse_Item, clsImageItemText).Position.Y - 3)
                    Dim R As New Rectangle(P.X, P.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, R)
                ElseIf TypeOf Me._Mouse_Item Is clsImageItemImage Then
                    Dim P As New Point(DirectCast(Me._Mouse_Item, clsImageItemImage).Position.X - 3, DirectCast(Me._Mouse_Item, clsImageItemImage).Position.Y - 3)
                    Dim R As New Rectangle(P.X, P.Y, 7, 7)
                    e.Graphics.FillRectangle(Brushes.Red, R)
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Fires once: it stops itself and repaints the whole box.
    ''' </summary>
    Private Sub _Timer_Tick(sender As Object, e As EventArgs) Handles _Timer.Tick
        With Me._Timer
            .Stop()
            .Enabled = False
        End With
        Me.PictureBox.Invalidate()
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Converts each stored position from display pixels back to image pixels by dividing by SV, so
    ''' (100,60) at SV 0.5 becomes (200,120); with DisableFunctions set the positions are returned
    ''' unchanged.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If Me.DisableFunctions = False Then

            For Each Item As clsImageItemText In Me._ImageItemsText
                Item.Position = New Point(Item.Position.X / Me.SV, Item.Position.Y / Me.SV)
            Next

            For Each Item As clsImageItemImage In Me._ImageItemsImage
                Item.Position = New Point(Item.Position.X / Me.SV, Item.Position.Y / Me.SV)
            Next

        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Read-only mode shows a single close button and maps Escape to the footer's accept button;
    ''' edit mode shows OK and Cancel and maps Escape to Cancel.
    ''' </summary>
    Private Sub frmEditImageItemsPosition_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If Me.DisableFunctions = True Then
            With Me.FormFooter
                .CancelButtonVisible = False
                .OKButtonVisible = True
                .OKButtonText = "&Schließen"
            End With
            Me.CancelButton = Me.FormFooter.AcceptButton
        Else
            With Me.FormFooter
                .CancelButtonVisible = True
                .OKButtonVisible = True
                .OKButtonText = "&OK"
            End With
            Me.CancelButton = Me.FormFooter.CancelButton
        End If
    End Sub

#End Region

End Class
End Namespace
