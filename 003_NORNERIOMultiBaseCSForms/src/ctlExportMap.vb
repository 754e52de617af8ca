' Shows a georeferenced map image in a picture box and builds these maps from collected
' observation GUIDs or from the whole database. Add_Beobachtungen fills the lazily created GUID
' collection. CreateMap gets export properties from the wizard dialog and hands them, with that
' collection, to the lazily created clsExportMap. The returned image goes through the GeoRefImage
' setter, which disposes the previous image and refreshes the picture box. One progress form is
' shared by ShowProgress, PerformProgressStep and CloseProgress. Its cancel button sets the export
' object's CancelRequested flag, which Add_Beobachtungen checks per item and CreateMap reads after
' the export returns. Template XML files can also be edited, created through a wizard, or imported
' into subfolders of the template data folder.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.RessourcenFiles
Imports NetTopologySuite.Geometries

Public Class ctlExportMap

    ''' <summary>
    ''' Section name under which the open-file dialog and the last saved map path keep their
    ''' settings.
    ''' </summary>
    Private Const cRegistryName = "Forms.ctlExportMap"

    ''' <summary>
    ''' Declared WithEvents so the Opening handler and the progress form's CancelClicked handler
    ''' below are attached automatically.
    ''' </summary>
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing
    Private WithEvents _Progress As frmProgress = Nothing
    Private _App As clsApplication = Nothing
    Private _GeoRefImage As clsGeoRefImage = Nothing
    Private _ExportMap As clsExportMap = Nothing
    Private _GUIDs_Daten As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Counts progress steps since the last DoEvents call and persists across calls.
    ''' </summary>
    Private _Counter As Integer = 0

    Public Event GUIDsDatenSet()

    ''' <summary>
    ''' Each menu constant serves as the item's Tag, which Menu_Clicked dispatches on. Its string
    ''' form is the item's name, which the Opening handler uses to look the item up.
    ''' </summary>
    Private Const cMenu_Export_Beobachtungen As Integer = 1001
    Private Const cMenu_Export_Database As Integer = 1002
    Private Const cMenu_Save_Map As Integer = 1003
    Private Const cMenu_OpenTemplateFolder As Integer = 1004


    ''' <summary>
    ''' Forwarded to the export object. The getter returns an empty string and writes are ignored
    ''' while no application is set.
    ''' </summary>
    Public Property Caption_Text As String
        Get
            If ExportMap Is Nothing Then Return ""
            Return ExportMap.Caption_Text
        End Get
        Set(Value As String)
            If ExportMap Is Nothing Then Exit Property
            ExportMap.Caption_Text = Value
        End Set
    End Property


    ''' <summary>
    ''' Created on first use. Every read re-assigns the current _Progress, so the export reports to
    ''' whichever progress form is open at that moment, or to Nothing after CloseProgress.
    ''' </summary>
    Private ReadOnly Property ExportMap As clsExportMap
        Get
            If _App Is Nothing Then Return Nothing

            If _ExportMap Is Nothing Then
                _ExportMap = New clsExportMap(_App)

            End If
            _ExportMap.Progress = _Progress
            Return _ExportMap
        End Get
    End Property

    ''' <summary>
    ''' Created on first use and Nothing until an application is set. Later calls keep adding to the
    ''' same collection until ClearData.
    ''' </summary>
    Private ReadOnly Property GUIDs_Daten As clsGUIDCollection
        Get
            If _App Is Nothing Then Return Nothing

            If _GUIDs_Daten Is Nothing Then
                _GUIDs_Daten = New clsGUIDCollection(_App)
            End If
            Return _GUIDs_Daten
        End Get
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' The setter disposes the previous image before storing the new one, so the control takes
    ''' ownership of the assigned image.
    ''' </summary>
    Private Property GeoRefImage As clsGeoRefImage
        Get
            Return _GeoRefImage
        End Get
        Set(value As clsGeoRefImage)
            DisposeImage()
            _GeoRefImage = value
            RefreshImage()
        End Set
    End Property


    Public ReadOnly Property HasGeoRefImage As Boolean
        Get
            If GeoRefImage Is Nothing Then Return False
            If GeoRefImage.Image Is Nothing Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reads the backing field rather than the property, so asking for the count never creates the
    ''' collection. It yields 0 before any data has been added.
    ''' </summary>
    Public ReadOnly Property GUIDs_Daten_Count
        Get
            If _GUIDs_Daten Is Nothing Then Return 0
            Return _GUIDs_Daten.Count
        End Get
    End Property


    ''' <summary>
    ''' InitializeComponent must run first because Create_ContextMenu attaches to PictureBox. _App
    ''' must be set before the menu is built, because Create_ContextMenu does nothing without it.
    ''' RefreshImage then shows the placeholder icon, since no map exists yet.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()

        _App = Application

        Create_ContextMenu()

        RefreshImage()
    End Sub

    ''' <summary>
    ''' The event is raised even when no collection existed, so listeners can always refresh their
    ''' counts.
    ''' </summary>
    Public Sub ClearData()

        If GUIDs_Daten IsNot Nothing Then
            GUIDs_Daten.Clear()
        End If
        RaiseEvent GUIDsDatenSet()
    End Sub


    ''' <summary>
    ''' An empty template path in EditTemplate mode leaves the choice of template to the wizard.
    ''' </summary>
    Public Sub EditTemplate()
        Dim frmE As New frmAssiExportMap(_App)
        frmE.Init_XMLTemplateFile = ""
        frmE.Modus = frmAssiExportMap.eModus.EditTemplate
        frmE.ShowDialog(Me)
        frmE?.Dispose()
    End Sub

    ''' <summary>
    ''' Two steps: frmCreateTemplate produces a template file path, and that file is then opened in
    ''' the wizard for editing. Cancelling the first dialog stops here.
    ''' </summary>
    Public Sub CreateTemplate()
        Dim frmE As New frmCreateTemplate(_App)

        Dim dr = frmE.ShowDialog(_App.System.MainWindow)

        If dr <> DialogResult.OK Then
            frmE?.Dispose()
            Exit Sub
        End If

        Dim frmA As New frmAssiExportMap(_App)
        frmA.Init_XMLTemplateFile = frmE.XML_TemplateFile
        frmA.Modus = frmAssiExportMap.eModus.EditTemplate
        frmA.ShowDialog()
        frmA?.Dispose()
        frmE?.Dispose()
    End Sub

    ''' <summary>
    ''' For each selected XML file, reads the title from ExportMap/Titel and copies the file into a
    ''' folder of that name under the template data folder. A numbered suffix is added when the
    ''' folder exists and the user agrees.
    ''' </summary>
    Public Sub ImportTemplateFile()

        Dim FileName = ""

        Dim listFiles = _App.ShowOpenFileDialog(
        "Kartenvorlagen hinzufügen",
        cRegistryName, "ImportTemplateFile",
        "Extensible Markup Language-Dateien (*.xml)|*.xml", 1, False)

        For Each cFile In listFiles
            If Not File.Exists(cFile) Then Continue For

            Dim xPathd As System.Xml.XPath.XPathDocument
            ' DTDs are ignored and no resolver is set, so loading the file neither processes a DTD
            ' nor fetches external resources.
            Using xReader = System.Xml.XmlReader.Create(cFile, New System.Xml.XmlReaderSettings With {.DtdProcessing = System.Xml.DtdProcessing.Ignore, .XmlResolver = Nothing})
                xPathd = New System.Xml.XPath.XPathDocument(xReader)
            End Using
            Dim xPathNav As System.Xml.XPath.XPathNavigator = xPathd.CreateNavigator()
            Dim xPAthNodeIter = xPathNav.Select("//ExportMap")
            ' Files without an ExportMap element, or without a nested ExportMap below the
            ' iterator's current node, are skipped.
            If xPAthNodeIter.Count = 0 Then Continue For
            If xPAthNodeIter.Current.Select("ExportMap").Count = 0 Then Continue For
            If xPAthNodeIter.Current.SelectSingleNode("ExportMap/Titel") IsNot Nothing Then
                FileName = xPAthNodeIter.Current.SelectSingleNode("ExportMap/Titel").InnerXml.Trim()
            End If

            Dim Daten_Zielpfad = _App.System.TemplateDataFolder
            ' The trailing backslash lets the title be appended directly as a subfolder name.
            If Not Daten_Zielpfad.EndsWith("\") Then Daten_Zielpfad &= "\"

            ' Titles that resolve outside the template folder are skipped, for example "..\x". An
            ' empty title resolves to the folder itself and passes.
            If Not IsInsideFolder(Daten_Zielpfad, Daten_Zielpfad & FileName) Then Continue For

            If Directory.Exists(Daten_Zielpfad & FileName) Then
                Dim dr = MessageBox.Show($"Es ist bereits eine Kartenvorlage im Ordner {vbCrLf}{vbCrLf}{Daten_Zielpfad}{FileName}{vbCrLf}{vbCrLf} im System vorhanden.{vbCrLf}{vbCrLf}Möchten Sie diese Kartenvorlage trotzdem hinzufügen?",
                                    _App.Version.AppTitle,
                                    MessageBoxButtons.YesNo,
                                    MessageBoxIcon.Question)
                If dr <> DialogResult.Yes Then Continue For
                ' Probes " (1)", " (2)" and so on until a free name is found. For example, if
                ' "Karte" and "Karte (1)" exist, the copy goes to "Karte (2)".
                Dim i = 1
                Do
                    If Not Directory.Exists(Daten_Zielpfad & FileName & " (" & i & ")") Then
                        Daten_Zielpfad &= FileName & " (" & i & ")"
                        Exit Do
                    End If
                    i += 1
                Loop

            Else
                Daten_Zielpfad &= FileName
            End If

            Directory.CreateDirectory(Daten_Zielpfad)

            ' File.Copy without the overwrite flag throws if a file of that name already exists in
            ' the target folder.
            File.Copy(cFile, Daten_Zielpfad & "\" & Path.GetFileName(cFile))

        Next

    End Sub

    ''' <summary>
    ''' Both paths are normalised with GetFullPath and trailing separators are trimmed. The target
    ''' must then equal the base or start with base plus a separator, so "C:\T\Vorlagen2" is not
    ''' inside "C:\T\Vorlagen". Comparison ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(BaseFolder As String, TargetPath As String) As Boolean
        Dim fullBase = Path.GetFullPath(BaseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Dim fullTarget = Path.GetFullPath(TargetPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        If String.Equals(fullTarget, fullBase, StringComparison.OrdinalIgnoreCase) Then Return True
        Return fullTarget.StartsWith(fullBase & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Without an application no menu is built, and the picture box gets no context menu.
    ''' </summary>
    Private Sub Create_ContextMenu()
        If _App Is Nothing Then Exit Sub

        _ContextMenu = New ContextMenuStrip
        _ContextMenu.LayoutStyle = ToolStripLayoutStyle.Table

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
                                                          cMenu_Export_Beobachtungen.ToString,
                                                          "Aus gefilterten Beobachtungen",
                                                          cMenu_Export_Beobachtungen,
                                                          Nothing,
                                                          "Karte aus gefilterten Beobachtungen erstellen",
                                                           ToolStripItemDisplayStyle.Text,
                                                      AddressOf Menu_Clicked,
                                                          Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
                                                          cMenu_Export_Database.ToString,
                                                          "Aus gesamter Datenbank",
                                                          cMenu_Export_Database,
                                                          Nothing,
                                                          "Karte aus gesamter Datenbank erstellen",
                                                           ToolStripItemDisplayStyle.Text,
                                                      AddressOf Menu_Clicked,
                                                          Keys.None)
        _App.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
                                                          cMenu_Save_Map.ToString,
                                                          "Karte speichern",
                                                          cMenu_Save_Map,
                                                          Nothing,
                                                          "Karte speichern",
                                                          ToolStripItemDisplayStyle.Text,
                                                          AddressOf Menu_Clicked,
                                                          Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu,
                                                          cMenu_OpenTemplateFolder.ToString,
                                                          "Kartenvorlagen öffnen",
                                                          cMenu_OpenTemplateFolder,
                                                          Nothing,
                                                          "Kartenvorlagen öffnen",
                                                          ToolStripItemDisplayStyle.Text,
                                                          AddressOf Menu_Clicked,
                                                          Keys.None)

        PictureBox.ContextMenuStrip = _ContextMenu

    End Sub

    ''' <summary>
    ''' If the sender is not a ToolStripMenuItem, Index is Nothing and CInt gives 0, which matches
    ''' no case.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs)

        Dim Index = TryCast(sender, ToolStripMenuItem)?.Tag


        Select Case CInt(Index)
            Case cMenu_Export_Beobachtungen
                CreateMap(True)

            Case cMenu_Export_Database
                CreateMap(False)

            Case cMenu_Save_Map
                Save()

            Case cMenu_OpenTemplateFolder
                OpenTemplateFolder()

        End Select
    End Sub

    ''' <summary>
    ''' Re-evaluated on every opening. The observation export is offered only when GUIDs have been
    ''' collected, and saving only when a map image exists. The menu exists only when an application
    ''' is set, so GUIDs_Daten is not Nothing here.
    ''' </summary>
    Private Sub _ContextMenu_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu.Opening

        _ContextMenu.Items(cMenu_Export_Beobachtungen.ToString).Enabled = GUIDs_Daten.Count > 0
        _ContextMenu.Items(cMenu_Export_Database.ToString).Enabled = True
        _ContextMenu.Items(cMenu_Save_Map.ToString).Enabled = HasGeoRefImage
        _ContextMenu.Items(cMenu_OpenTemplateFolder.ToString).Enabled = True

    End Sub

    ''' <summary>
    ''' DoEvents runs on every 31st call, when the counter exceeds 30, so the UI stays responsive
    ''' and cancel clicks are processed without pumping messages on every item.
    ''' </summary>
    Private Sub PerformProgressStep()
        If _Progress IsNot Nothing Then
            _Progress.PerformStep()
        End If
        _Counter += 1
        If _Counter > 30 Then
            System.Windows.Forms.Application.DoEvents()
            _Counter = 0
        End If
    End Sub

    ''' <summary>
    ''' The field is cleared after disposing so that the next ShowProgress creates a fresh form and
    ''' the ExportMap getter passes Nothing. A second call is harmless.
    ''' </summary>
    Private Sub CloseProgress()
        If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
            _Progress?.Dispose()
            _Progress = Nothing
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reuses an open progress form by only updating its text and range. Only a newly created form
    ''' is shown, owned by the main window.
    ''' </summary>
    Private Sub ShowProgress(Label As String,
                                    IsCancelEnabled As Boolean,
                                    Progress_Min As Integer,
                                    Progress_Max As Integer,
                                    Progress_Value As Integer)

        Dim IsNewProgress = False
        If _Progress Is Nothing Then
            _Progress = New frmProgress(False)
            IsNewProgress = True
        End If

        With _Progress
            .Title = _App.Version.AppTitle

            .InfoText = Label
            .MinValue = Progress_Min
            .MaxValue = Progress_Max
            .Value = Progress_Value

            .AllowCancel = IsCancelEnabled

            .Increment = 1
        End With
        If IsNewProgress Then _Progress.Show(_App.System.MainWindow)

        System.Windows.Forms.Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Appends the GUIDs to the existing collection without clearing it. Returns True unless
    ''' cancelled, and False when no export object exists. nArt receives the shared ID_Art when all
    ''' items agree and 0 otherwise: IDs 5,5,5 give 5; 5,7 give 0; an empty list gives 0.
    ''' </summary>
    Public Function Add_Beobachtungen(oData As List(Of clsBeobachtungData), Optional ByRef nArt As Integer = 0) As Boolean

        Dim RetVal = True
        Dim gleicheArt = True

        Dim nArt2 = 0
        Dim nArt3 As Integer

        Dim AddCounter = 0
        If ExportMap Is Nothing Then Exit Function

        ' Resets the flag so that a cancel from an earlier run does not abort this one.
        ExportMap.CancelRequested = False

        ShowProgress("Übertrage Beobachtungen... Bitte warten...", True, 0, oData.Count, 0)

        For Each oD In oData

            ' The first item records its ID. Later items compare against it, and checking stops at
            ' the first mismatch.
            If gleicheArt Then
                If AddCounter = 0 Then
                    nArt2 = oD.ID_Art
                Else
                    nArt3 = oD.ID_Art
                    If nArt3 <> nArt2 Then
                        nArt2 = 0
                        gleicheArt = False
                    End If

                End If
            End If
            AddCounter += 1


            ' Cancel is checked before adding, so the current and all later items are left out,
            ' while items already added stay in the collection.
            If ExportMap.CancelRequested Then
                RetVal = False
                CloseProgress()
                Exit For
            End If
            PerformProgressStep()

            GUIDs_Daten.Add(oD.GUID_Daten)

        Next

        nArt = nArt2

        ' Raised even after a cancel, so listeners see the partially filled collection.
        RaiseEvent GUIDsDatenSet()
        CloseProgress()

        Return RetVal
    End Function


    ''' <summary>
    ''' Opens the wizard first and does nothing if it is not confirmed. The progress range 0..0
    ''' gives no step count, since the export's length is not known here.
    ''' </summary>
    Public Sub CreateMap(IsForBeobachtungen As Boolean)

        Dim frmE As New frmAssiExportMap(_App)
        frmE.Init_XMLTemplateFile = ""
        frmE.Modus = frmAssiExportMap.eModus.CreateMap

        Dim dRes = frmE.ShowDialog(Me)

        If dRes <> DialogResult.OK Then
            frmE?.Dispose()
            Exit Sub
        End If

        ' The collection is passed even when exporting the whole database.
        ExportMap.GUIDs_Daten = GUIDs_Daten
        ExportMap.CancelRequested = False

        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ShowProgress("Erstelle Karte... Bitte warten...", True, 0, 0, 0)

        Dim NewMap = ExportMap.ExportMap(IsForBeobachtungen, frmE.ExportProperties)

        CloseProgress()

        Cursor = Cursors.Default
        UseWaitCursor = False
        System.Windows.Forms.Application.DoEvents()

        frmE?.Dispose()

        ' A missing map after a cancel ends silently. A missing map or image without a cancel
        ' shows a message, and the current map stays displayed.
        If NewMap Is Nothing And ExportMap.CancelRequested Then Exit Sub

        If NewMap Is Nothing Then
            MessageBox.Show("Die Ausgabekarte konnte nicht erzeugt werden.",
                            _App.Version.AppTitle,
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If


        If NewMap.Image Is Nothing Then
            MessageBox.Show("Die Ausgabekarte konnte nicht erzeugt werden.",
                            _App.Version.AppTitle,
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        ' The setter disposes the previously shown map and displays the new one.
        GeoRefImage = NewMap

    End Sub

    ''' <summary>
    ''' A map is zoomed to fit with its aspect ratio kept. The placeholder icon is centered
    ''' unscaled.
    ''' </summary>
    Private Sub RefreshImage()

        If HasGeoRefImage Then
            PictureBox.Image = GeoRefImage.Image
            PictureBox.SizeMode = PictureBoxSizeMode.Zoom
        Else
            PictureBox.Image = _App.NetObjects.RessourcenFiles.GetImage(eIcons.Picture)
            PictureBox.SizeMode = PictureBoxSizeMode.CenterImage
        End If

    End Sub

    Private Sub DisposeImage()

        If _GeoRefImage IsNot Nothing Then
            _GeoRefImage.Dispose()
        End If
        _GeoRefImage = Nothing
    End Sub

    ''' <summary>
    ''' Releases the map image and the export object. The export object is recreated lazily if used
    ''' again.
    ''' </summary>
    Public Overloads Sub Dispose()

        DisposeImage()

        If _ExportMap IsNot Nothing Then _ExportMap.Dispose()
        _ExportMap = Nothing
    End Sub

    ''' <summary>
    ''' Sets the cancel flag only after the user confirms.
    ''' </summary>
    Private Sub cmdCancelRefreshMap_Click(sender As Object, e As EventArgs)

        If ExportMap Is Nothing Then Exit Sub

        Dim dr = MessageBox.Show("Möchten Sie die Kartenerstellung wirklich abbrechen?",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.YesNo,
                                 MessageBoxIcon.Question)

        If dr = DialogResult.Yes Then ExportMap.CancelRequested = True

    End Sub

    ''' <summary>
    ''' Gives the cancel button a normal pointer while the rest of the control shows the wait
    ''' cursor. MouseLeave restores the wait cursor.
    ''' </summary>
    Private Sub cmdCancelRefreshMap_MouseEnter(sender As Object, e As EventArgs)
        UseWaitCursor = False
        Cursor = Cursors.Default
    End Sub

    Private Sub cmdCancelRefreshMap_MouseLeave(sender As Object, e As EventArgs)
        UseWaitCursor = True
        Cursor = Cursors.WaitCursor
    End Sub

    Public Sub OpenTemplateFolder()

        clsFile.OpenPath(_App.System.TemplateDataFolder)

    End Sub

    ''' <summary>
    ''' An empty or whitespace FileName opens a save dialog that starts in the directory of the last
    ''' saved map. The chosen path is remembered only when picked through the dialog.
    ''' </summary>
    Public Sub Save(Optional FileName As String = "")

        Dim dlg As New SaveFileDialog
        Dim MapFile = ""

        Dim center As New Coordinate

        If GeoRefImage Is Nothing Then Exit Sub

        If FileName.Trim = "" Then
            With dlg
                .Filter = "Portable Network Graphics-Dateien (*.png)|*.png|Graphics Interchange Format (*.gif)|*.gif|Tagged Image File Format (*.tif)|*.tif|JPEG File Interchange Format (*.jpg)|*.jpg"
                .FilterIndex = 1

                MapFile = _App.NetObjects.Registry.Get34uFormSetting(
                 Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", "")
                If MapFile <> "" Then
                    ' Only the directory of the remembered path is kept, for use as the initial
                    ' directory.
                    Dim fi = New FileInfo(MapFile)
                    MapFile = fi.DirectoryName
                End If

                .InitialDirectory = MapFile
                .FileName = "Verbreitungskarte.png"

                .Title = "Karte als PNG-Datei speichern"
                .CheckPathExists = True
                .RestoreDirectory = True

                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

                MapFile = .FileName
                If MapFile = "" Then Exit Sub

                _App.NetObjects.Registry.Save34uFormSetting(
                Application.Version.AppTitle, cRegistryName, "LastSaveMapFile", MapFile)
            End With
        Else
            MapFile = FileName
        End If


        ' An existing file is deleted first. If it still exists afterwards, saving is abandoned
        ' without a message.
        If File.Exists(MapFile) Then File.Delete(MapFile)
        If File.Exists(MapFile) Then Exit Sub

        Cursor = Cursors.WaitCursor
        UseWaitCursor = True

        If GeoRefImage.Save(MapFile, True, True) Then

            UseWaitCursor = False
            Cursor = Cursors.Default

        Else
            UseWaitCursor = False
            Cursor = Cursors.Default
            MessageBox.Show("Die Karte konnte nicht gespeichert werden.",
                        _App.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sets the flag that Add_Beobachtungen checks per item and that
    ''' CreateMap reads once the export returns.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Dim dr = MessageBox.Show("Möchten Sie die Kartenerstellung wirklich abbrechen?",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dr = DialogResult.Yes Then ExportMap.CancelRequested = True

    End Sub
End Class
