' Hosts a read-only grid listing the rows of the reference table chosen in a clsReferenzEditor,
' with a filter bar in front of it and a context menu for editing. SetList asks the editor to load
' a table, and RefreshGrid then binds the grid to the filter bar's binding source. Edits, flag
' switches, log entries, coordinate rounding and the publishing or discarding of local changes all
' go back through the editor or its database, then reset the editor's data table and refresh the
' grid with the filter kept. Application and ReferenzEditor must both be set before the menu is
' built, and rows whose Flag_Sync is 0 are drawn in red.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports System.Linq
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms

Public Class ctlReferenzEditList

    ''' <summary>
    ''' Registry section name under which the column lists are stored. The key inside it is extended
    ''' per table by GetRegistryKey.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlReferenzEditList"
    Private _App As clsApplication = Nothing
    Private _RefEditor As clsReferenzEditor = Nothing
    Private _DataTable As DataTable = Nothing
    ''' <summary>
    ''' Holds the last log table fetched by ShowListLogs, so it can be disposed before the next
    ''' fetch replaces it.
    ''' </summary>
    Private _Logs As DataTable = Nothing
    Private WithEvents _ColSelection As UserControls.frmColumnSelection
    Private WithEvents _ContextMenu As New ContextMenuStrip
    ''' <summary>
    ''' Cached edit dialog. It is created lazily by the frmEditReferenzListItem property and thrown
    ''' away by InitControl and ResetOptionen, so it is rebuilt with the current application and
    ''' editor.
    ''' </summary>
    Private WithEvents _frmEditReferenzListItem As Forms.Referenz.frmEditReferenzListItem
    Public Event ListChanged()
    Public Event ShowLogs(ByRef Logs As DataTable, Heading As String, NoDataText As String)
    Public Event RefreshButtons()

#Region "Kontextmenü"
    ''' <summary>
    ''' Each menu constant is used twice: its string form is the item's name, which the Opening
    ''' handler uses to look the item up, and its value is the item's tag, which Menu_Clicked reads
    ''' back. Names and tags must therefore stay unique.
    ''' </summary>
    Private Const cCMenu_Add_Item As Integer = 100001
    Private Const cCMenu_Edit_Item As Integer = 100002
    Private Const cCMenu_Edit_Cancel As Integer = 100003
    Private Const cCMenu_Edit_Commit As Integer = 100004
    Private Const cCMenu_Seperator_Kategorie As Integer = 100005
    Private Const cCMenu_Seperator_CopyValue As Integer = 100006
    Private Const cCMenu_CopyValue As Integer = 100007
    Private Const cCMenu_Edit_Logs_Add As Integer = 100008
    Private Const cCMenu_Edit_Logs_Show As Integer = 100009
    Private Const cCMenu_Seperator_Edit_Logs As Integer = 100010
    Private Const cCMenu_Edit_GeoItems_Simplify As Integer = 100011
    Private Const cCMenu_Edit_Kategorie As Integer = 100100
    Private Const cCMenu_Edit_Modul As Integer = 100200

    ''' <summary>
    ''' Bases for the on/off leaves of the category and module submenus. Entry i gets base plus i,
    ''' so module 12 "ausschalten" is 500012 and category 3 "einschalten" is 200003. These ranges
    ''' must not overlap for i up to 15.
    ''' </summary>
    Private Const cCMenu_Edit_Kategorie_On As Integer = 200000
    Private Const cCMenu_Edit_Kategorie_Off As Integer = 300000
    Private Const cCMenu_Edit_Modul_On As Integer = 400000
    Private Const cCMenu_Edit_Modul_Off As Integer = 500000
#End Region

#Region "Eigenschaften"
    <Browsable(False)>
    Private ReadOnly Property frmEditReferenzListItem As Forms.Referenz.frmEditReferenzListItem
        Get
            ' Created on first use and handed the current editor. AddItem and EditSelectedItem
            ' touch this property before they read the backing field, so the field is filled by
            ' the time ShowDialog is called.
            If _frmEditReferenzListItem Is Nothing Then
                _frmEditReferenzListItem = New Referenz.frmEditReferenzListItem(Me.Application)
                _frmEditReferenzListItem.ReferenzEditor = Me.ReferenzEditor
            End If
            Return _frmEditReferenzListItem
        End Get
    End Property

    <Browsable(False)>
    Private ReadOnly Property RegistryType As String
        Get
            ' The key depends on the list's scope. With table value 12 and List_ID_UF 5 the result
            ' is "12_5". With no UF key but biotope key 9 it is "12_9". With neither it is just
            ' "12". A UF key wins over a biotope key.
            If Me.ReferenzEditor.List_ID_UF > 0 Then
                Return CInt(Me.ReferenzEditor.List_Table.Table).ToString & "_" & Me.ReferenzEditor.List_ID_UF.ToString
            ElseIf Me.ReferenzEditor.List_ID_Biotop > 0 Then
                Return CInt(Me.ReferenzEditor.List_Table.Table).ToString & "_" & Me.ReferenzEditor.List_ID_Biotop.ToString
            Else
                Return CInt(Me.ReferenzEditor.List_Table.Table).ToString
            End If
        End Get
    End Property

    <Browsable(False)>
    Public Property ReferenzEditor As clsReferenzEditor
        Set(value As clsReferenzEditor)
            ' Assigning Nothing is ignored and the previous editor stays in place.
            If value Is Nothing Then Exit Property
            _RefEditor = value
            ' The menu is rebuilt only once the application has also been set, so the two setters
            ' may be called in either order.
            Me.InitControl()
        End Set
        Get
            Return _RefEditor
        End Get
    End Property

    <Browsable(False)>
    Public Property Application As clsApplication
        Set(value As clsApplication)
            ' This runs before the null check, so the Syncfusion warning flag is switched off even
            ' when Nothing is assigned.
            Syncfusion.Grouping.FieldDescriptorCollection.AllowAddRangeChangedWarning = False
            If value Is Nothing Then Exit Property
            _App = value
            Me.InitControl()
        End Set
        Get
            Return _App
        End Get
    End Property

