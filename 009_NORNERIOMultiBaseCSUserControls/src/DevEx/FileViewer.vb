' Provides a user control that shows the files attached to one parent record, identified by a
' GUID, and lets the user add, link, open, save, edit, detach, upload, download and zip-export
' them. Loading runs through RefreshData: the cached clsFiles collection is bound to the parent
' GUID and then split by IsImage, so images go to the film strip and other files go to the list.
' Each shown item carries its clsFile in its Tag, and the event handlers recover the file from
' there. Application must be set before any data call, because every operation goes through _App,
' and SetGUIDParent must give a non-empty GUID before anything can be added. After each change of
' content the control raises InhaltGeaendert.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports System.ComponentModel

Namespace DevEx
''' <summary>
''' DevExpress layout-based control whose two child views, FilesList and ImageFilmStrip, are shown
''' or hidden as layout items according to DisplayMode and to whether they contain anything.
''' </summary>
Public Class FileViewer
    Inherits ctlBase

#Region "Enumerationen"

    ''' <summary>Purpose: Anzeige nur von Bildern, nur von Dokumenten oder von beiden.</summary>
    Public Enum eDisplayMode
        ''' <summary>
        ''' Only ImagesAndFiles hides a part depending on its content; Images and Files always show
        ''' a fixed layout, as RefreshDesign shows.
        ''' </summary>
        ImagesAndFiles = 1
        Images = 2
        Files = 3
    End Enum

#End Region

#Region "Konstanten und Membervariablen"

    ''' <summary>
    ''' Used as the settings section under which the open and save dialogs remember their last
    ''' paths, each under its own key.
    ''' </summary>
    Private Const cRegistryName = "UserControls.FileViewer"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created lazily through the Files property and reset to Nothing whenever Application changes,
    ''' so that it is rebuilt for the new application object.
    ''' </summary>
    Private _Files As clsFiles = Nothing
    ''' <summary>
    ''' An empty GUID stands for a record that has not been saved yet; KeinDatensatz then blocks
    ''' every add operation.
    ''' </summary>
    Private _GUID_Parent As String = ""

    Private _DisplayMode As eDisplayMode = eDisplayMode.ImagesAndFiles

    Private _CanEdit As Boolean = True

#End Region

#Region "Events"

    ''' <summary>Purpose: Eine Datei wurde hinzugefügt.</summary>
    ''' <param name="oFile">Die Datei.</param>
    Public Event FileAdded(oFile As clsFile)

    ''' <summary>Purpose: Ein Bild wurde hinzugefügt.</summary>
    ''' <param name="oFile">Die Datei</param>
    ''' <param name="oImage">Das Bild.</param>
    Public Event ImageAdded(oFile As clsFile, oImage As Image)

    ''' <summary>Purpose: Der Inhalt hat sich geändert.</summary>
    Public Event InhaltGeaendert()

#End Region

#Region "Konstruktor"

    ''' <summary>Purpose: Konstruktor.</summary>
    Public Sub New()
        ' The film strip stays hidden until RefreshData and RefreshDesign decide whether there are
        ' images to show.
        Me.InitializeComponent()
        Me.SetItemVisible(Me.itemImageFilmStrip, False)
    End Sub

#End Region

