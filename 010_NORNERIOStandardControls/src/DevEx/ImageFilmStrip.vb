' Shows a horizontal strip of image thumbnails in a DevExpress gallery, with single selection, a
' right-click context menu and file drag-and-drop. Callers add images with AddImage and then call
' GenerateThumbs; each gallery item stores its index into _Images in Value and the source image in
' Tag, and FindItem maps an index back to its item. Selection lives in _SelectedImageID and
' _SelectedImage and is mirrored by the gallery's checked item, with _IsInternalCheck set while
' the code checks items itself. Thumbnail size follows the font height and is recalculated on
' load, font, resize and DPI changes. Menu commands and drops change no images; they raise events
' for the host to act on.
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars.Ribbon.Gallery
Imports DevExpress.XtraBars

Namespace DevEx
Public Partial Class ImageFilmStrip
    Inherits ctlBase

#Region " Constants "
    ''' <summary>
    ''' Command IDs stored in each menu item's Tag by CreateMenuItem and matched in Menu_Clicked.
    ''' </summary>
    Public Const CMNU_DELETE_IMAGE As Integer = 1001
    Public Const CMNU_OPEN_IMAGE As Integer = 1002
    Public Const CMNU_SAVE_IMAGE As Integer = 1003
    Public Const CMNU_EDIT_DATA_IMAGE As Integer = 1004

    Public Const CMNU_UPLOAD_IMAGE As Integer = 1005
    Public Const CMNU_DOWNLOAD_IMAGE As Integer = 1006
    Public Const CMNU_UPDOWNLOAD_SEPARATOR As Integer = 1007
#End Region

#Region " Types "
    ''' <summary>
    ''' Pairs a source image with the text used as its item hint and, when not blank, its accessible
    ''' name.
    ''' </summary>
    Private Structure udtImage
        Public Image As Drawing.Image
        Public ToolTipText As String
    End Structure

#Region " Events "

    Public Delegate Sub ImageSelectedEventHandler(Image As Drawing.Image)
    Public Delegate Sub ImageDoubleClickedEventHandler(Image As Drawing.Image)

    Public Event ImageSelected As ImageSelectedEventHandler
    Public Event ImageDoubleClicked As ImageDoubleClickedEventHandler

    Public Delegate Sub ImageDeleteEventHandler(Image As Drawing.Image)
    Public Event ImageDelete As ImageDeleteEventHandler

    Public Delegate Sub ImageSaveEventHandler(Image As Drawing.Image)
    Public Event ImageSave As ImageSaveEventHandler

    Public Delegate Sub ImageOpenEventHandler(Image As Drawing.Image)
    Public Event ImageOpen As ImageOpenEventHandler

    Public Delegate Sub ImageEditDataEventHandler(Image As Drawing.Image)
    Public Event ImageEditData As ImageEditDataEventHandler

    Public Delegate Sub ImageUploadEventHandler(Image As Drawing.Image)
    Public Delegate Sub ImageDownloadEventHandler(Image As Drawing.Image)

    Public Event ImageUpload As ImageUploadEventHandler
    Public Event ImageDownload As ImageDownloadEventHandler

    Public Delegate Sub PageSelectorVisibleChangedEventHandler()
    Public Event PageSelectorVisibleChanged As PageSelectorVisibleChangedEventHandler

    ''' <summary>
    ''' The thumbnail is passed ByRef, so a handler may swap in its own image; whatever it leaves
    ''' there is put on the gallery item and later disposed by DisposeItemImage.
    ''' </summary>
    Public Delegate Sub ThumbnailCreatedEventHandler(ByRef ThumbImage As Drawing.Image, Image As Drawing.Image)
    Public Event ThumbnailCreated As ThumbnailCreatedEventHandler

    ''' <summary>
    ''' Receives the dropped paths with surrounding whitespace trimmed.
    ''' </summary>
    Public Delegate Sub FilesDroppedEventHandler(Files As List(Of String))
    Public Event FilesDropped As FilesDroppedEventHandler
#End Region

#End Region

