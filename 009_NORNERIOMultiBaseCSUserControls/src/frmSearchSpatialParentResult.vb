' Shows a list of places together with a proposed new parent for each, lets the user choose per
' row whether to move it, and on OK stores the chosen moves. Setting Application, which the
' constructor does, runs Init: it configures the grid and builds a context menu that sets the row
' action or copies values. SetResult turns the item list into a DataTable in which every row
' starts with the action "Verschieben", binds it, and attaches image lists that QueryCellStyleInfo
' indexes by geometry type. The OK handler counts the rows that have an action for the progress
' bar, then loads each valid place, changes its parent and stores it. Application must be set
' before SetResult, because SetGridOptions and SetImageLists read from it.
#Region "Option Statements"
Option Explicit On
#End Region

#Region "Imports"
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.RessourcenFiles
Imports Syncfusion.Grouping
Imports Syncfusion.Windows.Forms.Grid
Imports Syncfusion.Windows.Forms.Grid.Grouping
#End Region

Public Class frmSearchSpatialParentResult
#Region "Eigenschaften"
    ''' <summary>
    ''' Handed to the grid as its RegistryName in Init.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.frmSearchSpatialParentResult"

#Region "Anwendungsvariablen"
    ''' <summary>
    ''' Written only by the Application setter, which ignores Nothing, so a null assignment keeps
    ''' the previous application.
    ''' </summary>
    Private _App As clsApplication

    'Context
    Private WithEvents _ContextMenu As ContextMenuStrip = Nothing

    'Context Verzeichnis '
    Private Const frmSearchIdenticalOrte_CMNU_CopyValue As Integer = 10001
    ''' <summary>
    ''' Each id is used both as the menu item's name string and as the value Menu_Clicked compares
    ''' against the clicked item's Tag, so the ids must stay distinct.
    ''' </summary>
    Private Const frmSearchIdenticalOrte_CMNU_Aktion_None As Integer = 10002
    Private Const frmSearchIdenticalOrte_CMNU_Aktion_Move As Integer = 10004
    Private Const frmSearchIdenticalOrte_CMNU_CopyGUID_Ort As Integer = 10005
#End Region
#End Region


#Region "Eigenschaft-Prozeduren"
    ''' <summary>
    ''' Anwendungsvariable
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property Application() As clsApplication
        Get
            Application = _App
        End Get
        Set(ByVal Value As clsApplication)
            ' A null value returns before Init, so Init never runs without an application; a
            ' second non-null assignment runs Init again and replaces the context menu.
            If Value Is Nothing Then Return
            _App = Value
            ' Init reads Application, so the field has to be assigned first.
            Init()
        End Set
    End Property
#End Region