#End Region

    Public Sub ShowListLogs()
        ' The previous log table is disposed before the new one is fetched. Subscribers to
        ' ShowLogs therefore must not keep the old reference past the next call.
        If _Logs IsNot Nothing Then
            _Logs?.Dispose()
            _Logs = Nothing
        End If
        ' The two trailing zeros are passed unchanged to Server_GetLogData, next to the current
        ' table, key field and UF/biotope scope.
        _Logs = ReferenzEditor.Server_GetLogData(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_Table.KeyFieldName, ReferenzEditor.List_ID_UF, ReferenzEditor.List_ID_Biotop, 0, 0)
        RaiseEvent ShowLogs(_Logs, "Änderungsprotokoll für " & ReferenzEditor.List_Table.TableName, "Für diese Tabelle sind noch keine Änderungen vorhanden.")
    End Sub

#Region "Initialisieren"

    Private Sub InitControl()
        ' Both dependencies are needed, because the menu takes its icons from the application and
        ' the edit dialog needs the editor.
        If _App Is Nothing Then Exit Sub
        If _RefEditor Is Nothing Then Exit Sub
        Me.ContextMenu_Init()
        ' The cached dialog may still hold a previous editor, so it is discarded here and rebuilt
        ' on next use.
        _frmEditReferenzListItem?.Dispose()
        _frmEditReferenzListItem = Nothing
    End Sub

    Private Sub ContextMenu_Init()

        Dim Menu As New clsControls
        Dim MainItem As ToolStripMenuItem
        Dim SubItem As ToolStripMenuItem
        Dim Title As String = ""

        With _ContextMenu
            ' Clearing first keeps repeated initialisation from adding a second set of items.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With


        With Menu
            .AddToolStripMenuItem(_ContextMenu, cCMenu_CopyValue.ToString, "Kopieren", cCMenu_CopyValue, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iCopy), "Kopieren", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
            .AddToolStripSeparator(_ContextMenu, cCMenu_Seperator_CopyValue.ToString)

            .AddToolStripMenuItem(_ContextMenu, cCMenu_Add_Item.ToString, "Neuen Eintrag hinzufügen", cCMenu_Add_Item, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iAdd), "Neuen Eintrag hinzufügen...", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Item.ToString, "Eintrag bearbeiten", cCMenu_Edit_Item, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iEdit), "Eintrag bearbeiten...", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_GeoItems_Simplify.ToString, "Elemente vereinfachen", cCMenu_Edit_GeoItems_Simplify, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iEdit), "Reduziert die Länge der Stützpunkte auf 5 Nachkommastellen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            .AddToolStripSeparator(_ContextMenu, "")
            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Logs_Add.ToString, "Änderungsprotokolleintrag hinzufügen", cCMenu_Edit_Logs_Add, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iGroupMark), "Änderungslog hinzufügen", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Logs_Show.ToString, "Änderungsprotokoll anzeigen", cCMenu_Edit_Logs_Show, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iList), "Änderungslogs anzeigen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)

            ' Separators built with a numeric tag can be found by name later. The Opening handler
            ' toggles this one and the category separator, while the untagged separator above
            ' always stays visible.
            .AddToolStripSeparator(_ContextMenu, cCMenu_Seperator_Edit_Logs.ToString, cCMenu_Seperator_Edit_Logs)
            ' The parent item gets no click handler; only its on/off leaves act. The submenu
            ' titles come from the descriptions of eKategorie values 1 to 7.
            MainItem = .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Kategorie.ToString, "Kategoriezuordnung", cCMenu_Edit_Kategorie, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iAdd), "Kategoriezuordnung", ToolStripItemDisplayStyle.Text, Nothing)
            For i As Integer = 1 To 7
                Title = clsEnums.GetEnumDescription(CType(i, clsEnums.eKategorie))
                ' Each category gets a submenu item tagged cCMenu_Edit_Kategorie plus i, and under
                ' it an on and an off leaf whose tags encode the same i.
                SubItem = Menu.AddToolStripMenuItem(MainItem, (cCMenu_Edit_Kategorie + i).ToString, Title, (cCMenu_Edit_Kategorie + i), Nothing, Title, ToolStripItemDisplayStyle.Text, Nothing)
                Menu.AddToolStripMenuItem(SubItem, (cCMenu_Edit_Kategorie_On + i).ToString, "einschalten", (cCMenu_Edit_Kategorie_On + i), _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iCheck), "einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
                Menu.AddToolStripMenuItem(SubItem, (cCMenu_Edit_Kategorie_Off + i).ToString, "ausschalten", (cCMenu_Edit_Kategorie_Off + i), _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iRemove), "ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
            Next
            ' Unlike the category parent, this parent and its per-module submenu items are wired
            ' to Menu_Clicked. Their tags match no case there, so clicking them only raises
            ' RefreshButtons.
            MainItem = .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Modul.ToString, "Modulzuordnung", cCMenu_Edit_Modul, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iEdit), "Modulzuordnung", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            ' Submenus are built for eAddInType values 1 to 15. Menu_Clicked decodes the same
            ' range back into field names Modul_1 to Modul_15.
            For i As Integer = 1 To 15
                Title = clsEnums.GetEnumDescription(CType(i, clsEnums.eAddInType))
                SubItem = Menu.AddToolStripMenuItem(MainItem, (cCMenu_Edit_Modul + i).ToString, Title, (cCMenu_Edit_Modul + i), Nothing, Title, ToolStripItemDisplayStyle.Text, Nothing)
                Menu.AddToolStripMenuItem(SubItem, (cCMenu_Edit_Modul_On + i).ToString, "einschalten", (cCMenu_Edit_Modul_On + i), _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iCheck), "einschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
                Menu.AddToolStripMenuItem(SubItem, (cCMenu_Edit_Modul_Off + i).ToString, "ausschalten", (cCMenu_Edit_Modul_Off + i), _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iRemove), "ausschalten", ToolStripItemDisplayStyle.ImageAndText, AddressOf Me.Menu_Clicked)
            Next
            .AddToolStripSeparator(_ContextMenu, cCMenu_Seperator_Kategorie.ToString, cCMenu_Seperator_Kategorie)
            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Commit.ToString, "Änderungen veröffentlichen", cCMenu_Edit_Commit, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iAdd), "Ausgewählte Änderungen zum Server übertragen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
            .AddToolStripMenuItem(_ContextMenu, cCMenu_Edit_Cancel.ToString, "Änderungen zurücksetzen", cCMenu_Edit_Cancel, _App.NetObjects.RessourcenFiles.GetImage(RessourcenFiles.eIcons16.iEdit), "Ausgewählte Änderungen verwerfen", ToolStripItemDisplayStyle.Text, AddressOf Me.Menu_Clicked)
        End With

        ' The menu is attached to the grid, so its Opening handler runs on each right-click in the
        ' grid.
        GridGroupingEx.ContextMenuStrip = _ContextMenu
    End Sub


    Private Sub Menu_Clicked(sender As Object, e As EventArgs)
        Dim Index As Integer = 0
        Dim Menu As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        If Menu IsNot Nothing Then
            ' Items without a numeric tag leave Index at 0 and are ignored.
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Menu.Tag) Then Index = CInt(Menu.Tag)
        End If
        If Index = 0 Then Exit Sub
        Select Case Index
            Case cCMenu_CopyValue
                ' Copies the value of the cell last right-clicked in the grid. If that value is
                ' empty, nothing is put on the clipboard and RefreshButtons is not raised.
                If Me.GridGroupingEx.LastContextMenuValue.Length = 0 Then Exit Sub
                Clipboard.SetText(Me.GridGroupingEx.LastContextMenuValue)
            Case cCMenu_Add_Item
                AddItem()
            Case cCMenu_Edit_Item
                EditSelectedItem()
            Case cCMenu_Edit_Cancel
                EditSelectedCancel()
            Case cCMenu_Edit_Commit
                EditSelectedCommit()
            Case cCMenu_Edit_Logs_Add
                AddSelectedKBSLog()
            Case cCMenu_Edit_Logs_Show
                ShowSelectedKBSLogs()
            Case cCMenu_Edit_GeoItems_Simplify
                SimplifyGeoItems()
            Case Else
                ' Category switches only act when the table has a Flag_1 column. For example, tag
                ' 200003 becomes field Flag_3 set to true. When Flag_1 is absent the loop finds
                ' nothing and execution falls through to RefreshButtons.
                For i As Integer = 1 To 7
                    If Index = cCMenu_Edit_Kategorie_On + i Then
                        If Me.ReferenzEditor.List_Table.Fields.Contains("Flag_1") Then
                            EditSelectedFlagField("Flag_" & i, True)
                            Exit Sub
                        End If
                    End If
                    If Index = cCMenu_Edit_Kategorie_Off + i Then
                        If Me.ReferenzEditor.List_Table.Fields.Contains("Flag_1") Then
                            EditSelectedFlagField("Flag_" & i, False)
                            Exit Sub
                        End If
                    End If
                Next
                ' Module tags map straight to Modul_i with no column check. For example, 500012
                ' sets Modul_12 to false. The Exit Sub skips the RefreshButtons below, but
                ' EditSelectedFlagField raises it itself.
                For i As Integer = 1 To 15
                    If Index = cCMenu_Edit_Modul_On + i Then
                        EditSelectedFlagField("Modul_" & i, True)
                        Exit Sub
                    End If
                    If Index = cCMenu_Edit_Modul_Off + i Then
                        EditSelectedFlagField("Modul_" & i, False)
                        Exit Sub
                    End If
                Next
        End Select
        RaiseEvent RefreshButtons()
    End Sub