#Region " Private Vars "

    Dim _BarManager As BarManager = Nothing
    Dim _ContextMenu As PopupMenu = Nothing

    Dim _MnuOpen As BarButtonItem = Nothing
    Dim _MnuSave As BarButtonItem = Nothing
    Dim _MnuUpload As BarButtonItem = Nothing
    Dim _MnuDownload As BarButtonItem = Nothing
    Dim _MnuDelete As BarButtonItem = Nothing
    Dim _MnuEditData As BarButtonItem = Nothing
    ''' <summary>
    ''' Master list; the position of an entry is the ID used by SelectImage, FindItem and each
    ''' gallery item's Value.
    ''' </summary>
    Dim _Images As List(Of udtImage) = New List(Of udtImage)
    ''' <summary>
    ''' -1 means no selection.
    ''' </summary>
    Dim _SelectedImageID As Integer = -1
    Dim _SelectedImage As Drawing.Image = Nothing
    Dim _IsShowContextMenu As Boolean = True
    Dim _IsShowUpDownloadOnContextMenu As Boolean = False

    Dim _ThumbBackColor As Color = Color.Black
    Dim _ThumbSelectColor As Color = Color.Red

    Dim _CanEdit As Boolean = True
    ''' <summary>
    ''' Set while the code checks or unchecks items itself, so Gallery_ItemClick ignores any click
    ''' notification raised meanwhile.
    ''' </summary>
    Dim _IsInternalCheck As Boolean = False
    ''' <summary>
    ''' Re-entrancy guard: setting MinimumSize or the gallery ImageSize can resize the control and
    ''' come back through OnResize.
    ''' </summary>
    Dim _IsApplyingMetrics As Boolean = False
    ''' <summary>
    ''' Zero until ApplyImageMetrics has run; GetPreferredSize then falls back to the base size.
    ''' </summary>
    Dim _PreferredHeight As Integer = 0
#End Region