#Region "Init/Load/Save Values"
    Public Sub New(ByVal Application As clsApplication)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Assigns through the property rather than the field so that Init runs;
        ' InitializeComponent must come first because Init configures the GridGroupingControl it
        ' creates.
        Me.Application = Application
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub Init()
        If Application Is Nothing Then Return

        ' MultiSelect lets the context-menu actions apply to several selected records at once, and
        ' IsReadOnly leaves the Aktion column to be changed through the menu.
        With Me.GridGroupingControl
            .AppTitle = Application.Version.AppTitle
            .RegistryName = cRegistryName
            .IsUseInternColumnRemove = True
            .IsUseInternColumnSelection = True
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .InternContextmenuOnHeaders_ShowEnableFilterBar = True
            .IsReadOnly = True
            .MultiSelect = True
            .IsUseAutoColumnWidths = True
            .AllowUserResizeRows = False
            .AlternatingRowColor = Application.System.AlternatingRowColor
            .SelectionBackColor = Application.System.SelectionColor
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With

        ' The menu is built after the grid settings and attached to the grid at the end of
        ' ContextMenu_Init.
        ContextMenu_Init()
    End Sub

    Private Sub ContextMenu_Init()
        ' A new strip is created on every call, so repeated Init calls replace the grid's menu
        ' instead of adding items to the old one.
        _ContextMenu = New ContextMenuStrip

        With _ContextMenu
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' The id is passed as text and as a number; Menu_Clicked reads it back from the item's Tag
        ' to decide what to do.
        Call Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmSearchIdenticalOrte_CMNU_CopyValue.ToString, "Kopieren", frmSearchIdenticalOrte_CMNU_CopyValue, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.cmnu_Copy16), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Call Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmSearchIdenticalOrte_CMNU_CopyGUID_Ort.ToString, "GUID_Ort kopieren (Zielordner)", frmSearchIdenticalOrte_CMNU_CopyGUID_Ort, Nothing, "Die GUID_Ort des gefundenen Ortes in die Zwischenablage kopieren", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)

        Call Application.NetObjects.Controls.AddToolStripSeparator(_ContextMenu, "", Nothing)

        ' The two action items act only on the selected rows; "Keine Aktion" writes an empty
        ' action, which the OK handler skips.
        Call Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmSearchIdenticalOrte_CMNU_Aktion_None.ToString, "Keine Aktion ausführen", frmSearchIdenticalOrte_CMNU_Aktion_None, Nothing, "Keine Aktion ausführen", ToolStripItemDisplayStyle.Text, AddressOf Menu_Clicked, Keys.None)
        Call Application.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu, frmSearchIdenticalOrte_CMNU_Aktion_Move.ToString, "Ort in den Zielordner verschieben", frmSearchIdenticalOrte_CMNU_Aktion_Move, Application.NetObjects.RessourcenFiles.GetImage(eIcons16.cmnu_Verknuepfen16), "Verschiebt den gefundenen Ort als Unterort zum Suchort.", ToolStripItemDisplayStyle.ImageAndText, AddressOf Menu_Clicked, Keys.None)

        Me.GridGroupingControl.ContextMenuStrip = _ContextMenu
    End Sub

    ''' <summary>
    ''' Dispatches every menu item through one handler by the numeric Tag, and ids it does not know
    ''' fall into the empty Case Else.
    ''' </summary>
    Private Sub Menu_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim oSender As ToolStripMenuItem
        Dim vValue As Object = Nothing

        oSender = TryCast(sender, ToolStripMenuItem)

        If oSender IsNot Nothing Then
            vValue = oSender.Tag
        End If

        ' Stops unless the Tag passes IsNumber, so CInt below only receives values that check
        ' accepts.
        If IsNumber(vValue) = False Then Return

        Select Case CInt(vValue)
            Case frmSearchIdenticalOrte_CMNU_CopyValue
                ' Clipboard.SetText throws on an empty string, so the copy only runs when the grid
                ' has a remembered context-menu value.
                If Me.GridGroupingControl.LastContextMenuValue <> "" Then Clipboard.SetText(Me.GridGroupingControl.LastContextMenuValue)
            Case frmSearchIdenticalOrte_CMNU_CopyGUID_Ort
                Call CopyGUID_Ort()
            Case frmSearchIdenticalOrte_CMNU_Aktion_None
                Call SetAktion("", True)
            Case frmSearchIdenticalOrte_CMNU_Aktion_Move
                Call SetAktion("Verschieben", True)
            Case Else
        End Select
    End Sub
#End Region

