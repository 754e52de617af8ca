' Combo box that draws each list entry itself, placing an image from its ImageList before the
' entry text, and shows the selected entry's image in a picture box next to the edit area. The
' constructor switches to fixed owner drawing so OnDrawItem runs for every entry, and
' ImageComboBoxItem objects supply the text and image index. When the selection changes, the
' matching image is copied to the private picture box and the edit child's left margin is widened
' through Win32 messages so that typed text starts to the right of the picture.
Option Strict On
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Runtime.InteropServices

Public Class ImageComboBox
    Inherits ComboBox

    Private Declare Function SendMessage Lib "user32" _
                                        Alias "SendMessageA" _
                                        (ByVal hwnd As IntPtr, _
                                        ByVal wMsg As Integer, _
                                        ByVal wParam As Integer, _
                                        ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Used to find the combo box's child window of class EDIT, which exists only when the combo
    ''' has an editable text portion.
    ''' </summary>
    Private Declare Function FindWindowEx Lib "user32" _
                                        Alias "FindWindowExA" _
                                        (ByVal hwndParent As IntPtr, _
                                        ByVal hwndChildAfter As IntPtr, _
                                        ByVal lpszClass As String, _
                                        ByVal lpszWindow As String) As Integer
    ''' <summary>
    ''' EM_SETMARGINS with the EC_LEFTMARGIN flag sets only the left margin of an edit control,
    ''' taking the pixel width from lParam.
    ''' </summary>
    Private Const EC_LEFTMARGIN As Integer = &H1
    Private Const EM_SETMARGINS As Integer = &HD3

    Private ListaImg1 As New ImageList
    Public Property ImageList() As ImageList
        Get
            Return ListaImg1
        End Get
        Set(ByVal Value As ImageList)
            ListaImg1 = Value
        End Set
    End Property

    'Cargar el dato de la Imagen
    Private PictureBox1 As New PictureBox

    Public Sub New()
        'Constructor
        MyBase.New()
        Me.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()

        'Cargar la Lista
        Dim oItem As New ImageComboBoxItem
        Dim Imagen As New System.Drawing.Size
        Dim Rect As New Rectangle
        Dim oBrush As New SolidBrush(e.ForeColor)

        Imagen = ListaImg1.ImageSize
        Rect = e.Bounds
        'Dibujar el item
        Try
            ' A negative index (the edit area with nothing selected) or an item that is not an
            ' ImageComboBoxItem throws here, and the Catch then draws plain text instead.
            oItem = CType(Me.Items(e.Index), ImageComboBoxItem)

            If oItem.ImageIndex <> -1 Then
                ImageList.Draw(e.Graphics, Rect.Left, Rect.Top, oItem.ImageIndex)
                ' The text is shifted right by the image width; for a 16x16 ImageSize and bounds
                ' starting at x = 0, the image covers 0 to 15 and the text starts at x = 16.
                e.Graphics.DrawString(oItem.Text, e.Font, oBrush, Rect.Left + Imagen.Width, Rect.Top)
            Else
                e.Graphics.DrawString(oItem.Text, e.Font, oBrush, Rect.Left, Rect.Top)
            End If
        Catch ex As Exception
            If e.Index <> -1 Then
                e.Graphics.DrawString(Me.Items(e.Index).ToString, e.Font, oBrush, Rect.Left, Rect.Top)
            Else
                e.Graphics.DrawString(Me.Text, e.Font, oBrush, Rect.Left, Rect.Top)
            End If
        Finally
            ' The brush is created on every draw call, so it is released on every path, including
            ' after a fallback draw.
            oBrush.Dispose()
        End Try

        MyBase.OnDrawItem(e)
    End Sub

    'In this function we pass the PictureBox to draw over the combobox

    Private Sub ComboBox_AddPicture(ByVal oPictureBox As PictureBox)
        Dim cbWhnd As IntPtr
        Dim ret As Integer
        cbWhnd = CType(FindWindowEx(CType(Me.Handle.ToInt32, IntPtr), CType(0, IntPtr), "EDIT", Nothing), IntPtr)
        ' A zero handle means there is no EDIT child, as with a drop-down-list style combo, and
        ' then neither the picture nor the margin is touched.
        If cbWhnd = CType(0, IntPtr) Then
        Else
            oPictureBox.BackColor = BackColor
            ' Left and Top are the combo's position in its parent's coordinates, so the picture
            ' sits 4 pixels in from the combo's left edge and 3 down from its top edge.
            oPictureBox.Location = New Point(Left + 4, Top + 3)
            oPictureBox.BringToFront()
            ' The margin is the picture width plus a 3-pixel gap; for example, a 16-pixel-wide
            ' picture gives a 19-pixel margin.
            ret = oPictureBox.Width + 3
            SendMessage(cbWhnd, EM_SETMARGINS, EC_LEFTMARGIN, ret)
        End If
    End Sub

    Private Sub ImageComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SelectedIndexChanged
        Dim iObtenido As ImageComboBoxItem = TryCast(SelectedItem, ImageComboBoxItem)
        ' The bounds check stops an item with a negative or too large index, or a selection that
        ' is not an ImageComboBoxItem, from touching the picture, which then keeps its previous
        ' image.
        If iObtenido IsNot Nothing AndAlso iObtenido.ImageIndex >= 0 AndAlso iObtenido.ImageIndex < ListaImg1.Images.Count Then
            PictureBox1.Image = ListaImg1.Images(iObtenido.ImageIndex)
            ComboBox_AddPicture(PictureBox1)
        End If
    End Sub

End Class