#Region " Constructor "

    ''' <summary>
    ''' The context menu and gallery handlers are set up after InitializeComponent so that
    ''' GalleryControl already exists.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        ' This call is required by the designer.
        InitializeComponent()

        CreateContextMenu()
        AddHandler GalleryControl.Gallery.ItemClick, AddressOf Gallery_ItemClick
        AddHandler GalleryControl.Gallery.ItemDoubleClick, AddressOf Gallery_ItemDoubleClick

    End Sub

#End Region

#Region " Public Functions / Subs "

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property PageSelectorVisible() As Boolean
        Get
            ' The strip has no page selector, so this is fixed at False.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Read only in CreateThumbnail, so a change shows after the next GenerateThumbs or metrics
    ''' rebuild.
    ''' </summary>
    Public Property ThumbBackColor() As Color
        Get
            Return _ThumbBackColor
        End Get
        Set
            _ThumbBackColor = Value
        End Set
    End Property

    Public Property ThumbSelectColor() As Color
        Get
            Return _ThumbSelectColor
        End Get
        Set
            _ThumbSelectColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Read in UpdateContextMenuState each time the menu opens, so a change applies at the next
    ''' right-click.
    ''' </summary>
    Public Property IsShowUpDownloadOnContextMenu() As Boolean
        Get
            Return _IsShowUpDownloadOnContextMenu
        End Get
        Set(value As Boolean)
            _IsShowUpDownloadOnContextMenu = value
        End Set
    End Property


    ''' <summary>
    ''' When False, a right-click still selects the item under the mouse but no menu appears.
    ''' </summary>
    Public Property IsShowContextMenu() As Boolean
        Get
            Return _IsShowContextMenu
        End Get
        Set
            _IsShowContextMenu = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedImageID() As Integer
        Get
            Return _SelectedImageID
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedImage() As Drawing.Image
        Get
            Return _SelectedImage
        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property NumImages() As Integer
        Get
            Return _Images.Count
        End Get
    End Property

    ''' <summary>
    ''' Gates Delete and Edit both when the menu is enabled and again when a command is dispatched.
    ''' </summary>
    Public Property CanEdit() As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
        End Set
    End Property

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ApplyImageMetrics()
    End Sub

    Protected Overrides Sub OnFontChanged(e As EventArgs)
        MyBase.OnFontChanged(e)
        ApplyImageMetrics()
    End Sub

    ''' <summary>
    ''' Keeps the proposed width and asks for one thumbnail row plus gallery overhead once metrics
    ''' have been computed.
    ''' </summary>
    Public Overrides Function GetPreferredSize(proposedSize As Drawing.Size) As Drawing.Size

        If _PreferredHeight > 0 Then
            Return New Drawing.Size(proposedSize.Width, _PreferredHeight)
        End If

        Return MyBase.GetPreferredSize(proposedSize)

    End Function

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ApplyImageMetrics()
    End Sub

    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        ApplyImageMetrics()
    End Sub

    ''' <summary>
    ''' Targets an 8:5 thumbnail of 5 font heights; e.g. Font.Height 15 gives 120x75. With an
    ''' overhead of 40 the preferred height is 115 and the minimum height 55. If the client height
    ''' is only 100, the 60 pixels left shrink the thumbnail to 96x60; extra room never enlarges it.
    ''' A non-positive available height, as before layout, keeps the full size.
    ''' </summary>
    Private Sub ApplyImageMetrics()

        If GalleryControl Is Nothing OrElse GalleryControl.Gallery Is Nothing OrElse _IsApplyingMetrics Then
            Return
        End If

        Dim ImageHeight As Integer = Font.Height * 5
        Dim ImageWidth As Integer = Font.Height * 8

        If ImageHeight < 1 OrElse ImageWidth < 1 Then
            Return
        End If

        _IsApplyingMetrics = True
        Try

            Dim Overhead As Integer = GetGalleryOverhead()
            _PreferredHeight = ImageHeight + Overhead
            MinimumSize = New Drawing.Size(0, Overhead + Font.Height)

            Dim AvailableImageHeight As Integer = ClientSize.Height - Overhead
            If AvailableImageHeight > 0 AndAlso AvailableImageHeight < ImageHeight Then
                ImageHeight = AvailableImageHeight
                ImageWidth = CInt(ImageHeight * 1.6)
            End If

            Dim NewImageSize As New Drawing.Size(ImageWidth, ImageHeight)
            ' Ending here when nothing changed avoids rebuilding every thumbnail on each resize;
            ' the Finally still clears the guard.
            If GalleryControl.Gallery.ImageSize = NewImageSize Then
                Return
            End If

            GalleryControl.Gallery.ImageSize = NewImageSize

            ' Existing thumbnails were rendered at the old size, so the items are rebuilt.
            If NumImages > 0 Then
                CreateGalleryItems()
            End If

        Finally
            _IsApplyingMetrics = False
        End Try

    End Sub

    ''' <summary>
    ''' Vertical space the gallery uses besides the image: group margin, item padding and item
    ''' spacing, plus a margin and room for the horizontal scroll bar. If reading the gallery
    ''' settings fails or sums to zero, one font height stands in; e.g. Font.Height 15 and a
    ''' 17-pixel scroll bar give 15 + 8 + 17 = 40.
    ''' </summary>
    Private Function GetGalleryOverhead() As Integer

        Dim oGallery As BaseGallery = GalleryControl.Gallery
        Dim Overhead As Integer = 0

        Try
            Overhead = oGallery.GroupContentMargin.Vertical
            Overhead += oGallery.ItemImagePadding.Top + oGallery.ItemImagePadding.Bottom
            Overhead += oGallery.DistanceBetweenItems
        Catch ex As Exception
            Overhead = 0
        End Try

        If Overhead < 0 Then Overhead = 0
        If Overhead = 0 Then Overhead = Font.Height
        Overhead += Math.Max(8, Font.Height \ 2)
        Overhead += SystemInformation.HorizontalScrollBarHeight

        Return Overhead

    End Function

    ''' <summary>
    ''' Only appends to the list; no gallery item exists until GenerateThumbs runs. The same image
    ''' can be added twice.
    ''' </summary>
    Public Sub AddImage(oImage As Drawing.Image, Optional ToolTipText As String = "")
        Dim Image As New udtImage
        Image.Image = oImage
        Image.ToolTipText = ToolTipText
        _Images.Add(Image)
    End Sub

    ''' <summary>
    ''' Matches by reference and removes only the first match. After removing its item and disposing
    ''' the thumbnail, later items' Value and the selected ID are shifted down so Value keeps
    ''' equalling the list index; e.g. removing index 2 of 5 turns Values 3 and 4 into 2 and 3, and
    ''' a selected ID 4 into 3.
    ''' </summary>
    Public Sub RemoveImage(oImage As Drawing.Image)

        If oImage Is _SelectedImage Then
            _SelectedImage = Nothing
            _SelectedImageID = -1
        End If

        For i As Integer = 0 To _Images.Count - 1
            If _Images(i).Image Is oImage Then
                Dim Item As GalleryItem = FindItem(i)
                If Not Item Is Nothing Then
                    DisposeItemImage(Item)
                    GalleryGroup.Items.Remove(Item)
                End If
                _Images.RemoveAt(i)
                For Each Entry As GalleryItem In GalleryGroup.Items
                    If Entry.Value IsNot Nothing AndAlso CInt(Entry.Value) > i Then Entry.Value = CInt(Entry.Value) - 1
                Next
                If _SelectedImageID > i Then _SelectedImageID -= 1
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Resets list, selection and gallery; no ImageSelected is raised.
    ''' </summary>
    Public Sub Clear()
        _Images.Clear()
        _SelectedImage = Nothing
        _SelectedImageID = -1
        DisposeGalleryImages()
    End Sub

    ''' <summary>
    ''' Must follow AddImage calls for the images to appear; with no images it only empties the
    ''' gallery.
    ''' </summary>
    Public Sub GenerateThumbs()

        If NumImages = 0 Then
            DisposeGalleryImages()
            Return
        End If

        CreateGalleryItems()

    End Sub

    ''' <summary>
    ''' Full rebuild: old thumbnails are disposed first, and Begin/EndUpdate in the Finally batch
    ''' the layout even if a step throws. Entries whose image is Nothing get no item, but later
    ''' items keep their own index as Value, so FindItem returns Nothing for the skipped IDs.
    ''' </summary>
    Private Sub CreateGalleryItems()

        Dim Gallery As BaseGallery = GalleryControl.Gallery
        Gallery.BeginUpdate()

        Try
            DisposeGalleryImages()

            For i As Integer = 0 To _Images.Count - 1
                Dim Image As Drawing.Image = _Images(i).Image
                If Image Is Nothing Then Continue For

                Dim ThumbImage As Drawing.Image = CreateThumbnail(Image)
                ' Raised before the item is built, so a replacement thumbnail from the handler is
                ' the one shown.
                RaiseEvent ThumbnailCreated(ThumbImage, Image)

                Dim Item As New GalleryItem
                Item.ImageOptions.Image = ThumbImage
                Item.Hint = _Images(i).ToolTipText
                Item.Tag = Image
                ' This index is the key that FindItem, the click handlers and RemoveImage rely on.
                Item.Value = i
                Item.AccessibleName = GetItemAccessibleName(i)
                Item.AccessibleDescription = "Vorschaubild im Bildstreifen. Auswählen mit der Eingabetaste, öffnen mit Doppelklick."
                GalleryGroup.Items.Add(Item)
            Next

            ' Restores the check mark lost in the rebuild without raising ImageSelected.
            If _SelectedImageID > -1 Then
                Dim SelectedItem As GalleryItem = FindItem(_SelectedImageID)
                If SelectedItem IsNot Nothing Then
                    _IsInternalCheck = True
                    Try
                        GalleryControl.Gallery.SetItemCheck(SelectedItem, True)
                    Finally
                        _IsInternalCheck = False
                    End Try
                End If
            End If
        Finally
            Gallery.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Scales the image to fit inside the thumbnail keeping its aspect ratio, centred on the back
    ''' colour. For 120x75 (ratio 1.6) and a 400x300 source (1.333), height limits: 100x75 at x 10.
    ''' A 1000x100 source (ratio 10) gets 120x12 at y 32, since CInt rounds 31.5 to even. The bitmap
    ''' is owned by the gallery item and disposed by DisposeItemImage.
    ''' </summary>
    Private Function CreateThumbnail(oImage As Drawing.Image) As Drawing.Image

        Dim Thumbsize As Drawing.Size = GalleryControl.Gallery.ImageSize
        If Thumbsize.Width < 1 OrElse Thumbsize.Height < 1 Then
            ' Fallback while the gallery has no image size yet.
            Thumbsize = New Drawing.Size(120, 75)
        End If

        Dim ThumbImage As New Drawing.Bitmap(Thumbsize.Width, Thumbsize.Height)
        Using Graphic As Graphics = Drawing.Graphics.FromImage(ThumbImage)

            Graphic.Clear(_ThumbBackColor)

            ' A zero-sized source yields a plain background and avoids dividing by zero.
            If oImage.Width > 0 AndAlso oImage.Height > 0 Then
                Graphic.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                Dim ra As Double = CDbl(oImage.Width) / CDbl(oImage.Height)
                Dim rt As Double = CDbl(Thumbsize.Width) / CDbl(Thumbsize.Height)

                Dim Width As Integer
                Dim Height As Integer

                If ra < rt Then
                    Height = Thumbsize.Height
                    Width = CInt(Height * ra)
                Else
                    Width = Thumbsize.Width
                    Height = CInt(Width / ra)
                End If

                ' Very wide or tall sources could round a side to zero.
                If Width < 1 Then Width = 1
                If Height < 1 Then Height = 1

                Graphic.DrawImage(oImage, CInt((Thumbsize.Width - Width) / 2), CInt((Thumbsize.Height - Height) / 2), Width, Height)

            End If
        End Using

        Return ThumbImage

    End Function

    ''' <summary>
    ''' Disposes every thumbnail before the items are dropped, since clearing alone would leave the
    ''' bitmaps undisposed.
    ''' </summary>
    Private Sub DisposeGalleryImages()

        If GalleryGroup Is Nothing Then Return

        For i As Integer = GalleryGroup.Items.Count - 1 To 0 Step -1
            DisposeItemImage(GalleryGroup.Items(i))
        Next

        GalleryGroup.Items.Clear()

    End Sub

    ''' <summary>
    ''' The image is detached before disposal so the item never shows a disposed bitmap. Only the
    ''' thumbnail is disposed; the source image in Tag is merely released.
    ''' </summary>
    Private Sub DisposeItemImage(oItem As GalleryItem)

        If oItem Is Nothing Then Return

        Dim CurImage As Drawing.Image = oItem.ImageOptions.Image
        oItem.ImageOptions.Image = Nothing
        If CurImage IsNot Nothing Then
            CurImage.Dispose()
        End If

        oItem.Tag = Nothing

    End Sub

    ''' <summary>
    ''' Uses the tooltip text, or a 1-based position when it is blank; e.g. index 0 of 3 gives "Bild
    ''' 1 von 3". An out-of-range index gives "Bild".
    ''' </summary>
    Private Function GetItemAccessibleName(Index As Integer) As String

        If Index < 0 OrElse Index >= _Images.Count Then Return "Bild"

        Dim ToolTipText As String = _Images(Index).ToolTipText
        If ToolTipText Is Nothing OrElse ToolTipText.Trim = "" Then
            Return "Bild " & (Index + 1).ToString & " von " & _Images.Count.ToString
        End If

        Return ToolTipText

    End Function

    ''' <summary>
    ''' Unchecks under the guard and clears the state; no event is raised.
    ''' </summary>
    Public Sub ClearSelection()

        _IsInternalCheck = True
        Try
            For Each Item As GalleryItem In GalleryGroup.Items
                If Item.Checked Then
                    GalleryControl.Gallery.SetItemCheck(Item, False)
                End If
            Next
        Finally
            _IsInternalCheck = False
        End Try

        _SelectedImage = Nothing
        _SelectedImageID = -1

    End Sub

    ''' <summary>
    ''' An empty list clears the selection. A negative ID becomes 0; an ID with no item leaves the
    ''' selection as it was. Otherwise the item is checked, scrolled into view, and ImageSelected is
    ''' raised even when the ID was already selected.
    ''' </summary>
    Public Sub SelectImage(ID As Integer)

        If _Images.Count = 0 Then
            _SelectedImageID = -1
            ClearSelection()
            Return
        End If

        If ID < 0 Then ID = 0

        Dim Item As GalleryItem = FindItem(ID)
        If Item Is Nothing Then
            Exit Sub
        End If

        _IsInternalCheck = True
        Try
            GalleryControl.Gallery.SetItemCheck(Item, True)
            CType(GalleryControl.Gallery, StandaloneGallery).MakeVisible(Item)
        Finally
            _IsInternalCheck = False
        End Try

        _SelectedImageID = ID
        ' Taken from the item's Tag, not from _Images.
        _SelectedImage = TryCast(Item.Tag, Drawing.Image)
        RaiseEvent ImageSelected(_SelectedImage)

    End Sub

    ''' <summary>
    ''' PageIndex is not read; this only scrolls back to the first item.
    ''' </summary>
    Public Sub SelectPage(PageIndex As Integer)

        If GalleryGroup.Items.Count = 0 Then Return
        CType(GalleryControl.Gallery, StandaloneGallery).MakeVisible(GalleryGroup.Items(0))

    End Sub