#Region "CopyGUID_Ort"

    ''' <summary>
    ''' Joins the "GUID_Ort_Parent" values of the selected records, each passed through FormatGUID,
    ''' into one comma-separated string, so two selections give "first,second"; with no selection it
    ''' returns and leaves the clipboard untouched.
    ''' </summary>
    Private Sub CopyGUID_Ort()
        Dim tmp As New System.Text.StringBuilder

        If Me.GridGroupingControl.Table.SelectedRecords.Count = 0 Then Return

        For Each s As String In Me.GridGroupingControl.SelectedValuesList("GUID_Ort_Parent")
            ' The comma goes in only before the second and later values, so the result has no
            ' leading or trailing separator.
            If tmp.Length > 0 Then Call tmp.Append(",")

            ' NZ turns a null value into "" before formatting, and FormatGUID also receives the
            ' database connection.
            Call tmp.Append(BaseClasses.clsGlobalFunctions.FormatGUID(BaseClasses.clsGlobalFunctions.NZ(s, ""), Application.Database.OLEDBConnection))
        Next

        Clipboard.SetText(tmp.ToString)
    End Sub
#End Region


    ''' <summary>
    ''' Writes NewAktion into the UseItem field, found through Column_DataBaseFieldName, of either
    ''' the selected records or all records; the OK handler treats an empty value as "skip this
    ''' row".
    ''' </summary>
    Private Sub SetAktion(ByVal NewAktion As String, ByVal SelectedItems As Boolean)

        If SelectedItems = True Then

            For Each item As Syncfusion.Grouping.SelectedRecord In Me.GridGroupingControl.Table.SelectedRecords
                Call item.Record.SetValue(Me.GridGroupingControl.Column_DataBaseFieldName("UseItem"), NewAktion)
            Next
        Else
            For Each item As Syncfusion.Grouping.Record In Me.GridGroupingControl.Table.Records
                Call item.SetValue(Me.GridGroupingControl.Column_DataBaseFieldName("UseItem"), NewAktion)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Attaches an image list to each of the two name columns, building one only when the column
    ''' has none yet, so repeated SetResult calls reuse the existing lists.
    ''' </summary>
    Private Sub SetImageLists()
        Dim oImageList As ImageList

        ' The order of Images.Add sets the indices that QueryCellStyleInfo uses: 0 Folder_Yellow,
        ' 1 Shape_Line, 2 Shape_Polygon, 3 Shape_Point, 4 Shape_Unknown.
        If Me.GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then
            oImageList = New ImageList
            With oImageList
                .ColorDepth = ColorDepth.Depth32Bit
                ' ImageList scales every image to ImageSize, so all added icons are drawn at 19 by
                ' 16 pixels.
                .ImageSize = New Size(19, 16)
                .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Yellow_NW_19))
                .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Linie_NW_19))
                .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Polygon_NW_19))
                .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Punkt_NW_19))
                .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Unbekannt_NW_19))
                .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Green_NW_19))
                .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Gray_NW_19))
                .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Linie_Gray_NW_19))
                .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Polygon_Gray_NW_19))
                .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Punkt_Gray_NW_19))
                .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Unbekannt_Gray_NW_19))

                .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Orte_Out_NW_19))
                .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Certificate_19))
            End With
            ' Setting the list on AnyRecordFieldCell makes it shared by every record cell in the
            ' column, and ImageIndex values set in QueryCellStyleInfo point into it.
            Me.GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung").Appearance.AnyRecordFieldCell.ImageList = oImageList
        End If

        ' The parent column gets its own list in the same order, because its cells use the same
        ' index mapping.
        If Me.GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung_Parent").Appearance.AnyRecordFieldCell.ImageList Is Nothing Then
            oImageList = New ImageList
            With oImageList
                .ColorDepth = ColorDepth.Depth32Bit
                .ImageSize = New Size(19, 16)
                .Images.Add("Folder_Yellow", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Yellow_NW_19))
                .Images.Add("Shape_Line", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Linie_NW_19))
                .Images.Add("Shape_Polygon", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Polygon_NW_19))
                .Images.Add("Shape_Point", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Punkt_NW_19))
                .Images.Add("Shape_Unknown", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Unbekannt_NW_19))
                .Images.Add("Folder_Green", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Green_NW_19))
                .Images.Add("Folder_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Folder_Gray_NW_19))
                .Images.Add("Shape_Line_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Linie_Gray_NW_19))
                .Images.Add("Shape_Polygon_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Polygon_Gray_NW_19))
                .Images.Add("Shape_Point_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Punkt_Gray_NW_19))
                .Images.Add("Shape_Unknown_Gray", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Ortsart_Unbekannt_Gray_NW_19))

                .Images.Add("Data_Out", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Orte_Out_NW_19))
                .Images.Add("Certificate", Application.NetObjects.RessourcenFiles.GetImage(eIcons19.Certificate_19))
            End With
            Me.GridGroupingControl.TableDescriptor.Columns("Ortsbezeichnung_Parent").Appearance.AnyRecordFieldCell.ImageList = oImageList
        End If
    End Sub

    ''' <summary>
    ''' Applies the user's current view options to the grid; it runs on every SetResult, so changes
    ''' made after Init are picked up. The filter bar is configured but hidden, and the header menu
    ''' enabled in Init can turn it on.
    ''' </summary>
    Private Sub SetGridOptions()
        With Me.GridGroupingControl
            .FilterBarModus = GridGroupingEx.eFilterBarModus.Simple
            .IsShowFilterBar = False
            .IsUseAlternatingRowColor = Application.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = Application.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = Application.Optionen.ViewSettings.ListItemSize
            .ListItemFont = Application.Optionen.ViewSettings.ListItemFont
        End With
    End Sub

    ''' <summary>
    ''' Builds a fresh DataTable from oResult on every call and binds it to the grid; an empty list
    ''' gives an empty grid, and OK then stores nothing.
    ''' </summary>
    Public Sub SetResult(ByVal oResult As List(Of Gebiete_Tree.udtSpatialParentItem))
        Dim oTable As New DataTable
        Dim oRow As DataRow

        'Tabellenschema erzeugen
        Call oTable.Columns.Add(New DataColumn("UseItem", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("GUID_Ort", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("GUID_Parent", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("Ortsbezeichnung_Parent", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("Pfad_Parent", Type.GetType("System.String")))
        Call oTable.Columns.Add(New DataColumn("Status", Type.GetType("System.String")))
        ' Geometry types are stored as Int32 and compared as strings in QueryCellStyleInfo, so a
        ' value of 3 is matched as "3".
        Call oTable.Columns.Add(New DataColumn("Geometrietyp", Type.GetType("System.Int32")))
        Call oTable.Columns.Add(New DataColumn("Geometrietyp_Parent", Type.GetType("System.Int32")))
        Call oTable.Columns.Add(New DataColumn("Flag_Group_Parent", Type.GetType("System.Boolean")))

        'Daten eintragen
        For Each item In oResult
            oRow = oTable.NewRow
            With oRow
                ' Every row starts with the move action, so pressing OK without changes moves all
                ' listed places.
                .Item("UseItem") = "Verschieben"
                .Item("GUID_Ort") = item.GUID_Ort
                .Item("GUID_Parent") = item.GUID_Parent
                .Item("Ortsbezeichnung") = item.Ortsbezeichnung
                .Item("Ortsbezeichnung_Parent") = item.Ortsbezeichnung_Parent
                .Item("Pfad_Parent") = item.Pfad_Parent
                .Item("Status") = item.Status
                .Item("Geometrietyp") = item.Geometrietyp
                .Item("Geometrietyp_Parent") = item.Geometrietyp_Parent
                .Item("Flag_Group_Parent") = item.Flag_Group_Parent
            End With
            Call oTable.Rows.Add(oRow)
        Next

        'Gridanzeigen
        Call SetGridOptions()
        ' Excluded columns are hidden but stay in the data source, so the OK handler and the cell
        ' styling can still read the GUIDs, geometry types and group flag from each record.
        With Me.GridGroupingControl
            .IsReadOnly = True
            ' BeginUpdate is paired with EndUpdate after SetImageLists, so the grid repaints once,
            ' with the icons already attached.
            Call .BeginUpdate()
            Call .ExcludeColumns.Add("GUID_Ort")
            Call .ExcludeColumns.Add("GUID_Parent")
            Call .ExcludeColumns.Add("Geometrietyp")
            Call .ExcludeColumns.Add("Geometrietyp_Parent")
            Call .ExcludeColumns.Add("Flag_Group_Parent")
            Call .ColumnCaptions_Set("UseItem", "Aktion")
            Call .ColumnCaptions_Set("Ortsbezeichnung", "Ortsbezeichnung")
            Call .ColumnCaptions_Set("Ortsbezeichnung_Parent", "Zielordner")
            Call .ColumnCaptions_Set("Pfad_Parent", "Pfad Zielordner")
            Call .SetDataSource(oTable, False, True)
        End With
        ' Runs after SetDataSource because it looks up the "Ortsbezeichnung" and
        ' "Ortsbezeichnung_Parent" columns in the TableDescriptor of the bound table.
        Call SetImageLists()

        Call Me.GridGroupingControl.EndUpdate(True)
        Call Me.GridGroupingControl.Refresh()
    End Sub

#Region "Actions"
    ''' <summary>
    ''' Closes with Cancel and stores nothing.
    ''' </summary>
    Private Sub FormFooterStyle_CancelButtonClick() Handles FormFooterStyle.CancelButtonClick
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Hides the dialog, counts the rows that have an action to size the progress bar, then walks
    ''' all records again and stores a new parent for each usable row.
    ''' </summary>
    Private Sub FormFooterStyle_OKButtonClick() Handles FormFooterStyle.OKButtonClick
        Dim oOrt As clsOrt
        Dim oProgressbar As frmProgress = Nothing
        Dim iCounter As Integer = 0

        Call Me.Hide()

        For Each oRow As GridRecord In Me.GridGroupingControl.Table.Records
            'Wenn Aktion=leer, dann dieses Item überspringen, da keine Aktion definiert
            If BaseClasses.clsGlobalFunctions.NZ(oRow.GetData("UseItem"), "").ToString.Trim = "" Then
                Continue For
            Else
                ' Rows later skipped for an invalid GUID or a failed CanEdit are counted here but
                ' never stepped, so the bar can stop below MaxValue.
                iCounter += 1
            End If
        Next

        oProgressbar = New frmProgress(False) With {.MinValue = 0, .MaxValue = iCounter, .Value = 0, .Increment = 1, .InfoText = "Neue Elternorte werden gespeichert... Bitte warten...", .AllowCancel = True}
        ' The progress window is shown owned by the application's main window, since this dialog
        ' is already hidden.
        Call oProgressbar.Show(_App.System.MainWindow)
        For Each oRow As GridRecord In Me.GridGroupingControl.Table.Records
            'Wenn abbrechen gedrückt wurde, dann Nachfragen, ob über alle verschoben werden soll
            If oProgressbar.IsCancelClicked = True Then
                If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Call oProgressbar?.CloseProgress()
                    Exit For

                Else
                    oProgressbar.IsCancelClicked = False
                End If
            End If

            'Wenn Aktion=leer, dann dieses Item überspringen, da keine Aktion definiert
            If BaseClasses.clsGlobalFunctions.NZ(oRow.GetData("UseItem"), "").ToString.Trim = "" Then
                Continue For
            End If

            'Prüfen ob GUID_Ort/GUID_Parent vorhanden, wenn nicht, dann überspringen
            If IsGUID(oRow.GetData("GUID_Ort")) = False Then
                Continue For
            End If

            If IsGUID(oRow.GetData("GUID_Parent")) = False Then
                Continue For
            End If

            'Neuen Parent verschieben
            oOrt = New clsOrt(Application, oRow.GetData("GUID_Ort").ToString, False)

            'Objektdaten müssen geprüft werden
            If oOrt.CanEdit("") = False Then Continue For

            ' Only the parent GUID is changed on the loaded place before Store writes it back.
            oOrt.GUID_Parent = oRow.GetData("GUID_Parent").ToString
            Call oOrt.Store()

            'ProgressState weiterdrehen
            Call oProgressbar.PerformStep()
            ' DoEvents lets the progress window repaint and register a click on its cancel button
            ' while this loop runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()
        Next
        Call oProgressbar?.CloseProgress()
        oProgressbar?.Dispose()
        oProgressbar = Nothing

        ' OK is returned even when the user stopped the run early.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the icon and wrapping for record cells in the two name columns each time the grid
    ''' queries a cell's style; all other cells keep their defaults.
    ''' </summary>
    Private Sub GridGroupingControl_QueryCellStyleInfo(ByVal sender As Object, ByVal e As Syncfusion.Windows.Forms.Grid.Grouping.GridTableCellStyleInfoEventArgs) Handles GridGroupingControl.QueryCellStyleInfo
        Dim Locked As Boolean = True
        Dim oRecord As GridRecord
        Dim vImageIndex As Integer = -1

        oRecord = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)

        ' Header and other non-record cells have no parent record and are left alone.
        If oRecord Is Nothing Then Return
        If e.TableCellIdentity.Column Is Nothing Then Return

        Select Case e.TableCellIdentity.TableCellType
            Case GridTableCellType.RecordFieldCell, GridTableCellType.AlternateRecordFieldCell
            Case Else
                Return
        End Select

        e.Style.ReadOnly = False
        ' Column names are compared trimmed and lower-cased, so the match does not depend on their
        ' casing.
        Select Case e.TableCellIdentity.Column.Name.Trim.ToLower
            Case "Ortsbezeichnung".ToLower
                ' Maps the place's geometry type to an index in the column's image list, e.g. "5"
                ' gives 2 (Shape_Polygon), "1" gives 3 (Shape_Point), and any value not listed
                ' gives 0 (Folder_Yellow).
                Select Case oRecord(Me.GridGroupingControl.Column_DataBaseFieldName("Geometrietyp")).ToString
                    Case "0"
                        vImageIndex = 4

                    Case "1"
                        vImageIndex = 3

                    Case "3"
                        vImageIndex = 1

                    Case "5"
                        vImageIndex = 2

                    Case Else
                        vImageIndex = 0
                End Select
                e.Style.ImageIndex = vImageIndex
                e.Style.WrapText = False

            Case "Ortsbezeichnung_Parent".ToLower
                ' Locked is always True here, so a parent whose Flag_Group_Parent is True always
                ' shows index 0 (Folder_Yellow), while any other parent is mapped by its geometry
                ' type in the same way as the place column.
                If CBool(oRecord(Me.GridGroupingControl.Column_DataBaseFieldName("Flag_Group_Parent"))) <> Locked Then
                    Select Case oRecord(Me.GridGroupingControl.Column_DataBaseFieldName("Geometrietyp_Parent")).ToString
                        Case "0"
                            vImageIndex = 4

                        Case "1"
                            vImageIndex = 3

                        Case "3"
                            vImageIndex = 1

                        Case "5"
                            vImageIndex = 2

                        Case Else
                            vImageIndex = 0
                    End Select
                Else
                    vImageIndex = 0
                End If
                e.Style.ImageIndex = vImageIndex
                e.Style.WrapText = False

            Case Else

        End Select
    End Sub

#End Region
End Class
