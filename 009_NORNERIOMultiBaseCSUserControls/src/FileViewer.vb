' A user control that shows the files linked to one parent GUID, split into a thumbnail strip for
' images and a grid list for all other files. It lets the user add, pick, edit, unlink, open,
' save, upload, download and zip those files. Application supplies _App, which the loading
' methods, dialogs and icons read. SetGUIDParent and RefreshData load the links through a lazily
' built clsFiles collection and fill both views. Every shown item carries its clsFile, and each
' handler from FilesList or ImageFilmStrip reads that clsFile back from the Tag before acting.
' Link changes go through FileMapping and Store, and RefreshDesign then decides from DisplayMode
' which view is visible.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class FileViewer

    ''' <summary>
    ''' Passed to the open and save dialogs of _App as the first key, together with a per-dialog
    ''' value name such as LastOpenFile or LastSaveZipFile.
    ''' </summary>
    Private Const cRegistryName As String = "UserControls.FileViewer"

    ''' <summary>
    ''' Also read by SearchFile, InitControl and the message boxes, so most actions need it set
    ''' first.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Built on first access through Files and reset to Nothing whenever Application changes, so
    ''' the next access creates a collection for the new application.
    ''' </summary>
    Private _Files As clsFiles = Nothing

    ''' <summary>
    ''' Parent whose links are shown, added and removed; stays an empty string until SetGUIDParent
    ''' is called.
    ''' </summary>
    Private _GUID_Parent As String = ""
    ''' <summary>
    ''' Changing it through DisplayMode reloads the data and reapplies visibility.
    ''' </summary>
    Private _DisplayMode As eDisplayMode = eDisplayMode.ImagesAndFiles
    ''' <summary>
    ''' Gates adding, selecting, editing, unlinking and dropping; open, save, upload, download and
    ''' zip ignore it.
    ''' </summary>
    Private _CanEdit As Boolean = True


    Public Enum eDisplayMode
        ImagesAndFiles = 1
        Images = 2
        Files = 3
    End Enum

    ''' <summary>
    ''' Raised only for a non-image whose internal copy exists, after its link is stored and its row
    ''' is added.
    ''' </summary>
    Public Event FileAdded(ByVal oFile As clsFile)
    ''' <summary>
    ''' Raised after the new link is stored and the thumbnail is appended and selected.
    ''' </summary>
    Public Event ImageAdded(ByVal oFile As clsFile, ByVal oImage As Image)


    Public Sub New()
        InitializeComponent()
        ' The strip stays hidden until RefreshDesign finds images or the mode is Images.
        ImageFilmStrip.Visible = False
    End Sub


    ''' <summary>
    ''' One frmSearchFile is kept in the _App.Objects registry, created on first use and reused
    ''' later, so SelectFile reads GUID_File from the same instance it just showed.
    ''' </summary>
    Private ReadOnly Property SearchFile As frmSearchFile
        Get
            If _App.Objects.Exists(clsApplication_Objects.eObjects.SearchFile) = False Then
                Dim oForm As New frmSearchFile(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchFile, oForm)
            End If

            Return _App.Objects.GetObject(clsApplication_Objects.eObjects.SearchFile)
        End Get
    End Property

    ''' <summary>
    ''' Anzahl Bilder
    ''' </summary>
    Public ReadOnly Property NumImages As Integer
        Get
            Return ImageFilmStrip.NumImages
        End Get
    End Property


    ''' <summary>
    ''' Anzahl Dateien
    ''' </summary>
    Public ReadOnly Property NumFiles As Integer
        Get
            Return FilesList.NumFiles
        End Get
    End Property


    ''' <summary>
    ''' Gibt es Dateien?
    ''' </summary>
    Public ReadOnly Property HasFiles As Boolean
        Get
            ' Counts only list rows, which hold non-image files; images are counted by HasImages.
            If FilesList.NumFiles > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Gibt es Bilder?
    ''' </summary>
    Public ReadOnly Property HasImages As Boolean
        Get
            If ImageFilmStrip.NumImages > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' The setter pushes the flag to both child controls, and the handlers below check it again
    ''' before editing.
    ''' </summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(ByVal value As Boolean)
            _CanEdit = value

            FilesList.CanEdit = _CanEdit
            ImageFilmStrip.CanEdit = _CanEdit
        End Set
    End Property


    Public Property DisplayMode As eDisplayMode
        Get
            Return _DisplayMode
        End Get
        Set(ByVal value As eDisplayMode)
            ' Returns early when the mode is unchanged, so no reload happens.
            If value = _DisplayMode Then Return

            _DisplayMode = value

            ' Data is reloaded before the design because ImagesAndFiles visibility depends on the
            ' current image count.
            RefreshData()
            RefreshDesign()
        End Set
    End Property


    Public ReadOnly Property GUID_Parent() As String
        Get
            Return _GUID_Parent
        End Get
    End Property


    Private ReadOnly Property Files As clsFiles
        Get
            If _Files Is Nothing Then
                _Files = New clsFiles(_App)
            End If

            Return _Files
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            ' Dropping _Files means the next Files access builds a clsFiles for the new
            ' application instead of reusing the old one.
            _App = value
            _Files = Nothing
            ' Reloads the button icons from the new application's resources.
            InitControl()
        End Set
    End Property


    Public Property IsShowHeader As Boolean
        Get
            Return headerMain.Visible
        End Get
        Set(value As Boolean)
            headerMain.Visible = value
        End Set
    End Property

    Public Property HeaderText As String
        Get
            Return headerMain.Values.Heading
        End Get
        Set(value As String)
            ' Stored trimmed, so "  Documents " shows as "Documents".
            headerMain.Values.Heading = value.Trim
        End Set
    End Property


    Private Sub InitControl()
        ' Without an application the buttons keep their designer images.
        If _App Is Nothing Then Return

        cmdFiles_Add.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.FileNew)
        cmdFiles_SaveZip.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.FileZIP)
        cmdFiles_Select.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.File)
    End Sub


    ''' <summary>
    ''' Festlegen der übergeordneten GUID bzw. Tabelle
    ''' </summary>
    Public Function SetGUIDParent(ByVal GUID_Parent As String, ByVal CanEdit As Boolean) As Boolean

        ' Stores the parent and edit flag, then empties the collection for an empty GUID or loads
        ' the links of this GUID; the views are filled only by the next RefreshData, and the
        ' result is True in every path.
        _GUID_Parent = GUID_Parent
        Me.CanEdit = CanEdit

        If BaseClasses.clsGlobalFunctions.GUID_Empty(GUID_Parent) Then
            Files.Clear()
        Else
            Files.Set_GUID_Parent(_GUID_Parent)
        End If

        Return True
    End Function


    Public Sub RefreshData()
        ' Shows a wait cursor while loading and hides the strip until RefreshDesign decides its
        ' visibility.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ImageFilmStrip.Visible = False

        ' Reassigns the parent only when it differs from the one the collection holds; otherwise
        ' the same parent's links are re-read with Refresh.
        If BaseClasses.clsGlobalFunctions.GUID_Equal(GUID_Parent, Files.GUID_Parent) = False Then
            Files.Set_GUID_Parent(GUID_Parent)
        Else
            Files.Refresh()
        End If

        ' Both views are rebuilt from the same collection: non-images go to the list and images to
        ' the strip.
        AddDocumentsToGrid()
        AddImagesToGrid()

        RefreshDesign()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Sets visibility only; with ImagesAndFiles and zero images the list shows and the strip
    ''' hides, while Images and Files each show just one view regardless of counts.
    ''' </summary>
    Private Sub RefreshDesign()

        Select Case DisplayMode
            Case eDisplayMode.ImagesAndFiles
                ' In this mode the strip is only shown when there are images. FilesList is always
                ' shown.
                FilesList.Visible = True
                If HasImages = False Then
                    ImageFilmStrip.Visible = False
                Else
                    ImageFilmStrip.Visible = True
                End If

            Case eDisplayMode.Images
                FilesList.Visible = False
                ImageFilmStrip.Visible = True

            Case eDisplayMode.Files
                FilesList.Visible = True
                ImageFilmStrip.Visible = False
        End Select

    End Sub


    ''' <summary>
    ''' Anzeigen der Dokumente
    ''' </summary>
    Private Sub AddDocumentsToGrid()
        Dim oFile As clsFile = Nothing

        ' The list is cleared before the guards, so with no application or a missing picture path
        ' it stays empty.
        FilesList.Clear()
        If _App Is Nothing Then Return

        ' The configured picture directory must exist locally, or no rows are loaded.
        If Directory.Exists(Application.Parameter.PicturePath.Value) = False Then
            Return
        End If

        For f As Integer = 0 To Files.CountFiles - 1
            oFile = Files.Item(f)

            If oFile.IsImage = False Then
                ' Passes the clsFile as the last argument; the handlers below expect to find a
                ' clsFile in the list entry's Tag.
                FilesList.AddFile(oFile.FilePathIntern, oFile.FileName, oFile.Date_FileChanged, oFile.FileSize, oFile.Bemerkung, oFile)
            End If
        Next

        FilesList.RefreshGrid()
    End Sub



    ''' <summary>
    ''' Anzeige der Bilder
    ''' </summary>
    Private Sub AddImagesToGrid()
        Dim oFile As clsFile = Nothing
        Dim oImage As Image = Nothing

        ImageFilmStrip.Clear()
        If _App Is Nothing Then Return

        If Directory.Exists(Application.Parameter.PicturePath.Value) = False Then
            Return
        End If

        For f As Integer = 0 To Files.CountFiles - 1
            oFile = Files.Item(f)

            If oFile.IsImage = True Then
                oImage = oFile.Thumb
                ' Every strip handler casts Image.Tag back to clsFile and returns early when it is
                ' not one, so without this tag no action works on the image.
                oImage.Tag = oFile ' Wichtig!!!!!

                ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)
            End If
        Next

        ' Thumbnails are generated once after all images are added, then the first page is shown;
        ' an empty strip skips both.
        If ImageFilmStrip.NumImages > 0 Then
            ImageFilmStrip.GenerateThumbs()
            ImageFilmStrip.SelectPage(0)
        End If
    End Sub


    ''' <summary>
    ''' Datei auswählen
    ''' </summary>
    Public Sub SelectFile()
        Dim sGUID_File As String = ""
        Dim oFile As clsFile = Nothing
        Dim oImage As Image = Nothing

        ' Links an existing file chosen in the search dialog to the current parent, stores the
        ' mapping and appends it to the matching view.
        If CanEdit = False Then Return

        ' Parses as (ShowDialog = OK) = False, so any dialog result other than OK ends the method.
        If SearchFile.ShowDialog = Windows.Forms.DialogResult.OK = False Then Return
        sGUID_File = SearchFile.GUID_File

        oFile = New clsFile(_App, sGUID_File)
        With oFile
            .FileMapping.ParentsAdd(_GUID_Parent)
            .FileMapping.Store()
        End With

        If oFile.IsImage = True Then
            oImage = oFile.Thumb()
            oImage.Tag = oFile

            ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)

            ImageFilmStrip.GenerateThumbs()
            ' Selects the newly appended image; with 4 images the index is 3.
            ImageFilmStrip.SelectImage(ImageFilmStrip.NumImages - 1)

            RaiseEvent ImageAdded(oFile, oImage)
        Else
            ' A non-image without an internal copy is still linked but gets no row here; it
            ' appears after the next RefreshData, which does not check FileExistsIntern.
            If oFile.FileExistsIntern = True Then
                FilesList.AddFile(oFile.FilePathIntern, oFile.FileName, oFile.Date_FileChanged, oFile.FileSize, oFile.Bemerkung, oFile)
                FilesList.RefreshGrid()

                RaiseEvent FileAdded(oFile)
            End If
        End If

        RefreshDesign()
    End Sub


    ''' <summary>
    ''' Dateien hinzufügen
    ''' </summary>
    ''' <param name="sFiles"></param>
    ''' <remarks>Können auch per Drag&Drop übergeben werden.</remarks>
    Public Sub AddFiles(Optional ByVal sFiles As List(Of String) = Nothing)
        Dim oFile As clsFile = Nothing
        Dim oImage As Image = Nothing

        ' Takes paths from a drop or, when given Nothing, from the open-file dialog, and links
        ' each usable one to the current parent.
        If CanEdit = False Then Return

        ' Checked before any dialog so the user is told about a missing document directory instead
        ' of silently losing files.
        If Directory.Exists(Application.Parameter.PicturePath.Value) = False Then
            MessageBox.Show("Das eingestellte Dokumentenverzeichnis ist nicht vorhanden." + vbNewLine + vbNewLine +
                            "Bitte prüfen Sie diese Einstellung in den Optionen.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If

        ' Dokumente einlesen
        If sFiles Is Nothing Then
            sFiles = _App.ShowOpenFileDialog("Dateien hinzufügen", cRegistryName, "LastOpenFile", "Alle Dateien (*.*)|*.*", 1, True)
        End If

        ' An empty selection, as from a cancelled dialog, ends without changing anything.
        If sFiles.Count = 0 Then Return

        ' Dokumente hinzufügen
        For Each Datei In sFiles
            ' Zum Beispiel bei Ordnern werden nur Pfade übergeben ohne Datei, daher hier prüfen!
            If File.Exists(Datei) = False Then Continue For

            ' Dateien ohne Typ können nicht gespeichert werden.
            If BaseClasses.clsGlobalFunctions.GetMimeType(Datei).Trim = "" Then Continue For

            oFile = New clsFile(_App)
            With oFile
                ' Each path creates a new clsFile record, which is then linked to the current
                ' parent and stored.
                .SetNewFile(Datei, True, False)

                .FileMapping.ParentsAdd(_GUID_Parent)
                .FileMapping.Store()
            End With

            If oFile.IsImage = True Then
                oImage = oFile.Thumb
                oImage.Tag = oFile ' Wichtig!!!!!

                ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)
                ' Thumbnails are regenerated and the last image is selected after each added
                ' image, so after the loop the selection is the last image added.
                ImageFilmStrip.GenerateThumbs()
                ImageFilmStrip.SelectImage(ImageFilmStrip.NumImages - 1)

                RaiseEvent ImageAdded(oFile, oImage)
            Else
                If oFile.FileExistsIntern = True Then
                    FilesList.AddFile(oFile.FilePathIntern, oFile.FileName, oFile.Date_FileChanged, oFile.FileSize, oFile.Bemerkung, oFile)
                    FilesList.RefreshGrid()

                    RaiseEvent FileAdded(oFile)
                End If
            End If
        Next

        ' Runs once after the loop so a first image makes the strip visible in ImagesAndFiles
        ' mode.
        RefreshDesign()
    End Sub


    ''' <summary>
    ''' Unlinks the file from _GUID_Parent by removing that parent from its mapping and storing it,
    ''' after a yes/no confirmation, then drops the row by file name.
    ''' </summary>
    Private Sub FilesList_FileDelete(ByVal File As Standard.Controls.clsFile) Handles FilesList.FileDelete
        If CanEdit = False Then Return

        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return

        If MessageBox.Show("Möchten Sie diese Datei wirklich löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If

        oFile.FileMapping.ParentsRemove(_GUID_Parent)
        oFile.FileMapping.Store()

        FilesList.RemoveFile(oFile.FileName)
        FilesList.RefreshGrid()

        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Handles both the open command and a double click, preferring the local copy and falling back
    ''' to the server URL; when neither exists nothing happens.
    ''' </summary>
    Private Sub FilesList_FileOpen(ByVal File As Standard.Controls.clsFile) Handles FilesList.FileOpen, FilesList.FileDoubleClicked
        Dim oFile As clsFile = TryCast(File.Tag, clsFile)

        If oFile Is Nothing Then Return

        If oFile.FileExistsIntern Then
            oFile.Open()
        Else
            If oFile.Server_FileExists Then
                clsFile.OpenPath(oFile.Server_FileURL)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only a file with an internal copy can be saved; the filter comes from the extension without
    ''' its dot, so ".pdf" becomes "pdf".
    ''' </summary>
    Private Sub FilesList_FileSave(ByVal File As Standard.Controls.clsFile) Handles FilesList.FileSave
        Dim oSave As New clsFileFunctions
        Dim oFile As clsFile = TryCast(File.Tag, NORNERIO.MultiBaseCS.BaseClasses.clsFile)

        If oFile Is Nothing Then Return
        If oFile.FileExistsIntern = False Then Return

        Dim sFile As String = Me._App.ShowSaveFileDialog("Datei speichern unter", _
                                                        cRegistryName, "LastSaveFile", oSave.GetFilterString(oFile.FileExtension.Replace(".", "")), 1, _
                                                        "", oFile.FileName)
        ' An empty path means the save dialog was cancelled.
        If sFile = "" Then Return

        oFile.SaveAs(sFile, True)
    End Sub


    Private Sub FilesList_FileEditData(ByVal File As Standard.Controls.clsFile) Handles FilesList.FileEditData
        If CanEdit = False Then Return

        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return


        With New frmEditFile
            .Application = _App
            .File = oFile
            ' After OK the row is removed and re-added with the edited values so the grid shows
            ' them; a cancel leaves the row unchanged.
            If .ShowDialog = DialogResult.OK Then
                FilesList.RemoveFile(oFile.FileName)

                FilesList.AddFile(oFile.FilePathIntern, oFile.FileName, oFile.Date_FileChanged, oFile.FileSize, oFile.Bemerkung, oFile)
                FilesList.RefreshGrid()
            End If
        End With
    End Sub


    ''' <summary>
    ''' Opens the same edit form for an image; the dialog result is ignored and the strip is not
    ''' rebuilt.
    ''' </summary>
    Private Sub ImageFilmStrip_ImageEditData(ByVal [Image] As System.Drawing.Image) Handles ImageFilmStrip.ImageEditData
        If CanEdit = False Then Return

        Dim oFile As clsFile = TryCast([Image].Tag, clsFile)
        If oFile Is Nothing Then Return


        With New frmEditFile
            .Application = _App
            .File = oFile

            .ShowDialog()
        End With
    End Sub


    Private Sub ImageFilmStrip_ImageDelete(ByVal Image As Image) Handles ImageFilmStrip.ImageDelete
        If CanEdit = False Then Return

        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        Dim NewID As Integer
        If oFile Is Nothing Then Return

        If MessageBox.Show("Möchten Sie diese Bilddatei wirklich löschen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
            Return
        End If

        ' The selection after removal is one before the old index and clamped to 0, so index 3
        ' becomes 2 and index 0 stays 0.
        NewID = ImageFilmStrip.SelectedImageID
        ImageFilmStrip.RemoveImage(Image)

        ImageFilmStrip.GenerateThumbs()
        NewID -= 1
        If NewID = -1 Then NewID = 0
        ImageFilmStrip.SelectImage(NewID)

        ' The link is removed only after the strip is updated, in the same way as a list unlink.
        oFile.FileMapping.ParentsRemove(_GUID_Parent)
        oFile.FileMapping.Store()

        RefreshDesign()
    End Sub


    ''' <summary>
    ''' Same open order as the list: local copy first, else the server URL if the server has the
    ''' file.
    ''' </summary>
    Private Sub ImageFilmStrip_ImageOpen(ByVal Image As Image) Handles ImageFilmStrip.ImageOpen, ImageFilmStrip.ImageDoubleClicked
        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        If oFile Is Nothing Then Return

        If oFile.FileExistsIntern Then
            oFile.Open()
        Else
            If oFile.Server_FileExists Then
                clsFile.OpenPath(oFile.Server_FileURL)
            End If
        End If
    End Sub


    Private Sub ImageFilmStrip_ImageSave(ByVal Image As Image) Handles ImageFilmStrip.ImageSave
        Dim oSave As New clsFileFunctions
        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)

        If oFile Is Nothing Then Return
        If oFile.FileExistsIntern = False Then Return

        ' Uses its own value name, LastSaveImageFile, so image and file saves keep separate last
        ' paths.
        Dim sFile As String = Me._App.ShowSaveFileDialog("Bild speichern unter", cRegistryName, "LastSaveImageFile", oSave.GetFilterString(oFile.FileExtension.Replace(".", "")), 1, _
                                                        "", oFile.FileName)
        If sFile = "" Then Return

        oFile.SaveAs(sFile, True)
    End Sub

    ''' <summary>
    ''' Zip-Datei erstellen
    ''' </summary>
    Public Function SaveZip() As Boolean
        Dim oSave As New clsFileFunctions
        Dim oFiles As clsFiles
        Dim sFile As String = ""

        Try
            oFiles = New clsFiles(_App)
            oFiles.Set_GUID_Parent(_GUID_Parent)

            ' Returns False when nothing is linked, when the dialog is cancelled, when an old
            ' target cannot be removed, or when no zip appears.
            If oFiles.CountFiles = 0 Then Return False

            sFile = Me._App.ShowSaveFileDialog("Dateien speichern unter", cRegistryName, "LastSaveZipFile", "Zip Dateien|*.zip;*.zip", 1, _
                                                            ".zip", "MultiBaseCS_Dateien.zip")
            If sFile = "" Then Return False
            ' An existing target is deleted first and checked again, so the later existence test
            ' only sees a file written by FilesToZip.
            If File.Exists(sFile) Then
                File.Delete(sFile)
            End If

            If File.Exists(sFile) = True Then Return False

            oFiles.FilesToZip(sFile, clsFiles.eExportType.All, False)


            If File.Exists(sFile) Then
                MessageBox.Show("Die Dateien wurden erfolgreich exportiert.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return True
            Else
                MessageBox.Show("Die Dateien konnten nicht exportiert werden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Catch ex As Exception
            ' Any partial zip is removed before the error is rethrown with the original exception
            ' inside.
            If File.Exists(sFile) Then File.Delete(sFile)

            Throw New Exception("Das Erstellen der ZIP-Datei war nicht erfolgreich.", ex)
        End Try
    End Function

    Private Sub cmdFiles_Add_Click(sender As Object, e As EventArgs) Handles cmdFiles_Add.Click
        If CanEdit = True Then AddFiles()
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        If CanEdit = False Then Return
        SelectFile()
    End Sub

    ''' <summary>
    ''' Zip export is not gated by CanEdit because it only reads the stored files.
    ''' </summary>
    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_SaveZip.Click
        SaveZip()
    End Sub

    ''' <summary>
    ''' Marks thumbnails of images that have no internal copy by drawing a 32 by 32 icon into the
    ''' bottom-right corner with a 2 pixel margin; a 100 by 80 thumbnail gets the icon at 66, 46.
    ''' </summary>
    Private Sub ImageFilmStrip_ThumbnailCreated(ByRef ThumbImage As Image, ByVal Image As Image) Handles ImageFilmStrip.ThumbnailCreated
        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag Is clsFile = False Then Return

        Dim oFile As clsFile = CType(Image.Tag, clsFile)
        If oFile.FileExistsIntern = False Then
            Using g As Graphics = Graphics.FromImage(ThumbImage)

                g.DrawImage(_App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons32.UserAvailable), ThumbImage.Width - 34, ThumbImage.Height - 34, 32, 32)
            End Using
        End If
    End Sub

    Private Sub ImageFilmStrip_ImageDownload(Image As Image) Handles ImageFilmStrip.ImageDownload
        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag Is clsFile = False Then Return

        Dim oFile As clsFile = CType(Image.Tag, clsFile)

        oFile.DownloadFromServer()
        ' RefreshData rebuilds the strip and selects page 0, so the previous index is saved and
        ' restored afterwards.
        Dim IDSelected As Integer = ImageFilmStrip.SelectedImageID
        RefreshData()
        ImageFilmStrip.SelectImage(IDSelected)
    End Sub

    Private Sub ImageFilmStrip_ImageUpload(Image As Image) Handles ImageFilmStrip.ImageUpload
        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag Is clsFile = False Then Return

        Dim oFile As clsFile = CType(Image.Tag, clsFile)

        ' Only uploads; the views are not reloaded, unlike the download handlers.
        oFile.UploadToServer()
    End Sub

    Private Sub FilesList_FileDownload(File As Standard.Controls.clsFile) Handles FilesList.FileDownload
        If File Is Nothing Then Return
        If File.Tag Is Nothing Then Return
        If TypeOf File.Tag Is clsFile = False Then Return

        Dim oFile As clsFile = CType(File.Tag, clsFile)

        oFile.DownloadFromServer()

        ' Reloads both views so the downloaded file's state is shown.
        Me.RefreshData()
    End Sub

    Private Sub FilesList_FileUpload(File As Standard.Controls.clsFile) Handles FilesList.FileUpload
        If File Is Nothing Then Return
        If File.Tag Is Nothing Then Return
        If TypeOf File.Tag Is clsFile = False Then Return

        Dim oFile As clsFile = CType(File.Tag, clsFile)

        oFile.UploadToServer()
    End Sub

    ''' <summary>
    ''' Drops on either view go through AddFiles, which skips folders and files without a MIME type.
    ''' </summary>
    Private Sub FilesList_FilesDropped(Files As System.Collections.Generic.List(Of String)) Handles FilesList.FilesDropped, ImageFilmStrip.FilesDropped
        If CanEdit = False Then Return
        Me.AddFiles(Files)
    End Sub

End Class
