''' <summary>
''' A control that keeps a list of clsFile entries, shows them in a read-only grid and turns user
''' actions into events for the host to handle. AddFile and the Remove methods change only the
''' internal list. RefreshGrid rebuilds the grid from that list, so callers must call it after
''' changes; Clear is the only member here that does so itself. Selecting a row looks the entry up
''' by file name and stores it as the current selection, which the double-click handler, the context
''' menu's Opening handler and Menu_Clicked all read. Menu_Clicked maps the numeric tag of a clicked
''' menu item to FileOpen, FileSave, FileDelete, FileEditData, FileUpload or FileDownload, while
''' dropped files are only passed on through FilesDropped.
''' </summary>
Public Class FileList

  ''' <summary>
  ''' Built by CreateContextMenu in the constructor. WithEvents lets _ContextMenu_Opening enable and
  ''' hide items each time the menu opens.
  ''' </summary>
  Private WithEvents _ContextMenu As System.Windows.Forms.ContextMenuStrip


  ''' <summary>
  ''' The grid shows a table copied from this list by RefreshGrid, so changes here appear only after
  ''' the next refresh.
  ''' </summary>
  Private _Files As New List(Of clsFile)
  ''' <summary>
  ''' Set by the grid's SelectionChanged handler and reset by ClearSelection. Every file event
  ''' raised by this control passes this value.
  ''' </summary>
  Private _SelectedFile As clsFile = Nothing
  Private _IsShowContextMenu As Boolean = False
  Private _IsShowBemerkung As Boolean = True
  Private _IsShowColumnHeader As Boolean = True
  Private _IsShowUpDownloadOnContextMenu As Boolean = False
  ''' <summary>
  ''' 0 means no limit. Any other value caps the sum of all entries' FileSize values, checked in
  ''' CanAddFileSize.
  ''' </summary>
  Private _MaxFileSize As Integer = 0
  ''' <summary>
  ''' When False, the delete and edit menu items are disabled, and Menu_Clicked does not raise their
  ''' events.
  ''' </summary>
  Private _CanEdit As Boolean = True

#Region "*** EVENTS ***"
  Public Event FileSelected(ByVal File As clsFile)
  Public Event FileDoubleClicked(ByVal File As clsFile)
  Public Event FileDelete(ByVal File As clsFile)
  Public Event FileSave(ByVal File As clsFile)
  Public Event FileOpen(ByVal File As clsFile)
  Public Event FileEditData(ByVal File As clsFile)

  Public Event FileUpload(ByVal File As clsFile)
  Public Event FileDownload(ByVal File As clsFile)

  Public Event FilesDropped(ByVal Files As List(Of String))

#End Region

  Public Enum eAddFileResult
    OK = 1
    FileNotExist = 2
    FileSizeReached = 3
    HasError = 4
    FileAllreadyInList = 5
  End Enum

