' A Krypton combo box that owner-draws each list entry as an optional image from its ImageList
' followed by the entry's text. It also puts the selected entry's image in a picture box beside
' the edit area. The constructor makes the inner ComboBox fire DrawItem, which is routed to
' OnDrawItem. When the selection changes to an item with a valid image index, that image is loaded
' into PictureBox1. ComboBox_AddPicture then positions the picture box and widens the edit
' control's left margin.
Imports ComponentFactory.Krypton.Toolkit
Public Class ImageComboBoxStyle
    Inherits KryptonComboBox
    Public Property ImageList() As ImageList
        Get
            Return ListaImg1
        End Get
        Set(ByVal value As ImageList)
            ListaImg1 = value
        End Set
    End Property
    Private Const EC_LEFTMARGIN As Integer = &H1
    Private Const EM_SETMARGINS As Integer = &HD3
    Private Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Declare Ansi Function FindWindowEx Lib "user32" Alias "FindWindowExA" (ByVal hwndParent As IntPtr, ByVal hwndChildAfter As IntPtr, ByVal lpszClass As String, ByVal lpszWindow As String) As Integer
    Private ListaImg1 As New ImageList
    Private PictureBox1 As New PictureBox
    Public Sub New()
        ' Fixed owner drawing is what makes the inner ComboBox raise DrawItem, so without it
        ' OnDrawItem would never run.
        ComboBox.DrawMode = DrawMode.OwnerDrawFixed
        AddHandler ComboBox.DrawItem, Sub(s As Object, ev As DrawItemEventArgs) OnDrawItem(ev)
    End Sub
    Protected Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim item As New ImageComboBoxItem()
        Dim mSize As New System.Drawing.Size
        ' Text is shifted right by the image width, so with 16x16 images the text starts 16 pixels
        ' after the item's left edge.
        mSize = ListaImg1.ImageSize
        Dim Rect = New System.Drawing.Rectangle
        Rect = e.Bounds
        Dim oBrush As New SolidBrush(e.ForeColor)
        Try
            ' A non-ImageComboBoxItem entry makes this cast throw, and the Catch then draws the
            ' entry's ToString. An index of -1 has no item and draws the control's Text instead.
            item = CType(Items(e.Index), ImageComboBoxItem)
            If item.ImageIndex <> -1 Then
                ' Draw the image.
                ImageList.Draw(e.Graphics, Rect.Left, Rect.Top, item.ImageIndex)
                ' Draw the text.
                e.Graphics.DrawString(item.Text, e.Font, oBrush, Rect.Left + mSize.Width, Rect.Top)
            Else
                ' Draw the text.
                e.Graphics.DrawString(item.Text, e.Font, oBrush, Rect.Left, Rect.Top)
            End If
        Catch ex As Exception
            If e.Index <> -1 Then
                e.Graphics.DrawString(Items(e.Index).ToString(), e.Font, oBrush, Rect.Left, Rect.Top)
            Else
                e.Graphics.DrawString(Text, e.Font, oBrush, Rect.Left, Rect.Top)
            End If
        Finally
            oBrush.Dispose()
        End Try
    End Sub
    Private Sub ComboBox_AddPicture(ByVal oPictureBox As PictureBox)
        Dim hWndTextBox As IntPtr
        Dim iRightMargin As Integer
        With Me
            ' A zero result means no EDIT child window was found, and nothing is changed.
            hWndTextBox = CType(FindWindowEx(CType(.Handle.ToInt32, IntPtr), CType(0, IntPtr), "EDIT", Nothing), IntPtr)
            If Not hWndTextBox = CType(0, IntPtr) Then
                oPictureBox.BackColor = .BackColor
                oPictureBox.Location = New Point(.Left + 4, .Top + 3)
                oPictureBox.BringToFront()
                ' A 16-pixel-wide picture gives a 19-pixel left margin, keeping typed text clear
                ' of the image.
                iRightMargin = oPictureBox.Width + 3
                SendMessage(hWndTextBox, EM_SETMARGINS, EC_LEFTMARGIN, iRightMargin)
            End If
        End With
    End Sub
    Private Sub ImageComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
        Dim iComboBoxItem As ImageComboBoxItem = TryCast(Me.SelectedItem, ImageComboBoxItem)
        ' The upper bound check keeps Images.Item from receiving an index past the end of the
        ' list.
        If iComboBoxItem Is Nothing = False AndAlso iComboBoxItem.ImageIndex <> -1 AndAlso iComboBoxItem.ImageIndex < ListaImg1.Images.Count Then
            PictureBox1.Image = ListaImg1.Images.Item(iComboBoxItem.ImageIndex)
            ComboBox_AddPicture(PictureBox1)
        End If
    End Sub
End Class
