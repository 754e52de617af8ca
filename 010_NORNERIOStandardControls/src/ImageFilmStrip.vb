' A Windows Forms user control that shows a list of images as a paged strip of thumbnails, with a
' page combo box, previous/next buttons, a selection highlight, a context menu and file drag and
' drop. AddImage only stores entries in _Images; GenerateThumbs must then be called to size the
' pages from the panel width and fill the page combo, and CreateThumbNail rebuilds the panels for
' _SelectedPage. Choosing a page through the combo redraws and selects that page's first image,
' unless SelectImage has set _NoLoadFirstThumb while switching pages itself. _SelectedImageID (-1
' for none) and _SelectedImage hold the selection that menu, keyboard and removal code work from,
' and resizing regenerates pages and reselects.
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses

Public Class ImageFilmStrip

    ''' <summary>
    ''' Pairs a source image with its tooltip text; one entry per image in _Images, in display
    ''' order.
    ''' </summary>
    Private Structure udtImage
        Public Image As Image
        Public ToolTipText As String
    End Structure

    ''' <summary>
    ''' Context menu item ids: the string form is the key used to find an item in Opening, and the
    ''' number is matched against the clicked item's Tag in Menu_Clicked.
    ''' </summary>
    Public Const CMNU_DELETE_IMAGE As Int32 = 1001
    Public Const CMNU_OPEN_IMAGE As Int32 = 1002
    Public Const CMNU_SAVE_IMAGE As Int32 = 1003
    Public Const CMNU_EDIT_DATA_IMAGE As Int32 = 1004
    Public Const CMNU_UPLOAD_IMAGE As Int32 = 1005
    Public Const CMNU_DOWNLOAD_IMAGE As Int32 = 1006
    Public Const CMNU_UPDOWNLOAD_SEPARATOR As Int32 = 1007

    Private _MaxPage As Integer
    Private _SelectedPage As Integer
    ''' <summary>
    ''' Source images in order; an image's list index is also the name given to its thumbnail panel
    ''' and picture box.
    ''' </summary>
    Private _Images As List(Of udtImage)
    ''' <summary>
    ''' Absolute index into _Images of the selected image, or -1 when nothing is selected.
    ''' </summary>
    Private _SelectedImageID As Integer
    Private _SelectedImage As Image
    ''' <summary>
    ''' Starts at 1 so the page arithmetic in SelectImage never divides by zero before
    ''' GenerateThumbs runs.
    ''' </summary>
    Private _ImagesPerPage As Integer
    Private _IsShowContextMenu As Boolean
    Private _IsShowUpDownloadOnContextMenu As Boolean
    ''' <summary>
    ''' Set while SelectImage changes the combo, so the SelectedIndexChanged handler redraws the
    ''' page without also selecting that page's first image.
    ''' </summary>
    Private _NoLoadFirstThumb As Boolean
    Private _ThumbBackColor As Color
    Private _ThumbSelectColor As Color
    Private _CanEdit As Boolean

    Public Event ImageSelected(ByVal Image As Image)
    Public Event ImageDoubleClicked(ByVal Image As Image)
    Public Event ImageDelete(ByVal Image As Image)
    Public Event ImageSave(ByVal Image As Image)
    Public Event ImageOpen(ByVal Image As Image)
    Public Event ImageEditData(ByVal Image As Image)
    Public Event ImageUpload(ByVal Image As Image)
    Public Event ImageDownload(ByVal Image As Image)
    Public Event PageSelectorVisibleChanged()
    ''' <summary>
    ''' ThumbImage is ByRef so a handler can replace the generated thumbnail before it is placed in
    ''' the picture box.
    ''' </summary>
    Public Event ThumbnailCreated(ByRef ThumbImage As Image, ByVal Image As Image)
    Public Event FilesDropped(ByVal Files As List(Of String))

    ''' <summary>
    ''' Mirrors the combo's Visible flag, which cboPage_EnabledChanged ties to Enabled, so it is
    ''' False whenever there is only one page.
    ''' </summary>
    Public ReadOnly Property PageSelectorVisible As Boolean
        Get
            Return cboPage.Visible
        End Get
    End Property
    ''' <summary>
    ''' Background of each thumbnail picture box; it only shows on thumbnails built after it is set.
    ''' </summary>
    Public Property ThumbBackColor As Color
        Get
            Return _ThumbBackColor
        End Get
        Set(ByVal value As Color)
            _ThumbBackColor = value
        End Set
    End Property
    ''' <summary>
    ''' Panel background used to mark the selected thumbnail; unselected panels are reset to white.
    ''' </summary>
    Public Property ThumbSelectColor As Color
        Get
            Return _ThumbSelectColor
        End Get
        Set(ByVal value As Color)
            _ThumbSelectColor = value
        End Set
    End Property
    Public Property IsShowUpDownloadOnContextMenu As Boolean
        Get
            Return _IsShowUpDownloadOnContextMenu
        End Get
        Set(ByVal Value As Boolean)
            _IsShowUpDownloadOnContextMenu = Value
        End Set
    End Property
    Public Property IsShowContextMenu As Boolean
        Get
            Return _IsShowContextMenu
        End Get
        Set(ByVal Value As Boolean)
            _IsShowContextMenu = Value
        End Set
    End Property
    Public ReadOnly Property SelectedImageID As Int32
        Get
            Return _SelectedImageID
        End Get
    End Property
    Public ReadOnly Property SelectedImage As Image
        Get
            Return _SelectedImage
        End Get
    End Property
    Public ReadOnly Property NumImages As Integer
        Get
            Return (_Images.Count)
        End Get
    End Property
    ''' <summary>
    ''' When False, delete and edit-data are disabled in the menu and their events are not raised.
    ''' </summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal Value As Boolean)
            _CanEdit = Value
        End Set
    End Property
    ''' <summary>
    ''' Empties the image list and disposes both the thumbnails and the source images held in each
    ''' box's Tag, so images passed to AddImage must not be used after Clear.
    ''' </summary>
    Public Sub Clear()
        Dim vPictureBox As PictureBox = Nothing

        _Images.Clear()
        _SelectedImage = Nothing
        _SelectedImageID = -1
        panThumbnails.SuspendLayout()

        ' Each top-level control is a panel from CreateThumbNail whose first child is its picture
        ' box.
        For Each vPanel As Panel In panThumbnails.Controls
            If vPanel.Controls.Count > 0 Then
                If TypeOf (vPanel.Controls(0)) Is PictureBox Then
                    vPictureBox = CType(vPanel.Controls(0), PictureBox)
                    If Not vPictureBox.Tag Is Nothing Then
                        If TypeOf vPictureBox.Tag Is Image Then
                            Dim vImage As Image = CType(vPictureBox.Tag, Image)
                            vImage.Dispose()

                            vImage = Nothing
                            vPictureBox.Tag = Nothing
                        End If
                    End If
                    vPictureBox.Image.Dispose()
                    vPictureBox.Image = Nothing
                End If
                vPanel.Controls.Remove(vPictureBox)
            End If
        Next
        ' Page fields are left as they are; GenerateThumbs resets them the next time images exist.
        Me.panThumbnails.Controls.Clear()
        Me.cboPage.Items.Clear()

        Me.panThumbnails.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Splits the images into pages by panel width and rebuilds the page list. Example: width 650
    ''' gives 650/130 = 5 per page; 12 images give Floor(12/5) = 2, and since 2.4 &gt; 2 the page
    ''' count becomes 3.
    ''' </summary>
    Public Sub GenerateThumbs()


        If NumImages = 0 Then
            Return
        End If
        ' Each slot needs about 130 pixels; a panel narrower than that would give 0, so it is
        ' raised to 1.
        _ImagesPerPage = CInt(Math.Floor(panThumbnails.Width / 130))
        If _ImagesPerPage < 1 Then
            _ImagesPerPage = 1
        End If
        If NumImages <= _ImagesPerPage Then
            _MaxPage = 1
        Else
            _MaxPage = CInt(Math.Floor(NumImages / _ImagesPerPage))
            If NumImages / _ImagesPerPage > _MaxPage Then
                _MaxPage = _MaxPage + 1
            End If
        End If


        ' -1 makes CreateThumbNail treat the current page as page 1.
        _SelectedPage = -1
        cboPage.Items.Clear()
        Dim Item As ListViewItem

        For i As Int32 = 1 To _MaxPage
            Item = New ListViewItem
            With Item
                ' Visible label text; Tag carries the 1-based page number that the navigation code
                ' compares against _SelectedPage.
                .Text = "Seite " & i & " von " & _MaxPage
                .Tag = i
            End With
            cboPage.Items.Add(Item)
        Next
        With cboPage
            .ValueMember = "Tag"
            .DisplayMember = "Text"
        End With
        CreateThumbNail()

    End Sub
    ''' <summary>
    ''' Builds the context menu once, from the constructor; visibility and enabled state are set
    ''' later in the Opening handler.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim RFiles As New NORNERIO.Standard.RessourcenFiles.clsRessourcen

        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()

            .ShowItemToolTips = True
            .ShowImageMargin = True
        End With


        AddToolStripMenuItem(_ContextMenu, CMNU_OPEN_IMAGE.ToString, "Bild öffnen...", CMNU_OPEN_IMAGE, Nothing, "Bild öffnen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        AddToolStripMenuItem(_ContextMenu, CMNU_SAVE_IMAGE.ToString, "Bild speichern unter...", CMNU_SAVE_IMAGE, RFiles.GetImage(RessourcenFiles.eIcons16.Save), "Bild speichern unter...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        ' This separator is given a key so Opening can hide it together with the upload and
        ' download items.
        AddToolStripSeparator(_ContextMenu, CMNU_UPDOWNLOAD_SEPARATOR.ToString)
        AddToolStripMenuItem(_ContextMenu, CMNU_UPLOAD_IMAGE.ToString, "Bild auf Webserver hochladen", CMNU_UPLOAD_IMAGE, RFiles.GetImage(RessourcenFiles.eIcons16.Export), "Bild auf Webserver hochladen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        AddToolStripMenuItem(_ContextMenu, CMNU_DOWNLOAD_IMAGE.ToString, "Bild von Webserver herunterladen", CMNU_DOWNLOAD_IMAGE, RFiles.GetImage(RessourcenFiles.eIcons16.Import), "Bild von Webserver herunterladen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        AddToolStripSeparator(_ContextMenu, "")
        AddToolStripMenuItem(_ContextMenu, CMNU_DELETE_IMAGE.ToString, "Bild löschen", CMNU_DELETE_IMAGE, RFiles.GetImage(RessourcenFiles.eIcons16.Delete), "Bild löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        AddToolStripSeparator(_ContextMenu, "")

        AddToolStripMenuItem(_ContextMenu, CMNU_EDIT_DATA_IMAGE.ToString, "Eintrag bearbeiten...", CMNU_EDIT_DATA_IMAGE, Nothing, "Dateiinformationen bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
    End Sub
    ''' <summary>
    ''' Translates a menu click into one of the public image events, always passing the current
    ''' selection.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Tmp As ToolStripMenuItem
        Dim MenuTag As Int32

        Tmp = TryCast(sender, ToolStripMenuItem)
        If Tmp Is Nothing Then
            Exit Sub
        End If

        If Not clsGlobalFunctions.IsNumber(Tmp.Tag) Then
            Return
        End If

        MenuTag = CInt(Tmp.Tag)

        Select Case MenuTag
            Case CMNU_DELETE_IMAGE
                ' CanEdit is checked again here as well as when the menu opens.
                If CanEdit Then RaiseEvent ImageDelete(_SelectedImage)
            Case CMNU_OPEN_IMAGE
                RaiseEvent ImageOpen(_SelectedImage)
            Case CMNU_SAVE_IMAGE
                RaiseEvent ImageSave(_SelectedImage)
            Case CMNU_EDIT_DATA_IMAGE
                If CanEdit Then RaiseEvent ImageEditData(_SelectedImage)
            Case CMNU_UPLOAD_IMAGE
                RaiseEvent ImageUpload(_SelectedImage)
            Case CMNU_DOWNLOAD_IMAGE
                RaiseEvent ImageDownload(_SelectedImage)
        End Select
    End Sub
    ''' <summary>
    ''' Items that act on an image are disabled while nothing is selected; delete and edit also need
    ''' CanEdit. The lookups rely on the keys given when the items were created.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening
        _ContextMenu.Items(CMNU_OPEN_IMAGE.ToString).Enabled = (_SelectedImageID > -1)
        _ContextMenu.Items(CMNU_DELETE_IMAGE.ToString).Enabled = ((_SelectedImageID > -1) And CanEdit)
        _ContextMenu.Items(CMNU_SAVE_IMAGE.ToString).Enabled = (_SelectedImageID > -1)
        _ContextMenu.Items(CMNU_EDIT_DATA_IMAGE.ToString).Enabled = ((_SelectedImageID > -1) And CanEdit)
        _ContextMenu.Items(CMNU_UPLOAD_IMAGE.ToString).Enabled = (_SelectedImageID > -1)
        _ContextMenu.Items(CMNU_DOWNLOAD_IMAGE.ToString).Enabled = (_SelectedImageID > -1)

        _ContextMenu.Items(CMNU_UPDOWNLOAD_SEPARATOR.ToString).Visible = IsShowUpDownloadOnContextMenu
        _ContextMenu.Items(CMNU_DOWNLOAD_IMAGE.ToString).Visible = IsShowUpDownloadOnContextMenu
        _ContextMenu.Items(CMNU_UPLOAD_IMAGE.ToString).Visible = IsShowUpDownloadOnContextMenu
    End Sub
    ''' <summary>
    ''' Replaces the shown panels with one panel and picture box per image on _SelectedPage.
    ''' Example: page 3 with 5 per page starts at index 10 and ends at 14, clamped to 11 when there
    ''' are 12 images.
    ''' </summary>
    Private Sub CreateThumbNail()
        Dim tLeft As Integer = 1
        Dim tTop As Int32 = 1
        Dim iCenter As Double
        Dim FotoRect As Double
        Dim aimg As Image
        Dim tImageHeigth As Integer
        Dim tImageWidth As Integer
        Dim tThumbWidth As Integer
        Dim tThumbHeight As Integer


        ' Hidden while rebuilding to avoid repainting for every added panel; shown again at the
        ' end.
        panThumbnails.Visible = False
        If NumImages = 0 Then
            cmdNext.Enabled = False
            cmdPrev.Enabled = False
            cboPage.Enabled = False
            Exit Sub
        End If

        Dim iStart As Int32
        If _SelectedPage <= 1 Then
            _SelectedPage = 1
            iStart = 0
        Else
            iStart = ((_SelectedPage - 1) * _ImagesPerPage)
        End If


        Dim iMax As Int32 = iStart + _ImagesPerPage - 1

        If iMax >= NumImages Then
            iMax = NumImages - 1
        End If

        ' Controls are copied into an array and the collection cleared before disposing, so
        ' nothing is disposed while the collection is being walked.
        Dim vOldPanels(panThumbnails.Controls.Count - 1) As Control
        panThumbnails.Controls.CopyTo(vOldPanels, 0)
        panThumbnails.Controls.Clear()
        For Each vOldPanel As Control In vOldPanels
            For Each vOldChild As Control In vOldPanel.Controls
                Dim vOldBox As PictureBox = TryCast(vOldChild, PictureBox)
                ' Only the generated thumbnail is disposed; the source image in Tag still belongs
                ' to _Images and is reused on the next build.
                If vOldBox IsNot Nothing AndAlso vOldBox.Image IsNot Nothing AndAlso vOldBox.Image IsNot vOldBox.Tag Then
                    vOldBox.Image.Dispose()
                    vOldBox.Image = Nothing
                End If
            Next
            vOldPanel.Dispose()
        Next
        tLeft = 3
        tTop = 2
        tImageHeigth = panThumbnails.Height - 4
        ' Slot width is the panel width divided by the images per page, less a margin. Example:
        ' 650/5 = 130, minus 4 gives 126.
        tImageWidth = CInt(panThumbnails.Width / _ImagesPerPage)

        If _ImagesPerPage > 1 Then
            tImageWidth = tImageWidth - 4
        Else
            tImageWidth = tImageWidth - 6
        End If

        ' With fewer than two pages the navigation is disabled, which also hides the combo through
        ' cboPage_EnabledChanged.
        If cboPage.Items.Count < 2 Then
            cmdNext.Enabled = False
            cmdPrev.Enabled = False
            cboPage.Enabled = False
        Else
            cmdNext.Enabled = True
            cmdPrev.Enabled = True
            cboPage.Enabled = True
        End If

        ' Width-to-height ratio of a slot, compared with each image's ratio to decide which side
        ' limits the thumbnail.
        iCenter = (tImageWidth / tImageHeigth)

        ' Drops tooltips that belonged to the picture boxes just disposed.
        ToolTip.RemoveAll()
        For i As Int32 = iStart To iMax


            ' Entries without an image get no panel, so SelectImage finds nothing under that
            ' index.
            If _Images(i).Image Is Nothing Then
                Continue For
            End If
            With _Images(i)
                aimg = .Image
            End With
            If aimg Is Nothing Then
                Continue For
            End If

            ' Moves to a new row 92 pixels lower once the next left edge would fall within 92
            ' pixels of the right edge.
            If tLeft >= panThumbnails.Width - 92 Then
                tTop = tTop + 92
                tLeft = 1
            End If

            Dim pnl As New Panel
            pnl.BackColor = Color.White
            pnl.BorderStyle = BorderStyle.FixedSingle
            pnl.Size = New Size(tImageWidth, tImageHeigth)
            pnl.Location = New Point(tLeft, tTop)
            tLeft = tLeft + tImageWidth + 1
            ' Panel and box are named by absolute image index; SelectImage, RemoveImage and the
            ' click handler look them up by this name.
            pnl.Name = i.ToString
            pnl.TabIndex = 0
            pnl.TabStop = False

            Dim Zert As New PictureBox
            Zert.BackColor = ThumbBackColor
            Zert.BorderStyle = BorderStyle.FixedSingle
            Zert.SizeMode = PictureBoxSizeMode.Zoom
            Zert.Size = (New Size(tImageWidth - 10, tImageHeigth - 10))
            Zert.Location = (New Point(4, 4))
            Zert.Name = i.ToString
            Zert.TabIndex = 0
            Zert.TabStop = False

            ' Tooltips are set only for text that is not empty after trimming.
            If _Images(i).ToolTipText.Trim <> "" Then
                ToolTip.SetToolTip(Zert, _Images(i).ToolTipText)
            End If
            ' Example with a 126x136 slot (ratio 0.93): an 800x600 image (1.33) is width-limited
            ' to 121x91; a 600x800 image (0.75) is height-limited to 131 high and 98 wide.
            FotoRect = (aimg.Width / aimg.Height)
            If FotoRect < iCenter Then
                tThumbHeight = tImageHeigth - 5
                tThumbWidth = CInt(tThumbHeight * FotoRect)
            Else
                tThumbWidth = tImageWidth - 5
                tThumbHeight = CInt(tThumbWidth / FotoRect)
            End If
            Dim tThumb As Image
            ' GetThumbnailImage requires an abort delegate, so ThumbNailAbort is passed for it.
            tThumb = aimg.GetThumbnailImage(tThumbWidth, tThumbHeight, New Image.GetThumbnailImageAbort(AddressOf ThumbNailAbort), Nothing)
            RaiseEvent ThumbnailCreated(tThumb, aimg)
            Zert.Image = tThumb

            With Zert.Image
                ' Copies the source image's Tag onto the thumbnail, so code that reads the
                ' displayed image sees the same Tag data.
                .Tag = aimg.Tag
            End With
            ' The box keeps the source image, which selection and double-click report instead of
            ' the thumbnail.
            Zert.Tag = aimg

            AddHandler Zert.DoubleClick, AddressOf PictureBox_DoubleClick
            AddHandler Zert.MouseClick, AddressOf PictureBox_MouseClick
            pnl.Controls.Add(Zert)

            panThumbnails.Controls.Add(pnl)
        Next
        panThumbnails.Visible = True
        ' Focus goes to the combo so the arrow keys reach cboPage_KeyDown.
        cboPage.Focus()
    End Sub
    Private Function ThumbNailAbort() As Boolean
        Return True
    End Function
    ''' <summary>
    ''' A right-click on empty space clears the selection before the menu opens, so Opening disables
    ''' the image items.
    ''' </summary>
    Private Sub panThumbnails_MouseClick(sender As Object, e As MouseEventArgs) Handles panThumbnails.MouseClick
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Return
        End If
        ClearSelection()
        If IsShowContextMenu Then
            _ContextMenu.Show(Control.MousePosition)
        End If
    End Sub
    ''' <summary>
    ''' Left and right clicks both select the clicked thumbnail, so the menu from a right-click acts
    ''' on that image.
    ''' </summary>
    Private Sub PictureBox_MouseClick(sender As Object, e As MouseEventArgs)
        Dim Name As String

        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left, Windows.Forms.MouseButtons.Right
                'ThumbNail-Image angekickt
                Dim Box As PictureBox = TryCast(sender, PictureBox)

                If Not Box Is Nothing Then
                    Name = Box.Name
                    If clsGlobalFunctions.IsNumber(Name) Then
                        SelectImage(CInt(Name))
                    End If
                End If
        End Select
        If IsShowContextMenu Then
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Right
                    _ContextMenu.Show(Control.MousePosition)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Resets the highlight on every shown panel and forgets the selection; no event is raised.
    ''' </summary>
    Public Sub ClearSelection()
        For Each Control As Panel In panThumbnails.Controls
            Control.BackColor = Color.White
            Control.Refresh()
        Next
        _SelectedImage = Nothing
        _SelectedImageID = -1
    End Sub
    ''' <summary>
    ''' Selects an image by absolute index and switches to its page. Example: ID 7 with 5 per page
    ''' gives page Floor(7/5)+1 = 2; a negative ID is treated as 0, so a call with -1 selects the
    ''' first image.
    ''' </summary>
    Public Sub SelectImage(ByVal ID As Integer)
        If _Images.Count = 0 Then
            _SelectedImageID = -1
            ClearSelection()
            Exit Sub
        ElseIf ID < 0 Then
            ID = 0
        End If

        Dim iStart As Int32
        Dim iMax As Int32


        iStart = ((_SelectedPage - 1) * _ImagesPerPage)
        iMax = iStart + _ImagesPerPage - 1
        If iMax > NumImages Then
            iMax = NumImages
        End If

        _NoLoadFirstThumb = True
        ' Selecting the matching combo item fires SelectedIndexChanged only when the page actually
        ' changes; that handler then redraws the thumbnails for the new page.
        _SelectedPage = CInt(Math.Floor(ID / _ImagesPerPage) + 1)
        For Each Entry As ListViewItem In cboPage.Items
            If Entry.Tag = _SelectedPage Then
                cboPage.SelectedItem = Entry
                Exit For
            End If
        Next

        ClearSelection()

        _NoLoadFirstThumb = False


        Dim Name As String
        Name = ID.ToString
        ' Returns Nothing when no panel has this name, such as for an image with no picture; the
        ' selection then stays cleared.
        Dim Control As Panel = DirectCast(panThumbnails.Controls.Item(Name), Panel)

        If Not Control Is Nothing Then
            Control.BackColor = ThumbSelectColor
            Control.Refresh()
            Dim Box As PictureBox = TryCast(Control.Controls(0), PictureBox)

            Dim Image As Image = TryCast(Box.Tag, Image)
            _SelectedImageID = ID
            _SelectedImage = Image
            RaiseEvent ImageSelected(Image)
        End If
    End Sub
    ''' <summary>
    ''' Only stores the entry; nothing is drawn until GenerateThumbs or a page change rebuilds the
    ''' thumbnails.
    ''' </summary>
    Public Sub AddImage(ByVal oImage As Image, Optional ByVal ToolTipText As String = "")
        Dim vImage As New udtImage
        vImage.Image = oImage
        vImage.ToolTipText = ToolTipText

        _Images.Add(vImage)
    End Sub
    ''' <summary>
    ''' Removes the entry holding this exact image instance. The source image is disposed, so the
    ''' caller must not use it afterwards.
    ''' </summary>
    Public Sub RemoveImage(ByVal oImage As Image)
        Dim Name As String
        Dim Control As Panel
        Dim Box As PictureBox = Nothing

        If _SelectedImage Is oImage Then
            _SelectedImage.Dispose()
            _SelectedImage = Nothing
            _SelectedImageID = -1
        End If

        ' Stops after the first match, because RemoveAt shifts every later index down by one.
        For i As Integer = 0 To _Images.Count - 1
            If _Images(i).Image Is oImage Then
                Name = i.ToString

                Control = DirectCast(panThumbnails.Controls.Item(Name), Panel)
                If Control IsNot Nothing AndAlso Control.Controls.Count > 0 Then
                    If TypeOf (Control.Controls(0)) Is PictureBox Then
                        Box = CType(Control.Controls(0), PictureBox)
                        If Not Box.Tag Is Nothing Then
                            If TypeOf Box.Tag Is Image Then
                                Dim vImage As Image = CType(Box.Tag, Image)
                                vImage.Dispose()

                                vImage = Nothing
                                Box.Tag = Nothing
                            End If
                        End If
                        Box.Image.Dispose()
                        Box.Image = Nothing
                    End If
                    Control.Controls.Remove(Box)
                End If
                panThumbnails.Controls.Remove(Control)
                _Images.RemoveAt(i)
                ' Keeps the selection on the same image after the shift. Example: selected index
                ' 5, removed index 2, and the selection becomes 4.
                If _SelectedImageID > i Then
                    _SelectedImageID -= 1
                End If
                ' Rebuilds pages because both the page count and the panel names depend on the
                ' indices.
                GenerateThumbs()
                If _SelectedImageID > -1 Then
                    SelectImage(_SelectedImageID)
                End If
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reports the source image from Tag, not the thumbnail, to the ImageDoubleClicked handlers.
    ''' </summary>
    Private Sub PictureBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        'ThumbNail-Image angekickt
        Dim Box As PictureBox = TryCast(sender, PictureBox)

        If Not Box Is Nothing Then
            Dim Image As Image = TryCast(Box.Tag, Image)
            RaiseEvent ImageDoubleClicked(Image)
        End If
    End Sub
    ''' <summary>
    ''' Only moves the combo to the next page; redrawing and selecting that page's first image
    ''' happen in SelectedIndexChanged.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles cmdNext.Click
        If _SelectedPage >= _MaxPage Then
            Return
        End If

        _SelectedPage += 1
        If _SelectedPage >= _MaxPage Then
            _SelectedPage = _MaxPage
        End If

        For Each ComboItem As ListViewItem In cboPage.Items
            If ComboItem.Tag = _SelectedPage Then
                cboPage.SelectedItem = ComboItem
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirror of btnNext_Click: steps back one page, stopping at page 1.
    ''' </summary>
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles cmdPrev.Click
        If _SelectedPage <= 1 Then
            Return
        End If

        _SelectedPage -= 1
        If _SelectedPage <= 1 Then
            _SelectedPage = 1
        End If

        For Each ComboItem As ListViewItem In cboPage.Items
            If ComboItem.Tag = _SelectedPage Then
                cboPage.SelectedItem = ComboItem
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Left and Right move the selection by one image, crossing page borders through SelectImage;
    ''' Handled keeps the combo from changing the page itself.
    ''' </summary>
    Private Sub cboPage_KeyDown(sender As Object, e As KeyEventArgs) Handles cboPage.KeyDown
        Select Case e.KeyCode
            Case Keys.Left
                If _SelectedImageID > 0 Then
                    SelectImage(_SelectedImageID - 1)
                End If
                e.Handled = True
            Case Keys.Right
                If _SelectedImageID < NumImages - 1 Then
                    SelectImage(_SelectedImageID + 1)
                End If
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' PageIndex is the zero-based combo index, so 0 is page 1; an index out of range is ignored.
    ''' </summary>
    Public Sub SelectPage(ByVal PageIndex As Integer)
        If cboPage.Items.Count = 0 Then
            Return
        End If

        If PageIndex >= cboPage.Items.Count Then
            Return
        End If

        If PageIndex < 0 Then
            Return
        End If

        cboPage.SelectedIndex = PageIndex
    End Sub
    ''' <summary>
    ''' Redraws the chosen page, then selects its first image unless SelectImage is driving the
    ''' change. Example: page 2 with 5 per page selects index (2-1)*5 = 5.
    ''' </summary>
    Private Sub comboPage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPage.SelectedIndexChanged
        Dim Item As ListViewItem = DirectCast(cboPage.SelectedItem, ListViewItem)


        _SelectedPage = CInt(Item.Tag)
        CreateThumbNail()

        If _NoLoadFirstThumb Then Return

        SelectImage(CInt((Item.Tag - 1) * _ImagesPerPage))
    End Sub
    ''' <summary>
    ''' Fields get their defaults before InitializeComponent, because designer code may already
    ''' raise events that read them.
    ''' </summary>
    Public Sub New()
        _Images = New List(Of udtImage)
        _SelectedImageID = -1
        _SelectedImage = Nothing
        _ImagesPerPage = 1
        _IsShowContextMenu = True
        _IsShowUpDownloadOnContextMenu = False
        _NoLoadFirstThumb = False
        _ThumbBackColor = Color.Black
        _ThumbSelectColor = Color.Red
        _CanEdit = True

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        CreateContextMenu()


        ' A width of 0 leaves the width free, while matching minimum and maximum keep the control
        ' 160 pixels high.
        MinimumSize = New Size(0, 160)
        MaximumSize = New Size(0, 160)

    End Sub
    ''' <summary>
    ''' Runs on resize of both the thumbnail panel and the control, since the width decides how many
    ''' images fit per page; with nothing selected, SelectImage(-1) selects the first image.
    ''' </summary>
    Private Sub panThumbnails_Resize(sender As Object, e As EventArgs) Handles panThumbnails.Resize, MyBase.SizeChanged
        GenerateThumbs()
        SelectImage(_SelectedImageID)
    End Sub
    ''' <summary>
    ''' Visibility follows Enabled, so the page selector is shown only when there are several pages;
    ''' the event lets the host react.
    ''' </summary>
    Private Sub cboPage_EnabledChanged(sender As Object, e As EventArgs) Handles cboPage.EnabledChanged
        If cboPage.Enabled Then
            cboPage.Visible = True
        Else
            cboPage.Visible = False
        End If

        RaiseEvent PageSelectorVisibleChanged()
    End Sub

    ''' <summary>
    ''' Passes the dropped paths on, trimmed, through FilesDropped; the control adds no images
    ''' itself.
    ''' </summary>
    Private Sub frmMain_DragDrop(sender As Object, e As DragEventArgs) Handles pnlStrip.DragDrop, panThumbnails.DragDrop, MyBase.DragDrop
        Dim files As String() = CType(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())
        If files.Length = 0 Then
            Return
        End If
        Dim PicList As New List(Of String)

        For Each file As String In files
            PicList.Add(file.Trim)
        Next
        RaiseEvent FilesDropped(PicList)
    End Sub

    ''' <summary>
    ''' Offers a copy only for file drops with at least one path; any error while reading the data
    ''' refuses the drop.
    ''' </summary>
    Private Sub frmMain_DragEnter(sender As Object, e As DragEventArgs) Handles pnlStrip.DragEnter, panThumbnails.DragEnter, MyBase.DragEnter
        Try
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.None
                Return
            End If


            Dim files As String() = CType(e.Data.GetData(System.Windows.Forms.DataFormats.FileDrop), String())

            If files.Length < 1 Then
                e.Effect = DragDropEffects.None
                Return
            End If

            e.Effect = DragDropEffects.Copy
        Catch ex As System.Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub
End Class
