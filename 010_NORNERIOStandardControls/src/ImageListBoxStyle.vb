' Draws the entries of a Krypton list box, each with an optional image from an assigned ImageList
' to the left of its text. OnDrawItem reads the item at the draw index. An ImageListBoxItem whose
' image index is not -1 gets its image, with the text shifted right by the image width. Any other
' entry is drawn as plain text.
Option Explicit On

Imports System.Drawing
Imports System.Windows.Forms

Public Class ImageListBoxStyle
    Inherits ComponentFactory.Krypton.Toolkit.KryptonListBox

    Private _myImageList As ImageList 'does the ImageList to store images

    Public Property ImageList() As ImageList

        Get
            Return _myImageList
        End Get

        Set(ByVal value As ImageList)
            _myImageList = value
        End Set

    End Property

    Protected Sub OnDrawItem(ByVal e As DrawItemEventArgs)

        Try

            e.DrawBackground()
            e.DrawFocusRectangle()
            Dim r As Rectangle = e.Bounds
            ' The image width becomes the text offset below: for example, 16-pixel images push the
            ' text 16 pixels right. The ImageList property must be set before this line runs, or
            ' the outer handler absorbs the error and nothing more is drawn.
            Dim img As Size = _myImageList.ImageSize

            '' declares a ListBox "ImageListBoxItem" object 
            Try

                ' does new listBox item with the current item index
                Dim myItem As ImageListBoxItem = CType(Items(e.Index), ImageListBoxItem)

                ' does a ImageListbox Item if ImageIndex is not -1
                If myItem.ImageIndex <> -1 Then

                    ImageList.Draw(e.Graphics, r.Left, r.Top, myItem.ImageIndex)
                    e.Graphics.DrawString(myItem.Text, e.Font, New SolidBrush(e.ForeColor), r.Left + img.Width, r.Top)

                Else

                    e.Graphics.DrawString(myItem.Text, e.Font, New SolidBrush(e.ForeColor), r.Left, r.Top)

                End If

            Catch

                ' Reached when the entry is not an ImageListBoxItem or drawing it failed. Index -1
                ' means there is no entry, so the control's own Text is drawn instead.
                If e.Index <> -1 Then

                    e.Graphics.DrawString(Items(e.Index).ToString, e.Font, New SolidBrush(e.ForeColor), r.Left, r.Top)

                Else

                    e.Graphics.DrawString(Text, e.Font, New SolidBrush(e.ForeColor), r.Left, r.Top)

                End If

            End Try

        Catch ex As Exception

        End Try

    End Sub

End Class
