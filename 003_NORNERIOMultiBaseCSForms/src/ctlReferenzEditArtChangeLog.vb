' A user control that shows the change-log rows of one art in a read-only grouping grid. The
' caller sets Application and ReferenzEditor, passes the art with SetNewArtNode and then calls
' RefreshData, which checks those inputs, selects the art in the editor and has RefreshArtLogs
' fetch the log table through ReferenzEditor.Server_GetLogData. RefreshArtLogs also configures the
' grid and binds the table. While the grid paints, QueryCellStyleInfo puts an icon for each row's
' Action value into whichever column is first visible; _IconsField remembers which column was last
' given the image list.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraGrid.Columns
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports Syncfusion.Grouping

Public Class ctlReferenzEditArtChangeLog

    Private Const cRegistryName As String = "Forms.ctlReferenzEditArtChangeLog"

    Private _App As clsApplication
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _ArtNode As clsArtNodeData = Nothing
    Private _REST_EUNomen As clsREST_EUNomen = Nothing

    Private _Logs As DataTable = Nothing


    Public Event DataStored()
    Public Event RefreshButtons()
    Private _IconsField As String = ""
    Private ReadOnly Property FirstVisibleField As String
        Get
            ' With no visible columns this returns an empty string, so the Contains checks further
            ' down find no column and no image list is assigned.
            If GridGroupingEx.TableDescriptor.VisibleColumns.Count = 0 Then Return ""

            Return GridGroupingEx.TableDescriptor.VisibleColumns(0).Name
        End Get
    End Property


    <Browsable(False)>
    Public Property CancelSave As Boolean = False


    '**** REST_EUNomen
    <Browsable(False)>
    Private ReadOnly Property REST_EUNomen As clsREST_EUNomen
        Get
            If _REST_EUNomen Is Nothing Then
                _REST_EUNomen = New clsREST_EUNomen(_App)
            End If
            Return _REST_EUNomen
        End Get
    End Property


    <Browsable(False)>
    Public ReadOnly Property ArtNode() As clsArtNodeData
        Get
            Return _ArtNode
        End Get
    End Property


    <Browsable(False)>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get

        Set(ByVal Value As clsApplication)
            ' The warning switch is turned off before the Nothing check, so it changes even when
            ' Nothing is passed. A Nothing value leaves the previous application in place.
            FieldDescriptorCollection.AllowAddRangeChangedWarning = False

            If Value Is Nothing Then Exit Property

            _App = Value


        End Set
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get

        Set(ByVal Value As clsReferenzEditor)
            If Value Is Nothing Then Exit Property

            _RefEditor = Value

        End Set

    End Property


    ''' <summary>
    ''' Only stores the node and always returns True. Nothing is reloaded until RefreshData or
    ''' RefreshArtLogs is called.
    ''' </summary>
    Public Function SetNewArtNode(NewArtNode As clsArtNodeData) As Boolean
        '-- Liste setzen
        _ArtNode = NewArtNode

        Return True
    End Function


    Private Sub SetGridOptions()
        With GridGroupingEx
            ' Application and _App refer to the same field, so the application must be set before
            ' this runs.
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .TableControl.HScroll = True
            .TableControl.HScrollBehavior = GridScrollbarMode.Automatic
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = GridScrollbarMode.Automatic

            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont

            .SelectionBackColor = _App.System.SelectionColor
            .AlternatingRowColor = _App.System.AlternatingRowColor

        End With

    End Sub


    ''' <summary>
    ''' The header is set first. A missing editor, a missing node, an ID_Art of 0, or a failed
    ''' Arten_SetItem each empties the grid and returns False. Logs are loaded only when all four
    ''' checks pass.
    ''' </summary>
    Public Function RefreshData() As Boolean
        RefreshButtonsIntern()


        If ReferenzEditor Is Nothing Then
            Call ClearData()
            Return False
        End If

        If ArtNode Is Nothing Then
            Call ClearData()
            Return False
        End If

        If ArtNode.ID_Art = 0 Then
            Call ClearData()
            Return False
        End If

        If Not ReferenzEditor.Arten_SetItem(ArtNode.ID_Art) Then
            Call ClearData()
            Return False
        End If

        RefreshArtLogs()

        Return True
    End Function


    Public Sub RefreshArtLogs()
        ' Without a usable art this returns without touching the grid, so rows already bound stay
        ' visible.
        If _ArtNode Is Nothing Then Exit Sub

        If _ArtNode.ID_Art = 0 Then Exit Sub


        ' The previous log table is disposed before the new one replaces it, so only one table is
        ' held at a time.
        If Not _Logs Is Nothing Then
            _Logs?.Dispose()
            _Logs = Nothing
        End If

        ' Asks for log rows of table tblArten, keyed by ID_Art, with the current art's ID passed
        ' as the fifth argument.
        _Logs = ReferenzEditor.Server_GetLogData("tblArten", "ID_Art", 0, 0, _ArtNode.ID_Art, 0)

        '---
        SetGridOptions()
        With GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .RegistryName = cRegistryName

            '---
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False

            .FilterBarModus = GridGroupingEx.eFilterBarModus.Simple
            .IsShowFilterBar = True

            .MultiSelect = False
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .IsReadOnly = True
            ' Excluded columns are only hidden in the grid. They stay in the DataTable, so
            ' QueryCellStyleInfo can still read the hidden Action column through the record.
            .ExcludeColumns.Add("ID_Log")
            .ExcludeColumns.Add("TableName")
            .ExcludeColumns.Add("ID_UF")
            .ExcludeColumns.Add("ID_Biotop")
            .ExcludeColumns.Add("ID_User")
            .ExcludeColumns.Add("Action")
            .ExcludeColumns.Add("ID_Value")
            .ExcludeColumns.Add("ID_Version")

            .ColumnCaptions_Set("ColumnName", "Spalte")
            .ColumnCaptions_Set("OldValue", "Bisheriger Wert")
            .ColumnCaptions_Set("NewValue", "Neuer Wert")
            .ColumnCaptions_Set("Username", "Bearbeiter")
            .FixedColumnWidths_Set("Datum", 150)


            ' Binding between BeginUpdate and EndUpdate lets the grid redraw once after the new
            ' data source is in place.
            .BeginUpdate()
            .SetDataSource(_Logs, True, True)
            .EndUpdate(True)

            .Refresh()
        End With

        '-- Icons
        _IconsField = FirstVisibleField
        If GridGroupingEx.TableDescriptor.Columns.Contains(FirstVisibleField) Then GridGroupingEx.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListListe

    End Sub


    Private Sub RefreshButtonsIntern()

        '-- Daten vorhanden?
        If ReferenzEditor Is Nothing Then Exit Sub

        ' The header shows the description text of the ChangeLog edit mode, whatever art is
        ' loaded.
        Header.Text = clsEnums.GetEnumDescription(clsEnums.eReferenzArtEditMode.ChangeLog)


    End Sub


    Private Sub ClearData()
        GridGroupingEx.DataSource = Nothing

    End Sub


    Private Sub GridGroupingEx_QueryCellStyleInfo(sender As Object, e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo

        ' Runs for every cell the grid draws. Header, filter-bar and caption cells are skipped, so
        ' only record cells get icons.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub

        '-- Nur Datenzellen
        If Not (e.TableCellIdentity.TableCellType = GridTableCellType.AlternateRecordFieldCell) And Not (e.TableCellIdentity.TableCellType = GridTableCellType.RecordFieldCell) Then Exit Sub

        Dim rec As GridRecord = e.TableCellIdentity.DisplayElement.ParentRecord
        If rec Is Nothing Then Exit Sub


        '-- Icons
        If Not FirstVisibleField = _IconsField Then
            If GridGroupingEx.TableDescriptor.Columns.Contains(FirstVisibleField) Then GridGroupingEx.TableDescriptor.Columns(FirstVisibleField).Appearance.AnyRecordFieldCell.ImageList = ImageListListe
            _IconsField = FirstVisibleField
        End If

        Dim s As String
        Select Case e.TableCellIdentity.Column.Name
            Case FirstVisibleField
                ' NZ turns a null Action into an empty string. The value is trimmed and
                ' upper-cased before matching, so " update " becomes "UPDATE" and gets image index
                ' 4. An empty or unknown action gets -1, which shows no image.
                s = CStr(clsGlobalFunctions.NZ(rec("Action"), ""))
                Select Case s.Trim.ToUpper
                    Case "COMMENT"
                        e.Style.ImageIndex = 0

                    Case "INSERT"
                        e.Style.ImageIndex = 6

                    Case "UPDATE"
                        e.Style.ImageIndex = 4

                    Case "DELETE"
                        e.Style.ImageIndex = 3

                    Case Else
                        e.Style.ImageIndex = -1

                End Select


        End Select

    End Sub

End Class
