' Stand-in for DevExpress XtraBars (gallery control, bar item links), written from this repository's callers (part 010); not the vendor's code.
' The gallery hands on to a ListView in LargeIcon view: every gallery item is a list item showing its picture.
Imports System.ComponentModel

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    ''' <summary>The place of an item in a menu; BeginGroup puts a separator before it.</summary>
    Partial Public Class BarItemLink
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
    End Class

    Partial Public Class BarItem
        Public Property AccessibleName As String = ""
        Public Property AccessibleDescription As String = ""
        Public Property Visibility As BarItemVisibility = BarItemVisibility.Always
    End Class

    Partial Public Class PopupMenu
        Friend ReadOnly Links As New Dictionary(Of BarItem, BarItemLink)
    End Class

End Namespace

Namespace DevExpress.Utils

    Partial Public Class ImageOptions
        Public Property LargeImage As Image
    End Class

End Namespace

Namespace DevExpress.Utils

    ' Kept out of a namespace DevExpress.Utils.Drawing: such a namespace would hide System.Drawing
    ' for the files that write Drawing.X under Imports DevExpress.Utils.
    Public Enum ImageLayoutMode
        [Default]
        ZoomInside
        Stretch
        Squeeze
        MiddleCenter
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Ribbon.Gallery

    Public Enum ItemCheckMode
        None
        SingleCheck
        Multiple
        SingleRadio
    End Enum

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Partial Public Class GalleryItem
        Public ReadOnly Property ImageOptions As New DevExpress.Utils.ImageOptions
        Public Property Caption As String = ""
        Public Property Hint As String = ""
        Public Property Tag As Object
        Public Property Value As Object
        Public Property AccessibleName As String = ""
        Public Property AccessibleDescription As String = ""
        Friend Property Gallery As BaseGallery
        Private _Checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                If Gallery IsNot Nothing Then
                    Gallery.SetItemCheck(Me, value)
                Else
                    _Checked = value
                End If
            End Set
        End Property
        Friend Sub CheckedSetzen(value As Boolean)
            _Checked = value
        End Sub
    End Class

    Partial Public Class GalleryItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of GalleryItem)
        Friend Group As GalleryItemGroup
        Protected Overrides Sub InsertItem(index As Integer, item As GalleryItem)
            MyBase.InsertItem(index, item)
            Geaendert()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Geaendert()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Geaendert()
        End Sub
        Private Sub Geaendert()
            If Group IsNot Nothing AndAlso Group.Gallery IsNot Nothing Then Group.Gallery.Neuaufbau()
        End Sub
    End Class

    Partial Public Class GalleryItemGroup
        Public Sub New()
            Items = New GalleryItemCollection With {.Group = Me}
        End Sub
        Public ReadOnly Property Items As GalleryItemCollection
        Public Property Caption As String = ""
        Friend Property Gallery As BaseGallery
    End Class

    Partial Public Class GalleryItemGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of GalleryItemGroup)
        Friend Gallery As BaseGallery
        Protected Overrides Sub InsertItem(index As Integer, item As GalleryItemGroup)
            MyBase.InsertItem(index, item)
            item.Gallery = Gallery
            Gallery?.Neuaufbau()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Gallery = Nothing
            MyBase.RemoveItem(index)
            Gallery?.Neuaufbau()
        End Sub
    End Class

    Public Class GalleryItemClickEventArgs
        Inherits EventArgs
        Public Sub New(gallery As BaseGallery, item As GalleryItem)
            Me.Gallery = gallery
            Me.Item = item
        End Sub
        Public ReadOnly Property Gallery As BaseGallery
        Public ReadOnly Property Item As GalleryItem
    End Class

    Public Delegate Sub GalleryItemClickEventHandler(sender As Object, e As GalleryItemClickEventArgs)

    ''' <summary>The items, groups and options of a gallery.</summary>
    Partial Public Class BaseGallery
        Friend Owner As GalleryControl
        Private _Update As Integer

        Public Sub New()
            Groups = New GalleryItemGroupCollection With {.Gallery = Me}
        End Sub

        Public ReadOnly Property Groups As GalleryItemGroupCollection
        Public Property AllowHoverImages As Boolean
        ''' <summary>
        ''' Only stored here: a click on empty space reaches Klick with no item and leaves every
        ''' check as it is, unlike a DevExpress gallery, where this option clears the selection on
        ''' such a click.
        ''' </summary>
        Public Property ClearSelectionOnClickEmptySpace As Boolean
        Public Property DrawImageBackground As Boolean = True
        Public Property ItemCheckMode As DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode = DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.None
        Public Property ItemImageLayout As DevExpress.Utils.ImageLayoutMode = DevExpress.Utils.ImageLayoutMode.Default
        ''' <summary>
        ''' Orientation, RowCount, the paddings and DistanceBetweenItems are only stored in this
        ''' stub; the ListView lays out its large icons by itself, while a DevExpress gallery
        ''' arranges its items by these options.
        ''' </summary>
        Public Property Orientation As Orientation = Orientation.Vertical
        Public Property RowCount As Integer
        ''' <summary>
        ''' Groups are not shown in this stub: Neuaufbau lists the items of all groups one after
        ''' another with no captions, whatever ShowGroupCaption says, while a DevExpress gallery
        ''' draws each group under its caption.
        ''' </summary>
        Public Property ShowGroupCaption As Boolean = True
        Public Property ShowItemText As Boolean = True
        Public Property GroupContentMargin As New Padding(4)
        Public Property ItemImagePadding As New Padding(2)
        Public Property DistanceBetweenItems As Integer = 4
        Public Event ItemClick As GalleryItemClickEventHandler
        Public Event ItemDoubleClick As GalleryItemClickEventHandler

        Private _ImageSize As New Size(64, 64)
        Public Property ImageSize As Size
            Get
                Return _ImageSize
            End Get
            Set(value As Size)
                _ImageSize = value
                Neuaufbau()
            End Set
        End Property

        Public Sub BeginUpdate()
            _Update += 1
        End Sub

        Public Sub EndUpdate()
            _Update = Math.Max(0, _Update - 1)
            Neuaufbau()
        End Sub

        Public Iterator Function GetAllItems() As IEnumerable(Of GalleryItem)
            For Each g In Groups
                For Each it In g.Items
                    Yield it
                Next
            Next
        End Function

        Public Sub SetItemCheck(item As GalleryItem, isChecked As Boolean)
            If item Is Nothing Then Return
            If isChecked AndAlso (ItemCheckMode = DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.SingleCheck OrElse ItemCheckMode = DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.SingleRadio) Then
                For Each other In GetAllItems()
                    If other IsNot item Then other.CheckedSetzen(False)
                Next
            End If
            item.CheckedSetzen(isChecked)
            Owner?.AuswahlZeigen()
        End Sub

        Friend Sub Neuaufbau()
            For Each g In Groups
                g.Gallery = Me
                For Each it In g.Items
                    it.Gallery = Me
                Next
            Next
            If _Update = 0 Then Owner?.Neuaufbau()
        End Sub

        Friend Sub Klick(item As GalleryItem, doppelt As Boolean)
            If item Is Nothing Then Return
            If Not doppelt AndAlso ItemCheckMode <> DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.None Then
                SetItemCheck(item, If(ItemCheckMode = DevExpress.XtraBars.Ribbon.Gallery.ItemCheckMode.Multiple, Not item.Checked, True))
            End If
            If doppelt Then
                RaiseEvent ItemDoubleClick(Owner, New GalleryItemClickEventArgs(Me, item))
            Else
                RaiseEvent ItemClick(Owner, New GalleryItemClickEventArgs(Me, item))
            End If
        End Sub
    End Class

    Partial Public Class StandaloneGallery
        Inherits BaseGallery

        ''' <summary>Scrolls the item into view.</summary>
        Public Sub MakeVisible(item As GalleryItem)
            Owner?.Zeigen(item)
        End Sub

        ''' <summary>What lies at a point of the gallery control.</summary>
        Public Function CalcHitInfo(pt As Point) As GalleryHitInfo
            Return New GalleryHitInfo(If(Owner Is Nothing, Nothing, Owner.ItemBei(pt)))
        End Function

        ''' <summary>Clicks an item as the user does.</summary>
        Public Sub PerformItemClick(item As GalleryItem)
            Klick(item, False)
        End Sub
    End Class

    Partial Public Class GalleryHitInfo
        Public Sub New(item As GalleryItem)
            GalleryItem = item
        End Sub
        Public ReadOnly Property GalleryItem As GalleryItem
        Public ReadOnly Property InItem As Boolean
            Get
                Return GalleryItem IsNot Nothing
            End Get
        End Property
    End Class

    ''' <summary>A gallery control: a ListView with the items' pictures.</summary>
    Partial Public Class GalleryControl
        Inherits ListView
        Implements ISupportInitialize

        Private ReadOnly _Bilder As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit}
        Private _Init As Boolean

        Public Sub New()
            Gallery = New StandaloneGallery With {.Owner = Me}
            View = View.LargeIcon
            MultiSelect = False
            HideSelection = False
            LargeImageList = _Bilder
            ShowItemToolTips = True
        End Sub

        Public ReadOnly Property Gallery As StandaloneGallery

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _Init = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _Init = False
            Neuaufbau()
        End Sub

        Friend Sub Neuaufbau()
            If _Init Then Return
            BeginUpdate()
            Try
                Items.Clear()
                _Bilder.Images.Clear()
                Dim sz = Gallery.ImageSize
                ' The ImageList takes at most 256 pixels a side, so a larger ImageSize is cut to
                ' 256 here, and a zero or negative size leaves the list's size as it was; a
                ' DevExpress gallery draws its pictures at the ImageSize given.
                If sz.Width > 0 AndAlso sz.Height > 0 Then _Bilder.ImageSize = New Size(Math.Min(256, sz.Width), Math.Min(256, sz.Height))
                For Each it In Gallery.GetAllItems()
                    Dim idx = -1
                    If it.ImageOptions.Image IsNot Nothing Then
                        _Bilder.Images.Add(it.ImageOptions.Image)
                        idx = _Bilder.Images.Count - 1
                    End If
                    Dim lvi As New ListViewItem(If(Gallery.ShowItemText, it.Caption, ""), idx) With {.Tag = it, .ToolTipText = it.Hint}
                    Items.Add(lvi)
                Next
            Finally
                EndUpdate()
            End Try
            AuswahlZeigen()
        End Sub

        Friend Sub AuswahlZeigen()
            For Each lvi As ListViewItem In Items
                Dim it = TryCast(lvi.Tag, GalleryItem)
                lvi.Selected = it IsNot Nothing AndAlso it.Checked
            Next
        End Sub

        Friend Sub Zeigen(item As GalleryItem)
            For Each lvi As ListViewItem In Items
                If lvi.Tag Is item Then lvi.EnsureVisible()
            Next
        End Sub

        Friend Function ItemBei(p As Point) As GalleryItem
            Dim lvi = GetItemAt(p.X, p.Y)
            Return If(lvi Is Nothing, Nothing, TryCast(lvi.Tag, GalleryItem))
        End Function

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Gallery.Klick(ItemBei(e.Location), False)
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Gallery.Klick(ItemBei(e.Location), True)
        End Sub
    End Class

End Namespace