#Region "Properties"

    Private ReadOnly Property SearchFile As frmSearchFile
        Get
            ' The search dialog is created once and registered in the application's object store,
            ' so later calls reuse the same instance. This requires _App to be set already.
            If Not _App.Objects.Exists(clsApplication_Objects.eObjects.SearchFile) Then
                Dim frm As New frmSearchFile(_App)
                _App.Objects.AddObject(clsApplication_Objects.eObjects.SearchFile, frm)
            End If
            Return CType(_App.Objects.GetObject(clsApplication_Objects.eObjects.SearchFile), frmSearchFile)
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property NumImages As Integer
        Get
            Return Me.ImageFilmStrip.NumImages
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property NumFiles As Integer
        Get
            Return Me.FilesList.NumFiles
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property HasFiles As Boolean
        Get
            ' True as soon as the list holds at least one non-image file. RefreshDesign uses it to
            ' choose the layout.
            If Me.FilesList.NumFiles > 0 Then Return True Else Return False
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property HasImages As Boolean
        Get
            If Me.ImageFilmStrip.NumImages > 0 Then Return True Else Return False
        End Get
    End Property

    ''' <summary>Purpose: Bearbeiten erlaubt?</summary>
    Public Property CanEdit As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            ' The flag is passed on to both child views, so their own edit commands follow the
            ' same setting as this control's guards.
            _CanEdit = value
            Me.FilesList.CanEdit = _CanEdit
            Me.ImageFilmStrip.CanEdit = _CanEdit
        End Set
    End Property

    Public Property DisplayMode As eDisplayMode
        Get
            Return _DisplayMode
        End Get
        Set(value As eDisplayMode)
            ' Leaving early when the value is unchanged avoids a full reload of the files. Note
            ' that RefreshData already calls RefreshDesign, so the second call only applies the
            ' layout again.
            If value = _DisplayMode Then Return
            _DisplayMode = value
            Me.RefreshData()
            Me.RefreshDesign()
        End Set
    End Property

    ''' <summary>Purpose: Der Parent der anzuzeigenden Dokumente.</summary>
    <Browsable(False)>
    Public ReadOnly Property GUID_Parent As String
        Get
            Return _GUID_Parent
        End Get
    End Property

    Private ReadOnly Property Files As clsFiles
        Get
            ' The collection is bound to whatever _App holds at first access, so it must not be
            ' touched before Application is assigned.
            If _Files Is Nothing Then _Files = New clsFiles(_App)
            Return _Files
        End Get
    End Property

    <Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Dropping the cached collection makes the next Files access create a new one for the
            ' new application. InitControl then sets the icons, tooltips and list settings that
            ' depend on it.
            _Files = Nothing
            Call InitControl()
        End Set
    End Property

    ''' <summary>Purpose: Rahmen um die Liste anzeigen.</summary>
    Public Property ListeRahmenSichtbar As Boolean
        Get
            Return Me.FilesList.RahmenSichtbar
        End Get
        Set(value As Boolean)
            Me.FilesList.RahmenSichtbar = value
        End Set
    End Property

    ''' <summary>Purpose: Den Header anzeigen?</summary>
    Public Property IsShowHeader As Boolean
        Get
            Return Me.grpHeader.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End Get
        Set(value As Boolean)
            Call Me.SetItemVisible(Me.grpHeader, value)
        End Set
    End Property

    '*Purpose: Text in der Header-Zeile

    Public Property HeaderText As String
        Get
            Return Me.lblHeader.Text
        End Get
        Set(value As String)
            ' Leading and trailing blanks are removed before the text is shown.
            Me.lblHeader.Text = value.Trim
        End Set
    End Property