#Region "*** PROPERTIES ***"


  ''' <summary>
  ''' Returns the internal list itself, so entries added through it bypass the size and duplicate
  ''' checks of AddFile.
  ''' </summary>
  Public ReadOnly Property Files() As List(Of clsFile)
    Get
      Return _Files
    End Get
  End Property

  Public Property MaxFileSize() As Integer
    Get
      Return _MaxFileSize
    End Get
    Set(ByVal value As Integer)
      _MaxFileSize = value
    End Set
  End Property


  Public Property IsShowUpDownloadOnContextMenu() As Boolean
    Get
      Return _IsShowUpDownloadOnContextMenu
    End Get
    Set(ByVal value As Boolean)
      _IsShowUpDownloadOnContextMenu = value
    End Set
  End Property

  Public Property IsShowColumnHeader() As Boolean
    Get
      Return _IsShowColumnHeader
    End Get
    Set(ByVal value As Boolean)
      _IsShowColumnHeader = value
    End Set
  End Property

  Public Property IsShowBemerkung() As Boolean
    Get
      Return _IsShowBemerkung
    End Get
    Set(ByVal value As Boolean)
      _IsShowBemerkung = value
    End Set
  End Property

  Public Property IsShowContextMenu() As Boolean
    Get
      Return _IsShowContextMenu
    End Get
    Set(ByVal value As Boolean)
      _IsShowContextMenu = value
    End Set
  End Property

  ''' <summary>
  ''' Counts grid rows, not list entries, so it lags behind _Files until RefreshGrid runs.
  ''' </summary>
  Public ReadOnly Property NumFiles() As Integer
    Get
      Return DataGridFiles.RowCount
    End Get
  End Property


  Public ReadOnly Property SelectedFile() As clsFile
    Get
      Return _SelectedFile
    End Get
  End Property

  ''' <summary>
  ''' A missing file gives False and a zero limit gives True; otherwise the current total plus the
  ''' file's length must not exceed the limit. Example: with a limit of 1000 and 700 already listed,
  ''' a 400-byte file gives 1100 &gt; 1000 and returns False, while a 300-byte file gives exactly
  ''' 1000 and returns True. An exception falls through the empty Catch, and the property returns
  ''' its default False.
  ''' </summary>
  Public ReadOnly Property CanAddFileSize(ByVal FilePath As String) As Boolean
    Get
      Dim fi As System.IO.FileInfo = Nothing
      Try
        If Not System.IO.File.Exists(FilePath) Then Return False

        If MaxFileSize = 0 Then
          Return True
        End If

        fi = New System.IO.FileInfo(FilePath)

        If FileSize + fi.Length > MaxFileSize Then
          Return False
        End If

        Return True

      Catch ex As Exception

      Finally
        If fi IsNot Nothing Then
          fi = Nothing
        End If
      End Try

    End Get
  End Property

  ''' <summary>
  ''' Sums the stored FileSize values, not the current sizes on disk; an empty list gives 0.
  ''' </summary>
  Public ReadOnly Property FileSize() As Integer
    Get
      Dim numSize As Integer
      For Each f As clsFile In _Files
        numSize += f.FileSize
      Next
      Return numSize
    End Get
  End Property

  Public Property CanEdit() As Boolean
    Get
      Return _CanEdit
    End Get
    Set(ByVal value As Boolean)
      _CanEdit = value
    End Set
  End Property

#End Region

  Public Sub Clear()
    _Files.Clear()
    RefreshGrid()
  End Sub

#Region "*** ADD-/REMOVEFILES ***"

  ''' <summary>
  ''' Takes the caller's metadata as given. The size limit is checked only when the path exists on
  ''' disk, so entries for absent files are always accepted. There is no duplicate check, unlike the
  ''' single-path overload.
  ''' </summary>
  Public Function AddFile(ByVal FilePath As String, _
                          ByVal FileName As String, _
                          ByVal FileDate As Date?, _
                          ByVal FileSize As Integer, _
                          ByVal Bemerkung As String, _
                          ByVal Tag As Object) As eAddFileResult

    Dim AkFile As New clsFile

    Try

      If System.IO.File.Exists(FilePath) Then
        If Not CanAddFileSize(FilePath) Then Return eAddFileResult.FileSizeReached
      End If

      With AkFile
        .Bemerkung = Bemerkung
        .Tag = Tag
        .FilePath = FilePath
        .FileName = FileName
        .FileDate = FileDate
        .FileSize = FileSize
      End With

      _Files.Add(AkFile)

      Return eAddFileResult.OK

    Catch ex As Exception
      Return eAddFileResult.HasError
    End Try
  End Function

  ''' <summary>
  ''' Checks run in order: the file exists, it fits the size limit, and its path is not yet listed.
  ''' Only then are name, date and size read from disk, with Tag set to the path and an empty
  ''' Bemerkung.
  ''' </summary>
  Public Function AddFile(ByVal FilePath As String) As eAddFileResult

    Dim AkFile As New clsFile
    Dim fi As System.IO.FileInfo = Nothing

    Try

      If Not System.IO.File.Exists(FilePath) Then Return eAddFileResult.FileNotExist
      If Not CanAddFileSize(FilePath) Then Return eAddFileResult.FileSizeReached
      If ItemFromFilePath(FilePath) IsNot Nothing Then Return eAddFileResult.FileAllreadyInList

      fi = New System.IO.FileInfo(FilePath)

      With AkFile
        .Bemerkung = ""
        .Tag = FilePath
        .FilePath = FilePath
        .FileName = System.IO.Path.GetFileName(FilePath)
        .FileDate = fi.LastWriteTime
        ' CInt throws for files larger than Integer.MaxValue bytes; the Catch turns that into
        ' HasError.
        .FileSize = CInt(fi.Length)
      End With

      _Files.Add(AkFile)

      Return eAddFileResult.OK

    Catch ex As Exception
      Return eAddFileResult.HasError
    Finally
      If fi IsNot Nothing Then
        fi = Nothing
      End If
    End Try
  End Function
  
  ''' <summary>
  ''' Matches the trimmed file name case-sensitively and removes only the first match. Leaving the
  ''' loop right after Remove keeps the enumerator from moving on over the changed list.
  ''' </summary>
  Public Sub RemoveFile(ByVal FileName As String)
    Try
      For Each akFile As clsFile In _Files
        If akFile.FileName.Trim = FileName.Trim Then
          _Files.Remove(akFile)
          Exit For
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Like RemoveFile, but compares whole paths trimmed and ignoring case, the same rule
  ''' ItemFromFilePath uses to detect duplicates.
  ''' </summary>
  Public Sub RemoveFileByFilePath(ByVal FilePath As String)
    Try
      For Each akFile As clsFile In _Files
        If akFile.FilePath.Trim.ToLower = FilePath.Trim.ToLower Then
          _Files.Remove(akFile)
          Exit For
        End If
      Next
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Returns the first entry whose trimmed name matches exactly. With equal names from different
  ''' folders, only the first can be found, and grid selection resolves to it as well.
  ''' </summary>
  Public Function Item(ByVal FileName As String) As clsFile
    Try
      For Each akFile As clsFile In _Files
        If akFile.FileName.Trim = FileName.Trim Then Return akFile
      Next
      Return Nothing
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

  Public Function ItemFromFilePath(ByVal FilePath As String) As clsFile
    Try
      For Each akFile As clsFile In _Files
        If akFile.FilePath.Trim.ToLower = FilePath.Trim.ToLower Then Return akFile
      Next
      Return Nothing
    Catch ex As Exception
      Return Nothing
    End Try
  End Function

#End Region

#Region "*** GRID ***"
  ''' <summary>
  ''' Builds a new DataTable from _Files on every call and rebinds the grid to it. The Img column
  ''' holds icon bytes: a new-document icon for paths missing on disk, otherwise an icon chosen by
  ''' the file extension.
  ''' </summary>
  Public Sub RefreshGrid()
    Dim dt As DataTable = Nothing
    Dim col As DataColumn = Nothing
    Dim drv As DataRow = Nothing
    Dim akRess As RessourcenFiles.clsRessourcen = Nothing

    Try
      dt = New DataTable
      akRess = New RessourcenFiles.clsRessourcen

      col = New DataColumn("Img")
      col.DataType = System.Type.GetType("System.Byte[]")
      dt.Columns.Add(col)

      col = New DataColumn("FileName")
      col.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(col)

      col = New DataColumn("FileSize")
      col.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(col)

      col = New DataColumn("FileDatum")
      col.DataType = System.Type.GetType("System.String")
      dt.Columns.Add(col)

      ' The column exists only under this flag, so the loop below writes Bemerkung cells only
      ' under the same flag.
      If _IsShowBemerkung Then
        col = New DataColumn("Bemerkung")
        col.DataType = System.Type.GetType("System.String")
        dt.Columns.Add(col)
      End If

      For Each f As clsFile In _Files
        'Daten aufbereiten
        drv = dt.Rows.Add()

        If Not IO.File.Exists(f.FilePath) Then
          drv("Img") = akRess.GetArray(RessourcenFiles.eIcons16.NewDocument, Imaging.ImageFormat.Png)
        Else
          drv("Img") = akRess.GetMimeArray(IO.Path.GetExtension(f.FilePath), Imaging.ImageFormat.Png)
        End If

        drv("FileName") = f.FileName
        drv("FileSize") = GetFileSize(f.FileSize)

        ' Entries without a date leave the date cell empty.
        If f.FileDate.HasValue Then
          If IsDate(f.FileDate.Value) Then
            drv("FileDatum") = f.FileDate
          End If
        End If

        If _IsShowBemerkung Then
          drv("Bemerkung") = f.Bemerkung
        End If

      Next
      
      With DataGridFiles
        'Darstellung des Gitters
        If IsShowColumnHeader Then
          .ColumnHeadersVisible = True
          .ColumnHeadersHeight = 24
        Else
          .ColumnHeadersVisible = False
          .ColumnHeadersHeight = 4
        End If

        .Tag = Nothing
        .DataSource = dt
        .ScrollBars = System.Windows.Forms.ScrollBars.Both
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .AllowUserToResizeRows = False
        .AllowUserToOrderColumns = True
        .RowHeadersVisible = False
        .MultiSelect = False
        .ReadOnly = True
        .AutoSize = True
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' Column settings come after the DataSource assignment, because the bound columns exist
        ' only once the table is attached.
        .Columns("FileDatum").HeaderText = "Änderungsdatum"
        .Columns("FileSize").HeaderText = "Dateigröße"
        .Columns("FileSize").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        .Columns("FileName").HeaderText = "Dateiname"


        ' Size and date are still filled in for every row but stay hidden.
        .Columns("FileSize").Visible = False
        .Columns("FileDatum").Visible = False


        .Tag = "DataGridFiles"
        .Refresh()

        .Columns("Img").HeaderText = ""
        .Columns("Img").FillWeight = 1
        .Columns("Img").AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Try
          .Columns("Img").MinimumWidth = 25
        Catch ex As Exception
        End Try
        Try
          .Columns("Img").FillWeight = 25
        Catch ex As Exception
        End Try

        ' Rows are sorted by name on each refresh, so grid order need not match list order.
        ' Selection therefore maps back by name, not by index.
        .Sort(DataGridFiles.Columns("FileName"), System.ComponentModel.ListSortDirection.Ascending)

        .Refresh()
        .Invalidate()
      End With
    Catch ex As Exception
    End Try
  End Sub

