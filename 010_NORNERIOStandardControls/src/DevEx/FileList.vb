' Shows an in-memory list of file entries in a DevExpress grid and forwards user actions (select,
' double-click, open, save, delete, edit, upload, download, drop) to the host as events, without
' touching the files itself. Entries enter `_Files` through the `AddFile` overloads, which check
' the size cap and, for paths, existence and duplicates. The grid reflects `_Files` only after
' `RefreshGrid` rebuilds a `DataTable` from it, and `Clear` is the only mutator here that triggers
' that refresh. Focus changes map the shown file name back to an entry in `_SelectedFile`, which
' the mouse handlers and the context menu then read.
Option Explicit On
Option Strict On

Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.RessourcenFiles

Namespace DevEx
Public Class FileList
    Inherits ctlBase

    ''' <summary>
    ''' Built in `CreateContextMenu` on the designer's `components` container; it hosts the popup
    ''' menu and every menu item below.
    ''' </summary>
    Private _BarManager As BarManager = Nothing
    Private _ContextMenu As PopupMenu = Nothing
    Private _MnuOpen As BarButtonItem = Nothing
    Private _MnuSave As BarButtonItem = Nothing
    Private _MnuUpload As BarButtonItem = Nothing
    Private _MnuDownload As BarButtonItem = Nothing
    Private _MnuDelete As BarButtonItem = Nothing
    Private _MnuEditData As BarButtonItem = Nothing

    ''' <summary>
    ''' Source of truth for the list; grid rows are copies made by `RefreshGrid`, so changes here
    ''' stay invisible until the next refresh.
    ''' </summary>
    Private _Files As New List(Of clsFile)
    ''' <summary>
    ''' Set only by the focused-row handler and reset by `ClearSelection`; every menu event and
    ''' `FileDoubleClicked` pass this value to the host.
    ''' </summary>
    Private _SelectedFile As clsFile = Nothing

    ''' <summary>
    ''' False by default, so right-clicks show no menu until the host turns this on.
    ''' </summary>
    Private _IsShowContextMenu As Boolean = False
    ''' <summary>
    ''' Read only while `RefreshGrid` builds the table, so a change takes effect at the next
    ''' refresh.
    ''' </summary>
    Private _IsShowBemerkung As Boolean = True
    Private _IsShowColumnHeader As Boolean = True
    Private _IsShowUpDownloadOnContextMenu As Boolean = False
    ''' <summary>
    ''' Cap in bytes on the summed `FileSize` of all entries; zero means no cap. Example: cap 1000,
    ''' entries totalling 800, new file of 300 gives 1100 &gt; 1000, so the add is refused.
    ''' </summary>
    Private _MaxFileSize As Long = 0L
    Private _CanEdit As Boolean = True

    Public Event FileSelected(ByVal File As clsFile)
    Public Event FileDoubleClicked(ByVal File As clsFile)
    Public Event FileDelete(ByVal File As clsFile)
    Public Event FileSave(ByVal File As clsFile)
    Public Event FileOpen(ByVal File As clsFile)
    Public Event FileEditData(ByVal File As clsFile)
    Public Event FileUpload(ByVal File As clsFile)
    Public Event FileDownload(ByVal File As clsFile)

    Public Event FilesDropped(ByVal Files As List(Of String))

    ''' <summary>
    ''' These IDs go into each menu item's `Tag` and are matched in `Menu_Clicked`, so every item
    ''' needs a distinct value.
    ''' </summary>
    Public Const CMNU_DELETE_FILE As Integer = 1001
    Public Const CMNU_OPEN_FILE As Integer = 1002
    Public Const CMNU_SAVE_FILE As Integer = 1003
    Public Const CMNU_EDIT_DATA_FILE As Integer = 1004
    Public Const CMNU_UPLOAD_FILE As Integer = 1005
    Public Const CMNU_DOWNLOAD_FILE As Integer = 1006
    Public Const CMNU_UPDOWNLOAD_SEPARATOR As Integer = 1007

    Public Sub New()
        InitializeComponent()
        ' Runs after `InitializeComponent` because the bar manager is created on the `components`
        ' container that the designer code sets up.
        CreateContextMenu()
    End Sub

    ''' <summary>
    ''' Returns the live list itself, so callers that change it bypass the checks in `AddFile` and
    ''' must call `RefreshGrid` themselves.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Files() As List(Of clsFile)
        Get
            Return _Files
        End Get
    End Property

    Public Property MaxFileSize As Long
        Get
            Return _MaxFileSize
        End Get
        Set(value As Long)
            _MaxFileSize = value
        End Set
    End Property
    ''' <summary>
    ''' Read on every right-click release by `UpdateContextMenuState`, so a change applies to the
    ''' next menu shown.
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
    ''' Applied by `ApplyColumnLayout`, so it shows only after the next `RefreshGrid`.
    ''' </summary>
    Public Property IsShowColumnHeader() As Boolean
        Get
            Return _IsShowColumnHeader
        End Get
        Set(value As Boolean)
            _IsShowColumnHeader = value
        End Set
    End Property
    Public Property IsShowBemerkung() As Boolean
        Get
            Return _IsShowBemerkung
        End Get
        Set(value As Boolean)
            _IsShowBemerkung = value
        End Set
    End Property
    Public Property IsShowContextMenu() As Boolean
        Get
            Return _IsShowContextMenu
        End Get
        Set(value As Boolean)
            _IsShowContextMenu = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property NumFiles() As Integer
        Get
            Return _Files.Count
        End Get
    End Property
    ''' <summary>
    ''' Height needed to show the column header plus one row inside the grid border. Example with no
    ''' layout yet, headers on and `Font.Height` 13: header 26 + row 26 = 52; a 2-pixel border
    ''' difference gives 52 + 2 + 2 = 56.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Mindesthoehe() As Integer
        Get
            Dim HeightPanel As Integer = 0
            Dim HeightColumnHeader As Integer = 0
            Dim HeightRow As Integer = 0
            Dim ViewInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo
            Dim HeightGrid As Integer

            ' `TryCast` yields Nothing when the view info is not a grid view info, and the
            ' font-based fallbacks below then apply.
            ViewInfo = TryCast(GridViewFiles.GetViewInfo, DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo)
            If Not ViewInfo Is Nothing Then
                If GridViewFiles.OptionsView.ShowColumnHeaders Then
                    HeightColumnHeader = ViewInfo.ColumnRowHeight
                End If
                If ViewInfo.RowsInfo.Count > 0 Then HeightRow = ViewInfo.RowsInfo(0).Bounds.Height
            End If
            ' Before the grid has laid out any rows the measured heights are zero, so twice the
            ' font height stands in for each.
            If HeightColumnHeader <= 0 AndAlso GridViewFiles.OptionsView.ShowColumnHeaders Then HeightColumnHeader = Font.Height * 2
            If HeightRow <= 0 Then HeightRow = Font.Height * 2

            HeightGrid = HeightColumnHeader + HeightRow

            ' Panel anpassen
            HeightPanel = CInt(HeightGrid + (GridFiles.Height - GridFiles.ClientSize.Height) + 2)

            Return HeightPanel

        End Get
    End Property

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedFile() As clsFile
        Get
            Return _SelectedFile
        End Get
    End Property
    ''' <summary>
    ''' Default property, so `fileList(path)` calls it. Returns False for a missing file and True
    ''' when no cap is set; otherwise it compares the current total plus the file's length with the
    ''' cap. Exceptions are rethrown unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Default Public ReadOnly Property CanAddFileSize(ByVal FilePath As String) As Boolean
        Get
            Dim FileInfo As IO.FileInfo = Nothing

            Try
                If Not IO.File.Exists(FilePath) Then Return False
                If MaxFileSize = 0 Then Return True
                FileInfo = New IO.FileInfo(FilePath)
                ' Example: cap 5000, `FileSize` 4000, file length 1500 gives 5500 > 5000, so
                ' False.
                If FileSize + FileInfo.Length > MaxFileSize Then
                    Return False
                End If

                Return True
            Catch ex As Exception
                Throw
            Finally
                If Not FileInfo Is Nothing Then FileInfo = Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on every read by summing all entries, so its cost grows with the list.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property FileSize() As Long
        Get
            Dim LngRet As Long = 0

            For Each r As clsFile In _Files
                LngRet += r.FileSize
            Next

            Return LngRet
        End Get
    End Property

    Public Property CanEdit() As Boolean
        Get
            Return _CanEdit
        End Get
        Set(value As Boolean)
            _CanEdit = value
        End Set
    End Property

    ''' <summary>
    ''' Any border style other than `NoBorder` reads as True; setting True restores the default
    ''' style.
    ''' </summary>
    Public Property RahmenSichtbar() As Boolean
        Get
            Return GridViewFiles.BorderStyle <> DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        End Get
        Set(value As Boolean)
            If value Then
                GridViewFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
            Else
                GridViewFiles.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            End If
        End Set
    End Property
    Private _ListItemSize As GridEx.eListItemSize = GridEx.eListItemSize.Small
    ''' <summary>
    ''' The setter re-applies the font at once, so no `RefreshGrid` is needed for this change.
    ''' </summary>
    Public Property ListItemSize() As GridEx.eListItemSize
        Get
            Return _ListItemSize
        End Get
        Set(value As GridEx.eListItemSize)
            _ListItemSize = value
            SchriftAnwenden()
        End Set
    End Property

    Private _ListItemFont As GridEx.eListItemFont = GridEx.eListItemFont.MicrosoftSansSerif
    Public Property ListItemFont() As GridEx.eListItemFont
        Get
            Return _ListItemFont
        End Get
        Set(value As GridEx.eListItemFont)
            _ListItemFont = value
            SchriftAnwenden()
        End Set
    End Property
    ''' <summary>
    ''' The guard skips the work while the grid view does not exist yet; `LayoutChanged` makes the
    ''' grid re-measure rows with the new font.
    ''' </summary>
    Private Sub SchriftAnwenden()
        If GridViewFiles Is Nothing Then Return
        clsFunctions.SetGridViewFont(GridViewFiles, _ListItemSize, _ListItemFont)
        GridViewFiles.LayoutChanged()
    End Sub

    ''' <summary>
    ''' Values start at 1; `FileAllreadyInList` and `FileNotExist` come only from the path overload
    ''' of `AddFile`.
    ''' </summary>
    Public Enum eAddFileResult
        ''' <summary>
        ''' Ist kein Fehler aufgetreten
        ''' </summary>
        OK = 1
        ''' <summary>
        ''' Datei existiert nicht
        ''' </summary>
        FileNotExist = 2
        ''' <summary>
        ''' Max. FileSize erreicht
        ''' </summary>
        FileSizeReached = 3
        ''' <summary>
        ''' Fehler
        ''' </summary>
        HasError = 4
        FileAllreadyInList = 5
    End Enum

    ''' <summary>
    ''' Unlike `AddFile` and `RemoveFile`, this refreshes the grid immediately.
    ''' </summary>
    Public Sub Clear()
        _Files.Clear()
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' Adds an entry from given metadata without checking existence or duplicates; the cap applies
    ''' only when `MaxFileSize` is positive. `Me.FileSize` is the current total, while the bare
    ''' `FileSize` is the parameter. A size too large for `CInt` throws, which the Catch reports as
    ''' `HasError`.
    ''' </summary>
    Public Function AddFile(ByVal FilePath As String, ByVal FileName As String, ByVal FileDate As Date?, ByVal FileSize As Long, ByVal Bemerkung As String, ByVal Tag As Object) As eAddFileResult
        Dim NewItem As New clsFile

        Try
            If MaxFileSize > 0 AndAlso Me.FileSize + FileSize > MaxFileSize Then
                Return eAddFileResult.FileSizeReached
            End If

            With NewItem
                .Bemerkung = Bemerkung
                .Tag = Tag
                .FilePath = FilePath
                .FileName = FileName
                .FileDate = FileDate
                .FileSize = CInt(FileSize)
            End With

            _Files.Add(NewItem)

            Return eAddFileResult.OK
        Catch ex As Exception
            Return eAddFileResult.HasError
        End Try

    End Function

    ''' <summary>
    ''' Checks in order: the file exists, it fits under the cap, and its path is not listed yet.
    ''' Only then does it read the name, last write time and length from disk, and it stores the
    ''' path in `Tag` too.
    ''' </summary>
    Public Function AddFile(ByVal FilePath As String) As eAddFileResult
        Dim NewItem As New clsFile
        Dim FileInfo As IO.FileInfo = Nothing

        Try
            If Not IO.File.Exists(FilePath) Then
                Return eAddFileResult.FileNotExist
            End If

            If Not CanAddFileSize(FilePath) Then
                Return eAddFileResult.FileSizeReached
            End If

            ' The match trims and lowercases both paths, so " c:\a.TXT" counts as a duplicate of
            ' "C:\a.txt".
            If ItemFromFilePath(FilePath) IsNot Nothing Then
                Return eAddFileResult.FileAllreadyInList
            End If

            FileInfo = New IO.FileInfo(FilePath)

            With NewItem
                .Bemerkung = ""
                .Tag = FilePath
                .FilePath = FilePath
                .FileName = IO.Path.GetFileName(FilePath)
                .FileDate = FileInfo.LastWriteTime
                .FileSize = CInt(FileInfo.Length)
            End With

            _Files.Add(NewItem)

            Return eAddFileResult.OK
        Catch ex As Exception
            Return eAddFileResult.HasError
        Finally
            If Not FileInfo Is Nothing Then FileInfo = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Removes only the first entry whose trimmed name matches, case-sensitively, and leaves the
    ''' grid untouched until `RefreshGrid`.
    ''' </summary>
    Public Sub RemoveFile(ByVal FileName As String)
        If String.IsNullOrEmpty(FileName) Then Return

        For n As Integer = 0 To _Files.Count - 1
            If _Files(n).FileName.Trim = FileName.Trim Then
                ' `Exit For` is required: the loop bound was fixed before `RemoveAt` shrank the
                ' list, so continuing could index past the end.
                _Files.RemoveAt(n)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as `RemoveFile`, but the path match ignores case as well as outer spaces.
    ''' </summary>
    Public Sub RemoveFileByFilePath(ByVal FilePath As String)
        If String.IsNullOrEmpty(FilePath) Then Return

        For n As Integer = 0 To _Files.Count - 1
            If _Files(n).FilePath.Trim.ToLower = FilePath.Trim.ToLower Then
                _Files.RemoveAt(n)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Name lookup with trimming and case-sensitive comparison; the first match wins. Two entries
    ''' with the same name from different folders therefore both resolve to the earlier one.
    ''' </summary>
    Public Function Item(ByVal FileName As String) As clsFile
        If String.IsNullOrEmpty(FileName) Then Return Nothing

        For Each FileItem As clsFile In _Files
            If FileItem.FileName.Trim = FileName.Trim Then Return FileItem
        Next

        Return Nothing
    End Function
    Public Function ItemFromFilePath(ByVal FilePath As String) As clsFile
        If String.IsNullOrEmpty(FilePath) Then Return Nothing

        For Each FileItem As clsFile In _Files
            If FileItem.FilePath.Trim.ToLower = FilePath.Trim.ToLower Then Return FileItem
        Next

        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a fresh `DataTable` from `_Files` on each call and rebinds the grid. The `Bemerkung`
    ''' column exists only while `_IsShowBemerkung` is True. Any failure is wrapped in a new
    ''' exception that keeps the original as inner exception.
    ''' </summary>
    Public Sub RefreshGrid()
        Dim DT As DataTable = Nothing
        Dim col As DataColumn = Nothing
        Dim r As DataRow = Nothing
        Dim Icons As clsRessourcen = Nothing

        Try
            DT = New DataTable

            Icons = New clsRessourcen

            ' Icons are stored as PNG bytes and drawn through `PictureEditImg`, which
            ' `ApplyColumnLayout` assigns to this column.
            col = New DataColumn("Img")
            col.DataType = System.Type.GetType("System.Byte[]")
            DT.Columns.Add(col)

            col = New DataColumn("FileName")
            col.DataType = System.Type.GetType("System.String")
            DT.Columns.Add(col)

            col = New DataColumn("FileSize")
            col.DataType = System.Type.GetType("System.String")
            DT.Columns.Add(col)

            col = New DataColumn("FileDatum")
            col.DataType = System.Type.GetType("System.String")
            DT.Columns.Add(col)

            If _IsShowBemerkung Then
                col = New DataColumn("Bemerkung")
                col.DataType = System.Type.GetType("System.String")
                DT.Columns.Add(col)
            End If

            For Each Datei As clsFile In _Files
                r = DT.Rows.Add()

                ' The existence check runs at every refresh, so a file deleted after it was added
                ' shows the warning icon instead of its type icon.
                If Not System.IO.File.Exists(Datei.FilePath) Then
                    r("Img") = Icons.GetArray(eIcons16.Warning, System.Drawing.Imaging.ImageFormat.Png)
                Else
                    r("Img") = Icons.GetMimeArray(System.IO.Path.GetExtension(Datei.FilePath), System.Drawing.Imaging.ImageFormat.Png)
                End If

                r("FileName") = Datei.FileName
                ' Size and date go into string columns, so the grid shows them as text, not as
                ' numbers or dates.
                r("FileSize") = GetFileSize(Datei.FileSize)

                ' Entries without a date keep `DBNull` in this cell.
                If Datei.FileDate.HasValue Then
                    If IsDate(Datei.FileDate.Value) Then
                        r("FileDatum") = Datei.FileDate
                    End If
                End If
                If _IsShowBemerkung Then
                    r("Bemerkung") = Datei.Bemerkung
                End If
            Next

            GridFiles.DataSource = DT
            ' `PopulateColumns` recreates the grid columns from the table and drops their earlier
            ' settings, so the layout must be applied again right after.
            GridViewFiles.PopulateColumns()

            ApplyColumnLayout()
        Catch ex As Exception
            Throw New Exception("Die Aktualisierung der Dateiliste war nicht erfolgreich.", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Looks up each column by name and skips absent ones, such as `Bemerkung` when hidden. Size
    ''' and date are filled but kept invisible. Resizing is turned off and sorting is forced to file
    ''' name ascending.
    ''' </summary>
    Private Sub ApplyColumnLayout()
        Dim Grid As DevExpress.XtraGrid.Views.Grid.GridView = GridViewFiles

        Grid.OptionsView.ShowColumnHeaders = IsShowColumnHeader
        Grid.OptionsCustomization.AllowColumnResizing = False

        If Not Grid.Columns("Img") Is Nothing Then
            Grid.Columns("Img").Caption = " "
            Grid.Columns("Img").ColumnEdit = PictureEditImg
            Grid.Columns("Img").OptionsColumn.FixedWidth = True
            Grid.Columns("Img").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            Grid.Columns("Img").MinWidth = 40
            Grid.Columns("Img").Width = 40
            Grid.Columns("Img").AccessibleName = "Dateityp"
        End If

        If Not Grid.Columns("FileName") Is Nothing Then
            Grid.Columns("FileName").Caption = "Dateiname"
            Grid.Columns("FileName").AccessibleName = "Dateiname"
        End If
        If Not Grid.Columns("FileSize") Is Nothing Then
            Grid.Columns("FileSize").Caption = "Dateigröße"
            Grid.Columns("FileSize").AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            Grid.Columns("FileSize").AppearanceCell.Options.UseTextOptions = True
            Grid.Columns("FileSize").Visible = False
            Grid.Columns("FileSize").AccessibleName = "Dateigröße"
        End If
        If Not Grid.Columns("FileDatum") Is Nothing Then
            Grid.Columns("FileDatum").Caption = "Änderungsdatum"
            Grid.Columns("FileDatum").Visible = False
            Grid.Columns("FileDatum").AccessibleName = "Änderungsdatum"
        End If

        If Not Grid.Columns("Bemerkung") Is Nothing Then
            Grid.Columns("Bemerkung").Caption = "Bemerkung"
            Grid.Columns("Bemerkung").AccessibleName = "Bemerkung"
        End If
        ' Clearing first leaves `FileName` as the only sort key, so grid order can differ from
        ' `_Files` order; this is why selection maps rows by name, not by index.
        Grid.ClearSorting()

        If Not Grid.Columns("FileName") Is Nothing Then Grid.Columns("FileName").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending

        Grid = Nothing
    End Sub

    ''' <summary>
    ''' Clears only the field; the grid's focus and highlight stay as they are.
    ''' </summary>
    Public Sub ClearSelection()
        _SelectedFile = Nothing
    End Sub

    ''' <summary>
    ''' Resets the selection first so that every early exit leaves none. A negative handle means no
    ''' data row is focused. The focused row's name is then mapped back to an entry through `Item`.
    ''' </summary>
    Private Sub GridViewFiles_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridViewFiles.FocusedRowChanged
        Dim Usr As String
        Dim obj As Object

        ClearSelection()

        If e.FocusedRowHandle < 0 Then Return

        obj = GridViewFiles.GetRowCellValue(e.FocusedRowHandle, "FileName")
        If obj Is Nothing OrElse obj Is DBNull.Value Then Return

        Usr = obj.ToString.Trim
        If Usr = "" Then
            Return
        End If

        _SelectedFile = Item(Usr)
        If _SelectedFile Is Nothing Then Return

        RaiseEvent FileSelected(_SelectedFile)

    End Sub

    ''' <summary>
    ''' Relies on the selection already set by the focused-row change; double-clicks on empty space
    ''' raise nothing once the selection has been cleared.
    ''' </summary>
    Private Sub GridFiles_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridFiles.MouseDoubleClick
        If Not _SelectedFile Is Nothing Then
            RaiseEvent FileDoubleClicked(_SelectedFile)
        End If
    End Sub

    ''' <summary>
    ''' Right-click moves focus to the row under the pointer, which fires the focused-row handler
    ''' and updates `_SelectedFile` before `MouseUp` shows the menu. A click outside any row clears
    ''' both the grid selection and `_SelectedFile`, so the row-dependent items are disabled. An
    ''' empty grid keeps the previous state.
    ''' </summary>
    Private Sub GridFiles_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridFiles.MouseDown
        Dim HitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo

        ' Genau bei Rechtsklick
        If e.Button <> Windows.Forms.MouseButtons.Right Then Return

        ' Nur wenn Werte vorhanden
        If GridViewFiles.RowCount = 0 Then Return

        HitInfo = GridViewFiles.CalcHitInfo(e.Location)
        If HitInfo.InRow AndAlso Not HitInfo.RowHandle < 0 Then
            GridViewFiles.FocusedRowHandle = HitInfo.RowHandle
        Else
            GridViewFiles.ClearSelection()
            ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Menu state is recomputed just before showing, at the screen position of the pointer.
    ''' </summary>
    Private Sub GridFiles_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridFiles.MouseUp
        ' Genau bei Rechtsklick
        If e.Button <> Windows.Forms.MouseButtons.Right Then Return
        ' ContextMenu einblenden
        If Me.IsShowContextMenu = False Then Return

        UpdateContextMenuState()

        _ContextMenu.ShowPopup(Control.MousePosition)

    End Sub

    ''' <summary>
    ''' `BeginGroup` draws separators before upload, delete and edit. The items are built once and
    ''' reused for every popup.
    ''' </summary>
    Private Sub CreateContextMenu()
        Dim Icons As New clsRessourcen

        _BarManager = New BarManager(components)
        _BarManager.Form = Me
        _ContextMenu = New PopupMenu(_BarManager)

        _MnuOpen = CreateMenuItem("Datei &öffnen...", CMNU_OPEN_FILE, Nothing, Nothing)
        _MnuSave = CreateMenuItem("Datei &speichern unter...", CMNU_SAVE_FILE, Nothing, Nothing)
        _MnuUpload = CreateMenuItem("Datei auf Webserver &hochladen", CMNU_UPLOAD_FILE, Icons.GetImage(eIcons16.Upload), Nothing)
        _MnuDownload = CreateMenuItem("Datei von Webserver &herunterladen", CMNU_DOWNLOAD_FILE, Icons.GetImage(eIcons16.Download), Nothing)
        _MnuDelete = CreateMenuItem("Datei &löschen", CMNU_DELETE_FILE, Icons.GetImage(eIcons16.Delete), Icons.GetImage(eIcons32.Delete))
        _MnuEditData = CreateMenuItem("&Eintrag bearbeiten...", CMNU_EDIT_DATA_FILE, Nothing, Nothing)

        _ContextMenu.AddItem(_MnuOpen)
        _ContextMenu.AddItem(_MnuSave)
        _ContextMenu.AddItem(_MnuUpload).BeginGroup = True
        _ContextMenu.AddItem(_MnuDownload)
        _ContextMenu.AddItem(_MnuDelete).BeginGroup = True
        _ContextMenu.AddItem(_MnuEditData).BeginGroup = True
    End Sub

    ''' <summary>
    ''' The ID in `Tag` drives the dispatch in `Menu_Clicked`. The hint and accessibility texts drop
    ''' the `&amp;` mnemonic marker, so "Datei &amp;löschen" becomes "Datei löschen".
    ''' </summary>
    Private Function CreateMenuItem(ByVal Caption As String, ByVal ID As Integer, ByVal SmallImage As Image, ByVal LargeImage As Image) As BarButtonItem
        Dim Item As New BarButtonItem(_BarManager, Caption)
        Item.Tag = ID
        Item.Hint = Caption.Replace("&", "")
        Item.AccessibleName = Caption.Replace("&", "")
        Item.AccessibleDescription = Caption.Replace("&", "")
        If Not SmallImage Is Nothing Then Item.ImageOptions.Image = SmallImage
        If Not LargeImage Is Nothing Then Item.ImageOptions.LargeImage = LargeImage
        AddHandler Item.ItemClick, AddressOf Menu_Clicked

        Return Item
    End Function

    ''' <summary>
    ''' Every item requires a selected file; delete and edit also require `CanEdit`. Upload and
    ''' download are enabled like the others but hidden unless `IsShowUpDownloadOnContextMenu` is
    ''' set.
    ''' </summary>
    Private Sub UpdateContextMenuState()
        Dim EnableState As Boolean
        Dim ShowState As BarItemVisibility

        EnableState = Not _SelectedFile Is Nothing

        _MnuOpen.Enabled = EnableState
        _MnuSave.Enabled = EnableState
        _MnuUpload.Enabled = EnableState
        _MnuDownload.Enabled = EnableState
        _MnuDelete.Enabled = EnableState And Me.CanEdit
        _MnuEditData.Enabled = EnableState And Me.CanEdit

        ShowState = BarItemVisibility.Never
        If Me.IsShowUpDownloadOnContextMenu Then ShowState = BarItemVisibility.Always

        _MnuUpload.Visibility = ShowState
        _MnuDownload.Visibility = ShowState

    End Sub
    ''' <summary>
    ''' Dispatches on the ID in the item's `Tag`. `CanEdit` is checked again for delete and edit, so
    ''' a stale menu state cannot raise those events.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As ItemClickEventArgs)
        If e.Item Is Nothing OrElse e.Item.Tag Is Nothing Then Return

        Select Case CInt(e.Item.Tag)
            Case CMNU_DELETE_FILE
                If Me.CanEdit Then RaiseEvent FileDelete(_SelectedFile)
            Case CMNU_OPEN_FILE
                RaiseEvent FileOpen(_SelectedFile)
            Case CMNU_SAVE_FILE
                RaiseEvent FileSave(_SelectedFile)
            Case CMNU_EDIT_DATA_FILE
                If Me.CanEdit Then RaiseEvent FileEditData(_SelectedFile)
            Case CMNU_UPLOAD_FILE
                RaiseEvent FileUpload(_SelectedFile)
            Case CMNU_DOWNLOAD_FILE
                RaiseEvent FileDownload(_SelectedFile)
        End Select
    End Sub

    ''' <summary>
    ''' Handles drops on both the grid and the control. The list is not changed here: the host
    ''' receives the trimmed paths and decides whether to call `AddFile`.
    ''' </summary>
    Private Sub FileList_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GridFiles.DragDrop, MyBase.DragDrop
        Dim FilenamesArray() As String
        Dim FilenamesList As List(Of String)

        FilenamesArray = CType(e.Data.GetData(DataFormats.FileDrop), String())
        If FilenamesArray Is Nothing OrElse FilenamesArray.Length = 0 Then Return

        FilenamesList = New List(Of String)
        For Each Filename As String In FilenamesArray
            FilenamesList.Add(Filename.Trim)
        Next

        RaiseEvent FilesDropped(FilenamesList)
    End Sub

    ''' <summary>
    ''' Offers a copy effect only when the drag carries a non-empty file list; any other data, or an
    ''' exception while reading it, refuses the drop.
    ''' </summary>
    Private Sub FileList_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles GridFiles.DragEnter, MyBase.DragEnter
        Dim FilenamesArray() As String

        Try
            If Not e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.None
                Return
            End If

            FilenamesArray = CType(e.Data.GetData(DataFormats.FileDrop), String())
            If FilenamesArray Is Nothing OrElse FilenamesArray.Length < 1 Then
                e.Effect = DragDropEffects.None
                Return
            End If

            e.Effect = DragDropEffects.Copy
        Catch ex As Exception
            e.Effect = DragDropEffects.None
        End Try
    End Sub

End Class
End Namespace