#End Region


    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' The film strip height depends on the font, so it is set once the control has loaded and
        ' set again after a DPI change.
        Call ApplyFilmStripHeight()
    End Sub

    ' Anpassung der Filmstrip-Höhe nach einer DPI-Änderung
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
        MyBase.OnDpiChangedAfterParent(e)
        Call ApplyFilmStripHeight()
    End Sub

    ''' <summary>Höhe berechnen</summary>
    <Browsable(False)>
    Public ReadOnly Property Mindesthoehe As Integer
        Get
            ' Sums the list's minimum height, the header height if the header is visible, and the
            ' film strip height if the strip is visible. For example, with a list minimum of 100,
            ' a header of 24, and a strip whose preferred height is 0 at a font height of 13, the
            ' result is 100 + 24 + 91 = 215.
            Dim iHeight = Me.FilesList.Mindesthoehe
            If Me.grpHeader.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then iHeight += Me.grpHeader.Height
            If Me.itemImageFilmStrip.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always Then
                Dim ih = Me.ImageFilmStrip.GetPreferredSize(Drawing.Size.Empty).Height
                If ih <= 0 Then
                    ' Fallback of seven text lines when the strip reports no preferred height yet.
                    ih = Me.Font.Height * 7
                End If
                iHeight += ih
            End If
            Return iHeight
        End Get
    End Property

    Private Sub ApplyFilmStripHeight()

        If Me.ImageFilmStrip Is Nothing Then Return
        If Me.itemImageFilmStrip Is Nothing Then Return

        ' Uses the same rule as Mindesthoehe: the strip's preferred height, or seven times the
        ' font height if that is zero or less.
        Dim iHeight As Integer = Me.ImageFilmStrip.GetPreferredSize(Drawing.Size.Empty).Height

        If iHeight <= 0 Then
            iHeight = Me.Font.Height * 7
        End If

        Me.itemImageFilmStrip.MinSize = New Drawing.Size(0, 0)
        Me.itemImageFilmStrip.MaxSize = New Drawing.Size(0, iHeight)
        ' The Custom constraint type is what makes the layout apply MinSize and MaxSize; it caps
        ' the film strip row at iHeight.
        Me.itemImageFilmStrip.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom

    End Sub

    Private Shared Sub SetItemVisible(ByVal oItem As DevExpress.XtraLayout.BaseLayoutItem, ByVal bVisible As Boolean)
        If bVisible Then
            oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            oItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Sub

    Private Sub InitControl()

        ' Without an application object there are no resources or options to read, so the buttons
        ' keep their designer defaults.
        If _App Is Nothing Then Return

        Me.cmdFiles_Add.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Add_fileGIF_9108)
        Me.cmdFiles_SaveZip.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Export_filePNG_9111)
        Me.cmdFiles_Select.ImageOptions.Image = _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.browseFolderOpenPNG_9090)

        Me.cmdFiles_Add.SuperTip = FileViewer.CreateSuperTip("Neue Datei hinzufügen", "Öffnet den Dateidialog und ordnet die gewählten Dateien diesem Datensatz zu.")
        Me.cmdFiles_Select.SuperTip = FileViewer.CreateSuperTip("Vorhandene Datei zuordnen", "Ordnet eine bereits in der Datenbank vorhandene Datei diesem Datensatz zu.")
        Me.cmdFiles_SaveZip.SuperTip = FileViewer.CreateSuperTip("Dateien exportieren", "Speichert alle zugeordneten Dateien in einem ZIP-Archiv.")

        ' List item size and font come from the application's view settings, so the list matches
        ' the rest of the program.
        Me.FilesList.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        Me.FilesList.ListItemFont = _App.Optionen.ViewSettings.ListItemFont

    End Sub

    Private Shared Function CreateSuperTip(Title As String, Text As String) As DevExpress.Utils.SuperToolTip
        Dim tip As New DevExpress.Utils.SuperToolTip
        tip.Items.AddTitle(Title)
        tip.Items.Add(Text)
        Return tip
    End Function

    ''' <summary>Purpose: Den GUID des anzuzeigenden Parents setzen.</summary>
    ''' <param name="GUID_Parent">Der GUID des Dokumenteneigentümers.</param>
    ''' <param name="CanEdit">Können per Drag&amp;Drop Dokumente hinzugefügt oder entfernt werden?</param>
    ''' <returns>True, wenn der GUID des Eigentümers geändert wurde, sonst nicht.</returns>
    Public Function SetGUIDParent(ByVal GUID_Parent As String, ByVal CanEdit As Boolean) As Boolean

        ' The GUID is stored first, because RefreshData and every add or delete operation read
        ' _GUID_Parent.
        _GUID_Parent = GUID_Parent

        Me.CanEdit = CanEdit

        ' With an empty GUID the collection is cleared instead of being bound, so an unsaved
        ' record shows no files. The view itself is not refreshed here; the caller must call
        ' RefreshData.
        If clsGlobalFunctions.GUID_Empty(GUID_Parent) Then
            Me.Files.Clear()
        Else
            Me.Files.Set_GUID_Parent(_GUID_Parent)
        End If

        ' Returns True on every path.
        Return True

    End Function

    ''' <summary>Purpose: Refresht die Ansicht</summary>
    Public Sub RefreshData()

        ' The wait cursor covers the reload, which may read the database and build thumbnails.
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor

        ' The strip is hidden first, and RefreshDesign shows it again at the end only if the mode
        ' and the loaded images call for it.
        Call Me.SetItemVisible(itemImageFilmStrip, False)

        ' If the shown GUID differs from the one the collection is bound to, the collection is
        ' rebound; otherwise the same parent is just reloaded.
        If Not clsGlobalFunctions.GUID_Equal(Me.GUID_Parent, Me.Files.GUID_Parent) Then
            Call Me.Files.Set_GUID_Parent(Me.GUID_Parent)
        Else
            Me.Files.Refresh()
        End If

        ' Both fill methods walk the same collection and divide it by IsImage, so each file
        ' appears in exactly one of the two views.
        Call Me.AddDocumentsToGrid()
        Call Me.AddImagesToGrid()
        Call Me.RefreshDesign()

        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>Purpose: Die Anzeige entsprechend der Design-Einstellung aktualisieren.</summary>
    Private Sub RefreshDesign()
        Select Case Me.DisplayMode
            Case eDisplayMode.ImagesAndFiles
                ' The list is shown when there are files or when there are no images at all. With
                ' 0 files and 3 images, only the strip is visible; with 0 files and 0 images, the
                ' empty list stays visible so files can still be dropped onto it.
                Me.SetItemVisible(Me.itemFilesList, Me.HasFiles OrElse Not Me.HasImages)
                Me.SetItemVisible(Me.itemImageFilmStrip, Me.HasImages)
            Case eDisplayMode.Images
                Me.SetItemVisible(Me.itemFilesList, False)
                Me.SetItemVisible(Me.itemImageFilmStrip, True)
            Case eDisplayMode.Files
                Me.SetItemVisible(Me.itemFilesList, True)
                Me.SetItemVisible(Me.itemImageFilmStrip, False)
        End Select
    End Sub

    ''' <summary>Purpose: Fügt die Dokumente zum Grid hinzu (außer Bilder).</summary>
    Private Sub AddDocumentsToGrid()

        ' The list is cleared before the guards, so an early return leaves it empty rather than
        ' showing files from an earlier parent.
        Me.FilesList.Clear()

        If _App Is Nothing Then Return
        ' When the configured document directory is missing, nothing is listed at all, even though
        ' the collection may contain entries.
        If Not IO.Directory.Exists(Me.Application.Parameter.PicturePath.Value) Then Return

        Dim oFile As clsFile
        For x As Integer = 0 To Me.Files.CountFiles - 1
            oFile = Me.Files.Item(x)
            ' Images are skipped here; AddImagesToGrid takes them.
            If oFile.IsImage Then Continue For
            ' The clsFile is passed as the last argument. The list hands it back in the Tag of the
            ' file objects it raises with its events.
            Me.FilesList.AddFile(oFile.FilePathIntern,
                                  oFile.FileName,
                                  oFile.Date_FileChanged,
                                  oFile.FileSize, oFile.Bemerkung, oFile)
        Next

        Call Me.FilesList.RefreshGrid()

    End Sub

    Private Sub AddImagesToGrid()

        Me.ImageFilmStrip.Clear()

        If _App Is Nothing Then Return
        If Not IO.Directory.Exists(Me.Application.Parameter.PicturePath.Value) Then Return

        Dim oFile As clsFile
        Dim oImage As Image

        For x As Integer = 0 To Me.Files.CountFiles - 1
            oFile = Me.Files.Item(x)
            If Not oFile.IsImage Then Continue For
            oImage = oFile.Thumb
            ' The Tag links the thumbnail to its clsFile. The image event handlers and
            ' ThumbnailCreated depend on this link.
            oImage.Tag = oFile
            Me.ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)
        Next

        ' Thumbnails are built once after all images are added, and the first page is selected
        ' only when there is at least one image.
        If Me.ImageFilmStrip.NumImages > 0 Then
            Me.ImageFilmStrip.GenerateThumbs()
            Me.ImageFilmStrip.SelectPage(0)
        End If

    End Sub

    ''' <summary>Zuordnet eine Dokument dem Datensatz.</summary>
    Public Sub SelectFile()

        Dim sID As String = ""

        'Wenn Readonly, dann soll auch kein Dialog zm auswählen einer Datei angezeigt werden.
        If Not Me.CanEdit Then Return

        If KeinDatensatz() Then Return


        ' Cancelling the search dialog ends the method without any change.
        If Me.SearchFile.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Return

        sID = Me.SearchFile.GUID_File

        ' Loads the existing file chosen in the dialog by its GUID. The file is not copied; only
        ' the mapping below links it to this parent.
        Dim oFile As New clsFile(_App, sID)

        With oFile
            .FileMapping.ParentsAdd(_GUID_Parent)
            ' The link to the parent is saved right away, so it persists even if the caller never
            ' saves the record again.
            .FileMapping.Store()
        End With

        Dim oImage As Image

        ' The new entry is added to the matching view in place instead of reloading everything.
        ' The newest image is selected, and its thumbnails are rebuilt.
        If oFile.IsImage Then
            oImage = oFile.Thumb
            oImage.Tag = oFile
            Me.ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)
            Me.ImageFilmStrip.GenerateThumbs()
            Me.ImageFilmStrip.SelectImage(Me.ImageFilmStrip.NumImages - 1)
            RaiseEvent ImageAdded(oFile, oImage)
        Else
            Me.FilesList.AddFile(oFile.FilePathIntern,
                                  oFile.FileName,
                                  oFile.Date_FileChanged,
                                  oFile.FileSize, oFile.Bemerkung, oFile)
            Me.FilesList.RefreshGrid()
            RaiseEvent FileAdded(oFile)
        End If

        ' Adding the first image or file can change which parts are visible in ImagesAndFiles
        ' mode.
        Me.RefreshDesign()
        RaiseEvent InhaltGeaendert()

    End Sub

    ''' <summary>Purpose: Fügt Dateien vom Clipboard oder einer vorgegebenen Liste hinzu.</summary>
    ''' <param name="sFiles">Als Text übergebene Datein. Wenn KEINE Liste übergeben wird, werden ALLE Dateien übernommen,
    ''' die sich noch im CLIPBOARD befinden.</param>
    Public Sub AddFiles(Optional sFiles As List(Of String) = Nothing)

        'Wenn Readonly, dann nichts hinzufügen.
        If Not Me.CanEdit Then Return

        If KeinDatensatz() Then Return


        ' Unlike the fill methods, which stay silent, this warns the user because an add cannot
        ' work without the document directory.
        If Not IO.Directory.Exists(Me.Application.Parameter.PicturePath.Value) Then
            clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Dokumentenverzeichnis nicht gefunden",
                                       "Das eingestellte Dokumentenverzeichnis ist nicht vorhanden." & ControlChars.NewLine & ControlChars.NewLine &
                                       "Bitte prüfen Sie diese Einstellung in den Optionen.",
                                       _App.Version.AppTitle,
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Warning,
                                       MessageBoxDefaultButton.Button1)
            Return
        End If

        ' When no list is given, the file dialog asks for paths; a drop passes its own list and
        ' skips the dialog. An empty selection ends the method.
        If sFiles Is Nothing Then sFiles = _App.ShowOpenFileDialog("Dateien hinzufügen", cRegistryName, "LastOpenFile", "Alle Dateien (*.*)|*.*", 1, True)
        If sFiles.Count = 0 Then Return

        Dim oFile As clsFile
        Dim oImage As Image

        For Each sFile In sFiles

            ' Paths that no longer exist, and files for which GetMimeType returns only blanks, are
            ' skipped silently while the rest go on.
            If Not IO.File.Exists(sFile) Then
                Continue For
            End If

            If clsGlobalFunctions.GetMimeType(sFile).Trim = "" Then
                Continue For
            End If


            ' Each path becomes a new clsFile. SetNewFile reads it in, and the parent mapping is
            ' saved at once, file by file, so files already handled stay linked if a later one
            ' fails.
            oFile = New clsFile(_App)

            With oFile
                .SetNewFile(sFile, True, False)
                .FileMapping.ParentsAdd(_GUID_Parent)
                .FileMapping.Store()
            End With

            If oFile.IsImage Then

                oImage = oFile.Thumb
                oImage.Tag = oFile
                Me.ImageFilmStrip.AddImage(oImage, oFile.ToolTipText)
                ' Thumbnails are regenerated after each image, and the last image is selected each
                ' time, so after a batch the last image added is selected.
                Me.ImageFilmStrip.GenerateThumbs()
                Me.ImageFilmStrip.SelectImage(Me.ImageFilmStrip.NumImages - 1)
                RaiseEvent ImageAdded(oFile, oImage)

            Else

                Me.FilesList.AddFile(oFile.FilePathIntern,
                              oFile.FileName,
                              oFile.Date_FileChanged,
                              oFile.FileSize, oFile.Bemerkung, oFile)
                Me.FilesList.RefreshGrid()
                RaiseEvent FileAdded(oFile)

            End If

        Next

        ' The layout update and InhaltGeaendert happen once after the loop, even if every path was
        ' skipped.
        Me.RefreshDesign()
        RaiseEvent InhaltGeaendert()

    End Sub

    ''' <summary>Purpose: Ist dem Datensatz eine ID zugeordnet?</summary>
    Private Function KeinDatensatz() As Boolean
        ' Returns False for a record with a GUID. For an empty GUID it tells the user to save the
        ' record first and returns True, and the callers then abort.
        If Not clsGlobalFunctions.GUID_Empty(_GUID_Parent) Then
            Return False
        Else
            clsTaskDialog.ZeigeMeldung(Nothing, "Datensatz noch nicht gespeichert", "Der Datensatz muss zunächst gespeichert werden, bevor ihm Dateien zugeordnet werden können.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Return True
        End If
    End Function

    Public Function SaveZip() As Boolean

        Dim sTempFile = ""

        Try

            'Liste der Dokumente aufbauen
            Dim oDocs As New clsFiles(_App)
            oDocs.Set_GUID_Parent(Me.GUID_Parent)

            If oDocs.CountFiles = 0 Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Keine Dateien für den Export", "Es sind keine Bilder oder Dokumente zugeordnet, die exportiert werden könnten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return False
            End If

            'Dateiname ermitteln
            sTempFile = _App.ShowSaveFileDialog("Dateien speichern unter", cRegistryName, "LastSaveZipFile", "Zip Dateien|*.zip;*.zip", 1, ".zip", "MultiBaseCS_Dateien.zip")
            ' An empty name means the save dialog was cancelled.
            If sTempFile = "" Then Return False


            ' An existing target is deleted first. If it still exists afterwards, the method
            ' returns False without a message.
            If IO.File.Exists(sTempFile) Then IO.File.Delete(sTempFile)


            If IO.File.Exists(sTempFile) Then Return False

            'Speichern
            oDocs.FilesToZip(sTempFile, clsFiles.eExportType.All, False)

            ' Success is judged only by whether the archive file exists after FilesToZip returns.
            If IO.File.Exists(sTempFile) Then

                clsTaskDialog.ZeigeMeldung(Nothing, "Dateien exportiert", "Die Dateien wurden erfolgreich exportiert.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return True

            Else

                clsTaskDialog.ZeigeMeldung(Nothing, "Dateien nicht exportiert", "Die Dateien konnten nicht exportiert werden.", Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False

            End If

        Catch ex As Exception
            ' A partly written archive is deleted. Any error during this cleanup is swallowed, so
            ' the real error below is still reported.
            Try
                If sTempFile <> "" Then
                    If IO.File.Exists(sTempFile) Then IO.File.Delete(sTempFile)
                End If
            Catch
            End Try

            '*Meldungstext generieren
            Dim sMsg = ""
            If TypeOf ex Is UnauthorizedAccessException Then
                sMsg = "Sie haben keine Berechtigung, die Datei »" & sTempFile & "« anzulegen oder zu überschreiben."
            ElseIf TypeOf ex Is IO.IOException AndAlso ((ex.HResult And &HFFFF) = 32 OrElse (ex.HResult And &HFFFF) = 33) Then
                sMsg = "Die Datei »" & sTempFile & "« ist in einem anderen Programm geöffnet. Bitte schließen Sie sie dort oder wählen Sie einen anderen Namen."
            Else
                sMsg = ex.Message
            End If

            clsTaskDialog.ZeigeMeldung(Nothing, "Dateien nicht exportiert", "Die Dateien konnten nicht exportiert werden." & ControlChars.NewLine & ControlChars.NewLine & sMsg, Me.Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Return False

        End Try

    End Function

    Private Sub cmdFiles_Add_Click(sender As Object, e As EventArgs) Handles cmdFiles_Add.Click
        ' AddFiles is called without a list, which opens the file dialog.
        If Me.CanEdit Then Call Me.AddFiles()
    End Sub

    Private Sub cmdFiles_Select_Click(sender As Object, e As EventArgs) Handles cmdFiles_Select.Click
        If Not Me.CanEdit Then Return
        Call Me.SelectFile()
    End Sub

    Private Sub cmdFiles_SaveZip_Click(sender As Object, e As EventArgs) Handles cmdFiles_SaveZip.Click
        Call Me.SaveZip()
    End Sub

    Private Sub FilesList_FileDelete(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileDelete

        If Not Me.CanEdit Then Return

        ' A row whose Tag holds no clsFile is ignored.
        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return

        If clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Datei löschen?",
                                       "Möchten Sie diese Datei wirklich löschen?",
                                       Me.Application.Version.AppTitle,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question,
                                       MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return

        With oFile
            ' Only this parent's link is removed and saved; the clsFile itself is not deleted
            ' here. The row is then removed from the list by file name.
            .FileMapping.ParentsRemove(_GUID_Parent)
            .FileMapping.Store()
        End With

        Me.FilesList.RemoveFile(oFile.FileName)
        Me.FilesList.RefreshGrid()


        Me.RefreshDesign()

        RaiseEvent InhaltGeaendert()

    End Sub

    Private Sub FilesList_FileOpen(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileOpen, FilesList.FileDoubleClicked
        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return
        ' A local copy is opened directly. Otherwise, if the file exists on the server, its URL is
        ' opened, and if neither exists nothing happens.
        If oFile.FileExistsIntern Then
            oFile.Open()
        ElseIf oFile.Server_FileExists Then
            clsProzess.Oeffnen(oFile.Server_FileURL)
        End If
    End Sub

    Private Sub FilesList_FileSave(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileSave
        Dim oFileFunctions As New clsFileFunctions
        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return
        If oFile.FileExistsIntern Then

            ' The save filter is built from the extension without its dot, so ".pdf" is passed as
            ' "pdf". The dialog is offered only when a local copy exists.
            Dim sTemp As String = Me.Application.ShowSaveFileDialog("Datei speichern unter", cRegistryName, "LastSaveFile", oFileFunctions.GetFilterString(oFile.FileExtension.Replace(".", "")), 1, "", oFile.FileName)
            If sTemp = "" Then Return

            oFile.SaveAs(sTemp, True)

        End If
    End Sub

    Private Sub FilesList_FileEditData(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileEditData

        If Not Me.CanEdit Then Return

        Dim oFile As clsFile = TryCast(File.Tag, clsFile)
        If oFile Is Nothing Then Return

        Using frm As New frmEditFile
            With frm
                .Application = _App
                .File = oFile
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    '*Grid neu aufbauen, falls sich evtl. im Dateinamen was geändert hat.
                    Me.FilesList.RemoveFile(oFile.FileName)
                    Me.FilesList.AddFile(oFile.FilePathIntern,
                                  oFile.FileName,
                                  oFile.Date_FileChanged,
                                  oFile.FileSize, oFile.Bemerkung, oFile)
                    Me.FilesList.RefreshGrid()
                End If
            End With
        End Using

    End Sub

    Private Sub FilesList_FileDownload(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileDownload

        If File Is Nothing Then Return
        If File.Tag Is Nothing Then Return
        If TypeOf File.Tag IsNot clsFile Then Return
        Dim oFile As clsFile = CType(File.Tag, clsFile)

        ' After the download the whole view is reloaded, so both the list and the strip show the
        ' new local state.
        oFile.DownloadFromServer()

        Me.RefreshData()

    End Sub

    Private Sub FilesList_FileUpload(File As NORNERIO.Standard.Controls.clsFile) Handles FilesList.FileUpload

        If File Is Nothing Then Return
        If File.Tag Is Nothing Then Return
        If TypeOf File.Tag IsNot clsFile Then Return
        Dim oFile As clsFile = CType(File.Tag, clsFile)

        ' Unlike a download, an upload does not reload the view.
        oFile.UploadToServer()

    End Sub

    Private Sub FilesList_FilesDropped(Files As List(Of String)) Handles FilesList.FilesDropped, ImageFilmStrip.FilesDropped
        If Not Me.CanEdit Then Return
        ' Drops on either the list or the strip go to AddFiles with the dropped paths, so the same
        ' checks and mapping steps apply as for the dialog.
        Me.AddFiles(Files)
    End Sub

    Private Sub ImageFilmStrip_ImageEditData(Image As Image) Handles ImageFilmStrip.ImageEditData

        If Not Me.CanEdit Then Return

        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        If oFile Is Nothing Then Return

        Using frmFile As New frmEditFile
            With frmFile
                .Application = _App
                .File = oFile
                ' The edit dialog's result is not evaluated, and the strip is not redrawn
                ' afterwards.
                .ShowDialog(Me)
            End With
        End Using

    End Sub

    Private Sub ImageFilmStrip_ImageDelete(Image As Image) Handles ImageFilmStrip.ImageDelete

        If Not Me.CanEdit Then Return

        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        If oFile Is Nothing Then Return

        If clsTaskDialog.ZeigeMeldung(Nothing,
                                       "Bilddatei löschen?",
                                       "Möchten Sie diese Bilddatei wirklich löschen?",
                                       Me.Application.Version.AppTitle,
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question,
                                       MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Return

        ' The selected index is read before removal so that the previous image can be selected.
        ' For example, index 3 becomes 2, and index 0 becomes -1, which is raised to 0.
        Dim iIndex As Integer = Me.ImageFilmStrip.SelectedImageID
        Me.ImageFilmStrip.RemoveImage(Image)
        Me.ImageFilmStrip.GenerateThumbs()

        iIndex -= 1
        If iIndex = -1 Then iIndex = 0

        Me.ImageFilmStrip.SelectImage(iIndex)

        With oFile
            ' The parent link is removed only after the strip has been updated. As with documents,
            ' only the mapping changes.
            .FileMapping.ParentsRemove(_GUID_Parent)
            .FileMapping.Store()
        End With

        Me.RefreshDesign()

        RaiseEvent InhaltGeaendert()

    End Sub

    Private Sub ImageFilmStrip_ImageOpen(Image As Image) Handles ImageFilmStrip.ImageOpen, ImageFilmStrip.ImageDoubleClicked
        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        If oFile Is Nothing Then Return
        If oFile.FileExistsIntern Then
            oFile.Open()
        ElseIf oFile.Server_FileExists Then
            clsProzess.Oeffnen(oFile.Server_FileURL)
        End If
    End Sub

    Private Sub ImageFilmStrip_ImageSave(Image As Image) Handles ImageFilmStrip.ImageSave
        Dim oFileFunctions As New clsFileFunctions
        Dim oFile As clsFile = TryCast(Image.Tag, clsFile)
        If oFile Is Nothing Then Return
        If oFile.FileExistsIntern Then

            Dim sTemp As String = Me.Application.ShowSaveFileDialog("Bild speichern unter", cRegistryName, "LastSaveImageFile", oFileFunctions.GetFilterString(oFile.FileExtension.Replace(".", "")), 1, "", oFile.FileName)
            If sTemp = "" Then Return

            oFile.SaveAs(sTemp, True)

        End If
    End Sub

    ''' <summary>
    ''' ThumbImage is drawn on in place. Images without a local copy get a 32 by 32 icon 34 pixels
    ''' from the right and bottom edges; on a 120 by 90 thumbnail it is drawn at 86, 56, which
    ''' leaves a 2-pixel margin.
    ''' </summary>
    Private Sub ImageFilmStrip_ThumbnailCreated(ByRef ThumbImage As Image, Image As Image) Handles ImageFilmStrip.ThumbnailCreated
        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag IsNot clsFile Then Return
        Dim oFile As clsFile = CType(Image.Tag, clsFile)
        If Not oFile.FileExistsIntern Then
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(ThumbImage)
                g.DrawImage(Me.Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons32.MultiBase_IK_CD_ROMtransGIF_3146),
                            ThumbImage.Width - 34,
                            ThumbImage.Height - 34,
                            32, 32)
            End Using
        End If
    End Sub

    Private Sub ImageFilmStrip_ImageDownload(Image As Image) Handles ImageFilmStrip.ImageDownload

        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag IsNot clsFile Then Return
        Dim oFile As clsFile = CType(Image.Tag, clsFile)

        oFile.DownloadFromServer()

        'Als erstes die aktuell ausgewählte Bild-ID speichen
        Dim iIndex = Me.ImageFilmStrip.SelectedImageID

        'Ansicht auffrischen
        Me.RefreshData()

        'und das Bild wieder selektieren
        Me.ImageFilmStrip.SelectImage(iIndex)

    End Sub

    Private Sub ImageFilmStrip_ImageUpload(Image As Image) Handles ImageFilmStrip.ImageUpload
        If Image Is Nothing Then Return
        If Image.Tag Is Nothing Then Return
        If TypeOf Image.Tag IsNot clsFile Then Return
        Dim oFile As clsFile = CType(Image.Tag, clsFile)
        ' The upload does not refresh the view, so the marker drawn for images without a local
        ' copy stays until the next reload.
        oFile.UploadToServer()
    End Sub

End Class
End Namespace