#End Region

  ''' <summary>
  ''' Each item is named by its constant as a string, for example "1001" for delete, which is how
  ''' the Opening handler finds it. Menu_Clicked expects each item's Tag to hold the same constant.
  ''' </summary>
  Private Sub CreateContextMenu()
    Dim akRess As New RessourcenFiles.clsRessourcen
    Try

      _ContextMenu = New ContextMenuStrip()

      With _ContextMenu
        .Items.Clear()

        .ShowItemToolTips = True
        .ShowImageMargin = True

        AddToolStripMenuItem(_ContextMenu, CMNU_OPEN_FILE.ToString, "Datei öffnen...", CMNU_OPEN_FILE, Nothing, "Datei öffnen...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)
        AddToolStripMenuItem(_ContextMenu, CMNU_SAVE_FILE.ToString, "Datei speichern unter...", CMNU_SAVE_FILE, Nothing, "Datei speichern unter...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

        AddToolStripSeparator(_ContextMenu, CMNU_UPDOWNLOAD_SEPARATOR.ToString)
        AddToolStripMenuItem(_ContextMenu, CMNU_UPLOAD_FILE.ToString, "Datei auf Webserver hochladen", CMNU_UPLOAD_FILE, akRess.GetImage(RessourcenFiles.eIcons16.Upload), "Datei auf Webserver hochladen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        AddToolStripMenuItem(_ContextMenu, CMNU_DOWNLOAD_FILE.ToString, "Datei von Webserver herunterladen", CMNU_DOWNLOAD_FILE, akRess.GetImage(RessourcenFiles.eIcons16.Download), "Datei von Webserver herunterladen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)

        AddToolStripSeparator(_ContextMenu, "")
        AddToolStripMenuItem(_ContextMenu, CMNU_DELETE_FILE.ToString, "Datei löschen", CMNU_DELETE_FILE, akRess.GetImage(RessourcenFiles.eIcons16.Delete), "Datei löschen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked)
        AddToolStripSeparator(_ContextMenu, "")
        AddToolStripMenuItem(_ContextMenu, CMNU_EDIT_DATA_FILE.ToString, "Eintrag bearbeiten...", CMNU_EDIT_DATA_FILE, Nothing, "Dateiinformationen bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked)

      End With

      ' Attaching the menu to the grid makes it open on a right-click in the grid.
      DataGridFiles.ContextMenuStrip = _ContextMenu

    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Senders that are not menu items, or whose tags are not numeric, are ignored. Delete and edit
  ''' check CanEdit again here, in addition to being disabled when the menu opens.
  ''' </summary>
  Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
    Try
      Dim mn As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
      If mn Is Nothing Then Exit Sub

      If Not BaseClasses.clsGlobalFunctions.IsNumber(mn.Tag) Then Exit Sub

      Select Case CInt(mn.Tag)

        Case CMNU_DELETE_FILE
          If CanEdit Then
            RaiseEvent FileDelete(_SelectedFile)
          End If

        Case CMNU_OPEN_FILE
          RaiseEvent FileOpen(_SelectedFile)

        Case CMNU_SAVE_FILE
          RaiseEvent FileSave(_SelectedFile)

        Case CMNU_EDIT_DATA_FILE
          If CanEdit Then
            RaiseEvent FileEditData(_SelectedFile)
          End If
        Case CMNU_UPLOAD_FILE
          RaiseEvent FileUpload(_SelectedFile)
        Case CMNU_DOWNLOAD_FILE
          RaiseEvent FileDownload(_SelectedFile)

      End Select

    Catch ex As Exception

    End Try
  End Sub


  ''' <summary>
  ''' The context menu must be built after InitializeComponent, because it is attached to
  ''' DataGridFiles, which the designer code creates.
  ''' </summary>
  Public sub New
    InitializeComponent()
    CreateContextMenu()
  End Sub

  Public Sub ClearSelection()
    _SelectedFile = Nothing
  End Sub

#Region "*** EINZELNE STEUERLEMENTE ***"
#Region "--- DataGridFiles ---"
  ''' <summary>
  ''' Meldet der Benutzer einen Doppelklick auf das Datagrid
  ''' so wird das Dokument geöffnet 
  ''' </summary>
  Private Sub DataGridFiles_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridFiles.MouseDoubleClick
    ' No event is raised while no file is selected.
    If _SelectedFile Is Nothing Then Exit Sub
    RaiseEvent FileDoubleClicked(_SelectedFile)
  End Sub

  Private Sub DataGridFiles_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridFiles.SelectionChanged

    Dim str As String = ""

    ' Clearing first ensures that an empty or unmatched row leaves no stale selection behind.
    ClearSelection()

    If DataGridFiles.SelectedRows.Count > 0 Then
      ' Reads the name from the bound cell and resolves it through Item, so the grid's names must
      ' match the list's names.
      str = DataGridFiles.SelectedRows(0).Cells("FileName").Value.ToString.Trim
      If str.Trim <> "" Then
        _SelectedFile = Item(str)
      End If
    End If
  End Sub

  Private Sub DataGridFiles_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridFiles.MouseDown
    ' Only the right button is passed on, which happens before the context menu opens.
    If e.Button <> Windows.Forms.MouseButtons.Right Then Exit Sub
    SetMouseButtonSelection(sender, e)
  End Sub

#End Region

#End Region

#Region "*** KONTEXTMENU ***"

  Private Sub _ContextMenu_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
    ' While IsShowContextMenu is False (the default), cancelling here keeps the menu from
    ' appearing at all.
    If Not _IsShowContextMenu Then
      e.Cancel = True
      Exit Sub
    End If
    With _ContextMenu
      .Items(CMNU_OPEN_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing)
      ' Delete and edit need both a selection and CanEdit; the other actions need only a
      ' selection.
      .Items(CMNU_DELETE_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing) And CanEdit
      .Items(CMNU_SAVE_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing)
      .Items(CMNU_EDIT_DATA_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing) And CanEdit
      .Items(CMNU_UPLOAD_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing)
      .Items(CMNU_DOWNLOAD_FILE.ToString).Enabled = (_SelectedFile IsNot Nothing)

      ' The separator and the upload and download items are hidden rather than removed, so they
      ' can be shown again on a later opening.
      .Items(CMNU_UPDOWNLOAD_SEPARATOR.ToString).Visible = IsShowUpDownloadOnContextMenu
      .Items(CMNU_DOWNLOAD_FILE.ToString).Visible = IsShowUpDownloadOnContextMenu
      .Items(CMNU_UPLOAD_FILE.ToString).Visible = IsShowUpDownloadOnContextMenu

    End With
  End Sub

  ''' <summary>
  ''' These values serve both as item names, as strings, and as the tags matched in Menu_Clicked.
  ''' </summary>
  Public Const CMNU_DELETE_FILE As Integer = 1001
  Public Const CMNU_OPEN_FILE As Integer = 1002
  Public Const CMNU_SAVE_FILE As Integer = 1003
  Public Const CMNU_EDIT_DATA_FILE As Integer = 1004
  Public Const CMNU_UPLOAD_FILE As Integer = 1005
  Public Const CMNU_DOWNLOAD_FILE As Integer = 1006
  Public Const CMNU_UPDOWNLOAD_SEPARATOR As Integer = 1007

#End Region

#Region "*** Drag and Drop ***"

  ''' <summary>
  ''' Handles drops on both the grid and the control itself. Paths are trimmed and forwarded only;
  ''' adding them to the list is left to the FilesDropped handler.
  ''' </summary>
  Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridFiles.DragDrop, Me.DragDrop

    Dim DroppedFiles As String() = e.Data.GetData(DataFormats.FileDrop)

    If DroppedFiles.Length = 0 Then Exit Sub

    Dim Liste As New List(Of String)

    For Each File As String In DroppedFiles
      Liste.Add(File.Trim())
    Next

    RaiseEvent FilesDropped(Liste)

  End Sub

  ''' <summary>
  ''' Offers Copy only for file-drop data with at least one path. Any other data, or an error, shows
  ''' the no-drop effect.
  ''' </summary>
  Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridFiles.DragEnter, Me.DragEnter
    Try
      If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
        e.Effect = DragDropEffects.None
        Exit Sub
      End If

      Dim DroppedFiles As String() = e.Data.GetData(DataFormats.FileDrop)

      If DroppedFiles.Length < 1 Then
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