#End Region

    ''' <summary>
    ''' Combines a setting name with RegistryType. "Columns" with RegistryType "12_5" becomes
    ''' "Columns_12_5", so each table and scope keeps its own column list.
    ''' </summary>
    Private Function GetRegistryKey(ByVal KeyName As String) As String
        GetRegistryKey = KeyName & "_" & RegistryType
    End Function

    Public Function SetList(ByVal Table As eTables, Optional ByVal ID_UF As Integer = 0, Optional ByVal ID_Biotop As Integer = 0) As Boolean
        ' When the editor refuses the new list, the grid and listeners are left untouched and
        ' False is returned.
        If Me.ReferenzEditor.Do_SetList(Table, ID_UF, ID_Biotop) = False Then Return False
        RefreshGrid()
        RaiseEvent ListChanged()
        Return True
    End Function

    Public Sub ResetOptionen()
        ' Forces the edit dialog to be recreated on next use.
        Me._frmEditReferenzListItem?.Dispose()
        Me._frmEditReferenzListItem = Nothing
    End Sub

    Public Sub AddSelectedKBSLog()

        Dim Data As System.Text.StringBuilder = New StringBuilder()
        Dim Value As String = ""
        Dim LogID As Integer = 0
        Dim KBSLogID As Integer = 0
        Dim KBS_ID As Integer = 0

        ' Only the key value reported for the selection is used, and it must be a positive number.
        Value = Me.GridGroupingEx.SelectedValues(ReferenzEditor.List_Table.KeyFieldName)
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
        KBS_ID = CInt(Value)
        If KBS_ID < 1 Then Exit Sub

        Dim frmInput As New NORNERIO.Standard.Components.Forms.frmInputExt
        With frmInput
            .Caption = Application.Version.AppTitle
            .IsShowHeader = True
            .HeaderText = "Änderungsprotokolleintrag hinzufügen"
            .Value = ""
            .IsMultiLine = True
            .Height = 250
            .Width = 550
        End With
        If frmInput.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        Value = frmInput.Value.Trim
        If Value = "" Then Exit Sub

        Select Case ReferenzEditor.List_Table.Table
            Case eTables.tblFFHKBSLRT
                ' New log rows get negative keys, counting down from the lowest existing key. If
                ' the minimum is -4 the new key is -5. If the minimum is 7 it becomes 6 and is
                ' clamped to -1. An empty table gives NZ 0, then -1. Keys can therefore never be 0
                ' or positive here.
                LogID = Standard.Components.clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLRTLog) FROM tblFFHKBSLRTLog"), 0)
                LogID -= 1
                If LogID > -1 Then LogID = -1
                ' The row is written with Flag_Sync 0, the state that the grid colours red and
                ' that commit and discard look for. The text goes through FormatValue and the
                ' timestamp through FormatDate for the current connection.
                Data.Append("INSERT INTO tblFFHKBSLRTLog (ID_KBSLRTLog, ID_KBSLRT,")
                Data.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                Data.Append(LogID & "," & KBS_ID & ",")
                Data.Append(Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True) & "," & Standard.Components.clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")
            ' This branch works like the LRT branch but targets tblFFHKBSLog and its own key
            ' counter. Only these two tables get an INSERT statement.
            Case eTables.tblFFHKBS
                KBSLogID = Standard.Components.clsGlobalFunctions.NZ(ReferenzEditor.DataBase_ExecuteScalar("SELECT MIN(ID_KBSLog) FROM tblFFHKBSLog"), 0)
                KBSLogID -= 1
                If KBSLogID > -1 Then KBSLogID = -1
                Data.Append("INSERT INTO tblFFHKBSLog (ID_KBSLog, ID_KBS,")
                Data.Append("LogText,Datum,ID_Version,Flag_Sync,Flag_Deleted,Flag_DownloadQuery) VALUES (")
                Data.Append(KBSLogID & "," & KBS_ID & ",")
                Data.Append(Standard.Components.clsGlobalFunctions.FormatValue(Value, True, True) & "," & Standard.Components.clsGlobalFunctions.FormatDate(Now, ReferenzEditor.DataBase.Connection) & ",NULL,0,0,0)")
        End Select

        ReferenzEditor.DataBase_Execute(Data.ToString)

    End Sub

    Public Sub SimplifyGeoItems()

        ' Works on every selected key value, not only the focused row. Each key is used unquoted
        ' as an ID_GeographicItem in the SQL below.
        Dim GeoItems As List(Of String) = Me.GridGroupingEx.SelectedValuesList(Me.ReferenzEditor.List_Table.KeyFieldName)
        Dim WKT As String
        Dim Item As String
        Dim geo As NetTopologySuite.Geometries.Geometry
        Dim coo As NetTopologySuite.Geometries.Coordinate
        Dim Progress As Standard.Components.Forms.frmProgress
        Dim myCount As Integer = 0
        Dim Data As New Text.StringBuilder

        Progress = New Standard.Components.Forms.frmProgress(False)
        With Progress
            .MinValue = 0
            .MaxValue = 100
            .Value = 0
            .AllowCancel = True
            .InfoText = "Stützpunkte werden vereinfacht... Bitte warten..."
            .Increment = 1
            ' The progress form is shown modeless over the main window, so DoEvents is needed
            ' below to keep it painted.
            .Show(Me.Application.System.MainWindow)
        End With

        For Each r In GeoItems

            ' Items with an empty WKT or an empty name are skipped without any message.
            WKT = CStr(Standard.Components.clsGlobalFunctions.NZ(Me.ReferenzEditor.DataBase_ExecuteScalar("SELECT WKT AS WKT FROM tblGeographicItems WHERE ID_GeographicItem=" & r), ""))
            If WKT.Trim = "" Then Continue For
            Item = CStr(Standard.Components.clsGlobalFunctions.NZ(Me.ReferenzEditor.DataBase_ExecuteScalar("SELECT GeographicItem AS GeographicItem FROM tblGeographicItems WHERE ID_GeographicItem=" & r), ""))
            If Item.Trim = "" Then Continue For
            geo = Me.Application.NetObjects.GISFunctions.WKTToGeometry(WKT)
            With Progress
                .Value = 0
                ' The progress bar restarts for each item and counts its coordinates.
                .MaxValue = geo.Coordinates.Count
                .FooterText = "Verarbeite: " & Item
                .IsShowFooterText = True
                System.Windows.Forms.Application.DoEvents()
            End With
            For i As Integer = 0 To geo.Coordinates.Count - 1
                Progress.PerformStep()
                coo = geo.Coordinates(i)
                ' X and Y are rounded to six decimal places. For example, 13.4056789123 becomes
                ' 13.405679.
                coo.X = Math.Round(coo.X, 6)
                coo.Y = Math.Round(coo.Y, 6)
                geo.Coordinates(i) = coo
                myCount += 1
                ' The counter runs over all items and is never reset, so once more than 100
                ' coordinates have been handled, DoEvents runs on every further coordinate.
                If myCount > 100 Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                ' Confirming the cancel only leaves the coordinate loop of the current item. The
                ' partly rounded geometry is still validated and saved, and the outer loop goes on
                ' with the next selected item. Answering No clears the flag and continues.
                If Progress.IsCancelClicked Then
                    If MessageBox.Show("Möchten Sie die Verarbeitung wirklich abbrechen?", Me.Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then Exit For
                    Progress.IsCancelClicked = False
                End If
            Next
            ' The rounded geometry is turned back into WKT and parsed again. Text that fails to
            ' parse, or that gives an invalid geometry, is not written back.
            WKT = geo.ToText
            geo = Nothing
            Try
                geo = Me.Application.NetObjects.GISFunctions.WKTToGeometry(WKT)
                If geo.IsValid = False Then geo = Nothing
            Catch ex As Exception
                geo = Nothing
            End Try
            If geo Is Nothing Then Continue For

            ''Aktualisieren
            Data.Clear()
            Data.Append("UPDATE tblGeographicItems ")
            ' Resetting Flag_Sync to 0 marks the row as a local change, so it turns red and
            ' becomes eligible for publishing or discarding.
            Data.Append("SET WKT=" & Standard.Components.clsGlobalFunctions.FormatValue(WKT, True, True) & ", Flag_Sync=0 ")
            Data.Append("WHERE ID_GeographicItem=" & r)

            Me.ReferenzEditor.DataBase_Execute(Data.ToString)

        Next

        If Not Progress Is Nothing Then Progress.CloseProgress()
        If Not Progress Is Nothing Then Progress.Dispose()
        Progress = Nothing

    End Sub

    Public Sub ShowSelectedKBSLogs()

        Dim Value As String = ""
        Dim KBS_ID As Integer = 0
        Dim DS As DataSet = Nothing

        Value = Me.GridGroupingEx.SelectedValues(ReferenzEditor.List_Table.KeyFieldName)
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then Exit Sub
        KBS_ID = CInt(Value)
        If KBS_ID < 1 Then Exit Sub

        Select Case ReferenzEditor.List_Table.Table
            Case eTables.tblFFHKBSLRT
                ' Entries are read newest first for the selected key. For any table other than the
                ' two log-bearing ones, DS stays Nothing and nothing is shown.
                DS = ReferenzEditor.DataBase_GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLRTLog WHERE ID_KBSLRT=" & KBS_ID & " ORDER BY Datum DESC")
            Case eTables.tblFFHKBS
                DS = ReferenzEditor.DataBase_GetDataset("SELECT Datum AS Datum, LogText AS LogText FROM tblFFHKBSLog WHERE ID_KBS=" & KBS_ID & " ORDER BY Datum DESC")
        End Select
        If DS Is Nothing Then Exit Sub

        Dim frmShowTable As New frmShowTable
        ' The log viewer is read-only, and its header context menu is switched off because column
        ' selection and removal only apply to the main list.
        With frmShowTable.GridGroupingEx
            .AppTitle = _App.Version.AppTitle
            .InternContextmenuOnHeaders_ShowColumnSelector = False
            .InternContextmenuOnHeaders_ShowRemoveColumn = False
            .InternContextmenuOnHeaders_Enabled = False
            .MultiSelect = True
            .IsUseAlternatingRowColor = True
            .IsUseGridLines = True
            .IsReadOnly = True
            .FixedColumnWidths_Set("Datum", 100)
            .ColumnCaptions_Set("LogText", "Protokolleintrag")
            .BeginUpdate()
            .SetDataSource(DS.Tables(0), True)
            .EndUpdate(True)
            .Refresh()
            .SetColumnWidthsResizeToFit(500)
        End With
        ' The heading includes the selected row's Kriterium value when one is present; otherwise
        ' it falls back to the plain word.
        Value = Standard.Components.clsGlobalFunctions.NZ(Me.GridGroupingEx.SelectedValues("Kriterium"), "").ToString
        If Value.Trim <> "" Then
            Value = "Änderungsprotokoll: " & Value
        Else
            Value = "Änderungsprotokoll"
        End If

        With frmShowTable
            .Text = _App.Version.AppTitle
            .Heading = Value
            ' The count is worded in the singular only for exactly one row, so no rows reads "0
            ' Elemente".
            If DS.Tables(0).Rows.Count = 1 Then
                .Description = "1 Element"
            Else
                .Description = DS.Tables(0).Rows.Count & " Elemente"
            End If
            .ShowDialog(Me)
        End With

    End Sub

    ''' <summary>
    ''' PreserveFilter is passed to the filter bar so that refreshes after edits keep the user's
    ''' filter text. A fresh SetList call refreshes without it.
    ''' </summary>
    Public Sub RefreshGrid(Optional ByVal PreserveFilter As Boolean = False)
        Try

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor

            ''Grid Optionen festlegen
            SetGridOptions()
            ''Filter-Datenquelle mit Daten beladen
            PrepareFilter(PreserveFilter)

            ''Gefilterte Datenbindung zuweisen
            With Me.GridGroupingEx
                ' Column lists, captions and registry names are handed to the grid so it can
                ' restore the per-table column choice stored under RegistryType.
                .AllColumns = ReferenzEditor.List_AllFieldsList
                .StandardColumns = ReferenzEditor.List_StdFieldsList
                .ColumnCaptions = ReferenzEditor.List_ColumnCaptions
                .AppTitle = _App.Version.AppTitle
                .RegistryName = cRegistryName
                .RegistryType = RegistryType
                .BeginUpdate()
                .SetDataSource(SimpleFilterBar.BindingSource)
                ' The Geometry column is never shown, even when it is part of the column lists.
                .TableDescriptor.VisibleColumns.Remove("Geometry")
                .IsShowFilterBar = True
            End With

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            ' Failures are rethrown with a German message, and the original error is kept as the
            ' inner exception.
            Throw New Exception("Die Liste konnten nicht erfolgreich geladen oder aktualisiert werden.", ex)
        Finally
            ' EndUpdate and cursor resets run on success and failure alike, so the grid is not
            ' left suspended.
            Me.GridGroupingEx.EndUpdate(True)
            Me.GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub

    Public Sub AddItem()
        ' The edit dialog is only opened for lists the editor marks as editable. ID_Value 0 tells
        ' the dialog to create a new row.
        If Me.ReferenzEditor.List_CanEdit = False Then Exit Sub
        With Me.frmEditReferenzListItem
            .SetList(Me.ReferenzEditor.List_Table, Me.ReferenzEditor.List_ID_UF, Me.ReferenzEditor.List_ID_Biotop)
            .ID_Value = 0
        End With
        If _frmEditReferenzListItem.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The editor's cached table is reset before refreshing, so the grid reloads rows
            ' rather than showing stale data.
            Me.ReferenzEditor.List_ResetDataTable()
            Me.RefreshGrid(True)
            RaiseEvent RefreshButtons()
        End If
    End Sub

    Private Sub EditSelectedFlagField(ByVal FieldName As String, ByVal NewValue As Boolean)
        ' Each selected key is loaded into the editor, gets the flag as "1" or "0", and is stored
        ' one row at a time. Keys that are not numbers are skipped, and the list is reloaded once
        ' at the end.
        Dim SelectedValues As List(Of String) = Me.GridGroupingEx.SelectedValuesList(Me.ReferenzEditor.List_Table.KeyFieldName)
        For Each v In SelectedValues
            If Standard.BaseClasses.clsGlobalFunctions.IsNumber(v) = False Then Continue For
            Me.ReferenzEditor.Do_SetItem(CInt(v))
            Me.ReferenzEditor.Item_SetValue(FieldName, IIf(NewValue, "1", "0"))
            Me.ReferenzEditor.Item_Store()
        Next
        Me.ReferenzEditor.List_ResetDataTable()
        Me.RefreshGrid(True)
        RaiseEvent RefreshButtons()
    End Sub


    Private Sub EditSelectedCancel()
        Dim DeletedIDs As New List(Of Integer)
        Dim IDValue As String = ""
        Dim Fehlertext As String = "Das Verwerfen der Änderungen war nicht erfolgreich."
        ' Declining the question exits inside the Try block, so the Finally section still runs and
        ' calls BusyEnd even though BusyStart never ran.
        Try
            If System.Windows.Forms.MessageBox.Show("Möchten Sie die ausgewählten Änderungen wirklich zurücksetzen?", Me._App.Version.AppTitle, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Me._App.BusyStart("ReferenzCancel")
            ' Only selected rows whose Flag_Sync is exactly 0 are collected. A missing Flag_Sync
            ' counts as 1 and is skipped, as is any key that is not a number. The string key is
            ' converted to Integer when it is added.
            For Each RD In Me.GridGroupingEx.Table.SelectedRecords
                If Standard.Components.clsGlobalFunctions.NZ(RD.Record.GetData.Item("Flag_Sync"), 1) <> 0 Then Continue For
                IDValue = Standard.Components.clsGlobalFunctions.NZ(RD.Record.GetData.Item(Me.ReferenzEditor.List_Table.KeyFieldName), "").ToString
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(IDValue) = False Then Continue For
                DeletedIDs.Add(IDValue)
            Next
            ' The editor is called only when at least one local change was selected. The list is
            ' still reloaded and both events are raised either way.
            If DeletedIDs.Count > 0 Then Me.ReferenzEditor.Do_UpdateData(Me.ReferenzEditor.List_Table.TableName, Me.ReferenzEditor.List_Table.KeyFieldName, DeletedIDs)
            Me.ReferenzEditor.List_ResetDataTable()
            Me.RefreshGrid(True)
            RaiseEvent ListChanged()
            RaiseEvent RefreshButtons()
        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception(Fehlertext, ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me._App.BusyEnd("ReferenzCancel")
        End Try
    End Sub

    Private Sub EditSelectedCommit()
        Dim DeletedIDs As New List(Of Integer)
        Dim IDValue As String = ""
        Dim Fehlertext As String = "Die Änderungen konnten nicht erfolgreich veröffentlicht werden."
        Try
            ' Only an explicit No stops the action; any other dialog result goes on to publish.
            If Standard.Components.clsGlobalFunctions.ShowTaskDialog(Me._App.System.MainWindow, "MultiBaseCS", "Änderungen veröffentlichen?", Microsoft.Samples.TaskDialogIcon.Warning, "Möchten Sie die ausgewählten Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No, "", 200, "", Microsoft.Samples.TaskDialogIcon.Information) = Standard.Components.clsGlobalFunctions.AKTaskDialogCommonButtons.No Then Exit Sub
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            Me._App.BusyStart("ReferenzCommit")
            ' Row selection follows the same rule as discarding: selected rows with Flag_Sync 0
            ' and a numeric key. Their keys go to Do_SendData with False as the last argument.
            For Each RD In Me.GridGroupingEx.Table.SelectedRecords
                If Standard.Components.clsGlobalFunctions.NZ(RD.Record.GetData.Item("Flag_Sync"), 1) <> 0 Then Continue For
                IDValue = Standard.Components.clsGlobalFunctions.NZ(RD.Record.GetData.Item(Me.ReferenzEditor.List_Table.KeyFieldName), "").ToString
                If Standard.BaseClasses.clsGlobalFunctions.IsNumber(IDValue) = False Then Continue For
                DeletedIDs.Add(IDValue)
            Next
            If DeletedIDs.Count > 0 Then Me.ReferenzEditor.Do_SendData(Me.ReferenzEditor.List_Table.TableName, Me.ReferenzEditor.List_Table.KeyFieldName, DeletedIDs, False)
            Me.ReferenzEditor.List_ResetDataTable()
            Me.RefreshGrid(True)
            RaiseEvent ListChanged()
            RaiseEvent RefreshButtons()
        Catch ex As Exception
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Throw New Exception(Fehlertext, ex)
        Finally
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Me._App.BusyEnd("ReferenzCommit")
        End Try
    End Sub

    Public Sub EditSelectedItem()
        ' An edit needs a selection, editable rights and a numeric key. The same key lookup as
        ' AddItem is used, but with the real ID instead of 0.
        If Me.GridGroupingEx.Table.SelectedRecords.Count = 0 Then Exit Sub
        If Me.ReferenzEditor.List_CanEdit = False Then Exit Sub
        Dim l_s As String = Me.GridGroupingEx.SelectedValues(Me.ReferenzEditor.List_Table.KeyFieldName)
        If Standard.BaseClasses.clsGlobalFunctions.IsNumber(l_s) = False Then Exit Sub
        If Me.ReferenzEditor.List_CanEdit = False Then Exit Sub
        With Me.frmEditReferenzListItem
            ' Unlike AddItem, this path also hands the list's column captions to the dialog before
            ' setting the list.
            .ColumnCaptions = Me.ReferenzEditor.List_ColumnCaptions
            .SetList(Me.ReferenzEditor.List_Table, Me.ReferenzEditor.List_ID_UF, Me.ReferenzEditor.List_ID_Biotop)
            .ID_Value = CInt(l_s)
        End With
        If _frmEditReferenzListItem.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Me.ReferenzEditor.List_ResetDataTable()
            Me.RefreshGrid(True)
            RaiseEvent RefreshButtons()
        End If
    End Sub

#Region "Grid-Eigenschaften"

    Private Sub SetGridOptions()
        With Me.GridGroupingEx
            .InternContextmenuOnHeaders_ShowColumnSelector = True
            .InternContextmenuOnHeaders_ShowRemoveColumn = True
            .InternContextmenuOnHeaders_Enabled = True
            .MultiSelect = True
            ' Colours, grid lines and font come from the application's option settings, and each
            ' refresh applies them again.
            .IsUseAlternatingRowColor = _App.Optionen.AppSettings.IsShowGrid2Farbig
            .IsUseGridLines = _App.Optionen.AppSettings.IsShowGridLines
            .ListItemSize = _App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = _App.Optionen.ViewSettings.ListItemFont
            .IsReadOnly = True
            .TableControl.HScroll = True
            ' Both scrollbars are switched on, with the same scroll mode value for each direction.
            .TableControl.HScrollBehavior = CType(2, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
            .TableControl.VScroll = True
            .TableControl.VScrollBehavior = CType(2, Syncfusion.Windows.Forms.Grid.GridScrollbarMode)
        End With
    End Sub

    Private Sub PrepareFilter(Optional ByVal PreserveFilter As Boolean = False)
        ''Filterbindung herstellen
        If ReferenzEditor.List_DataTable Is Nothing Then Exit Sub
        Me.SimpleFilterBar.SetDataTable(ReferenzEditor.List_DataTable, PreserveFilter)
        Me.SimpleFilterBar.SetFocusToFilterText()
        ' A filter text that is already present is applied again right away, so the refreshed rows
        ' match the text still shown.
        If Me.SimpleFilterBar.FilterText.Trim <> "" Then Me.SimpleFilterBar.ApplyFilterText()
    End Sub

    ''' <summary>
    ''' The filter bar raises this event whenever it replaces its binding source, and the grid is
    ''' rebound to the new source inside an update block.
    ''' </summary>
    Private Sub SimpleFilterBar_BindingSourceChanged(BindingSource As BindingSource) Handles SimpleFilterBar.BindingSourceChanged
        Try
            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            With Me.GridGroupingEx
                .BeginUpdate()
                .SetDataSource(BindingSource)
            End With
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
            Throw New Exception("Die Datenbindung konnte nicht erfolgreich festgelegt werden.", ex)
        Finally
            Me.GridGroupingEx.EndUpdate(True)
            Me.GridGroupingEx.Refresh()
            Me.Cursor = Cursors.Default
            Me.UseWaitCursor = False
        End Try
    End Sub

    Private Function RemoveColumn(ByVal ColumnName As String) As Boolean
        Dim UserList As String = ""
        Dim UserFields() As String
        Dim Removed As Boolean = False
        Dim Fields As New Text.StringBuilder
        ' The editor's standard fields, joined with "|", act as the default when no column list
        ' has been stored yet.
        For Each v As String In ReferenzEditor.List_StdFields
            If Fields.ToString = "" Then
                Fields.Append(v.ToString.Trim)
            Else
                Fields.Append("|" & v.ToString.Trim)
            End If
        Next
        UserList = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), Fields.ToString)
        Fields.Clear()
        UserFields = UserList.Split(CChar("|"))
        ' Matching ignores case and surrounding blanks, and every occurrence of the column is
        ' dropped. For example, removing "name" from "ID|Name|Datum" leaves "ID|Datum".
        For Each v In UserFields
            If v.Trim = "" Then Continue For
            If v.Trim.ToLower = ColumnName.Trim.ToLower Then
                Removed = True
            Else
                If Fields.ToString = "" Then
                    Fields.Append(v.ToString.Trim)
                Else
                    Fields.Append("|" & v.ToString.Trim)
                End If
            End If
        Next
        ' The list is saved and the grid refreshed only when something was actually removed. The
        ' function returns True in every case.
        If Removed Then
            _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), Fields.ToString)
            Me.RefreshGrid(True)
        End If
        Return True
    End Function

    Public Sub ShowColumnSelector()
        ' The selector is created once and reused, and its old entries are cleared on each call.
        If _ColSelection Is Nothing Then
            _ColSelection = New UserControls.frmColumnSelection
            _ColSelection.Application = Me._App
        End If
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()
        _ColSelection.ClearTypes()
        Dim FieldsDefault As String = ""
        Dim Fields As New Text.StringBuilder
        For Each v As String In ReferenzEditor.List_StdFields
            If Fields.ToString = "" Then
                Fields.Append(v.ToString.Trim)
            Else
                Fields.Append("|" & v.ToString.Trim)
            End If
        Next
        ' A column is ticked when it appears in the stored list, compared without regard to case
        ' or blanks. Without a stored list, the standard fields decide.
        FieldsDefault = _App.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), Fields.ToString)
        Dim StdFields() As String = FieldsDefault.Split(CChar("|"))
        With _ColSelection
            .AddType(ReferenzEditor.List_Table.TableName, Nothing)
            Dim IsChecked As Boolean
            For Each v As String In ReferenzEditor.List_AllFields
                If v.Trim = "" Then Continue For
                IsChecked = False
                For Each vStd In StdFields
                    If vStd.ToLower.Trim = v.ToLower.Trim Then
                        IsChecked = True
                        Exit For
                    End If
                Next
                .AddTypeColumn(ReferenzEditor.List_Table.TableName, ReferenzEditor.List_GetFieldCaption(v), v, IsChecked)
            Next

            ' For geographic items on a SQL Server connection, an extra WKTText column is offered.
            ' It is ticked by the same rule as the regular fields.
            If ReferenzEditor.List_Table.Table = eTables.tblGeographicItems Then
                Dim User As Standard.BaseClasses.Enums.eDBMS = Me.Application.NetObjects.Access.DBMS(ReferenzEditor.DataBase.Connection)
                If User = eDBMS.eSQLServer Then
                    IsChecked = False
                    For Each vStd In StdFields
                        If vStd.ToLower.Trim = "WKTText".Trim.ToLower Then
                            IsChecked = True
                            Exit For
                        End If
                    Next
                    .AddTypeColumn(ReferenzEditor.List_Table.TableName, "WKT (Text)", "WKTText", IsChecked)
                End If
            End If

        End With
        With _ColSelection
            .FillTypes()
            .SelectedType = ReferenzEditor.List_Table.TableName
        End With
        Me.Cursor = Cursors.Default
        ' The dialog is modal. Its apply button is handled in _ColSelection_ApplyButtonClick,
        ' which stores the new column list.
        _ColSelection.ShowDialog()
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    Private Sub GridGroupingEx_CellDoubleClick(ByVal Button As System.Windows.Forms.MouseButtons, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer, ByVal CellValue As Object) Handles GridGroupingEx.CellDoubleClick
        ' The mouse button and cell arguments are ignored, and the current selection is edited.
        EditSelectedItem()
    End Sub

    Private Sub GridGroupingEx_QueryCellStyleInfo(ByVal sender As Object, ByVal e As GridTableCellStyleInfoEventArgs) Handles GridGroupingEx.QueryCellStyleInfo
        Dim r As GridRecord
        Dim FontColor As System.Drawing.Color = e.Style.TextColor
        Dim Format As String = e.Style.Format
        ' Only cells with a column and one of the two cell types checked here are styled; all
        ' other cells keep the grid's default styling.
        If e.TableCellIdentity.Column Is Nothing Then Exit Sub
        If Not (e.TableCellIdentity.TableCellType = CType(26, GridTableCellType)) And Not (e.TableCellIdentity.TableCellType = CType(25, GridTableCellType)) Then Exit Sub
        r = CType(e.TableCellIdentity.DisplayElement.ParentRecord, GridRecord)
        If r Is Nothing Then Exit Sub
        ' A missing Flag_Sync counts as 0, so such rows are drawn in red as well. Other rows keep
        ' their current text colour.
        If CBool(Standard.Components.clsGlobalFunctions.NZ(r("Flag_Sync"), 0)) = False Then
            FontColor = Drawing.Color.Red
        End If
        e.Style.TextColor = FontColor
        e.Style.WrapText = False
        ' The format read at the start is written back unchanged. Handled is set so the grid uses
        ' this style.
        e.Style.Format = Format
        e.Handled = True
    End Sub

    Private Sub GridGroupingEx_RemoveColumn(ByVal ColumnName As String) Handles GridGroupingEx.RemoveColumn
        Call RemoveColumn(ColumnName)
    End Sub

    Private Sub GridGroupingEx_ShowColumnSelector() Handles GridGroupingEx.ShowColumnSelector
        ShowColumnSelector()
    End Sub

    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick
        Dim Value As New Text.StringBuilder
        Dim UserList As String
        Dim UserFields() As String
        Dim UserFieldsList As New List(Of String)
        Dim NewFields As List(Of String)
        NewFields = _ColSelection.CheckedItems(False)
        ' This read has an empty default, so when no list is stored only the newly ticked fields
        ' are saved.
        UserList = Me.Application.NetObjects.Registry.Get34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), "")
        UserFields = UserList.Split(CChar("|"))
        ' Stored names are trimmed and upper-cased, and duplicates are dropped. The saved list
        ' therefore carries these names in upper case.
        For Each v In UserFields
            If v.Trim = "" Then Continue For
            If UserFieldsList.Contains(v.Trim.ToUpper) Then Continue For
            UserFieldsList.Add(v.Trim.ToUpper)
        Next
        Dim IsExisting As Boolean
        ' Stored columns that are still ticked keep their stored order, and newly ticked columns
        ' are appended in selection order. For example, stored "A|B|C" and ticked C, D, A give
        ' "A|C|D", while B is dropped.
        For Each v In UserFieldsList
            IsExisting = False
            For Each f In NewFields
                If f.Trim.ToUpper = v.Trim.ToUpper Then
                    IsExisting = True
                    Exit For
                End If
            Next
            If IsExisting = True Then
                If Value.Length > 0 Then Value.Append("|")
                Value.Append(v.ToString.Trim)
            End If
        Next
        For Each v In NewFields
            IsExisting = False
            For Each f In UserFieldsList
                If f.Trim.ToUpper = v.Trim.ToUpper Then
                    IsExisting = True
                    Exit For
                End If
            Next
            If IsExisting = False Then
                If Value.Length > 0 Then Value.Append("|")
                Value.Append(v.ToString.Trim)
            End If
        Next
        Me.Application.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, GetRegistryKey("Columns"), Value.ToString)
        Me.RefreshGrid(True)
    End Sub

    Private Sub _ContextMenu_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _ContextMenu.Opening
        ' Item states are recalculated on every opening, from the editor's rights and from the
        ' columns of the current table.
        _ContextMenu.Items(cCMenu_Add_Item.ToString).Enabled = Me.ReferenzEditor.List_CanEdit
        _ContextMenu.Items(cCMenu_Edit_Item.ToString).Enabled = Me.GridGroupingEx.Table.SelectedRecords.Count > 0 And Me.ReferenzEditor.List_CanEdit
        ' The category and module submenus and their separator only appear when the table has a
        ' Flag_1 or Modul_1 column and the list is editable.
        _ContextMenu.Items(cCMenu_Edit_Kategorie.ToString).Visible = Me.ReferenzEditor.List_AllFieldsList.Contains("Flag_1") And Me.ReferenzEditor.List_CanEdit
        _ContextMenu.Items(cCMenu_Edit_Modul.ToString).Visible = Me.ReferenzEditor.List_AllFieldsList.Contains("Modul_1") And Me.ReferenzEditor.List_CanEdit
        _ContextMenu.Items(cCMenu_Seperator_Kategorie.ToString).Visible = (Me.ReferenzEditor.List_AllFieldsList.Contains("Flag_1") Or Me.ReferenzEditor.List_AllFieldsList.Contains("Modul_1")) And Me.ReferenzEditor.List_CanEdit
        ' Coordinate rounding is offered for any list that has an ID_GeographicItem column,
        ' whatever the edit rights.
        _ContextMenu.Items(cCMenu_Edit_GeoItems_Simplify.ToString).Visible = Me.ReferenzEditor.List_AllFieldsList.Contains("ID_GeographicItem")
        Select Case Me.ReferenzEditor.List_Table.Table
            ' Log entries exist only for these two tables. Adding one needs a selection and edit
            ' rights, while viewing logs is always enabled there.
            Case eTables.tblFFHKBS, eTables.tblFFHKBSLRT
                _ContextMenu.Items(cCMenu_Seperator_Edit_Logs.ToString).Visible = True
                _ContextMenu.Items(cCMenu_Edit_Logs_Add.ToString).Visible = True
                _ContextMenu.Items(cCMenu_Edit_Logs_Show.ToString).Visible = True
                _ContextMenu.Items(cCMenu_Edit_Logs_Add.ToString).Enabled = Me.GridGroupingEx.Table.SelectedRecords.Count > 0 And Me.ReferenzEditor.List_CanEdit
            Case Else
                _ContextMenu.Items(cCMenu_Seperator_Edit_Logs.ToString).Visible = False
                _ContextMenu.Items(cCMenu_Edit_Logs_Add.ToString).Visible = False
                _ContextMenu.Items(cCMenu_Edit_Logs_Show.ToString).Visible = False
        End Select
    End Sub

End Class