#End Region

#Region " Private Functions / Subs "

    ''' <summary>
    ''' Linear search on Value; items without a Value are skipped and Nothing is returned when no
    ''' item matches.
    ''' </summary>
    Private Function FindItem(Index As Integer) As GalleryItem

        For Each Item As GalleryItem In GalleryGroup.Items
            If Item.Value Is Nothing Then
                Continue For
            End If
            If CInt(Item.Value) = Index Then
                Return Item
            End If
        Next

        Return Nothing

    End Function

#End Region

#Region " EventHandler "

    ''' <summary>
    ''' Clicking the already-selected item is ignored so ImageSelected is not raised again.
    ''' </summary>
    Private Sub Gallery_ItemClick(sender As Object, e As GalleryItemClickEventArgs)

        If _IsInternalCheck Then Return
        If e.Item Is Nothing OrElse e.Item.Value Is Nothing Then Return

        Dim ID As Integer = CInt(e.Item.Value)
        If ID = _SelectedImageID Then Return
        SelectImage(ID)

    End Sub

    ''' <summary>
    ''' Does not change the selection; the image passed is Nothing if the item's Tag is empty.
    ''' </summary>
    Private Sub Gallery_ItemDoubleClick(sender As Object, e As GalleryItemClickEventArgs)

        If e.Item Is Nothing Then Return
        RaiseEvent ImageDoubleClicked(TryCast(e.Item.Tag, Drawing.Image))

    End Sub

