' A ListBox that draws its own rows so that each entry can show an image from an assigned
' ImageList, followed by its text. ImageListBoxItem carries the text, an image index and a free
' Tag. OnDrawItem reads the item at the row's index; if it has an index other than -1 and a list
' is set, it paints the image at the row's left edge and the text shifted right by the list's
' image width. Other entries fall back to plain text.
Option Explicit On
Option Strict Off

Imports System.Windows.Forms

Public Class ImageListBox
    Inherits ListBox

    Public Property ImageList() As ImageList
        Get
            Return Me._myImageList
        End Get
        Set(ByVal value As ImageList)
            Me._myImageList = value
        End Set
    End Property
    Private _myImageList As ImageList

    Public Sub New()
        MyBase.New()
        ' OwnerDrawFixed makes the ListBox call OnDrawItem for each row at one fixed height
        ' instead of painting the items itself.
        Me.DrawMode = DrawMode.OwnerDrawFixed
    End Sub
    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        Try

            Dim item As ImageListBoxItem

            e.DrawBackground()

            e.DrawFocusRectangle()

            Dim ItemBounds As Rectangle
            ItemBounds = e.Bounds
            Dim ImageSize As System.Drawing.Size
            ' Without an assigned ImageList the size stays empty and items are drawn as text
            ' only.
            If _myImageList IsNot Nothing Then ImageSize = _myImageList.ImageSize
            Using textBrush As New SolidBrush(e.ForeColor)
            Try
                ' The cast throws when the entry is not an ImageListBoxItem, and Items.Item throws
                ' for index -1, which is the index passed when an empty list is painted. Both
                ' cases land in the Catch below.
                item = CType(Items.Item(e.Index), ImageListBoxItem)
                If item.ImageIndex <> -1 AndAlso _myImageList IsNot Nothing Then
                    ImageList.Draw(e.Graphics, ItemBounds.Left, ItemBounds.Top, item.ImageIndex)
                    ' Text starts right after the image, e.g. with 16x16 images and a row at Left
                    ' 0 the text is drawn from x = 16.
                    e.Graphics.DrawString(item.Text, e.Font, textBrush, ItemBounds.Left + ImageSize.Width, ItemBounds.Top)

                Else
                    e.Graphics.DrawString(item.Text, e.Font, textBrush, ItemBounds.Left, ItemBounds.Top)
                End If
            Catch
                ' A non-item entry is drawn through its ToString; with no valid index, the
                ' control's own Text is drawn instead.
                If e.Index <> -1 Then
                    e.Graphics.DrawString(Items(e.Index).ToString, e.Font, textBrush, ItemBounds.Left, ItemBounds.Top)
                Else
                    e.Graphics.DrawString(Me.Text, e.Font, textBrush, ItemBounds.Left, ItemBounds.Top)
                End If

            End Try
            End Using


            MyBase.OnDrawItem(e)
        Catch ex As Exception

        End Try

    End Sub
End Class

Public Class ImageListBoxItem
    Private _myText As String
    Private _myImageIndex As Integer
    Private _myTag As Object
    Public Property Tag() As Object
        Get
            Return Me._myTag
        End Get
        Set(ByVal value As Object)
            Me._myTag = CType(value, Object)
        End Set
    End Property
    Public Property Text() As String
        Get
            Return Me._myText
        End Get
        Set(ByVal value As String)
            Me._myText = value
        End Set
    End Property
    Public Property ImageIndex() As Integer
        Get
            Return Me._myImageIndex
        End Get
        Set(ByVal value As Integer)
            Me._myImageIndex = value
        End Set
    End Property

    ''' <summary>
    ''' An image index of -1, which the shorter constructors pass, means the row shows no image.
    ''' </summary>
    Public Sub New(ByVal text As String, ByVal index As Integer)
        Me._myText = text
        Me._myImageIndex = index
    End Sub
    Public Sub New(ByVal text As String)
        MyClass.New(text, -1)
    End Sub
    Public Sub New()
        MyClass.New("")
    End Sub

    ''' <summary>
    ''' Returning Text means any code that shows this entry as a string shows its caption.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me._myText
    End Function
End Class