#End Region

#Region " ContextMenu "
    ''' <summary>
    ''' Create the context menu
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateContextMenu()

        ' Supplies the menu icons.
        Dim oRes As New RessourcenFiles.clsRessourcen

        ' Created on the components container so it is disposed with the control; Form = Me lets
        ' it host the popup here.
        _BarManager = New BarManager(components)
        _BarManager.Form = Me

        _ContextMenu = New PopupMenu(_BarManager)

        _MnuOpen = CreateMenuItem("Bild &öffnen...", CMNU_OPEN_IMAGE, Nothing, Nothing)

        _MnuSave = CreateMenuItem("Bild &speichern unter...", CMNU_SAVE_IMAGE, oRes.GetImage(RessourcenFiles.eIcons16.Save), oRes.GetImage(RessourcenFiles.eIcons32.Save))

        _MnuUpload = CreateMenuItem("Bild auf Webserver &hochladen", CMNU_UPLOAD_IMAGE, oRes.GetImage(RessourcenFiles.eIcons16.Upload), Nothing)
        _MnuDownload = CreateMenuItem("Bild von Webserver &herunterladen", CMNU_DOWNLOAD_IMAGE, oRes.GetImage(RessourcenFiles.eIcons16.Download), Nothing)

        _MnuDelete = CreateMenuItem("Bild &löschen", CMNU_DELETE_IMAGE, oRes.GetImage(RessourcenFiles.eIcons16.Delete), oRes.GetImage(RessourcenFiles.eIcons32.Delete))
        _MnuEditData = CreateMenuItem("&Eintrag bearbeiten...", CMNU_EDIT_DATA_IMAGE, Nothing, Nothing)

        _ContextMenu.AddItem(_MnuOpen)

        _ContextMenu.AddItem(_MnuSave)

        ' BeginGroup draws a separator above the upload/download and delete groups and the edit
        ' item.
        _ContextMenu.AddItem(_MnuUpload).BeginGroup = True
        _ContextMenu.AddItem(_MnuDownload)

        _ContextMenu.AddItem(_MnuDelete).BeginGroup = True
        _ContextMenu.AddItem(_MnuEditData).BeginGroup = True

    End Sub

    ''' <summary>
    ''' The command ID goes in Tag for Menu_Clicked; the caption with its &amp; mnemonic marker
    ''' removed serves as hint and accessible text, e.g. "Bild &amp;löschen" becomes "Bild löschen".
    ''' </summary>
    Private Function CreateMenuItem(ByVal Caption As String, ByVal ID As Integer, ByVal SmallImage As Drawing.Image, ByVal LargeImage As Drawing.Image) As BarButtonItem

        Dim oItem As BarButtonItem = New BarButtonItem(_BarManager, Caption)
        oItem.Tag = ID
        oItem.Hint = Caption.Replace("&", "")
        oItem.AccessibleName = Caption.Replace("&", "")
        oItem.AccessibleDescription = Caption.Replace("&", "")

        If SmallImage IsNot Nothing Then oItem.ImageOptions.Image = SmallImage
        If LargeImage IsNot Nothing Then oItem.ImageOptions.LargeImage = LargeImage

        AddHandler oItem.ItemClick, AddressOf Menu_Clicked

        Return oItem

    End Function

    ''' <summary>
    ''' Runs just before the popup opens: every command needs a selection, Delete and Edit also need
    ''' CanEdit, and upload/download are shown only when IsShowUpDownloadOnContextMenu is set.
    ''' </summary>
    Private Sub UpdateContextMenuState()

        Dim Enable As Boolean = (_SelectedImageID > -1)
        _MnuOpen.Enabled = Enable
        _MnuSave.Enabled = Enable
        _MnuUpload.Enabled = Enable
        _MnuDownload.Enabled = Enable
        _MnuDelete.Enabled = Enable And CanEdit
        _MnuEditData.Enabled = Enable And CanEdit

        Dim uploadDownloadHiddenState As DevExpress.XtraBars.BarItemVisibility = DevExpress.XtraBars.BarItemVisibility.Never
        If IsShowUpDownloadOnContextMenu Then
            uploadDownloadHiddenState = DevExpress.XtraBars.BarItemVisibility.Always
        End If

        _MnuUpload.Visibility = uploadDownloadHiddenState
        _MnuDownload.Visibility = uploadDownloadHiddenState
    End Sub

    ''' <summary>
    ''' Every command passes the current selection; CanEdit is checked again for Delete and Edit.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As ItemClickEventArgs)

        If e.Item Is Nothing OrElse e.Item.Tag Is Nothing Then Exit Sub

        Select Case CInt(e.Item.Tag)
            Case CMNU_DELETE_IMAGE
                If CanEdit Then
                    RaiseEvent ImageDelete(_SelectedImage)
                End If

            Case CMNU_OPEN_IMAGE
                RaiseEvent ImageOpen(_SelectedImage)

            Case CMNU_SAVE_IMAGE
                RaiseEvent ImageSave(_SelectedImage)

            Case CMNU_EDIT_DATA_IMAGE
                If CanEdit Then
                    RaiseEvent ImageEditData(_SelectedImage)
                End If
            Case CMNU_UPLOAD_IMAGE
                RaiseEvent ImageUpload(_SelectedImage)
            Case CMNU_DOWNLOAD_IMAGE
                RaiseEvent ImageDownload(_SelectedImage)

        End Select

    End Sub

    ''' <summary>
    ''' A right-click on empty space clears the selection; on an item it selects that item first
    ''' (raising ImageSelected), so the menu acts on the clicked image.
    ''' </summary>
    Private Sub GalleryControl_MouseUp(sender As System.Object, e As MouseEventArgs) Handles GalleryControl.MouseUp

        If e.Button <> MouseButtons.Right Then Return

        Dim Item As GalleryItem = CType(GalleryControl.Gallery, StandaloneGallery).CalcHitInfo(e.Location).GalleryItem
        If Item Is Nothing OrElse Item.Value Is Nothing Then
            ClearSelection()
            Return
        End If

        SelectImage(CInt(Item.Value))

        If Not _IsShowContextMenu Then Return

        UpdateContextMenuState()

        ' MousePosition is in screen coordinates, which the popup expects.
        _ContextMenu.ShowPopup(MousePosition)

    End Sub

#End Region

#Region " Drag'n Drop "

    ''' <summary>
    ''' Handled for both the control and the gallery so drops work anywhere on the strip.
    ''' </summary>
    Private Sub ImageFilmStrip_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop, GalleryControl.DragDrop

        Dim Files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If Files Is Nothing OrElse Files.Length = 0 Then Return

        Dim FilesList As New List(Of String)
        For Each File As String In Files
            FilesList.Add(File.Trim)
        Next
        RaiseEvent FilesDropped(FilesList)

    End Sub

    ''' <summary>
    ''' Offers Copy only when a non-empty file list is present; any failure while reading the data
    ''' refuses the drop.
    ''' </summary>
    Private Sub ImageFilmStrip_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter, GalleryControl.DragEnter

        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop) = False Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            Dim Files As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If Files Is Nothing OrElse Files.Length < 1 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If

            e.Effect = DragDropEffects.Copy

        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try

    End Sub
#End Region

End Class
End Namespace
